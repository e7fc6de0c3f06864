' Signs and stamps the CFDI held in CFDICompleto, and also handles the form's discount box and the
' company name written to the XML. remueveBlancos40 strips empty attributes. FirmaCFDI40 fills
' NoCertificado, Certificado and Sello from the issuer's certificate and an XSLT-built original
' string. TimbraCFDI40 sends the saved XML to the stamping service and unpacks the reply into
' CFDITimbrado and the m-prefixed stamp fields. The steps share form fields and files under
' mPathCfd, mainly CFDINoTimbrado.xml, and report outcomes through okValida, bolTimbrar, strErr
' checkpoints and Grabar_ErrLog rather than return values.
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Xml.Schema
Imports System.Text
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Web
Imports System
Imports System.Net.Security
Imports System.IO.Compression
Imports System.Globalization.DateTimeFormatInfo
Imports ZXing
Imports ZXing.Common
Imports ZXing.QrCode
Imports System.Drawing.Imaging
Imports System.Data.SqlClient
Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites CFDICompleto with its empty attributes removed, by round-tripping it through LINQ
    ''' to XML. It acts only when CFDINoTimbrado.xml exists on disk, but the data it cleans comes
    ''' from the in-memory document, not from that file.
    ''' </summary>
    Public Sub remueveBlancos40()
        Dim CFDIprevio As XDocument
        Dim fraiz, cNom As XmlElement
        If File.Exists(mPathCfd & "CFDINoTimbrado.xml") Then
            ' Reading through a navigator subtree copies the current XmlDocument into an
            ' XDocument, so XElement APIs can edit it.
            CFDIprevio = XDocument.Load(CFDICompleto.CreateNavigator.ReadSubtree)
            Dim CFDIzero As XElement = CFDIprevio.Root
            CFDIzero = RemoveAllemptys40(CFDIprevio.Root, True)
            ' Reloading from the cleaned element replaces the whole document and drops the earlier
            ' XML declaration, so the next steps put a UTF-8 declaration back in front of the
            ' root.
            CFDICompleto.Load(CFDIzero.CreateReader)
            Dim xmlDecl As XmlDeclaration
            xmlDecl = CFDICompleto.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
            fraiz = CFDICompleto.DocumentElement
            CFDICompleto.InsertBefore(xmlDecl, fraiz)
            CFDICompleto.PreserveWhitespace = False
        End If
    End Sub
    ''' <summary>
    ''' Deletes empty-valued attributes from el, and from every descendant when includeChildNodes is
    ''' True, then returns the same element edited in place. The top call passes True and each
    ''' descendant is handled with False, so each element is visited once. Example: an element with
    ''' Descuento="" and Sello="" keeps only Sello.
    ''' </summary>
    Private Function RemoveAllemptys40(ByVal el As XElement, ByVal Optional includeChildNodes As Boolean = False) As XElement
        Dim attr As Object
        Dim nxtAttr As Object
        Dim child As Object
        ' Walks the attributes from last to first and takes the previous one before any removal,
        ' because a removed attribute is detached and no longer links to its siblings.
        attr = el.LastAttribute
        While Not (attr Is Nothing)
            nxtAttr = attr.PreviousAttribute
            If attr.Value = "" Then
                ' Sello, NoCertificado and Certificado are kept even when empty, because
                ' FirmaCFDI40 assigns them through Attributes(name), which would find nothing and
                ' throw if they were gone. The comparison ignores letter case but not namespace.
                If attr.Name.ToString.ToUpper <> "SELLO" AndAlso attr.Name.ToString.ToUpper <> "NOCERTIFICADO" AndAlso attr.Name.ToString.ToUpper <> "CERTIFICADO" Then
                    attr.Remove()
                End If

            End If
            attr = nxtAttr
        End While
        If includeChildNodes Then
            For Each child In el.Descendants
                RemoveAllemptys40(child, False)
            Next
        End If
        Return el
    End Function
    ''' <summary>
    ''' Loads the issuer certificate with its private key and writes the certificate number and the
    ''' Base64 certificate into Comprobante. It then builds the original string by XSLT, signs it,
    ''' writes Sello and saves CFDINoTimbrado.xml. okValida tells the caller whether every step
    ''' succeeded; on failure the error goes to the log and the file is not saved.
    ''' </summary>
    Public Sub FirmaCFDI40()
        Dim Cert As X509Certificate2
        Dim FechaFac, numserie, NoCertificadoSAT, certificado As String
        Dim iTamano As Int16
        Dim i, a As Int16
        Dim Mem As MemoryStream
        Dim writer As XmlTextWriter
        Dim msSource As System.IO.MemoryStream
        Dim writerSource As XmlTextWriter
        Dim doc As XPathDocument
        Dim strXmlSource As String
        Dim value As String(,)
        Dim Rsa As RSACryptoServiceProvider
        Dim SignatureString As String
        Dim sha1 As SHA1CryptoServiceProvider
        Dim CadenaAFirmar As String
        Dim UTF8withoutBOM As System.Text.Encoding
        Dim xsl As XslCompiledTransform
        Try
            ' Exportable is needed because the key parameters are exported further down to build a
            ' second provider.
            Cert = New X509Certificate2(Me.certificadoSello, Me.claveCertSello, X509KeyStorageFlags.Exportable)
            NoCertificadoSAT = ""
            numserie = Cert.GetSerialNumberString
            ' The serial number string is hex and numserie(i) is zero-based, so odd i picks
            ' indexes 1, 3, 5 and so on, the second character of each pair. Example: "33303031"
            ' gives "3001".
            For i = 1 To numserie.Length
                If i Mod 2 = 1 Then
                    NoCertificadoSAT = NoCertificadoSAT & numserie(i)
                End If
            Next
            'Ingresa el Número de Certificado en el XML
            CFDICompleto.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0).Attributes("NoCertificado").Value = NoCertificadoSAT
            ' Only the public certificate is exported, as DER in Base64; the private key is not
            ' included.
            certificado = Convert.ToBase64String(Cert.Export(X509ContentType.Cert))
            CFDICompleto.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0).Attributes("Certificado").Value = certificado
            msSource = New System.IO.MemoryStream
            writerSource = New XmlTextWriter(msSource, Me.UTF8withoutBOM)
            CFDICompleto.Save(writerSource)
            Mem = New System.IO.MemoryStream
            writer = New XmlTextWriter(Mem, Me.UTF8withoutBOM)
            xsl = New System.Xml.Xsl.XslCompiledTransform()
            xsl.Load(Me.xsltCadenaoriginal)
            msSource.Position = 0
            doc = New XPathDocument(msSource)
            ' The transform output is the original string. It goes through an XmlTextWriter, which
            ' escapes characters such as & and < in text.
            xsl.Transform(CType(doc, IXPathNavigable), writer)
            'Calcula Sello Digital
            sha1 = New SHA1CryptoServiceProvider
            Mem.Position = 0
            Rsa = CType(Cert.PrivateKey, RSACryptoServiceProvider) 'Clave privada del emisor
            strXmlSource = System.Text.Encoding.UTF8.GetString(Mem.ToArray())
            ' These replacements undo that escaping, so the signed bytes are the literal original
            ' string; for example "A &amp; B" becomes "A & B".
            strXmlSource = Replace(strXmlSource, "&amp;", "&")
            strXmlSource = Replace(strXmlSource, "&lt;", "<")
            strXmlSource = Replace(strXmlSource, "&gt;", ">")
            strXmlSource = Replace(strXmlSource, "&quot;", Chr(34))
            strXmlSource = Replace(strXmlSource, "&apos;", Chr(39))
            Mem = New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(strXmlSource))
            ' A first signature with SHA-1. It stays as the Sello only if the SHA-256 block below
            ' fails.
            SignatureString = Convert.ToBase64String(Rsa.SignData(Mem.ToArray(), sha1))

            'Firma nueva
            Try
                Dim xmlcfdiF As String
                xmlcfdiF = String.Empty
                ' Copies the private key parameters into a new provider and signs with SHA-256;
                ' the result replaces SignatureString and is kept in mFeSelDig. Any exception here
                ' is swallowed, so SignatureString keeps the SHA-1 value and mFeSelDig keeps its
                ' previous value.
                Dim rsaKey As RSACryptoServiceProvider = DirectCast(Cert.PrivateKey, RSACryptoServiceProvider)
                Dim SignRSAViaCSP As New RSACryptoServiceProvider()
                SignRSAViaCSP.ImportParameters(rsaKey.ExportParameters(True))
                Dim CadenaInput As Byte() = System.Text.Encoding.UTF8.GetBytes(strXmlSource)
                Dim signature As Byte() = SignRSAViaCSP.SignData(CadenaInput, "SHA256")
                Dim signatureBase64 As String = Convert.ToBase64String(signature)
                xmlcfdiF = signatureBase64
                SignatureString = xmlcfdiF
                mFeSelDig = SignatureString
            Catch ex As Exception
            End Try

            ' Sello is set after the original string was built, so that string reflects the
            ' NoCertificado and Certificado written above but not Sello.
            CFDICompleto.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0).Attributes("Sello").Value = SignatureString
            Me.okValida = True
            ' TimbraCFDI40 sends this saved file, and remueveBlancos40 checks whether it exists.
            CFDICompleto.Save(mPathCfd & "CFDINoTimbrado.xml")
        Catch ex As Exception
            Me.okValida = False
            ModuleBitacorasLogger.Grabar_Bitacoras("Error al firmar xml, favor de revisar archivos de certificado, FirmaCFDI40 - " & ex.Message, 0)
        End Try
    End Sub
    ''' <summary>
    ''' Always reports success; no validation is done here.
    ''' </summary>
    Public Function Valida40() As Boolean

        Return True
    End Function
    ''' <summary>
    ''' The reply holds two status elements: the first must be 200 for the request, and the second
    ''' must be 200 or 307 for the stamp. On success the method fills the QR, UUID, seal, date,
    ''' original-string and certificate fields, writes QRcfdi.jpg and CFDITimbrado.xml, and sets
    ''' bolTimbrar True. On failure, strMsgTim gets the reason for Grabar_ErrLog. strErr holds the
    ''' last checkpoint reached, so a logged error shows how far the run got.
    ''' </summary>
    Public Sub TimbraCFDI40()
        'Esta función se corra sólo si se va a facturar
        'Se requiere primero guardar el XML generado, antes de mandarlo al PAC
        Dim intRegreso As String = 0
        Dim StrRespuesta As String
        Dim objTimbrar As New SF_ConectorWS_TypeLib.Timbrar
        Try

            strErr = "06"

            ' The connector takes a file path, not the document, so the current CFDICompleto is
            ' saved first.
            CFDICompleto.Save(mPathCfd & "CFDINoTimbrado.xml")
            StrRespuesta = objTimbrar.timbrarCFDI(mUsuPac, ClaveCertPac, mPathCfd & "CFDINoTimbrado.xml", mStaFac)
            strMsgError = StrRespuesta.ToString
            CFDITimbrado.LoadXml(StrRespuesta)
            CFDITimbrado.PreserveWhitespace = False

            strErr = "07"
            strErr9 = ""
            intStatus = 0
            ' The raw reply is written to disk before it is inspected, so it is there even when
            ' parsing below fails.
            CFDITimbrado.Save(mPathCfd & "CFDIResponse.xml")            ' Creando el Archivo

            ' The text is compared with the number 200 through VB conversion. A missing status
            ' element yields Nothing and throws, which lands in the outer Catch.
            If CFDITimbrado.GetElementsByTagName("status")(0).InnerText = 200 Then
                strErr = "08"
                'Ya sea la primera vez que se timbra, o estaba timbrado anteriormente el CFDI me regresa un 307, asi que ambos casos es un 307
                'Partiendo del criterio que toda factura electrónica timbrada ante el SAT en este programa, ha sido timbrada
                'desde el programa, la próxima vez que se timbre este CFDI nos devolverá la misma estructura.
                If CFDITimbrado.GetElementsByTagName("status")(1).InnerText = 200 Or CFDITimbrado.GetElementsByTagName("status")(1).InnerText = 307 Then
                    'Obtención de los datos del timbrado

                    Try
                        ' intStatus records the stamp status code, or 0 if it cannot be read as a
                        ' number.
                        intStatus = CFDITimbrado.GetElementsByTagName("status")(1).InnerText
                    Catch ex As Exception
                        intStatus = 0
                    End Try
                    Try
                        strErr = "09H"
                        Dim barReader As BarcodeReader = New BarcodeReader
                        Try

                            strErr = "09"

                            Dim bytesFromServer1 As Byte()

                            ' The QR image arrives Base64-encoded. It is saved as a JPEG under
                            ' modPathBmp, then decoded again from the same bytes to read its text.
                            bytesFromServer1 = Convert.FromBase64String(CFDITimbrado.GetElementsByTagName("QRCode")(0).InnerText)

                            strErr = "09A"
                            Dim ms1 As New MemoryStream(bytesFromServer1, 0, bytesFromServer1.Length)
                            strErr = "09B"
                            Dim qrImage As System.Drawing.Image = System.Drawing.Image.FromStream(ms1)
                            strErr = "09C"
                            Dim ruta01 As String = modPathBmp + "QRcfdi.jpg"
                            strErr = "09D"
                            Using fsQr As New FileStream(ruta01, FileMode.Create)
                                qrImage.Save(fsQr, System.Drawing.Imaging.ImageFormat.Jpeg)
                            End Using
                            strErr = "09E"

                            'Lee los qr del xml timbrado para obtener mQrcode que se imprimirá en el PDF
                            Dim bytesFromServer As Byte()

                            bytesFromServer = Convert.FromBase64String(CFDITimbrado.GetElementsByTagName("QRCode")(0).InnerText)


                            strErr = "09F"
                            Dim ms As New MemoryStream(bytesFromServer, 0, bytesFromServer.Length)
                            strErr = "09G"
                            Dim Th As String() = New String(1) {}
                            strErr = "09I"
                            Dim ima As Bitmap = New Bitmap(ms)
                            strErr = "09J"
                            ' If ZXing finds no code, Decode returns Nothing and ToString throws,
                            ' which sends control to the fallback below.
                            Dim objDec As Object = barReader.Decode(ima)
                            strErr = "9A"
                            mQrcode = objDec.ToString()
                        Catch ex As Exception
                            Dim tmpMsg As String
                            Dim tmpMet As Integer
                            ' strMsgTim holds the exception text only while Grabar_ErrLog runs,
                            ' then the previous message is restored; mMet is set to 2 around
                            ' Logger.Show in the same way.
                            tmpMsg = strMsgTim
                            strMsgTim = ex.Message.ToString
                            Grabar_ErrLog()
                            strMsgTim = tmpMsg
                            tmpMet = mMet
                            mMet = 2
                            Logger.Show("Error mQrCode, creating new one -- " & ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            mMet = tmpMet

                            ' The fallback decodes the QR again. If that works, it replaces
                            ' QRcfdi.jpg with a 200x200 code, margin 1, regenerated from the
                            ' decoded text. If it fails again, mQrcode keeps its old value, a
                            ' message is shown, and the stamp fields below are still read.
                            Try

                                strErr = "09Ec"
                                Dim bytesFromServer As Byte()
                                bytesFromServer = Convert.FromBase64String(CFDITimbrado.GetElementsByTagName("QRCode")(0).InnerText)

                                strErr = "09Fc"

                                Dim ms As New MemoryStream(bytesFromServer, 0, bytesFromServer.Length)
                                strErr = "09Gc"
                                Dim Th As String() = New String(1) {}
                                strErr = "09Hc"
                                Dim barReaderNuevo As BarcodeReader = New BarcodeReader
                                strErr = "09Ic"

                                Dim ima As Bitmap = New Bitmap(ms)
                                strErr = "09Jc"
                                Dim objDec As Object = barReader.Decode(ima)
                                mQrcode = objDec.ToString()

                                Try
                                    ' A failed delete is only reported, since FileMode.Create
                                    ' below overwrites the file anyway.
                                    If File.Exists(modPathBmp + "QRcfdi.jpg") Then
                                        File.Delete(modPathBmp + "QRcfdi.jpg")
                                    End If
                                Catch ex9 As Exception
                                    mMet = 2
                                    Logger.Show("Error deleting QRcfdi -- " & ex9.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    mMet = tmpMet
                                End Try

                                Dim writer As New ZXing.BarcodeWriter

                                writer.Format = BarcodeFormat.QR_CODE

                                writer.Options.Height = 200
                                writer.Options.Width = 200
                                writer.Options.Margin = 1

                                Dim img2 As System.Drawing.Bitmap = writer.Write(mQrcode)
                                Dim thumbpath As String = (modPathBmp + "QRcfdi.jpg")

                                Using fsQr As New FileStream(thumbpath, FileMode.Create)
                                    img2.Save(fsQr, System.Drawing.Imaging.ImageFormat.Jpeg)
                                End Using
                            Catch ex8 As Exception
                                mMet = 2
                                Logger.Show("Error creating QRcfdi vysledek -- " & ex8.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                mMet = tmpMet
                            End Try
                        End Try

                        strErr = "9B"
                        ' Each field comes from the first element of that name. A missing one
                        ' throws and skips the remaining reads, including bolTimbrar = True.
                        mUuid = CFDITimbrado.GetElementsByTagName("UUID")(0).InnerText
                        strErr = "9C"
                        mSelloSat = CFDITimbrado.GetElementsByTagName("SelloSAT")(0).InnerText
                        strErr = "9D"
                        mFecCert = CFDITimbrado.GetElementsByTagName("FechaTimbrado")(0).InnerText
                        strErr = "9E"
                        mFeCadOri = CFDITimbrado.GetElementsByTagName("CadenaOriginal")(0).InnerText
                        strErr = "9F"
                        mCadOriCerSat = mFeCadOri
                        strErr = "9G"
                        mCertSat = CFDITimbrado.GetElementsByTagName("CertificadoSAT")(0).InnerText
                        strErr = "9H"
                        ' The stamped CFDI travels as text inside the CFDI element. Loading that
                        ' text replaces the reply in CFDITimbrado with the stamped invoice itself.
                        CFDITimbrado.LoadXml(CFDITimbrado.GetElementsByTagName("CFDI")(0).InnerText)
                        strErr = "9I"
                        CFDITimbrado.Save(mPathCfd & "CFDITimbrado.xml")            ' Creando el Archivo
                        'HASTA AQUI SE CREO BIEN EL TIMBRE Y XML

                    Catch ex As Exception
                        'Continúa con la impresion, El CFDI ya está timbrado y el status es correcto 
                        'Pasa por aquí si ya estaba timbrado (307)
                        Dim tmpMsg As String
                        tmpMsg = strMsgTim
                        strMsgTim = ex.Message.ToString
                        Grabar_ErrLog()
                        strMsgTim = tmpMsg
                        ' Returning here leaves bolTimbrar as it was before the call, since it is
                        ' set only on the paths below.
                        Return
                    End Try    'UUID,SELLO SAT, FECHA Y HORA Y OBTENER EL QR DE CFDI EN FORMATo 2D
                    bolTimbrar = True
                Else
                    strMsgTim = "ERROR EN DATOS AL TIMBRAR..."
                    bolTimbrar = False
                    Try
                        ' Item(1) is Nothing when the reply has fewer than two such elements, so
                        ' the read sits in a Try and a missing part leaves the text empty.
                        strMsgError = CFDITimbrado.GetElementsByTagName("status")(1).InnerText & " - " & CFDITimbrado.GetElementsByTagName("mensaje")(1).InnerText
                    Catch ex As Exception
                        strMsgError = ""
                    End Try
                    strMsgTim = strMsgTim & "   " & strMsgError
                    Grabar_ErrLog()
                End If
            Else
                ' Each of the up to four status and mensaje values is appended in its own Try, so
                ' whatever the reply does hold still reaches the log.
                strMsgTim = "ERROR AL VALIDAR CONEXION CON PAC..."
                bolTimbrar = False
                Try
                    strMsgError = CFDITimbrado.GetElementsByTagName("status")(0).InnerText
                Catch ex As Exception
                    strMsgError = ""
                End Try
                Try
                    strMsgError = strMsgError & " - " & CFDITimbrado.GetElementsByTagName("mensaje")(0).InnerText
                Catch ex As Exception
                    strMsgError = strMsgError & ""
                End Try
                Try
                    strMsgError = strMsgError & " - " & CFDITimbrado.GetElementsByTagName("status")(1).InnerText
                Catch ex As Exception
                    strMsgError = strMsgError & ""
                End Try
                Try
                    strMsgError = strMsgError & " - " & CFDITimbrado.GetElementsByTagName("mensaje")(1).InnerText
                Catch ex As Exception
                    strMsgError = strMsgError & ""
                End Try
                strMsgTim = strMsgTim & "   " & strMsgError
                Grabar_ErrLog()
            End If
        Catch ex As Exception
            strMsgTim = ex.Message.ToString
            bolTimbrar = False
            Grabar_ErrLog()

        End Try
    End Sub
    ''' <summary>
    ''' Builds strNomEmpXml from strNombreEmpresa, which is itself uppercased in place: dots and
    ''' commas go, and the first matching SocMerc.txt entry is removed as a whole word. Example:
    ''' "Acme, S.A. de C.V." becomes "ACME SA DE CV ", and with an entry "SA DE CV" it ends as
    ''' "ACME".
    ''' </summary>
    Private Sub Asignar_NomEmpXml()
        Dim strLineas() As String
        Dim strLin As String
        Dim lstSocMerc As List(Of String)
        strNombreEmpresa = strNombreEmpresa.ToUpper
        strNomEmpXml = Replace(strNombreEmpresa, ".", "")
        strNomEmpXml = Replace(strNomEmpXml, ",", "")
        If Not strNomEmpXml.EndsWith(" ") Then
            strNomEmpXml = strNomEmpXml & " "
        End If

        Try
            ' strNomEmpA keeps the name before any entry is removed, so the loop can tell when a
            ' removal happened.
            strNomEmpA = strNomEmpXml
        Catch ex As Exception
            strNomEmpA = ""
        End Try

        lstSocMerc = New List(Of String)

        ' Mid(CurDir,1,2) takes the drive letter and colon of the current directory, e.g. "D:".
        ' Without the file, the name is only trimmed and keeps its dots and commas.
        If Not File.Exists(Mid(CurDir, 1, 2) & "\SierraDocs\SocMerc.txt") Then
            strNomEmpXml = strNombreEmpresa.Trim
            Return
        End If

        strLineas = File.ReadAllLines(Mid(CurDir, 1, 2) & "\SierraDocs\SocMerc.txt")
        lstSocMerc.AddRange(strLineas)

        ' Descending order puts a longer entry before any entry that is its prefix, so "SA DE CV"
        ' is tried before "SA". Otherwise " SA " would be removed first, leaving "ACMEDE CV ".
        lstSocMerc.Sort(Function(x, y1) y1.CompareTo(x))
        For Each strLin In lstSocMerc

            strLinea = strLin.ToUpper.TrimEnd
            ' Padding both sides with a space makes the match whole-word, and LastIndexOf takes
            ' the occurrence nearest the end of the name.
            If Not strLinea.EndsWith(" ") Then strLinea = strLinea & " "
            If Not strLinea.StartsWith(" ") Then strLinea = " " & strLinea
            Dim strDato = strNomEmpXml.LastIndexOf(strLinea)

            If Not strDato = -1 Then
                strNomEmpXml = strNomEmpXml.Remove(strDato, strLinea.Length).Insert(strDato, "")
            End If
            ' The loop stops after the first entry that changes the name, so at most one entry is
            ' removed.
            If strNomEmpXml <> strNomEmpA Then
                Exit For
            End If

        Next

    End Sub

    Private Sub txtDsc_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDsc.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Proceso_Descuento()
            ' A discount set to zero or cleared gives back the totals without discount.
            If mdecDsc = 0 Then Calcula_total()
        End If
    End Sub
    ''' <summary>
    ''' Enter, Tab and Escape are swallowed so they are not typed into the box, and only digits,
    ''' control keys and the dot get through. More than one dot can still be typed, which makes
    ''' Proceso_Descuento fall back to 0.
    ''' </summary>
    Private Sub txtDsc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDsc.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Then
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Recomputes IVA and the total on the discounted subtotal only when the discount is above
    ''' zero. Example: subtotal 1000, discount 100 and modDecPorIva 16 give IVA 144 and total 1044.
    ''' </summary>
    Private Sub Proceso_Descuento()

        Try
            ' The text is converted implicitly. A blank or unparsable value throws and the
            ' discount becomes 0, so the KeyDown handler then calls Calcula_total.
            mdecDsc = txtDsc.Text
        Catch ex As Exception
            mdecDsc = 0
        End Try
        If mdecDsc > 0 Then

            txtDsc.Text = Format(mdecDsc, "#,##0.00").ToString
            lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
            decIva = (((decSubtotal) - mdecDsc) * modDecPorIva) / 100
            decTotal = (decSubtotal - mdecDsc) + decIva
            lblIva.Text = Format(decIva, "#,##0.00").ToString
            lblTotal.Text = Format(decTotal, "#,##0.00").ToString
            txtPropina.Focus()
        End If

    End Sub

End Class
