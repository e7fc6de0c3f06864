' Records sale lines on this form and keeps its totals current. Registra_EnGrid derives a line's
' key, SAT codes, tax class and net amounts from form-wide fields, appends the line to the
' davCardex view behind grdCardex, and then calls Calcula_total. Calcula_total either sums every
' row into subtotal, IVA and total labels itself or hands off to Total_Pdv, depending on a flag in
' mVecRfc. Leer_plu fills the SAT codes and tax class from the catalog query that Registra_EnGrid
' prepares in strPlu. Data moves through shared instance fields rather than parameters, so callers
' must set strPluX, strSkuX, decCanX and the other line fields before calling. Two small handlers
' route focus after a client or concept has been chosen.
Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form
#Region " Variables Globales (vbles de instancia) "
#End Region

#Region " Registra_EnGrid "
    ''' <summary>
    ''' The optional arguments matter only when weekGlobal is True; they are then stored in the
    ''' aCli, aCta, aFec, aLoc and aFol columns of the row being written.
    ''' </summary>
    Private Sub Registra_EnGrid(Optional ByVal weekGlobal As Boolean = False, Optional ByVal cli As String = "", Optional ByVal cta As String = "", Optional ByVal fec As Date = Nothing, Optional ByVal loc As Integer = 0, Optional ByVal fol As Integer = 0)
        ' Set at entry, so each call takes the AddNew branch below.
        bolNuevoCardex = True
        If Mid(mVecRfc, 13, 1) <> "1" Then
            If Mid(mVecRfc, 12, 1) = "1" Then
                If Mid(strLinea, 80, 1) = "G" Or Mid(strLinea, 80, 1) = "R" Then
                End If
            End If
        End If
        ' When the flag at position 43 of mVecRfc is not "1", the tax class is remapped: a value
        ' equal to mTab.ToString becomes mCar, and anything else becomes "0".
        If Mid(mVecRfc, 43, 1) <> "1" Then
            If strTabIva = mTab.ToString Then
                strTabIva = mCar
            Else
                strTabIva = "0"
            End If
        End If
        ' Picks where the line key and SAT codes come from. Flag 13 uses the manual invoice key
        ' and the mCveSat/mUniSat codes. Flag 44 looks the key up in a catalog through Leer_plu.
        ' Otherwise the SKU is kept and the default codes are used.
        If Mid(mVecRfc, 13, 1) = "1" Then
            strPluX = modClaveFacManual
            strCveSat = mCveSat
            strUniSat = mUniSat
        ElseIf Mid(mVecRfc, 44, 1) = "1" Then
            ' A "G" or "R" in column 80 of strLinea, or any non-empty SKU, sends the lookup to
            ' rfcSku keyed by the SKU; otherwise rfcPlu is searched by the current key.
            If Mid(strLinea, 80, 1) = "G" Or Mid(strLinea, 80, 1) = "R" Or strSkuX <> "" Then
                strPluX = strSkuX
                strPlu = "SELECT * FROM rfcSku WHERE rfcSku_Cve = " & PreparaStr(strPluX)
            Else
                strPluX = strPluX
                strPlu = "SELECT * FROM rfcPlu WHERE rfcPlu_Cve = " & PreparaStr(strPluX)
            End If
            ' Runs the query just built in strPlu, so strPlu must be assigned before this call. It
            ' overwrites strCveSat and strUniSat, and also strTabIva when a row is found.
            Leer_plu()
        Else
            'Mantis 14444
            If strSkuX <> "" Then
                strPluX = strSkuX
                ' Keys longer than 15 characters are cut to their first 15; an 18-character SKU
                ' keeps characters 1 to 15.
                If Len(strPluX) > 15 Then
                    strPluX = Mid(strPluX, 1, 15)
                End If
            End If
            strCveSat = mCveSat
            strUniSat = mUniSat
        End If
        ' Catches a blank class left by the remapping above or by a trimmed catalog value, so
        ' every stored row carries at least "0".
        If strTabIva = "" Or strTabIva = " " Then
            strTabIva = "0"
        End If
        ' Backs the line price out of the displayed total when ISR is withheld. With IVA 16 and
        ' ISR 1.25 the factor is 1.16 - 0.0125 = 1.1475. A total of 114.75 then gives subtotal
        ' 100.00, IVA 16, ISR 1.25 and total 114.75.
        If mResico = 1 Then
            decFactor = (1 + (modDecPorIva) / 100) - (moddecIsrResico / 100)
            decUnitResico = CDec(lblTot.Text)
            If modIvaIncluido = "1" Then
                decSubtotal = CDec(Format((decUnitResico / decFactor), "00.00"))
                decIva = CDec(Format(decSubtotal * (modDecPorIva) / 100, "#00.000000"))
                mTotIsrRet = CDec(Format(decSubtotal * moddecIsrResico / 100, "#00.000000"))
                decTotal = (decSubtotal + decIva) - mTotIsrRet
            Else
                ' In this branch decSubtotal and decIva are used as they stand from the last
                ' totals calculation; they are not recomputed here.
                mTotIsrRet = decSubtotal * moddecIsrResico / 100
                decTotal = (decSubtotal + decIva) - mTotIsrRet
            End If
            decUniX = decSubtotal
            decExtX = decCanX * decUniX
            decIsrRet = mTotIsrRet
        End If
        ' The net amounts split the tax-inclusive extension decExtXX into base, discount and
        ' taxes. With extension 116, IVA 16 and IEPS 0, the net is 100. A discount of 10 on a
        ' subtotal of 200 gives a ratio of 0.05, so the discount is 5, the base 95 and the IVA
        ' 15.2.
        decPorImp = decPorcIva + decPorcIeps
        Try
            decImpNet = (decExtXX / (1 + (decPorImp / 100)))
        Catch ex As Exception
            decImpNet = 0.0
        End Try
        Try
            ' If this division throws, for example on a zero subtotal, the discount ratio falls
            ' back to 0 and the line keeps its full net amount.
            decPorDscX = (decAjuTotX / decSubTot)
        Catch ex As Exception
            decPorDscX = 0.0
        End Try
        Try
            decDscNet = decImpNet * decPorDscX
        Catch ex As Exception
            decDscNet = 0.0
        End Try
        decBasnet = decImpNet - decDscNet
        decIvaNet = (decBasnet * decPorcIva) / 100
        decIepNet = (decBasnet * decPorcIeps) / 100

        If bolNuevoCardex Then
            Try
                ' Mono's read-only grid takes its first row badly while bound (its cursor stays on row 0
                ' from then on): the row is added unbound and the grid bound again below.
                If davCardex.Count = 0 Then grdCardex.DataSource = Nothing
                ' AddNew returns a new row view; the values are committed into davCardex only when
                ' EndEdit runs.
                With davCardex.AddNew
                    .BeginEdit()
                    .Item("aClave") = strPluX
                    .Item("aDescripcion") = strDesX
                    .Item("aCantidad") = decCanX
                    .Item("aUnitario") = decUniX
                    .Item("aExtension") = decExtX
                    .Item("aUnidad") = strUniX
                    .Item("aTabIva") = strTabIva
                    .Item("aCveSat") = strCveSat
                    .Item("aUniSat") = strUniSat
                    If mResico = 1 Then .Item("aIsrRet") = decIsrRet
                    .Item("aImpNet") = decImpNet
                    .Item("aDscNet") = decDscNet
                    .Item("aBasNet") = decBasnet
                    .Item("aIvaNet") = decIvaNet
                    .Item("aIepNet") = decIepNet

                    .Item("aPorIva") = decPorcIva
                    .Item("aPorIep") = decPorcIeps
                    .Item("aSku") = strSkuX
                    .Item("aTabIeps") = strTabIeps
                    'mantis 8560
                    If weekGlobal Then
                        .Item("aCli") = cli
                        .Item("aCta") = cta
                        .Item("aFec") = fec
                        .Item("aLoc") = loc
                        .Item("aFol") = fol
                        ' lstFol collects each folio once, as text, no matter how many lines share
                        ' it.
                        If Not lstFol.Contains(CStr(fol)) Then
                            lstFol.Add(CStr(fol))
                        End If
                    End If
                    .EndEdit()
                End With
                ' Binds the grid again after the add, including when the binding was dropped for
                ' the first row.
                grdCardex.DataSource = davCardex
            Catch ex As Exception
                ' mMet chooses how errors are reported: 0 shows a message box, 1 writes strMsgLog
                ' to the error log, and any other value drops the error silently.
                Select Case mMet
                    Case 0
                        MessageBox.Show(ex.Message.ToString)
                    Case 1
                        strMsgLog = "Registra_EnGrid - " & ex.Message
                        Grabar_ErrLog()
                End Select
            End Try
        Else
            ' Overwrites the columns of the row under the grid cursor instead of adding one. It
            ' writes the same fields and follows the same weekGlobal rule as the add branch.
            Try
                davCardex(grdCardex.CurrentRowIndex).Item("aClave") = strPluX
                davCardex(grdCardex.CurrentRowIndex).Item("aDescripcion") = strDesX
                davCardex(grdCardex.CurrentRowIndex).Item("aCantidad") = decCanX
                davCardex(grdCardex.CurrentRowIndex).Item("aUnitario") = decUniX
                davCardex(grdCardex.CurrentRowIndex).Item("aExtension") = decExtX
                davCardex(grdCardex.CurrentRowIndex).Item("aUnidad") = strUniX
                davCardex(grdCardex.CurrentRowIndex).Item("aTabIva") = strTabIva
                davCardex(grdCardex.CurrentRowIndex).Item("aCveSat") = strCveSat
                davCardex(grdCardex.CurrentRowIndex).Item("aUniSat") = strUniSat
                If mResico = 1 Then davCardex(grdCardex.CurrentRowIndex).Item("aIsrRet") = decIsrRet
                davCardex(grdCardex.CurrentRowIndex).Item("aImpNet") = decImpNet
                davCardex(grdCardex.CurrentRowIndex).Item("aDscNet") = decDscNet
                davCardex(grdCardex.CurrentRowIndex).Item("aBasNet") = decBasnet
                davCardex(grdCardex.CurrentRowIndex).Item("aIvaNet") = decIvaNet
                davCardex(grdCardex.CurrentRowIndex).Item("aIepNet") = decIepNet

                davCardex(grdCardex.CurrentRowIndex).Item("aPorIva") = decPorcIva
                davCardex(grdCardex.CurrentRowIndex).Item("aPorIep") = decPorcIeps
                davCardex(grdCardex.CurrentRowIndex).Item("aSku") = strSkuX
                davCardex(grdCardex.CurrentRowIndex).Item("aTabIeps") = strTabIeps
                'mantis 8560
                If weekGlobal Then
                    davCardex(grdCardex.CurrentRowIndex).Item("aCli") = cli
                    davCardex(grdCardex.CurrentRowIndex).Item("aCta") = cta
                    davCardex(grdCardex.CurrentRowIndex).Item("aFec") = fec
                    davCardex(grdCardex.CurrentRowIndex).Item("aLoc") = loc
                    davCardex(grdCardex.CurrentRowIndex).Item("aFol") = fol
                    If Not lstFol.Contains(CStr(fol)) Then
                        lstFol.Add(CStr(fol))
                    End If
                End If
            Catch ex As Exception
                Select Case mMet
                    Case 0
                        MessageBox.Show(ex.Message.ToString)
                    Case 1
                        strMsgLog = "Registra_EnGrid 2 - " & ex.Message
                        Grabar_ErrLog()
                End Select
            End Try
        End If
        ' Totals are rebuilt from all rows after every insert or edit, never adjusted by the
        ' single line.
        Calcula_total()
    End Sub
#End Region
#Region " Leer_plu "
    ''' <summary>
    ''' Reads the first row returned by strPlu and takes columns 2, 3 and 4 by position, so the
    ''' catalog table's column order must keep the SAT key, SAT unit and tax class there.
    ''' </summary>
    Private Sub Leer_plu()
        Try
            ' The SAT codes are cleared first, so a key with no catalog row leaves them empty,
            ' while strTabIva keeps its earlier value.
            strCveSat = ""
            strUniSat = ""
            cnnBDPlu.ConnectionString = modstrcnnBDRFC
            cnnBDPlu.Open()
            cmdPlu = New SqlClient.SqlCommand(strPlu, cnnBDPlu)
            dapPlu.SelectCommand = New SqlClient.SqlCommand(strPlu, cnnBDPlu)
            darPlu = cmdPlu.ExecuteReader()

            If darPlu.HasRows Then
                If darPlu.Read = True Then
                    ' Each column is read in its own Try, so a null or non-text value blanks just
                    ' that field and lets the others load.
                    Try
                        strCveSat = darPlu.GetString(2).Trim
                    Catch ex As Exception
                        strCveSat = ""
                    End Try
                    Try
                        strUniSat = darPlu.GetString(3).Trim
                    Catch ex As Exception
                        strUniSat = ""
                    End Try
                    Try
                        strTabIva = darPlu.GetString(4).Trim
                    Catch ex As Exception
                        strTabIva = "0"
                    End Try
                End If
            End If

        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1
                    strMsgLog = "Leer_Plu - " & ex.Message
                    Grabar_ErrLog()
            End Select
        Finally
            ' The reader and connection are closed even after a failed query, so the next call can
            ' open cnnBDPlu again.
            If Not cmdPlu Is Nothing Then cmdPlu.Dispose()
            If Not dapPlu Is Nothing Then dapPlu.Dispose()
            If Not darPlu Is Nothing Then darPlu.Close()
            cnnBDPlu.Close()
            cnnBDPlu.Dispose()
        End Try
    End Sub
#End Region
#Region " Calcula_total "
    Private Sub Calcula_total()
        Dim strClaveIva As String
        Dim strIvaIncluido As String
        ' The flag at position 53 of mVecRfc picks the calculation: "0" totals here, "1" defers to
        ' Total_Pdv, and any other value leaves the totals untouched.
        strIvaIncluido = Mid(mVecRfc, 53, 1)
        If strIvaIncluido = "0" Then
            decSubtotal = 0.0
            decSubSiva = 0.0
            decIva = 0.0
            decTotal = 0.0
            decPropCdx = 0.0
            decPorcIva = mPorcIva
            intReg = CInt(davCardex.Count.ToString)
            ' The loop walks rows by moving the grid cursor from 0 upward and reads davCardex at
            ' that index, so the grid must be bound to davCardex.
            grdCardex.CurrentRowIndex = 0
            For intI = 1 To intReg
                lblSub.Text = CStr(CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension")))
                strClaveIva = CStr(davCardex(grdCardex.CurrentRowIndex).Item("aClave"))
                ' Each row falls into one bucket. Rows keyed strProp count as tip. Keys at or
                ' above strNumSiva go to the untaxed subtotal. All other rows form the taxable
                ' subtotal.
                If davCardex(grdCardex.CurrentRowIndex).Item("aClave") = strProp Then
                    decPropCdx += CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension"))
                Else
                    If davCardex(grdCardex.CurrentRowIndex).Item("aClave") >= strNumSiva Then
                        decSubSiva += CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension"))
                    Else
                        decImp = CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension"))
                        decSubtotal += CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension"))
                    End If
                End If
                grdCardex.CurrentRowIndex = intI
            Next intI
            decSubtotal = Math.Round(decSubtotal, 6)
            ' With IVA included and no modSinIva, the tax is extracted from the amount: 116 at 16%
            ' gives a subtotal of 100 and IVA of 16. In the other cases IVA is added on top.
            If modIvaIncluido = "1" Then
                If modSinIva = "1" Then
                    decIva = decSubtotal * (decPorcIva / 100)
                    decIva = Math.Round(decIva, 6)
                    decTotal = decSubtotal + decIva
                Else
                    decTotal = decSubtotal
                    decSubtotal = decTotal / (1 + (decPorcIva / 100))
                    decSubtotal = Math.Round(decSubtotal, 6)
                    decIva = decTotal - decSubtotal
                End If
            Else
                decIva = decSubtotal * (decPorcIva / 100)
                decIva = Math.Round(decIva, 6)
                decTotal = decSubtotal + decIva
            End If
            decSubtotal = Math.Round(decSubtotal, 6)
            decIva = Math.Round(decIva, 6)
            ' Untaxed and tip amounts join the subtotal only after IVA is fixed. Taxable 100,
            ' untaxed 20 and tip 10 at 16% added give IVA 16, subtotal 130 and total 146.
            decSubtotal = decSubtotal + decSubSiva + decPropCdx
            decTotal = decSubtotal + decIva
            If decPropCdx <> 0.0 Then
                txtPropina.Text = Format(decPropCdx, "#,##0.00").ToString
            End If
            lblSub.Text = Format(decSubtotal, "#,##0.00").ToString
            lblIva.Text = Format(decIva, "##0.00").ToString
            lblTot.Text = Format(decTotal, "#,##0.00").ToString
            lblReg.Text = davCardex.Count.ToString
            ' Leaves the cursor on the last row, which is the one just added.
            grdCardex.CurrentRowIndex = intReg - 1
            ' The tip field opens once there is at least one line; the folio field stays disabled
            ' either way.
            If Val(lblReg.Text) > 0 Then
                txtPropina.Enabled = True
                ctxtFolio.Enabled = False
            Else
                txtPropina.Enabled = False
                ctxtFolio.Enabled = False
            End If
        ElseIf strIvaIncluido = "1" Then
            Total_Pdv()
        End If
    End Sub
#End Region
#Region " Total_Pdv "
    ''' <summary>
    ''' Same bucketing as Calcula_total, but the IVA rate is looked up per row from its aTabIva
    ''' class through Leer_Iva, using the shared strClaveIva and decPorcIva fields.
    ''' </summary>
    Private Sub Total_Pdv()
        Dim strClave As String
        decSubtotal = 0.0
        decSubSiva = 0.0
        decIva = 0.0
        decTotal = 0.0
        decPropCdx = 0.0
        decPorcIva = mPorcIva
        decTotIva = 0.0
        intReg = CInt(davCardex.Count.ToString)
        grdCardex.CurrentRowIndex = 0
        bolIvasDif = False
        For intI = 1 To intReg
            lblSub.Text = CStr(CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension")))
            strClave = CStr(davCardex(grdCardex.CurrentRowIndex).Item("aClave"))
            If davCardex(grdCardex.CurrentRowIndex).Item("aClave") = strProp Then
                decPropCdx += CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension"))
            Else
                If davCardex(grdCardex.CurrentRowIndex).Item("aClave") >= strNumSiva Then
                    decSubSiva += CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension"))
                Else
                    decImp = CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension"))
                    decSubtotal += CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension"))
                End If
            End If
            ' Under flag 58, IVA accrues row by row in decIva; bolIvasDif turns True as soon as
            ' any row's rate differs from the first row's rate.
            If Mid(mVecRfc, 58, 1) = "1" Then
                Try
                    strClaveIva = CStr(davCardex(grdCardex.CurrentRowIndex).Item("aTabIva"))
                Catch ex As Exception
                    strClaveIva = "0"
                End Try
                Leer_Iva()
                If intI = 1 Then decPorcIvaAnt = decPorcIva
                ' decImp holds the extension of the most recent taxable row, so the tax added here
                ' uses that amount.
                decIva += (decImp * (decPorcIva / 100))
                If decPorcIvaAnt <> decPorcIva Then
                    bolIvasDif = True
                End If
            End If
            ' When prices exclude IVA, the per-row tax accrues in decTotIva instead and becomes
            ' decIva after the loop.
            If modIvaIncluido <> "1" Then
                Try
                    strClaveIva = CStr(davCardex(grdCardex.CurrentRowIndex).Item("aTabIva"))
                Catch ex As Exception
                    strClaveIva = "0"
                End Try
                Leer_Iva()
                If intI = 1 Then decPorcIvaAnt = decPorcIva
                decTotIva += (decImp * (decPorcIva / 100))
                If decPorcIvaAnt <> decPorcIva Then
                    bolIvasDif = True
                End If
            End If
            grdCardex.CurrentRowIndex = intI
        Next intI
        decSubtotal = Math.Round(decSubtotal, 6)
        ' With IVA included, no separate tax is shown; the total equals the subtotal, less any ISR
        ' withheld under mResico.
        If modIvaIncluido = "1" Then
            decIva = 0.0
            decIva = Math.Round(decIva, 6)
            If mResico = 1 Then
                decTotal = (decSubtotal + decIva) - mTotIsrRet
            Else
                decTotal = decSubtotal + decIva
            End If
        ElseIf Mid(mVecRfc, 58, 1) = "1" Then
            decIva = Math.Round(decIva, 6)
        Else
            decIva = decTotIva
            decIva = Math.Round(decIva, 6)
            If mResico = 1 Then
                decTotal = (decSubtotal + decIva) - mTotIsrRet
            Else
                decTotal = decSubtotal + decIva
            End If
        End If
        decSubtotal = Math.Round(decSubtotal, 6)
        decIva = Math.Round(decIva, 6)
        decSubtotal = decSubtotal + decSubSiva + decPropCdx
        ' Under mResico the total set above is kept, so it does not include the untaxed or tip
        ' amounts added on the previous line.
        If mResico <> 1 Then
            decTotal = decSubtotal + decIva
        End If
        If decPropCdx <> 0.0 Then
            txtPropina.Text = Format(decPropCdx, "#,##0.00").ToString
        End If
        lblSub.Text = Format(decSubtotal, "#,##0.00").ToString
        lblIva.Text = Format(decIva, "##0.00").ToString
        ' The displayed total is taken from decTotTkt, which this method does not compute.
        lblTot.Text = Format(decTotTkt, "#,##0.00").ToString
        lblReg.Text = davCardex.Count.ToString
        grdCardex.CurrentRowIndex = intReg - 1
        If Val(lblReg.Text) > 0 Then
            txtPropina.Enabled = True
            ctxtFolio.Enabled = False
        Else
            txtPropina.Enabled = False
            ctxtFolio.Enabled = False
        End If
    End Sub
#End Region
#Region " Proceso_consultarClientes "
    Private Sub Proceso_consultarClientes()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' With no RFC chosen, focus goes to the RFC box; otherwise the chosen client key is copied
        ' into txtCli and mCliCve.
        If modClaveRfc = "" Then
            txtRfc.Focus()
        Else
            txtCli.Text = modClaveCli
            mCliCve = txtCli.Text.Trim
        End If
        ' Runs last in both cases, so focus always ends on the concept key field.
        txtClaveConcepto.Focus()
    End Sub
#End Region
#Region " Proceso_consultarConceptos "
    Private Sub Proceso_consultarConceptos()
        If modClaveConcepto = "" Then
            txtClaveConcepto.Focus()
        Else
            txtClaveConcepto.Text = modClaveConcepto
            ' bolErrorConcepto is checked before Leer_Concepto runs, so it reflects the previous
            ' concept's outcome. On error, the concept entry is reset instead of the key being
            ' locked and focus moving to quantity.
            If Not bolErrorConcepto Then
                ActivarInactivar_CantidadUnitario(True)
                Leer_Concepto()
                txtClaveConcepto.Enabled = False
                txtCantidad.Focus()
            Else
                Inicializa_concepto()
            End If
        End If
    End Sub
#End Region

End Class
