' Loads the parameter row keyed "0001" from the RfcParametros table into the form's shared fields,
' one reader column at a time. Every column is read inside its own Try, so a NULL or mistyped
' value puts a fixed default in that field and the next field is still read. Two city keys are
' resolved through Leer_Ciudad and Leer_CiudadE, which share the modCiu, modEdo and modPai fields.
' bolExisteRegistro reports whether the row was found and fully read. The connection and reader
' are closed in the Finally block whatever happens.
Imports System.Security.Cryptography
Imports System.Data.SqlClient

Imports System.Net.Mail
Imports System.Text
Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.VisualBasic


Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form

#Region " Lee: Parámetros (RfcParametros) "

#Region " Datos "

#End Region

#Region " Variables "

#End Region

    ''' <summary>
    ''' Columns are read by position because the query uses SELECT *, so each ordinal depends on the
    ''' table's column order. Inserting or reordering columns shifts every index below. The indices
    ''' are not read in ascending order: 63 is read between 56 and 57, and 87 and 106 are read among
    ''' the low ones.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try

            ' Cleared first so a caller can test it after the call. It becomes True only when the
            ' last field is assigned, so a missing row or any exception outside the per-column Try
            ' blocks leaves it False.
            bolExisteRegistro = False

            ' The connection string is assigned on every call, so the same cnnBDRFC field can be
            ' reopened after the Finally block has closed and disposed it on the previous call.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strParametros = "SELECT * FROM RfcParametros WHERE " & _
            "RfcParametros_ClaveParametros = " & PreparaStr("0001")
            cmdParametros = New SqlCommand(strParametros, cnnBDRFC)
            dapParametros.SelectCommand = New SqlCommand(strParametros, cnnBDRFC)
            ' Only cmdParametros is executed. The reader it returns drives every assignment below.
            darParametros = cmdParametros.ExecuteReader

            ' With no matching row none of the fields are touched, so they keep whatever values
            ' they held before the call. Only the first row is read, even if the key matches
            ' several.
            If darParametros.HasRows Then
                If darParametros.Read Then
                    Try
                        ' GetString throws on a NULL column, on a non-string type, or on an
                        ' ordinal past the last column. Each such Catch here and below stores that
                        ' field's default instead of failing the whole load.
                        modTipoSistema = darParametros.GetString(1)
                    Catch ex As Exception
                        modTipoSistema = "0"
                    End Try

                    Try
                        modMesOpe = darParametros.GetString(4).ToString
                    Catch ex As Exception
                        modMesOpe = "01"
                    End Try

                    Try
                        modAnoOpe = darParametros.GetString(5).ToString
                    Catch ex As Exception
                        modAnoOpe = "2010"
                    End Try

                    Try
                        modVersionFactura = darParametros.GetString(6).Trim
                    Catch ex As Exception
                        modVersionFactura = "000"
                    End Try

                    Try
                        modVersionFacturaKio = darParametros.GetString(87).Trim
                    Catch ex As Exception
                        modVersionFacturaKio = "000"
                    End Try

                    Try
                        ' The integer column is kept as text, so the default is the string "5",
                        ' not a number.
                        modRegPorFactura = darParametros.GetInt32(7).ToString
                    Catch ex As Exception
                        modRegPorFactura = "5"
                    End Try

                    Try
                        modStatusFacturacion = darParametros.GetString(8)
                    Catch ex As Exception
                        modStatusFacturacion = "0"
                    End Try

                    Try
                        modClaveFacManual = darParametros.GetString(9).Trim
                    Catch ex As Exception
                        modClaveFacManual = "0001"
                    End Try

                    Try
                        modExhibeFactura = darParametros.GetString(10)
                    Catch ex As Exception
                        modExhibeFactura = "1"
                    End Try

                    Try
                        modIvaIncluido = darParametros.GetString(11)
                    Catch ex As Exception
                        modIvaIncluido = "1"
                    End Try

                    Try
                        modFechaFac = darParametros.GetString(12)
                    Catch ex As Exception
                        modFechaFac = "1"
                    End Try

                    Try
                        modPrecioUni = darParametros.GetString(13)
                    Catch ex As Exception
                        modPrecioUni = "1"
                    End Try

                    Try
                        moddecIsrRet = darParametros.GetDecimal(14)
                    Catch ex As Exception
                        ' The default is the decimal 10.
                        moddecIsrRet = New Decimal(10)
                    End Try

                    Try
                        moddecIvaRet = darParametros.GetDecimal(15)
                    Catch ex As Exception
                        ' Decimal(6667, 0, 0, False, 3) has a scale of 3, so it is 6667 / 1000 =
                        ' 6.667.
                        moddecIvaRet = New Decimal(6667, 0, 0, False, 3)
                    End Try

                    Try
                        modPropIncl = darParametros.GetString(16)
                    Catch ex As Exception
                        modPropIncl = "1"
                    End Try

                    Try
                        modSinIva = darParametros.GetString(17)
                    Catch ex As Exception
                        modSinIva = "1"
                    End Try

                    ' Whatever column 17 held, modSinIva is "1" from here on, because this
                    ' assignment runs after the Try/Catch above.
                    modSinIva = "1"

                    Try
                        modSumPro = darParametros.GetString(18)
                    Catch ex As Exception
                        modSumPro = "0"
                    End Try

                    Try
                        mAcBan = darParametros.GetString(19).Trim
                    Catch ex As Exception
                        mAcBan = ""
                    End Try

                    Try
                        mAcIng = darParametros.GetString(20).Trim
                    Catch ex As Exception
                        mAcIng = ""
                    End Try

                    Try
                        mAcIva = darParametros.GetString(21).Trim
                    Catch ex As Exception
                        mAcIva = ""
                    End Try

                    Try
                        mFeSer = darParametros.GetString(22).Trim
                    Catch ex As Exception
                        mFeSer = ""
                    End Try

                    Try
                        mFeRutSel = darParametros.GetString(23).Trim
                    Catch ex As Exception
                        mFeRutSel = ""
                    End Try

                    Try
                        mFeSelPsw = darParametros.GetString(24).Trim
                    Catch ex As Exception
                        mFeSelPsw = ""
                    End Try

                    Try
                        mFeRutCer = darParametros.GetString(25).Trim
                    Catch ex As Exception
                        mFeRutCer = ""
                    End Try

                    Try
                        mFeNumCer = darParametros.GetString(26).Trim
                    Catch ex As Exception
                        mFeNumCer = ""
                    End Try

                    Try
                        mFeCadCer = darParametros.GetString(27).Trim
                    Catch ex As Exception
                        mFeCadCer = ""
                    End Try

                    Try
                        mFeNumApr = darParametros.GetString(28).Trim
                    Catch ex As Exception
                        mFeNumApr = ""
                    End Try

                    Try
                        mFeAnoApr = darParametros.GetString(29).Trim
                    Catch ex As Exception
                        mFeAnoApr = ""
                    End Try

                    Try
                        modNum = darParametros.GetString(30).Trim
                    Catch ex As Exception
                        modNum = ""
                    End Try

                    Try
                        modCodPos = darParametros.GetString(31).Trim
                    Catch ex As Exception
                        modCodPos = ""
                    End Try

                    Try
                        modMun = darParametros.GetString(32).Trim
                    Catch ex As Exception
                        modMun = ""
                    End Try

                    Try
                        ' strCveCiu and modCveCiu both take the city key, and strCveCiu is set
                        ' just before Leer_Ciudad runs. If anything in this block throws, the
                        ' city, state and country fields are cleared to empty strings.
                        strCveCiu = darParametros.GetString(33).Trim
                        modCveCiu = strCveCiu
                        Leer_Ciudad()
                    Catch ex As Exception
                        strCveCiu = ""
                        modCiu = ""
                        modEdo = ""
                        modPai = ""
                    End Try

                    Try
                        mSvrSmtp = darParametros.GetString(34).Trim
                    Catch ex As Exception
                        mSvrSmtp = "smtp.live.com"
                    End Try

                    Try
                        mCveSmtp = darParametros.GetString(35).Trim
                    Catch ex As Exception
                        mCveSmtp = ""
                    End Try

                    Try
                        mSegSmtp = darParametros.GetString(36).Trim
                    Catch ex As Exception
                        mSegSmtp = "0"
                    End Try

                    Try
                        mPtoSmtp = darParametros.GetString(37).Trim
                    Catch ex As Exception
                        mPtoSmtp = "587"
                    End Try

                    Try
                        mDeEmi = darParametros.GetString(38).Trim
                    Catch ex As Exception
                        mDeEmi = ""
                    End Try

                    Try
                        mPswEmi = darParametros.GetString(39).Trim
                    Catch ex As Exception
                        mPswEmi = ""
                    End Try

                    Try
                        mAsuEmi = darParametros.GetString(40).Trim
                    Catch ex As Exception
                        mAsuEmi = ""
                    End Try

                    Try
                        mMsgEmi = darParametros.GetString(41).Trim
                    Catch ex As Exception
                        mMsgEmi = ""
                    End Try

                    Try
                        mCopia = darParametros.GetString(42).Trim
                    Catch ex As Exception
                        mCopia = ""
                    End Try

                    Try
                        mVecRfc = darParametros.GetString(43).Trim
                    Catch ex As Exception
                        ' The default is a string of 100 "0" characters. It is read by character
                        ' position, as the flag test below shows.
                        mVecRfc = StrDup(100, "0")
                    End Try

                    ' Mid is 1-based, so this tests the 11th character. With the all-"0" default
                    ' the test fails and mStaFac becomes 1. A stored string shorter than 11
                    ' characters makes Mid return an empty string, which also gives 1.
                    If Mid(mVecRfc, 11, 1) = "1" Then
                        mStaFac = 0
                    Else
                        mStaFac = 1
                    End If

                    Try
                        modDom = darParametros.GetString(44).Trim
                    Catch ex As Exception
                        modDom = ""
                    End Try

                    Try
                        modCol = darParametros.GetString(45).Trim
                    Catch ex As Exception
                        modCol = ""
                    End Try

                    Try
                        ' This overwrites any value already placed in modCiu above, including the
                        ' empty string from the Leer_Ciudad catch. From here on modCiu holds
                        ' column 46.
                        modCiu = darParametros.GetString(46).Trim
                    Catch ex As Exception
                        modCiu = ""
                    End Try

                    Try
                        modRfc = darParametros.GetString(47).Trim
                    Catch ex As Exception
                        modRfc = ""
                    End Try

                    Try
                        mLugExp = darParametros.GetString(48)
                    Catch ex As Exception
                        mLugExp = ""
                    End Try

                    Try
                        modInteres = darParametros.GetDecimal(49)
                    Catch ex As Exception
                        modInteres = 0.0
                    End Try

                    Try
                        modintDigFac = darParametros.GetInt32(50)
                    Catch ex As Exception
                        modintDigFac = 0
                    End Try

                    Try
                        modMensaje = darParametros.GetString(51).Trim
                    Catch ex As Exception
                        modMensaje = ""
                    End Try

                    Try
                        modProveedor = darParametros.GetString(52).Trim
                    Catch ex As Exception
                        modProveedor = ""
                    End Try

                    Try
                        modCorEle = darParametros.GetString(53).Trim
                    Catch ex As Exception
                        modCorEle = ""
                    End Try

                    Try
                        mNumLoc = darParametros.GetString(54).Trim
                    Catch ex As Exception
                        mNumLoc = "000"
                    End Try
                    ' modNumLoc mirrors mNumLoc, so it also receives "000" when column 54 cannot
                    ' be read.
                    modNumLoc = mNumLoc

                    Try
                        mNomLoc = darParametros.GetString(55).Trim
                    Catch ex As Exception
                        mNomLoc = ""
                    End Try


                    Try
                        mUrl = darParametros.GetString(56).Trim
                    Catch ex As Exception
                        mUrl = ""
                    End Try
                    ' modPathUrl mirrors mUrl and gets the empty string when column 56 cannot be
                    ' read.
                    modPathUrl = mUrl

                    Try
                        ' Column 63 is read out of sequence, between columns 56 and 57.
                        mSvrRed = darParametros.GetString(63).Trim
                    Catch ex As Exception
                        mSvrRed = ""
                    End Try

                    Try
                        mCarp = darParametros.GetString(57).Trim
                    Catch ex As Exception
                        mCarp = "0"
                    End Try

                    Try
                        modIva = darParametros.GetString(58).Trim
                    Catch ex As Exception
                        modIva = "0"
                    End Try

                    Try
                        modDecIva = darParametros.GetDecimal(59)
                    Catch ex As Exception
                        modDecIva = 0.0
                    End Try

                    Try
                        mNumPac = darParametros.GetInt32(60)
                    Catch ex As Exception
                        mNumPac = 0
                    End Try

                    Try
                        mUsuPac = darParametros.GetString(61)
                    Catch ex As Exception
                        mUsuPac = ""
                    End Try

                    Try
                        mPswPac = darParametros.GetString(62)
                    Catch ex As Exception
                        mPswPac = ""
                    End Try

                    Try
                        mTabIva = darParametros.GetString(64)
                    Catch ex As Exception
                        mTabIva = ""
                    End Try

                    Try
                        mDomExe = darParametros.GetString(65).Trim
                    Catch ex As Exception
                        mDomExe = ""
                    End Try

                    Try
                        mNumExe = darParametros.GetString(66).Trim
                    Catch ex As Exception
                        mNumExe = ""
                    End Try

                    Try
                        mColExe = darParametros.GetString(67).Trim
                    Catch ex As Exception
                        mColExe = ""
                    End Try

                    Try
                        mExpEn = darParametros.GetString(68).Trim
                    Catch ex As Exception
                        mExpEn = ""
                    End Try

                    ' Leer_CiudadE's results are taken from modCiu, modEdo and modPai after the
                    ' call. The current values are saved first so the main city, state and country
                    ' survive that lookup.
                    strCiuA = modCiu
                    strEdoA = modEdo
                    strPaiA = modPai
                    Try
                        ' The key for this second lookup comes from column 68 (mExpEn), not from
                        ' column 33.
                        strCveCiu = mExpEn
                        Leer_CiudadE()
                        ' The three values Leer_CiudadE leaves in the shared fields are copied to
                        ' their own fields. On an exception all three are cleared instead.
                        mCiuExe = modCiu
                        mEdoExe = modEdo
                        mPaiExe = modPai
                    Catch ex As Exception
                        strCveCiu = ""
                        mCiuExe = ""
                        mEdoExe = ""
                        mPaiExe = ""
                    End Try
                    ' The restore sits outside the Try, so it runs whether or not Leer_CiudadE
                    ' succeeded. modCiu therefore ends holding column 46 again.
                    modCiu = strCiuA
                    modEdo = strEdoA
                    modPai = strPaiA

                    Try
                        mCpExe = darParametros.GetString(69).Trim
                    Catch ex As Exception
                        mCpExe = ""
                    End Try

                    Try
                        mMunExe = darParametros.GetString(70).Trim
                    Catch ex As Exception
                        mMunExe = ""
                    End Try

                    Try
                        ' Columns 71 to 73 are skipped. The read resumes at 74.
                        mRegFis = darParametros.GetString(74).Trim
                    Catch ex As Exception
                        mRegFis = ""
                    End Try

                    Try
                        mForPag = darParametros.GetString(75).Trim
                    Catch ex As Exception
                        mForPag = ""
                    End Try

                    Try
                        mMetPag = darParametros.GetString(76).Trim
                    Catch ex As Exception
                        mMetPag = ""
                    End Try

                    Try
                        ' CStr formats the decimal with the current culture, so 17.5 may become
                        ' "17.5" or "17,5". On failure the text is "1".
                        modTca = CStr(darParametros.GetDecimal(77))
                    Catch ex As Exception
                        modTca = CStr(1)
                    End Try

                    Try
                        ' CInt rounds half to even, so a stored 2.5 gives 2 and 3.5 gives 4. A
                        ' value outside the Integer range throws and falls back to 1.
                        mUltCli = CInt(darParametros.GetDecimal(78))
                    Catch ex As Exception
                        mUltCli = 1
                    End Try

                    Try
                        ' An integer column read with GetInt32. Its default is 3.
                        mTab = darParametros.GetInt32(83)
                    Catch ex As Exception
                        mTab = 3
                    End Try

                    Try
                        mCar = darParametros.GetString(84)
                    Catch ex As Exception
                        mCar = ""
                    End Try

                    Try
                        moddecIsrResico = darParametros.GetDecimal(106)
                    Catch ex As Exception
                        ' Decimal(125, 0, 0, False, 2) has a scale of 2, so it is 125 / 100 =
                        ' 1.25.
                        moddecIsrResico = New Decimal(125, 0, 0, False, 2)
                    End Try

                    ' Reached only after every field above has been assigned, from the row or from
                    ' its default.
                    bolExisteRegistro = True
                End If

            End If

        Catch ex As Exception
            ' Errors from opening the connection or running the query are only shown to the user
            ' and are not rethrown. The caller learns of the failure only through
            ' bolExisteRegistro staying False.
            MessageBox.Show(ex.Message.ToString)

        Finally
            ' Runs on success and on failure. It releases the command and adapter, closes the
            ' reader, then closes and disposes the connection, which leaves cnnBDRFC ready for the
            ' next call.
            cmdParametros.Dispose()
            dapParametros.Dispose()
            darParametros.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

#End Region

End Class
