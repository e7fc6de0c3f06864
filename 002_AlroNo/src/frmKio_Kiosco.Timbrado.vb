Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports System.Xml.Linq
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.IO
Imports System.Math

Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form





    Sub graba_xlmSolFactTim()
        ' The flag starts as True and is cleared only after the file is written, so any failure
        ' leaves it True for the caller.
        bolErrorTimbrar = True

        Call Nombre_ArchivoXml()

        Try
            ' False overwrites an existing file instead of appending.
            Using myfi As New System.IO.StreamWriter(strDocXml, False)
                myfi.Write(dllxml)
                myfi.Close()
            End Using

            bolErrorTimbrar = False

        Catch ex As Exception
            lstResult.Items.Add(ex)
            strMsgTim = ex.ToString
        End Try

    End Sub

    Private Sub Leer_FechaSf()

        ' The same pattern applies here. A file without a tfd:TimbreFiscalDigital element throws
        ' on (0) and leaves the flag True.
        bolErrorTimbrar = True

        lstResult.Items.Clear()

        Dim xmlKio As String = strDocXml
        Dim doc As New XmlDocument

        Try
            doc.Load(xmlKio)

            'Se obtiene número del dertificado sat
            Module1.mCertSat = doc.GetElementsByTagName("tfd:TimbreFiscalDigital")(0).Attributes.Item("noCertificadoSAT").Value
            Module1.mFecCert = doc.GetElementsByTagName("tfd:TimbreFiscalDigital")(0).Attributes.Item("FechaTimbrado").Value
            bolErrorTimbrar = False
        Catch ex As Exception
            lstResult.Items.Add(ex.ToString)
            strMsgTim = ex.ToString
        End Try

    End Sub

    Private Sub BuzonFiscal()

        ' It is the company's RFC. This is the Generator RFC.
        '
        modRfc = "XAXX010101000"
        '
        ' This is the path for the certificate stamp file.
        ' It also includes the private key.
        '
        certificadoSello = Replace(Module1.mFeRutCer, ".cer", ".pfx")
        '
        ' It is the Key to the certificate stamp file.
        '
        claveCertSello = Module1.mFeSelPsw
        '
        ' This is the path for the certificate file on the PAC side.
        '
        CertificadoPac = mUsuPac.Trim
        '
        ' This is the key to the certificate file on the PAC side.
        '
        ClaveCertPac = mPswPac.Trim
        '
        ' This is the file path for the base XML. It does not include the stamp and certificate.
        '
        cfdiBase = strPF + strDirSie + strDirCfdi + "\cfdi-base.xml"

        ' This is the path for the original chain transformation of the CFD
        '
        xsltCadenaoriginal = strPF + strDirSie + strDirCfdi + "\cadenaoriginal_3_0.xslt"
        '
        ' This is the path for the CFDI Schema
        '
        esquemaCFDv3 = strPF + strDirSie + strDirCfdi + "\cfdv32.xsd"

        ' Create the XML
        '
        Crea()
        ' Order matters. Firma seals the document Crea filled, Valida checks that seal, and the
        ' unstamped file is saved. Only a successful stamp leads to Integra, Variables and the
        ' second save. Both saves build the path the same way from mPathCfd and strReferencia, so
        ' the stamped file replaces the unstamped one.
        Firma()
        If Valida() Then
            GrabaXmlBuzFis()
            If TimbraBf() Then
                Integra()
                Variables()
                GrabaXmlBuzFisTim()
            End If
        End If

    End Sub


    Function TimbraBf() As Boolean
        Try
            ' The client to initialize the TimbradoCFDI webservice is a class. Look for it under Web-references.
            ' Also, set an instance of the webservice and a variable the certificate.
            '
            Dim request As New RequestTimbradoCFDType
            Dim timbrado As New TimbradoCFDI
            Dim certificado As X509Certificate2

            certificado = New X509Certificate2(CertificadoPac, ClaveCertPac)

            ' Here we add the RFC of the generator
            '
            request.InfoBasica = New InfoBasicaType
            ' This is the same modRfc that Crea wrote into Emisor. The receptor RFC below is read
            ' from doc, so Crea must have run first.
            request.InfoBasica.RfcEmisor = modRfc

            ' Here we add the RFC of the client, take it from de document.
            ' It's easier here to use an xPath type selector to search for the node and then read the data.
            '
            request.InfoBasica.RfcReceptor = doc.GetElementsByTagName("Receptor", "http://www.sat.gob.mx/cfd/3")(0).Attributes.Item("rfc").Value

            ' Here we add the XML
            '
            ' Take the XML and create a var to import it into another variable under the right format.
            '
            Dim xmlBin As MemoryStream = New MemoryStream
            Dim XmlTextWriterx As New XmlTextWriter(xmlBin, UTF8withoutBOM)

            doc.Save(XmlTextWriterx)
            xmlBin.Position = 0

            ' Here we add the document to send
            '
            request.Documento = New DocumentoType
            request.Documento.Archivo = xmlBin.ToArray
            request.Documento.Tipo = DocumentoTypeTipo.XML
            request.Documento.Version = "3.0"

            ' Here we add the URLs for the webservice and for the certificate.
            ' It's convenient to set them up as Constants and put them on top of the form.
            '
            timbrado.Url = "https://demotf.buzonfiscal.com/timbrado"

            timbrado.ClientCertificates.Add(certificado)

            ' Set the protocol in .Net 4.0. Anyway, nowadays this IS the protocol, exceptions are limited.
            '
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12 Or System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls

            ' Here we validate the webservice and get the XML output into a response var.
            '
            Dim response As TimbreFiscalDigital
            Try
                response = timbrado.timbradoCFD(request)
            Catch ex As Exception
                lstResult.Items.Add(ex)
                strMsgTim = ex.ToString
                ' Any service fault ends here with False before tim is loaded, so BuzonFiscal
                ' skips the merge and the second save.
                Return False
            End Try
            ' Create a type to display the error on line or whatever, doesn't matters.
            '
            Dim s As MemoryStream = New MemoryStream
            Dim XmlTextWriteri As New XmlTextWriter(s, UTF8withoutBOM)
            ' The stamp is serialized with this namespace, and Integra imports the resulting root
            ' element of tim as is.
            Dim serializer As New XmlSerializer(response.GetType, "http://www.sat.gob.mx/TimbreFiscalDigital")
            serializer.Serialize(XmlTextWriteri, response)

            s.Position = 0
            tim.Load(s)
            Return True
        Catch ex As Exception
            ' Falling out of the Function after this Catch returns False, the default Boolean.
            strMsgTim = ex.ToString
        End Try
    End Function


    Sub Variables()

        ' The one-argument GetElementsByTagName matches the qualified name, prefix included. It
        ' finds the stamp only if it was written without a prefix, whereas Leer_FechaSf looks for
        ' "tfd:TimbreFiscalDigital".
        lstResult.Items.Add("UUID: " + doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes.Item("UUID").Value)
        lstResult.Items.Add("Sello CFD: " + doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes.Item("selloCFD").Value)
        lstResult.Items.Add("Fecha de Timbrado: " + doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes.Item("FechaTimbrado").Value)
        'Se agrego las siguientes dos líneas para desplegar el Sello SAT y No. de Certificado.
        lstResult.Items.Add("Sello SAT: " + doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes.Item("selloSAT").Value)
        lstResult.Items.Add("Sello SAT: " + doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes.Item("noCertificadoSAT").Value)

        'Se agrego las siguente linea para desplegar el Certificado
        lstResult.Items.Add("Certificado: " + doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes.Item("certificado").Value)

        mUuid = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes.Item("UUID").Value.ToString()
        mCadOriCerSat = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes.Item("selloCFD").Value.ToString()
        mSelloSat = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes.Item("selloSAT").Value.ToString()
        mFecCert = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes.Item("FechaTimbrado").Value.ToString()
        ' CDate parses with the current culture. Format rewrites the value with a literal T and no
        ' fractional seconds or offset.
        mFecCert = Format(CDate(mFecCert), "yyyy-MM-ddTHH:mm:ss").ToString()
        mCertSat = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes.Item("noCertificadoSAT").Value.ToString()
        strLinea = ""
        ' This builds "||1.0|UUID|FechaTimbrado|strSelloCfd|mFeCer||" and replaces the selloCFD
        ' value stored in mCadOriCerSat above.
        strLinea = strLinea + "||"
        strLinea = strLinea + "1.0|"
        strLinea = strLinea + mUuid + "|"
        strLinea = strLinea + mFecCert + "|"
        strLinea = strLinea + strSelloCfd + "|"
        strLinea = strLinea + mFeCer + "||"
        mCadOriCerSat = strLinea

    End Sub


    Sub GrabaXmlBuzFisTim()

        Call Nombre_ArchivoXml()

        Try
            doc.PreserveWhitespace = False

            doc.Save(strDocXml)

            lstResult.Items.Add("OK Archivo " + strDocXml.ToString + " Creado con Exito!")
            Beep()
            bolTimbrar = True
        Catch ex As Exception
            lstResult.Items.Add(ex)
            strMsgTim = ex.ToString


        End Try

    End Sub

    Sub GrabaXmlBuzFis()

        Call Nombre_ArchivoXml()

        Try
            doc.PreserveWhitespace = False

            doc.Save(strDocXml)

            lstResult.Items.Add("OK Archivo " + strDocXml.ToString + " Creado con Exito!")
        Catch ex As Exception
            lstResult.Items.Add(ex)
            strMsgTim = ex.ToString

        End Try

    End Sub


    Sub Crea()
        doc.Load(cfdiBase)

        Dim cfdiatrCol As XmlAttributeCollection
        Dim cfdiatr As XmlAttribute
        Dim cfdiElec As XmlNodeList
        Dim cfdiNod As XmlNode

        '
        ' Choose a random number for the test. This is NOT the folio emited by the CFD but the folio for the test,
        ' servers to link with our intern system for testing propurses and identify it quickly.
        '
        Dim rndNum As Int32
        Dim rndElement As Random

        rndElement = New Random
        rndNum = rndElement.Next(1, 10000)

        ' Catches the attributes for the "Comprobante" node
        '
        cfdiatrCol = doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes

        ' The following three attributes are missing in the cfdi-base.xml
        cfdiatrCol.Item("fecha").Value = mFeFecDoc
        ' Like the line above, each assignment through Item needs the attribute already present in
        ' cfdi-base.xml. Item returns Nothing for a missing attribute, and setting Value then
        ' throws.
        cfdiatrCol.Item("condicionesDePago").Value = "CONTADO"  'Hasta que se inserte en sk_doc no se pondra este valor
        cfdiatrCol.Item("tipoDeComprobante").Value = "ingreso"  'Hasta que se inserte en sk_doc no se pondra este valor

        ' Attributes that are changes in the original doc
        '
        cfdiatrCol("formaDePago").Value = mForPag
        cfdiatrCol("metodoDePago").Value = mMetPagDes
        cfdiatrCol.Item("version").Value = "3.2"
        ' Required attributes
        '
        cfdiatrCol.Item("LugarExpedicion").Value = mLugExp
        cfdiatrCol.Item("NumCtaPago").Value = mCtaPag


        cfdiatrCol.Item("TipoCambio").Value = "1.00"

        'Se cambio a MXP - Hasta que el curs yNetsuite sean en DLS, estó-
        cfdiatrCol.Item("Moneda").Value = "MXP"

        cfdiatrCol.Item("folio").Value = CType(intFolio, String)

        cfdiatrCol.Item("serie").Value = mFeSer

        ' Catches the attributes for the "Emisor" node
        '
        cfdiatrCol = doc.GetElementsByTagName("Emisor", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        cfdiatrCol.Item("rfc").Value = modRfc
        cfdiatrCol.Item("nombre").Value = modNombreEmpresa

        ' Catches the attributes for the "DomicilioFiscal" node
        '
        cfdiatrCol = doc.GetElementsByTagName("DomicilioFiscal", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        cfdiatrCol.Item("codigoPostal").Value = modCodPos
        cfdiatrCol.Item("pais").Value = modPai
        cfdiatrCol.Item("estado").Value = modEdo
        cfdiatrCol.Item("municipio").Value = modMun
        cfdiatrCol.Item("localidad").Value = modCiu
        cfdiatrCol.Item("colonia").Value = modCol
        cfdiatrCol.Item("noExterior").Value = modNum
        cfdiatrCol.Item("calle").Value = modDom

        ' Catches the attributes for the "ExpedidoEn" node
        '
        cfdiatrCol = doc.GetElementsByTagName("ExpedidoEn", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        cfdiatrCol.Item("codigoPostal").Value = mCpExe
        cfdiatrCol.Item("pais").Value = mPaiExe
        cfdiatrCol.Item("estado").Value = mEdoExe
        cfdiatrCol.Item("municipio").Value = mMunExe
        cfdiatrCol.Item("colonia").Value = mColExe
        cfdiatrCol.Item("noExterior").Value = mNumExe
        cfdiatrCol.Item("calle").Value = mDomExe

        cfdiatrCol = doc.GetElementsByTagName("RegimenFiscal", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        cfdiatrCol.Item("Regimen").Value = mRegFisEmp

        ' Here ends the Generator section. Now, comes the Receptor section of the document.
        '
        ' Catches the attributes for the "Receptor" node
        '
        cfdiatrCol = doc.GetElementsByTagName("Receptor", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        cfdiatrCol.Item("rfc").Value = mCliRfc
        cfdiatrCol.Item("nombre").Value = mCliNom

        ' Catches the attributes for the "Domicilio" node
        '
        cfdiatrCol = doc.GetElementsByTagName("Domicilio", "http://www.sat.gob.mx/cfd/3")(0).Attributes

        cfdiatrCol.Item("codigoPostal").Value = mCliCp
        cfdiatrCol.Item("pais").Value = mCliPai
        cfdiatrCol.Item("estado").Value = mCliEdo
        cfdiatrCol.Item("municipio").Value = mCliMun
        cfdiatrCol.Item("localidad").Value = mCliCiu
        cfdiatrCol.Item("colonia").Value = mCliCol
        cfdiatrCol.Item("noExterior").Value = mCliNum

        ' The subsequent "if" sentence is because the Domicilio node does not necesarily needs to have the "calle"
        ' attribute.
        '
        cfdiElec = doc.GetElementsByTagName("Domicilio", "http://www.sat.gob.mx/cfd/3")
        cfdiatrCol = cfdiElec.Item(0).Attributes
        If cfdiatrCol.Item("calle") Is Nothing Then
            cfdiatr = doc.CreateAttribute("calle")
            cfdiatr.Value = mCliDom
            cfdiatrCol.Append(cfdiatr)
        Else
            cfdiatrCol.Item("calle").Value = mCliDom
        End If

        ' Here we begin with the detail (i.e. Invoice detail X # of articles )
        '
        Dim cfdiConcep As XmlElement
        Dim cfdiAdu As XmlElement
        Dim decImporte As Decimal

        decImporte = Nothing

        cfdiNod = doc.GetElementsByTagName("Conceptos", "http://www.sat.gob.mx/cfd/3")(0)
        For intJ = 0 To davCardex.Count - 1

            ' The creation of the element can be streamline if it's used outside the for.
            '
            cfdiConcep = doc.CreateElement("cfdi", "Concepto", "http://www.sat.gob.mx/cfd/3")

            ' Values are read through the grid's current row. The grid must be bound to davCardex
            ' in the same order for row intJ to be the one read.
            grdCardex.CurrentRowIndex = intJ

            strIns = davCardex.Item(grdCardex.CurrentRowIndex)("aClave").Trim
            strTxt = davCardex.Item(grdCardex.CurrentRowIndex)("aDescripcion").Trim
            strSpa = strTxt.Trim

            ' The description goes in through strSpa and is taken back from strR.
            Call Sustituir_Blancos()

            strTxt = strR.Trim

            decCan = davCardex.Item(grdCardex.CurrentRowIndex)("aCantidad")
            strUni = davCardex.Item(grdCardex.CurrentRowIndex)("aUnidad").Trim
            decUni = davCardex.Item(grdCardex.CurrentRowIndex)("aUnitario")
            decExt = davCardex.Item(grdCardex.CurrentRowIndex)("aExtension")


            ' Mandatory attribute in CFDI 3.0
            '
            cfdiatr = doc.CreateAttribute("cantidad")
            ' "###.00" always gives two decimals but no leading zero: 1234.5 becomes "1234.50",
            ' 0.5 becomes ".50" and 0 becomes ".00". Every amount in this method uses the same
            ' format.
            cfdiatr.Value = Format(CType(decCan, Decimal), "###.00").ToString
            cfdiConcep.Attributes.Append(cfdiatr)

            ' unidad is left out entirely when the unit is blank, rather than written empty.
            If Len(strUni.Trim) > 0 Then
                ' Mandatory attribute in CFDI 3.0
                '
                cfdiatr = doc.CreateAttribute("unidad")
                cfdiatr.Value = strUni.Trim
                cfdiConcep.Attributes.Append(cfdiatr)
            End If




            ' Mandatory attribute in CFDI 3.0
            '
            cfdiatr = doc.CreateAttribute("descripcion")
            cfdiatr.Value = strIns.Trim + " " + strTxt.Trim
            cfdiConcep.Attributes.Append(cfdiatr)

            ' Mandatory attribute in CFDI 3.0
            '
            cfdiatr = doc.CreateAttribute("valorUnitario")
            cfdiatr.Value = Format(CType(decUni, Decimal), "###.00").ToString
            cfdiConcep.Attributes.Append(cfdiatr)
            '
            cfdiatr = doc.CreateAttribute("importe")
            cfdiatr.Value = Format(CType(decExt, Decimal), "###.00").ToString
            cfdiConcep.Attributes.Append(cfdiatr)

            ' Ped, Fec and Adu are read with the same index as the view rows, so each must have at
            ' least davCardex.Count entries in the same order. A Nothing or empty entry in Ped
            ' skips the customs element for that line.
            If Len(Ped(intJ)) > 0 Then
                cfdiAdu = doc.CreateElement("cfdi", "InformacionAduanera", "http://www.sat.gob.mx/cfd/3")
                cfdiatr = doc.CreateAttribute("numero")
                cfdiatr.Value = Ped(intJ)
                cfdiAdu.Attributes.Append(cfdiatr)

                ' With Option Strict Off, the entry in Fec is converted to Date implicitly, using
                ' the current culture's date format.
                datFecFe = Fec(intJ)

                strFecFe = Format(CType(datFecFe.Date, Date), "yyyy-MM-dd")

                cfdiatr = doc.CreateAttribute("fecha")
                cfdiatr.Value = strFecFe
                cfdiAdu.Attributes.Append(cfdiatr)

                cfdiatr = doc.CreateAttribute("aduana")
                cfdiatr.Value = Adu(intJ)
                cfdiAdu.Attributes.Append(cfdiatr)

                cfdiConcep.AppendChild(cfdiAdu)
            End If

            cfdiNod.AppendChild(cfdiConcep)
        Next

        ' And finally we take the Taxes information from the document and append it:
        ' Atributos del Nodo:  <Retencio= impuesto="IVA">
        '    Impuesto:             Clave del imprestá retenido
        '    Monto:	                Importe 

        cfdiatrCol = doc.GetElementsByTagName("Impuestos", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        cfdiatrCol.Item("totalImpuestosTrasladados").Value = Format(CType(decTotIva, Decimal), "###.00").ToString
        ' This is the sum of both withholdings, e.g. 100.00 ISR and 106.67 IVA give "206.67". It
        ' must equal the two Retencion importe values written below.
        cfdiatrCol.Item("totalImpuestosRetenidos").Value = Format(CType(mTotIsrRet + mTotIvaRet, Decimal), "###.00").ToString

        '
        ' Retención 1
        '
        cfdiatrCol = doc.GetElementsByTagName("Retencion", "http://www.sat.gob.mx/cfd/3").Item(0).Attributes
        cfdiatrCol.Item("impuesto").Value = "ISR"
        cfdiatrCol.Item("importe").Value = Format(CType(mTotIsrRet, Decimal), "###.00").ToString
        '
        ' Retención 2
        '
        cfdiatrCol = doc.GetElementsByTagName("Retencion", "http://www.sat.gob.mx/cfd/3").Item(1).Attributes
        cfdiatrCol.Item("impuesto").Value = "IVA"
        cfdiatrCol.Item("importe").Value = Format(CType(mTotIvaRet, Decimal), "###.00").ToString
        '


        cfdiatrCol = doc.GetElementsByTagName("Traslado", "http://www.sat.gob.mx/cfd/3").Item(0).Attributes
        cfdiatrCol.Item("impuesto").Value = "IVA"
        cfdiatrCol.Item("importe").Value = Format(CType(decTotIva, Decimal), "###.00").ToString
        cfdiatrCol.Item("tasa").Value = Format(CType(decPiv, Decimal), "###.00").ToString

        ' Atributos del Comprobante:
        '    SubTotal:         Importe antes de impuestos.
        '    Total:            Gran total del comprobante.

        cfdiatrCol = doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3").Item(0).Attributes

        cfdiatrCol.Item("subTotal").Value = Format(CType(decSubtotal, Decimal), "###.00").ToString
        cfdiatrCol.Item("total").Value = Format(CType(decTotal, Decimal), "###.00").ToString
    End Sub



    Sub Firma()
        Dim Serial As String
        Dim Cert As X509Certificate2
        Dim RFCEnUso As String
        Dim Base64Cert As String
        Dim I As Int16

        Try

            Dim s As MemoryStream = New MemoryStream
            Dim XmlTextWriteri As New XmlTextWriter(s, UTF8withoutBOM)

            ' The chain is taken from the document before noCertificado, certificado and sello are
            ' written below. Valida rebuilds it from the finished document, so the seal verifies
            ' only when the transform's output does not depend on those three attributes.
            doc.Save(XmlTextWriteri)
            Cert = New X509Certificate2(certificadoSello, claveCertSello)
            RFCEnUso = ""
            Serial = Cert.GetSerialNumberString

            For I = 1 To Serial.Length
                If I Mod 2 = 1 Then
                    RFCEnUso = RFCEnUso + Serial(I)
                End If
            Next I

            Base64Cert = Convert.ToBase64String(Cert.Export(X509ContentType.Cert))

            ' Prepare and apply the XSLT
            Dim xmlFinalBin As MemoryStream = New MemoryStream
            Dim XmlTextWriter As New XmlTextWriter(xmlFinalBin, UTF8withoutBOM)
            Dim xtransform As New XslCompiledTransform

            xtransform.Load(xsltCadenaoriginal)
            ' doc.Save leaves the stream at its end. Without this rewind, XPathDocument would read
            ' nothing.
            s.Position = 0

            Dim xmloriginal As New XPathDocument(s)
            xtransform.Transform(xmloriginal, XmlTextWriter)

            Dim Hasher As New System.Security.Cryptography.SHA1CryptoServiceProvider

            xmlFinalBin.Position = 0

            Dim cadenaoriginal As String
            cadenaoriginal = System.Text.Encoding.UTF8.GetString(xmlFinalBin.ToArray())

            ' Prepare the stream of the chain
            Dim orastream As String
            ' The transform output is written by an XmlTextWriter, which escapes &, <, > and
            ' quotes in text. These replacements turn the entities back into literal characters,
            ' so the signed bytes are the plain chain. Valida performs the same replacements, and
            ' the two lists must stay the same or the seal never verifies.
            orastream = Replace(cadenaoriginal, "&amp;", "&")
            orastream = Replace(orastream, "&quot;", Chr(34))
            orastream = Replace(orastream, "&lt;", "<")
            orastream = Replace(orastream, "&gt;", ">")
            orastream = Replace(orastream, "&apos;", "'")

            xmlFinalBin = New MemoryStream(System.Text.Encoding.UTF8.GetBytes(orastream))

            Dim RSA As RSACryptoServiceProvider
            RSA = Cert.PrivateKey

            Dim SignedString As String
            ' SignData with a hash object gives an RSA PKCS#1 v1.5 signature over the SHA-1 hash
            ' of the UTF-8 chain. Valida verifies with the same hash, so changing the algorithm
            ' here requires changing it there too.
            SignedString = Convert.ToBase64String(RSA.SignData(xmlFinalBin.ToArray(), Hasher))

            doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes.Item("noCertificado").Value = RFCEnUso
            doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes.Item("certificado").Value = Base64Cert
            doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes.Item("sello").Value = SignedString
            mFeSelDig = SignedString

        Catch ex As Exception
            ' On any failure only strMsgTim records it, and the three attributes keep whatever
            ' cfdi-base.xml held. BuzonFiscal still calls Valida, and that is what rejects the
            ' document.
            strMsgTim = ex.ToString

        End Try

    End Sub

    Function Valida() As Boolean

        Dim cfdiatrCol As XmlAttributeCollection
        Dim Serial As String
        Dim RFCEnUso As String
        Dim Cert As X509Certificate2
        Dim I As Int16

        Valida = True

        ' First, validate that it indeed complies with the CFDI Schema.
        '

        ' This part adds the schema to the document to be verified and the CFD itself.
        '
        Dim objScnHandler As System.Xml.Schema.ValidationEventHandler = New System.Xml.Schema.ValidationEventHandler(AddressOf ValidationEventHandler)
        doc.Schemas.Add("http://www.sat.gob.mx/cfd/3", esquemaCFDv3)
        doc.Validate(objScnHandler)
        ' The handler only ever sets validSchema to False, and nothing here sets it to True. It
        ' must already be True before Validate for a valid document to pass.
        If validSchema Then
            lstResult.Items.Add("OK Esquema valido")
        Else
            lstResult.Items.Add("Esquema NO valido")
            Return False
        End If

        ' Prepare to extract the chain original and verify if everything is as it should be.
        '
        Dim xmlFinalBin As MemoryStream = New MemoryStream
        Dim XmlTextWriter As New XmlTextWriter(xmlFinalBin, UTF8withoutBOM)
        doc.Save(XmlTextWriter)
        ' Take the attributes of the "Comprobante" node, which is the major node.
        cfdiatrCol = doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes

        ' Get the certificate from the document and extract the serial number to set it beside the "noCertificado" value
        ' of the XML.
        '
        Try
            Cert = New X509Certificate2(Convert.FromBase64String(cfdiatrCol.Item("certificado").Value))
        Catch ex As Exception
            lstResult.Items.Add(ex)
            strMsgTim = ex.ToString
            Return False
        End Try

        ' Check for the Cert private key. Shall appear as false.
        '
        If Cert.HasPrivateKey Then
            lstResult.Items.Add("ERROR El certificado contiene una llave privada")
            strMsgTim = "ERROR El certificado contiene una llave privada"
            ' Valida is set rather than returned, so the serial and seal checks still run and log
            ' their results. Only a schema failure or an unreadable certificate ends the check
            ' early.
            Valida = False
        Else
            lstResult.Items.Add("OK El certificado no contiene una llave privada")
        End If

        ' Check for the Serial Number
        '
        RFCEnUso = ""
        Serial = Cert.GetSerialNumberString

        ' This loop must match the one in Firma character for character. Any difference makes
        ' every document fail the certificate number check.
        For I = 1 To Serial.Length
            If I Mod 2 = 1 Then
                RFCEnUso = RFCEnUso + Serial(I)
            End If
        Next I

        If RFCEnUso = cfdiatrCol.Item("noCertificado").Value Then
            lstResult.Items.Add("OK Numero de certificado")
        Else
            lstResult.Items.Add(String.Format("NO coincide el numero de certificado {0} {1}",
                            RFCEnUso, cfdiatrCol.Item("noCertificado").Value))
            strMsgTim = String.Format("NO coincide el numero de certificado {0} {1}",
                            RFCEnUso, cfdiatrCol.Item("noCertificado").Value.ToString)
            Valida = False
        End If
        '
        ' Check for the seal digitality attribute
        '

        ' Prepare and apply XSLT
        '
        Dim xmlFinalBin1 As MemoryStream = New MemoryStream
        Dim XmlTextWriter1 As New XmlTextWriter(xmlFinalBin1, UTF8withoutBOM)
        Dim xtransform As New XslCompiledTransform

        xtransform.Load(xsltCadenaoriginal)
        ' This is the same rewind as in Firma.
        xmlFinalBin.Position = 0

        Dim xmloriginal As New XPathDocument(xmlFinalBin)
        xtransform.Transform(xmloriginal, XmlTextWriter1)

        Dim Hasher As New System.Security.Cryptography.SHA1CryptoServiceProvider

        xmlFinalBin1.Position = 0

        Dim cadenaoriginal As String
        cadenaoriginal = System.Text.Encoding.UTF8.GetString(xmlFinalBin1.ToArray)

        ' Prepare the stream for the hash. To be verified, the digital certificate is still intact.
        '
        Dim orastream As String
        orastream = Replace(cadenaoriginal, "&amp;", "&")
        orastream = Replace(orastream, "&quot;", Chr(34))
        orastream = Replace(orastream, "&lt;", "<")
        orastream = Replace(orastream, "&gt;", ">")
        orastream = Replace(orastream, "&apos;", "'")

        xmlFinalBin1 = New MemoryStream(System.Text.Encoding.UTF8.GetBytes(orastream))

        Dim RSA As RSACryptoServiceProvider
        RSA = Cert.PublicKey.Key

        If RSA.VerifyData(xmlFinalBin1.ToArray, Hasher, Convert.FromBase64String(cfdiatrCol.Item("sello").Value)) Then
            lstResult.Items.Add("OK Sello valido")
        Else
            lstResult.Items.Add("ERROR Sello es invalido")
            strMsgTim = "ERROR El Sello es invalido"
            Valida = False
        End If

    End Function

    Sub Integra()
        ' Append the Tfd to the main doc under the "Complemento" node.
        '
        Dim rootNode As XmlNode

        ' Import the actual node of the CFD into the timbre it.
        '
        rootNode = doc.DocumentElement("Complemento", "http://www.sat.gob.mx/cfd/3")
        Dim nodoimp As XmlNode
        ' ImportNode gives doc its own copy of the stamp, because a node owned by tim cannot be
        ' appended to doc directly.
        nodoimp = doc.ImportNode(tim.DocumentElement, True)

        ' Add the Timbre node (the node itself and it's atributes) ot the CFD.
        '
        rootNode.AppendChild(nodoimp)
        WriteXmlDoc(doc)


    End Sub

    Sub WriteXmlDoc(ByVal xml As XmlDocument)
        ' Take the XML with the Timbre, with the Certificate and everything and output it!!!
        '
        Dim s As MemoryStream = New MemoryStream
        Dim XmlTextWriteri As New XmlTextWriter(s, UTF8withoutBOM)
        xml.Save(XmlTextWriteri)
        lstResult.Items.Add(UTF8withoutBOM.GetString(s.ToArray))
        archxml = UTF8withoutBOM.GetString(s.ToArray)
    End Sub
    Private Sub Nombre_ArchivoXml()

        Call Eliminar_CaracteresMcli()
        ' No separator is added, so mPathCfd must supply its own.
        strDocXml = mPathCfd + strReferencia + ".xml"

    End Sub

    Public Sub ValidationEventHandler(ByVal sender As Object, ByVal e As System.Xml.Schema.ValidationEventArgs)
        Select Case e.Severity
            Case XmlSeverityType.[Error]
                lstResult.Items.Add("Error: {0}" & e.Message)
                strMsgTim = "Error: {0}" & e.Message.ToString
            Case XmlSeverityType.Warning
                lstResult.Items.Add("Warning: {0}" & e.Message)
                strMsgTim = "Warning: {0}" & e.Message.ToString
        End Select
        ' This runs for warnings as well as errors, so any schema warning also fails Valida.
        ' strMsgTim keeps only the last message.
        validSchema = False
    End Sub
End Class
