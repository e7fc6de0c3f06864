Imports System.IO
Imports System.Reflection
Imports Xunit
Imports CydaVik

''' <summary>
''' The fee reports of system type 1 (Reportes › Detalle and Resumen) and the report by concept
''' of Reportes › Detalle, on an invoice of today at noon (as stamped invoices carry their time)
''' beside the fixture's invoice 900 of today: the end date, today, takes in both. Behind the
''' licence, as MenuPrincipalTests; it works in /V.
''' </summary>
Public Class ReportesDelDiaTests
    Inherits EnUnidad
    Implements IClassFixture(Of BasesCydaVik)

    Public Sub New(bases As BasesCydaVik)
        MyBase.New("/V")
        MenuPrincipalTests.DetrasDeLaLicencia()
        ' Invoice 950 of today at 12:00: fees of 1000, VAT 160, ISR withheld 100, VAT withheld 106.67.
        If Tabla(BasesCydaVik.Rfc, "SELECT 1 FROM RfcFacturas WHERE RfcFacturas_Factura = 950").Rows.Count = 0 Then
            BasesCydaVik.Factura(950, Today.AddHours(12), 1000, 160, "PUE", retIva:=106.67D, retIsr:=100, tipSis:="1")
        End If
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "IF NOT EXISTS (SELECT 1 FROM RfcCardex WHERE RfcCardex_Factura = 950) " &
            "INSERT INTO RfcCardex (RfcCardex_Factura, RfcCardex_Rfc, RfcCardex_Fecha, RfcCardex_StatusFac, RfcCardex_ClaveConcepto, RfcCardex_DescripcionConcepto, RfcCardex_Cantidad, RfcCardex_Unitario) " &
            "VALUES (950, 'XAXX010101000', @p0, '1', '1', 'SERVICIO', 1, 1000)", Today.AddHours(12))
    End Sub

    ''' <summary>The fee detail (frmRfc_FacturasDetalleHon) lists both invoices of today with their totals.</summary>
    <Fact>
    Public Sub DetalleHonorarios_IncluyeLasFacturasDeHoy()
        Using f As New frmRfc_FacturasDetalleHon
            Abrir(f)
            Assert.Equal("2", f.lblRegistros.Text)
            Assert.Equal("1,100.00", f.lblSubtotal.Text)
            Assert.Equal("1,069.33", f.lblTotal.Text)
            Assert.Equal("100.00", f.lblIsrRet.Text)
            Assert.Equal("106.67", f.lblIvaRet.Text)
        End Using
    End Sub

    ''' <summary>The fee summary (frmRfc_FacturasResumenHM) gives the client's row of today's invoices.</summary>
    <Fact>
    Public Sub ResumenHonorarios_IncluyeLasFacturasDeHoy()
        Using f As New frmRfc_FacturasResumenHM
            Abrir(f)
            Assert.True(f.lblRegistros.Text = "1", String.Join(vbLf, avisos))
            Assert.Equal("1,100.00", f.lblSubtotal.Text)
            Assert.Equal("1,069.33", f.lblTotal.Text)
            Assert.Equal("100.00", f.lblIsrRet.Text)
            Assert.Equal("106.67", f.lblIvaRet.Text)
            Assert.Equal("2", f.lblFacturas.Text)
        End Using
    End Sub

    ''' <summary>The report by concept (concept 1, then Imprimir) gets today's lines of both invoices.</summary>
    <Fact>
    Public Sub ReportePorConcepto_IncluyeLasLineasDeHoy()
        Using f As New frmRfc_FacturasDetalle
            Abrir(f)
            f.txtClaveConcepto.Text = "1"
            Privado(f, "ImprimirToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Dim facturas = Module1.modDataView.Cast(Of DataRowView)().Select(Function(r) CInt(r("aFac"))).ToArray()
        Assert.True({900, 950}.SequenceEqual(facturas), String.Join(", ", facturas) & vbLf & String.Join(vbLf, avisos))
    End Sub

    ''' <summary>
    ''' Reportes › Resumen over its dates and Reportes › Anual calculated up to this month: their
    ''' totals are the subtotal and count of the clients' invoices (type F) in that period.
    ''' Calculated again up to the month before, this month's column is empty.
    ''' </summary>
    <Fact>
    Public Sub ResumenYAnual_SumanLasFacturasDelPeriodo()
        Dim suma = Function(condicion As String) String.Join(" ", Tabla(BasesCydaVik.Rfc, "SELECT SUM(RfcFacturas_Subtotal), COUNT(*) FROM RfcFacturas JOIN RfcClientes ON RfcClientes_Cli = RfcFacturas_Cli " &
                                                                                          "WHERE RfcFacturas_Tip = 'F' AND " & condicion).Rows(0).ItemArray.Select(Function(v, i) If(i = 0, Format(CDec(v), "#,##0.00"), v.ToString)))
        Using f As New frmRfc_FacturasResumen
            Abrir(f)
            Assert.Equal(suma("RfcFacturas_Fecha >= '" & f.dtpFechaIni.Value.ToString("yyyyMMdd") & "' AND RfcFacturas_Fecha < '" & f.dtpFechaFin.Value.AddDays(1).ToString("yyyyMMdd") & "'"),
                         f.lblSubtotal.Text & " " & f.lblFacturas.Text)
        End Using
        Using f As New frmRfc_FacturasAnual
            Abrir(f)
            Privado(f, "CalcularToolStripButton1_Click", f, EventArgs.Empty)
            Assert.Equal(suma("MONTH(RfcFacturas_Fecha) <= " & Today.Month), f.lblTotal.Text & " " & f.lblFacs.Text)
            If Today.Month > 1 Then
                f.cmbMes.SelectedIndex = Today.Month - 2
                Privado(f, "CalcularToolStripButton1_Click", f, EventArgs.Empty)
                Assert.Equal("0.00", f.Controls.Find("lbl" & Today.Month.ToString("00"), True).Single().Text)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Parámetros › Auditoría de facturación of this month: today's two invoices without a ticket
    ''' make all the billing, and an invoice cancelled today counts apart.
    ''' </summary>
    <Fact>
    Public Sub AuditoriaDeFacturacion_SeparaLasCanceladas()
        BasesCydaVik.Factura(951, Today, 300, 48, "PUE")
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "UPDATE RfcFacturas SET RfcFacturas_StatusFac = '0' WHERE RfcFacturas_Factura = 951")
        Try
            Using f As New frmRfc_AudFac
                Abrir(f)
                Privado(f, "ProcesarToolStripButton_Click", f, EventArgs.Empty)
            End Using
        Finally
            BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcFacturas WHERE RfcFacturas_Factura = 951")
        End Try
        Assert.Equal("2 1,100.00 100.00 1 300.00", Module1.mFactSinTkt_Num & " " & Format(Module1.mFactSinTkt_Sub, "#,##0.00") & " " & Format(Module1.mFactSinTkt_Por, "0.00") &
                     " " & Module1.mFactCanc_Num & " " & Format(Module1.mFactCanc_Sub, "#,##0.00"))
    End Sub
