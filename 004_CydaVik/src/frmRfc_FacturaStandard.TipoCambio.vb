' Keeps the invoice form's payment-method, fiscal-regime and CFDI-use text boxes in step with
' their combos, switches the currency display, and converts unit prices between pesos and dollars
' using a rate clamped to at least 1. It also looks up existing and related invoices in
' rfcFacturas, computes withholdings by system type, strips empty attributes from the XML in doc,
' and registers an unstamped folio. The methods share form-level fields: Verificar_Fac sets
' strFolioF before Leer_Fac runs it, Tipo_de_Cambio fills decTca before it is used, and
' bolExisteFac reports each lookup's result. Errors are shown through Logger; when mMet is not 0
' they are also written to the error log.
Imports French = System.Globalization.CultureInfo
Imports System.Data.Common
Imports System.Reflection.Assembly
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Xml
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CydaVik.ModuleCedis
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Text
Imports System.Xml.Schema
Imports System.ServiceModel
Imports ZXing
Imports ControlTextBoxEntero
Imports ControlTextBoxDecimal
Imports ClasePDF.PDFCreatorNameSpace.PDFCreator
Imports ClasePDF.PDFCreatorNameSpace.PDFCreatorLib
Imports System.Net.Mail

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The handler also serves ComboBox4 but always reads cmbMetPag. A "ppd" method selects the
    ''' first payment form starting with "99", shows the credit label and sets strCreCon to "1".
    ''' "pue" sets it to "0". Any other value leaves strCreCon as it was.
    ''' </summary>
    Private Sub cmbMetPag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMetPag.SelectedIndexChanged, ComboBox4.SelectedIndexChanged
        txtMetPag.Text = cmbMetPag.SelectedItem
        cmbMetPag.Visible = True
        btnCmbMetPag.Visible = False
        lblCred.Visible = False
        ' Lowercasing lets both "PPD ..." and "ppd ..." match.
        If txtMetPag.Text.ToLower.StartsWith("ppd") Then
            For i As Integer = 0 To cmbForPag.Items.Count - 1
                If cmbForPag.Items(i).ToString().StartsWith("99") Then
                    cmbForPag.SelectedIndex = i
                    Exit For
                End If
            Next i
            lblCred.Visible = True
            strCreCon = "1"
        ElseIf txtMetPag.Text.ToLower.StartsWith("pue") Then
            strCreCon = "0"
        End If

    End Sub
    Private Sub cmbRegFis_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRegFis.SelectedIndexChanged, ComboBox2.SelectedIndexChanged

        txtRegFis.Text = cmbRegFis.SelectedItem
    End Sub
    ''' <summary>
    ''' The CFDI use goes into txtCtaPag. That box is then disabled, so afterwards it changes only
    ''' through the combo.
    ''' </summary>
    Private Sub cmbUsoCfdi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUsoCfdi.SelectedIndexChanged, ComboBox1.SelectedIndexChanged
        txtCtaPag.Text = cmbUsoCfdi.SelectedItem
        cmbUsoCfdi.Visible = True
        txtCtaPag.Enabled = False
    End Sub
    Private Sub btnCmbForPag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmbForPag.Click, Button2.Click
        cmbForPag.Visible = True
    End Sub
    ''' <summary>
    ''' When mbol5000 is True the database is skipped and the invoice counts as existing. Otherwise
    ''' a missing invoice beeps (only when mMet is 0), flags txtFacCxc and returns focus to it.
    ''' </summary>
    Private Sub Verificar_Fac()
        If mbol5000 = False Then
            strFolioF = "SELECT * FROM rfcFacturas " & "WHERE rfcFacturas_Factura = " & PreparaStr(intFac)
            Leer_Fac()
            If bolExisteFac = False Then
                If mMet = 0 Then Beep()
                ErrorProv.SetError(txtFacCxc, "No existe el documento para este cliente.")
                txtFacCxc.Focus()
                Exit Sub
            Else
                ErrorProv.SetError(txtFacCxc, "")
            End If
        Else
            bolExisteFac = True
        End If
    End Sub
    ''' <summary>
    ''' Clears the outputs first, so a failed lookup leaves empty RFC and date and bolExisteFac
    ''' False. Only the first row is read. Each column is read in its own Try with a fallback, so
    ''' one bad column does not hide the rest. Ordinals used: 0 folio, 1 RFC, 2 creation date, 25
    ''' client key, 27 UUID, 42 multi-ticket flag.
    ''' </summary>
    Private Sub Leer_Fac()
        bolExisteFac = False
        strRfcF = ""
        strFecF = ""
        dec95 = 0
        dec96 = 0
        Try
            ' A 5-second connect timeout makes an unreachable server fail quickly instead of
            ' waiting the SqlClient default of 15 seconds.
            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFCfolio.Open()
            cmdFolioF = New SqlCommand(strFolioF, cnnBDRFCfolio)
            dapFolioF.SelectCommand = New System.Data.SqlClient.SqlCommand(strFolioF, cnnBDRFCfolio)
            darFolioF = cmdFolioF.ExecuteReader()
            If darFolioF.Read = True Then
                If darFolioF.HasRows Then
                    ' rfcFolio
                    Try
                        intFac = darFolioF.GetInt32(0)
                    Catch ex As Exception
                        intFac = 0
                    End Try
                    ' Pads the folio to eight digits, e.g. 123 becomes "00000123".
                    strFacF = intFac.ToString.PadLeft(8, "0"c)
                    ' rfcFacturaRfc
                    Try
                        strRfcF = darFolioF.GetString(1).Trim()
                    Catch ex As Exception
                        strRfcF = ""
                    End Try
                    ' rfcClave
                    Try
                        strCliF = darFolioF.GetString(25).Trim()
                    Catch ex As Exception
                        strCliF = ""
                    End Try
                    ' rfcFac_Creacion
                    Try
                        datFecF = darFolioF.GetDateTime(2)

                    Catch ex As Exception
                        ' A null or non-date value falls back to the current time, so strFecF then
                        ' shows today's date.
                        datFecF = Now
                    End Try
                    strFecF = datFecF.ToShortDateString
                    ' rfcUUID
                    Try
                        strUuid = darFolioF.GetString(27)
                    Catch ex As Exception
                        strUuid = ""
                    End Try
                    ' rfcFac_MultiTickets
                    Try
                        strMulTkt = darFolioF.GetString(42)
                    Catch ex As Exception
                        ' A missing flag defaults to "0" rather than an empty string.
                        strMulTkt = "0"
                    End Try
                    bolExisteFac = True
                End If
            End If
        Catch ex As Exception
            ' mMet 0 only shows the message. Any other mode first stores it in strMsgTim and
            ' writes it with Grabar_ErrLog.
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        Finally
            ' Cerrar red de datos
            cmdFolioF.Dispose()
            ' These run inside Finally, so the connection is closed and disposed even after a read
            ' error.
            dapFolioF.Dispose()
            darFolioF.Close()
            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()
        End Try
    End Sub
    Private Sub chkDlls_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDlls.CheckedChanged
        If chkDlls.Checked Then
            Exhibe_Dolares()
        Else
            Exhibe_Pesos()
        End If
    End Sub
    ''' <summary>
    ''' Only labels, colours and the grid caption change here; amounts are converted elsewhere.
    ''' Setting SelectedIndex to 0 can raise cmbMetPag_SelectedIndexChanged, which rewrites
    ''' txtMetPag and may change strCreCon.
    ''' </summary>
    Private Sub Exhibe_Dolares()
        lblMon.Text = "Dólares"
        lblTotalTit.Text = "Total " & lblMon.Text
        lblTotalTit.ForeColor = Color.Green
        lblMon.ForeColor = Color.Green
        lblImporteTexto.ForeColor = Color.Green
        grdCardex.CaptionText = "Factura  en  Dólares"
        grdCardex.CaptionBackColor = Color.Green
        cmbMetPag.SelectedIndex = 0
        mMetPagDes = "01 Efectivo"
    End Sub
    Private Sub Exhibe_Pesos()
        lblMon.Text = "Pesos"
        lblTotalTit.Text = "Total " & lblMon.Text
        lblTotalTit.ForeColor = Color.Blue
        lblMon.ForeColor = Color.Blue
        lblImporteTexto.ForeColor = Color.Blue
        grdCardex.CaptionText = "Factura  en  Pesos"
        grdCardex.CaptionBackColor = Color.Blue
        cmbMetPag.SelectedIndex = 0
        mMetPagDes = "01 Efectivo"
    End Sub
    ''' <summary>
    ''' Multiplies each row's aUnitario in tblGrid by the rate from txtTca, e.g. 10.50 at 17.25
    ''' becomes 181.125. The loop count comes from the view davCardex but rows are taken by index
    ''' from the table.
    ''' </summary>
    Private Sub Convierte_a_Pesos()
        Tipo_de_Cambio()
        If davCardex.Count > 0 Then
            For intI = 0 To davCardex.Count - 1
                Try

                    dr1 = dasCardex.Tables("tblGrid").Rows(intI)
                    ' A failed multiplication, such as a null unit price, is swallowed and leaves
                    ' that row unchanged.
                    Try
                        dr1("aUnitario") = dr1("aUnitario") * decTca 'aUnitario
                    Catch ex As Exception

                    End Try
                Catch ex As Exception
                    Select Case mMet
                        Case 0
                            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            strMsgTim = ex.Message.ToString
                            Grabar_ErrLog()
                            Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Uses each row's own aTca rather than txtTca, e.g. 181.125 / 17.25 = 10.5. Rates below 1,
    ''' including 0, become 1, which avoids division by zero. After the loop decTca holds the last
    ''' row's rate.
    ''' </summary>
    Private Sub Convierte_a_Dolares()
        If davFactura.Count > 0 Then
            For intI = 0 To davFactura.Count - 1
                Try
                    dr1 = dasFactura.Tables("tblFactura").Rows(intI)
                    decTca = dr1("aTca")
                    If decTca < 1 Then
                        decTca = 1
                    End If
                    dr1("aUnitario") = dr1("aUnitario") / decTca
                Catch ex As Exception
                    Select Case mMet
                        Case 0
                            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            strMsgTim = ex.Message.ToString
                            Grabar_ErrLog()
                            Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Text converts implicitly to Decimal. Empty or non-numeric text gives 1, and any value below
    ''' 1 (0, negatives, 0.05) is raised to 1. Every other caller can therefore rely on decTca &gt;=
    ''' 1.
    ''' </summary>
    Private Sub Tipo_de_Cambio()
        Try
            decTca = txtTca.Text
        Catch ex As Exception
            decTca = 1
        End Try
        If decTca < 1 Then decTca = 1
    End Sub
    Private Sub Leer_TipoCam_Mon()
        Tipo_de_Cambio()
        ' Six decimals, e.g. 17.25 becomes "17.250000".
        mTipCam = Format(decTca, "###0.000000")
        If chkDlls.Checked Then
            mMoneda = "USD"
        Else
            mMoneda = "MXN"
        End If
    End Sub
    Private Sub txtTca_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTca.LostFocus
        Try
            ' Normalises the box to four decimals when focus leaves, e.g. "17.2" becomes
            ' "17.2000". Unparsable text becomes "1.0000". CDec parses with the current culture.
            txtTca.Text = Format(CDec(txtTca.Text), "###0.0000")
        Catch ex As Exception
            txtTca.Text = Format(1, "###0.0000")
        End Try
    End Sub
    Private Sub Calcular_Retenciones()
        ' The index is compared as a string. An index with no case, such as -1 when nothing is
        ' selected, leaves all withholding values as they were.
        Select Case cmbSistema.SelectedIndex.ToString
            Case "0"
                decTotRetIsr = 0
                decTotRetIva = 0
                mTotIsrRet = 0
                mTotIvaRet = 0
                mResico = 0
                ' In the SAT RFC format, 13 characters mark an individual and 12 a company. So
                ' this branch applies when an individual issuer in regime 626 bills a company.
                If Len(modRfc) = 13 And mRegFisEmp = "626" And Len(mCliRfc) = 12 Then
                    ' Resico
                    fraIsrIva.Visible = True
                    lblRetIva.Visible = False
                    lblRetIvaTit.Visible = False
                    lblDsc.Visible = False
                    txtDsc.Visible = False
                    mResico = 1
                End If
            Case "1", "2"
                ' Both retentions are taken on the subtotal. With subtotal 1000 and moddecIsrRet
                ' 10, ISR is 100. With decPorcIva 16 and moddecIvaRet 0.5, the factor is 0.08 and
                ' the IVA retention is 80. The factor is rounded to six decimals before
                ' multiplying.
                decTotRetIsr = decSubtotal * moddecIsrRet / 100
                decFac = Math.Round((decPorcIva / 100 * moddecIvaRet), 6)
                decTotRetIva = decSubtotal * decFac
                mTotIsrRet = decTotRetIsr
                mTotIvaRet = decTotRetIva
            Case "3"
                decTotRetIsr = 0
                ' This case stores subtotal × mdecIsh / 100 in the IVA retention fields and leaves
                ' ISR at zero.
                decTotRetIva = decSubtotal * mdecIsh / 100
                mTotIsrRet = 0
                mTotIvaRet = decTotRetIva
            Case "4"
                decTotRetIsr = 0
                ' The whole IVA amount is withheld.
                decTotRetIva = decIva
                mTotIsrRet = 0
                mTotIvaRet = decTotRetIva
        End Select
    End Sub

    ''' <summary>
    ''' Round-trips doc through an XDocument to strip empty attributes from every element. doc is
    ''' then reloaded from the cleaned tree. The UTF-8 declaration is inserted after the reload,
    ''' because loading replaces the document's contents.
    ''' </summary>
    Public Sub remueveBlancos()
        Dim x As XDocument = XDocument.Load(doc.CreateNavigator().ReadSubtree())
        Dim i As XElement = x.Root

        i = RemoveAllemptys(x.Root, True)

        doc.Load(i.CreateReader())
        Dim da As XmlDeclaration = doc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
        Dim root As XmlElement = doc.DocumentElement
        doc.InsertBefore(da, root)
        doc.PreserveWhitespace = False
    End Sub
    ''' <summary>
    ''' Walks the attributes from last to first, saving the previous one before removing the
    ''' current, because a removed attribute no longer links to its siblings. Empty sello,
    ''' noCertificado and certificado are kept. With includeChildNodes, every descendant is visited
    ''' once with False, so no subtree is processed twice. The same element is returned, changed in
    ''' place.
    ''' </summary>
    Private Function RemoveAllemptys(ByVal el As XElement, _
Optional ByVal includeChildNodes As Boolean = False) As XElement
        Dim ft = el.LastAttribute
        Dim prev
        While Not (ft Is Nothing)
            prev = ft.PreviousAttribute
            If ft.Value = "" AndAlso _
               ft.Name <> "sello" AndAlso _
               ft.Name <> "noCertificado" AndAlso _
               ft.Name <> "certificado" Then _
                ft.Remove()
            ft = prev
        End While
        If includeChildNodes Then
            For Each child In el.Descendants
                RemoveAllemptys(child, False)
            Next
        End If
        Return el
    End Function
    Private Sub Generar_FolioAntesDeTimbrar()
        ' Character 35 of mVecRfc, 1-based, picks when the internal folio is generated. With "1"
        ' it is generated after stamping, otherwise before, so only one of the two methods calls
        ' Genera_FolioInterno.
        If Mid(mVecRfc, 35, 1) = "1" Then

        Else
            Genera_FolioInterno()
        End If
    End Sub
    Private Sub Generar_FolioDespuesDeTimbrar()
        If Mid(mVecRfc, 35, 1) = "1" Then
            Genera_FolioInterno()
        End If
    End Sub
    ''' <summary>
    ''' Values are positional, so their count and order must match the RfcFacturas columns exactly.
    ''' Both timestamps use "yyyyMMdd HH:mm:ss". The client code, strLocPdv and the credit flag
    ''' strCreCon set by the payment-method combo are stored with the row.
    ''' </summary>
    Private Sub Registrar_FolioNoTimbrado()
        strFechaG = Format(Now, "yyyyMMdd HH:mm:ss").ToString
        strFecTktG = Format(dtpFecOpe.Value, "yyyyMMdd HH:mm:ss").ToString
        If mBolCedisRfc Then mFeAnoApr = mStrRfcSuc
        strFacturas = "INSERT INTO RfcFacturas VALUES (" & PreparaStr(intFolio.ToString) & "," & _
            PreparaStr("NO TIMBRADA") & "," & _
            PreparaStr(strFechaG) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr("0") & "," & _
            PreparaStr(0) & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(strFechaG) & "," & _
            PreparaStr("Z") & "," & _
            PreparaStr(txtCli.Text) & "," & _
            PreparaStr("0") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(1) & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("") & "," & _
            PreparaStr("0") & "," & _
            PreparaStr(modTipoSistema) & "," & _
            PreparaStr(strFecTktG) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(mMulTkt) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(strLocPdv) & "," & _
            PreparaStr(strCreCon) & ")"

        ' Actualiza_Datos runs the statement held in strDatos; the audit entry is recorded only
        ' afterwards.
        dapFacturas.InsertCommand = New System.Data.SqlClient.SqlCommand(strFacturas, cnnBDRFC)
        strDatos = strFacturas
        Actualiza_Datos()
        strTipo = "A"
        strActividad = "Alta: Factura NO TIMBRADA  " & strFolio.Trim & "  " & Format(decTotal, "#,##0.00").ToString & ", " & txtCli.Text.Trim & " " & txtClaveRfc.Text.Trim & " " & lblNombre.Text.Trim
        ' Truncates the audit text to 200 characters.
        If Len(strActividad) > 200 Then strActividad = Mid(strActividad, 1, 200)
        Registra_seguridad()
    End Sub

    Private Sub Exhibe_Multiusuario()
        ' Shares the same character-35 flag that decides folio timing.
        If Mid(mVecRfc, 35, 1) = "1" Then
            lblMono.Text = "MONOUSUARIO"
        Else
            lblMono.Text = "MULTIUSUARIO"
        End If
    End Sub
    ''' <summary>
    ''' On Enter or Down the text is parsed, with non-numeric input giving 0. A positive number is
    ''' looked up in database 0, then in 1 if bolCnxBDRfcAnt, then in 2 if bolCnxBDRfcAnt2. The
    ''' error appears only after all three lookups fail; an earlier database that is not connected
    ''' ends the search silently. A value of 0 clears mUuidRel.
    ''' </summary>
    Private Sub txtFacCxc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFacCxc.KeyDown
        If e.KeyCode() = Keys.Enter Or e.KeyCode() = Keys.Down Then
            Try
                intFacRel = txtFacCxc.Text
            Catch ex As Exception
                intFacRel = 0
            End Try
            intFac = intFacRel
            ErrorProv.SetError(txtFacCxc, "")
            If intFac > 0 Then
                intFacBD = 0
                Leer_FacRel()
                If bolExisteFac = False Then
                    If bolCnxBDRfcAnt Then
                        intFacBD = 1
                        Leer_FacRel()
                        If bolExisteFac = False Then
                            If bolCnxBDRfcAnt2 Then
                                intFacBD = 2
                                Leer_FacRel()
                                If bolExisteFac = False Then
                                    If mMet = 0 Then Beep()
                                    ErrorProv.SetError(txtFacCxc, "No existe el documento relacionado para este cliente.")
                                    txtFacCxc.Focus()
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                mUuidRel = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter, Tab and Escape are marked handled here; KeyDown acts on Enter. Otherwise only digits
    ''' and control keys such as Backspace are let through.
    ''' </summary>
    Private Sub txtFacCxc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFacCxc.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Or _
e.KeyChar = ChrW(Keys.Tab) Or _
e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) = True Then
            Else
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' The issuer is recalculated only when the client is the issuer itself and bolCalcular allows
    ''' it.
    ''' </summary>
    Private Sub cmbTipFac_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipFac.SelectedIndexChanged
        If txtCli.Text = mEmisor Then
            If bolCalcular Then Calcular_Emisor()
        End If
    End Sub
    ''' <summary>
    ''' Follows the same rule as the invoice-type change.
    ''' </summary>
    Private Sub dtpFecEmisor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFecEmisor.ValueChanged
        If txtCli.Text = mEmisor Then
            If bolCalcular Then Calcular_Emisor()
        End If
    End Sub

End Class
