''' <summary>
''' Al salir del sistema pregunta si se cierra la sesión de la estación: Sí deja mCerSes en 1 (el
''' menú principal borra entonces User.dat y la próxima entrada vuelve a pedir el usuario); No, o
''' cerrar la ventana, la deja en 0.
''' </summary>
Public Class frmRfc_CerrarSesion

    Private Sub frmRfc_CerrarSesion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mCerSes = 0
        lblUsuario.Text = modClaveUsuarioAcceso & "  " & modNombreUsuarioAcceso
    End Sub

    Private Sub btnSi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSi.Click
        mCerSes = 1
        Me.Close()
    End Sub

    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click
        mCerSes = 0
        Me.Close()
    End Sub

End Class
