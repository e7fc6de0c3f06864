Partial Public Class frmRfc_AuditoriaFacSat

    ''' <summary>
    ''' Emisor y periodo a auditar. Ejecutado sin usuario (CydaVik.exe 1) audita el mes y
    ''' cancela lo que el PAC timbró y no está registrado, y se cierra.
    ''' </summary>
    Private Sub FrmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If
        lblRfcEmisor.Text = modRfc
        Inicializar()

        Dim objResizeForm As New claseResizeForm
        objResizeForm.ResizeForm(Me, mWidht, mHeight)
        CenterToScreen()
        Dim iLogo As New claseLogoSierra
        iLogo.clase_ExhibeLogo()
        Try
            PicLogo.Image = iLogo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = iLogo.clase_icon
        Catch ex As Exception
        End Try

        If mMet = 1 Then
            Auditar_Facturas()
            If davCdx.Count > 0 Then Cancelar_Facturas()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' El periodo es el mes elegido del año de operación: del día 1 al último día del mes.
    ''' </summary>
    Private Sub cmbMes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cmbMes.SelectedIndex < 0 Then Exit Sub
        Dim intAno As Integer = CInt(Val(modAno))
        If intAno < 1 Then intAno = Today.Year
        datFec1 = New Date(intAno, cmbMes.SelectedIndex + 1, 1)
        datFec2 = datFec1.AddMonths(1).AddDays(-1)
        Asignar_Fechas()
    End Sub

End Class
