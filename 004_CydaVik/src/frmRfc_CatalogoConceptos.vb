''' <summary>
''' Shows rows of the RfcConceptos table in a grid, lets the user pick one, and returns its key
''' through the shared modClaveConcepto before closing. Load sets the query and calls Exhibe_grid,
''' which fills a fresh DataSet, binds the grid and keeps the table's DefaultView in davConceptos.
''' The checkbox swaps the query and reloads. Double-click and Insertar read the chosen row from
''' davConceptos by the grid's current row index. Printing hands that view to a report form through
''' shared fields and then logs a security entry.
''' </summary>
Public Class frmRfc_CatalogoConceptos
    Dim cnnBDRFC As New SqlClient.SqlConnection
    Dim dapConceptos As New SqlClient.SqlDataAdapter()
    Dim dasConceptos As New DataSet
    Dim cmdConceptos As New SqlClient.SqlCommand
    Dim strConceptos As String
    Dim davConceptos As New DataView
    Dim datConceptos As New DataTable
    Dim claRegSeg As New claseRegistraSeguridad
    Dim intMensaje As Integer
    Dim intRenglon As Integer = -1
    Dim intCol As Integer = -1, intColAnt As Integer = -1
    Dim strColSort As String         'Nombre de la colummna


    Private Sub frmRfc_CatalogoConceptos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cleared so a key from an earlier pick is not handed back if the form closes without a
        ' selection.
        modClaveConcepto = ""
        strConceptos = "SELECT * FROM RfcConceptos "
        Exhibe_grid()
        Tool_tips()
        'Acomoda los controles en la pantalla
        Dim objResize As New claseResizeForm

        objResize.ResizeForm(Me, mWidht, mHeight)

        ' ResizeGrid takes no argument, so the grid must be placed in the shared mGrd before the
        ' call.
        mGrd = grdConceptos
        objResize.ResizeGrid()

        CenterToScreen()

        'Exhibe logo
        Dim objlogo As New claseLogoSierra


        objlogo.clase_ExhibeLogo()

        ' The logo and the icon are each in their own Try, so a failure leaves that default in
        ' place without stopping Load.
        Try
            PicLogo.Image = objlogo.clase_picLogo1c
        Catch eLogo As Exception
        End Try

        Try
            Me.Icon = objlogo.clase_icon
        Catch eLogo As Exception
        End Try


        modStrSort = ""

    End Sub

    Private Sub grdConceptos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdConceptos.Click
        If grdConceptos.CurrentRowIndex <> -1 Then
            ' Highlights the whole current row, the one that double-click or Insertar will read.
            grdConceptos.Select(grdConceptos.CurrentRowIndex)
        End If
    End Sub

    Private Sub grdConceptos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdConceptos.DoubleClick
        If grdConceptos.CurrentRowIndex <> -1 Then
            Asigna_campos()
            ' Closing right after the assignment lets the caller read modClaveConcepto.
            Me.Close()
        End If
    End Sub

    Private Sub Inactivar_campos()
        grdConceptos.Enabled = False

        InsertarToolStripButton.Enabled = False
        ImprimirToolStripButton.Enabled = False


    End Sub

    Private Sub Asigna_campos()
        ' The grid is bound to the table, whose DefaultView is also davConceptos, so a column sort
        ' in the grid reorders this same view and the row index still points at the row on screen.
        modClaveConcepto = davConceptos.Item(grdConceptos.CurrentRowIndex).Item("RfcConceptos_ClaveConcepto").ToString.Trim
    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdConceptos, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub

    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                MessageBox.Show("Campo sin información", "Error!", MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)

            Case 2
                MessageBox.Show("No se permite doble click", "Error!", MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)


        End Select
    End Sub

    Private Sub Exhibe_grid()
        Try

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            dapConceptos = New SqlClient.SqlDataAdapter(strConceptos, cnnBDRFC)

            dasConceptos = New DataSet()
            dapConceptos.Fill(dasConceptos, "RfcConceptos")
            If Not dasConceptos Is Nothing Then
                grdConceptos.DataSource = dasConceptos.Tables("RfcConceptos")
                ' Each reload rebinds the grid, so this check keeps the style from being added a
                ' second time.
                If Not grdConceptos.TableStyles.Contains(Me.DataGridTableStyle1) Then grdConceptos.TableStyles.Add(Me.DataGridTableStyle1)

                Me.davConceptos = Me.dasConceptos.Tables("RfcConceptos").DefaultView

            End If

        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapConceptos.Dispose()
            dasConceptos.Dispose()

            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        ' This is outside the Try, so if a reload fails it shows the count of the view captured
        ' earlier.
        lblReg.Text = davConceptos.Count.ToString

    End Sub

    Private Sub chkVal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkVal.CheckedChanged
        Dim blnTabla As Boolean = True

        Select Case chkVal.Checked
            Case Is = Not blnTabla
                strConceptos = "SELECT * FROM RfcConceptos "
                Exhibe_grid()
            Case blnTabla
                ' Checked narrows the grid to rows missing either SAT field. For example, a row
                ' with CveSat set but UNiSat NULL still appears.
                strConceptos = "SELECT * FROM RfcConceptos WHERE RfcConceptos_CveSat IS NULL OR RfcConceptos_UNiSat IS NULL"
                Exhibe_grid()

        End Select
    End Sub

    Private Sub InsertarToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click
        Try
            ' With no row selected, the index is -1 and the lookup throws. The empty Catch then
            ' leaves the form open and the key unchanged.
            Asigna_campos()
            Me.Close()

        Catch ex As Exception
        End Try
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Try
            ' The report gets the current view, so it follows the filter and sort shown in the
            ' grid.
            modDataView = Me.davConceptos
            modRep = 2
            Dim frmConf As New frmRfc_ImpReportes
            frmConf.ShowDialog()

            frmConf.Dispose()

            ' These are set only after the report dialog closes; if anything above throws, the
            ' error is shown and no security entry is logged.
            strTipo = "R"
            strActividad = "Reporte: Catálogo de conceptos"
            Registra_seguridad()

        Catch ex As Exception
            MessageBox.Show("Error al imprimir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
