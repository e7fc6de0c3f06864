''' <summary>
''' Shows a per-client annual invoice grid loaded from vwRfcFacturasAnual. The grid is filtered in
''' memory by RFC, city and amount range, and footer labels show each month's sum, the grand total,
''' the invoice count and the client count. Typing in a filter box rebuilds the DataView RowFilter
''' and the footer totals. Changing the month or report type only re-enables the Calcular button.
''' Calcular (Carga_Vista) queries vwRfcFacturas month by month for each visible row, writes the
''' sums into the month columns, aTotal and aFacs, then refilters and totals again. Methods pass
''' data through form fields such as davCdx, intMes, decMes and the grid's current row, which
''' selects the row whose cells are read or written.
''' </summary>
Public Class frmRfc_FacturasAnual
    Dim cnnBDRFC As New SqlClient.SqlConnection
    Dim cnnBDFac As New SqlClient.SqlConnection
    Dim dapCdx As New SqlClient.SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlClient.SqlCommand
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim datCdx As New DataTable
    Dim dapFac As New SqlClient.SqlDataAdapter
    Dim dasFac As New DataSet
    Dim cmdFac As New SqlClient.SqlCommand
    Dim strFac As String
    Dim davFac As New DataView
    Dim cmdSum As New SqlClient.SqlCommand
    Dim strSum As String
    Dim strFiltro As String
    ''' <summary>
    ''' These counters are shared by several methods. intMes carries the month from Carga_Vista into
    ''' Asignar_Mes, and intMax sizes the progress bar. A method that loops on intI must not call
    ''' Exhibe_Totales or Inicializa_Totales, because both reuse intI as their own counter.
    ''' </summary>
    Private intI, intJ, intK, intMes, intMax As Integer
    Dim intRenglon As Integer = -1
    Dim intCol As Integer = -1, intColAnt As Integer = -1
    Dim strColSort As String
    ''' <summary>
    ''' Footer accumulators. Slots 1 to 12 hold the month sums, 13 the grand total and 14 the
    ''' invoice count. Slot 0 and slots 15 to 20 are only cleared.
    ''' </summary>
    Dim decTot(20) As Decimal
    Dim intMaxTot As Integer = 20
    ''' <summary>
    ''' Both arrays are indexed 1 to 12 by month number, and slot 0 stays empty. Carga_meses fills
    ''' them, and it must run before any totals are shown.
    ''' </summary>
    Dim ctrlMes(12) As Label
    Dim ctrlStrMes(12) As String
    Dim strFilFecha As String
    Dim strFilFactura As String
    Dim strFilRfc, strFilTotal As String
    Dim strFilCiudad As String, strFilStatus As String
    Dim strImpIni As String
    Dim strImpFin As String
    Dim strCli As String
    Dim strNom As String
    Dim strRfc, strFilMes, strFilTip, strFilCli As String
    Dim bolFecha As Boolean = False
    ''' <summary>
    ''' While True, the TextChanged and SelectedIndexChanged handlers return at once. This stops
    ''' Inicializar_campos from refiltering a grid that Exhibe_grid2 has not loaded yet.
    ''' </summary>
    Dim bLoad As Boolean = True
    Dim decMes As Decimal, decTotal As Decimal

    Private Sub frmRfc_FacturasAnual_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mfrmLogo As claseLogoSierra
        Dim cResizeForm As claseResizeForm

        Try
            PicLogo.Image = Bitmap.FromFile(modPathImag & "\sierra1x.png")
        Catch ex As Exception
        End Try

        ' The logo is read from disk first, and any failure is ignored. It is replaced below by
        ' the claseLogoSierra image when that one loads.
        modStrFiltro = "" : modStrSort = ""
        Tool_tips()
        Carga_meses()
        bLoad = True
        ' Carga_meses must come before Inicializa_Totales, because Inicializa_Totales writes to
        ' the ctrlMes labels. At this point the rows come straight from the view, and the month
        ' figures are only recomputed after Calcular.
        Inicializar_campos()
        bLoad = False
        Inicializa_Totales()
        Exhibe_grid2()
        '______________________________
        cResizeForm = New claseResizeForm()
        cResizeForm.ResizeForm(Me, mWidht, mHeight)
        ' mGrd is pointed at this grid before ResizeGrid is called, which takes no argument.
        mGrd = grdCdx
        cResizeForm.ResizeGrid()
        Me.CenterToScreen()
        mfrmLogo = New claseLogoSierra
        mfrmLogo.clase_ExhibeLogo()
        Try
            PicLogo.Image = mfrmLogo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = mfrmLogo.clase_icon
        Catch ex As Exception
        End Try
        '______________________________
        txtRfc.Focus()
    End Sub
    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click, grdCdx.DoubleClick
        ' Clicking a cell selects the whole row. Nothing happens when the grid has no current row.
        If grdCdx.CurrentRowIndex = -1 Then Exit Sub
        grdCdx.Select(grdCdx.CurrentRowIndex)
    End Sub
    ''' <summary>
    ''' For each visible row, the code sums invoices of type F for that client, month by month, from
    ''' January through the month chosen in cmbMes. cmbRep index 0 sums aSubTotal and index 1 sums
    ''' aTotal. The month sums add up to aTotal, aFacs gets the invoice count for those months, and
    ''' the remaining months are set to 0. Example: with March chosen (index 2), months 1 to 3 are
    ''' queried, the count uses MONTH &lt;= 3, and months 4 to 12 become 0.
    ''' </summary>
    Private Sub Carga_Vista()
        If davCdx.Count <= 0 Then Exit Sub
        ' The amount range compares aTotal, which this pass rewrites, so it is set aside here.
        ' Procesa_grid applies it again after the calculation.
        davCdx.RowFilter = Replace(davCdx.RowFilter, strFilTotal, "(1 = 1)")
        intMax = davCdx.Count
        Parametros_ProgressBar()
        cnnBDFac.ConnectionString = modstrCnnBDRFC
        Try
        cnnBDFac.Open()
        For intI = 0 To davCdx.Count - 1
            ' Moving the grid's current row is what tells Asignar_Mes which row of davCdx to
            ' write. The view and the grid must therefore list rows in the same order.
            grdCdx.CurrentRowIndex = intI
            Me.PBar1.PerformStep()
            Try
                strCli = davCdx.Item(grdCdx.CurrentRowIndex).Item("aCli").ToString.Trim
            Catch ex As Exception
                strCli = ""
            End Try
            strFilCli = "(aCli = " & PreparaStr(strCli) & ")"
            strFilTip = "(aTipo = " & PreparaStr("F") & ")"
            decTotal = 0
            For intMes = 1 To cmbMes.SelectedIndex + 1
                strFilMes = "(MONTH(aFecha) = " & PreparaStr(intMes.ToString) & ")"
                Select Case cmbRep.SelectedIndex
                    Case 0
                        strSum = "SELECT SUM(aSubTotal) FROM vwRfcFacturas WHERE " & _
                                strFilCli & " AND " & strFilMes & " AND " & strFilTip
                    Case 1
                        strSum = "SELECT SUM(aTotal) FROM vwRfcFacturas WHERE " & _
                                strFilCli & " AND " & strFilMes & " AND " & strFilTip
                End Select
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDFac)
                Try
                    ' A SUM over no matching rows returns DBNull, and converting DBNull to Decimal
                    ' raises InvalidCastException, so empty months count as 0. Any other error
                    ' stops the whole pass, and the Finally block still closes the connection.
                    decMes = cmdSum.ExecuteScalar()
                Catch ex As InvalidCastException
                    decMes = 0
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                    Exit Sub
                End Try
                Asignar_Mes()
                decTotal = decTotal + decMes
            Next
            davCdx.Item(grdCdx.CurrentRowIndex).Item("aTotal") = CType(decTotal, Decimal)
            ' When the For loop ends, intMes is one past the last month, so intMes - 1 is the
            ' chosen month again.
            strFilMes = "(MONTH(aFecha) <= " & PreparaStr((intMes - 1).ToString) & ")"
            strSum = "SELECT COUNT(aFactura) FROM vwRfcFacturas WHERE " & _
                     strFilCli & " AND " & strFilMes & " AND " & strFilTip
            cmdSum = New SqlClient.SqlCommand(strSum, cnnBDFac)
            Try
                decMes = cmdSum.ExecuteScalar()
            Catch ex As Exception
                decMes = 0
            End Try
            davCdx.Item(grdCdx.CurrentRowIndex).Item("aFacs") = decMes
            ' This loop runs only when the chosen month is before December. It zeroes the later
            ' months, so figures left from an earlier, later month choice do not stay in the row.
            For intMes = cmbMes.SelectedIndex + 2 To 12
                decMes = 0
                Asignar_Mes()
            Next
            grdCdx.UnSelect(intI)
        Next
        Me.PBar1.Visible = False
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.CurrentRowIndex = 0
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
        Finally
        cnnBDFac.Close()
        cnnBDFac.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Writes decMes into the month column named by intMes, on the grid's current row. When intMes
    ''' is outside 1 to 12, nothing is written.
    ''' </summary>
    Private Sub Asignar_Mes()
        Select Case intMes
            Case 1
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aEne") = CType(decMes, Decimal)
            Case 2
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aFeb") = CType(decMes, Decimal)
            Case 3
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aMar") = CType(decMes, Decimal)
            Case 4
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aAbr") = CType(decMes, Decimal)
            Case 5
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aMay") = CType(decMes, Decimal)
            Case 6
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aJun") = CType(decMes, Decimal)
            Case 7
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aJul") = CType(decMes, Decimal)
            Case 8
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aAgo") = CType(decMes, Decimal)
            Case 9
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aSep") = CType(decMes, Decimal)
            Case 10
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aOct") = CType(decMes, Decimal)
            Case 11
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aNov") = CType(decMes, Decimal)
            Case 12
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aDic") = CType(decMes, Decimal)
        End Select
    End Sub
    ''' <summary>
    ''' Does the opposite of Asignar_Mes: it reads the month cell for intMes on the current row into
    ''' decMes. A DBNull cell makes CType throw here.
    ''' </summary>
    Private Sub Asignar_decMes()
        Select Case intMes
            Case 1
                decMes = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aEne"), Decimal)
            Case 2
                decMes = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aFeb"), Decimal)
            Case 3
                decMes = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aMar"), Decimal)
            Case 4
                decMes = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aAbr"), Decimal)
            Case 5
                decMes = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aMay"), Decimal)
            Case 6
                decMes = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aJun"), Decimal)
            Case 7
                decMes = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aJul"), Decimal)
            Case 8
                decMes = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aAgo"), Decimal)
            Case 9
                decMes = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aSep"), Decimal)
            Case 10
                decMes = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aOct"), Decimal)
            Case 11
                decMes = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aNov"), Decimal)
            Case 12
                decMes = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aDic"), Decimal)
        End Select
    End Sub
    ''' <summary>
    ''' A filter edit refilters at once. It also marks the month figures as needing recalculation,
    ''' and printing uses that flag.
    ''' </summary>
    Private Sub txtRfc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRfc.TextChanged
        If bLoad Then Exit Sub
        Procesa_grid()
        Me.CalcularToolStripButton1.Enabled = True
    End Sub
    Private Sub txtCiudad_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCiudad.TextChanged
        If bLoad Then Exit Sub
        Procesa_grid()
        Me.CalcularToolStripButton1.Enabled = True
    End Sub
    Private Sub txtImpIni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtImpIni.TextChanged
        If bLoad Then Exit Sub
        Procesa_grid()
        Me.CalcularToolStripButton1.Enabled = True
    End Sub
    Private Sub txtImpFin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtImpFin.TextChanged
        If bLoad Then Exit Sub
        Procesa_grid()
        Me.CalcularToolStripButton1.Enabled = True
    End Sub
    ''' <summary>
    ''' The month and report type only affect the SQL sums in Carga_Vista, so here the code enables
    ''' Calcular and does not refilter.
    ''' </summary>
    Private Sub cmbMes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMes.SelectedIndexChanged
        If bLoad Then Exit Sub
        Me.CalcularToolStripButton1.Enabled = True
    End Sub
    Private Sub cmbRep_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRep.SelectedIndexChanged
        If bLoad Then Exit Sub
        Me.CalcularToolStripButton1.Enabled = True
    End Sub
    Private Sub cmnuClientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuClientes.Click
        Proceso_consultaClientes()
        Me.txtCiudad.Focus()
    End Sub
    Private Sub cmnuCiudades_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCiudades.Click
        Proceso_consultaCiudades()
        Me.txtImpIni.Focus()
    End Sub
    '_______________________________________
    Private Sub Proceso_consultaClientes()
        Dim frmCat As frmRfc_CatalogoClientes

        frmCat = New frmRfc_CatalogoClientes
        frmCat.ShowDialog()
        frmCat.Dispose()
        ' The catalog form returns its choice through modClaveRfc, and an empty value means
        ' nothing was picked. Procesa_grid is called directly because TextChanged does not fire
        ' when the same RFC is chosen again.
        If modClaveRfc = "" Then
            Me.txtRfc.Focus()
        Else
            txtRfc.Text = modClaveRfc
            Procesa_grid()
        End If
    End Sub
    Private Sub Proceso_consultaCiudades()
        Dim frmCat As frmRfc_CatalogoCiudades

        frmCat = New frmRfc_CatalogoCiudades
        frmCat.ShowDialog()
        frmCat.Dispose()
        ' The choice is tested by its key, but the name goes into the box, because the filter
        ' matches aCiudad against the typed text.
        If modClaveCiudad = "" Then
            Me.txtCiudad.Focus()
        Else
            txtCiudad.Text = modNombreCiudad
            Procesa_grid()
        End If
    End Sub
    '_______________________________________
    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        ' The view is bound again so that the grid shows the view after refiltering.
        grdCdx.DataSource = davCdx
    End Sub
    Private Sub Ejecuta_Proceso()
        ' Single quotes are doubled for the filter literal. The asterisks on both sides make LIKE
        ' a contains-match, so an empty box matches every row.
        strFilRfc = "(aRfc LIKE '*" & EscapaLike(Replace(Me.txtRfc.Text, "'", "''")) & "*')"
        strFilCiudad = "(aCiudad LIKE '*" & EscapaLike(Replace(txtCiudad.Text, "'", "''")) & "*')"
        If Len(txtImpIni.Text) = 0 Then
            strImpIni = "0"
        Else
            strImpIni = txtImpIni.Text
        End If
        If Len(txtImpFin.Text) = 0 Then
            ' Empty bounds become 0 and twelve nines, so leaving both boxes blank keeps every
            ' nonnegative total. For example, entering only 500 gives (aTotal >= '500' AND aTotal
            ' <= '999999999999').
            strImpFin = StrDup(12, "9")
        Else
            strImpFin = txtImpFin.Text
        End If
        strFilTotal = "(aTotal >= " & PreparaStr(strImpIni) & " AND aTotal <= " & PreparaStr(strImpFin) & ")"
        ' The filter is built from the parts whose boxes are filled. The amount range is always
        ' included.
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
        ' A filter the DataView rejects, such as a non-numeric amount, puts the previous filter
        ' back. In that case modStrFiltro and the footer totals are left as they were.
        Dim strFilAnt As String = davCdx.RowFilter
        Try
            davCdx.RowFilter = strFiltro
        Catch ex As Exception
            davCdx.RowFilter = strFilAnt
            Exit Sub
        End Try
        modStrFiltro = strFiltro
        Inicializa_Totales()
        Calcula_totales()
        Exhibe_Totales()
    End Sub
    ''' <summary>
    ''' Walks the visible rows and adds each month cell, aTotal and aFacs into decTot. Cells that
    ''' cannot be converted, such as DBNull, count as 0. intJ records the number of visible rows,
    ''' which is the client count.
    ''' </summary>
    Private Sub Calcula_totales()
        Inicializa_tot()
        intJ = Val(davCdx.Count.ToString) '---> Cuenta clientes
        intMax = davCdx.Count
        Parametros_ProgressBar()
        For intI = 0 To davCdx.Count - 1
            grdCdx.CurrentRowIndex = intI
            Me.PBar1.PerformStep()
            Try
                strCli = davCdx.Item(grdCdx.CurrentRowIndex).Item("aCli").ToString.Trim
            Catch ex As Exception
                strCli = ""
            End Try
            For intK = 1 To 12
                Try
                    decMes = davCdx.Item(grdCdx.CurrentRowIndex).Item(ctrlStrMes(intK))
                Catch ex As Exception
                    decMes = 0
                End Try
                decTot(intK) = decTot(intK) + decMes
            Next
            Try
                decMes = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aTotal"), Decimal)
            Catch ex As Exception
                decMes = 0
            End Try
            decTot(13) = decTot(13) + decMes '--> Total total
            Try
                decMes = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aFacs"), Decimal)
            Catch ex As Exception
                decMes = 0
            End Try
            decTot(14) = decTot(14) + decMes '--> Total facs
            grdCdx.UnSelect(intI)
        Next
        Me.PBar1.Visible = False
        ' The loop moves the grid's selection, so afterwards the selection goes back to the first
        ' row. When the view is empty, the loop does not run and nothing is selected.
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.CurrentRowIndex = 0
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub
    Private Sub Exhibe_Totales()
        For intI = 1 To 12
            ' Months use two decimals with thousands separators. The invoice and client counts
            ' below have no decimals.
            ctrlMes(intI).Text = Format(decTot(intI), "#,##0.00").ToString
        Next
        lblTotal.Text = Format(decTot(13), "#,##0.00").ToString
        lblFacs.Text = Format(decTot(14), "##0").ToString
        lblClientes.Text = Format(intJ, "##0").ToString
    End Sub
    Private Sub Inicializa_Totales()
        For intI = 1 To 12
            ctrlMes(intI).Text = ""
        Next
        lblTotal.Text = ""
        lblFacs.Text = ""
        lblClientes.Text = ""
    End Sub
    '_______________________________________
    Private Sub Carga_meses()
        ctrlMes(1) = lbl01
        ctrlMes(2) = lbl02
        ctrlMes(3) = lbl03
        ctrlMes(4) = lbl04
        ctrlMes(5) = lbl05
        ctrlMes(6) = lbl06
        ctrlMes(7) = lbl07
        ctrlMes(8) = lbl08
        ctrlMes(9) = lbl09
        ctrlMes(10) = lbl10
        ctrlMes(11) = lbl11
        ctrlMes(12) = lbl12

        ctrlStrMes(1) = "aEne"
        ctrlStrMes(2) = "aFeb"
        ctrlStrMes(3) = "aMar"
        ctrlStrMes(4) = "aAbr"
        ctrlStrMes(5) = "aMay"
        ctrlStrMes(6) = "aJun"
        ctrlStrMes(7) = "aJul"
        ctrlStrMes(8) = "aAgo"
        ctrlStrMes(9) = "aSep"
        ctrlStrMes(10) = "aOct"
        ctrlStrMes(11) = "aNov"
        ctrlStrMes(12) = "aDic"
    End Sub
    Private Sub Tool_tips()
    End Sub
    ''' <summary>
    ''' Loads the same view as Exhibe_grid2, ordered by aRfc. The form loads its data through
    ''' Exhibe_grid2, which has no ORDER BY.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDRFC.ConnectionString = modstrCnnBDRFC
            cnnBDRFC.Open()
            strCdx = "SELECT * FROM vwRfcFacturasAnual ORDER BY aRfc "
            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDRFC)
            dasCdx = New DataSet()
            dapCdx.Fill(dasCdx, "tblGrid")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView()
                davCdx = dasCdx.Tables("tblGrid").DefaultView
                grdCdx.DataSource = davCdx
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            ' The connection is closed whether the fill succeeds or fails. davCdx keeps the filled
            ' table for the rest of the form's life.
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    Private Sub Exhibe_grid2()
        Try
            cnnBDRFC.ConnectionString = modstrCnnBDRFC
            cnnBDRFC.Open()
            strCdx = "SELECT * FROM vwRfcFacturasAnual"
            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDRFC)
            dasCdx = New DataSet()
            dapCdx.Fill(dasCdx, "tblGrid")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView()
                davCdx = dasCdx.Tables("tblGrid").DefaultView
                grdCdx.DataSource = davCdx
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    Private Sub Inicializar_campos()
        ' The month combo starts on the current month, and the report type starts on index 0,
        ' which sums aSubTotal. Clearing the boxes raises TextChanged, which refilters unless
        ' bLoad is set.
        cmbMes.SelectedIndex = Today.Month - 1
        cmbRep.SelectedIndex = 0
        txtRfc.Text = ""
        txtCiudad.Text = ""
        txtImpIni.Text = ""
        txtImpFin.Text = ""
    End Sub
    Private Sub Inicializa_tot()
        ' Clears every accumulator from 1 to intMaxTot. intMaxTot must not be larger than the
        ' upper bound of decTot.
        For intI = 1 To intMaxTot
            decTot(intI) = 0
        Next intI
    End Sub
    ''' <summary>
    ''' Turns a value into an SQL or filter literal. A blank value becomes the bare word NULL;
    ''' otherwise quotes are doubled, the value is trimmed and wrapped in quotes, so "AB'C " becomes
    ''' 'AB''C'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
            Exit Function
        End If
        strValor = Replace(strValor, "'", "''")
        PreparaStr = "'" & strValor.Trim() & "'"
    End Function

    Private Sub Parametros_ProgressBar()
        Me.PBar1.Visible = True
        Me.PBar1.Minimum = 0
        ' Callers set intMax to the number of rows before calling, so each PerformStep moves the
        ' bar one row.
        Me.PBar1.Maximum = intMax
        Me.PBar1.Value = 0
        Me.PBar1.Step = 1
    End Sub
    '__________ toolbar __________________
    Private Sub ClientesToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientesToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Proceso_consultaClientes()
        Cursor.Current = Cursors.Default
        Me.txtCiudad.Focus()
    End Sub
    Private Sub CiudadesToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CiudadesToolStripButton1.Click
        Proceso_consultaCiudades()
        Me.txtImpIni.Focus()
    End Sub
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Inicializar_campos()
        Procesa_grid()
        Me.CalcularToolStripButton1.Enabled = True
        Cursor.Current = Cursors.Default
        Me.txtRfc.Focus()
    End Sub
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        ' An enabled Calcular button means a filter, month or report type has changed since the
        ' last calculation. The figures are therefore recomputed before the view is printed.
        If CalcularToolStripButton1.Enabled Then
            Carga_Vista()
            Procesa_grid()
            CalcularToolStripButton1.Enabled = False
        End If
        Try
            ' The report form gets the filtered view and the report number through module fields,
            ' and it reads them while the dialog is open. Registra_seguridad runs only after the
            ' dialog closes without an error.
            modDataView = davCdx
            modRep = 6
            Dim frmImp As New frmRfc_ImpReportes
            frmImp.ShowDialog()
            frmImp.Dispose()
            '________ seguridad _____________
            strTipo = "R"
            strActividad = "Reporte: Facturas anual"
            Registra_seguridad()
            '________________________________
        Catch ex As Exception
            MessageBox.Show("Error al imprimir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub CalcularToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcularToolStripButton1.Click
        Cursor.Current = Cursors.WaitCursor
        ' Carga_Vista removes the amount range while it writes aTotal. Procesa_grid then applies
        ' the full filter again and recomputes the footer, and Calcular stays disabled until the
        ' next change.
        Carga_Vista()
        Procesa_grid()
        CalcularToolStripButton1.Enabled = False
        Cursor.Current = Cursors.Default
    End Sub

End Class
