' Loads the invoicing configuration row from the database into shared fields, maps a
' payment-method description to a two-digit code, queues an outgoing invoice e-mail record, sets
' up the progress bar, and attaches an image's bytes to each invoice row for printing. The
' procedures communicate only through form and module fields, not parameters or return values.
' Leer_Parametros2 fills mAsuEmi, which Grabar_Mail later puts into the subject. Leer_Parametros2
' also copies mMetPagDes into txtMetPag, so Asignar_mMetPagDes has to run before it for the text
' box to match mMetPag.
Imports System.IO
Imports ZXing
Imports ZXing.Common
Partial Public Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form


#Region "DECLARACIONES"

    'Grid
    'Grabar

    'Grabar mail
    'Barra Progreso

#End Region

#Region "PROCEDIMIENTOS"


    Private Sub Grabar_Mail()

        ' The "yyyyMMdd" format gives an eight-digit string with year, month and day, so stored
        ' dates sort the same way as text.
        strFechaG = Format(Today.Date, "yyyyMMdd").ToString

        ' mFec and mAsuEmi are joined with no separator between them. mAsuEmi is loaded from
        ' column 40 in Leer_Parametros2, so that procedure must run first or this part of the
        ' subject is blank.
        strAsunto = mFac & " " & mFec & mAsuEmi

        ' The VALUES list is positional, so its order must match RfcEnv's columns: date, the
        ' literal "K", client key, client name, trimmed e-mail, subject, message. Every value goes
        ' through PreparaStr before being concatenated into the SQL text.
        strFacturas = "INSERT INTO RfcEnv VALUES (" & PreparaStr(strFechaG) & "," & PreparaStr("K") & "," &
        PreparaStr(mCliCve) & "," & PreparaStr(mCliNom) & "," &
        PreparaStr(strEmail1.Trim) & "," & PreparaStr(strAsunto) & "," & PreparaStr(strMensaje) & ")"

        ' The command is set on the adapter, but the statement actually runs through
        ' Actualiza_Datos, which receives the same text in strDatos below.
        dapFacturas.InsertCommand = New SqlClient.SqlCommand(strFacturas, cnnBDRFC)

        strDatos = strFacturas
        Call Actualiza_Datos()

    End Sub

    ''' <summary>
    ''' intMax must be set before this call. With Minimum 0 and Step 1, the bar needs intMax single
    ''' steps to fill. For example, intMax = 20 takes 20 steps.
    ''' </summary>
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub

    ''' <summary>
    ''' Reads the RfcParametros row whose key equals strPrm and spreads its columns into many shared
    ''' fields. Columns are read by ordinal from SELECT *, so adding or reordering table columns
    ''' shifts every value that follows. Ordinals are not all contiguous (for example 52–57 are
    ''' never read, and 87 is read early). Each field has its own Try with a default, so a NULL or a
    ''' column of the wrong type falls back to that default instead of stopping the load.
    ''' </summary>
    Private Sub Leer_Parametros2()

        Try
            ' The flag is cleared first so that a missing row, or a failure in the connection or
            ' query, leaves it False. It becomes True only after every field below has been
            ' assigned.
            bolExisteRegistro = False

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strParametros = "SELECT * FROM " & "RfcParametros" & " WHERE " & "RfcParametros_ClaveParametros" & " = " & PreparaStr(strPrm)

            cmdParametros = New SqlClient.SqlCommand(strParametros, cnnBDRFC)
            dapParametros.SelectCommand = New SqlClient.SqlCommand(strParametros, cnnBDRFC)
            ' Only the first matching row is read. If the key is duplicated, the extra rows are
            ' ignored.
            darParametros = cmdParametros.ExecuteReader

            If darParametros.HasRows Then
                If darParametros.Read Then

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


                    '________________________________________________________________________ 

                    '              Asignacion de Parametros de Facturacion

                    '-------------------------------------------------------------------------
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
                        ' The column is read as Int32 but stored as text. If the read fails, the
                        ' default is the string "5".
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
                        moddecIsrRet = 10
                    End Try

                    Try
                        moddecIvaRet = darParametros.GetDecimal(15)
                    Catch ex As Exception
                        ' The fallback values are literal decimals: 10 for moddecIsrRet and 0.6667
                        ' for moddecIvaRet.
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
                    ' strFeSer gets a copy of the trimmed value, or "" if the read failed.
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

                    Try
                        strCveCiu = darParametros.GetString(33).Trim
                        modCveCiu = strCveCiu
                        Leer_CiudadCli()
                    Catch ex As Exception
                        strCveCiu = ""
                        modCiu = ""
                        modEdo = ""
                        modPai = ""
                    End Try
                    '__________________________________________________________________
                    '   Asignacion de Parametros de Envio de Facturas por Email
                    '------------------------------------------------------------------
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

                    '________________________________________________________________
                    '   Asignacion de Parametros de Accesos a WebServices
                    '----------------------------------------------------------------
                    Try
                        mVecRfc = darParametros.GetString(43).Trim
                    Catch ex As Exception
                        ' The fallback is a string of 100 "0" characters, so the Mid check below
                        ' still finds an eleventh character.
                        mVecRfc = StrDup(100, "0")
                    End Try

                    ' Mid is 1-based, so this tests the eleventh character. A stored value whose
                    ' eleventh character is "1" gives mStaFac = 0. The all-zero fallback gives
                    ' mStaFac = 1, as does any value shorter than 11 characters, because Mid then
                    ' returns "".
                    If Mid(mVecRfc, 11, 1) = "1" Then
                        mStaFac = 0
                    Else
                        mStaFac = 1
                    End If
                    '______________________________________________________________________
                    '           Asignacion de Parametros para la Impresion de Facturas
                    '----------------------------------------------------------------------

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

                    Try
                        modInteres = darParametros.GetDecimal(49)
                    Catch ex As Exception
                        modInteres = 0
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
                    '______________________________________________________________________
                    '   Asignacion de Parametros Fiscales
                    '----------------------------------------------------------------------

                    Try
                        ' Here the reads skip from column 51 to column 58.
                        modIva = darParametros.GetString(58).Trim
                    Catch ex As Exception
                        modIva = "0"
                    End Try

                    Try
                        modDecIva = darParametros.GetDecimal(59)
                    Catch ex As Exception
                        modDecIva = 0
                    End Try

                    Try
                        mRegFis = darParametros.GetString(74).Trim
                    Catch ex As Exception
                        mRegFis = ""
                    End Try
                    ' mRegFisEmp receives the same value as mRegFis, including "" when the read
                    ' fell back.
                    mRegFisEmp = mRegFis

                    Try
                        mForPag = darParametros.GetString(75).Trim
                    Catch ex As Exception
                        mForPag = ""
                    End Try

                    ' This is not a database read. It shows whatever mMetPagDes already holds,
                    ' normally the code set by Asignar_mMetPagDes.
                    txtMetPag.Text = mMetPagDes

                    Try
                        modTca = darParametros.GetDecimal(77)
                    Catch ex As Exception
                        modTca = 1
                    End Try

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

                    ' This line is reached only when a row was read. The per-field Try blocks
                    ' absorb every column error, so any row that is read ends with the flag True.
                    bolExisteRegistro = True

                End If
            End If

        Catch ex As Exception
            ' A failure outside the per-field blocks, such as an open or query error, is shown to
            ' the user and leaves bolExisteRegistro False.
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The command, adapter, reader and connection are released here whether the load
            ' succeeded or not. The connection is disposed as well as closed.
            cmdParametros.Dispose()
            dapParametros.Dispose()
            darParametros.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Turns the payment description in mMetPag into a two-digit code. Each description is accepted
    ''' in its accented form and its unaccented upper-case form. For example, "Tarjeta de Débito"
    ''' and "TARJETA DE DEBITO" both give "28".
    ''' </summary>
    Private Sub Asignar_mMetPagDes()
        Select Case mMetPag
            Case "Efectivo", "EFECTIVO"
                mMetPagDes = "01"
            Case "Tarjeta de Crédito", "TARJETA DE CREDITO"
                mMetPagDes = "04"
            Case "Tarjeta de Débito", "TARJETA DE DEBITO"
                mMetPagDes = "28"
            Case "Cheque nominativo", "CHEQUE NOMINATIVO"
                mMetPagDes = "02"
            Case "Transferencia electrónica de fondos", "TRANSFERENCIA ELECTRONICA DE FONDOS"
                mMetPagDes = "03"
            Case "Tarjeta de Servicio", "TARJETA DE SERVICIO"
                mMetPagDes = "29"
            ' "NO IDENTIFICADO" is grouped with the "Otros" spellings and gets the same code.
            Case "Otros", "OTROS", "NO IDENTIFICADO"
                mMetPagDes = "99"
            Case "Monedero electrónico", "MONEDERO ELECTRONICO"
                mMetPagDes = "05"
            Case "Dinero electrónico", "DINERO ELECTRONICO"
                mMetPagDes = "06"
            Case "Vales de despensa", "VALES DE DESPENSA"
                mMetPagDes = "08"
            ' Any text not listed, including an empty string, ends up with the same code as cash,
            ' "01".
            Case Else
                mMetPagDes = "01"
        End Select

    End Sub

    ''' <summary>
    ''' For each invoice row, reads an image file into a byte array and stores it in that row's
    ''' "aJpg" column. An error on one row is swallowed and the loop moves on to the next row.
    ''' </summary>
    Private Sub Cargar_Imagen()

        Dim blobData() As Byte
        cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC

        cnnBDRFCfactura.Open()

        ' The loop bound comes from davFactura's count, but rows are taken by index from
        ' dasFactura's "tblFactura" table. The two must have the same number of rows.
        For intI = 0 To davFactura.Count - 1
            Try
                dr1 = dasFactura.Tables("tblFactura").Rows(intI)
            Catch ex As Exception
            End Try

            Try
                ' The generated image at modPathBmp & modQrCodeBmp is used when it exists.
                ' Otherwise a fixed file on the current drive is used.
                If File.Exists(modPathBmp & modQrCodeBmp) Then
                    fs = New FileStream(modPathBmp & modQrCodeBmp, FileMode.Open)
                Else
                    ' The first two characters of CurDir give the drive. For example, a current
                    ' directory of "C:\App" gives "C:\SierraDocs\Imag\sierra1x.png".
                    fs = New FileStream(Mid(CurDir, 1, 2) & "\SierraDocs\Imag\sierra1x.png", FileMode.Open)
                End If

                br = New BinaryReader(fs)
                ReDim blobData(fs.Length)
                ' The file length is converted to Int32, so a file larger than Int32.MaxValue
                ' bytes throws here. That error is caught, and the row's image is left unset.
                blobData = br.ReadBytes(Convert.ToInt32(fs.Length))
                dr1("aJpg") = blobData
            Catch Ex As Exception
            Finally
                ' br and fs are fields shared across iterations. Closing them in Finally keeps
                ' each file handle from staying open into the next row's FileStream.
                If br IsNot Nothing Then br.Close()
                If fs IsNot Nothing Then fs.Close()
            End Try
        Next

        ' The connection opened at the start is closed and disposed once every row has been
        ' processed.
        cnnBDRFCfactura.Close()
        cnnBDRFCfactura.Dispose()

    End Sub

#End Region

End Class
