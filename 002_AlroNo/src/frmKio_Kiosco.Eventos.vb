' Event handlers of the kiosk invoicing form. The Load handler runs a chain of start-up checks and
' closes the form at the first one that fails; the checks cover the operating month, available
' folios, seal password, certificate expiry and issuer data. It then prepares the screen and hands
' control to one of two modal kiosk forms. Many decisions read single-character flags from mVecRfc
' by 1-based position, and mMet 0 announces failures with a message box while 1 skips the message.
' The toolbar handler dispatches on button index to lookups, printing, cancellation, bulk client
' validation into a CSV report and launching external pages and programs, while Proceso_Rfc looks
' up the client and then moves the user to the numeric-only SKU box.
#Region " Imports"
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Drawing
Imports System.Security.Cryptography
Imports System.Data
Imports System.Data.DataView
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports SF_ConectorWS_TypeLib
Imports System.Drawing.Drawing2D
Imports System.Management
Imports System.CodeDom.Compiler
#End Region
Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form
#Region " Declaraciones"

#End Region
#Region " Eventos"
    ''' <summary>
    ''' Start-up sequence whose order matters: mMet is read first because every later failure branch
    ''' consults it. Each failed check calls Close and then Exit Sub, so nothing after it runs.
    ''' </summary>
    Private Sub frmRfc_FacturaStandard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Leer_mMet()
        mTotIsrRet = 0
        mTotIvaRet = 0
        Menu_Principal()
        ' Envio a la funcion global el valor del IVA, que pueda ser cambiado desde el Servicio Web
        modIvaIncluido = modIva

        ' Access is tested only after Menu_Principal has run; when it is False the form closes
        ' before any folder, parameter or screen setup happens.
        If modAccesoAutorizado = False Then
            Close()
            Exit Sub
        End If
        ' Only the major part of the OS version is kept.
        strVerSO = System.Environment.OSVersion.Version.Major

        ' These keys start empty; Proceso_Rfc fills modClaveRfc once a client RFC is entered.
        modClaveRfc = ""
        modClaveCiudad = ""
        modClaveIva = ""

        strClaveParametros = "0001"
        ' bLoad is True only while Leer_Parametros2 and Proceso_inicializar run, and is back to
        ' False before Inicializa_forma.
        bLoad = True
        Crear_Carpetas()
        Leer_Parametros2()
        Proceso_inicializar()
        bLoad = False
        Inicializa_forma()
        txtMensaje.Text = ""

        ' The picker month is formatted as two digits, so modMesOpe must match that form exactly:
        ' a March picker gives "03", which equals "03" but not "3". With mMet 1 the mismatch is
        ' ignored and loading continues.
        If Not modMesOpe = Format(dtpFecha.Value.Month, "00").ToString Then
            Select Case mMet
                Case 0
                    MessageBox.Show("Mes fuera de período de facturación" & Chr(13) & _
                        "El mes actual de facturación es " & modMesOpe & Chr(13) & _
                        "No se permite facturar.  Modifique el mes.", "Status", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Close()
                    Exit Sub
                Case 1
            End Select
        End If

        Tool_tips()

        ' Mid is 1-based and returns an empty string past the end of mVecRfc, so a short flag
        ' string reads as every flag off. A "1" at position 22 runs only the folio check;
        ' otherwise a "1" at position 1 runs the folio check (unless position 8 is "1"), the seal
        ' password check and, when position 4 is "0", the expiry check.
        If Mid(mVecRfc, 22, 1) = "1" Then
            If Validar_FolioAutorizado() = False Then
                Beep()
                Select Case mMet
                    Case 0
                        ' The last authorized folio is shown as mFeFol minus one, e.g. mFeFol 501
                        ' reports 500.
                        MessageBox.Show("Ya no hay folios disponibles. " & Chr(13) & _
                            "Debe solicitar nuevos folios al SAT." & Chr(13) & _
                            "Ultimo folio autorizado: " & (mFeFol - 1).ToString & Chr(13) & Chr(13) & _
                            "Se cerrará este proceso...", "No se permite facturar...", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
                    Case 1
                End Select
                ' Unlike the month check, running out of folios closes the form in both mMet
                ' modes; only the message depends on mMet.
                Close()
                Exit Sub
            End If
        ElseIf Mid(mVecRfc, 1, 1) = "1" Then
            If Not Mid(mVecRfc, 8, 1) = "1" Then
                If Validar_FolioAutorizado() = False Then
                    Beep()
                    Select Case mMet
                        Case 0
                            MessageBox.Show("Ya no hay folios disponibles. " & Chr(13) & _
                                "Debe solicitar nuevos folios al SAT." & Chr(13) & _
                                "Ultimo folio autorizado: " & (mFeFol - 1).ToString & Chr(13) & Chr(13) & _
                                "Se cerrará este proceso...", "No se permite facturar...", MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                        Case 1
                    End Select
                    Close()
                    Exit Sub
                End If
            End If

            ' The seal password and certificate expiry checks also close the form whatever mMet
            ' is; they show a message only in mode 0.
            If Validar_PasswordDeSelloDig() = False Then
                Beep()
                Select Case mMet
                    Case 0
                        MessageBox.Show("El password del sello seleccionado, es erróneo. " & Chr(13) & Chr(13) & _
                                "Se cerrará este proceso...", "No se permite facturar...", MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                End Select
                Close()
                Exit Sub
            End If

            If Mid(mVecRfc, 4, 1) = "0" Then
                If Validar_Caducidad() = False Then
                    Beep()
                    Select Case mMet
                        Case 0
                            MessageBox.Show("El certificado está vencido al dia de hoy." & Chr(13) & _
                               "Debe solicitar uno nuevo al SAT." & Chr(13) & Chr(13), "No se permite facturar..." _
                               , MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select
                    Close()
                    Exit Sub
                End If
            End If

        End If

        ' A "1" at position 1 also requires Validar_Emisor to pass, and its failure closes the
        ' form without a message here. Button 24, which opens the validator page, is shown only in
        ' this branch.
        If Mid(mVecRfc, 1, 1) = "1" Then
            If Not Validar_Emisor() Then
                Beep()
                Close()
                Exit Sub
            End If
            PicFacEle.Visible = True
            PicCfd.Visible = True
            grdCardex.AllowSorting = False
            fraFe.Visible = False
            Try
                tbaPrincipal.Buttons.Item(24).Visible = True
            Catch eX As Exception

            End Try
        Else
            PicFacEle.Visible = False
            If Mid(mVecRfc, 22, 1) = "1" Then
                PicCfd.Visible = True
            Else
                PicCfd.Visible = False
            End If
            fraFe.Visible = False
            tbaPrincipal.Buttons.Item(24).Visible = False
        End If
        ' Obtengo direcciones para obtener ultima factura
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")
        ' When the architecture variable reads AMD64 the 32-bit program files folder is used;
        ' strPF is the base for every program and file path built later in this file.
        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If
        strDirTxt = strPF & strDirSie & "\Facturación Rfc"

        ' The newest date among RfcFacturas rows of type "F" is read through a dedicated
        ' connection that is closed and disposed right after. If the query or the assignment of
        ' its result throws, today's date is used instead.
        cnnBDRfcFec.ConnectionString = modstrcnnBDRFC
        cnnBDRfcFec.Open()
        strFec = "SELECT MAX(RfcFacturas_Fecha) FROM RfcFacturas WHERE RfcFacturas_Tip = " & PreparaStr("F")
        cmdFec = New System.Data.SqlClient.SqlCommand(strFec, cnnBDRfcFec)
        Try
            datFecha = cmdFec.ExecuteScalar()
        Catch eX As Exception
            datFecha = Today()
        End Try
        cnnBDRfcFec.Close()
        cnnBDRfcFec.Dispose()

        ' The picker year and the operating month are compared with the year and month of the
        ' last invoice. Invoicing is
        ' not blocked here, and lblAut is hidden either way.
        If dtpFecha.Value.Year < datFecha.Year OrElse (dtpFecha.Value.Year = datFecha.Year AndAlso CInt(modMesOpe) < datFecha.Month) Then
            Select Case mMet
                Case 0
                    MessageBox.Show("El mes " & modMesOpe & " a facturar, es menor que " & Chr(13) & _
                        "el mes " & datFecha.Month.ToString & " en que elaboró la última factura." & Chr(13) & _
                        "no se le permitirá facturar...", "No autorizado...", MessageBoxButtons.OK, _
                        MessageBoxIcon.Information)
            End Select
            lblAut.Visible = False
            txtClaveRfc.Focus()
        Else
            lblAut.Visible = False
        End If

        ' The invoice digit count is forced into 6 to 12: a stored 5 or 13 becomes 8, while 10 is
        ' kept.
        If modintDigFac < 6 Or modintDigFac > 12 Then
            modintDigFac = 8
        End If

        chkPdfXml()

        Dim eX1, eX2, eX3 As Exception
        ' The logo follows the same flag order as the checks above: position 22 first, then
        ' position 8, else the default image. Reading the bytes into a MemoryStream leaves the
        ' file unlocked, unlike loading the image from its path. A missing or unreadable file is
        ' ignored and the picture keeps what it showed.
        If Mid(mVecRfc, 22, 1) = "1" Then
            Try
                PicCfd.Image = System.Drawing.Bitmap.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\CBB.png")))
            Catch eX1
            End Try
        ElseIf Mid(mVecRfc, 8, 1) = "1" Then
            Try
                PicCfd.Image = System.Drawing.Bitmap.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\Cfdi.jpg")))
            Catch eX2
            End Try
        Else
            Try
                PicCfd.Image = System.Drawing.Bitmap.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\Cfd.jpg")))
            Catch eX3
            End Try
        End If

        If mStaFac = 0 Then
            lblDemo.Visible = False
        Else
            lblDemo.Visible = False
        End If

        'Inicia Kiosco
        Leer_Concepto2()
        ' Position 15 decides whether the kiosk offers the add-client button.
        If Mid(mVecRfc, 15, 1) = "1" Then
            btnAltCli.Visible = True
        Else
            btnAltCli.Visible = False
        End If
        ' strRfcAnt is filled only when toolbar button 15 prints, so btnRfc replays the RFC of the
        ' last printed invoice.
        strRfcAnt = ""
        txtEmail.Text = ""
        txtEmail.Enabled = False
        strPath = "\Sistemas SIERRA\Facturación Rfc\"
        strSft = "AlroNo.Exe"
        strSft = strPF + strPath + strSft
        ' The version label comes from the program's executable under the program files base;
        ' GetVersionInfo throws if that file is absent, and nothing here catches it.
        Dim FileInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(strSft)
        lblVer.Text = FileInfo.FileVersion
        strUniX = "PZA"

        txtCtaPag.Text = ""

        ' Position 27 picks which kiosk form runs. Both are shown modally, so the whole kiosk
        ' session happens inside this Load handler, and this form closes as soon as that dialog
        ' returns.
        If Mid(mVecRfc, 27, 1) = "1" Then
            frmKiosco2.ShowDialog()
            Close()
        Else
            frmKiosco3.ShowDialog()
            Close()
        End If
    End Sub
    ''' <summary>
    ''' The case values are positions in tbaPrincipal.Buttons, so adding, removing or reordering any
    ''' toolbar button shifts which action each case runs. Cases 3 and 7 only move focus to the
    ''' client or concept key box.
    ''' </summary>
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 1  ' Consulta de Clientes
                Cursor.Current = Cursors.WaitCursor
                Proceso_consultarClientes()
                Cursor.Current = Cursors.Default
            Case 3  ' Altas de Clientes
                Cursor.Current = Cursors.WaitCursor
                Cursor.Current = Cursors.Default
                txtClaveRfc.Focus()
            Case 5  ' Consulta de Conceptos
                Cursor.Current = Cursors.WaitCursor
                Proceso_consultarConceptos()
                Cursor.Current = Cursors.Default
            Case 7  ' Altas de Conceptos
                Cursor.Current = Cursors.WaitCursor
                Cursor.Current = Cursors.Default
                txtClaveConcepto.Focus()
            Case 15
                ' The RFC is remembered before printing so btnRfc can reload it for the next
                ' invoice.
                strRfcAnt = txtClaveRfc.Text
                Imprimir_Factura()
            Case 17
                Proceso_cancelar()
            Case 20  'Remitente
                txtMensaje.Visible = True
                txtMensaje.Focus()
            Case 22 ' Mensaje
                txtMensaje.Visible = False
            Case 24 'Validador SAT
                Cursor.Current = Cursors.WaitCursor
                System.Diagnostics.Process.Start("https://www.consulta.sat.gob.mx/SICOFI_WEB/ModuloECFD_Plus/ValidadorComprobantes/Validador.html")
                Cursor.Current = Cursors.Default
            Case 26  ' Validar Rfc's en Clientes
                ' Bulk validation checks every client row with Validar_RfcDv, counts each one that
                ' sets bolErr and passes it to Crear_ArchivoTxt. The final count decides whether
                ' the CSV report is opened in the bundled notepad.
                respuesta = MessageBox.Show("Desea validar la información de todos los clientes ?" & Chr(13) & Chr(13) & _
                    "ESTE PROCESO VALIDA:" & Chr(13) & _
                    "La estructura del RFC." & Chr(13) & _
                    "Que existan los campos: Nombre, Dirección, Rfc," & Chr(13) & _
                    "Ciudad, Estado y País." & Chr(13) & _
                    "Confirmar...", "Validar Información...", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                If respuesta = MsgBoxResult.Yes Then

                    Cursor.Current = Cursors.WaitCursor
                    Leer_Clientes()
                    If davCli.Count > 0 Then
                        intMax = davCli.Count
                        Parametros_ProgressBar()
                        ' The report goes to a fixed folder on the drive of the current directory,
                        ' taking its first two characters, e.g. "C:" from "C:\Work". Because other
                        ' cases call ChDir, that drive depends on which of them ran last. Deleting
                        ' an earlier report is best effort, and a missing file is ignored.
                        strArch = Mid(CurDir, 1, 2) & "\SierraDocs\Varios\ResultadoRfc.csv"
                        Try
                            Kill(strArch)
                        Catch eX As Exception
                        End Try
                        ' File number 1 stays open for output across the whole loop and is closed
                        ' right after it.
                        FileOpen(1, strArch, OpenMode.Output)
                        bolResp = False
                        intErr = 0
                        ' bolResp is cleared before the loop and tested at the top of each pass,
                        ' so setting it to True during a row stops the scan early. Each pass
                        ' advances the progress bar sized from intMax.
                        For intDv = 0 To davCli.Count - 1
                            If bolResp = True Then
                                Exit For
                            End If
                            PBar1.PerformStep()
                            Try
                                ' Each column is read in its own Try, so a missing column or a
                                ' null value leaves that field as an empty string instead of
                                ' skipping the row.
                                dr1 = dasCli.Tables("tblCli").Rows(intDv)
                                Try
                                    strClave = dr1("aCli")
                                Catch eX As Exception
                                    strClave = ""
                                End Try
                                Try
                                    mCliRfc = dr1("aRfc")
                                Catch eX As Exception
                                    mCliRfc = ""
                                End Try
                                Try
                                    mCliNom = dr1("aNom")
                                Catch eX As Exception
                                    mCliNom = ""
                                End Try
                                Try
                                    mCliDom = dr1("aDom")
                                Catch eX As Exception
                                    mCliDom = ""
                                End Try
                                Try
                                    mCliCiu = dr1("aCiu")
                                Catch eX As Exception
                                    mCliCiu = ""
                                End Try
                                Try
                                    mCliEdo = dr1("aEdo")
                                Catch eX As Exception
                                    mCliEdo = ""
                                End Try
                                Try
                                    mCliPai = dr1("aPai")
                                Catch eX As Exception
                                    mCliPai = ""
                                End Try

                                ' bolErr and strMsg are reset for each row before Validar_RfcDv,
                                ' so a failure on one client does not carry into the next.
                                bolErr = False
                                strMsg = ""
                                Validar_RfcDv()
                                If bolErr = True Then
                                    intErr = intErr + 1
                                    Crear_ArchivoTxt()
                                End If
                            Catch ex As Exception
                                ' An error on one row is shown and the loop goes on with the next
                                ' row.
                                MessageBox.Show(ex.Message.ToString)
                            End Try
                        Next
                        FileClose(1)
                        PBar1.Visible = False

                        If intErr > 0 Then
                            ' Dir returns an empty string when the report file does not exist.
                            If Dir(strArch) = vbNullString Then
                                MessageBox.Show("No existe el reporte.." & strArch, "Facturación", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End If
                            MessageBox.Show("Archivo creado en: " & strArch & Chr(13) & _
                                            "Se detectaron " & intErr.ToString & " de " & davCli.Count.ToString & _
                                            ", registros con problemas." & Chr(13) & _
                                             "No se permite facturar a estos clientes.", "No autorizado...", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)

                            ChDir(strDirTxt)

                            Try
                                proLoc = New System.Diagnostics.Process
                                proLoc.StartInfo.FileName = strPF & strDirSie & "\Facturación Rfc\notepad.exe"
                                proLoc.StartInfo.Arguments = strArch
                                proLoc.StartInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal
                                proLoc.Start()
                                ' WaitForExit keeps the form busy until the report window is
                                ' closed.
                                proLoc.WaitForExit()
                                proLoc.Close()
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        End If
                    End If
                    Cursor.Current = Cursors.Default
                    If intErr = 0 Then
                        MessageBox.Show("Todos los registro son válidos", "Autorizado a facturar...", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Case 28 ' Validar Correo Electronico
                Cursor.Current = Cursors.WaitCursor
                Validar_Emails()
                ' The success message depends on intErr as Validar_Emails leaves it.
                If intErr = 0 Then
                    MessageBox.Show("Todos los registros tienen correo electrónico.", "Autorizado...", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Cursor.Current = Cursors.Default
            Case 30 ' Sitio SAT
                Cursor.Current = Cursors.WaitCursor
                System.Diagnostics.Process.Start("http://www.sat.gob.mx/")
                Cursor.Current = Cursors.Default

            Case 32 ' InstructivoConsultaRfcSAT.pdf
                strPdf = strPF & strDirSie & strDirFac & "\InstructivoConsultaRfcSAT.pdf"
                Try
                    proProc = New System.Diagnostics.Process
                    proProc.StartInfo.FileName = strPdf
                    proProc.StartInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal
                    proProc.Start()
                    ' Close releases the Process object without ending the started viewer, so the
                    ' form does not wait for it.
                    proProc.Close()
                Catch eX As Exception
                    MessageBox.Show(eX.Message.ToString)
                End Try
            Case 34
                Cursor.Current = Cursors.WaitCursor
                System.Diagnostics.Process.Start("https://www.consulta.sat.gob.mx/sicofi_web/moduloECFD_plus/ValidadorCFDI/Validador%20cfdi.html")
                Cursor.Current = Cursors.Default
            Case 36  'Ver pdf
                ' Reset clears settings left from any earlier use before the dialog is
                ' reconfigured. The stream from OpenFile is closed right away; it only confirms
                ' that the chosen file can be opened before it is launched.
                opfExplorador.Reset()
                opfExplorador.InitialDirectory = mPathPdf
                opfExplorador.Filter = "key files (*.pdf)|*.pdf"
                opfExplorador.FilterIndex = 2
                opfExplorador.RestoreDirectory = True
                If opfExplorador.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    stmRuta = opfExplorador.OpenFile()
                    If Not (stmRuta Is Nothing) Then
                        strPdf = opfExplorador.FileName.Trim
                        stmRuta.Close()
                        Try
                            proProc = New System.Diagnostics.Process
                            proProc.StartInfo.FileName = strPdf
                            proProc.StartInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal
                            proProc.Start()
                            proProc.Close()
                        Catch eX As Exception
                            MessageBox.Show(eX.Message.ToString)
                        End Try
                    End If
                End If
            Case 38
                Cursor.Current = Cursors.WaitCursor
                strPdf = strPF & strDirSie & "\Facturación Rfc"
                ' ChDir makes the program folder current so the bare DLL file name given to
                ' regsvr32 resolves there.
                ChDir(strPdf)

                Try
                    proProc = New System.Diagnostics.Process
                    proProc.StartInfo.FileName = "regsvr32.exe"
                    proProc.StartInfo.Arguments = "SF_ActiveXCtrlTimbrar_1.6.1.dll"
                    proProc.StartInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal
                    proProc.Start()
                    proProc.Close()
                Catch eX As Exception
                    MessageBox.Show(eX.Message.ToString)
                End Try
                Cursor.Current = Cursors.Default
            Case 40 ' SieCxi
                Cursor.Current = Cursors.WaitCursor
                ' strDirUti is joined directly to the file name, so it must end with a path
                ' separator.
                strPdf = strPF & strDirUti & "SieCxi.exe"

                Try
                    proProc = New System.Diagnostics.Process
                    proProc.StartInfo.FileName = strPdf
                    proProc.StartInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal
                    proProc.Start()
                    proProc.Close()
                Catch eX As Exception
                    MessageBox.Show(eX.Message.ToString)
                End Try
                Cursor.Current = Cursors.Default
        End Select
    End Sub
    Private Sub txtClaveRfc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClaveRfc.KeyDown
        ' Enter or the Down arrow runs the same client lookup as btnRfc.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Cursor.Current = Cursors.WaitCursor
            Proceso_Rfc()
            Cursor.Current = Cursors.Default
        End If
    End Sub
    Private Sub btnRfc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRfc.Click
        ' The last printed RFC is put back in the box and the same lookup runs on it.
        txtClaveRfc.Text = strRfcAnt
        Proceso_Rfc()
    End Sub
    ''' <summary>
    ''' A "1" at position 18 skips the RFC format check. modClaveRfc takes the typed text before
    ''' Leer_Rfc2, and the outcome follows davClientes.Count: none shows a message and clears the
    ''' box, one loads that client with Leer_Rfc, and several go to Exhibe_Clientes so an address
    ''' can be chosen.
    ''' </summary>
    Private Sub Proceso_Rfc()
        If Not Mid(mVecRfc, 18, 1) = "1" Then
            If Not Validar_Rfc() Then
                txtClaveRfc.Focus()
                Exit Sub
            End If
        End If
        modClaveRfc = txtClaveRfc.Text
        Leer_Rfc2()

        ' bolError is cleared before the lookup, so only a problem flagged during this call keeps
        ' the form from moving on.
        bolError = False
        Select Case davClientes.Count
            Case 0  ' No existe RFC
                MessageBox.Show("No existe el RFC  " & txtClaveRfc.Text & Chr(13) & Chr(13) & _
                                "Primero debe darse de alta en el sistema,para utilizar el Kiosco de Facturación." _
                               , "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)

                txtClaveRfc.Text = ""
                txtClaveRfc.Focus()
                Exit Sub
            Case 1  ' Existe solo una dirección
                Leer_Rfc()
            Case Is > 1  ' Existe más de una dirección
                Exhibe_Clientes()
        End Select
        ' On success the RFC entry and add-client button are locked, and e-mail entry depends on
        ' position 17. The payment-method combo replaces the payment-form one, and only the second
        ' message picture is shown. The print button is greyed and disabled, and focus moves to an
        ' emptied SKU box.
        If Not bolError Then

            btnRfc.Enabled = False
            txtClaveRfc.Enabled = False
            btnAltCli.Enabled = False
            If Mid(mVecRfc, 17, 1) = "1" Then
                txtEmail.Enabled = True
            Else
                txtEmail.Enabled = False
            End If
            txtSku.Enabled = True
            cmbMetPag.Visible = True
            lblMetPag.Visible = True
            cmbForPag.Visible = False
            Habilita_Imprimir()
            picMsg1.Visible = False : picMsg2.Visible = True : picMsg3.Visible = False : picMsg4.Visible = False
            btnImprimir.BackColor = Color.LightGray
            btnImprimir.ForeColor = Color.Black
            btnImprimir.Enabled = False
            txtSku.Text = ""
            txtSku.Focus()
        End If
    End Sub
    Private Sub txtSku_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSku.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
        End If
    End Sub
    Private Sub txtSku_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSku.KeyPress
        ' Enter, Tab and Escape are control characters, so they are tested first and discarded
        ' before the control-character allowance below. Otherwise only characters Char.IsNumber
        ' accepts and control keys such as Backspace get through: "7" passes and "A" is dropped.
        If e.KeyChar = Chr(Keys.Return) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

#End Region

End Class
