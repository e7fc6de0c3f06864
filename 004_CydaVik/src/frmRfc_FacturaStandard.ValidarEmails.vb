Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    ' Declara variables de conexión

    Private Sub Crear_ArchivoTxt()
        ' Writes one record to file number 1: the RFC padded to 20 columns, the name padded to 60
        ' columns, then strMsg, each followed by ", ". File number 1 must already be open for
        ' output, or Print and PrintLine throw.
        strLinea = ""
        ' The name is cut to 60 characters so that the padding count for the name below cannot go
        ' negative.
        If Len(mCliNom.Trim) > 60 Then mCliNom = Mid(mCliNom, 1, 60)
        Try
            ' An RFC of "ABC123" (6 characters) gets 14 spaces. An RFC longer than 20 characters
            ' gives StrDup a negative count, which throws. The Catch then runs and the line keeps
            ' only what was built before the failure.
            strLinea = strLinea & mCliRfc.Trim() + StrDup((20) - Len(mCliRfc.Trim()), " ") & ", "
            strLinea = strLinea & mCliNom.Trim() & StrDup((60) - Len(mCliNom.Trim()), " ") & ", "
            strLinea = strLinea & strMsg
        Catch ex As Exception
            ' With mMet = 0 the user only sees the message. Any other mode first stores it in
            ' strMsgTim, writes it with Grabar_ErrLog, and then shows it.
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End Try

        Try
            Print(1, strLinea)
        Catch ex As Exception
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End Try

        ' PrintLine with no items only writes the line end after the text written by Print, so
        ' each record takes one line. It is outside any Try, so a failure here goes to the caller.
        PrintLine(1)

    End Sub

    ''' <summary>
    ''' Loads every client, ordered by aCli, into table "tblCli" of dasCli, with davCli as its
    ''' default view. Validar_Emails reads rows from both after this returns.
    ''' </summary>
    Private Sub Leer_Clientes()
        Try
            cnnBDRFCcli.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFCcli.Open()
            strCli = "SELECT * FROM vwRfcClientes ORDER BY aCli"
            dapCli.SelectCommand = New SqlClient.SqlCommand(strCli, cnnBDRFCcli)
            dasCli = New DataSet
            dapCli.Fill(dasCli, "tblCli")
            datCli = dasCli.Tables("tblCli")
            If dasCli IsNot Nothing Then
                davCli = New DataView
                davCli = dasCli.Tables("tblCli").DefaultView
            End If
        Catch ex As Exception
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        Finally
            dapCli.Dispose()
            dasCli.Dispose()
            cnnBDRFCcli.Close()
            cnnBDRFCcli.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, with No as the default button. It then writes one line for each
    ''' client without an e-mail to ResultadoMail.csv, reports how many were found, and opens the
    ''' file in an editor.
    ''' </summary>
    Private Sub Validar_Emails()
        respuesta = MessageBox.Show("Desea revisar el correo electrónico de todos los clientes ?" & vbCr & vbCr &
                            "ESTE PROCESO VERIFICA:" & vbCr &
                            "Que el cliente tenga asignado un correo electrónico." & vbCr & _
                            "Confirmar...",
                            "Validar Información...",
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Information,
                            MessageBoxDefaultButton.Button2)
        ' respuesta holds a DialogResult. DialogResult.Yes and MsgBoxResult.Yes share the value 6,
        ' so the comparison works.
        If respuesta = MsgBoxResult.Yes Then
            Leer_Clientes()
            ' With no clients, no file is written and no message is shown.
            If davCli.Count > 0 Then
                intMax = davCli.Count
                ' intMax must be set first. The bar's maximum equals the client count, so one
                ' PerformStep per row fills it.
                Parametros_ProgressBar()
                ' Only the drive of the current directory is kept, so "C:\work" gives
                ' "C:\SierraDocs\Varios\ResultadoMail.csv". The folder must exist, because
                ' FileOpen creates the file but not its directories.
                strArch = Mid(CurDir, 1, 2) & "\SierraDocs\Varios\ResultadoMail.csv"
                Try
                    ' The empty Catch ignores a report that does not exist yet.
                    Kill(strArch)
                Catch ex As Exception
                End Try

                ' File number 2 is the one Crear_ArchivoEmail writes to. It stays open for the
                ' whole loop and is closed after it.
                FileOpen(2, strArch, OpenMode.Output)
                bolResp = False

                intErr = 0
                For intDv = 0 To davCli.Count - 1
                    ' The loop stops as soon as bolResp is True. It starts False here.
                    If bolResp = True Then Exit For
                    PBar1.PerformStep()

                    Try
                        ' Rows are taken from the table by position, and davCli supplies only the
                        ' count. The view was not given a filter here, so both have the same
                        ' number of rows.
                        dr1 = dasCli.Tables("tblCli").Rows(intDv)
                        Try
                            ' Each column is read in its own Try, so a NULL value, which cannot
                            ' convert to String, empties only that field.
                            strClave = dr1.Item("aCli")
                        Catch ex As Exception
                            strClave = ""
                        End Try

                        Try
                            mCliRfc = dr1.Item("aRfc")
                        Catch ex As Exception
                            mCliRfc = ""
                        End Try

                        Try
                            mCliNom = dr1.Item("aNom")
                        Catch ex As Exception
                            mCliNom = ""
                        End Try

                        Try
                            mCliDom = dr1.Item("aDom")
                        Catch ex As Exception
                            mCliDom = ""
                        End Try

                        Try
                            mCliCiu = dr1.Item("aCiu")
                        Catch ex As Exception
                            mCliCiu = ""
                        End Try

                        Try
                            mCliEdo = dr1.Item("aEdo")
                        Catch ex As Exception
                            mCliEdo = ""
                        End Try

                        Try
                            mCliPai = dr1.Item("aPai")
                        Catch ex As Exception
                            mCliPai = ""
                        End Try

                        Try
                            strEmail = dr1.Item("aEma")
                        Catch ex As Exception
                            strEmail = ""
                        End Try

                        bolErr = False
                        strMsg = ""

                        ' Only an empty or NULL aEma counts as missing. An address made only of
                        ' spaces has a length above zero and passes.
                        If Len(strEmail) = 0 Then bolErr = True

                        If bolErr = True Then
                            intErr = intErr + 1
                            ' Of the fields read above, Crear_ArchivoEmail uses only strClave and
                            ' mCliNom.
                            Crear_ArchivoEmail()
                        End If

                    Catch ex As Exception
                        Select Case mMet
                            Case 0
                                Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                strMsgTim = ex.Message.ToString
                                Grabar_ErrLog()
                                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                    End Try

                Next

                FileClose(2)
                PBar1.Visible = False

                ' When every client has an e-mail, the file is left holding no lines and nothing
                ' is reported.
                If intErr > 0 Then
                    ' Dir returns "" when the file does not exist.
                    If Dir(strArch) = "" Then
                        Logger.Show("No existe el reporte.." & strArch, _
                                "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' Finding 3 of 120 clients gives "Se detectaron 3 de 120, registros sin
                    ' e-mail."
                    Logger.Show("Archivo creado en: " & strArch & vbCr & _
                            "Se detectaron " & intErr.ToString & " de " & ((davCli.Count).ToString) & ", registros sin e-mail." & vbCr & _
                            "No tienen correo electrónico.",
                            "Información...", MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)

                    ' This changes the process's current directory, so CurDir, and with it the
                    ' drive chosen for the report, follows strDirTxt on the next run.
                    ChDir(strDirTxt)
                    Try
                        proLoc = New Process
                        proLoc.StartInfo.FileName = strPF & strDirSie & "\Facturación Rfc\notepad.exe"
                        proLoc.StartInfo.Arguments = strArch
                        proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                        proLoc.Start()
                        ' The form waits here until the editor is closed.
                        proLoc.WaitForExit()
                        proLoc.Close()

                    Catch ex As Exception
                        Select Case mMet
                            Case 0
                                Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                strMsgTim = ex.Message.ToString
                                Grabar_ErrLog()
                                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one record to file number 2: the client key right-aligned in 5 columns, the name
    ''' padded to 60 columns, and a fixed note. The key "42" becomes "   42, ".
    ''' </summary>
    Private Sub Crear_ArchivoEmail()
        strLinea = ""
        If Len(mCliNom.Trim) > 60 Then mCliNom = Mid(mCliNom, 1, 60)
        Try
            ' A key longer than 5 characters makes StrDup throw. strLinea is then still "", so
            ' Print and PrintLine write an empty line.
            strLinea = StrDup((5) - Len(strClave.Trim()), " ") & strClave.Trim & ", "
            strLinea = strLinea & mCliNom.Trim() & StrDup((60) - Len(mCliNom.Trim()), " ") & ", "
            strLinea = strLinea & "Sin correo electrónico."
        Catch ex As Exception
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End Try

        Try
            Print(2, strLinea)
        Catch ex As Exception
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End Try

        PrintLine(2)

    End Sub

    ''' <summary>
    ''' The INSERT gives no column list, so its values must match the column order of RfcEnv:
    ''' timestamp, "M", client key, name, address, subject and message. PreparaStr quotes each value
    ''' and turns a blank one into NULL.
    ''' </summary>
    Private Sub Grabar_Mail()
        ' The yyyyMMdd order makes the stamp sort as text in time order.
        strFechaG = Format(Now, "yyyyMMdd HH:mm:ss").ToString
        strmCliNom = mCliNom
        ' The name is cut to its first 80 characters.
        If Len(strmCliNom) > 80 Then strmCliNom = Mid(strmCliNom, 1, 80)
        ' mFec and mAsuEmi are joined with no separator between them.
        strAsunto = mFac & " " & mFec & mAsuEmi
        strFacturas = "INSERT INTO RfcEnv " & _
        "VALUES (" & _
        PreparaStr(strFechaG) & "," & _
        PreparaStr("M") & "," & _
        PreparaStr(mCliCve) & "," & _
        PreparaStr(strmCliNom) & "," & _
        PreparaStr(strEmail1.Trim) & "," & _
        PreparaStr(strAsunto) & "," & _
        PreparaStr(strMensaje) & _
        ")"
        dapFacturas.InsertCommand = New SqlClient.SqlCommand(strFacturas, cnnBDRFC)

        strDatos = strFacturas
        ' The statement text goes to Actualiza_Datos through strDatos.
        Actualiza_Datos() 'Graba los datos en la base RFC Cliente

    End Sub

    ''' <summary>
    ''' Resets the bar to 0 and sets Maximum to intMax with a step of 1, so the bar fills after
    ''' intMax calls to PerformStep.
    ''' </summary>
    Private Sub Parametros_ProgressBar()

        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1

    End Sub

End Class
