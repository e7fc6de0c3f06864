' Validation and lookup routines for the client registration form. They cover required-field
' checks that mark problems on ErrorProv, an RFC check-digit test, SAT bank and country lookups,
' and the credit-range invoicing options. The field validators take their texts from MsgErr as
' filled by Msg_Error, clear a control's error when it passes and stop at the first failure.
' Lookups open a connection built from modstrcnnBDRFC, read the first matching row into labels or
' form fields, and close and dispose everything in Finally. The invoicing options flow from
' chkFacSem into cmbFrecuencia's SelectedIndexChanged, which shows or hides the days, weekday and
' label controls using datosCliCre.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Text
Imports System.Text.RegularExpressions
Imports CydaVik.ModuleCedis


Partial Public Class FrmRfc_AltaClientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the form fields in a fixed order and returns False at the first failure, leaving the
    ''' error icon on the failing control; the 0 and 1 assignments convert to False and True.
    ''' </summary>
    Private Function ValidaCampos() As Boolean

        If ctxtNombre.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtNombre, MsgErr(0))
            ValidaCampos = 0
            Exit Function
        Else
            ErrorProv.SetError(ctxtNombre, "")
        End If

        If ctxtClaveCiudad.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveCiudad, MsgErr(0))
            ValidaCampos = 0
            Exit Function
        Else
            ErrorProv.SetError(ctxtClaveCiudad, "")
        End If

        ' The key "WEB" skips the lookup and builds the city label from strCiuX and strEdoX; any
        ' other key is passed through strCiudadX to Leer_Ciudad, which is expected to fill
        ' lblCiudad.
        If ctxtClaveCiudad.Text <> "WEB" Then
            strCiudadX = ctxtClaveCiudad.Text
            Leer_Ciudad()
        Else
            lblCiudad.Text = strCiuX & ", " & strEdoX
        End If


        ' An unknown city key is detected only by an empty lblCiudad after the lookup, so the
        ' error goes back on the key box, not on the label.
        If lblCiudad.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveCiudad, MsgErr(6))
            ValidaCampos = 0
            Exit Function
        Else
            ErrorProv.SetError(ctxtClaveCiudad, "")
        End If

        If Not IsNumeric(ctxtClaveIva.Text) Then
            Beep()
            ErrorProv.SetError(ctxtClaveIva, MsgErr(2))
            ValidaCampos = 0
            Exit Function
        Else
            ErrorProv.SetError(ctxtClaveIva, "")
        End If

        ' As with the city, the IVA key is judged to exist only if Leer_Iva leaves lblIva
        ' non-empty.
        Leer_Iva()

        If lblIva.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveIva, MsgErr(7))
            ValidaCampos = 0
            Exit Function
        Else
            ErrorProv.SetError(ctxtClaveIva, "")
        End If

        If cmbTipo.Text = "" Then
            Beep()
            ErrorProv.SetError(cmbTipo, MsgErr(0))
            ValidaCampos = 0
            Exit Function
        Else
            ErrorProv.SetError(cmbTipo, "")
        End If

        ' The days box is visible only when cmbFrecuencia is on option 3, so the day count is
        ' required only there; for example "0" gives CDbl 0, which is not above 0, and MsgErr(8)
        ' is shown.
        If TxbDiasF.Visible Then
            If TxbDiasF.Text = "" OrElse CDbl(TxbDiasF.Text) <= 0 Then
                Beep()
                ErrorProv.SetError(TxbDiasF, MsgErr(8))
                ValidaCampos = 0
                Exit Function
            Else
                ErrorProv.SetError(TxbDiasF, "")
            End If
        End If

        ValidaCampos = 1
    End Function

    ''' <summary>
    ''' Fills the message slots that the validators index, so it has to run before any of them;
    ''' slots 6 to 8 are the lookup and day-count errors.
    ''' </summary>
    Private Sub Msg_Error()
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
        MsgErr(8) = "Valor erroneo, debe ser 1 o mas"
    End Sub

    ''' <summary>
    ''' Only rejects an empty RFC; on that path nothing is assigned, so the function returns its
    ''' default False. On success the entered text is kept in strTemporal.
    ''' </summary>
    Private Function Valida_Rfc() As Boolean

        If txtRfc.Text = "" Then
            Beep()
            ErrorProv.SetError(txtRfc, MsgErr(0))
            txtRfc.Focus()
            Exit Function
        Else
            ErrorProv.SetError(txtRfc, "")
        End If

        strTemporal = txtRfc.Text

        Valida_Rfc = True

    End Function

    ''' <summary>
    ''' Separate single-field checks that repeat the matching steps of ValidaCampos, each returning
    ''' False and setting the error icon on failure.
    ''' </summary>
    Private Function Valida_ClaveCiudad() As Boolean

        If ctxtClaveCiudad.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveCiudad, MsgErr(0))
            Valida_ClaveCiudad = False
            Exit Function
        Else
            ErrorProv.SetError(ctxtClaveCiudad, "")
        End If

        Valida_ClaveCiudad = True
    End Function

    Private Function Valida_RegistroCiudad() As Boolean

        ' Like ValidaCampos, this reports the error on the key box because the label is only
        ' filled by a lookup.
        If lblCiudad.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveCiudad, MsgErr(6))
            Valida_RegistroCiudad = False
            Exit Function
        Else
            ErrorProv.SetError(ctxtClaveCiudad, "")
        End If

        Valida_RegistroCiudad = True
    End Function

    Private Function Valida_ClaveIva() As Boolean

        If Not IsNumeric(ctxtClaveIva.Text) Then
            Beep()
            ErrorProv.SetError(ctxtClaveIva, MsgErr(2))
            Valida_ClaveIva = False
            Exit Function
        Else
            ErrorProv.SetError(ctxtClaveIva, "")
        End If

        Valida_ClaveIva = True
    End Function

    Private Function Valida_RegistroIva() As Boolean

        If lblIva.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveIva, MsgErr(7))
            Valida_RegistroIva = False
            Exit Function
        Else
            ErrorProv.SetError(ctxtClaveIva, "")
        End If

        Valida_RegistroIva = True
    End Function

    ''' <summary>
    ''' Copies the logged-in user and the current strTipo and strActividad into claRegSeg before
    ''' calling its Registra_Seguridad, so callers must set both strings first.
    ''' </summary>
    Private Sub Registra_seguridad()
        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad
        claRegSeg.Registra_Seguridad()
    End Sub

    ''' <summary>
    ''' Sets bolFac to True only if rfcFacturas has at least one row for the client in txtCli; it
    ''' stays False on no rows or on any error, which is shown in a message box.
    ''' </summary>
    Private Sub Leer_CdxFactura()

        bolFac = False

        Try
            cnnBDRfcFolio.ConnectionString = modstrcnnBDRFC
            cnnBDRfcFolio.Open()
            strFolioF = "SELECT * FROM rfcFacturas WHERE rfcFacturas_Cli = @Cli"

            cmdFolioF = New SqlCommand(strFolioF, cnnBDRfcFolio)
            cmdFolioF.Parameters.AddWithValue("@Cli", txtCli.Text)
            dapFolioF.SelectCommand = New SqlCommand(strFolioF, cnnBDRfcFolio)
            dapFolioF.SelectCommand.Parameters.AddWithValue("@Cli", txtCli.Text)
            ' Only the reader from cmdFolioF is used to test for rows; HasRows answers without
            ' reading any data.
            darFolioF = cmdFolioF.ExecuteReader()

            If darFolioF.HasRows Then
                bolFac = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdFolioF IsNot Nothing Then cmdFolioF.Dispose()
            dapFolioF.Dispose()
            If darFolioF IsNot Nothing Then darFolioF.Close()
            cnnBDRfcFolio.Close()
            cnnBDRfcFolio.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Returns True when the RFC may be used, and False after showing a message when it is empty,
    ''' has the wrong length or fails the check digit.
    ''' </summary>
    Private Function Validar_Rfc() As Boolean
        'Revisar el Digito Verificador al no registrar un RFC

        If Mid(mVecRfc, 18, 1) = "1" Then Return True

        'ver si es receptor restringuido
        mCliRfc = txtRfc.Text.Trim
        ' The two generic RFCs in mRfcPubNa and mRfcPubEx are accepted without a check digit.
        If mCliRfc = mRfcPubNa Or mCliRfc.Trim = mRfcPubEx Then
            Return True
        End If

        strRfc = txtRfc.Text.Trim
        Try

            ' Strips spaces, hyphens, dots, commas and apostrophes so that only the RFC characters
            ' remain before the length test.
            strRfc = Replace(strRfc, "  ", "")
            strRfc = Replace(strRfc, " ", "")
            strRfc = Replace(strRfc, "-", "")
            strRfc = Replace(strRfc, ".", "")
            strRfc = Replace(strRfc, ",", "")
            strRfc = Replace(strRfc, "'", "")

        Catch ex As Exception
        End Try
        Select Case Len(strRfc)
            Case 0
                MessageBox.Show("No tiene Rfc asignado el Receptor." & vbCr _
                                & "No se permite Facturar a este cliente." & vbCr,
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            ' A 12-character RFC is prefixed with one space so that every RFC has 13 positions and
            ' the check digit is always at position 13; the space is then valued 37 from the table
            ' below.
            Case 12
                strRfc = " " & strRfc

            Case 13

            Case Else
                MessageBox.Show("El RFC es inválido" & vbCr _
                                & "No se permite Facturar a este cliente." & vbCr,
                                "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Return False
        End Select
        ' Each of the first 12 characters is turned into a value equal to its zero-based index in
        ' strVecDv; for example "0" is 0, "A" is 10, "&" is 24 and "Ñ" is 38.
        For intKI = 1 To 13
            intVal(intKI) = 0
        Next

        strVecDv = "0123456789ABCDEFGHIJKLMN&OPQRSTUVWXYZ Ñ"
        For intKI = 1 To 12
            ' A lowercase "ñ" is given the same value 24 as "&"; other characters absent from the
            ' table, including lowercase letters, are valued 0.
            If Mid$(strRfc, intKI, 1) = "ñ" Or Mid$(strRfc, intKI, 1) = "&" Then
                intVal(intKI) = 24
            Else
                bolExiste = False
                For intKJ = 1 To 39
                    If Mid$(strVecDv, intKJ, 1) = Mid$(strRfc, intKI, 1) Then
                        intVal(intKI) = intKJ - 1
                        bolExiste = True
                        Exit For
                    End If
                Next
                If Not bolExiste Then
                    intVal(intKI) = 0
                End If
            End If
        Next

        ' Weighted sum with weights 13 down to 2 (13 - intKI + 1), so the first character is
        ' multiplied by 13 and the twelfth by 2.
        intTot = 0
        For intKI = 1 To 12
            intTot = intTot + intVal(intKI) * (13 - intKI + 1)
        Next
        ' The digit is 11 minus the remainder mod 11, with remainder 0 giving "0" and 10 written
        ' as "A"; for example a total of 105 leaves 6 and gives "5", while a total of 100 leaves 1
        ' and gives "A".
        intRes = intTot Mod 11
        If intRes = 0 Then
            strDv = intRes.ToString.Trim
        Else
            strDv = (11 - intRes).ToString.Trim
            If strDv = "10" Then
                strDv = "A"
            End If
        End If

        ' The computed digit is compared as text with position 13, so a lowercase "a" there fails
        ' against "A".
        If strDv <> Mid(strRfc, 13, 1) Then
            MessageBox.Show("El RFC " & strRfc & " es inválido" & vbCr _
                            & "No se permite Facturar a este cliente." & vbCr,
                            "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return False
        End If

        Return True


    End Function


    ''' <summary>
    ''' Context-menu shortcuts that fill the RFC with the national or foreign generic value, which
    ''' Validar_Rfc accepts without a check digit.
    ''' </summary>
    Private Sub cmsRfcNac_Click(sender As System.Object, e As System.EventArgs) Handles cmsRfcNac.Click
        txtRfc.Text = mRfcPubNa
        ctxtNombre.Focus()
    End Sub

    Private Sub cmsRfcExt_Click(sender As System.Object, e As System.EventArgs) Handles cmsRfcExt.Click
        txtRfc.Text = mRfcPubEx
        ctxtNombre.Focus()

    End Sub


    ''' <summary>
    ''' On Enter or Down, left-pads the addenda number with zeros to three characters, for example
    ''' "7" becomes "007"; an empty box keeps the focus.
    ''' </summary>
    Private Sub txtAddenda_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtAddenda.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtAddenda.Text) = 0 Then
                txtAddenda.Focus()
            Else
                txtAddenda.Text = StrDup(3 - Len(txtAddenda.Text), "0") & txtAddenda.Text
            End If
        End If
    End Sub

    Private Sub txtAddenda_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddenda.KeyPress
        ' Enter, Tab and Escape are swallowed here so they add nothing to the text; after that,
        ' digits and other control keys pass and everything else is blocked.
        If e.KeyChar = vbCr Or e.KeyChar = vbTab Or e.KeyChar = ChrW(27) Then

            e.Handled = True
            Exit Sub
        End If
        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Return
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Moves on to the name field as soon as the box reaches its MaxLength.
    ''' </summary>
    Private Sub txtAddenda_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtAddenda.TextChanged
        If Len(txtAddenda.Text) = txtAddenda.MaxLength Then
            ctxtNombre.Focus()
        End If
    End Sub

    Private Sub Tool_tips()

        ToolTip1.SetToolTip(txtAddenda, "Número de addenda.  " & vbCr _
                                        & "Dejar en blanco si no requiere Addenda." & vbCr _
                                        & "001  Fundidora Ejemplo S.A.")

    End Sub

    ''' <summary>
    ''' Opens the SAT bank picker modally; the picker hands back its choice in mCveBcoSat, and an
    ''' empty value means nothing was chosen, so the focus stays on the key box.
    ''' </summary>
    Private Sub cmsBancosSat_Click(sender As System.Object, e As System.EventArgs) Handles cmsBancosSat.Click
        Try
            Dim Fm As New frmRfc_ConsultaBcoSat
            Fm.ShowDialog()
            Fm.Dispose()
            mBco = 0
            If mCveBcoSat = "" Then
                txtCveSat.Focus()
                Exit Sub
            End If
            ' Setting the text fires txtCveSat_TextChanged, which runs the lookup when the key is
            ' complete.
            txtCveSat.Text = mCveBcoSat
            txtCta.Focus()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The bank is looked up only once the key reaches MaxLength; bolExisteBanSat from
    ''' Leer_BancoSat decides whether the error icon is shown or the focus moves on to the account.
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
    ''' Clears the bank name, bank RFC, label and existence flag first, so a missing key or a failed
    ''' query leaves them empty and the flag False.
    ''' </summary>
    Private Sub Leer_BancoSat()

        Try
            mRfcBcoEmi = ""
            mNomBcoEmi = ""
            lblCveSat.Text = ""
            bolExisteBanSat = False
            cnnBDRfcSat.ConnectionString = modstrcnnBDRFC
            cnnBDRfcSat.Open()
            strBanSat = "SELECT * FROM RfcSatBan WHERE RfcSatBan_Cve = " & PreparaStr(txtCveSat.Text)

            cmdBanSat = New SqlCommand(strBanSat, cnnBDRfcSat)
            dapBanSat.SelectCommand = New SqlCommand(strBanSat, cnnBDRfcSat)
            darBanSat = cmdBanSat.ExecuteReader()

            If darBanSat.HasRows Then
                If darBanSat.Read() Then
                    Try
                        ' Column 1 holds the bank name and column 3 its RFC; each read has its own
                        ' Try, so a value that is not a string leaves only that field empty.
                        mNomBcoEmi = (darBanSat.GetString(1).Trim)
                    Catch ex As Exception
                        mNomBcoEmi = ""
                    End Try
                    lblCveSat.Text = mNomBcoEmi
                    Try
                        mRfcBcoEmi = (darBanSat.GetString(3).Trim)
                    Catch ex As Exception
                        mRfcBcoEmi = ""
                    End Try

                    bolExisteBanSat = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdBanSat IsNot Nothing Then cmdBanSat.Dispose()
            dapBanSat.Dispose()
            If darBanSat IsNot Nothing Then darBanSat.Close()
            cnnBDRfcSat.Close()
            cnnBDRfcSat.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the SAT country picker modally; the returned mPaiSat is padded on the right with
    ''' spaces to three characters before it is placed in the box.
    ''' </summary>
    Private Sub ConsultarPaisesSatToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConsultarPaisesSatToolStripMenuItem.Click
        Try
            Dim Fm As New frmRfc_ConsultarPaiSat
            Fm.ShowDialog()
            Fm.Dispose()
            If mPaiSat = "" Then
                txtPaiSat.Focus()
                Exit Sub
            End If
            Try
                ' For example "52" becomes "52 ", so the text matches the three-character key that
                ' txtPaiSat_TextChanged waits for.
                mPaiSat = mPaiSat.Trim & StrDup(3 - Len(mPaiSat.Trim), " ")
            Catch ex As Exception
            End Try
            txtPaiSat.Text = mPaiSat
            txtPaiSat.Focus()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Applies the same right padding to typed keys on Down or Enter, so a short key also reaches
    ''' MaxLength and starts the lookup.
    ''' </summary>
    Private Sub txtPaiSat_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtPaiSat.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then

            txtPaiSat.Text = txtPaiSat.Text.Trim & StrDup(3 - Len(txtPaiSat.Text.Trim), " ")
        End If
    End Sub

    Private Sub txtPaiSat_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPaiSat.KeyPress
        If e.KeyChar = vbCr Or e.KeyChar = vbTab Or e.KeyChar = ChrW(27) Then
            e.Handled = True
            Exit Sub
        End If
        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Return
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Reads the country once the box is full; the focus stays on the box whatever the result.
    ''' </summary>
    Private Sub txtPaiSat_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPaiSat.TextChanged
        If Len(txtPaiSat.Text) = txtPaiSat.MaxLength Then
            Leer_PaiSat()
            txtPaiSat.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Shares the bank lookup's connection, command and reader, and its bolExisteBanSat flag, which
    ''' here means the country key was found.
    ''' </summary>
    Private Sub Leer_PaiSat()
        Try
            lblPaisSat.Text = ""
            bolExisteBanSat = False
            cnnBDRfcSat.ConnectionString = modstrcnnBDRFC
            cnnBDRfcSat.Open()
            strBanSat = "SELECT * FROM RfcPaiSat WHERE RfcPaiSat_Cve = " & PreparaStr(txtPaiSat.Text)

            cmdBanSat = New SqlCommand(strBanSat, cnnBDRfcSat)
            dapBanSat.SelectCommand = New SqlCommand(strBanSat, cnnBDRfcSat)
            darBanSat = cmdBanSat.ExecuteReader()

            If darBanSat.HasRows Then
                If darBanSat.Read() Then

                    Try
                        lblPaisSat.Text = (darBanSat.GetString(1).Trim)
                    Catch ex As Exception
                        lblPaisSat.Text = ""
                    End Try
                    mNomPaiSat = mNomPaiSat
                    bolExisteBanSat = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdBanSat IsNot Nothing Then cmdBanSat.Dispose()
            dapBanSat.Dispose()
            If darBanSat IsNot Nothing Then darBanSat.Close()
            cnnBDRfcSat.Close()
            cnnBDRfcSat.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tax-regime list from the start, so repeated calls do not duplicate the entries;
    ''' each item begins with its three-digit code.
    ''' </summary>
    Private Sub Carga_Combo()
        cmbRegFis.Items.Clear()
        cmbRegFis.Items.Add("601 General de Ley Personas Morales")
        cmbRegFis.Items.Add("603 Personas Morales con Fines no Lucrativos")
        cmbRegFis.Items.Add("605 Sueldos y Salarios e Ingresos Asimilables a Salarios")
        cmbRegFis.Items.Add("606 Arrendamiento")
        cmbRegFis.Items.Add("607 Régimen de Enajenacion o Adquisición de Bienes")
        cmbRegFis.Items.Add("608 Demás ingresos")
        cmbRegFis.Items.Add("609 Consolidación")
        cmbRegFis.Items.Add("610 Residentes en el Extranjero sin Establecimiento Permanente en México")
        cmbRegFis.Items.Add("611 Ingresos por Dividendos (socios y accionistas)")
        cmbRegFis.Items.Add("612 Personas Físicas con Actividades Empresariales y Profesionales")
        cmbRegFis.Items.Add("614 Ingresos por intereses")
        cmbRegFis.Items.Add("615 Régimen de los ingresos por obtencion de premios")
        cmbRegFis.Items.Add("616 Sin obligaciones fiscales")
        cmbRegFis.Items.Add("620 Sociedades Cooperativas de Producción que optan por diferir sus ingresos")
        cmbRegFis.Items.Add("621 Incorporación Fiscal")
        cmbRegFis.Items.Add("622 Actividades Agrícolas, Ganaderas, Silvícolas y Pequeras")
        cmbRegFis.Items.Add("623 Opcional para Grupos de Sociedades")
        cmbRegFis.Items.Add("624 Coordinados")
        cmbRegFis.Items.Add("625 Régimen de las Actividades Empresariales con ingresos a través de Plataformas Tecnológicas")
        cmbRegFis.Items.Add("626 Régimen Simplificado de Confianza")
    End Sub

    ''' <summary>
    ''' Checking turns on range invoicing and loads the client's stored settings; unchecking hides
    ''' every related control and clears the day count.
    ''' </summary>
    Private Sub chkFacSem_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkFacSem.CheckedChanged
        If chkFacSem.Checked Then
            bolFacCredRang = True
        Else
            LblDiasF.Visible = False
            TxbDiasF.Visible = False
            TxbDiasF.Clear()
            LblDayofWeek.Visible = False
            CmbDayOfWeek.Visible = False
            cmbFrecuencia.Visible = False
            lblFrecuencia.Visible = False
            bolFacCredRang = False
            lblFreqText.Visible = False
            BtnResetFac.Visible = False

        End If

        If bolFacCredRang Then
            ' Resetting to -1 first makes sure SelectedIndexChanged fires again even when the
            ' stored frequency equals the current index.
            cmbFrecuencia.SelectedIndex = -1
            datosCliCre = ModuleCedis.LeerDatosRangoClienteCredito(txtCli.Text, txtRfc.Text)

            ' With no stored weekday, the second character of strGrupo is used as the default day.
            If datosCliCre.DoW = -1 Then
                datosCliCre.DoW = strGrupo.Substring(1, 1)
            End If
            lblFrecuencia.Visible = True
            cmbFrecuencia.Visible = True
            cmbFrecuencia.SelectedIndex = datosCliCre.Frecuencia
        End If
    End Sub

    ''' <summary>
    ''' Hides all the frequency controls, then shows only those that the chosen option needs and
    ''' rewrites lblFreqText with its position and size.
    ''' </summary>
    Private Sub cmbFrecuencia_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbFrecuencia.SelectedIndexChanged
        LblDiasF.Visible = False
        TxbDiasF.Visible = False
        TxbDiasF.Clear()
        LblDayofWeek.Visible = False
        CmbDayOfWeek.Visible = False
        lblFreqText.Visible = False
        lblFreqText.Text = ""
        BtnResetFac.Visible = False
        Select Case cmbFrecuencia.SelectedIndex
            ' Option 0 and any other index, including -1 after a reset, both show the weekday
            ' picker with the stored weekday and the 7-day text.
            Case 0
                LblDayofWeek.Visible = True
                CmbDayOfWeek.Visible = True
                CmbDayOfWeek.SelectedIndex = datosCliCre.DoW
                lblFreqText.Location = New Point(384, 458)
                lblFreqText.Size = New Size(82, 42)
                lblFreqText.Visible = True
                lblFreqText.Text = "consumos de 7 dias"
            Case 1
                lblFreqText.Location = New Point(305, 458)
                lblFreqText.Size = New Size(161, 42)
                lblFreqText.Visible = True
                lblFreqText.Text = "consumos de 15 dias"
            Case 2
                lblFreqText.Location = New Point(305, 458)
                lblFreqText.Size = New Size(161, 42)
                lblFreqText.Visible = True
                lblFreqText.Text = "consumos del mes anterior"
            ' Option 3 shows the day count from datosCliCre.Dias; the last automatic invoice date
            ' is added only when it is set, since year 1 is the default of an unassigned date.
            Case 3
                LblDiasF.Visible = True
                TxbDiasF.Visible = True
                TxbDiasF.Text = datosCliCre.Dias
                lblFreqText.Location = New Point(347, 458)
                lblFreqText.Size = New Size(119, 42)
                lblFreqText.Visible = True
                Dim ult_fac_text As String = String.Empty
                If Not (String.IsNullOrEmpty(datosCliCre.UltimaFactura.ToString) Or datosCliCre.UltimaFactura.Year = 1) Then
                    ult_fac_text = ", ult fac aut " & datosCliCre.UltimaFactura.ToString("dd/MM/yyyy")
                End If
                lblFreqText.Text = "cada " & TxbDiasF.Text & " dias" & ult_fac_text
                ' The reset button appears only when the loaded settings belong to a client, that
                ' is when datosCliCre.Cli is not empty.
                If Not String.IsNullOrEmpty(datosCliCre.Cli) Then
                    BtnResetFac.Visible = True
                End If
            Case 4
                lblFreqText.Location = New Point(305, 458)
                lblFreqText.Size = New Size(161, 42)
                lblFreqText.Visible = True
                lblFreqText.Text = "factura se hace de manera manual, por rango"
            Case Else
                LblDayofWeek.Visible = True
                CmbDayOfWeek.Visible = True
                CmbDayOfWeek.SelectedIndex = datosCliCre.DoW
                lblFreqText.Location = New Point(384, 458)
                lblFreqText.Size = New Size(82, 42)
                lblFreqText.Visible = True
                lblFreqText.Text = "consumos de 7 dias"
        End Select
    End Sub

    ''' <summary>
    ''' Removes every non-digit, which covers pasted text the KeyPress filter never sees; for
    ''' example "1a5" becomes "15" and the label reads "cada 15 dias".
    ''' </summary>
    Private Sub TxbDiasF_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxbDiasF.TextChanged
        Dim RegexObj As New Regex("[^\d]")
        TxbDiasF.Text = RegexObj.Replace(TxbDiasF.Text, "") 'evitar copiar texto
        If lblFreqText.Visible Then
            Dim ult_fac_text As String = String.Empty
            If Not (String.IsNullOrEmpty(datosCliCre.UltimaFactura.ToString) Or datosCliCre.UltimaFactura.Year = 1) Then
                ult_fac_text = ", ult fac aut " & datosCliCre.UltimaFactura.ToString("dd/MM/yyyy")
            End If
            lblFreqText.Text = "cada " & TxbDiasF.Text & " dias" & ult_fac_text
        End If
    End Sub

    ''' <summary>
    ''' Blocks typed characters that are neither digits nor control keys such as Backspace.
    ''' </summary>
    Private Sub TxbDiasF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxbDiasF.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' After the stored last invoice is reset, the index goes to -1 and then back to 3 around
    ''' Leer_Rfc, so the option-3 display is rebuilt after the read.
    ''' </summary>
    Private Sub BtnResetFac_Click(sender As System.Object, e As System.EventArgs) Handles BtnResetFac.Click
        ResetFacRango()
        'actualizar datos
        cmbFrecuencia.SelectedIndex = -1
        Leer_Rfc()
        cmbFrecuencia.SelectedIndex = 3
    End Sub

    ''' <summary>
    ''' Passes the loaded datosCliCre to ModuleCedis.ResetUltimaFacturaCredRango, which uses it to
    ''' identify the client whose last automatic invoice is reset.
    ''' </summary>
    Private Sub ResetFacRango()
        ModuleCedis.ResetUltimaFacturaCredRango(datosCliCre)
    End Sub


End Class
