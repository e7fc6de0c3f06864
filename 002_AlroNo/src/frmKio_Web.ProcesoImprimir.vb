' Proceso_imprimir turns the current sale into an invoice. It reads payment and CFDI-use data from
' the form, and it calls Timbrar40 only when character 8 of mVecRfc is "1". It then recomputes
' totals, saves the invoice, cardex and tax analysis, reloads the invoice, and copies each line's
' detail from davCardex into davFactura for frmImpFactura. After the print dialog closes it emails
' according to the PDF/XML checkboxes, records the result with Grabar_Mail, and resets the screen.
' Every step shares form-level fields such as mUuid, strDocXml, the decTot* totals and strMensaje,
' so the order of calls matters.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Imaging
Imports System.Xml
Imports System.Security.Cryptography.X509Certificates
Imports System.Web
Imports System.Net.Mail
Imports SF_ConectorWS_TypeLib
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports System.Management


Partial Public Class frmKio_Web

    Inherits System.Windows.Forms.Form

    'FOLIOS
    Private Sub Proceso_imprimir()
        Generar_FolioAntesDeTimbrar()

        mFePedImp = ""
        mFeFecImp = ""
        mFeAduImp = ""

        ' When character 53 of mVecRfc is "1", the location combo is forced to the index held in
        ' strLoc; Val gives 0 for non-numeric text, which selects the first item.
        If Mid$(mVecRfc, 53, 1) = "1" Then
            cmbLoc.SelectedIndex = Val(strLoc)
        End If
        ' mFeAduImp takes the first three characters of the selected payment method plus a space,
        ' and the Mid$ statement then replaces that fourth character with the first character of
        ' the location item. For example, "PUE ..." with location "2 ..." gives "PUE2".
        mFeAduImp = Mid$(cmbMetPag.SelectedItem, 1, 3) + " "
        Mid$(mFeAduImp, 4, 1) = cmbLoc.SelectedItem.ToString

        modStaRei = "K"

        ' .Date drops the time, so mFec holds only the day in dd-MM-yyyy form.
        datFecha = dtpFecha.Value.Date
        mFec = Format(datFecha, "dd-MM-yyyy").ToString

        '---Vacíar Certificación del SAT.
        mUuid = ""
        mFecCert = ""
        mQrcode = ""
        mCadOriCerSat = ""
        mSelloSat = ""
        mCertSat = ""

        'Ordenar datos del facturar
        txtForPag.Text = txtForPag.Text
        txtMetPag.Text = txtMetPag.Text
        mForPag = txtForPag.Text.Trim
        mMetPagDes = txtMetPag.Text.Trim
        '-----------------------------
        Try
            mCtaPag = txtCtaPag.Text.Trim
            mCtaPag = cmbUsoCfdi.SelectedItem.ToString.Split(" ")(0).Trim
        Catch ex As Exception
            mCtaPag = "G03"
        End Try
        If Len(mCtaPag) = 0 Then mCtaPag = "G03"

        ' The label text is converted implicitly to a number; text that cannot be converted throws
        ' and leaves decIva at 0.
        Try
            decIva = lblIva.Text
        Catch ex As Exception
            decIva = 0
        End Try

        decTotIva = decIva

        'Asignar datos para folios electronicos.............
        AsigarCampos_FacElec()
        mNomPac = ""
        strDocXml = mPathCfd + strReferencia + ".xml"
        ' The stamping path resets bolTimbrar, strMsgTim and mNumPac first, so the checks after
        ' Timbrar40 reflect only this attempt. The wait cursor stays until the call returns.
        If Mid$(mVecRfc, 8, 1) = "1" Then
            Cursor.Current = Cursors.WaitCursor
            bolTimbrar = False
            strMsgTim = ""
            mNumPac = 0
            mNomPac = "Solución Factible"

            strMsgLog = "Entrando a Facturar - Imprimir_Factura - Proceso_imprimir - Timbrar40..."
            Grabar_ErrLog()
            Timbrar40()
            strMsgLog = "Saliendo de Facturar - Imprimir_Factura - Proceso_imprimir - Timbrar40..."
            Grabar_ErrLog()
            Cursor.Current = Cursors.Default

            ' The labels are refreshed from the Y totals whether or not stamping succeeded.
            lblSub.Text = Format(decSubY, "##0.00").ToString
            lblIva.Text = Format(decIvaY, "##0.00").ToString
            lblTot.Text = Format(decTotY, "#,##0.00").ToString
            ' On a failed stamp the XML at strDocXml is deleted, and any error from Kill is
            ' ignored. When mMet is 0 the user sees a dialog; when mMet is 1 the message is only
            ' queued in lstFacSemMsg and logged.
            If bolTimbrar = False Then
                Try
                    Kill(strDocXml)
                Catch ex As Exception
                End Try
                Select Case mMet
                    Case 0
                        MessageBox.Show(strMsgTim + vbCr + vbCr + "Verique que haya internet." + vbCr, "Timbre NO autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Case 1
                        strMsgLog = strMsgTim
                        lstFacSemMsg.Add(strMsgLog)
                        Grabar_ErrLog()
                End Select

                ' With character 35 set, the routine leaves without recording anything. Otherwise
                ' the folio is registered as not stamped and the next internal folio is shown. In
                ' both cases nothing is saved or printed.
                If Mid$(mVecRfc, 35, 1) = "1" Then
                    Exit Sub
                End If

                Registrar_FolioNoTimbrado()
                Leer_FolioInterno()
                lblFactura.Text = strFolio
                Exit Sub
            ElseIf bolTimbrar = True Then
                ' The success dialog appears only when character 10 of mVecRfc is "0" and mMet is
                ' not 1.
                If Mid$(mVecRfc, 10, 1) = "0" Then
                    If mMet <> 1 Then
                        MessageBox.Show("Factura timbrada con exito.", "Timbre autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        End If
        decSubtotal = decTotSub
        decIva = decTotIva
        lblIva.Text = Format(decIva, "##0.00").ToString
        ' Example: subtotal 100, discount 10, VAT 14.40 and IEPS 0 give 104.40; with mResico 1 and
        ' mTotIsrRet 1.25 the total is 103.15. Any other mResico value leaves decTotal unchanged.
        Select Case mResico
            Case 0
                decTotal = decTotSub - decTotDsc + decTotIva + mdecIeps
            Case 1
                decTotal = decTotSub - decTotDsc + decTotIva - mTotIsrRet + mdecIeps
        End Select
        modDecIva = decTotIva
        lblTot.Text = Format(decTotal, "#,##0.00").ToString
        decTotal = Math.Round(decTotal, 6)
        'Convertir importe a texto...
        claImpTxt.Clase_DblImporte = Convert.ToDouble(decTotal)
        claImpTxt.Clase_StrImporte = ""
        claImpTxt.Clase_StrMoneda = "P"
        claImpTxt.Clase_ConvierteImporteAtexto()
        modImpTxt = claImpTxt.Clase_StrImporte
        modTotal = decTotal
        ' strLinea is a query string of issuer RFC, receiver RFC, total and UUID. The total uses
        ' decTotTot, padded to 10 integer digits and 6 decimals. Example: 1234.5 gives "0.5",
        ' which becomes "5" and then "0000001234.500000"; a whole number gives fraction "0", which
        ' becomes "" and then "000000".
        strLinea = "?re=" + modRfcX
        strLinea = strLinea + "&rr=" + mCliRfcX
        strImp = decTotTot.ToString
        decEnt = Int(decTotTot)
        decDec = decTotTot - decEnt
        strEnt = decEnt.ToString.Trim
        strDec = decDec.ToString.Trim
        strDec = Mid(strDec, 3)
        strEnt = StrDup(10 - Len(strEnt), "0") + strEnt
        strDec = strDec + StrDup(6 - Len(strDec), "0")
        strImp = strEnt + "." + strDec
        strLinea = strLinea + "&tt=" + strImp
        strLinea = strLinea + "&id=" + mUuid


        ' The invoice row is saved first, then the cardex, then the tax analysis taken from
        ' strDocXml. After that the invoice is read back through vwRfcFactura by intFolio.
        Grabar_factura()
        'FACTURA FIN
        'CARDEX INICIO
        Grabar_cardex()
        'CARDEX FIN
        'IMPUESTOS INICIO
        'Guardar los datos en AnalisisImp 
        GrabarAnalisisImpuestos(strDocXml, False, False, "")
        modStrFactura = intFolio.ToString
        strFactura = "SELECT * FROM vwRfcFactura WHERE aNumeroFactura = " + PreparaStr(modStrFactura)
        Leer_Factura2()

        If Mid$(mVecRfc, 8, 1) = "1" Then
            Cargar_Imagen()
        End If

        'Llenar tabla de impresión...
        modMensaje = txtMensaje.Text
        ' mMail only describes what will be sent, based on the checkboxes and a non-blank
        ' strEmail1; the actual sending happens after the print dialog.
        mMail = ""
        If Len(strEmail1.Trim) > 0 Then
            If chkPdf.Checked = True And chkXml.Checked = True Then
                mMail = "Documento PDF y XML enviado a: " + strEmail1.Trim
            Else
                If chkPdf.Checked = True Then
                    mMail = "Documento PDF enviado a: " + strEmail1.Trim
                Else
                    If chkXml.Checked = True Then
                        mMail = "Documento XML enviado a: " + strEmail1.Trim
                    Else
                        mMail = ""
                    End If
                End If
            End If
        End If
        mRegFis = cmbRegFis.SelectedItem.ToString
        Try
            mMetPagDes = Mid$(mMetPagDes, 1, 2)
        Catch ex As Exception
            mMetPagDes = "01"
        End Try
        ' From here on the payment fields hold the full combo display text for printing instead of
        ' the short codes. mLugExp is kept in mLugExp2 before it is replaced by modCodPos.
        mForPag = mForPagX
        mMetPagDes = cmbMetPag.SelectedItem.ToString
        mCtaPag = cmbUsoCfdi.SelectedItem.ToString

        mLugExp2 = mLugExp
        mLugExp = modCodPos

        '----Imprimir Factura 
        For intJ = 0 To davFactura.Count - 1
            Try
                strSkuX = davCardex(intJ)("aSku")
            Catch ex As Exception
                strSkuX = ""
            End Try
            davFactura(intJ)("aClaveConcepto") = davCardex(intJ)("aClave")
            davFactura(intJ)("aDescripcion") = davCardex(intJ)("aDescripcion")
            davFactura(intJ)("aCantidad") = davCardex(intJ)("aCantidad")
            davFactura(intJ)("aSubtotal") = davFactura(intJ)("aSubtotal") + davFactura(intJ)("aDsc")
            If strSkuX = "" Then
                If Mid$(mVecRfc, 13, 1) = "1" Then
                    davFactura(intJ)("aUnitario") = davCardex(intJ)("aUnitario")
                Else
                    davFactura(intJ)("aUnitario") = davCardex(intJ)("aUnitario")
                End If
            Else
                Try
                    davFactura(intJ)("aUnitario") = davCardex(intJ)("aImpNet") / davCardex(intJ)("aCantidad")
                Catch ex As Exception
                    davFactura(intJ)("aUnitario") = 0
                End Try

            End If
            davFactura(intJ)("aDesCveSat") = davCardex(intJ)("aDesCveSat")
            davFactura(intJ)("aDesUniSat") = davCardex(intJ)("aDesUniSat")

            davFactura(intJ)("aTraslados") = davCardex(intJ)("aTraslados")
            davFactura(intJ)("aBase") = davCardex(intJ)("aBase")
            davFactura(intJ)("aImpuesto") = davCardex(intJ)("aImpuesto")
            davFactura(intJ)("aTipoFactor") = davCardex(intJ)("aTipoFactor")
            davFactura(intJ)("aTasaOCuota") = davCardex(intJ)("aTasaOCuota")

            davFactura(intJ)("aImporte") = davCardex(intJ)("aImporte")

            davFactura(intJ)("aImpuesto2") = davCardex(intJ)("aImpuesto2")
            davFactura(intJ)("aTipoFactor2") = davCardex(intJ)("aTipoFactor2")
            davFactura(intJ)("aTasaOCuota2") = davCardex(intJ)("aTasaOCuota2")
            davFactura(intJ)("aImporte2") = davCardex(intJ)("aImporte2")
            davFactura(intJ)("aDescuento") = davCardex(intJ)("aDescuento")
            ' ISR retention is copied only for mResico 1.
            If mResico = 1 Then
                davFactura(intJ)("aIsrRet") = davCardex(intJ)("aIsrRet")
            End If
            modMoneda = "MXN  Peso Mexicano"

        Next

        modDecPorIva = mPorcIva

        mTipRel = ""
        mUUidRel = ""
        ' For bolFacSem, mUUidRel carries the period text, for example "Periodo del dia 01/01/2024
        ' al dia 07/01/2024".
        If bolFacSem = True Then
            mUUidRel = "Periodo del dia " + dateSemIni.ToString("dd/MM/yyyy") + " al dia " + dateSemFin.ToString("dd/MM/yyyy")
        End If

        decDsc = Math.Round(decDsc, 6)

        mdecDsc = decDsc
        modDataView = davFactura

        'Factura Electrónica
        mTipoDeComprobante = mTipoDeComprobante + "            Exportación 01"

        ' For mMet 1 the printed payment data is fixed to the PPD and "99 Por Definir" values and
        ' use G03, and mFeAduImp becomes "PPD" followed by strLocPdv.
        If mMet = 1 Then
            mForPag = "99 Por Definir"
            mMetPagDes = "PPD Pagos en parcialidades o diferidos"
            mCtaPag = "G03"
            mFeAduImp = "PPD" + strLocPdv

            If mMet = 1 Then
                mCtaPag = "G03"
                mMetPagDes = "99 Por Definir"
                mMetPagDes = "PPD Pagos en parcialidades o diferidos"
            End If

        End If


        'Imprimir datos correctamente antes de enviar al Aviso Amigo
        strMsgLog = "Entrando a Facturar - Imprimir_Factura - Proceso_imprimir - ImpFactura..."
        Grabar_ErrLog()
        ' The dialog is modal, so email and the form reset wait until it closes.
        frmImpFactura.ShowDialog()
        strMsgLog = "Saliendo de Facturar - Imprimir_Factura - Proceso_imprimir - ImpFactura..."
        Grabar_ErrLog()

        ' bolInter is reset here and read after the send call to decide success. Both formats or
        ' XML only use Enviar_Email, and PDF only uses Enviar_EmailPdf.
        bolInter = False
        If Len(strEmail1.Trim) > 0 Then
            If chkPdf.Checked = True Or chkXml.Checked = True Then
                If chkPdf.Checked = True And chkXml.Checked = True Then
                    Enviar_Email()
                Else
                    If chkPdf.Checked = True Then
                        Enviar_EmailPdf()
                    Else
                        Enviar_Email()
                    End If
                End If
                If bolInter = False Then
                    Select Case mMet
                        Case 0
                            MessageBox.Show("Hay problemas con el internet." + vbCr + "No se envió el correo electrónico.", "Correo electrónico no enviado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            strMensaje = "No se envió correo.  Error en internet - Rfc."
                        Case 1
                            strMsgLog = "No se envió correo electrónico"
                            lstFacSemMsg.Add(strMsgLog)
                            Grabar_ErrLog()

                    End Select
                Else
                    If chkPdf.Checked = True And chkXml.Checked = True Then
                        strMensaje = "Documento PDF y XML enviado - Kio."
                    Else
                        If chkPdf.Checked = True Then
                            strMensaje = "Documento PDF enviado - Kio."
                        Else
                            If chkXml.Checked = True Then
                                strMensaje = "Documento XML enviado - Kio."
                            Else
                                strMensaje = ""
                            End If
                        End If
                    End If
                End If
            Else
                ' strEmail is tested here, not strEmail1, to tell "not requested" apart from "no
                ' address".
                If Len(strEmail.Trim) > 0 Then
                    strMensaje = "No solicitó enviar correo - Kio."
                Else
                    strMensaje = "Sin correo electrónico - Kio."
                End If
            End If
        Else
            strMensaje = "Sin correo electrónico - Kio."
        End If

        ' Grabar_Mail runs after strMensaje has been set on every branch.
        Grabar_Mail()

        ' The client's email is written back only when it differs from strEmailAnt.
        If strEmailAnt.Trim <> txtEma.Text.Trim Then
            Actualizar_Correo()
        End If

        ' Resetting and loading the next folio prepare the screen for the next sale.
        Proceso_cancelar()
        Leer_FolioInterno()
    End Sub

    ''' <summary>
    ''' The saved CFDI 4 XML is loaded with external resolution turned off, and the Folio attribute
    ''' of the first Comprobante is set to intFolio before saving. A missing element or attribute
    ''' gives Nothing and throws.
    ''' </summary>
    Private Sub Modificar_FolioXml()

        Dim xmlDocFac As New Xml.XmlDocument
        xmlDocFac.XmlResolver = Nothing
        xmlDocFac.Load(strDocXml)
        Dim atrCod As System.Xml.XmlAttributeCollection
        atrCod = xmlDocFac.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0).Attributes
        atrCod("Folio").Value = intFolio
        xmlDocFac.Save(strDocXml)

    End Sub


    ''' <summary>
    ''' The email saved is strEmail1, not the text box. The SQL is built by concatenating PreparaStr
    ''' values, set as the adapter's UpdateCommand and copied to strDatos for Actualiza_Datos.
    ''' </summary>
    Private Sub Actualizar_Correo()

        strClientes = "UPDATE RfcClientes SET RfcClientes_Email = " + PreparaStr(strEmail1) + _
            " WHERE RfcClientes_Cli = " + PreparaStr(txtCli.Text)
        dapClientes.UpdateCommand = New SqlCommand(strClientes, cnnBDRFC)
        strDatos = strClientes
        Actualiza_Datos()

    End Sub

    ''' <summary>
    ''' The form returns to SKU entry: it is reinitialized, frame 1 is reactivated, frames 2 and 3
    ''' are hidden and disabled, the PDV files are deleted, and the SKU box is cleared and focused.
    ''' </summary>
    Private Sub Proceso_cancelar()
        Proceso_inicializar()
        Activar_Fra1()
        fra2.Visible = False
        Inactivar_Fra2()
        fra3.Visible = False
        Inactivar_Fra3()
        Borrar_archivosPdv()
        txtSku.Text = ""
        txtSku.Enabled = True
        txtSku.Focus()
    End Sub

End Class
