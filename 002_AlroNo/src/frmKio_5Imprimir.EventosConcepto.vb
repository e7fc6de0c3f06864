' Handles the concept-entry part of the print form: a key, quantity and unit price typed into
' three text boxes become a row in davCardex, the view behind grdCardex, and the subtotal, IVA and
' total labels are rebuilt from that view. A four-character key triggers the concept lookup, and
' key 5000 also queries the RFC database for what was already invoiced on the selected day and
' proposes the remainder as the price. Each box filters keystrokes, moves forward on Down/Enter
' and back on Up/Escape. Proceso_BorraModifica validates, adjusts the price for IVA, calls
' Registra_EnGrid, which calls Calcula_total, and then clears the entry boxes. The shared
' decSubtotal, decIva and decTotal fields are overwritten by Calcula_total, and the tip handlers
' add decPropina on top afterwards.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

#Region "Ingresa Clave Concepto"
    ''' <summary>
    ''' TextChanged also fires on text set by code (key padding, grid clicks, btnProp), so any path
    ''' that reaches four characters runs Proceso_claveConcepto, which sets bolErrorConcepto before
    ''' it is read.
    ''' </summary>
    Private Sub txtClaveConcepto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClaveConcepto.TextChanged
        If Len(txtClaveConcepto.Text) = 4 Then
            Proceso_claveConcepto()
            If bolErrorConcepto = False Then
                If txtClaveConcepto.Text = "5000" Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    ' aFecha is matched against this eight-digit year-month-day string.
                    strFechaG = Format(modFecha.Value.Date, "yyyyMMdd").ToString
                    strSfg = "1"
                    Dim objSum As Object
                    Dim bolFallaSum As Boolean = False
                    ' One connection serves all four sums and is closed and disposed once they
                    ' finish.
                    cnnBDRFC.ConnectionString = modstrcnnBDRFC
                    cnnBDRFC.Open()
                    ' The first pair of sums filters on aTipo "F" and the second pair on aSfg "1";
                    ' each pair is a subtotal plus its IVA.
                    strSum = "SELECT SUM(aSubtotal) FROM vwRfcFacturas WHERE aFecha = " & PreparaStr(strFechaG) & " AND aTipo = " & PreparaStr("F")
                    cmdSum = New SqlClient.SqlCommand(strSum, cnnBDRFC)
                    Try
                        ' SUM over no matching rows returns DBNull, which is taken as 0 on a day
                        ' with no invoices. A failed query marks bolFallaSum. The same holds for
                        ' the three sums below.
                        objSum = cmdSum.ExecuteScalar()
                        decSubF = If(IsDBNull(objSum), 0D, objSum)
                    Catch ex As Exception
                        decSubF = 0
                        bolFallaSum = True
                    End Try
                    strSum = "SELECT SUM(aIva) FROM vwRfcFacturas WHERE aFecha = " & PreparaStr(strFechaG) & " AND aTipo = " & PreparaStr("F")
                    cmdSum = New SqlClient.SqlCommand(strSum, cnnBDRFC)
                    Try
                        objSum = cmdSum.ExecuteScalar()
                        decIvaF = If(IsDBNull(objSum), 0D, objSum)
                    Catch ex As Exception
                        decIvaF = 0
                        bolFallaSum = True
                    End Try
                    strSum = "SELECT SUM(aSubtotal) FROM vwRfcFacturas WHERE aFecha = " & PreparaStr(strFechaG) & " AND aSfg = " & PreparaStr("1")
                    cmdSum = New SqlClient.SqlCommand(strSum, cnnBDRFC)
                    Try
                        objSum = cmdSum.ExecuteScalar()
                        decFacGloF = If(IsDBNull(objSum), 0D, objSum)
                    Catch ex As Exception
                        decFacGloF = 0
                        bolFallaSum = True
                    End Try
                    strSum = "SELECT SUM(aIva) FROM vwRfcFacturas WHERE aFecha = " & PreparaStr(strFechaG) & " AND aSfg = " & PreparaStr("1")
                    cmdSum = New SqlClient.SqlCommand(strSum, cnnBDRFC)
                    Try
                        objSum = cmdSum.ExecuteScalar()
                        decFacGloIvaF = If(IsDBNull(objSum), 0D, objSum)
                    Catch ex As Exception
                        decFacGloIvaF = 0
                        bolFallaSum = True
                    End Try
                    decTotF = decSubF + decIvaF
                    decFacGloTotF = decFacGloF + decFacGloIvaF
                    cnnBDRFC.Close()
                    cnnBDRFC.Dispose()
                    ' One failed sum discards the whole entry, because a 0 taken from a failed
                    ' query would make the remaining amount look larger than it is.
                    If bolFallaSum Then
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        MessageBox.Show("No se pudo consultar lo facturado del dia " & modFecha.Value.ToShortDateString & ". Intente de nuevo.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtClaveConcepto.Text = ""
                        lblDescripcionConcepto.Text = ""
                        txtClaveConcepto.Focus()
                        Exit Sub
                    End If
                    ' Mid is 1-based, so this reads character 9 of mVecRfc; when it is "1" both
                    ' invoiced groups are subtracted, otherwise only the aTipo "F" group.
                    ' modIvaIncluido picks gross (mTotal) or net (mNeto): e.g. 1,160.00 - 500.00 -
                    ' 160.00 leaves 500.00.
                    If Mid(mVecRfc, 9, 1) = "1" Then
                        If modIvaIncluido = "1" Then
                            decUnit = mTotal - decTotF - decFacGloTotF
                        Else
                            decUnit = mNeto - decSubF - decFacGloF
                        End If
                    Else
                        If modIvaIncluido = "1" Then
                            decUnit = mTotal - decTotF
                        Else
                            decUnit = mNeto - decSubF
                        End If
                    End If
                    ' Only an exact zero counts as fully invoiced; any other result, negative
                    ' included, is shown and proposed.
                    If decUnit = 0 Then
                        Beep()
                        MessageBox.Show("La Venta del dia " & modFecha.Value.ToShortDateString & ", ya fué Facturada.", "Venta del Dia Facturada...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtClaveConcepto.Enabled = True
                        txtClaveConcepto.Text = ""
                        lblDescripcionConcepto.Text = ""
                        txtCantidad.Text = ""
                        txtUnitario.Text = ""
                        txtClaveConcepto.Focus()
                        Exit Sub
                    End If
                    MessageBox.Show("Venta del dia " & modFecha.Value.ToShortDateString & vbCr & vbCr & " VENTA DEL DIA" & vbCr & Format(mNeto, "#,##0.00") & " Venta Neta " & vbCr & Format(mIva, " #,##0.00") & " Iva" & vbCr & _
                                    Format(mTotal, "#,##0.00") & " Venta Total" & vbCr & vbCr & "FACTURADO" & vbCr & _
                                    Format(decSubF, "#,##0.00") & " Facturado " & vbCr & Format(decIvaF, "  #,##0.00") & " Iva" & vbCr & _
                                    Format(decTotF, "#,##0.00") & " Total Facturado" & vbCr & vbCr & "FACTURADO GLOBAL" & vbCr & _
                                    Format(decFacGloF, "#,##0.00") & " Facturado Global " & vbCr & Format(decFacGloIvaF, "  #,##0.00") & " Iva" & vbCr & _
                                    Format(decFacGloTotF, "#,##0.00") & " Total Facturado Global " & vbCr & vbCr & "POR FACTURAR" & vbCr & Format(decUnit, "#,##0.00") & " Por Facturar ", "Venta del Dia...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    ' Quantity is forced to 1 so the row amount equals the remaining amount, and
                    ' focus lands on the price so it can still be changed.
                    decCan = 1
                    txtCantidad.Text = Format(decCan, "#,##0")
                    txtUnitario.Text = Format(decUnit, "#,##0.00")
                    lblDescripcionConcepto.Text = lblDescripcionConcepto.Text.Trim & " " & modFecha.Value.ToShortDateString
                    txtUnitario.Focus()
                Else
                    ' Any other valid key continues to the quantity.
                    txtCantidad.Focus()
                End If
            Else
                txtClaveConcepto.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Return, Tab and Escape are swallowed here because KeyDown/KeyUp handle navigation; only
    ''' digits and control characters such as backspace reach the box.
    ''' </summary>
    Private Sub txtClaveConcepto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClaveConcepto.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Or _
           e.KeyChar = ChrW(Keys.Tab) Or _
           e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or _
               Char.IsControl(e.KeyChar) Then

            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtClaveConcepto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClaveConcepto.KeyDown
        If e.KeyCode = Keys.Down Or _
           e.KeyCode = Keys.Return Then

            If txtClaveConcepto.Text <> "" Then
                ' Left-pads with zeros, e.g. "7" becomes "0007", which reaches four characters and
                ' fires the lookup in TextChanged.
                txtClaveConcepto.Text = StrDup(4 - Len(txtClaveConcepto.Text), "0") & txtClaveConcepto.Text
            Else
                txtClaveConcepto.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selecting all on focus lets the next keystroke replace the old value.
    ''' </summary>
    Private Sub txtClaveConcepto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClaveConcepto.GotFocus
        txtClaveConcepto.Text = Trim(txtClaveConcepto.Text)
        txtClaveConcepto.SelectAll()
    End Sub

