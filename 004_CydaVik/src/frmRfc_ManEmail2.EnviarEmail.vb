Partial Public Class frmRfc_ManEmail2

    ''' <summary>
    ''' Reenvía el PDF y el XML elegidos a txtPara (copia a txtCopia) con el asunto y mensaje de
    ''' la forma.
    ''' </summary>
    Private Sub Enviar_Email()
        Reenviar(lblPdf.Text.Trim, lblXml.Text.Trim)
    End Sub

    ''' <summary>
    ''' Reenvía sólo el PDF elegido.
    ''' </summary>
    Private Sub Enviar_Email2()
        Reenviar(lblPdf.Text.Trim)
    End Sub

    ''' <summary>
    ''' Sin PDF: el mensaje va con el XML si se eligió uno.
    ''' </summary>
    Private Sub Enviar_Email3()
        Reenviar(lblXml.Text.Trim)
    End Sub

    Private Sub Reenviar(ByVal ParamArray archivos() As String)
        Cursor.Current = Cursors.WaitCursor
        If Not Enviar_Correo(txtPara.Text.Trim, txtCopia.Text.Trim, txtAsunto.Text.Trim, txtMensaje.Text.Trim, archivos) Then
            Cursor.Current = Cursors.Default
            MessageBox.Show("Hay problemas con el internet." & vbCr & "No se envió el correo electrónico.", "Correo electrónico no enviado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Cursor.Current = Cursors.Default
    End Sub

End Class
