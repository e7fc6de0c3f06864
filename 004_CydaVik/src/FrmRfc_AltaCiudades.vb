Imports System.Data.SqlClient

''' <summary>
''' Alta, cambio y baja de ciudades (RfcCiudades: clave, ciudad, estado, país). La clave se busca
''' al completar sus 3 caracteres o con Enter; una clave existente se modifica y una nueva se da de
''' alta. No se borra una ciudad asignada a un cliente. El menú contextual de la clave abre el
''' catálogo de ciudades.
''' </summary>
Public Class FrmRfc_AltaCiudades

    ''' <summary>
    ''' True only after Leer_Ciudad found the key in RfcCiudades. Proceso_grabar uses it to pick
    ''' UPDATE over INSERT, the delete button needs it, and the audit text uses it to choose between
    ''' "Modificación" and "Alta". Leer_Ciudad and Inicializar_camposTxt reset it to False.
    ''' </summary>
    Private bolExisteRegistro As Boolean

    Private Sub FrmRfc_AltaCiudades_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Una clave que quedó de otra consulta no se toma como elección del catálogo.
        modClaveCiudad = ""
        ' The form starts with every field empty and only the key box usable, so a key must be
        ' searched before anything can be edited or saved.
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)

        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        ' If the icon cannot be set, the error is ignored and the form keeps its default icon.
        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtClaveCiudad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClaveCiudad.TextChanged
        ' The search runs as soon as the key fills the box's MaxLength. Shorter keys wait for
        ' Enter or Down. Clearing the box gives length 0, so a reset never starts a search.
        If Len(txtClaveCiudad.Text) = txtClaveCiudad.MaxLength Then
            Proceso_claveCiudad()
        End If
    End Sub

    Private Sub txtClaveCiudad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClaveCiudad.KeyDown
        ' Down or Enter lets a key shorter than MaxLength be searched. An empty or blank key is
        ' stopped in Proceso_claveCiudad.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Proceso_claveCiudad()
        End If
    End Sub

    Private Sub mncCiudades_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncCiudades.Click
        Dim frmConsultarCiudades As New frmRfc_CatalogoCiudades
        frmConsultarCiudades.ShowDialog()
        frmConsultarCiudades.Dispose()

        If modClaveCiudad = "" Then
            txtClaveCiudad.Focus()
        Else
            ' Una clave de 3 caracteres dispara la búsqueda por TextChanged.
            txtClaveCiudad.Text = modClaveCiudad
            ' A full-length key has already been searched through TextChanged, which disables the
            ' box, so this call is skipped. For example, a 2-character key leaves the box enabled
            ' and is searched here.
            If txtClaveCiudad.Enabled Then Proceso_claveCiudad()
        End If
    End Sub

    ''' <summary>
    ''' Either way the city fields are then opened for editing: a found key fills them from the
    ''' table, and an unknown key leaves them blank for a new record.
    ''' </summary>
    Private Sub Proceso_claveCiudad()
        If txtClaveCiudad.Text.Trim = "" Then
            Beep()
            ErrorProv.SetError(txtClaveCiudad, "Este campo requiere información")
            Exit Sub
        End If
        ErrorProv.SetError(txtClaveCiudad, "")

        Leer_Ciudad()
        ActivarInactivar_controles(True)
        ' The key is locked after the read, so save and delete always act on the same key that was
        ' read. Only Proceso_cancelar unlocks it.
        txtClaveCiudad.Enabled = False
        txtNombreCiudad.Focus()
    End Sub

    Private Sub Leer_Ciudad()
        ' Clearing first means that a missing key, or a failed query, leaves blank fields and
        ' bolExisteRegistro False. A later save then takes the INSERT path.
        bolExisteRegistro = False
        txtNombreCiudad.Clear()
        txtNombreEstado.Clear()
        txtNombrePais.Clear()
        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                Using cmdCiudades As New SqlCommand("SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @Clave", cnnBDRFC)
                    cmdCiudades.Parameters.AddWithValue("@Clave", txtClaveCiudad.Text.Trim)
                    cnnBDRFC.Open()
                    Using darCiudades As SqlDataReader = cmdCiudades.ExecuteReader()
                        If darCiudades.Read() Then
                            ' Por posición, como los demás lectores: 1 ciudad, 2 estado, 3 país.
                            txtNombreCiudad.Text = If(darCiudades.IsDBNull(1), "", darCiudades.GetString(1).Trim)
                            txtNombreEstado.Text = If(darCiudades.IsDBNull(2), "", darCiudades.GetString(2).Trim)
                            txtNombrePais.Text = If(darCiudades.IsDBNull(3), "", darCiudades.GetString(3).Trim)
                            bolExisteRegistro = True
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Proceso_grabar()
        ' Only the city name is required. State and country may be saved empty.
        If txtNombreCiudad.Text.Trim = "" Then
            Beep()
            ErrorProv.SetError(txtNombreCiudad, "Este campo requiere información")
            txtNombreCiudad.Focus()
            Exit Sub
        End If
        ErrorProv.SetError(txtNombreCiudad, "")

        Dim strSql As String
        If bolExisteRegistro Then
            strSql = "UPDATE RfcCiudades SET RfcCiudades_NombreCiudad = @Ciudad, RfcCiudades_NombreEstado = @Estado, " & _
                     "RfcCiudades_NombrePais = @Pais WHERE RfcCiudades_ClaveCiudad = @Clave"
        Else
            ' The INSERT has no column list, so it depends on the table's column order being
            ' clave, ciudad, estado, país.
            strSql = "INSERT INTO RfcCiudades VALUES (@Clave, @Ciudad, @Estado, @Pais)"
        End If

        ' On failure the form stays in edit mode with the typed values, so the user can retry or
        ' cancel.
        If Not Actualiza_datos(strSql, True) Then Exit Sub

        ' Registra_seguridad reads these two values. For example, a new key ABC with the name
        ' Puebla logs type "A" and the text "Alta: Ciudad, ABC, Puebla".
        strTipo = If(bolExisteRegistro, "M", "A")
        strActividad = If(bolExisteRegistro, "Modificación: ", "Alta: ") & "Ciudad, " & txtClaveCiudad.Text.Trim & ", " & txtNombreCiudad.Text.Trim
        Registra_seguridad()
        ' The saved key and name are left in the module values before the form is reset.
        modClaveCiudad = txtClaveCiudad.Text.Trim
        modNombreCiudad = txtNombreCiudad.Text.Trim
        Beep()
        Proceso_cancelar()
    End Sub

    Private Sub Proceso_borrar()
        ' The client check comes before the confirmation, so a city in use is refused without
        ' asking. A failed check also refuses.
        If Ciudad_asignada() Then
            MessageBox.Show("No se permite la baja de este registro " & vbCr & _
                            txtClaveCiudad.Text & " " & txtNombreCiudad.Text & vbCr & _
                            "Ya está asignado a un cliente Rfc. ", "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Exit Sub

        ' DELETE passes False because its only parameter is @Clave.
        If Not Actualiza_datos("DELETE FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @Clave", False) Then Exit Sub

        strTipo = "B"
        strActividad = "Baja: Ciudad, " & txtClaveCiudad.Text.Trim & ", " & txtNombreCiudad.Text.Trim
        Registra_seguridad()
        Beep()
        Proceso_cancelar()
    End Sub

    Private Function Ciudad_asignada() As Boolean
        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                ' Any client row with this key counts, so even one blocks the delete.
                Using cmdClientes As New SqlCommand("SELECT COUNT(*) FROM RfcClientes WHERE RfcClientes_ClaveCiudad = @Clave", cnnBDRFC)
                    cmdClientes.Parameters.AddWithValue("@Clave", txtClaveCiudad.Text.Trim)
                    cnnBDRFC.Open()
                    Return CInt(cmdClientes.ExecuteScalar()) > 0
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Sin poder revisar los clientes no se borra.
            Return True
        End Try
    End Function

    Private Function Actualiza_datos(ByVal strSql As String, ByVal bolCampos As Boolean) As Boolean
        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                Using cmdDatos As New SqlCommand(strSql, cnnBDRFC)
                    ' @Clave is added for every statement. The other three are added only when
                    ' bolCampos is True, which matches the INSERT and UPDATE texts. All values are
                    ' trimmed, as in Leer_Ciudad.
                    cmdDatos.Parameters.AddWithValue("@Clave", txtClaveCiudad.Text.Trim)
                    If bolCampos Then
                        cmdDatos.Parameters.AddWithValue("@Ciudad", txtNombreCiudad.Text.Trim)
                        cmdDatos.Parameters.AddWithValue("@Estado", txtNombreEstado.Text.Trim)
                        cmdDatos.Parameters.AddWithValue("@Pais", txtNombrePais.Text.Trim)
                    End If
                    cnnBDRFC.Open()
                    cmdDatos.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the form to its starting state: empty fields, edit controls off, and the key box
    ''' enabled and focused. Both the Nuevo button and every successful save or delete end here.
    ''' </summary>
    Private Sub Proceso_cancelar()
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        txtClaveCiudad.Enabled = True
        txtClaveCiudad.Focus()
    End Sub

    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)
        txtNombreCiudad.Enabled = bolValor
        txtNombreEstado.Enabled = bolValor
        txtNombrePais.Enabled = bolValor
        GuardarToolStripButton.Enabled = bolValor
        ' Nuevo is only usable while a record is open, and it simply discards the edit.
        NuevoToolStripButton.Enabled = bolValor
        BorrarToolStripButton.Enabled = bolValor
    End Sub

    Private Sub Inicializar_camposTxt()
        bolExisteRegistro = False
        txtClaveCiudad.Clear()
        txtNombreCiudad.Clear()
        txtNombreEstado.Clear()
        txtNombrePais.Clear()
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Proceso_grabar()
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Proceso_cancelar()
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        ' A key that was not found has no row to delete, so the button does nothing until a record
        ' has been read.
        If Not bolExisteRegistro Then Exit Sub
        Proceso_borrar()
    End Sub

End Class
