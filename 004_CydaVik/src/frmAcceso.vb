Imports System.Data.SqlClient

''' <summary>
''' Entrada al sistema (modo interactivo, sin User.dat del día): pide la clave del usuario (4
''' caracteres) y la busca en SegOpciones de BDSeg con la clave de este sistema, como Leer_Opciones.
''' Un usuario registrado deja modPassword en True y su clave y nombre en modClaveUsuario,
''' modClaveUsuarioAcceso, modNombreUsuario y modNombreUsuarioAcceso; cancelar, cerrar o tres
''' intentos fallidos lo dejan en False y el menú principal termina.
''' </summary>
Public Class frmAcceso

    Private intIntentos As Integer

    Private Sub frmAcceso_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modPassword = False
        intIntentos = 0
        txtUsuario.Clear()
        lblEmpresa.Text = modNombreEmpresa

        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim strClave As String = txtUsuario.Text.Trim
        Dim strNombre As String = ""

        If Len(strClave) <> txtUsuario.MaxLength Then
            Beep()
            ErrorProv.SetError(txtUsuario, "La clave de usuario es de " & txtUsuario.MaxLength & " caracteres")
            txtUsuario.Focus()
            Exit Sub
        End If
        ErrorProv.SetError(txtUsuario, "")

        Try
            Using cnnBDSEG As New SqlConnection(modstrCnnBDSEG & ";Connect Timeout=5")
                Using cmdSeg As New SqlCommand("SELECT * FROM SegOpciones WHERE SegOpciones_ClaveUsuarioSistema = @Usuario", cnnBDSEG)
                    cmdSeg.Parameters.AddWithValue("@Usuario", strClave & modSistema)
                    cnnBDSEG.Open()
                    Using darSeg As SqlDataReader = cmdSeg.ExecuteReader()
                        If darSeg.Read() Then
                            ' Columna 1: nombre del usuario, como en Leer_Opciones.
                            strNombre = If(darSeg.IsDBNull(1), "", darSeg.GetString(1).Trim)
                            If strNombre = "" Then strNombre = strClave
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        If strNombre = "" Then
            intIntentos += 1
            Beep()
            If intIntentos >= 3 Then
                MessageBox.Show("Usuario no registrado en el Sistema de Seguridad.", "Acceso no autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If
            ErrorProv.SetError(txtUsuario, "Usuario no registrado")
            txtUsuario.SelectAll()
            txtUsuario.Focus()
            Exit Sub
        End If

        modClaveUsuario = strClave
        modClaveUsuarioAcceso = strClave
        modNombreUsuario = strNombre
        modNombreUsuarioAcceso = strNombre
        modPassword = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        modPassword = False
        Me.Close()
    End Sub

End Class
