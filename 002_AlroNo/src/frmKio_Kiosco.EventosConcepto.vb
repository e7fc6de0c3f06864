' Windows Forms kiosk billing screen where the user enters concept lines into a grid, sets a tip
' and sees the running total. Proceso_inicializar resets fields and binds grdCardex to davCardex;
' Inicializa_forma then locks the settings controls and sets the date picker through Rango_fecha.
' Key handlers move the focus through concept code, quantity, unit price, tip and folio. They
' commit a line through Proceso_BorraModifica. Concept 5000 reads the day's billed sums from
' vwRfcFacturas and offers the unbilled rest of the day's sales as the unit price. Shared state
' lives in the form's and module's fields, such as mVecRfc's positional "1" flags, the mod*
' settings and the dec* amounts.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.IO.Compression
Imports System.Data.OleDb
Imports System.Management
Imports System.Convert
Imports System.Drawing.Color
Imports ControlTextBoxString.clase_TextBoxString
Imports System.Windows.Forms.DataGrid
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared



Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form
    '
    'Conexion con la base de datos
    '
    'Command del Cardex
    '
    '
    Private Sub Inicializa_forma()
        ' The client code box starts disabled while the RFC key box and the add-client button stay
        ' available.
        txtCli.Enabled = False
        txtClaveRfc.Enabled = True
        btnAltCli.Enabled = True
        txtEmail.Text = ""
        txtEmail.Enabled = False
        ' strMes is the two-digit current month, for example "07" in July.
        strMes = Format(Today.Month, "00").ToString
        strAno = Today.Year
        ' Takes the four characters from position 14 of modstrBDRFC as the operating year.
        strAnoOpe = Mid(modstrBDRFC, 14, 4)
        Rango_fecha()
        ' The user may pick the invoice date only when modFechaFac is "1"; otherwise the date
        ' stays as Rango_fecha set it.
        If modFechaFac = "1" Then
            dtpFecha.Enabled = True
        Else
            dtpFecha.Enabled = False
        End If
        '
        Try
            ' An exception in any step of this block skips all the steps after it, with no message
            ' shown.
            cmbSistema.SelectedIndex = modTipoSistema
            cmbSistema.Enabled = False
            Leer_FolioInterno()
            ' The check boxes only display the module settings; each one is disabled right after
            ' it is set.
            chkFacturas.CheckState = modExhibeFactura
            chkFacturas.Enabled = False
            chkIva.CheckState = modIvaIncluido
            chkIva.Enabled = False
            chkProp.CheckState = modPropIncl
            chkProp.Enabled = False
            lblVersion.Text = modVersionFactura
        Catch ex As Exception

        End Try
    End Sub
    '
    Private Sub Rango_fecha()
        '
        dtpFecha.MinDate = New System.DateTime(CInt(modAno), 1, 1)
        ' The whole year is allowed first so the Value assignment below lands inside the range
        ' before MaxDate is narrowed to today.
        dtpFecha.MaxDate = New System.DateTime(CInt(modAno), 12, 31)
        ' For the current year the default date is today and no later date can be picked. For a
        ' past year it is December 31 of that year, and any day of that year can be picked.
        If modAno = Today.Year Then
            dtpFecha.Value = Today.Date
            dtpFecha.MinDate = New System.DateTime(CInt(modAno), 1, 1)
            dtpFecha.MaxDate = Today
        Else
            dtpFecha.Value = New System.DateTime(CInt(modAno), 12, 31)
            dtpFecha.MinDate = New System.DateTime(CInt(modAno), 1, 1)
            dtpFecha.MaxDate = New System.DateTime(CInt(modAno), 12, 31)
        End If
        '
        Try
            ' strFechaG is the picked date as yyyyMMdd, for example "20240315". If the picker text
            ' cannot be read as a date, today's date is used.
            strFechaG = Format(CType(dtpFecha.Text, Date), "yyyyMMdd").ToString
        Catch ex As Exception
            strFechaG = Format(Today.Date, "yyyyMMdd").ToString
        End Try
        '
    End Sub
    '
    Private Sub Proceso_inicializar()
        '
        'Inicialisa los campos de la aplicación
        Inicializar_camposTxt()
        ' Runs after the text fields are cleared and before the controls' enabled states are set,
        ' so each new entry starts with an empty grid.
        Carga_formatoGrid()
        Activar_inactivar()
        Msg_Error()
        ' Delete and modify stay hidden until a grid row is clicked.
        Verifica_propina()
        '
        btnBorrar.Visible = False
        btnModificar.Visible = False
        '
    End Sub
    '
    Private Sub chkPdfXml()
        ' Positions 1 and 22 of mVecRfc decide whether the PDF and XML boxes are set at all.
        ' Positions 2 and 3 give their checked state. The boxes stay hidden in both branches.
        If Mid(mVecRfc, 1, 1) = "1" Or Mid(mVecRfc, 22, 1) = "1" Then
            chkPdf.Visible = False
            chkXml.Visible = False
            chkPdf.Enabled = True
            chkXml.Enabled = True
            If Mid(mVecRfc, 2, 1) = "1" Then
                chkPdf.Checked = True
            Else
                chkPdf.Checked = False
            End If
            If Mid(mVecRfc, 3, 1) = "1" Then
                chkXml.Checked = True
            Else
                chkXml.Checked = False
            End If
        Else
            ' When neither flag is set, the boxes are only hidden, and their enabled and checked
            ' states are left as they were.
            chkPdf.Visible = False
            chkXml.Visible = False
        End If
    End Sub
    '
    Private Sub Activar_inactivar()
        ' Initial entry state: only the client fields accept input; printing, message, cancel,
        ' invoice fields, quantity/unit price and tip/folio are all disabled.
        ActivarInactivar_camposCliente(True)
        ActivarInactivar_Imprimir(False)
        ActivarInactivar_Mensaje(False)
        ActivarInactivar_cancelar(False)
        ActivarInactivar_camposFactura(False)
        ActivarInactivar_CantidadUnitario(False)
        ActivarInactivar_propinaFolio(False)
    End Sub
    '
    Private Sub Carga_formatoGrid()
        '
        Try
            '
            dasCardex.Clear()
            ' Clears dasCardex first, so calling this again does not pile up rows from earlier
            ' fills.
            cnnBDRFC.ConnectionString = modStrcnnBDRFC
            cnnBDRFC.Open()
            '
            strCardex = "SELECT * FROM vwRfcCardex WHERE aClave='AAAA'"
            ' Fills table tblGrid from vwRfcCardex, filtered on aClave 'AAAA'. The grid is bound
            ' to that table's DefaultView, and davCardex holds the same view, so deletes through
            ' davCardex change the bound table.
            dapCardex.SelectCommand = New SqlCommand(strCardex, cnnBDRFC)
            dapCardex.Fill(dasCardex, "tblGrid")
            davCardex = New DataView
            davCardex = dasCardex.Tables("tblGrid").DefaultView
            grdCardex.DataSource = davCardex
            '
        Catch ex As Exception
            ' A load failure only shows the message; the connection is closed and disposed in
            ' Finally either way.
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        '
    End Sub
    '
    Private Sub cmsConCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsConCli.Click
        '
        Cursor.Current = Cursors.WaitCursor
        Proceso_consultarClientes()
        Cursor.Current = Cursors.Default
        '
    End Sub
    '
    Private Sub cmsAltaCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsAltaCli.Click
        '
        Cursor.Current = Cursors.WaitCursor
        Cursor.Current = Cursors.Default
        txtClaveRfc.Focus()
        '
    End Sub
    '
    Private Sub cmsModPer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsModPer.Click
        Cursor.Current = Cursors.WaitCursor
        Cursor.Current = Cursors.Default
        'Inicialisa los campos de la aplicación
        Proceso_inicializar()
        Inicializa_forma()
        ' The month of the picked date, as two digits, must equal modMesOpe. For example, a March
        ' date gives "03", and against a modMesOpe of "04" the form closes.
        If modMesOpe <> Format(dtpFecha.Value.Month, "00").ToString Then
            MessageBox.Show("Mes fuera de período de facturación" & Chr(13) & "El mes actual de facturación es " & modMesOpe & Chr(13) & "No se permite facturar.  Modifique el mes.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End If
        txtClaveRfc.Focus()
    End Sub
    '
    Private Sub cmsPar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsPar.Click
        '
        Cursor.Current = Cursors.WaitCursor
        Cursor.Current = Cursors.Default
        'Inicialiasa los campos de la aplicación
        Proceso_inicializar()
        Inicializa_forma()
        txtClaveRfc.Focus()
        '
    End Sub
    '
    Private Sub mcConsultaConcepto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mcConsultaConcepto.Click
        '
        Cursor.Current = Cursors.WaitCursor
        Proceso_consultarConceptos()
        Cursor.Current = Cursors.Default
        '
    End Sub
    '
    Private Sub mcAltaConcepto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mcAltaConcepto.Click
        '
        Cursor.Current = Cursors.WaitCursor
        Cursor.Current = Cursors.Default
        txtClaveConcepto.Focus()
        '
    End Sub
    '
    '
    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        '
        'Proceso borrar concepto seleccionado
        If grdCardex.CurrentRowIndex <> -1 Then
            'Desea borrar el concepto
            davCardex.Delete(grdCardex.CurrentRowIndex)
            ' The total is recomputed right after the delete so the shown amounts leave out the
            ' removed line.
            Calcula_total()
            btnBorrar.Visible = False
            btnModificar.Visible = False
            Inicializar_camposTxtConcepto()
        End If
        txtClaveConcepto.Enabled = True
        txtClaveConcepto.Focus()
    End Sub
    '
    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        '
        'Proceso modificar concepto seleccionado
        Proceso_BorraModifica()
        txtClaveConcepto.Focus()
        Return
        '
    End Sub
    '
    Private Sub txtClaveConcepto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClaveConcepto.TextChanged
        ' Handled only once the code reaches four characters, whether typed or padded by KeyDown.
        If Len(txtClaveConcepto.Text) = 4 Then
            Proceso_claveConcepto()
            If Not bolErrorConcepto Then
                ' Concept 5000 prices the line as the day's sales not yet billed.
                If txtClaveConcepto.Text = "5000" Then
                    Cursor.Current = Cursors.WaitCursor
                    ' The sums use modFecha's date, not the date picker's.
                    strFechaG = Format(CDate(modFecha.Value), "yyyyMMdd").ToString
                    strSfg = "1"
                    Dim strFallaSum As String = ""
                    'CONSULTAR EL FACTURADO DEL DIA Y EL FACTURADO DEL DIA SIN CLIENTE PARA COMPARAR Y 
                    'PARA OBTENER EL FACTURADO DEL DIA SIN CLIENTE.
                    cnnBDRFC.ConnectionString = modStrcnnBDRFC
                    cnnBDRFC.Open()
                    ' Four sums for that date: subtotal and IVA of rows whose aTipo is 'F', then
                    ' subtotal and IVA of rows whose aSfg is '1'.
                    strSum = "SELECT SUM(aSubtotal) FROM vwRfcFacturas WHERE aFecha = " & PreparaStr(strFechaG) & " AND aTipo = " & PreparaStr("F")
                    cmdSum = New SqlCommand(strSum, cnnBDRFC)
                    Try
                        decSubF = cmdSum.ExecuteScalar
                    Catch ex As SqlException
                        If strFallaSum = "" Then strFallaSum = ex.Message.ToString
                    Catch ex As Exception
                        decSubF = Nothing
                    End Try
                    '
                    strSum = "SELECT SUM(aIva) FROM vwRfcFacturas WHERE aFecha = " & PreparaStr(strFechaG) & " AND aTipo = " & PreparaStr("F")
                    cmdSum = New SqlCommand(strSum, cnnBDRFC)
                    Try
                        decIvaF = cmdSum.ExecuteScalar
                    Catch ex As SqlException
                        If strFallaSum = "" Then strFallaSum = ex.Message.ToString
                    Catch ex As Exception
                        decIvaF = Nothing
                    End Try
                    '
                    strSum = "SELECT SUM(aSubtotal) FROM vwRfcFacturas WHERE aFecha = " & PreparaStr(strFechaG) & " AND aSfg = " & PreparaStr("1")
                    cmdSum = New SqlCommand(strSum, cnnBDRFC)
                    Try
                        decFacGloF = cmdSum.ExecuteScalar
                    Catch ex As SqlException
                        If strFallaSum = "" Then strFallaSum = ex.Message.ToString
                    Catch ex As Exception
                        decFacGloF = Nothing
                    End Try
                    '
                    strSum = "SELECT SUM(aIva) FROM vwRfcFacturas WHERE aFecha = " & PreparaStr(strFechaG) & " AND aSfg = " & PreparaStr("1")
                    cmdSum = New SqlCommand(strSum, cnnBDRFC)
                    Try
                        decFacGloIvaF = cmdSum.ExecuteScalar
                    Catch ex As SqlException
                        If strFallaSum = "" Then strFallaSum = ex.Message.ToString
                    Catch ex As Exception
                        decFacGloIvaF = Nothing
                    End Try
                    '
                    decTotF = decSubF + decIvaF
                    decFacGloTotF = decFacGloF + decFacGloIvaF
                    '
                    cnnBDRFC.Close()
                    cnnBDRFC.Dispose()
                    ' A failed query shows the first error and stops.
                    If strFallaSum <> "" Then
                        MessageBox.Show(strFallaSum)
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If
                    '
                    '
                    If Mid(mVecRfc, 9, 1) = "1" Then
                        'Se Facturan los Clientes con 5000
                        If modIvaIncluido = "1" Then
                            decUnit = mTotal - decTotF - decFacGloTotF
                        Else
                            decUnit = mNeto - decSubF - decFacGloF
                        End If
                    Else
                        'No se facturan los clientes con 5000
                        If modIvaIncluido = "1" Then
                            decUnit = mTotal - decTotF
                        Else
                            decUnit = mNeto - decSubF
                        End If
                    End If
                    '
                    If decUnit <= 0 Then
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
                    '
                    ' Se quita la cantidad de 99 ya que sólo se facturará 1 por cada vez que lo piden
                    MessageBox.Show("Venta del dia " & modFecha.Value.ToShortDateString & vbCr & vbCr & _
                                    " VENTA DEL DIA" & vbCr & _
                                    Format(mNeto, "#,##0.00") & " Venta Neta " & vbCr & _
                                    Format(mIva, " #,##0.00") & " Iva" & vbCr & _
                                    Format(mTotal, "#,##0.00") & " Venta Total" & vbCr & vbCr & _
                                    "FACTURADO" & vbCr & _
                                    Format(decSubF, "#,##0.00") & " Facturado " & vbCr & _
                                    Format(decIvaF, "  #,##0.00") & " Iva" & vbCr & _
                                    Format(decTotF, "#,##0.00") & " Total Facturado" & vbCr & vbCr & _
                                    "FACTURADO GLOBAL" & vbCr & _
                                    Format(decFacGloF, "#,##0.00") & " Facturado Global " & vbCr & _
                                    Format(decFacGloIvaF, "  #,##0.00") & " Iva" & vbCr & _
                                    Format(decFacGloTotF, "#,##0.00") & " Total Facturado Global " & vbCr & vbCr & _
                                    "POR FACTURAR" & vbCr & _
                                    Format(decUnit, "#,##0.00") & " Por Facturar ", _
                                    "Venta del Dia...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Cursor.Current = Cursors.Default
                    ' The line is always quantity 1 at the remaining amount; the date is appended
                    ' to the description so the line names the day it covers.
                    decCan = 1
                    txtCantidad.Text = Format(decCan, "#,##0")
                    txtUnitario.Text = Format(decUnit, "#,##0.00")
                    lblDescripcionConcepto.Text = lblDescripcionConcepto.Text.Trim & " " & modFecha.Value.ToShortDateString
                    txtUnitario.Focus()
                Else
                    'Si la clave de serivicio es diferente de 5000
                    txtCantidad.Focus()
                End If
            Else
                txtClaveConcepto.Focus()
            End If
        End If
    End Sub
    '
    Private Sub txtClaveConcepto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClaveConcepto.KeyPress
        ' Enter, Tab and Escape are swallowed here so they add nothing to the text; KeyDown does
        ' the navigation. Only digits and control keys reach the box.
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub
    '
    Private Sub txtClaveConcepto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClaveConcepto.KeyDown
        ' A short code is padded with leading zeros to four characters, for example "12" becomes
        ' "0012". The change then fires TextChanged, which looks up the concept.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Return Then
            If txtClaveConcepto.Text <> "" Then
                txtClaveConcepto.Text = StrDup(4 - Len(txtClaveConcepto.Text), "0") + txtClaveConcepto.Text
            Else
                txtClaveConcepto.Focus()
            End If
        End If
    End Sub
    '
    Private Sub txtClaveConcepto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClaveConcepto.GotFocus
        txtClaveConcepto.Text = Trim(txtClaveConcepto.Text)
        txtClaveConcepto.SelectAll()
    End Sub
    '
    Private Sub TxtCantidad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyDown
        ' The quantity is reformatted only after Valida_Cantidad accepts it, for example "1500"
        ' becomes "1,500".
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Return Then
            If Valida_Cantidad() Then
                '
                txtCantidad.Text = Format(CDec(txtCantidad.Text), "#,##0")
                ' With modPrecioUni "1" the user goes on to enter a unit price. Otherwise the line
                ' is committed at once, without stopping at the unit price.
                If modPrecioUni = "1" Then
                    txtUnitario.Focus()
                Else
                    Proceso_BorraModifica()
                    ' After a commit, focus goes to the tip when modStatusFacturacion is "1", and
                    ' otherwise back to the concept code for the next line.
                    If modStatusFacturacion = "1" Then
                        txtPropina.Focus()
                    Else
                        txtClaveConcepto.Focus()
                    End If
                End If
            End If
        End If
    End Sub
    '
    Private Sub txtCantidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidad.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub
    '
    Private Sub TxtCantidad_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyUp
        ' Up or Escape drops the concept being entered and returns to the code box.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Inicializa_concepto()
            txtClaveConcepto.Focus()
            Return
        End If
    End Sub
    '
    Private Sub TxtCantidad_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.GotFocus
        txtCantidad.Text = Trim(txtCantidad.Text)
        txtCantidad.SelectAll()
    End Sub
    '
    Private Sub txtUnitario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUnitario.KeyDown
        ' Enter or Down commits the line through Proceso_BorraModifica, as the quantity box does
        ' when no unit price is asked for.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Return Then
            Proceso_BorraModifica()
            If modStatusFacturacion = "1" Then
                txtPropina.Focus()
            Else
                txtClaveConcepto.Focus()
            End If
        End If
    End Sub
    '
    Private Sub txtUnitario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUnitario.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
        Else
            e.Handled = True
        End If
    End Sub
    '
    Private Sub txtUnitario_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUnitario.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCantidad.Focus()
            Return
        End If
    End Sub
    '
    Private Sub txtUnitario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnitario.GotFocus
        txtUnitario.Text = Trim(txtUnitario.Text)
        txtUnitario.SelectAll()
    End Sub
    '
    '
    Private Sub grdCardex_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCardex.DoubleClick, grdCardex.Click
        '
        Dim intReg As Integer
        ' The row index is read before Calcula_total and written back after it, so the fields
        ' below read the row that was clicked.
        intReg = grdCardex.CurrentRowIndex
        'Proceso total
        Calcula_total()
        grdCardex.CurrentRowIndex = intReg
        '
        If Val(lblReg.Text) > 0 Then
            txtClaveConcepto.Enabled = True
            ActivarInactivar_CantidadUnitario(True)
            txtClaveConcepto.Text = davCardex(grdCardex.CurrentRowIndex).Item("aClave").ToString
            lblDescripcionConcepto.Text = davCardex(grdCardex.CurrentRowIndex).Item("aDescripcion").ToString
            lblUnidad.Text = davCardex(grdCardex.CurrentRowIndex).Item("aUnidad").ToString
            txtCantidad.Text = davCardex(grdCardex.CurrentRowIndex).Item("aCantidad").ToString
            txtUnitario.Text = davCardex(grdCardex.CurrentRowIndex).Item("aUnitario").ToString
            lblExtension.Text = davCardex(grdCardex.CurrentRowIndex).Item("aExtension").ToString
            ' The extension is filled from the row but kept hidden.
            lblExtension.Visible = False
            grdCardex.Select(grdCardex.CurrentRowIndex)
            btnBorrar.Visible = True
            btnModificar.Visible = True
            btnBorrar.Enabled = True
            ' Cleared here because the fields now hold a row already in the grid.
            bolNuevoCardex = False
            txtClaveConcepto.Focus()
        End If
    End Sub
    '
    Private Sub txtPropina_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPropina.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Return Then
            Try
                ' Text that cannot be read as a number sets the tip to Nothing, and the box is
                ' rewritten in "#,##0.00" format.
                decPropina = CDec(txtPropina.Text)
            Catch ex As Exception
                decPropina = Nothing
            End Try
            txtPropina.Text = Format(decPropina, "#,##0.00")
            ' The tip is added only when modPropIncl is "1"; for example subtotal 100, IVA 16 and
            ' tip 10 give 126. Otherwise lblTotal shows decTotal unchanged.
            If modPropIncl = "1" Then
                decTotal = decSubtotal + decIva + decPropina
            End If
            lblTotal.Text = Format(decTotal, "#,##0.00").ToString
            ctxtFolio.Focus()
        End If
    End Sub
    '
    Private Sub txtPropina_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPropina.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
        Else
            e.Handled = True
        End If
    End Sub
    '
    Private Sub txtPropina_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPropina.KeyUp

        ' Up or Escape returns to the concept code without recomputing the tip.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then

            txtClaveConcepto.Focus()
        End If
    End Sub
    '
    Private Sub txtPropina_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPropina.LostFocus
        ' Repeats the KeyDown recalculation, so leaving the box by mouse or Tab also updates the
        ' tip and the total.
        Try
            decPropina = CDec(txtPropina.Text)
        Catch ex As Exception
            decPropina = Nothing
        End Try
        '
        txtPropina.Text = Format(decPropina, "#,##0.00")
        If modPropIncl = "1" Then
            decTotal = decSubtotal + decIva + decPropina
        End If
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString
    End Sub
    '
    ' BOTONES OCULTOS
    '
    Private Sub btnProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProp.Click
        ' Setting four characters fires TextChanged, which looks up concept 8000; the quantity is
        ' fixed at 1 so only the unit price is left to type.
        txtClaveConcepto.Text = "8000"
        txtCantidad.Text = "1"
        txtUnitario.Focus()
    End Sub
    '
    Private Sub Calcular_DigVer()
        'Digito Verificador
        mCveX = mFolX + mFecX   'mFolio + mFecha
        '
        intSum = 0
        ' intK starts at 0, so the weights go 1, 3, 1, 3 over the 12 characters. A missing or
        ' non-digit character adds 0 because Val returns 0.
        intK = 0
        For intI = 1 To 12      'longitud 12 caracteres
            If intK = 1 Then
                intK = 3        'valor ponderado
            Else
                intK = 1            'valor ponderado
            End If
            ' For example, "123456789012" sums to 1+6+3+12+5+18+7+24+9+0+3+1+6 without the 3, that
            ' is 1+6+3+12+5+18+7+24+9+0+1+6 = 92.
            intSum = intSum + intK * (Val(Mid(mCveX, intI, 1)))   'Suma
        Next intI
        strSum = intSum.ToString.Trim
        ' intSup is the next multiple of 10 above the sum, built from its leading digits. For
        ' example, 92 gives 9*10+10 = 100, and 123 gives 100+20+10 = 130.
        Select Case Len(strSum)
            Case 1
                intSup = 10  'Se obtiene el múltiplo mayor de 10
            Case 2
                intSup = (Val(Mid(strSum, 1, 1))) * 10 + 10  'Se obtiene el múltiplo mayor de 10
            Case 3
                intSup = Val(Mid(strSum, 1, 1)) * 100 + Val(Mid(strSum, 2, 1)) * 10 + 10  'Se obtiene el múltiplo mayor de 10
            Case Is > 3
                ' si es mayor de tres no hace nada
        End Select
        ' The check digit is intSup minus the sum; 92 gives 8. When the sum is already a multiple
        ' of 10, for example 40, the result 50-40 = 10 becomes 0.
        intDig = intSup - intSum    'Se obtiene el dígito verificador
        If intDig = 10 Then
            intDig = 0
        End If
    End Sub
End Class
