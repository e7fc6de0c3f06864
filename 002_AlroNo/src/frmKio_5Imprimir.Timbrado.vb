' Builds, signs, validates and stamps a CFDI invoice XML held in doc, through one of two stamping
' services. Both entry paths first store certificate, password and template paths in shared
' fields. They then call Crea to fill the template from form fields and grid rows, and Firma to
' derive the cadena original through XSLT and write the RSA-SHA1 seal. SolucionFactible saves doc
' to strDocXml, sends that file to the SF connector and writes the returned stamped CFDI over the
' same file; BuzonFiscal sends the serialized doc to a web service and loads the returned timbre
' into tim. Results reach the rest of the form through mUuid, mSelloSat, mFecCert, mCertSat,
' strMsgTim and bolTimbrar.
Partial Public Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form

    'Variables Buzon Fiscal

    Private Sub SolucionFactible()
        'Variables Buzon Fiscal
        certificadoSello = Replace(mFeRutCer, ".cer", ".pfx")
        claveCertSello = mFeSelPsw
        CertificadoPac = mUsuPac.Trim()
        ClaveCertPac = mPswPac.Trim()
        ' The template, the 3.2 cadena-original stylesheet and the schema all sit in the folder
        ' built from strPF, strDirSie and strDirCfdi. Crea loads cfdiBase and Firma loads
        ' xsltCadenaoriginal, so these must be set before either runs.
        cfdiBase = strPF + strDirSie + strDirCfdi + "\cfdi-base32.xml"
        xsltCadenaoriginal = strPF + strDirSie + strDirCfdi + "\cadenaoriginal_3_2.xslt"
        esquemaCFDv3 = strPF + strDirSie + strDirCfdi + "\cfdv32.xsd"
        lstResult.Items.Clear()
        bolTimbrar = False
        ' Crea has no handler of its own. A missing template file, element or attribute surfaces
        ' here and ends the run with bolTimbrar False, before anything is signed or saved.
        Try
            Crea()
            bolErrTem = False
        Catch ex As Exception
            bolErrTem = True
        End Try
        If bolErrTem Then
            bolTimbrar = False
            Exit Sub
        End If
        remueveBlancos()
        ' Firma records its own errors in strMsgTim rather than throwing them.
        Try
            Firma()
            bolErrTem = False
        Catch ex As Exception
            bolErrTem = True
        End Try
        If bolErrTem Then
            bolTimbrar = False
            Exit Sub
        End If
        ' Only a document that Valida accepts is saved, and only a saved file is sent. TimbraSf
        ' reads the invoice from the file at strDocXml, not from doc.
        Try
            If (Valida()) Then
                graba_xlmSolFac()
                If System.IO.File.Exists(strDocXml) Then
                    TimbraSf()
                End If
            End If
        Catch ex As Exception
            strMsgTim = ex.Message.ToString
        End Try
    End Sub
    ''' <summary>
    ''' Saves the signed doc to the path in strDocXml, after calling Nombre_ArchivoXml. Errors are
    ''' listed in lstResult and kept in strMsgTim without being rethrown, so the caller checks
    ''' File.Exists instead.
    ''' </summary>
    Public Sub graba_xlmSolFac()
        Nombre_ArchivoXml()
        Try
            doc.PreserveWhitespace = False
            doc.Save(strDocXml)
            Me.lstResult.Items.Add("OK " & "Archivo " & strDocXml.ToString & " Creado con Exito!")
        Catch ex As Exception
            Me.lstResult.Items.Add(ex)
            strMsgTim = ex.ToString
        End Try
    End Sub

    ''' <summary>
    ''' Sends the saved file to the connector and, on success, replaces it with the stamped CFDI
    ''' returned. It returns the response text with its wrapper tags removed, and success is
    ''' signalled only through bolTimbrar. Exceptions from the connector call itself are not caught
    ''' here and reach the caller.
    ''' </summary>
    Public Function TimbraSf()
        bolTimbrar = False
        Dim doc As Xml.XmlDocument
        Dim tim As SF_ConectorWS_TypeLib.Timbrar = New SF_ConectorWS_TypeLib.Timbrar
        Dim strRespuesta As String

        doc = New Xml.XmlDocument()

        strRespuesta = tim.timbrarCFDI(CertificadoPac, ClaveCertPac, strDocXml, mStaFac)

        ' With the wrapper gone, the remaining elements are found by name anywhere in the
        ' document; LoadXml still needs what is left to be well-formed.
        strRespuesta = strRespuesta.Replace("<CFDIResultadoCertificacion>", "")
        strRespuesta = strRespuesta.Replace("</CFDIResultadoCertificacion>", "")
        Try
            doc.LoadXml(strRespuesta)
            Try

                ' The first two status elements must both read 200. VB's And evaluates both sides,
                ' so a response with fewer than two status elements yields Nothing for index 1 and
                ' throws into the inner handler, which sets strMsgTim.
                If (doc.GetElementsByTagName("status")(0).InnerText = "200" And doc.GetElementsByTagName("status")(1).InnerText = "200") Then
                    mUuid = doc.GetElementsByTagName("UUID")(0).InnerText
                    mSelloSat = doc.GetElementsByTagName("SelloSAT")(0).InnerText
                    mFecCert = doc.GetElementsByTagName("FechaTimbrado")(0).InnerText
                    ' Reformats the timbrado date to the pattern yyyy-MM-ddTHH:mm:ss. CDate parses
                    ' with the current culture, and an unparsable value throws into the handler
                    ' below.
                    mFecCert = Format((CDate(mFecCert)), "yyyy-MM-ddTHH:mm:ss").ToString
                    mCadOriCerSat = doc.GetElementsByTagName("CadenaOriginal")(0).InnerText
                    mCertSat = doc.GetElementsByTagName("CertificadoSAT")(0).InnerText

                    ' dllxml holds the whole stamped CFDI as text. graba_xlmSolFactTim writes it
                    ' verbatim over strDocXml, replacing the unstamped file saved earlier.
                    dllxml = doc.GetElementsByTagName("CFDI")(0).InnerText

                    graba_xlmSolFactTim()
                    ' If that write failed, bolTimbrar stays False and Leer_FechaSf is skipped.
                    If bolErrorTimbrar Then Return strRespuesta
                Else
                    ' On rejection, the first two mensaje texts are joined with two spaces into
                    ' strMsgTim. If fewer than two exist, the lookup throws into the handler below
                    ' instead.
                    strMsgTim = doc.GetElementsByTagName("mensaje")(0).InnerText + "  " + doc.GetElementsByTagName("mensaje")(1).InnerText

                    Return strRespuesta
                End If
                ' Reads back the file just written and overwrites mCertSat and mFecCert from its
                ' TimbreFiscalDigital attributes. mFecCert then holds the attribute text as
                ' written, not the value reformatted above.
                Leer_FechaSf()

                If Not bolErrorTimbrar Then
                    bolTimbrar = True
                End If

            Catch ex As Exception
                strMsgTim = ex.Message.ToString
            End Try

        Catch ex As Exception
            strMsgTim = ex.Message.ToString
        End Try
        Return strRespuesta
    End Function

    ''' <summary>
    ''' bolErrorTimbrar is set True first, so any failure below leaves it True; only a completed
    ''' write clears it. Passing False to StreamWriter overwrites the file rather than appending to
    ''' it.
    ''' </summary>
    Public Sub graba_xlmSolFactTim()
        bolErrorTimbrar = True
        Nombre_ArchivoXml()
        Try
            Dim oStream As _
                System.IO.StreamWriter = _
                New System.IO.StreamWriter(strDocXml, False)

            oStream.Write(dllxml)
            oStream.Close()
            bolErrorTimbrar = False
        Catch ex As Exception
            Me.lstResult.Items.Add(ex)
            strMsgTim = ex.ToString
        End Try
    End Sub

    ''' <summary>
    ''' Loads the XML at the form's strDocXml, copied into a local of the same name. The lookup by
    ''' tfd:TimbreFiscalDigital matches the element's qualified name, so the saved file must use the
    ''' tfd prefix. lstResult is cleared first, which drops the messages from the save.
    ''' </summary>
    Private Sub Leer_FechaSf()
        bolErrorTimbrar = True
        lstResult.Items.Clear()
        Dim strDocXml As String, docu As New Xml.XmlDocument
        strDocXml = Me.strDocXml
        Try
            docu.Load(strDocXml)
            mCertSat = docu.GetElementsByTagName("tfd:TimbreFiscalDigital")(0).Attributes("noCertificadoSAT").Value
            mFecCert = docu.GetElementsByTagName("tfd:TimbreFiscalDigital")(0).Attributes("FechaTimbrado").Value
            bolErrorTimbrar = False
        Catch ex As Exception
            lstResult.Items.Add(ex.ToString)
            strMsgTim = ex.ToString
        End Try
    End Sub

    ''' <summary>
    ''' Alternative stamping path using the 3.0 stylesheet and the schema at the SAT URL. The fixed
    ''' value put in modRfc is what Crea writes as the emitter RFC and what TimbraBf sends as
    ''' RfcEmisor. None of these steps is wrapped in a handler here, so an exception from Crea
    ''' reaches the caller.
    ''' </summary>
    Private Sub BuzonFiscal()
        'Variables Buzon Fiscal
        modRfc = "AAAA010101AAA"
        certificadoSello = Replace(mFeRutCer, ".cer", ".pfx")
        claveCertSello = mFeSelPsw
        CertificadoPac = mUsuPac.Trim()
        ClaveCertPac = mPswPac.Trim()
        cfdiBase = strPF + strDirSie + strDirCfdi + "\cfdi-base.xml"
        xsltCadenaoriginal = strPF + strDirSie + strDirCfdi + "\cadenaoriginal_3_0.xslt"
        esquemaCFDv3 = "http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv3.xsd"

        Crea()
        Firma()
        ' The last three steps run only if TimbraBf returned True: Integra, then Variables reads
        ' the TimbreFiscalDigital from doc, then the stamped doc is saved.
        If (Valida()) Then
            GrabaXmlBuzFis()
            If (TimbraBf()) Then
                Integra()
                Variables()
                GrabaXmlBuzFisTim()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True only after the service answered and its result was serialized into tim. Every
    ''' failure path leaves the implicit return value at its default, False.
    ''' </summary>
    Public Function TimbraBf() As Boolean
        Try
            Dim RequestTimbrado01 As New RequestTimbradoCFDType()
            Dim Servicio As New TimbradoCFDI()
            ' Here mUsuPac and mPswPac, trimmed into CertificadoPac and ClaveCertPac, serve as a
            ' certificate file path and its password for the client certificate.
            Dim cert As New Security.Cryptography.X509Certificates.X509Certificate2(CertificadoPac, ClaveCertPac)
            RequestTimbrado01.InfoBasica = New InfoBasicaType()
            RequestTimbrado01.InfoBasica.RfcEmisor = modRfc
            ' RfcReceptor is read back from the Receptor rfc attribute that Crea set from mCliRfc.
            RequestTimbrado01.InfoBasica.RfcReceptor = doc.GetElementsByTagName("Receptor", "http://www.sat.gob.mx/cfd/3")(0).Attributes("rfc").Value
            Dim documentoXmlStream = New System.IO.MemoryStream()
            ' The document is serialized through UTF8withoutBOM into memory, and the bytes are
            ' sent as Archivo; ToArray copies the whole buffer whatever Position is.
            Dim xmlwriter As New System.Xml.XmlTextWriter(documentoXmlStream, UTF8withoutBOM)
            doc.Save(xmlwriter)
            documentoXmlStream.Position = 0
            RequestTimbrado01.Documento = New DocumentoType()
            RequestTimbrado01.Documento.Archivo = documentoXmlStream.ToArray()
            RequestTimbrado01.Documento.Tipo = DocumentoTypeTipo.XML
            RequestTimbrado01.Documento.Version = "3.0"
            Servicio.Url = "https://demotf.buzonfiscal.com/timbrado"
            Servicio.ClientCertificates.Add(cert)
            ' This sets the allowed protocols for the whole process, not only for this request,
            ' and must happen before the call.
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12 Or Net.SecurityProtocolType.Tls11 Or Net.SecurityProtocolType.Tls
            Dim timbradoCfdResult As TimbreFiscalDigital

            Try
                timbradoCfdResult = Servicio.timbradoCFD(RequestTimbrado01)
            Catch ex As Exception
                lstResult.Items.Add(ex)
                strMsgTim = ex.ToString
                TimbraBf = False
                Exit Function
            End Try
            Dim documentoTimbradoXmlStream = New System.IO.MemoryStream()
            Dim xmlWriterTimbrado As New System.Xml.XmlTextWriter(documentoTimbradoXmlStream, UTF8withoutBOM)
            ' Serializes the returned object under the TimbreFiscalDigital namespace, rewinds the
            ' stream and loads the bytes into tim.
            Dim xmlSerializer As New System.Xml.Serialization.XmlSerializer(timbradoCfdResult.GetType(), "http://www.sat.gob.mx/TimbreFiscalDigital")
            xmlSerializer.Serialize(xmlWriterTimbrado, timbradoCfdResult)
            documentoTimbradoXmlStream.Position = 0
            tim.Load(documentoTimbradoXmlStream)
            TimbraBf = True
        Catch ex As Exception
            strMsgTim = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Shows the stamp values from doc in lstResult and copies them into the shared fields. The
    ''' unprefixed name TimbreFiscalDigital matches only an element whose qualified name has no
    ''' prefix. The first such element must exist, or the sub throws.
    ''' </summary>
    Sub Variables()
        lstResult.Items.Add("UUID: " & doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("UUID").Value)
        lstResult.Items.Add("Sello CFD: " & doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("selloCFD").Value)
        lstResult.Items.Add("Fecha de Timbrado: " & doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("FechaTimbrado").Value)
        lstResult.Items.Add("Sello SAT: " & doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("selloSAT").Value)
        lstResult.Items.Add("Sello SAT: " & doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("noCertificadoSAT").Value)
        lstResult.Items.Add("Certificado: " & doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes("certificado").Value)

        mUuid = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("UUID").Value.ToString
        mCadOriCerSat = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("selloCFD").Value.ToString
        mSelloSat = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("selloSAT").Value.ToString
        mFecCert = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("FechaTimbrado").Value.ToString
        mFecCert = Format((CDate(mFecCert)), "yyyy-MM-ddTHH:mm:ss").ToString
        mCertSat = doc.GetElementsByTagName("TimbreFiscalDigital")(0).Attributes("noCertificadoSAT").Value.ToString

        ' Builds the stamp's original string by joining fields with pipes and wrapping them in
        ' double pipes. With mUuid U, mFecCert F, strSelloCfd S and mFeCer C, the result is
        ' ||1.0|U|F|S|C||, which replaces the selloCFD value stored in mCadOriCerSat above.
        strLinea = ""
        strLinea = strLinea & "||"
        strLinea = strLinea & "1.0|"
        strLinea = strLinea & mUuid & "|"
        strLinea = strLinea & mFecCert & "|"
        strLinea = strLinea & strSelloCfd & "|"
        strLinea = strLinea & mFeCer & "||"

        mCadOriCerSat = strLinea

    End Sub

    ''' <summary>
    ''' Saves the stamped doc. bolTimbrar is set True only when the save succeeds; a failed save
    ''' leaves it at its prior value.
    ''' </summary>
    Public Sub GrabaXmlBuzFisTim()
        Nombre_ArchivoXml()
        Try
            doc.PreserveWhitespace = False
            doc.Save(strDocXml)
            Me.lstResult.Items.Add("OK " & "Archivo " & strDocXml.ToString & " Creado con Exito!")
            Beep()
            bolTimbrar = True
        Catch ex As Exception
            lstResult.Items.Add(ex)
            strMsgTim = ex.ToString
        End Try
    End Sub
    ''' <summary>
    ''' Saves the signed but unstamped doc before it is sent; unlike GrabaXmlBuzFisTim, it does not
    ''' touch bolTimbrar.
    ''' </summary>
    Public Sub GrabaXmlBuzFis()
        Nombre_ArchivoXml()
        Try
            doc.PreserveWhitespace = False
            doc.Save(strDocXml)
            Me.lstResult.Items.Add("OK " & "Archivo " & strDocXml.ToString & " Creado con Exito!")
        Catch ex As Exception
            lstResult.Items.Add(ex)
            strMsgTim = ex.ToString
        End Try
    End Sub
    ''' <summary>
    ''' Fills doc from the cfdiBase template. Each (0) lookup and each attribute indexer assumes the
    ''' template already holds that element and attribute; a missing one yields Nothing and then a
    ''' NullReferenceException that reaches the caller.
    ''' </summary>
    Public Sub Crea()
        doc.Load(cfdiBase)
        Dim r As System.Random = New System.Random
        Dim intAle As Integer
        intAle = r.Next(1, 10000)
        Dim atl As Xml.XmlAttributeCollection

        atl = doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atl("fecha").Value = mFeFecDoc
        atl("condicionesDePago").Value = "CONTADO"
        atl("tipoDeComprobante").Value = "ingreso"
        atl("formaDePago").Value = mForPag
        atl("metodoDePago").Value = mMetPagDes
        atl("version").Value = "3.2"
        atl("LugarExpedicion").Value = mLugExp
        atl("NumCtaPago").Value = mCtaPag
        atl("TipoCambio").Value = "1.00"
        atl("Moneda").Value = "MXP"
        atl("folio").Value = intFolio
        atl("serie").Value = mFeSer

        atl = doc.GetElementsByTagName("Emisor", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atl("rfc").Value = modRfc
        atl("nombre").Value = modNombreEmpresa

        atl = doc.GetElementsByTagName("DomicilioFiscal", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atl("codigoPostal").Value = modCodPos
        atl("pais").Value = modPai
        atl("estado").Value = modEdo
        atl("municipio").Value = modMun
        atl("localidad").Value = modCiu
        atl("colonia").Value = modCol
        atl("noExterior").Value = modNum
        atl("calle").Value = modDom

        atl = doc.GetElementsByTagName("ExpedidoEn", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atl("codigoPostal").Value = mCpExe
        atl("pais").Value = mPaiExe
        atl("estado").Value = mEdoExe
        atl("municipio").Value = mMunExe
        atl("colonia").Value = mColExe
        atl("noExterior").Value = mNumExe
        atl("calle").Value = mDomExe

        atl = doc.GetElementsByTagName("RegimenFiscal", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atl("Regimen").Value = mRegFisEmp

        atl = doc.GetElementsByTagName("Receptor", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atl("rfc").Value = mCliRfc
        atl("nombre").Value = mCliNom

        atl = doc.GetElementsByTagName("Domicilio", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atl("codigoPostal").Value = mCliCp
        atl("pais").Value = mCliPai
        atl("estado").Value = mCliEdo
        atl("municipio").Value = mCliMun
        atl("localidad").Value = mCliCiu
        atl("colonia").Value = mCliCol
        atl("noExterior").Value = mCliNum
        ' Lookup is by local name and namespace, so Domicilio does not match DomicilioFiscal. If
        ' the template lacks a calle attribute, one is created and appended; otherwise the
        ' existing value is replaced.
        Dim LisNod As Xml.XmlNodeList = doc.GetElementsByTagName("Domicilio", "http://www.sat.gob.mx/cfd/3")
        atl = LisNod(0).Attributes

        If atl("calle") Is Nothing Then
            Dim ats As Xml.XmlAttribute
            ats = doc.CreateAttribute("calle")
            ats.Value = mCliDom
            atl.Append(ats)
        Else
            atl("calle").Value = mCliDom
        End If

        Dim eleCon, eleAdu As Xml.XmlElement
        Dim ate As Xml.XmlAttribute
        Dim decSub As Decimal = 0.0

        ' New Concepto elements are appended after any children the template's Conceptos node
        ' already has.
        Dim nodConcepto As Xml.XmlNode = doc.GetElementsByTagName("Conceptos", "http://www.sat.gob.mx/cfd/3")(0)


        ' One Concepto is created per row of davCardex. The grid's current row is moved to each
        ' index and the row is read through it, so the grid ends positioned on the last row.
        For intJ = 0 To davCardex.Count - 1
            eleCon = doc.CreateElement("cfdi", "Concepto", "http://www.sat.gob.mx/cfd/3")
            grdCardex.CurrentRowIndex = intJ
            strIns = davCardex(grdCardex.CurrentRowIndex)("aClave").Trim
            strTxt = davCardex(grdCardex.CurrentRowIndex)("aDescripcion").Trim
            ' Sustituir_Blancos takes its input from strSpa and leaves its result in strR, which
            ' becomes the description text.
            strSpa = strTxt.Trim
            Sustituir_Blancos()
            strTxt = strR.Trim
            decCan = davCardex(grdCardex.CurrentRowIndex)("aCantidad")
            strUni = davCardex(grdCardex.CurrentRowIndex)("aUnidad").Trim()
            decUni = davCardex(grdCardex.CurrentRowIndex)("aUnitario")
            decExt = davCardex(grdCardex.CurrentRowIndex)("aExtension")

            ate = doc.CreateAttribute("cantidad")
            ' The ###.00 pattern always gives two decimals and drops a zero integer part: 5 gives
            ' 5.00, 1234.5 gives 1234.50 and 0.5 gives .50.
            ate.Value = Format(decCan, "###.00").ToString
            eleCon.Attributes.Append(ate)

            If Len(strUni.Trim) > 0 Then
                ate = doc.CreateAttribute("unidad")
                ate.Value = strUni.Trim
                eleCon.Attributes.Append(ate)
            End If

            ate = doc.CreateAttribute("descripcion")
            ate.Value = strIns.Trim + " " + strTxt.Trim
            eleCon.Attributes.Append(ate)

            ate = doc.CreateAttribute("valorUnitario")
            ate.Value = Format(decUni, "###.00").ToString
            eleCon.Attributes.Append(ate)

            ate = doc.CreateAttribute("importe")
            ate.Value = Format(decExt, "###.00").ToString
            eleCon.Attributes.Append(ate)

            ' Customs data is added only when Ped holds a non-empty entry for this row. Ped, Fec
            ' and Adu are indexed by the same row number, so Ped needs an entry for every row of
            ' davCardex.
            If Len(Ped(intJ)) > 0 Then
                eleAdu = doc.CreateElement("cfdi", "InformacionAduanera", "http://www.sat.gob.mx/cfd/3")
                ate = doc.CreateAttribute("numero")
                ate.Value = Ped(intJ)
                eleAdu.Attributes.Append(ate)
                datFecFe = Fec(intJ)
                strFecFe = Format(datFecFe.Date, "yyyy-MM-dd")
                ate = doc.CreateAttribute("fecha")
                ate.Value = strFecFe
                eleAdu.Attributes.Append(ate)
                ate = doc.CreateAttribute("aduana")
                ate.Value = Adu(intJ)
                eleAdu.Attributes.Append(ate)
                eleCon.AppendChild(eleAdu)

            End If
            nodConcepto.AppendChild(eleCon)
        Next intJ

        ' A zero IVA rate defaults to 16, so tasa becomes 16.00. The tax amounts come from
        ' decTotIva and are not recomputed from the rate.
        If decPiv = 0 Then
            decPiv = 16
        End If

        atl = doc.GetElementsByTagName("Impuestos", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atl("totalImpuestosTrasladados").Value = Format(decTotIva, "###.00").ToString
        ' Total withheld is ISR plus IVA withheld: mTotIsrRet 10 and mTotIvaRet 10.67 give 20.67,
        ' split below into the two Retencion entries.
        atl("totalImpuestosRetenidos").Value = Format(mTotIsrRet + mTotIvaRet, "###.00").ToString

        ' The template must hold at least two Retencion elements; index 0 becomes ISR and index 1
        ' becomes IVA.
        atl = doc.GetElementsByTagName("Retencion", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atl("impuesto").Value = "ISR"
        atl("importe").Value = Format(mTotIsrRet, "###.00").ToString

        atl = doc.GetElementsByTagName("Retencion", "http://www.sat.gob.mx/cfd/3")(1).Attributes
        atl("impuesto").Value = "IVA"
        atl("importe").Value = Format(mTotIvaRet, "###.00").ToString

        atl = doc.GetElementsByTagName("Traslado", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atl("impuesto").Value = "IVA"
        atl("importe").Value = Format(decTotIva, "###.00").ToString
        atl("tasa").Value = Format(decPiv, "###.00").ToString

        ' subTotal and total are written from decSubtotal and decTotal as given, not summed from
        ' the Concepto importes added above.
        atl = doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        atl("subTotal").Value = Format(decSubtotal, "###.00").ToString
        atl("total").Value = Format(decTotal, "###.00").ToString

    End Sub
    ''' <summary>
    ''' Computes the seal over doc as it is on entry, then writes noCertificado, certificado and
    ''' sello into Comprobante and copies the seal to mFeSelDig. A failure is recorded in strMsgTim
    ''' and not rethrown, which leaves those attributes as they were.
    ''' </summary>
    Public Sub Firma()
        Dim serial, certifed As String
        Dim cert As Security.Cryptography.X509Certificates.X509Certificate2
        Dim noCertificado As String
        Dim intPos As Short
        Dim ms, mss As IO.MemoryStream
        Dim rsa As Security.Cryptography.RSACryptoServiceProvider
        Dim digestB64, DigitalSignature As String
        Dim SHA1 As Security.Cryptography.SHA1CryptoServiceProvider
        Dim CAD1 As String
        Dim wr, xmlw As Xml.XmlTextWriter
        Dim xpath As Xml.XPath.XPathDocument
        Dim myXslTrans As Xml.Xsl.XslCompiledTransform
        Try
            'Paso 1.- Convertir el XML a un stream
            mss = New IO.MemoryStream()
            xmlw = New Xml.XmlTextWriter(mss, UTF8withoutBOM)
            ' This snapshot feeds the XSLT in step 4, so the cadena original reflects doc before
            ' the three attributes are filled in step 6.
            doc.Save(xmlw)
            'Paso 2.- Cargar el certificado desde el archivo
            cert = New Security.Cryptography.X509Certificates.X509Certificate2(certificadoSello, claveCertSello)
            'Paso 2.1.- Obtenemos el numero de certificado y a la par obtenemos los caracteres quitando los impares
            'Se obtiene el serial del Certificado.
            serial = ""
            noCertificado = cert.GetSerialNumberString()
            ' For an even-length serial string, this keeps the characters at odd zero-based
            ' positions: 3132 gives 12, from positions 1 and 3.
            For intPos = 1 To noCertificado.Length
                If ((intPos Mod 2) = 1) Then
                    serial &= noCertificado.Chars(intPos)
                End If
            Next
            'Paso 3.- Obtenemos la cadena del certificado.
            certifed = Convert.ToBase64String(cert.Export(Security.Cryptography.X509Certificates.X509ContentType.Cert))
            'Paso 4.- Generamos la cadena original
            ms = New IO.MemoryStream
            wr = New Xml.XmlTextWriter(ms, UTF8withoutBOM)
            myXslTrans = New System.Xml.Xsl.XslCompiledTransform
            myXslTrans.Load(xsltCadenaoriginal)
            mss.Position = 0
            xpath = New Xml.XPath.XPathDocument(mss)
            ' The transform output goes through an XmlTextWriter; the Replace calls below turn the
            ' five entity references back into their characters before signing.
            myXslTrans.Transform(xpath, wr)
            SHA1 = New Security.Cryptography.SHA1CryptoServiceProvider()
            ms.Position = 0
            CAD1 = System.Text.Encoding.UTF8.GetString(ms.ToArray())
            CAD1 = Replace(CAD1, "&amp;", "&")
            CAD1 = Replace(CAD1, "&quot;", Chr(34))
            CAD1 = Replace(CAD1, "&lt;", "<")
            CAD1 = Replace(CAD1, "&gt;", ">")
            CAD1 = Replace(CAD1, "&apos;", "'")
            ' The unescaped string is re-encoded as UTF-8, and those bytes are what gets signed.
            ms = New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(CAD1))

            'Paso 5.- Generacion del Sello Digital. Se genera cifrando en SHA1 con base64, usando el stream de la cadena original
            'y usando la clav privada
            rsa = cert.PrivateKey
            ' The signature uses the certificate's RSA private key with SHA-1 and is stored as
            ' Base64; the .pfx must therefore carry an RSA private key.
            digestB64 = Convert.ToBase64String(rsa.SignData(ms.ToArray(), SHA1))
            'Paso 6.- Llenar el XML

            doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes("noCertificado").Value = serial
            doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes("certificado").Value = certifed
            doc.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes("sello").Value = digestB64
            mFeSelDig = digestB64

        Catch ex As Exception
            strMsgTim = ex.ToString
        End Try
    End Sub
End Class
