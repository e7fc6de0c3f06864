' Drives a touch-screen payment-method step: the user picks one of six method buttons, and for
' card, cheque or transfer types a four-digit number on an on-screen keypad. Method buttons set
' intSel plus the shared mMetPag/mMetPagDes values, then Asigna_color highlights the choice and
' Validar_Fra shows or hides the keypad frames. Digit buttons build strNum and Proceso mirrors it
' into txtNum, enabling Continue only at exactly four characters. Continue hands mNum and mintSel
' to the print form as a modal dialog. Carga_botones must run before any colour routine, since
' those index into btn.
Imports System.Management
Public Class frmKio_4MetPago
    Dim cnnBDRfc As New SqlClient.SqlConnection
    Dim cnnBDRfcCiudades As New SqlClient.SqlConnection
    Dim cnnBDRfcIvas As New SqlClient.SqlConnection
    Dim frmImpFact As New frmKio_5Imprimir
    Dim dapCdx As New SqlClient.SqlDataAdapter
    Dim cmdCdx As New SqlClient.SqlCommand
    Dim darCdx As SqlClient.SqlDataReader
    Dim dasCdx As New DataSet
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim bolExisteRegistro As Boolean
    Dim strNum As String
    Dim strMet As String
    Dim strPF As String
    Dim intI As Integer
    Dim intSel As Integer
    ''' <summary>
    ''' Slots 1 to 6 match the intSel codes; slot 0 is never filled, and the array is empty until
    ''' Carga_botones runs.
    ''' </summary>
    Dim btn(6) As Button

    Private Sub frmKio_1Rfc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On a 64-bit processor the logo folder is looked up under the 32-bit Program Files path
        ' instead.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If
        ' Reading the bytes first builds the image from memory rather than keeping the file open;
        ' a missing or unreadable logo just leaves the picture empty.
        Try
            picLogoCli.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\LogoCli.png")))
        Catch ex As Exception
            picLogoCli.Image = Nothing
        End Try

        Iniciar_Forma()
        ' Must precede Inicializa_color, which dereferences every btn slot.
        Carga_botones()
        Inicializa_color()
        fraDig.Visible = False
        fraNum.Visible = False
        btnSiguiente.Enabled = False
    End Sub

    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        strNum = strNum & "1"
        Proceso()
    End Sub

    Private Sub btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2.Click
        strNum = strNum & "2"
        Proceso()
    End Sub

    Private Sub btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3.Click
        strNum = strNum & "3"
        Proceso()
    End Sub

    Private Sub btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn4.Click
        strNum = strNum & "4"
        Proceso()
    End Sub

    Private Sub btn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn5.Click
        strNum = strNum & "5"
        Proceso()
    End Sub

    Private Sub btn6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn6.Click
        strNum = strNum & "6"
        Proceso()
    End Sub

    Private Sub btn7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn7.Click
        strNum = strNum & "7"
        Proceso()
    End Sub

    Private Sub btn8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn8.Click
        strNum = strNum & "8"
        Proceso()
    End Sub

    Private Sub btn9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn9.Click
        strNum = strNum & "9"
        Proceso()
    End Sub

    Private Sub btn0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click
        strNum = strNum & "0"
        Proceso()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' Does nothing on an empty entry; otherwise drops the last digit, e.g. "123" becomes "12".
        If Len(strNum) <> 0 Then
            strNum = Mid(strNum, 1, Len(strNum) - 1)
            Proceso()
        End If
    End Sub

    Private Sub Proceso()
        ' Setting the text also raises txtNum_TextChanged, which copies the same value back into
        ' strNum.
        txtNum.Text = strNum
        txtNum.SelectionStart = Len(txtNum.Text)
        ' Digit buttons never stop at four, so "1234" enables Continue but a fifth digit, "12345",
        ' disables it again until Back is pressed.
        If Len(txtNum.Text) = 4 Then
            btnSiguiente.Enabled = True
        Else
            btnSiguiente.Enabled = False
        End If
        txtNum.Focus()
    End Sub
    ''' <summary>
    ''' Blank or whitespace input yields the bare SQL word NULL; otherwise quotes are doubled, the
    ''' value trimmed and wrapped, so a'b becomes 'a''b'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function

    Private Sub btnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSiguiente.Click
        ' Set to 1 before the dialog opens; if it reads 0 once the dialog returns, this form
        ' closes as well.
        mPan = 1
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        mNum = txtNum.Text
        mintSel = intSel
        ' The same print form instance is reused on every Continue press.
        frmImpFact.ShowDialog()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        If mPan = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' The same flag value that Continue treats as "close this form".
        mPan = 0
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Me.Close()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub Iniciar_Forma()
        txtNum.Text = ""
        strNum = ""
        btnSiguiente.Enabled = False
        lblEmpresa.Text = modNombreEmpresa
        txtNum.Focus()
    End Sub

    Private Sub Validar_Fra()
        ' Cash (1) and Other (5) need no number, so Continue is usable straight away.
        Select Case intSel
            Case 1, 5
                fraNum.Visible = False
                fraDig.Visible = False
                ' Clearing on every method change stops digits typed for one method from carrying
                ' over to the next. Its TextChanged disables Continue, so it is enabled after.
                txtNum.Text = ""
                strNum = ""
                btnSiguiente.Enabled = True
            Case 2, 3, 4, 6
                ' Only the 28th character of mVecRfc decides fraNum; if it is "1", fraNum stays
                ' hidden while the keypad frame fraDig still shows.
                If Mid(mVecRfc, 28, 1) = "1" Then
                    fraNum.Visible = False
                Else
                    fraNum.Visible = True
                End If
                fraDig.Visible = True
                btnSiguiente.Enabled = False
                txtNum.Text = ""
                strNum = ""
        End Select
    End Sub

    Private Sub btnEfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEfe.Click
        ' Each method button pairs a display name with a two-digit code in mMetPagDes; the codes
        ' are distinct across all six buttons.
        intSel = 1
        mMetPag = "Efectivo"
        mMetPagDes = "01"
        Asigna_color()
    End Sub

    Private Sub btnTar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTar.Click
        intSel = 2
        mMetPag = "Tarjeta de Crédito"
        mMetPagDes = "04"
        Asigna_color()
        txtNum.Focus()
    End Sub

    Private Sub btnDeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeb.Click
        ' Debit uses code 6, which is why it sits in slot 6 of btn even though it appears among
        ' the card buttons.
        intSel = 6
        mMetPag = "Tarjeta de Débito"
        mMetPagDes = "28"
        Asigna_color()
        txtNum.Focus()
    End Sub

    Private Sub btnChe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChe.Click
        intSel = 3
        mMetPag = "Cheque nominativo"
        mMetPagDes = "02"
        Asigna_color()
        txtNum.Focus()
    End Sub

    Private Sub btnTra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTra.Click
        intSel = 4
        mMetPag = "Transferencia electrónica de fondos"
        mMetPagDes = "03"
        Asigna_color()
        txtNum.Focus()
    End Sub

    Private Sub btnNoi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNoi.Click
        intSel = 5
        mMetPag = "OTROS"
        mMetPagDes = "99"
        Asigna_color()
    End Sub

    Private Sub Asigna_color()
        ' Selected button gets 40.bmp, every other one 39.bmp; both are read from the drive of the
        ' current directory, e.g. "C:" taken from the first two characters of CurDir.
        For intI = 1 To 6
            If intI = intSel Then
                btn(intI).BackgroundImage = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(Mid(CurDir, 1, 2) & "\SierraDocs\Pdv\Botones\Cuadrados\40.bmp")))
                btn(intI).ForeColor = Color.White
                intSel = intI
            Else
                btn(intI).BackgroundImage = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(Mid(CurDir, 1, 2) & "\SierraDocs\Pdv\Botones\Cuadrados\39.bmp")))
                btn(intI).ForeColor = Color.White
            End If
        Next
        ' Runs after the highlight so the keypad frames and Continue reflect the new choice.
        Validar_Fra()
    End Sub

    Private Sub Inicializa_color()
        For intI = 1 To 6
            btn(intI).BackgroundImage = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(Mid(CurDir, 1, 2) & "\SierraDocs\Pdv\Botones\Cuadrados\39.bmp")))
            btn(intI).ForeColor = Color.White
        Next
    End Sub

    Private Sub Carga_botones()
        btn(1) = btnEfe
        btn(2) = btnTar
        btn(3) = btnChe
        btn(4) = btnTra
        btn(5) = btnNoi
        btn(6) = btnDeb
    End Sub

    Private Sub txtNum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNum.TextChanged
        ' Keeps strNum in step with typing done directly in the box, so keypad digits then append
        ' to what was typed.
        strNum = txtNum.Text
        If Len(txtNum.Text) = 4 Then
            btnSiguiente.Enabled = True
        Else
            btnSiguiente.Enabled = False
        End If
    End Sub
End Class
