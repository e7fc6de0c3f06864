Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms.Cursor
''' <summary>
''' A dialog that collects sale tickets into one list for a single invoice. Each ticket number typed
''' in is checked three ways: whether it is already in the grid, whether it is already invoiced, and
''' whether it exists in the sale data with the right credit or cash kind. A ticket that passes adds
''' one or more rows to davTkt. Older days are read from a backup that is restored for the lookup.
''' Insertar hands the list and its discount total back through module variables and closes the
''' form.
''' </summary>
Public Class frmRfc_FacMulPdv
    ''' <summary>
    ''' Separate connection fields let each lookup run on its own connection. Where a method opens
    ''' one, it closes and disposes it in its Finally block, so none stays open between user
    ''' actions.
    ''' </summary>
    Dim cnnBDRFC As New SqlConnection
    Dim cnnBDCta As New SqlConnection
    Dim cnnBDCdx As New SqlConnection
    Dim cnnBDPag As New SqlConnection
    Dim cnnBDDsc As New SqlConnection
    Dim cnnBDPro As New SqlConnection
    Dim cnnBDMpa As New SqlConnection
    Dim cnnBDRfcFolio As New SqlConnection
    Dim cnnBDRFCiva As New SqlConnection
    Dim cnnBDRFCEve As New SqlConnection
    Dim cnnBDFacPdv As New SqlConnection
    Dim cnnBD As New SqlConnection
    '
    Dim dapTkt As New SqlDataAdapter
    Dim dasTkt As New DataSet
    Dim cmdTkt As New SqlCommand
    Dim strTkt As String
    Dim davTkt As New DataView
    Dim datTkt As New DataTable
    '
    Dim dapIvas As New SqlDataAdapter
    Dim cmdIvas As New SqlCommand
    Dim darIvas As SqlDataReader
    Dim strIvas As String
    Dim dapConceptos As New SqlDataAdapter
    Dim cmdConceptos As New SqlCommand
    Dim strConceptos As String
    Dim darConceptos As SqlDataReader
    Dim cmdCta As New SqlCommand
    Dim dapCta As New SqlDataAdapter
    Dim dasCta As New DataSet
    Dim DarCta As SqlDataReader
    Dim davCta As New DataView
    Dim datCta As New DataTable
    Dim strCta As String
    '
    Dim cmdFacPdv As New SqlCommand
    Dim dapFacPdv As New SqlDataAdapter
    Dim dasFacPdv As New DataSet
    Dim DarFacPdv As SqlDataReader
    Dim davFacPdv As New DataView
    Dim datFacPdv As New DataTable
    Dim strFacPdv As String
    '
    Dim cmdPag As New SqlCommand
    Dim dapPag As New SqlDataAdapter
    Dim dasPag As New DataSet
    Dim DarPag As SqlDataReader
    Dim davPag As New DataView
    Dim datPag As New DataTable
    Dim strPag As String
    '
    Dim dapEve As New SqlDataAdapter
    Dim dasEve As New DataSet
    Dim darEve As SqlDataReader
    Dim cmdEve As New SqlCommand
    Dim strEve As String
    Dim davEve As New DataView
    Dim datEve As New DataTable
    '
    Dim cmdDsc As New SqlCommand
    Dim dapDsc As New SqlDataAdapter
    Dim dasDsc As New DataSet
    Dim DarDsc As SqlDataReader
    Dim davDsc As New DataView
    Dim datDsc As New DataTable
    Dim strDsc As String
    '
    Dim cmdPro As New SqlCommand
    Dim dapPro As New SqlDataAdapter
    Dim dasPro As New DataSet
    Dim DarPro As SqlDataReader
    Dim davPro As New DataView
    Dim datPro As New DataTable
    Dim strPro As String
    Dim dapCdx As New SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlCommand
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim datCdx As New DataTable
    '
    Dim cmdDatos As New SqlCommand
    Dim dapDatos As New SqlDataAdapter
    Dim dasDatos As New DataSet
    Dim DarDatos As SqlDataReader
    Dim davDatos As New DataView
    Dim datDatos As New DataTable
    Dim strDatos As String
    '
    Dim dapFolioF As New SqlDataAdapter
    Dim cmdFolioF As New SqlCommand
    Dim dasFolioF As New DataSet
    Dim darFolioF As SqlDataReader
    Dim strFolioF As String
    '
    Dim intTkt As Integer
    ''' <summary>
    ''' strCveTkt is the six-digit padded ticket key. It is stored in each row's aClave and compared
    ''' by Verificar_TicketRegistrado.
    ''' </summary>
    Dim strCveTkt As String
    Dim strBKmmddaaaa As String
    Dim strFue, strDes As String
    Dim strFechaBk As String
    Dim strFechaG As String
    Dim strZip, strPtrCtaY, strLinea, strFecG, strB40, strLoc, strFolio, strB10, strPtrUlt, strPtrCtaX, strFecOG As String
    Dim strRcd, strFol, strFec, strPtr As String
    Dim strClaveIva, strFolCta As String
    Dim strPlu, strSku, strTabIva As String
    Dim strNol, strCarX As String
    Dim strUpc, strCar As String
    Dim strMetPag, strNomF, strPorcIva, strCveSat, strUniSat, strCtaPred As String
    Dim strDesc, strCan, strUni, strUuid As String
    Dim strRfcF, strFecF, strFacF, strCliF As String
    Dim strIvaDif As String
    Dim datFecVal, datFecO, datFec, datFecF As Date
    Dim dblB10, dblP1, dblP2, dblP3, dblP4 As Double
    Dim intVez, intI, intJ, intTablaIva As Integer
    Dim intTabIva, intFac As Integer
    Dim intPriVez As Integer
    ''' <summary>
    ''' decTotal is shared by several methods. Leer_FacturaPdv sets it to subtotal plus tax,
    ''' Registrar_Ticket takes tax and discount off it, and the split branch of Registrar_EnGrid
    ''' overwrites it for each davCdx row.
    ''' </summary>
    Dim decTotal, decTotIvaX, decPropTotX, decExtX, decSub, decIva, decTot As Decimal
    Dim decNet, decDsc, decBru, decSub2, decPro, decDsc2, decCam As Decimal
    Dim decPropX, decDscX, decPag, decProX, decImp, decPorcIva As Decimal
    ''' <summary>
    ''' bolErrTransf is True when Instalar_VentaPdv finds no extracted data file. Verificar_Ticket
    ''' then stops searching and goes to cleanup.
    ''' </summary>
    Dim bolErrTransf As Boolean
    Dim bolExisteFolio, bolExiste, bolTktError, bolExisteFac As Boolean
    Dim bolTktFact As Boolean
    ''' <summary>
    ''' strOrder1 is a bare file name. FileOpen and ExtractFiles find it in mPathRfc only after
    ''' ChDir has made that folder current.
    ''' </summary>
    Dim strOrder1 As String = "order1.que"
    ''' <summary>
    ''' One ZipForge instance serves both Descompacta methods. Each sets FileName, opens, extracts
    ''' and closes in Finally, so their calls must not overlap.
    ''' </summary>
    Dim ZipForge1 As New ComponentAce.Compression.ZipForge.ZipForge
    ''' <summary>
    ''' bolIvaDif chooses between one row per ticket and one row per tax table in Registrar_EnGrid.
    ''' </summary>
    Dim bolIvaDif As Boolean
    Dim bolExisteRegistro As Boolean
    Dim strLocEve, strNumEve As String
    Dim strLocEve2, strNumEve2 As String
    Dim strCveSatDes, strUniSatDes As String
    Dim strCveEmi As String
    ''' <summary>
    ''' datFecTkt is the day whose backup Instalar_VentaPdv restores. Verificar_Ticket sets it from
    ''' dtpFec and may step it back one day.
    ''' </summary>
    Dim datFecEve, datFecEve2, datFecTkt As Date
    Dim strBKaaaammdd As String
    Dim strBDPdv As String
    Dim strCnnAnt, strArch As String
    Dim strSvr As String
    Dim strConecBD As String
    Dim strPathPdv As String
    Dim strCnnBDm, strCnnBD, strSistema As String
    Dim strCli As String
    Dim decSubTot, decTotIva, dec93 As Decimal
    ''' <summary>
    ''' modstrcnnBDPdvTkt is the only string Leer_FacturaPdv connects with. modstrcnnBDPdvTkt2 holds
    ''' the restored database's string, which Verificar_Ticket swaps in for single reads.
    ''' </summary>
    Dim modstrcnnBDPdvTkt, modstrcnnBDPdvTkt2 As String
    ''' <summary>
    ''' tktCred is True after Leer_FacturaPdv reads a credit ticket, and Registrar_Ticket compares
    ''' it with mTktMulCred.
    ''' </summary>
    Dim tktCred As Boolean = False
    '
    Private Sub frmRfc_FacMul_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These two defaults do not survive. Leer_Concepto first blanks strCveSat and strUniSat,
        ' then fills them from the concept row, so they stay blank when no row is found.
        strCveSat = "01010101"
        strUniSat = "ACT"
        ' strCveEmi is the concept key that Leer_Concepto looks up, so it must be set before that
        ' call.
        strCveEmi = "5001"
        Leer_Concepto()
        strDesc = "Venta"
        strCan = "1"
        ' strUni is copied after the lookup, so each grid row's aUnidad gets the unit read from
        ' the concept row, or blank.
        strUni = strUniSat
        strCtaPred = ""
        strUuid = ""
        ' strLoc starts at "1". Leer_FacturaPdv replaces it for each ticket, and it lands in each
        ' row's aLoc.
        strLoc = "1"
        ' The label tells the user which kind of ticket Registrar_Ticket will accept for this
        ' list.
        If mTktMulCred Then
            lblCred.Text = "Sólo Notas a Credito."
        Else
            lblCred.Text = "Sólo Notas de Contado."
        End If
        '
        If mUseBdPdvVentas Then
            Label14.Visible = False
            dtpFec.Visible = False
            ' Replace with start 1, count -1 and a text compare changes every "bdpdv" in the
            ' string, in any case, into BDPdv_Ventas. In this mode Verificar_Ticket reads that
            ' database directly with no date, so the date picker and the payment button are
            ' hidden.
            modstrcnnBDPdvTkt = Replace(modstrcnnBDPdv, "bdpdv", "BDPdv_Ventas", 1, -1, CompareMethod.Text)
            PluPagoToolStripButton1.Visible = False
        Else
            Label14.Visible = True
            dtpFec.Visible = True
            ' In this mode Verificar_Ticket rebuilds this string for every ticket, so this value
            ' only holds until the first lookup.
            modstrcnnBDPdvTkt = modstrcnnBDPdv
            PluPagoToolStripButton1.Visible = True
        End If
        '
        Inicializar_Campos()
        Verificar_Evento()
        Dim rsf As New claseResizeForm
        rsf.ResizeForm(Me, mWidht, mHeight)
        ' ResizeGrid works on mGrd, so mGrd is set first.
        mGrd = grdTkt
        rsf.ResizeGrid()
        Me.CenterToScreen()
        Dim ls As New claseLogoSierra
        ls.clase_ExhibeLogo()
        ' A logo or icon that cannot be loaded is ignored, and the form still opens.
        Try
            PicLogo.Image = ls.clase_picLogo1c
        Catch ex As Exception

        End Try
        Try
            Me.Icon = ls.clase_icon
        Catch ex As Exception

        End Try
        '
    End Sub

    '
    Private Sub Inicializar_Campos()
        ' Clears any error icon that Proceso_Evento left on txtEve.
        ErrorProv.SetError(txtEve, "")
        lblTotal.Text = ""
        lblTkts.Text = ""
        lblLoc.Text = ""
        ' Cleared so that closing without Insertar hands back no list.
        mDavTkt = Nothing
        ' The date starts at today, which lets attempt 1 of Verificar_Ticket read the live
        ' database before any restore is tried.
        dtpFec.Value = Today.Date
        Carga_FormatoGrid()
        ' btnReg stays disabled until txtTkt_TextChanged sees text.
        btnReg.Enabled = False
        txtEve.Text = ""
    End Sub
    ''' <summary>
    ''' Opens ticket entry at once with the event controls hidden. Proceso_Evento is the other path
    ''' that enables these same boxes.
    ''' </summary>
    Private Sub Verificar_Evento()
        txtTkt.Enabled = True
        dtpFec.Enabled = True
        lblEve.Visible = False
        txtEve.Visible = False
        lblLoc.Visible = False
        txtTkt.Focus()
    End Sub
    ''' <summary>
    ''' Builds tabTkt with every column that the grid and the receiving form use. Quoted literals
    ''' give text columns and numeric literals give decimal columns. Only rows whose concept key is
    ''' 'AAAA' are loaded.
    ''' </summary>
    Private Sub Carga_FormatoGrid()
        Try
            ' Clear empties the rows, so Nuevo starts a fresh list instead of Fill adding to the
            ' old rows.
            dasTkt.Clear()
            ' Dispose at the end clears a SqlConnection's connection string. So every connection
            ' in this form has its string set again before each Open.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strTkt = "SELECT RfcCardex.RfcCardex_ClaveConcepto AS aClave, RfcCardex.RfcCardex_DescripcionConcepto AS aDescripcion, " _
                    & "RfcCardex.RfcCardex_Cantidad AS aCantidad, RfcCardex.RfcCardex_Unitario AS aUnitario, " _
                    & "RfcCardex.RfcCardex_Cantidad * RfcCardex.RfcCardex_Unitario AS aExtension, " _
                    & "RfcCardex.RfcCardex_Factura AS aFactura, RfcCardex.RfcCardex_Unidad AS aUnidad, " _
                    & "RfcFacturas.RfcFacturas_Tca AS aTca, RfcFacturas.RfcFacturas_Mon AS aMon, " _
                    & "RfcCardex.RfcCardex_TabIva AS aTabIva, " _
                    & "RfcConceptos.RfcConceptos_CveSat AS aCveSat, RfcConceptos.RfcConceptos_UniSat AS aUniSat, " _
                    & "'-' AS aDesCveSat, '-' AS aDesUniSat, '-' AS aTraslados, '-' AS aBase, '-' AS aImpuesto," _
                    & " '-' AS aTipoFactor, '-' AS aTasaOcuota, '-' AS aImporte, " _
                    & "0.000000 AS aIsrTasaCuota, 0.000000 AS aIvaTasaCuota, 0.00 AS aIsrRet, 0.00 AS aIvaRet, " _
                    & "RfcConceptos.RfcConceptos_CtaPredial AS aCtaPred, '-' AS aStaSku, '-' AS aTabIva2, " _
                    & "'-' AS aSku, RfcFacturas.RfcFacturas_Uuid AS aUuid, " _
                    & "'0.0000' AS aPorcIva, '0.0000' AS aIva, '-' AS aDescuento, " _
                    & "0.0000 AS aUni2, 0.0000 AS aDsc2, 0.0000 AS aDsc, '-' AS aLoc " _
                    & "FROM   RfcCardex INNER JOIN RfcFacturas ON RfcCardex.RfcCardex_Factura = RfcFacturas.RfcFacturas_Factura" _
                    & " LEFT OUTER JOIN RfcConceptos ON RfcCardex.RfcCardex_ClaveConcepto = RfcConceptos.RfcConceptos_ClaveConcepto" _
                    & " WHERE RfcCardex.RfcCardex_ClaveConcepto = " & PreparaStr("AAAA")
            ' The connection is already open, so Fill leaves it open, and the Finally block closes
            ' it.
            dapTkt.SelectCommand = New SqlCommand(strTkt, cnnBDRFC)
            dapTkt.Fill(dasTkt, "tabTkt")
            davTkt = New DataView
            davTkt = dasTkt.Tables("tabTkt").DefaultView
            ' DataGridTableStyle1 maps "tabTkt", so the table name given to Fill must stay the
            ' same.
            grdTkt.DataSource = davTkt
        Catch ex As Exception
            ' On an error the message is shown and grdTkt keeps whatever source it had before.
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapTkt.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    Private Sub txtTkt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTkt.TextChanged
        ' The button is only ever enabled here. Inicializar_Registro and the refusal paths in
        ' Registrar_Ticket disable it again.
        If Len(txtTkt.Text) > 0 Then
            btnReg.Enabled = True
        End If
        ' At six characters, focus moves on to the date.
        If Len(txtTkt.Text) = txtTkt.MaxLength Then
            dtpFec.Focus()
        End If
    End Sub
    '
    Private Sub txtTkt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTkt.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' MaxLength 6 keeps the pad count at zero or more. Registrar_Ticket pads again, which
            ' leaves six digits unchanged.
            txtTkt.Text = StrDup(6 - Len(txtTkt.Text), "0") & txtTkt.Text
            Registrar_Ticket()
        End If
    End Sub
    '
    Private Sub txtTkt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTkt.KeyPress
        ' Enter, Tab and Escape are marked handled so they insert nothing, and KeyDown has already
        ' acted on Enter. Only digits and control keys such as Backspace get through.
        If e.KeyChar = vbCr Or e.KeyChar = vbTab Or e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub
    '
    Private Sub Inicializar_Registro()
        btnReg.Enabled = False
        txtTkt.Text = ""
        txtTkt.Focus()
    End Sub
    '
    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        ' Does the same as pressing Enter in txtTkt, but without the KeyDown padding.
        ' Registrar_Ticket pads the text itself, so the result is the same.
        Registrar_Ticket()
    End Sub
    '
    Public Sub Registrar_Ticket()
        ' Checks run in a fixed order. First, is it already in the grid. Second, is it already
        ' invoiced. Third, is it in the sale data with the right credit or cash mode.
        ' Verificar_TicketFacturado also sets intTkt, which Verificar_Ticket reads, so this order
        ' must stay. Padding makes "42" into "000042", and empty text into "000000". Grid keys and
        ' mFolX are both padded, so Verificar_TicketRegistrado compares like with like.
        strCveTkt = StrDup(6 - Len(txtTkt.Text), "0") & txtTkt.Text
        txtTkt.Text = strCveTkt
        mFolX = strCveTkt
        ' Current is Cursor.Current, which can be named without qualification because
        ' System.Windows.Forms.Cursor is imported.
        Current = Cursors.WaitCursor
        Verificar_TicketRegistrado()
        Current = Cursors.Default
        ' A duplicate is refused before any database is touched.
        If bolTktError Then
            Beep()
            MessageBox.Show("El ticket " & mFolX & " ya está registrado ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Inicializar_Registro()
            Exit Sub
        Else
            Current = Cursors.WaitCursor
            Verificar_TicketFacturado()
            Current = Cursors.Default
            ' '
            If bolTktFact Then
                Beep()
                MessageBox.Show("El ticket " & mFolX & " ya fué facturado" _
                                & Chr(13) & "Factura " & strFacF & "  " & strFecF & "  " _
                                & strRfcF & Chr(13) & strCliF & " " & strNomF, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Inicializar_Registro()
                Exit Sub
            End If
            ' '
            Current = Cursors.WaitCursor
            ' bolIvaDif picks the branch in Registrar_EnGrid. Reset here, it sends each ticket in
            ' as a single row.
            bolIvaDif = False
            Verificar_Ticket()
            Current = Cursors.Default
            If bolExisteFolio Then
                ' mTktMulCred fixes the whole list to credit or to cash. A ticket of the other
                ' kind is refused and the entry cleared, and the grid is left untouched.
                If mTktMulCred Then
                    If tktCred = False Then
                        Beep()
                        MessageBox.Show("El ticket " & txtTkt.Text & " no es a credito ...", "No autorizado, Solo Notas Credito...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        btnReg.Enabled = False
                        txtTkt.Text = ""
                        txtTkt.Focus()
                        Exit Sub
                    End If
                Else
                    If tktCred = True Then
                        Beep()
                        MessageBox.Show("El ticket " & txtTkt.Text & " es a credito ...", "No autorizado, Solo Notas Contado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        btnReg.Enabled = False
                        txtTkt.Text = ""
                        txtTkt.Focus()
                        Exit Sub
                    End If
                End If
                '
                If modIvaIncluido <> "1" Then
                    decTotal = decTotal - decTotIvaX - decDsc
                Else
                    decTotal = decTotal - decDsc
                End If
                ' decTotal, decTotIvaX, decDsc and strLoc as left here are what Registrar_EnGrid
                ' writes into the new row.
                Registrar_EnGrid()
            Else
                ' This message also covers a restore that failed, since that too leaves
                ' bolExisteFolio False.
                Beep()
                MessageBox.Show("No existe el ticket " & mFolX & " del " _
                    & dtpFec.Value.ToShortDateString, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
        ' Runs after both a registered ticket and a ticket that was not found. It clears the box
        ' and disables btnReg for the next entry.
        Inicializar_Registro()
        Beep()
    End Sub
    '
    Private Sub Verificar_Ticket()
        ' In BDPdv_Ventas mode one read of the sales database decides. There is no date search and
        ' nothing to clean up.
        If mUseBdPdvVentas Then
            Leer_FacturaPdv()
        Else
            ' Mid(CurDir, 1, 2) keeps the drive part of the current folder, such as "C:", so the
            ' backup folders are looked for on that drive.
            modPathVenta = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
            modPathVenta2 = "/SierraBDBak/Pdv"
            modPathVentaStd = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
            modPathVentaStd2 = "/SierraBDBak/Pdv"
            modPathVentaRes = Mid(CurDir, 1, 2) & "\JalsaRo\BDBak"
            modPathVentaRes2 = "/JalsaRo/BDBak"
            ' strFechaBk is eight digits: year, month, day. The zip is "BK" plus those digits plus
            ' ".zip", and the restored database is "BDPdv" plus the same digits.
            strFechaBk = Year(dtpFec.Value) & Format(dtpFec.Value.Month, "00") & Format(dtpFec.Value.Day, "00")
            ' datFecTkt is the day Instalar_VentaPdv restores. Attempt 3 changes only datFecTkt,
            ' never dtpFec.
            datFecTkt = dtpFec.Value.Date
            modAno = Year(dtpFec.Value)
            strBKaaaammdd = "BK" & strFechaBk & ".zip"
            strFechaG = Format(dtpFec.Value.Date, "yyyyMMdd")
            strBDPdv = "BDPdv"
            ' Pooling is off in these strings, so Close really ends the server session. A pooled
            ' session left open on BDPdv<date> would block the DROP DATABASE run by
            ' Borrar_archivosPdv.
            modstrcnnBDPdvTkt = "Data Source=" & mInstPdv & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDPdv & ";POOLING=FALSE"
            modstrcnnBDPdvTkt2 = "Data Source=" & mInstLoc & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv" & strFechaBk & ";POOLING=FALSE"
            ' strBKmmddaaaa is the month-day-year zip name that Descompacta_Bk opens.
            strBKmmddaaaa = "BK" & Format(dtpFec.Value.Date, "MMddyyyy") & ".zip"
            ' Up to three attempts. Attempt 1 reads the live BDPdv, but only when the date is
            ' today or yesterday. Attempt 2 restores that day's backup as BDPdv<yyyyMMdd> and
            ' reads it. Attempt 3 moves datFecTkt back one day and tries again. Any hit ends the
            ' search. A restore that yields no data file ends it with bolExisteFolio False.
            For intVez = 1 To 3
                Select Case intVez
                    Case 1
                        ' Days older than yesterday are never read live. They go straight to a
                        ' restore in attempt 2.
                        If dtpFec.Value.Date = Today.Date Or _
                            dtpFec.Value.Date = Today.Date.AddDays(-1) Then
                            Leer_FacturaPdv()
                            If bolExisteFolio Then Exit Sub
                        End If
                    Case 2
                        ' Instalar_VentaPdv works from datFecTkt, which here still holds the
                        ' picked day.
                        Instalar_VentaPdv()
                        If bolErrTransf Then
                            Exit For
                        Else
                            ' Leer_FacturaPdv always reads modstrcnnBDPdvTkt. The restored
                            ' database's string is swapped in for this one read, and the live
                            ' string is put back right after. Without the restore step, later
                            ' tickets would keep reading the restored copy.
                            strCnnAnt = modstrcnnBDPdvTkt
                            modstrcnnBDPdvTkt = modstrcnnBDPdvTkt2
                            Leer_FacturaPdv()
                            modstrcnnBDPdvTkt = strCnnAnt
                            If bolExisteFolio Then Exit For
                        End If
                    Case 3
                        ' Attempt 3 steps datFecTkt back one day. The connection below is rebuilt
                        ' for BDPdv with that earlier day's digits.
                        datFecTkt = datFecTkt.Date.AddDays(-1)
                        Instalar_VentaPdv()
                        If bolErrTransf Then
                            Exit For
                        Else
                            strCnnAnt = modstrcnnBDPdvTkt
                            ' Instalar_VentaPdv has already set strFechaBk to these digits, and
                            ' the restored database's string is rebuilt from them.
                            strFechaBk = Year(datFecTkt) & Format(datFecTkt.Month, "00") & Format(datFecTkt.Day, "00")
                            modstrcnnBDPdvTkt2 = "Data Source=" & mInstLoc & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv" & strFechaBk & ";POOLING=FALSE"
                            strCnnAnt = modstrcnnBDPdvTkt
                            modstrcnnBDPdvTkt = modstrcnnBDPdvTkt2
                            Leer_FacturaPdv()
                            modstrcnnBDPdvTkt = strCnnAnt
                            If bolExisteFolio Then Exit For
                        End If
                End Select
            Next
            ' Drops the restored database and removes the zip and extracted folders, whether or
            ' not the ticket was found. Attempt 1 leaves through Exit Sub before this, and it
            ' restores nothing.
            Borrar_archivosPdv()
        End If
    End Sub
    '
    Private Sub Leer_FacturaPdv()
        Try
            Dim cor As Integer = 0
            ' Every ordinal read below adds cor. This shifts each field five positions when
            ' reading BDPdv_Ventas.
            If mUseBdPdvVentas Then
                cor = 5
            End If
            ' Totals and the found flag are reset first. A failed or empty read therefore leaves
            ' zeros and bolExisteFolio False for Registrar_Ticket.
            decSubTot = 0
            decTotIva = 0
            decTotal = 0
            decDscX = 0
            decDsc = 0
            bolExisteFolio = False
            cnnBDFacPdv.ConnectionString = modstrcnnBDPdvTkt
            cnnBDFacPdv.Open()
            ' PreparaStr receives intTkt as text. So 42 becomes '42' with no leading zeros, and 0
            ' becomes '0' rather than NULL.
            strFacPdv = "SELECT * FROM PdvCta WHERE PdvCta_" _
                & "Fol" & " = " & PreparaStr(intTkt)
            ' Two commands carry the same text. The adapter fills tblFacPdv for davFacPdv, and the
            ' reader supplies the fields read below.
            cmdFacPdv = New SqlCommand(strFacPdv, cnnBDFacPdv)
            dapFacPdv.SelectCommand = New SqlCommand(strFacPdv, cnnBDFacPdv)
            dasFacPdv = New DataSet
            ' Fill finishes before ExecuteReader opens on the same connection, so only one reader
            ' is open at a time. The totals come from the reader.
            dapFacPdv.Fill(dasFacPdv, "tblFacPdv")
            DarFacPdv = cmdFacPdv.ExecuteReader()
            ' No row leaves bolExisteFolio False and the totals at zero.
            If DarFacPdv.HasRows Then
                davFacPdv = New DataView
                davFacPdv = dasFacPdv.Tables("tblFacPdv").DefaultView
                If DarFacPdv.Read Then
                    '
                    Try
                        ' Each field falls back to a default when it is NULL or of another type.
                        ' The row still counts as found.
                        decSubTot = DarFacPdv.GetDecimal(10 + cor)
                    Catch ex As Exception
                        decSubTot = 0
                    End Try
                    '
                    Try
                        ' With cor at 5, the subtotal comes from ordinal 15 and the tax from
                        ' ordinal 16. Otherwise they come from 10 and 11.
                        decTotIva = DarFacPdv.GetDecimal(11 + cor)
                    Catch ex As Exception
                        decTotIva = 0
                    End Try
                    '
                    decTotal = decSubTot + decTotIva
                    decTotIvaX = decTotIva

                    Try
                        decDscX = DarFacPdv.GetDecimal(28 + cor)
                    Catch ex As Exception
                        decDscX = 0
                    End Try
                    decDsc = decDscX
                    Try
                        ' strLoc goes into each grid row's aLoc. A NULL or non-text value gives
                        ' "1".
                        strLoc = DarFacPdv.GetString(16 + cor)
                    Catch ex As Exception
                        strLoc = "1"
                    End Try
                    Try
                        strCli = DarFacPdv.GetString(9 + cor).Trim
                    Catch ex As Exception
                        strCli = ""
                    End Try
                    Try
                        dec93 = DarFacPdv.GetDecimal(27 + cor)
                    Catch ex As Exception
                        dec93 = 0
                    End Try
                    ' A value above zero in dec93 marks a credit ticket. mCreCon is only ever set
                    ' to "1" here, never cleared.
                    tktCred = False
                    If dec93 > 0 Then
                        mCreCon = "1"
                        tktCred = True
                    End If
                    '
                    bolExisteFolio = True
                    '
                End If
            End If
        Catch ex As Exception
            ' An error shows its message and leaves bolExisteFolio False, so Registrar_Ticket also
            ' reports the ticket as missing.
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdFacPdv.Dispose()
            dapFacPdv.Dispose()
            ' The reader is closed only if one was created. Failures in Fill and in ExecuteReader
            ' both end up here.
            If DarFacPdv IsNot Nothing Then DarFacPdv.Close()
            cnnBDFacPdv.Close()
            cnnBDFacPdv.Dispose()
        End Try
    End Sub
    '
    Private Sub Instalar_VentaPdv()
        ' The digits are year, two-digit month and two-digit day. So day 5 of month 3 in year Y
        ' gives Y followed by "0305", and the zip is "BK" plus those digits plus ".zip".
        strFechaBk = Year(datFecTkt) & Format(datFecTkt.Month, "00") & Format(datFecTkt.Day, "00")
        strBKaaaammdd = "BK" & strFechaBk & ".zip"
        strFechaG = Format(datFecTkt.Date, "yyyyMMdd")
        ' Cleanup runs first, dropping any database of the same name and removing old files, so
        ' the attach does not meet a leftover copy.
        Borrar_archivosPdv()
        '********************************************************************************
        'descompacta la BK
        '********************************************************************************
        Select Case mSvrRed
            ' An empty mSvrRed, or one equal to this machine's name, reads backups from the local
            ' folder. Any other name reads them from that server's c share.
            Case ""
                Try
                    strFue = modPathVenta & "\" & datFecTkt.Year.ToString & "\" & strBKaaaammdd
                    strDes = mPathRfc & "\" & strBKaaaammdd
                    ' A failed copy is ignored here. The missing data file reports it later,
                    ' through bolErrTransf below.
                    FileCopy(strFue, strDes)
                Catch ex As Exception

                End Try
            Case Else
                ' My.Computer.Name is compared with mSvrRed ignoring case, so this machine's own
                ' name uses the local path.
                strSvr = My.Computer.Name.ToString
                If strSvr.ToUpper = mSvrRed.ToUpper Then
                    Try
                        strFue = modPathVenta & "\" & datFecTkt.Year.ToString & "\" & strBKaaaammdd
                        strDes = mPathRfc & "\" & strBKaaaammdd
                        FileCopy(strFue, strDes)
                    Catch ex As Exception

                    End Try
                Else
                    Try
                        ' Other servers are read through \\ plus mSvrRed, then
                        ' \c\SierraBDBak\Pdv\, then the year folder.
                        strFue = "\\" & mSvrRed & "\c\SierraBDBak\Pdv\" & datFecTkt.Year.ToString & "\" & strBKaaaammdd
                        strDes = mPathRfc & "\" & strBKaaaammdd
                        FileCopy(strFue, strDes)
                    Catch ex As Exception

                    End Try
                End If
        End Select
        ' Extracts every entry of the copied zip into mPathRfc. A missing or unreadable zip
        ' extracts nothing and reports nothing.
        Descompacta_BkPdv()
        '********************************************************************************
        'restaura BD del día
        '********************************************************************************
        strArch = mPathRfc & "\BdPdv\BDPdv" & strFechaBk & "_Data.MDF"
        ' The data file must be at mPathRfc\BdPdv\BDPdv<digits>_Data.MDF, so the zip has to carry
        ' that folder and file name.
        If File.Exists(strArch) Then
            bolErrTransf = False
        Else
            bolErrTransf = True
        End If
        strPathPdv = mPathRfc & "\BdPdv"
        strBDPdv = "BDPdv" & strFechaBk
        ' sp_attach_db registers the data and log files as BDPdv<strFechaBk> on mInstLoc.
        strConecBD = "EXEC sp_attach_db '" & strBDPdv _
            & "', '" & strPathPdv & "\" & strBDPdv & "_Data.mdf'" _
            & ", '" & strPathPdv & "\" & strBDPdv & "_Log.ldf'"
        If Not bolErrTransf Then
            ' Adjuntar_BD connects with strCnnBDm. Asignar_conexion set it during the Drop_BD call
            ' that Borrar_archivosPdv made at the top of this method.
            Adjuntar_BD()
        End If
        '********************************************************************************
    End Sub
    ''' <summary>
    ''' Removes what a restore leaves behind: database BDPdv&lt;strFechaBk&gt;, the zip, and the
    ''' BdPdv and Reps folders. Each step ignores errors, since any of these may already be gone.
    ''' The database dropped is the one strFechaBk names at the moment of the call.
    ''' </summary>
    Private Sub Borrar_archivosPdv()
        ' Kill takes a bare file name, so it resolves against this folder.
        ChDir(mstrPathRfc)
        ' strBKaaaammdd is rebuilt from strFechaBk, so the zip removed matches the database
        ' dropped.
        strBKaaaammdd = "BK" & strFechaBk & ".zip"
        strConecBD = "DROP DATABASE " & "BDPdv" & strFechaBk
        ' Drop_BD swallows the error when no such database exists, so this cleanup can run before
        ' a restore as well as after one.
        Drop_BD()
        Try
            Kill(strBKaaaammdd)
        Catch ex As Exception

        End Try
        Try
            ' Directory.Delete with True removes the folder and everything in it.
            System.IO.Directory.Delete(mstrPathRfc & "\BdPdv", True)
        Catch ex As Exception

        End Try
        Try
            System.IO.Directory.Delete(mstrPathRfc & "\Reps", True)
        Catch ex As Exception

        End Try
    End Sub
    '
    Private Sub Descompacta_BkPdv()
        ' ChDir makes mPathRfc current, and BaseDir also points extraction there.
        ChDir(mPathRfc)
        Try
            strZip = mPathRfc & "\" & strBKaaaammdd
            ZipForge1.FileName = strZip
            ZipForge1.OpenArchive(FileMode.Open)
            ZipForge1.BaseDir = mPathRfc
            ZipForge1.ExtractFiles("*.*")
        Catch ex As Exception

        Finally
            ' CloseArchive runs even when opening the archive failed.
            ZipForge1.CloseArchive()
        End Try
    End Sub
    '
    Private Sub Drop_BD()
        ' Runs strConecBD on master. A missing database raises an error that is swallowed here.
        Asignar_conexion()
        ' Connects to master, so the session is not inside the database that the DROP names.
        cnnBD.ConnectionString = strCnnBDm
        Try
            cnnBD.Open()
            cmdDatos.Connection = cnnBD
            cmdDatos.CommandText = strConecBD
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception

        Finally
            cmdDatos.Dispose()
        End Try
        ' Close and Dispose sit outside the Try. Close on a connection that never opened does
        ' nothing.
        cnnBD.Close()
        cnnBD.Dispose()
    End Sub
    '
    Private Sub Asignar_conexion()
        ' Rebuilds the names from the current strFechaBk, so callers must set strFechaBk first.
        ' strBDPdv changes as a side effect.
        strBDPdv = "BDPdv" & strFechaBk
        strCnnBD = "Data Source=" & mInstLoc & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDPdv & ";POOLING=FALSE"
        strCnnBDm = "Data Source=" & mInstLoc & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=master"
    End Sub
    '
    Private Sub Adjuntar_BD()
        ' strCnnBDm is the master string from the most recent Asignar_conexion call.
        cnnBD.ConnectionString = strCnnBDm
        Try
            cnnBD.Open()
            cmdDatos.Connection = cnnBD
            cmdDatos.CommandText = strConecBD
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            ' On an attach failure the message is shown, but bolErrTransf stays False, so the read
            ' is still tried and comes back empty or with its own message.
            MessageBox.Show("Error al adjuntar la Base de Datos: " & Chr(13) & ex.Message.ToString, strSistema, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
        End Try
        cnnBD.Close()
        cnnBD.Dispose()
    End Sub
    '
    Private Sub Descompacta_Bk()
        ChDir(mPathRfc)
        Try
            strZip = mPathRfc & "\" & strBKmmddaaaa
            ZipForge1.FileName = strZip
            ZipForge1.OpenArchive(FileMode.Open)
            ZipForge1.BaseDir = mPathRfc
            ' Only order1.que is taken from the month-day-year zip named by strBKmmddaaaa.
            ZipForge1.ExtractFiles(strOrder1)
        Catch ex As Exception

        Finally
            ZipForge1.CloseArchive()
        End Try
    End Sub
    '
    Private Sub Leer_Order()
        ChDir(mPathRfc)
        Try
            ' File number 1 is also used by Leer_Fecha and Registrar_Cuenta, so only one of them
            ' may have the file open at a time. A missing file ends the read with bolExisteFolio
            ' False.
            FileOpen(1, strOrder1, OpenMode.Input)
        Catch ex As Exception
            bolExisteFolio = False
            Exit Sub
        End Try
        bolExiste = False
        decPropTotX = 0
        decTotal = 0
        decTotIvaX = 0
        strPtrCtaY = ""
        strLoc = "1"
        ' Each line is a fixed-width record. Character 9 selects the record kind, and only kind
        ' "0" is examined.
        Do While Not EOF(1)
            strLinea = LineInput(1)
            '
            '*******************************
            ' Es Cta
            '*******************************
            Select Case Mid(strLinea, 9, 1)
                Case "0"
                    Try
                        ' CDec of the 8-character slice at column 46. Blank or non-numeric text
                        ' gives 0, and the line is skipped.
                        decExtX = CDec(Mid(strLinea, 46, 8))
                    Catch ex As Exception
                        decExtX = 0
                    End Try
                    If decExtX > 0 Then
                        '
                        Try
                            decTotIvaX = CDec(Mid(strLinea, 54, 8))
                        Catch ex As Exception
                            decTotIvaX = 0
                        End Try
                        '******************************
                        ' acumula ptr Cta y mesero
                        '******************************
                        strB40 = Mid(strLinea, 95, 4)   'folio cta
                        Try
                            ' The 4-character folio at column 95 becomes a padded six-digit string
                            ' in strB10.
                            Convertir_Base40_a_Base10()
                        Catch ex As Exception

                        End Try
                        If strB40 <> "000000" Then
                            strFolio = strB10
                            ' Val compares numerically, so "000042" and "42" match.
                            If Val(strFolio) = Val(mFolX) Then
                                If decExtX > 0 Then
                                    ' A line with "p" at column 122 is passed over, and the search
                                    ' goes on.
                                    If Mid(strLinea, 122, 1) <> "p" Then
                                        strPtrUlt = Mid(strLinea, 117, 5)
                                        strPtrCtaX = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                                        strPtrCtaY = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                                        ' strLoc comes from column 111. A value below 1, including
                                        ' blank, becomes "1".
                                        strLoc = Mid(strLinea, 111, 1)
                                        If Val(strLoc) < 1 Then strLoc = "1"
                                        bolExiste = True
                                        bolExisteFolio = True
                                        ' Example: extension 100.00 and tax 16.00 give decTotal
                                        ' 116.
                                        decTotal = decExtX + decTotIvaX
                                        Exit Do
                                    End If
                                End If
                            Else
                                ' Each non-matching folio resets the flag, so it is True only when
                                ' the loop ends on a match.
                                bolExisteFolio = False
                            End If
                        End If
                    End If
            End Select
        Loop
        FileClose(1)
    End Sub
    '
    Private Sub Leer_Fecha()
        FileOpen(1, strOrder1, OpenMode.Input)
        strLinea = LineInput(1)
        ' Columns 41 to 46 of the first line hold month, day and a two-digit year, and "20" is
        ' prefixed, so year digits yy become 20yy. Nothing here catches errors: a missing file or
        ' bad digits throw to the caller.
        datFecO = DateSerial(CInt("20" & Mid(strLinea, 45, 2)), CInt(Mid(strLinea, 41, 2)), CInt(Mid(strLinea, 43, 2)))
        strFecOG = datFecO.ToShortDateString
        FileClose(1)
    End Sub
    '
    Private Sub Leer_Cta()
        Try
            ' A SELECT with no FROM returns one row of these literals. So tabCta gets the column
            ' layout that Grabar_Cta writes, plus that one blank row.
            strCta = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, 0.00 AS aSub, 0.00 AS aDsc, 0.00 AS aNet, " _
                & "0.00 AS aIva, 0.00 AS aTot, 0.00 AS aPro, 0.00 AS aBru, 0.00 AS aSub2, " _
                & "0.00 AS aDsc2, '' AS aSta, '' AS aMetPag, 0.00 AS aCam "
            ' Fill opens cnnBDCta itself when it is closed, and closes it again afterwards.
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDCta)
            dasCta = New DataSet
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            If Not dasCta Is Nothing Then
                davCta = New DataView
                davCta = dasCta.Tables("tabCta").DefaultView
            End If
        Catch ex As Exception

        Finally
            dapCta.Dispose()
            dasCta.Dispose()
        End Try
    End Sub
    '
    Private Sub Leer_Cdx()
        Try
            ' Runs whatever query strCdx holds into tabCdx. davCdx is what Grabar_Cdx adds rows
            ' to, and what the split branch of Registrar_EnGrid reads aTabIva, aSub and aIva from.
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDCdx)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")
            datCdx = dasCdx.Tables("tabCdx")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabCdx").DefaultView
            End If
        Catch ex As Exception

        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
        End Try
    End Sub
    '
    Private Sub Leer_Pag()
        Try
            ' The same one-row literal layout as Leer_Cta, here with payment columns.
            strPag = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, " _
                & "0.00 AS aImp, '' AS aReg, 0.00 AS aNet, '' AS aMetPag "
            dapPag.SelectCommand = New SqlCommand(strPag, cnnBDPag)
            dasPag = New DataSet
            dapPag.Fill(dasPag, "tabPag")
            datPag = dasPag.Tables("tabPag")
            If Not dasPag Is Nothing Then
                davPag = New DataView
                davPag = dasPag.Tables("tabPag").DefaultView
            End If
        Catch ex As Exception

        Finally
            dapPag.Dispose()
            dasPag.Dispose()
        End Try
    End Sub
    '
    Private Sub Leer_Dsc()
        Try
            ' The same one-row literal layout, with discount columns, for davDsc.
            strDsc = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, " _
                & "0.00 AS aImp, '' AS aReg "
            dapDsc.SelectCommand = New SqlCommand(strDsc, cnnBDDsc)
            dasDsc = New DataSet
            dapDsc.Fill(dasDsc, "tabDsc")
            datDsc = dasDsc.Tables("tabDsc")
            If Not dasDsc Is Nothing Then
                davDsc = New DataView
                davDsc = dasDsc.Tables("tabDsc").DefaultView
            End If
        Catch ex As Exception

        Finally
            dapDsc.Dispose()
            dasDsc.Dispose()
        End Try
    End Sub
    '
    Private Sub Leer_Pro()
        Try
            ' The same one-row literal layout again, for davPro.
            strPro = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, " _
                & "0.00 AS aImp, '' AS aReg "
            dapPro.SelectCommand = New SqlCommand(strPro, cnnBDPro)
            dasPro = New DataSet
            dapPro.Fill(dasPro, "tabPro")
            datPro = dasPro.Tables("tabPro")
            If Not dasPro Is Nothing Then
                davPro = New DataView
                davPro = dasPro.Tables("tabPro").DefaultView
            End If
        Catch ex As Exception

        Finally
            dapPro.Dispose()
            dasPro.Dispose()
        End Try
    End Sub
    '
    Private Sub Convertir_Base40_a_Base10()
        ' Each character's code minus 48 gives its digit, so "0" is 0 and "A" is 17.
        dblP4 = Asc(Mid(strB40, 1, 1)) - 48
        dblP3 = Asc(Mid(strB40, 2, 1)) - 48
        dblP2 = Asc(Mid(strB40, 3, 1)) - 48
        dblP1 = Asc(Mid(strB40, 4, 1)) - 48
        ' The weights are powers of 40. Example: "0012" gives 0 + 0 + 1*40 + 2 = 42, which is
        ' padded to "000042".
        dblB10 = (dblP1 * 1) + (dblP2 * 40) + (dblP3 * 1600) + (dblP4 * 64000)
        strB10 = dblB10
        Try
            ' A result longer than six digits makes the pad count negative. StrDup then throws and
            ' the result becomes "000000". Example: "W000" gives 39*64000 = 2496000.
            strB10 = StrDup(6 - Len(strB10), "0") & strB10
        Catch ex As Exception
            strB10 = "000000"
        End Try
    End Sub
    '
    Private Sub Registrar_Cuenta()
        ' Same file and record layout as Leer_Order. The first line is skipped, and Leer_Fecha
        ' reads the date from that line.
        FileOpen(1, strOrder1, OpenMode.Input)
        intI = 0
        strPtrCtaX = ""
        Do While Not EOF(1)
            intI = intI + 1
            strLinea = LineInput(1)
            '*******************************
            'Es Cta
            '*******************************
            If intI > 1 Then
                decSub = 0
                decIva = 0
                decTot = 0
                '
                strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                strRcd = StrDup((5 - Len(strRcd.Trim)), "0") & strRcd.Trim
                Select Case Mid(strLinea, 9, 1)
                    '************
                    'Es Cta
                    '************
                    Case "0"
                        '
                        'obtiene folio cta
                        '
                        strB40 = Mid(strLinea, 95, 4)   'folio cta
                        Try
                            Convertir_Base40_a_Base10()
                        Catch ex As Exception

                        End Try
                        strFol = strB10
                        '
                        strFec = Mid(strLinea, 10, 6)
                        ' Columns 10 to 15 hold month, day and a two-digit year, read the same way
                        ' as in Leer_Fecha.
                        datFec = DateSerial(CInt("20" & Mid(strFec, 5, 2)), CInt(Mid(strFec, 1, 2)), CInt(Mid(strFec, 3, 2)))
                        strFecG = Format(datFec.Date, "yyyyMMdd")
                        '
                        Try
                            decSub = CDec(Mid(strLinea, 46, 8))
                        Catch ex As Exception
                            decSub = 0
                        End Try
                        '
                        If decSub > 0 Then
                            '
                            Try
                                decIva = CDec(Mid(strLinea, 54, 8))
                            Catch ex As Exception
                                decIva = 0
                            End Try
                            '
                            decNet = 0
                            decDsc = 0
                            decPro = 0
                            decBru = 0
                            decSub2 = 0
                            decDsc2 = 0
                            ' '
                            strPtr = strRcd
                            ' '
                            If decSub > 0 Then
                                Try
                                    decCam = CDec(Mid(strLinea, 70, 8))
                                Catch ex As Exception
                                    decCam = 0
                                End Try
                                ' '
                                If Val(strFol) = Val(mFolX) Then
                                    strPtrCtaX = strRcd
                                    Grabar_Cta()
                                    strFolCta = strFol
                                    Exit Do
                                End If
                            End If
                        End If
                End Select
            End If
        Loop
        FileClose(1)
    End Sub
    '
    Private Sub Leer_Iva()
        Try
            decPorcIva = 0
            bolExisteRegistro = False
            ' strTabIva selects the tax table row, and ordinal 1 of that row holds the rate.
            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = " & PreparaStr(strTabIva)
            cmdIvas = New SqlCommand(strIvas, cnnBDRFCiva)
            dapIvas.SelectCommand = New SqlCommand(strIvas, cnnBDRFCiva)
            darIvas = cmdIvas.ExecuteReader
            If darIvas.HasRows Then
                If darIvas.Read Then
                    Try
                        ' A NULL or non-decimal rate becomes "0", so decPorcIva is 0 for it.
                        strPorcIva = darIvas.GetDecimal(1)
                    Catch ex As Exception
                        strPorcIva = "0"
                    End Try
                    decPorcIva = CDec(strPorcIva)
                    ' modDecPorIva is the rate that Registrar_EnGrid uses to recompute tax on
                    ' discounted buckets.
                    modDecPorIva = decPorcIva
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIvas.Dispose()
            dapIvas.Dispose()
            If darIvas IsNot Nothing Then darIvas.Close()
        End Try
    End Sub
    '
    Private Sub Grabar_Cdx()
        Try
            ' AddNew through the view adds the row to tabCdx. The grouping in Registrar_EnGrid
            ' keys on the aTabIva written here.
            With davCdx.AddNew
                .BeginEdit()
                .Item("aPtr") = strPtr
                .Item("aFol") = strFol
                .Item("aFec") = strFecOG
                .Item("aSub") = decSub
                .Item("aDsc") = decDsc
                .Item("aNet") = decNet
                .Item("aIva") = decIva
                .Item("aTot") = decTot
                .Item("aPro") = decPro
                .Item("aBru") = decBru
                .Item("aSub2") = decSub2
                .Item("aDsc2") = decDsc2
                .Item("aSta") = "0"
                .Item("aMetPag") = ""
                .Item("aCam") = decCam
                .Item("aTabIva") = strTabIva
                .EndEdit()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub
    '
    Private Sub Asigna_strNol()
        ' Lines with "G" or "R" at column 80 take the description from columns 37 to 48, and other
        ' lines from columns 46 to 60. With strUpc "1", the SKU or PLU is appended after two
        ' spaces.
        If Mid(strLinea, 80, 1) = "G" Or Mid(strLinea, 80, 1) = "R" Then
            strNol = Mid(strLinea, 37, 12).Trim
            If strUpc = "1" Then strNol = strNol & "  " & strSku
        Else
            strNol = Mid(strLinea, 46, 15).Trim
            If strUpc = "1" Then strNol = strNol & "  " & strPlu
            ' strCarX is cleared only in this second case.
            strCarX = ""
        End If
    End Sub
    '
    Private Sub Grabar_Cta()
        Try
            ' The same as Grabar_Cdx but without aTabIva. strFecOG comes from Leer_Fecha.
            With davCta.AddNew
                .BeginEdit()
                .Item("aPtr") = strPtr
                .Item("aFol") = strFol
                .Item("aFec") = strFecOG
                .Item("aSub") = decSub
                .Item("aDsc") = decDsc
                .Item("aNet") = decNet
                .Item("aIva") = decIva
                .Item("aTot") = decTot
                .Item("aPro") = decPro
                .Item("aBru") = decBru
                .Item("aSub2") = decSub2
                .Item("aDsc2") = decDsc2
                .Item("aSta") = "0"
                .Item("aMetPag") = ""
                .Item("aCam") = decCam
                .EndEdit()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub
    '
    Private Sub Leer_strMetPag()
        ' "01" is the fallback. It is kept when no WebTab row matches strPlu, and also on any
        ' error, since the outer Catch is empty.
        strMetPag = "01"
        Try
            strDatos = "SELECT * FROM WebTab WHERE WebTab_" _
                       & "Plu" & " = " & PreparaStr(strPlu)
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            dapDatos.SelectCommand = New SqlCommand(strDatos, cnnBDRFC)
            ' The reader runs on cnnBDRFC, and this method does not open that connection itself.
            DarDatos = cmdDatos.ExecuteReader
            If DarDatos.HasRows Then
                If DarDatos.Read Then
                    Try
                        strMetPag = DarDatos.GetString(1)
                    Catch ex As Exception
                        strMetPag = "01"
                    End Try
                End If
            End If
        Catch ex As Exception

        Finally
            cmdDatos.Dispose()
            dapDatos.Dispose()
            If DarDatos IsNot Nothing Then DarDatos.Close()
        End Try
    End Sub
    '
    Private Function PreparaStr(ByVal strValor As String) As String
        ' Blank or spaces-only input gives an unquoted NULL. With ANSI_NULLS on, which is the
        ' SqlClient default, "= NULL" matches no row.
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
            Exit Function
        End If
        ' Single quotes are doubled, so a'b becomes 'a''b'. The value is trimmed after the
        ' doubling.
        strValor = Replace(strValor, "'", "''")
        PreparaStr = "'" & strValor.Trim & "'"
    End Function
    '
    Private Sub Registrar_EnGrid()
        Dim DesglosaIva As Boolean = True
        Dim DesIva As Boolean = bolIvaDif
        Select Case DesIva
            ' Adds one row per ticket: quantity strCan, with unit and extension both decTotal. The
            ' discount is kept in aDescuento for InsertarToolStripButton_Click to sum.
            Case False
                Try
                    With davTkt.AddNew
                        .BeginEdit()
                        .Item("aClave") = strCveTkt
                        .Item("aDescripcion") = strDesc
                        .Item("aCantidad") = strCan
                        .Item("aCveSat") = strCveSat
                        .Item("aUnidad") = strUni
                        .Item("aUnitario") = decTotal
                        .Item("aExtension") = decTotal
                        .Item("aUniSat") = strUniSat
                        .Item("aCtaPred") = strCtaPred
                        .Item("aUuid") = strUuid
                        .Item("aIva") = decTotIvaX
                        .Item("aDescuento") = decDsc
                        .Item("aLoc") = strLoc
                        .EndEdit()
                    End With
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            ' Case DesglosaIva is Case True. It is taken only when bolIvaDif is True, and splits
            ' the ticket into one row per tax table from davCdx. aTabIva must be 0 to 5, since the
            ' arrays have no other slots.
            Case DesglosaIva
                Dim decAcumSub(5) As Decimal
                Dim decAcumIva(5) As Decimal
                Dim decTasa(5) As Decimal
                For intI = 0 To 5
                    decAcumSub(intI) = 0
                    decAcumIva(intI) = 0
                    decTasa(intI) = 0
                Next
                ' Each davCdx row adds its subtotal and tax to the bucket for its tax table. A
                ' table value that fails to convert goes to bucket 0.
                For intI = 0 To davCdx.Count - 1
                    Try
                        strTabIva = davCdx.Item(intI).Item("aTabIva")
                        intTabIva = CInt(strTabIva)
                    Catch ex As Exception
                        intTabIva = 0
                    End Try
                    Try
                        decTotal = davCdx.Item(intI).Item("aSub")
                    Catch ex As Exception
                        decTotal = 0
                    End Try
                    Try
                        decTotIvaX = davCdx.Item(intI).Item("aIva")
                    Catch ex As Exception
                        decTotIvaX = 0
                    End Try
                    '
                    If decTotal > 0 Then
                        decAcumSub(intTabIva) += decTotal
                        decAcumIva(intTabIva) += decTotIvaX
                    End If
                Next
                ' decTot is the sum of all buckets. It is the base for each bucket's share of the
                ' discount.
                decTot = 0
                For intI = 0 To 5
                    decTot += decAcumSub(intI)
                Next
                ' Worked example of the proration: buckets of 300 and 100 with mdecDsc 40 take 30
                ' and 10, leaving 270 and 90. With modDecPorIva 16, the first bucket's tax becomes
                ' 43.20. A bucket with no tax keeps zero tax.
                For intI = 0 To 5
                    If decAcumSub(intI) > 0 Then
                        If mdecDsc > 0 Then
                            ' decTot is above zero whenever any bucket is, so the divisor is never
                            ' zero. Each share is rounded to four places, so the shares may not
                            ' add up exactly to mdecDsc.
                            decDsc = (decAcumSub(intI) / decTot) * mdecDsc
                            decDsc = Math.Round(decDsc, 4)
                            decAcumSub(intI) = decAcumSub(intI) - decDsc
                            If decAcumIva(intI) > 0 Then
                                decAcumIva(intI) = ((decAcumSub(intI) * modDecPorIva) / 100)
                            End If
                        End If
                        Try
                            With davTkt.AddNew
                                .BeginEdit()
                                .Item("aClave") = strCveTkt
                                .Item("aDescripcion") = strDesc
                                .Item("aCantidad") = strCan
                                .Item("aCveSat") = strCveSat
                                .Item("aUnidad") = strUni
                                .Item("aUnitario") = decAcumSub(intI)
                                .Item("aExtension") = decAcumSub(intI)
                                .Item("aUniSat") = strUniSat
                                .Item("aCtaPred") = strCtaPred
                                .Item("aUuid") = strUuid
                                .Item("aIva") = decAcumIva(intI)
                                .Item("aDescuento") = decDsc
                                .Item("aLoc") = strLoc
                                .EndEdit()
                            End With
                        Catch ex As Exception
                            MessageBox.Show(ex.Message.ToString)
                        End Try
                    End If
                Next
        End Select
        ' '
        decImp = 0
        For intI = 0 To davTkt.Count - 1
            Try
                decImp += davTkt.Item(intI).Item("aExtension")
            Catch ex As Exception
            End Try
        Next
        lblTotal.Text = Format(decImp, "#,##0.00")
        ' lblTkts counts rows, so a ticket split by tax table counts more than once.
        lblTkts.Text = davTkt.Count.ToString
    End Sub
    '
    Private Sub Verificar_TicketRegistrado()
        ' Compares padded keys. strTkt is reused as scratch here and overwrites the SELECT text
        ' kept in it.
        bolTktError = False
        ' Split rows share one aClave, and any one of them matching flags the ticket.
        For intI = 0 To davTkt.Count - 1
            Try
                strTkt = davTkt.Item(intI).Item("aClave")
            Catch ex As Exception
                strTkt = ""
            End Try
            '
            If strTkt = mFolX Then
                bolTktError = True
                Exit For
            End If
        Next
    End Sub


    ''' <summary>
    ''' Looks first in the invoice view by note folio, then in the multi-ticket records, and the
    ''' first hit wins. The hit fills strFacF, strFecF, strRfcF, strCliF and strNomF for the
    ''' warning. Text that is not numeric gives intTkt 0.
    ''' </summary>
    Private Sub Verificar_TicketFacturado()
        bolTktFact = False
        Try
            intTkt = CInt(txtTkt.Text)
        Catch ex As Exception
            intTkt = 0
        End Try
        ' Leer_TktFac and Leer_TktMul both clear bolExisteFac first, so the flag reflects only the
        ' most recent lookup.
        Leer_TktFac()
        If bolExisteFac Then
            bolTktFact = True
            Exit Sub
        End If
        Leer_TktMul()
        If bolExisteFac Then
            bolTktFact = True
            Exit Sub
        End If
    End Sub
    '
    Private Sub Leer_TktFac()
        bolExisteFac = False
        strRfcF = ""
        strFecF = ""
        strUuid = ""
        Try
            cnnBDRfcFolio.ConnectionString = modstrcnnBDRFC
            cnnBDRfcFolio.Open()
            ' Without mBolCedisRfc, any invoice whose aFolioNota matches counts, whatever its type
            ' or series. The reader takes the first row returned.
            strFolioF = "SELECT * FROM vwRfcFacturas WHERE aFolioNota = " & PreparaStr(intTkt)
            ' With mBolCedisRfc, only type "F" invoices of series mFeSer count. When character 68
            ' of mVecRfc is "1", the series filter is replaced by aFeAnoApr = mSuc. ORDER BY makes
            ' the lowest invoice number the one reported.
            If mBolCedisRfc Then
                strFolioF = "SELECT * FROM vwRfcFacturas WHERE aTipo = " & PreparaStr("F") _
                            & " AND aFolioNota = " & PreparaStr(intTkt) _
                            & " AND aFeSer = " & PreparaStr(mFeSer) _
                            & " ORDER BY aFactura"
                If Mid(mVecRfc, 68, 1) = "1" Then
                    strFolioF = "SELECT * FROM vwRfcFacturas WHERE aTipo = " & PreparaStr("F") _
                                & " AND aFolioNota = " & PreparaStr(intTkt) _
                                & " AND aFeAnoApr = " & PreparaStr(mSuc) _
                                & " ORDER BY aFactura"
                End If
            End If
            cmdFolioF = New SqlCommand(strFolioF, cnnBDRfcFolio)
            dapFolioF.SelectCommand = New SqlCommand(strFolioF, cnnBDRfcFolio)
            darFolioF = cmdFolioF.ExecuteReader
            ' Read comes before HasRows, so HasRows is only checked once a row has been read.
            If darFolioF.Read Then
                If darFolioF.HasRows Then
                    Try
                        ' Fields are read by ordinal, and each falls back to blank, zero or Now.
                        ' The ticket still counts as invoiced whatever falls back.
                        intFac = darFolioF.GetInt32(0)
                    Catch ex As Exception
                        intFac = 0
                    End Try
                    ' Pads the invoice number to eight digits, so 1234 becomes "00001234".
                    strFacF = StrDup(8 - Len(intFac.ToString), "0") & intFac.ToString
                    '
                    Try
                        datFecF = darFolioF.GetDateTime(1)
                    Catch ex As Exception
                        datFecF = Now
                    End Try
                    strFecF = datFecF.ToShortDateString
                    '
                    Try
                        strRfcF = darFolioF.GetString(2).Trim
                    Catch ex As Exception
                        strRfcF = ""
                    End Try
                    '
                    Try
                        ' The client comes from ordinal 44 and the uuid from ordinal 47, so these
                        ' depend on the column order of vwRfcFacturas.
                        strCliF = darFolioF.GetString(44).Trim
                    Catch ex As Exception
                        strCliF = ""
                    End Try
                    '
                    Try
                        strNomF = darFolioF.GetString(3).Trim
                    Catch ex As Exception
                        strNomF = ""
                    End Try
                    '
                    Try
                        strUuid = darFolioF.GetString(47).Trim
                    Catch ex As Exception
                        strUuid = ""
                    End Try
                    '
                    bolExisteFac = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdFolioF.Dispose()
            dapFolioF.Dispose()
            If darFolioF IsNot Nothing Then darFolioF.Close()
            cnnBDRfcFolio.Close()
            cnnBDRfcFolio.Dispose()
        End Try
    End Sub
    '
    Private Sub Leer_TktMul()
        bolExisteFac = False
        strRfcF = ""
        strFecF = ""
        strUuid = ""
        Try
            cnnBDRfcFolio.ConnectionString = modstrcnnBDRFC
            cnnBDRfcFolio.Open()
            strFolioF = "SELECT * FROM vwTkt WHERE aTkt = " & PreparaStr(intTkt)
            ' With mBolCedisRfc, the lookup joins RfcTkt to its invoice and client and is limited
            ' to branch mStrRfcSuc. Fields below are read by ordinal; this query adds aSuc at
            ' position 2, so intOrd shifts the later ordinals by one.
            If mBolCedisRfc Then
                strFolioF = "SELECT   RfcTkt.RfcTkt_Tkt AS aTkt,   RfcTkt.RfcTkt_Loc AS aLoc,   RfcTkt.RfcTkt_Suc AS aSuc," _
                            & "   RfcFacturas.RfcFacturas_Fecha AS aFec,   RfcClientes.RfcClientes_ClaveRfc AS aRfc," _
                            & "   RfcFacturas.RfcFacturas_Cli AS aCli,   RfcClientes.RfcClientes_Nombre AS aNom," _
                            & "   RfcTkt.RfcTkt_Fac AS aFac,   RfcFacturas.RfcFacturas_Uuid AS aUuid " _
                            & " FROM   RfcTkt   INNER JOIN RfcFacturas ON RfcTkt.RfcTkt_Fac = RfcFacturas.RfcFacturas_Factura " _
                            & "  INNER JOIN RfcClientes ON RfcFacturas.RfcFacturas_Cli = RfcClientes.RfcClientes_Cli" _
                            & " WHERE RfcTkt.RfcTkt_Tkt = " & PreparaStr(intTkt) _
                            & " AND RfcTkt.RfcTkt_Suc = " & PreparaStr(mStrRfcSuc)
            End If
            cmdFolioF = New SqlCommand(strFolioF, cnnBDRfcFolio)
            dapFolioF.SelectCommand = New SqlCommand(strFolioF, cnnBDRfcFolio)
            darFolioF = cmdFolioF.ExecuteReader
            Dim intOrd As Integer = If(mBolCedisRfc = True, 1, 0)
            If darFolioF.Read Then
                If darFolioF.HasRows Then
                    Try
                        ' Without mBolCedisRfc, vwTkt must have the invoice at 6, the date at 2,
                        ' the RFC at 3, the client at 4, the name at 5 and the uuid at 7.
                        intFac = darFolioF.GetInt32(6 + intOrd)
                    Catch ex As Exception
                        intFac = 0
                    End Try
                    strFacF = StrDup(8 - Len(intFac.ToString), "0") & intFac.ToString
                    '
                    Try
                        datFecF = darFolioF.GetDateTime(2 + intOrd)
                    Catch ex As Exception
                        datFecF = Now
                    End Try
                    strFecF = datFecF.ToShortDateString
                    '
                    Try
                        strRfcF = darFolioF.GetString(3 + intOrd).Trim
                    Catch ex As Exception
                        strRfcF = ""
                    End Try
                    '
                    Try
                        strCliF = darFolioF.GetString(4 + intOrd).Trim
                    Catch ex As Exception
                        strCliF = ""
                    End Try
                    '
                    Try
                        strNomF = darFolioF.GetString(5 + intOrd).Trim
                    Catch ex As Exception
                        strNomF = ""
                    End Try
                    '
                    Try
                        strUuid = darFolioF.GetString(7 + intOrd).Trim
                    Catch ex As Exception
                        strUuid = ""
                    End Try
                    '
                    bolExisteFac = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdFolioF.Dispose()
            dapFolioF.Dispose()
            If darFolioF IsNot Nothing Then darFolioF.Close()
            cnnBDRfcFolio.Close()
            cnnBDRfcFolio.Dispose()
        End Try
    End Sub
    '
    Private Sub grdTkt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdTkt.Click
        ' CurrentRowIndex is -1 when there is no current row. Otherwise the whole row is
        ' highlighted.
        If grdTkt.CurrentRowIndex <> -1 Then
            grdTkt.Select(grdTkt.CurrentRowIndex)
        End If
    End Sub
    '
    Private Sub grdTkt_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdTkt.DoubleClick
        ' Removes the double-clicked row. Ordinal 4 is aExtension in the Carga_FormatoGrid SELECT,
        ' so reordering those columns changes what is subtracted. With no current row, the
        ' exception is swallowed and nothing changes.
        Dim decX As Decimal
        Try
            decX = davTkt.Item(grdTkt.CurrentRowIndex).Item(4)
            ' Delete through the view removes the row from davTkt, so Verificar_TicketRegistrado
            ' lets that ticket be entered again.
            davTkt.Delete(grdTkt.CurrentRowIndex)
            ' decImp holds the last total from Registrar_EnGrid, so subtracting the row's
            ' extension keeps the label in step.
            decImp = decImp - decX
            lblTotal.Text = Format(decImp, "#,##0.00")
            lblTkts.Text = davTkt.Count.ToString
            Beep()
        Catch ex As Exception

        End Try
    End Sub
    '
    Private Sub txtEve_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEve.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Proceso_Evento()
        End If
    End Sub
    '
    Private Sub Proceso_Evento()
        ' On success the event box locks and ticket entry opens. On failure the error icon stays
        ' on txtEve.
        Leer_Evento()
        If bolExiste = False Then
            Beep()
            ErrorProv.SetError(txtEve, "No existe el evento...")
            txtEve.Focus()
        Else
            ErrorProv.SetError(txtEve, "")
            txtTkt.Enabled = True
            dtpFec.Enabled = True
            txtEve.Enabled = False
            txtTkt.Focus()
        End If
    End Sub
    '
    Private Sub Leer_Evento()
        Try
            bolExiste = False
            cnnBDRFCEve.ConnectionString = modstrcnnBDRFC
            cnnBDRFCEve.Open()
            ' txtEve.Text goes through PreparaStr, so a blank box queries NULL and finds nothing.
            strEve = "SELECT * FROM RfcEve WHERE RfcEve_Cve = " & PreparaStr(txtEve.Text)
            cmdEve = New SqlCommand(strEve, cnnBDRFCEve)
            dapEve.SelectCommand = New SqlCommand(strEve, cnnBDRFCEve)
            darEve = cmdEve.ExecuteReader
            If darEve.HasRows Then
                If darEve.Read Then
                    Try
                        ' Ordinal 0 holds the event number, ordinal 1 the date and ordinal 2 the
                        ' location.
                        strNumEve = darEve.GetString(0).Trim
                    Catch ex As Exception
                        strNumEve = ""
                    End Try
                    Try
                        datFecEve = darEve.GetDateTime(1)
                    Catch ex As Exception
                        datFecEve = Today.Date
                    End Try
                    ' Takes the event date, or today when it cannot be read.
                    mdatFecTkt = datFecEve
                    Try
                        ' CInt followed by the implicit conversion back to text drops leading
                        ' zeros: "03" shows as "3". A value that is not numeric gives "".
                        strLocEve = CInt(darEve.GetString(2).Trim)
                    Catch ex As Exception
                        strLocEve = ""
                    End Try
                    lblLoc.Text = strLocEve
                    ' mLoc and mdatFecTkt are left in module variables, and lblLoc shows the
                    ' location on this form.
                    mLoc = strLocEve
                    bolExiste = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdEve.Dispose()
            dapEve.Dispose()
            If darEve IsNot Nothing Then darEve.Close()
            cnnBDRFCEve.Close()
            cnnBDRFCEve.Dispose()
        End Try
    End Sub
    '
    Private Sub ConsultarEventosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarEventosToolStripMenuItem.Click
        Current = Cursors.WaitCursor
        ' The dialog is modal, and its choice comes back through mEve.
        Dim frm As New frmRfc_ConsultarEventos
        frm.ShowDialog()
        frm.Dispose()
        ' An empty mEve means nothing was picked in the dialog.
        If mEve = "" Then
            txtEve.Focus()
        Else
            txtEve.Text = mEve
            Proceso_Evento()
        End If
        Current = Cursors.Default
    End Sub
    Private Sub ConsultarFormasDePagoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Current = Cursors.WaitCursor
        Dim frm As New frmRfc_ConsultarEventos
        frm.ShowDialog()
        frm.Dispose()
        If mForPag = "" Then
            txtEve.Focus()
        Else
            txtEve.Text = mEve
            Proceso_Evento()
        End If
        Current = Cursors.Default
    End Sub
    '
    Private Sub Leer_Concepto()
        strCveSat = ""
        strUniSat = ""
        strCveSatDes = ""
        strUniSatDes = ""
        Try
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strConceptos = "SELECT * FROM rfcConceptos WHERE rfcConceptos_ClaveConcepto ='" & strCveEmi & "'"
            cmdConceptos = New SqlCommand(strConceptos, cnnBDRFC)
            dapConceptos.SelectCommand = New SqlCommand(strConceptos, cnnBDRFC)
            darConceptos = cmdConceptos.ExecuteReader
            If darConceptos.HasRows Then
                If darConceptos.Read Then
                    Try
                        ' Ordinals 4 to 8 fill strCveSat, strUniSat, strCtaPred, strCveSatDes and
                        ' strUniSatDes in turn, each blank when NULL or not text.
                        strCveSat = darConceptos.GetString(4).Trim
                    Catch ex As Exception
                        strCveSat = ""
                    End Try
                    Try
                        strUniSat = darConceptos.GetString(5).Trim
                    Catch ex As Exception
                        strUniSat = ""
                    End Try
                    Try
                        strCtaPred = darConceptos.GetString(6).Trim
                    Catch ex As Exception
                        strCtaPred = ""
                    End Try
                    Try
                        strCveSatDes = darConceptos.GetString(7).Trim
                    Catch ex As Exception
                        strCveSatDes = ""
                    End Try
                    Try
                        strUniSatDes = darConceptos.GetString(8).Trim
                    Catch ex As Exception
                        strUniSatDes = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdConceptos.Dispose()
            dapConceptos.Dispose()
            If darConceptos IsNot Nothing Then darConceptos.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    '
    Private Sub Proceso_Pago()

    End Sub
    '
    Private Sub InsertarToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click
        ' mdecDsc is rebuilt from every remaining row's aDescuento, so deleted rows no longer
        ' count. After the form closes, the caller reads mDavTkt, mdecDsc and mMul = 1.
        mdecDsc = 0
        For intI = 0 To davTkt.Count - 1
            Try
                mdecDsc += davTkt.Item(intI).Item("aDescuento")
            Catch ex As Exception
            End Try
        Next
        Try
            ' mDavTkt gets a reference to this form's own view, and Me.Close then ends the dialog.
            mDavTkt = davTkt
            mMul = 1
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub
    '
    Private Sub NuevoToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        ' Carga_FormatoGrid clears dasTkt, so the list, the totals and mDavTkt all start again
        ' empty.
        Inicializar_Campos()
        Verificar_Evento()
    End Sub
    '
    Private Sub PluPagoToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PluPagoToolStripButton1.Click
        Current = Cursors.WaitCursor
        ' The payment dialog is modal and returns its choice in mForPag. A blank value sends focus
        ' back to txtEve.
        Dim frm As New frmRfc_ConsultarForPag
        frm.ShowDialog()
        frm.Dispose()
        If mForPag = "" Then
            txtEve.Focus()
        Else
            mForPag = mForPag
            Proceso_Pago()
        End If
        Current = Cursors.Default
    End Sub
    '
End Class
