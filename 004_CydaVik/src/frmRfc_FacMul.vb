' Builds the list of sales tickets for a multiple-ticket invoice. It reads the point-of-sale order
' file, either the live copy or the one inside a dated BK backup zip, saved as order1.que, and
' turns each accepted account into one or more grid rows that the caller collects through mDavTkt.
' Tickets arrive one at a time by number (btnReg_Click) or in bulk by payment PLU (Proceso_Pago);
' both paths parse the fixed-column lines into in-memory DataViews for accounts, sales, payments
' and discounts, and skip tickets already in the grid or already invoiced. The steps pass state to
' each other through class fields such as strLinea, strPtr, decTotal and the bol flags, so the
' methods must run in the order their callers use. Every file reader uses file number 1, so only
' one of them may have the file open at a time.
Imports System.Data.SqlClient
Imports ComponentAce.Compression.ZipForge

Public Class frmRfc_FacMul
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every connection below is given modstrcnnBDRFC just before it is opened. Buscar_Folio and
    ''' Buscar_Cuentas keep seven of them open at the same time while the Leer_* readers fill their
    ''' views.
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
    Dim dapTkt As New SqlDataAdapter
    Dim dasTkt As New DataSet
    Dim cmdTkt As New SqlCommand
    Dim strTkt As String
    ''' <summary>
    ''' Grid source and the list handed to the caller; its columns come from Carga_FormatoGrid and
    ''' the rows added in this form come from the Registrar_EnGrid methods.
    ''' </summary>
    Dim davTkt As New DataView
    Dim datTkt As New DataTable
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
    Dim cmdPag As New SqlCommand
    Dim dapPag As New SqlDataAdapter
    Dim dasPag As New DataSet
    Dim DarPag As SqlDataReader
    Dim davPag As New DataView
    Dim datPag As New DataTable
    Dim strPag As String
    Dim dapEve As New SqlDataAdapter
    Dim dasEve As New DataSet
    Dim darEve As SqlDataReader
    Dim cmdEve As New SqlCommand
    Dim strEve As String
    Dim davEve As New DataView
    Dim datEve As New DataTable
    Dim cmdDsc As New SqlCommand
    Dim dapDsc As New SqlDataAdapter
    Dim dasDsc As New DataSet
    Dim DarDsc As SqlDataReader
    Dim davDsc As New DataView
    Dim datDsc As New DataTable
    Dim strDsc As String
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
    Dim cmdDatos As New SqlCommand
    Dim dapDatos As New SqlDataAdapter
    Dim dasDatos As New DataSet
    Dim DarDatos As SqlDataReader
    Dim davDatos As New DataView
    Dim datDatos As New DataTable
    Dim strDatos As String
    Dim dapFolioF As New SqlDataAdapter
    Dim cmdFolioF As New SqlCommand
    Dim dasFolioF As New DataSet
    Dim darFolioF As SqlDataReader
    Dim strFolioF As String
    ''' <summary>
    ''' Ticket number as an integer; Leer_TktFac and Leer_TktMul read it directly as their lookup
    ''' value.
    ''' </summary>
    Dim intTkt As Integer
    Dim strCveTkt As String
    Dim strBKmmddaaaa As String
    Dim strFue As String
    Dim strDes As String
    Dim strFechaBk As String
    Dim strFechaG As String
    Dim strZip As String
    Dim strPtrCtaY As String
    Dim strLinea As String
    Dim strFecG As String
    ''' <summary>
    ''' Four-character folio from column 95 of an account line; Convertir_Base40_a_Base10 turns it
    ''' into the six-digit text in strB10.
    ''' </summary>
    Dim strB40 As String
    Dim strLoc As String
    Dim strFolio As String
    Dim strB10 As String
    Dim strPtrUlt As String
    Dim strPtrCtaX As String
    Dim strFecOG As String
    Dim strRcd As String
    Dim strFol As String
    Dim strFec As String
    ''' <summary>
    ''' Pointer that links a transaction line (columns 117-121) to its account, or the padded
    ''' account key when an account row is written.
    ''' </summary>
    Dim strPtr As String
    Dim strClaveIva As String
    Dim strFolCta As String
    Dim strPlu As String
    Dim strSku As String
    Dim strTabIva As String
    Dim strNol As String
    Dim strCarX As String
    Dim strUpc As String
    Dim strCar As String
    Dim strMetPag As String
    Dim strNomF As String
    Dim strPorcIva As String
    Dim strCveSat As String
    Dim strUniSat As String
    Dim strCtaPred As String
    Dim strDesc As String
    Dim strCan As String
    Dim strUni As String
    Dim strUuid As String
    Dim strRfcF As String
    Dim strFecF As String
    Dim strFacF As String
    Dim strCliF As String
    Dim strIvaDif As String
    Dim datFecVal As Date
    Dim datFecO As Date
    Dim datFec As Date
    Dim datFecF As Date
    Dim dblB10 As Double
    Dim dblP1 As Double
    Dim dblP2 As Double
    Dim dblP3 As Double
    Dim dblP4 As Double
    Dim intVez As Integer
    Dim intI As Integer
    Dim intJ As Integer
    Dim intTablaIva As Integer
    Dim intTabIva As Integer
    Dim intFac As Integer
    Dim intPriVez As Integer
    ''' <summary>
    ''' Amount of the ticket being added; Leer_Order sets it to subtotal plus tax and btnReg_Click
    ''' reduces it before the grid step.
    ''' </summary>
    Dim decTotal As Decimal
    Dim decTotIvaX As Decimal
    Dim decPropTotX As Decimal
    Dim decExtX As Decimal
    Dim decSub As Decimal
    Dim decIva As Decimal
    Dim decTot As Decimal
    Dim decNet As Decimal
    Dim decDsc As Decimal
    Dim decBru As Decimal
    Dim decSub2 As Decimal
    Dim decPro As Decimal
    Dim decDsc2 As Decimal
    Dim decCam As Decimal
    Dim decPropX As Decimal
    Dim decDscX As Decimal
    Dim decPag As Decimal
    Dim decProX As Decimal
    Dim decImp As Decimal
    Dim decPorcIva As Decimal
    ''' <summary>
    ''' True when neither a copy nor a backup extraction produced an order1.que to read.
    ''' </summary>
    Dim bolErrTransf As Boolean
    Dim bolExisteFolio As Boolean
    Dim bolExiste As Boolean
    Dim bolTktError As Boolean
    Dim bolExisteFac As Boolean
    Dim bolTktFact As Boolean
    ''' <summary>
    ''' Relative name; every reader opens it in the current directory, which Descompacta_Bk and
    ''' Leer_Order set to mPathRfc with ChDir.
    ''' </summary>
    Dim strOrder1 As String = "order1.que"
    Dim ZipForge1 As New ZipForge
    ''' <summary>
    ''' Set when a ticket mixes tax tables, which makes the grid methods split the ticket into one
    ''' row per table.
    ''' </summary>
    Dim bolIvaDif As Boolean
    Dim bolExisteRegistro As Boolean
    Dim strLocEve As String
    Dim strNumEve As String
    Dim strLocEve2 As String
    Dim strNumEve2 As String
    Dim strCveSatDes As String
    Dim strUniSatDes As String
    Dim strCveEmi As String
    Dim datFecEve As Date
    Dim datFecEve2 As Date
    ''' <summary>
    ''' Runs once when the form opens: reads the invoice concept, prepares an empty grid and the
    ''' entry mode, then sizes and decorates the form.
    ''' </summary>
    Private Sub frmRfc_FacMul_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Leer_Concepto empties strCveSat and strUniSat before its query, so without a concept row
        ' for strCveEmi both end up empty instead of keeping these values.
        strCveSat = "01010101"
        strUniSat = "ACT"
        strCveEmi = "5001"
        Leer_Concepto()
        strDesc = "Venta"
        strCan = "1"
        ' Copies the unit key that Leer_Concepto read, so it has to come after that call.
        strUni = strUniSat
        ' Clears the property account that Leer_Concepto may have read, so grid rows carry an
        ' empty aCtaPred.
        strCtaPred = ""
        strUuid = ""
        ' Location starts at 1; Leer_Order resets it to 1 before each scan and replaces it with
        ' column 111 of the matched account.
        strLoc = "1"
        Inicializar_Campos()
        Verificar_Evento()
        Dim ObjResize As New claseResizeForm
        ObjResize.ResizeForm(Me, mWidht, mHeight)
        ' mGrd is set before ResizeGrid, which is called with no grid argument.
        mGrd = grdTkt
        ObjResize.ResizeGrid()
        Me.CenterToScreen()
        Dim ObjLogo As New claseLogoSierra
        ObjLogo.clase_ExhibeLogo()
        ' Image and icon failures are ignored so a missing logo does not stop the form from
        ' opening.
        Try
            PicLogo.Image = ObjLogo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = ObjLogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to an empty list: clears the labels and the previous handoff in mDavTkt,
    ''' resets the date to today and rebuilds davTkt through Carga_FormatoGrid, so any rows already
    ''' entered are dropped.
    ''' </summary>
    Private Sub Inicializar_Campos()
        ErrorProv.SetError(txtEve, "")
        lblTotal.Text = ""
        lblTkts.Text = ""
        lblLoc.Text = ""
        mDavTkt = Nothing
        dtpFec.Value = Today.Date
        Carga_FormatoGrid()
        btnReg.Enabled = False
        txtEve.Text = ""
    End Sub

    Private Sub Verificar_Evento()
        ' Character 49 of mVecRfc selects event mode. In that mode the ticket box and date stay
        ' disabled until Proceso_Evento accepts an event; otherwise tickets can be typed at once.
        If Mid(mVecRfc, 49, 1) = "1" Then 'Localización por eventos
            NuevoToolStripButton.Visible = True
            txtTkt.Enabled = False
            dtpFec.Enabled = False
            lblEve.Visible = True
            txtEve.Visible = True
            txtEve.Enabled = True
            lblLoc.Visible = True
            txtEve.Focus()
        Else
            NuevoToolStripButton.Visible = False
            txtTkt.Enabled = True
            dtpFec.Enabled = True
            lblEve.Visible = False
            txtEve.Visible = False
            lblLoc.Visible = False
            txtTkt.Focus()
        End If
    End Sub

