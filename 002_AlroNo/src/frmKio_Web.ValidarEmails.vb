' Checks every client record for a missing e-mail address and writes the ones without it to a
' report file, and also holds helpers that format report lines, queue an outgoing mail row and
' load parameters. Validar_Emails asks for confirmation, calls Leer_Clientes to load the client
' view into dasCli and davCli, opens file number 2 and walks the rows. Each row is copied into
' form-level fields, and Crear_ArchivoEmail writes a line when the e-mail is empty. All methods
' share state through form fields rather than arguments. An mMet of 1 suppresses every message
' box, while errors are still logged through strMsgLog and Grabar_ErrLog.
Imports System.Data.SqlClient
Imports System.Data.sqlTypes

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one line to file number 1, which must already be open for output, built from the
    ''' RFC, the name and whatever strMsg the caller set.
    ''' </summary>
    Private Sub Crear_ArchivoTxt()

        strLinea = ""
        ' Cutting the name to 60 keeps the padding count below from going negative; a 75-character
        ' name becomes 60 characters with 0 padding spaces.
        If Len(mCliNom.Trim) > 60 Then
            mCliNom = Mid(mCliNom, 1, 60)
        End If

        Dim excTRFC As Exception

        Try
            ' The RFC is padded to a 20-character column, so "ABC" gets 17 spaces; an RFC longer
            ' than 20 makes StrDup raise, and the catch logs it with strLinea only partly built.
            strLinea = strLinea & mCliRfc.Trim() & StrDup((20 - Len(mCliRfc.Trim())), " ") & ", "
            strLinea = strLinea & mCliNom.Trim & StrDup(60 - Len(mCliNom.Trim()), " ") & ", "

            strLinea = strLinea & strMsg
        Catch excTRFC
            If mMet <> 1 Then
                MessageBox.Show(excTRFC.Message.ToString())
            End If
            strMsgLog = "Crear_ArchivoTxt - " & excTRFC.Message
            Grabar_ErrLog()
        End Try

        Dim excARFC As Exception

        Try
            ' Print writes no line end; PrintLine below ends the line even when this Print failed.
            Print(1, "" & strLinea)
        Catch excARFC
            If mMet <> 1 Then
                MessageBox.Show(excARFC.Message.ToString())
            End If
            strMsgLog = "Crear_ArchivoTxt 2 - " & excARFC.Message
            Grabar_ErrLog()
        End Try

        PrintLine(1)

    End Sub

    Private Sub Leer_Clientes()

        Dim excLeer_Clientes As Exception

        Try
            ' Starting with an empty view means a failed query leaves davCli.Count at 0, so
            ' Validar_Emails skips its loop.
            davCli = New DataView(New DataTable)
            cnnBDRFCcli.ConnectionString = modstrcnnBDRFC
            cnnBDRFCcli.Open()
            ' Ordering by aCli makes the report list clients in key order.
            strCli = "SELECT * FROM vwRfcClientes ORDER BY aCli"
            dapCli.SelectCommand = New SqlCommand(strCli, cnnBDRFCcli)
            dasCli = New DataSet
            dapCli.Fill(dasCli, "tblCli")
            datCli = dasCli.Tables("tblCli")

            If Not dasCli Is Nothing Then
                davCli = New DataView
                davCli = dasCli.Tables("tblCli").DefaultView
            End If

        Catch excLeer_Clientes
            If mMet <> 1 Then
                MessageBox.Show(excLeer_Clientes.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            strMsgLog = "Leer_Clientes - " & excLeer_Clientes.Message
            Grabar_ErrLog()
        Finally
            ' The rows stay loaded after cleanup, and Validar_Emails still reads them through
            ' dasCli and davCli.
            dapCli.Dispose()
            dasCli.Dispose()
            cnnBDRFCcli.Close()
            cnnBDRFCcli.Dispose()
        End Try

    End Sub

    Private Sub Validar_Emails()

        ' Button2 makes No the default, so pressing Enter does nothing.
        respuesta = MessageBox.Show("Desea revisar el correo electrónico " & _
        "de todos los clientes ?" & vbCr & vbCr & "ESTE PROCESO VERIFICA:" _
        & vbCr & "Que el cliente tenga asignado un correo electrónico." _
        & vbCr & "Confirmar...", "Validar Información...", MessageBoxButtons.YesNo, _
        MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)

        ' The DialogResult is compared with MsgBoxResult.Yes; this works because both enums give
        ' Yes the same value.
        If respuesta = MsgBoxResult.Yes Then
            Leer_Clientes()
            If davCli.Count > 0 Then
                ' The row count becomes the progress maximum, so one PerformStep per row fills the
                ' bar.
                intMax = davCli.Count
                Parametros_ProgressBar()
                'Archivo
                strArch = Mid(CurDir, 1, 2) & "\SierraDocs\Varios\ResultadoMail.csv"
                'Borrar archivo
                Try
                    ' Deleting the old report is best-effort; when no file exists the exception is
                    ' ignored and a new file is opened.
                    Kill(strArch)
                Catch ex As Exception

                End Try
                'Abrir archivo
                FileOpen(2, strArch, OpenMode.Output)
                ' The loop checks bolResp at the start of each pass and stops once it is True.
                bolResp = False
                intErr = 0
                For intDv = 0 To davCli.Count - 1
                    If bolResp = True Then Exit For
                    PBar1.PerformStep()

                    Dim excValEm As Exception

                    Try
                        ' Rows are indexed in the table rather than the view; no sort or filter is
                        ' set on the default view, so the two orders match.
                        dr1 = dasCli.Tables("tblCli").Rows(intDv)

                        Try
                            ' Each column has its own Try, so a DBNull value, which cannot convert
                            ' to String, or a missing column becomes an empty string without
                            ' losing the other fields.
                            strClave = dr1.Item("aCli")
                        Catch excStrClave As Exception
                            strClave = ""
                        End Try

                        Try
                            mCliRfc = dr1.Item("aRfc")
                        Catch excStrClave As Exception
                            mCliRfc = ""
                        End Try

                        Try
                            mCliNom = dr1.Item("aNom")
                        Catch excStrClave As Exception
                            mCliNom = ""
                        End Try

                        Try
                            mCliDom = dr1.Item("aDom")
                        Catch excStrClave As Exception
                            mCliDom = ""
                        End Try

                        Try
                            mCliCiu = dr1.Item("aCiu")
                        Catch excStrClave As Exception
                            mCliCiu = ""
                        End Try

                        Try
                            mCliEdo = dr1.Item("aEdo")
                        Catch excStrClave As Exception
                            mCliEdo = ""
                        End Try

                        Try
                            mCliPai = dr1.Item("aPai")
                        Catch excStrClave As Exception
                            mCliPai = ""
                        End Try

                        Try
                            strEmail = dr1.Item("aEma")
                        Catch excStrClave As Exception
                            strEmail = ""
                        End Try

                        ' Grabar_Mail reads this copy in strEmail1.
                        strEmail1 = strEmail
                        bolErr = False
                        strMsg = ""
                        ' Only a zero-length value counts as missing; an address of two spaces has
                        ' length 2 and is not reported.
                        If Len(strEmail) = 0 Then
                            bolErr = True
                        End If
                        If bolErr = True Then
                            intErr = intErr + 1
                            ' Crear_ArchivoEmail uses the strClave and mCliNom just read from this
                            ' row.
                            Crear_ArchivoEmail()
                        End If

                    Catch excValEm
                        ' A failure on one row is logged, and the loop moves on to the next row.
                        If mMet <> 1 Then
                            MessageBox.Show(excValEm.Message)
                        End If
                        strMsgLog = "Validar_Emails - " & excValEm.Message
                        Grabar_ErrLog()
                    End Try

                Next intDv
                'Cerrar el archivo
                FileClose(2)
                PBar1.Visible = False
                ' With no missing e-mails the file stays empty and no message is shown.
                If intErr > 0 Then
                    'Existe el arreglo
                    If Dir(strArch, FileAttribute.Normal) = "" Then
                        If mMet <> 1 Then
                            MessageBox.Show("No existe el reporte.." & strArch, "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Else
                        If mMet <> 1 Then
                            ' For example, 3 clients without an e-mail out of 120 reads "Se
                            ' detectaron 3 de 120".
                            MessageBox.Show("Archivo creado en: " & strArch & _
                            vbCr & "Se detectaron " & intErr.ToString & " de " & davCli.Count.ToString & ", registros sin e-mail." & vbCr & "No tienen correo electrónico.", "Información...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If

                        ChDir(strDirTxt)

                        '*****************Abrir el archivo.
                        Dim excProcLoc As Exception

                        Try
                            proLoc = New Process
                            proLoc.StartInfo.FileName = strPF & strDirSie & "\Facturación Rfc\notepad.exe"
                            proLoc.StartInfo.Arguments = strArch
                            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                            proLoc.Start()
                            ' WaitForExit blocks this form until the viewer is closed.
                            proLoc.WaitForExit()
                            proLoc.Close()
                        Catch excProcLoc
                            If mMet <> 1 Then
                                MessageBox.Show(excProcLoc.Message)
                            End If
                            strMsgLog = "Validar_Emails 2 - " & excProcLoc.Message
                            Grabar_ErrLog()
                        End Try

                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Crear_ArchivoEmail()

        strLinea = ""

        If Len(mCliNom.Trim) > 60 Then
            mCliNom = Mid(mCliNom, 1, 60)
        End If

        Dim excTRFC As Exception

        Try
            ' Right-aligns the key in 5 characters, so "42" becomes three spaces and "42". A
            ' longer key makes StrDup raise, strLinea stays empty, and a blank line is written.
            strLinea = StrDup(5 - Len(strClave.Trim()), " ") & strClave.Trim & ", "

            ' The name is left-aligned and padded to 60 characters, matching the 60-character cut
            ' above.
            strLinea = strLinea & mCliNom.Trim & StrDup(60 - Len(mCliNom.Trim()), " ") & ", "

            strLinea = strLinea & "Sin correo electrónico."
        Catch excTRFC
            If mMet <> 1 Then
                MessageBox.Show(excTRFC.Message.ToString())
            End If
            strMsgLog = "Crear_ArchivoEmail - " & excTRFC.Message
            Grabar_ErrLog()
        End Try

        Dim excARFC As Exception

        Try
            Print(2, "" & strLinea)
        Catch excARFC
            If mMet <> 1 Then
                MessageBox.Show(excARFC.Message.ToString())
            End If
            strMsgLog = "Crear_ArchivoEmail 2 - " & excARFC.Message
            Grabar_ErrLog()
        End Try

        ' Ends the report line on file number 2, which Validar_Emails opened.
        PrintLine(2)

    End Sub

    Private Sub Grabar_Mail()

        ' A yyyyMMdd HH:mm:ss stamp sorts chronologically as plain text.
        strFechaG = Format(Now, "yyyyMMdd HH:mm:ss").ToString
        strAsunto = mFac & " " & mFec & mAsuEmi

        ' With no column list, the values must follow the table's column order: timestamp, "K",
        ' client key, name, e-mail, subject, message. Each value goes through PreparaStr before
        ' concatenation.
        strFacturas = "INSERT INTO RfcEnv VALUES (" & _
                        PreparaStr(strFechaG) & "," & _
                        PreparaStr("K") & "," & _
                        PreparaStr(mCliCve) & "," & _
                        PreparaStr(mCliNom) & "," & _
                        PreparaStr(strEmail1.Trim) & "," & _
                        PreparaStr(strAsunto) & "," & _
                        PreparaStr(strMensaje) & ")"

        ' The statement is also stored in strDatos, which Actualiza_Datos is then called to
        ' process.
        dapFacturas.InsertCommand = New SqlCommand(strFacturas, cnnBDRFC)
        strDatos = strFacturas
        Actualiza_Datos()

    End Sub

    Private Sub Parametros_ProgressBar()

        PBar1.Visible = True
        PBar1.Minimum = 0 'Esto establece el valor mínimo.
        ' Maximum equals the row count, so after intMax steps the bar is full.
        PBar1.Maximum = intMax 'Esto establece el valor máximo.
        PBar1.Value = 0 'Esto establece el valor con el que se iniciará.
        PBar1.Step = 1 'Esto agrega el tamaño de la barra por cada paso.

    End Sub

    Private Sub Leer_Parametros()

        Dim excLeer_Parametros As Exception

        Try
            ' Cleared first so callers see False when no row matches or the read fails.
            bolExisteRegistro = False

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strParametros = "SELECT * FROM RfcParametros WHERE RfcParametros_ClaveParametros = @ClaveParametros"
            cmdParametros = New SqlCommand(strParametros, cnnBDRFC)
            ' If(strPrm, "") sends an empty string instead of Nothing when no key is set.
            cmdParametros.Parameters.AddWithValue("@ClaveParametros", If(strPrm, ""))
            ' The adapter gets its own parameterized command, but only the reader below is
            ' executed here.
            dapParametros.SelectCommand = New SqlCommand(strParametros, cnnBDRFC)
            dapParametros.SelectCommand.Parameters.AddWithValue("@ClaveParametros", If(strPrm, ""))

            darParametros = cmdParametros.ExecuteReader

            'Leer el primer registro
            If darParametros.HasRows = True Then
                ' Only the first matching row is read.
                If darParametros.Read Then 'Encontro el registro
                    'campos nuevos
                    ''Resultado de captura - vectores de partida
                    Try
                        ' Columns are read by ordinal, so SELECT * must return them in this
                        ' position. A null or non-string value makes GetString raise, and the
                        ' fallback of 100 "0" characters is used.
                        mVecRfc = darParametros.GetString(43).Trim
                    Catch excNullmVecRfc As Exception
                        mVecRfc = StrDup(100, "0")
                    End Try

                    ''ISR Resico
                    Try
                        ' A null or non-decimal value falls back to 1.25.
                        moddecIsrResico = darParametros.GetDecimal(106)
                    Catch excNulll As Exception
                        moddecIsrResico = 1.25D
                    End Try
                    ''correo copia para factura sin mensajes.
                    Try
                        ' If the read fails, the value becomes String.Empty.
                        strEmailFacSemMsg = darParametros.GetString(53)
                        strEmailFacSemMsg = strEmailFacSemMsg.Trim()
                    Catch exc As Exception
                        strEmailFacSemMsg = String.Empty
                    End Try

                    'Encontro el registro
                    bolExisteRegistro = True
                End If
            End If

        Catch excLeer_Parametros
            If mMet <> 1 Then
                MessageBox.Show(excLeer_Parametros.Message.ToString())
            End If
            strMsgLog = "Leer_Parametros - " & excLeer_Parametros.Message
            Grabar_ErrLog()
        Finally
            ' The reader is closed before the connection, and each object is checked for Nothing
            ' where the Try may have failed before creating it.
            If cmdParametros IsNot Nothing Then cmdParametros.Dispose()
            dapParametros.Dispose()
            If darParametros IsNot Nothing Then darParametros.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

End Class
