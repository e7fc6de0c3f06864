Public Class frmKio_MsgConecSql

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Muestra el aviso con el texto dado mientras el llamador se conecta al servidor SQL.
    ''' </summary>
    Overloads Sub Show(ByVal Message As String)
        lblStatus.Text = Message
        Me.Show()
        ' Deja pintar el aviso antes de que el llamador se bloquee en la conexión.
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Class
