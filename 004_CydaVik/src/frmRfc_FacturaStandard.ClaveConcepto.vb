' Handles a four-character concept key typed into the invoice form and branches on it: key 5001
' opens a ticket-selection dialog, key 5000 builds a daily global invoice or a credit-note
' document from tickets and prior invoices, and any other accepted key moves focus on for an
' ordinary line. The key is first validated by proceso_claveConcepto, whose result arrives in
' bolErrorConcepto. Data moves through the shared DataViews davCdx, davCdx2 and davCdx5, which the
' Leer_* routines fill from the query string left in strCdx, strCdx2 or strCdx5, while open
' connections are held around each read. Lines are added through registra_engridG from
' module-level fields, and single-character flags taken from positions of mVecRfc choose between
' variants throughout.
Option Explicit On
Imports System.Data.SqlClient

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fires on every edit of the key box, including the clearing assignments made below; those set
    ''' the text to "" and so fall outside the four-character test and do nothing.
    ''' </summary>
    Private Sub txtClaveConcepto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClaveConcepto.TextChanged
        ' Partial keys are ignored, so nothing happens until the fourth character is typed; a
        ' longer entry is also ignored.
        If Len(txtClaveConcepto.Text) = 4 Then

            ' In credit-note mode key 5000 is rejected before proceso_claveConcepto runs, so no
            ' concept state is changed by the attempt.
            If mBolNotaDeCredito And txtClaveConcepto.Text = "5000" Then
                ' The beep is sounded only when mMet is 0; the message box is shown either way.
                If mMet = 0 Then Beep()
                Logger.Show("En versión 4.0 ya no existe nota de crédito global" + Chr(13) + _
                            "Debe cancelar la factura global y volver a generarla", "No autorizado.", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Sets bolErrorConcepto, which decides whether the key is acted on below or focus
            ' simply returns to the key box.
            Call proceso_claveConcepto()


            If Not bolErrorConcepto Then
                ' The global concept carries no manual discount, so the discount field is cleared
                ' and hidden before the totals are built.
                If txtClaveConcepto.Text = "5000" Then
                    txtDsc.Text = ""
                    decDsc = 0
                    lblDsc.Visible = False
                    txtDsc.Visible = False
                End If


                ' The accepted key is kept here and reset to "" on each path below that rejects or
                ' cancels the selection, so an empty value means no concept is in effect.
                Me.strClaveConcepto = Me.txtClaveConcepto.Text

                ' mMulTkt stays "0" unless the 5001 path passes its checks and sets it to "1".
                mMulTkt = "0"
                If txtClaveConcepto.Text = "5001" Then
                    ' Key 5001 is accepted only while the system combo is on its first entry;
                    ' otherwise the concept is reset and the key cleared.
                    If Me.cmbSistema.SelectedIndex <> 0 Then
                        If mMet = 0 Then Beep()
                        Logger.Show("Opción válida sólo en tipo factura...", _
                                    "No autorizado...", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)
                        Call inicializa_concepto()
                        Me.txtClaveConcepto.Focus()
                        Me.strClaveConcepto = ""
                        Exit Sub
                    End If
                    mMulTkt = "1"
                    mdecDsc = 0
                    mCreCon = "0"

                    ' Character 53 of mVecRfc picks which selection dialog runs. Only the first
                    ' variant receives mTktMulCred, true when the payment-method text contains
                    ' "ppd" in any case, and only it copies mCreCon into strCreCon afterwards;
                    ' because mCreCon was set to "0" above, strCreCon is "0" unless the dialog
                    ' changes it.
                    If Mid(mVecRfc, 53, 1) = "1" Then
                        mTktMulCred = False
                        If Me.txtMetPag.Text.ToLower().Contains("ppd") Then
                            mTktMulCred = True
                        End If
                        Dim frmload As New frmRfc_FacMulPdv
                        frmload.ShowDialog()
                        frmload.Dispose()
                        strCreCon = mCreCon
                    Else
                        Dim frmload As New frmRfc_FacMul
                        frmload.ShowDialog()
                        frmload.Dispose()
                    End If

                    Cursor.Current = Cursors.Default
                    ' mMul is read after the dialog closes: 0 resets the concept and leaves, 1
                    ' loads the chosen tickets and locks quantity, price and location. Any other
                    ' value matches neither case and goes straight on to ActivarInactivar_Mensaje.
                    Select Case mMul

                        Case 0
                            Call Inicializa_concepto()
                            mMulTkt = "0"
                            Me.txtClaveConcepto.Enabled = True
                            Me.txtClaveConcepto.Focus()
                            Me.strClaveConcepto = ""
                            Exit Sub
                        Case 1
                            If Mid(mVecRfc, 49, 1) = "1" Then
                                ' mLoc is a string, so Val turns it into the combo index, and the
                                ' operation date is pinned to today when character 49 of mVecRfc
                                ' is "1".
                                cmbLoc.SelectedIndex = Val(mLoc)
                                dtpFecOpe.Value = Date.Now.Date
                            End If
                            Call asignar_DavTkt()
                            txtCantidad.Enabled = False
                            txtUnitario.Enabled = False
                            cmbLoc.Enabled = False
                    End Select
                    Call ActivarInactivar_Mensaje(True)
                End If

                ' Reached with key 5000 only; after the 5001 block the key box still reads "5001",
                ' so the two paths never both run.
                If txtClaveConcepto.Text = "5000" Then
                    ' mGlobal93PPD follows character 73 of mVecRfc and is read near the end to
                    ' pick the payment method.
                    If Mid(mVecRfc, 73, 1) = "1" Then
                        mGlobal93PPD = True
                    Else
                        mGlobal93PPD = False
                    End If
                    mbol5000 = True
                    ' The use combo is set to a fixed index for the global invoice; the
                    ' credit-note branch later overrides it with index 21.
                    cmbUsoCfdi.SelectedIndex = 22
                    Cursor.Current = Cursors.WaitCursor
                    ' mStaTit is 0 for an invoice and 1 for a credit note, set before the
                    ' calculation dialogs open.
                    Select Case mBolNotaDeCredito
                        Case False
                            mStaTit = 0
                        Case True
                            mStaTit = 1
                    End Select
                    ' Cleared before the dialogs so that a transfer error seen at the later check
                    ' comes only from this run.
                    mbolErrTransf = False

                    modAno = strAnoOri
                    mBolGlobalCashier = False
                    mBolGlobalSameDay = False

                    'inicio carga archivo

                    If Mid(mVecRfc, 53, 1) = "1" Then
                        ' Character 53 of mVecRfc selects which calculation dialog runs; the
                        ' mNeto, mIva, mTotal, mLoc and flag values used below are read after it
                        ' closes.
                        Dim frmload As New frmRfc_CalcVtaPdv
                        frmload.ShowDialog()
                        frmload.Dispose()
                    Else
                        Dim frmload As New frmRfc_CalcVta
                        frmload.ShowDialog()
                        frmload.Dispose()
                    End If

                    ' When character 49 of mVecRfc is "1", the location chosen in the dialog is
                    ' shown in the combo and kept in strLoc for the queries that follow.
                    If Mid(mVecRfc, 49, 1) = "1" Then
                        Me.cmbLoc.Text = mLoc
                        strLoc = mLoc
                    End If

                    modAno = strAnoOri
                    Try
                        ' The selected date becomes an eight-digit year-month-day string; if
                        ' modFecha cannot be read, today's date is used so the report query still
                        ' has a day.
                        strFechaG = Format(modFecha.Value.Date, "yyyyMMdd").ToString
                    Catch ex As Exception
                        strFechaG = Format(Today.Date, "yyyyMMdd").ToString
                    End Try
                    ' The range runs from the start of the day to 23:59:59, so every timestamp on
                    ' that date matches.
                    strSqlFecha = "BETWEEN " & PreparaStr(strFechaG) & " AND " & PreparaStr(strFechaG & " 23:59:59")
                    cnnBDCdx5.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                    cnnBDCdx5.Open()
                    ' Finds that day's type "F" invoices whose ticket date falls on another day
                    ' and whose aSfg is not "1", that is, tickets invoiced later than the day they
                    ' were sold.
                    strCdx5 = "SELECT * FROM vwRfcFacturas WHERE aFecha " & strSqlFecha & _
                            " AND NOT aFecTkt " & strSqlFecha & _
                            " AND aTipo = " & PreparaStr("F") & _
                            " AND NOT aSfg = " & PreparaStr("1")
                    Leer_Cdx5()
                    cnnBDCdx5.Close()
                    cnnBDCdx5.Dispose()
                    ' A CSV listing is written only when such invoices exist. The file is named
                    ' after the date and placed on the drive of the current directory, taken from
                    ' the first two characters of CurDir.
                    If davCdx5.Count > 0 Then
                        If mMet = 0 Then Beep()
                        strArch = Mid(CurDir(), 1, 2) & "\SierraDocs\Refacturar\" & strFechaG & ".csv"
                        ' Any existing report for the date is deleted first; the error raised when
                        ' there is no such file is ignored.
                        Try
                            Kill(strArch)
                        Catch ex As Exception
                        End Try
                        ' The lines below go through Grabar_Linea while file number 1 is open, and
                        ' FileClose(1) ends the report.
                        FileOpen(1, strArch, OpenMode.Output)
                        strLinea = "TICKETS FACTURADOS DE FECHAS ANTERIORES" : Grabar_Linea()
                        strLinea = "" : Grabar_Linea()
                        strLinea = "Debe cancelar CFDI global y volver a generarlo para cada fecha" : Grabar_Linea()
                        strLinea = "Para que no se incluyan estos tickets en el CFDI global" : Grabar_Linea()
                        strLinea = "" : Grabar_Linea()
                        strLinea = " Factura  Ticket    Fecha        Importe" : Grabar_Linea()
                        Dim strFacGlo As String
                        Dim strTktGlo As String
                        Dim strImpGlo As String
                        For intK = 0 To davCdx5.Count - 1
                            Try
                                strFacGlo = davCdx5.Item(intK).Item("aFactura")
                                ' The invoice number is zero-padded to eight characters, so "1234"
                                ' becomes "00001234". A null value, or more than eight characters
                                ' (a negative StrDup count), lands in the Catch and leaves eight
                                ' blanks so the columns stay aligned.
                                strFacGlo = StrDup(8 - Len(strFacGlo), "0") & strFacGlo
                            Catch ex As Exception
                                strFacGlo = "        "
                            End Try
                            Try
                                strTktGlo = davCdx5.Item(intK).Item("aFolioNota")
                                ' The ticket number is padded to six characters in the same way,
                                ' with six blanks on failure.
                                strTktGlo = StrDup(6 - Len(strTktGlo), "0") & strTktGlo
                            Catch ex As Exception
                                strTktGlo = "      "
                            End Try
                            Try
                                ' The amount is formatted with two decimals and right-aligned in
                                ' ten characters: 1234.5 becomes "1234.50" with three leading
                                ' spaces.
                                strImpGlo = Format(davCdx5.Item(intK).Item("aTotal"), "##0.00").ToString
                                strImpGlo = StrDup(10 - Len(strImpGlo), " ") & strImpGlo
                            Catch ex As Exception
                                strImpGlo = "          "
                            End Try
                            ' Each row follows the header layout: invoice, ticket, ticket date and
                            ' amount, separated by two spaces.
                            strLinea = "" : strLinea = strLinea & strFacGlo & "  " : strLinea = strLinea & strTktGlo & "  " : strLinea = strLinea & davCdx5.Item(intK).Item("aFecTkt") & "  " : strLinea = strLinea & strImpGlo : Grabar_Linea()
                        Next
                        FileClose(1)
                    End If

                    'fin carga archivo

                    Try
                        ' Read again for the calculation; if the date cannot be read this time,
                        ' the concept is reset and processing stops instead of falling back to
                        ' today.
                        strFechaG = Format(modFecha.Value.Date, "yyyyMMdd").ToString
                    Catch ex As Exception
                        Call inicializa_concepto()
                        Me.txtClaveConcepto.Focus()
                        Exit Sub
                    End Try
                    strSfg = "1"
                    Select Case mBolNotaDeCredito
                        Case False
                            ' mStaFacGlo False aborts the global invoice and clears the entry
                            ' fields; its value comes from the calculation dialog.
                            If mStaFacGlo = False Then
                                Me.txtClaveConcepto.Enabled = True
                                txtClaveConcepto.Text = ""
                                txtDescripcionConcepto.Text = ""
                                lblUnidad.Text = ""
                                txtCantidad.Text = ""
                                txtUnitario.Text = ""
                                Me.txtClaveConcepto.Focus()
                                Exit Sub
                            End If
                            strSfg = "1"
                            Dim objSum As Object
                            Dim bolFallaSum As Boolean = False
                            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                            cnnBDRFC.Open()
                            ' Sums the subtotal and, in the next query, the IVA of that day's type
                            ' "F" invoices whose ticket date is the same day, which is what has
                            ' already been invoiced of this day's sales.
                            strSum = "SELECT SUM(aSubtotal) FROM vwRfcFacturas WHERE aFecha = " & PreparaStr(strFechaG) & " AND aFecTkt = " & PreparaStr(strFechaG) & " AND aTipo = " & PreparaStr("F")
                            cmdSum = New SqlCommand(strSum, cnnBDRFC)
                            Try
                                ' SUM over no matching rows returns NULL, which arrives as DBNull
                                ' and is taken as 0. A failed query marks bolFallaSum.
                                objSum = cmdSum.ExecuteScalar
                                decSubF = If(IsDBNull(objSum), 0D, objSum)
                            Catch ex As Exception
                                decSubF = 0
                                bolFallaSum = True
                            End Try
                            strSum = "SELECT SUM(aIva) FROM vwRfcFacturas WHERE aFecha = " & PreparaStr(strFechaG) & " AND aFecTkt = " & PreparaStr(strFechaG) & " AND aTipo = " & PreparaStr("F")
                            cmdSum = New SqlCommand(strSum, cnnBDRFC)
                            Try
                                objSum = cmdSum.ExecuteScalar
                                decIvaF = If(IsDBNull(objSum), 0D, objSum)
                            Catch ex As Exception
                                decIvaF = 0
                                bolFallaSum = True
                            End Try
                            ' Sums the subtotal and IVA of invoices dated that day with aSfg "1",
                            ' the global-invoice amounts deducted in the character-9 formula
                            ' below.
                            strSum = "SELECT SUM(aSubtotal) FROM vwRfcFacturas WHERE aFecha = " & PreparaStr(strFechaG) & " AND aSfg = " & PreparaStr("1")
                            cmdSum = New SqlCommand(strSum, cnnBDRFC)
                            Try
                                objSum = cmdSum.ExecuteScalar
                                mFacGloDiaAnt = If(IsDBNull(objSum), 0D, objSum)
                            Catch ex As Exception
                                mFacGloDiaAnt = 0
                                bolFallaSum = True
                            End Try
                            strSum = "SELECT SUM(aIva) FROM vwRfcFacturas WHERE aFecha = " & PreparaStr(strFechaG) & " AND aSfg = " & PreparaStr("1")
                            cmdSum = New SqlCommand(strSum, cnnBDRFC)
                            Try
                                objSum = cmdSum.ExecuteScalar
                                decFacGloIvaF = If(IsDBNull(objSum), 0D, objSum)
                            Catch ex As Exception
                                decFacGloIvaF = 0
                                bolFallaSum = True
                            End Try
                            ' Gross totals are subtotal plus IVA, one pair for the invoiced
                            ' tickets and one for the global invoices.
                            decTotF = decSubF + decIvaF
                            decFacGloTotF = mFacGloDiaAnt + decFacGloIvaF
                            cnnBDRFC.Close()
                            cnnBDRFC.Dispose()

                            ' decUnit is what is left to invoice. With IVA included and character
                            ' 9 of mVecRfc on, mTotal 1000, decTotF 300 and decFacGloTotF 100 give
                            ' 1000 - (300 - 100) = 800; with the flag off the result is 1000 - 300
                            ' = 700. Without IVA included the same rule uses mNeto and the
                            ' subtotals.
                            If Mid(mVecRfc, 9, 1) = "1" Then
                                If modIvaIncluido = "1" Then
                                    decUnit = mTotal - (decTotF - decFacGloTotF)
                                Else
                                    decUnit = mNeto - (decSubF - mFacGloDiaAnt)
                                End If
                            Else
                                If modIvaIncluido = "1" Then
                                    decUnit = mTotal - decTotF
                                Else
                                    decUnit = mNeto - decSubF
                                End If
                            End If


                            ' A failed sum clears the entry as a failed transfer does.
                            If mbolErrTransf = True OrElse bolFallaSum Then
                                ' Only a failed sum shows this message; a transfer error resets
                                ' the entry without a message here.
                                If bolFallaSum Then
                                    Logger.Show("No se pudo consultar lo facturado del dia " + modFecha.Value.ToShortDateString + ". Intente de nuevo.", "Status", _
                                                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                                Me.txtClaveConcepto.Enabled = True
                                txtClaveConcepto.Text = ""
                                txtDescripcionConcepto.Text = ""
                                lblUnidad.Text = ""
                                txtCantidad.Text = ""
                                txtUnitario.Text = ""


                                Me.txtClaveConcepto.Focus()
                                Exit Sub
                            End If
                            ' Only an exact zero counts as fully invoiced; a negative remainder
                            ' continues.
                            If decUnit = 0 Then
                                If mMet = 0 Then Beep()
                                Logger.Show("La Venta del dia " + modFecha.Value.ToShortDateString + ", ya fué Facturada.", "No autorizado...", _
                                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Me.txtClaveConcepto.Enabled = True
                                txtClaveConcepto.Text = ""
                                txtDescripcionConcepto.Text = ""
                                lblUnidad.Text = ""
                                txtCantidad.Text = ""
                                txtUnitario.Text = ""
                                Me.txtClaveConcepto.Focus()
                                Exit Sub
                            End If

                            ' Character 31 of mVecRfc chooses the caption, and the same flag
                            ' zeroes the accumulated discount after the ticket loop.
                            If Mid(mVecRfc, 31, 1) = "1" Then
                                strMsg2 = "VENTA DEL DIA (Sin descuentos y cortesías)"
                            Else
                                strMsg2 = "VENTA DEL DIA (Con descuentos y cortesías)"
                            End If

                            ' The total is rebuilt from net, IVA and IEPS as returned by the
                            ' calculation dialog.
                            mTotal = mNeto + mIva + mdecIeps
                            Cursor.Current = Cursors.Default()
                            Cursor.Current = Cursors.WaitCursor()


                            ' Loads tickets with aStaFac "0". When character 49 of mVecRfc is "1"
                            ' the query is limited to mLoc, but a location of "0" replaces it with
                            ' the unfiltered query.
                            cnnBDCdx.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                            cnnBDCdx.Open()
                            If Mid(mVecRfc, 49, 1) = "1" Then
                                cmbLoc.SelectedIndex = Val(mLoc)
                                strCdx = "SELECT * FROM vwCta WHERE aStaFac = " & PreparaStr("0") & " AND aLoc = " & PreparaStr(mLoc)
                                cmbLoc.Enabled = False
                            Else
                                strCdx = "SELECT * FROM vwCta WHERE aStaFac = " & PreparaStr("0")
                            End If

                            If mLoc = "0" Then
                                strCdx = "SELECT * FROM vwCta WHERE aStaFac = " & PreparaStr("0")
                            End If

                            Leer_Cdx()


                            ' When character 52 of mVecRfc is "1", each ticket is checked through
                            ' Leer_Pago using its aReg (or "0" if unreadable). The row is marked
                            ' in aPag from bolExiste, and the row filter then keeps only tickets
                            ' marked "0".
                            If Mid(mVecRfc, 52, 1) = "1" Then
                                cnnBDPag.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                                cnnBDPag.Open()
                                For intJ = 0 To davCdx.Count - 1
                                    Try
                                        strRcd = davCdx.Item(intJ).Item("aReg")
                                    Catch ex As Exception
                                        strRcd = "0"
                                    End Try
                                    Leer_Pago()
                                    Select Case bolExiste
                                        Case False
                                            davCdx.Item(intJ).Item("aPag") = "0"
                                        Case True
                                            davCdx.Item(intJ).Item("aPag") = "1"
                                    End Select
                                Next
                                davCdx.RowFilter = "(aPag = " & PreparaStr("0") & ")"
                                cnnBDPag.Close()
                                cnnBDPag.Dispose()
                            End If
                            ' davCdx2 takes the current view of pending tickets before davCdx is
                            ' read again with status "X"; the loop below copies rows from davCdx2
                            ' into davCdx.
                            davCdx2 = davCdx
                            strCdx = "SELECT * FROM vwCta WHERE aStaFac = " & PreparaStr("X")
                            Leer_Cdx()
                            cnnBDCdx.Close()
                            cnnBDCdx.Dispose()

                            PrepareTkt()


                            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                            cnnBDRFCfolio.Open()
                            ' For each pending ticket, its folio is converted to an integer for
                            ' Leer_TktMul, which sets bolExisteFac. Only tickets without an
                            ' existing invoice are appended to davCdx.
                            For intJ = 0 To davCdx2.Count - 1
                                strFol = davCdx2.Item(intJ).Item("aFol")
                                intTkt = CInt(strFol)
                                Leer_TktMul()
                                ' With a receivable invoice entered and relation type index 4,
                                ' every ticket is treated as not yet invoiced.
                                If Not String.IsNullOrEmpty(txtFacCxc.Text) And cmbTipRel.SelectedIndex = 4 Then
                                    bolExisteFac = False
                                End If
                                If Not bolExisteFac Then
                                    Try
                                        ' Every column is copied into a new row of davCdx and
                                        ' committed by EndEdit; if any copy fails the Catch drops
                                        ' that ticket without a message.
                                        Dim drvCdx As DataRowView = davCdx.AddNew
                                        drvCdx.BeginEdit()
                                        drvCdx.Item("aHor") = davCdx2.Item(intJ).Item("aHor")
                                        drvCdx.Item("aFec") = davCdx2.Item(intJ).Item("aFec")
                                        drvCdx.Item("aPos") = davCdx2.Item(intJ).Item("aPos")
                                        drvCdx.Item("aCta") = davCdx2.Item(intJ).Item("aCta")
                                        drvCdx.Item("aNot") = davCdx2.Item(intJ).Item("aNot")
                                        drvCdx.Item("aPer") = davCdx2.Item(intJ).Item("aPer")
                                        drvCdx.Item("aNma") = davCdx2.Item(intJ).Item("aNma")
                                        drvCdx.Item("aMea") = davCdx2.Item(intJ).Item("aMea")
                                        drvCdx.Item("aMet") = davCdx2.Item(intJ).Item("aMet")
                                        drvCdx.Item("aCla") = davCdx2.Item(intJ).Item("aCla")
                                        drvCdx.Item("aCar") = davCdx2.Item(intJ).Item("aCar")
                                        drvCdx.Item("aIva") = davCdx2.Item(intJ).Item("aIva")
                                        drvCdx.Item("aCob") = davCdx2.Item(intJ).Item("aCob")
                                        drvCdx.Item("aCam") = davCdx2.Item(intJ).Item("aCam")
                                        drvCdx.Item("aCli") = davCdx2.Item(intJ).Item("aCli")
                                        drvCdx.Item("aPen") = davCdx2.Item(intJ).Item("aPen")
                                        drvCdx.Item("aCaj") = davCdx2.Item(intJ).Item("aCaj")
                                        drvCdx.Item("aFol") = davCdx2.Item(intJ).Item("aFol")
                                        drvCdx.Item("aLoc") = davCdx2.Item(intJ).Item("aLoc")
                                        drvCdx.Item("aHco") = davCdx2.Item(intJ).Item("aHco")
                                        drvCdx.Item("aReg") = davCdx2.Item(intJ).Item("aReg")
                                        drvCdx.Item("aPtr") = davCdx2.Item(intJ).Item("aPtr")
                                        drvCdx.Item("aTrf") = davCdx2.Item(intJ).Item("aTrf")
                                        drvCdx.Item("aCt2") = davCdx2.Item(intJ).Item("aCt2")
                                        drvCdx.Item("aStaFac") = davCdx2.Item(intJ).Item("aStaFac")
                                        drvCdx.Item("aPro") = davCdx2.Item(intJ).Item("aPro")
                                        drvCdx.Item("aDsc") = davCdx2.Item(intJ).Item("aDsc")
                                        drvCdx.Item("aBas16") = davCdx2.Item(intJ).Item("aBas16")
                                        drvCdx.Item("aBas8") = davCdx2.Item(intJ).Item("aBas8")
                                        drvCdx.Item("aBas0") = davCdx2.Item(intJ).Item("aBas0")
                                        drvCdx.Item("aIeps") = davCdx2.Item(intJ).Item("aIeps")
                                        drvCdx.Item("aExt") = davCdx2.Item(intJ).Item("aExt")
                                        drvCdx.Item("aBasNet") = davCdx2.Item(intJ).Item("aBasNet")
                                        drvCdx.Item("aDscNet") = davCdx2.Item(intJ).Item("aDscNet")
                                        drvCdx.Item("aBasIeps") = davCdx2.Item(intJ).Item("aBasIeps")
                                        drvCdx.EndEdit()
                                    Catch ex As Exception

                                    End Try
                                End If

                            Next
                            cnnBDRFCfolio.Close()
                            cnnBDRFCfolio.Dispose()


                            ' Totals and the discount accumulator start at zero before the ticket
                            ' loop adds to them.
                            decTotSub = 0
                            decTotIva = 0
                            decTotTot = 0
                            mdecDsc = 0
                            ' An empty view after filtering and copying means nothing is left to
                            ' invoice, so the entry is cleared and processing stops.
                            If davCdx.Count = 0 Then
                                If mMet = 0 Then Beep()
                                Logger.Show("No hay tickets para facturar. ", "No autorizado...", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Me.txtClaveConcepto.Enabled = True
                                txtClaveConcepto.Text = ""
                                txtDescripcionConcepto.Text = ""
                                lblUnidad.Text = ""
                                txtCantidad.Text = ""
                                txtUnitario.Text = ""
                                Me.txtClaveConcepto.Focus()
                                Exit Sub
                            End If
                            Try
                                ' Lines are added in folio order; a failed sort is ignored and the
                                ' view's existing order is used.
                                davCdx.Sort = "aFol"
                            Catch ex As Exception
                            End Try
                            For intJ = 0 To davCdx.Count - 1
                                Try
                                    strFolCta = davCdx.Item(intJ).Item("aFol").Trim
                                Catch ex As Exception
                                    strFolCta = ""
                                End Try
                                ' Character 55 of mVecRfc chooses between a description that
                                ' includes the selected date and the plain word "Venta".
                                If Mid(mVecRfc, 55, 1) = "1" Then
                                    strDes = "VENTA PUBLICO EN GENERAL DEL " & modFecha.Value.Date.ToShortDateString()
                                Else
                                    strDes = "Venta"
                                End If
                                strCan = "1"
                                strUni = "PZA"
                                decExt = davCdx.Item(intJ).Item("aCar")
                                decCob = davCdx.Item(intJ).Item("aCob")
                                ' The change amount is always stored as a positive value.
                                decCam = Math.Abs(davCdx.Item(intJ).Item("aCam"))
                                decPro = davCdx.Item(intJ).Item("aPro")
                                decIva = davCdx.Item(intJ).Item("aIva")
                                decDsc = davCdx.Item(intJ).Item("aDsc")
                                decBas16 = davCdx.Item(intJ).Item("aBas16")
                                decBas8 = davCdx.Item(intJ).Item("aBas8")
                                decBas0 = davCdx.Item(intJ).Item("aBas0")

                                decIeps = davCdx.Item(intJ).Item("aIeps")

                                ' When character 53 of mVecRfc is "1", the amount comes from aExt
                                ' instead of aCar.
                                If Mid(mVecRfc, 53, 1) = "1" Then
                                    decExt = davCdx.Item(intJ).Item("aExt")
                                End If
                                decBasNet = davCdx.Item(intJ).Item("aBasNet")
                                decDscNet = davCdx.Item(intJ).Item("aDscNet")
                                decBasIeps = davCdx.Item(intJ).Item("aBasIeps")

                                ' Works out the line's pre-tax amount. With character 53 off, aCar
                                ' 116 and aIva 16 give 100, and a discount of 11.6 with decPorcIva
                                ' 16 becomes 11.6 / 1.16 = 10. With the flag on and mbol5000 set,
                                ' aExt 120 less aDsc 20 gives 100.
                                If modSinIva = "1" Then

                                    If Mid(mVecRfc, 53, 1) = "1" Then
                                        If mbol5000 Then
                                            decExt = davCdx.Item(intJ).Item("aExt")
                                            decUnit = decExt - decDsc
                                            decDsc = davCdx.Item(intJ).Item("aDsc")

                                            decIeps = davCdx.Item(intJ).Item("aIeps")

                                            decBasIeps = davCdx.Item(intJ).Item("aBasIeps")
                                        Else
                                            decTotFac = decExt * CDec(strCan)
                                            ' Splits the gross amount by the IVA rate: 116 at 16
                                            ' percent gives 100 net and 16 IVA.
                                            decUnit = (decTotFac / ((1 + (decPorcIva / 100))))
                                            decIva = decExt - decUnit
                                            decDsc = decDsc / (1 + (decPorcIva / 100))
                                        End If
                                    Else
                                        decTotFac = decExt * CDec(strCan)
                                        decUnit = decTotFac - decIva
                                        decDsc = decDsc / (1 + (decPorcIva / 100))
                                    End If
                                Else
                                    ' Without modSinIva "1", character 53 on subtracts the row's
                                    ' IVA from aExt, and off uses aCar unchanged.
                                    If Mid(mVecRfc, 53, 1) = "1" Then
                                        decUnit = decExt - decIva
                                    Else
                                        decUnit = decExt
                                    End If
                                End If

                                ' Only rows with a positive amount add their discount to the total
                                ' shown in txtDsc.
                                If decExt > 0 Then
                                    mdecDsc = mdecDsc + decDsc
                                End If
                                ' Every global line gets the same fixed product key and unit, with
                                ' no predial account and no UUID.
                                strCveSat = "01010101"
                                strUniSat = "ACT"
                                strCtaPred = ""
                                strUuid = ""
                                ' Called with no arguments after the line values are assigned, so
                                ' the strDes, strCan, strUni, decUnit and related fields must be
                                ' set first.
                                Call registra_engridG()
                                decTotSub = decTotSub + decUnit
                                decTotIva = decTotIva + decIva

                                decTotIeps = mdecIeps + decIeps
                            Next
                            If Mid(mVecRfc, 31, 1) = "1" Then
                                mdecDsc = 0
                            End If
                            ' The accumulated discount is displayed, or zero when character 31 of
                            ' mVecRfc is "1".
                            txtDsc.Text = mdecDsc
                            decTotTot = decTotSub + decTotIva
                            decSubtotal = decTotSub
                            decIva = mIva
                            decIeps = decTotIeps
                            ' On the 5000 path the total adds the summed subtotal, the dialog's
                            ' IVA and the IEPS value; otherwise it is the loop's subtotal plus
                            ' IVA.
                            If mbol5000 Then
                                decTotal = decSubtotal + decIva + decIeps
                            Else
                                decTotal = decTotTot
                            End If
                            ' When character 53 of mVecRfc is not "1" and IVA is included, the
                            ' summed amount is taken as gross and split: 116 with modDecPorIva 16
                            ' gives subtotal 100 and IVA 16.
                            If Mid(mVecRfc, 53, 1) <> "1" Then
                                If modIvaIncluido = "1" Then
                                    decTotal = decSubtotal
                                    decSubtotal = (decTotal / (1 + (modDecPorIva / 100)))
                                    decIva = decTotal - decSubtotal
                                End If
                            End If
                            ' crear_bitacora runs with strArch set to this grid CSV path on the
                            ' current drive.
                            strArch = Mid(CurDir, 1, 2) & "\SierraDocs\FacGloGrd.csv"
                            Call crear_bitacora()
                            lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
                            lblIva.Text = Format(mIva, "#,##0.00").ToString
                            decIeps = mdecIeps
                            ' The IEPS labels are shown only for a positive amount and are not
                            ' hidden here otherwise.
                            If decIeps > 0 Then
                                lblTitIeps.Visible = True
                                lblIeps.Visible = True
                            End If
                            ' Each part is rounded to two decimals, with halves away from zero,
                            ' before adding, so the total equals the sum of the displayed figures:
                            ' 100.005 becomes 100.01.
                            decTotal = Math.Round(decSubtotal, 2, MidpointRounding.AwayFromZero) + Math.Round(mIva, 2, MidpointRounding.AwayFromZero) + Math.Round(decIeps, 2, MidpointRounding.AwayFromZero)
                            lblIeps.Text = Format(decIeps, "#,##0.00").ToString
                            lblTotal.Text = Format(decTotal, "#,##0.00").ToString
                            ' The record count is the number of rows in davCdx after the copies.
                            lblReg.Text = davCdx.Count.ToString
                            Call inicializa_concepto()
                            ' The key is locked once the global invoice is built so it cannot be
                            ' changed underneath the loaded lines.
                            Me.txtClaveConcepto.Enabled = False

                        ' Credit-note branch: the same day's invoices for tickets of other dates
                        ' are examined, and each is kept only if a global invoice covers its
                        ' ticket date.
                        Case True
                            decDsc = 0
                            If mStaFacGlo = False Then
                                Me.txtClaveConcepto.Enabled = True
                                txtClaveConcepto.Text = ""
                                txtDescripcionConcepto.Text = ""
                                lblUnidad.Text = ""
                                txtCantidad.Text = ""
                                txtUnitario.Text = ""
                                Me.txtClaveConcepto.Focus()
                                Exit Sub
                            End If
                            'factura todos los tickets del día de la nota de crédito Global
                            strSqlFecha = "BETWEEN " & PreparaStr(strFechaG) & " AND " & PreparaStr(strFechaG & " 23:59:59")
                            cnnBDCdx.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                            cnnBDCdx.Open()
                            ' Same criteria as the report query above, but read into davCdx
                            ' through strCdx.
                            strCdx = "SELECT * FROM vwRfcFacturas WHERE aFecha " & strSqlFecha & _
                                    " AND NOT aFecTkt " & strSqlFecha & _
                                    " AND aTipo = " & PreparaStr("F") & _
                                    " AND NOT aSfg = " & PreparaStr("1")
                            Leer_Cdx()
                            cnnBDCdx.Close()
                            cnnBDCdx.Dispose()
                            decTotSub = 0
                            decTotIva = 0
                            decTotTot = 0
                            For intJ = 0 To davCdx.Count - 1
                                Try
                                    ' The ticket folio is zero-padded to six characters; any
                                    ' failure leaves it empty.
                                    strFolCta = StrDup(6 - Len(davCdx.Item(intJ).Item("aFolioNota").ToString), "0") & davCdx.Item(intJ).Item("aFolioNota").ToString
                                Catch ex As Exception
                                    strFolCta = ""
                                End Try
                                Try
                                    ' Unreadable dates fall back to today for both the invoice
                                    ' date and the ticket date.
                                    datFecFacTkt = davCdx.Item(intJ).Item("aFecha")
                                Catch ex As Exception
                                    datFecFacTkt = Today
                                End Try

                                Try
                                    datFecTkt = davCdx.Item(intJ).Item("aFecTkt")
                                Catch ex As Exception
                                    datFecTkt = Today
                                End Try

                                ' strFechaG now holds the ticket's date rather than the selected
                                ' date, for the global-invoice lookup.
                                strFechaG = Format(datFecTkt.Date, "yyyyMMdd").ToString
                                strSqlFecTkt = "BETWEEN " & PreparaStr(strFechaG) & " AND " & PreparaStr(strFechaG & " 23:59:59")

                                cnnBDCdx2.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                                cnnBDCdx2.Open()
                                ' Looks for type "F" invoices with aSfg "1" whose ticket date
                                ' matches this ticket's day.
                                strCdx2 = "SELECT * FROM vwRfcFacturas WHERE aFecTkt " & strSqlFecTkt & _
                                        " AND aTipo = " & PreparaStr("F") & _
                                        " AND aSfg = " & PreparaStr("1")
                                Leer_Cdx2()
                                cnnBDCdx2.Close()
                                cnnBDCdx2.Dispose()
                                ' When none is found, the connection string is pointed at the
                                ' catalog for the year before dtpFecha, built from
                                ' modClaveLicencia, and restored after the read so later queries
                                ' use the current catalog.
                                If davCdx2.Count = 0 Then
                                    strcnnAnoAnt = modstrcnnBDRFC
                                    strAno = CStr(dtpFecha.Value.Year - 1)
                                    strBDRFCt = "BDRfc_" & modClaveLicencia & "_" & strAno
                                    modstrcnnBDRFC = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDRFCt & ";POOLING=FALSE"
                                    cnnBDCdx2.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                                    cnnBDCdx2.Open()
                                    strCdx2 = "SELECT * FROM vwRfcFacturas WHERE aFecTkt " & strSqlFecTkt & _
                                            " AND aTipo = " & PreparaStr("F") & _
                                            " AND aSfg = " & PreparaStr("1")
                                    Leer_Cdx2()
                                    cnnBDCdx2.Close()
                                    cnnBDCdx2.Dispose()
                                    modstrcnnBDRFC = strcnnAnoAnt
                                    ' Without a global invoice in either year the user is warned
                                    ' and the ticket is skipped.
                                    If davCdx2.Count = 0 Then
                                        bolFacGlo = False
                                        If mMet = 0 Then Beep()
                                        Logger.Show("Debe generar la factura global del día " + datFecTkt.ToShortDateString, "No autorizado....", _
                                                    MessageBoxButtons.OK, _
                                                    MessageBoxIcon.Warning)
                                        Continue For
                                    Else
                                        bolFacGlo = True
                                        ' The first matching row's aFecha is taken as the global
                                        ' invoice date.
                                        datFecFacGlo = davCdx2.Item(0).Item("aFecha")
                                    End If
                                Else
                                    bolFacGlo = True
                                    datFecFacGlo = davCdx2.Item(0).Item("aFecha")
                                End If

                                strDes = "Venta"
                                strCan = "1"
                                strUni = "PZA"
                                decExt = davCdx.Item(intJ).Item("aSubtotal")
                                decIva = davCdx.Item(intJ).Item("aIva")
                                decUnit = decExt
                                strCveSat = "01010101"
                                strUniSat = "ACT"
                                strCtaPred = ""
                                strCtaPred = ""
                                ' Each line carries the UUID of its invoice unless credit-note
                                ' mode replaces it below.
                                strUuid = davCdx.Item(intJ).Item("aUuid")
                                ' In credit-note mode the line's UUID becomes that of the global
                                ' invoice found; if it cannot be read, the ticket invoice's UUID
                                ' stays.
                                If mBolNotaDeCredito Then
                                    Try
                                        strUuid = davCdx2.Item(0).Item("aUuid")
                                    Catch ex As Exception

                                    End Try

                                    ' A ticket is included only when its global invoice is dated
                                    ' earlier than the ticket's own invoice.
                                    If datFecFacGlo < datFecFacTkt Then
                                        Call registra_engridG()
                                        decTotSub = decTotSub + decUnit
                                        decTotIva = decTotIva + decIva
                                    End If
                                Else
                                    ' Outside credit-note mode the same date test applies, but
                                    ' only when a global invoice was found.
                                    If bolFacGlo Then
                                        If datFecFacGlo < datFecFacTkt Then
                                            Call registra_engridG()
                                            decTotSub = decTotSub + decUnit
                                            decTotIva = decTotIva + decIva
                                        End If
                                    End If

                                End If

                            Next

                            ' Totals come only from the tickets that passed the date test.
                            decTotTot = decTotSub + decTotIva
                            decSubtotal = decTotSub
                            decIva = decTotIva
                            decTotal = decTotTot

                            'factura global menos ticktes para los cuales ya hay una factura global
                            lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
                            lblIva.Text = Format(decIva, "#,##0.00").ToString
                            lblTotal.Text = Format(decTotal, "#,##0.00").ToString
                            ' The record count shows all rows read, including tickets that were
                            ' skipped.
                            lblReg.Text = davCdx.Count.ToString
                            Call inicializa_concepto()
                            Me.txtClaveConcepto.Enabled = False
                            ' Relation type index 3 and use index 21 are set before the zero
                            ' check, so they stay set even if the entry is then cleared.
                            cmbTipRel.SelectedIndex = 3
                            cmbUsoCfdi.SelectedIndex = 21
                            ' A zero total means no ticket passed the checks, so the entry is
                            ' cleared and processing stops.
                            If decTotal = 0 Then
                                If mMet = 0 Then Beep()
                                Logger.Show("No hay tickets para facturar. ", "No autorizado...", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Me.txtClaveConcepto.Enabled = True
                                txtClaveConcepto.Text = ""
                                txtDescripcionConcepto.Text = ""
                                lblUnidad.Text = ""
                                txtCantidad.Text = ""
                                txtUnitario.Text = ""
                                Me.txtClaveConcepto.Focus()
                                Exit Sub
                            End If
                    End Select
                    ' Both branches end here with the cardex view sorted by aClave and printing
                    ' and saving enabled.
                    davCardex.Sort = "aClave"
                    ImprimirToolStripButton.Enabled = True
                    GuardarToolStripButton1.Enabled = True
                    ' For a cashier's daily global invoice the labels name the employee. The
                    ' second line lists included payments from entries 1 to 3 of
                    ' mGlobalByPaymentsVec, or the cashier's name.
                    If mBolGlobalCashier Then
                        LblEmp.Text = "Factura venta diaria de empleado " + mGlobalCashier
                        If mBolGlobalByPayments Then
                            Dim strTmp As String = "Incluye Pagos"
                            If mGlobalByPaymentsVec(1) = 1 Then
                                strTmp = strTmp + "Efectivo "
                            End If
                            If mGlobalByPaymentsVec(2) = 1 Then
                                strTmp = strTmp + "Tarjetas "
                            End If
                            If mGlobalByPaymentsVec(3) = 1 Then
                                strTmp = strTmp + "Creditos "
                            End If
                            LblEmp2.Text = strTmp
                        Else
                            LblEmp2.Text = mGlobalCashierName
                        End If
                        LblEmp.Visible = True
                        LblEmp2.Visible = True
                    Else
                        LblEmp.Text = String.Empty
                        LblEmp2.Text = String.Empty
                        LblEmp.Visible = False
                        LblEmp2.Visible = False
                    End If

                    ' This block runs after the one above and replaces LblEmp2's text. For
                    ' example, entries 1 and 3 set to 1 give "Incluye Efectivo Creditos ".
                    If mBolGlobalByPayments Then
                        LblEmp2.Visible = True
                        Dim strTmp As String = "Incluye "
                        If mGlobalByPaymentsVec(1) = 1 Then
                            strTmp = strTmp + "Efectivo "
                        End If
                        If mGlobalByPaymentsVec(2) = 1 Then
                            strTmp = strTmp + "Tarjetas "
                        End If
                        If mGlobalByPaymentsVec(3) = 1 Then
                            strTmp = strTmp + "Creditos "
                        End If
                        LblEmp2.Text = strTmp

                        mGlobalPaymentsTotals = mGlobalPaymentsTotals

                        ' The payment method is set to index 1 only when mGlobal93PPD is on and
                        ' mGlobalMaxVariableName is "dec93".
                        If mGlobal93PPD Then
                            If mGlobalMaxVariableName = "dec93" Then
                                cmbMetPag.SelectedIndex = 1
                            End If
                        End If

                    ElseIf mBolGlobalCashier Then
                        LblEmp2.Visible = True
                        LblEmp2.Text = mGlobalCashierName
                    Else
                        LblEmp2.Text = String.Empty
                        LblEmp2.Visible = False
                    End If

                    Cursor.Current = Cursors.Default

                Else


                    ' Key other than 5000 after a valid concept. With character 49 of mVecRfc "1",
                    ' keys "4000" through "4999" show the event field; the string comparison works
                    ' because both sides have four digits, so "4500" falls inside. Keys outside
                    ' that range leave the fields as they were.
                    Select Case Mid(mVecRfc, 49, 1)
                        Case "1"

                            If strClaveConcepto >= "4000" And strClaveConcepto <= "4999" Then
                                Me.lblEve.Visible = True
                                Me.txtEve.Visible = True
                            End If

                        Case Else
                            Me.lblEve.Visible = False
                            Me.txtEve.Visible = False
                    End Select

                    ' Character 36 of mVecRfc decides whether the description or the quantity is
                    ' edited next.
                    If Mid(mVecRfc, 36, 1) = "1" Then
                        Me.txtDescripcionConcepto.Focus()
                    Else
                        Me.txtCantidad.Focus()
                    End If
                End If
            Else
                ' A key rejected by proceso_claveConcepto keeps focus in the key box for another
                ' try.
                Me.txtClaveConcepto.Focus()
            End If


        End If
    End Sub

End Class
