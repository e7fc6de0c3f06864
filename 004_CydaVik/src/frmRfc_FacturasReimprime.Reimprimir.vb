' Reprints an already issued invoice or credit note from the XML file saved for it, once the user
' confirms. The handler builds the file name from the series, the zero-padded folio, the date and
' the client name, then loads the file twice: as an XmlDocument for prefixed tag lookups and as an
' XDocument for namespace-aware walks per concept. Header attributes replace the module fields
' mRegFis, mForPag, mMetPag and mCtaPag while the report runs, and the previous values are
' restored after the report window closes. Each concept then fills tax text into rows of
' davFactura, or, when mbol5000 is set, feeds Registra_EnGridG2 and ends in davFactura2. The
' chosen view goes to modDataView before frmRfc_ImpReportes is shown, and the reprint is logged
' through Registra_seguridad.
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Partial Public Class frmRfc_FacturasReimprime
    Inherits System.Windows.Forms.Form

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Dim bolIdent As Boolean = True
        ' The handler changes modTipoSistema elsewhere, so the value is kept here and put back at
        ' the very end, including when the user answers No.
        modTipoSistemaAnt = modTipoSistema
        ' A strTip of "N" selects the credit-note wording and sets mBolNotaDeCredito. Any other
        ' value is handled as an invoice.
        If strTip = "N" Then
            mBolNotaDeCredito = True
            ' Button2 is the default, so pressing Enter in the confirmation answers No.
            Respuesta = MessageBox.Show("Desea reimprimir la nota de crédito " & txtFactura.Text.Trim & " del " & lblFecha.Text.Trim & Chr(13) & txtCli.Text.Trim & " " & lblNombre.Text.Trim, "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        Else
            mBolNotaDeCredito = False
            Respuesta = MessageBox.Show("Desea reimprimir la factura " & txtFactura.Text.Trim & " del " & lblFecha.Text.Trim & Chr(13) & txtCli.Text.Trim & " " & lblNombre.Text.Trim, "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        End If
        ' The comparison works because MsgBoxResult.Yes and DialogResult.Yes have the same numeric
        ' value.
        If Respuesta = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.WaitCursor
            ' When strMon is "1", amounts are converted with Convierte_a_DolaresFactura and
            ' modDecIva is divided by the exchange rate decTca. For example, an IVA of 160 at a
            ' rate of 20 becomes 8.
            If strMon = "1" Then
                modMoneda = "USD  Dólar americano"
                ' The rate always prints with four decimals, so 17.5 becomes "TC 17.5000".
                modMensaje = "TC " & Format(decTca, "###0.0000")
                Convierte_a_DolaresFactura()
                modDecIva = modDecIva / decTca
            Else
                modMoneda = "MXN  Peso Mexicano"
                modMensaje = ""
            End If

            mFac = txtFactura.Text.Trim
            mFec = lblFecha.Text
            mCli = lblNombre.Text.Trim
            ' Mid is 1-based, so this tests the 24th character of mVecRfc. Only "1" turns
            ' mstrImpNot on.
            If Mid(mVecRfc, 24, 1) = "1" Then
                mstrImpNot = "1"
            Else
                mstrImpNot = "0"
            End If
            modRep = 14
            mLeyenda = ""
            modStaRei = "R"
            mRei = "1"
            mMail = ""
            ' CDate parses the label with the current culture, and the result is rewritten as
            ' day-month-year with two-digit day and month, the format used in the XML file name.
            mFec = Format(CDate(lblFecha.Text), "dd-MM-yyyy").ToString
            mTipoDeComprobante = "I  Ingreso            Exportación 01"
            mTipRel = ""
            mUuidRel = ""

            Dim doc1 As New XmlDocument
            ' The folio is left-padded with zeros to eight characters, so "123" becomes
            ' "00000123". A folio longer than eight characters makes the count negative, and
            ' StrDup raises an error.
            mFac = StrDup(8 - Len(mFac.Trim), "0") & mFac.Trim
            ' The untrimmed name is taken again and run through Eliminar_CaracteresMcli before it
            ' becomes part of the file name.
            mCli = lblNombre.Text
            Eliminar_CaracteresMcli()
            ' If reading the series label fails, the series is empty and the file name starts
            ' directly with the padded folio.
            Try
                strSer = lblFeSer.Text.Trim
            Catch ex As Exception
                strSer = ""
            End Try
            ' The resulting name has the shape series + "00000123" + space + dd-MM-yyyy + space +
            ' client name + ".xml", looked up under mPathCfd.
            strNom = strSer & mFac & " " & mFec & " " & mCli & ".xml"
            strTxt = mPathCfd & "\" & strNom
            Try
                ' A missing file and a file that fails to load as XML both end the handler with
                ' the warning below. No connection has been opened yet at that point.
                If File.Exists(strTxt) Then
                    doc1.Load(strTxt)
                    bolError = False
                Else
                    bolError = True
                End If
            Catch ex As Exception
                bolError = True
            End Try
            If bolError Then
                Beep()
                MessageBox.Show("No existe documento XML..." & Chr(13) & strTxt, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' The same file is loaded again as an XDocument so the per-concept tax walk can use
            ' namespaced LINQ queries. doc1 keeps serving the prefixed "cfdi:" lookups.
            Dim xelem As Xml.Linq.XDocument
            xelem = Xml.Linq.XDocument.Load(strTxt)
            ' The current module values are saved here, because the lines below overwrite them
            ' with values from the XML and they are restored after the report dialog closes.
            strRegFis = mRegFis
            strForPag = mForPag
            strMetPag = mMetPag
            strCtaPag = mCtaPag
            ' GetElementsByTagName matches the qualified name as written, so a missing element or
            ' attribute gives Nothing, and reading .Value throws. Each Try catches that and uses a
            ' fixed fallback value instead.
            Try
                mRegFis = doc1.GetElementsByTagName("cfdi:Emisor").Item(0).Attributes("RegimenFiscal").Value
            Catch ex As Exception
                mRegFis = "603"
            End Try
            Try
                mForPag = doc1.GetElementsByTagName("cfdi:Comprobante").Item(0).Attributes("FormaPago").Value
            Catch ex As Exception
                mForPag = "01"
            End Try
            Try
                mMetPag = doc1.GetElementsByTagName("cfdi:Comprobante").Item(0).Attributes("MetodoPago").Value
            Catch ex As Exception
                mMetPag = "PUE"
            End Try
            Try
                mCtaPag = doc1.GetElementsByTagName("cfdi:Receptor").Item(0).Attributes("UsoCFDI").Value
            Catch ex As Exception
                mCtaPag = "G03"
            End Try
            ' The related-document type and UUID stay empty when the XML has no related documents.
            Try
                mTipRel = doc1.GetElementsByTagName("cfdi:CfdiRelacionados").Item(0).Attributes("TipoRelacion").Value
            Catch ex As Exception
                mTipRel = ""
            End Try
            Try
                mUuidRel = doc1.GetElementsByTagName("cfdi:CfdiRelacionado").Item(0).Attributes("UUID").Value
            Catch ex As Exception
                mUuidRel = ""
            End Try
            ' The labels are added only when a value was found, so the report shows a blank line
            ' rather than a bare caption.
            If String.IsNullOrEmpty(mTipRel) = False Then
                mTipRel = "Tipo Relación:  " & mTipRel
            End If
            If String.IsNullOrEmpty(mUuidRel) = False Then
                mUuidRel = "UUID:  " & mUuidRel
            End If
            ' This runs after the XML values are in the module fields. mMetPagDes is copied only
            ' afterwards, so it reflects whatever ReAsigna_Valores leaves in mMetPag.
            ReAsigna_Valores()
            mMetPagDes = mMetPag
            ' intJ indexes concepts, intK indexes Traslado elements across the whole document, and
            ' intO marks that the current Traslado belongs to a concept already started. mdecIeps
            ' accumulates IEPS.
            intJ = 0
            intK = 0
            intO = 0
            mdecIeps = 0
            ' The first concept's ClaveProdServ primes both loops below. When there is no concept,
            ' or it has no key, both loops are skipped.
            Try
                strCveSat = doc1.GetElementsByTagName("cfdi:Concepto").Item(intJ).Attributes("ClaveProdServ").Value
            Catch ex As Exception
                strCveSat = ""
            End Try
            ' Both connections are opened once, before the loops, because Leer_CveSat and
            ' Leer_UniSat run for every concept. They are closed either in the Catch, which then
            ' rethrows, or after the label that follows.
            cnnBDCveSat.ConnectionString = modstrcnnBDRFC
            cnnBDCveSat.Open()
            cnnBDUniSat.ConnectionString = modstrcnnBDRFC
            cnnBDUniSat.Open()
            Try
            ' 5000 Cuando no se imprime clave interna ni cantidad de producto
            Select Case mbol5000
                ' In the standard branch, rows of davFactura are addressed directly by intJ. The
                ' view must therefore hold at least as many rows, in the same order, as the XML
                ' has concepts.
                Case False
                    mdecDsc = 0
                    Do While strCveSat <> ""
                        Try
                            strUniSat = doc1.GetElementsByTagName("cfdi:Concepto").Item(intJ).Attributes("ClaveUnidad").Value
                        Catch ex As Exception
                            strUniSat = ""
                        End Try
                        ' Leer_UniSat also writes strDesc, so the product description has to be
                        ' stored right after Leer_CveSat and before the unit lookup.
                        Leer_CveSat()
                        davFactura(intJ)("aDesCveSat") = "Clave producto: " & strCveSat & "  " & strDesc
                        Leer_UniSat()
                        davFactura(intJ)("aDesUniSat") = "Clave unidad: " & strUniSat & "  " & strDesc & "     ObjetoImp: 02"
                        Try
                            ' These reads take the intJ-th cfdi:Traslado anywhere in the document.
                            ' When the concept has traslados, the namespaced walk below overwrites
                            ' the same columns.
                            decExt = doc1.GetElementsByTagName("cfdi:Traslado").Item(intJ).Attributes("Base").Value
                        Catch ex As Exception
                            decExt = 0
                        End Try
                        Try
                            decDsc = doc1.GetElementsByTagName("cfdi:Concepto").Item(intJ).Attributes("Descuento").Value
                        Catch ex As Exception
                            decDsc = 0
                        End Try
                        ' Discounts are summed across concepts, and after the loop the total is
                        ' added to every row's aSubtotal. For example, discounts of 10 and 5 add
                        ' 15 to each row.
                        mdecDsc = mdecDsc + decDsc
                        davFactura(intJ)("aTraslados") = "Impuestos Trasladados:"
                        davFactura(intJ)("aBase") = "Base: " & Format(decExt, "##0.00").ToString
                        davFactura(intJ)("aImpuesto") = "Impuesto: 002  IVA"
                        davFactura(intJ)("aTipoFactor") = "Tipo de factor:  Tasa"
                        ' Without a discount, the caption is blank and aDsc is 0, so the report
                        ' prints no discount line.
                        If decDsc > 0 Then
                            davFactura(intJ)("aDescuento") = "Descuento: " & Format(decDsc, "##0.00").ToString
                            davFactura(intJ)("aDsc") = decDsc
                        Else
                            davFactura(intJ)("aDescuento") = ""
                            davFactura(intJ)("aDsc") = 0
                        End If
                        Try
                            decPiv = doc1.GetElementsByTagName("cfdi:Traslado").Item(intJ).Attributes("TasaOCuota").Value
                        Catch ex As Exception
                            decPiv = 0
                        End Try
                        Try
                            decIva = doc1.GetElementsByTagName("cfdi:Traslado").Item(intJ).Attributes("Importe").Value
                        Catch ex As Exception
                            decIva = 0
                        End Try
                        ' The rate is shown with six decimals, so 0.16 becomes "0.160000".
                        davFactura(intJ)("aTasaOCuota") = "Tasa/Cuota:  " & Format(decPiv, "0.000000").ToString
                        davFactura(intJ)("aImporte") = "Importe:  " & Format(decIva, "##0.00").ToString
                        ' Retention columns are zeroed for every concept. Only when modTipoSistema
                        ' is "3" are the local-tax total and rate placed in aIvaRet and
                        ' aIvaTasaCuota.
                        davFactura(intJ)("aIsrTasaCuota") = 0
                        davFactura(intJ)("aIvaTasaCuota") = 0
                        davFactura(intJ)("aIsrRet") = 0
                        davFactura(intJ)("aIvaRet") = 0
                        If modTipoSistema = "3" Then
                            Dim TrasladoLocal, TasadeT
                            ' These two reads are not wrapped in Try. If the local-tax elements
                            ' are missing, the outer Catch closes both connections and rethrows.
                            TrasladoLocal = doc1.GetElementsByTagName("implocal:ImpuestosLocales").Item(0).Attributes("TotaldeTraslados").Value
                            TasadeT = doc1.GetElementsByTagName("implocal:TrasladosLocales").Item(0).Attributes("TasadeTraslado").Value
                            davFactura(intJ)("aIvaRet") = TrasladoLocal
                            davFactura(intJ)("aIvaTasaCuota") = TasadeT
                        End If
                        ' The LINQ queries need this namespace object because the CFDI elements
                        ' are namespaced. Prefixed names are not used here.
                        Dim [nameSpace] As Xml.Linq.XNamespace = "http://www.sat.gob.mx/cfd/4"
                        Dim strTraBase, strTraImpuesto, strTraFactor, strTraPivote, strTraImporte As String
                        Dim intContP As Integer = 0
                        ' Every pass walks all concepts but acts only on the one whose position
                        ' intContP equals intJ. This keeps both documents aligned on the same
                        ' concept.
                        For Each eleConcepto As Xml.Linq.XElement In xelem.Descendants([nameSpace] + "Comprobante").Elements([nameSpace] + "Conceptos").Elements()
                            If intContP = intJ Then
                                Dim ContT As Integer = 0
                                ' ContT numbers the concept's traslados. The first one fills the
                                ' main tax columns, the second fills the columns ending in "2",
                                ' and any further ones are not shown.
                                For Each eleTraslado As Xml.Linq.XElement In eleConcepto.Elements([nameSpace] + "Impuestos").Elements([nameSpace] + "Traslados").Elements()
                                    ' These strings are declared inside the concept loop without
                                    ' an initializer. When an attribute is absent, the variable
                                    ' keeps whatever it held before.
                                    If eleTraslado.Attributes("Base").Any Then
                                        strTraBase = eleTraslado.Attribute("Base").Value
                                    End If
                                    ' A missing Impuesto is treated as "002", and a missing
                                    ' Importe as "0".
                                    If eleTraslado.Attributes("Impuesto").Any Then
                                        strTraImpuesto = eleTraslado.Attribute("Impuesto").Value
                                    Else
                                        strTraImpuesto = "002"
                                    End If
                                    If eleTraslado.Attributes("TipoFactor").Any Then
                                        strTraFactor = eleTraslado.Attribute("TipoFactor").Value
                                    End If
                                    If eleTraslado.Attributes("TasaOCuota").Any Then
                                        strTraPivote = eleTraslado.Attribute("TasaOCuota").Value
                                    End If
                                    If eleTraslado.Attributes("Importe").Any Then
                                        strTraImporte = eleTraslado.Attribute("Importe").Value
                                    Else
                                        strTraImporte = 0
                                    End If
                                    ' Code "002" is labelled IVA. Code "003" is labelled IEPS and
                                    ' its amount is added to mdecIeps, and an amount that doesn't
                                    ' convert is skipped silently. Any other code leaves strImp as
                                    ' it was.
                                    Select Case strTraImpuesto
                                        Case "002"
                                            strImp = "IVA"
                                        Case "003"
                                            strImp = "IEPS"
                                            Try
                                                mdecIeps = mdecIeps + CDec(strTraImporte)
                                            Catch ex As Exception
                                            End Try
                                    End Select
                                    ' The base amount is shown only for the first traslado. The
                                    ' second one carries tax type, factor, rate and amount only.
                                    Select Case ContT
                                        Case 0
                                            davFactura(intJ)("aBase") = "Base: " & Format(CDec(strTraBase), "##0.00").ToString
                                            davFactura(intJ)("aImpuesto") = "Impuesto: " & strTraImpuesto & " " & strImp
                                            davFactura(intJ)("aTipoFactor") = "Tipo de factor: Tasa"
                                            davFactura(intJ)("aTasaOCuota") = "Tasa/Cuota: " & Format(CDec(strTraPivote), "0.000000").ToString
                                            davFactura(intJ)("aImporte") = "Importe: " & Format(CDec(strTraImporte), "##0.00").ToString
                                        Case 1
                                            davFactura(intJ)("aImpuesto2") = "Impuesto: " & strTraImpuesto & " " & strImp
                                            davFactura(intJ)("aTipoFactor2") = "Tipo de factor: Tasa"
                                            davFactura(intJ)("aTasaOCuota2") = "Tasa/Cuota: " & Format(CDec(strTraPivote), "0.000000").ToString
                                            davFactura(intJ)("aImporte2") = "Importe: " & Format(CDec(strTraImporte), "##0.00").ToString
                                    End Select
                                    ContT = ContT + 1
                                Next
                            End If
                            intContP = intContP + 1
                        Next
                        ' The loop ends at the first position with no concept or with an empty or
                        ' missing ClaveProdServ.
                        intJ = intJ + 1
                        Try
                            strCveSat = doc1.GetElementsByTagName("cfdi:Concepto").Item(intJ).Attributes("ClaveProdServ").Value
                        Catch ex As Exception
                            strCveSat = ""
                        End Try
                    Loop
                    ' intJ is reused as the loop variable. Every row, not just those matched to
                    ' concepts, receives the summed discount.
                    For intJ = 0 To davFactura.Count - 1
                        davFactura(intJ)("aSubtotal") = davFactura(intJ)("aSubtotal") + mdecDsc
                    Next
                ' In the mbol5000 branch, each concept consumes one or more consecutive Traslado
                ' elements through intK. Each consumed element, plus one extra per IEPS amount, is
                ' passed to Registra_EnGridG2. davFactura2 is then summed below and handed to the
                ' report.
                Case True
                    ' 5000
                    'Rutina ventas en Autoservicio
                    Leer_FacturaG()
                    ' decDscY, mdecIeps and modDecIva are rebuilt entirely from the XML in this
                    ' branch. Any earlier values are discarded.
                    strClave = ""
                    decDscY = 0
                    mdecIeps = 0
                    modDecIva = 0
                    Do While strCveSat <> ""
                        Try
                            strClave = doc1.GetElementsByTagName("cfdi:Concepto").Item(intJ).Attributes("NoIdentificacion").Value
                        Catch ex As Exception
                            strClave = ""
                        End Try
                        Try
                            intCan = doc1.GetElementsByTagName("cfdi:Concepto").Item(intJ).Attributes("Cantidad").Value
                        Catch ex As Exception
                            intCan = 0
                        End Try
                        Try
                            decUnit = doc1.GetElementsByTagName("cfdi:Concepto").Item(intJ).Attributes("ValorUnitario").Value
                        Catch ex As Exception
                            decUnit = 0
                        End Try
                        Try
                            decImp1 = doc1.GetElementsByTagName("cfdi:Concepto").Item(intJ).Attributes("Importe").Value
                        Catch ex As Exception
                            decImp1 = 0
                        End Try
                        decSubtotal = decImp1
                        strDesc = "Venta"
                        Try
                            strUniSat = doc1.GetElementsByTagName("cfdi:Concepto").Item(intJ).Attributes("ClaveUnidad").Value
                        Catch ex As Exception
                            strUniSat = ""
                        End Try
                        Try
                            decDsc = doc1.GetElementsByTagName("cfdi:Concepto").Item(intJ).Attributes("Descuento").Value
                        Catch ex As Exception
                            decDsc = 0
                        End Try
                        decDscY = decDscY + decDsc
                        ' decImp1 becomes the concept's net amount after discount. The inner loop
                        ' keeps consuming traslados until their bases reach this amount.
                        decImp1 = decImp1 - decDsc
                        If decDsc > 0 Then
                            ' Each write to davFactura is guarded, so the XML may have more
                            ' concepts than the view has rows. The extra concepts still reach
                            ' Registra_EnGridG2.
                            If intJ < davFactura.Count Then
                                davFactura(intJ)("aDescuento") = Format(decDsc, "##0.00").ToString
                            End If
                            If intJ < davFactura.Count Then
                                davFactura(intJ)("aDsc") = decDsc
                            End If
                        Else
                            If intJ < davFactura.Count Then
                                davFactura(intJ)("aDescuento") = ""
                            End If
                            If intJ < davFactura.Count Then
                                davFactura(intJ)("aDsc") = 0
                            End If
                        End If
                        If intJ < davFactura.Count Then
                            davFactura(intJ)("aDesCveSat") = strCveSat
                        End If
                        If intJ < davFactura.Count Then
                            davFactura(intJ)("aDesUniSat") = strUniSat
                        End If
                        decImp2 = 0
                        ' For example, with a net amount of 100 and traslado bases of 60 then 40,
                        ' the first pass leaves decImp2 at 60 and sets intO to 1. The second pass
                        ' reaches 100, which is within 0.05 of the net amount, so the loop moves
                        ' on to the next concept.
                        Do
10:
                            Try
                                decExt = doc1.GetElementsByTagName("cfdi:Traslado").Item(intK).Attributes("Base").Value
                            Catch ex As Exception
                                decExt = 0
                            End Try
                            decBase = decExt
                            If intJ < davFactura.Count Then
                                davFactura(intJ)("aTraslados") = "Impuestos Trasladados:"
                            End If
                            If intJ < davFactura.Count Then
                                davFactura(intJ)("aBase") = Format(decExt, "##0.00").ToString
                            End If
                            If intJ < davFactura.Count Then
                                davFactura(intJ)("aImpuesto") = "002 IVA"
                            End If
                            ' In this branch the tax text is fixed to IVA for every traslado line,
                            ' whatever the XML's Impuesto attribute says.
                            strImpuesto = "002 IVA"
                            If intJ < davFactura.Count Then
                                davFactura(intJ)("aTipoFactor") = "Tasa"
                            End If
                            strTipoFactor = "Tasa"
                            Try
                                decPiv = doc1.GetElementsByTagName("cfdi:Traslado").Item(intK).Attributes("TasaOCuota").Value
                            Catch ex As Exception
                                decPiv = 0
                            End Try
                            Try
                                decIva = doc1.GetElementsByTagName("cfdi:Traslado").Item(intK).Attributes("Importe").Value
                            Catch ex As Exception
                                decIva = 0
                            End Try
                            ' modDecIva sums the Importe of every traslado consumed. It is
                            ' compared later with the IVA total read back from davFactura2.
                            modDecIva = modDecIva + decIva
                            If intJ < davFactura.Count Then
                                davFactura(intJ)("aTasaOCuota") = Format(decPiv, "0.000000").ToString
                            End If
                            If intJ < davFactura.Count Then
                                davFactura(intJ)("aImporte") = Format(decIva, "##0.00").ToString
                            End If
                            decImp = decIva
                            If intJ < davFactura.Count Then
                                davFactura(intJ)("aIsrTasaCuota") = 0
                            End If
                            If intJ < davFactura.Count Then
                                davFactura(intJ)("aIvaTasaCuota") = 0
                            End If
                            If intJ < davFactura.Count Then
                                davFactura(intJ)("aIsrRet") = 0
                            End If
                            If intJ < davFactura.Count Then
                                davFactura(intJ)("aIvaRet") = 0
                            End If
                            ' The rate is turned into a percentage, so 0.16 becomes 16.
                            decTasa = decPiv * 100
                            decIeps = 0
                            ' The IEPS amount comes from the concept's row only on its first
                            ' traslado (intO = 0), so each concept adds at most one IEPS line.
                            If intJ < davFactura.Count AndAlso intO = 0 Then
                                decIeps = davFactura(intJ)("aIepsNet")
                            End If
                            ' A continuation traslado of the same concept gets blank product
                            ' fields, so its row shows only tax data.
                            If intO = 1 Then
                                decUnit = 0
                                decSubtotal = 0
                                strClave = ""
                                strDesc = ""
                                intCan = 0
                                strCveSat = ""
                                strUniSat = ""

                            End If
                            ' A concept whose net amount is zero gets a zero base and tax. intK is
                            ' not advanced, so the same Traslado is read again for the next
                            ' concept.
                            If decImp1 = 0 Then
                                decBase = 0
                                decImp = 0
                            End If
                            Registra_EnGridG2()
                            ' IEPS gets its own row with blank product fields and decTasa fixed at
                            ' 8, and it is also added to mdecIeps.
                            If decIeps > 0 Then
                                mdecIeps = mdecIeps + decIeps
                                decUnit = 0
                                decSubtotal = 0
                                strClave = ""
                                strDesc = ""
                                intCan = 0
                                strCveSat = ""
                                strUniSat = ""
                                strImpuesto = "003 IEPS"
                                decTasa = 8
                                decImp = decIeps
                                Registra_EnGridG2()
                            End If
                            If decImp1 = 0 Then
                                intJ = intJ + 1
                                intO = 0
                                Exit Do
                            End If
                            ' A zero base means there is no Traslado at intK, or its base is zero.
                            ' The jump leaves both loops and goes straight to closing the
                            ' connections.
                            If decExt = 0 Then
                                GoTo Salir2
                            End If
                            decImp2 = decImp2 + decExt
                            ' The 0.05 tolerance absorbs rounding between the concept amount and
                            ' the sum of its traslado bases.
                            If decImp1 <= decImp2 + 0.05 Then
                                intK = intK + 1
                                intJ = intJ + 1
                                intO = 0
                                Try
                                    strCveSat = doc1.GetElementsByTagName("cfdi:Concepto").Item(intJ).Attributes("ClaveProdServ").Value
                                Catch ex As Exception
                                    strCveSat = ""
                                End Try
                                Exit Do
                            Else
                                intK = intK + 1
                                intO = 1
                            End If
                        Loop
                    Loop
            End Select
            Catch exCnn As Exception
                cnnBDCveSat.Close()
                cnnBDCveSat.Dispose()
                cnnBDUniSat.Close()
                cnnBDUniSat.Dispose()
                Throw
            End Try
            'Llena datos
Salir2:
            ' This is the normal path, and it is also the target of the jump above. The error path
            ' closes the connections in the Catch instead.
            cnnBDCveSat.Close()
            cnnBDCveSat.Dispose()
            cnnBDUniSat.Close()
            cnnBDUniSat.Dispose()
            ' The subtotal is taken from the first davFactura row plus the total discount and
            ' copied to every davFactura2 row. IVA and IEPS are summed by the first three
            ' characters of aImpuesto.
            If mbol5000 = True Then
                ' 5000
                decSubtotal = davFactura(0)("aSubtotal")
                decSubtotal = decSubtotal + decDscY
                decIvaG = 0
                decIeps = 0
                For intI = 0 To davFactura2.Count - 1
                    davFactura2(intI)("aSubTotal") = decSubtotal
                    If Mid(davFactura2(intI)("aImpuesto"), 1, 3) = "002" Then
                        decIvaG = decIvaG + davFactura2(intI)("aImporte")
                    End If
                    If Mid(davFactura2(intI)("aImpuesto"), 1, 3) = "003" Then
                        decIeps = decIeps + davFactura2(intI)("aImporte")
                    End If
                Next
                ' The stored IVA is updated only when the rebuilt total differs. Then the grand
                ' total is recomputed, for example subtotal 1000 minus discount 50 plus IEPS 0
                ' plus IVA 152 gives 1102.
                If modDecIva <> decIvaG Then
                    ' Val turns the padded folio back into a number, so "00000123" is matched as
                    ' 123.
                    strFacturas = "UPDATE RfcFacturas SET RfcFacturas_Iva = " & PreparaStr(decIvaG) & " WHERE RfcFacturas_Factura = " & PreparaStr(Val(mFac))
                    dapFacturas.InsertCommand = New SqlClient.SqlCommand(strFacturas, cnnBDRFC)
                    strDatos = strFacturas
                    Actualiza_Datos()
                    modDecIva = decIvaG
                    decTotal = decSubtotal - decDscY + decIeps + decIvaG
                    decTotal = Math.Round(decTotal, 2)
                    ' The rounded total is turned into words, with "D" for dollars when strMon is
                    ' "1" and "P" otherwise. The result goes to modImpTxt.
                    Me.claImpTxt.Clase_DblImporte = Convert.ToDouble(decTotal)
                    claImpTxt.Clase_StrImporte = ""
                    If strMon = "1" Then
                        claImpTxt.Clase_StrMoneda = "D"
                    Else
                        claImpTxt.Clase_StrMoneda = "P"
                    End If
                    Me.claImpTxt.Clase_ConvierteImporteAtexto()
                    modImpTxt = claImpTxt.Clase_StrImporte
                    modTotal = decTotal
                End If
                ' In this mode the report receives the discount total rebuilt from the XML and the
                ' davFactura2 rows.
                mdecDsc = decDscY
                modDataView = davFactura2
            Else    ' 5000
                modDataView = davFactura
            End If  ' 5000
            ' ShowDialog blocks until the report window closes, so the module fields are restored
            ' only after printing has finished.
            Dim frmInstance As frmRfc_ImpReportes
            frmInstance = New frmRfc_ImpReportes
            frmInstance.ShowDialog()
            frmInstance.Dispose()
            ' The header values saved before the XML was read are put back, so later operations
            ' see their original settings.
            mRegFis = strRegFis
            mForPag = strForPag
            mMetPag = strMetPag
            mCtaPag = strCtaPag
            ' mRei returns to "0" once the reprint is done.
            mRei = "0"
            Cursor.Current = Cursors.Default
            ' strTipo and strActividad are set right before Registra_seguridad, which records this
            ' reprint with the client, folio, date and name.
            strTipo = "R"
            strActividad = "Reporte: Reimpresión factura " & txtCli.Text.Trim & " " & txtFactura.Text.Trim & " " & lblFecha.Text.Trim & " " & lblNombre.Text.Trim
            Registra_seguridad()
            Call Proceso_cancelar()
        End If
        ' This runs whether or not the user confirmed, restoring the system type saved at the
        ' start.
        modTipoSistema = modTipoSistemaAnt
    End Sub
End Class
