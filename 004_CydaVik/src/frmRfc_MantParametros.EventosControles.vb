Imports System.Data.SqlClient
Imports ControlTextBoxDecimal.ControlTextBoxDecimal
Imports ZipForge

Partial Public Class frmRfc_MantParametros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks first, and only when the first PAC in cmbPac is selected does it fill the PAC user and
    ''' password fields with the demo account and tick chkDemo; every other PAC leaves the fields
    ''' untouched.
    ''' </summary>
    Private Sub btnDemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDemo.Click
        Beep()
        Respuesta = MessageBox.Show("El sistema asignará el usuario y contraseña de demo." & _
                          Chr(13) + "Sustituirá su datos, y se conectará al servidor de pruebas." & _
                          Chr(13) + "Confirmar...", "Confirmar!", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' MessageBox returns DialogResult, and DialogResult.Yes and MsgBoxResult.Yes share the
        ' value 6, so this comparison matches a Yes click.
        If Respuesta = MsgBoxResult.Yes Then
            ' Index 0 falls through to the assignments below, while indexes 1, 2 and any other
            ' value, including -1 for no selection, leave without changes.
            Select Case cmbPac.SelectedIndex
                Case 0
                Case 1
                    Exit Sub
                Case 2
                    Exit Sub
                Case Else
                    Exit Sub
            End Select

            txtUsuPac.Text = "testing@solucionfactible.com"
            txtPswPac.Text = "<PAC_DEMO_PASSWORD>"
            chkDemo.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' The catalog is shown modally and disposed as soon as it closes; the chosen table is then
    ''' read back from the shared mTabIva.
    ''' </summary>
    Private Sub ConsultarTablasDeIvaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConsultarTablasDeIvaToolStripMenuItem.Click
        Dim FrmIvas As New frmRfc_CatalogoIvas
        FrmIvas.ShowDialog()
        FrmIvas.Dispose()
        ' An empty mTabIva means nothing was picked, so focus goes back to the field; otherwise
        ' the key is copied in, which raises TextChanged and can start the lookup.
        If mTabIva = "" Then
            txtTabIva.Focus()
        Else
            txtTabIva.Text = mTabIva
        End If
    End Sub

    ''' <summary>
    ''' Down or Enter runs the lookup at any length, so an empty field gets the "must assign" error
    ''' from Valida_Iva.
    ''' </summary>
    Private Sub txtTabIva_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTabIva.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Proceso_Iva()
        End If
    End Sub

    ''' <summary>
    ''' Enter, Tab and Escape are swallowed; digits and other control keys such as Backspace pass;
    ''' any other character is blocked, so the field only holds digits.
    ''' </summary>
    Private Sub txtTabIva_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTabIva.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                'Este e.keychar no hace nada
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The lookup starts by itself once the text reaches MaxLength, so a full key needs no Enter.
    ''' </summary>
    Private Sub txtTabIva_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTabIva.TextChanged
        If Len(txtTabIva.Text) = txtTabIva.MaxLength Then
            Proceso_Iva()
        End If
    End Sub

    ''' <summary>
    ''' Validates, opens the connection, lets Leer_Iva look up sCve, then closes, and sets or clears
    ''' the error icon from bolExiste.
    ''' </summary>
    Private Sub Proceso_Iva()
        If Not Valida_Iva() Then Exit Sub

        ' sCve carries the typed key to Leer_Iva.
        sCve = txtTabIva.Text

        ' The same connection field is reused on every lookup, so its string is set again before
        ' each Open and it is closed and disposed right after.
        cnnBDRFCIva.ConnectionString = modstrcnnBDRFC
        cnnBDRFCIva.Open()
        Leer_Iva()
        cnnBDRFCIva.Close()
        cnnBDRFCIva.Dispose()
        ' bolExiste is shared with the client lookups, so it must be read here, straight after
        ' Leer_Iva and before another lookup overwrites it.
        If Not bolExiste Then
            Beep()
            ErrorProv.SetError(txtTabIva, "No existe la tabla de iva")
            Exit Sub
        End If

        ErrorProv.SetError(txtTabIva, "")
    End Sub

    ''' <summary>
    ''' Returns False and shows an error only for empty text; any non-empty text passes and is
    ''' checked against the database afterwards.
    ''' </summary>
    Private Function Valida_Iva() As Boolean
        If txtTabIva.Text = "" Then
            Beep()
            ErrorProv.SetError(txtTabIva, "Debe asignar una tabla de iva")
            Return False
        Else
            ErrorProv.SetError(txtTabIva, "")
            Return True
        End If
    End Function

    ''' <summary>
    ''' Ticking CBB clears the CFDI, electronic invoice and demo boxes; unticking it changes nothing
    ''' else.
    ''' </summary>
    Private Sub chkCBB_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCBB.CheckedChanged
        If chkCBB.Checked = True Then
            chkCfdi.Checked = False
            chkFacEle.Checked = False
            chkDemo.Checked = False

        End If
    End Sub

    ''' <summary>
    ''' Together with chkCBB_CheckedChanged this keeps CBB and electronic invoice from both being
    ''' ticked; clearing the other box raises its handler, but it finds the box unticked and stops.
    ''' </summary>
    Private Sub chkFacEle_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkFacEle.CheckedChanged
        If chkFacEle.Checked Then
            chkCBB.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Folio and reference are toggled together; both start disabled when the parameters load, so
    ''' the first click enables them.
    ''' </summary>
    Private Sub PictureBox2_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox2.Click
        If Not ctxtFolio.Enabled Then

            ctxtFolio.Enabled = True
            ctxtReferencia.Enabled = True

        Else

            ctxtFolio.Enabled = False
            ctxtReferencia.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Reformats to four decimals, e.g. "17.5" becomes 17.5000; text that is not a number becomes
    ''' 1.0000, not zero.
    ''' </summary>
    Private Sub txtTca_LostFocus(sender As Object, e As System.EventArgs) Handles txtTca.LostFocus
        Try
            txtTca.Text = Format(CDec(txtTca.Text), "###0.0000")
        Catch ex As Exception
            txtTca.Text = Format(1, "###0.0000")
        End Try
    End Sub

    ''' <summary>
    ''' While chkDlls is ticked the credit note option is cleared and locked; unticking only unlocks
    ''' it and leaves it unticked.
    ''' </summary>
    Private Sub chkDlls_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDlls.CheckedChanged
        If chkDlls.Checked Then
            chkNotCred.Checked = False
            chkNotCred.Enabled = False
        Else
            chkNotCred.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter or Down left-pads the number with zeros to five digits, e.g. "42" becomes "00042"; an
    ''' empty field keeps focus.
    ''' </summary>
    Private Sub txtEmisor_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmisor.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtEmisor.Text) = 0 Then
                txtEmisor.Focus()
            Else
                ' Changing Text raises TextChanged, so if five is the MaxLength the padding also
                ' starts the client lookup; a value longer than five makes StrDup throw.
                txtEmisor.Text = StrDup(5 - Len(txtEmisor.Text), "0") & txtEmisor.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as txtTabIva: digits and editing keys only, with Enter, Tab and Escape
    ''' swallowed.
    ''' </summary>
    Private Sub txtEmisor_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmisor.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                'Este e.keychar no hace nada
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both emitter fields share strEmisor, strNomEmisor and bolExiste through Leer_Rfc, so each
    ''' handler copies the results out right after its own lookup.
    ''' </summary>
    Private Sub txtEmisor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmisor.TextChanged
        If Len(txtEmisor.Text) = txtEmisor.MaxLength Then

            strEmisor = txtEmisor.Text

            ' The name label is filled whatever the result, so it shows what Leer_Rfc left in
            ' strNomEmisor even when the client is not found.
            Leer_Rfc()
            lblNombreEmisor.Text = strNomEmisor
            If bolExiste Then
                ErrorProv.SetError(txtEmisor, "")
                txtEmisor2.Focus()
            Else
                ' On a missing client the error icon stays and focus returns here; a found client
                ' moves focus on to the second emitter field.
                If Not txtEmisor.Text = "" Then
                    Beep()
                    ErrorProv.SetError(txtEmisor, "No existe el cliente")
                    txtEmisor.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks the first emitter from the client catalog; the dialog is disposed before the shared
    ''' module values are read.
    ''' </summary>
    Private Sub ConsultarClientesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConsultarClientesToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim FrmCliente As New frmRfc_CatalogoClientes
        FrmCliente.ShowDialog()
        FrmCliente.Dispose()
        ' The emptiness of modClaveRfc decides whether a client was picked, but the value copied
        ' into the field is modClaveCli.
        If modClaveRfc = "" Then
            txtEmisor.Focus()
        Else
            txtEmisor.Text = modClaveCli
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same padding to five digits as txtEmisor_KeyDown, for the second emitter.
    ''' </summary>
    Private Sub txtEmisor2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmisor2.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtEmisor2.Text) = 0 Then
                txtEmisor2.Focus()
            Else
                txtEmisor2.Text = StrDup(5 - Len(txtEmisor2.Text), "0") & txtEmisor2.Text
            End If
        End If
    End Sub

    Private Sub txtEmisor2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmisor2.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                'Este e.keychar no hace nada
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as txtEmisor_TextChanged, but on success focus stays in this field, and on
    ''' failure it is not moved.
    ''' </summary>
    Private Sub txtEmisor2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmisor2.TextChanged
        If Len(txtEmisor2.Text) = txtEmisor2.MaxLength Then

            strEmisor = txtEmisor2.Text

            Leer_Rfc()
            lblNOmbreEmisor2.Text = strNomEmisor
            If bolExiste Then
                ErrorProv.SetError(txtEmisor2, "")
                txtEmisor2.Focus()
            Else
                If Not txtEmisor2.Text = "" Then
                    Beep()
                    ErrorProv.SetError(txtEmisor2, "No existe el cliente")
                End If
            End If
        End If
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim FrmCliente As New frmRfc_CatalogoClientes
        FrmCliente.ShowDialog()
        FrmCliente.Dispose()
        If modClaveRfc = "" Then
            txtEmisor2.Focus()
        Else
            txtEmisor2.Text = modClaveCli
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The Mid$ statement replaces character 24 of mVecRfc in place (1-based), so mVecRfc must
    ''' already be at least 24 characters long or the assignment throws.
    ''' </summary>
    Private Sub chkImpCFDNota_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkImpCFDNota.CheckedChanged
        If chkImpCFDNota.Checked Then
            Mid$(mVecRfc, 24, 1) = "1"
        Else
            Mid$(mVecRfc, 24, 1) = "0"
        End If

    End Sub

    ''' <summary>
    ''' Same in-place flag as the CFD note option, but at position 40 of mVecRfc, for the kiosk.
    ''' </summary>
    Private Sub chkImpCFDNotaKio_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkImpCFDNotaKio.CheckedChanged
        If chkImpCFDNotaKio.Checked Then
            Mid$(mVecRfc, 40, 1) = "1"
        Else
            Mid$(mVecRfc, 40, 1) = "0"
        End If

    End Sub

    ''' <summary>
    ''' Ticking chkHabPer locks the days field; unticking unlocks it without changing its value.
    ''' </summary>
    Private Sub chkHabPer_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkHabPer.CheckedChanged
        Select Case chkHabPer.Checked
            Case False
                nudDias.Enabled = True
            Case True
                nudDias.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Together with chkTabPlu_CheckedChanged this lets at most one of the two options be ticked.
    ''' </summary>
    Private Sub chkSolTot_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSolTot.CheckedChanged
        If chkSolTot.Checked Then
            chkTabPlu.Checked = False
        End If
    End Sub

    Private Sub chkTabPlu_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkTabPlu.CheckedChanged
        If chkTabPlu.Checked Then
            chkSolTot.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Writes the global invoice checkbox into position 49 of mVecRfc, then reads that position
    ''' back, so the events menu is enabled exactly when the box is ticked. CargarParametros also
    ''' calls it to set the menu at load.
    ''' </summary>
    Private Sub Exhibe_Eve()

        Select Case chkFacGlo.Checked
            Case False
                Mid$(mVecRfc, 49, 1) = "0"
            Case True
                Mid$(mVecRfc, 49, 1) = "1"
        End Select
        Select Case Mid$(mVecRfc, 49, 1)
            Case "1"
                AltaDeeventosToolStripMenuItem.Enabled = True
            Case Else
                AltaDeeventosToolStripMenuItem.Enabled = False
        End Select
    End Sub

    Private Sub chkFacGlo_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkFacGlo.CheckedChanged
        Exhibe_Eve()

    End Sub

    ''' <summary>
    ''' After the SAT bank catalog closes, mBco is set to 1 and the chosen key in mCveBcoSat is
    ''' copied in; an empty key sends focus back to the key field.
    ''' </summary>
    Private Sub cmsBancosSat_Click(sender As System.Object, e As System.EventArgs) Handles cmsBancosSat.Click
        Try
            Dim FrmCliente As New frmRfc_ConsultaBcoSat
            FrmCliente.ShowDialog()
            FrmCliente.Dispose()
            mBco = 1

            If mCveBcoSat = "" Then
                txtCveSat.Focus()
                Exit Sub
            Else
                txtCveSat.Text = mCveBcoSat
                txtCta.Focus()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Once the key reaches MaxLength the bank is looked up; a missing bank keeps focus here with
    ''' an error, a found one moves on to the account field.
    ''' </summary>
    Private Sub txtCveSat_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCveSat.TextChanged
        If Len(txtCveSat.Text) = txtCveSat.MaxLength Then
            Leer_BancoSat()
            If Not bolExisteBanSat Then
                Beep()
                ErrorProv.SetError(txtCveSat, "No existe el banco SAT")
                txtCveSat.Focus()
            Else
                ErrorProv.SetError(txtCveSat, "")
                txtCta.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the bank name, RFC and found flag first, so a failed or empty query leaves them empty
    ''' and False.
    ''' </summary>
    Private Sub Leer_BancoSat()
        Try
            mRfcBcoRec = ""
            mNomBcoRec = ""
            bolExisteBanSat = False
            ' The string is set before each Open because the same connection field is opened again
            ' on every lookup and disposed in Finally.
            cnnBDRfcSat.ConnectionString = modstrcnnBDRFC
            cnnBDRfcSat.Open()

            ' Only the reader from cmdBanSat is executed; the adapter's SelectCommand is built but
            ' not run here.
            strBanSat = "SELECT * FROM RfcSatBan WHERE RfcSatBan_Cve = " & PreparaStr(txtCveSat.Text)
            cmdBanSat = New SqlCommand(strBanSat, cnnBDRfcSat)

            dapBanSat.SelectCommand = New SqlCommand(strBanSat, cnnBDRfcSat)
            darBanSat = cmdBanSat.ExecuteReader()

            If darBanSat.HasRows Then
                ' Only the first matching row is read.
                If darBanSat.Read Then
                    Try
                        ' Column 1 holds the bank name and column 3 its RFC; a NULL or non-string
                        ' value makes GetString throw, and the Catch turns it into an empty
                        ' string.
                        mNomBcoRec = darBanSat.GetString(1).Trim
                    Catch Mex As Exception
                        mNomBcoRec = ""
                    End Try
                    lblCveSat.Text = mNomBcoRec
                    Try
                        mRfcBcoRec = darBanSat.GetString(3).Trim
                    Catch mdex As Exception
                        mRfcBcoRec = ""
                    End Try
                    bolExisteBanSat = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())

        Finally
            ' Finally runs on success, on error and on an early exit, so the reader and connection
            ' are closed in every case.
            cmdBanSat.Dispose()
            dapBanSat.Dispose()
            If darBanSat IsNot Nothing Then darBanSat.Close()
            cnnBDRfcSat.Close()
            cnnBDRfcSat.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Asks for an access key before deleting payment receipts from earlier years; a wrong key
    ''' stops before any data is touched.
    ''' </summary>
    Private Sub PicLogo_Click(sender As System.Object, e As System.EventArgs)
        Beep()
        strPsw = InputBox("Para uso exclusivo de Nubeva...", "Clave de acceso...", "")
        ' The key entered must match a value computed from today's date, so it changes every day.
        If strPsw <> (Now.Year + Now.Month + Now.Day + 1991).ToString Then
            Beep()
            MessageBox.Show("Contraseña inválida", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Button2 is the default, so pressing Enter answers No and nothing is deleted; the closing
        ' message is shown either way.
        Respuesta = MessageBox.Show("ESTE PROCESO:" & _
                                        Chr(13) & "Borra todos recibos de años anteriores." & _
                                        Chr(13) & Chr(13) & "Confirmar...", "Auditar facturas...", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        If Respuesta = MsgBoxResult.Yes Then
            Borrar_TablaRecibos()
        End If
        Beep()
        MessageBox.Show("Fin de proceso...", "Borrar recibos...", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Builds the DELETE statement and hands it to Actualiza_DatosRfc through strDatos; the
    ''' adapter's DeleteCommand is only assigned, not executed.
    ''' </summary>
    Private Sub Borrar_TablaRecibos()
        PBar1.PerformStep()
        Try
            ' Removes every RfcDocPag row whose date falls in a year before modAno, the working
            ' year also shown on the form.
            strFacturas = "DELETE FROM RfcDocPag WHERE YEAR(RfcDocPag_Fec) < " & PreparaStr(modAno)
            dapFacturas.DeleteCommand = New SqlCommand(strFacturas, cnnBDRFC)

            strDatos = strFacturas
            ' strDatos is the only input Actualiza_DatosRfc reads, so it must be set just before
            ' this call.
            Actualiza_DatosRfc()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapFacturas.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs whatever statement is in strDatos once, on a connection opened just for it, and reports
    ''' a failure in a message box rather than raising.
    ''' </summary>
    Private Sub Actualiza_DatosRfc()

        Try
            ' The connection string is set again before each Open because Finally disposes this
            ' same connection at the end of every call.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()

        End Try


    End Sub

    ''' <summary>
    ''' Keeps the kiosk selector and the PDV sales database option in step with chkPdv.
    ''' </summary>
    Private Sub chkPdv_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkPdv.CheckedChanged
        Verificar_ChkPdv()
    End Sub

    ''' <summary>
    ''' Unticked PDV hides the kiosk label and list and disables the sales database option; ticked
    ''' shows them and enables it. CargarParametros calls this and may then disable the option again
    ''' when rad1 is selected.
    ''' </summary>
    Private Sub Verificar_ChkPdv()
        Select Case chkPdv.Checked
            Case False
                Label43.Visible = False
                cmbKiosco.Visible = False
                ChkPdvUseBdPdvVentas.Enabled = False

            Case True
                Label43.Visible = True
                cmbKiosco.Visible = True
                ChkPdvUseBdPdvVentas.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' When tax is included, the tax recalculation box is cleared and locked; otherwise it is only
    ''' unlocked.
    ''' </summary>
    Private Sub chkIvaIncl_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkIvaIncl.CheckedChanged
        Select Case chkIvaIncl.Checked
            Case False
                chkRecIva.Enabled = True
            Case True
                chkRecIva.Checked = False
                chkRecIva.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Moves client number txtCli1 to txtCli2: both must be given and differ, and the source must
    ''' exist. A missing target renames the client; a target with the same RFC takes the invoices
    ''' and the source is deleted; a different RFC is refused.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        If txtCli1.Text = "" Then
            Beep()
            MessageBox.Show("Asignar número al emisor.", "No autorizado.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If txtCli2.Text = "" Then
            Beep()
            MessageBox.Show("Asignar número al receptor.", "No autorizado.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Compared as text, so "5" and "05" count as different numbers here.
        If txtCli1.Text = txtCli2.Text Then
            Beep()
            MessageBox.Show("Es el mismo número.", "No autorizado.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Leer_Cli returns its results in the shared strRfc and bolExiste, so each call's values
        ' are copied out before the next call overwrites them.
        strCli = txtCli1.Text
        Leer_Cli()
        strRfc1 = strRfc
        bolExi1 = bolExiste
        If bolExiste Then
            strCli = txtCli2.Text
            Leer_Cli()
            bolExi2 = bolExiste
            strRfc2 = strRfc
        Else
            Beep()
            MessageBox.Show("El cliente " & txtCli1.Text & " emisor, no existe.", "No autorizado.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Only the target's existence and RFC decide which confirmation is asked; every refusal
        ' leaves with Exit Sub before Respuesta is tested.
        Select Case bolExi2
            Case False
                Respuesta = MessageBox.Show("Desea cambiar el número de cliente" & Chr(13) & _
                                        txtCli1.Text & " a " & txtCli2.Text & Chr(13) & _
                                        "También modifica las facturas. " & Chr(13) & Chr(13) & "Confirmar...", "Cambiar clave...", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            Case True
                ' RFCs are compared as trimmed text exactly, so a case difference counts as a
                ' different RFC.
                If strRfc1 = strRfc2 Then
                    Respuesta = MessageBox.Show("Desea Agregar facturas " & Chr(13) & "De " & txtCli1.Text & " a " & txtCli2.Text & _
                                        Chr(13) & "Borra cliente " & txtCli1.Text & Chr(13) & Chr(13) & "Confirmar...", "Agregar facturas...", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                Else
                    Beep()
                    MessageBox.Show("Tienen diferente RFC.", "No autorizado.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
        End Select

        ' Each statement runs through Actualiza_datos via strDatos; the UpdateCommand assigned on
        ' dapClientes is not executed here.
        If Respuesta = MsgBoxResult.Yes Then
            ' Same RFC on an existing target: the source client row is deleted, so the target
            ' keeps its own record.
            If bolExi2 And (strRfc1 = strRfc2) Then
                Try
                    strClientes = "DELETE RfcClientes  WHERE RfcClientes_Cli = " & PreparaStr(txtCli1.Text)
                    dapClientes.UpdateCommand = New SqlCommand(strClientes, cnnBDRFC)

                    strDatos = strClientes
                    Actualiza_datos()
                    Beep()

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString(), "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    dapClientes.Dispose()
                End Try

            Else
                ' Target does not exist: the client row is renamed to the new number.
                Try
                    strClientes = "UPDATE RfcClientes SET RfcClientes_Cli = " & PreparaStr(txtCli2.Text) & " WHERE RfcClientes_Cli = " & PreparaStr(txtCli1.Text)
                    dapClientes.UpdateCommand = New SqlCommand(strClientes, cnnBDRFC)

                    strDatos = strClientes
                    Actualiza_datos()
                    Beep()

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString(), "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    dapClientes.Dispose()
                End Try
            End If

            ' In both cases every invoice of the source number is moved to the target number.
            Try
                strClientes = "UPDATE RfcFacturas SET RfcFacturas_Cli = " & PreparaStr(txtCli2.Text) & " WHERE RfcFacturas_Cli = " & PreparaStr(txtCli1.Text)
                dapClientes.UpdateCommand = New SqlCommand(strClientes, cnnBDRFC)

                strDatos = strClientes
                Actualiza_datos()
                Beep()

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString(), "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapClientes.Dispose()
            End Try


            ' The change is logged with type "M" and a text naming both numbers, through
            ' Registra_seguridad.
            strTipo = "M"
            strActividad = "Se modifica número de cliente de " & txtCli1.Text & " a " & txtCli2.Text
            Registra_seguridad()
        End If

        ' Both fields are cleared whether the user confirmed or not.
        txtCli1.Text = ""
        txtCli2.Text = ""
        Beep()
        txtCli1.Focus()
    End Sub

    ''' <summary>
    ''' Looks up one client by strCli and returns its RFC in strRfc and whether it exists in
    ''' bolExiste; both are reset first so a failed or empty lookup gives "" and False.
    ''' </summary>
    Private Sub Leer_Cli()
        bolExiste = False
        strRfc = ""

        Try
            bolExiste = False
            cnnBDRFCclientes.ConnectionString = modstrcnnBDRFC
            cnnBDRFCclientes.Open()

            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = " & PreparaStr(strCli)
            cmdClientes = New SqlCommand(strClientes, cnnBDRFCclientes)

            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFCclientes)
            darClientes = cmdClientes.ExecuteReader()

            ' Column 1 is taken as the RFC; a NULL there gives an empty RFC but the client still
            ' counts as found.
            If darClientes.HasRows Then
                If darClientes.Read Then
                    Try
                        strRfc = darClientes.GetString(1).Trim
                    Catch Mex As Exception
                        strRfc = ""
                    End Try
                    bolExiste = True
                End If
                ' Exit Sub inside Try still runs Finally, so the reader and connection close on
                ' this path too.
                Exit Sub
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRFCclientes.Close()
            cnnBDRFCclientes.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Only hides GroupBox17.
    ''' </summary>
    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        GroupBox17.Visible = False
    End Sub

    Private Sub ChkActAgeCxc_CheckedChanged(sender As Object, e As EventArgs) Handles ChkActAgeCxc.CheckedChanged
    End Sub

    ''' <summary>
    ''' The update button is shown when either the aging or the due date option is ticked, and
    ''' hidden only when both are clear.
    ''' </summary>
    Public Sub BtnActAgeCxcVisible()
        If ChkActAgeCxc.Checked = True Or ChkActFecVencCxC.Checked = True Then
            BtnActAgeCxc.Visible = True
        Else
            BtnActAgeCxc.Visible = False
        End If
    End Sub
End Class
