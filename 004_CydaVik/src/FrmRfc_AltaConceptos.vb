' Maintains rows of the RfcConceptos table, one per 4-character key typed into txtClaveConcepto.
' When the key reaches four characters, a lookup loads the row into the edit fields and sets
' bolExisteRegistro. Saving uses that flag to choose between UPDATE and INSERT, and first looks up
' the two Sat codes in RfcCatSat and RfcUniSat for the stored descriptions. Deleting is refused
' while rfcCardex holds rows for the key. All reads and writes share cnnBDRFC and receive their
' SQL through the class-level strings strConceptos and strDatos. Each successful write logs an
' audit entry and resets the form to key entry.
Imports System.Data.SqlClient
Public Class FrmRfc_AltaConceptos
    ''' <summary>
    ''' Shared by Leer_Concepto, Leer_Catalogo and Actualiza_datos. Each call sets the connection
    ''' string, opens, then closes and disposes in Finally, so these calls must run one after
    ''' another and never nested.
    ''' </summary>
    Dim cnnBDRFC As New SqlConnection
    ''' <summary>
    ''' A separate connection used only by Leer_Trans.
    ''' </summary>
    Dim cnnBDRFCTrans As New SqlConnection
    Dim dapConceptos As New SqlDataAdapter
    Dim darConceptos As SqlDataReader
    Dim dasConceptos As New DataSet
    Dim cmdConceptos As New SqlCommand
    ''' <summary>
    ''' Holds the SQL text for the next read or write. Leer_Catalogo executes whatever it contains,
    ''' so the caller must assign it first.
    ''' </summary>
    Dim strConceptos As String
    ''' <summary>
    ''' The statement that Actualiza_datos executes. Callers copy strConceptos into it just before
    ''' the call.
    ''' </summary>
    Dim strDatos As String
    Dim cmdDatos As New SqlCommand
    Dim dapTrans As New SqlDataAdapter
    Dim darTrans As SqlDataReader
    Dim cmdTrans As New SqlCommand
    Dim strTrans As String
    ''' <summary>
    ''' Set by Leer_Trans when rfcCardex returns any row for the key. CortarToolStripButton_Click
    ''' then refuses the delete.
    ''' </summary>
    Dim bolExiste As Boolean
    ''' <summary>
    ''' True only after Leer_Concepto has read a row. Proceso_grabar uses it to pick UPDATE (True)
    ''' or INSERT (False).
    ''' </summary>
    Dim bolExisteRegistro As Boolean
    ''' <summary>
    ''' Selects the message in Exhibe_mensaje. For value 1, Respuesta receives the Yes/No answer.
    ''' </summary>
    Dim intMensaje As Integer
    Dim Respuesta
    ''' <summary>
    ''' Set by Actualiza_datos. Callers test it right after the call to skip the audit entry and
    ''' keep the form as it is.
    ''' </summary>
    Dim bolError As Boolean
    Dim intI As Integer
    Dim strTemporal As String
    ''' <summary>
    ''' Slots 0 to 7 are filled by Msg_Error. The validators reference slots 0, 2 and 6 by position.
    ''' </summary>
    Dim MsgErr(10) As String
    ''' <summary>
    ''' Output of Leer_Catalogo and Leer_Concepto: column 1 of the first row, trimmed, or "" when
    ''' the row or value is missing.
    ''' </summary>
    Dim strDesc As String
    Dim strUnid As String
    Dim strCveSat As String
    Dim strUniSat As String
    Dim strCveProdSat As String
    Dim strCveUnidSat As String
    Dim strCtaPred As String
    Dim decPre As Decimal
    ''' <summary>
    ''' Sat descriptions written to the last two columns on save. They are loaded by Leer_Concepto
    ''' and by the picker handlers, but Proceso_grabar overwrites both from the catalog lookups
    ''' before writing.
    ''' </summary>
    Dim strCveSatDes As String
    Dim strUniSatDes As String
    Dim claRegSeg As New claseRegistraSeguridad

#Region "Eventos de la forma"

    Private Sub FrmRfc_AltaConceptos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cleared so that Proceso_consultarConceptos reads an empty value as "nothing chosen"
        ' until the catalog picker sets it.
        modClaveConcepto = ""
        ' Must run before any validation, because the ErrorProvider texts come from MsgErr.
        Msg_Error()
        Inicializar_camposTxt()
        ' Only the key box stays usable at start. Inicializar_camposTxt has already disabled the
        ' Sat buttons.
        ActivarInactivar_controles(False)
        Tool_tips()
        strCveSatDes = ""
        strUniSatDes = ""

        Dim f As New claseResizeForm
        f.ResizeForm(Me, mWidht, mHeight)
        CenterToScreen()

        'Exhibir imagen
        Dim clase As New claseLogoSierra
        clase.clase_ExhibeLogo()
        ' The logo and the icon are each assigned inside their own Try, so a missing image leaves
        ' the default and the form still loads.
        Try
            PicLogo.Image = clase.clase_picLogo1c
        Catch ex As Exception

        End Try

        Try
            Me.Icon = clase.clase_icon
        Catch ex As Exception

        End Try

        txtClaveConcepto.Focus()
    End Sub

    Private Sub mncConsultarConceptos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncConsultarConceptos.Click
        Proceso_consultarConceptos()
    End Sub

#End Region

#Region "Eventos de los controles"

    Private Sub txtClaveConcepto_TextChanged(sender As Object, e As EventArgs) Handles txtClaveConcepto.TextChanged
        ' The lookup fires only when the text is exactly four characters long. The key box is then
        ' locked so the key cannot change under a loaded record. Clearing the box gives length 0,
        ' so no lookup runs.
        If Len(txtClaveConcepto.Text) = 4 Then
            Proceso_claveconcepto()
            txtClaveConcepto.Enabled = False
        End If
    End Sub

    Private Sub txtClaveConcepto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtClaveConcepto.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            ' Left-pads with zeros to four characters. For example, "7" becomes "0007" and an
            ' empty box becomes "0000". The assignment raises TextChanged with length 4, which
            ' runs the lookup.
            txtClaveConcepto.Text = StrDup(4 - Len(txtClaveConcepto.Text.Trim), "0") + txtClaveConcepto.Text.Trim
        End If
    End Sub

    Private Sub ctxtDescripcion_KeyUp(sender As Object, e As KeyEventArgs) Handles ctxtDescripcion.KeyUp
        ' Up or Escape in the description abandons the edit without saving and returns to key
        ' entry.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Inicializar_camposTxt()
            ActivarInactivar_controles(False)
            txtClaveConcepto.Enabled = True
            txtClaveConcepto.Focus()
        End If
    End Sub

    Private Sub cTxtUnitario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            ' Shows the price with four decimals, so "12.5" becomes "12.5000". CDbl throws if the
            ' text is not numeric.
            ctxtUnitario.Text = Format(CDbl(ctxtUnitario.Text), "#,##0.0000")
        End If
    End Sub
#End Region

#Region "Procesos"
    Private Sub Proceso_grabar()
        ' On a failed validation the form is left untouched, with the ErrorProvider icon on the
        ' offending field.
        If Not ValidaCampos() Then
            Exit Sub
        Else
            'Leer descripcion de conceptos
            strConceptos = "SELECT * FROM RfcCatSat WHERE RfcCatSat_Cve = " + PreparaStr(txtCveSat.Text)
            ' Leer_Catalogo leaves the catalog description in strDesc. An empty code becomes NULL
            ' through PreparaStr, which matches no row, so the description stays "".
            Leer_Catalogo()
            strCveSatDes = strDesc

            ' Same lookup for the unit code. This replaces any description chosen earlier through
            ' the unit picker.
            strConceptos = "SELECT * FROM RfcUniSat WHERE RfcUniSat_Cve = " + PreparaStr(txtUniSat.Text)
            Leer_Catalogo()
            strUniSatDes = strDesc
        End If
        Try
            ' The flag comes from the most recent Leer_Concepto call for this key.
            If bolExisteRegistro Then
                ' CDec then CStr drops the group separators, so "1,234.5000" is sent as
                ' '1234.5000' under a culture that groups digits with commas. ValidaCampos has
                ' already checked IsNumeric.
                strConceptos = "UPDATE RfcConceptos SET RfcConceptos_Descripcion = " + PreparaStr(ctxtDescripcion.Text) + _
                " ,RfcConceptos_Unitario = " + PreparaStr(CStr(CDec(ctxtUnitario.Text))) + _
                " ,RfcConceptos_Unidad = " + PreparaStr(txtUni.Text) + _
                " ,RfcConceptos_CveSat = " + PreparaStr(txtCveSat.Text) + _
                " ,RfcConceptos_UniSat = " + PreparaStr(txtUniSat.Text) + _
                " ,RfcConceptos_CtaPredial = " + PreparaStr(txtCtaPredial.Text) + _
                " ,RfcConceptos_CveSatDes = " + PreparaStr(strCveSatDes) + _
                " ,RfcConceptos_UniSatDes = " + PreparaStr(strUniSatDes) + _
                " WHERE RfcConceptos_ClaveConcepto = " + PreparaStr(txtClaveConcepto.Text)
                dapConceptos.UpdateCommand = New SqlCommand(strConceptos, cnnBDRFC)

                strDatos = strConceptos
                ' Actualiza_datos shows its own errors and does not rethrow. It sets bolError, so
                ' the audit entry, beep and reset below are skipped when the statement fails.
                Actualiza_datos()
                If bolError Then Exit Sub
                ' Only an update records the saved key in modClaveConcepto.
                modClaveConcepto = txtClaveConcepto.Text
                ' The audit type codes are "M" for an update, "A" for an insert and "B" for a
                ' delete. The caller sets strTipo and strActividad before Registra_seguridad reads
                ' them.
                strTipo = "M"
                strActividad = "Modificación: Concepto, " + txtClaveConcepto.Text + ", " + ctxtDescripcion.Text
                Registra_seguridad()
                Beep()
            Else
                ' Values are positional: key, description, price, unit, CveSat, UniSat,
                ' CtaPredial, CveSatDes, UniSatDes. This matches the column ordinals 0 to 8 that
                ' Leer_Concepto reads.
                strConceptos = "INSERT INTO RfcConceptos VALUES (" + PreparaStr(txtClaveConcepto.Text) + "," + PreparaStr(ctxtDescripcion.Text) + "," + _
                PreparaStr(CStr(CDec(ctxtUnitario.Text))) + "," + PreparaStr(txtUni.Text) + "," + PreparaStr(txtCveSat.Text) + "," + PreparaStr(txtUniSat.Text) + "," + _
                PreparaStr(txtCtaPredial.Text) + "," + PreparaStr(strCveSatDes) + "," + PreparaStr(strUniSatDes) + ")"
                strDatos = strConceptos
                Actualiza_datos()
                If bolError Then Exit Sub
                strTipo = "A"
                strActividad = "Alta: Concepto, " + txtClaveConcepto.Text + ", " + ctxtDescripcion.Text
                Registra_seguridad()
                Beep()
            End If
        Catch ex As Exception
            ' A conversion error lands here. Unlike a failed statement (bolError), it still lets
            ' the form reset below.
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapConceptos.Dispose()
        End Try
        ' Reached after success or a caught exception. The Exit Sub paths skip it, so the user can
        ' correct the data.
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        txtClaveConcepto.Enabled = True
        txtClaveConcepto.Focus()
    End Sub

    Private Sub Proceso_cancelar()
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        txtClaveConcepto.Enabled = True
        txtClaveConcepto.Focus()
    End Sub

    ''' <summary>
    ''' Deletes only when the user answers Yes. The form is cleared either way, unless the delete fails.
    ''' </summary>
    Private Sub Proceso_borrar()
        ' Value 1 makes Exhibe_mensaje show the Yes/No prompt and store the answer in Respuesta.
        intMensaje = 1
        Exhibe_mensaje()
        If Respuesta = MsgBoxResult.Yes Then
            Try
                ' The key comes from the locked key box, so it matches the record shown.
                strConceptos = "DELETE RfcConceptos WHERE RfcConceptos_ClaveConcepto = " + PreparaStr(txtClaveConcepto.Text)
                dapConceptos.DeleteCommand = New SqlCommand(strConceptos, cnnBDRFC)
                strDatos = strConceptos
                Actualiza_datos()
                If bolError Then Exit Sub
                strTipo = "B"
                strActividad = "Baja: Concepto, " + txtClaveConcepto.Text + ", " + ctxtDescripcion.Text
                Registra_seguridad()
                Beep()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapConceptos.Dispose()
            End Try
        End If
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        txtClaveConcepto.Enabled = True
        txtClaveConcepto.Focus()
    End Sub

    Private Sub Proceso_consultarConceptos()
        Dim frm As New frmRfc_CatalogoConceptos
        ' Modal catalog picker. Its result comes back through modClaveConcepto, and "" means
        ' nothing was chosen.
        frm.ShowDialog()
        frm.Dispose()
        If modClaveConcepto = "" Then
            txtClaveConcepto.Focus()
        Else
            ' With a four-character key, this assignment raises txtClaveConcepto_TextChanged,
            ' which already runs Proceso_claveconcepto. The lines below then read the row again
            ' and set focus for editing.
            txtClaveConcepto.Text = modClaveConcepto
            ActivarInactivar_controles(True)
            Leer_Concepto()
            txtClaveConcepto.Enabled = False
            ctxtDescripcion.Focus()
            ' Trims and selects the description so that typing replaces it.
            ctxtDescripcion.Text = Trim(ctxtDescripcion.Text)
            ctxtDescripcion.SelectAll()
        End If
    End Sub

    Private Sub Proceso_claveconcepto()
        ' An empty key only sets the ErrorProvider. The fields stay disabled.
        If Not (Valida_ClaveConcepto()) Then Exit Sub
        ActivarInactivar_controles(True)
        Leer_Concepto()
        ' The Sat buttons are enabled only once a key has been accepted.
        HabilitarInhabilitar_Botones(True)
    End Sub
