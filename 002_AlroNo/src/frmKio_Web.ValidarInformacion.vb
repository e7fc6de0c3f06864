' Validates the issuer's and customers' data before invoicing: required fields must not be blank,
' and a customer's tax ID (RFC) must pass a 13-character check-digit test. Validar_Emisor,
' Validar_Receptor and Validar_Rfc stop at the first problem and return False. They report it
' either with a dialog (mMet = 0) or by storing the text in strMsgLog, adding it to lstFacSemMsg
' and calling Grabar_ErrLog (mMet = 1). Validar_Rfc works on the text in txtRfc. Validar_RfcDv
' works on the mCli* values that cmsValInf_Click loads for each customer row, and it reports
' through bolErr and strMsg instead of a return value. Both RFC routines repeat the same
' weighted-sum, modulo-11 computation using the variables strRfc, intVal, intTot, intRes and
' strDv.
Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    'ref ini 2012-07-04


    'ref fin 2012-07-04

    'ref ini 2012-11-19


    '*****************************************************************
    Private Function Validar_Emisor() As Boolean
        'Rgn ini 2012-10-12
        If Mid(mVecRfc, 1, 1) = "1" Then
            ' The issuer checks run only when the first character of mVecRfc is "1"; otherwise the
            ' function returns True without checking anything. Fields are tested in a fixed order
            ' and the first blank one ends the function, so each attempt reports only one missing
            ' field. When mMet is neither 0 nor 1, a failure returns False with no dialog and no
            ' log entry.
            If Len(modNombreEmpresa.Trim) = 0 Then 'ref 2015-03-04 '2014-03-03
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene Nombre de empresa asignada el Emisor." & vbCr & "No se permite Facturar." & vbCr & "Actualize en Mantenimiento datos generales.", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene Nombre de empresa asignada el Emisor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False 'ref 2012-11-19
            End If

            If Len(modRfc.Trim) = 0 Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene Rfc asignado el Emisor." & vbCr & "No se permite Facturar." & vbCr & "Actualize en Mantenimiento datos generales.", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene Rfc asignado el Emisor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False 'ref 2012-11-19
            End If

            If Len(modDom.Trim) = 0 Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene Domicilio asignado el Emisor." & vbCr & "No se permite Facturar." & vbCr & "Actualize en Mantenimiento datos generales.", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene Domicilio asignado el Emisor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False 'ref 2012-11-19
            End If

            If Len(modNum.Trim) = 0 Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene Número Exterior asignado el Emisor." & vbCr & "No se permite Facturar." & vbCr & "Actualize en Mantenimiento datos generales.", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene Número Exterior asignado el Emisor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False 'ref 2012-11-19
            End If

            If Len(modCol.Trim) = 0 Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene Colonia asignada el Emisor." & vbCr & "No se permite Facturar." & vbCr & "Actualize en Mantenimiento datos generales.", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene Colonia asignada el Emisor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False 'ref 2012-11-19
            End If

            If Len(modCiu.Trim) = 0 Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene Ciudad asignada el Emisor." & vbCr & "No se permite Facturar." & vbCr & "Actualize en Mantenimiento datos generales.", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene Ciudad asignada el Emisor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False 'ref 2012-11-19
            End If

            If Len(modCodPos.Trim) = 0 Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene Ciudad asignada el Emisor." & vbCr & "No se permite Facturar." & vbCr & "Actualize en Mantenimiento datos generales.", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene Municipio o Delegación asignado el Emisor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False 'ref 2012-11-19
            End If

            ' For this field and the two after it, Trim is wrapped so that a Nothing value becomes
            ' an empty string. It then fails the blank test below with the normal message instead
            ' of raising an exception to the caller.
            Try 'ref 2012-10-12
                modMun = modMun.Trim 'ref 2012-10-12
            Catch exc As Exception
                modMun = ""
            End Try
            If Len(modMun.Trim) = 0 Then 'ref 2012-10-12
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene Municipio o Delegación asignado el Emisor." & vbCr & "No se permite Facturar." & vbCr & "Actualize en Mantenimiento datos generales.", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene Municipio o Delegación asignado el Emisor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False
            End If

            Try 'ref 2012-10-12
                modEdo = modEdo.Trim 'ref 2012-10-12
            Catch exc As Exception
                modEdo = ""
            End Try
            If Len(modEdo.Trim) = 0 Then 'ref 2012-10-12
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene Estado asignado el Emisor." & vbCr & "No se permite Facturar." & vbCr & "Actualize en Mantenimiento datos generales.", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene Estado asignado el Emisor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False 'ref 2012-11-19
            End If

            Try 'ref 2012-10-12
                modPai = modPai.Trim 'ref 2012-10-12
            Catch exc As Exception
                modPai = ""
            End Try
            If Len(modPai.Trim) = 0 Then 'ref 2012-10-12
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene País asignado el Emisor." & vbCr & "No se permite Facturar." & vbCr & "Actualize en Mantenimiento datos generales.", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene País asignado el Emisor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False 'ref 2012-11-19
            End If
        End If
        ' Reached either when every tested issuer field is non-blank or when the mVecRfc gate is
        ' off.
        Return True
        'Rgn fin 2012-10-12
    End Function

    ''' <summary>
    ''' Uses the same mVecRfc gate and the same reporting as Validar_Emisor, applied to the customer
    ''' values mCliRfc, mCliNom, mCliDom, mCliCiu, mCliEdo and mCliPai. It only tests for blank
    ''' values; the RFC's structure and check digit are not examined here.
    ''' </summary>
    Private Function Validar_Receptor() As Boolean
        'Rgn ini 2012-10-12
        If Mid(mVecRfc, 1, 1) = "1" Then '2013-01-10
            If Len(mCliRfc.Trim) = 0 Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene Rfc asignado el Receptor." & vbCr & "No se permite Facturar a este cliente." & vbCr, "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene Rfc asignado el Receptor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False
            End If

            If Len(mCliNom.Trim) = 0 Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene Nombre asignado el Receptor." & vbCr & "No se permite Facturar a este cliente." & vbCr, "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene Nombre asignado el Receptor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False
            End If

            If Len(mCliDom.Trim) = 0 Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene Domicilio asignado el Receptor." & vbCr & "No se permite Facturar a este cliente." & vbCr, "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene Domicilio asignado el Receptor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False
            End If

            If Len(mCliCiu.Trim) = 0 Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene Ciudad asignada el Receptor." & vbCr & "No se permite Facturar a este cliente." & vbCr, "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene Ciudad asignada el Receptor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False
            End If

            If Len(mCliEdo.Trim) = 0 Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene Estado asignado el Receptor." & vbCr & "No se permite Facturar a este cliente." & vbCr, "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene Estado asignado el Receptor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False
            End If

            If Len(mCliPai.Trim) = 0 Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("No tiene País asignado el Receptor." & vbCr & "No se permite Facturar a este cliente." & vbCr, "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "No tiene País asignado el Receptor."
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                Return False
            End If
        End If
        Return True
        'Rgn fin 2012-10-12
    End Function

    ''' <summary>
    ''' The two values mRfcPubNa and mRfcPubEx skip every check and return True. txtRfc is rewritten
    ''' with its trimmed text, so callers see the trimmed value afterwards even on success. The
    ''' separator-stripped form exists only in strRfc.
    ''' </summary>
    Private Function Validar_Rfc() As Boolean
        Try
            txtRfc.Text = txtRfc.Text.Trim
        Catch exc As Exception
            txtRfc.Text = ""
        End Try
        ' The comparison happens after trimming but before separators are removed, so a bypass
        ' value typed with dashes or dots does not match and goes through the full check instead.
        If txtRfc.Text = mRfcPubNa Or _
                txtRfc.Text = mRfcPubEx Then
            Return True '2012-10-12
        Else
            strRfc = txtRfc.Text
            Try
                ' Double spaces are removed first, then single spaces, dashes, dots, commas and
                ' apostrophes. For example, "ABC-010101 AB1" becomes "ABC010101AB1", which is 12
                ' characters.
                strRfc = Replace(strRfc, "  ", "")
                strRfc = Replace(strRfc, " ", "")
                strRfc = Replace(strRfc, "-", "")
                strRfc = Replace(strRfc, ".", "")
                strRfc = Replace(strRfc, ",", "")
                strRfc = Replace(strRfc, "'", "")
            Catch exc As Exception
            End Try

            ' Only 12 or 13 characters are accepted. A zero length reports a missing RFC and
            ' leaves the box as it is. Any other wrong length clears txtRfc and moves focus back
            ' to it.
            Select Case Len(strRfc)
                Case 0
                    Select Case mMet
                        Case 0
                            MessageBox.Show("No tiene Rfc asignado el Receptor." & vbCr & "No se permite Facturar a este cliente." & vbCr, "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case 1
                            'ref ini 2014-01-23
                            strMsgLog = "No tiene Rfc asignado el Receptor."
                            lstFacSemMsg.Add(strMsgLog) '2014-02-19
                            Call Grabar_ErrLog()
                            'ref fin 2014-01-23
                    End Select
                    Return False 'ref 2012-11-19
                Case 12
                    ' A 12-character value gets one leading space so that the check digit sits at
                    ' position 13 and the weights line up with the 13-character form. That space
                    ' has table value 37, so every 12-character RFC adds 37 × 13 = 481 to the
                    ' weighted sum.
                    strRfc = " " & strRfc
                Case 13
                Case Else
                    Select Case mMet
                        Case 0
                            MessageBox.Show("El RFC  " & txtRfc.Text & " es inválido" & vbCr & vbCr & "Verificar su RFC,", "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case 1
                            'ref ini 2014-01-23
                            strMsgLog = "El RFC  " & txtRfc.Text & " es inválido"
                            lstFacSemMsg.Add(strMsgLog) '2014-02-19
                            Call Grabar_ErrLog()
                            'ref fin 2014-01-23
                    End Select
                    txtRfc.Text = ""
                    txtRfc.Focus()
                    Return False 'ref 2012-11-19
            End Select

            ' intVal is indexed from 1 to match Mid's 1-based positions. Slot 13 is cleared here,
            ' but the sum below only reads slots 1 to 12.
            For intKI = 1 To 13
                intVal(intKI) = 0
            Next intKI

            ' 1234567890
            ' ABCDEFGHIJKLMN&OPQRSTUVWXYZ Ñ
            strVecDv = "0123456789" & _
                "ABCDEFGHIJKLMN&OPQRSTUVWXYZ Ñ"
            ' A character's value is its position in strVecDv minus one: digits 0–9 give 0–9, A–N
            ' give 10–23, "&" gives 24, O–Z give 25–36, a space gives 37 and "Ñ" gives 38, for 39
            ' entries in all.
            For intKI = 1 To 12
                ' Lowercase "ñ" is given 24, the same value as "&", while uppercase "Ñ" takes 38
                ' from the table.
                If Mid(strRfc, intKI, 1) = "ñ" Or _
                        Mid(strRfc, intKI, 1) = "&" Then
                    intVal(intKI) = 24
                Else
                    bolExiste = False
                    For intKJ = 1 To 39
                        If Mid(strVecDv, intKJ, 1) = Mid(strRfc, intKI, 1) Then
                            intVal(intKI) = intKJ - 1
                            bolExiste = True
                            Exit For
                        End If
                    Next intKJ
                    ' A character not found in the table, such as a lowercase letter other than
                    ' "ñ", contributes 0 rather than failing the check.
                    If Not bolExiste Then intVal(intKI) = 0
                End If
            Next intKI

            intTot = 0
            For intKI = 1 To 12
                ' Weights run from 13 at position 1 down to 2 at position 12. Example for "
                ' AAA010101AA1": 37·13 + 10·12 + 10·11 + 10·10 + 0·9 + 1·8 + 0·7 + 1·6 + 0·5 + 1·4
                ' + 10·3 + 10·2 = 879.
                intTot = intTot + intVal(intKI) * (13 - intKI + 1)
            Next intKI

            intRes = intTot Mod 11

            ' Continuing the example, 879 Mod 11 = 10, so the expected digit is 11 − 10 = 1, which
            ' matches the last character. A remainder of 0 yields "0", and a remainder of 1 yields
            ' 10, which is written as "A".
            If intRes = 0 Then
                strDv = intRes.ToString.Trim
            Else
                strDv = (11 - intRes).ToString.Trim
                If strDv = "10" Then strDv = "A"
            End If
            ' This is a case-sensitive text comparison against position 13, so a lowercase "a"
            ' fails where "A" is expected.
            If strDv <> Mid(strRfc, 13, 1) Then
                Select Case mMet
                    Case 0
                        MessageBox.Show("El RFC " & strRfc & " es inválido" & vbCr & "No se permite Facturar a este cliente." & vbCr, "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        'ref ini 2014-01-23
                        strMsgLog = "El RFC " & strRfc & " es inválido"
                        lstFacSemMsg.Add(strMsgLog) '2014-02-19
                        Call Grabar_ErrLog()
                        'ref fin 2014-01-23
                End Select
                ' On a mismatch the box is cleared and focused, so the user has to retype the
                ' whole RFC.
                txtRfc.Text = ""
                txtRfc.Focus()
                Return False 'ref 2012-11-19
            End If
        End If
        ' Reached for the two bypass values and for any RFC whose check digit matches.
        Return True '2012-10-12
    End Function

    'Rgn ini 2012-07-04
    '***** Validar Información *****
    Private Sub cmsValInf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsValInf.Click
        ' Runs the batch check over every customer after a Yes/No confirmation whose default is
        ' No. Failing customers are counted, and when there are any, the report is opened in a
        ' text editor for review.
        respuesta = MessageBox.Show("Desea validar la información de todos los clientes ?" & vbCr & vbCr & _
                                    "ESTE PROCESO VALIDA:" & vbCr & _
                                    "La estructura del RFC." & vbCr & _
                                    "Que existan los campos: Nombre, Dirección, Rfc," & vbCr & _
                                    "Ciudad, Estado y País." & vbCr & _
                                    "Confirmar...", _
                                    "Validar Información...", MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        If respuesta = vbYes Then
            Leer_Clientes()
            ' With no customers the routine exits before the report file is deleted or created.
            If davCli.Count <= 0 Then
                Exit Sub
            Else
                intMax = davCli.Count
                Parametros_ProgressBar()
                ' The report goes under the drive of the current directory. Mid(CurDir, 1, 2)
                ' keeps the drive letter and colon, e.g. "C:" from "C:\Programs", giving
                ' "C:\SierraDocs\Varios\ResultadoRfc.csv".
                strArch = Mid(CurDir, 1, 2) & "\SierraDocs\Varios\ResultadoRfc.csv" 'ref 2011-08-14
                Try
                    ' The previous report is deleted first; if it does not exist, Kill raises an
                    ' error that is ignored.
                    Kill(strArch)
                Catch exc As Exception
                End Try
                ' File number 1 stays open for the whole loop, and Crear_ArchivoTxt is called
                ' while it is open, once for each failing customer.
                FileOpen(1, strArch, OpenMode.Output)

                bolResp = False
                intErr = 0
                ' The loop bound comes from davCli, while each row is read by the same index from
                ' the tblCli table of dasCli.
                For intDv = 0 To davCli.Count - 1
                    If bolResp Then
                        Exit For
                    Else
                        PBar1.PerformStep()
                        Try
                            dr1 = dasCli.Tables("tblCli").Rows(intDv)
                            ' Each column is read in its own Try. A DBNull, a missing column or a
                            ' failed conversion becomes "", which Validar_RfcDv then reports as a
                            ' blank field instead of the whole row being lost.
                            Try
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

                            ' bolErr and strMsg must be reset before every call, because
                            ' Validar_RfcDv only sets them on failure and never clears them.
                            bolErr = False
                            strMsg = ""
                            Validar_RfcDv()
                            If bolErr Then
                                ' intErr counts the failing customers for the summary dialog.
                                intErr += 1
                                Crear_ArchivoTxt()
                            End If
                        Catch exc As Exception
                            ' An exception on one row is logged and the loop moves on to the next
                            ' customer; the dialog is suppressed when mMet is 1.
                            If mMet <> 1 Then
                                MessageBox.Show(exc.Message.ToString)
                            End If
                            strMsgLog = "cmsValInf_Click - " & exc.Message
                            Call Grabar_ErrLog()
                        End Try
                    End If
                Next intDv
                ' The file is closed before its existence is checked and before it is handed to
                ' the editor.
                FileClose(1)
                PBar1.Visible = False
                If intErr > 0 Then
                    ' Dir returns "" when the report cannot be found, and in that case the routine
                    ' stops without opening anything.
                    If Dir(strArch, FileAttribute.Normal) = "" Then
                        If mMet <> 1 Then
                            MessageBox.Show("No existe el reporte.." & strArch, _
                                            "Facturación", MessageBoxButtons.OK, _
                                            MessageBoxIcon.Error)
                        End If
                        Exit Sub
                    End If
                    If mMet <> 1 Then
                        MessageBox.Show("Archivo creado en: " & vbCr & _
                                        "Se detectaron " & intErr.ToString & _
                                        " de " & davCli.Count.ToString & _
                                        ", registros con problemas." & vbCr & strArch, "Archivo " & strArch & " creado...", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    ' Changing to strDirTxt also changes what CurDir returns later, and that
                    ' includes the drive used for the report path on the next run.
                    ChDir(strDirTxt)
                    Try '2013-10-02
                        proLoc = New Diagnostics.Process
                        ' The editor path is built from strPF and strDirSie. If the process fails
                        ' to start, the error is logged like the row errors above.
                        proLoc.StartInfo.FileName = strPF & strDirSie & "\Facturación Rfc\notepad.exe" '2013-12-06
                        proLoc.StartInfo.Arguments = strArch
                        proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                        proLoc.Start()
                        ' WaitForExit blocks this form's UI thread until the editor window is
                        ' closed.
                        proLoc.WaitForExit()
                        proLoc.Close()
                    Catch exc As Exception
                        If mMet <> 1 Then
                            MessageBox.Show(exc.Message)
                        End If
                        strMsgLog = "cmsValInf_Click 2 - " & exc.Message
                        Call Grabar_ErrLog()
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same normalization and check-digit computation as Validar_Rfc, but to mCliRfc,
    ''' and reports only through bolErr and strMsg, with no dialogs or log entries. The
    ''' mRfcPubNa/mRfcPubEx bypass exits before anything else, so those customers also skip the
    ''' blank-field checks further down.
    ''' </summary>
    Private Sub Validar_RfcDv()
        'Rgn ini 2012-06-26
        'Rgn ini 2011-01-18
        If mCliRfc.Trim = mRfcPubNa Or _
                mCliRfc.Trim = mRfcPubEx Then
            Exit Sub
        End If
        'Rgn fin 2011-01-18

        strRfc = mCliRfc.Trim
        Try
            ' The separator stripping is the same as in Validar_Rfc, so the report and the
            ' interactive check agree on which text is being measured.
            strRfc = Replace(strRfc, "  ", "")
            strRfc = Replace(strRfc, " ", "")
            strRfc = Replace(strRfc, "-", "")
            strRfc = Replace(strRfc, ".", "")
            strRfc = Replace(strRfc, ",", "")
            strRfc = Replace(strRfc, "'", "")
        Catch exc As Exception
        End Try

        ' Unlike Validar_Rfc, a bad length only sets the message; no form control is touched.
        Select Case Len(strRfc)
            Case 0
                bolErr = True
                strMsg = "No tiene Rfc asignado"
                Exit Sub
            Case 12
                ' This padding mirrors Validar_Rfc, so both routines compute the same digit for
                ' the same RFC.
                strRfc = " " & strRfc
            Case 13
            Case Else
                bolErr = True
                strMsg = "El Rfc es inválido"
                Exit Sub
        End Select

        For intKI = 1 To 13
            intVal(intKI) = 0
        Next intKI

        ' 1234567890
        ' ABCDEFGHIJKLMN&OPQRSTUVWXYZ Ñ
        strVecDv = "0123456789" & _
            "ABCDEFGHIJKLMN&OPQRSTUVWXYZ Ñ"
        For intKI = 1 To 12
            If Mid(strRfc, intKI, 1) = "ñ" Or _
                    Mid(strRfc, intKI, 1) = "&" Then
                intVal(intKI) = 24
            Else
                bolExiste = False
                For intKJ = 1 To 39
                    If Mid(strVecDv, intKJ, 1) = Mid(strRfc, intKI, 1) Then
                        intVal(intKI) = intKJ - 1
                        bolExiste = True
                        Exit For
                    End If
                Next intKJ
                If Not bolExiste Then intVal(intKI) = 0
            End If
        Next intKI

        intTot = 0
        For intKI = 1 To 12
            intTot = intTot + intVal(intKI) * (13 - intKI + 1)
        Next intKI

        ' The digit rule is the same as in Validar_Rfc: remainder 0 gives "0", remainder 1 gives
        ' "A", and any other remainder r gives 11 − r.
        intRes = intTot Mod 11

        If intRes = 0 Then
            strDv = intRes.ToString.Trim
        Else
            strDv = (11 - intRes).ToString.Trim
            If strDv = "10" Then strDv = "A"
        End If
        ' The blank-field checks run only after the check digit matches, so a customer with an
        ' invalid RFC and a missing address is reported with the RFC message alone.
        If strDv <> Mid(strRfc, 13, 1) Then
            bolErr = True
            strMsg = "El Rfc es inválido"
            Exit Sub
        Else
            '***** Validación de campos *****
            If Len(mCliRfc.Trim) = 0 Then
                bolErr = True
                strMsg = "No tiene Rfc asignado"
                Exit Sub
            End If
            ' The first blank field wins, and strMsg keeps only that one message for the report
            ' row.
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
        End If
        'Rgn fin 2012-06-26
    End Sub
    'Rgn fin 2012-07-04

End Class
