' Handles entry of invoice line items on this form. The key, quantity and unit-price boxes filter
' keystrokes, move forward on Enter or Down and back on Up or Escape, and end in
' Proceso_BorraModifica. That method validates the entry and splits the typed price into a net
' unit price and taxes, using the RESICO flag, cmbSistema's index and the mod* setting strings.
' Registra_EnGrid then writes the line into davCardex, the view bound to grdCardex, and
' Inicializa_concepto clears the fields. Clicking a grid row loads it back and clears
' bolNuevoCardex, so the next registration overwrites that row instead of adding one.
Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes strLinea and then a line terminator to file number 1, so that file must already be
    ''' open. An error from Print is swallowed, and PrintLine still runs.
    ''' </summary>
    Private Sub Grabar_Linea()
        Try
            Print(1, strLinea)
        Catch ex As Exception
        End Try
        PrintLine(1)
    End Sub
    '...Private: txtClaveConcepto - KeyPress 
    Private Sub txtClaveConcepto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClaveConcepto.KeyPress
        ' Enter, Tab and Escape are swallowed here so they are never inserted as text; navigation
        ' on those keys is handled in the KeyDown and KeyUp handlers. After that only digits and
        ' control characters such as Backspace get through.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        End If
        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then Exit Sub
        e.Handled = True
    End Sub
    '...Private: txtClaveConcepto - KeyDown
    Private Sub txtClaveConcepto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClaveConcepto.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            If Me.txtClaveConcepto.Text <> "" Then
                ' Left-pads the key with zeros to four characters, so "7" becomes "0007". The
                ' string range checks in Proceso_BorraModifica depend on keys having this fixed
                ' width.
                Me.txtClaveConcepto.Text = StrDup(4 - Len(Me.txtClaveConcepto.Text), "0") + Me.txtClaveConcepto.Text
            Else
                ' With an empty key, focus simply stays in the key box.
                txtClaveConcepto.Focus()
            End If
        End If
    End Sub
    '...Private: txtClaveConcepto - GotFocus
    Private Sub txtClaveConcepto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClaveConcepto.GotFocus
        ' Trimming and selecting all lets the next keystroke replace the whole value.
        txtClaveConcepto.Text = Trim(txtClaveConcepto.Text)
        txtClaveConcepto.SelectAll()
    End Sub
    Private Sub txtDescripcionConcepto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescripcionConcepto.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            txtCantidad.Focus()
        End If
    End Sub
    '...Private: txtCantidad - KeyDown
    Private Sub TxtCantidad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            ' An invalid quantity leaves focus in place so the user can correct it.
            If Valida_Cantidad() = False Then
                Exit Sub
            End If
            ' Reformats the quantity with grouping and two decimals, so "1234.5" becomes
            ' "1,234.50". Later CDec calls parse this formatted text.
            txtCantidad.Text = Format(CDec(txtCantidad.Text), "#,##0.00")
            ' When modPrecioUni is "1" the user goes on to edit the unit price. Otherwise the line
            ' is registered right away with whatever txtUnitario already holds.
            If modPrecioUni = "1" Then
                txtUnitario.Focus()
            Else
                Proceso_BorraModifica()
                ' When modStatusFacturacion is "1", the next stop after a line is the tip box
                ' rather than a new key.
                If modStatusFacturacion = "1" Then
                    txtPropina.Focus()
                Else
                    txtClaveConcepto.Focus()
                End If
            End If
        End If
    End Sub
    '...Private: txtCantidad - KeyPress
    Private Sub txtCantidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidad.KeyPress
        ' Like the key filter, but a decimal point is also allowed so fractional quantities can be
        ' typed.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        End If
        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or (e.KeyChar = ".") Then
            Exit Sub
        End If
        e.Handled = True
    End Sub
    '...Private: txtCantidad - KeyUp
    Private Sub TxtCantidad_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            ' Up or Escape from the quantity abandons the current line: the fields are cleared and
            ' focus returns to the key.
            Inicializa_concepto()
            txtClaveConcepto.Focus()
        End If
    End Sub
    '...Private: txtCantidad - GotFocus
    Private Sub TxtCantidad_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.GotFocus
        txtCantidad.Text = Trim(txtCantidad.Text)
        txtCantidad.SelectAll()
    End Sub
    '...Private: txtUnitario - KeyDown
    Private Sub txtUnitario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUnitario.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            ' Registers the line, then sends focus to the tip box or back to the key, following
            ' the same rule as the quantity box.
            Proceso_BorraModifica()
            If modStatusFacturacion = "1" Then
                txtPropina.Focus()
            Else
                txtClaveConcepto.Focus()
            End If
        End If
    End Sub
    '...Private: txtUnitario - KeyPress
    Private Sub txtUnitario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUnitario.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        End If
        ' Digits, control characters and the decimal point are accepted, so prices like 12.50 can
        ' be typed.
        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or (e.KeyChar = ".") Then
            Exit Sub
        End If
        e.Handled = True
    End Sub
    '...Private: txtUnitario - KeyUp
    Private Sub txtUnitario_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUnitario.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            ' Up or Escape goes back to the quantity without clearing anything.
            txtCantidad.Focus()
        End If
    End Sub
    '...Private: txtUnitario - GotFocus
    Private Sub txtUnitario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnitario.GotFocus
        txtUnitario.Text = Trim(txtUnitario.Text)
        txtUnitario.SelectAll()
    End Sub
    '...Private: grdCardex - DoubleClick
    Private Sub grdCardex_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCardex.Click, grdCardex.DoubleClick
        ' Both Click and DoubleClick end up here. When mbol5000 is set, no line may be edited, and
        ' a beep sounds only when mMet is 0.
        If mbol5000 = True Then
            If mMet = 0 Then
                If mMet = 0 Then Beep()
            End If
            Logger.Show("Es factura global.  No se permite modificar.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' mMul = 1 blocks editing in the same way.
        If mMul = 1 Then
            If mMet = 0 Then
                If mMet = 0 Then Beep()
            End If
            Logger.Show("Es factura de múltiples tickets.  No se permite modificar.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Saves the current row because Calcula_total may move the grid cursor; the row is
        ' restored right after.
        Dim general As Integer = grdCardex.CurrentRowIndex
        Calcula_total()
        grdCardex.CurrentRowIndex = general
        ' Only loads a row when lblReg reports at least one record. The row's stored values are
        ' copied into the edit fields.
        If Val(lblReg.Text) > 0 Then
            txtClaveConcepto.Enabled = True
            ActivarInactivar_CantidadUnitario(True)
            txtClaveConcepto.Text = davCardex(grdCardex.CurrentRowIndex)("aClave").ToString()
            txtDescripcionConcepto.Text = davCardex(grdCardex.CurrentRowIndex)("aDescripcion").ToString()
            lblUnidad.Text = davCardex(grdCardex.CurrentRowIndex)("aUnidad").ToString()
            txtCantidad.Text = davCardex(grdCardex.CurrentRowIndex)("aCantidad").ToString()
            txtUnitario.Text = davCardex(grdCardex.CurrentRowIndex)("aUnitario").ToString()
            lblExtension.Text = davCardex(grdCardex.CurrentRowIndex)("aExtension").ToString()
            lblExtension.Visible = False
            grdCardex.Select(grdCardex.CurrentRowIndex)
            btnBorrar.Visible = True
            btnModificar.Visible = True
            btnBorrar.Enabled = True
            ' Marks the edit as a change to an existing row, so Registra_EnGrid overwrites the row
            ' at CurrentRowIndex instead of adding one.
            bolNuevoCardex = False
            txtClaveConcepto.Focus()
        End If
    End Sub
    Private Sub txtPropina_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPropina.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Try
                ' Converts the text implicitly to a decimal. Empty or non-numeric text makes the
                ' conversion throw, and the catch turns that into 0.
                decPropina = txtPropina.Text
            Catch ex As Exception
                decPropina = 0
            End Try
            txtPropina.Text = Format(decPropina, "#,##0.00")
            Try
                mdecDsc = txtDsc.Text
            Catch ex As Exception
                mdecDsc = 0
            End Try
            ' When modPropIncl is "1", IVA is part of the total. Example with subtotal 100, IVA
            ' 16, tip 10 and no retentions or discount: 126 with IVA, 110 without it. On system
            ' index 3, the IVA retention is added rather than subtracted.
            If modPropIncl = "1" Then
                Select Case cmbSistema.SelectedIndex.ToString()
                    Case "3"
                        decTotal = (decSubtotal + decIva + decPropina) - decTotRetIsr + decTotRetIva - mdecDsc
                    Case Else
                        decTotal = (decSubtotal + decIva + decPropina) - decTotRetIsr - decTotRetIva - mdecDsc
                End Select
            Else
                Select Case cmbSistema.SelectedIndex.ToString()
                    Case "3"
                        decTotal = (decSubtotal + decPropina) - decTotRetIsr + decTotRetIva - mdecDsc
                    Case Else
                        decTotal = (decSubtotal + decPropina) - decTotRetIsr - decTotRetIva - mdecDsc
                End Select
            End If
            lblTotal.Text = Format(decTotal, "#,##0.00").ToString
            ' Moving focus to ctxtFolio fires txtPropina_LostFocus. That handler recomputes
            ' lblTotal with its own formula, so its result is the one left on screen.
            ctxtFolio.Focus()
        End If
    End Sub
    Private Sub txtPropina_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPropina.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        End If
        ' Unlike the other numeric boxes, a minus sign is accepted here, so a negative tip can be
        ' typed.
        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or (e.KeyChar = ".") Or (e.KeyChar = "-") Then
            Exit Sub
        End If
        e.Handled = True
    End Sub

    Private Sub txtPropina_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPropina.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtClaveConcepto.Focus()
        End If
    End Sub

    Private Sub txtPropina_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPropina.LostFocus
        Try
            ' Same parsing as in KeyDown: text that fails to convert gives a tip of 0.
            decPropina = txtPropina.Text
        Catch ex As Exception
            decPropina = 0
        End Try
        txtPropina.Text = Format(decPropina, "#,##0.00")
        Try
            mdecDsc = txtDsc.Text
        Catch ex As Exception
            mdecDsc = 0
        End Try
        ' Matches the KeyDown formula when modPropIncl is "1". Otherwise it still includes decIva
        ' and adds decPropCdx instead of the typed tip.
        If modPropIncl = "1" Then
            Select Case cmbSistema.SelectedIndex.ToString()
                Case "3"
                    decTotal = (decSubtotal + decIva + decPropina) - decTotRetIsr + decTotRetIva - mdecDsc
                Case Else
                    decTotal = (decSubtotal + decIva + decPropina) - decTotRetIsr - decTotRetIva - mdecDsc
            End Select
        Else
            Select Case cmbSistema.SelectedIndex.ToString()
                Case "3"
                    decTotal = (decSubtotal + decIva + decPropCdx) - decTotRetIsr + decTotRetIva - mdecDsc
                Case Else
                    decTotal = (decSubtotal + decIva + decPropCdx) - decTotRetIsr - decTotRetIva - mdecDsc
            End Select
        End If
        ' For RESICO the tip and IVA retention are ignored. Example: subtotal 100, IVA 16, ISR
        ' retention 1.25, no discount gives a total of 114.75.
        If mResico = 1 Then
            decTotal = decSubtotal + decIva - mTotIsrRet - mdecDsc
        End If
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString
    End Sub

    Private Sub btnProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProp.Click
        ' Prefills the line with key 8000 and quantity 1.00, so only a price is needed. Key 8000
        ' bypasses the tax-splitting block in Proceso_BorraModifica.
        txtClaveConcepto.Text = "8000"
        txtCantidad.Text = "1.00"
        txtUnitario.Focus()
    End Sub

    Private Sub Proceso_BorraModifica()
        ' All three validations must pass, in order key, quantity, unit price; the first failure
        ' ends processing.
        If Valida_ClaveConcepto() = False Then Exit Sub
        If Valida_Cantidad() = False Then Exit Sub
        If Valida_Unitario() = False Then Exit Sub
        decPorcIva = strPorcIva
        Try
            ' decUnitResico keeps the price exactly as typed. The RESICO branch and the
            ' non-IVA-included branch use it after decUnit has been divided.
            decUnit = txtUnitario.Text
        Catch ex As Exception
            decUnit = 0
        End Try
        decUnitResico = decUnit
        ' A zero price is rejected through the error provider and leaves the fields as they are.
        ' Any other value clears the error.
        If decUnit = 0 Then
            If mMet = 0 Then
                If mMet = 0 Then Beep()
            End If
            ErrorProv.SetError(txtUnitario, "No se permite valor cero")
            Exit Sub
        Else
            ErrorProv.SetError(txtUnitario, "")
        End If
        If mResico = 1 Then
            ' The factor combines added IVA and withheld ISR. With IVA 16 and ISR 1.25 it is
            ' 1.1475, so a typed 114.75 with IVA included gives a unit of 100.00, IVA 16.00, ISR
            ' 1.25 and a total of 114.75.
            decFactor = 1 + (modDecPorIva / 100) - (moddecIsrResico / 100)

            If modIvaIncluido = "1" Then
                ' Format returns text, which is converted back to Decimal on assignment. This
                ' rounds each amount to two decimals.
                decUnit = Format(decUnitResico / decFactor, "00.00")
                decIva = Format(((decUnit * modDecPorIva) / 100), "#00.00")
                mTotIsrRet = (Format((decUnit * moddecIsrResico) / 100, "#00.00"))
                decTotal = ((decUnit + decIva) - mTotIsrRet)
            Else
                decIva = ((decUnit * modDecPorIva) / 100)
                mTotIsrRet = ((decUnit * moddecIsrResico) / 100)
                decTotal = ((decUnit + decIva) - mTotIsrRet)
            End If
        Else
            mdecIsh = mdecIsh
            ' Only system indexes 0, 3 and 4 split taxes, and only when modSinIva is "1". Indexes
            ' 1 and 2 keep decUnit as typed and leave decIva and decTotal as they were.
            Select Case cmbSistema.SelectedIndex.ToString()
                Case "0", "3", "4"
                    If modSinIva = "1" Then
                        If txtClaveConcepto.Text <> "8000" Then
                            ' These are string comparisons. They match numeric ranges only because
                            ' keys are padded to four digits.
                            If txtClaveConcepto.Text >= "7000" And txtClaveConcepto.Text <= "8999" Then
                                decTotFac = decUnit * CDec(txtCantidad.Text)
                            ElseIf txtClaveConcepto.Text >= "9000" And txtClaveConcepto.Text <= "9999" Then
                                decTotFac = decUnit * CDec(txtCantidad.Text)
                            Else
                                ' Outside the 7000–9999 keys, the typed price counts as gross. The
                                ' line total is price times quantity, and the unit price is
                                ' reduced to its net value.
                                decTotFac = decUnit * CDec(txtCantidad.Text)
                                If mbol5000 = True Then
                                    decUnit = decUnit / (1 + (decPorcIva / 100))
                                Else
                                    Dim decISH As Decimal
                                    decISH = 1 + (decPorcIva / 100)
                                    decISH = 1 + ((decPorcIva + mdecIsh) / 100)
                                    If cmbSistema.SelectedIndex = 3 Then
                                        ' On system 3, and when mbol5000 is not set, the lodging
                                        ' tax rate mdecIsh is also removed. With IVA 16 and ISH 3,
                                        ' a typed 119 becomes 100.
                                        decUnit = decUnit / (1 + ((decPorcIva + mdecIsh) / 100))
                                    Else
                                        decUnit = decUnit / (1 + (decPorcIva / 100))
                                    End If
                                End If
                            End If
                            If modIvaIncluido = "1" Then
                                If modSinIva = "1" Then
                                    ' With modRegPorFactura "1", IVA is the total minus one net
                                    ' unit. Otherwise it is the total minus net unit times
                                    ' quantity: quantity 2 at 116 with IVA 16 gives 232 − 200 =
                                    ' 32.
                                    If modRegPorFactura = "1" Then
                                        decTotal = decTotFac
                                        decIva = decTotal - decUnit
                                    Else
                                        decTotal = decTotFac
                                        decIva = decTotal - (decUnit * CDec(txtCantidad.Text))
                                        Try
                                            ' The discount is also converted to its net value and
                                            ' shown back in txtDsc.
                                            decDsc = decDsc / (1 + (decPorcIva / 100))
                                        Catch ex As Exception
                                            decDsc = 0
                                        End Try
                                        txtDsc.Text = Format(decDsc, "#,##0.00")
                                    End If
                                Else
                                    decTotal = decUnit
                                    decUnit = decTotal / (1 + (decPorcIva / 100))
                                    decIva = decTotal - decUni
                                End If
                            Else
                                ' When the price excludes IVA, the typed value is restored and IVA
                                ' is added on top: 100 gives IVA 16 and total 116.
                                decUnit = decUnitResico
                                decIva = decUnit * (decPorcIva / 100)
                                decTotal = decUnit + decIva
                            End If
                        End If
                    End If
                Case "1"
                Case "2"
            End Select
        End If
        ' With mbol5000, amounts are rounded to two decimals. Otherwise IVA keeps four decimals
        ' and the unit price is shown with four, so 100.862069 displays as "100.8621".
        If mbol5000 = True Then
            decUnit = Math.Round(decUnit, 2)
            decIva = Math.Round(decIva, 2)
            txtUnitario.Text = Format(decUnit, "#,##0.00")
        Else
            decIva = Math.Round(decIva, 4)
            txtUnitario.Text = Format(decUnit, "#,##0.0000")
        End If
        ' The extension is quantity times the net unit, formatted to two decimals. It is kept
        ' hidden.
        lblExtension.Text = CDec(txtCantidad.Text) * decUnit
        lblExtension.Text = Format(CDec(lblExtension.Text), "#,##0.00")
        lblExtension.Visible = False
        ' The order matters. Registra_EnGrid reads the edit fields, so it must run before
        ' Inicializa_concepto clears them.
        Registra_EnGrid()
        Verifica_propina()
        Inicializa_concepto()
    End Sub
    Private Sub Verifica_propina()
        ' After a line is registered, the tip button is hidden.
        If davCardex.Count > 0 Then
            btnProp.Visible = False
        Else
            btnProp.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Returns the entry area to a new-line state. The key box is enabled and emptied, and quantity
    ''' and price are switched off through ActivarInactivar_CantidadUnitario(False).
    ''' </summary>
    Private Sub Inicializa_concepto()
        txtClaveConcepto.Enabled = True
        txtClaveConcepto.Text = ""
        txtDescripcionConcepto.Text = ""
        lblUnidad.Text = ""
        txtCantidad.Text = ""
        txtUnitario.Text = ""
        lblExtension.Text = ""
        lblExtension.Visible = False
        ActivarInactivar_CantidadUnitario(False)
        btnBorrar.Visible = False
        btnModificar.Visible = False
    End Sub
    Private Sub Registra_EnGrid()
        ' The stored unit price keeps four decimals.
        decUnit = Math.Round(decUnit, 4)
        If mResico = 1 Then
            ' For RESICO, ISR retention is quantity × unit × rate / 100. For example, 2 × 100 ×
            ' 1.25 / 100 = 2.50.
            decIsrRet = ((CDec(txtCantidad.Text) * decUnit) * moddecIsrResico) / 100
        End If
        ' bolNuevoCardex decides between appending a row and overwriting the row at the grid's
        ' current index. Errors are shown and swallowed, and Calcula_total runs either way.
        If bolNuevoCardex = True Then
            Try
                ' Mono's read-only grid takes its first row badly while bound (its cursor stays on row 0
                ' from then on): the row is added unbound and the grid bound again below.
                If davCardex.Count = 0 Then grdCardex.DataSource = Nothing
                Dim drwNuevo As DataRowView = davCardex.AddNew()
                With drwNuevo
                    .BeginEdit()
                    .Item("aClave") = txtClaveConcepto.Text
                    .Item("aDescripcion") = txtDescripcionConcepto.Text
                    ' The quantity is stored as the text in the box, including any group
                    ' separators added by the formatting.
                    .Item("aCantidad") = txtCantidad.Text
                    .Item("aUnitario") = decUnit
                    .Item("aExtension") = CDec(txtCantidad.Text) * decUnit
                    .Item("aUnidad") = lblUnidad.Text
                    .Item("aCveSat") = strCveSat
                    .Item("aUniSat") = strUniSat
                    .Item("aCtaPred") = strCtaPred
                    .Item("aIvaC") = decIva
                    .Item("aTotC") = decTotal
                    If mResico = 1 Then
                        .Item("aIsrRet") = decIsrRet
                    End If
                    .EndEdit()
                End With
                ' Binding the grid again makes the new row visible.
                grdCardex.DataSource = davCardex
            Catch ex As Exception
                Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        Else
            Try
                With davCardex
                    ' Overwrites the row chosen in grdCardex_DoubleClick. This depends on
                    ' CurrentRowIndex still pointing at it.
                    .Item(grdCardex.CurrentRowIndex)("aClave") = txtClaveConcepto.Text
                    .Item(grdCardex.CurrentRowIndex)("aDescripcion") = txtDescripcionConcepto.Text
                    .Item(grdCardex.CurrentRowIndex)("aCantidad") = txtCantidad.Text
                    .Item(grdCardex.CurrentRowIndex)("aUnitario") = decUnit
                    .Item(grdCardex.CurrentRowIndex)("aExtension") = CDec(txtCantidad.Text) * decUnit
                    .Item(grdCardex.CurrentRowIndex)("aUnidad") = lblUnidad.Text
                    .Item(grdCardex.CurrentRowIndex)("aCveSat") = strCveSat
                    .Item(grdCardex.CurrentRowIndex)("aUniSat") = strUniSat
                    .Item(grdCardex.CurrentRowIndex)("aCtaPred") = strCtaPred
                    .Item(grdCardex.CurrentRowIndex)("aIvaC") = decIva
                    .Item(grdCardex.CurrentRowIndex)("aTotC") = decTotal
                    If mResico = 1 Then
                        .Item(grdCardex.CurrentRowIndex)("aIsrRet") = decIsrRet
                    End If
                End With
            Catch ex As Exception
                Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End If
        ' Totals are recomputed from the updated view after each add or change.
        Calcula_total()
    End Sub
    Private Sub Registra_EnGridG()
        ' Lines with a zero or negative unit price are not added.
        If decUnit <= 0 Then Exit Sub
        Try
            ' Mono's read-only grid takes its first row badly while bound (its cursor stays on row 0
            ' from then on): the row is added unbound and the grid bound again below.
            If davCardex.Count = 0 Then grdCardex.DataSource = Nothing
            Dim drwNuevo As DataRowView = davCardex.AddNew()
            With drwNuevo
                .BeginEdit()
                ' Always appends a new row, built from the module-level str* and dec* values
                ' rather than the edit boxes. The extension equals the unit price with no quantity
                ' factor, and the UUID and per-rate tax base columns are also filled in.
                .Item("aClave") = strFolCta
                .Item("aDescripcion") = strDes
                .Item("aCantidad") = strCan
                .Item("aUnitario") = decUnit
                .Item("aExtension") = decUnit
                .Item("aUnidad") = strUni
                .Item("aCveSat") = strCveSat
                .Item("aUniSat") = strUniSat
                .Item("aCtaPred") = strCtaPred
                .Item("aUuid") = strUuid
                .Item("aIva") = decIva
                .Item("aDescuento") = decDsc
                .Item("aBas16") = decBas16
                .Item("aBas8") = decBas8
                .Item("aBas0") = decBas0
                .Item("aIepsNet") = decIeps
                .Item("aExtNet") = decExt
                .Item("aBasNet") = decBasNet
                .Item("aDscNet") = decDscNet
                .Item("aBasIeps") = decBasIeps
                .EndEdit()
            End With
            ' Binds the grid again after the append, for the same reason as in Registra_EnGrid.
            grdCardex.DataSource = davCardex
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
End Class