#End Region

#Region "Lectura de datos"
    Private Sub Leer_Concepto()
        Try
            ' Reset first, so a missing row or a failed read makes the next save an INSERT.
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            ' Column ordinals read below: 1 description, 2 price, 3 unit, 4 CveSat, 5 UniSat, 6
            ' CtaPredial, 7 CveSatDes, 8 UniSatDes.
            strConceptos = "SELECT * FROM RfcConceptos WHERE RfcConceptos_ClaveConcepto = " + PreparaStr(txtClaveConcepto.Text)
            cmdConceptos = New SqlCommand(strConceptos, cnnBDRFC)
            dapConceptos.SelectCommand = New SqlCommand(strConceptos, cnnBDRFC)
            darConceptos = cmdConceptos.ExecuteReader
            ' Leer unicamente un registro para verificar si existe
            If darConceptos.HasRows Then
                ' When no row exists, the boxes keep their current values. After a reset that
                ' means blanks and 0.0000, ready for a new record.
                If darConceptos.Read Then
                    ' Each column is read in its own Try. A NULL makes GetString or GetDecimal
                    ' throw, and that column alone becomes "" or 0 while the rest still load.
                    Try
                        strDesc = darConceptos.GetString(1).Trim
                    Catch ex As Exception
                        strDesc = ""
                    End Try
                    ctxtDescripcion.Text = strDesc
                    Try
                        decPre = darConceptos.GetDecimal(2)
                    Catch ex As Exception
                        decPre = 0
                    End Try
                    ' The display uses 4 decimals, like a cleared form. For example,
                    ' 1234.5 is shown as "1,234.5000".
                    ctxtUnitario.Text = Format(decPre, "#,##0.0000")
                    Try
                        strUnid = darConceptos.GetString(3).Trim
                    Catch ex As Exception
                        strUnid = ""
                    End Try
                    txtUni.Text = strUnid
                    Try
                        strCveSat = darConceptos.GetString(4).Trim
                    Catch ex As Exception
                        strCveSat = ""
                    End Try
                    txtCveSat.Text = strCveSat
                    Try
                        strUniSat = darConceptos.GetString(5).Trim
                    Catch ex As Exception
                        strUniSat = ""
                    End Try
                    txtUniSat.Text = strUniSat
                    Try
                        strCtaPred = darConceptos.GetString(6).Trim
                    Catch ex As Exception
                        strCtaPred = ""
                    End Try
                    txtCtaPredial.Text = strCtaPred
                    Try
                        ' The two descriptions are not shown in any box. They are kept only in the
                        ' fields for the next save.
                        strCveSatDes = darConceptos.GetString(7).Trim
                    Catch ex As Exception
                        strCveSatDes = ""
                    End Try
                    Try
                        strUniSatDes = darConceptos.GetString(8).Trim
                    Catch ex As Exception
                        strUniSatDes = ""
                    End Try
                    ' Set only after the whole row has been copied into the form.
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdConceptos.Dispose()
            dapConceptos.Dispose()
            If darConceptos IsNot Nothing Then darConceptos.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    Private Sub Leer_Catalogo()
        Try
            ' Reset first, so the caller sees "" when no row matches or the query fails.
            strDesc = ""
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            ' Executes whatever strConceptos holds and expects the description in the second
            ' column.
            cmdConceptos = New SqlCommand(strConceptos, cnnBDRFC)
            dapConceptos.SelectCommand = New SqlCommand(strConceptos, cnnBDRFC)
            darConceptos = cmdConceptos.ExecuteReader
            ' Leer unicamente un registro para verificar si existe
            If darConceptos.HasRows Then
                If darConceptos.Read Then
                    Try
                        strDesc = darConceptos.GetString(1).Trim
                    Catch ex As Exception
                        strDesc = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdConceptos.Dispose()
            dapConceptos.Dispose()
            If darConceptos IsNot Nothing Then darConceptos.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub


