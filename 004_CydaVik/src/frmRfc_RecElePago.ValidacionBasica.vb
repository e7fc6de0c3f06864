' Validates a payment-receipt form against its total and against the fields each payment method
' needs, loads company parameters and bank catalogue entries from SQL Server, and opens the
' dialogs for querying receipts, balances and banks. Validation reports through ErrorProv: each
' check clears its field's error, sets it again with a message on failure, beeps, moves focus and
' returns False at the first problem. Both lookups share one pattern: reset module-level results,
' open a connection from modstrcnnBDRFC, read at most one row by column position, and release
' reader, command, adapter and connection in Finally. The bank menu handlers set mBco before
' opening the bank dialog and read the shared m...BcoEmi or m...BcoRec variables after it closes.
Imports System.Data.SqlClient
Partial Public Class frmRfc_RecElePago
    Inherits System.Windows.Forms.Form

#Region "Variables SQL"
#End Region

#Region "Variables Dataadapter y Datareader"
#End Region

#Region "Variables Bases de Datos"
#End Region

#Region "Validar"
    ''' <summary>
    ''' Returns True only when txtImp equals lblTotPag as decimals and the selected payment method's
    ''' fields pass; the total check runs first, so no method check runs while the amounts differ.
    ''' Payment codes not listed in any Case pass after the total check alone.
    ''' </summary>
    Private Function Validar_Campos2() As Boolean
        'valida total a pagar vs suma de importes 
        ' Text that is not a number counts as different.
        Dim bolImpIgual As Boolean = False
        Try
            bolImpIgual = (CDec(txtImp.Text) = CDec(lblTotPag.Text))
        Catch ex As Exception
        End Try
        ' Example: txtImp "100.00" and lblTotPag "100" compare equal as decimals and pass;
        ' "100.01" against "100" fails here.
        If Not bolImpIgual Then
            Beep()
            ErrorProv.SetError(lblTotPag, "importes diferentes...")
            txtFac.Focus()
            Return False
        End If

        ' Cleared only after a match, so the total error stays visible until the amounts agree.
        ErrorProv.SetError(lblTotPag, "")

        'revisa registro de pagos
        Select Case Mid(cmbForPag.SelectedItem, 1, 2)

            ' The first two characters of the selected payment-method item choose the branch; an
            ' item whose text starts with "03" takes the transfer branch with its extra
            ' certificate, chain and seal checks. These codes check only txtTca and txtImp.
            Case "01", "08", "12", "13", "14", "15", "17", "23", "24", "25", _
                "26", "27", "30"

                ErrorProv.SetError(txtTca, "")
                ' txtTca is checked only when the second cmbMon entry is selected: it must convert
                ' to a decimal of at least 1, so "0.5" is rejected, "1" passes, and text CDec
                ' cannot convert, such as an empty box, lands in the Catch with the same message.
                If cmbMon.SelectedIndex = 1 Then
                    Try
                        If CDec(txtTca.Text) < 1 Then
                            Beep()
                            ErrorProv.SetError(txtTca, "Debe indicar un numero mayor o igual a 1...")
                            txtTca.Focus()
                            Return False
                        End If
                    Catch ex As Exception
                        Beep()
                        ErrorProv.SetError(txtTca, "Debe indicar un numero mayor o igual a 1...")
                        txtTca.Focus()
                        Return False
                    End Try
                End If

                ErrorProv.SetError(txtImp, "")
                Try
                    ' Val reads the leading number and ignores the rest, so "250abc" counts as 250
                    ' and passes, while "abc" or an empty box gives 0 and is rejected.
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

                ' Clears any error previously set on txtNumOpe without validating its content.
                ErrorProv.SetError(txtNumOpe, "")

            ' These four codes run the same txtTca and txtImp checks, then clear errors on the
            ' operation number and the emitter and receiver bank fields; none of those bank fields
            ' is required here.
            Case "02", "04", "28", "29"
                'cheque/transferecia electronica/tarjeta de credito/tarjeta de debito

                ErrorProv.SetError(txtTca, "")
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

                ErrorProv.SetError(txtNumOpe, "")
                ErrorProv.SetError(txtRfcBcoEmi, "")
                ErrorProv.SetError(txtNomBcoEmi, "")
                ErrorProv.SetError(txtCtaBcoEmi, "")
                ErrorProv.SetError(txtRfcBcoRec, "")
                ErrorProv.SetError(txtCtaBcoRec, "")


            ' For "03" the same amount checks run, then every bank field and the certificate,
            ' chain and seal fields are cleared before the SPID test, so choosing another
            ' cmbTipCadPag entry also drops their earlier messages.
            Case "03" 'transferencia electronica
                ErrorProv.SetError(txtTca, "")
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


                ErrorProv.SetError(txtNumOpe, "")
                ErrorProv.SetError(txtRfcBcoEmi, "")
                ErrorProv.SetError(txtNomBcoEmi, "")
                ErrorProv.SetError(txtCtaBcoEmi, "")
                ErrorProv.SetError(txtRfcBcoRec, "")
                ErrorProv.SetError(txtNomBcoRec, "")
                ErrorProv.SetError(txtCtaBcoRec, "")

                ErrorProv.SetError(txtCerPag, "")
                ErrorProv.SetError(txtCadPag, "")
                ErrorProv.SetError(txtSelPag, "")

                ' With the second cmbTipCadPag entry selected, the certificate, chain and seal
                ' boxes must each hold non-blank text, checked in that order and stopping at the
                ' first empty one; a box holding only spaces trims to length 0 and is rejected.
                If cmbTipCadPag.SelectedIndex = 1 Then 'SPID
                    Try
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

            ' "05" clears errors on the emitter and receiver RFC and account fields but not on the
            ' bank name fields.
            Case "05"
                '"Monedero electrónico",
                ErrorProv.SetError(txtTca, "")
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


                ErrorProv.SetError(txtNumOpe, "")
                ErrorProv.SetError(txtRfcBcoEmi, "")
                ErrorProv.SetError(txtCtaBcoEmi, "")
                ErrorProv.SetError(txtRfcBcoRec, "")
                ErrorProv.SetError(txtCtaBcoRec, "")

            ' "06" clears only the operation number and the emitter RFC and account errors.
            Case "06"
                '"Dinero electrónico",
                ErrorProv.SetError(txtTca, "")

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

                ErrorProv.SetError(txtNumOpe, "")
                ErrorProv.SetError(txtRfcBcoEmi, "")
                ErrorProv.SetError(txtCtaBcoEmi, "")

        End Select

        ' Reached when the amounts agree and the branch for the selected code raised no error.
        Return True
    End Function
#End Region

#Region "Leer datos de archivo de configuracion 'ini' "
    ''' <summary>
    ''' Loads the parameter row with key "0001" into module-level variables by column position: 1
    ''' into mTipFac, 101, 103 and 104 trimmed into mRfcEmp, mBcoEmp and mCtaEmp, and 107 into
    ''' mZonaHoraria.
    ''' </summary>
    Private Sub Leer_Parametros()
        'limpia variables globales
        mTipFac = "0"

        ' mTipFac is reset before connecting, so a missing row or failed query leaves "0"; the
        ' other variables are not reset and keep their previous values in those cases.
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strParametros = "SELECT * FROM RfcParametros " & _
                "WHERE RfcParametros_ClaveParametros = " & PreparaStr("0001")
            cmdParametros = New SqlCommand(strParametros, cnnBDRFC)
            dapParametros.SelectCommand = New SqlCommand(strParametros, cnnBDRFC)

            darParametros = cmdParametros.ExecuteReader

            ' Only the first row is read even if more match.
            If darParametros.HasRows Then
                If darParametros.Read Then
                    ' Each column read has its own Try so one failing column, for example a NULL
                    ' that makes GetString or GetInt32 throw, falls back to its default ("0", "",
                    ' or -1 for mZonaHoraria) without skipping the rest.
                    Try
                        mTipFac = darParametros.GetString(1)
                    Catch ex As Exception
                        mTipFac = "0"
                    End Try
                    Try
                        mRfcEmp = darParametros.GetString(101).Trim
                    Catch ex As Exception
                        mRfcEmp = ""
                    End Try
                    Try
                        mBcoEmp = darParametros.GetString(103).Trim
                    Catch ex As Exception
                        mBcoEmp = ""
                    End Try
                    Try
                        mCtaEmp = darParametros.GetString(104).Trim
                    Catch ex As Exception
                        mCtaEmp = ""
                    End Try

                    Try
                        mZonaHoraria = darParametros.GetInt32(107)
                    Catch ex As Exception
                        mZonaHoraria = -1
                    End Try

                End If
            End If

        Catch ex As Exception
            ' Any connection or query error is shown in a message box and the method then returns
            ' normally with whatever values were set so far.
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdParametros.Dispose()
            dapParametros.Dispose()
            ' The Nothing test covers a failure before ExecuteReader has ever assigned the reader.
            If darParametros IsNot Nothing Then darParametros.Close()

            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub
#End Region

#Region "Botones"
#Region "Procesar"
    ''' <summary>
    ''' cmbTip selects which modal dialog opens: index 0 the payment-record query, index 1 the
    ''' paid-invoice balance; any other index, including -1 with nothing selected, does nothing.
    ''' Each dialog is disposed after ShowDialog returns, because a form shown modally is not
    ''' disposed when it closes.
    ''' </summary>
    Private Sub btnImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImp.Click
        Select Case cmbTip.SelectedIndex
            Case 0 'consulta de registro de pago
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                Dim frmCon As New frmRfc_ConsultarRecPag
                frmCon.ShowDialog()
                frmCon.Dispose()

                System.Windows.Forms.Cursor.Current = Cursors.Default

            Case 1 'saldo de factura pagada
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                Dim frmSal As New frmRfc_ConsultarSaldo
                frmSal.ShowDialog()
                frmSal.Dispose()

                System.Windows.Forms.Cursor.Current = Cursors.Default

        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Checks, in order, that mBcoEmi and mCtaEmi are non-empty; on either failure the message goes
    ''' on txtCli, which is re-enabled and focused so another client can be entered. A Nothing value
    ''' also equals "" in Visual Basic string comparison, so it fails the same way.
    ''' </summary>
    Private Function ValidaBcoSat() As Boolean
        If mBcoEmi = "" Then
            Beep()
            ErrorProv.SetError(txtCli, "El cliente no tiene asignado banco SAT")
            txtCli.Enabled = True
            txtCli.Focus()
            Return False
        End If
        ErrorProv.SetError(txtCli, "")

        If mCtaEmi = "" Then
            Beep()
            ErrorProv.SetError(txtCli, "El cliente no tiene asignada cuenta bancaria para transferencias")
            txtCli.Enabled = True
            txtCli.Focus()
            Return False
        End If

        ErrorProv.SetError(txtCli, "")
        Return True
    End Function

#Region "ToolStripMenuItem1"
    ''' <summary>
    ''' mBco is set to 0 before the bank catalogue dialog opens; after it closes, the emitter RFC
    ''' and name boxes are filled from mRfcBcoEmi and mNomBcoEmi and the emitter account box is
    ''' emptied, so an account from a previously chosen bank does not remain.
    ''' </summary>
    Private Sub ConsultarBancosSatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarBancosSatToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        mBco = 0
        Dim frmConBSt As New frmRfc_ConsultaBcoSat
        frmConBSt.ShowDialog()
        frmConBSt.Dispose()
        txtRfcBcoEmi.Text = mRfcBcoEmi
        txtNomBcoEmi.Text = mNomBcoEmi
        txtCtaBcoEmi.Text = ""

        System.Windows.Forms.Cursor.Current = Cursors.Default
        txtRfcBcoRec.Focus()
    End Sub