#End Region

#Region "Ingresa Cantidad Concepto"

    ''' <summary>
    ''' Valida_Cantidad runs first so the CDec below has a parseable value.
    ''' </summary>
    Private Sub TxtCantidad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyDown
        If e.KeyCode = Keys.Down Or _
           e.KeyCode = Keys.Enter Then

            If Valida_Cantidad() = False Then
                Exit Sub
            End If

            txtCantidad.Text = Format(CDec(txtCantidad.Text), "#,##0")

            ' When modPrecioUni is "1" the price is still editable; otherwise the row is
            ' registered at once with the current price.
            If modPrecioUni = "1" Then
                txtUnitario.Focus()
            Else
                Proceso_BorraModifica()
                If modStatusFacturacion = "1" Then
                    txtPropina.Focus()
                Else
                    txtClaveConcepto.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub txtCantidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidad.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Or _
           e.KeyChar = ChrW(Keys.Tab) Or _
           e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or _
               Char.IsControl(e.KeyChar) Then

            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Up/Escape abandons the concept: the entry boxes are cleared and input returns to the key.
    ''' </summary>
    Private Sub TxtCantidad_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyUp
        If e.KeyCode = Keys.Up Or _
           e.KeyCode = Keys.Escape Then
            Inicializa_concepto()
            txtClaveConcepto.Focus()
        End If
    End Sub

    Private Sub TxtCantidad_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.GotFocus
        txtCantidad.Text = Trim(txtCantidad.Text)
        txtCantidad.SelectAll()
    End Sub

