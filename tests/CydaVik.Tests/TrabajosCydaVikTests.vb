Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Xunit
Imports CydaVik

''' <summary>
''' The jobs after stamping, behind the licence as MenuPrincipalTests begins: an invoice of two
''' concepts, a payment receipt of two invoices, the monthly report, the reprints, the PAC audit
''' and the unattended global invoice. Signing uses a test CSD made with openssl; the PAC
''' connector stand-in stamps in-process and stubs/pacws and stubs/smtp run beside. It works in
''' /V (its SierraDocs is /V/SierraDocs).
''' </summary>
Public Class TrabajosCydaVikTests
    Inherits EnUnidad
    Implements IClassFixture(Of BasesCydaVik)

    Private Const Trabajo As String = "/V"
    Private Const Csd As String = "/tmp/cydavik-csd"
    Private Const NumCer As String = "30001000000500000001"
    Private Const PswCsd As String = "12345678a"
    Private Const RfcEmisor As String = "EKU9003173C9"
    Private Const Buzon As String = "/tmp/cydavik-smtp"

    Public Sub New(bases As BasesCydaVik)
        MyBase.New(Trabajo, nueva:=True, borrar:=False)
        AddHandler Application.ThreadException, alError
    End Sub

    Private ReadOnly alError As Threading.ThreadExceptionEventHandler = Sub(s, e) avisos.Add(e.Exception.ToString())

    Public Overrides Sub Dispose()
        RemoveHandler Application.ThreadException, alError
        ' The stand-ins started with this class's mailbox and store stop with it.
        Sh("sh stubs/smtp/stop; sh stubs/pacws/stop", New Dictionary(Of String, String) From {{"SMTP_SINK_PORT", "2538"}})
        MyBase.Dispose()
    End Sub

    ''' <summary>Message boxes the forms raise are answered Yes/OK (their text kept in avisos).</summary>
    Protected Overrides Sub Responder(ventana As Form)
        Dim si = Botones(ventana).OrderBy(Function(b) If(b.Text.Replace("&", "") = "Yes" OrElse b.Text.Replace("&", "") = "Sí", 0, 1)).FirstOrDefault(Function(b) {"Yes", "Sí", "OK", "Aceptar"}.Contains(b.Text.Replace("&", "")))
        If si IsNot Nothing Then si.PerformClick() Else ventana.Close()
    End Sub

    Private Shared Function Valor(sql As String, ParamArray parametros() As Object) As Object
        Using cnn As New SqlConnection(BasesCydaVik.Cadena(BasesCydaVik.Rfc))
            cnn.Open()
            Using cmd As New SqlCommand(sql, cnn)
                For i = 0 To parametros.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, parametros(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' What the machine gives the program beside the databases: a test CSD (RSA 2048, serial =
    ''' certificate number, encrypted PKCS#8 .key, DER .cer, .pfx beside it) stored in
    ''' RfcParametros as frmRfc_ManDatGrl does; stubs/pacws (also the connectivity probe's proxy)
    ''' and stubs/smtp. Then the menu's routines after its checks, and the folders its Load makes.
    ''' </summary>
    Private Sub Preparar()
        If Not File.Exists(Csd & "/csd.pfx") Then
            Directory.CreateDirectory(Csd)
            Dim serie = "0x" & String.Concat(NumCer.Select(Function(c) (AscW(c)).ToString("x2")))
            Sh("cd " & Csd & " && openssl req -x509 -newkey rsa:2048 -nodes -keyout k.pem -out c.pem -days 1460 -subj '/CN=EMPRESA DE PRUEBA SA DE CV/x500UniqueIdentifier=" & RfcEmisor & "' -set_serial " & serie & " 2>/dev/null" &
               " && openssl x509 -in c.pem -outform DER -out csd.cer" &
               " && openssl pkcs8 -topk8 -v2 des3 -in k.pem -outform DER -out csd.key -passout pass:" & PswCsd &
               " && openssl pkcs12 -export -legacy -inkey k.pem -in c.pem -out csd.pfx -passout pass:" & PswCsd)
        End If
        If Directory.Exists(Buzon) Then Directory.Delete(Buzon, True)
        Directory.CreateDirectory(Buzon)
        Sh("sh stubs/smtp/stop; sh stubs/smtp/start", New Dictionary(Of String, String) From {{"SMTP_SINK_PORT", "2538"}, {"SMTP_SINK_DIR", Buzon}})
        Sh("sh stubs/pacws/stop; sh stubs/pacws/start", New Dictionary(Of String, String) From {{"PAC_STANDIN_STORE", Trabajo & "/SierraDocs/PacStandIn"}})

        MenuPrincipalTests.DetrasDeLaLicencia()
        Module1.mStaFac = 1
        Dim vector = StrDup(100, "0").ToCharArray()
        vector(0) = "1"c : vector(4) = "1"c : vector(7) = "1"c
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcParametros SET RfcParametros_FeRutSel = @p0, RfcParametros_FeSelPsw = @p1, RfcParametros_FeRutCer = @p2, " &
            "RfcParametros_FeNumCer = @p3, RfcParametros_FeCadCer = @p4, RfcParametros_Rfc = @p5, RfcParametros_Cp = '64000', RfcParametros_LugExp = '64000', " &
            "RfcParametros_FeSer = 'A', RfcParametros_SvrSmtp = '127.0.0.1', RfcParametros_PtoSmtp = '2538', RfcParametros_SegSmtp = '0', " &
            "RfcParametros_DeEmi = 'facturas@example.com', RfcParametros_PswEmi = 'x', RfcParametros_AsuEmi = ' Factura', RfcParametros_VecRfc = @p6, " &
            "RfcParametros_Dom = 'AV CONSTITUCION', RfcParametros_Num = '100', RfcParametros_Col = 'CENTRO', RfcParametros_Ciu = 'MONTERREY', RfcParametros_Mun = 'MONTERREY', RfcParametros_CveCiu = '001', " &
            "RfcParametros_DomExe = 'AV CONSTITUCION', RfcParametros_NumExe = '100', RfcParametros_ColExe = 'CENTRO', RfcParametros_ExpEn = 'MONTERREY', RfcParametros_CpExe = '64000', RfcParametros_MunExe = 'MONTERREY', " &
            "RfcParametros_Usuario = 'usuario', RfcParametros_Password = 'clave', RfcParametros_Emisor = 'EMPRESA DE PRUEBA SA DE CV'",
            Csd & "/csd.key", PswCsd, Csd & "/csd.cer", NumCer, Today.AddYears(3).ToString("yyyy-MM-dd"), RfcEmisor, New String(vector))
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcClientes SET RfcClientes_ClaveRfc = 'XAXX010101000', RfcClientes_Domicilio = 'CALLE 1', RfcClientes_Num = '10', RfcClientes_Colonia = 'CENTRO', RfcClientes_Cp = '64000', RfcClientes_RegFis = '601' WHERE RfcClientes_Cli = '00001'")
        Dim menu As New FrmRfc_MenuPrincipal
        Dim errores As New List(Of String)
        MenuPrincipalTests.PreparaMenu(menu, errores)
        For Each rutina In {"Validar_CarpetaFe", "Validar_CarpetaBItmaps", "Crear_Carpetas"}
            MenuPrincipalTests.Privado(menu, rutina)
        Next
        menu.Dispose()
        Assert.Empty(errores)
    End Sub

    ''' <summary>Shows an unattended form as its caller does (ShowDialog); one that does not
    ''' close by itself within 30 s is closed and noted.</summary>
    Private Sub Dialogo(f As Form)
        formas.Add(f)
        cerrador.Start()
        Using limite As New Timer With {.Interval = 30000}
            AddHandler limite.Tick, Sub()
                                        avisos.Add("no se cerró")
                                        f.Close()
                                    End Sub
            limite.Start()
            f.ShowDialog()
        End Using
    End Sub

    Private Sub Tecla(f As Object, control As String, texto As String)
        Dim c = CType(f.GetType().GetProperty(control, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase).GetValue(f), Control)
        c.Text = texto
        Dim m = f.GetType().GetMethod(control & "_KeyDown", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase)
        ' An exception of a key handler reaches the user as the program's error window, who
        ' continues; it is kept with the messages.
        Try
            m.Invoke(f, {c, New KeyEventArgs(Keys.Enter)})
        Catch ex As TargetInvocationException
            avisos.Add(control & ": " & ex.InnerException.ToString())
        End Try
        Application.DoEvents()
    End Sub

    ''' <summary>Invoices concepts 0001 (2 x 100) and 0002 (1 x 250) to client 00001 through
    ''' frmRfc_FacturaStandard, after what antes does on the open form; gives the new folio.</summary>
    Private Function FacturarDosConceptos(Optional antes As Action(Of frmRfc_FacturaStandard) = Nothing) As Integer
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcConceptos WHERE RfcConceptos_ClaveConcepto IN ('0001', '0002')")
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "INSERT INTO RfcConceptos (RfcConceptos_ClaveConcepto, RfcConceptos_Descripcion, RfcConceptos_Unitario, RfcConceptos_Unidad, RfcConceptos_CveSat, RfcConceptos_UniSat) VALUES ('0001', 'SERVICIO', 100, 'PZA', '01010101', 'H87'), ('0002', 'ASESORIA', 250, 'PZA', '01010101', 'H87')")
        Using f As New frmRfc_FacturaStandard
            Abrir(f)
            antes?.Invoke(f)
            Tecla(f, "txtCli", "00001")
            Tecla(f, "txtClaveConcepto", "1")
            Tecla(f, "txtCantidad", "2")
            Tecla(f, "txtUnitario", "100")
            Tecla(f, "txtClaveConcepto", "2")
            Tecla(f, "txtCantidad", "1")
            Tecla(f, "txtUnitario", "250")
            MenuPrincipalTests.Privado(f, "ImprimirToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Dim factura = Valor("SELECT MAX(RfcFacturas_Factura) FROM RfcFacturas WHERE RfcFacturas_Uuid NOT LIKE 'UUID-%'")
        Assert.False(IsDBNull(factura), String.Join(vbLf, avisos))
        Return CInt(factura)
    End Function

    ''' <summary>
    ''' An invoice of two concepts for client 00001 is stamped, and both lines reach RfcCardex
    ''' and the invoice PDF.
    ''' </summary>
    <Fact>
    Public Sub Factura_DosConceptos_CardexYPdf()
        Preparar()
        Dim factura = FacturarDosConceptos()
        Assert.True(2 = CInt(Valor("SELECT COUNT(*) FROM RfcCardex WHERE RfcCardex_Factura = @p0", factura)), String.Join(vbLf, avisos))
        Dim texto = File.ReadAllText(Directory.GetFiles(Module1.mPathPdf.Replace("\", "/"), "*.pdf").Single())
        Assert.Contains("SERVICIO", texto)
        Assert.Contains("ASESORIA", texto)
    End Sub

    ''' <summary>
    ''' FE › Datos generales: a new issuing address (another city) is saved, and the next invoice
    ''' is stamped and printed with it; its CFDI carries the issuer's name as the menu's start
    ''' leaves it (the licence's company name without its company type).
    ''' </summary>
    <Fact>
    Public Sub DatosGenerales_LaFacturaSiguienteLosLleva()
        Preparar()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "IF NOT EXISTS (SELECT 1 FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = '002') INSERT INTO RfcCiudades VALUES ('002', 'GUADALAJARA', 'JALISCO', 'MEXICO')")
        Using f As New frmRfc_ManDatGrl
            Abrir(f)
            f.txtDomE.Text = "AV JUAREZ"
            f.txtNumE.Text = "200"
            f.txtColE.Text = "CENTRO"
            f.txtCiuE.Text = "002"
            f.txtCpE.Text = "44100"
            f.txtMunE.Text = "GUADALAJARA"
            MenuPrincipalTests.Privado(f, "GuardarToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Dim factura = FacturarDosConceptos()
        Assert.Contains("Nombre=""EMPRESA DE PRUEBA""", File.ReadAllText(Directory.GetFiles(Module1.mPathCfd.Replace("\", "/"), "A*.xml").Single()))
        Dim impreso = File.ReadAllText(Directory.GetFiles(Module1.mPathPdf.Replace("\", "/"), "*.pdf").Single())
        Assert.Contains("DomExp = AV JUAREZ 200", impreso)
        Assert.Contains("CiuExp = GUADALAJARA, JALISCO", impreso)
    End Sub

    ''' <summary>
    ''' A discount typed on the invoice and then cleared: IVA and total are again those without
    ''' discount.
    ''' </summary>
    <Fact>
    Public Sub Factura_DescuentoBorrado_VuelveAlTotalSinDescuento()
        Preparar()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcConceptos WHERE RfcConceptos_ClaveConcepto = '0001'")
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "INSERT INTO RfcConceptos (RfcConceptos_ClaveConcepto, RfcConceptos_Descripcion, RfcConceptos_Unitario, RfcConceptos_Unidad, RfcConceptos_CveSat, RfcConceptos_UniSat) VALUES ('0001', 'SERVICIO', 100, 'PZA', '01010101', 'H87')")
        Using f As New frmRfc_FacturaStandard
            Abrir(f)
            Tecla(f, "txtCli", "00001")
            Tecla(f, "txtClaveConcepto", "1")
            Tecla(f, "txtCantidad", "2")
            Tecla(f, "txtUnitario", "100")
            Dim sinDescuento = f.lblIva.Text & " " & f.lblTotal.Text
            Tecla(f, "txtDsc", "50")
            Assert.NotEqual(sinDescuento, f.lblIva.Text & " " & f.lblTotal.Text)
            Tecla(f, "txtDsc", "")
            Assert.Equal(sinDescuento, f.lblIva.Text & " " & f.lblTotal.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Reprinting a dollar invoice without IVA shows its IVA as 0.00.
    ''' </summary>
    <Fact>
    Public Sub Reimpresion_FacturaEnDolaresSinIva_MuestraIvaCero()
        Preparar()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcFacturas WHERE RfcFacturas_Factura = 902")
        BasesCydaVik.Factura(902, Today, 200, 0, "PUE", moneda:="1", tipoCambio:=20)
        Module1.mSta = "0"
        Module1.modTip = 0
        Using f As New frmRfc_FacturasReimprime
            Abrir(f)
            Tecla(f, "txtFactura", "902")
            Assert.Equal("0.00", f.lblIva.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Reprinting the invoice finds its XML (named with the folio padded to the digits of the
    ''' parameters) and writes its PDF again.
    ''' </summary>
    <Fact>
    Public Sub Reimpresion_Factura_EscribeSuPdf()
        Preparar()
        Assert.Contains("ASESORIA", Reimprimir(FacturarDosConceptos()))
    End Sub

    ''' <summary>Reprints the invoice (its PDF deleted first) through frmRfc_FacturasReimprime,
    ''' after revisar reads the invoice it shows; gives the PDF's text.</summary>
    Private Function Reimprimir(factura As Integer, Optional revisar As Action(Of frmRfc_FacturasReimprime) = Nothing) As String
        Dim pdf = Directory.GetFiles(Module1.mPathPdf.Replace("\", "/"), "*.pdf").Single()
        File.Delete(pdf)
        Module1.mSta = "0"
        Module1.modTip = 0
        Using f As New frmRfc_FacturasReimprime
            Abrir(f)
            Tecla(f, "txtFactura", factura.ToString)
            revisar?.Invoke(f)
            MenuPrincipalTests.Privado(f, "ImprimirToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Assert.True(File.Exists(pdf), String.Join(vbLf, avisos))
        Return File.ReadAllText(pdf)
    End Function

    ''' <summary>
    ''' Mantenimiento › Informe mensual de comprobantes emitidos: the month's invoice (900) is
    ''' listed and the report file of the month is written.
    ''' </summary>
    <Fact>
    Public Sub InformeMensual_ListaLasFacturasDelMesYEscribeSuArchivo()
        Preparar()
        Module1.mSta = "1"
        Module1.modTip = 0
        Using f As New frmRfc_FacturasReimprime
            Abrir(f)
            f.cmbMes.SelectedIndex = Today.Month - 1
            MenuPrincipalTests.Privado(f, "InfromeToolStripButton1_Click", f, EventArgs.Empty)
        End Using
        Module1.mSta = "0"
        Dim archivos = Directory.GetFiles(Module1.mPathImce.Replace("\", "/"), "*.txt")
        Assert.True(archivos.Length = 1, String.Join(vbLf, avisos))
        Dim archivo = archivos(0)
        Assert.Contains("|900|", File.ReadAllText(archivo))
        Assert.DoesNotContain(avisos, Function(a) a.Contains("No hay facturas"))
    End Sub

    ''' <summary>
    ''' A receipt through frmRfc_RecElePago paying invoice 900's balance (66) and a new PPD
    ''' invoice 901 (232) by transfer from BBVA; gives the receipt's folio.
    ''' </summary>
    Private Function ReciboDosFacturas() As Integer
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcCdxPag WHERE RfcCdxPag_Fol > 1")
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcDocPag WHERE RfcDocPag_Fol > 1")
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcFacturas WHERE RfcFacturas_Factura = 901")
        BasesCydaVik.Factura(901, Today, 200, 32, "PPD")
        ' Receipt 1 (the fixture's payment on invoice 900) already exists.
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcParametros SET RfcParametros_FolPag = 1")
        Dim folio = CInt(Valor("SELECT RfcParametros_FolPag FROM RfcParametros"))
        Using f As New frmRfc_RecElePago
            Abrir(f)
            Tecla(f, "txtCli", "00001")
            Tecla(f, "txtFac", "900")
            Tecla(f, "txtPago", "66")
            Tecla(f, "txtFac", "901")
            Tecla(f, "txtPago", "232")
            f.cmbForPag.SelectedIndex = f.cmbForPag.Items.IndexOf("03 Transferencia electrónica de fondos")
            f.txtImp.Text = "298.00"
            f.txtNumOpe.Text = "123456"
            f.txtCon.Text = "PAGO DE FACTURAS"
            f.txtRfcBcoEmi.Text = "BBA830831LJ2"
            f.txtNomBcoEmi.Text = "BBVA MEXICO"
            f.txtCtaBcoEmi.Text = "0123456789"
            f.txtRfcBcoRec.Text = "BNM840515VB1"
            f.txtNomBcoRec.Text = "BANAMEX"
            f.txtCtaBcoRec.Text = "9876543210"
            MenuPrincipalTests.Privado(f, "ImprimirToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Assert.True(folio + 1 = CInt(Valor("SELECT RfcParametros_FolPag FROM RfcParametros")), "one folio: " & String.Join(vbLf, avisos))
        Return folio + 1
    End Function

    ''' <summary>
    ''' A payment receipt paying two PPD invoices by transfer is stamped with one folio, stored
    ''' with its bank data, its PDF written and e-mailed to the client through the SMTP sink, and
    ''' the client's tax regime (601) reaches the CFDI.
    ''' </summary>
    <Fact>
    Public Sub ReciboDePago_DosFacturas_TimbradoGuardadoImpresoYEnviado()
        Preparar()
        Dim folio = ReciboDosFacturas()
        Assert.Equal("BBVA MEXICO", CStr(Valor("SELECT RfcDocPag_BcoEmi FROM RfcDocPag WHERE RfcDocPag_Fol = @p0", folio)).Trim)
        Assert.Equal(2, CInt(Valor("SELECT COUNT(*) FROM RfcCdxPag WHERE RfcCdxPag_Fol = @p0", folio)))
        Dim xml = Directory.GetFiles(Module1.mPathCfdRe.Replace("\", "/"), "A*.xml").Single()
        Assert.Contains("RegimenFiscalReceptor=""601""", File.ReadAllText(xml))
        Dim pdf = Directory.GetFiles(Module1.mPathPdfRe.Replace("\", "/"), "*.pdf").Single()
        Assert.Contains("BBVA MEXICO", File.ReadAllText(pdf))
        Dim correo = File.ReadAllText(Directory.GetFiles(Buzon, "*.eml").Single())
        Assert.Contains("cliente@example.com", correo)
        Assert.Contains(Path.GetFileName(pdf), correo)
    End Sub

    ''' <summary>
    ''' The stamped receipt's own Sello passes the receipt's validation; a Sello that is not the
    ''' document's signature fails it.
    ''' </summary>
    <Fact>
    Public Sub ReciboDePago_ValidarRevisaElSelloDelDocumento()
        Preparar()
        ReciboDosFacturas()
        Dim xml = Directory.GetFiles(Module1.mPathCfdRe.Replace("\", "/"), "A*.xml").Single()
        Using f As New frmRfc_RecElePago
            Campo(f, "certificadoSello", Csd & "/csd.pfx")
            Campo(f, "claveCertSello", PswCsd)
            Campo(f, "xsltCadenaoriginal", Environment.GetEnvironmentVariable("programfiles") & "\Sistemas SIERRA\Facturación Rfc\Cfdi40\cadenaoriginal_4_0.xslt")
            Dim cfdi As New Xml.XmlDocument
            cfdi.Load(xml)
            Campo(f, "CFDICompleto", cfdi)
            Assert.True(f.ValidaCFDIComplementoPagos40())
            cfdi.DocumentElement.SetAttribute("Sello", Convert.ToBase64String(New Byte(255) {}))
            Assert.False(f.ValidaCFDIComplementoPagos40())
        End Using
    End Sub

    ''' <summary>
    ''' Reprinting the receipt (Reportes › Reimprimir REP) saves the PDF the PAC's generarPDF
    ''' gives, named with the receipt's date as dd-MM-yyyy.
    ''' </summary>
    <Fact>
    Public Sub Reimpresion_Recibo_GuardaElPdfDelPac()
        Preparar()
        Dim folio = ReciboDosFacturas()
        For Each pdf In Directory.GetFiles(Module1.mPathPdfRe.Replace("\", "/"), "*.pdf")
            File.Delete(pdf)
        Next
        Using f As New frmRfc_FacturasReimprimeRep
            Abrir(f)
            Tecla(f, "txtFactura", folio.ToString)
            MenuPrincipalTests.Privado(f, "tbaPrincipal_ButtonClick", f.tbaPrincipal, New ToolBarButtonClickEventArgs(f.tbaPrincipal.Buttons(4)))
        End Using
        Dim nuevos = Directory.GetFiles(Module1.mPathPdfRe.Replace("\", "/"), "*.pdf")
        Assert.True(nuevos.Length = 1, String.Join(vbLf, avisos))
        Dim nuevo = nuevos(0)
        Assert.Contains(Today.ToString("dd-MM-yyyy"), nuevo)
        Assert.StartsWith("%PDF", File.ReadAllText(nuevo))
    End Sub

    ''' <summary>
    ''' Reprinting a receipt whose QR text is empty, after one with QR: its rows take the fixed
    ''' image of SierraDocs\Imag, not the QR of the receipt before.
    ''' </summary>
    <Fact>
    Public Sub Reimpresion_ReciboSinQr_NoLlevaElQrDelAnterior()
        Preparar()
        Dim folio = ReciboDosFacturas()
        Directory.CreateDirectory(Trabajo & "/SierraDocs/Imag")
        File.WriteAllBytes(Trabajo & "/SierraDocs/Imag/sierra1x.png", {137, 80, 78, 71})
        Dim imagen = Function() As Object
                         Using f As New frmRfc_FacturasReimprimeRep
                             Abrir(f)
                             Tecla(f, "txtFactura", folio.ToString)
                             Dim filas = CType(GetType(frmRfc_FacturasReimprimeRep).GetField("dasFactura", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), DataSet).Tables("tblFactura")
                             Return filas.Rows(0)("aJpg")
                         End Using
                     End Function
        Assert.IsType(Of Byte())(imagen())
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcDocPag SET RfcDocPag_Qrc = '' WHERE RfcDocPag_Fol = @p0", folio)
        Assert.Equal(New Byte() {137, 80, 78, 71}, imagen())
    End Sub

    ''' <summary>
    ''' An invoice stamped at the PAC but missing from RfcFacturas (an orphan): the invoice of
    ''' two concepts with its row deleted; gives its UUID.
    ''' </summary>
    Private Function Huerfana() As String
        Dim factura = FacturarDosConceptos()
        Dim uuid = CStr(Valor("SELECT RfcFacturas_Uuid FROM RfcFacturas WHERE RfcFacturas_Factura = @p0", factura)).Trim
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcFacturas WHERE RfcFacturas_Factura = @p0", factura)
        Return uuid
    End Function

    ''' <summary>
    ''' Parámetros › AudFacSat: the audit of the month lists the invoice the PAC stamped that
    ''' is not in RfcFacturas, and "Cancelar" cancels it at the PAC and records it in RfcCanc.
    ''' </summary>
    <Fact>
    Public Sub AuditoriaPac_ListaYCancelaLaHuerfana()
        Preparar()
        Dim uuid = Huerfana()
        Using f As New frmRfc_AuditoriaFacSat
            Abrir(f)
            f.cmbMes.SelectedIndex = Today.Month - 1
            ' Leer lists the month first; the audit after it must not count the orphan twice.
            MenuPrincipalTests.Privado(f, "btnLeerFolios_Click", f, EventArgs.Empty)
            MenuPrincipalTests.Privado(f, "btnAudit_Click", f, EventArgs.Empty)
            Assert.True(f.lblFolSat.Text = "1", String.Join(vbLf, avisos))
            MenuPrincipalTests.Privado(f, "btnCanc_Click", f, EventArgs.Empty)
        End Using
        Assert.True(1 = CInt(Valor("SELECT COUNT(*) FROM RfcCanc WHERE RfcCanc_Uuid = @p0", uuid)), String.Join(vbLf, avisos))
        Assert.Contains(avisos, Function(a) a.Contains("Fueron canceladas 1 facturas"))
    End Sub

    ''' <summary>
    ''' CydaVik.exe 1 (mMet 1): the menu opens the audit, whose Load audits last month, cancels
    ''' the orphan stamped then, and closes.
    ''' </summary>
    <Fact>
    Public Sub AuditoriaPac_Desatendida_CancelaYCierra()
        Preparar()
        Dim uuid = Huerfana()
        ' The orphan is moved to last month in the PAC's store, as if stamped then.
        Dim original = Path.Combine(Trabajo & "/SierraDocs/PacStandIn/cfdi", uuid.ToUpperInvariant() & ".xml")
        Dim cfdi As New Xml.XmlDocument
        cfdi.Load(original)
        Dim timbre = CType(cfdi.GetElementsByTagName("tfd:TimbreFiscalDigital")(0), Xml.XmlElement)
        Dim anterior = Guid.NewGuid().ToString().ToUpperInvariant()
        timbre.SetAttribute("UUID", anterior)
        timbre.SetAttribute("FechaTimbrado", Date.Parse(timbre.GetAttribute("FechaTimbrado")).AddMonths(-1).ToString("yyyy-MM-ddTHH:mm:ss"))
        cfdi.DocumentElement.SetAttribute("Fecha", Date.Parse(cfdi.DocumentElement.GetAttribute("Fecha")).AddMonths(-1).ToString("yyyy-MM-ddTHH:mm:ss"))
        File.Delete(original)
        cfdi.Save(Path.Combine(Path.GetDirectoryName(original), anterior & ".xml"))
        Module1.mMet = 1
        Try
            Using f As New frmRfc_AuditoriaFacSat
                Dialogo(f)
            End Using
        Finally
            Module1.mMet = 0
        End Try
        Assert.True(1 = CInt(Valor("SELECT COUNT(*) FROM RfcCanc WHERE RfcCanc_Uuid = @p0", anterior)), String.Join(vbLf, avisos))
        Assert.Contains(anterior, File.ReadAllText(Trabajo & "/SierraDocs/FacCanAut.txt"))
    End Sub

    ''' <summary>Today's POS tickets in BdPdv ({PdvCta_Con, folio, subtotal, payment form, cashier},
    ''' one line each, 16% VAT) in place of any earlier ones, the general public and concept 5000,
    ''' and what the menu's Load reads before it opens the invoice form.</summary>
    Private Sub TicketsDelDia(tickets As Integer()())
        BasesCydaVik.Ejecutar("BdPdv", "DELETE FROM PdvCdx; DELETE FROM PdvPag; DELETE FROM PdvCta; DELETE FROM PdvIva")
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcClientes WHERE RfcClientes_Cli = '99999'; DELETE FROM RfcConceptos WHERE RfcConceptos_ClaveConcepto = '5000'")
        For Each t In tickets
            Dim total = t(2) * 1.16D
            BasesCydaVik.Ejecutar("BdPdv", "INSERT INTO PdvCta (PdvCta_Con, PdvCta_Hor, PdvCta_Fec, PdvCta_Pos, PdvCta_Cta, PdvCta_Per, PdvCta_Not, PdvCta_Abr, PdvCta_Cla, PdvCta_Cli, PdvCta_Sub, PdvCta_Iva, PdvCta_Cre, PdvCta_Cam, PdvCta_Caj, PdvCta_Fol, PdvCta_Loc, PdvCta_Hrc, PdvCta_Sta, PdvCta_StaAbi, PdvCta_FolTxt, " &
                "PdvCta_91, PdvCta_92, PdvCta_93, PdvCta_94, PdvCta_95, PdvCta_96, PdvCta_97, PdvCta_98, PdvCta_99, PdvCta_Pro, PdvCta_Tip, PdvCta_Hom, PdvCta_Fwd, PdvCta_SubCalc, PdvCta_IvaCalc, PdvCta_IepsCalc, PdvCta_DscCalc) " &
                "VALUES (@p0, '12:00:00', @p1, '1', '1', 1, '1', '1', '1', '', @p2, @p3, '0', 0, @p9, @p4, '1', '12:30:00', '1', '1', @p5, " &
                "@p6, @p7, @p8, 0, 0, 0, 0, 0, 0, 0, '1', 0, 'N', 0, 0, 0, 0)",
                t(0), Today, t(2), total - t(2), t(1), t(1).ToString("000000"), If(t(3) = 91, total, 0D), If(t(3) = 92, total, 0D), If(t(3) = 93, total, 0D), t(4).ToString)
            BasesCydaVik.Ejecutar("BdPdv", "INSERT INTO PdvCdx (PdvCdx_Cve, PdvCdx_Ptr, PdvCdx_Plu, PdvCdx_NomPluL, PdvCdx_NomPluC, PdvCdx_Can, PdvCdx_Uni, PdvCdx_Sub, PdvCdx_Iva, PdvCdx_Vod, PdvCdx_Fwd, PdvCdx_TabIva, PdvCdx_StaAbi, PdvCdx_SubCalc, PdvCdx_IvaCalc, PdvCdx_IepsCalc, PdvCdx_DscCalc) " &
                "VALUES (@p0, @p0, '100', 'COMIDA', 'COMIDA', 1, @p1, @p1, @p2, 'N', 'N', '01', '1', 0, 0, 0, 0)", t(0), total, total - t(2))
            BasesCydaVik.Ejecutar("BdPdv", "INSERT INTO PdvPag (PdvPag_Ptr, PdvPag_Plu, PdvPag_Des, PdvPag_Imp, PdvPag_Pro) VALUES (@p0, @p1, 'PAGO', @p2, 0)", t(0), t(3).ToString, total)
        Next
        BasesCydaVik.Ejecutar("BdPdv", "INSERT INTO PdvIva VALUES ('01', 16)")
        ' The general public (the menu's client 99999) and concept 5000 of the catalogue.
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "INSERT INTO RfcClientes (RfcClientes_Cli, RfcClientes_ClaveRfc, RfcClientes_Nombre, RfcClientes_ClaveCiudad, RfcClientes_Email, RfcClientes_Domicilio, RfcClientes_Num, RfcClientes_Colonia, RfcClientes_Cp, RfcClientes_RegFis, RfcClientes_ClaveIva) VALUES ('99999', 'XAXX010101000', 'PUBLICO EN GENERAL', '001', 'cliente@example.com', 'CALLE 1', '10', 'CENTRO', '64000', '616', '1')")
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "INSERT INTO RfcConceptos (RfcConceptos_ClaveConcepto, RfcConceptos_Descripcion, RfcConceptos_Unitario, RfcConceptos_Unidad, RfcConceptos_CveSat, RfcConceptos_UniSat) VALUES ('5000', 'VENTA DEL DIA', 0, 'ACT', '01010101', 'ACT')")
        ' Invoices from the POS (flag 53) with the payment forms of the command line (flag 72);
        ' the run's messages are mailed to MailPrv.
        Dim vector = Module1.mVecRfc.ToCharArray()
        vector(52) = "1"c : vector(71) = "1"c
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcParametros SET RfcParametros_VecRfc = @p0, RfcParametros_MailPrv = 'sistemas@example.com'", New String(vector))
        ' What the menu's Load reads before it opens the invoice form: the POS and local servers
        ' (InstPdv.txt, InstLoc.txt) and the general public.
        File.WriteAllText(Trabajo & "/SierraDocs/InstLoc.txt", Module1.modSvrSql & vbCrLf)
        Module1.mInstPdv = Module1.modSvrSql
        ModuleCedis.mStrCliPubGen = "99999"
    End Sub

    ''' <summary>
    ''' CydaVik.exe 2 &lt;loc&gt; 91,93 t (mMet 2): the menu opens the invoice form, which invoices
    ''' concept 5000 "Venta del día" to the general public for today's POS tickets in BDPdv paid
    ''' with the payment forms of its command line (cash and credit; the card ticket is left out):
    ''' one stamped invoice of their total, its XML and PDF, the tickets marked as invoiced.
    ''' </summary>
    <Fact>
    Public Sub FacturaGlobalDesatendida_FacturaLosTicketsDelDiaDeLasFormasDePago()
        Preparar()
        ' Tickets 101 (cash), 102 (credit) and 103 (card) of one line each, 16% VAT.
        TicketsDelDia({({1, 101, 100, 91, 1}), ({2, 102, 200, 93, 1}), ({3, 103, 50, 92, 1})})
        Module1.mMet = 2
        Module1.mMetLoc = 999999
        Module1.mMetIncludedPayments = "91,93"
        Module1.mMetBolToday = True
        ModuleCedis.lstFacGlobMsg = New List(Of String)
        Try
            Using f As New frmRfc_FacturaStandard
                Dialogo(f)
            End Using
        Finally
            Module1.mMet = 0
        End Try
        Dim mensajes = String.Join(vbLf, ModuleCedis.lstFacGlobMsg.Concat(avisos))
        Dim factura = Valor("SELECT MAX(RfcFacturas_Factura) FROM RfcFacturas WHERE RfcFacturas_Cli = '99999'")
        Assert.False(IsDBNull(factura), mensajes)
        Assert.Equal(300D, CDec(Valor("SELECT RfcFacturas_Subtotal FROM RfcFacturas WHERE RfcFacturas_Factura = @p0", factura)))
        Assert.Equal(48D, CDec(Valor("SELECT RfcFacturas_Iva FROM RfcFacturas WHERE RfcFacturas_Factura = @p0", factura)))
        ' The invoiced tickets are marked in RfcTkt with the invoice's folio; the card ticket is not.
        Assert.Equal(2, CInt(Valor("SELECT COUNT(*) FROM RfcTkt WHERE RfcTkt_Fac = @p0 AND RfcTkt_Tkt IN (101, 102)", factura)))
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM RfcTkt WHERE RfcTkt_Tkt = 103")))
        Dim xml = File.ReadAllText(Directory.GetFiles(Module1.mPathCfd.Replace("\", "/"), "A*.xml").Single())
        Assert.Contains("Total=""348.00""", xml)
        Assert.Single(Directory.GetFiles(Module1.mPathPdf.Replace("\", "/"), "*.pdf"))
        Assert.Contains("Factura timbrada con exito", File.ReadAllText(Directory.GetFiles(Buzon, "*.eml").Single()))
    End Sub

    ''' <summary>
    ''' CydaVik.exe 3 opens frmRfc_RecElePago, whose "Consultar" opens
    ''' frmRfc_ConsultarFolFis2 on the receipts' CfdRe folder: it lists the receipt just stamped
    ''' and, filtered by its folio and clicked, shows its UUID and the client's RFC; its
    ''' "Crear Pdf" writes the receipt's PDF.
    ''' </summary>
    <Fact>
    Public Sub ConsultaRecibos_ListaElReciboTimbradoYCreaSuPdf()
        Preparar()
        Dim folio = ReciboDosFacturas()
        Dim uuid = CStr(Valor("SELECT RfcDocPag_Uuid FROM RfcDocPag WHERE RfcDocPag_Fol = @p0", folio)).Trim
        For Each pdf In Directory.GetFiles(Module1.mPathPdfRe.Replace("\", "/"), "*.pdf")
            File.Delete(pdf)
        Next
        Dim filas As New List(Of String)
        Dim elegido As String = ""
        ' Each window opens modally inside the one before; a timer ahead of the message-box closer
        ' drives the two of this job, as a user clicks.
        cerrador.Stop()
        Dim reloj = Stopwatch.StartNew()
        Using conductor As New Timer With {.Interval = 100}
            AddHandler conductor.Tick,
                Sub()
                    For Each abierta In Application.OpenForms.Cast(Of Form)().Where(Function(a) Not formas.Contains(a)).ToList()
                        If TypeOf abierta Is frmRfc_RecElePago OrElse TypeOf abierta Is frmRfc_ConsultarFolFis2 Then formas.Add(abierta)
                        ' Its "Consultar" opens the query modally, so it is clicked outside this tick.
                        If TypeOf abierta Is frmRfc_RecElePago Then
                            abierta.BeginInvoke(Sub()
                                                    MenuPrincipalTests.Privado(abierta, "ConsultarToolStripButton_Click", abierta, EventArgs.Empty)
                                                    abierta.Close()
                                                End Sub)
                        End If
                    Next
                    Dim c = Application.OpenForms.OfType(Of frmRfc_ConsultarFolFis2)().FirstOrDefault()
                    If c IsNot Nothing AndAlso c.Visible AndAlso elegido = "" Then
                        Dim vista = CType(c.grdCdx.DataSource, DataView)
                        filas.AddRange(vista.Cast(Of DataRowView)().Select(Function(r) r("aSer").ToString & r("aFol").ToString & "|" & r("aUuid").ToString & "|" & r("aRfc").ToString))
                        c.txtFol.Text = folio.ToString
                        Dim renglon = vista.Cast(Of DataRowView)().ToList().FindIndex(Function(r) r("aUuid").ToString = uuid)
                        If renglon >= 0 Then
                            Dim hndGrid As IntPtr = c.grdCdx.Handle
                            c.grdCdx.CurrentRowIndex = renglon
                            MenuPrincipalTests.Privado(c, "grdCdx_Click", c.grdCdx, EventArgs.Empty)
                        End If
                        elegido = c.lblFolio.Text & "|" & c.lblUuid.Text & "|" & c.lblRfc.Text
                        ' "Crear Pdf" opens the report modally, so it is clicked outside this tick.
                        c.BeginInvoke(Sub()
                                          MenuPrincipalTests.Privado(c, "PdfToolStripButton1_Click", c, EventArgs.Empty)
                                          c.Close()
                                      End Sub)
                    End If
                    Contestar()
                    If reloj.Elapsed.TotalSeconds > 60 Then
                        For Each abierta In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
                            avisos.Add("no se cerró " & abierta.Name)
                            abierta.Close()
                        Next
                    End If
                End Sub
            conductor.Start()
            ' CydaVik.exe 3: the menu's Load opens the invoice form, whose Load opens the receipt's.
            Module1.mMet = 3
            Try
                Using f As New frmRfc_FacturaStandard
                    formas.Add(f)
                    f.ShowDialog()
                End Using
            Finally
                Module1.mMet = 0
            End Try
        End Using
        Assert.True(filas.Contains("A" & folio & "|" & uuid & "|XAXX010101000"), String.Join(vbLf, filas.Concat(avisos)))
        Assert.Equal(folio & "|" & uuid & "|XAXX010101000", elegido)
        Dim nuevos = Directory.GetFiles(Module1.mPathPdfRe.Replace("\", "/"), "*.pdf")
        Assert.True(nuevos.Length = 1, String.Join(vbLf, avisos))
        Assert.Contains(uuid, File.ReadAllText(nuevos(0)))
        Assert.Contains("ForPag = 03 Transferencia", File.ReadAllText(nuevos(0)))
    End Sub

    ''' <summary>
    ''' The receipts' query "Crear Pdf" of a receipt whose payment of invoice 900 is zero-rated
    ''' (its stored VAT 0): the payment's base goes to the 0% total.
    ''' </summary>
    <Fact>
    Public Sub ConsultaRecibos_PdfDejaEnTasaCeroElPagoSinIva()
        Preparar()
        Dim folio = ReciboDosFacturas()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcCdxPag SET RfcCdxPag_AplIva = 0 WHERE RfcCdxPag_Fol = @p0 AND RfcCdxPag_Fac = '900'", folio)
        Dim uuid = CStr(Valor("SELECT RfcDocPag_Uuid FROM RfcDocPag WHERE RfcDocPag_Fol = @p0", folio)).Trim
        Module1.mFacRec = 1 : Module1.mBFolFis = True
        Try
            Using f As New frmRfc_ConsultarFolFis2
                Abrir(f)
                f.grdCdx.CurrentRowIndex = CType(f.grdCdx.DataSource, DataView).Cast(Of DataRowView)().ToList().FindIndex(Function(r) r("aUuid").ToString = uuid)
                MenuPrincipalTests.Privado(f, "grdCdx_Click", f.grdCdx, EventArgs.Empty)
                MenuPrincipalTests.Privado(f, "PdfToolStripButton1_Click", f, EventArgs.Empty)
            End Using
        Finally
            Module1.mFacRec = 0 : Module1.mBFolFis = False
        End Try
        Assert.Contains("TOTAL traslados    Base: 66.00", Module1.modDataView.Cast(Of DataRowView)().Select(Function(r) r("aBas").ToString))
    End Sub

    ''' <summary>
    ''' CydaVik.exe 4 (mMet 4): the same branch opens frmRfc_CalcVtaPdv with "same day" and "by
    ''' cashier" ticked and locked; the user picks cashier 2 in its list of today's cashiers and
    ''' clicks Iniciar: one stamped invoice of only that cashier's ticket.
    ''' </summary>
    <Fact>
    Public Sub FacturaGlobalPorCajero_FacturaSoloLosTicketsDelCajeroElegido()
        Preparar()
        ' Tickets 201 (cash) and 202 (card) of cashier 1, 203 (card) of cashier 2.
        TicketsDelDia({({4, 201, 100, 91, 1}), ({5, 202, 200, 92, 1}), ({6, 203, 50, 92, 2})})
        BasesCydaVik.Ejecutar("BdPdv", "DELETE FROM PdvEmp; INSERT INTO PdvEmp VALUES ('1', 'ANA', 'ANA', '1', '1'), ('2', 'BETO', 'BETO', '1', '1')")
        Dim anterior = CInt(Valor("SELECT ISNULL(MAX(RfcFacturas_Factura), 0) FROM RfcFacturas WHERE RfcFacturas_Cli = '99999'"))
        Dim cajeros As New List(Of String)
        cerrador.Stop()
        ' Mono keeps a timer started on a thread without a message queue aside until a window is
        ' activated, which may not happen: the queue is made first.
        Application.DoEvents()
        Using conductor As New Timer With {.Interval = 100}
            AddHandler conductor.Tick,
                Sub()
                    ' Dialogo starts the closer; this timer answers in its place, or the closer may
                    ' take the calculation's window for a message box before this timer has it.
                    cerrador.Stop()
                    Dim c = Application.OpenForms.OfType(Of frmRfc_CalcVtaPdv)().FirstOrDefault()
                    If c IsNot Nothing AndAlso c.Visible AndAlso Not formas.Contains(c) Then
                        formas.Add(c)
                        cajeros.AddRange(c.CboCaj.Items.Cast(Of DataRowView)().Select(Function(r) r("aCveNom").ToString))
                        c.CboCaj.SelectedValue = "2"
                        ' Iniciar runs the calculation, whose messages are modal, outside this tick.
                        c.BeginInvoke(Sub() c.IniciarToolStripButton.PerformClick())
                    End If
                    Contestar()
                End Sub
            conductor.Start()
            Module1.mMet = 4
            Try
                Using f As New frmRfc_FacturaStandard
                    Dialogo(f)
                End Using
            Finally
                Module1.mMet = 0
            End Try
        End Using
        Dim mensajes = String.Join(vbLf, cajeros.Concat(avisos))
        Assert.True({"1 - ANA", "2 - BETO"}.SequenceEqual(cajeros), mensajes)
        Dim factura = CInt(Valor("SELECT ISNULL(MAX(RfcFacturas_Factura), 0) FROM RfcFacturas WHERE RfcFacturas_Cli = '99999'"))
        Assert.True(factura > anterior, mensajes)
        Assert.Equal(50D, CDec(Valor("SELECT RfcFacturas_Subtotal FROM RfcFacturas WHERE RfcFacturas_Factura = @p0", factura)))
        Assert.Equal(203, CInt(Valor("SELECT RfcTkt_Tkt FROM RfcTkt WHERE RfcTkt_Fac = @p0", factura)))
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM RfcTkt WHERE RfcTkt_Tkt IN (201, 202)")))
    End Sub

End Class
