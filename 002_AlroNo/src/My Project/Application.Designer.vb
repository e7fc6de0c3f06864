Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.AlroNo.frmKio_Kiosco
        End Sub
    End Class
End Namespace
