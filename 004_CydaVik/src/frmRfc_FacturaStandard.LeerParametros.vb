' Loads one row of RfcParametros, selected by the key in strPrm, into the form's shared fields and
' combo boxes. Each column is read by its position inside its own Try, so a null or mistyped
' column falls back to a fixed default and the remaining columns are still read. bolExisteRegistro
' turns True only when the read gets to its end, and the connection is always released in Finally.
' After that, the CEDIS and remote flags override the serie and server name, and two flag
' characters in mVecRfc can narrow the operation date picker.
Imports System.Data.SqlClient

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

#Region "L# Parametros"
    Private Sub Leer_Parametros()
        Try
            bolExisteRegistro = False
            ' The 5-second connect timeout sends an unreachable server to the Catch quickly
            ' instead of the default wait.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC + ";Connect Timeout=5"
            cnnBDRFC.Open()

            strParametros = "SELECT * FROM RfcParametros WHERE RfcParametros_ClaveParametros = " & PreparaStr(strPrm)
            cmdParametros = New SqlCommand(strParametros, cnnBDRFC)
            ' The adapter gets its own command with the same text, but only cmdParametros is
            ' executed in this method.
            dapParametros.SelectCommand = New SqlCommand(strParametros, cnnBDRFC)
            darParametros = cmdParametros.ExecuteReader

            If darParametros.HasRows Then
                ' Only the first matching row is used; any later rows with the same key are
                ' ignored.
                If darParametros.Read Then
                    Try
                        ' GetString throws on a database null or a non-string column, and the
                        ' Catch then supplies the default.
                        modTipoSistema = darParametros.GetString(1)
                    Catch ex As Exception
                        modTipoSistema = "0"
                    End Try
                    Try : modMesOpe = darParametros.GetString(4).ToString : Catch ex As Exception : modMesOpe = "01" : End Try
                    Try : modAnoOpe = darParametros.GetString(5).ToString : Catch ex As Exception : modAnoOpe = "2010" : End Try
                    Try : modVersionFactura = darParametros.GetString(6).Trim : Catch ex As Exception : modVersionFactura = "000" : End Try
                    ' Column 87 is read here, out of position order, next to the other version
                    ' value.
                    Try : modVersionFacturaKio = darParametros.GetString(87).Trim : Catch ex As Exception : modVersionFacturaKio = "000" : End Try
                    Try
                        ' The integer column is stored as text, so the fallback is the string "5".
                        modRegPorFactura = darParametros.GetInt32(7).ToString
                    Catch ex As Exception
                        modRegPorFactura = "5"
                    End Try
                    Try : modStatusFacturacion = darParametros.GetString(8) : Catch ex As Exception : modStatusFacturacion = "0" : End Try
                    Try : modClaveFacManual = darParametros.GetString(9).Trim : Catch ex As Exception : modClaveFacManual = "0001" : End Try
                    Try : modExhibeFactura = darParametros.GetString(10) : Catch ex As Exception : modExhibeFactura = "1" : End Try
                    Try : modIvaIncluido = darParametros.GetString(11) : Catch ex As Exception : modIvaIncluido = "1" : End Try

                    Try : modFechaFac = darParametros.GetString(12) : Catch ex As Exception : modFechaFac = "1" : End Try
                    Try : modPrecioUni = darParametros.GetString(13) : Catch ex As Exception : modPrecioUni = "1" : End Try

                    Try : moddecIsrRet = darParametros.GetDecimal(14) : Catch ex As Exception : moddecIsrRet = 10 : End Try
                    Try : moddecIvaRet = darParametros.GetDecimal(15) : Catch ex As Exception : moddecIvaRet = 0.666667D : End Try

                    Try : modPropIncl = darParametros.GetString(16) : Catch ex As Exception : modPropIncl = "1" : End Try
                    Try : modSinIva = darParametros.GetString(17) : Catch ex As Exception : modSinIva = "1" : End Try
                    Try : modSumPro = darParametros.GetString(18) : Catch ex As Exception : modSumPro = "0" : End Try
                    Try : mAcBan = darParametros.GetString(19).Trim : Catch ex As Exception : mAcBan = "" : End Try
                    Try : mAcIng = darParametros.GetString(20).Trim : Catch ex As Exception : mAcIng = "" : End Try
                    Try : mAcIva = darParametros.GetString(21).Trim : Catch ex As Exception : mAcIva = "" : End Try
                    Try : mFeSer = darParametros.GetString(22).Trim : Catch ex As Exception : mFeSer = "" : End Try
                    ' strFeSer mirrors the serie read here; the CEDIS branch below can overwrite
                    ' both.
                    strFeSer = mFeSer
                    Try : mFeRutSel = darParametros.GetString(23).Trim : Catch ex As Exception : mFeRutSel = "" : End Try
                    Try : mFeSelPsw = darParametros.GetString(24).Trim : Catch ex As Exception : mFeSelPsw = "" : End Try
                    Try : mFeRutCer = darParametros.GetString(25).Trim : Catch ex As Exception : mFeRutCer = "" : End Try
                    Try : mFeNumCer = darParametros.GetString(26).Trim : Catch ex As Exception : mFeNumCer = "" : End Try
                    Try : mFeCadCer = darParametros.GetString(27).Trim : Catch ex As Exception : mFeCadCer = "" : End Try
                    Try : mFeNumApr = darParametros.GetString(28).Trim : Catch ex As Exception : mFeNumApr = "" : End Try
                    Try : mFeAnoApr = darParametros.GetString(29).Trim : Catch ex As Exception : mFeAnoApr = "" : End Try
                    Try : modNum = darParametros.GetString(30).Trim : Catch ex As Exception : modNum = "" : End Try
                    Try : modCodPos = darParametros.GetString(31).Trim : Catch ex As Exception : modCodPos = "" : End Try
                    Try : modMun = darParametros.GetString(32).Trim : Catch ex As Exception : modMun = "" : End Try
                    ' Leer_Estado runs only after the city key has been read, and a failure in
                    ' either step clears the key, city and state together.
                    Try : strCveCiu = darParametros.GetString(33).Trim
                        modCveCiu = strCveCiu
                        Leer_Estado()
                    Catch ex As Exception
                        strCveCiu = ""
                        modCiuEmp = ""
                        modEdoEmp = ""
                    End Try
                    Try : mSvrSmtp = darParametros.GetString(34).Trim : Catch ex As Exception : mSvrSmtp = "smtp.live.com" : End Try
                    Try : mCveSmtp = darParametros.GetString(35).Trim : Catch ex As Exception : mCveSmtp = "" : End Try
                    Try : mSegSmtp = darParametros.GetString(36).Trim : Catch ex As Exception : mSegSmtp = "0" : End Try
                    Try : mPtoSmtp = darParametros.GetString(37).Trim : Catch ex As Exception : mPtoSmtp = "587" : End Try
                    Try : mDeEmi = darParametros.GetString(38).Trim : Catch ex As Exception : mDeEmi = "" : End Try
                    Try : mPswEmi = darParametros.GetString(39).Trim : Catch ex As Exception : mPswEmi = "" : End Try
                    Try : mAsuEmi = darParametros.GetString(40).Trim : Catch ex As Exception : mAsuEmi = "" : End Try
                    Try : mMsgEmi = darParametros.GetString(41).Trim : Catch ex As Exception : mMsgEmi = "" : End Try
                    Try : mCopia = darParametros.GetString(42).Trim : Catch ex As Exception : mCopia = "" : End Try
                    ' When column 43 can't be read, the vector becomes 100 "0" characters, so the
                    ' positional checks below still find characters to test.
                    Try : mVecRfc = darParametros.GetString(43).Trim : Catch ex As Exception : mVecRfc = StrDup(100, "0") : End Try
                    ' The Mid statement overwrites the 43rd character with "1". If the string is
                    ' shorter than 43 characters, it raises an error that is swallowed, and the
                    ' value stays as it was read.
                    Try : Mid(mVecRfc, 43, 1) = "1" : Catch ex As Exception : End Try
                    Try : modDom = darParametros.GetString(44).Trim : Catch ex As Exception : modDom = "" : End Try
                    Try : modCol = darParametros.GetString(45).Trim : Catch ex As Exception : modCol = "" : End Try
                    Try : modCiu = darParametros.GetString(46).Trim : Catch ex As Exception : modCiu = "" : End Try
                    Try : modRfc = darParametros.GetString(47).Trim : Catch ex As Exception : modRfc = "" : End Try
                    Try : mLugExp = darParametros.GetString(48) : Catch ex As Exception : mLugExp = "" : End Try
                    Try : modInteres = darParametros.GetDecimal(49) : Catch ex As Exception : modInteres = 0D : End Try
                    Try : modintDigFac = darParametros.GetInt32(50) : Catch ex As Exception : modintDigFac = 0 : End Try
                    Try : modMensaje = darParametros.GetString(51).Trim : Catch ex As Exception : modMensaje = "" : End Try
                    Try : mintRegFis = darParametros.GetInt32(71) : Catch ex As Exception : mintRegFis = 0 : End Try
                    ' This assignment has no Try of its own, so an index outside the combo's items
                    ' jumps to the outer Catch, skips every later column and leaves
                    ' bolExisteRegistro False.
                    cmbRegFis.SelectedIndex = mintRegFis
                    ' mRegFisEmp keeps the first three characters of the selected item's text, and
                    ' mRegFisEmpNom keeps the whole text.
                    mRegFisEmp = Mid(CStr(cmbRegFis.SelectedItem), 1, 3)
                    mRegFisEmpNom = CStr(cmbRegFis.SelectedItem)
                    Try : intFP = darParametros.GetInt32(72) : Catch ex As Exception : intFP = 0 : End Try
                    Try : intMP = darParametros.GetInt32(73) : Catch ex As Exception : intMP = 0 : End Try
                    ' The same column sets the combo again, this time with a fallback to index 0.
                    Try : cmbRegFis.SelectedIndex = darParametros.GetInt32(71) : Catch ex As Exception : cmbRegFis.SelectedIndex = 0 : End Try
                    Try : cmbForPag.SelectedIndex = darParametros.GetInt32(72) : Catch ex As Exception : cmbForPag.SelectedIndex = 0 : End Try
                    Try : cmbMetPag.SelectedIndex = darParametros.GetInt32(73) : Catch ex As Exception : cmbMetPag.SelectedIndex = 0 : End Try
                    Try : mMetPag = darParametros.GetString(76).Trim : Catch ex As Exception : mMetPag = "" : End Try
                    ' Asignar_mMetPagDes is called only after mMetPag holds either the column
                    ' value or its empty fallback. mMetPagDes is then shown in txtMetPag.
                    Asignar_mMetPagDes()
                    txtMetPag.Text = mMetPagDes
                    Try : mTab = darParametros.GetInt32(83) : Catch ex As Exception : mTab = 3 : End Try
                    Try : mCar = darParametros.GetString(84) : Catch ex As Exception : mCar = "" : End Try
                    Try : cmbUsoCfdi.SelectedIndex = darParametros.GetInt32(90) : Catch ex As Exception : cmbUsoCfdi.SelectedIndex = 0 : End Try

                    Try : mRfcPac = darParametros.GetString(95).Trim : Catch ex As Exception : mRfcPac = "" : End Try
                    Try : moddecIsrResico = darParametros.GetDecimal(106) : Catch ex As Exception : moddecIsrResico = 1.25D : End Try

                    Try
                        strEmailFacSemMsg = darParametros.GetString(53)
                        strEmailFacSemMsg = strEmailFacSemMsg.Trim()
                    Catch ex As Exception
                        strEmailFacSemMsg = String.Empty
                    End Try

                    ' The fallback of -1 leaves cmbTimeZone with no selection instead of raising
                    ' an error.
                    Try : mZonaHoraria = darParametros.GetInt32(107) : Catch ex As Exception : mZonaHoraria = -1 : End Try
                    cmbTimeZone.SelectedIndex = mZonaHoraria
                    ' This is reached only when every unguarded step above succeeded.
                    bolExisteRegistro = True
                End If
            End If
        Catch Exc As Exception
            ' When mMet is 0, the message is only shown. Any other value also stores it in
            ' strMsgTim and calls Grabar_ErrLog before showing it.
            Select Case mMet
                Case 0 : Logger.Show(Exc.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else : strMsgTim = Exc.Message.ToString : Grabar_ErrLog() : Logger.Show(Exc.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select

        Finally
            ' The command may not exist if opening the connection failed, so it is checked for
            ' Nothing. dapParametros is not created here and must already exist.
            If cmdParametros IsNot Nothing Then cmdParametros.Dispose()
            dapParametros.Dispose()
            ' The reader is closed before the connection it reads from is closed and disposed.
            If darParametros IsNot Nothing Then darParametros.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

        'Determinamos la serie y las sucursales remotas sólo si es de CEDIS
        If mBolCedisRfc = True Then
            Dim varGlobalDatosSucursal As New DatosSucursal
            ' The new instance is replaced at once by the result of LeerSerieDeSucursal, whose
            ' serie overrides the one read from the parameters.
            varGlobalDatosSucursal = LeerSerieDeSucursal(mStrRfcSuc)
            mFeSer = varGlobalDatosSucursal.Serie
            strFeSer = mFeSer
            mInstPdv = varGlobalDatosSucursal.InstanciaPdv
            ' The server name is the text before the first backslash and then before the first
            ' comma. For example, "SRV01\PDV" becomes "SRV01", and "SRV01,1433" also becomes
            ' "SRV01".
            mSvrRed = mInstPdv.Split("\"c)(0)
            mSvrRed = mSvrRed.Split(","c)(0)
        End If

        If mBolRemoteRfc = True Then
            ' The remote case uses mInstPdv as it already stands, because this method sets it only
            ' in the CEDIS branch.
            mSvrRed = mInstPdv.Split("\"c)(0)
            mSvrRed = mSvrRed.Split(","c)(0)
        End If

        ' Mid positions start at 1, so this tests the 41st and 74th characters. A vector shorter
        ' than 74 characters gives an empty string for position 74, and the test fails.
        If Mid(mVecRfc, 41, 1) = "1" AndAlso Mid(mVecRfc, 74, 1) = "1" Then
            dtpFecOpe.MaxDate = Date.Today
            ' With mintDias = 7, the picker accepts today and the 7 days before it, eight dates in
            ' all.
            dtpFecOpe.MinDate = Date.Today.AddDays(-mintDias)
        End If
    End Sub
#End Region

End Class
