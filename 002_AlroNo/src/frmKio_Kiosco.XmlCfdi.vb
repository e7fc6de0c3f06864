Imports System.Security.Cryptography.X509Certificates
Imports System.Xml

Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form
    '

    '
    '
    '
    '
    '

    ''' <summary>
    ''' Builds the pipe-delimited original string into mFeCadOri, starting and ending with "||". Any
    ''' error is shown in a message box, and mFeCadOri still receives whatever was built up to that
    ''' point.
    ''' </summary>
    Private Sub Crear_CadenaOriginalCfdi()
        '
        Eliminar_BlancosIntermedios()
        '
        strLinea = ""
        '
        Try
            '
            strLinea = strLinea + "||"
            '
            strLinea = strLinea + "3.0|"
            ' The series is added only when it is non-empty. Eliminar_BlancosIntermedios has
            ' already trimmed it, so a blank series adds no empty field between pipes.
            If Len(mFeSer) > 0 Then
                strLinea = strLinea + mFeSer + "|"
            End If
            ' The folio comes from intFolio, not from the cleaned mFeFol text. The XML folio
            ' attribute reads intFolio too, so both outputs carry the same digits.
            strLinea = strLinea + intFolio.ToString + "|"
            ' mFeFecDoc was cleaned by Eliminar_BlancosIntermedios and is also written unchanged
            ' as the fecha attribute.
            strLinea = strLinea + mFeFecDoc + "|"
            '
            strLinea = strLinea + "ingreso|"
            '
            strLinea = strLinea + mForPag + "|"
            '
            strLinea = strLinea + "CONTADO|"
            '
            strLinea = strLinea + Format(decTotSub, "###.00") + "|"
            ' The exchange rate and currency are fixed literals. They must stay equal to the
            ' TipoCambio and Moneda values written by Crear_XmlCfdi.
            strLinea = strLinea + "1.00|"
            strLinea = strLinea + "MXP|"
            '
            strLinea = strLinea + Format(decTotTot, "###.00") + "|"
            '
            strLinea = strLinea + modRfcX + "|"
            ' The issuer name and street are appended with no length test, so an empty value still
            ' adds a lone "|". Validar_Emisor rejects these blanks only when the first character
            ' of mVecRfc is "1".
            strLinea = strLinea + modNombreEmpresa + "|"
            strLinea = strLinea + modDom + "|"
            '
            If Len(modNum) > 0 Then
                ' The cleaned values are already trimmed, so this plain Len test agrees with the
                ' Len(x.Trim) tests in Crear_XmlCfdi, and both outputs include or omit the same
                ' optional fields.
                strLinea = strLinea + modNum + "|"
            End If
            If Len(modCol) > 0 Then
                strLinea = strLinea + modCol + "|"
            End If
            If Len(modCiu) > 0 Then
                strLinea = strLinea + modCiu + "|"
            End If
            '
            strLinea = strLinea + modMun + "|"
            ' The municipality, state, country and postal code of the issuer are always appended,
            ' like the municipio, estado, pais and codigoPostal attributes in the XML.
            strLinea = strLinea + modEdo + "|"
            strLinea = strLinea + modPai + "|"
            strLinea = strLinea + modCodPos + "|"
            '
            strLinea = strLinea + mCliRfcX + "|"
            ' The customer RFC is always present. The customer name and most address parts are
            ' optional and are skipped entirely when empty.
            If Len(mCliNom) > 0 Then
                strLinea = strLinea + mCliNom + "|"
            End If
            If Len(mCliDom) > 0 Then
                strLinea = strLinea + mCliDom + "|"
            End If
            If Len(mCliNum) > 0 Then
                strLinea = strLinea + mCliNum + "|"
            End If
            If Len(mCliCol) > 0 Then
                strLinea = strLinea + mCliCol + "|"
            End If
            If Len(mCliCiu) > 0 Then
                strLinea = strLinea + mCliCiu + "|"
            End If
            If Len(mCliMun) > 0 Then
                strLinea = strLinea + mCliMun + "|"
            End If
            If Len(mCliEdo) > 0 Then
                strLinea = strLinea + mCliEdo + "|"
            End If
            ' The customer country is appended even when empty, matching the pais attribute that
            ' Crear_XmlCfdi always writes for the customer.
            strLinea = strLinea + mCliPai + "|"
            '
            If Len(mCliCp) > 0 Then
                strLinea = strLinea + mCliCp + "|"
            End If
            '
            For intJ = 0 To davCardex.Count - 1
                '
                grdCardex.CurrentRowIndex = intJ

                ' Each row of davCardex becomes one concept. Moving grdCardex.CurrentRowIndex
                ' first and then reading through that index also steps the visible grid row by
                ' row.
                strIns = davCardex.Item(grdCardex.CurrentRowIndex).Item("aClave").Trim()
                strTxt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescripcion").Trim()
                ' The description is passed through the shared strSpa field because
                ' Sustituir_Blancos takes its input there and returns its result in strR.
                strSpa = strTxt.Trim
                '
                Sustituir_Blancos()
                '
                strTxt = strR.Trim
                '
                decCan = davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad")
                ' The unit is trimmed. Quantity, unit price and amount are kept as numbers and
                ' formatted below with "###.00".
                strUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnidad").Trim
                ' "###.00" gives two decimals, no thousands separator and no leading zero. For
                ' example, 1234.5 becomes "1234.50" and 0.5 becomes ".50". The XML uses the same
                ' pattern, so both texts match.
                decUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnitario")
                decExt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension")
                '
                strTiv = "1"
                '
                strLinea = strLinea + Format(decCan, "###.00") + "|"
                '
                If Len(strUni) > 0 Then
                    ' The unit field is omitted when empty, mirroring the optional unidad
                    ' attribute.
                    strLinea = strLinea + strUni + "|"
                End If
                '
                strLinea = strLinea + strIns + " " + strTxt + "|"
                '
                strLinea = strLinea + Format(decUni, "###.00") + "|"
                ' When Ped(intJ) has text, the customs number, date and customs office follow the
                ' amount. Ped, Fec and Adu are indexed by row, so each needs an entry for every
                ' row of davCardex.
                strLinea = strLinea + Format(decExt, "###.00") + "|"
                '
                If Len(Ped(intJ)) > 0 Then
                    '
                    strLinea = strLinea + Ped(intJ) + "|"
                    '
                    datFecFe = Fec(intJ)
                    '
                    strFecFe = Format(datFecFe.Date, "yyyy-MM-dd")
                    '
                    strLinea = strLinea + strFecFe + "|"
                    '
                    strLinea = strLinea + Adu(intJ) + "|"
                    '
                End If
                '
            Next intJ
            '
            strLinea = strLinea + "IVA|"
            ' The rate is formatted like an amount, so 16 becomes "16.00".
            strLinea = strLinea + Format(decPiv, "###.00") + "|"
            ' The tax amount appears twice. The first is the amount of the single IVA transfer,
            ' and the second is the total of transferred taxes. Both come from decTotIva.
            strLinea = strLinea + Format(decTotIva, "###.00") + "|"
            ' The final extra "|" closes the string, so it ends in "||" just as it began.
            strLinea = strLinea + Format(decTotIva, "###.00") + "|"
            '
            strLinea = strLinea + "|"
            '
        Catch ex As Exception
            '
            MessageBox.Show(ex.Message.ToString)
            '
        End Try
        '
        mFeCadOri = strLinea
        '
    End Sub
    ''' <summary>
    ''' Writes the CFDI XML to mPathCfd + strReferencia + ".xml", replacing any existing file. Text
    ''' fields are written as they stand, so Eliminar_BlancosIntermedios must have run first for
    ''' them to match the original string.
    ''' </summary>
    Private Sub Crear_XmlCfdi()
        '
        Eliminar_CaracteresMcli()
        '
        strDocPdf = mFeSer + mFac + " " + mFec + " " + mCli + ".pdf"
        '
        Try
            ' Takes the first four characters of the selected item. Any failure reading it leaves
            ' the code empty.
            strSoc = (Mid(cmbSoc.SelectedItem, 1, 4))
        Catch Ex As Exception
            strSoc = ""
        End Try
        '
        Try
            ' The division code follows the same rule as the company code: the first four
            ' characters, or empty on any failure.
            strDiv = (Mid(cmbDiv.SelectedItem, 1, 4))
        Catch Ex As Exception
            strDiv = ""
        End Try
        '
        If cmbDiv.SelectedIndex = 0 Then
            ' Index 0 clears the division code whatever text the first list item has, overriding
            ' the value taken above.
            strDiv = ""
        End If
        '
        Dim writer As New XmlTextWriter(mPathCfd + strReferencia + ".xml", System.Text.Encoding.UTF8)
        ' No Catch is present here, so any write or certificate failure propagates to the caller
        ' once Finally has closed the file.
        Try
        'Here we create our Xml declaration.
        writer.WriteStartDocument()

        'Generate Indentation for each child nodes
        writer.Formatting = Formatting.Indented
        ' Indentation only adds whitespace between elements and does not change any attribute
        ' value.
        writer.Indentation = 2

        ' The root element opens first, and the namespace declarations are written as ordinary
        ' attributes ahead of every other attribute.
        writer.WriteStartElement("cfdi:Comprobante")

        writer.WriteStartAttribute("xmlns:cfdi")
        writer.WriteValue("http://www.sat.gob.mx/cfd/3")
        writer.WriteEndAttribute()

        writer.WriteStartAttribute("xmlns:xsi")
        writer.WriteValue("http://www.w3.org/2001/XMLSchema-instance")
        writer.WriteEndAttribute()

        writer.WriteStartAttribute("xsi:schemaLocation")
        ' The schema location pairs the cfd/3 namespace with its XSD, which matches the "3.0"
        ' version written next.
        writer.WriteValue("http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv3.xsd")
        writer.WriteEndAttribute()


        writer.WriteStartAttribute("version")
        ' The version literal must equal the "3.0" that Crear_CadenaOriginalCfdi puts right after
        ' the leading "||".
        writer.WriteValue("3.0")
        writer.WriteEndAttribute()

        ' The series is written only when it has non-blank text. This matches the original string
        ' only when the series is blank there as well.
        If Len(mFeSer.Trim) > 0 Then
            writer.WriteStartAttribute("serie")
            writer.WriteValue(mFeSer)
            writer.WriteEndAttribute()
        End If
        '
        writer.WriteStartAttribute("folio")
        ' The folio is taken from intFolio, as in the original string.
        writer.WriteValue(intFolio.ToString)
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("fecha")
        writer.WriteValue(mFeFecDoc)
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("tipoDeComprobante")
        writer.WriteValue("ingreso")
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("formaDePago")
        writer.WriteValue(mForPag)
        writer.WriteEndAttribute()

        writer.WriteStartAttribute("condicionesDePago")
        writer.WriteValue("CONTADO")
        writer.WriteEndAttribute()

        writer.WriteStartAttribute("metodoDePago")
        ' The payment method is a fixed literal, while formaDePago comes from mForPag.
        writer.WriteValue("CHEQUE")
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("noCertificado")
        ' The certificate number is written exactly as held in mFeNumCer.
        writer.WriteValue(mFeNumCer)
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("subTotal")
        ' The subtotal and total use the same "###.00" pattern as the original string, so the
        ' attribute text equals the string field.
        writer.WriteValue(Format(decTotSub, "###.00"))
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("TipoCambio")
        writer.WriteValue("1.00")
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("Moneda")
        writer.WriteValue("MXP")
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("total")
        writer.WriteValue(Format(decTotTot, "###.00"))
        writer.WriteEndAttribute()
        '
        Dim certificate2 As New X509Certificate2(mFeRutCer)
        Dim certificado() As Byte
        certificado = certificate2.GetRawCertData
        Dim sCerB64 As String
        sCerB64 = Convert.ToBase64String(certificado)
        '
        writer.WriteStartAttribute("certificado")
        writer.WriteValue(sCerB64)
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("sello")
        ' The seal is written exactly as held in mFeSelDig. This method does not compute it.
        writer.WriteValue(mFeSelDig)
        writer.WriteEndAttribute()
        '
        writer.WriteStartElement("cfdi:Emisor")
        '
        writer.WriteStartAttribute("rfc")
        ' The issuer RFC comes from modRfcX, the same field used in the original string.
        ' Validar_Emisor checks modRfc instead.
        writer.WriteValue(modRfcX)
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("nombre")
        writer.WriteValue(modNombreEmpresa)
        writer.WriteEndAttribute()
        '
        writer.WriteStartElement("cfdi:DomicilioFiscal")
        '
        writer.WriteStartAttribute("calle")
        ' The street is always written. The exterior number, colonia and locality below are
        ' written only when they have non-blank text.
        writer.WriteValue(modDom)
        writer.WriteEndAttribute()
        '
        If Len(modNum.Trim) > 0 Then
            writer.WriteStartAttribute("noExterior")
            writer.WriteValue(modNum)
            writer.WriteEndAttribute()
        End If
        '
        If Len(modCol.Trim) > 0 Then
            writer.WriteStartAttribute("colonia")
            writer.WriteValue(modCol)
            writer.WriteEndAttribute()
        End If
        '
        If Len(modCiu.Trim) > 0 Then
            writer.WriteStartAttribute("localidad")
            writer.WriteValue(modCiu)
            writer.WriteEndAttribute()
        End If
        '
        writer.WriteStartAttribute("municipio")
        ' The municipality, state, country and postal code of the issuer are always written, in
        ' the same order as in the original string.
        writer.WriteValue(modMun)
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("estado")
        writer.WriteValue(modEdo)
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("pais")
        writer.WriteValue(modPai)
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("codigoPostal")
        writer.WriteValue(modCodPos)
        writer.WriteEndAttribute()
        '
        writer.WriteEndElement()
        '
        ' Write the End Tag of the Emisor element.
        writer.WriteEndElement()
        '
        writer.WriteStartElement("cfdi:Receptor")
        '
        writer.WriteStartAttribute("rfc")
        ' The customer RFC comes from mCliRfcX, which Eliminar_BlancosIntermedios does not clean.
        writer.WriteValue(mCliRfcX)
        writer.WriteEndAttribute()
        '
        If Len(mCliNom.Trim) > 0 Then
            writer.WriteStartAttribute("nombre")
            ' The customer name is optional, like the matching field of the original string.
            writer.WriteValue(mCliNom)
            writer.WriteEndAttribute()
        End If
        '
        writer.WriteStartElement("cfdi:Domicilio")
        '
        If Len(mCliDom.Trim) > 0 Then
            ' The Domicilio element is always opened. Because pais is written unconditionally, it
            ' never ends up with no attributes.
            writer.WriteStartAttribute("calle")
            writer.WriteValue(mCliDom)
            writer.WriteEndAttribute()
        End If
        '
        If Len(mCliNum.Trim) > 0 Then
            writer.WriteStartAttribute("noExterior")
            writer.WriteValue(mCliNum)
            writer.WriteEndAttribute()
        End If
        '
        If Len(mCliCol.Trim) > 0 Then
            writer.WriteStartAttribute("colonia")
            writer.WriteValue(mCliCol)
            writer.WriteEndAttribute()
        End If
        '
        If Len(mCliCiu.Trim) > 0 Then
            writer.WriteStartAttribute("localidad")
            writer.WriteValue(mCliCiu)
            writer.WriteEndAttribute()
        End If
        '
        If Len(mCliMun.Trim) > 0 Then
            writer.WriteStartAttribute("municipio")
            writer.WriteValue(mCliMun)
            writer.WriteEndAttribute()
        End If
        '
        If Len(mCliEdo.Trim) > 0 Then
            writer.WriteStartAttribute("estado")
            writer.WriteValue(mCliEdo)
            writer.WriteEndAttribute()
        End If
        '
        writer.WriteStartAttribute("pais")
        ' The customer country is written even when empty.
        writer.WriteValue(mCliPai)
        writer.WriteEndAttribute()
        '
        If Len(mCliCp.Trim) > 0 Then
            writer.WriteStartAttribute("codigoPostal")
            writer.WriteValue(mCliCp)
            writer.WriteEndAttribute()
        End If
        '
        writer.WriteEndElement()
        '
        ' Write the End Tag of the Receptor element.
        writer.WriteEndElement()
        '
        writer.WriteStartElement("cfdi:Conceptos")
        '
        For intJ = 0 To davCardex.Count - 1
            '
            writer.WriteStartElement("cfdi:Concepto")
            '
            grdCardex.CurrentRowIndex = intJ

            ' Rows are read in the same order and in the same way as in Crear_CadenaOriginalCfdi,
            ' so each Concepto lines up with its run of fields in the original string.
            strIns = davCardex.Item(grdCardex.CurrentRowIndex).Item("aClave").Trim()
            strTxt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescripcion").Trim()
            strSpa = strTxt.Trim
            '
            Sustituir_Blancos()
            '
            strTxt = strR.Trim
            '
            decCan = davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad")
            strUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnidad").Trim
            decUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnitario")
            decExt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension")
            '
            writer.WriteStartAttribute("cantidad")
            ' Quantity, unit price and amount all use "###.00", the same pattern as the original
            ' string.
            writer.WriteValue(Format(decCan, "###.00"))
            writer.WriteEndAttribute()
            '
            If Len(strUni.Trim) > 0 Then
                writer.WriteStartAttribute("unidad")
                ' The unit is trimmed again here, which is harmless because it was already trimmed
                ' when read.
                writer.WriteValue(strUni.Trim)
                writer.WriteEndAttribute()
            End If
            '
            writer.WriteStartAttribute("descripcion")
            ' The description is the key, one space, then the collapsed description. It is the
            ' same concatenation placed in the original string.
            writer.WriteValue(strIns.Trim + " " + strTxt.Trim)
            writer.WriteEndAttribute()
            '
            writer.WriteStartAttribute("valorUnitario")
            writer.WriteValue(Format(decUni, "###.00"))
            writer.WriteEndAttribute()
            '
            writer.WriteStartAttribute("importe")
            writer.WriteValue(Format(decExt, "###.00"))
            writer.WriteEndAttribute()
            '
            If Len(Ped(intJ)) > 0 Then
                '
                writer.WriteStartElement("cfdi:InformacionAduanera")
                '
                writer.WriteStartAttribute("numero")
                ' InformacionAduanera is nested inside its Concepto and is written only for rows
                ' whose Ped entry has text.
                writer.WriteValue(Ped(intJ))
                writer.WriteEndAttribute()
                '
                datFecFe = Fec(intJ)
                '
                strFecFe = Format(datFecFe.Date, "yyyy-MM-dd")
                '
                writer.WriteStartAttribute("fecha")
                ' Only the date part is kept, formatted yyyy-MM-dd, which is the same text added
                ' to the original string.
                writer.WriteValue(strFecFe)
                writer.WriteEndAttribute()
                '
                writer.WriteStartAttribute("aduana")
                writer.WriteValue(Adu(intJ))
                writer.WriteEndAttribute()
                '
                writer.WriteEndElement()
                '
            End If
            '
            writer.WriteEndElement()
            '
        Next intJ
        '
        ' Write the End Tag of the Conceptos element.
        writer.WriteEndElement()
        '
        writer.WriteStartElement("cfdi:Impuestos")
        '
        writer.WriteStartAttribute("totalImpuestosTrasladados")
        ' The total of transferred taxes equals the single IVA transfer amount, because only one
        ' Traslado is written.
        writer.WriteValue(Format(decTotIva, "###.00"))
        writer.WriteEndAttribute()
        '
        writer.WriteStartElement("cfdi:Traslados")
        '
        writer.WriteStartElement("cfdi:Traslado")
        '
        writer.WriteStartAttribute("impuesto")
        writer.WriteValue("IVA")
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("tasa")
        ' The rate is formatted like an amount, so a rate of 16 is written as "16.00", the same
        ' text as in the original string.
        writer.WriteValue(Format(decPiv, "###.00"))
        writer.WriteEndAttribute()
        '
        writer.WriteStartAttribute("importe")
        writer.WriteValue(Format(decTotIva, "###.00"))
        writer.WriteEndAttribute()
        '
        writer.WriteEndElement()
        '
        writer.WriteEndElement()
        '
        ' Write the End Tag of the Impuestos element.
        writer.WriteEndElement()
        '
        ' Write the End Tag of the cfdi:Comprobante element.
        writer.WriteEndElement()
        '
        ' Ends the document.
        writer.WriteEndDocument()
        ' Write the XML to file and close the writer.
        writer.Flush()
        Finally
            ' Close runs even after an exception, which releases the file opened by the writer.
            writer.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Cleans every issuer, customer and header field in place. Crear_XmlCfdi reads the same fields
    ''' without cleaning them, so the XML text matches the original string only after this has run.
    ''' </summary>
    Private Sub Eliminar_BlancosIntermedios()
        '
        strSpa = mFeSer.Trim
        ' Every field follows the same pattern: trim it into strSpa, collapse its blanks, then
        ' store strR back. Each field must not be Nothing, because .Trim is called on it directly.
        Sustituir_Blancos()
        ' A series holding only blanks becomes empty here, so both builders then leave it out.
        mFeSer = strR.Trim
        '
        strSpa = mFeFol.Trim
        Sustituir_Blancos()
        ' The folio is cleaned into strFolio and then normalized into mFeFol by the conversion
        ' that follows.
        strFolio = strR.Trim
        ' CInt drops leading zeros, so "00123" becomes "123". An empty or non-numeric folio throws
        ' here. This runs before the Try in Crear_CadenaOriginalCfdi, so the exception reaches
        ' that method's caller.
        mFeFol = CInt(strFolio).ToString.Trim
        '
        strSpa = mFeFecDoc.Trim
        Sustituir_Blancos()
        ' The date text is only collapsed and trimmed. Its format is not checked here.
        mFeFecDoc = strR.Trim
        '
        strSpa = mFeNumApr.Trim
        Sustituir_Blancos()
        mFeNumApr = strR.Trim
        '
        strSpa = mFeAnoApr.Trim
        Sustituir_Blancos()
        mFeAnoApr = strR.Trim
        '
        strSpa = modNombreEmpresa.Trim
        Sustituir_Blancos()
        ' Only the name and address fields are cleaned. modRfcX and mCliRfcX are written by the
        ' builders as they stand.
        modNombreEmpresa = strR.Trim
        '
        strSpa = modDom.Trim
        Sustituir_Blancos()
        modDom = strR.Trim
        '
        strSpa = modNum.Trim
        Sustituir_Blancos()
        modNum = strR.Trim
        '
        strSpa = modCol.Trim
        Sustituir_Blancos()
        modCol = strR.Trim
        '
        strSpa = modCiu.Trim
        Sustituir_Blancos()
        modCiu = strR.Trim
        '
        strSpa = modMun.Trim
        Sustituir_Blancos()
        modMun = strR.Trim
        '
        strSpa = modEdo.Trim
        Sustituir_Blancos()
        modEdo = strR.Trim
        '
        strSpa = modPai.Trim
        Sustituir_Blancos()
        modPai = strR.Trim
        '
        strSpa = modCodPos.Trim
        Sustituir_Blancos()
        modCodPos = strR.Trim
        '
        strSpa = mCliNom.Trim
        Sustituir_Blancos()
        mCliNom = strR.Trim
        '
        strSpa = mCliDom.Trim
        Sustituir_Blancos()
        mCliDom = strR.Trim
        '
        strSpa = mCliNum.Trim
        Sustituir_Blancos()
        mCliNum = strR.Trim
        '
        strSpa = mCliCol.Trim
        Sustituir_Blancos()
        mCliCol = strR.Trim
        '
        strSpa = mCliCiu.Trim
        Sustituir_Blancos()
        mCliCiu = strR.Trim
        '
        strSpa = mCliMun.Trim
        Sustituir_Blancos()
        mCliMun = strR.Trim
        '
        strSpa = mCliEdo.Trim
        Sustituir_Blancos()
        mCliEdo = strR.Trim
        '
        strSpa = mCliPai.Trim
        Sustituir_Blancos()
        mCliPai = strR.Trim
        '
        strSpa = mCliCp.Trim
        Sustituir_Blancos()
        ' The customer fields are cleaned in the same way as the issuer fields, so blanks-only
        ' values become empty and are omitted as optional fields.
        mCliCp = strR.Trim
        '
    End Sub
    ''' <summary>
    ''' Collapses runs of blanks in strSpa and leaves the result in strR. Input and output go
    ''' through these shared fields, so strSpa is overwritten. An empty or Nothing input gives an
    ''' empty strR. Each width is replaced in one pass, widest first. For example, a run of 7 spaces
    ''' becomes 3 after the five-space pass, then 1 after the three-space pass. Only spaces are
    ''' touched, not tabs.
    ''' </summary>
    Private Sub Sustituir_Blancos()

        ' strR is reset first, so an empty or Nothing strSpa leaves no result from an earlier
        ' call.
        strR = ""

        ' Len of Nothing is 0, so a Nothing input skips the replacements and gives "".
        If Len(strSpa) > 0 Then

            ' Each Replace scans left to right without rescanning its own output. For example, 26
            ' spaces become 6 after this pass, then 3 after the four-space pass, then 1 after the
            ' three-space pass.
            strSpa = strSpa.Replace("     ", " ")
            strSpa = strSpa.Replace("    ", " ")
            strSpa = strSpa.Replace("   ", " ")
            strSpa = strSpa.Replace("  ", " ")

            ' The trim removes a single space left at either end once the runs have been
            ' collapsed.
            strR = strSpa.Trim

        End If
        '
    End Sub
    ''' <summary>
    ''' Returns False at the first missing issuer field, after telling the user which one it is. All
    ''' checks apply only when the first character of mVecRfc is "1"; otherwise this returns True
    ''' without checking anything.
    ''' </summary>
    Private Function Validar_Emisor() As Boolean
        '
        If Mid(mVecRfc, 1, 1) = "1" Then

            ' The checks run in a fixed order and stop at the first failure, so only one missing
            ' field is reported per call.
            If Len(modNombreEmpresa.Trim) = 0 Then
                MessageBox.Show("No tiene Nombre de empresa asignada el Emisor." + vbCr + _
                               "No se permite Facturar." + vbCr + _
                               "Actualize en Mantenimiento datos generales.", _
                               "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            '
            If Len(modRfc.Trim) = 0 Then
                ' The RFC check reads modRfc, although both builders write modRfcX.
                MessageBox.Show("No tiene Rfc asignado el Emisor." + vbCr + _
                               "No se permite Facturar." + vbCr + _
                               "Actualize en Mantenimiento datos generales.", _
                               "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            '
            If Len(modDom.Trim) = 0 Then
                MessageBox.Show("No tiene Domicilio asignado el Emisor." + vbCr + _
                               "No se permite Facturar." + vbCr + _
                               "Actualize en Mantenimiento datos generales.", _
                               "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            '
            If Len(modNum.Trim) = 0 Then
                ' The exterior number, colonia and city are required here, although the builders
                ' treat them as optional. When the flag is on, these fields therefore always
                ' appear in both outputs.
                MessageBox.Show("No tiene Número Exterior asignado el Emisor." + vbCr + _
                               "No se permite Facturar." + vbCr + _
                               "Actualize en Mantenimiento datos generales.", _
                               "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            '
            If Len(modCol.Trim) = 0 Then
                MessageBox.Show("No tiene Colonia asignada el Emisor." + vbCr + _
                               "No se permite Facturar." + vbCr + _
                               "Actualize en Mantenimiento datos generales.", _
                               "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            '
            If Len(modCiu.Trim) = 0 Then
                MessageBox.Show("No tiene Ciudad asignada el Emisor." + vbCr + _
                               "No se permite Facturar." + vbCr + _
                               "Actualize en Mantenimiento datos generales.", _
                               "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            ' A postal code made only of blanks fails here because of the trim.
            If Len(modCodPos.Trim) = 0 Then
                MessageBox.Show("No tiene código postal asignado el Emisor." + vbCr + _
                               "No se permite Facturar." + vbCr + _
                               "Actualize en Mantenimiento datos generales.", _
                               "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            '
            Try
                ' Trim on a Nothing string throws. The Catch turns Nothing into "", so the check
                ' below reports the field as missing instead of failing. Only the municipality,
                ' state and country have this guard.
                modMun = modMun.Trim
            Catch ex As Exception
                modMun = ""
            End Try
            '
            If Len(modMun.Trim) = 0 Then
                MessageBox.Show("No tiene Municipio o Delegación asignado el Emisor." + vbCr + _
                               "No se permite Facturar." + vbCr + _
                               "Actualize en Mantenimiento datos generales.", _
                               "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            '
            Try
                modEdo = modEdo.Trim
            Catch ex As Exception
                modEdo = ""
            End Try
            '
            If Len(modEdo.Trim) = 0 Then
                MessageBox.Show("No tiene Estado asignado el Emisor." + vbCr + _
                               "No se permite Facturar." + vbCr + _
                               "Actualize en Mantenimiento datos generales.", _
                               "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            '
            Try
                modPai = modPai.Trim
            Catch ex As Exception
                modPai = ""
            End Try
            '
            If Len(modPai.Trim) = 0 Then
                MessageBox.Show("No tiene País asignado el Emisor." + vbCr + _
                               "No se permite Facturar." + vbCr + _
                               "Actualize en Mantenimiento datos generales.", _
                               "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

        End If

        ' True means either every check passed or the first character of mVecRfc was not "1".
        Return True

    End Function
    '
End Class