#Region "Carga de datos"
    ''' <summary>
    ''' Builds davTkt from a query whose aliases define every grid column, including the placeholder
    ''' columns ('-' and zeros) that later steps and the caller fill. Only cardex rows with the
    ''' fixed key "AAAA" are selected; rows for tickets are added afterwards with AddNew.
    ''' </summary>
    Private Sub Carga_FormatoGrid()
        Try
            ' Clearing before Fill means that calling this again from NuevoToolStripButton starts
            ' with no rows instead of appending.
            dasTkt.Clear()
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strTkt = "SELECT RfcCardex.RfcCardex_ClaveConcepto AS aClave, RfcCardex.RfcCardex_DescripcionConcepto AS aDescripcion, RfcCardex.RfcCardex_Cantidad AS aCantidad, RfcCardex.RfcCardex_Unitario AS aUnitario, RfcCardex.RfcCardex_Cantidad * RfcCardex.RfcCardex_Unitario AS aExtension, RfcCardex.RfcCardex_Factura AS aFactura, RfcCardex.RfcCardex_Unidad AS aUnidad, RfcFacturas.RfcFacturas_Tca AS aTca, RfcFacturas.RfcFacturas_Mon AS aMon, RfcCardex.RfcCardex_TabIva AS aTabIva, RfcConceptos.RfcConceptos_CveSat AS aCveSat, RfcConceptos.RfcConceptos_UniSat AS aUniSat, '-' AS aDesCveSat, '-' AS aDesUniSat, '-' AS aTraslados, '-' AS aBase, '-' AS aImpuesto, '-' AS aTipoFactor, '-' AS aTasaOcuota, '-' AS aImporte, 0.000000 AS aIsrTasaCuota, 0.000000 AS aIvaTasaCuota, 0.00 AS aIsrRet, 0.00 AS aIvaRet, RfcConceptos.RfcConceptos_CtaPredial AS aCtaPred, '-' AS aStaSku, '-' AS aTabIva2, '-' AS aSku, RfcFacturas.RfcFacturas_Uuid AS aUuid, '0.0000' AS aPorcIva, '0.0000' AS aIva, '-' AS aDescuento, 0.0000 AS aUni2, 0.0000 AS aDsc2, 0.0000 AS aDsc, '-' AS aLoc FROM   RfcCardex INNER JOIN RfcFacturas ON RfcCardex.RfcCardex_Factura = RfcFacturas.RfcFacturas_Factura LEFT OUTER JOIN RfcConceptos ON RfcCardex.RfcCardex_ClaveConcepto = RfcConceptos.RfcConceptos_ClaveConcepto WHERE RfcCardex.RfcCardex_ClaveConcepto = " & PreparaStr("AAAA")
            dapTkt.SelectCommand = New SqlCommand(strTkt, cnnBDRFC)
            dapTkt.Fill(dasTkt, "tabTkt")
            davTkt = New DataView
            davTkt = dasTkt.Tables("tabTkt").DefaultView
            grdTkt.DataSource = davTkt
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The connection is closed and disposed here; Leer_Concepto and Buscar_Folio set its
            ' ConnectionString again before reopening it.
            dapTkt.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
#End Region

#Region "Rutina de captura"
    Private Sub txtTkt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTkt.TextChanged
        ' A full-length entry enables registration at once; shorter entries are padded with zeros
        ' in btnReg_Click.
        If Len(txtTkt.Text) = txtTkt.MaxLength Then
            btnReg.Enabled = True
            dtpFec.Focus()
        End If
    End Sub

    Private Sub txtTkt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTkt.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Left-pads the entry to six digits when leaving the box with Enter or Down, for
            ' example "42" becomes "000042".
            txtTkt.Text = StrDup(6 - Len(txtTkt.Text), "0") & txtTkt.Text
        End If
    End Sub

    Private Sub txtTkt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTkt.KeyPress
        ' Enter, Tab and Escape are swallowed so they do not reach the box; digits and control
        ' keys such as Backspace pass through, and every other key is blocked.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Or e.KeyChar = Microsoft.VisualBasic.ChrW(9) Or e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then 'True, numero y false ,alfanumerico
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the ticket box and disables Register for the next entry; the grid is kept.
    ''' </summary>
    Private Sub Inicializar_Registro()
        btnReg.Enabled = False
        txtTkt.Text = ""
        txtTkt.Focus()
    End Sub

#End Region

