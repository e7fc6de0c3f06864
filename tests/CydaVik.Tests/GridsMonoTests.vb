Imports System.IO
Imports Xunit
Imports CydaVik

''' <summary>
''' Jobs whose grids Mono's Windows Forms treats otherwise than .NET: the catalogue report's table
''' style, the read-only grids that get their rows one by one (the invoice's concepts, the
''' receipt's payments) and the start form closed from its own Load. Behind the licence, as
''' MenuPrincipalTests; it works in /V.
''' </summary>
Public Class GridsMonoTests
    Inherits EnUnidad
    Implements IClassFixture(Of BasesCydaVik)

    Private Const Trabajo As String = "/V"

    Public Sub New(bases As BasesCydaVik)
        MyBase.New(Trabajo, borrar:=False)
        cerrador.Start()
    End Sub

    Private Shared Sub DetrasDeLaLicencia()
        MenuPrincipalTests.DetrasDeLaLicencia()
    End Sub

    ''' <summary>
    ''' Reportes › Catálogos › Ciudades: the grid lists the city and Imprimir hands the report its
    ''' rows, with no error.
    ''' </summary>
    <Fact>
    Public Sub CatalogoDeCiudades_ImprimeSusRenglones()
        DetrasDeLaLicencia()
        Using f As New frmRfc_CatalogoCiudades
            Abrir(f)
            Assert.Equal("1", f.lblReg.Text)
            Privado(f, "ImprimirToolStripButton_Click", f, EventArgs.Empty)
        End Using
        Assert.DoesNotContain(avisos, Function(a) a.StartsWith("Error"))
        Assert.Equal("MONTERREY", CStr(Module1.modDataView(0)("RfcCiudades_NombreCiudad")).Trim)
    End Sub

    ''' <summary>
    ''' What the invoice's CFDI needs besides its lines: the SAT catalogue views 003 adds, the
    ''' document folder and the client.
    ''' </summary>
    Private Shared Sub PreparaCfdi()
        Call New dllActualizaBDRfc.claActBDRfc().AutVerRfc(Module1.modstrcnnBDRFC)
        Module1.mPathCfd = Trabajo & "/cfd/"
        Directory.CreateDirectory(Module1.mPathCfd)
        File.Delete(Module1.mPathCfd & "CFDINoTimbrado.xml")
        Module1.mCliNom = "CLIENTE"
        Module1.mCliRfc = "XAXX010101000"
    End Sub

    Private Shared Function ImportesDelCfdi() As String()
        Dim cfdi = XDocument.Load(Module1.mPathCfd & "CFDINoTimbrado.xml")
        Dim c As XNamespace = "http://www.sat.gob.mx/cfd/4"
        Return cfdi.Descendants(c + "Concepto").Select(Function(x) x.Attribute("NoIdentificacion").Value & " " & x.Attribute("Importe").Value).ToArray()
    End Function

    ''' <summary>
    ''' An invoice of two concepts (1 x 100 and 2 x 15): its CFDI holds both lines.
    ''' </summary>
    <Fact>
    Public Sub FacturaDeDosConceptos_ElCfdiLlevaAmbos()
        DetrasDeLaLicencia()
        PreparaCfdi()
        Using f As New frmRfc_FacturaStandard
            Abrir(f)
            For Each concepto In {New Object() {"1", 100D}, New Object() {"2", 15D}}
                Campo(f, "bolNuevoCardex", True)
                Campo(f, "decUnit", concepto(1))
                f.txtClaveConcepto.Text = "1"
                f.txtDescripcionConcepto.Text = "SERVICIO"
                f.txtCantidad.Text = CStr(concepto(0))
                Privado(f, "Registra_EnGrid")
                Privado(f, "Calcula_total")
            Next
            Privado(f, "CreaCFDI40_XMLWriter")
        End Using
        Assert.Equal({"1 100.0000", "1 30.0000"}, ImportesDelCfdi())
    End Sub

    ''' <summary>
    ''' An invoice of several POS tickets (101 for 100 and 102 for 30, as frmRfc_FacMulPdv hands
    ''' them over): its CFDI holds each ticket once.
    ''' </summary>
    <Fact>
    Public Sub FacturaDeVariosTickets_CadaTicketUnaVez()
        DetrasDeLaLicencia()
        PreparaCfdi()
        Using f As New frmRfc_FacturaStandard
            Abrir(f)
            For Each ticket In {New Object() {"101", 100D}, New Object() {"102", 30D}}
                Campo(f, "strFolCta", ticket(0))
                Campo(f, "strDes", "TICKET " & CStr(ticket(0)))
                Campo(f, "strCan", "1")
                Campo(f, "strUni", "PZA")
                Campo(f, "decUnit", ticket(1))
                Privado(f, "Registra_EnGridG")
            Next
            Privado(f, "CreaCFDI40_XMLWriter")
        End Using
        Assert.Equal({"101 100.0000", "102 30.0000"}, ImportesDelCfdi())
    End Sub

    ''' <summary>
    ''' The reprint screen loads an invoice whose concept lines are missing: its totals show and
    ''' its empty grid is left alone.
    ''' </summary>
    <Fact>
    Public Sub Reimpresion_FacturaSinConceptos()
        DetrasDeLaLicencia()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "INSERT INTO RfcFacturas (RfcFacturas_Factura, RfcFacturas_Rfc, RfcFacturas_Fecha, RfcFacturas_Subtotal, RfcFacturas_Iva, RfcFacturas_Propina, RfcFacturas_RetIva, RfcFacturas_RetIsr, RfcFacturas_StatusFac, RfcFacturas_Tip, RfcFacturas_Cli, RfcFacturas_FeSer, RfcFacturas_IepNet, RfcFacturas_Uuid, RfcFacturas_TipSis, RfcFacturas_FeAdu, RfcFacturas_Mon, RfcFacturas_Tca) VALUES (902, 'XAXX010101000', @p0, 100, 16, 0, 0, 0, '1', 'F', '00001', 'A', 0, 'UUID-902', '0', 'PUE', '0', 1)", Today)
        Using f As New frmRfc_FacturasReimprime
            Abrir(f)
            f.txtFactura.Text = "902"
            Privado(f, "txtFactura_KeyDown", f.txtFactura, New KeyEventArgs(Keys.Enter))
            Assert.Equal("0", f.lblReg.Text)
            Assert.Equal("0.00", f.lblSubtotal.Text)
        End Using
    End Sub

    ''' <summary>
    ''' A payment receipt: its empty grid takes the focus; with two payments, Borrar on the second
    ''' removes only that one.
    ''' </summary>
    <Fact>
    Public Sub ReciboDePago_BorrarQuitaSoloElRenglonElegido()
        DetrasDeLaLicencia()
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "INSERT INTO RfcFacturas (RfcFacturas_Factura, RfcFacturas_Rfc, RfcFacturas_Fecha, RfcFacturas_Subtotal, RfcFacturas_Iva, RfcFacturas_Propina, RfcFacturas_RetIva, RfcFacturas_RetIsr, RfcFacturas_StatusFac, RfcFacturas_Tip, RfcFacturas_Cli, RfcFacturas_FeSer, RfcFacturas_IepNet, RfcFacturas_Uuid, RfcFacturas_TipSis, RfcFacturas_FeAdu, RfcFacturas_Mon, RfcFacturas_Tca) VALUES (901, 'XAXX010101000', @p0, 100, 16, 0, 0, 0, '1', 'F', '00001', 'A', 0, 'UUID-901', '0', 'PPD', '0', 1)", Today)
        Using f As New frmRfc_RecElePago
            Abrir(f)
            ' The empty grid takes the focus first (as from txtCon).
            f.grdCdx.Focus()
            Application.DoEvents()
            f.txtCli.Text = "00001"
            Privado(f, "txtCli_KeyDown", f.txtCli, New KeyEventArgs(Keys.Enter))
            For Each pago In {New String() {"900", "10"}, New String() {"901", "20"}}
                f.txtFac.Text = pago(0)
                Privado(f, "txtFac_KeyDown", f.txtFac, New KeyEventArgs(Keys.Enter))
                f.txtPago.Text = pago(1)
                Privado(f, "txtPago_KeyDown", f.txtPago, New KeyEventArgs(Keys.Enter))
            Next
            Assert.Equal("2", f.lblReg.Text)
            ' The user clicks the second row.
            f.grdCdx.CurrentRowIndex = 1
            Privado(f, "btnBorrar_Click", f, EventArgs.Empty)
            Assert.Equal("10.00", f.lblTotPag.Text)
        End Using
    End Sub

    ''' <summary>
    ''' First use of the folio ranges: with no range yet the screen opens, its empty grid takes
    ''' the focus, and the first range 1-100 is stored.
    ''' </summary>
    <Fact>
    Public Sub AltaDeFolios_PrimerRangoSobreTablaVacia()
        DetrasDeLaLicencia()
        Module1.mFeSer = "A"
        BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcFeFol")
        Try
            Using f As New frmRfc_ManAltaFolios
                Abrir(f)
                f.grdCdx.Focus()
                Application.DoEvents()
                f.txtFolIni.Text = "1"
                f.txtFolFin.Text = "100"
                f.txtNumApr.Text = "1"
                f.cmbAnoApr.SelectedIndex = 0
                Privado(f, "btnGrabar_Click", f, EventArgs.Empty)
                Assert.Equal(1, f.grdCdx.BindingContext(f.grdCdx.DataSource).Count)
            End Using
            Assert.Empty(avisos)
        Finally
            BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "DELETE FROM RfcFeFol")
            BasesCydaVik.Ejecutar(BasesCydaVik.Rfc, "INSERT INTO RfcFeFol VALUES (1, 1000, 1000, 'A', '1', '2026', @p0)", Today)
        End Try
    End Sub

    ''' <summary>
    ''' The branch and PLU screens open on their empty tables and their empty grids take the
    ''' focus without an error.
    ''' </summary>
    <Fact>
    Public Sub SucursalesYPlu_AbrenConTablasVacias()
        DetrasDeLaLicencia()
        Using f As New frmRfc_ManAltSuc
            Abrir(f)
            f.grdCdx.Focus()
            Application.DoEvents()
        End Using
        Using f As New frmRfc_AltaPluMp
            Abrir(f)
            f.grdCdx.Focus()
            Application.DoEvents()
        End Using
        Assert.Empty(avisos)
    End Sub

    ''' <summary>
    ''' Started without a licence, the main program shows its refusal and the logout question and
    ''' ends without an exception.
    ''' </summary>
    <Fact>
    Public Sub InicioSinLicencia_TerminaSinExcepcion()
        Dim aplicacion = Activator.CreateInstance(GetType(FrmRfc_MenuPrincipal).Assembly.GetType("CydaVik.My.MyApplication"), True)
        aplicacion.GetType().GetMethod("Run", {GetType(String())}).Invoke(aplicacion, {New String() {}})
        Assert.Contains(avisos, Function(a) a.Contains("UtiKeyDoc no autorizan"))
        Assert.Contains(avisos, Function(a) a.StartsWith("frmRfc_CerrarSesion"))
    End Sub

End Class
