' Validates customer tax IDs and receiver data before invoicing. It works either on one ID typed
' into txtClaveRfc or in bulk over every customer row from the vwRfcClientes view. Both paths
' strip separators, give 12- and 13-character IDs the same alignment with a leading space, and
' recompute a mod-11 check character from the first 12 positions to compare with the 13th. The
' single check reports through message boxes and returns a Boolean. The bulk pass loads rows with
' Leer_Clientes, copies each row into the shared mCli* fields and calls Validar_RfcDv, which
' reports through bolErr and strMsg; Crear_ArchivoTxt then appends each failure to a CSV file
' through file number 1.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports ZipForge
Imports ControlTextBoxString.ControlTextBoxString
Imports ControlTextBoxString.ControlTextBoxStringNup
Imports System.Management

Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks run only when the first character of mVecRfc is "1"; otherwise the method returns
    ''' True without looking at the fields. Fields are checked in a fixed order (RFC, name, address,
    ''' city, state, country), and the first blank one stops the check with a message and False, so
    ''' the user sees only one missing field at a time.
    ''' </summary>
    Private Function Validar_Receptor() As Boolean

        If Mid(mVecRfc, 1, 1) = "1" Then

            If Len(mCliRfc.Trim()) = 0 Then
                MessageBox.Show("No tiene Rfc asignado el Receptor." & Chr(13) & "No se permite Facturar a este cliente." & Chr(13), "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Len(mCliNom.Trim()) = 0 Then
                MessageBox.Show("No tiene Nombre asignado el Receptor." & Chr(13) & "No se permite Facturar a este cliente." & Chr(13), "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Len(mCliDom.Trim()) = 0 Then
                MessageBox.Show("No tiene Domicilio asignado el Receptor." & Chr(13) & "No se permite Facturar a este cliente." & Chr(13), "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Len(mCliCiu.Trim()) = 0 Then
                MessageBox.Show("No tiene Ciudad asignada el Receptor." & Chr(13) & "No se permite Facturar a este cliente." & Chr(13), "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Len(mCliEdo.Trim()) = 0 Then
                MessageBox.Show("No tiene Estado asignado el Receptor." & Chr(13) & "No se permite Facturar a este cliente." & Chr(13), "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If Len(mCliPai.Trim()) = 0 Then
                MessageBox.Show("No tiene País asignado el Receptor." & Chr(13) & "No se permite Facturar a este cliente." & Chr(13), "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

        End If

        Return True

    End Function

    Private Function Validar_Rfc() As Boolean

        Try
            ' If trimming throws, the box is cleared so the length check below rejects it as
            ' empty.
            txtClaveRfc.Text = txtClaveRfc.Text.Trim
        Catch exc As Exception
            txtClaveRfc.Text = ""
        End Try

        ' The two values held in mRfcPubNa and mRfcPubEx are accepted exactly as typed, bypassing
        ' separator stripping and the check-character test.
        If txtClaveRfc.Text = mRfcPubNa Or txtClaveRfc.Text = mRfcPubEx Then
            Return True
        End If

        strRfc = txtClaveRfc.Text

        Try
            ' Separators are removed only from the working copy in strRfc; txtClaveRfc keeps the
            ' trimmed text, which is what the length error message shows.
            strRfc = Replace(strRfc, "  ", "")
            strRfc = Replace(strRfc, " ", "")
            strRfc = Replace(strRfc, "-", "")
            strRfc = Replace(strRfc, ".", "")
            strRfc = Replace(strRfc, ",", "")
            strRfc = Replace(strRfc, "'", "")
        Catch exc As Exception
        End Try

        Select Case Len(strRfc)

            Case 0
                MessageBox.Show("No tiene Rfc asignado el Receptor." & Chr(13) & "No se permite Facturar a este cliente." & Chr(13), "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False

            ' A 12-character ID gets a leading space, so its check character also lands in
            ' position 13 and the weights below line up; that space is worth 37 in the table,
            ' weighted by 13.
            Case 12
                strRfc = " " & strRfc

            Case 13


            Case Else
                ' Any length other than 0, 12 or 13 after stripping is rejected, and the box is
                ' cleared and refocused for retyping.
                MessageBox.Show("El RFC  " & txtClaveRfc.Text & " es inválido" & Chr(13) & Chr(13) & "Verificar su RFC,", "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtClaveRfc.Text = ""
                txtClaveRfc.Focus()
                Return False

        End Select

        ' intVal is a shared form array indexed from 1, so it needs at least 14 elements; it is
        ' reset before each ID.
        For intKI = 1 To 13
            intVal(intKI) = 0
        Next

        ' A character's value is its zero-based position in this table: digits give 0–9, A–N give
        ' 10–23, & gives 24, O–Z give 25–36, the space gives 37 and Ñ gives 38.
        strVecDv = "0123456789ABCDEFGHIJKLMN&OPQRSTUVWXYZ Ñ"

        For intKI = 1 To 12

            ' Lowercase ñ and & are forced to 24; any other character not found in the table
            ' counts as 0 instead of being rejected.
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
            ' Weights fall from 13 at position 1 to 2 at position 12; for example, a value of 10
            ' in position 2 adds 10 × 12 = 120.
            intTot = intTot + (intVal(intKI) * (13 - intKI + 1))
        Next

        ' Remainder 0 gives "0"; otherwise the check character is 11 minus the remainder, with 10
        ' written as "A". Total 105 gives remainder 6 and "5", total 100 gives remainder 1 and
        ' "A", and total 99 gives "0".
        intRes = intTot Mod 11

        If intRes = 0 Then
            strDv = intRes.ToString.Trim
        Else
            strDv = (11 - intRes).ToString.Trim
            If strDv = "10" Then
                strDv = "A"
            End If
        End If

        ' On mismatch the message shows the stripped, space-aligned ID, not the text as typed.
        If Not strDv = Mid(strRfc, 13, 1) Then
            MessageBox.Show("El RFC " & strRfc & " es inválido" & Chr(13) & "No se permite Facturar a este cliente." & Chr(13), "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtClaveRfc.Text = ""
            txtClaveRfc.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Asks for confirmation with No as the default, then checks every customer row and writes one
    ''' line per failing customer to ResultadoRfc.csv. If any customer failed, it opens the report
    ''' in a notepad.exe under the program folder and waits for it to close.
    ''' </summary>
    Private Sub cmsValInf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsValInf.Click

        respuesta = MessageBox.Show("Desea validar la información de todos los clientes ?" & Chr(13) & Chr(13) _
            & "ESTE PROCESO VALIDA:" & Chr(13) _
            & "La estructura del RFC." & Chr(13) _
            & "Que existan los campos: Nombre, Dirección, Rfc," & Chr(13) _
            & "Ciudad, Estado y País." & Chr(13) _
            & "Confirmar...", "Validar Información...", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)

        If respuesta = vbYes Then
        Else
            Exit Sub
        End If

        ' davCli is cleared first so that a failed load is caught by the Nothing-or-empty test
        ' below.
        davCli = Nothing
        Leer_Clientes()

        If davCli Is Nothing OrElse davCli.Count <= 0 Then
            Exit Sub
        End If

        intMax = davCli.Count
        Parametros_ProgressBar()

        ' The report goes on the drive of the current directory, taken from the first two
        ' characters of CurDir such as "C:". Any earlier report is deleted, and the failure when
        ' none exists is ignored.
        strArch = Mid(CurDir, 1, 2) & "\SierraDocs\Varios\ResultadoRfc.csv"
        Try : Kill(strArch) : Catch exc As Exception : End Try

        ' File number 1 stays open for the whole loop because Crear_ArchivoTxt writes to it; it is
        ' closed after the loop so all lines are written before the report is opened.
        FileOpen(1, strArch, OpenMode.Output)

        bolResp = False
        intErr = 0

        For intDv = 0 To davCli.Count - 1

            If bolResp Then
                Exit For
            End If

            PBar1.PerformStep()

            Try
                'Lee un registro de la tabla.
                dr1 = dasCli.Tables("tblCli").Rows(intDv)

                Try
                    ' Each column is read separately, and a read that throws, such as a null value
                    ' going into a String, leaves that field empty so the checks report it as
                    ' missing.
                    mCliRfc = dr1("aRfc")
                Catch exc As Exception
                    mCliRfc = ""
                End Try
                Try
                    mCliNom = dr1("aNom")
                Catch exc As Exception
                    mCliNom = ""
                End Try
                Try
                    mCliDom = dr1("aDom")
                Catch exc As Exception
                    mCliDom = ""
                End Try
                Try
                    mCliCiu = dr1("aCiu")
                Catch exc As Exception
                    mCliCiu = ""
                End Try
                Try
                    mCliEdo = dr1("aEdo")
                Catch exc As Exception
                    mCliEdo = ""
                End Try
                Try
                    mCliPai = dr1("aPai")
                Catch exc As Exception
                    mCliPai = ""
                End Try

                ' These must be reset for each row because Validar_RfcDv sets them only on
                ' failure.
                bolErr = False
                strMsg = ""

                Validar_RfcDv()

                If bolErr Then
                    intErr += 1
                    Crear_ArchivoTxt()
                End If

            Catch ex As Exception
                ' A failure on one row is shown, and the loop goes on with the next row.
                MessageBox.Show(ex.Message.ToString)
            End Try

        Next

        FileClose(1)

        PBar1.Visible = False

        If intErr > 0 Then

            ' Errors were counted but the report file cannot be found, so nothing is opened.
            If Dir(strArch, FileAttribute.Normal) = "" Then
                MessageBox.Show("No existe el reporte.." & strArch, "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            MessageBox.Show("Archivo creado en: " & Chr(13) & "Se detectaron " & intErr.ToString & " de " & davCli.Count.ToString & ", registros con problemas." & Chr(13) & strArch, "Archivo " & strArch & " creado...", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' The report path is absolute, so changing the working directory before launching the
            ' viewer does not affect it.
            ChDir(strDirTxt)
            Try
                proLoc = New Process()
                proLoc.StartInfo.FileName = strPF & strDirSie & "\Facturación Rfc\notepad.exe"
                proLoc.StartInfo.Arguments = strArch
                proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                proLoc.Start()
                ' WaitForExit blocks this form until the viewer is closed.
                proLoc.WaitForExit()
                proLoc.Close()
            Catch exc As Exception
                MessageBox.Show(exc.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Works like Validar_Rfc on mCliRfc, with the same stripping, alignment and mod-11 check, but
    ''' signals through bolErr and strMsg instead of message boxes. It then checks the remaining
    ''' fields regardless of mVecRfc. Only the first problem is recorded, and IDs equal to mRfcPubNa
    ''' or mRfcPubEx skip every check, including the other fields.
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
        Catch exc As Exception
        End Try

        ' Lengths are treated as in Validar_Rfc: 0 is missing, 12 is padded with a leading space,
        ' 13 is used as is, and anything else is invalid.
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
            intTot = intTot + (intVal(intKI) * (13 - intKI + 1))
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

        ' Once the ID passes, name, address, city, state and country are checked in that order.
        If Not strDv = Mid(strRfc, 13, 1) Then
            bolErr = True
            strMsg = "El Rfc es inválido"
            Exit Sub
        End If
        If Len(mCliRfc.Trim) = 0 Then
            bolErr = True
            strMsg = "No tiene Rfc asignado"
            Exit Sub
        End If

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
    ''' Writes one line to file 1: the trimmed ID padded to 20 characters, the name padded to 60,
    ''' and strMsg, separated by a comma and a space.
    ''' </summary>
    Private Sub Crear_ArchivoTxt()

        strLinea = ""
        ' The cut is made on the untrimmed name while length is measured after Trim, so the
        ' trimmed name never exceeds 60 and the StrDup count below never goes negative.
        If Len(mCliNom.Trim()) > 60 Then
            mCliNom = Mid(mCliNom, 1, 60)
        End If

        Try
            ' PadRight keeps a tax ID longer than 20 characters whole, with no padding.
            strLinea = strLinea & mCliRfc.Trim.PadRight(20) & ", "
            strLinea = strLinea & mCliNom.Trim & StrDup(60 - Len(mCliNom.Trim), " ") & ", "
            strLinea = strLinea & strMsg
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        End Try

        Try
            Print(1, strLinea)
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        End Try

        ' PrintLine ends the record, since Print alone writes no line break.
        PrintLine(1)

    End Sub

    ''' <summary>
    ''' Loads all rows of vwRfcClientes, ordered by aCli, into table "tblCli" of dasCli and exposes
    ''' them through davCli. The caller takes the row count from davCli but reads the rows from the
    ''' table itself. On any error it shows the message and leaves an empty davCli, so the caller
    ''' stops.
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
            If Not dasCli Is Nothing Then
                davCli = New DataView
                davCli = dasCli.Tables("tblCli").DefaultView
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            davCli = New DataView
        Finally
            ' The adapter, dataset and connection are released whether or not loading succeeded;
            ' the caller still reads rows from dasCli afterwards.
            dapCli.Dispose()
            dasCli.Dispose()
            cnnBDRFCcli.Close()
            cnnBDRFCcli.Dispose()
        End Try

    End Sub

End Class
