Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmRfc_RecElePago

    ''' <summary>
    ''' Proceso_Factura decides from bolCnxBDRfcAnt and bolCnxBDRfcAnt2 whether to search the older
    ''' databases. Both flags are therefore set here, before Inicializar_campos and before any
    ''' invoice can be typed.
    ''' </summary>
    Private Sub frmRfc_RecElePago_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' When processor_architecture is "AMD64", strPF takes the x86 Program Files folder.
        ' Timbrar40 prefixes strPF to the XSLT, schema and base XML paths, so every stamping file
        ' is looked up under this folder.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        ' Facturas de los dos años anteriores (BDRfc_<licencia>_<año>), como en frmRfc_FacturaStandard.
        strBDRfcAnt = "BDRfc_" & modClaveLicencia & "_" & (Val(modAno) - 1).ToString
        strcnnBDRfcAnt = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDRfcAnt & ";POOLING=FALSE"
        strBDRfcAnt2 = "BDRfc_" & modClaveLicencia & "_" & (Val(modAno) - 2).ToString
        strcnnBDRfcAnt2 = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDRfcAnt2 & ";POOLING=FALSE"
        ' Each flag is True only when its connection test returns an empty string. A False flag
        ' makes Proceso_Factura skip that year's database.
        bolCnxBDRfcAnt = (PruebaConexion_BDRfcAnt("", "", "") = "")
        bolCnxBDRfcAnt2 = (PruebaConexion_BDRfcAnt2("", "", "") = "")

        ' Inicializar_campos sets SelectedIndex on cmbTip, cmbForPag, cmbMon, cmbRegFis,
        ' cmbTipCadPag and cmbTimeZone. On a combo with no items that assignment throws, so
        ' Carga_Combos runs first.
        Carga_Combos()
        Inicializar_campos()
        ' Inicializar_campos leaves the client box usable, and it is enabled again here so capture
        ' starts with the client. txtCli_KeyDown disables it once a client is found.
        txtCli.Enabled = True

        ' ResizeGrid takes no argument and works on mGrd, so mGrd must point at grdCdx before that
        ' call.
        Dim objResizeForm As New claseResizeForm
        objResizeForm.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdCdx
        objResizeForm.ResizeGrid()
        CenterToScreen()

        Dim iLogo As New claseLogoSierra
        iLogo.clase_ExhibeLogo()
        ' The logo and the icon are each set in their own Try. A failure leaves the designer image
        ' or icon in place, and the form still loads.
        Try
            PicLogo.Image = iLogo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = iLogo.clase_icon
        Catch ex As Exception
        End Try
        txtCli.Focus()
    End Sub

#Region "Captura"

    ''' <summary>
    ''' Empty text is ignored. A found client unlocks the payment fields and locks txtCli, so every
    ''' grid row stays tied to one client; Proceso_Factura rejects invoices whose client differs
    ''' from txtCli.
    ''' </summary>
    Private Sub txtCli_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCli.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If txtCli.Text.Trim = "" Then Exit Sub
            Leer_cli()
            If bolExisteCli Then
                ErrorProv.SetError(txtCli, "")
                ActivarInactivar_campos(True)
                txtCli.Enabled = False
                ImprimirToolStripButton.Enabled = True
                dtpFecPag.Focus()
            Else
                Beep()
                ErrorProv.SetError(txtCli, "No existe el cliente")
            End If
        End If
    End Sub

    Private Sub txtCli_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCli.KeyPress
        Solo_Digitos(e)
    End Sub

    Private Sub txtCli_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCli.TextChanged
        ' Otro cliente: lo leído del anterior ya no vale.
        lblCli.Text = ""
        bolExisteCli = False
    End Sub

    ''' <summary>
    ''' Enter and Down move to the next control and Up moves back, through Siguiente_Campo.
    ''' </summary>
    Private Sub txtCon_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCon.KeyDown
        Siguiente_Campo(e)
    End Sub

    Private Sub txtImp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtImp.KeyDown
        Siguiente_Campo(e)
    End Sub

    ''' <summary>
    ''' Solo_Importe limits typing to digits, control keys and a single decimal point.
    ''' </summary>
    Private Sub txtImp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtImp.KeyPress
        Solo_Importe(e, txtImp)
    End Sub

    Private Sub txtNumOpe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumOpe.KeyDown
        Siguiente_Campo(e)
    End Sub

    ''' <summary>
    ''' Focus moves to the payment box only when Proceso_Factura found the invoice and it belongs to
    ''' this client.
    ''' </summary>
    Private Sub txtFac_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFac.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Proceso_Factura()
            If bolExisteFac Then txtPago.Focus()
        End If
    End Sub

    Private Sub txtFac_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFac.KeyPress
        Solo_Digitos(e)
    End Sub

    Private Sub txtSalAnt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSalAnt.KeyDown
        Siguiente_Campo(e)
    End Sub

    Private Sub txtSalAnt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSalAnt.KeyPress
        Solo_Importe(e, txtSalAnt)
    End Sub

    Private Sub txtPar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPar.KeyDown
        Siguiente_Campo(e)
    End Sub

    Private Sub txtPar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPar.KeyPress
        Solo_Digitos(e)
    End Sub

    Private Sub txtPago_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPago.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Proc_Pago()
        End If
    End Sub

    Private Sub txtPago_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPago.KeyPress
        Solo_Importe(e, txtPago)
    End Sub

    ''' <summary>
    ''' Moves through tab stops, including nested containers. Wrap is True, so Down on the last
    ''' control goes to the first and Up on the first goes to the last.
    ''' </summary>
    Private Sub Siguiente_Campo(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        ElseIf e.KeyCode = Keys.Up Then
            Me.SelectNextControl(Me.ActiveControl, False, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Setting e.Handled discards the key. Control characters such as Backspace still get through.
    ''' </summary>
    Private Sub Solo_Digitos(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A point is accepted only while the box holds none, e.g. after "12.5" a second "." is
    ''' refused.
    ''' </summary>
    Private Sub Solo_Importe(ByVal e As System.Windows.Forms.KeyPressEventArgs, ByVal txt As TextBox)
        If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Then Exit Sub
        If e.KeyChar = "."c And Not txt.Text.Contains(".") Then Exit Sub
        e.Handled = True
    End Sub

#End Region

#Region "Renglones de pago"

    ''' <summary>
    ''' Lee la factura de txtFac (año actual y, si no está, los dos anteriores) y propone el
    ''' saldo anterior y el número de parcialidad con los pagos ya registrados en RfcCdxPag.
    ''' </summary>
    Private Sub Proceso_Factura()
        ErrorProv.SetError(txtFac, "")
        bolExisteFac = False
        ' Val gives 0 for empty, "0" or non-numeric text, so all of these count as no invoice.
        If Val(txtFac.Text) = 0 Then
            ErrorProv.SetError(txtFac, "Debe indicar la factura")
            Exit Sub
        End If
        ' The first lookup runs with intFacBD 0. The 1 and 2 lookups run only while the invoice is
        ' still not found and the matching prior-year connection flag is True.
        intFacBD = 0
        Leer_Factura()
        If Not bolExisteFac And bolCnxBDRfcAnt Then
            intFacBD = 1
            Leer_Factura()
        End If
        If Not bolExisteFac And bolCnxBDRfcAnt2 Then
            intFacBD = 2
            Leer_Factura()
        End If
        If Not bolExisteFac Then
            Beep()
            ErrorProv.SetError(txtFac, "No existe la factura")
            Exit Sub
        End If
        ' This is a text comparison of trimmed strings, so client "0012" on the invoice does not
        ' match "12" typed in txtCli.
        If strCliFac.Trim <> txtCli.Text.Trim Then
            Beep()
            ErrorProv.SetError(txtFac, "La factura es de otro cliente")
            bolExisteFac = False
            Exit Sub
        End If

        ' The query sums the stored payments for this invoice UUID and client. ISNULL returns 0
        ' when nothing matches. COUNT gives the installments already paid, and the aggregate query
        ' returns one row even with no matches.
        decImpPag = 0
        intNumPar = 0
        Try
            cnnBDRFCSum.ConnectionString = modstrcnnBDRFC
            cnnBDRFCSum.Open()
            Using cmd As New SqlCommand("SELECT ISNULL(SUM(RfcCdxPag_Imp), 0), COUNT(*) FROM RfcCdxPag WHERE RfcCdxPag_Uuid = @Uuid AND RfcCdxPag_Cli = @Cli", cnnBDRFCSum)
                cmd.Parameters.AddWithValue("@Uuid", mUuidRel.Trim)
                cmd.Parameters.AddWithValue("@Cli", strCliFac.Trim)
                Using dar As SqlDataReader = cmd.ExecuteReader()
                    If dar.Read() Then
                        decImpPag = Val(Convert.ToString(dar(0)))
                        intNumPar = CInt(dar(1))
                    End If
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cnnBDRFCSum.Close()
        End Try
        ' Los pagos ya capturados en el grid para esta factura también cuentan.
        For intI = 0 To davCdx.Count - 1
            ' Grid rows for the same UUID also count. The row being edited (bolNvoCdx False and
            ' the current row) is left out, so its old amount is not subtracted again. Example:
            ' invoice 1000, one stored payment of 300 and one grid row of 200 give a balance of
            ' 500 and installment 3.
            If davCdx(intI).Item("aUuidFac").ToString.Trim = mUuidRel.Trim And Not (Not bolNvoCdx And intI = grdCdx.CurrentRowIndex) Then
                decImpPag = decImpPag + CType(davCdx(intI).Item("aCdxPag"), Decimal)
                intNumPar = intNumPar + 1
            End If
        Next
        ' decImpFac is the invoice amount left by the Leer_Factura call that found the invoice.
        decSalAnt = decImpFac - decImpPag
        ' "#0.00" has no thousands separator, so Val in Proc_Pago reads the whole number back. For
        ' example, 1234.5 shows as "1234.50".
        txtSalAnt.Text = Format(decSalAnt, "#0.00")
        txtPar.Text = (intNumPar + 1).ToString
        ActivarInactivar_registro(True)
    End Sub

    ''' <summary>
    ''' Registra el pago de la factura leída; sin importe capturado (selección de varias
    ''' facturas) se paga el saldo completo.
    ''' </summary>
    Private Sub Proc_Pago()
        ErrorProv.SetError(txtPago, "")
        ' Without a looked-up invoice, Enter in the payment box does nothing.
        If Not bolExisteFac Then Exit Sub
        ' An empty payment pays the whole balance.
        If txtPago.Text.Trim = "" Then txtPago.Text = txtSalAnt.Text
        ' The payment must satisfy 0 < payment ≤ balance. With a balance of "500.00", 600 and 0
        ' are refused and 500 is accepted.
        If Val(txtPago.Text) <= 0 Or Val(txtPago.Text) > Val(txtSalAnt.Text) Then
            Beep()
            ErrorProv.SetError(txtPago, "El pago debe ser mayor a cero y no mayor al saldo")
            Exit Sub
        End If
        ' Registra_EnGrid adds or overwrites a row according to bolNvoCdx, resets the flag to True
        ' and recalculates the total.
        Registra_EnGrid()
        Inicializa_Registro()
        btnBorrar.Visible = False
        ActivarInactivar_registro(False)
        ' Clearing bolExisteFac makes another Enter in txtPago do nothing until a new invoice is
        ' read.
        bolExisteFac = False
        txtFac.Enabled = True
        txtFac.Focus()
    End Sub

    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        ' CurrentRowIndex is -1 when the grid has no current row.
        If grdCdx.CurrentRowIndex = -1 Or davCdx.Count = 0 Then Exit Sub
        grdCdx.Select(grdCdx.CurrentRowIndex)
        ' El renglón elegido se edita en los campos de captura o se borra.
        bolNvoCdx = False
        txtFac.Text = davCdx(grdCdx.CurrentRowIndex).Item("aFac").ToString.Trim
        ' Leer_Factura runs with intFacBD 0 to reload the invoice data that Registra_EnGrid writes
        ' back into the row.
        intFacBD = 0
        Leer_Factura()
        ' The stored balance and installment are shown as saved, not recomputed.
        txtSalAnt.Text = Format(CType(davCdx(grdCdx.CurrentRowIndex).Item("aSalAnt"), Decimal), "#0.00")
        txtPar.Text = davCdx(grdCdx.CurrentRowIndex).Item("aNumPar").ToString.Trim
        txtPago.Text = Format(CType(davCdx(grdCdx.CurrentRowIndex).Item("aCdxPag"), Decimal), "#0.00")
        ' bolExisteFac is forced True so Proc_Pago accepts the edited amount whatever the lookup
        ' above found.
        bolExisteFac = True
        btnBorrar.Visible = True
        ActivarInactivar_registro(True)
        txtPago.Focus()
    End Sub

    ''' <summary>
    ''' After a delete, bolNvoCdx returns to True so the next payment adds a row. Calcula_total then
    ''' refreshes the total and the row count.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        If grdCdx.CurrentRowIndex <> -1 And davCdx.Count > 0 Then
            davCdx.Delete(grdCdx.CurrentRowIndex)
        End If
        bolNvoCdx = True
        btnBorrar.Visible = False
        Inicializa_Registro()
        ActivarInactivar_registro(False)
        Calcula_total()
        txtFac.Focus()
    End Sub

#End Region

#Region "Recibo timbrado"

    ''' <summary>
    ''' Guarda el recibo timbrado: folio en el XML, XML renombrado como serie+folio fecha
    ''' cliente, y el encabezado en RfcDocPag.
    ''' </summary>
    Private Sub Grabar_factura()
        ' The padding matches Leer_Folio. With width 6, folio 42 becomes "000042".
        If Len(intFolio.ToString) > modintDigFac Then modintDigFac = 8
        mFac = StrDup(modintDigFac - Len(intFolio.ToString), "0") & intFolio.ToString
        mFec = Format(dtpFec.Value.Date, "dd-MM-yyyy")
        mCli = lblCli.Text.Trim
        ' These characters are replaced because the client name becomes part of a file name. For
        ' example, "ACME, S.A." becomes "ACME  S A ".
        For Each strCar As String In New String() {".", "-", ",", "'", "\", "/", ":", "*", "?", "<", ">", "|", Chr(34)}
            mCli = Replace(mCli, strCar, " ")
        Next
        ' Runs of four, then three, then two spaces collapse to one, so "ACME  S A " becomes "ACME
        ' S A ".
        mCli = Replace(Replace(Replace(mCli, "    ", " "), "   ", " "), "  ", " ")

        ' Modificar_FolioXml runs while strDocXml still names the stamped file. strDocXml is then
        ' pointed at the renamed file, which Enviar_Email attaches.
        strDocXml = mPathCfdRe & "CFDITimbrado.xml"
        Try
            Modificar_FolioXml()
            strDocXmlAnt = strDocXml
            ' The name is series, folio, a space, the dd-MM-yyyy date, a space and the client,
            ' e.g. "A000042 <date> ACME S A .xml". Any existing file with that name is deleted
            ' first because File.Move does not overwrite.
            strDocXml = mPathCfdRe & mFeSer & mFac & " " & mFec & " " & mCli & ".xml"
            If File.Exists(strDocXml) Then File.Delete(strDocXml)
            File.Move(strDocXmlAnt, strDocXml)
        Catch ex As Exception
            ' A failure in the file steps is only reported. The receipt header is still inserted.
            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        strFac = "INSERT INTO RfcDocPag (RfcDocPag_Fol, RfcDocPag_FeSer, RfcDocPag_Fec, RfcDocPag_Cli, RfcDocPag_Imp, " &
                 "RfcDocPag_Des, RfcDocPag_Mon, RfcDocPag_Tca, RfcDocPag_FecCert, RfcDocPag_CertSat, RfcDocPag_CadOriCerSat, " &
                 "RfcDocPag_SelloSat, RfcDocPag_Qrc, RfcDocPag_Uuid, RfcDocPag_ForPag, RfcDocPag_CliNom, RfcDocPag_CliRfc, RfcDocPag_NumOpe, " &
                 "RfcDocPag_FecPag, RfcDocPag_Sta, RfcDocPag_SelloCfd, RfcDocPag_MetPag, RfcDocPag_CliEma, RfcDocPag_RfcEmi, RfcDocPag_BcoEmi, " &
                 "RfcDocPag_CtaEmi, RfcDocPag_RfcRec, RfcDocPag_BcoRec, RfcDocPag_CtaRec) VALUES " &
                 "(@Fol, @FeSer, @Fec, @Cli, @Imp, @Des, @Mon, @Tca, @FecCert, @CertSat, @CadOri, @SelloSat, @Qrc, @Uuid, @ForPag, " &
                 "@CliNom, @CliRfc, @NumOpe, @FecPag, @Sta, @SelloCfd, @MetPag, @CliEma, @RfcEmi, @BcoEmi, @CtaEmi, @RfcRec, @BcoRec, @CtaRec)"
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            Using cmd As New SqlCommand(strFac, cnnBDRFC)
                cmd.Parameters.AddWithValue("@Fol", intFolio)
                cmd.Parameters.AddWithValue("@FeSer", mFeSer)
                cmd.Parameters.AddWithValue("@Fec", dtpFec.Value.Date)
                cmd.Parameters.AddWithValue("@Cli", txtCli.Text.Trim)
                cmd.Parameters.AddWithValue("@Imp", decTot)
                ' The concept is cut to its first 100 characters.
                cmd.Parameters.AddWithValue("@Des", Mid(txtCon.Text.Trim, 1, 100))
                cmd.Parameters.AddWithValue("@Mon", cmbMon.SelectedIndex.ToString)
                ' The exchange rate is stored only when cmbMon is at index 1; any other currency
                ' index stores 1. The currency itself is saved as the index text.
                cmd.Parameters.AddWithValue("@Tca", If(cmbMon.SelectedIndex = 1, decTca, 1D))
                ' Each If(x, "") sends an empty string in place of Nothing.
                cmd.Parameters.AddWithValue("@FecCert", If(mFecCert, ""))
                cmd.Parameters.AddWithValue("@CertSat", If(mCertSat, ""))
                cmd.Parameters.AddWithValue("@CadOri", If(mFeCadOri, ""))
                cmd.Parameters.AddWithValue("@SelloSat", If(mSelloSat, ""))
                cmd.Parameters.AddWithValue("@Qrc", If(mQrcode, ""))
                cmd.Parameters.AddWithValue("@Uuid", If(mUuid, ""))
                cmd.Parameters.AddWithValue("@ForPag", If(cmbForPag.SelectedItem, "").ToString)
                cmd.Parameters.AddWithValue("@CliNom", lblCli.Text.Trim)
                cmd.Parameters.AddWithValue("@CliRfc", If(mCliRfc, ""))
                cmd.Parameters.AddWithValue("@NumOpe", txtNumOpe.Text.Trim)
                cmd.Parameters.AddWithValue("@FecPag", dtpFecPag.Value)
                ' Every receipt is stored with status "1" and the fixed payment-method text below.
                cmd.Parameters.AddWithValue("@Sta", "1")
                cmd.Parameters.AddWithValue("@SelloCfd", If(mFeSelDig, ""))
                cmd.Parameters.AddWithValue("@MetPag", "PPD pago en parcialidades o diferido")
                cmd.Parameters.AddWithValue("@CliEma", If(strEmail1, "").Trim)
                cmd.Parameters.AddWithValue("@RfcEmi", txtRfcBcoEmi.Text.Trim)
                cmd.Parameters.AddWithValue("@BcoEmi", txtNomBcoEmi.Text.Trim)
                cmd.Parameters.AddWithValue("@CtaEmi", txtCtaBcoEmi.Text.Trim)
                cmd.Parameters.AddWithValue("@RfcRec", txtRfcBcoRec.Text.Trim)
                cmd.Parameters.AddWithValue("@BcoRec", txtNomBcoRec.Text.Trim)
                cmd.Parameters.AddWithValue("@CtaRec", txtCtaBcoRec.Text.Trim)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MessageBox.Show("Error al grabar el recibo: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDRFC.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Carga en davFac lo que pide strFac (vwCdxPag del recibo) para imprimirlo.
    ''' </summary>
    Private Sub Leer_Factura2()
        ' strFac is shared with Grabar_factura, which leaves its INSERT text in it, so a SELECT
        ' must be assigned to strFac before this runs.
        Try
            cnnBDRFCFac.ConnectionString = modstrcnnBDRFC
            cnnBDRFCFac.Open()
            dapFac.SelectCommand = New SqlCommand(strFac, cnnBDRFCFac)
            ' A new DataSet on each call keeps rows from an earlier receipt out of davFac.
            dasFac = New DataSet
            dapFac.Fill(dasFac, "tabFac")
            davFac = dasFac.Tables("tabFac").DefaultView
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapFac.Dispose()
            cnnBDRFCFac.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Pone la imagen del QR del recibo (o la imagen de respaldo) en cada renglón de davFac.
    ''' </summary>
    Private Sub Cargar_Imagen()
        Dim strImagen As String = mPathCfdRe & "QRcfdi.jpg"
        ' Without the receipt's QR image, a fallback image on the current drive is used. If
        ' neither file can be read, buffer stays Nothing and the rows are left unchanged.
        If Not File.Exists(strImagen) Then strImagen = Mid(CurDir(), 1, 2) & "\SierraDocs\Imag\sierra1x.png"
        Dim buffer As Byte() = Nothing
        Try
            buffer = File.ReadAllBytes(strImagen)
        Catch ex As Exception
        End Try
        If buffer Is Nothing Then Exit Sub
        For intI = 0 To davFac.Count - 1
            Try
                ' An error on one row is ignored and the loop goes on to the next.
                davFac(intI).Row.Item("aJpg") = buffer
            Catch ex As Exception
            End Try
        Next
    End Sub

    Private Sub Enviar_Email()
        ' The PDF path repeats the XML naming from Grabar_factura with mFac, mFec and mCli, so
        ' Grabar_factura must run first and both names must be changed together.
        bolInter = Enviar_Correo(strEmail1, strEmail2, mFac & " " & mFec & mAsuEmi, mMsgEmi,
                                 mPathPdfRe & mFeSer & mFac & " " & mFec & " " & mCli & ".pdf", strDocXml)
    End Sub

    Private Sub Grabar_Mail()
        strAsunto = mFac & " " & mFec & mAsuEmi
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            ' With no column list, the seven values must match RfcEnv's column order.
            Using cmd As New SqlCommand("INSERT INTO RfcEnv VALUES (@Fec, @Tip, @Cli, @Nom, @Ema, @Asu, @Msg)", cnnBDRFC)
                ' The date is stored as "yyyyMMdd HH:mm:ss" text. The client name below is cut to
                ' 80 characters.
                cmd.Parameters.AddWithValue("@Fec", Format(Now, "yyyyMMdd HH:mm:ss"))
                cmd.Parameters.AddWithValue("@Tip", "P")
                cmd.Parameters.AddWithValue("@Cli", txtCli.Text.Trim)
                cmd.Parameters.AddWithValue("@Nom", Mid(lblCli.Text.Trim, 1, 80))
                cmd.Parameters.AddWithValue("@Ema", strEmail1.Trim)
                cmd.Parameters.AddWithValue("@Asu", strAsunto)
                cmd.Parameters.AddWithValue("@Msg", If(strMensaje, ""))
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDRFC.Close()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Formas de sociedad más largas primero (" SA DE CV" antes que " SA").
    ''' </summary>
    Private Function comparar(ByVal a As String, ByVal b As String) As Integer
        ' For " SA DE CV" (9 characters) as a and " SA" (3) as b, 3.CompareTo(9) is -1, so the
        ' longer form sorts first.
        Return b.Length.CompareTo(a.Length)
    End Function

    ''' <summary>
    ''' Zonas por desplazamiento, en el mismo orden con que ModuleCedis guarda RfcParametros_ZonHorEm (mZonaHoraria es
    ''' el índice en esa lista).
    ''' </summary>
    Private Function CompareByOffset(ByVal a As ZonaHorariaInfo, ByVal b As ZonaHorariaInfo) As Integer
        ' The offsets are compared as strings, not numbers, so the order depends on how
        ' Desplazamiento is written.
        Return String.Compare(a.Desplazamiento, b.Desplazamiento)
    End Function

End Class
