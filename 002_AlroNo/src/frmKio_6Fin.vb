''' <summary>
''' Shows the client logo, then closes itself after a few timer ticks or when Cancel is pressed;
''' both exits set mPan to 0 first.
''' </summary>
Public Class frmKio_6Fin
    Dim strPF As String
    Dim intIr As Integer

    Private Sub frmKio_6Fin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        ' On AMD64 the logo is looked up under the 32-bit Program Files folder.
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If
        Try
            ' Reading the bytes first means the image does not hold the file open.
            picLogoCli.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\LogoCli.png")))
        Catch exc As Exception
            ' A missing or unreadable logo just leaves the picture empty.
            picLogoCli.Image = Nothing
        End Try

        intIr = 1
        Timer1.Enabled = True
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        mPan = 0
        Cursor.Current = Cursors.WaitCursor
        Close()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        intIr = intIr + 1
        ' Starting from 1, ticks raise it to 2, 3, 4, 5, so the form closes on the fourth tick.
        If intIr >= 5 Then
            Timer1.Enabled = False
            mPan = 0
            Cursor.Current = Cursors.WaitCursor
            Close()
            Cursor.Current = Cursors.Default
        End If
    End Sub
End Class
