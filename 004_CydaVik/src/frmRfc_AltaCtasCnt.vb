' Maintains the RfcCntMp table, where rows with Pag 1 to 5 hold fixed accounting settings (income
' and tax accounts, a description, an RFC and name, a policy description) and rows above 90 hold
' one account per payment method. Fill_Data loads the whole table, puts the fixed rows into their
' text boxes and shows only the payment-method rows in the grid. The grid and the payment-method
' combo select each other, guarded by mCargando so that neither handler re-enters the other. Saves
' run every upsert in one transaction, then write an audit line built by GetDiff from the orig*
' snapshots before Fill_Data reloads them.
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms

Public Class frmRfc_AltaCtasCnt
    ''' <summary>
    ''' Full, unfiltered copy of RfcCntMp, so fixed rows and payment-method rows can both be looked
    ''' up with Select.
    ''' </summary>
    Private dtCuentas As DataTable
    ''' <summary>
    ''' View over dtCuentas with the filter "RfcCntMp_Pag &gt; 90", so the grid shows payment-method
    ''' rows only.
    ''' </summary>
    Private bsCuentas As BindingSource
    ''' <summary>
    ''' Values as last loaded from the database; GetDiff compares the text boxes against these, and
    ''' Fill_Data or CargarCuentaMetodoPago resets them.
    ''' </summary>
    Private origTxtIngCta As String = ""
    Private origTxtIngNombre As String = ""
    Private origTxtImpCta As String = ""
    Private origTxtImpNombre As String = ""
    Private origTxtDes As String = ""
    Private origTxtRfc As String = ""
    Private origTxtNombre As String = ""
    Private origTxtDesPol As String = ""
    Private origTxtCta As String = ""
    Private origTxtCtaNombre As String = ""
    ''' <summary>
    ''' Set while code changes the grid or combo selection, so the two
    ''' SelectionChanged/SelectedIndexChanged handlers ignore the events this causes instead of
    ''' calling each other.
    ''' </summary>
    Private mCargando As Boolean = False

    Private Sub frmRfc_AltaCtasCnt_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Data is bound before the grid options are set; dgvFormat, called from Fill_Data, sets
        ' most of them as well.
        Call Fill_Data()

        dgvCuentas.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvCuentas.MultiSelect = False
        dgvCuentas.ReadOnly = True
        btnCreateCntPol.Visible = False
    End Sub

    ''' <summary>
    ''' Returns dtCuentas; if the query fails the error is reported and the table is returned empty
    ''' or partly filled.
    ''' </summary>
    Function Fill_Data() As DataTable
        dtCuentas = New DataTable
        Try
            'LEE INFORMACION
            Dim strCom As String =
                    "SELECT * " &
                    "FROM RfcCntMp " &
                    "ORDER BY RfcCntMp_Pag ASC;"
            Using Cn As New SqlConnection(modstrcnnBDRFC)
                Using Cmd As New SqlCommand(strCom, Cn)
                    Cmd.CommandType = CommandType.Text
                    Using da As New SqlDataAdapter(Cmd)
                        da.Fill(dtCuentas)
                    End Using
                End Using
            End Using

            bsCuentas = New BindingSource()
            bsCuentas.DataSource = dtCuentas
            ' Setting DataSource to Nothing first makes the grid drop the old columns and rebuild
            ' them from the new BindingSource.
            dgvCuentas.DataSource = Nothing
            dgvCuentas.DataSource = bsCuentas
            ' Formatting runs after binding because dgvFormat renames and sizes the columns that
            ' binding created.
            Call dgvFormat(dgvCuentas)
            bsCuentas.Filter = "RfcCntMp_Pag > 90"

            ' Fixed rows are matched by Pag: 1 and 2 fill an account and a name, 3 and 5 use only
            ' the name column, 4 fills the RFC and name; rows above 90 are skipped here and are
            ' reached through the combo or grid.
            For Each dRow As DataRow In dtCuentas.Rows
                If CInt(dRow("RfcCntMp_Pag")) = 1 Then
                    TxtIngCta.Text = dRow("RfcCntMp_Cta").ToString
                    TxtIngNombre.Text = dRow("RfcCntMp_Nom").ToString
                    origTxtIngCta = TxtIngCta.Text
                    origTxtIngNombre = TxtIngNombre.Text
                ElseIf CInt(dRow("RfcCntMp_Pag")) = 2 Then
                    TxtImpCta.Text = dRow("RfcCntMp_Cta").ToString
                    TxtImpNombre.Text = dRow("RfcCntMp_Nom").ToString
                    origTxtImpCta = TxtImpCta.Text
                    origTxtImpNombre = TxtImpNombre.Text
                ElseIf CInt(dRow("RfcCntMp_Pag")) = 3 Then
                    TxtDes.Text = dRow("RfcCntMp_Nom").ToString
                    origTxtDes = TxtDes.Text
                ElseIf CInt(dRow("RfcCntMp_Pag")) = 4 Then
                    TxtRfc.Text = dRow("RfcCntMp_Cta").ToString
                    TxtNombre.Text = dRow("RfcCntMp_Nom").ToString
                    origTxtRfc = TxtRfc.Text
                    origTxtNombre = TxtNombre.Text
                ElseIf CInt(dRow("RfcCntMp_Pag")) = 5 Then
                    TxtDesPol.Text = dRow("RfcCntMp_Nom").ToString
                    origTxtDesPol = TxtDesPol.Text
                End If
            Next

            ' Leaves no payment method chosen after a reload, clearing whatever selection the
            ' rebind or an earlier choice left behind.
            CmbCtaMetPag.SelectedIndex = -1
            TxtCta.Clear()
            TxtCtaNombre.Clear()
            dgvCuentas.ClearSelection()

            ' Shows the server and connection text held in strSvrCnt and mSvrCnt.
            TxbCnt.Text = strSvrCnt & " - " & mSvrCnt
        Catch Ex As Exception
            ' Errors show a message box only when mMet is "0"; in every case they are written to
            ' the log through Grabar_Bitacoras.
            If mMet = "0" Then MsgBox("Error al leer datos RfcCntMp" & vbCrLf & vbCrLf & Ex.Message)
            Call Grabar_Bitacoras("Error al leer datos RfcCntMp - " & Ex.Message, 0)
        End Try
        Return dtCuentas
    End Function

    ''' <summary>
    ''' Saves one row in its own transaction; UpsertRfcCntMpTx rethrows any SQL error, so the inner
    ''' Catch rolls back and reports it, while the outer Catch handles errors such as a failed
    ''' connection open.
    ''' </summary>
    Function UpsertRfcCntMp(pag As Byte, cta As String, nom As String) As Boolean
        Try
            Using Cn As New SqlConnection(modstrcnnBDRFC)
                Cn.Open()
                Using Tx As SqlTransaction = Cn.BeginTransaction()
                    Try
                        UpsertRfcCntMpTx(Cn, Tx, pag, cta, nom)
                        Tx.Commit()
                        Return True
                    Catch ex As Exception
                        Tx.Rollback()
                        If mMet = "0" Then MsgBox("Error al grabar datos RfcCntMp" & vbCrLf & vbCrLf & ex.Message)
                        Call Grabar_Bitacoras("Error al grabar datos RfcCntMp - " & ex.Message, 0)
                        Return False
                    End Try
                End Using
            End Using
        Catch ex As Exception
            If mMet = "0" Then MsgBox("Error al grabar datos RfcCntMp" & vbCrLf & vbCrLf & ex.Message)
            Call Grabar_Bitacoras("Error al grabar datos RfcCntMp - " & ex.Message, 0)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves the selected payment-method account together with all fixed settings, audits the
    ''' change, reloads, and selects the same payment method again.
    ''' </summary>
    Private Sub BtnCtaSave_Click(sender As Object, e As EventArgs) Handles BtnCtaSave.Click
        If CmbCtaMetPag.SelectedIndex = -1 Then
            MsgBox("Seleccione un metodo de pago.")
            Exit Sub
        End If

        ' The combo text starts with the Pag number followed by a hyphen; for example, text
        ' beginning "91 -" gives pag 91.
        Dim pag As Byte = CByte(CmbCtaMetPag.Text.Split("-")(0).Trim())
        If Not GuardarTodoTx(True, pag) Then
            Exit Sub
        End If

        'Registrar seguridad
        strTipo = "M"
        ' GetDiff must run before Fill_Data, because the reload resets the orig* snapshots to the
        ' saved values and the difference would then be empty.
        Dim strDiff As String = GetDiff()
        If strDiff <> "" Then
            strActividad = "Modificacion: " & strDiff
        Else
            strActividad = "Modificacion: Parametros Cuentas CNT"
        End If

        ' The audit text is cut to its first 200 characters before it is registered.
        strActividad = Mid(strActividad, 1, 200).Trim
        Call Registra_seguridad()

        Call Fill_Data()
        ' Fill_Data clears the combo and the account boxes, so the saved payment method is
        ' selected and loaded again here.
        Call RestaurarSeleccion(pag)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Saves only the fixed Pag 1 to 5 rows; pag 0 is ignored because the first argument is
        ' False.
        If Not GuardarTodoTx(False, 0) Then
            Exit Sub
        End If

        ' The payment-method boxes were not stored and Fill_Data clears them, so they are left
        ' out of the audit text.
        TxtCta.Text = origTxtCta
        ' With the boxes equal to their snapshots, GetDiff reports no Cta or Nom change for the
        ' payment method.
        TxtCtaNombre.Text = origTxtCtaNombre

        'Registrar seguridad
        strTipo = "M"
        Dim strDiff As String = GetDiff()
        If strDiff <> "" Then
            strActividad = "Modificacion: " & strDiff
        Else
            strActividad = "Modificacion: Parametros Cuentas CNT"
        End If

        strActividad = Mid(strActividad, 1, 200).Trim
        Call Registra_seguridad()

        Call Fill_Data()
    End Sub


    Private Sub dgvCuentas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvCuentas.SelectionChanged
        Try
            If mCargando Then Exit Sub
            ' Also returns when the grid has no selection, such as after ClearSelection in
            ' Fill_Data.
            If dgvCuentas.SelectedRows.Count = 0 Then Exit Sub
            If dgvCuentas.SelectedRows(0).Cells("RfcCntMp_Pag").Value Is Nothing Then Exit Sub
            If IsDBNull(dgvCuentas.SelectedRows(0).Cells("RfcCntMp_Pag").Value) Then Exit Sub

            Dim pag As Byte = CByte(dgvCuentas.SelectedRows(0).Cells("RfcCntMp_Pag").Value)

            mCargando = True
            ' The grid filter only shows rows above 90; any other value clears the payment-method
            ' fields.
            If pag > 90 Then
                Call SeleccionarComboPorPag(pag)
                Call CargarCuentaMetodoPago(pag)
            Else
                CmbCtaMetPag.SelectedIndex = -1
                TxtCta.Clear()
                TxtCtaNombre.Clear()
            End If
            ' mCargando is also reset in the Catch, so an error cannot leave both handlers
            ' disabled.
            mCargando = False
        Catch ex As Exception
            mCargando = False
            If mMet = "0" Then MsgBox("Error al seleccionar fila de cuentas" & vbCrLf & vbCrLf & ex.Message)
            Call Grabar_Bitacoras("Error al seleccionar fila de cuentas - " & ex.Message, 0)
        End Try
    End Sub

    Private Sub CmbCtaMetPag_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCtaMetPag.SelectedIndexChanged
        Try
            ' Skipped while the grid handler or RestaurarSeleccion is setting the combo.
            If mCargando Then Exit Sub
            mCargando = True

            TxtCta.Clear()
            TxtCtaNombre.Clear()

            If CmbCtaMetPag.SelectedIndex = -1 Then
                ' A cleared combo also clears the grid selection so the two controls agree.
                dgvCuentas.ClearSelection()
                mCargando = False
                Exit Sub
            End If

            Dim pag As Byte = CByte(CmbCtaMetPag.Text.Split("-")(0).Trim())
            Call CargarCuentaMetodoPago(pag)
            Call SeleccionarFilaGridPorPag(pag)
            mCargando = False
        Catch ex As Exception
            mCargando = False
            If mMet = "0" Then MsgBox("Error al seleccionar metodo de pago" & vbCrLf & vbCrLf & ex.Message)
            Call Grabar_Bitacoras("Error al seleccionar metodo de pago - " & ex.Message, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the account and name for pag from dtCuentas and makes them the new baseline for
    ''' GetDiff; if no row matches, the boxes stay empty and the snapshots keep their earlier
    ''' values.
    ''' </summary>
    Private Sub CargarCuentaMetodoPago(pag As Byte)
        TxtCta.Clear()
        TxtCtaNombre.Clear()
        If dtCuentas Is Nothing Then Exit Sub

        Dim Rows() As DataRow = dtCuentas.Select("RfcCntMp_Pag = " & pag)
        If Rows.Length > 0 Then
            TxtCta.Text = Rows(0)("RfcCntMp_Cta").ToString
            TxtCtaNombre.Text = Rows(0)("RfcCntMp_Nom").ToString
            origTxtCta = TxtCta.Text
            origTxtCtaNombre = TxtCtaNombre.Text
        End If
    End Sub

    ''' <summary>
    ''' Selects and makes current the first grid row whose Pag equals pag; rows with no value or
    ''' DBNull are skipped, and nothing changes if no row matches.
    ''' </summary>
    Private Sub SeleccionarFilaGridPorPag(pag As Byte)
        If dgvCuentas.Rows.Count = 0 Then Exit Sub
        For iRow = 0 To dgvCuentas.Rows.Count - 1
            If Not dgvCuentas.Rows(iRow).IsNewRow Then
                If dgvCuentas.Rows(iRow).Cells("RfcCntMp_Pag").Value IsNot Nothing Then
                    If Not IsDBNull(dgvCuentas.Rows(iRow).Cells("RfcCntMp_Pag").Value) Then
                        If CByte(dgvCuentas.Rows(iRow).Cells("RfcCntMp_Pag").Value) = pag Then
                            dgvCuentas.ClearSelection()
                            dgvCuentas.Rows(iRow).Selected = True
                            ' Setting CurrentCell moves the grid's current row as well, not just
                            ' the highlight.
                            dgvCuentas.CurrentCell = dgvCuentas.Rows(iRow).Cells("RfcCntMp_Pag")
                            Exit For
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each item text is parsed the same way as the selected text (number before the first hyphen);
    ''' if no item has that number the combo is cleared.
    ''' </summary>
    Private Sub SeleccionarComboPorPag(pag As Byte)
        For idx = 0 To CmbCtaMetPag.Items.Count - 1
            Dim itemPag As Byte = CByte(CmbCtaMetPag.Items(idx).ToString.Split("-")(0).Trim())
            If itemPag = pag Then
                CmbCtaMetPag.SelectedIndex = idx
                Exit Sub
            End If
        Next
        CmbCtaMetPag.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Sets combo, grid row and account boxes for pag with mCargando raised, so none of the
    ''' selection handlers run during the steps.
    ''' </summary>
    Private Sub RestaurarSeleccion(pag As Byte)
        Try
            mCargando = True
            Call SeleccionarComboPorPag(pag)
            Call SeleccionarFilaGridPorPag(pag)
            Call CargarCuentaMetodoPago(pag)
            mCargando = False
        Catch ex As Exception
            mCargando = False
            If mMet = "0" Then MsgBox("Error al restaurar seleccion" & vbCrLf & vbCrLf & ex.Message)
            Call Grabar_Bitacoras("Error al restaurar seleccion - " & ex.Message, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Applies read-only, single full-row selection, fixed row height and column headers, then
    ''' names, sizes, aligns or hides the columns produced by binding RfcCntMp.
    ''' </summary>
    Sub dgvFormat(ByVal dgv As DataGridView)
        Try
            With dgv
                .ReadOnly = True
                .AllowUserToAddRows = False

                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False

                .AllowUserToResizeColumns = True
                .AllowUserToResizeRows = False

                .AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.Single
                .AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.Single
                .AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                .AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None

                .RowTemplate.ReadOnly = True
                .RowTemplate.Height = 20
                .RowTemplate.Resizable = DataGridViewTriState.False

                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .RowHeadersVisible = False
                .RowHeadersWidth = "55"
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                .ColumnHeadersVisible = True

                Dim estiloBase As DataGridViewCellStyle = New DataGridViewCellStyle()
                estiloBase.BackColor = Color.White
                Dim estiloAlterno As DataGridViewCellStyle = estiloBase
                ' Rows default to GreenYellow and alternating rows use the white style, so the
                ' list is striped.
                .RowsDefaultCellStyle.BackColor = Color.GreenYellow
                .AlternatingRowsDefaultCellStyle = estiloAlterno

                ' The "RfcCntMp_" prefix is removed first, so the width checks see short names
                ' such as "pag"; the renames to Pago, Cuenta and Nombre come next, and the
                ' alignment checks therefore test the new names.
                For Each column As DataGridViewColumn In dgv.Columns
                    If column.Name.ToLower.StartsWith("rfccntmp") Then
                        column.HeaderText = column.Name.Replace("RfcCntMp_", "")
                    End If
                    If column.HeaderText.ToLower = "con" Then column.Width = 10
                    If column.HeaderText.ToLower = "con" Then column.Visible = False
                    If column.HeaderText.ToLower = "pag" Then column.Width = 40
                    If column.HeaderText.ToLower = "cta" Then column.Width = 120
                    If column.HeaderText.ToLower = "nom" Then column.Width = 350

                    If column.HeaderText.ToLower = "pag" Then column.HeaderText = "Pago"
                    If column.HeaderText.ToLower = "cta" Then column.HeaderText = "Cuenta"
                    If column.HeaderText.ToLower = "nom" Then column.HeaderText = "Nombre"

                    If column.HeaderText.ToLower = "pago" Then column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    If column.HeaderText.ToLower = "cuenta" Then column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    If column.HeaderText.ToLower = "nombre" Then column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Next
                .ClearSelection()
                .Refresh()
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the fixed rows (and, when guardarMetodoPago is True, the row for pagMetodoPago) on
    ''' one connection and transaction, so either every row is saved or none is.
    ''' </summary>
    Private Function GuardarTodoTx(guardarMetodoPago As Boolean, pagMetodoPago As Byte) As Boolean
        Dim Cn As SqlConnection = Nothing
        Dim Tx As SqlTransaction = Nothing
        Try
            Cn = New SqlConnection(modstrcnnBDRFC)
            Cn.Open()
            Tx = Cn.BeginTransaction()

            If guardarMetodoPago Then
                ' The payment-method row is written first, from the TxtCta and TxtCtaNombre boxes.
                If Not UpsertRfcCntMpTx(Cn, Tx, pagMetodoPago, TxtCta.Text.Trim(), TxtCtaNombre.Text.Trim()) Then
                    Throw New Exception("No fue posible guardar la cuenta del metodo de pago.")
                End If

            End If

            If Not UpsertRfcCntMpTx(Cn, Tx, CByte(1), TxtIngCta.Text.Trim(), TxtIngNombre.Text.Trim()) Then
                Throw New Exception("No fue posible guardar la cuenta de ingresos.")
            End If
            If Not UpsertRfcCntMpTx(Cn, Tx, CByte(2), TxtImpCta.Text.Trim(), TxtImpNombre.Text.Trim()) Then
                Throw New Exception("No fue posible guardar la cuenta de impuestos.")
            End If
            ' Pag 3 and 5 store only a name; passing "" makes UpsertRfcCntMpTx write NULL to the
            ' account column.
            If Not UpsertRfcCntMpTx(Cn, Tx, CByte(3), "", TxtDes.Text.Trim()) Then
                Throw New Exception("No fue posible guardar la descripcion de cuenta.")
            End If
            If Not UpsertRfcCntMpTx(Cn, Tx, CByte(4), TxtRfc.Text.Trim(), TxtNombre.Text.Trim()) Then
                Throw New Exception("No fue posible guardar el RFC/Nombre del beneficiario.")
            End If
            If Not UpsertRfcCntMpTx(Cn, Tx, CByte(5), "", TxtDesPol.Text.Trim()) Then
                Throw New Exception("No fue posible guardar la descripcion de poliza.")
            End If

            Tx.Commit()
            Return True
        Catch ex As Exception
            ' A failing rollback is swallowed so the message and log report the error that caused
            ' it.
            Try
                If Tx IsNot Nothing Then Tx.Rollback()
            Catch
            End Try

            If mMet = "0" Then MsgBox("Error al grabar datos RfcCntMp" & vbCrLf & vbCrLf & ex.Message)
            Call Grabar_Bitacoras("Error al grabar datos RfcCntMp - " & ex.Message, 0)
            Return False
        Finally
            ' The Finally disposes the transaction and closes and disposes the connection on both
            ' success and failure.
            If Tx IsNot Nothing Then Tx.Dispose()
            If Cn IsNot Nothing Then
                If Cn.State <> ConnectionState.Closed Then Cn.Close()
                Cn.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Updates the row for pag if it exists and inserts it otherwise, inside the caller's
    ''' transaction; it returns True or lets the SQL error propagate to the caller.
    ''' </summary>
    Private Function UpsertRfcCntMpTx(cn As SqlConnection,
                                      tx As SqlTransaction,
                                      pag As Byte,
                                      cta As String,
                                      nom As String) As Boolean

        Dim strCom As String = ""
        strCom += "IF EXISTS (SELECT 1 FROM dbo.RfcCntMp WHERE RfcCntMp_Pag = @Pag) " & vbCrLf
        strCom += "BEGIN " & vbCrLf
        strCom += "    UPDATE dbo.RfcCntMp " & vbCrLf
        strCom += "       SET RfcCntMp_Cta = @Cta, " & vbCrLf
        strCom += "           RfcCntMp_Nom = @Nom " & vbCrLf
        strCom += "     WHERE RfcCntMp_Pag = @Pag " & vbCrLf
        strCom += "END " & vbCrLf
        strCom += "ELSE " & vbCrLf
        strCom += "BEGIN " & vbCrLf
        strCom += "    INSERT INTO dbo.RfcCntMp " & vbCrLf
        strCom += "    (RfcCntMp_Pag, RfcCntMp_Cta, RfcCntMp_Nom) " & vbCrLf
        strCom += "    VALUES (@Pag, @Cta, @Nom) " & vbCrLf
        strCom += "END"

        Try
            ' The command has to be given tx because its connection has an open transaction.
            Using Cmd As New SqlCommand(strCom, cn, tx)
                ' pag is sent as TinyInt, matching its Byte range of 0 to 255.
                Cmd.Parameters.Add("@Pag", SqlDbType.TinyInt).Value = pag

                ' Empty or Nothing strings are stored as NULL instead of empty text; account is
                ' declared as varchar(20) and name as varchar(100).
                If String.IsNullOrEmpty(cta) Then
                    Cmd.Parameters.Add("@Cta", SqlDbType.VarChar, 20).Value = DBNull.Value
                Else
                    Cmd.Parameters.Add("@Cta", SqlDbType.VarChar, 20).Value = cta
                End If

                If String.IsNullOrEmpty(nom) Then
                    Cmd.Parameters.Add("@Nom", SqlDbType.VarChar, 100).Value = DBNull.Value
                Else
                    Cmd.Parameters.Add("@Nom", SqlDbType.VarChar, 100).Value = nom
                End If

                Cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Deletes the account of the payment method chosen in the combo or the grid, after
    ''' confirmation; the fixed rows 1 to 5 (any Pag of 90 or less) are refused.
    ''' </summary>
    Private Sub BtnSucDel_Click(sender As Object, e As EventArgs) Handles BtnSucDel.Click
        Try
            Dim pagSeleccionada As Byte? = ObtenerPagSeleccionadoParaBorrar()
            If Not pagSeleccionada.HasValue Then
                MsgBox("Seleccione un metodo de pago o una fila del listado.")
                Exit Sub
            End If

            Dim pag As Byte = pagSeleccionada.Value
            If pag <= 90 Then
                MsgBox("Solo se pueden borrar metodos de pago (91, 92, 94, etc.).")
                Exit Sub
            End If

            If MsgBox("Desea eliminar la cuenta del metodo de pago " & pag.ToString() & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") = MsgBoxResult.No Then
                Exit Sub
            End If

            ' A failed delete or one that removed no row leaves the form as it is.
            If Not DeleteRfcCntMp(pag) Then Exit Sub

            Call Fill_Data()
            ' Fill_Data already resets these controls; they are cleared again after the reload.
            CmbCtaMetPag.SelectedIndex = -1
            TxtCta.Clear()
            TxtCtaNombre.Clear()
        Catch ex As Exception
            If mMet = "0" Then MsgBox("Error al eliminar metodo de pago" & vbCrLf & vbCrLf & ex.Message)
            Call Grabar_Bitacoras("Error al eliminar metodo de pago - " & ex.Message, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when at least one row was deleted; errors are reported and give False.
    ''' </summary>
    Private Function DeleteRfcCntMp(pag As Byte) As Boolean
        Try
            Using Cn As New SqlConnection(modstrcnnBDRFC)
                Using Cmd As New SqlCommand("DELETE FROM dbo.RfcCntMp WHERE RfcCntMp_Pag = @Pag", Cn)
                    Cmd.Parameters.Add("@Pag", SqlDbType.TinyInt).Value = pag
                    Cn.Open()
                    Dim rowsAffected As Integer = Cmd.ExecuteNonQuery()
                    Return rowsAffected > 0
                End Using
            End Using
        Catch ex As Exception
            If mMet = "0" Then MsgBox("Error al borrar datos RfcCntMp" & vbCrLf & vbCrLf & ex.Message)
            Call Grabar_Bitacoras("Error al borrar datos RfcCntMp - " & ex.Message, 0)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The combo takes precedence over the grid; with neither selected, or a grid cell holding no
    ''' value, it returns an empty Byte?.
    ''' </summary>
    Private Function ObtenerPagSeleccionadoParaBorrar() As Byte?
        If CmbCtaMetPag.SelectedIndex <> -1 Then
            Return CByte(CmbCtaMetPag.Text.Split("-")(0).Trim())
        End If

        If dgvCuentas.SelectedRows.Count > 0 Then
            If dgvCuentas.SelectedRows(0).Cells("RfcCntMp_Pag").Value IsNot Nothing Then
                If Not IsDBNull(dgvCuentas.SelectedRows(0).Cells("RfcCntMp_Pag").Value) Then
                    Return CByte(dgvCuentas.SelectedRows(0).Cells("RfcCntMp_Pag").Value)
                End If
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Builds "label: old -&gt; new" for each box whose trimmed text differs from its snapshot,
    ''' joined with ", "; for example, changing only the income account from A to B gives "Ing Cta:
    ''' A -&gt; B".
    ''' </summary>
    Private Function GetDiff() As String
        Dim strDiff As String = ""

        If TxtIngCta.Text.Trim() <> origTxtIngCta.Trim() Then
            strDiff &= "Ing Cta: " & origTxtIngCta.Trim() & " -> " & TxtIngCta.Text.Trim() & ", "
        End If
        If TxtIngNombre.Text.Trim() <> origTxtIngNombre.Trim() Then
            strDiff &= "Ing Nom: " & origTxtIngNombre.Trim() & " -> " & TxtIngNombre.Text.Trim() & ", "
        End If
        If TxtImpCta.Text.Trim() <> origTxtImpCta.Trim() Then
            strDiff &= "Imp Cta: " & origTxtImpCta.Trim() & " -> " & TxtImpCta.Text.Trim() & ", "
        End If
        If TxtImpNombre.Text.Trim() <> origTxtImpNombre.Trim() Then
            strDiff &= "Imp Nom: " & origTxtImpNombre.Trim() & " -> " & TxtImpNombre.Text.Trim() & ", "
        End If
        If TxtDes.Text.Trim() <> origTxtDes.Trim() Then
            strDiff &= "Des: " & origTxtDes.Trim() & " -> " & TxtDes.Text.Trim() & ", "
        End If
        If TxtRfc.Text.Trim() <> origTxtRfc.Trim() Then
            strDiff &= "Rfc: " & origTxtRfc.Trim() & " -> " & TxtRfc.Text.Trim() & ", "
        End If
        If TxtNombre.Text.Trim() <> origTxtNombre.Trim() Then
            strDiff &= "Nom: " & origTxtNombre.Trim() & " -> " & TxtNombre.Text.Trim() & ", "
        End If
        If TxtDesPol.Text.Trim() <> origTxtDesPol.Trim() Then
            strDiff &= "Des Pol: " & origTxtDesPol.Trim() & " -> " & TxtDesPol.Text.Trim() & ", "
        End If
        ' TxtNombre and TxtCtaNombre both use the "Nom:" label, so the audit line can contain it
        ' twice.
        If TxtCta.Text.Trim() <> origTxtCta.Trim() Then
            strDiff &= "Cta: " & origTxtCta.Trim() & " -> " & TxtCta.Text.Trim() & ", "
        End If
        If TxtCtaNombre.Text.Trim() <> origTxtCtaNombre.Trim() Then
            strDiff &= "Nom: " & origTxtCtaNombre.Trim() & " -> " & TxtCtaNombre.Text.Trim() & ", "
        End If

        ' Removes the trailing ", " left after the last entry; an unchanged form gives "".
        If strDiff.EndsWith(", ") Then
            strDiff = strDiff.Substring(0, strDiff.Length - 2)
        End If

        Return strDiff
    End Function

    ''' <summary>
    ''' Opens frmRfc_FacturasDetalle modally with mRecEle set to 0, showing a wait cursor until it
    ''' closes; the button is hidden at load.
    ''' </summary>
    Private Sub btnCreateCntPol_Click(sender As Object, e As EventArgs) Handles btnCreateCntPol.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        mRecEle = 0
        Dim frm As New frmRfc_FacturasDetalle()
        frm.ShowDialog()
        ' The dialog is disposed explicitly because a form shown with ShowDialog is not disposed
        ' when it closes.
        frm.Dispose()

        If modStrFactura = "" Then
        Else
            modStrFactura = modStrFactura
        End If

        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub


End Class