End Class

''' <summary>
''' The catalogue screens' side jobs: the client screen's help document and the PLU catalogue's
''' update log. Behind the licence, as MenuPrincipalTests; it works in /V.
''' </summary>
Public Class CatalogosTests
    Inherits EnUnidad
    Implements IClassFixture(Of BasesCydaVik)

    Public Sub New(bases As BasesCydaVik)
        MyBase.New("/V")
        MenuPrincipalTests.DetrasDeLaLicencia()
    End Sub

    ''' <summary>Message boxes are answered Yes/OK (their text kept in avisos).</summary>
    Protected Overrides Sub Responder(ventana As Form)
        Dim si = Botones(ventana).FirstOrDefault(Function(b) {"Yes", "Sí", "OK", "Aceptar"}.Contains(b.Text.Replace("&", "")))
        If si IsNot Nothing Then si.PerformClick() Else ventana.Close()
    End Sub

    ''' <summary>
    ''' Altas › Clientes, Ayuda: the document it opens is Reps\Ins_ConsultarRfcEnSAT.pdf of the
    ''' installed suite folder (Mono opens no document; the path handed to the process is read).
    ''' </summary>
    <Fact>
    Public Sub AltaClientes_AyudaAbreElDocumentoDeLaCarpetaDelSistema()
        Using f As New FrmRfc_AltaClientes
            Abrir(f)
            Privado(f, "AyudaToolStripButton1_Click", f, EventArgs.Empty)
            Dim proceso = CType(f.GetType().GetField("proProc", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Process)
            Dim documento = proceso.StartInfo.FileName
            Assert.Equal(Environment.GetEnvironmentVariable("programfiles") & "\Sistemas SIERRA\Facturación Rfc\Reps\Ins_ConsultarRfcEnSAT.pdf", documento)
            Assert.True(File.Exists(documento.Replace("\", "/")), documento)
        End Using
    End Sub

    ''' <summary>
    ''' Parámetros › Alta de Plus, "Plus" (POS PLUs, flag 53): read from the live BDPdv_Ventas
    ''' (flag 67) and from yesterday's backup BK&lt;yyyyMMdd&gt;.zip of BDPdv; each run loads the
    ''' PLU and logs the date it set.
    ''' </summary>
    <Fact>
    Public Sub AltaPlus_RegistraLaFechaDeLaActualizacion()
        Dim vecRfc = Module1.mVecRfc
        Dim vector = StrDup(100, "0").ToCharArray()
        vector(52) = "1"c : vector(66) = "1"c
        Module1.mVecRfc = New String(vector)
        Module1.mInstPdv = Module1.modSvrSql
        Module1.modNumLoc = ""
        Module1.modCnx = 0
        Module1.mstrPathRfc = "/V\TrfRfc"
        Directory.CreateDirectory("/V/TrfRfc")
        ' The live sales database, with one sale and PLU 10001.
        Ejecutar("master", "IF DB_ID('BDPdv_Ventas') IS NOT NULL DROP DATABASE BDPdv_Ventas")
        Ejecutar("master", "CREATE DATABASE BDPdv_Ventas")
        Try
            Sh("sh stubs/sqlserver/sqlcmd -d BDPdv_Ventas -i db/BDPdv.sql")
            Ejecutar("BDPdv_Ventas", "INSERT INTO PdvCta (PdvCta_Con, PdvCta_Fec) VALUES (1, @p0)", Today)
            Ejecutar("BDPdv_Ventas", "INSERT INTO PdvPlu VALUES ('10001', 'CAFE AMERICANO', 'CAFE', '1', '0')")
            ' Yesterday's backup, as the POS leaves it in SierraBDBak\Pdv\<year>: PLU 10002.
            Dim ayer = Today.AddDays(-1)
            Dim d = ayer.ToString("yyyyMMdd")
            Directory.CreateDirectory("/V/bk/BDPdv")
            Ejecutar("master", "IF DB_ID('PdvRespaldo') IS NOT NULL DROP DATABASE PdvRespaldo")
            Ejecutar("master", "CREATE DATABASE PdvRespaldo ON (NAME = PdvRespaldo_Data, FILENAME = '/V/bk/BDPdv/BDPdv" & d & "_Data.mdf')")
            Sh("sh stubs/sqlserver/sqlcmd -d PdvRespaldo -i db/BDPdv.sql")
            Ejecutar("PdvRespaldo", "INSERT INTO PdvPlu VALUES ('10002', 'PASTEL', 'PASTEL', '1', '0')")
            Ejecutar("master", "EXEC sp_detach_db 'PdvRespaldo'")
            Directory.CreateDirectory("/V/SierraBDBak/Pdv/" & ayer.Year)
            Compression.ZipFile.CreateFromDirectory("/V/bk", "/V/SierraBDBak/Pdv/" & ayer.Year & "/BK" & d & ".zip")

            Dim bitacora As New List(Of String)
            For Each ventas In {True, False}
                ' Without a sale in BDPdv_Ventas the screen takes the backup's route.
                If Not ventas Then Ejecutar("BDPdv_Ventas", "DELETE FROM PdvCta")
                Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcSeguridad")
                Using f As New frmRfc_AltaPluSat
                    Abrir(f)
                    Privado(f, "ActualizarPlusToolStripButton1_Click", f, EventArgs.Empty)
                End Using
                bitacora.AddRange(Tabla(BasesCydaVik.Rfc, "SELECT RfcSeguridad_Actividad FROM RfcSeguridad WHERE RfcSeguridad_Tipo = 'P'").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0)).Trim))
            Next
            Dim informe = String.Join(vbLf, bitacora.Concat(avisos))
            Assert.True(2 = CInt(Tabla(BasesCydaVik.Rfc, "SELECT COUNT(*) FROM RfcPlu WHERE RfcPlu_Cve IN ('10001', '10002')").Rows(0)(0)), informe)
            Assert.True(Enumerable.Repeat("Se actualizó catálogo de plus al " & Today.ToShortDateString, 2).SequenceEqual(bitacora), informe)
        Finally
            Module1.mVecRfc = vecRfc
            Ejecutar("master", "IF DB_ID('BDPdv_Ventas') IS NOT NULL DROP DATABASE BDPdv_Ventas")
        End Try
    End Sub

    ''' <summary>
    ''' Parámetros › Alta de Plus reading yesterday's backup from the server's share (modCnx 1)
    ''' where it is missing: the screen says the sale was not installed and logs no update.
    ''' </summary>
    <Fact>
    Public Sub AltaPlus_SinRespaldoEnElServidorNoRegistraLaActualizacion()
        Dim vecRfc = Module1.mVecRfc
        Dim vector = StrDup(100, "0").ToCharArray()
        vector(52) = "1"c
        Module1.mVecRfc = New String(vector)
        Module1.modNumLoc = ""
        Module1.modCnx = 1
        Module1.mstrPathRfc = "/V\TrfRfc"
        Directory.CreateDirectory("/V/TrfRfc")
        Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcSeguridad")
        Try
            Using f As New frmRfc_AltaPluSat
                Abrir(f)
                Privado(f, "ActualizarPlusToolStripButton1_Click", f, EventArgs.Empty)
            End Using
        Finally
            Module1.mVecRfc = vecRfc
            Module1.modCnx = 0
        End Try
        Assert.Contains(avisos, Function(a) a.StartsWith("Error al instalar día"))
        Assert.Equal(0, Tabla(BasesCydaVik.Rfc, "SELECT RfcSeguridad_Actividad FROM RfcSeguridad WHERE RfcSeguridad_Tipo = 'P'").Rows.Count)
    End Sub

    ''' <summary>
    ''' Parámetros › Alta de Plus with the server out of reach once the screen is open: the first
    ''' PLU typed and its VAT table each say why the lookup failed, and the screen stays usable.
    ''' </summary>
    <Fact>
    Public Sub AltaPlus_SinServidorLaBusquedaLoDice()
        Dim cadena = Module1.modstrcnnBDRFC
        Using f As New frmRfc_AltaPluSat
            Abrir(f)
            Module1.modstrcnnBDRFC = "Data Source=127.0.0.1,1;User ID=sa;Password=x;Connect Timeout=2"
            Try
                f.txtPlu.Text = "10001"
                f.txtTabIva.Text = "1"
            Finally
                Module1.modstrcnnBDRFC = cadena
            End Try
        End Using
        Assert.True(avisos.Count = 2, String.Join(vbLf, avisos))
    End Sub

    ''' <summary>The city catalogue's name search takes a bracket or an asterisk as typed: no city
    ''' has one, and "MONTERREY" still finds the fixture's city.</summary>
    <Fact>
    Public Sub CatalogoCiudades_BuscaElTextoTalCual()
        Using f As New frmRfc_CatalogoCiudades
            Abrir(f)
            Dim cuenta = Function(texto As String)
                             f.txtNombre.Text = texto
                             Return f.lblReg.Text
                         End Function
            Assert.Equal({"0", "0", "1"}, {cuenta("MONTE[RREY"), cuenta("MONTE*RREY"), cuenta("MONTERREY")})
        End Using
    End Sub
End Class
