' Maintains rows of the RfcIvas table, each a key with a percentage. The user types a key or picks
' one from a catalog dialog, and Leer_Iva looks it up and sets bolExisteRegistro, which later
' makes saving run an UPDATE or an INSERT. Deleting first checks rfcClientes for clients using the
' key through Leer_Trans, then asks for confirmation. Every write passes its SQL text in strDatos
' to Actualiza_datos, which reports failure through bolError. Successful writes are logged through
' claseRegistraSeguridad, and after each save, delete or cancel the form returns to key entry.
Option Explicit On 
Imports System.Data.SqlClient

Public Class FrmRfc_AltaIvas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lookups and writes share this connection; each routine assigns the connection string, opens
    ''' it, and closes and disposes it in its Finally block.
    ''' </summary>
    Dim cnnBDRFC As New SqlClient.SqlConnection
    ''' <summary>
    ''' Used only by Leer_Trans, for the client reference check.
    ''' </summary>
    Dim cnnBDRFCTrans As New SqlClient.SqlConnection

    Dim dapIvas As New SqlClient.SqlDataAdapter
    Dim darIvas As SqlClient.SqlDataReader
    Dim cmdIvas As New SqlClient.SqlCommand
    Dim strIvas As String
    Dim dapTrans As New SqlClient.SqlDataAdapter
    Dim darTrans As SqlClient.SqlDataReader
    Dim cmdTrans As New SqlClient.SqlCommand
    Dim strTrans As String
    ''' <summary>
    ''' Set by Leer_Trans when at least one rfcClientes row carries the current key.
    ''' </summary>
    Dim bolExiste As Boolean
    Dim strDatos As String
    Dim cmdDatos As New SqlClient.SqlCommand
    ''' <summary>
    ''' Set only by Leer_Iva; True makes Proceso_grabar issue an UPDATE, False an INSERT.
    ''' </summary>
    Dim bolExisteRegistro As Boolean

    ''' <summary>
    ''' Selects the dialog in Exhibe_mensaje; Respuesta receives the button pressed, but only for
    ''' case 1.
    ''' </summary>
    Dim intMensaje As Integer
    Dim Respuesta As Object

    ''' <summary>
    ''' Raised by Actualiza_datos and Leer_Trans on failure so callers can stop before logging or
    ''' deleting.
    ''' </summary>
    Dim bolError As Boolean
    Dim intI As Integer
    Dim strTemporal As String
    ''' <summary>
    ''' Filled by Msg_Error at load; the validators read entries 0 and 2.
    ''' </summary>
    Dim MsgErr(10) As String
    Dim claRegSeg As New claseRegistraSeguridad


    Private Sub FrmRfc_AltaIvas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty value after the catalog dialog closes is read by Proceso_consultarIvas as
        ' nothing selected.
        modClaveIva = ""

        ' Must run before any validation, since the validators read their texts from MsgErr.
        Msg_Error()
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)

        Dim oFun As New claseResizeForm
        oFun.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()


        Dim objlogo As New claseLogoSierra
        objlogo.clase_ExhibeLogo()

        ' Logo and icon failures are swallowed so the form still opens.
        Try
            Me.PicLogo.Image = objlogo.clase_picLogo1c
        Catch ex As Exception
        End Try

        Try
            Me.Icon = objlogo.clase_icon
        Catch ex As Exception
        End Try

        txtClaveIva.Focus()
    End Sub

    Private Sub mncIvas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncIvas.Click
        Proceso_consultarIvas()
    End Sub
    Private Sub txtClaveIva_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClaveIva.TextChanged
        ' Lookup starts by itself once the key reaches MaxLength; disabling the box then freezes
        ' the key for the save or delete that follows.
        If Len(txtClaveIva.Text) = txtClaveIva.MaxLength Then
            Proceso_claveIva()
            txtClaveIva.Enabled = False
        End If
    End Sub

    Private Sub txtClaveIva_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClaveIva.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Proceso_claveIva()
            ' The key is locked only when the lookup enabled the percentage box, meaning the key
            ' passed validation.
            If ctxtPorcentaje.Enabled Then txtClaveIva.Enabled = False
        End If
    End Sub

    Private Sub ctxtPorcentaje_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ctxtPorcentaje.KeyUp
        ' Up or Escape abandons the current record and returns to key entry.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Inicializar_camposTxt()
            ActivarInactivar_controles(False)
            txtClaveIva.Enabled = True
            txtClaveIva.Focus()

        End If
    End Sub
    Private Sub ctxtPorcentaje_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ctxtPorcentaje.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            ' Normalizes to six decimals, e.g. "16" becomes "16.000000"; non-numeric text is left
            ' for ValidaCampos to reject.
            If IsNumeric(ctxtPorcentaje.Text) Then ctxtPorcentaje.Text = Format(CDbl(ctxtPorcentaje.Text), "##0.000000")
        End If
    End Sub

    Private Sub Proceso_grabar()
        ' On invalid input nothing is reset, so the user can correct the percentage.
        If Not ValidaCampos() Then Exit Sub


        Try
            If bolExisteRegistro = True Then
                ' The key is quoted and escaped by PreparaStr, while the percentage goes in as the
                ' text of its Double value.
                strIvas = "UPDATE RfcIvas SET " & _
                "RfcIvas_Porcentaje = " & CDbl(ctxtPorcentaje.Text) & " " & _
                "WHERE RfcIvas_ClaveIva = " & PreparaStr(txtClaveIva.Text)
                dapIvas.UpdateCommand = New SqlCommand(strIvas, cnnBDRFC)
                ' Actualiza_datos executes whatever SQL is in strDatos.
                strDatos = strIvas
                Actualiza_datos()
                ' Exit Try skips logging but still runs Finally and the reset below, so the form
                ' clears after a failed write too.
                If bolError Then Exit Try

                ' Only an update records the saved key in modClaveIva.
                modClaveIva = txtClaveIva.Text
                strTipo = "M"
                strActividad = "Modificación: Iva, " & txtClaveIva.Text & ", " & ctxtPorcentaje.Text
                Registra_seguridad()

                Beep()
            Else

                ' Relies on the table's column order: key first, then percentage.
                strIvas = "INSERT INTO RfcIvas VALUES (" & _
                PreparaStr(txtClaveIva.Text) & "," & _
                CDbl(ctxtPorcentaje.Text) & ")"
                dapIvas.InsertCommand = New SqlCommand(strIvas, cnnBDRFC)
                strDatos = strIvas
                Actualiza_datos()
                If bolError Then Exit Try


                strTipo = "A"
                strActividad = "Alta: Iva, " & txtClaveIva.Text & ", " & ctxtPorcentaje.Text
                Registra_seguridad()

                Beep()
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            dapIvas.Dispose()
        End Try
        ' Runs after every attempt that passed validation, whether or not the write succeeded.
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        txtClaveIva.Enabled = True
        txtClaveIva.Focus()
    End Sub

    Private Sub Proceso_cancelar()
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        txtClaveIva.Enabled = True
        txtClaveIva.Focus()
    End Sub

    Private Sub Proceso_borrar()
        ' Case 1 asks Yes/No; vbYes and DialogResult.Yes share the value 6, so the comparison
        ' below matches a Yes answer.
        intMensaje = 1
        Exhibe_mensaje()

        Try
            If Respuesta = vbYes Then
                ' Deletes by the same escaped key the lookup used.
                strIvas = "DELETE RfcIvas WHERE RfcIvas_ClaveIva = " & PreparaStr(txtClaveIva.Text)
                dapIvas.DeleteCommand = New SqlCommand(strIvas, cnnBDRFC)
                strDatos = strIvas
                Actualiza_datos()
                If bolError Then Exit Try

                strTipo = "B"
                strActividad = "Baja: Iva, " & txtClaveIva.Text & ", " & ctxtPorcentaje.Text
                Registra_seguridad()

                Beep()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIvas.Dispose()
        End Try

        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        txtClaveIva.Enabled = True
        txtClaveIva.Focus()
    End Sub

    Private Sub Proceso_consultarIvas()
        ' Modal, so modClaveIva is read only after the catalog closes.
        Dim frmConsultarIvas As New frmRfc_CatalogoIvas
        frmConsultarIvas.ShowDialog()
        frmConsultarIvas.Dispose()

        If modClaveIva = "" Then
            Me.txtClaveIva.Focus()
        Else
            ' Assigning Text raises TextChanged, which runs its own lookup when the key fills
            ' MaxLength.
            txtClaveIva.Text = modClaveIva
            ActivarInactivar_controles(True)
            Leer_Iva()
            txtClaveIva.Enabled = False
            ctxtPorcentaje.Focus()
            ctxtPorcentaje.Text = Trim(ctxtPorcentaje.Text)
            ' Selecting the text lets typing replace the loaded percentage.
            ctxtPorcentaje.SelectAll()
        End If
    End Sub

    Private Sub Proceso_claveIva()
        'verificar si no está vacío
        If Not Valida_ClaveIva() Then Exit Sub
        ' Percentage and toolbar are enabled even when no row is found, so a new key can be
        ' entered as an insert.
        ActivarInactivar_controles(True)
        Leer_Iva()
    End Sub

    Private Sub Leer_Iva()
        ' Reset first so a missing row or a failed query leads to an INSERT on save.
        bolExisteRegistro = False

        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = " & PreparaStr(txtClaveIva.Text)
            cmdIvas = New SqlCommand(strIvas, cnnBDRFC)
            dapIvas.SelectCommand = New SqlClient.SqlCommand(strIvas, cnnBDRFC)
            darIvas = cmdIvas.ExecuteReader

            If darIvas.HasRows Then
                If darIvas.Read Then
                    ' Column 1 is the percentage; if no row is found, the box keeps whatever text
                    ' it already had.
                    ctxtPorcentaje.Text = CStr(darIvas.GetDecimal(1))
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIvas.Dispose()
            dapIvas.Dispose()
            If darIvas IsNot Nothing Then darIvas.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    Private Sub Actualiza_datos()
        ' Cleared on each call so a previous failure does not block the next write.
        bolError = False
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            bolError = True
            ' Inside the Catch, Err.Number and Err.Description describe the caught exception.
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' One flag drives the percentage box and the three toolbar buttons; callers enable or disable
    ''' the key box on their own.
    ''' </summary>
    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)
        ctxtPorcentaje.Enabled = bolValor
        GuardarToolStripButton.Enabled = bolValor
        NuevoToolStripButton.Enabled = bolValor
        BorrarToolStripButton.Enabled = bolValor
    End Sub

    Private Sub Inicializar_camposTxt()
        Me.txtClaveIva.Clear()
        ctxtPorcentaje.Text = "0.000000"
    End Sub

    Private Function PreparaStr(ByVal strValor As String) As String
        ' A blank value becomes the bare SQL NULL; otherwise quotes are doubled and the value
        ' trimmed, e.g. "O'K " gives 'O''K'.
        If strValor.Trim = "" Then
            Return "NULL"
        End If

        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    Private Function ValidaCampos() As Boolean
        'porcentaje
        If ctxtPorcentaje.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtPorcentaje, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(ctxtPorcentaje, "")
        End If

        '+ validar porcentaje numérico
        If Not IsNumeric(ctxtPorcentaje.Text) Then
            Beep()
            ErrorProv.SetError(ctxtPorcentaje, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(ctxtPorcentaje, "")
        End If


        Return True
    End Function
    Private Function Valida_ClaveIva() As Boolean
        'clave de iva
        If txtClaveIva.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveIva, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtClaveIva, "")
        End If

        Return True
    End Function
    Private Function Valida_RegistroPorcentaje() As Boolean
        If ctxtPorcentaje.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveIva, MsgErr(6))
            Return False
        Else
            ErrorProv.SetError(txtClaveIva, "")
        End If

        Return True
    End Function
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

    Private Sub Registra_seguridad()

        ' Copies the signed-in user plus strTipo ("A" add, "M" modify, "B" delete) and
        ' strActividad into the logger before it records.
        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad
        claRegSeg.Registra_Seguridad()

    End Sub

    Private Sub Exhibe_mensaje()
        Select Case intMensaje

            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Select

    End Sub

    Private Sub Leer_Trans()
        bolExiste = False
        bolError = False
        Try
            cnnBDRFCTrans.ConnectionString = modstrcnnBDRFC
            cnnBDRFCTrans.Open()
            ' Parameterized; only existence matters, read through HasRows.
            strTrans = "SELECT * FROM rfcClientes WHERE rfcClientes_ClaveIva = @ClaveIva"
            cmdTrans = New SqlCommand(strTrans, cnnBDRFCTrans)
            cmdTrans.Parameters.AddWithValue("@ClaveIva", txtClaveIva.Text)
            dapTrans.SelectCommand = New SqlClient.SqlCommand(strTrans, cnnBDRFCTrans)
            darTrans = cmdTrans.ExecuteReader

            If darTrans.HasRows Then
                bolExiste = True
            End If
        Catch ex As Exception
            bolError = True
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdTrans.Dispose()
            dapTrans.Dispose()
            If darTrans IsNot Nothing Then darTrans.Close()
            cnnBDRFCTrans.Close()
            cnnBDRFCTrans.Dispose()
        End Try
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        ' Exceptions are swallowed here; Proceso_grabar shows its own errors.
        Try
            Proceso_grabar()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Try
            Proceso_cancelar()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        ' A failed check aborts the delete, and a key used by any client is refused with a message
        ' before any confirmation is asked.
        Leer_Trans()
        If bolError Then Exit Sub
        If bolExiste = True Then
            MessageBox.Show("No se permite la baja de este registro " & vbCr & _
                            txtClaveIva.Text & " " & ctxtPorcentaje.Text & vbCr & _
                            "Ya está asignado a un cliente Rfc. ", "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Try
            Proceso_borrar()
        Catch ex As Exception
        End Try
    End Sub
End Class
