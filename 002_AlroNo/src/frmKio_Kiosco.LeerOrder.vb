' Validates a scanned sale-note code on the kiosk form and loads the matching sale from a
' fixed-width order file into the invoice grid and total labels. txtSku_TextChanged splits the
' code into branch, folio, date and check digit. It then checks the billing month and that the
' note was not invoiced before, and calls Instalar_Venta and then Leer_Order. Leer_Order calls
' Convertir_Base40_a_Base10 to match folios, and btnImprimir_Click prints the invoice and resets
' the form. The methods pass data through shared form fields such as strLinea, decExtX, strB40 and
' strB10, and option switches are single characters of mVecRfc. Each file reader uses file number
' 1, so two readers must never be open at the same time.
Imports System.Double
Imports System.String
Imports System.Management
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Math
Imports System.DateTime
Imports System.Security.Permissions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmKio_Kiosco

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Handles each keystroke but only acts once the box holds MaxLength characters. Code layout,
    ''' counting from 1: branch 1-3, folio 4-9, date 10-15 as MMDDYY, and check digit 16.
    ''' </summary>
    Private Sub txtSku_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSku.TextChanged
        ' bLoad suppresses the handler while the form sets up its controls.
        If bLoad = True Then GoTo Salir

        If Len(txtSku.Text) <> txtSku.MaxLength Then GoTo Salir

        ' The trimmed length selects the format: a 13-character code lacks the branch, so "000" is
        ' prefixed to reach the 16-character layout. Any other length is rejected and the text is
        ' left in place.
        Select Case Len(txtSku.Text.Trim)

            Case 13
                strSku = "000" & txtSku.Text.Trim
            Case 16
                strSku = txtSku.Text.Trim
            Case Else
                Beep()
                MessageBox.Show("Número inválido...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
        End Select

        ' A branch field that is not numeric makes CInt throw, and the note is rejected.
        mSuc = Mid(strSku, 1, 3)
        Try
            mintSuc = CInt(mSuc)
        Catch ex As Exception
            Beep()
            MessageBox.Show("Número inválido...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try

        Try
            mFolX = Mid(strSku, 4, 6)
        Catch ex As Exception
            mFolX = ""
        End Try
        Try
            mFecX = Mid(strSku, 10, 6)
        Catch ex As Exception
            mFecX = ""
        End Try
        Try
            mDigX = Mid(strSku, 16, 1)
        Catch ex As Exception
            mDigX = ""
        End Try

        ' Builds the "BK" name from MMDD and a four-digit year. For example, date 031524 gives
        ' "BK03152024".
        mBk = "BK" & Mid(strSku, 10, 4) & "20" & Mid(strSku, 14, 2)

        ' Both strings are MMYYYY so they compare directly. Date 031524 gives "032024", and the
        ' current month is zero-padded to two digits so March 2024 also gives "032024".
        strFecTkt = Mid(strSku, 10, 2) & "20" & Mid(strSku, 14, 2)
        Me.strFecAct = StrDup(2 - Len(CStr(Now.Month)), "0") & CStr(Now.Month) & CStr(Now.Year)
        ' Character 39 of mVecRfc turns on the rule that only notes from the current calendar
        ' month may be invoiced.
        If Mid(mVecRfc, 39, 1) = "1" Then
            If strFecTkt <> strFecAct Then
                MessageBox.Show("Nota fuera del mes de facturación...", "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                MessageBox.Show("Esta nota de venta  " & mFolX & ",  pertenece a otro mes. " & Chr(13), "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtSku.Text = ""
                GoTo Salir
            End If
        End If

        Calcular_DigVer()

        ' The check digit is the 16th character, compared as a number with intDig after
        ' Calcular_DigVer runs. Any mismatch falls to the "invalid number" message.
        If intDig = Val(mDigX) Then

            ctxtFolio.Text = mFolX
            ' Locks the folio so the loaded sale cannot be pointed at a different note.
            ctxtFolio.Enabled = False

            ''RESTRINGIR UNA NOTA DE VENTA PARA QUE ESTA NO SE FACTURE OTRA VEZ
            If Valida_Nota() = False Then
                MessageBox.Show("Nota ya facturada")
                MessageBox.Show("Esta nota de venta  " & mFolX & ",  ya fué facturada a: " & _
                                Chr(13) & Chr(13) & strNombX & Chr(13) & _
                                "Factura: " & StrDup(8 - Len(intFactX.ToString), "0") & intFactX.ToString & Chr(13) & _
                                "Fecha  : " & datFechX.ToShortDateString & Chr(13) & _
                                "Importe: " & Format(decTotaX, "#,##0.00") & Chr(13), "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtSku.Text = ""
                GoTo Salir
            End If

            ' Converts MMDDYY to a date with the century fixed at 20. For example, 031524 gives 15
            ' March 2024.
            datFecSel = CDate(DateSerial(Val("20" & Mid(mFecX, 5, 2)), Val(Mid(mFecX, 1, 2)), Val(Mid(mFecX, 3, 2))))

            Instalar_Venta()
            ' A failure in Instalar_Venta stops the flow before the order file is read.
            If bolErrTransf = True Then
                GoTo Salir
            End If
            Leer_Order()
            ' When the folio was found, scanning is locked and printing is enabled with a red
            ' button. If it was not found, the box is cleared for another scan.
            If bolexisteFolio = True Then
                txtSku.Enabled = False
                cmbMetPag.Visible = False
                lblMetPag.Visible = False
                cmbForPag.Visible = False
                Habilita_Imprimir()
                picMsg1.Visible = False
                picMsg2.Visible = False
                picMsg3.Visible = True
                picMsg4.Visible = False
                btnImprimir.BackColor = Color.Red
                btnImprimir.ForeColor = Color.White
                btnImprimir.Enabled = True
                GoTo Salir
            End If

            Me.txtSku.Text = ""
            Me.txtSku.Focus()

        Else

            Beep()
            MessageBox.Show("Número inválido...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If

Salir:
    End Sub
    ''' <summary>
    ''' Enter or the Down arrow moves focus from the e-mail box back to the scan box.
    ''' </summary>
    Private Sub txtEmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmail.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then Me.txtSku.Focus()

    End Sub
    Private Sub txtEmail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmail.KeyPress

    End Sub

    ''' <summary>
    ''' Reads strRfcAnt and the e-mail before printing. Afterwards it clears the e-mail and payment
    ''' account, re-enables the RFC entry and refreshes the internal folio for the next customer.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Cursor.Current = Cursors.WaitCursor

        Me.strRfcAnt = txtClaveRfc.Text
        Leer_FolioInterno()
        Try
            strEmail1 = Me.txtEmail.Text.Trim
        Catch ex As Exception
            strEmail1 = ""
        End Try

        Imprimir_Factura()

        ''LIMPIAR VARIABLES Y CONTROLES
        Cursor.Current = Cursors.Default
        txtClaveRfc.Enabled = True
        btnAltCli.Enabled = True
        Me.txtEmail.Text = ""
        Me.txtEmail.Enabled = False
        Me.txtCtaPag.Text = ""
        Leer_FolioInterno()
        Me.txtClaveRfc.Focus()
    End Sub

    ''' <summary>
    ''' Reads only the first record of the order file to get the sale date from columns 41-46,
    ''' written as MMDDYY. If the file is missing or the date fails to convert, the date stays as
    ''' today.
    ''' </summary>
    Private Sub Leer_FechaOrder1()
        datFecVta = Today.Date
        strDes = mstrPathRfc & "\" & strOrder1
        If System.IO.File.Exists(strDes) Then

            intReg = 0
            Try
                FileOpen(1, strDes, OpenMode.Input)
                Do While Not EOF(1)

                    strLinea = LineInput(1)
                    If intReg = 0 Then
                        strFecVta = Mid(strLinea, 41, 6)
                        Try
                            datFecVta = CDate(DateSerial(Val(Mid(strFecVta, 5, 2)), Val(Mid(strFecVta, 1, 2)), Val(Mid(strFecVta, 3, 2))))
                            ' Exit Sub inside the Try still runs the Finally block, so file 1 is
                            ' closed on every path.
                            Exit Sub
                        Catch ex As Exception
                            datFecVta = Today.Date
                            Exit Sub
                        End Try
                    End If
                    intReg = intReg + 1
                Loop
            Catch ex As Exception
            Finally
                FileClose(1)
            End Try
        End If
    End Sub 'Private Sub Leer_FechaOrder1()
    ''' <summary>
    ''' Makes three passes over strOrder1 in mPathRfc. The first finds the header whose base-40
    ''' folio equals mFolX. The second follows its pointer to a linking record. The third gathers
    ''' every detail line that carries the linked pointer.
    ''' </summary>
    Private Sub Leer_Order()
        ' The file is opened by bare name, so it depends on the current directory set here.
        ChDir(mPathRfc)
        FileOpen(1, strOrder1, OpenMode.Input)
        bolExiste = False
        Dim strBandera As String

        Do While Not EOF(1)
            strLinea = LineInput(1)
            strBandera = Mid(strLinea, 9, 1)
            ' A '0' in column 9 marks a header record. Only headers with a positive amount in
            ' columns 46-53 are checked, and their tax from columns 54-61 is kept in decTotIvaX.
            If strBandera = "0" Then
                Try
                    decExtX = Mid(strLinea, 46, 8)
                Catch ex As Exception
                    decExtX = 0
                End Try
                If decExtX > 0 Then
                    Try
                        decTotIvaX = Mid(strLinea, 54, 8)
                    Catch ex As Exception
                        decTotIvaX = 0
                    End Try
                    strB40 = Mid(strLinea, 95, 4)
                    ' Columns 95-98 hold the folio as four base-40 digits. A result of "000000"
                    ' means no usable folio, so that record is skipped.
                    Convertir_Base40_a_Base10()
                    If strB10 <> "000000" Then
                        strFolio = strB10
                        If strFolio = mFolX Then
                            ' Columns 117-121 of the matching header hold the pointer used by the
                            ' second pass.
                            strPtrUlt = Mid(strLinea, 117, 5)
                            bolExiste = True
                            Exit Do
                        End If
                    End If
                End If
            End If
        Loop
        FileClose(1)
        ' Set before the checks. The not-found branches below turn it back to False.
        bolexisteFolio = True
        If bolExiste = True Then
            FileOpen(1, strOrder1, OpenMode.Input)
            bolExiste = False
            Do While Not EOF(1)
                strLinea = LineInput(1)
                ' The record key joins column 16 with columns 1-4, five characters in all, to
                ' match the five-character pointer.
                strPtrCta = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                If strPtrCta = strPtrUlt Then
                    strPtrCta = Mid(strLinea, 117, 5)
                    bolExiste = True
                    Exit Do
                End If
            Loop
            FileClose(1)
            If bolExiste = True Then
                FileOpen(1, strOrder1, OpenMode.Input)
                Me.decTotNotX = 0
                Me.decPropX = 0
                Me.decAjuTotX = 0
                Me.decAjuX = 0
                ' Detail records have '1' in column 9 and their own pointer in columns 117-121.
                ' Records marked 'V' in column 30 are skipped, and a '9' in column 31 marks a tip
                ' or adjustment line rather than goods.
                Do While Not EOF(1)
                    strLinea = LineInput(1)
                    strBandera = Mid(strLinea, 9, 1)
                    If strBandera = "1" Then
                        strPtrUlt = Mid(strLinea, 117, 5)
                        If strPtrCta = strPtrUlt Then
                            If Mid(strLinea, 30, 1) <> "V" Then
                                If Mid(strLinea, 31, 1) <> "9" Then ' Es mercancia
                                    Try
                                        strPluX = Mid(strLinea, 31, 5)
                                    Catch ex As Exception
                                        strPluX = ""
                                    End Try
                                    Try
                                        strSkuX = Mid(strLinea, 49, 12).Trim
                                    Catch ex As Exception
                                        strSkuX = ""
                                    End Try
                                    ' 'G' or 'R' in column 80 takes the description from columns
                                    ' 37-48. Other items use columns 46-60, and fall back to
                                    ' columns 37-44 when that is empty and column 66 is not '.'.
                                    ' Character 34 of mVecRfc appends the SKU or PLU to the
                                    ' description.
                                    If Mid(strLinea, 80, 1) = "G" Or Mid(strLinea, 80, 1) = "R" Then 'Moneda
                                        Try
                                            strDesX = Mid(strLinea, 37, 12).Trim
                                        Catch ex As Exception
                                            strDesX = ""
                                        End Try
                                        If Mid(mVecRfc, 34, 1) = "1" Then
                                            strDesX = strDesX & "  " & strSkuX
                                        End If
                                        strUniX = "PZA"
                                    Else
                                        Try
                                            strDesX = Mid(strLinea, 46, 15).Trim
                                        Catch ex As Exception
                                            strDesX = ""
                                        End Try
                                        strUniX = "PZA"
                                        If Mid(strLinea, 66, 1) = "." Then
                                            Try
                                                strDesX = Mid(strLinea, 46, 15).Trim
                                            Catch ex As Exception
                                                strDesX = ""
                                            End Try
                                            strUniX = "PZA"
                                        Else
                                            If Len(strDesX) = 0 Then
                                                Try
                                                    strDesX = Mid(strLinea, 37, 8).Trim
                                                Catch ex As Exception
                                                    strDesX = ""
                                                End Try
                                                strUniX = "PZA"
                                            End If
                                        End If
                                        If Mid(mVecRfc, 34, 1) = "1" Then
                                            strDesX = strDesX & "  " & strPluX
                                        End If
                                    End If
                                    ' A '.' in column 66 means a decimal quantity in columns
                                    ' 61-68. Otherwise the quantity is the single digit in column
                                    ' 29, and zero becomes 1 so the unit division is defined.
                                    If Mid(strLinea, 66, 1) = "." Then
                                        Try
                                            decCanX = Mid(strLinea, 61, 8)
                                        Catch ex As Exception
                                            decCanX = 1
                                        End Try
                                    Else
                                        Try
                                            decCanX = Mid(strLinea, 29, 1)
                                        Catch ex As Exception
                                            decCanX = 1
                                        End Try
                                    End If
                                    If decCanX = 0 Then decCanX = 1
                                    Try
                                        decExtX = Mid(strLinea, 70, 8)
                                    Catch ex As Exception
                                        decExtX = 0
                                    End Try
                                    ' decTotNotX adds up the gross amounts before any tax is
                                    ' removed. The grid later holds the net amounts.
                                    decTotNotX = decTotNotX + decExtX
                                    decUniX = decExtX / decCanX
                                    ' When prices include IVA, the tax is taken out of the unit
                                    ' price and the amount is rebuilt. For example, amount 116,
                                    ' quantity 2 and a 16% rate give unit 58/1.16 = 50.00 and
                                    ' amount 100.00.
                                    If modIvaIncluido = "1" Then
                                        decUniX = Round(decUniX / (1 + (modDecIva / 100)), 2)
                                        decExtX = Round(decCanX * decUniX, 2)
                                    End If
                                    Try
                                        strTabIva = Mid(strLinea, 78, 1)
                                    Catch ex As Exception
                                        strTabIva = "0"
                                    End Try
                                    If decExtX > 0 Then
                                        ' Character 13 of mVecRfc selects single-concept invoices.
                                        ' In that mode the items are only added up here and are
                                        ' not put into the grid.
                                        If Mid(mVecRfc, 13, 1) <> "1" Then
                                            Registra_EnGrid()
                                        End If
                                    End If
                                Else 'Es propina 
                                    ' Tips are read from columns 62-69 and added to decPropTotX.
                                    ' Codes starting with "94" also carry an adjustment or
                                    ' discount in columns 70-77, summed into decAjuTotX.
                                    Try
                                        decPropX = Mid(strLinea, 62, 8)
                                    Catch ex As Exception
                                        decPropX = 0
                                    End Try
                                    decPropTotX = decPropTotX + decPropX
                                    If Mid(strLinea, 31, 2) = "94" Then
                                        Try
                                            decAjuX = Mid(strLinea, 70, 8)
                                        Catch ex As Exception
                                            decAjuX = 0
                                        End Try
                                        decAjuTotX = decAjuTotX + decAjuX
                                    End If
                                End If
                            End If
                        End If
                    End If

                Loop
                ' Spreads the total adjustment over the itemized grid rows in proportion to their
                ' amounts. For example, gross 200 with an adjustment of 20 gives 0.10, so a row of
                ' 100 with quantity 2 becomes 90, with unit 45.00.
                If decAjuTotX > 0 Then
                    If Mid(mVecRfc, 13, 1) <> "1" Then
                        Try
                            decPorDscX = (decAjuTotX / decTotNotX)
                        Catch ex As Exception
                            decPorDscX = 0
                        End Try
                        For intI = 0 To davCardex.Count - 1
                            grdCardex.CurrentRowIndex = intI
                            Try
                                decCanX = davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad")
                            Catch ex As Exception
                                decCanX = 1
                            End Try
                            Try
                                decExtX = davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension")
                            Catch ex As Exception
                                decExtX = 0
                            End Try
                            ' The unit price is rounded first and the amount rebuilt from it, so
                            ' each row stays equal to quantity times unit.
                            decExtX = decExtX * (1 - decPorDscX)
                            decUniX = (decExtX / decCanX)
                            decUniX = Round(decUniX, 2)
                            decExtX = (decUniX * decCanX)
                            decExtX = Round(decExtX, 2)
                            davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnidad") = strUniX
                            davCardex.Item(grdCardex.CurrentRowIndex).Item("aCantidad") = decCanX
                            davCardex.Item(grdCardex.CurrentRowIndex).Item("aUnitario") = decUniX
                            davCardex.Item(grdCardex.CurrentRowIndex).Item("aExtension") = decExtX
                        Next
                        ' Called after the rows are rescaled so the grid totals reflect the
                        ' discounted amounts.
                        Calcula_total()

                    End If
                End If
                decPropina = decPropTotX
                txtPropina.Text = Format(decPropina, "#,##0.00")
                FileClose(1)
                ' Single-concept mode books one line with quantity 1, key modClaveFacManual and
                ' description strDesConX. Its amount is the gross total minus adjustments, with
                ' IVA removed when prices include it.
                If Mid(mVecRfc, 13, 1) = "1" Then
                    strPluX = modClaveFacManual
                    strDesX = strDesConX

                    Leer_Concepto2()
                    If decAjuTotX > 0 Then
                        ' The adjustment is taken out here, so the total below uses decTotNotX
                        ' unchanged in this mode.
                        decTotNotX = decTotNotX - decAjuTotX    '' se resta el ajuste/descuento en este punto
                    End If
                    decCanX = 1
                    decUniX = decTotNotX
                    decExtX = decTotNotX
                    If modIvaIncluido = "1" Then
                        decUniX = Round(decUniX / (1 + (modDecIva / 100)), 2)
                        decExtX = Round(decCanX * decUniX, 2)
                    End If
                    Registra_EnGrid()
                End If

                ' With IVA included, IVA is whatever remains when decSubtotal is taken from the
                ' adjusted gross total. Without it, the total is decSubtotal plus the header tax
                ' from the first pass.
                If modIvaIncluido = "1" Then    '' Caso en el que se considera descuento, ajuste a la nota de venta
                    If Mid(mVecRfc, 13, 1) = "1" Then
                        decTotal = decTotNotX
                    Else
                        decTotal = decTotNotX - decAjuTotX
                    End If
                    decIva = decTotal - decSubtotal
                    lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
                    lblIva.Text = Format(decIva, "##0.00").ToString
                    lblTotal.Text = Format(decTotal, "#,##0.00").ToString
                Else                           '' Caso en el que se omiten estos cargos
                    ' The adjustments are already in the subtotal.
                    decTotal = decSubtotal + decTotIvaX
                    decIva = decTotIvaX
                    lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
                    lblIva.Text = Format(decIva, "##0.00").ToString
                    lblTotal.Text = Format(decTotal, "#,##0.00").ToString
                End If

            Else
                ' The header was found but no linking record matched its pointer.
                MessageBox.Show("No existe el Folio " & mFolX & " del " & mFecX & Chr(13), "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                bolexisteFolio = False
            End If
        Else
            ' No header had both a positive amount and this folio. The scan box is cleared and
            ' refocused for another attempt.
            MessageBox.Show("No existe el Folio " & mFolX & " del " & mFecX & Chr(13), "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            MessageBox.Show("No existe el Folio " & mFolX & " del " & mFecX & Chr(13), "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            bolexisteFolio = False
            Me.txtSku.Text = ""
            Me.txtSku.Focus()
        End If
    End Sub 'Private Sub Leer_Order()

    ''' <summary>
    ''' Each character minus ASCII 48 gives one digit, and the four digits are weighed by powers of
    ''' 40 with the first character most significant. For example, "0012" gives 1×40 + 2 = 42,
    ''' stored as "000042".
    ''' </summary>
    Private Sub Convertir_Base40_a_Base10()
        dblP4 = (Asc(Mid(Me.strB40, 1, 1))) - 48
        dblP3 = (Asc(Mid(Me.strB40, 2, 1))) - 48
        dblP2 = (Asc(Mid(Me.strB40, 3, 1))) - 48
        dblP1 = (Asc(Mid(Me.strB40, 4, 1))) - 48
        dblB10 = (dblP1 * (40 ^ 0)) + (dblP2 * (40 ^ 1)) + (dblP3 * (40 ^ 2)) + (dblP4 * (40 ^ 3))
        Me.strB10 = CStr(Me.dblB10)
        Try
            ' Pads the number to six digits. A value over six digits makes the StrDup count
            ' negative, so the result becomes "000000" and the caller skips that record.
            Me.strB10 = StrDup(6 - Len(Me.strB10), "0") & Me.strB10
        Catch ex As Exception
            Me.strB10 = "000000"
        End Try
    End Sub
End Class
