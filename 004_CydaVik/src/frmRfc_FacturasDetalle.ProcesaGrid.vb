' Filters a grid of invoices through a DataView row filter built from the on-screen criteria, and
' keeps a multi-row selection when mRecEle is 1. Load raises bLoad while combos and fields are set
' up, then shows the grid and applies the first filter. Each criteria handler calls Procesa_grid,
' which detaches the grid, lets Ejecuta_Proceso rebuild the filter and totals, reattaches davCdx
' and restores the selection from SelectedKeys. Mouse handlers keep FilasSeleccionadas (DataRow
' objects) and SelectedKeys (aFactura strings) in step, and a double click leaves the chosen
' invoice and date in shared fields. Event lookup queries RfcEve day by day on one open
' connection.
Imports System.Globalization

Partial Public Class frmRfc_FacturasDetalle
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' bLoad is True only around Carga_Combo and Inicializar_campos, so the change handlers fired
    ''' while fields are filled skip refiltering; the grid is then shown and filtered once. Later
    ''' changes such as cmbStaFac.SelectedIndex run with bLoad False, so its handler refilters
    ''' again.
    ''' </summary>
    Private Sub frmRfc_FacturasDetalle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oLogo1 As claseLogoSierra

        Dim oRsz As claseResizeForm
        Try
            ' A missing or unreadable image file is ignored here; the logo is replaced later from
            ' claseLogoSierra.
            PicLogo.Image = Bitmap.FromFile(modPathImag & "\sierra1x.png")
        Catch ept As Exception

        End Try
        PicLogo.Visible = False

        ' These shared strings are reset so a filter, sort or chosen invoice from an earlier
        ' opening does not carry over; modStrFactura stays empty unless a row is double-clicked.
        modStrFiltro = ""
        modStrSort = ""
        modStrFactura = ""
        Tool_tips()
        bLoad = True
        Carga_Combo()
        Inicializar_campos()
        bLoad = False
        Exhibe_grid()
        Procesa_grid()

        ' Status index 1 maps to aTipo = F in Ejecuta_Proceso, so this mode locks the list to that
        ' type.
        If mSoloFac = 1 Then
            cmbStaFac.SelectedIndex = 1
            cmbStaFac.Enabled = False
        End If
        chkEve.Visible = True 'Evento
        txtEve.Text = ""
        chkEve.Checked = False

        ' With mRecEle 1, cmbCc index 1 maps to aCreCon = 1 and status to aTipo = F.
        If mRecEle = 1 Then
            cmbCc.SelectedIndex = 1
            cmbStaFac.SelectedIndex = 1
        End If

        cmbSistema.SelectedIndex = 0

        ActualizaColumnasImpuesto()

        oRsz = New claseResizeForm
        oRsz.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdCdx
        oRsz.ResizeGrid()
        CenterToScreen()

        oLogo1 = New claseLogoSierra
        oLogo1.clase_ExhibeLogo()
        Try
            PicLogo.Image = oLogo1.clase_picLogo1c
        Catch ept As Exception

        End Try
        Try
            Me.Icon = oLogo1.clase_icon
        Catch ept As Exception

        End Try

        txtRfc.Focus()

    End Sub

    ''' <summary>
    ''' The hit row is an index into the filtered view davCdx, so clicks outside its range are
    ''' ignored. Ctrl toggles one row, Shift adds a range, and a plain click resets to a single row;
    ''' both lists are updated together so Procesa_grid can rebuild rows from keys after a refilter.
    ''' </summary>
    Private Sub grdCdx_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdCdx.MouseDown
        Dim hti As DataGrid.HitTestInfo = grdCdx.HitTest(e.X, e.Y)
        If hti.Type = DataGrid.HitTestType.Cell Or hti.Type = DataGrid.HitTestType.RowHeader Then
            Dim rowIndex As Integer = hti.Row
            ' Validar que el índice esté dentro del rango
            If rowIndex < 0 Or rowIndex >= davCdx.Count Then
                Return
            End If
            Dim drv As DataRowView = davCdx(rowIndex)
            Dim row As DataRow = drv.Row
            Dim key As String = row("aFactura").ToString()

            If mRecEle = 1 AndAlso (ModifierKeys And Keys.Control) = Keys.Control Then
                ' Toggle de la fila clickeada
                If FilasSeleccionadas.Contains(row) Then
                    FilasSeleccionadas.Remove(row)
                    If SelectedKeys.Contains(key) Then SelectedKeys.Remove(key)
                Else
                    FilasSeleccionadas.Add(row)
                    If Not SelectedKeys.Contains(key) Then SelectedKeys.Add(key)
                End If

            ElseIf mRecEle = 1 AndAlso (ModifierKeys And Keys.Shift) = Keys.Shift Then
                ' Rango entre último clic y ésta
                If FilasSeleccionadas.Count > 0 Then
                    ' The range runs from the grid's current row to the clicked row in either
                    ' direction; for current 5 and clicked 2, step is -1 and rows 5, 4, 3, 2 are
                    ' added. A range only adds rows and never removes existing ones.
                    Dim inicio As Integer = grdCdx.CurrentRowIndex
                    Dim fin As Integer = rowIndex
                    Dim step0 As Integer = If(inicio <= fin, 1, -1)
                    For i As Integer = inicio To fin Step step0
                        Dim drvRango As DataRowView = davCdx(i)
                        Dim rowRango As DataRow = drvRango.Row
                        Dim keyRango As String = rowRango("aFactura").ToString()
                        If Not FilasSeleccionadas.Contains(rowRango) Then
                            FilasSeleccionadas.Add(rowRango)
                            If Not SelectedKeys.Contains(keyRango) Then SelectedKeys.Add(keyRango)
                        End If
                    Next
                Else
                    ' Si no hay preexistentes, sólo ésta
                    FilasSeleccionadas.Add(row)
                    If Not SelectedKeys.Contains(key) Then SelectedKeys.Add(key)
                End If
            Else
                ' Clic común sin Ctrl ni Shift: single‐select
                FilasSeleccionadas.Clear()
                SelectedKeys.Clear()
                FilasSeleccionadas.Add(row)
                SelectedKeys.Add(key)
            End If
            ' Repaints the grid after the selection lists change.
            grdCdx.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' Highlights the grid's current row; FilasSeleccionadas and SelectedKeys are not touched.
    ''' </summary>
    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub
    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick
        If grdCdx.CurrentRowIndex <> -1 Then
            ' The trimmed invoice number is left in modStrFactura; if aFecha cannot be converted,
            ' the date falls back to today.
            modStrFactura = davCdx.Item(grdCdx.CurrentRowIndex).Item("aFactura").ToString().Trim()
            Try
                mdatFecFac = davCdx.Item(grdCdx.CurrentRowIndex).Item("aFecha")
            Catch ex As Exception
                mdatFecFac = Today.Date
            End Try
            ' The form closes only in the mRecEle or mRepCanc modes; otherwise it stays open with
            ' the values set.
            If mRecEle = 1 Then
                Me.Close()
            End If
            If mRepCanc = 1 Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub Cargar_Eventos()
        ' The connection is opened once for the whole loop; Leer_Evento needs it open and does not
        ' open it itself.
        cnnBDRFCEve.ConnectionString = modstrcnnBDRFC
        cnnBDRFCEve.Open()
        For intI = 0 To davCdx.Count - 1
            Try
                strTem = davCdx.Item(intI).Item("aFeAdu")
            Catch ex As Exception
                strTem = ""
            End Try
            Try
                ' Mid is 1-based, so this is the fourth character of aFeAdu; it returns an empty
                ' string for shorter text instead of throwing.
                strLocEveX = Mid(strTem, 4, 1)
            Catch ex As Exception
                strLocEveX = ""
            End Try
            If strLocEveX = "8" Then
                strLocEveX = strLocEveX
            End If
            Try
                datFecTkt = davCdx.Item(intI).Item("aFecTkt")
            Catch ex As Exception
                datFecTkt = Today.Date
            End Try
            strFechaG = Format(datFecTkt, "yyyyMMdd").ToString
            Try
                strMulTkt = davCdx.Item(intI).Item("aMulTkt")
            Catch ex As Exception
                strMulTkt = "0"
            End Try
            ' First tries the ticket date itself, passed through strFechaG and strLocEveX.
            Leer_Evento()
            If Not bolExiste Then
                datFecEveX = datFecTkt
                ' Walks back up to 30 days, one day per pass; for a ticket on the 15th it tries
                ' the 14th, then the 13th, and stops at the first day with a matching event.
                For intJ = 1 To 30
                    datFecEveX = datFecEveX.AddDays(-1)
                    strFechaG = Format(datFecEveX, "yyyyMMdd").ToString
                    Leer_Evento()
                    If bolExiste Then
                        Exit For
                    End If
                Next
                If Not bolExiste Then
                    strFecTkt = ""
                    strLocEve = ""
                    strNumEve = ""
                Else
                    ' Even when the event is found on an earlier day, aFecTkt2 shows the ticket
                    ' date, not the event date.
                    strFecTkt = datFecTkt.ToShortDateString
                End If
            Else
                strFecTkt = datFecTkt.ToShortDateString
            End If
            ' Write-back failures, such as a missing column, are ignored one column at a time.
            Try
                davCdx.Item(intI).Item("aLoc") = strLocEve
            Catch ex As Exception

            End Try
            Try
                davCdx.Item(intI).Item("aEve") = strNumEve
            Catch ex As Exception

            End Try
            Try
                davCdx.Item(intI).Item("aFecTkt2") = strFecTkt
            Catch ex As Exception

            End Try
            ' Rows marked as multi-ticket get an "M_" prefix on aNombre.
            If strMulTkt = "1" Then
                davCdx.Item(intI).Item("aNombre") = "M_" & davCdx.Item(intI).Item("aNombre")
            End If
        Next
        cnnBDRFCEve.Close()
        cnnBDRFCEve.Dispose()
    End Sub
    ''' <summary>
    ''' Uses the shared strLocEveX and strFechaG as query parameters and reports through bolExiste,
    ''' strNumEve, datFecEve, strLocEve and strNomEve. Only the first matching row is read, by
    ''' ordinals 0 to 3 of SELECT *, so RfcEve's column order matters. strLocEve goes through CInt,
    ''' so "007" becomes "7" and non-numeric text becomes empty. On a query error a message box is
    ''' shown and bolExiste stays False.
    ''' </summary>
    Private Sub Leer_Evento()
        Try
            bolExiste = False
            strEve = "SELECT * FROM RfcEve WHERE RfcEve_Loc = @Loc AND RfcEve_Fec = @Fec"
            cmdEve = New SqlClient.SqlCommand(strEve, cnnBDRFCEve)
            cmdEve.Parameters.AddWithValue("@Loc", strLocEveX)
            cmdEve.Parameters.AddWithValue("@Fec", strFechaG)
            dapEve.SelectCommand = New SqlClient.SqlCommand(strEve, cnnBDRFCEve)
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
                    Try
                        strLocEve = CStr(CInt(darEve.GetString(2).Trim))
                    Catch ex As Exception
                        strLocEve = ""
                    End Try
                    Try
                        strNomEve = darEve.GetString(3).Trim
                    Catch ex As Exception
                        strNomEve = ""
                    End Try
                    bolExiste = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdEve.Dispose()
            dapEve.Dispose()
            ' The reader must be closed before the next call, because SqlClient allows only one
            ' open reader per connection unless multiple active result sets are enabled.
            If darEve IsNot Nothing Then darEve.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites amounts so credit notes (aTipo N) are negative: subtotal 100 and IVA 16 become
    ''' -100, -16 and a total of -116. Other types keep their sign and get aTotal recomputed as
    ''' subtotal plus IVA. The grid's current row is moved through every view row on the way.
    ''' </summary>
    Private Sub Carga_Subtotal4()
        If davCdx.Count > 0 Then
            intMax = davCdx.Count
            For intI = 0 To davCdx.Count - 1
                grdCdx.CurrentRowIndex = intI
                Try
                    grdCdx.UnSelect(intI)
                Catch ex As Exception
                End Try
                Try
                    strFactura = davCdx.Item(grdCdx.CurrentRowIndex).Item("aFactura").ToString.Trim
                Catch ex As Exception
                    strFactura = ""
                End Try
                Try
                    decSubTotal = davCdx.Item(grdCdx.CurrentRowIndex).Item("aSubtotal")
                Catch ex As Exception
                    decSubTotal = 0
                End Try
                Try
                    decIva = davCdx.Item(grdCdx.CurrentRowIndex).Item("aIva")
                Catch ex As Exception
                    decIva = 0
                End Try
                Try
                    strTipo = davCdx.Item(grdCdx.CurrentRowIndex).Item("aTipo").ToString.Trim
                Catch ex As Exception
                    strTipo = ""
                End Try
                If strTipo = "N" Then
                    davCdx.Item(grdCdx.CurrentRowIndex).Item("aSubtotal") = -1 * decSubTotal
                    davCdx.Item(grdCdx.CurrentRowIndex).Item("aIva") = -1 * decIva
                    davCdx.Item(grdCdx.CurrentRowIndex).Item("aTotal") = -1 * (decSubTotal + decIva)
                Else
                    davCdx.Item(grdCdx.CurrentRowIndex).Item("aSubtotal") = decSubTotal
                    davCdx.Item(grdCdx.CurrentRowIndex).Item("aIva") = decIva
                    davCdx.Item(grdCdx.CurrentRowIndex).Item("aTotal") = (decSubTotal + decIva)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Every criteria control below refilters on change unless the form is still loading.
    ''' </summary>
    Private Sub txtRfc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRfc.TextChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub
    Private Sub txtCiudad_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCiudad.TextChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub
    Private Sub txtFacIni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFacIni.TextChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub
    Private Sub txtFacFin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFacFin.TextChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub
    Private Sub dtpFechaIni_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFechaIni.ValueChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub
    Private Sub dtpFechaFin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFechaFin.ValueChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub
    Private Sub txtImpIni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtImpIni.TextChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub
    Private Sub txtImpFin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtImpFin.TextChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub
    Private Sub cmbStaFac_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStaFac.SelectedIndexChanged
        If bLoad Then Exit Sub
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
    ''' <summary>
    ''' An empty modClaveRfc after the catalog dialog closes means nothing was chosen. Setting
    ''' txtRfc.Text raises TextChanged, which already refilters when bLoad is False, so the explicit
    ''' Procesa_grid call runs the filter once more.
    ''' </summary>
    Private Sub Proceso_consultaClientes()
        Dim frmCli As frmRfc_CatalogoClientes
        frmCli = New frmRfc_CatalogoClientes
        frmCli.ShowDialog()
        frmCli.Dispose()
        If modClaveRfc = "" Then
            txtRfc.Focus()
        Else
            txtRfc.Text = modClaveRfc
            Procesa_grid()
        End If
    End Sub
    Private Sub Proceso_consultaCiudades()
        Dim frmCd As frmRfc_CatalogoCiudades
        frmCd = New frmRfc_CatalogoCiudades
        frmCd.ShowDialog()
        frmCd.Dispose()
        ' The choice is tested through modClaveCiudad, but the box receives modNombreCiudad
        ' because the filter matches aCiudad by name.
        If modClaveCiudad = "" Then
            txtCiudad.Focus()
        Else
            txtCiudad.Text = modNombreCiudad
            Procesa_grid()
        End If
    End Sub

    Private Sub Procesa_grid()
        ' Rows may disappear under the new filter, so the row list is cleared and rebuilt from
        ' SelectedKeys. The DataSource is detached while the filter is rebuilt.
        FilasSeleccionadas.Clear()
        grdCdx.DataSource = Nothing
        Ejecuta_Proceso()
        grdCdx.DataSource = davCdx
        If mRecEle = 1 AndAlso SelectedKeys IsNot Nothing AndAlso SelectedKeys.Count > 0 Then
            ' The rebuild scans the whole table, not the view, so a kept key whose row the new
            ' filter hides is still added to FilasSeleccionadas.
            For Each row As DataRow In davCdx.Table.Rows
                Dim key As String = row("aFactura").ToString()
                If SelectedKeys.Contains(key) AndAlso Not FilasSeleccionadas.Contains(row) Then
                    FilasSeleccionadas.Add(row)
                End If
            Next
        End If
    End Sub

    Private Sub Ejecuta_Proceso()
        Dim cNot As String = String.Empty
        Dim decImp As Decimal
        If ChkNot.Checked Then
            cNot = "NOT"
        End If
        ' Quotes are doubled and EscapaLike is applied, then '*' on both sides makes a contains
        ' match on RFC and city.
        strFilRfc = "(aRfc LIKE '*" & EscapaLike(Replace(txtRfc.Text, "'", "''")) & "*')"
        strFilCiudad = "(aCiudad LIKE '*" & EscapaLike(Replace(txtCiudad.Text, "'", "''")) & "*')"
        strFilMetPag = "(aMetPag = " & PreparaStr(Mid(CStr(cmbForPag.SelectedItem), 1, 2)) & ")"
        ' This value is always replaced by the cmbCc selection below.
        strFilConCre = "(aCreCon = " & PreparaStr(CStr(cmbForPag.SelectedIndex)) & ")"
        strFilLoc = "(aLocPdv = " & PreparaStr(txtLoc.Text) & ")"

        ' Status map: 0 is aTipo Z, 1 is F, 2 is N, 3 is aSfg = 1, and 4 adds no status condition.
        Select Case cmbStaFac.SelectedIndex
            Case 0
                strFilStatus = "(aTipo = " & PreparaStr("Z") & ")"
            Case 1
                strFilStatus = "(aTipo = " & PreparaStr("F") & ")"
            Case 2
                strFilStatus = "(aTipo = " & PreparaStr("N") & ")"
            Case 3
                strFilStatus = "(aSfg = " & PreparaStr("1") & ")"
            Case 4
                strFilStatus = ""
        End Select

        Select Case cmbCc.SelectedIndex
            Case 0
                strFilConCre = "(aCreCon = " & PreparaStr("0") & ")"
            Case 1
                strFilConCre = "(aCreCon = " & PreparaStr("1") & ")"
            Case Else
                strFilConCre = ""
        End Select

        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd").ToString
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd").ToString
        ' The end date gets 23:59:59 so rows from the whole last day pass; both dates are
        ' short-date strings in the current culture.
        strFilFecha = "(aFecha >= " & PreparaStr(dtpFechaIni.Value.ToShortDateString) & " AND aFecha <= " & PreparaStr(dtpFechaFin.Value.ToShortDateString & " 23:59:59") & ")"
        ' Empty bounds make an open range, from "0" up to eight nines for the invoice number and
        ' up to twelve nines for the amount.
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
        strFilFactura = "(aFactura >= " & PreparaStr(strFacIni) & " AND aFactura <= " & PreparaStr(strFacFin) & ")"
        If Len(txtImpIni.Text) = 0 Then
            strImpIni = "0"
        ElseIf Decimal.TryParse(txtImpIni.Text, NumberStyles.Currency, CultureInfo.CurrentCulture, decImp) Then
            strImpIni = decImp.ToString(CultureInfo.InvariantCulture)
        Else
            strImpIni = "0"
        End If
        If Len(txtImpFin.Text) = 0 Then
            strImpFin = StrDup(12, "9")
        ElseIf Decimal.TryParse(txtImpFin.Text, NumberStyles.Currency, CultureInfo.CurrentCulture, decImp) Then
            strImpFin = decImp.ToString(CultureInfo.InvariantCulture)
        Else
            strImpFin = StrDup(12, "9")
        End If
        ' Amounts are inserted unquoted so aTotal is compared as a number.
        strFilTotal = "(aTotal >= " & strImpIni & " AND aTotal <= " & strImpFin & ")"
        strFiltro = ""
        ' Date, invoice and amount conditions always apply; the rest are appended only when set.
        ' cmbForPag index 0 and cmbCc index 2 mean no restriction, and the payment method matches
        ' the first two characters of the selected item.
        strFiltro = strFilFecha & " AND " & strFilFactura & " AND " & strFilTotal
        If Len(txtRfc.Text.Trim) > 0 Then
            strFiltro = strFiltro & " AND " & strFilRfc
        End If
        If Len(txtCiudad.Text) > 0 Then
            strFiltro = strFiltro & " AND " & strFilCiudad
        End If
        If strFilStatus = "" Then
        Else
            If Len(strFilStatus) > 0 Then
                strFiltro = strFiltro & " AND " & strFilStatus
            End If
        End If
        If cmbForPag.SelectedIndex = 0 Then
        Else
            strFiltro = strFiltro & " AND " & strFilMetPag
        End If
        If cmbCc.SelectedIndex = 2 Then
        Else
            strFiltro = strFiltro & " AND " & strFilConCre
        End If
        If txtLoc.Text <> "" Then
            strFiltro = strFiltro & " AND " & strFilLoc
        End If

        '** Filtro por saldo
        If mRecEle = 1 AndAlso chkSaldo.Checked Then
            strFiltro &= " AND aSaldoFinal > 0 "
        End If

        ' cmbSistema index 0 adds nothing; index n maps to aTipSis = n - 1, so index 1 filters on
        ' "0".
        If cmbSistema.SelectedIndex = 0 Then
            strFiltro = strFiltro
        Else
            strFiltro = strFiltro & " AND aTipSis = " & PreparaStr(CStr(cmbSistema.SelectedIndex - 1)) & ""
        End If

        ' The filter is applied to the view and a copy is kept in modStrFiltro; totals are then
        ' reset, calculated and shown, in that order.
        davCdx.RowFilter = (strFiltro)
        modStrFiltro = strFiltro
        Inicializa_Totales()
        Calcula_totales()
        Exhibe_Totales()
    End Sub

End Class
