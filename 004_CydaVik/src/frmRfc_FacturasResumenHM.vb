''' <summary>
''' Shows a summary grid of invoice data for a date range, loaded through a stored procedure, and
''' narrows it in memory by RFC, city code and amount range. Exhibe_grid queries the database for
''' the chosen dates and keeps the resulting table and its default view in fields. Procesa_grid then
''' has Ejecuta_Proceso build a RowFilter string from the text boxes and recompute the totals shown
''' in the labels, with no new query. The date pickers reload only after bolFecha is set by the
''' first successful load, so start-up can set their limits without querying each time. The filter
''' and date bounds are copied to shared module variables, and printing hands the filtered view to a
''' report form.
''' </summary>
Public Class frmRfc_FacturasResumenHM
    Inherits System.Windows.Forms.Form

    'Variables para acceso al RFCBD por medio de código
    Dim cnnBDRFC As New SqlClient.SqlConnection()
    Dim dapCdx As New SqlClient.SqlDataAdapter()
    Dim dasCdx As New DataSet()
    Dim cmdCdx As New SqlClient.SqlCommand()
    Dim strCdx As String
    Dim davCdx As New DataView()
    Dim datCdx As New DataTable()

    'Variables para acceso al RFCBD - para traer nada mas los campos rfc y fecha
    Dim cnnBDRFCFec As New SqlClient.SqlConnection()
    Dim cmdRfc As New SqlClient.SqlCommand()
    Dim strRfc As String
    Dim datFecha1, datFecha2 As Date
    Dim cmdFec As New SqlClient.SqlCommand()
    Dim strFiltro As String

    'Variables para el procesamiento del grid
    Dim intI, intJ As Integer
    Dim intRenglon As Integer = -1
    Dim intCol As Integer = -1
    Dim intColAnt As Integer = -1
    Private strColSort As String
    Dim decTot(10) As Decimal
    Dim intMax As Integer = 10
    Private strFilRfc, strFilTotal, strFilCiudad, strImpIni, strImpFin As String
    Private strFechaIni, strFechaFin, strFechas As String
    Dim bolFecha As Boolean = False
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region
    Private Sub frmRfc_FacturasResumenHM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            PicLogo.Image = Image.FromFile(modPathImag & "\sierra1x.png")
        Catch ex As Exception
        End Try
        ' Shared filter and sort are cleared so other forms don't see values left from an earlier
        ' use.
        modStrFiltro = ""
        modStrSort = ""
        Tool_tips()
        ' Order matters: Inicializar_campos sets the picker limits and values from the database
        ' before Exhibe_grid reads them, and Procesa_grid then applies the empty filters and fills
        ' the total labels.
        Inicializar_campos()
        Exhibe_grid()
        Procesa_grid()
        '-----------------------------------------------------------------------
        'Rutina general para el "resize" del Form del catalogo
        Dim cResizeForm As New claseResizeForm
        cResizeForm.ResizeForm(Me, mWidht, mHeight)
        ' The grid is handed over through the shared mGrd field before ResizeGrid is called.
        mGrd = grdCdx
        cResizeForm.ResizeGrid()
        CenterToScreen()
        'Pone imagen del logo
        Dim objLogoSierra As New claseLogoSierra
        objLogoSierra.clase_ExhibeLogo()
        'Pone imagen en el "PictureBox"
        Try
            PicLogo.Image = objLogoSierra.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Icon = objLogoSierra.clase_icon
        Catch ex As Exception
        End Try
        'focus inicial
        txtRfc.Focus()
    End Sub

    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        grdCdx.DoubleClick, _
        grdCdx.Click
        ' CurrentRowIndex is -1 when the grid has no current row, so the whole-row highlight is
        ' only done when there is a row to select.
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub

    Private Sub txtRfc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRfc.TextChanged
        ' Each keystroke re-filters the cached table without going back to the database; the other
        ' filter boxes behave the same way.
        Procesa_grid()
    End Sub

    Private Sub txtCiudad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCiudad.TextChanged
        Procesa_grid()
    End Sub

    Private Sub txtImpIni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtImpIni.TextChanged
        Procesa_grid()
    End Sub

    Private Sub txtImpFin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtImpFin.TextChanged
        Procesa_grid()
    End Sub

    Private Sub dtpFechaIni_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFechaIni.ValueChanged
        ' bolFecha stays False until the first load succeeds, so the value changes made by
        ' Limite_Fechas during start-up don't run a query each.
        If bolFecha = True Then
            Exhibe_grid()
            Procesa_grid()
        End If
    End Sub

    Private Sub dtpFechaFin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFechaFin.ValueChanged
        If bolFecha = True Then
            Exhibe_grid()
            Procesa_grid()
        End If
    End Sub

    Private Sub cmnuClientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuClientes.Click
        Proceso_consultaClientes()
        txtCiudad.Focus()
    End Sub

    Private Sub cmnuCiudades_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCiudades.Click
        Proceso_consultaCiudades()
        txtImpIni.Focus()
    End Sub
    ''' <summary>
    ''' The catalog is shown modally and returns its choice through modClaveRfc; an empty key means
    ''' nothing was chosen and the RFC box keeps the focus.
    ''' </summary>
    Private Sub Proceso_consultaClientes()
        Dim frmRfc_CatClientes As frmRfc_CatalogoClientes
        frmRfc_CatClientes = New frmRfc_CatalogoClientes()
        frmRfc_CatClientes.ShowDialog()
        frmRfc_CatClientes.Dispose()
        If modClaveRfc = "" Then
            Me.txtRfc.Focus()
        Else
            ' Setting Text also fires txtRfc_TextChanged, so the grid is filtered by that handler
            ' and again by the explicit call below.
            Me.txtRfc.Text = modClaveRfc
            Procesa_grid()
        End If

    End Sub

    Private Sub Proceso_consultaCiudades()
        Dim frmRfc_CatCiudades As frmRfc_CatalogoCiudades
        frmRfc_CatCiudades = New frmRfc_CatalogoCiudades()
        frmRfc_CatCiudades.ShowDialog()
        frmRfc_CatCiudades.Dispose()
        If modClaveCiudad = "" Then
            Me.txtCiudad.Focus()
        Else
            Me.txtCiudad.Text = modClaveCiudad
            Procesa_grid()
        End If

    End Sub

    Private Sub Procesa_grid()
        ' The grid is unbound while the filter changes and rebound afterwards, then the first
        ' visible row is selected if any remain.
        grdCdx.DataSource = Nothing
        Ejecuta_Proceso()
        grdCdx.DataSource = davCdx
        If davCdx.Count > 0 Then
            Me.grdCdx.Select(0)
        End If
    End Sub
    Private Sub Ejecuta_Proceso()
        ' Quotes are doubled for the filter literal and the text is wrapped in * wildcards, so
        ' typing ABC gives (aRfc LIKE '*ABC*') and matches it anywhere in the field.
        strFilRfc = "(aRfc LIKE '*" & EscapaLike(Replace(txtRfc.Text, "'", "''")) & "*')"
        strFilCiudad = "(aCveCiudad LIKE '*" & EscapaLike(Replace(txtCiudad.Text, "'", "''")) & "*')"
        Dim decImp As Decimal
        ' An empty or non-numeric lower bound becomes 0 and an empty or non-numeric upper bound
        ' becomes twelve nines, so a missing bound doesn't restrict; decImp only receives the
        ' parse.
        If Len(txtImpIni.Text) = 0 OrElse Not Decimal.TryParse(txtImpIni.Text, decImp) Then
            strImpIni = "0"
        Else
            strImpIni = txtImpIni.Text
        End If
        If Len(txtImpFin.Text) = 0 OrElse Not Decimal.TryParse(txtImpFin.Text, decImp) Then
            strImpFin = StrDup(12, "9")
        Else
            strImpFin = txtImpFin.Text
        End If
        ' The lower bound is tested against the subtotal and the upper against the total; with
        ' both boxes empty this gives (aSubtotal >= '0' AND aTotal <= '999999999999').
        strFilTotal = "(aSubtotal >= " & PreparaStr(strImpIni) & " AND aTotal <= " & PreparaStr(strImpFin) & ")"
        ' The RFC and city clauses are added only when their boxes hold text, while the amount
        ' clause is always present.
        If Len(txtRfc.Text) = "0" Then
            If Len(txtCiudad.Text) = "0" Then
                strFiltro = strFilTotal
            Else
                strFiltro = strFilCiudad & " AND " & strFilTotal
            End If
        Else
            If Len(txtCiudad.Text) = "0" Then
                strFiltro = strFilRfc & " AND " & strFilTotal
            Else
                strFiltro = strFilRfc & " AND " & strFilCiudad & "AND " & strFilTotal
            End If
        End If
        davCdx.RowFilter = strFiltro
        ' The same filter is published for other forms through modStrFiltro.
        modStrFiltro = strFiltro
        Inicializa_Totales()
        Calcula_totales()
        Exhibe_Totales()
    End Sub

    ''' <summary>
    ''' Sums each amount column over the rows matching strFiltro, so the totals agree with the rows
    ''' the view shows; intJ keeps the visible row count.
    ''' </summary>
    Private Sub Calcula_totales()

        Inicializa_tot()
        intJ = Val(davCdx.Count.ToString())
        ' An empty table skips the sums and leaves every total at zero.
        If datCdx.Rows.Count = 0 Then
        Else
            ' If a Compute call fails, the totals computed before it keep their values and the
            ' rest stay at zero.
            Try
                decTot(1) = CDec(datCdx.Compute("SUM(aSubtotal)", strFiltro))
                decTot(2) = CDec(datCdx.Compute("SUM(aIva)", strFiltro))
                decTot(3) = CDec(datCdx.Compute("SUM(aTotal)", strFiltro))
                decTot(4) = CDec(datCdx.Compute("SUM(aPropina)", strFiltro))
                decTot(5) = CDec(datCdx.Compute("SUM(aFacs)", strFiltro))
                decTot(6) = CDec(datCdx.Compute("SUM(aRetIsr)", strFiltro))
                decTot(7) = CDec(datCdx.Compute("SUM(aRetIva)", strFiltro))
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Totals by index: 1 subtotal, 2 IVA, 3 total, 5 invoice count, 6 and 7 the retained ISR and
    ''' IVA.
    ''' </summary>
    Private Sub Exhibe_Totales()
        lblRegistros.Text = Format(intJ, "###0").ToString()
        lblSubtotal.Text = Format(decTot(1), "#,##0.00").ToString()
        lblIva.Text = Format(decTot(2), "#,##0.00").ToString()
        lblTotal.Text = Format(decTot(3), "#,##0.00").ToString()
        lblIsrRet.Text = Format(decTot(6), "#,##0.00").ToString()
        lblIvaRet.Text = Format(decTot(7), "#,##0.00").ToString()
        lblFacturas.Text = Format(decTot(5), "###0").ToString()
    End Sub

    Private Sub Inicializa_Totales()
        lblRegistros.Text = ""
        lblSubtotal.Text = ""
        lblIva.Text = ""
        lblTotal.Text = ""
        lblIsrRet.Text = ""
        lblIvaRet.Text = ""
        lblFacturas.Text = ""
    End Sub

    Private Sub Tool_tips()
    End Sub

    ''' <summary>
    ''' Runs sp_RfcFacturasResumen for the picker range and replaces the cached table and view that
    ''' all later filtering and totals use.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            ' The dates are year, month and day; the end date carries the last second of the day,
            ' so the procedure's <= takes in the whole final day.
            strFechaIni = Format(CDate(dtpFechaIni.Text), "yyyyMMdd").ToString()
            strFechaFin = Format(CDate(dtpFechaFin.Text), "yyyyMMdd 23:59:59").ToString()
            modFechaIni = strFechaIni
            modFechaFin = strFechaFin
            ' The command text is the procedure name followed by the two quoted dates, the start
            ' as yyyyMMdd and the end as yyyyMMdd 23:59:59.
            strCdx = "sp_RfcFacturasResumen " & PreparaStr(strFechaIni) & "," & PreparaStr(strFechaFin)
            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDRFC)
            dasCdx = New DataSet()
            dapCdx.Fill(dasCdx, "tblGrid")
            ' datCdx is the table Calcula_totales sums, and its default view below is the one the
            ' grid shows and Ejecuta_Proceso filters.
            datCdx = dasCdx.Tables.Item("tblGrid")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView()
                davCdx = dasCdx.Tables.Item("tblGrid").DefaultView()
                grdCdx.DataSource = davCdx
                If davCdx.Count > 0 Then
                    Me.grdCdx.Select(0)
                End If
            End If
            ' Set only after a successful load, which enables reloads from the date pickers.
            bolFecha = True
        Catch ex As Exception

            ' On failure the message is shown and the previous table and view stay in the fields.
            MessageBox.Show(ex.Message.ToString())
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    Private Sub Inicializar_campos()
        txtRfc.Text = ""
        txtCiudad.Text = ""
        Limite_Fechas()
        txtImpIni.Text = ""
        txtImpFin.Text = ""
    End Sub

    Private Sub Inicializa_tot()
        ' Index 0 is not used; entries 1 to intMax are reset before each new set of sums.
        For intI = 1 To intMax
            decTot(intI) = 0
        Next
    End Sub
    ''' <summary>
    ''' Blank input gives the literal NULL; otherwise quotes are doubled and the trimmed value is
    ''' quoted, so O'Neil becomes 'O''Neil'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim() = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim() & "'"
        End If
    End Function

    ''' <summary>
    ''' Reads the earliest and latest RfcCardex dates and limits both pickers to that range,
    ''' starting them at its two ends.
    ''' </summary>
    Private Sub Limite_Fechas()
        Try
            cnnBDRFCFec.ConnectionString = modstrcnnBDRFC
            cnnBDRFCFec.Open()
            strRfc = "SELECT MIN(RfcCardex_Fecha) FROM RfcCardex"
            cmdRfc = New SqlClient.SqlCommand(strRfc, cnnBDRFCFec)
            Try
                ' When the query fails or returns no date, the conversion throws and today's date
                ' is used instead.
                datFecha1 = CDate(cmdRfc.ExecuteScalar())
            Catch ex As Exception
                datFecha1 = Today()
            End Try
            strRfc = "SELECT MAX(RfcCardex_Fecha) FROM RfcCardex"
            cmdRfc = New SqlClient.SqlCommand(strRfc, cnnBDRFCFec)
            Try
                datFecha2 = CDate(cmdRfc.ExecuteScalar())
            Catch ex As Exception
                datFecha2 = Today()
            Finally
                ' The end picker's text is set in Finally, before the limits below are applied.
                dtpFechaFin.Text = datFecha2.ToShortDateString()
            End Try
            dtpFechaIni.MinDate = datFecha1
            dtpFechaIni.MaxDate = datFecha2
            dtpFechaFin.MinDate = datFecha1
            dtpFechaFin.MaxDate = datFecha2
            dtpFechaIni.Text = datFecha1.ToShortDateString()
            dtpFechaFin.Text = datFecha2.ToShortDateString()
        Catch ex As Exception
        Finally
            cmdRfc.Dispose()
            cnnBDRFCFec.Close()
            cnnBDRFCFec.Dispose()
        End Try

    End Sub

    Private Sub ClientesToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientesToolStripButton.Click
        Proceso_consultaClientes()
        txtCiudad.Focus()
    End Sub

    Private Sub CiudadesToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CiudadesToolStripButton1.Click
        Proceso_consultaCiudades()
        txtImpIni.Focus()
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Inicializar_campos()
        ' Because bolFecha is already True here, the picker changes made by Limite_Fechas also
        ' reload through the ValueChanged handlers before this explicit reload.
        Exhibe_grid()
        Procesa_grid()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        txtRfc.Focus()
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Try
            ' The report form receives the filtered view and the report number through shared
            ' module fields.
            modDataView = davCdx
            modRep = 9
            Dim frmConsul As frmRfc_ImpReportes
            frmConsul = New frmRfc_ImpReportes()
            frmConsul.ShowDialog()
            frmConsul.Dispose()

            ' After the report closes, the action is recorded through Registra_seguridad using
            ' strTipo and strActividad.
            strTipo = "R"
            strActividad = "Reporte: Facturas resumen"
            Registra_seguridad()
        Catch ex As Exception
            ' The error text comes from the Err object with its number and description.
            MessageBox.Show("Error al imprimir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
