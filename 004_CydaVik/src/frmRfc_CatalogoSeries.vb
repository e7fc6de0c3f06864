' Shows the RfcSucSer table in a grid and lets the user edit, save or delete branch series rows.
' Clicking a row copies its four values into the text boxes and into the shared fields. Save and
' delete pass those fields to GrabaActualizaSerieSucursal or BorrarSerieSucursal, log the change
' through Registra_seguridad, and then reload the grid with Exhibe_grid. Exhibe_grid must run
' before any row click, because the click reads from davSeries, which only that method fills.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Public Class frmRfc_CatalogoSeries

    Dim cnnBDRFC As New SqlConnection
    Dim dapSeries As New SqlDataAdapter
    Dim dasSeries As New DataSet
    Dim cmdSeries As New SqlCommand
    Dim strSeries As String
    ''' <summary>
    ''' The grid binds to this table's default view, so a grid row index also addresses the same row
    ''' here, even after the user sorts by clicking a column.
    ''' </summary>
    Dim davSeries As New DataView
    Dim datSeries As New DataTable
    Dim claRegSeg As New claseRegistraSeguridad
    Dim intMensaje As Integer
    Dim intRenglon As Integer = -1
    Dim intCol As Integer = -1
    Dim intColAnt As Integer = -1
    Dim strColSort As String

    ''' <summary>
    ''' Holds the current selection, set either by a row click or by a save; delete reads sucursal
    ''' from here, not from the text box.
    ''' </summary>
    Dim sucursal As String
    Dim serie As String
    Dim descripcion As String
    Dim instanciaPdv As String

    Private Sub frmRfc_CatalogoSeries_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Exhibe_grid()
        Tool_tips()
        BtnDel.Enabled = False
        Dim logo As claseLogoSierra

        Dim frm As New claseResizeForm

        frm.ResizeForm(Me, mWidht, mHeight)

        mGrd = Me.grdSeries

        frm.ResizeGrid()

        Me.CenterToScreen()

        logo = New claseLogoSierra
        logo.clase_ExhibeLogo()
        ' Errors are swallowed so that a missing logo or icon does not stop the form from opening.
        Try
            PicLogo.Image = logo.clase_picLogo1c
        Catch ex As Exception

        End Try
        Try
            Me.Icon = logo.clase_icon
        Catch ex As Exception

        End Try

    End Sub
    Private Sub grdSeries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSeries.Click
        ' CurrentRowIndex is -1 when the grid has no current row, and in that case delete stays
        ' disabled.
        If grdSeries.CurrentRowIndex <> -1 Then
            grdSeries.Select(grdSeries.CurrentRowIndex)
            Asigna_campos()
            BtnDel.Enabled = True
        Else
            BtnDel.Enabled = False
        End If
    End Sub
    Private Sub Inactivar_campos()
        grdSeries.Enabled = False
    End Sub
    Private Sub Asigna_campos()
        sucursal = davSeries.Item(grdSeries.CurrentRowIndex)("RfcSucSer_Cve").ToString.Trim
        serie = davSeries.Item(grdSeries.CurrentRowIndex)("RfcSucSer_Ser").ToString.Trim
        descripcion = davSeries.Item(grdSeries.CurrentRowIndex)("RfcSucSer_Des").ToString.Trim
        instanciaPdv = davSeries.Item(grdSeries.CurrentRowIndex)("RfcSucSer_Pdv").ToString.Trim

        TxtSuc.Text = sucursal
        TxtSer.Text = serie
        TxtDes.Text = descripcion
        TxtPdv.Text = instanciaPdv
    End Sub
    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdSeries, "Doble click en registro para insertar" & _
                                        Chr(13) & "Click en columna para ordenar")
    End Sub
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                MessageBox.Show("Campo sin información", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("No se permite doble click", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub
    Private Sub Exhibe_grid()

        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            ' Every call reloads the whole table, ordered by branch key ascending.
            strSeries = "SELECT * FROM RfcSucSer ORDER BY RfcSucSer_Cve ASC"
            dapSeries = New SqlDataAdapter(strSeries, cnnBDRFC)

            dasSeries = New DataSet
            dapSeries.Fill(dasSeries, "RfcSeries")

            If dasSeries IsNot Nothing Then
                grdSeries.DataSource = dasSeries.Tables("RfcSeries")
                ' The check keeps the style from being added again when save or delete reloads the
                ' grid.
                If Not grdSeries.TableStyles.Contains(Me.DataGridTableStyle1) Then grdSeries.TableStyles.Add(Me.DataGridTableStyle1)
                davSeries = dasSeries.Tables("RfcSeries").DefaultView
            End If

        Catch ex As Exception

            MessageBox.Show("Error al exhibir grid:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            ' The adapter and DataSet are disposed while the grid stays bound to the filled table.
            dapSeries.Dispose()
            dasSeries.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()

        End Try

    End Sub
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        serie = TxtSer.Text.Trim
        sucursal = TxtSuc.Text.Trim
        descripcion = TxtDes.Text.Trim
        instanciaPdv = TxtPdv.Text.Trim

        ' Only a numeric branch key is saved: "12" passes, while "A1" or an empty box does nothing
        ' and shows no message.
        If IsNumeric(sucursal) Then

            If GrabaActualizaSerieSucursal(serie, sucursal, descripcion, instanciaPdv) Then

                strTipo = "M"
                strActividad = "Modificación: Parámetros Sucursal " + sucursal + " Serie " + serie + " InstanciaPdv " + instanciaPdv
                ' Mid keeps at most the first 200 characters of the log text.
                strActividad = Mid(strActividad, 1, 200).Trim
                Registra_seguridad()

                Exhibe_grid()
                ' After the reload, the first row is selected and the edit boxes are cleared.
                grdSeries.Select(0)
                TxtSuc.Clear()
                TxtSer.Clear()
                TxtDes.Clear()
                TxtPdv.Clear()
            End If

        End If

    End Sub

    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDel.Click
        ' Deletes by the branch key from the last row click or save, so edits typed into TxtSuc
        ' since then are not used.
        If IsNumeric(sucursal) Then

            BorrarSerieSucursal(sucursal)

            strTipo = "B"
            strActividad = "Baja: Elimina Sucursal " & sucursal
            strActividad = Mid(strActividad, 1, 200).Trim
            Registra_seguridad()

            Exhibe_grid()

        End If

    End Sub


End Class
