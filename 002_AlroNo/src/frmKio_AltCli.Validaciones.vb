' Holds the field checks, database lookups and input helpers for the client form. It clears
' inputs, marks empty required fields with ErrorProv, and reads city, IVA and invoice rows from
' SQL Server. It also verifies the check digit of an RFC. Each lookup points a shared connection
' field at modstrcnnBDRFC, runs a parameterized query, copies the row into labels and module
' fields, and releases everything in Finally. The Proceso_ routines run validate, then read, then
' validate the read result, so the label the read fills decides success. Msg_Error must run before
' any validator that reads MsgErr.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.OleDb

Partial Public Class frmKio_AltCli
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets every input, label and error marker, and hides fraCiudades. It returns the new-city
    ''' panel to its starting state, where only txtCveCiu is enabled. btnGrabarCli stays disabled
    ''' until other code enables it.
    ''' </summary>
    Private Sub Inicializar_camposTxt()

        txtNombre.Text = ""
        fraCiudades.Visible = False

        txtCli.Text = ""
        txtCliente.Text = ""

        txtRfc.Text = ""
        chkRfc.Checked = False

        ctxtNombre.Text = ""
        ctxtDomicilio.Text = ""
        ctxtColonia.Text = ""
        ctxtClaveCiudad.Text = ""
        lblCiudad.Text = ""
        ctxtCp.Text = ""

        ctxtTelefono.Text = ""
        ctxtFax.Text = ""
        ctxtEmail.Text = ""


        ctxtCurp.Text = ""
        ctxtFolio.Text = ""

        ctxtClaveIva.Text = ""
        lblIva.Text = ""

        cmbTipo.Text = ""

        txtNum.Text = ""
        txtCC.Text = ""

        txtAddenda.Text = ""

        txtMun.Text = ""

        btnGrabarCli.Enabled = False

        ErrorProv.SetError(txtRfc, "")
        ErrorProv.SetError(ctxtNombre, "")
        ErrorProv.SetError(ctxtDomicilio, "")
        ErrorProv.SetError(txtNum, "")
        ErrorProv.SetError(ctxtColonia, "")
        ErrorProv.SetError(ctxtClaveCiudad, "")
        ErrorProv.SetError(btnCiu, "")
        ErrorProv.SetError(ctxtCp, "")
        ErrorProv.SetError(txtMun, "")
        ErrorProv.SetError(ctxtEmail, "")
        ErrorProv.SetError(txtCveCiu, "")
        ErrorProv.SetError(txtNomCiu, "")
        ErrorProv.SetError(txtNomEdo, "")
        ErrorProv.SetError(txtNomPai, "")


        txtCveCiu.Enabled = True
        txtNomCiu.Enabled = False
        txtNomEdo.Enabled = False
        txtNomPai.Enabled = False
        btnGrabarCiu.Enabled = False


    End Sub
    ''' <summary>
    ''' Builds a SQL literal. Blank or whitespace-only text gives the bare word NULL. Other text has
    ''' its single quotes doubled, is trimmed and is wrapped in quotes, so " O'Hara " becomes
    ''' 'O''Hara'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return ("NULL")
        End If

        strValor = Replace(strValor, "'", "''")
        Return ("'" + strValor.Trim + "'")
    End Function
    ''' <summary>
    ''' Parameter form of PreparaStr: blank text becomes DBNull.Value, anything else is trimmed.
    ''' Under default ANSI null handling, an equality test against NULL matches no row, so a blank
    ''' key finds nothing.
    ''' </summary>
    Private Function ParametroStr(ByVal strValor As String) As Object
        If strValor.Trim = "" Then
            Return DBNull.Value
        End If

        Return strValor.Trim
    End Function
    ''' <summary>
    ''' Clears lblCiudad and the three strings first, so a missing row or a failed query leaves the
    ''' label empty, which Valida_RegistroCiudad reads as "not found". Errors are shown in a message
    ''' box and not rethrown.
    ''' </summary>
    Private Sub Leer_Ciudad()
        Try
            lblCiudad.Text = ""
            strCiu = ""
            strEdo = ""
            strPai = ""
            cnnBDRfcCiudades.ConnectionString = modstrcnnBDRFC
            cnnBDRfcCiudades.Open()
            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @ClaveCiudad"
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRfcCiudades)
            cmdCiudades.Parameters.AddWithValue("@ClaveCiudad", ParametroStr(ctxtClaveCiudad.Text))
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRfcCiudades)
            dapCiudades.SelectCommand.Parameters.AddWithValue("@ClaveCiudad", ParametroStr(ctxtClaveCiudad.Text))
            ' Only the first matching row is read.
            darCiudades = cmdCiudades.ExecuteReader
            If darCiudades.HasRows Then
                If darCiudades.Read = True Then

                    Try
                        ' Columns 1, 2 and 3 are read by position. Each read has its own Try, so a
                        ' NULL or non-string column leaves only that value empty and the other
                        ' reads still run.
                        strCiu = darCiudades.GetString(1).Trim
                    Catch ex As Exception

                    End Try
                    mCliCiu = strCiu
                    Try
                        strEdo = darCiudades.GetString(2).Trim
                    Catch ex As Exception
                    End Try
                    mCliEdo = strEdo
                    ' Even when both parts are empty the label becomes ", ", which is not empty,
                    ' so a found row with blank names still passes Valida_RegistroCiudad.
                    lblCiudad.Text = strCiu + ", " + strEdo
                    Try
                        strPai = darCiudades.GetString(3).Trim
                    Catch ex As Exception
                    End Try
                    mCliPai = strPai
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' Cleanup order is command, adapter, reader, then connection. Each lookup reuses the
            ' connection field, so it has to be closed here before the next call opens it again.
            If cmdCiudades IsNot Nothing Then cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If darCiudades IsNot Nothing Then darCiudades.Close()
            cnnBDRfcCiudades.Close()
            cnnBDRfcCiudades.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Only tests whether the key in txtCveCiu already exists. bolExisteCiudad is reset first, so
    ''' an empty result or a failed query both leave it False.
    ''' </summary>
    Private Sub Leer_Ciudad2()
        Try
            bolExisteCiudad = False
            cnnBDRfcCiudades.ConnectionString = modstrcnnBDRFC
            cnnBDRfcCiudades.Open()
            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @ClaveCiudad"
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRfcCiudades)
            cmdCiudades.Parameters.AddWithValue("@ClaveCiudad", ParametroStr(txtCveCiu.Text))
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRfcCiudades)
            dapCiudades.SelectCommand.Parameters.AddWithValue("@ClaveCiudad", ParametroStr(txtCveCiu.Text))
            darCiudades = cmdCiudades.ExecuteReader
            If darCiudades.HasRows Then
                If darCiudades.Read = True Then
                    bolExisteCiudad = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If darCiudades IsNot Nothing Then darCiudades.Close()
            cnnBDRfcCiudades.Close()
            cnnBDRfcCiudades.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Focus moves on to ctxtCp only when the key is non-empty and the lookup filled lblCiudad.
    ''' Otherwise the error marker stays on ctxtClaveCiudad.
    ''' </summary>
    Private Sub Proceso_claveCiudad()
        If Valida_ClaveCiudad() = False Then Exit Sub
        Leer_Ciudad()
        If Valida_RegistroCiudad() = False Then Exit Sub
        ctxtCp.Focus()
    End Sub
    ''' <summary>
    ''' Same validate, read and recheck chain for the IVA key, with focus moving on to cmbTipo on
    ''' success.
    ''' </summary>
    Private Sub Proceso_claveIva()
        If Valida_ClaveIva() = False Then Exit Sub
        Leer_Iva()
        If Valida_RegistroIva() = False Then Exit Sub
        cmbTipo.Focus()
    End Sub
    ''' <summary>
    ''' Clears lblIva first, so no row, a NULL column 1 (GetDecimal throws) or any query error
    ''' leaves it empty and Valida_RegistroIva fails.
    ''' </summary>
    Private Sub Leer_Iva()

        Try
            lblIva.Text = ""
            cnnBDRfcIvas.ConnectionString = modstrcnnBDRFC
            cnnBDRfcIvas.Open()
            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = @ClaveIva"
            cmdIvas = New SqlCommand(strIvas, cnnBDRfcIvas)
            cmdIvas.Parameters.AddWithValue("@ClaveIva", ParametroStr(ctxtClaveIva.Text))
            dapIvas.SelectCommand = New SqlCommand(strIvas, cnnBDRfcIvas)
            dapIvas.SelectCommand.Parameters.AddWithValue("@ClaveIva", ParametroStr(ctxtClaveIva.Text))
            darIvas = cmdIvas.ExecuteReader
            If darIvas.HasRows Then
                If darIvas.Read = True Then
                    decIva = darIvas.GetDecimal(1)
                    ' Math.Round on a Decimal rounds half to even, so 0.165 becomes 0.16 and 0.175
                    ' becomes 0.18.
                    decIva = Math.Round(decIva, 2)
                    lblIva.Text = decIva.ToString
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdIvas IsNot Nothing Then cmdIvas.Dispose()
            dapIvas.Dispose()
            If darIvas IsNot Nothing Then darIvas.Close()
            cnnBDRfcIvas.Close()
            cnnBDRfcIvas.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' intMensaje 1 asks a Yes/No question and stores the answer in Respuesta. Value 2 only informs
    ''' the user. Any other value shows nothing and leaves Respuesta as it was.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)

            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub
    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first empty one, setting its error,
    ''' focusing it and returning False. Each field's marker is cleared once it passes, so earlier
    ''' markers don't linger. Only exactly empty text fails; spaces pass.
    ''' </summary>
    Private Function ValidaCampos() As Boolean


        ''''CAMPO:  Nombre
        If ctxtNombre.Text = "" Then Beep() : ErrorProv.SetError(ctxtNombre, "Requiere indicar el nombre") : ctxtNombre.Focus() : Return False
        ErrorProv.SetError(ctxtNombre, "")


        ''''CAMPO:  Domicilio
        If ctxtDomicilio.Text = "" Then Beep() : ErrorProv.SetError(ctxtDomicilio, "requiere indicar la dirección") : ctxtDomicilio.Focus() : Return False
        ErrorProv.SetError(ctxtDomicilio, "")

        If txtNum.Text = "" Then Beep() : ErrorProv.SetError(txtNum, "requiere indicar el número") : txtNum.Focus() : Return False
        ErrorProv.SetError(txtNum, "")

        '''CAMPO:  Colonia
        If ctxtColonia.Text = "" Then Beep() : ErrorProv.SetError(ctxtColonia, "Requiere indicar la colonia") : ctxtColonia.Focus() : Return False
        ErrorProv.SetError(ctxtColonia, "")

        ''''CAMPO:  Ciudad
        If lblCiudad.Text = "" Then Beep() : ErrorProv.SetError(btnCiu, "Requiere seleccionar la ciudad") : btnCiu.Focus() : Return False
        ErrorProv.SetError(btnCiu, "")

        ''''CAMPO:  CP
        If ctxtCp.Text = "" Then Beep() : ErrorProv.SetError(ctxtCp, "Requiere indicar el código postal") : ctxtCp.Focus() : Return False
        ErrorProv.SetError(ctxtCp, "")

        '''CAMPO:  Municipio
        If txtMun.Text = "" Then Beep() : ErrorProv.SetError(txtMun, "Requiere indicar el municipio") : txtMun.Focus() : Return False
        ErrorProv.SetError(txtMun, "")


        Return True
    End Function

    ''' <summary>
    ''' Fills MsgErr entries 0 to 7. The validators below read entries 0, 2, 6 and 7.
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
    End Sub
    Private Function Valida_Rfc() As Boolean

        ' An empty RFC also calls ActivarInactivar_controles(False) before taking focus back.
        If txtRfc.Text = "" Then Beep() : ErrorProv.SetError(txtRfc, MsgErr(0)) : ActivarInactivar_controles(False) : txtRfc.Focus() : Return False
        ErrorProv.SetError(txtRfc, "")

        ' strTemporal keeps the accepted text for later use by the form.
        strTemporal = txtRfc.Text


        Return True
    End Function
    Private Function Valida_ClaveCiudad() As Boolean

        If ctxtClaveCiudad.Text = "" Then Beep() : ErrorProv.SetError(ctxtClaveCiudad, MsgErr(0)) : Return False
        ErrorProv.SetError(ctxtClaveCiudad, "")
        Return True
    End Function
    Private Function Valida_ClaveCiudad2() As Boolean

        If txtCveCiu.Text = "" Then Beep() : ErrorProv.SetError(txtCveCiu, MsgErr(0)) : Return False
        ErrorProv.SetError(txtCveCiu, "")

        Return True
    End Function
    Private Function Valida_RegistroCiudad() As Boolean
        ' Used after Leer_Ciudad: an empty label means no row matched the key.
        If lblCiudad.Text = "" Then Beep() : ErrorProv.SetError(ctxtClaveCiudad, MsgErr(6)) : Return False
        ErrorProv.SetError(ctxtClaveCiudad, "")

        Return True
    End Function
    Private Function Valida_ClaveIva() As Boolean

        ' IsNumeric rejects empty text and mixed input such as "1a", so Leer_Iva only runs for a
        ' numeric key.
        If IsNumeric(ctxtClaveIva.Text) = False Then Beep() : ErrorProv.SetError(ctxtClaveIva, MsgErr(2)) : Return False
        ErrorProv.SetError(ctxtClaveIva, "")

        Return True
    End Function
    Private Function Valida_RegistroIva() As Boolean
        If lblIva.Text = "" Then Beep() : ErrorProv.SetError(ctxtClaveIva, MsgErr(7)) : Return False
        ErrorProv.SetError(ctxtClaveIva, "")

        Return True
    End Function
    ''' <summary>
    ''' Callers must set strTipo and strActividad before calling, because both are copied into
    ''' claRegSeg along with the signed-in user's number and name.
    ''' </summary>
    Private Sub Registra_seguridad()
        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad
        claRegSeg.Registra_Seguridad()
    End Sub
    ''' <summary>
    ''' bolFac becomes True when any rfcFacturas row carries the client in txtCli. It is reset
    ''' first, so a query error leaves it False.
    ''' </summary>
    Private Sub Leer_CdxFactura()

        bolFac = False

        Try

            cnnBDRfcFolio.ConnectionString = modstrcnnBDRFC
            cnnBDRfcFolio.Open()
            strFolioF = "SELECT * FROM rfcFacturas WHERE rfcFacturas_Cli = @Cli"
            cmdFolioF = New SqlCommand(strFolioF, cnnBDRfcFolio)
            ' Raw txtCli.Text is passed rather than ParametroStr, so a blank client is sent as an
            ' empty string, not NULL.
            cmdFolioF.Parameters.AddWithValue("@Cli", txtCli.Text)
            dapFolioF.SelectCommand = New SqlCommand(strFolioF, cnnBDRfcFolio)
            dapFolioF.SelectCommand.Parameters.AddWithValue("@Cli", txtCli.Text)
            darFolioF = cmdFolioF.ExecuteReader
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
    Private Function Validar_Rfc() As Boolean

        mCliRfc = txtRfc.Text.Trim
        ' Text equal to mRfcPubNa or mRfcPubEx skips cleanup and the check digit entirely.
        If mCliRfc = mRfcPubNa Or mCliRfc.Trim = mRfcPubEx Then Return True

        strRfc = txtRfc.Text.Trim

        ' cambiar espacio por nulo

        Try
            ' Strips separators and punctuation, so "ABC-123456-XY9" becomes "ABC123456XY9". The
            ' cleaned text is written back to txtRfc and mCliRfc even when the RFC is later
            ' rejected.
            strRfc = Replace(strRfc, "  ", "")
            strRfc = Replace(strRfc, " ", "")
            strRfc = Replace(strRfc, "-", "")
            strRfc = Replace(strRfc, ".", "")
            strRfc = Replace(strRfc, ",", "")
            strRfc = Replace(strRfc, "'", "")

            strRfc = Replace(strRfc, "/", "")
            strRfc = Replace(strRfc, "\", "")
            strRfc = Replace(strRfc, "@", "")

        Catch ex As Exception

        End Try

        '' Rfc no más de 13 posiciones
        mCliRfc = strRfc
        txtRfc.Text = strRfc
        ' Twelve characters get a leading space so both lengths line up on 13 positions with the
        ' check digit last. Length 0 gets its own message, and every length other than 12 or 13 is
        ' rejected.
        Select Case Len(strRfc)
            Case 0
                MessageBox.Show("No tiene Rfc asignado el Receptor." + Chr(13) + _
                                "No se permite Facturar a este cliente." + Chr(13), "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Case 12
                strRfc = " " + strRfc
            Case 13
            Case Else
                MessageBox.Show("El RFC es inválido" + Chr(13) + _
                                "No se permite Facturar a este cliente." + Chr(13), "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
        End Select



        ' Algoritmo para el cálculo del digito de verificación
        For intKI = 1 To 13
            intVal(intKI) = 0
        Next
        ' Each of the first 12 characters is worth its zero-based position in strVecDv: '0' to '9'
        ' give 0 to 9, 'A' gives 10, '&' gives 24, and the padding space gives 37.
        strVecDv = "0123456789ABCDEFGHIJKLMN&OPQRSTUVWXYZ Ñ"
        For intKI = 1 To 12
            ' para convertir el letra ñ en &
            If Mid(strRfc, intKI, 1) = "ñ" Or Mid(strRfc, intKI, 1) = "&" Then intVal(intKI) = 24 : GoTo SigDig
            bolExiste = (1 = 0)
            For intKJ = 1 To 39
                If Mid(strVecDv, intKJ, 1) = Mid(strRfc, intKI, 1) Then intVal(intKI) = intKJ - 1 : bolExiste = (1 = 1) : Exit For
            Next
            ' A character that isn't in strVecDv counts as 0.
            If bolExiste = (1 = 0) Then intVal(intKI) = 0
SigDig:
        Next
        ' multiplicar el valor por la posición, después sumar los valores
        intTot = 0
        ' Weights run from 13 for the first character down to 2 for the twelfth.
        For intKI = 1 To 12
            intTot = intTot + (intVal(intKI) * (13 - intKI + 1))
        Next
        ' A remainder of 0 gives digit "0"; otherwise 11 minus the remainder, with 10 written as
        ' "A". A total of 100 leaves 1 and gives "A"; a total of 103 leaves 4 and gives "7".
        intRes = intTot Mod 11
        If intRes = 0 Then
            strDv = intRes.ToString.Trim
        Else
            strDv = (11 - intRes).ToString.Trim
            If strDv = "10" Then strDv = "A"
        End If
        ' The computed digit must equal the 13th character, which for a padded 12-character RFC is
        ' its last character.
        If strDv <> Mid(strRfc, 13, 1) Then MessageBox.Show("El RFC " + strRfc + " es inválido" + Chr(13) + _
            "No se permite Facturar a este cliente." + Chr(13), "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information) : Return False
        Return True
    End Function

    Private Sub cmsRfcNac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsRfcNac.Click
        ' Fills in the preset value that Validar_Rfc accepts without checking.
        txtRfc.Text = mRfcPubNa
        ctxtNombre.Focus()
    End Sub

    Private Sub cmsRfcExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsRfcExt.Click
        txtRfc.Text = mRfcPubEx
        ctxtNombre.Focus()
    End Sub

    ''' <summary>
    ''' Enter or Down left-pads the number to three digits, so "7" becomes "007". An empty box just
    ''' keeps focus.
    ''' </summary>
    Private Sub txtAddenda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtAddenda.Text) = 0 Then
                txtAddenda.Focus()
            Else
                txtAddenda.Text = StrDup((3 - Len(txtAddenda.Text)), "0") + txtAddenda.Text
            End If

        End If
    End Sub

    Private Sub txtAddenda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter, Tab and Esc are swallowed. Digits and other control keys such as Backspace are
        ' allowed, and every other key is blocked.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtAddenda_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Focus jumps to ctxtNombre as soon as the box reaches its MaxLength.
        If Len(txtAddenda.Text) = txtAddenda.MaxLength Then
            ctxtNombre.Focus()
        End If
    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(txtAddenda, "Número de addenda.  " + Chr(13) + _
            "Dejar en blanco si no requiere Addenda." + Chr(13) + "001  Compañía Ficticia.")
    End Sub

    Private Sub btnGrabarCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabarCli.Click
        Cursor.Current = Cursors.WaitCursor
        ' modClaveRfc is captured before validation, so it holds the typed RFC even when saving
        ' stops on an empty field.
        modClaveRfc = txtRfc.Text
        If ValidaCampos() = False Then Exit Sub
        ' Save, close the keyboard and close the form only after ValidaCampos passes.
        Proceso_grabar()
        Cursor.Current = Cursors.Default
        Cerrar_Teclado()
        Me.Close()
    End Sub


    Private Sub btnCanc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCanc.Click
        Cursor.Current = Cursors.WaitCursor
        Proceso_cancelar()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtCveCiu_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCveCiu.TextChanged
        ' The existence check runs only when exactly three characters have been typed.
        If Len(txtCveCiu.Text) = 3 Then Proceso_claveCiudad2()
    End Sub
    Private Sub Proceso_claveCiudad2()
        If Valida_ClaveCiudad2() = False Then Exit Sub
        Leer_Ciudad2()
        ' A key that already exists is refused and the panel is reset. A new key is locked, and
        ' the name fields and the city save button are opened.
        If bolExisteCiudad = True Then
            Beep()
            MessageBox.Show("Ya existe la ciudad", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCveCiu.Text = ""
            txtCveCiu.Enabled = True
            txtNomCiu.Enabled = False
            txtNomEdo.Enabled = False
            txtNomPai.Enabled = False
            btnGrabarCiu.Enabled = False
            txtCveCiu.Focus()
        Else
            txtCveCiu.Enabled = False
            txtNomCiu.Enabled = True
            txtNomEdo.Enabled = True
            txtNomPai.Enabled = True
            btnGrabarCiu.Enabled = True
            txtNomCiu.Focus()
        End If
    End Sub
    ''' <summary>
    ''' All four city fields are required, checked in order, and the first empty one gets MsgErr(0).
    ''' </summary>
    Private Function Valida_Ciudad() As Boolean
        If txtCveCiu.Text = "" Then Beep() : ErrorProv.SetError(txtCveCiu, MsgErr(0)) : Return False
        ErrorProv.SetError(txtCveCiu, "")
        If txtNomCiu.Text = "" Then Beep() : ErrorProv.SetError(txtNomCiu, MsgErr(0)) : Return False
        ErrorProv.SetError(txtNomCiu, "")
        If txtNomEdo.Text = "" Then Beep() : ErrorProv.SetError(txtNomEdo, MsgErr(0)) : Return False
        ErrorProv.SetError(txtNomEdo, "")
        If txtNomPai.Text = "" Then Beep() : ErrorProv.SetError(txtNomPai, MsgErr(0)) : Return False
        ErrorProv.SetError(txtNomPai, "")
        Return True
    End Function


End Class
