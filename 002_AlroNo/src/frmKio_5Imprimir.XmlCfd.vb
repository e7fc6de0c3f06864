' Produces the electronic invoice data for the form. Crear_Xml writes a CFD 2.2 XML file named
' after strReferencia, with the issuer, receiver, line items, one IVA transfer and an optional
' addenda. Crear_CadenaOriginalCfdi builds the pipe-delimited original string and stores it in
' mFeCadOri. Both methods read the same form-level fields and walk the rows of davCardex in the
' same order, moving grdCardex's current row as they go, and both take per-row customs data from
' the arrays Ped, Fec and Adu. Crear_Xml writes the seal straight from mFeSelDig, so that field
' has to be filled before it runs.
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Data.OleDb
Imports System.Web.Mail
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports ZipForge
Imports SF_ConectorWS_TypeLib
Imports System.Data.Common
Imports System.Data.Sql
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Schema

Partial Public Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region

    ''' <summary>
    ''' Writes the invoice XML in a single forward pass with an XmlTextWriter. Every element is
    ''' opened and closed explicitly, so the nesting depends on the exact order of the WriteStart
    ''' and WriteEnd calls below. Moving a block changes which parent it lands in.
    ''' </summary>
    Private Sub Crear_Xml()
        Dim cHash() As Byte
        Dim cert2 As X509Certificate2
        Dim sCadenaCertificado As String
        Dim w As XmlTextWriter
        Try
            ' Cleans the client name before it goes into the PDF file name. Punctuation and every
            ' character Windows forbids in file names is turned into a space. Any exception in
            ' this block is ignored, and mCli keeps whatever it held at that point.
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
            ' Each pass runs once, so only runs of a bounded length shrink to one space. For
            ' example, "A.-B" becomes "A  B" after the replacements and "A B" after the two-space
            ' pass.
            mCli = Replace(mCli, "    ", " ")
            mCli = Replace(mCli, "   ", " ")
            mCli = Replace(mCli, "  ", " ")

        Catch eX As Exception

        End Try

        ' The name is serie, invoice number, a space, the date, a space and the cleaned client
        ' name. It is used only as the Anexo text of addenda 001.
        strDocPdf = mFeSer & mFac & " " & mFec & " " & mCli & ".pdf"

        Try
            ' Takes the first four characters of the selected company entry. If reading the
            ' selection throws, the value becomes empty instead.
            strSoc = Mid(cmbSoc.SelectedItem, 1, 4)
        Catch eX As Exception
            strSoc = ""
        End Try
        Try
            strDiv = Mid(cmbDiv.SelectedItem, 1, 4)
        Catch eX As Exception
            strDiv = ""
        End Try
        ' The first division entry always yields an empty division, whatever its text.
        If cmbDiv.SelectedIndex = 0 Then
            strDiv = ""
        End If

        ' The file is created before the Try block, so a failure to open it escapes without
        ' cleanup. Failures after this point reach the Catch at the end.
        w = New XmlTextWriter(mPathCfd + strReferencia + ".xml", System.Text.Encoding.UTF8)
        Try
        w.WriteStartDocument()
        w.Formatting = Formatting.Indented
        w.Indentation = 2
        ' The default namespace, xsi prefix and schema location are written as plain attributes on
        ' the root element, and version is fixed at 2.2.
        w.WriteStartElement("Comprobante")
        w.WriteStartAttribute("xmlns")
        w.WriteValue("http://www.sat.gob.mx/cfd/2")
        w.WriteEndAttribute()
        w.WriteStartAttribute("xmlns:xsi")
        w.WriteValue("http://www.w3.org/2001/XMLSchema-instance")
        w.WriteEndAttribute()
        w.WriteStartAttribute("xsi:schemaLocation")
        w.WriteValue("http://www.sat.gob.mx/cfd/2 http://www.sat.gob.mx/sitio_internet/cfd/2/cfdv22.xsd")
        w.WriteEndAttribute()
        w.WriteStartAttribute("version")
        w.WriteValue("2.2")
        w.WriteEndAttribute()
        ' serie is left out when it is blank after trimming. The value written is the untrimmed
        ' mFeSer.
        If Len(mFeSer.Trim) > 0 Then
            w.WriteStartAttribute("serie")
            w.WriteValue(mFeSer)
            w.WriteEndAttribute()
        End If

        w.WriteStartAttribute("folio")
        w.WriteValue(intFolio.ToString)
        w.WriteEndAttribute()

        w.WriteStartAttribute("fecha")
        w.WriteValue(mFeFecDoc)
        w.WriteEndAttribute()

        ' The seal is copied as given. Nothing in this method computes or checks it against the
        ' data written here.
        w.WriteStartAttribute("sello")
        w.WriteValue(mFeSelDig)
        w.WriteEndAttribute()

        w.WriteStartAttribute("noAprobacion")
        w.WriteValue(mFeNumApr)
        w.WriteEndAttribute()

        w.WriteStartAttribute("anoAprobacion")
        w.WriteValue(mFeAnoApr)
        w.WriteEndAttribute()

        w.WriteStartAttribute("formaDePago")
        w.WriteValue(mForPag)
        w.WriteEndAttribute()

        w.WriteStartAttribute("noCertificado")
        w.WriteValue(mFeNumCer)
        w.WriteEndAttribute()

        ' Loads the certificate file at mFeRutCer and writes its raw encoded bytes, not a digest,
        ' as Base64. A missing or unreadable file throws, which sends control to the Catch that
        ' deletes the partial XML.
        cert2 = New System.Security.Cryptography.X509Certificates.X509Certificate2(mFeRutCer)
        cHash = cert2.GetRawCertData()
        sCadenaCertificado = Convert.ToBase64String(cHash)
        w.WriteStartAttribute("certificado")
        w.WriteValue(sCadenaCertificado)
        w.WriteEndAttribute()

        w.WriteStartAttribute("subTotal")
        ' The "###.00" pattern always gives two decimals with no thousands separator, e.g. 1234.5
        ' becomes "1234.50". Values below one lose the leading zero, so 0.5 becomes ".50".
        w.WriteValue(Format(decTotSub, "###.00"))
        w.WriteEndAttribute()

        w.WriteStartAttribute("total")
        w.WriteValue(Format(decTotTot, "###.00"))
        w.WriteEndAttribute()

        w.WriteStartAttribute("tipoDeComprobante")
        w.WriteValue("ingreso")
        w.WriteEndAttribute()

        w.WriteStartAttribute("metodoDePago")
        w.WriteValue(mMetPagDes)
        w.WriteEndAttribute()

        w.WriteStartAttribute("LugarExpedicion")
        w.WriteValue(mLugExp)
        w.WriteEndAttribute()

        w.WriteStartAttribute("NumCtaPago")
        w.WriteValue(mCtaPag)
        w.WriteEndAttribute()

        ' Emisor stays open until after RegimenFiscal, so DomicilioFiscal, ExpedidoEn and
        ' RegimenFiscal are all its children.
        w.WriteStartElement("Emisor")

        w.WriteStartAttribute("rfc")
        w.WriteValue(modRfcX)
        w.WriteEndAttribute()

        w.WriteStartAttribute("nombre")
        w.WriteValue(modNombreEmpresa)
        w.WriteEndAttribute()

        w.WriteStartElement("DomicilioFiscal")

        w.WriteStartAttribute("calle")
        w.WriteValue(modDom)
        w.WriteEndAttribute()
        ' noExterior, colonia and localidad are optional and skipped when blank. calle, municipio,
        ' estado, pais and codigoPostal are always written, even when empty.
        If Len(modNum.Trim) > 0 Then
            w.WriteStartAttribute("noExterior")
            w.WriteValue(modNum)
            w.WriteEndAttribute()
        End If

        If Len(modCol.Trim) > 0 Then
            w.WriteStartAttribute("colonia")
            w.WriteValue(modCol)
            w.WriteEndAttribute()
        End If

        If Len(modCiu.Trim) > 0 Then
            w.WriteStartAttribute("localidad")
            w.WriteValue(modCiu)
            w.WriteEndAttribute()
        End If

        w.WriteStartAttribute("municipio")
        w.WriteValue(modMun)
        w.WriteEndAttribute()

        w.WriteStartAttribute("estado")
        w.WriteValue(modEdo)
        w.WriteEndAttribute()

        w.WriteStartAttribute("pais")
        w.WriteValue(modPai)
        w.WriteEndAttribute()

        w.WriteStartAttribute("codigoPostal")
        w.WriteValue(modCodPos)
        w.WriteEndAttribute()

        w.WriteEndElement()

        'Expedido en
        w.WriteStartElement("ExpedidoEn")

        ' The issuing-location address follows the same rules as the fiscal address, with calle,
        ' municipio, estado, pais and codigoPostal always present.
        w.WriteStartAttribute("calle")
        w.WriteValue(mDomExe)
        w.WriteEndAttribute()
        If Len(mNumExe.Trim) > 0 Then
            w.WriteStartAttribute("noExterior")
            w.WriteValue(mNumExe)
            w.WriteEndAttribute()
        End If

        If Len(mColExe.Trim) > 0 Then
            w.WriteStartAttribute("colonia")
            w.WriteValue(mColExe)
            w.WriteEndAttribute()
        End If

        If Len(mCiuExe.Trim) > 0 Then
            w.WriteStartAttribute("localidad")
            w.WriteValue(mCiuExe)
            w.WriteEndAttribute()
        End If

        w.WriteStartAttribute("municipio")
        w.WriteValue(mMunExe)
        w.WriteEndAttribute()

        w.WriteStartAttribute("estado")
        w.WriteValue(mEdoExe)
        w.WriteEndAttribute()

        w.WriteStartAttribute("pais")
        w.WriteValue(mPaiExe)
        w.WriteEndAttribute()

        w.WriteStartAttribute("codigoPostal")
        w.WriteValue(mCpExe)
        w.WriteEndAttribute()

        w.WriteEndElement()
        ' RegimenFiscal carries one Regimen attribute from mRegFisEmp. The WriteEndElement after
        ' it closes Emisor.
        w.WriteStartElement("RegimenFiscal")
        w.WriteStartAttribute("Regimen")
        w.WriteValue(mRegFisEmp)
        w.WriteEndAttribute()
        w.WriteEndElement()

        w.WriteEndElement()

        ' The receiver's rfc is always written. nombre is written only when mCliNom is not blank.
        w.WriteStartElement("Receptor")

        w.WriteStartAttribute("rfc")
        w.WriteValue(mCliRfcX)
        w.WriteEndAttribute()

        If Len(mCliNom.Trim) > 0 Then
            w.WriteStartAttribute("nombre")
            w.WriteValue(mCliNom)
            w.WriteEndAttribute()
        End If

        w.WriteStartElement("Domicilio")
        ' Each single-line If runs all three colon-separated calls only when the condition holds,
        ' so a blank field produces no attribute at all.
        If Len(Trim(mCliDom)) > 0 Then w.WriteStartAttribute("calle") : w.WriteValue(mCliDom) : w.WriteEndAttribute()
        If Len(mCliNum.Trim) > 0 Then w.WriteStartAttribute("noExterior") : w.WriteValue(mCliNum) : w.WriteEndAttribute()
        If Len(mCliCol.Trim) > 0 Then w.WriteStartAttribute("colonia") : w.WriteValue(mCliCol) : w.WriteEndAttribute()
        If Len(mCliCiu.Trim) > 0 Then w.WriteStartAttribute("localidad") : w.WriteValue(mCliCiu) : w.WriteEndAttribute()
        If Len(mCliMun.Trim) > 0 Then w.WriteStartAttribute("municipio") : w.WriteValue(mCliMun) : w.WriteEndAttribute()
        If Len(mCliEdo.Trim) > 0 Then w.WriteStartAttribute("estado") : w.WriteValue(mCliEdo) : w.WriteEndAttribute()
        ' pais is the only receiver address attribute written unconditionally, and it sits between
        ' estado and codigoPostal.
        w.WriteStartAttribute("pais")
        w.WriteValue(mCliPai)
        w.WriteEndAttribute()
        If Len(mCliCp.Trim) > 0 Then w.WriteStartAttribute("codigoPostal") : w.WriteValue(mCliCp) : w.WriteEndAttribute()
        w.WriteEndElement()

        w.WriteEndElement()

        w.WriteStartElement("Conceptos")

        ' One Concepto is written per row of davCardex. Setting grdCardex.CurrentRowIndex moves
        ' the visible grid selection, and the row is then read back through that index. Ped, Fec
        ' and Adu must hold at least davCardex.Count entries, because they share the index intJ.
        For intJ = 0 To davCardex.Count - 1

            w.WriteStartElement("Concepto")
            grdCardex.CurrentRowIndex = intJ

            strIns = davCardex.Item(grdCardex.CurrentRowIndex).Item("aClave").Trim
            strTxt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescripcion").Trim
            strSpa = strTxt.Trim()
            ' The description goes into Sustituir_Blancos through strSpa, and the result is read
            ' back from strR. The same sequence is repeated in Crear_CadenaOriginalCfdi, so the
            ' text written here matches the text in the original string.
            Sustituir_Blancos()
            strTxt = strR.Trim()
            decCan = davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad")
            strUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnidad").Trim
            decUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnitario")
            decExt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension")

            w.WriteStartAttribute("cantidad")
            w.WriteValue(Format(CDec(decCan), "###.00"))
            w.WriteEndAttribute()

            If Len(strUni.Trim) > 0 Then
                w.WriteStartAttribute("unidad")
                w.WriteValue(strUni.Trim)
                w.WriteEndAttribute()
            End If

            w.WriteStartAttribute("descripcion")
            ' The description is the item key and its description joined by one space, e.g. key
            ' "A1" and text "TUBO" give "A1 TUBO".
            w.WriteValue(strIns.Trim + " " + strTxt.Trim)
            w.WriteEndAttribute()

            w.WriteStartAttribute("valorUnitario")
            w.WriteValue(Format(CDec(decUni), "###.00"))
            w.WriteEndAttribute()

            w.WriteStartAttribute("importe")
            w.WriteValue(Format(CDec(decExt), "###.00"))
            w.WriteEndAttribute()

            ' InformacionAduanera is added only for rows with a non-empty customs number. Its
            ' fecha uses the date part of Fec(intJ), so a value like 5 March 2012 at 14:30 becomes
            ' "2012-03-05".
            If Len(Ped(intJ)) > 0 Then
                w.WriteStartElement("InformacionAduanera")
                w.WriteStartAttribute("numero")
                w.WriteValue(Ped(intJ))
                w.WriteEndAttribute()
                datFecFe = Fec(intJ)
                strFecFe = Format(datFecFe.Date, "yyyy-MM-dd")
                w.WriteStartAttribute("fecha")
                w.WriteValue(strFecFe)
                w.WriteEndAttribute()
                w.WriteStartAttribute("aduana")
                w.WriteValue(Adu(intJ))
                w.WriteEndAttribute()
                w.WriteEndElement()
            End If

            w.WriteEndElement()

        Next intJ

        w.WriteEndElement() ' Conceptos

        w.WriteStartElement("Impuestos")

        ' decTotIva is written both as the overall transferred total and as the single Traslado
        ' importe, so both always match.
        w.WriteStartAttribute("totalImpuestosTrasladados")
        w.WriteValue(Format(CDec(decTotIva), "###.00"))
        w.WriteEndAttribute()

        w.WriteStartElement("Traslados")

        w.WriteStartElement("Traslado")
        w.WriteStartAttribute("impuesto")
        w.WriteValue("IVA")
        w.WriteEndAttribute()

        ' A zero rate is written as 16. Crear_CadenaOriginal applies the same rule, so the
        ' sealed string also prints 16.00.
        If decPiv = 0 Then
            decPiv = 16
        End If

        w.WriteStartAttribute("tasa")
        w.WriteValue(Format(CDec(decPiv), "###.00"))
        w.WriteEndAttribute()

        w.WriteStartAttribute("importe")
        w.WriteValue(Format(CDec(decTotIva), "###.00"))
        w.WriteEndAttribute()

        w.WriteEndElement() ' Traslado
        w.WriteEndElement() ' Traslados

        w.WriteEndElement() ' Impuestos

        ' Only the code "001" emits an Addenda. Any other value, including empty, ends the
        ' document right after Impuestos.
        Select Case strAddenda
            Case "001"

                ' The addenda declares its own prefix and schema location on the Addenda element,
                ' and the elements below use that prefix in their names.
                w.WriteStartElement("Addenda")

                'Declaración de namespace
                w.WriteStartAttribute("xmlns:ahmsa")
                w.WriteValue("http://www.ahmsa.com/xsd/AddendaAHM1")
                w.WriteEndAttribute()
                'Declaración de schema
                w.WriteStartAttribute("xsi:schemaLocation")
                w.WriteValue("http://www.ahmsa.com/xsd/AddendaAHM1 http://www.ahmsa.com/xsd/AddendaAHM1/AddendaAHM.xsd")
                w.WriteEndAttribute()

                w.WriteStartElement("ahmsa:AddendaAHM")
                'Versión del schema
                w.WriteStartAttribute("Version")
                w.WriteValue("1.0")
                w.WriteEndAttribute()

                'Información del Documento
                w.WriteStartElement("ahmsa:Documento")
                'Tipo de documento
                w.WriteStartAttribute("Tipo")
                w.WriteValue("2")
                w.WriteEndAttribute()
                'Clase de documento
                w.WriteStartAttribute("Clase")
                w.WriteValue("PS")
                w.WriteEndAttribute()

                'Información encabezado 
                w.WriteStartElement("ahmsa:Encabezado")

                'Número de Sociedad
                w.WriteStartAttribute("NumSociedad")
                ' strSoc and strDiv come from the combo boxes read at the top of the method. They
                ' are written even when empty.
                w.WriteValue(strSoc)
                w.WriteEndAttribute()

                'Número de División
                w.WriteStartAttribute("NumDivision")
                w.WriteValue(strDiv)
                w.WriteEndAttribute()

                'Número de proveedor
                w.WriteStartAttribute("NumProveedor")
                w.WriteValue(modProveedor)
                w.WriteEndAttribute()

                'Correo electrónico de envío
                w.WriteStartAttribute("Correo")
                w.WriteValue(modCorEle)
                w.WriteEndAttribute()

                'Moneda
                w.WriteStartAttribute("Moneda")
                w.WriteValue("MXP")
                w.WriteEndAttribute()

                w.WriteEndElement() 'Encabezado

                'Información detalle
                w.WriteStartElement("ahmsa:Detalle")
                ' Pedido, HojaServicio, Transporte, CtaxPag and Liquidacion are written with empty
                ' attribute values, so the elements are always present.
                w.WriteStartElement("ahmsa:Pedido")
                w.WriteStartAttribute("Num")
                w.WriteValue("")
                w.WriteEndAttribute()
                w.WriteEndElement() 'Pedido

                'Número de hoja de servicio
                w.WriteStartElement("ahmsa:HojaServicio")
                w.WriteStartAttribute("Num")
                w.WriteValue("")
                w.WriteEndAttribute()
                w.WriteEndElement() 'HojaServicio

                'Número de Transporte
                w.WriteStartElement("ahmsa:Transporte")
                w.WriteStartAttribute("Num")
                w.WriteValue("")
                w.WriteEndAttribute()
                w.WriteEndElement() 'Transporte

                'Cuenta de pago
                w.WriteStartElement("ahmsa:CtaxPag")
                w.WriteStartAttribute("Num")
                w.WriteValue("")
                w.WriteEndAttribute()
                'Ejercicio
                w.WriteStartAttribute("Ejercicio")
                w.WriteValue("")
                w.WriteEndAttribute()
                w.WriteEndElement() 'CtaxPag

                'Liquidación
                w.WriteStartElement("ahmsa:Liquidacion")
                w.WriteStartAttribute("FechaInicio")
                w.WriteValue("")
                w.WriteEndAttribute()
                w.WriteStartAttribute("FechaFin")
                w.WriteValue("")
                w.WriteEndAttribute()
                w.WriteEndElement() 'Liquidacion

                w.WriteEndElement() 'Detalle

                'Anexos
                w.WriteStartElement("ahmsa:Anexos")
                w.WriteStartElement("ahmsa:Anexo")
                ' The Anexo text is the PDF file name built from the cleaned client name.
                w.WriteValue(strDocPdf)
                w.WriteEndElement() 'Anexo
                w.WriteEndElement() 'Anexos

                w.WriteEndElement() 'Documento

                w.WriteEndElement() 'AddendaAHM

                w.WriteEndElement() 'Addenda

        End Select

        w.WriteEndElement() ' Comprobante

        ' WriteEndDocument would close any element still open, but every element above has an
        ' explicit end, so the tree is already balanced here.
        w.WriteEndDocument()

        w.Flush()
        w.Close()
        Catch
            ' On any failure the writer is closed, the partial file is deleted and the exception
            ' is rethrown. This means no half-written XML is left on disk.
            w.Close()
            System.IO.File.Delete(mPathCfd + strReferencia + ".xml")
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Builds the original string in the same field order as the XML: header, issuer, issuer
    ''' address, receiver, receiver address, concepts and taxes. The result is left in strLinea and
    ''' copied to mFeCadOri.
    ''' </summary>
    Private Sub Crear_CadenaOriginalCfdi()
        Dim aO As Exception

        ' Eliminar_BlancosIntermedios runs before any field is read, so its effect on the shared
        ' fields reaches this string.
        Eliminar_BlancosIntermedios()

        strLinea = ""

        Try
            ' The string opens with "||" and each field adds its own trailing pipe. With no serie
            ' and folio 15 it starts "||3.0|15|", and with serie "A" it starts "||3.0|A|15|".
            strLinea = strLinea & "||"
            strLinea = strLinea & "3.0|"
            If Len(mFeSer) > 0 Then
                strLinea = strLinea & mFeSer & "|"
            End If
            strLinea = strLinea & intFolio.ToString & "|"
            strLinea = strLinea & mFeFecDoc & "|"                             '    Fecha
            strLinea = strLinea & "ingreso|"                                  '    Tipo
            strLinea = strLinea & mForPag & "|"                               '    FormaDePago
            ' These segments are fixed literals that no variable feeds.
            strLinea = strLinea & "CONTADO|"
            strLinea = strLinea & Format(decTotSub, "###.00") & "|"           '    SubTotal
            strLinea = strLinea & "1.00|"
            strLinea = strLinea & "MXP|"
            strLinea = strLinea & Format(decTotTot, "###.00") & "|"           '    Total
            strLinea = strLinea & modRfcX & "|"                               '    RfcEmisor
            strLinea = strLinea & modNombreEmpresa & "|"                      '    NombreEmisor
            strLinea = strLinea & modDom & "|"
            ' Optional fields are appended only when their length is above zero, so an omitted
            ' value leaves no empty pair of pipes.
            If Len(modNum) > 0 Then
                strLinea = strLinea & modNum & "|"
            End If
            If Len(modCol) > 0 Then
                strLinea = strLinea & modCol & "|"
            End If
            If Len(modCiu) > 0 Then
                strLinea = strLinea & modCiu & "|"
            End If
            strLinea = strLinea & modMun & "|"
            strLinea = strLinea & modEdo & "|"
            strLinea = strLinea & modPai & "|"
            strLinea = strLinea & modCodPos & "|"                             '    CodigoPostalEmisor
            strLinea = strLinea & mCliRfcX & "|"                              '    RfcCliente
            If Len(mCliNom) > 0 Then
                strLinea = strLinea & mCliNom & "|"
            End If
            If Len(mCliDom) > 0 Then
                strLinea = strLinea & mCliDom & "|"
            End If
            If Len(mCliNum) > 0 Then
                strLinea = strLinea & mCliNum & "|"
            End If
            If Len(mCliCol) > 0 Then
                strLinea = strLinea & mCliCol & "|"
            End If
            If Len(mCliCiu) > 0 Then
                strLinea = strLinea & mCliCiu & "|"
            End If
            If Len(mCliMun) > 0 Then
                strLinea = strLinea & mCliMun & "|"
            End If
            If Len(mCliEdo) > 0 Then
                strLinea = strLinea & mCliEdo & "|"
            End If

            strLinea = strLinea & mCliPai & "|"
            If Len(mCliCp) > 0 Then
                strLinea = strLinea & mCliCp & "|"
            End If

            ' The rows are walked in the same order as in Crear_Xml, with the same clean-up of
            ' descriptions, so each concept contributes cantidad, optional unidad, descripcion,
            ' valorUnitario and importe in that order.
            For intJ = 0 To davCardex.Count - 1
                grdCardex.CurrentRowIndex = intJ
                strIns = davCardex.Item(grdCardex.CurrentRowIndex).Item("aClave").Trim
                strTxt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescripcion").Trim
                strSpa = strTxt.Trim()
                Sustituir_Blancos()
                strTxt = strR.Trim()
                decCan = davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad")
                strUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnidad").Trim
                decUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnitario")
                decExt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension")
                strTiv = "1"
                strLinea = strLinea & Format(decCan, "###.00") & "|"
                If Len(strUni) > 0 Then
                    strLinea = strLinea & strUni & "|"
                End If

                strLinea = strLinea & strIns & " " & strTxt & "|"
                strLinea = strLinea & Format(decUni, "###.00") & "|"
                strLinea = strLinea & Format(decExt, "###.00") & "|"
                ' The customs number, date and office are appended only when Ped(intJ) is not
                ' empty, matching the condition used for InformacionAduanera.
                If Len(Ped(intJ)) > 0 Then
                    strLinea = strLinea & Ped(intJ) & "|"
                    datFecFe = Fec(intJ)
                    strFecFe = Format(datFecFe.Date, "yyyy-MM-dd")
                    strLinea = strLinea & strFecFe & "|"
                    strLinea = strLinea & Adu(intJ) & "|"
                End If
            Next intJ

            ' The tax block is the tax name, the rate and the tax amount. As in Crear_Xml, a zero
            ' rate is first set to 16, and that change stays in decPiv.
            strLinea = strLinea & "IVA|"
            If decPiv = 0 Then
                decPiv = 16
            End If
            strLinea = strLinea & Format(decPiv, "###.00") & "|"
            strLinea = strLinea & Format(decTotIva, "###.00") & "|"           '    iva
            ' decTotIva appears a second time here as the total of transferred taxes.
            strLinea = strLinea & Format(decTotIva, "###.00") & "|"
            ' This extra pipe makes the string end with "||".
            strLinea = strLinea & "|"
        Catch aO
            ' An error is shown to the user and not rethrown, so processing continues with
            ' whatever strLinea held at that point.
            MessageBox.Show(aO.Message.ToString)
        End Try
        ' This line runs even after an error, so mFeCadOri can receive a string that was only
        ' partly built.
        mFeCadOri = strLinea

    End Sub

End Class
