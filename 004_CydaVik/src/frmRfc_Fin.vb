''' <summary>
''' A closing form that shuts itself once its timer has ticked more times than Timer1.Interval. A
''' click on any of several labels, pictures or group boxes, or a key press reaching the form,
''' closes it sooner.
''' </summary>
Public Class frmRfc_Fin

    ''' <summary>
    ''' Counts timer ticks since the form loaded. It is never reset, so the automatic close happens
    ''' once.
    ''' </summary>
    Private intI As Int32 = 0

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    Private Sub frmRfc_Fin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        intI = intI + 1
        ' The tick count is compared with the interval value. For example, with Interval 100 the
        ' form closes on tick 101, about 10.1 seconds after loading. The timer is disabled before
        ' Close so no further tick arrives.
        If intI > Timer1.Interval Then
            Timer1.Enabled = False
            Me.Close()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        Me.Close()
    End Sub

    Private Sub PicSierra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicSierra.Click
        Me.Close()
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        Me.Close()
    End Sub

    Private Sub PicLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicLogo.Click
        Me.Close()
    End Sub

    Private Sub GroupBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Click
        Me.Close()
    End Sub

    Private Sub GroupBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Click
        Me.Close()
    End Sub

    Private Sub frmRfc_Fin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Me.Close()
    End Sub
End Class
