' Totals the invoice rows held in davCardex, refreshes the form's amount labels and enables or
' disables its controls; it also opens the client and concept catalog dialogs. Calcula_total steps
' through every row by moving grdCardex.CurrentRowIndex and sorts each extension into a subtotal,
' a no-VAT subtotal or a tip. It then derives VAT and the total from the modIvaIncluido, modSinIva
' and modRegPorFactura flags, applies the withholdings from Calcular_Retenciones and the selected
' system, and may redo the figures when mResico is 1. The catalog handlers read the user's choice
' from module-level values after ShowDialog returns.
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Drawing.Printing.PrintDocument
Imports ZipForge
Imports ZXing


Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    Private Sub Calcula_total()

        ' All accumulators are reset because the method rebuilds totals from the rows every time,
        ' including when it calls itself below after deleting a row.
        decSubtotal = 0
        decSubSiva = 0
        decIva = 0
        decTotal = 0
        decPropCdx = 0
        decTotIva = 0

        decPorcIva = strPorcIva
        ' The grid cursor starts at row 0 and moves to intI at the end of each pass, so three rows
        ' are read as rows 0, 1 and 2.
        intReg = davCardex.Count.ToString
        Me.grdCardex.CurrentRowIndex = 0

        decTotRetIsr = 0
        decTotRetIva = 0
        mTotIvaRet = 0

        For intI = 1 To intReg

            lblSubtotal.Text = CDec(Me.davCardex.Item(Me.grdCardex.CurrentRowIndex).Item("aExtension"))


            ' aClave values are compared as strings, so the order is text order, not numeric
            ' order. Keys equal to strProp are tips. Of the other keys below strNum, those at or
            ' above strNumSiva go to the no-VAT subtotal and the rest go to decSubtotal.
            If Me.davCardex.Item(Me.grdCardex.CurrentRowIndex).Item("aClave") < strNum Then

                If Me.davCardex.Item(Me.grdCardex.CurrentRowIndex).Item("aClave") = strProp Then

                    decPropCdx += CDec(Me.davCardex.Item(Me.grdCardex.CurrentRowIndex).Item("aExtension"))

                Else

                    If Me.davCardex.Item(Me.grdCardex.CurrentRowIndex).Item("aClave") >= strNumSiva Then
                        decSubSiva += CDec(Me.davCardex.Item(Me.grdCardex.CurrentRowIndex).Item("aExtension"))
                    Else
                        decSubtotal += CDec(Me.davCardex.Item(Me.grdCardex.CurrentRowIndex).Item("aExtension"))
                    End If
                    ' decTotIva sums the VAT of every non-tip row, but decTotFac keeps only the
                    ' last such row's aTotC. The per-invoice and single-row branches below use
                    ' that value as the total.
                    decTotIva += CDec(Me.davCardex.Item(Me.grdCardex.CurrentRowIndex).Item("aIvaC"))
                    decTotFac = CDec(Me.davCardex.Item(Me.grdCardex.CurrentRowIndex).Item("aTotC"))

                End If
            End If

            Me.grdCardex.CurrentRowIndex = intI

        Next

        decSubtotal = Math.Round(decSubtotal, 4)

        ' When modSinIva is not "1", the summed extensions are treated as gross amounts and split.
        ' At 16 percent, 116 gives a subtotal of 116 / 1.16 = 100 and VAT of 16.
        If modIvaIncluido = "1" Then
            If modSinIva = "1" Then
                If modRegPorFactura = "1" Then

                    decTotal = decTotFac
                    ' Concept keys from "7000" to "8999", compared as strings, carry no VAT in
                    ' these branches.
                    If strClaveConcepto >= "7000" And strClaveConcepto <= "8999" Then
                        decIva = 0
                    Else
                        decIva = decTotal - decSubtotal
                    End If
                    decIva = Math.Round(decIva, 4)
                ElseIf intReg = 1 Then

                    decTotal = decTotFac
                    If strClaveConcepto >= "7000" And strClaveConcepto <= "8999" Then
                        decIva = 0
                    Else
                        decIva = decTotIva
                    End If

                Else
                    decIva = decSubtotal * (decPorcIva / 100)
                    decIva = Math.Round(decIva, 4)
                    decTotal = decSubtotal + decIva
                End If
            Else
                decTotal = decSubtotal

                decSubtotal = decTotal / (1 + (decPorcIva / 100))
                decSubtotal = Math.Round(decSubtotal, 4)
                decIva = decTotal - decSubtotal

            End If
        Else
            ' Without included VAT, VAT is added on top: a subtotal of 100 at 16 percent gives VAT
            ' of 16 and a total of 116.
            decIva = decSubtotal * (decPorcIva / 100)
            decIva = Math.Round(decIva, 4)
            decTotal = decSubtotal + decIva
        End If

        decSubtotal = Math.Round(decSubtotal, 4)
        decIva = Math.Round(decIva, 4)

        ' The no-VAT and tip amounts join the subtotal only after VAT has been computed, so they
        ' add no VAT here; only system index 3 below recomputes VAT on this combined figure.
        decSubtotal = decSubtotal + decSubSiva + decPropCdx


        ' The withholdings are read from decTotRetIsr and decTotRetIva after this call, rounded to
        ' four places, and copied into the values the labels display.
        Calcular_Retenciones()

        decTotRetIsr = Math.Round(decTotRetIsr, 4)
        decTotRetIva = Math.Round(decTotRetIva, 4)
        mTotIsrRet = decTotRetIsr
        mTotIvaRet = decTotRetIva


        ' System index 3 recomputes VAT on the full subtotal, rounds to two places and adds the
        ' withheld VAT. Every other index subtracts both withholdings, and index 5 also drops VAT.
        Select Case Me.cmbSistema.SelectedIndex.ToString

            Case "3"

                decIva = decSubtotal * (decPorcIva / 100)
                decIva = Math.Round(decIva, 2)

                decSubtotal = Math.Round(decSubtotal, 2)
                decTotRetIva = Math.Round(decTotRetIva, 2)

                decTotal = decSubtotal + decIva - decTotRetIsr + decTotRetIva

            Case Else
                If Me.cmbSistema.SelectedIndex = 5 Then
                    decIva = 0
                End If

                decTotal = decSubtotal + decIva - decTotRetIsr - decTotRetIva
        End Select


        If decPropCdx <> 0 Then
            txtPropina.Text = Format(decPropCdx, "#,##0.00").ToString
        End If

        ' decFactor = 1 + VAT% − ISR%; for example, 16 and 1.25 give 1.1475. With VAT included,
        ' decUnitResico divided by this factor becomes the subtotal, and VAT and the ISR
        ' withholding are taken from it, each rounded to two places through Format. Otherwise only
        ' the ISR withholding is recomputed on the current subtotal.
        If mResico = 1 Then

            decFactor = (1 + (modDecPorIva / 100)) - (moddecIsrResico / 100)

            If modIvaIncluido = "1" Then
                decSubtotal = Format(decUnitResico / decFactor, "00.00")
                decIva = Format(((decSubtotal * modDecPorIva) / 100), "#00.00")
                mTotIsrRet = Format(((decSubtotal * moddecIsrResico) / 100), "#00.00")
                decTotal = decSubtotal + decIva - mTotIsrRet
            Else
                mTotIsrRet = (decSubtotal * moddecIsrResico) / 100
                decTotal = decSubtotal + decIva - mTotIsrRet
            End If

        End If

        lblRetIsr.Text = Format(mTotIsrRet, "#,##0.00").ToString
        lblRetIva.Text = Format(mTotIvaRet, "#,##0.00").ToString

        lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
        lblIva.Text = Format(decIva, "#,##0.00").ToString
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString

        Calcular_Texto()


        lblReg.Text = davCardex.Count.ToString

        ' The loop left the cursor one past the last row; this puts it back on the last row.
        Me.grdCardex.CurrentRowIndex = intReg - 1

        If Val(lblReg.Text) > 0 Then

            ActivarInactivar_Imprimir(True)
            ActivarInactivar_Mensaje(True)

            ' Credit notes, concept keys "4000" to "4999" and key "8000" lock the tip, folio and
            ' date fields; every other concept unlocks them.
            If mBolNotaDeCredito = True Then
                Me.txtPropina.Enabled = False
                Me.ctxtFolio.Enabled = False
                Me.dtpFecOpe.Enabled = False
            Else
                Select Case strClaveConcepto
                    Case "4000" To "4999"
                        Me.txtPropina.Enabled = False
                        Me.ctxtFolio.Enabled = False
                        Me.dtpFecOpe.Enabled = False
                    Case "8000"
                        Me.txtPropina.Enabled = False
                        Me.ctxtFolio.Enabled = False
                        Me.dtpFecOpe.Enabled = False
                    Case Else
                        Me.txtPropina.Enabled = True
                        Me.ctxtFolio.Enabled = True
                        Me.dtpFecOpe.Enabled = True
                End Select

                If davCardex.Count > 1 Then
                    ' When character 41 of mVecRfc is "1", keys below "4000" may not be mixed with
                    ' keys from "4000" up. A key that cannot be read counts as "", which falls
                    ' below "4000".
                    If Mid(mVecRfc, 41, 1) = "1" Then
                        intK1 = 0
                        intK2 = 0
                        For intK = 0 To davCardex.Count - 1
                            Try
                                strCve = davCardex.Item(intK).Item("aClave")
                            Catch ex As Exception
                                strCve = ""
                            End Try
                            If strCve < "4000" Then
                                intK1 = intK1 + 1
                            Else
                                intK2 = intK2 + 1
                            End If
                        Next intK
                        If intK1 > 0 And intK2 > 0 Then
                            If mMet = 0 Then
                                If mMet = 0 Then
                                    Beep()
                                End If
                            End If
                            Logger.Show("Sólo conceptos del 0000 al 3999", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Try
                                ' On a mix, the last row is removed and the totals are rebuilt by
                                ' the recursive call, which checks again. This repeats until the
                                ' mix is gone or the delete throws.
                                davCardex.Delete(davCardex.Count - 1)
                                Calcula_total()
                            Catch ex As Exception

                            End Try

                        End If
                    End If
                End If
            End If

        Else
            ' With no rows, printing, messages and the editable header fields are switched off.
            ActivarInactivar_Imprimir(False)
            ActivarInactivar_Mensaje(False)
            Me.txtPropina.Enabled = False
            Me.ctxtFolio.Enabled = False
            Me.dtpFecOpe.Enabled = False
        End If 'Val(Me.lblReg.Text) > 0


    End Sub


    ''' <summary>
    ''' The catalog opens modally and is disposed, then the choice is read back: an empty
    ''' modClaveRfc sends focus to the client box, and otherwise modClaveCli fills the box and
    ''' mCliCve. In both cases focus ends on the concept key.
    ''' </summary>
    Private Sub Proceso_consultarClientes()
        Cursor.Current = Cursors.WaitCursor
        Dim frmSel As New frmRfc_CatalogoClientes()
        frmSel.ShowDialog()
        frmSel.Dispose()

        Cursor.Current = Cursors.Default

        If (modClaveRfc = "") Then

            Me.txtCli.Focus()

        Else

            Me.txtCli.Text = modClaveCli
            mCliCve = Me.txtCli.Text.Trim
        End If

        Me.txtClaveConcepto.Focus()

    End Sub

    ''' <summary>
    ''' A non-empty modClaveConcepto is copied into the key box. If bolErrorConcepto is False, the
    ''' quantity and unit fields open, the concept is read and the key is locked; otherwise the
    ''' concept inputs are reset.
    ''' </summary>
    Private Sub Proceso_consultarConceptos()

        Dim frmsel4 As New frmRfc_CatalogoConceptos()
        frmsel4.ShowDialog()
        frmsel4.Dispose()

        If (modClaveConcepto = "") Then

            Me.txtClaveConcepto.Focus()

        Else

            Me.txtClaveConcepto.Text = modClaveConcepto
            If bolErrorConcepto = False Then
                Call ActivarInactivar_CantidadUnitario(True)
                Call Leer_Concepto()
                Me.txtClaveConcepto.Enabled = False
                Me.txtCantidad.Focus()
            Else
                Call Inicializa_concepto()
            End If
        End If


    End Sub
End Class
