' Loads the program's configuration from the RfcParametros row with key "0001" into module and
' form fields, then loads the sales CxC settings from RfcParametrosCxC. Leer_Parametros opens the
' form's shared connection and reads each column by ordinal inside its own Try, so a null, missing
' or mistyped column falls back to a fixed default and the rest of the row still loads. Some
' values feed later lookups (Leer_Ciudad, Leer_CiudadE, Leer_BancoSat) and combo box selections.
' The character flags in mVecRfc choose the sales paths and decide whether the CxC table is read.
' Any other failure is shown to the user and logged, and the Finally block releases the command,
' adapter, reader and connection.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.ServiceModel.Channels
Imports CydaVik.ModuleCargaCfd4_0
Imports CrystalDecisions.Windows.Forms
Imports ZXing.QrCode.Internal
Imports System.Xml.Serialization
Imports System.Text
Imports System.Runtime.CompilerServices
Imports CydaVik.Contpaq1Comercial
Imports System.Management
Imports itextsharp.text.pdf
Imports itextsharp.text
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports ZXing.Aztec.Internal
Imports System.Web.Services

Partial Public Class FrmRfc_MenuPrincipal
    Inherits System.Windows.Forms.Form

#Region "Carga el FORM"
    ''' <summary>
    ''' Columns are read by position, not by name, so the column order of RfcParametros must match
    ''' these ordinals; adding or moving a column shifts every value after it.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            ' Starts as False and becomes True only after the whole row has been read, so callers
            ' can tell a missing row or an aborted read from a successful load.
            bolExisteRegistro = False
            ' The short timeout makes an unreachable server fail after about five seconds; the
            ' exception goes to the outer Catch, so nothing below runs and the defaults are never
            ' applied.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()
            strParametros = "SELECT * FROM RfcParametros " & _
                            "WHERE RfcParametros_ClaveParametros = " & PreparaStr("0001")
            cmdParametros = New SqlCommand(strParametros, cnnBDRFC)
            dapParametros.SelectCommand = New SqlCommand(strParametros, cnnBDRFC)
            ' The reader runs on the form-level cnnBDRFC connection; it stays open until the
            ' Finally block closes it, after the CxC block has used its own connection.
            darParametros = cmdParametros.ExecuteReader
            If darParametros.HasRows Then
                ' Only the first matching row is read; any further rows with the same key are
                ' ignored.
                If darParametros.Read Then
                    ' Each field follows the same pattern: GetString or GetInt32 throws on a
                    ' DBNull value, a wrong column type or an ordinal past the field count, and
                    ' the inline Catch assigns the default shown.
                    Try : modTipoSistema = darParametros.GetString(1) : Catch ex As Exception : modTipoSistema = "0" : End Try
                    Try : modMesOpe = darParametros.GetString(4).ToString : Catch ex As Exception : modMesOpe = "01" : End Try
                    Try : modAnoOpe = darParametros.GetString(5).ToString : Catch ex As Exception : modAnoOpe = "2010" : End Try
                    Try : modVersionFactura = darParametros.GetString(6).Trim : Catch ex As Exception : modVersionFactura = "000" : End Try
                    Try : modVersionFacturaKio = darParametros.GetString(87).Trim : Catch ex As Exception : modVersionFacturaKio = "000" : End Try
                    ' The column is read as an integer but kept as text, so a stored 5 becomes
                    ' "5".
                    Try : modRegPorFactura = darParametros.GetInt32(7).ToString : Catch ex As Exception : modRegPorFactura = "5" : End Try
                    Try : modStatusFacturacion = darParametros.GetString(8) : Catch ex As Exception : modStatusFacturacion = "0" : End Try
                    Try : modClaveFacManual = darParametros.GetString(9).Trim : Catch ex As Exception : modClaveFacManual = "0001" : End Try
                    Try : modExhibeFactura = darParametros.GetString(10) : Catch ex As Exception : modExhibeFactura = "1" : End Try
                    Try : modIvaIncluido = darParametros.GetString(11) : Catch ex As Exception : modIvaIncluido = "1" : End Try
                    ' modIvaInc starts as a copy of the general setting; per the note it may later
                    ' differ for each invoice according to the customer.
                    modIvaInc = modIvaIncluido ' para cada factura es diferente según el cliente
                    Try : modFechaFac = darParametros.GetString(12) : Catch ex As Exception : modFechaFac = "1" : End Try
                    Try : modPrecioUni = darParametros.GetString(13) : Catch ex As Exception : modPrecioUni = "1" : End Try
                    Try : moddecIsrRet = darParametros.GetDecimal(14) : Catch ex As Exception : moddecIsrRet = 10 : End Try
                    Try : moddecIvaRet = darParametros.GetDecimal(15) : Catch ex As Exception : moddecIvaRet = 6.667D : End Try
                    Try : modPropIncl = darParametros.GetString(16) : Catch ex As Exception : modPropIncl = "1" : End Try
                    Try : modSinIva = darParametros.GetString(17) : Catch ex As Exception : modSinIva = "1" : End Try
                    modSinIva = "1"
                    Try : modSumPro = darParametros.GetString(18) : Catch ex As Exception : modSumPro = "0" : End Try
                    ' parámetros de CONT
                    Try : mAcBan = darParametros.GetString(19).Trim : Catch ex As Exception : mAcBan = "" : End Try
                    Try : mAcIva = darParametros.GetString(20).Trim : Catch ex As Exception : mAcIva = "" : End Try
                    Try : mAcIng = darParametros.GetString(21).Trim : Catch ex As Exception : mAcIng = "" : End Try
                    ' registro federal de contribuyentes
                    Try : mFeSer = darParametros.GetString(22).Trim : Catch ex As Exception : mFeSer = "" : End Try
                    Try : mFeRutSel = darParametros.GetString(23).Trim : Catch ex As Exception : mFeRutSel = "" : End Try
                    Try : mFeSelPsw = darParametros.GetString(24).Trim : Catch ex As Exception : mFeSelPsw = "" : End Try
                    Try : mFeRutCer = darParametros.GetString(25).Trim : Catch ex As Exception : mFeRutCer = "" : End Try
                    Try : mFeNumCer = darParametros.GetString(26).Trim : Catch ex As Exception : mFeNumCer = "" : End Try
                    Try : mFeCadCer = darParametros.GetString(27).Trim : Catch ex As Exception : mFeCadCer = "" : End Try
                    Try : mFeNumApr = darParametros.GetString(28).Trim : Catch ex As Exception : mFeNumApr = "" : End Try
                    Try : mFeAnoApr = darParametros.GetString(29).Trim : Catch ex As Exception : mFeAnoApr = "" : End Try
                    ' datos de la empresa para el comprobante fiscal
                    Try : modNum = darParametros.GetString(30).Trim : Catch ex As Exception : modNum = "" : End Try
                    Try : modCodPos = darParametros.GetString(31).Trim : Catch ex As Exception : modCodPos = "" : End Try
                    Try : modMun = darParametros.GetString(32).Trim : Catch ex As Exception : modMun = "" : End Try
                    ' Leer_Ciudad is called with strCveCiu and modCveCiu already set. If the read
                    ' or the call throws, the city, state and country fields are cleared together.
                    Try
                        strCveCiu = darParametros.GetString(33).Trim
                        modCveCiu = strCveCiu
                        Leer_Ciudad()
                    Catch ex As Exception
                        strCveCiu = ""
                        modCiu = ""
                        modEdo = ""
                        modPai = ""
                    End Try
                    ' parámetros para el email
                    Try : mSvrSmtp = darParametros.GetString(34).Trim : Catch ex As Exception : mSvrSmtp = "smtp.live.com" : End Try
                    Try : mCveSmtp = darParametros.GetString(35).Trim : Catch ex As Exception : mCveSmtp = "" : End Try
                    Try : mSegSmtp = darParametros.GetString(36).Trim : Catch ex As Exception : mSegSmtp = "0" : End Try
                    Try : mPtoSmtp = darParametros.GetString(37).Trim : Catch ex As Exception : mPtoSmtp = "587" : End Try
                    Try : mDeEmi = darParametros.GetString(38).Trim : Catch ex As Exception : mDeEmi = "" : End Try
                    Try : mPswEmi = darParametros.GetString(39).Trim : Catch ex As Exception : mPswEmi = "" : End Try
                    Try : mAsuEmi = darParametros.GetString(40).Trim : Catch ex As Exception : mAsuEmi = "" : End Try
                    Try : mMsgEmi = darParametros.GetString(41).Trim : Catch ex As Exception : mMsgEmi = "" : End Try
                    Try : mCopia = darParametros.GetString(42).Trim : Catch ex As Exception : mCopia = "" : End Try
                    ' mVecRfc is a string of one-character flags read by position: 24, 43, 53 and
                    ' 75 are used below.
                    Try
                        mVecRfc = darParametros.GetString(43).Trim
                    Catch ex As Exception
                        ' The fallback is 100 "0" characters, so every flag position used here
                        ' exists and reads as off.
                        mVecRfc = StrDup(100, "0")
                    End Try
                    Try
                        ' The Mid statement replaces character 43 in place. If the stored string
                        ' is shorter than 43 characters it throws, and the empty Catch leaves the
                        ' string unchanged.
                        Mid(mVecRfc, 43, 1) = "1" ' Siempre es versión 4.0
                    Catch
                    End Try
                    ' The label is set whether or not the flag could be written.
                    lblVersion.Text = "Cfdi 4.0"
                    ' datos del domicilio donde se emite la factura
                    Try : modDom = darParametros.GetString(44).Trim : Catch ex As Exception : modDom = "" : End Try
                    Try : modCol = darParametros.GetString(45).Trim : Catch ex As Exception : modCol = "" : End Try
                    ' This overwrites the modCiu value that the Leer_Ciudad call above may have
                    ' left.
                    Try : modCiu = darParametros.GetString(46).Trim : Catch ex As Exception : modCiu = "" : End Try
                    Try : modRfc = darParametros.GetString(47).Trim : Catch ex As Exception : modRfc = "" : End Try
                    Try : mLugExp = darParametros.GetString(48) : Catch ex As Exception : mLugExp = "" : End Try
                    ' mLugExp keeps the value untrimmed, unlike most text columns, and mLugExp2
                    ' starts as an identical copy.
                    mLugExp2 = mLugExp
                    ' parámetros gen para facturas y notas
                    Try : modInteres = darParametros.GetDecimal(49) : Catch ex As Exception : modInteres = 0 : End Try
                    Try : modintDigFac = darParametros.GetInt32(50) : Catch ex As Exception : modintDigFac = 0 : End Try
                    Try : modMensaje = darParametros.GetString(51).Trim : Catch ex As Exception : modMensaje = "" : End Try
                    Try : modProveedor = darParametros.GetString(52).Trim : Catch ex As Exception : modProveedor = "" : End Try
                    Try : modCorEle = darParametros.GetString(53).Trim : Catch ex As Exception : modCorEle = "" : End Try
                    'numero de tiendas en Linea
                    Try : mNumLoc = darParametros.GetString(54).Trim : Catch ex As Exception : mNumLoc = "000" : End Try
                    modNumLoc = mNumLoc
                    Try : mNomLoc = darParametros.GetString(55).Trim : Catch ex As Exception : mNomLoc = "" : End Try
                    Try : mUrl = darParametros.GetString(56).Trim : Catch ex As Exception : mUrl = "" : End Try
                    modPathUrl = mUrl
                    Try : mSvrRed = darParametros.GetString(63).Trim : Catch ex As Exception : mSvrRed = "" : End Try
                    Try : mCarp = darParametros.GetString(57).Trim : Catch ex As Exception : mCarp = "0" : End Try
                    Try : modIva = darParametros.GetString(58).Trim : Catch ex As Exception : modIva = "0" : End Try
                    Try : modDecIva = darParametros.GetDecimal(59) : Catch ex As Exception : modDecIva = 0 : End Try
                    Try : mNumPac = darParametros.GetInt32(60) : Catch ex As Exception : mNumPac = 0 : End Try
                    mNumPac = 0
                    ' With mNumPac at 0 this resolves to the first case. A value outside 0 to 2
                    ' would leave mNomPac unchanged.
                    Select Case mNumPac
                        Case 0 : mNomPac = "Solución Factible"
                        Case 1 : mNomPac = "Buzón Fiscal"
                        Case 2 : mNomPac = "Edicom"
                    End Select
                    Try : mUsuPac = darParametros.GetString(61) : Catch ex As Exception : mUsuPac = "" : End Try
                    Try : mPswPac = darParametros.GetString(62) : Catch ex As Exception : mPswPac = "" : End Try
                    Try : mSvrRed = darParametros.GetString(63).Trim : Catch ex As Exception : mSvrRed = "" : End Try
                    Try : mTabIva = darParametros.GetString(64) : Catch ex As Exception : mTabIva = "" : End Try
                    ' Domicilio y datos de Exportacion
                    Try : mDomExe = darParametros.GetString(65).Trim : Catch ex As Exception : mDomExe = "" : End Try
                    Try : mNumExe = darParametros.GetString(66).Trim : Catch ex As Exception : mNumExe = "" : End Try
                    Try : mColExe = darParametros.GetString(67).Trim : Catch ex As Exception : mColExe = "" : End Try
                    Try : mExpEn = darParametros.GetString(68).Trim : Catch ex As Exception : mExpEn = "" : End Try
                    ' modCiu, modEdo and modPai hold the issuer's city data at this point. They
                    ' are saved first because the lookup below reuses the same fields.
                    strCiuA = modCiu
                    strEdoA = modEdo
                    strPaiA = modPai
                    ' Leer_CiudadE runs with strCveCiu set to the export city key, and the three
                    ' shared fields it leaves behind are copied into the Exe fields. On any
                    ' exception the Exe fields are cleared instead.
                    Try ' improviso las variables de ciudad
                        strCveCiu = mExpEn
                        Leer_CiudadE()
                        mCiuExe = modCiu
                        mEdoExe = modEdo
                        mPaiExe = modPai
                    Catch
                        strCveCiu = ""
                        mCiuExe = ""
                        mEdoExe = ""
                        mPaiExe = ""
                    End Try
                    ' Restoring the saved values means the export lookup never replaces the
                    ' issuer's city, state or country.
                    modCiu = strCiuA
                    modEdo = strEdoA
                    modPai = strPaiA
                    Try : mCpExe = darParametros.GetString(69).Trim : Catch ex As Exception : mCpExe = "" : End Try
                    Try : mMunExe = darParametros.GetString(70).Trim : Catch ex As Exception : mMunExe = "" : End Try
                    ' An index outside the combo's items throws ArgumentOutOfRangeException, and a
                    ' null column throws as well. Either way the first item is selected instead.
                    Try : cmbRegFis.SelectedIndex = darParametros.GetInt32(71) : Catch ex As Exception : cmbRegFis.SelectedIndex = 0 : End Try
                    ' The first three characters of the selected item are kept as the code, and
                    ' the full text as the name. For an item "ABC Name", mRegFisEmp is "ABC".
                    mRegFisEmp = Mid(CStr(cmbRegFis.SelectedItem), 1, 3)
                    mRegFisEmpNom = CStr(cmbRegFis.SelectedItem)
                    Try : cmbForPag.SelectedIndex = darParametros.GetInt32(72) : Catch ex As Exception : cmbForPag.SelectedIndex = 0 : End Try
                    Try : cmbMetPag.SelectedIndex = darParametros.GetInt32(73) : Catch ex As Exception : cmbMetPag.SelectedIndex = 0 : End Try
                    Try : mRegFis = darParametros.GetString(74).Trim : Catch ex As Exception : mRegFis = "" : End Try
                    Try : mForPag = darParametros.GetString(75).Trim : Catch ex As Exception : mForPag = "" : End Try
                    Try : mMetPag = darParametros.GetString(76).Trim : Catch ex As Exception : mMetPag = "" : End Try
                    ' The default exchange rate is 1, and mTipCam always starts equal to modTca.
                    Try : modTca = darParametros.GetDecimal(77) : Catch ex As Exception : modTca = 1 : End Try
                    mTipCam = modTca
                    Try : mUltCli = darParametros.GetInt32(78) : Catch ex As Exception : mUltCli = 1 : End Try
                    ' Mid$ returns an empty string when position 24 lies past the end of mVecRfc,
                    ' so a short flag string gives "0" here rather than an error.
                    If Mid$(mVecRfc, 24, 1) = "1" Then
                        mstrImpNot = "1"
                    Else
                        mstrImpNot = "0"
                    End If
                    ' A null or missing date defaults to today's date, with no time part.
                    Try : datFecAnt = darParametros.GetDateTime(82) : Catch ex As Exception : datFecAnt = Today.Date : End Try
                    Try : mTab = darParametros.GetInt32(83) : Catch ex As Exception : mTab = 3 : End Try
                    Try : mCar = darParametros.GetString(84) : Catch ex As Exception : mCar = "" : End Try
                    Try : mEmisor = darParametros.GetString(85) : Catch ex As Exception : mEmisor = "" : End Try
                    Try : mEmisor2 = darParametros.GetString(86).Trim : Catch ex As Exception : mEmisor2 = "" : End Try
                    Try : modVersionFacturaKio = darParametros.GetString(87).Trim : Catch ex As Exception : modVersionFacturaKio = "000" : End Try
                    ' Configuracion del RFC generador del PAC
                    Try : mRfcPac = darParametros.GetString(95).Trim : Catch ex As Exception : mRfcPac = "" : End Try
                    Try : mImpNota = darParametros.GetString(96).Trim : Catch ex As Exception : mImpNota = "" : End Try
                    Try : mintDias = darParametros.GetInt32(97) : Catch ex As Exception : mintDias = 29 : End Try
                    Try : mdecIsh = darParametros.GetDecimal(98) : Catch ex As Exception : mdecIsh = 3 : End Try
                    Try : mInsSku = darParametros.GetString(99).Trim : Catch ex As Exception : mInsSku = "" : End Try
                    ' Flag 53 chooses between the two sets of sales paths (the Pdv variants when
                    ' it is "1"), and mCarp chooses the Std or Res pair within that set. Any mCarp
                    ' value other than "0" or "1" leaves modPathVenta and modPathVenta2 as they
                    ' were.
                    If Mid$(mVecRfc, 53, 1) = "1" Then
                        Select Case mCarp
                            Case "0" : modPathVenta = modPathVentaStdPdv : modPathVenta2 = modPathVentaStd2Pdv
                            Case "1" : modPathVenta = modPathVentaResPdv : modPathVenta2 = modPathVentaRes2Pdv
                        End Select
                    Else
                        Select Case mCarp
                            Case "0" : modPathVenta = modPathVentaStd : modPathVenta2 = modPathVentaStd2
                            Case "1" : modPathVenta = modPathVentaRes : modPathVenta2 = modPathVentaRes2
                        End Select
                    End If
                    Try : mRfcEmp = darParametros.GetString(101).Trim : Catch ex As Exception : mRfcEmp = "" : End Try
                    Try : mBcoEmp = darParametros.GetString(103).Trim : Catch ex As Exception : mBcoEmp = "" : End Try
                    Try : mCtaEmp = darParametros.GetString(104).Trim : Catch ex As Exception : mCtaEmp = "" : End Try
                    ' The company account is also used as the receiving bank account.
                    mCtaBcoRec = mCtaEmp
                    Try : mCveBcoSat = darParametros.GetString(105).Trim : Catch ex As Exception : mCveBcoSat = "" : End Try
                    ' Leer_BancoSat is called even when the bank key failed to read, in which case
                    ' mCveBcoSat is an empty string.
                    Leer_BancoSat()
                    Try : moddecIsrResico = darParametros.GetDecimal(106) : Catch ex As Exception : moddecIsrResico = 1.25D : End Try
                    ' When the column cannot be read the zone is -1, not 0.
                    Try : mZonaHoraria = darParametros.GetInt32(107) : Catch ex As Exception : mZonaHoraria = -1 : End Try
                    ' This line is reached only when a row existed and every step above ran
                    ' without an unhandled exception.
                    bolExisteRegistro = True
                End If
            End If
            ' Leemos los parámetros de las ventas
            RevisaBdRfc_ParametrosCxC(False)
            ' Flag 75 decides whether the CxC row is read. When the flag is off or mVecRfc is too
            ' short, the fixed values in the Else branch are used.
            If Mid$(mVecRfc, 75, 1) = "1" Then
                Dim strParametrosCxC As String = "SELECT * FROM RfcParametrosCxC " & _
                                    "WHERE RfcParametrosCxC_ClaveParametros = " & PreparaStr(strPrm)
                ' This Using declares a separate local connection that hides the form field of the
                ' same name. It is closed and disposed at End Using, while the field connection
                ' from the first query is still open.
                Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                    Using cmdParametrosCxC As New SqlCommand(strParametrosCxC, cnnBDRFC)
                        cnnBDRFC.Open()
                        Using darParametrosCxC As SqlDataReader = cmdParametrosCxC.ExecuteReader()
                            ' If no CxC row matches, the three CxC fields keep whatever values
                            ' they held before this call.
                            If darParametrosCxC.HasRows Then
                                If darParametrosCxC.Read Then
                                    Try : mCxCTip = darParametrosCxC.GetString(1) : Catch ex As Exception : mCxCTip = "010" : End Try
                                    Try : mCxCTipDes = darParametrosCxC.GetString(2) : Catch ex As Exception : mCxCTipDes = "ABONO" : End Try
                                    Try : mCxCTipNat = darParametrosCxC.GetString(3) : Catch ex As Exception : mCxCTipNat = "1" : End Try
                                End If
                            End If
                        End Using
                    End Using
                End Using
            Else
                ' These are the same values that the per-column fallbacks above assign when the
                ' CxC table is not read.
                mCxCTip = "010"
                mCxCTipDes = "ABONO"
                mCxCTipNat = "1"
            End If
        Catch E As Exception
            ' This catches failures outside the per-column Try blocks, such as the connection, the
            ' queries or the follow-up lookups. The message is shown and written to the log, and
            ' bolExisteRegistro keeps the value it had at that point.
            MessageBox.Show(E.Message.ToString)
            Grabar_Bitacoras("Error en Leer_Parametros - " + E.Message, 0)
        Finally
            If cmdParametros IsNot Nothing Then cmdParametros.Dispose()
            dapParametros.Dispose()

            ' The reader is closed before the connection, since an open reader holds the
            ' connection busy.
            If darParametros IsNot Nothing Then darParametros.Close()

            ' Close and Dispose run even when Open failed, which releases the form-level
            ' connection at the end of every call.
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
#End Region

End Class
