' Loads, deletes and resets customer records on this form. Leer_Rfc reads a customer row by its
' key into the controls and calls Leer_Iva and Leer_Ciudad to fill the tax-rate and city labels
' from their own tables. Proceso_borrar deletes the current key through Actualiza_datos and logs
' the action with Registra_seguridad. Every statement is built as SQL text, with PreparaStr
' turning each typed value into a quoted literal or NULL. Each read sets the connection string and
' opens a form-level connection, then closes and disposes it in Finally. Results pass between
' methods through form-level fields such as strDatos, strCiudadX, strCiuX/strEdoX/strPaiX,
' bolGrabarOk and bolExisteRegistro.
Imports System.Data.SqlClient 'Libreria para conectarse a sql
Imports ControlTxtBx
Imports System.Text
Imports System.Data
Imports ZipForge
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class FrmRfc_AltaClientes
    Inherits System.Windows.Forms.Form

#Region "Borrar un cliente"

    ''' <summary>
    ''' Asks for confirmation through Exhibe_mensaje. On Yes it deletes the row for the key in
    ''' txtCli and writes a "B" activity entry, but only when the delete succeeded. With either
    ''' answer the form is then cleared and locked, and only the key box is left editable.
    ''' </summary>
    Private Sub Proceso_borrar()

        intMensaje = 1 'Mensaje de confirmación de borrado de registro
        Exhibe_mensaje()
        If Respuesta = MsgBoxResult.Yes Then

            Try
                ' Eliminar el registro 
                strClientes = "DELETE RfcClientes WHERE RfcClientes_Cli = " & PreparaStr(txtCli.Text)

                ' The statement that actually runs is the text copied into strDatos next, because
                ' Actualiza_datos builds and executes its own command from that field.
                dapClientes.DeleteCommand = New SqlCommand(strClientes, cnnBDRfc)

                strDatos = strClientes
                ' Actualiza_datos catches its own errors and does not rethrow. bolGrabarOk holds the
                ' result, and the steps below run only when it is True.
                Actualiza_datos()
                If Not bolGrabarOk Then Exit Try

                dapClientes.Dispose()

                'Registrar actividad en la Base de Datos
                strTipo = "B"
                ' Entries for customers flagged to skip RFC validation get a "NoValRfc" marker, so
                ' the log tells them apart from ordinary deletions.
                If chkRfc.Checked = True Then
                    strActividad = "Baja: Cliente, NoValRfc " & txtCli.Text.Trim & " " & txtRfc.Text.Trim & " " _
                        & ctxtNombre.Text.Trim
                Else
                    strActividad = "Baja: Cliente, " & txtCli.Text.Trim & " " & txtRfc.Text.Trim & " " _
                        & ctxtNombre.Text.Trim
                End If
                ' Mid is 1-based, so a 230-character entry keeps its first 200 characters before
                ' it is logged.
                If Len(strActividad) > 200 Then
                    strActividad = Mid(strActividad, 1, 200)
                End If
                Registra_seguridad()
                Beep()
            Catch ex As Exception
                ' In VB, Err.Number and Err.Description reflect the exception caught here.
                MessageBox.Show("Error al borrar cliente: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapClientes.Dispose()
            End Try

        End If

        ' Reached after both answers, so cancelling the delete also clears the record that was on
        ' screen.
        Inicializar_camposTxt() 'Iniciar las cajas de texto
        ActivarInactivar_controles(False)

        txtCli.Enabled = True
        txtCli.Focus()

    End Sub

#End Region

#Region "Subrutinas para el proceso de asignar una clave a un cliente"

    ''' <summary>
    ''' Enables the editing controls before loading, so the user can edit a record that is found or
    ''' fill in a new one when bolExisteRegistro stays False.
    ''' </summary>
    Private Sub Proceso_claveCliente()

        ActivarInactivar_controles(True)

        Leer_Rfc()

        txtCli.Focus()

    End Sub

    ''' <summary>
    ''' Fills the form from the RfcClientes row whose key is in txtCli. The row is read with SELECT
    ''' *, so each column is taken by its position. Each column has its own Try because GetString
    ''' throws on a NULL or non-string value; a bad column blanks only its own control and does not
    ''' stop the load. The city text fields are cleared first so that a missing row or a WEB city
    ''' never shows values left from an earlier customer.
    ''' </summary>
    Private Sub Leer_Rfc() 'Leer el encabezado

        strCiuX = ""
        strEdoX = ""
        strPaiX = ""

        Try
            bolExisteRegistro = False
            ' The connection string is set again before every Open because each method closes and
            ' disposes this shared connection when it finishes.
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = " & PreparaStr(txtCli.Text.ToString())
            cmdClientes = New SqlCommand(strClientes, cnnBDRfc)

            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRfc)

            darClientes = cmdClientes.ExecuteReader

            ' With no matching row the controls keep their current contents and bolExisteRegistro
            ' stays False.
            If darClientes.HasRows Then

                datosCliCre = New CydaVik.DatosClienteCredito() 'Inicializa la estructura

                If darClientes.Read() Then


                    Try
                        txtRfc.Text = darClientes.GetString(1).Trim()
                    Catch ex As Exception
                        txtRfc.Text = ""
                    End Try

                    Try
                        ctxtCurp.Text = darClientes.GetString(2).Trim()
                    Catch ex As Exception
                        ctxtCurp.Text = ""
                    End Try

                    Try
                        ctxtNombre.Text = darClientes.GetString(3).Trim()
                    Catch ex As Exception
                        ctxtNombre.Text = ""
                    End Try

                    
                    Try
                        ctxtDomicilio.Text = darClientes.GetString(4).Trim()
                    Catch ex As Exception
                        ctxtDomicilio.Text = ""
                    End Try

                    
                    Try
                        ctxtColonia.Text = darClientes.GetString(5).Trim()
                    Catch ex As Exception
                        ctxtColonia.Text = ""
                    End Try

                    
                    Try
                        ctxtCp.Text = darClientes.GetString(6).Trim()
                    Catch ex As Exception
                        ctxtCp.Text = ""
                    End Try

                    
                    Try
                        ctxtTelefono.Text = darClientes.GetString(7).Trim()
                    Catch ex As Exception
                        ctxtTelefono.Text = ""
                    End Try

                    
                    Try
                        ctxtFax.Text = darClientes.GetString(8).Trim()
                    Catch ex As Exception
                        ctxtFax.Text = ""
                    End Try


                    Try
                        ctxtFolio.Text = darClientes.GetString(10).Trim()
                    Catch ex As Exception
                        ctxtFolio.Text = ""
                    End Try


                    Try
                        ' The column text is converted implicitly to an index. A non-numeric or
                        ' out-of-range value throws, and the catch clears the combo text instead.
                        cmbTipo.SelectedIndex = darClientes.GetString(11)
                    Catch ex As Exception
                        cmbTipo.Text = ""
                    End Try


                    Try
                        ctxtClaveIva.Text = darClientes.GetString(12).Trim()
                    Catch ex As Exception
                        ctxtClaveIva.Text = ""
                    End Try

                    ' Needs ctxtClaveIva to be filled first, because Leer_Iva looks up the rate by
                    ' that box's text.
                    Leer_Iva() 'Leer el Iva correspondiente

                    'Proceso del grupo que contiene: Factura Semanal, Frecuencia (WoW o MoM),
                    'Día de la semana para facturar
                    Try
                        ' The group code is three characters: the first turns weekly invoicing on
                        ' or off and the second is the day index. For example, "120" checks weekly
                        ' invoicing and selects day index 2. Any value that is not exactly three
                        ' characters long becomes "000".
                        strGrupo = darClientes.GetString(13).Trim() 'Leer el grupo
                    Catch ex As Exception
                        strGrupo = "000"
                    End Try

                    If Len(strGrupo) <> 3 Then
                        strGrupo = "000"
                    End If

                    ' Only "0" and "1" change the box; any other first character leaves it as it
                    ' was.
                    Select Case Mid(strGrupo, 1, 1) 'Factura Semanal
                        Case "0"
                            chkFacSem.Checked = False
                        Case "1"
                            chkFacSem.Checked = True
                    End Select


                    If chkFacSem.Checked Then
                        ' The day is applied only when weekly invoicing is on; otherwise the day
                        ' combo keeps its current selection.
                        CmbDayOfWeek.SelectedIndex = Mid(strGrupo, 2, 1) 'Día de la semana en que se factura
                    End If

                    Try
                        ctxtEmail.Text = darClientes.GetString(14).Trim()
                    Catch ex As Exception
                        ctxtEmail.Text = ""
                    End Try


                    Try
                        txtNum.Text = darClientes.GetString(15).Trim()
                    Catch ex As Exception
                        txtNum.Text = ""
                    End Try


                    Try
                        txtMun.Text = darClientes.GetString(16).Trim()
                    Catch ex As Exception
                        txtMun.Text = ""
                    End Try


                    Try
                        txtCC.Text = darClientes.GetString(17).Trim()
                    Catch ex As Exception
                        txtCC.Text = ""
                    End Try

                    Try
                        txtAddenda.Text = darClientes.GetString(18).Trim()
                    Catch ex As Exception
                        txtAddenda.Text = ""
                    End Try

                    ' The addenda text also carries flags: its second character sets the credit
                    ' box and its first character sets the payroll/stamping box. For example, "01"
                    ' leaves payroll/stamping unchecked and checks credit. With a value shorter
                    ' than two characters Mid returns "", and the credit box is left unchanged.
                    strNomTim = txtAddenda.Text

                    'Credito
                    Select Case Mid(strNomTim, 2, 1)
                        Case "0"
                            chkCre.Checked = False
                        Case "1"
                            chkCre.Checked = True
                    End Select

                    Try
                        ' An empty or non-digit first character fails the integer conversion, so
                        ' intNomTim falls back to 0 and the box is unchecked.
                        intNomTim = Mid(strNomTim, 1, 1) ' Nomina, Timbrado
                    Catch ex As Exception
                        intNomTim = 0
                    End Try

                    'Nomina, Timbrado
                    Select Case intNomTim
                        Case 0
                            chkNomTim.Checked = False
                        Case 1
                            chkNomTim.Checked = True
                    End Select

                    Try
                        strCiuX = darClientes.GetString(19).Trim()
                    Catch ex As Exception
                        strCiuX = ""
                    End Try

                    Try
                        strEdoX = darClientes.GetString(20).Trim()
                    Catch ex As Exception
                        strEdoX = ""
                    End Try


                    Try
                        strPaiX = darClientes.GetString(21).Trim()
                    Catch ex As Exception
                        strPaiX = ""
                    End Try

                    'Traer la clave de la Ciudad
                    Try
                        ' Read after the city, state and country columns because a WEB key builds
                        ' its label from those stored values. Any other key replaces them with the
                        ' matching RfcCiudades row.
                        ctxtClaveCiudad.Text = darClientes.GetString(9).Trim()
                    Catch ex As Exception
                        ctxtClaveCiudad.Text = ""
                    End Try

                    'Proceso Ciudad, Edo, Pai
                    If ctxtClaveCiudad.Text <> "WEB" Then
                        ' strCiudadX is the key that Leer_Ciudad looks up.
                        strCiudadX = ctxtClaveCiudad.Text
                        Leer_Ciudad() 'Leer la ciudad correspondiente
                    Else
                        lblCiudad.Text = strCiuX + ", " + strEdoX
                    End If

                    Try
                        strBcoSat = darClientes.GetString(22).Trim()
                        ' Only the first three characters of the stored bank code are kept.
                        strBcoSat = Mid(strBcoSat, 1, 3)
                    Catch ex As Exception
                        strBcoSat = ""
                    End Try
                    txtCveSat.Text = strBcoSat

                    Try
                        strCta = darClientes.GetString(23).Trim()
                    Catch ex As Exception
                        strCta = ""
                    End Try
                    txtCta.Text = strCta
                    ' The account number is copied to mCtaBcoEmi as well as to its text box.
                    mCtaBcoEmi = strCta

                    Try
                        strTaxId = darClientes.GetString(24).Trim()
                    Catch ex As Exception
                        strTaxId = ""
                    End Try
                    txtTaxId.Text = strTaxId


                    Try
                        strPaiSat = darClientes.GetString(25).Trim()
                    Catch ex As Exception
                        strPaiSat = ""
                    End Try
                    txtPaiSat.Text = strPaiSat

                    Try
                        strRegFis = darClientes.GetString(26).Trim()
                    Catch ex As Exception
                        strRegFis = ""
                    End Try
                    ' strRegFis must be set before this call because AsignarCmb_RegFis matches the
                    ' combo items against it.
                    AsignarCmb_RegFis()

                    ' Set only after every column has been handled, so an exception part-way
                    ' through leaves it False.
                    bolExisteRegistro = True

                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            cmdClientes.Dispose()
            dapClientes.Dispose()
            darClientes.Close()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try

        ' Runs after the connection is closed. ModuleCedis supplies the credit-range data; a DoW
        ' of -1 from it is replaced by the day digit of strGrupo, so "130" gives 3. Frecuencia is
        ' used directly as the frequency combo index.
        If chkFacSem.Checked = True Then

            datosCliCre = New CydaVik.DatosClienteCredito() 'Inicializa la estructura
            datosCliCre = ModuleCedis.LeerDatosRangoClienteCredito(txtCli.Text, txtRfc.Text) 'Leer los datos de la base

            If datosCliCre.DoW = -1 Then
                datosCliCre.DoW = CInt(strGrupo.Substring(1, 1))
            End If

            cmbFrecuencia.SelectedIndex = datosCliCre.Frecuencia

        End If

    End Sub

    ''' <summary>
    ''' Selects each index from 0 to 19 and compares the first three characters of the item with
    ''' strRegFis. The last match wins, and with no match index 0 is selected. Because SelectedIndex
    ''' changes on every pass, any handler on that event runs once per item.
    ''' </summary>
    Private Sub AsignarCmb_RegFis()
        intRegFis = 0
        For intI = 0 To 19
            cmbRegFis.SelectedIndex = intI
            If Mid(cmbRegFis.SelectedItem, 1, 3) = strRegFis Then intRegFis = intI
        Next
        cmbRegFis.SelectedIndex = intRegFis

    End Sub

    ''' <summary>
    ''' Runs whatever SQL text is in strDatos as a non-query on its own connection. bolGrabarOk is
    ''' cleared first, so callers see False whenever Open or execution fails.
    ''' </summary>
    Private Sub Actualiza_datos() ' Sub que se utiliza para actualizar usuarios

        Try
            bolGrabarOk = False
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRfc)
            cmdDatos.ExecuteNonQuery()
            bolGrabarOk = True
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try
    End Sub

#End Region
    
#Region "Subrutinas reusables"

    ''' <summary>
    ''' Switches all editable fields and the Save, New and Delete buttons together. The customer key
    ''' box is not included, so callers set its state themselves.
    ''' </summary>
    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)

        txtRfc.Enabled = bolValor
        ctxtNombre.Enabled = bolValor
        ctxtDomicilio.Enabled = bolValor
        chkNomTim.Enabled = bolValor
        chkRfc.Enabled = bolValor
        chkCre.Enabled = bolValor
        ctxtColonia.Enabled = bolValor
        ctxtClaveCiudad.Enabled = bolValor
        ctxtCp.Enabled = bolValor
        ctxtTelefono.Enabled = bolValor
        ctxtFax.Enabled = bolValor
        ctxtEmail.Enabled = bolValor
        ctxtCurp.Enabled = bolValor
        ctxtFolio.Enabled = bolValor
        ctxtClaveIva.Enabled = bolValor
        cmbTipo.Enabled = bolValor
        txtNum.Enabled = bolValor
        txtCC.Enabled = bolValor
        txtAddenda.Enabled = bolValor
        chkFacSem.Enabled = bolValor

        txtMun.Enabled = bolValor
        txtCta.Enabled = bolValor
        txtCveSat.Enabled = bolValor
        txtPaiSat.Enabled = bolValor
        txtTaxId.Enabled = bolValor
        cmbRegFis.Enabled = bolValor

        GuardarToolStripButton.Enabled = bolValor
        NuevoToolStripButton.Enabled = bolValor
        BorrarToolStripButton1.Enabled = bolValor

    End Sub

    ''' <summary>
    ''' Empties every field and resets the check boxes and combos. The skip-RFC-validation box is
    ''' forced on and hidden only when the first and eighth characters of mVecRfc are not "1" and
    ''' the 25th is "1"; in every other case it is unchecked. This method never sets the box visible
    ''' again.
    ''' </summary>
    Private Sub Inicializar_camposTxt() 'Iniciar los campos

        txtCli.Text = ""

        'RFC                
        txtRfc.Text = ""
        If Mid(mVecRfc, 1, 1) <> "1" Then 'Si el RfcDefault NO es "1"
            If Mid(mVecRfc, 8, 1) <> "1" Then 'Si el RfcNuevos NO es "1"
                If Mid(mVecRfc, 25, 1) = "1" Then 'Si el RfcVentasMostrador es "1"
                    chkRfc.Checked = True 'Prender la casilla No validar RFC
                    chkRfc.Visible = False 'Esconder el checkbox No validar RFC
                Else 'Si el RfcVentasMostrador NO es "1"
                    chkRfc.Checked = False 'Apagar la casilla No validar RFC
                End If
            Else 'Si el RfcNuevos SI es "1"
                chkRfc.Checked = False 'Apagar la casilla No validar RFC
            End If
        Else 'Si el RfcDefault SI es "1"
            chkRfc.Checked = False 'Apagar la casilla No validar RFC
        End If

        'Nombre                
        ctxtNombre.Text = ""

        'Domicilio                
        ctxtDomicilio.Text = ""

        '"Notificar error de nomina?", "Timbrado", 
        chkNomTim.Checked = False

        'Colonia                
        ctxtColonia.Text = ""

        'Ciudad
        ctxtClaveCiudad.Text = ""
        ' The label is cleared along with the key, since the label only ever shows the result of a
        ' city lookup.
        lblCiudad.Text = ""

        'Código Postal                
        ctxtCp.Text = ""

        'Telefono                 
        ctxtTelefono.Text = ""

        'Fax                
        ctxtFax.Text = ""

        'E-Mail
        ctxtEmail.Text = ""

        'CURP                
        ctxtCurp.Text = ""


        'Folio
        ctxtFolio.Text = ""

        'Iva                
        ctxtClaveIva.Text = ""
        ' Cleared with its key for the same reason; Leer_Iva refills it.
        lblIva.Text = ""


        'Tipo
        cmbTipo.Text = ""

        'Num
        txtNum.Text = ""

        'C. C.           
        txtCC.Text = ""

        'Addenda
        txtAddenda.Text = ""

        'Facturación semanal
        chkFacSem.Checked = False

        'Municipio                
        txtMun.Text = ""

        'Clave Banco Emisor
        lblCveSat.Text = ""
        txtCveSat.Text = ""

        'Número Cta Bco Emisor
        txtCta.Text = ""

        'Pais del Banco Emisor
        txtPaiSat.Text = ""

        'Registro tributario
        txtTaxId.Text = ""

        'Régimen Fiscal
        cmbRegFis.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Returns an SQL literal. A blank or all-space value becomes an unquoted NULL. Any other value
    ''' has each single quote doubled and is trimmed and wrapped in quotes, so O'Hara becomes
    ''' 'O''Hara'. Under SQL Server's default ANSI_NULLS setting, "= NULL" matches no row, so an
    ''' empty key finds or deletes nothing.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String

        If strValor.Trim = "" Then
            Return "NULL"
        Else
            'Prepara el string para que se pueda grabar
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"
        End If

    End Function

    ''' <summary>
    ''' Looks up strCiudadX in RfcCiudades. The label and all six city fields are cleared first, so
    ''' an unknown key leaves them blank. Columns 1 to 3 hold city, state and country. A value that
    ''' fails to read stays "", and the X copies are the values that the WEB branches reuse later.
    ''' </summary>
    Private Sub Leer_Ciudad() ' Sub que ubica la ciudad,estado y pais en la base 

        Try

            lblCiudad.Text = ""
            strCiuX = ""
            strEdoX = ""
            strPaiX = ""
            strCiu = ""
            strEdo = ""
            strPai = ""

            cnnBDRfcCiudades.ConnectionString = modstrcnnBDRFC
            cnnBDRfcCiudades.Open()

            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = " & PreparaStr(strCiudadX)
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRfcCiudades)

            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRfcCiudades)

            darCiudades = cmdCiudades.ExecuteReader

            If darCiudades.HasRows Then

                If darCiudades.Read() Then
                    'Ciudad
                    Try
                        strCiu = darCiudades.GetString(1).Trim()
                    Catch ex As Exception
                    End Try
                    strCiuX = strCiu

                    'Estado
                    Try
                        strEdo = darCiudades.GetString(2).Trim()
                    Catch ex As Exception
                    End Try
                    strEdoX = strEdo

                    lblCiudad.Text = strCiu + ", " + strEdo

                    'Pais
                    Try
                        strPai = darCiudades.GetString(3).Trim()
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
            darCiudades.Close()
            cnnBDRfcCiudades.Close()
            cnnBDRfcCiudades.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Validates the key typed in the box, then resolves the label the same way Leer_Rfc does. For
    ''' WEB it uses whatever strCiuX and strEdoX hold from the last read. Focus moves to the postal
    ''' code only after Valida_RegistroCiudad also passes.
    ''' </summary>
    Private Sub Proceso_claveCiudad()

        If Not Valida_ClaveCiudad() Then Exit Sub

        If ctxtClaveCiudad.Text <> "WEB" Then
            strCiudadX = ctxtClaveCiudad.Text
            Leer_Ciudad()
        Else
            lblCiudad.Text = strCiuX + ", " + strEdoX
        End If

        If Not Valida_RegistroCiudad() Then Exit Sub

        ctxtCp.Focus()
    End Sub

    ''' <summary>
    ''' Focus moves to the type combo only when both the key check and the check after the lookup
    ''' pass.
    ''' </summary>
    Private Sub Proceso_claveIva()

        If Not Valida_ClaveIva() Then Exit Sub

        Leer_Iva()

        If Not Valida_RegistroIva() Then Exit Sub

        cmbTipo.Focus()

    End Sub

    ''' <summary>
    ''' Reads the rate for the typed IVA key from column 1 as a decimal and rounds it to two places.
    ''' With the default midpoint-to-even rounding, 16.005 becomes 16.00. The label is blanked first
    ''' and stays empty when no row matches. decIva is not reset, so it keeps its previous value in
    ''' that case.
    ''' </summary>
    Private Sub Leer_Iva() ' Lee los ivas
        Try

            lblIva.Text = ""


            cnnBDRfcIvas.ConnectionString = modstrcnnBDRFC
            cnnBDRfcIvas.Open()
            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = " & PreparaStr(ctxtClaveIva.Text)
            cmdIvas = New SqlCommand(strIvas, cnnBDRfcIvas)

            dapIvas.SelectCommand = New SqlCommand(strIvas, cnnBDRfcIvas)

            darIvas = cmdIvas.ExecuteReader

            If darIvas.HasRows Then
                If darIvas.Read() Then
                    decIva = darIvas.GetDecimal(1)
                    decIva = Math.Round(decIva, 2) 'Redondea el Iva
                    lblIva.Text = decIva.ToString
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            cmdIvas.Dispose()
            dapIvas.Dispose()
            darIvas.Close()
            cnnBDRfcIvas.Close()
            cnnBDRfcIvas.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' intMensaje selects the message. Only code 1 assigns Respuesta; code 2 and any other value
    ''' leave it unchanged.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
    End Sub

#End Region


End Class
