' Prepares the invoicing form when it opens and finishes the run when it closes, with mMet
' choosing between interactive use (0), an unattended global invoice (2 or 4) and payment
' registration (3). Load resets shared flags, reads parameters, then runs month, folio, password,
' certificate and issuer checks, closing the form and leaving Load at the first failure. Character
' positions of mVecRfc act as on/off switches that decide which checks run and which controls,
' logos and fields appear. Load then sets up connection strings for the two previous yearly
' catalogs, reads the local instance name from a text file and resizes the form. FormClosed sends
' the collected error log by mail after an unattended global run.
#Region "Imports "

Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine

#End Region 

Partial Public Class frmRfc_FacturaStandard 
    Inherits System.Windows.Forms.Form


#Region "Form: Events"

    ''' <summary>
    ''' Runs after the form is gone, so the mail also goes out when Load closes the form early in
    ''' unattended mode.
    ''' </summary>
    Private Sub frmRfc_FacturaStandard_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Mails only in mode 2 and only when lstFacGlobMsg has gathered at least one message
        ' during the run.
        If lstFacGlobMsg.Count > 0 And mMet = 2 Then

            Logger.Show("Enviando correo de finalizacion a " & strEmailFacSemMsg & ".", "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)

            SendErrorsLogEmail()

        End If

    End Sub

    Private Sub frmRfc_FacturaStandard_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' Order matters here: combos and parameters are loaded before Inicializa_forma and the checks
    ''' that read them. Every Me.Close below is followed by Exit Sub, because closing inside Load
    ''' does not stop the rest of the handler from running.
    ''' </summary>
    Private Sub frmRfc_FacturaStandard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mBolGlobalCashier = False
        mBolGlobalSameDay = False
        strMsgTim = String.Empty

        If mMet = 2 Then
            ' Mode 2 runs without a user, so the window stays minimized.
            Me.WindowState = FormWindowState.Minimized
        End If

        bolCalcular = False
        modClaveRfc = ""
        modClaveCiudad = ""
        modClaveIva = ""

        Carga_Combos()
        ' strClaveParametros is assigned immediately before Leer_Parametros, which takes no
        ' argument; keep this order.
        strClaveParametros = "0001"
        Leer_Parametros()
        Proceso_inicializar()

        bLoad = False
        Inicializa_forma()

        txtMensaje.Text = ""

        ' The month check applies only when the date picker is locked. The month is padded to two
        ' digits before the comparison, so month 3 becomes "03" and must equal modMesOpe exactly.
        If dtpFecha.Enabled = False Then
            ' Control del mes de facturacion 
            If modMesOpe = Format(dtpFecha.Value.Month, "00").ToString Then
            Else
                ' Only interactive mode (0) closes the form; other modes show the message and keep
                ' going.
                Select Case mMet
                    Case 0
                        Logger.Show("Mes fuera de período de facturación" & vbCr &
                        "El mes actual de facturación es " & modMesOpe & vbCr &
                        "No se permite facturar.  Modifique el mes.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Close()
                        Exit Sub
                    Case Else
                        Logger.Show("Mes fuera de período de facturación" &
                        "El mes actual de facturación es " & modMesOpe &
                        "No se permite facturar.  Modifique el mes.", "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End If
        End If

        Tool_tips()

        ' When position 22 is "1", only the folio check runs. Otherwise, when position 1 is "1",
        ' the folio check runs unless position 8 is "1", then the seal password check runs, and
        ' then the expiry check runs only when position 4 is "0".
        If Mid(mVecRfc, 22, 1) = "1" Then
            If Validar_FolioAutorizado() = False Then
                If mMet = 0 Then
                    Beep()
                End If
                ' The last authorized folio shown is one less than mFeFol, so an mFeFol of "101"
                ' displays 100.
                Logger.Show("Ya no hay folios disponibles. " & vbCr &
                            "Debe solicitar nuevos folios al SAT." & vbCr &
                            "Ultimo folio autorizado: " & (CDbl(mFeFol) - 1).ToString & vbCr & vbCr &
                            "Se cerrará este proceso...", "No se permite facturar...", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If
        Else
            If Mid(mVecRfc, 1, 1) = "1" Then
                If Mid(mVecRfc, 8, 1) <> "1" Then
                    If Validar_FolioAutorizado() = False Then
                        If mMet = 0 Then
                            Beep()
                        End If
                    Logger.Show("Ya no hay folios disponibles. " & vbCr &
                                "Debe solicitar nuevos folios al SAT." & vbCr &
                                "Ultimo folio autorizado: " & (CDbl(mFeFol) - 1).ToString & vbCr & vbCr &
                                "Se cerrará este proceso...", "No se permite facturar...", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                        Exit Sub
                    End If
                End If

                If Validar_PasswordDeSelloDig() = False Then
                    If mMet = 0 Then
                        Beep()
                    End If
                    Logger.Show("El password del sello seleccionado, es erróneo. " & vbCr & vbCr & _
                                      "Se cerrará este proceso...", "No se permite facturar...", _
                                     MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                    Exit Sub
                Else
                    If Mid(mVecRfc, 4, 1) = "0" Then
                        If Validar_Caducidad() = False Then
                            If mMet = 0 Then
                                Beep()
                            End If
                            Logger.Show("El certificado está vencido al dia de hoy." & vbCr & _
                                           "Debe solicitar uno nuevo al SAT." & vbCr & vbCr, _
                                         "No se permite facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Close()
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If


        ' A failed issuer check closes the form without a message from this handler. On success
        ' the electronic-invoice picture, frame and validation menu are shown, and grid sorting is
        ' turned off.
        If Mid(mVecRfc, 1, 1) = "1" Then
            If Validar_Emisor() = False Then
                If mMet = 0 Then
                    Beep()
                End If
                Me.Close()
                Exit Sub
            Else
                PicFacEle.Visible = True
                PicCfd.Visible = True
                grdCardex.AllowSorting = False
                fraFe.Visible = True
                ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem.Visible = True

            End If

        Else
            PicFacEle.Visible = False

            If Mid(mVecRfc, 22, 1) = "1" Then
                PicCfd.Visible = True
            Else
                PicCfd.Visible = False
            End If

            fraFe.Visible = False
            ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem.Visible = False
        End If

        ' A 64-bit architecture value makes the path use the 32-bit Program Files folder.
        ' Otherwise the plain Program Files variable is used.
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")

        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If

        strDirTxt = strPF & strDirSie & "\" & "Facturación Rfc"

        ' Toma la fecha de movimientos 
        cnnBDRfcFec.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
        ' Only the scalar query sits inside the Try. When the query or the conversion of its
        ' result fails, for example MAX over no rows, today's date is used.
        cnnBDRfcFec.Open()
        strFec = "SELECT MAX(RfcFacturas_Fecha) FROM RfcFacturas WHERE RfcFacturas_Tip = " & PreparaStr("F")
        cmdFec = New SqlClient.SqlCommand(strFec, cnnBDRfcFec)
        Try
            datFecha = cmdFec.ExecuteScalar
        Catch ex As Exception
            datFecha = Today
        End Try
        cnnBDRfcFec.Close()
        cnnBDRfcFec.Dispose()

        lblAut.Visible = False
        If dtpFecha.Enabled = False Then
            ' Control de último mes facturado
            If dtpFecha.Value.Year < datFecha.Year Or (dtpFecha.Value.Year = datFecha.Year And CInt(modMesOpe) < CInt(datFecha.Month.ToString)) Then
                Logger.Show("El mes " & modMesOpe & " a facturar, es menor que " & vbCr & _
                               "el mes " & datFecha.Month.ToString & " en que elaborá la última factura." & vbCr & _
                               "no se le permitirá facturar...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lblAut.Visible = True
                txtCli.Focus()
            Else
                lblAut.Visible = False
            End If
        End If

        ' Congtrola el número de digítos extras en la sección de datos del cliente. 
        If modintDigFac < 6 Or modintDigFac > 12 Then
            modintDigFac = 8
        End If
        chkPdfXml()

        ' The logo is chosen by priority: position 22, then position 8, then the default. Image
        ' load failures are ignored, so the picture stays as it was.
        If Mid(mVecRfc, 22, 1) = "1" Then
            Try
                PicCfd.Image = System.Drawing.Image.FromFile(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\CBB.png")
            Catch ex As Exception
            End Try
            fraFe.Visible = False
            lblUsuPac.Visible = False
            lblUsuPac.Text = ""
        ElseIf Mid(mVecRfc, 8, 1) = "1" Then
            Try
                PicCfd.Image = System.Drawing.Image.FromFile(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\Cfdi.jpg")
            Catch ex As Exception
            End Try
            fraFe.Visible = False
            lblUsuPac.Visible = False
            lblUsuPac.Text = mUsuPac.Trim
        Else
            Try
                PicCfd.Image = System.Drawing.Image.FromFile(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\Cfd.jpg")
            Catch ex As Exception
            End Try
            fraFe.Visible = True
            lblUsuPac.Visible = False
            lblUsuPac.Text = ""
        End If

        If mStaFac = 0 Then
            lblDemo.Visible = True
        Else
            lblDemo.Visible = False
        End If

        ' The payment-form combo stays enabled in both branches. Inicializa_Combos further down
        ' disables all the combos and hides the text boxes anyway.
        If Mid(mVecRfc, 19, 1) = "1" Then
            txtForPag.Enabled = True
            cmbForPag.Enabled = True
            cmbForPag.Visible = True
            btnCmbForPag.Visible = False
        Else
            txtForPag.Enabled = False
            cmbForPag.Enabled = True
            btnCmbForPag.Visible = False
        End If

        If Mid(mVecRfc, 20, 1) = "1" Then
            txtMetPag.Enabled = True
            btnCmbMetPag.Visible = True
        Else
            txtMetPag.Enabled = False
            btnCmbMetPag.Visible = False
        End If


        txtRegFis.Enabled = False
        txtRegFis.Text = mRegFis
        txtForPag.Text = mForPag
        txtMetPag.Text = mMetPagDes

        mBolNotaDeCredito = False
        picFacturar.Visible = True
        picNotaCredito.Visible = False
        txtFacCxc.Text = ""

        ' fraFactura ends up visible in every branch; only the toolbar button and tooltip text
        ' differ.
        If Mid(mVecRfc, 21, 1) = "1" Then
            NotaToolStripButton.Visible = True

            ' Siempre visible,7-Abr-17
            If mBolNotaDeCredito = True Then
                fraFactura.Visible = True
                ToolTip1.SetToolTip(txtFacCxc, "Clic derecho para consultar facturas.  Factura a la que se aplica la nota de crédito. ")
            Else
                fraFactura.Visible = True ' Siempre visible,7-Abr- 
                ToolTip1.SetToolTip(txtFacCxc, "Clic derecho para consultar facturas.  Factura relacionada de anticipo")
            End If
        Else
            NotaToolStripButton.Visible = False
            fraFactura.Visible = True ' Siempre visible,7-Abr-17
            ToolTip1.SetToolTip(txtFacCxc, "Factura relacionada de anticipo")
        End If

        ' La desición fue dejar que el usuario de clic en "Cancelar facturación".
        ' No se activará funciones al cambiar de factura a nota de crédito
        ' 12-Ago-13

        Proceso_cancelar()


        ' The currency controls appear only when position 26 is "1". The checkbox is cleared and
        ' amounts are shown in pesos.
        If Mid(mVecRfc, 26, 1) = "1" Then
            chkDlls.Visible = True
            lblTca.Visible = True
            txtTca.Visible = True
            chkDlls.Checked = False
            Exhibe_Pesos()
        Else
            chkDlls.Visible = False
            lblTca.Visible = False
            txtTca.Visible = False
        End If

        ' Four decimals are always shown; a rate of 17.5 appears as "17.5000".
        txtTca.Text = Format(modTca, "###0.0000")

        ' Matches on the index as text. With no selection the index is "-1" and no case runs, so
        ' the frames keep their earlier state.
        Select Case cmbSistema.SelectedIndex.ToString
            Case "0"
                Me.fraIsrIva.Visible = False
                lblRetIsr.Text = ""
                lblRetIva.Text = ""
                fraPropFol.Visible = True
            ' The title is first set to "ISH" and then overwritten, so it ends as "Retención  IVA"
            ' for systems 1 and 2.
            Case "1", "2"
                fraIsrIva.Visible = True
                lblRetIsr.Text = ""
                lblRetIva.Text = ""
                fraPropFol.Visible = False
                lblRetIvaTit.Text = "ISH"
                ToolTip1.SetToolTip(lblRetIva, "Retención  IVA")
                ToolTip1.SetToolTip(lblRetIvaTit, "Retención  IVA")
                lblRetIvaTit.Text = "Retención  IVA"
            Case "3"
                fraIsrIva.Visible = True
                lblRetIsr.Visible = False
                lblRetIsrTit.Visible = False
                fraPropFol.Visible = False
                lblRetIva.Text = ""
                lblRetIvaTit.Text = "ISH"
                ToolTip1.SetToolTip(lblRetIva, "Impuesto sobre hospedaje")
                ToolTip1.SetToolTip(lblRetIvaTit, "Impuesto sobre hospedaje")
        End Select


        Exhibe_Multiusuario()
        Validar_CarpetaRfc()

        ' Must run after the combos are filled, because Inicializa_Combos reads SelectedItem from
        ' each one.
        Inicializa_Combos()
        txtRegFis.Visible = False
        txtMetPag.Visible = False
        txtForPag.Visible = False
        txtCtaPag.Visible = False
        cmbTipRel.Visible = True

        ' Replaces every tooltip set on txtFacCxc earlier in this handler.
        ToolTip1.SetToolTip(txtFacCxc, "Factura relacionada")

        'Asigna variables para campos de clientes.mdb 
        If Mid(mVecRfc, 43, 1) = "0" Then
            Try
                cmbRegFis.SelectedIndex = mintRegFis
            Catch ex As Exception
                cmbRegFis.SelectedIndex = 0
            End Try

            txtRegFis.Text = cmbRegFis.SelectedItem

            Try
                cmbForPag.SelectedIndex = intFP
            Catch ex As Exception
                cmbForPag.SelectedIndex = 0
            End Try

            txtForPag.Text = cmbForPag.SelectedItem

            Try
                cmbMetPag.SelectedIndex = intMP
            Catch ex As Exception
                cmbMetPag.SelectedIndex = 0
            End Try

            txtMetPag.Text = cmbMetPag.SelectedItem

        End If


        Select Case Mid(mVecRfc, 49, 1)
            Case "1"
                lblLoc.Visible = True
                cmbLoc.Visible = True
            Case Else
                lblLoc.Visible = False
                cmbLoc.Visible = False
        End Select

        'Hab/Inh menú AltaDeClientesToolStripMenuItem 
        If Mid(modOpciones, 3, 1) = "1" Then
            AltaDeClientesToolStripMenuItem.Enabled = True
            mcAltaConcepto.Enabled = True
        Else
            AltaDeClientesToolStripMenuItem.Enabled = False
            mcAltaConcepto.Enabled = False
        End If


        ' The two earlier yearly catalogs are named from the license key plus modAno minus one and
        ' minus two.
        intAno = CDbl(modAno) - 1
        strBDRfcAnt = "BDRfc_" + modClaveLicencia + "_" + intAno.ToString
        strcnnBDRfcAnt = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDRfcAnt & ";POOLING=FALSE"

        intAno = CDbl(modAno) - 2
        strBDRfcAnt2 = "BDRfc_" + modClaveLicencia + "_" + intAno.ToString
        strcnnBDRfcAnt2 = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDRfcAnt2 & ";POOLING=FALSE"

        ' A non-empty result from the connection test counts as failure, and the matching
        ' bolCnxBDRfcAnt flag is set to False.
        If PruebaConexion_BDRfcAnt("", "", "") <> "" Then
            bolCnxBDRfcAnt = False
        Else
            bolCnxBDRfcAnt = True
        End If

        If PruebaConexion_BDRfcAnt2("", "", "") <> "" Then
            bolCnxBDRfcAnt2 = False
        Else
            bolCnxBDRfcAnt2 = True
        End If

        Carga_controles()
        Autoriza_Opciones()

        strSvr = My.Computer.Name.ToString
        ' Only the first two characters of the current directory are used, so "D:\App" gives a
        ' path on drive D:.
        strTxt = Mid(CurDir(), 1, 2) & "\SierraDocs\InstLoc.txt"

        Try
            ' A missing file makes LineInput fail as well, which leaves strLinea empty.
            ' FileClose(1) then runs in either case.
            FileOpen(1, strTxt, OpenMode.Input)
        Catch ex As Exception
        End Try
        Try
            strLinea = LineInput(1).Trim
        Catch ex As Exception
            strLinea = ""
        End Try
        mInstLoc = strLinea
        If mInstLoc = "" Then
            ' With no configured line, the instance falls back to this machine's name with a fixed
            ' named instance and port.
            mInstLoc = strSvr + "\SqlExpress,1433"
        End If
        FileClose(1)

        strTxt = Mid(CurDir(), 1, 2) & "\SierraDocs\InstLoc.txt"
        Try
            objStreamReader = New StreamReader(strTxt)
            strLinea = objStreamReader.ReadLine
            objStreamReader.Close()
        Catch ex As Exception
        End Try

        ' The final mInstLoc is the untrimmed line from the StreamReader when it is not empty;
        ' otherwise the value set above stays.
        If strLinea <> "" Then
            mInstLoc = strLinea
        End If

        ' Keeps the starting year before any later code changes modAno.
        strAnoOri = modAno

        ' The folder is created when absent; creation errors are ignored.
        If Not Directory.Exists(Mid(CurDir(), 1, 2) & "\SierraDocs\Refacturar") Then
            Try
                Directory.CreateDirectory(Mid(CurDir(), 1, 2) & "\SierraDocs\Refacturar")
            Catch ex As Exception
            End Try
        End If

        Dim resize As New claseResizeForm()

        resize.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdCardex
        resize.ResizeGrid()
        Me.CenterToScreen()

        Dim clase_LogoIcono As New claseLogoSierra
        clase_LogoIcono.clase_ExhibeLogo()

        Try
            PicLogo.Image = clase_LogoIcono.clase_picLogo1c
        Catch ex As Exception
        End Try

        Try
            Me.Icon = clase_LogoIcono.clase_icon
        Catch ex As Exception
        End Try

        txtCli.Focus()

        ' Modes 2 and 4 issue the global invoice without a user and close the form. Mode 0 stays
        ' open for interactive use. Mode 3 opens the payment dialog and closes the form once that
        ' dialog is dismissed.
        Select Case mMet
            Case 2, 4
                '  Si se activa este proceso en nube, cada sucursal debe tener sus parámetros de acceso a nube correctos. 
                Dim strMsgDistribucion = String.Empty
                ' The log text gathers optional parts. With position 49 "1", mMetLoc 5 and no
                ' distribution center, the result is " de localizacion: 5.". The value 999999 adds
                ' no location.
                If (Mid(mVecRfc, 49, 1) = "1") Then
                    If Not (mMetLoc = 999999) Then
                        strMsgDistribucion = " de localizacion: " & mMetLoc
                    End If
                End If

                If mBolCedisRfc Then
                    strMsgDistribucion = strMsgDistribucion & " en sucursal: " & mStrRfcSuc & " " & mStrRfcSucDescripcion _
                        & ", serie: " & mFeSer & ", Instancia Servidor Pdv: " & mStrRfcSucInstanciaPdv
                End If

                strMsgDistribucion = strMsgDistribucion & "."

                Grabar_Bitacoras("Inicia proceso factura global" & strMsgDistribucion, 0)

                txtCli.Text = mStrCliPubGen

                ' The RFC is lower-cased and trimmed before it is compared with the fixed
                ' general-public value. Any other value stops the run with a message.
                If txtClaveRfc.Text.ToLower.Trim = "xaxx010101000" Then

                    ' Concept "5000" is set before printing, and the form closes once printing
                    ' returns.
                    txtClaveConcepto.Text = "5000"
                    Proceso_Impresion()

                    Me.Close()

                Else
                    Logger.Show("Cliente " & mStrCliPubGen & " no es publico en general o no existe.", "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If
            Case 0
            Case 3 'Registra pagos de facturas
                Dim frmReg As frmRfc_RecElePago
                frmReg = New frmRfc_RecElePago
                frmReg.ShowDialog()
                frmReg.Dispose()
                ' The document type is reset after the payment dialog closes and before the form
                ' shuts.
                mTipoDeComprobante = "I  Ingreso"
                Me.Close()

        End Select


    End Sub

#End Region

#Region "Form: Functions"

    ''' <summary>
    ''' Each combo needs a selected item. With no selection, SelectedItem is Nothing and ToString
    ''' throws.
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
        txtCtaPag.Text = cmbUsoCfdi.SelectedItem.ToString
    End Sub

    Private Sub HabilitarInhabilitar_Combos(ByVal bolValor As Boolean)
        cmbRegFis.Enabled = bolValor
        cmbForPag.Enabled = bolValor
        cmbMetPag.Enabled = bolValor
        cmbUsoCfdi.Enabled = bolValor
    End Sub

    ''' <summary>
    ''' The print button is disabled while printing runs, so it cannot be clicked twice, and is
    ''' restored to its earlier state at the end.
    ''' </summary>
    Private Sub Proceso_Impresion() 
        Dim bolImpresion As Boolean = True
        ' Impedir imprimir si se genera error 
        Dim mblnImp As Boolean
        mblnImp = ImprimirToolStripButton.Enabled

        ImprimirToolStripButton.Enabled = False

        Dim _bolImpresora As Boolean = chkNomTim.Checked
        ' A checked box gives intNomTim 1 and an unchecked one gives 0; the second case compares
        ' against True.
        Select Case _bolImpresora
            Case False
                intNomTim = 0
            Case bolImpresion
                intNomTim = 1
        End Select

        mBolSoloEmail = False

        mCliCol = cmbRegFis.SelectedItem

        If mResico <> 1 Then
            ' Impesión en tickets. 
            If mbol5000 = False Or mMulTkt = "1" And mUseBdPdvVentas Then
                ' No pide número de tickets. 
            Else
                ' Pide número de tickets. 
                ' esta libre de ISH 
                If cmbSistema.SelectedIndex = 0 And modIvaIncluido = "1" Then
                    Proceso_Descuento()
                End If
            End If
        End If

        Proceso_de_impresion()

        intOpcFac = cmbSistema.SelectedIndex
        ' Moving the index to 0 and back raises SelectedIndexChanged again. When the saved index
        ' is already 0, the first assignment changes nothing and raises no event.
        cmbSistema.SelectedIndex = 0
        cmbSistema.SelectedIndex = intOpcFac


        ImprimirToolStripButton.Enabled = mblnImp


    End Sub

#End Region



End Class
