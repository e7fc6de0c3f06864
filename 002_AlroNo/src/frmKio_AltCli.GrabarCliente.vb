#Region "Imports"
Imports System.Data.SqlClient
Imports Crystaldecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Web
Imports System.Security.Cryptography

#End Region

Partial Public Class frmKio_AltCli
    Inherits System.Windows.Forms.Form

    Private Sub Proceso_grabar()

        ' bolError starts False on every call and only the Catch below sets it True;
        ' btnSiguiente_Click checks it right after this call to decide whether to go on to reading
        ' and showing the client.
        bolError = False
        'grabar registro
        If chkRfc.Checked = False AndAlso Mid$(Module1.mVecRfc, 18, 1) <> "1" Then
            ' RFC validation runs only when chkRfc is clear and position 18 of mVecRfc is not "1";
            ' when Validar_Rfc returns False the routine leaves before anything is written.
            If Not Validar_Rfc() Then
                Exit Sub
            End If
        End If
        bolExisteRegistro = False

        ' A new client is saved with an empty CURP, phone, fax, folio, group, CC and addenda,
        ' whatever the text boxes hold; its IVA key and its city, state and country text come from
        ' the module values.
        strCurp = ""
        strTel = ""
        strFax = ""
        strFol = ""
        strGpo = ""
        strCC = ""
        strAdd = ""
        strIva = Module1.mTabIva
        strCiuX = Module1.mCliCiu
        strEdoX = Module1.mCliEdo
        strPaiX = Module1.mCliPai

        Try

            'Si encuentra registro modificalo
            If bolExisteRegistro Then

                strClientes = "UPDATE RfcClientes SET " & _
                    "RfcClientes_ClaveRfc = " & PreparaStr(Me.txtRfc.Text) & " " & _
                    ",RfcClientes_Curp = " & PreparaStr(ctxtCurp.Text) & " " & _
                    ",RfcClientes_Nombre = " & PreparaStr(ctxtNombre.Text) & " " & _
                    ",RfcClientes_Domicilio = " & PreparaStr(ctxtDomicilio.Text) & " " & _
                    ",RfcClientes_Colonia = " & PreparaStr(ctxtColonia.Text) & " " & _
                    ",RfcClientes_Cp = " & PreparaStr(ctxtCp.Text) & " " & _
                    ",RfcClientes_Telefono = " & PreparaStr(ctxtTelefono.Text) & " " & _
                    ",RfcClientes_Fax = " & PreparaStr(ctxtFax.Text) & " " & _
                    ",RfcClientes_ClaveCiudad = " & PreparaStr(ctxtClaveCiudad.Text) & " " & _
                    ",RfcClientes_Folio = " & PreparaStr(ctxtFolio.Text) & " " & _
                    ",RfcClientes_Tipo = " & PreparaStr(cmbTipo.SelectedIndex.ToString) & " " & _
                    ",RfcClientes_ClaveIva = " & PreparaStr(ctxtClaveIva.Text) & " " & _
                    ",RfcClientes_Grupo = " & PreparaStr(strGrupo) & " " & _
                    ",RfcClientes_Email = " & PreparaStr(ctxtEmail.Text) & " " & _
                    ",RfcClientes_Num = " & PreparaStr(txtNum.Text) & " " & _
                    ",RfcClientes_Mun = " & PreparaStr(txtMun.Text) & " " & _
                    ",RfcClientes_CC = " & PreparaStr(txtCC.Text) & " " & _
                    ",RfcClientes_Addenda = " & PreparaStr(txtAddenda.Text) & " " & _
                    ",RfcClientes_Ciudad = " & PreparaStr(strCiuX) & " " & _
                    ",RfcClientes_Estado = " & PreparaStr(strEdoX) & " " & _
                    ",RfcClientes_Pais = " & PreparaStr(strPaiX) & _
                    " WHERE RfcClientes_Cli = " & PreparaStr(txtCliente.Text)

                dapClientes.UpdateCommand = New SqlCommand(strClientes, cnnBDRfc)

                strDatos = strClientes
                Actualiza_datos()

                'variables globales
                modClaveRfc = txtRfc.Text

                'Actividad
                strTipo = "M"
                If chkRfc.Checked = True Then
                    strActividad = "Modificación: Cliente, " & _
                    "NoValRfc " & txtCli.Text.Trim & " " & txtRfc.Text.Trim & " " & ctxtNombre.Text.Trim
                Else
                    strActividad = "Modificación: Cliente, " & _
                   "" & txtCli.Text.Trim & " " & txtRfc.Text.Trim & " " & ctxtNombre.Text.Trim
                End If
                Registra_seguridad()

                Beep()

            Else
                ' Existe_Cli runs only while cnnBDRfcCli is open, so the open and the close must
                ' stay around that call.
                strClave = txtCliente.Text
                cnnBDRfcCli.ConnectionString = modstrcnnBDRFC
                cnnBDRfcCli.Open()
                Existe_Cli()
                cnnBDRfcCli.Close()
                cnnBDRfcCli.Dispose()

                ' Asignar_Cliente runs before the INSERT text is built, so any control value it
                ' changes is the one that goes into the new row.
                If bolExisteCli Then
                    Asignar_Cliente()
                End If

                'Cliente inserta registro 
                strClientes = "INSERT INTO RfcClientes VALUES (" & _
                    PreparaStr(txtCliente.Text) & _
                    "," & PreparaStr(txtRfc.Text) & _
                    "," & PreparaStr(strCurp) & _
                    "," & PreparaStr(ctxtNombre.Text) & _
                    "," & PreparaStr(ctxtDomicilio.Text) & _
                    "," & PreparaStr(ctxtColonia.Text) & _
                    "," & PreparaStr(ctxtCp.Text) & _
                    "," & PreparaStr(strTel) & _
                    "," & PreparaStr(strFax) & _
                    "," & PreparaStr(ctxtClaveCiudad.Text) & _
                    "," & PreparaStr(strFol) & _
                    "," & PreparaStr(cmbTipo.SelectedIndex) & _
                    "," & PreparaStr(strIva) & _
                    "," & PreparaStr(strGpo) & _
                    "," & PreparaStr(ctxtEmail.Text) & _
                    "," & PreparaStr(txtNum.Text) & _
                    "," & PreparaStr(txtMun.Text) & _
                    "," & PreparaStr(strCC) & _
                    "," & PreparaStr(strAdd) & _
                    "," & PreparaStr(strCiuX) & _
                    "," & PreparaStr(strEdoX) & _
                    "," & PreparaStr(strPaiX) & _
                    "," & PreparaStr("") & _
                    "," & PreparaStr("") & _
                    "," & PreparaStr("") & _
                    "," & PreparaStr("") & _
                    "," & PreparaStr("") & _
                    ")"


                ' The INSERT is positional with 27 values: key, RFC, CURP, name, address, colonia,
                ' postal code, phone, fax, city key, folio, type index, IVA key, group, e-mail,
                ' number, municipality, CC, addenda, city, state, country, then five empty
                ' strings. It depends on the RfcClientes column order, the same ordinals Leer_Rfc
                ' reads (1 is the RFC, 9 the city key, 11 the type).
                dapClientes.InsertCommand = New SqlCommand(strClientes, cnnBDRfc)

                strDatos = strClientes
                ' Actualiza_datos runs the text in strDatos and rethrows on failure, so a failed
                ' INSERT skips the parameter update and the audit entry and lands in the Catch
                ' below.
                Actualiza_datos()

                'Parametros actualiza clave cliente en tabla parametros
                strClientes = "UPDATE RfcParametros" & _
                    " SET RfcParametros_UltCli = " & _
                    PreparaStr(txtCliente.Text) & _
                    " WHERE RfcParametros_ClaveParametros = " & _
                    PreparaStr(strCvePrm)

                ' Stores the key just inserted as the last client used for the parameter set
                ' strCvePrm; it runs only after the INSERT succeeded.
                dapClientes.UpdateCommand = New SqlCommand(strClientes, cnnBDRfc)

                strDatos = strClientes
                Actualiza_datos()

                ' The module copy of the last client key is updated only after both statements
                ' succeeded.
                mUltCli = txtCliente.Text

                'Actividad
                strTipo = "A"
                ' The audit text is the key from txtCli, the RFC and the name, marked "NoValRfc"
                ' when RFC validation was switched off. For example, key C1, RFC R1 and name ANA
                ' give "Alta: Cliente, NoValRfc C1 R1 ANA".
                If chkRfc.Checked = True Then
                    strActividad = "Alta: Cliente, " & _
                    "NoValRfc " & txtCli.Text.Trim & " " & txtRfc.Text.Trim & " " & ctxtNombre.Text.Trim
                Else
                    strActividad = "Alta: Cliente, " & _
                    "" & txtCli.Text.Trim & " " & txtRfc.Text.Trim & " " & ctxtNombre.Text.Trim

                End If
                Registra_seguridad()


                Beep()

            End If

        Catch exc As Exception
            ' Err.Number and Err.Description describe the caught exception. After an
            ' Actualiza_datos failure the user sees this message as well as the one
            ' Actualiza_datos already showed.
            MessageBox.Show("Error al grabar cliente: " & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolError = True
            Exit Sub
        Finally
            ' Finally runs even on the Exit Sub above, so the adapter is disposed on the success
            ' path and on the error path.
            dapClientes.Dispose()
        End Try

        ' From here on runs only after a save without exceptions; it copies the saved values into
        ' the module's client variables, and btnSiguiente_Click then builds its query from
        ' mCliCve.
        modClaveCli = txtCliente.Text


        'Llena Datos Generales 020810
        mCliCve = Module1.modClaveCli
        mCliRfc = Me.txtRfc.Text
        mCliNom = ctxtNombre.Text
        mCliDom = ctxtDomicilio.Text
        mCliNum = txtNum.Text
        mCliCol = ctxtColonia.Text
        mCliCiu = strCiuX
        mCliEdo = Module1.mCliEdo
        mCliCp = ctxtCp.Text
        mCliEma = ctxtEmail.Text

        ' The form is cleared and locked right after the values are copied out, so anything that
        ' needs the entered data must read it before this call.
        Proceso_cancelar()

    End Sub

    Private Sub Proceso_cancelar()
        'Preparar pantalla para alta de registro
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        txtRfc.Enabled = False
        txtRfc.Focus()

    End Sub

    Private Sub Proceso_borrar()
        ' Message 1 is the confirmation that Exhibe_mensaje shows; only a Yes in Respuesta
        ' deletes, and any other answer goes straight to the form reset at the end.
        intMensaje = 1
        Exhibe_mensaje()
        If Respuesta = MsgBoxResult.Yes Then
            Try
                ' The row is chosen by the key in txtCli, not txtCliente. Because Actualiza_datos
                ' rethrows, a failed DELETE skips the audit entry and shows the Catch message
                ' instead.
                strClientes = "DELETE RfcClientes " & _
                    "WHERE RfcClientes_Cli = " & PreparaStr(txtCli.Text)

                dapClientes.DeleteCommand = New SqlCommand(strClientes, cnnBDRfc)

                strDatos = strClientes
                Actualiza_datos()
                dapClientes.Dispose()
                'variables globales
                strTipo = "B"
                If chkRfc.Checked = True Then
                    strActividad = "Baja: Cliente, " & _
                    "NoValRfc " & txtCli.Text.Trim & " " & txtRfc.Text.Trim & " " & ctxtNombre.Text.Trim
                Else
                    strActividad = "Baja: Cliente, " & _
                    "" & txtCli.Text.Trim & " " & txtRfc.Text.Trim & " " & ctxtNombre.Text.Trim

                End If
                Registra_seguridad()


                Beep()

            Catch exc As Exception
                MessageBox.Show("Error al borrar cliente: " & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapClientes.Dispose()
            End Try
        End If

        ' Runs whether the delete was confirmed, refused or failed; txtCli is enabled again so
        ' another key can be typed.
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        txtCli.Enabled = True
        txtRfc.Focus()

    End Sub

    Private Sub Proceso_claveCliente()
        ' The type combo is preset from the RFC length: 12 characters give index 0 and 13 give
        ' index 1, and any other length leaves the selection as it was. Leer_Rfc can then replace
        ' it with the stored type when that RFC already exists.
        Asignar_Cliente()
        ActivarInactivar_controles(True)
        ' ActivarInactivar_controles always disables the city grid, so it has to be enabled again
        ' after that call.
        grdCiudades.Enabled = True
        Select Case Len(txtRfc.Text.Trim)
            Case 12
                cmbTipo.SelectedIndex = 0 'moral
            Case 13
                cmbTipo.SelectedIndex = 1 'fisica
        End Select

        ' When a client with this RFC is found, the form and the module mCli* values are filled
        ' from the stored row; when none is found, the fields are left as they were.
        Leer_Rfc()

        'Nombre de Cliente
        ctxtNombre.Enabled = True
        ctxtNombre.Focus()
    End Sub

    Private Sub Leer_Rfc()

        Try
            bolExisteRegistro = False

            ' cnnBDRfc is set up and opened here and closed and disposed in Finally;
            ' Actualiza_datos reuses the same connection object in the same way.
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            'Leer cliente
            strClientes = "SELECT * FROM RfcClientes" & _
                " WHERE RfcClientes_ClaveRfc = " & PreparaStr(txtRfc.Text)

            cmdClientes = New SqlCommand(strClientes, cnnBDRfc)
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRfc)
            darClientes = cmdClientes.ExecuteReader 'returns a DataReader object, used to read read-only, forward-only stream of rows
            If darClientes.HasRows = True Then
                If darClientes.Read Then
                    ' mCliCve takes the key from the form, not from the row that was read. Only
                    ' the first matching row is used.
                    mCliCve = txtCliente.Text 'Llena Datos Generales 
                    Try
                        ' Each column is read in its own Try, so a NULL or non-text column becomes
                        ' an empty field instead of stopping the whole load. The same pattern
                        ' repeats for every column below.
                        txtRfc.Text = darClientes.GetString(1).Trim
                    Catch exc As Exception
                        txtRfc.Text = ""
                    End Try
                    mCliRfc = txtRfc.Text
                    Try
                        ctxtCurp.Text = darClientes.GetString(2).Trim
                    Catch exc As Exception
                        ctxtCurp.Text = ""
                    End Try
                    mCliCurp = ctxtCurp.Text
                    Try
                        ctxtNombre.Text = darClientes.GetString(3).Trim
                    Catch exc As Exception
                        ctxtNombre.Text = ""
                    End Try
                    mCliNom = ctxtNombre.Text
                    Try
                        ctxtDomicilio.Text = darClientes.GetString(4).Trim
                    Catch exc As Exception
                        ctxtDomicilio.Text = ""
                    End Try
                    mCliDom = ctxtDomicilio.Text
                    Try
                        ctxtColonia.Text = darClientes.GetString(5).Trim
                    Catch exc As Exception
                        ctxtColonia.Text = ""
                    End Try
                    mCliCol = ctxtColonia.Text
                    Try
                        ctxtCp.Text = darClientes.GetString(6).Trim
                    Catch exc As Exception
                        ctxtCp.Text = ""
                    End Try
                    mCliCp = ctxtCp.Text
                    Try
                        ctxtTelefono.Text = darClientes.GetString(7).Trim
                    Catch exc As Exception
                        ctxtTelefono.Text = ""
                    End Try
                    mCliTel = ctxtTelefono.Text
                    Try
                        ctxtFax.Text = darClientes.GetString(8).Trim
                    Catch exc As Exception
                        ctxtFax.Text = ""
                    End Try
                    mCliFax = ctxtFax.Text
                    Try
                        ctxtFolio.Text = darClientes.GetString(10).Trim
                    Catch exc As Exception
                        ctxtFolio.Text = ""
                    End Try
                    mCliFol = ctxtFolio.Text
                    Try
                        ' The stored type text is converted to an index, so "1" selects index 1.
                        ' If that fails, the combo text is cleared instead.
                        cmbTipo.SelectedIndex = darClientes.GetString(11)
                    Catch exc As Exception
                        cmbTipo.Text = ""
                    End Try
                    mCliTip = cmbTipo.SelectedIndex.ToString
                    Try
                        ctxtClaveIva.Text = darClientes.GetString(12).Trim
                    Catch exc As Exception
                        ctxtClaveIva.Text = ""
                    End Try
                    mCliCveIva = ctxtClaveIva.Text
                    ' Leer_Iva runs right after the IVA key is placed in ctxtClaveIva and
                    ' mCliCveIva.
                    Leer_Iva()
                    Try
                        ctxtEmail.Text = darClientes.GetString(14).Trim
                    Catch exc As Exception
                        ctxtEmail.Text = ""
                    End Try
                    mCliEma = ctxtEmail.Text
                    Try
                        txtNum.Text = darClientes.GetString(15).Trim
                    Catch exc As Exception
                        txtNum.Text = ""
                    End Try
                    mCliNum = txtNum.Text
                    Try
                        txtMun.Text = darClientes.GetString(16).Trim
                    Catch exc As Exception
                        txtMun.Text = ""
                    End Try
                    mCliMun = txtMun.Text
                    Try
                        txtCC.Text = darClientes.GetString(17).Trim
                    Catch exc As Exception
                        txtCC.Text = ""
                    End Try
                    mCliCC = txtCC.Text
                    Try
                        txtAddenda.Text = darClientes.GetString(18).Trim
                    Catch exc As Exception
                        txtAddenda.Text = ""
                    End Try
                    mCliAdd = txtAddenda.Text
                    Try
                        strCiuX = darClientes.GetString(19).Trim
                    Catch exc As Exception
                        strCiuX = ""
                    End Try
                    Try
                        strEdoX = darClientes.GetString(20).Trim
                    Catch exc As Exception
                        strEdoX = ""
                    End Try
                    Try
                        strPaiX = darClientes.GetString(21).Trim
                    Catch exc As Exception
                        strPaiX = ""
                    End Try
                    Try
                        ' The city key is read after the city, state and country columns because
                        ' the WEB case below builds its label from strCiuX and strEdoX.
                        ctxtClaveCiudad.Text = darClientes.GetString(9).Trim
                    Catch exc As Exception
                        ctxtClaveCiudad.Text = ""
                    End Try

                    mCliCveCiu = ctxtClaveCiudad.Text

                    ' For the key "WEB" the label is put together from the stored text, for
                    ' example "MONTERREY, NUEVO LEON"; any other key is looked up with
                    ' Leer_Ciudad.
                    If ctxtClaveCiudad.Text <> "WEB" Then
                        Leer_Ciudad()
                    Else
                        lblCiudad.Text = strCiuX & ", " & strEdoX
                    End If

                End If
            End If
        Catch exc As Exception
            ' Errors here only show a message, and the caller is not told that the read failed.
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try


    End Sub

    Private Sub Actualiza_datos()
        Try
            ' The connection is opened and closed for each statement. Callers must put the SQL in
            ' strDatos before calling, and a failure shows its own message and then rethrows to
            ' the caller.
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRfc)
            cmdDatos.ExecuteNonQuery()

        Catch exc As Exception
            MessageBox.Show("Error al actualizar datos:" & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        Finally
            cmdDatos.Dispose()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try

    End Sub

    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)
        ' txtRfc, txtCliente, cmbTipo and grdCiudades are always disabled, whatever bolValor is;
        ' the other fields and the listed toolbar buttons follow bolValor.
        txtRfc.Enabled = False
        txtCliente.Enabled = False
        ctxtNombre.Enabled = bolValor
        ctxtDomicilio.Enabled = bolValor
        ctxtColonia.Enabled = bolValor
        ctxtClaveCiudad.Enabled = bolValor
        ' Toolbar buttons are addressed by position (3, 4, 6, 7, 15, 17, 19), so reordering the
        ' toolbar changes which buttons this routine switches.
        tbaPrincipal.Buttons(3).Enabled = bolValor
        tbaPrincipal.Buttons(4).Enabled = bolValor
        ctxtCp.Enabled = bolValor
        ctxtTelefono.Enabled = bolValor
        ctxtFax.Enabled = bolValor
        ctxtEmail.Enabled = bolValor
        ctxtCurp.Enabled = bolValor
        ctxtFolio.Enabled = bolValor
        ctxtClaveIva.Enabled = bolValor
        tbaPrincipal.Buttons(6).Enabled = bolValor
        tbaPrincipal.Buttons(7).Enabled = bolValor
        cmbTipo.Enabled = False
        txtNum.Enabled = bolValor
        txtCC.Enabled = bolValor
        txtAddenda.Enabled = bolValor
        txtMun.Enabled = bolValor
        grdCiudades.Enabled = False
        tbaPrincipal.Buttons(15).Enabled = bolValor
        tbaPrincipal.Buttons(17).Enabled = bolValor
        tbaPrincipal.Buttons(19).Enabled = bolValor

    End Sub

End Class
