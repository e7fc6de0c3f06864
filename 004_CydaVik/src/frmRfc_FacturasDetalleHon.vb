''' <summary>
''' A lookup form that loads every invoice row from vwRfcFacturas into memory once, then narrows the
''' grid with a DataView row filter built from the RFC, city, invoice range, date range, amount
''' range and status controls. On load, Inicializar_campos sets defaults, date limits and the
''' invoice range, Exhibe_grid runs the query, and Procesa_grid applies the filter. Every filter
''' control's change event rebuilds the filter and recalculates the totals labels. modStrFiltro
''' keeps the last filter that was applied successfully and is restored if a new one is rejected.
''' Double-clicking a row stores its invoice number in modStrFactura and closes the form.
''' </summary>
Public Class frmRfc_FacturasDetalleHon
    Inherits System.Windows.Forms.Form

    Dim cnnBDRFC As New SqlClient.SqlConnection
    Dim cnnBDRFCfac As New SqlClient.SqlConnection
    Dim dapCdx As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Replaced by a new DataSet in Exhibe_grid; its "tblGrid" table becomes datCdx and its default
    ''' view becomes davCdx.
    ''' </summary>
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlClient.SqlCommand
    Dim strCdx As String
    ''' <summary>
    ''' The filtered view bound to the grid; row positions in the grid index into this view, and the
    ''' print button hands it to the report form.
    ''' </summary>
    Dim davCdx As New DataView
    ''' <summary>
    ''' Unfiltered table used by Compute, with the same filter string, so the totals match the
    ''' visible rows.
    ''' </summary>
    Dim datCdx As New DataTable

    Dim cnnBDRFCFec As New SqlClient.SqlConnection
    Dim cmdRfc As SqlClient.SqlCommand
    Dim strRfc As String
    Dim datFecha1 As Date       'Para calculo del limite inferior del selector de fechas
    Dim datFecha2 As Date       'Para calculo del limite superior del selector de fechas

    Dim strFiltro As String
    Dim intI As Integer
    Dim intJ As Integer
    Dim intRenglon As Integer = -1
    Dim intCol As Integer = -1
    Dim intColAnt As Integer = -1
    Dim strColSort As String
    ''' <summary>
    ''' Slots 1 to 6 hold column sums from Calcula_totales; Inicializa_tot clears slots 1 to intMax
    ''' before each calculation.
    ''' </summary>
    Dim decTot(10) As Decimal
    Dim intMax As Integer = 10
    Dim ctrStrTot(10) As String

    Dim strFilFecha As String
    Dim strFilFactura As String
    Dim strFilRfc As String
    Dim strFilTotal As String
    Dim strFilCiudad As String
    Dim strFilStatus As String

    Dim strImpIni As String 'Importe inicial
    Dim strImpFin As String 'Importe final
    Dim strFacIni As String 'Factura inicial
    Dim strFacFin As String 'Factura final
    Dim strFecha1 As String 'Fecha inicial
    Dim strFecha2 As String 'Fecha final

    ''' <summary>
    ''' Stored procedure calls that return the lowest and highest invoice numbers;
    ''' Inicializar_campos copies one into strFac before each Localizar_Factura call.
    ''' </summary>
    Dim strFacMin As String = "EXEC dbo.sp_Min_Facturas"
    Dim strFacMax As String = "EXEC dbo.sp_Max_Facturas"

    Dim cmdFac As New SqlClient.SqlCommand
    Dim strFac As String
    Dim intFacMin As Integer    'Factura minima
    Dim intFacMax As Integer    'Factura maxima
    Dim intFac As Integer       'Factura

    Private Sub frmRfc_FacturasDetalleHon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A missing image file is ignored here, and the logo is replaced again further down.
            PicLogo.Image = Image.FromFile(modPathImag + "\sierra1x.png")
        Catch ex As Exception
        End Try

        ' Clears the shared filter fallback, sort and result; modStrFactura stays empty unless a
        ' row is double-clicked.
        modStrFiltro = ""
        modStrSort = ""
        modStrFactura = ""

        '---------------------------
        'Inicializar tool tips del formulario
        Tool_tips()

        'Inicializar los campos del formulario
        Inicializar_campos()

        'Exhibir grid
        Exhibe_grid()

        'Para depositar en el grid del formulario
        Procesa_grid()

        'Ajustar grid y forma a la resolucion
        Dim xform As New claseResizeForm

        ' mGrd is set to this grid just before ResizeGrid, which takes no argument.
        xform.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdCdx
        xform.ResizeGrid()

        'Centrar forma
        Me.CenterToScreen()

        'Desplegar el logo sierra
        Dim xSierra As New claseLogoSierra
        xSierra.clase_ExhibeLogo()

        Try
            PicLogo.Image = xSierra.clase_picLogo1c
        Catch ex As Exception
        End Try

        Try
            Me.Icon = xSierra.clase_icon
        Catch ex As Exception
        End Try

        '----------------------------
        'Inicialización del cursor
        txtRfc.Focus()

    End Sub

    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        ' Highlights the whole current row; -1 means no row is current.
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub

    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick
        If grdCdx.CurrentRowIndex <> -1 Then
            ' The grid shows davCdx, so CurrentRowIndex picks the row in its filtered and sorted
            ' order, not its position in the table.
            modStrFactura = davCdx.Item(grdCdx.CurrentRowIndex)("aFactura").ToString.Trim
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Each keystroke in any filter control rebuilds the full filter and the totals.
    ''' </summary>
    Private Sub txtRfc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRfc.TextChanged
        Procesa_grid()
    End Sub

    Private Sub txtCiudad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCiudad.TextChanged
        Procesa_grid()
    End Sub

    Private Sub txtFacIni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFacIni.TextChanged
        Procesa_grid()
    End Sub

    Private Sub txtFacFin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFacFin.TextChanged
        Procesa_grid()
    End Sub

    Private Sub dtpFechaIni_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFechaIni.ValueChanged
        Procesa_grid()
    End Sub

    Private Sub dtpFechaFin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFechaFin.ValueChanged
        Procesa_grid()
    End Sub

    Private Sub txtImpIni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtImpIni.TextChanged
        Procesa_grid()
    End Sub

    Private Sub txtImpFin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtImpFin.TextChanged
        Procesa_grid()
    End Sub

    Private Sub cmbStaFac_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStaFac.SelectedIndexChanged
        Procesa_grid()
    End Sub

    Private Sub cmnuClientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuClientes.Click
        Proceso_consultaClientes()
        txtCiudad.Focus()
    End Sub

    Private Sub cmnuCiudades_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCiudades.Click
        Proceso_consultaCiudades()
        txtFacIni.Focus()
    End Sub

    Private Sub Proceso_consultaClientes()

        Dim frmClientes As New frmRfc_CatalogoClientes
        frmClientes.ShowDialog()
        frmClientes.Dispose()

        ' The catalog dialog leaves its choice in modClaveRfc; an empty value means nothing was
        ' chosen.
        If modClaveRfc = "" Then
            txtRfc.Focus()
        Else
            ' Setting Text already raises TextChanged, which runs Procesa_grid before the explicit
            ' call.
            txtRfc.Text = modClaveRfc
            Procesa_grid()
        End If

    End Sub

    Private Sub Proceso_consultaCiudades()

        Dim frmCiudad As New frmRfc_CatalogoCiudades
        frmCiudad.ShowDialog()
        frmCiudad.Dispose()

        If modClaveCiudad = "" Then
            txtCiudad.Focus()
        Else
            txtCiudad.Text = modClaveCiudad
            Procesa_grid()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the filter and totals, then rebinds the grid to the view.
    ''' </summary>
    Private Sub Procesa_grid()

        Ejecuta_Proceso()
        grdCdx.DataSource = davCdx

    End Sub

    Private Sub Ejecuta_Proceso()
        ' Quotes are doubled and EscapaLike is applied, then * wildcards wrap the text for a
        ' substring match: "AB" gives (aRfc LIKE '*AB*').
        strFilRfc = "(aRfc LIKE '*" & EscapaLike(Replace(txtRfc.Text, "'", "''")) & "*')"
        strFilCiudad = "(aCveCiudad LIKE '*" & EscapaLike(Replace(txtCiudad.Text, "'", "''")) & "*')"
        ' The status filter compares with the combo index as a quoted string, e.g. index 1 gives
        ' (aStatusFac = '1').
        strFilStatus = "(aStatusFac = " & PreparaStr(cmbStaFac.SelectedIndex.ToString) & ")"

        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")
        ' The end date gets 23:59:59 appended, so rows timed on the last selected day still match.
        strFilFecha = "(aFecha >= " & PreparaStr(dtpFechaIni.Value.ToShortDateString) & " AND " & _
                      "aFecha <= " & PreparaStr(dtpFechaFin.Value.ToShortDateString & " 23:59:59") & ")"

        'Para el rango de facturas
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

        strFilFactura = "(aFactura >= " & PreparaStr(strFacIni) & " AND " & "aFactura <= " & PreparaStr(strFacFin) & ")"

        'Para el rango de importe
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

        strFilTotal = "(aTotal >= " & PreparaStr(strImpIni) & " AND " & "aTotal <= " & PreparaStr(strImpFin) & ")"

        'Cuando los criterios de búsqueda son combinados
        If Len(txtRfc.Text) = "0" Then
            If Len(txtCiudad.Text) = "0" Then
                If cmbStaFac.SelectedIndex.ToString = "2" Then
                    strFiltro = strFilFactura & " AND " & strFilFecha & " AND " & strFilTotal
                Else
                    strFiltro = strFilFactura & " AND " & strFilFecha & " AND " & strFilTotal & " AND " & strFilStatus
                End If

            Else
                If cmbStaFac.SelectedIndex.ToString = "2" Then
                    strFiltro = strFilCiudad & " AND " & strFilFactura & " AND " & strFilFecha & " AND " & strFilTotal
                Else
                    strFiltro = strFilCiudad & " AND " & strFilFactura & " AND " & strFilFecha & " AND " & strFilTotal & " AND " & strFilStatus
                End If
            End If
        Else
            If Len(txtCiudad.Text) = "0" Then
                If cmbStaFac.SelectedIndex.ToString = "2" Then
                    strFiltro = strFilRfc & " AND " & strFilFactura & " AND " & strFilFecha & " AND " & strFilTotal
                Else
                    strFiltro = strFilRfc & " AND " & strFilFactura & " AND " & strFilFecha & " AND " & strFilTotal & " AND " & strFilStatus
                End If

            Else
                If cmbStaFac.SelectedIndex.ToString = "2" Then
                    strFiltro = strFilRfc & " AND " & strFilCiudad & " AND " & strFilFactura & " AND " & strFilFecha & " AND " & strFilTotal
                Else
                    strFiltro = strFilRfc & " AND " & strFilCiudad & " AND " & strFilFactura & " AND " & strFilFecha & " AND " & strFilTotal & " AND " & strFilStatus
                End If
            End If
        End If

        '------------------------------
        'Aplicar filtro al grid
        Try
            ' Unparseable text, such as letters in an amount box, makes the filter throw. The last
            ' good filter is restored and the labels are left as they were. modStrFiltro is
            ' updated only after a successful assignment.
            davCdx.RowFilter = strFiltro
        Catch ex As Exception
            davCdx.RowFilter = modStrFiltro
            Exit Sub
        End Try

        modStrFiltro = strFiltro

        'Limpiar el total
        Inicializa_Totales()

        'Calcular total
        Calcula_totales()

        'Exhibir totales
        Exhibe_Totales()

    End Sub

    Private Sub Calcula_totales()

        'Limpiar
        Inicializa_tot()

        'Total de registros
        intJ = Val(davCdx.Count.ToString)

        'Calcular totales
        If datCdx.Rows.Count <> 0 Then
            ' When no row matches, SUM returns DBNull and the assignment to Decimal throws. The
            ' catch then leaves that total and the later ones at the zero set by Inicializa_tot.
            Try
                decTot(1) = datCdx.Compute("SUM(aSubtotal)", strFiltro)
                decTot(2) = datCdx.Compute("SUM(aIva)", strFiltro)
                decTot(3) = datCdx.Compute("SUM(aTotal)", strFiltro)
                decTot(4) = datCdx.Compute("SUM(aPropina)", strFiltro)
                decTot(5) = datCdx.Compute("SUM(aRetIsr)", strFiltro)
                decTot(6) = datCdx.Compute("SUM(aRetIva)", strFiltro)

            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub Exhibe_Totales()
        ' Index 5 is ISR withheld, 6 is IVA withheld and 3 is the grand total, matching the
        ' Compute calls above.
        lblRegistros.Text = Format(intJ, "###0").ToString
        lblSubtotal.Text = Format(decTot(1), "#,##0.00").ToString
        lblIva.Text = Format(decTot(2), "#,##0.00").ToString
        lblIsrRet.Text = Format(decTot(5), "#,##0.00").ToString
        lblIvaRet.Text = Format(decTot(6), "#,##0.00").ToString
        lblTotal.Text = Format(decTot(3), "#,##0.00").ToString

    End Sub

    Private Sub Inicializa_Totales()
        lblRegistros.Text = ""
        lblSubtotal.Text = ""
        lblIva.Text = ""
        lblTotal.Text = ""
        lblIsrRet.Text = ""
        lblIvaRet.Text = ""

    End Sub

    Private Sub Tool_tips()
        'Asignación de los tips en los campos del formulario
        ToolTip1.SetToolTip(grdCdx, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")

    End Sub

    ''' <summary>
    ''' Reads all invoices once, ordered by aFactura. The filter controls only refilter this
    ''' in-memory copy and never rerun the query.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            '------------------------------------------------------------------------------
            'SQL pra leer las facturas disponibles
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strCdx = "SELECT * FROM vwRfcFacturas ORDER BY aFactura"

            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDRFC)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblGrid")

            datCdx = dasCdx.Tables("tblGrid")

            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tblGrid").DefaultView
                grdCdx.DataSource = davCdx
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The adapter, dataset and connection are released after the fill; the filled table
            ' stays reachable through datCdx and davCdx.
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

    Private Sub Inicializar_campos()

        'Inicialmente las facturas activas
        'Inicializar campos
        txtRfc.Text = ""
        txtCiudad.Text = ""
        ' Setting the index raises SelectedIndexChanged, so the filter runs during initialization,
        ' as the TextChanged handlers do for the text boxes.
        cmbStaFac.SelectedIndex = "1"   'Facturas activas en el sistema
        txtImpIni.Text = ""
        txtImpFin.Text = ""

        'Limite de fechas
        Limite_Fechas()

        'Primera y última factura expedida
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
    ''' Clears slots 1 to intMax; slot 0 is never used.
    ''' </summary>
    Private Sub Inicializa_tot()
        'Inicializar las totales
        For intI = 1 To intMax
            decTot(intI) = 0
        Next

    End Sub

    Private Sub Localizar_Factura()

        Try
            cnnBDRFCfac.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfac.Open()

            cmdFac = New SqlClient.SqlCommand(strFac, cnnBDRFCfac)

            ' The scalar is converted implicitly to Integer. A NULL result or any database error
            ' is shown in a message box instead.
            intFac = cmdFac.ExecuteScalar

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdFac.Dispose()
            cnnBDRFCfac.Close()
            cnnBDRFCfac.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Turns a value into a quoted filter literal. Blank input gives the bare keyword NULL;
    ''' otherwise the value is trimmed and quotes are doubled, so "O'Neil " becomes 'O''Neil'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String

        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return "'" & (strValor.Trim) & "'"

    End Function

    ''' <summary>
    ''' Limits both date pickers to the earliest and latest RfcCardex dates and selects that full
    ''' span. Either bound falls back to Today if its query fails, and the outer catch silently
    ''' ignores any other error.
    ''' </summary>
    Private Sub Limite_Fechas()

        Try
            'Procedimiento para obtener limites de fechas en la tabla RfcCardex
            cnnBDRFCFec.ConnectionString = modstrcnnBDRFC
            cnnBDRFCFec.Open()

            strRfc = "SELECT MIN(RfcCardex_Fecha) FROM RfcCardex"
            cmdRfc = New SqlClient.SqlCommand(strRfc, cnnBDRFCFec)
            Try
                ' On an empty table MIN returns DBNull, and converting it to Date throws, which
                ' triggers the Today fallback.
                datFecha1 = cmdRfc.ExecuteScalar
            Catch ex As Exception
                datFecha1 = Today
            End Try

            strRfc = "SELECT MAX(RfcCardex_Fecha) FROM RfcCardex"
            cmdRfc = New SqlClient.SqlCommand(strRfc, cnnBDRFCFec)
            Try
                datFecha2 = cmdRfc.ExecuteScalar
            Catch ex As Exception
                datFecha2 = Today
            Finally
                ' MaxDate is widened first, so setting the text is not rejected by a smaller
                ' MaxDate left from an earlier call; the New button runs this again.
                dtpFechaFin.MaxDate = DateTimePicker.MaximumDateTime
                dtpFechaFin.Text = datFecha2.ToShortDateString
            End Try

            ' The bounds are set before the text, so the pickers accept the new dates.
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

    Private Sub ClientesToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientesToolStripButton.Click
        Proceso_consultaClientes()
        txtCiudad.Focus()

    End Sub

    Private Sub CiudadesToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CiudadesToolStripButton1.Click
        Proceso_consultaCiudades()
        txtFacIni.Focus()
    End Sub

    ''' <summary>
    ''' Resets every filter control to its defaults and refilters. The invoice table already in
    ''' memory is not reloaded.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Inicializar_campos()
        Procesa_grid()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default()

        txtRfc.Focus()

    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Try
            Dim frmReportes As frmRfc_ImpReportes

            ' The report form reads the current filtered view from modDataView and the report
            ' number from modRep.
            modDataView = davCdx
            modRep = 12
            frmReportes = New frmRfc_ImpReportes
            frmReportes.ShowDialog()
            frmReportes.Dispose()

            'Registro de la seguridad
            strTipo = "R"
            strActividad = "Reporte: Facturas detalle"
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show("Error al imprimir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