#End Region

#Region "Actualizar datos"
    Private Sub Actualiza_datos()
        ' Reset on every call and set True only in Catch, so the flag reflects just this
        ' statement.
        bolError = False
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            ' The affected-row count is not checked. An UPDATE or DELETE that matches no row still
            ' counts as success.
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            bolError = True
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
#End Region

#Region "Activar_inactivar controles"
    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)
        ' Toggles the edit fields and the Guardar, Nuevo and Cortar buttons. Callers enable or
        ' disable the key box separately.
        ctxtDescripcion.Enabled = bolValor
        ctxtUnitario.Enabled = bolValor
        txtUni.Enabled = bolValor
        txtUniSat.Enabled = bolValor
        txtCveSat.Enabled = bolValor
        txtCtaPredial.Enabled = bolValor
        GuardarToolStripButton.Enabled = bolValor
        NuevoToolStripButton.Enabled = bolValor
        CortarToolStripButton.Enabled = bolValor
    End Sub

#End Region

#Region "Inicializar campos"
    Private Sub Inicializar_camposTxt()
        ' Clearing the key raises TextChanged with length 0, so no lookup runs.
        txtClaveConcepto.Clear()
        ctxtDescripcion.Clear()
        txtUni.Clear()
        txtUniSat.Clear()
        txtCveSat.Clear()
        txtCtaPredial.Clear()
        ' Uses the same four-decimal form as a loaded price.
        ctxtUnitario.Text = "0.0000"
        HabilitarInhabilitar_Botones(False)
    End Sub

    Private Sub HabilitarInhabilitar_Botones(ByVal bolValor As Boolean)
        ClaveSatToolStripButton1.Enabled = bolValor
        BuscadorSatToolStripButton1.Enabled = bolValor
        TutorialSatToolStripButton2.Enabled = bolValor
        UnidadesSatStripButton3.Enabled = bolValor
    End Sub

