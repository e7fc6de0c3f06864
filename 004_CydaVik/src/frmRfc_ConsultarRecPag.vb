''' <summary>
''' Lists payment documents from vwDocPag whose aImp is above zero, lets the user narrow them by a
''' date range and a client key, and returns the chosen folio in mRecEle when a row is
''' double-clicked. The rows are queried once at load into davCdx. After that, changing a date
''' picker or entering a complete, existing client key only rebuilds the DataView RowFilter in
''' memory and runs no new query. Limite_Fechas bounds the pickers to the earliest and latest dates
''' in RfcDocPag. While bLoad is True, the picker and text handlers skip filtering so load can set
''' values first. Printing hands the filtered view to the report form and then records the action.
''' </summary>
Public Class frmRfc_ConsultarRecPag
    Dim cnnBDRFC As New SqlClient.SqlConnection()
    Dim cnnBDRFCFec As New SqlClient.SqlConnection()
    'conceptos
    Dim dapCdx As New SqlClient.SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlClient.SqlCommand
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim datCdx As New DataTable
    'clientes
    Dim dapCli As New SqlClient.SqlDataAdapter
    Dim dasCli As New DataSet
    Dim cmdCli As New SqlClient.SqlCommand
    Dim strCli As String
    Dim davCli As New DataView
    Dim darCli As SqlClient.SqlDataReader
    Dim datCli As New DataTable
    'fechas
    Dim dapFec As New SqlClient.SqlDataAdapter
    Dim dasFec As New DataSet
    Dim cmdFec As New SqlClient.SqlCommand
    Dim strFec As String
    Dim davFec As New DataView
    Dim datFec As New DataTable
    'seguridad
    Dim claRegSeg As New claseRegistraSeguridad


    Private intMensaje As Integer
    Private intRenglon As Integer = -1
    Private intCol As Integer = -1
    Private intColAnt As Integer = -1
    Private strColSort As String
    ''' <summary>
    ''' True only while the form is loading. The ValueChanged and TextChanged handlers check it, so
    ''' values set by code during load do not start a filter or a client lookup.
    ''' </summary>
    Private bLoad As Boolean = True

    Private strFilFecha As String
    Private strFecha1 As String
    Private strFecha2 As String
    Private strFecha3 As String
    Private strFiltro As String
    Private strFilNombre As String
    Private strFilCli As String
    Private datFecha1 As Date
    Private datFecha2 As Date

    Dim intI As Integer
    Dim bolExisteCli As Boolean

    Private Sub frmRfc_CatalogoConceptos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mClave = ""
        bLoad = True
        ' PreparaStr receives 0 converted to "0", which is not blank, so the clause becomes aImp >
        ' '0'.
        strCdx = "SELECT * FROM vwDocPag WHERE aImp > " + PreparaStr(0)
        ' Order matters here. The grid and davCdx must exist before Inicializar_Campos runs,
        ' because it filters davCdx. bLoad is cleared only after that, so the pickers' new values
        ' do not filter a second time.
        Exhibe_grid()
        Inicializar_Campos()
        bLoad = False
        Tool_tips()
        modStrSort = ""
        Dim oResize As New claseResizeForm
        oResize.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdCdx
        oResize.ResizeGrid()
        Me.CenterToScreen()

        ' \\\\\ Exhibir el logo
        Dim oLogo As New claseLogoSierra
        oLogo.clase_ExhibeLogo()
        Try
            PicLogo.Image = oLogo.clase_picLogo1c()
        Catch ex As Exception
        End Try
        ' \\\\\ Cargar icono de la forma
        Try
            Me.Icon = oLogo.clase_icon()
        Catch ex As Exception
        End Try

        txtCli.Focus()

    End Sub
    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub
    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick
        If grdCdx.CurrentRowIndex = -1 Then
            Exit Sub
        End If

        ' Callers read the chosen folio from mRecEle after this form closes.
        Call Asigna_campos()
        Me.Close()
    End Sub
    Private Sub Inactivar_campos()
        grdCdx.Enabled = False
    End Sub
    Private Sub Asigna_campos()
        ' CurrentRowIndex is used as an index into davCdx because Procesa_grid binds the grid to
        ' that same view. The folio read is therefore the one from the visible, filtered row.
        mRecEle = davCdx.Item(grdCdx.CurrentRowIndex)("aFol").ToString.Trim
    End Sub
    Private Sub Tool_tips()
        Me.ToolTip1.SetToolTip(Me.grdCdx, "Doble click en registro para insertar" + Chr(13) + "Click en columna para ordenar")
    End Sub
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                MessageBox.Show("Campo sin información", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 2
                MessageBox.Show("No se permite doble click", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
    End Sub

    Private Sub Inicializar_Campos()
        txtCli.Text = ""
        Call Limite_Fechas()
        Call Procesa_grid()
        txtCli.Focus()
    End Sub
    Private Sub Exhibe_grid()
        Try
            ' The connection string is set again before each Open because the same connection
            ' object is closed and disposed after every use, here and in Leer_cli.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            dapCdx = New SqlClient.SqlDataAdapter(strCdx, cnnBDRFC)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")

            If Not dasCdx Is Nothing Then
                grdCdx.DataSource = dasCdx.Tables("tabCdx")
                If Not grdCdx.TableStyles.Contains(DataGridTableStyle1) Then grdCdx.TableStyles.Add(DataGridTableStyle1)
                davCdx = dasCdx.Tables("tabCdx").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        ' Runs even after a failed fill. In that case it reports the count of whatever view davCdx
        ' holds at that point.
        lblReg.Text = davCdx.Count.ToString
    End Sub
    Private Sub dtpFecIni_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFecIni.ValueChanged
        If bLoad = False Then
            Call Procesa_grid()
        End If
    End Sub
    Private Sub dtpFecFin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFecFin.ValueChanged
        If bLoad = False Then
            Call Procesa_grid()
        End If
    End Sub
    Private Sub Procesa_grid()
        Call Ejecuta_Filtro()
        grdCdx.DataSource = davCdx
        lblReg.Text = davCdx.Count.ToString
    End Sub
    Private Sub Ejecuta_Filtro()
        strFecha1 = Format(dtpFecIni.Value.Date, "yyyyMMdd").ToString
        strFecha2 = Format(dtpFecFin.Value.Date, "yyyyMMdd").ToString
        ' The filter's upper bound is the day after the chosen end date. For an end date of 15/03,
        ' the filter is aFec < 16/03 00:00, so rows stamped at any time on 15/03 are kept.
        dtpFecFin2.Value = dtpFecFin.Value.AddDays(1)
        strFilFecha = "(" + "aFec" + " >= " + PreparaStr(dtpFecIni.Value.ToShortDateString) + " AND " + "aFec" + " < " + PreparaStr(dtpFecFin2.Value.ToShortDateString) + ")"

        ' '*' acts as a prefix wildcard in a DataView filter, so the key "00012" produces aCli
        ' LIKE '00012*'.
        strFilCli = "(" + "aCli" + " LIKE " + PreparaStr(txtCli.Text + "*") + ")"

        strFiltro = strFilFecha
        If txtCli.Text <> "" Then
            strFiltro = strFiltro + " AND " + strFilCli
        End If

        ' Only the in-memory view is filtered here; the database is not queried again. The same
        ' filter text is also stored in modStrFiltro.
        davCdx.RowFilter = strFiltro
        lblReg.Text = davCdx.Count.ToString
        modStrFiltro = strFiltro
    End Sub
    Private Sub Limite_Fechas()
        Try
            cnnBDRFCFec.ConnectionString = modstrcnnBDRFC
            cnnBDRFCFec.Open()

            strFec = "SELECT MIN(RfcDocPag_Fec) FROM RfcDocPag "
            cmdFec = New SqlClient.SqlCommand(strFec, cnnBDRFCFec)
            Try
                ' On an empty table MIN returns DBNull, and assigning it to a Date throws. The
                ' catch then falls back to today's date, and MAX below does the same.
                datFecha1 = cmdFec.ExecuteScalar
            Catch ex As Exception
                datFecha1 = Today
            End Try

            strFec = "SELECT MAX(RfcDocPag_Fec) FROM RfcDocPag "
            cmdFec = New SqlClient.SqlCommand(strFec, cnnBDRFCFec)
            Try
                datFecha2 = cmdFec.ExecuteScalar
            Catch ex As Exception
                datFecha2 = Today
            End Try

            dtpFecIni.MinDate = datFecha1
            dtpFecIni.MaxDate = datFecha2
            dtpFecFin.MinDate = datFecha1
            dtpFecFin.MaxDate = datFecha2
            ' When NuevoToolStripButton calls this, bLoad is False, so these assignments can
            ' already fire Procesa_grid through the ValueChanged handlers.
            dtpFecIni.Value = datFecha1
            dtpFecFin.Value = datFecha2

        Catch ex As Exception
        Finally
            cnnBDRFCFec.Close()
            cnnBDRFCFec.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Blank input gives the unquoted word NULL. Any other input has its quotes doubled and is then
    ''' trimmed and wrapped in quotes, so " O'Neil " becomes 'O''Neil'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return ("'" & strValor.Trim & "'")
    End Function
    Private Sub ConsultarClientesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarClientesToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmCat As New frmRfc_CatalogoClientes
        frmCat.ShowDialog()
        frmCat.Dispose()
        If modClaveCli = "" Then
            txtCli.Focus()
        Else
            txtCli.Text = modClaveCli
            mCliCve = txtCli.Text.Trim
            dtpFecIni.Focus()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtCli_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCli.KeyDown

        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Down Then
            ' Left-pads the key with zeros to five characters, so "12" becomes "00012". The
            ' changed text fires txtCli_TextChanged, which may trigger the lookup.
            txtCli.Text = StrDup(5 - Len(txtCli.Text), "0") + txtCli.Text
        End If
    End Sub
    Private Sub txtCli_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCli.KeyPress
        ' Enter, Tab and Esc are swallowed. Digits and other control keys such as Backspace pass
        ' through, and any other printable character is rejected.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) = True Then
        ElseIf Char.IsControl(e.KeyChar) = False Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtCli_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCli.TextChanged
        If bLoad = True Then
            Exit Sub
        End If
        ' The lookup runs only once the key fills MaxLength. Shorter, partial keys change nothing.
        If Len(txtCli.Text) = txtCli.MaxLength Then
            Call Leer_cli()
            ' An unknown key leaves the current filter untouched and keeps focus in the box until
            ' the key is corrected.
            If bolExisteCli = False Then
                Beep()
                ErrorProv.SetError(txtCli, "No existe el cliente.")
                txtCli.Enabled = True
                txtCli.Focus()
                Exit Sub
            End If
            ErrorProv.SetError(txtCli, "")
            mCli = txtCli.Text
            Procesa_grid()
            dtpFecIni.Focus()
        End If
    End Sub
    Private Sub Leer_cli()
        Try
            ' Reset first, so a failed query or connection counts as "client not found".
            bolExisteCli = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strCli = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = @Cli"
            cmdCli = New SqlClient.SqlCommand(strCli, cnnBDRFC)
            ' The key is sent as a parameter, not concatenated into the SQL text.
            cmdCli.Parameters.AddWithValue("@Cli", txtCli.Text.Trim)
            dapCli.SelectCommand = New SqlClient.SqlCommand(strCli, cnnBDRFC)
            darCli = cmdCli.ExecuteReader()
            If darCli.HasRows Then
                If darCli.Read Then
                    bolExisteCli = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            ' The reader is closed before its connection.
            If darCli IsNot Nothing Then darCli.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        ' Clears the client key, re-reads the date limits and reapplies the filter, without
        ' querying the rows again.
        Call Inicializar_Campos()
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Try
            ' The report receives the view with its current filter, so it prints only the rows
            ' shown in the grid.
            modDataView = davCdx
            modRep = 22
            mFiltro = "Del " & dtpFecIni.Value.ToShortDateString & " al " & dtpFecFin.Value.ToShortDateString
            Dim ofrmSelRep As New frmRfc_ImpReportes
            ofrmSelRep.ShowDialog()
            ofrmSelRep.Dispose()
            ' strTipo and strActividad are set after the report dialog closes and before
            ' Registra_seguridad is called, so the action is recorded once printing returns.
            strTipo = "R"
            strActividad = "Reporte: Recibos electrónicos de pago"
            Registra_seguridad()

        Catch ex As Exception
            MessageBox.Show("Error al imprimir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
