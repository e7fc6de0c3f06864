Public Class frmKio_Enviando

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Muestra el aviso de envío de correo con el texto dado; el llamador lo oculta con Hide al
    ''' terminar.
    ''' </summary>
    Overloads Sub Show(ByVal Message As String)
        lblStatus.Text = Message
        Me.Show()
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Class
