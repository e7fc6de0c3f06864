' Prepares, seals and stamps a CFDI 4.0 invoice held in the shared CFDICompleto document, and
' fills the form's payment, regime and usage lists. Data moves through shared documents:
' remueveBlancos40 strips empty attributes but keeps Sello, NoCertificado and Certificado.
' FirmaCFDI40 fills those three from the certificate and from the signed XSLT output, then saves
' CFDINoTimbrado.xml. TimbraCFDI40 saves that file again, passes its path to Timbrar and unpacks
' the reply into CFDITimbrado and the m* fields. Failures are not thrown; they set flags such as
' okValida or bolTimbrar and are recorded through strMsgLog and Grabar_ErrLog. The remaining
' methods look up catalog descriptions in SQL views, write text files and test connectivity.
#Region "Imports"

Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports SF_ConectorWS_TypeLib
Imports System.Net.Mail
Imports System.Drawing.Imaging

#End Region

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

    'Variables para la base del SATCFDI

#End Region

#Region "Metodos"

    ''' <summary>
    ''' Converts each cardex line's unit price and extension from tax-included to tax-excluded
    ''' amounts, in place. A missing or non-numeric field becomes 0. With decPorcIva = 16, an
    ''' aExtension of 116 becomes 116 / 1.16 = 100, rounded to six decimals. When mResico is 1 the
    ''' values are written back unchanged, apart from the 0 substitution.
    ''' </summary>
    Private Sub Modificar_davcardex()
        For intJ = 0 To davCardex.Count - 1
            'unitario
            Try
                decUniX = davCardex(intJ).Item("aUnitario")
            Catch ex As Exception
                decUniX = 0
            End Try
            'extension o subtotal de la partida
            Try
                decSub = davCardex(intJ).Item("aExtension")
            Catch ex As Exception
                decSub = 0
            End Try
            If mResico <> 1 Then
                decUniX = decUniX / (1 + (decPorcIva / 100))
                decUniX = Math.Round(decUniX, 6)
                decSub = decSub / (1 + (decPorcIva / 100))
                decSub = Math.Round(decSub, 6)
            End If
            davCardex(intJ).Item("aUnitario") = decUniX
            davCardex(intJ).Item("aExtension") = decSub
        Next
    End Sub

    ''' <summary>
    ''' Needs the Comprobante element in the CFDI 4.0 namespace to already carry NoCertificado,
    ''' Certificado and Sello attributes, because setting Value on a missing attribute throws. The
    ''' outer handler then sets okValida to False and logs the message. On success the sealed
    ''' document is saved as CFDINoTimbrado.xml under mPathCfd.
    ''' </summary>
    Public Sub FirmaCFDI40()
        Try
            ' Exportable allows the private key parameters to be exported later, so the SHA-256
            ' block can copy them into a new provider.
            Dim certificado As New X509Certificate2(certificadoSello, claveCertSello, X509KeyStorageFlags.Exportable)

            'numero de certificado
            Dim FeChS As String = ""
            Dim FeNumCer As String = certificado.GetSerialNumberString
            Dim I As Int16

            ' Keeps the characters at odd positions of the serial string, that is, the second
            ' character of each pair. For "3330" it takes index 1 ('3') and index 3 ('0'), giving
            ' "30". Chars is zero-based, so with an even length the largest index read is Length -
            ' 1.
            For I = 1 To FeNumCer.Length
                If I Mod 2 = 1 Then
                    FeChS = FeChS & FeNumCer.Chars(I)
                End If
            Next I

            'asigna nocertificado al atributo
            CFDICompleto.
                GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4").Item(0).
                    Attributes("NoCertificado").Value = FeChS

            'certificado 
            Dim FeCerBase64 As String
            ' Exports only the public certificate in DER form, without the key, and Base64-encodes
            ' it.
            FeCerBase64 = Convert.ToBase64String(certificado.Export(X509ContentType.Cert))

            'asigna certificado al atributo
            CFDICompleto.
                GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4").Item(0).
                    Attributes("Certificado").Value = FeCerBase64

            'cadena original
            Dim strCfdi As MemoryStream = New MemoryStream()
            ' Serialises the document after the two certificate attributes are set; the transform
            ' reads this snapshot, not the live document.
            Dim stwCfdi As XmlTextWriter = New XmlTextWriter(strCfdi, UTF8withoutBOM)

            CFDICompleto.Save(stwCfdi)

            'carga de archivo xslt
            Dim ostw As MemoryStream = New MemoryStream()
            Dim xtwCFDI As XmlTextWriter = New XmlTextWriter(ostw, UTF8withoutBOM)


            Dim xslt As Xml.Xsl.XslCompiledTransform = New Xml.Xsl.XslCompiledTransform()
            ' The stylesheet's output becomes the text that is signed below.
            xslt.Load(xsltCadenaoriginal)

            ' Rewinds the stream, because Save left the position at the end and XPathDocument
            ' reads from the current position.
            strCfdi.Position = 0
            Dim data As New XPath.XPathDocument(strCfdi)

            xslt.Transform(data, xtwCFDI)

            Dim sha As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider()
            ostw.Position = 0

            'Transforma de SHA-1 al algoritmo del certificado
            Dim algAlg As RSACryptoServiceProvider = certificado.PrivateKey
            ' The transform writes XML-escaped text. The replacements that follow turn &amp;,
            ' &lt;, &gt;, &quot; and &apos; back into literal characters, so the signed bytes
            ' match the plain text.
            Dim strCadOri As String = System.Text.Encoding.UTF8.GetString(ostw.ToArray())

            'elimine los escapes por los caracteres para la firma
            strCadOri = Replace(strCadOri, "&amp;", "&")
            strCadOri = Replace(strCadOri, "&lt;", "<")
            strCadOri = Replace(strCadOri, "&gt;", ">")
            strCadOri = Replace(strCadOri, "&quot;", """")
            strCadOri = Replace(strCadOri, "&apos;", "'")
            ostw = New MemoryStream(System.Text.Encoding.UTF8.GetBytes(strCadOri))

            'Firma la cadena original
            Dim FeSelDig As String
            ' First signature: SHA-1 over the unescaped string's UTF-8 bytes. It remains the Sello
            ' only if the SHA-256 block below fails, because that block overwrites FeSelDig.
            FeSelDig = Convert.ToBase64String(algAlg.SignData(ostw.ToArray(), sha))

#Region "Prueba del sello"

            ' Re-signs the same UTF-8 bytes with SHA-256, using a fresh provider loaded from the
            ' certificate's exported private parameters. Any exception here is swallowed. FeSelDig
            ' then keeps the SHA-1 value, and mFeSelDig keeps whatever it held before.
            Try
                ''resuelve el error 
                Dim FeSel As String = String.Empty

                'Cast the Private Key to RSACryptoServiceProvider for access to the SignData() function
                Dim objPrivatekey As RSACryptoServiceProvider = DirectCast(certificado.PrivateKey, RSACryptoServiceProvider)

                Dim rsakey As New RSACryptoServiceProvider

                ' Create a new instance to hold the private key from the certificate

                rsakey.ImportParameters(objPrivatekey.ExportParameters(True))
                Dim bytCadena() As Byte = System.Text.Encoding.UTF8.GetBytes(strCadOri)

                Dim bytesFirmados As Byte() = rsakey.SignData(bytCadena, "SHA256")

                FeSel = Convert.ToBase64String(bytesFirmados)
                FeSelDig = FeSel
                mFeSelDig = FeSelDig


            Catch ex As Exception

            End Try

#End Region


            ' Writes the final seal into the live document. The document saved below is this one,
            ' not the earlier serialised snapshot.
            CFDICompleto.
                GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4").Item(0).
                    Attributes("Sello").Value = FeSelDig

            ' okValida is set before the save, so a failed save still ends with okValida False
            ' through the catch.
            okValida = True

            CFDICompleto.Save(mPathCfd + "CFDINoTimbrado.xml")
        Catch ex As Exception
            okValida = False
            strMsgLog = "FirmaCFDI40 - " & ex.Message
            Grabar_ErrLog()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True without inspecting any state.
    ''' </summary>
    Public Function Valida40() As Boolean

        Return True
    End Function

    ''' <summary>
    ''' Sends the sealed invoice to the stamping service and splits the reply. The first status
    ''' element must be 200, and the second must be 200 or 307, for the stamp to be accepted. On
    ''' acceptance the QR image, UUID, SelloSAT, FechaTimbrado, CadenaOriginal and CertificadoSAT
    ''' are copied into fields, and bolTimbrar becomes True. Any other combination sets bolTimbrar
    ''' False and appends the status and message text to lstFacSemMsg.
    ''' </summary>
    Public Sub TimbraCFDI40()
        Dim objTimbrar As New Timbrar
        Try
            ' Saves again so the file passed by path to timbrarCFDI reflects the current
            ' CFDICompleto, whether or not FirmaCFDI40 has just saved it.
            CFDICompleto.Save(mPathCfd + "CFDINoTimbrado.xml")
            Dim FeCFDIOutS As String
            FeCFDIOutS = objTimbrar.timbrarCFDI(mUsuPac, ClaveCertPac, mPathCfd + "CFDINoTimbrado.xml", mStaFac)
            ' strMsgError starts as the raw reply; the rejection branches overwrite it.
            strMsgError = FeCFDIOutS.ToString
            ' Clearing XmlResolver stops LoadXml from fetching external DTDs or entities
            ' referenced by the reply.
            CFDITimbrado.XmlResolver = Nothing
            CFDITimbrado.LoadXml(FeCFDIOutS)

            CFDITimbrado.PreserveWhitespace = False

            intStatus = 0

            ' InnerText is compared with the integer 200 through VB implicit conversion, so the
            ' text "200" matches. Non-numeric text, or a missing first status element, throws and
            ' lands in the outer catch.
            If CFDITimbrado.GetElementsByTagName("status")(0).InnerText = 200 Then
                If CFDITimbrado.GetElementsByTagName("status")(1).InnerText = 200 Or CFDITimbrado.GetElementsByTagName("status")(1).InnerText = 307 Then
                    Try
                        ' Stores the accepted code, 200 or 307, so callers can tell which one came
                        ' back.
                        intStatus = CFDITimbrado.GetElementsByTagName("status")(1).InnerText
                    Catch ex As Exception
                        intStatus = 0
                    End Try

                    ' The QRCode text is Base64 image data. It is decoded twice: once to save a
                    ' JPEG under modPathBmp, and once to read its encoded text with ZXing into
                    ' mQrcode.
                    Dim bytImage As Byte() = Convert.FromBase64String(CFDITimbrado.GetElementsByTagName("QRCode")(0).InnerText)
                    Dim msImage As New MemoryStream(bytImage, 0, bytImage.Length)
                    Dim bmpImage As Image = Image.FromStream(msImage)
                    Dim strSaveAs As String = modPathBmp & "QRcfdi.jpg"
                    Using fsQr As New FileStream(strSaveAs, FileMode.Create)
                        bmpImage.Save(fsQr, ImageFormat.Jpeg)
                    End Using

                    Dim bytImage1 As Byte() = Convert.FromBase64String(CFDITimbrado.GetElementsByTagName("QRCode")(0).InnerText)
                    Dim msImage1 As New MemoryStream(bytImage1, 0, bytImage1.Length)
                    Dim strDecode(1) As String
                    Dim readerQR As New ZXing.BarcodeReader
                    Dim bmpQR As New Bitmap(msImage1)
                    Dim resultQR As ZXing.Result = readerQR.Decode(bmpQR)

                    ' If ZXing cannot read the image, Decode returns Nothing and ToString throws.
                    ' The later fields are then skipped, and the outer catch sets bolTimbrar to
                    ' False.
                    mQrcode = resultQR.ToString

                    mUuid = CFDITimbrado.GetElementsByTagName("UUID")(0).InnerText
                    mSelloSat = CFDITimbrado.GetElementsByTagName("SelloSAT")(0).InnerText
                    mFecCert = CFDITimbrado.GetElementsByTagName("FechaTimbrado")(0).InnerText
                    mFeCadOri = CFDITimbrado.GetElementsByTagName("CadenaOriginal")(0).InnerText
                    mCadOriCerSat = mFeCadOri

                    ' mFeNumCer and mCertSat both receive the same CertificadoSAT text.
                    mFeNumCer = CFDITimbrado.GetElementsByTagName("CertificadoSAT")(0).InnerText
                    mCertSat = CFDITimbrado.GetElementsByTagName("CertificadoSAT")(0).InnerText

                    bolTimbrar = True

                    ' Replaces the whole reply with the stamped invoice carried as text inside the
                    ' CFDI element. All reply fields must be read before this line, because they
                    ' are gone afterwards.
                    CFDITimbrado.LoadXml(CFDITimbrado.GetElementsByTagName("CFDI")(0).InnerText)

                    CFDITimbrado.Save(mPathCfd + "CFDITimbrado.xml")

                Else
                    strMsgTim = "ERROR EN DATOS AL TIMBRAR..."
                    bolTimbrar = False
                    ' If the second status element or its message is absent, strMsgError becomes
                    ' empty, yet an entry is still added to lstFacSemMsg.
                    Try
                        strMsgError = CFDITimbrado.GetElementsByTagName("status")(1).InnerText & " - " &
                                      CFDITimbrado.GetElementsByTagName("mensaje")(1).InnerText
                    Catch ex As Exception
                        strMsgError = ""
                    End Try
                    lstFacSemMsg.Add(strMsgError)
                    strMsgTim = strMsgTim & " RFC: " & strRfc & "  " & strMsgError
                End If
            Else
                strMsgTim = "ERROR EN DATOS AL TIMBRAR..."
                bolTimbrar = False
                Try
                    strMsgError = CFDITimbrado.GetElementsByTagName("status")(1).InnerText & " - " &
                                  CFDITimbrado.GetElementsByTagName("mensaje")(1).InnerText
                Catch ex As Exception
                    strMsgError = ""
                End Try
                lstFacSemMsg.Add(strMsgError)
                strMsgTim = strMsgTim & " RFC: " & strRfc & "  " & strMsgError
                ' Only this branch, where the first status is not 200, writes through
                ' Grabar_ErrLog. The inner rejection is reported only through strMsgTim and
                ' lstFacSemMsg.
                strMsgLog = "TimbraCFDI40 2 - " & strMsgTim
                Grabar_ErrLog()
            End If
        Catch ex As Exception
            bolTimbrar = False
            strMsgLog = "TimbraCFDI40 - " & ex.Message
            Grabar_ErrLog()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds CFDICompleto without empty attributes. It copies the document into an XDocument,
    ''' prunes the tree, and loads the pruned root back. It then re-adds a UTF-8 XML declaration,
    ''' which the reload from the root element's reader does not supply.
    ''' </summary>
    Public Sub remueveBlancos40()
        Dim docXdc As System.Xml.Linq.XDocument
        Dim ele As XElement
        Dim dec As XmlDeclaration
        Dim pri As XmlElement
        Try
            docXdc = System.Xml.Linq.XDocument.Load(CFDICompleto.CreateNavigator().ReadSubtree())
            ele = docXdc.Root
            ' Overwrites the assignment on the previous line. The pruning works on the tree in
            ' place and returns the same root.
            ele = RemoveAllemptys40(docXdc.Root, True)
            CFDICompleto.Load(ele.CreateReader)

            'poner declaración
            dec = CFDICompleto.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
            pri = CFDICompleto.DocumentElement
            CFDICompleto.InsertBefore(dec, pri)

            CFDICompleto.PreserveWhitespace = False

        Catch ex As Exception
            strMsgLog = "remueveBlancos40 - " & ex.Message
            Grabar_ErrLog()
        End Try
    End Sub

    ''' <summary>
    ''' Removes each attribute with an empty value from el, except those named Sello, NoCertificado
    ''' or Certificado, compared case-insensitively on the full name. When includeChildNodes is True
    ''' it does the same for every descendant. It walks backward from the last attribute and saves
    ''' PreviousAttribute first, because Remove detaches the attribute from the chain. Descendants
    ''' already covers all depths, so the recursive calls pass False to avoid repeat visits. For
    ''' &lt;Emisor Rfc="X" Nombre=""/&gt;, only Nombre is removed.
    ''' </summary>
    Private Function RemoveAllemptys40(ByVal el As System.Xml.Linq.XElement, Optional includeChildNodes As Boolean = False) As System.Xml.Linq.XElement
        Dim elem As System.Xml.Linq.XElement
        Dim atr As Object = el.LastAttribute
        Dim ptr As Object

        While Not atr Is Nothing
            ptr = atr.PreviousAttribute

            If atr.Value = "" AndAlso
               atr.Name.ToString.ToUpper <> "SELLO" AndAlso
               atr.Name.ToString.ToUpper <> "NOCERTIFICADO" AndAlso
               atr.Name.ToString.ToUpper <> "CERTIFICADO" Then
                atr.Remove()
            End If
            atr = ptr
        End While
        If includeChildNodes Then
            For Each elem In el.Descendants
                RemoveAllemptys40(elem)
            Next
        End If
        Return el
    End Function

    ''' <summary>
    ''' Reports whether an HTTP request to a fixed public address gets any response. Any exception
    ''' returns False, including a timeout or an error status that GetResponse raises as
    ''' WebException. The exception is also logged, and a message box appears unless mMet is 1.
    ''' </summary>
    Public Function IsConnectionAvailable() As Boolean
        Dim objUrl As System.Uri = New System.Uri("http://www.google.com/")
        Dim wrkWebReq As System.Net.WebRequest = System.Net.WebRequest.Create(objUrl)
        Dim objResp As System.Net.WebResponse

        Try

            objResp = wrkWebReq.GetResponse()
            objResp.Close()
            wrkWebReq = Nothing

            Return True
        Catch ex As Exception
            If mMet <> 1 Then
                MsgBox(ex.Message)
            End If

            strMsgLog = "IsConnectionAvailable - " & ex.Message
            Grabar_ErrLog()

            wrkWebReq = Nothing
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes cadena plus a line break to FILE_NAME; ow True appends and False overwrites. Errors
    ''' are logged, not thrown, so the caller gets no signal of failure.
    ''' </summary>
    Public Sub graba_xmlString(FILE_NAME As String, ByVal cadena As String, ByVal ow As Boolean)
        Try
            Dim objWrite As New System.IO.StreamWriter(FILE_NAME, ow)
            objWrite.WriteLine(cadena)
            objWrite.Close()
        Catch ex As Exception
            strMsgLog = "graba_xmlString - " & ex.Message
            Grabar_ErrLog()
        End Try
    End Sub


    ''' <summary>
    ''' Refills the payment form, payment method, tax regime and CFDI use lists. Each list is
    ''' cleared first, so repeated calls do not duplicate entries. Every entry is a code, a space
    ''' and a description, the same shape Asignar_mMetPagDes produces.
    ''' </summary>
    Private Sub Carga_Combos()
        cmbForPag.Items.Clear()
        ' Mid is one-based, so this tests character 37 of mVecRfc. When it is "1", only cash and
        ' credit card are offered.
        If Mid(mVecRfc, 37, 1) = "1" Then
            cmbForPag.Items.Add("01 Efectivo")
            cmbForPag.Items.Add("04 Tarjeta de crédito")
        Else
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
            cmbForPag.Items.Add("99 Por Definir")
        End If

        cmbMetPag.Items.Clear()
        cmbMetPag.Items.Add("PUE Pago en una sola exhibición")
        cmbMetPag.Items.Add("PPD Pago en parcialidades o diferido")

        cmbRegFis.Items.Clear()
        cmbRegFis.Items.Add("601 General de Ley Personas Morales")
        cmbRegFis.Items.Add("603 Personas Morales con Fines no Lucrativos")
        cmbRegFis.Items.Add("605 Sueldos y Salarios e Ingresos Asimilables a Salarios")
        cmbRegFis.Items.Add("606 Arrendamiento") 'en titulo era Régimen de enajenación de bienes
        cmbRegFis.Items.Add("607 Régimen de Enajenacion o Adquisición de Bienes") 'en titulo era Régimen de enajenación de bienes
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
        cmbUsoCfdi.Items.Clear()
        cmbUsoCfdi.Items.Add("G01 Adquisición de mercancías")
        cmbUsoCfdi.Items.Add("G02 Devoluciones,descuentos o bonificaciones")
        cmbUsoCfdi.Items.Add("G03 Gastos en general")
        cmbUsoCfdi.Items.Add("I01 Construcciones") 'en titulo era Inversiones
        cmbUsoCfdi.Items.Add("I02 Mobiliario y equipo de oficina por inversiones")
        cmbUsoCfdi.Items.Add("I03 Equipo de transporte")
        cmbUsoCfdi.Items.Add("I04 Equipo de computo y accesorios")
        cmbUsoCfdi.Items.Add("I05 Dados, troquels, moldes, matrices y herramental")
        cmbUsoCfdi.Items.Add("I06 Comunicaciones telefónicas")
        cmbUsoCfdi.Items.Add("I07 Comunicaciones satelitales")
        cmbUsoCfdi.Items.Add("I08 Otra maquinaria y equipo")
        cmbUsoCfdi.Items.Add("D01 Honorarios médicos, dentales y gastos hospitalarios") 'en titulo era Deducciones
        cmbUsoCfdi.Items.Add("D02 Gastos médicos por incapacidad o discapacidad")
        cmbUsoCfdi.Items.Add("D03 Gastos funerales")
        cmbUsoCfdi.Items.Add("D04 Donativos")
        cmbUsoCfdi.Items.Add("D05 Intereses reales efectivamente pagados por créditos hipotecrios (casa habitación")
        cmbUsoCfdi.Items.Add("D06 Aportaciones voluntarias al SAR")
        cmbUsoCfdi.Items.Add("D07 Primas por seguros de gastos médicos")
        cmbUsoCfdi.Items.Add("D08 Gastos de transportación escolar obligatoria")
        cmbUsoCfdi.Items.Add("D09 Depósitos en cuentas para el ahorro, primas que tengan con base planes de pensiones")
        cmbUsoCfdi.Items.Add("D10 Pagos por servicios educativos (colegiaturas)")
        cmbUsoCfdi.Items.Add("P01 Por definir")
        cmbUsoCfdi.Items.Add("S01 Sin efectos fiscales")
        cmbUsoCfdi.Items.Add("CP01 Pagos")
        cmbUsoCfdi.Items.Add("CN01 Nómina")

        CargarZonasHorarias()
    End Sub


    ''' <summary>
    ''' Turns a two-digit code in mMetPagDes into the matching cmbForPag label; for example, "28"
    ''' becomes "28 Tarjeta de débito". Any other value becomes "01 Efectivo", including an empty
    ''' value or one already expanded. Calling it twice therefore turns "04" into "01 Efectivo".
    ''' </summary>
    Private Sub Asignar_mMetPagDes()
        Select Case mMetPagDes
            Case Is = "01" : mMetPagDes = "01 Efectivo"
            Case Is = "02" : mMetPagDes = "02 Cheque nominativo"
            Case Is = "03" : mMetPagDes = "03 Transferencia electrónica de fondos"
            Case Is = "04" : mMetPagDes = "04 Tarjeta de crédito"
            Case Is = "05" : mMetPagDes = "05 Monedero electrónico"
            Case Is = "06" : mMetPagDes = "06 Dinero electrónico"
            Case Is = "08" : mMetPagDes = "08 Vales de despensa"
            Case Is = "12" : mMetPagDes = "12 Dación en pago"
            Case Is = "13" : mMetPagDes = "13 Pago por subrogación"
            Case Is = "14" : mMetPagDes = "14 Pago por consignación"
            Case Is = "15" : mMetPagDes = "15 Condonación"
            Case Is = "17" : mMetPagDes = "17 Compensación"
            Case Is = "23" : mMetPagDes = "23 Novación"
            Case Is = "24" : mMetPagDes = "24 Confusión"
            Case Is = "25" : mMetPagDes = "25 Remisión de deuda"
            Case Is = "26" : mMetPagDes = "26 Prescripción o caducidad"
            Case Is = "27" : mMetPagDes = "27 A satisfacción del acreedor"
            Case Is = "28" : mMetPagDes = "28 Tarjeta de débito"
            Case Is = "29" : mMetPagDes = "29 Tarjeta de servicios"
            Case Is = "30" : mMetPagDes = "30 Aplicacion de anticipos"
            Case Is = "99" : mMetPagDes = "99 Por Definir"
            Case Else : mMetPagDes = "01 Efectivo"
        End Select

    End Sub

    ''' <summary>
    ''' Looks up strCveSat in the vwCatSat view over cnnBDCveSat, which must already be open for
    ''' ExecuteReader. Only the first row is read. On a match, strDesc gets the trimmed second
    ''' column and bolExisteRegistro becomes True. With no row or on error, strDesc stays empty and
    ''' bolExisteRegistro stays False.
    ''' </summary>
    Private Sub Leer_CveSat()
        Try
            strDesc = ""
            bolExisteRegistro = False

            strCveS = "SELECT * FROM vwCatSat WHERE aCve = @aCve"
            cmdCveS = New SqlCommand(strCveS, cnnBDCveSat)
            ' A Nothing key is sent as an empty string, so the query still runs and finds no row
            ' unless the view has an empty aCve.
            cmdCveS.Parameters.AddWithValue("@aCve", If(strCveSat, String.Empty))
            dapCveS.SelectCommand = New SqlCommand(strCveS, cnnBDCveSat)
            dapCveS.SelectCommand.Parameters.AddWithValue("@aCve", If(strCveSat, String.Empty))
            darCveS = cmdCveS.ExecuteReader()

            If darCveS.HasRows = True Then
                If darCveS.Read Then
                    Try
                        ' GetString throws on NULL or a non-string column. The description then
                        ' falls back to empty, but the record still counts as found.
                        strDesc = darCveS.GetString(1).Trim()
                    Catch ex As Exception
                        strDesc = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Leer_CveSat - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdCveS.Dispose()
            dapCveS.Dispose()
            darCveS.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Performs the same lookup as Leer_CveSat, but against vwUniSat over cnnBDUniSat and keyed by
    ''' strUniSat. Results go to strDesc and bolExisteRegistro, and errors are handled the same way.
    ''' </summary>
    Private Sub Leer_UniSat()
        Try
            strDesc = ""
            bolExisteRegistro = False

            strUniS = "SELECT * FROM vwUniSat WHERE aCve = @aCve"
            cmdUniS = New SqlCommand(strUniS, cnnBDUniSat)
            cmdUniS.Parameters.AddWithValue("@aCve", If(strUniSat, String.Empty))
            dapUniS.SelectCommand = New SqlCommand(strUniS, cnnBDUniSat)
            dapUniS.SelectCommand.Parameters.AddWithValue("@aCve", If(strUniSat, String.Empty))
            darUniS = cmdUniS.ExecuteReader()

            If darUniS.HasRows = True Then
                If darUniS.Read Then
                    Try
                        strDesc = darUniS.GetString(1).Trim()
                    Catch ex As Exception
                        strDesc = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Leer_UniSat - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdUniS.Dispose()
            dapUniS.Dispose()
            darUniS.Close()
        End Try
    End Sub
#End Region

End Class
