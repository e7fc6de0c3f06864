' Writes an electronic invoice (a version 3.0 "cfdi:Comprobante") as an XML file named after
' strReferencia under Module1.mPathCfd, and prepares and checks the data that goes into it.
' Crear_XmlCfdi reads its values from fields of the form: invoice header, certificate, emitter,
' receiver, the grid's item rows, and the parallel customs arrays Ped, Fec and Adu.
' Eliminar_BlancosIntermedios collapses runs of spaces in the header, emitter and receiver values
' through Sustituir_Blancos. Sustituir_Blancos takes its input in strSpa and returns its result in
' strR. Validar_Emisor and Validar_Receptor stop at the first missing required value and tell the
' user, but only when the first character of mVecRfc is "1".
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO.Stream
Imports System.Xml
Imports System.Security.Cryptography
Partial Public Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the whole XML in a single forward pass with an XmlTextWriter, so elements must be
    ''' opened and closed in document order. Each WriteEndElement closes the most recently opened
    ''' element. If anything fails once the writer exists, the partial file is closed, deleted and
    ''' the exception is rethrown, so no half-written XML is left on disk.
    ''' </summary>
    Private Sub Crear_XmlCfdi()
        Dim cHash As Byte()
        Dim cert2 As X509Certificates.X509Certificate2
        Dim sCadenaCertificado As String

        'Ajusta Cliente
        Try
            ' Turns each punctuation character into a space, because mCli becomes part of the PDF
            ' file name below. The set includes every character Windows forbids in file names (\ /
            ' : * ? < > | "). An empty Catch means any failure here, such as mCli being Nothing,
            ' leaves the name unchanged rather than stopping the invoice.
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
            mCli = Replace(mCli, """", " ")
            ' Shrinks the runs of spaces left by the replacements, longest first. For example,
            ' "A.-B" becomes "A  B" above and then "A B" on this last pass.
            mCli = Replace(mCli, "    ", " ")
            mCli = Replace(mCli, "   ", " ")
            mCli = Replace(mCli, "  ", " ")
        Catch ex As Exception
        End Try

        'Archivo para Adobe
        strDocPdf = mFeSer & mFac & " " & mFec & " " & mCli & ".pdf"

        ' Keeps the first four characters of the selected company entry as its code. If reading
        ' the selection fails, the code becomes empty instead of raising.
        Try
            strSoc = Mid(cmbSoc.SelectedItem, 1, 4)
        Catch ex As Exception
            strSoc = ""
        End Try
        Try
            strDiv = Mid(cmbDiv.SelectedItem, 1, 4)
        Catch ex As Exception
            strDiv = ""
        End Try
        ' The first entry of the division list counts as "no division", so it clears whatever code
        ' was read from it.
        If cmbDiv.SelectedIndex = 0 Then
            strDiv = ""
        End If

        ' The file is created here, outside the Try, so a bad path or a locked file raises
        ' straight to the caller. The Catch below only deletes a file that was actually opened.
        Dim xmlDoc As New XmlTextWriter(Module1.mPathCfd & strReferencia & ".xml", System.Text.Encoding.UTF8)
        Try
        'Prepara archivo
        xmlDoc.WriteStartDocument()
        ' Indentation only changes how the file looks; attribute values are written exactly as
        ' given.
        xmlDoc.Formatting = Formatting.Indented
        xmlDoc.Indentation = 2
        '<cfdi:Comprobante 
        xmlDoc.WriteStartElement("cfdi:Comprobante")
        ' Namespace and schema declarations go on the root element first, so the "cfdi:" and
        ' "xsi:" prefixes used afterwards resolve against them.
        xmlDoc.WriteStartAttribute("xmlns:cfdi")
        xmlDoc.WriteValue("http://www.sat.gob.mx/cfd/3")
        xmlDoc.WriteEndAttribute()
        xmlDoc.WriteStartAttribute("xmlns:xsi")
        xmlDoc.WriteValue("http://www.w3.org/2001/XMLSchema-instance")
        xmlDoc.WriteEndAttribute()
        xmlDoc.WriteStartAttribute("xsi:schemaLocation")
        xmlDoc.WriteValue("http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv3.xsd")
        xmlDoc.WriteEndAttribute()
        xmlDoc.WriteStartAttribute("version")
        xmlDoc.WriteValue("3.0")
        xmlDoc.WriteEndAttribute()
        'serie
        If Len(mFeSer.Trim) > 0 Then
            xmlDoc.WriteStartAttribute("serie")
            xmlDoc.WriteValue(mFeSer)
            xmlDoc.WriteEndAttribute()
        End If
        'folio
        xmlDoc.WriteStartAttribute("folio")
        ' The folio comes from intFolio, not from the mFeFol string that
        ' Eliminar_BlancosIntermedios normalizes.
        xmlDoc.WriteValue(intFolio.ToString)
        xmlDoc.WriteEndAttribute()
        'fecha
        xmlDoc.WriteStartAttribute("fecha")
        xmlDoc.WriteValue(mFeFecDoc)
        xmlDoc.WriteEndAttribute()
        'tipo de comprobante
        xmlDoc.WriteStartAttribute("tipoDeComprobante")
        xmlDoc.WriteValue("ingreso")
        xmlDoc.WriteEndAttribute()
        'formaDePago
        xmlDoc.WriteStartAttribute("formaDePago")
        xmlDoc.WriteValue(mForPag)
        xmlDoc.WriteEndAttribute()
        'condicionesDePago
        xmlDoc.WriteStartAttribute("condicionesDePago")
        xmlDoc.WriteValue("CONTADO")
        xmlDoc.WriteEndAttribute()
        'metodoDePago
        xmlDoc.WriteStartAttribute("metodoDePago")
        xmlDoc.WriteValue("CHEQUE")
        xmlDoc.WriteEndAttribute()
        'noCertificado
        xmlDoc.WriteStartAttribute("noCertificado")
        xmlDoc.WriteValue(mFeNumCer)
        xmlDoc.WriteEndAttribute()
        'subTotal       Sub Total Mercancias
        xmlDoc.WriteStartAttribute("subTotal")
        ' Money values use the "###.00" pattern: no thousands separator and always two decimals.
        ' For example, 1234.5 is written as "1234.50".
        xmlDoc.WriteValue(Format(decTotSub, "###.00"))
        xmlDoc.WriteEndAttribute()
        'tipo de cambio
        xmlDoc.WriteStartAttribute("TipoCambio")
        xmlDoc.WriteValue("1.00")
        xmlDoc.WriteEndAttribute()
        xmlDoc.WriteStartAttribute("Moneda")
        xmlDoc.WriteValue("MXP")
        xmlDoc.WriteEndAttribute()
        'total          Total Factura
        xmlDoc.WriteStartAttribute("total")
        xmlDoc.WriteValue(Format(decTotTot, "###.00"))
        xmlDoc.WriteEndAttribute()
        'Certificado
        cert2 = New X509Certificates.X509Certificate2(mFeRutCer)
        cHash = cert2.GetRawCertData
        sCadenaCertificado = System.Convert.ToBase64String(cHash)
        xmlDoc.WriteStartAttribute("certificado")
        xmlDoc.WriteValue(sCadenaCertificado)
        xmlDoc.WriteEndAttribute()
        'sello
        xmlDoc.WriteStartAttribute("sello")
        ' The seal is written exactly as it is in mFeSelDig; nothing in this method computes or
        ' checks it.
        xmlDoc.WriteValue(mFeSelDig)
        xmlDoc.WriteEndAttribute()
        '<cfdi:Emisor
        xmlDoc.WriteStartElement("cfdi:Emisor")
        xmlDoc.WriteStartAttribute("rfc")
        xmlDoc.WriteValue(modRfcX)
        xmlDoc.WriteEndAttribute()
        xmlDoc.WriteStartAttribute("nombre")
        xmlDoc.WriteValue(modNombreEmpresa)
        xmlDoc.WriteEndAttribute()
        '<cfdi:DomicilioFiscal
        xmlDoc.WriteStartElement("cfdi:DomicilioFiscal")
        xmlDoc.WriteStartAttribute("calle")
        xmlDoc.WriteValue(modDom)
        xmlDoc.WriteEndAttribute()
        ' noExterior, colonia and localidad are written only when non-blank. municipio, estado,
        ' pais and codigoPostal are always written, even if empty.
        If Len(modNum.Trim) > 0 Then
            xmlDoc.WriteStartAttribute("noExterior")
            xmlDoc.WriteValue(modNum)
            xmlDoc.WriteEndAttribute()
        End If
        If Len(modCol.Trim) > 0 Then
            xmlDoc.WriteStartAttribute("colonia")
            xmlDoc.WriteValue(modCol)
            xmlDoc.WriteEndAttribute()
        End If
        If Len(modCiu.Trim) > 0 Then
            xmlDoc.WriteStartAttribute("localidad")
            xmlDoc.WriteValue(modCiu)
            xmlDoc.WriteEndAttribute()
        End If
        xmlDoc.WriteStartAttribute("municipio")
        xmlDoc.WriteValue(modMun)
        xmlDoc.WriteEndAttribute()
        xmlDoc.WriteStartAttribute("estado")
        xmlDoc.WriteValue(modEdo)
        xmlDoc.WriteEndAttribute()
        xmlDoc.WriteStartAttribute("pais")
        xmlDoc.WriteValue(modPai)
        xmlDoc.WriteEndAttribute()
        xmlDoc.WriteStartAttribute("codigoPostal")
        xmlDoc.WriteValue(modCodPos)
        xmlDoc.WriteEndAttribute()
        ' Closes DomicilioFiscal and then Emisor, in that order.
        xmlDoc.WriteEndElement()
        xmlDoc.WriteEndElement()
        '<cfdi:Receptor
        xmlDoc.WriteStartElement("cfdi:Receptor")
        xmlDoc.WriteStartAttribute("rfc")
        ' The receiver's RFC is always written; its name is added only when non-blank.
        xmlDoc.WriteValue(mCliRfcX)
        xmlDoc.WriteEndAttribute()
        If Len(mCliNom.Trim) > 0 Then
            xmlDoc.WriteStartAttribute("nombre")
            xmlDoc.WriteValue(mCliNom)
            xmlDoc.WriteEndAttribute()
        End If
        '<cfdi:Domicilio
        xmlDoc.WriteStartElement("cfdi:Domicilio")
        ' Every receiver address attribute except pais is optional and skipped when blank. That
        ' matches Validar_Receptor, which does not require number, colonia, municipio or postal
        ' code.
        If Len(Trim(mCliDom)) > 0 Then
            xmlDoc.WriteStartAttribute("calle")
            xmlDoc.WriteValue(mCliDom)
            xmlDoc.WriteEndAttribute()
        End If
        If Len(mCliNum.Trim) > 0 Then
            xmlDoc.WriteStartAttribute("noExterior")
            xmlDoc.WriteValue(mCliNum)
            xmlDoc.WriteEndAttribute()
        End If
        If Len(mCliCol.Trim) > 0 Then
            xmlDoc.WriteStartAttribute("colonia")
            xmlDoc.WriteValue(mCliCol)
            xmlDoc.WriteEndAttribute()
        End If
        If Len(mCliCiu.Trim) > 0 Then
            xmlDoc.WriteStartAttribute("localidad")
            xmlDoc.WriteValue(mCliCiu)
            xmlDoc.WriteEndAttribute()
        End If
        If Len(mCliMun.Trim) > 0 Then
            xmlDoc.WriteStartAttribute("municipio")
            xmlDoc.WriteValue(mCliMun)
            xmlDoc.WriteEndAttribute()
        End If
        If Len(mCliEdo.Trim) > 0 Then
            xmlDoc.WriteStartAttribute("estado")
            xmlDoc.WriteValue(mCliEdo)
            xmlDoc.WriteEndAttribute()
        End If
        xmlDoc.WriteStartAttribute("pais")
        xmlDoc.WriteValue(mCliPai)
        xmlDoc.WriteEndAttribute()
        If Len(mCliCp.Trim) > 0 Then
            xmlDoc.WriteStartAttribute("codigoPostal")
            xmlDoc.WriteValue(mCliCp)
            xmlDoc.WriteEndAttribute()
        End If
        ' Closes Domicilio and then Receptor.
        xmlDoc.WriteEndElement()
        xmlDoc.WriteEndElement()
        '<cfdi:Conceptos
        xmlDoc.WriteStartElement("cfdi:Conceptos")
        ' One cfdi:Concepto per row of davCardex. The row index intJ also indexes Ped, Fec and
        ' Adu, so those arrays must have at least davCardex.Count entries.
        For intJ = 0 To davCardex.Count - 1
            '<cfdi:Concepto
            xmlDoc.WriteStartElement("cfdi:Concepto")
            ' Moves the grid's current row to intJ and reads the row back through that index. As a
            ' result the visible grid selection ends on the last item.
            grdCardex.CurrentRowIndex = intJ
            strIns = davCardex.Item(grdCardex.CurrentRowIndex).Item("aClave").Trim
            strTxt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescripcion").Trim
            strSpa = strTxt.Trim
            ' Collapses inner runs of spaces in the description through strSpa and strR before it
            ' is written.
            Call Sustituir_Blancos()
            strTxt = strR.Trim
            decCan = davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad")
            strUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnidad").Trim
            decUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnitario")
            decExt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension")
            'cantidad       Cantidad del concepto
            xmlDoc.WriteStartAttribute("cantidad")
            ' The quantity uses the same two-decimal pattern, so 3 is written as "3.00".
            xmlDoc.WriteValue(Format(decCan, "###.00"))
            xmlDoc.WriteEndAttribute()
            'unidad         Unidad de venta  
            If Len(strUni.Trim) > 0 Then
                xmlDoc.WriteStartAttribute("unidad")
                xmlDoc.WriteValue(strUni.Trim)
                xmlDoc.WriteEndAttribute()
            End If
            'descripcion    Descripción del concepto
            xmlDoc.WriteStartAttribute("descripcion")
            ' The description is the item key followed by a space and the cleaned text, for
            ' example key "A10" and text "Tornillo" give "A10 Tornillo".
            xmlDoc.WriteValue(strIns.Trim & " " & strTxt.Trim)
            xmlDoc.WriteEndAttribute()
            'valorUnitario  Precio unitario del concepto
            xmlDoc.WriteStartAttribute("valorUnitario")
            xmlDoc.WriteValue(Format(decUni, "###.00"))
            xmlDoc.WriteEndAttribute()
            'importe        Cantidad por valorUnitario
            xmlDoc.WriteStartAttribute("importe")
            xmlDoc.WriteValue(Format(decExt, "###.00"))
            xmlDoc.WriteEndAttribute()
            'InformacionAduanera
            If Len(Ped(intJ)) > 0 Then
                '<cfdi:InformacionAduanera
                xmlDoc.WriteStartElement("cfdi:InformacionAduanera")
                'numero
                xmlDoc.WriteStartAttribute("numero")
                ' The customs block is written only for rows whose Ped entry is non-empty; rows
                ' without one get no InformacionAduanera element.
                xmlDoc.WriteValue(Ped(intJ))
                xmlDoc.WriteEndAttribute()
                ' Fec(intJ) is parsed with CDate using the current culture and rewritten as
                ' yyyy-MM-dd, dropping any time of day. If a value cannot be parsed, the whole
                ' file is discarded by the Catch.
                datFecFe = CDate(Fec(intJ))
                strFecFe = Format(datFecFe.Date, "yyyy-MM-dd")
                'fecha
                xmlDoc.WriteStartAttribute("fecha")
                xmlDoc.WriteValue(strFecFe)
                xmlDoc.WriteEndAttribute()
                'aduana
                xmlDoc.WriteStartAttribute("aduana")
                xmlDoc.WriteValue(Adu(intJ))
                xmlDoc.WriteEndAttribute()
                xmlDoc.WriteEndElement()
            End If
            ' Closes this Concepto; the WriteEndElement after Next closes Conceptos.
            xmlDoc.WriteEndElement()
        Next intJ
        xmlDoc.WriteEndElement()
        '<cfdi:Impuestos
        xmlDoc.WriteStartElement("cfdi:Impuestos")
        'totalImpuestosTrasladados      Total de impuestos trasladados
        xmlDoc.WriteStartAttribute("totalImpuestosTrasladados")
        ' The tax total and the single IVA Traslado below both come from decTotIva, so they always
        ' show the same amount.
        xmlDoc.WriteValue(Format(decTotIva, "###.00"))
        xmlDoc.WriteEndAttribute()
        '<cfdi:Traslados
        xmlDoc.WriteStartElement("cfdi:Traslados")
        '<cfdi:Traslado
        xmlDoc.WriteStartElement("cfdi:Traslado")
        'impuesto                       IVA; IEPS
        xmlDoc.WriteStartAttribute("impuesto")
        xmlDoc.WriteValue("IVA")
        xmlDoc.WriteEndAttribute()
        ' A zero rate defaults to 16 and is written as "16.00". The assignment changes the field
        ' itself, so later code also sees 16.
        If decPiv = 0 Then
            decPiv = 16
        End If
        xmlDoc.WriteStartAttribute("tasa")
        xmlDoc.WriteValue(Format(decPiv, "###.00"))
        xmlDoc.WriteEndAttribute()
        'importe                        Cantidad de impuestos a trasladar
        xmlDoc.WriteStartAttribute("importe")
        xmlDoc.WriteValue(Format(decTotIva, "###.00"))
        xmlDoc.WriteEndAttribute()
        ' These four calls close Traslado, Traslados, Impuestos and finally the root Comprobante.
        xmlDoc.WriteEndElement()
        xmlDoc.WriteEndElement()
        xmlDoc.WriteEndElement()
        xmlDoc.WriteEndElement()
        'Cierra archivo
        xmlDoc.WriteEndDocument()
        'Libera
        xmlDoc.Flush()
        Catch ex As Exception
            ' Closes the writer before deleting, so the file handle is released and the delete can
            ' succeed. Throw then passes the original exception on to the caller.
            xmlDoc.Close()
            System.IO.File.Delete(Module1.mPathCfd & strReferencia & ".xml")
            Throw
        End Try
        'Cierra
        xmlDoc.Close()

    End Sub

    ''' <summary>
    ''' Runs each header, emitter and receiver value through Sustituir_Blancos and stores the
    ''' trimmed result back. Values written to the XML then have no leading, trailing or doubled
    ''' spaces. Any of these fields being Nothing makes its .Trim call throw.
    ''' </summary>
    Private Sub Eliminar_BlancosIntermedios()
        strSpa = mFeSer.Trim
        Call Sustituir_Blancos()
        mFeSer = strR.Trim

        strSpa = mFeFol.Trim
        Call Sustituir_Blancos()
        strFolio = strR.Trim
        ' Converting through CInt drops leading zeros, so a folio of "007" becomes "7". A
        ' non-numeric or empty folio makes CInt throw.
        mFeFol = CInt(strFolio).ToString.Trim

        strSpa = mFeFecDoc.Trim
        Call Sustituir_Blancos()
        mFeFecDoc = strR.Trim

        strSpa = mFeNumApr.Trim
        Call Sustituir_Blancos()
        mFeNumApr = strR.Trim

        strSpa = mFeAnoApr.Trim
        Call Sustituir_Blancos()
        mFeAnoApr = strR.Trim

        strSpa = modNombreEmpresa.Trim
        Call Sustituir_Blancos()
        modNombreEmpresa = strR.Trim

        strSpa = modDom.Trim
        Call Sustituir_Blancos()
        modDom = strR.Trim

        strSpa = modNum.Trim
        Call Sustituir_Blancos()
        modNum = strR.Trim

        strSpa = modCol.Trim
        Call Sustituir_Blancos()
        modCol = strR.Trim

        strSpa = modCiu.Trim
        Call Sustituir_Blancos()
        modCiu = strR.Trim

        strSpa = modMun.Trim
        Call Sustituir_Blancos()
        modMun = strR.Trim

        strSpa = modEdo.Trim
        Call Sustituir_Blancos()
        modEdo = strR.Trim

        strSpa = modPai.Trim
        Call Sustituir_Blancos()
        modPai = strR.Trim

        strSpa = modCodPos.Trim
        Call Sustituir_Blancos()
        modCodPos = strR.Trim


        strSpa = mCliNom.Trim
        Call Sustituir_Blancos()
        mCliNom = strR.Trim

        strSpa = mCliDom.Trim
        Call Sustituir_Blancos()
        mCliDom = strR.Trim

        strSpa = mCliNum.Trim
        Call Sustituir_Blancos()
        mCliNum = strR.Trim

        strSpa = mCliCol.Trim
        Call Sustituir_Blancos()
        mCliCol = strR.Trim

        strSpa = mCliCiu.Trim
        Call Sustituir_Blancos()
        mCliCiu = strR.Trim

        strSpa = mCliMun.Trim
        Call Sustituir_Blancos()
        mCliMun = strR.Trim

        strSpa = mCliEdo.Trim
        Call Sustituir_Blancos()
        mCliEdo = strR.Trim

        strSpa = mCliPai.Trim
        Call Sustituir_Blancos()
        mCliPai = strR.Trim

        strSpa = mCliCp.Trim
        Call Sustituir_Blancos()
        mCliCp = strR.Trim

    End Sub
    ''' <summary>
    ''' Reads strSpa and leaves the result in strR; both are shared fields, so callers must set
    ''' strSpa just before the call and read strR right after. Empty input gives an empty strR.
    ''' </summary>
    Private Sub Sustituir_Blancos()
        strR = ""
        If Len(strSpa) > 0 Then
            ' Replaces runs of 5, 4, 3 and then 2 spaces, one pass each. For example, nine spaces
            ' become 5 after the first pass, 2 after the second, stay 2 after the third and end as
            ' 1. A single pass per length can still leave doubled spaces in much longer runs.
            strSpa = strSpa.Replace("     ", " ")
            strSpa = strSpa.Replace("    ", " ")
            strSpa = strSpa.Replace("   ", " ")
            strSpa = strSpa.Replace("  ", " ")
            strR = strSpa.Trim
        End If
    End Sub

    ''' <summary>
    ''' Returns False at the first missing emitter value, after showing which one is missing. Name,
    ''' RFC, street, number, colonia, city and postal code are checked in that order, then
    ''' municipio, state and country. When mVecRfc does not start with "1" nothing is checked and
    ''' the result is True.
    ''' </summary>
    Private Overloads Function Validar_Emisor() As Boolean
        If Mid(mVecRfc, 1, 1) = "1" Then
            If Len(modNombreEmpresa.Trim) = 0 Then
                MessageBox.Show("No tiene Nombre de empresa asignada el Emisor." & Chr(13) &
                                "No se permite Facturar." & Chr(13) &
                                "Actualize en Mantenimiento datos generales.", "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modRfc.Trim) = 0 Then
                MessageBox.Show("No tiene Rfc asignado el Emisor." & Chr(13) &
                                "No se permite Facturar." & Chr(13) &
                                "Actualize en Mantenimiento datos generales.", "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modDom.Trim) = 0 Then
                MessageBox.Show("No tiene Domicilio asignado el Emisor." & Chr(13) &
                                "No se permite Facturar." & Chr(13) &
                                "Actualize en Mantenimiento datos generales.", "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modNum.Trim) = 0 Then
                MessageBox.Show("No tiene Número Exterior asignado el Emisor." & Chr(13) &
                                "No se permite Facturar." & Chr(13) &
                                "Actualize en Mantenimiento datos generales.", "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modCol.Trim) = 0 Then
                MessageBox.Show("No tiene Colonia asignada el Emisor." & Chr(13) &
                                "No se permite Facturar." & Chr(13) &
                                "Actualize en Mantenimiento datos generales.", "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modCiu.Trim) = 0 Then
                MessageBox.Show("No tiene Ciudad asignada el Emisor." & Chr(13) &
                                "No se permite Facturar." & Chr(13) &
                                "Actualize en Mantenimiento datos generales.", "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(modCodPos.Trim) = 0 Then
                MessageBox.Show("No tiene código postal asignado el Emisor." & Chr(13) &
                                "No se permite Facturar." & Chr(13) &
                                "Actualize en Mantenimiento datos generales.", "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            ' The Try turns a Nothing value into "", so it is reported as missing instead of
            ' raising. The same guard is repeated for state and country.
            Try
                modMun = modMun.Trim
            Catch ex As Exception
                modMun = ""
            End Try
            If Len(modMun.Trim) = 0 Then
                MessageBox.Show("No tiene Municipio o Delegación asignado el Emisor." & Chr(13) &
                                "No se permite Facturar." & Chr(13) &
                                "Actualize en Mantenimiento datos generales.", "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Try
                modEdo = modEdo.Trim
            Catch ex As Exception
                modEdo = ""
            End Try
            If Len(modEdo.Trim) = 0 Then
                MessageBox.Show("No tiene Estado asignado el Emisor." & Chr(13) &
                                "No se permite Facturar." & Chr(13) &
                                "Actualize en Mantenimiento datos generales.", "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Try
                modPai = modPai.Trim
            Catch ex As Exception
                modPai = ""
            End Try
            If Len(modPai.Trim) = 0 Then
                MessageBox.Show("No tiene País asignado el Emisor." & Chr(13) &
                                "No se permite Facturar." & Chr(13) &
                                "Actualize en Mantenimiento datos generales.", "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

        End If
        Return True
    End Function
    ''' <summary>
    ''' Same pattern as Validar_Emisor for the receiver: RFC, name, street, city, state and country
    ''' are required, in that order, and only when mVecRfc starts with "1". Every other receiver
    ''' field may be empty.
    ''' </summary>
    Private Overloads Function Validar_Receptor() As Boolean
        If Mid(mVecRfc, 1, 1) = "1" Then
            If Len(mCliRfc.Trim) = 0 Then
                MessageBox.Show("No tiene Rfc asignado el Receptor." & Chr(13) &
                                "No se permite Facturar a este cliente." & Chr(13), "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(mCliNom.Trim) = 0 Then
                MessageBox.Show("No tiene Nombre asignado el Receptor." & Chr(13) &
                                "No se permite Facturar a este cliente." & Chr(13), "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(mCliDom.Trim) = 0 Then
                MessageBox.Show("No tiene Domicilio asignado el Receptor." & Chr(13) &
                                "No se permite Facturar a este cliente." & Chr(13), "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(mCliCiu.Trim) = 0 Then
                MessageBox.Show("No tiene Ciudad asignada el Receptor." & Chr(13) &
                                "No se permite Facturar a este cliente." & Chr(13), "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(mCliEdo.Trim) = 0 Then
                MessageBox.Show("No tiene Estado asignado el Receptor." & Chr(13) &
                                "No se permite Facturar a este cliente." & Chr(13), "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Len(mCliPai.Trim) = 0 Then
                MessageBox.Show("No tiene País asignado el Receptor." & Chr(13) &
                                "No se permite Facturar a este cliente." & Chr(13), "No autorizado", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

        End If
        ' Reached when every required value is present, or when the checks are switched off by
        ' mVecRfc.
        Return True
    End Function

End Class
