' Maintains the web branch table RfcSuc: a grid lists every row of the view vwSuc, and three boxes
' edit the key, description and URL of one branch. Typing a three-digit key, or clicking a grid
' row, unlocks the description and URL boxes. bolNvoCdx decides whether a save runs an INSERT (key
' typed) or an UPDATE (row clicked). Each write builds its SQL text and the parDatos list together
' through PreparaStr and runs it in Actualiza_datos; saves that succeed are logged through
' Registra_seguridad. The form then clears its boxes and reloads the grid, and one connection
' object is opened and closed around every read and write.
Imports System.Math
Imports System.Transactions
Imports System.Data.SqlClient

Public Class frmRfc_ManAltSuc
    '======================================================================
    ' OBJETIVO:     Mantenimiento a la tabla de alta de sucursales web  
    '======================================================================

#Region "Declaraciones"
    ''' <summary>
    ''' Shared by Exhibe_grid, Actualiza_datos and the save and delete routines; each use sets the
    ''' connection string, opens it and closes it when done, so no routine may expect it to stay
    ''' open.
    ''' </summary>
    Dim cnnBDRfc As New SqlClient.SqlConnection
    Dim cmdDatos As New SqlClient.SqlCommand

    'Variables para la preventa
    Dim strDatos As String
    Dim dapVenta As New SqlClient.SqlDataAdapter
    Dim dasVenta As New DataSet
    Dim cmdVenta As New SqlClient.SqlCommand
    Dim strVenta As String
    Dim davVenta As New DataView
    Dim datVenta As New DataTable

    'Variables para alta de cadwna 
    Dim dapCdx As New SqlClient.SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlClient.SqlCommand
    Dim strCdx As String
    ''' <summary>
    ''' Default view of the last grid load. grdCdx_Click reads rows from it by the grid's current
    ''' index, and Exhibe_grid replaces it only when a fill succeeds.
    ''' </summary>
    Dim davCdx As New DataView
    Dim datCdx As New DataTable
    Dim DarCdx As SqlClient.SqlDataReader

    Dim bolExisteRegistro As Boolean
    Dim intMensaje As Integer
    Dim Respuesta
    ''' <summary>
    ''' Set by Actualiza_datos to True when the last statement failed; saves check it to skip the
    ''' audit entry.
    ''' </summary>
    Dim bolError As Boolean
    Dim intI As Integer
    Dim strTemporal As String
    Dim MsgErr(10) As String
    Dim toolTip As New ToolTip()

    'Declaración de variables
    Dim strNumRps As String
    Dim strFechag As String
    Dim strHorag As String
    Dim strCt1 As String
    Dim strCt2 As String
    Dim strDes As String
    Dim strUrl As String
    Dim intCRI As Integer
    ''' <summary>
    ''' True means the next save inserts a new branch. Inicializar_camposTxt sets it, and only a
    ''' grid click clears it, which switches the save to an UPDATE.
    ''' </summary>
    Dim bolNvoCdx As Boolean

    'Parámetros de la sentencia a ejecutar
    Dim parDatos As New List(Of SqlClient.SqlParameter)
#End Region

    Private Sub frmAnv_ManAltaSalones_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim MiResizeForm As claseResizeForm
        Dim MiLogoSierra As claseLogoSierra

        Try
            PicLogo.Image = Image.FromFile(modPathImag & "\sierra1x.png")
        Catch Ex As Exception

        End Try


        Exhibe_grid()

        Inicializar_camposTxt()

        ActivarInactivar_controles(False)


        Call Msg_Error()

        'Redimensionamos el form
        MiResizeForm = New claseResizeForm
        MiResizeForm.ResizeForm(Me, mWidht, mHeight)

        'Para redimensionar el grid
        mGrd = grdCdx
        ' ResizeGrid takes no argument and works on the shared mGrd, so mGrd must point at this
        ' grid first.
        MiResizeForm.ResizeGrid()

        Me.CenterToScreen()

        'Para pintar los logos
        MiLogoSierra = New claseLogoSierra
        MiLogoSierra.clase_ExhibeLogo()

        Try
            PicLogo.Image = MiLogoSierra.clase_picLogo1c
        Catch ex As Exception

        End Try

        'Para mostrar el icono del form
        Try
            Me.Icon = MiLogoSierra.clase_icon
        Catch ex As Exception

        End Try

        txtClave.Focus()

    End Sub

    ''' <summary>
    ''' Leaves the form in new-entry state on close: empty boxes, key unlocked, description and URL
    ''' locked.
    ''' </summary>
    Private Sub frmCnr_AltaSalones_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Inicializar_camposTxt()

        ActivarInactivar_controles(False)

        txtClave.Enabled = True

        txtClave.Focus()

    End Sub

    Private Sub txtClave_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClave.TextChanged

        ' Three characters make a complete key. The box locks so the key can't change while the
        ' rest is edited, and description and URL open; this also fires after KeyDown pads a
        ' shorter key.
        If Len(txtClave.Text) = 3 Then

            txtClave.Enabled = False

            'Activamos controles
            ActivarInactivar_controles(True)

            txtDes.Focus()

        End If

    End Sub

    Private Sub txtClave_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClave.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then

            ' Enter or Down on an empty key keeps focus. Otherwise the key is left-padded with
            ' zeros to three digits, e.g. "7" becomes "007", and that length-3 text makes
            ' TextChanged lock the key and open the other boxes.
            If Len(txtClave.Text) = 0 Then
                txtClave.Focus()
            Else
                'Rellenamos con ceros
                txtClave.Text = StrDup(3 - Len(txtClave.Text), "0") & txtClave.Text
            End If
            
        End If

    End Sub

    Private Sub txtClave_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtClave.KeyPress
        ' Enter, Tab and Escape are marked handled so the box ignores their characters; KeyDown,
        ' which fires first, still acts on Enter. Any other key passes only if it is a digit or a
        ' control key such as Backspace.
        Select Case e.KeyChar
            Case Chr(13), Chr(9), Chr(27)
                e.Handled = True
            Case Else
                If Char.IsNumber(e.KeyChar) Or _
                    Char.IsControl(e.KeyChar) Then
                    MyBase.OnKeyPress(e)
                Else
                    e.Handled = True
                End If
        End Select
    End Sub

    Private Sub txtDes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDes.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtUrl.Focus()
        End If

    End Sub

    Private Sub txtUrl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUrl.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Enter or Down in the last box saves, so the keyboard path key, description, URL ends
            ' in a save.
            Proceso_grabar()
            txtClave.Focus()
        End If

    End Sub

    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click


        ' The grid's row index is read and written back unchanged; it is used to index davCdx only
        ' when the view has rows.
        intCRI = grdCdx.CurrentRowIndex
        If davCdx.Count > 0 Then grdCdx.CurrentRowIndex = intCRI

        If Val(davCdx.Count) > 0 Then

            Try
                ' Setting the key raises TextChanged, so a three-character key locks the box and
                ' opens description and URL; the fallback "00" has two characters and leaves them
                ' locked.
                txtClave.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aCve")
            Catch ex As Exception
                txtClave.Text = "00"
            End Try

            Try
                ' A null description makes the late-bound Trim throw, and the Catch turns it into
                ' an empty box; the URL below works the same way.
                txtDes.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aDes").Trim
            Catch ex As Exception
                txtDes.Text = ""
            End Try

            Try
                txtUrl.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aUrl").Trim
            Catch ex As Exception
                txtUrl.Text = ""
            End Try

            grdCdx.Select(grdCdx.CurrentRowIndex)

            ' The clicked row already exists, so the next save must UPDATE it instead of
            ' inserting.
            bolNvoCdx = False

            txtDes.Focus()

        End If

    End Sub

#Region "Procedimientos"

    ''' <summary>
    ''' Reloads every branch from vwSuc into the grid and davCdx. The connection is closed and
    ''' disposed in Finally, so each later use sets the connection string again, as Actualiza_datos
    ''' does.
    ''' </summary>
    Private Sub Exhibe_grid()

        Try

            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            strCdx = "SELECT * FROM vwSuc "

            dapCdx = New SqlClient.SqlDataAdapter(strCdx, cnnBDRfc)
            dasCdx = New DataSet()
            dapCdx.Fill(dasCdx, "tabCdx")
            If Not (dasCdx Is Nothing) Then
                grdCdx.DataSource = dasCdx.Tables("tabCdx")
                davCdx = dasCdx.Tables("tabCdx").DefaultView
                ' The grid only shows the branches, so an empty one has no row to edit.
                davCdx.AllowNew = False
                ' Moves the selection to the last row when the grid has rows.
                If davCdx.Count > 0 Then
                    grdCdx.CurrentRowIndex = davCdx.Count - 1
                    grdCdx.Select(davCdx.Count - 1)
                End If
            End If

        Catch mierror As Exception
            MessageBox.Show(mierror.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()

        End Try

        ' Runs after the Finally; if the fill failed, davCdx is still the previous view, so the
        ' count shown is the old one.
        lblReg.Text = davCdx.Count.ToString

    End Sub

    ''' <summary>
    ''' Description and URL must be non-empty after trimming. If either is blank, the routine exits
    ''' with focus on that box and nothing is cleared. Once past validation, the boxes are cleared
    ''' and the grid reloaded whether the statement worked or not.
    ''' </summary>
    Private Sub Proceso_grabar()

        Try
            strDes = txtDes.Text.Trim
        Catch ex As Exception
            strDes = ""
        End Try

        Try
            strUrl = txtUrl.Text.Trim
        Catch ex As Exception
            strUrl = ""
        End Try

        If strDes = "" Then
            Beep()
            MessageBox.Show("Debe indicar una descripción", "No autorizado...")
            txtDes.Focus()
            Exit Sub
        End If

        If Len(strUrl) = 0 Then
            Beep()
            MessageBox.Show("Debe indicar una dirección Url", "No autorizado...")
            txtUrl.Focus()
            Exit Sub
        End If

        If bolNvoCdx = False Then

            ' PreparaStr is called in text order, so @p0 is the description, @p1 the URL and @p2
            ' the key; a blank key becomes the literal NULL with no parameter.
            Try

                ' ''Actualizamos el maestro
                strCdx = "UPDATE RfcSuc " & _
                "SET RfcSuc_Des = " & PreparaStr(strDes) & " " & _
                ",RfcSuc_Url = " & PreparaStr(strUrl) & _
                " WHERE RfcSuc_Cve = " & PreparaStr(txtClave.Text)


                dapCdx.UpdateCommand = New SqlClient.SqlCommand(strCdx, cnnBDRfc)

                strDatos = strCdx
                Actualiza_datos()
                If bolError Then Exit Try

                ' Registra_seguridad takes no arguments, so strTipo and strActividad must be set
                ' just before it; the Exit Try above skips this when the update failed.
                strTipo = "M"
                strActividad = "Modificación sucursal Web  " & txtClave.Text.Trim & "  " & txtDes.Text.Trim & "  " & txtUrl.Text.Trim
                Registra_seguridad()

            Catch er As Exception
                MessageBox.Show(er.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapCdx.Dispose()
                Beep()
            End Try

        Else

            ' The INSERT has no column list, so RfcSuc must take exactly these three values in
            ' key, description, URL order; with a non-blank key they are @p0 to @p2 in that order.
            Try

                ' ''Actualizamos el maestro
                strCdx = "INSERT INTO RfcSuc VALUES (" & _
                PreparaStr(txtClave.Text.Trim) & "," & _
                PreparaStr(strDes) & "," & _
                PreparaStr(strUrl) & ")"

                dapCdx.InsertCommand = New SqlClient.SqlCommand(strCdx, cnnBDRfc)

                strDatos = strCdx
                Actualiza_datos()
                If bolError Then Exit Try

                strTipo = "A"
                strActividad = "Alta sucursal Web  " & txtClave.Text.Trim & "  " & txtDes.Text.Trim & "  " & txtUrl.Text.Trim
                Registra_seguridad()

            Catch er As Exception
                MessageBox.Show(er.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapCdx.Dispose()
                Beep()
            End Try

        End If

        ' Reached after either branch: the form returns to new-entry state and the reloaded grid
        ' shows the change.
        Inicializar_camposTxt()

        ActivarInactivar_controles(False)

        Exhibe_grid()

        txtClave.Enabled = True

        txtClave.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the branch whose key is in txtClave, then resets the form and reloads the grid.
    ''' Failures of the statement are shown and swallowed inside Actualiza_datos, so this Catch does
    ''' not see them. No audit entry is written for deletes.
    ''' </summary>
    Private Sub Proceso_borrar()

        Try

            strCdx = "DELETE FROM RfcSuc WHERE RfcSuc_Cve = " & PreparaStr(txtClave.Text)

            dapCdx.DeleteCommand = New SqlClient.SqlCommand(strCdx, cnnBDRfc)

            strDatos = strCdx
            Actualiza_datos()

        Catch ex As Exception
            MessageBox.Show("Error al borrar: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            Beep()
        End Try

        Inicializar_camposTxt()

        ActivarInactivar_controles(False)

        txtClave.Enabled = True

        Exhibe_grid()

        txtClave.Focus()

    End Sub

    Private Sub Proceso_cancelar()
        Inicializar_camposTxt()

        ActivarInactivar_controles(False)

        txtClave.Enabled = True

        txtClave.Focus()

    End Sub

    ''' <summary>
    ''' Runs strDatos with the parameters PreparaStr collected, so the statement text and parDatos
    ''' must be built together right before this call. Errors are shown here and not passed on;
    ''' bolError tells callers whether the statement failed.
    ''' </summary>
    Private Sub Actualiza_datos()

        ' Reset first so a previous failure can't carry into this call's result.
        bolError = False

        Try

            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDRfc)
            cmdDatos.Parameters.AddRange(parDatos.ToArray())

            cmdDatos.ExecuteNonQuery()

        Catch er As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolError = True
        Finally
            ' Cleared even on failure, so the next statement numbers its parameters from @p0
            ' again; the connection is only closed here, not disposed.
            parDatos.Clear()
            cmdDatos.Dispose()
            cnnBDRfc.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Only description and URL are toggled; callers and TextChanged handle the key box separately.
    ''' </summary>
    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)
        txtDes.Enabled = bolValor
        txtUrl.Enabled = bolValor

    End Sub

    Private Sub Inicializar_camposTxt()
        txtClave.Text = ""
        txtDes.Text = ""
        txtUrl.Text = ""

        txtClave.Enabled = True

        ' Cleared boxes mean the next save is an insert.
        bolNvoCdx = True

    End Sub

    Private Function PreparaStr(ByVal strValor As String) As String

#Region "Procedimiento"
        'Descripción:                Si el campo esta vacio, entonces retorna el terminador NULL
        '                            en caso contrario, agrega el contenido del campo como parámetro
        '                            y retorna el nombre del parámetro
#End Region

        ' Example: an UPDATE with description "Centro", a URL and key "005" gets @p0, @p1 and @p2
        ' as parDatos grows from 0 to 3 entries. A blank or all-space value returns NULL and adds
        ' nothing; non-blank values are stored trimmed.
        If strValor.Trim = "" Then
            Return "NULL"
        Else

            Dim strNombre As String = "@p" & parDatos.Count
            parDatos.Add(New SqlClient.SqlParameter(strNombre, strValor.Trim))

            Return strNombre
        End If

    End Function

    Private Function ValidaCampos() As Boolean

        If txtDes.Text = "" Then
            Beep()
            ErrorProv.SetError(txtDes, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtDes, "")
        End If


        If txtUrl.Text = "" Then
            Beep()
            ErrorProv.SetError(txtUrl, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtDes, "")
        End If

        Return True

    End Function

    ''' <summary>
    ''' Fills indexes 0 to 7 of MsgErr; indexes 8 to 10 stay Nothing.
    ''' </summary>
    Private Sub Msg_Error()

        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"

    End Sub
#End Region

#Region "Botones"
    ''' <summary>
    ''' New only resets the form; bolNvoCdx goes back to True through Inicializar_camposTxt.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Proceso_cancelar()
        txtClave.Focus()
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        intMensaje = 1

        Respuesta = MessageBox.Show("Desea borrar la sucursal ?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)

        ' MessageBox.Show returns DialogResult.Yes, which equals vbYes, so only Yes deletes; No
        ' leaves the data unchanged.
        If Respuesta = vbYes Then
            Proceso_borrar()
            txtClave.Focus()
            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Same save path as pressing Enter in the URL box.
    ''' </summary>
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Proceso_grabar()
        txtClave.Focus()
    End Sub
#End Region

End Class
