''' <summary>
''' Lists the sent-mail records of table RfcEnv in a grid, filters them by name as the user types,
''' and passes the chosen row's key back through the shared modClavePrv before closing. On load,
''' Exhibe_grid reads the whole table once into a DataView. Later filtering only changes that view's
''' RowFilter, so no query runs again until the table is reloaded. The delete action is shown only
''' while chkBor is checked; it empties the table, resets its identity counter, writes one
''' supervisor record noting the purge, and reloads the grid. Printing hands the current view to a
''' report form through shared module fields.
''' </summary>
Public Class frmRfc_ConEnv
    Private cnnBDOpe As New SqlClient.SqlConnection
    Private cnnBDOpeGpo As New SqlClient.SqlConnection
    Private cnnBDOpeSel As New SqlClient.SqlConnection
    Private cnnBDOpeZon As New SqlClient.SqlConnection
    Private dapTabla As New SqlClient.SqlDataAdapter
    Private strTabla As String
    Private datTabla As DataTable

    Private dapOpe As New SqlClient.SqlDataAdapter
    Private darOpe As SqlClient.SqlDataReader
    Private cmdOpe As New SqlClient.SqlCommand
    Private strOpe As String

    Private dapPrv As New SqlClient.SqlDataAdapter
    Private dasPrv As New DataSet
    Private cmdPrv As New SqlClient.SqlCommand
    Private strPrv As String
    Private davPrv As New DataView
    Private datPrv As New DataTable

    Private dapZon As New SqlClient.SqlDataAdapter
    Private cmdZon As New SqlClient.SqlCommand
    Private darZon As SqlClient.SqlDataReader
    Private dasZon As New DataSet
    Private strZon As String

    Private dapGpo As New SqlClient.SqlDataAdapter
    Private cmdGpo As New SqlClient.SqlCommand
    Private darGpo As SqlClient.SqlDataReader
    Private dasGpo As New DataSet
    Private strGpo As String

    Private dapSel As New SqlClient.SqlDataAdapter
    Private cmdSel As New SqlClient.SqlCommand
    Private darSel As SqlClient.SqlDataReader
    Private dasSel As New DataSet
    Private strSel As String

    Private strDatos As String
    Private cmdDatos As New SqlClient.SqlCommand


    Private bolExistePrv As Boolean
    Private bolExisteGpo As Boolean
    Private bolExisteSel As Boolean
    Private bolExisteZon As Boolean

    Private Respuesta
    Private strEmail As String
    Private bLoad As Boolean = True

    Private strFilZon As String
    Private strFilGpo As String
    Private strFilSel As String
    Private strFilNombre As String
    Private strFiltro As String
    Private strGpoDes As String
    Private strSelDes As String
    Private strZonDes As String

    Private strMsg As String


    Private Sub frmMail_ConPrv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Carga_ParametrosImagenes()
        modClavePrv = ""
        ' bLoad stays True while the filter box is cleared, so the TextChanged handler does not
        ' filter davPrv before Exhibe_grid has filled it.
        bLoad = True
        Inicializar_Filtros()
        bLoad = False
        Exhibe_grid()
        Procesa_grid()
        Tool_tips()
        modStrSort = ""
        strGpoDes = ""
        strSelDes = ""

        tsInsertar.Enabled = False
        chkBor.Checked = False
        chk_Borrar()

        Dim objResizeForm As New claseResizeForm

        objResizeForm.ResizeForm(Me, mWidht, mHeight)
        ' ResizeGrid takes no argument and works on the shared mGrd, so the grid must be assigned
        ' first.
        mGrd = grdPrv
        objResizeForm.ResizeGrid()

        Me.CenterToScreen()
        Dim objLogo As New claseLogoSierra()
        objLogo.clase_ExhibeLogo()
        ' Failures loading the logo image or icon are ignored so the form still opens without
        ' them.
        Try
            PicLogo.Image = objLogo.clase_picLogo1c
        Catch ex As Exception

        End Try
        Try
            Me.Icon = objLogo.clase_icon

        Catch ex As Exception

        End Try

        txtNombre.Focus()
    End Sub

#Region "Procesa registro nuevo"

    ''' <summary>
    ''' The INSERT lists no column names, so its values must follow the table's column order: date
    ''' as yyyyMMdd, type, key, name, e-mail, subject and message. Each value goes through
    ''' PreparaStr for quoting. The command runs on cnnBDOpe, which the caller must already have
    ''' opened.
    ''' </summary>
    Private Sub Proceso_registrar()
        Try
            Me.strGpo = "INSERT INTO RfcEnv VALUES (" & _
                PreparaStr(Format(Today.Date, "yyyyMMdd").ToString) & "," & _
                PreparaStr("9") & "," & _
                PreparaStr("99999") & "," & _
                PreparaStr("SUPERVISOR") & "," & _
                PreparaStr("buzon.admin@correo.example") & "," & _
                PreparaStr("BORRAR CORREOS ENVIADOS") & "," & _
                PreparaStr("SE SOLICITO BORRAR CORREOS ENVIADOS") & _
                ")"
            ' The adapter only holds the command; the statement is actually executed by
            ' Actualiza_Datos through strDatos.
            Me.dapGpo.InsertCommand = New SqlClient.SqlCommand(Me.strGpo, Me.cnnBDOpe)
            Me.strDatos = Me.strGpo
            Actualiza_Datos()
            Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapGpo.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs strOpe and then strTabla, both set by the caller, on the already open cnnBDOpe.
    ''' Actualiza_Datos shows errors without rethrowing them, so the second statement still runs
    ''' even if the first failed.
    ''' </summary>
    Private Sub Borrar_Tabla_Iniciar()

        Try
            'Borra lineas de registros de la tabla
            dapOpe.DeleteCommand = New SqlClient.SqlCommand(strOpe, cnnBDOpe)
            strDatos = strOpe
            Actualiza_Datos()
            'Reinicia el contador de la tabla
            dapTabla.DeleteCommand = New SqlClient.SqlCommand(strTabla, cnnBDOpe)
            strDatos = strTabla
            Actualiza_Datos()

        Catch Exc As Exception
            MessageBox.Show(Exc.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapOpe.Dispose()
        End Try
    End Sub

    Private Sub Actualiza_Datos()
        Try
            ' Executes whatever SQL is in strDatos as a non-query. Any error is shown in a message
            ' box and swallowed, so callers cannot tell success from failure.
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            cmdDatos.Dispose()
        End Try
    End Sub
#End Region



    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        ' Each keystroke re-filters the in-memory view; no database call is made.
        If Not bLoad Then
            Procesa_grid()
        End If

    End Sub

    Private Sub grdPrv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPrv.Click
        ' CurrentRowIndex is -1 when the grid has no current row, so selection is skipped.
        If grdPrv.CurrentRowIndex <> -1 Then
            grdPrv.Select(grdPrv.CurrentRowIndex)
        End If
    End Sub

    Private Sub grdPrv_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPrv.DoubleClick
        If grdPrv.CurrentRowIndex <> -1 Then
            Asigna_Campos()
            Me.Close()
        End If
    End Sub

    Private Sub Asigna_Campos()
        Dim intFil As Integer = grdPrv.CurrentRowIndex
        ' The grid is bound to davPrv, so the current row index points into the filtered, sorted
        ' view rather than the underlying table.
        modClavePrv = davPrv(intFil)("aCve").ToString.Trim
    End Sub

    Private Sub Procesa_grid()
        ' The grid is detached while the filter changes and then rebound to the same view.
        grdPrv.DataSource = Nothing
        Ejecuta_Proceso()
        grdPrv.DataSource = davPrv

        If davPrv.Count > 0 Then
            grdPrv.Select(grdPrv.CurrentRowIndex)
        End If
    End Sub

    Private Sub Ejecuta_Proceso()
        ' Quotes are doubled and the text is passed through EscapaLike, then wrapped in *
        ' wildcards so a name matches when it contains the typed text anywhere. An empty box
        ' leaves strFiltro blank, which removes the filter. modStrFiltro keeps the expression for
        ' use outside this form.
        strFilNombre = "(aNom LIKE '*" & EscapaLike(Me.txtNombre.Text.Replace("'", "''")) & "*')"
        strFiltro = ""
        If txtNombre.Text <> "" Then
            strFiltro = strFilNombre
        End If

        davPrv.RowFilter = strFiltro
        modStrFiltro = strFiltro
    End Sub

    Private Sub Exhibe_grid()
        Try
            ' The connection string is set every time before Open, because the Finally block
            ' disposes the connection after each load.
            cnnBDOpe.ConnectionString = modstrcnnBDRFC
            cnnBDOpe.Open()

            ' The rows are ordered by date (aFec) until the user sorts by clicking a column.
            strPrv = "SELECT RfcEnv_Fec AS aFec, RfcEnv_Tip AS aTip, RfcEnv_Cve AS aCve, RfcEnv_Nom AS aNom, RfcEnv_Ema AS aEma, RfcEnv_Asu AS aAsu, RfcEnv_Msg AS aMsg FROM RfcEnv ORDER BY aFec"
            dapPrv.SelectCommand = New SqlClient.SqlCommand(strPrv, cnnBDOpe)
            dasPrv = New DataSet
            dapPrv.Fill(dasPrv, "tblPrv")
            datPrv = dasPrv.Tables("tblPrv")
            If dasPrv IsNot Nothing Then
                davPrv = New DataView
                ' The grid uses the table's DefaultView, so RowFilter changes made in
                ' Ejecuta_Proceso apply directly to what is shown.
                davPrv = dasPrv.Tables("tblPrv").DefaultView
                grdPrv.DataSource = davPrv
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            dapPrv.Dispose()
            dasPrv.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()

        End Try
    End Sub

    Private Sub Inicializar_Filtros()
        txtNombre.Text = ""
    End Sub
    Private Sub Carga_ParametrosImagenes()
        modLogoChico = modPathImag & "\Sierra1x.png"
        modLogoGrande = modPathImag & "\Sierra1.png"
        modLogoSolo = modPathImag & "\Sierra6.jpg"
        modLogoSierra = modPathImag & "\Sierra4.jpg"
        modSierraNet = modPathImag & "\SierraNet.png"
    End Sub
    Private Function PreparaStr(ByVal strValor As String) As String

        ' Blank or whitespace-only input becomes the unquoted SQL literal NULL. Other text has its
        ' quotes doubled, is trimmed, and is wrapped in quotes; for example, "O'Neil " becomes
        ' 'O''Neil'.
        If strValor.Trim = "" Then
            strValor = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            strValor = "'" & strValor.Trim & "'"

        End If

        PreparaStr = strValor
    End Function

#Region "ToolTips"
    Private Sub Tool_tips()
        ToolTip1.SetToolTip(Me.grdPrv, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")

    End Sub


#End Region

    Private Sub chkBor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBor.CheckedChanged
        chk_Borrar()
    End Sub

    Private Sub chk_Borrar()
        ' The delete button is hidden unless the checkbox is ticked. Load unticks it, so the
        ' button starts hidden.
        If chkBor.Checked Then
            tsbBorrar.Visible = True
        Else
            tsbBorrar.Visible = False
        End If
    End Sub

    Private Sub tsCancelar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCancelar.Click
        Cursor.Current = Cursors.WaitCursor
        ' Clears the name filter and shows every loaded row again.
        Inicializar_Filtros()
        Procesa_grid()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub tsInsertar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsInsertar.Click
        Try
            Asigna_Campos()
            Me.Close()
        Catch ex As Exception
        End Try

    End Sub


    Private Sub tsImprimir_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsImprimir.Click
        Cursor.Current = Cursors.WaitCursor

        ' The report number and the current filtered view are passed to the report form through
        ' shared module fields.
        modRep = 18
        strMsg = "Catálogo de correos enviados"
        modDataView = davPrv

        Dim frmRep As New frmRfc_ImpReportes
        frmRep.ShowDialog()
        frmRep.Dispose()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub tsbBorrar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbBorrar.Click

        ' Button2 makes No the default answer, so pressing Enter does not delete.
        Respuesta = MessageBox.Show("Desea borrar los correos enviados?" & Chr(13) & "Se recomienda tener un respaldo." _
                                 , "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
                                 MessageBoxDefaultButton.Button2)
        If Respuesta = vbYes Then
            cnnBDOpe.ConnectionString = modstrcnnBDRFC
            cnnBDOpe.Open()
            ' These statements run in this order: TRUNCATE removes every row, then the identity
            ' counter is reset, then the supervisor record is inserted.
            strOpe = "TRUNCATE TABLE RfcEnv "

            strTabla = "DBCC CHECKIDENT(RfcEnv,RESEED,0)"
            Borrar_Tabla_Iniciar()
            ' After the purge, the record written here is the only row in the table.
            Proceso_registrar()

            cnnBDOpe.Close()
            cnnBDOpe.Dispose()

            Inicializar_Filtros()
            ' The connection is closed before Exhibe_grid reopens it to reload the now-emptied
            ' table.
            Exhibe_grid()
            Procesa_grid()

            Beep()
        End If

    End Sub
End Class
