' Builds an unsigned CFDI 4.0 invoice as XML in memory from the form's fields and the davCardex
' rows, then reloads it into CFDICompleto, patches the header totals and saves it as
' CFDINoTimbrado.xml. The XmlWriter writes the elements in order: the Comprobante header, optional
' InformacionGlobal and CfdiRelacionados, Emisor, Receptor, one Concepto per row with its taxes,
' the invoice-level Impuestos and an optional local-tax complement. Two calculation paths run
' throughout. When mbol5000 is set, or mMulTkt is "1" with mUseBdPdvVentas, tax bases and amounts
' come from each row's stored aBas16, aBas8, aBas0, aIva and aIepsNet columns; otherwise IVA is
' computed from extension, discount and decPiv. Running totals live in form-level fields shared
' with other methods, and display texts are written back into each davCardex row. Trace files
' FacCdx.csv (file number 2) and Tickets.csv (file number 1, mbol5000 only) are filled during the
' row loop.
Imports System.Xml
Imports System.IO
Imports System.Text

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    Public Sub CreaCFDI40_XMLWriter()

        Dim bol1 As Boolean = True
        ' Records whether an InformacionGlobal element has been written. Every block that can
        ' write one either checks it first or excludes the others by its own conditions, so the
        ' document gets at most one.
        Dim bolGlobal As Boolean = False

        ' Rounds the typed exchange rate to six decimals through Format, e.g. "17.1234567" becomes
        ' 17.123457. With the box unchecked the rate is 1, and that 1 is what TipoCambio gets for
        ' any non-MXN currency.
        If chkDlls.Checked Then
            mTipCam = CDec(Format(CDec(txtTca.Text), "#0.000000").ToString)
        Else
            mTipCam = CDec("1")
        End If

        Dim attColl As System.Xml.XmlAttributeCollection
        Dim decAn As Decimal
        Dim decAm As Decimal
        Dim decAo As Decimal
        Dim decAp As Decimal
        Dim decAq As Decimal
        Dim decAs As Decimal
        Dim decSumBas0 As Decimal
        Dim decSumBas8 As Decimal
        Dim decSumBas16 As Decimal
        Dim decSumBasIeps As Decimal
        Dim decSumIeps As Decimal

        Dim strImporte As String
        Dim strImporte2 As String
        Dim strDsc As String
        Dim strImp0 As String
        Dim strImp8 As String
        Dim strImp16 As String
        Dim strBaseIeps As String
        Dim strImpuestoIva As String
        Dim strCalculoIva As String
        Dim strImporteIva As String
        Dim strImporteIepsRest As String
        Dim strUsoCfdi As String

        Dim strPfx As String
        Dim strNspc As String
        Dim settings As XmlWriterSettings
        Dim strWrt As StringWriter
        Dim xmlWrt As XmlWriter

        Try

            ' Resets the form-level running totals that the row loop accumulates into. decTotal,
            ' decTotalG, decTotSub and decTotDsc start from zero on every call.
            decTotal = 0
            decTotalG = 0
            decTotSub = 0
            decTotDsc = 0

            '***************************************************************************************
            '*********************************   Inicio de XML *************************************
            '***************************************************************************************
            strWrt = New StringWriter()
            strPfx = "cfdi"
            strNspc = "http://www.sat.gob.mx/cfd/4"
            settings = New XmlWriterSettings()
            settings.Indent = True
            settings.IndentChars = "    "
            settings.Encoding = Encoding.UTF8
            Dim strFecha As String = Date.Now.ToString("s")
            xmlWrt = XmlWriter.Create(strWrt, settings)
            xmlWrt.WriteProcessingInstruction("xml", "version='1.0' encoding='UTF-8'")

            xmlWrt.WriteStartElement(strPfx, "Comprobante", strNspc)
            ' The xsi prefix is bound to the XML Schema instance namespace on the root element.
            ' The implocal complement later reuses this prefix without restating the namespace.
            xmlWrt.WriteAttributeString("xsi", "schemaLocation", "http://www.w3.org/2001/XMLSchema-instance", "http://www.sat.gob.mx/cfd/4 http://www.sat.gob.mx/sitio_internet/cfd/4/cfdv40.xsd")

            xmlWrt.WriteAttributeString("Version", "4.0")
            xmlWrt.WriteAttributeString("Fecha", mFeFecDoc)
            xmlWrt.WriteAttributeString("Folio", intFolio)
            xmlWrt.WriteAttributeString("Serie", mFeSer)
            ' Sello, Certificado and NoCertificado are written as empty strings. Nothing in this
            ' method fills them, and the file is saved under the name CFDINoTimbrado.xml.
            xmlWrt.WriteAttributeString("Sello", "")
            xmlWrt.WriteAttributeString("Certificado", "")
            ' The code is the first two characters of the selected combo text, e.g. an item "12
            ' Some text" gives "12". MetodoPago below takes the first three characters in the same
            ' way.
            xmlWrt.WriteAttributeString("FormaPago", Mid(cmbForPag.SelectedItem, 1, 2))

            xmlWrt.WriteAttributeString("Moneda", mMoneda)

            ' MXN always gets the literal "1". Any other currency gets mTipCam as computed at the
            ' top of the method.
            Select Case mMoneda
                Case "MXN"
                    xmlWrt.WriteAttributeString("TipoCambio", "1")
                Case Else
                    xmlWrt.WriteAttributeString("TipoCambio", mTipCam)
            End Select
            xmlWrt.WriteAttributeString("NoCertificado", "")
            xmlWrt.WriteAttributeString("TipoDeComprobante", strTipoDeComprobante)
            xmlWrt.WriteAttributeString("MetodoPago", Mid(cmbMetPag.SelectedItem, 1, 3))
            xmlWrt.WriteAttributeString("LugarExpedicion", modCodPos)

            xmlWrt.WriteAttributeString("Exportacion", "01")

            ' CondicionesDePago is written only when mbol5000 is off. In the mbol5000 case the
            ' header carries no payment terms.
            If mbol5000 = False Then
                xmlWrt.WriteAttributeString("CondicionesDePago", "CONTADO")
            End If
            ' The header Descuento is written only when mdecDsc is positive here. The later patch
            ' for index 0 changes its value and adds the attribute when it is missing.
            If mdecDsc > 0 Then
                ' The discount is rounded to four places and then printed with two. Header
                ' SubTotal and Total come from decSubtotal and decTotTot as they stand on entry,
                ' and for system index 0 they are overwritten after the XML is reloaded.
                mdecDsc = Math.Round(mdecDsc, 4)
                xmlWrt.WriteAttributeString("Descuento", mdecDsc.ToString("##0.00"))
            End If
            xmlWrt.WriteAttributeString("SubTotal", decSubtotal.ToString("##0.00"))
            xmlWrt.WriteAttributeString("Total", decTotTot.ToString("##0.00"))

            ' The labels show the header values with thousands separators, e.g. 12345.6 shows as
            ' 12,345.60. They are not refreshed when the totals are patched later.
            lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
            lblTotal.Text = Format(decTotTot, "#,##0.00").ToString
            ' A credit note always gets a CfdiRelacionados block. When mbol5000 is set,
            ' InformacionGlobal is written first unless the invoice is global by payments with
            ' mGlobalMaxVariableName "dec93".
            If mBolNotaDeCredito = True Then
                '''' el orden de  3 cadenas es importante que se respete
                If mbol5000 = True Then
                    ' InformacionGlobal is written when the invoice is not global by payments, or
                    ' when mGlobalMaxVariableName is something other than "dec93" and mGlobal93PPD
                    ' is set. The same rule reappears in the bolInfGlo block further down.
                    If mBolGlobalByPayments = False OrElse (Not mGlobalMaxVariableName = "dec93" AndAlso mGlobal93PPD) Then
                        strMesX = Format(modFecha.Value.Month, "00")
                        strAnoX = modFecha.Value.Year.ToString
                        xmlWrt.WriteStartElement(strPfx, "InformacionGlobal", strNspc)
                        xmlWrt.WriteAttributeString("Periodicidad", "01")
                        xmlWrt.WriteAttributeString("Meses", strMesX)
                        xmlWrt.WriteAttributeString("Año", strAnoX)
                        xmlWrt.WriteEndElement()
                        bolGlobal = True
                    End If
                End If
                ' TipoRelacion is the first two characters of the selected cmbTipRel item. The
                ' element is closed only after every CfdiRelacionado child has been written.
                xmlWrt.WriteStartElement(strPfx, "CfdiRelacionados", strNspc)
                xmlWrt.WriteAttributeString("TipoRelacion", Mid(cmbTipRel.SelectedItem, 1, 2))
                ' With mbol5000, each davCardex row contributes one CfdiRelacionado from its
                ' aUuid. A row without that column gives an empty UUID. mUuidRel is left holding
                ' the last row's value.
                If mbol5000 = True Then
                    For intJ = 0 To davCardex.Count - 1
                        Try
                            strClave = davCardex.Item(intJ).Item("aClave")
                        Catch ex As Exception
                            strClave = ""

                        End Try

                        Try
                            strUuid = davCardex.Item(intJ).Item("aUuid")
                        Catch ex As Exception
                            strUuid = ""
                        End Try
                        mUuidRel = strUuid
                        xmlWrt.WriteStartElement(strPfx, "CfdiRelacionado", strNspc)
                        xmlWrt.WriteAttributeString("UUID", mUuidRel)
                        xmlWrt.WriteEndElement()
                    Next intJ

                Else

                    xmlWrt.WriteStartElement(strPfx, "CfdiRelacionado", strNspc)
                    xmlWrt.WriteAttributeString("UUID", mUuidRel)
                    xmlWrt.WriteEndElement()

                End If
                xmlWrt.WriteEndElement()
            Else
                ' Outside credit notes, a relation is written only when mUuidRel is non-empty.
                ' Global-by-payments invoices with "dec93" and mGlobal93PPD skip the
                ' InformacionGlobal step and jump straight to label 23.
                If mUuidRel <> "" Then
                    If mBolNotaDeCredito = False Then
                        If mBolGlobalByPayments Then
                            If mGlobalMaxVariableName = "dec93" Then
                                If mGlobal93PPD = True Then
                                    GoTo 23
                                End If
                            End If
                        End If
                        ' A customer named exactly "PUBLICO EN GENERAL" gets InformacionGlobal
                        ' here, placed ahead of the relations. Periodicidad is fixed at "01".
                        If mCliNom = "PUBLICO EN GENERAL" AndAlso bolGlobal = False Then
                            strMesX = Format(modFecha.Value.Month, "00")
                            ' The month and the year both come from modFecha.
                            strAnoX = modFecha.Value.Year.ToString
                            xmlWrt.WriteStartElement(strPfx, "InformacionGlobal", strNspc)
                            xmlWrt.WriteAttributeString("Periodicidad", "01")
                            xmlWrt.WriteAttributeString("Meses", strMesX)
                            xmlWrt.WriteAttributeString("Año", strAnoX)
                            xmlWrt.WriteEndElement()
                            bolGlobal = True
                        End If
                    End If
23:
                    ' Label 23 lands here, so the jump from the dec93 case still writes the
                    ' relation, with one CfdiRelacionado carrying mUuidRel.
                    xmlWrt.WriteStartElement(strPfx, "CfdiRelacionados", strNspc)
                    xmlWrt.WriteAttributeString("TipoRelacion", Mid(cmbTipRel.SelectedItem, 1, 2))
                    xmlWrt.WriteStartElement(strPfx, "CfdiRelacionado", strNspc)
                    xmlWrt.WriteAttributeString("UUID", mUuidRel)
                    xmlWrt.WriteEndElement()
                    xmlWrt.WriteEndElement()
                End If
            End If

            ' For mbol5000, bolInfGlo applies the same rule as the credit-note branch. The
            ' bolGlobal check stops a second InformacionGlobal when an earlier block has already
            ' written one.
            If mbol5000 = True Then
                Dim bolInfGlo As Boolean = False
                If mBolGlobalByPayments = False Then
                    bolInfGlo = True
                ElseIf mBolGlobalByPayments = True Then
                    If Not mGlobalMaxVariableName = "dec93" Then
                        If mGlobal93PPD Then
                            bolInfGlo = True
                        End If
                    End If
                End If
                If bolInfGlo Then
                    If bolGlobal = False Then
                        strMesX = Format(modFecha.Value.Month, "00")
                        strAnoX = modFecha.Value.Year.ToString
                        xmlWrt.WriteStartElement(strPfx, "InformacionGlobal", strNspc)
                        xmlWrt.WriteAttributeString("Periodicidad", "01")
                        xmlWrt.WriteAttributeString("Meses", strMesX)
                        xmlWrt.WriteAttributeString("Año", strAnoX)
                        xmlWrt.WriteEndElement()
                        bolGlobal = True
                    End If
                End If
            Else
                ' Without mbol5000, only a non-credit-note public-general customer with no related
                ' UUID reaches the write below. The inner mbol5000 test sits inside the
                ' mbol5000-false branch, so its first arm is not taken from here.
                If mBolNotaDeCredito = False Then
                    If mCliNom = "PUBLICO EN GENERAL" Then
                        If mUuidRel = "" Then
                            If mbol5000 = True Then
                                If bolGlobal = False Then
                                    strMesX = Format(modFecha.Value.Month, "00")
                                    strAnoX = Now.Year.ToString
                                    xmlWrt.WriteStartElement(strPfx, "InformacionGlobal", strNspc)
                                    xmlWrt.WriteAttributeString("Periodicidad", "01")
                                    xmlWrt.WriteAttributeString("Meses", strMesX)
                                    xmlWrt.WriteAttributeString("Año", strAnoX)
                                    xmlWrt.WriteEndElement()
                                    bolGlobal = True
                                End If
                            Else
                                ' Requires both the RFC text box and the name label to match the
                                ' fixed public values. Month and year come from the current date
                                ' rather than from modFecha.
                                If txtClaveRfc.Text = "XAXX010101000" And lblNombre.Text = "PUBLICO EN GENERAL" Then
                                    strMesX = Format(Today.Month, "00")
                                    strAnoX = Now.Year.ToString
                                    xmlWrt.WriteStartElement(strPfx, "InformacionGlobal", strNspc)
                                    xmlWrt.WriteAttributeString("Periodicidad", "01")
                                    xmlWrt.WriteAttributeString("Meses", strMesX)
                                    xmlWrt.WriteAttributeString("Año", strAnoX)
                                    xmlWrt.WriteEndElement()
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Emisor takes the issuer's RFC, name and tax regime from form-level fields set before
            ' this call.
            xmlWrt.WriteStartElement(strPfx, "Emisor", strNspc)
            xmlWrt.WriteAttributeString("Rfc", modRfc)
            xmlWrt.WriteAttributeString("Nombre", mNomEmpXml)

            xmlWrt.WriteAttributeString("RegimenFiscal", mRegFisEmp)
            xmlWrt.WriteEndElement()

            xmlWrt.WriteStartElement(strPfx, "Receptor", strNspc)
            xmlWrt.WriteAttributeString("Rfc", mCliRfc)

            ' chkNomTim is mapped to intNomTim as 0 or 1. strNomEmpXml is seeded with mCliNom, and
            ' Asignar_NomEmpXml is called only when the box is unchecked, before the name is read
            ' back and right-trimmed.
            Select Case chkNomTim.Checked
                Case False
                    intNomTim = 0
                Case True
                    intNomTim = 1
            End Select

            strNombreEmpresa = mCliNom
            strNomEmpXml = mCliNom
            If intNomTim = 0 Then
                Call Asignar_NomEmpXml()
            End If
            mNomCliXml = strNomEmpXml.TrimEnd
            ' In the global-by-payments "dec93" case with mGlobal93PPD set, a period is appended
            ' to the receptor name. This is the same case that skipped InformacionGlobal above.
            If mbol5000 = True Then
                If mBolGlobalByPayments = True Then
                    If mGlobalMaxVariableName = "dec93" Then
                        If mGlobal93PPD = True Then
                            mNomCliXml = mNomCliXml & "."
                        End If
                    End If
                End If
            End If
            xmlWrt.WriteAttributeString("Nombre", mNomCliXml)  ''''''*******  Nombre de Cliente
            Try
                ' UsoCFDI is the first four characters of the selection, trimmed, e.g. "ABC Text"
                ' gives "ABC". Any failure reading the selection leaves it empty, and mbol5000
                ' then forces "S01".
                strUsoCfdi = Mid(cmbUsoCfdi.SelectedItem, 1, 4).Trim
            Catch ex As Exception
                strUsoCfdi = ""
            End Try

            If mbol5000 = True Then
                strUsoCfdi = "S01"
            End If
            '''MANDAR S01 Y NO LO QUE DEFINIO EL CLIENTE EN EL SISTEMA

            xmlWrt.WriteAttributeString("UsoCFDI", strUsoCfdi)  ''Uso del CFDI   

            ' With mbol5000, the module field mCliCp is overwritten with the issuer's postal code
            ' modCodPos, the same value written as LugarExpedicion. The change persists after this
            ' method returns.
            Select Case mbol5000
                Case True
                    mCliCp = modCodPos.Trim
            End Select
            xmlWrt.WriteAttributeString("DomicilioFiscalReceptor", mCliCp)
            ' mbol5000 always writes "616". Otherwise the regime is the first three characters of
            ' mRegFis.
            If mbol5000 = True Then
                xmlWrt.WriteAttributeString("RegimenFiscalReceptor", "616")
            Else
                xmlWrt.WriteAttributeString("RegimenFiscalReceptor", Mid(mRegFis, 1, 3))

            End If

            ' For the foreign generic RFC, NumRegIdTrib is written only when strTaxId is
            ' non-empty, and ResidenciaFiscal only when strPaiSat is also set. strTaxId is cleaned
            ' in place of spaces, hyphens, periods, commas and apostrophes, e.g. "12-345 678."
            ' becomes "12345678".
            If mCliRfc = "XEXX010101000" Then
                If strTaxId <> "" Then
                    Try
                        strTaxId = Replace(strTaxId, "  ", "")
                        strTaxId = Replace(strTaxId, " ", "")
                        strTaxId = Replace(strTaxId, "-", "")
                        strTaxId = Replace(strTaxId, ".", "")
                        strTaxId = Replace(strTaxId, ",", "")
                        strTaxId = Replace(strTaxId, "'", "")
                    Catch ex As Exception
                    End Try
                    xmlWrt.WriteAttributeString("NumRegIdTrib", strTaxId)
                    If strPaiSat <> "" Then
                        xmlWrt.WriteAttributeString("ResidenciaFiscal", strPaiSat)
                    End If
                End If
            End If


            xmlWrt.WriteEndElement()  ' Receptor

            xmlWrt.WriteStartElement(strPfx, "Conceptos", strNspc)
            '''
            Select Case cmbSistema.SelectedIndex
                Case 0
                    decTotIva = 0
                    decTotIvaG = 0
                    decTotal = 0
                    decTotalG = 0
                    decTotSub = 0
                    decTotDsc = 0
                    decTotSubG = 0
                Case Else
            End Select
            '''
            cnnBDCveSat.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDCveSat.Open()
            cnnBDUniSat.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDUniSat.Open()
            ' bolIvaCero starts false and is never cleared inside the loop, so any row that sets
            ' it keeps it set for the remaining rows and the invoice-level zero-rate Traslado. A
            ' zero decPiv defaults to 16.
            bolIvaCero = False
            If decPiv = 0 Then
                decPiv = 16
            End If

            ' Tickets.csv is deleted and reopened as file number 1 only when mbol5000 is set. A
            ' failed delete, such as a missing file, is ignored.
            If mbol5000 Then
                strArch = strPathDocs & "\" & "Tickets.csv"
                ChDir(strPathDocs)
                Try
                    Kill(strArch)
                Catch ex As Exception

                End Try
                FileOpen(1, strArch, OpenMode.Output)
            End If

            decExtBas0 = 0
            decExtBas8 = 0
            decExtBas16 = 0
            decSubTotX = 0
            decIvaTotX = 0
            decTotSubX = 0

            decTotBasNet = 0
            decTotIeps = 0

            mdecIeps = 0

            ' The FacCdx.csv path uses the first two characters of the current directory, the
            ' drive, e.g. "D:\app" gives "D:". Failures to delete or open the file are swallowed,
            ' and each later Print to file 2 is wrapped in its own Try.
            strTxt = Mid(CurDir(), 1, 2) & "\SierraDocs" & "\FacCdx.csv"
            Try
                Kill(strTxt)
            Catch ex As Exception

            End Try
            Try
                FileOpen(2, strTxt, OpenMode.Output)
            Catch ex As Exception

            End Try
            decTotIva8 = 0
            decTotIva16 = 0
            ' Under RESICO, mTotIsrRet is rebuilt as the sum of the rows' aIsrRet values inside
            ' the loop.
            If mResico = 1 Then
                mTotIsrRet = 0
            End If

            ' The discount share is rounded to two places with banker's rounding, e.g. 50 / 400 =
            ' 0.125 gives 0.12. A zero subtotal throws on Decimal division and is caught as 0.
            If mbol5000 = False Then
                Try
                    decPorDsc = mdecDsc / decSubtotal
                    decPorDsc = Math.Round(decPorDsc, 2)
                Catch ex As Exception
                    decPorDsc = 0
                End Try

            End If

            ' These per-invoice sums add the four-decimal strings actually printed in the Concepto
            ' elements. decAp holds importes, decAq discounts, decAo unit values, decAm 16% IVA,
            ' decAn 8% IVA, and decSumBas0/8/16, decSumBasIeps and decSumIeps the bases and IEPS.
            ' The summary Traslados and Total are later built from them.
            decAp = 0 '' suma de importes
            decAq = 0 '' suma de descuentos
            decAo = 0 '' suma de valores unitarios
            decSumIeps = 0
            decAs = 0
            decAn = 0
            decAm = 0
            decSumBas0 = 0
            decSumBas8 = 0
            decSumBas16 = 0
            decSumBasIeps = 0
            For intJ = 0 To davCardex.Count - 1
                ' Moving the grid cursor makes davCardex.Item(grdCardex.CurrentRowIndex) address
                ' row intJ. Writes later in the loop use intJ directly and hit the same row.
                grdCardex.CurrentRowIndex = intJ

                decIva8 = 0
                decIva16 = 0

                Try
                    strClave = davCardex.Item(grdCardex.CurrentRowIndex).Item("aClave")
                Catch ex As Exception
                    strClave = ""
                End Try
                ' Outside mbol5000, with mMulTkt "0", a key whose Val lies from 7000 to 8999 sets
                ' bolIvaCero, so the invoice gets a zero-rate Traslado.
                If mbol5000 = False Then
                    Try
                        If mMulTkt = "0" AndAlso (Val(strClave) >= "7000" And Val(strClave) <= "8999") Then
                            bolIvaCero = True
                        End If
                    Catch ex As Exception

                    End Try
                End If

                Try
                    strCveSat = davCardex.Item(grdCardex.CurrentRowIndex).Item("aCveSat")
                Catch ex As Exception
                    strCveSat = ""
                End Try

                Try
                    strDescripcion = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescripcion")
                Catch ex As Exception
                    strDescripcion = ""
                End Try
                ' Periods are stripped from the description, e.g. "CAJA 1.5 KG." becomes "CAJA 15
                ' KG".
                strDescripcion = strDescripcion.Replace(".", "")

                Try
                    decCan = davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad")
                Catch ex As Exception
                    decCan = 0
                End Try

                ' A missing or zero quantity is treated as 1, so Cantidad is never written as
                ' zero.
                If decCan = 0 Then
                    decCan = 1
                End If

                Try
                    strUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnidad")
                Catch ex As Exception
                    strUni = ""
                End Try

                Try
                    strUniSat = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUniSat")
                Catch ex As Exception
                    strUniSat = ""
                End Try

                Try
                    strCtaPred = davCardex.Item(grdCardex.CurrentRowIndex).Item("aCtaPred")
                Catch ex As Exception
                    strCtaPred = ""
                End Try

                Try
                    decUni = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnitario")
                Catch ex As Exception
                    decUni = 0
                End Try

                Try
                    decExt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension")
                Catch ex As Exception
                    decExt = 0
                End Try

                Try
                    strUuid = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUuid")
                Catch ex As Exception
                    strUuid = ""
                End Try

                Try
                    decBas16 = davCardex.Item(grdCardex.CurrentRowIndex).Item("aBas16")
                Catch ex As Exception
                    decBas16 = 0
                End Try

                Try
                    decBas8 = davCardex.Item(grdCardex.CurrentRowIndex).Item("aBas8")
                Catch ex As Exception
                    decBas8 = 0
                End Try

                Try
                    decBas0 = davCardex.Item(grdCardex.CurrentRowIndex).Item("aBas0")
                Catch ex As Exception
                    decBas0 = 0
                End Try
                Try
                    decBasIeps = davCardex.Item(grdCardex.CurrentRowIndex).Item("aBasIeps")
                Catch ex As Exception
                    decBasIeps = 0
                End Try

                ' Under RESICO, each row's stored ISR retention is added to mTotIsrRet. The
                ' per-concept Retencion below writes that same stored amount.
                If mResico = 1 Then
                    Try
                        decIsrRet = davCardex.Item(grdCardex.CurrentRowIndex).Item("aIsrRet")
                    Catch ex As Exception
                        decIsrRet = 0
                    End Try
                    mTotIsrRet = mTotIsrRet + decIsrRet
                End If

                ' Discount source on the stored-bases path: mMulTkt "1" reads aDescuento, and
                ' reads aIva unless IVA is included. Otherwise the discount is zero when position
                ' 31 of mVecRfc is "1". On the computed path the discount is read, and without IVA
                ' included the extension is rebuilt as unit × quantity, e.g. 12.50 × 3 = 37.50.
                If mbol5000 = True Or (mMulTkt = "1" And mUseBdPdvVentas = True) Then
                    If mMulTkt = "1" Then
                        Try
                            decDsc = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescuento")
                        Catch ex As Exception
                            decDsc = 0
                        End Try

                        If modIvaIncluido <> "1" Then   ''' 28-oct-2022 Actualiza Iva Incluido
                            Try
                                decIva = davCardex.Item(grdCardex.CurrentRowIndex).Item("aIva")
                            Catch ex As Exception
                                decIva = 0
                            End Try
                        End If
                    Else
                        If Mid(mVecRfc, 31, 1) = "1" Then
                            decDsc = 0
                        Else
                            Try
                                decDsc = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescuento")
                            Catch ex As Exception
                                decDsc = 0
                            End Try
                        End If
                    End If
                Else
                    Try
                        decDsc = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescuento")
                    Catch ex As Exception
                        decDsc = 0
                    End Try

                    If modIvaIncluido <> "1" Then
                        decUni = decUni
                        decExt = decUni * decCan
                    End If
                End If
                Select Case cmbSistema.SelectedIndex
                    Case 0
                        ' On the stored-bases path decIva ends as the row's aIva, or 0 if missing,
                        ' and IEPS, net discount and net base are read from the row as stored.
                        If mbol5000 = True Or (mMulTkt = "1" And mUseBdPdvVentas = True) Then
                            decIva = (decExt * decPiv) / 100
                            Try
                                decIva = davCardex.Item(grdCardex.CurrentRowIndex).Item("aIva")
                            Catch ex As Exception
                                decIva = 0
                            End Try

                            Try
                                decIeps = davCardex.Item(grdCardex.CurrentRowIndex).Item("aIepsNet")
                            Catch ex As Exception
                                decIeps = 0
                            End Try
                            Try
                                decDscNet = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDscNet")
                            Catch ex As Exception
                                decDscNet = 0
                            End Try
                            Try
                                decBasNet = davCardex.Item(grdCardex.CurrentRowIndex).Item("aBasNet")
                            Catch ex As Exception
                                decBasNet = 0
                            End Try

                        Else
                            ' Keys are compared as text here, so "7500" falls in the range, as do
                            ' shorter keys such as "75". Other keys get IVA on the discounted
                            ' extension, e.g. (100 − 10) × 16 / 100 = 14.4.
                            If strClave >= "7000" And strClave <= "8999" Then
                                decIva = 0
                            Else
                                decIva = ((decExt - decDsc) * decPiv) / 100
                            End If
                        End If

                        ' Per-rate IVA is each stored base times its rate, rounded to four places
                        ' away from zero, e.g. a 16% base of 123.45 gives 19.752. Net bases are
                        ' summed only for rows that carry IEPS.
                        If (mbol5000 = True Or (mMulTkt = "1" And mUseBdPdvVentas = True)) Then   ''' 11-ene-2023
                            decExtBas16 = decExtBas16 + decBas16
                            decExtBas8 = decExtBas8 + decBas8
                            decExtBas0 = decExtBas0 + decBas0
                            decIva16 = decIva16 + Math.Round(decBas16 * 0.16, 4, MidpointRounding.AwayFromZero)
                            decIva8 = decIva8 + Math.Round(decBas8 * 0.08, 4, MidpointRounding.AwayFromZero)
                            decTotIva16 = decTotIva16 + Math.Round(decBas16 * 0.16, 4, MidpointRounding.AwayFromZero)
                            decTotIva8 = decTotIva8 + Math.Round(decBas8 * 0.08, 4, MidpointRounding.AwayFromZero)
                            decTotIeps = decTotIeps + decIeps
                            If decIeps > 0 Then
                                decTotBasNet = decTotBasNet + decBasNet
                            End If
                            ' With IVA included, the row is rebuilt from its bases: bases 10 + 0 +
                            ' 100 with discount 5 give extension 110, then ValorUnitario and
                            ' Importe 115 and IVA 16. These values are written back into the row
                            ' and re-read when the Traslados are built. Unit value equals the
                            ' whole extension regardless of quantity.
                            If modIvaIncluido = "1" Then
                                decExt = decBas0 + decBas8 + decBas16
                                decUni = decExt
                                decIva = decIva8 + decIva16
                                decUni = decUni + decDsc
                                decExt = decUni
                                davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnitario") = decUni
                                davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension") = decExt
                                davCardex.Item(grdCardex.CurrentRowIndex).Item("aIva") = decIva

                            End If
                            decIva = Math.Round(decIva, 4, MidpointRounding.AwayFromZero)
                            decTotIva = decTotIva + decIva
                            decTotal = decTotal + decExt - decDsc + decIva + decIeps
                            decTotSub = decTotSub + decExt
                            decTotDsc = decTotDsc + decDsc
                        Else
                            ' On the computed path the extension is rounded to four places. Rows
                            ' with IVA add extension minus discount to the 16% base, and zero-IVA
                            ' rows add the full extension to the 0% base.
                            decExt = Math.Round(decExt, 4, MidpointRounding.AwayFromZero)
                            If decIva > 0 Then
                                decExtBas16 = decExtBas16 + decExt - decDsc
                            Else
                                decExtBas0 = decExtBas0 + decExt
                            End If
                            decIva = Math.Round(decIva, 4, MidpointRounding.AwayFromZero)
                            decTotIva = decTotIva + decIva

                            decTotal = decTotal + decExt + decIva - decDsc
                            decTotSub = decTotSub + decExt
                            decTotDsc = decTotDsc + decDsc
                        End If
                    Case Else

                End Select
                ' Without IVA included, any row with a positive extension and zero IVA sets
                ' bolIvaCero.
                If modIvaIncluido <> "1" Then
                    If decIva = 0 Then
                        If decExt > 0 Then
                            bolIvaCero = True
                        End If
                    End If
                End If
                ' For indexes 1 to 4, once bolIvaCero is set each row's extension goes to the 0%
                ' base. Otherwise IVA is recomputed on the full extension with no discount, e.g.
                ' 200 × 16 / 100 = 32.
                Select Case cmbSistema.SelectedIndex
                    Case 1, 2, 3, 4
                        If bolIvaCero = True Then
                            decExtBas0 = decExtBas0 + decExt

                        Else '''''''''''''' tasas

                            decIva = (decExt * decPiv / 100)
                            decIva = Math.Round(decIva, 4, MidpointRounding.AwayFromZero)

                        End If
                    Case Else
                End Select

                xmlWrt.WriteStartElement(strPfx, "Concepto", strNspc)

                xmlWrt.WriteAttributeString("ClaveProdServ", strCveSat)

                xmlWrt.WriteAttributeString("NoIdentificacion", strClave)
                ' Cantidad is printed with four decimals. Unidad is omitted for mbol5000, and
                ' ClaveUnidad is always written.
                xmlWrt.WriteAttributeString("Cantidad", Format(decCan, "##0.0000").ToString)
                xmlWrt.WriteAttributeString("ClaveUnidad", strUniSat)
                If mbol5000 = False Then
                    xmlWrt.WriteAttributeString("Unidad", strUni)
                End If

                xmlWrt.WriteAttributeString("Descripcion", strDescripcion)

                ' ValorUnitario, Importe and Descuento use four decimals, and Descuento appears
                ' only when positive. The sums below add these exact strings, so a value of
                ' 10.00004 counts as 10.0000 in the totals.
                strImporte = decUni.ToString("0.0000")   '''''40  debe ser el precio unitario
                strImporte2 = decExt.ToString("0.0000")
                strDsc = decDsc.ToString("0.0000")
                xmlWrt.WriteAttributeString("ValorUnitario", strImporte)  ''''40 precio unitario
                xmlWrt.WriteAttributeString("Importe", strImporte2)
                If decDsc > 0 Then
                    xmlWrt.WriteAttributeString("Descuento", strDsc)
                End If

                decAo = decAo + CDec(strImporte)  ''''40 suma de valorUnitario
                decAp = decAp + CDec(strImporte2)  '' suma de importes
                decAq = decAq + CDec(strDsc)

                xmlWrt.WriteAttributeString("ObjetoImp", "02")

                ' A zero-extension row clears decIvaG and decBase16 so its summary texts and trace
                ' line do not carry the previous row's values.
                If decExt = 0 Then
                    decIvaG = 0
                    decBase16 = 0
                End If

                ' Only positive extensions get an Impuestos block. Zero or negative rows are
                ' written with ObjetoImp "02" but no taxes.
                If decExt > 0 Then
                    xmlWrt.WriteStartElement(strPfx, "Impuestos", strNspc)

                    xmlWrt.WriteStartElement(strPfx, "Traslados", strNspc)

                    ' The "0.00" defaults are what Tickets.csv shows for a rate the row does not
                    ' use, e.g. a row with only an 8% base prints its key, "0.00", the 8% base
                    ' string, "0.00", then the IVA.
                    strImp0 = New String("0.00")
                    strImp8 = New String("0.00")
                    strImp16 = New String("0.00")
                    strBaseIeps = New String("0.00")
                    strImpuestoIva = New String("0.00")
                    strCalculoIva = New String("0.00")
                    strImporteIva = New String("0.00")
                    strImporteIepsRest = New String("0.00")

                    If mbol5000 = True Or (mMulTkt = "1" And mUseBdPdvVentas = True) Then
                        Try
                            ' The extension and IVA are re-read from the row, which picks up the
                            ' values rewritten above for IVA-included rows. decIvaG takes the 16%
                            ' amount when that base is positive, otherwise the 8% amount.
                            decExt = davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension")
                        Catch ex As Exception
                            decExt = 0
                        End Try

                        Try
                            decIvaG = davCardex.Item(grdCardex.CurrentRowIndex).Item("aIva")
                        Catch ex As Exception
                            decIvaG = 0
                        End Try

                        decIva16g = Math.Round(decBas16 * 0.16, 4, MidpointRounding.AwayFromZero)
                        decIva8g = Math.Round(decBas8 * 0.08, 4, MidpointRounding.AwayFromZero)
                        If decBas16 > 0 Then
                            decIvaG = decIva16g
                        ElseIf decBas8 > 0 Then
                            decIvaG = decIva8g
                        End If
                        ' A zero modDecPorIva defaults to 16. It is the rate used in the
                        ' recomputation below and in the summary Traslado's TasaOCuota.
                        If modDecPorIva = 0 Then
                            modDecPorIva = 16
                        End If

                        ' With IVA included the whole stored extension is the 16% base. When
                        ' positions 47 and 53 of mVecRfc are both "1", decBase16 takes the row's
                        ' stored 16% base.
                        If modIvaIncluido = "1" Then
                            decBase16 = decExt
                        Else
                            If Mid(mVecRfc, 47, 1) = "1" Then
                                If Mid(mVecRfc, 53, 1) = "1" Then
                                    ''decSubTotX esta calculado arriba
                                    decBase16 = decBas16
                                Else
                                    decBase16 = decExt
                                End If
                            Else
                                decBase16 = decExt

                                ' Here the IVA is recomputed on the whole extension at
                                ' modDecPorIva, e.g. 250 × 16 / 100 = 40, replacing the
                                ' rate-specific value chosen above.
                                decIvaG = Math.Round(decBase16 * (modDecPorIva / 100), 4, MidpointRounding.AwayFromZero)
                            End If
                        End If
                        If modIvaIncluido <> "1" Then   ''' 1 jul-2022
                            If decIvaG = 0 Then
                                bolIvaCero = True
                            End If
                        End If

                        ' The G totals add the extension and both rate amounts. decBase0 is
                        ' whatever part of the extension is not in the 16% base, e.g. extension
                        ' 116.40 with base 100 gives 16.40.
                        decTotIvaG = decTotIvaG + decIva8g + decIva16g
                        decTotSubG = decTotSubG + decExt
                        decTotalG = decTotalG + decExt + decIva8g + decIva16g
                        decBase0 = (decExt - decBase16)


                        ' Residues under 1 beside a real 16% base are dropped, e.g. extension
                        ' 100.40 with base 100.00 gives 0.40, set to 0. Negative residues are
                        ' dropped the same way.
                        If decBase16 >= 1 Then
                            If decBase0 < 1 Then
                                decBase0 = 0
                            End If
                        End If

                        ' Each rate with a positive stored base gets its own Traslado, and the
                        ' base and amount strings are summed exactly as printed. The 0% Traslado
                        ' always shows Importe 0 and sets bolIvaCero.
                        If decBas16 > 0 Then
                            strImp16 = decBas16.ToString("0.0000")
                            decSumBas16 = decSumBas16 + CDec(strImp16)
                            strImporteIva = decIva16g.ToString("0.0000")
                            decAm = decAm + CDec(strImporteIva)
                            xmlWrt.WriteStartElement(strPfx, "Traslado", strNspc)
                            xmlWrt.WriteAttributeString("Base", strImp16)
                            xmlWrt.WriteAttributeString("Impuesto", "002")
                            xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                            xmlWrt.WriteAttributeString("TasaOCuota", Format(0.16, "0.000000").ToString)
                            xmlWrt.WriteAttributeString("Importe", strImporteIva)
                            xmlWrt.WriteEndElement()
                        End If

                        If decBas8 > 0 Then
                            strImp8 = decBas8.ToString("0.0000")
                            decSumBas8 = decSumBas8 + CDec(strImp8)
                            strCalculoIva = decIva8g.ToString("0.0000")
                            decAn = decAn + CDec(strCalculoIva)
                            xmlWrt.WriteStartElement(strPfx, "Traslado", strNspc)
                            xmlWrt.WriteAttributeString("Base", strImp8)
                            xmlWrt.WriteAttributeString("Impuesto", "002")
                            xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                            xmlWrt.WriteAttributeString("TasaOCuota", Format(0.08, "0.000000").ToString)
                            xmlWrt.WriteAttributeString("Importe", strCalculoIva)
                            xmlWrt.WriteEndElement()
                        End If

                        If decBas0 > 0 Then
                            strImp0 = decBas0.ToString("0.0000")
                            decSumBas0 = decSumBas0 + CDec(strImp0)
                            decAs = 0
                            bolIvaCero = True
                            xmlWrt.WriteStartElement(strPfx, "Traslado", strNspc)
                            xmlWrt.WriteAttributeString("Base", strImp0)
                            xmlWrt.WriteAttributeString("Impuesto", "002")
                            xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                            xmlWrt.WriteAttributeString("TasaOCuota", Format(0, "0.000000").ToString)
                            xmlWrt.WriteAttributeString("Importe", Format(0, "##0.0000").ToString)
                            xmlWrt.WriteEndElement()
                        End If

                        ' The tax code 003 Traslado uses the row's aBasIeps as base and its stored
                        ' aIepsNet as the amount, at a fixed printed rate of 0.08. The amount is
                        ' not recomputed from base × rate.
                        If decIeps > 0 Then
                            strBaseIeps = decBasIeps.ToString("0.0000")
                            decSumBasIeps = decSumBasIeps + CDec(strBaseIeps)
                            strImporteIepsRest = decIeps.ToString("0.0000")
                            decSumIeps = decSumIeps + CDec(strImporteIepsRest)
                            xmlWrt.WriteStartElement(strPfx, "Traslado", strNspc)
                            xmlWrt.WriteAttributeString("Base", strBaseIeps)
                            xmlWrt.WriteAttributeString("Impuesto", "003")
                            xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                            xmlWrt.WriteAttributeString("TasaOCuota", Format(0.08, "0.000000").ToString)
                            xmlWrt.WriteAttributeString("Importe", strImporteIepsRest)
                            xmlWrt.WriteEndElement()

                        End If

                        ' Reached only with mbol5000 set, since the other case of the enclosing
                        ' condition is excluded here, so file number 1 (Tickets.csv) is open. Each
                        ' record is the key, then the 16%, 8% and 0% base strings, then the summed
                        ' IVA, separated by commas.
                        If (mMulTkt = "1" And mUseBdPdvVentas = True) Then
                        Else
                            Try
                                Print(1, strClave & "," & strImp16 & "," & strImp8 & "," & strImp0 & "," & CDec(decIva8g + decIva16g))
                                PrintLine(1)
                            Catch ex As Exception
                                ' A failed write to Tickets.csv never stops the invoice. With mMet
                                ' 0 the message is only shown; otherwise it is also saved through
                                ' strMsgTim and Grabar_ErrLog.
                                Select Case mMet
                                    Case 0
                                        Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Case Else
                                        strMsgTim = ex.Message.ToString
                                        Call Grabar_ErrLog()
                                        Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End Select
                            End Try
                        End If
                    Else
                        ' On the computed path, each concept gets one Traslado on extension minus
                        ' discount. Index 5 marks it Exento with no rate or amount. Otherwise the
                        ' rate is 0 for keys from 7000 to 8999 or zero IVA, else decPiv / 100,
                        ' e.g. 16 gives "0.160000".
                        xmlWrt.WriteStartElement(strPfx, "Traslado", strNspc)
                        xmlWrt.WriteAttributeString("Base", (decExt - decDsc).ToString("##0.0000"))

                        xmlWrt.WriteAttributeString("Impuesto", "002")

                        Select Case cmbSistema.SelectedIndex
                            Case 5
                                xmlWrt.WriteAttributeString("TipoFactor", "Exento")
                            Case Else
                                xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                                Select Case True
                                    Case strClave >= "7000" And strClave <= "8999"
                                        xmlWrt.WriteAttributeString("TasaOCuota", Format(0, "0.000000").ToString)
                                    Case decIva = 0
                                        xmlWrt.WriteAttributeString("TasaOCuota", Format(0, "0.000000").ToString)
                                    Case Else
                                        xmlWrt.WriteAttributeString("TasaOCuota", Format(decPiv / 100, "0.000000").ToString)
                                End Select
                                xmlWrt.WriteAttributeString("Importe", Format(decIva, "##0.0000").ToString)

                        End Select
                        xmlWrt.WriteEndElement()  ' Traslado

                    End If

                    xmlWrt.WriteEndElement()   '''' Traslados

                    Select Case cmbSistema.SelectedIndex
                        Case 0
                            ' The RESICO ISR rate is moddecIsrResico / 100 rounded to six places,
                            ' e.g. 1.25 gives 0.012500. The Importe is the row's stored retention,
                            ' not base × rate.
                            If mResico = 1 Then
                                If decIsrRet > 0 Then
                                    xmlWrt.WriteStartElement(strPfx, "Retenciones", strNspc)
                                    decPisr = moddecIsrResico / 100
                                    decPisr = Math.Round(decPisr, 6, MidpointRounding.AwayFromZero)
                                    xmlWrt.WriteStartElement(strPfx, "Retencion", strNspc)
                                    xmlWrt.WriteAttributeString("Base", Format(decExt, "##0.0000").ToString)
                                    xmlWrt.WriteAttributeString("Impuesto", "001")
                                    xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                                    xmlWrt.WriteAttributeString("TasaOCuota", decPisr.ToString("#0.000000"))
                                    xmlWrt.WriteAttributeString("Importe", decIsrRet.ToString("##0.0000"))
                                    xmlWrt.WriteEndElement() '' Retencion
                                    xmlWrt.WriteEndElement()
                                End If
                            Else

                            End If
                        Case 1, 2

                            ' Each concept withholds on its own extension at the invoice's rates,
                            ' so the concepts add up to the invoice-level retained amounts.
                            If mTotIsrRet = 0 And mTotIvaRet = 0 Then
                            Else
                                xmlWrt.WriteStartElement(strPfx, "Retenciones", strNspc)
                                ' Worked rates: moddecIsrRet 10 gives 0.100000, so an extension of
                                ' 1000 withholds 100.0000. decPiv 16 with moddecIvaRet 0.5 gives
                                ' 0.16 × 0.5 = 0.080000, withholding 80.0000.
                                decPisr = moddecIsrRet / 100
                                decPiva = (decPiv / 100) * moddecIvaRet
                                decPisr = Math.Round(decPisr, 6, MidpointRounding.AwayFromZero)
                                decPiva = Math.Round(decPiva, 6, MidpointRounding.AwayFromZero)
                                If mTotIsrRet > 0 Then
                                    xmlWrt.WriteStartElement(strPfx, "Retencion", strNspc)
                                    xmlWrt.WriteAttributeString("Base", Format(decExt, "##0.0000").ToString)
                                    xmlWrt.WriteAttributeString("Impuesto", "001")
                                    xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                                    xmlWrt.WriteAttributeString("TasaOCuota", decPisr.ToString("#0.000000"))
                                    xmlWrt.WriteAttributeString("Importe", (decExt * decPisr).ToString("##0.0000"))
                                    xmlWrt.WriteEndElement() '' Retencion
                                End If
                                If mTotIvaRet > 0 Then
                                    xmlWrt.WriteStartElement(strPfx, "Retencion", strNspc)
                                    xmlWrt.WriteAttributeString("Base", Format(decExt, "##0.0000").ToString)
                                    xmlWrt.WriteAttributeString("Impuesto", "002")
                                    xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                                    xmlWrt.WriteAttributeString("TasaOCuota", decPiva.ToString("#0.000000"))
                                    xmlWrt.WriteAttributeString("Importe", (decExt * decPiva).ToString("##0.0000"))
                                    xmlWrt.WriteEndElement() '' Retencion
                                End If

                                xmlWrt.WriteEndElement()  ''' Retenciones 20-sep-2022
                            End If
                        Case 4
                            ' For index 4 the IVA Retencion uses extension minus discount, the
                            ' rate decPiv / 100, and decIva as its amount. These are the same
                            ' figures as the transferred tax.
                            xmlWrt.WriteStartElement(strPfx, "Retenciones", strNspc)
                            decPisr = moddecIsrRet / 100
                            decPiva = (decPiv / 100) * moddecIvaRet
                            decPisr = Math.Round(decPisr, 6, MidpointRounding.AwayFromZero)
                            decPiva = Math.Round(decPiva, 6, MidpointRounding.AwayFromZero)
                            If mTotIvaRet > 0 Then
                                xmlWrt.WriteStartElement(strPfx, "Retencion", strNspc)
                                xmlWrt.WriteAttributeString("Base", (decExt - decDsc).ToString("##0.0000"))
                                xmlWrt.WriteAttributeString("Impuesto", "002")
                                xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                                xmlWrt.WriteAttributeString("TasaOCuota", (decPiv / 100).ToString("#0.000000"))
                                xmlWrt.WriteAttributeString("Importe", Format(decIva, "##0.0000").ToString)
                                xmlWrt.WriteEndElement() '' Retencion
                            End If
                            xmlWrt.WriteEndElement() '' Retenciones
                        Case Else

                    End Select
                    xmlWrt.WriteEndElement() '' cierra impuestos
                End If

                ' CuentaPredial is added only outside mbol5000, and only for rows with a non-empty
                ' aCtaPred.
                If mbol5000 = False Then ''' Invierte 31-oct-2023
                    If strCtaPred <> "" Then
                        xmlWrt.WriteStartElement(strPfx, "CuentaPredial", strNspc)
                        xmlWrt.WriteAttributeString("Numero", strCtaPred)
                        xmlWrt.WriteEndElement()
                    End If
                End If

                xmlWrt.WriteEndElement() '' termina los conceptos
                '''*******************************   

                Call Leer_CveSat()
                ' The row's display texts join each code with strDesc as it stands right after
                ' Leer_CveSat and Leer_UniSat return.
                davCardex.Item(intJ).Item("aDesCveSat") = "Clave producto: " & strCveSat & "  " & strDesc

                Call Leer_UniSat()
                davCardex.Item(intJ).Item("aDesUniSat") = "Clave unidad: " & strUniSat & "  " & strDesc & "     ObjetoImp: 02"  '''3-sep-2022 invierte valor 1 a 02

                ' For mbol5000, the displayed base is the 16% base, or the remaining 0% base when
                ' there is none, e.g. base16 0 and base0 37.50 with no discount show "Base:
                ' 37.50".
                If mbol5000 = True Then  '''' el orden de  3 cadenas es importante que se respete 
                    If decBase16 = 0 Then
                        decExt = decBase0
                    Else
                        decExt = decBase16
                    End If
                End If
                davCardex.Item(intJ).Item("aTraslados") = "Impuestos Trasladados:"
                davCardex.Item(intJ).Item("aBase") = "Base: " & Format(decExt - decDsc, "##0.00").ToString
                Select Case cmbSistema.SelectedIndex
                    Case 5
                        davCardex.Item(intJ).Item("aTipoFactor") = "Tipo de factor: Exento"
                    Case Else
                        davCardex.Item(intJ).Item("aTipoFactor") = "Tipo de factor:  Tasa"
                End Select
                If decDsc > 0 Then
                    davCardex.Item(intJ).Item("aDescuento") = "Descuento: " & Format(decDsc, "##0.00").ToString
                    ' aDsc2 holds the discount rounded to two places away from zero, e.g. 2.345
                    ' becomes 2.35. Rows without a discount get 0 and an empty label.
                    decDscY = Math.Round(decDsc, 2, MidpointRounding.AwayFromZero)
                    davCardex.Item(intJ).Item("aDsc2") = decDscY
                Else
                    davCardex.Item(intJ).Item("aDescuento") = ""
                    davCardex.Item(intJ).Item("aDsc2") = 0
                End If
                Select Case cmbSistema.SelectedIndex
                    Case 1, 2
                        ' For indexes 1 and 2, the retention columns receive the invoice-wide
                        ' mTotIsrRet and mTotIvaRet, not per-row amounts, plus the rates from the
                        ' last Retenciones calculation.
                        If mTotIsrRet = 0 And mTotIvaRet = 0 Then
                            davCardex.Item(intJ).Item("aTasaOCuota") = Format(decPiv / 100, "0.000000").ToString
                            davCardex.Item(intJ).Item("aImpuesto") = "002  IVA"
                            davCardex.Item(intJ).Item("aImporte") = Format(decIva, "##0.00").ToString
                            davCardex.Item(intJ).Item("aIsrTasaCuota") = 0
                            davCardex.Item(intJ).Item("aIvaTasaCuota") = 0
                            davCardex.Item(intJ).Item("aIsrRet") = 0
                            davCardex.Item(intJ).Item("aIvaRet") = 0
                        Else
                            davCardex.Item(intJ).Item("aTasaOCuota") = Format(decPiv / 100, "0.000000").ToString
                            davCardex.Item(intJ).Item("aImpuesto") = "002  IVA"
                            davCardex.Item(intJ).Item("aImporte") = Format(decIva, "##0.00").ToString
                            davCardex.Item(intJ).Item("aIsrTasaCuota") = decPisr
                            davCardex.Item(intJ).Item("aIvaTasaCuota") = decPiva
                            davCardex.Item(intJ).Item("aIsrRet") = mTotIsrRet
                            davCardex.Item(intJ).Item("aIvaRet") = mTotIvaRet
                        End If
                    Case 3
                        davCardex.Item(intJ).Item("aTasaOCuota") = Format(decPiv / 100, "0.000000").ToString
                        davCardex.Item(intJ).Item("aImpuesto") = "002  IVA"
                        davCardex.Item(intJ).Item("aImporte") = Format(decIva, "##0.00").ToString
                        davCardex.Item(intJ).Item("aIsrTasaCuota") = 0
                        ' aIvaTasaCuota carries mdecIsh as a fraction, e.g. 3 gives "0.030000".
                        davCardex.Item(intJ).Item("aIvaTasaCuota") = Format((mdecIsh) / 100, "##0.000000").ToString
                        davCardex.Item(intJ).Item("aIsrRet") = 0
                        davCardex.Item(intJ).Item("aIvaRet") = mTotIvaRet
                    Case 4
                        davCardex.Item(intJ).Item("aTasaOCuota") = Format(decPiv / 100, "0.000000").ToString
                        davCardex.Item(intJ).Item("aImpuesto") = "002  IVA"
                        davCardex.Item(intJ).Item("aImporte") = Format(decIva, "##0.00").ToString

                    Case Else
                        Select Case cmbSistema.SelectedIndex
                            Case 5
                                davCardex.Item(intJ).Item("aTasaOCuota") = "Tasa/Cuota:  "
                                davCardex.Item(intJ).Item("aImporte") = "Importe:  "
                            Case Else
                                If strClave >= "7000" And strClave <= "8999" Then
                                    davCardex.Item(intJ).Item("aTasaOCuota") = "Tasa/Cuota:  " & Format(0, "0.000000").ToString
                                Else
                                    If mbol5000 = True Or (mMulTkt = "1" And mUseBdPdvVentas = True) Then   ''' 11-ene-2023
                                        If decBase16 = 0 Then
                                            davCardex.Item(intJ).Item("aTasaOCuota") = "Tasa/Cuota:  " & Format(0, "0.000000").ToString
                                        Else
                                            davCardex.Item(intJ).Item("aTasaOCuota") = "Tasa/Cuota:  " & Format(decPiv / 100, "0.000000").ToString
                                        End If
                                    Else
                                        ' On the computed path the unit text is cut to 30
                                        ' characters, and aDesUniSat is rewritten with the
                                        ' shortened text.
                                        If Len(strDesc) > 30 Then
                                            strDesc = Mid(strDesc, 1, 30)
                                        End If
                                        davCardex.Item(intJ).Item("aTasaOCuota") = "Tasa/Cuota:  " & Format(decPiv / 100, "0.000000").ToString
                                        davCardex.Item(intJ).Item("aDesUniSat") = "Clave unidad: " & strUniSat & "  " & strDesc & "     ObjetoImp: 02"    '''3-sep-2022 invierte valor 1 a 02
                                    End If
                                End If
                                davCardex.Item(intJ).Item("aImpuesto") = "Impuesto:  002  IVA"
                                If mbol5000 = True Or (mMulTkt = "1" And mUseBdPdvVentas = True) Then   ''' 11-ene-2023
                                    ' On the stored-bases path, the displayed Importe is the
                                    ' rate-specific decIvaG rather than decIva.
                                    decIva = decIvaG
                                End If
                                davCardex.Item(intJ).Item("aImporte") = "Importe:  " & Format(decIva, "##0.00").ToString
                        End Select
                End Select
                ' For credit notes the UUID is appended to the row's description after four spaces
                ' and stored back. A failed store clears the description instead.
                If mBolNotaDeCredito = True Then
                    strDescripcion = strDescripcion & "    " & strUuid
                    Try
                        davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescripcion") = strDescripcion
                    Catch ex As Exception
                        davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescripcion") = ""
                    End Try
                End If

                ' Each FacCdx.csv record is key, 16% base and IVA, separated by commas. Print
                ' writes no line end, so PrintLine closes the record.
                strLinea = ""
                strLinea = strLinea + strClave
                strLinea = strLinea + "," + decBase16.ToString
                strLinea = strLinea + "," + decIvaG.ToString
                Try
                    Print(2, strLinea)
                Catch ex As Exception

                End Try
                Try
                    Print(2, "")
                Catch ex As Exception

                End Try
                Try
                    PrintLine(2)
                Catch ex As Exception

                End Try

                ' decIvaTotX collects both rates' amounts and becomes the invoice IVA for index 0
                ' on the stored-bases path.
                decSubTotX = decSubTotX + decBase16 + decBase8 + decBase0
                decIvaTotX = decIvaTotX + decIva16g + decIva8g

            Next intJ
            ' Files and connections are closed after the loop. The Catch block closes them too if
            ' any step fails.
            FileClose(2)
            If mbol5000 = True Then
                FileClose(1)
            End If
            cnnBDCveSat.Close()
            cnnBDCveSat.Dispose()
            cnnBDUniSat.Close()
            cnnBDUniSat.Dispose()

            xmlWrt.WriteEndElement() '' Conceptos
            '''
            If mbol5000 = True Or (mMulTkt = "1" And mUseBdPdvVentas = True) Then
                decTotIva = decTotIva8 + decTotIva16
                decExt = decTotSubG
            End If
            ' Index 5 gets no invoice-level Impuestos. For every other index, the closing calls
            ' for the Comprobante and the document sit inside the Case Else.
            Select Case cmbSistema.SelectedIndex
                Case 5  ''' Exento
                Case Else
                    xmlWrt.WriteStartElement(strPfx, "Impuestos", strNspc)

                    Dim decSum As Decimal
                    If mbol5000 = True Or (mMulTkt = "1" And mUseBdPdvVentas = True) Then
                        ' Each group is rounded to two places before adding, matching the per-rate
                        ' summary Traslados, e.g. 4.0049 + 19.752 + 3.3333 gives 4.00 + 19.75 +
                        ' 3.33 = 27.08.
                        decSum = Math.Round(decAs, 2, MidpointRounding.AwayFromZero) + Math.Round(decAn, 2, MidpointRounding.AwayFromZero) + Math.Round(decAm, 2, MidpointRounding.AwayFromZero) + Math.Round(decSumIeps, 2, MidpointRounding.AwayFromZero)
                        xmlWrt.WriteAttributeString("TotalImpuestosTrasladados", decSum)
                    Else
                        Select Case cmbSistema.SelectedIndex
                            Case 4
                                ' Index 4 reports mTotIvaRet plus IEPS as transferred tax. Other
                                ' computed-path indexes use decTotIva plus IEPS.
                                xmlWrt.WriteAttributeString("TotalImpuestosTrasladados", (mTotIvaRet + decTotIeps).ToString("##0.00"))
                            Case Else
                                xmlWrt.WriteAttributeString("TotalImpuestosTrasladados", (decTotIva + decTotIeps).ToString("##0.00"))
                        End Select


                    End If

                    ' Retention totals appear only when some retention exists.
                    ' TotalImpuestosRetenidos is their sum, and each nonzero kind gets its own
                    ' Retencion.
                    Select Case cmbSistema.SelectedIndex
                        Case 0, 1, 2
                            If mTotIsrRet = 0 And mTotIvaRet = 0 Then
                            Else
                                xmlWrt.WriteAttributeString("TotalImpuestosRetenidos", (mTotIsrRet + mTotIvaRet).ToString("##0.00"))
                                xmlWrt.WriteStartElement(strPfx, "Retenciones", strNspc)
                                If mTotIsrRet > 0 Then
                                    xmlWrt.WriteStartElement(strPfx, "Retencion", strNspc)
                                    xmlWrt.WriteAttributeString("Impuesto", "001")
                                    xmlWrt.WriteAttributeString("Importe", Format(mTotIsrRet, "##0.00").ToString)
                                    xmlWrt.WriteEndElement()
                                End If
                                If mTotIvaRet > 0 Then
                                    xmlWrt.WriteStartElement(strPfx, "Retencion", strNspc)
                                    xmlWrt.WriteAttributeString("Impuesto", "002")
                                    xmlWrt.WriteAttributeString("Importe", Format(mTotIvaRet, "##0.00").ToString)
                                    xmlWrt.WriteEndElement()
                                End If
                                xmlWrt.WriteEndElement() ' Retenciones
                            End If
                        Case 4
                            If mTotIvaRet = 0 Then
                            Else
                                xmlWrt.WriteAttributeString("TotalImpuestosRetenidos", (mTotIvaRet).ToString("##0.00"))
                                xmlWrt.WriteStartElement(strPfx, "Retenciones", strNspc)
                                If mTotIvaRet > 0 Then
                                    xmlWrt.WriteStartElement(strPfx, "Retencion", strNspc)
                                    xmlWrt.WriteAttributeString("Impuesto", "002")
                                    xmlWrt.WriteAttributeString("Importe", Format(mTotIvaRet, "##0.00").ToString)
                                    xmlWrt.WriteEndElement()
                                End If
                                xmlWrt.WriteEndElement() ' Retenciones
                            End If
                        Case Else
                    End Select

                    xmlWrt.WriteStartElement(strPfx, "Traslados", strNspc)
                    If mbol5000 = True Or (mMulTkt = "1" And mUseBdPdvVentas = True) Then


                    Else
                        ' On the computed path the summary base is decSubtotal for indexes 1 to 4,
                        ' otherwise the accumulated 16% base. A zero-rate Traslado is added
                        ' whenever bolIvaCero was set.
                        Select Case cmbSistema.SelectedIndex
                            Case 1, 2, 3, 4
                                decExt = decSubtotal
                            Case Else
                                decExt = decExtBas16
                        End Select


                        Select Case cmbSistema.SelectedIndex
                            Case 4
                                If mTotIvaRet = 0 Then
                                Else
                                    xmlWrt.WriteStartElement(strPfx, "Traslado", strNspc)
                                    xmlWrt.WriteAttributeString("Base", decExt.ToString("##0.00"))
                                    xmlWrt.WriteAttributeString("Impuesto", "002")
                                    xmlWrt.WriteAttributeString("Importe", mTotIvaRet.ToString("##0.00"))
                                    xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                                    xmlWrt.WriteAttributeString("TasaOCuota", Format(modDecPorIva / 100, "0.000000").ToString)
                                    xmlWrt.WriteEndElement() '' Traslado
                                End If
                            Case Else
                                If decTotIva > 0 Then
                                    xmlWrt.WriteStartElement(strPfx, "Traslado", strNspc)
                                    xmlWrt.WriteAttributeString("Base", decExt.ToString("##0.00")) '' debe ser precisión 2
                                    xmlWrt.WriteAttributeString("Impuesto", "002")
                                    xmlWrt.WriteAttributeString("Importe", decTotIva.ToString("##0.00"))
                                    xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                                    xmlWrt.WriteAttributeString("TasaOCuota", Format(modDecPorIva / 100, "0.000000").ToString)
                                    xmlWrt.WriteEndElement() '' Traslado
                                End If
                                If bolIvaCero Then
                                    xmlWrt.WriteStartElement(strPfx, "Traslado", strNspc)
                                    xmlWrt.WriteAttributeString("Base", decExtBas0.ToString("##0.00")) '' debe ser precisión 2
                                    xmlWrt.WriteAttributeString("Impuesto", "002")
                                    xmlWrt.WriteAttributeString("Importe", 0.ToString("##0.00"))
                                    xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                                    xmlWrt.WriteAttributeString("TasaOCuota", Format(0 / 100, "0.000000").ToString)
                                    xmlWrt.WriteEndElement()
                                End If

                        End Select
                    End If
                    If mbol5000 = True Or (mMulTkt = "1" And mUseBdPdvVentas = True) Then   ''' 11-ene-2023
                        ' The per-rate summaries use the sums of the printed concept strings, so
                        ' each one matches the sum of its concept Traslados. A rate appears only
                        ' if its unrounded IVA total is positive.
                        If decTotIva > 0 Then
                            If decTotIva8 > 0 Then
                                xmlWrt.WriteStartElement(strPfx, "Traslado", strNspc)
                                xmlWrt.WriteAttributeString("Base", decSumBas8.ToString("##0.00"))
                                xmlWrt.WriteAttributeString("Impuesto", "002")
                                xmlWrt.WriteAttributeString("Importe", decAn.ToString("##0.00"))
                                xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                                xmlWrt.WriteAttributeString("TasaOCuota", Format(0.08, "0.000000").ToString)
                                xmlWrt.WriteEndElement() '' Traslado
                            End If

                            If decTotIva16 > 0 Then
                                xmlWrt.WriteStartElement(strPfx, "Traslado", strNspc)
                                xmlWrt.WriteAttributeString("Base", decSumBas16.ToString("##0.00"))
                                xmlWrt.WriteAttributeString("Impuesto", "002")
                                xmlWrt.WriteAttributeString("Importe", decAm.ToString("##0.00"))
                                xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                                xmlWrt.WriteAttributeString("TasaOCuota", Format(0.16, "0.000000").ToString)
                                xmlWrt.WriteEndElement() '' Traslado
                            End If
                        End If

                        If bolIvaCero Then
                            xmlWrt.WriteStartElement(strPfx, "Traslado", strNspc)
                            xmlWrt.WriteAttributeString("Base", decSumBas0.ToString("##0.00")) '' debe ser precisión 2
                            xmlWrt.WriteAttributeString("Impuesto", "002")
                            xmlWrt.WriteAttributeString("Importe", 0.ToString("##0.00"))
                            xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                            xmlWrt.WriteAttributeString("TasaOCuota", Format(0 / 100, "0.000000").ToString)
                            xmlWrt.WriteEndElement()
                        End If

                        If decTotIeps > 0 Then
                            xmlWrt.WriteStartElement(strPfx, "Traslado", strNspc)
                            xmlWrt.WriteAttributeString("Base", decSumBasIeps.ToString("##0.00"))
                            xmlWrt.WriteAttributeString("Impuesto", "003")
                            xmlWrt.WriteAttributeString("Importe", decSumIeps.ToString("##0.00"))
                            xmlWrt.WriteAttributeString("TipoFactor", "Tasa")
                            xmlWrt.WriteAttributeString("TasaOCuota", Format(0.08, "0.000000").ToString)
                            xmlWrt.WriteEndElement()


                        End If
                    End If

                    xmlWrt.WriteEndElement() '' Traslados

                    xmlWrt.WriteEndElement() '' Impuestos
                    ''''
                    Select Case cmbSistema.SelectedIndex
                        ' Index 3 adds the local-tax complement. Prefix and namespace are switched
                        ' to implocal, and the xsi prefix resolves to the namespace declared on
                        ' the root. The WriteEndElement after the Select closes Complemento, and
                        ' WriteEndDocument closes the still-open Comprobante.
                        Case 3 'ISH 
                            xmlWrt.WriteStartElement(strPfx, "Complemento", strNspc)
                            strPfx = "implocal"
                            strNspc = "http://www.sat.gob.mx/implocal"
                            xmlWrt.WriteStartElement(strPfx, "ImpuestosLocales", strNspc)

                            xmlWrt.WriteAttributeString("xsi", "schemaLocation", Nothing, "http://www.sat.gob.mx/implocal http://www.sat.gob.mx/sitio_internet/cfd/implocal/implocal.xsd")

                            xmlWrt.WriteAttributeString("version", "1.0")
                            xmlWrt.WriteAttributeString("TotaldeTraslados", Format(decTotRetIva, "#0.00").ToString)
                            xmlWrt.WriteAttributeString("TotaldeRetenciones", "0.00")

                            xmlWrt.WriteStartElement(strPfx, "TrasladosLocales", strNspc)
                            xmlWrt.WriteAttributeString("Importe", Format(decTotRetIva, "#0.00").ToString)
                            xmlWrt.WriteAttributeString("TasadeTraslado", Format(mdecIsh, "#0.00").ToString)
                            xmlWrt.WriteAttributeString("ImpLocTrasladado", "ISH")
                            xmlWrt.WriteEndElement() ''' cierra TrasladosLocales
                            xmlWrt.WriteEndElement() ''' cierra ImpuestosLocales
                        Case Else

                    End Select
                    xmlWrt.WriteEndElement() ''cierra el comprobante
                    xmlWrt.WriteEndDocument()
            End Select
            xmlWrt.Flush()
            xmlWrt.Close()

            ' The finished text is parsed into CFDICompleto so header attributes can be changed.
            ' With PreserveWhitespace false, Save writes the document indented.
            CFDICompleto.LoadXml(strWrt.ToString())
            CFDICompleto.PreserveWhitespace = False
            '***************************************************************************************
            '*********************************   Fin de XML ************************************
            '***************************************************************************************

            If mbol5000 = True Or (mMulTkt = "1" And mUseBdPdvVentas = True) Then
                ' On the stored-bases path, the total starts from decTotalG, the extensions plus
                ' both rate amounts.
                decTotal = decTotalG
            End If
            decC2 = 0
            Select Case cmbSistema.SelectedIndex
                Case 0
                    decSubTot = decTotSub
                    ' Assigning the formatted string back to a Decimal rounds it to two places,
                    ' e.g. 123.456 becomes 123.46.
                    decSubTot = decSubTot.ToString("##0.00")
                    mdecDsc = mdecDsc.ToString("##0.00")
                    decTotIva = decTotIva.ToString("##0.00")

                    If mbol5000 = True Or (mMulTkt = "1" And mUseBdPdvVentas = True) Then
                        ' Both branches take the IVA from decIvaTotX rounded to cents. Position 31
                        ' of mVecRfc being "1" also zeroes the discount and its sum decAq.
                        If Mid(mVecRfc, 31, 1) = "1" Then
                            mdecDsc = 0
                            decAq = 0
                            decTotIva = decIvaTotX
                            decTotIva = Math.Round(decTotIva, 2, MidpointRounding.AwayFromZero)
                            decTotal = decSubTot - mdecDsc + decTotIva + decTotIeps
                        Else
                            decTotIva = decIvaTotX
                            decTotIva = Math.Round(decTotIva, 2, MidpointRounding.AwayFromZero)
                            decTotal = decSubTot - mdecDsc + decTotIva + decTotIeps
                        End If
                    Else
                        ' On the computed path the total is subtotal − discount + IVA − ISR
                        ' retention, e.g. 1000 − 50 + 152 − 12.50 = 1089.50.
                        mTotIsrRet = Format(mTotIsrRet, "##0.00")
                        decTotal = decSubTot - mdecDsc + decTotIva - mTotIsrRet
                    End If

                    If mbol5000 = True Or (mMulTkt = "1" And mUseBdPdvVentas = True) Then
                        ' The header discount and subtotal come from the summed concept strings
                        ' rounded to cents, matching what the concepts show.
                        mdecDsc = Math.Round(decAq, 2, MidpointRounding.AwayFromZero)
                        decSubTot = Math.Round(decAp, 2, MidpointRounding.AwayFromZero)
                        ' Total is rebuilt from the same rounded pieces as SubTotal, Descuento and
                        ' TotalImpuestosTrasladados, so SubTotal − Descuento +
                        ' TotalImpuestosTrasladados − ISR retention equals Total to the cent. For example importes
                        ' 200.0049, discounts 10.005 and 16% IVA 30.3992 give 200.00 − 10.01 +
                        ' 30.40 = 220.39. This replaces the totals worked out just above.
                        decTotal = (Math.Round(decAp, 2, MidpointRounding.AwayFromZero) - Math.Round(decAq, 2, MidpointRounding.AwayFromZero)) + Math.Round(decAn, 2, MidpointRounding.AwayFromZero) + Math.Round(decAm, 2, MidpointRounding.AwayFromZero) + Math.Round(decSumIeps, 2, MidpointRounding.AwayFromZero) - Math.Round(mTotIsrRet, 2, MidpointRounding.AwayFromZero)
                    End If
                    If mdecDsc > 0 Then
                        ' The header Descuento is set here, and added if the header was written
                        ' without it.
                        attColl = CFDICompleto.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0).Attributes
                        CType(CFDICompleto.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0), XmlElement).SetAttribute("Descuento", mdecDsc.ToString("##0.00"))
                    End If
                    ' SubTotal is always present because the header writes it unconditionally.
                    ' Only index 0 reaches these overwrites, and modDecIva keeps the final IVA.
                    attColl = CFDICompleto.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0).Attributes
                    attColl("SubTotal").Value = decSubTot.ToString("##0.00")

                    attColl = CFDICompleto.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0).Attributes
                    attColl("Total").Value = decTotal.ToString("##0.00")

                    modDecIva = decTotIva
            End Select

            mdecIeps = decTotIeps

            ' The file name is appended directly to mPathCfd, so that path must already end with a
            ' separator.
            CFDICompleto.Save(mPathCfd & "CFDINoTimbrado.xml")
            strArch = Mid(CurDir, 1, 2) & "\" & "SierraDocs" & "\FacGloXml.csv"
            Call Crear_Bitacora()

        Catch ex As Exception
            Try
                FileClose(2)
                If mbol5000 = True Then
                    FileClose(1)
                End If
            Catch ex2 As Exception
            End Try
            Try
                cnnBDCveSat.Close()
                cnnBDUniSat.Close()
            Catch ex2 As Exception
            End Try
            Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
