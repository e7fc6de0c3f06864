Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Partial Public Class frmKio_AltaClientes
    Inherits System.Windows.Forms.Form

#Region "Ciudades"
    ''' <summary>
    ''' Looks up the key in ctxtClaveCiudad and fills the city, state and country strings and
    ''' lblCiudad from the first matching row. lblCiudad is cleared first and is set only when a row
    ''' is read, so Valida_RegistroCiudad and ValidaCampos treat an empty label as "key not found".
    ''' On a database error a message box is shown and the label stays empty.
    ''' </summary>
    Private Sub Leer_Ciudad()
        Try
            ' These are reset before the query so a key that is not found leaves no values from an
            ' earlier lookup.
            lblCiudad.Text = ""
            strCiu = ""
            strEdo = ""
            strPai = ""
            cnnBDRfcCiudades.ConnectionString = modstrcnnBDRFC
            cnnBDRfcCiudades.Open()
            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @ClaveCiudad"
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRfcCiudades)
            cmdCiudades.Parameters.AddWithValue("@ClaveCiudad", ctxtClaveCiudad.Text)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRfcCiudades)
            dapCiudades.SelectCommand.Parameters.AddWithValue("@ClaveCiudad", ctxtClaveCiudad.Text)
            darCiudades = cmdCiudades.ExecuteReader
            If darCiudades.HasRows Then
                If darCiudades.Read Then
                    ' Columns are read by position from SELECT *, so ordinals 1, 2 and 3 must stay
                    ' city, state and country; btnGrabarCiu_Click inserts in that same order after
                    ' the key. Each read has its own empty Catch, so a NULL or non-text value
                    ' leaves just that one string empty and the other columns are still read.
                    Try
                        strCiu = darCiudades.GetString(1).Trim
                    Catch ex As Exception
                    End Try
                    strCiuX = strCiu

                    Try
                        strEdo = darCiudades.GetString(2).Trim
                    Catch ex As Exception
                    End Try
                    strEdoX = strEdo

                    ' Once a row is read the label is at least ", " even if both values are empty,
                    ' so the key still counts as found.
                    lblCiudad.Text = strCiu & ", " & strEdo
                    Try
                        strPai = darCiudades.GetString(3).Trim
                    Catch ex As Exception
                    End Try
                    strPaiX = strPai

                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If darCiudades IsNot Nothing Then darCiudades.Close()
            cnnBDRfcCiudades.Close()
            cnnBDRfcCiudades.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only checks whether the key typed in txtCveCiu already exists and sets bolExisteCiudad,
    ''' which Proceso_claveCiudad2 uses to block duplicate city keys.
    ''' </summary>
    Private Sub Leer_Ciudad2()
        Try
            ' The flag is cleared before the connection opens, so after a failed query it stays
            ' False and the key is handled as new.
            bolExisteCiudad = False
            lblCiudad.Text = ""
            strCiu = ""
            cnnBDRfcCiudades.ConnectionString = modstrcnnBDRFC
            cnnBDRfcCiudades.Open()
            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @ClaveCiudad"
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRfcCiudades)
            cmdCiudades.Parameters.AddWithValue("@ClaveCiudad", txtCveCiu.Text)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRfcCiudades)
            dapCiudades.SelectCommand.Parameters.AddWithValue("@ClaveCiudad", txtCveCiu.Text)
            darCiudades = cmdCiudades.ExecuteReader
            If darCiudades.HasRows Then
                If darCiudades.Read Then
                    bolExisteCiudad = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If darCiudades IsNot Nothing Then darCiudades.Close()
            cnnBDRfcCiudades.Close()
            cnnBDRfcCiudades.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' The order matters: the field must be non-empty before the lookup, and Valida_RegistroCiudad
    ''' tests the lblCiudad that Leer_Ciudad has just filled. Focus moves to the postal code only if
    ''' both checks pass.
    ''' </summary>
    Private Sub Proceso_claveCiudad()
        If Not Valida_ClaveCiudad() Then
            Exit Sub
        End If
        Leer_Ciudad()
        If Not Valida_RegistroCiudad() Then
            Exit Sub
        End If
        ctxtCp.Focus()
    End Sub
#End Region

#Region "Iva"

    ''' <summary>
    ''' Same three steps as Proceso_claveCiudad: a numeric check, the lookup into lblIva, then the
    ''' found check on that label before focus moves to cmbTipo.
    ''' </summary>
    Private Sub Proceso_claveIva()
        If Not Valida_ClaveIva() Then
            Exit Sub
        End If
        Leer_Iva()
        If Not Valida_RegistroIva() Then
            Exit Sub
        End If
        cmbTipo.Focus()
    End Sub

    ''' <summary>
    ''' lblIva is the only value cleared here. decIva keeps its previous value when no row is found,
    ''' so callers must test lblIva and not decIva.
    ''' </summary>
    Private Sub Leer_Iva()
        Try
            lblIva.Text = ""
            cnnBDRfcIvas.ConnectionString = modstrcnnBDRFC
            cnnBDRfcIvas.Open()
            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = @ClaveIva"
            cmdIvas = New SqlCommand(strIvas, cnnBDRfcIvas)
            cmdIvas.Parameters.AddWithValue("@ClaveIva", ctxtClaveIva.Text)
            dapIvas.SelectCommand = New SqlCommand(strIvas, cnnBDRfcIvas)
            dapIvas.SelectCommand.Parameters.AddWithValue("@ClaveIva", ctxtClaveIva.Text)
            darIvas = cmdIvas.ExecuteReader
            If darIvas.HasRows Then
                If darIvas.Read Then
                    ' The second column must be a decimal. Math.Round on a Decimal rounds half to
                    ' even, e.g. 16.005 becomes 16.00 and 16.015 becomes 16.02.
                    decIva = darIvas.GetDecimal(1)
                    decIva = Math.Round(decIva, 2)
                    lblIva.Text = decIva.ToString
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            cmdIvas.Dispose()
            dapIvas.Dispose()
            If darIvas IsNot Nothing Then darIvas.Close()
            cnnBDRfcIvas.Close()
            cnnBDRfcIvas.Dispose()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' intMensaje picks the dialog: 1 asks Yes/No and stores the answer in Respuesta, 2 only
    ''' informs. Any other value shows nothing and leaves Respuesta as it was.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
    End Sub

    ''' <summary>
    ''' Fields are checked from top to bottom and the first empty one returns False. Fields before
    ''' it have their error icons cleared, but later fields keep any icon set earlier.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        If ctxtNombre.Text = "" Then
            Beep()
            ' MsgErr is filled only by Msg_Error in this code, so that method has to run before
            ' any validation for the texts to appear.
            ErrorProv.SetError(ctxtNombre, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(ctxtNombre, "")
        End If
        If ctxtDomicilio.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtDomicilio, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(ctxtDomicilio, "")
        End If

        If txtNum.Text = "" Then
            Beep()
            ErrorProv.SetError(txtNum, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtNum, "")
        End If
        If ctxtColonia.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtColonia, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(ctxtColonia, "")
        End If

        If ctxtClaveCiudad.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveCiudad, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(ctxtClaveCiudad, "")
        End If
        ' The city key is also checked against the database here. This call refreshes lblCiudad
        ' and the city, state and country strings just before saving.
        Leer_Ciudad()
        If lblCiudad.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveCiudad, MsgErr(6))
            Return False
        Else
            ErrorProv.SetError(ctxtClaveCiudad, "")
        End If

        If ctxtCp.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtCp, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(ctxtCp, "")
        End If
        If txtMun.Text = "" Then
            Beep()
            ErrorProv.SetError(txtMun, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtMun, "")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Index 0 is the required-field text, 2 the numbers-only text, 6 the unknown city key and 7
    ''' the unknown IVA table, as used by the validators in this file.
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