#End Region

#Region "Ingresa Precio Concepto"

    ''' <summary>
    ''' Nothing is validated here; Proceso_BorraModifica checks key, quantity and price together.
    ''' </summary>
    Private Sub txtUnitario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUnitario.KeyDown
        If e.KeyCode = Keys.Down Or _
           e.KeyCode = Keys.Return Then
            Proceso_BorraModifica()
            If modStatusFacturacion = "1" Then
                txtPropina.Focus()
            Else
                txtClaveConcepto.Focus()
            End If
        End If
    End Sub

    Private Sub txtUnitario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUnitario.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Or _
           e.KeyChar = ChrW(Keys.Tab) Or _
           e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
            ' Unlike the key and quantity boxes, the price accepts '.' and '-', so decimal and
            ' negative prices can be typed.
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "."c Or e.KeyChar = "-"c Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Going back keeps the values already typed.
    ''' </summary>
    Private Sub txtUnitario_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUnitario.KeyUp
        If e.KeyCode = Keys.Up Or _
           e.KeyCode = Keys.Escape Then
            txtCantidad.Focus()
        End If
    End Sub

    Private Sub txtUnitario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnitario.GotFocus
        txtUnitario.Text = Trim(txtUnitario.Text)
        txtUnitario.SelectAll()
    End Sub
#End Region

