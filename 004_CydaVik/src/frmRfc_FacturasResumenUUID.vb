' Shows invoices from the vwRfcFacturas view in a grid and lets the user narrow them with filter
' controls. Every filter change rebuilds a single DataView RowFilter expression, applies it, and
' recomputes the footer totals from the same expression with DataTable.Compute. The rows are read
' into datCdx once, discounts are added back into Neto in memory, and the table is reloaded after
' printing and after XML processing. Double-clicking a row hands its invoice number and date to
' module variables and closes the form. A BackgroundWorker matches active invoices to XML files in
' a chosen folder, passes each file to ModuleMetForPago, and then reports progress and unmatched
' invoices.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.ServiceModel.Configuration

Public Class frmRfc_FacturasResumenUUID
    Inherits System.Windows.Forms.Form

    Private cnnBDRFC As New SqlConnection
    Private cnnBDRFCfac As New SqlConnection

    Private cnnBDRFCCdx2 As New SqlConnection
    Private cnnBDRFCCdx3 As New SqlConnection
    Private cnnBDRFCEve As New SqlConnection
    Private cnnBDCatEve As New SqlConnection

    Private dapConceptos As New SqlDataAdapter
    Private darConceptos As SqlDataReader
    Private dasConceptos As New DataSet
    Private cmdConceptos As New SqlCommand
    Private strConceptos As String

    Private dapCdx As New SqlDataAdapter
    Private dasCdx As New DataSet
    Private cmdCdx As New SqlCommand
    Private strCdx As String

    ''' <summary>
    ''' View bound to the grid. Exhibe_grid replaces it with the loaded table's DefaultView, and the
    ''' filters, totals, report and export in this form all work through it.
    ''' </summary>
    Private davCdx As New DataView
    ''' <summary>
    ''' Table behind davCdx. Compute runs against it with strFiltro, so its totals cover the same
    ''' rows the view shows.
    ''' </summary>
    Private datCdx As New DataTable

    Private dapCdx2 As New SqlDataAdapter
    Private dasCdx2 As New DataSet
    Private cmdCdx2 As New SqlCommand
    Private strCdx2 As String

    Private davCdx2 As New DataView
    Private datCdx2 As New DataTable

    Private dapCdx3 As New SqlDataAdapter
    Private dasCdx3 As New DataSet
    Private cmdCdx3 As New SqlCommand
    Private strCdx3 As String

    Private davCdx3 As New DataView
    Private datCdx3 As New DataTable

    Private dapEve As New SqlDataAdapter
    Private dasEve As New DataSet
    Private darEve As SqlDataReader
    Private cmdEve As New SqlCommand
    Private strEve As String

    Private davEve As New DataView
    Private datEve As New DataTable

    Private dapCatEve As New SqlDataAdapter
    Private dasCatEve As New DataSet
    Private darCatEve As SqlDataReader
    Private cmdCatEve As New SqlCommand
    Private strCatEve As String

    Private davCatEve As New DataView
    Private datCatEve As New DataTable

    Private cnnBDRFCFec As New SqlConnection
    Private cmdRfc As SqlCommand
    Private strRfc As String
    Private datFecha1, datFecha2 As Date

    ''' <summary>
    ''' Last filter expression built by Ejecuta_Proceso. It is reused as the Compute filter for the
    ''' footer and report totals, so it must be rebuilt before those run.
    ''' </summary>
    Private strFiltro As String
    Private intI As Integer
    Private intJ As Integer
    Private intRenglon As Integer = -1
    Private intCol As Integer = -1
    Private intColAnt As Integer = -1
    Private strColSort As String

    ''' <summary>
    ''' Totals indexed from 1 to intMax, and index 0 is never used. Calcula_totales fills 1 (Neto),
    ''' 2 (Iva8), 3 (Total), 5 (Ieps8) and 6 (Descuento), and the remaining indexes stay zero.
    ''' </summary>
    Private decTot(10) As Decimal
    Private intMax As Integer = 10
    Private ctrStrTot(10) As String
    Private strFilFecha As String
    Private strFilFactura As String
    Private strFilRfc As String
    Private strFilTotal As String
    Private strFilCiudad As String
    Private strFilStatus As String
    Private strFactura As String
    Private strTipo As String
    Private strFilMetPag As String

    Private decSubTotal As Decimal
    Private decIva As Decimal
    Private decTotal As Decimal
    Private decTotFac As Decimal
    Private decTotN As Decimal

    Private strImpIni As String
    Private strImpFin As String

    Private strFacIni As String
    Private strFacFin As String
    ''' <summary>
    ''' Stored procedure calls run by Localizar_Factura to seed the invoice range boxes with the
    ''' lowest and highest invoice number.
    ''' </summary>
    Private strFacMin As String = "EXEC dbo.sp_Min_Facturas"
    Private strFacMax As String = "EXEC dbo.sp_Max_Facturas"
    Private cmdFac As New SqlCommand

    Private strFac As String
    Private strFecha1 As String
    Private strFecha2 As String
    Private intFacMin As Integer
    Private intFacMax As Integer
    Private intFac As Integer

    ''' <summary>
    ''' True while the form loads its combos and defaults. Each change handler returns early while
    ''' it is set, so no filtering runs before Exhibe_grid has filled davCdx.
    ''' </summary>
    Private bLoad As Boolean = True

    Private bolExiste As Boolean
    Private datFecEve As Date
    Private datFecEveX As Date
    Private datFecTkt As Date
    Private strNomEve As String
    Private strLocEve As String
    Private strNumEve As String
    Private strFecTkt As String
    Private strLocEveX As String
    Private strTem As String
    Private strFechaG As String
    Private strMulTkt As String
    Private strEveX As String
    Private strFilConCre As String
    Private strFilLoc As String

    ''' <summary>
    ''' Folder chosen in ReadXmlFromFolder and read later by the background worker.
    ''' </summary>
    Private pathXml As String
    ''' <summary>
    ''' Active invoices with status 1, loaded on the UI thread before the worker starts. The worker
    ''' iterates these rows, and their count sizes the progress bar.
    ''' </summary>
    Private dtFact As New DataTable

    ''' <summary>
    ''' Progress window shown while the worker runs and hidden in RunWorkerCompleted. The same
    ''' instance is reused on every run.
    ''' </summary>
    Private frmCalculando As New frmRfc_Calculando()

    Private countXmlNotFound As Integer
    ''' <summary>
    ''' Invoice keys (serie plus zero-padded number) whose XML was missing or could not be recorded.
    ''' The list is rebuilt at the start of each run.
    ''' </summary>
    Private lstXmlNotFound As New List(Of String)

    ''' <summary>
    ''' Bare file names of the .xml files in pathXml, searched by substring for each invoice.
    ''' </summary>
    Private fileFolios As New List(Of String)()
    ''' <summary>
    ''' Count of recorded files, which doubles as the value reported to the progress bar.
    ''' </summary>
    Private countXmlReg As Integer
    Private strFilSerie As String

    Private Sub frmRfc_FacturasDetalle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The logo file is optional: a missing or unreadable image is ignored, and the logo class
        ' below sets the picture again.
        Try
            PicLogo.Image = Image.FromFile(modPathImag & "\sierra1x.png")
        Catch ex As Exception
        End Try

        ' Clears the shared filter, sort and chosen-invoice values, so a caller reading
        ' modStrFactura after the form closes sees an empty value unless a row was double-clicked.
        modStrFiltro = ""
        modStrSort = ""
        modStrFactura = ""

        Tool_tips()
        ' Carga_Combo and Inicializar_campos change control values, which raises the change
        ' handlers. bLoad makes those handlers return early because davCdx holds no data yet.
        bLoad = True
        Carga_Combo()
        Inicializar_campos()
        bLoad = False
        Exhibe_grid()

        ' Adds each row's discount back into Neto, so the grid and the subtotal show the amount
        ' before discount. A row where the addition fails keeps its loaded value. The same
        ' addition runs after each reload from the database.
        Suma_Descuento()

        ' Applies the initial filter and computes the footer totals from the defaults set above.
        Procesa_grid()

        ' With mSoloFac = 1 the status is fixed to index 1 (type F). Because bLoad is already
        ' False, this index change also refilters the grid.
        If mSoloFac = 1 Then
            cmbStaFac.SelectedIndex = 1
            cmbStaFac.Enabled = False
        End If

        Dim rsz As New claseResizeForm
        rsz.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdCdx
        rsz.ResizeGrid()

        Me.CenterToScreen()

        Dim logo As New claseLogoSierra
        logo.clase_ExhibeLogo()

        Try
            PicLogo.Image = logo.clase_picLogo1c
        Catch ex As Exception
        End Try

        Try
            Me.Icon = logo.clase_icon
        Catch ex As Exception
        End Try

        txtRfc.Focus()

    End Sub

    ''' <summary>
    ''' A single click selects the whole current row, and an index of -1 means no row is current.
    ''' </summary>
    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        If grdCdx.CurrentRowIndex = -1 Then
            Exit Sub
        End If
        grdCdx.Select(grdCdx.CurrentRowIndex)
    End Sub

    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick
        If grdCdx.CurrentRowIndex = -1 Then
            Exit Sub
        End If
        ' Hands the chosen invoice to the caller through module variables before closing. A Fecha
        ' that cannot be assigned, such as a null, falls back to today.
        modStrFactura = davCdx(grdCdx.CurrentRowIndex).Item("Factura").ToString.Trim
        Try
            mdatFecFac = davCdx(grdCdx.CurrentRowIndex).Item("Fecha")
        Catch ex As Exception
            mdatFecFac = Today.Date
        End Try
        Me.Close()
    End Sub

    Private Sub txtRfc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRfc.TextChanged
        If bLoad Then
            Exit Sub
        Else
            Procesa_grid()
        End If
    End Sub

    Private Sub txtCiudad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bLoad Then
            Exit Sub
        Else
            Procesa_grid()
        End If
    End Sub

    Private Sub txtFacIni_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFacIni.TextChanged
        If bLoad Then
            Exit Sub
        Else
            Procesa_grid()
        End If
    End Sub

    Private Sub txtFacFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFacFin.TextChanged
        If bLoad Then
            Exit Sub
        Else
            Procesa_grid()
        End If
    End Sub

    Private Sub dtpFechaIni_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaIni.ValueChanged
        If bLoad Then
            Exit Sub
        Else
            Procesa_grid()
        End If
    End Sub

    Private Sub dtpFechaFin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaFin.ValueChanged
        If bLoad Then
            Exit Sub
        Else
            Procesa_grid()
        End If
    End Sub

    Private Sub txtImpIni_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtImpIni.TextChanged
        If bLoad Then
            Exit Sub
        Else
            Procesa_grid()
        End If
    End Sub

    Private Sub txtImpFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtImpFin.TextChanged
        If bLoad Then
            Exit Sub
        Else
            Procesa_grid()
        End If
    End Sub

    Private Sub cmbStaFac_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStaFac.SelectedIndexChanged
        If bLoad Then
            Exit Sub
        Else
            Procesa_grid()
        End If
    End Sub

    Private Sub txtSer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSer.TextChanged
        If bLoad Then
            Exit Sub
        Else
            Procesa_grid()
        End If
    End Sub

    Private Sub cmnuClientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuClientes.Click
        Proceso_consultaClientes()
    End Sub

    ''' <summary>
    ''' Opens the client catalogue modally and reads the chosen RFC from modClaveRfc once it closes.
    ''' An empty value leaves the filter unchanged.
    ''' </summary>
    Private Sub Proceso_consultaClientes()

        Dim frmDetalle As New frmRfc_CatalogoClientes
        frmDetalle.ShowDialog()
        frmDetalle.Dispose()

        If modClaveRfc = "" Then
            txtRfc.Focus()
        Else
            ' Setting the text already refilters through txtRfc_TextChanged when the value
            ' changes. The explicit call also refilters when the same RFC is chosen again.
            txtRfc.Text = modClaveRfc
            Procesa_grid()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the filter and totals, then binds the grid to davCdx again.
    ''' </summary>
    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        grdCdx.DataSource = davCdx
    End Sub

    ''' <summary>
    ''' Builds one DataView filter expression from the filter controls, applies it to davCdx,
    ''' publishes it in modStrFiltro and refreshes the footer totals with it. Values go through
    ''' PreparaStr, so an empty entry becomes NULL and embedded quotes are doubled.
    ''' </summary>
    Private Sub Ejecuta_Proceso()

        Dim bProc As Boolean = True

        ' RFC is a contains match: text ABC gives (Rfc LIKE '*ABC*'), with quotes doubled before
        ' EscapaLike runs. Series is a prefix match, with the star only at the end.
        strFilRfc = "(Rfc LIKE '*" & EscapaLike(Replace(txtRfc.Text, "'", "''")) & "*')"
        strFilLoc = "(Loc = " & PreparaStr(txtLoc.Text) & ")"
        strFilSerie = "(Serie LIKE " & PreparaStr(EscapaLike(txtSer.Text) + "*") & ")"

        ' Index 0 keeps Credito '0' and index 1 keeps '1'. Index 2 adds no condition, matching the
        ' check further down.
        Select Case cmbCc.SelectedIndex
            Case 0
                strFilConCre = "(Credito = " & PreparaStr("0") & ")"
            Case 1
                strFilConCre = "(Credito = " & PreparaStr("1") & ")"

            Case Else
                strFilConCre = ""
        End Select

        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd").ToString
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd").ToString

        ' The end date gets 23:59:59 so that rows timed during the last chosen day stay inside the
        ' range.
        strFilFecha = "(Fecha >= " & PreparaStr(dtpFechaIni.Value.ToShortDateString) & _
                        " AND Fecha <= " & PreparaStr(dtpFechaFin.Value.ToShortDateString & " 23:59:59") & ")"

        ' Empty bounds leave the range open: invoices run from 0 to 99999999 and totals from 0 to
        ' 999999999999.
        If Len(txtFacIni.Text) = 0 Then
            strFacIni = "0"
        Else
            strFacIni = txtFacIni.Text
        End If

        If Len(txtFacFin.Text) = 0 Then
            strFacFin = StrDup(8, "9")
        Else
            strFacFin = txtFacFin.Text
        End If

        strFilFactura = "(Factura >= " & PreparaStr(strFacIni) & _
                            " AND Factura <= " & PreparaStr(strFacFin) & ")"

        If Len(txtImpIni.Text) = 0 Then
            strImpIni = "0"
        Else
            strImpIni = txtImpIni.Text
        End If

        If Len(txtImpFin.Text) = 0 Then
            strImpFin = StrDup(12, "9")
        Else
            strImpFin = txtImpFin.Text
        End If

        ' Unchecked, the lower bound is exclusive, so with empty boxes rows with Total 0 are
        ' dropped. Checked, the bound is inclusive, NO TIMBRADA rows are excluded, and CANCELADA
        ' rows are kept whatever their total.
        Select Case chkVoid.Checked
            Case True
                strFilTotal = "((Total >= " & PreparaStr(strImpIni) & " AND Total <= " & PreparaStr(strImpFin) & " AND NOT Rfc = 'NO TIMBRADA') OR Rfc = 'CANCELADA')"
            Case False
                strFilTotal = "(Total > " & PreparaStr(strImpIni) & " AND Total <= " & PreparaStr(strImpFin) & " )"
        End Select

        ' The status combo maps as frmRfc_FacturasDetalle's: Canceladas are type Z, Facturas F,
        ' Notas Crédito N and Factura global Sfg '1'; Estado Activo is status '1' and Todas adds no
        ' condition.
        Select Case cmbStaFac.SelectedIndex
            Case 0 : strFilStatus = "(Tipo = " & PreparaStr("Z") & ")"
            Case 1 : strFilStatus = "(Tipo = " & PreparaStr("F") & ")"
            Case 2 : strFilStatus = "(Tipo = " & PreparaStr("N") & ")"
            Case 3 : strFilStatus = "(Sfg = " & PreparaStr("1") & ")"
            Case 4 : strFilStatus = "(Estatus = " & PreparaStr("1") & ")"
            Case Else : strFilStatus = ""
        End Select

        strFiltro = ""

        ' Date, invoice range and total are always present. The other conditions are appended only
        ' when their control holds a value.
        strFiltro = strFilFecha & " AND " & _
                        strFilFactura & " AND " & _
                        strFilTotal

        If Len(txtRfc.Text.Trim) > 0 Then strFiltro = strFiltro & " AND " & strFilRfc
        If strFilStatus <> "" Then
            If Len(strFilStatus) > 0 Then strFiltro = strFiltro & " AND " & strFilStatus
        End If
        If cmbForPag.SelectedIndex <> 0 Then strFilMetPag = "(FormaPago LIKE " & PreparaStr(Strings.Left(cmbForPag.Text, 2) & "*") & ")"
        If cmbForPag.SelectedIndex <> 0 Then strFiltro = strFiltro & " AND " & strFilMetPag
        If cmbCc.SelectedIndex <> 2 Then strFiltro = strFiltro & " AND " & strFilConCre
        If txtLoc.Text <> "" Then strFiltro = strFiltro & " AND " & strFilLoc
        If txtSer.Text <> "" Then strFiltro = strFiltro & " AND " & strFilSerie

        With davCdx
            davCdx.RowFilter = strFiltro
            modStrFiltro = strFiltro
        End With

        ' Calcula_totales reads davCdx.Count, so the RowFilter must already be set when the totals
        ' are computed.
        Inicializa_Totales()
        Calcula_totales()
        Exhibe_Totales()

    End Sub

    Private Sub Asigna_strFiltro()

        strFilSerie = "(Serie LIKE " & PreparaStr(txtSer.Text + "*") & ")"
        strFilRfc = "(Rfc LIKE " & PreparaStr(txtRfc.Text + "*") & ")"

        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd").ToString
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd").ToString

        strFilFecha = "(Fecha >= " & PreparaStr(dtpFechaIni.Value.ToShortDateString) & _
                        " AND Fecha <= " & PreparaStr(dtpFechaFin.Value.ToShortDateString & " 23:59:59") & ")"

        If Len(txtFacIni.Text) = 0 Then
            strFacIni = "0"
        Else
            strFacIni = txtFacIni.Text
        End If

        If Len(txtFacFin.Text) = 0 Then
            strFacFin = StrDup(8, "9")
        Else
            strFacFin = txtFacFin.Text
        End If

        strFilFactura = "(Factura >= " & PreparaStr(strFacIni) & _
                            " AND Factura <= " & PreparaStr(strFacFin) & ")"

        If Len(txtImpIni.Text) = 0 Then
            strImpIni = "0"
        Else
            strImpIni = txtImpIni.Text
        End If

        If Len(txtImpFin.Text) = 0 Then
            strImpFin = StrDup(12, "9")
        Else
            strImpFin = txtImpFin.Text
        End If

        strFilTotal = "(Total >= " & PreparaStr(strImpIni) & _
                        " AND Total <= " & PreparaStr(strImpFin) & ")"

        strFiltro = ""

        strFiltro = strFilFecha & " AND " & _
                        strFilFactura & " AND " & _
                        strFilTotal

        If Len(txtRfc.Text.Trim) > 0 Then strFiltro = strFiltro & " AND " & strFilRfc
        If Len(strFilStatus) > 0 Then strFiltro = strFiltro & " AND " & strFilStatus
        If Len(strFilSerie) > 0 Then strFiltro = strFiltro & " AND " & strFilSerie

    End Sub

    ''' <summary>
    ''' Counts the visible rows and sums the amount columns of datCdx using the filter expression
    ''' the view uses. When nothing matches, SUM returns DBNull, the assignment throws, and the
    ''' totals keep the zeros from Inicializa_tot. A failure on one sum also skips the sums after
    ''' it.
    ''' </summary>
    Private Sub Calcula_totales()
        Inicializa_tot()
        intJ = Val(davCdx.Count.ToString)

        If datCdx.Rows.Count > 0 Then
            Try
                decTot(1) = datCdx.Compute("SUM(neto)", strFiltro)
                decTot(2) = datCdx.Compute("SUM(iva8)", strFiltro)
                decTot(5) = datCdx.Compute("SUM(ieps8)", strFiltro)
                decTot(3) = datCdx.Compute("SUM(total)", strFiltro)
                decTot(6) = datCdx.Compute("SUM(Descuento)", strFiltro)
            Catch ex As Exception
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Formats the count and totals into the footer labels; for example, 12345.6 shows as
    ''' 12,345.60.
    ''' </summary>
    Private Sub Exhibe_Totales()
        lblRegistros.Text = Format(intJ, "###0").ToString
        lblSubtotal.Text = Format(decTot(1), "#,##0.00").ToString
        lblDsc.Text = Format(decTot(6), "#,##0.00").ToString
        lblIeps.Text = Format(decTot(5), "#,##0.00").ToString
        lblIva.Text = Format(decTot(2), "#,##0.00").ToString
        lblTotal.Text = Format(decTot(3), "#,##0.00").ToString
    End Sub

    Private Sub Inicializa_Totales()
        lblRegistros.Text = ""
        lblSubtotal.Text = ""
        lblIva.Text = ""
        lblIeps.Text = ""
        lblTotal.Text = ""
    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdCdx, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub

    ''' <summary>
    ''' Reads every row of vwRfcFacturas into a new DataSet and makes its table's DefaultView the
    ''' grid source. If the load fails, the message is shown and datCdx and davCdx keep their
    ''' previous objects, which callers check to avoid applying Suma_Descuento twice.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            ' Each alias is a grid column's MappingName or a name used in the filters and Compute
            ' calls. MetPago shows MetodoPago, not FormaPago. UsoCFDI keeps the first 4 characters
            ' and MetodoPago the first 3.
            strCdx = "SELECT " & _
                        "  aFecha AS Fecha, " & _
                        "  LTRIM( RTRIM( IsNull( aFeSer, '' ) ) ) AS Serie, " & _
                        "  aFactura AS Factura, " & _
                        "  LTRIM( RTRIM( aLocPdv ) ) AS Loc, " & _
                        "  LTRIM( RTRIM( aRfc ) ) AS Rfc, " & _
                        "  LTRIM( RTRIM( aNombre ) ) AS Nombre, " & _
                        "  aSubtotal AS Neto, " & _
                        "  aIva AS Iva8, " & _
                        "  aIepNet AS Ieps8, " & _
                        "  aTotal AS Total, " & _
                        "  LTRIM( RTRIM( IsNull( aUuid, '' ) ) ) AS Uuid, " & _
                        "  SUBSTRING( LTRIM( IsNull( aCtaPag, '' ) ), 1, 4 ) AS UsoCFDI, " & _
                        "  aStatusFac AS Estatus, " & _
                        "  aTipo AS Tipo, aSfg AS Sfg, " & _
                        "  aCreCon AS Credito, " & _
                        "  LTRIM( RTRIM( IsNull( aMetPag, '' ) ) ) AS FormaPago, " & _
                        "  SUBSTRING( IsNull ( aFeAdu, '' ), 1, 3 ) AS MetodoPago, " & _
                        "  aDsc AS Descuento " & _
                        "FROM " & _
                        "  vwRfcFacturas  " & _
                        "ORDER BY aFecha, aFeSer, aFactura"

            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFC)

            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblGrid")
            datCdx = dasCdx.Tables("tblGrid")

            ' The view is new, so any earlier RowFilter is gone until Procesa_grid runs again.
            If dasCdx Is Nothing = False Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tblGrid").DefaultView
                grdCdx.DataSource = davCdx
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString)
        Finally
            ' The connection is closed and disposed in every outcome. The next call sets its
            ' connection string again before opening.
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Resets the filter controls to their defaults: all payment forms, no RFC or location, status
    ''' index 5, no credit condition, an open total range, the date limits from Limite_Fechas, and
    ''' the lowest and highest invoice numbers. When called with bLoad False, each assignment raises
    ''' its change handler and refilters.
    ''' </summary>
    Private Sub Inicializar_campos()
        cmbForPag.SelectedIndex = 0
        txtRfc.Text = ""
        txtLoc.Text = ""
        ' The string converts to index 5, which matches no case in Ejecuta_Proceso, so no status
        ' condition applies.
        cmbStaFac.SelectedIndex = "5"
        cmbCc.SelectedIndex = 2
        txtImpIni.Text = ""
        txtImpFin.Text = ""

        Limite_Fechas()

        ' strFac selects which stored procedure Localizar_Factura runs, and intFac carries the
        ' result back. A failed lookup yields 0.
        strFac = strFacMin

        Localizar_Factura()

        intFacMin = intFac
        txtFacIni.Text = intFacMin.ToString

        strFac = strFacMax

        Localizar_Factura()

        intFacMax = intFac
        txtFacFin.Text = intFacMax.ToString
    End Sub


    ''' <summary>
    ''' Zeroes decTot from 1 to intMax before each calculation.
    ''' </summary>
    Private Sub Inicializa_tot()
        For intI = 1 To intMax
            decTot(intI) = 0
        Next intI
    End Sub

    ''' <summary>
    ''' Writes into the rows of datCdx through the view but walks only the rows the view currently
    ''' shows; right after Exhibe_grid the new DefaultView has no filter. Running it twice on the
    ''' same table would add the discount twice, which is why the callers check datAnt. For example,
    ''' Neto 100.00 with Descuento 15.00 becomes 115.00.
    ''' </summary>
    Private Sub Suma_Descuento()
        For intI = 0 To davCdx.Count - 1
            Try
                davCdx(intI).Item("Neto") = davCdx(intI).Item("Neto") + davCdx(intI).Item("Descuento")
            Catch ex As Exception
            End Try
        Next intI
    End Sub

    ''' <summary>
    ''' Runs strFac as a scalar query and stores the result in intFac. Any error, including a null
    ''' result that cannot convert to Integer, leaves intFac at 0.
    ''' </summary>
    Private Sub Localizar_Factura()

        Try

            cnnBDRFCfac.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfac.Open()

            cmdFac = New SqlCommand(strFac, cnnBDRFCfac)
            intFac = cmdFac.ExecuteScalar

        Catch ex As Exception
            intFac = 0

        Finally
            cmdFac.Dispose()
            cnnBDRFCfac.Close()
            cnnBDRFCfac.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Turns a value into a quoted literal for the filter expressions. Blank or whitespace-only
    ''' input gives the bare word NULL; otherwise quotes are doubled and the trimmed text is
    ''' wrapped, so ' O'Hara ' becomes 'O''Hara'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"
        End If
    End Function

    ''' <summary>
    ''' Limits both date pickers to the range from the earliest RfcCardex_Fecha to today, with the
    ''' start picker on the earliest date and the end picker on today. A query that fails or returns
    ''' null falls back to today, and any other error is swallowed.
    ''' </summary>
    Private Sub Limite_Fechas()

        Try

            cnnBDRFCFec.ConnectionString = modstrcnnBDRFC
            cnnBDRFCFec.Open()

            strRfc = "SELECT MIN(RfcCardex_Fecha) FROM RfcCardex"
            cmdRfc = New SqlCommand(strRfc, cnnBDRFCFec)

            Try
                datFecha1 = cmdRfc.ExecuteScalar
            Catch ex As Exception
                datFecha1 = Today
            End Try

            strRfc = "SELECT MAX(RfcCardex_Fecha) FROM RfcCardex"

            cmdRfc = New SqlCommand(strRfc, cnnBDRFCFec)

            Try
                datFecha2 = cmdRfc.ExecuteScalar

            Catch ex As Exception
                datFecha2 = Today

            Finally
                dtpFechaFin.Text = datFecha2.ToShortDateString

            End Try

            ' The upper limit is today, not the latest cardex date read above.
            datFecha2 = Today
            dtpFechaIni.MinDate = datFecha1
            dtpFechaIni.MaxDate = datFecha2

            dtpFechaFin.MinDate = datFecha1
            dtpFechaFin.MaxDate = datFecha2

            dtpFechaIni.Text = datFecha1.ToShortDateString
            dtpFechaFin.Text = datFecha2.ToShortDateString

        Catch ex As Exception

        Finally
            If cmdRfc IsNot Nothing Then cmdRfc.Dispose()
            cnnBDRFCFec.Close()
            cnnBDRFCFec.Dispose()

        End Try
    End Sub

    Private Sub Carga_Combo()


        With cmbForPag
            .Items.Add("   Todos")
            .Items.Add("01 Efectivo")
            .Items.Add("02 Cheque nominativo")
            .Items.Add("03 Transferencia electrónica de fondos")
            .Items.Add("04 Tarjeta de crédito")
            .Items.Add("05 Monedero electrónico")
            .Items.Add("06 Dinero electrónico")
            .Items.Add("08 Vales de despensa")
            .Items.Add("12 Dación en pago")
            .Items.Add("13 Pago por subrogación")
            .Items.Add("14 Pago por consignación")
            .Items.Add("15 Condonación")
            .Items.Add("17 Compensación")
            .Items.Add("23 Novación")
            .Items.Add("24 Confusión")
            .Items.Add("25 Remisión de deuda")
            .Items.Add("26 Prescripción o caducidad")
            .Items.Add("27 A satisfacción del acreedor")
            .Items.Add("28 Tarjeta de débito")
            .Items.Add("29 Tarjeta de servicios")
            .Items.Add("30 Aplicacion de anticipos")
            .Items.Add("99 Por Definir")
            .Visible = True
        End With
    End Sub

    Private Sub cmbForPag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbForPag.SelectedIndexChanged
        If bLoad = True Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub cmbCc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCc.SelectedIndexChanged
        If bLoad = True Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub txtLoc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bLoad = True Then Exit Sub
        Procesa_grid()
    End Sub

    ''' <summary>
    ''' Lets the user pick a folder of invoice XML, loads the active invoices and the folder's file
    ''' names on the UI thread, then starts BGWFacturas to process them. Returns at once if a run is
    ''' still in progress or the dialog is cancelled.
    ''' </summary>
    Public Sub ReadXmlFromFolder()

        If BGWFacturas.IsBusy Then Exit Sub

        ' Defining Common Variables
        Dim folder As String = Mid(CurDir, 1, 2) & "\SierraDocs\FE\Ventas\Cfd\" & DateTime.Now.Year.ToString

        ' The default start folder is SierraDocs\FE\Ventas\Cfd under the current drive, ending in
        ' the current year's number. The drive root is used when that folder does not exist.
        If Not Directory.Exists(folder) Then
            folder = Mid(CurDir, 1, 2) & "\"
        End If

        ' Creating an object for Folder Browser Dialog
        Dim browser As New FolderBrowserDialog()
        browser.RootFolder = Environment.SpecialFolder.MyComputer
        browser.SelectedPath = folder
        browser.ShowNewFolderButton = False
        browser.Description = "Xml"

        If browser.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            pathXml = browser.SelectedPath

            dtFact = New DataTable()
            ' Only invoices with status 1 are matched. DISTINCT drops repeated rows, and the
            ' ordering fixes the sequence in which the worker visits them.
            Dim query As String =
                "SELECT DISTINCT " &
                "  RTRIM( LTRIM( RfcFacturas.RfcFacturas_FeSer ) ) AS Serie, " &
                "  RfcFacturas.RfcFacturas_Factura AS Factura, " &
                "  RTRIM( LTRIM( RfcFacturas.RfcFacturas_Rfc ) ) AS Rfc, " &
                "  RTRIM( LTRIM( RfcFacturas.RfcFacturas_Uuid ) ) AS Uuid, " &
                "  RfcFacturas.RfcFacturas_Fecha AS Fecha " &
                " FROM " &
                "  RfcFacturas WHERE " &
                "  RfcFacturas_StatusFac = 1 " &
                " ORDER BY " &
                "  Factura ASC, Serie ASC "

            Using cn As New SqlConnection(modstrcnnBDRFC)
                Using cmd As New SqlCommand(query, cn)
                    cmd.CommandType = CommandType.Text
                    Using da As New SqlDataAdapter(cmd)

                        da.Fill(dtFact)

                    End Using
                End Using
            End Using

            ' Only file names are kept, not full paths; LeeImpuestosDeXml joins them back to the
            ' folder.
            Dim files As String() = Directory.GetFiles(pathXml, "*.xml")

            fileFolios = New List(Of String)()
            For Each filePath As String In files
                Dim fileName As String = Path.GetFileName(filePath)
                Dim fileFolio As String = fileName
                fileFolios.Add(fileFolio)
            Next

            ToolStripProgressBar1.Minimum = 0
            ' The bar counts invoices, and the worker reports a running count rather than a
            ' percentage, so the maximum is the row count.
            ToolStripProgressBar1.Maximum = dtFact.Rows.Count

            frmCalculando.Show("Calculando 0")

            If BGWFacturas.IsBusy <> True Then
                BGWFacturas.WorkerReportsProgress() = True
                BGWFacturas.RunWorkerAsync()
            End If

        End If

    End Sub

    ''' <summary>
    ''' For each active invoice, builds a key from the serie and the number padded with zeros to
    ''' modintDigFac digits, then finds the first file name containing that key. It hands that file
    ''' and the invoice UUID to ModuleMetForPago.GrabarUsoCfdiMetForPago, counts each success, and
    ''' lists the rest.
    ''' </summary>
    Public Sub LeeImpuestosDeXml(path As String)

        lstXmlNotFound = New List(Of String)()

        countXmlReg = 0

        ' Leer metodo y formas de pago
        Dim dt_ As DataTable = ModuleMetForPago.FPagoDataTable()
        ' idxFormaPago is rebuilt only when the payment form table has rows; otherwise its earlier
        ' value stays.
        If dt_.Rows.Count > 0 Then
            idxFormaPago = BuildIndex(dt_, 1)
        End If

        Dim serieFac As String
        Dim fact As Integer
        Dim fechaFac As Date
        Dim rfcFac As String
        Dim uuidFac As String
        Dim fileXml As String

        ' An exception inside this loop ends the run, and RunWorkerCompleted reports it through
        ' e.Error.
        For Each row As DataRow In dtFact.Rows
            serieFac = row("Serie")
            fact = row("Factura")
            rfcFac = row("Rfc")
            uuidFac = row("Uuid")
            fechaFac = row("Fecha")
            ' With serie A, invoice 123 and modintDigFac 6, the key is A000123, so A000123.xml
            ' matches. When no name contains the key, Find returns Nothing, the path ends in a
            ' backslash, File.Exists is False, and the key is listed as missing.
            fileXml = fileFolios.Find(Function(f) f.Contains(serieFac & fact.ToString.PadLeft(modintDigFac, "0")))

            If File.Exists(path & "\" & fileXml) Then
                If ModuleMetForPago.GrabarUsoCfdiMetForPago(path & "\" & fileXml, uuidFac) Then
                    countXmlReg += 1
                Else
                    lstXmlNotFound.Add(serieFac & fact.ToString.PadLeft(modintDigFac, "0"))
                End If

                ' Progress is reported only for invoices whose file exists, and the value passed
                ' is the success count.
                BGWFacturas.ReportProgress(countXmlReg)

            Else
                lstXmlNotFound.Add(serieFac & fact.ToString.PadLeft(modintDigFac, "0"))

            End If

        Next

    End Sub

    ''' <summary>
    ''' Runs on the worker thread, so it must not touch controls. The folder comes from pathXml,
    ''' which is set before RunWorkerAsync.
    ''' </summary>
    Private Sub BGWFacturas_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGWFacturas.DoWork

        LeeImpuestosDeXml(pathXml)

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. ProgressPercentage carries the success count, which never exceeds the
    ''' row count used as the bar's maximum.
    ''' </summary>
    Private Sub BGWFacturas_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWFacturas.ProgressChanged

        ToolStripProgressBar1.Value = e.ProgressPercentage

        frmCalculando.Show("Calculando " & e.ProgressPercentage & " de " & dtFact.Rows.Count)

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the worker ends, whether normally or by exception. It reports
    ''' the count and the missing invoices before reloading the grid.
    ''' </summary>
    Private Sub BGWFacturas_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWFacturas.RunWorkerCompleted

        ToolStripProgressBar1.Value = dtFact.Rows.Count

        If e.Error IsNot Nothing Then
            MsgBox("El proceso terminó antes de revisar todas las facturas: " & e.Error.Message)
        End If

        MsgBox("Se registraron " & countXmlReg & " documentos de facturas.")

        If lstXmlNotFound.Count > 0 Then
            ' Concatenate all strings in list.
            Dim fil As String = String.Join(", ", lstXmlNotFound.ToArray())
            MsgBox("No se encontraron los archivos xml de las siguientes facturas: " & vbNewLine & vbNewLine & fil)
        End If

        ' Exhibe_grid replaces datCdx only when the load succeeds. Comparing with the previous
        ' table avoids adding the discount a second time to rows that already include it.
        Dim datAnt As DataTable = datCdx
        Exhibe_grid()
        If datCdx IsNot datAnt Then Suma_Descuento()
        Procesa_grid()

        frmCalculando.Hide()

    End Sub

    Private Function Eliminar_CaracteresNombre(ByVal name As String)

        Try
            name = Replace(name, ".", " ")
            name = Replace(name, "-", " ")
            name = Replace(name, ",", " ")
            name = Replace(name, "'", " ")
            name = Replace(name, "\", " ")
            name = Replace(name, "/", " ")
            name = Replace(name, ":", " ")
            name = Replace(name, "*", " ")
            name = Replace(name, "?", " ")
            name = Replace(name, "<", " ")
            name = Replace(name, ">", " ")
            name = Replace(name, "|", " ")
            name = Replace(name, Chr(34), " ")
            name = Replace(name, "    ", " ")
            name = Replace(name, "   ", " ")
            name = Replace(name, "  ", " ")

        Catch ex As Exception
        End Try

        Return name
    End Function

    Private Sub cmbLoc_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        If bLoad = True Then Exit Sub
        Procesa_grid()
    End Sub

    ''' <summary>
    ''' Handles txtLoc changes, refiltering by Loc once loading is over.
    ''' </summary>
    Private Sub txtLoc_TextChanged_1(sender As Object, e As System.EventArgs) Handles txtLoc.TextChanged
        If bLoad = True Then Exit Sub
        Procesa_grid()
    End Sub

    ''' <summary>
    ''' Opens the events dialog. A chosen value in mEve goes into txtLoc, whose change handler
    ''' refilters by Loc.
    ''' </summary>
    Private Sub ConsultarEventosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarEventosToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor

        Dim frm As New frmRfc_ConsultarEventos
        frm.ShowDialog()
        frm.Dispose()

        If mEve = "" Then
            txtLoc.Focus()
        Else
            txtLoc.Text = mEve
            strLocEveX = mEve
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ClientesToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles ClientesToolStripButton.Click
        Proceso_consultaClientes()
    End Sub

    ''' <summary>
    ''' Resets all filters to their defaults and refilters. Each reset value also refilters on its
    ''' own through its change handler.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles NuevoToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Inicializar_campos()
        Procesa_grid()
        Cursor.Current = Cursors.Default
        txtRfc.Focus()
    End Sub

    ''' <summary>
    ''' Sums the filtered rows into the module totals, builds the report title and zeroes cancelled
    ''' rows. It then opens frmRfc_ImpReportes with the current view and logs the action through
    ''' Registra_seguridad. Afterwards it resets the filters and reloads from the database, because
    ''' the zeroing wrote into datCdx.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles ImprimirToolStripButton.Click

        mMsg = ""

        Try
            ' Each sum is guarded separately, so a sum over no rows (DBNull) sets only that total
            ' to 0.
            mdecSubFac = datCdx.Compute("SUM(Neto)", strFiltro)
        Catch ex As Exception
            mdecSubFac = 0
        End Try

        Try
            mdecIvaFac = datCdx.Compute("SUM(Iva8)", strFiltro)
        Catch ex As Exception
            mdecIvaFac = 0
        End Try

        Try
            mdecIepsFac = datCdx.Compute("SUM(Ieps8)", strFiltro)
        Catch ex As Exception
            mdecIepsFac = 0
        End Try

        Try
            mintFac = datCdx.Compute("COUNT(Total)", strFiltro)
        Catch ex As Exception
            mintFac = 0
        End Try

        Try
            If cmbCc.SelectedIndex = 2 Then
                mMsg = "Facturas detalle " & " " & cmbStaFac.SelectedItem & "   Del " & dtpFechaIni.Value.Date.ToShortDateString & " al " & dtpFechaFin.Value.Date.ToShortDateString
            Else
                mMsg = "Facturas detalle " & " " & cmbStaFac.SelectedItem & "  " & cmbCc.SelectedItem & "   Del " & dtpFechaIni.Value.Date.ToShortDateString & " al " & dtpFechaFin.Value.Date.ToShortDateString

            End If

            If cmbForPag.SelectedIndex <> 0 Then
                mMsg = mMsg & " - " & cmbForPag.SelectedItem
            End If

            ' The rows are copied into an array first because zeroing Total can push a row out of
            ' the filter (Total above the lower bound), which would shift the view's indexes
            ' during the loop.
            Dim drvRep(davCdx.Count - 1) As DataRowView
            davCdx.CopyTo(drvRep, 0)
            For Each drv As DataRowView In drvRep
                If drv.Item("Rfc") = "CANCELADA" Then
                    Try
                        drv.Item("Nombre") = "CANCELADA"
                        drv.Item("Neto") = 0
                        drv.Item("Iva8") = 0
                        drv.Item("Ieps8") = 0
                        drv.Item("Total") = 0
                        drv.Item("Descuento") = 0
                    Catch ex As Exception
                    End Try
                End If

            Next drv

            ' The report form reads the view and the report number from these module variables.
            modDataView = davCdx
            modRep = 29

            Dim frm As New frmRfc_ImpReportes
            frm.ShowDialog()
            frm.Dispose()

            strTipo = "R"
            strActividad = "Reporte: Facturas Resumen por UUID"
            Registra_seguridad()

        Catch ex As Exception

        End Try

        ' The zeroed amounts live in datCdx, so a fresh load is needed. The discount is re-added
        ' only when the load produced a new table.
        Inicializar_campos()
        Dim datAnt As DataTable = datCdx
        Exhibe_grid()
        If datCdx IsNot datAnt Then Suma_Descuento()
        Procesa_grid()

    End Sub

    ''' <summary>
    ''' Passes the current filtered view to GenCsv under the name FacturasResumenUUID.
    ''' </summary>
    Private Sub CrearToolStripButton1_Click(sender As Object, e As EventArgs) Handles CrearToolStripButton1.Click

        GenCsv("FacturasResumenUUID", davCdx)

    End Sub

    Private Sub CargarToolStripButton1_Click(sender As Object, e As EventArgs) Handles CargarToolStripButton1.Click

        ReadXmlFromFolder()

    End Sub

    ''' <summary>
    ''' The void checkbox switches between the two Total conditions in Ejecuta_Proceso. The filter
    ''' is cleared first and then rebuilt by Procesa_grid.
    ''' </summary>
    Private Sub chkVoid_CheckedChanged(sender As Object, e As EventArgs) Handles chkVoid.CheckedChanged

        davCdx.RowFilter = ""
        Procesa_grid()

    End Sub

End Class
