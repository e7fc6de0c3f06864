' A lookup form that lists every row of the RfcIvas table in a grid so the user can pick one IVA
' key. Load clears modClaveIva, fills and binds the grid, resizes the form and shows the logo.
' Double-clicking a row or pressing Insert goes through Asigna_campos, which copies the chosen key
' into the module variables modClaveIva and mTabIva, then closes the form. Print hands the current
' view to the report form through module variables and then calls Registra_seguridad.
#Region " Imports "

Imports System.Data.SqlClient
#End Region

Public Class frmRfc_CatalogoIvas
    Inherits System.Windows.Forms.Form
#Region " Variables Generales "
    Private cnnBDRFC As New SqlConnection
    Private dapIvas As New SqlDataAdapter
    Private dasIvas As New DataSet      'se define un dataset
    Private cmdIvas As New SqlCommand
    Private strIvas As String
    Private davIvas As New DataView
    Private datIvas As New DataTable
    Private claRegSeg As New claseRegistraSeguridad
    Private intMensaje As Integer
    Private intRenglon As Integer = -1
    Private intCol As Integer = -1
    Private intColAnt As Integer = -1
    Private strColSort As String
#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

#Region " Load "

    Private Sub frmRfc_CatalogoIvas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
#Region " Creacion De Directorios "
        ' Cleared on each load, so after the form closes modClaveIva holds a key only if a row was
        ' chosen in this session.
        modClaveIva = ""
        Exhibe_grid()
        Tool_tips()
        modStrSort = ""
#End Region

#Region " Resize "
        Dim objReize As New claseResizeForm
        objReize.ResizeForm(Me, mWidht, mHeight)  'Grid
        ' mGrd is set before ResizeGrid, which takes no argument, so this module variable is how
        ' the grid reaches it.
        mGrd = grdIvas
        objReize.ResizeGrid()
        CenterToScreen()
#End Region

#Region " Despliega Logo "
        Dim objLLSierra As New claseLogoSierra
        objLLSierra.clase_ExhibeLogo()

        ' Logo and icon each have their own Try, so a failure in one leaves the other and the rest
        ' of the load unaffected.
        Try
            PicLogo.Image = objLLSierra.clase_picLogo1c
        Catch exc As Exception

        End Try
        Try
            Me.Icon = objLLSierra.clase_icon
        Catch exc As Exception

        End Try
#End Region

    End Sub
#End Region

#Region " Click en el Grid "

    Private Sub grdIvas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdIvas.Click
        'DataGrid - seleccionar toda la fila
        If grdIvas.CurrentRowIndex <> -1 Then
            grdIvas.Select(grdIvas.CurrentRowIndex)
        End If
    End Sub
#End Region

#Region " Doble Click Para el Grid "
    Private Sub grdIvas_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdIvas.DoubleClick
        ' CurrentRowIndex is -1 when the grid has no current row; the guard keeps Asigna_campos
        ' from indexing the view with -1.
        If grdIvas.CurrentRowIndex <> -1 Then
            Asigna_campos()
            Me.Close()
        End If

    End Sub
#End Region

#Region " Inactivar Campos "
    Private Sub Inactivar_campos()
        grdIvas.Enabled = False
        InsertarToolStripButton.Enabled = False
        ImprimirToolStripButton.Enabled = False
    End Sub
#End Region

#Region " Asignar Campos "
    Private Sub Asigna_campos()
        ' Indexing davIvas by the grid's row index works after column sorting because the grid is
        ' bound to the table and so shows its DefaultView, the same view held in davIvas.
        modClaveIva = davIvas.Item(grdIvas.CurrentRowIndex).Item("RfcIvas_ClaveIva").ToString.Trim
        mTabIva = davIvas.Item(grdIvas.CurrentRowIndex).Item("RfcIvas_ClaveIva").ToString.Trim
    End Sub
#End Region

#Region " Tool Tips "
    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdIvas, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub
#End Region

#Region " Despliega Mensaje "
    Private Sub Exhibe_mensaje()
        ' Only values 1 and 2 show a message; any other value of intMensaje displays nothing.
        Select Case intMensaje
            Case 1
                MessageBox.Show("Campo sin información", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Case 2
                MessageBox.Show("No se permite doble click", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Select
    End Sub
#End Region

#Region " Exhibe el Grid "
    Private Sub Exhibe_grid()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strIvas = "SELECT * " & _
                        "FROM RfcIvas "
            dapIvas = New SqlDataAdapter(strIvas, cnnBDRFC)
            dasIvas = New DataSet
            dapIvas.Fill(dasIvas, "RfcIvas")
            If Not dasIvas Is Nothing Then
                grdIvas.DataSource = dasIvas.Tables("RfcIvas")
                ' The Contains check keeps the same table style from being added to the grid a
                ' second time.
                If Not grdIvas.TableStyles.Contains(DataGridTableStyle1) Then grdIvas.TableStyles.Add(DataGridTableStyle1)
                ' The grid and davIvas keep references to the filled table, so the rows stay
                ' available after the Finally block disposes the adapter and dataset and closes
                ' the connection.
                davIvas = dasIvas.Tables("RfcIvas").DefaultView
            End If
        Catch ex As Exception
            ' Err is filled from the caught exception, so its number and description describe the
            ' failure that reached this Catch.
            MessageBox.Show("Error al exhibir grid:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIvas.Dispose()
            dasIvas.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

#End Region

#Region " Insertar "

    Private Sub InsertarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click
        Try
            ' With no current row, indexing with -1 throws; the empty Catch then skips Me.Close,
            ' so the form stays open.
            Asigna_campos()
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " Imprimir "

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Try
            ' modDataView receives the view itself, including any sort the user applied by
            ' clicking column headers.
            modDataView = davIvas
            modRep = 5
            Dim frmRfc_ImpReportes_Detalles As New frmRfc_ImpReportes
            frmRfc_ImpReportes_Detalles.ShowDialog()
            frmRfc_ImpReportes_Detalles.Dispose()
            'Graba los datos del grid de la sección de reportes generados.
            strTipo = "R"          'Reporte
            strActividad = "Reporte: Catálogo de ivas"
            Registra_seguridad()
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
