' Lookup dialog over the RfcEve table: on load it reads every row into a grid, narrows the rows to
' descriptions starting with the typed text as the user types, and on a double-click or the Insert
' button copies the chosen row's RfcEve_Cve into mEve and closes. The form's view, davConceptos,
' is the shared state: Exhibe_grid creates it, Ejecuta_Proceso filters it, and Asigna_campos reads
' the selected row from it.
Imports System.Data.sqlClient
Imports System.Windows.Forms
Public Class frmRfc_ConsultarEventos
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Dim cnnBDRFC As New SqlConnection
    Dim dapConceptos As New SqlDataAdapter
    Dim dasConceptos As New DataSet
    Dim cmdConceptos As New SqlCommand
    Dim strConceptos As String
    Dim davConceptos As New DataView
    Dim datConceptos As New DataTable
    Dim claRegSeg As New claseRegistraSeguridad
    Dim intMensaje As Integer
    Dim intRenglon As Integer = -1
    Dim intCol As Integer = -1
    Dim intColAnt As Integer = -1
    Dim strColSort As String
    Dim strFiltro As String


#End Region

    Private Sub frmRfc_CatalogoConceptos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' mEve is cleared first, so a caller sees an empty key unless a row is actually picked.
        mEve = ""
        strConceptos = "SELECT * FROM RfcEve "
        Exhibe_grid()
        Tool_tips()
        Dim objclaseLogoSierra As claseLogoSierra
        Dim objClaseResizeForm As New claseResizeForm
        'asigna tamaño original y recupera el tamaño en cada resize
        objClaseResizeForm.ResizeForm(Me, mWidht, mHeight)
        ' The grid is placed in mGrd before ResizeGrid runs, since ResizeGrid takes no argument.
        mGrd = grdConceptos
        'Llama a subrutina para redimensionar el grid
        objClaseResizeForm.ResizeGrid()
        CenterToScreen()

        '--Asigna logos a la forma--
        objclaseLogoSierra = New claseLogoSierra
        objclaseLogoSierra.clase_ExhibeLogo()
        ' Logo and icon failures are swallowed so the form still opens without them.
        Try
            Me.PicLogo.Image = objclaseLogoSierra.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = objclaseLogoSierra.clase_icon
        Catch ex As Exception
        End Try

        modStrSort = ""
    End Sub
    Private Sub grdConceptos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdConceptos.Click
        ' CurrentRowIndex is -1 when there is no current row, so the empty grid is skipped.
        If grdConceptos.CurrentRowIndex <> -1 Then
            grdConceptos.Select(grdConceptos.CurrentRowIndex)
        End If
    End Sub
    Private Sub grdConceptos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdConceptos.DoubleClick
        If grdConceptos.CurrentRowIndex <> -1 Then
            Asigna_campos()
            Me.Close()
        End If
    End Sub
    Private Sub Inactivar_campos()
        grdConceptos.Enabled = False
    End Sub
    Private Sub Asigna_campos()
        ' The row is read from the filtered view, so the index follows what the grid shows, not
        ' the raw table.
        mEve = davConceptos.Item(grdConceptos.CurrentRowIndex).Item("RfcEve_Cve").ToString.Trim
    End Sub
    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdConceptos, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub
    Private Sub Exhibe_mensaje()
        ' Codes 1 and 2 show a warning; any other value shows nothing.
        Select Case intMensaje
            Case 1
                '--Campo vacio--
                MessageBox.Show("Campo sin información", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 2
                '--error en renglon--
                MessageBox.Show("No se permite doble click", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub
    Private Sub Exhibe_grid()
        '--Try para capturar cualquier error en la sección--
        Try
            ' Opens the connection, fills a single table, binds it, keeps its DefaultView for
            ' filtering, and always closes the connection in Finally.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            dapConceptos = New SqlDataAdapter(strConceptos, cnnBDRFC)
            dasConceptos = New DataSet
            dapConceptos.Fill(dasConceptos, "RfcConceptos")
            If (Not dasConceptos Is Nothing) Then
                grdConceptos.DataSource = dasConceptos.Tables("RfcConceptos")
                ' Guarded so a repeat call does not add the same table style twice.
                If Not grdConceptos.TableStyles.Contains(DataGridTableStyle1) Then grdConceptos.TableStyles.Add(DataGridTableStyle1)
                davConceptos = dasConceptos.Tables("RfcConceptos").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapConceptos.Dispose()
            dasConceptos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        lblReg.Text = davConceptos.Count.ToString
    End Sub
    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        Procesa_grid()
    End Sub
    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        grdConceptos.DataSource = davConceptos
        lblReg.Text = davConceptos.Count.ToString
    End Sub
    Private Sub Ejecuta_Proceso()
        ' Builds a prefix match, e.g. typing ab gives (RfcEve_Des LIKE 'ab*'); the appended *
        ' means PreparaStr never gets an empty value here.
        strFiltro = "(RfcEve_Des LIKE " & PreparaStr(EscapaLike(txtNombre.Text) & "*") & ")"
        davConceptos.RowFilter = strFiltro
        ' A copy of the active filter is kept in modStrFiltro.
        modStrFiltro = strFiltro
    End Sub
    ''' <summary>
    ''' Whitespace-only input becomes the literal NULL; otherwise quotes are doubled and the value
    ''' is trimmed and quoted, e.g. ab'c becomes 'ab''c'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"
        End If
    End Function
    Private Sub InsertarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click
        ' If there is no current row, Asigna_campos throws, the error is ignored, and the form
        ' stays open.
        Try
            Asigna_campos()
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub
End Class
