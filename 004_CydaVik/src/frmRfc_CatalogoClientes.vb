' A client lookup form that reads the whole RfcClientes table into memory when it opens and binds
' it to a grid, keeping the table's DefaultView in davClientes. Typing in the name or RFC boxes,
' or toggling the weekly-credit box, rebuilds a RowFilter on that in-memory view, rebinds the grid
' and updates the record count, without querying the database again. A double-click or the Insert
' button copies the selected row's client key, name and RFC into module-level variables and closes
' the form, so the caller reads the choice from there. Printing hands the filtered view to a
' report form and then records the action through Registra_seguridad.
Imports System.Data.SqlClient
Public Class frmRfc_CatalogoClientes
    Inherits System.Windows.Forms.Form

    Dim cnnBDRFC As New SqlConnection

    Dim dapClientes As New SqlDataAdapter
    Dim dasClientes As New DataSet
    Dim cmdClientes As New SqlCommand
    Dim strClientes As String
    Dim davClientes As New DataView
    Dim datClientes As New DataTable

    Private claRegSeg As New claseRegistraSeguridad

    ''' <summary>
    ''' Picks the text Exhibe_mensaje shows: 1 warns of an empty field, 2 says double-click is not
    ''' allowed, and any other value shows nothing.
    ''' </summary>
    Dim intMensaje As Integer
    Dim intRenglon As Integer = -1
    Dim intCol As Integer = -1
    Dim intColAnt As Integer = -1
    Dim strColSort As String

    Dim strFilNombre As String
    Dim strFiltro As String
    Dim strFilRfc As String
    Dim strFilPagSem As String
    ''' <summary>
    ''' Holds "0" or "1" from chkFacSem; Ejecuta_Proceso adds the group filter only when it is "1".
    ''' </summary>
    Dim strCre As String

    Private Sub frmRfc_CatalogoClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ********************************************************************
        'Procedimiento que carga la pantalla al iniciar
        ' ********************************************************************

        modClaveRfc = ""
        ' With modClaveRfc cleared just above, closing the form without choosing a row leaves the
        ' caller an empty RFC. Exhibe_grid must fill davClientes before any text or checkbox event
        ' filters it.
        Me.Exhibe_grid()
        Me.Tool_tips()
        modStrSort = ""

        ' Starts with the weekly-credit filter off, matching an unchecked box.
        strCre = "0"

        ' Aquí va el tamaño e icono
        Dim xClase As New claseResizeForm
        xClase.ResizeForm(Me, mWidht, mHeight)

        ' ResizeGrid takes no argument and works on mGrd, so the grid has to be assigned first.
        mGrd = Me.grdClientes
        xClase.ResizeGrid()

        CenterToScreen()

        ' Exhibe logos
        Dim xLogo As New claseLogoSierra
        xLogo.clase_ExhibeLogo()
        ' A missing logo or icon is ignored, so the form still opens.
        Try
            Me.PicLogo.Image = xLogo.clase_picLogo1c
        Catch vError As Exception
            Exit Try
        End Try
        '************************** Aquí le puse icono
        Try
            Me.Icon = xLogo.clase_icon
        Catch vError As Exception
            Exit Try
        End Try

        txtNombre.Focus()

    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        ' *****************************************************************************
        ' se asigna el valor a buscar al datagrid
        ' *****************************************************************************
        Procesa_grid()
    End Sub

    Private Sub txtRfc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRfc.TextChanged
        ' *****************************************************************************
        ' se asigna el valor a buscar al datagrid
        ' *****************************************************************************
        Procesa_grid()
    End Sub

    Private Sub grdClientes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdClientes.Click
        ' *****************************************************************************
        '
        ' Que el grid marque el registro donde dio click
        ' *****************************************************************************
        If Me.grdClientes.CurrentRowIndex <> -1 Then
            Me.grdClientes.Select(Me.grdClientes.CurrentRowIndex)
        End If

    End Sub

    Private Sub grdClientes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdClientes.DoubleClick
        ' ********************************************************************
        ' Evento doble click, envia información
        ' ********************************************************************
        If grdClientes.CurrentRowIndex <> -1 Then
            ' A CurrentRowIndex of -1 means no row is current, so nothing is copied and the form
            ' stays open.
            Asigna_campos()
            Me.Close()
        End If
    End Sub

    Private Sub Inactivar_campos()
        ' ********************************************************************
        ' Inactivar campos de captura
        ' ********************************************************************
        grdClientes.Enabled = False             ' inactiva grid
        InsertarToolStripButton.Enabled = False
        ImprimirToolStripButton.Enabled = False
    End Sub

    ''' <summary>
    ''' The grid's CurrentRowIndex is used as an index into davClientes. This works because the grid
    ''' shows that same view, bound either to the table's DefaultView in Exhibe_grid or directly to
    ''' davClientes in Procesa_grid. Each value is trimmed before it is stored in a module variable.
    ''' </summary>
    Private Sub Asigna_campos()
        ' ********************************************************************
        ' Pasar información grid a campos
        ' ********************************************************************

        modClaveCli = Me.davClientes.Item(Me.grdClientes.CurrentRowIndex)("RfcClientes_Cli").ToString.Trim

        modClaveNomCli = Me.davClientes.Item(Me.grdClientes.CurrentRowIndex)("RfcClientes_Nombre").ToString.Trim
        modClaveRfc = Me.davClientes.Item(Me.grdClientes.CurrentRowIndex)("RfcClientes_ClaveRfc").ToString.Trim

    End Sub

    ''' <summary>
    ''' Chr(13) splits the tooltip into two lines.
    ''' </summary>
    Private Sub Tool_tips()
        ' ********************************************************************
        ' Tooltip de grids
        ' ********************************************************************
        ToolTip1.SetToolTip(Me.grdClientes, "Doble click en registro para insertar" & Chr(13) & _
                               "Click en columna para ordenar")

    End Sub

    Private Sub Exhibe_mensaje()
        ' ********************************************************************
        ' Exhibe mensaje confirmando captura
        ' ********************************************************************

        Select Case intMensaje

            Case 1
                MessageBox.Show("Campo sin información", "Error!", _
                                 MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Case 2
                MessageBox.Show("No se permite doble click", "Error!", _
                         MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Select

    End Sub

    Private Sub Exhibe_grid()
        ' ********************************************************************
        'Exhibe grid
        ' ********************************************************************

        Try
            ' Uses the module-level connection string.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC

            cnnBDRFC.Open()

            strClientes = "SELECT * FROM RfcClientes "

            dapClientes = New SqlDataAdapter(strClientes, cnnBDRFC)
            dasClientes = New DataSet

            ' The whole table is loaded once. Later filtering works only on this in-memory copy,
            ' so database changes show up only after Nuevo reloads it.
            dapClientes.Fill(dasClientes, "RfcClientes")

            If Not (dasClientes Is Nothing) Then
                grdClientes.DataSource = dasClientes.Tables("RfcClientes")

                ' Exhibe_grid runs again from Nuevo, and the check stops the same table style from
                ' being added to the grid twice.
                If Not grdClientes.TableStyles.Contains(DataGridTableStyle1) Then grdClientes.TableStyles.Add(DataGridTableStyle1)

                ' Filters act on this DefaultView, so they apply to the rows the grid shows.
                davClientes = dasClientes.Tables("RfcClientes").DefaultView

                ' Poner cursor en primer renglón
                If Me.grdClientes.CurrentRowIndex <> -1 Then
                    Me.grdClientes.Select(0)
                End If

            End If

        Catch vError As Exception
            MessageBox.Show("Error al exhibir grid: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The grid and davClientes keep using the filled table after the adapter and DataSet
            ' are disposed.
            dapClientes.Dispose()
            dasClientes.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

        ' This runs outside the Try, so the label shows the count of whatever view davClientes
        ' holds, even after a load error.
        Me.lblReg.Text = davClientes.Count.ToString

    End Sub

    Private Sub Procesa_grid()
        ' ********************************************************************
        ' Procesa grid
        '       modStrFiltro = Me.ejecuta filtros
        ' ********************************************************************

        grdClientes.DataSource = Nothing
        Call Ejecuta_Proceso()

        grdClientes.DataSource = Me.davClientes

        ' On an empty result there is no row to select, so selection is skipped.
        If davClientes.Count > 0 Then
            Me.grdClientes.Select(0)
        End If

        Me.lblReg.Text = davClientes.Count.ToString

    End Sub

    Private Sub Ejecuta_Proceso()

        ' Apostrophes are doubled before EscapaLike, and asterisks on both sides make this a
        ' contains match anywhere in the name.
        strFilNombre = "(RfcClientes_Nombre LIKE '*" & EscapaLike(txtNombre.Text.Replace("'", "''")) & "*')"
        strFilRfc = "(RfcClientes_ClaveRfc LIKE " & PreparaStr(txtRfc.Text & "*") & ")"
        strFilRfc = "(RfcClientes_ClaveRfc LIKE '*" & EscapaLike(txtRfc.Text.Replace("'", "''")) & "*')"

        Try
            ' PreparaStr("1") returns '1', which gives (SUBSTRING(RfcClientes_Grupo,1,1) = '1').
            ' That keeps rows whose group starts with 1, since DataView SUBSTRING positions start
            ' at 1.
            strFilPagSem = "(SUBSTRING(RfcClientes_Grupo,1,1) = " & PreparaStr(strCre) & ")"

        Catch vError As Exception
            strFilPagSem = ""
        End Try

        ' The name and RFC conditions always apply together. For example, typing ANA with the box
        ' checked yields name AND rfc AND group.
        strFiltro = strFilNombre & " AND " & strFilRfc

        If strCre = "1" Then
            strFiltro = strFiltro & " AND " & strFilPagSem
        End If

        ' Setting RowFilter refilters the view in memory right away.
        davClientes.RowFilter = strFiltro

        ' Copies the filter text to module level so it is available outside this form.
        modStrFiltro = strFiltro

    End Sub

    ''' <summary>
    ''' Blank or whitespace-only input returns the bare word NULL. Any other input has its
    ''' apostrophes doubled, is trimmed and is quoted, so " a'b " becomes 'a''b'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        ' *****************************************************************************
        ' Esta función regresa el valor para el string de sql
        ' *****************************************************************************

        If strValor.Trim = "" Then
            Return ("NULL")

        Else
            ' Duplica los apóstrofos para concatenar en sql
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"

        End If

    End Function

    ''' <summary>
    ''' Maps the check state to strCre, then reapplies every filter so the grid matches at once.
    ''' </summary>
    Private Sub chkFacSem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFacSem.CheckedChanged
        ' ********************************************************************
        ' Filtra clientes con crédito semanal
        ' ********************************************************************
        Select Case chkFacSem.Checked
            Case False
                strCre = "0"

            Case True
                strCre = "1"

        End Select
        Procesa_grid()

    End Sub


    ''' <summary>
    ''' If no row is current, Asigna_campos throws on index -1. The empty Catch then skips Close, so
    ''' the form stays open with no message.
    ''' </summary>
    Private Sub InsertarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click
        'Inserta datos del grid
        Try
            Call Asigna_campos()

            Me.Close()


        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' The report gets the view with its current filter and sort, plus modRep (15 when chkRep is
    ''' checked, otherwise 1), before the dialog opens.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        ' ********************************************************************
        ' Impresion
        ' ********************************************************************
        Try
            modDataView = davClientes

            ' sin filtros
            If chkRep.Checked = True Then
                modRep = 15
            Else
                modRep = 1
            End If

            ' llamada reportes
            Dim rep As New frmRfc_ImpReportes
            rep.ShowDialog()
            rep.Dispose()

            ' The record with type "R" is written only after the report dialog closes, and only if
            ' nothing earlier in the Try threw.
            strTipo = "R"
            strActividad = "Reporte: Catálogo de clientes"
            Registra_seguridad()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clearing the boxes fires their TextChanged events, which filter the old view. Exhibe_grid
    ''' then reloads from the database into a new table whose view has no filter, so all rows show
    ''' until the next text or checkbox change.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        ' ********************************************************************
        ' Nuevo
        ' ********************************************************************

        txtRfc.Text = ""
        txtNombre.Text = ""
        modClaveRfc = ""

        Exhibe_grid()

        txtRfc.Focus()

    End Sub
End Class