#Region "grid y propina"
    ''' <summary>
    ''' Handles both Click and DoubleClick. Calcula_total moves CurrentRowIndex through every row,
    ''' so the clicked position is saved first and restored after it.
    ''' </summary>
    Private Sub grdCardex_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCardex.Click, grdCardex.DoubleClick
        Dim intPosI As Integer
        intPosI = grdCardex.CurrentRowIndex
        Calcula_total()
        grdCardex.CurrentRowIndex = intPosI
        If Val(lblReg.Text) > 0 Then
            txtClaveConcepto.Enabled = True
            ActivarInactivar_CantidadUnitario(True)
            ' Setting the key text fires TextChanged, so a four-character key reruns the concept
            ' lookup (and for 5000 the day query) before the remaining fields are copied from the
            ' row.
            txtClaveConcepto.Text = davCardex(grdCardex.CurrentRowIndex).Item("aClave").ToString
            lblDescripcionConcepto.Text = davCardex(grdCardex.CurrentRowIndex).Item("aDescripcion").ToString
            lblUnidad.Text = davCardex(grdCardex.CurrentRowIndex).Item("aUnidad").ToString
            txtCantidad.Text = davCardex(grdCardex.CurrentRowIndex).Item("aCantidad").ToString
            txtUnitario.Text = davCardex(grdCardex.CurrentRowIndex).Item("aUnitario").ToString
            lblExtension.Text = davCardex(grdCardex.CurrentRowIndex).Item("aExtension").ToString
            lblExtension.Visible = False
            grdCardex.Select(grdCardex.CurrentRowIndex)
            bolNuevoCardex = False
            txtClaveConcepto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Tip on Down/Enter: assigning the text to a Decimal throws on empty or non-numeric input,
    ''' which is taken as 0.
    ''' </summary>
    Private Sub txtPropina_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPropina.KeyDown
        If e.KeyCode = Keys.Down Or _
           e.KeyCode = Keys.Return Then
            Try
                decPropina = txtPropina.Text
            Catch ex As Exception
                decPropina = 0
            End Try
            txtPropina.Text = Format(decPropina, "#,##0.00")
            ' decTotal is rebuilt from decSubtotal + decIva rather than incremented, so running
            ' this again does not add the tip twice: 100.00 + 16.00 + 10.00 gives 126.00 each
            ' time. When modPropIncl is not "1" the total stays as Calcula_total left it.
            If modPropIncl = "1" Then
                decTotal = decSubtotal + decIva + decPropina
            End If
            lblTotal.Text = Format(decTotal, "#,##0.00").ToString
            ctxtFolio.Focus()
        End If
    End Sub

    Private Sub txtPropina_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPropina.KeyPress

        If e.KeyChar = ChrW(Keys.Return) Or _
           e.KeyChar = ChrW(Keys.Tab) Or _
           e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "."c Or e.KeyChar = "-"c Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtPropina_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPropina.KeyUp
        If e.KeyCode = Keys.Up Or _
           e.KeyCode = Keys.Escape Then
            txtClaveConcepto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Repeats the KeyDown tip calculation for leaving the box by mouse or Tab; both may run for
    ''' one entry, which is harmless since the total is recomputed, not accumulated.
    ''' </summary>
    Private Sub txtPropina_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPropina.LostFocus
        Try
            decPropina = txtPropina.Text
        Catch ex As Exception
            decPropina = 0
        End Try
        txtPropina.Text = Format(decPropina, "#,##0.00")
        If modPropIncl = "1" Then
            decTotal = decSubtotal + decIva + decPropina
        End If
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString
    End Sub

    ''' <summary>
    ''' Four characters fire the key lookup for 8000; quantity 1 leaves only the amount to type.
    ''' Proceso_BorraModifica does not strip IVA from key 8000.
    ''' </summary>
    Private Sub btnProp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProp.Click
        txtClaveConcepto.Text = "8000"
        txtCantidad.Text = "1"
        txtUnitario.Focus()
    End Sub
#End Region

