' Maintains the WebTab table, which pairs a five-digit PLU starting with 9 with a two-digit
' payment-method code, and lists rows from the vwTab view in a grid. Typing a full-length PLU runs
' Leer_Plu, which sets bolExiste and whether delete is enabled; clicking a grid row loads both
' fields and marks the record as existing. Save and delete put their SQL in strDatos and hand the
' parameters to Actualiza_datos, and the toolbar handler then reloads the grid. All database
' methods share cnnBDWeb: each sets its connection string, opens it, and closes and disposes it in
' a Finally block.
Imports System.Data.SqlClient


Public Class frmRfc_AltaPluMp
    Inherits System.Windows.Forms.Form
    'Declaracion de variables 
    Dim cnnBDWeb As New SqlConnection
    Dim dapCdx As New SqlDataAdapter
    Dim cmdCdx As New SqlCommand
    Dim darCdx As SqlDataReader
    Dim dasCdx As New DataSet
    Dim davCdx As New DataView
    Dim datCdx As New DataTable
    Dim strCdx As String
    ''' <summary>
    ''' SQL text that Proceso_Grabar and Proceso_Borrar set just before calling Actualiza_datos,
    ''' which runs whatever it holds.
    ''' </summary>
    Dim strDatos As String
    Dim cmdDatos As New SqlCommand
    ''' <summary>
    ''' True when the PLU on screen is known to exist in WebTab; it makes a save use UPDATE instead
    ''' of INSERT, and through txtPlu_TextChanged it decides whether delete is enabled.
    ''' </summary>
    Dim bolExiste As Boolean
    Dim Respuesta As Object
    ''' <summary>
    ''' Stays True until the first grid load finishes, so the TextChanged handlers run no lookups
    ''' while the form is still being filled.
    ''' </summary>
    Dim bLoad As Boolean = True

    Private Sub frmWeb_AltaPluMp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Inicializar_Campos()
        Exhibe_grid()
        ' Cleared only after Inicializar_Campos and Exhibe_grid, so emptying the text boxes during
        ' load does not trigger a lookup.
        bLoad = False
        lblMetPag.Text = "Forma de pago"
        fraMetPag.Visible = False
        fraForPag.Visible = True

        Dim clase_resize As claseResizeForm
        clase_resize = New claseResizeForm
        'objeto
        clase_resize.ResizeForm(Me, mWidht, mHeight)
        'tamaño de la forma frmPpal

        'pasamos la grilla a la forma modulo 
        mGrd = grdCdx

        clase_resize.ResizeGrid()

        'Centramos  la forma en el centro de la pantalla 
        Me.CenterToScreen()

        '**************************************************************************************************
        '**Buscamos e insertamos el logo marca de nuestro cliente
        '**************************************************************************************************
        Dim clase_LogoSierra As claseLogoSierra

        clase_LogoSierra = New claseLogoSierra
        '**************************************************************************************************

        'Buscamos la imagen
        '*******************
        clase_LogoSierra.clase_ExhibeLogo()
        ' Each logo assignment has its own empty Catch, so a missing image does not stop the icon
        ' being set, and neither failure stops the form from opening.
        Try
            PicLogo.Image = clase_LogoSierra.clase_picLogo1c
        Catch exbpl As Exception

        End Try
        Try
            Me.Icon = clase_LogoSierra.clase_icon
            'leemos desde la DLL un icono especifico para nuestros clientes

        Catch ex As Exception

        End Try
        txtPlu.Focus()

    End Sub

    ''' <summary>
    ''' Validates the input, then updates the payment method if the PLU exists or inserts a new row
    ''' otherwise, and clears the fields afterwards.
    ''' </summary>
    Private Sub Proceso_Grabar()

        ' On invalid input it returns before Inicializar_Campos, so the entered values stay on
        ' screen for correction.
        If ValidarCampos() = False Then
            txtPlu.Focus()
            Exit Sub
        End If

        '*
        '* graba registro nuevo
        '*
        Try
            If bolExiste = True Then
                strCdx = "UPDATE WebTab " & _
                         "SET WebTab_MetPag = @MetPag" & _
                         " WHERE WebTab_Plu = @Plu"
                dapCdx.UpdateCommand = New SqlCommand(strCdx, cnnBDWeb)
                strDatos = strCdx
                ' The parameters are passed as a ParamArray and matched by name, so their order
                ' need not follow the statement.
                Actualiza_datos(ParametroStr("@MetPag", txtMp.Text), ParametroStr("@Plu", txtPlu.Text))
                Beep()

            Else
                bolExiste = True
                ' The INSERT names no columns, so it depends on WebTab having the PLU first and
                ' the payment method second, the same order Leer_Plu relies on when it reads
                ' column 1.
                strCdx = "INSERT INTO WebTab VALUES (@Plu," & _
                         "@MetPag)"
                dapCdx.InsertCommand = New SqlCommand(strCdx, cnnBDWeb)
                strDatos = strCdx
                Actualiza_datos(ParametroStr("@Plu", txtPlu.Text), ParametroStr("@MetPag", txtMp.Text))
                Beep()

            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
        End Try
        Inicializar_Campos()

    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button and deletes the WebTab row for the PLU
    ''' on screen only on Yes; the reply is compared with MsgBoxResult.Yes, which has the same value
    ''' as DialogResult.Yes. The fields are cleared either way.
    ''' </summary>
    Private Sub Proceso_Borrar()

        '*
        '* borra el  registro actual 
        '*
        Beep()
        ' Se prepara para borrar el último registro que exhibe.
        Respuesta = MessageBox.Show("Desea borrar el Plu " & txtPlu.Text & " ?" & Chr(13) & Chr(13) & _
        "Confirmar...", "Borrar tablero...", _
        MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
        MessageBoxDefaultButton.Button2)

        '                                          
        ' Si se eligió "Sí", borra el renglón desde la 
        ' conexión a la base de datos.
        If Respuesta = MsgBoxResult.Yes Then
            ' Crea la instrucción para borrarlo y la asigna al comando de eliminación 
            ' del DataAdapter.
            strCdx = "DELETE WebTab WHERE WebTab_Plu = @Plu"


            dapCdx.DeleteCommand = New SqlCommand(strCdx, cnnBDWeb)
            strDatos = strCdx
            ' Llama a Actualiza_datos para que borre el renglón actual de la 
            ' conexión a la base de datos.
            Actualiza_datos(ParametroStr("@Plu", txtPlu.Text))

            Beep()

        End If
        Inicializar_Campos()

    End Sub

    ''' <summary>
    ''' Returns False at the first rule that fails and flags that box through ErrorProv; each error
    ''' is cleared only when its own check passes.
    ''' </summary>
    Private Function ValidarCampos() As Boolean

        ' The PLU must be exactly five characters and must not start with a space; for example
        ' 9123 fails here on length.
        If txtPlu.Text = "" Or Len(txtPlu.Text) = 0 Or Mid(txtPlu.Text, 1, 1) = " " Or Len(txtPlu.Text) <> 5 Then
            Beep()
            ErrorProv.SetError(Me.txtPlu, "Debe ingresar un plu de pago")
            Return False
        End If
        ' A five-character PLU must also start with 9, so 91234 passes and 81234 is rejected with
        ' the same message.
        If Mid(txtPlu.Text, 1, 1) = "9" Then
            ErrorProv.SetError(Me.txtPlu, "")
        Else
            Beep()
            ErrorProv.SetError(Me.txtPlu, "Debe ingresar un plu de pago")
            Return False
        End If


        ' Only the listed two-digit codes are accepted, compared as text, so 05 passes while 5 or
        ' 07 fails.
        Select Case txtMp.Text
            Case "01"
            Case "02"
            Case "03"
            Case "04"
            Case "05"
            Case "06"
            Case "08"
            Case "12"
            Case "13"
            Case "14"
            Case "15"
            Case "17"
            Case "23"
            Case "24"
            Case "25"
            Case "26"
            Case "27"
            Case "28"
            Case "29"
            Case "30"
            Case "99"
            Case Else
                Beep()
                ErrorProv.SetError(Me.txtMp, "Debe ingresar un método de pago")
                Return False
        End Select
        ErrorProv.SetError(Me.txtMp, "")

        Return True

    End Function

    ''' <summary>
    ''' Opens the shared connection, runs strDatos once with the given parameters, and always closes
    ''' and disposes the connection. Errors are shown in a message box and not raised, so callers
    ''' such as Proceso_Grabar carry on and clear the fields.
    ''' </summary>
    Private Sub Actualiza_datos(ByVal ParamArray parametros() As SqlParameter)

        '*
        '* actualiza  las bd WebTab
        '*
        Try
            ' Abre la base de datos.
            cnnBDWeb.ConnectionString = modstrcnnBDRFC
            cnnBDWeb.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDWeb)
            cmdDatos.Parameters.AddRange(parametros)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDWeb.Close()
            cnnBDWeb.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Fills the table tabTab from the vwTab view, binds its default view to the grid, selects the
    ''' first row if there is one, and shows the row count in lblReg.
    ''' </summary>
    Private Sub Exhibe_grid()

        '*
        '* exhibe los registros en el grid tabTab
        '* utiliza los DataAdapter
        '*

        Try

            ' Crea las conexiones necesarias.
            cnnBDWeb.ConnectionString = modstrcnnBDRFC
            cnnBDWeb.Open()
            strCdx = "SELECT * FROM vwTab "
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDWeb)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabTab")
            datCdx = dasCdx.Tables.Item("tabTab")

            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabTab").DefaultView
                ' davCdx stays bound to the grid after the Finally block disposes the adapter and
                ' the data set, and grdCdx_Click reads rows from it by grid index.
                grdCdx.DataSource = davCdx
                ' The grid only shows the rows, so an empty one has no row to edit.
                davCdx.AllowNew = False
                If davCdx.Count > 0 Then
                    grdCdx.Select(0)
                End If

            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDWeb.Close()
            cnnBDWeb.Dispose()
        End Try

        ' Runs after the Try block, so if the load failed the label shows the count of whatever
        ' view davCdx held before.
        lblReg.Text = davCdx.Count.ToString
        txtPlu.Focus()

    End Sub

    ''' <summary>
    ''' Clears both boxes, marks the record as new, and disables save and delete. The empty PLU is
    ''' shorter than a full one, so txtPlu_TextChanged runs no lookup.
    ''' </summary>
    Private Sub Inicializar_Campos()

        txtPlu.Text = ""
        txtMp.Text = ""
        bolExiste = False

        GuardarToolStripButton.Enabled = False
        CortarToolStripButton.Enabled = False

    End Sub

    ''' <summary>
    ''' Copies the clicked row's aPlu and aMetPag columns into the boxes, using CurrentRowIndex as
    ''' the position in davCdx.
    ''' </summary>
    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click

        If davCdx.Count > 0 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
            Try
                ' When this changes the text, txtPlu_TextChanged fires and, for a full-length PLU,
                ' runs Leer_Plu; the next step then overwrites txtMp with the grid value.
                txtPlu.Text = davCdx(grdCdx.CurrentRowIndex)("aPlu").ToString.Trim
            Catch ex As Exception
                txtPlu.Text = ""
            End Try
            Try
                txtMp.Text = davCdx(grdCdx.CurrentRowIndex)("aMetPag").ToString.Trim
            Catch ex As Exception
                txtMp.Text = ""
            End Try
            ' Marks the record as existing even if the boxes fell back to empty, so a save from
            ' here issues an UPDATE.
            bolExiste = True
        End If

    End Sub

    ''' <summary>
    ''' Builds a VarChar parameter from the trimmed text; blank or all-space text becomes DBNull, so
    ''' "  " is sent as NULL.
    ''' </summary>
    Private Function ParametroStr(ByVal strNombre As String, ByVal strValor As String) As SqlParameter

        ' Prepara un parámetro de cadena para una instrucción SQL;
        ' una cadena vacía se envía como NULL
        Dim parametro As New SqlParameter(strNombre, SqlDbType.VarChar)
        If strValor.Trim = "" Then
            parametro.Value = DBNull.Value
        Else
            parametro.Value = strValor.Trim
        End If
        Return parametro

    End Function

    Private Sub txtPlu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPlu.KeyDown

        ' Key codes 13 and 40 are Enter and Down arrow, and both move focus to the payment-method
        ' box.
        If e.KeyCode = 13 Or e.KeyCode = 40 Then
            txtMp.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Swallows Enter, Tab and Esc, lets digits and other control keys such as Backspace through,
    ''' and blocks every other character.
    ''' </summary>
    Private Sub txtPlu_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPlu.KeyPress

        If e.KeyChar = vbCr Or e.KeyChar = vbTab Or e.KeyChar = Chr(27) Then
            '13     vbCr       carriage return
            '9      vbTab      horizontal tab
            '27                 Esc
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub txtPlu_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlu.TextChanged

        If bLoad Then
            Exit Sub
        End If

        ' Once the PLU reaches the box's MaxLength, it looks the PLU up, enables delete only if
        ' the PLU exists, enables save, and moves focus to the payment-method box.
        If Len(Me.txtPlu.Text) = Me.txtPlu.MaxLength Then
            Leer_Plu()
            If bolExiste = True Then
                CortarToolStripButton.Enabled = True
            Else
                CortarToolStripButton.Enabled = False
            End If
            GuardarToolStripButton.Enabled = True
            Me.txtMp.Focus()
        End If

    End Sub

    Private Sub txtMp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMp.KeyDown

        ' Enter or Down arrow keeps focus on the payment-method box itself.
        If e.KeyCode = 13 Or e.KeyCode = 40 Then
            txtMp.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same filter as txtPlu_KeyPress, so the payment code can only be typed as digits.
    ''' </summary>
    Private Sub txtMp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMp.KeyPress

        If e.KeyChar = vbCr Or e.KeyChar = vbTab Or e.KeyChar = Chr(27) Then
            '13     vbCr       carriage return
            '9      vbTab      horizontal tab
            '27                 Esc
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub txtMp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMp.TextChanged

        If bLoad Then
            Exit Sub
        End If

        ' Checks the PLU length, not txtMp, so editing the payment method enables save only once a
        ' full-length PLU is present.
        If Len(Me.txtPlu.Text) = Me.txtPlu.MaxLength Then
            GuardarToolStripButton.Enabled = True
            Me.txtMp.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Clears txtMp and bolExiste, then reads the WebTab row for the current PLU; only the first
    ''' matching row is used.
    ''' </summary>
    Private Sub Leer_Plu()

        Try
            txtMp.Text = ""
            bolExiste = False
            ' Abre las conexiones necesarias 
            cnnBDWeb.ConnectionString = modstrcnnBDRFC
            cnnBDWeb.Open()

            strCdx = "SELECT * FROM WebTab " & _
                    "WHERE WebTab_Plu = @Plu"
            cmdCdx = New SqlCommand(strCdx, cnnBDWeb)
            cmdCdx.Parameters.Add(ParametroStr("@Plu", txtPlu.Text))
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDWeb)
            darCdx = cmdCdx.ExecuteReader

            ' When no row matches, txtMp stays empty and bolExiste stays False, so a later save
            ' inserts.
            If darCdx.HasRows Then
                If darCdx.Read Then
                    '** WebTab
                    Try
                        ' Column 1 is the payment method. A NULL there makes GetString throw, and
                        ' the Catch leaves the box empty.
                        txtMp.Text = darCdx.GetString(1).Trim
                    Catch ex As Exception
                        txtMp.Text = ""
                    End Try
                    bolExiste = True
                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdCdx.Dispose()
            dapCdx.Dispose()
            If darCdx IsNot Nothing Then darCdx.Close()
            cnnBDWeb.Close()
            cnnBDWeb.Dispose()
        End Try

    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click

        Cursor.Current = Cursors.WaitCursor
        Inicializar_Campos()
        Exhibe_grid()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' The grid is reloaded after saving even when validation failed, because Proceso_Grabar only
    ''' returns early.
    ''' </summary>
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click

        Cursor.Current = Cursors.WaitCursor
        Proceso_Grabar()
        Exhibe_grid()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Reloads the grid after Proceso_Borrar whether or not the deletion was confirmed.
    ''' </summary>
    Private Sub CortarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CortarToolStripButton.Click

        Cursor.Current = Cursors.WaitCursor
        Proceso_Borrar()
        Exhibe_grid()
        Cursor.Current = Cursors.Default

    End Sub

End Class
