' Runs the chain of checks that must pass before a standard invoice or credit note is printed, and
' calls Proceso_imprimir only when all of them pass. The checks come in this order: demo
' confirmation, non-zero total, the related document looked up in up to three databases, the
' credit-note balance, the last invoiced date, RFC and place-of-issue validation, the operating
' month, ticket folio duplication and ticket amount, then two further flag checks. Results pass
' between steps through form-level state. bolExisteFac and intFacBD are set by the lookups and
' read by later steps, so the order of calls matters. After printing, the saved message is
' restored, the form is cancelled and the internal folio is re-read.
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization.Formatters.Soap

Imports SF_ConectorWS

Imports Microsoft.Win32
Imports System.Guid

Imports CydaVik.LlaveCode

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any failed check leaves through Exit Sub without printing. mMet 0 is the interactive mode
    ''' that beeps and shows every message; mMet 2 shows only some of them, and other values fail
    ''' silently.
    ''' </summary>
    Private Sub Proceso_de_impresion()
        Dim bo As Boolean = True
        ' Reset so the credit-note sums below start from zero; it stays at zero when the summing
        ' branches are skipped.
        decSubFac = 0

        ' The demo prompt appears only when mStaFac is 0 and mMet is 0. The default button is No,
        ' so pressing Enter cancels; DialogResult.No and MsgBoxResult.No share the same numeric
        ' value, so the comparison works.
        If mStaFac = 0 Then
            If mMet = 0 Then
                Beep()
            End If
            Select Case mMet
                Case 0
                    respuesta = MessageBox.Show("Está activada la opción de Facturar en DEMO." & Chr(13) & Chr(13) & "Confirmar si desea facturar en DEMO. " & Chr(13), "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                    If respuesta = MsgBoxResult.No Then
                        Exit Sub
                    End If
            End Select

        End If

        ' A zero total always ends the procedure, whatever mMet is; only mMet 0 also calls
        ' Proceso_cancelar. For example, "0.00" gives Val 0 and stops here.
        If Val(lblTotal.Text) = 0 Then
            If mMet = 0 Then
                Beep()
            End If
            Select Case mMet
                Case 0
                    Logger.Show("No se permite facturar en cero" & Chr(13), "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Proceso_cancelar()
                    Exit Sub
                Case 2
                    If mStaFacGlo = True Then
                        Logger.Show("No se permite facturar en cero", "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
            End Select
            Exit Sub

        End If

        ' Empty or non-numeric text makes the conversion throw, and the catch turns that into 0,
        ' meaning no related document.
        Try
            intFacRel = txtFacCxc.Text
        Catch ex As Exception
            intFacRel = 0
        End Try
        intFac = intFacRel


        ' Clears any marker left on the related-document field by an earlier attempt.
        ErrorProv.SetError(txtFacCxc, "")
        If intFac > 0 Then

            ' Cascade lookup: database 0 first, then 1 only if not found and the first previous
            ' database is connected, then 2 under the same rule for the second. intFacBD stays at
            ' the last index tried, and the sums below use it to pick the connection string. A hit
            ' in database 1 leaves intFacBD at 1, so strcnnBDRfcAnt is used.
            intFacBD = 0
            Leer_FacRel()
            If bolExisteFac = False AndAlso bolCnxBDRfcAnt = True Then
                intFacBD = 1
                Leer_FacRel()
                If bolExisteFac = False AndAlso bolCnxBDRfcAnt2 = True Then
                    intFacBD = 2
                    Leer_FacRel()
                End If
            End If
            If bolExisteFac = False Then
                If mMet = 0 Then
                    Beep()
                End If
                Logger.Show("No existe el documento relacionado para este cliente.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ErrorProv.SetError(txtFacCxc, "No existe el documento relacionado para este cliente.")
                txtFacCxc.Focus()
                Exit Sub
            End If
        Else
            ' Without a related number the UUID is cleared and bolExisteFac is forced False, so a
            ' credit note falls into the "no related document" branch below.
            mUuidRel = ""
            bolExisteFac = False
        End If
        ' For a credit note with a found related invoice, and mbol5000 False, the invoice total is
        ' summed from the database that held it.
        If mBolNotaDeCredito = True Then
            If bolExisteFac = True Then
                If mBolNotaDeCredito = True Then
                    'Suma facturas
                    If mbol5000 = False Then

                        Select Case intFacBD
                            Case 0
                                cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                                cnnBDRFC.Open()

                            Case 1
                                cnnBDRFC.ConnectionString = strcnnBDRfcAnt & ";Connect Timeout=5"
                                cnnBDRFC.Open()

                            Case 2
                                cnnBDRFC.ConnectionString = strcnnBDRfcAnt2 & ";Connect Timeout=5"
                                cnnBDRFC.Open()

                        End Select


                        ' intFac was already greater than zero here, so the text converts. The sum
                        ' covers type F rows for that invoice number and customer.
                        strSum = "SELECT SUM(aTotal) FROM vwRfcFacturas WHERE " & _
                        "aFactura = " & PreparaStr(CStr(CInt(txtFacCxc.Text))) & " AND " & _
                        "aCli = " & PreparaStr(txtCli.Text) & " AND " & _
                        "aTipo = " & PreparaStr("F")
                        cmdSum = New SqlCommand(strSum, cnnBDRFC)
                        Try
                            ' A SUM over no rows yields a database null; assigning it to a decimal
                            ' throws, and the catch turns it into 0.
                            decSubFac = cmdSum.ExecuteScalar
                        Catch ex As Exception
                            decSubFac = 0
                        End Try
                        'Suma Notas de credito
                        decSubNot = lblTotal.Text
                        decSubFac = Math.Round(decSubFac, 2)
                        cnnBDRFC.Close()
                        cnnBDRFC.Dispose()
                        ErrorProv.SetError(txtFacCxc, "")
                    End If
                End If
            Else
                ' Credit note without a found related invoice: unless mbol5000 is set, the field
                ' is marked and focused and the procedure stops without a message box.
                If mbol5000 = False Then
                    If mMet = 0 Then
                        Beep()
                    End If
                    ErrorProv.SetError(txtFacCxc, "No existe el documento relacionado para este cliente.")
                    txtFacCxc.Focus()
                    Exit Sub
                End If
            End If
        End If
        ' Re-read from the text with the same fallback to 0, for use in the balance query below.
        Try
            intFac = txtFacCxc.Text
        Catch ex As Exception
            intFac = 0
        End Try
        ' The balance check is skipped when position 23 of mVecRfc is "1". strFactura is set just
        ' before Leer_Factura2 is called, and bolExisteFac is read right after.
        If mBolNotaDeCredito = True Then
            If Not Mid(mVecRfc, 23, 1) = "1" Then
                strFactura = "SELECT * FROM vwRfcFactura WHERE " & _
                    "aNumeroFactura = " & PreparaStr(CStr(intFac)) & " AND " & _
                    "aCli = " & PreparaStr(txtCli.Text)
                Leer_Factura2()
                If bolExisteFac = True Then
                    ' intFacBD still holds the database index from the related-document cascade
                    ' above.
                    Select Case intFacBD
                        Case 0
                            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                            cnnBDRFC.Open()

                        Case 1
                            cnnBDRFC.ConnectionString = strcnnBDRfcAnt & ";Connect Timeout=5"
                            cnnBDRFC.Open()

                        Case 2
                            cnnBDRFC.ConnectionString = strcnnBDRfcAnt2 & ";Connect Timeout=5"
                            cnnBDRFC.Open()

                    End Select
                    'Suma facturas
                    strSum = "SELECT SUM(aTotal) FROM vwRfcFacturas WHERE " & _
                          "aFactura = " & PreparaStr(CStr(CInt(txtFacCxc.Text))) & " AND " & _
                          "aCli = " & PreparaStr(txtCli.Text) & " AND " & _
                          "aTipo = " & PreparaStr("F")
                    cmdSum = New SqlCommand(strSum, cnnBDRFC)
                    Try
                        decSubFac = cmdSum.ExecuteScalar
                    Catch ex As Exception
                        decSubFac = 0

                    End Try
                    'Suma Notas de credito
                    strSum = "SELECT SUM(aTotal) FROM vwRfcFacturas WHERE " & _
                           "aFolioFac = " & PreparaStr(CStr(CInt(txtFacCxc.Text))) & " AND " & _
                           "aCli = " & PreparaStr(txtCli.Text) & " AND " & _
                           "aTipo = " & PreparaStr("N")
                    cmdSum = New SqlCommand(strSum, cnnBDRFC)
                    Try
                        decSubNot = cmdSum.ExecuteScalar
                    Catch ex As Exception
                        decSubNot = 0

                    End Try
                    ' Available balance = invoiced total minus credit notes already issued.
                    decSubTot = decSubFac - decSubNot
                    cnnBDRFC.Close()
                    cnnBDRFC.Dispose()
                    'Valida saldo de la factura
                    If CType(CDec(lblTotal.Text), Double) > CType(decSubTot, Double) + 0.05 Then
                        If mMet = 0 Then
                            Beep()
                        End If
                        Logger.Show("El importe de la nota de crédito es mayor al saldo disponible" & Chr(13) & "Factura " & Format(decSubFac, "#,##0.00").ToString & "   Notas de crédito " & Format(decSubNot, "#,##0.00").ToString & "   Saldo " & Format(decSubTot, "#,##0.00").ToString & "", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Call Proceso_cancelar()
                        Exit Sub
                    End If

                Else
                    ' Same silent stop as for the missing related document: only the field marker
                    ' is set, unless mbol5000 is set.
                    If mbol5000 = False Then
                        If mMet = 0 Then
                            Beep()
                        End If
                        ErrorProv.SetError(txtFacCxc, "No existe el documento para este cliente.")
                        txtFacCxc.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' Reads the latest type F invoice date from the current database; if the query throws,
        ' today's date is used instead.
        cnnBDRfcFec.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
        cnnBDRfcFec.Open()

        strFec = "SELECT MAX(RfcFacturas_Fecha) FROM RfcFacturas WHERE " & _
             "RfcFacturas_Tip = " & PreparaStr("F")
        cmdFec = New SqlCommand(strFec, cnnBDRfcFec)
        Try
            datFecha = cmdFec.ExecuteScalar
        Catch ex As Exception
            datFecha = Today
        End Try
        cnnBDRfcFec.Close()
        cnnBDRfcFec.Dispose()

        ' The date is checked only when modFechaFac is False and the date picker is disabled. If
        ' the last invoiced date is the 15th and the picker shows the 14th, invoicing is blocked.
        If modFechaFac = False Then
            If dtpFecha.Enabled = False Then
                If CDate(dtpFecha.Value) < CDate(datFecha.Date) Then
                    Select Case mMet
                        Case 0
                            Logger.Show("La fecha " & dtpFecha.Value.ToShortDateString & " de la factura, es menor que " & Chr(13) & "la última fecha " & datFecha.Date.ToShortDateString & " facturada." & Chr(13) & "no se permite facturar...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtCli.Focus()
                            Exit Sub
                        Case 2
                            Logger.Show("La fecha " & dtpFecha.Value.ToShortDateString & " de la factura, es menor que la última fecha " & datFecha.Date.ToShortDateString & " facturada." & "No se permite facturar...", "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                    End Select
                    ' For any other mMet the procedure stops without a message.
                    Exit Sub

                End If

            End If
        End If

        ' A checked chkRfc skips RFC validation.
        If Not chkRfc.Checked Then
            If Validar_Rfc() = False Then
                txtCli.Focus()
                Exit Sub
            End If
        End If

        ' Place of issue is validated when either position 1 or position 8 of mVecRfc is "1"; both
        ' flags lead to the same check.
        If Mid(mVecRfc, 1, 1) = "1" Then
            If Not Validar_ExpedidoEn() Then
                txtCli.Focus()
                Exit Sub
            End If
        Else
            If Mid(mVecRfc, 8, 1) = "1" Then
                If Not Validar_ExpedidoEn() Then
                    txtCli.Focus()
                    Exit Sub
                End If
            End If
        End If


        If chkDlls.Checked = False Then
            modMoneda = "PESOS"
        Else
            modMoneda = "DOLARES"
        End If
        ' The message is saved here and restored once printing returns. The printed message gets
        ' the exchange rate with four decimals in front, so decTca 17.5 gives "TC 17.5000   "
        ' followed by the text.
        strMsgAnt = modMensaje
        modMensaje = txtMsg.Text.Trim()
        modMensaje = "TC " & Format(decTca, "###0.0000") & "   " & modMensaje


        modRep = 14

        ' Printing proceeds when the operating month equals the invoice month as two digits, for
        ' example modMesOpe "03" and a March date, or when the date picker is enabled. Otherwise
        ' the form closes.
        If modMesOpe = Format(dtpFecha.Value.Month, "00").ToString _
            Or dtpFecha.Enabled = True _
            Then
            modDecIva = decIva
            modDecPorIva = decPorcIva
            ' A zero VAT percentage falls back to 16.
            If modDecPorIva = 0 Then
                modDecPorIva = 16
            End If
            mLugExp = mLugExp.Trim
            modLugExp = mLugExp
            decTotSub = decSubtotal
            decTotTot = decTotal
            decPiv = decPorcIva
            decTotIva = decIva
            If Mid(mVecRfc, 24, 1) = "1" Then
                mstrImpNot = "1"

            Else
                mstrImpNot = "0"
            End If
            ' Leading zeros are dropped from the folio: "000123" becomes "123". Text that is not
            ' numeric throws here.
            mFeFol = CInt(strFolio).ToString.Trim()
            mLeyenda = ""
            modRep = 14
            mdatFecOpe = dtpFecOpe.Value.Date
            ' Ticket validation runs only when mMulTkt is "0" and mbol5000 is False. Concept codes
            ' 7000–8999 and 4000–4999, compared as strings, skip it.
            If mMulTkt = "0" Then
                If mbol5000 = True Then
                    'No valida folio
                Else
                    'No se requiere validación si usa mostrador
                    If mMulTkt = "1" And mUseBdPdvVentas = True Then
                        'No valida folio
                    Else
                        If strClaveConcepto >= "7000" And strClaveConcepto <= "8999" Then
                            'Caja chica
                        Else
                            If strClaveConcepto >= "4000" And strClaveConcepto <= "4999" Then
                                'Ingresos de rentas
                            Else
                                ' Position 41 of mVecRfc turns the ticket folio checks on.
                                If Mid(mVecRfc, 41, 1) = "1" Then
                                    Try
                                        intTkt = ctxtFolio.Text
                                    Catch ex As Exception
                                        intTkt = 0
                                    End Try

                                    ' An empty or zero folio blocks an invoice, but a credit note
                                    ' continues.
                                    If intTkt = 0 Then
                                        If mBolNotaDeCredito = False Then
                                            If mMet = 0 Then
                                                Beep()
                                            End If
                                            Logger.Show("Requiere número de folio." & Chr(13) & "No se permite facturar.  ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                            ctxtFolio.Focus()
                                            Exit Sub
                                        End If
                                    End If

                                    ' For an invoice, the query looks for an earlier invoice that
                                    ' already carries this ticket in FolioNota. With mBolCedisRfc
                                    ' set it is limited to series mFeSer, or to mSuc when position
                                    ' 68 is also "1". For a credit note, it looks for the invoice
                                    ' with that number.
                                    Select Case mBolNotaDeCredito
                                        Case False
                                            strFolioF = "SELECT * FROM rfcFacturas WHERE " & _
                                                           "rfcFacturas_FolioNota = " & PreparaStr(CStr(intTkt)) & " AND " & _
                                                           "rfcFacturas_Tip = " & PreparaStr("F")
                                            If mBolCedisRfc = True Then
                                                strFolioF = "SELECT * FROM rfcFacturas WHERE " & _
                                                         "rfcFacturas_Tip = " & PreparaStr("F") & " AND " & _
                                                         "rfcFacturas_FolioNota = " & PreparaStr(CStr(intTkt)) & " AND " & _
                                                         "rfcFacturas_FeSer = " & PreparaStr(mFeSer) & _
                                                         " ORDER BY rfcFacturas_Factura"
                                                If Mid(mVecRfc, 68, 1) = "1" Then
                                                    strFolioF = "SELECT * FROM rfcFacturas WHERE " & _
                                                              "rfcFacturas_Tip = " & PreparaStr("F") & " AND " & _
                                                              "rfcFacturas_FolioNota = " & PreparaStr(CStr(intTkt)) & " AND " & _
                                                              "rfcFacturas_FeAnoApr = " & PreparaStr(mSuc) & _
                                                              " ORDER BY rfcFacturas_Factura"
                                                End If
                                            End If

                                        Case True
                                            strFolioF = "SELECT * FROM rfcFacturas WHERE " & _
                                                          "rfcFacturas_Factura = " & PreparaStr(CStr(intTkt)) & " AND " & _
                                                          "rfcFacturas_Tip = " & PreparaStr("F")

                                    End Select

                                    ' After Leer_Fac, a related number combined with relation type
                                    ' index 4 forces bolExisteFac False, so the duplicate-ticket
                                    ' stop is bypassed.
                                    Leer_Fac()
                                    If String.IsNullOrEmpty(txtFacCxc.Text) = False And cmbTipRel.SelectedIndex = 4 Then
                                        bolExisteFac = False
                                    End If
                                    If mBolNotaDeCredito = False Then 'Si no es Nota de crédito
                                        If bolExisteFac = True Then
                                            Leer_Cli()
                                            If mMet = 0 Then
                                                Beep()
                                            End If
                                            ' The ticket is padded to eight digits: 123 shows as
                                            ' "00000123". Math.Max keeps the pad count from going
                                            ' negative for longer numbers.
                                            Logger.Show("El ticket " & StrDup(Math.Max(0, 8 - Len(CStr(intTkt))), "0") & intTkt.ToString & " ya fué facturado" & Chr(13) & "Factura " & strFacF & "  " & strFecF & "  " & strRfcF & Chr(13) & strCliF & " " & strNomF, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            Exit Sub
                                        Else
                                            'Nueva versión para ver si el folio ya fué facturado
                                            PrepareTkt()
                                            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                                            cnnBDRFCfolio.Open()
                                            Leer_TktMul()
                                            cnnBDRFCfolio.Close()
                                            cnnBDRFCfolio.Dispose()
                                            If String.IsNullOrEmpty(txtFacCxc.Text) = False And cmbTipRel.SelectedIndex = 4 Then
                                                bolExisteFac = False
                                            End If
                                            If bolExisteFac = True Then
                                                If mMet = 0 Then
                                                    Beep()
                                                End If
                                                Logger.Show("El ticket " & StrDup(Math.Max(0, 8 - Len(CStr(intTkt))), "0") & intTkt.ToString & " ya fué facturado en notas múltiples" & Chr(13) & "Factura " & strFacF & "  " & strFecF & "  " & strRfcF & Chr(13) & strCliF & " " & strNomF, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                                Exit Sub
                                            End If


                                            ' Ticket folio and date are prepared for the ticket
                                            ' verification below; mFolX is also shown in the later
                                            ' ticket messages.
                                            mFolX = ctxtFolio.Text
                                            mFecX = Format(dtpFecOpe.Value.Date, "ddMMyyyy")
                                            ' The "ddMMyyyy" text is rearranged into MMddyy:
                                            ' month, day, then the last two digits of the year.
                                            mFecX = Mid(mFecX, 3, 2) + Mid(mFecX, 1, 2) + Mid(mFecX, 7, 2)
                                            mintDias = mintDias
                                            ' mUseBdPdvVentas selects Verificar_Ticket2 or
                                            ' Verificar_Ticket. In both branches bolExisteFolio
                                            ' and decTotal are read right after the call.
                                            If mUseBdPdvVentas = True Then
                                                Verificar_Ticket2()

                                                If bolExisteFolio = False Then
                                                    If mMet = 0 Then
                                                        Beep()
                                                    End If
                                                    Logger.Show("El folio  " & intTkt.ToString & "  de fecha  " & dtpFecOpe.Value.ToShortDateString & ", no existe." & Chr(13) & "No se permite facturar.  ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                                    Exit Sub
                                                Else
                                                    'Valida importe de factura contra importe de ticket
                                                    If decTotal <> CDec(Me.lblTotal.Text) Then
                                                        Logger.Show("El importe de la factura  " & Format(CDec(Me.lblTotal.Text), "#,##0.00").ToString & Chr(13) & "no coincide con el del ticket  " & intTkt.ToString & "  por " & Format(decTotal, "#,##0.00").ToString & Chr(13) & "No se permite facturar.  ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                                        Exit Sub
                                                    End If
                                                End If
                                            Else
                                                Verificar_Ticket()
                                                If bolExisteFolio = False Then
                                                    If mMet = 0 Then
                                                        Beep()
                                                    End If
                                                    Logger.Show("El folio  " & intTkt.ToString & "  de fecha  " & dtpFecOpe.Value.ToShortDateString & ", no existe." & Chr(13) & "No se permite facturar.  ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                                    Exit Sub
                                                Else
                                                    ' In this branch decDscX is taken off before
                                                    ' comparing: a ticket of 500.00 with 20.00 discount
                                                    ' must match a label of 480.00.
                                                    decTotal = decTotal - decDscX
                                                    'Valida importe de factura contra importe de ticket
                                                    If decTotal <> CDec(Me.lblTotal.Text) Then
                                                        Logger.Show("El importe de la factura  " & Format(CDec(Me.lblTotal.Text), "#,##0.00").ToString & Chr(13) & "no coincide con el del ticket  " & intTkt.ToString & "  por " & Format(decTotal, "#,##0.00").ToString & Chr(13) & "No se permite facturar.  ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                                        Exit Sub
                                                    End If

                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            End If
            'ins cue 110
            If Mid(mVecRfc, 62, 1) = "1" Then
                ' Checked whenever position 62 of mVecRfc is "1", even when the ticket checks
                ' above were skipped. Per its message, the ticket was already invoiced through a
                ' certificate sale; the form is reinitialised and the customer field is
                ' re-enabled.
                If dec95 > 0 Then
                    Logger.Show("El ticket " & mFolX & " ya fué facturado " & Chr(13) & "en venta del certificado " & Chr(13) & Chr(13) & strCliF & " " & strNomF, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCli.Text = ""
                    Proceso_inicializar()
                    txtCli.Enabled = True
                    txtCli.Focus()
                    Exit Sub
                End If
            End If
            'fin ins cue 110
            'ins cue 109
            If Mid(mVecRfc, 63, 1) = "1" Then
                ' Same pattern for position 63, whose message says the ticket was paid with
                ' points. bolExisteFolio is also cleared before reinitialising.
                If dec96 > 0 Then
                    Logger.Show("El ticket " & mFolX & " fué pagado con puntos " & Chr(13) & "No se permite facturar. " & Chr(13) & Chr(13) & strCliF & " " & strNomF, "No autorizado...",
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCli.Text = ""
                    bolExisteFolio = False
                    Proceso_inicializar()
                    txtCli.Enabled = True
                    txtCli.Focus()
                    Exit Sub
                End If
            End If
            'fin ins cue 109
            Proceso_imprimir()

        Else
            If dtpFecha.Enabled = False Then
                Logger.Show("Mes fuera de período de facturación" & Chr(13) & "El mes actual de facturación es " & modMesOpe & Chr(13) & "No se permite facturar.  Modifique el mes.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Stop)

            End If
            ' Out-of-period month: the form closes instead of printing. The message only appears
            ' when the date picker is disabled.
            Me.Close()
            Exit Sub
        End If
        ' Restores the message saved before the exchange-rate prefix was added.
        modMensaje = strMsgAnt

        ' After printing, the form is cancelled and the internal folio is re-read for the next
        ' document.
        Proceso_cancelar()

        Leer_FolioInterno()

        If mMet = 0 Then
            Beep()
        End If

    End Sub 'Proceso_de_impresion
End Class
