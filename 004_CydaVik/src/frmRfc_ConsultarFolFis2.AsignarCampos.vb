' Reads a CFDI invoice XML from the location held in strTxt and copies its header values into
' form-level fields: series, folio, date, counterpart RFC and name, UUID, subtotal, discount,
' transferred IVA, total, and withheld IVA and ISR. The document's version attribute chooses one
' of three branches, because 3.2 uses lowercase attribute names while 3.3 and 4.0 use capitalised
' ones. Each value is read in its own Try, so a missing element or attribute becomes "" or "0.00"
' instead of stopping the method. intSta decides whether the counterpart comes from Receptor (0)
' or Emisor (1). In the 3.3 branch, when bload is False, it also walks the line items, looks up an
' aIns value in davTab for each, and passes each item to Registra_EnGrid through shared fields.
Imports System.Data.SqlClient
Imports ZXing
Imports ZXing.Common
Imports System.Xml

Partial Public Class frmRfc_ConsultarFolFis2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns nothing; all results are left in form-level fields and, for discounts, in lblTitDsc
    ''' and lblDsc.
    ''' </summary>
    Private Sub Asignar_campos()
        Dim oXMLDoc As New XmlDocument
        Try
            ' XmlDocument.Load accepts a file path or URL. A load failure is swallowed and leaves
            ' an empty document, so the version lookup below finds no Comprobante and the method
            ' exits.
            oXMLDoc.Load(strTxt)
        Catch ex As Exception

        End Try

        bolVer = False
        Try
            ' GetElementsByTagName matches the qualified name, so only elements written with the
            ' cfdi prefix are found. An empty list yields Nothing at index 0, and GetNamedItem
            ' yields Nothing for an absent attribute, so either case raises on .Value and lands in
            ' the Catch.
            strVersion = oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("version").Value
            bolVer = True
        Catch ex As Exception
            bolVer = False
        End Try

        ' Second attempt with the capitalised "Version" spelling; only if both fail does the
        ' method stop.
        If bolVer = False Then
            Try
                strVersion = oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("Version").Value
                bolVer = True
            Catch ex As Exception
                bolVer = False
            End Try
        End If

        If bolVer = False Then
            Exit Sub
        End If

        ' Only these three exact strings are handled; any other version assigns nothing, so every
        ' field keeps what an earlier call left in it.
        Select Case strVersion
            Case "3.2"
                'Modifica Aqui cuando se agrega adenda En la Version no se visualiza Y tenia un Error SubString al Llenar el datagrid Anteriormente tenia para la version 3.2.
                Try
                    ' The 3.2 branch reads lowercase attribute names such as serie, folio and
                    ' fecha.
                    strSer = oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("serie").Value
                Catch ex As Exception
                    strSer = ""
                End Try

                Try
                    strFol = oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("folio").Value
                Catch ex As Exception
                    strFol = ""
                End Try

                Try
                    ' The date text is converted with CDate and reformatted as day/month/year,
                    ' dropping any time part; text CDate cannot parse gives "".
                    strFec = Format(CDate(oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("fecha").Value), "dd/MM/yyyy").ToString
                Catch ex As Exception
                    strFec = ""
                End Try

                ' intSta 0 takes RFC and name from the receiver and 1 from the issuer; any other
                ' value leaves strRfc and strNom unchanged.
                Select Case intSta
                    Case 0
                        Try
                            strRfc = oXMLDoc.GetElementsByTagName("cfdi:Receptor")(0).Attributes.GetNamedItem("rfc").Value
                        Catch ex As Exception
                            strRfc = ""
                        End Try

                        Try
                            strNom = oXMLDoc.GetElementsByTagName("cfdi:Receptor")(0).Attributes.GetNamedItem("nombre").Value
                        Catch ex As Exception
                            strNom = ""
                        End Try

                    Case 1
                        Try
                            strRfc = oXMLDoc.GetElementsByTagName("cfdi:Emisor")(0).Attributes.GetNamedItem("rfc").Value
                        Catch ex As Exception
                            strRfc = ""
                        End Try

                        Try
                            strNom = oXMLDoc.GetElementsByTagName("cfdi:Emisor")(0).Attributes.GetNamedItem("nombre").Value
                        Catch ex As Exception
                            strNom = ""
                        End Try

                End Select

                Try
                    ' The UUID comes from the stamp element under the tfd prefix; a document
                    ' without it gives "".
                    strUuid = oXMLDoc.GetElementsByTagName("tfd:TimbreFiscalDigital")(0).Attributes.GetNamedItem("UUID").Value
                Catch ex As Exception
                    strUuid = ""
                End Try

                Try
                    ' The "#,##0.00" pattern gives two decimals with digit grouping, e.g. 1234.5
                    ' becomes "1,234.50" under a culture that groups with commas.
                    strSub = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("subTotal").Value), "#,##0.00").ToString
                Catch ex As Exception
                    strSub = "0.00"
                End Try

                Try
                    ' For 3.2 the IVA shown is the Importe of the first cfdi:Traslado in document
                    ' order, whatever its tax, not a sum.
                    strIva = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Traslado")(0).Attributes.GetNamedItem("importe").Value), "#,##0.00").ToString
                Catch ex As Exception
                    strIva = "0.00"
                End Try

                Try
                    strTot = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("total").Value), "#,##0.00").ToString
                Catch ex As Exception
                    strTot = "0.00"
                End Try

                Try
                    ' The tax named on the first Retencion decides which withholding is read from
                    ' which position below.
                    strNomImp = oXMLDoc.GetElementsByTagName("cfdi:Retencion")(0).Attributes.GetNamedItem("impuesto").Value
                Catch ex As Exception
                    strNomImp = ""
                End Try

                ' If the first Retencion is IVA, it supplies strIvaRet and the second supplies
                ' strIsrRet; otherwise the order is reversed. E.g. IVA 160 then ISR 100 gives
                ' strIvaRet 160.00 and strIsrRet 100.00, and with no Retencion at all both become
                ' "0.00".
                If strNomImp = "IVA" Then
                    Try
                        strIvaRet = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Retencion")(0).Attributes.GetNamedItem("importe").Value), "#,##0.00").ToString
                    Catch ex As Exception
                        strIvaRet = "0.00"
                    End Try

                    Try
                        strIsrRet = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Retencion")(1).Attributes.GetNamedItem("importe").Value), "#,##0.00").ToString
                    Catch ex As Exception
                        strIsrRet = "0.00"
                    End Try

                Else

                    Try
                        strIsrRet = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Retencion")(0).Attributes.GetNamedItem("importe").Value), "#,##0.00").ToString
                    Catch ex As Exception
                        strIsrRet = "0.00"
                    End Try

                    Try
                        strIvaRet = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Retencion")(1).Attributes.GetNamedItem("importe").Value), "#,##0.00").ToString
                    Catch ex As Exception
                        strIvaRet = "0.00"
                    End Try

                End If

            Case "3.3"
                'Modifica Aqui cuando se agrega adenda En la Version no se visualiza Y tenia un Error SubString al Llenar el datagrid Anteriormente tenia para la version 3.2.
                Try
                    ' From 3.3 on, attribute names are capitalised (Serie, Folio, Fecha, Rfc,
                    ' Nombre).
                    strSer = oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("Serie").Value
                Catch ex As Exception
                    strSer = ""
                End Try

                Try
                    strFol = oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("Folio").Value
                Catch ex As Exception
                    strFol = ""
                End Try

                Try
                    strFec = Format(CDate(oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("Fecha").Value), "dd/MM/yyyy").ToString
                Catch ex As Exception
                    strFec = ""
                End Try

                Select Case intSta
                    Case 0
                        Try
                            strRfc = oXMLDoc.GetElementsByTagName("cfdi:Receptor")(0).Attributes.GetNamedItem("Rfc").Value
                        Catch ex As Exception
                            strRfc = ""
                        End Try

                        Try
                            strNom = oXMLDoc.GetElementsByTagName("cfdi:Receptor")(0).Attributes.GetNamedItem("Nombre").Value
                        Catch ex As Exception
                            strNom = ""
                        End Try

                    Case 1
                        Try
                            strRfc = oXMLDoc.GetElementsByTagName("cfdi:Emisor")(0).Attributes.GetNamedItem("Rfc").Value
                        Catch ex As Exception
                            strRfc = ""
                        End Try

                        Try
                            strNom = oXMLDoc.GetElementsByTagName("cfdi:Emisor")(0).Attributes.GetNamedItem("Nombre").Value
                        Catch ex As Exception
                            strNom = ""
                        End Try
                End Select

                Try
                    strUuid = oXMLDoc.GetElementsByTagName("tfd:TimbreFiscalDigital")(0).Attributes.GetNamedItem("UUID").Value
                Catch ex As Exception
                    strUuid = ""
                End Try

                Try
                    strSub = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("SubTotal").Value), "#,##0.00").ToString
                Catch ex As Exception
                    strSub = "0.00"
                End Try

                Try
                    ' The discount is formatted to two decimals and converted back, so it is
                    ' rounded, e.g. 12.3456 becomes 12.35. A missing Descuento falls to the Catch,
                    ' giving zero.
                    decDsc = CDec(Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("Descuento").Value), "#,##0.00").ToString)
                Catch ex As Exception
                    decDsc = "0.00"
                End Try

                Try
                    ' mdecDsc receives the same two-decimal value, and it is what the label shows.
                    mdecDsc = CDec(Format(decDsc, "#,##0.00").ToString)
                Catch ex As Exception
                    mdecDsc = "0.00"
                End Try

                ' The labels are only made visible here when the discount is positive; this method
                ' never hides them, so a zero discount leaves them as they were.
                If decDsc > 0 Then
                    lblTitDsc.Visible = True
                    lblDsc.Visible = True
                    lblDsc.Text = mdecDsc
                End If


                ' Create a new XmlNamespaceManager with the namespace
                ' of items to select.
                Dim nsmgr As New XmlNamespaceManager(oXMLDoc.NameTable)
                ' XPath needs an explicit prefix mapping; this URI must equal the one declared in
                ' the document or SelectNodes returns no nodes.
                nsmgr.AddNamespace("cfdi", "http://www.sat.gob.mx/cfd/3")

                ' Select all nodes in the XmlDocument that match the
                ' XPath expression with the cfdi prefix.
                Dim nodeList As XmlNodeList

                Dim strNodo As String
                ' The absolute path selects only the Comprobante-level Traslado entries, leaving
                ' out any Traslado nested inside line items, which GetElementsByTagName would also
                ' pick up.
                strNodo = "/cfdi:Comprobante/cfdi:Impuestos/cfdi:Traslados/cfdi:Traslado"

                nodeList = oXMLDoc.SelectNodes(strNodo, nsmgr)

                Dim dec_IVA As Decimal
                Dim node As XmlNode

                For Each node In nodeList
                    ' Sums every header Traslado whose Impuesto code is 002, the same code the
                    ' retention check below treats as IVA. E.g. entries 002/160.00, 003/50.00 and
                    ' 002/8.00 give dec_IVA 168.00.
                    If node.Attributes("Impuesto").Value = "002" Then
                        dec_IVA += CDec(node.Attributes("Importe").Value)
                    End If
                Next

                Try
                    strIva = Format(CDec(dec_IVA), "#,##0.00").ToString
                Catch ex As Exception
                    strIva = "0.00"
                End Try

                ' mdecIvaTot keeps the unformatted sum, while strIva holds its display text.
                mdecIvaTot = dec_IVA

                Try
                    strTot = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("Total").Value), "#,##0.00").ToString
                Catch ex As Exception
                    strTot = "0.00"
                End Try

                Try
                    strNomImp = oXMLDoc.GetElementsByTagName("cfdi:Retencion")(0).Attributes.GetNamedItem("Impuesto").Value
                Catch ex As Exception
                    strNomImp = ""
                End Try

                ' Accepts the retention tax either by name "IVA" or by code "002", with the same
                ' first/second ordering rule as in 3.2.
                If strNomImp = "IVA" Or strNomImp = "002" Then
                    Try
                        strIvaRet = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Retencion")(0).Attributes.GetNamedItem("Importe").Value), "#,##0.00").ToString
                    Catch ex As Exception
                        strIvaRet = "0.00"
                    End Try

                    Try
                        strIsrRet = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Retencion")(1).Attributes.GetNamedItem("Importe").Value), "#,##0.00").ToString
                    Catch ex As Exception
                        strIsrRet = "0.00"
                    End Try
                Else

                    Try
                        strIsrRet = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Retencion")(0).Attributes.GetNamedItem("Importe").Value), "#,##0.00").ToString
                    Catch ex As Exception
                        strIsrRet = "0.00"
                    End Try

                    Try
                        strIvaRet = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Retencion")(1).Attributes.GetNamedItem("Importe").Value), "#,##0.00").ToString
                    Catch ex As Exception
                        strIvaRet = "0.00"
                    End Try
                End If


                ' Line items are loaded into the grid only when bload is False.
                If bload = False Then
                    ' Create a new XmlNamespaceManager with the namespace
                    ' of items to select.
                    Dim nsmgr2 As New XmlNamespaceManager(oXMLDoc.NameTable)
                    nsmgr2.AddNamespace("cfdi", "http://www.sat.gob.mx/cfd/3")

                    ' Select all nodes in the XmlDocument that match the
                    ' XPath expression with the cfdi prefix.
                    Dim nodeList2 As XmlNodeList

                    Dim strNodo2 As String
                    strNodo2 = "/cfdi:Comprobante/cfdi:Conceptos/cfdi:Concepto"

                    nodeList2 = oXMLDoc.SelectNodes(strNodo2, nsmgr2)

                    ' Carga_mdavIns runs once before the item loop, and the loop then reads
                    ' davTab.
                    Carga_mdavIns()

                    For Each node2 As XmlNode In nodeList2
                        ' The outer Try covers each item: a missing Cantidad, ValorUnitario or
                        ' Descripcion raises, skips Registra_EnGrid for that item only, and the
                        ' loop moves on to the next one.
                        Try
                            Try
                                ' NoIdentificacion is optional; without it strCve is "" and
                                ' matches only a davTab row whose aCve trims to "".
                                strCve = node2.Attributes("NoIdentificacion").Value
                            Catch ex As Exception
                                strCve = ""
                            End Try

                            decCan = node2.Attributes("Cantidad").Value
                            decUni = node2.Attributes("ValorUnitario").Value

                            Try
                                decDscIns = node2.Attributes("Descuento").Value
                            Catch ex As Exception
                                decDscIns = 0
                            End Try

                            ' The item's Descuento covers the whole line, so its share per unit is
                            ' subtracted from the unit value. For example, Cantidad 2, ValorUnitario
                            ' 100 with Descuento 20 gives 90, and a missing Descuento counts as 0.
                            If decDscIns <> 0 Then decUni = decUni - decDscIns / decCan

                            strDes = node2.Attributes("Descripcion").Value
                            strCveIns = ""

                            ' Takes aIns from the first davTab row whose trimmed aRfc equals
                            ' strCveRfc and trimmed aCve equals strCve; strCveIns stays "" if none
                            ' match. Rows that raise are skipped. strCveRfc is not assigned in
                            ' this branch, so the match uses whatever value it already holds.
                            For intJ = 0 To davTab.Count - 1
                                Try
                                    If strCveRfc = davTab(intJ).Item("aRfc").Trim Then
                                        If strCve = davTab(intJ).Item("aCve").Trim Then
                                            strCveIns = davTab(intJ).Item("aIns")
                                            Exit For
                                        End If
                                    End If
                                Catch ex As Exception
                                End Try
                            Next
                            ' Registra_EnGrid takes no arguments; it works from strCve, decCan,
                            ' decUni, strDes and strCveIns, so all of them must be set for the
                            ' current item before this call.
                            Registra_EnGrid()
                        Catch ex As Exception

                        End Try
                    Next
                End If

            Case "4.0"
                'Modifica Aqui cuando se agrega adenda En la Version no se visualiza Y tenia un Error SubString al Llenar el datagrid Anteriormente tenia para la version 3.2.
                Try
                    strSer = oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("Serie").Value
                Catch ex As Exception
                    strSer = ""
                End Try

                'FEB-2022
                Try
                    ' For 4.0 the issuer RFC is stored in strCveRfc whatever intSta is, separately
                    ' from strRfc, which still follows intSta.
                    strCveRfc = oXMLDoc.GetElementsByTagName("cfdi:Emisor")(0).Attributes.GetNamedItem("Rfc").Value
                Catch ex As Exception
                    strCveRfc = ""
                End Try

                Try
                    strFol = oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("Folio").Value
                Catch ex As Exception
                    strFol = ""
                End Try

                Try
                    strFec = Format(CDate(oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("Fecha").Value), "dd/MM/yyyy").ToString
                Catch ex As Exception
                    strFec = ""
                End Try

                Select Case intSta
                    Case 0
                        Try
                            strRfc = oXMLDoc.GetElementsByTagName("cfdi:Receptor")(0).Attributes.GetNamedItem("Rfc").Value
                        Catch ex As Exception
                            strRfc = ""
                        End Try

                        Try
                            strNom = oXMLDoc.GetElementsByTagName("cfdi:Receptor")(0).Attributes.GetNamedItem("Nombre").Value
                        Catch ex As Exception
                            strNom = ""
                        End Try

                    Case 1
                        Try
                            strRfc = oXMLDoc.GetElementsByTagName("cfdi:Emisor")(0).Attributes.GetNamedItem("Rfc").Value
                        Catch ex As Exception
                            strRfc = ""
                        End Try

                        Try
                            strNom = oXMLDoc.GetElementsByTagName("cfdi:Emisor")(0).Attributes.GetNamedItem("Nombre").Value
                        Catch ex As Exception
                            strNom = ""
                        End Try
                End Select

                Try
                    strUuid = oXMLDoc.GetElementsByTagName("tfd:TimbreFiscalDigital")(0).Attributes.GetNamedItem("UUID").Value
                Catch ex As Exception
                    strUuid = ""
                End Try

                Try
                    strSub = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("SubTotal").Value), "#,##0.00").ToString
                Catch ex As Exception
                    strSub = "0.00"
                End Try

                Try
                    ' Same two-decimal rounding of the discount as in 3.3, with zero when the
                    ' attribute is absent.
                    decDsc = CDec(Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("Descuento").Value), "#,##0.00").ToString)
                Catch ex As Exception
                    decDsc = "0.00"
                End Try

                Try
                    mdecDsc = CDec(Format(decDsc, "#,##0.00").ToString)
                Catch ex As Exception
                    mdecDsc = "0.00"
                End Try

                If decDsc > 0 Then
                    lblTitDsc.Visible = True
                    lblDsc.Visible = True
                    lblDsc.Text = mdecDsc
                End If


                ' Create a new XmlNamespaceManager with the namespace
                ' of items to select.
                Dim nsmgr As New XmlNamespaceManager(oXMLDoc.NameTable)
                ' 4.0 documents declare the cfd/4 namespace, so the cfdi prefix is mapped to it
                ' instead of cfd/3.
                nsmgr.AddNamespace("cfdi", "http://www.sat.gob.mx/cfd/4")

                ' Select all nodes in the XmlDocument that match the
                ' XPath expression with the cfdi prefix.
                Dim nodeList As XmlNodeList

                Dim strNodo As String
                strNodo = "/cfdi:Comprobante/cfdi:Impuestos/cfdi:Traslados/cfdi:Traslado"

                nodeList = oXMLDoc.SelectNodes(strNodo, nsmgr)

                Dim dec_IVA As Decimal
                Dim node As XmlNode

                For Each node In nodeList
                    ' AndAlso skips a Traslado that has no Importe attribute, so it adds nothing
                    ' to the sum instead of raising on .Value.
                    If node.Attributes("Impuesto").Value = "002" AndAlso node.Attributes("Importe") IsNot Nothing Then
                        dec_IVA += CDec(node.Attributes("Importe").Value)
                    End If
                Next

                Try
                    strIva = Format(CDec(dec_IVA), "#,##0.00").ToString
                Catch ex As Exception
                    strIva = "0.00"
                End Try

                mdecIvaTot = dec_IVA

                Try
                    ' Total is reformatted like SubTotal, with "0.00" when it is absent.
                    strTot = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Comprobante")(0).Attributes.GetNamedItem("Total").Value), "#,##0.00").ToString
                Catch ex As Exception
                    strTot = "0.00"
                End Try

                Try
                    strNomImp = oXMLDoc.GetElementsByTagName("cfdi:Retencion")(0).Attributes.GetNamedItem("Impuesto").Value
                Catch ex As Exception
                    strNomImp = ""
                End Try

                ' Same rule as 3.3: a first retention named "IVA" or coded "002" is IVA and the
                ' second is ISR; otherwise the first is ISR and the second is IVA.
                If strNomImp = "IVA" Or strNomImp = "002" Then
                    Try
                        strIvaRet = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Retencion")(0).Attributes.GetNamedItem("Importe").Value), "#,##0.00").ToString
                    Catch ex As Exception
                        strIvaRet = "0.00"
                    End Try

                    Try
                        strIsrRet = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Retencion")(1).Attributes.GetNamedItem("Importe").Value), "#,##0.00").ToString
                    Catch ex As Exception
                        strIsrRet = "0.00"
                    End Try
                Else

                    Try
                        strIsrRet = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Retencion")(0).Attributes.GetNamedItem("Importe").Value), "#,##0.00").ToString
                    Catch ex As Exception
                        strIsrRet = "0.00"
                    End Try

                    Try
                        strIvaRet = Format(CDec(oXMLDoc.GetElementsByTagName("cfdi:Retencion")(1).Attributes.GetNamedItem("Importe").Value), "#,##0.00").ToString
                    Catch ex As Exception
                        strIvaRet = "0.00"
                    End Try
                End If

        End Select

    End Sub

End Class
