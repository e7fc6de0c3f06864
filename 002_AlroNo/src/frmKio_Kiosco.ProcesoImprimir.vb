' Runs the kiosk form's flow for entering items, totalling them and printing the invoice. Each
' concept entered is validated and priced, with VAT split off when configured. It is then written
' as a row of the davCardex view shown in grdCardex, and Calcula_total recomputes the subtotal,
' tax-free amount, tip, VAT and total from every row. Proceso_imprimir takes those totals through
' folio generation, optional stamping, the QR text, saving the invoice and its lines, the print
' dialog and optional e-mail, then resets the form. Many switches are single characters of mVecRfc
' read with Mid, and most data moves through form-level fields shared by these routines.
Option Strict Off
Option Explicit On
Imports AlroNo.clases
Imports System.Xml
Imports System.Data.SqlClient
Imports System.net

Partial Public Class frmKio_Kiosco
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Validates the concept line on screen, normalises its unit price and extension, writes it to
    ''' the grid and clears the entry fields. Each validator can stop the process before anything is
    ''' changed.
    ''' </summary>
    Private Sub Proceso_BorraModifica()

        If Valida_ClaveConcepto() = False Then
            Exit Sub
        End If

        If Valida_Cantidad() = False Then
            Exit Sub
        End If

        If Valida_Unitario() = False Then
            Exit Sub
        End If


        ' Option Strict Off lets the rate string convert implicitly to a number here; the same
        ' happens with the text fields below.
        decPorcIva = strPorcIva

        Try
            ' Unit price text that cannot be converted leaves the price at zero instead of raising
            ' an error.
            decUnit = txtUnitario.Text
        Catch ex As Exception
            decUnit = 0
        End Try

        ' When modSinIva is "1", any key other than "8000" has VAT removed from its entered price.
        ' For example, 116 at a 16% rate gives 116 / 1.16 = 100, then VAT 16 and total 116.
        If modSinIva = "1" AndAlso txtClaveConcepto.Text <> "8000" Then
            decUnit = decUnit / (1 + ((decPorcIva) / 100))
            If modIvaIncluido = "1" Then
                If modSinIva = "1" Then
                    decIva = (decUnit) * ((decPorcIva) / 100)
                    decTotal = CDec(decUnit) + CDec(decIva)
                Else
                    decTotal = CDec(decUnit)
                    decUnit = CDec(decTotal) / (1 + (CDec(decPorcIva) / 100))
                    decUnit = Math.Round(CDec(decUnit), 2)
                    decIva = CDec(decTotal) - CDec(decUnit)
                End If
            Else
                decIva = decUnit * (decPorcIva / 100)
                decTotal = CDec(decUnit) + CDec(decIva)
            End If
        End If

        ' Rounding to two decimals happens before the extension is computed, so the extension uses
        ' the rounded price rather than the raw one.
        decUnit = Math.Round(CDec(decUnit), 2)
        decIva = Math.Round(CDec(decIva), 2)
        txtUnitario.Text = Format(decUnit, "#,##0.00")
        txtUnitario.Text = Format(CDec(txtUnitario.Text), "#,##0.00")
        ' Quantity times unit price, both taken from text and converted implicitly. For example,
        ' quantity "2" and price "100.00" give 200, shown as "200.00".
        lblExtension.Text = txtCantidad.Text * txtUnitario.Text
        lblExtension.Text = Format(CDec(lblExtension.Text), "#,##0.00")
        lblExtension.Visible = False

        ' Order matters: the row is recorded and the totals are recalculated before the entry
        ' fields are cleared.
        Registra_EnGrid()
        Verifica_propina()
        Inicializa_concepto()

    End Sub

    ''' <summary>
    ''' The tip button ends up hidden whether or not the grid has rows.
    ''' </summary>
    Private Sub Verifica_propina()

        If davCardex.Count > 0 Then
            btnProp.Visible = False
        Else
            btnProp.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Returns concept entry to its start state: the key field is editable and empty, quantity and
    ''' price are disabled, and the delete and modify buttons are hidden.
    ''' </summary>
    Private Sub Inicializa_concepto()

        txtClaveConcepto.Enabled = True
        txtClaveConcepto.Text = ""
        lblDescripcionConcepto.Text = ""
        txtCantidad.Text = ""
        txtUnitario.Text = ""
        lblExtension.Text = ""
        lblExtension.Visible = False
        ActivarInactivar_CantidadUnitario(False)
        btnBorrar.Visible = False
        btnModificar.Visible = False

    End Sub


    ''' <summary>
    ''' Writes the current line values held in the shared fields (strPluX, strDesX, decCanX,
    ''' decUniX, decExtX, strUniX) into davCardex, then recomputes the totals.
    ''' </summary>
    Private Sub Registra_EnGrid()

        bolNuevoCardex = True

        If Mid(mVecRfc, 13, 1) <> "1" Then
            If Mid(mVecRfc, 12, 1) = "1" Then
                If Mid(strLinea, 80, 1) = "G" Or Mid(strLinea, 80, 1) = "R" Then
                End If
            End If
        End If

        ' The row's key is taken from modClaveFacManual rather than from the concept field.
        strPluX = modClaveFacManual

        If bolNuevoCardex = True Then
            Try
                ' Mono's read-only grid takes its first row badly while bound (its cursor stays on row 0
                ' from then on): the row is added unbound and the grid bound again below.
                If davCardex.Count = 0 Then grdCardex.DataSource = Nothing
                ' AddNew with BeginEdit/EndEdit commits all six columns together as one new row;
                ' any error is only shown to the user.
                With davCardex.AddNew()
                    .BeginEdit()
                    .Item("aClave") = strPluX
                    .Item("aDescripcion") = strDesX
                    .Item("aCantidad") = decCanX
                    .Item("aUnitario") = decUniX
                    .Item("aExtension") = decExtX
                    .Item("aUnidad") = strUniX
                    .EndEdit()
                End With
                grdCardex.DataSource = davCardex
            Catch exc As Exception
                MessageBox.Show(exc.Message.ToString)
            End Try
        Else
            Try
                ' The editing branch overwrites the row at the grid's current position in place
                ' instead of adding one.
                With davCardex
                    .Item(grdCardex.CurrentRowIndex)("aClave") = strPluX
                    .Item(grdCardex.CurrentRowIndex)("aDescripcion") = strDesX
                    .Item(grdCardex.CurrentRowIndex)("aCantidad") = decCanX
                    .Item(grdCardex.CurrentRowIndex)("aUnitario") = decUniX
                    .Item(grdCardex.CurrentRowIndex)("aExtension") = decExtX
                    .Item(grdCardex.CurrentRowIndex)("aUnidad") = strUniX
                End With
            Catch exc As Exception
                MessageBox.Show(exc.Message.ToString)
            End Try
        End If

        Calcula_total()

    End Sub

    ''' <summary>
    ''' Recomputes all totals by walking every row of davCardex, moving grdCardex.CurrentRowIndex
    ''' from 0 upward. An empty view skips the loop, leaving every total at zero and turning
    ''' printing off.
    ''' </summary>
    Private Sub Calcula_total()

        decSubtotal = 0
        decSubSiva = 0
        decIva = 0
        decTotal = 0
        decPropCdx = 0
        decPorcIva = strPorcIva
        ' The count passes through a string and is converted back implicitly when stored in
        ' intReg.
        intReg = davCardex.Count.ToString

        grdCardex.CurrentRowIndex = 0
        For intI = 1 To intReg
            lblSubtotal.Text = CDec(davCardex.Item(grdCardex.CurrentRowIndex)("aExtension"))
            ' Keys are compared as strings. Rows with keys at or above strNum are left out of all
            ' totals. The tip key strProp goes to decPropCdx, keys from strNumSiva up to strNum go
            ' to the untaxed decSubSiva, and lower keys go to the taxed decSubtotal.
            If davCardex.Item(grdCardex.CurrentRowIndex)("aClave") < strNum Then
                If davCardex.Item(grdCardex.CurrentRowIndex)("aClave") = strProp Then
                    decPropCdx = decPropCdx + CDec(davCardex.Item(grdCardex.CurrentRowIndex)("aExtension"))
                Else
                    If davCardex.Item(grdCardex.CurrentRowIndex)("aClave") >= strNumSiva Then
                        decSubSiva = decSubSiva + CDec(davCardex.Item(grdCardex.CurrentRowIndex)("aExtension"))
                    Else
                        decSubtotal = decSubtotal + CDec(davCardex.Item(grdCardex.CurrentRowIndex)("aExtension"))
                    End If
                End If
            End If
            grdCardex.CurrentRowIndex = intI
        Next

        decSubtotal = Math.Round(CDec(decSubtotal), 2)

        ' Prices that already include VAT are split back out of the taxed subtotal. For example,
        ' 116 at 16% gives a subtotal of 100.00 and VAT of 16.00. Otherwise VAT is added on top:
        ' 100 gives VAT 16.00 and a total of 116.00.
        If modIvaIncluido = "1" Then
            If modSinIva = "1" Then
                decIva = decSubtotal * (decPorcIva / 100)
                decIva = Math.Round(CDec(decIva), 2)
                decTotal = decSubtotal + decIva
            Else
                decTotal = CDec(decSubtotal)
                decSubtotal = CDec(decTotal) / (1 + (CDec(decPorcIva) / 100))
                decSubtotal = Math.Round(CDec(decSubtotal), 2)
                decIva = CDec(decTotal) - CDec(decSubtotal)
            End If
        Else
            decIva = decSubtotal * (decPorcIva / 100)
            decIva = Math.Round(CDec(decIva), 2)
            decTotal = decSubtotal + decIva
        End If

        decSubtotal = Math.Round(CDec(decSubtotal), 2)
        decIva = Math.Round(CDec(decIva), 2)

        ' Untaxed amounts and tips join the subtotal only after VAT is worked out, so they never
        ' carry tax. For example, taxed 100 + untaxed 20 + tip 10 with VAT 16 gives a subtotal of
        ' 130 and a total of 146.
        decSubtotal = CDec(decSubtotal) + CDec(decSubSiva) + CDec(decPropCdx)
        decTotal = decSubtotal + decIva

        If decPropCdx <> 0 Then
            txtPropina.Text = Format(decPropCdx, "#,##0.00").ToString
        End If


        lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
        lblIva.Text = Format(decIva, "##0.00").ToString
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString
        lblReg.Text = davCardex.Count.ToString
        ' Leaves the grid cursor on the last row, because the loop advanced it one step past the
        ' end.
        grdCardex.CurrentRowIndex = intReg - 1

        ' Printing, the message field and tip entry are enabled only when at least one row exists;
        ' the folio field stays disabled in both cases.
        If Val(lblReg.Text) > 0 Then
            ActivarInactivar_Imprimir(True)
            ActivarInactivar_Mensaje(True)
            txtPropina.Enabled = True
            ctxtFolio.Enabled = False
        Else
            ActivarInactivar_Imprimir(False)
            ActivarInactivar_Mensaje(False)
            txtPropina.Enabled = False
            ctxtFolio.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Fills in the client chosen in a lookup. An empty RFC key sends focus back to the RFC field;
    ''' otherwise the client code is copied into txtCli and mCliCve. Focus then moves to the concept
    ''' field in both cases.
    ''' </summary>
    Private Sub Proceso_consultarClientes()

        Cursor.Current = Cursors.WaitCursor
        Cursor.Current = Cursors.Default

        If modClaveRfc = "" Then
            txtClaveRfc.Focus()
        Else
            txtCli.Text = modClaveCli
            mCliCve = txtCli.Text.Trim
        End If

        txtClaveConcepto.Focus()

    End Sub

    ''' <summary>
    ''' Applies the concept chosen in a lookup. A concept without error enables quantity and price,
    ''' loads its data, locks the key and moves to quantity; an error resets the concept entry.
    ''' </summary>
    Private Sub Proceso_consultarConceptos()

        If modClaveConcepto = "" Then
            txtClaveConcepto.Focus()
        Else
            txtClaveConcepto.Text = modClaveConcepto
            If bolErrorConcepto = False Then
                ActivarInactivar_CantidadUnitario(True)
                Leer_Concepto()
                txtClaveConcepto.Enabled = False
                txtCantidad.Focus()
            Else
                Inicializa_concepto()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Completes a sale. The steps run in order: generate the folio, stamp it if enabled, build the
    ''' QR text, save the invoice and lines, print, e-mail and log the mail status, then reset the
    ''' form and read the next folio.
    ''' </summary>
    Private Sub Proceso_imprimir()

        Generar_FolioAntesDeTimbrar()

        decTotal = Math.Round(decTotal, 2)
        ' Produces the total written in words for the printout, using currency code "P".
        claImpTxt.Clase_DblImporte = decTotal
        claImpTxt.Clase_StrImporte = ""
        claImpTxt.Clase_StrMoneda = "P"
        claImpTxt.Clase_ConvierteImporteAtexto()
        modImpTxt = claImpTxt.Clase_StrImporte

        modTotal = decTotal
        mFePedImp = ""
        mFeFecImp = ""
        mFeAduImp = ""

        modStaRei = "K"

        mFec = Format(dtpFecha.Value.Date, "dd-MM-yyyy").ToString

        mUuid = ""
        mFecCert = ""
        mQrcode = ""
        mCadOriCerSat = ""
        mSelloSat = ""
        mCertSat = ""

        mRegFis = txtRegFis.Text.Trim
        mForPag = txtForPag.Text.Trim
        mMetPag = txtMetPag.Text.Trim
        ' The account field falls back to "0000" when it is empty or cannot be read.
        Try
            mCtaPag = txtCtaPag.Text.Trim
        Catch ex As Exception
            mCtaPag = "0000"
        End Try
        If Len(mCtaPag) = 0 Then
            mCtaPag = "0000"
        End If

        AsigarCampos_FacElec()

        'Asignando variable de nombre de PAC...
        mNomPac = ""

        strDocXml = mPathCfd & strReferencia & ".xml"

        ' Character 8 of mVecRfc switches stamping on. mNumPac chooses the stamping routine, and
        ' its name is kept for the error message.
        If Mid(mVecRfc, 8, 1) = "1" Then

            Cursor.Current = Cursors.WaitCursor

            bolTimbrar = False
            strMsgTim = ""
            'Aquí se asigna el PAC...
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

            ' On a failed stamp the generated XML is deleted and the sale stops here. Unless
            ' character 35 of mVecRfc is "1", the folio is first recorded as not stamped and the
            ' internal folio is re-read so the screen shows the next one.
            If bolTimbrar = False Then
                Try
                    Kill(strDocXml)
                Catch ex As Exception
                End Try
                MessageBox.Show("Error al timbrar la factura." & vbCr & _
                                vbCr & "Verique que haya internet." & vbCr & _
                                strMsgTim & vbCr & vbCr & _
                                "Comuniquese con el PAC " & mNomPac & ", que es con el que contrató el servicio de timbrado.", _
                                "Timbre NO autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Stop)

                If Mid(mVecRfc, 35, 1) <> "1" Then
                    Registrar_FolioNoTimbrado()
                    Leer_FolioInterno()
                    lblFactura.Text = strFolio
                End If

                Exit Sub
            Else
                ' The success message is shown only when character 10 of mVecRfc is "0".
                If Mid(mVecRfc, 10, 1) = "0" Then
                    MessageBox.Show("Factura timbrada con exito.", _
                                    "Timbre autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If

        End If


        strLinea = "?re=" & modRfcX
        strLinea = strLinea + "&rr=" & mCliRfcX
        strImp = decTotTot.ToString

        ' Splits decTotTot into a zero-padded 10-digit integer part and a 6-digit decimal part.
        ' For example, 1234.5 gives "0000001234" and "5", padded to "0000001234.500000". A whole
        ' amount gives a decimal string of "0", which becomes "000000".
        decEnt = Int(decTotTot)
        decDec = CDec(decTotTot) - CDec(decEnt)
        strEnt = decEnt.ToString.Trim
        strDec = decDec.ToString.Trim
        strDec = Mid(strDec, 3)
        strEnt = StrDup(10 - Len(strEnt), "0") & strEnt
        strDec = strDec & StrDup(6 - Len(strDec), "0")
        strImp = strEnt & "." & strDec

        strLinea = strLinea + "&tt=" & strImp
        strLinea = strLinea + "&id=" & mUuid

        mQrcode = strLinea

        If Mid(mVecRfc, 8, 1) = "1" Then
            ' With stamping on, the QR text is written to a file under modPathBmp and also passed
            ' as an argument to an external QRCode.exe. The sale waits until that process exits
            ' before saving.
            FileOpen(1, modPathBmp & "\" & modQrCodeTxt, OpenMode.Output)
            Print(1, strLinea)
            FileClose(1)
            Try
                proLoc = New Process
                proLoc.StartInfo.FileName = strPF & strDirSie & "\Facturación Rfc\" & "QRCode.exe"
                proLoc.StartInfo.Arguments = mQrcode
                proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                proLoc.Start()
                proLoc.WaitForExit()
                proLoc.Close()

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' The invoice and its lines are saved before the invoice is read back by number for
        ' printing.
        Grabar_factura()
        Grabar_cardex()
        modStrFactura = intFolio.ToString

        If Mid(mVecRfc, 1, 1) = "1" Then
            strFactura = "SELECT * FROM vwRfcFactura WHERE aNumeroFactura = " & PreparaStr(modStrFactura)
        Else
            strFactura = "SELECT * FROM vwRfcFactura WHERE aNumeroFactura = " & PreparaStr(modStrFactura)
        End If
        Leer_Factura2()

        If Mid(mVecRfc, 8, 1) = "1" Then
            Cargar_Imagen()
        End If

        modDataView = davFactura
        modMensaje = txtMensaje.Text
        mMail = ""
        ' The mail note for the printout names which attachments go to strEmail1; it stays empty
        ' when no address or no attachment is chosen.
        If Len(strEmail1.Trim) > 0 Then
            If chkPdf.Checked And chkXml.Checked Then
                mMail = "Documento PDF y XML enviado a: " & strEmail1.Trim
            Else
                If chkPdf.Checked Then
                    mMail = "Documento PDF enviado a: " & strEmail1.Trim
                Else
                    If chkXml.Checked Then
                        mMail = "Documento XML enviado a: " & strEmail1.Trim
                    Else
                        mMail = ""
                    End If
                End If
            End If
        End If

        ' The print dialog is modal, so e-mail sending starts only after it closes.
        frmImpFactura.ShowDialog()

        ' bolInter is cleared before sending; if it is still False afterwards, that is reported as
        ' an internet failure.
        bolInter = False

        If Len(strEmail1.Trim) > 0 Then

            If chkPdf.Checked Or chkXml.Checked Then

                frmEnviando.Show("Enviando Email...")

                ' PDF plus XML, or XML alone, go through Enviar_Email; PDF alone goes through
                ' Enviar_EmailPdf.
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
                    Beep()
                    MessageBox.Show("Hay problemas con el internet." & _
                                    vbCr & "No se envió el correo electrónico.", _
                                    "Correo electrónico no enviado...", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    strMensaje = "No se envió correo.  Error en internet - Kio."
                Else
                    If chkPdf.Checked And chkXml.Checked Then
                        strMensaje = "Documento PDF y XML enviado - Kio."
                    Else
                        If chkPdf.Checked Then
                            strMensaje = "Documento PDF enviado - Kio."
                        Else
                            If chkXml.Checked Then
                                strMensaje = "Documento XML enviado - Kio."
                            Else
                                strMensaje = ""
                            End If
                        End If
                    End If
                End If


                frmEnviando.Hide()

            Else

                If Len(strEmail.Trim) > 0 Then
                    strMensaje = "No solicitó enviar correo - Kio."
                Else
                    strMensaje = "Sin correo electrónico - Kio."
                End If

            End If

        Else

            strMensaje = "Sin correo electrónico - Kio."

        End If


        ' The status text in strMensaje is logged for every sale, including when no mail was sent.
        Grabar_Mail()

        ' The client's stored e-mail is updated only when the address differs from the one loaded
        ' with the client.
        If strEmailAnt.Trim <> txtEmail.Text.Trim Then
            Actualizar_Correo()
        End If

        Proceso_cancelar()

        Leer_FolioInterno()

    End Sub

    ''' <summary>
    ''' Opens the saved XML and sets the folio attribute on the first Comprobante element in the CFD
    ''' version 3 namespace, then saves the file. The document must contain that element.
    ''' </summary>
    Private Sub Modificar_FolioXml()

        Dim xmlX As XmlDocument = New XmlDocument
        Dim attsX As XmlAttributeCollection

        xmlX.Load(strDocXml)
        attsX = xmlX.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/3")(0).Attributes
        attsX("folio").Value = intFolio
        xmlX.Save(strDocXml)

    End Sub

    ''' <summary>
    ''' Builds an UPDATE that stores strEmail1 for the client in txtCli, with values quoted by
    ''' PreparaStr, and runs it through Actualiza_Datos using strDatos.
    ''' </summary>
    Private Sub Actualizar_Correo()

        strClientes = "UPDATE RfcClientes " & _
                      "SET RfcClientes_Email = " & PreparaStr(strEmail1) & " " & _
                      "WHERE RfcClientes_Cli = " & PreparaStr(txtCli.Text)

        dapClientes.UpdateCommand = New SqlCommand(strClientes, cnnBDRFC)
        strDatos = strClientes
        Actualiza_Datos()

    End Sub

    ''' <summary>
    ''' Resets the form for a new sale and leaves only RFC key entry and client creation available,
    ''' with focus on the RFC key.
    ''' </summary>
    Private Sub Proceso_cancelar()

        Proceso_inicializar()

        txtCli.Enabled = False
        'Quitando que el sku sea editable...
        txtSku.Text = ""
        txtSku.Enabled = False
        cmbMetPag.Visible = False
        lblMetPag.Visible = False
        cmbForPag.Visible = False
        'nuevo cliente
        txtClaveRfc.Text = ""
        txtClaveRfc.Enabled = True
        btnAltCli.Enabled = True
        txtEmail.Text = ""
        txtEmail.Enabled = False
        txtClaveRfc.Focus()

    End Sub

    ''' <summary>
    ''' Looks up clients by the RFC key on screen and exposes the result as davClientes. Errors are
    ''' shown to the user, and the connection is closed and disposed whether or not the query
    ''' succeeds.
    ''' </summary>
    Private Sub Leer_Rfc2()

        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = " & PreparaStr(txtClaveRfc.Text)

            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFC)
            dasClientes = New DataSet
            dapClientes.Fill(dasClientes, "tblClientes")
            If Not dasClientes Is Nothing Then
                davClientes = New DataView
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

End Class
