' Manages the client-registration form keyed by RFC, including its on-screen keyboard, toolbar
' actions and the lookups behind them. Load clears the shared module-level keys, starts the
' keyboard, runs Proceso_cancelar and then Proceso_Iva, and closes the form if the latter raised
' bolError. Entering an RFC calls Leer_Rfc2 to fill davClientes. With no match, a new key is
' generated; with matches, the existing rows are shown and the user may add another record, which
' makes Asignar_Cliente probe keys through Existe_Cli on one shared open connection. bolError is
' the module-wide failure flag: callers reset it before a call and test it afterwards. Leer_Cli
' copies one stored row into the fields and module variables.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Windows.Forms.Cursors

Partial Public Class frmKio_AltaClientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores the MessageBox result in txtRfc_KeyDown; DialogResult.Yes and vbYes share the value
    ''' 6, so the comparison with vbYes works on the boxed result.
    ''' </summary>
    Dim Respuesta As Object

    ''' <summary>
    ''' Runs on every close path, including the Me.Close calls from Load and from the save button,
    ''' so the keyboard is handled the same way each time.
    ''' </summary>
    Private Sub frmKio_AltaClientes_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Cerrar_Teclado()
    End Sub

    ''' <summary>
    ''' The order of steps matters: the shared keys are cleared first, and bolError is reset just
    ''' before Proceso_Iva so that only a failure there closes the form.
    ''' </summary>
    Private Sub FrmRfc_AltaClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'exhibir logo de la empresa
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo

        'inicializar clave Rfc
        modClaveRfc = ""
        ' The lookup dialogs fill these module-level keys. Clearing them makes the Consultar
        ' toolbar buttons focus an empty field instead of reusing a key from an earlier visit.
        modClaveCiudad = ""
        modClaveIva = ""
        strGrupo = ""

        strTipo = " "

        Msg_Error()
        ' When the process reports AMD64, the x86 program-files folder is used, otherwise the
        ' normal one. strPF has no trailing separator and is the base for the FreeVK and PDF
        ' paths.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        'exhibir tool_tips
        Tool_tips()

        'Ejecutar teclado virtual (clase)
        strVerSO = Environment.OSVersion.Version.Major
        ' strVerSO is compared with "6" as a string: at or above it the Windows Osk.exe keyboard
        ' starts, otherwise FreeVK.exe from under strPF.
        If strVerSO >= "6" Then
            Process.Start("c:\Windows\System32\Osk.exe")
        Else
            Process.Start(strPF & "\Sistemas SIERRA\Facturación Rfc\FreeVK.exe")
        End If

        'deshabilitar controles show clientes
        txtNombre.Text = ""

        'habilitar consulta por ciudad en alta de clientes
        If Mid$(mVecRfc, 16, 1) = "1" Then
            ' Mid$ is 1-based, so this tests the 16th character of mVecRfc; only "1" shows the
            ' city frame.
            fraCiu.Visible = True
        Else
            fraCiu.Visible = False
        End If
        ' Proceso_cancelar runs before the bolError reset, so any flag it leaves set is discarded
        ' and cannot close the form.
        Proceso_cancelar()
        bolError = False
        Proceso_Iva()
        fraCiudades.Visible = False
        lblReg.Visible = False
        ' A failure in Proceso_Iva closes the form at once, and FormClosed still runs.
        If bolError = True Then
            Me.Close()
        End If
        ' mCliRfc is filled by Leer_Cli and cleared at its start, so this is empty unless a client
        ' row has been read.
        txtRfc.Text = mCliRfc

    End Sub

    ''' <summary>
    ''' Dispatches on the button's position in the collection, so reordering the toolbar buttons
    ''' changes which action runs. Most branches swallow exceptions silently; only save, delete and
    ''' the PDF show the message.
    ''' </summary>
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 1
                'Consultar clientes
                Try
                    Cursor.Current = WaitCursor
                    Proceso_consultarClientes()
                    Cursor.Current = [Default]
                Catch Ex As Exception
                End Try
            Case 3
                'Consultar Ciudad
                Try
                    Cursor.Current = WaitCursor
                    Proceso_consultarCiudades()
                    Cursor.Current = [Default]
                Catch Ex As Exception
                End Try
            ' Cases 4 and 7 only move focus to the city key; the wait cursor is set and reset at
            ' once.
            Case 4
                'ejecutar movimiento
                Try
                    Cursor.Current = WaitCursor
                    Cursor.Current = [Default]
                    ctxtClaveCiudad.Focus()
                Catch Ex As Exception
                End Try
            Case 6
                'Consultar Ivas
                Try
                    Cursor.Current = WaitCursor
                    proceso_consultarIvas()
                    Cursor.Current = [Default]
                Catch Ex As Exception
                End Try
            Case 7
                'ejecutar movimiento
                Try
                    Cursor.Current = WaitCursor
                    Cursor.Current = [Default]
                    ctxtClaveCiudad.Focus()
                Catch Ex As Exception
                End Try
            ' If ValidaCampos fails, the sub exits and the form stays open. On a successful save
            ' the form closes. If the save throws, the message is shown and the form stays open
            ' for correction.
            Case 15
                'Grabar
                Try
                    Cursor.Current = WaitCursor
                    If ValidaCampos() = False Then
                        Exit Sub
                    End If
                    Proceso_grabar()
                    Cursor.Current = [Default]
                    Cerrar_Teclado()
                    Me.Close()
                Catch Ex As Exception
                    Cursor.Current = [Default]
                    MessageBox.Show(Ex.Message.ToString)
                End Try
            Case 17
                'Cancelar
                Try
                    Cursor.Current = WaitCursor
                    Proceso_cancelar()
                    Cursor.Current = [Default]
                Catch Ex As Exception
                End Try
            Case 19
                ' Records whose RFC text is exactly one of these three markers can never be
                ' deleted.
                If txtRfc.Text = "ZFACTURA" Or txtRfc.Text = "CANCELADA" Or txtRfc.Text = "NO TIMBRADA" Then
                    MessageBox.Show("No se permite borrar este registro", "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' Leer_CdxFactura sets bolFac. When it is True, deletion is refused because the
                ' client has invoices; otherwise Proceso_borrar runs and any exception it throws
                ' is shown.
                Leer_CdxFactura()
                If bolFac = True Then
                    MessageBox.Show("No se permite la baja de este cliente " & vbCr & txtCli.Text.Trim & " " & txtRfc.Text.Trim & " " & ctxtNombre.Text.Trim & vbCr & "porque tiene movimientos. Ya le fué facturado. ", "No Autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    'borrar
                    Try
                        Proceso_borrar()
                    Catch Ex As Exception
                        MessageBox.Show(Ex.Message.ToString)
                    End Try
                End If
            Case 21
                'consultar pagina sat
                Cursor.Current = WaitCursor
                ' Opens the SAT public site in the default browser through the shell.
                Process.Start("http://www.sat.gob.mx/")
                Cursor.Current = [Default]
            ' strPF & strDirSie & strDirFac are joined without added separators before the file
            ' name, so each part must carry its own leading backslash.
            Case 23
                'ejecutar instructivo pdf
                strPdf = strPF & strDirSie & strDirFac & "\" & "InstructivoConsultaRfcSAT.pdf"
                Try
                    proProc = New Process()
                    proProc.StartInfo.FileName = strPdf
                    proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal

                    ' Start opens the PDF with its associated viewer. Close only releases this
                    ' Process object and leaves the viewer running.
                    proProc.Start()
                    proProc.Close()
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Enter or Down confirms the RFC. Validar_Rfc is enforced unless the 18th character of mVecRfc
    ''' is "1". Leer_Rfc2 then fills davClientes, and its row count chooses between a fresh client
    ''' and a duplicate prompt.
    ''' </summary>
    Private Sub txtRfc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRfc.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Mid$(mVecRfc, 18, 1) <> "1" Then
                If Validar_Rfc() = False Then
                    txtRfc.Focus()
                    Exit Sub
                End If
            End If
            modClaveRfc = txtRfc.Text
            ' Leer_Rfc2 only ever sets bolError to True, so it must be reset here or an earlier
            ' failure would block every later lookup.
            bolError = False
            Leer_Rfc2()
            If bolError = True Then
                txtRfc.Focus()
                Exit Sub
            End If
            Dim mRecuento As Integer
            mRecuento = davClientes.Count
            ' No client has this RFC, so Proceso_claveCliente generates the key and editing moves
            ' on to the name.
            If mRecuento = 0 Then
                'Generar clave de cliente
                btnGrabarCli.Enabled = True
                Proceso_claveCliente()
                txtRfc.Enabled = False
                ctxtNombre.Enabled = True
                ctxtNombre.Focus()
            Else
                Exhibe_Clientes()
                ' MessageBoxDefaultButton.Button2 makes No the default, so pressing Enter does not
                ' create a duplicate record.
                Respuesta = MessageBox.Show("Este RFC " & txtRfc.Text & " ya existe." & vbCr & vbCr & "Desea crear un nuevo registro ?. ", "Confirmar alta...", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                ' Yes calls Asignar_Cliente to choose the first free key, then unlocks the
                ' controls for a second record under the same RFC.
                If Respuesta = vbYes Then
                    'alta de registros
                    Asignar_Cliente()
                    'Habilitar controles
                    ActivarInactivar_controles(True)
                    'forzar persona fisica o moral
                    Select Case Len(txtRfc.Text.Trim)
                        ' The trimmed RFC length decides cmbTipo: 12 characters select index 0 and
                        ' 13 select index 1. Any other length leaves the combo unchanged.
                        Case 12
                            cmbTipo.SelectedIndex = 0
                        Case 13
                            cmbTipo.SelectedIndex = 1
                    End Select
                    txtRfc.Enabled = False
                    ctxtNombre.Enabled = True
                    btnGrabarCli.Enabled = True
                    grdCiudades.Enabled = True
                    picMsg1.Visible = False
                    picMsg5.Visible = True
                    ctxtNombre.Text = ""
                    ctxtNombre.Focus()
                Else
                    ' No resets the form through Proceso_cancelar.
                    Proceso_cancelar()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Up or Escape abandons the RFC, clears and disables the fields, and returns to the client key
    ''' with toolbar button 2 enabled.
    ''' </summary>
    Private Sub txtRfc_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRfc.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Inicializar_camposTxt()
            ActivarInactivar_controles(False)
            txtCli.Enabled = True
            tbaPrincipal.Buttons(2).Enabled = True
            txtCli.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same reset as from the RFC box, except focus goes back to txtRfc.
    ''' </summary>
    Private Sub ctxtNombre_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ctxtNombre.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Inicializar_camposTxt()
            ActivarInactivar_controles(False)
            txtCli.Enabled = True
            txtRfc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The lookup fires as soon as exactly three characters are present. The KeyDown handler also
    ''' calls it on Enter or Down, so a complete key followed by Enter is looked up twice.
    ''' </summary>
    Private Sub ctxtClaveCiudad_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxtClaveCiudad.TextChanged
        If Len(ctxtClaveCiudad.Text) = 3 Then
            Proceso_claveCiudad()
        End If
    End Sub

    Private Sub ctxtClaveCiudad_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ctxtClaveCiudad.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Proceso_claveCiudad()
            ctxtCp.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The keyboard process is closed before the modal city dialog and started again after it. Only
    ''' the first process found with that name is handled: CloseMainWindow is tried, and Kill is
    ''' used if the process has not exited right away.
    ''' </summary>
    Private Sub btnCiu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCiu.Click
        Cursor.Current = WaitCursor
        'cerrar teclado
        If strVerSO >= "6" Then
            Dim mproc() As Process
            mproc = Process.GetProcessesByName("Osk")
            If mproc.Length > 0 Then
                mproc(0).CloseMainWindow()
                If mproc(0).HasExited = False Then
                    mproc(0).Kill()
                    mproc(0).Close()
                End If
            End If
        Else
            Dim mproc() As Process
            mproc = Process.GetProcessesByName("FreeVK")
            If mproc.Length > 0 Then
                mproc(0).CloseMainWindow()
                If mproc(0).HasExited = False Then
                    mproc(0).Kill()
                    mproc(0).Close()
                End If
            End If
        End If

        Dim frmCiu As New frmKio_ConsultarCiudades
        ' The fields are cleared before the dialog. Afterwards a non-empty modClaveCiudad is
        ' copied back, and a three-character key then fires TextChanged and its lookup.
        ctxtClaveCiudad.Text = ""
        lblCiudad.Text = ""
        frmCiu.ShowDialog()

        'ejecutar teclado virtual
        If strVerSO >= "6" Then
            Process.Start("c:\Windows\System32\Osk.exe")
        Else
            Process.Start(strPF & "\Sistemas SIERRA\Facturación Rfc\FreeVK.exe")
        End If

        If modClaveCiudad = "" Then
            ctxtClaveCiudad.Focus()
        Else
            ctxtClaveCiudad.Text = modClaveCiudad
            lblCiudad.Text = modNombreCiudad
        End If
        Cursor.Current = [Default]
    End Sub

    ''' <summary>
    ''' Hides the city list and its label once the user reaches the postal code.
    ''' </summary>
    Private Sub ctxtCp_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxtCp.GotFocus
        fraCiudades.Visible = False
        lblReg.Visible = False
    End Sub

    Private Sub ctxtCp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxtCp.TextChanged
        ' A postal code of exactly five characters moves focus on to the phone field.
        If Len(ctxtCp.Text) = 5 Then
            ctxtTelefono.Focus()
        End If
    End Sub

    ''' <summary>
    ''' No Handles clause is attached to this handler, so it runs only if wired with AddHandler. A
    ''' two-character key triggers the IVA lookup.
    ''' </summary>
    Private Sub ctxtClaveIva_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Len(ctxtClaveIva.Text) = 2 Then
            Proceso_claveIva()
        End If
    End Sub

    ''' <summary>
    ''' Like the city key, Enter or Down forces the IVA lookup whatever the length.
    ''' </summary>
    Private Sub ctxtClaveIva_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Proceso_claveIva()
        End If
    End Sub


    ''' <summary>
    ''' Searches linearly for the lowest unused client key from 1 to 99999, with one query per
    ''' candidate, so gaps left by deleted clients are reused first.
    ''' </summary>
    Private Sub Asignar_Cliente()
        'catalogo
        cnnBDRfcCli.ConnectionString = modstrcnnBDRFC
        ' One connection stays open for the whole search. Existe_Cli runs on it and does not open
        ' or close it itself. Every exit below closes and disposes it.
        cnnBDRfcCli.Open()

        bolError = False
        For intI = 1 To 99999
            ' Left-pads to five digits. For intI = 7, Len("7") = 1, StrDup(4, "0") = "0000", and
            ' strClave is "00007".
            strClave = StrDup(5 - Len(intI.ToString.Trim), "0") & intI.ToString.Trim
            Existe_Cli()
            ' Existe_Cli sets bolError on a query failure. The search stops then, so no key is
            ' assigned from a failed check.
            If bolError = True Then
                cnnBDRfcCli.Close()
                cnnBDRfcCli.Dispose()
                Exit Sub
            End If
            If bolExisteCli = False Then
                txtCliente.Text = strClave
                txtCliente.Focus()
                cnnBDRfcCli.Close()
                cnnBDRfcCli.Dispose()
                Exit Sub
            End If
        Next
        ' Reached only when all 99999 keys are taken; txtCliente is left unchanged.
        MessageBox.Show("No hay espacio disponible", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        txtCli.Focus()
        cnnBDRfcCli.Close()
        cnnBDRfcCli.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the rows that share the RFC in the modal frmKio_ConCli, with picMsg1 visible, and
    ''' leaves bolError False on return.
    ''' </summary>
    Private Sub Exhibe_Clientes()

        Cursor.Current = WaitCursor

        picMsg1.Visible = True
        picMsg5.Visible = False


        Dim frmRev As New frmKio_ConCli
        frmRev.ShowDialog()

        Cursor.Current = [Default]

        bolError = False
        Try
        Catch Excep As Exception
            Proceso_cancelar()
            bolError = True
            txtRfc.Enabled = True
            txtRfc.Focus()
        End Try


    End Sub


#Region "Consultar clientes"

    ''' <summary>
    ''' Loads the client whose key is modClaveCli, reading columns by position. Each column read has
    ''' its own Try, so a NULL or non-string column becomes "" without stopping the rest.
    ''' bolExisteRegistro turns True only when a row was read.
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
            ' If(..., "") sends an empty string instead of Nothing, because SqlClient rejects a
            ' parameter whose value is Nothing as not supplied.
            cmdClientes.Parameters.AddWithValue("@Cli", If(modClaveCli, ""))

            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRfc)
            darClientes = cmdClientes.ExecuteReader()

            If darClientes.HasRows Then
                If darClientes.Read Then
                    mCliCve = modClaveCli
                    txtCli.Text = mCliCve
                    txtCliente.Text = mCliCve

                    Try
                        mCliRfc = darClientes.GetString(1).Trim
                    Catch Ex As Exception
                        mCliRfc = ""
                    End Try
                    Try
                        mCliCurp = darClientes.GetString(2).Trim
                    Catch Ex As Exception
                        mCliCurp = ""
                    End Try
                    Try
                        ctxtNombre.Text = darClientes.GetString(3).Trim
                    Catch Ex As Exception
                        ctxtNombre.Text = ""
                    End Try
                    mCliNom = ctxtNombre.Text.Trim
                    Try
                        mCliDom = darClientes.GetString(4).Trim
                    Catch Ex As Exception
                        mCliDom = ""
                    End Try
                    Try
                        ' Column 15 is appended to the street after a space. If it is NULL, the
                        ' exception leaves just mCliDom. The same column is also read into mCliNum
                        ' below.
                        ctxtDomicilio.Text = mCliDom & " " & darClientes.GetString(15).Trim
                    Catch Ex As Exception
                        ctxtDomicilio.Text = mCliDom
                    End Try
                    Try
                        ctxtColonia.Text = darClientes.GetString(5).Trim
                    Catch Ex As Exception
                        ctxtColonia.Text = ""
                    End Try
                    mCliCol = ctxtColonia.Text.Trim
                    Try
                        mCliCp = darClientes.GetString(6).Trim
                    Catch Ex As Exception
                        mCliCp = ""
                    End Try
                    Try
                        strCveCiu = darClientes.GetString(9).Trim
                    Catch Ex As Exception
                        strCveCiu = ""
                    End Try
                    ' Leer_Ciudad runs while the reader is still open and reads strCveCiu, so
                    ' strCveCiu must be set just before this call. Leer_Iva below depends on
                    ' strCLaveIva in the same way.
                    Leer_Ciudad()
                    Try
                        mCliFol = darClientes.GetString(10).Trim
                    Catch Ex As Exception
                        mCliFol = ""
                    End Try
                    Try
                        strCLaveIva = darClientes.GetString(12).Trim
                    Catch Ex As Exception
                        strCLaveIva = ""
                    End Try
                    Leer_Iva()
                    Try
                        strEmail = darClientes.GetString(14).Trim
                    Catch Ex As Exception
                        strEmail = ""
                    End Try
                    ' strEmail1 keeps its own copy of the first address beside strEmail2.
                    strEmail1 = strEmail
                    Try
                        mCliNum = darClientes.GetString(15).Trim
                    Catch Ex As Exception
                        mCliNum = ""
                    End Try
                    Try
                        mCliMun = darClientes.GetString(16).Trim
                    Catch Ex As Exception
                        mCliMun = ""
                    End Try
                    Try
                        strEmail2 = darClientes.GetString(17).Trim
                    Catch Ex As Exception
                        strEmail2 = ""
                    End Try
                    Try
                        strAddenda = darClientes.GetString(18).Trim
                    Catch Ex As Exception
                        strAddenda = ""
                    End Try

                    bolExisteRegistro = True
                End If
            End If

        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString)
        Finally
            ' Runs on success and on failure; the reader is closed before its connection.
            cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRfc.Close() : cnnBDRfc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills davClientes with every client row whose RFC equals txtRfc.Text. txtRfc_KeyDown reads
    ''' its Count to choose between a new client and a duplicate. An error sets bolError and shows
    ''' the message.
    ''' </summary>
    Private Sub Leer_Rfc2()
        Try

            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = @ClaveRfc"

            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRfc)
            dapClientes.SelectCommand.Parameters.AddWithValue("@ClaveRfc", If(txtRfc.Text, ""))
            dasClientes = New DataSet
            ' The connection is opened beforehand, so Fill leaves it open and Finally closes it.
            dapClientes.Fill(dasClientes, "tblClientes")

            If Not (dasClientes Is Nothing) Then
                davClientes = New DataView
                davClientes = dasClientes.Tables("tblClientes").DefaultView
            End If

        Catch Ex As Exception
            bolError = True
            MessageBox.Show(Ex.Message.ToString)
        Finally
            dapClientes.Dispose() : dasClientes.Dispose()
            cnnBDRfc.Close() : cnnBDRfc.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' With no client chosen in the lookup, focus returns to the RFC. Otherwise the chosen key is
    ''' shown, txtCli is locked and the name is selected for editing.
    ''' </summary>
    Private Sub Proceso_consultarClientes()
        If modClaveRfc = "" Then
            txtRfc.Focus()
        Else
            'mostrar datos consultados
            txtCli.Text = modClaveCli
            txtCliente.Text = modClaveCli
            txtCli.Enabled = False
            ctxtNombre.Text = Trim$(ctxtNombre.Text)
            ctxtNombre.SelectAll()
            ctxtNombre.Focus()
        End If


    End Sub
#End Region

    ''' <summary>
    ''' An empty modClaveCiudad means no city was chosen; otherwise the key is loaded and
    ''' Leer_Ciudad fills in the name.
    ''' </summary>
    Private Sub Proceso_consultarCiudades()
        If modClaveCiudad = "" Then
            ctxtClaveCiudad.Focus()
        Else
            ctxtClaveCiudad.Text = modClaveCiudad
            Leer_Ciudad()
            ctxtCp.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for IVA: with a key chosen, it is shown and resolved through Leer_Iva.
    ''' </summary>
    Private Sub proceso_consultarIvas()
        If modClaveIva = "" Then
            ctxtClaveIva.Focus()
        Else
            ctxtClaveIva.Text = modClaveIva
            Leer_Iva()
            ctxtClaveIva.Focus()
        End If
    End Sub


    'boleano para asignar nueva clave
    Private Sub Existe_Cli()
        ' Runs on cnnBDRfcCli, which Asignar_Cliente keeps open for the whole search. A query
        ' error marks the key as existing and sets bolError, so the caller never hands out an
        ' unchecked key.
        Try
            bolExisteCli = False
            strCli = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = @Cli"

            cmdCli = New SqlCommand(strCli, cnnBDRfcCli)
            cmdCli.Parameters.AddWithValue("@Cli", If(strClave, ""))

            dapCli.SelectCommand = New SqlCommand(strCli, cnnBDRfcCli)
            darCli = cmdCli.ExecuteReader()

            ' A single matching row means the key is taken; the row contents are not read.
            If darCli.HasRows = True Then
                bolExisteCli = True
            End If

        Catch Ex As Exception
            bolExisteCli = True
            bolError = True
            MessageBox.Show(Ex.Message.ToString)
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            ' The reader is closed on every call because a connection without MARS allows only one
            ' open reader. If it stayed open, the next probe in Asignar_Cliente's loop would fail.
            If darCli IsNot Nothing Then darCli.Close()
        End Try
    End Sub


End Class
