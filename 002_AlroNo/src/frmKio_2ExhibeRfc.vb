''' <summary>
''' Shows the current customer's details from shared module-level variables, plus a logo from the
''' install folder. The user can go on to the email dialog, edit the customer and see the labels
''' refreshed, or cancel. The shared flag mPan is set before each dialog and checked afterwards to
''' decide whether this form closes too.
''' </summary>
Public Class frmKio_2ExhibeRfc
    Dim frmEmail As New frmKio_Email
    Dim strPF As String
    Private Sub frmKio_2ExhibeRfc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        ' On "AMD64" the 32-bit Program Files folder is used, otherwise the plain one.
        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If
        Try
            ' Loading through a memory stream means the image does not keep the file open. Any
            ' failure, such as a missing logo, leaves the picture empty.
            picLogoCli.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\LogoCli.png")))
        Catch ex As Exception
            picLogoCli.Image = Nothing
        End Try
        lblEmpresa.Text = modNombreEmpresa
        lblRfc.Text = mCliRfc
        lblNom.Text = mCliNom
        lblDir.Text = mCliDom & "  " & mCliNum
        lblCol.Text = mCliCol
        lblCiu.Text = mCliCiu & ", " & mCliEdo & "     CP " & mCliCp
        lblEma.Text = mCliEma
    End Sub
    Private Sub btnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSiguiente.Click
        mPan = 1
        Cursor.Current = Cursors.WaitCursor
        frmEmail.ShowDialog()
        Cursor.Current = Cursors.Default
        ' If the email dialog left mPan at 0, this form closes with it.
        If mPan = 0 Then Me.Close()
    End Sub
    Private Sub btnModEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModEmail.Click
        mPan = 1
        Cursor.Current = Cursors.WaitCursor
        frmEmail.ShowDialog()
        Cursor.Current = Cursors.Default
        If mPan = 0 Then Me.Close()
    End Sub
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        mPan = 0
        Cursor.Current = Cursors.WaitCursor
        Me.Close()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnNvaDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNvaDir.Click
        Cursor.Current = Cursors.WaitCursor
        ' The shown RFC goes back into the shared variable for the customer form, and the labels
        ' are then rebuilt from whatever it changed.
        mCliRfc = lblRfc.Text
        Dim fAlt As New frmKio_AltCli
        fAlt.ShowDialog()
        lblEmpresa.Text = modNombreEmpresa
        lblRfc.Text = mCliRfc
        lblNom.Text = mCliNom
        lblDir.Text = mCliDom & "  " & mCliNum
        lblCol.Text = mCliCol
        lblCiu.Text = mCliCiu & ", " & mCliEdo & "     CP " & mCliCp
        lblEma.Text = mCliEma
        Cursor.Current = Cursors.Default

    End Sub
End Class
