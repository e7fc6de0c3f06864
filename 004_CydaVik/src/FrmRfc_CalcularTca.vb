''' <summary>
''' Computes an exchange rate by dividing the amount typed in txtPes by the amount in txtDls, then
''' shows it in lblTca and stores it in mTcaCal. Both boxes accept only digits, control keys, "."
''' and "-". Enter or Down Arrow reformats a numeric entry to two decimals and recalculates, so the
''' rate refreshes after either field is confirmed. Loading the form clears both fields, the label
''' and mTcaCal.
''' </summary>
Public Class frmRfc_CalcularTca

    Private strTipCam As String
    Private strEnt As String
    Private strDec As String
    Private decEnt As Decimal
    Private decDec As Decimal
    Private decTca As Decimal

    Private Sub frmFac_CalcularTca_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtPes.Text = ""
        txtDls.Text = ""
        lblTca.Text = ""
        mTcaCal = ""

        'Aqui se trajeran los parametros del form principal
        Dim mResize As claseResizeForm = New claseResizeForm
        mResize.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()

        'Mostrando logotipo
        Dim mLogo As claseLogoSierra = New claseLogoSierra
        mLogo.clase_ExhibeLogo()

        Try
            PicLogo.Image = mLogo.clase_picLogo1c
        Catch ex As System.Exception
        End Try

        Try
            Me.Icon = mLogo.clase_icon
        Catch ex As System.Exception
        End Try

        txtPes.Focus()

    End Sub

    Private Sub txtPes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPes.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            If IsNumeric(txtPes.Text) Then txtPes.Text = Format(CDec(txtPes.Text), "#,##0.00").ToString
            txtPes.Enabled = True
            Calcular_Tca()
            txtDls.Focus()
        End If
    End Sub

    Private Sub txtPes_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPes.KeyPress
        ' Enter, Tab and Escape are marked handled so they never insert characters; Enter is acted
        ' on in the KeyDown handler instead.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
                'Sin problemas
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtDls_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDls.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            If IsNumeric(txtDls.Text) Then txtDls.Text = Format(CDec(txtDls.Text), "#,##0.00").ToString
            txtDls.Enabled = True
            Calcular_Tca()
            txtDls.Focus()
        End If
    End Sub

    Private Sub txtDls_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDls.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
                'Sin problemas
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub Calcular_Tca()
        ' Empty or non-numeric text and division by zero all fall to the Catch, giving a rate of
        ' 0.
        Try
            decTca = CDec(txtPes.Text) / CDec(txtDls.Text)
        Catch
            decTca = 0
        End Try

        ' Fix truncates toward zero, so 1785 / 100 = 17.85 splits into 17 and 0.85.
        decEnt = Fix(decTca)
        decDec = decTca - decEnt

        Try
            strEnt = decEnt.ToString.Trim
        Catch
            strEnt = "0"
        End Try

        Try
            strDec = decDec.ToString.Trim
            ' Skipping two characters removes the leading "0." from the fraction's text, so "0.85"
            ' becomes "85" and the result is "17.85".
            strDec = Mid(strDec, 3)
        Catch
            strDec = "00"
        End Try

        ' Keeps at most ten fractional digits.
        If Len(strDec) > 10 Then
            strDec = Mid(strDec, 1, 10)
        End If

        strTipCam = strEnt + "." + strDec

        ' A zero rate yields "0." because the fraction "0" loses all its text, so it is shown
        ' blank.
        If strTipCam = "0.00" Or strTipCam = "0.0" Or strTipCam = "0." Then
            strTipCam = ""
        End If

        lblTca.Text = strTipCam
        mTcaCal = strTipCam
    End Sub

End Class
