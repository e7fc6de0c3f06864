' Loads one configuration row (key "0001") of the RfcParametros table into a form for editing,
' checks the key-file password and the certificate expiry, and writes the edited values back with
' a parameterized UPDATE. During Load, Carga_Combos fills the catalog combos first so that
' Leer_Parametros can restore their saved indexes. Leer_Parametros then copies each column into
' both the controls and the shared module variables (mod*, mFe*, m*Exe) that other code reads.
' City keys are resolved through Leer_Ciudad, which writes its results into shared modCiu, modEdo
' and modPai that each caller then copies into its own labels. Saving runs
' GuardarToolStripButton_Click, then Grabar_parametros, then Actualiza_datos, with success or
' failure passed back through the bolError field.
Imports System
Imports System.xml
Imports System.Data
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Public Class frmRfc_ManDatGrl
    ''' <summary>
    ''' Main connection, used by Leer_Parametros and Actualiza_datos; each opens it, sets its
    ''' connection string again and closes and disposes it in its Finally block.
    ''' </summary>
    Dim cnnBDRfc As New SqlClient.SqlConnection
    ''' <summary>
    ''' Second connection used only by Leer_Ciudad, so a city lookup can run while Leer_Parametros
    ''' still holds an open reader on cnnBDRfc.
    ''' </summary>
    Dim cnnBDRfcCiu As New SqlClient.SqlConnection
    Dim dapPrm As New SqlClient.SqlDataAdapter
    Dim darPrm As SqlClient.SqlDataReader
    Dim cmdPrm As New SqlClient.SqlCommand
    Dim strPrm As String
    Dim dapCiudades As New SqlClient.SqlDataAdapter
    Dim dasCiudades As New DataSet
    Dim cmdCiudades As New SqlClient.SqlCommand
    Dim darCiudades As SqlClient.SqlDataReader
    Dim strCiudades As String
    Dim cmdDatos As New SqlClient.SqlCommand
    Dim darDatos As SqlClient.SqlDataReader
    Dim strDatos As String
    ''' <summary>
    ''' Key of the single RfcParametros row that is both read and updated; it is inlined as a quoted
    ''' literal through PreparaStr rather than passed as a parameter.
    ''' </summary>
    Dim strClave As String = "0001"
    Dim bolExisteRegistro As Boolean
    Dim strEmp, strDom, strCol, strCiu, strRfc, strImp, staCnx, strMsg, strVecSeg, strCveCiu As String
    Dim strNum, strCp, strEdo, strPai, strMun, strCadOri As String
    Dim intRegFis, intForPag, intMetPag As Integer
    Dim MsgErr(10) As String
    Dim bolError As Boolean
    Dim strTemporal As String
    Dim intI As Integer
    Dim stmRuta As System.IO.Stream
    Dim opfExplorador As New OpenFileDialog
    Dim strCad As String
    Dim datFec As Date
    Dim intAno, intMes, intDia As Integer
    ''' <summary>
    ''' Stays True until the load-time reads and checks finish, so that filling lblCer from the
    ''' database does not trigger Calcular_certificado through lblCer_TextChanged.
    ''' </summary>
    Dim bLoad As Boolean = True
    Dim datFecCad As Date
    Dim strFecCad As String
    Dim strPF, strPF2 As String
    Dim strRegFis, strForPag, strMetPag, strUsoCfdi As String
    Dim lstParametros As New List(Of SqlParameter)

    ''' <summary>
    ''' The order matters: the combos must have their items before Leer_Parametros sets
    ''' SelectedIndex, and the password and expiry checks read the values Leer_Parametros has just
    ''' placed in lblSel, txtPsw and lblCad.
    ''' </summary>
    Private Sub frmCnt_DatGrl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Msg_Error()
        Carga_Combos()
        'Valores de Configuración para ver si ocupa sucursales
        Me.btnSer.Visible = False
        Me.LblSuc.Visible = False

        ' On a 64-bit process architecture, the logo files are looked for under the x86 Program
        ' Files folder; otherwise the plain Program Files folder is used.
        strPF2 = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF2 = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        ' Fills the controls and module variables; its assignment to dtpFec updates lblCad through
        ' dtpFec_ValueChanged when the value changes, which Validar_Caducidad then reads.
        Leer_Parametros()
        If Validar_PasswordDeSelloDig() = False Then
            txtPsw.Focus()
        End If
        If Validar_Caducidad() = False Then
            btnCer.Focus()
        End If

        ' From here on, a change to lblCer recomputes the certificate number and expiry date.
        bLoad = False

        ' The first matching flag wins: position 22 of mVecRfc is tested first, then position 8,
        ' then position 1. A failure to load the image is ignored and leaves the picture as it
        ' was, while no match at all clears it.
        If VB.Mid$(mVecRfc, 22, 1) = "1" Then
            Try
                PicCfd.Image = Image.FromFile(strPF + "\Sistemas SIERRA\Facturación Rfc\Logos\CBB.png")
            Catch ex As Exception
            End Try
        ElseIf VB.Mid$(mVecRfc, 8, 1) = "1" Then
            Try
                PicCfd.Image = Image.FromFile(strPF + "\Sistemas SIERRA\Facturación Rfc\Logos\Cfdi.jpg")
            Catch ex As Exception

            End Try
        ElseIf VB.Mid$(mVecRfc, 1, 1) = "1" Then
            Try
                PicCfd.Image = Image.FromFile(strPF + "\Sistemas SIERRA\Facturación Rfc\Logos\Cfd.jpg")
            Catch ex As Exception
            End Try
        Else
            PicCfd.Image = Nothing
        End If

        btnCmbForPag.Visible = True
        btnCmbMetPag.Visible = True
        cmbForPag.Visible = False
        cmbMetPag.Visible = False

        ' Disables the combos and copies their current text into the hidden text boxes; the combos
        ' are enabled again a few lines below.
        Call Inicializa_Combos()

        Me.txtRegFis.Visible = False
        Me.txtMetPag.Visible = False
        Me.txtForPag.Visible = False
        Me.btnCmbForPag.Visible = False
        Me.btnCmbMetPag.Visible = False
        Me.cmbRegFis.Visible = True
        Me.cmbForPag.Visible = True
        Me.cmbMetPag.Visible = True
        cmbUsoCfdi.Visible = True
        Me.Label20.Visible = False
        Me.Label21.Visible = False

        ' Re-enables the four combos that Inicializa_Combos disabled, so the saved selections can
        ' be edited.
        HabilitarInhabilitar_Combos(True)

        Call Tool_tips()


        ' Scales the form to the shared width and height before centering, so the centering uses
        ' the final size.
        Dim obj = New claseResizeForm
        obj.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()

        'Logo
        Dim logo As claseLogoSierra = New claseLogoSierra
        logo.clase_ExhibeLogo()
        Try
            PicLogo.Image = logo.clase_picLogo1c
        Catch ex As Exception

        End Try
        Try
            Me.Icon = logo.clase_icon
        Catch ex As Exception

        End Try
        'End Logo

    End Sub

    Private Sub txtCiu_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCiu.TextChanged
        ' The lookup runs only when exactly three characters are present, so typing a longer or
        ' shorter key does nothing until Down or Enter is pressed.
        If Len(Me.txtCiu.Text) = 3 Then
            Call Exhibe_Ciudad()
            Exit Sub
        End If
    End Sub

    Private Sub txtCiu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCiu.KeyDown
        ' Lets the user force a lookup for a key of any length.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Call Exhibe_Ciudad()
            Exit Sub
        End If
    End Sub

    Private Sub txtCiuE_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCiuE.TextChanged
        If Len(Me.txtCiuE.Text) = 3 Then
            Call Exhibe_CiudadE()
            Exit Sub
        End If
    End Sub

    Private Sub txtCiuE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCiuE.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Call Exhibe_CiudadE()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Re-checks the password on Down or Enter and shows a message box on failure, in addition to
    ''' the ErrorProvider mark that Validar_PasswordDeSelloDig sets.
    ''' </summary>
    Private Sub txtPsw_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPsw.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            If Validar_PasswordDeSelloDig() = False Then
                Beep()
                MessageBox.Show("El password del sello seleccionado, es erróneo" & Chr(13) & _
                "No podrá facturar...", "Password erróneo...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPsw.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Labels take the shared lookup results. On an unknown key they are cleared.
    ''' </summary>
    Private Sub Exhibe_Ciudad()

        modCveCiu = Me.txtCiu.Text.Trim
        modCiu = ""
        modEdo = ""
        modPai = ""

        Call Leer_Ciudad()

        Me.lblCiu.Text = (modCiu.Trim)
        Me.lblEdo.Text = modEdo.Trim
        Me.lblPai.Text = modPai.Trim

        ' Moving focus to the postal code means a three-character key typed into txtCiu advances
        ' the cursor by itself.
        txtCp.Focus()

    End Sub

    ''' <summary>
    ''' Issuer-address counterpart of Exhibe_Ciudad. The shared city values are not cleared before
    ''' the lookup, so when the key matches no row the labels keep whatever modCiu, modEdo and
    ''' modPai already held. A Nothing value makes Trim throw, and the Catch then blanks the shared
    ''' variable but leaves the label unchanged.
    ''' </summary>
    Private Sub Exhibe_CiudadE()
        Try
            modCveCiu = Me.txtCiuE.Text.Trim
        Catch ex As Exception
            modCveCiu = ""
        End Try

        Call Leer_Ciudad()

        Try
            Me.lblCiuE.Text = (modCiu.Trim)
        Catch ex As Exception
            modCiu = ""
        End Try
        Try
            Me.lblEdoE.Text = modEdo.Trim
        Catch ex As Exception
            modEdo = ""
        End Try

        Try
            Me.lblPaiE.Text = modPai.Trim
        Catch ex As Exception
            modPai = ""
        End Try


        txtCpE.Focus()

    End Sub

    Private Sub btnSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSel.Click
        ' Picks the key file. The stream is opened only to confirm that the chosen file can be
        ' opened and is closed on both paths.
        opfExplorador.InitialDirectory = mPathCer
        opfExplorador.Filter = "key files (*.key)|*.key"
        opfExplorador.FilterIndex = 2
        opfExplorador.RestoreDirectory = True

        If opfExplorador.ShowDialog() = DialogResult.OK Then
            stmRuta = opfExplorador.OpenFile()
            If (Not (stmRuta) Is Nothing) Then
                lblSel.Text = (opfExplorador.FileName).Trim
                ' Paths longer than 100 characters are rejected and the label is cleared, so no
                ' over-long path reaches mFeRutSel or the saved row.
                If Len(lblSel.Text.Trim) > 100 Then
                    Beep()
                    MessageBox.Show("La longitud es mayor de 100 caracteres.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lblSel.Text = ""
                    stmRuta.Close()
                    Exit Sub
                End If
                mFeRutSel = lblSel.Text
                stmRuta.Close()
                ' The check reads lblSel and txtPsw, so it tests the newly chosen key file against
                ' the password already typed.
                If Validar_PasswordDeSelloDig() = False Then
                    txtPsw.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tests the key file and password by producing a signature over a fixed sample string. It also
    ''' stores the current path and password in mFeRutSel and mFeSelPsw as a side effect, and it
    ''' marks or clears the ErrorProvider on txtPsw.
    ''' </summary>
    Private Function Validar_PasswordDeSelloDig() As Boolean

        mFeRutSel = lblSel.Text.Trim
        mFeSelPsw = Me.txtPsw.Text.Trim

        ' Fixed sample input for the signing call; only whether a signature comes back is used,
        ' never the signature itself.
        strCadOri = "||2.0|A|1|2009-08-16T16:30:00|1|2009|ingreso|Una sola exhibición|350.00|5.25|397.25|ISP900909Q88|Industrias del Sur Poniente, S.A. de C.V.|Alvaro Obregón|37|3|Col. Roma Norte|México|Cuauhtémoc|Distrito Federal|México|06700|Pino Suarez|23|Centro|Monterrey|Monterrey|Nuevo Léon|México|95460|XAXX010101000|Cliente de Prueba|Calle Ejemplo|1|Colonia Ejemplo|Monterrey|Monterrey|Nuevo León|México|95465|10|Caja|Vasos decorados|20.00|200|1|pieza|Charola metálica|150.00|150|IVA|15.00|52.50||"
        mFeSelDig = CFD.CryptoCFD.Cifrar(mFeRutSel, New System.Text.StringBuilder(mFeSelPsw), strCadOri)
        ' An empty result from Cifrar is the only failure signal here, whether the cause is a
        ' wrong password or an unreadable key file.
        If Len(mFeSelDig) = 0 Then
            Beep()
            ErrorProv.SetError(Me.txtPsw, "El password del sello seleccionado, es erróneo")
            Return False
        End If

        ErrorProv.SetError(Me.txtPsw, "")
        Return True

    End Function

    ''' <summary>
    ''' lblCad must hold yyyy-MM-dd. Any other text counts as not valid. A certificate that expires today
    ''' still counts as valid, because the check is a strict less-than.
    ''' </summary>
    Private Function Validar_Caducidad() As Boolean

        lblCad.Text = lblCad.Text.Trim
        Try
            ' Positions 1 to 4 give the year, 6 and 7 the month and 9 onward the day; text that is
            ' too short or not numeric makes CInt or DateSerial throw, and the Catch treats it as
            ' expired.
            datFecCad = DateSerial(CInt(Mid$(lblCad.Text, 1, 4)), CInt(Mid$(lblCad.Text, 6, 2)), CInt(Mid$(lblCad.Text, 9, 3)))
        Catch ex As Exception
            Beep()
            ErrorProv.SetError(Me.lblCad, "Certificado Vencido")
            Return False
        End Try
        If datFecCad < Today.Date Then
            Beep()
            ErrorProv.SetError(Me.lblCad, "Certificado Vencido")
            Return False
        End If

        ErrorProv.SetError(Me.lblCad, "")
        Return True

    End Function

    ''' <summary>
    ''' Picks the certificate file; like btnSel_Click, it opens the stream only to prove the file is
    ''' readable and enforces the same 100-character limit.
    ''' </summary>
    Private Sub btnCer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCer.Click

        opfExplorador.InitialDirectory = mPathCer
        opfExplorador.Filter = "cer files (*.cer)|*.cer"
        opfExplorador.FilterIndex = 2
        opfExplorador.RestoreDirectory = True

        If opfExplorador.ShowDialog() = DialogResult.OK Then
            stmRuta = opfExplorador.OpenFile()
            If (Not (stmRuta) Is Nothing) Then
                ' Assigning a new path fires lblCer_TextChanged, which reads the certificate and
                ' sets dtpFec, which in turn rewrites lblCad; the expiry check below therefore
                ' sees the new certificate's date.
                lblCer.Text = (opfExplorador.FileName).Trim
                If Len(lblCer.Text.Trim) > 100 Then
                    Beep()
                    MessageBox.Show("La longitud es mayor de 100 caracteres.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lblCer.Text = ""
                    stmRuta.Close()
                    Exit Sub
                End If
                stmRuta.Close()

                ' Marks an expired certificate on lblCad; the selected path stays in lblCer either
                ' way.
                If Validar_Caducidad() = False Then
                    Exit Sub
                Else
                End If
            End If
        Else

        End If

    End Sub

    Private Sub lblCer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCer.TextChanged

        ' Skipped during Load so that the stored number and date are shown as saved instead of
        ' being recomputed from the file.
        If bLoad = True Then
            Exit Sub
        End If

        Call Calcular_certificado()

    End Sub

    ''' <summary>
    ''' Reads the certificate at lblCer and derives the displayed certificate number from its
    ''' serial, together with the expiry date. A file that cannot be read is reported on the
    ''' ErrorProvider and leaves txtNumCer and dtpFec unchanged.
    ''' </summary>
    Private Sub Calcular_certificado()

        If Len(lblCer.Text.Trim) > 0 Then

            ErrorProv.SetError(Me.lblCer, "")
            Dim cerX As Security.Cryptography.X509Certificates.X509Certificate

            Try
                cerX = Security.Cryptography.X509Certificates.X509Certificate.CreateFromCertFile(lblCer.Text.Trim)
            Catch ex As Exception
                Beep()
                ErrorProv.SetError(Me.lblCer, ex.Message)
                Exit Sub
            End Try
            Dim strSerie As String
            Dim strTempSer As String
            Dim strAux1 As String

            ' The serial comes back as a hex string with two hex digits per byte.
            strSerie = cerX.GetSerialNumberString()
            strTempSer = ""
            strAux1 = ""

            ' Turns each pair of hex digits into one character: for example "3330" becomes 0x33
            ' then 0x30, which gives the text "30". Each pass removes the first two digits until
            ' the string is empty.
            Do While strSerie.Length > 0
                strAux1 = Convert.ToChar(Convert.ToUInt32(strSerie.Substring(0, 2), 16)).ToString
                strTempSer = strTempSer & strAux1
                strSerie = strSerie.Substring(2, strSerie.Length - 2)
            Loop

            Me.txtNumCer.Text = strTempSer

            ' The same variable is reused to hold the expiration date text.
            strSerie = cerX.GetExpirationDateString

            ' CDate parses the text with the current culture; the new value fires
            ' dtpFec_ValueChanged, which rewrites lblCad as yyyy-MM-dd.
            Me.dtpFec.Value = CDate(strSerie.Trim)

        Else
            Beep()
            ErrorProv.SetError(Me.lblCer, "Debe seleccionar un certificado")
        End If

    End Sub

    ''' <summary>
    ''' Reads the parameter row and spreads its columns over the controls and the shared module
    ''' variables. Columns are read by ordinal position, so they depend on the column order of
    ''' RfcParametros. Any single column that is NULL or of another type falls back to an empty
    ''' string, index 0 or today, while an error outside those per-column guards is shown in a
    ''' message box.
    ''' </summary>
    Private Sub Leer_Parametros()

        Try

            ' Set to True only after every column has been applied; Leer_Ciudad, called in
            ' between, also writes this shared flag.
            bolExisteRegistro = False

            ' Open connection.
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            ' Create the SELECT query.
            strPrm = "SELECT * FROM " & _
                     "RfcParametros " & _
                     "WHERE RfcParametros_ClaveParametros = " & PreparaStr(strClave)

            ' Create Command.
            cmdPrm = New SqlClient.SqlCommand(strPrm, _
                                           cnnBDRfc)

            ' Create DataAdapter.
            dapPrm.SelectCommand = New SqlClient.SqlCommand(strPrm, _
                                                         cnnBDRfc)

            ' Execute query.
            darPrm = cmdPrm.ExecuteReader()

            ' Llenar los campos de pantalla
            If darPrm.HasRows = True Then

                ' Only the first matching row is used.
                If darPrm.Read Then

                    Try

                        ' The company name comes from the module variable, not from this row.
                        strEmp = modNombreEmpresa.Trim


                        Try
                            ' Each per-column Try turns a NULL or type mismatch into an empty
                            ' string, so one bad column does not stop the remaining fields from
                            ' loading.
                            strDom = darPrm.GetString(44).Trim
                        Catch ex As Exception
                            strDom = ""
                        End Try

                        modDom = strDom

                        Try
                            strCol = darPrm.GetString(45).Trim
                        Catch ex As Exception
                            strCol = ""
                        End Try

                        modCol = strCol

                        Try
                            strCiu = darPrm.GetString(46).Trim
                        Catch ex As Exception
                            strCiu = ""
                        End Try

                        modCiu = strCiu

                        Try
                            strRfc = darPrm.GetString(47).Trim
                        Catch ex As Exception
                            strRfc = ""
                        End Try

                        modRfc = strRfc

                        Try
                            Me.txtSer.Text = darPrm.GetString(22).Trim
                        Catch ex As Exception
                            Me.txtSer.Text = ""
                        End Try

                        'Verificar Seguridad  de sucursales
                        If mBolCedisRfc = True Then
                            ' When the branch flag is set, the series stored in the row is
                            ' replaced by the branch's own series, and the series button and
                            ' branch label are shown.
                            Dim sucursal As New DatosSucursal
                            sucursal = LeerSerieDeSucursal(mStrRfcSuc)
                            Me.txtSer.Text = sucursal.Serie
                            btnSer.Visible = True
                            LblSuc.Text = "Sucursal " + mStrRfcSuc
                            LblSuc.Visible = True
                        End If

                        ' Captured after the branch override, so mFeSer holds the series actually
                        ' displayed.
                        mFeSer = Me.txtSer.Text.Trim

                        Try
                            lblSel.Text = darPrm.GetString(23).Trim
                        Catch ex As Exception
                            lblSel.Text = ""
                        End Try

                        mFeRutSel = lblSel.Text.Trim

                        Try
                            Me.txtPsw.Text = darPrm.GetString(24).Trim
                        Catch ex As Exception
                            Me.txtPsw.Text = ""
                        End Try

                        mFeSelPsw = Me.txtPsw.Text.Trim

                        Try
                            Me.lblCer.Text = darPrm.GetString(25).Trim
                        Catch ex As Exception
                            Me.lblCer.Text = ""
                        End Try

                        mFeRutCer = Me.lblCer.Text.Trim

                        Try
                            Me.txtNumCer.Text = darPrm.GetString(26).Trim
                        Catch ex As Exception
                            Me.txtNumCer.Text = ""
                        End Try

                        mFeNumCer = Me.txtNumCer.Text.Trim

                        Try
                            strCad = darPrm.GetString(27).Trim
                        Catch ex As Exception
                            strCad = ""
                        End Try

                        Try
                            ' A blank or malformed expiry text falls back to today, which
                            ' Validar_Caducidad then accepts because its comparison is strict.
                            intAno = CInt(Mid$(strCad, 1, 4))
                            intMes = CInt(Mid$(strCad, 6, 2))
                            intDia = CInt(Mid$(strCad, 9, 2))
                            datFec = DateSerial(intAno, intMes, intDia)
                        Catch ex As Exception
                            datFec = Today.Date
                        End Try

                        ' Triggers dtpFec_ValueChanged when the value changes, which writes the
                        ' yyyy-MM-dd text into lblCad that the load-time expiry check reads.
                        Me.dtpFec.Value = datFec

                        mFeCadCer = strCad.Trim

                        Try
                            mFeNumApr = darPrm.GetString(28).Trim
                        Catch ex As Exception
                            mFeNumApr = ""
                        End Try

                        Try
                            mFeAnoApr = darPrm.GetString(29).Trim
                        Catch ex As Exception
                            mFeAnoApr = ""
                        End Try

                        Try
                            modNum = darPrm.GetString(30).Trim
                        Catch ex As Exception
                            modNum = ""
                        End Try

                        strNum = modNum

                        Try
                            modCodPos = darPrm.GetString(31).Trim
                        Catch ex As Exception
                            modCodPos = ""
                        End Try

                        strCp = modCodPos

                        Try
                            modMun = darPrm.GetString(32).Trim
                        Catch ex As Exception
                            modMun = ""
                        End Try

                        Try
                            strMun = modMun
                        Catch ex As Exception
                            strMun = ""
                        End Try

                        strEdo = ""
                        strPai = ""

                        Try
                            ' Resolves the stored city key into modCiu, modEdo and modPai through
                            ' the second connection while this reader stays open.
                            strCveCiu = darPrm.GetString(33).Trim
                            modCveCiu = strCveCiu
                            Call Leer_Ciudad()
                        Catch ex As Exception
                            modCveCiu = ""
                            strCveCiu = ""
                            modCiu = ""
                            modEdo = ""
                            modPai = ""
                            strEdo = ""
                            strPai = ""
                        End Try

                        strEdo = modEdo
                        strPai = modPai

                        Me.lblEmp.Text = strEmp

                        Me.txtDom.Text = strDom
                        Me.txtCol.Text = strCol
                        ' Setting txtCiu fires txtCiu_TextChanged, which for a three-character key
                        ' runs the lookup again and moves focus to txtCp.
                        Me.txtCiu.Text = modCveCiu
                        Me.txtRfc.Text = strRfc
                        Me.txtNum.Text = strNum
                        Me.txtCp.Text = strCp

                        Me.lblCiu.Text = (modCiu.Trim)

                        Try
                            Me.txtMun.Text = strMun
                        Catch ex As Exception
                            strMun = ""
                        End Try


                        Try
                            Me.lblEdo.Text = strEdo
                        Catch ex As Exception
                            strEdo = ""
                        End Try

                        Try
                            Me.lblPai.Text = strPai
                        Catch ex As Exception
                            strPai = ""
                        End Try

                        'Datos Exhibidor

                        Try
                            txtLugExp.Text = darPrm.GetString(48)
                        Catch ex As Exception
                            txtLugExp.Text = ""
                        End Try

                        mLugExp = txtLugExp.Text.Trim


                        Try
                            mDomExe = darPrm.GetString(65).Trim
                        Catch ex As Exception
                            mDomExe = ""
                        End Try

                        txtDomE.Text = mDomExe

                        Try
                            mNumExe = darPrm.GetString(66).Trim
                        Catch ex As Exception
                            mNumExe = ""
                        End Try

                        txtNumE.Text = mNumExe

                        Try
                            mColExe = darPrm.GetString(67).Trim
                        Catch ex As Exception
                            mColExe = ""
                        End Try

                        txtColE.Text = mColExe

                        Try
                            mExpEn = darPrm.GetString(68).Trim
                        Catch ex As Exception
                            mExpEn = ""
                        End Try

                        ' Setting txtCiuE can fire txtCiuE_TextChanged and its lookup; the
                        ' explicit call below runs the lookup for keys of any length before the
                        ' labels are copied into the m*Exe variables.
                        txtCiuE.Text = mExpEn

                        Exhibe_CiudadE()
                        mCiuExe = lblCiuE.Text.Trim
                        mEdoExe = lblEdoE.Text.Trim
                        mPaiExe = lblPaiE.Text.Trim

                        Try
                            mCpExe = darPrm.GetString(69).Trim
                        Catch ex As Exception
                            mCpExe = ""
                        End Try

                        txtCpE.Text = mCpExe

                        Try
                            mMunExe = darPrm.GetString(70).Trim
                        Catch ex As Exception
                            mMunExe = ""
                        End Try

                        txtMunE.Text = mMunExe

                        Try
                            ' A stored index outside the loaded items throws and falls back to the
                            ' first item; for example, index 5 with the two-item payment-form list
                            ' becomes 0.
                            cmbRegFis.SelectedIndex = darPrm.GetInt32(71)
                        Catch ex As Exception
                            cmbRegFis.SelectedIndex = 0
                        End Try

                        Try
                            cmbForPag.SelectedIndex = darPrm.GetInt32(72)
                        Catch ex As Exception
                            cmbForPag.SelectedIndex = 0
                        End Try

                        Try
                            cmbMetPag.SelectedIndex = darPrm.GetInt32(73)
                        Catch ex As Exception
                            cmbMetPag.SelectedIndex = 0
                        End Try

                        Try
                            mRegFis = darPrm.GetString(74).Trim
                        Catch ex As Exception
                            mRegFis = ""
                        End Try

                        txtRegFis.Text = mRegFis

                        Try
                            mForPag = darPrm.GetString(75).Trim
                        Catch ex As Exception
                            mForPag = ""
                        End Try

                        txtForPag.Text = mForPag

                        Try
                            mMetPag = darPrm.GetString(76).Trim
                        Catch ex As Exception
                            mMetPag = ""
                        End Try

                        txtMetPag.Text = mMetPag
                        Try
                            mTab = darPrm.GetInt32(83)
                        Catch ex As Exception
                            mTab = 3 ' Arreglo para caso generico
                        End Try

                        Try
                            mCar = darPrm.GetString(84)
                        Catch ex As Exception
                            mCar = ""
                        End Try

                        Try
                            cmbRegFis.SelectedIndex = darPrm.GetInt32(71)
                        Catch ex As Exception
                            cmbRegFis.SelectedIndex = 0
                        End Try

                        Try
                            cmbUsoCfdi.SelectedIndex = darPrm.GetInt32(90)
                        Catch ex As Exception
                            cmbUsoCfdi.SelectedIndex = 0
                        End Try

                        Try
                            mZonaHoraria = darPrm.GetInt32(107)
                        Catch ex As Exception
                            mZonaHoraria = -1 'No hay zona horaria seleccionada
                        End Try

                        ' A value of -1 clears the selection; an index beyond the zone list
                        ' throws, which the enclosing Catch reports, and the flag assignment below
                        ' is then skipped.
                        cmbTimeZone.SelectedIndex = mZonaHoraria

                        bolExisteRegistro = True

                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString(), "Status", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString(), "Status", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Release object references.
            cmdPrm.Dispose()
            ' Runs on every path; the reader is closed only if ExecuteReader got far enough to
            ' create it.
            dapPrm.Dispose()
            If darPrm IsNot Nothing Then darPrm.Close()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Executes the statement in strDatos with the parameters collected in lstParametros. On
    ''' failure it shows a message and sets bolError, which is the only way the caller learns of it.
    ''' </summary>
    Private Sub Actualiza_datos()

        Try

            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            ' Create command.
            cmdDatos = New SqlClient.SqlCommand(strDatos, _
                                               cnnBDRfc)
            ' The parameter objects come from Grabar_parametros; strDatos and lstParametros must
            ' be built together, or the @p names will not line up.
            cmdDatos.Parameters.AddRange(lstParametros.ToArray)

            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolError = True
        Finally
            cmdDatos.Dispose()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the form into the shared module variables, then builds and runs the UPDATE for the
    ''' "0001" row. bolError is reset at the start and is True afterwards if either this method or
    ''' Actualiza_datos failed.
    ''' </summary>
    Private Sub Grabar_parametros()

        bolError = False
        Try

            ' These module variables are updated before the database write, so other code sees the
            ' edited values even if the update fails.
            modDom = Me.txtDom.Text.Trim
            modCol = Me.txtCol.Text.Trim
            modCveCiu = Me.txtCiu.Text.Trim
            modCiu = Me.lblCiu.Text.Trim
            modRfc = Me.txtRfc.Text.Trim
            'Agregué para que pudiera modificar el RFC 06 Feb 2014
            modNum = Me.txtNum.Text.Trim
            modCodPos = Me.txtCp.Text.Trim
            modMun = Me.txtMun.Text.Trim
            modEdo = Me.lblEdo.Text.Trim
            modPai = Me.lblPai.Text.Trim
            mFeSer = Me.txtSer.Text.Trim
            mFeRutSel = Me.lblSel.Text.Trim
            mFeSelPsw = Me.txtPsw.Text.Trim
            mFeCer = Me.lblCer.Text.Trim
            mFeNumCer = Me.txtNumCer.Text.Trim
            mFeCadCer = Me.lblCad.Text.Trim

            'Exhibidor
            mDomExe = Me.txtDomE.Text.Trim
            mNumExe = Me.txtNumE.Text.Trim
            mColExe = Me.txtColE.Text.Trim
            mExpEn = Me.txtCiuE.Text.Trim
            mCiuExe = Me.lblCiuE.Text.Trim
            mEdoExe = Me.lblEdoE.Text.Trim
            mPaiExe = Me.lblPaiE.Text.Trim
            mCpExe = Me.txtCpE.Text.Trim
            mMunExe = Me.txtMunE.Text.Trim
            'CEDIS
            mZonaHoraria = Me.cmbTimeZone.SelectedIndex


            Try

                mRegFis = txtRegFis.Text.Trim
            Catch ex As Exception
                mRegFis = ""
            End Try

            Try

                mForPag = txtForPag.Text.Trim
            Catch ex As Exception
                mForPag = ""
            End Try

            Try

                mMetPag = txtMetPag.Text.Trim
            Catch ex As Exception
                mMetPag = ""
            End Try

            mLugExp = txtLugExp.Text.Trim
            'Nuevo
            Try
                ' With no selection, SelectedItem is Nothing; ValorParametro later turns that into
                ' DBNull because Trim of Nothing is empty.
                strRegFis = Me.cmbRegFis.SelectedItem
            Catch ex As Exception
                strRegFis = ""
            End Try
            Try
                strForPag = Me.cmbForPag.SelectedItem
            Catch ex As Exception
                strForPag = ""
            End Try
            Try
                strMetPag = Me.cmbMetPag.SelectedItem
            Catch ex As Exception
                strMetPag = ""
            End Try

            Try
                strUsoCfdi = Me.cmbUsoCfdi.SelectedItem
            Catch ex As Exception
                strUsoCfdi = ""
            End Try

            'Verifica si existe sucursal que grabe su serie.

            If mBolCedisRfc = True Then
                ' The branch series is saved separately, before the parameter row.
                GrabaActualizaSerieSucursal(mFeSer, mStrRfcSuc, "", "")
            End If

            ' Cleared so the placeholder numbering restarts at @p0 for this statement.
            lstParametros.Clear()
            ' Each Parametro call appends one SqlParameter and returns its name, giving 31
            ' placeholders, @p0 through @p30, in the order written. Combo indexes are passed as
            ' their text form, so no selection is stored as -1. The regime text goes into two
            ' columns as two separate parameters.
            strPrm = "UPDATE RfcParametros " & _
                        "SET RfcParametros_Dom = " & Parametro(modDom) & " ," & _
                        "RfcParametros_Col = " & Parametro(modCol) & " ," & _
                        "RfcParametros_Ciu = " & Parametro(modCiu) & " ," & _
                        "RfcParametros_Rfc = " & Parametro(modRfc) & " ," & _
                        "RfcParametros_FeSer = " & Parametro(mFeSer) & " ," & _
                        "RfcParametros_FeRutSel = " & Parametro(mFeRutSel) & " ," & _
                        "RfcParametros_FeSelPsw = " & Parametro(mFeSelPsw) & " ," & _
                        "RfcParametros_FeRutCer = " & Parametro(mFeCer) & " ," & _
                        "RfcParametros_FeNumCer = " & Parametro(mFeNumCer) & " ," & _
                        "RfcParametros_FeCadCer = " & Parametro(mFeCadCer) & " ," & _
                        "RfcParametros_Num = " & Parametro(modNum) & " ," & _
                        "RfcParametros_Cp = " & Parametro(modCodPos) & " ," & _
                        "RfcParametros_Mun = " & Parametro(modMun) & " ," & _
                        "RfcParametros_CveCiu = " & Parametro(modCveCiu) & " ," & _
                        "RfcParametros_LugExp = " & Parametro(mLugExp) & " ," & _
                        "RfcParametros_DomExe = " & Parametro(mDomExe) & " ," & _
                        "RfcParametros_NumExe = " & Parametro(mNumExe) & " ," & _
                        "RfcParametros_ColExe = " & Parametro(mColExe) & " ," & _
                        "RfcParametros_ExpEn = " & Parametro(mExpEn) & " ," & _
                        "RfcParametros_CpExe = " & Parametro(mCpExe) & " ," & _
                        "RfcParametros_MunExe = " & Parametro(mMunExe) & " ," & _
                        "RfcParametros_RegFis = " & Parametro(Me.cmbRegFis.SelectedIndex) & " ," & _
                        "RfcParametros_ForPag = " & Parametro(Me.cmbForPag.SelectedIndex) & " ," & _
                        "RfcParametros_MetPag = " & Parametro(Me.cmbMetPag.SelectedIndex) & " ," & _
                        "RfcParametros_UsoCfdi = " & Parametro(Me.cmbUsoCfdi.SelectedIndex) & " ," & _
                        "RfcParametros_RegFisTxt = " & Parametro(strRegFis) & " ," & _
                        "RfcParametros_Rfis = " & Parametro(strRegFis) & " ," & _
                        "RfcParametros_Fpag = " & Parametro(strForPag) & " ," & _
                        "RfcParametros_Mpag = " & Parametro(strMetPag) & " ," & _
                        "RfcParametros_Ucfdi = " & Parametro(strUsoCfdi) & " ," & _
                        "RfcParametros_ZonHorEm = " & Parametro(mZonaHoraria) & " " & _
                        "WHERE RfcParametros_ClaveParametros = " & PreparaStr(strClave)


            'Create command.
            dapPrm.UpdateCommand = New SqlClient.SqlCommand(strPrm, _
                                                            cnnBDRfc)
            ' Actualiza_datos runs strDatos rather than this UpdateCommand.
            strDatos = strPrm
            ' A failed update is reported inside Actualiza_datos and marked in bolError, so
            ' execution still reaches the beep but the caller keeps the form open.
            Call Actualiza_datos()

            Beep()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Status", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolError = True
        Finally
            dapPrm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a SQL literal: blank input gives the bare word NULL, and otherwise the value is
    ''' trimmed, single quotes are doubled and the result is quoted, so a'b becomes 'a''b'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    ''' <summary>
    ''' Blank or Nothing becomes DBNull, so empty fields are stored as NULL; any other value is
    ''' trimmed.
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        If Trim(strValor) = "" Then
            Return DBNull.Value
        End If
        Return strValor.Trim
    End Function

    Private Function Parametro(ByVal strValor As String) As String
        Dim strNombre As String = "@p" & lstParametros.Count
        lstParametros.Add(New SqlParameter(strNombre, ValorParametro(strValor)))
        Return strNombre
    End Function

    ''' <summary>
    ''' Always returns True, so the check in GuardarToolStripButton_Click never stops a save.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Fills MsgErr slots 0 to 7 by position; the remaining slots of the eleven-slot array stay
    ''' Nothing.
    ''' </summary>
    Private Sub Msg_Error()
        ' Coloca todos los mensajes de error
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub
    ''' <summary>
    ''' Keeps lblCad in the yyyy-MM-dd form that Validar_Caducidad parses.
    ''' </summary>
    Private Sub dtpFec_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFec.ValueChanged

        ' StrDup pads a one-digit month or day with one zero and a two-digit one with none; for
        ' example, month 3 and day 5 become -03-05.
        lblCad.Text = dtpFec.Value.Year.ToString & "-" & StrDup(2 - Len(dtpFec.Value.Month.ToString), "0") & dtpFec.Value.Month.ToString & "-" & StrDup(2 - Len(dtpFec.Value.Day.ToString), "0") & dtpFec.Value.Day.ToString

    End Sub

    ''' <summary>
    ''' Looks up modCveCiu in RfcCiudades and writes columns 1, 2 and 3 into modCiu, modEdo and
    ''' modPai. When no row matches, those variables keep their previous values and
    ''' bolExisteRegistro stays False.
    ''' </summary>
    Private Sub Leer_Ciudad()

        Try

            ' Open connection.

            bolExisteRegistro = False
            cnnBDRfcCiu.ConnectionString = modstrcnnBDRFC
            cnnBDRfcCiu.Open()

            ' Create the SELECT query.
            strCiudades = "SELECT * FROM " & _
             "RfcCiudades " & _
             "WHERE RfcCiudades_ClaveCiudad = @ClaveCiudad"

            ' Create Command.
            cmdCiudades = New SqlClient.SqlCommand(strCiudades, _
                                           cnnBDRfcCiu)
            ' A blank key is sent as DBNull, and an equality test against NULL matches no row.
            cmdCiudades.Parameters.AddWithValue("@ClaveCiudad", ValorParametro(modCveCiu))

            ' Create DataAdapter.
            dapCiudades.SelectCommand = New SqlClient.SqlCommand(strCiudades, _
                                                         cnnBDRfcCiu)

            ' Execute query.
            darCiudades = cmdCiudades.ExecuteReader()

            ' Llenar los campos de pantalla
            If darCiudades.HasRows = True Then
                ' Columns are read by position: 1, 2 and 3 are taken as city, state and country
                ' name.
                If darCiudades.Read Then
                    Try
                        modCiu = darCiudades.GetString(1).Trim
                    Catch ex As Exception
                        modCiu = ""
                    End Try
                    Try
                        modEdo = darCiudades.GetString(2).Trim
                    Catch ex As Exception
                        modEdo = ""
                    End Try
                    Try
                        modPai = darCiudades.GetString(3).Trim
                    Catch ex As Exception
                        modPai = ""
                    End Try

                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' Release object references.
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If darCiudades IsNot Nothing Then darCiudades.Close()

            cnnBDRfcCiu.Close()
            cnnBDRfcCiu.Dispose()

        End Try

    End Sub

    Private Sub mncCiu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mncCiu.Click
        Call Proceso_consultarCiudades()
    End Sub

    ''' <summary>
    ''' Opens the city-entry form modally; nothing is re-read afterwards, and focus returns to the
    ''' city key.
    ''' </summary>
    Private Sub mncAltaCiudades_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mncAltaCiudades.Click
        Dim frmNvo = New frmRfc_AltaCiudades
        frmNvo.ShowDialog()
        frmNvo.Dispose()
        txtCiu.Focus()
    End Sub

    ''' <summary>
    ''' Opens the city catalog modally and uses the key that it leaves in modClaveCiudad.
    ''' </summary>
    Private Sub Proceso_consultarCiudades()

        Dim frmNvo = New frmRfc_CatalogoCiudades
        frmNvo.ShowDialog()
        frmNvo.Dispose()


        ' An empty key is treated as no choice, and the fields are left unchanged.
        If modClaveCiudad = "" Then
            txtCiu.Focus()
            Exit Sub
        End If

        ' Setting the text can already fire the three-character lookup; the explicit Leer_Ciudad
        ' below fills the labels for keys of any length.
        txtCiu.Text = modClaveCiudad
        modCveCiu = modClaveCiudad

        Leer_Ciudad()

        lblCiu.Text = modCiu.Trim
        lblEdo.Text = modEdo.Trim
        lblPai.Text = modPai.Trim

        txtCp.Focus()


    End Sub

    ''' <summary>
    ''' Same flow as Proceso_consultarCiudades, but for the issuer-address fields.
    ''' </summary>
    Private Sub ConsultarCiudadesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConsultarCiudadesToolStripMenuItem.Click
        Dim frmNvo = New frmRfc_CatalogoCiudades
        frmNvo.ShowDialog()
        frmNvo.Dispose()


        If modClaveCiudad = "" Then
            txtCiuE.Focus()
            Exit Sub
        End If

        txtCiuE.Text = modClaveCiudad
        modCveCiu = modClaveCiudad

        Leer_Ciudad()

        lblCiuE.Text = modCiu.Trim
        lblEdoE.Text = modEdo.Trim
        lblPaiE.Text = modPai.Trim

        txtCpE.Focus()
    End Sub

    ''' <summary>
    ''' Issuer-side counterpart of mncAltaCiudades_Click; focus returns to the issuer city key.
    ''' </summary>
    Private Sub AltaDeCiudadesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AltaDeCiudadesToolStripMenuItem.Click
        Dim frmNvo = New frmRfc_AltaCiudades
        frmNvo.ShowDialog()
        frmNvo.Dispose()
        txtCiuE.Focus()
    End Sub

    ''' <summary>
    ''' Copies the main address into the issuer fields. Only the city key is copied; its labels
    ''' update only through txtCiuE_TextChanged, which fires the lookup when the key has three
    ''' characters.
    ''' </summary>
    Private Sub btnMismos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMismos.Click
        txtDomE.Text = txtDom.Text
        txtNumE.Text = txtNum.Text
        txtColE.Text = txtCol.Text
        txtCiuE.Text = txtCiu.Text
        txtCpE.Text = txtCp.Text
        txtMunE.Text = txtMun.Text
    End Sub

    ''' <summary>
    ''' Attaches the option lists as tooltips to the hidden text boxes.
    ''' </summary>
    Private Sub Tool_tips()
        Call ToolTip1.SetToolTip(txtRegFis, "REGIMEN FISCAL " & Chr(13) & "--------------" & Chr(13) & "GENERAL DE LEY PERSONAS MORALES" & Chr(13) & "PERSONAS MORALES FIN NO LUCRATIVO" & Chr(13) & "REGIMEN SIMPLIFICADO" & Chr(13) & "PEQUEÑO CONTRIBUYENTE" & Chr(13) & "REGIMEN INTERMEDIO" & Chr(13) & "ACTIVIDAD EMPRESARIAL Y PROFESIONAL" & Chr(13) & "NO APLICA")
        Call ToolTip1.SetToolTip(txtForPag, "FORMA DE PAGO " & Chr(13) & "--------------" & Chr(13) & "PAGO EN UNA SOLA EXHIBICION" & Chr(13) & "PAGO EN PARCIALIDADES")
        Call ToolTip1.SetToolTip(txtMetPag, "METODO DE PAGO " & Chr(13) & "--------------" & Chr(13) & "Efectivo" & Chr(13) & "Tarjeta de Crédito" & Chr(13) & "Tarjeta de Débito" & Chr(13) & "Cheque nominativo" & Chr(13) & "Transferencia electrónica de fondos" & Chr(13) & "Tarjeta de Servicio" & Chr(13) & "Otros" & Chr(13) & "Monedero Electrónico" & Chr(13) & "Dinero electrónico" & Chr(13) & "Vales de despensa")

    End Sub

    ''' <summary>
    ''' Swaps the button for its combo.
    ''' </summary>
    Private Sub btnCmbForPag_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCmbForPag.Click
        Me.cmbForPag.Visible = True
        Me.btnCmbForPag.Visible = False
    End Sub

    Private Sub btnCmbMetPag_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCmbMetPag.Click
        Me.cmbMetPag.Visible = True
        Me.btnCmbMetPag.Visible = False
    End Sub

    ''' <summary>
    ''' Copies each combo's selected text into its hidden text box, which Grabar_parametros saves
    ''' into mRegFis, mForPag and mMetPag.
    ''' </summary>
    Private Sub Inicializa_Combos()
        cmbRegFis.Visible = True
        cmbForPag.Visible = True
        cmbMetPag.Visible = True
        cmbUsoCfdi.Visible = True
        HabilitarInhabilitar_Combos(False)
        txtRegFis.Text = cmbRegFis.SelectedItem.ToString
        txtForPag.Text = cmbForPag.SelectedItem.ToString
        txtMetPag.Text = cmbMetPag.SelectedItem.ToString

    End Sub
    Private Sub HabilitarInhabilitar_Combos(ByVal bolValor As Boolean)
        cmbRegFis.Enabled = bolValor
        cmbForPag.Enabled = bolValor
        cmbMetPag.Enabled = bolValor
        cmbUsoCfdi.Enabled = bolValor
    End Sub

    'Carga Combos de RFC
    Private Sub Carga_Combos()


        ' RFC

        'CFD
        cmbForPag.Items.Clear()
        ' When position 37 of mVecRfc is "1", only two payment forms are offered, so saved indexes
        ' above 1 fall back to 0 on the next load.
        If Mid$(mVecRfc, 37, 1) = "1" Then
            cmbForPag.Items.Add("01 Efectivo")
            cmbForPag.Items.Add("04 Tarjeta de crédito")

        Else

            cmbForPag.Items.Add("01 Efectivo")
            cmbForPag.Items.Add("02 Cheque nominativo")
            cmbForPag.Items.Add("03 Transferencia electrónica de fondos")
            cmbForPag.Items.Add("04 Tarjeta de crédito")
            cmbForPag.Items.Add("05 Monedero electrónico")
            cmbForPag.Items.Add("06 Dinero electrónico")
            cmbForPag.Items.Add("08 Vales de despensa")
            cmbForPag.Items.Add("12 Dación en pago")
            cmbForPag.Items.Add("13 Pago por subrogación")
            cmbForPag.Items.Add("14 Pago por consignación")
            cmbForPag.Items.Add("15 Condonación")
            cmbForPag.Items.Add("17 Compensación")
            cmbForPag.Items.Add("23 Novación")
            cmbForPag.Items.Add("24 Confusión")
            cmbForPag.Items.Add("25 Remisión de deuda")
            cmbForPag.Items.Add("26 Prescripción o caducidad")
            cmbForPag.Items.Add("27 A satisfacción del acreedor")
            cmbForPag.Items.Add("28 Tarjeta de débito")
            cmbForPag.Items.Add("29 Tarjeta de servicios")
            cmbForPag.Items.Add("30 Aplicacion de anticipos")
            cmbForPag.Items.Add("99 Por Definir")

            cmbForPag.Visible = True
            btnCmbForPag.Visible = False
        End If

        'CFD

        cmbMetPag.Items.Clear()

        cmbMetPag.Items.Add("PUE Pago en una sola exhibición")
        cmbMetPag.Items.Add("PPD Pago en parcialidades o diferido")

        cmbMetPag.Visible = True
        btnCmbMetPag.Visible = False


        'CFD
        cmbRegFis.Items.Clear()

        ' The saved RegFis, ForPag, MetPag and UsoCfdi values are item indexes, so inserting or
        ' reordering items here changes what previously saved rows select.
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

        cmbRegFis.Visible = True
        'CFD

        cmbUsoCfdi.Items.Clear()

        ' The text of the chosen item, including its code prefix, is also saved as text in the
        ' Ucfdi column.
        cmbUsoCfdi.Items.Add("G01 Adquisición de mercancías")
        cmbUsoCfdi.Items.Add("G02 Devoluciones,descuentos o bonificaciones")
        cmbUsoCfdi.Items.Add("G03 Gastos en general")
        cmbUsoCfdi.Items.Add("I01 Construcciones")
        cmbUsoCfdi.Items.Add("I02 Mobiliario y equipo de oficina por inversiones")
        cmbUsoCfdi.Items.Add("I03 Equipo de transporte")
        cmbUsoCfdi.Items.Add("I04 Equipo de computo y accesorios")
        cmbUsoCfdi.Items.Add("I05 Dados, troquels, moldes, matrices y herramental")
        cmbUsoCfdi.Items.Add("I06 Comunicaciones telefónicas")
        cmbUsoCfdi.Items.Add("I07 Comunicaciones satelitales")
        cmbUsoCfdi.Items.Add("I08 Otra maquinaria y equipo")
        cmbUsoCfdi.Items.Add("D01 Honorarios médicos, dentales y gastos hospitalarios")
        cmbUsoCfdi.Items.Add("D02 Gastos médicos por incapacidad o discapacidad")
        cmbUsoCfdi.Items.Add("D03 Gastos funerales")
        cmbUsoCfdi.Items.Add("D04 Donativos")
        cmbUsoCfdi.Items.Add("D05 Intereses reales efectivamente pagados por créditos hipotecrios (casa habitación")
        cmbUsoCfdi.Items.Add("D06 Aportaciones voluntarias al SAR")
        cmbUsoCfdi.Items.Add("D07 Primas por seguros de gastos médicos")
        cmbUsoCfdi.Items.Add("D08 Gastos de transportación escolar obligatoria")
        cmbUsoCfdi.Items.Add("D09 Depósitos en cuentas para el ahorro, primas que tengan con base planes de pensiones")
        cmbUsoCfdi.Items.Add("D10 Pagos por servicios educativos (colegiaturas)")
        cmbUsoCfdi.Items.Add("P01 Por definir")
        cmbUsoCfdi.Items.Add("S01 Sin efectos fiscales")
        cmbUsoCfdi.Items.Add("CP01 Pagos")
        cmbUsoCfdi.Items.Add("CN01 Nómina")

        cmbUsoCfdi.Visible = True


        ' Must run before Leer_Parametros, which restores the zone by index into this list.
        CargarZonasHorarias()
    End Sub

    ''' <summary>
    ''' The branch catalog shown depends on position 68 of mVecRfc. Afterwards the branch's series
    ''' is re-read, so txtSer and mFeSer show whatever the catalog left saved, and mInstPdv is
    ''' updated too.
    ''' </summary>
    Private Sub btnSer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSer.Click
        If VB.Mid$(mVecRfc, 68, 1) = "1" Then
            Dim frmNvo As New frmRfc_CatalogoSucLocSer
            frmNvo.ShowDialog()
            frmNvo.Dispose()
        Else
            Dim frmNvo As New frmRfc_CatalogoSeries
            frmNvo.ShowDialog()
            frmNvo.Dispose()
        End If
        Dim sucursal As New DatosSucursal
        sucursal = LeerSerieDeSucursal(mStrRfcSuc)
        mFeSer = sucursal.Serie
        txtSer.Text = mFeSer
        'Validar Instancia PDV
        mInstPdv = sucursal.InstanciaPdv

    End Sub

    ''' <summary>
    ''' Lists the system time zones sorted by offset text; the saved value is a position in this
    ''' list, so it depends on the zones installed and on this sort.
    ''' </summary>
    Public Sub CargarZonasHorarias()
        Dim zonas As New System.Collections.Generic.List(Of ZonaHorariaInfo)
        For Each timeZone As TimeZoneInfo In TimeZoneInfo.GetSystemTimeZones()
            Dim desplazamientoHoras As Integer = timeZone.BaseUtcOffset.Hours
            Dim desplazamientoMinutos As Integer = timeZone.BaseUtcOffset.Minutes
            ' The hours take a sign and the minutes take two digits: -6 hours and 0 minutes give
            ' "-6:00", and 5 hours 30 minutes give "+5:30".
            Dim desplazamiento As String = String.Format("{0:+#;-#}:{1:00}", desplazamientoHoras, desplazamientoMinutos)

            zonas.Add(New ZonaHorariaInfo(timeZone.DisplayName, desplazamiento, timeZone.Id))
        Next

        ' The sort is textual, not numeric, so "+10:00" comes before "+2:00".
        zonas.Sort(Function(z1, z2) String.Compare(z1.Desplazamiento, z2.Desplazamiento))

        cmbTimeZone.Items.Clear()
        For Each z As ZonaHorariaInfo In zonas
            cmbTimeZone.Items.Add(z)
        Next
    End Sub
    ''' <summary>
    ''' Checks the key and the certificate, saves, logs the change and closes the form. It stays
    ''' open only when the save reports an error.
    ''' </summary>
    Private Sub GuardarToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GuardarToolStripButton.Click

        Try
            If ValidaCampos() = False Then
                Exit Sub
            End If


            ' When position 22 of mVecRfc is "1", both checks are skipped; otherwise a failed
            ' check only shows a warning and the save still goes ahead.
            If Mid$(mVecRfc, 22, 1) <> "1" Then

                If Validar_PasswordDeSelloDig() = False Then
                    Beep()
                    MessageBox.Show("El password del sello seleccionado, es erróneo" & Chr(13) & _
                    "No podrá facturar...", "Password erróneo...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                ' The expiry check is made only when position 4 of mVecRfc is "0".
                If Mid$(mVecRfc, 4, 1) = "0" Then
                    If Validar_Caducidad() = False Then
                        Beep()
                        MessageBox.Show("El certificado está vencido." & Chr(13) & _
                        "Debe solicitar un nuevo certificado al SAT.", "Certificado vencido...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If


            Call Grabar_parametros()
            If bolError = True Then
                Exit Sub
            End If
            strMsg = ""
            ' Sets the shared values that Registra_seguridad uses for the log entry; the activity
            ' text is cut to 200 characters.
            strTipo = "M"
            strActividad = "Modificación parámetros" & strMsg
            strActividad = Mid$(strActividad, 1, 200).Trim
            ' Reached only when Grabar_parametros reports no error through bolError.
            Call Registra_seguridad()
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Status", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
