' Validates the payment-receipt form before it is accepted, returning True only when every check
' for the chosen payment method passes. It first requires the typed amount to equal the displayed
' total, then uses the two-character code at the start of the selected payment-method item to pick
' which fields are required and what lengths they must have. Checks run in a fixed order and stop
' at the first failure, which attaches a message to that control through ErrorProv, moves the
' focus there and returns False, in most branches after a beep. Each control's error mark is
' cleared just before that control is checked, so marks from an earlier run disappear only as far
' as the new run gets. A code not listed in any Case, or an empty selection, gets no field checks
' after the amount match.
Option Strict Off
Option Explicit On

Partial Public Class frmRfc_RecElePago
    Inherits System.Windows.Forms.Form

#Region "Validar_Campos"
    ''' <summary>
    ''' Returns False at the first failing rule and True only if all rules for the selected method
    ''' pass. Because it exits early, error marks left on controls further down the sequence by a
    ''' previous call stay visible until a later call reaches and clears them.
    ''' </summary>
    Private Function Validar_Campos() As Boolean
        ' This check runs before the method checks, so every method needs the typed amount to
        ' equal the total shown in lblTotPag. Both values are compared as Decimal, so "100"
        ' and "100.00" are equal. On a mismatch the focus goes to txtFac, not to txtImp.
        ' Text that is not a number counts as different.
        Dim bolImpIgual As Boolean = False
        ' CDec parses with the current culture, so the decimal separator the user types must match
        ' the system settings for the comparison to succeed; an empty field throws, and the
        ' exception is swallowed so that bolImpIgual stays False.
        Try
            bolImpIgual = (CDec(txtImp.Text) = CDec(lblTotPag.Text))
        Catch ex As Exception
        End Try
        ' Example: txtImp "250" and lblTotPag "250.00" both give 250D, so the check passes; txtImp
        ' "" throws inside the Try and ends up here as a mismatch.
        If Not bolImpIgual Then
            Beep()
            ' The mismatch message is attached to the total label rather than to the amount box,
            ' so the marker appears next to the figure being matched.
            ErrorProv.SetError(lblTotPag, "importes diferentes...")
            txtFac.Focus()
            Return False
        End If
        ' Clearing the mark here removes a mismatch warning left by an earlier call once the
        ' amounts agree.
        ErrorProv.SetError(lblTotPag, "")

        ' The first two characters of the selected item's text select the rule group; an item
        ' whose text begins with "03" goes to the "03" branch. When nothing is selected, CStr
        ' gives an empty string, no Case matches, and the method falls through to Return True.
        Select Case Mid(CStr(cmbForPag.SelectedItem), 1, 2)
            ' This group needs only a valid exchange rate (for the second currency), a positive
            ' amount and an operation number; no bank, account or beneficiary fields are checked.
            Case "01", "08", "12", "13", "14", "15", "17", "23", "24", "25", "26", "27", "30"
                ErrorProv.SetError(txtTca, "")
                ' The exchange rate is checked only when the second entry of cmbMon is selected;
                ' for any other index txtTca is ignored and its error mark stays cleared.
                If cmbMon.SelectedIndex = 1 Then
                    Try
                        ' The rate must be at least 1: "0.5" fails, "1" and "17.25" pass.
                        ' Non-numeric or empty text makes CDec throw, which the Catch below treats
                        ' the same as a rate below 1.
                        If CDec(txtTca.Text) < 1 Then
                            Beep()
                            ErrorProv.SetError(txtTca, "Debe indicar un numero mayor o igual a 1...")
                            txtTca.Focus()
                            Return False
                        End If
                    Catch ex As Exception
                        ' The conversion failure gets the same message and focus as a too-small
                        ' rate, so the user sees one rule either way.
                        Beep()
                        ErrorProv.SetError(txtTca, "Debe indicar un numero mayor o igual a 1...")
                        txtTca.Focus()
                        Return False
                    End Try
                End If
                ' The amount is checked again here even though the total match above already ran,
                ' so a total of zero or less is still rejected at this point.
                ErrorProv.SetError(txtImp, "")
                Try
                    ' Val reads the leading numeric characters and always uses a period as the
                    ' decimal separator: "12abc" gives 12 and passes, "abc" or "" gives 0 and
                    ' fails, "-5" fails.
                    If Val(txtImp.Text) <= 0 Then
                        Beep()
                        ErrorProv.SetError(txtImp, "Debe indicar un importe mayor de cero...")
                        txtImp.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    Beep()
                    ErrorProv.SetError(txtImp, "Debe indicar un importe mayor de cero...")
                    txtImp.Focus()
                    Return False
                End Try
                ' The operation number is the last requirement in this group; once it is present
                ' the Select ends and the method returns True.
                ErrorProv.SetError(txtNumOpe, "")
                Try
                    ' The operation number is measured after Trim, so text made only of
                    ' spaces counts as missing, as in the other groups.
                    If Len(txtNumOpe.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtNumOpe, "Debe indicar un número de operación...")
                        txtNumOpe.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    Beep()
                    ErrorProv.SetError(txtNumOpe, "Debe indicar un número de operación...")
                    txtNumOpe.Focus()
                    Return False
                End Try
            ' Transfer-style methods: beyond rate, amount and operation number, this group
            ' requires the source bank's RFC, name and account and the beneficiary's RFC, bank
            ' name and account, checked in that order.
            Case "02", "04", "28", "29"
                ErrorProv.SetError(txtTca, "")
                ' Same exchange-rate rule as the first group; in this branch the failure path
                ' through the Catch does not beep.
                If cmbMon.SelectedIndex = 1 Then
                    Try
                        If CDec(txtTca.Text) < 1 Then
                            Beep()
                            ErrorProv.SetError(txtTca, "Debe indicar un numero mayor o igual a 1...")
                            txtTca.Focus()
                            Return False
                        End If
                    Catch ex As Exception
                        ErrorProv.SetError(txtTca, "Debe indicar un numero mayor o igual a 1...")
                        txtTca.Focus()
                        Return False
                    End Try
                End If
                ' Val-based positive-amount check as in the first group.
                ErrorProv.SetError(txtImp, "")
                Try
                    If Val(txtImp.Text) <= 0 Then
                        Beep()
                        ErrorProv.SetError(txtImp, "Debe indicar un importe mayor de cero...")
                        txtImp.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtImp, "Debe indicar un importe mayor de cero...")
                    txtImp.Focus()
                    Return False
                End Try
                ' Operation number must be non-blank after Trim before the bank fields are
                ' examined.
                ErrorProv.SetError(txtNumOpe, "")
                Try
                    If Len(txtNumOpe.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtNumOpe, "Debe indicar un número de operación...")
                        txtNumOpe.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtNumOpe, "Debe indicar un número de operación...")
                    txtNumOpe.Focus()
                    Return False
                End Try
                ' The source RFC is checked first for presence, then for length, each failure
                ' returning with focus on txtRfcBcoEmi.
                ErrorProv.SetError(txtRfcBcoEmi, "")
                Try
                    If Len(txtRfcBcoEmi.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtRfcBcoEmi, "Debe indicar Rfc de cuenta origen...")
                        txtRfcBcoEmi.Focus()
                        Return False
                    Else
                        Dim LongRfc As Integer
                        ' Length is taken after Trim, so leading or trailing spaces do not count
                        ' toward the 12 or 13 characters; only the length is tested, not the
                        ' characters themselves.
                        LongRfc = Len(txtRfcBcoEmi.Text.Trim)
                        ' The source RFC must be 12 or 13 characters after trimming. Any
                        ' other length returns False.
                        If LongRfc <> 12 AndAlso LongRfc <> 13 Then
                            Beep()
                            ErrorProv.SetError(txtRfcBcoEmi, "Debe ser de 12 o 13 caracteres...")
                            txtRfcBcoEmi.Focus()
                            Return False
                        End If
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtRfcBcoEmi, "Debe indicar Rfc de cuenta origen...")
                    txtRfcBcoEmi.Focus()
                    Return False
                End Try
                ' The source bank name only needs to be non-blank; no length or format rule
                ' applies.
                ErrorProv.SetError(txtNomBcoEmi, "")
                Try
                    If Len(txtNomBcoEmi.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtNomBcoEmi, "Debe indicar nombre de banco origen...")
                        txtNomBcoEmi.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtNomBcoEmi, "Debe indicar nombre de banco origen...")
                    txtNomBcoEmi.Focus()
                    Return False
                End Try
                ' The source account must be non-blank, then its trimmed length must fit the set
                ' allowed for the exact method code read again below.
                ErrorProv.SetError(txtCtaBcoEmi, "")
                Try
                    If Len(txtCtaBcoEmi.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtCtaBcoEmi, "Debe indicar número de cuenta origen...")
                        txtCtaBcoEmi.Focus()
                        Return False
                    Else
                        Dim Forpag As String
                        ' The code is read again from the combo box because the allowed account
                        ' lengths differ within this Case group.
                        Forpag = Mid(CStr(cmbForPag.SelectedItem), 1, 2)
                        If Forpag = "02" Then
                            ' For code "02" the trimmed account must have 10, 11 or 18 characters;
                            ' a 16-character entry fails. Only the count is checked, not whether
                            ' the characters are digits.
                            Select Case Len(txtCtaBcoEmi.Text.Trim)
                                Case 10, 11, 18
                                    'bien
                                Case Else
                                    Beep()
                                    ErrorProv.SetError(txtCtaBcoEmi, "Debe ser de 10, 11 o 18 números...")
                                    txtCtaBcoEmi.Focus()
                                    Return False
                            End Select
                        End If
                        ' Codes "04" and "28" share one rule: a trimmed length of 15 or 16
                        ' characters; an 18-character entry fails here.
                        If Forpag = "04" OrElse Forpag = "28" Then
                            Select Case Len(txtCtaBcoEmi.Text.Trim)
                                Case 15, 16
                                    'bien
                                Case Else
                                    Beep()
                                    ErrorProv.SetError(txtCtaBcoEmi, "Debe ser de 15 o 16 números...")
                                    txtCtaBcoEmi.Focus()
                                    Return False
                            End Select
                        End If
                        If Forpag = "05" Then
                            Select Case Len(txtCtaBcoEmi.Text.Trim)
                                Case 10, 11, 15, 16, 18
                                    'bien
                                Case Else
                                    Beep()
                                    ErrorProv.SetError(txtCtaBcoEmi, "Debe ser de 10,11,15,16 o 18 números...")
                                    txtCtaBcoEmi.Focus()
                                    Return False
                            End Select
                        End If
                        ' Code "29" uses the same 15-or-16 rule as "04" and "28".
                        If Forpag = "29" Then
                            Select Case Len(txtCtaBcoEmi.Text.Trim)
                                Case 15, 16
                                    'bien
                                Case Else
                                    Beep()
                                    ErrorProv.SetError(txtCtaBcoEmi, "Debe ser de 15 o 16 números...")
                                    txtCtaBcoEmi.Focus()
                                    Return False
                            End Select
                        End If
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtCtaBcoEmi, "Debe indicar número de cuenta origen...")
                    txtCtaBcoEmi.Focus()
                    Return False
                End Try
                ' The beneficiary RFC only needs to be non-blank here; unlike the source RFC, its
                ' length is not checked.
                ErrorProv.SetError(txtRfcBcoRec, "")
                Try
                    If Len(txtRfcBcoRec.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtRfcBcoRec, "Debe indicar Rfc del beneficiario...")
                        txtRfcBcoRec.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtRfcBcoRec, "Debe indicar Rfc del beneficiario...")
                    txtRfcBcoRec.Focus()
                    Return False
                End Try
                ' Beneficiary bank name: non-blank after Trim is the only requirement.
                ErrorProv.SetError(txtNomBcoRec, "")
                Try
                    If Len(txtNomBcoRec.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtNomBcoRec, "Debe indicar nombre de banco del beneficiario...")
                        txtNomBcoRec.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtNomBcoRec, "Debe indicar nombre de banco del beneficiario...")
                    txtNomBcoRec.Focus()
                    Return False
                End Try
                ' Beneficiary account: presence only, with no length rule, and this is the last
                ' check of the group.
                ErrorProv.SetError(txtCtaBcoRec, "")
                Try
                    If Len(txtCtaBcoRec.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtCtaBcoRec, "Debe indicar número de cuenta beneficiario...")
                        txtCtaBcoRec.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtCtaBcoRec, "Debe indicar número de cuenta beneficiario...")
                    txtCtaBcoRec.Focus()
                    Return False
                End Try
            ' Code "03" runs the transfer checks with its own RFC and account-length rules and
            ' then, depending on cmbTipCadPag, requires three extra payment-chain fields.
            Case "03"
                ErrorProv.SetError(txtTca, "")
                If cmbMon.SelectedIndex = 1 Then
                    Try
                        ' Same exchange-rate rule as the other groups, applied only for the second
                        ' currency entry.
                        If CDec(txtTca.Text) < 1 Then
                            Beep()
                            ErrorProv.SetError(txtTca, "Debe indicar un numero mayor o igual a 1...")
                            txtTca.Focus()
                            Return False
                        End If
                    Catch ex As Exception
                        ErrorProv.SetError(txtTca, "Debe indicar un numero mayor o igual a 1...")
                        txtTca.Focus()
                        Return False
                    End Try
                End If
                ErrorProv.SetError(txtImp, "")
                Try
                    ' Val-based positive-amount check, identical to the other groups.
                    If Val(txtImp.Text) <= 0 Then
                        Beep()
                        ErrorProv.SetError(txtImp, "Debe indicar un importe mayor de cero...")
                        txtImp.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtImp, "Debe indicar un importe mayor de cero...")
                    txtImp.Focus()
                    Return False
                End Try
                ErrorProv.SetError(txtNumOpe, "")
                Try
                    ' Operation number must be non-blank after Trim.
                    If Len(txtNumOpe.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtNumOpe, "Debe indicar un número de operación...")
                        txtNumOpe.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtNumOpe, "Debe indicar un número de operación...")
                    txtNumOpe.Focus()
                    Return False
                End Try
                ' Source RFC presence is checked before its length, so an empty box reports the
                ' "missing" message rather than the length message.
                ErrorProv.SetError(txtRfcBcoEmi, "")
                Try
                    If Len(txtRfcBcoEmi.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtRfcBcoEmi, "Debe indicar Rfc de cuenta origen...")
                        txtRfcBcoEmi.Focus()
                        Return False
                    Else
                        Dim LongRfc As Integer
                        ' Only a trimmed length of 12 passes the test that follows in this group.
                        LongRfc = Len(txtRfcBcoEmi.Text.Trim)
                        If LongRfc <> 12 Then
                            Beep()
                            ErrorProv.SetError(txtRfcBcoEmi, "Debe ser de 12 o 13 caracteres...")
                            txtRfcBcoEmi.Focus()
                            Return False
                        End If
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtRfcBcoEmi, "Debe indicar Rfc de cuenta origen...")
                    txtRfcBcoEmi.Focus()
                    Return False
                End Try
                ErrorProv.SetError(txtNomBcoEmi, "")
                Try
                    ' Source bank name must be non-blank after Trim.
                    If Len(txtNomBcoEmi.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtNomBcoEmi, "Debe indicar nombre de banco origen...")
                        txtNomBcoEmi.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtNomBcoEmi, "Debe indicar nombre de banco origen...")
                    txtNomBcoEmi.Focus()
                    Return False
                End Try
                ErrorProv.SetError(txtCtaBcoEmi, "")
                Try
                    If Len(txtCtaBcoEmi.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtCtaBcoEmi, "Debe indicar número de cuenta origen...")
                        txtCtaBcoEmi.Focus()
                        Return False
                    Else
                        ' For code "03" the trimmed source account must have 10, 16 or 18
                        ' characters; an 11- or 15-character entry fails.
                        Select Case Len(txtCtaBcoEmi.Text.Trim)
                            Case 10, 16, 18
                                'bien
                            Case Else
                                Beep()
                                ErrorProv.SetError(txtCtaBcoEmi, "Debe ser de 10, 16 o 18 números...")
                                txtCtaBcoEmi.Focus()
                                Return False
                        End Select
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtCtaBcoEmi, "Debe indicar número de cuenta origen...")
                    txtCtaBcoEmi.Focus()
                    Return False
                End Try
                ErrorProv.SetError(txtRfcBcoRec, "")
                Try
                    ' Beneficiary RFC: presence only, no length rule.
                    If Len(txtRfcBcoRec.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtRfcBcoRec, "Debe indicar Rfc del beneficiario...")
                        txtRfcBcoRec.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtRfcBcoRec, "Debe indicar Rfc del beneficiario...")
                    txtRfcBcoRec.Focus()
                    Return False
                End Try
                ErrorProv.SetError(txtNomBcoRec, "")
                Try
                    ' Beneficiary bank name must be non-blank after Trim.
                    If Len(txtNomBcoRec.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtNomBcoRec, "Debe indicar nombre de banco del beneficiario...")
                        txtNomBcoRec.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtNomBcoRec, "Debe indicar nombre de banco del beneficiario...")
                    txtNomBcoRec.Focus()
                    Return False
                End Try
                ErrorProv.SetError(txtCtaBcoRec, "")
                Try
                    ' Beneficiary account: presence only.
                    If Len(txtCtaBcoRec.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtCtaBcoRec, "Debe indicar número de cuenta del beneficiario...")
                        txtCtaBcoRec.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtCtaBcoRec, "Debe indicar número de cuenta del beneficiario...")
                    txtCtaBcoRec.Focus()
                    Return False
                End Try
                ' All three payment-chain marks are cleared before the index test, so when
                ' cmbTipCadPag is not on its second entry any old marks on these fields disappear
                ' and the fields are left unchecked.
                ErrorProv.SetError(txtCerPag, "")
                ErrorProv.SetError(txtCadPag, "")
                ErrorProv.SetError(txtSelPag, "")
                ' With the second entry of cmbTipCadPag selected, certificate, chain and seal are
                ' required in that order; the first blank one receives focus and stops validation.
                If cmbTipCadPag.SelectedIndex = 1 Then
                    Try
                        ' Certificate of payment must be non-blank after Trim.
                        If Len(txtCerPag.Text.Trim) = 0 Then
                            Beep()
                            ErrorProv.SetError(txtCerPag, "Debe indicar certificado de pago...")
                            txtCerPag.Focus()
                            Return False
                        End If
                    Catch ex As Exception
                        ErrorProv.SetError(txtCerPag, "Debe indicar certificado de pago...")
                        txtCerPag.Focus()
                        Return False
                    End Try
                    Try
                        ' Payment chain must be non-blank after Trim; it is checked only after the
                        ' certificate passed.
                        If Len(txtCadPag.Text.Trim) = 0 Then
                            Beep()
                            ErrorProv.SetError(txtCadPag, "Debe indicar cadena de pago...")
                            txtCadPag.Focus()
                            Return False
                        End If
                    Catch ex As Exception
                        ErrorProv.SetError(txtCadPag, "Debe indicar cadena de pago...")
                        txtCadPag.Focus()
                        Return False
                    End Try
                    Try
                        ' Payment seal is the last field checked for code "03"; passing it leads
                        ' to Return True.
                        If Len(txtSelPag.Text.Trim) = 0 Then
                            Beep()
                            ErrorProv.SetError(txtSelPag, "Debe indicar sello de pago...")
                            txtSelPag.Focus()
                            Return False
                        End If
                    Catch ex As Exception
                        ErrorProv.SetError(txtSelPag, "Debe indicar sello de pago...")
                        txtSelPag.Focus()
                        Return False
                    End Try
                End If
            ' Code "05" requires the source RFC and account and the beneficiary RFC and account,
            ' but neither bank name field is checked in this branch.
            Case "05"
                ErrorProv.SetError(txtTca, "")
                If cmbMon.SelectedIndex = 1 Then
                    Try
                        ' Exchange rate must be at least 1 when the second currency entry is
                        ' selected; text that cannot be converted fails the same way.
                        If CDec(txtTca.Text) < 1 Then
                            Beep()
                            ErrorProv.SetError(txtTca, "Debe indicar un numero mayor o igual a 1...")
                            txtTca.Focus()
                            Return False
                        End If
                    Catch ex As Exception
                        ErrorProv.SetError(txtTca, "Debe indicar un numero mayor o igual a 1...")
                        txtTca.Focus()
                        Return False
                    End Try
                End If
                ErrorProv.SetError(txtImp, "")
                Try
                    ' Val-based positive-amount check, as in the other groups.
                    If Val(txtImp.Text) <= 0 Then
                        Beep()
                        ErrorProv.SetError(txtImp, "Debe indicar un importe mayor de cero...")
                        txtImp.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtImp, "Debe indicar un importe mayor de cero...")
                    txtImp.Focus()
                    Return False
                End Try
                ErrorProv.SetError(txtNumOpe, "")
                Try
                    ' Operation number must be non-blank after Trim.
                    If Len(txtNumOpe.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtNumOpe, "Debe indicar un número de operación...")
                        txtNumOpe.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtNumOpe, "Debe indicar un número de operación...")
                    txtNumOpe.Focus()
                    Return False
                End Try
                ErrorProv.SetError(txtRfcBcoEmi, "")
                Try
                    If Len(txtRfcBcoEmi.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtRfcBcoEmi, "Debe indicar Rfc de cuenta origen...")
                        txtRfcBcoEmi.Focus()
                        Return False
                    Else
                        Dim LongRfc As Integer
                        ' Trimmed length of the source RFC, compared against 12 on the next line,
                        ' exactly as in the "03" group.
                        LongRfc = Len(txtRfcBcoEmi.Text.Trim)
                        If LongRfc <> 12 Then
                            Beep()
                            ErrorProv.SetError(txtRfcBcoEmi, "Debe ser de 12 o 13 caracteres...")
                            txtRfcBcoEmi.Focus()
                            Return False
                        End If
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtRfcBcoEmi, "Debe indicar Rfc de cuenta origen...")
                    txtRfcBcoEmi.Focus()
                    Return False
                End Try
                ErrorProv.SetError(txtCtaBcoEmi, "")
                Try
                    If Len(txtCtaBcoEmi.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtCtaBcoEmi, "Debe indicar número de cuenta origen...")
                        txtCtaBcoEmi.Focus()
                        Return False
                    Else
                        ' Allowed trimmed source-account lengths for "05" are 10, 16 or 18
                        ' characters, the same set as for "03".
                        Select Case Len(txtCtaBcoEmi.Text.Trim)
                            Case 10, 16, 18
                                'bien
                            Case Else
                                Beep()
                                ErrorProv.SetError(txtCtaBcoEmi, "Debe ser de 10, 16 o 18 números...")
                                txtCtaBcoEmi.Focus()
                                Return False
                        End Select
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtCtaBcoEmi, "Debe indicar número de cuenta origen...")
                    txtCtaBcoEmi.Focus()
                    Return False
                End Try
                ErrorProv.SetError(txtRfcBcoRec, "")
                Try
                    ' Beneficiary RFC: presence only.
                    If Len(txtRfcBcoRec.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtRfcBcoRec, "Debe indicar Rfc del beneficiario...")
                        txtRfcBcoRec.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtRfcBcoRec, "Debe indicar Rfc del beneficiario...")
                    txtRfcBcoRec.Focus()
                    Return False
                End Try
                ErrorProv.SetError(txtCtaBcoRec, "")
                Try
                    ' Beneficiary account: presence only; this is the last check for code "05".
                    If Len(txtCtaBcoRec.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtCtaBcoRec, "Debe indicar número de cuenta del beneficiario...")
                        txtCtaBcoRec.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtCtaBcoRec, "Debe indicar número de cuenta del beneficiario...")
                    txtCtaBcoRec.Focus()
                    Return False
                End Try
            ' Code "06" checks rate, amount, operation number, source RFC and source account only;
            ' no bank names and no beneficiary fields are required.
            Case "06"
                ErrorProv.SetError(txtTca, "")
                If cmbMon.SelectedIndex = 1 Then
                    Try
                        ' Same exchange-rate rule: at least 1, only for the second currency entry.
                        If CDec(txtTca.Text) < 1 Then
                            Beep()
                            ErrorProv.SetError(txtTca, "Debe indicar un numero mayor o igual a 1...")
                            txtTca.Focus()
                            Return False
                        End If
                    Catch ex As Exception
                        ErrorProv.SetError(txtTca, "Debe indicar un numero mayor o igual a 1...")
                        txtTca.Focus()
                        Return False
                    End Try
                End If
                ErrorProv.SetError(txtImp, "")
                Try
                    ' Val-based positive-amount check, as in the other groups.
                    If Val(txtImp.Text) <= 0 Then
                        Beep()
                        ErrorProv.SetError(txtImp, "Debe indicar un importe mayor de cero...")
                        txtImp.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtImp, "Debe indicar un importe mayor de cero...")
                    txtImp.Focus()
                    Return False
                End Try
                ErrorProv.SetError(txtNumOpe, "")
                Try
                    ' Operation number must be non-blank after Trim.
                    If Len(txtNumOpe.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtNumOpe, "Debe indicar un número de operación...")
                        txtNumOpe.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtNumOpe, "Debe indicar un número de operación...")
                    txtNumOpe.Focus()
                    Return False
                End Try
                ErrorProv.SetError(txtRfcBcoEmi, "")
                Try
                    If Len(txtRfcBcoEmi.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtRfcBcoEmi, "Debe indicar Rfc de cuenta origen...")
                        txtRfcBcoEmi.Focus()
                        Return False
                    Else
                        Dim LongRfc As Integer
                        ' Trimmed length of the source RFC, compared against 12 on the next line,
                        ' as in "03" and "05".
                        LongRfc = Len(txtRfcBcoEmi.Text.Trim)
                        If LongRfc <> 12 Then
                            Beep()
                            ErrorProv.SetError(txtRfcBcoEmi, "Debe ser de 12 o 13 caracteres...")
                            txtRfcBcoEmi.Focus()
                            Return False
                        End If
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtRfcBcoEmi, "Debe indicar Rfc de cuenta origen...")
                    txtRfcBcoEmi.Focus()
                    Return False
                End Try
                ErrorProv.SetError(txtCtaBcoEmi, "")
                Try
                    If Len(txtCtaBcoEmi.Text.Trim) = 0 Then
                        Beep()
                        ErrorProv.SetError(txtCtaBcoEmi, "Debe indicar número de cuenta origen...")
                        txtCtaBcoEmi.Focus()
                        Return False
                    Else
                        ' Allowed trimmed source-account lengths for "06" are 10, 16 or 18
                        ' characters; this is the final check of the group.
                        Select Case Len(txtCtaBcoEmi.Text.Trim)
                            Case 10, 16, 18
                                'bien
                            Case Else
                                Beep()
                                ErrorProv.SetError(txtCtaBcoEmi, "Debe ser de 10, 16 o 18 números...")
                                txtCtaBcoEmi.Focus()
                                Return False
                        End Select
                    End If
                Catch ex As Exception
                    ErrorProv.SetError(txtCtaBcoEmi, "Debe indicar número de cuenta origen...")
                    txtCtaBcoEmi.Focus()
                    Return False
                End Try
        End Select
        ' Reached when every check of the matched group passed, or when the code matched no group,
        ' so an unlisted payment method needs only the amount match.
        Return True
    End Function
#End Region
End Class
