' Event handlers and data routines of a form that registers and looks up clients in the
' RfcClientes table. Loading resets the shared module keys, resolves the Program Files folder and
' runs the cancel and IVA setup steps; typing an RFC then runs Proceso_Rfc, which queries by RFC
' through Leer_Rfc2 and either requests a client key from Proceso_claveCliente or searches for the
' next free key with Asignar_Cliente. The toolbar drives save, cancel, delete, lookups and help
' documents. Results travel through shared variables such as modClaveCiudad, modClaveIva,
' davClientes and the bolError and bolFac flags. Because of this, a routine's outcome depends on
' the routines called before it.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Security.Principal

Partial Public Class frmKio_AltCli
    Inherits System.Windows.Forms.Form

    Private Sub frmKio_AltaClientes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    Private Sub FrmRfc_AltaClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The shared lookup keys are cleared on every load so stale picks from an earlier use of
        ' the consultation dialogs are not mistaken for new selections.
        claExhibeLogo.clase_ExhibeLogo()
        modClaveRfc = ""
        modClaveCiudad = ""
        modClaveIva = ""
        strGrupo = ""

        strTipo = " "

        Msg_Error()

        ' PROCESSOR_ARCHITECTURE reports AMD64 for a 64-bit process; in that case the 32-bit
        ' Program Files folder is used. strPF later forms the start of the help PDF path in
        ' toolbar button 23.
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            'equipos de 64 bits
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If
        Tool_tips()

        'Obtencion de version del sistema operativo
        strVerSO = System.Environment.OSVersion.Version.Major

        Abrir_Teclado()

        txtNombre.Text = ""

        If Mid(mVecRfc, 16, 1) = "1" Then
            fraCiu.Visible = False
        Else
            fraCiu.Visible = False
        End If

        ' bolError is cleared after Proceso_cancelar, so if it is True at the check below it was
        ' set by Proceso_Iva, and the form closes straight away.
        Proceso_cancelar()

        bolError = False

        Proceso_Iva()

        fraCiudades.Visible = False

        lblReg.Visible = False

        If bolError Then
            Me.Close()
        End If

        btnSiguiente.Enabled = False
        txtRfc.Focus()
        txtRfc.Enabled = False

        ' When the caller already supplied an RFC in mCliRfc, the lookup runs at once as if the
        ' user had typed it. Otherwise the user starts in the RFC box.
        If mCliRfc <> "" Then
            txtRfc.Text = mCliRfc
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Proceso_Rfc()
            ctxtNombre.Focus()
        Else
            txtRfc.Focus()
        End If
    End Sub
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        ' The Select keys on the button's position in the toolbar collection, so inserting or
        ' reordering buttons changes which action each number runs.
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 1
                'Consultar Cliente
                Try

                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                    Proceso_consultarClientes()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Catch ex As Exception
                End Try

            Case 3
                'Consultar Ciudades
                Try
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    Proceso_consultarCiudades()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Catch ex As Exception
                End Try

            Case 4
                'Buscar Ciudad
                Try
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    ctxtClaveCiudad.Focus()
                Catch ex As Exception
                End Try

            Case 6
                'Consultar IVAS
                Try
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    proceso_consultarIvas()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Catch ex As Exception
                End Try

            Case 7
                Try
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    ctxtClaveCiudad.Focus()
                Catch ex As Exception
                End Try
            Case 15
                'Grabar
                Try
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    ' Saving stops without writing if ValidaCampos fails, and stops after writing
                    ' if Proceso_grabar raised bolError. Only a clean save reloads the record by
                    ' client key and shows it in frmExhibeRfc before the form closes.
                    If ValidaCampos() = False Then
                        Exit Sub
                    End If
                    Proceso_grabar()
                    If bolError Then Exit Sub
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                    Cerrar_Teclado()
                    ' mCliCve is passed through PreparaStr before being joined into the SQL text,
                    ' which Leer_Rfc then runs.
                    strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = " & PreparaStr(mCliCve)
                    Leer_Rfc()
                    frmExhibeRfc.ShowDialog()

                    Me.Close()

                Catch ex As Exception
                End Try
            Case 17
                'Cancelar
                Try
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    Proceso_cancelar()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Catch ex As Exception
                End Try

            Case 19
                'Borrar
                If txtRfc.Text = "ZFACTURA" Or txtRfc.Text = "CANCELADA" Or txtRfc.Text = "NO TIMBRADA" Then
                    MessageBox.Show("No se permite borrar este registro", "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ' Leer_CdxFactura sets bolFac when the client already has invoices; such a client
                ' is refused with a message naming its key, RFC and name.
                Leer_CdxFactura()
                If bolFac Then
                    MessageBox.Show("No se permite la baja de este cliente " & vbCr & txtCli.Text.Trim & " " & txtRfc.Text.Trim & " " & ctxtNombre.Text.Trim & vbCr & "porque tiene movimientos. Ya le fué facturado. ", "No Autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                Try
                    Proceso_borrar()

                Catch ex As Exception
                End Try
            Case 21
                'Exhibe pagina del SAT
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                ' The web address is passed to the shell, which opens it in the default browser.
                Process.Start("http://www.sat.gob.mx/")

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            Case 23
                ' The PDF path is strPF followed by strDirSie and strDirFac, so those two values
                ' must begin with a backslash for the path to be well formed. The shell opens the
                ' file with whatever viewer is associated with .pdf.
                strPdf = strPF & strDirSie & strDirFac & "\InstructivoConsultaRfcSAT.pdf"
                Try
                    proProc = New Process
                    proProc.StartInfo.FileName = strPdf
                    proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    proProc.Start()
                    ' Close only releases this Process object's handle; the viewer keeps running.
                    proProc.Close()
                Catch foo As Exception
                    MessageBox.Show(foo.Message.ToString)
                End Try
        End Select
    End Sub
#Region " Nextel "
    Private Sub txtRfc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRfc.KeyDown
        ' Return or the down arrow confirms the RFC and moves on to the name field.
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Down Then
            Proceso_Rfc()
            ctxtNombre.Focus()
        End If
    End Sub
    Private Sub txtRfc_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRfc.KeyUp
        ' Up or Escape abandons the RFC entry: the fields are cleared, the controls disabled, and
        ' the user is sent back to the client key with toolbar button 2 enabled again.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Inicializar_camposTxt()
            ActivarInactivar_controles(False)
            txtCli.Enabled = True
            tbaPrincipal.Buttons(2).Enabled = True
            txtCli.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Looks up the typed RFC and prepares the form for either a new client or another client for
    ''' an existing RFC.
    ''' </summary>
    Private Sub Proceso_Rfc()

        ' Format checking through Validar_Rfc is skipped when position 18 of mVecRfc is "1". A
        ' failed check closes the whole form rather than only refocusing.
        If Mid(mVecRfc, 18, 1) <> "1" Then

            If Not Validar_Rfc() Then
                txtRfc.Focus()
                Cerrar_Teclado()
                Me.Close()
                Exit Sub
            End If
        End If

        modClaveRfc = txtRfc.Text

        Leer_Rfc2()
        bolError = False

        Dim IntRregs As Integer

        ' davClientes is Nothing only when Leer_Rfc2 failed, in which case the form is left
        ' unchanged.
        If davClientes Is Nothing Then Exit Sub
        IntRregs = davClientes.Count

        ' No row for this RFC means a first registration, and Proceso_claveCliente supplies the
        ' client key. If rows exist, Asignar_Cliente looks for a free key instead.
        If IntRregs = 0 Then

            btnGrabarCli.Enabled = True

            Proceso_claveCliente()
            txtRfc.Enabled = False
            ctxtNombre.Enabled = True
            btnSiguiente.Enabled = True
            ctxtNombre.Focus()

        Else
            Asignar_Cliente()

            ActivarInactivar_controles(True)

            ' The trimmed RFC length selects the type: 12 characters give the first entry of
            ' cmbTipo and 13 the second. Any other length leaves the current selection.
            Select Case Len(txtRfc.Text.Trim)
                Case 12 : cmbTipo.SelectedIndex = 0
                Case 13 : cmbTipo.SelectedIndex = 1
            End Select

            txtRfc.Enabled = False
            ctxtNombre.Enabled = True
            btnGrabarCli.Enabled = True
            grdCiudades.Enabled = True
            btnSiguiente.Enabled = True

            ' The name is cleared even though the RFC already exists, so the user types the name
            ' for the new key.
            ctxtNombre.Text = ""

            ctxtNombre.Focus()

        End If
    End Sub

    Private Sub ctxtNombre_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ctxtNombre.KeyUp
        ' Up or Escape resets the fields and returns to the RFC box, leaving the client key box
        ' enabled.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Inicializar_camposTxt()
            ActivarInactivar_controles(False)
            txtCli.Enabled = True
            txtRfc.Focus()
        End If
    End Sub

    Private Sub ctxtClaveCiudad_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxtClaveCiudad.TextChanged
        ' Three characters complete a city key, so the lookup fires while typing. Pressing Return
        ' or Down afterwards runs it a second time.
        If Len(ctxtClaveCiudad.Text) = 3 Then Proceso_claveCiudad()
    End Sub

    Private Sub ctxtClaveCiudad_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ctxtClaveCiudad.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Return Then
            Proceso_claveCiudad()
            ctxtCp.Focus()
        End If
    End Sub

    Private Sub btnCiu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCiu.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' The on-screen keyboard is closed while the modal city dialog is open and reopened
        ' afterwards. The dialog returns its choice through modClaveCiudad and modNombreCiudad,
        ' and an empty key means nothing was chosen.
        Cerrar_Teclado()
        Dim frn As New frmKio_ConsultarCiudades()
        ctxtClaveCiudad.Text = ""
        lblCiudad.Text = ""
        frn.ShowDialog()
        Abrir_Teclado()
        If modClaveCiudad = "" Then
            btnCiu.Focus()
        Else
            ctxtClaveCiudad.Text = modClaveCiudad
            lblCiudad.Text = modNombreCiudad
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub


    Private Sub ctxtCp_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxtCp.GotFocus
        fraCiudades.Visible = False
        lblReg.Visible = False
    End Sub

    Private Sub ctxtCp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxtCp.TextChanged
        ' A postal code is complete at five characters, so focus jumps to the phone field.
        If Len(ctxtCp.Text) = 5 Then
            ctxtTelefono.Focus()
        End If
    End Sub

    Private Sub ctxtClaveIva_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A two-character IVA key triggers its lookup while typing.
        If Len(ctxtClaveIva.Text) = 2 Then Proceso_claveIva()
    End Sub

    Private Sub ctxtClaveIva_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Return Then
            Proceso_claveIva()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Searches for the lowest unused client key and shows it in txtCliente. The search starts at
    ''' 1, or at mUltCli + 1 when position 29 of mVecRfc is "1" (folio by series); for example,
    ''' mUltCli = 41 starts at key "00042".
    ''' </summary>
    Private Sub Asignar_Cliente()
        cnnBDRfcCli.ConnectionString = modstrcnnBDRFC
        ' The connection must be open before the loop because Existe_Cli runs its query on
        ' cnnBDRfcCli without opening it.
        cnnBDRfcCli.Open()

        Dim intAux As Integer
        intAux = 1

        'FOLIO POR SERIE
        If Mid(mVecRfc, 29, 1) = "1" Then
            intAux = mUltCli + 1
        End If


        For intI = intAux To 999999
            ' Keys are the number left-padded with zeros to five characters, for example 7 becomes
            ' "00007".
            strClave = StrDup(5 - Len(intI.ToString.Trim), "0") & intI.ToString.Trim
            Existe_Cli()
            If bolExisteCli = False Then
                txtCliente.Text = strClave
                txtCliente.Focus()
                cnnBDRfcCli.Close()
                cnnBDRfcCli.Dispose()
                Exit Sub
            End If
        Next
        ' Reached only when every number up to 999999 was reported as taken.
        MessageBox.Show("No hay espacio disponible", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        txtCli.Focus()
        cnnBDRfcCli.Close()
        cnnBDRfcCli.Dispose()
    End Sub
    Private Sub Exhibe_Clientes()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Shows the client consultation dialog modally and clears bolError afterwards.
        Dim frn As New frmKio_ConCli()

        frn.ShowDialog()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        bolError = False
        Try
        Catch ex As Exception
            Proceso_cancelar()
            bolError = True
            txtRfc.Enabled = False
            txtRfc.Focus()
        End Try

    End Sub
    ''' <summary>
    ''' Loads the client whose key is modClaveCli into the form and into shared mCli* and str*
    ''' variables. bolExisteRegistro becomes True only when a row was read.
    ''' </summary>
    Private Sub Leer_Cli()
        mCliRfc = ""
        strAddenda = ""
        Try

            bolExisteRegistro = False
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = @Cli"

            cmdClientes = New SqlCommand(strClientes, cnnBDRfc)
            cmdClientes.Parameters.AddWithValue("@Cli", modClaveCli)
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRfc)
            dapClientes.SelectCommand.Parameters.AddWithValue("@Cli", modClaveCli)
            ' The reader is opened from cmdClientes. The adapter's command is prepared with the
            ' same text and parameter but is not used to fetch data here.
            darClientes = cmdClientes.ExecuteReader

            If darClientes.HasRows Then
                If darClientes.Read Then

                    mCliCve = modClaveCli
                    txtCli.Text = mCliCve
                    txtCliente.Text = mCliCve

                    ' Each column is read by ordinal inside its own Try, so a NULL or non-string
                    ' value becomes an empty string instead of aborting the load.
                    Try
                        mCliRfc = darClientes.GetString(1).Trim
                    Catch ex As Exception
                        mCliRfc = ""
                    End Try
                    Try
                        mCliCurp = darClientes.GetString(2).Trim
                    Catch ex As Exception
                        mCliCurp = ""
                    End Try
                    Try
                        ctxtNombre.Text = darClientes.GetString(3).Trim
                    Catch ex As Exception
                        ctxtNombre.Text = ""
                    End Try
                    mCliNom = ctxtNombre.Text.Trim
                    Try
                        mCliDom = darClientes.GetString(4).Trim
                    Catch ex As Exception
                        mCliDom = ""
                    End Try
                    ' Column 15 holds the exterior number. It is appended to the street, and if it
                    ' cannot be read the street alone is shown.
                    Try
                        'Domicilio + Num Ext
                        ctxtDomicilio.Text = mCliDom & " " & darClientes.GetString(15).Trim
                    Catch ex As Exception
                        ctxtDomicilio.Text = mCliDom
                    End Try

                    Try
                        ctxtColonia.Text = darClientes.GetString(5).Trim
                    Catch ex As Exception
                        ctxtColonia.Text = ""
                    End Try
                    mCliCol = ctxtColonia.Text.Trim
                    Try
                        mCliCp = darClientes.GetString(6).Trim
                    Catch ex As Exception
                        mCliCp = ""
                    End Try
                    Try
                        strCveCiu = darClientes.GetString(9).Trim
                    Catch ex As Exception
                        strCveCiu = ""
                    End Try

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

                    'Se agrega esta condicion porque en la tabla RfcClientes el campo
                    'CiudadHab que va en la posicion 9 es guardada con la clave de la ciudad
                    'incorrecta al agregar un nuevo cliente con la opcion de tomar datos del web
                    If strCveCiu <> "WEB" Then
                        Leer_Ciudad()
                    Else
                        lblCiudad.Text = strCiuX & ", " & strEdoX
                    End If

                    Try
                        mCliFol = darClientes.GetString(10).Trim
                    Catch ex As Exception
                        mCliFol = ""
                    End Try
                    Try
                        strCLaveIva = darClientes.GetString(12).Trim
                    Catch ex As Exception
                        strCLaveIva = ""
                    End Try

                    ' Leer_Iva resolves the IVA key just read into strCLaveIva, so it must run
                    ' after that assignment.
                    Leer_Iva()

                    Try
                        strEmail = darClientes.GetString(14).Trim
                    Catch ex As Exception
                        strEmail = ""
                    End Try
                    strEmail1 = strEmail

                    Try
                        mCliNum = darClientes.GetString(15).Trim
                    Catch ex As Exception
                        mCliNum = ""
                    End Try
                    Try
                        mCliMun = darClientes.GetString(16).Trim
                    Catch ex As Exception
                        mCliMun = ""
                    End Try

                    Try
                        strEmail2 = darClientes.GetString(17).Trim
                    Catch ex As Exception
                        strEmail2 = ""
                    End Try
                    Try
                        strAddenda = darClientes.GetString(18).Trim
                    Catch ex As Exception
                        strAddenda = ""
                    End Try

                    bolExisteRegistro = True

                End If
            End If
        Catch foo As Exception
            MessageBox.Show(foo.Message.ToString)
        Finally
            ' Cleanup runs on success and on error; the reader is closed only if it was created.
            cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()

            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fills davClientes with every RfcClientes row whose RFC equals the text in txtRfc. On an
    ''' error the message is shown and davClientes is set to Nothing, which Proceso_Rfc uses to stop
    ''' early.
    ''' </summary>
    Private Sub Leer_Rfc2()
        Try

            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = @Rfc"

            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRfc)
            dapClientes.SelectCommand.Parameters.AddWithValue("@Rfc", txtRfc.Text)

            dasClientes = New DataSet
            dapClientes.Fill(dasClientes, "tblClientes")

            If Not dasClientes Is Nothing Then
                davClientes = New DataView
                ' The view is the table's DefaultView, so Proceso_Rfc's Count is the number of
                ' rows with this RFC.
                davClientes = dasClientes.Tables("tblClientes").DefaultView
            End If

        Catch foo As Exception
            MessageBox.Show(foo.Message.ToString)
            davClientes = Nothing
        Finally
            dapClientes.Dispose()
            dasClientes.Dispose()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Applies the key left in modClaveCli by the client consultation. An empty modClaveRfc means
    ''' no selection, so only focus changes.
    ''' </summary>
    Private Sub Proceso_consultarClientes()
        If modClaveRfc = "" Then
            txtRfc.Focus()
            Exit Sub
        End If
        txtCli.Text = modClaveCli
        txtCliente.Text = modClaveCli
        txtCli.Enabled = False
        ctxtNombre.Text = Trim(ctxtNombre.Text)
        ctxtNombre.SelectAll()
        ctxtNombre.Focus()
    End Sub
    ''' <summary>
    ''' Uses the city picked in the consultation dialog; an empty modClaveCiudad leaves the form as
    ''' is.
    ''' </summary>
    Private Sub Proceso_consultarCiudades()
        If modClaveCiudad = "" Then
            ctxtClaveCiudad.Focus()
            Exit Sub
        End If
        ctxtClaveCiudad.Text = modClaveCiudad
        Leer_Ciudad()
        ctxtCp.Focus()
    End Sub
    ''' <summary>
    ''' Uses the IVA key picked in the consultation dialog and reloads its description through
    ''' Leer_Iva.
    ''' </summary>
    Private Sub proceso_consultarIvas()
        If modClaveIva = "" Then
            ctxtClaveIva.Focus()
            Exit Sub
        End If
        ctxtClaveIva.Text = modClaveIva
        Leer_Iva()
        ctxtClaveIva.Focus()
    End Sub

    ''' <summary>
    ''' Sets bolExisteCli when any RfcClientes row has the key in strClave. It expects cnnBDRfcCli
    ''' to be open already. On an error the message is shown and bolExisteCli stays False.
    ''' </summary>
    Private Sub Existe_Cli()
        Try
            bolExisteCli = False

            strCli = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = @Cli"
            cmdCli = New SqlCommand(strCli, cnnBDRfcCli)
            cmdCli.Parameters.AddWithValue("@Cli", strClave)
            dapCli.SelectCommand = New SqlCommand(strCli, cnnBDRfcCli)
            dapCli.SelectCommand.Parameters.AddWithValue("@Cli", strClave)
            darCli = cmdCli.ExecuteReader()

            If darCli.HasRows Then
                bolExisteCli = True
            End If
        Catch foo As Exception
            MessageBox.Show(foo.Message.ToString)
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            ' The reader is closed on every call so the next query from Asignar_Cliente's loop can
            ' run on the same connection, since SqlClient allows one open reader per connection by
            ' default.
            If darCli IsNot Nothing Then darCli.Close()

        End Try
    End Sub
End Class
