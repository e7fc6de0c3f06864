Imports System.Data.SqlClient

''' <summary>
''' RFC de los bancos del catálogo del SAT (RfcSatBan): con la clave del banco (3 caracteres, o
''' elegida en la consulta de bancos del menú contextual) muestra su nombre y permite capturar o
''' corregir su RFC, que usan los recibos de pago para el banco ordenante y el beneficiario. El
''' catálogo mismo viene del SAT: aquí no se dan de alta ni de baja bancos.
''' </summary>
Public Class frmRfc_AltaBcoSat

    ''' <summary>
    ''' Becomes True only when Leer_BancoSat finds the key. Proceso_grabar refuses to write without
    ''' it, so an update always targets the row that was just read and shown.
    ''' </summary>
    Private bolExisteRegistro As Boolean

    Private Sub frmRfc_AltaBcoSat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts in key-entry mode: only the key box is enabled, and the RFC box and toolbar
        ' buttons stay closed until a bank is found.
        Proceso_cancelar()

        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtCveSat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCveSat.TextChanged
        ' Reads as soon as the typed key reaches the box's MaxLength. A shorter key is read only
        ' with Down or Enter in txtCveSat_KeyDown.
        If Len(txtCveSat.Text) = txtCveSat.MaxLength Then
            Leer_BancoSat()
        End If
    End Sub

    Private Sub txtCveSat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCveSat.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Leer_BancoSat()
        End If
    End Sub

    Private Sub mncBancos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncBancos.Click
        Dim frmConsulta As New frmRfc_ConsultaBcoSat
        frmConsulta.ShowDialog()
        frmConsulta.Dispose()
        ' The bank query form leaves the chosen key in mCveBcoSat, and an empty value means
        ' nothing was chosen. Setting Text also raises TextChanged, which reads by itself when the
        ' key has full length. The explicit call here covers shorter keys and runs only while the
        ' key box is still open for input.
        If mCveBcoSat = "" Then
            txtCveSat.Focus()
        Else
            txtCveSat.Text = mCveBcoSat
            If txtCveSat.Enabled Then Leer_BancoSat()
        End If
    End Sub

    ''' <summary>
    ''' Lee el banco por su clave; columnas por posición como Leer_BancoSat de los demás formularios:
    ''' 1 nombre, 3 RFC. Una clave que no existe deja la captura cerrada.
    ''' </summary>
    Private Sub Leer_BancoSat()
        ' Reset first, so an empty key or a lookup that throws leaves the form with capture
        ' closed.
        bolExisteRegistro = False
        ' A blank key returns before the error mark below, so it gives no beep and no message.
        If txtCveSat.Text.Trim = "" Then Exit Sub
        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                ' SELECT * makes the reads below depend on column order: position 1 is the name
                ' and position 3 is the RFC.
                Using cmdBanSat As New SqlCommand("SELECT * FROM RfcSatBan WHERE RfcSatBan_Cve = @Cve", cnnBDRFC)
                    cmdBanSat.Parameters.AddWithValue("@Cve", txtCveSat.Text.Trim)
                    cnnBDRFC.Open()
                    Using darBanSat As SqlDataReader = cmdBanSat.ExecuteReader()
                        If darBanSat.Read() Then
                            ' NULL columns are shown as empty text rather than raising on
                            ' GetString.
                            lblNombre.Text = If(darBanSat.IsDBNull(1), "", darBanSat.GetString(1).Trim)
                            txtRfc.Text = If(darBanSat.IsDBNull(3), "", darBanSat.GetString(3).Trim)
                            bolExisteRegistro = True
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Locking the key box once the bank is found keeps the key used by the UPDATE equal to the
        ' row on screen. The RFC box and the Save and New buttons open together.
        If bolExisteRegistro Then
            ErrorProv.SetError(txtCveSat, "")
            txtCveSat.Enabled = False
            ActivarInactivar_controles(True)
            txtRfc.Focus()
            txtRfc.SelectAll()
        Else
            ' An unknown key, or one whose read failed, gets a beep and an error mark, and the
            ' form stays in key-entry mode.
            Beep()
            ErrorProv.SetError(txtCveSat, "No existe la clave del banco")
        End If
    End Sub

    Private Sub Proceso_grabar()
        If Not bolExisteRegistro Then Exit Sub
        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                ' Only the RFC column is written; the bank name comes from the catalog and is
                ' never changed here.
                Using cmdBanSat As New SqlCommand("UPDATE RfcSatBan SET RfcSatBan_Rfc = @Rfc WHERE RfcSatBan_Cve = @Cve", cnnBDRFC)
                    ' The RFC is stored trimmed and upper-cased, so " abc123 " is saved as
                    ' "ABC123".
                    cmdBanSat.Parameters.AddWithValue("@Rfc", txtRfc.Text.Trim.ToUpper)
                    cmdBanSat.Parameters.AddWithValue("@Cve", txtCveSat.Text.Trim)
                    cnnBDRFC.Open()
                    cmdBanSat.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On a failed update the form keeps the loaded bank so the user can retry, and nothing
            ' is written to the audit log.
            Exit Sub
        End Try

        ' The audit entry, type "M", records the key and the RFC as saved, upper-cased. It is
        ' written only after the update succeeded.
        strTipo = "M"
        strActividad = "Modificación: Banco SAT, " & txtCveSat.Text.Trim & ", " & txtRfc.Text.Trim.ToUpper
        Registra_seguridad()
        Beep()
        ' Clears the form and reopens the key box for the next bank.
        Proceso_cancelar()
    End Sub

    Private Sub Proceso_cancelar()
        bolExisteRegistro = False
        txtCveSat.Clear()
        txtRfc.Clear()
        lblNombre.Text = ""
        ActivarInactivar_controles(False)
        txtCveSat.Enabled = True
        txtCveSat.Focus()
    End Sub

    ''' <summary>
    ''' Toggles the RFC box and the Save and New buttons together. The key box is enabled or
    ''' disabled separately by the callers, always opposite to these.
    ''' </summary>
    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)
        txtRfc.Enabled = bolValor
        GuardarToolStripButton.Enabled = bolValor
        NuevoToolStripButton.Enabled = bolValor
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Proceso_grabar()
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Proceso_cancelar()
    End Sub

End Class