#Region "Proceso Grid Concepto"

    ''' <summary>
    ''' Stops at the first failing check, in key, quantity, price order, leaving the boxes as they
    ''' are.
    ''' </summary>
    Private Sub Proceso_BorraModifica()
        If Valida_ClaveConcepto() = False Then Exit Sub
        If Valida_Cantidad() = False Then Exit Sub
        If Valida_Unitario() = False Then Exit Sub

        ' strPorcIva is converted implicitly to a Decimal percentage.
        decPorcIva = strPorcIva

        Try
            decUnit = CDec(txtUnitario.Text)
        Catch ex As Exception
            decUnit = 0
        End Try
        ' With modSinIva "1" the typed price is taken as IVA-inclusive and reduced: 116.00 at 16
        ' becomes 116 / 1.16 = 100.00, with decIva 16.00 and decTotal 116.00.
        If modSinIva = "1" Then
            If txtClaveConcepto.Text <> "8000" Then
                decUnit = decUnit / (1 + decPorcIva / 100)
                If modIvaIncluido = "1" Then
                    If modSinIva = "1" Then
                        decIva = decUnit * (decPorcIva / 100)
                        decTotal = decUnit + decIva
                    Else
                        decTotal = decUnit
                        decUnit = decTotal / (1 + decPorcIva / 100)
                        decUnit = Math.Round(decUnit, 2)
                        decIva = decTotal - decUnit
                    End If
                Else
                    decIva = decUnit * (decPorcIva / 100)
                    decTotal = decUnit + decIva
                End If
            End If
        End If
        ' Math.Round on Decimal rounds midpoints to even, e.g. 100.125 becomes 100.12.
        decUnit = Math.Round(decUnit, 2)
        decIva = Math.Round(decIva, 2)
        txtUnitario.Text = Format(decUnit, "#,##0.00")
        ' Reparsing the formatted text keeps the box and the extension below working from the same
        ' rounded price.
        txtUnitario.Text = Format(CDec(txtUnitario.Text), "#,##0.00")
        ' Extension is quantity times the displayed price, e.g. "3" × "33.33" gives 99.99.
        lblExtension.Text = CDbl(txtCantidad.Text) * CDbl(txtUnitario.Text)
        lblExtension.Text = Format(CDec(lblExtension.Text), "#,##0.00")
        lblExtension.Visible = False
        ' The stored row comes from strDesX, decCanX, decUniX, decExtX and strUniX, not from the
        ' text boxes formatted above.
        Registra_EnGrid()
        Verifica_propina()
        Inicializa_concepto()
    End Sub

    Private Sub Verifica_propina()
        If davCardex.Count > 0 Then
            btnProp.Visible = False
        Else
            btnProp.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Only the entry controls are reset; the grid rows and totals are kept.
    ''' </summary>
    Private Sub Inicializa_concepto()
        txtClaveConcepto.Enabled = True
        txtClaveConcepto.Text = ""
        lblDescripcionConcepto.Text = ""
        txtCantidad.Text = ""
        txtUnitario.Text = ""
        lblExtension.Text = ""
        lblExtension.Visible = False
        ActivarInactivar_CantidadUnitario(False)
        btnBorrar.Visible = False
        btnModificar.Visible = False
    End Sub

    Private Sub Registra_EnGrid()
        bolNuevoCardex = True
        If Mid(mVecRfc, 13, 1) = "1" Then
        Else
            If Mid(mVecRfc, 12, 1) = "1" Then
                If Mid(strLinea, 80, 1) = "G" Or Mid(strLinea, 80, 1) = "R" Then
                Else
                End If
            Else
            End If
        End If
        ' The key stored in the row is modClaveFacManual, not the typed key.
        strPluX = modClaveFacManual
        ' strTabIva is kept as mCar only when it equals mTab's text; otherwise it is blanked. Only
        ' new rows store it.
        If strTabIva = mTab.ToString Then
            strTabIva = mCar
        Else
            strTabIva = ""
        End If
        If bolNuevoCardex Then
            Try
                ' Mono's read-only grid takes its first row badly while bound (its cursor stays on row 0
                ' from then on): the row is added unbound and the grid bound again below.
                If davCardex.Count = 0 Then grdCardex.DataSource = Nothing
                ' AddNew returns a DataRowView; EndEdit commits it so davCardex.Count includes the
                ' new row before Calcula_total runs.
                With davCardex.AddNew
                    .BeginEdit()
                    .Item("aClave") = strPluX
                    .Item("aDescripcion") = strDesX
                    .Item("aCantidad") = decCanX
                    .Item("aUnitario") = decUniX
                    .Item("aExtension") = decExtX
                    .Item("aUnidad") = strUniX
                    .Item("aTabIva") = strTabIva
                    .EndEdit()
                End With
                grdCardex.DataSource = davCardex
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Else
            ' Edits overwrite the row under CurrentRowIndex; aTabIva is left unchanged on this
            ' path.
            Try
                davCardex(grdCardex.CurrentRowIndex).Item("aClave") = strPluX
                davCardex(grdCardex.CurrentRowIndex).Item("aDescripcion") = strDesX
                davCardex(grdCardex.CurrentRowIndex).Item("aCantidad") = decCanX
                davCardex(grdCardex.CurrentRowIndex).Item("aUnitario") = decUniX
                davCardex(grdCardex.CurrentRowIndex).Item("aExtension") = decExtX
                davCardex(grdCardex.CurrentRowIndex).Item("aUnidad") = strUniX
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        End If
        Calcula_total()
    End Sub

    ''' <summary>
    ''' Rows are read by stepping CurrentRowIndex from 0 and indexing davCardex with it, so the
    ''' grid's row order must match the view's. Keys are compared as strings: at or above strNum a
    ''' row is skipped, strProp is tip, from strNumSiva up is IVA-free, anything lower is taxable.
    ''' </summary>
    Private Sub Calcula_total()
        decSubtotal = 0
        decSubSiva = 0
        decIva = 0
        decTotal = 0
        decPropCdx = 0
        decPorcIva = strPorcIva
        intReg = davCardex.Count.ToString
        grdCardex.CurrentRowIndex = 0
        For intI = 1 To intReg
            ' lblSubtotal only holds the current extension here; it is overwritten once the loop
            ' ends.
            lblSubtotal.Text = CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension"))
            If davCardex(grdCardex.CurrentRowIndex).Item("aClave") < strNum Then
                If davCardex(grdCardex.CurrentRowIndex).Item("aClave") = strProp Then
                    decPropCdx = decPropCdx + CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension"))
                Else
                    If davCardex(grdCardex.CurrentRowIndex).Item("aClave") >= strNumSiva Then
                        decSubSiva = decSubSiva + CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension"))
                    Else
                        decSubtotal = decSubtotal + CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension"))
                    End If
                End If
            End If
            grdCardex.CurrentRowIndex = intI
        Next intI
        decSubtotal = Math.Round(decSubtotal, 2)
        ' IVA-included without modSinIva splits the taxable sum: 116.00 at 16 gives subtotal
        ' 100.00 and IVA 16.00 with the total still 116.00. The other two branches add IVA on top:
        ' 100.00 gives 16.00 and 116.00.
        If modIvaIncluido = "1" Then
            If modSinIva = "1" Then
                decIva = decSubtotal * (decPorcIva / 100)
                decIva = Math.Round(decIva, 2)
                decTotal = decSubtotal + decIva
            Else
                decTotal = decSubtotal
                decSubtotal = decTotal / (1 + decPorcIva / 100)
                decSubtotal = Math.Round(decSubtotal, 2)
                decIva = decTotal - decSubtotal
            End If
        Else
            decIva = decSubtotal * (decPorcIva / 100)
            decIva = Math.Round(decIva, 2)
            decTotal = decSubtotal + decIva
        End If
        decSubtotal = Math.Round(decSubtotal, 2)
        decIva = Math.Round(decIva, 2)
        ' IVA-free and tip rows join after IVA, so they carry none: taxable 100, IVA-free 50, tip
        ' 10 at 16 gives IVA 16, subtotal 160, total 176.
        decSubtotal = decSubtotal + decSubSiva + decPropCdx
        decTotal = decSubtotal + decIva
        ' The tip box is overwritten only when tip rows exist, so a typed tip survives otherwise.
        If decPropCdx <> 0 Then
            txtPropina.Text = Format(decPropCdx, "#,##0.00").ToString
        End If
        lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
        lblIva.Text = Format(decIva, "##0.00").ToString
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString
        lblReg.Text = davCardex.Count.ToString
        grdCardex.CurrentRowIndex = intReg - 1
        ' The tip box is enabled only once rows exist; the folio box is disabled in both cases.
        If Val(lblReg.Text) > 0 Then
            txtPropina.Enabled = True
            ctxtFolio.Enabled = False
        Else
            txtPropina.Enabled = False
            ctxtFolio.Enabled = False
        End If
    End Sub

