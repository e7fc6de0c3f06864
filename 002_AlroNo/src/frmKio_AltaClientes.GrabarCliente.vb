Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text

Partial Public Class frmKio_AltaClientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves, loads and deletes rows of the RfcClientes table for the client form. Each SQL
    ''' statement is built as text with PreparaStr literals and run through Actualiza_datos, which
    ''' opens, uses and disposes the shared cnnBDRfc connection. Proceso_claveCliente loads a client
    ''' by tax ID through Leer_Rfc, which fills the controls from a matching row by column position.
    ''' Proceso_grabar inserts or updates from the controls, and Proceso_borrar deletes by client
    ''' key after confirmation. A successful write records an audit entry through Registra_seguridad
    ''' from strTipo and strActividad, and saving and deleting both end by clearing the form and
    ''' disabling its inputs.
    ''' </summary>
    Private Sub Proceso_grabar()

        ' Validar_Rfc runs only when chkRfc is unchecked and the 18th character of Module1.mVecRfc
        ' is not "1". If it fails, the routine exits before anything is cleared or written.
        If chkRfc.Checked = False Then
            If Mid(Module1.mVecRfc, 18, 1) <> "1" Then
                If Validar_Rfc() = False Then
                    Exit Sub
                End If
            End If
        End If

        ' These strings feed the INSERT below, where PreparaStr turns each empty one into NULL. A
        ' new row therefore gets NULL in the Curp, Telefono, Fax, Folio, Grupo, CC and Addenda
        ' columns whatever those boxes hold. The IVA key comes from Module1.mTabIva rather than
        ' CtxtClaveIva.
        bolExisteRegistro = False
        strCurp = ""
        strTel = ""
        strFax = ""
        strFol = ""
        strGpo = ""
        strCC = ""
        strAdd = ""
        strIva = Module1.mTabIva

        ' Both branches take the city, state and country text from Module1, replacing any values
        ' Leer_Rfc read into strCiuX, strEdoX and strPaiX.
        strCiuX = Module1.mCliCiu
        strEdoX = Module1.mCliEdo
        strPaiX = Module1.mCliPai

        Try
            If bolExisteRegistro Then
                ' The update writes the editable controls back to the row keyed by txtCliente. The
                ' type is stored as the combo's index in text form, so index 1 is written as '1'.
                strClientes = "UPDATE RfcClientes SET " & _
                              "RfcClientes_ClaveRfc = " & PreparaStr(TxtRfc.Text) & " ," & _
                              "RfcClientes_Curp = " & PreparaStr(CtxtCurp.Text) & " ," & _
                              "RfcClientes_Nombre = " & PreparaStr(CtxtNombre.Text) & " ," & _
                              "RfcClientes_Domicilio = " & PreparaStr(CtxtDomicilio.Text) & " ," & _
                              "RfcClientes_Colonia = " & PreparaStr(CtxtColonia.Text) & " ," & _
                              "RfcClientes_Cp = " & PreparaStr(CtxtCp.Text) & " ," & _
                              "RfcClientes_Telefono = " & PreparaStr(CtxtTelefono.Text) & " ," & _
                              "RfcClientes_Fax = " & PreparaStr(CtxtFax.Text) & " ," & _
                              "RfcClientes_ClaveCiudad = " & PreparaStr(CtxtClaveCiudad.Text) & " ," & _
                              "RfcClientes_Folio = " & PreparaStr(CtxtFolio.Text) & " ," & _
                              "RfcClientes_Tipo = " & PreparaStr(Me.CmbTipo.SelectedIndex.ToString) & " ," & _
                              "RfcClientes_ClaveIva = " & PreparaStr(CtxtClaveIva.Text) & " ," & _
                              "RfcClientes_Grupo = " & PreparaStr(strGrupo) & " ," & _
                              "RfcClientes_Email = " & PreparaStr(ctxtEmail.Text) & " ," & _
                              "RfcClientes_Num = " & PreparaStr(txtNum.Text) & " ," & _
                              "RfcClientes_Mun = " & PreparaStr(txtMun.Text) & " ," & _
                              "RfcClientes_CC = " & PreparaStr(txtCC.Text) & " ," & _
                              "RfcClientes_Addenda = " & PreparaStr(txtAddenda.Text) & " ," & _
                              "RfcClientes_Ciudad = " & PreparaStr(strCiuX) & " ," & _
                              "RfcClientes_Estado = " & PreparaStr(strEdoX) & " ," & _
                              "RfcClientes_Pais = " & PreparaStr(strPaiX) & " " & _
                              "WHERE RfcClientes_Cli = " & PreparaStr(Me.txtCliente.Text)

                ' Actualiza_datos executes the copy in strDatos on its own command. If it throws,
                ' the Catch below reports the error and the audit entry and beep are skipped.
                dapClientes.UpdateCommand = New SqlCommand(strClientes, cnnBDRfc)
                strDatos = strClientes
                Actualiza_datos()

                modClaveRfc = TxtRfc.Text

                ' M is the audit type for a modification. The description gains NoValRfc when the
                ' tax-ID check was bypassed with chkRfc.
                strTipo = "M"
                If chkRfc.Checked = True Then
                    strActividad = "Modificación: Cliente, NoValRfc " & Me.txtCli.Text.Trim & " " & Me.TxtRfc.Text.Trim & " " & Me.CtxtNombre.Text.Trim
                Else
                    strActividad = "Modificación: Cliente, " & Me.txtCli.Text.Trim & " " & Me.TxtRfc.Text.Trim & " " & Me.CtxtNombre.Text.Trim
                End If
                Registra_seguridad()
                Beep()
            Else
                ' Existe_Cli runs on a second connection, cnnBDRfcCli, which is opened just before
                ' the call and closed and disposed right after it. When bolExisteCli comes back
                ' True, Asignar_Cliente runs before txtCliente is read into the INSERT.
                strClave = Me.txtCliente.Text

                cnnBDRfcCli.ConnectionString = Module1.modstrcnnBDRFC

                cnnBDRfcCli.Open()

                Existe_Cli()

                cnnBDRfcCli.Close()
                cnnBDRfcCli.Dispose()

                If bolExisteCli = True Then
                    Asignar_Cliente()
                End If

                ' The INSERT has no column list, so its 27 values must match the table's column
                ' order. These are the positions Leer_Rfc reads: 0 key, 1 tax ID, 9 city key, 11
                ' type, 12 IVA, and 19 to 21 city, state and country. Five trailing NULLs follow.
                ' Option Strict Off lets the integer SelectedIndex pass to PreparaStr, so 0
                ' becomes '0'.
                strClientes = "INSERT INTO RfcClientes VALUES (" & PreparaStr(Me.txtCliente.Text) & "," & _
                                                                   PreparaStr(Me.TxtRfc.Text) & "," & _
                                                                   PreparaStr(strCurp) & "," & _
                                                                   PreparaStr(Me.CtxtNombre.Text) & "," & _
                                                                   PreparaStr(Me.CtxtDomicilio.Text) & "," & _
                                                                   PreparaStr(Me.CtxtColonia.Text) & "," & _
                                                                   PreparaStr(Me.CtxtCp.Text) & "," & _
                                                                   PreparaStr(strTel) & "," & _
                                                                   PreparaStr(strFax) & "," & _
                                                                   PreparaStr(Me.CtxtClaveCiudad.Text) & "," & _
                                                                   PreparaStr(strFol) & "," & _
                                                                   PreparaStr(Me.CmbTipo.SelectedIndex) & "," & _
                                                                   PreparaStr(strIva) & "," & _
                                                                   PreparaStr(strGpo) & "," & _
                                                                   PreparaStr(Me.ctxtEmail.Text) & "," & _
                                                                   PreparaStr(Me.txtNum.Text) & "," & _
                                                                   PreparaStr(Me.txtMun.Text) & "," & _
                                                                   PreparaStr(strCC) & "," & _
                                                                   PreparaStr(strAdd) & "," & _
                                                                   PreparaStr(strCiuX) & "," & _
                                                                   PreparaStr(strEdoX) & "," & _
                                                                   PreparaStr(strPaiX) & "," & _
                                                                   PreparaStr("") & "," & _
                                                                   PreparaStr("") & "," & _
                                                                   PreparaStr("") & "," & _
                                                                   PreparaStr("") & "," & _
                                                                   PreparaStr("") & ")"

                dapClientes.InsertCommand = New SqlCommand(strClientes, cnnBDRfc)
                strDatos = strClientes
                Actualiza_datos()

                ' A is the audit type for an addition.
                strTipo = "A"
                If chkRfc.Checked = True Then
                    strActividad = "Alta: Cliente, NoValRfc " & Me.txtCli.Text.Trim & " " & Me.TxtRfc.Text.Trim & " " & Me.CtxtNombre.Text.Trim
                Else
                    strActividad = "Alta: Cliente, " & Me.txtCli.Text.Trim & " " & Me.TxtRfc.Text.Trim & " " & Me.CtxtNombre.Text.Trim
                End If
                Registra_seguridad()
                Beep()
            End If
        Catch ex As Exception
            ' Err reflects the exception caught here. This may be the one Actualiza_datos rethrew
            ' after showing its own message, so the user sees two dialogs.
            MessageBox.Show("Error al grabar cliente: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapClientes.Dispose()
        End Try

        ' This runs whether the save succeeded or failed, so a failed save also clears the typed
        ' data.
        Proceso_cancelar()
    End Sub

    ''' <summary>
    ''' Returns the form to idle with only the tax-ID box usable.
    ''' </summary>
    Private Sub Proceso_cancelar()
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)

        ' This must follow ActivarInactivar_controles(False), which disables TxtRfc.
        Me.TxtRfc.Enabled = True
        Me.TxtRfc.Focus()
    End Sub

    ''' <summary>
    ''' Exhibe_mensaje shows the confirmation chosen by intMensaje and leaves the user's answer in
    ''' Respuesta.
    ''' </summary>
    Private Sub Proceso_borrar()
        intMensaje = 1  'Mensaje de "Esta seguro de querer borrar cliente..."
        Exhibe_mensaje()
        If Respuesta = vbYes Then
            Try
                ' The key comes from txtCli. If it is blank, PreparaStr yields NULL, and "= NULL"
                ' matches no row under the default ANSI_NULLS setting.
                strClientes = "DELETE RfcClientes WHERE RfcClientes_Cli = " & PreparaStr(Me.txtCli.Text)
                dapClientes.DeleteCommand = New SqlCommand(strClientes, cnnBDRfc)
                strDatos = strClientes
                Actualiza_datos()
                dapClientes.Dispose()

                ' B is the audit type for a deletion. It is reached only when Actualiza_datos did
                ' not throw.
                strTipo = "B"
                If chkRfc.Checked = True Then
                    strActividad = "Baja: Cliente, NoValRfc " & Me.txtCli.Text.Trim & " " & Me.TxtRfc.Text.Trim & " " & Me.CtxtNombre.Text.Trim
                Else
                    strActividad = "Baja: Cliente, " & Me.txtCli.Text.Trim & " " & Me.TxtRfc.Text.Trim & " " & Me.CtxtNombre.Text.Trim
                End If
                Registra_seguridad()
                Beep()

            Catch ex As Exception
                MessageBox.Show("Error al borrar cliente: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapClientes.Dispose()
            End Try
        End If

        ' This runs whether or not the user confirmed, so declining also clears the form. txtCli
        ' is enabled explicitly because ActivarInactivar_controles never touches it.
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        Me.txtCli.Enabled = True
        Me.TxtRfc.Focus()

    End Sub

    ''' <summary>
    ''' Prepares the form for the tax ID that was typed. It assigns a key, unlocks the inputs, sets
    ''' the type from the ID length, then lets Leer_Rfc overwrite fields from any stored record.
    ''' </summary>
    Private Sub Proceso_claveCliente()
        Asignar_Cliente()
        ActivarInactivar_controles(True)
        ' This must come after ActivarInactivar_controles, which always disables grdCiudades.
        Me.grdCiudades.Enabled = True

        ' A 12-character tax ID selects index 0 and a 13-character one selects index 1. Any other
        ' length leaves the selection as it was. Leer_Rfc may then replace it with the stored
        ' type.
        Select Case Len(Me.Txtrfc.Text.Trim)
            Case 12
                Me.CmbTipo.SelectedIndex = 0
            Case 13
                Me.CmbTipo.SelectedIndex = 1
        End Select

        Leer_Rfc()
        Me.CtxtNombre.Enabled = True
        Me.CtxtNombre.Focus()
    End Sub

    ''' <summary>
    ''' Searches for TxtRfc's value and copies the first matching row into the form by column
    ''' ordinal. bolExisteRegistro is set only after every column has been handled.
    ''' </summary>
    Private Sub Leer_Rfc()

        Try

            ' Cleared first, so a missing row or any error leaves it False.
            bolExisteRegistro = False

            cnnBDRfc.ConnectionString = Module1.modstrcnnBDRFC
            cnnBDRfc.Open()

            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = " & PreparaStr(TxtRfc.Text)

            cmdClientes = New SqlCommand(strClientes, cnnBDRfc)
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRfc)

            darClientes = cmdClientes.ExecuteReader

            ' If several rows share the tax ID, only the first one returned is used.
            If darClientes.HasRows Then
                If darClientes.Read Then
                    ' Each column has its own Try because GetString throws on NULL and on
                    ' non-string values. A bad column blanks only its own control instead of
                    ' stopping the load.
                    Try
                        TxtRfc.Text = darClientes.GetString(1).Trim
                    Catch ex As Exception
                        TxtRfc.Text = ""
                    End Try

                    Try
                        CtxtCurp.Text = darClientes.GetString(2).Trim
                    Catch ex As Exception
                        CtxtCurp.Text = ""
                    End Try

                    Try
                        CtxtNombre.Text = darClientes.GetString(3).Trim
                    Catch ex As Exception
                        CtxtNombre.Text = ""
                    End Try

                    Try
                        CtxtDomicilio.Text = darClientes.GetString(4).Trim
                    Catch ex As Exception
                        CtxtDomicilio.Text = ""
                    End Try

                    Try
                        CtxtColonia.Text = darClientes.GetString(5).Trim
                    Catch ex As Exception
                        CtxtColonia.Text = ""
                    End Try

                    Try
                        CtxtCp.Text = darClientes.GetString(6).Trim
                    Catch ex As Exception
                        CtxtCp.Text = ""
                    End Try

                    Try
                        CtxtTelefono.Text = darClientes.GetString(7).Trim
                    Catch ex As Exception
                        CtxtTelefono.Text = ""
                    End Try

                    Try
                        CtxtFax.Text = darClientes.GetString(8).Trim
                    Catch ex As Exception
                        CtxtFax.Text = ""
                    End Try

                    ' Column 9, the city key, is read last because its handling needs strCiuX and
                    ' strEdoX. Column 13 is not loaded into the form.
                    Try
                        CtxtFolio.Text = darClientes.GetString(10).Trim
                    Catch ex As Exception
                        CtxtFolio.Text = ""
                    End Try

                    Try
                        ' Option Strict Off converts the stored text to an integer index, so "1"
                        ' selects the second entry. Text that does not convert, or an index out of
                        ' range, falls into the Catch.
                        CmbTipo.SelectedIndex = darClientes.GetString(11)
                    Catch ex As Exception
                        CmbTipo.Text = ""
                    End Try

                    Try
                        CtxtClaveIva.Text = darClientes.GetString(12).Trim
                    Catch ex As Exception
                        CtxtClaveIva.Text = ""
                    End Try
                    ' Leer_Iva is called only after CtxtClaveIva holds the stored key.
                    Leer_Iva()

                    Try
                        ctxtEmail.Text = darClientes.GetString(14).Trim
                    Catch ex As Exception
                        ctxtEmail.Text = ""
                    End Try

                    Try
                        txtNum.Text = darClientes.GetString(15).Trim
                    Catch ex As Exception
                        txtNum.Text = ""
                    End Try

                    Try
                        txtMun.Text = darClientes.GetString(16).Trim
                    Catch ex As Exception
                        txtMun.Text = ""
                    End Try

                    Try
                        txtCC.Text = darClientes.GetString(17).Trim
                    Catch ex As Exception
                        txtCC.Text = ""
                    End Try

                    Try
                        txtAddenda.Text = darClientes.GetString(18).Trim
                    Catch ex As Exception
                        txtAddenda.Text = ""
                    End Try

                    Try
                        strCiuX = darClientes.GetString(19).Trim
                    Catch ex As Exception
                        strCiuX = ""
                    End Try

                    Try
                        strEdoX = darClientes.GetString(20).Trim
                    Catch ex As Exception
                        strEdoX = ""
                    End Try

                    Try
                        strPaiX = darClientes.GetString(21).Trim
                    Catch ex As Exception
                        strPaiX = ""
                    End Try

                    Try
                        CtxtClaveCiudad.Text = darClientes.GetString(9).Trim
                    Catch ex As Exception
                        CtxtClaveCiudad.Text = ""
                    End Try
                    ' For the key WEB, the label is built from the stored text, so city X and
                    ' state Y show as "X, Y". Any other key goes through Leer_Ciudad.
                    If CtxtClaveCiudad.Text <> "WEB" Then
                        Leer_Ciudad()
                    Else
                        lblCiudad.Text = strCiuX & ", " & strEdoX
                    End If

                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            ' Errors are shown but not rethrown, so the caller continues with whatever fields were
            ' filled.
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The reader is closed only if it was created. The connection is disposed, so the next
            ' routine must assign its connection string again before opening it.
            cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Runs the statement in strDatos on a freshly opened cnnBDRfc. The connection string is
    ''' assigned on every call because each routine here closes and disposes the connection when
    ''' done.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            cnnBDRfc.ConnectionString = Module1.modstrcnnBDRFC
            cnnBDRfc.Open()

            cmdDatos = New SqlCommand(strDatos, cnnBDRfc)

            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Rethrowing stops the caller before its audit and beep steps. The user sees this
            ' message first, then the caller's.
            Throw
        Finally
            cmdDatos.Dispose()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the data-entry controls and toolbar buttons together. txtCliente, cmbTipo and
    ''' grdCiudades are disabled whatever the argument, so callers that need them must enable them
    ''' afterwards.
    ''' </summary>
    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)
        Me.TxtRfc.Enabled = bolValor
        Me.txtCliente.Enabled = False
        Me.CtxtNombre.Enabled = bolValor
        Me.CtxtDomicilio.Enabled = bolValor
        Me.CtxtColonia.Enabled = bolValor
        Me.CtxtClaveCiudad.Enabled = bolValor
        ' Toolbar buttons are addressed by position in TbaPrincipal, so reordering the toolbar
        ' changes which buttons these lines affect.
        Me.TbaPrincipal.Buttons.Item(3).Enabled = bolValor 'Busca ciudad
        Me.TbaPrincipal.Buttons.Item(4).Enabled = bolValor 'Abre ventana nueva ciudad
        Me.CtxtCp.Enabled = bolValor
        Me.CtxtTelefono.Enabled = bolValor
        Me.ctxtFax.Enabled = bolValor
        Me.ctxtEmail.Enabled = bolValor
        Me.CtxtCurp.Enabled = bolValor
        Me.CtxtFolio.Enabled = bolValor
        Me.CtxtClaveIva.Enabled = bolValor
        Me.TbaPrincipal.Buttons.Item(6).Enabled = bolValor 'Busca IVA
        Me.TbaPrincipal.Buttons.Item(7).Enabled = bolValor 'Ventana cargada IVA
        Me.cmbTipo.Enabled = False
        Me.txtNum.Enabled = bolValor
        Me.txtCC.Enabled = bolValor
        Me.txtAddenda.Enabled = bolValor
        Me.txtMun.Enabled = bolValor
        Me.grdCiudades.Enabled = False
        Me.TbaPrincipal.Buttons.Item(15).Enabled = bolValor 'Caja de busqueda
        Me.TbaPrincipal.Buttons.Item(17).Enabled = bolValor 'Abrir ventana de trazabilidad
        Me.TbaPrincipal.Buttons.Item(19).Enabled = bolValor 'Abrir ventana de socios
    End Sub

    ''' <summary>
    ''' Blanks every input and unchecks chkRfc, so the next save validates the tax ID again. It also
    ''' disables saving and resets the city entry panel.
    ''' </summary>
    Private Sub Inicializar_camposTxt()
        txtNombre.Text = "" 'TextBox para buscar cliente por nombre
        fraCiudades.Visible = False
        txtCli.Text = ""
        txtCliente.Text = ""
        Txtrfc.Text = ""
        chkRfc.Checked = False
        CtxtNombre.Text = ""
        CtxtDomicilio.Text = ""
        CtxtColonia.Text = ""
        CtxtClaveCiudad.Text = ""
        lblCiudad.Text = ""
        CtxtCp.Text = ""
        CtxtTelefono.Text = ""
        CtxtFax.Text = ""
        ctxtEmail.Text = ""
        CtxtCurp.Text = ""
        CtxtFolio.Text = ""
        CtxtClaveIva.Text = ""
        lblIva.Text = ""
        CmbTipo.Text = ""
        txtNum.Text = ""
        txtCC.Text = ""
        txtAddenda.Text = ""
        txtMun.Text = ""
        Me.btnGrabarCli.Enabled = False

        ' SetError with an empty string removes that control's error icon.
        ErrorProv.SetError(Me.TxtRfc, "")
        ErrorProv.SetError(Me.CtxtNombre, "")
        ErrorProv.SetError(Me.CtxtDomicilio, "")
        ErrorProv.SetError(Me.txtNum, "")
        ErrorProv.SetError(Me.CtxtColonia, "")
        ErrorProv.SetError(Me.CtxtClaveCiudad, "")
        ErrorProv.SetError(Me.CtxtCp, "")
        ErrorProv.SetError(Me.txtMun, "")
        ErrorProv.SetError(Me.ctxtEmail, "")
        ErrorProv.SetError(Me.txtCveCiu, "")
        ErrorProv.SetError(Me.txtNomCiu, "")
        ErrorProv.SetError(Me.txtNomEdo, "")
        ErrorProv.SetError(Me.txtNomPai, "")

        ' Only the city key box accepts input until the other city fields are enabled elsewhere.
        Me.txtCveCiu.Enabled = True
        Me.txtNomCiu.Enabled = False
        Me.txtNomEdo.Enabled = False
        Me.txtNomPai.Enabled = False
        Me.btnGrabarCiu.Enabled = False

        Me.picMsg1.Visible = True
        Me.picMsg5.Visible = False

    End Sub

    ''' <summary>
    ''' Turns a value into a SQL literal. Blank or whitespace-only text becomes unquoted NULL;
    ''' anything else has its single quotes doubled, is trimmed and is wrapped in quotes, so " D'Or
    ''' " becomes 'D''Or'. Passing Nothing throws at the Trim call.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function

End Class
