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
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "IF NOT EXISTS (SELECT 1 FROM RfcFacturas WHERE RfcFacturas_Factura = 950) " &
            "INSERT INTO RfcFacturas (RfcFacturas_Factura, RfcFacturas_Rfc, RfcFacturas_Fecha, RfcFacturas_Subtotal, RfcFacturas_Iva, RfcFacturas_Propina, RfcFacturas_RetIva, RfcFacturas_RetIsr, RfcFacturas_StatusFac, RfcFacturas_Tip, RfcFacturas_Cli, RfcFacturas_FeSer, RfcFacturas_IepNet, RfcFacturas_Uuid, RfcFacturas_TipSis, RfcFacturas_FeAdu, RfcFacturas_Mon, RfcFacturas_Tca) " &
            "VALUES (950, 'XAXX010101000', @p0, 1000, 160, 0, 106.67, 100, '1', 'F', '00001', 'A', 0, 'UUID-950', '1', 'PUE', '0', 1)", Today.AddHours(12))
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
            Assert.True(Directory.Exists(Path.GetDirectoryName(documento.Replace("\", "/"))), documento)
        End Using
    End Sub
End Class
