' Builds an unsigned CFDI 4.0 invoice for the current sale, loads it into CFDICompleto and saves
' it as CFDINoTimbrado.xml under mPathCfd. The single method writes the Comprobante header, Emisor
' and Receptor, then one Concepto per row of davCardex with its IVA, optional IEPS and optional
' ISR retention, and finally the document-level tax summary. While it walks the rows it also
' writes printable text back into each row and adds to shared total fields that the header is
' later patched from. Its branches are chosen by single characters of mVecRfc (positions 13, 44,
' 53 and 58), by mResico and by modTipoSistema. It reads the sale's amounts and flags from form
' fields that must already hold this sale's values when it is called.
Imports System.IO
Imports System.Text
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Xml
Imports System.Xml.Serialization
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports ControlTextBoxString
Imports ControlTextBoxStringNup
Imports ZipForge
Imports System.Security

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless character 53 of mVecRfc is "0" or "1". If the build throws, it logs the
    ''' error, closes the connections, leaves an empty CFDICompleto and returns without saving or
    ''' touching the rows further.
    ''' </summary>
    Private Sub CreaCFDI40_XMLWriter()
        'REVISAR SI SE CARGO EL RFC COMPLETO Y SI FUE ASI SABER CUAL ES EL PRIMER DIGITO
        If (Mid(mVecRfc, 53, 1) = "0" Or Mid(mVecRfc, 53, 1) = "1") Then
            ' Currency, exchange rate and voucher type are fixed for every invoice built here; the
            ' header below writes the same MXN, 1 and "I" values.
            mMoneda = "MXN"
            mTipCam = "1"
            strTipoDeComprobante = "I"
            modEdoEmp = modEdo
            Try
                ' decTotal is cleared here, so when mResico is not 1 the Total attribute is
                ' written as 0.00 and only gets a real value from the patch after the loop when
                ' modTipoSistema is "0".
                decTotal = 0
                decTotDsc = 0
                ' With mResico = 1 the sale-level discount is dropped, so the header Descuento
                ' block below is skipped.
                If mResico = 1 Then
                    decDsc = 0
                End If
                ' A sale counts as credit when dec93 > 0 or mMet = 1; the same test is repeated
                ' for FormaPago and CondicionesDePago so the three attributes agree. For a cash
                ' sale FormaPago falls back to index 20 when dec92 > 0, else index 0, although the
                ' cash attribute is in fact taken from mMetPagDes.
                If dec93 > 0 Or mMet = 1 Then
                    cmbMetPag.SelectedIndex = 1 '"PPD Pago en parcialidades o diferido"
                Else
                    cmbMetPag.SelectedIndex = 0 'PUE Pago en una sola exhibición
                End If
                If dec93 > 0 Or mMet = 1 Then
                    cmbForPag.SelectedIndex = 20 '99 Por definir
                Else
                    If dec92 > 0 Then
                        cmbForPag.SelectedIndex = 20 '99 Por definir
                    Else
                        cmbForPag.SelectedIndex = 0 '01 Efectivo
                    End If
                End If
                ' The XML is written into an in-memory StringWriter; with a TextWriter target the
                ' Encoding setting does not change the text, and the UTF-8 declaration is written
                ' by hand just below.
                Dim sw As New System.IO.StringWriter()
                Dim Prefix As String = "cfdi"
                Dim Espacio As String = "http://www.sat.gob.mx/cfd/4"
                Dim xmlconfg As New XmlWriterSettings
                xmlconfg.Indent = True
                xmlconfg.IndentChars = ("    ")
                xmlconfg.Encoding = System.Text.Encoding.UTF8
                Dim Clock As String
                Clock = DateTime.Now.ToString("s")
                '-----Vars. Complemento Leyendas Fiscales-----
                Dim mDato As String
                Dim mOtroMensaje As String
                Dim strUsoCfdi As String
                Dim Attr As XmlAttributeCollection
                Dim decDscVta As Decimal

                Dim writer As XmlWriter = XmlWriter.Create(sw, xmlconfg)
                ' The declaration is written as a processing instruction named "xml", so it must
                ' be the very first thing written, before any element.
                writer.WriteProcessingInstruction("xml", "version='1.0' encoding='UTF-8'")
                ' Every element below is written with the same Prefix and Espacio, so all of them
                ' share the cfdi prefix and the CFDI 4 namespace declared on this root.
                writer.WriteStartElement(Prefix, "Comprobante", Espacio)

                ' Passing the XML Schema instance namespace here declares the xsi prefix on the
                ' root for schemaLocation.
                writer.WriteAttributeString("xsi", "schemaLocation", "http://www.w3.org/2001/XMLSchema-instance", "http://www.sat.gob.mx/cfd/4 cfdv40.xsd")
                writer.WriteAttributeString("Version", "4.0")

                writer.WriteAttributeString("Fecha", mFeFecDoc)
                writer.WriteAttributeString("Folio", CStr(intFolio))
                writer.WriteAttributeString("Serie", mFeSer)

                ' Sello, Certificado and NoCertificado are written as empty strings; nothing in
                ' this method fills them.
                writer.WriteAttributeString("Sello", "")
                writer.WriteAttributeString("Certificado", "")
                If dec93 > 0 Or mMet = 1 Then
                    ' Mid(...,1,2) keeps only the leading code of the combo text, e.g. the "99" of
                    ' "99 Por definir"; mForPagX keeps the full text.
                    writer.WriteAttributeString("FormaPago", Mid(cmbForPag.SelectedItem, 1, 2))
                    mForPagX = cmbForPag.SelectedItem
                Else
                    writer.WriteAttributeString("FormaPago", Mid(mMetPagDes, 1, 2))
                    mForPagX = mMetPagDes
                End If
                writer.WriteAttributeString("Moneda", "MXN")
                writer.WriteAttributeString("TipoCambio", "1")
                writer.WriteAttributeString("NoCertificado", "")
                writer.WriteAttributeString("TipoDeComprobante", strTipoDeComprobante)
                ' Takes the first three characters of the selected method, e.g. "PPD" from "PPD
                ' Pago en parcialidades o diferido".
                writer.WriteAttributeString("MetodoPago", Mid(cmbMetPag.SelectedItem, 1, 3))

                writer.WriteAttributeString("LugarExpedicion", modCodPos)
                writer.WriteAttributeString("Exportacion", "01")
                If dec93 > 0 Or mMet = 1 Then
                    writer.WriteAttributeString("CondicionesDePago", "CREDITO")
                Else
                    writer.WriteAttributeString("CondicionesDePago", "CONTADO")
                End If
                ' The header discount is turned into an amount without IVA. With character 58 =
                ' "1" it is rebuilt row by row from each extension and its own rate; otherwise the
                ' whole discount is divided by 1 + modDecPorIva/100, e.g. 11.60 at 16 becomes
                ' 10.00.
                If decDsc > 0 Then
                    If Mid(mVecRfc, 58, 1) = "1" Then
                        decDsc = 0
                        cnnBDRFCiva.ConnectionString = modstrcnnBDRFC
                        cnnBDRFCiva.Open()
                        ' decPorcIva is read right after Leer_Iva, with strClaveIva set and
                        ' cnnBDRFCiva open just before it. Example: extension 116.00 at 16% gives
                        ' 100.00; with decPorDscX 0.10 that adds 10.00 to decDsc.
                        For intJ = 0 To davCardex.Count - 1
                            Try
                                decSub = CDec(davCardex(intJ)("aExtension"))
                            Catch ex As Exception
                                decSub = 0
                            End Try
                            Try
                                strClaveIva = davCardex(intJ)("aTabIva")
                            Catch ex As Exception
                                strClaveIva = 0
                            End Try
                            Leer_Iva()
                            decSub = (decSub) / (1 + (decPorcIva / 100))
                            decDscx = decSub * decPorDscX
                            decDsc = decDsc + decDscx
                        Next intJ
                        cnnBDRFCiva.Close()
                        cnnBDRFCiva.Dispose()
                    Else
                        decDsc = (decDsc) / (1 + (modDecPorIva / 100))
                    End If
                    ' Kept to 6 decimals for the arithmetic but written with 2, e.g. 10.0049 is
                    ' written as "10.00"; the attribute may be replaced by the patch after the
                    ' loop.
                    decDsc = Math.Round(decDsc, 6)
                    writer.WriteAttributeString("Descuento", decDsc.ToString("##0.00"))
                End If

                ' For Resico the total uses subtotal, IVA and retained ISR from before the loop;
                ' mTotIsrRet is then reset and summed again inside the loop.
                If mResico = 1 Then
                    decTotal = decSubtotal + decIva - mTotIsrRet
                End If

                ' When character 13 is "1" and character 58 is not, the discount is added back so
                ' SubTotal is the gross amount, e.g. decSubtotal 90 plus decDsc 10 gives "100.00";
                ' every other combination writes decSubtotal as it is.
                If Mid(mVecRfc, 13, 1) = "1" Then
                    If Mid(mVecRfc, 58, 1) = "1" Then
                        writer.WriteAttributeString("SubTotal", decSubtotal.ToString("##0.00"))
                    Else
                        writer.WriteAttributeString("SubTotal", (decSubtotal + decDsc).ToString("##0.00"))
                    End If
                Else
                    writer.WriteAttributeString("SubTotal", decSubtotal.ToString("##0.00"))
                End If
                writer.WriteAttributeString("Total", decTotal.ToString("##0.00"))
                ' Only a client name exactly equal to "PUBLICO EN GENERAL" gets InformacionGlobal,
                ' with periodicity "01" and the month and year of the system clock at build time,
                ' e.g. March gives "03".
                If mCliNom = "PUBLICO EN GENERAL" Then
                    strMesX = Format(Now.Month, "00")
                    strAnoX = Now.Year.ToString
                    writer.WriteStartElement(Prefix, "InformacionGlobal", Espacio)
                    writer.WriteAttributeString("Periodicidad", "01")
                    writer.WriteAttributeString("Meses", strMesX)
                    writer.WriteAttributeString("Año", strAnoX)
                    writer.WriteEndElement()
                End If
                writer.WriteStartElement(Prefix, "Emisor", Espacio)
                writer.WriteAttributeString("Rfc", modRfc)
                writer.WriteAttributeString("Nombre", mNomEmpXml)
                ' Only the first three characters of the regime text go into the XML; the full
                ' text is kept in mRegFisEmpNom.
                writer.WriteAttributeString("RegimenFiscal", Mid(mRegFisEmp, 1, 3))
                mRegFisEmpNom = mRegFisEmp
                writer.WriteEndElement()
                writer.WriteStartElement(Prefix, "Receptor", Espacio)
                writer.WriteAttributeString("Rfc", mCliRfc)
                ' The receptor name starts as the client name; when intNomTim is 0
                ' Asignar_NomEmpXml runs first and whatever it leaves in strNomEmpXml is used,
                ' with trailing spaces trimmed.
                strNombreEmpresa = mCliNom
                strNomEmpXml = mCliNom
                If intNomTim = 0 Then
                    Asignar_NomEmpXml()
                End If
                mNomCliXml = strNomEmpXml.TrimEnd
                writer.WriteAttributeString("Nombre", mNomCliXml)
                ' The first four characters are trimmed so a three-letter code followed by a
                ' space, such as "G03 ", becomes "G03"; if there is no selection, the failing Trim
                ' is caught and an empty UsoCFDI is written.
                Try
                    strUsoCfdi = Mid(cmbUsoCfdi.SelectedItem, 1, 4).Trim
                Catch ex As Exception
                    strUsoCfdi = ""
                End Try
                writer.WriteAttributeString("UsoCFDI", strUsoCfdi)
                writer.WriteAttributeString("DomicilioFiscalReceptor", mCliCp)
                ' There is no guard here; with no regime selected the exception ends the whole
                ' build through the Catch block at the bottom.
                mRegFis = cmbRegFis.SelectedItem.ToString
                writer.WriteAttributeString("RegimenFiscalReceptor", Mid(mRegFis, 1, 3))
                writer.WriteEndElement()
                writer.WriteStartElement(Prefix, "Conceptos", Espacio)
                ' With modTipoSistema "0" the running totals start from zero and the header
                ' SubTotal, Descuento and Total are patched from them afterwards; with any other
                ' value the loop adds onto whatever the totals already held.
                If modTipoSistema = "0" Then
                    decTotIva = 0
                    decTotal = 0
                    decTotSub = 0
                    decTotDsc = 0
                End If

                ' All three connections use modstrcnnBDRFC and stay open for the whole loop; they
                ' are closed after the loop, or only closed in the Catch block.
                cnnBDRFCiva.ConnectionString = modstrcnnBDRFC
                cnnBDRFCiva.Open()

                cnnBDCveSat.ConnectionString = modstrcnnBDRFC
                cnnBDCveSat.Open()

                cnnBDUniSat.ConnectionString = modstrcnnBDRFC
                cnnBDUniSat.Open()

                ' Resets the per-rate accumulators that feed the summary Traslado elements: bases
                ' and IVA for 0, 8 and 16 percent, the IEPS total and base, and bolIvaCero, which
                ' marks any row whose IVA rounds to zero.
                bolIvaCero = False
                decUltIva = 0
                decUltPorIva = decPiv
                Duplica_Cdx()
                decIva8 = 0
                decIva16 = 0
                decExtBas0 = 0
                decExtBas8 = 0
                decExtBas16 = 0
                decSubTotX = 0
                decIvaTotX = 0
                decTotIeps = 0
                decBaseIeps = 0
                mdecIeps = 0
                decImpNet = 0
                decBasnet = 0
                decIvaNet = 0
                decIepNet = 0
                decPorcIeps = 0
                decPorcIva = 0
                decIeps = 0
                If mResico = 1 Then
                    mTotIsrRet = 0
                End If
                decImpNetA = 0
                decDscNetA = 0
                decBasNetA = 0
                decIvaNet = 0
                decIepsNetA = 0

                decImpNetT = 0
                decDscNetT = 0
                decBasNetT = 0
                decIvaNetT = 0
                decIepsNetT = 0
                ' decDsc now holds the before-IVA sale discount; it is saved so each row can
                ' restart from it, because rows with a SKU overwrite decDsc.
                decDscVta = decDsc

                For intJ = 0 To davCardex.Count - 1
                    decDsc = decDscVta
                    ' Column reads go through CurrentRowIndex, which is set to intJ here, while
                    ' the writes further down index davCardex by intJ directly.
                    grdCardex.CurrentRowIndex = intJ

                    ' Each column is read in its own Try, so a missing column or a value that
                    ' fails conversion gives an empty string or 0 instead of stopping the build.
                    Try
                        strClave = davCardex(grdCardex.CurrentRowIndex)("aClave")
                    Catch ex As Exception
                        strClave = ""
                    End Try
                    ' When character 13 is "0" each row supplies its own product and unit keys;
                    ' otherwise every concept uses mCveSat and mUniSat.
                    If Mid(mVecRfc, 13, 1) = "0" Then
                        Try
                            strCveSat = davCardex(grdCardex.CurrentRowIndex)("aCveSat")
                        Catch ex As Exception
                            strCveSat = ""
                        End Try
                        Try
                            strUniSat = davCardex(grdCardex.CurrentRowIndex)("aUniSat")
                        Catch ex As Exception
                            strUniSat = ""
                        End Try
                    Else
                        strCveSat = mCveSat
                        strUniSat = mUniSat
                    End If

                    Try
                        strDescripcion = davCardex(grdCardex.CurrentRowIndex)("aDescripcion")
                    Catch ex As Exception
                        strDescripcion = ""
                    End Try
                    ' All periods are removed from the description, e.g. "CAFE 1.5 KG." becomes
                    ' "CAFE 15 KG".
                    strDescripcion = strDescripcion.Replace(".", "")
                    Try
                        decCan = CDec(davCardex(grdCardex.CurrentRowIndex)("aCantidad"))
                    Catch ex As Exception
                        decCan = 0
                    End Try
                    Try
                        strUni = davCardex(grdCardex.CurrentRowIndex)("aUnidad")
                    Catch ex As Exception
                        strUni = ""
                    End Try
                    Try
                        decUni = CDec(davCardex(grdCardex.CurrentRowIndex)("aUnitario"))
                    Catch ex As Exception
                        decUni = 0
                    End Try
                    Try
                        decExt = CDec(davCardex(grdCardex.CurrentRowIndex)("aExtension"))
                    Catch ex As Exception
                        decExt = 0
                    End Try
                    ' For Resico each row's ISR retention is added to mTotIsrRet, reset before the
                    ' loop; decIsrRet keeps this row's value for its Retencion element.
                    If mResico = 1 Then
                        Try
                            decIsrRet = CDec(davCardex(grdCardex.CurrentRowIndex)("aIsrRet"))
                        Catch ex As Exception
                            decIsrRet = 0
                        End Try
                        mTotIsrRet = mTotIsrRet + decIsrRet
                    End If

                    Try
                        strTabIva = davCardex(grdCardex.CurrentRowIndex)("aTabIva")
                    Catch ex As Exception
                        strTabIva = "0"
                    End Try
                    Try
                        strSkuX = davCardex(grdCardex.CurrentRowIndex)("aSku").Trim
                    Catch ex As Exception
                        strSkuX = ""
                    End Try
                    ' Only an empty value or a single space is turned into "0"; other blank
                    ' spellings are kept.
                    If strTabIva = "" Or strTabIva = " " Then
                        strTabIva = "0"
                    End If
                    ' strClaveIva is the IVA table key given to Leer_Iva: the row's own key,
                    ' except when character 13 is "1" and character 58 is not, where mTab is used
                    ' for every row.
                    If Mid(mVecRfc, 13, 1) = "1" Then
                        If Mid(mVecRfc, 58, 1) = "1" Then
                            strClaveIva = strTabIva
                        Else
                            strClaveIva = mTab
                        End If
                    Else
                        strClaveIva = strTabIva
                    End If
                    ' Rows with a SKU take their IVA and IEPS percentages straight from aPorIva
                    ' and aPorIep; other rows get decPorcIva from Leer_Iva, and their IEPS values
                    ' are cleared later in the Case "0" branch.
                    If strSkuX <> "" Then
                        Try
                            decPorcIva = davCardex(grdCardex.CurrentRowIndex)("aPorIva")
                        Catch ex As Exception
                            decPorcIva = "0"
                        End Try
                        Try
                            decPorcIeps = davCardex(grdCardex.CurrentRowIndex)("aPorIep")
                        Catch ex As Exception
                            decPorcIeps = "0"
                        End Try
                    Else
                        Leer_Iva()
                    End If
                    ' With characters 53 = "1" and 58 <> "1", modIvaIncluido "1" and no SKU, the
                    ' rate is forced to modDecPorIva, overriding what Leer_Iva produced.
                    If Mid(mVecRfc, 53, 1) = "1" Then
                        If modIvaIncluido = "1" Then
                            If Mid(mVecRfc, 58, 1) <> "1" Then
                                If strSkuX = "" Then
                                    decPorcIva = modDecPorIva
                                End If
                            End If
                        End If
                    End If

                    ' decUltPorIva keeps the last non-zero rate seen, starting from decPiv.
                    If decPorcIva > 0 Then
                        decUltPorIva = decPorcIva
                    End If
                    ' When character 58 is not "1", aTabIva is rewritten as a display marker: mCar
                    ' when its numeric key equals mTab, otherwise empty. The row loop after the
                    ' save reads aTabIva again only when character 58 is "1", where this rewrite
                    ' does not happen.
                    If Mid(mVecRfc, 58, 1) <> "1" Then
                        Try
                            intIvaXX = CInt(strTabIva)
                        Catch ex As Exception
                            intIvaXX = 0
                        End Try
                        If mTab = intIvaXX Then
                            Try
                                davCardex(grdCardex.CurrentRowIndex)("aTabIva") = mCar
                            Catch ex As Exception
                            End Try
                        Else
                            Try
                                davCardex(grdCardex.CurrentRowIndex)("aTabIva") = ""
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                    ' The extension is rebuilt as quantity times the unit price rounded to 6
                    ' decimals, so the stored aExtension is not used from here on; e.g. 3 ×
                    ' 33.333333 = 99.999999.
                    decUni = Math.Round(decUni, 6)
                    decExt = CDec(decCan * decUni)
                    decExt = Math.Round(decExt, 6)
                    ' Character 58 picks the pricing branch: "0" also handles SKU rows, IEPS and
                    ' ISR retention, "1" removes IVA from prices and writes IVA only. For any
                    ' other character no Concepto is written, yet the row's values still go into
                    ' decSubTotX and decIvaTotX.
                    Select Case Mid(mVecRfc, 58, 1)
                        Case "0"
                            ' With a discount and character 13 = "1", prices include IVA:
                            ' extension 116 at 16% becomes 100, then 90 with decPorDscX 0.10, and
                            ' IVA is 14.40. Otherwise prices are net and IVA is taken on the
                            ' discounted extension (100 × 0.9 × 16% = 14.40) while decExt stays
                            ' 100.
                            If decDsc > 0 Then
                                If Mid(mVecRfc, 13, 1) = "1" Then
                                    decUni = decUni / (1 + (decPorcIva / 100))
                                    decUni = decUni * (1 - decPorDscX)
                                    decExt = decExt / (1 + (decPorcIva / 100))
                                    decExt = decExt * (1 - decPorDscX)
                                    decIva = decExt * (decPorcIva / 100)
                                    decUni = Math.Round(decUni, 6)
                                    decExt = Math.Round(decExt, 6)
                                    decIva = Math.Round(decIva, 6)
                                Else
                                    decIva = ((decExt * (1 - decPorDscX)) * decPorcIva) / 100
                                End If
                            Else
                                ' Without a discount and character 13 = "1", Resico takes IVA on
                                ' the extension as it stands, while other regimes first divide IVA
                                ' out: 116 at 16% becomes 100 with IVA 16.
                                If Mid(mVecRfc, 13, 1) = "1" Then
                                    If mResico = 1 Then
                                        decIva = ((decExt) * decPorcIva) / 100
                                    Else
                                        decExt = decExt / (1 + (decPorcIva / 100))
                                        decUni = decUni / (1 + (decPorcIva / 100))
                                        decIva = decExt * (decPorcIva / 100)
                                        decExt = Math.Round(decExt, 6)
                                        decUni = Math.Round(decUni, 6)
                                        decIva = Math.Round(decIva, 6)
                                    End If
                                Else
                                    decIva = ((decExt) * decPorcIva) / 100
                                End If
                            End If
                            ' SKU rows replace the computed amounts with the stored net columns:
                            ' unit = aImpNet / quantity (200 / 4 = 50), extension = aBasNet, IVA =
                            ' aIvaNet and IEPS = aIepNet. A zero quantity makes the Decimal
                            ' division throw and the Try sets 0. The IEPS base grows by aBasNet
                            ' only for rows with IEPS.
                            If strSkuX <> "" Then
                                Try
                                    decImpNet = CDec(davCardex(grdCardex.CurrentRowIndex)("aImpNet"))
                                Catch ex As Exception
                                    decImpNet = 0
                                End Try
                                Try
                                    decUni = CDec(decImpNet / decCan)
                                Catch ex As Exception
                                    decUni = 0
                                End Try
                                Try
                                    decDscNet = CDec(davCardex(grdCardex.CurrentRowIndex)("aDscNet"))
                                Catch ex As Exception
                                    decDscNet = 0
                                End Try
                                Try
                                    ' decDsc is overwritten here with this row's per-unit
                                    ' discount. Each row starts again from the sale-level
                                    ' discount, and the tests after the loop see the last value.
                                    decDsc = CDec(decDscNet / decCan)
                                Catch ex As Exception
                                    decDsc = 0
                                End Try
                                Try
                                    decBasnet = CDec(davCardex(grdCardex.CurrentRowIndex)("aBasNet"))
                                Catch ex As Exception
                                    decBasnet = 0
                                End Try
                                Try
                                    decExt = CDec(decBasnet)
                                Catch ex As Exception
                                    decExt = 0
                                End Try
                                Try
                                    decIvaNet = CDec(davCardex(grdCardex.CurrentRowIndex)("aIvaNet"))
                                Catch ex As Exception
                                    decIvaNet = 0
                                End Try
                                decIva = decIvaNet
                                Try
                                    decIepNet = CDec(davCardex(grdCardex.CurrentRowIndex)("aIepNet"))
                                Catch ex As Exception
                                    decIepNet = 0
                                End Try
                                Try
                                    decIeps = CDec(decIepNet)
                                Catch ex As Exception
                                    decIeps = 0
                                End Try
                                If decIeps > 0 Then
                                    decBaseIeps = decBaseIeps + decBasnet
                                End If
                            Else
                                ' Clearing the net and IEPS values keeps a previous SKU row's
                                ' figures out of this row's IEPS Traslado and totals.
                                decImpNet = 0
                                decBasnet = 0
                                decIvaNet = 0
                                decIepNet = 0
                                decPorcIeps = 0
                                decIeps = 0
                            End If
                            decIva = Math.Round(decIva, 6)
                            ' intUltIva and decUltIva follow the last row with a non-zero rate;
                            ' bolIvaCero becomes True for any row whose rounded IVA is 0, which
                            ' later adds a zero-rate summary Traslado.
                            If decPorcIva <> 0 Then
                                intUltIva = intJ
                                decUltIva = decIva
                            End If
                            If decIva = 0 Then
                                bolIvaCero = True
                            End If

                            ' Non-SKU rows add their net extension to the subtotal; SKU rows add
                            ' aImpNet and rebuild decExt as quantity × unit, e.g. 4 × 50 = 200.
                            ' decTotal adds extension, IVA and IEPS as they stand at this point.
                            If strSkuX = "" Then
                                decTotSub = decTotSub + CDec(decExt)
                            Else
                                decTotSub = decTotSub + decImpNet
                                decExt = decCan * decUni
                            End If
                            decTotIva = decTotIva + decIva
                            decTotIeps = decTotIeps + decIeps
                            decTotal = decTotal + decExt + decIva + decIeps

                            'Insertar la clave sat
                            writer.WriteStartElement(Prefix, "Concepto", Espacio)

                            writer.WriteAttributeString("ClaveProdServ", strCveSat)
                            writer.WriteAttributeString("NoIdentificacion", strClave)

                            writer.WriteAttributeString("Cantidad", Format(decCan, "##0.0000").ToString)
                            writer.WriteAttributeString("ClaveUnidad", strUniSat)
                            writer.WriteAttributeString("Unidad", strUni)
                            writer.WriteAttributeString("Descripcion", strDescripcion)
                            ' With character 13 = "1" the per-unit discount held in decDsc is
                            ' added back to both values, e.g. unit 50 and discount 5 give
                            ' ValorUnitario "55.000000".
                            If Mid(mVecRfc, 13, 1) = "1" Then
                                writer.WriteAttributeString("ValorUnitario", Format((decUni + decDsc), "##0.000000").ToString)
                                writer.WriteAttributeString("Importe", Format((decExt + decDsc), "##0.000000").ToString)
                            Else
                                writer.WriteAttributeString("ValorUnitario", Format(decUni, "##0.000000").ToString)
                                writer.WriteAttributeString("Importe", Format(decExt, "##0.000000").ToString)
                            End If
                            ' With character 13 = "1" decDsc is written as is and decTotDsc is set
                            ' to it. Otherwise the discount is the extension (aImpNet for SKU
                            ' rows) × decPorDscX, e.g. 100 × 0.10 = 10, and decExt becomes the
                            ' discounted base 90, or aBasNet for SKU rows.
                            If decDsc > 0 Then
                                If Mid(mVecRfc, 13, 1) = "1" Then
                                    writer.WriteAttributeString("Descuento", decDsc.ToString("##0.000000"))
                                    decTotDsc = decDsc
                                    decDsc2 = decDsc
                                Else
                                    If strSkuX = "" Then
                                        decDsc2 = decExt * decPorDscX
                                    Else
                                        decDsc2 = decImpNet * decPorDscX
                                    End If
                                    writer.WriteAttributeString("Descuento", decDsc2.ToString("##0.000000"))
                                    decDsc2 = Math.Round(decDsc2, 6)
                                    decTotDsc = decTotDsc + decDsc2
                                    If strSkuX = "" Then
                                        decExt = decExt * (1 - decPorDscX)
                                    Else
                                        decExt = decBasnet
                                    End If
                                    decExt = Math.Round(decExt, 6)
                                End If
                            Else
                                decDsc2 = 0
                            End If
                            ' Rows go into the summary buckets only for rates of exactly 0, 8 or
                            ' 16; a row at any other rate still counts in decTotIva but in no
                            ' summary Traslado.
                            Select Case decPorcIva
                                Case 0
                                    decExtBas0 = decExtBas0 + decExt
                                Case 8
                                    decIva8 = decIva8 + decIva
                                    decExtBas8 = decExtBas8 + decExt
                                Case 16
                                    decIva16 = decIva16 + decIva
                                    decExtBas16 = decExtBas16 + decExt
                            End Select

                            ' ObjetoImp is fixed at "02" for every concept in this branch, and
                            ' aDsc keeps the row's discount for printing.
                            writer.WriteAttributeString("ObjetoImp", "02")
                            davCardex(intJ)("aDsc") = decDsc2
                            writer.WriteStartElement(Prefix, "Impuestos", Espacio)
                            writer.WriteStartElement(Prefix, "Traslados", Espacio)
                            ' For Resico the IVA is taken again from the final base, e.g. 90 × 16
                            ' / 100 = 14.40. The totals and buckets above already used the earlier
                            ' value, so only this Traslado, the row display and decIvaTotX see the
                            ' new one.
                            If mResico = 1 Then
                                decIva = decExt * decPorcIva / 100
                            End If
                            writer.WriteStartElement(Prefix, "Traslado", Espacio)
                            ' Inside Case "0" character 58 is "0", so Base is always decExt here.
                            If Mid(mVecRfc, 58, 1) = "1" Then
                                If Mid(mVecRfc, 13, 1) = "1" Then
                                    writer.WriteAttributeString("Base", (decExt * (1 - decPorDscX)).ToString("##0.000000"))
                                Else
                                    writer.WriteAttributeString("Base", decExt.ToString("##0.000000"))
                                End If
                            Else
                                writer.WriteAttributeString("Base", decExt.ToString("##0.000000"))
                            End If
                            writer.WriteAttributeString("Impuesto", "002")
                            writer.WriteAttributeString("TipoFactor", "Tasa")
                            ' The rate is written as a fraction with six decimals, e.g. 16 gives
                            ' "0.160000".
                            writer.WriteAttributeString("TasaOCuota", Format(decPorcIva / 100, "0.000000").ToString)
                            writer.WriteAttributeString("Importe", Format(decIva, "##0.000000").ToString)
                            writer.WriteEndElement()
                            ' An IEPS Traslado appears only when aIepNet was positive, which
                            ' happens only for SKU rows; its rate comes from aPorIep, e.g. 8 gives
                            ' "0.080000".
                            If decIepNet > 0 Then
                                writer.WriteStartElement(Prefix, "Traslado", Espacio)
                                If Mid(mVecRfc, 58, 1) = "1" Then
                                    If Mid(mVecRfc, 13, 1) = "1" Then
                                        writer.WriteAttributeString("Base", (decExt * (1 - decPorDscX)).ToString("##0.000000"))
                                    Else
                                        writer.WriteAttributeString("Base", decExt.ToString("##0.000000"))
                                    End If
                                Else
                                    writer.WriteAttributeString("Base", decExt.ToString("##0.000000"))
                                End If
                                writer.WriteAttributeString("Impuesto", "003")
                                writer.WriteAttributeString("TipoFactor", "Tasa")
                                writer.WriteAttributeString("TasaOCuota", Format(decPorcIeps / 100, "0.000000").ToString)
                                writer.WriteAttributeString("Importe", Format(decIeps, "##0.000000").ToString)
                                writer.WriteEndElement()
                            End If

                            'Si es regimen Resico de Personas Fisicas
                            '**************************************************
                            ' Impuestos trasladados y retenidos
                            '**************************************************
                            writer.WriteEndElement() 'FIN DE TRASLADOS
                            ' A per-concept ISR Retencion is written only for Resico rows with a
                            ' positive aIsrRet. The rate is moddecIsrResico / 100 rounded to 6
                            ' decimals (1.25 gives 0.012500); the Importe is the stored aIsrRet,
                            ' not base × rate.
                            If mResico = 1 Then
                                If decIsrRet > 0 Then
                                    writer.WriteStartElement(Prefix, "Retenciones", Espacio)
                                    decPisr = moddecIsrResico / 100
                                    decPisr = Math.Round(decPisr, 6)
                                    writer.WriteStartElement(Prefix, "Retencion", Espacio)
                                    writer.WriteAttributeString("Base", Format(decExt, "##0.000000").ToString)
                                    writer.WriteAttributeString("Impuesto", "001")
                                    writer.WriteAttributeString("TipoFactor", "Tasa")
                                    writer.WriteAttributeString("TasaOCuota", (decPisr).ToString("#0.000000"))
                                    writer.WriteAttributeString("Importe", (decIsrRet).ToString("##0.000000"))
                                    writer.WriteEndElement() 'Fin de retencion
                                    writer.WriteEndElement() 'Fin de retenciones
                                End If
                            End If
                            writer.WriteEndElement() 'FIN DE IMPUESTOS DE CONCEPTO
                            writer.WriteEndElement() 'FIN DE CONCEPTO
                            ' Character 44 picks where the key descriptions come from: "0" uses
                            ' strCveSatDes and strUniSatDes as already held, "1" reads them
                            ' through Leer_CveSat and Leer_UniSat. strDesc is used after each call
                            ' before the next call replaces it, so the order matters.
                            Select Case Mid(mVecRfc, 44, 1)
                                Case "0"
                                    davCardex(intJ)("aDesCveSat") = "Clave producto: " & strCveSat & "  " & strCveSatDes
                                    davCardex(intJ)("aDesUniSat") = "Clave unidad: " & strUniSat & "  " & strUniSatDes & "     ObjetoImp: 02"
                                Case "1"
                                    Leer_CveSat()
                                    davCardex(intJ)("aDesCveSat") = "Clave producto: " & strCveSat & "  " & strDesc
                                    Leer_UniSat()
                                    davCardex(intJ)("aDesUniSat") = "Clave unidad: " & strUniSat & "  " & strDesc & "     ObjetoImp: 02"
                            End Select
                            ' These printable columns use 2 decimals while the XML carries 6.
                            davCardex(intJ)("aTraslados") = "Impuestos Trasladados:"
                            davCardex(intJ)("aBase") = "Base: " & Format(decExt, "##0.00").ToString
                            davCardex(intJ)("aTipoFactor") = "Tipo de factor: Tasa"
                            davCardex(intJ)("aTasaOCuota") = "Tasa/Cuota:  " & Format(decPorcIva / 100, "0.000000").ToString
                            davCardex(intJ)("aImpuesto") = "Impuesto: 002 IVA"
                            davCardex(intJ)("aImporte") = "Importe: " & Format(decIva, "##0.00").ToString
                            If decDsc2 > 0 Then
                                davCardex(intJ)("aDescuento") = "Descuento: " & Format(decDsc2, "##0.00").ToString
                            Else
                                davCardex(intJ)("aDescuento") = ""
                            End If
                            ' The IEPS display columns are set only for rows with IEPS; other rows
                            ' keep whatever those columns already held.
                            If decIepNet > 0 Then
                                davCardex(intJ)("aTipoFactor2") = "Tipo de factor: Tasa"
                                davCardex(intJ)("aTasaOCuota2") = "Tasa/Cuota:  " & Format(decPorcIeps / 100, "0.000000").ToString
                                davCardex(intJ)("aImpuesto2") = "Impuesto: 003 IEPS"
                                davCardex(intJ)("aImporte2") = "Importe: " & Format(decIeps, "##0.00").ToString
                            End If

                        Case "1"
                            ' With a discount, IVA is taken on the discounted price with IVA
                            ' removed: 116 × 0.9 = 104.4, divided by 1.16 gives 90, and IVA is
                            ' 14.40. decExt becomes the undiscounted net 100, whatever character
                            ' 13 is.
                            If decDsc > 0 Then
                                decIva = ((((decExt) * (1 - decPorDscX)) / (1 + (decPorcIva / 100))) * decPorcIva) / 100
                                decUni = decUni / (1 + (decPorcIva / 100))
                                decExt = decExt / (1 + (decPorcIva / 100))
                                decUni = Math.Round(decUni, 6)
                                decExt = Math.Round(decExt, 6)
                            Else
                                ' Without a discount, IVA is divided out only when character 13 is
                                ' "1"; otherwise the extension is already net.
                                If Mid(mVecRfc, 13, 1) = "1" Then
                                    decUni = decUni / (1 + (decPorcIva / 100))
                                    decExt = decExt / (1 + (decPorcIva / 100))
                                    decUni = Math.Round(decUni, 6)
                                    decExt = Math.Round(decExt, 6)
                                End If
                                decIva = ((decExt) * decPorcIva) / 100
                            End If

                            decIva = Math.Round(decIva, 6)
                            If decPorcIva <> 0 Then
                                intUltIva = intJ
                                decUltIva = decIva
                            End If
                            If decIva = 0 Then
                                bolIvaCero = True
                            End If

                            ' In this branch the totals take the net extension before the concept
                            ' discount and carry no IEPS.
                            decTotSub = decTotSub + CDec(decExt)
                            decTotIva = decTotIva + decIva
                            decTotal = decTotal + decExt + decIva

                            'Insertar la clave sat
                            writer.WriteStartElement(Prefix, "Concepto", Espacio)

                            writer.WriteAttributeString("ClaveProdServ", strCveSat)
                            writer.WriteAttributeString("NoIdentificacion", strClave)

                            writer.WriteAttributeString("Cantidad", Format(decCan, "##0.0000").ToString)
                            writer.WriteAttributeString("ClaveUnidad", strUniSat)
                            writer.WriteAttributeString("Unidad", strUni)
                            writer.WriteAttributeString("Descripcion", strDescripcion)

                            ' In this Case character 58 is "1", so with character 13 = "1" the net
                            ' unit and extension are written without adding decDsc back.
                            If Mid(mVecRfc, 13, 1) = "1" Then
                                If Mid(mVecRfc, 58, 1) = "1" Then
                                    writer.WriteAttributeString("ValorUnitario", Format(decUni, "##0.000000").ToString)
                                    writer.WriteAttributeString("Importe", Format(decExt, "##0.000000").ToString)
                                Else
                                    writer.WriteAttributeString("ValorUnitario", Format((decUni + decDsc), "##0.000000").ToString)
                                    writer.WriteAttributeString("Importe", Format((decExt + decDsc), "##0.000000").ToString)
                                End If
                            Else
                                writer.WriteAttributeString("ValorUnitario", Format(decUni, "##0.000000").ToString)
                                writer.WriteAttributeString("Importe", Format(decExt, "##0.000000").ToString)
                            End If

                            ' Same discount rule as Case "0": with character 13 = "0", 100 × 0.10
                            ' gives Descuento 10 and a discounted decExt of 90.
                            If decDsc > 0 Then
                                If Mid(mVecRfc, 13, 1) = "1" Then
                                    writer.WriteAttributeString("Descuento", decDsc.ToString("##0.000000"))
                                    decTotDsc = decDsc
                                    decDsc2 = decDsc
                                Else
                                    decDsc2 = decExt * decPorDscX
                                    writer.WriteAttributeString("Descuento", decDsc2.ToString("##0.000000"))
                                    decDsc2 = Math.Round(decDsc2, 6)
                                    decTotDsc = decTotDsc + decDsc2
                                    decExt = decExt * (1 - decPorDscX)
                                    decExt = Math.Round(decExt, 6)
                                End If
                            Else
                                decDsc2 = 0
                            End If
                            davCardex(intJ)("aDsc") = decDsc2

                            ' Only an IVA Traslado is written. With character 13 = "1" the Base is
                            ' decExt × (1 − decPorDscX), e.g. 100 × 0.9 = 90; otherwise decExt,
                            ' already discounted above. The four closing calls end Traslado,
                            ' Traslados, Impuestos and Concepto in that order.
                            writer.WriteStartElement(Prefix, "Impuestos", Espacio)
                            writer.WriteStartElement(Prefix, "Traslados", Espacio)
                            writer.WriteStartElement(Prefix, "Traslado", Espacio)
                            If Mid(mVecRfc, 58, 1) = "1" Then
                                If Mid(mVecRfc, 13, 1) = "1" Then
                                    writer.WriteAttributeString("Base", (decExt * (1 - decPorDscX)).ToString("##0.000000"))
                                Else
                                    writer.WriteAttributeString("Base", decExt.ToString("##0.000000"))
                                End If
                            Else
                                writer.WriteAttributeString("Base", decExt.ToString("##0.000000"))
                            End If
                            writer.WriteAttributeString("Impuesto", "002")
                            writer.WriteAttributeString("TipoFactor", "Tasa")
                            writer.WriteAttributeString("TasaOCuota", Format(decPorcIva / 100, "0.000000").ToString)
                            writer.WriteAttributeString("Importe", Format(decIva, "##0.000000").ToString)
                            writer.WriteEndElement()
                            writer.WriteEndElement()
                            writer.WriteEndElement()
                            writer.WriteEndElement()

                            ' Here the unit description goes to davCdx rather than davCardex,
                            ' ending in "Impuesto: 01" when the row's IVA is 0 and "Impuesto: 02"
                            ' otherwise.
                            Select Case Mid(mVecRfc, 44, 1)
                                Case "0"
                                    davCardex(intJ)("aDesCveSat") = "Clave producto: " & strCveSat & "  " & strCveSatDes
                                    If decIva = 0 Then
                                        davCdx(intJ)("aDesUniSat") = "Clave unidad: " & strUniSat & "  " & strUniSatDes & "     Impuesto: 01"
                                    Else
                                        davCdx(intJ)("aDesUniSat") = "Clave unidad: " & strUniSat & "  " & strUniSatDes & "     Impuesto: 02"
                                    End If
                                Case "1"
                                    Leer_CveSat()
                                    davCardex(intJ)("aDesCveSat") = "Clave producto: " & strCveSat & "  " & strDesc
                                    Leer_UniSat()
                                    If decIva = 0 Then
                                        davCdx(intJ)("aDesUniSat") = "Clave unidad: " & strUniSat & "  " & strDesc & "     Impuesto: 01"
                                    Else
                                        davCdx(intJ)("aDesUniSat") = "Clave unidad: " & strUniSat & "  " & strDesc & "     Impuesto: 02"
                                    End If
                            End Select
                            davCardex(intJ)("aTraslados") = "Impuestos Trasladados:"
                            ' The printed base repeats the choice made for the XML Base above.
                            If Mid(mVecRfc, 58, 1) = "1" Then
                                If Mid(mVecRfc, 13, 1) = "1" Then
                                    davCardex(intJ)("aBase") = "Base: " & Format(decExt * (1 - decPorDscX), "##0.00").ToString
                                Else
                                    davCardex(intJ)("aBase") = "Base: " & Format(decExt, "##0.00").ToString
                                End If
                            Else
                                davCardex(intJ)("aBase") = "Base: " & Format(decExt, "##0.00").ToString
                            End If
                            davCardex(intJ)("aTipoFactor") = "Tipo de factor: Tasa"
                            davCardex(intJ)("aTasaOCuota") = "Tasa/Cuota:  " & Format(decPorcIva / 100, "0.000000").ToString
                            davCardex(intJ)("aImpuesto") = "Impuesto: 002 IVA"
                            davCardex(intJ)("aImporte") = "Importe: " & Format(decIva, "##0.00").ToString
                            If decDsc2 > 0 Then
                                davCardex(intJ)("aDescuento") = "Descuento: " & Format(decDsc2, "##0.00").ToString
                            Else
                                davCardex(intJ)("aDescuento") = ""
                            End If
                    End Select
                    ' These sums take every row's final base and IVA, including rows where
                    ' character 58 matched neither branch.
                    decSubTotX = decSubTotX + decExt
                    decIvaTotX = decIvaTotX + decIva
                Next intJ
                ' Closing and disposing here pairs with the opens before the loop; the Catch block
                ' only closes.
                cnnBDRFCiva.Close()
                cnnBDRFCiva.Dispose()
                cnnBDCveSat.Close()
                cnnBDCveSat.Dispose()
                cnnBDUniSat.Close()
                cnnBDUniSat.Dispose()

                ' mdecIeps exposes the IEPS total from this build.
                mdecIeps = decTotIeps

                writer.WriteEndElement() 'FIN DE CONCEPTOS
                writer.WriteStartElement(Prefix, "Impuestos", Espacio)
                ' Each part is rounded to 2 decimals before summing, with banker's rounding: IVA
                ' 16.005 becomes 16.00, IVA 0.004 becomes 0.00, and IEPS 1.235 becomes 1.24,
                ' giving 17.24. IVA at rates other than 8 or 16 is not included.
                decTotImpX = Math.Round(decIva8, 2) + Math.Round(decIva16, 2) + Math.Round(decTotIeps, 2)
                writer.WriteAttributeString("TotalImpuestosTrasladados", decTotImpX.ToString("##0.00"))
                ' Retenciones is written before Traslados inside Impuestos. The retained total
                ' adds mTotIvaRet as it stands, while only an ISR ("001") Retencion element is
                ' written, with mTotIsrRet at 2 decimals.
                If mResico = 1 Then
                    If mTotIsrRet > 0 Then
                        writer.WriteAttributeString("TotalImpuestosRetenidos", (mTotIsrRet + mTotIvaRet).ToString("##0.00"))
                        writer.WriteStartElement(Prefix, "Retenciones", Espacio)
                        If mTotIsrRet > 0 Then
                            writer.WriteStartElement(Prefix, "Retencion", Espacio)
                            writer.WriteAttributeString("Impuesto", "001")
                            writer.WriteAttributeString("Importe", Format(mTotIsrRet, "##0.00").ToString)
                            writer.WriteEndElement()
                        End If
                        writer.WriteEndElement()
                    End If
                End If
                writer.WriteStartElement(Prefix, "Traslados", Espacio)
                decSubTotX = decSubTotX
                decIvaTotX = decIvaTotX
                ' Summary elements for 8% and 16% appear only when that rate's IVA is positive.
                If decIva8 > 0 Then
                    writer.WriteStartElement(Prefix, "Traslado", Espacio)
                    writer.WriteAttributeString("Base", decExtBas8.ToString("##0.00"))
                    writer.WriteAttributeString("Impuesto", "002")
                    writer.WriteAttributeString("Importe", decIva8.ToString("##0.00"))
                    writer.WriteAttributeString("TipoFactor", "Tasa")
                    writer.WriteAttributeString("TasaOCuota", Format(0.08, "0.000000").ToString)
                    writer.WriteEndElement()
                End If
                If decIva16 > 0 Then
                    writer.WriteStartElement(Prefix, "Traslado", Espacio)
                    writer.WriteAttributeString("Base", decExtBas16.ToString("##0.00"))
                    writer.WriteAttributeString("Impuesto", "002")
                    writer.WriteAttributeString("Importe", decIva16.ToString("##0.00"))
                    writer.WriteAttributeString("TipoFactor", "Tasa")
                    writer.WriteAttributeString("TasaOCuota", Format(0.16, "0.000000").ToString)
                    writer.WriteEndElement()
                End If
                ' The zero-rate element is driven by bolIvaCero and carries the 0% base with
                ' Importe 0.00 and TasaOCuota "0.000000".
                If bolIvaCero Then
                    writer.WriteStartElement(Prefix, "Traslado", Espacio)
                    writer.WriteAttributeString("Base", decExtBas0.ToString("##0.00"))
                    writer.WriteAttributeString("Impuesto", "002")
                    writer.WriteAttributeString("Importe", (0).ToString("##0.00"))
                    writer.WriteAttributeString("TipoFactor", "Tasa")
                    writer.WriteAttributeString("TasaOCuota", Format(CDbl((0).ToString) / 100, "0.000000").ToString)
                    writer.WriteEndElement()
                End If

                ' The IEPS summary always states a rate of 0.08, whatever aPorIep held in the
                ' rows; its base is the sum of aBasNet for rows with IEPS.
                If decTotIeps > 0 Then
                    writer.WriteStartElement(Prefix, "Traslado", Espacio)
                    writer.WriteAttributeString("Base", decBaseIeps.ToString("##0.00"))
                    writer.WriteAttributeString("Impuesto", "003")
                    writer.WriteAttributeString("Importe", decTotIeps.ToString("##0.00"))
                    writer.WriteAttributeString("TipoFactor", "Tasa")
                    writer.WriteAttributeString("TasaOCuota", Format(0.08, "0.000000").ToString)
                    writer.WriteEndElement()
                End If
                ' Closes Traslados; the next calls close Impuestos and Comprobante, and Close
                ' pushes the remaining text into sw.
                writer.WriteEndElement()
                writer.WriteEndElement() 'FIN DE IMPUESTOS
                writer.WriteEndElement() 'FIN DE COMPROBANTE
                writer.WriteEndDocument()
                writer.Flush()
                writer.Close()

                ' Parsing into a DOM lets the header attributes be changed after the concepts are
                ' known.
                CFDICompleto.LoadXml(sw.ToString())
                CFDICompleto.PreserveWhitespace = False

                ' With modTipoSistema "0" the header is corrected from the loop totals. SubTotal
                ' gets the discount added back when character 13 is "1" and 58 is not, and each
                ' total goes through claRedondeo.Redondeo to 2 decimals. Total is SubTotal −
                ' Descuento + taxes, e.g. 100 − 10 + 14.40 = 104.40; for Resico it is IVA minus
                ' retained ISR.
                If modTipoSistema = "0" Then
                    If Mid(mVecRfc, 13, 1) = "1" Then
                        If Mid(mVecRfc, 58, 1) = "1" Then
                            decTotSub = decTotSub
                        Else
                            decTotSub = decTotSub + decTotDsc
                        End If
                    End If
                    decTotSub = claRedondeo.Redondeo(decTotSub, 2)
                    decTotDsc = claRedondeo.Redondeo(decTotDsc, 2)
                    decTotIva = claRedondeo.Redondeo(decTotIva, 2)
                    decTotIeps = claRedondeo.Redondeo(decTotIeps, 2)
                    If mResico = 1 Then
                        decTotal = decTotSub - decTotDsc + decTotIva - mTotIsrRet
                    Else
                        decTotal = decTotSub - decTotDsc + decTotImpX
                    End If
                    ' The Descuento attribute is updated, or added if it was not written before the
                    ' loop. The lookup is by local name in the CFDI 4 namespace and takes the first
                    ' match.
                    If decTotDsc > 0 Then
                        CType(CFDICompleto.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0), XmlElement).SetAttribute("Descuento", decTotDsc.ToString("##0.00"))
                        mdecDsc = Math.Round(decTotDsc, 2)
                        decDsc = Math.Round(decTotDsc, 2)
                    End If
                    ' The direct lookups rely on SubTotal and Total being present, which the
                    ' header writes on every path.
                    Attr = CFDICompleto.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0).Attributes
                    Attr("SubTotal").Value = decTotSub.ToString("##0.00")

                    Attr = CFDICompleto.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0).Attributes
                    Attr("Total").Value = decTotal.ToString("##0.00")
                End If
            Catch ex As Exception
                ' The failure is logged through strMsgLog and Grabar_ErrLog before the connections
                ' are closed.
                strMsgLog = "CreaCFDI40_XMLWriter - " & ex.Message
                Grabar_ErrLog()
                cnnBDRFCiva.Close()
                cnnBDCveSat.Close()
                cnnBDUniSat.Close()
                ' A document that could not be built is neither saved nor signed: FirmaCFDI40 then
                ' finds no Comprobante and the invoice is reported as not stamped.
                CFDICompleto = New System.Xml.XmlDocument
                Exit Sub
            End Try
            ' The file name is appended straight to mPathCfd, so that path must end with a
            ' separator; this line runs only when the build finished without an exception.
            CFDICompleto.Save(mPathCfd & "CFDINoTimbrado.xml")

            ' After saving, with character 58 = "1" and a positive decDsc, each row's aUnitario
            ' and aExtension are rewritten without IVA at that row's rate, e.g. 116 at 16% becomes
            ' 100. aTabIva is then set to the mCar or empty marker as in the main loop. decDsc
            ' here is the patched header discount or the value left by the last row.
            If Mid(mVecRfc, 58, 1) = "1" Then
                If decDsc > 0 Then
                    cnnBDRFCiva.ConnectionString = modstrcnnBDRFC
                    cnnBDRFCiva.Open()

                    For intJ = 0 To davCardex.Count - 1
                        Try
                            decUniX = CDec(davCardex(intJ)("aUnitario"))
                        Catch ex As Exception
                            decUniX = 0
                        End Try
                        Try
                            decSub = CDec(davCardex(intJ)("aExtension"))
                        Catch ex As Exception
                            decSub = 0
                        End Try
                        Try
                            strClaveIva = davCardex(intJ)("aTabIva")
                        Catch ex As Exception
                            strClaveIva = 0
                        End Try
                        Leer_Iva()
                        decUniX = (decUniX) / (1 + (decPorcIva / 100))
                        decSub = (decSub) / (1 + (decPorcIva / 100))
                        decUniX = Math.Round(decUniX, 6)
                        decSub = Math.Round(decSub, 6)
                        'Actualizar el unitario y la extension.
                        davCardex(intJ)("aUnitario") = decUniX
                        davCardex(intJ)("aExtension") = decSub
                        Try
                            intIvaXX = CInt(strClaveIva)
                        Catch ex As Exception
                            intIvaXX = 0
                        End Try
                        If mTab = intIvaXX Then
                            Try
                                davCardex(intJ)("aTabIva") = mCar
                            Catch ex As Exception
                            End Try
                        Else
                            Try
                                davCardex(intJ)("aTabIva") = ""
                            Catch ex As Exception
                            End Try
                        End If
                    Next intJ
                    cnnBDRFCiva.Close()
                    cnnBDRFCiva.Dispose()
                Else
                    ' In the other cases Modificar_davcardex runs only when character 13 is "1".
                    If Mid(mVecRfc, 13, 1) = "1" Then
                        Modificar_davcardex()
                    End If
                End If
            Else
                If Mid(mVecRfc, 13, 1) = "1" Then
                    Modificar_davcardex()
                End If
            End If

            ' Steps the grid through every row and leaves it on the last one; with no rows nothing
            ' moves.
            For intJ = 0 To davCardex.Count - 1
                grdCardex.CurrentRowIndex = intJ
            Next
        End If
    End Sub
End Class
