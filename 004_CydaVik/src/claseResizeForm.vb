''' <summary>
''' Fits a form designed for mWidht x mHeight to the screen it opens on: the form and its controls
''' are scaled by the ratio of the screen's working area to the design size. ResizeGrid then
''' scales the columns of the grid in Module1.mGrd by the same horizontal ratio.
''' </summary>
Public Class claseResizeForm
    Private sngFactorX As Single = 1
    Private sngFactorY As Single = 1

    Public Sub ResizeForm(ByVal frmForma As Form, ByVal intAncho As Integer, ByVal intAlto As Integer)
        Dim rctPantalla As Rectangle = Screen.PrimaryScreen.WorkingArea
        If intAncho <= 0 Or intAlto <= 0 Then Exit Sub
        sngFactorX = CSng(rctPantalla.Width / intAncho)
        sngFactorY = CSng(rctPantalla.Height / intAlto)
        ' LE MANDAMOS COMO PARAMETROS EL FORMULARIO Y EL ANCHO Y ALTO: a screen of the design size
        ' leaves the form as it is.
        If sngFactorX = 1 And sngFactorY = 1 Then Exit Sub
        frmForma.Scale(New SizeF(sngFactorX, sngFactorY))
    End Sub

    Public Sub ResizeGrid()
        If mGrd Is Nothing Or sngFactorX = 1 Then Exit Sub
        mGrd.PreferredColumnWidth = CInt(mGrd.PreferredColumnWidth * sngFactorX)
        For Each tbsEstilo As DataGridTableStyle In mGrd.TableStyles
            For Each colEstilo As DataGridColumnStyle In tbsEstilo.GridColumnStyles
                colEstilo.Width = CInt(colEstilo.Width * sngFactorX)
            Next
        Next
    End Sub
End Class
