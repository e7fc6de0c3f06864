Public Class frmKio_Procesando

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Muestra el aviso de proceso con un título y dos renglones; el llamador lo oculta con Hide
    ''' al terminar.
    ''' </summary>
    Overloads Sub Show(ByVal Titulo As String, ByVal Linea2 As String, ByVal Linea3 As String)
        lblTitulo.Text = Titulo
        lblLinea2.Text = Linea2
        lblLinea3.Text = Linea3
        Me.Show()
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Class
