Public Class frmKio_Email

    ''' <summary>
    ''' Siguiente paso del kiosco: escanear el ticket.
    ''' </summary>
    Private frmEscanear As New frmKio_3Escanear

    Private Sub frmKio_Email_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblEmpresa.Text = modNombreEmpresa
        txtEmail.Text = mCliEma
        txtEmail.Focus()
    End Sub

    ''' <summary>
    ''' Toma el correo capturado y pasa a escanear el ticket. Si esa pantalla regresa con mPan en
    ''' 0, esta también se cierra.
    ''' </summary>
    Private Sub btnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSiguiente.Click
        mCliEma = txtEmail.Text.Trim
        mPan = 1
        Cursor.Current = Cursors.WaitCursor
        frmEscanear.ShowDialog()
        Cursor.Current = Cursors.Default
        If mPan = 0 Then Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        mPan = 0
        Me.Close()
    End Sub

End Class
