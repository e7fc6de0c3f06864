' Prepares the invoice form's starting state and handles the client-code entry that unlocks
' invoice editing. After the period or parameter dialogs close, Proceso_inicializar and then
' Inicializa_forma rerun in that order, resetting controls, grid layouts and the allowed date
' range. The grid loaders open and close cnnBDRFC themselves. Leer_TktMulv1 and Leer_Pago run
' readers on cnnBDRFCfolio and cnnBDPag without opening them, so those connections must already be
' open. The lookups leave their results in shared form fields such as bolExisteFac, strFacF,
' strUuid and bolExiste. txtCli_TextChanged does the main work: once the client code is complete
' it checks the certificate, client, RFC, e-mail, receiver and folio before enabling invoice
' fields.
Imports System.Data
Imports System.Data.SqlClient
Imports ZipForge
Imports System.Text
Imports System.ServiceModel
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports System.Security.Cryptography

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form


#Region "Declaraciones"

    ''' <summary>
    ''' Reads the invoice linked to ticket intTkt into strFacF, strFecF, strRfcF, strCliF, strNomF
    ''' and strUuid, and sets bolExisteFac when a row is found. strUuid starts as a single
    ''' apostrophe and keeps it when no row is read.
    ''' </summary>
    Private Sub Leer_TktMulv1()
        bolExisteFac = False
        strRfcF = ""
        strFecF = ""
        strUuid = "'"
        Try
            strFolioF = "SELECT * FROM vwTkt " & _
                                        "WHERE aTkt = " & PreparaStr(intTkt)
            ' In this mode the join query returns its own aliased columns. aTkt sits at ordinal 0
            ' ahead of the fields read below, so intOrd shifts every ordinal by one.
            If mBolCedisRfc = True Then
                strFolioF = "SELECT   RfcTkt.RfcTkt_Tkt AS aTkt,   RfcTkt.RfcTkt_Loc AS aLoc,   RfcTkt.RfcTkt_Suc AS aSuc,   RfcFacturas.RfcFacturas_Fecha AS aFec,   " & _
                                     "RfcClientes.RfcClientes_ClaveRfc AS aRfc,   RfcFacturas.RfcFacturas_Cli AS aCli,   RfcClientes.RfcClientes_Nombre AS aNom,   RfcTkt.RfcTkt_Fac AS aFac,   " & _
                                     "RfcFacturas.RfcFacturas_Uuid AS aUuid  " & _
                            "FROM   RfcTkt   INNER JOIN RfcFacturas ON RfcTkt.RfcTkt_Fac = RfcFacturas.RfcFacturas_Factura   " & _
                                    "INNER JOIN RfcClientes ON RfcFacturas.RfcFacturas_Cli = RfcClientes.RfcClientes_Cli " & _
                            "WHERE RfcTkt.RfcTkt_Tkt = " & _
                            PreparaStr(intTkt) & _
                            " AND RfcTkt.RfcTkt_Suc = " & _
                            PreparaStr(mStrRfcSuc)
            End If
            cmdFolioF = New SqlClient.SqlCommand(strFolioF, cnnBDRFCfolio)
            dapFolioF.SelectCommand = New SqlClient.SqlCommand(strFolioF, cnnBDRFCfolio)
            darFolioF = cmdFolioF.ExecuteReader()
            ' Example with mBolCedisRfc True: the invoice number is read from ordinal 7 (aFac),
            ' the date from 3 (aFec), the RFC from 4, the client from 5, the name from 6 and the
            ' UUID from 8. With it False, ordinals 6, 2, 3, 4, 5 and 7 of vwTkt are used.
            Dim intOrd As Integer = If(mBolCedisRfc = True, 1, 0)
            If darFolioF.Read Then
                If darFolioF.HasRows Then
                    Try
                        ' Each field has its own Try, so a DBNull or a type mismatch in one column
                        ' gives only that field its default (0, Now or "") and the other fields
                        ' are still read.
                        intFac = darFolioF.GetInt32(6 + intOrd)
                    Catch ex As Exception
                        intFac = 0
                    End Try
                    ' Left-pads the invoice number to eight digits, e.g. 123 becomes "00000123". A
                    ' number longer than eight digits makes the StrDup count negative, which
                    ' raises an exception handled by the outer Catch.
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
            Logger.Show(ex.Message.ToString, _
            "Mensaje", _
              MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' The reader is closed here because it holds cnnBDRFCfolio busy. A later command on
            ' that connection cannot run while a reader is still open on it.
            cmdFolioF.Dispose()
            dapFolioF.Dispose()
            If darFolioF IsNot Nothing Then darFolioF.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Sets bolExiste when RfcPag has at least one row for register strRcd whose Plu starts with
    ''' "93", or with the second prefix chosen by character 53 of mVecRfc.
    ''' </summary>
    Private Sub Leer_Pago()
        bolExiste = False
        Try
            ' When character 53 is "1", the second accepted prefix is "95"; otherwise it is "97".
            ' Only existence matters, so the row contents are never read.
            If Mid(mVecRfc, 53, 1) = "1" Then
                strPag = "SELECT * FROM RfcPag " & _
                               "WHERE RfcPag_Reg = " & _
                               PreparaStr(strRcd) & _
                               " AND " & "(SUBSTRING(RfcPag_Plu, 1, 2) = " & PreparaStr("93") & " OR " & " SUBSTRING(RfcPag_Plu, 1, 2) = " & PreparaStr("95") & ")"
            Else
                strPag = "SELECT * FROM RfcPag " & _
                               "WHERE RfcPag_Reg = " & _
                               PreparaStr(strRcd) & _
                               " AND " & "(SUBSTRING(RfcPag_Plu, 1, 2) = " & PreparaStr("93") & " OR " & " SUBSTRING(RfcPag_Plu, 1, 2) = " & PreparaStr("97") & ")"


            End If


            cmdPag = New SqlClient.SqlCommand(strPag, cnnBDPag)
            dapPag.SelectCommand = New SqlClient.SqlCommand(strPag, cnnBDPag)
            ' ExecuteReader requires cnnBDPag to be open already, because this method never opens
            ' it.
            DarPag = cmdPag.ExecuteReader()
            If DarPag.Read Then
                If DarPag.HasRows Then
                    bolExiste = True
                End If
            End If
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, _
                "Mensaje", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' The Finally always closes the reader so cnnBDPag is free for the next command.
            cmdPag.Dispose()
            dapPag.Dispose()
            If DarPag IsNot Nothing Then DarPag.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Flips mBolNotaDeCredito between invoice and credit-note mode. The final strTipMov comes from
    ''' Asigna_TituloFactura_NotaCredito. For example, starting True, the flag becomes False and the
    ''' call then sets strTipMov back to "F" with comprobante type "I".
    ''' </summary>
    Private Sub Nota_Credito()

        If mBolNotaDeCredito = True Then
            strTipMov = "N"
            mBolNotaDeCredito = False
            cmbTipRel.Visible = True
        Else
            strTipMov = "F"
            mBolNotaDeCredito = True
            ' Resets the relation-type combo to its first entry only when switching into
            ' credit-note mode.
            cmbTipRel.SelectedIndex = 0
            cmbTipRel.Visible = True
        End If

        Asigna_TituloFactura_NotaCredito()
    End Sub
