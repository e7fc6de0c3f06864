Public Class frmRfc_AltaLoc
    '
    Dim cnnBDCxp As New SqlClient.SqlConnection
    Dim cnnBDMot As New SqlClient.SqlConnection
    Dim cnnBDSum As New SqlClient.SqlConnection
    '
    Dim dapPdv As New SqlClient.SqlDataAdapter
    Dim cmdPdv As New SqlClient.SqlCommand
    Dim darPdv As SqlClient.SqlDataReader
    Dim dasPdv As New DataSet
    Dim davPdv As New DataView
    Dim datPdv As New DataTable
    Dim strPdv As String
    '
    Dim cmdSum As New SqlClient.SqlCommand
    Dim strSum As String
    '
    Dim dapMot As New SqlClient.SqlDataAdapter
    Dim cmdMot As New SqlClient.SqlCommand
    Dim darMot As SqlClient.SqlDataReader
    Dim dasMot As New DataSet
    Dim davMot As New DataView
    Dim datMot As New DataTable
    Dim strMot As String
    '
    Dim strDatos As String
    Dim cmdDatos As New SqlClient.SqlCommand
    Dim bolErrDatos As Boolean
    '
    Dim Respuesta
    Dim bolExiste As Boolean
    Dim intI As Integer
    Dim intK As Integer
    Dim intSum As Integer
    Dim strCveBtn As String
    Dim strPanX As String
    Dim strMotX As String
    Dim strBtnX As String
    Dim strPluX As String
    Dim strImgX As String
    Dim strTxtX As String
    Dim strMsg As String
    Dim strDes As String
    Dim intNegBlaX As Integer
    Dim intNorNegX As Integer
    Dim intTamLetX As Integer
    '
    Dim intCRI As Integer
    Dim intLoc As Integer
    ''' <summary>
    ''' Stays True until the first grid load in the Load handler finishes, so txtCve_TextChanged
    ''' ignores text changes made while the form initializes.
    ''' </summary>
    Dim bLoad As Boolean = True
    '
    Private Sub frmPdv_AltaMotivosCanc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs while bLoad is still True, so clearing txtCve here does not start a lookup.
        Inicializar_Campos()
        '
        Exhibe_grid()
        bLoad = False
        ''
        ' Crear variable
        Dim lgoSie As claseLogoSierra
        '
        Dim clase As New claseResizeForm

        ' grdMot is stored in mGrd just before ResizeGrid, which is called with no grid argument.
        clase.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdMot

        clase.ResizeGrid()

        Me.CenterToScreen()
        '
        lgoSie = New claseLogoSierra
        '
        ' Exhibir clase.LogoSierra
        lgoSie.clase_ExhibeLogo()

        ' The logo and the icon are each assigned in their own Try, so a failure on one leaves the
        ' other and the form usable.
        Try
            ' Hacer referencia a los logos de la vairable lgoSie
            PicLogo.Image = lgoSie.clase_picLogo1c
        Catch ex As Exception
        End Try
        '
        Try
            ' Hacer referencia al ícono de clase.lgoSie
            Me.Icon = lgoSie.clase_icon
        Catch ex As Exception
        End Try
        txtCve.Focus()
    End Sub

    Private Sub txtCve_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCve.TextChanged
        If bLoad = True Then Exit Sub

        ' The lookup fires by itself only when the key reaches txtCve.MaxLength characters; with
        ' MaxLength 3, typing "12" waits and "125" runs Leer_Loc. Shorter keys go through Enter or
        ' Down in txtCve_KeyDown.
        If Len(txtCve.Text) <> txtCve.MaxLength Then
            Exit Sub
        Else
            Try
                ' A failed conversion, such as a number too large for Integer, becomes 0 and is
                ' rejected like a zero key.
                intLoc = CInt(txtCve.Text)
            Catch ex As Exception
                intLoc = 0
            End Try
            '
            If intLoc = 0 Then
                Beep()
                MessageBox.Show("El número de localización debe ser > 0", "No autorizado..", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            Else
                ' bolExiste decides only whether delete is offered; save is enabled either way,
                ' because Proceso_grabar inserts or updates by the same flag.
                Leer_Loc()
                If bolExiste = True Then
                    '' Existe la localización y se solicita Cambio/Borrado
                    CortarToolStripButton.Enabled = True
                Else
                    CortarToolStripButton.Enabled = False
                End If
                GuardarToolStripButton.Enabled = True
                Try
                    ' Locking the key keeps it tied to the record just looked up until
                    ' Inicializar_Campos enables it again.
                    txtCve.Enabled = False
                Catch ex As Exception
                End Try
                txtDes.Enabled = True
                txtDes.Focus()
            End If
        End If
    End Sub

    Private Sub txtCve_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCve.KeyDown
        ' Same lookup as the TextChanged path, but for a key of any nonzero length when Enter or
        ' the Down arrow is pressed.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtCve.Text) <> 0 Then
                Try
                    intLoc = CInt(txtCve.Text)
                Catch ex As Exception
                    intLoc = 0
                End Try
                '
                If intLoc = 0 Then
                    Beep()
                    MessageBox.Show("El número de localización debe ser > 0", "No autorizado..", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    Leer_Loc()
                    If bolExiste = True Then
                        '' Existe la localización y se solicita Cambio/Borrado
                        CortarToolStripButton.Enabled = True
                    Else
                        CortarToolStripButton.Enabled = False
                    End If
                    GuardarToolStripButton.Enabled = True
                    txtCve.Enabled = False
                    txtDes.Enabled = True
                    txtDes.Focus()
                End If
            Else
                txtCve.Focus()
            End If
        End If
    End Sub

    Private Sub txtCve_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCve.KeyPress
        ' Enter, Tab and Escape are swallowed; any other key passes only if it is a digit or a
        ' control key such as Backspace.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub grdTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdMot.Click
        ' CurrentRowIndex is -1 when the grid has no current row.
        If Me.grdMot.CurrentRowIndex = -1 Then Exit Sub
        ''
        grdMot.Select(grdMot.CurrentRowIndex)
        ''
        txtCve.Text = davMot(grdMot.CurrentRowIndex).Item("aCve").ToString.Trim
        txtDes.Text = davMot(grdMot.CurrentRowIndex).Item("aDes").ToString.Trim
        ''
        txtCve.Enabled = False
        txtDes.Enabled = True
        GuardarToolStripButton.Enabled = True
        CortarToolStripButton.Enabled = True
        ' A row taken from the grid is an existing location, so saving it must UPDATE rather than
        ' INSERT.
        bolExiste = True
        ''
        txtDes.Focus()
    End Sub
    ''' <summary>
    ''' Opens a connection, loads vwLoc into the table "tabMca", binds its default view to the grid
    ''' and shows the row count in lblReg. The connection is closed and disposed each time and set
    ''' up again on the next call.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDMot.ConnectionString = modstrcnnBDRFC
            cnnBDMot.Open()
            ''
            strMot = "SELECT * FROM vwLoc "
            dapMot.SelectCommand = New SqlClient.SqlCommand(strMot, cnnBDMot)
            dasMot = New DataSet
            dapMot.Fill(dasMot, "tabMca")
            ''
            datMot = dasMot.Tables("tabMca")
            If Not dasMot Is Nothing Then
                davMot = New DataView
                davMot = dasMot.Tables("tabMca").DefaultView
                grdMot.DataSource = davMot
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapMot.Dispose()
            dasMot.Dispose()
            cnnBDMot.Close()
            cnnBDMot.Dispose()
        End Try
        lblReg.Text = davMot.Count.ToString
    End Sub
    ''' <summary>
    ''' Clears bolExiste and txtDes, then reads the RfcLoc row for intLoc; column 1 is taken as the
    ''' description. If that value cannot be read as a string, the description stays blank but the
    ''' record still counts as existing.
    ''' </summary>
    Private Sub Leer_Loc()
        Try
            bolExiste = False
            txtDes.Text = ""
            cnnBDCxp.ConnectionString = modstrcnnBDRFC
            cnnBDCxp.Open()
            ''
            strPdv = "SELECT * FROM RfcLoc WHERE RfcLoc_Cve = " & PreparaStr(intLoc)
            cmdPdv = New SqlClient.SqlCommand(strPdv, cnnBDCxp)
            dapPdv.SelectCommand = New SqlClient.SqlCommand(strPdv, cnnBDCxp)
            darPdv = cmdPdv.ExecuteReader()
            If darPdv.HasRows Then
                If darPdv.Read() Then
                    Try
                        txtDes.Text = darPdv.GetString(1).Trim
                    Catch ex As Exception
                        txtDes.Text = ""
                    End Try
                    bolExiste = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdPdv.Dispose()
            dapPdv.Dispose()
            If darPdv IsNot Nothing Then darPdv.Close()
            cnnBDCxp.Close()
            cnnBDCxp.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Validates the description first, then writes with UPDATE when bolExiste is True and with
    ''' INSERT otherwise. The commands stored on dapMot are not run by the adapter; execution
    ''' happens in Actualiza_datos from strDatos.
    ''' </summary>
    Private Sub Proceso_grabar()
        If ValidaDesc() = False Then
            txtDes.Focus()
            Exit Sub
        End If
        Try
            strDes = txtDes.Text.Trim
        Catch ex As Exception
            strDes = ""
        End Try
        Try
            If bolExiste = True Then
                ''  MODIFICACION
                strMot = "UPDATE RfcLoc " & _
                "SET RfcLoc_Des = @Des" & _
                " WHERE RfcLoc_Cve = " & PreparaStr(intLoc)
                dapMot.UpdateCommand = New SqlClient.SqlCommand(strMot, cnnBDCxp)
                strDatos = strMot
                Actualiza_datos()
                ' On failure the logging is skipped, but the fields are still cleared below.
                If bolErrDatos Then Exit Try
                ''
                strMsg = intLoc.ToString & " " & txtDes.Text
                strTipo = "M"
                strActividad = "Modificación localización: " & " " & strMsg
                Registra_seguridad()
                ''
                Beep()
            Else
                ''  ALTA
                bolExiste = True
                ''
                strMot = "INSERT INTO RfcLoc VALUES (" & PreparaStr(intLoc) & "," & "@Des" & ")"
                dapMot.InsertCommand = New SqlClient.SqlCommand(strMot, cnnBDCxp)
                strDatos = strMot
                Actualiza_datos()
                If bolErrDatos Then Exit Try
                ''
                strMsg = intLoc.ToString & " " & txtDes.Text
                strTipo = "A"
                strActividad = "Alta localización: " & " " & strMsg
                Registra_seguridad()
                ''
                Beep()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapMot.Dispose()
        End Try
        ' The form is reset whether or not the write succeeded.
        Inicializar_Campos()
    End Sub
    Private Sub Proceso_Borrar()
        Beep()
        ' The No button is the default, so pressing Enter does not delete; Chr(13) breaks the
        ' message into lines.
        Me.Respuesta = MessageBox.Show("¿ Desea borrar la localización " & txtCve.Text & " " & txtDes.Text.Trim & " ?" & Chr(13) & "Serán borradas de la tabla de aplicación contable" & Chr(13) & Chr(13) & "Confirmar...", "Borrar localización...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Respuesta = MsgBoxResult.Yes Then
            strMot = "DELETE RfcLoc WHERE RfcLoc_Cve = " & PreparaStr(intLoc)
            dapMot.DeleteCommand = New SqlClient.SqlCommand(strMot, cnnBDMot)
            strDatos = strMot
            Actualiza_datos()
            ' The RfcTabApl rows with the same key are removed only when the RfcLoc delete
            ' succeeded, and the deletion is logged whatever the second delete returns.
            If Not bolErrDatos Then
            ''
            strMot = "DELETE RfcTabApl WHERE RfcTabApl_Cve = " & PreparaStr(intLoc)
            dapMot.DeleteCommand = New SqlClient.SqlCommand(strMot, cnnBDMot)
            strDatos = strMot
            Actualiza_datos()
            ''
            strMsg = txtCve.Text & " " & txtDes.Text
            strTipo = "B"
            strActividad = "Borra localización: " & " " & strMsg
            Registra_seguridad()
            ''
            Beep()
            End If
        End If
        Inicializar_Campos()
    End Sub
    Private Sub Actualiza_datos()
        bolErrDatos = False
        Try
            cnnBDMot.ConnectionString = modstrcnnBDRFC
            cnnBDMot.Open()
            ''
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDMot)
            cmdDatos.Parameters.AddWithValue("@Des", If(strDes, ""))
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            bolErrDatos = True
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDMot.Close()
            cnnBDMot.Dispose()
        End Try
    End Sub
    Private Function ValidaDesc() As Boolean
        ' Rejects an empty description and one that begins with a space, so " Norte" fails even
        ' though Proceso_grabar would trim it.
        If txtDes.Text = "" Or Len(txtDes.Text) = 0 Or Mid(txtDes.Text, 1, 1) = " " Then
            Beep()
            ErrorProv.SetError(Me.txtDes, "Debe ingresar una descripción")
            ValidaDesc = False
            Exit Function
        End If
        ''
        ErrorProv.SetError(Me.txtDes, "")
        ValidaDesc = True
    End Function
    ''' <summary>
    ''' Clears and unlocks the key, locks the description and disables save and delete. bolExiste
    ''' and intLoc are not reset here; the next lookup or grid click sets them again.
    ''' </summary>
    Private Sub Inicializar_Campos()
        txtCve.Text = ""
        txtDes.Text = ""
        txtCve.Enabled = True
        Try
            txtDes.Enabled = False
        Catch ex As Exception
        End Try

        ''
        ErrorProv.SetError(Me.txtCve, "")
        ErrorProv.SetError(Me.txtDes, "")
        ''
        GuardarToolStripButton.Enabled = False
        CortarToolStripButton.Enabled = False
        ''
        txtCve.Focus()
    End Sub
    Private Function PreparaStr(ByVal strValor As String) As String
        ' A blank value becomes an unquoted NULL; otherwise single quotes are doubled and the
        ' trimmed value is quoted, so O'Neil becomes 'O''Neil'.
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function
    ''' <summary>
    ''' Takes strTipo and strActividad as set by the caller; this form uses M for change, A for add
    ''' and B for delete.
    ''' </summary>
    Sub Registra_seguridad()
        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso.Trim
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad.Trim
        ''
        claRegSeg.Registra_Seguridad()
    End Sub

    ''' <summary>
    ''' Clears the fields and reloads the grid so changes from elsewhere become visible.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Inicializar_Campos()
        Exhibe_grid()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor

        ' The key is parsed again from the text shown, because a grid click can change txtCve
        ' without updating intLoc.
        Try
            intLoc = CInt(txtCve.Text)
        Catch ex As Exception
            intLoc = 0
        End Try
        '
        If intLoc = 0 Then
            Beep()
            MessageBox.Show("El número de localización debe ser > 0", "No autorizado..", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        '
        Try
            ' The current row index is kept so the same position can be selected again after the
            ' reload; it refers to a position, so after an insert or delete it may point at a
            ' different location.
            intCRI = grdMot.CurrentRowIndex
        Catch ex As Exception
            intCRI = 0
        End Try
        Proceso_grabar()
        Exhibe_grid()
        If grdMot.CurrentRowIndex = -1 Then Exit Sub
        Try
            grdMot.CurrentRowIndex = intCRI
            grdMot.UnSelect(intCRI)
            grdMot.Select(intCRI)
        Catch ex As Exception
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub CortarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CortarToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        ''
        strMotX = txtCve.Text
        ''
        Try
            intLoc = CInt(txtCve.Text)
        Catch ex As Exception
            intLoc = 0
        End Try
        '
        If intLoc = 0 Then
            Beep()
            MessageBox.Show("El número de localización debe ser > 0", "No autorizado..", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Proceso_Borrar asks for confirmation and clears the fields; the grid is reloaded
        ' afterwards whether or not anything was deleted.
        Proceso_Borrar()
        '
        Exhibe_grid()
        Cursor.Current = Cursors.Default
    End Sub
End Class
