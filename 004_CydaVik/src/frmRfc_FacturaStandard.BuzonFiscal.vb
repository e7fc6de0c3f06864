' Builds a tax invoice XML from a template file, signs it, checks it, and sends it to a remote
' stamping web service; it also maps payment-method text to codes and loads a QR image into the
' invoice dataset. BuzonFiscal runs the steps in a fixed order. Crea fills the shared XmlDocument
' doc, Firma signs it, and Valida checks the schema and the signature. The document is then saved,
' TimbraBf loads the returned stamp into tim, Integra merges tim into doc, Variables reads the
' stamp values back, and the stamped file is saved. Errors are mostly caught and their text stored
' in strMsgTim instead of being raised.
Option Explicit On

Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Xml.Schema
Imports System.Xml.Serialization

Imports System.IO
Imports System.Text
Imports System.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.ServiceModel

Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml
Imports System.Security.Cryptography.Pkcs

Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class frmRfc_FacturaStandard

    Inherits System.Windows.Forms.Form

#Region " Variables de conexion y conjunto de datos "


#End Region

#Region "Variables RFC"

#End Region

#Region "Declaraciones y procedimientos de Buzon Fiscal"

#End Region

#Region " Codigo generado por el Diseñador de Windows Forms "

#End Region

    ''' <summary>
    ''' Converts the payment-method text in mMetPag into the two-digit code that Crea writes to
    ''' metodoDePago. Both the accented mixed-case spelling and the unaccented upper-case spelling
    ''' are listed, so "Tarjeta de Débito" and "TARJETA DE DEBITO" both give "28". Any text not
    ''' listed, including an empty string, falls back to "01", the same code as cash.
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
            ' "NO IDENTIFICADO" shares code "99" with "Otros".
            Case "Otros", "OTROS", "NO IDENTIFICADO"
                mMetPagDes = "99"
            Case "Monedero electrónico", "MONEDERO ELECTRONICO"
                mMetPagDes = "05"
            Case "Dinero electrónico", "DINERO ELECTRONICO"
                mMetPagDes = "06"
            Case "Vales de despensa", "VALES DE DESPENSA"
                mMetPagDes = "08"
            Case Else
                mMetPagDes = "01"
        End Select
    End Sub

    ''' <summary>
    ''' Reads an image file once per invoice row and stores its bytes in that row's aJpg column. The
    ''' QR file under modPathBmp is used when present, otherwise a fixed PNG on the current drive.
    ''' </summary>
    Private Sub Cargar_Imagen()
        '**********************************************************
        '*                   Abre Conecion Read Disk              *
        '*          Guarda imagen temporal del codigo QR          *
        '**********************************************************

        cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
        ' Open sits outside the Try, so a failed open raises before the Finally that closes and
        ' disposes the connection is reached.
        cnnBDRFCfactura.Open()
        Try

        ' The view's row count sets the loop bound, but rows are read by the same index from the
        ' underlying tblFactura table, so both must be in the same order.
        For intI = 0 To davFactura.Count - 1
            Try
                ' If this lookup fails, dr1 keeps the row from the previous pass and the image is
                ' written there.
                dr1 = dasFactura.Tables("tblFactura").Rows(intI)
            Catch ex As Exception
            End Try
            ' Both reader variables are cleared each pass so the Finally only closes streams
            ' opened in this iteration.
            br = Nothing
            fs = Nothing
            Try
                If File.Exists(modPathBmp & "QRcfdi.jpg") Then
                    fs = New FileStream(modPathBmp & "QRcfdi.jpg", FileMode.Open)
                Else
                    ' Mid(CurDir, 1, 2) keeps the drive part of the current directory, for example
                    ' "C:", so the fallback image is looked up on that drive.
                    fs = New FileStream(Mid(CurDir, 1, 2) & "\SierraDocs\Imag\sierra1x.png", FileMode.Open) 'encontrarlo
                End If
                br = New BinaryReader(fs)
                Dim imgBytes() As Byte = New Byte(fs.Length) {}
                ' ReadBytes returns an array sized to what was actually read, and it replaces the
                ' array allocated on the line above.
                imgBytes = br.ReadBytes(Convert.ToInt32(fs.Length))
                dr1.Item("aJpg") = imgBytes
            Catch ex As Exception
                ' The fallback stream opened here is closed by the Finally below, because Finally
                ' runs after the Catch.
                fs = New FileStream(Mid(CurDir, 1, 2) & "\SierraDocs\Imag\sierra1x.png", FileMode.Open) 'encontrarlo
                ' mMet is set to 2 only while the message is shown and is restored afterwards.
                ' Other code here tests mMet, for example GrabaXmlBuzFisTim beeps only when it is
                ' 0.
                Dim mMetSav As Integer : mMetSav = mMet : mMet = 2
                Logger.Show("No existe la imagen " & modPathBmp & "QRcfdi.jpg", "Status", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mMet = mMetSav
            Finally
                If br IsNot Nothing Then br.Close()
                If fs IsNot Nothing Then fs.Close()
            End Try
        Next
        Finally
            cnnBDRFCfactura.Close()
            cnnBDRFCfactura.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Drives the whole invoice flow. Stamping only runs when Valida returns True, and the final
    ''' stamped save only runs when TimbraBf returns True. Crea and Firma run unconditionally; a
    ''' failure in Firma is only recorded in strMsgTim, so Valida is what stops the flow.
    ''' </summary>
    Private Sub BuzonFiscal()
        '*********************************************************
        '*       Graba XML en Carpeta Calculado: Buzonfiscal
        '*********************************************************

        modRfc = "XAXA800101AB1"
        ' The signing certificate path is derived from the .cer path by swapping the extension,
        ' for example "sello.cer" becomes "sello.pfx". The .pfx must exist next to it with the
        ' password in mFeSelPsw.
        certificadoSello = Replace(mFeRutCer, ".cer", ".pfx")
        claveCertSello = mFeSelPsw

        CertificadoPac = mUsuPac.Trim
        ClaveCertPac = mPswPac.Trim
        ' Both paths are built from the same three prefixes. The template and the XSLT that
        ' produces the string to sign must sit in the same folder.
        cfdiBase = strPF & strDirSie & strDirCfdi & "\cfdi-base.xml"
        xsltCadenaoriginal = strPF & strDirSie & strDirCfdi & "\cadenaoriginal_3_0.xslt"
        esquemaCFDv3 = "http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv3.xsd"
        Crea()
        Firma()
        If Valida() = True Then
            GrabaXmlBuzFis()
            If TimbraBf() Then
                Integra()
                Variables()
                GrabaXmlBuzFisTim()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the signed document to the stamping service and loads the returned stamp into tim. On
    ''' success it returns True. On a service error it returns Nothing, which a Boolean reads as
    ''' False. Any other exception leaves the function with its default False, and every error text
    ''' goes to strMsgTim.
    ''' </summary>
    Public Function TimbraBf() As Boolean
        '**********************************************************
        '*            Timbrado de la Factura     XML a Buzonfiscal *
        '**********************************************************

        Try
            Dim tramaRecibida As RequestTimbradoCFDType
            Dim certificado As X509Certificate2
            Dim timbrado As TimbradoCFDI

            tramaRecibida = New RequestTimbradoCFDType
            timbrado = New TimbradoCFDI

            ' Client certificate for the service connection, loaded from the path and password set
            ' in BuzonFiscal.
            certificado = New X509Certificate2(CertificadoPac, ClaveCertPac)

            tramaRecibida.InfoBasica = New InfoBasicaType
            tramaRecibida.InfoBasica.RfcEmisor = modRfc
            ' The receiver's tax id is read back from the document rather than from mCliRfc, so
            ' Crea must have run first.
            tramaRecibida.InfoBasica.RfcReceptor = doc.GetElementsByTagName("Receptor", "http://www.sat.gob.mx/cfd/3")(0).Attributes("rfc").Value.ToString

            Dim strXml As New IO.MemoryStream
            Dim xtw As New XmlTextWriter(strXml, UTF8withoutBOM)
            doc.Save(xtw)
            strXml.Position = 0
            tramaRecibida.Documento = New DocumentoType
            ' The request carries the document as UTF-8 bytes without a byte-order mark, the same
            ' encoding used for signing.
            tramaRecibida.Documento.Archivo = strXml.ToArray()

            tramaRecibida.Documento.Tipo = DocumentoTypeTipo.XML
            tramaRecibida.Documento.Version = "3.0"

            timbrado.Url = "https://demotf.buzonfiscal.com/timbrado"
            timbrado.ClientCertificates.Add(certificado)

            ' The security protocol is process-wide, so this setting also affects every other
            ' HTTPS call the application makes afterwards.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12 Or System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls

            Dim tramaEnviar As TimbreFiscalDigital
            Try
                tramaEnviar = timbrado.timbradoCFD(tramaRecibida)
            Catch ex As Exception
                strMsgTim = ex.ToString
                Return Nothing
            End Try

            Dim tmp As New IO.MemoryStream
            Dim tw As New XmlTextWriter(tmp, UTF8withoutBOM)
            ' The response object is serialized back to XML with the stamp namespace as default,
            ' so tim holds a standalone stamp element that Integra can import.
            Dim xs1 As New XmlSerializer(tramaEnviar.GetType, "http://www.sat.gob.mx/TimbreFiscalDigital")
            xs1.Serialize(tw, tramaEnviar)
            tmp.Position = 0

            tim.Load(tmp)
            TimbraBf = True

        Catch ex As Exception
            strMsgTim = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Copies the stamp attributes from doc into form fields after Integra has merged the stamp.
    ''' The elements are found by tag name without a namespace, and the first match is used.
    ''' </summary>
    Public Sub Variables()
        mUuid = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("UUID").Value.ToString
        mCadOriCerSat = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("selloCFD").Value.ToString
        mSelloSat = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("selloSAT").Value.ToString
        mFecCert = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("FechaTimbrado").Value.ToString
        ' The stamp timestamp is re-parsed and rewritten in the fixed ISO-like pattern, so later
        ' string building gets a stable format whatever the service returned.
        mFecCert = Format(CDate(mFecCert), "yyyy-MM-ddTHH:mm:ss").ToString
        mCertSat = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("noCertificadoSAT").Value.ToString
        ' Builds "||1.0|UUID|FechaTimbrado|strSelloCfd|mCertSat||". This overwrites the selloCFD
        ' value stored in mCadOriCerSat above.
        strLinea = "" : strLinea = strLinea & "||"
        strLinea = strLinea & "1.0" & "|"
        strLinea = strLinea & mUuid & "|"
        strLinea = strLinea & mFecCert & "|"
        strLinea = strLinea & strSelloCfd & "|"
        strLinea = strLinea & mCertSat & "||"
        mCadOriCerSat = strLinea
    End Sub

    ''' <summary>
    ''' Saves the stamped document under the reference-based name. bolTimbrar is set only when the
    ''' save succeeds; a failed save leaves it unchanged and stores the error.
    ''' </summary>
    Public Sub GrabaXmlBuzFisTim()
        '**********************************************************
        '*            Graba XML a Buzonfiscal carpeta CF          *
        '**********************************************************

        Nombre_ArchivoXml()
        Try
            ' PreserveWhitespace is turned off before saving, so the saved file does not keep the
            ' whitespace text nodes of the in-memory document.
            doc.PreserveWhitespace = False
            doc.Save(strDocXml)
            If mMet = 0 Then Beep()
            bolTimbrar = True
        Catch ex As Exception
            strMsgTim = ex.ToString
        End Try
    End Sub

    ''' <summary>
    ''' Saves the signed but unstamped document to the same path the stamped version later
    ''' overwrites.
    ''' </summary>
    Public Sub GrabaXmlBuzFis()
        '**********************************************************
        '*            Graba XML a Buzonfiscal carpeta CF          *
        '**********************************************************

        Nombre_ArchivoXml()
        Try
            doc.PreserveWhitespace = False
            doc.Save(strDocXml)
        Catch ex As Exception
            strMsgTim = ex.ToString
        End Try
    End Sub

    ''' <summary>
    ''' Loads the template into doc and fills every header, address, tax and total attribute from
    ''' form fields, then appends one Concepto element per grid row. Attributes are set through
    ''' GetNamedItem, so each one except Domicilio/calle must already exist in the template,
    ''' otherwise a NullReferenceException is raised. The filled document is saved as Cfdi.xml under
    ''' mPathCfd.
    ''' </summary>
    Public Sub Crea()
        '**********************************************************
        '*            Crea Documento Xml                          *
        '**********************************************************
        doc.Load(cfdiBase)
        Dim atts As Xml.XmlAttributeCollection
        Dim xn As XmlNode
        Dim xnl As XmlNodeList

        Dim numero As Integer

        Dim r As New Random
        numero = r.Next(1, 10000)

        'Llena Atributos de tag comprobante
        atts = doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atts.GetNamedItem("fecha").Value = mFeFecDoc
        atts.GetNamedItem("condicionesDePago").Value = "CONTADO"
        atts.GetNamedItem("tipoDeComprobante").Value = strTipoDeComprobante
        atts.GetNamedItem("formaDePago").Value = mForPag
        atts.GetNamedItem("metodoDePago").Value = mMetPagDes
        atts.GetNamedItem("version").Value = "3.2"
        atts.GetNamedItem("LugarExpedicion").Value = mLugExp
        atts.GetNamedItem("NumCtaPago").Value = mCtaPag
        atts.GetNamedItem("TipoCambio").Value = CStr(mTipCam)
        atts.GetNamedItem("Moneda").Value = mMoneda
        atts.GetNamedItem("serie").Value = mFeSer
        ' The folio goes through CInt, so a non-numeric folio throws, and leading zeros are
        ' dropped, for example "007" becomes "7".
        atts.GetNamedItem("folio").Value = CStr(CInt(intFolio.ToString))

        'Llena Atributos de tag Emisor
        atts = doc.GetElementsByTagName("Emisor", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atts.GetNamedItem("rfc").Value = modRfc
        atts.GetNamedItem("nombre").Value = modNombreEmpresa

        'LLena Atributos de tag DomicilioFiscal
        atts = doc.GetElementsByTagName("DomicilioFiscal", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atts.GetNamedItem("codigoPostal").Value = modCodPos
        atts.GetNamedItem("pais").Value = modPai
        atts.GetNamedItem("estado").Value = modEdo
        atts.GetNamedItem("municipio").Value = modMun
        atts.GetNamedItem("localidad").Value = modCiu
        atts.GetNamedItem("colonia").Value = modCol
        atts.GetNamedItem("noExterior").Value = modNum
        atts.GetNamedItem("calle").Value = modDom

        'LLena Atributos de tag ExpedidoEn (LUGAR DE EXPEDICION)

        atts = doc.GetElementsByTagName("ExpedidoEn", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atts.GetNamedItem("codigoPostal").Value = mCpExe
        atts.GetNamedItem("pais").Value = mPaiExe
        atts.GetNamedItem("estado").Value = mEdoExe
        atts.GetNamedItem("municipio").Value = mMunExe
        atts.GetNamedItem("colonia").Value = mColExe
        atts.GetNamedItem("noExterior").Value = mNumExe
        atts.GetNamedItem("calle").Value = mDomExe


        'LLena Atributos de tag RegimenFiscal
        atts = doc.GetElementsByTagName("RegimenFiscal", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atts.GetNamedItem("Regimen").Value = mRegFisEmp

        'Llena Atributos de tag Receptor
        atts = doc.GetElementsByTagName("Receptor", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atts.GetNamedItem("rfc").Value = mCliRfc
        atts.GetNamedItem("nombre").Value = mCliNom

        'LLena Atributos de tag Domicilio
        atts = doc.GetElementsByTagName("Domicilio", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atts.GetNamedItem("codigoPostal").Value = mCliCp
        atts.GetNamedItem("pais").Value = mCliPai
        atts.GetNamedItem("estado").Value = mCliEdo
        atts.GetNamedItem("municipio").Value = mCliMun
        atts.GetNamedItem("localidad").Value = mCliCiu
        atts.GetNamedItem("colonia").Value = mCliCol
        atts.GetNamedItem("noExterior").Value = mCliNum

        ' calle is the one address attribute that may be missing from the template; it is created
        ' when absent and overwritten when present.
        xnl = doc.GetElementsByTagName("Domicilio", "http://www.sat.gob.mx/cfd/3")
        atts = xnl(0).Attributes
        If atts.GetNamedItem("calle") Is Nothing Then
            Dim st As XmlAttribute
            st = doc.CreateAttribute("calle")
            st.Value = mCliDom
            atts.Append(st)
        Else
            atts.GetNamedItem("calle").Value = mCliDom
        End If

        ' Llena Atributos del Tag Conceptos con sus hijos --------------->>>>>>>>>>>>>

        Dim elem As XmlElement
        Dim xe0 As XmlElement
        Dim decTraImp As Decimal : decTraImp = 0
        Dim st1 As XmlAttribute

        xn = doc.GetElementsByTagName("Conceptos", "http://www.sat.gob.mx/cfd/3")(0)

        ' Each grid row becomes a Concepto appended to the template's Conceptos node, in grid
        ' order. The grid's current row is set to intJ so the same index reads from davCardex.
        For intJ = 0 To davCardex.Count - 1
            elem = doc.CreateElement("cfdi", "Concepto", "http://www.sat.gob.mx/cfd/3")
            grdCardex.CurrentRowIndex = intJ
            strIns = davCardex(grdCardex.CurrentRowIndex).Item("aClave").Trim
            strTxt = davCardex(grdCardex.CurrentRowIndex).Item("aDescripcion").Trim
            strSpa = strTxt.Trim
            ' Sustituir_Blancos works on strSpa and leaves its result in strR, which is read back
            ' as the cleaned description.
            Call Sustituir_Blancos()
            strTxt = strR.Trim
            decCan = davCardex(grdCardex.CurrentRowIndex).Item("aCantidad")
            strUni = davCardex(grdCardex.CurrentRowIndex).Item("aUnidad")
            decUni = davCardex(grdCardex.CurrentRowIndex).Item("aUnitario")
            decExt = davCardex(grdCardex.CurrentRowIndex).Item("aExtension")

            st1 = doc.CreateAttribute("cantidad")
            ' The "###.00" format always gives two decimals but no leading zero, so 1234.5 becomes
            ' "1234.50" and 0.5 becomes ".50".
            st1.Value = Format(decCan, "###.00").ToString
            elem.Attributes.Append(st1)

            ' unidad is only written when the unit text is not blank; an empty unit leaves the
            ' attribute out.
            If Len(strUni.Trim) > 0 Then
                st1 = doc.CreateAttribute("unidad")
                st1.Value = strUni.Trim
                elem.Attributes.Append(st1)
            End If

            st1 = doc.CreateAttribute("descripcion")
            st1.Value = strIns.Trim + " " + strTxt.Trim
            elem.Attributes.Append(st1)

            st1 = doc.CreateAttribute("valorUnitario")
            st1.Value = Format(decUni, "###.00").ToString
            elem.Attributes.Append(st1)

            st1 = doc.CreateAttribute("importe")
            st1.Value = Format(decExt, "###.00").ToString
            elem.Attributes.Append(st1)

            ' Customs data is added only when the Ped entry for this row is non-empty. Ped, Fec
            ' and Adu are indexed by the same row number, so they must line up with the grid rows.
            If Len(Ped(intJ)) > 0 Then

                xe0 = doc.CreateElement("cfdi", "InformacionAduanera", "http://www.sat.gob.mx/cfd/3")

                st1 = doc.CreateAttribute("numero")
                st1.Value = Ped(intJ)
                xe0.Attributes.Append(st1)

                ' The Fec entry must parse as a date, otherwise CDate throws and the document
                ' build stops. Only the date part is kept, as yyyy-MM-dd.
                datFecFe = CDate(Fec(intJ))
                strFecFe = Format(datFecFe.Date, "yyyy-MM-dd")
                st1 = doc.CreateAttribute("fecha")
                st1.Value = strFecFe
                xe0.Attributes.Append(st1)

                st1 = doc.CreateAttribute("aduana")
                st1.Value = Adu(intJ)
                xe0.Attributes.Append(st1)

                elem.AppendChild(xe0)

            End If

            xn.AppendChild(elem)

        Next intJ

        ' A tax rate of zero is replaced by 16, so the Traslado rate is written as "16.00".
        If decPiv = 0 Then decPiv = 16

        'LLena Atributos de tag Impuestos
        atts = doc.GetElementsByTagName("Impuestos", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atts.GetNamedItem("totalImpuestosTrasladados").Value = Format(decTotIva, "###.00").ToString
        atts.GetNamedItem("totalImpuestosRetenidos").Value = Format(mTotIsrRet + mTotIvaRet, "###.00").ToString
        'LLena Atributos de tag Retencion
        atts = doc.GetElementsByTagName("Retencion", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atts.GetNamedItem("impuesto").Value = "ISR"
        atts.GetNamedItem("importe").Value = Format(mTotIsrRet, "###.00").ToString

        ' The template must hold two Retencion elements. The first is filled as ISR and the second
        ' as IVA, and the retained total above is their sum.
        atts = doc.GetElementsByTagName("Retencion", "http://www.sat.gob.mx/cfd/3")(1).Attributes
        atts.GetNamedItem("impuesto").Value = "IVA"
        atts.GetNamedItem("importe").Value = Format(mTotIvaRet, "###.00").ToString

        'LLena Atributos de tag Traslado
        atts = doc.GetElementsByTagName("Traslado", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atts.GetNamedItem("impuesto").Value = "IVA"
        atts.GetNamedItem("importe").Value = Format(decTotIva, "###.00").ToString
        atts.GetNamedItem("tasa").Value = Format(decPiv, "###.00").ToString

        'LLena Atributos de tag Comprobante
        atts = doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atts.GetNamedItem("subTotal").Value = Format(decSubtotal, "###.00").ToString
        atts.GetNamedItem("total").Value = Format(decTotTot, "###.00").ToString

        doc.Save(mPathCfd & "Cfdi.xml")


    End Sub

    ''' <summary>
    ''' Signs the document. doc is written out as UTF-8 without a BOM, turned into a pipe-style
    ''' string by the XSLT, and that string is signed with the private key of the .pfx certificate
    ''' using RSA with SHA-1. The certificate number, the Base64 certificate and the signature are
    ''' then written to Comprobante. Any failure is stored in strMsgTim and the attributes stay as
    ''' they were.
    ''' </summary>
    Public Sub Firma()
        '**********************************************************
        '*            Firma Digital                               *
        '**********************************************************
        Try
            Dim cer2 As X509Certificate2
            Dim certificadoB64 As String
            Dim oMemoryStream As System.IO.MemoryStream
            Dim oMemoryStream2 As System.IO.MemoryStream
            Dim xtw As XmlTextWriter
            Dim numSerie As String
            Dim parte1 As String
            Dim i As Short

            oMemoryStream = New System.IO.MemoryStream
            xtw = New XmlTextWriter(oMemoryStream, UTF8withoutBOM)
            doc.Save(xtw)
            cer2 = New X509Certificate2(certificadoSello, claveCertSello)
            parte1 = ""
            numSerie = cer2.GetSerialNumberString()
            ' Keeps the characters at odd positions (zero-based 1, 3, 5…) of the hex serial. For
            ' an even-length serial "3330303031", positions 1, 3, 5, 7 and 9 give "30001".
            For i = 1 To numSerie.Length
                If i Mod 2 = 1 Then
                    parte1 += numSerie(i)
                End If
            Next
            ' Only the public certificate is exported (X509ContentType.Cert), so the embedded
            ' certificate carries no private key, which Valida checks.
            certificadoB64 = Convert.ToBase64String(cer2.Export(X509ContentType.Cert))

            'CADENA ORIGINAL
            Dim xtw2 As XmlTextWriter
            Dim transformador As XslCompiledTransform
            oMemoryStream2 = New System.IO.MemoryStream
            xtw2 = New XmlTextWriter(oMemoryStream2, UTF8withoutBOM)
            transformador = New XslCompiledTransform
            transformador.Load(xsltCadenaoriginal)
            oMemoryStream.Position = 0
            Dim xpath_doc As XPathDocument = New XPathDocument(oMemoryStream)
            transformador.Transform(xpath_doc, xtw2)
            Dim sha As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider
            oMemoryStream2.Position = 0
            Dim utf8 As String
            utf8 = Encoding.UTF8.GetString(oMemoryStream2.ToArray())
            ' The XSLT output may hold XML entity escapes. Turning them back into plain characters
            ' makes the signed bytes match the literal text of the string.
            utf8 = Replace(utf8, "&amp;", "&")
            utf8 = Replace(utf8, "&quot;", """")
            utf8 = Replace(utf8, "&lt;", "<")
            utf8 = Replace(utf8, "&gt;", ">")
            utf8 = Replace(utf8, "&apos;", "'")
            oMemoryStream2 = New System.IO.MemoryStream(Encoding.UTF8.GetBytes(utf8))
            Dim rsa67 As System.Security.Cryptography.RSACryptoServiceProvider
            rsa67 = cer2.PrivateKey
            Dim sello As String
            sello = Convert.ToBase64String(rsa67.SignData(oMemoryStream2.ToArray(), sha))

            'Llena Atributos de tag Comprobante


            doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes("noCertificado").Value = parte1
            doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes("certificado").Value = certificadoB64
            doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes("sello").Value = sello
            mFeSelDig = sello

        Catch ex As Exception
            strMsgTim = ex.ToString
        End Try
    End Sub

    ''' <summary>
    ''' Checks the signed document in three ways. It validates against the schema, then checks that
    ''' the embedded certificate has no private key and that its derived number matches
    ''' noCertificado. Last, it rebuilds the string to sign and verifies the signature with the
    ''' certificate's public key. After the schema step every check runs even if an earlier one
    ''' failed, so strMsgTim keeps only the last failure message.
    ''' </summary>
    Public Function Valida() As Boolean

        '**********************************************************
        '*            Valida XML FIRMADO         *
        '**********************************************************

        Dim Comprobante As Xml.XmlAttributeCollection
        Dim cadenaNoCertificado As String
        Dim cer As X509Certificate2
        Dim eventoValidacionEsquema As ValidationEventHandler
        Dim parte1 As String
        Dim i As Short
        Dim oMemoryStream2 As System.IO.MemoryStream
        Dim xtw As XmlTextWriter

        Valida = True

        eventoValidacionEsquema = New ValidationEventHandler(AddressOf ValidationEventHandler)
        ' The schema is added to doc.Schemas on each call. ValidationEventHandler clears
        ' validSchema on any error or warning. The method relies on validSchema being True
        ' beforehand, because it is not set here.
        doc.Schemas.Add("http://www.sat.gob.mx/cfd/3", esquemaCFDv3)
        doc.Validate(eventoValidacionEsquema)

        If Me.validSchema Then
        Else
            Return False
        End If

        '->>>>>>            Autenticidad        >>>>>>>>>>>>>>>

        oMemoryStream2 = New System.IO.MemoryStream
        xtw = New XmlTextWriter(oMemoryStream2, UTF8withoutBOM)
        doc.Save(xtw)
        Comprobante = doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        'CERTIFICADO
        Try
            cer = New X509Certificate2(Convert.FromBase64String(Comprobante.GetNamedItem("certificado").Value))
        Catch ex As Exception
            strMsgTim = ex.ToString
            ' An unreadable Base64 certificate returns Nothing, which is read as False.
            Return Nothing
        End Try


        If cer.HasPrivateKey Then
            strMsgTim = "ERROR El certificado contiene una llave privada"
            Valida = False
        End If

        parte1 = ""
        cadenaNoCertificado = cer.GetSerialNumberString()

        ' Uses the same odd-position extraction as Firma, so a certificate with the same serial
        ' gives the same number.
        For i = 1 To cadenaNoCertificado.Length
            If i Mod 2 = 1 Then
                parte1 += cadenaNoCertificado(i)
            End If
        Next

        If parte1 <> Comprobante.GetNamedItem("noCertificado").Value Then
            strMsgTim = "NO coincide el numero de certificado {0} {1} " + parte1 + Comprobante.GetNamedItem("noCertificado").Value.ToString
            Valida = False
        End If

        'CADENA ORIGINAL
        Dim xtw2 As XmlTextWriter
        Dim oMemoryStream3 As System.IO.MemoryStream
        Dim transformador As XslCompiledTransform

        oMemoryStream3 = New System.IO.MemoryStream
        xtw2 = New XmlTextWriter(oMemoryStream3, UTF8withoutBOM)
        transformador = New XslCompiledTransform

        transformador.Load(xsltCadenaoriginal)

        ' The string to verify is rebuilt from doc as saved at this point, including
        ' noCertificado, certificado and sello, using the same XSLT and entity rules as Firma.
        oMemoryStream2.Position = 0

        Dim xpath_doc As XPathDocument = New XPathDocument(oMemoryStream2)

        transformador.Transform(xpath_doc, xtw2)


        'Crear algoritmo sha1
        Dim sha As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider

        oMemoryStream3.Position = 0

        Dim utf8 As String

        utf8 = Encoding.UTF8.GetString(oMemoryStream3.ToArray())

        utf8 = Replace(utf8, "&amp;", "&")
        utf8 = Replace(utf8, "&quot;", """")
        utf8 = Replace(utf8, "&lt;", "<")
        utf8 = Replace(utf8, "&gt;", ">")
        utf8 = Replace(utf8, "&apos;", "'")

        oMemoryStream3 = New System.IO.MemoryStream(Encoding.UTF8.GetBytes(utf8))

        Dim publicKey As System.Security.Cryptography.RSACryptoServiceProvider = cer.PublicKey.Key

        If publicKey.VerifyData(oMemoryStream3.ToArray(), sha, Convert.FromBase64String(Comprobante.GetNamedItem("sello").Value)) = False Then
            strMsgTim = "ERROR El Sello es invalido"
            Valida = False
        End If

    End Function

    ''' <summary>
    ''' Imports the stamp element from tim into doc and appends it under the root's first
    ''' Complemento child. That child must exist in the template, otherwise it is Nothing and
    ''' AppendChild throws.
    ''' </summary>
    Public Sub Integra()

        Dim complemento As XmlNode = doc.DocumentElement("Complemento", "http://www.sat.gob.mx/cfd/3")

        Dim nodoimportado As XmlNode = doc.ImportNode(tim.DocumentElement, True)

        complemento.AppendChild(nodoimportado)
        ' Keeps the merged document as a string in archxml, encoded UTF-8 without a BOM.
        WriteXmlDoc(doc)

    End Sub

    Public Sub WriteXmlDoc(ByVal xml As XmlDocument)

        Dim oMemoryStream As System.IO.MemoryStream

        oMemoryStream = New System.IO.MemoryStream

        Dim xtw As XmlTextWriter

        xtw = New XmlTextWriter(oMemoryStream, UTF8withoutBOM)
        xml.Save(xtw)
        archxml = UTF8withoutBOM.GetString(oMemoryStream.ToArray())

    End Sub

    ''' <summary>
    ''' Builds the save path from mPathCfd and strReferencia after Eliminar_CaracteresMcli has run,
    ''' so both saves of the same invoice go to one file.
    ''' </summary>
    Private Sub Nombre_ArchivoXml()
        Eliminar_CaracteresMcli()
        strDocXml = mPathCfd & strReferencia & ".xml"

    End Sub

    ''' <summary>
    ''' Schema callback used by Valida. Errors and warnings both mark the document invalid, and each
    ''' message replaces the previous one, so strMsgTim keeps only the last.
    ''' </summary>
    Public Sub ValidationEventHandler(ByVal sender As Object, ByVal e As System.Xml.Schema.ValidationEventArgs)
        Select Case e.Severity
            Case XmlSeverityType.Error
                strMsgTim = "Error: {0}" & e.Message.ToString
            Case XmlSeverityType.Warning
                strMsgTim = "Warning: {0}" & e.Message.ToString
        End Select
        Me.validSchema = False
    End Sub

    ''' <summary>
    ''' Handles changes in two combo boxes, but the text is always taken from cmbForPag, whichever
    ''' control raised the event.
    ''' </summary>
    Private Sub cmbForPag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbForPag.SelectedIndexChanged, ComboBox3.SelectedIndexChanged
        txtForPag.Text = cmbForPag.SelectedItem
        cmbForPag.Visible = True
        btnCmbForPag.Visible = False
    End Sub

End Class
