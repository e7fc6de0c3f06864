' Signs, checks and stamps a CFDI 4.0 payment receipt held in the form's shared CFDICompleto
' document. remueveBlancos40 strips empty attributes but keeps the three that
' FirmaCFDIComplementoPagos40 fills. That method builds the cadena original through the
' xsltCadenaoriginal stylesheet, signs it with the issuer certificate and writes the seal.
' ValidaCFDIComplementoPagos40 rebuilds the same string to verify that seal, and TimbraCFDI40
' sends whatever CFDICompleto holds at call time to the stamping web service, copying the reply
' into form fields. Outcomes are reported through okValida, validSchema, bolTimbrar and a Boolean
' return rather than exceptions, and the remaining members test connectivity and fill combo boxes.
Imports System.Data.SqlClient
Imports System
Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Net
Imports System.Xml.Linq
Imports SF_ConectorWS_TypeLib
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class frmRfc_RecElePago
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the sealing certificate from certificadoSello with claveCertSello and writes
    ''' NoCertificado and Certificado into the Comprobante element. It then builds the cadena
    ''' original, signs it, writes the Base64 result to Sello and saves CFDINoTimbrado.xml under
    ''' mPathCfdRe. Any exception outside the inner signing block, including a missing Comprobante
    ''' element or attribute, sets okValida to False and skips the save; the Exportable flag lets
    ''' the inner block export the private key parameters.
    ''' </summary>
    Public Sub FirmaCFDIComplementoPagos40()
        Try
            ''XmlDocument con CFDI completo
            ''Certificado de sello digital del emisor que ampara al CFDI
            ''Clave Privada del Certificado del emisor 
            ''CFDI completo sin nodo de Addenda
            ''Clave Privada del Certificado del emisor debe ser la correcta
            ''Creacion del certificado en vase a la ruta y Clave Privada
            Dim cert_Selloaux As X509Certificate2 = New X509Certificate2(certificadoSello, claveCertSello, X509KeyStorageFlags.Exportable)
            Dim certNumber As String
            Dim strNoCertificado As String = ""
            Dim i As Short
            Dim Certificado As String
            Dim sCadenaOriginal As String
            ''Cadena Original del CFDI segun el SAT
            ''Firmado del CFDI
            ''Conversion a Base64String de la Firma del CFDI
            certNumber = cert_Selloaux.GetSerialNumberString
            ' Keeps the characters at zero-based indexes 1, 3, 5 and so on, the second hex digit
            ' of each serial byte; a serial string "3031" yields "01". When the length is even, i
            ' reaching Length is even, so Chars is never called past the end.
            For i = 1 To certNumber.Length

                If i Mod 2 = 1 Then
                    strNoCertificado = strNoCertificado + certNumber.Chars(i)
                End If
            Next

            'Seteo de valor NoCertificado
            CFDICompleto.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0).Attributes.GetNamedItem("NoCertificado").Value = strNoCertificado
            ' Certificado(base64Binary) : El certificado de sello digital que ampara al comprobante, expresado en base 64.
            ''leer Certificado
            Certificado = Convert.ToBase64String(cert_Selloaux.Export(X509ContentType.Cert))
            ' The condition is the constant 1, which converts to True, so Certificado is always
            ' written.
            If 1 Then
                'Seteo del valor Certificado
                CFDICompleto.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0).Attributes.GetNamedItem("Certificado").Value = Certificado
            End If
            ' The document is serialized to memory so the stylesheet reads it, including the two
            ' attributes just set, through an XPathDocument.
            Dim fsco As New MemoryStream
            Dim txtw As New XmlTextWriter(fsco, UTF8withoutBOM)
            CFDICompleto.Save(txtw)

            Dim fstCadenao As New System.IO.MemoryStream
            Dim txtwCadeanao As New Xml.XmlTextWriter(fstCadenao, UTF8withoutBOM)

            Dim transform As New XslCompiledTransform()
            transform.Load(xsltCadenaoriginal)

            ' Save leaves the stream positioned at its end, so it is rewound before the
            ' XPathDocument reads it.
            fsco.Position = 0

            Dim xPathDoc As New XPathDocument(fsco)

            ' The transform output is the cadena original, written into fstCadenao.
            transform.Transform(xPathDoc, txtwCadeanao)

            ''Create Signature
            Dim sha As New SHA1CryptoServiceProvider
            Dim strSello As String = ""

            fstCadenao.Position = 0
            Dim SelladoRSA As RSACryptoServiceProvider = cert_Selloaux.PrivateKey
            ''Firma del CFDI en cadena de texto
            ''Conversión de la Firma al tipo Base64String
            sCadenaOriginal = System.Text.Encoding.UTF8.GetString(fstCadenao.ToArray())
            ' The writer escapes reserved characters in the text it emits, so these replacements
            ' turn the five entity references back into literal characters. The string that is
            ' signed therefore matches the one ValidaCFDIComplementoPagos40 rebuilds the same way.
            sCadenaOriginal = Replace(sCadenaOriginal, "&amp;", "&")
            sCadenaOriginal = Replace(sCadenaOriginal, "&lt;", "<")
            sCadenaOriginal = Replace(sCadenaOriginal, "&gt;", ">")
            sCadenaOriginal = Replace(sCadenaOriginal, "&quot;", """")
            sCadenaOriginal = Replace(sCadenaOriginal, "&apos;", "'")
            fstCadenao = New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(sCadenaOriginal))
            ' This SHA-1 signature stays in strSello only if the SHA-256 block below fails.
            strSello = Convert.ToBase64String(SelladoRSA.SignData(fstCadenao.ToArray(), sha))

            Dim Cadena_ToFirma As String
            Dim Cert_ToFirma As RSACryptoServiceProvider
            Dim Ds_Firmados As Byte()

            ' The private key parameters are copied into a new provider and the UTF-8 bytes of the
            ' cadena original are signed with SHA-256. On success strSello and mFeSelDig both get
            ' that Base64 signature; an exception here is swallowed, so mFeSelDig keeps its
            ' previous value.
            Try
                Dim RSA_Key_Bytes As String
                RSA_Key_Bytes = String.Empty

                Cert_ToFirma = cert_Selloaux.PrivateKey
                Dim rsaCryptoServiceProvider As RSACryptoServiceProvider = New RSACryptoServiceProvider()
                rsaCryptoServiceProvider.ImportParameters(Cert_ToFirma.ExportParameters(True))

                Dim bytes__1 As Byte() = Encoding.UTF8.GetBytes(sCadenaOriginal)
                'Firmando la cadena original
                Dim signedBytes As Byte() = rsaCryptoServiceProvider.SignData(bytes__1, "SHA256")
                'Se regresa a Base64
                RSA_Key_Bytes = Convert.ToBase64String(signedBytes)

                strSello = RSA_Key_Bytes
                mFeSelDig = strSello
            Catch ex As Exception

            End Try

            'Seteo de valor Sello
            CFDICompleto.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0).Attributes.GetNamedItem("Sello").Value = strSello
            ' okValida is set before the save, so a failing save still ends in the Catch and
            ' resets it to False.
            okValida = True
            CFDICompleto.Save(mPathCfdRe + "CFDINoTimbrado.xml")
        Catch ex As Exception
            okValida = False
        End Try
    End Sub


    ''' <summary>
    ''' Rechecks the seal in CFDICompleto. Returns False at once when the Certificado attribute is
    ''' not valid Base64 or not a certificate. Otherwise each check below can only clear flEstado,
    ''' so all of them run and the result is True only when none failed.
    ''' </summary>
    Public Function ValidaCFDIComplementoPagos40() As Boolean
        '' Firma Incorrecta por un tema de cerificado
        Dim strFirmaSerieNoCertificadoSAT As String
        Dim NoCertificadoSAT As String
        Dim Certificado As X509Certificate2
        Dim NoCertificado As String
        Dim strFirmaCertificadoSAT As String
        Dim i As Short
        Dim min As XmlAttributeCollection
        Dim flEstado As Boolean
        flEstado = True
        Dim bAux As Boolean
        Dim fsaux As New MemoryStream
        Dim txtaux As New XmlTextWriter(fsaux, UTF8withoutBOM)
        ' Serialized up front so the stylesheet reads the document as it stands now.
        CFDICompleto.Save(txtaux)
        ''Ruta Certificado en formato Base64String
        'Lectura de Atributo
        min = CFDICompleto.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0).Attributes
        'Certificado(base64Binary) : El certificado de sello digital que ampara al comprobante, expresado en base 64.
        ''Conversion del certificado
        Try
            Certificado = New System.Security.Cryptography.X509Certificates.X509Certificate2(System.Convert.FromBase64String(min("Certificado").Value))
        Catch ex As Exception
            Return False
        End Try

        ''llave Privada
        If Certificado.HasPrivateKey() Then
            flEstado = False
        End If
        ''Validación sobre el No. Serie del Certificado
        ''Obtención del No. Serie del Certificado
        strFirmaSerieNoCertificadoSAT = ""
        NoCertificadoSAT = Certificado.GetSerialNumberString()
        ' Same odd-index digit extraction as in FirmaCFDIComplementoPagos40, so a document signed
        ' there matches its NoCertificado.
        For i = 1 To NoCertificadoSAT.Length
            If i Mod 2 = 1 Then
                strFirmaSerieNoCertificadoSAT = strFirmaSerieNoCertificadoSAT + NoCertificadoSAT.Chars(i)
            End If
        Next
        ''Validación de No. Certificado
        If (strFirmaSerieNoCertificadoSAT = min("NoCertificado").Value) Then

        Else
            flEstado = False
        End If
        ''si se le quita esto marca que siempre esta firmado como buena firma
        ''Cadena Original del CFDI
        Dim fstCadenao As New System.IO.MemoryStream
        Dim txtwCadeanao As New Xml.XmlTextWriter(fstCadenao, UTF8withoutBOM)
        Dim transform As New XslCompiledTransform()
        transform.Load(xsltCadenaoriginal)
        fsaux.Position = 0
        Dim xPathDoc As New XPathDocument(fsaux)
        transform.Transform(xPathDoc, txtwCadeanao)
        Dim sha As New SHA1CryptoServiceProvider
        fstCadenao.Position = 0
        'CambioSat
        strFirmaCertificadoSAT = System.Text.Encoding.UTF8.GetString(fstCadenao.ToArray())
        ' Unescaped exactly as in FirmaCFDIComplementoPagos40; any difference changes the bytes
        ' and verification fails.
        strFirmaCertificadoSAT = Replace(strFirmaCertificadoSAT, "&amp;", "&")
        strFirmaCertificadoSAT = Replace(strFirmaCertificadoSAT, "&lt;", "<")
        strFirmaCertificadoSAT = Replace(strFirmaCertificadoSAT, "&gt;", ">")
        strFirmaCertificadoSAT = Replace(strFirmaCertificadoSAT, "&quot;", """")
        strFirmaCertificadoSAT = Replace(strFirmaCertificadoSAT, "&apos;", "'")
        ''Cadena Original del CFDI
        fstCadenao = New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(strFirmaCertificadoSAT))
        Try
            Dim Cadena_ToFirma As String
            Dim Cert_ToFirma As RSACryptoServiceProvider
            Dim Ds_Firmados As Byte()
            'Creacion del certificado
            Dim cert_SelloAux As New X509Certificate2(certificadoSello, claveCertSello, X509KeyStorageFlags.Exportable)
            Cert_ToFirma = cert_SelloAux.PrivateKey
            Dim rsaCryptoServiceProvider As RSACryptoServiceProvider = New RSACryptoServiceProvider()
            rsaCryptoServiceProvider.ImportParameters(Cert_ToFirma.ExportParameters(True))
            ' These bytes are verified with the public key of the certificate embedded in the
            ' document, not the local file. The SHA-256 check of the rebuilt cadena original is
            ' compared against the Base64 Sello attribute.
            Dim bytes__1 As Byte() = Encoding.UTF8.GetBytes(strFirmaCertificadoSAT)
            'Firmando la cadena original
            Dim signedBytes As Byte() = rsaCryptoServiceProvider.SignData(bytes__1, "SHA256")
            'Se regresa a Base64
            Dim RSA_Key_Bytes As String = Convert.ToBase64String(signedBytes)
            'validando el Sello del documento con la llave publica de su Certificado
            Dim verificado As Boolean = CType(Certificado.PublicKey.Key, RSACryptoServiceProvider).VerifyData(bytes__1, "SHA256", Convert.FromBase64String(min("Sello").Value))
            'Verificar contra la clave publica que se apegue a la firma
            If Not verificado Then
                flEstado = False
            End If
        Catch ex As Exception
            flEstado = False
        End Try

        Return (flEstado)
    End Function


    ''' <summary>
    ''' Both severities fall through the Select, so any schema error or warning sets validSchema to
    ''' False; it is never set back to True here.
    ''' </summary>
    Public Sub ValidationEventHandler(ByVal sender As Object, ByVal e As System.Xml.Schema.ValidationEventArgs)
        Select Case e.Severity
            Case XmlSeverityType.[Error]
                Exit Select
            Case XmlSeverityType.Warning
                Exit Select
        End Select
        validSchema = False
    End Sub

    ''' <summary>
    ''' Saves CFDICompleto as CFDINoTimbrado.xml and passes that path, with the PAC certificate, its
    ''' key and mStaFac, to the stamping service. Success needs the first status element to be 200
    ''' and the second to be 200 or 307. Then the QR, UUID, seal, cadena original, stamp date and
    ''' certificate are copied to form fields and bolTimbrar becomes True; any other status or any
    ''' exception leaves bolTimbrar False.
    ''' </summary>
    Public Sub TimbraCFDI40()
        Dim WS As New SF_ConectorWS_TypeLib.Timbrar
        Dim respuesta As String
        Try

            CFDICompleto.Save(mPathCfdRe + "CFDINoTimbrado.xml")
            respuesta = WS.timbrarCFDI(CertificadoPac, ClaveCertPac, mPathCfdRe + "CFDINoTimbrado.xml", mStaFac)

            ' The raw reply is kept in strMsgError before parsing, so it is available even when
            ' LoadXml fails.
            strMsgError = respuesta.ToString

            CFDITimbrado.LoadXml(respuesta)
            CFDITimbrado.PreserveWhitespace = False
            ' The full reply is saved as respuestaCFDISF.xml before any status check.
            CFDITimbrado.Save(mPathCfdRe & "respuestaCFDISF.xml")
            intStatus = 0
            ' InnerText is compared with an Integer, so VB converts the text to a number;
            ' non-numeric text throws into the outer Catch and gives bolTimbrar False.
            If CFDITimbrado.GetElementsByTagName("status")(0).InnerText = 200 Then ''intStatus Principal del timbrado
                If CFDITimbrado.GetElementsByTagName("status")(1).InnerText = 200 Or CFDITimbrado.GetElementsByTagName("status")(1).InnerText = 307 Then
                    Try
                        ' intStatus records which of the two accepted codes came back, 200 or 307.
                        intStatus = CFDITimbrado.GetElementsByTagName("status")(1).InnerText
                    Catch ex As Exception
                        intStatus = 0
                    End Try
                    Dim barcodeReader As ZXing.BarcodeReader = New ZXing.BarcodeReader
                    Try
                        Dim qrArray As Byte()
                        Dim imgQR As System.Drawing.Image
                        Dim pathQR As String
                        ' The QRCode element holds a Base64 image; it is written as QRcfdi.jpg and
                        ' then decoded with ZXing, so mQrcode holds the text encoded in the QR.
                        qrArray = Convert.FromBase64String(CFDITimbrado.GetElementsByTagName("QRCode")(0).InnerText)
                        Dim ms As New System.IO.MemoryStream(qrArray, 0, qrArray.Length)
                        imgQR = System.Drawing.Image.FromStream(ms)
                        pathQR = mPathCfdRe & "QRcfdi.jpg"
                        Using fsQr As New FileStream(pathQR, FileMode.Create)
                            imgQR.Save(fsQr, System.Drawing.Imaging.ImageFormat.Jpeg)
                        End Using

                        Dim bytQR As Byte()
                        bytQR = Convert.FromBase64String(CFDITimbrado.GetElementsByTagName("QRCode")(0).InnerText)
                        Dim ms2 As New System.IO.MemoryStream(bytQR, 0, bytQR.Length)
                        Dim arrArchivos(1) As String
                        Dim bm As New System.Drawing.Bitmap(ms2)
                        Dim lectura As Object = barcodeReader.Decode(bm)
                        mQrcode = lectura.ToString

                    Catch ex As Exception
                        ' strMsgTim and mMet leave this block with the values they had before it.
                        Dim met As Integer
                        Dim msgTim As String = strMsgTim
                        strMsgTim = ex.Message.ToString
                        strMsgTim = msgTim
                        met = mMet
                        mMet = 2
                        mMet = met
                        ' Second attempt: decodes the QR text from the same image, deletes any
                        ' saved QRcfdi.jpg and regenerates a 200 by 200 QR image with margin 1
                        ' from that text. Failures here are ignored and stamping continues.
                        Try
                            Dim bytQR2 As Byte()
                            bytQR2 = Convert.FromBase64String(CFDITimbrado.GetElementsByTagName("QRCode")(0).InnerText)
                            Dim ms5 As New System.IO.MemoryStream(bytQR2, 0, bytQR2.Length)
                            Dim arrArchivos2(1) As String
                            Dim barcodeReader2 As ZXing.BarcodeReader = New ZXing.BarcodeReader
                            Dim bm4 As System.Drawing.Bitmap = New Bitmap(ms5)
                            Dim lectura2 As Object = barcodeReader.Decode(bm4)
                            mQrcode = lectura2.ToString


                            Try
                                If System.IO.File.Exists(mPathCfdRe & "QRcfdi.jpg") Then
                                    System.IO.File.Delete(mPathCfdRe & "QRcfdi.jpg")
                                End If
                            Catch ex2 As Exception
                            End Try


                            Dim barcodeWriter As ZXing.BarcodeWriter = New ZXing.BarcodeWriter
                            barcodeWriter.Format = ZXing.BarcodeFormat.QR_CODE
                            barcodeWriter.Options.Height = 200
                            barcodeWriter.Options.Width = 200
                            barcodeWriter.Options.Margin = 1
                            Dim bm3 As System.Drawing.Bitmap = barcodeWriter.Write(mQrcode)
                            Using fsQr As New FileStream(mPathCfdRe & "QRcfdi.jpg", FileMode.Create)
                                bm3.Save(fsQr, System.Drawing.Imaging.ImageFormat.Jpeg)
                            End Using
                        Catch ex2 As Exception
                        End Try
                    End Try
                    ' Each lookup takes the first matching element; a missing one throws into the
                    ' outer Catch, leaving bolTimbrar False even after a success status.
                    mUuid = CFDITimbrado.GetElementsByTagName("UUID")(0).InnerText
                    mSelloSat = CFDITimbrado.GetElementsByTagName("SelloSAT")(0).InnerText
                    mFeCadOri = CFDITimbrado.GetElementsByTagName("CadenaOriginal")(0).InnerText
                    mCadOriCerSat = mFeCadOri
                    mFecCert = CFDITimbrado.GetElementsByTagName("FechaTimbrado")(0).InnerText
                    mCertSat = CFDITimbrado.GetElementsByTagName("CertificadoSAT")(0).InnerText
                    bolTimbrar = True
                    ' The CFDI element's text is the stamped document, so CFDITimbrado is replaced
                    ' by it and saved as CFDITimbrado.xml; the reply fields above must be read
                    ' before this.
                    CFDITimbrado.LoadXml(CFDITimbrado.GetElementsByTagName("CFDI")(0).InnerText)
                    CFDITimbrado.Save(mPathCfdRe & "CFDITimbrado.xml")
                Else
                    bolTimbrar = False
                End If
            Else
                bolTimbrar = False
            End If
        Catch ex As Exception
            bolTimbrar = False
        End Try
    End Sub

    ''' <summary>
    ''' Copies CFDICompleto into an XDocument, drops empty attributes, loads it back and inserts a
    ''' version 1.0, UTF-8 declaration before the root. Sello, NoCertificado and Certificado are
    ''' kept even when empty because FirmaCFDIComplementoPagos40 sets them through GetNamedItem,
    ''' which returns nothing for an absent attribute.
    ''' </summary>
    Public Sub remueveBlancos40()
        Dim xDoc As XDocument = XDocument.Load(CFDICompleto.CreateNavigator().ReadSubtree)
        Dim xmlDc As XmlElement
        Dim el As XElement = xDoc.Root
        el = RemoveAllemptys40(xDoc.Root, True)
        CFDICompleto.Load(el.CreateReader())
        Dim xmlDeclaration As XmlDeclaration = CFDICompleto.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
        xmlDc = CFDICompleto.DocumentElement
        CFDICompleto.InsertBefore(xmlDeclaration, xmlDc)
        CFDICompleto.PreserveWhitespace = False
    End Sub
    ''' <summary>
    ''' Removes attributes whose value is the empty string, sparing SELLO, NOCERTIFICADO and
    ''' CERTIFICADO case-insensitively. With includeChildNodes True it calls itself once for each
    ''' descendant at every depth with the default False, so each element is visited exactly once.
    ''' </summary>
    Private Function RemoveAllemptys40(ByVal el As XElement, Optional ByVal includeChildNodes As Boolean = False) As XElement
        Dim att = el.LastAttribute
        Dim prevAttr
        While att IsNot Nothing ''giro revision de los atributos para eliminar los que esten vacios
            ' The previous attribute is read before any removal, because a removed attribute is
            ' detached and no longer leads to its siblings.
            prevAttr = att.PreviousAttribute
            If att.Value = "" Then
                If att.Name.ToString.ToUpper = "SELLO" OrElse att.Name.ToString.ToUpper = "NOCERTIFICADO" OrElse att.Name.ToString.ToUpper = "CERTIFICADO" Then
                Else
                    att.Remove()
                End If
            End If
            att = prevAttr
        End While
        If includeChildNodes Then
            For Each ele As XElement In el.Descendants
                RemoveAllemptys40(ele)
            Next
        End If
        Return el
    End Function

    ''' <summary>
    ''' Requests a fixed public web address and returns True if any response arrives. Any exception,
    ''' including a timeout or an HTTP error status, shows the full exception text in a message box
    ''' and returns False.
    ''' </summary>
    Public Function IsConnectionAvailable() As Boolean

        Dim objUrl As New System.Uri("http://www.google.com/")
        ' Setup WebRequest 
        Dim objWebReq As System.Net.WebRequest
        objWebReq = System.Net.WebRequest.Create(objUrl)
        Dim objResp As System.Net.WebResponse
        Try

            ' Get Response 
            objResp = objWebReq.GetResponse
            ' Closing the response releases its connection.
            objResp.Close()
            objWebReq = Nothing
            IsConnectionAvailable = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            objWebReq = Nothing
            IsConnectionAvailable = False
        End Try

    End Function


    ''' <summary>
    ''' Fills the payment form and tax regime combo boxes with entries that begin with their catalog
    ''' code, then calls CargarZonasHorarias. cmbForPag is appended to without clearing, while
    ''' cmbRegFis is cleared first, so a second call duplicates only the payment form list.
    ''' </summary>
    Private Sub Carga_Combos()
        cmbForPag.Items.Add("01 Efectivo")
        cmbForPag.Items.Add("02 Cheque nominativo")
        cmbForPag.Items.Add("03 Transferencia electrónica de fondos")
        cmbForPag.Items.Add("04 Tarjeta de crédito")
        cmbForPag.Items.Add("05 Monedero electrónico")
        cmbForPag.Items.Add("06 Dinero electrónico")
        cmbForPag.Items.Add("08 Vales de despensa")
        cmbForPag.Items.Add("12 Dación en pago")
        cmbForPag.Items.Add("13 Pago por subrogación")
        cmbForPag.Items.Add("14 Pago por consignación")
        cmbForPag.Items.Add("15 Condonación")
        cmbForPag.Items.Add("17 Compensación")
        cmbForPag.Items.Add("23 Novación")
        cmbForPag.Items.Add("24 Confusión")
        cmbForPag.Items.Add("25 Remisión de deuda")
        cmbForPag.Items.Add("26 Prescripción o caducidad")
        cmbForPag.Items.Add("27 A satisfacción del acreedor")
        cmbForPag.Items.Add("28 Tarjeta de débito")
        cmbForPag.Items.Add("29 Tarjeta de servicios")
        cmbForPag.Items.Add("30 Aplicacion de anticipos")


        cmbRegFis.Items.Clear()
        cmbRegFis.Items.Add("601 General de Ley Personas Morales")
        cmbRegFis.Items.Add("603 Personas Morales con Fines no Lucrativos")
        cmbRegFis.Items.Add("605 Sueldos y Salarios e Ingresos Asimilables a Salarios")
        cmbRegFis.Items.Add("606 Arrendamiento")
        cmbRegFis.Items.Add("607 Régimen de Enajenacion o Adquisición de Bienes")
        cmbRegFis.Items.Add("608 Demás ingresos")
        cmbRegFis.Items.Add("609 Consolidación")
        cmbRegFis.Items.Add("610 Residentes en el Extranjero sin Establecimiento Permanente en México")
        cmbRegFis.Items.Add("611 Ingresos por Dividendos (socios y accionistas)")
        cmbRegFis.Items.Add("612 Personas Físicas con Actividades Empresariales y Profesionales")
        cmbRegFis.Items.Add("614 Ingresos por intereses")
        cmbRegFis.Items.Add("615 Régimen de los ingresos por obtencion de premios")
        cmbRegFis.Items.Add("616 Sin obligaciones fiscales")
        cmbRegFis.Items.Add("620 Sociedades Cooperativas de Producción que optan por diferir sus ingresos")
        cmbRegFis.Items.Add("621 Incorporación Fiscal")
        cmbRegFis.Items.Add("622 Actividades Agrícolas, Ganaderas, Silvícolas y Pequeras")
        cmbRegFis.Items.Add("623 Opcional para Grupos de Sociedades")
        cmbRegFis.Items.Add("624 Coordinados")
        cmbRegFis.Items.Add("625 Régimen de las Actividades Empresariales con ingresos a través de Plataformas Tecnológicas")
        cmbRegFis.Items.Add("626 Régimen Simplificado de Confianza")

        cmbRegFis.Visible = True
        CargarZonasHorarias()
    End Sub

End Class
