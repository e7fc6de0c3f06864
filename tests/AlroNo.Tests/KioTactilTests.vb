Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Xunit
Imports AlroNo

''' <summary>
''' The touch kiosk (mVecRfc position 27 "1": frmKio_1Rfc → AltCli → 2ExhibeRfc → Email → 3Escanear
''' → 4MetPago → 5Imprimir → 6Fin) behind the licence, on the CFDI 3.2 route (install/Cfdi) with the
''' PAC connector stand-in. It works in /T (its SierraDocs is /T/SierraDocs), with the program
''' installed in /T/Program Files, the POS host's ticket at \\T\c\pos\order.que (RfcParametros_SvrRed "T")
''' and the SMTP sink on port 2538.
''' </summary>
Public Class KioTactilTests
    Inherits EnUnidad
    Implements IClassFixture(Of ServidorSql)

    Private Const Trabajo As String = "/T"
    Private Const Buzon As String = "/tmp/kiotactil-smtp"

    Public Sub New(servidor As ServidorSql)
        MyBase.New(Trabajo)
        For Each d In {Trabajo & "/TrfRfc", Trabajo & "/c/pos", Trabajo & "/csd",
                       Trabajo & "/SierraDocs/BitMaps", Trabajo & "/SierraDocs/FE/Ventas/Cfd/2026", Trabajo & "/SierraDocs/FE/Ventas/Pdf/2026"}
            Directory.CreateDirectory(d)
        Next
        ' A CSD of the issuer AAA010101AAA: serial = the 20-digit certificate number, .key as
        ' encrypted PKCS#8 DER, .cer DER, .pfx beside it (the signer opens the .pfx).
        Dim csd = Trabajo & "/csd/csd"
        Sh("openssl req -x509 -newkey rsa:2048 -nodes -days 30 -keyout " & csd & ".pem -out " & csd & ".crt" &
            " -subj '/CN=EMPRESA DE PRUEBA SA DE CV/x500UniqueIdentifier=AAA010101AAA' -set_serial 0x3330303031303030303030353030303033343136" &
            " && openssl x509 -in " & csd & ".crt -outform DER -out " & csd & ".cer" &
            " && openssl pkcs8 -topk8 -in " & csd & ".pem -outform DER -v2 des3 -passout pass:12345678a -out " & csd & ".key" &
            " && openssl pkcs12 -export -legacy -in " & csd & ".crt -inkey " & csd & ".pem -out " & csd & ".pfx -passout pass:12345678a")
        If Directory.Exists(Buzon) Then Directory.Delete(Buzon, True)
        Directory.CreateDirectory(Buzon)
        Sumidero("stop")   ' one left by a run whose Dispose did not come
        Sumidero("start")

        Dim vec(99) As Char
        For i = 0 To 99 : vec(i) = "0"c : Next
        For Each n In {1, 2, 3, 8, 27, 28, 40} : vec(n - 1) = "1"c : Next
        ServidorSql.Ejecutar(ServidorSql.Bd, "UPDATE RfcParametros SET RfcParametros_PeriodoMes = @p0, RfcParametros_PeriodoAno = '2026', " &
            "RfcParametros_Version = '000', RfcParametros_ClaveConcepto = '0001', RfcParametros_ImprimeFactura = '0', RfcParametros_IvaIncluido = '1', " &
            "RfcParametros_SinIva = '0', RfcParametros_FeSer = 'K', RfcParametros_FeRutSel = @p1, RfcParametros_FeSelPsw = '12345678a', " &
            "RfcParametros_FeRutCer = @p2, RfcParametros_FeNumCer = '30001000000500003416', RfcParametros_FeCadCer = @p3, RfcParametros_Num = '100', " &
            "RfcParametros_Cp = '44100', RfcParametros_Mun = 'GUADALAJARA', RfcParametros_CveCiu = 'GDL', RfcParametros_SvrSmtp = '127.0.0.1', " &
            "RfcParametros_SegSmtp = '0', RfcParametros_PtoSmtp = '2538', RfcParametros_DeEmi = 'kiosco@empresa.example', RfcParametros_PswEmi = 'x', " &
            "RfcParametros_AsuEmi = ' Factura', RfcParametros_VecRfc = @p4, RfcParametros_Dom = 'AV JUAREZ', RfcParametros_Col = 'CENTRO', " &
            "RfcParametros_Ciu = 'GUADALAJARA', RfcParametros_Rfc = 'AAA010101AAA', RfcParametros_LugExp = 'GUADALAJARA, JALISCO', RfcParametros_Dig = 8, " &
            "RfcParametros_IvaIncl = '1', RfcParametros_IvaPos = 16, RfcParametros_Pac = 0, RfcParametros_SvrRed = 'T', RfcParametros_TabIva = '1', " &
            "RfcParametros_DomExe = 'AV JUAREZ', RfcParametros_NumExe = '100', RfcParametros_ColExe = 'CENTRO', RfcParametros_ExpEn = 'GDL', " &
            "RfcParametros_CpExe = '44100', RfcParametros_RegFisTxt = 'REGIMEN GENERAL DE LEY PERSONAS MORALES', " &
            "RfcParametros_ForPagTxt = 'PAGO EN UNA SOLA EXHIBICION', RfcParametros_Tca = 1",
            Today.Month.ToString("00"), csd & ".key", csd & ".cer", Today.AddDays(30).ToString("yyyy-MM-dd"), New String(vec))
        For Each tabla As String In {"RfcCiudades", "RfcIvas", "RfcConceptos", "RfcClientes", "RfcFacturas", "RfcCardex"}
            ServidorSql.Ejecutar(ServidorSql.Bd, "DELETE FROM " & tabla)
        Next
        ServidorSql.Ejecutar(ServidorSql.Bd, "UPDATE RfcParametros SET RfcParametros_Folio = 0, RfcParametros_UltCli = 0")
        ServidorSql.Ejecutar(ServidorSql.Bd, "INSERT INTO RfcCiudades VALUES ('GDL', 'GUADALAJARA', 'JALISCO', 'MEXICO')")
        ServidorSql.Ejecutar(ServidorSql.Bd, "INSERT INTO RfcIvas VALUES ('1', 16)")
        ServidorSql.Ejecutar(ServidorSql.Bd, "INSERT INTO RfcConceptos VALUES ('0001', 'VENTA', 0, 'PZA', '01010101', 'H87', '', '', '')")

        ' The globals frmKio_Kiosco's Menu_Principal leaves set once its licence checks pass, then its
        ' own Leer_Parametros (SvrRed, PAC, issuer's place of issue, SMTP, ...).
        KioWebTests.DetrasDeLaLicencia()
        Module1.mPathRfc = Trabajo & "\TrfRfc"
        Module1.mstrPathRfc = Trabajo & "\TrfRfc"
        Module1.mPathCfd = Trabajo & "\SierraDocs\FE\Ventas\Cfd\2026\"
        Module1.mPathPdf = Trabajo & "\SierraDocs\FE\Ventas\Pdf\2026\"
        Module1.modPathBmp = Trabajo & "\SierraDocs\BitMaps\"
        Using k As New frmKio_Kiosco
            Privado(k, "Leer_Parametros")
        End Using
    End Sub

    ' The SMTP sink on 2538, its pid file in /T: a stale one in /tmp would read as running.
    Private Shared Sub Sumidero(orden As String)
        Sh("sh stubs/smtp/" & orden, New Dictionary(Of String, String) From {{"SMTP_SINK_PORT", "2538"}, {"SMTP_SINK_DIR", Buzon}, {"TMPDIR", Trabajo}})
    End Sub

    Public Overrides Sub Dispose()
        Sumidero("stop")
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Runs accion with a timer on the same message loop that answers each screen through paso (the
    ''' form on top) and closes each message box (Yes where it asks), keeping its text.
    ''' </summary>
    Private Sub Manejar(paso As Func(Of Form, Boolean), accion As Action)
        Using reloj As New Timer With {.Interval = 100}
            Dim hechos As New HashSet(Of Form)
            AddHandler reloj.Tick,
                Sub()
                    Dim actual = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible)
                    If actual Is Nothing OrElse hechos.Contains(actual) Then Return
                    If actual.GetType().Name.Contains("MessageBox") Then
                        avisos.Add(CStr(actual.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(actual)))
                        Dim si = actual.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Yes")
                        If si IsNot Nothing Then si.PerformClick() Else actual.Close()
                    ElseIf paso(actual) Then
                        hechos.Add(actual)
                    End If
                End Sub
            reloj.Start()
            accion()
        End Using
    End Sub

    ''' <summary>
    ''' A new RFC on the first screen leads to the customer form; its row goes in with the current
    ''' 27 columns and the confirm screen names the city whose key was typed.
    ''' </summary>
    <Fact>
    Public Sub ClienteNuevo_SeRegistraYSeConfirmaConSuCiudad()
        Dim ciudad As String = Nothing
        Using f As New frmKio_1Rfc
            f.Show()
            Application.DoEvents()
            f.txtNum.Text = "GODE561231GR8"
            Manejar(Function(actual)
                        If TypeOf actual Is frmKio_AltCli Then
                            Dim a = CType(actual, frmKio_AltCli)
                            a.ctxtNombre.Text = "DIEGO GOMEZ" : a.ctxtDomicilio.Text = "AV VALLARTA" : a.txtNum.Text = "200"
                            a.ctxtColonia.Text = "AMERICANA" : a.ctxtClaveCiudad.Text = "GDL" : a.ctxtCp.Text = "44160"
                            a.txtMun.Text = "GUADALAJARA" : a.ctxtEmail.Text = "diego@cliente.example"
                            a.BeginInvoke(New Action(Sub() a.btnSiguiente.PerformClick()))
                        ElseIf TypeOf actual Is frmKio_2ExhibeRfc Then
                            Dim c = CType(actual, frmKio_2ExhibeRfc)
                            ciudad = c.lblCiu.Text
                            c.BeginInvoke(New Action(Sub() c.btnCancelar.PerformClick()))
                        Else
                            Return False
                        End If
                        Return True
                    End Function, Sub() f.btnSiguiente.PerformClick())
        End Using
        Assert.Contains("SUS DATOS NO SE ENCUENTRAN" & Chr(13) & "REGISTRADOS EN EL SISTEMA.", avisos(0))
        Assert.StartsWith("GUADALAJARA, JALISCO ", ciudad)
        Using cnn As New SqlConnection(ServidorSql.Cadena(ServidorSql.Bd))
            cnn.Open()
            Using lector = New SqlCommand("SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = 'GODE561231GR8'", cnn).ExecuteReader()
                Assert.True(lector.Read())
                Assert.Equal(27, lector.FieldCount)
                Assert.Equal("DIEGO GOMEZ", lector.GetString(3))
                Assert.Equal("GUADALAJARA", lector.GetString(19))
            End Using
        End Using
    End Sub

    ''' <summary>A ticket number whose check digit does not match is refused with the code's message.</summary>
    <Fact>
    Public Sub Escanear_DigitoVerificadorErroneo_SeRechaza()
        Using f As New frmKio_3Escanear
            f.Show()
            Application.DoEvents()
            Manejar(Function(actual) False, Sub() f.txtNum.Text = Ticket(42).Substring(0, 12) & ((CInt(Ticket(42).Substring(12)) + 1) Mod 10).ToString)
            Assert.Equal("Número inválido...", avisos(0))
            Assert.Equal("", f.txtNum.Text)
        End Using
    End Sub

    ''' <summary>Digits keyed for a card, then cash chosen: cash needs no digits, so Continue is enabled.</summary>
    <Fact>
    Public Sub MetodoPago_TarjetaConDigitosLuegoEfectivo_PuedeContinuar()
        Sh("cp -rn install/SierraDocs/. " & Trabajo & "/SierraDocs/")
        Using p As New frmKio_4MetPago
            p.Show()
            Application.DoEvents()
            p.btnTar.PerformClick()
            p.txtNum.Text = "12"
            p.btnEfe.PerformClick()
            Assert.True(p.btnSiguiente.Enabled)
        End Using
    End Sub

    ''' <summary>A fixed-column line of the POS ticket file: pairs of column (1-based) and text.</summary>
    Private Shared Function Linea(ParamArray campos() As Object) As String
        Dim l As New String(" "c, 121)
        For i = 0 To campos.Length - 1 Step 2
            Mid(l, CInt(campos(i))) = CStr(campos(i + 1))
        Next
        Return l
    End Function

    ''' <summary>
    ''' Writes the POS ticket file the way Leer_Order reads it (a folio header, its account line, two
    ''' item lines: 2 × 50.00 and 1 × 50.00 with tax) and returns the ticket number the customer scans:
    ''' folio, MMDDYY, check digit.
    ''' </summary>
    Private Shared Function Ticket(folio As Integer) As String
        Dim b40 = ""
        For i = 1 To 4 : b40 = ChrW(48 + folio Mod 40) & b40 : folio \= 40 : Next
        File.WriteAllLines(Trabajo & "/c/pos/order.que", {
            Linea(1, "0001", 9, "0", 16, "H", 46, "  150.00", 54, "   20.69", 95, b40, 117, "T0001"),
            Linea(1, "0001", 9, "2", 16, "T", 117, "C0001"),
            Linea(1, "0002", 9, "1", 29, "2", 30, "N", 31, "00101", 37, "CAFE AMERICA", 49, "750100000001", 70, "  100.00", 78, "1", 80, "G", 117, "C0001"),
            Linea(1, "0003", 9, "1", 29, "1", 30, "N", 31, "00102", 37, "PAN DULCE   ", 49, "750100000002", 70, "   50.00", 78, "1", 80, "G", 117, "C0001")})
        Dim clave = "000042" & Today.ToString("MMddyy")
        Dim suma = 0
        For i = 0 To 11 : suma += If(i Mod 2 = 0, 1, 3) * CInt(clave.Substring(i, 1)) : Next
        Return clave & ((10 - suma Mod 10) Mod 10).ToString
    End Function

    ''' <summary>
    ''' A registered customer's RFC, a changed e-mail ("Modificar e-mail"), a scanned two-item ticket
    ''' paid by debit card: the invoice screen shows the debit card, the CFDI 3.2 is stamped by the
    ''' connector stand-in, the invoice and its lines are stored, the XML is named by its folio, the
    ''' PDF is written with the lines, the mail with PDF and XML goes to the new address, and the
    ''' closing screen shows.
    ''' </summary>
    <Fact>
    Public Sub TicketPagadoConDebito_TimbraGuardaImprimeYEnviaAlCorreoNuevo()
        ServidorSql.Ejecutar(ServidorSql.Bd, "INSERT INTO RfcClientes VALUES ('00001', 'GODE561231GR8', '', 'DIEGO GOMEZ', 'AV VALLARTA', 'AMERICANA', " &
            "'44160', '', '', 'GDL', '', '1', '1', '', 'diego@cliente.example', '200', 'GUADALAJARA', '', '', 'GUADALAJARA', 'JALISCO', 'MEXICO', '', '', '', '', '')")
        ' The kiosk's payment buttons, which tools/start.sh puts in the documents folder.
        Sh("cp -rn install/SierraDocs/. " & Trabajo & "/SierraDocs/")
        Dim pago As String = Nothing
        Dim fin = False
        Using f As New frmKio_1Rfc
            f.Show()
            Application.DoEvents()
            f.txtNum.Text = "GODE561231GR8"
            Manejar(Function(actual)
                        If TypeOf actual Is frmKio_2ExhibeRfc Then
                            Dim c = CType(actual, frmKio_2ExhibeRfc)
                            c.BeginInvoke(New Action(Sub() c.btnModEmail.PerformClick()))
                        ElseIf TypeOf actual Is frmKio_Email Then
                            Dim m = CType(actual, frmKio_Email)
                            m.txtEmail.Text = "nuevo@cliente.example"
                            m.BeginInvoke(New Action(Sub() m.btnSiguiente.PerformClick()))
                        ElseIf TypeOf actual Is frmKio_3Escanear Then
                            Dim e = CType(actual, frmKio_3Escanear)
                            e.BeginInvoke(New Action(Sub() e.txtNum.Text = Ticket(42)))
                        ElseIf TypeOf actual Is frmKio_4MetPago Then
                            Dim p = CType(actual, frmKio_4MetPago)
                            p.BeginInvoke(New Action(Sub()
                                                         p.btnDeb.PerformClick()
                                                         p.txtNum.Text = "1234"   ' typed: flag 28 hides the keypad
                                                         p.btnSiguiente.PerformClick()
                                                     End Sub))
                        ElseIf TypeOf actual Is frmKio_5Imprimir Then
                            Dim i = CType(actual, frmKio_5Imprimir)
                            pago = i.lblMetPago.Text
                            i.BeginInvoke(New Action(Sub() i.btnImprimir.PerformClick()))
                        ElseIf TypeOf actual Is frmKio_6Fin Then
                            fin = True
                        Else
                            Return False
                        End If
                        Return True
                    End Function, Sub() f.btnSiguiente.PerformClick())
        End Using
        Assert.Equal("TARJETA DE DEBITO  1234", pago)
        Assert.Contains("Factura timbrada con exito.", avisos)
        Assert.True(fin)
        Dim nombre = "K00000001 " & Today.ToString("dd-MM-yyyy") & " DIEGO GOMEZ"
        Dim xml = File.ReadAllText(Trabajo & "/SierraDocs/FE/Ventas/Cfd/2026/" & nombre & ".xml")
        Assert.Contains("version=""3.2""", xml)
        Assert.Contains("<tfd:TimbreFiscalDigital", xml)
        Dim pdf = File.ReadAllText(Trabajo & "/SierraDocs/FE/Ventas/Pdf/2026/" & nombre & ".pdf")
        Assert.Contains("CAFE AMERICA", pdf)
        Assert.Contains("PAN DULCE", pdf)
        Dim correo = File.ReadAllText(Directory.GetFiles(Buzon, "*.eml").Single())
        Assert.Contains("To: nuevo@cliente.example", correo)
        Assert.Contains(nombre & ".pdf", correo)
        Assert.Contains(nombre & ".xml", correo)
        Using cnn As New SqlConnection(ServidorSql.Cadena(ServidorSql.Bd))
            cnn.Open()
            Assert.Equal(42, CInt(New SqlCommand("SELECT RfcFacturas_FolioNota FROM RfcFacturas WHERE RfcFacturas_Factura = 1 AND RfcFacturas_Uuid <> ''", cnn).ExecuteScalar()))
            Assert.Equal(2, CInt(New SqlCommand("SELECT COUNT(*) FROM RfcCardex WHERE RfcCardex_Factura = 1", cnn).ExecuteScalar()))
            Assert.Equal("nuevo@cliente.example", CStr(New SqlCommand("SELECT RfcClientes_Email FROM RfcClientes", cnn).ExecuteScalar()).Trim())
        End Using
    End Sub

End Class
