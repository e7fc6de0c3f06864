' Builds a version 2.2 electronic invoice from the form's fields. Crear_Xml writes the Comprobante
' XML file, and Crear_CadenaOriginalCfdi assembles the pipe-delimited original string from largely
' the same values. Both read issuer, receiver and totals from form-level fields. Both walk the
' rows of davCardex in order, moving grdCardex's current row to each one and reading the parallel
' arrays Ped, Fec and Adu by the same index. Eliminar_BlancosIntermedios runs first inside the
' string builder and rewrites many of those fields in place through Sustituir_Blancos, which works
' only through the shared strSpa input and strR output fields. The XML copies mFeSelDig as the
' seal and does not compute it, so that field must be set before Crear_Xml runs.
#Region "Imports"

Imports System
Imports System.Data
Imports System.Drawing
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.Serialization
Imports System.Text
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.ServiceModel

#End Region

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

#End Region

#Region " Declarations "
    ' Privadas para instanciar mAcc como valores de modulo
#End Region


#Region " Methods "


#Region "Crear_Xml _ 202254_1100"

	''' <summary>
	''' Writes the file mPathCfd &amp; strReferencia &amp; ".xml" in UTF-8, indented two spaces per
	''' level. The nesting is Comprobante, then Emisor (with DomicilioFiscal, ExpedidoEn and
	''' RegimenFiscal), then Receptor/Domicilio, then Conceptos, then Impuestos, then an optional
	''' Addenda.
	''' </summary>
	Private Sub Crear_Xml()

		' Runs before strDocPdf is assembled, since that name is built from mCli.
		Eliminar_CaracteresMcli()

        ' The serie is joined to mFac with no separator, and spaces go before mFec and mCli. This
        ' name is used only as the Anexo text of addenda "001".
        strDocPdf = mFeSer & mFac & " " & mFec & " " & mCli & ".pdf"

        Try
            ' Mid keeps the first four characters of the selected item's text, and any exception
            ' leaves strSoc empty.
            strSoc = Mid(cmbSoc.SelectedItem, 1, 4)
        Catch exp1 As Exception
            strSoc = ""
        End Try

        Try
            ' Same four-character rule for the division, and an exception again leaves it empty.
            strDiv = Mid(cmbDiv.SelectedItem, 1, 4)
        Catch exp1 As Exception
            strDiv = ""
        End Try
        ' Entry 0 of the division list always means no division, even when Mid returned text.
        If cmbDiv.SelectedIndex = 0 Then
            strDiv = ""
        End If

        '.. Se crea instancia al objeto XML.
        Dim myXmlTextWriter As New System.Xml.XmlTextWriter(mPathCfd & strReferencia & ".xml", System.Text.Encoding.UTF8)
        ' The writer is created before this Try, so a failure to create the file escapes without
        ' reaching Finally. Once the file is open, Finally closes it even when a later write
        ' throws.
        Try

        '.. Se esppecifca la creaciòn del archivo XML.
        myXmlTextWriter.WriteStartDocument()

        '.. Escribe un XML con la estructura entendible por el hombre (indentations y saltos de linea).
        myXmlTextWriter.Formatting = Xml.Formatting.Indented

        '.. Posiciones del archivo(identaciones).
        myXmlTextWriter.Indentation = 2

        '.. Comienza el Nodo Comprobante.
        myXmlTextWriter.WriteStartElement("Comprobante")

        '.. Atributos del Comprobante.   
        myXmlTextWriter.WriteStartAttribute("xmlns")
        ' The namespace and schema declarations are written as ordinary attributes of Comprobante,
        ' followed by the fixed version "2.2".
        myXmlTextWriter.WriteValue("http://www.sat.gob.mx/cfd/2")
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("xmlns:xsi")
        myXmlTextWriter.WriteValue("http://www.w3.org/2001/XMLSchema-instance")
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("xsi:schemaLocation")
        ' schemaLocation holds a namespace and its schema file, separated by one space.
        myXmlTextWriter.WriteValue("http://www.sat.gob.mx/cfd/2 http://www.sat.gob.mx/sitio_internet/cfd/2/cfdv22.xsd")
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("version")
        myXmlTextWriter.WriteValue("2.2")
        myXmlTextWriter.WriteEndAttribute()

        ' Serie .. Cadena opcional
        If Len(mFeSer.Trim) > 0 Then
            ' Serie is written only when it is non-blank after trimming, so a value of only spaces
            ' produces no attribute.
            myXmlTextWriter.WriteStartAttribute("serie")
            myXmlTextWriter.WriteValue(mFeSer)
            myXmlTextWriter.WriteEndAttribute()
        End If

        '.. Atributos del Comprobante.
        myXmlTextWriter.WriteStartAttribute("folio")
        ' The folio comes from intFolio, so it is a plain integer with no leading zeros, whatever
        ' mFeFol holds.
        myXmlTextWriter.WriteValue(intFolio.ToString)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("fecha")
        myXmlTextWriter.WriteValue(mFeFecDoc)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("sello")
        ' The seal is copied from mFeSelDig exactly as it is, and nothing in this method computes
        ' or checks it.
        myXmlTextWriter.WriteValue(mFeSelDig)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("noAprobacion")
        myXmlTextWriter.WriteValue(mFeNumApr)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("anoAprobacion")
        myXmlTextWriter.WriteValue(mFeAnoApr)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("formaDePago")
        myXmlTextWriter.WriteValue(mForPag)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("noCertificado")
        ' noCertificado comes from mFeNumCer, while the certificate body below is read from the
        ' file at mFeRutCer. The two are written independently.
        myXmlTextWriter.WriteValue(mFeNumCer)
        myXmlTextWriter.WriteEndAttribute()

        'VERSIÓN 2011
        Dim cert As New X509Certificate2(mFeRutCer)
        ' SE NECESITA RUTA

        Dim bb() As Byte
        ' Always returns DER encoded X509 certificate data, never Base64 PEM.
        bb = cert.GetRawCertData()
        ' Convert ByteArray in a String
        Dim certificadoString As String = Convert.ToBase64String(bb)

        ' Base64 of the DER bytes puts the whole certificate into the attribute as one unbroken
        ' string.
        myXmlTextWriter.WriteStartAttribute("certificado")
        myXmlTextWriter.WriteValue(certificadoString)
        myXmlTextWriter.WriteEndAttribute()


        myXmlTextWriter.WriteStartAttribute("subTotal")
        ' The "###.00" format always gives two decimals and no thousands separator, and it drops
        ' the leading zero below 1. For example, 1234.5 becomes "1234.50" and 0.5 becomes ".50".
        ' The same format is used for every amount in both methods.
        myXmlTextWriter.WriteValue(Format(decTotSub, "###.00"))
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("total")
        myXmlTextWriter.WriteValue(Format(decTotTot, "###.00"))
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("tipoDeComprobante")
        myXmlTextWriter.WriteValue(strTipoDeComprobante)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("metodoDePago")
        myXmlTextWriter.WriteValue(mMetPagDes)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("LugarExpedicion")
        myXmlTextWriter.WriteValue(mLugExp)
        myXmlTextWriter.WriteEndAttribute()

        ' Only Len is tested here, without Trim, so a value made only of spaces still produces the
        ' NumCtaPago attribute.
        If Len(mCtaPag) > 0 Then
            myXmlTextWriter.WriteStartAttribute("NumCtaPago")
            myXmlTextWriter.WriteValue(mCtaPag)
            myXmlTextWriter.WriteEndAttribute()
        End If

        myXmlTextWriter.WriteStartAttribute("TipoCambio")
        ' TipoCambio and Moneda are written on every invoice, whatever their values.
        myXmlTextWriter.WriteValue(mTipCam)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("Moneda")
        myXmlTextWriter.WriteValue(mMoneda)
        myXmlTextWriter.WriteEndAttribute()

        '.. Root Emisor.
        myXmlTextWriter.WriteStartElement("Emisor")

        '.. Rfc.
        myXmlTextWriter.WriteStartAttribute("rfc")
        ' The issuer's rfc and nombre come from module-level fields. Eliminar_BlancosIntermedios
        ' cleans the name but not the rfc.
        myXmlTextWriter.WriteValue(modRfcX)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("nombre")
        myXmlTextWriter.WriteValue(modNombreEmpresa)
        myXmlTextWriter.WriteEndAttribute()

        '  DOMICILIO EMPRESA
        myXmlTextWriter.WriteStartElement("DomicilioFiscal")

        ' In DomicilioFiscal, calle, municipio, estado, pais and codigoPostal are always written.
        ' noExterior, colonia and localidad are written only when non-blank.
        myXmlTextWriter.WriteStartAttribute("calle")
        myXmlTextWriter.WriteValue(modDom)
        myXmlTextWriter.WriteEndAttribute()

        If Len(modNum.Trim) > 0 Then
            myXmlTextWriter.WriteStartAttribute("noExterior")
            myXmlTextWriter.WriteValue(modNum)
            myXmlTextWriter.WriteEndAttribute()
        End If

        If Len(modCol.Trim) > 0 Then
            myXmlTextWriter.WriteStartAttribute("colonia")
            myXmlTextWriter.WriteValue(modCol)
            myXmlTextWriter.WriteEndAttribute()
        End If
        If Len(modCiu.Trim) > 0 Then
            myXmlTextWriter.WriteStartAttribute("localidad")
            myXmlTextWriter.WriteValue(modCiu)
            myXmlTextWriter.WriteEndAttribute()
        End If

        myXmlTextWriter.WriteStartAttribute("municipio")
        myXmlTextWriter.WriteValue(modMun)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("estado")
        myXmlTextWriter.WriteValue(modEdo)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("pais")
        myXmlTextWriter.WriteValue(modPai)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("codigoPostal")
        myXmlTextWriter.WriteValue(modCodPos)
        myXmlTextWriter.WriteEndAttribute()

        '. Cierra Domicilio.
        myXmlTextWriter.WriteEndElement()

        'Expedido en
        myXmlTextWriter.WriteStartElement("ExpedidoEn")

        myXmlTextWriter.WriteStartAttribute("calle")
        ' ExpedidoEn follows the same optional pattern, using the m*Exe fields.
        ' Eliminar_BlancosIntermedios does not clean these, and the original string does not
        ' include them.
        myXmlTextWriter.WriteValue(mDomExe)
        myXmlTextWriter.WriteEndAttribute()

        If Len(mNumExe.Trim) > 0 Then
            myXmlTextWriter.WriteStartAttribute("noExterior")
            myXmlTextWriter.WriteValue(mNumExe)
            myXmlTextWriter.WriteEndAttribute()
        End If


        If Len(mColExe.Trim) > 0 Then
            myXmlTextWriter.WriteStartAttribute("colonia")
            myXmlTextWriter.WriteValue(mColExe)
            myXmlTextWriter.WriteEndAttribute()
        End If
        If Len(mCiuExe.Trim) > 0 Then
            myXmlTextWriter.WriteStartAttribute("localidad")
            myXmlTextWriter.WriteValue(mCiuExe)
            myXmlTextWriter.WriteEndAttribute()
        End If

        myXmlTextWriter.WriteStartAttribute("municipio")
        myXmlTextWriter.WriteValue(mMunExe)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("estado")
        myXmlTextWriter.WriteValue(mEdoExe)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("pais")
        myXmlTextWriter.WriteValue(mPaiExe)
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("codigoPostal")
        myXmlTextWriter.WriteValue(mCpExe)
        myXmlTextWriter.WriteEndAttribute()

        '.. Cierra expedido en
        myXmlTextWriter.WriteEndElement()

        '--------------------------------------------------------------
        'REGIMEN FISCAL
        myXmlTextWriter.WriteStartElement("RegimenFiscal")
        ' One RegimenFiscal child inside Emisor carries mRegFisEmp. It is closed before Emisor
        ' itself.
        myXmlTextWriter.WriteStartAttribute("Regimen")
        myXmlTextWriter.WriteValue(mRegFisEmp)
        myXmlTextWriter.WriteEndAttribute()
        myXmlTextWriter.WriteEndElement()
        '--------------------------------------------------------------
        '.. Cierra Emisor.
        myXmlTextWriter.WriteEndElement()

        'DOMICILIO CLIENTE
        myXmlTextWriter.WriteStartElement("Receptor")

        myXmlTextWriter.WriteStartAttribute("rfc")
        ' The receiver's rfc is always written, and nombre only when it is non-blank.
        myXmlTextWriter.WriteValue(mCliRfcX)
        myXmlTextWriter.WriteEndAttribute()


        If Len(mCliNom.Trim) > 0 Then
            myXmlTextWriter.WriteStartAttribute("nombre")
            myXmlTextWriter.WriteValue(mCliNom)
            myXmlTextWriter.WriteEndAttribute()
        End If

        ' Antes estaba dentro del nombre de receptor
        myXmlTextWriter.WriteStartElement("Domicilio")

        ' In the receiver Domicilio only pais is mandatory. When every other part is blank, the
        ' element still appears, carrying just pais.
        If Len(mCliDom.Trim) > 0 Then
            myXmlTextWriter.WriteStartAttribute("calle")
            myXmlTextWriter.WriteValue(mCliDom)
            myXmlTextWriter.WriteEndAttribute()
        End If

        If Len(mCliNum.Trim) > 0 Then
            myXmlTextWriter.WriteStartAttribute("noExterior")
            myXmlTextWriter.WriteValue(mCliNum)
            myXmlTextWriter.WriteEndAttribute()
        End If

        If Len(mCliCol.Trim) > 0 Then
            myXmlTextWriter.WriteStartAttribute("colonia")
            myXmlTextWriter.WriteValue(mCliCol)
            myXmlTextWriter.WriteEndAttribute()
        End If

        If Len(mCliCiu.Trim) > 0 Then
            myXmlTextWriter.WriteStartAttribute("localidad")
            myXmlTextWriter.WriteValue(mCliCiu)
            myXmlTextWriter.WriteEndAttribute()
        End If

        If Len(mCliMun.Trim) > 0 Then
            myXmlTextWriter.WriteStartAttribute("municipio")
            myXmlTextWriter.WriteValue(mCliMun)
            myXmlTextWriter.WriteEndAttribute()
        End If

        If Len(mCliEdo.Trim) > 0 Then
            myXmlTextWriter.WriteStartAttribute("estado")
            myXmlTextWriter.WriteValue(mCliEdo)
            myXmlTextWriter.WriteEndAttribute()
        End If

        myXmlTextWriter.WriteStartAttribute("pais")
        myXmlTextWriter.WriteValue(mCliPai)
        myXmlTextWriter.WriteEndAttribute()

        If Len(mCliCp.Trim) > 0 Then
            myXmlTextWriter.WriteStartAttribute("codigoPostal")
            myXmlTextWriter.WriteValue(mCliCp)
            myXmlTextWriter.WriteEndAttribute()
        End If

        ' Closes Domicilio. The next close ends Receptor, and the two must stay in this order.
        myXmlTextWriter.WriteEndElement()
        '.. Cierra Receptor.
        myXmlTextWriter.WriteEndElement()

        myXmlTextWriter.WriteStartElement("Conceptos")

        ' intJ indexes both the davCardex rows and the Ped, Fec and Adu arrays, so each array
        ' needs an entry for every row. After the loop the grid is left on the last row.
        For intJ = 0 To davCardex.Count - 1

            ' Se crea elemento partida.
            myXmlTextWriter.WriteStartElement("Concepto")

            ' Moving the grid's current row is how each row is selected. Every read below goes
            ' through CurrentRowIndex.
            grdCardex.CurrentRowIndex = intJ

            strIns = davCardex.Item(grdCardex.CurrentRowIndex).Item("aClave").Trim()
            strTxt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescripcion").Trim()
            strSpa = strTxt.Trim()

            ' Sustituir_Blancos reads strSpa and returns through strR. For example, "TORNILLO
            ' ACERO" with three spaces becomes "TORNILLO ACERO".
            Sustituir_Blancos()
            strTxt = strR.Trim()

            ' CDec throws on DBNull or non-numeric text. Such an error leaves the method, and
            ' Finally still closes the file.
            decCan = CDec(davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad"))

            strUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnidad").Trim()

            decUni = CDec(davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnitario"))

            decExt = CDec(davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension"))


            myXmlTextWriter.WriteStartAttribute("cantidad")
            myXmlTextWriter.WriteValue(Format(decCan, "###.00"))
            myXmlTextWriter.WriteEndAttribute()

            ' Unidad is optional and is written only when non-blank.
            If Len(strUni.Trim) > 0 Then
                myXmlTextWriter.WriteStartAttribute("unidad")
                myXmlTextWriter.WriteValue(strUni.Trim)
                myXmlTextWriter.WriteEndAttribute()
            End If

            myXmlTextWriter.WriteStartAttribute("descripcion")
            ' The description is the item key, one space, then the cleaned description text. The
            ' original string uses the same combination.
            myXmlTextWriter.WriteValue(strIns.Trim & " " & strTxt.Trim)
            myXmlTextWriter.WriteEndAttribute()


            myXmlTextWriter.WriteStartAttribute("valorUnitario")
            myXmlTextWriter.WriteValue(Format(decUni, "###.00"))
            myXmlTextWriter.WriteEndAttribute()

            myXmlTextWriter.WriteStartAttribute("importe")
            myXmlTextWriter.WriteValue(Format(decExt, "###.00"))
            myXmlTextWriter.WriteEndAttribute()

            ' PEDIMENTO
            If Len(Ped(intJ)) > 0 Then
                ' InformacionAduanera is written only when the row has a Ped entry. Its fecha and
                ' aduana come from Fec and Adu at the same index.
                myXmlTextWriter.WriteStartElement("InformacionAduanera")
                myXmlTextWriter.WriteStartAttribute("numero")
                myXmlTextWriter.WriteValue(Ped(intJ))
                myXmlTextWriter.WriteEndAttribute()

                datFecFe = Fec(intJ)
                ' Only the date part is kept, written as year-month-day with hyphens, and the time
                ' is discarded.
                strFecFe = Format(datFecFe.Date, "yyyy-MM-dd")
                myXmlTextWriter.WriteStartAttribute("fecha")
                myXmlTextWriter.WriteValue(strFecFe)
                myXmlTextWriter.WriteEndAttribute()


                myXmlTextWriter.WriteStartAttribute("aduana")
                myXmlTextWriter.WriteValue(Adu(intJ))
                myXmlTextWriter.WriteEndAttribute()

                myXmlTextWriter.WriteEndElement()
            End If

            '.. Cierra Partida.
            myXmlTextWriter.WriteEndElement()

        Next

        '.. Cierra Conceptos.
        myXmlTextWriter.WriteEndElement()

        'PARTIDAS DE IMPUESTOS
        myXmlTextWriter.WriteStartElement("Impuestos")

        '.. Total.
        myXmlTextWriter.WriteStartAttribute("totalImpuestosTrasladados")
        ' The same decTotIva is written both as totalImpuestosTrasladados and as the importe of
        ' the single IVA Traslado.
        myXmlTextWriter.WriteValue(Format(decTotIva, "###.00"))
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartElement("Traslados")

        myXmlTextWriter.WriteStartElement("Traslado")

        myXmlTextWriter.WriteStartAttribute("impuesto")
        myXmlTextWriter.WriteValue("IVA")
        myXmlTextWriter.WriteEndAttribute()

        ' A zero rate is replaced by 16 in the shared field itself. Any later reader of decPiv,
        ' including a later Crear_CadenaOriginalCfdi, sees 16.
        If decPiv = 0 Then
            decPiv = 16
        End If

        myXmlTextWriter.WriteStartAttribute("tasa")
        ' A rate of 16 is written as "16.00".
        myXmlTextWriter.WriteValue(Format(decPiv, "###.00"))
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteStartAttribute("importe")
        myXmlTextWriter.WriteValue(Format(decTotIva, "###.00"))
        myXmlTextWriter.WriteEndAttribute()

        myXmlTextWriter.WriteEndElement()

        myXmlTextWriter.WriteEndElement()

        'Cierra Impuestos
        myXmlTextWriter.WriteEndElement()

        ' The addenda is written only when strAddenda is exactly "001". Any other value writes
        ' none.
        Select Case strAddenda
            Case "001"
                'Se agrega addenda
                myXmlTextWriter.WriteStartElement("Addenda")

                ' This declaration on Addenda covers every dralanix: element written below it.
                myXmlTextWriter.WriteStartAttribute("xmlns:dralanix")
                myXmlTextWriter.WriteValue("http://www.dralanix.com/xsd/MelriLor1")
                myXmlTextWriter.WriteEndAttribute()
                myXmlTextWriter.WriteStartAttribute("xsi:schemaLocation")
                myXmlTextWriter.WriteValue("http://www.dralanix.com/xsd/MelriLor1 http://www.dralanix.com/xsd/MelriLor1/MelriLor.xsd")
                myXmlTextWriter.WriteEndAttribute()

                myXmlTextWriter.WriteStartElement("dralanix:MelriLor")

                ' The fixed attributes Version "1.0", Tipo "2" and Clase "PS" identify the addenda
                ' layout.
                myXmlTextWriter.WriteStartAttribute("Version")
                myXmlTextWriter.WriteValue("1.0")
                myXmlTextWriter.WriteEndAttribute()


                myXmlTextWriter.WriteStartElement("dralanix:Documento")

                myXmlTextWriter.WriteStartAttribute("Tipo")
                myXmlTextWriter.WriteValue("2")
                myXmlTextWriter.WriteEndAttribute()
                myXmlTextWriter.WriteStartAttribute("Clase")
                myXmlTextWriter.WriteValue("PS")
                myXmlTextWriter.WriteEndAttribute()

                myXmlTextWriter.WriteStartElement("dralanix:Encabezado")

                myXmlTextWriter.WriteStartAttribute("NumSociedad")
                ' NumSociedad and NumDivision use the strSoc and strDiv computed at the top, so
                ' either may be empty.
                myXmlTextWriter.WriteValue(strSoc)
                myXmlTextWriter.WriteEndAttribute()
                myXmlTextWriter.WriteStartAttribute("NumDivision")
                myXmlTextWriter.WriteValue(strDiv)
                myXmlTextWriter.WriteEndAttribute()
                myXmlTextWriter.WriteStartAttribute("NumProveedor")
                myXmlTextWriter.WriteValue(modProveedor)
                myXmlTextWriter.WriteEndAttribute()
                myXmlTextWriter.WriteStartAttribute("Correo")
                myXmlTextWriter.WriteValue(modCorEle)
                myXmlTextWriter.WriteEndAttribute()
                myXmlTextWriter.WriteStartAttribute("Moneda")
                ' The addenda currency is the fixed "MXP", independent of mMoneda.
                myXmlTextWriter.WriteValue("MXP")
                myXmlTextWriter.WriteEndAttribute()

                myXmlTextWriter.WriteEndElement()  'Cierra Encabezado

                myXmlTextWriter.WriteStartElement("dralanix:Detalle")
                ' Pedido, HojaServicio, Transporte, CtaxPag and Liquidacion are each written with
                ' empty attribute values.
                myXmlTextWriter.WriteStartElement("dralanix:Pedido")
                myXmlTextWriter.WriteStartAttribute("Num")
                myXmlTextWriter.WriteValue("")
                myXmlTextWriter.WriteEndAttribute()
                myXmlTextWriter.WriteEndElement() 'Cierra Pedido

                myXmlTextWriter.WriteStartElement("dralanix:HojaServicio")
                myXmlTextWriter.WriteStartAttribute("Num")
                myXmlTextWriter.WriteValue("")
                myXmlTextWriter.WriteEndAttribute()
                myXmlTextWriter.WriteEndElement() 'Cierra HojaServicio

                myXmlTextWriter.WriteStartElement("dralanix:Transporte")
                myXmlTextWriter.WriteStartAttribute("Num")
                myXmlTextWriter.WriteValue("")
                myXmlTextWriter.WriteEndAttribute()
                myXmlTextWriter.WriteEndElement() 'Cierra Transporte

                myXmlTextWriter.WriteStartElement("dralanix:CtaxPag")
                myXmlTextWriter.WriteStartAttribute("Num")
                myXmlTextWriter.WriteValue("")
                myXmlTextWriter.WriteEndAttribute()
                myXmlTextWriter.WriteStartAttribute("Ejercicio")
                myXmlTextWriter.WriteValue("")
                myXmlTextWriter.WriteEndAttribute()
                myXmlTextWriter.WriteEndElement() 'Cierra CtaxPag

                myXmlTextWriter.WriteStartElement("dralanix:Liquidacion")
                myXmlTextWriter.WriteStartAttribute("FechaInicio")
                myXmlTextWriter.WriteValue("")
                myXmlTextWriter.WriteEndAttribute()
                myXmlTextWriter.WriteStartAttribute("FechaFin")
                myXmlTextWriter.WriteValue("")
                myXmlTextWriter.WriteEndAttribute()
                myXmlTextWriter.WriteEndElement() 'Cierra Liquidacion

                myXmlTextWriter.WriteEndElement() 'Cierra Detalle

                myXmlTextWriter.WriteStartElement("dralanix:Anexos")
                myXmlTextWriter.WriteStartElement("dralanix:Anexo")
                ' The Anexo element's text content is the strDocPdf name built at the start of the
                ' method.
                myXmlTextWriter.WriteValue(strDocPdf)

                myXmlTextWriter.WriteEndElement() 'Cierra Anexo
                myXmlTextWriter.WriteEndElement() 'Cierra Anexos

                myXmlTextWriter.WriteEndElement() 'Cierra Documentos
                ' Closes dralanix:MelriLor. The three closes here must match the Documento,
                ' MelriLor and Addenda starts, or Comprobante would be closed early.
                myXmlTextWriter.WriteEndElement()
                myXmlTextWriter.WriteEndElement() 'Cierra la Addenda
        End Select
       
        'Cierra el comprobante
        myXmlTextWriter.WriteEndElement()

        '.. Cierra documento XML.
        myXmlTextWriter.WriteEndDocument()

        '.. Guardar XML.
        myXmlTextWriter.Flush()

        Finally
        '.. Cierra archivo.
        myXmlTextWriter.Close()
        End Try

    End Sub

#End Region
#Region "Crear_CadenaOriginalCfdi _ 202203_1600"

	''' <summary>
	''' Builds the original string in the shared strLinea and stores it in mFeCadOri. Fields are
	''' appended in a fixed order, and each value is followed by "|".
	''' </summary>
	Private Sub Crear_CadenaOriginalCfdi()

		' This cleanup runs before the Try, so its exceptions leave the method uncaught and
		' mFeCadOri is not assigned. For example, CInt on a non-numeric folio throws here. It also
		' rewrites the form fields, which any later Crear_Xml call then reads.
		Eliminar_BlancosIntermedios()

		' strLinea is a shared field, so it must be emptied before each build.
		strLinea = ""
		Dim myex As Exception

		Try
			' Inicio de cadena original.
			strLinea += "||"

            ' The output begins "||2.2|" and continues with serie (when present), folio,
            ' <fecha>, approval number and year, and each value is followed by its own "|".
            strLinea += "2.2|"

            ' Optional values are appended only when non-empty, with no placeholder for a missing
            ' one. With no serie and intFolio 45, the string starts "||2.2|45|".
            If Len(mFeSer) > 0 Then
                strLinea = strLinea + mFeSer + "|"
            End If
            ' The folio comes from intFolio, as in the XML.
            strLinea = strLinea + intFolio.ToString + "|"

			strLinea = strLinea + mFeFecDoc + "|"
            strLinea = strLinea + mFeNumApr + "|"
            strLinea = strLinea + mFeAnoApr + "|"

            'TIPO DE COMPROBANTE
            strLinea = strLinea + strTipoDeComprobante + "|"


            'FORMA Y METODO DE PAGO
            strLinea = strLinea & "PAGO EN UNA SOLA EXHIBICION|"
            ' Payment form and method are fixed literals in this string, here and on the line
            ' above. The XML takes them from mForPag and mMetPagDes.
            strLinea = strLinea & "CONTADO|"
            ' The order after the voucher type is form, method, subtotal, exchange rate, currency
            ' and total. The amounts use "###.00", as in the XML.
            strLinea = strLinea + Format(decTotSub, "###.00") + "|" 'SUBTOTAL
            strLinea = strLinea & mTipCam & "|" 'TIPO CAMBIO
            strLinea = strLinea & mMoneda & "|" 'MONEDA
            
            'TOTALES
            strLinea = strLinea + Format(decTotTot, "###.00") + "|" 'TOTAL

            '**************************** EMPRESA ******************************

            strLinea = strLinea + modRfcX + "|"
            ' The issuer's name has already been cleaned by Eliminar_BlancosIntermedios. The rfc
            ' is used as it stands.
            strLinea = strLinea + modNombreEmpresa + "|"

            '-----------Domicilio--------------
            strLinea = strLinea + modDom + "|"

            ' Optional address parts are tested without Trim. This relies on the earlier cleanup
            ' having trimmed them, so that blank fields are empty here.
            If Len(modNum) > 0 Then
                strLinea = strLinea + modNum + "|"
            End If

            If Len(modCol) > 0 Then
                strLinea = strLinea + modCol + "|"
            End If

            If Len(modCiu) > 0 Then
                strLinea = strLinea + modCiu + "|"
            End If

            strLinea = strLinea + modMun + "|"
            strLinea = strLinea + modEdo + "|"
            strLinea = strLinea + modPai + "|"
            strLinea = strLinea + modCodPos + "|"
            '----------------------------------------


            '**************************** CLIENTE ******************************
            strLinea = strLinea + mCliRfcX + "|"


            ' For the receiver, only rfc and pais are always present. Every other value is skipped
            ' when empty.
            If Len(mCliNom) > 0 Then
                strLinea = strLinea + mCliNom + "|"
            End If

            'Domicilio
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

            strLinea = strLinea + mCliPai + "|"

            If Len(mCliCp) > 0 Then
                strLinea = strLinea + mCliCp + "|"
            End If

            ' Partidas.
            For intJ = 0 To davCardex.Count - 1


                ' The rows are walked the same way as in Crear_Xml, so the items appear in the
                ' same order as the Concepto elements.
                grdCardex.CurrentRowIndex = intJ

                strIns = davCardex.Item(grdCardex.CurrentRowIndex).Item("aClave").Trim()

                strTxt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescripcion").Trim()
                strSpa = strTxt.Trim()

                Sustituir_Blancos()
                strTxt = strR.Trim()

                decCan = CDec(davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad"))

                strUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnidad").Trim()

                decUni = CDec(davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnitario"))

                decExt = CDec(davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension"))


                strTiv = "1"

                ' Partidas.
                strLinea = strLinea + Format(decCan, "###.00") + "|"

                If Len(strUni) > 0 Then
                    strLinea = strLinea + strUni + "|"
                End If
                ' Key, one space and cleaned description match the XML descripcion attribute.
                strLinea = strLinea + strIns + " " + strTxt + "|"

                strLinea = strLinea + Format(decUni, "###.00") + "|"
                strLinea = strLinea + Format(decExt, "###.00") + "|"
                ' A row with a Ped entry appends three more fields: the entry number, its date in
                ' year-month-day form, and its Adu value.
                If Len(Ped(intJ)) > 0 Then
                    strLinea = strLinea + Ped(intJ) + "|"

                    datFecFe = Fec(intJ)
                    strFecFe = Format(datFecFe.Date, "yyyy-MM-dd")

                    strLinea = strLinea + strFecFe + "|"
                    strLinea = strLinea + Adu(intJ) + "|"

                End If
            Next

            'partidas de impuestos
            strLinea += "IVA|"
            ' decPiv is used as it stands here, and a zero prints as ".00". With decPiv 16 and
            ' decTotIva 160, the tail is "IVA|16.00|160.00|160.00||".
            strLinea = strLinea + Format(decPiv, "###.00") + "|"
            strLinea = strLinea + Format(decTotIva, "###.00") + "|"
            strLinea = strLinea + Format(decTotIva, "###.00") + "|"
            ' The final extra "|" makes the string end with "||", matching its opening.
            strLinea += "|"

        Catch myex
            ' With mMet 0 the message is only shown. Any other mMet first stores it in strMsgTim
            ' and calls Grabar_ErrLog, then shows it.
            Select Case mMet
                Case 0
                    Logger.Show(myex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = myex.Message.ToString
                    Grabar_ErrLog()
                    Logger.Show(myex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
            ' Clearing strLinea makes a failed build store an empty string rather than a partial
            ' one.
            strLinea = ""
        End Try

		' This assignment runs even after a caught exception, in which case mFeCadOri is left
		' empty.
		mFeCadOri = strLinea

	End Sub

#End Region
#Region "Eliminar_BlancosIntermedios _ 161209_1530"

	''' <summary>
	''' Trims each listed field and collapses runs of spaces, writing the result back into the same
	''' field. The rfc fields, ExpedidoEn fields, mCtaPag and the totals are not touched.
	''' </summary>
	Private Sub Eliminar_BlancosIntermedios()

		' Serie
		strSpa = mFeSer.Trim()
		Sustituir_Blancos()
		mFeSer = strR.Trim()

		' Folio
		strSpa = mFeFol.Trim()
		Sustituir_Blancos()
        ' strFolio holds the cleaned folio text before it is converted.
        strFolio = strR.Trim()

        'Cambio 03062010
        mFeFol = CInt(strFolio).ToString.Trim()


		' Fecha y hora de emision.
		strSpa = mFeFecDoc.Trim()
		Sustituir_Blancos()
		' Date and time are cleaned like text, so spacing inside them is collapsed too.
		mFeFecDoc = strR.Trim()

		' Numero de aprobacion.
		strSpa = mFeNumApr.Trim()
		Sustituir_Blancos()
		mFeNumApr = strR.Trim()

		' Año de aprobacion.
		strSpa = mFeAnoApr.Trim()
		Sustituir_Blancos()
		mFeAnoApr = strR.Trim()


        ' Empresa.
        strSpa = modNombreEmpresa.Trim()
        Sustituir_Blancos()
        ' Each issuer field goes through the same steps: copy trimmed into strSpa, collapse, then
        ' copy strR back.
        modNombreEmpresa = strR.Trim()

        'Emisor
        ' Domicilio.
        strSpa = modDom.Trim()
        Sustituir_Blancos()
        modDom = strR.Trim()

        ' Numero.
        strSpa = modNum.Trim()
        Sustituir_Blancos()
        modNum = strR.Trim()

        ' Colonia.
        strSpa = modCol.Trim()
        Sustituir_Blancos()
        modCol = strR.Trim()

        ' Ciudad.
        strSpa = modCiu.Trim()
        Sustituir_Blancos()
        modCiu = strR.Trim()

        ' Municipio.
        strSpa = modMun.Trim()
        Sustituir_Blancos()
        modMun = strR.Trim()

        ' Estado.
        strSpa = modEdo.Trim()
        Sustituir_Blancos()
        modEdo = strR.Trim()

        ' Pais.
        strSpa = modPai.Trim()
        Sustituir_Blancos()
        modPai = strR.Trim()

        ' Codigo postal.
        strSpa = modCodPos.Trim()
        Sustituir_Blancos()
        modCodPos = strR.Trim()

        ' Cliente.
        strSpa = mCliNom.Trim()
        Sustituir_Blancos()
        ' The receiver fields follow the same pattern. An empty field stays empty because
        ' Sustituir_Blancos returns "" for it.
        mCliNom = strR.Trim()

        ' Domicilio.
        strSpa = mCliDom.Trim()
        Sustituir_Blancos()
        mCliDom = strR.Trim()

        ' Numero.
        strSpa = mCliNum.Trim()
        Sustituir_Blancos()
        mCliNum = strR.Trim()

        ' Colonia.
        strSpa = mCliCol.Trim()
        Sustituir_Blancos()
        mCliCol = strR.Trim()

        ' Ciudad.
        strSpa = mCliCiu.Trim()
        Sustituir_Blancos()
        mCliCiu = strR.Trim()

        ' Municipio.
        strSpa = mCliMun.Trim()
        Sustituir_Blancos()
        mCliMun = strR.Trim()

        ' Estado.
        strSpa = mCliEdo.Trim()
        Sustituir_Blancos()
        mCliEdo = strR.Trim()

        ' Pais.
        strSpa = mCliPai.Trim()
        Sustituir_Blancos()
        mCliPai = strR.Trim()

        ' Codigo postal.
        strSpa = mCliCp.Trim()
        Sustituir_Blancos()
        mCliCp = strR.Trim()

    End Sub

#End Region
#Region "Sustituir_Blancos _ 161209_1530"

	''' <summary>
	''' Takes its input in strSpa and returns it in strR, and also leaves strSpa modified. Callers
	''' must copy strR before the next call overwrites it.
	''' </summary>
	Private Sub Sustituir_Blancos()

		strR = ""

		' An empty or Nothing strSpa has Len 0, so strR stays "".
		If Len(strSpa) > 0 Then

			' Replacements run from the longest run to the shortest. Six spaces become two after
			' this line and one after the last line. Seven spaces become three, then one at the
			' three-space step.
			strSpa = strSpa.Replace("     ", " ")
			strSpa = strSpa.Replace("    ", " ")
			strSpa = strSpa.Replace("   ", " ")
			strSpa = strSpa.Replace("  ", " ")

			' The collapsed text is trimmed once more. This removes a single space left at either
			' end after a longer run was replaced.
			strR = strSpa.Trim()

		End If

	End Sub

#End Region


#End Region


End Class
