Imports System.Data.SqlClient
Imports System.IO
Imports Xunit
Imports CydaVik

''' <summary>
''' Altas › Facturar (frmRfc_FacturaStandard) behind the licence, as the menu opens it: the issuer's
''' CSD is made with openssl and stored in RfcParametros as frmRfc_ManDatGrl stores it, the program
''' is installed in /V/Program Files (Cfdi40\cadenaoriginal_4_0.xslt and the report files among
''' its files), the PAC connector stand-in stamps in-process and the SMTP sink takes the mail.
''' It works in /V (its SierraDocs is /V/SierraDocs).
''' </summary>
Public Class FacturaTests
    Inherits EnUnidad
    Implements IClassFixture(Of BasesCydaVik)

    Private Const Trabajo As String = "/V"
    Private Const Buzon As String = "/tmp/cydavik-factura-smtp"

    Public Sub New(bases As BasesCydaVik)
        MyBase.New(Trabajo, nueva:=True)   ' the job tests before it leave their invoices in /V
    End Sub

    ''' <summary>
    ''' The issuer's CSD (RSA 2048, serial = the 20-digit certificate number as ASCII, the RFC in
    ''' the subject), the .pfx beside the .cer, and the parameters that point at it, stamp with
    ''' the PAC and mail through the sink on port 2539.
    ''' </summary>
    Private Shared Sub Emisor()
        Dim cer = Trabajo & "/SierraDocs/FE/Ventas/Cer"
        Directory.CreateDirectory(cer)
        Sh("cd " & cer & " && openssl req -x509 -newkey rsa:2048 -nodes -keyout csd.pem -out csd.crt -days 365 " &
               "-subj '/CN=EMPRESA DE PRUEBA/x500UniqueIdentifier=EKU9003173C9' -set_serial 0x3330303031303030303030353030303033343136 2>/dev/null" &
               " && openssl x509 -in csd.crt -outform DER -out csd.cer && openssl pkcs8 -topk8 -in csd.pem -outform DER -out csd.key -passout pass:12345678a" &
               " && openssl pkcs12 -export -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 -inkey csd.pem -in csd.crt -out csd.pfx -passout pass:12345678a")
        Dim vector = StrDup(100, "0").ToCharArray()
        For Each bandera In {1, 2, 3, 8}  ' electronic invoice, mail its PDF and XML, stamp with the PAC
            vector(bandera - 1) = "1"c
        Next
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcParametros SET RfcParametros_FeRutSel = @p0, RfcParametros_FeSelPsw = '12345678a', " &
            "RfcParametros_FeRutCer = @p1, RfcParametros_FeNumCer = '30001000000500003416', RfcParametros_FeCadCer = @p2, " &
            "RfcParametros_Rfc = 'EKU9003173C9', RfcParametros_RfcEmp = 'EKU9003173C9', RfcParametros_Cp = '64000', RfcParametros_LugExp = '64000', " &
            "RfcParametros_FeSer = 'A', RfcParametros_VecRfc = @p3, RfcParametros_SvrSmtp = '127.0.0.1', RfcParametros_PtoSmtp = '2539', " &
            "RfcParametros_SegSmtp = '0', RfcParametros_DeEmi = 'facturas@example.com', RfcParametros_PswEmi = 'x', RfcParametros_Usuario = 'usuario', " &
            "RfcParametros_Password = 'clave', RfcParametros_Dom = 'HIDALGO', RfcParametros_Num = '100', RfcParametros_Col = 'CENTRO', RfcParametros_Ciu = 'MONTERREY', RfcParametros_Mun = 'MONTERREY', " &
            "RfcParametros_CveCiu = '001', RfcParametros_DomExe = 'HIDALGO', RfcParametros_NumExe = '100', RfcParametros_ColExe = 'CENTRO', RfcParametros_ExpEn = 'MONTERREY', " &
            "RfcParametros_CpExe = '64000', RfcParametros_MunExe = 'MONTERREY', RfcParametros_RegFis = 0, RfcParametros_RegFisTxt = '601 General de Ley Personas Morales'",
            Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Cer\csd.key", Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Cer\csd.cer",
            Today.AddYears(1).ToString("yyyy-MM-dd"), New String(vector))
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "IF NOT EXISTS (SELECT 1 FROM RfcConceptos WHERE RfcConceptos_ClaveConcepto = '0001') " &
            "INSERT INTO RfcConceptos (RfcConceptos_ClaveConcepto, RfcConceptos_Descripcion, RfcConceptos_Unitario, RfcConceptos_Unidad, RfcConceptos_CveSat, RfcConceptos_UniSat) VALUES ('0001', 'SERVICIO', 100, 'PZA', '01010101', 'H87')")
        If Directory.Exists(Buzon) Then Directory.Delete(Buzon, True)
        Directory.CreateDirectory(Buzon)
        Sh("sh stubs/smtp/stop; sh stubs/smtp/start", New Dictionary(Of String, String) From {{"SMTP_SINK_PORT", "2539"}, {"SMTP_SINK_DIR", Buzon}})
    End Sub

    ''' <summary>One invoice typed as a user does: client, one concept, quantity, then Guardar
    ''' (with only the XML ticked for the mail when soloXml).</summary>
    Private Sub Facturar(f As frmRfc_FacturaStandard, Optional soloXml As Boolean = False)
        Dim cli = f.txtCli
        cli.Text = "00001"
        Privado(f, "txtCli_KeyDown", cli, New KeyEventArgs(Keys.Enter))
        Dim concepto = f.txtClaveConcepto
        concepto.Text = "0001"
        Dim cantidad = f.txtCantidad
        cantidad.Text = "2"
        Privado(f, "TxtCantidad_KeyDown", cantidad, New KeyEventArgs(Keys.Enter))
        Dim unitario = f.txtUnitario
        If unitario.Visible Then Privado(f, "txtUnitario_KeyDown", unitario, New KeyEventArgs(Keys.Enter))
        f.txtEma.Text = "cliente@example.com"
        If soloXml Then f.chkPdf.Checked = False
        Privado(f, "GuardarToolStripButton1_Click", f, EventArgs.Empty)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' An invoice from Altas › Facturar is stamped, and its XML, QR image, PDF and mail are written
    ''' in one go; a second invoice in the same window, with only the XML ticked for the mail, is
    ''' mailed too.
    ''' </summary>
    <Fact>
    Public Sub Factura_EscribeXmlQrPdfYCorreo()
        MenuPrincipalTests.DetrasDeLaLicencia()
        Emisor()
        Dim errores As New List(Of String)
        Using menu As New FrmRfc_MenuPrincipal
            Dim actualiza As New dllActualizaBDRfc.claActBDRfc()
            actualiza.AutVerRfc(Module1.modstrcnnBDRFC)
            MenuPrincipalTests.PreparaMenu(menu, errores)
            Assert.True(RevisaBdRfcParametros())
            For Each rutina In {"Validar_CarpetaFe", "Validar_CarpetaBItmaps", "Crear_Carpetas"}
                Privado(menu, rutina)
            Next
        End Using
        Module1.mStaFac = 1
        Dim alError As System.Threading.ThreadExceptionEventHandler = Sub(s, e) avisos.Add(e.Exception.ToString())
        AddHandler Application.ThreadException, alError
        Using f As New frmRfc_FacturaStandard
            Abrir(f)
            Assert.False(f.IsDisposed, String.Join(" | ", avisos))
            ' Mono's DataGrid refuses CurrentRowIndex before its handle exists.
            f.grdCardex.CreateControl()
            Dim asa = f.grdCardex.Handle
            Facturar(f)
            Facturar(f, soloXml:=True)
        End Using
        RemoveHandler Application.ThreadException, alError
        Dim cfd = Trabajo & "/SierraDocs/FE/Ventas/Cfd/" & BasesCydaVik.Ano
        Dim pdf = Trabajo & "/SierraDocs/FE/Ventas/Pdf/" & BasesCydaVik.Ano
        Dim informe = "avisos: " & String.Join(" | ", avisos) & vbLf & "cfd: " & String.Join(", ", Directory.GetFiles(cfd)) &
                      vbLf & "pdf: " & String.Join(", ", Directory.GetFiles(pdf))
        For Each bitacora In {"/SierraDocs/Bitacora_Rfc.log", "/SierraDocs/ErrorTimbrado.Msg"}
            If File.Exists(Trabajo & bitacora) Then informe &= vbLf & bitacora & ": " & File.ReadAllText(Trabajo & bitacora)
        Next
        Dim pdfs = Directory.GetFiles(pdf, "A00000*.pdf")
        Assert.True(pdfs.Length = 2, informe)
        Assert.Equal(2, Directory.GetFiles(cfd, "A00000*.xml").Length)
        ' The QR image the stamp brought is in the printed invoice (aJpg), not the fallback image.
        Assert.DoesNotContain(avisos, Function(a) a.StartsWith("No existe la imagen"))
        Dim impreso = File.ReadAllText(pdfs(0), Text.Encoding.GetEncoding(1252))
        Assert.Matches("aJpg: (System\.Byte\[\]|\[\d+ bytes\])", impreso)
        Dim correos = Directory.GetFiles(Buzon, "*.eml")
        Assert.True(correos.Length = 2, informe)
        Dim correo = File.ReadAllText(correos(0))
        Assert.Contains("cliente@example.com", correo)
        Assert.Contains(".pdf", correo)
        Assert.Contains(".xml", correo)
    End Sub

End Class
