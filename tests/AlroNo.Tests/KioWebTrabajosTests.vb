Imports System.IO
Imports System.Reflection
Imports Xunit
Imports AlroNo

''' <summary>
''' The web kiosk's jobs, behind the licence: frmKio_Kiosco's routines after its checks on an unshown
''' kiosk (start paths, RfcParametros_ZonHorEm, parameters, folders), then frmKio_Web driven as a
''' user does. It works in /J (its SierraDocs is /J/SierraDocs) with the program installed in
''' /J/Program Files, a CSD made with openssl, the PAC connector stand-in, stubs/smtp and POS data made from
''' db/BDPdv.sql; the connectivity probe goes through stubs/pacws' proxy.
''' </summary>
Public Class KioWebTrabajosTests
    Inherits EnUnidad

    Private Const Trabajo As String = "/J"
    Private Const Lic As String = "000004"
    Private Const Bd As String = "BDRfc_000004_2026"
    Private ReadOnly tmpAnterior As String = Environment.GetEnvironmentVariable("TMPDIR")
    Private ReadOnly respuestas As New Dictionary(Of String, Action(Of Form))

    Public Sub New()
        MyBase.New(Trabajo, nueva:=True)
        Directory.CreateDirectory(Trabajo & "/kio")
        File.WriteAllText(Trabajo & "/SierraDocs/InstLoc.txt", "127.0.0.1,1433")
        File.WriteAllText(Trabajo & "/SierraDocs/InstPdv.txt", "127.0.0.1,1433")
        Csd()
        Sh("sh stubs/sqlserver/start")
        Sh("sh stubs/pacws/start")   ' the connectivity probe's proxy (http_proxy, as tools/test.sh sets it)
        For Each b In {Bd, "BDPdv", "BDCxc_" & Lic & "_2026", "BDCnt_" & Lic & "_2026", "BDOpe_" & Lic & "_2026"}
            ServidorSql.Ejecutar("master", "IF DB_ID('" & b & "') IS NOT NULL DROP DATABASE " & b)
        Next
        Sh("sh stubs/sqlserver/sqlcmd -d " & Bd & " -i db/BDRfc.sql")
        Sh("sh stubs/sqlserver/sqlcmd -d BDPdv -i db/BDPdv.sql")
        Sh("sh stubs/sqlserver/sqlcmd -d BDCxc_" & Lic & "_2026 -i db/BDCxc.sql")
        Sh("sh stubs/sqlserver/sqlcmd -d BDCnt_" & Lic & "_2026 -i db/BDCnt.sql")
        Sh("sh stubs/sqlserver/sqlcmd -d BDOpe_" & Lic & "_2026 -i db/BDOpe.sql")
        Environment.SetEnvironmentVariable("SMTP_SINK_DIR", Trabajo & "/smtp")
        Environment.SetEnvironmentVariable("TMPDIR", Trabajo)   ' the sink's pid file: this test's own
        Sh("sh stubs/smtp/start")
        Directory.SetCurrentDirectory(Trabajo & "/kio")
    End Sub

    Public Overrides Sub Dispose()
        Sh("sh stubs/smtp/stop")
        Environment.SetEnvironmentVariable("TMPDIR", tmpAnterior)
        MyBase.Dispose()
    End Sub

    ''' <summary>A test CSD: RSA 2048, serial = the 20-digit certificate number, .cer/.key/.pfx.</summary>
    Private Shared Sub Csd()
        Dim c = Trabajo & "/csd"
        Directory.CreateDirectory(c)
        Sh("openssl req -x509 -newkey rsa:2048 -nodes -keyout " & c & "/k.pem -out " & c & "/c.pem -days 730 -subj ""/CN=EMPRESA DE PRUEBA SA DE CV/x500UniqueIdentifier=EKU9003173C9"" -set_serial 0x3330303031303030303030353030303033343136")
        Sh("openssl x509 -in " & c & "/c.pem -outform DER -out " & c & "/csd.cer")
        Sh("openssl pkcs8 -topk8 -in " & c & "/k.pem -outform DER -v2 des3 -passout pass:12345678a -out " & c & "/csd.key")
        Sh("openssl pkcs12 -export -in " & c & "/c.pem -inkey " & c & "/k.pem -passout pass:12345678a -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 -out " & c & "/csd.pfx")
    End Sub

    ''' <summary>
    ''' The issuer's parameters as frmRfc_ManDatGrl stores them: electronic invoicing stamped by the
    ''' PAC (flags 1, 4, 8), tickets from the SQL POS (flag 53), prices with VAT, the CSD, mail;
    ''' with soloConsumo also "Facturar sólo consumo" beside "Facturar" (flag 57 "2").
    ''' </summary>
    Private Sub Parametros(soloConsumo As Boolean)
        Dim vec = New String("0"c, 100).ToCharArray()
        For Each i In {1, 4, 8, 53} : vec(i - 1) = "1"c : Next
        If soloConsumo Then vec(56) = "2"c
        ServidorSql.Ejecutar(Bd, "UPDATE RfcParametros SET RfcParametros_PeriodoMes = @p0, RfcParametros_VecRfc = @p1, RfcParametros_FeSer = 'A', " &
            "RfcParametros_FeRutSel = @p2, RfcParametros_FeSelPsw = '12345678a', RfcParametros_FeRutCer = @p3, RfcParametros_FeNumCer = '30001000000500003416', " &
            "RfcParametros_SvrSmtp = '127.0.0.1', RfcParametros_PtoSmtp = '2525', RfcParametros_SegSmtp = '0', RfcParametros_CveSmtp = 'facturas@empresa.mx', " &
            "RfcParametros_DeEmi = 'facturas@empresa.mx', RfcParametros_PswEmi = 'x', RfcParametros_AsuEmi = ' Factura', RfcParametros_MsgEmi = 'Su factura', " &
            "RfcParametros_Dom = 'AV REFORMA', RfcParametros_Col = 'CENTRO', RfcParametros_Ciu = 'CIUDAD DE MEXICO', RfcParametros_Rfc = 'EKU9003173C9', " &
            "RfcParametros_LugExp = '06000', RfcParametros_Cp = '06000', RfcParametros_Num = '10', RfcParametros_Mun = 'CUAUHTEMOC', RfcParametros_CveCiu = 'CDMX', " &
            "RfcParametros_IvaIncluido = '1', RfcParametros_IvaIncl = '1', RfcParametros_IvaPos = 16, RfcParametros_MailPrv = 'avisos@empresa.mx', RfcParametros_DiasFac = 30",
            Today.Month.ToString("00"), New String(vec), Trabajo & "/csd/csd.key", Trabajo & "/csd/csd.cer")
        ServidorSql.Ejecutar(Bd, "INSERT INTO RfcCiudades VALUES ('CDMX', 'CIUDAD DE MEXICO', 'CDMX', 'MEXICO')")
        ServidorSql.Ejecutar(Bd, "IF NOT EXISTS (SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = '01') INSERT INTO RfcIvas VALUES ('01', 16)")
        For Each p In {"100", "200"}
            ServidorSql.Ejecutar(Bd, "INSERT INTO RfcPlu VALUES (@p0, 'PLU', '50202300', 'H87', '01')", p)
        Next
        ServidorSql.Ejecutar("BDPdv", "UPDATE PdvPrm SET PdvPrm_Suc = '001', PdvPrm_SvrCxc = '127.0.0.1,1433', PdvPrm_SvrOpe = '127.0.0.1,1433'")
    End Sub

    Private Shared Sub Cliente(cli As String, rfc As String, nombre As String, grupo As String, correo As String)
        ServidorSql.Ejecutar(Bd, "INSERT INTO RfcClientes VALUES (@p0, @p1, '', @p2, 'CALLE 1', 'CENTRO', '06000', '', '', 'WEB', '', 'F', '01', @p3, @p4, '5', " &
                             "'CUAUHTEMOC', '', '', 'CIUDAD DE MEXICO', 'CDMX', 'MEXICO', '', '', '', 'MEX', '616 Sin obligaciones fiscales')", cli, rfc, nombre, grupo, correo)
    End Sub

    ''' <summary>A ticket of two lines (116.00 each, VAT included), paid cash or on credit.</summary>
    Private Shared Sub Ticket(bd As String, con As Integer, fol As Integer, fec As Date, cli As String, credito As Boolean)
        ServidorSql.Ejecutar(bd, "INSERT INTO PdvCta (PdvCta_Con, PdvCta_Hor, PdvCta_Fec, PdvCta_Cta, PdvCta_Cli, PdvCta_Sub, PdvCta_Iva, PdvCta_Caj, PdvCta_Fol, " &
                             "PdvCta_Loc, PdvCta_FolTxt, PdvCta_91, PdvCta_92, PdvCta_93, PdvCta_94, PdvCta_95, PdvCta_96, PdvCta_Sta) " &
                             "VALUES (@p0, '12:00', @p1, @p2, @p3, 200, 32, '01', @p4, '1', @p5, @p6, 0, @p7, 0, 0, 0, 'C')",
                             con, fec, "C" & con, cli, fol, fol.ToString("000000"), If(credito, 0D, 232D), If(credito, 232D, 0D))
        For l = 1 To 2
            ServidorSql.Ejecutar(bd, "INSERT INTO PdvCdx (PdvCdx_Cve, PdvCdx_Ptr, PdvCdx_Plu, PdvCdx_Sku, PdvCdx_NomPluL, PdvCdx_NomPluC, PdvCdx_Can, PdvCdx_Uni, " &
                                 "PdvCdx_Sub, PdvCdx_Iva, PdvCdx_Vod, PdvCdx_TabIva) VALUES (@p0, @p1, @p2, '', @p3, @p3, 1, 116, 116, 16, 'N', '01')",
                                 con * 10 + l, con, (l * 100).ToString, If(l = 1, "CAFE AMERICANO", "PASTEL DE CHOCOLATE"))
        Next
        ServidorSql.Ejecutar(bd, "INSERT INTO PdvPag (PdvPag_Ptr, PdvPag_Plu, PdvPag_Des, PdvPag_Imp, PdvPag_Pro) VALUES (@p0, @p1, 'PAGO', 232, 0)", con, If(credito, "93", "91"))
    End Sub

    ''' <summary>
    ''' The POS's backup of one day where the kiosk copies it from: BK&lt;yyyyMMdd&gt;.zip holding
    ''' BdPdv\BDPdv&lt;yyyyMMdd&gt;_Data.MDF, the data file the stand-in's detach writes.
    ''' </summary>
    Private Sub Respaldo(fec As Date, tickets As Action(Of String))
        Dim d = fec.ToString("yyyyMMdd")
        Dim carpeta = Trabajo & "/bk/" & d
        Directory.CreateDirectory(carpeta & "/BdPdv")
        ServidorSql.Ejecutar("master", "IF DB_ID('PdvRespaldo') IS NOT NULL DROP DATABASE PdvRespaldo")
        ServidorSql.Ejecutar("master", "CREATE DATABASE PdvRespaldo ON (NAME = PdvRespaldo_Data, FILENAME = '" & carpeta & "/BdPdv/BDPdv" & d & "_Data.MDF')")
        Sh("sh stubs/sqlserver/sqlcmd -d PdvRespaldo -i db/BDPdv.sql")
        tickets("PdvRespaldo")
        ServidorSql.Ejecutar("master", "EXEC sp_detach_db 'PdvRespaldo'")
        Dim destino = Trabajo & "/SierraBDBak/Pdv/" & fec.Year
        Directory.CreateDirectory(destino)
        Compression.ZipFile.CreateFromDirectory(carpeta, destino & "/BK" & d & ".zip")
    End Sub

    ''' <summary>
    ''' The globals frmKio_Kiosco leaves set once its licence checks pass, then the routines its
    ''' Menu_Principal and Load run after them, on an unshown kiosk.
    ''' </summary>
    Private Sub DetrasDeLaLicencia(Optional soloConsumo As Boolean = False)
        Parametros(soloConsumo)
        KioWebTests.DetrasDeLaLicencia(Lic, Bd)
        Module1.modAutorizaciones = New String("1"c, 100)
        Module1.modCnx = 0
        Module1.mRangoFechaSem = False   ' as at the start: a run from the CFD logo leaves it set
        Module1.mPathRfc = Trabajo & "\TrfRfc"
        Module1.mstrPathRfc = Trabajo & "\TrfRfc"
        Dim k As New frmKio_Kiosco
        ' strPF as Menu_Principal sets it before its licence checks.
        Campo(k, "strPF", Environment.GetEnvironmentVariable("programfiles"))
        Assert.True(ModuleCedis.RevisaBdRfcClientesCreditoRango())
        Assert.True(ModuleCedis.RevisaBdRfcParametros())
        Privado(k, "Leer_Parametros")
        Privado(k, "Validar_CarpetaFe")
        Dim u = Mid(CurDir(), 1, 2)
        Module1.mPathPdf = u & "\SierraDocs\FE\Ventas\Pdf\2026\"
        Module1.mPathCfd = u & "\SierraDocs\FE\Ventas\Cfd\2026\"
        Module1.mPathImce = u & "\SierraDocs\FE\Ventas\Imce\2026\"
        Module1.mPathCer = u & "\SierraDocs\FE\Ventas\Cer\"
        Module1.mPathTxt = u & "\SierraDocs\FE\Ventas\Sum\"
        Module1.modPathBmp = u & "\SierraDocs\BitMaps\"
        For Each rutina In {"Validar_CarpetaTrf", "Validar_CarpetaPos", "Validar_CarpetaBItmaps", "Crear_Carpetas", "Leer_Parametros2"}
            Privado(k, rutina)
        Next
    End Sub

    ''' <summary>
    ''' Shows the kiosk. Every other window is answered by respuestas (by class name) or closed,
    ''' its title and MessageBox text kept in avisos.
    ''' </summary>
    Private Overloads Function Abrir() As frmKio_Web
        Dim f As New frmKio_Web
        Dim reloj As New Timer With {.Interval = 250}
        AddHandler reloj.Tick,
            Sub()
                For Each abierta As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If abierta Is f OrElse Not abierta.Visible Then Continue For
                    Dim texto = abierta.Text
                    Dim campo = abierta.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                    If campo IsNot Nothing Then texto &= ": " & Convert.ToString(campo.GetValue(abierta))
                    If Not avisos.Contains(texto) Then avisos.Add(texto)
                    Dim r As Action(Of Form) = Nothing
                    If respuestas.TryGetValue(abierta.GetType().Name, r) Then r(abierta) Else abierta.Close()
                Next
            End Sub
        AddHandler f.Disposed, Sub() reloj.Dispose()
        reloj.Start()
        f.Show()
        Application.DoEvents()
        Assert.False(f.IsDisposed, String.Join(" | ", avisos))
        Return f
    End Function

    Private Shared Function Correos() As List(Of String)
        Return Directory.GetFiles(Trabajo & "/smtp", "*.eml").Select(Function(x) File.ReadAllText(x)).ToList()
    End Function

    ''' <summary>
    ''' Shows the kiosk with a cash ticket of today scanned (barcode: branch, folio, MMddyy, check
    ''' digit) and the customer's RFC looked up, PDF and XML to be mailed.
    ''' </summary>
    Private Function TicketEscaneado() As frmKio_Web
        Cliente("00001", "XIQB891116QE4", "BERENICE XIMO QUEZADA", "0", "cliente@correo.mx")
        Dim folio = 123
        Do While Digito(folio.ToString("000000") & Today.ToString("MMddyy")) > 9
            folio += 1
        Loop
        Ticket("BDPdv", 1, folio, Today, "", False)
        Dim f = Abrir()
        f.txtSku.Text = "001" & folio.ToString("000000") & Today.ToString("MMddyy") & Digito(folio.ToString("000000") & Today.ToString("MMddyy"))
        Application.DoEvents()
        f.txtRfc.Text = "XIQB891116QE4"
        f.btnRfc.PerformClick()
        f.chkPdf.Checked = True
        f.chkXml.Checked = True
        Return f
    End Function

    ''' <summary>
    ''' A scanned cash ticket of today, its customer's RFC looked up and "Facturar" pressed: the CFDI is stamped, RfcFacturas and
    ''' RfcCardex hold it, frmKio_ImpReportes writes its PDF and the customer gets PDF and XML.
    ''' </summary>
    <Fact>
    Public Sub TicketDelPuntoDeVenta_SeTimbraGuardaImprimeYEnvia()
        DetrasDeLaLicencia()
        Using f = TicketEscaneado()
            f.btnFac.PerformClick()
            Application.DoEvents()
        End Using

        Assert.Contains("Timbre autorizado...: Factura timbrada con exito.", avisos)
        Dim fac = Tabla(Bd, "SELECT RfcFacturas_Rfc, RfcFacturas_Subtotal, RfcFacturas_Iva, RfcFacturas_Uuid, RfcFacturas_FolioNota FROM RfcFacturas").Rows(0)
        Assert.Equal("XIQB891116QE4", fac(0).ToString.Trim)
        Assert.Equal(200D, CDec(fac(1)))
        Assert.Equal(32D, CDec(fac(2)))
        Assert.Equal(36, fac(3).ToString.Trim.Length)
        Assert.Equal(2, Tabla(Bd, "SELECT * FROM RfcCardex").Rows.Count)
        Dim pdf = Directory.GetFiles(Trabajo & "/SierraDocs/FE/Ventas/Pdf/2026", "*.pdf").Single()
        Dim correo = Correos().Single()
        Assert.Contains("To: cliente@correo.mx", correo)
        Assert.Contains("filename=""" & Path.GetFileName(pdf) & """", correo)
        Assert.Contains("filename=""" & Path.ChangeExtension(Path.GetFileName(pdf), ".xml") & """", correo)
    End Sub

    ''' <summary>
    ''' "Facturar sólo consumo" invoices the scanned ticket (prices with VAT) as one line of the
    ''' kiosk's concept that totals the ticket: 200.00 and 32.00 VAT.
    ''' </summary>
    <Fact>
    Public Sub SoloConsumo_UnaLineaPorElTotalDelTicket()
        DetrasDeLaLicencia(soloConsumo:=True)
        Using f = TicketEscaneado()
            f.btnSoloConsumo.PerformClick()
            Application.DoEvents()
        End Using

        Assert.Contains("Timbre autorizado...: Factura timbrada con exito.", avisos)
        Dim fac = Tabla(Bd, "SELECT RfcFacturas_Subtotal, RfcFacturas_Iva FROM RfcFacturas").Rows.Cast(Of DataRow).Single()
        Assert.Equal({200D, 32D}, {CDec(fac(0)), CDec(fac(1))})
        Assert.Equal(1, Tabla(Bd, "SELECT * FROM RfcCardex").Rows.Count)
    End Sub

    ''' <summary>
    ''' With no fiscal regime selected the CFDI cannot be built: "Facturar" reports the stamp as
    ''' not authorised and stores no stamped invoice.
    ''' </summary>
    <Fact>
    Public Sub SinRegimenFiscal_NoSeTimbraYSeAvisa()
        DetrasDeLaLicencia()
        Using f = TicketEscaneado()
            f.cmbRegFis.SelectedIndex = -1
            f.btnFac.PerformClick()
            Application.DoEvents()
        End Using

        Assert.Contains(avisos, Function(a) a.StartsWith("Timbre NO autorizado..."))
        Assert.Equal(0, Tabla(Bd, "SELECT * FROM RfcFacturas WHERE RfcFacturas_Uuid <> ''").Rows.Count)
    End Sub

    ''' <summary>
    ''' "Validar Información" on the customer box's menu checks every customer and writes the
    ''' report naming the RFC whose check digit is wrong; opening it from the install folder
    ''' (ChDir there) leaves the drive of the working folder.
    ''' </summary>
    <Fact>
    Public Sub ValidarInformacion_ElReporteNombraElRfcInvalido()
        DetrasDeLaLicencia()
        Cliente("00001", "XIQB891116QE4", "BERENICE XIMO QUEZADA", "0", "cliente@correo.mx")
        Cliente("00002", "XIQB891116QE5", "CLIENTE CON DIGITO MAL", "0", "otro@correo.mx")
        respuestas("MessageBoxForm") = Sub(m)
                                           If avisos.Last.Contains("Desea validar") Then m.Controls.OfType(Of Button)().OrderBy(Function(b) b.Left).First().PerformClick() Else m.Close()
                                       End Sub
        Using f = Abrir()
            f.cmsValInf.PerformClick()
            Application.DoEvents()
        End Using

        Assert.Contains(avisos, Function(a) a.Contains("Se detectaron 1 de 2, registros con problemas."))
        Dim reporte = File.ReadAllText(Directory.GetFiles(Trabajo, "ResultadoRfc.csv", SearchOption.AllDirectories).Single())
        Assert.Contains("XIQB891116QE5", reporte)
        Assert.DoesNotContain("XIQB891116QE4", reporte)
        Assert.Equal(Trabajo, Mid(CurDir(), 1, 2))
    End Sub

    ''' <summary>
    ''' A double-click on the CFD logo asks the password and opens frmKio_RangoFechas; with all
    ''' customers over the last week, each group-1 customer's credit tickets of the day backups
    ''' are invoiced once, each invoice marks its own tickets in RfcTkt and the summary is mailed;
    ''' the kiosk's POS connection is then as it was before the run.
    ''' </summary>
    <Fact>
    Public Sub DobleClicEnElLogo_FacturaLasNotasDeCadaClienteDelGrupo1()
        DetrasDeLaLicencia()
        Dim dia = CInt(Today.DayOfWeek).ToString
        Cliente("00011", "XIQB891116QE4", "BERENICE XIMO QUEZADA", "1" & dia, "cliente1@correo.mx")
        Cliente("00012", "CACX7605101P8", "XOCHILT CASAS CHAVEZ", "1" & dia, "cliente2@correo.mx")
        For Each n In {2, 3}
            Dim fec = Today.AddDays(-n)
            Dim k = n
            Respaldo(fec, Sub(b)
                              Ticket(b, 1, 300 + k, fec, "00011", True)
                              Ticket(b, 2, 400 + k, fec, "00012", True)
                              Ticket(b, 3, 500 + k, fec, "", False)
                          End Sub)
        Next
        respuestas("frmKio_Calculando") = Sub(c) Return
        respuestas("Form") = Sub(clave)
                                 Dim controles = clave.Controls.Cast(Of Control)().ToList()
                                 For Each c In controles.ToList() : controles.AddRange(c.Controls.Cast(Of Control)()) : Next
                                 controles.OfType(Of TextBox)().First().Text = "ss2024"
                                 controles.OfType(Of Button)().First(Function(b) b.DialogResult = DialogResult.OK OrElse b.Text = "OK").PerformClick()
                             End Sub
        respuestas("frmKio_RangoFechas") = Sub(r)
                                               Dim rango = CType(r, frmKio_RangoFechas)
                                               rango.dtpFechaIni.Value = Today.AddDays(-7)
                                               rango.dtpFechaFin.Value = Today.AddDays(-1)
                                               rango.CboClientes.SelectedIndex = 0
                                               rango.IniciarToolStripButton.PerformClick()
                                           End Sub
        Using f = Abrir()
            Dim antes = Module1.modstrcnnBDPdv
            Dim protegido = BindingFlags.Instance Or BindingFlags.NonPublic
            GetType(Control).GetMethod("OnClick", protegido).Invoke(f.PicCfd, {EventArgs.Empty})
            GetType(Control).GetMethod("OnDoubleClick", protegido).Invoke(f.PicCfd, {EventArgs.Empty})
            Application.DoEvents()
            Assert.Equal(antes, Module1.modstrcnnBDPdv)
        End Using

        Assert.Contains("Facturacion de CxC por cliente/rango de fechas", avisos)
        Assert.DoesNotContain(avisos, Function(a) a.Contains("SELECCIONAR SU RFC"))
        Dim facturas = Tabla(Bd, "SELECT RfcFacturas_Factura, RfcFacturas_Cli FROM RfcFacturas ORDER BY RfcFacturas_Factura")
        Assert.Equal({"00011", "00012"}, facturas.Rows.Cast(Of DataRow).Select(Function(r) r(1).ToString.Trim).ToArray())
        Dim marcas = Tabla(Bd, "SELECT RfcTkt_Tkt, RfcTkt_Fac FROM RfcTkt ORDER BY RfcTkt_Tkt").Rows.Cast(Of DataRow).Select(Function(r) r(0) & "/" & r(1)).ToArray()
        Assert.Equal({"302/1", "303/1", "402/2", "403/2"}, marcas)
        Assert.Contains(Correos(), Function(c) c.Contains("To: avisos@empresa.mx"))
    End Sub

    ''' <summary>The ticket's check digit, weights 1 and 3 over folio and date.</summary>
    Private Shared Function Digito(folioFecha As String) As Integer
        Dim suma = 0
        For i = 1 To 12
            suma += If(i Mod 2 = 1, 1, 3) * Val(Mid(folioFecha, i, 1))
        Next
        Return (suma \ 10) * 10 + 10 - suma
    End Function

End Class
