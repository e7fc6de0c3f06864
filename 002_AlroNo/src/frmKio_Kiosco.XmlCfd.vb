' Builds an electronic invoice under the SAT cfd/2 namespace at version 2.2, in two forms.
' Crear_CadenaOriginal joins the invoice values into one pipe-delimited string and leaves it in
' mFeCadOri. Crear_Xml writes the matching Comprobante document to mPathCfd & strReferencia &
' ".xml". Both methods read the same form-level fields for header, issuer, issue place, customer
' and totals, and both walk the rows of davCardex together with the parallel arrays Ped, Fec and
' Adu, so items appear in the same order in each output. Crear_Xml writes sello from mFeSelDig
' exactly as it stands, so that field must be filled before the method runs.
Imports System.Xml
Imports System.Security.Cryptography.X509Certificates

Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Procedimientos"

    ''' <summary>
    ''' Appends each value followed by "|" after a leading "||", in the order in which Crear_Xml
    ''' writes the matching attributes. An optional value that is empty adds nothing at all, not an
    ''' empty "||" field, so the number of fields varies from one invoice to the next.
    ''' </summary>
    Private Sub Crear_CadenaOriginal()
        ' Called before any field is read, so that whatever it changes in the shared fields is
        ' already reflected in the string.
        Eliminar_BlancosIntermedios()
        ' strLinea is shared form state; clearing it here keeps text left over from an earlier
        ' call out of this string.
        strLinea = ""
        Try
            strLinea = strLinea & "||"
            strLinea = strLinea & "2.2|"
            ' The series is the only header value trimmed here, matching Crear_Xml, which writes
            ' mFeSer.Trim and omits serie when it is blank.
            If Len(Trim(mFeSer)) > 0 Then strLinea = strLinea & Trim(mFeSer) & "|"
            strLinea = strLinea & mFeFol & "|"
            strLinea = strLinea & mFeFecDoc & "|"
            strLinea = strLinea & mFeNumApr & "|"
            strLinea = strLinea & mFeAnoApr & "|"
            strLinea = strLinea & "ingreso|"
            strLinea = strLinea & mForPag & "|"
            ' "###.00" always gives two decimals and no thousands separator: 1000 becomes
            ' "1000.00" and 1234.567 becomes "1234.57". Crear_Xml uses the same pattern, so
            ' amounts match the XML attributes character for character.
            strLinea = strLinea & Format(decTotSub, "###.00") & "|"
            strLinea = strLinea & Format(decTotTot, "###.00") & "|"
            strLinea = strLinea & mMetPag & "|"
            strLinea = strLinea & mLugExp & "|"
            strLinea = strLinea & mCtaPag & "|"
            strLinea = strLinea & modRfcX & "|"
            strLinea = strLinea & modNombreEmpresa & "|"
            strLinea = strLinea & modDom & "|"
            ' The exterior number, colony and city are left out when empty, just as the optional
            ' DomicilioFiscal attributes are.
            If Len(modNum) > 0 Then strLinea = strLinea & modNum & "|"
            If Len(modCol) > 0 Then strLinea = strLinea & modCol & "|"
            If Len(modCiu) > 0 Then strLinea = strLinea & modCiu & "|"
            strLinea = strLinea & modMun & "|"
            strLinea = strLinea & modEdo & "|"
            strLinea = strLinea & modPai & "|"
            strLinea = strLinea & modCodPos & "|"
            strLinea = strLinea & mDomExe & "|"
            If Len(mNumExe) > 0 Then strLinea = strLinea & mNumExe & "|"
            If Len(mColExe) > 0 Then strLinea = strLinea & mColExe & "|"
            If Len(mCiuExe) > 0 Then strLinea = strLinea & mCiuExe & "|"
            strLinea = strLinea & mMunExe & "|"
            strLinea = strLinea & mEdoExe & "|"
            strLinea = strLinea & mPaiExe & "|"
            strLinea = strLinea & mCpExe & "|"

            strLinea = strLinea & mRegFis & "|"

            ' Of the customer values, only the RFC and the country are always written; every other
            ' one is skipped when empty.
            strLinea = strLinea & mCliRfcX & "|"
            If Len(mCliNom) > 0 Then strLinea = strLinea & mCliNom & "|"
            If Len(mCliDom) > 0 Then strLinea = strLinea & mCliDom & "|"
            If Len(mCliNum) > 0 Then strLinea = strLinea & mCliNum & "|"
            If Len(mCliCol) > 0 Then strLinea = strLinea & mCliCol & "|"
            If Len(mCliCiu) > 0 Then strLinea = strLinea & mCliCiu & "|"
            If Len(mCliMun) > 0 Then strLinea = strLinea & mCliMun & "|"
            If Len(mCliEdo) > 0 Then strLinea = strLinea & mCliEdo & "|"
            strLinea = strLinea & mCliPai & "|"
            If Len(mCliCp) > 0 Then strLinea = strLinea & mCliCp & "|"

            ' Each davCardex row becomes one item group here, in the same row order that Crear_Xml
            ' uses for its Concepto elements.
            For intJ = 0 To davCardex.Count - 1
                ' Moving the grid's current row is how the row is chosen, because the row is read
                ' back through CurrentRowIndex. When the loop ends, the grid is left on the last
                ' row.
                grdCardex.CurrentRowIndex = intJ
                strIns = davCardex.Item(grdCardex.CurrentRowIndex).Item("aClave").Trim
                strTxt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescripcion").Trim
                ' Sustituir_Blancos takes its input from strSpa and returns its result in strR,
                ' which is read on the next line.
                strSpa = strTxt.Trim
                Sustituir_Blancos()
                strTxt = strR.Trim
                decCan = davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad")
                strUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnidad").Trim
                decUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnitario")
                decExt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension")
                strTiv = "1"
                strLinea = strLinea & Format(decCan, "###.00") & "|"
                If Len(strUni) > 0 Then strLinea = strLinea & strUni & "|"
                ' Code and description are joined by one space: a code "A100" and a description
                ' "TORNILLO" give "A100 TORNILLO|". Crear_Xml writes this same text as
                ' descripcion.
                strLinea = strLinea & strIns & " " & strTxt & "|"
                strLinea = strLinea & Format(decUni, "###.00") & "|"
                strLinea = strLinea & Format(decExt, "###.00") & "|"
                ' Customs data is added only for rows whose Ped entry is non-empty. Ped, Fec and
                ' Adu are indexed by row number, so each needs at least as many entries as
                ' davCardex has rows.
                If Len(Ped(intJ)) > 0 Then
                    strLinea = strLinea & Ped(intJ) & "|"
                    ' If Fec(intJ) cannot be converted by CDate, an exception is thrown and the
                    ' whole string is discarded in the Catch block.
                    datFecFe = CDate(Fec(intJ))
                    ' Keeps only year, month and day with dashes, dropping any time part, as the
                    ' InformacionAduanera fecha attribute does.
                    strFecFe = Format(datFecFe.Date, "yyyy-MM-dd")
                    strLinea = strLinea & strFecFe & "|"
                    strLinea = strLinea & Adu(intJ) & "|"
                End If
            Next intJ
            ' One IVA transfer is written here: the tax name, the rate, then the amount.
            strLinea = strLinea & "IVA|"
            strLinea = strLinea & Format(decPiv, "###.00") & "|"
            strLinea = strLinea & Format(decTotIva, "###.00") & "|"
            ' decTotIva is appended a second time as the tax total. Crear_Xml writes both the
            ' Traslado importe and totalImpuestosTrasladados from decTotIva, so the two values are
            ' always equal.
            strLinea = strLinea & Format(decTotIva, "###.00") & "|"
            ' The last field already ends in "|", so this extra one closes the string with "||",
            ' mirroring the opening. An example ending is "|16.00|160.00|160.00||".
            strLinea = strLinea & "|"
        Catch ex As Exception
            ' After an exception the message is shown, the partial string is discarded and
            ' mFeCadOri is left empty.
            MessageBox.Show(ex.Message.ToString)
            strLinea = ""
        End Try
        ' This assignment runs even after a failure, so callers find an empty mFeCadOri whenever
        ' building the string threw.
        mFeCadOri = strLinea

    End Sub

    ''' <summary>
    ''' Makes mCli usable inside the PDF name that Crear_Xml builds. The characters Windows forbids
    ''' in file names (\ / : * ? &lt; &gt; | and Chr(34)), plus . - , and ', each become a space.
    ''' For example, "ACME, S.A." becomes "ACME  S A " and then "ACME S A ". Any exception is
    ''' swallowed, leaving the replacements made so far.
    ''' </summary>
    Private Sub Eliminar_CaracteresMcli()
        Try
            mCli = Replace(mCli, ".", " ")
            mCli = Replace(mCli, "-", " ")
            mCli = Replace(mCli, ",", " ")

            mCli = Replace(mCli, "'", " ")
            mCli = Replace(mCli, "\", " ")
            mCli = Replace(mCli, "/", " ")
            mCli = Replace(mCli, ":", " ")
            mCli = Replace(mCli, "*", " ")
            mCli = Replace(mCli, "?", " ")
            mCli = Replace(mCli, "<", " ")
            mCli = Replace(mCli, ">", " ")
            mCli = Replace(mCli, "|", " ")
            mCli = Replace(mCli, Chr(34), " ")

            ' Each pass is a single non-overlapping replace, applied for runs of 4, then 3, then
            ' 2. Six spaces become 1+2=3 after the first pass and 1 after the second. Runs of up
            ' to ten spaces end as one space, while eleven end as two.
            mCli = Replace(mCli, "    ", " ")
            mCli = Replace(mCli, "   ", " ")
            mCli = Replace(mCli, "  ", " ")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes the Comprobante document element by element, with all root attributes first, then
    ''' Emisor, Receptor, Conceptos, Impuestos and the optional Addenda. Any failure after the file
    ''' is opened closes it, deletes the partial file and rethrows the exception.
    ''' </summary>
    Private Sub Crear_Xml()

        ' The customer name must be cleaned before it is embedded in strDocPdf on the next line.
        Eliminar_CaracteresMcli()

        ' strDocPdf is used only as the Anexo text inside addenda "001".
        strDocPdf = mFeSer & mFac & " " & mFec & " " & mCli & ".pdf"

        Try
            ' Takes the first four characters of the selected entry's text, or all of them if it
            ' is shorter. Any exception leaves the value empty.
            strSoc = Mid(CStr(cmbSoc.SelectedItem), 1, 4)
        Catch ex As Exception
            strSoc = ""
        End Try

        Try
            strDiv = Mid(CStr(cmbDiv.SelectedItem), 1, 4)
        Catch ex As Exception
            strDiv = ""
        End Try
        ' Selecting the first entry sends an empty NumDivision instead of that entry's prefix.
        If cmbDiv.SelectedIndex = 0 Then strDiv = ""

        ' The writer is created outside the Try block, so if the file cannot be opened the
        ' exception propagates directly and nothing is deleted.
        Dim oXmlTextWriter As New System.Xml.XmlTextWriter(mPathCfd & strReferencia & ".xml", System.Text.Encoding.UTF8)
        Try
        oXmlTextWriter.WriteStartDocument()
        oXmlTextWriter.Formatting = System.Xml.Formatting.Indented
        oXmlTextWriter.Indentation = 2

        ' XmlWriter accepts attributes only before an element's first child, so any new
        ' Comprobante attribute must be written before Emisor starts.
        oXmlTextWriter.WriteStartElement("Comprobante")
        oXmlTextWriter.WriteStartAttribute("xmlns")
        oXmlTextWriter.WriteValue("http://www.sat.gob.mx/cfd/2")
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("xmlns:xsi")
        oXmlTextWriter.WriteValue("http://www.w3.org/2001/XMLSchema-instance")
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("xsi:schemaLocation")
        oXmlTextWriter.WriteValue("http://www.sat.gob.mx/cfd/2 http://www.sat.gob.mx/sitio_internet/cfd/2/cfdv22.xsd")
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("version")
        oXmlTextWriter.WriteValue("2.2")
        oXmlTextWriter.WriteEndAttribute()

        ' serie is omitted when blank, just as the cadena skips the empty series.
        If Len(mFeSer.Trim) > 0 Then
            oXmlTextWriter.WriteStartAttribute("serie")
            oXmlTextWriter.WriteValue(mFeSer.Trim)
            oXmlTextWriter.WriteEndAttribute()
        End If
        oXmlTextWriter.WriteStartAttribute("folio")
        oXmlTextWriter.WriteValue(intFolio.ToString)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("fecha")
        oXmlTextWriter.WriteValue(mFeFecDoc)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("sello")
        ' The seal is written exactly as held in mFeSelDig; nothing in this method computes it.
        oXmlTextWriter.WriteValue(mFeSelDig)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("noAprobacion")
        oXmlTextWriter.WriteValue(mFeNumApr)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("anoAprobacion")
        oXmlTextWriter.WriteValue(mFeAnoApr)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("formaDePago")
        oXmlTextWriter.WriteValue(mForPag)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("noCertificado")
        oXmlTextWriter.WriteValue(mFeNumCer)
        oXmlTextWriter.WriteEndAttribute()

        '*** Obtener el Certificado como cadena.
        Dim objCert As New System.Security.Cryptography.X509Certificates.X509Certificate2(mFeRutCer)
        ' The certificate is loaded from the file path in mFeRutCer. If loading fails, control
        ' goes to the Catch block, which removes the partial XML file.
        Dim rawCert() As Byte
        ' GetRawCertData returns the DER-encoded certificate, which is stored as Base64 text in
        ' the certificado attribute.
        rawCert = objCert.GetRawCertData()
        Dim CertCadena As String = System.Convert.ToBase64String(rawCert)
        oXmlTextWriter.WriteStartAttribute("certificado")
        oXmlTextWriter.WriteValue(CertCadena)
        oXmlTextWriter.WriteEndAttribute()

        oXmlTextWriter.WriteStartAttribute("subTotal")
        ' Uses the same "###.00" pattern as Crear_CadenaOriginal so that the two outputs agree on
        ' amounts.
        oXmlTextWriter.WriteValue(Format(decTotSub, "###.00"))
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("total")
        oXmlTextWriter.WriteValue(Format(decTotTot, "###.00"))
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("tipoDeComprobante")
        oXmlTextWriter.WriteValue("ingreso")
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("metodoDePago")
        oXmlTextWriter.WriteValue(mMetPag)
        oXmlTextWriter.WriteEndAttribute()

        oXmlTextWriter.WriteStartAttribute("LugarExpedicion")
        oXmlTextWriter.WriteValue(mLugExp)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("NumCtaPago")
        oXmlTextWriter.WriteValue(mCtaPag)
        oXmlTextWriter.WriteEndAttribute()

        '*** Emisor
        oXmlTextWriter.WriteStartElement("Emisor")
        ' Emisor carries rfc and nombre as attributes, followed by child elements in this order:
        ' DomicilioFiscal, ExpedidoEn, RegimenFiscal.
        oXmlTextWriter.WriteStartAttribute("rfc")
        oXmlTextWriter.WriteValue(modRfcX)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("nombre")
        oXmlTextWriter.WriteValue(modNombreEmpresa)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartElement("DomicilioFiscal")
        oXmlTextWriter.WriteStartAttribute("calle")
        oXmlTextWriter.WriteValue(modDom)
        oXmlTextWriter.WriteEndAttribute()
        ' Optional address attributes are tested after trimming and are omitted entirely when
        ' blank.
        If Len(modNum.Trim) > 0 Then
            oXmlTextWriter.WriteStartAttribute("noExterior")
            oXmlTextWriter.WriteValue(modNum)
            oXmlTextWriter.WriteEndAttribute()
        End If
        If Len(modCol.Trim) > 0 Then
            oXmlTextWriter.WriteStartAttribute("colonia")
            oXmlTextWriter.WriteValue(modCol)
            oXmlTextWriter.WriteEndAttribute()
        End If
        If Len(modCiu.Trim) > 0 Then
            oXmlTextWriter.WriteStartAttribute("localidad")
            oXmlTextWriter.WriteValue(modCiu)
            oXmlTextWriter.WriteEndAttribute()
        End If
        oXmlTextWriter.WriteStartAttribute("municipio")
        oXmlTextWriter.WriteValue(modMun)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("estado")
        oXmlTextWriter.WriteValue(modEdo)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("pais")
        oXmlTextWriter.WriteValue(modPai)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("codigoPostal")
        oXmlTextWriter.WriteValue(modCodPos)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteEndElement() '/DomicilioFiscal

        ' The issue-place address follows the same required and optional pattern as
        ' DomicilioFiscal, but takes its values from the mXxxExe fields.
        oXmlTextWriter.WriteStartElement("ExpedidoEn")
        oXmlTextWriter.WriteStartAttribute("calle")
        oXmlTextWriter.WriteValue(mDomExe)
        oXmlTextWriter.WriteEndAttribute()
        If Len(mNumExe.Trim) > 0 Then
            oXmlTextWriter.WriteStartAttribute("noExterior")
            oXmlTextWriter.WriteValue(mNumExe)
            oXmlTextWriter.WriteEndAttribute()
        End If
        If Len(mColExe.Trim) > 0 Then
            oXmlTextWriter.WriteStartAttribute("colonia")
            oXmlTextWriter.WriteValue(mColExe)
            oXmlTextWriter.WriteEndAttribute()
        End If
        If Len(mCiuExe.Trim) > 0 Then
            oXmlTextWriter.WriteStartAttribute("localidad")
            oXmlTextWriter.WriteValue(mCiuExe)
            oXmlTextWriter.WriteEndAttribute()
        End If
        oXmlTextWriter.WriteStartAttribute("municipio")
        oXmlTextWriter.WriteValue(mMunExe)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("estado")
        oXmlTextWriter.WriteValue(mEdoExe)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("pais")
        oXmlTextWriter.WriteValue(mPaiExe)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("codigoPostal")
        oXmlTextWriter.WriteValue(mCpExe)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteEndElement() '/ExpedidoEn

        oXmlTextWriter.WriteStartElement("RegimenFiscal")
        oXmlTextWriter.WriteStartAttribute("Regimen")
        oXmlTextWriter.WriteValue(mRegFisEmp)
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteEndElement() '/RegimenFiscal


        oXmlTextWriter.WriteEndElement() '/Emisor

        '*** Receptor
        oXmlTextWriter.WriteStartElement("Receptor")
        ' Within Receptor, only rfc and the Domicilio pais attribute are always written. Domicilio
        ' itself is always emitted, even when pais is its only attribute.
        oXmlTextWriter.WriteStartAttribute("rfc")
        oXmlTextWriter.WriteValue(mCliRfcX)
        oXmlTextWriter.WriteEndAttribute()
        If Len(mCliNom.Trim) > 0 Then
            oXmlTextWriter.WriteStartAttribute("nombre")
            oXmlTextWriter.WriteValue(mCliNom)
            oXmlTextWriter.WriteEndAttribute()
        End If
        oXmlTextWriter.WriteStartElement("Domicilio")
        If Len(Trim(mCliDom)) > 0 Then
            oXmlTextWriter.WriteStartAttribute("calle")
            oXmlTextWriter.WriteValue(mCliDom)
            oXmlTextWriter.WriteEndAttribute()
        End If
        If Len(mCliNum.Trim) > 0 Then
            oXmlTextWriter.WriteStartAttribute("noExterior")
            oXmlTextWriter.WriteValue(mCliNum)
            oXmlTextWriter.WriteEndAttribute()
        End If
        If Len(mCliCol.Trim) > 0 Then
            oXmlTextWriter.WriteStartAttribute("colonia")
            oXmlTextWriter.WriteValue(mCliCol)
            oXmlTextWriter.WriteEndAttribute()
        End If
        If Len(mCliCiu.Trim) > 0 Then
            oXmlTextWriter.WriteStartAttribute("localidad")
            oXmlTextWriter.WriteValue(mCliCiu)
            oXmlTextWriter.WriteEndAttribute()
        End If
        If Len(mCliMun.Trim) > 0 Then
            oXmlTextWriter.WriteStartAttribute("municipio")
            oXmlTextWriter.WriteValue(mCliMun)
            oXmlTextWriter.WriteEndAttribute()
        End If
        If Len(mCliEdo.Trim) > 0 Then
            oXmlTextWriter.WriteStartAttribute("estado")
            oXmlTextWriter.WriteValue(mCliEdo)
            oXmlTextWriter.WriteEndAttribute()
        End If
        oXmlTextWriter.WriteStartAttribute("pais")
        oXmlTextWriter.WriteValue(mCliPai)
        oXmlTextWriter.WriteEndAttribute()
        If Len(mCliCp.Trim) > 0 Then
            oXmlTextWriter.WriteStartAttribute("codigoPostal")
            oXmlTextWriter.WriteValue(mCliCp)
            oXmlTextWriter.WriteEndAttribute()
        End If
        oXmlTextWriter.WriteEndElement() '/Domicilio
        oXmlTextWriter.WriteEndElement() '/Receptor

        'Conceptos
        oXmlTextWriter.WriteStartElement("Conceptos")
        ' Same row walk as in Crear_CadenaOriginal, with one Concepto per davCardex row.
        For intJ = 0 To davCardex.Count - 1
            oXmlTextWriter.WriteStartElement("Concepto")
            ' Selects the row by moving the grid, as in the cadena loop; the grid ends on the last
            ' row.
            grdCardex.CurrentRowIndex = intJ
            strIns = davCardex.Item(grdCardex.CurrentRowIndex).Item("aClave").Trim
            strTxt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescripcion").Trim
            strSpa = strTxt.Trim
            Sustituir_Blancos()
            strTxt = strR.Trim
            decCan = davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad")
            strUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnidad").Trim
            decUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnitario")
            decExt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension")

            oXmlTextWriter.WriteStartAttribute("cantidad")
            oXmlTextWriter.WriteValue(Format(decCan, "###.00"))
            oXmlTextWriter.WriteEndAttribute()
            ' unidad is omitted for rows whose unit is blank after trimming.
            If Len(strUni.Trim) > 0 Then
                oXmlTextWriter.WriteStartAttribute("unidad")
                oXmlTextWriter.WriteValue(strUni.Trim)
                oXmlTextWriter.WriteEndAttribute()
            End If
            oXmlTextWriter.WriteStartAttribute("descripcion")
            oXmlTextWriter.WriteValue(strIns.Trim & " " & strTxt.Trim)
            oXmlTextWriter.WriteEndAttribute()
            oXmlTextWriter.WriteStartAttribute("valorUnitario")
            oXmlTextWriter.WriteValue(Format(decUni, "###.00"))
            oXmlTextWriter.WriteEndAttribute()
            oXmlTextWriter.WriteStartAttribute("importe")
            oXmlTextWriter.WriteValue(Format(decExt, "###.00"))
            oXmlTextWriter.WriteEndAttribute()

            ' InformacionAduanera is written as a child of Concepto after all of that Concepto's
            ' attributes, and only for rows with a non-empty Ped entry.
            If Len(Ped(intJ)) > 0 Then
                oXmlTextWriter.WriteStartElement("InformacionAduanera")
                oXmlTextWriter.WriteStartAttribute("numero")
                oXmlTextWriter.WriteValue(Ped(intJ))
                oXmlTextWriter.WriteEndAttribute()
                ' If this CDate call throws, the Catch block deletes the file and rethrows the
                ' exception.
                datFecFe = CDate(Fec(intJ))
                strFecFe = Format(datFecFe.Date, "yyyy-MM-dd")
                oXmlTextWriter.WriteStartAttribute("fecha")
                oXmlTextWriter.WriteValue(strFecFe)
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteStartAttribute("aduana")
                oXmlTextWriter.WriteValue(Adu(intJ))
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteEndElement() '/InformacionAduanera
            End If

            oXmlTextWriter.WriteEndElement() '/Concepto
        Next intJ

        oXmlTextWriter.WriteEndElement() '/Conceptos

        '***Impuestos
        oXmlTextWriter.WriteStartElement("Impuestos")
        ' Holds the same decTotIva value as the single Traslado importe below.
        oXmlTextWriter.WriteStartAttribute("totalImpuestosTrasladados")
        oXmlTextWriter.WriteValue(Format(decTotIva, "###.00"))
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartElement("Traslados")
        oXmlTextWriter.WriteStartElement("Traslado")
        oXmlTextWriter.WriteStartAttribute("impuesto")
        oXmlTextWriter.WriteValue("IVA")
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("tasa")
        ' The rate uses the same pattern: a decPiv of 16 is written as "16.00".
        oXmlTextWriter.WriteValue(Format(decPiv, "###.00"))
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteStartAttribute("importe")
        oXmlTextWriter.WriteValue(Format(decTotIva, "###.00"))
        oXmlTextWriter.WriteEndAttribute()
        oXmlTextWriter.WriteEndElement() '/Traslado
        oXmlTextWriter.WriteEndElement() '/Traslados
        oXmlTextWriter.WriteEndElement() '/Impuestos

        'Termina el documento
        Select Case strAddenda

            ' This is the only addenda handled; any other strAddenda value writes no Addenda
            ' element.
            Case "001"
                'Nodo de Addenda
                oXmlTextWriter.WriteStartElement("Addenda")
                ' The dralanix prefix is declared here and written literally into the element
                ' names below. xsi is already declared on Comprobante.
                oXmlTextWriter.WriteStartAttribute("xmlns:dralanix")
                oXmlTextWriter.WriteValue("http://www.dralanix.com/xsd/AddendaAHM1")
                oXmlTextWriter.WriteEndAttribute()
                ' Declares schemaLocation on the Addenda element for the addenda namespace; the
                ' root's declaration covers only the cfd/2 namespace.
                oXmlTextWriter.WriteStartAttribute("xsi:schemaLocation")
                oXmlTextWriter.WriteValue("http://www.dralanix.com/xsd/AddendaAHM1 http://www.dralanix.com/xsd/AddendaAHM1/AddendaAHM.xsd")
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteStartElement("dralanix:AddendaAHM")
                oXmlTextWriter.WriteStartAttribute("Version")
                oXmlTextWriter.WriteValue("1.0")
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteStartElement("dralanix:Documento")
                oXmlTextWriter.WriteStartAttribute("Tipo")
                oXmlTextWriter.WriteValue("2")
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteStartAttribute("Clase")
                oXmlTextWriter.WriteValue("PS")
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteStartElement("dralanix:Encabezado")
                ' Company and division numbers are the four-character prefixes worked out at the
                ' start of the method.
                oXmlTextWriter.WriteStartAttribute("NumSociedad")
                oXmlTextWriter.WriteValue(strSoc)
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteStartAttribute("NumDivision")
                oXmlTextWriter.WriteValue(strDiv)
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteStartAttribute("NumProveedor")
                oXmlTextWriter.WriteValue(modProveedor)
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteStartAttribute("Correo")
                oXmlTextWriter.WriteValue(modCorEle)
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteStartAttribute("Moneda")
                ' The currency is fixed text, whatever the amounts are.
                oXmlTextWriter.WriteValue("MXP")
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteEndElement() '/dralanix:Encabezado
                oXmlTextWriter.WriteStartElement("dralanix:Detalle")
                oXmlTextWriter.WriteStartElement("dralanix:Pedido")
                oXmlTextWriter.WriteStartAttribute("Num")
                ' These Num, Ejercicio and date attributes are always written with empty values.
                oXmlTextWriter.WriteValue("")
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteEndElement() '/dralanix:Pedido
                oXmlTextWriter.WriteStartElement("dralanix:HojaServicio")
                oXmlTextWriter.WriteStartAttribute("Num")
                oXmlTextWriter.WriteValue("")
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteEndElement() '/dralanix:HojaServicio
                oXmlTextWriter.WriteStartElement("dralanix:Transporte")
                oXmlTextWriter.WriteStartAttribute("Num")
                oXmlTextWriter.WriteValue("")
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteEndElement() '/dralanix:Transporte
                oXmlTextWriter.WriteStartElement("dralanix:CtaxPag")
                oXmlTextWriter.WriteStartAttribute("Num")
                oXmlTextWriter.WriteValue("")
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteStartAttribute("Ejercicio")
                oXmlTextWriter.WriteValue("")
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteEndElement() '/dralanix:CtaxPag
                oXmlTextWriter.WriteStartElement("dralanix:Liquidacion")
                oXmlTextWriter.WriteStartAttribute("FechaInicio")
                oXmlTextWriter.WriteValue("")
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteStartAttribute("FechaFin")
                oXmlTextWriter.WriteValue("")
                oXmlTextWriter.WriteEndAttribute()
                oXmlTextWriter.WriteEndElement() '/dralanix:Liquidacion
                oXmlTextWriter.WriteEndElement() '/dralanix:Detalle
                oXmlTextWriter.WriteStartElement("dralanix:Anexos")
                oXmlTextWriter.WriteStartElement("dralanix:Anexo")
                ' The cleaned PDF file name is written as element text, not as an attribute.
                oXmlTextWriter.WriteValue(strDocPdf)
                oXmlTextWriter.WriteEndElement() '/dralanix:Anexo
                oXmlTextWriter.WriteEndElement() '/dralanix:Anexos
                oXmlTextWriter.WriteEndElement() '/dralanix:Documento
                oXmlTextWriter.WriteEndElement() '/dralanix:AddendaAHM
                oXmlTextWriter.WriteEndElement() '/Addenda

        End Select

        ' This closes the root element. Every WriteStartElement above needs a matching
        ' WriteEndElement for the nesting to come out right.
        oXmlTextWriter.WriteEndElement() '/Comprobante

        'Serializa el objeto en el archivo XML
        oXmlTextWriter.WriteEndDocument()
        ' Flushing and closing release the file so other code can open it once this method
        ' returns.
        oXmlTextWriter.Flush()
        oXmlTextWriter.Close()
        Catch ex As Exception
            ' The file is closed first so that File.Delete can remove the partial file. Throw
            ' rethrows the same exception to the caller.
            oXmlTextWriter.Close()
            System.IO.File.Delete(mPathCfd & strReferencia & ".xml")
            Throw
        End Try

    End Sub

#End Region

End Class