#Region "Registrar transacciones"
    ''' <summary>
    ''' Checks run in this order: the event exists, the ticket is not already in the grid, it is not
    ''' already invoiced, it is found in the sales file, and it belongs to the event's location.
    ''' Each failure beeps and returns, so nothing reaches the grid unless every check passes.
    ''' </summary>
    Private Sub btnReg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReg.Click
        ' The padded number goes into mFolX, which Leer_Order, Verificar_TicketRegistrado and the
        ' messages all read.
        strCveTkt = StrDup(6 - Len(txtTkt.Text), "0") & txtTkt.Text
        txtTkt.Text = strCveTkt
        mFolX = strCveTkt
        If Mid(mVecRfc, 49, 1) = "1" Then 'Localización por eventos
            ' The event is read again from txtEve so that its date and location (strLocEve) are
            ' current for the location check further down.
            Leer_Evento()
            If bolExiste = False Then
                Beep()
                txtTkt.Text = ""
                txtTkt.Enabled = False
                dtpFec.Enabled = False
                ErrorProv.SetError(txtEve, "No existe el evento...")
                txtEve.Enabled = True
                txtEve.Focus()
                Exit Sub
            End If
        End If
        Cursor.Current = Cursors.WaitCursor
        Verificar_TicketRegistrado()
        Cursor.Current = Cursors.Default
        If bolTktError Then
            Beep()
            MessageBox.Show("El ticket " & mFolX & " ya está registrado ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Inicializar_Registro()
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Verificar_TicketFacturado()
        Cursor.Current = Cursors.Default
        If bolTktFact Then
            Beep()
            MessageBox.Show("El ticket " & mFolX & " ya fué facturado en notas múltiples" & vbCr & _
                            "Factura " & strFacF & "  " & strFecF & "  " & strRfcF & vbCr & strCliF & " " & strNomF, _
                            "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Inicializar_Registro()
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        ' Reset here because Registrar_Transacciones only ever sets it to True.
        bolIvaDif = False
        Verificar_Ticket()
        Cursor.Current = Cursors.Default
        If bolExisteFolio Then
            If Mid(mVecRfc, 49, 1) = "1" Then 'Localización por eventos 
                ' In event mode the event's date replaces the value Instalar_Venta stored in
                ' strFechaG.
                strFechaG = Format(datFecEve.Date, "yyyyMMdd")
                ' strLoc is the single character from column 111 of the account line and strLocEve
                ' is the event location after CInt, so a stored " 03" compares as "3".
                If strLoc <> strLocEve Then
                    Beep()
                    MessageBox.Show("El ticket " & txtTkt.Text & " localización " & strLoc & ", no pertenece a este evento ...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    btnReg.Enabled = False
                    txtTkt.Text = ""
                    txtTkt.Focus()
                    Exit Sub
                End If
            End If
            ' Leer_Order set decTotal to subtotal plus tax; unless prices include tax, the tax is
            ' removed again. Subtotal 100.00 with tax 10.00 gives 110.00, back to 100.00, and a
            ' discount of 5.00 then leaves 95.00 for the grid.
            If modIvaIncluido <> "1" Then
                decTotal -= decTotIvaX
            End If
            ' decDsc is the amount of the last discount line (PLU starting 94) that
            ' Registrar_Transacciones read for this account, or the zero Registrar_Cuenta set when
            ' the account has none.
            decTotal -= decDsc
            Registrar_EnGrid()
        Else
            Beep()
            ' Verificar_Ticket may have moved dtpFec back one day, so the date in this message is
            ' the last one tried.
            MessageBox.Show("No existe el ticket " & mFolX & " del " & dtpFec.Value.ToShortDateString, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        Inicializar_Registro()
        Beep()
    End Sub

    ''' <summary>
    ''' Tries up to three sources and stops at the first where Buscar_Folio finds the ticket: the
    ''' live order.que (only when the chosen date is today), the backup zip for the chosen date,
    ''' then the backup zip for the day before.
    ''' </summary>
    Private Sub Verificar_Ticket()
        ' Name is BK plus month, day and four-digit year; for the 5th of March the part before the
        ' year is 0305.
        strBKmmddaaaa = "BK" & Format(dtpFec.Value.Date, "MMddyyyy") & ".zip"
        bolExisteFolio = False
        For intVez = 1 To 3
            Select Case intVez
                Case 1
                    If dtpFec.Value.Date = Today.Date Then
                        Try
                            If mSvrRed = "" Then
                                ' Live file comes from \pos on the drive of the current directory,
                                ' or from the share on mSvrRed when one is set.
                                strFue = Mid(CurDir, 1, 2) & "\pos\order.que" 'Toma el directorio actual del punto de venta
                            Else
                                strFue = "\\" & mSvrRed & "\c\pos\order.que" 'Toma el directorio actual del "server" de la red
                            End If
                            strDes = mstrPathRfc & "\order1.que"
                            ' Any copy failure, such as a missing file, is caught and sends the
                            ' loop on to the backups.
                            FileCopy(strFue, strDes)
                            bolErrTransf = False
                        Catch ex As Exception
                            bolErrTransf = True
                        End Try
                    Else
                        bolErrTransf = True
                    End If
                    If bolErrTransf = False Then
                        strDes = mstrPathRfc & "\order1.que"
                        ' Buscar_Folio is only tried when the copied file is there; otherwise case
                        ' 2 extracts the backup.
                        If System.IO.File.Exists(strDes) Then
                            Buscar_Folio()
                            If bolExisteFolio Then
                                Exit Sub
                            End If
                        End If
                    End If
                Case 2
                    Instalar_Venta()
                    If bolErrTransf Then
                        ' If the chosen date's backup yields no order file, the loop ends without
                        ' trying the previous day.
                        Exit For
                    End If
                    Buscar_Folio()
                    If bolExisteFolio Then
                        Exit Sub
                    End If
                Case 3
                    ' Moves the picker itself back one day, so the form afterwards shows and uses
                    ' that date.
                    dtpFec.Value = dtpFec.Value.Date.AddDays(-1)
                    ' Instalar_Venta rebuilds this same name from dtpFec, so this value is
                    ' replaced there.
                    strBKmmddaaaa = "BK" & dtpFec.Value.Date.Month.ToString.PadLeft(2, "0") & dtpFec.Value.Date.Day.ToString.PadLeft(2, "0") & dtpFec.Value.Date.Year.ToString & ".zip"
                    Instalar_Venta()
                    Buscar_Folio()
                    If bolExisteFolio Then
                        Exit Sub
                    End If
            End Select
        Next 'Vez
    End Sub

    ''' <summary>
    ''' Replaces order1.que with the copy inside the backup zip for the date in dtpFec: deletes the
    ''' old files, copies the zip from the local sales folder or the server's ZBack share, extracts
    ''' it, and sets bolErrTransf by whether order1.que now exists. Copy failures are silent; only
    ''' the final existence check reports them.
    ''' </summary>
    Private Sub Instalar_Venta()
        ' Format(3, "00") gives "03", so month 3, day 5 yields "0305" followed by the year.
        strFechaBk = Format(dtpFec.Value.Month, "00") & Format(dtpFec.Value.Day, "00") & dtpFec.Value.Year
        strBKmmddaaaa = "BK" & strFechaBk & ".zip"
        ' Same date as yyyyMMdd.
        strFechaG = Format(dtpFec.Value.Date, "yyyyMMdd")
        Borrar_archivos()
        Select Case mSvrRed
            Case ""
                Try
                    ' Creates mPathRfc when missing so the copy has a destination.
                    System.IO.Directory.CreateDirectory(mPathRfc)
                    strFue = modPathVenta & "\" & strBKmmddaaaa
                    strDes = mPathRfc & "\" & strBKmmddaaaa
                    FileCopy(strFue, strDes)
                Catch ex As Exception
                End Try
            Case Else
                Try
                    System.IO.Directory.CreateDirectory(mPathRfc)
                    strFue = "\\" & mSvrRed & "\c\BDrive\ZBack\" & strBKmmddaaaa
                    strDes = mPathRfc & "\" & strBKmmddaaaa
                    FileCopy(strFue, strDes)
                Catch ex As Exception
                End Try
        End Select
        ' Extraction must follow the copy, because it opens the zip that was just copied into
        ' mPathRfc.
        Descompacta_Bk()
        ' Dir returns an empty string when the file is absent.
        If Dir(mPathRfc & "\" & strOrder1) = "" Then
            Beep()
            bolErrTransf = True
        Else
            bolErrTransf = False
        End If
    End Sub

    ''' <summary>
    ''' Parses the order file for mFolX and, only when Leer_Order finds it, loads the account row,
    ''' its sales, payments and discounts into the views. Each Leer_* reader creates a one-row
    ''' template view that the Registrar_* methods append to, so they run first; Registrar_Cuenta
    ''' must precede Registrar_Transacciones because the latter filters on the strPtrCtaX it sets.
    ''' </summary>
    Private Sub Buscar_Folio()
        Leer_Order()
        If bolExisteFolio Then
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
            ' Leer_Fecha reopens file 1, which Leer_Order has just closed, and sets strFecOG for
            ' every row written below.
            Leer_Fecha()
            Leer_Cta()
            ' Leer_Cdx reads strCdx as set by its caller, so this template must be assigned first;
            ' its aTabIva column is what Registrar_EnGrid groups sales by.
            strCdx = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, 0.00 AS aSub, 0.00 AS aDsc, 0.00 AS aNet, 0.00 AS aIva, 0.00 AS aTot, 0.00 AS aPro, 0.00 AS aBru, 0.00 AS aSub2, 0.00 AS aDsc2, '' AS aSta, '' AS aMetPag, 0.00 AS aCam, '' AS aTabIva "
            Leer_Cdx()
            Leer_Pag()
            Leer_Dsc()
            Leer_Pro()
            Registrar_Cuenta()
            Registrar_Transacciones()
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
        End If
    End Sub

    ''' <summary>
    ''' Deletes order1.que and the current backup zip from mstrPathRfc; files that are not there are
    ''' ignored. The ChDir also sets the directory that later relative opens resolve against, until
    ''' another ChDir runs.
    ''' </summary>
    Private Sub Borrar_archivos()
        ChDir(mstrPathRfc)
        Try
            Kill(strOrder1)
        Catch ex As Exception
        End Try
        Try
            Kill(strBKmmddaaaa)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the zip named by strBKmmddaaaa in mPathRfc and extracts only order1.que into that
    ''' folder. Errors such as a missing zip are swallowed; Instalar_Venta detects failure by
    ''' checking for the extracted file.
    ''' </summary>
    Private Sub Descompacta_Bk()
        ChDir(mPathRfc)
        Try
            strZip = mPathRfc & "\" & strBKmmddaaaa
            With ZipForge1
                .FileName = strZip
                .OpenArchive(System.IO.FileMode.Open)
                .BaseDir = mPathRfc
                .ExtractFiles(strOrder1)
            End With 'ZipForge1
        Catch ex As Exception
        Finally
            ' CloseArchive runs in Finally so the zip is released even after a failed open or
            ' extract.
            ZipForge1.CloseArchive()
        End Try
    End Sub

    ''' <summary>
    ''' Scans account lines (type "0" in column 9) for the one whose folio equals mFolX, with a
    ''' positive subtotal and no "p" in column 122. On a match it records the pointers and location,
    ''' sets both found flags and decTotal to subtotal plus tax, and stops reading.
    ''' </summary>
    Private Sub Leer_Order()
        ' ChDir makes the relative strOrder1 resolve in mPathRfc; Leer_Fecha, Registrar_Cuenta and
        ' Registrar_Transacciones rely on this directory too.
        ChDir(mPathRfc)
        Try
            FileOpen(1, strOrder1, OpenMode.Input)
        Catch ex As Exception
            ' A missing or locked file counts as not found, so Verificar_Ticket moves on to the
            ' next source.
            bolExisteFolio = False
            Exit Sub
        End Try
        ' Totals are reset so a failed scan leaves zeros, not the values of a previous ticket.
        bolExiste = False
        decPropTotX = 0
        decTotal = 0
        decTotIvaX = 0
        strPtrCtaY = ""
        strLoc = "1"
        Do While Not EOF(1)
            strLinea = LineInput(1)
            Select Case Mid(strLinea, 9, 1)
                Case "0" 'Cuenta
                    Try
                        ' Columns 46-53 hold the subtotal and 54-61 the tax, eight characters
                        ' each; text CDec cannot read counts as zero, and an account with a zero
                        ' subtotal is skipped.
                        decExtX = CDec(Mid(strLinea, 46, 8))
                    Catch ex As Exception
                        decExtX = 0
                    End Try
                    If decExtX > 0 Then
                        Try
                            decTotIvaX = CDec(Mid(strLinea, 54, 8))
                        Catch ex As Exception
                            decTotIvaX = 0
                        End Try
                        strB40 = Mid(strLinea, 95, 4)
                        Try
                            Convertir_Base40_a_Base10()
                        Catch ex As Exception
                        End Try
                        ' "000000" means the folio could not be converted, so the line is ignored.
                        If strB10 <> "000000" Then
                            strFolio = strB10
                            ' Val compares numerically, so "000042" and "42" match.
                            If Val(strFolio) = Val(mFolX) Then
                                If decExtX > 0 Then
                                    If Mid(strLinea, 122, 1) <> "p" Then
                                        strPtrUlt = Mid(strLinea, 117, 5)
                                        strPtrCtaX = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                                        ' strPtrCtaY keeps the raw account key, column 16 followed
                                        ' by columns 1-4; Registrar_Cuenta later rebuilds
                                        ' strPtrCtaX in padded form.
                                        strPtrCtaY = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                                        ' Location is column 111; a blank or 0 becomes 1 because
                                        ' Val returns 0 for both.
                                        strLoc = Mid(strLinea, 111, 1)
                                        If Val(strLoc) < 1 Then
                                            strLoc = "1"
                                        End If
                                        bolExiste = True
                                        bolExisteFolio = True
                                        decTotal = decExtX + decTotIvaX
                                        Exit Do
                                    End If
                                End If
                            Else
                                ' Cleared on each non-matching account, but the loop exits on a
                                ' match, so with the reset in Verificar_Ticket the flag ends True
                                ' only when the ticket was found.
                                bolExisteFolio = False
                            End If
                        End If
                    End If
            End Select
        Loop
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Reads only the header line: columns 41-42 month, 43-44 day, 45-46 two-digit year, which
    ''' DateSerial turns into 20YY. strFecOG, in short date form, is the date stamped on every
    ''' account, sale, payment and discount row.
    ''' </summary>
    Private Sub Leer_Fecha()
        FileOpen(1, strOrder1, OpenMode.Input)
        Try
        strLinea = LineInput(1)
        datFecO = DateSerial(CInt("20" & Mid(strLinea, 45, 2)), CInt(Mid(strLinea, 41, 2)), CInt(Mid(strLinea, 43, 2)))
        strFecOG = datFecO.ToShortDateString
        Finally
        FileClose(1)
        End Try
    End Sub

    ''' <summary>
    ''' A SELECT with no FROM returns exactly one row of blank and zero values. Fill turns it into
    ''' tabCta, which gives davCta the columns Grabar_Cta fills plus a template row at index 0.
    ''' Errors are swallowed and leave davCta as it was.
    ''' </summary>
    Private Sub Leer_Cta()
        Try
            strCta = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, 0.00 AS aSub, 0.00 AS aDsc, 0.00 AS aNet, 0.00 AS aIva, 0.00 AS aTot, 0.00 AS aPro, 0.00 AS aBru, 0.00 AS aSub2, 0.00 AS aDsc2, '' AS aSta, '' AS aMetPag, 0.00 AS aCam "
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

    ''' <summary>
    ''' Same one-row template pattern for sales, using the query the caller placed in strCdx.
    ''' </summary>
    Private Sub Leer_Cdx()
        Try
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

    ''' <summary>
    ''' Template for payments; aMetPag receives the method code from Leer_strMetPag.
    ''' </summary>
    Private Sub Leer_Pag()
        Try
            strPag = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, 0.00 AS aImp, '' AS aReg, 0.00 AS aNet, '' AS aMetPag "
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

    ''' <summary>
    ''' Template for discount lines, which Grabar_Dsc fills in the payment path.
    ''' </summary>
    Private Sub Leer_Dsc()
        Try
            strDsc = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, 0.00 AS aImp, '' AS aReg "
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

    ''' <summary>
    ''' Template with the same shape as the discount view.
    ''' </summary>
    Private Sub Leer_Pro()
        Try
            strPro = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, 0.00 AS aImp, '' AS aReg "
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

    ''' <summary>
    ''' Treats strB40 as four base-40 digits, most significant first, each digit being its character
    ''' code minus that of "0". "0012" gives 1*40 + 2 = 42 and strB10 "000042"; "1000" gives 64000
    ''' and "064000". A result longer than six digits makes the StrDup count negative, and the Catch
    ''' turns it into "000000", which the callers treat as unreadable.
    ''' </summary>
    Private Sub Convertir_Base40_a_Base10()
        dblP4 = Asc(Mid(strB40, 1, 1)) - 48
        dblP3 = Asc(Mid(strB40, 2, 1)) - 48
        dblP2 = Asc(Mid(strB40, 3, 1)) - 48
        dblP1 = Asc(Mid(strB40, 4, 1)) - 48
        dblB10 = dblP1 * 1 + dblP2 * 40 + dblP3 * 1600 + dblP4 * 64000
        ' Implicit conversion of the Double to text, so 42 becomes "42" before padding.
        strB10 = dblB10
        Try
            strB10 = StrDup(6 - Len(strB10), "0") & strB10
        Catch ex As Exception
            strB10 = "000000"
        End Try
    End Sub

    ''' <summary>
    ''' Reads the order file again from the second line and writes one account row to davCta for the
    ''' ticket Leer_Order found, using the same match rules. It sets strPtrCtaX, the padded account
    ''' key Registrar_Transacciones filters on, and strFolCta, the folio stamped on payment rows.
    ''' </summary>
    Private Sub Registrar_Cuenta()
        FileOpen(1, strOrder1, OpenMode.Input)
        Try
        intI = 0
        strPtrCtaX = ""
        Do While Not EOF(1)
            intI += 1
            strLinea = LineInput(1)
            If intI > 1 Then
                decSub = 0
                decIva = 0
                decTot = 0
                ' Key is column 16 then columns 1-4, trimmed and left-padded to five: a blank
                ' column 16 with "0012" gives "00012".
                strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                strRcd = StrDup(5 - Len(strRcd.Trim), "0") & strRcd.Trim
                Select Case Mid(strLinea, 9, 1)
                    Case "0" 'Cuenta
                        strB40 = Mid(strLinea, 95, 4)
                        Try
                            Convertir_Base40_a_Base10()
                        Catch ex As Exception
                        End Try
                        strFol = strB10
                        ' Columns 10-15 are the line's own date as MMDDYY; the rows written use
                        ' the header date strFecOG instead.
                        strFec = Mid(strLinea, 10, 6)
                        datFec = DateSerial(CInt("20" & Mid(strFec, 5, 2)), CInt(Mid(strFec, 1, 2)), CInt(Mid(strFec, 3, 2)))
                        strFecG = Format(datFec.Date, "yyyyMMdd")
                        Try
                            decSub = CDec(Mid(strLinea, 46, 8))
                        Catch ex As Exception
                            decSub = 0
                        End Try
                        If decSub > 0 Then
                            Try
                                decIva = CDec(Mid(strLinea, 54, 8))
                            Catch ex As Exception
                                decIva = 0
                            End Try
                            ' Fields not read from the line are zeroed so Grabar_Cta writes zeros
                            ' rather than values left from an earlier ticket.
                            decNet = 0
                            decDsc = 0
                            decPro = 0
                            decBru = 0
                            decSub2 = 0
                            decDsc2 = 0
                            strPtr = strRcd
                            If decSub > 0 Then
                                Try
                                    ' Columns 70-77 of the account line are stored in aCam.
                                    decCam = CDec(Mid(strLinea, 70, 8))
                                Catch ex As Exception
                                    decCam = 0
                                End Try
                                If Val(strFol) = Val(mFolX) And Mid(strLinea, 122, 1) <> "p" Then
                                    strPtrCtaX = strRcd
                                    Grabar_Cta()
                                    strFolCta = strFol
                                    ' Stops at the first positive account with the wanted folio
                                    ' and no "p" in column 122, as in Leer_Order, so only one
                                    ' account row is registered.
                                    Exit Do
                                End If
                            End If
                        End If
                End Select
            End If
        Loop
        Finally
        FileClose(1)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every line after the header whose pointer in columns 117-121 equals strPtrCtaX and
    ''' handles its transaction lines. Sales go to davCdx with tax from the rate table, payments go
    ''' to davPag, discount amounts are summed into mdecDsc, and other 9-lines add column 62 into
    ''' decProX. It also sets bolIvaDif when the account mixes tax tables.
    ''' </summary>
    Private Sub Registrar_Transacciones()
        FileOpen(1, strOrder1, OpenMode.Input)
        intI = 0
        decPropX = 0
        decDscX = 0
        intPriVez = 0
        cnnBDRFCiva.ConnectionString = modstrcnnBDRFC
        ' A separate connection stays open through the loop for the Leer_Iva lookup done on each
        ' sale.
        cnnBDRFCiva.Open()
        Do While Not EOF(1)
            intI += 1
            strLinea = LineInput(1)
            If intI > 1 Then
                strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                strRcd = StrDup(5 - Len(strRcd.Trim), "0") & strRcd.Trim
                strPtr = Mid(strLinea, 117, 5)
                ' Lines of other accounts are skipped.
                If strPtr = strPtrCtaX Then 'Si es de la misma cuenta
                    Select Case Mid(strLinea, 9, 1)
                        Case "1" 'Transacción
                            strPtr = Mid(strLinea, 117, 5)
                            strPlu = Mid(strLinea, 31, 5)
                            strSku = Mid(strLinea, 49, 12)
                            strTabIva = Mid(strLinea, 78, 1)
                            ' With prices excluding tax, the first line's tax table (column 78)
                            ' becomes the reference, and any later line with a different table
                            ' sets bolIvaDif; this method never clears it.
                            If modIvaIncluido <> "1" Then 'Se suman los ivas
                                If intPriVez = 0 Then
                                    strIvaDif = strTabIva
                                    intPriVez = 1
                                End If
                                If strIvaDif <> strTabIva Then
                                    bolIvaDif = True
                                End If
                            End If
                            Asigna_strNol()
                            ' PLUs whose first digit is 9 are payment-type lines and any other
                            ' first digit is a sale; lines with V in column 30 are skipped in both
                            ' branches.
                            Select Case Mid(strLinea, 31, 1)
                                Case "9" 'Pago devolver
                                    If Mid(strLinea, 30, 1) <> "V" Then
                                        Try
                                            strNol = Mid(strLinea, 37, 8).Trim
                                        Catch ex As Exception
                                            strNol = ""
                                        End Try
                                        Try
                                            decPag = CDec(Mid(strLinea, 70, 8))
                                        Catch ex As Exception
                                            decPag = 0
                                        End Try
                                        If decPag > 0 Then
                                            ' Discount lines (PLU starting 94) are not recorded as
                                            ' payments; they are summed in decDscX below.
                                            If Mid(strLinea, 31, 2) <> "94" Then 'Si no es descuento
                                                Grabar_Pag()
                                            End If
                                        End If
                                        If Mid(strLinea, 31, 2) = "94" Then 'Si es descuento
                                            Try
                                                decDsc = CDec(Mid(strLinea, 70, 8))
                                            Catch ex As Exception
                                                decDsc = 0
                                            End Try
                                            strNol = Mid(strLinea, 37, 8).Trim
                                            If decDsc > 0 Then
                                                ' decDscX sums every discount line of the account
                                                ' and becomes mdecDsc after the loop, while decDsc
                                                ' keeps only the last one.
                                                decDscX += decDsc
                                            End If
                                        Else 'No devuelven
                                            Try
                                                decPro = CDec(Mid(strLinea, 62, 8))
                                            Catch ex As Exception
                                                decPro = 0
                                            End Try
                                            strNol = Mid(strLinea, 37, 8).Trim
                                            If decPro > 0 Then
                                                decProX += decPro
                                            End If
                                        End If
                                    End If
                                Case Else 'Venta
                                    If Mid(strLinea, 30, 1) <> "V" Then
                                        Try
                                            decSub = CDec(Mid(strLinea, 70, 8))
                                        Catch ex As Exception
                                            decSub = 0
                                        End Try
                                        If decSub > 0 Then
                                            strTabIva = Mid(strLinea, 78, 1)
                                            Leer_Iva()
                                            ' Tax is computed from the rate, not read from the
                                            ' line: a 50.00 sale at a rate of 10 gives 5.00. With
                                            ' no rate row Leer_Iva leaves the rate at 0, so the
                                            ' tax is 0.
                                            decIva = decSub * decPorcIva / 100
                                            Grabar_Cdx()
                                        End If
                                    End If
                            End Select
                    End Select
                End If
            End If
        Loop
        cnnBDRFCiva.Close()
        cnnBDRFCiva.Dispose()
        ' mdecDsc is read by the grid methods, which spread it over the tax groups.
        mdecDsc = decDscX
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Looks up the tax table in strTabIva (blank is sent as NULL) and reads column 1 as the
    ''' percentage into decPorcIva, passing through strPorcIva; a column that is not decimal gives
    ''' 0. The reader is closed in Finally because the connection is reused for the next sale.
    ''' </summary>
    Private Sub Leer_Iva()
        Try
            decPorcIva = 0
            bolExisteRegistro = False
            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = @ClaveIva"
            cmdIvas = New SqlCommand(strIvas, cnnBDRFCiva)
            cmdIvas.Parameters.AddWithValue("@ClaveIva", ParametroStr(strTabIva))
            dapIvas.SelectCommand = New SqlCommand(strIvas, cnnBDRFCiva)
            darIvas = cmdIvas.ExecuteReader
            If darIvas.HasRows Then
                If darIvas.Read Then
                    Try
                        strPorcIva = darIvas.GetDecimal(1)
                    Catch ex As Exception
                        strPorcIva = "0"
                    End Try
                    decPorcIva = strPorcIva
                    ' modDecPorIva keeps the last rate read.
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

    ''' <summary>
    ''' Appends one sale row from the current field state: strPtr is the pointer from columns
    ''' 117-121, aFol the account folio from Registrar_Cuenta, and aTabIva the table used for
    ''' grouping. Fields such as aTot and aNet carry whatever Registrar_Cuenta last set.
    ''' </summary>
    Private Sub Grabar_Cdx()
        Try
            Dim nueRow As DataRowView = davCdx.AddNew
            nueRow.BeginEdit()
            nueRow("aPtr") = strPtr
            nueRow("aFol") = strFol
            nueRow("aFec") = strFecOG
            nueRow("aSub") = decSub
            nueRow("aDsc") = decDsc
            nueRow("aNet") = decNet
            nueRow("aIva") = decIva
            nueRow("aTot") = decTot
            nueRow("aPro") = decPro
            nueRow("aBru") = decBru
            nueRow("aSub2") = decSub2
            nueRow("aDsc2") = decDsc2
            nueRow("aSta") = "0"
            nueRow("aMetPag") = ""
            nueRow("aCam") = decCam
            nueRow("aTabIva") = strTabIva
            nueRow.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the description text: lines with G or R in column 80 use columns 37-48, others
    ''' columns 46-60, and when strUpc is "1" the SKU or PLU is appended after two spaces. The
    ''' payment and discount branches then replace strNol with columns 37-44.
    ''' </summary>
    Private Sub Asigna_strNol()
        If Mid(strLinea, 80, 1) = "G" Or Mid(strLinea, 80, 1) = "R" Then
            strNol = Mid(strLinea, 37, 12).Trim
            If strUpc = "1" Then
                strNol = strNol & "  " & strSku
            End If
        Else
            strNol = Mid(strLinea, 46, 15).Trim
            If strUpc = "1" Then
                strNol = strNol & "  " & strPlu
            End If
            strCarX = ""
        End If
    End Sub

    ''' <summary>
    ''' Appends the account row; strPtr equals the padded key strRcd at this point, and
    ''' Buscar_Cuentas later matches it against the pointers of payment and discount rows.
    ''' </summary>
    Private Sub Grabar_Cta()
        Try
            Dim nueRow As DataRowView = davCta.AddNew
            nueRow.BeginEdit()
            nueRow("aPtr") = strPtr
            nueRow("aFol") = strFol
            nueRow("aFec") = strFecOG
            nueRow("aSub") = decSub
            nueRow("aDsc") = decDsc
            nueRow("aNet") = decNet
            nueRow("aIva") = decIva
            nueRow("aTot") = decTot
            nueRow("aPro") = decPro
            nueRow("aBru") = decBru
            nueRow("aSub2") = decSub2
            nueRow("aDsc2") = decDsc2
            nueRow("aSta") = "0"
            nueRow("aMetPag") = ""
            nueRow("aCam") = decCam
            nueRow.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the payment method for strPlu first, then appends a payment row whose aFol is the
    ''' account folio strFolCta and aReg the line's own key.
    ''' </summary>
    Private Sub Grabar_Pag()
        Leer_strMetPag()
        Try
            Dim nueRow As DataRowView = davPag.AddNew
            nueRow.BeginEdit()
            nueRow("aPtr") = strPtr
            nueRow("aFol") = strFolCta
            nueRow("aFec") = strFecOG
            nueRow("aPlu") = strPlu
            nueRow("aDes") = strNol
            nueRow("aImp") = decPag
            nueRow("aReg") = strRcd
            nueRow("aNet") = 0
            nueRow("aMetPag") = strMetPag
            nueRow.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the method code in column 1 of the WebTab row for the PLU, defaulting to "01" when
    ''' there is no row, the column is not text or the query fails.
    ''' </summary>
    Private Sub Leer_strMetPag()
        strMetPag = "01"
        Try
            strDatos = "SELECT * FROM WebTab WHERE WebTab_Plu = @Plu"
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.Parameters.AddWithValue("@Plu", ParametroStr(strPlu))
            dapDatos.SelectCommand = New SqlCommand(strDatos, cnnBDRFC)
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

    ''' <summary>
    ''' Turns a value into a SQL literal: blank gives NULL, otherwise quotes are doubled and the
    ''' trimmed text wrapped, so O'Neil becomes 'O''Neil'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return ("'" & strValor.Trim & "'")
        End If
    End Function

    ''' <summary>
    ''' Parameter form of the same rule: blank or spaces become DBNull and anything else is sent
    ''' trimmed. An integer passed in is converted to text, so ticket 42 is sent as "42".
    ''' </summary>
    Private Function ParametroStr(ByVal strValor As String) As Object
        If strValor.Trim = "" Then
            Return DBNull.Value
        Else
            Return strValor.Trim
        End If
    End Function

#End Region

#Region "Registrar en grid"
    ''' <summary>
    ''' Adds the found ticket to davTkt and refreshes the totals. With a single tax table it writes
    ''' one row for decTotal; with mixed tables it writes one row per table, built from the sale
    ''' rows in davCdx.
    ''' </summary>
    Private Sub Registrar_EnGrid()
        Select Case bolIvaDif
            Case False
                Try
                    ' aUnitario and aExtension both hold decTotal because the quantity in strCan
                    ' is 1.
                    Dim nueRow As DataRowView = davTkt.AddNew
                    nueRow.BeginEdit()
                    nueRow("aClave") = strCveTkt
                    nueRow("aDescripcion") = strDesc
                    nueRow("aCantidad") = strCan
                    nueRow("aCveSat") = strCveSat
                    nueRow("aUnidad") = strUni
                    nueRow("aUnitario") = decTotal
                    nueRow("aExtension") = decTotal
                    nueRow("aUniSat") = strUniSat
                    nueRow("aCtaPred") = strCtaPred
                    nueRow("aUuid") = strUuid
                    ' decTotIvaX is still the tax read from the account line by Leer_Order.
                    nueRow("aIva") = decTotIvaX
                    nueRow("aDescuento") = decDsc
                    nueRow("aLoc") = strLoc
                    nueRow.EndEdit()
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Case True
                ' One slot per tax table digit 0 to 5; the digit from aTabIva is used directly as
                ' the index.
                Dim decTotalA As Decimal() = New Decimal(5) {}
                Dim decTotIvaXa As Decimal() = New Decimal(5) {}
                Dim decDsca As Decimal() = New Decimal(5) {}
                For intI = 0 To 5
                    decTotalA(intI) = 0
                    decTotIvaXa(intI) = 0
                    decDsca(intI) = 0
                Next
                For intI = 0 To davCdx.Count - 1
                    Try
                        ' The template row of davCdx has an empty aTabIva, whose conversion fails
                        ' and falls to table 0, and its zero aSub keeps it out of the sums.
                        strTabIva = davCdx(intI).Item("aTabIva")
                        intTabIva = strTabIva
                    Catch ex As Exception
                        intTabIva = 0
                    End Try
                    Try
                        decTotal = davCdx(intI).Item("aSub")
                    Catch ex As Exception
                        decTotal = 0
                    End Try
                    Try
                        decTotIvaX = davCdx(intI).Item("aIva")
                    Catch ex As Exception
                        decTotIvaX = 0
                    End Try
                    If decTotal > 0 Then
                        decTotalA(intTabIva) += decTotal
                        decTotIvaXa(intTabIva) += decTotIvaX
                    End If
                Next 'davCdx
                ' decTot is reused as the grand subtotal that the discount is prorated against.
                decTot = 0
                For intI = 0 To 5
                    decTot += decTotalA(intI)
                Next
                For intI = 0 To 5
                    If decTotalA(intI) > 0 Then
                        If mdecDsc > 0 Then
                            ' The discount total is spread by each table's share of the subtotal
                            ' and rounded to four decimals. With tables 0 and 1 at 60.00 and 40.00
                            ' and mdecDsc 10.00, they receive 6.00 and 4.00 and become 54.00 and
                            ' 36.00.
                            decDsc = decTotalA(intI) / decTot * mdecDsc
                            decDsc = Math.Round(decDsc, 4)
                            decTotalA(intI) -= decDsc
                            If decTotIvaXa(intI) > 0 Then
                                ' Tax is recomputed only for groups that had tax. Each group's
                                ' tax is reduced in the same proportion as its subtotal, so it
                                ' keeps its own rate.
                                decTotIvaXa(intI) = decTotIvaXa(intI) * decTotalA(intI) / (decTotalA(intI) + decDsc)
                            End If
                        End If
                        Try
                            Dim nueRow As DataRowView = davTkt.AddNew
                            nueRow.BeginEdit()
                            nueRow("aClave") = strCveTkt
                            nueRow("aDescripcion") = strDesc
                            nueRow("aCantidad") = strCan
                            nueRow("aCveSat") = strCveSat
                            nueRow("aUnidad") = strUni
                            nueRow("aUnitario") = decTotalA(intI)
                            nueRow("aExtension") = decTotalA(intI)
                            nueRow("aUniSat") = strUniSat
                            nueRow("aCtaPred") = strCtaPred
                            nueRow("aUuid") = strUuid
                            nueRow("aIva") = decTotIvaXa(intI)
                            ' aDescuento records this table's share of the discount, not the whole
                            ' amount.
                            nueRow("aDescuento") = decDsc
                            nueRow("aLoc") = strLoc
                            nueRow.EndEdit()
                        Catch ex As Exception
                            MessageBox.Show(ex.Message.ToString)
                        End Try
                    End If
                Next
        End Select
        ' Recomputes the grid total from every row, so rows removed by double-click drop out at
        ' the next addition; 1234.5 is shown as 1,234.50.
        decImp = 0
        For intI = 0 To davTkt.Count - 1
            Try
                decImp += davTkt(intI).Item("aExtension")
            Catch ex As Exception
            End Try
        Next
        lblTotal.Text = Format(decImp, "#,##0.00")
        lblTkts.Text = davTkt.Count.ToString
    End Sub

    ''' <summary>
    ''' Sets bolTktError when any grid row has aClave equal to mFolX. The comparison is on text, so
    ''' both sides need the same six-digit padding, which btnReg_Click and Buscar_Cuentas both
    ''' supply. All rows of a split ticket share the key, so the first match is enough.
    ''' </summary>
    Private Sub Verificar_TicketRegistrado()
        bolTktError = False
        For intI = 0 To davTkt.Count - 1
            Try
                strTkt = davTkt(intI).Item("aClave")
            Catch ex As Exception
                strTkt = ""
            End Try
            If strTkt = mFolX Then
                bolTktError = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks single-ticket invoices first and multiple-ticket invoices second, stopping at the
    ''' first hit; strFacF, strFecF, strRfcF, strCliF and strNomF then describe that invoice for the
    ''' message.
    ''' </summary>
    Private Sub Verificar_TicketFacturado()
        bolTktFact = False
        Try
            ' Leading zeros are lost, so "000042" becomes 42; text that is not a number gives 0.
            intTkt = txtTkt.Text
        Catch ex As Exception
            intTkt = 0
        End Try
        Leer_TktFac()
        If bolExisteFac Then
            bolTktFact = True
            Exit Sub
        End If
        Leer_TktMul()
        If bolExisteFac Then
            bolTktFact = True
        End If
    End Sub

    ''' <summary>
    ''' Looks up vwRfcFacturas by the ticket number and, when a row comes back, reads invoice number
    ''' (column 0), date (1), tax id (2), name (3), client (44) and UUID (47); unreadable columns
    ''' fall back to empty text, zero or the current time. strUuid is cleared first, so a ticket
    ''' without an invoice leaves it empty for the grid rows written afterwards.
    ''' </summary>
    Private Sub Leer_TktFac()
        bolExisteFac = False
        strRfcF = ""
        strFecF = ""
        strUuid = ""
        Try
            cnnBDRfcFolio.ConnectionString = modstrcnnBDRFC
            cnnBDRfcFolio.Open()
            strFolioF = "SELECT * FROM vwRfcFacturas WHERE aFolioNota = @FolioNota"
            cmdFolioF = New SqlCommand(strFolioF, cnnBDRfcFolio)
            cmdFolioF.Parameters.AddWithValue("@FolioNota", ParametroStr(intTkt))
            dapFolioF.SelectCommand = New SqlCommand(strFolioF, cnnBDRfcFolio)
            darFolioF = cmdFolioF.ExecuteReader
            If darFolioF.Read Then
                If darFolioF.HasRows Then
                    Try
                        intFac = darFolioF.GetString(0)
                    Catch ex As Exception
                        intFac = 0
                    End Try
                    ' Invoice number left-padded to eight digits: 123 becomes "00000123".
                    strFacF = StrDup(8 - Len(intFac.ToString), "0") & intFac.ToString
                    Try
                        datFecF = darFolioF.GetDateTime(1)
                    Catch ex As Exception
                        datFecF = Now
                    End Try
                    strFecF = datFecF.ToShortDateString
                    Try
                        strRfcF = darFolioF.GetString(2).Trim
                    Catch ex As Exception
                        strRfcF = ""
                    End Try
                    Try
                        strCliF = darFolioF.GetString(44).Trim
                    Catch ex As Exception
                        strCliF = ""
                    End Try
                    Try
                        strNomF = darFolioF.GetString(3).Trim
                    Catch ex As Exception
                        strNomF = ""
                    End Try
                    Try
                        strUuid = darFolioF.GetString(47).Trim
                    Catch ex As Exception
                        strUuid = ""
                    End Try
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

    ''' <summary>
    ''' Same lookup against vwTkt, whose column order differs: invoice number in 6 as an integer,
    ''' date in 2, tax id 3, client 4, name 5 and UUID 7.
    ''' </summary>
    Private Sub Leer_TktMul()
        bolExisteFac = False
        strRfcF = ""
        strFecF = ""
        strUuid = ""
        Try
            cnnBDRfcFolio.ConnectionString = modstrcnnBDRFC
            cnnBDRfcFolio.Open()
            strFolioF = "SELECT * FROM vwTkt WHERE aTkt = @Tkt"
            cmdFolioF = New SqlCommand(strFolioF, cnnBDRfcFolio)
            cmdFolioF.Parameters.AddWithValue("@Tkt", ParametroStr(intTkt))
            dapFolioF.SelectCommand = New SqlCommand(strFolioF, cnnBDRfcFolio)
            darFolioF = cmdFolioF.ExecuteReader
            If darFolioF.Read Then
                If darFolioF.HasRows Then
                    Try
                        intFac = darFolioF.GetInt32(6)
                    Catch ex As Exception
                        intFac = 0
                    End Try
                    strFacF = StrDup(8 - Len(intFac.ToString), "0") & intFac.ToString
                    Try
                        datFecF = darFolioF.GetDateTime(2)
                    Catch ex As Exception
                        datFecF = Now
                    End Try
                    strFecF = datFecF.ToShortDateString
                    Try
                        strRfcF = darFolioF.GetString(3).Trim
                    Catch ex As Exception
                        strRfcF = ""
                    End Try
                    Try
                        strCliF = darFolioF.GetString(4).Trim
                    Catch ex As Exception
                        strCliF = ""
                    End Try
                    Try
                        strNomF = darFolioF.GetString(5).Trim
                    Catch ex As Exception
                        strNomF = ""
                    End Try
                    Try
                        strUuid = darFolioF.GetString(7).Trim
                    Catch ex As Exception
                        strUuid = ""
                    End Try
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
#End Region

    Private Sub grdTkt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdTkt.Click
        ' Selects the whole current row so the row a double-click will remove is highlighted.
        If grdTkt.CurrentRowIndex <> -1 Then
            grdTkt.Select(grdTkt.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Removes the current row from davTkt; the labels keep their old totals until the next ticket
    ''' is added. For a ticket split across tax tables only the clicked row goes, and the rows left
    ''' still make Verificar_TicketRegistrado reject that ticket.
    ''' </summary>
    Private Sub grdTkt_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdTkt.DoubleClick
        Try
            davTkt.Delete(grdTkt.CurrentRowIndex)
            Beep()
        Catch ex As Exception
        End Try
    End Sub

#Region "Evento"
    Private Sub txtEve_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEve.KeyDown
        ' Enter or Down in the event box validates the event.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Proceso_Evento()
        End If
    End Sub

    ''' <summary>
    ''' On a valid event, unlocks ticket entry and locks the event box; otherwise flags the box and
    ''' keeps the focus there.
    ''' </summary>
    Private Sub Proceso_Evento()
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

    ''' <summary>
    ''' Reads the event whose key is in txtEve: number (column 0), date (column 1, today when
    ''' unreadable) and location (column 2). The location goes through CInt, so " 03" is stored as
    ''' "3", the form btnReg_Click compares with the ticket location; a location that is not numeric
    ''' becomes empty and then matches no ticket.
    ''' </summary>
    Private Sub Leer_Evento()
        Try
            bolExiste = False
            cnnBDRFCEve.ConnectionString = modstrcnnBDRFC
            cnnBDRFCEve.Open()
            strEve = "SELECT * FROM RfcEve WHERE RfcEve_Cve = @Cve"
            cmdEve = New SqlCommand(strEve, cnnBDRFCEve)
            cmdEve.Parameters.AddWithValue("@Cve", ParametroStr(txtEve.Text))
            dapEve.SelectCommand = New SqlCommand(strEve, cnnBDRFCEve)
            darEve = cmdEve.ExecuteReader
            If darEve.HasRows Then
                If darEve.Read Then
                    Try
                        strNumEve = darEve.GetString(0).Trim
                    Catch ex As Exception
                        strNumEve = ""
                    End Try
                    Try
                        datFecEve = darEve.GetDateTime(1)
                    Catch ex As Exception
                        datFecEve = Today.Date
                    End Try
                    ' Event date and location are also published in mdatFecTkt and mLoc.
                    mdatFecTkt = datFecEve
                    Try
                        strLocEve = CInt(darEve.GetString(2).Trim)
                    Catch ex As Exception
                        strLocEve = ""
                    End Try
                    lblLoc.Text = strLocEve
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

    Private Sub ConsultarEventosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarEventosToolStripMenuItem.Click
        Dim ObjCon As frmRfc_ConsultarEventos
        Cursor.Current = Cursors.WaitCursor
        ObjCon = New frmRfc_ConsultarEventos()
        ObjCon.ShowDialog()
        ObjCon.Dispose()
        ' The dialog leaves its choice in mEve; an empty value means nothing was picked.
        If mEve = "" Then
            txtEve.Focus()
        Else
            txtEve.Text = mEve
            Proceso_Evento()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ConsultarFormasDePagoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ObjCon As frmRfc_ConsultarEventos
        Cursor.Current = Cursors.WaitCursor
        ObjCon = New frmRfc_ConsultarEventos()
        ObjCon.ShowDialog()
        ObjCon.Dispose()
        ' Decides on mForPag, then copies mEve into the event box and validates it.
        If mForPag = "" Then
            txtEve.Focus()
        Else
            txtEve.Text = mEve
            Proceso_Evento()
        End If
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "Ligar tablas"
    ''' <summary>
    ''' Reads the concept whose key is strCveEmi and takes the SAT product key, SAT unit, property
    ''' account and the two descriptions from columns 4 to 8. All five are emptied first, so with no
    ''' row or an unreadable column they stay empty.
    ''' </summary>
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
#End Region

#Region "Pago"
    ''' <summary>
    ''' Gets order1.que for the chosen date and, when that works, lists every account in the file
    ''' that was paid with the PLU in mForPag.
    ''' </summary>
    Private Sub Proceso_Pago()
        strBKmmddaaaa = "BK" & Format(dtpFec.Value.Date, "MMddyyyy") & ".zip"
        ' Case 1 has no early exit, so Instalar_Venta always runs and its result alone decides
        ' whether Buscar_Cuentas is called.
        For intVez = 1 To 2
            Select Case intVez
                Case 1
                    If dtpFec.Value.Date = Today.Date Then
                        Try
                            If mSvrRed = "" Then
                                strFue = Mid(CurDir, 1, 2) & "\pos\order.que" 'Toma el directorio actual del punto de venta
                            Else
                                strFue = "\\" & mSvrRed & "\c\pos\order.que" 'Toma el directorio actual del "server" de la red
                            End If
                            strDes = mstrPathRfc & "\order1.que"
                            FileCopy(strFue, strDes)
                            bolErrTransf = False
                        Catch ex As Exception
                            bolErrTransf = True
                        End Try
                    Else
                        bolErrTransf = True
                    End If
                Case 2
                    Instalar_Venta()
                    If bolErrTransf Then
                        Exit For
                    End If
            End Select
        Next 'Vez
        If bolErrTransf = False Then
            Buscar_Cuentas()
        End If
    End Sub

    ''' <summary>
    ''' Loads every account, sale, payment and discount in the sales file, then adds to the grid
    ''' each account paid with the PLU in mForPag that is not already listed or invoiced, less its
    ''' discount.
    ''' </summary>
    Private Sub Buscar_Cuentas()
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
        Leer_Cta2()
        ' Each view's template row is deleted right after its reader, so only rows from the file
        ' remain for the loops below.
        davCta.Item(0).Delete()
        Leer_Cdx2()
        davCdx.Item(0).Delete()
        Leer_Pag2()
        davPag.Item(0).Delete()
        Leer_Dsc2()
        davDsc.Item(0).Delete()
        Leer_Pro2()
        davPro.Item(0).Delete()
        ' Registrar_Cuenta2 adds every positive account and Registrar_Transacciones2 reads every
        ' line, so the views hold the whole file here.
        Registrar_Cuenta2()
        Registrar_Transacciones2()
        davCta = davCta
        davCdx = davCdx
        davPag = davPag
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
        davCta = davCta
        davPag = davPag
        davDsc = davDsc

        ' For each account: take the first discount with the same pointer and subtract it from the
        ' subtotal, then add the account only if one of its payments uses mForPag and the ticket
        ' is neither in the grid nor already invoiced.
        For intI = 0 To davCta.Count - 1
            strPtr = davCta(intI).Item("aPtr")
            strCveTkt = davCta(intI).Item("aFol")
            decTotal = davCta(intI).Item("aSub")
            decTotIvaX = davCta(intI).Item("aIva")
            decDsc = 0
            For intJ = 0 To davDsc.Count - 1
                If strPtr = davDsc(intJ).Item("aPtr") Then
                    decDsc = davDsc(intJ).Item("aImp")
                    davCta(intI).Item("aDsc") = davDsc(intJ).Item("aImp")
                    Exit For
                End If
            Next
            ' Read back from the row, so an account with no discount line keeps the zero
            ' Grabar_Cta wrote.
            decDsc = davCta(intI).Item("aDsc")
            decTotal -= decDsc
            For intJ = 0 To davPag.Count - 1
                If strPtr = davPag(intJ).Item("aPtr") Then
                    If mForPag = davPag(intJ).Item("aPlu") Then
                        ' The folio in aFol is already six digits from Convertir_Base40_a_Base10,
                        ' matching the aClave format that Verificar_TicketRegistrado compares
                        ' against.
                        mFolX = strCveTkt
                        Verificar_TicketRegistrado()
                        If Not bolTktError Then
                            Try
                                ' intTkt is set here because Leer_TktFac and Leer_TktMul read it
                                ' directly.
                                intTkt = strCveTkt
                            Catch ex As Exception
                                intTkt = 0
                            End Try
                            Leer_TktFac()
                            If Not bolExisteFac Then
                                Leer_TktMul()
                            End If
                            If Not bolExisteFac Then
                                Registrar_EnGrid2()
                            End If
                        End If
                        ' Only the first payment with the matching PLU is considered for each
                        ' account.
                        Exit For
                    End If
                End If
            Next
        Next
        decImp = 0
        For intI = 0 To davTkt.Count - 1
            Try
                decImp += davTkt(intI).Item("aExtension")
            Catch ex As Exception
            End Try
        Next
        lblTotal.Text = Format(decImp, "#,##0.00")
        lblTkts.Text = davTkt.Count.ToString
    End Sub

    ''' <summary>
    ''' Same template reader as Leer_Cta; Buscar_Cuentas deletes the template row afterwards.
    ''' </summary>
    Private Sub Leer_Cta2()
        Try
            strCta = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, 0.00 AS aSub, 0.00 AS aDsc, 0.00 AS aNet, 0.00 AS aIva, 0.00 AS aTot, 0.00 AS aPro, 0.00 AS aBru, 0.00 AS aSub2, 0.00 AS aDsc2, '' AS aSta, '' AS aMetPag, 0.00 AS aCam "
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

    ''' <summary>
    ''' Unlike Leer_Cdx, it sets its own template query, including aTabIva.
    ''' </summary>
    Private Sub Leer_Cdx2()
        Try
            strCdx = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, 0.00 AS aSub, 0.00 AS aDsc, 0.00 AS aNet, 0.00 AS aIva, 0.00 AS aTot, 0.00 AS aPro, 0.00 AS aBru, 0.00 AS aSub2, 0.00 AS aDsc2, '' AS aSta, '' AS aMetPag, 0.00 AS aCam, '' AS aTabIva "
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

    ''' <summary>
    ''' Same template reader as Leer_Pag.
    ''' </summary>
    Private Sub Leer_Pag2()
        Try
            strPag = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, 0.00 AS aImp, '' AS aReg, 0.00 AS aNet, '' AS aMetPag "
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

    ''' <summary>
    ''' Same template reader as Leer_Dsc; Grabar_Dsc fills it in this path.
    ''' </summary>
    Private Sub Leer_Dsc2()
        Try
            strDsc = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, 0.00 AS aImp, '' AS aReg "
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

    ''' <summary>
    ''' Same template reader as Leer_Pro.
    ''' </summary>
    Private Sub Leer_Pro2()
        Try
            strPro = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, 0.00 AS aImp, '' AS aReg "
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

    ''' <summary>
    ''' Works like Registrar_Cuenta but writes an account row for every account line with a positive
    ''' subtotal, whatever its folio or the p flag, and reads to the end of the file. strPtrCtaX and
    ''' strFolCta end up holding the last such account.
    ''' </summary>
    Private Sub Registrar_Cuenta2()
        FileOpen(1, strOrder1, OpenMode.Input)
        intI = 0
        strPtrCtaX = ""
        Do While Not EOF(1)
            intI += 1
            strLinea = LineInput(1)
            If intI > 1 Then
                decSub = 0
                decIva = 0
                decTot = 0
                strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                strRcd = StrDup(5 - Len(strRcd.Trim), "0") & strRcd.Trim
                Select Case Mid(strLinea, 9, 1)
                    Case "0" 'Cuenta
                        strB40 = Mid(strLinea, 95, 4)
                        Try
                            Convertir_Base40_a_Base10()
                        Catch ex As Exception
                        End Try
                        strFol = strB10
                        strFec = Mid(strLinea, 10, 6)
                        datFec = DateSerial(CInt("20" & Mid(strFec, 5, 2)), CInt(Mid(strFec, 1, 2)), CInt(Mid(strFec, 3, 2)))
                        strFecG = Format(datFec.Date, "yyyyMMdd")
                        Try
                            decSub = CDec(Mid(strLinea, 46, 8))
                        Catch ex As Exception
                            decSub = 0
                        End Try
                        If decSub > 0 Then
                            Try
                                decIva = CDec(Mid(strLinea, 54, 8))
                            Catch ex As Exception
                                decIva = 0
                            End Try
                            decNet = 0
                            decDsc = 0
                            decPro = 0
                            decBru = 0
                            decSub2 = 0
                            decDsc2 = 0
                            strPtr = strRcd
                            If decSub > 0 Then
                                Try
                                    decCam = CDec(Mid(strLinea, 70, 8))
                                Catch ex As Exception
                                    decCam = 0
                                End Try
                                strPtrCtaX = strRcd
                                Grabar_Cta()
                                strFolCta = strFol
                            End If
                        End If
                End Select
            End If
        Loop
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Works like Registrar_Transacciones but over every line of the file with no pointer filter,
    ''' and it also records each discount line through Grabar_Dsc so Buscar_Cuentas can match
    ''' discounts to accounts. mdecDsc ends as the discount total of the whole file, and a tax table
    ''' difference on any line sets bolIvaDif.
    ''' </summary>
    Private Sub Registrar_Transacciones2()
        FileOpen(1, strOrder1, OpenMode.Input)
        intI = 0
        decPropX = 0
        decDscX = 0
        intPriVez = 0
        cnnBDRFCiva.ConnectionString = modstrcnnBDRFC
        cnnBDRFCiva.Open()
        Do While Not EOF(1)
            intI += 1
            strLinea = LineInput(1)
            If intI > 1 Then
                strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                strRcd = StrDup(5 - Len(strRcd.Trim), "0") & strRcd.Trim
                strPtr = Mid(strLinea, 117, 5)
                Select Case Mid(strLinea, 9, 1)
                    Case "1" 'Transacción
                        strPtr = Mid(strLinea, 117, 5)
                        strPlu = Mid(strLinea, 31, 5)
                        strSku = Mid(strLinea, 49, 12)
                        strTabIva = Mid(strLinea, 78, 1)
                        If modIvaIncluido <> "1" Then 'Se suman los ivas
                            If intPriVez = 0 Then
                                strIvaDif = strTabIva
                                intPriVez = 1
                            End If
                            If strIvaDif <> strTabIva Then
                                bolIvaDif = True
                            End If
                        End If
                        Asigna_strNol()
                        Select Case Mid(strLinea, 31, 1)
                            Case "9" 'Pago devolver
                                If Mid(strLinea, 30, 1) <> "V" Then
                                    Try
                                        strNol = Mid(strLinea, 37, 8).Trim
                                    Catch ex As Exception
                                        strNol = ""
                                    End Try
                                    Try
                                        decPag = CDec(Mid(strLinea, 70, 8))
                                    Catch ex As Exception
                                        decPag = 0
                                    End Try
                                    If decPag > 0 Then
                                        If Mid(strLinea, 31, 2) <> "94" Then 'Si no es descuento
                                            Grabar_Pag()
                                        End If
                                    End If
                                    If Mid(strLinea, 31, 2) = "94" Then 'Si es descuento
                                        Try
                                            decDsc = CDec(Mid(strLinea, 70, 8))
                                        Catch ex As Exception
                                            decDsc = 0
                                        End Try
                                        strNol = Mid(strLinea, 37, 8).Trim
                                        If decDsc > 0 Then
                                            decDscX += decDsc
                                            ' The discount row carries the line's pointer in aPtr,
                                            ' the key Buscar_Cuentas uses to find an account's
                                            ' discount.
                                            Grabar_Dsc()
                                        End If
                                    Else 'No devuelven
                                        Try
                                            decPro = CDec(Mid(strLinea, 62, 8))
                                        Catch ex As Exception
                                            decPro = 0
                                        End Try
                                        strNol = Mid(strLinea, 37, 8).Trim
                                        If decPro > 0 Then
                                            decProX += decPro
                                        End If
                                    End If
                                End If
                            Case Else 'Venta
                                If Mid(strLinea, 30, 1) <> "V" Then
                                    Try
                                        decSub = CDec(Mid(strLinea, 70, 8))
                                    Catch ex As Exception
                                        decSub = 0
                                    End Try
                                    If decSub > 0 Then
                                        strTabIva = Mid(strLinea, 78, 1)
                                        Leer_Iva()
                                        decIva = decSub * decPorcIva / 100
                                        Grabar_Cdx()
                                    End If
                                End If
                        End Select
                End Select
            End If
        Loop
        cnnBDRFCiva.Close()
        cnnBDRFCiva.Dispose()
        mdecDsc = decDscX
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Grid step for Buscar_Cuentas: same as Registrar_EnGrid, except that in the mixed-table case
    ''' only sale rows whose aPtr equals the current account pointer strPtr are grouped, and the
    ''' totals are left to the caller.
    ''' </summary>
    Private Sub Registrar_EnGrid2()
        Select Case bolIvaDif
            Case False
                Try
                    Dim nueRow As DataRowView = davTkt.AddNew
                    nueRow.BeginEdit()
                    nueRow("aClave") = strCveTkt
                    nueRow("aDescripcion") = strDesc
                    nueRow("aCantidad") = strCan
                    nueRow("aCveSat") = strCveSat
                    nueRow("aUnidad") = strUni
                    nueRow("aUnitario") = decTotal
                    nueRow("aExtension") = decTotal
                    nueRow("aUniSat") = strUniSat
                    nueRow("aCtaPred") = strCtaPred
                    nueRow("aUuid") = strUuid
                    nueRow("aIva") = decTotIvaX
                    nueRow("aDescuento") = decDsc
                    nueRow("aLoc") = strLoc
                    nueRow.EndEdit()
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Case True
                Dim decTotalA As Decimal() = New Decimal(5) {}
                Dim decTotIvaXa As Decimal() = New Decimal(5) {}
                Dim decDsca As Decimal() = New Decimal(5) {}
                For intI = 0 To 5
                    decTotalA(intI) = 0
                    decTotIvaXa(intI) = 0
                    decDsca(intI) = 0
                Next
                For intI = 0 To davCdx.Count - 1
                    Try
                        strTabIva = davCdx(intI).Item("aTabIva")
                        intTabIva = strTabIva
                    Catch ex As Exception
                        intTabIva = 0
                    End Try
                    Try
                        decTotal = davCdx(intI).Item("aSub")
                    Catch ex As Exception
                        decTotal = 0
                    End Try
                    Try
                        decTotIvaX = davCdx(intI).Item("aIva")
                    Catch ex As Exception
                        decTotIvaX = 0
                    End Try
                    ' Filters to the current account because davCdx holds the sales of the whole
                    ' file here.
                    If decTotal > 0 AndAlso CStr(davCdx(intI).Item("aPtr")) = strPtr Then
                        decTotalA(intTabIva) += decTotal
                        decTotIvaXa(intTabIva) += decTotIvaX
                    End If
                Next 'davCdx
                decTot = 0
                For intI = 0 To 5
                    decTot += decTotalA(intI)
                Next
                For intI = 0 To 5
                    If decTotalA(intI) > 0 Then
                        If mdecDsc > 0 Then
                            ' mdecDsc here is the file's discount total from
                            ' Registrar_Transacciones2, prorated by table as in Registrar_EnGrid.
                            decDsc = decTotalA(intI) / decTot * mdecDsc
                            decDsc = Math.Round(decDsc, 4)
                            decTotalA(intI) -= decDsc
                            If decTotIvaXa(intI) > 0 Then
                                decTotIvaXa(intI) = decTotIvaXa(intI) * decTotalA(intI) / (decTotalA(intI) + decDsc)
                            End If
                        End If
                        Try
                            Dim nueRow As DataRowView = davTkt.AddNew
                            nueRow.BeginEdit()
                            nueRow("aClave") = strCveTkt
                            nueRow("aDescripcion") = strDesc
                            nueRow("aCantidad") = strCan
                            nueRow("aCveSat") = strCveSat
                            nueRow("aUnidad") = strUni
                            nueRow("aUnitario") = decTotalA(intI)
                            nueRow("aExtension") = decTotalA(intI)
                            nueRow("aUniSat") = strUniSat
                            nueRow("aCtaPred") = strCtaPred
                            nueRow("aUuid") = strUuid
                            nueRow("aIva") = decTotIvaXa(intI)
                            nueRow("aDescuento") = decDsc
                            nueRow("aLoc") = strLoc
                            nueRow.EndEdit()
                        Catch ex As Exception
                            MessageBox.Show(ex.Message.ToString)
                        End Try
                    End If
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Appends a discount row keyed by the line's pointer; aImp is the amount Buscar_Cuentas
    ''' subtracts from the matching account.
    ''' </summary>
    Private Sub Grabar_Dsc()
        Try
            Dim nueRow As DataRowView = davDsc.AddNew
            nueRow.BeginEdit()
            nueRow("aPtr") = strPtr
            nueRow("aFol") = strFolCta
            nueRow("aFec") = strFecOG
            nueRow("aPlu") = strPlu
            nueRow("aDes") = strNol
            nueRow("aImp") = decDsc
            nueRow("aReg") = strRcd
            nueRow.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

#End Region

    Private Sub InsertarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click
        Try
            ' Hands the list to the caller through mDavTkt, with mMul set to 1, then closes the
            ' form.
            mDavTkt = davTkt
            mMul = 1
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        ' Starts a new list: empties the grid and applies the event mode again.
        Inicializar_Campos()
        Verificar_Evento()
    End Sub

#Region "Consulta de plu"
    Private Sub PluPagoToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PluPagoToolStripButton1.Click
        Dim ObjCon As frmRfc_ConsultarForPag
        Cursor.Current = Cursors.WaitCursor
        ObjCon = New frmRfc_ConsultarForPag()
        ObjCon.ShowDialog()
        ObjCon.Dispose()
        ' The dialog leaves the chosen payment PLU in mForPag; when one was picked, Proceso_Pago
        ' adds every account of the chosen date that was paid with it.
        If mForPag = "" Then
            txtEve.Focus()
        Else
            mForPag = mForPag
            Proceso_Pago()
        End If
        Cursor.Current = Cursors.Default
    End Sub
#End Region

End Class
