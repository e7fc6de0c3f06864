' Maintains two related SQL Server catalogs in one form: branch series from RfcSucSer, shown in
' dgvSuc, and branch/location/payment-type series from RfcSucSerLocPag, shown in dgvLoc. Selecting
' a branch row copies its values into the edit boxes, keeps its key in the sucursal field and
' reloads dgvLoc filtered to that branch. Selecting a location row fills the location combos and
' text boxes. The save and delete buttons call the write routines, record an audit entry through
' strTipo, strActividad and Registra_seguridad, then reload the grid they affect. Both loaders
' clear loadDgv while rebinding, so the SelectionChanged handlers ignore the selection changes
' that rebinding causes.
Imports System.Data.SqlClient

Public Class frmRfc_CatalogoSucLocSer
    'Series
    Dim cnnBDRFC As New SqlClient.SqlConnection
    Dim dapSeries As New SqlClient.SqlDataAdapter
    Dim dasSeries As New DataSet
    Dim cmdSeries As New SqlClient.SqlCommand
    Dim strSeries As String
    Dim davSeries As New DataView
    Dim datSeries As New DataTable
    'SucursalLocPag
    Dim dapSucLocPag As New SqlClient.SqlDataAdapter
    Dim dasSucLocPag As New DataSet
    Dim cmdSucLocPag As New SqlClient.SqlCommand
    Dim strSucLocPag As String
    Dim davSucLocPag As New DataView
    Dim datSucLocPag As New DataTable

    Dim claRegSeg As New claseRegistraSeguridad
    'Desplegar Mensaje 
    Dim intMensaje As Integer
    'Supervisar posición dentro del DataGrid 
    Dim intRenglon As Integer = -1
    Dim intCol As Integer = -1
    Dim intColAnt As Integer = -1
    Dim strColSort As String
    ''' <summary>
    ''' The key of the branch being edited. Every save and delete handler checks it with IsNumeric
    ''' before doing anything. It is emptied whenever the selection is cleared.
    ''' </summary>
    Dim sucursal As String
    Dim serie As String
    Dim descripcion As String
    Dim instanciaPdv As String
    Dim localizacion As String
    Dim tipo As String
    ''' <summary>
    ''' Gate for both SelectionChanged handlers. It is False while a grid is rebound or the form is
    ''' being reset, so ClearSelection and DataSource changes do not re-enter the handlers. Without
    ''' it, an empty dgvLoc selection would call CargaLocalizaciones, which clears the selection
    ''' again.
    ''' </summary>
    Dim loadDgv As Boolean = False

    Private Sub frmRfc_CatalogoSeries_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The branch grid and the location grid are filled before resizing, so ResizeGrid works on
        ' grids that already have their columns.
        Exhibe_grid()
        CargaLocalizaciones()

        BtnSucDel.Enabled = False
        TxtSucSer.Visible = False

        Dim mResizeForm As New claseResizeForm
        ' ResizeGrid takes no argument and is called right after mGrdView is pointed at each grid
        ' in turn. The assignment must therefore come before each call.
        mResizeForm.ResizeForm(Me, mWidht, mHeight)

        mGrdView = dgvSuc
        mResizeForm.ResizeGrid()

        mGrdView = dgvLoc
        mResizeForm.ResizeGrid()

        Me.CenterToScreen()
        'Obtiene logotipo
        Dim mLogo As New claseLogoSierra
        mLogo.clase_ExhibeLogo()
        ' Logo and icon failures are ignored, so the form keeps its designer image and icon.
        Try
            Me.PicLogo.Image = mLogo.clase_picLogo1c
        Catch ex As Exception

        End Try
        Try
            Me.Icon = mLogo.clase_icon
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the edit boxes from the fields. This is the reverse of how BtnSave_Click reads them.
    ''' </summary>
    Private Sub Asigna_campos()
        TxtSuc.Text = sucursal
        TxtSucSer.Text = serie
        TxtSucDes.Text = descripcion
        TxtSucPdv.Text = instanciaPdv
    End Sub

    Private Sub Exhibe_mensaje()
        ' Only codes 1 and 2 show a message; any other value shows nothing.
        Select Case intMensaje
            Case 1
                MessageBox.Show("Campo sin información", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 2
                MessageBox.Show("No se permite doble click", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
    End Sub

    Private Sub Exhibe_grid()
        Try
            loadDgv = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strSeries = "SELECT RfcSucSer_Cve, RfcSucSer_Des, RfcSucSer_Pdv " & _
                        "FROM RfcSucSer " & _
                        "ORDER BY RfcSucSer_Cve ASC"
            dapSeries = New SqlClient.SqlDataAdapter(strSeries, cnnBDRFC)
            dasSeries = New DataSet
            dapSeries.Fill(dasSeries, "Series")
            ' With no rows, DefaultView is still a valid empty view, so the grid binds with no
            ' data.
            If dasSeries IsNot Nothing Then
                davSeries = dasSeries.Tables("Series").DefaultView
            End If
            ' Unbinding first lets dgvFormat style the bare grid. The second call runs after
            ' binding, so the generated columns get their headers and widths.
            dgvSuc.DataSource = Nothing
            dgvFormat(dgvSuc)
            dgvSuc.DataSource = davSeries
            dgvFormat(dgvSuc)
        Catch ex As Exception
            MessageBox.Show("Error al exhibir DataGridView:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapSeries.Dispose()
            dasSeries.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        ' Set after the Finally block, so the handlers are re-enabled even when the load fails and
        ' shows its error message.
        loadDgv = True
    End Sub

    Sub CargaLocalizaciones(Optional ByVal suc As String = "")
        Try
            loadDgv = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strSucLocPag = "SELECT * FROM RfcSucSerLocPag "
            If Not String.IsNullOrEmpty(suc) Then
                strSucLocPag &= " WHERE RfcSucSerLocPag_SucId = @SucId "
            End If
            strSucLocPag &= " ORDER BY RfcSucSerLocPag_SucId ASC, RfcSucSerLocPag_LocId ASC, RfcSucSerLocPag_TipPago ASC;"
            dapSucLocPag = New SqlClient.SqlDataAdapter(strSucLocPag, cnnBDRFC)
            If Not String.IsNullOrEmpty(suc) Then
                dapSucLocPag.SelectCommand.Parameters.AddWithValue("@SucId", suc)
            End If
            dasSucLocPag = New DataSet
            dapSucLocPag.Fill(dasSucLocPag, "SucSerLocPag")
            If dasSucLocPag IsNot Nothing Then
                davSucLocPag = dasSucLocPag.Tables("SucSerLocPag").DefaultView
            End If
            dgvLoc.DataSource = Nothing
            dgvFormat(dgvLoc)
            dgvLoc.DataSource = davSucLocPag
            dgvFormat(dgvLoc)
        Catch ex As Exception
            MessageBox.Show("Error al exhibir DataGridView:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapSucLocPag.Dispose()
            dasSucLocPag.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        loadDgv = True
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSucSave.Click
        serie = TxtSucSer.Text.Trim()
        sucursal = TxtSuc.Text.Trim()
        descripcion = TxtSucDes.Text.Trim()
        instanciaPdv = TxtSucPdv.Text.Trim()

        ' A non-numeric or empty branch key makes the click do nothing, with no message. Only a
        ' True result from the write leads to the audit entry, the grid reload and the clearing of
        ' the boxes.
        If IsNumeric(sucursal) Then
            Dim response As Boolean = GrabaActualizaSerieSucursal(serie, sucursal, descripcion, instanciaPdv)

            If response = True Then
                'Registra Seguridad
                strTipo = "M"
                strActividad = "Modificación: Parámetros Sucursal " & sucursal & " Serie " & serie & " InstanciaPdv " & instanciaPdv

                ' Mid is 1-based, so this keeps at most the first 200 characters of the audit
                ' text.
                strActividad = Mid(strActividad, 1, 200).Trim
                Registra_seguridad()
                Exhibe_grid()
                CleanSucData()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Deletes by the sucursal field, which was set by the last branch row selected. The location
    ''' grid is unbound afterwards, so it stays empty until another branch is chosen.
    ''' </summary>
    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSucDel.Click
        If IsNumeric(sucursal) Then
            BorrarSerieSucursal(sucursal)
            'Registra Seguridad
            strTipo = "B"
            strActividad = "Baja: Elimina Sucursal: " & sucursal
            strActividad = Mid(strActividad, 1, 200).Trim
            Registra_seguridad()
            Exhibe_grid()
            CleanSucData()
            CleanLocData()
            dgvLoc.DataSource = Nothing
            TxtSuc.Focus()
        End If
    End Sub

    Sub CleanSucData()
        dgvSuc.ClearSelection()
        dgvLoc.ClearSelection()
        TxtSuc.Clear()
        TxtSucSer.Clear()
        TxtSucDes.Clear()
        TxtSucPdv.Clear()
    End Sub

    Sub CleanLocData()
        dgvLoc.ClearSelection()
        CboLoc.SelectedIndex = -1
        CboTip.SelectedIndex = -1
        TxbLocDes.Clear()
        TxbLocSerie.Clear()
    End Sub


    Private Sub BtnNewSuc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNewSuc.Click
        ' Clearing with loadDgv False keeps the handlers from reloading locations while the boxes
        ' are reset for a new branch.
        loadDgv = False
        CleanSucData()
        CleanLocData()
        dgvLoc.DataSource = Nothing
        TxtSuc.Focus()
        sucursal = String.Empty
        BtnSucDel.Enabled = False
        loadDgv = True
    End Sub

    ''' <summary>
    ''' Safe to call on a grid with or without bound columns; the column loop only has work to do
    ''' once data is bound. Rows alternate between GreenYellow and white.
    ''' </summary>
    Sub dgvFormat(ByVal dgv As DataGridView)
        Try
            dgv.ReadOnly = True
            dgv.AllowUserToAddRows = False
            dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgv.MultiSelect = False
            dgv.AllowUserToResizeColumns = True
            dgv.AllowUserToResizeRows = False
            dgv.AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.Single
            dgv.AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.Single
            dgv.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            dgv.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            dgv.RowTemplate.ReadOnly = True
            dgv.RowTemplate.Height = 20
            dgv.RowTemplate.Resizable = DataGridViewTriState.False
            dgv.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv.RowHeadersVisible = False
            dgv.RowHeadersWidth = "55"
            dgv.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            dgv.ColumnHeadersVisible = True

            'El siguiente código es para volver el color alternativo de la fila Blanco
            Dim defaultCellStyle2 As New DataGridViewCellStyle()
            defaultCellStyle2.BackColor = Color.White
            Dim alternatingCellStyle2 As DataGridViewCellStyle = defaultCellStyle2
            dgv.RowsDefaultCellStyle.BackColor = Color.GreenYellow
            dgv.AlternatingRowsDefaultCellStyle = alternatingCellStyle2
            For Each dgvc As DataGridViewColumn In dgv.Columns
                ' The two prefixes do not overlap: "rfcsucserlocpag_" has "l" where "rfcsucser_"
                ' has "_". Column names from either table are therefore stripped only once.
                If dgvc.Name.ToLower.StartsWith("rfcsucser_") Then
                    dgvc.HeaderText = dgvc.Name.Replace("RfcSucSer_", "")
                ElseIf dgvc.Name.ToLower.StartsWith("rfcsucserlocpag_") Then
                    dgvc.HeaderText = dgvc.Name.Replace("RfcSucSerLocPag_", "")
                End If
                ' Widths are matched on the short names before they are renamed, and centering is
                ' matched on the new names afterwards, so the order of these checks matters. For
                ' example, RfcSucSer_Cve becomes Cve, gets width 70, is renamed Sucursal and is
                ' then centered.
                If dgvc.HeaderText.ToLower = "cve" Then dgvc.Width = 70
                If dgvc.HeaderText.ToLower = "des" Then dgvc.Width = 198
                If dgvc.HeaderText.ToLower = "pdv" Then dgvc.Width = 238
                If dgvc.HeaderText.ToLower = "cve" Then dgvc.HeaderText = "Sucursal"
                If dgvc.HeaderText.ToLower = "des" Then dgvc.HeaderText = "Descripcion"
                If dgvc.HeaderText.ToLower = "pdv" Then dgvc.HeaderText = "Instancia BdPdv"
                'SUCLOCPAG
                If dgvc.HeaderText.ToLower = "id" Then dgvc.Visible = False
                If dgvc.HeaderText.ToLower = "sucid" Then dgvc.Width = 70
                If dgvc.HeaderText.ToLower = "locid" Then dgvc.Width = 30
                If dgvc.HeaderText.ToLower = "locdes" Then dgvc.Width = 198
                If dgvc.HeaderText.ToLower = "tippago" Then dgvc.Width = 30
                If dgvc.HeaderText.ToLower = "ser" Then dgvc.Width = 178
                If dgvc.HeaderText.ToLower = "id" Then dgvc.Visible = False
                If dgvc.HeaderText.ToLower = "sucid" Then dgvc.HeaderText = "Sucursal"
                If dgvc.HeaderText.ToLower = "locid" Then dgvc.HeaderText = "Loc"
                If dgvc.HeaderText.ToLower = "locdes" Then dgvc.HeaderText = "Descripcion"
                If dgvc.HeaderText.ToLower = "tippago" Then dgvc.HeaderText = "Pago"
                If dgvc.HeaderText.ToLower = "ser" Then dgvc.HeaderText = "Serie"

                'centrado de texto en columna
                If dgvc.HeaderText.ToLower = "sucursal" Then
                    dgvc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If
                If dgvc.HeaderText.ToLower = "loc" Then
                    dgvc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If
                If dgvc.HeaderText.ToLower = "pago" Then
                    dgvc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If

            Next

            dgv.ClearSelection()
            dgv.Refresh()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub dgvSuc_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvSuc.SelectionChanged
        If Not loadDgv Then Exit Sub

        ' An empty selection shows every location row, unfiltered, and forgets the branch key.
        If dgvSuc.SelectedRows.Count = 0 Then
            TxtSuc.Clear()
            TxtSucDes.Clear()
            TxtSucPdv.Clear()
            CargaLocalizaciones()
            BtnSucDel.Enabled = False
            sucursal = String.Empty
        Else
            Try
                ' Cells 0–2 follow the SELECT order: Cve, Des, Pdv. Convert.ToString turns a
                ' database null into an empty string.
                TxtSuc.Text = Convert.ToString(dgvSuc.SelectedRows.Item(0).Cells(0).Value)
                TxtSucDes.Text = Convert.ToString(dgvSuc.SelectedRows.Item(0).Cells(1).Value)
                TxtSucPdv.Text = Convert.ToString(dgvSuc.SelectedRows.Item(0).Cells(2).Value)
                sucursal = TxtSuc.Text.Trim()
                BtnSucDel.Enabled = True
                ' Any error here is swallowed. The fields can then stay
                ' partly filled.
                CargaLocalizaciones(TxtSuc.Text)
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Clears only the location inputs so a new location row can be entered for the current branch.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        loadDgv = False
        CleanLocData()
        CboLoc.Focus()
        loadDgv = True
    End Sub

    Private Sub BtnLocSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLocSave.Click
        If IsNumeric(sucursal) Then
            Dim suc As String = sucursal
            ' The combo indexes are saved as the location and payment codes, so item positions
            ' must match the stored codes. With nothing chosen, SelectedIndex is -1 and that value
            ' is what gets passed.
            Dim loc As Integer = CboLoc.SelectedIndex
            Dim tipPago As Integer = CboTip.SelectedIndex
            Dim ser As String = TxbLocSerie.Text.Trim()
            Dim desc As String = TxbLocDes.Text.Trim()
            Dim response As Boolean = False

            ' Index 0 is "0 - Todas", so the same serie is written to locations 1 through 9. The
            ' audit entry is made and the grid reloads only if every one of those writes
            ' succeeds.
            If (loc = 0) Then
                response = True
                For x As Integer = 1 To 9
                    If Not GrabaActualizaSucLocPagSerie(ser, suc, x, tipPago, desc) Then response = False
                Next
            Else
                response = GrabaActualizaSucLocPagSerie(ser, suc, loc, tipPago, desc)
            End If

            If response = True Then
                'Registra Seguridad
                strTipo = "M"
                ' Example: branch 12, location 3, payment 1 and serie A give "Modificación:
                ' Parámetros Sucursal 12 Localizacion 3 Pago 1 Serie A Descripcion …", cut to 200
                ' characters.
                strActividad = "Modificación: Parámetros Sucursal " & suc & " Localizacion " & loc & " Pago " & tipPago & " Serie " & ser & " Descripcion " & desc
                strActividad = Mid(strActividad, 1, 200).Trim
                Registra_seguridad()
                CargaLocalizaciones(TxtSuc.Text)
                CleanLocData()
            End If
        End If
    End Sub

    Private Sub BtnLocDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLocDel.Click
        ' The guard and the key deleted both use sucursal.
        If IsNumeric(sucursal) Then
            Dim suc As String = sucursal
            Dim loc As Integer = CboLoc.SelectedIndex
            Dim tipPago As Integer = CboTip.SelectedIndex
            Dim ser As String = TxbLocSerie.Text.Trim()
            Dim desc As String = TxbLocDes.Text.Trim()

            ' Unlike the saves, no result is checked here, so the audit entry and the reload
            ' always follow the call.
            BorrarSucLocPagSerie(suc, loc, tipPago)

            strTipo = "B"
            strActividad = "Baja: Elimina Sucursal: " & suc & " Localizacion " & loc & " Pago " & tipPago & " Serie " & ser & " Descripcion " & desc

            strActividad = Mid(strActividad, 1, 200).Trim
            Registra_seguridad()
            ' The reload uses the same branch key, so the grid stays filtered to that branch.
            CargaLocalizaciones(suc)
            CleanLocData()
            CboLoc.Focus()
        End If

    End Sub

    Private Sub dgvLoc_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvLoc.SelectionChanged
        If Not loadDgv Then Exit Sub

        If dgvLoc.SelectedRows.Count = 0 Then
            TxbLocSerie.Clear()
            TxbLocDes.Clear()
            CboLoc.SelectedIndex = -1
            CboTip.SelectedIndex = -1
            ' With sucursal empty, this reloads every location row.
            CargaLocalizaciones(sucursal)
            BtnLocDel.Enabled = False
        Else
            Try
                ' When the branch box is empty, as when all locations are listed, the branch comes
                ' from the row's cell 1. Later saves and deletes then act on that row's branch.
                sucursal = TxtSuc.Text.Trim()
                If String.IsNullOrEmpty(sucursal) Then
                    sucursal = dgvLoc.SelectedRows.Item(0).Cells(1).Value
                End If

                ' Cells are read by position, so this depends on the column order that SELECT *
                ' returns. The stored location and payment codes are used directly as combo
                ' indexes.
                CboLoc.SelectedIndex = dgvLoc.SelectedRows.Item(0).Cells(2).Value
                CboTip.SelectedIndex = dgvLoc.SelectedRows.Item(0).Cells(3).Value
                TxbLocSerie.Text = dgvLoc.SelectedRows.Item(0).Cells(4).Value
                TxbLocDes.Text = dgvLoc.SelectedRows.Item(0).Cells(5).Value
                BtnLocDel.Enabled = True
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Resets both panels and lists all locations unfiltered with no branch chosen.
    ''' CargaLocalizaciones sets loadDgv True again at its end.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        loadDgv = False
        dgvSuc.ClearSelection()
        dgvLoc.ClearSelection()
        CleanSucData()
        CleanLocData()
        CargaLocalizaciones()
        CboLoc.Focus()
        BtnLocDel.Enabled = False
        sucursal = String.Empty
        BtnSucDel.Enabled = False
        loadDgv = True
    End Sub

End Class