#Region "Validadciones"

    ''' <summary>
    ''' An empty RFC returns False. A non-empty one is copied to strTemporal before returning True.
    ''' </summary>
    Private Function Valida_Rfc() As Boolean
        If txtRfc.Text = "" Then
            Beep()
            ErrorProv.SetError(txtRfc, MsgErr(0))
            ' The other controls are disabled on an empty RFC, so data entry cannot go on until an
            ' RFC is typed.
            ActivarInactivar_controles(False)
            txtRfc.Focus()
            Return False
        Else
            ErrorProv.SetError(txtRfc, "")
            strTemporal = txtRfc.Text
        End If
        Return True
    End Function

    ''' <summary>
    ''' Only checks that the field is not empty; whether the key exists is left to Leer_Ciudad and
    ''' Valida_RegistroCiudad.
    ''' </summary>
    Private Function Valida_ClaveCiudad() As Boolean
        If ctxtClaveCiudad.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveCiudad, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(ctxtClaveCiudad, "")
        End If
        Return True
    End Function

    Private Function Valida_ClaveCiudad2() As Boolean
        If txtCveCiu.Text = "" Then
            Beep()
            ErrorProv.SetError(txtCveCiu, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtCveCiu, "")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Depends on Leer_Ciudad having run first, because an empty lblCiudad is the only sign that
    ''' the key was not found.
    ''' </summary>
    Private Function Valida_RegistroCiudad() As Boolean
        If lblCiudad.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveCiudad, MsgErr(6))
            Return False
        Else
            ErrorProv.SetError(ctxtClaveCiudad, "")
        End If
        Return True
    End Function

    ''' <summary>
    ''' IsNumeric accepts any text that converts to a number, so values such as "1.5" also pass this
    ''' check.
    ''' </summary>
    Private Function Valida_ClaveIva() As Boolean
        If Not IsNumeric(ctxtClaveIva.Text) Then
            Beep()
            ErrorProv.SetError(ctxtClaveIva, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(ctxtClaveIva, "")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Depends on Leer_Iva having run first, because an empty lblIva means no IVA row was read.
    ''' </summary>
    Private Function Valida_RegistroIva() As Boolean
        If lblIva.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveIva, MsgErr(7))
            Return False
        Else
            ErrorProv.SetError(ctxtClaveIva, "")
        End If
        Return True
    End Function
