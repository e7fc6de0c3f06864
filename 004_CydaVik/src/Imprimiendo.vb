''' <summary>
''' Sets the status label, shows the form, then calls DoEvents so the message repaints immediately.
''' </summary>
Public Class Imprimiendo

    Public Overloads Sub Show(ByVal Message As String)
        Me.lblStatus.Text = Message
        Me.Show()
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Class
