Public Class frmKio_Calculando

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    Shadows Sub Show(ByVal Message As String)

    End Sub

    Public Sub ShowStatus(ByVal message As String)
        lblStatus.Text = message

        MyBase.Show()

        ' DoEvents lets the label repaint while the caller keeps the UI busy.
        Application.DoEvents()

    End Sub


End Class
