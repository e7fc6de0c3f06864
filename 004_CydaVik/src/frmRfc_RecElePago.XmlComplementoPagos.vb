' Builds an unsigned CFDI 4.0 payment receipt (TipoDeComprobante "P") with a Pagos 2.0 complement
' from the form's controls and the davCdx rows, and saves it as CFDINoTimbrado.xml under
' mPathCfdRe. The builder sets the exchange rate, calls Genera_Folio and converts the current time
' to the selected time zone. It then writes Comprobante, Emisor, Receptor, one fixed Concepto, and
' the Pagos complement with Totales, Pago, one DoctoRelacionado per davCdx row and ImpuestosP. Tax
' totals come from a first pass over davCdx and are reused for Totales and ImpuestosP, so the rows
' and decPorIva must stay unchanged while the method runs. Validar_DecPorIva adjusts decPorIva
' from the row that intI points at.
Imports System.IO
Imports System.Xml
Imports System.Text

Partial Public Class frmRfc_RecElePago
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads and writes form-level state (mTipFac, decPorIva, davCdx, mstrHor, the m* bank fields).
    ''' When mTipFac is "0", it stores each row's computed IVA back into that row's aAplIva column.
    ''' </summary>
    Public Sub CreaCFDIComplementoPagos40_XMLWriter()
        Dim blnCFDI40 As Boolean = True
        ' Index 1 takes the typed rate, rounded to six decimals through Format: "17.1234567"
        ' becomes 17.123457. Any other index forces 1. This runs before the Try, so a non-numeric
        ' txtTca raises to the caller instead of reaching the message box.
        If cmbMon.SelectedIndex = 1 Then
            mTipCam = CDec(Format(CDec(txtTca.Text), "#0.000000").ToString)
        Else
            mTipCam = CDec("1")
        End If
        decTca = mTipCam
        ' Called before any XML is written. The Folio attribute below is written from intFolio.
        Call Genera_Folio()


        Dim ns As String
        Dim fechaDocumento0 As DateTime
        Dim fechaDocumento1 As DateTime
        Dim prefix As String
        Dim settings As XmlWriterSettings
        Dim fechaHoraComprobanteV As String
        Dim texto As StringWriter
        Dim writer As XmlWriter


        Try
            texto = New StringWriter()
            prefix = "cfdi"
            ns = "http://www.sat.gob.mx/cfd/4"
            settings = New XmlWriterSettings()


            settings.Indent = True
            settings.IndentChars = "    "
            settings.Encoding = Encoding.UTF8
            ' The "s" pattern gives exactly yyyy-MM-ddTHH:mm:ss, which the ParseExact below
            ' requires; the round trip also drops fractional seconds.
            fechaHoraComprobanteV = DateTime.Now.ToString("s")
            mFeFecDoc = fechaHoraComprobanteV
            fechaDocumento0 = DateTime.ParseExact(mFeFecDoc, "yyyy-MM-ddTHH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
            ' ver al fecha
            Dim tzId As ZonaHorariaInfo = CType(Me.cmbTimeZone.SelectedItem, ZonaHorariaInfo)
            ' An empty time-zone selection or an unknown Id throws here, and the outer Catch
            ' reports it.
            Dim zonaHorariaSeleccionada As TimeZoneInfo = TimeZoneInfo.FindSystemTimeZoneById(tzId.Id)
            ' ParseExact returns a DateTime of Unspecified kind, and ConvertTime treats that as
            ' local machine time when moving it into the selected zone.
            fechaDocumento1 = TimeZoneInfo.ConvertTime(fechaDocumento0, zonaHorariaSeleccionada)
            ' esta es para la fecha 
            mFeFecDoc = fechaDocumento1.ToString("yyyy-MM-ddTHH:mm:ss")
            writer = XmlWriter.Create(texto, settings)
            ' The declaration is written by hand so that it reads UTF-8. A StringWriter is UTF-16,
            ' so the Encoding setting alone would not put UTF-8 in the text.
            writer.WriteProcessingInstruction("xml", "version='1.0' encoding='UTF-8'")
            writer.WriteStartElement(prefix, "Comprobante", ns)
            writer.WriteAttributeString("xsi", "schemaLocation", "http://www.w3.org/2001/XMLSchema-instance", "http://www.sat.gob.mx/cfd/4 http://www.sat.gob.mx/sitio_internet/cfd/4/cfdv40.xsd")
            writer.WriteAttributeString("Version", "4.0")
            writer.WriteAttributeString("Fecha", mFeFecDoc)
            writer.WriteAttributeString("Folio", intFolio)
            writer.WriteAttributeString("Serie", mFeSer)
            writer.WriteAttributeString("Moneda", "XXX")
            writer.WriteAttributeString("TipoDeComprobante", "P")
            writer.WriteAttributeString("LugarExpedicion", modCodPos)
            writer.WriteAttributeString("Exportacion", "01")
            ' The numeric zeros and intFolio above pass to string parameters by implicit
            ' conversion, giving "0" here.
            writer.WriteAttributeString("Total", 0)
            writer.WriteAttributeString("SubTotal", 0)
            ' Written empty; nothing in this method fills them, so the saved file carries no seal
            ' or certificate.
            writer.WriteAttributeString("NoCertificado", "")
            writer.WriteAttributeString("Sello", "")
            writer.WriteAttributeString("Certificado", "")

            writer.WriteStartElement(prefix, "Emisor", ns)
            writer.WriteAttributeString("Rfc", modRfc)
            writer.WriteAttributeString("Nombre", mNomEmpXml)   '' remp 04 junio 2022
            writer.WriteAttributeString("RegimenFiscal", mRegFisEmp) ' remp 04 junio 2022
            writer.WriteEndElement()

            writer.WriteStartElement(prefix, "Receptor", ns)
            writer.WriteAttributeString("Rfc", mCliRfcXml)  '' remp 7 julio 2022

            strNombreEmpresa = mCliNom
            ' Case blnCFDI40 matches True, because blnCFDI40 is set to True and never changed. A
            ' checked box gives intNomTim 1; an unchecked box gives 0.
            Select Case chkNomTim.Checked
                Case False
                    intNomTim = 0
                Case blnCFDI40
                    intNomTim = 1
            End Select
            strNombreEmpresa = mCliNom
            strNomEmpXml = mCliNom
            ' strNomEmpXml is preset to mCliNom first. Asignar_NomEmpXml runs only when the box is
            ' unchecked; when it is checked, the client name is used as is.
            If intNomTim = 0 Then
                Call Asignar_NomEmpXml()
            End If
            mNomCliXml = strNomEmpXml.TrimEnd()
            writer.WriteAttributeString("Nombre", mNomCliXml)  '' remp 04 junio 2022
            writer.WriteAttributeString("UsoCFDI", "CP01")
            writer.WriteAttributeString("DomicilioFiscalReceptor", mCliCp)
            ' Takes the first three characters of the selected text, so every item in cmbRegFis
            ' must begin with its code.
            writer.WriteAttributeString("RegimenFiscalReceptor", Mid(cmbRegFis.SelectedItem, 1, 3))
            writer.WriteEndElement()

            writer.WriteStartElement(prefix, "Conceptos", ns)
            writer.WriteStartElement(prefix, "Concepto", ns)
            writer.WriteAttributeString("ClaveProdServ", "84111506")
            writer.WriteAttributeString("Cantidad", "1")
            writer.WriteAttributeString("ClaveUnidad", "ACT")
            writer.WriteAttributeString("Descripcion", "Pago")
            writer.WriteAttributeString("ValorUnitario", "0")
            writer.WriteAttributeString("Importe", "0")
            writer.WriteAttributeString("ObjetoImp", "01")
            writer.WriteEndElement()
            writer.WriteEndElement()

            ' Order matters here: Complemento is opened before ns changes, so only Pagos and its
            ' descendants use the Pagos20 namespace.
            prefix = "pago20"
            writer.WriteStartElement(prefix, "Complemento", ns)
            ns = "http://www.sat.gob.mx/Pagos20"

            writer.WriteStartElement(prefix, "Pagos", ns)
            Try
                ' A label that cannot be read as a number gives a MontoTotalPagos of 0.00.
                decTotPag = CDec(Me.lblTotPag.Text)
            Catch ex As Exception
                decTotPag = 0
            End Try
            writer.WriteAttributeString("Version", "2.0")

            writer.WriteStartElement(prefix, "Totales", ns)
            ' First pass, only for mTipFac "0". Every row is taxed with the same form-level
            ' decPorIva, not a per-row rate.
            If mTipFac = "0" Then
                decIva0 = 0 : decIva8 = 0 : decIva16 = 0
                decSub0 = 0 : decSub8 = 0 : decSub16 = 0
                For intI = 0 To davCdx.Count - 1
                    Try
                        decSub = davCdx(intI)("aCdxPag")
                    Catch ex As Exception
                        decSub = 0
                    End Try
                    ' Paid amounts include IVA, so the base is amount / (1 + rate). At 16, a
                    ' payment of 116 gives base 100 and IVA 16. Any rate other than 0 or 8 goes
                    ' into the 16 buckets.
                    Select Case decPorIva
                        Case 0
                            decSub0 = decSub0 + decSub
                            decIva0 = 0
                        Case 8
                            decSub8 = decSub8 + decSub / (1 + decPorIva / 100)
                            decIva8 = decIva8 + ((decSub / (1 + decPorIva / 100)) * decPorIva) / 100
                        Case Else
                            decSub16 = decSub16 + decSub / (1 + decPorIva / 100)
                            decIva16 = decIva16 + ((decSub / (1 + decPorIva / 100)) * decPorIva) / 100
                    End Select
                Next
            End If

            ' Two decimals, e.g. 1234.5 becomes "1234.50".
            writer.WriteAttributeString("MontoTotalPagos", Format(decTotPag, "##0.00"))

            If mTipFac = "0" Then
                ' A rate bucket is written only when its base is positive. Zero or negative bases
                ' leave both attributes out. The same test decides the TrasladoP nodes further
                ' down.
                If decSub0 > 0 Then
                    writer.WriteAttributeString("TotalTrasladosBaseIVA0", Format(decSub0, "##0.00"))
                    writer.WriteAttributeString("TotalTrasladosImpuestoIVA0", Format(decIva0, "##0.00"))
                End If
                If decSub8 > 0 Then
                    writer.WriteAttributeString("TotalTrasladosBaseIVA8", Format(decSub8, "##0.00"))
                    writer.WriteAttributeString("TotalTrasladosImpuestoIVA8", Format(decIva8, "##0.00"))
                End If
                If decSub16 > 0 Then
                    writer.WriteAttributeString("TotalTrasladosBaseIVA16", Format(decSub16, "##0.00"))
                    writer.WriteAttributeString("TotalTrasladosImpuestoIVA16", Format(decIva16, "##0.00"))
                End If
            End If
            writer.WriteEndElement()

            writer.WriteStartElement(prefix, "Pago", ns)
            ' An empty hour defaults to noon.
            If mstrHor = "" Then
                mstrHor = "12:00:00"
            End If


            ' Only code "03" uses mstrHor as the time. Its digits go through as literal characters
            ' of the custom format, while a colon becomes the culture's time separator.
            If Mid(cmbForPag.SelectedItem, 1, 2) = "03" Then

                strFechaPag = Format(dtpFecPag.Value.Date, "yyyy-MM-ddT" & mstrHor).ToString
            Else
                strFechaPag = Format(dtpFecPag.Value.Date, "yyyy-MM-ddT12:00:00").ToString
            End If

            writer.WriteAttributeString("FechaPago", strFechaPag)
            writer.WriteAttributeString("FormaDePagoP", Mid(cmbForPag.SelectedItem, 1, 2))
            ' A currency starting with USD writes four decimals (17.123457 becomes "17.1235"); any
            ' other currency writes "1".
            If Mid(cmbMon.SelectedItem, 1, 3) = "USD" Then
                writer.WriteAttributeString("TipoCambioP", Format(mTipCam, "##0.0000").ToString)
            Else
                writer.WriteAttributeString("TipoCambioP", "1")
            End If

            writer.WriteAttributeString("MonedaP", Mid(cmbMon.SelectedItem, 1, 3))
            ' A non-numeric txtImp throws here, and the outer Catch reports it; nothing is saved.
            writer.WriteAttributeString("Monto", Format(CDec(Me.txtImp.Text), "##0.00").ToString)
            writer.WriteAttributeString("NumOperacion", Me.txtNumOpe.Text)
            ' Each bank field falls back to an empty string if reading it throws. The values are
            ' kept in form-level fields.
            Try
                mCliRfc = txtRfcBcoEmi.Text.Trim
            Catch ex As Exception
                mCliRfc = ""
            End Try
            Try
                mBcoEmi = txtNomBcoEmi.Text.Trim
            Catch ex As Exception
                mBcoEmi = ""
            End Try
            Try
                mCtaEmi = txtCtaBcoEmi.Text.Trim
            Catch ex As Exception
                mCtaEmi = ""
            End Try
            Try
                mRfcEmp = txtRfcBcoRec.Text.Trim
            Catch ex As Exception
                mRfcEmp = ""
            End Try
            Try
                mBcoEmp = txtNomBcoRec.Text.Trim
            Catch ex As Exception
                mBcoEmp = ""
            End Try
            Try
                mCtaEmp = txtCtaBcoRec.Text.Trim
            Catch ex As Exception
                mCtaEmp = ""
            End Try
            Try
                mstrCon = txtCon.Text.Trim
            Catch ex As Exception
                mstrCon = ""
            End Try

            ' The payment-form code decides which bank attributes appear. The codes with empty
            ' Case bodies, and any code not listed, write none. "02", "04", "28", "29" and "03"
            ' write all five. "03" also writes the payment-chain attributes when cmbTipCadPag
            ' index 1 is chosen. "05" leaves out the bank name, and "06" writes only the ordering
            ' side.
            Select Case Mid(cmbForPag.SelectedItem, 1, 2)
                Case "01"
                Case "08"
                Case "12"
                Case "13"
                Case "14"
                Case "15"
                Case "17"
                Case "23"
                Case "24"
                Case "25"
                Case "26"
                Case "27"
                Case "30"
                Case "02", "04", "28", "29"
                    writer.WriteAttributeString("RfcEmisorCtaOrd", mCliRfc)
                    writer.WriteAttributeString("NomBancoOrdExt", mBcoEmi)
                    writer.WriteAttributeString("CtaOrdenante", mCtaEmi)
                    writer.WriteAttributeString("RfcEmisorCtaBen", mRfcEmp)
                    writer.WriteAttributeString("CtaBeneficiario", mCtaEmp)
                Case "03"
                    writer.WriteAttributeString("RfcEmisorCtaOrd", mCliRfc)
                    writer.WriteAttributeString("NomBancoOrdExt", mBcoEmi)
                    writer.WriteAttributeString("CtaOrdenante", mCtaEmi)
                    writer.WriteAttributeString("RfcEmisorCtaBen", mRfcEmp)
                    writer.WriteAttributeString("CtaBeneficiario", mCtaEmp)
                    If cmbTipCadPag.SelectedIndex = 1 Then
                        writer.WriteAttributeString("TipoCadPago", "01")
                        writer.WriteAttributeString("CertPago", txtCerPag.Text)
                        writer.WriteAttributeString("CadPago", txtCadPag.Text)
                        writer.WriteAttributeString("SelloPago", txtSelPag.Text)

                    End If
                Case "05"
                    writer.WriteAttributeString("RfcEmisorCtaOrd", mCliRfc)
                    writer.WriteAttributeString("CtaOrdenante", mCtaEmi)
                    writer.WriteAttributeString("RfcEmisorCtaBen", mRfcEmp)
                    writer.WriteAttributeString("CtaBeneficiario", mCtaEmp)
                Case "06"
                    writer.WriteAttributeString("RfcEmisorCtaOrd", mCliRfc)
                    writer.WriteAttributeString("CtaOrdenante", mCtaEmi)
            End Select
            ' One DoctoRelacionado per davCdx row, in row order, each closed before the next
            ' opens.
            For intI = 0 To davCdx.Count - 1
                writer.WriteStartElement(prefix, "DoctoRelacionado", ns)
                writer.WriteAttributeString("IdDocumento", davCdx(intI)("aUuidFac"))
                writer.WriteAttributeString("Serie", davCdx(intI)("aSerFac"))
                writer.WriteAttributeString("Folio", davCdx(intI)("aFac"))
                writer.WriteAttributeString("MonedaDR", davCdx(intI)("aMonFac"))
                ' TipoCambioDR appears when the selected currency text is MXN at index 1, or is
                ' anything else at index 0. Which case applies depends on the order of the items
                ' in cmbMon.
                Select Case Mid(cmbMon.SelectedItem, 1, 3)
                    Case "MXN"
                        If cmbMon.SelectedIndex = 1 Then
                            writer.WriteAttributeString("TipoCambioDR", Format(davCdx(intI)("aTcaFac"), "##0.000000").ToString)
                        End If
                    Case Else
                        If cmbMon.SelectedIndex = 0 Then
                            writer.WriteAttributeString("TipoCambioDR", Format(davCdx(intI)("aTcaFac"), "##0.000000").ToString)
                        End If
                End Select

                ' These row values are written through implicit string conversion without Format,
                ' so they appear as the stored values print.
                writer.WriteAttributeString("NumParcialidad", davCdx(intI)("aNumPar"))
                writer.WriteAttributeString("ImpSaldoAnt", davCdx(intI)("aSalAnt"))
                writer.WriteAttributeString("ImpPagado", davCdx(intI)("aCdxPag"))
                ' Remaining balance is previous balance minus payment, e.g. 1000 - 400 gives 600.
                writer.WriteAttributeString("ImpSaldoInsoluto", davCdx(intI)("aSalAnt") - davCdx(intI)("aCdxPag"))
                writer.WriteAttributeString("EquivalenciaDR", "1")

                ' Second, per-row tax computation at six decimals: 116 at 16 gives BaseDR
                ' 100.000000, ImporteDR 16.000000 and TasaOCuotaDR 0.160000. The three nested
                ' elements are closed before DoctoRelacionado ends.
                If mTipFac = "0" Then
                    writer.WriteAttributeString("ObjetoImpDR", "02")
                    writer.WriteStartElement(prefix, "ImpuestosDR", ns)
                    writer.WriteStartElement(prefix, "TrasladosDR", ns)
                    writer.WriteStartElement(prefix, "TrasladoDR", ns)
                    Try
                        decSub = davCdx(intI)("aCdxPag")
                    Catch ex As Exception
                        decSub = 0
                    End Try
                    Select Case decPorIva
                        Case 0
                            decBasDr = decSub
                            decImpDr = 0
                        Case 8
                            decBasDr = decSub / (1 + decPorIva / 100)
                            decImpDr = decBasDr * (decPorIva / 100)
                        Case Else
                            decBasDr = decSub / (1 + decPorIva / 100)
                            decImpDr = decBasDr * (decPorIva / 100)
                    End Select
                    writer.WriteAttributeString("BaseDR", Format(decBasDr, "##0.000000"))
                    writer.WriteAttributeString("ImporteDR", Format(decImpDr, "##0.000000"))
                    writer.WriteAttributeString("TasaOCuotaDR", Format((decPorIva / 100), "##0.000000"))
                    writer.WriteAttributeString("ImpuestoDR", "002")
                    writer.WriteAttributeString("TipoFactorDR", "Tasa")
                    writer.WriteEndElement()
                    writer.WriteEndElement()
                    writer.WriteEndElement()
                    ' Stores the row's IVA in aAplIva; Validar_DecPorIva reads this column.
                    davCdx(intI)("aAplIva") = decImpDr
                Else
                    writer.WriteAttributeString("ObjetoImpDR", "01")
                End If
                writer.WriteEndElement()
            Next
            ' Reuses the first-pass totals rounded to two decimals. Each TasaOCuotaP is a fixed
            ' literal (0, 0.08, 0.16), not decPorIva.
            If mTipFac = "0" Then
                writer.WriteStartElement(prefix, "ImpuestosP", ns)
                writer.WriteStartElement(prefix, "TrasladosP", ns)
                If decSub0 > 0 Then
                    writer.WriteStartElement(prefix, "TrasladoP", ns)
                    writer.WriteAttributeString("BaseP", Format(decSub0, "##0.00"))
                    writer.WriteAttributeString("ImporteP", Format(0, "##0.00"))
                    writer.WriteAttributeString("ImpuestoP", "002")
                    writer.WriteAttributeString("TasaOCuotaP", Format(0, "##0.000000"))
                    writer.WriteAttributeString("TipoFactorP", "Tasa")
                    writer.WriteEndElement()
                End If
                If decSub8 > 0 Then
                    writer.WriteStartElement(prefix, "TrasladoP", ns)
                    writer.WriteAttributeString("BaseP", Format(decSub8, "##0.00"))
                    writer.WriteAttributeString("ImporteP", Format(decIva8, "##0.00"))
                    writer.WriteAttributeString("ImpuestoP", "002")
                    writer.WriteAttributeString("TasaOCuotaP", Format(0.08, "##0.000000"))
                    writer.WriteAttributeString("TipoFactorP", "Tasa")
                    writer.WriteEndElement()
                End If
                If decSub16 > 0 Then
                    writer.WriteStartElement(prefix, "TrasladoP", ns)
                    writer.WriteAttributeString("BaseP", Format(decSub16, "##0.00"))
                    writer.WriteAttributeString("ImporteP", Format(decIva16, "##0.00"))
                    writer.WriteAttributeString("ImpuestoP", "002")
                    writer.WriteAttributeString("TasaOCuotaP", Format(0.16, "##0.000000"))
                    writer.WriteAttributeString("TipoFactorP", "Tasa")
                    writer.WriteEndElement()
                End If
                writer.WriteEndElement()
                writer.WriteEndElement()
            End If
            ' Closes Pago, Pagos, Complemento and Comprobante, in that order; the count must match
            ' the elements still open.
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndDocument()
            writer.Flush()
            writer.Close()
            ' The text is parsed again before saving, so malformed output is caught here and
            ' reported instead of being written to disk.
            CFDICompleto.LoadXml(texto.ToString())
            ' Set after loading, so it changes only how Save writes the document, not what was
            ' parsed.
            CFDICompleto.PreserveWhitespace = False
            ' Plain concatenation: mPathCfdRe must end with a path separator. Each run replaces
            ' the previous file.
            CFDICompleto.Save(mPathCfdRe & "CFDINoTimbrado.xml")
        Catch ex As Exception
            ' Reports any failure from the Try with the form's caption as the title. Nothing is
            ' rethrown, so callers cannot tell whether the file was written.
            System.Windows.Forms.MessageBox.Show(ex.Message, Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Works on the row at the form-level intI. When that row's aAplIva is positive, a rate above
    ''' 15 becomes 16 and any other rate becomes 8, so 10 or 0 both turn into 8. Otherwise decPorIva
    ''' is left unchanged.
    ''' </summary>
    Private Sub Validar_DecPorIva()
        If davCdx(intI)("aAplIva") > 0 Then
            If decPorIva > 15 Then
                decPorIva = 16
            Else
                decPorIva = 8
            End If
        End If
    End Sub

End Class
