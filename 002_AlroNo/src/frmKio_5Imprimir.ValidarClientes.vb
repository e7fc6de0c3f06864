' Checks customers' tax IDs (RFC) and contact data for invoicing. Validar_Rfc checks the one RFC
' typed in txtClaveRfc and answers with message boxes. cmsValInf_Click and Validar_Emails load
' every customer through Leer_Clientes, walk the rows with a progress bar and write a
' comma-separated line for each failing customer to a report file, which is then opened in
' notepad.exe. Validar_RfcDv and the two Crear_Archivo routines pass data through shared form
' fields (mCli*, strClave, strMsg, bolErr) rather than parameters, so a row's fields must be
' loaded before they run. The check-digit code appears in both Validar_Rfc and Validar_RfcDv, so a
' change to one must be made in the other.
Imports System.Math
Imports System.Data.SqlClient

Partial Public Class frmKio_5Imprimir

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when txtClaveRfc holds one of the two generic RFCs or passes the length and
    ''' check-digit tests. On failure it shows a message and returns False; except in the empty
    ''' case, it also clears the box and puts focus back in it so the user can retype.
    ''' </summary>
    Private Function Validar_Rfc() As Boolean
        Try
            ' Trim is wrapped so that any exception leaves an empty box, which later falls into
            ' the length-0 branch.
            txtClaveRfc.Text = txtClaveRfc.Text.Trim
        Catch ex As Exception
            txtClaveRfc.Text = ""

        End Try

        ' The generic RFCs in mRfcPubNa and mRfcPubEx are accepted exactly as typed, before any
        ' cleanup or check-digit test.
        If txtClaveRfc.Text = mRfcPubNa Or txtClaveRfc.Text = mRfcPubEx Then
            Return True
        End If

        strRfc = txtClaveRfc.Text

        Try
            strRfc = Replace(strRfc, "  ", "")
            ' Spaces, hyphens, dots, commas and apostrophes are stripped, so a formatted entry
            ' reduces to its bare characters before the length test.
            strRfc = Replace(strRfc, " ", "")
            strRfc = Replace(strRfc, "-", "")
            strRfc = Replace(strRfc, ".", "")
            strRfc = Replace(strRfc, ",", "")
            strRfc = Replace(strRfc, "'", "")
        Catch ex As Exception

        End Try

        ' Only 12 and 13 characters are accepted. A 12-character RFC gets a leading space, so in
        ' both layouts the check digit sits at position 13 and the first twelve positions feed the
        ' weighted sum; the space scores 37 from the table.
        Select Case Len(strRfc)
            Case 0
                MessageBox.Show("No tiene Rfc asignado el Receptor." & Chr(13) & _
                      "No se permite Facturar a este cliente." & Chr(13) _
                      , "No autorizado", _
                      MessageBoxButtons.OK, MessageBoxIcon.Information)

                Return False
            Case 12
                strRfc = " " & strRfc
            Case 13
            Case Else
                MessageBox.Show("El RFC  " & txtClaveRfc.Text & " es inválido" & Chr(13) & Chr(13) _
                         & "Verificar su RFC,", "No autorizado a facturar...", _
                     MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtClaveRfc.Text = ""
                txtClaveRfc.Focus()
                Return False
        End Select

        ' intVal is shared state, so it is cleared on every call; position 13 is cleared even
        ' though only 1 to 12 are summed.
        For intKI = 1 To 13
            intVal(intKI) = 0
        Next
        ' A character's value is its zero-based position in this 39-character string: digits 0 to
        ' 9, A=10 up to N=23, &=24, O=25 up to Z=36, space=37, Ñ=38.
        strVecDv = "0123456789ABCDEFGHIJKLMN&OPQRSTUVWXYZ Ñ"

        For intKI = 1 To 12
            ' Lowercase ñ and & are set to 24 directly; any character not found in the table
            ' scores 0 instead of failing.
            If Mid(strRfc, intKI, 1) = "ñ" Or Mid(strRfc, intKI, 1) = "&" Then
                intVal(intKI) = 24
            Else
                bolExiste = False
                For intKJ = 1 To 39
                    If Mid(strVecDv, intKJ, 1) = Mid(strRfc, intKI, 1) Then
                        intVal(intKI) = intKJ - 1
                        bolExiste = True
                        Exit For
                    End If
                Next
                If bolExiste = False Then
                    intVal(intKI) = 0
                End If
            End If
        Next

        intTot = 0
        For intKI = 1 To 12
            ' Weights run from 13 at position 1 down to 2 at position 12, so intTot is the sum of
            ' value times weight.
            intTot = intTot + intVal(intKI) * (13 - intKI + 1)
        Next
        ' The remainder picks the expected digit: a remainder of 0 gives "0", otherwise the digit
        ' is 11 minus it. For example, intTot 105 gives 105 Mod 11 = 6 and digit "5"; intTot 100
        ' gives remainder 1, and 11 - 1 = 10 is written as "A".
        intRes = intTot Mod 11

        If intRes = 0 Then
            strDv = intRes.ToString.Trim
        Else
            strDv = (11 - intRes).ToString.Trim
            If strDv = "10" Then
                strDv = "A"
            End If
        End If

        ' A mismatch rejects the RFC. The message shows the cleaned value, which for a
        ' 12-character RFC includes the leading space.
        If strDv <> Mid(strRfc, 13, 1) Then
            MessageBox.Show("El RFC " & strRfc & " es inválido" & Chr(13) _
                            & "No se permite Facturar a este cliente." & Chr(13), "No autorizado", _
                              MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtClaveRfc.Text = ""
            txtClaveRfc.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Runs the bulk RFC and required-field check after a confirmation whose default button is No.
    ''' Each row is read into the mCli* fields and checked by Validar_RfcDv, and each failure
    ''' becomes a report line through Crear_ArchivoTxt; the report is shown only if at least one
    ''' failure was counted.
    ''' </summary>
    Private Sub cmsValInf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsValInf.Click
        respuesta = MessageBox.Show("Desea validar la información de todos los clientes ?" & Chr(13) & Chr(13) &
                          "ESTE PROCESO VALIDA:" & Chr(13) &
                          "La estructura del RFC." & Chr(13) &
                          "Que existan los campos: Nombre, Dirección, Rfc," & Chr(13) &
                          "Ciudad, Estado y País." & Chr(13) & "Confirmar...", _
                          "Validar Información...", _
                          MessageBoxButtons.YesNo, _
                          MessageBoxIcon.Information, _
                          MessageBoxDefaultButton.Button2)

        If respuesta = MsgBoxResult.Yes Then
            ' --- Cargar Dataset ---
            Leer_Clientes()
            ' An empty view, including the one Leer_Clientes leaves after a load error, ends the
            ' routine without any message.
            If davCli.Count > 0 Then

                ' ----------- Barra de progreso ------------------
                intMax = davCli.Count
                Parametros_ProgressBar()
                ' ------------------------------------------------
                strArch = (Mid(CurDir, 1, 2) & "\SierraDocs\Varios\ResultadoRfc.csv")

                ' Any old report is deleted, and a missing file is ignored. The path uses the
                ' first two characters of the current directory, so "C:" gives
                ' C:\SierraDocs\Varios\ResultadoRfc.csv.
                Try
                    Kill(strArch)
                Catch ex As Exception
                End Try

                Dim PathAndName As String = strArch
                ' Output mode creates the file anew; file number 1 must match the Print and
                ' PrintLine calls in Crear_ArchivoTxt and the FileClose below.
                FileOpen(1, PathAndName, OpenMode.Output)

                ' bolResp is tested at the top of each pass, so the loop ends as soon as it is
                ' True; intErr counts the failing rows.
                bolResp = False
                intErr = 0

                For intDv = 0 To davCli.Count - 1
                    If bolResp = True Then
                        Exit For
                    End If

                    PBar1.PerformStep()

                    Try
                        ' Rows are read from the table by position while the count comes from
                        ' davCli, so the view must list the same rows as the table.
                        dr1 = dasCli.Tables("tblCli").Rows(intDv)

                        Try
                            ' Each field read has its own Try, so a null or missing column becomes
                            ' an empty string and affects only that field.
                            mCliRfc = dr1("aRfc")
                        Catch ex As Exception
                            mCliRfc = ""
                        End Try
                        Try
                            mCliNom = dr1("aNom")
                        Catch ex As Exception
                            mCliNom = ""
                        End Try
                        Try
                            mCliDom = dr1("aDom")
                        Catch ex As Exception
                            mCliDom = ""
                        End Try
                        Try
                            mCliCiu = dr1("aCiu")
                        Catch ex As Exception
                            mCliCiu = ""
                        End Try
                        Try
                            mCliEdo = dr1("aEdo")
                        Catch ex As Exception
                            mCliEdo = ""
                        End Try
                        Try
                            mCliPai = dr1("aPai")
                        Catch ex As Exception
                            mCliPai = ""
                        End Try

                        ' bolErr and strMsg are reset before each call because Validar_RfcDv sets
                        ' them only on failure.
                        bolErr = False
                        strMsg = ""
                        Call Validar_RfcDv()

                        If bolErr Then
                            intErr = intErr + 1
                            Call Crear_ArchivoTxt()
                        End If
                    Catch ex As Exception

                        ' Any other error on a row is shown, and the loop goes on to the next row.
                        MessageBox.Show(ex.Message.ToString)
                    End Try
                Next

                ' The file is closed before Dir looks for it and before Notepad opens it.
                FileClose(1)
                PBar1.Visible = False

                If intErr > 0 Then
                    If Dir(strArch) = "" Then
                        MessageBox.Show("No existe el reporte.." & strArch, "Facturación", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    MessageBox.Show("Archivo creado en: " & Chr(13) _
                                    & "Se detectaron " & intErr.ToString & " de " & davCli.Count.ToString _
                                    & ", registros con problemas." & Chr(13) & strArch, "Archivo " & strArch & " creado...", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ChDir(strDirTxt)

                    ' ------ Se usa un proceso para ejecutar este pequeño programa contenido en el propio ejecutable ---------
                    Try
                        ' Notepad is started from the folder built from strPF and strDirSie, with
                        ' the report path as its argument; WaitForExit holds this routine until
                        ' the editor is closed.
                        proLoc = New Process()
                        ' ------ Se manda llamar el proceso NotePad, que es un Sistema del propio Windows ----
                        proLoc.StartInfo.FileName = strPF & strDirSie & "\Facturación Rfc\notepad.exe"
                        proLoc.StartInfo.Arguments = strArch
                        proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                        proLoc.Start()
                        proLoc.WaitForExit()
                        proLoc.Close()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Silent version of the RFC test for the row loaded into the mCli* fields. It shows nothing:
    ''' on failure it sets bolErr and puts the first problem found in strMsg. Generic RFCs skip
    ''' every check, including the name and address fields.
    ''' </summary>
    Private Sub Validar_RfcDv()

        If mCliRfc.Trim = mRfcPubNa Or mCliRfc.Trim = mRfcPubEx Then
            Exit Sub
        End If

        strRfc = mCliRfc.Trim

        Try
            strRfc = Replace(strRfc, "  ", "")
            strRfc = Replace(strRfc, " ", "")
            strRfc = Replace(strRfc, "-", "")
            strRfc = Replace(strRfc, ".", "")
            strRfc = Replace(strRfc, ",", "")
            strRfc = Replace(strRfc, "'", "")
        Catch ex As Exception

        End Try

        ' Uses the same length rule as Validar_Rfc: an empty or wrong-length RFC is reported
        ' before the check digit is computed, and a 12-character one is padded with a leading
        ' space.
        Select Case Len(strRfc)
            Case 0
                bolErr = True
                strMsg = "No tiene Rfc asignado"
                Exit Sub
            Case 12
                strRfc = " " & strRfc
            Case 13
            Case Else
                bolErr = True
                strMsg = "El Rfc es inválido"
                Exit Sub
        End Select

        For intKI = 1 To 13
            intVal(intKI) = 0
        Next
        strVecDv = "0123456789ABCDEFGHIJKLMN&OPQRSTUVWXYZ Ñ"

        ' Scoring, weighting and the choice of digit repeat Validar_Rfc step for step; the worked
        ' example there applies here too.
        For intKI = 1 To 12
            If Mid(strRfc, intKI, 1) = "ñ" Or Mid(strRfc, intKI, 1) = "&" Then
                intVal(intKI) = 24
            Else
                bolExiste = False
                For intKJ = 1 To 39
                    If Mid(strVecDv, intKJ, 1) = Mid(strRfc, intKI, 1) Then
                        intVal(intKI) = intKJ - 1
                        bolExiste = True
                        Exit For
                    End If
                Next
                If bolExiste = False Then
                    intVal(intKI) = 0
                End If
            End If
        Next

        intTot = 0
        For intKI = 1 To 12
            intTot = intTot + intVal(intKI) * (13 - intKI + 1)
        Next
        intRes = intTot Mod 11

        If intRes = 0 Then
            strDv = intRes.ToString.Trim
        Else
            strDv = (11 - intRes).ToString.Trim
            If strDv = "10" Then
                strDv = "A"
            End If
        End If

        If strDv <> Mid(strRfc, 13, 1) Then
            bolErr = True
            strMsg = "El Rfc es inválido"
            Exit Sub
        End If

        If Len(mCliRfc.Trim) = 0 Then
            bolErr = True
            strMsg = "No tiene Rfc asignado"
            Exit Sub
        End If
        ' The remaining fields are tested in a fixed order, and only the first empty one is
        ' reported. A row missing both name and city therefore appears once, with the name
        ' message.
        If Len(mCliNom.Trim) = 0 Then
            bolErr = True
            strMsg = "No tiene nombre asignado"
            Exit Sub
        End If
        If Len(mCliDom.Trim) = 0 Then
            bolErr = True
            strMsg = "No tiene domicilio asignado"
            Exit Sub
        End If
        If Len(mCliCiu.Trim) = 0 Then
            bolErr = True
            strMsg = "No tiene ciudad asignada"
            Exit Sub
        End If
        If Len(mCliEdo.Trim) = 0 Then
            bolErr = True
            strMsg = "No tiene estado asignado"
            Exit Sub
        End If
        If Len(mCliPai.Trim) = 0 Then
            bolErr = True
            strMsg = "No tiene país asignado"
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Builds one comma-separated line from mCliRfc, mCliNom and strMsg and writes it to file
    ''' number 1, which cmsValInf_Click must have opened. The RFC is padded to 20 columns and the
    ''' name is cut and padded to 60; for example, a 13-character RFC gets 7 spaces and a 4-letter
    ''' name gets 56.
    ''' </summary>
    Private Sub Crear_ArchivoTxt()
        strLinea = ""

        ' Cutting the name to 60 keeps 60 - Len from going negative in the padding below; an RFC
        ' longer than 20 gets no padding because of Max(0, ...).
        If Len(mCliNom.Trim) > 60 Then
            mCliNom = Mid(mCliNom, 1, 60)
        End If

        Try
            '------- Receptor ------
            strLinea = strLinea & mCliRfc.Trim & StrDup(Max(0, 20 - Len(mCliRfc.Trim)), " ") & ", "
            strLinea = strLinea & mCliNom.Trim & StrDup(60 - Len(mCliNom.Trim), " ") & ", "
            strLinea = strLinea & strMsg
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try


        Try
            ' Print writes the text without ending the line; PrintLine then ends it, even when
            ' Print failed.
            Print(1, strLinea)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
        PrintLine(1)

    End Sub

    ''' <summary>
    ''' Loads every row of vwRfcClientes, ordered by aCli, into table tblCli of a new dasCli and
    ''' exposes it as davCli. On any error it shows the message and leaves an empty davCli, so
    ''' callers see Count 0. The adapter, dataset and connection are disposed in Finally whether or
    ''' not the load worked.
    ''' </summary>
    Private Sub Leer_Clientes()

        Try

            cnnBDRFCcli.ConnectionString = modstrcnnBDRFC
            cnnBDRFCcli.Open()

            strCli = "SELECT * FROM vwRfcClientes ORDER BY aCli"
            dapCli.SelectCommand = New SqlCommand(strCli, cnnBDRFCcli)
            dasCli = New DataSet
            dapCli.Fill(dasCli, "tblCli")
            datCli = dasCli.Tables("blCli")

            If dasCli IsNot Nothing Then
                davCli = New DataView
                davCli = dasCli.Tables("tblCli").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            davCli = New DataView
        Finally
            dapCli.Dispose()
            dasCli.Dispose()
            cnnBDRFCcli.Close()
            cnnBDRFCcli.Dispose()

        End Try

    End Sub

    ' ---------------- Procedimiento para Revisar el e-mail  ----------------
    Private Sub Validar_Emails()
        ' Follows the same confirm, load, progress and report flow as cmsValInf_Click, but writes
        ' to file number 2 and ResultadoMail.csv and flags only rows whose aEma field is empty.
        respuesta = MessageBox.Show("Desea revisar el correo electrónico de todos los clientes ?" & Chr(13) & Chr(13) & _
                              "ESTE PROCESO VERIFICA:" & Chr(13) & _
                              "Que el cliente tenga asignado un correo electrónico." & Chr(13) & "Confirmar...", _
                              "Validar Información...", _
                              MessageBoxButtons.YesNo, _
                              MessageBoxIcon.Information, _
                              MessageBoxDefaultButton.Button2)

        If respuesta = MsgBoxResult.Yes Then
            ' --- Cargar Dataset ---
            Leer_Clientes()

            If davCli.Count > 0 Then
                ' ----------- Barra de progreso ------------------
                intMax = davCli.Count
                Parametros_ProgressBar()
                ' ------------------------------------------------
                strArch = Mid(CurDir, 1, 2) & "\SierraDocs\Varios\ResultadoMail.csv"

                Try
                    Kill(strArch)
                Catch ex As Exception
                End Try

                Dim PathAndName As String = strArch
                ' File number 2 must match the Print and PrintLine calls in Crear_ArchivoEmail and
                ' the FileClose below.
                FileOpen(2, PathAndName, OpenMode.Output)

                bolResp = False
                intErr = 0

                For intDv = 0 To davCli.Count - 1
                    If bolResp = True Then
                        Exit For
                    End If

                    PBar1.PerformStep()

                    Try
                        dr1 = dasCli.Tables("tblCli").Rows(intDv)

                        Try
                            ' aCli is read as the client key that Crear_ArchivoEmail writes in its
                            ' first column.
                            strClave = dr1("aCli")
                        Catch ex As Exception
                            strClave = ""
                        End Try

                        Try
                            mCliRfc = dr1("aRfc")
                        Catch ex As Exception
                            mCliRfc = ""
                        End Try

                        Try
                            mCliNom = dr1("aNom")
                        Catch ex As Exception
                            mCliNom = ""
                        End Try
                        Try
                            mCliDom = dr1("aDom")
                        Catch ex As Exception
                            mCliDom = ""
                        End Try
                        Try
                            mCliCiu = dr1("aCiu")
                        Catch ex As Exception
                            mCliCiu = ""
                        End Try
                        Try
                            mCliEdo = dr1("aEdo")
                        Catch ex As Exception
                            mCliEdo = ""
                        End Try
                        Try
                            mCliPai = dr1("aPai")
                        Catch ex As Exception
                            mCliPai = ""
                        End Try
                        Try
                            strEmail = dr1("aEma")
                        Catch ex As Exception
                            strEmail = ""
                        End Try


                        bolErr = False
                        strMsg = ""

                        ' Only a zero-length value counts as missing; an address made only of
                        ' spaces is not trimmed and passes.
                        If Len(strEmail) = 0 Then
                            bolErr = True
                        End If

                        If bolErr Then
                            intErr = intErr + 1
                            Call Crear_ArchivoEmail()
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try
                Next

                FileClose(2)
                PBar1.Visible = False

                If intErr > 0 Then
                    If Dir(strArch) = "" Then
                        MessageBox.Show("No existe el reporte.." & strArch, "Facturación", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    MessageBox.Show("Archivo creado en: " & strArch & Chr(13) _
                                    & "Se detectaron " & intErr.ToString & " de " & davCli.Count.ToString _
                                    & ", registros sin e-mail." & Chr(13) & "No tienen correo electrónico.", "Información...", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    ChDir(strDirTxt)

                    ' ------ Se usa un proceso para ejecutar este pequeño programa contenido en el propio ejecutable ---------
                    Try
                        proLoc = New Process()
                        proLoc.StartInfo.FileName = strPF & strDirSie & "\Facturación Rfc\notepad.exe"
                        proLoc.StartInfo.Arguments = strArch
                        proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                        proLoc.Start()
                        proLoc.WaitForExit()
                        proLoc.Close()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one line to file number 2: the client key right-aligned in 5 columns, the name in 60,
    ''' then a fixed message. For example, key "42" gets 3 leading spaces, and a key longer than 5
    ''' gets none because of Max(0, ...).
    ''' </summary>
    Private Sub Crear_ArchivoEmail()
        strLinea = ""

        If Len(mCliNom.Trim) > 60 Then
            mCliNom = Mid(mCliNom, 1, 60)
        End If

        Try
            '------- Receptor ------
            strLinea = StrDup(Max(0, 5 - Len(strClave.Trim)), " ") & strClave.Trim & ", "
            strLinea = strLinea & mCliNom.Trim & StrDup(60 - Len(mCliNom.Trim), " ") & ", "
            strLinea = strLinea & "Sin correo electrónico."
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try


        Try
            Print(2, strLinea)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
        ' Ends the line that Print started, as in Crear_ArchivoTxt.
        PrintLine(2)

    End Sub

End Class