#End Region

#Region "ToolStripMenuItem2"
    ''' <summary>
    ''' Opens the dialog for adding a bank RFC, then returns focus to the emitter RFC box; nothing
    ''' is copied back into the form.
    ''' </summary>
    Private Sub AltaRfcBancoSatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltaRfcBancoSatToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim frmRBcoAlt As New frmRfc_AltaBcoSat
        frmRBcoAlt.ShowDialog()
        frmRBcoAlt.Dispose()

        txtRfcBcoEmi.Focus()
    End Sub
#End Region

#Region "ToolStripMenuItem3"
    ''' <summary>
    ''' Receiver-side twin of the emitter lookup: mBco is set to 1 and the receiver boxes are filled
    ''' from mRfcBcoRec and mNomBcoRec, with the receiver account emptied before focus moves on to
    ''' txtFac.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        mBco = 1
        Dim frmConBSt As New frmRfc_ConsultaBcoSat
        frmConBSt.ShowDialog()
        frmConBSt.Dispose()
        txtRfcBcoRec.Text = mRfcBcoRec
        txtNomBcoRec.Text = mNomBcoRec
        txtCtaBcoRec.Text = ""

        System.Windows.Forms.Cursor.Current = Cursors.Default
        txtFac.Focus()
    End Sub

