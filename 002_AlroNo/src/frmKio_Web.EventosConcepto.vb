' Event handlers for a form where invoice lines are entered by concept key, quantity and unit
' price, plus a tip amount, all driven by the keyboard: Enter or Down moves forward, Up or Escape
' moves back. A four-digit key triggers Proceso_claveConcepto. Key 5000 also queries the day's
' invoiced sums and preloads the amount still left to invoice. Proceso_BorraModifica validates the
' entry, applies the IVA settings, writes the line through Registra_EnGrid and clears the fields
' for the next one. The handlers share form-level fields such as decUnit, decIva, decTotal and the
' mod* flags, and mMet selects between a message box (0) and Grabar_ErrLog (1).
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

#Region "Declaracion de variables"


#End Region

#Region "Captura de Datos"
    Private Sub cmsModPer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsModPer.Click
        Cursor.Current = Cursors.WaitCursor
        Cursor.Current = Cursors.Default
        ' The form is reset before the month check, so a rejected month still leaves it reset, and
        ' Cancelar then runs on top of that.
        Proceso_inicializar()
        Inicializa_forma()
        ' The picker's month is formatted as two digits before the comparison, so March becomes
        ' "03" and must equal modMesOpe exactly.
        If modMesOpe <> Format(dtpFecha.Value.Month, "00").ToString Then
            Select Case mMet
                Case 0
                    MessageBox.Show("Mes fuera de período de facturación" & ChrW(13) & "El mes actual de facturación es " & modMesOpe & ChrW(13) & "No se permite facturar.  Modifique el mes.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1
                    strMsgLog = "Mes fuera de período de facturación"
                    Grabar_ErrLog()
            End Select
            Cancelar()
        End If
        txtRfc.Focus()
    End Sub


    Private Sub cmsPar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsPar.Click
        Cursor.Current = Cursors.WaitCursor
        Cursor.Current = Cursors.Default
        Proceso_inicializar()
        Inicializa_forma()
        txtRfc.Focus()
    End Sub

    Private Sub mcConsultaConcepto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mcConsultaConcepto.Click
        Cursor.Current = Cursors.WaitCursor
        ' The wait cursor stays on only while Proceso_consultarConceptos runs, because the cursor
        ' is set back to default after it returns.
        Proceso_consultarConceptos()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mcAltaConcepto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mcAltaConcepto.Click
        Cursor.Current = Cursors.WaitCursor
        Cursor.Current = Cursors.Default
        txtClaveConcepto.Focus()
    End Sub


    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        ' A CurrentRowIndex of -1 means no row is selected, so nothing is deleted, but the key
        ' field is still enabled and focused.
        If grdCardex.CurrentRowIndex <> -1 Then
            davCardex.Delete(grdCardex.CurrentRowIndex)
            ' The row is removed from the davCardex view, and the totals are then recalculated
            ' from the rows that remain.
            Calcula_total()
            btnBorrar.Visible = False
            btnModificar.Visible = False
            Inicializar_camposTxtConcepto()
        End If
        txtClaveConcepto.Enabled = True
        txtClaveConcepto.Focus()
    End Sub


    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        Proceso_BorraModifica()
        txtClaveConcepto.Focus()
    End Sub

    Private Sub txtClaveConcepto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClaveConcepto.TextChanged
        ' TextChanged fires on every edit, so the lookup runs only when the key reaches exactly
        ' four characters, either typed or padded by the KeyDown handler.
        If Len(txtClaveConcepto.Text) = 4 Then
            Proceso_claveConcepto()
            If bolErrorConcepto = False Then
                If txtClaveConcepto.Text = "5000" Then
                    Cursor.Current = Cursors.WaitCursor
                    ' The date is sent as an eight-digit year-month-day string. The first two sums
                    ' filter on aTipo "F" and the last two filter on aSfg "1".
                    strFechaG = Format(modFecha.Value.Date, "yyyyMMdd").ToString
                    strSfg = "1"
                    Dim objSum As Object
                    Dim bolFallaSum As Boolean = False
                    ' One connection serves all four sums. It is closed and disposed before any
                    ' message is shown, and each query failure is caught on its own so the
                    ' remaining sums still run.
                    cnnBDRFC.ConnectionString = modstrcnnBDRFC
                    cnnBDRFC.Open()

                    strSum = "SELECT SUM(aSubtotal) FROM vwRfcFacturas WHERE aFecha = " & PreparaStr(strFechaG) & " AND aTipo = " & PreparaStr("F")
                    cmdSum = New SqlClient.SqlCommand(strSum, cnnBDRFC)
                    Try
                        ' SUM over no matching rows returns DBNull, which is taken as 0 on a day
                        ' with no invoices. A failed query marks bolFallaSum. The same holds
                        ' for the three sums below.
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

                    ' If any of the four sums failed, the key and description are cleared and the
                    ' remaining amount is not computed, so the entry never starts from a partial
                    ' total.
                    If bolFallaSum Then
                        Cursor.Current = Cursors.Default
                        Select Case mMet
                            Case 0
                                MessageBox.Show("No se pudo consultar lo facturado del dia " & modFecha.Value.ToShortDateString & ". Intente de nuevo.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Case 1
                                strMsgLog = "No se pudo consultar lo facturado del dia " & modFecha.Value.ToShortDateString
                                Grabar_ErrLog()
                        End Select
                        txtClaveConcepto.Text = ""
                        lblDescripcionConcepto.Text = ""
                        txtClaveConcepto.Focus()
                        Return
                    End If

                    ' The ninth character of mVecRfc decides whether the global invoiced amounts
                    ' are also subtracted, and modIvaIncluido decides whether totals or net
                    ' amounts are compared. For example, with mTotal 1,160.00, decTotF 580.00 and
                    ' decFacGloTotF 116.00, the first branch leaves 464.00.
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

                    ' Only an exact zero stops here. A negative remainder goes to the Else branch
                    ' and is shown and loaded like any other amount.
                    If decUnit = 0 Then
                        Select Case mMet
                            Case 0
                                MessageBox.Show("La Venta del dia " & modFecha.Value.ToShortDateString & ", ya fué Facturada.", "Venta del Dia Facturada...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case 1
                                strMsgLog = "La Venta del dia " & modFecha.Value.ToShortDateString & ", ya fué Facturada."
                                Grabar_ErrLog()
                        End Select
                        txtClaveConcepto.Enabled = True
                        txtClaveConcepto.Text = ""
                        lblDescripcionConcepto.Text = ""
                        txtCantidad.Text = ""
                        txtUnitario.Text = ""
                        txtClaveConcepto.Focus()
                        Return
                    Else
                        ' When mMet is 1 the summary is skipped and nothing is logged.
                        Select Case mMet
                            Case 0
                                MessageBox.Show("Venta del dia " & modFecha.Value.ToShortDateString _
                                      & ChrW(13) & ChrW(13) & " VENTA DEL DIA" & ChrW(13) _
                                      & Format(mNeto, "#,##0.00") & " Venta Neta " & ChrW(13) _
                                      & Format(mIva, " #,##0.00") & " Iva" & ChrW(13) _
                                      & Format(mTotal, "#,##0.00") & " Venta Total" & ChrW(13) & ChrW(13) _
                                      & "FACTURADO" & ChrW(13) _
                                      & Format(decSubF, "#,##0.00") & " Facturado " & ChrW(13) _
                                      & Format(decIvaF, "  #,##0.00") & " Iva" & ChrW(13) _
                                      & Format(decTotF, "#,##0.00") & " Total Facturado" & ChrW(13) & ChrW(13) _
                                      & "FACTURADO GLOBAL" & ChrW(13) _
                                      & Format(decFacGloF, "#,##0.00") & " Facturado Global " & ChrW(13) _
                                      & Format(decFacGloIvaF, "  #,##0.00") & " Iva" & ChrW(13) _
                                      & Format(decFacGloTotF, "#,##0.00") & " Total Facturado Global " & ChrW(13) & ChrW(13) _
                                      & "POR FACTURAR" & ChrW(13) _
                                      & Format(decUnit, "#,##0.00") & " Por Facturar ", "Venta del Dia...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case 1
                        End Select
                    End If
                    Cursor.Current = Cursors.Default
                    ' The line is preset to quantity 1 at the remaining amount, the date is
                    ' appended to the description, and focus moves to the unit price so the user
                    ' can confirm or edit it.
                    decCan = 1
                    txtCantidad.Text = Format(decCan, "#,##0")
                    txtUnitario.Text = Format(decUnit, "#,##0.00")
                    lblDescripcionConcepto.Text = lblDescripcionConcepto.Text.Trim & " " & modFecha.Value.ToShortDateString
                    txtUnitario.Focus()
                Else
                    ' For any key other than 5000, a successful lookup moves straight to the
                    ' quantity field.
                    txtCantidad.Focus()
                End If
            Else
                txtClaveConcepto.Focus()
            End If
        End If

    End Sub

    Private Sub txtClaveConcepto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClaveConcepto.KeyPress

        ' Enter, Tab and Escape are swallowed here so they insert no character. Their navigation
        ' is handled in the KeyDown and KeyUp handlers instead.
        If (e.KeyChar = Chr(13)) Or (e.KeyChar = Chr(9)) Or (e.KeyChar = Chr(27)) Then
            e.Handled() = True
            Exit Sub
        End If

        ' Digits and control characters such as Backspace pass through; every other character is
        ' rejected.
        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Exit Sub
        End If

        e.Handled() = True
    End Sub

    Private Sub txtClaveConcepto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClaveConcepto.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Return Then
            If txtClaveConcepto.Text <> "" Then
                ' Short keys are left-padded with zeros, so "5" becomes "0005". Setting Text
                ' raises TextChanged, which then runs the four-character lookup.
                txtClaveConcepto.Text = StrDup(4 - Len(txtClaveConcepto.Text), "0") & txtClaveConcepto.Text
            Else
                txtClaveConcepto.Focus()
            End If
        End If
    End Sub

    Private Sub txtClaveConcepto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClaveConcepto.GotFocus
        txtClaveConcepto.Text = Trim(txtClaveConcepto.Text)
        ' Selecting all the text on focus lets the next keystroke replace the whole key.
        txtClaveConcepto.SelectAll()
    End Sub

    Private Sub TxtCantidad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyDown

        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Return Then

            ' If Valida_Cantidad fails, focus stays in the quantity field and nothing is
            ' registered.
            If Valida_Cantidad() = False Then Exit Sub

            ' The quantity is rewritten as a whole number with group separators, so 1500 becomes
            ' "1,500".
            txtCantidad.Text = Format(CType(txtCantidad.Text, Decimal), "#,##0")

            ' When modPrecioUni is "1" the user continues to the unit price. Otherwise the line is
            ' registered at once with the price already in the field.
            If modPrecioUni = "1" Then
                txtUnitario.Focus()
            Else
                Proceso_BorraModifica()
                ' After a line is registered, focus moves to the tip field when
                ' modStatusFacturacion is "1", or back to the key for another line.
                If modStatusFacturacion = "1" Then
                    txtPropina.Focus()
                Else
                    txtClaveConcepto.Focus()
                End If
            End If

        End If

    End Sub

    Private Sub txtCantidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidad.KeyPress
        If (e.KeyChar = Chr(13)) Or (e.KeyChar = Chr(9)) Or (e.KeyChar = Chr(27)) Then
            e.Handled() = True
            Exit Sub
        End If

        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Exit Sub
        End If

        e.Handled() = True
    End Sub

    Private Sub TxtCantidad_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyUp

        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            ' Moving back from the quantity field discards the whole entry, not only the quantity.
            Inicializa_concepto()
            txtClaveConcepto.Focus()
        End If

    End Sub

    Private Sub TxtCantidad_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.GotFocus

        txtCantidad.Text = Trim(txtCantidad.Text)
        txtCantidad.SelectAll()


    End Sub

    Private Sub txtUnitario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUnitario.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Return Then
            Proceso_BorraModifica()
            If modStatusFacturacion = "1" Then
                txtPropina.Focus()
            Else
                txtClaveConcepto.Focus()
            End If
        End If

    End Sub

    Private Sub txtUnitario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUnitario.KeyPress
        If (e.KeyChar = Chr(13)) Or (e.KeyChar = Chr(9)) Or (e.KeyChar = Chr(27)) Then
            e.Handled() = True
            Exit Sub
        End If

        ' Unlike the key and quantity fields, this field also accepts "." and "-", so decimal and
        ' negative prices can be typed.
        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or (e.KeyChar = Chr(46)) Or (e.KeyChar = Chr(45)) Then
            Exit Sub
        End If

        e.Handled() = True
    End Sub

    Private Sub txtUnitario_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUnitario.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            ' Moving back from the unit price keeps the entered values and only returns focus to
            ' the quantity.
            txtCantidad.Focus()
        End If
    End Sub

    Private Sub txtUnitario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnitario.GotFocus
        txtUnitario.Text = Trim(txtUnitario.Text)
        txtUnitario.SelectAll()
    End Sub


    ''' <summary>
    ''' This handler runs on both single and double clicks.
    ''' </summary>
    Private Sub grdCardex_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCardex.Click, grdCardex.DoubleClick
        Dim intIndice As Integer
        ' The current row is saved before Calcula_total and restored after it, so the row read
        ' below is the one that was selected before the recalculation.
        intIndice = grdCardex.CurrentRowIndex
        Calcula_total()
        grdCardex.CurrentRowIndex = intIndice
        ' lblReg is read with Val, so an empty grid, or a label that does not start with a
        ' positive number, loads nothing.
        If Val(lblReg.Text) > 0 Then
            txtClaveConcepto.Enabled = True
            ActivarInactivar_CantidadUnitario(True)
            ' Assigning the key raises TextChanged, so a four-character key is looked up again,
            ' and for 5000 the day's sums are queried again. The lines after this one then
            ' overwrite quantity and price with the row's stored values.
            txtClaveConcepto.Text = davCardex.Item(grdCardex.CurrentRowIndex).Item("aClave").ToString
            lblDescripcionConcepto.Text = davCardex.Item(grdCardex.CurrentRowIndex).Item("aDescripcion").ToString
            lblUnidad.Text = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnidad").ToString
            txtCantidad.Text = davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad").ToString
            txtUnitario.Text = davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnitario").ToString
            lblExtension.Text = davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension").ToString
            lblExtension.Visible = False
            grdCardex.Select(grdCardex.CurrentRowIndex)
            ' This flag is set to False when an existing grid row is loaded into the fields for
            ' editing.
            bolNuevoCardex = False
            txtClaveConcepto.Focus()
        End If
    End Sub
    Private Sub txtPropina_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPropina.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Return Then
            Try
                ' The text is converted implicitly because Option Strict is Off. Empty or
                ' non-numeric text makes the conversion fail, and the tip falls back to 0.
                decPropina = txtPropina.Text
            Catch Ex As Exception
                decPropina = 0
            End Try
            txtPropina.Text = Format(decPropina, "#,##0.00")
            ' The tip is added to decTotal only when modPropIncl is "1". Otherwise lblTot shows
            ' decTotal as it already stood.
            If modPropIncl = "1" Then
                decTotal = decSubtotal + decIva + decPropina
            End If
            lblTot.Text = Format(decTotal, "#,##0.00").ToString
            ctxtFolio.Focus()
        End If
    End Sub

    Private Sub txtPropina_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPropina.KeyPress
        If (e.KeyChar = Chr(13)) Or (e.KeyChar = Chr(9)) Or (e.KeyChar = Chr(27)) Then
            e.Handled() = True
            Exit Sub
        End If

        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or (e.KeyChar = Chr(46)) Or (e.KeyChar = Chr(45)) Then
            Exit Sub
        End If

        e.Handled() = True
    End Sub

    Private Sub txtPropina_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPropina.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtClaveConcepto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Repeats the KeyDown calculation so that leaving the field by mouse also updates the total.
    ''' After Enter, this handler runs a second time when focus moves and gives the same result.
    ''' </summary>
    Private Sub txtPropina_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPropina.LostFocus
        Try
            decPropina = txtPropina.Text
        Catch Ex As Exception
            decPropina = 0
        End Try
        txtPropina.Text = Format(decPropina, "#,##0.00")
        If modPropIncl = "1" Then
            decTotal = decSubtotal + decIva + decPropina
        End If
        lblTot.Text = Format(decTotal, "#,##0.00").ToString
    End Sub


    Private Sub btnProp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProp.Click
        ' Setting the key to "8000" raises TextChanged and its lookup. The quantity is then forced
        ' to 1, and focus moves to the unit price.
        txtClaveConcepto.Text = "8000"
        txtCantidad.Text = "1"
        txtUnitario.Focus()
    End Sub

#End Region

#Region "Proceso de Registro"

    Private Sub Proceso_BorraModifica()
        ' The three validations run in order, and the first failure stops the method before any
        ' field or the grid is touched.
        If Valida_ClaveConcepto() = False Then Exit Sub
        If Valida_Cantidad() = False Then Exit Sub
        If Valida_Unitario() = False Then Exit Sub
        decPorcIva = mPorcIva
        Try
            decUnit = txtUnitario.Text
        Catch Ex As Exception
            decUnit = 0
        End Try
        ' Otherwise the price stays as typed, and decIva and decTotal keep whatever values they
        ' held before this call.
        If modSinIva = "1" Then
            If txtClaveConcepto.Text <> "8000" Then
                ' The typed price is treated as IVA-inclusive and reduced to net. For example,
                ' with decPorcIva 16, a price of 116 becomes 100, decIva becomes 16 and decTotal
                ' becomes 116. Key 8000 is exempt from this split.
                decUnit = decUnit / (1 + (decPorcIva / 100))
                If modIvaIncluido = "1" Then
                    If modSinIva = "1" Then
                        decIva = decUnit * (decPorcIva / 100)
                        decTotal = decUnit + decIva
                    Else
                        decTotal = decUnit
                        decUnit = decTotal / (1 + (decPorcIva / 100))
                        decUnit = Math.Round(decUnit, 6)
                        decIva = decTotal - decUnit
                    End If
                Else
                    decIva = decUnit * (decPorcIva / 100)
                    decTotal = decUnit + decIva
                End If
            End If


        End If

        ' Six decimals are kept for the internal values, while the field below shows two.
        decUnit = Math.Round(decUnit, 6)
        decIva = Math.Round(decIva, 6)

        ' Because the field holds the two-decimal figure, the extension is computed from the
        ' rounded price, not from the six-decimal decUnit.
        txtUnitario.Text = Format(decUnit, "#,##0.00")
        txtUnitario.Text = Format(CType(txtUnitario.Text, Decimal), "#,##0.00")
        ' The text of both fields is multiplied through implicit numeric conversion, so "2" times
        ' "50.00" gives 100, which the next line formats as "100.00".
        lblExtension.Text = txtCantidad.Text * txtUnitario.Text
        lblExtension.Text = Format(CType(lblExtension.Text, Decimal), "#,##0.00")

        lblExtension.Visible = False
        ' The line is written to the grid before the fields are cleared, because Registra_EnGrid
        ' runs while the entry fields still hold their values.
        Registra_EnGrid(False, "", "", Nothing, 0, 0)
        Verifica_propina()
        Inicializa_concepto()

    End Sub

    Private Sub Verifica_propina()

        ' btnProp ends up hidden in both branches, whether or not davCardex has rows.
        If davCardex.Count > 0 Then
            btnProp.Visible = False
        Else
            btnProp.Visible = False
        End If
    End Sub

    Private Sub Inicializa_concepto()
        txtClaveConcepto.Enabled = True
        ' Clearing the key raises TextChanged, but at length zero no lookup runs.
        txtClaveConcepto.Text = ""
        lblDescripcionConcepto.Text = ""
        txtCantidad.Text = ""
        txtUnitario.Text = ""
        lblExtension.Text = ""
        lblExtension.Visible = False
        ' Quantity and unit price are disabled through ActivarInactivar_CantidadUnitario(False),
        ' and the row buttons are hidden until a grid row is selected again.
        ActivarInactivar_CantidadUnitario(False)
        btnBorrar.Visible = False
        btnModificar.Visible = False
    End Sub
#End Region

End Class
