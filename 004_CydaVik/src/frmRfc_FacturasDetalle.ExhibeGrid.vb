' Builds a filter expression from the form's controls, loads invoice rows joined with client data
' into a DataTable shown in the grid, and sums the matching rows into labels. Exhibe_grid fills
' datCdx and davCdx with one query for all clients or, when mRecEle is 1, with a query for client
' mCli that adds a running balance. Asigna_strFiltro writes strFiltro, and Calcula_totales reads
' it through SumaFiltro, so the filter must be rebuilt before totals are recalculated, and
' Exhibe_Totales then formats the decTot slots. Inicializar_campos sets every filter control to
' its default, using database lookups for the date and invoice bounds. The change handlers call
' Procesa_grid only while bLoad is False.
Imports System.Data.SqlClient

Partial Public Class frmRfc_FacturasDetalle
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each condition is built in its own form field and then joined with AND. The text uses
    ''' DataColumn expression syntax (single-quoted literals, LIKE with a trailing *), because it is
    ''' passed to DataTable.Compute. The date, invoice and amount ranges are always present; the
    ''' other conditions are added only when their control holds a value.
    ''' </summary>
    Private Sub Asigna_strFiltro()


        Dim strNot = String.Empty

        ' ChkNot inverts only the RFC condition: txtRfc "ABC" with the box checked gives (aRfc NOT
        ' LIKE 'ABC*').
        If ChkNot.Checked Then
            strNot = "NOT"
        End If
        ' The trailing * makes the RFC and city conditions prefix matches, and PreparaStr adds the
        ' quotes.
        strFilRfc = "(" & "aRfc " & strNot & " LIKE " & PreparaStr(EscapaLike(txtRfc.Text) & "*") & ")"
        strFilCiudad = "(" & "aCiudad LIKE " & PreparaStr(EscapaLike(txtCiudad.Text) & "*") & ")"
        ' Only the first two characters of the selected payment item are compared with aMetPag.
        ' This condition is not used while cmbForPag is at index 0.
        strFilMetPag = "(" & "aMetPag = " & PreparaStr(Mid(cmbForPag.SelectedItem, 1, 2)) & ")"
        strFilConCre = "(" & "aCreCon = " & PreparaStr(cmbForPag.SelectedIndex) & ")"
        strFilLoc = "(" & "aLocPdv = " & PreparaStr(txtLoc.Text) & ")"

        ' Indexes 0 to 2 filter aTipo by a letter and index 3 filters on aSfg. Index 4, which
        ' Inicializar_campos sets as the default, leaves the string empty, so no status condition
        ' is appended.
        Select Case cmbStaFac.SelectedIndex
            Case 0 : strFilStatus = "(" & "aTipo = " & PreparaStr("Z") & ")"
            Case 1 : strFilStatus = "(" & "aTipo = " & PreparaStr("F") & ")"
            Case 2 : strFilStatus = "(" & "aTipo = " & PreparaStr("N") & ")"
            Case 3 : strFilStatus = "(" & "aSfg = " & PreparaStr("1") & ")"
            Case 4 : strFilStatus = ""
        End Select

        ' Indexes 0 and 1 filter aCreCon on '0' or '1'. Any other index leaves the string empty,
        ' and the test further down skips it at index 2.
        Select Case cmbCc.SelectedIndex
            Case 0 : strFilConCre = "(" & "aCreCon = " & PreparaStr("0") & ")"
            Case 1 : strFilConCre = "(" & "aCreCon = " & PreparaStr("1") & ")"

            Case Else : strFilConCre = ""
        End Select

        ' These are kept in compact yyyyMMdd form in form fields. The filter below uses the short
        ' date text instead.
        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd").ToString
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd").ToString
        ' The end bound gets " 23:59:59" appended, so rows stamped at any time on the last
        ' selected day still fall inside the range.
        strFilFecha = "(" & "aFecha >= " & PreparaStr(dtpFechaIni.Value.ToShortDateString) &
                            " AND aFecha <= " & PreparaStr(dtpFechaFin.Value.ToShortDateString & " 23:59:59") & ")"

        ' A blank start invoice becomes "0" and a blank end becomes "99999999". Either end left
        ' empty therefore opens that side of the range.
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
        strFilFactura = "(" & "aFactura >= " & PreparaStr(strFacIni) & " AND aFactura <= " & PreparaStr(strFacFin) & ")"
        ' Amounts follow the same rule, with twelve 9s as the open upper bound.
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
        strFilTotal = "(" & "aTotal >= " & PreparaStr(strImpIni) & " AND aTotal <= " & PreparaStr(strImpFin) & ")"
        strFiltro = ""
        ' The filter is rebuilt from scratch on every call, starting from the three range
        ' conditions.
        strFiltro = strFilFecha & " AND " & strFilFactura & " AND " & strFilTotal


        If Len(txtRfc.Text.Trim) > 0 Then
            strFiltro &= " AND " & strFilRfc
        End If
        If Len(txtCiudad.Text) > 0 Then
            strFiltro &= " AND " & strFilCiudad
        End If
        If strFilStatus <> "" Then
            If Len(strFilStatus) > 0 Then
                strFiltro &= " AND " & strFilStatus
            End If
        End If
        ' Index 0 of cmbForPag means no payment-method condition.
        If cmbForPag.SelectedIndex <> 0 Then
            strFiltro &= " AND " & strFilMetPag
        End If
        If cmbCc.SelectedIndex <> 2 Then
            strFiltro &= " AND " & strFilConCre
        End If
        If txtLoc.Text <> "" Then strFiltro &= " AND " & strFilLoc

        ' aSaldoFinal only exists in the mRecEle = 1 query of Exhibe_grid. This is why the balance
        ' condition is limited to that mode.
        If mRecEle = 1 Then

            If chkSaldo.Checked = True Then
                strFiltro = strFiltro & " AND aSaldoFinal > 0 "

            End If
        End If

        ' Index 0 adds no system condition. Index n filters aTipSis on n - 1, so index 3 adds
        ' aTipSis = '2'.
        If cmbSistema.SelectedIndex = 0 Then
            strFiltro = strFiltro
        Else
            strFiltro = strFiltro & " AND aTipSis = " & PreparaStr(CStr(cmbSistema.SelectedIndex - 1)) & ""
        End If
    End Sub

    ''' <summary>
    ''' The slots are filled as follows: 1 is subtotal, 2 is IVA, 3 is total, 4 is tip, 5 is IEPS
    ''' net and 6 is RetIva. Slot 6 is also copied to mdecIshFac and shown in lblIsh. An exception
    ''' is swallowed, so sums computed before the failure remain and the later slots stay at the
    ''' zero set by Inicializa_tot.
    ''' </summary>
    Private Sub Calcula_totales()

        Inicializa_tot()

        ' The count is the number of rows visible through davCdx. It is not computed from
        ' strFiltro.
        intJ = CType(Val(davCdx.Count.ToString), Integer)
        Dim datError As System.Exception
        ' With no rows loaded, every total stays at zero.
        If datCdx.Rows.Count > 0 Then
            Try
                decTot(1) = SumaFiltro("SUM(aSubtotal)")
                decTot(2) = SumaFiltro("SUM(aIva)")
                decTot(5) = SumaFiltro("SUM(aIepNet)")
                decTot(3) = SumaFiltro("SUM(aTotal)")
                decTot(4) = SumaFiltro("SUM(aPropina)")
                decTot(6) = SumaFiltro("SUM(aRetIva)")
                mdecIshFac = decTot(6)
            Catch datError
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Compute applies strFiltro as its row filter. It returns DBNull when no row matches, which is
    ''' mapped to 0D so the labels show 0.00 instead of failing to format.
    ''' </summary>
    Private Function SumaFiltro(ByVal strExpr As String) As Object
        Dim objSuma As Object = datCdx.Compute(strExpr, strFiltro)
        If IsDBNull(objSuma) Then Return 0D
        Return objSuma
    End Function

    ''' <summary>
    ''' Each slot is shown with two decimals and group separators, so 1234.5 displays as "1,234.50"
    ''' under a culture that uses commas.
    ''' </summary>
    Private Sub Exhibe_Totales()
        lblRegistros.Text = Format(intJ, "###0").ToString
        lblSubtotal.Text = Format(decTot(1), "#,##0.00").ToString
        lblIeps.Text = Format(decTot(5), "#,##0.00").ToString
        lblIva.Text = Format(decTot(2), "#,##0.00").ToString
        lblTotal.Text = Format(decTot(3), "#,##0.00").ToString
        lblPropina.Text = Format(decTot(4), "#,##0.00").ToString
        lblIsh.Text = Format(decTot(6), "#,##0.00").ToString
    End Sub

    Private Sub Tool_tips()

        ' Chr(13) splits the tooltip into two lines.
        ToolTip1.SetToolTip(Me.grdCdx, "Doble click en registro para insertar" & Chr(13) &
                                         "Click en columna para ordenar")

    End Sub


    ''' <summary>
    ''' The connection is opened explicitly, so Fill leaves it open, and Finally closes and disposes
    ''' it whether or not the load succeeds. Errors are only reported in a message box, which leaves
    ''' the grid bound to whatever it held before.
    ''' </summary>
    Private Sub Exhibe_grid()

        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            Select Case mRecEle
                Case 0
                    strCdx = ("SELECT * " &
                              "FROM vwRfcFacturas " &
                              "WHERE aTipo = " & PreparaStr("F") & " OR aTipo = " & PreparaStr("N") & " OR aTipo = " & PreparaStr("Z") &
                              " " & "ORDER BY aFactura")
                    ' aTotal is computed in SQL, with nulls treated as 0. Take subtotal 100, IVA
                    ' 16, RetIva 4, RetIsr 10 and IEPS 0: system 3 gives 100+16+4 = 120, and any
                    ' other system gives 100+16-4-10+0 = 102. Constant columns such as aNumPag and
                    ' aLoc keep the column set fixed. aLocPdv and aCreCon repeat Loc and Cc under
                    ' the names the filter uses.
                    strCdx = ("SELECT   RfcFacturas.RfcFacturas_Factura AS aFactura, " & "  " &
                             "RfcFacturas.RfcFacturas_Fecha AS aFecha, " & "  " &
                             "RfcFacturas.RfcFacturas_Rfc AS aRfc, " & "  " &
                             "RfcClientes.RfcClientes_Nombre AS aNombre, " & "  " &
                             "RfcClientes.RfcClientes_ClaveCiudad AS aCveCiudad, " & "  " &
                             "RfcClientes.RfcClientes_Ciudad AS aCiudad, " & "  " &
                             "RfcFacturas.RfcFacturas_Subtotal AS aSubtotal, " & "  " &
                             "RfcFacturas.RfcFacturas_Iva AS aIva, " & "  " &
                             "CASE " &
                                 "    WHEN RfcFacturas.RfcFacturas_TipSis = 3 THEN " &
                                     "      ISNULL(RfcFacturas.RfcFacturas_Subtotal, 0) + " &
                                     "ISNULL(RfcFacturas.RfcFacturas_Iva, 0) + " &
                                     "ISNULL(RfcFacturas.RfcFacturas_RetIva, 0) " &
                                 "    ELSE " &
                                     "      ISNULL(RfcFacturas.RfcFacturas_Subtotal, 0) + " &
                                     "ISNULL(RfcFacturas.RfcFacturas_Iva, 0) - " &
                                     "ISNULL(RfcFacturas.RfcFacturas_RetIva, 0) - " &
                                     "ISNULL(RfcFacturas.RfcFacturas_RetIsr, 0) + " &
                                     "ISNULL(RfcFacturas.RfcFacturas_IepNet, 0) " &
                             "  END AS aTotal, " & "  " &
                             "RfcFacturas.RfcFacturas_Propina AS aPropina, " & "  " &
                             "RfcFacturas.RfcFacturas_FolioNota AS aFolioNota, " & "  " &
                             "RfcFacturas.RfcFacturas_StatusFac AS aStatusFac, " & "  " &
                             "RfcFacturas.RfcFacturas_Referencia AS aReferencia, " & "  " &
                             "RfcFacturas.RfcFacturas_RetIva AS aRetIva, " & "  " &
                             "RfcFacturas.RfcFacturas_RetIsr AS aRetIsr, " & "  " &
                             "RfcFacturas.RfcFacturas_FePed AS aFePed, " & "  " &
                             "RfcFacturas.RfcFacturas_FeFei AS aFeFei, " & "  " &
                             "RfcFacturas.RfcFacturas_FeAdu AS aFeAdu, " & "  " &
                             "RfcFacturas.RfcFacturas_FeCadOri AS aFeCadOri, " & "  " &
                             "RfcFacturas.RfcFacturas_FeSelDig AS aFeSelDig, " & "  " &
                             "RfcFacturas.RfcFacturas_FeFec AS aFeFec, " & "  " &
                             "RfcFacturas.RfcFacturas_FeNumCer AS aFeNumCer, " & "  " &
                             "RfcFacturas.RfcFacturas_FeNumApr AS aFeNumApr, " & "  " &
                             "RfcFacturas.RfcFacturas_FeAnoApr AS aFeAnoApr, " & "  " &
                             "RfcFacturas.RfcFacturas_FeSer AS aFeSer, " & "  " &
                             "RfcFacturas.RfcFacturas_FeImp AS aFeImp, " & "  " &
                             "RfcFacturas.RfcFacturas_FeSta AS aFeSta, " & "  " &
                             "RfcFacturas.RfcFacturas_FeCanc AS aFeCanc, " & "  " &
                             "RfcClientes.RfcClientes_Curp AS aCurp, " & "  " &
                             "RfcClientes.RfcClientes_Domicilio AS aDom, " & "  " &
                             "RfcClientes.RfcClientes_Colonia AS aCol, " & "  " &
                             "RfcClientes.RfcClientes_Cp AS aCp, " & "  " &
                             "RfcClientes.RfcClientes_Telefono AS aTel, " & "  " &
                             "RfcClientes.RfcClientes_Fax AS aFax, " & "  " &
                             "RfcClientes.RfcClientes_Folio AS aFol, " & "  " &
                             "RfcClientes.RfcClientes_Tipo AS aTip, " & "  " &
                             "RfcClientes.RfcClientes_ClaveIva AS aCveIva, " & "  " &
                             "RfcClientes.RfcClientes_Grupo AS aGpo, " & "  " &
                             "RfcClientes.RfcClientes_Email AS aEma, " & "  " &
                             "RfcClientes.RfcClientes_Num AS aNum, " & "  " &
                             "RfcClientes.RfcClientes_Mun AS aMun, " & "  " &
                             "RfcClientes.RfcClientes_CC AS aCC, " & "  " &
                             "RfcClientes.RfcClientes_Estado AS aEdo, " & "  " &
                             "RfcClientes.RfcClientes_Pais AS aPai, " & "  " &
                             "RfcFacturas.RfcFacturas_Cli AS aCli, " & "  " &
                             "RfcFacturas.RfcFacturas_Tip AS aTipo, " & "  " &
                             "RfcFacturas.RfcFacturas_Sfg AS aSfg, " & "  " &
                             "RfcFacturas.RfcFacturas_Uuid AS aUuid, " & "  " &
                             "RfcFacturas.RfcFacturas_FecCert AS aFecCert, " & "  " &
                             "RfcFacturas.RfcFacturas_Qrc AS aQrc, " & "  " &
                             "RfcFacturas.RfcFacturas_CadOriCerSat AS aCadOriCerSat, " & "  " &
                             "RfcFacturas.RfcFacturas_SelloSat AS aSelloSat, " & "  " &
                             "RfcFacturas.RfcFacturas_CertSat AS aCertSat, " & "  " &
                             "RfcFacturas.RfcFacturas_FolioFac AS aFolioFac, " & "  " &
                             "RfcFacturas.RfcFacturas_Tca AS aTca, " & "  " &
                             "RfcFacturas.RfcFacturas_Mon AS aMon, " & "  " &
                             "RfcFacturas.RfcFacturas_FecTkt AS aFecTkt, " & "  " &
                             "0 AS aNumPag, " & "  " &
                             "0.00 AS aSumPag, " & "  " &
                             "0.00 AS aSalPag, " & "  " &
                             "RfcFacturas.RfcFacturas_MulTkt AS aMulTkt, " & "  " &
                             "'-' AS aLoc, " & "  " &
                             "'-' AS aEve, " & "  " &
                             "'-' AS aFecTkt2, " & "  " &
                             "RfcFacturas.RfcFacturas_MetPag AS aMetPag, " & "  " &
                             "RfcFacturas.RfcFacturas_CtaPag AS aCtaPag, " & "  " &
                             "RfcFacturas.RfcFacturas_TipFac AS aTipFac, " & "  " &
                             "RfcFacturas.RfcFacturas_TipSis AS aTipSis, " & "  " &
                             "RfcFacturas.RfcFacturas_Dsc AS aDsc, " & "  " &
                             "'-' AS aDesMetPag, " & "  " &
                             "RfcFacturas.RfcFacturas_Loc AS aLoca, " & "  " &
                             "RfcFacturas.RfcFacturas_Cc AS aCrCo, " & "  " &
                             "RfcFacturas.RfcFacturas_ImpNet AS aImpNet, " & "  " &
                             "RfcFacturas.RfcFacturas_DscNet AS aDscNet, " & "  " &
                             "RfcFacturas.RfcFacturas_BasNet AS aBasNet, " & "  " &
                             "RfcFacturas.RfcFacturas_IvaNet AS aIvaNet, " & "  " &
                             "RfcFacturas.RfcFacturas_IepNet AS aIepNet, " & "  " &
                             "RfcFacturas.RfcFacturas_Loc AS aLocPdv, " & "  " &
                             "RfcFacturas.RfcFacturas_Cc AS aCreCon " &
"FROM   RfcClientes   INNER JOIN RfcFacturas ON RfcClientes.RfcClientes_Cli = RfcFacturas.RfcFacturas_Cli"
                    ) & " " & "WHERE RfcFacturas.RfcFacturas_Tip IN (" & PreparaStr("F") & ", " & PreparaStr("N") & ", " & PreparaStr("Z") & ") ORDER BY aFactura"


                Case 1
                    strCdx = ("SELECT * " &
                              "FROM vwRfcFacturas " &
                              "WHERE aCli = " & PreparaStr(mCli) & " AND (aTipo = " & PreparaStr("F") & " OR aTipo = " & PreparaStr("N") & " OR aTipo = " & PreparaStr("Z") & ")" &
                              " " & "ORDER BY aFactura")



                    ' For each (Uuid, client) pair, ROW_NUMBER ordered by NumPar descending marks
                    ' the latest movement as rn = 1, and its SalAnt - Imp becomes the balance.
                    ' Take movements NumPar 1 (500, 200) and NumPar 2 (300, 100): the balance is
                    ' 200. The LEFT JOIN keeps invoices with no movements, and ISNULL gives them
                    ' aTotal as their balance.
                    strCdx = (" WITH UltimoMov AS  " &
 "(      SELECT          RfcCdxPag_Uuid,          " &
 "RfcCdxPag_Cli,          " &
 "aSaldoFinal = RfcCdxPag_SalAnt - RfcCdxPag_Imp,          " &
 "rn = ROW_NUMBER() OVER (              PARTITION BY RfcCdxPag_Uuid, RfcCdxPag_Cli              ORDER BY RfcCdxPag_NumPar DESC          )      FROM RfcCdxPag  )  " &
                "SELECT      f.*,      aSaldoFinal = ISNULL(u.aSaldoFinal, f.aTotal)  " &
            "FROM vwRfcFacturas AS f  " &
            "LEFT JOIN UltimoMov AS u         ON u.RfcCdxPag_Uuid = f.aUuid        AND u.RfcCdxPag_Cli  = f.aCli        AND u.rn = 1 " &
                   "WHERE aCli = " & PreparaStr(mCli) &
            " AND (aTipo = " & PreparaStr("F") & " OR " & "aTipo = " & PreparaStr("N") & " OR " & "aTipo = " & PreparaStr("Z") & ") " & "ORDER BY aFactura ASC; ")

            End Select


            ' Each load creates a new DataSet, so rows from a previous load are not merged in.
            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDRFC)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblGrid")
            datCdx = dasCdx.Tables("tblGrid")
            ' datCdx, davCdx and the grid all share the same table. Disposing the DataSet in
            ' Finally does not empty its tables, so the loaded rows stay displayed.
            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tblGrid").DefaultView
                grdCdx.DataSource = davCdx
            End If

        Catch dtx As Exception
            MessageBox.Show(dtx.Message.ToString)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()

        End Try

    End Sub



    ''' <summary>
    ''' The defaults chosen here (cmbForPag 0, cmbStaFac 4, cmbCc 2) are the indexes that
    ''' Asigna_strFiltro treats as adding no condition.
    ''' </summary>
    Private Sub Inicializar_campos()

        cmbForPag.SelectedIndex = 0
        ErrorProv.SetError(txtEve, "")
        txtClaveConcepto.Text = ""
        lblCon.Text = ""
        txtRfc.Text = ""
        txtLoc.Text = ""
        txtCiudad.Text = ""
        ' The string "4" is converted to an Integer implicitly.
        cmbStaFac.SelectedIndex = "4"
        cmbCc.SelectedIndex = 2
        txtImpIni.Text = ""
        txtImpFin.Text = ""
        ' This sets the date pickers to the date range found in RfcCardex.
        Limite_Fechas()

        ' Localizar_Factura reads its SQL from strFac and writes its result to intFac. strFac must
        ' therefore be set before each call, and intFac copied right after, because the second
        ' call overwrites it.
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
    ''' Slots 1 through intMax are zeroed. Slot 0 is not used by this code.
    ''' </summary>
    Private Sub Inicializa_tot()
        For intI = 1 To intMax
            decTot(intI) = 0
        Next
    End Sub

    ''' <summary>
    ''' ExecuteScalar returns the first column of the first row. When there is no row, the Nothing
    ''' result converts to 0. Any failure, including a DBNull result that cannot convert, is caught
    ''' and also gives 0. The connection is disposed after each use, so its string is set again
    ''' before every Open.
    ''' </summary>
    Private Sub Localizar_Factura()

        Try
            cnnBDRFCfac.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfac.Open()

            cmdFac = New SqlCommand(strFac, cnnBDRFCfac)
            intFac = cmdFac.ExecuteScalar()

        Catch dtx As Exception
            intFac = 0
        Finally
            cmdFac.Dispose()
            cnnBDRFCfac.Close()
            cnnBDRFCfac.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Blank or whitespace input yields the bare word NULL without quotes. Otherwise apostrophes
    ''' are doubled and the trimmed text is quoted, so O'Neil becomes 'O''Neil'. The same output is
    ''' used both in SQL text and in DataColumn filter expressions.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" + strValor.Trim + "'"
        End If
    End Function

    ''' <summary>
    ''' MIN and MAX over an empty table return DBNull, which cannot be assigned to a Date. The inner
    ''' Catch then falls back to Today. The outer Catch leaves the pickers unchanged when the
    ''' connection itself fails.
    ''' </summary>
    Private Sub Limite_Fechas()
        Try
            cnnBDRFCFec.ConnectionString = modstrcnnBDRFC
            cnnBDRFCFec.Open()

            strRfc = "SELECT MIN(RfcCardex_Fecha) FROM RfcCardex"
            cmdRfc = New SqlCommand(strRfc, cnnBDRFCFec)
            Try
                datFecha1 = cmdRfc.ExecuteScalar()
            Catch dtx As Exception
                datFecha1 = Today
            End Try

            strRfc = "SELECT MAX(RfcCardex_Fecha) FROM RfcCardex"
            cmdRfc = New SqlCommand(strRfc, cnnBDRFCFec)
            Try
                datFecha2 = cmdRfc.ExecuteScalar()

            Catch dty As Exception
                datFecha2 = Today
            Finally : dtpFechaFin.MaxDate = DateTimePicker.MaximumDateTime : dtpFechaFin.Text = datFecha2.ToShortDateString
            End Try

            ' MinDate and MaxDate are applied to both pickers, so neither can be moved outside the
            ' recorded data range.
            dtpFechaIni.MinDate = datFecha1
            dtpFechaIni.MaxDate = datFecha2

            dtpFechaFin.MinDate = datFecha1
            dtpFechaFin.MaxDate = datFecha2

            dtpFechaIni.Text = datFecha1.ToShortDateString
            dtpFechaFin.Text = datFecha2.ToShortDateString


        Catch dtx As Exception
        Finally
            cmdRfc.Dispose()
            cnnBDRFCFec.Close()
            cnnBDRFCFec.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The modal catalog returns its choice in modClaveConcepto. An empty value means nothing was
    ''' picked, and focus returns to the key box.
    ''' </summary>
    Private Sub cmsConsCon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsConsCon.Click
        Dim frm As New frmRfc_CatalogoConceptos
        frm.ShowDialog()
        frm.Dispose()
        If modClaveConcepto = "" Then
            txtClaveConcepto.Focus()
        Else
            txtClaveConcepto.Text = modClaveConcepto
            Leer_Concepto()
        End If
    End Sub

    ''' <summary>
    ''' The key is sent as a parameter, with blank text sent as DBNull. lblCon gets the trimmed
    ''' second column (ordinal 1) of the first row found. When no row matches, lblCon keeps its
    ''' previous text.
    ''' </summary>
    Private Sub Leer_Concepto()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            Dim objClave As Object = If(txtClaveConcepto.Text.Trim = "", CObj(DBNull.Value), CObj(txtClaveConcepto.Text.Trim))
            strConceptos = "SELECT * FROM RfcConceptos WHERE RfcConceptos_ClaveConcepto = @ClaveConcepto"
            cmdConceptos = New SqlCommand(strConceptos, cnnBDRFC)
            cmdConceptos.Parameters.AddWithValue("@ClaveConcepto", objClave)
            dapConceptos.SelectCommand = New SqlCommand(strConceptos, cnnBDRFC)
            dapConceptos.SelectCommand.Parameters.AddWithValue("@ClaveConcepto", objClave)

            darConceptos = cmdConceptos.ExecuteReader()
            If darConceptos.HasRows Then
                If darConceptos.Read Then
                    lblCon.Text = (darConceptos.GetString(1)).Trim
                End If

            End If

        Catch dts As Exception
            MessageBox.Show(dts.Message.ToString)
        Finally
            If cmdConceptos IsNot Nothing Then cmdConceptos.Dispose()
            dapConceptos.Dispose()
            If darConceptos IsNot Nothing Then darConceptos.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' This runs whatever SQL is in strCdx2 at the time of the call, so strCdx2 must be set first.
    ''' It only exposes the result through datCdx2 and davCdx2; nothing is bound here.
    ''' </summary>
    Private Sub Cargar_Vista()
        Try

            cnnBDRFCCdx2.ConnectionString = modstrcnnBDRFC
            cnnBDRFCCdx2.Open()

            dapCdx2.SelectCommand = New SqlClient.SqlCommand(strCdx2, cnnBDRFCCdx2)
            dasCdx2 = New DataSet
            dapCdx2.Fill(dasCdx2, "tblCdx2")
            datCdx2 = dasCdx2.Tables("tblCdx2")
            If Not dasCdx2 Is Nothing Then
                davCdx2 = New DataView
                davCdx2 = dasCdx2.Tables("tblCdx2").DefaultView

            End If
        Catch dtx As Exception
            MessageBox.Show(dtx.Message.ToString)
        Finally
            dapCdx2.Dispose()
            dasCdx2.Dispose()
            cnnBDRFCCdx2.Close()
            cnnBDRFCCdx2.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The query filters on a fixed RFC literal and keeps the rows in datCdx3 and davCdx3, which
    ''' carry the full vwRfcFacturas column set.
    ''' </summary>
    Private Sub Cargar_Vista3()
        Try

            cnnBDRFCCdx3.ConnectionString = modstrcnnBDRFC
            cnnBDRFCCdx3.Open()

            strCdx3 = "SELECT * FROM vwRfcFacturas WHERE aRfc = " & PreparaStr("AAAAA")

            dapCdx3.SelectCommand = New SqlClient.SqlCommand(strCdx3, cnnBDRFCCdx3)
            dasCdx3 = New DataSet
            dapCdx3.Fill(dasCdx3, "tblCdx3")
            datCdx3 = dasCdx3.Tables("tblCdx3")
            If Not dasCdx3 Is Nothing Then
                davCdx3 = New DataView
                davCdx3 = dasCdx3.Tables("tblCdx3").DefaultView

            End If
        Catch dtx As Exception
            MessageBox.Show(dtx.Message.ToString)
        Finally
            dapCdx3.Dispose()
            dasCdx3.Dispose()
            cnnBDRFCCdx3.Close()
            cnnBDRFCCdx3.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' On Enter or Down, the key is left-padded with zeros to four characters, so "7" becomes
    ''' "0007". The pad count is 4 minus the length, so the text must be at most four characters
    ''' long. Changing Text raises TextChanged, which looks up the concept once the length reaches
    ''' MaxLength.
    ''' </summary>
    Private Sub txtClaveConcepto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClaveConcepto.KeyDown
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Down Then
            If Len(txtClaveConcepto.Text) = 0 Then
                txtClaveConcepto.Focus()
            Else
                txtClaveConcepto.Text = StrDup(4 - Len(txtClaveConcepto.Text), "0") & txtClaveConcepto.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter, Tab and Esc are marked handled so they do not insert characters. Any other key that
    ''' is neither a digit nor a control character, such as Backspace, is rejected.
    ''' </summary>
    Private Sub txtClaveConcepto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClaveConcepto.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        Else
            If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The database lookup runs only once the key fills MaxLength, not on every keystroke.
    ''' </summary>
    Private Sub txtClaveConcepto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClaveConcepto.TextChanged
        If Len(txtClaveConcepto.Text) = txtClaveConcepto.MaxLength Then
            Leer_Concepto()
        End If

    End Sub


    Private Sub chkEve_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEve.CheckedChanged

    End Sub

    ''' <summary>
    ''' While bLoad is True, setting this control in code does not reprocess the grid.
    ''' </summary>
    Private Sub cmbForPag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbForPag.SelectedIndexChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub

    Private Sub txtLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        If bLoad = False Then
            Procesa_grid()

        End If
    End Sub

    Private Sub ChkNot_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNot.CheckedChanged
        If bLoad = False Then
            Procesa_grid()
        End If

    End Sub

    Private Sub chkSaldo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaldo.CheckedChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub

    ''' <summary>
    ''' Index 1 checks chkSaldo and any other index unchecks it. Changing chkSaldo.Checked raises
    ''' its own handler, which also calls Procesa_grid before the call below.
    ''' </summary>
    Private Sub cmbCc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCc.SelectedIndexChanged
        If bLoad = False Then
            If cmbCc.SelectedIndex = 1 Then
                chkSaldo.Checked = True
            Else
                chkSaldo.Checked = False
            End If
            Procesa_grid()
        End If
    End Sub



    ''' <summary>
    ''' This blanks the total labels. Inicializa_tot is the routine that zeroes the decTot slots
    ''' themselves.
    ''' </summary>
    Private Sub Inicializa_Totales()
        lblRegistros.Text = ""
        lblSubtotal.Text = ""

        lblIva.Text = ""
        lblIeps.Text = ""
        lblTotal.Text = ""
        lblPropina.Text = ""
        lblIsh.Text = ""
    End Sub

    ''' <summary>
    ''' The modal event form returns its choice in mEve. A non-empty choice is copied to txtEve and
    ''' strLocEveX before Proceso_Evento runs, and the wait cursor stays until that processing ends.
    ''' </summary>
    Private Sub ConsultarEventosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarEventosToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor

        Dim frm As New frmRfc_ConsultarEventos
        frm.ShowDialog()
        frm.Dispose()

        If mEve = "" Then
            txtEve.Focus()
        Else
            txtEve.Text = mEve
            strLocEveX = mEve
            Proceso_Evento()
        End If
        Cursor.Current = Cursors.Default
    End Sub

End Class
