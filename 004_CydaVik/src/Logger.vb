''' <summary>
''' Show turns CR+LF pairs and lone CRs in the message into spaces. When mMet is 2 it appends the
''' result to lstFacGlobMsg after an uppercased timestamp, and it always passes it to
''' Grabar_Bitacoras. It shows a MessageBox, with the original unflattened text, only when mMet is 0
''' or 4, and otherwise returns DialogResult.None.
''' </summary>
Public Class Logger

    Public Shared Function Show(ByVal message As String, Optional ByVal caption As String = "Mensaje", Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icons As MessageBoxIcon = MessageBoxIcon.Information) As DialogResult
        'Se quitan los saltos de línea para imprimir bien en el log
        Dim strMensaje As String = message.Replace(vbCrLf, " ")
        strMensaje = strMensaje.Replace(vbCr, " ")

        If mMet = 2 Then
            lstFacGlobMsg.Add(Format(Now, "dd-MMM-yyyy HH:mm:ss ==> ").ToUpper + strMensaje)
        End If

        Grabar_Bitacoras(strMensaje, 0)
        If mMet = 0 Or mMet = 4 Then
            Return MessageBox.Show(message, caption, buttons, icons)
        Else
            Return DialogResult.None
        End If
    End Function

End Class