#End Region

#Region "Prepara string para empezar a grabar"
    Private Function PreparaStr(ByVal strValor As String) As String
        ' Blank or whitespace-only input becomes an unquoted NULL.
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        ' Doubles single quotes and trims before quoting, so "it's " becomes 'it''s'.
        strValor = Replace(strValor, "'", "''")
        Return "'" + strValor.Trim + "'"
    End Function

#End Region

#Region "Gestión de errores"
    Private Function ValidaCampos() As Boolean
        ' Checks stop at the first failure. Only the description and the price are validated. A
        ' description of spaces passes here but is stored as NULL by PreparaStr.
        If ctxtDescripcion.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtDescripcion, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(ctxtDescripcion, "")
        End If
        'EL PRE DEBE SER NUMERICO
        If Not (IsNumeric(ctxtUnitario.Text)) Then
            Beep()
            ErrorProv.SetError(ctxtUnitario, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(ctxtUnitario, "")
        End If
        Return True
    End Function

    Private Function Valida_ClaveConcepto() As Boolean
        If txtClaveConcepto.Text = "" Then
            Beep()
            ' Uses the same "field required" text as the description check.
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If
        Return True
    End Function

    Private Function Valida_RegistroConcepto() As Boolean
        If ctxtDescripcion.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(6))
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If
        Return True
    End Function

    Private Sub Msg_Error()
        ' Positions are fixed, because the validators index MsgErr directly.
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub
#End Region

