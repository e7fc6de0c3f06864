Imports System.IO
Imports Xunit
Imports CydaVik

Partial Public Class TrabajosCydaVikTests

    ''' <summary>
    ''' System type 4 withholds the whole VAT: the invoice of two concepts (450 with VAT included:
    ''' 387.93 + VAT 62.07) is stamped at 387.93, and its reprint shows VAT withheld 62.07 and total
    ''' 387.93, in words on its PDF.
    ''' </summary>
    <Fact>
    Public Sub Reimpresion_Tipo4_MuestraElIvaRetenido()
        Preparar()
        ' The client's VAT is 16% (RfcIvas '1'); system type 4 in the parameters.
        Dim sistema = Valor("SELECT RfcParametros_Sistema FROM RfcParametros")
        Dim iva = Valor("SELECT RfcClientes_ClaveIva FROM RfcClientes WHERE RfcClientes_Cli = '00001'")
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcParametros SET RfcParametros_Sistema = '4'; UPDATE RfcClientes SET RfcClientes_ClaveIva = '1' WHERE RfcClientes_Cli = '00001'")
        Dim factura As Integer
        Try
            factura = FacturarDosConceptos()
        Finally
            BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcParametros SET RfcParametros_Sistema = @p0; UPDATE RfcClientes SET RfcClientes_ClaveIva = @p1 WHERE RfcClientes_Cli = '00001'", sistema, iva)
        End Try
        Assert.Equal(62.07D, CDec(Valor("SELECT RfcFacturas_RetIva FROM RfcFacturas WHERE RfcFacturas_Factura = @p0", factura)))
        RetencionesPorConcepto("002")
        Dim impreso = Reimprimir(factura, Sub(f)
                                              Assert.Equal("62.07", f.lblRetIva.Text)
                                              Assert.Equal("387.93", f.lblTotal.Text)
                                          End Sub)
        Assert.Contains("TRESCIENTOS OCHENTA Y SIETE PESOS 93/100", impreso)
    End Sub

    ''' <summary>
    ''' System type 1 (fees) withholds ISR and IVA: each concept of the stamped invoice withholds
    ''' on its own amount, and the concepts add up to the invoice's withholdings.
    ''' </summary>
    <Fact>
    Public Sub Factura_Honorarios_CadaConceptoRetieneSuParte()
        Preparar()
        Dim sistema = Valor("SELECT RfcParametros_Sistema FROM RfcParametros")
        Dim isr = Valor("SELECT RfcParametros_IsrRet FROM RfcParametros")
        Dim ivaRet = Valor("SELECT RfcParametros_IvaRet FROM RfcParametros")
        Dim iva = Valor("SELECT RfcClientes_ClaveIva FROM RfcClientes WHERE RfcClientes_Cli = '00001'")
        ' ISR withheld at 10% and two thirds of the client's 16% VAT.
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcParametros SET RfcParametros_Sistema = '1', RfcParametros_IsrRet = 10, RfcParametros_IvaRet = 0.666667; UPDATE RfcClientes SET RfcClientes_ClaveIva = '1' WHERE RfcClientes_Cli = '00001'")
        Try
            FacturarDosConceptos()
        Finally
            BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcParametros SET RfcParametros_Sistema = @p0, RfcParametros_IsrRet = @p1, RfcParametros_IvaRet = @p2; UPDATE RfcClientes SET RfcClientes_ClaveIva = @p3 WHERE RfcClientes_Cli = '00001'", sistema, isr, ivaRet, iva)
        End Try
        RetencionesPorConcepto("001", "002")
    End Sub

    ''' <summary>In the invoice's CFDI, each concept withholds each tax on its own amount, and the
    ''' concepts' withholdings add up to the invoice's.</summary>
    Private Sub RetencionesPorConcepto(ParamArray impuestos() As String)
        Dim cfdi As Xml.Linq.XNamespace = "http://www.sat.gob.mx/cfd/4"
        Dim documento = Xml.Linq.XDocument.Load(Directory.GetFiles(Module1.mPathCfd.Replace("\", "/"), "A*.xml").Single())
        Dim conceptos = documento.Root.Element(cfdi + "Conceptos").Elements(cfdi + "Concepto").ToList()
        Assert.True(conceptos.Count = 2, documento.ToString())
        For Each impuesto In impuestos
            Dim retenciones = conceptos.Select(Function(c) c.Descendants(cfdi + "Retencion").Single(Function(r) r.@Impuesto = impuesto)).ToList()
            Assert.Equal(conceptos.Select(Function(c) CDec(c.@Importe) - If(c.@Descuento Is Nothing, 0D, CDec(c.@Descuento))), retenciones.Select(Function(r) CDec(r.@Base)))
            Dim total = documento.Root.Element(cfdi + "Impuestos").Element(cfdi + "Retenciones").Elements(cfdi + "Retencion").Single(Function(r) r.@Impuesto = impuesto)
            Assert.Equal(CDec(total.@Importe), Math.Round(retenciones.Sum(Function(r) CDec(r.@Importe)), 2))
        Next
    End Sub

    ''' <summary>
    ''' MasOpciones › "Quitar texto de factura" after a text was added: that invoice's PDF does not
    ''' carry it; the next invoice's text is printed, and the invoice after it carries none.
    ''' </summary>
    <Fact>
    Public Sub QuitarTexto_NiEstaFacturaNiLaSiguienteLoImprimen()
        Preparar()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "IF NOT EXISTS (SELECT 1 FROM RfcConceptos WHERE RfcConceptos_ClaveConcepto = '0001') " &
            "INSERT INTO RfcConceptos (RfcConceptos_ClaveConcepto, RfcConceptos_Descripcion, RfcConceptos_Unitario, RfcConceptos_Unidad, RfcConceptos_CveSat, RfcConceptos_UniSat) VALUES ('0001', 'SERVICIO', 100, 'PZA', '01010101', 'H87')")
        Using f As New frmRfc_FacturaStandard
            Abrir(f)
            For Each texto In {"TEXTO QUITADO", "TEXTO AGREGADO", ""}
                If texto <> "" Then
                    MenuPrincipalTests.Privado(f, "AgregarTextoAFacturaToolStripMenuItem_Click", f, EventArgs.Empty)
                    f.txtMensaje.Text = texto
                End If
                If texto = "TEXTO QUITADO" Then MenuPrincipalTests.Privado(f, "QuitarTextDeFacturaToolStripMenuItem_Click", f, EventArgs.Empty)
                Tecla(f, "txtCli", "00001")
                Tecla(f, "txtClaveConcepto", "1")
                Tecla(f, "txtCantidad", "1")
                Tecla(f, "txtUnitario", "100")
                MenuPrincipalTests.Privado(f, "ImprimirToolStripButton_Click", f, EventArgs.Empty)
            Next
        End Using
        Dim pdfs = Directory.GetFiles(Module1.mPathPdf.Replace("\", "/"), "*.pdf").OrderBy(Function(p) Path.GetFileName(p)).Select(Function(p) File.ReadAllText(p)).ToArray()
        Assert.True(pdfs.Length = 3, String.Join(vbLf, avisos))
        Assert.DoesNotContain("TEXTO QUITADO", pdfs(0))
        Assert.Contains("TEXTO AGREGADO", pdfs(1))
        Assert.DoesNotContain("TEXTO AGREGADO", pdfs(2))
    End Sub

    ''' <summary>
    ''' Mantenimiento › Cierre anual on year 2030, whose database's files are in the drive's
    ''' SierraBD\Rfc: the 2031 database is made from a copy of them, its invoices, lines and
    ''' receipts emptied and its period January 2031; the 2030 one keeps its invoice, the years'
    ''' vector names 2031 and the menu closes.
    ''' </summary>
    <Fact>
    Public Sub CierreAnual_AbreElAnoSiguienteSinFacturas()
        Dim anterior = "BDRfc_" & BasesCydaVik.Licencia & "_2030", nueva = "BDRfc_" & BasesCydaVik.Licencia & "_2031"
        Dim carpeta = Trabajo & "/SierraBD/Rfc"
        Dim vector = CStr(Tabla("BDSeg", "SELECT SegAnos_VectorAnos FROM SegAnos").Rows(0)(0))
        For Each bd In {anterior, nueva}
            Ejecutar("master", "IF DB_ID('" & bd & "') IS NOT NULL DROP DATABASE " & bd)
        Next
        ' The server keeps the year's data files in the drive's SierraBD\Rfc.
        If Directory.Exists(carpeta) Then Directory.Delete(carpeta, True)
        Directory.CreateDirectory(carpeta)
        Ejecutar("master", "CREATE DATABASE " & anterior & " ON (NAME = " & anterior & "_Data, FILENAME = '" & carpeta & "/" & anterior & "_Data.MDF')")
        Sh("sh stubs/sqlserver/sqlcmd -d " & anterior & " -i db/BDRfc.sql")
        Ejecutar(anterior, "INSERT INTO RfcFacturas (RfcFacturas_Factura, RfcFacturas_Fecha, RfcFacturas_Subtotal, RfcFacturas_StatusFac) VALUES (1, @p0, 100, '1')", Today)
        Ejecutar(anterior, "INSERT INTO RfcCardex (RfcCardex_Factura, RfcCardex_Fecha, RfcCardex_StatusFac, RfcCardex_Cantidad, RfcCardex_Unitario) VALUES (1, @p0, '1', 1, 100)", Today)
        Ejecutar("BDSeg", "UPDATE SegAnos SET SegAnos_VectorAnos = @p0", String.Concat(Enumerable.Repeat("2030", 50)))
        Dim menu As New FrmRfc_MenuPrincipal
        Dim errores As New List(Of String)
        Try
            MenuPrincipalTests.DetrasDeLaLicencia()
            MenuPrincipalTests.PreparaMenu(menu, errores)
            Conduciendo(Function(v)
                            Dim cierre = TryCast(v, frmRfc_MantCierreAnual)
                            ' Iniciar runs the close, whose messages are modal, outside this tick; the
                            ' window closes itself only when the close ends.
                            If cierre IsNot Nothing Then cierre.BeginInvoke(Sub()
                                                                                Try
                                                                                    cierre.IniciarToolStripButton.PerformClick()
                                                                                Finally
                                                                                    cierre.Close()
                                                                                End Try
                                                                            End Sub)
                            Return cierre IsNot Nothing
                        End Function,
                        Sub() MenuPrincipalTests.Privado(menu, "ManCierreAnualToolStripMenuItem_Click", menu, EventArgs.Empty))
            Dim mensajes = String.Join(vbLf, errores.Concat(avisos))
            Assert.True(Module1.mCieAnu = 1, mensajes)
            Assert.Equal("2031", Mid(CStr(Tabla("BDSeg", "SELECT SegAnos_VectorAnos FROM SegAnos").Rows(0)(0)), 77, 4))
            Assert.Equal(0, CInt(Tabla(nueva, "SELECT (SELECT COUNT(*) FROM RfcFacturas) + (SELECT COUNT(*) FROM RfcCardex)").Rows(0)(0)))
            Dim periodo = Tabla(nueva, "SELECT RfcParametros_PeriodoMes, RfcParametros_PeriodoAno FROM RfcParametros").Rows(0)
            Assert.Equal("01 2031", periodo(0).ToString.Trim & " " & periodo(1).ToString.Trim)
            Assert.Equal(1, CInt(Tabla(anterior, "SELECT COUNT(*) FROM RfcFacturas").Rows(0)(0)))
        Finally
            menu.Dispose()
            Ejecutar("BDSeg", "UPDATE SegAnos SET SegAnos_VectorAnos = @p0", vector)
        End Try
    End Sub

    ''' <summary>
    ''' Mantenimiento › Período: the next month chosen and accepted is stored as the billing month,
    ''' and the menu shows its name.
    ''' </summary>
    <Fact>
    Public Sub Periodo_GuardaElMesYElMenuLoMuestra()
        Preparar()
        Dim mes = Today.Month Mod 12 + 1
        Dim menu As New FrmRfc_MenuPrincipal
        Try
            Conduciendo(Function(v)
                            Dim periodo = TryCast(v, frmRfc_ManPeriodo)
                            If periodo IsNot Nothing Then
                                periodo.cmbMes.SelectedIndex = mes - 1
                                periodo.BeginInvoke(Sub() periodo.btnAceptar.PerformClick())
                            End If
                            Return periodo IsNot Nothing
                        End Function,
                        Sub() MenuPrincipalTests.Privado(menu, "ManPeriodoToolStripMenuItem_Click", menu, EventArgs.Empty))
            Assert.Equal(mes.ToString("00"), CStr(Valor("SELECT RfcParametros_PeriodoMes FROM RfcParametros")).Trim)
            Assert.Equal(Globalization.CultureInfo.GetCultureInfo("es-MX").DateTimeFormat.GetMonthName(mes), menu.lblNomMes.Text, ignoreCase:=True)
        Finally
            menu.Dispose()
            BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcParametros SET RfcParametros_PeriodoMes = @p0", Today.Month.ToString("00"))
        End Try
    End Sub

    ''' <summary>
    ''' Mantenimiento › Consultar seguridad lists today's entry of the log; Borrar seguridad up to
    ''' today deletes the log and leaves only the record of that deletion.
    ''' </summary>
    <Fact>
    Public Sub Seguridad_ConsultaLaEntradaYElBorradoDejaSuRegistro()
        ' The menu's start logs the user's entry.
        Preparar()
        Using f As New frmSeg_ConsultarSeguridad
            Abrir(f)
            Assert.Contains("Entrada", CType(f.grdSeguridad.DataSource, DataView).Cast(Of DataRowView)().Select(Function(r) r("RfcSeguridad_Actividad").ToString.Trim))
        End Using
        Using f As New frmSeg_BorrarSeguridad
            Abrir(f)
            f.dtpFechaFin.Value = Today
            MenuPrincipalTests.Privado(f, "BorrarToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Assert.StartsWith("Baja: Seguridad hasta " & Today.ToString("dd/MM/yyyy"), CStr(Valor("SELECT RfcSeguridad_Actividad FROM RfcSeguridad")))
    End Sub

    ''' <summary>
    ''' Correo electrónico › Alta de servidor SMTP: the server, port, sender and subject typed are
    ''' stored in their own parameters, those the invoices' mail is sent with.
    ''' </summary>
    <Fact>
    Public Sub ServidorSmtp_GuardaCadaDatoEnSuParametro()
        Preparar()
        Dim consulta = "SELECT RfcParametros_SvrSmtp, RfcParametros_PtoSmtp, RfcParametros_DeEmi, RfcParametros_AsuEmi FROM RfcParametros"
        Dim anterior = Tabla(BasesCydaVik.Rfc, consulta).Rows(0).ItemArray
        Try
            Using f As New frmRfc_ManEmail
                Abrir(f)
                f.txtSvrSmtp.Text = "smtp.example.com"
                f.txtPtoSmtp.Text = "587"
                f.txtDeEmi.Text = "ventas@example.com"
                f.txtAsuEmi.Text = "Su factura"
                MenuPrincipalTests.Privado(f, "GuardarToolStripButton_Click", f, EventArgs.Empty)
            End Using
            Assert.Equal("smtp.example.com|587|ventas@example.com|Su factura", String.Join("|", Tabla(BasesCydaVik.Rfc, consulta).Rows(0).ItemArray.Select(Function(v) v.ToString.Trim)))
        Finally
            BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcParametros SET RfcParametros_SvrSmtp = @p0, RfcParametros_PtoSmtp = @p1, RfcParametros_DeEmi = @p2, RfcParametros_AsuEmi = @p3", anterior)
        End Try
    End Sub

    ''' <summary>
    ''' Altas › Ciudades, Conceptos and Ivas, Parámetros › SKU con clave SAT, RFC de bancos SAT,
    ''' Sucursales and PLU de pago: a new city, concept (key 12, padded to 0012), VAT rate, SKU with
    ''' its SAT keys, the RFC of bank 002, a web branch and the payment form of PLU 91105, each keyed
    ''' and saved, stand in their catalogue.
    ''' </summary>
    <Fact>
    Public Sub Catalogos_CadaAltaQuedaEnSuTabla()
        Preparar()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = '009'; DELETE FROM RfcSku WHERE RfcSku_Cve = '7501'; " &
            "DELETE FROM RfcConceptos WHERE RfcConceptos_ClaveConcepto = '0012'; DELETE FROM RfcIvas WHERE RfcIvas_ClaveIva = '3'; " &
            "DELETE FROM RfcSuc WHERE RfcSuc_Cve = '002'; DELETE FROM WebTab WHERE WebTab_Plu = '91105'; " &
            "DELETE FROM RfcSatBan WHERE RfcSatBan_Cve = '002'; INSERT INTO RfcSatBan (RfcSatBan_Cve, RfcSatBan_Nom) VALUES ('002', 'BANAMEX')")
        Using f As New FrmRfc_AltaCiudades
            Abrir(f)
            f.txtClaveCiudad.Text = "009"
            f.txtNombreCiudad.Text = "SALTILLO"
            f.txtNombreEstado.Text = "COAHUILA"
            f.txtNombrePais.Text = "MEXICO"
            MenuPrincipalTests.Privado(f, "GuardarToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Using f As New FrmRfc_AltaConceptos
            Abrir(f)
            Tecla(f, "txtClaveConcepto", "12")
            f.ctxtDescripcion.Text = "ASESORIA CONTABLE"
            f.ctxtUnitario.Text = "250"
            f.txtUni.Text = "SERVICIO"
            f.txtCveSat.Text = "84111500"
            f.txtUniSat.Text = "E48"
            MenuPrincipalTests.Privado(f, "GuardarToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Using f As New FrmRfc_AltaIvas
            Abrir(f)
            f.txtClaveIva.Text = "3"
            f.ctxtPorcentaje.Text = "8"
            MenuPrincipalTests.Privado(f, "GuardarToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Using f As New frmRfc_AltaSkuSat
            Abrir(f)
            Tecla(f, "txtSku", "7501")
            f.txtDes.Text = "REFRESCO"
            f.txtCveSat.Text = "50202301"
            f.txtUniSat.Text = "H87"
            f.txtTabIva.Text = "1"
            MenuPrincipalTests.Privado(f, "GuardarToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Using f As New frmRfc_ManAltSuc
            Abrir(f)
            f.txtClave.Text = "002"
            f.txtDes.Text = "SUCURSAL CENTRO"
            f.txtUrl.Text = "http://127.0.0.1/centro"
            MenuPrincipalTests.Privado(f, "GuardarToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Using f As New frmRfc_AltaPluMp
            Abrir(f)
            f.txtPlu.Text = "91105"
            f.txtMp.Text = "04"
            MenuPrincipalTests.Privado(f, "GuardarToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Using f As New frmRfc_AltaBcoSat
            Abrir(f)
            f.txtCveSat.Text = "002"
            f.txtRfc.Text = "bnm840515vb1"
            MenuPrincipalTests.Privado(f, "GuardarToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Assert.Equal("SALTILLO|COAHUILA|MEXICO", CStr(Valor("SELECT RfcCiudades_NombreCiudad + '|' + RfcCiudades_NombreEstado + '|' + RfcCiudades_NombrePais FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = '009'")))
        Assert.Equal("ASESORIA CONTABLE|250.000000|SERVICIO|84111500|E48", String.Join("|", Tabla(BasesCydaVik.Rfc, "SELECT RfcConceptos_Descripcion, RfcConceptos_Unitario, RfcConceptos_Unidad, RfcConceptos_CveSat, RfcConceptos_UniSat FROM RfcConceptos WHERE RfcConceptos_ClaveConcepto = '0012'").Rows(0).ItemArray.Select(Function(v) v.ToString.Trim)))
        Assert.Equal(8D, CDec(Valor("SELECT RfcIvas_Porcentaje FROM RfcIvas WHERE RfcIvas_ClaveIva = '3'")))
        Assert.Equal("REFRESCO|50202301|H87|1", CStr(Valor("SELECT RfcSku_Des + '|' + RfcSku_CveSat + '|' + RfcSku_UniSat + '|' + RfcSku_TabIva FROM RfcSku WHERE RfcSku_Cve = '7501'")))
        Assert.Equal("SUCURSAL CENTRO|http://127.0.0.1/centro", CStr(Valor("SELECT RfcSuc_Des + '|' + RfcSuc_Url FROM RfcSuc WHERE RfcSuc_Cve = '002'")))
        Assert.Equal("04", CStr(Valor("SELECT WebTab_MetPag FROM WebTab WHERE WebTab_Plu = '91105'")))
        Assert.Equal("BNM840515VB1", CStr(Valor("SELECT RfcSatBan_Rfc FROM RfcSatBan WHERE RfcSatBan_Cve = '002'")).Trim)
        ' A price of four decimals is shown with them, so saving the concept again keeps it.
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcConceptos SET RfcConceptos_Unitario = 12.3456 WHERE RfcConceptos_ClaveConcepto = '0012'")
        Using f As New FrmRfc_AltaConceptos
            Abrir(f)
            Tecla(f, "txtClaveConcepto", "12")
            MenuPrincipalTests.Privado(f, "GuardarToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Assert.Equal(12.3456D, CDec(Valor("SELECT RfcConceptos_Unitario FROM RfcConceptos WHERE RfcConceptos_ClaveConcepto = '0012'")))
    End Sub

    ''' <summary>
    ''' Parámetros › Alta de eventos: event 8 keyed with its date, location and description is
    ''' stored in RfcEve, where the event look-ups of the reports read it.
    ''' </summary>
    <Fact>
    Public Sub Eventos_SeGuardaConSuFechaYLocalidad()
        Preparar()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcEve WHERE RfcEve_Cve = '8'")
        Using f As New frmRfc_AltaEventos
            Abrir(f)
            Tecla(f, "txtCve", "8")
            f.dtpFecha.Value = Today.AddDays(3)
            f.cmbLoc.SelectedIndex = 2
            f.txtDes.Text = "GRADUACION"
            MenuPrincipalTests.Privado(f, "GuardarToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Dim evento = Tabla(BasesCydaVik.Rfc, "SELECT RfcEve_Fec, RfcEve_Loc, RfcEve_Des FROM RfcEve WHERE RfcEve_Cve = '8'").Rows(0)
        Assert.Equal(Today.AddDays(3) & "|2|GRADUACION", CDate(evento(0)) & "|" & evento(1).ToString.Trim & "|" & evento(2).ToString.Trim)
    End Sub

    ''' <summary>
    ''' Mantenimiento › Exportar póliza: the day's invoices exported as POLIZA write the journal
    ''' file POLIZA.txt in the drive's SierraDocs\Contabilidad: its header of the day and a line of
    ''' each invoice with its total (invoice 900: 116.00).
    ''' </summary>
    <Fact>
    Public Sub ExportarPoliza_EscribeElArchivoDelDia()
        Preparar()
        Dim archivo = Trabajo & "/SierraDocs/Contabilidad/POLIZA.txt"
        File.Delete(archivo)
        Using f As New frmRfc_ManExpFac
            Abrir(f)
            f.cmbStaFac.SelectedIndex = 1
            f.txtArch.Text = "POLIZA"
            MenuPrincipalTests.Privado(f, "CrearToolStripButton1_Click", f, EventArgs.Empty)
        End Using
        Dim lineas = File.ReadAllLines(archivo)
        Assert.Equal("P " & Today.ToString("ddMMyyyy") & " PF", lineas(0).TrimEnd())
        Assert.Contains(lineas, Function(l) l.StartsWith("M ") AndAlso l.Contains(" 116.00 ") AndAlso l.Contains("FACTURA/00000900"))
    End Sub

    ''' <summary>
    ''' Parámetros › Configurar póliza contable: the cash account (payment form 91), the income
    ''' account (code 1), the VAT account (code 2) and the entry's descriptions and beneficiary
    ''' (codes 3 to 5), keyed and saved, stand in RfcCntMp; with invoices posted to accounting
    ''' (position 76 of the parameters' vector) the next invoice (450 + VAT 72) makes its journal
    ''' entry in BDCnt with them: cash charged 522, income and VAT credited.
    ''' </summary>
    <Fact>
    Public Sub CuentasContables_LaFacturaSiguienteLasAsienta()
        Preparar()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcCntMp")
        Using f As New frmRfc_AltaCtasCnt
            Abrir(f)
            f.CmbCtaMetPag.SelectedIndex = 0
            f.TxtCta.Text = "1101-001"
            f.TxtCtaNombre.Text = "CAJA"
            f.TxtIngCta.Text = "4100-001"
            f.TxtIngNombre.Text = "VENTAS"
            f.TxtImpCta.Text = "2108-001"
            f.TxtImpNombre.Text = "IVA TRASLADADO"
            f.TxtDes.Text = "VENTAS"
            f.TxtRfc.Text = "XAXX010101000"
            f.TxtNombre.Text = "PUBLICO EN GENERAL"
            f.TxtDesPol.Text = "POLIZA DE VENTAS"
            MenuPrincipalTests.Privado(f, "BtnCtaSave_Click", f, EventArgs.Empty)
        End Using
        Dim vector = CStr(Valor("SELECT RfcParametros_VecRfc FROM RfcParametros")).ToCharArray()
        vector(75) = "1"c
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcParametros SET RfcParametros_VecRfc = @p0", New String(vector))
        Dim uuid = CStr(Valor("SELECT RfcFacturas_Uuid FROM RfcFacturas WHERE RfcFacturas_Factura = @p0", FacturarDosConceptos())).Trim
        Dim asiento = Tabla("BDCnt_" & BasesCydaVik.Licencia & "_" & BasesCydaVik.Ano, "SELECT CntCdx_Cta, CntCdx_Deb, CntCdx_Hab FROM CntCdx WHERE CntCdx_Uuid = '" & uuid & "' ORDER BY CntCdx_Cta").Rows.Cast(Of DataRow)()
        Assert.Equal("1101-001 522.00 0.00|2108-001 0.00 72.00|4100-001 0.00 450.00", String.Join("|", asiento.Select(Function(r) r(0).ToString.Trim & " " & CDec(r(1)).ToString("0.00") & " " & CDec(r(2)).ToString("0.00"))))
    End Sub

    ''' <summary>
    ''' Parámetros, "Crear" Folios.txt for today's invoice of ticket 5: where the drive's
    ''' Pos\Folios.txt cannot be written (a folder stands in its place) the screen says it was not
    ''' created.
    ''' </summary>
    <Fact>
    Public Sub FoliosTxt_SiNoSeEscribeDiceQueNoSeCreo()
        Preparar()
        BasesCydaVik.Factura(963, Today, 100, 16, "PUE")
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcFacturas SET RfcFacturas_FolioNota = 5, RfcFacturas_FecTkt = @p0 WHERE RfcFacturas_Factura = 963", Today)
        Directory.CreateDirectory(Trabajo & "/Pos/Folios.txt")
        Try
            Using f As New frmRfc_MantParametros
                Abrir(f)
                f.dtpFecha1.Value = Today
                f.dtpFecha2.Value = Today
                MenuPrincipalTests.Privado(f, "btnCrear_Click", f, EventArgs.Empty)
            End Using
        Finally
            Directory.Delete(Trabajo & "/Pos/Folios.txt")
            BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcFacturas WHERE RfcFacturas_Factura = 963")
        End Try
        Assert.True(avisos.Any(Function(a) a.StartsWith("Archivo C:\Pos\Folios.txt no creado")), String.Join(vbLf, avisos))
    End Sub

    ''' <summary>
    ''' Parámetros: an ISR, RESICO or IVA withholding rate cleared and confirmed with Enter shows
    ''' as zero in that rate's format.
    ''' </summary>
    <Fact>
    Public Sub Retenciones_TasaBorradaQuedaEnCero()
        Preparar()
        Using f As New frmRfc_MantParametros
            Abrir(f)
            For Each caja In {"ctxtIsrRet", "ctxtIsrResico", "ctxtIvaRet"}
                Tecla(f, caja, "")
            Next
            Assert.True({"0.000000", "0.0000", "0.000000"}.SequenceEqual({f.ctxtIsrRet.Text, f.ctxtIsrResico.Text, f.ctxtIvaRet.Text}), String.Join(vbLf, avisos))
        End Using
    End Sub

    ''' <summary>
    ''' Parámetros › Tabla para aplicación contable: location 0 is refused with the form's own
    ''' message; location 3, first added in its Localizaciones window, then takes the income account
    ''' of its VAT type 1.
    ''' </summary>
    <Fact>
    Public Sub TablaContable_LaLocalizacionNuevaTomaSuCuenta()
        Preparar()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcLoc WHERE RfcLoc_Cve = 3; DELETE FROM RfcTabApl WHERE RfcTabApl_Cve = 3")
        Using f As New frmRfc_AltaLoc
            Abrir(f)
            f.txtCve.Text = "3"
            f.txtDes.Text = "TERRAZA"
            MenuPrincipalTests.Privado(f, "GuardarToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Using f As New frmRfc_AltaTabApl
            Abrir(f)
            f.txtCve.Text = "0"
            Assert.Contains("El número de localización debe ser > 0", avisos)
            f.txtCve.Text = "3"
            Assert.Equal("TERRAZA", f.lblLoc.Text)
            f.cmbTip.SelectedIndex = 1
            f.txtCtaCnt.Text = "4100-003"
            f.txtDesc.Text = "VENTAS TERRAZA"
            MenuPrincipalTests.Privado(f, "GuardarToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Assert.Equal("1|4100-003|VENTAS TERRAZA", CStr(Valor("SELECT RfcTabApl_Tip + '|' + RfcTabApl_Cta + '|' + RfcTabApl_Des FROM RfcTabApl WHERE RfcTabApl_Cve = 3")))
    End Sub

    ''' <summary>
    ''' Parámetros › Estadística: after an invoice at the counter (Altas › Facturar) the counter's
    ''' count is that of the invoices RfcFacturas holds as issued there (type 0), and the total that
    ''' of all invoices.
    ''' </summary>
    <Fact>
    Public Sub Estadistica_CuentaLaFacturaDelMostrador()
        Preparar()
        FacturarDosConceptos()
        Dim mostrador = CInt(Valor("SELECT COUNT(*) FROM RfcFacturas WHERE RfcFacturas_TipFac = '0'"))
        Assert.True(mostrador > 0)
        Using f As New frmRfc_ManEstFacSit
            Abrir(f)
            Assert.Equal(mostrador.ToString("#,##0"), f.lblNumMos.Text)
            Assert.Equal(CInt(Valor("SELECT COUNT(*) FROM RfcFacturas")).ToString("#,##0"), f.lblNumTot.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Altas › Facturar, INE: an ordinary process of the national executive committee accepted
    ''' without its accounting Id is refused with the form's message; with Id 123 its text leads the
    ''' invoice's message, which the invoice's PDF prints.
    ''' </summary>
    <Fact>
    Public Sub Ine_ElComplementoCapturadoSeImprimeEnLaFactura()
        Preparar()
        FacturarDosConceptos(Sub(f) Conduciendo(Function(v)
                                                    Dim ine = TryCast(v, frmRfc_AltaIne)
                                                    If ine IsNot Nothing Then
                                                        ine.cmbTipPro.SelectedIndex = 0
                                                        ine.cmbCom.SelectedIndex = 0
                                                        ' Aceptar's messages are modal, so it is clicked outside this tick.
                                                        ine.BeginInvoke(Sub()
                                                                            ine.btnAceptar.PerformClick()
                                                                            ine.txtIdCnt.Text = "123"
                                                                            ine.btnAceptar.PerformClick()
                                                                        End Sub)
                                                    End If
                                                    Return ine IsNot Nothing
                                                End Function,
                                                Sub() MenuPrincipalTests.Privado(f, "btnIne_Click", f, EventArgs.Empty)))
        Assert.Contains("Debe indicar el ID Cnt", avisos)
        ' The PDF's text is Latin-1.
        Dim impreso = File.ReadAllText(Directory.GetFiles(Module1.mPathPdf.Replace("\", "/"), "*.pdf").Single(), Text.Encoding.GetEncoding("iso-8859-1"))
        Assert.Contains("Mensaje = INE  Proceso Ordinario  Comité Ejecutivo Nacional  Id 123", impreso)
    End Sub

End Class
