Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.CydaVik.FrmRfc_MenuPrincipal
        End Sub
    End Class
End Namespace