#Region "Forma el string de datos"
    Private Sub Registra_seguridad()
        ' User data comes from module-level values, and type and activity come from the caller's
        ' strTipo and strActividad.
        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad
        claRegSeg.Registra_Seguridad()
    End Sub

    Private Sub Exhibe_mensaje()
        ' Value 1 stores the answer in Respuesta. Value 2 only informs. Any other value shows
        ' nothing and leaves Respuesta unchanged.
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Aviso!", _
                 MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", _
                 MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub

#End Region

#Region "Lectura de facturación"
    Private Sub Leer_Trans()
        ' Stays False unless the query returns at least one row.
        bolExiste = False
        Try
            cnnBDRFCTrans.ConnectionString = modstrcnnBDRFC
            cnnBDRFCTrans.Open()
            ' The key is passed as a parameter, not concatenated into the text.
            strTrans = "SELECT * FROM rfcCardex WHERE rfcCardex_ClaveConcepto = @ClaveConcepto"
            cmdTrans = New SqlCommand(strTrans, cnnBDRFCTrans)
            cmdTrans.Parameters.AddWithValue("@ClaveConcepto", txtClaveConcepto.Text)
            dapTrans.SelectCommand = New SqlCommand(strTrans, cnnBDRFCTrans)
            darTrans = cmdTrans.ExecuteReader
            ' Puede haber más de un registro. 
            If darTrans.HasRows Then
                bolExiste = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdTrans.Dispose()
            dapTrans.Dispose()
            If darTrans IsNot Nothing Then darTrans.Close()
            cnnBDRFCTrans.Close()
            cnnBDRFCTrans.Dispose()
        End Try
    End Sub
