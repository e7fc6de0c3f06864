' Loads per-user and license settings into shared fields and handles several kiosk form events.
' Security options and the year vector come from the security database by key. License and
' settings lines are read from encrypted files and cut into fixed-width fields by Mid position,
' and license status is queried from an authorization database. Other routines name the operating
' month, build logo paths, strip empty attributes from the XML held in doc, time internal folio
' generation around stamping, and record an unstamped invoice. Most routines communicate only
' through shared fields, so later steps rely on earlier ones (Leer_StatusActivo needs
' modClaveLicencia and modLicPc filled).
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Management
Imports System.Xml
Imports System.IO
Imports ControlTextBoxString

Partial Public Class frmKio_Kiosco

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the SegOpciones row for strUsuarioSistema, keeping column 1 as strNombre and column 2
    ''' as the option vector. intOpc becomes the sum of the first intMaxOpc digit characters:
    ''' "10110" with intMaxOpc 5 gives 3.
    ''' </summary>
    Private Sub Leer_Opciones()
        Try
            cnnBDSEG.ConnectionString = modstrCnnBDSEG
            cnnBDSEG.Open()
            strOpciones = "SELECT * FROM SegOpciones" & " " & _
                          "WHERE SegOpciones_ClaveUsuarioSistema = " & PreparaStr(strUsuarioSistema.ToString())
            cmdDatos = New SqlCommand(strOpciones, cnnBDSEG)
            darTemp = cmdDatos.ExecuteReader
            If darTemp.HasRows Then
                If darTemp.Read Then
                    strNombre = darTemp.GetString(1).Trim
                    strVectorOpciones = darTemp.GetString(2)
                    intOpc = 0
                    ' Mid past the end of the string returns "" and Val("") is 0, so a vector
                    ' shorter than intMaxOpc simply adds nothing for the missing positions.
                    For intI = 1 To intMaxOpc
                        intOpc = intOpc + Val(Mid(strVectorOpciones, intI, 1))
                    Next
                Else
                    MessageBox.Show("Error al leer registro: " & Err.Number & " " & Err.Description, _
                                    "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                ' strNombre is not assigned on this path, so the check after the Try sees whatever
                ' value it held before the call.
                intOpc = 0
            End If
        Catch eLeer As Exception
            MessageBox.Show(eLeer.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Cleanup runs on success and on failure; because the connection is disposed here,
            ' each call sets ConnectionString again before opening.
            If cmdDatos IsNot Nothing Then cmdDatos.Dispose()
            If darTemp IsNot Nothing Then darTemp.Close()
            cnnBDSEG.Close()
            cnnBDSEG.Dispose()
        End Try
        ' An empty name marks the user as unregistered and forces a 100-character vector of "0". A
        ' found name with an empty vector gets the same default, so modOpciones is never left
        ' empty by this routine.
        If strNombre = "" Then
            bolExisteRegistro = False
            strVectorOpciones = StrDup(100, "0")
        Else
            bolExisteRegistro = True
            If strVectorOpciones = "" Then
                strVectorOpciones = StrDup(100, "0")
            End If
        End If
        modOpciones = strVectorOpciones
    End Sub

    ''' <summary>
    ''' Returns "" when the connection was already open or opens successfully, and the exception
    ''' message, after showing it, when opening fails. The Finally closes and disposes even after a
    ''' successful open, so the call only tests connectivity and leaves the connection closed.
    ''' </summary>
    Public Function PruebaConexion_BDRfc(Optional ByVal UserName As String = "", _
                                         Optional ByVal Password As String = "", _
                                         Optional ByVal DataSource As String = "") As String
        If Not cnnBDRFC.State = ConnectionState.Open Then
            Try
                cnnBDRFC.ConnectionString = modstrcnnBDRFC
                cnnBDRFC.Open()
                Return ""
            Catch eError As Exception
                MessageBox.Show(eError.Message, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return (eError.Message)
            Finally
                cnnBDRFC.Close()
                cnnBDRFC.Dispose()
            End Try
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Loads the year vector for strClaveAnos from SegAnos column 1 into strVectorAnos and
    ''' modVectorAnos. When the row is missing or the read fails, a message is shown and
    ''' modVectorAnos keeps its earlier value.
    ''' </summary>
    Private Sub Leer_VectorAnos()
        Try
            cnnBDSEG.ConnectionString = modstrCnnBDSEG
            cnnBDSEG.Open()
            strAnos = "SELECT * FROM SegAnos" & " " & _
                      "WHERE SegAnos_Clave = " & PreparaStr(strClaveAnos.ToString())
            cmdDatos = New SqlCommand(strAnos, cnnBDSEG)
            darTemp = cmdDatos.ExecuteReader
            If darTemp.HasRows Then
                If darTemp.Read Then
                    strVectorAnos = darTemp.GetString(1)
                    modVectorAnos = strVectorAnos
                Else
                    MessageBox.Show("Error al leer registro: " & Err.Number & " " & Err.Description, _
                                    "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show("No existe: " & Err.Number & " " & Err.Description, _
                                "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch eLeer As Exception
            MessageBox.Show("Error al leer registro: " & Err.Number & " " & Err.Description, _
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            If darTemp IsNot Nothing Then darTemp.Close()
            cnnBDSEG.Close()
            cnnBDSEG.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Turns modMesOpe into the Spanish month name through Val, so "03" becomes 3 and gives
    ''' "Marzo". Values outside 1 to 12 match no case and leave modNomMes unchanged.
    ''' </summary>
    Private Sub Nombre_Mes()
        Select Case Val(modMesOpe)
            Case 1
                modNomMes = "Enero"
            Case 2
                modNomMes = "Febrero"
            Case 3
                modNomMes = "Marzo"
            Case 4
                modNomMes = "Abril"
            Case 5
                modNomMes = "Mayo"
            Case 6
                modNomMes = "Junio"
            Case 7
                modNomMes = "Julio"
            Case 8
                modNomMes = "Agosto"
            Case 9
                modNomMes = "Septiembre"
            Case 10
                modNomMes = "Octubre"
            Case 11
                modNomMes = "Noviembre"
            Case 12
                modNomMes = "Diciembre"
        End Select
    End Sub
    ''' <summary>
    ''' Each file name begins with a backslash, so modPathImag is expected without a trailing one.
    ''' </summary>
    Private Sub Carga_ParametrosImagenes()
        'Logotipos
        modLogoChico = modPathImag & "\Sierra1x.png"
        modLogoGrande = modPathImag & "\Sierra1.png"
        modLogoSolo = modPathImag & "\Sierra6.jpg"
        modLogoSierra = modPathImag & "\Sierra4.jpg"
        modSierraNet = modPathImag & "\SierraNet.png" '160106
    End Sub

    ''' <summary>
    ''' Closes the on-screen keyboard before the modal client dialog and starts it again afterwards.
    ''' Major version 6 or higher uses the system Osk, lower versions use FreeVK from the program
    ''' files path. Only the first matching process is handled. A non-empty modClaveRfc after the
    ''' dialog is copied into txtClaveRfc and processed, and the form moves on to SKU entry with
    ''' payment method shown and payment form hidden.
    ''' </summary>
    Private Sub btnAltCi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAltCli.Click
        Cursor.Current = Cursors.WaitCursor
        ' strVerSO is compared by its leading numeric value, so the major version decides which
        ' keyboard is used.
        If Val(strVerSO) >= 6 Then
            Dim darOsk() As Process = Process.GetProcessesByName("Osk")
            If darOsk.Length > 0 Then
                darOsk(0).CloseMainWindow()
                ' CloseMainWindow only posts a close request, so the process may still be running
                ' here; Kill then forces it to end.
                If darOsk(0).HasExited = False Then
                    darOsk(0).Kill()
                    darOsk(0).Close()
                End If
            End If
        Else
            Dim darFvk() As Process = Process.GetProcessesByName("FreeVK")
            If darFvk.Length > 0 Then
                darFvk(0).CloseMainWindow()
                If darFvk(0).HasExited = False Then
                    darFvk(0).Kill()
                    darFvk(0).Close()
                End If
            End If
        End If
        frmAltaClientes.ShowDialog()
        If Val(strVerSO) >= 6 Then
            Process.Start("c:\Windows\System32\Osk.exe")
        Else
            Process.Start(strPF & "\Sistemas SIERRA\Facturación Rfc\FreeVK.exe")
        End If
        If modClaveRfc <> "" Then
            txtClaveRfc.Text = modClaveRfc
            Proceso_Rfc()
            txtSku.Enabled = True
            cmbMetPag.Visible = True
            lblMetPag.Visible = True
            cmbForPag.Visible = False
            txtSku.Focus()
        Else
            txtClaveRfc.Focus()
        End If
        Cursor.Current = Cursors.Default
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        btnImprimir.Focus()
    End Sub

    ''' <summary>
    ''' Reads a fixed key file in WinLic on the drive of the current directory; Mid(CurDir(), 1, 2)
    ''' keeps the drive letter and colon, so "C:\App" gives "C:". The decrypted first line holds the
    ''' license key at 1 to 6, company name at 7 to 86 and code at 87 to 94.
    ''' </summary>
    Private Sub Leer_LicenciaTemporal()

        strLicencia = Mid(CurDir(), 1, 2) & "\WinLic\SS000000.key"
        Try
            objStreamReader = New StreamReader(strLicencia)
            strLinea = objStreamReader.ReadLine()
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString
            modClaveLicencia = Mid(strLinea, 1, 6).Trim
            modNombreEmpresa = Mid(strLinea, 7, 80).Trim
            modCodigo = Mid(strLinea, 87, 8).Trim
            objStreamReader.Close()
        Catch eEndRead As Exception
            ' Closing here covers exceptions that skipped the Close in the Try; fields not yet
            ' assigned keep their earlier values.
            If objStreamReader IsNot Nothing Then
                objStreamReader.Close()
            End If
            MessageBox.Show(eEndRead.Message.ToString & Chr(13) & "Licencia temporal.", "Acceso no autorizado...", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The path is built from modClaveLicencia, so it must already be set, for example by
    ''' Leer_LicenciaTemporal. The decrypted line is split at positions 1, 7, 87, 95, 103, 153, 203,
    ''' 703, 705, 707 and 710. mExisteLicSs records whether the whole read succeeded.
    ''' </summary>
    Private Sub Leer_Licencia_SSkey()

        strClaveLicencia = modClaveLicencia
        'Prod. y Licencia. de uso
        strLicencia = modPathLics & "\SS" & strClaveLicencia & ".key"
        Try
            objStreamReader = New StreamReader(strLicencia)
            strLinea = objStreamReader.ReadLine()
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString
            strLicenciaSS = Mid(strLinea, 1, 6).Trim
            strNombreFiscalSS = Mid(strLinea, 7, 80).Trim
            strCodigoSS = Mid(strLinea, 87, 8).Trim
            strClaveSS = Mid(strLinea, 95, 8).Trim
            strAutorizacionesSS = Mid(strLinea, 103, 50).Trim
            strStatusPruebaSS = Mid(strLinea, 153, 50).Trim
            strFechaPruebaSS = Mid(strLinea, 203, 500).Trim
            strNumeroAutSS = Mid(strLinea, 703, 2).Trim
            strNumeroStaSS = Mid(strLinea, 705, 2).Trim

            ' The six characters at 710 go to both fields; modLicPc is later appended to
            ' modClaveLicencia to form the AutLicencias key in Leer_StatusActivo.
            mLicAutPc = Mid(strLinea, 710, 6).Trim
            modLicPc = Mid(strLinea, 710, 6).Trim

            ' These repeat slices already stored in the SS fields (103, 153, 87, 95); only modCnr,
            ' at 707 to 709, is taken solely here.
            modAutorizaciones = Mid(strLinea, 103, 50).Trim
            modAutorizacionesDemo = Mid(strLinea, 153, 50).Trim
            modCnr = Mid(strLinea, 707, 3).Trim
            mCod = Mid(strLinea, 87, 8).Trim
            mCve = Mid(strLinea, 95, 8).Trim

            objStreamReader.Close()
            mExisteLicSs = True
        Catch eEndRead As Exception
            mExisteLicSs = False
            MessageBox.Show(eEndRead.Message.ToString, "Acceso no autorizado...", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the chosen text into txtMetPag. Indexes 1 to 3 show and focus the account field; any
    ''' other index, including -1 when nothing is selected, hides it.
    ''' </summary>
    Private Sub cmbMetPag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMetPag.SelectedIndexChanged
        txtMetPag.Text = cmbMetPag.SelectedItem
        Select Case cmbMetPag.SelectedIndex
            Case 1, 2, 3
                lblCtaPag.Visible = True
                txtCtaPag.Visible = True
                txtCtaPag.Focus()
            Case Else
                lblCtaPag.Visible = False
                txtCtaPag.Visible = False
        End Select
    End Sub

    Private Sub cmbForPag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbForPag.SelectedIndexChanged
        txtForPag.Text = cmbForPag.SelectedItem
    End Sub


    ''' <summary>
    ''' Copies doc into an XDocument, strips empty attributes from the root and every descendant,
    ''' and reloads doc from the result. Load replaces the whole content, so the UTF-8 declaration
    ''' is inserted before the root only after reloading.
    ''' </summary>
    Public Sub remueveBlancos()
        Dim doxml As XDocument
        doxml = XDocument.Load(doc.CreateNavigator().ReadSubtree())
        Dim el As XElement
        el = doxml.Root
        el = RemoveAllemptys(doxml.Root, True)
        doc.Load(el.CreateReader())
        Dim NewXmlDecl As System.Xml.XmlDeclaration = doc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
        Dim root As System.Xml.XmlElement = doc.DocumentElement
        doc.InsertBefore(NewXmlDecl, root)
        doc.PreserveWhitespace = False
    End Sub

    ''' <summary>
    ''' Walks the attributes from last to first and removes empty ones, except sello, noCertificado
    ''' and certificado, which stay even when empty. With includeChildNodes it calls itself once per
    ''' descendant with the default False; Descendants already covers every level, so no deeper
    ''' recursion is needed. The element is changed in place and returned.
    ''' </summary>
    Private Function RemoveAllemptys(ByVal el As System.Xml.Linq.XElement, _
                                              Optional ByVal includeChildNodes As Boolean = False) As XElement
        Dim xatt As Object
        Dim xatt1 As Object
        xatt = el.LastAttribute
        Do While Not xatt Is Nothing
            ' The previous attribute is saved before Remove, since a detached attribute no longer
            ' links to its siblings and the walk would stop.
            xatt1 = xatt.PreviousAttribute
            If xatt.Value = "" Then
                If xatt.Name <> "sello" AndAlso xatt.Name <> "noCertificado" AndAlso xatt.Name <> "certificado" Then
                    xatt.Remove()
                End If
            End If
            xatt = xatt1
        Loop
        If includeChildNodes Then
            Dim dElement As Object
            For Each dElement In el.Descendants
                RemoveAllemptys(dElement)
            Next
        End If
        Return el
    End Function

    ''' <summary>
    ''' Clears six password fields, then reads ss.dat under strPF &amp; strDirUti, decrypts its
    ''' first line and cuts it into nine 10-character fields starting at 1, 11, 21 and so on up to
    ''' 81. A missing or unreadable file is handled silently: the reader is closed and the cleared
    ''' fields stay empty.
    ''' </summary>
    Private Sub Leer_SsDat()

        mPswUsr = ""
        mPswDoc = ""
        mPswSft = ""
        mPswUti = ""
        mPswSql = ""
        mPswLic = ""

        strVerSft = strPF & strDirUti & "ss.dat"
        Try
            objStreamReader = New StreamReader(strVerSft)
            strLinea = objStreamReader.ReadLine()
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString
            mPswUsr = Mid(strLinea, 1, 10).Trim
            mPswDoc = Mid(strLinea, 11, 10).Trim
            mPswSft = Mid(strLinea, 21, 10).Trim
            mPswUti = Mid(strLinea, 31, 10).Trim
            mPswSql = Mid(strLinea, 41, 10).Trim
            mPswBd = Mid(strLinea, 51, 10).Trim
            mPswSrv = Mid(strLinea, 61, 10).Trim
            mPswLic = Mid(strLinea, 71, 10).Trim
            mFecVal = Mid(strLinea, 81, 10).Trim
            ' mSvr must already hold the server; both URLs carry user and password in the userinfo
            ' part, one using the software password and one the document password.
            mstrPathSvrSqlSft = "http://" & mPswUsr & ":" & mPswSft & "@" & mSvr ' 160126
            mstrUrl = "http://" & mPswUsr & ":" & mPswDoc & "@" & mSvr ' 160126
            objStreamReader.Close()
        Catch eEndRead As Exception
            If objStreamReader IsNot Nothing Then
                objStreamReader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' bolError starts True and becomes False only when the AutLicencias row for modClaveLicencia
    ''' &amp; modLicPc is found and read, so callers test it for the result. The server is mSvr on
    ''' port 1433. Connection or query failures are swallowed, leaving bolError True.
    ''' </summary>
    Private Sub Leer_StatusActivo()
        bolError = True
        strSvrSqlCnx = mSvr & ",1433"
        strCnnBDAut = "Data Source=" & strSvrSqlCnx & ";User ID=sa;Password=" & _
                           modPswSql & ";Initial Catalog=BDAut"
        Try
            cnnBDAut.ConnectionString = strCnnBDAut
            cnnBDAut.Open()
            strLic = "SELECT * FROM AutLicencias" & " " & _
                      "WHERE AutLicencias_Cve = " & PreparaStr(modClaveLicencia & modLicPc)
            cmdLic = New SqlCommand(strLic, cnnBDAut)
            dapLic.SelectCommand = New SqlCommand(strLic, cnnBDAut)
            darLic = cmdLic.ExecuteReader
            If darLic.HasRows Then
                If darLic.Read Then
                    Try
                        ' GetInt16 throws on a NULL or a column of another type; the inner Try
                        ' maps that to "0" while the row still counts as found.
                        mSta = darLic.GetInt16(1).ToString
                    Catch [eNum] As Exception
                        mSta = "0"
                    End Try
                    bolError = False
                End If
            End If
        Catch eLeer As Exception

        Finally
            cmdLic.Dispose()
            dapLic.Dispose()
            cnnBDAut.Close()
            cnnBDAut.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Character 35 of mVecRfc chooses the timing: "1" generates the internal folio after stamping,
    ''' anything else before. Called around stamping, exactly one of this pair calls
    ''' Genera_folioInterno for a given mVecRfc.
    ''' </summary>
    Private Sub Generar_FolioAntesDeTimbrar()
        If Mid(mVecRfc, 35, 1) = "1" Then
        Else
            Genera_folioInterno()
        End If
    End Sub
    Private Sub Generar_FolioDespuesDeTimbrar()
        If Mid(mVecRfc, 35, 1) = "1" Then
            Genera_folioInterno()
        End If
    End Sub

    ''' <summary>
    ''' Inserts a placeholder RfcFacturas row for intFolio marked "NO TIMBRADA", with today's date
    ''' in three slots, zeros and empty strings elsewhere, plus the client and modTipoSistema. The
    ''' VALUES list is positional, so its order must match the table's columns exactly. An audit
    ''' entry of type "A" is recorded afterwards.
    ''' </summary>
    Private Sub Registrar_FolioNoTimbrado()
        ' Produces eight digits: year, month, day.
        strFechaG = Format(Today.Date, "yyyyMMdd").ToString
        strFacturas = "INSERT INTO RfcFacturas VALUES (" & _
                      PreparaStr(intFolio.ToString) & "," & _
                      PreparaStr("NO TIMBRADA") & "," & _
                      PreparaStr(strFechaG) & "," & _
                      PreparaStr(0) & "," & _
                      PreparaStr(0) & "," & _
                      PreparaStr(0) & "," & _
                      PreparaStr(0) & "," & _
                      PreparaStr(0) & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("0") & "," & _
                      PreparaStr(0) & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr(0) & "," & _
                      PreparaStr(0) & "," & _
                      PreparaStr(strFechaG) & "," & _
                      PreparaStr("Z") & "," & _
                      PreparaStr(txtCli.Text) & "," & _
                      PreparaStr("0") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr(0) & "," & _
                      PreparaStr(1) & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("") & "," & _
                      PreparaStr("0") & "," & _
                      PreparaStr(modTipoSistema) & "," & _
                      PreparaStr(strFechaG) & "," & _
                      PreparaStr(0) & "," & _
                      PreparaStr("0") & ")"
        ' The same SQL text goes both on dapFacturas.InsertCommand and into strDatos before
        ' Actualiza_Datos is called.
        dapFacturas.InsertCommand = New SqlCommand(strFacturas, cnnBDRFC)
        strDatos = strFacturas
        Actualiza_Datos()
        strTipo = "A"
        strActividad = "Alta: Factura NO TIMBRADA " & " " & _
                       strFolio.Trim & "  " & _
                       Format(decTotal, "#,##0.00").ToString & ", " & _
                       txtCli.Text.Trim & " " & _
                       txtClaveRfc.Text.Trim & " " & _
                       lblNombre.Text.Trim
        ' Caps the audit description at 200 characters; a 230-character text keeps its first 200.
        If Len(strActividad) > 200 Then
            strActividad = Mid(strActividad, 1, 200)
        End If
        Registra_seguridad()
    End Sub

End Class