#End Region

#Region "ToolStripMenuItem4"

    ''' <summary>
    ''' Receiver-side twin of the add handler, returning focus to txtRfcBcoRec instead.
    ''' </summary>
    Private Sub AltaRfcBancoSatToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltaRfcBancoSatToolStripMenuItem1.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim frmRBcoAlt As New frmRfc_AltaBcoSat
        frmRBcoAlt.ShowDialog()
        frmRBcoAlt.Dispose()

        txtRfcBcoRec.Focus()
    End Sub
#End Region

#End Region

#Region "Leer Banco SAT"
    ''' <summary>
    ''' Looks up the bank whose key equals strBcoSat in RfcSatBan and puts column 1 trimmed in
    ''' mNomBcoEmi and column 3 trimmed in mRfcBcoEmi, setting bolExisteBanSat to True only when a
    ''' row was read.
    ''' </summary>
    Private Sub Leer_BancoSat()

        ' The results and the existence flag are cleared first, so an unknown key, an empty table
        ' or a failed query all leave empty strings and False.
        Try
            'limpia variables globales
            mRfcBcoEmi = ""
            mNomBcoEmi = ""

            'limpia variables 
            bolExisteBanSat = False

            cnnBDRfcSat.ConnectionString = modstrcnnBDRFC
            cnnBDRfcSat.Open()

            strBanSat = "SELECT * FROM RfcSatBan " & _
                        "WHERE RfcSatBan_Cve = @Cve"
            cmdBanSat = New SqlCommand(strBanSat, cnnBDRfcSat)
            ' The key travels as a parameter rather than concatenated text; If(strBcoSat, "")
            ' substitutes an empty string when strBcoSat is Nothing, so the parameter always
            ' carries a string value.
            cmdBanSat.Parameters.AddWithValue("@Cve", If(strBcoSat, ""))
            dapBanSat.SelectCommand = New SqlCommand(strBanSat, cnnBDRfcSat)
            ' The adapter's command is a separate SqlCommand, so it needs its own parameter; the
            ' one added to cmdBanSat does not apply to it.
            dapBanSat.SelectCommand.Parameters.AddWithValue("@Cve", If(strBcoSat, ""))

            darBanSat = cmdBanSat.ExecuteReader

            If darBanSat.HasRows Then
                If darBanSat.Read Then
                    ' Each column is read in its own Try, so a NULL name or RFC becomes "" without
                    ' losing the other, and bolExisteBanSat is still set True in that case.
                    Try
                        mNomBcoEmi = darBanSat.GetString(1).Trim
                    Catch ex As Exception
                        mNomBcoEmi = ""
                    End Try
                    Try
                        mRfcBcoEmi = darBanSat.GetString(3).Trim
                    Catch ex As Exception
                        mRfcBcoEmi = ""
                    End Try

                    bolExisteBanSat = True
                End If

            End If

        Catch ex As Exception
            ' After the message the method returns with the values cleared at the start unless the
            ' row had already been read.
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdBanSat.Dispose()
            dapBanSat.Dispose()
            ' The reader is closed only if ExecuteReader got far enough to assign it.
            If darBanSat IsNot Nothing Then darBanSat.Close()

            cnnBDRfcSat.Close()
            cnnBDRfcSat.Dispose()
        End Try

    End Sub
#End Region

End Class