#End Region
#Region "Inicializa Forma"
    ''' <summary>
    ''' Fills the current month as two digits, the year, and the operating year taken from
    ''' characters 14–17 of modstrBDRFC. It then fixes the date range and mirrors module settings
    ''' into read-only check boxes.
    ''' </summary>
    Private Sub Inicializa_forma()
        txtCli.Enabled = True
        txtClaveRfc.Enabled = False
        strMes = Format(Today.Month, "00").ToString
        strAno = Today.Year
        strAnoOpe = Mid(modstrBDRFC, 14, 4)
        ' Must run before the date picker is enabled or disabled, because it sets the picker's
        ' value and strFechaG.
        Rango_Fecha()
        dtpFecha.Enabled = False
        ' Only modFechaFac = "1" leaves the date editable. Otherwise the date stays fixed inside
        ' the range set by Rango_Fecha.
        If modFechaFac = "1" Then
            dtpFecha.Enabled = True
        Else
            dtpFecha.Enabled = False
        End If
        cmbSistema.SelectedIndex = Val(modTipoSistema)
        If Mid(mVecRfc, 45, 1) = "1" Then
            cmbSistema.Enabled = True
        Else
            cmbSistema.Enabled = False
        End If
        Leer_FolioInterno()
        chkFacturas.CheckState = modExhibeFactura
        ' Each check box shows a module setting and is disabled, so the user cannot change it from
        ' this form.
        chkFacturas.Enabled = False
        chkIva.CheckState = modIvaIncluido
        chkIva.Enabled = False
        chkProp.CheckState = modPropIncl
        chkProp.Enabled = False
        lblVersion.Text = modVersionFactura

    End Sub
    ''' <summary>
    ''' Sets the visible header image, strTipMov, strTipoDeComprobante and mTipoDeComprobante from
    ''' mBolNotaDeCredito. It also changes the meaning shown in txtFacCxc's tooltip. lblSer gets
    ''' mFeSer only in credit-note mode.
    ''' </summary>
    Private Sub Asigna_TituloFactura_NotaCredito()
        If mBolNotaDeCredito = False Then
            picFacturar.Visible = True
            picNotaCredito.Visible = False
            strTipMov = "F"
            strTipoDeComprobante = "I"
            mTipoDeComprobante = "I  Ingreso"
            txtFacCxc.Text = ""
            lblSer.Text = ""
            fraFactura.Visible = True
            ToolTip1.SetToolTip(txtFacCxc, "Factura relacionada de anticipo")

        Else
            picFacturar.Visible = False
            picNotaCredito.Visible = True
            strTipMov = "N"
            strTipoDeComprobante = "E"
            mTipoDeComprobante = "E  Egreso"
            fraFactura.Visible = True
            ToolTip1.SetToolTip(txtFacCxc, "Factura a la que se aplica la nota de crédito")
            txtFacCxc.Text = ""
            lblSer.Text = mFeSer

        End If
    End Sub

    ''' <summary>
    ''' Restricts dtpFecha to the year modAno and stores the selected date as yyyyMMdd in strFechaG.
    ''' </summary>
    Private Sub Rango_Fecha()
        Try
            ' Widens the range first. Otherwise, setting a new MinDate above the old MaxDate (e.g.
            ' old range 2023, modAno 2024) would throw before MaxDate could be moved.
            dtpFecha.MinDate = DateTimePicker.MinimumDateTime
            dtpFecha.MaxDate = DateTimePicker.MaximumDateTime
            dtpFecha.MinDate = New Date(CInt(modAno), 1, 1)
            dtpFecha.MaxDate = New Date(CInt(modAno), 12, 31)
            ' For the current year the range ends today and today is selected. For an earlier
            ' year, December 31 of that year is selected and is the upper limit.
            If modAno = Today.Year Then
                dtpFecha.Text = Today.ToString
                dtpFecha.MinDate = New Date(CInt(modAno), 1, 1)
                dtpFecha.MaxDate = Today
            Else
                dtpFecha.Text = New Date(CInt(modAno), 12, 31).ToString
                dtpFecha.MinDate = New Date(CInt(modAno), 1, 1)
                dtpFecha.MaxDate = New Date(CInt(modAno), 12, 31)
            End If

        Catch ex As Exception
            ' If modAno cannot form a valid date, the picker falls back to today and strFechaG
            ' still gets a value.
            dtpFecha.Value = Today
        End Try
        ' Example: a picker showing December 31, 2024 gives strFechaG = "20241231".
        strFechaG = Format(CDate(dtpFecha.Text), "yyyyMMdd").ToString
    End Sub
#End Region
#Region "Proceso Inicializa"
    ''' <summary>
    ''' Resets the form in a fixed order: text fields, both grid layouts, control states, messages,
    ''' tip settings and parameters. It then clears the global-cashier and same-day flags and the
    ''' stamping message.
    ''' </summary>
    Private Sub Proceso_inicializar()
        Inicializar_camposTxt()
        Carga_FormatoGrid()
        Activar_inactivar()
        Msg_Error()
        Verifica_propina()
        Leer_Parametros()
        btnBorrar.Visible = False
        btnModificar.Visible = False
        mBolGlobalCashier = False
        mBolGlobalSameDay = False
        strMsgTim = String.Empty
    End Sub

    ''' <summary>
    ''' Shows the PDF/XML send options when character 1 or character 22 of mVecRfc is "1". Their
    ''' default checks come from characters 2 and 3.
    ''' </summary>
    Private Sub chkPdfXml()
        If Mid(mVecRfc, 1, 1) = "1" Or Mid(mVecRfc, 22, 1) = "1" Then
            chkPdf.Visible = True
            chkXml.Visible = True
            chkPdf.Enabled = True
            chkXml.Enabled = True
            If Mid(mVecRfc, 2, 1) = "1" Then
                chkPdf.Checked = True
            Else
                chkPdf.Checked = False
            End If
            If Mid(mVecRfc, 3, 1) = "1" Then
                chkXml.Checked = True
            Else
                chkXml.Checked = False
            End If
        Else
            chkPdf.Visible = False
            chkXml.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Leaves only the client fields active. Printing, cancelling, invoice, quantity/price and
    ''' tip/folio controls stay disabled until a valid client is entered.
    ''' </summary>
    Private Sub Activar_inactivar()
        ActivarInactivar_camposCliente(True)
        ActivarInactivar_Imprimir(False)
        ActivarInactivar_Mensaje(False)
        ActivarInactivar_Cancelar(False)
        ActivarInactivar_camposFactura(False)
        ActivarInactivar_CantidadUnitario(False)
        ActivarInactivar_propinaFolio(False)

    End Sub

    ''' <summary>
    ''' Loads the detail grid's column layout into dasCardex table "tblGrid" and binds grdCardex
    ''' through davCardex. The literal columns ('-' as text, 0.000000 as six-decimal numbers) give
    ''' the DataTable typed columns that later code fills with computed values.
    ''' </summary>
    Private Sub Carga_FormatoGrid()
        Try
            dasCardex.Clear()
            ' Appends a five-second connect timeout so a missing server fails quickly into the
            ' Catch, which only reports the message.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()
            strCardex = "SELECT RfcCardex.RfcCardex_ClaveConcepto AS aClave, " & _
                                        "RfcCardex.RfcCardex_DescripcionConcepto AS aDescripcion, " & _
                                        "RfcCardex.RfcCardex_Cantidad AS aCantidad, " & _
                                        "RfcCardex.RfcCardex_Unitario AS aUnitario, " & _
                                        "RfcCardex.RfcCardex_Cantidad * RfcCardex.RfcCardex_Unitario AS aExtension, " & _
                                        "RfcCardex.RfcCardex_Factura AS aFactura, " & _
                                        "RfcCardex.RfcCardex_Unidad AS aUnidad, " & _
                                        "RfcFacturas.RfcFacturas_Tca AS aTca, " & _
                                        "RfcFacturas.RfcFacturas_Mon AS aMon, " & _
                                        "RfcCardex.RfcCardex_TabIva AS aTabIva, " & _
                                        "RfcConceptos.RfcConceptos_CveSat AS aCveSat, " & _
                                        "RfcConceptos.RfcConceptos_UniSat AS aUniSat, " & _
                                        "'-' AS aDesCveSat, " & _
                                        "'-' AS aDesUniSat, " & _
                                        "'-' AS aTraslados, " & _
                                        "'-' AS aBase, " & _
                                        "'-' AS aImpuesto, " & _
                                        "'-' AS aTipoFactor, " & _
                                        "'-' AS aTasaOcuota, " & _
                                        "'-' AS aImporte, " & _
                                        "0.000000 AS aIsrTasaCuota, " & _
                                        "0.000000 AS aIvaTasaCuota, " & _
                                        "0.00 AS aIsrRet, " & _
                                        "0.00 AS aIvaRet, " & _
                                        "RfcConceptos.RfcConceptos_CtaPredial AS aCtaPred, " & _
                                        "'-' AS aStaSku, " & _
                                        "'-' AS aTabIva2, " & _
                                        "'-' AS aSku, " & _
                                        "RfcFacturas.RfcFacturas_Uuid AS aUuid, '0.0000' AS aPorcIva, '0.0000' AS aIva, '-' AS aDescuento, " & _
                                        "0.0000 AS aUni2, 0.0000 AS aDsc2, 0.0000 AS aDsc, 0.0000 AS aIvaC, 0.0000 AS aTotC, " & _
                                        "0.000000 AS aBas16, 0.000000 AS aBas8, 0.000000 AS aBas0, " & _
                                        "0.0000 AS aIepsNet, 0.0000 AS aExtNet, 0.0000 AS aBasNet, " & _
                                        "0.0000 AS aDscNet, 0.0000 AS aBasIeps   " & _
                                 "FROM RfcCardex " & _
                                        "INNER JOIN RfcFacturas ON RfcCardex.RfcCardex_Factura = RfcFacturas.RfcFacturas_Factura " & _
                                        "LEFT OUTER JOIN RfcConceptos ON RfcCardex.RfcCardex_ClaveConcepto = RfcConceptos.RfcConceptos_ClaveConcepto " & _
                                 "WHERE RfcCardex.RfcCardex_ClaveConcepto = 'AAAA'"
            dapCardex.SelectCommand = New SqlClient.SqlCommand(strCardex, cnnBDRFC)
            dapCardex.Fill(dasCardex, "tblGrid")
            davCardex = New DataView
            davCardex = dasCardex.Tables("tblGrid").DefaultView
            ' Binding through the DataView means later row deletes by index (btnBorrar_Click) act
            ' on this same table.
            grdCardex.DataSource = CType(davCardex, ICollection)
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, _
            "Mensaje", _
              MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            dapCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the table "tabCdxG" in dasCdxG from a SELECT with no FROM. It therefore always holds
    ''' exactly one placeholder row, whose column types follow the literals.
    ''' </summary>
    Private Sub Carga_FormatoGridG()
        Try
            dasCdxG.Clear()
            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()
            strCdxG = "SELECT '-' AS aFol, " & _
                                        "'-' AS aDesc, " & _
                                        "'-' AS aCan, " & _
                                        "'-' AS aCveSat, " & _
                                        "'-' AS aUniSat, " & _
                                        "0.00 AS aPreUni, " & _
                                        "0.00 AS aSubtotal, " & _
                                        "0.00 AS aBase, " & _
                                        "'-' AS aImpuesto, " & _
                                        "'-' AS aFactor, " & _
                                        "0.000000 AS aTasa, " & _
                                        "0.00 AS aImporte"

            dapCdxG.SelectCommand = New SqlClient.SqlCommand(strCdxG, cnnBDRFC)
            dapCdxG.Fill(dasCdxG, "tabCdxG")
            davCdxG = New DataView
            davCdxG = dasCdxG.Tables("tabCdxG").DefaultView
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, _
            "Mensaje", _
              MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' The connection is closed and disposed in the Finally even on failure, and the next
            ' loader sets its connection string again before opening.
            dapCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
#End Region
#Region "Manejo del Menu"
    ''' <summary>
    ''' On close, clears the entry fields and closes cnnBDRFC.
    ''' </summary>
    Private Sub frmRfc_FacturaStandard_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Inicializar_camposTxt()
        txtCli.Focus()
        cnnBDRFC.Close()
        Me.Close()
    End Sub
    Private Sub cmsConCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsConCli.Click
        Cursor.Current = Cursors.WaitCursor
        ' Shows the wait cursor only while the client query runs.
        Proceso_consultarClientes()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmsAltaCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsAltaCli.Click
        Cursor.Current = Cursors.WaitCursor

        Dim frm As FrmRfc_AltaClientes

        frm = New FrmRfc_AltaClientes
        frm.ShowDialog()
        frm.Dispose()

        Cursor.Current = Cursors.Default
        txtCli.Focus()
    End Sub

    ''' <summary>
    ''' After the period dialog, the form reinitializes because the operating month may have
    ''' changed.
    ''' </summary>
    Private Sub cmsModPer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsModPer.Click

        Cursor.Current = Cursors.WaitCursor
        Dim frm As frmRfc_ManPeriodo
        frm = New frmRfc_ManPeriodo
        frm.ShowDialog()
        frm.Dispose()
        Cursor.Current = Cursors.Default

        Proceso_inicializar()
        Inicializa_forma()

        ' With the date fixed, the picker month must match modMesOpe. Example: modMesOpe "03" and
        ' a picker in April gives "04", so the form warns and closes.
        If dtpFecha.Enabled = False Then
            If modMesOpe <> Format(dtpFecha.Value.Month, "00").ToString Then
                Logger.Show("Mes fuera de período de facturación" & _
                        vbCr & "El mes actual de facturación es " & modMesOpe & vbCr & "No se permite facturar.  Modifique el mes.", _
                     "Status", _
                     MessageBoxButtons.OK, _
                     MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If
        End If

        txtCli.Focus()

    End Sub
    ''' <summary>
    ''' After the parameter dialog closes, the form reinitializes so new settings take effect.
    ''' </summary>
    Private Sub cmsPar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsPar.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As frmRfc_MantParametros
        frm = New frmRfc_MantParametros
        frm.ShowDialog()
        frm.Dispose()
        Cursor.Current = Cursors.Default
        Proceso_inicializar()
        Inicializa_forma()
        txtCli.Focus()
    End Sub
#End Region
#Region "Manejo de Conceptos"

    Private Sub mcConsultaConcepto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mcConsultaConcepto.Click
        Cursor.Current = Cursors.WaitCursor
        Proceso_consultarConceptos()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mcAltaConcepto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mcAltaConcepto.Click
        Cursor.Current = Cursors.WaitCursor

        Dim frm As FrmRfc_AltaConceptos

        frm = New FrmRfc_AltaConceptos
        frm.ShowDialog()
        frm.Dispose()

        Cursor.Current = Cursors.Default
        txtClaveConcepto.Focus()
    End Sub

    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        ' CurrentRowIndex is -1 when no row is selected, and then nothing is deleted.
        If grdCardex.CurrentRowIndex <> -1 Then
            ' Deletes by the grid's row index in the bound view, then recomputes the totals from
            ' the remaining rows.
            davCardex.Delete(grdCardex.CurrentRowIndex)
            Calcula_total()
            btnBorrar.Visible = False
            btnModificar.Visible = False
            Inicializar_camposTxtConcepto()
        End If
        txtClaveConcepto.Enabled = True
        txtClaveConcepto.Focus()
    End Sub


    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        Proceso_BorraModifica()
        txtClaveConcepto.Focus()
    End Sub

    ''' <summary>
    ''' Runs the client validation chain only when the typed code reaches txtCli.MaxLength and the
    ''' form is not loading. Each failed check exits and leaves invoice fields disabled.
    ''' </summary>
    Private Sub txtCli_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCli.TextChanged

        If bLoad = True Then
            Exit Sub
        End If
        If Len(txtCli.Text) = txtCli.MaxLength Then
            ActivarInactivar_Cancelar(True)
            ' The certificate expiry check is skipped when character 4 of mVecRfc is not "0".
            If Mid(mVecRfc, 4, 1) = "0" Then
                If Validar_Caducidad() = False Then
                    ' Beeps only when mMet is 0, and this applies to every error below.
                    If mMet = 0 Then
                        Beep()
                    End If
                    Logger.Show("El certificado está vencido." & _
                        vbCr & "Debe solicitar uno nuevo al SAT." & _
                        vbCr & _
                        vbCr, _
                        "No se permite facturar...", _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtCli.Focus()
                    Exit Sub
                End If
            End If
            ' Leer_Rfc sets bolExisteRegistro. An unknown client is flagged on txtCli through the
            ' error provider.
            Leer_Rfc()
            If Not bolExisteRegistro Then
                If mMet = 0 Then
                    Beep()
                End If
                ErrorProv.SetError(txtCli, "No existe el cliente.")
                Exit Sub
            End If
            cmbSistema.Enabled = False
            cmbForPag.Visible = False
            cmbForPag.Visible = True
            cmbMetPag.Visible = True
            btnCmbMetPag.Visible = False
            btnCmbForPag.Visible = False
            HabilitarInhabilitar_Combos(True)

            ErrorProv.SetError(txtCli, "")
            ' RFC validation is skipped when chkRfc is checked.
            If Not chkRfc.Checked Then
                If Not Validar_Rfc() Then
                    txtCli.Focus()
                    Exit Sub
                End If
            End If
            dtpFecEmisor.Value = Now.Date
            ' Only the issuer's own client code shows the invoice-type combo and the issuer date
            ' picker, and sets bolCalcular.
            If Me.txtCli.Text = mEmisor Then
                bolCalcular = True
                cmbTipFac.Visible = True
                dtpFecEmisor.Visible = True
            Else
                bolCalcular = False
                cmbTipFac.Visible = False
                dtpFecEmisor.Visible = False
            End If
            ' If sending by e-mail was requested, the client's RFC is not the fixed generic
            ' literal, and the client has no e-mail, the user must confirm. No cancels the entry.
            ' Yes unchecks and disables both send options.
            If chkPdf.Checked = True Or chkXml.Checked = "1" Then
                If Me.txtClaveRfc.Text.ToLower <> "xaxx010101000" Then
                    If Len(strEmail) = 0 Then

                        respuesta = MessageBox.Show("Solicitó enviar el documento por correo electrónico al facturar," & vbCr & _
                                        "pero este cliente no tiene correo electrónico asignado." & vbCr & _
                                        "No será enviado el documento al cliente al facturar." & vbCr & _
                                        "Confirmar facturar, sin enviar correo electrónico...", _
                                        "Sin correo electrónico...", _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                        If respuesta = MsgBoxResult.No Then
                            Proceso_cancelar()
                            txtCli.Focus()
                            Exit Sub
                        Else
                            chkPdf.Checked = "0"
                            chkXml.Checked = "0"
                            chkPdf.Enabled = False
                            chkXml.Enabled = False
                        End If
                    End If
                End If
            End If
            'Funcion para validar que se tenga dado de alta el receptor
            If Mid(mVecRfc, 1, 1) = "1" Then
                If Not Validar_Receptor() Then
                    txtCli.Focus()
                    Exit Sub
                End If
            End If

            mFeFol = lblFactura.Text.Trim
            ' The folio check runs only when character 8 of mVecRfc is not "1" and character 1 is
            ' "1".
            If Mid(mVecRfc, 8, 1) <> "1" Then
                If Mid(mVecRfc, 1, 1) = "1" Then
                    If Not Validar_FolioAutorizado() Then
                        If mMet = 0 Then
                            Beep()
                        End If
                        ' Reports the last authorized folio as one less than the next folio in
                        ' lblFactura, e.g. "501" shows 500.
                        Logger.Show("Ya no hay folios disponibles. " & _
                            vbCr & _
                            "Solicite nuevos folios al SAT." & _
                            vbCr & _
                            "Ultimo folio autorizado: " & (CDbl(mFeFol) - 1).ToString & _
                            vbCr & _
                            vbCr & _
                            "Se cerrará este proceso...", _
                        "No se permite facturar...", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Close()
                        Exit Sub
                    End If
                End If
            End If

            ActivarInactivar_camposFactura(True)
            ActivarInactivar_Cancelar(True)
            ActivarInactivar_camposCliente(False)
            txtClaveRfc.Enabled = False
            Calcula_ConsumoAnual()
            bolNuevaFactura = True
            bolNuevoCardex = True
            txtPropina.Text = ""
            ctxtFolio.Text = ""
            ' In manual billing mode the concept is preset to modClaveFacManual with quantity
            ' 1.00, and focus goes straight to the unit price.
            If modStatusFacturacion = "1" Then
                txtClaveConcepto.Text = modClaveFacManual
                ActivarInactivar_CantidadUnitario(True)
                Leer_Concepto()
                txtClaveConcepto.Enabled = False
                txtCantidad.Text = "1.00"
                txtUnitario.Focus()
            End If
        End If
        ' This check and the one below run on every text change, including before the code is
        ' complete. Index 22 is whatever entry sits at that position in cmbUsoCfdi.
        If lblNombre.Text = "PUBLICO EN GENERAL" Then
            cmbUsoCfdi.SelectedIndex = 22
            cmbMetPag.SelectedIndex = 0
        End If

        ' With a 13-character modRfc, mRegFisEmp "626" and a 12-character mCliRfc, the discount
        ' field is hidden and mResico is set to 1.
        If Len(modRfc) = 13 And mRegFisEmp = "626" And Len(mCliRfc) = 12 Then
            lblDsc.Visible = False
            txtDsc.Visible = False
            mResico = 1
        End If

        txtClaveConcepto.Focus()
    End Sub

    Private Sub txtCli_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCli.KeyDown
        ' Enter or Down left-pads the code with zeros to five characters, e.g. "42" becomes
        ' "00042". Setting Text raises TextChanged, which continues only if that length equals
        ' MaxLength.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then

            txtCli.Text = StrDup(5 - Len(txtCli.Text), "0") & txtCli.Text
        End If
    End Sub
    Private Sub txtCli_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCli.KeyPress
        ' Enter, Tab and Escape are swallowed so they insert nothing. Digits and other control
        ' keys such as Backspace pass through, and all other characters are blocked.
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            ' permite que se tecle un número y los key de borrar
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub txtClaveConcepto_TextAlignChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClaveConcepto.TextAlignChanged

    End Sub

#End Region

End Class
