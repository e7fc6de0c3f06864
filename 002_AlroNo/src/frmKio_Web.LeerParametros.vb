' Reads the company's invoicing parameters for the key in strPrm from the RfcParametros table into
' module-level and form fields, and stores an image's bytes in each row of the invoice table.
' Leer_Parametros2 reads one row by column position and guards each field with its own Try, so a
' null, missing or mistyped column gets a default instead of stopping the load. When mBolCedisRfc
' is set, the series read from the table is replaced by the branch series, and the application
' ends if the branch has none. Cargar_Imagen fills the aJpg column of tblFactura for every
' position counted by davFactura. Both routines set strMsgLog before calling Grabar_ErrLog.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Text
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

#Region "Variables SQL"

#End Region

#Region "Variables generales"



#End Region

#Region "Leer Parametros"

    ''' <summary>
    ''' Fills the parameter fields and the fiscal combo boxes from the row whose
    ''' RfcParametros_ClaveParametros equals strPrm. bolExisteRegistro ends True only when that row
    ''' was found and read to the end.
    ''' </summary>
    Private Sub Leer_Parametros2()

        Try

            ' Starts False, so a missing row or an exception before the last field leaves it
            ' False.
            bolExisteRegistro = False

            ' The four combos get index 0 first, so they hold a defined selection even when no row
            ' exists or reading stops early; the later reads overwrite them.
            cmbRegFis.SelectedIndex = 0
            cmbMetPag.SelectedIndex = 0
            cmbForPag.SelectedIndex = 0
            cmbUsoCfdi.SelectedIndex = 0


            ' The connection is opened here and closed and disposed in Finally on every call.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            ' The key is passed as a parameter, so strPrm is sent as a value rather than joined
            ' into the SQL text.
            strParametros = "SELECT * FROM RfcParametros WHERE RfcParametros_ClaveParametros = @ClaveParametros"
            cmdParametros = New SqlCommand(strParametros, cnnBDRFC)
            cmdParametros.Parameters.AddWithValue("@ClaveParametros", strPrm)
            dapParametros.SelectCommand = New SqlCommand(strParametros, cnnBDRFC)
            dapParametros.SelectCommand.Parameters.AddWithValue("@ClaveParametros", strPrm)

            ' Columns are read by ordinal position in the SELECT * result, so the column order of
            ' RfcParametros must match the indexes below, such as 87 for modVersionFacturaKio and
            ' 107 for mZonaHoraria; a table with fewer columns makes those reads throw and take
            ' their defaults.
            darParametros = cmdParametros.ExecuteReader
            ' Only the first matching row is used; with no match, every parameter field except the
            ' combos keeps the value it had before this call.
            If darParametros.HasRows Then
                If darParametros.Read Then

                    ' Each field uses the same pattern: a typed Get call inside its own Try. A
                    ' DBNull value, a wrong column type or an out-of-range ordinal lands in the
                    ' Catch and assigns the listed default, so one bad column never stops the
                    ' others.
                    Try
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

                    ' Column 7 is read as an integer and kept as text, so a stored 12 becomes
                    ' "12"; if the read fails, the value is "5".
                    Try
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
                    ' strIvaInc copies modIvaIncluido after the default has been applied, so both
                    ' hold the same value here.
                    strIvaInc = modIvaIncluido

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


                    ' Both retention rates are Decimal columns; a null in either gives 10 or
                    ' 0.6667 respectively.
                    Try
                        moddecIsrRet = darParametros.GetDecimal(14)
                    Catch ex As Exception
                        moddecIsrRet = 10
                    End Try

                    Try
                        moddecIvaRet = darParametros.GetDecimal(15)
                    Catch ex As Exception
                        moddecIvaRet = 0.6667D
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
                    ' Whatever column 17 holds, modSinIva leaves this block as "1".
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
                    ' strFeSer copies the series read from the table; the branch lookup further
                    ' down changes only mFeSer.
                    strFeSer = mFeSer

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

                    ' modCveCiu already holds the key from column 33 when Leer_CiudadCli is
                    ' called. If the column read or the lookup throws, the city, state and country
                    ' fields are all cleared.
                    Try
                        strCveCiu = darParametros.GetString(33).Trim
                        modCveCiu = strCveCiu
                        Leer_CiudadCli()
                    Catch ex As Exception
                        ' modCiu is assigned again from column 46 further down, so the value
                        ' cleared here does not last.
                        strCveCiu = ""
                        modCiu = ""
                        modEdo = ""
                        modPai = ""
                    End Try


                    ' The SMTP server and port have non-empty defaults, while the account fields
                    ' default to empty strings.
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

                    ' If column 43 is null or missing, a string of 100 "0" characters is used
                    ' instead, so position 11 reads "0".
                    Try
                        mVecRfc = darParametros.GetString(43).Trim
                    Catch ex As Exception
                        mVecRfc = StrDup(100, "0")
                    End Try
                    ' Only character 11 of mVecRfc decides mStaFac: "1" gives 0, and anything else
                    ' gives 1. For example, "00000000001..." gives 0, the all-zero default gives
                    ' 1, and a string shorter than 11 characters makes Mid return nothing, which
                    ' also gives 1.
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

                    ' modInteres and modintDigFac default to zero when their columns are null or
                    ' of another type.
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
                        modIva = darParametros.GetString(58).Trim
                    Catch ex As Exception
                        modIva = "0"
                    End Try

                    Try
                        modDecIva = darParametros.GetDecimal(59)
                    Catch ex As Exception
                        modDecIva = 0
                    End Try
                    ' mPorcIva and modDecPorIva receive the same rate as modDecIva, including its
                    ' 0 default.
                    mPorcIva = modDecIva
                    modDecPorIva = modDecIva

                    ' The stored integers are used directly as list positions; a null, or an index
                    ' outside the combo's item range, throws and selects the first item instead.
                    Try
                        cmbRegFis.SelectedIndex = darParametros.GetInt32(71)
                    Catch ex As Exception
                        cmbRegFis.SelectedIndex = 0
                    End Try

                    Try
                        cmbForPag.SelectedIndex = darParametros.GetInt32(72)
                    Catch ex As Exception
                        cmbForPag.SelectedIndex = 0
                    End Try

                    Try
                        cmbMetPag.SelectedIndex = darParametros.GetInt32(73)
                    Catch ex As Exception
                        cmbMetPag.SelectedIndex = 0
                    End Try


                    Try
                        cmbRegFis.SelectedIndex = darParametros.GetInt32(71)
                    Catch ex As Exception
                        cmbRegFis.SelectedIndex = 0
                    End Try

                    Try
                        mRegFis = darParametros.GetString(74).Trim
                    Catch ex As Exception
                        mRegFis = ""
                    End Try
                    ' mRegFisEmp keeps its own copy of the regime code from column 74.
                    mRegFisEmp = mRegFis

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
                    ' Asignar_mMetPagDes runs only after mMetPag holds the column 76 value or its
                    ' empty default, and txtMetPag then shows the mMetPagDes it leaves. An
                    ' exception in either line skips to the outer Catch and leaves
                    ' bolExisteRegistro False.
                    Asignar_mMetPagDes()
                    txtMetPag.Text = mMetPagDes

                    Try
                        modTca = darParametros.GetDecimal(77)
                    Catch ex As Exception
                        modTca = 1
                    End Try

                    ' The integer columns 83, 97 and 107 fall back to 3, 29 and -1 when they
                    ' cannot be read.
                    Try
                        mTab = darParametros.GetInt32(83)
                    Catch ex As Exception
                        mTab = 3
                    End Try

                    Try
                        mCar = darParametros.GetString(84)
                    Catch ex As Exception
                        mCar = ""
                    End Try

                    ' The same index rule as the other combos applies: the stored integer is the
                    ' list position.
                    Try
                        cmbUsoCfdi.SelectedIndex = darParametros.GetInt32(90)
                    Catch ex As Exception
                        cmbUsoCfdi.SelectedIndex = 0
                    End Try

                    Try
                        mRfcPac = darParametros.GetString(95).Trim
                    Catch ex As Exception
                        mRfcPac = ""
                    End Try

                    Try
                        mintDias = darParametros.GetInt32(97)
                    Catch ex As Exception
                        mintDias = 29
                    End Try

                    Try
                        moddecIsrResico = darParametros.GetDecimal(106)
                    Catch ex As Exception
                        moddecIsrResico = 1.25D
                    End Try

                    Try
                        mZonaHoraria = darParametros.GetInt32(107)
                    Catch ex As Exception
                        mZonaHoraria = -1
                    End Try

                    ' Reached only when a row was read and every step above finished without an
                    ' uncaught exception.
                    bolExisteRegistro = True

                End If
            End If

            ' For a branch flagged by mBolCedisRfc, mFeSer and mStrInstPdv take the Serie and
            ' InstanciaPdv that LeerSerieDeSucursal returns for mStrRfcSuc. This block runs even
            ' when no parameter row was found.
            If mBolCedisRfc Then

                Dim objSucRFC As New DatosSucursal
                objSucRFC = LeerSerieDeSucursal(mStrRfcSuc)

                mFeSer = objSucRFC.Serie
                mStrInstPdv = objSucRFC.InstanciaPdv

                'Aqui se esta mandando un error, bloqueando el sistema si
                'es una sucursal sin serie
                If String.IsNullOrEmpty(mFeSer) Then
                    ' The message is shown only when mMet is not 1, but it is always added to
                    ' lstFacSemMsg and logged before the form closes.
                    strMsgLog = "Esta sucursal " & mStrRfcSuc & " no tiene una serie asignada, por favor capture su informacion en el modulo de Facturacion RFC"
                    If mMet <> 1 Then MsgBox(strMsgLog)
                    lstFacSemMsg.Add(strMsgLog)
                    Grabar_ErrLog()
                    ' End follows Me.Close and stops the whole application at once, so the Finally
                    ' cleanup below is not reached on this path.
                    Me.Close()
                    End
                End If
            End If


        Catch ex As Exception
            ' Any error not absorbed by a field guard ends up here. It is shown unless mMet is 1,
            ' then logged with the routine name as a prefix.
            If mMet <> 1 Then MessageBox.Show(ex.Message.ToString)
            strMsgLog = "Leer_Parametros2 - " & ex.Message
            Grabar_ErrLog()
        Finally
            ' The command is disposed only if it was created and the reader is closed only if it
            ' was opened; the connection is closed and disposed last.
            If cmdParametros IsNot Nothing Then cmdParametros.Dispose()
            dapParametros.Dispose()
            If darParametros IsNot Nothing Then darParametros.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

#End Region

#Region "Leer imagenes"

    ''' <summary>
    ''' Walks each position counted by davFactura, takes the same position from tblFactura in
    ''' dasFactura, and stores one image file's bytes in its aJpg column. The file is chosen and
    ''' read again for every row.
    ''' </summary>
    Private Sub Cargar_Imagen()

        ' If Open throws, the exception goes to the caller before any row is touched.
        cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC
        cnnBDRFCfactura.Open()

        ' With davFactura empty, the loop body never runs and no file is opened.
        For intI = 0 To (davFactura.Count - 1)

            Try
                ' Rows is indexed by the view's positions, so the loop relies on the table holding
                ' at least as many rows as the view exposes.
                dr1 = dasFactura.Tables("tblFactura").Rows(intI)

            Catch ex As Exception
            End Try

            Dim buffer() As Byte
            Try


                ' The QR image in modPathBmp is used when it exists. modPathBmp is joined without
                ' a separator, so it must end with one: "C:\Bmp\" gives "C:\Bmp\QRcfdi.jpg".
                If System.IO.File.Exists(modPathBmp & "QRcfdi.jpg") Then
                    fs = New System.IO.FileStream(modPathBmp & "QRcfdi.jpg", System.IO.FileMode.Open)
                Else
                    ' Otherwise the image comes from a fixed folder on the drive of the current
                    ' directory. Mid(CurDir, 1, 2) keeps the drive letter and colon, so a current
                    ' directory of "D:\Apps\Kio" reads "D:\SierraDocs\Imag\sierra1x.png".
                    fs = New System.IO.FileStream(Mid(CurDir, 1, 2) & "\SierraDocs\Imag\sierra1x.png", System.IO.FileMode.Open)
                End If

                br = New System.IO.BinaryReader(fs)
                ' ReadBytes returns an array sized to what it actually read, so buffer ends up
                ' holding exactly the file's bytes, for example 2048 for a 2048-byte file.
                buffer = New Byte(CInt(fs.Length)) {}
                buffer = br.ReadBytes(Convert.ToInt32((fs.Length)))

                ' If opening or reading fails, the Catch logs it, this row's aJpg stays unchanged,
                ' and the loop moves on to the next row.
                dr1.Item("aJpg") = buffer

            Catch ex As Exception
                ' strMsgLog is set first because Grabar_ErrLog is called right after it with no
                ' arguments.
                strMsgLog = "Cargar_Imagen - " & ex.Message
                Grabar_ErrLog()
            Finally
                ' Closing in Finally releases the file handle even after a read error, before the
                ' next row opens the same file again.
                If br IsNot Nothing Then br.Close()
                If fs IsNot Nothing Then fs.Close()
            End Try

        Next

        cnnBDRFCfactura.Close()
        cnnBDRFCfactura.Dispose()

    End Sub


#End Region


End Class
