' A Windows form that sums invoices per client over a date range and lets the user narrow the
' result by RFC, city and total amount. Limite_Fechas bounds both date pickers by the oldest and
' newest RfcCardex dates, Exhibe_grid runs the grouped SQL query for the chosen range into a
' DataView, and Procesa_grid applies an in-memory RowFilter from the text boxes and recomputes the
' footer totals. Changing a date therefore requeries the database, while typing in a filter box
' only refilters the loaded rows. The filter, the date strings and the DataView are copied into
' module-level variables that the print button hands to the report form.
Imports System
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D

Public Class frmRfc_FacturasResumen

#Region " Código generado por el Diseñador de Windows Forms "

    Private Sub frmRfc_FacturasResumen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '   Logotipo del cliente.
        Try
            ' Loads a logo from disk first; any failure is ignored, and the image is replaced
            ' further down by the one from claseLogoSierra.
            PicLogo.Image = System.Drawing.Image.FromFile(modPathImag & "\" & "sierra1x.png")
        Catch ex As Exception
        End Try

        ' Clears the module-level filter and sort strings before the first query and filter fill
        ' them again.
        modStrFiltro = ""
        modStrSort = ""
        Tool_tips()
        ' The order matters: Inicializar_campos sets the date bounds, Exhibe_grid loads the rows
        ' and turns bolFecha on, and Procesa_grid filters and totals them.
        Inicializar_campos()
        Exhibe_grid()
        Procesa_grid()

        Dim obj As New CydaVik.claseResizeForm()
        obj.ResizeForm(Me, mWidht, mHeight)
        ' mGrd is assigned before ResizeGrid is called, so the resize helper receives this form's
        ' grid.
        mGrd = Me.grdCdx
        obj.ResizeGrid()

        CenterToScreen()

        '   Logotipo del cliente.
        Dim objLogoSierra As New CydaVik.claseLogoSierra()
        objLogoSierra.clase_ExhibeLogo()
        '   Logotipo del cliente.
        Try
            Dim imgAnterior As System.Drawing.Image = Me.PicLogo.Image
            Me.PicLogo.Image = objLogoSierra.clase_picLogo1c
            ' The previous logo is disposed only when it is a different object, so the image now
            ' being shown is never released.
            If imgAnterior IsNot Nothing AndAlso imgAnterior IsNot Me.PicLogo.Image Then imgAnterior.Dispose()
        Catch ex As Exception
        End Try
        '   Icono del cliente.
        Try
            Me.Icon = objLogoSierra.clase_icon
        Catch ex As Exception
        End Try


        '   Nuevo
        txtRfc.Focus()
    End Sub


#End Region

#Region "Variables"
    ''' <summary>
    ''' The connection is reopened and disposed on each Exhibe_grid call, and davCdx is replaced
    ''' each time so that it always holds the latest query result.
    ''' </summary>
    Dim cnnBDRFC As New SqlConnection
    Dim dapCdx As New SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlCommand
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim datCdx As New DataTable

    Dim cnnBDRFCFec As New SqlConnection
    Dim cmdRfc As New SqlCommand
    Dim strRfc As String
    Dim datFecha1 As Date
    Dim datFecha2 As Date
    Dim cmdFec As New SqlCommand


    Dim strFiltro As String
    Dim intI As Int32
    Dim intJ As Int32
    Dim intRenglon As Int32 = -1
    Dim intCol As Int32 = -1
    Dim intColAnt As Int32 = -1
    Dim strColSort As String
    ''' <summary>
    ''' Indices 1 to 6 hold the running sums (subtotal, IVA, total, tip, invoice count, IEPS), and
    ''' index 0 is never used.
    ''' </summary>
    Dim decTot(10) As Decimal
    Dim intMax As Integer = 10

    '   Para la selección de los registros
    Dim strFilRfc As String
    Dim strFilTotal As String
    Dim strFilCiudad As String
    Dim strImpIni As String
    Dim strImpFin As String
    Dim strFechaIni As String
    Dim strFechaFin As String

    Dim strFechas As String
    ''' <summary>
    ''' Stays false until the first query succeeds, so the date assignments made in Limite_Fechas
    ''' during load do not trigger queries.
    ''' </summary>
    Dim bolFecha As Boolean = False


#End Region

    ' ********************************************************************************
    '   Seleccion de los registros.

    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click, grdCdx.DoubleClick
        '   Clic con el mouse en registro para seleccionarlo.
        If grdCdx.CurrentRowIndex <> -1 Then grdCdx.Select(grdCdx.CurrentRowIndex)
    End Sub

    ''' <summary>
    ''' Text boxes only refilter the rows already loaded; the database is not queried again.
    ''' </summary>
    Private Sub txtRfc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRfc.TextChanged
        Procesa_grid()
    End Sub

    Private Sub txtCiudad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCiudad.TextChanged
        Procesa_grid()
    End Sub

    Private Sub txtImpIni_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtImpIni.TextChanged
        Procesa_grid()
    End Sub

    Private Sub txtImpFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtImpFin.TextChanged
        Procesa_grid()
    End Sub

    ''' <summary>
    ''' The date range sits in the SQL WHERE clause, so a date change has to reload the data before
    ''' filtering it.
    ''' </summary>
    Private Sub dtpFechaIni_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaIni.ValueChanged
        If bolFecha = True Then
            Exhibe_grid()
            Procesa_grid()
        End If
    End Sub

    Private Sub dtpFechaFin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaFin.ValueChanged
        If bolFecha = True Then
            Exhibe_grid()
            Procesa_grid()
        End If
    End Sub
    ' ********************************************************************************
    Private Sub cmnuClientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuClientes.Click
        '   Proceso de consulta de Clientes
        Proceso_consultaClientes()
        txtCiudad.Focus()
    End Sub

    Private Sub cmnuCiudades_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCiudades.Click
        '   Proceso de consulta de Ciudades
        Proceso_consultaCiudades()
        txtImpIni.Focus()
    End Sub

    ''' <summary>
    ''' The catalog dialog returns its choice through modClaveRfc, and an empty value means nothing
    ''' was picked. Setting the text box can also raise TextChanged, so the filter may run twice.
    ''' </summary>
    Private Sub Proceso_consultaClientes()
        Dim obj As New CydaVik.frmRfc_CatalogoClientes
        obj.ShowDialog()
        obj.Dispose()

        If modClaveRfc = "" Then
            txtRfc.Focus()
            Exit Sub
        Else
            txtRfc.Text = modClaveRfc
            Procesa_grid()
        End If
    End Sub

    Private Sub Proceso_consultaCiudades()
        Dim obj As New CydaVik.frmRfc_CatalogoCiudades
        obj.ShowDialog()
        obj.Dispose()

        If modClaveCiudad = "" Then
            txtCiudad.Focus()
            Exit Sub
        Else
            ' The check uses modClaveCiudad but the box receives modNombreCiudad, because the
            ' filter matches aCiudad, which holds the city name.
            txtCiudad.Text = modNombreCiudad
            Procesa_grid()
        End If
    End Sub
    ' ********************************************************************************
    Private Sub Procesa_grid()
        Ejecuta_Proceso()

        ' Rebinds the grid to the filtered view and moves the selection to the first row when any
        ' row exists.
        grdCdx.DataSource = davCdx
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(0)
        End If
    End Sub


    Private Sub Ejecuta_Proceso()
        ' Historial del filtro para el reporte.
        strFilRfc = "(aRfc LIKE '*" & EscapaLike(Replace(txtRfc.Text, "'", "''")) & "*')"
        strFilCiudad = "(aCiudad LIKE '*" & EscapaLike(Replace(txtCiudad.Text, "'", "''")) & "*')"

        '   Preparar los importes inicial y final.
        Dim decImp As Decimal
        ' An empty or non-numeric lower amount becomes 0. The value is parsed with the current
        ' culture but written with the invariant culture, so the filter expression always uses '.'
        ' as the decimal separator.
        If Len(txtImpIni.Text) = 0 OrElse Not Decimal.TryParse(txtImpIni.Text, decImp) Then
            strImpIni = "0"
        Else
            strImpIni = decImp.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If Len(txtImpFin.Text) = 0 OrElse Not Decimal.TryParse(txtImpFin.Text, decImp) Then
            strImpFin = StrDup(12, "9")
        Else
            strImpFin = decImp.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        ' Both bounds are checked against the total.
        ' An empty upper box becomes twelve nines, the most txtImpFin's MaxLength of 12 allows.
        strFilTotal = "(aTotal >= " & strImpIni & " AND aTotal <= " & strImpFin & ")"

        ' Definir el filtro de datos y aplicarlo al dataview.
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
        ' The same expression is kept in modStrFiltro for later use by other code.
        modStrFiltro = strFiltro

        '   Calcular los totales.
        Inicializa_Totales()
        Calcula_totales()
        Exhibe_Totales()

    End Sub

    ''' <summary>
    ''' Walks the filtered view by moving the grid's current row and unselecting each row, then adds
    ''' each column into decTot through its string form.
    ''' </summary>
    Private Sub Calcula_totales()
        Inicializa_tot()

        ' intJ is also read by Exhibe_Totales as the record count. When no row passes the filter,
        ' the loop does not run and every sum stays zero.
        intJ = Val(davCdx.Count.ToString)
        For intI = 1 To intJ
            grdCdx.CurrentRowIndex = intI - 1
            grdCdx.UnSelect(grdCdx.CurrentRowIndex)

            decTot(1) += CDec(davCdx.Item(grdCdx.CurrentRowIndex)("aSubtotal").ToString)
            decTot(2) += CDec(davCdx.Item(grdCdx.CurrentRowIndex)("aIva").ToString)
            decTot(3) += CDec(davCdx.Item(grdCdx.CurrentRowIndex)("aTotal").ToString)
            decTot(4) += CDec(davCdx.Item(grdCdx.CurrentRowIndex)("aPropina").ToString)
            decTot(5) += CDec(davCdx.Item(grdCdx.CurrentRowIndex)("aFacs").ToString)
            decTot(6) += CDec(davCdx.Item(grdCdx.CurrentRowIndex)("aIeps").ToString)
        Next

        ' Puts the grid back on the first row after the walk has left it on the last one.
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.CurrentRowIndex = 0
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub

    Private Sub Exhibe_Totales()
        ' The labels take the array slots by meaning rather than in order; for example, IEPS comes
        ' from index 6.
        lblRegistros.Text = Format(intJ, "###0").ToString

        lblSubtotal.Text = Format(decTot(1), "#,##0.00").ToString
        lblIeps.Text = Format(decTot(6), "#,##0.00").ToString
        lblIva.Text = Format(decTot(2), "#,##0.00").ToString
        lblTotal.Text = Format(decTot(3), "#,##0.00").ToString
        lblPropina.Text = Format(decTot(4), "#,##0.00").ToString
        lblFacturas.Text = Format(decTot(5), "###0").ToString
    End Sub

    ''' <summary>
    ''' Clears the labels so that the old totals are not shown while the new ones are computed.
    ''' </summary>
    Private Sub Inicializa_Totales()
        lblRegistros.Text = ""

        lblSubtotal.Text = ""
        lblIeps.Text = ""
        lblIva.Text = ""
        lblTotal.Text = ""
        lblPropina.Text = ""
        lblFacturas.Text = ""
    End Sub
    ' ********************************************************************************
    Private Sub Tool_tips()

    End Sub

    ''' <summary>
    ''' Queries one summary row per client for the picked range, with the totals computed by the
    ''' server.
    ''' </summary>
    Private Sub Exhibe_grid()

        Try
            '   Definir la fuente de datos para las consultas.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()


            strFechaIni = Format(dtpFechaIni.Value.Date, "yyyyMMdd").ToString
            ' The end date carries 23:59:59, so invoices stamped at any time on the final day
            ' still pass the <= bound.
            strFechaFin = Format(dtpFechaFin.Value.Date, "yyyyMMdd 23:59:59").ToString

            modFechaIni = strFechaIni
            modFechaFin = strFechaFin

            strCdx = "sp_RfcFacturasResumen " & PreparaStr(strFechaIni) & "," & PreparaStr(strFechaFin)

            ' aTotal is subtotal plus IVA plus IEPS minus both retentions. The WHERE clause on
            ' invoice dates drops clients with no invoice in range despite the LEFT JOIN, HAVING
            ' keeps only type 'F' groups because the type is a grouping column, and the city name
            ' falls back to the city key.
            strCdx = "SELECT   " & _
            "RfcClientes.RfcClientes_Cli AS aCli, " & _
            " RfcClientes.RfcClientes_ClaveRfc AS aRfc, " & _
            " RfcClientes.RfcClientes_Nombre AS aNombre, " & _
            " RfcClientes.RfcClientes_ClaveCiudad AS aCveCiudad, " & _
            " COALESCE(RfcCiudades.RfcCiudades_NombreCiudad, RfcClientes.RfcClientes_ClaveCiudad) AS aCiudad, " & _
            " SUM(RfcFacturas.RfcFacturas_Subtotal) AS aSubtotal, " & _
            " SUM(RfcFacturas.RfcFacturas_Iva) AS aIva, " & _
            " SUM(RfcFacturas.RfcFacturas_IepNet) AS aIeps, " & _
            " SUM(RfcFacturas.RfcFacturas_RetIsr) AS aRetIsr, " & _
            " SUM(RfcFacturas.RfcFacturas_RetIva) AS aRetIva, " & _
            " SUM(RfcFacturas.RfcFacturas_Subtotal + RfcFacturas.RfcFacturas_Iva + RfcFacturas.RfcFacturas_IepNet - " & _
            "RfcFacturas.RfcFacturas_RetIsr - RfcFacturas.RfcFacturas_RetIva) AS aTotal, " & _
            " SUM(RfcFacturas.RfcFacturas_Propina) AS aPropina, " & _
            " COUNT(RfcFacturas.RfcFacturas_Factura) AS aFacs, " & _
            " RfcFacturas.RfcFacturas_Tip AS aTipo " & _
            "FROM   dbo.RfcClientes  " & _
            " LEFT JOIN dbo.RfcFacturas ON RfcClientes.RfcClientes_Cli = RfcFacturas.RfcFacturas_Cli " & _
            " LEFT JOIN dbo.RfcCiudades ON RfcClientes.RfcClientes_ClaveCiudad = RfcCiudades.RfcCiudades_ClaveCiudad " & _
            "WHERE   (RfcFacturas.RfcFacturas_Fecha >= @fechainicial)  " & _
            " AND (RfcFacturas.RfcFacturas_Fecha <= @fechafinal) " & _
            "GROUP BY   RfcClientes.RfcClientes_Cli, " & _
            " RfcClientes.RfcClientes_ClaveRfc, " & _
            " RfcClientes.RfcClientes_Nombre, " & _
            " RfcClientes.RfcClientes_ClaveCiudad, " & _
            " RfcCiudades.RfcCiudades_NombreCiudad, " & _
            " RfcFacturas.RfcFacturas_Tip " & _
            "HAVING   (RfcFacturas.RfcFacturas_Tip = 'F') " & _
            "ORDER BY   aRfc ASC;"
            cmdCdx = New SqlCommand(strCdx, cnnBDRFC)
            ' The dates are passed as yyyyMMdd strings and SQL Server converts them for the
            ' comparison.
            cmdCdx.Parameters.AddWithValue("@fechainicial", strFechaIni)
            cmdCdx.Parameters.AddWithValue("@fechafinal", strFechaFin)
            dapCdx.SelectCommand = cmdCdx

            dasCdx = New DataSet
            ' The filled table keeps its rows in memory, so the view stays usable after the
            ' adapter, the dataset and the connection are released in Finally.
            dapCdx.Fill(dasCdx, "tblGrid")
            '   Definir el grid
            datCdx = dasCdx.Tables("tblGrid")
            '   Exhibir el grid
            If Not (dasCdx Is Nothing) Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tblGrid").DefaultView
                grdCdx.DataSource = davCdx

                If grdCdx.CurrentRowIndex <> -1 Then
                    grdCdx.Select(0)
                End If
            End If
            ' Set only after a successful fill, which turns on requerying when a date changes.
            bolFecha = True
        Catch ex As Exception
            ' On failure the message is shown and the grid keeps whatever view it had before.
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Once bolFecha is true, the date assignments in Limite_Fechas fire the ValueChanged handlers,
    ''' and those run the query again.
    ''' </summary>
    Private Sub Inicializar_campos()
        txtRfc.Text = ""
        txtCiudad.Text = ""

        Limite_Fechas()

        txtImpIni.Text = ""
        txtImpFin.Text = ""
    End Sub
    ' ********************************************************************************
    Private Sub Inicializa_tot()
        For intI = 1 To intMax
            decTot(intI) = 0
        Next
    End Sub

    ''' <summary>
    ''' Blank input becomes the bare word NULL; other input is trimmed, its quotes are doubled and
    ''' it is quoted, so AB'C becomes 'AB''C'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return ("NULL")
            Exit Function
        Else
            strValor = Replace(strValor, "'", "''")
        End If
        PreparaStr = "'" & strValor.Trim & "'"
    End Function

    ''' <summary>
    ''' Limits both pickers to the span of dates found in RfcCardex.
    ''' </summary>
    Private Sub Limite_Fechas()
        Try

            '   Definir la fuente de datos para las consultas.
            cnnBDRFCFec.ConnectionString = modstrcnnBDRFC
            cnnBDRFCFec.Open()

            strRfc = "SELECT MIN(RfcCardex_Fecha) FROM RfcCardex"
            cmdRfc = New SqlCommand(strRfc, cnnBDRFCFec)

            '   Verificar que no hay error al recuperar la fecha mínima y máxima.
            Try
                ' An empty table gives DBNull, which cannot convert to Date. The Catch then uses
                ' Today, so a failure leaves both bounds at today's date.
                datFecha1 = cmdRfc.ExecuteScalar
            Catch ex As Exception
                datFecha1 = Today
            End Try

            ' armar el comando con una instruccion SQL
            strRfc = "SELECT MAX(RfcCardex_Fecha) FROM RfcCardex"
            cmdRfc = New SqlCommand(strRfc, cnnBDRFCFec)

            '   Verificar que no hay error al recuperar la fecha mínima y máxima.
            Try
                datFecha2 = cmdRfc.ExecuteScalar
            Catch ex As Exception
                datFecha2 = Today
            Finally
                dtpFechaFin.Text = datFecha2.ToShortDateString
            End Try

            ' The bounds are set before the values assigned below, so those values fall inside the
            ' allowed range.
            dtpFechaIni.MinDate = datFecha1
            dtpFechaIni.MaxDate = datFecha2
            dtpFechaFin.MinDate = datFecha1
            dtpFechaFin.MaxDate = datFecha2

            '   Asignacion de valores 
            dtpFechaIni.Text = datFecha1.ToShortDateString
            dtpFechaFin.Text = datFecha2.ToShortDateString

        Catch ex As Exception
        Finally
            cmdRfc.Dispose()
            cnnBDRFCFec.Close()
            cnnBDRFCFec.Dispose()
        End Try
    End Sub
    ' ********************************************************************************
    Private Sub ClientesToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientesToolStripButton.Click
        Proceso_consultaClientes()
        txtCiudad.Focus()
    End Sub

    Private Sub CiudadesToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CiudadesToolStripButton1.Click
        Proceso_consultaCiudades()
        txtImpIni.Focus()
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        '   Reiniciar los parámetros de selección.
        Cursor.Current = Cursors.WaitCursor

        Inicializar_campos()
        Exhibe_grid()
        Procesa_grid()

        Cursor.Current = Cursors.Default

        txtRfc.Focus()
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        '   Impresión del reporte
        Try
            ' The filtered view, a report selector and a title holding the date range are passed
            ' to the report form through module variables.
            modDataView = davCdx
            modRep = 8
            mMsg = "Facturas resumen" & "     " & "Del " & dtpFechaIni.Value.Date.ToShortDateString & " al " & dtpFechaFin.Value.Date.ToShortDateString
            Dim obj As New CydaVik.frmRfc_ImpReportes()
            obj.ShowDialog()
            obj.Dispose()

            '   Registro de la transacción de seguridad
            strTipo = "R"
            ' Once the dialog closes, Registra_seguridad logs the report using strTipo and
            ' strActividad.
            strActividad = "Reporte: Facturas resumen"
            ' The report is logged after the dialog closes; any error here is shown.
            Registra_seguridad()
        Catch ex As Exception
            ' Err.Number and Err.Description reflect the exception caught by this Catch.
            MessageBox.Show("Error al imprimir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
