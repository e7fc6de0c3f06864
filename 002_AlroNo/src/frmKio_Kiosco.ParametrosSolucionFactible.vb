' Loads one configuration row from RfcParametros into shared fields, attaches an image to each
' invoice row, and runs the chain that builds, seals, validates, saves and stamps an invoice XML
' through the SF_ConectorWS_TypeLib connector. SolucionFactible depends on Leer_Parametros2 having
' run, because it takes the certificate path, the certificate password and the stamping flag
' mStaFac from fields filled there. SolucionFactible then calls graba_xlmSolFac to write the
' unstamped file and TimbraSf to send it. Outcomes come back through shared fields such as
' bolTimbrar, strMsgTim and strDocXml rather than through return values.
Imports System.Xml
Imports System.IO
Imports System.Data.SqlClient

Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

#End Region

#Region "Funciones y Rutinas"

    ''' <summary>
    ''' Reads the parameter row keyed "0001" and copies its columns into shared fields by ordinal
    ''' position. Because the query uses SELECT *, each ordinal depends on the table's column order,
    ''' so adding or reordering columns shifts every read below. Each column has its own Try, so a
    ''' null, mistyped or missing column only falls back to that field's default and does not stop
    ''' the other reads.
    ''' </summary>
    Private Sub Leer_Parametros2()

        Try

            ' Cleared first so that callers see False when the key has no row or when the
            ' connection or query fails.
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strParametros = "SELECT * FROM RfcParametros WHERE RfcParametros_ClaveParametros = " & PreparaStr("0001")
            cmdParametros = New SqlCommand(strParametros, cnnBDRFC)
            dapParametros.SelectCommand = New SqlCommand(strParametros, cnnBDRFC)
            darParametros = cmdParametros.ExecuteReader
            ' Only the first matching row is read. If several rows share the key, the rest are
            ' ignored.
            If darParametros.HasRows Then
                If darParametros.Read Then
                    Try
                        modTipoSistema = darParametros.GetString(1) 'Default 0=Pruebas 1=Produccion Normal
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
                        ' The integer column is stored as text, so a stored 5 becomes "5".
                        modRegPorFactura = darParametros.GetInt32(7).ToString  'Default  "5"
                    Catch ex As Exception
                        modRegPorFactura = "5"
                    End Try
                    Try
                        modStatusFacturacion = darParametros.GetString(8)  'Default  "0"
                    Catch ex As Exception
                        modStatusFacturacion = "0"
                    End Try
                    Try
                        modClaveFacManual = darParametros.GetString(9).Trim  'Default  "0001"
                    Catch ex As Exception
                        modClaveFacManual = "0001"
                    End Try
                    Try
                        modExhibeFactura = darParametros.GetString(10)  'Default  "1"
                    Catch ex As Exception
                        modExhibeFactura = "1"
                    End Try
                    Try
                        modIvaIncluido = darParametros.GetString(11)  'Default  "1"
                    Catch ex As Exception
                        modIvaIncluido = "1"
                    End Try
                    Try
                        modFechaFac = darParametros.GetString(12)  'Default  "1"
                    Catch ex As Exception
                        modFechaFac = "1"
                    End Try
                    Try
                        modPrecioUni = darParametros.GetString(13)  'Default  "1"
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
                        moddecIvaRet = 6.667D
                    End Try
                    Try
                        modPropIncl = darParametros.GetString(16)  'Default  "1"
                    Catch ex As Exception
                        modPropIncl = "1"
                    End Try
                    Try
                        modSinIva = darParametros.GetString(17)  'Default  "1"
                    Catch ex As Exception
                        modSinIva = "1"
                    End Try
                    modSinIva = "1"
                    Try
                        modSumPro = darParametros.GetString(18)  'Default  "0"
                    Catch ex As Exception
                        modSumPro = "0"
                    End Try
                    Try
                        mAcBan = darParametros.GetString(19).Trim  'Default  ""
                    Catch ex As Exception
                        mAcBan = ""
                    End Try
                    Try
                        mAcIng = darParametros.GetString(20).Trim  'Default  ""
                    Catch ex As Exception
                        mAcIng = ""
                    End Try
                    Try
                        mAcIva = darParametros.GetString(21).Trim  'Default  ""
                    Catch ex As Exception
                        mAcIva = ""
                    End Try
                    Try
                        mFeSer = darParametros.GetString(22).Trim  'Default  ""
                    Catch ex As Exception
                        mFeSer = ""
                    End Try
                    ' strFeSer mirrors mFeSer, including the empty default.
                    strFeSer = mFeSer
                    Try
                        mFeRutSel = darParametros.GetString(23).Trim  'Default  ""
                    Catch ex As Exception
                        mFeRutSel = ""
                    End Try
                    Try
                        mFeSelPsw = darParametros.GetString(24).Trim  'Default  ""
                    Catch ex As Exception
                        mFeSelPsw = ""
                    End Try
                    Try
                        mFeRutCer = darParametros.GetString(25).Trim  'Default  ""
                    Catch ex As Exception
                        mFeRutCer = ""
                    End Try
                    Try
                        mFeNumCer = darParametros.GetString(26).Trim  'Default  ""
                    Catch ex As Exception
                        mFeNumCer = ""
                    End Try
                    Try
                        mFeCadCer = darParametros.GetString(27).Trim  'Default  ""
                    Catch ex As Exception
                        mFeCadCer = ""
                    End Try
                    Try
                        mFeNumApr = darParametros.GetString(28).Trim  'Default  ""
                    Catch ex As Exception
                        mFeNumApr = ""
                    End Try
                    Try
                        mFeAnoApr = darParametros.GetString(29).Trim  'Default  ""
                    Catch ex As Exception
                        mFeAnoApr = ""
                    End Try
                    Try
                        modNum = darParametros.GetString(30).Trim  'Default  ""
                    Catch ex As Exception
                        modNum = ""
                    End Try
                    Try
                        modCodPos = darParametros.GetString(31).Trim  'Default  ""
                    Catch ex As Exception
                        modCodPos = ""
                    End Try
                    Try
                        modMun = darParametros.GetString(32).Trim  'Default  ""
                    Catch ex As Exception
                        modMun = ""
                    End Try
                    Try
                        ' The city key is stored before Leer_CiudadCli runs, so that routine can
                        ' use it. If anything here throws, the key and the city, state and country
                        ' fields are all cleared together.
                        strCveCiu = darParametros.GetString(33).Trim  'Default  ""
                        modCveCiu = strCveCiu
                        Leer_CiudadCli()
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
                        mCveSmtp = darParametros.GetString(35).Trim  'Default  ""
                    Catch ex As Exception
                        mCveSmtp = ""
                    End Try
                    Try
                        mSegSmtp = darParametros.GetString(36).Trim
                    Catch ex As Exception
                        mSegSmtp = "0"
                    End Try
                    Try
                        mPtoSmtp = darParametros.GetString(37).Trim  'Default  "587"
                    Catch ex As Exception
                        mPtoSmtp = "587"
                    End Try
                    Try
                        mDeEmi = darParametros.GetString(38).Trim  'Default  ""
                    Catch ex As Exception
                        mDeEmi = ""
                    End Try
                    Try
                        mPswEmi = darParametros.GetString(39).Trim  'Default  ""
                    Catch ex As Exception
                        mPswEmi = ""
                    End Try
                    Try
                        mAsuEmi = darParametros.GetString(40).Trim  'Default  ""
                    Catch ex As Exception
                        mAsuEmi = ""
                    End Try
                    Try
                        mMsgEmi = darParametros.GetString(41).Trim  'Default  ""
                    Catch ex As Exception
                        mMsgEmi = ""
                    End Try
                    Try
                        mCopia = darParametros.GetString(42).Trim  'Default  ""
                    Catch ex As Exception
                        mCopia = ""
                    End Try
                    ' When the column cannot be read, the flag string falls back to 100 "0"
                    ' characters.
                    Try
                        mVecRfc = darParametros.GetString(43).Trim
                    Catch ex As Exception
                        mVecRfc = StrDup(100, "0")
                    End Try
                    ' The 11th character of mVecRfc picks the stamping mode that TimbraSf passes
                    ' to the connector. For example, "0000000000100…" gives mStaFac = 0, while the
                    ' all-zero default gives 1. A string shorter than 11 characters makes Mid
                    ' return an empty string, which also gives 1.
                    If Mid(mVecRfc, 11, 1) = "1" Then
                        mStaFac = 0
                    Else
                        mStaFac = 1
                    End If
                    Try
                        modDom = darParametros.GetString(44).Trim  'Default  ""
                    Catch ex As Exception
                        modDom = ""
                    End Try
                    Try
                        modCol = darParametros.GetString(45).Trim  'Default  ""
                    Catch ex As Exception
                        modCol = ""
                    End Try
                    Try
                        ' This read replaces any modCiu value set during the city lookup above, so
                        ' modCiu always ends up holding column 46 or "".
                        modCiu = darParametros.GetString(46).Trim  'Default  ""
                    Catch ex As Exception
                        modCiu = ""
                    End Try
                    Try
                        modRfc = darParametros.GetString(47).Trim  'Default  ""
                    Catch ex As Exception
                        modRfc = ""
                    End Try
                    Try
                        mLugExp = darParametros.GetString(48) 'Default  ""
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
                        modMensaje = darParametros.GetString(51).Trim  'Default  ""
                    Catch ex As Exception
                        modMensaje = ""
                    End Try
                    Try
                        modDecIva = darParametros.GetDecimal(59)
                    Catch ex As Exception
                        modDecIva = 0
                    End Try
                    ' One IVA percentage is copied into three fields so that every code reading
                    ' any of them sees the same rate, which is 0 when the column cannot be read.
                    mPorcIva = modDecIva
                    decPorcIva = mPorcIva
                    modDecPorIva = mPorcIva
                    Try
                        mRegFis = darParametros.GetString(74).Trim  'Default  ""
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
                        modTca = darParametros.GetDecimal(77)  'Default  "1.00"
                    Catch ex As Exception
                        modTca = 1
                    End Try
                    Try
                        mUltCli = darParametros.GetInt32(78)  'Default  "1"
                    Catch ex As Exception
                        mUltCli = 1
                    End Try
                    Try
                        mTab = darParametros.GetInt32(83)  'Default  "3"
                    Catch ex As Exception
                        mTab = 3
                    End Try
                    Try
                        mCar = darParametros.GetString(84)  'Default  ""
                    Catch ex As Exception
                        mCar = ""
                    End Try
                    ' Reached whenever a row was read, because every column read before it catches
                    ' its own errors.
                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            ' Connection and query errors are shown to the user rather than rethrown, so the
            ' caller has to check bolExisteRegistro.
            MessageBox.Show(ex.Message.ToString())
        Finally
            ' Cleanup runs whether or not the read succeeded. The reader is closed before the
            ' connection it uses is closed and disposed.
            cmdParametros.Dispose()
            dapParametros.Dispose()
            If darParametros IsNot Nothing Then darParametros.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' For each invoice row, this reads an image file into a byte array and stores it in the row's
    ''' aJpg column. It uses the QR image at modPathBmp &amp; modQrCodeBmp when that file exists,
    ''' and otherwise a fixed PNG on the drive of the current directory. For example, with the
    ''' current directory on drive D the fallback path is "D:\SierraDocs\Imag\sierra1x.png". Errors
    ''' are swallowed row by row, so a missing file leaves that row's aJpg unchanged and the loop
    ''' continues.
    ''' </summary>
    Private Sub Cargar_Imagen()
        cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC
        cnnBDRFCfactura.Open()
        ' The loop bound comes from the view's Count, while each row is fetched from the
        ' underlying tblFactura table by the same index.
        For intI = 0 To davFactura.Count - 1
            Try
                dr1 = dasFactura.Tables("tblFactura").Rows(intI)
            Catch ex As Exception
            End Try
            Try
                If File.Exists(modPathBmp & modQrCodeBmp) Then
                    fs = New FileStream(modPathBmp & modQrCodeBmp, FileMode.Open)
                Else
                    fs = New FileStream(Mid(CurDir, 1, 2) & "\SierraDocs\Imag\sierra1x.png", FileMode.Open)
                End If
                br = New BinaryReader(fs)
                Dim bytImage(fs.Length) As Byte
                ' ReadBytes returns a new array holding the whole file, and that array is the one
                ' stored in the row.
                bytImage = br.ReadBytes(Convert.ToInt32(fs.Length))
                dr1("aJpg") = bytImage
            Catch ex As Exception
            Finally
                ' br and fs are shared fields, so they are closed here on every pass to release
                ' the file before the next row opens one.
                If br IsNot Nothing Then br.Close()
                If fs IsNot Nothing Then fs.Close()
            End Try
        Next
        cnnBDRFCfactura.Close()
        cnnBDRFCfactura.Dispose()
    End Sub

    ''' <summary>
    ''' Runs the stamping pipeline in order: Crea, remueveBlancos, Firma, Valida, graba_xlmSolFac
    ''' and TimbraSf. It stops quietly at the first failing step. bolTimbrar becomes True only
    ''' inside TimbraSf after a successful response, so any early exit leaves it False.
    ''' </summary>
    Private Sub SolucionFactible()

        ' The signing certificate is expected beside the .cer file with a .pfx extension. For
        ' example, "sello.cer" becomes "sello.pfx". Replace changes every ".cer" occurrence and
        ' matches case-sensitively.
        certificadoSello = Replace(mFeRutCer, ".cer", ".pfx")
        claveCertSello = mFeSelPsw
        CertificadoPac = mUsuPac.Trim
        ClaveCertPac = mPswPac.Trim

        ' The base XML, the original-chain XSLT and the CFDI 3.2 schema are all resolved under the
        ' same folder built from strPF, strDirSie and strDirCfdi.
        cfdiBase = strPF & strDirSie & strDirCfdi & "\cfdi-base32.xml"
        xsltCadenaoriginal = strPF & strDirSie & strDirCfdi & "\cadenaoriginal_3_2.xslt"
        esquemaCFDv3 = strPF & strDirSie & strDirCfdi & "\cfdv32.xsd"
        'Timbrado
        lstResult.Items.Clear()

        bolTimbrar = False

        ' A failure while building the XML is recorded only in bolErrTem. The exception message is
        ' not kept.
        Try
            Crea() 'Generando el xml
            bolErrTem = False
        Catch ex As Exception
            bolErrTem = True
        End Try


        If bolErrTem Then
            bolTimbrar = False
            Exit Sub
        End If


        ' Runs before Firma, so the sealing step receives the document with blanks already
        ' removed.
        remueveBlancos() 'remuevo blancos

        Try
            Firma() 'Sellando el xml
            bolErrTem = False
        Catch ex As Exception
            bolErrTem = True
        End Try


        If bolErrTem Then
            bolTimbrar = False
            Exit Sub
        End If

        Try
            ' The unstamped XML is written only when validation passes. TimbraSf is called only if
            ' that file actually exists, because graba_xlmSolFac catches its own save errors
            ' instead of throwing.
            If Valida() Then ' validando el xml
                'Aqui graba el xml del cfdi sin timbrar
                graba_xlmSolFac()

                If File.Exists(strDocXml) Then
                    TimbraSf()
                End If
            End If
        Catch ex As Exception
            ' Any exception from validation, saving or stamping ends up only as text in strMsgTim.
            strMsgTim = ex.Message.ToString
        End Try

    End Sub

    ''' <summary>
    ''' Asks Nombre_ArchivoXml for the target path in strDocXml, then saves the shared document
    ''' there. Success and failure are both reported in lstResult, and failure details also go to
    ''' strMsgTim.
    ''' </summary>
    Public Sub graba_xlmSolFac()
        Nombre_ArchivoXml()
        Try
            doc.PreserveWhitespace = False
            doc.Save(strDocXml)
            lstResult.Items.Add("OK Archivo " & strDocXml.ToString & " Creado con Exito!")
        Catch ex As Exception
            lstResult.Items.Add(ex)
            strMsgTim = ex.ToString
        End Try
    End Sub

    ''' <summary>
    ''' Sends the saved XML file to the connector, using the PAC user and password and the mStaFac
    ''' mode. On success it copies the stamp data into shared fields and runs the follow-up saves.
    ''' It returns the response text, with its wrapper tags removed, whether or not stamping
    ''' succeeded.
    ''' </summary>
    Public Function TimbraSf() As Object
        bolTimbrar = False
        Dim varTimbre As SF_ConectorWS_TypeLib.Timbrar
        varTimbre = New SF_ConectorWS_TypeLib.Timbrar
        Dim doc2 As New XmlDocument()
        Dim resTim As String
        resTim = varTimbre.timbrarCFDI(CertificadoPac, ClaveCertPac, strDocXml, mStaFac)
        Dim resultado As String
        Dim resultado2 As String

        resultado2 = resTim
        ' Both wrapper tags are removed, so the remaining text must have exactly one root element
        ' for LoadXml to parse it. Otherwise the parse error is stored in strMsgTim.
        resultado = resultado2.Replace("<CFDIResultadoCertificacion>", "")
        resTim = resultado.Replace("</CFDIResultadoCertificacion>", "")

        Try
            doc2.LoadXml(resTim)
            Try
                ' Success requires both of the first two status elements to read "200". And
                ' evaluates both sides, so a response with fewer than two status elements yields
                ' Nothing for index 1. The resulting exception is caught below and stored as the
                ' message.
                If doc2.GetElementsByTagName("status")(0).InnerText = "200" And doc2.GetElementsByTagName("status")(1).InnerText = "200" Then
                    mUuid = doc2.GetElementsByTagName("UUID")(0).InnerText
                    mSelloSat = doc2.GetElementsByTagName("SelloSAT")(0).InnerText
                    mFecCert = doc2.GetElementsByTagName("FechaTimbrado")(0).InnerText
                    ' The stamping date is parsed and rewritten as "yyyy-MM-ddTHH:mm:ss", with T
                    ' as a literal separator. Any fractional seconds in the original text are
                    ' dropped.
                    mFecCert = Format(CDate(mFecCert), "yyyy-MM-ddTHH:mm:ss").ToString
                    mCadOriCerSat = doc2.GetElementsByTagName("CadenaOriginal")(0).InnerText
                    mCertSat = doc2.GetElementsByTagName("CertificadoSAT")(0).InnerText
                    ' The CFDI element's text is kept in dllxml for graba_xlmSolFactTim, which
                    ' runs next.
                    dllxml = doc2.GetElementsByTagName("CFDI")(0).InnerText
                    graba_xlmSolFactTim()
                    ' If saving the stamped XML reports an error, the remaining steps are skipped
                    ' and bolTimbrar stays False.
                    If bolErrorTimbrar Then Exit Try
                    Leer_FechaSf()
                    ' bolTimbrar is set True only after both graba_xlmSolFactTim and Leer_FechaSf
                    ' finish without setting bolErrorTimbrar.
                    If bolErrorTimbrar = False Then
                        bolTimbrar = True
                    End If
                Else
                    ' On a non-200 result, the first two mensaje elements are joined with two
                    ' spaces to build the user-facing error.
                    strMsgTim = doc2.GetElementsByTagName("mensaje")(0).InnerText + "  " + doc2.GetElementsByTagName("mensaje")(1).InnerText
                End If
            Catch ex As Exception
                strMsgTim = ex.Message.ToString
            End Try
        Catch ex As Exception
            strMsgTim = ex.Message.ToString
        End Try

        Return resTim

    End Function


#End Region


End Class
