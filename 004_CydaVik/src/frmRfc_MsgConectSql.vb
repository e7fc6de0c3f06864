''' <summary>
''' Displays a non-modal status window with a message, repainted immediately through DoEvents.
''' </summary>
Public Class frmRfc_MsgConectSql

    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Overloads Sub Show(ByVal Message As String)
        lblStatus.Text = Message
        Me.Show()
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
