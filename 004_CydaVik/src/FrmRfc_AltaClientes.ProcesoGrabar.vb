' Runs the client-registration form: loading hides the weekly-billing controls, clears shared
' module state and locks the data fields until a client key is typed. When txtCli reaches its full
' length, Proceso_claveCliente runs and sets bolExisteRegistro, and Proceso_grabar later uses that
' flag to build either UPDATE or INSERT SQL text. That text goes through strDatos to
' Actualiza_datos, and then an audit line is written through Registra_seguridad. The catalog
' dialogs return their choice through module variables such as modClaveCli, modClaveCiudad and
' modClaveIva, where an empty value means nothing was picked. Existe_Cli and Asignar_Cli share
' cnnBDRfcCli, and Existe_Cli expects that connection to be open and strClave to be set before it
' is called.
Partial Public Class FrmRfc_AltaClientes
    Inherits System.Windows.Forms.Form

    Private Sub FrmRfc_AltaClientes_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        CmbDayOfWeek.Visible = False
        TxbDiasF.Visible = False
        LblDiasF.Visible = False
        LblDayofWeek.Visible = False
        cmbFrecuencia.Visible = False
        lblFrecuencia.Visible = False
        lblFreqText.Visible = False
        BtnResetFac.Visible = False

        ' Clears the catalog return keys so that the first dialog's empty-result test starts from
        ' a known state.
        modClaveRfc = "" : modClaveCiudad = "" : modClaveIva = ""
        ' strGrupo must start with three characters because Proceso_grabar overwrites positions 1
        ' and 2 with Mid statements, and those only replace characters that already exist.
        strGrupo = "000" : strTipo = " " : Msg_Error() : Carga_Combo() : Inicializar_camposTxt() : ActivarInactivar_controles(False)
        ' On an AMD64 process the 32-bit Program Files folder is used; otherwise the default one
        ' is used. The result is kept in strPF.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        Tool_tips()

        ' Reads city "000" and keeps the resulting strCiu in strCiu000 for later comparison by
        ' other code.
        strCiudadX = "000" : Leer_Ciudad() : strCiu000 = strCiu
        txtCli.Enabled = True

        Dim objResizeForm As New claseResizeForm

        objResizeForm.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()

        Dim obj As New claseLogoSierra
        obj.clase_ExhibeLogo()
        ' A missing logo or icon is ignored so the form still opens.
        Try
            PicLogo.Image = obj.clase_picLogo1c
        Catch ex As Exception
        End Try

        Try
            Me.Icon = obj.clase_icon
        Catch ex As Exception
        End Try

        txtCli.Focus()
    End Sub

    Private Sub mnuConCli_Click(sender As System.Object, e As System.EventArgs) Handles mnuConCli.Click
        Cursor.Current = Cursors.WaitCursor
        Proceso_consultarClientes()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuAsiNumCli_Click(sender As System.Object, e As System.EventArgs) Handles mnuAsiNumCli.Click
        Asignar_Cli()
    End Sub

    ''' <summary>
    ''' Finds the lowest unused five-digit client key by testing 00001 up to 99999, one query per
    ''' key, on a connection opened here. The first free key is written to txtCli, then the method
    ''' closes the connection and returns. If every key is taken, it shows a message and closes the
    ''' connection.
    ''' </summary>
    Private Sub Asignar_Cli()
        cnnBDRfcCli.ConnectionString = modstrcnnBDRFC : cnnBDRfcCli.Open()
        For intI = 1 To 99999
            ' Left-pads the counter with zeros to five characters; for example 42 becomes "000" &
            ' "42" = "00042".
            strClave = StrDup(5 - Len(intI.ToString.Trim), "0") & intI.ToString.Trim
            Existe_Cli()
            ' Setting txtCli.Text fires txtCli_TextChanged, which loads the record once the text
            ' length equals MaxLength.
            If bolExisteCli = False Then txtCli.Text = strClave : txtCli.Focus() : cnnBDRfcCli.Close() : cnnBDRfcCli.Dispose() : Exit Sub
        Next
        MessageBox.Show("No hay espacio disponible", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        txtCli.Focus()
        cnnBDRfcCli.Close()
        cnnBDRfcCli.Dispose()
    End Sub

    Private Sub mncCiu_Click(sender As System.Object, e As System.EventArgs) Handles mncCiu.Click
        Cursor.Current = Cursors.WaitCursor
        Proceso_consultarCiudades()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mncAltaCiudades_Click(sender As System.Object, e As System.EventArgs) Handles mncAltaCiudades.Click
        Cursor.Current = Cursors.WaitCursor
        Dim objCiudades As New FrmRfc_AltaCiudades
        objCiudades.ShowDialog()
        objCiudades.Dispose()
        Cursor.Current = Cursors.Default
        ctxtClaveCiudad.Focus()
    End Sub


    Private Sub mncIva_Click(sender As System.Object, e As System.EventArgs) Handles mncIva.Click
        Cursor.Current = Cursors.WaitCursor
        proceso_consultarIvas()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mncIvas_Click(sender As System.Object, e As System.EventArgs) Handles mncIvas.Click
        Cursor.Current = Cursors.WaitCursor
        Dim objIva As New FrmRfc_AltaIvas
        objIva.ShowDialog()
        objIva.Dispose()
        Cursor.Current = Cursors.Default
        ctxtClaveCiudad.Focus()
    End Sub

    Private Sub txtCli_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCli.TextChanged
        ' Acts only when the key is complete, so partial typing never triggers a lookup. Disabling
        ' txtCli then fixes the key for the rest of the edit.
        If Len(txtCli.Text) = txtCli.MaxLength Then
            Proceso_claveCliente()
            txtCli.Enabled = False
            ' For a new client, the IVA key is prefilled from mTab and the city from "000" when
            ' position 50 of mVecRfc is "1". Invoicing by name (chkNomTim) is checked by default.
            If bolExisteRegistro = False Then
                If Mid(mVecRfc, 50, 1) = "1" Then
                    ctxtClaveIva.Text = mTab
                    Leer_Iva()
                    ctxtClaveCiudad.Text = "000"
                End If
                chkNomTim.Checked = True
            End If
            txtCli.Focus()
        End If
    End Sub

    Private Sub txtCli_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCli.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtCli.Text) = 0 Then
                txtCli.Focus()
            Else
                ' Left-pads a short key when the user presses Enter or Down; "7" becomes "00007",
                ' which fills the field and fires the lookup in TextChanged.
                txtCli.Text = StrDup(5 - Len(txtCli.Text), "0") & txtCli.Text
            End If
        End If
    End Sub

    Private Sub txtCli_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCli.KeyPress
        ' Enter, Tab and Escape are marked handled so they add nothing to the text. Other control
        ' keys such as Backspace pass, and any non-digit character is rejected.
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtRfc_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtRfc.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            mCliRfc = txtRfc.Text.Trim
            ' The RFC is validated only when position 18 of mVecRfc is "0" and chkRfc is
            ' unchecked. An invalid RFC keeps focus in txtRfc; any other case moves on to the
            ' name.
            If Mid(mVecRfc, 18, 1) = "0" Then
                If chkRfc.Checked = False Then
                    If Validar_Rfc() = False Then
                        txtRfc.Focus()
                    Else
                        ctxtNombre.Focus()
                    End If
                Else
                    ctxtNombre.Focus()
                End If
            Else
                ctxtNombre.Focus()
            End If
        End If
    End Sub

    Private Sub txtRfc_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtRfc.KeyUp
        ' Up or Escape discards the whole entry and returns to typing a client key.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Inicializar_camposTxt()
            ActivarInactivar_controles(False)
            txtCli.Enabled = True
            txtCli.Focus()
        End If
    End Sub

    Private Sub ctxtNombre_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ctxtNombre.KeyUp
        ' Same reset as in txtRfc, but focus is sent to txtRfc instead of txtCli.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Inicializar_camposTxt()
            ActivarInactivar_controles(False)
            txtCli.Enabled = True
            txtRfc.Focus()
        End If
    End Sub

    Private Sub ctxtClaveCiudad_TextChanged_1(sender As System.Object, e As System.EventArgs) Handles ctxtClaveCiudad.TextChanged
        ' City keys are three characters long, so the lookup runs when the third character is
        ' typed. Enter or Down in KeyDown runs it again, so a full key followed by Enter is looked
        ' up twice.
        If Len(ctxtClaveCiudad.Text) = 3 Then
            Proceso_claveCiudad()
        End If
    End Sub

    Private Sub ctxtClaveCiudad_KeyDown1(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ctxtClaveCiudad.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Proceso_claveCiudad()
            ctxtCp.Focus()
        End If
    End Sub

    Private Sub ctxtCp_TextChanged(sender As System.Object, e As System.EventArgs) Handles ctxtCp.TextChanged
        ' A five-character postal code moves focus straight to the phone field.
        If Len(ctxtCp.Text) = 5 Then ctxtTelefono.Focus()
    End Sub

    Private Sub ctxtClaveIva_TextChanged(sender As System.Object, e As System.EventArgs) Handles ctxtClaveIva.TextChanged
        ' IVA keys are two characters long; the lookup runs as soon as the second one is typed.
        If Len(ctxtClaveIva.Text) = 2 Then
            Proceso_claveIva()
        End If
    End Sub

    Private Sub ctxtClaveIva_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ctxtClaveIva.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Proceso_claveIva()
        End If
    End Sub

    ''' <summary>
    ''' The catalog dialog returns its choice through modClaveRfc and modClaveCli, and an empty
    ''' modClaveRfc is read as no selection. Proceso_grabar also sets modClaveRfc after an update,
    ''' so a value can remain from an earlier save.
    ''' </summary>
    Private Sub Proceso_consultarClientes()
        Dim objClientes As New frmRfc_CatalogoClientes
        objClientes.ShowDialog()
        objClientes.Dispose()
        If modClaveRfc = "" Then
            objClientes.Dispose()
            txtRfc.Focus()
        Else
            ' Assigning the key fires txtCli_TextChanged, which loads the record. The name is then
            ' trimmed and selected so it can be overwritten.
            txtCli.Text = modClaveCli
            txtCli.Enabled = False
            ctxtNombre.Text = Trim(ctxtNombre.Text)
            ctxtNombre.SelectAll()
            ctxtNombre.Focus()

        End If
    End Sub

    ''' <summary>
    ''' An empty modClaveCiudad means no city was chosen. Otherwise the key is copied in,
    ''' Leer_Ciudad refreshes its data, and focus moves on to the postal code.
    ''' </summary>
    Private Sub Proceso_consultarCiudades()
        Dim objCiudades As New frmRfc_CatalogoCiudades
        objCiudades.ShowDialog()
        objCiudades.Dispose()
        If modClaveCiudad = "" Then
            ctxtClaveCiudad.Focus()
        Else
            ctxtClaveCiudad.Text = modClaveCiudad
            Leer_Ciudad()
            ctxtCp.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the city catalog, but using modClaveIva and Leer_Iva; focus stays on the IVA
    ''' key.
    ''' </summary>
    Private Sub proceso_consultarIvas()
        Dim objIva As New frmRfc_CatalogoIvas
        objIva.ShowDialog()
        objIva.Dispose()
        If modClaveIva = "" Then
            ctxtClaveIva.Focus()
        Else
            ctxtClaveIva.Text = modClaveIva
            Leer_Iva()
            ctxtClaveIva.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sets bolExisteCli to True when at least one row has key strClave. It needs cnnBDRfcCli
    ''' already open. A query error is shown in a message box and leaves bolExisteCli False.
    ''' </summary>
    Private Sub Existe_Cli()
        Try
            bolExisteCli = False
            strCli = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = " & PreparaStr(strClave)
            cmdCli = New SqlClient.SqlCommand(strCli, cnnBDRfcCli)
            dapCli.SelectCommand = New SqlClient.SqlCommand(strCli, cnnBDRfcCli)
            darCli = cmdCli.ExecuteReader

            If darCli.HasRows = True Then bolExisteCli = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            darCli.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Stops without saving if ValidaCampos fails. The RFC check is skipped when chkRfc is checked.
    ''' </summary>
    Private Sub Proceso_grabar()
        If ValidaCampos() = False Then Exit Sub
        If chkRfc.Checked = False Then
            If Validar_Rfc() = False Then Exit Sub
        End If
        ' Pads the addenda number to three digits, so "5" becomes "005". A value of "000" is
        ' treated as empty.
        If Len(txtAddenda.Text) = 0 Then
            txtAddenda.Text = ""
        Else
            txtAddenda.Text = StrDup(3 - Len(txtAddenda.Text), "0") & txtAddenda.Text
        End If
        If txtAddenda.Text = "000" Then txtAddenda.Text = ""
        strNomTim = txtAddenda.Text
        ' Each optional field is read inside its own Try, so any failure stores an empty string
        ' instead of stopping the save.
        Try
            strCta = txtCta.Text.Trim
        Catch ex As Exception
            strCta = ""
        End Try
        Try
            strBcoSat = txtCveSat.Text.Trim
        Catch ex As Exception
            strBcoSat = ""
        End Try
        Try
            strTaxId = txtTaxId.Text.Trim
        Catch ex As Exception
            strTaxId = ""
        End Try
        Try
            strPaiSat = txtPaiSat.Text.Trim
        Catch ex As Exception
            strPaiSat = ""
        End Try
        Try
            ' Keeps the first three characters of the selected tax-regime item; any exception
            ' leaves it empty.
            strRegFis = Mid(cmbRegFis.SelectedItem, 1, 3)
        Catch ex As Exception
            strRegFis = ""
        End Try

        ' strNomTim becomes a three-character flag string saved to RfcClientes_Addenda. Position 1
        ' comes from chkNomTim and position 2 from chkCre, and position 3 stays "0"; with both
        ' boxes checked it is "110".
        Select Case chkNomTim.Checked
            Case False
                strNomTim = "000"
            Case True
                strNomTim = "100"
        End Select
        Select Case chkCre.Checked
            Case False : Mid(strNomTim, 2, 1) = "0"
            Case True : Mid(strNomTim, 2, 1) = "1"
        End Select
        ' Position 1 of strGrupo is the weekly-billing flag. When that is checked, position 2
        ' receives the weekday index converted to text, so index 3 gives "13" followed by the
        ' third character. Position 2 is written only when the box is checked.
        Select Case chkFacSem.Checked
            Case False : Mid(strGrupo, 1, 1) = "0"
            Case True : Mid(strGrupo, 1, 1) = "1"
        End Select
        If chkFacSem.Checked Then
            Mid(strGrupo, 2, 1) = CmbDayOfWeek.SelectedIndex
        End If

        Try
            ' An existing record is updated by client key, while a new one is inserted. Both paths
            ' pass the SQL through strDatos to Actualiza_datos and log an audit line. That line is
            ' marked "NoValRfc" when RFC validation was skipped, and it is cut to 200 characters.
            If bolExisteRegistro Then
                strClientes = "UPDATE RfcClientes SET RfcClientes_ClaveRfc = " & PreparaStr(txtRfc.Text) & " ,RfcClientes_Curp = " & _
                    PreparaStr(ctxtCurp.Text) & " ,RfcClientes_Nombre = " & PreparaStr(ctxtNombre.Text) & " ,RfcClientes_Domicilio = " & _
                    PreparaStr(ctxtDomicilio.Text) & " ,RfcClientes_Colonia = " & PreparaStr(ctxtColonia.Text) & " ,RfcClientes_Cp = " & _
                    PreparaStr(ctxtCp.Text) & " ,RfcClientes_Telefono = " & PreparaStr(ctxtTelefono.Text) & " ,RfcClientes_Fax = " & _
                    PreparaStr(ctxtFax.Text) & " ,RfcClientes_ClaveCiudad = " & PreparaStr(ctxtClaveCiudad.Text) & " ,RfcClientes_Folio = " & _
                    PreparaStr(ctxtFolio.Text) & " ,RfcClientes_Tipo = " & PreparaStr(cmbTipo.SelectedIndex.ToString) & " ,RfcClientes_ClaveIva = " & _
                    PreparaStr(ctxtClaveIva.Text) & " ,RfcClientes_Grupo = " & PreparaStr(strGrupo) & " ,RfcClientes_Email = " & _
                    PreparaStr(ctxtEmail.Text) & " ,RfcClientes_Num = " & PreparaStr(txtNum.Text) & " ,RfcClientes_Mun = " & _
                    PreparaStr(txtMun.Text) & " ,RfcClientes_CC = " & PreparaStr(txtCC.Text) & " ,RfcClientes_Addenda = " & _
                    PreparaStr(strNomTim) & " ,RfcClientes_Ciudad = " & PreparaStr(strCiuX) & " ,RfcClientes_Estado = " & _
                    PreparaStr(strEdoX) & " ,RfcClientes_Pais = " & PreparaStr(strPaiX) & " ,RfcClientes_Banco = " & _
                    PreparaStr(strBcoSat) & " ,RfcClientes_Cuenta = " & PreparaStr(strCta) & " ,RfcClientes_TaxId = " & PreparaStr(strTaxId) & _
                      " ,RfcClientes_PaisSat = " & PreparaStr(strPaiSat) & " ,RfcClientes_RegFis = " & PreparaStr(strRegFis) & _
                    " WHERE RfcClientes_Cli = " & PreparaStr(txtCli.Text)

                dapClientes.UpdateCommand = New SqlClient.SqlCommand(strClientes, cnnBDRfc)
                strDatos = strClientes
                Actualiza_datos()
                modClaveRfc = txtRfc.Text : strTipo = "M"
                If chkRfc.Checked = True Then
                    strActividad = "Modificación: Cliente, NoValRfc " & txtCli.Text.Trim & Space(1) & txtRfc.Text.Trim & Space(1) & ctxtNombre.Text.Trim
                Else
                    strActividad = "Modificación: Cliente, " & txtCli.Text.Trim & Space(1) & txtRfc.Text.Trim & Space(1) & ctxtNombre.Text.Trim
                End If
                If Len(strActividad) > 200 Then strActividad = Mid(strActividad, 1, 200)
                Registra_seguridad() : Beep()
            Else
                ' Checks the key again just before inserting. If another record took it in the
                ' meantime, Asignar_Cli puts the next free key into txtCli, and the INSERT uses
                ' that key.
                strClave = txtCli.Text
                cnnBDRfcCli.ConnectionString = modstrcnnBDRFC : cnnBDRfcCli.Open()
                Existe_Cli()
                cnnBDRfcCli.Close()
                cnnBDRfcCli.Dispose()
                If bolExisteCli = True Then Asignar_Cli()
                ' The 27 values are positional, so their order must match the column order of
                ' RfcClientes.
                strClientes = "INSERT INTO RfcClientes VALUES (" & PreparaStr(txtCli.Text.ToString) & "," & _
                 PreparaStr(txtRfc.Text.ToString) & "," & PreparaStr(ctxtCurp.Text.ToString) & "," & PreparaStr(ctxtNombre.Text.ToString) & "," & _
            PreparaStr(ctxtDomicilio.Text.ToString) & "," & PreparaStr(ctxtColonia.Text.ToString) & "," & PreparaStr(ctxtCp.Text.ToString) & "," & _
            PreparaStr(ctxtTelefono.Text.ToString) & "," & PreparaStr(ctxtFax.Text.ToString) & "," & PreparaStr(ctxtClaveCiudad.Text.ToString) & "," & _
            PreparaStr(ctxtFolio.Text.ToString) & "," & PreparaStr(cmbTipo.SelectedIndex.ToString) & "," & _
                PreparaStr(ctxtClaveIva.Text.ToString) & "," & PreparaStr(strGrupo.ToString.ToString) & "," & _
                PreparaStr(ctxtEmail.Text.ToString) & "," & PreparaStr(txtNum.Text.ToString) & "," & PreparaStr(txtMun.Text.ToString) & "," & _
                PreparaStr(txtCC.Text.ToString) & "," & PreparaStr(strNomTim) & "," & PreparaStr(strCiuX) & "," & PreparaStr(strEdoX) & "," & _
                PreparaStr(strPaiX) & "," & PreparaStr(strBcoSat) & "," & PreparaStr(strCta) & "," & PreparaStr(strTaxId) & "," & _
                      PreparaStr(strPaiSat) & "," & PreparaStr(strRegFis) & ")"
                dapClientes.InsertCommand = New SqlClient.SqlCommand(strClientes, cnnBDRfc)
                strDatos = strClientes
                Actualiza_datos()
                strTipo = "A"
                If chkRfc.Checked = True Then
                    strActividad = "Alta: Cliente, NoValRfc " & txtCli.Text.Trim & Space(1) & txtRfc.Text.Trim & Space(1) & ctxtNombre.Text.Trim
                Else
                    strActividad = "Alta: Cliente, " & txtCli.Text.Trim & Space(1) & txtRfc.Text.Trim & Space(1) & ctxtNombre.Text.Trim
                End If
                If Len(strActividad) > 200 Then strActividad = Mid(strActividad, 1, 200)
                Registra_seguridad() : Beep()
            End If
            ' Credit-range data is saved only for weekly-billed clients and only when bolGrabarOk
            ' is true; this file reads that flag but never sets it.
            If chkFacSem.Checked AndAlso bolGrabarOk Then
                Dim setdatosClCr As New DatosClienteCredito
                With setdatosClCr
                    .Cli = txtCli.Text.Trim
                    .ClaveRfc = txtRfc.Text.Trim
                    .Dias = TxbDiasF.Text.Trim
                    .DoW = CmbDayOfWeek.SelectedIndex
                    .Frecuencia = cmbFrecuencia.SelectedIndex
                End With
                GrabarDatosRangoClienteCredito(setdatosClCr)
            End If
        Catch ex As Exception
            ' Any exception during the save is reported with the VB error number and description.
            MessageBox.Show("Error al grabar cliente: " & Err().Number.ToString & " " & Err().Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapClientes.Dispose()
        End Try
        ' The form is cleared and returned to key entry whether or not the save succeeded.
        Inicializar_camposTxt() : ActivarInactivar_controles(False) : txtCli.Enabled = True : txtCli.Focus()
    End Sub

    Private Sub Proceso_cancelar()
        ' Discards the current entry in the same way a finished save does.
        Inicializar_camposTxt() : ActivarInactivar_controles(False) : txtCli.Enabled = True : txtCli.Focus()
    End Sub

End Class