#End Region

#Region "Tool Tips y mensajes de error"
    Private Sub Tool_tips()
        ' The key ranges are help text only. Nothing in this form checks a key against them.
        ToolTip1.SetToolTip(txtClaveConcepto, "Clic derecho para consultar conceptos " + vbCr + _
        "0001-3999 Conceptos. Se calcula iva " + vbCr + _
        "4000-4999 Con iva. No solicita ticket " + vbCr + _
        "5000           Factura global de venta diaria " + vbCr + _
        "5001           Múltiples tickets " + vbCr + _
        "7000-7999 Conceptos. No se calcula iva " + vbCr + _
        "8000           Propina. No se calcula iva " + vbCr + _
        "9000-9999 Comentarios")
    End Sub

#End Region

#Region "Barra de herramientas"
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Try
            ' Exceptions not handled inside Proceso_grabar are silently discarded here.
            Proceso_grabar()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Try
            Proceso_cancelar()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CortarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CortarToolStripButton.Click
        ' The rfcCardex check runs before the confirmation prompt. A key with rows there shows the
        ' warning and nothing is deleted.
        Leer_Trans()
        If bolExiste Then
            MessageBox.Show("No se permite la baja de este registro " + vbCr + _
                            txtClaveConcepto.Text + " " + ctxtDescripcion.Text + vbCr + "Es parte de una transacción. Ya fué facturado. ", "Status", _
            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Try
                Proceso_borrar()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub ClaveSatToolStripButton1_Click(sender As Object, e As EventArgs) Handles ClaveSatToolStripButton1.Click
        Try
            ' The picker returns through mClave and mClaveDes, with "" meaning no choice.
            ' strCveProdSat is only stored and is not used when saving.
            Dim frm As New frmRfc_ConsultarCatProdSat
            frm.ShowDialog()
            frm.Dispose()
            If mClave = "" Then
                strCveProdSat = ""
                strCveSatDes = ""
                txtCveSat.Focus()
            Else
                txtCveSat.Text = mClave
                strCveProdSat = mClave
                strCveSatDes = mClaveDes
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BuscadorSatToolStripButton1_Click(sender As Object, e As EventArgs) Handles BuscadorSatToolStripButton1.Click
        ' The wait cursor covers only the Process.Start call that opens the page in the default
        ' browser.
        Cursor.Current = Cursors.WaitCursor
        System.Diagnostics.Process.Start("http://200.57.3.46:443/PyS/catPyS.aspx")
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub TutorialSatToolStripButton2_Click(sender As Object, e As EventArgs) Handles TutorialSatToolStripButton2.Click
        ' Same pattern as the search button: wait cursor, open the page, restore the cursor.
        Cursor.Current = Cursors.WaitCursor
        System.Diagnostics.Process.Start("https://www.youtube.com/watch?v=fKTMmWWvD0A&feature=youtu.be")
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub UnidadesSatStripButton3_Click(sender As Object, e As EventArgs) Handles UnidadesSatStripButton3.Click
        Try
            ' Unit picker. On no choice it also clears strUniSat, but the txtUniSat box keeps its
            ' text.
            Dim frm As New frmRfc_ConsultarCatUnidSat
            frm.ShowDialog()
            frm.Dispose()
            If mClave = "" Then
                strCveUnidSat = ""
                strUniSatDes = ""
                strUniSat = ""
                txtUniSat.Focus()
            Else
                txtUniSat.Text = mClave
                strCveUnidSat = mClave
                strUniSatDes = mClaveDes
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ConsultarClaveSATToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultarClaveSATToolStripMenuItem.Click
        ' Repeats the logic of ClaveSatToolStripButton1_Click for the menu. A change to one should
        ' be mirrored in the other.
        Try
            Dim frm As New frmRfc_ConsultarCatProdSat
            frm.ShowDialog()
            frm.Dispose()
            If mClave = "" Then
                strCveProdSat = ""
                strCveSatDes = ""
                txtCveSat.Focus()
            Else
                txtCveSat.Text = mClave
                strCveProdSat = mClave
                strCveSatDes = mClaveDes
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        ' Repeats the logic of UnidadesSatStripButton3_Click for the menu. A change to one should
        ' be mirrored in the other.
        Try
            Dim frm As New frmRfc_ConsultarCatUnidSat
            frm.ShowDialog()
            frm.Dispose()
            If mClave = "" Then
                strCveUnidSat = ""
                strUniSatDes = ""
                strUniSat = ""
                txtUniSat.Focus()
            Else
                txtUniSat.Text = mClave
                strCveUnidSat = mClave
                strUniSatDes = mClaveDes
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
