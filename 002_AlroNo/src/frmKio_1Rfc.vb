' Runs a kiosk screen where a customer types a tax identifier on an on-screen keyboard, then looks
' it up in the RfcClientes table and opens the matching follow-up dialog. Each key handler appends
' one character to strNum, and Proceso mirrors strNum into txtNum, whose TextChanged handler
' strips punctuation back out of strNum and decides whether btnSiguiente is enabled.
' btnSiguiente_Click calls Leer_Rfc, which copies the first matching row into module-level mCli*
' variables and calls Leer_Ciudad and Leer_Iva to fill the city and tax-rate values. The number of
' matching rows decides which dialog opens: registration, display, or a chooser followed by a
' second lookup. Iniciar_Forma resets the input after every lookup so the next customer starts
' from a blank field.
Imports System.Data.SqlClient

Public Class frmKio_1Rfc

    ''' <summary>
    ''' Three separate connections are kept because Leer_Ciudad and Leer_Iva run while the reader on
    ''' cnnBDRfc is still open, and a SqlConnection with an open DataReader cannot run another
    ''' command unless MARS is enabled.
    ''' </summary>
    Private cnnBDRfc As New SqlConnection
    Private cnnBDRfcCiudades As New SqlConnection
    Private cnnBDRfcIvas As New SqlConnection

    Private dapClientes As New SqlDataAdapter
    Private cmdClientes As New SqlCommand
    Private darClientes As SqlDataReader
    ''' <summary>
    ''' Filled by dapClientes in Leer_Rfc; its default view's Count is what btnSiguiente_Click uses
    ''' to choose among no match, one match or several.
    ''' </summary>
    Private dasClientes As New DataSet
    Private strClientes As String
    Private strValorClientes As String
    Private davClientes As New DataView

    Private dapCiudades As New SqlDataAdapter
    Private cmdCiudades As New SqlCommand
    Private darCiudades As SqlDataReader
    Private dasCiudades As New DataSet
    Private strCiudades As String

    Private dapIvas As New SqlDataAdapter
    Private cmdIvas As New SqlCommand
    Private darIvas As SqlDataReader
    Private dasIvas As New DataSet
    Private strIvas As String

    Private strDatos As String
    Private cmdDatos As New SqlCommand
    Private bolExisteRegistro As Boolean
    Private Respuesta As Object

    'Teclado Virtual
    Private strNum As String

    Dim strPF As String
    Dim strPsw As String

    ''' <summary>
    ''' City, state and country taken straight from the client row; they are used only when the
    ''' client's city key is WEB instead of looking the city up in RfcCiudades.
    ''' </summary>
    Dim strCiuX As String
    Dim strEdoX As String
    Dim strPaiX As String

    ''' <summary>
    ''' The dialogs are created once and reused; a form shown with ShowDialog is hidden rather than
    ''' disposed when it closes, so it can be shown again on every lookup.
    ''' </summary>
    Dim frmExhibeRfc As New frmKio_2ExhibeRfc 'Instancia a la Forma
    Dim frmConCli As New frmKio_ConCli 'Instancia a la Forma
    Dim frmAltCli As New frmKio_AltCli 'Instancia a la Forma

    ''' <summary>
    ''' Loads both logos, resets the input through Iniciar_Forma, then shows or hides GroupBox1 from
    ''' character 28 of mVecRfc.
    ''' </summary>
    Private Sub frmKio_1Rfc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Seleccionamos si el Windows es 32 o 64 bits.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then 'Nos aseguramos que sea Windows 64 Bits
            '64 bits
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            '32 bits
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If
        Try
            ' The file is read into bytes and decoded from a MemoryStream so the image file is not
            ' kept locked the way Image.FromFile would lock it; a missing or unreadable file just
            ' leaves the picture empty.
            Me.picLogoCli.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF + "\Sistemas SIERRA\Facturación Rfc\Logos\LogoCli.png")))
        Catch ex As Exception
            Me.picLogoCli.Image = Nothing
        End Try
        Try
            Me.picKiosco.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF + "\Sistemas SIERRA\Facturación Rfc\Logos\KioscoDeFacturacion.png")))
        Catch ex As Exception
            Me.picKiosco.Image = Nothing
        End Try

        Call Iniciar_Forma()

        ' Only the exact character "1" at position 28 hides the group; any other value, or a
        ' string shorter than 28 characters, leaves it visible.
        If Mid(mVecRfc, 28, 1) = "1" Then
            GroupBox1.Visible = False
        Else
            GroupBox1.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Each character key handler from here down to btnSpace follows one pattern: append its
    ''' character to strNum, then let Proceso copy it into txtNum and re-check the length.
    ''' </summary>
    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click

        strNum = strNum & "1"
        Call Proceso()

    End Sub

    Private Sub btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2.Click

        strNum = strNum & "2"
        Call Proceso()

    End Sub

    Private Sub btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3.Click

        strNum = strNum & "3"
        Call Proceso()

    End Sub

    Private Sub btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn4.Click

        strNum = strNum & "4"
        Call Proceso()

    End Sub

    Private Sub btn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn5.Click

        strNum = strNum & "5"
        Call Proceso()

    End Sub

    Private Sub btn6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn6.Click

        strNum = strNum & "6"
        Call Proceso()

    End Sub

    Private Sub btn7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn7.Click

        strNum = strNum & "7"
        Call Proceso()

    End Sub

    Private Sub btn8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn8.Click

        strNum = strNum & "8"
        Call Proceso()

    End Sub

    Private Sub btn9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn9.Click

        strNum = strNum & "9"
        Call Proceso()

    End Sub

    Private Sub btn0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click

        strNum = strNum & "0"
        Call Proceso()

    End Sub

    ''' <summary>
    ''' The @ key starts disabled by Deshabilitar_Teclas, and @ is not among the characters
    ''' txtNum_TextChanged strips.
    ''' </summary>
    Private Sub btnArroba_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArroba.Click

        strNum = strNum & "@"
        Call Proceso()

    End Sub

    ''' <summary>
    ''' The dot is stripped from strNum by txtNum_TextChanged, so it stays on screen only until the
    ''' next key: with "ABC", pressing . shows "ABC." but strNum becomes "ABC", and pressing D then
    ''' shows "ABCD".
    ''' </summary>
    Private Sub btnPunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPunto.Click

        strNum = strNum & "."
        Call Proceso()

    End Sub

    Private Sub btnQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQ.Click

        strNum = strNum & "Q"
        Call Proceso()

    End Sub

    Private Sub btnE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE.Click

        strNum = strNum & "E"
        Call Proceso()

    End Sub

    Private Sub btnR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnR.Click

        strNum = strNum & "R"
        Call Proceso()

    End Sub

    Private Sub btnW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnW.Click

        strNum = strNum & "W"
        Call Proceso()

    End Sub

    Private Sub btnT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnT.Click

        strNum = strNum & "T"
        Call Proceso()

    End Sub

    Private Sub btnY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnY.Click

        strNum = strNum & "Y"
        Call Proceso()

    End Sub

    Private Sub btnU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnU.Click

        strNum = strNum & "U"
        Call Proceso()

    End Sub

    Private Sub btnI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnI.Click

        strNum = strNum & "I"
        Call Proceso()

    End Sub

    Private Sub btnO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnO.Click

        strNum = strNum & "O"
        Call Proceso()

    End Sub

    Private Sub btnP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnP.Click

        strNum = strNum & "P"
        Call Proceso()

    End Sub

    Private Sub btnA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnA.Click

        strNum = strNum & "A"
        Call Proceso()

    End Sub

    Private Sub btnS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS.Click

        strNum = strNum & "S"
        Call Proceso()

    End Sub

    Private Sub btnD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD.Click

        strNum = strNum & "D"
        Call Proceso()

    End Sub

    Private Sub btnF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF.Click

        strNum = strNum & "F"
        Call Proceso()

    End Sub

    Private Sub btnG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnG.Click

        strNum = strNum & "G"
        Call Proceso()

    End Sub

    Private Sub btnH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnH.Click

        strNum = strNum & "H"
        Call Proceso()

    End Sub

    Private Sub btnJ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJ.Click

        strNum = strNum & "J"
        Call Proceso()

    End Sub

    Private Sub btnK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnK.Click

        strNum = strNum & "K"
        Call Proceso()

    End Sub

    Private Sub btnL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnL.Click

        strNum = strNum & "L"
        Call Proceso()

    End Sub

    ''' <summary>
    ''' Ñ and &amp; are not in the strip list of txtNum_TextChanged, so they stay in the identifier.
    ''' </summary>
    Private Sub btnÑ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnÑ.Click

        strNum = strNum & "Ñ"
        Call Proceso()

    End Sub

    Private Sub btnZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZ.Click

        strNum = strNum & "Z"
        Call Proceso()

    End Sub

    Private Sub btnX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnX.Click

        strNum = strNum & "X"
        Call Proceso()

    End Sub

    Private Sub btnC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnC.Click

        strNum = strNum & "C"
        Call Proceso()

    End Sub

    Private Sub btnV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnV.Click

        strNum = strNum & "V"
        Call Proceso()

    End Sub

    Private Sub btnB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnB.Click

        strNum = strNum & "B"
        Call Proceso()

    End Sub

    Private Sub btnN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnN.Click


        strNum = strNum & "N"
        Call Proceso()

    End Sub

    Private Sub btnM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM.Click

        strNum = strNum & "M"
        Call Proceso()

    End Sub

    Private Sub btnGuion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuion.Click

        strNum = strNum & "-"
        Call Proceso()

    End Sub

    Private Sub btnAmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAmp.Click

        strNum = strNum & "&"
        Call Proceso()

    End Sub

    Private Sub btnUnderline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnderline.Click

        strNum = strNum & "_"
        Call Proceso()

    End Sub

    ''' <summary>
    ''' Spaces are removed from strNum by txtNum_TextChanged just like the dot, so a space shows
    ''' only until the next key press.
    ''' </summary>
    Private Sub btnSpace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpace.Click

        strNum = strNum & " "
        Call Proceso()

    End Sub

    ''' <summary>
    ''' Deletes the last character of strNum, which already holds the filtered text: "ABC" becomes
    ''' "AB". Nothing happens when the field is empty, because Mid with a length of -1 would fail.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        If Len(strNum) <> 0 Then
            strNum = Mid(strNum, 1, Len(strNum) - 1)
            Call Proceso()
        End If
    End Sub

    ''' <summary>
    ''' Copies the trimmed field into mNum, falling back to an empty string on any error, and moves
    ''' focus to btnSiguiente; it does not start the lookup itself.
    ''' </summary>
    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click

        Try
            mNum = txtNum.Text.Trim
        Catch ex As Exception
            mNum = ""
        End Try
        btnSiguiente.Focus()

    End Sub

    Private Sub Proceso()

        ' Setting Text fires txtNum_TextChanged, which overwrites strNum with the stripped text,
        ' so strNum and the display can differ until the next key.
        txtNum.Text = strNum
        ' Puts the caret at the end so newly typed characters are seen appended.
        txtNum.SelectionStart = Len(txtNum.Text)

        ' The lookup button works only once the field holds 12 or more characters: 11 keeps it
        ' disabled, 12 enables it. No upper limit is applied here.
        If Len(txtNum.Text) < 12 Then
            btnSiguiente.Enabled = False
        Else
            btnSiguiente.Enabled = True
        End If

        txtNum.Focus()

    End Sub

    Private Sub Leer_Rfc()
        Try
            bolExisteRegistro = False

            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            ' The command and the adapter each get their own parameter, because a SqlParameter can
            ' belong to only one command's collection at a time.
            cmdClientes = New SqlCommand(strClientes, cnnBDRfc)
            cmdClientes.Parameters.AddWithValue("@Valor", PreparaStr(strValorClientes))
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRfc)
            dapClientes.SelectCommand.Parameters.AddWithValue("@Valor", PreparaStr(strValorClientes))

            dasClientes = New DataSet
            ' The connection is already open, so Fill leaves it open for the reader that follows.
            dapClientes.Fill(dasClientes, "tabClientes")

            darClientes = cmdClientes.ExecuteReader
            If Not dasClientes Is Nothing Then
                davClientes = dasClientes.Tables("tabClientes").DefaultView
            End If

            If darClientes.HasRows Then

                ' Only the first row is copied, even when the adapter found several;
                ' btnSiguiente_Click handles the several-rows case with a second, narrower lookup.
                If darClientes.Read Then

                    ' The columns are read by position from SELECT *, so the table's column order
                    ' matters; columns 1 and 13 are not read. Each Try maps a NULL or non-string
                    ' value, which makes GetString throw, to the fallback value.
                    Try
                        mCliCve = darClientes.GetString(0).Trim
                    Catch ex As Exception
                        mCliCve = ""
                    End Try

                    Try
                        mCliCurp = darClientes.GetString(2).Trim
                    Catch ex As Exception
                        mCliCurp = ""
                    End Try

                    Try
                        mCliNom = darClientes.GetString(3).Trim
                    Catch ex As Exception
                        mCliNom = ""
                    End Try

                    Try
                        mCliDom = darClientes.GetString(4).Trim
                    Catch ex As Exception
                        mCliDom = ""
                    End Try

                    Try
                        mCliCol = darClientes.GetString(5).Trim
                    Catch ex As Exception
                        mCliCol = ""
                    End Try

                    Try
                        mCliCp = darClientes.GetString(6).Trim
                    Catch ex As Exception
                        mCliCp = ""
                    End Try

                    Try
                        mCliTel = darClientes.GetString(7).Trim
                    Catch ex As Exception
                        mCliTel = ""
                    End Try

                    Try
                        mCliFax = darClientes.GetString(8).Trim
                    Catch ex As Exception
                        mCliFax = ""
                    End Try

                    Try
                        mCliCveCiu = darClientes.GetString(9).Trim
                    Catch ex As Exception
                        mCliCveCiu = ""
                    End Try
                    Try
                        strCiuX = darClientes.GetString(19).Trim
                    Catch ex As Exception
                        strCiuX = ""
                    End Try
                    Try
                        strEdoX = darClientes.GetString(20).Trim
                    Catch ex As Exception
                        strEdoX = ""
                    End Try
                    Try
                        strPaiX = darClientes.GetString(21).Trim
                    Catch ex As Exception
                        strPaiX = ""
                    End Try

                    ' A city key of WEB means the city, state and country are stored on the client
                    ' row (columns 19 to 21); any other key is resolved through RfcCiudades.
                    If mCliCveCiu <> "WEB" Then
                        Call Leer_Ciudad()
                    Else
                        '2017-03-30
                        mCliCiuEdo = strCiuX & ", " & strEdoX
                        mCliCiu = strCiuX
                        mCliEdo = strEdoX
                        mCliPai = strPaiX
                        '2017-03-30
                    End If

                    Try
                        mCliFol = darClientes.GetString(10).Trim
                    Catch ex As Exception
                        mCliFol = ""
                    End Try

                    Try
                        ' The client type is stored untrimmed and falls back to "0" rather than an
                        ' empty string.
                        mCliTip = darClientes.GetString(11)
                    Catch ex As Exception
                        mCliTip = "0"
                    End Try

                    Try
                        ' The tax key falls back to "0", and Leer_Iva then looks up the rate for
                        ' whatever key ended up here.
                        mCliCveIva = darClientes.GetString(12).Trim
                    Catch ex As Exception
                        mCliCveIva = "0"
                    End Try

                    Call Leer_Iva()

                    Try
                        mCliEma = darClientes.GetString(14).Trim
                    Catch ex As Exception
                        mCliEma = ""
                    End Try

                    Try
                        mCliNum = darClientes.GetString(15).Trim
                    Catch ex As Exception
                        mCliNum = ""
                    End Try

                    Try
                        mCliMun = darClientes.GetString(16).Trim
                    Catch ex As Exception
                        mCliMun = ""
                    End Try

                    Try
                        mCliCC = darClientes.GetString(17).Trim
                    Catch ex As Exception
                        mCliCC = ""
                    End Try

                    Try
                        mCliAdd = darClientes.GetString(18).Trim
                    Catch ex As Exception
                        mCliAdd = ""
                    End Try

                    bolExisteRegistro = True

                End If

            End If

        Catch ex As Exception
            ' Any failure is only shown in a message; variables already assigned keep their new
            ' values and bolExisteRegistro stays False.
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' Cleanup runs on both success and failure; the reader is closed before its
            ' connection.
            cmdClientes.Dispose()
            dapClientes.Dispose()
            If Not darClientes Is Nothing Then darClientes.Close()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Looks up mCliCveCiu in RfcCiudades and fills city, state, the combined "city, state" text
    ''' and country from the first match.
    ''' </summary>
    Private Sub Leer_Ciudad()

        Try
            ' The defaults apply when no row matches or the query fails: empty city and state,
            ' with MEXICO as the country.
            mCliCiuEdo = ""
            mCliCiu = ""
            mCliEdo = ""
            mCliPai = "MEXICO"

            cnnBDRfcCiudades.ConnectionString = modstrcnnBDRFC
            cnnBDRfcCiudades.Open()

            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @Valor"

            cmdCiudades = New SqlCommand(strCiudades, cnnBDRfcCiudades)
            cmdCiudades.Parameters.AddWithValue("@Valor", PreparaStr(mCliCveCiu))
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRfcCiudades)
            dapCiudades.SelectCommand.Parameters.AddWithValue("@Valor", PreparaStr(mCliCveCiu))

            darCiudades = cmdCiudades.ExecuteReader

            If darCiudades.HasRows Then

                If darCiudades.Read Then

                    Try
                        mCliCiu = darCiudades.GetString(1).Trim
                    Catch ex As Exception
                        mCliCiu = ""
                    End Try

                    Try
                        mCliEdo = darCiudades.GetString(2).Trim
                    Catch ex As Exception
                        mCliEdo = ""
                    End Try

                    ' The combined text is always built as city, comma, state: city "X" with state
                    ' "Y" gives "X, Y", and a missing state gives "X, ".
                    mCliCiuEdo = mCliCiu & ", " & mCliEdo

                    Try
                        mCliPai = darCiudades.GetString(3).Trim
                    Catch ex As Exception
                        mCliPai = "MEXICO"
                    End Try

                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If Not darCiudades Is Nothing Then darCiudades.Close()
            cnnBDRfcCiudades.Close()
            cnnBDRfcCiudades.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Reads the tax rate for mCliCveIva from column 1 of RfcIvas into mCliDecIva, leaving 0 when
    ''' no row matches.
    ''' </summary>
    Private Sub Leer_Iva()

        Try
            mCliDecIva = 0

            cnnBDRfcIvas.ConnectionString = modstrcnnBDRFC
            cnnBDRfcIvas.Open()

            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = @Valor"

            cmdIvas = New SqlCommand(strIvas, cnnBDRfcIvas)
            cmdIvas.Parameters.AddWithValue("@Valor", PreparaStr(mCliCveIva))
            dapIvas.SelectCommand = New SqlCommand(strIvas, cnnBDRfcIvas)
            dapIvas.SelectCommand.Parameters.AddWithValue("@Valor", PreparaStr(mCliCveIva))

            darIvas = cmdIvas.ExecuteReader

            If darIvas.HasRows Then

                If darIvas.Read Then

                    ' GetDecimal throws on NULL; the outer Catch then shows the error and
                    ' mCliDecIva keeps the 0 set above.
                    mCliDecIva = darIvas.GetDecimal(1)
                    ' Math.Round on a Decimal rounds a midpoint to the even digit, so 0.125
                    ' becomes 0.12 and 0.135 becomes 0.14.
                    mCliDecIva = Math.Round(mCliDecIva, 2)

                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIvas.Dispose()
            dapIvas.Dispose()
            If Not darIvas Is Nothing Then darIvas.Close()
            cnnBDRfcIvas.Close()
            cnnBDRfcIvas.Dispose()
        End Try

    End Sub

    Private Sub Actualiza_datos()

        Try
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            cmdDatos = New SqlCommand(strDatos, cnnBDRfc)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception

            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " _
                            & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            cmdDatos.Dispose()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()

        End Try

    End Sub

    Private Function PreparaStr(ByVal strValor As String) As Object

        If strValor.Trim = "" Then
            Return DBNull.Value
        End If
        Return strValor.Trim

    End Function

    Private Sub btnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSiguiente.Click

        ' The key is taken from the displayed text, not from strNum, and is not trimmed here;
        ' PreparaStr trims it when the parameter is built.
        mCliRfc = txtNum.Text

        Cursor.Current = Cursors.WaitCursor

        strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = @Valor"
        strValorClientes = mCliRfc

        Call Leer_Rfc()

        Dim intCls As Integer
        ' This count comes from the adapter's Fill, so it covers every matching row, not just the
        ' one the reader copied.
        intCls = davClientes.Count

        If intCls = 0 Then 'NO HAY NINGUN REGISTRO

            ' The default button is the second one (No), so an accidental Enter declines the
            ' registration.
            Respuesta = MessageBox.Show("SUS DATOS NO SE ENCUENTRAN" & Chr(13) _
                                      & "REGISTRADOS EN EL SISTEMA." & Chr(13) & Chr(13) _
                                      & "SE CONTINUARA CON SU ALTA. ", _
                                         "CONFIRMAR...", MessageBoxButtons.YesNo, _
                                         MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

            ' Respuesta holds a DialogResult, and DialogResult.Yes and MsgBoxResult.Yes share the
            ' value 6, so the late-bound comparison matches the Yes button.
            If Respuesta = MsgBoxResult.Yes Then

                Cursor.Current = Cursors.WaitCursor
                mCliRfc = txtNum.Text
                ' mPan2 is set to 0 before the registration and display dialogs and to 1 before
                ' the chooser.
                mPan2 = 0
                frmAltCli.ShowDialog()
                Cursor.Current = Cursors.Default

            Else

                txtNum.Text = ""
                strNum = ""

            End If

        ElseIf intCls = 1 Then 'SOLO HAY UN REGISTRO

            Cursor.Current = Cursors.WaitCursor
            mPan2 = 0
            frmExhibeRfc.ShowDialog()
            Cursor.Current = Cursors.Default

        ElseIf intCls > 1 Then 'HAY MAS DE UN REGISTRO

            Cursor.Current = Cursors.WaitCursor
            mPan2 = 1
            frmConCli.ShowDialog()

            ' An empty modClaveCli after the chooser closes means no client was picked, and the
            ' input is cleared.
            If modClaveCli <> "" Then

                mCliCve = modClaveCli

                ' The second query selects by client key instead of by identifier, so Leer_Rfc
                ' overwrites the mCli* variables with the chosen client's row before the display
                ' dialog opens.
                strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = @Valor"
                strValorClientes = mCliCve

                Call Leer_Rfc()

                frmExhibeRfc.ShowDialog()

            Else

                txtNum.Text = ""
                strNum = ""
                txtNum.Focus()

            End If
            Cursor.Current = Cursors.Default

        End If

        ' Runs after every branch, so the field is blank again for the next customer whatever the
        ' outcome.
        Call Iniciar_Forma()

    End Sub

    ''' <summary>
    ''' Disables the @, space, dot, hyphen and underscore keys and the Enter key; keys not listed
    ''' here keep their current state.
    ''' </summary>
    Private Sub Deshabilitar_Teclas()

        btnArroba.Enabled = False
        btnSpace.Enabled = False
        btnPunto.Enabled = False
        btnGuion.Enabled = False
        btnUnderline.Enabled = False
        btnEnter.Enabled = False

    End Sub

    ''' <summary>
    ''' Clears both the display and strNum together so they start in step, disables the lookup
    ''' button until 12 characters are typed, and shows the company name.
    ''' </summary>
    Private Sub Iniciar_Forma()

        txtNum.Text = ""
        strNum = ""
        btnSiguiente.Enabled = False
        Deshabilitar_Teclas()
        lblEmpresa.Text = modNombreEmpresa

        txtNum.Focus()

    End Sub

    ''' <summary>
    ''' Closing the kiosk requires the typed key to match a fixed value exactly, including case;
    ''' cancelling the InputBox returns an empty string, which is rejected like any wrong key.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

        Beep()
        strPsw = InputBox("", "Clave de acceso para cerrar...")

        If strPsw = "SS2013" Then
            Me.Close()
        Else
            Beep()
            MessageBox.Show("Contraseña inválida", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub txtNum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNum.TextChanged

        ' Only strNum is filtered; txtNum keeps the removed characters until the next Proceso call
        ' rewrites it.
        strNum = txtNum.Text

        Try
            strNum = Replace(strNum, ".", "")
            strNum = Replace(strNum, "-", "")
            strNum = Replace(strNum, ",", "")
            strNum = Replace(strNum, "'", "")
            strNum = Replace(strNum, "\", "")
            strNum = Replace(strNum, "/", "")
            strNum = Replace(strNum, ":", "")
            strNum = Replace(strNum, "*", "")
            strNum = Replace(strNum, "?", "")
            strNum = Replace(strNum, "<", "")
            strNum = Replace(strNum, ">", "")
            strNum = Replace(strNum, "|", "")
            strNum = Replace(strNum, Chr(34), "")
            ' Double spaces are removed first and single spaces after, so every space ends up
            ' removed.
            strNum = Replace(strNum, "  ", "")
            strNum = Replace(strNum, " ", "")
        Catch ex As Exception
        End Try

        ' The enable test uses the unfiltered display length, so "ABC-" counts as 4 characters
        ' even though strNum holds 3.
        If Len(txtNum.Text) < 12 Then
            btnSiguiente.Enabled = False
        Else
            btnSiguiente.Enabled = True
        End If

    End Sub

End Class
