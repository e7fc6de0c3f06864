' Reads a scanned ticket number in a kiosk form, checks it, and opens the payment-method form only
' when the ticket may still be invoiced. Typing is limited to digits. Processing starts when the
' box reaches its maximum length, or when Enter or Down pads the entry to 13 digits. Proceso_Scan
' splits the number into mSuc, mFolX, mFecX and mDigX, may reject a ticket from another month, and
' checks the last digit with Calcular_DigVer. It then asks Valida_Nota whether an F-type invoice
' already exists for the folio; only when none does is mSku set and frmMetPago shown, and a 0 left
' in mPan afterwards closes this form.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Environment


Public Class frmKio_3Escanear

    Private cnnBDRFC As New SqlConnection
    ''' <summary>
    ''' A single payment-form instance lives as long as this form and is shown modally again on
    ''' every accepted scan or Siguiente click.
    ''' </summary>
    Private frmMetPago As New frmKio_4MetPago

    'ASIGNACIÓN DE DATAREADER
    Private dapCdx As New SqlDataAdapter
    Private darCdx As SqlDataReader
    Private dasCdx As New DataSet
    Private cmdCdx As New SqlCommand
    Private strCdx As String
    Private davCdx As New DataView
    Private datCdx As New DataTable

    Dim strNum As String
    Dim strPF As String

    'DATOS DE LA FACTURA
    Dim strNombX As String

    Dim intFactX As Integer
    Dim intFolNotaX As Integer
    Dim datFechX As Date
    Dim decTotaX As Decimal
    ''' <summary>
    ''' Set by Valida_Nota when the lookup threw, so that a False result can be told apart from a
    ''' ticket that is already invoiced.
    ''' </summary>
    Dim blnErrNota As Boolean

    Dim intSum As Integer
    Dim intK As Integer
    Dim intSup As Integer
    Dim intDig As Integer

    ''' <summary>
    ''' The scanned number normalised to 16 digits: positions 1-3 go to mSuc, 4-9 to mFolX, 10-15 to
    ''' mFecX and 16 to mDigX.
    ''' </summary>
    Dim strSku As String
    Dim strSum As String

    ''' <summary>
    ''' Ticket month and year in the form MM20YY, built from the first two and last two digits of
    ''' mFecX so it can be compared with strFecAct.
    ''' </summary>
    Dim strFecTkt As String
    Dim strFecAct As String
    Dim strNumScan As String

    Private Sub frmKio_2ExhibeRfc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' On a 64-bit processor architecture the install folder is looked up under the 32-bit
        ' Program Files path.
        strPF = GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = GetEnvironmentVariable("programfiles")
        End If

        strNum = ""

        Try
            ' The bytes are read fully into a memory stream first, so the Image does not keep the
            ' file open; a missing or unreadable logo leaves the picture empty.
            picLogoCli.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\LogoCli.png")))
        Catch ex As Exception
            picLogoCli.Image = Nothing
        End Try

        mSku = ""

        Iniciar_Forma()

        ' Character 39 of mVecRfc also switches on the same-month check in Proceso_Scan, so the
        ' label is visible exactly when that check applies.
        If Mid(mVecRfc, 39, 1) = "1" Then
            lblMsg.Visible = True
        Else
            lblMsg.Visible = False
        End If

        txtNum.Focus()

    End Sub

    Private Sub Iniciar_Forma()

        txtNum.Text = ""
        strNum = ""
        lblEmpresa.Text = modNombreEmpresa
        txtNum.Focus()

    End Sub


    Private Sub btnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSiguiente.Click

        ' mPan is set to 1 before the dialog, so this form closes only if it is 0 once the dialog
        ' returns.
        mPan = 1

        Cursor.Current = Cursors.WaitCursor

        frmMetPago.ShowDialog()
        Cursor.Current = Cursors.Default

        If mPan = 0 Then
            Close()
        End If

    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click

        mPan = 0

        Cursor.Current = Cursors.WaitCursor

        Close()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub txtNum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNum.KeyDown

        ' Enter or Down pads the entry with leading zeros to 13 digits, so 12345 becomes
        ' 0000000012345; rewriting Text raises TextChanged, which starts Proceso_Scan when that
        ' length equals MaxLength.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then

            Try
                strNumScan = txtNum.Text.Trim
            Catch ex As Exception
                strNumScan = StrDup(13, "0")
            End Try
            strNumScan = strNumScan.PadLeft(13, "0"c)
            txtNum.Text = strNumScan

        End If

    End Sub

    Private Sub txtNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNum.KeyPress

        ' Enter, Tab and Escape are swallowed so they add nothing to the box; Enter is acted on in
        ' KeyDown instead.
        If e.KeyChar = Chr(13) Or _
           e.KeyChar = ControlChars.Tab Or _
           e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        End If

        ' SI SE PRESIONO NUMEROS O TECLAS DE CONTROL (BORRAR, RETROCESO,...)
        If Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
            'SE ACEPTA EL DATO
        Else
            ' Any other printable character is discarded, so typing can put only digits in the
            ' box.
            e.Handled = True
        End If

    End Sub
    Private Sub txtNum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNum.TextChanged

        ' Clearing the box after a rejection also raises this event, but with length 0, so no new
        ' scan starts.
        If Len(txtNum.Text) = txtNum.MaxLength Then
            Proceso_Scan()
        End If

    End Sub

    Private Sub Proceso_Scan()

        Try
            strNumScan = txtNum.Text.Trim
        Catch ex As Exception
            strNumScan = StrDup(13, "0")
        End Try

        ' 000 is put in front of a 13-digit number so that both accepted lengths share the
        ' 16-digit layout; any other length is refused.
        Select Case Len(strNumScan)

            Case 13
                strSku = "000" & strNumScan
            Case 16
                strSku = strNumScan
            Case Else
                Beep()
                MessageBox.Show("Número inválido...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub

        End Select


        mSuc = Mid(strSku, 1, 3)
        mintSuc = CInt(mSuc)

        Try
            mFolX = Mid(strSku, 4, 6)
        Catch ex As Exception
            mFolX = ""
        End Try

        Try
            mFecX = Mid(strSku, 10, 6)
        Catch ex As Exception
            mFecX = ""
        End Try

        Try
            mDigX = Mid(strSku, 16, 1)
        Catch ex As Exception
            mDigX = ""
        End Try
        mBk = "BK" & Mid(strSku, 10, 4) & "20" & Mid(strSku, 14, 2)
        strFecTkt = Mid(strSku, 10, 2) & "20" & Mid(strSku, 14, 2)
        ' The current month is zero-padded to two digits and followed by the four-digit year,
        ' which gives the same MMYYYY form as strFecTkt.
        strFecAct = StrDup(2 - Len(Now.Month.ToString), "0") & Now.Month.ToString & Now.Year.ToString

        ' With the flag set, a ticket whose month and year differ from today's is refused before
        ' any check-digit or database work.
        If Mid(mVecRfc, 39, 1) = "1" Then
            If strFecTkt <> strFecAct Then
                MessageBox.Show("Esta nota de venta  " & mFolX & ",  pertenece a otro mes. " & vbCr & "Acuda a mostrador..." & vbCr, "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNum.Text = ""
                Exit Sub
            End If
        End If

        ' The check digit covers only the 12 digits of mFolX and mFecX, not the first three.
        Calcular_DigVer()

        If intDig = Val(mDigX) Then

            Cursor.Current = Cursors.WaitCursor

            ' A False result has two causes, told apart by blnErrNota: a failed lookup asks for a
            ' retry, otherwise the stored invoice fields are shown.
            If Not Valida_Nota() Then     'si ya fué facturada se muestra una ventana emergente con informaciòn de la factura y no se deja facturar

                If blnErrNota Then
                    Cursor.Current = Cursors.Default
                    MessageBox.Show("No fue posible verificar la nota de venta  " & mFolX & ". Intente de nuevo...", "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtNum.Text = ""
                    Exit Sub
                End If

                MessageBox.Show("Nota ya facturada")

                ' The invoice number is left-padded with zeros to 8 digits, so 4521 shows as
                ' 00004521.
                MessageBox.Show("Esta nota de venta  " & mFolX & ",  ya fué facturada a: " & vbCr _
                            & vbCr & strNombX & vbCr _
                            & "Factura: " & StrDup(8 - Len(intFactX.ToString), "0") & intFactX.ToString & vbCr _
                            & "Fecha  : " & datFechX.ToShortDateString & vbCr _
                            & "Importe: " & Format(decTotaX, "#,##0.00") & vbCr, _
                            "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNum.Text = ""
                Exit Sub

            End If

            Cursor.Current = Cursors.WaitCursor

            ' mSku takes the box text as it stands, 13 or 16 digits, not the 000-prefixed strSku.
            mSku = txtNum.Text

            frmMetPago.ShowDialog()
            Cursor.Current = Cursors.Default

            If mPan = 0 Then
                Close()
            End If

        Else
            Beep()
            MessageBox.Show("Número inválido...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNum.Text = ""
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Weights the 12 digits of mCveX alternately 1 and 3, starting with 1, then takes the distance
    ''' from the sum up to the next multiple of ten above it. For example, sum 47 gives intSup 50
    ''' and digit 3; sum 50 gives intSup 60 and digit 10, which becomes 0.
    ''' </summary>
    Private Sub Calcular_DigVer()

        mCveX = mFolX & mFecX
        intSum = 0
        intK = 0

        ' Val gives 0 for a non-digit, so the sum is at most 6×9 + 6×27 = 216 and never has more
        ' than three digits.
        For i As Integer = 1 To 12
            If intK = 1 Then
                intK = 3
            Else
                intK = 1
            End If
            intSum += intK * Val(Mid(mCveX, i, 1))
        Next i

        strSum = intSum.ToString.Trim

        ' Each case drops the units digit of the sum and adds 10; for example, 123 gives 100 + 20
        ' + 10 = 130 and digit 7.
        Select Case Len(strSum)

            Case 1
                intSup = 10
            Case 2
                intSup = Val(Mid(strSum, 1, 1)) * 10 + 10
            Case 3
                intSup = Val(Mid(strSum, 1, 1)) * 100 + Val(Mid(strSum, 2, 1)) * 10 + 10

        End Select

        intDig = intSup - intSum
        If intDig = 10 Then
            intDig = 0
        End If

    End Sub

    ''' <summary>
    ''' True means no invoice of type F exists for the folio and the ticket may go on. False means
    ''' it is already invoiced and the invoice fields are filled, or, with blnErrNota set, that the
    ''' lookup failed.
    ''' </summary>
    Private Function Valida_Nota() As Boolean

        ' A folio that cannot be converted is looked up as 0.
        Try
            intFolNotaX = CInt(mFolX)
        Catch ex As Exception
            intFolNotaX = 0
        End Try

        blnErrNota = False

        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strCdx = "SELECT * FROM vwRfcFacturas WHERE aTipo = " & PreparaStr("F") & " AND aFolioNota = @aFolioNota ORDER BY aFactura"

            cmdCdx = New SqlCommand(strCdx, cnnBDRFC)
            ' CStr of the integer drops leading zeros, so folio 000123 is matched as 123.
            cmdCdx.Parameters.AddWithValue("@aFolioNota", CStr(intFolNotaX))
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFC)
            dapCdx.SelectCommand.Parameters.AddWithValue("@aFolioNota", CStr(intFolNotaX))
            darCdx = cmdCdx.ExecuteReader

            If darCdx.HasRows Then

                ' Columns are read by their position in vwRfcFacturas (0, 1, 3, 8) for the number,
                ' date, name and amount shown to the user; a failed read falls back to a default
                ' instead of failing the lookup.
                If darCdx.Read Then

                    Try
                        intFactX = darCdx.GetInt32(0)
                    Catch ex As Exception
                        intFactX = 0
                    End Try

                    Try
                        datFechX = darCdx.GetDateTime(1)
                    Catch ex As Exception
                        datFechX = Today.Date.ToShortDateString
                    End Try

                    Try
                        strNombX = darCdx.GetString(3).Trim
                    Catch ex As Exception
                        strNombX = ""
                    End Try

                    Try
                        decTotaX = darCdx.GetDecimal(8)
                    Catch ex As Exception
                        decTotaX = 0
                    End Try

                    Finalizar_Rfc()

                    Return False

                Else

                    Finalizar_Rfc()

                    Return False

                End If

            Else

                Finalizar_Rfc()

                ' Having no matching row is the only path that lets the ticket continue.
                Return True

            End If

        Catch ex As Exception

            Finalizar_Rfc()

            ' Any database error counts as not allowed, and the flag makes the caller ask for a
            ' retry instead of showing invoice data.
            blnErrNota = True
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Releases the command, adapter, reader and connection after every lookup, closing the reader
    ''' before the connection; the Nothing check covers the case where no reader has been created
    ''' yet.
    ''' </summary>
    Private Sub Finalizar_Rfc()

        cmdCdx.Dispose()
        dapCdx.Dispose()
        If darCdx IsNot Nothing Then
            darCdx.Close()
        End If
        cnnBDRFC.Close()
        cnnBDRFC.Dispose()
    End Sub
    ''' <summary>
    ''' Builds a quoted SQL literal: blank input gives the bare word NULL, otherwise single quotes
    ''' are doubled and the trimmed text is wrapped, so a'b becomes 'a''b'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String

        If strValor.Trim = "" Then
            Return "NULL"
        End If

        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"

    End Function

End Class
