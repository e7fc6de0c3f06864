' Loads a client's fiscal data into the invoice form and builds extra tax rows for the invoice's
' second grid view. Verificar_Base0 and Verificar_Ieps set form-level fields such as decBase,
' decTasa, decImp and strImpuesto, then call Registra_EnGridG2. Registra_EnGridG2 merges those
' fields with the header row davFactura(intI) into a new davFactura2 row, so intI must point at
' the current header before either check runs. Leer_Rfc reads one RfcClientes row by client code
' into module fields and labels. Modificar_FolioXml rewrites the folio in the stamped XML file,
' and Proceso_cancelar resets the form.
Imports System.Xml
Imports System.Data.SqlClient

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' When decBase0 is positive, adds a zero-rate IVA row whose base is decBase0 and whose concept
    ''' fields are blank, so the row carries only the tax breakdown. For example, decBase0 = 150
    ''' gives aBase "150.00", aTasaOcuota "0.000000" and aImporte "0.00". A zero or negative
    ''' decBase0 adds nothing.
    ''' </summary>
    Private Sub Verificar_Base0()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' CAMBIO 02 02 2019
        If decBase0 > 0 Then
            decBase = decBase0
            decIva = 0
            decTasa = 0
            strClave = ""
            strDesc = ""
            intCan = 0
            strCveSat = ""
            strUniSat = ""
            decUnit = 0
            decExt = 0
            decImp = 0
            decDsc = 0
            strImpuesto = "002 IVA"

            Registra_EnGridG2()
        End If
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' CAMBIO 02 02 2019
    End Sub

    ''' <summary>
    ''' When decIeps is positive, adds an IEPS row with rate 8 and amount decIeps. For example,
    ''' decIeps = 12.5 gives aTasaOcuota "8.000000" and aImporte "12.50". decBase is not reset here,
    ''' so the row's base is whatever decBase already holds.
    ''' </summary>
    Private Sub Verificar_Ieps()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' CAMBIO 02 02 2019
        If decIeps > 0 Then
            decIva = 0
            decTasa = 8
            strClave = ""
            strDesc = ""
            intCan = 0
            strCveSat = ""
            strUniSat = ""
            decUnit = 0
            decExt = 0
            decImp = decIeps
            decDsc = 0
            strImpuesto = "003 IEPS"

            Registra_EnGridG2()
        End If
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' CAMBIO 02 02 2019
    End Sub

    ''' <summary>
    ''' Appends one row to davFactura2. Header columns are copied from davFactura(intI), and line
    ''' and tax columns come from the shared fields set by the caller. Any exception is shown
    ''' through Logger.Show and not rethrown, so the caller carries on.
    ''' </summary>
    Private Sub Registra_EnGridG2()
        Try
            Dim lR As DataRowView

            lR = davFactura2.AddNew()

            lR.BeginEdit()
            lR("aNumeroFactura") = davFactura(intI)("aNumeroFactura")
            lR("aRfc") = davFactura(intI)("aRfc")
            lR("aFecha") = davFactura(intI)("aFecha")
            ' The discount is added back to the header subtotal. For example, subtotal 90 with
            ' decDsc 10 stores 100. The If below replaces this with the header value unchanged
            ' when mbol5000 is True.
            lR("aSubtotal") = davFactura(intI)("aSubtotal") + decDsc
            If mbol5000 = True Then '''''''''''''''''' AQUI YA SE NETEO EL ENCABEZADO
                lR("aSubtotal") = davFactura(intI)("aSubtotal")
            End If
            ' Takes decIvaG, not decIva, so the decIva values set by the Verificar routines never
            ' reach this column.
            lR("aIva") = decIvaG
            lR("aPropina") = davFactura(intI)("aPropina")
            lR("aFolioNota") = davFactura(intI)("aFolioNota")
            lR("aClaveConcepto") = strClave
            lR("aDescripcion") = strDesc
            lR("aCantidad") = intCan
            lR("aUnitario") = decUnit
            lR("aNombreCliente") = davFactura(intI)("aNombreCliente")
            lR("aDomicilio") = davFactura(intI)("aDomicilio")
            lR("aColonia") = davFactura(intI)("aColonia")
            lR("aFolioFiscal") = davFactura(intI)("aFolioFiscal")
            lR("aNombreCiudad") = davFactura(intI)("aNombreCiudad")
            lR("aEstado") = davFactura(intI)("aEstado")
            lR("aReferencia") = davFactura(intI)("aReferencia")
            lR("aCurp") = davFactura(intI)("aCurp")
            lR("aCp") = davFactura(intI)("aCp")
            lR("aTelefono") = davFactura(intI)("aTelefono")
            lR("aFax") = davFactura(intI)("aFax")
            lR("aEmail") = davFactura(intI)("aEmail")
            lR("aPorcIva") = davFactura(intI)("aPorcIva")
            lR("aTotal") = davFactura(intI)("aTotal")
            lR("aRetIva") = davFactura(intI)("aRetIva")
            lR("aRetIsr") = davFactura(intI)("aRetIsr")
            lR("aStaFac") = davFactura(intI)("aStaFac")
            lR("aFePed") = davFactura(intI)("aFePed")
            lR("aFeFei") = davFactura(intI)("aFeFei")
            lR("aFeAdu") = davFactura(intI)("aFeAdu")
            lR("aFeCadOri") = davFactura(intI)("aFeCadOri")
            lR("aFeSelDig") = davFactura(intI)("aFeSelDig")
            lR("aFeFec") = davFactura(intI)("aFeFec")
            lR("aFeNumCer") = davFactura(intI)("aFeNumCer")
            lR("aFeNumApr") = davFactura(intI)("aFeNumApr")
            lR("aFeAnoApr") = davFactura(intI)("aFeAnoApr")
            lR("aFeSer") = davFactura(intI)("aFeSer")
            lR("aFeImp") = davFactura(intI)("aFeImp")
            lR("aFeSta") = davFactura(intI)("aFeSta")
            lR("aFeCanc") = davFactura(intI)("aFeCanc")
            lR("aCveCiu") = davFactura(intI)("aCveCiu")

            lR("aTip") = davFactura(intI)("aTip")
            lR("aCveIva") = davFactura(intI)("aCveIva")
            lR("aGpo") = davFactura(intI)("aGpo")
            lR("aNum") = davFactura(intI)("aNum")
            lR("aMun") = davFactura(intI)("aMun")
            lR("aCC") = davFactura(intI)("aCC")
            lR("aPai") = davFactura(intI)("aPai")
            lR("aTipo") = davFactura(intI)("aTipo")
            lR("aCli") = davFactura(intI)("aCli")
            lR("aJpg") = davFactura(intI)("aJpg")
            lR("aSfg") = davFactura(intI)("aSfg")
            lR("aUuid") = davFactura(intI)("aUuid")

            lR("aFecCert") = davFactura(intI)("aFecCert")
            lR("aQrc") = davFactura(intI)("aQrc")
            lR("aCadOriCerSat") = davFactura(intI)("aCadOriCerSat")
            lR("aSelloSat") = davFactura(intI)("aSelloSat")
            lR("aCertSat") = davFactura(intI)("aCertSat")

            lR("aFolioFac") = davFactura(intI)("aFolioFac")
            lR("aUnidad") = davFactura(intI)("aUnidad")
            lR("aTca") = davFactura(intI)("aTca")
            lR("aMon") = davFactura(intI)("aMon")
            lR("aMetPag") = davFactura(intI)("aMetPag")
            lR("aCtaPag") = davFactura(intI)("aCtaPag")
            lR("aTabIva") = davFactura(intI)("aTabIva")

            lR("aDesCveSat") = strCveSat
            lR("aDesUniSat") = strUniSat

            lR("aTraslados") = davFactura(intI)("aTraslados")
            ' "##0.00" gives two decimals and no thousands separator, so 1234.5 becomes "1234.50".
            ' aDescuento below uses "#,##0.00", which would give "1,234.50".
            lR("aBase") = Format(decBase, "##0.00").ToString
            ' This copy is overwritten on the next line, so only strImpuesto is kept in aImpuesto.
            lR("aImpuesto") = davFactura(intI)("aImpuesto")
            lR("aImpuesto") = strImpuesto
            lR("aTipoFactor") = davFactura(intI)("aTipoFactor")
            ' Six decimals, so a rate of 16 is stored as "16.000000".
            lR("aTasaOcuota") = Format(decTasa, "##0.000000").ToString
            lR("aImporte") = Format(decImp, "##0.00").ToString
            lR("aIsrTasaCuota") = davFactura(intI)("aIsrTasaCuota")
            lR("aIvaTasaCuota") = davFactura(intI)("aIvaTasaCuota")
            lR("aIsrRet") = davFactura(intI)("aIsrRet")
            lR("aIvaRet") = davFactura(intI)("aIvaRet")
            lR("aCtaPred") = davFactura(intI)("aCtaPred")
            lR("aDescuento") = Format(decDsc, "#,##0.00").ToString
            lR.EndEdit()
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the XML file at strDocXml and takes the first Comprobante element in the CFDI 4
    ''' namespace. It sets that element's Folio attribute to intFolio and saves the file over the
    ''' same path. There is no Try here: a missing element or missing Folio attribute raises an
    ''' exception that reaches the caller.
    ''' </summary>
    Private Sub Modificar_FolioXml()
        Dim lXmlD As XmlDocument
        Dim lXmlA As XmlAttributeCollection

        lXmlD = New XmlDocument
        lXmlD.Load(strDocXml)
        lXmlA = lXmlD.GetElementsByTagName("Comprobante", "http://www.sat.gob.mx/cfd/4")(0).Attributes
        lXmlA("Folio").Value = intFolio
        lXmlD.Save(strDocXml)
    End Sub

    ''' <summary>
    ''' Clears the form for a new client: the client code field is enabled and the RFC field is
    ''' disabled.
    ''' </summary>
    Private Sub Proceso_cancelar()
        Proceso_inicializar()
        Inicializa_Combos()
        lblTotal.Text = ""
        lblIeps.Text = ""
        lblTitIeps.Visible = False
        lblIeps.Visible = False
        txtCli.Enabled = True
        txtClaveRfc.Enabled = False
        txtDsc.Enabled = True
        Try
            ' Deletes ErrFacGlobal.txt from strPathDocs. The empty Catch ignores failures such as
            ' the file not existing.
            Kill(strPathDocs & "\ErrFacGlobal.txt")
        Catch ex As Exception

        End Try

        txtCli.Focus()
    End Sub

    ''' <summary>
    ''' Looks up the client typed in txtCli and copies its columns by position into module fields
    ''' and labels. Each GetString sits in its own Try, so a null or non-string column becomes an
    ''' empty string instead of aborting the read. bolExisteRegistro becomes True only after a row
    ''' has been read completely.
    ''' </summary>
    Private Sub Leer_Rfc()
        mCliRfc = "" : strAddenda = ""
        mPaiSat = ""
        mNomPaiSat = ""
        mTaxId = ""

        Try
            bolExisteRegistro = False

            ' The 5-second timeout makes an unreachable server fail quickly; the error then goes
            ' to the outer Catch and Logger.Show.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()
            strClientes = "SELECT * FROM RfcClientes " & _
                          "WHERE RfcClientes_Cli = " & PreparaStr(txtCli.Text.ToString)

            cmdClientes = New SqlCommand(strClientes, cnnBDRFC)
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFC)
            darClientes = cmdClientes.ExecuteReader
            If darClientes.HasRows Then
                ' Only the first matching row is used.
                If darClientes.Read() Then
                    mCliCve = txtCli.Text.Trim
                    Try
                        ' Columns are read by ordinal, so these positions depend on the column
                        ' order of RfcClientes.
                        mCliRfc = darClientes.GetString(1).Trim
                    Catch ex As Exception
                        mCliRfc = ""
                    End Try
                    txtClaveRfc.Text = mCliRfc

                    Try
                        mCliCurp = darClientes.GetString(2).Trim
                    Catch ex As Exception
                        mCliCurp = ""
                    End Try

                    Try
                        lblNombre.Text = darClientes.GetString(3).Trim
                    Catch ex As Exception
                        lblNombre.Text = ""
                    End Try
                    mCliNom = lblNombre.Text.Trim

                    txtCtaPag.Enabled = False
                    ' Characters 19 and 20 of mVecRfc (1-based Mid) act as flags: "1" enables
                    ' txtMetPag and txtForPag respectively.
                    If Mid(mVecRfc, 19, 1) = "1" Then
                        txtMetPag.Enabled = True
                    Else
                        txtMetPag.Enabled = False
                    End If
                    If Mid(mVecRfc, 20, 1) = "1" Then
                        txtForPag.Enabled = True
                    Else
                        txtForPag.Enabled = False
                    End If
                    cmbForPag.Enabled = True : cmbMetPag.Enabled = True
                    HabilitarInhabilitar_Combos(True)
                    btnCmbForPag.Visible = False
                    btnCmbMetPag.Visible = False
                    Try
                        mCliDom = darClientes.GetString(4).Trim
                    Catch ex As Exception
                        mCliDom = ""
                    End Try
                    Try
                        ' Column 15 is appended to the address shown here and is also read again
                        ' below as mCliNum.
                        lblDireccion.Text = mCliDom & " " & darClientes.GetString(15).Trim
                    Catch ex As Exception
                        lblDireccion.Text = mCliDom
                    End Try
                    Try
                        lblColonia.Text = darClientes.GetString(5).Trim
                    Catch ex As Exception
                        lblColonia.Text = ""
                    End Try
                    mCliCol = lblColonia.Text.Trim

                    Try
                        mCliCp = darClientes.GetString(6).Trim
                    Catch ex As Exception
                        mCliCp = ""
                    End Try

                    Try
                        strCveCiu = darClientes.GetString(9).Trim
                    Catch ex As Exception
                        strCveCiu = ""
                    End Try
                    ' Leer_Ciudad is called only after strCveCiu is set from column 9. In the same
                    ' way, Leer_Iva below follows strClaveIva.
                    Call Leer_Ciudad()
                    Try
                        mCliFol = darClientes.GetString(10).Trim
                    Catch ex As Exception
                        mCliFol = ""
                    End Try
                    Try
                        strClaveIva = darClientes.GetString(12).Trim
                    Catch ex As Exception
                        strClaveIva = ""
                    End Try
                    Call Leer_Iva()
                    Try
                        strEmail = darClientes.GetString(14).Trim
                    Catch ex As Exception
                        strEmail = ""
                    End Try
                    strEmail1 = strEmail
                    Try
                        mCliNum = darClientes.GetString(15).Trim
                    Catch ex As Exception
                        mCliNum = ""
                    End Try
                    Try
                        mCliMun = darClientes.GetString(16).Trim
                    Catch ex As Exception
                        mCliMun = ""
                    End Try
                    Try
                        strEmail2 = darClientes.GetString(17).Trim
                    Catch ex As Exception
                        strEmail2 = ""
                    End Try

                    ' The client's e-mails fill txtEma and txtEmaCC only when chkPdf is checked.
                    ' The labels stay hidden in every branch.
                    If chkPdf.Checked = True Then
                        lblMail.Visible = False : lblMail.Text = strEmail.Trim : txtEma.Text = strEmail.Trim
                        If Len(strEmail2.Trim) > 0 Then
                            lblCopia.Visible = False : lblCopia.Text = strEmail2.Trim : txtEmaCC.Text = lblCopia.Text
                        Else
                            lblCopia.Visible = False : lblCopia.Text = "" : txtEmaCC.Text = ""
                        End If
                    Else
                        lblMail.Visible = False : txtEma.Text = ""
                        lblCopia.Visible = False : lblCopia.Text = "" : txtEmaCC.Text = ""
                    End If

                    Try
                        strAddenda = darClientes.GetString(18).Trim
                    Catch ex As Exception
                        strAddenda = ""
                    End Try

                    ' The first character of column 18 decides chkNomTim: "1" checks it, and
                    ' anything else, including an empty value (Mid returns ""), unchecks it.
                    strNomTim = strAddenda
                    Try
                        If Mid(strNomTim, 1, 1) = "1" Then intNomTim = 1 Else intNomTim = 0
                    Catch ex As Exception
                        intNomTim = 0
                    End Try
                    Select Case intNomTim
                        Case 0
                            chkNomTim.Checked = False
                        Case 1
                            chkNomTim.Checked = True
                    End Select

                    Try
                        strTaxId = darClientes.GetString(24).Trim
                    Catch ex As Exception
                        strTaxId = ""
                    End Try
                    mTaxId = strTaxId
                    Try
                        strPaiSat = darClientes.GetString(25).Trim
                    Catch ex As Exception
                        strPaiSat = ""
                    End Try
                    mPaiSat = strPaiSat
                    ' The country name is looked up only for a non-empty country code; otherwise
                    ' mNomPaiSat keeps the "" set at entry.
                    If mPaiSat <> "" Then
                        Call Leer_NomPaiSat()
                    End If
                    Try
                        ' mCliCol is overwritten with column 26, replacing the colonia value;
                        ' lblColonia still shows the colonia.
                        mCliCol = darClientes.GetString(26).Trim
                    Catch ex As Exception
                        mCliCol = ""
                    End Try
                    ' Finds the first of cmbRegFis's first 20 items whose first three characters
                    ' equal the code, and stores the full item text. For example, "601" becomes
                    ' the whole "601 …" entry. If there is no match, mCliCol keeps the bare code
                    ' and the combo is left at index 19. If there are fewer than 20 items, setting
                    ' SelectedIndex throws, the outer Catch runs and bolExisteRegistro stays
                    ' False. The loop also changes intI, which Registra_EnGridG2 reads.
                    For intI = 0 To 19
                        cmbRegFis.SelectedIndex = intI
                        If Mid(cmbRegFis.SelectedItem, 1, 3) = mCliCol Then
                            mCliCol = cmbRegFis.SelectedItem
                            Exit For
                        End If
                    Next

                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' The command, reader and connection are released whether or not the lookup succeeded.
            If cmdClientes IsNot Nothing Then cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRFC.Close() : cnnBDRFC.Dispose()
        End Try
        ' fraAddenda is hidden in both branches. A non-empty addenda value only resets cmbSoc and
        ' cmbDiv to their first items.
        If strAddenda = "" Then
            fraAddenda.Visible = False
        Else
            fraAddenda.Visible = False
            cmbSoc.SelectedIndex = 0 : cmbDiv.SelectedIndex = 0
        End If
    End Sub
End Class
