' Loads one customer row from the RfcClientes table into form controls and shared module
' variables, and resets the invoicing screen to a blank state. Leer_Rfc finds the customer by the
' RFC typed in txtRfc, and Leer_Cli finds it by modClaveCli. Each opens cnnBDRFC with
' modstrcnnBDRFC, reads only the first matching row and copies its columns by ordinal position.
' Each column read is wrapped so that a null or non-string value becomes an empty string. Both
' readers set the tax-regime combo through AsignarCmb_RegFis, log errors through strMsgLog and
' Grabar_ErrLog, and close the connection in Finally. Inicializar_camposTxt clears totals, panels
' and customer fields, sets the sale date and deletes leftover generated XML and QR files.
Imports System.Xml
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Color

Partial Public Class frmKio_Web

    ''' <summary>
    ''' The outputs are reset before the Try, so a failed or empty lookup leaves mCliRfc and
    ''' strAddenda empty and strFacSem at "0". bolExisteRegistro and bolExisteCli become True only
    ''' after every column has been copied.
    ''' </summary>
    Private Sub Leer_Rfc()
        mCliRfc = ""
        strAddenda = ""
        strFacSem = "0"
        Try
            bolExisteRegistro = False
            bolExisteCli = False
            'SQL tomar DATOS DEL CLIENTE
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = @ClaveRfc"
            ' When either flag is set, only rows whose RfcClientes_Grupo starts with "1" match.
            ' For example, a customer with group "0..." returns no rows, and both existence flags
            ' stay False.
            If bolFacSem = True Or mRangoFechaSem = True Then
                strClientes = strClientes & " AND SUBSTRING(RfcClientes_Grupo,1,1) = '1'"
            End If
            cmdClientes = New SqlClient.SqlCommand(strClientes, cnnBDRFC)
            cmdClientes.Parameters.AddWithValue("@ClaveRfc", txtRfc.Text)
            dapClientes.SelectCommand = New SqlClient.SqlCommand(strClientes, cnnBDRFC)
            dapClientes.SelectCommand.Parameters.AddWithValue("@ClaveRfc", txtRfc.Text)

            ' SELECT * combined with GetString(n) ties every field below to the column order of
            ' RfcClientes. Only the first row is used.
            darClientes = cmdClientes.ExecuteReader()
            If darClientes.HasRows Then
                If darClientes.Read() Then
                    Try
                        ' GetString throws on a null or non-string column. Each local Catch turns
                        ' that into "", so one bad column does not abort the rest of the row.
                        mCliCve = darClientes.GetString(0)
                        mCliCve = mCliCve.Trim
                    Catch ex As Exception
                        mCliCve = ""
                    End Try
                    txtCli.Text = mCliCve
                    mCveRfc = mCliCve
                    Try
                        mCliRfc = darClientes.GetString(1)
                        mCliRfc = mCliRfc.Trim
                    Catch ex As Exception
                        mCliRfc = ""
                    End Try
                    ' Upper-casing happens after the Try, so it also runs on the "" fallback. The
                    ' stored, trimmed, upper-case RFC then replaces what the user typed in txtRfc.
                    mCliRfc = mCliRfc.ToUpper
                    txtRfc.Text = mCliRfc
                    Try
                        mCliCurp = darClientes.GetString(2)
                        mCliCurp = mCliCurp.Trim
                    Catch ex As Exception
                        mCliCurp = ""
                    End Try
                    Try
                        mCliNom = darClientes.GetString(3)
                        mCliNom = mCliNom.Trim
                    Catch ex As Exception
                        mCliNom = ""
                    End Try
                    mCliNom = mCliNom.ToUpper
                    txtNom.Text = mCliNom
                    Try
                        mCliDom = darClientes.GetString(4)
                        mCliDom = mCliDom.Trim
                    Catch ex As Exception
                        mCliDom = ""
                    End Try
                    mCliDom = mCliDom.ToUpper
                    txtCalle.Text = mCliDom
                    Try
                        mCliCol = darClientes.GetString(5)
                        mCliCol = mCliCol.Trim
                    Catch ex As Exception
                        mCliCol = ""
                    End Try
                    mCliCol = mCliCol.ToUpper
                    txtCol.Text = mCliCol
                    Try
                        mCliCp = darClientes.GetString(6)
                        mCliCp = mCliCp.Trim
                    Catch ex As Exception
                        mCliCp = ""
                    End Try
                    mCliCp = mCliCp.ToUpper
                    txtCodPos.Text = mCliCp
                    Try
                        ' Only the first character of column 13 is kept. For example, "1XYZ"
                        ' becomes "1". On failure the value falls back to "0", the same default
                        ' set at entry.
                        strFacSem = darClientes.GetString(13)
                        strFacSem = strFacSem.Trim
                        strFacSem = Mid(strFacSem, 1, 1)
                    Catch ex As Exception
                        strFacSem = "0"
                    End Try
                    Try
                        mCliCiu = darClientes.GetString(19)
                        mCliCiu = mCliCiu.Trim
                    Catch ex As Exception
                        mCliCiu = ""
                    End Try
                    mCliCiu = mCliCiu.ToUpper
                    txtCiu.Text = mCliCiu
                    Try
                        mCliEdo = darClientes.GetString(20)
                        mCliEdo = mCliEdo.Trim
                    Catch ex As Exception
                        mCliEdo = ""
                    End Try
                    mCliEdo = mCliEdo.ToUpper
                    txtEdo.Text = mCliEdo
                    Try
                        mCliPai = darClientes.GetString(21)
                        mCliPai = mCliPai.Trim
                    Catch ex As Exception
                        mCliPai = ""
                    End Try
                    mCliPai = mCliPai.ToUpper
                    txtPai.Text = mCliPai
                    'mCliFol = Folio electronico
                    Try
                        ' The value is kept in mCliFol only and is not shown on the form.
                        mCliFol = darClientes.GetString(10)
                        mCliFol = mCliFol.Trim
                    Catch ex As Exception
                        mCliFol = ""
                    End Try
                    'mCliEma = Email
                    Try
                        mCliEma = darClientes.GetString(14)
                        mCliEma = mCliEma.Trim
                    Catch ex As Exception
                        mCliEma = ""
                    End Try
                    ' The address is lower-cased, unlike the other fields. strEmail, strEmail1 and
                    ' strEmailAnt all start with this same loaded value.
                    mCliEma = mCliEma.ToLower
                    txtEma.Text = mCliEma
                    strEmail = mCliEma                  'Variable email
                    strEmail1 = mCliEma
                    strEmailAnt = strEmail1
                    Try
                        mCliNum = darClientes.GetString(15)
                        mCliNum = mCliNum.Trim
                    Catch ex As Exception
                        mCliNum = ""
                    End Try
                    mCliNum = mCliNum.ToUpper
                    txtNum.Text = mCliNum

                    Try
                        mCliMun = darClientes.GetString(16)
                        mCliMun = mCliMun.Trim
                    Catch ex As Exception
                        mCliMun = ""
                    End Try
                    mCliMun = mCliMun.ToUpper
                    txtMun.Text = mCliMun

                    Try
                        strEmail2 = darClientes.GetString(17)
                        strEmail2 = strEmail2.Trim
                    Catch ex As Exception
                        strEmail2 = ""
                    End Try
                    Try
                        strAddenda = darClientes.GetString(18)
                        strAddenda = strAddenda.Trim
                    Catch ex As Exception
                        strAddenda = ""
                    End Try
                    ' intNomTim is 1 only when the addenda text starts with "1". Mid on "" returns
                    ' "", so an empty addenda gives 0.
                    strNomTim = strAddenda
                    Try
                        If Mid(strNomTim, 1, 1) = "1" Then
                            intNomTim = 1
                        Else
                            intNomTim = 0
                        End If
                    Catch ex As Exception
                        intNomTim = 0
                    End Try
                    Try
                        ' Column 26 holds the code that AsignarCmb_RegFis compares with the first
                        ' three characters of each cmbRegFis item.
                        strRegFis = darClientes.GetString(26)
                        strRegFis = strRegFis.Trim
                    Catch ex As Exception
                        strRegFis = ""
                    End Try
                    AsignarCmb_RegFis()
                    Try
                        ' Column 26 is read again into mCliCol, overwriting the colony that was
                        ' just shown in txtCol. txtCol keeps the colony text.
                        mCliCol = darClientes.GetString(26)
                        mCliCol = mCliCol.Trim
                    Catch ex As Exception
                        mCliCol = ""
                    End Try
                    ' Setting SelectedIndex up to 19 requires at least 20 items in cmbRegFis,
                    ' otherwise the outer Catch receives the exception. The loop stops on the
                    ' first item whose code matches and stores the full item text in mCliCol. With
                    ' no match, the combo is left at index 19.
                    For intI = 0 To 19
                        cmbRegFis.SelectedIndex = intI
                        If Mid(cmbRegFis.SelectedItem, 1, 3) = mCliCol Then
                            mCliCol = cmbRegFis.SelectedItem
                            Exit For
                        End If
                    Next
                    ' These are the only places the flags become True, so callers can use them to
                    ' tell a found and fully read row apart.
                    bolExisteRegistro = True
                    bolExisteCli = True
                End If
            End If
        Catch ex As Exception
            ' When mMet is 1 no message box appears, but the error is still written through
            ' Grabar_ErrLog.
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Leer_Rfc - " & ex.Message
            Grabar_ErrLog()
        Finally
            ' The connection is disposed on every call, which clears its connection string. That
            ' is why each reader assigns ConnectionString again before Open.
            cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Scans indices 0 to 19 and keeps the last index whose first three characters equal strRegFis,
    ''' then selects it. For example, strRegFis "601" with a matching item at index 3 selects index
    ''' 3. With no match, index 0 is selected. Every step changes SelectedIndex, so
    ''' SelectedIndexChanged can fire up to 21 times.
    ''' </summary>
    Private Sub AsignarCmb_RegFis()
        intRegFis = 0
        For intI = 0 To 19
            cmbRegFis.SelectedIndex = intI
            If Mid(cmbRegFis.SelectedItem, 1, 3) = strRegFis Then
                intRegFis = intI
            End If
        Next
        cmbRegFis.SelectedIndex = intRegFis
    End Sub

    ''' <summary>
    ''' Finds the customer by modClaveCli. Unlike Leer_Rfc, it sets bolExisteRegistro only, leaves
    ''' bolExisteCli and strFacSem untouched, and takes mCliCve from modClaveCli instead of column
    ''' 0.
    ''' </summary>
    Private Sub Leer_Cli()
        mCliRfc = ""
        strAddenda = ""
        Try
            bolExisteRegistro = False
            'SQL tomar DATOS DEL CLIENTE
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = @ClaveCli"
            cmdClientes = New SqlClient.SqlCommand(strClientes, cnnBDRFC)
            cmdClientes.Parameters.AddWithValue("@ClaveCli", modClaveCli)
            dapClientes.SelectCommand = New SqlClient.SqlCommand(strClientes, cnnBDRFC)
            dapClientes.SelectCommand.Parameters.AddWithValue("@ClaveCli", modClaveCli)

            darClientes = cmdClientes.ExecuteReader()
            If darClientes.HasRows Then
                If darClientes.Read() Then
                    mCliCve = modClaveCli
                    txtCli.Text = mCliCve
                    Try
                        ' The RFC is trimmed but not upper-cased here, and txtRfc is not updated.
                        mCliRfc = darClientes.GetString(1)
                        mCliRfc = mCliRfc.Trim
                    Catch ex As Exception
                        mCliRfc = ""
                    End Try
                    Try
                        mCliCurp = darClientes.GetString(2)
                        mCliCurp = mCliCurp.Trim
                    Catch ex As Exception
                        mCliCurp = ""
                    End Try
                    Try
                        ' The name goes straight into txtNom, and mCliNom is then taken from the
                        ' box, so the form and the variable hold the same trimmed text.
                        txtNom.Text = darClientes.GetString(3)
                        txtNom.Text = txtNom.Text.Trim
                    Catch ex As Exception
                        txtNom.Text = ""
                    End Try
                    mCliNom = txtNom.Text.Trim
                    Try
                        mCliDom = darClientes.GetString(4)
                        mCliDom = mCliDom.Trim
                    Catch ex As Exception
                        mCliDom = ""
                    End Try
                    Try
                        txtCalle.Text = mCliDom
                    Catch ex As Exception
                        txtCalle.Text = mCliDom
                    End Try
                    Try
                        txtCol.Text = darClientes.GetString(5)
                        txtCol.Text = txtCol.Text.Trim
                    Catch ex As Exception
                        txtCol.Text = ""
                    End Try
                    mCliCol = txtCol.Text.Trim
                    Try
                        mCliCp = darClientes.GetString(6)
                        mCliCp = mCliCp.Trim
                    Catch ex As Exception
                        mCliCp = ""
                    End Try
                    Try
                        ' Column 9 must be in strCveCiu before Leer_CiudadCli runs. txtCiu then
                        ' takes mCliCiu as it stands after that call.
                        strCveCiu = darClientes.GetString(9)
                        strCveCiu = strCveCiu.Trim
                    Catch ex As Exception
                        strCveCiu = ""
                    End Try
                    Leer_CiudadCli()
                    Try
                        txtCiu.Text = mCliCiu
                    Catch ex As Exception
                        txtCiu.Text = ""
                    End Try
                    'mCliFol = Folio electronico
                    Try
                        mCliFol = darClientes.GetString(10)
                        mCliFol = mCliFol.Trim
                    Catch ex As Exception
                        mCliFol = ""
                    End Try
                    'mCliEma = Email
                    Try
                        ' Unlike Leer_Rfc, the address is not lower-cased, and strEmailAnt starts
                        ' equal to it.
                        strEmail = darClientes.GetString(14)
                        strEmail = strEmail.Trim
                    Catch ex As Exception
                        strEmail = ""
                    End Try
                    strEmail1 = strEmail
                    txtEma.Text = strEmail1
                    strEmailAnt = strEmail1
                    Try
                        mCliNum = darClientes.GetString(15)
                        mCliNum = mCliNum.Trim
                    Catch ex As Exception
                        mCliNum = ""
                    End Try
                    Try
                        mCliMun = darClientes.GetString(16)
                        mCliMun = mCliMun.Trim
                    Catch ex As Exception
                        mCliMun = ""
                    End Try
                    Try
                        strEmail2 = darClientes.GetString(17)
                        strEmail2 = strEmail2.Trim
                    Catch ex As Exception
                        strEmail2 = ""
                    End Try
                    ' The labels are hidden in every branch and serve only to carry the addresses.
                    ' They are filled only when chkPdf is checked, and the copy label stays empty
                    ' when column 17 is blank.
                    If chkPdf.Checked = True Then
                        lblMail.Visible = False
                        lblMail.Text = strEmail.Trim
                        If Len(strEmail2.Trim) > 0 Then
                            lblCopia.Visible = False
                            lblCopia.Text = strEmail2.Trim
                        Else
                            lblCopia.Visible = False
                            lblCopia.Text = ""
                        End If
                    Else
                        lblMail.Visible = False
                        lblMail.Text = ""
                        lblCopia.Visible = False
                        lblCopia.Text = ""
                    End If
                    Try
                        strAddenda = darClientes.GetString(18)
                        strAddenda = strAddenda.Trim
                    Catch ex As Exception
                        strAddenda = ""
                    End Try
                    Try
                        strRegFis = darClientes.GetString(26)
                        strRegFis = strRegFis.Trim
                    Catch ex As Exception
                        strRegFis = ""
                    End Try
                    AsignarCmb_RegFis()
                    Try
                        ' Column 30 is read as an integer. A null or non-integer value gives 0.
                        intCli = darClientes.GetInt32(30)
                    Catch ex As Exception
                        intCli = 0
                    End Try
                    ' The code is taken from the item AsignarCmb_RegFis selected. The loop then
                    ' finds the first item with that code and stores its full text. For example, a
                    ' selected item "601 ..." leaves mCliCol holding that whole item text.
                    mCliCol = Mid(cmbRegFis.SelectedItem, 1, 3)
                    For intXX = 0 To 19
                        cmbRegFis.SelectedIndex = intXX
                        If Mid(cmbRegFis.SelectedItem, 1, 3) = mCliCol Then
                            mCliCol = cmbRegFis.SelectedItem
                            Exit For
                        End If
                    Next
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Leer_Cli - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        'Addenda
        If strAddenda = "" Then
            Me.fraAddenda.Visible = False
        Else
            Me.fraAddenda.Visible = False
            Me.cmbSoc.SelectedIndex = 0
            Me.cmbDiv.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Puts the sale screen back to its initial state: totals and tax rates are zeroed, only fra1
    ''' is shown, customer and concept fields are cleared, the sale date is set and leftover output
    ''' files are deleted.
    ''' </summary>
    Private Sub Inicializar_camposTxt()
        strLocPdv = "1"
        strCreCon = "0"
        bolSku = False
        mdecIeps = 0
        decImpNet = 0
        decBasnet = 0
        decIvaNet = 0
        decIepNet = 0
        decPorcIeps = 0
        decPorcIva = 0
        decIeps = 0
        mResico = 0
        cmbLoc.SelectedIndex = 1 'Cambiamos a Punto de Venta
        picBarra.Visible = False
        Label3.Visible = False
        txtSku.Text = ""
        ' Clears the customer address boxes. txtCli and txtRfc are cleared again further down.
        Inicializar_DatosCliente()
        lblSub.Text = ""
        lblIva.Text = ""
        lblTot.Text = ""
        fra1.Visible = True
        fra2.Visible = False
        fra3.Visible = False
        Inactivar_Fra3()
        cmbForPag.SelectedIndex = 0
        cmbMetPag.SelectedIndex = 0
        txtCtaPag.Text = ""
        strSfg = "0"
        fraAddenda.Visible = False       'Addenda
        cmbSoc.SelectedIndex = 0            'Addenda
        cmbDiv.SelectedIndex = 0         'Addenda
        chkPdfXml()
        txtCli.Text = ""
        txtRfc.Text = ""
        chkRfc.Checked = False
        lblPorcIva.Text = ""
        Try
            lblFeSer.Text = mFeSer
        Catch ex As Exception
            lblFeSer.Text = ""
        End Try
        If Mid(mVecRfc, 6, 1) = "1" Then   'Mensaje fe detalle
            txtMsg.Visible = False
        Else
            txtMsg.Visible = False
        End If
        txtMsg.Text = modMensaje
        ' The month is formatted with two digits, for example "03" for March, and must equal
        ' modMesOpe. With mMet 0 the user is told, with mMet 1 the message is logged and added to
        ' lstFacSemMsg, and with any other value neither happens. Cancelar runs on every mismatch,
        ' and execution then continues with the rest of the reset.
        If modMesOpe <> Format(Today.Month, "00").ToString Then
            Select Case mMet
                Case 0
                    MessageBox.Show("Mes fuera de período de facturación" & Chr(13) & _
                    "El mes actual de facturación es " & modMesOpe & Chr(13) & _
                    "No se permite facturar.  Modifique el mes.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1
                    strMsgLog = "Mes fuera de período de facturación"
                    lstFacSemMsg.Add(strMsgLog)
                    Grabar_ErrLog()
            End Select
            Cancelar()
        End If
        Rango_Fecha()
        Try
            ' Builds the date from today's day and month, with modAno as the year, independently
            ' of the current culture's date format.
            Me.dtpFecha.Value = DateSerial(CInt(modAno), Today.Month, Today.Day)
        Catch ex As Exception
            Me.dtpFecha.Value = Today.Date
        End Try
        ' Read back from the picker after its value is set, so strFechaG follows the date actually
        ' set. The format yyyyMMdd gives eight digits.
        datFecVta = dtpFecha.Value.Date
        strFechaG = Format(datFecVta, "yyyyMMdd").ToString
        lblConsumoAnual.Text = ""
        txtPropina.Text = ""
        ' The folio box is set to a single space, not to an empty string.
        Me.ctxtFolio.Text = " "
        lblReg.Text = ""
        txtMensaje.Visible = False
        lblMes.Text = modMesOpe
        txtClaveConcepto.Enabled = True
        txtCantidad.Enabled = True
        txtUnitario.Enabled = True
        txtClaveConcepto.Text = ""
        lblDescripcionConcepto.Text = ""
        txtNom.Text = ""
        txtCantidad.Text = ""
        txtUnitario.Text = ""
        ' Each new sale starts as an income receipt: the code "I" plus its display text.
        strTipoDeComprobante = "I"
        mTipoDeComprobante = "I  Ingreso"
        ' Clears any validation icons left on the entry fields from the previous sale.
        ErrorProv.SetError(txtClaveConcepto, "")
        ErrorProv.SetError(txtCantidad, "")
        ErrorProv.SetError(txtUnitario, "")
        ErrorProv.SetError(txtPropina, "")
        ErrorProv.SetError(txtRfc, "")
        ErrorProv.SetError(txtCli, "")
        txtSku.Enabled = False
        cmbMetPag.Visible = False
        cmbForPag.Visible = False
        ' Each deletion has its own Try with an empty Catch, so a locked or missing file neither
        ' stops the other deletions nor reports anything. The file name is appended directly, so
        ' mPathCfd must end with a path separator.
        Try
            If File.Exists(mPathCfd & "xmlCompleto.xml") = True Then
                Kill(mPathCfd & "xmlCompleto.xml")
            End If
        Catch ex As Exception
        End Try
        Try
            If File.Exists(mPathCfd & "Cfdi.xml") = True Then
                Kill(mPathCfd & "Cfdi.xml")
            End If
        Catch ex As Exception
        End Try
        Try
            If File.Exists(mPathCfd & "CompIne.xml") = True Then
                Kill(mPathCfd & "CompIne.xml")
            End If
        Catch ex As Exception
        End Try
        Try
            If File.Exists(mPathCfd & "CFDINoTimbrado.xml") = True Then
                Kill(mPathCfd & "CFDINoTimbrado.xml")
            End If
        Catch ex As Exception
        End Try
        Try
            If File.Exists(mPathCfd & "CFDITimbrado.xml") = True Then
                Kill(mPathCfd & "CFDITimbrado.xml")
            End If
        Catch ex As Exception
        End Try
        Try
            ' The QR image lives under modPathBmp, not mPathCfd. The same directory-separator rule
            ' applies.
            If File.Exists(modPathBmp & "QRcfdi.jpg") = True Then
                Kill(modPathBmp & "QRcfdi.jpg")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Empties the customer's RFC, name, address and e-mail boxes. txtCli is not cleared here, so
    ''' Inicializar_camposTxt clears it separately.
    ''' </summary>
    Private Sub Inicializar_DatosCliente()
        txtRfc.Text = ""
        txtNom.Text = ""
        txtCalle.Text = ""
        txtNum.Text = ""
        txtCol.Text = ""
        txtCiu.Text = ""
        txtCodPos.Text = ""
        txtEdo.Text = ""
        txtPai.Text = ""
        txtMun.Text = ""
        txtEma.Text = ""
    End Sub

End Class
