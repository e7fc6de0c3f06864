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
        AddHandler Application.ThreadException, alError
    End Sub

    ' An exception the window's loop catches (a form's Load, a handler) is kept with the messages.
    Private ReadOnly alError As Threading.ThreadExceptionEventHandler = Sub(s, e) avisos.Add(e.Exception.ToString())

    Public Overrides Sub Dispose()
        RemoveHandler Application.ThreadException, alError
        MyBase.Dispose()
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
        BasesCydaVik.Factura(902, Today, 100, 16, "PUE")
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
        BasesCydaVik.Factura(901, Today, 100, 16, "PPD")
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
    ''' the focus and a click, and the first range 1-100 is stored.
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
                Privado(f, "grdCdx_Click", f.grdCdx, EventArgs.Empty)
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
    ''' focus and a click without an error.
    ''' </summary>
    <Fact>
    Public Sub SucursalesYPlu_AbrenConTablasVacias()
        DetrasDeLaLicencia()
        For Each f As Form In {New frmRfc_ManAltSuc, New frmRfc_AltaPluMp, New frmRfc_AltaPluSat}
            Using f
                Abrir(f)
                Dim grid = CType(f.Controls.Find("grdCdx", True).Single(), DataGrid)
                grid.Focus()
                Application.DoEvents()
                Privado(f, "grdCdx_Click", grid, EventArgs.Empty)
            End Using
        Next
        Assert.Empty(avisos)
    End Sub

    ''' <summary>
    ''' Reportes › Catálogos › Clientes: a name filter that matches nothing leaves an empty grid
    ''' counted 0; cleared, it lists every client again.
    ''' </summary>
    <Fact>
    Public Sub CatalogoDeClientes_FiltroSinCoincidenciasYDeNuevoTodos()
        DetrasDeLaLicencia()
        Dim todos = Tabla(BasesCydaVik.Rfc, "SELECT * FROM RfcClientes").Rows.Count
        Using f As New frmRfc_CatalogoClientes
            Abrir(f)
            f.txtNombre.Text = "ZZZ"
            Assert.Equal("0", f.lblReg.Text)
            f.txtNombre.Text = ""
            Assert.Equal(todos.ToString, f.lblReg.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Mantenimiento › Consultar correos enviados: a name that matches nothing, then Nuevo, lists
    ''' the sent mail again.
    ''' </summary>
    <Fact>
    Public Sub CorreosEnviados_FiltroPorNombreYNuevo()
        DetrasDeLaLicencia()
        Using f As New frmRfc_ConEnv
            Abrir(f)
            f.txtNombre.Text = "ZZZ"
            Assert.Equal(0, f.grdPrv.BindingContext(f.grdPrv.DataSource).Count)
            Privado(f, "tsCancelar_Click_1", f, EventArgs.Empty)
            Assert.Equal(1, f.grdPrv.BindingContext(f.grdPrv.DataSource).Count)
        End Using
    End Sub

    ''' <summary>
    ''' Exportar póliza: the cancellations of a day with none give an empty grid; Nuevo returns to
    ''' the day's invoices and totals each of them.
    ''' </summary>
    <Fact>
    Public Sub ExportarPoliza_NuevoTrasFiltroVacio()
        DetrasDeLaLicencia()
        BasesCydaVik.Factura(905, Today, 200, 32, "PUE")
        Dim dia = Tabla(BasesCydaVik.Rfc, "SELECT RfcFacturas_Subtotal + RfcFacturas_Iva - RfcFacturas_RetIva - RfcFacturas_RetIsr AS t FROM RfcFacturas WHERE RfcFacturas_Tip = 'F'").Rows.Cast(Of DataRow)()
        Using f As New frmRfc_ManExpFac
            Abrir(f)
            f.cmbStaFac.SelectedIndex = 0
            Assert.Equal("0", f.lblRegs.Text)
            Privado(f, "NuevoToolStripButton_Click", f, EventArgs.Empty)
            Assert.Equal(dia.Count.ToString, f.lblRegs.Text)
            Assert.Equal(Format(dia.Sum(Function(r) CDec(r("t"))), "#,##0.00"), f.lblTotal.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Altas › Facturar, concept 5001: the Plu button's payment-form look-up opens on an empty
    ''' list (no PLU payment forms yet).
    ''' </summary>
    <Fact>
    Public Sub FacturaMultiple_ConsultaDeFormasDePagoSobreListaVacia()
        DetrasDeLaLicencia()
        Using f As New frmRfc_FacMul
            Abrir(f)
            Privado(f, "PluPagoToolStripButton1_Click", f, EventArgs.Empty)
        End Using
        Assert.Contains(avisos, Function(a) a.StartsWith("frmRfc_ConsultarForPag"))
    End Sub

    ''' <summary>
    ''' Reportes › Resumen with system type 1 on a year's database with no invoices yet: the fee
    ''' summary opens empty.
    ''' </summary>
    <Fact>
    Public Sub ResumenHonorarios_BaseSinFacturasAbreVacio()
        DetrasDeLaLicencia()
        Module1.modstrcnnBDRFC = BaseSinFacturas()
        Using f As New frmRfc_FacturasResumenHM
            Abrir(f)
            Assert.Equal("0", f.lblRegistros.Text)
        End Using
        ' On this year's database an RFC that matches nothing, then cleared, lists the client again.
        DetrasDeLaLicencia()
        Using f As New frmRfc_FacturasResumenHM
            Abrir(f)
            f.txtRfc.Text = "ZZZ"
            Assert.Equal("0", f.lblRegistros.Text)
            f.txtRfc.Text = ""
            Assert.Equal("1", f.lblRegistros.Text)
        End Using
        Assert.Empty(avisos)
    End Sub

    ''' <summary>A year's database as it starts, with no invoices or clients yet (made once).</summary>
    Private Shared Function BaseSinFacturas() As String
        Dim vacia = "BDRfc_" & BasesCydaVik.Licencia & "_2025"
        If Tabla("master", "SELECT name FROM master.dbo.sysdatabases WHERE name = '" & vacia & "'").Rows.Count = 0 Then
            Ejecutar("master", "CREATE DATABASE " & vacia)
            Sh("sh stubs/sqlserver/sqlcmd -d " & vacia & " -i db/BDRfc.sql")
        End If
        Return Cadena(vacia)
    End Function

    ''' <summary>
    ''' Reimprimir's "Facturas" look-up (frmRfc_FacturasDetalle) lists the invoices in its grid; a
    ''' double-click on the second row and closing the look-up load that invoice.
    ''' </summary>
    <Fact>
    Public Sub Reimpresion_LaFacturaElegidaEnLaConsultaSeCarga()
        DetrasDeLaLicencia()
        For Each factura In {903, 904}
            BasesCydaVik.Factura(factura, Today, 100, 16, "PUE")
        Next
        Dim segunda As String = Nothing
        ' A timer ahead of the message-box closer drives the look-up, as a user clicks.
        cerrador.Stop()
        Using conductor As New Timer With {.Interval = 100}
            AddHandler conductor.Tick,
                Sub()
                    Dim c = Application.OpenForms.OfType(Of frmRfc_FacturasDetalle)().FirstOrDefault()
                    If c Is Nothing OrElse Not c.Visible OrElse segunda IsNot Nothing Then
                        Contestar()
                        Return
                    End If
                    formas.Add(c)
                    segunda = CType(c.grdCdx.DataSource, DataView)(1)("aFactura").ToString.Trim
                    ' The user double-clicks where the grid shows its second row, then closes it.
                    Dim x = c.grdCdx.RowHeaderWidth + 10
                    Dim y = Enumerable.Range(0, c.grdCdx.Height).FirstOrDefault(Function(p) c.grdCdx.HitTest(x, p).Row = 1 AndAlso c.grdCdx.HitTest(x, p).Type = DataGrid.HitTestType.Cell)
                    If y > 0 Then
                        Raton(c.grdCdx, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
                        Raton(c.grdCdx, "OnDoubleClick", EventArgs.Empty)
                    End If
                    c.Close()
                End Sub
            conductor.Start()
            Using f As New frmRfc_FacturasReimprime
                Abrir(f)
                Privado(f, "FacturasToolStripButton_Click", f, EventArgs.Empty)
                Assert.NotNull(segunda)
                Assert.NotEqual("900", segunda)
                Assert.True(segunda = f.txtFactura.Text, String.Join(vbLf, avisos))
            End Using
        End Using
    End Sub

    ''' <summary>What a mouse does on a control: its protected On... routine.</summary>
    Private Shared Sub Raton(c As Control, nombre As String, e As EventArgs)
        GetType(Control).GetMethod(nombre, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {e})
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
