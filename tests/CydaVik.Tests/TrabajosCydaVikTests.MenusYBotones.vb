Imports System.IO
Imports System.Reflection
Imports Xunit
Imports CydaVik

''' <summary>
''' Menu items and toolbar buttons of the screens the menu opens, each clicked on its own form as
''' a user clicks it, and the receipt's SPEI pick and exchange rate; behind the licence and with the
''' helpers of TrabajosCydaVikTests.vb (Preparar, Tecla, the stamped invoice and receipt).
''' </summary>
Partial Public Class TrabajosCydaVikTests

    ''' <summary>Runs accion (a click that opens a modal window) while a timer hands each window
    ''' that opens, other than the forms under test, to paso; a window paso drives (True) joins the
    ''' forms under test, and the others are answered as cerrador answers them.</summary>
    Private Sub Conduciendo(paso As Func(Of Form, Boolean), accion As Action)
        cerrador.Stop()
        Using conductor As New Timer With {.Interval = 100}
            AddHandler conductor.Tick,
                Sub()
                    For Each abierta In Application.OpenForms.Cast(Of Form)().Where(Function(a) a.Visible AndAlso Not formas.Contains(a)).ToList()
                        If paso(abierta) Then formas.Add(abierta)
                    Next
                    Contestar()
                End Sub
            conductor.Start()
            accion()
        End Using
        cerrador.Start()
    End Sub

    ''' <summary>
    ''' Altas › Facturar, toolbar MasOpciones: Validar › Ayuda tries the help PDF of the install
    ''' folder's Reps (Mono opens no document: the path is read) and Verificar › Conexión a internet
    ''' starts the utilities' SieCxi.exe, and Verificar › XML opens the SPEI query.
    ''' </summary>
    <Fact>
    Public Sub Facturar_MasOpciones_AyudaConexionYXml()
        Preparar()
        Dim archivo = GetType(frmRfc_FacturaStandard).GetField("strPdf", BindingFlags.Instance Or BindingFlags.NonPublic)
        Using f As New frmRfc_FacturaStandard
            Abrir(f)
            f.AyudaComoVerificarRfcEnSATToolStripMenuItem1.PerformClick()
            Assert.EndsWith("\Facturación Rfc\Reps\Ins_ConsultarRfcEnSAT.pdf", CStr(archivo.GetValue(f)))
            Assert.True(File.Exists(CStr(archivo.GetValue(f)).Replace("\", "/")), CStr(archivo.GetValue(f)))
            avisos.Clear()
            f.VerificarConexiónAinternetToolStripMenuItem1.PerformClick()
            Assert.EndsWith("\Utilerias SIERRA\Utilerias de Base de Datos SQL\SieCxi.exe", CStr(archivo.GetValue(f)))
            Assert.Empty(avisos)
            f.VerificarXMLToolStripMenuItem1.PerformClick()
        End Using
        Assert.Contains(avisos, Function(a) a.StartsWith("frmRfc_ConsultarSpei"))
    End Sub

    ''' <summary>
    ''' Parámetros › Sólo personal autorizado: after its password, the "Cambiar clave" group
    ''' refuses the same number and then moves client 00003 and its invoice to number 00004;
    ''' its other button hides the group.
    ''' </summary>
    <Fact>
    Public Sub Parametros_CambiarClave_MueveElClienteYSusFacturas()
        Preparar()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "INSERT INTO RfcClientes (RfcClientes_Cli, RfcClientes_ClaveRfc, RfcClientes_Nombre, RfcClientes_ClaveCiudad) VALUES ('00003', 'AAA010101AAA', 'OTRO CLIENTE', '001')")
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "INSERT INTO RfcFacturas (RfcFacturas_Factura, RfcFacturas_Rfc, RfcFacturas_Fecha, RfcFacturas_Cli, RfcFacturas_Tip, RfcFacturas_StatusFac) VALUES (950, 'AAA010101AAA', @p0, '00003', 'F', '1')", Today)
        Dim clave = (Now.Year + Now.Month + Now.Day + 1991).ToString()
        Using f As New frmRfc_MantParametros
            Abrir(f)
            Conduciendo(Function(v)
                            If v.Text = "Clave de acceso..." Then v.Controls.OfType(Of TextBox)().Single().Text = clave
                            Return False
                        End Function, Sub() f.SóloPersonalAutorizadoDeSierraToolStripMenuItem.PerformClick())
            Assert.True(f.GroupBox17.Visible, String.Join(vbLf, avisos))
            f.txtCli1.Text = "00003"
            f.txtCli2.Text = "00003"
            f.btnAceptar.PerformClick()
            Assert.Contains("Es el mismo número.", avisos)
            f.txtCli2.Text = "00004"
            f.btnAceptar.PerformClick()
            f.Button1.PerformClick()
            Assert.False(f.GroupBox17.Visible)
        End Using
        Assert.Equal("AAA010101AAA", CStr(Valor("SELECT RfcClientes_ClaveRfc FROM RfcClientes WHERE RfcClientes_Cli = '00004'")).Trim)
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM RfcClientes WHERE RfcClientes_Cli = '00003'")))
        Assert.Equal("00004", CStr(Valor("SELECT RfcFacturas_Cli FROM RfcFacturas WHERE RfcFacturas_Factura = 950")).Trim)
    End Sub

    ''' <summary>
    ''' Mantenimiento › Cancelar, button "Cancelar recibo electrónico de pago": its form cancels
    ''' the stamped receipt at the PAC (the SAT service reports it cancelled), marks it in RfcDocPag
    ''' and removes the lines of the invoices it paid.
    ''' </summary>
    <Fact>
    Public Sub Cancelar_BotonRecibo_CancelaElReciboTimbrado()
        Preparar()
        Dim folio = ReciboDosFacturas()
        Dim uuid = CStr(Valor("SELECT RfcDocPag_Uuid FROM RfcDocPag WHERE RfcDocPag_Fol = @p0", folio)).Trim
        Using f As New frmRfc_CancelarFactura
            Abrir(f)
            Conduciendo(Function(v)
                            Dim c = TryCast(v, frmRfc_CanRecElePag)
                            If c Is Nothing Then Return False
                            ' Cancelar asks and answers in message boxes, so it is clicked outside this tick.
                            c.BeginInvoke(Sub()
                                              Tecla(c, "txtFactura", folio.ToString)
                                              c.CancelarToolStripButton.PerformClick()
                                              c.Close()
                                          End Sub)
                            Return True
                        End Function, Sub() f.CancelarRepToolStripButton1.PerformClick())
        End Using
        Dim mensajes = String.Join(vbLf, avisos)
        Assert.True(avisos.Contains("Recibo electrónico de pago cancelado con exito."), mensajes)
        Dim acuse = New ValidarXml.ConsultaCFDIServiceClient().Consulta("?re=" & RfcEmisor & "&rr=XAXX010101000&tt=0&id=" & uuid)
        Assert.Equal("Cancelado", acuse.Estado)
        Assert.Equal("C A N C E L A D A", CStr(Valor("SELECT RfcDocPag_Des FROM RfcDocPag WHERE RfcDocPag_Fol = @p0", folio)).Trim)
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM RfcCdxPag WHERE RfcCdxPag_Fol = @p0", folio)))
    End Sub

    ''' <summary>
    ''' Mantenimiento › Cancelar, button "Auditoria de Cancelaciones": an invoice stamped at the PAC
    ''' whose answer was lost (the folio registered "NO TIMBRADA", type Z) and then cancelled by
    ''' the PAC audit is listed.
    ''' </summary>
    <Fact>
    Public Sub Cancelar_BotonAuditoria_ListaLaCancelacion()
        Preparar()
        Dim factura = FacturarDosConceptos()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcFacturas SET RfcFacturas_Rfc = 'NO TIMBRADA', RfcFacturas_Tip = 'Z', RfcFacturas_Uuid = NULL WHERE RfcFacturas_Factura = @p0", factura)
        Using a As New frmRfc_AuditoriaFacSat
            Abrir(a)
            a.cmbMes.SelectedIndex = Today.Month - 1
            Privado(a, "btnAudit_Click", a, EventArgs.Empty)
            Privado(a, "btnCanc_Click", a, EventArgs.Empty)
        End Using
        Dim filas As New List(Of String)
        Using f As New frmRfc_CancelarFactura
            Abrir(f)
            Conduciendo(Function(v)
                            Dim l = TryCast(v, frmRfc_AuditoriaCanc)
                            If l Is Nothing Then Return False
                            filas.AddRange(CType(l.dgvCancelaciones.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) r("serie_fac").ToString & r("folio_fac").ToString))
                            l.Close()
                            Return True
                        End Function, Sub() f.AuditoriaToolStripButton1.PerformClick())
        End Using
        Assert.True(filas.SequenceEqual({"A" & factura}), String.Join(vbLf, filas.Concat(avisos)))
    End Sub

    ''' <summary>
    ''' Reportes › Detalle impuestos and › Resumen por UUID: "Consultar Eventos" on the location box
    ''' puts the event picked in frmRfc_ConsultarEventos there.
    ''' </summary>
    <Fact>
    Public Sub Resumenes_ConsultarEventos_PonenElEventoElegido()
        Preparar()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcEve; INSERT INTO RfcEve VALUES ('7', @p0, '7', 'BODA')", Today)
        Dim elegir = Function(f As Form, menu As ToolStripMenuItem, lugar As TextBox) As String
                         Abrir(f)
                         Conduciendo(Function(v)
                                         Dim c = TryCast(v, frmRfc_ConsultarEventos)
                                         If c Is Nothing Then Return False
                                         Dim asa = c.grdConceptos.Handle
                                         c.grdConceptos.CurrentRowIndex = 0
                                         c.InsertarToolStripButton.PerformClick()
                                         Return True
                                     End Function, Sub() menu.PerformClick())
                         Return lugar.Text
                     End Function
        Using f As New frmRfc_FacturasResumenImp
            Assert.Equal("7", elegir(f, f.ConsultarEventosToolStripMenuItem, f.txtLoc))
        End Using
        Using f As New frmRfc_FacturasResumenUUID
            Assert.Equal("7", elegir(f, f.ConsultarEventosToolStripMenuItem, f.txtLoc))
        End Using
    End Sub

    ''' <summary>
    ''' Reportes › Resumen por UUID and › Detalle impuestos, with today's stamped credit note 961 and
    ''' invoice 962: Todas lists both, Notas Crédito the note and Facturas the invoice; the tax
    ''' detail holds stamped invoices only, so its Notas Crédito lists none.
    ''' </summary>
    <Fact>
    Public Sub Resumenes_TipoDeDocumento_FiltraLasFilas()
        MenuPrincipalTests.DetrasDeLaLicencia()
        ModuleAnalisisImp.RevisaBdRfcAnaImp()
        BasesCydaVik.Factura(961, Today, 50, 8, "PUE")
        BasesCydaVik.Factura(962, Today, 100, 16, "PUE")
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcFacturas SET RfcFacturas_FeSta = '1', RfcFacturas_Tip = CASE RfcFacturas_Factura WHEN 961 THEN 'N' ELSE 'F' END WHERE RfcFacturas_Factura IN (961, 962); " &
            "INSERT INTO RfcAnaImp (RfcAnaImp_Factura, RfcAnaImp_Serie, RfcAnaImp_Cli, RfcAnaImp_Rfc, RfcAnaImp_Fecha, RfcAnaImp_Uuid, RfcAnaImp_SubTotal, RfcAnaImp_Total) VALUES (962, 'A', '00001', 'XAXX010101000', @p0, 'UUID-962', 100, 116)", Today)
        Dim listadas = Function(f As Form, tipo As Integer) As String
                           CType(f.Controls.Find("cmbStaFac", True)(0), ComboBox).SelectedIndex = tipo
                           Dim vista = CType(f.GetType().GetField("davCdx", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), DataView)
                           Return String.Join(",", vista.Cast(Of DataRowView)().Select(Function(r) CInt(r("Factura"))).Where(Function(n) n = 961 OrElse n = 962))
                       End Function
        Try
            Using f As New frmRfc_FacturasResumenUUID
                Abrir(f)
                Assert.Equal({"961,962", "961", "962"}, {listadas(f, 5), listadas(f, 2), listadas(f, 1)})
            End Using
            Using f As New frmRfc_FacturasResumenImp
                Abrir(f)
                Assert.Equal({"962", "", "962"}, {listadas(f, 5), listadas(f, 2), listadas(f, 1)})
            End Using
        Finally
            BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcFacturas WHERE RfcFacturas_Factura IN (961, 962); DELETE FROM RfcAnaImp WHERE RfcAnaImp_Factura = 962")
        End Try
    End Sub

    ''' <summary>
    ''' Facturar › Recibo, a transfer with its SPEI receipt: the SPEI of another RFC is refused with
    ''' the code's message, and the client's own fills the receipt's operation and bank data.
    ''' </summary>
    <Fact>
    Public Sub ReciboDePago_Spei_ElDelClienteLlenaElRecibo()
        Preparar()
        Dim carpeta = Trabajo & "/SierraDocs/FE/Spei/Cfd/" & BasesCydaVik.Ano
        Directory.CreateDirectory(carpeta)
        For Each spei In {({"111", "BBB010101BBB"}), ({"222", "XAXX010101000"})}
            File.WriteAllText(carpeta & "/CEP" & spei(0) & If(spei(0) = "222", ".xml", ".XML"),
                "<SPEI_Tercero FechaOperacion=""" & Today.ToString("yyyy-MM-dd") & """ Hora=""10:15:00"" ClaveSPEI=""" & spei(0) & """ sello=""SELLO"" numeroCertificado=""00001000000400000001"" cadenaCDA=""||1|" & spei(0) & "||"">" &
                "<Beneficiario BancoReceptor=""BANAMEX"" Nombre=""EMPRESA DE PRUEBA"" TipoCuenta=""40"" Cuenta=""002180000000000001"" RFC=""" & RfcEmisor & """ Concepto=""PAGO FACTURA 900"" IVA=""0.00"" MontoPago=""66.00""/>" &
                "<Ordenante BancoEmisor=""BBVA MEXICO"" Nombre=""CLIENTE"" TipoCuenta=""40"" Cuenta=""012180000000000002"" RFC=""" & spei(1) & """/></SPEI_Tercero>")
        Next
        Using f As New frmRfc_RecElePago
            Abrir(f)
            Tecla(f, "txtCli", "00001")
            f.txtImp.Text = "66.00"
            f.cmbForPag.SelectedIndex = f.cmbForPag.Items.IndexOf("03 Transferencia electrónica de fondos")
            For Each clave In {"111", "222"}
                Conduciendo(Function(v)
                                Dim c = TryCast(v, frmRfc_ConsultarSpei)
                                If c Is Nothing Then Return False
                                c.txtSpei.Text = clave
                                Dim asa = c.grdCdx.Handle
                                c.grdCdx.CurrentRowIndex = 0
                                Privado(c, "grdCdx_Click", c.grdCdx, EventArgs.Empty)
                                c.InsertarToolStripButton.PerformClick()
                                Return True
                            End Function, Sub() f.cmbTipCadPag.SelectedIndex = 1)
                If clave = "111" Then
                    Assert.Contains("El Rfc XAXX010101000 es diferente al seleccionado BBB010101BBB", avisos)
                    Assert.Equal("", f.txtNumOpe.Text)
                End If
                f.cmbTipCadPag.SelectedIndex = 0
            Next
            Assert.Equal("222", f.txtNumOpe.Text)
            Assert.Equal("XAXX010101000|BBVA MEXICO|012180000000000002|BANAMEX", String.Join("|", f.txtRfcBcoEmi.Text, f.txtNomBcoEmi.Text, f.txtCtaBcoEmi.Text, f.txtNomBcoRec.Text))
            Assert.Equal("||1|222||", f.txtCadPag.Text)
            Assert.Equal(66D, CDec(f.txtImp.Text))
        End Using
    End Sub

    ''' <summary>
    ''' Facturar › Recibo in dollars: a receipt of a USD invoice at the rate typed in the receipt
    ''' (17.255) is stamped with that rate (TipoCambioP) and stored with it.
    ''' </summary>
    <Fact>
    Public Sub ReciboDePago_Dolares_SeTimbraASuTipoDeCambio()
        Preparar()
        BasesCydaVik.Factura(903, Today, 100, 16, "PPD", moneda:="1", tipoCambio:=17)
        Dim folio = CInt(Valor("SELECT RfcParametros_FolPag FROM RfcParametros")) + 1
        Using f As New frmRfc_RecElePago
            Abrir(f)
            Tecla(f, "txtCli", "00001")
            f.cmbForPag.SelectedIndex = f.cmbForPag.Items.IndexOf("01 Efectivo")
            f.cmbMon.SelectedIndex = 1
            f.txtTca.Text = "17.255"
            Tecla(f, "txtFac", "903")
            Tecla(f, "txtPago", "116")
            f.txtImp.Text = "116.00"
            f.txtNumOpe.Text = "1"
            f.txtCon.Text = "PAGO EN DOLARES"
            Privado(f, "ImprimirToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Assert.True(folio = CInt(Valor("SELECT RfcParametros_FolPag FROM RfcParametros")), String.Join(vbLf, avisos))
        Dim xml = File.ReadAllText(Directory.GetFiles(Module1.mPathCfdRe.Replace("\", "/"), "A*.xml").Single())
        Assert.Contains("TipoCambioP=""17.2550""", xml)
        Assert.Contains("MonedaP=""USD""", xml)
        Assert.Equal(17.255D, CDec(Valor("SELECT RfcDocPag_Tca FROM RfcDocPag WHERE RfcDocPag_Fol = @p0", folio)))
    End Sub

End Class
