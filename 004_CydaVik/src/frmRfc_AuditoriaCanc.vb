''' <summary>
''' Shows cancellation records for invoices in a read-only grid. On load, LoadData runs one query
''' that joins cancellations to their invoices, fills the form-level table and binds it to
''' dgvCancelaciones, calling dgvFormat once before and once after binding. dgvFormat renames, sizes
''' and aligns columns only when their names carry certain prefixes or short names. None of this
''' query's aliases, such as fecha_canc or uuid_rel, match those names, so for this data only the
''' general grid settings take effect.
''' </summary>
Public Class frmRfc_AuditoriaCanc
    ''' <summary>
    ''' Replaced by a new table on each LoadData call, so the grid never mixes rows from two loads.
    ''' </summary>
    Dim dtCanc As New DataTable

    Private Sub frmRfc_AuditoriaCanc_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

    ''' <summary>
    ''' Public, so it can be called again to refresh the grid after the form has loaded.
    ''' </summary>
    Public Sub LoadData()
        ' Invoices are matched on both folio and serie. The WHERE tests a RfcFacturas column, so a
        ' cancellation with no matching invoice has NULL there and is dropped. Only cancellations
        ' of type 'Z' invoices appear, sorted by cancellation date and then folio.
        Dim strsqlCanc As String = _
            "SELECT   RfcCanc.RfcCanc_FechaCancelacion AS fecha_canc, " & _
            "  RfcCanc.RfcCanc_Serie AS serie_fac, " & _
            "  RfcCanc.RfcCanc_Factura AS folio_fac, " & _
            "  RfcCanc.RfcCanc_Uuid AS uuid_fac, " & _
            "  RfcFacturas.RfcFacturas_Sfg AS global_fac, " & _
            "  RfcFacturas.RfcFacturas_StatusFac AS estado_fac, " & _
            "  RfcCanc.RfcCanc_Motivo AS motivo, " & _
            "  RfcCanc.RfcCanc_SerieRelacionada AS serie_rel, " & _
            "  RfcCanc.RfcCanc_FacturaRelacionada AS folio_rel, " & _
            "  RfcCanc.RfcCanc_UuidRelacionada AS uuid_rel, " & _
            "  RfcCanc.RfcCanc_Status AS estado, " & _
            "  RfcCanc.RfcCanc_StatusUUID AS estado_uuid, " & _
            "  RfcCanc.RfcCanc_EnvioPac AS envio, " & _
            "  RfcCanc.RfcCanc_RespPac AS respuesta " & _
            "FROM   dbo.RfcCanc " & _
            "  LEFT JOIN dbo.RfcFacturas ON RfcCanc.RfcCanc_Factura = RfcFacturas.RfcFacturas_Factura " & _
            "  AND RfcCanc.RfcCanc_Serie = RfcFacturas.RfcFacturas_FeSer " & _
            "WHERE   RfcFacturas.RfcFacturas_Tip = 'Z' " & _
            "ORDER BY   fecha_canc ASC, folio_fac ASC; "
        ' The table is created before the Try, so a failed query still leaves a table to bind,
        ' holding no rows or only those read before the error.
        dtCanc = New DataTable
        Try
            Using cnn As New SqlClient.SqlConnection(modstrcnnBDRFC)
                Using cmd As New SqlClient.SqlCommand(strsqlCanc, cnn)
                    cmd.CommandType = CommandType.Text
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill opens and closes the connection itself, and the Using blocks
                        ' dispose the command and connection even when Fill throws.
                        da.Fill(dtCanc)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' After the message, execution falls through to the binding below, so the grid is
            ' still reset.
            MessageBox.Show("No se pudieron cargar las cancelaciones: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        dgvCancelaciones.DataSource = Nothing
        dgvFormat(dgvCancelaciones)
        dgvCancelaciones.DataSource = dtCanc
        ' Columns exist only after binding, so this second call is the one that reaches the
        ' per-column rules.
        dgvFormat(dgvCancelaciones)
    End Sub

    Sub dgvFormat(ByVal dgv As DataGridView)
        ' Any exception here is swallowed, leaving the grid styled only up to the failing step.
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
            ' The string is converted to an Integer, and it has no visible effect while row
            ' headers are hidden.
            dgv.RowHeadersWidth = "55"

            dgv.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            dgv.ColumnHeadersVisible = True

            Dim defaultCellStyle1 As System.Windows.Forms.DataGridViewCellStyle
            defaultCellStyle1 = New System.Windows.Forms.DataGridViewCellStyle
            defaultCellStyle1.BackColor = Color.White
            ' This variable refers to the same style object, so alternating rows are white while
            ' the others stay GreenYellow.
            Dim alternatingRowsDefaultCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = defaultCellStyle1
            dgv.RowsDefaultCellStyle.BackColor = Color.GreenYellow
            dgv.AlternatingRowsDefaultCellStyle = alternatingRowsDefaultCellStyle1
            ' Order matters here. Widths are set while headers still hold the short names, then
            ' the headers are renamed, and alignment is tested on the new names. For example,
            ' RfcSucSer_Cve becomes Cve, gets width 70, is renamed Sucursal and is then centered.
            For Each dgc As DataGridViewColumn In dgv.Columns
                If dgc.Name.ToLower.StartsWith("rfcsucser_") Then
                    ' StartsWith is checked in lower case but Replace is case-sensitive, so a name
                    ' with a differently cased prefix passes the test and keeps its prefix.
                    dgc.HeaderText = dgc.Name.Replace("RfcSucSer_", "")
                ElseIf dgc.Name.ToLower.StartsWith("rfcsucserlocpag_") Then
                    dgc.HeaderText = dgc.Name.Replace("RfcSucSerLocPag_", "")
                End If
                If dgc.HeaderText.ToLower = ("cve") Then
                    dgc.Width = 70
                End If
                If dgc.HeaderText.ToLower = ("des") Then
                    dgc.Width = 198
                End If
                If dgc.HeaderText.ToLower = ("pdv") Then
                    dgc.Width = 238
                End If
                If dgc.HeaderText.ToLower = ("cve") Then
                    dgc.HeaderText = "Sucursal"
                End If
                If dgc.HeaderText.ToLower = ("des") Then
                    dgc.HeaderText = "Descripcion"
                End If
                If dgc.HeaderText.ToLower = ("pdv") Then
                    dgc.HeaderText = "Instancia BdPdv"
                End If

                If dgc.HeaderText.ToLower = ("id") Then
                    dgc.Visible = False
                End If
                If dgc.HeaderText.ToLower = ("sucid") Then
                    dgc.Width = 70
                End If
                If dgc.HeaderText.ToLower = ("locid") Then
                    dgc.Width = 30
                End If
                If dgc.HeaderText.ToLower = ("locdes") Then
                    dgc.Width = 198
                End If
                If dgc.HeaderText.ToLower = ("tippago") Then
                    dgc.Width = 30
                End If
                If dgc.HeaderText.ToLower = ("ser") Then
                    dgc.Width = 178
                End If
                If dgc.HeaderText.ToLower = ("id") Then
                    dgc.Visible = False
                End If
                If dgc.HeaderText.ToLower = ("sucid") Then
                    dgc.HeaderText = "Sucursal"
                End If
                If dgc.HeaderText.ToLower = ("locid") Then
                    dgc.HeaderText = "Loc"
                End If
                If dgc.HeaderText.ToLower = ("locdes") Then
                    dgc.HeaderText = "Descripcion"
                End If
                If dgc.HeaderText.ToLower = ("tippago") Then
                    dgc.HeaderText = "Pago"
                End If
                If dgc.HeaderText.ToLower = ("ser") Then
                    dgc.HeaderText = "Serie"
                End If

                If dgc.HeaderText.ToLower = ("sucursal") Then
                    dgc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If
                If dgc.HeaderText.ToLower = ("loc") Then
                    dgc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If
                If dgc.HeaderText.ToLower = ("pago") Then
                    dgc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If
            Next
            ' Clears the row selection that binding sets, so no row appears selected when the form
            ' opens.
            dgv.ClearSelection()
            dgv.Refresh()

        Catch ex As Exception
        End Try
    End Sub

End Class
