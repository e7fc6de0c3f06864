' Code-behind for the kiosk's invoicing screen, from ticket lookup through the printed invoice.
' Buscar_Folio loads the order and opens the RFC step. btnRfc_Click then validates the RFC, loads
' the client and shows the data panel. The invoice and consumption-only buttons both end in
' Facturar, which saves the client and prints. Behaviour is switched by single characters of
' mVecRfc read with Mid, and every method shares form-level fields rather than parameters. Errors
' go to a message box when mMet is 0 or to the error log through strMsgLog and Grabar_ErrLog when
' mMet is 1.
Imports System.Drawing.Printing
Imports ZXing
Imports System.Runtime.CompilerServices

Imports System.Text

Imports System.Data.SqlClient
Imports System.Management  'libreria para detectar maquina

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks whether ticket intTkt already has an invoice and, if so, loads its number, date, RFC,
    ''' client, name and UUID into form fields, setting bolExisteFac to True. When mBolCedisRfc is
    ''' set, the lookup joins the ticket, invoice and client tables directly and also filters by
    ''' branch mStrRfcSuc, with Nothing sent as an empty string.
    ''' </summary>
    Private Sub Leer_TktMul()
        bolExisteFac = False
        strRfcF = ""
        strFecF = ""
        strUuid = "'"
        'busqueda en la tabla de folios - tkt
        Try
            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfolio.Open()

            strFolioF = "SELECT * FROM vwTkt WHERE aTkt = @Tkt"

            If mBolCedisRfc = True Then
                strFolioF = "SELECT   RfcTkt.RfcTkt_Tkt AS aTkt,   RfcTkt.RfcTkt_Loc AS aLoc,   RfcTkt.RfcTkt_Suc AS aSuc,   RfcFacturas.RfcFacturas_Fecha AS aFec,   RfcClientes.RfcClientes_ClaveRfc AS aRfc,   RfcFacturas.RfcFacturas_Cli AS aCli,   RfcClientes.RfcClientes_Nombre AS aNom,   RfcTkt.RfcTkt_Fac AS aFac,   RfcFacturas.RfcFacturas_Uuid AS aUuid  FROM   RfcTkt   INNER JOIN RfcFacturas ON RfcTkt.RfcTkt_Fac = RfcFacturas.RfcFacturas_Factura   INNER JOIN RfcClientes ON RfcFacturas.RfcFacturas_Cli = RfcClientes.RfcClientes_Cli WHERE RfcTkt.RfcTkt_Tkt = @Tkt AND RfcTkt.RfcTkt_Suc = @Suc"
            End If

            cmdFolioF = New SqlClient.SqlCommand(strFolioF, cnnBDRFCfolio)
            cmdFolioF.Parameters.AddWithValue("@Tkt", CStr(intTkt))
            If mBolCedisRfc = True Then
                cmdFolioF.Parameters.AddWithValue("@Suc", If(mStrRfcSuc, ""))
            End If
            dapFolioF.SelectCommand = New SqlClient.SqlCommand(strFolioF, cnnBDRFCfolio)
            dapFolioF.SelectCommand.Parameters.AddWithValue("@Tkt", CStr(intTkt))
            If mBolCedisRfc = True Then
                dapFolioF.SelectCommand.Parameters.AddWithValue("@Suc", If(mStrRfcSuc, ""))
            End If
            darFolioF = cmdFolioF.ExecuteReader
            ' The joined query has an extra aSuc column at position 2, so every later ordinal
            ' shifts by one. For example, the invoice number is read from column 6 of the view but
            ' from column 7 (aFac) of the join, and the date from column 2 or 3.
            Dim intOrd As Integer = If(mBolCedisRfc = True, 1, 0)
            ' Only the first row is used. If there is no row, bolExisteFac stays False and the RFC
            ' and date stay empty.
            If darFolioF.Read() Then
                If darFolioF.HasRows Then

                    ' Each column is read in its own Try, so a null or mistyped value falls back
                    ' to a default (0, the current time or an empty string) instead of abandoning
                    ' the whole record.
                    Try
                        intFac = darFolioF.GetInt32(6 + intOrd)
                    Catch ex As Exception
                        intFac = 0

                    End Try
                    ' Left-pads the invoice number with zeros to eight characters, e.g. 1234
                    ' becomes "00001234".
                    strFacF = StrDup(8 - Len(intFac.ToString), "0") & intFac.ToString


                    Try
                        datFecF = darFolioF.GetDateTime(2 + intOrd)
                    Catch ex As Exception
                        datFecF = Now

                    End Try
                    strFecF = datFecF.ToShortDateString

                    Try
                        strRfcF = darFolioF.GetString(3 + intOrd).Trim
                    Catch ex As Exception
                        strRfcF = ""

                    End Try
                    Try
                        strCliF = darFolioF.GetString(4 + intOrd).Trim
                    Catch ex As Exception
                        strCliF = ""

                    End Try
                    Try
                        strNomF = darFolioF.GetString(5 + intOrd).Trim
                    Catch ex As Exception
                        strNomF = ""

                    End Try

                    Try
                        strUuid = darFolioF.GetString(7 + intOrd).Trim
                    Catch ex As Exception
                        strUuid = ""

                    End Try

                    bolExisteFac = True
                End If
            End If

        Catch ex As Exception
            ' With any value of mMet other than 0 or 1, the error is swallowed silently.
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1
                    strMsgLog = "Leer tkt mul " & ex.Message
                    Grabar_ErrLog()

            End Select
        Finally
            ' Cleanup runs whether or not the query failed. The reader is closed before the
            ' connection, which is then disposed, so the next call reassigns its connection string
            ' before opening it.
            If cmdFolioF IsNot Nothing Then cmdFolioF.Dispose()
            If dapFolioF IsNot Nothing Then dapFolioF.Dispose()
            If darFolioF IsNot Nothing Then darFolioF.Close()
            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()

        End Try
    End Sub
    ''' <summary>
    ''' Loads the scanned order through Leer_Order. If it exists, the screen moves from the ticket
    ''' panel to the RFC panel, and the order's date, account, detail lines, payments, discounts and
    ''' promotions are read and registered. Otherwise the ticket panel is reactivated for another
    ''' scan.
    ''' </summary>
    Private Sub Buscar_Folio()

        Leer_Order()

        If bolexisteFolio = True Then

            txtSku.Enabled = False
            cmbMetPag.Visible = False
            cmbForPag.Visible = False
            Inactivar_Fra1()
            Activar_Fra2()


            Try
            ' All seven connections use the same connection string and are opened before the
            ' readers and registration steps, which run between the opens and the Finally.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            cnnBDCta.ConnectionString = modstrcnnBDRFC
            cnnBDCta.Open()
            cnnBDCdx.ConnectionString = modstrcnnBDRFC
            cnnBDCdx.Open()
            cnnBDPag.ConnectionString = modstrcnnBDRFC
            cnnBDPag.Open()
            cnnBDDsc.ConnectionString = modstrcnnBDRFC
            cnnBDDsc.Open()
            cnnBDPro.ConnectionString = modstrcnnBDRFC
            cnnBDPro.Open()
            cnnBDMpa.ConnectionString = modstrcnnBDRFC
            cnnBDMpa.Open()


            Leer_Fecha()
            Leer_Cta()
            Leer_Cdx()
            Leer_Pag()
            Leer_Dsc()
            Leer_Pro()
            Registrar_Cuenta()
            Registrar_Transacciones()

            Actualizar_Tablas()

            Finally
            ' The Finally has no Catch, so any exception from the steps above still propagates to
            ' the caller, but only after every connection is closed and disposed.
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
            cnnBDCta.Close()
            cnnBDCta.Dispose()
            cnnBDCdx.Close()
            cnnBDCdx.Dispose()
            cnnBDPag.Close()
            cnnBDPag.Dispose()
            cnnBDDsc.Close()
            cnnBDDsc.Dispose()
            cnnBDPro.Close()
            cnnBDPro.Dispose()
            cnnBDMpa.Close()
            cnnBDMpa.Dispose()
            End Try
            txtRfc.Focus()

        Else
            Activar_Fra1()
            txtSku.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Computes the check digit of the first 12 characters of mFolX &amp; mFecX into intDig.
    ''' Weights alternate 1, 3, 1, 3… starting at 1, and characters that are missing or non-numeric
    ''' count as 0 through Val. The digit is the distance from the sum to the next multiple of 10
    ''' strictly above it, turned to 0 when that distance is 10.
    ''' </summary>
    Private Sub Calcular_DigVer()
        mCveX = mFolX & mFecX
        intSum = 0
        intK = 0
        intI = 1

        Do
            If intK = 1 Then
                intK = 3
            Else
                intK = 1
            End If
            intSum = intSum + intK * Val(Mid(mCveX, intI, 1))
            intI = intI + 1
        Loop Until (intI) > 12

        ' With 12 digits the weighted sum is at most 6×9 + 6×27 = 216, so the three length cases
        ' cover every sum. Example: "123456789012" sums to 92, intSup = 9×10 + 10 = 100, so intDig
        ' = 8. A sum of 60 gives 70 − 60 = 10, stored as 0.
        strSum = intSum.ToString.Trim
        Select Case Len(strSum)
            Case 1
                intSup = 10
            Case 2
                intSup = (Val(Mid(strSum, 1, 1)) * 10) + 10

            Case 3
                intSup = (Val(Mid(strSum, 1, 1)) * 100) + (Val(Mid(strSum, 2, 1)) * 10) + 10

        End Select
        intDig = intSup - intSum
        If intDig = 10 Then
            intDig = 0

        End If

    End Sub
    ''' <summary>
    ''' Same weighted check-digit calculation as Calcular_DigVer, but over strFoln &amp; strFecn,
    ''' with the sum string kept in strSuma. Both share intSum, intK, intI, intSup and intDig.
    ''' </summary>
    Private Sub Calcular_DigVer2()
        strCven = strFoln & strFecn

        intSum = 0
        intK = 0
        intI = 1

        Do
            If intK = 1 Then
                intK = 3
            Else
                intK = 1
            End If
            intSum = intSum + intK * Val(Mid(strCven, intI, 1))
            intI = intI + 1
        Loop Until (intI) > 12

        strSuma = intSum.ToString.Trim
        Select Case Len(strSuma)
            Case 1
                intSup = 10
            Case 2
                intSup = (Val(Mid(strSuma, 1, 1)) * 10) + 10

            Case 3
                intSup = (Val(Mid(strSuma, 1, 1)) * 100) + (Val(Mid(strSuma, 2, 1)) * 10) + 10

        End Select
        intDig = intSup - intSum
        If intDig = 10 Then
            intDig = 0

        End If

    End Sub
    ''' <summary>
    ''' Shows the ticket-entry panel and re-enables the SKU box for a new scan.
    ''' </summary>
    Private Sub Activar_Fra1()
        PictureBox1.Visible = True
        PictureBox7.Visible = True
        picFlecha2.Visible = True
        Label7.Visible = True
        Label28.Visible = True
        txtSku.Visible = True
        txtSku.Enabled = True

    End Sub
    ''' <summary>
    ''' Shows the RFC-entry panel and the cancel button, letting the user type an RFC for
    ''' btnRfc_Click.
    ''' </summary>
    Private Sub Activar_Fra2()
        fra2.Visible = True
        picFlecha3.Visible = True
        Label5.Visible = True
        btnRfc.Visible = True
        txtRfc.Enabled = True

        btnCan.Visible = True


    End Sub
    ''' <summary>
    ''' Shows the client-data panel with both the invoice and the consumption-only buttons.
    ''' Leer_RfcCliente then narrows which of them stays visible.
    ''' </summary>
    Private Sub Activar_Fra3()
        fra3.Visible = True
        Label1.Visible = True
        PictureBox9.Visible = True
        Label29.Visible = True

        btnReg.Visible = True
        btnCan.Visible = True
        btnFac.Visible = True
        btnFac.Enabled = True

        btnSoloConsumo.Visible = True
        btnSoloConsumo.Enabled = True

        ' Flag 48 controls whether the CFDI-use selector is offered at all.
        If Mid(mVecRfc, 48, 1) = "1" Then
            cmbUsoCfdi.Visible = True
            lblUsoCfdi.Visible = True
        Else
            cmbUsoCfdi.Visible = False
            lblUsoCfdi.Visible = False
        End If


        ' When flag 54 is "1", name and address fields are locked to the values loaded for the
        ' RFC, and Leer_RfcCliente puts focus on the email box instead of the name.
        If Mid(mVecRfc, 54, 1) = "1" Then

            txtNom.Enabled = False
            txtCalle.Enabled = False
            txtNum.Enabled = False
            txtCol.Enabled = False
            txtCiu.Enabled = False

            txtCodPos.Enabled = False
            txtMun.Enabled = False
            txtEdo.Enabled = False

            txtPai.Enabled = False
        End If

    End Sub
    Private Sub Inactivar_Fra1()
        ' Also hides fra2, the panel Activar_Fra2 shows.
        fra2.Visible = False
        PictureBox1.Visible = False
        PictureBox7.Visible = False
        picFlecha2.Visible = False
        Label7.Visible = False
        Label28.Visible = False
        txtSku.Enabled = False

    End Sub
    Private Sub Inactivar_Fra2()
        picFlecha3.Visible = False
        Label5.Visible = False
        btnRfc.Visible = False

        btnReg.Visible = False

    End Sub
    Private Sub Inactivar_Fra3()
        Label1.Visible = False


        PictureBox9.Visible = False
        Label29.Visible = False
        btnReg.Visible = False
        btnCan.Visible = False
        btnFac.Visible = False
        btnSoloConsumo.Visible = False
        btnSoloConsumo.Enabled = False

        cmbUsoCfdi.Visible = False
        lblUsoCfdi.Visible = False


    End Sub

    Private Sub btnRfc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRfc.Click
        Leer_RfcCliente()

    End Sub
    ''' <summary>
    ''' Runs after the RFC is entered. It parses the shown totals, rejects RFCs shorter than 12
    ''' characters and loads the client through Leer_Rfc. It then decides which invoicing buttons
    ''' the customer gets from the mVecRfc flags, VAT mix, RESICO rules and bolSku.
    ''' </summary>
    Private Sub Leer_RfcCliente()
        ' Unparseable total labels become 0 rather than stopping the flow.
        Try
            decSubY = CDec(lblSub.Text)
        Catch ex As Exception
            decSubY = 0

        End Try
        Try
            decIvaY = CDec(lblIva.Text)
        Catch ex As Exception
            decIvaY = 0

        End Try
        Try
            decTotY = CDec(lblTot.Text)
        Catch ex As Exception
            decTotY = 0

        End Try

        'valida longitud del rfc
        If Len(txtRfc.Text) < 12 Then
            Select Case mMet
                Case 0
                    MessageBox.Show("El RFC debe ser de 12 o 13 caracteres", "NoAutorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 1
                    strMsgLog = "El RFC debe ser de 12 o 13 caracteres"
                    Grabar_ErrLog()

            End Select

            txtRfc.Focus()

            Exit Sub
        End If

        ' Upper-cases the RFC before lookup. Lengths above 13 are not rejected here.
        txtRfc.Text = txtRfc.Text.ToUpper
        Cursor.Current = Cursors.WaitCursor
        Leer_Rfc()

        If bolExisteCli = False Then
            lblMsgAltMod.Text = "***  Nueva Alta  ***"
            mExisteRfc = False
        Else
            lblMsgAltMod.Text = "***  Modificar información  ***"
            ' mExisteRfc later tells Asignar_variables whether to blank the extra fields for a new
            ' client.
            mExisteRfc = True
        End If
        Activar_Fra3()

        btnRfc.Visible = False
        txtRfc.Enabled = False
        picFlecha3.Visible = False
        Label5.Visible = False

        If Mid(mVecRfc, 54, 1) = "1" Then
            txtEma.Focus()

        Else
            txtNom.Focus()
        End If


        ' Flag 53 "0" allows only the normal invoice. Flag 53 "1" lets flag 57 choose: "0" invoice
        ' only, "1" consumption only, "2" both, anything else invoice only. Any other flag 53
        ' value keeps both buttons from Activar_Fra3.
        Select Case Mid(mVecRfc, 53, 1)
            Case "0"
                btnFac.Visible = True
                btnFac.Enabled = True
                btnSoloConsumo.Visible = False
                btnSoloConsumo.Enabled = False

                Select Case Mid(mVecRfc, 13, 1)
                    Case "1"
                        btnFac.Text = "           Facturar           " & "sólo consumo"

                End Select

            Case "1"
                Select Case Mid(mVecRfc, 57, 1)
                    Case "0"
                        btnFac.Visible = True
                        btnFac.Enabled = True
                        btnSoloConsumo.Visible = False
                        btnSoloConsumo.Enabled = False

                    Case "1"
                        btnFac.Visible = False
                        btnFac.Enabled = False
                        btnSoloConsumo.Visible = True
                        btnSoloConsumo.Enabled = True
                        Label3.Visible = False
                    Case "2"
                        btnFac.Visible = True
                        btnFac.Enabled = True
                        btnSoloConsumo.Visible = True
                        btnSoloConsumo.Enabled = True
                        Label3.Visible = False

                    Case Else
                        btnFac.Visible = True
                        btnFac.Enabled = True
                        btnSoloConsumo.Visible = False
                        btnSoloConsumo.Enabled = False

                End Select

        End Select

        ' With flag 58 on, consumption-only is disabled as soon as any cardex row's aTabIva
        ' differs from the row before it, with unreadable values treated as "0". With an empty
        ' cardex nothing is disabled. Without the flag, the precomputed bolIvasDif decides.
        If Mid(mVecRfc, 58, 1) = "1" Then
            bolInhabiltaSoloConsumo = False
            Label3.Visible = False
            For intK = 0 To davCardex.Count - 1
                Try
                    strTabIva = davCardex(intK)("aTabIva")
                Catch ex As Exception
                    strTabIva = "0"

                End Try
                If intK = 0 Then
                    strTabIvaAnt = strTabIva
                End If

                If Not strTabIva = strTabIvaAnt Then
                    bolInhabiltaSoloConsumo = True
                    Exit For
                Else
                    strTabIvaAnt = strTabIva

                End If
            Next intK
            If bolInhabiltaSoloConsumo = True Then
                btnSoloConsumo.Enabled = False
                Label3.Visible = True
            End If
        Else
            If bolIvasDif = True Then
                btnSoloConsumo.Enabled = False
                Label3.Visible = True

            End If
        End If



        ' For the generic public name, preset selector positions are chosen. These indexes depend
        ' on the order in which the combos were filled.
        If txtNom.Text = "PUBLICO EN GENERAL" Then
            cmbUsoCfdi.SelectedIndex = 22
            cmbMetPag.SelectedIndex = 0
        End If

        ' A 13-character issuer RFC under regime "626" with a 12-character client RFC marks the
        ' sale as RESICO and hides the normal invoice button.
        If Len(modRfc) = 13 And mRegFisEmp = "626" And Len(mCliRfc) = 12 Then
            mResico = 1
            btnFac.Visible = False
        End If

        ' A set bolSku overrides every rule above and leaves only the normal invoice button.
        If bolSku = True Then
            btnFac.Visible = True
            btnFac.Enabled = True
            btnSoloConsumo.Visible = False
            btnSoloConsumo.Enabled = False
        End If
        Cursor.Current = Cursors.Default

    End Sub
    Private Sub Cancelar()
        ' mPan is 0 when the form closes through here, while Facturar sets it to 1 on its success
        ' path.
        mPan = 0
        Cursor.Current = Cursors.WaitCursor


        Me.Close()
        Cursor.Current = Cursors.Default

    End Sub


    Private Sub txtEmail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEma.KeyDown
        If (e.KeyCode = Keys.Return) Or (e.KeyCode = Keys.Down) Then
            txtSku.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Consumption-only invoicing. When flag 53 is "1", flag 13 is forced on so the rest of the
    ''' flow sees a consumption invoice, and the grid is rebuilt as a single line before Facturar
    ''' runs. Otherwise Facturar runs on the existing grid.
    ''' </summary>
    Private Sub btnSoloConsumo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoloConsumo.Click
        If Mid(mVecRfc, 53, 1) = "1" Then
            Mid(mVecRfc, 13, 1) = "1"
            If Mid(mVecRfc, 13, 1) = "1" Then
                Carga_FormatoGrid()
                strPluX = modClaveFacManual
                strCveSat = mCveSat
                strUniSat = mUniSat
                ' The whole ticket becomes one line of quantity 1 priced at the ticket's amount with
                ' VAT before its discount (decTotTkt is subtotal + VAT - discount), which the CFDI
                ' builder splits into net and VAT, e.g. 200.00 + 32.00 gives 1 × 232.00.
                decUniX = decTotTkt + decDsc
                decExtX = decUniX
                decCanX = 1
                strDesX = strDesConX
                ' Without flag 58, the single line always uses VAT table "1". With it, strTabIva
                ' keeps the value last read in Leer_RfcCliente's cardex loop.
                If Not Mid(mVecRfc, 58, 1) = "1" Then
                    strTabIva = "1"
                End If
                ' A zero or negative ticket amount adds no line. The VAT connection is open only
                ' around Registra_EnGrid.
                If decExtX > 0 Then
                    cnnBDRFCiva.ConnectionString = modstrcnnBDRFC
                    cnnBDRFCiva.Open()
                    Registra_EnGrid(False, "", "", #12:00:00 AM#, 0, 0)
                    cnnBDRFCiva.Close()
                    cnnBDRFCiva.Dispose()

                End If

            End If

        End If
        Facturar()
    End Sub

    ''' <summary>
    ''' Normal invoice button. Clearing flag 13 undoes a consumption-only choice made earlier, and
    ''' the ISR retention is recalculated before invoicing. The consumption path skips this, so
    ''' mResico and mTotIsrRet keep their earlier values there.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFac.Click
        If Mid(mVecRfc, 53, 1) = "1" Then
            Mid(mVecRfc, 13, 1) = "0"
        End If
        Calcular_Isr()
        Facturar()

    End Sub
    Private Sub Calcular_Isr()
        ' mResico is reset on every call, but mTotIsrRet is only written when the RESICO condition
        ' holds. Example: a subtotal of 1000 with a rate of 1.25 retains 12.5.
        mResico = 0
        If Len(modRfc) = 13 And mRegFisEmp = "626" And Len(mCliRfc) = 12 Then
            mTotIsrRet = decSubtotal * moddecIsrResico / 100
            mResico = 1
        End If
    End Sub

    ''' <summary>
    ''' Builds and prints the invoice. It reads the regime, internal folio and stored client data,
    ''' then validates the receptor. Only if mBolErr is not set does it save the client, copy the
    ''' form fields and print. Temporary point-of-sale files are deleted in both cases.
    ''' </summary>
    Private Sub Facturar()
        strMsgLog = "Entrando a Facturar..."
        Grabar_ErrLog()
        mCliCol = CStr(cmbRegFis.SelectedItem)

        Cursor.Current = Cursors.WaitCursor
        strRfcAnt = txtRfc.Text
        Leer_FolioInterno()
        Reasignar_Campos() 'recuperar datos de Clientes que no son digitados en Kiosko
        strMsgLog = "Facturar - Reasignar Campos..."
        Grabar_ErrLog()

        Try
            strEmail1 = txtEma.Text.Trim
        Catch ex As Exception
            strEmail1 = ""
        End Try
        strEmail = strEmail1
        ' The invoice button stays disabled after this point unless receptor validation raises
        ' mBolErr, which re-enables it for another attempt.
        btnFac.Enabled = False
        Asignar_Variables_Receptor()
        bolErr = False

        If mBolErr = True Then
            btnFac.Enabled = True
        Else
            Grabar_Rfc()
            strMsgLog = "Facturar - Grabar Rfc..."
            Grabar_ErrLog()
            mPan = 1
            ' The email behaviour for printing is taken from flag 60.
            mEma = Mid(mVecRfc, 60, 1)
            Asignar_variables()
            strMsgLog = "Entrando a Facturar - Imprimir_Factura..."
            Grabar_ErrLog()
            Imprimir_Factura()
            strMsgLog = "Saliendo de Facturar - Imprimir_Factura..."
            Grabar_ErrLog()

        End If
        Borrar_archivosPdv()

        ' Restores the branch, series, point-of-sale and server values saved in the *Tmp fields.
        ' Clearing mBolTmp ensures the restore happens only once.
        If mBolCedisRfc = True And mBolTmp = True Then
            mSuc = mSucTmp
            mFeSer = mFeSerTmp
            mStrRfcSuc = mStrRfcSucTmp
            mInstPdv = mInstPdvTmp
            mSvrRed = mSvrRedTmp
            mBolTmp = False
        End If
        Cursor.Current = Cursors.Default
        strMsgLog = "Saliendo de Facturar..."
        Grabar_ErrLog()
    End Sub
    ''' <summary>
    ''' Copies the trimmed text of the form fields into the mCli* fields and the three email fields
    ''' used by printing. Any failure on a field yields an empty string.
    ''' </summary>
    Private Sub Asignar_variables()
        Try
            mCliCve = mCveRfc
        Catch ex As Exception
            mCliCve = ""
        End Try
        Try
            mCliRfc = txtRfc.Text.Trim
        Catch ex As Exception
            mCliRfc = ""
        End Try
        Try
            mCliNom = txtNom.Text.Trim
        Catch ex As Exception
            mCliNom = ""
        End Try
        Try
            mCliDom = txtCalle.Text.Trim
        Catch ex As Exception
            mCliDom = ""
        End Try
        Try
            mCliCp = txtCodPos.Text.Trim
        Catch ex As Exception
            mCliCp = ""
        End Try
        Try
            mCliCiu = txtCiu.Text.Trim
        Catch ex As Exception
            mCliCiu = ""
        End Try
        Try
            mCliEdo = txtEdo.Text.Trim
        Catch ex As Exception
            mCliEdo = ""
        End Try
        Try
            mCliPai = txtPai.Text.Trim
        Catch ex As Exception
            mCliPai = ""
        End Try
        Try
            mCliEma = txtEma.Text.Trim
        Catch ex As Exception
            mCliEma = ""
        End Try
        strEmail = mCliEma
        strEmail1 = mCliEma
        strEmailAnt = strEmail1

        Try
            mCliNum = txtNum.Text.Trim
        Catch ex As Exception
            mCliNum = ""
        End Try
        Try
            mCliMun = txtMun.Text.Trim
        Catch ex As Exception
            mCliMun = ""
        End Try
        ' For a new client, CURP, folio, second email and addenda are blanked so values from a
        ' previous customer are not carried into this invoice.
        If mExisteRfc = False Then
            mCliCurp = ""
            mCliFol = ""
            strEmail2 = ""
            strAddenda = ""

        End If

    End Sub


End Class