#End Region

#Region "Datos seg"
    ''' <summary>
    ''' strTipo and strActividad must be set by the caller before this runs, as btnGrabarCiu_Click
    ''' does with "A" and a description of the new city.
    ''' </summary>
    Private Sub Registra_seguridad()
        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad
        claRegSeg.Registra_Seguridad()
    End Sub
#End Region

#Region "lee Cuentas por Seguir"
    ''' <summary>
    ''' Sets bolFac when the client in txtCli has at least one invoice row. HasRows is enough, so no
    ''' row is read. bolFac is cleared before the Try, so a failed query leaves it False.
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
            darFolioF = cmdFolioF.ExecuteReader
            If darFolioF.HasRows Then
                bolFac = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            cmdFolioF.Dispose()
            dapFolioF.Dispose()
            If darFolioF IsNot Nothing Then darFolioF.Close()
            cnnBDRfcFolio.Close()
            cnnBDRfcFolio.Dispose()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Checks the RFC check digit. It returns False after showing its own message box, so callers
    ''' only need to stop.
    ''' </summary>
    Private Function Validar_Rfc() As Boolean
        mCliRfc = txtRfc.Text.Trim
        ' The two public RFC values are accepted as they are and skip the check-digit calculation.
        If mCliRfc = mRfcPubNa Or mCliRfc.Trim = mRfcPubEx Then
            Return True
        End If
        strRfc = txtRfc.Text.Trim
        Try
            ' Spaces, hyphens, dots, commas and apostrophes are removed, so "ABC-010101-AB1" is
            ' checked as "ABC010101AB1".
            strRfc = VB.Replace(strRfc, "  ", "")
            strRfc = VB.Replace(strRfc, " ", "")
            strRfc = VB.Replace(strRfc, "-", "")
            strRfc = VB.Replace(strRfc, ".", "")
            strRfc = VB.Replace(strRfc, ",", "")
            strRfc = VB.Replace(strRfc, "'", "")
        Catch ex As Exception

        End Try

        ' Twelve characters are padded at the front to thirteen so the weights below line up with
        ' positions 1 to 13. Thirteen characters are used as they are, and any other length is
        ' rejected.
        Select Case VB.Len(strRfc)
            Case 0
                MessageBox.Show("No tiene Rfc asignado el Receptor." & vbCr & "No se permite Facturar a este cliente." & vbCr, "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Case 12
                ' The leading space takes value 37 in strVecDv, so at weight 13 it adds 481 to the
                ' total.
                strRfc = " " & strRfc
            Case 13

            Case Else
                MessageBox.Show("El RFC es inválido" & vbCr & "No se permite Facturar a este cliente." & vbCr, "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
        End Select

        ' intVal is reset so that no value from an earlier call is carried into the sum.
        For intKI = 1 To 13
            intVal(intKI) = 0
        Next intKI

        ' Each character's value is its zero-based position in this string: 0 to 9 for digits,
        ' A=10 up to N=23, &=24, O=25 up to Z=36, space=37 and Ñ=38.
        strVecDv = "0123456789ABCDEFGHIJKLMN&OPQRSTUVWXYZ Ñ"
        For intKI = 1 To 12
            ' Lowercase ñ and & are set to 24 directly. Any other character that is not found in
            ' strVecDv counts as 0.
            If VB.Mid(strRfc, intKI, 1) = "ñ" Or VB.Mid(strRfc, intKI, 1) = "&" Then
                intVal(intKI) = 24
            Else
                bolExiste = False
                For intKJ = 1 To 39
                    If VB.Mid(strVecDv, intKJ, 1) = VB.Mid(strRfc, intKI, 1) Then
                        intVal(intKI) = intKJ - 1
                        bolExiste = True
                        Exit For
                    End If
                Next intKJ
                If Not bolExiste Then
                    intVal(intKI) = 0
                End If
            End If
        Next
        intTot = 0
        For intKI = 1 To 12
            ' The weight is 14 minus the position, so the first character is multiplied by 13 and
            ' the twelfth by 2. The thirteenth character is the check digit and is not summed.
            intTot = intTot + (intVal(intKI) * (13 - intKI + 1))
        Next intKI
        ' Worked example: a total of 121 gives a remainder of 0 and the digit "0". A total of 100
        ' gives a remainder of 1, then 11 - 1 = 10, which is written as "A".
        intRes = intTot Mod 11
        If intRes = 0 Then
            strDv = intRes.ToString.Trim
        Else
            strDv = (11 - intRes).ToString.Trim
            If strDv = "10" Then strDv = "A"
        End If
        ' The computed digit is compared with the thirteenth character as text, so a lowercase "a"
        ' does not match "A".
        If strDv <> VB.Mid(strRfc, 13, 1) Then
            MessageBox.Show("El RFC " & strRfc & " es inválido" & vbCr & "No se permite Facturar a este cliente." & vbCr, "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return True
    End Function

#Region "RFC publico"


    Private Sub cmsRfcNac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsRfcNac.Click
        txtRfc.Text = mRfcPubNa
        ctxtNombre.Focus()
    End Sub

    Private Sub cmsRfcExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsRfcExt.Click
        txtRfc.Text = mRfcPubEx
        ctxtNombre.Focus()
    End Sub
#End Region


#Region "Addenda"
    ''' <summary>
    ''' Enter or Down pads a non-empty value with leading zeros to three digits, e.g. "7" becomes
    ''' "007". The text must be at most three characters long, or StrDup would get a negative count.
    ''' </summary>
    Private Sub txtAddenda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtAddenda.Text) = 0 Then
                txtAddenda.Focus()
            Else
                txtAddenda.Text = StrDup(3 - Len(txtAddenda.Text), "0") & txtAddenda.Text
            End If
        End If
    End Sub

    Private Sub txtAddenda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter, Tab and Esc are swallowed first, because they are control characters and the
        ' branch below would let them through.
        If e.KeyChar = ControlChars.Cr Or e.KeyChar = ControlChars.Tab Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        Else
            ' Digits and other control keys such as Backspace pass through, and every other key is
            ' rejected.
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtAddenda_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The zero padding in txtAddenda_KeyDown also raises this event, so reaching MaxLength
        ' that way moves focus on as well.
        If Len(txtAddenda.Text) = txtAddenda.MaxLength Then
            ctxtNombre.Focus()
        End If
    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(txtAddenda, "Número de addenda.  " & vbCr & "Dejar en blanco si no requiere Addenda." & vbCr & _
                            "001  Aceros Industriales Ejemplo.")
    End Sub
#End Region


    ''' <summary>
    ''' modClaveRfc is set before validation, so it holds the typed RFC even when saving stops at an
    ''' empty field.
    ''' </summary>
    Private Sub btnGrabarCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabarCli.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        modClaveRfc = txtRfc.Text
        If Not ValidaCampos() Then
            Exit Sub
        End If
        Proceso_grabar()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' As in btnCerrar_Click, the on-screen keyboard is closed before the form so it is not
        ' left running.
        Cerrar_Teclado()
        Me.Close()
    End Sub

    Private Sub btnCanc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCanc.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Proceso_cancelar()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

#Region "ciudades 2 nuevas"
    ''' <summary>
    ''' The lookup runs only when exactly three characters are present. Clearing the box after a
    ''' duplicate raises this event with length 0, so no lookup runs then.
    ''' </summary>
    Private Sub txtCveCiu_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCveCiu.TextChanged
        If Len(txtCveCiu.Text) = 3 Then
            Proceso_claveCiudad2()
        End If
    End Sub

    ''' <summary>
    ''' This switches between two states. An existing key sends the user back to key entry, and a
    ''' new key locks the key and opens the name fields and the save button.
    ''' </summary>
    Private Sub Proceso_claveCiudad2()
        If Not Valida_ClaveCiudad2() Then
            Exit Sub
        End If
        Leer_Ciudad2()
        If bolExisteCiudad Then
            Beep()
            MessageBox.Show("Ya existe la ciudad", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Clearing the key and disabling the name fields and save button means nothing can be
            ' saved under a key that is already in use.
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
    ''' Fields are checked in order and only the first empty one gets an error icon.
    ''' </summary>
    Private Function Valida_Ciudad() As Boolean
        If txtCveCiu.Text = "" Then
            Beep()
            ErrorProv.SetError(txtCveCiu, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtCveCiu, "")
        End If
        If txtNomCiu.Text = "" Then
            Beep()
            ErrorProv.SetError(txtNomCiu, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtNomCiu, "")
        End If
        If txtNomEdo.Text = "" Then
            Beep()
            ErrorProv.SetError(txtNomEdo, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtNomEdo, "")
        End If
        If txtNomPai.Text = "" Then
            Beep()
            ErrorProv.SetError(txtNomPai, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtNomPai, "")
        End If

        Return True
    End Function

    ''' <summary>
    ''' The three name checks show message boxes instead of ErrorProv icons and stop at the first
    ''' empty field. The key itself is not checked here, because the key box only leaves this state
    ''' through Proceso_claveCiudad2.
    ''' </summary>
    Private Sub btnGrabarCiu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabarCiu.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        If txtNomCiu.Text = "" Then
            Beep()
            MessageBox.Show("Debe indicar el nombre de la ciudad", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNomCiu.Focus()
            Exit Sub
        End If
        If txtNomEdo.Text = "" Then
            Beep()
            MessageBox.Show("Debe indicar el nombre del estado", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNomEdo.Focus()
            Exit Sub
        End If
        If txtNomPai.Text = "" Then
            Beep()
            MessageBox.Show("Debe indicar el nombre del país", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNomPai.Focus()
            Exit Sub
        End If
        Try
            ' VALUES has no column list, so the order key, city, state, country must match the
            ' table, the same order Leer_Ciudad reads by ordinal.
            strCiudades = "INSERT INTO RfcCiudades VALUES (" & PreparaStr(txtCveCiu.Text) & "," & _
                PreparaStr(txtNomCiu.Text) & "," & PreparaStr(txtNomEdo.Text) & "," & PreparaStr(txtNomPai.Text) & ")"
            dapCiudades.InsertCommand = New SqlCommand(strCiudades, cnnBDRfc)
            ' The SQL text is passed on through strDatos to Actualiza_datos, which runs it.
            strDatos = strCiudades
            Actualiza_datos()
            ' The security log is written only when the insert raised no exception, because an
            ' error jumps to the Catch first.
            strTipo = "A"
            strActividad = "Alta: Ciudad, " & txtCveCiu.Text & ", " & txtNomCiu.Text
            Registra_seguridad()
            Beep()
        Catch ex As Exception
            MessageBox.Show("Error al insertar ciudad: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCiudades.Dispose()
        End Try
        ' The reset runs whether or not the insert worked, so the panel always goes back to key
        ' entry afterwards.
        txtCveCiu.Text = ""
        txtNomCiu.Text = ""
        txtNomEdo.Text = ""
        ' The country box is refilled with "MEXICO" as the default for the next city.
        txtNomPai.Text = "MEXICO"
        txtCveCiu.Enabled = True
        txtNomCiu.Enabled = False
        txtNomEdo.Enabled = False
        txtNomPai.Enabled = False
        btnGrabarCiu.Enabled = False
        txtCveCiu.Focus()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

#End Region

#Region "Tabla de IVA"
    ''' <summary>
    ''' Needs a non-empty mTabIva and a matching RfcIvas row from Leer_Iva2. Either failure shows a
    ''' message and sets bolError.
    ''' </summary>
    Private Sub Proceso_Iva()
        If Not Valida_Iva() Then
            ' bolError is only ever set to True here, so the caller must clear it before calling
            ' if it checks the flag afterwards.
            bolError = True
            Exit Sub
        End If
        Leer_Iva2()
        If Not bolExiste Then
            Beep()
            MessageBox.Show("No existe la tabla de iva asignada en parámetros", "No autorizado...")
            bolError = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' An empty mTabIva stops Proceso_Iva before any database lookup is made.
    ''' </summary>
    Private Function Valida_Iva() As Boolean
        If mTabIva = "" Then
            Beep()
            MessageBox.Show("Debe asignar una tabla de iva en parámetros", "No autorizado...")
            Return False
        End If
        Return True
    End Function
#End Region
End Class
