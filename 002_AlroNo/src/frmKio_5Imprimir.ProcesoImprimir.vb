' Runs the whole invoice issue flow for this kiosk form: it fixes the total and its amount in
' words, gathers the payment and electronic-invoice fields, stamps the XML through the contracted
' provider when the configuration allows it, builds the QR text, saves the invoice and cardex,
' shows the print dialog, then emails the documents and logs the result. Shared module-level
' fields carry data between steps, so Proceso_imprimir must run its steps in order. Leer_Rfc and
' Leer_Cli load a customer row by key into those fields and labels. Proceso_cancelar resets the
' form for the next sale.
Imports System.Drawing.Imaging
Imports System.Data.SqlClient
Imports System.Data
Partial Public Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form
    Private Sub Proceso_imprimir()
        ' The folio is generated first because every later step (the XML path, the saved invoice,
        ' the query by invoice number) works from it.
        Generar_FolioAntesDeTimbrar()
        ' Rounding to two decimals here means the amount in words, modTotal and the value sent for
        ' stamping all use the same figure.
        decTotal = Math.Round(decTotal, 2)
        claImpTxt.Clase_DblImporte = Convert.ToDouble(decTotal)
        ' The text output is cleared before the conversion so that a failed conversion leaves an
        ' empty string instead of the previous invoice's words; "P" is the currency code passed to
        ' the converter.
        claImpTxt.Clase_StrImporte = ""
        claImpTxt.Clase_StrMoneda = "P"
        claImpTxt.Clase_ConvierteImporteAtexto()
        modImpTxt = claImpTxt.Clase_StrImporte
        modTotal = decTotal
        ' Customs, certification and SAT fields are reset so no value from the previous invoice
        ' reaches AsignarCampos_FacElec or the printout.
        mFePedImp = ""
        mFeFecImp = ""
        mFeAduImp = ""
        modStaRei = "K"
        datFecha = dtpFecha.Value.Date
        mFec = Format(datFecha, "dd-MM-yyyy").ToString
        mUuid = ""
        mFecCert = ""
        mQrcode = ""
        mCadOriCerSat = ""
        mSelloSat = ""
        mCertSat = ""
        mForPag = txtForPag.Text.Trim()
        mMetPag = txtMetPag.Text.Trim()
        Try
            mCtaPag = txtCtaPag.Text.Trim()
        Catch ex As Exception
            mCtaPag = "0000"
        End Try
        ' An empty payment account falls back to "0000", the same value the Catch uses.
        If Len(mCtaPag) = 0 Then mCtaPag = "0000"
        AsignarCampos_FacElec()
        mNomPac = ""
        ' The XML is written at this path; it is deleted below if stamping fails.
        strDocXml = mPathCfd & strReferencia & ".xml"
        ' Character 8 of the configuration vector turns stamping on; when it is not "1" the
        ' invoice goes straight to QR text, saving and printing with an empty UUID.
        If Mid(mVecRfc, 8, 1) = "1" Then
            Cursor.Current = Cursors.WaitCursor
            bolTimbrar = False
            strMsgTim = ""
            ' mNumPac picks the provider routine; each routine must set bolTimbrar to True on
            ' success and may put the provider's reply in strMsgTim, which the error message
            ' shows.
            Select Case mNumPac
                Case 0
                    mNomPac = "Solución Factible"
                    SolucionFactible()
                Case 1
                    mNomPac = "Buzón Fiscal"
                    BuzonFiscal()
                Case 2
                    mNomPac = "Edicom"
            End Select
            Cursor.Current = Cursors.Default
            ' On a failed stamp the XML file is removed; errors from Kill are ignored, for example
            ' when the file was never written.
            If bolTimbrar = False Then
                Try
                    Kill(strDocXml)
                Catch ex As Exception

                End Try
                MessageBox.Show("Error al timbrar la factura." & vbCr & vbCr & "Verique que haya internet." & vbCr & strMsgTim & vbCr & vbCr & "Comuniquese con el PAC " & mNomPac & ", que es con el que contrató el servicio de timbrado.", "Timbre NO autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' When character 35 is "1", the flow stops here and the folio is not recorded;
                ' otherwise the folio is registered as not stamped, the next internal folio is
                ' read and shown, and nothing is saved or printed.
                If Mid(mVecRfc, 35, 1) = "1" Then Exit Sub
                Registrar_FolioNoTimbrado()
                Leer_FolioInterno()
                lblFactura.Text = strFolio
                Exit Sub
            Else
                ' Character 10 set to "0" shows a success message; any other value stamps
                ' silently.
                If Mid(mVecRfc, 10, 1) = "0" Then MessageBox.Show("Factura timbrada con exito.", "Timbre autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
        ' Builds the QR query string from the issuer RFC, the customer RFC, the total and the
        ' UUID, which is empty when stamping is off.
        strLinea = "?re=" & modRfcX ' rfc emisor
        strLinea = strLinea & "&rr=" & mCliRfcX ' rfc del cliente
        strImp = decTotTot.ToString()
        ' The total is split into integer and fraction parts so each can be padded to a fixed
        ' width.
        decEnt = Int(decTotTot)
        decDec = decTotTot - decEnt
        strEnt = decEnt.ToString.Trim()
        strDec = decDec.ToString.Trim()
        ' Mid from position 3 drops the leading "0." of the fraction's text; a zero fraction gives
        ' "0", so this yields an empty string that the padding below turns into six zeros.
        strDec = Mid(strDec, 3)
        strEnt = StrDup(10 - Len(strEnt), "0") & strEnt
        strDec = strDec & StrDup(6 - Len(strDec), "0")
        ' Example: decTotTot 1234.5 gives strEnt "0000001234" and strDec "500000", so strImp is
        ' "0000001234.500000".
        strImp = strEnt & "." & strDec
        strLinea = strLinea & "&tt=" & strImp ' total de la factura
        strLinea = strLinea & "&id=" & mUuid ' folio fiscal
        mQrcode = strLinea
        If Mid(mVecRfc, 8, 1) = "1" Then
            ' The QR text is written to a file in the image folder and is also passed as the
            ' argument to the external QRCode.exe.
            FileOpen(1, modPathBmp & "\" & modQrCodeTxt, OpenMode.Output)
            Print(1, strLinea)
            FileClose(1)
            Try
                proLoc = New Process()
                proLoc.StartInfo.FileName = strPF & strDirSie & "\Facturación Rfc\QRCode.exe"
                proLoc.StartInfo.Arguments = mQrcode
                proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                proLoc.Start()
                ' The external program is awaited so that it has finished before the invoice is
                ' saved and its image loaded; a launch error is shown but does not stop the flow.
                proLoc.WaitForExit()
                proLoc.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        Grabar_factura()
        Grabar_cardex()
        ' The folio saved by Grabar_factura is the key used to read the invoice back from
        ' vwRfcFactura for printing; both branches build the same query.
        modStrFactura = intFolio.ToString()
        If Mid(mVecRfc, 1, 1) = "1" Then
            strFactura = "SELECT * FROM vwRfcFactura WHERE aNumeroFactura = " & PreparaStr(modStrFactura)
        Else
            strFactura = "SELECT * FROM vwRfcFactura WHERE aNumeroFactura = " & PreparaStr(modStrFactura)
        End If
        Leer_Factura2()
        If Mid(mVecRfc, 8, 1) = "1" Then
            Cargar_Imagen()
        End If
        ' The invoice view, the free-text message and mMail are handed to frmImpFactura through
        ' module fields, so they must be set before ShowDialog.
        modDataView = davFactura
        modMensaje = txtMensaje.Text
        mMail = ""
        If Len(strEmail1.Trim) > 0 Then
            ' mMail only describes what will be sent, for the printout; the actual sending happens
            ' after the dialog closes.
            If chkPdf.Checked And chkXml.Checked = True Then
                mMail = "Documento PDF y XML enviado a: " & strEmail1.Trim()
            ElseIf chkPdf.Checked = True Then
                mMail = "Documento PDF enviado a: " & strEmail1.Trim()
            ElseIf chkXml.Checked = True Then
                mMail = "Documento XML enviado a: " & strEmail1.Trim()
            Else
                mMail = ""
            End If
        End If
        frmImpFactura.ShowDialog()
        ' bolInter is cleared before sending; the send routines must set it to True, or the flow
        ' reports an internet failure.
        bolInter = False
        If Len(strEmail1.Trim) > 0 Then
            If chkPdf.Checked Or chkXml.Checked Then
                ' Both attachments and XML-only both go through Enviar_Email; only the PDF-only
                ' case uses Enviar_EmailPdf.
                If chkPdf.Checked And chkXml.Checked Then
                    Enviar_Email()
                ElseIf chkPdf.Checked Then
                    Enviar_EmailPdf()
                Else
                    Enviar_Email()
                End If
                If bolInter = False Then
                    Beep()
                    MessageBox.Show("Hay problemas con el internet." & vbCr & "No se envió el correo electrónico.", "Correo electrónico no enviado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    strMensaje = "No se envió correo.  Error en internet - Kio."
                Else
                    If chkPdf.Checked And chkXml.Checked Then
                        strMensaje = "Documento PDF y XML enviado - Kio."
                    ElseIf chkPdf.Checked = True Then
                        strMensaje = "Documento PDF enviado - Kio."
                    ElseIf chkXml.Checked = True Then
                        strMensaje = "Documento XML enviado - Kio."
                    Else
                        strMensaje = ""
                    End If
                End If
            Else
                ' With no attachment chosen, the log text depends on whether the customer has an
                ' address on file in strEmail.
                If Len(strEmail.Trim) > 0 Then
                    strMensaje = "No solicitó enviar correo - Kio."
                Else
                    strMensaje = "Sin correo electrónico - Kio."
                End If
            End If
        Else
            strMensaje = "Sin correo electrónico - Kio."
        End If
        ' The outcome in strMensaje is logged in every branch, including when no mail was sent.
        Grabar_Mail()
        ' strEmailAnt holds the address loaded with the customer; if the typed address differs,
        ' the customer record is updated.
        If strEmailAnt.Trim <> txtEmail.Text.Trim Then
            Actualizar_Correo()
        End If
        ' After a completed sale the form is reset and the next internal folio is read, mirroring
        ' the failure path above.
        Proceso_cancelar()
        Leer_FolioInterno()
    End Sub
    ''' <summary>
    ''' Opens the XML at strDocXml, finds the first Comprobante element in the SAT CFD 3 namespace
    ''' and overwrites its folio attribute with intFolio; if no such element exists, Item(0) is
    ''' Nothing and the access throws.
    ''' </summary>
    Private Sub Modificar_FolioXml()
        Dim attCol As Xml.XmlAttributeCollection
        Dim docXml As New Xml.XmlDocument()
        docXml.Load(strDocXml)
        attCol = docXml.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3").Item(0).Attributes()
        attCol("folio").Value = CStr(intFolio)
        docXml.Save(strDocXml)
    End Sub
    ''' <summary>
    ''' Writes strEmail1 as the customer's email, keyed by the customer code in txtCli; the SQL text
    ''' is passed to Actualiza_Datos through strDatos, and both values go through PreparaStr.
    ''' </summary>
    Private Sub Actualizar_Correo()
        strClientes = "UPDATE RfcClientes SET RfcClientes_Email = " & PreparaStr(strEmail1) & " WHERE RfcClientes_Cli = " & PreparaStr(txtCli.Text)
        dapClientes.UpdateCommand = New SqlCommand(strClientes, cnnBDRFC)
        strDatos = strClientes
        Actualiza_Datos()
    End Sub
    ''' <summary>
    ''' After Proceso_inicializar, locks the customer and SKU fields, hides the payment combos and
    ''' leaves only the RFC key editable and focused, so the next sale starts by entering an RFC.
    ''' </summary>
    Private Sub Proceso_cancelar()
        Proceso_inicializar()
        txtCli.Enabled = False
        txtSku.Text = ""
        txtSku.Enabled = False
        cmbMetPag.Visible = False : lblMetPag.Visible = False
        cmbForPag.Visible = False
        txtClaveRfc.Text = ""
        txtClaveRfc.Enabled = True
        btnAltCli.Enabled = True
        txtEmail.Text = ""
        txtEmail.Enabled = False
        txtClaveRfc.Focus()
    End Sub
    ''' <summary>
    ''' Loads every RfcClientes row whose ClaveRfc equals the text box into davClientes through a
    ''' parameterized query; errors are shown and the connection is closed in every case.
    ''' </summary>
    Private Sub Leer_Rfc2()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = @ClaveRfc"
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFC)
            ' If() turns a Nothing text into an empty string so the parameter always has a value.
            dapClientes.SelectCommand.Parameters.AddWithValue("@ClaveRfc", If(txtClaveRfc.Text, ""))
            dasClientes = New DataSet()
            dapClientes.Fill(dasClientes, "tblClientes")
            If Not dasClientes Is Nothing Then
                davClientes = New DataView()
                davClientes = dasClientes.Tables("tblClientes").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            dapClientes.Dispose()
            dasClientes.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the customer whose code is mCliCve and copies each column into the mCli fields and
    ''' labels; bolExisteRegistro is True only when a row was read.
    ''' </summary>
    Private Sub Leer_Rfc()
        mCliRfc = ""
        strAddenda = ""
        Try
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = @Cli"
            cmdClientes = New SqlCommand(strClientes, cnnBDRFC)
            ' The same parameterized query is set on both the command used for reading and the
            ' adapter's SelectCommand.
            cmdClientes.Parameters.AddWithValue("@Cli", If(mCliCve, ""))
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFC)
            dapClientes.SelectCommand.Parameters.AddWithValue("@Cli", If(mCliCve, ""))
            darClientes = cmdClientes.ExecuteReader()
            If darClientes.HasRows Then
                If darClientes.Read Then
                    mCliCve = txtCli.Text.Trim()
                    ' Each column is read by ordinal inside its own Try, so a NULL or non-string
                    ' value becomes an empty string instead of stopping the load; column 0
                    ' overwrites mCliCve with the stored code.
                    Try : mCliCve = darClientes.GetString(0).Trim() : Catch ex As Exception : mCliCve = "" : End Try
                    txtCli.Text = mCliCve
                    Try : mCliRfc = darClientes.GetString(1).Trim() : Catch ex As Exception : mCliRfc = "" : End Try
                    txtClaveRfc.Text = mCliRfc
                    Try : mCliCurp = darClientes.GetString(2).Trim() : Catch ex As Exception : mCliCurp = "" : End Try
                    Try : lblNombre.Text = darClientes.GetString(3).Trim() : Catch ex As Exception : lblNombre.Text = "" : End Try
                    mCliNom = lblNombre.Text.Trim
                    Try : mCliDom = darClientes.GetString(4).Trim() : Catch ex As Exception : mCliDom = "" : End Try
                    Try : lblColonia.Text = darClientes.GetString(5).Trim() : Catch ex As Exception : lblColonia.Text = "" : End Try
                    mCliCol = lblColonia.Text.Trim
                    Try : mCliCp = darClientes.GetString(6).Trim() : Catch ex As Exception : mCliCp = "" : End Try
                    Try : strCveCiu = darClientes.GetString(9).Trim() : Catch ex As Exception : strCveCiu = "" : End Try
                    ' strCveCiu must be set before Leer_CiudadCli, which supplies mCliCiu and
                    ' mCliEdo for the city label.
                    Leer_CiudadCli()
                    lblCiudad.Text = mCliCiu & ", " & mCliEdo & "    CP " & mCliCp
                    Try : mCliFol = darClientes.GetString(10).Trim() : Catch ex As Exception : mCliFol = "" : End Try
                    Try : strClaveIva = darClientes.GetString(12).Trim() : Catch ex As Exception : strClaveIva = "" : End Try
                    ' strClaveIva is read just before Leer_Iva for the same reason.
                    Leer_Iva()
                    Try : strEmail = darClientes.GetString(14).Trim() : Catch ex As Exception : strEmail = "" : End Try
                    strEmail1 = strEmail
                    txtEmail.Text = strEmail1
                    ' All three email fields start from the stored address; strEmailAnt keeps the
                    ' original so Proceso_imprimir can detect an edit.
                    strEmailAnt = strEmail1
                    Try : mCliNum = darClientes.GetString(15).Trim() : Catch ex As Exception : mCliNum = "" : End Try
                    lblDireccion.Text = mCliDom & "  " & mCliNum
                    Try : mCliMun = darClientes.GetString(16).Trim() : Catch ex As Exception : mCliMun = "" : End Try
                    Try : strEmail2 = darClientes.GetString(17).Trim() : Catch ex As Exception : strEmail2 = "" : End Try
                    ' The mail and copy labels get the addresses only when PDF is checked; they
                    ' stay hidden in every branch.
                    If chkPdf.Checked Then
                        lblMail.Visible = False : lblMail.Text = strEmail.Trim()
                        If Len(strEmail2.Trim) > 0 Then
                            lblCopia.Visible = False : lblCopia.Text = strEmail2.Trim
                        Else
                            lblCopia.Visible = False : lblCopia.Text = ""
                        End If
                    Else
                        lblMail.Visible = False : lblMail.Text = ""
                        lblCopia.Visible = False : lblCopia.Text = ""
                    End If
                    Try : strAddenda = darClientes.GetString(18).Trim() : Catch ex As Exception : strAddenda = "" : End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdClientes.Dispose()
            dapClientes.Dispose()
            darClientes.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        ' The addenda frame stays hidden either way; when the customer has addenda data, both
        ' addenda combos are reset to their first item.
        If strAddenda = "" Then
            fraAddenda.Visible = False
        Else
            fraAddenda.Visible = False
            cmbSoc.SelectedIndex = 0
            cmbDiv.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Works like Leer_Rfc but looks up modClaveCli and keeps that value as the customer code
    ''' instead of reading column 0; the city label omits the postal code here.
    ''' </summary>
    Private Sub Leer_Cli()
        mCliRfc = ""
        strAddenda = ""
        Try
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = @Cli"
            cmdClientes = New SqlCommand(strClientes, cnnBDRFC)
            cmdClientes.Parameters.AddWithValue("@Cli", If(modClaveCli, ""))
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFC)
            dapClientes.SelectCommand.Parameters.AddWithValue("@Cli", If(modClaveCli, ""))
            darClientes = cmdClientes.ExecuteReader()
            If darClientes.HasRows Then
                If darClientes.Read Then
                    mCliCve = modClaveCli
                    txtCli.Text = mCliCve
                    Try : mCliRfc = darClientes.GetString(1).Trim() : Catch ex As Exception : mCliRfc = "" : End Try
                    Try : mCliCurp = darClientes.GetString(2).Trim() : Catch ex As Exception : mCliCurp = "" : End Try
                    Try : lblNombre.Text = darClientes.GetString(3).Trim() : Catch ex As Exception : lblNombre.Text = "" : End Try
                    mCliNom = lblNombre.Text.Trim
                    Try : mCliDom = darClientes.GetString(4).Trim() : Catch ex As Exception : mCliDom = "" : End Try
                    ' Column 15 is appended to the street as the exterior number; if it cannot be
                    ' read, only the street is shown.
                    Try : lblDireccion.Text = mCliDom & " " & darClientes.GetString(15).Trim() : Catch ex As Exception : lblDireccion.Text = mCliDom : End Try   ' Num Ext
                    Try : lblColonia.Text = darClientes.GetString(5).Trim() : Catch ex As Exception : lblColonia.Text = "" : End Try
                    mCliCol = lblColonia.Text.Trim
                    Try : mCliCp = darClientes.GetString(6).Trim() : Catch ex As Exception : mCliCp = "" : End Try
                    Try : strCveCiu = darClientes.GetString(9).Trim() : Catch ex As Exception : strCveCiu = "" : End Try
                    Leer_CiudadCli()
                    Try : lblCiudad.Text = mCliCiu & ", " & mCliEdo : Catch ex As Exception : lblCiudad.Text = "" : End Try
                    Try : mCliFol = darClientes.GetString(10).Trim() : Catch ex As Exception : mCliFol = "" : End Try
                    Try : strClaveIva = darClientes.GetString(12).Trim() : Catch ex As Exception : strClaveIva = "" : End Try
                    Leer_Iva()
                    Try : strEmail = darClientes.GetString(14).Trim() : Catch ex As Exception : strEmail = "" : End Try
                    strEmail1 = strEmail
                    txtEmail.Text = strEmail1
                    strEmailAnt = strEmail1
                    Try : mCliNum = darClientes.GetString(15).Trim() : Catch ex As Exception : mCliNum = "" : End Try
                    Try : mCliMun = darClientes.GetString(16).Trim() : Catch ex As Exception : mCliMun = "" : End Try
                    Try : strEmail2 = darClientes.GetString(17).Trim() : Catch ex As Exception : strEmail2 = "" : End Try
                    If chkPdf.Checked Then
                        lblMail.Visible = False : lblMail.Text = strEmail.Trim()
                        If Len(strEmail2.Trim) > 0 Then
                            lblCopia.Visible = False : lblCopia.Text = strEmail2.Trim
                        Else
                            lblCopia.Visible = False : lblCopia.Text = ""
                        End If
                    Else
                        lblMail.Visible = False : lblMail.Text = ""
                        lblCopia.Visible = False : lblCopia.Text = ""
                    End If
                    ' Column 18 fills strAddenda, which decides below whether the addenda combos
                    ' are reset.
                    Try : strAddenda = darClientes.GetString(18).Trim() : Catch ex As Exception : strAddenda = "" : End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdClientes.Dispose()
            dapClientes.Dispose()
            darClientes.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        If strAddenda = "" Then
            fraAddenda.Visible = False
        Else
            fraAddenda.Visible = False
            cmbSoc.SelectedIndex = 0
            cmbDiv.SelectedIndex = 0

        End If
    End Sub

End Class
