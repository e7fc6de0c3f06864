' Checks each loaded client row for an empty e-mail field and writes one fixed-width line per such
' client into a CSV report. It then shows how many clients were flagged and opens the report in a
' text viewer. Validar_Emails drives the loop and uses Parametros_ProgressBar to size the progress
' bar to the row count. It calls Crear_ArchivoEmail for each flagged client, which reads the
' shared client fields the loop just filled and writes through file number 2, so that file must
' already be open. Grabar_Mail separately builds an INSERT for RfcEnv from shared fields and hands
' it to Actualiza_Datos.
Imports System.Management
Imports System.Data.SqlClient
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form

    Private Sub Validar_Emails()
        respuesta = MessageBox.Show("Desea revisar el correo electrónico de todos los clientes ?" & vbCr & vbCr & _
                                    "ESTE PROCESO VERIFICA:" & vbCr & _
                                    "Que el cliente tenga asignado un correo electrónico." & vbCr & _
                                    "Confirmar...", "Validar Información...", _
                                     MessageBoxButtons.YesNo, _
                                     MessageBoxIcon.Information, _
                                     MessageBoxDefaultButton.Button2)
        If respuesta = MsgBoxResult.Yes Then
            Leer_Clientes()
            If davCli.Count > 0 Then
                intMax = davCli.Count : Call Parametros_ProgressBar()

                ' Mid(CurDir, 1, 2) keeps only the drive of the current directory, such as "C:",
                ' so the report always lands under that drive's SierraDocs folder.
                strArch = Mid(CurDir, 1, 2) & "\SierraDocs\Varios\ResultadoMail.csv"
                ' Any earlier report is deleted first; if none exists, Kill raises and the error
                ' is ignored.
                Try : Kill(strArch) : Catch ex As Exception : End Try
                FileOpen(2, strArch, OpenMode.Output)
                bolResp = False
                intErr = 0
                For intDv = 0 To davCli.Count - 1
                    If bolResp Then Exit For
                    PBar1.PerformStep()
                    Try
                        dr1 = dasCli.Tables("tblCli").Rows(intDv)

                        ' Each field is read in its own Try, so a missing column or a value that
                        ' cannot convert to a string becomes an empty string instead of skipping
                        ' the row.
                        Try : strClave = dr1("aCli") : Catch ex As Exception : strClave = "" : End Try
                        Try : mCliRfc = dr1("aRfc") : Catch ex As Exception : mCliRfc = "" : End Try
                        Try : mCliNom = dr1("aNom") : Catch ex As Exception : mCliNom = "" : End Try
                        Try : mCliDom = dr1("aDom") : Catch ex As Exception : mCliDom = "" : End Try
                        Try : mCliCiu = dr1("aCiu") : Catch ex As Exception : mCliCiu = "" : End Try
                        Try : mCliEdo = dr1("aEdo") : Catch ex As Exception : mCliEdo = "" : End Try
                        Try : mCliPai = dr1("aPai") : Catch ex As Exception : mCliPai = "" : End Try

                        Try : strEmail = dr1("aEma") : Catch ex As Exception : strEmail = "" : End Try

                        bolErr = False : strMsg = ""


                        ' Only zero length counts as missing; a value made only of spaces has
                        ' nonzero length and is not flagged.
                        If Len(strEmail) = 0 Then bolErr = True

                        If bolErr Then
                            intErr += 1 : Call Crear_ArchivoEmail()
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try
                Next
                FileClose(2)

                PBar1.Visible = False

                ' With no flagged clients the empty report is left on disk and nothing is shown.
                If intErr > 0 Then
                    ' Dir returns an empty string when the path does not exist.
                    If Dir(strArch) = "" Then
                        MessageBox.Show("No existe el reporte.." & strArch, "Facturación", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    MessageBox.Show("Archivo creado en: " & strArch & vbCr & _
                                    "Se detectaron " & intErr.ToString & " de " & davCli.Count.ToString & ", registros sin e-mail." & vbCr & _
                                    "No tienen correo electrónico.", "Información...", _
                                             MessageBoxButtons.OK, _
                                             MessageBoxIcon.Warning)
                    ChDir(strDirTxt)
                    Try
                        proLoc = New Process
                        proLoc.StartInfo.FileName = strPF & strDirSie & "\Facturación Rfc\notepad.exe"
                        proLoc.StartInfo.Arguments = strArch
                        proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                        proLoc.Start()
                        ' WaitForExit blocks the form until the viewer is closed.
                        proLoc.WaitForExit()
                        proLoc.Close()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
            End If
        End If
    End Sub
    Private Sub Crear_ArchivoEmail()
        ' Capping the name at 60 characters keeps the padding count on the name line from going
        ' negative, which StrDup would reject.
        strLinea = "" : If Len(mCliNom.Trim) > 60 Then mCliNom = Mid(mCliNom, 1, 60)
        Try
            ' A key longer than 5 characters is written in full, without padding.
            strLinea = strClave.Trim.PadLeft(5) & ", "
            ' The name is right-padded to 60 columns, so "ACME" gets 56 spaces before the comma.
            strLinea = strLinea & mCliNom.Trim & StrDup((60 - Len(mCliNom.Trim)), " ") & ", "
            strLinea = strLinea & "Sin correo electrónico."

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
        Try
            Print(2, strLinea)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
        ' Print writes the text without ending the line, so PrintLine adds the line break that
        ' separates records.
        PrintLine(2)

    End Sub
    Private Sub Grabar_Mail()
        ' The date becomes eight digits in year, month, day order, so it sorts correctly as text.
        strFechaG = Format(Today.Date, "yyyyMMdd").ToString
        strAsunto = mFac & " " & mFec & mAsuEmi
        ' No column list is given, so the seven values must match the table's column order; "K" is
        ' written as a fixed literal in the second position.
        strFacturas = "INSERT INTO RfcEnv VALUES (" & PreparaStr(strFechaG) & "," & PreparaStr("K") & "," & PreparaStr(mCliCve) & "," & PreparaStr(mCliNom) & "," & PreparaStr(strEmail1.Trim) & "," & PreparaStr(strAsunto) & "," & PreparaStr(strMensaje) & ")"
        dapFacturas.InsertCommand = New SqlClient.SqlCommand(strFacturas, cnnBDRFC)
        strDatos = strFacturas : Call Actualiza_Datos()
    End Sub
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        ' The maximum equals the row count and the step is 1, so one PerformStep per row fills the
        ' bar exactly.
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub
End Class
