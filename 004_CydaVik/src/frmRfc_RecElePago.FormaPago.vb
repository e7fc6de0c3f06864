' Handles the payment-capture part of this form: it enables, disables and fills the input fields
' according to the payment-method code, the currency and the payment-chain type that the user
' picks. Choosing a payment method or a currency calls Verificar_Tca to set up the exchange-rate
' field. Choosing chain type 1 opens an SPEI lookup dialog, and its results are read afterwards
' from variables such as mBolSalir and mstrSpei. The invoice menu item sets the receivables flags
' and mRecEle before it opens the invoice dialog. It then processes either the one invoice
' returned or every selected row. Small helpers fix up the exchange rate and quote text for SQL.
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmRfc_RecElePago
    Inherits System.Windows.Forms.Form

    Private Sub cmbForPag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbForPag.SelectedIndexChanged
        ' Mid takes the first two characters of the selected item's text, so items must begin with
        ' a two-digit code; an item reading "03 - ..." gives "03". A code not listed below changes
        ' no field at all.
        Select Case Mid(cmbForPag.SelectedItem, 1, 2)
            ' The amount, operation and concept fields stay enabled in every listed case. Here the
            ' bank fields are also disabled and blanked, so no bank data from an earlier selection
            ' is left behind.
            Case "01", "08", "12", "13", "14", "15", "17", "23", "24", "25", "26", "27", "30"
                Verificar_Tca()
                'Grupo 1
                txtImp.Enabled = True
                txtNumOpe.Enabled = True
                txtCon.Enabled = True

                'Grupo 2
                txtRfcBcoEmi.Enabled = False
                txtNomBcoEmi.Enabled = False
                txtCtaBcoEmi.Enabled = False
                txtRfcBcoRec.Enabled = False
                txtNomBcoRec.Enabled = False
                txtCtaBcoRec.Enabled = False

                'Grupo 3
                cmbTipCadPag.Enabled = False
                txtCerPag.Enabled = False
                txtCadPag.Enabled = False
                txtSelPag.Enabled = False

                ''Grupo 2
                txtRfcBcoEmi.Text = ""
                txtNomBcoEmi.Text = ""
                txtCtaBcoEmi.Text = ""
                txtRfcBcoRec.Text = ""
                txtNomBcoRec.Text = ""
                txtCtaBcoRec.Text = ""
            ' These codes enable every bank field and refill them from the values kept in
            ' mRfcBcoEmi through mCtaBcoRec, so switching back restores what was there before.
            Case "02", "04", "28", "29"
                Verificar_Tca()
                'Grupo 1
                txtImp.Enabled = True
                txtNumOpe.Enabled = True
                txtCon.Enabled = True

                'Grupo 2
                txtRfcBcoEmi.Enabled = True
                txtNomBcoEmi.Enabled = True
                txtCtaBcoEmi.Enabled = True
                txtRfcBcoRec.Enabled = True
                txtNomBcoRec.Enabled = True
                txtCtaBcoRec.Enabled = True

                'Grupo 3
                cmbTipCadPag.Enabled = False
                txtCerPag.Enabled = False
                txtCadPag.Enabled = False
                txtSelPag.Enabled = False

                'Grupo 2
                txtRfcBcoEmi.Text = mRfcBcoEmi
                txtNomBcoEmi.Text = mNomBcoEmi
                txtCtaBcoEmi.Text = mCtaBcoEmi
                txtRfcBcoRec.Text = mRfcBcoRec
                txtNomBcoRec.Text = mNomBcoRec
                txtCtaBcoRec.Text = mCtaBcoRec
            Case "03"
                Verificar_Tca()
                'Grupo 1
                txtImp.Enabled = True
                txtNumOpe.Enabled = True
                txtCon.Enabled = True

                'Grupo 2
                txtRfcBcoEmi.Enabled = True
                txtNomBcoEmi.Enabled = True
                txtCtaBcoEmi.Enabled = True
                txtRfcBcoRec.Enabled = True
                txtNomBcoRec.Enabled = True
                txtCtaBcoRec.Enabled = True


                'Grupo 3
                Try
                    ' The chain-type combo is enabled only for a positive amount. A blank or
                    ' non-numeric amount makes CDec throw, and the Catch disables the combo:
                    ' "150.00" enables it, while "" or "0" leaves it off.
                    If CDec(txtImp.Text) > CDec(0) Then
                        cmbTipCadPag.Enabled = True
                    Else
                        cmbTipCadPag.Enabled = False
                    End If
                Catch ex As Exception
                    cmbTipCadPag.Enabled = False
                End Try
                txtCerPag.Enabled = False
                txtCadPag.Enabled = False
                txtSelPag.Enabled = False

                'Grupo 2
                txtRfcBcoEmi.Text = mRfcBcoEmi
                txtNomBcoEmi.Text = mNomBcoEmi
                txtCtaBcoEmi.Text = mCtaBcoEmi
                txtRfcBcoRec.Text = mRfcBcoRec
                txtNomBcoRec.Text = mNomBcoRec
                txtCtaBcoRec.Text = mCtaBcoRec
            Case "05"
                Verificar_Tca()
                'Grupo 1
                txtImp.Enabled = True
                txtNumOpe.Enabled = True
                txtCon.Enabled = True

                'Grupo 2
                txtRfcBcoEmi.Enabled = True
                ' With code 05 both bank names are disabled and cleared, but the RFCs and accounts
                ' keep their stored values.
                txtNomBcoEmi.Enabled = False
                txtCtaBcoEmi.Enabled = True
                txtRfcBcoRec.Enabled = True
                txtNomBcoRec.Enabled = False
                txtCtaBcoRec.Enabled = True

                'Grupo 3
                cmbTipCadPag.Enabled = False
                txtCerPag.Enabled = False
                txtCadPag.Enabled = False
                txtSelPag.Enabled = False

                'Grupo 2
                txtRfcBcoEmi.Text = mRfcBcoEmi
                txtNomBcoEmi.Text = ""
                txtCtaBcoEmi.Text = mCtaBcoEmi
                txtRfcBcoRec.Text = mRfcBcoRec
                txtNomBcoRec.Text = ""
                txtCtaBcoRec.Text = mCtaBcoRec
            Case "06"
                Verificar_Tca()
                'Grupo 1
                txtImp.Enabled = True
                txtNumOpe.Enabled = True
                txtCon.Enabled = True

                'Grupo 2
                txtRfcBcoEmi.Enabled = True
                ' With code 06 only the emitter RFC and account remain usable; every receiver
                ' field is disabled and blanked.
                txtNomBcoEmi.Enabled = False
                txtCtaBcoEmi.Enabled = True
                txtRfcBcoRec.Enabled = False
                txtNomBcoRec.Enabled = False
                txtCtaBcoRec.Enabled = False

                'Grupo 3
                cmbTipCadPag.Enabled = False
                txtCerPag.Enabled = False
                txtCadPag.Enabled = False
                txtSelPag.Enabled = False

                'Grupo 2
                txtRfcBcoEmi.Text = mRfcBcoEmi
                txtNomBcoEmi.Text = ""
                txtCtaBcoEmi.Text = mCtaBcoEmi
                txtRfcBcoRec.Text = ""
                txtNomBcoRec.Text = ""
                txtCtaBcoRec.Text = ""
        End Select
    End Sub

    Private Sub cmbTipCadPag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipCadPag.SelectedIndexChanged
        ' Index 0 turns off the certificate, chain and seal fields. Index 1 turns them on and
        ' opens the lookup. Any other index changes nothing.
        Select Case cmbTipCadPag.SelectedIndex
            Case 0
                'No es cadena de pagos
                txtCerPag.Enabled = False
                txtCadPag.Enabled = False
                txtSelPag.Enabled = False
            Case 1
                txtCerPag.Enabled = True
                txtCadPag.Enabled = True
                txtSelPag.Enabled = True

                Dim frmSpei As New frmRfc_ConsultarSpei
                frmSpei.ShowDialog()
                ' The dialog is disposed right after it closes; its choice is then read from the
                ' variables it leaves set, not from the form object.
                frmSpei.Dispose()

                ' The lookup results are copied only when the lookup was not cancelled and the
                ' picked emitter RFC matches the customer RFC.
                If mBolSalir = False Then
                    If mstrRfcEmi <> mCliRfc Then
                        Beep()
                        MessageBox.Show("El Rfc " & mCliRfc & " es diferente al seleccionado " & mstrRfcEmi, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' Exit Sub here leaves txtFac untouched and does not move focus, so the
                        ' mismatched data is never copied in.
                        Exit Sub
                    End If
                    'Graba datos originales
                    dtpFecPag.Value = mdatFecSpei
                    txtNumOpe.Text = mstrSpei
                    txtRfcBcoEmi.Text = mstrRfcEmi
                    txtNomBcoEmi.Text = mstrBcoEmi
                    txtCtaBcoEmi.Text = mstrCtaEmi
                    txtRfcBcoRec.Text = mstrRfcRec
                    txtNomBcoRec.Text = mstrBcoRec
                    txtCtaBcoRec.Text = mstrCtaRec
                    txtCon.Text = mstrCon
                    txtCerPag.Text = mstrCerPag
                    txtCadPag.Text = mstrCadPag
                    txtSelPag.Text = mstrSelPag
                    txtImp.Text = mstrImp
                    ' decImp holds the amount as a number and falls back to 0 when the amount from
                    ' the lookup does not parse.
                    Try
                        decImp = CDec(txtImp.Text)
                    Catch ex As Exception
                        decImp = CDec(0)
                    End Try
                End If
                ' This runs even when the lookup was cancelled, because it sits outside the
                ' mBolSalir check.
                txtFac.Enabled = True
                txtFac.Focus()
        End Select
    End Sub

    Private Sub cmbMon_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMon.SelectedIndexChanged
        Verificar_Tca()
    End Sub

    Private Sub Verificar_Tca()
        ' Index 0 fixes the rate at "1" and locks the field. Index 1 clears it for the user to
        ' type a rate. Other indexes leave it unchanged.
        Select Case cmbMon.SelectedIndex
            Case 0
                txtTca.Enabled = False
                txtTca.Text = "1"
                txtNumOpe.Focus()
            Case 1
                txtTca.Enabled = True
                txtTca.Text = ""
                txtTca.Focus()
        End Select
    End Sub

    Private Sub Revisar_Tca()
        Try
            ' A rate that is zero or that does not parse becomes "1": "" and "0.00" both end up
            ' "1", while "17.5" stays as typed.
            If CDec(txtTca.Text) = CDec(0) Then txtTca.Text = "1"
        Catch ex As Exception
            txtTca.Text = "1"
        End Try
    End Sub

    Private Function PreparaStr(ByVal strValor As String) As String
        ' Blank or whitespace-only text returns the bare word NULL with no quotes, so the column
        ' gets a SQL null rather than an empty string.
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        ' Apostrophes are doubled before the trim and the wrapping quotes, so " ab'c " becomes
        ' 'ab''c'.
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    Private Sub ConsultarClientesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarClientesToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        'Abre el catalogo de clientes
        Dim frmCon As New frmRfc_CatalogoClientes
        frmCon.ShowDialog()
        frmCon.Dispose()
        'Resultado
        If modClaveCli = "" Then
            txtCli.Focus()
        Else
            txtCli.Text = modClaveCli
            mCliCve = txtCli.Text.Trim
            dtpFecPag.Focus()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        ' Receivables mode is on only when character 70 and character 75 of mVecRfc are both "1";
        ' in every other case both flags are set to False.
        If Mid(mVecRfc, 70, 1) = "1" Then
            If Mid(mVecRfc, 75, 1) = "1" Then
                bolRepCxc = True
                mBolRecEleCxc = True
            Else
                bolRepCxc = False
                mBolRecEleCxc = False
            End If
        Else
            bolRepCxc = False
            mBolRecEleCxc = False
        End If

        'Declara el tipo de proceso
        mRecEle = 1
        'Abre el detalle de facturas
        Dim frmCon As New frmRfc_FacturasDetalle
        ' mRecEle is set to 1 just before this dialog opens, so the dialog is shown with process
        ' type 1.
        frmCon.ShowDialog()
        frmCon.Dispose()
        'Resultado
        If modStrFactura = "" Then

            ' An empty modStrFactura together with receivables mode means several rows were
            ' chosen. Each row's first column goes into txtFac, then Proceso_Factura and Proc_Pago
            ' run for it, so txtFac ends holding the last row's value.
            If mBolRecEleCxc Then
                'En este sub se almacena el o los folios seleccionados
                Exhibir_grid()
                'Proceso de impresion pago
                For Each dr As DataRow In FilasSeleccionadas
                    txtFac.Text = dr(0).ToString
                    Proceso_Factura()
                    Proc_Pago()
                Next
            End If
            txtFac.Focus()
        Else
            ' With a single invoice only Proceso_Factura runs; the payment step is left to the
            ' user, which is why focus moves to txtPago.
            txtFac.Text = modStrFactura
            Proceso_Factura()
            txtPago.Focus()
        End If
        ' The flag is reset so that later actions on the form do not run in receivables mode.
        If mBolRecEleCxc Then mBolRecEleCxc = False

        Cursor.Current = Cursors.Default
    End Sub

End Class
