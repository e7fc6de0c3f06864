Public Class frmKio_Fin

    ''' <summary>
    ''' Cuenta los segundos desde que se abrió la forma.
    ''' </summary>
    Private intIr As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frmKio_Fin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblEmpresa.Text = modNombreEmpresa
        intIr = 1
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' La pantalla de cierre del kiosco se cierra sola a los 4 segundos.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        intIr = intIr + 1
        If intIr >= 5 Then
            Timer1.Enabled = False
            Close()
        End If
    End Sub

    Private Sub lblFin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFin.Click, lblEmpresa.Click
        Timer1.Enabled = False
        Close()
    End Sub

End Class
