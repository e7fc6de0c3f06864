''' <summary>
''' Aviso "Enviando" mientras se manda un correo: Show(mensaje) lo muestra con el texto dado y el
''' llamador lo oculta con Hide al terminar el envío.
''' </summary>
Public Class frmRfc_Enviando

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Overloads Sub Show(ByVal Message As String)
        lblStatus.Text = Message
        Me.Show()
        ' Deja pintar la etiqueta antes de que el llamador empiece el envío.
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Class
