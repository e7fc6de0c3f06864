' Gates invoicing on complete data and a valid RFC check digit. Validators for the issuer, the
' receiving client, the RFC typed in txtClaveRfc and the "Expedido En" address each show a dialog
' through Logger.Show and return False at the first missing or bad value. The issuer and receiver
' checks apply only when the first character of mVecRfc is "1". RFC digit checks are skipped when
' chkRfc is ticked or character 18 of mVecRfc is "1". A batch path started from cmsValInf copies
' each client row into the shared mCli* fields and calls Validar_RfcDv, which reports through
' bolErr and strMsg instead of dialogs; each failure is counted and passed to Crear_ArchivoTxt
' while a CSV report is open as file number 1.
Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True with no checks unless the first character of mVecRfc is "1". Otherwise each
    ''' issuer value from the mod* fields is tested in a fixed order, and the first empty one shows
    ''' its own message and returns False, so the user learns of only one missing field per attempt.
    ''' </summary>
    Private Function Validar_Emisor() As Boolean

        If Mid(mVecRfc, 1, 1) = "1" Then         ' 1 = Sucursal
            ' Each value is trimmed with the instance Trim method, so a whitespace-only value
            ' counts as missing, while a Nothing value would throw rather than count as empty.
            If Len(modNombreEmpresa.Trim) = 0 Then
                Logger.Show("No tiene Nombre de empresa asignada el Emisor." + Chr(13) + _
                                "No se permite Facturar." + Chr(13) + _
                                "Actualize en Mantenimiento datos generales.", _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modRfc.Trim) = 0 Then
                Logger.Show("No tiene Rfc asignado el Emisor." + Chr(13) + _
                                "No se permite Facturar." + Chr(13) + _
                                "Actualize en Mantenimiento datos generales.", _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modDom.Trim) = 0 Then
                Logger.Show("No tiene Domicilio asignado el Emisor." + Chr(13) + _
                                "No se permite Facturar." + Chr(13) + _
                                "Actualize en Mantenimiento datos generales.", _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modNum.Trim) = 0 Then
                Logger.Show("No tiene Número Exterior asignado el Emisor." + Chr(13) + _
                                "No se permite Facturar." + Chr(13) + _
                                "Actualize en Mantenimiento datos generales.", _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modCol.Trim) = 0 Then
                Logger.Show("No tiene Colonia asignada el Emisor." + Chr(13) + _
                                "No se permite Facturar." + Chr(13) + _
                                "Actualize en Mantenimiento datos generales.", _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modCiu.Trim) = 0 Then
                Logger.Show("No tiene Ciudad asignada el Emisor." + Chr(13) + _
                                "No se permite Facturar." + Chr(13) + _
                                "Actualize en Mantenimiento datos generales.", _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modCodPos.Trim) = 0 Then
                Logger.Show("No tiene código postal asignado el Emisor." + Chr(13) + _
                                "No se permite Facturar." + Chr(13) + _
                                "Actualize en Mantenimiento datos generales.", _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modMun.Trim) = 0 Then
                Logger.Show("No tiene Municipio o Delegación asignado el Emisor." + Chr(13) + _
                                "No se permite Facturar." + Chr(13) + _
                                "Actualize en Mantenimiento datos generales.", _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modEdo.Trim) = 0 Then
                Logger.Show("No tiene Estado asignado el Emisor." + Chr(13) + _
                                "No se permite Facturar." + Chr(13) + _
                                "Actualize en Mantenimiento datos generales.", _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modPai.Trim) = 0 Then
                Logger.Show("No tiene País asignado el Emisor." + Chr(13) + _
                                "No se permite Facturar." + Chr(13) + _
                                "Actualize en Mantenimiento datos generales.", _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Uses the same mVecRfc gating as Validar_Emisor and checks the client's RFC, name, address,
    ''' city, state and country in that order, reporting only the first missing one. It checks only
    ''' that the RFC is present; its structure is checked in Validar_Rfc.
    ''' </summary>
    Private Function Validar_Receptor() As Boolean

        If Mid(mVecRfc, 1, 1) = "1" Then
            If Len(mCliRfc.Trim) = 0 Then
                Logger.Show("No tiene Rfc asignado el Receptor." + Chr(13) + _
                                "No se permite Facturar a este cliente." + Chr(13), _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(mCliNom.Trim) = 0 Then
                Logger.Show("No tiene Nombre asignado el Receptor." + Chr(13) + _
                                "No se permite Facturar a este cliente." + Chr(13), _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(mCliDom.Trim) = 0 Then
                Logger.Show("No tiene Domicilio asignado el Receptor." + Chr(13) + _
                                "No se permite Facturar a este cliente." + Chr(13), _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            ' City is the one field guarded against a Trim failure: if mCliCiu is Nothing, the
            ' exception is swallowed and the value becomes "", so it fails as missing instead of
            ' throwing.
            Try
                mCliCiu = mCliCiu.Trim
            Catch ex As Exception
                mCliCiu = ""
            End Try
            If Len(mCliCiu) = 0 Then
                ' When mMet is 0, only the dialog is shown; any other mode also copies the text
                ' into strMsgTim and calls Grabar_ErrLog before showing a shorter dialog, the same
                ' pattern the other error handlers in this class follow.
                Select Case mMet
                    Case 0
                        Logger.Show("No tiene Ciudad asignada el Receptor." + Chr(13) + _
                                        "No se permite Facturar a este cliente." + Chr(13), _
                                        "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        strMsgTim = "No tiene Ciudad asignada el Receptor."
                        Grabar_ErrLog()
                        Logger.Show("No tiene Ciudad asignada el Receptor.", "Mensaje", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
                Return False
            End If
            If Len(mCliEdo.Trim) = 0 Then
                Logger.Show("No tiene Estado asignado el Receptor." + Chr(13) + _
                                "No se permite Facturar a este cliente." + Chr(13), _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(mCliPai.Trim) = 0 Then
                Logger.Show("No tiene País asignado el Receptor." + Chr(13) + _
                                "No se permite Facturar a este cliente." + Chr(13), _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Validates the RFC typed in txtClaveRfc: after separators are stripped it must have 12 or 13
    ''' characters, and its 13th character must equal the check digit computed from the first 12.
    ''' The bypasses below return True at once; any failure shows a dialog and returns False.
    ''' </summary>
    Private Function Validar_Rfc() As Boolean

        ' Ticking chkRfc, or setting character 18 of mVecRfc to "1", turns off the whole RFC
        ' check.
        If chkRfc.Checked Then Return True               '-- 20121002
        If Mid(mVecRfc, 18, 1) = "1" Then Return True         '-- 20120326
        ' mRfcPubNa is compared with the text box value and mRfcPubEx with mCliRfc; a match with
        ' either accepts the RFC without computing a digit.
        If txtClaveRfc.Text.Trim = mRfcPubNa Or mCliRfc.Trim = mRfcPubEx Then Return True        ' Rfc genérico

        ' Spaces, hyphens, dots, commas and apostrophes are removed, so formatted input such as
        ' "ABC-010101-XY1" reduces to its 12 characters before the length test.
        strRfc = txtClaveRfc.Text.Trim
        Try
            strRfc = Replace(strRfc, "  ", "")
            strRfc = Replace(strRfc, " ", "")
            strRfc = Replace(strRfc, "-", "")
            strRfc = Replace(strRfc, ".", "")
            strRfc = Replace(strRfc, ",", "")
            strRfc = Replace(strRfc, "'", "")
        Catch ex As Exception

        End Try

        ' Length decides the form: 12 characters get a leading space so that every RFC lines up in
        ' 13 positions with the check digit last, 13 characters are used as they are, and any
        ' other length, including empty, fails.
        Select Case Len(strRfc)
            Case 0
                Logger.Show("No tiene Rfc asignado el Receptor." + Chr(13) + _
                                "No se permite Facturar a este cliente." + Chr(13), _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Case 12
                strRfc = " " + strRfc
            Case 13
                ' No hace nada
            Case Else
                Logger.Show("El RFC es inválido" + Chr(13) + _
                                "No se permite Facturar a este cliente." + Chr(13), _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
        End Select

        ' intVal is indexed 1 to 13 and reset first so no value from a previous call survives;
        ' only positions 1 to 12 are filled below.
        For intKI = 1 To 13
            intVal(intKI) = 0
        Next
        ' Each of the first 12 characters maps to its position in this string minus one: "7" gives
        ' 7, "A" gives 10 and the padding space gives 37.
        strVecDv = "0123456789ABCDEFGHIJKLMN&OPQRSTUVWXYZ Ñ"
        For intKI = 1 To 12
            ' "Ñ" and "&" are set to 24 before the lookup, so "Ñ" does not take its table position
            ' value of 38.
            If Mid(strRfc, intKI, 1) = "Ñ" Or Mid(strRfc, intKI, 1) = "&" Then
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
                ' A character not found in the table contributes 0 rather than rejecting the RFC.
                If Not bolExiste Then
                    intVal(intKI) = 0
                End If
            End If
        Next
        intTot = 0
        For intKI = 1 To 12
            ' Weights run from 13 down to 2 (position 1 times 13, position 12 times 2), so the
            ' padding space of a 12-character RFC adds 37 × 13 = 481.
            intTot = intTot + (intVal(intKI) * (13 - intKI + 1))
        Next
        ' The check digit comes from the remainder mod 11: remainder 0 gives "0", otherwise the
        ' digit is 11 minus the remainder, with 10 (remainder 1) written as "A". For example, a
        ' total of 300 leaves 300 mod 11 = 3, giving digit "8".
        intRes = intTot Mod 11
        If intRes = 0 Then
            strDv = intRes.ToString.Trim
        Else
            strDv = (11 - intRes).ToString.Trim
            If strDv = "10" Then
                strDv = "A"
            End If
        End If
        ' The digit is compared with the 13th character of the padded value, so both accepted
        ' lengths test their last character; the message shows strRfc, which for 12-character
        ' input includes the added leading space.
        If strDv <> Mid(strRfc, 13, 1) Then
            Logger.Show("El RFC " + strRfc + " es inválido" + Chr(13) + _
                            "No se permite Facturar a este cliente." + Chr(13), _
                            "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Requires each "Expedido En" value (street, number, colonia, postal code, state,
    ''' municipality) to be non-empty, in that order, stopping at the first missing one. These
    ''' values are not trimmed, so a value of only spaces passes. Any exception while testing a
    ''' value returns False without a message.
    ''' </summary>
    Private Function Validar_ExpedidoEn() As Boolean

        Try
            If Len(mDomExe) = 0 Then
                Logger.Show("Debe indicar dirección en Expedido En" + Chr(13), _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
        Try
            If Len(mNumExe) = 0 Then
                Logger.Show("Debe indicar número en Expedido En" + Chr(13), _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
        Try
            If Len(mColExe) = 0 Then
                Logger.Show("Debe indicar colonia en Expedido En" + Chr(13), _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
        Try
            If Len(mCpExe) = 0 Then
                Logger.Show("Debe indicar código postal en Expedido En" + Chr(13), _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
        Try
            If Len(mEdoExe) = 0 Then
                Logger.Show("Debe indicar estado en Expedido En" + Chr(13), _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
        Try
            If Len(mMunExe) = 0 Then
                Logger.Show("Debe indicar municipio en Expedido En" + Chr(13), _
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Batch check of all clients: after confirmation it walks every loaded client row, runs
    ''' Validar_RfcDv on it and calls Crear_ArchivoTxt for each failure while the report file is
    ''' open, then opens the report in an editor if any client failed.
    ''' </summary>
    Private Sub cmsValInf_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles cmsValInf.Click

        ' Button2 is the default, so pressing Enter answers No and nothing runs.
        respuesta = MessageBox.Show("Desea validar la información de todos los clientes ?" + Chr(13) + _
                                    Chr(13) + "ESTE PROCESO VALIDA:" + Chr(13) + _
                                    "La estructura del RFC." + Chr(13) + _
                                    "Que existan los campos: Nombre, Dirección, Rfc," + Chr(13) + _
                                    "Ciudad, Estado y País." + Chr(13) + _
                                    "Confirmar...", "Validar Información...", MessageBoxButtons.YesNo, _
                                     MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        If respuesta <> vbYes Then Exit Sub

        Leer_Clientes()
        ' With no rows there is nothing to check; intMax holds the row count before
        ' Parametros_ProgressBar runs, and PBar1 is stepped once per row in the loop.
        If davCli.Count <= 0 Then Exit Sub
        intMax = davCli.Count
        Parametros_ProgressBar()

        ' The report goes on the drive of the current directory: Mid(CurDir, 1, 2) keeps "C:" from
        ' "C:\Programs".
        strArch = Mid(CurDir, 1, 2) & "\SierraDocs\Varios\ResultadoRfc.csv"
        ' Any previous report is deleted first; if none exists, the error is ignored.
        Try
            Kill(strArch)
        Catch ex As Exception

        End Try
        ' File number 1 is opened for output and stays open across the whole loop until FileClose
        ' below.
        FileOpen(1, strArch, OpenMode.Output)

        ' A True bolResp ends the loop early; intErr counts the rows that failed.
        bolResp = False
        intErr = 0
        For intDv = 0 To davCli.Count - 1
            If bolResp Then Exit For
            PBar1.PerformStep()

            Try
                ' Each row's values are copied into the same mCli* fields that Validar_RfcDv and
                ' Validar_Receptor read, overwriting whatever client the form had loaded.
                dr1 = dasCli.Tables("tblCli").Rows(intDv)
                ' Each column is read in its own Try, so a null column, which cannot be assigned
                ' to a String, becomes "" and is later reported as missing instead of aborting the
                ' row.
                Try
                    mCliRfc = dr1!aRfc
                Catch ex As Exception
                    mCliRfc = ""
                End Try
                Try
                    mCliNom = dr1!aNom
                Catch ex As Exception
                    mCliNom = ""
                End Try
                Try
                    mCliDom = dr1!aDom
                Catch ex As Exception
                    mCliDom = ""
                End Try
                Try
                    mCliCiu = dr1!aCiu
                Catch ex As Exception
                    mCliCiu = ""
                End Try
                Try
                    mCliEdo = dr1!aEdo
                Catch ex As Exception
                    mCliEdo = ""
                End Try
                Try
                    mCliPai = dr1!aPai
                Catch ex As Exception
                    mCliPai = ""
                End Try
                ' bolErr and strMsg are reset before each row because Validar_RfcDv only sets them
                ' on failure.
                bolErr = False
                strMsg = ""
                Validar_RfcDv()
                If bolErr Then
                    intErr = intErr + 1
                    Crear_ArchivoTxt()
                End If
            Catch ex As Exception
                ' An error on one row is reported and the loop goes on with the next row.
                Select Case mMet
                    Case 0
                        Logger.Show(ex.Message.ToString, "Mensaje", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        strMsgTim = ex.Message.ToString
                        Grabar_ErrLog()
                        Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End Try
        Next

        FileClose(1)
        PBar1.Visible = False

        If intErr > 0 Then
            ' Dir returns "" when the path does not exist, which catches a report that was never
            ' written.
            If Dir(strArch) = "" Then
                Logger.Show("No existe el reporte.." + strArch, "Facturación", _
                                MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If
            Logger.Show("Archivo creado en: " + Chr(13) + _
                            "Se detectaron " + intErr.ToString + " de " + davCli.Count.ToString + _
                            ", registros con problemas." + Chr(13) + strArch, _
                            "Archivo " + strArch + " creado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The editor is started from a fixed path under strPF and strDirSie, and WaitForExit
            ' blocks this handler, and the form with it, until the editor is closed.
            ChDir(strDirTxt)
            Try
                proLoc = New Process
                proLoc.StartInfo.FileName = strPF + strDirSie + "\Facturación Rfc\notepad.exe"
                proLoc.StartInfo.Arguments = strArch
                proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                proLoc.Start()
                proLoc.WaitForExit()
                proLoc.Close()
            Catch ex As Exception
                Select Case mMet
                    Case 0
                        Logger.Show(ex.Message.ToString, "Mensaje", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        strMsgTim = ex.Message.ToString
                        Grabar_ErrLog()
                        Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Batch counterpart of Validar_Rfc for the client in mCliRfc. It uses the same bypasses,
    ''' cleanup and check-digit rule, but instead of showing dialogs it sets bolErr and a short
    ''' strMsg and returns, leaving the caller to record the failure. After a valid digit it also
    ''' checks the name, address, city, state and country, reporting only the first one missing.
    ''' </summary>
    Private Sub Validar_RfcDv()                    '-- 1-12 Dígitos

        If chkRfc.Checked Then Exit Sub                '-- 20121002
        If Mid(mVecRfc, 18, 1) = "1" Then Exit Sub         '-- 20120326

        ' Here both generic RFC values are compared with mCliRfc.
        If mCliRfc.Trim = mRfcPubNa Or mCliRfc.Trim = mRfcPubEx Then Exit Sub        ' Rfc genérico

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

        ' Same length rule as Validar_Rfc: 12 characters are padded with a leading space to 13,
        ' and other lengths fail.
        Select Case Len(strRfc)
            Case 0
                bolErr = True
                strMsg = "No tiene Rfc asignado"
                Exit Sub
            Case 12
                strRfc = " " + strRfc
            Case 13
                ' No hace nada
            Case Else
                bolErr = True
                strMsg = "El Rfc es inválido"
                Exit Sub
        End Select

        For intKI = 1 To 13
            intVal(intKI) = 0
        Next
        ' Same mapping, weights 13 to 2 and mod-11 digit as Validar_Rfc; a change to the rule has
        ' to be made in both places.
        strVecDv = "0123456789ABCDEFGHIJKLMN&OPQRSTUVWXYZ Ñ"
        For intKI = 1 To 12
            If Mid(strRfc, intKI, 1) = "Ñ" Or Mid(strRfc, intKI, 1) = "&" Then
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
                If Not bolExiste Then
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
        ' The digit is checked before the completeness checks, so a client with both a bad RFC and
        ' missing fields is reported only for the RFC.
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
        ' The city is trimmed directly here; in the batch loop a null column has already been
        ' turned into "", so it arrives as a string.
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

End Class