#End Region

#Region "Proceso Consultar Clientes,Conceptos y Folio"
    ''' <summary>
    ''' The final Focus call runs in both branches, so focus ends on the concept key. With a client
    ''' key, modClaveCli is shown and its trimmed text kept in mCliCve.
    ''' </summary>
    Private Sub Proceso_consultarClientes()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        If modClaveRfc = "" Then
            txtClaveRfc.Focus()
        Else
            txtCli.Text = modClaveCli
            mCliCve = txtCli.Text.Trim
        End If
        txtClaveConcepto.Focus()
    End Sub

    Private Sub Proceso_consultarConceptos()
        If modClaveConcepto = "" Then
            txtClaveConcepto.Focus()
        Else
            ' Setting the text fires TextChanged, which runs the lookup and refreshes
            ' bolErrorConcepto before it is checked.
            txtClaveConcepto.Text = modClaveConcepto
            If bolErrorConcepto = False Then
                ActivarInactivar_CantidadUnitario(True)
                Leer_Concepto()
                ' The key box is locked so the chosen concept cannot change while quantity is
                ' entered; Inicializa_concepto re-enables it.
                txtClaveConcepto.Enabled = False
                txtCantidad.Focus()
            Else
                Inicializa_concepto()
            End If
        End If
    End Sub

#End Region


End Class
