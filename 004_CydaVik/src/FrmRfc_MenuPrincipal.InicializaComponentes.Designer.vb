Partial Class FrmRfc_MenuPrincipal
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRfc_MenuPrincipal))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.PicSierra = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.sbaPrincipal = New System.Windows.Forms.StatusBar
        Me.sbpNumeroEmpresa = New System.Windows.Forms.StatusBarPanel
        Me.sbpNombreEmpresa = New System.Windows.Forms.StatusBarPanel
        Me.sbpNumeroUsuario = New System.Windows.Forms.StatusBarPanel
        Me.sbpNombreUsuario = New System.Windows.Forms.StatusBarPanel
        Me.Conexion = New System.Windows.Forms.StatusBarPanel
        Me.sbpServidorAutorizado = New System.Windows.Forms.StatusBarPanel
        Me.sbpLicenciaPc = New System.Windows.Forms.StatusBarPanel
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.PicFacEle = New System.Windows.Forms.PictureBox
        Me.PicCfd = New System.Windows.Forms.PictureBox
        Me.picNet = New System.Windows.Forms.PictureBox
        Me.cmbMetPag = New System.Windows.Forms.ComboBox
        Me.cmbForPag = New System.Windows.Forms.ComboBox
        Me.cmbRegFis = New System.Windows.Forms.ComboBox
        Me.lblVersion = New System.Windows.Forms.Label
        Me.LblCedis = New System.Windows.Forms.Label
        Me.LblSer = New System.Windows.Forms.Label
        Me.PicLogoF = New System.Windows.Forms.PictureBox
        Me.LblSuc = New System.Windows.Forms.Label
        Me.LblPdv = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblVer = New System.Windows.Forms.Label
        Me.lblNomMes = New System.Windows.Forms.Label
        Me.picLogoM = New System.Windows.Forms.PictureBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.AltasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AltClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AltCiudadesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AltConceptosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AltIvasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.AltFacturarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReportesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RepCatálogosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RepClientesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.RepCiudadesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.RepConceptosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.RepIvasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.RepFacturasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.RepReimprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RepDetalleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RepResumenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RepAnualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RepDetalleImpuestosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RepResumenPorUuidToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RepReimprimeRepsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator
        Me.MantenimientoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManParámetrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManCierreAnualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManPeriodoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManCancelarFacturasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator
        Me.ManConsultarSeguridadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManBorrarSeguridadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator
        Me.ManFacturacionElectronicaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManDatosGeneralesPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AManAltaDeFoliosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManInformeMensualDeComprobantesEmitidosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManValidarComprobanteFiscalDigitalSATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManSolicitarFoliosYEnviarIMCEAlSATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManCorreoelectrónicoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManReenviarDocumentosAClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManConsultarCorreosEnviadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripSeparator
        Me.ManExportarPólizaDeFacturaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ACercaDeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpcionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PeríodoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CalculadoraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManualDeoperaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManualDeactualizacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.PicSierra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpNumeroEmpresa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpNombreEmpresa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpNumeroUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpNombreUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Conexion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpServidorAutorizado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpLicenciaPc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicFacEle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicCfd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogoF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLogoM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PicSierra
        '
        Me.PicSierra.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicSierra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicSierra.Image = CType(resources.GetObject("PicSierra.Image"), System.Drawing.Image)
        Me.PicSierra.Location = New System.Drawing.Point(16, 357)
        Me.PicSierra.Name = "PicSierra"
        Me.PicSierra.Size = New System.Drawing.Size(0, 124)
        Me.PicSierra.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicSierra.TabIndex = 2
        Me.PicSierra.TabStop = False
        Me.PicSierra.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'PicLogo
        '
        Me.PicLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(9, 369)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(12, 35)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicLogo.TabIndex = 3
        Me.PicLogo.TabStop = False
        Me.PicLogo.Visible = False
        '
        'sbaPrincipal
        '
        Me.sbaPrincipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbaPrincipal.Location = New System.Drawing.Point(0, 574)
        Me.sbaPrincipal.Name = "sbaPrincipal"
        Me.sbaPrincipal.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpNumeroEmpresa, Me.sbpNombreEmpresa, Me.sbpNumeroUsuario, Me.sbpNombreUsuario, Me.Conexion, Me.sbpServidorAutorizado, Me.sbpLicenciaPc})
        Me.sbaPrincipal.ShowPanels = True
        Me.sbaPrincipal.Size = New System.Drawing.Size(640, 22)
        Me.sbaPrincipal.SizingGrip = False
        Me.sbaPrincipal.TabIndex = 8
        Me.sbaPrincipal.Visible = False
        '
        'sbpNumeroEmpresa
        '
        Me.sbpNumeroEmpresa.Icon = CType(resources.GetObject("sbpNumeroEmpresa.Icon"), System.Drawing.Icon)
        Me.sbpNumeroEmpresa.Name = "sbpNumeroEmpresa"
        Me.sbpNumeroEmpresa.ToolTipText = "Número de licencia autorizada"
        Me.sbpNumeroEmpresa.Width = 65
        '
        'sbpNombreEmpresa
        '
        Me.sbpNombreEmpresa.Name = "sbpNombreEmpresa"
        Me.sbpNombreEmpresa.ToolTipText = "Nombre de empresa autorizada"
        Me.sbpNombreEmpresa.Width = 230
        '
        'sbpNumeroUsuario
        '
        Me.sbpNumeroUsuario.Icon = CType(resources.GetObject("sbpNumeroUsuario.Icon"), System.Drawing.Icon)
        Me.sbpNumeroUsuario.Name = "sbpNumeroUsuario"
        Me.sbpNumeroUsuario.ToolTipText = "Número de usuario"
        Me.sbpNumeroUsuario.Width = 55
        '
        'sbpNombreUsuario
        '
        Me.sbpNombreUsuario.Name = "sbpNombreUsuario"
        Me.sbpNombreUsuario.ToolTipText = "Nombre de usuario"
        Me.sbpNombreUsuario.Width = 230
        '
        'Conexion
        '
        Me.Conexion.Icon = CType(resources.GetObject("Conexion.Icon"), System.Drawing.Icon)
        Me.Conexion.Name = "Conexion"
        Me.Conexion.ToolTipText = "Conexión"
        Me.Conexion.Width = 70
        '
        'sbpServidorAutorizado
        '
        Me.sbpServidorAutorizado.Icon = CType(resources.GetObject("sbpServidorAutorizado.Icon"), System.Drawing.Icon)
        Me.sbpServidorAutorizado.Name = "sbpServidorAutorizado"
        Me.sbpServidorAutorizado.ToolTipText = "Servidor Autorizado"
        Me.sbpServidorAutorizado.Width = 200
        '
        'sbpLicenciaPc
        '
        Me.sbpLicenciaPc.Name = "sbpLicenciaPc"
        Me.sbpLicenciaPc.ToolTipText = "Licencia Pc autorizada"
        Me.sbpLicenciaPc.Width = 50
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "")
        Me.imlToolBar.Images.SetKeyName(4, "")
        Me.imlToolBar.Images.SetKeyName(5, "")
        Me.imlToolBar.Images.SetKeyName(6, "REFBAR.ICO")
        '
        'PicFacEle
        '
        Me.PicFacEle.Image = CType(resources.GetObject("PicFacEle.Image"), System.Drawing.Image)
        Me.PicFacEle.Location = New System.Drawing.Point(23, 332)
        Me.PicFacEle.Name = "PicFacEle"
        Me.PicFacEle.Size = New System.Drawing.Size(21, 10)
        Me.PicFacEle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicFacEle.TabIndex = 128
        Me.PicFacEle.TabStop = False
        Me.PicFacEle.Visible = False
        '
        'PicCfd
        '
        Me.PicCfd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicCfd.Image = CType(resources.GetObject("PicCfd.Image"), System.Drawing.Image)
        Me.PicCfd.Location = New System.Drawing.Point(9, 320)
        Me.PicCfd.Name = "PicCfd"
        Me.PicCfd.Size = New System.Drawing.Size(15, 22)
        Me.PicCfd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicCfd.TabIndex = 129
        Me.PicCfd.TabStop = False
        Me.PicCfd.Visible = False
        '
        'picNet
        '
        Me.picNet.Image = CType(resources.GetObject("picNet.Image"), System.Drawing.Image)
        Me.picNet.Location = New System.Drawing.Point(9, 389)
        Me.picNet.Name = "picNet"
        Me.picNet.Size = New System.Drawing.Size(56, 32)
        Me.picNet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNet.TabIndex = 135
        Me.picNet.TabStop = False
        Me.picNet.Visible = False
        '
        'cmbMetPag
        '
        Me.cmbMetPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMetPag.FormattingEnabled = True
        Me.cmbMetPag.Items.AddRange(New Object() {"EFECTIVO", "TARJETA DE CREDITO", "TARJETA DE DEBITO", "CHEQUE NOMINATIVO", "TRANSFERENCIA ELECTRONICA DE FONDOS", "CREDITO DE SERVICIOS", "NO IDENTIFICADO"})
        Me.cmbMetPag.Location = New System.Drawing.Point(68, 427)
        Me.cmbMetPag.Name = "cmbMetPag"
        Me.cmbMetPag.Size = New System.Drawing.Size(27, 21)
        Me.cmbMetPag.TabIndex = 139
        Me.cmbMetPag.Visible = False
        '
        'cmbForPag
        '
        Me.cmbForPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbForPag.FormattingEnabled = True
        Me.cmbForPag.Items.AddRange(New Object() {"PAGO EN UNA SOLA EXHIBICION", "PAGO EN PARCIALIDADES"})
        Me.cmbForPag.Location = New System.Drawing.Point(41, 427)
        Me.cmbForPag.Name = "cmbForPag"
        Me.cmbForPag.Size = New System.Drawing.Size(23, 21)
        Me.cmbForPag.TabIndex = 138
        Me.cmbForPag.Visible = False
        '
        'cmbRegFis
        '
        Me.cmbRegFis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRegFis.FormattingEnabled = True
        Me.cmbRegFis.Items.AddRange(New Object() {"GENERAL DE LEY PERSONAS MORALES", "REGIMEN OPCIONAL PARA GRUPOS DE SOCIEDADES", "DE LOS COORDINADOS DE AUTOTRANSPORTE", "ACTIVIDADES AGRICOLAS, GANADERAS, SILVICOLAS Y PESQUERAS", "PERSONAS MORALES CON FINES NO LUCRATIVOS", "SUELDOS Y SALARAIOS", "ACTIVIDADES EMPRESARIALES Y PROFESIONALES", "INCORPORACION FISCAL", "ARRENDAMIENTO DE INMUEBLES", "HONORARIOS SERVICIOS PROFESIONALES"})
        Me.cmbRegFis.Location = New System.Drawing.Point(9, 427)
        Me.cmbRegFis.Name = "cmbRegFis"
        Me.cmbRegFis.Size = New System.Drawing.Size(29, 21)
        Me.cmbRegFis.TabIndex = 137
        Me.cmbRegFis.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.Red
        Me.lblVersion.Location = New System.Drawing.Point(33, 368)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(30, 15)
        Me.lblVersion.TabIndex = 140
        Me.lblVersion.Text = "Cfdi  4.0"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblVersion.Visible = False
        '
        'LblCedis
        '
        Me.LblCedis.BackColor = System.Drawing.Color.Transparent
        Me.LblCedis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCedis.ForeColor = System.Drawing.Color.Red
        Me.LblCedis.Location = New System.Drawing.Point(6, 464)
        Me.LblCedis.Name = "LblCedis"
        Me.LblCedis.Size = New System.Drawing.Size(472, 17)
        Me.LblCedis.TabIndex = 141
        Me.LblCedis.Text = "CEDIS"
        Me.LblCedis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblSer
        '
        Me.LblSer.BackColor = System.Drawing.Color.Transparent
        Me.LblSer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSer.ForeColor = System.Drawing.Color.Red
        Me.LblSer.Location = New System.Drawing.Point(6, 504)
        Me.LblSer.Name = "LblSer"
        Me.LblSer.Size = New System.Drawing.Size(472, 17)
        Me.LblSer.TabIndex = 143
        Me.LblSer.Text = "Serie"
        Me.LblSer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PicLogoF
        '
        Me.PicLogoF.Image = CType(resources.GetObject("PicLogoF.Image"), System.Drawing.Image)
        Me.PicLogoF.Location = New System.Drawing.Point(23, 348)
        Me.PicLogoF.Name = "PicLogoF"
        Me.PicLogoF.Size = New System.Drawing.Size(10, 23)
        Me.PicLogoF.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogoF.TabIndex = 4
        Me.PicLogoF.TabStop = False
        Me.PicLogoF.Visible = False
        '
        'LblSuc
        '
        Me.LblSuc.BackColor = System.Drawing.Color.Transparent
        Me.LblSuc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSuc.ForeColor = System.Drawing.Color.Red
        Me.LblSuc.Location = New System.Drawing.Point(6, 484)
        Me.LblSuc.Name = "LblSuc"
        Me.LblSuc.Size = New System.Drawing.Size(472, 17)
        Me.LblSuc.TabIndex = 142
        Me.LblSuc.Text = "Sucursal"
        Me.LblSuc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblPdv
        '
        Me.LblPdv.BackColor = System.Drawing.Color.Transparent
        Me.LblPdv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdv.ForeColor = System.Drawing.Color.Red
        Me.LblPdv.Location = New System.Drawing.Point(6, 524)
        Me.LblPdv.Name = "LblPdv"
        Me.LblPdv.Size = New System.Drawing.Size(472, 17)
        Me.LblPdv.TabIndex = 144
        Me.LblPdv.Text = "BdPdv"
        Me.LblPdv.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label1.ImageList = Me.imlToolBar
        Me.Label1.Location = New System.Drawing.Point(14, 177)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(377, 48)
        Me.Label1.TabIndex = 145
        Me.Label1.Text = "FACTURACION RFC"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.BackColor = System.Drawing.Color.Transparent
        Me.lblVer.Font = New System.Drawing.Font("Roboto", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVer.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblVer.Location = New System.Drawing.Point(46, 554)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(144, 18)
        Me.lblVer.TabIndex = 146
        Me.lblVer.Text = "Versión  1.1.2.10501"
        '
        'lblNomMes
        '
        Me.lblNomMes.AutoSize = True
        Me.lblNomMes.BackColor = System.Drawing.Color.Transparent
        Me.lblNomMes.Font = New System.Drawing.Font("Roboto", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomMes.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblNomMes.Location = New System.Drawing.Point(228, 554)
        Me.lblNomMes.Name = "lblNomMes"
        Me.lblNomMes.Size = New System.Drawing.Size(84, 18)
        Me.lblNomMes.TabIndex = 147
        Me.lblNomMes.Text = "Septiembre"
        '
        'picLogoM
        '
        Me.picLogoM.BackColor = System.Drawing.Color.Transparent
        Me.picLogoM.BackgroundImage = CType(resources.GetObject("picLogoM.BackgroundImage"), System.Drawing.Image)
        Me.picLogoM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picLogoM.Location = New System.Drawing.Point(97, 238)
        Me.picLogoM.Name = "picLogoM"
        Me.picLogoM.Size = New System.Drawing.Size(204, 85)
        Me.picLogoM.TabIndex = 148
        Me.picLogoM.TabStop = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AltasToolStripMenuItem, Me.ReportesToolStripMenuItem, Me.MantenimientoToolStripMenuItem, Me.ACercaDeToolStripMenuItem, Me.OpcionesToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(640, 27)
        Me.MenuStrip1.TabIndex = 149
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'AltasToolStripMenuItem
        '
        Me.AltasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AltClientesToolStripMenuItem, Me.AltCiudadesToolStripMenuItem, Me.AltConceptosToolStripMenuItem, Me.AltIvasToolStripMenuItem, Me.ToolStripMenuItem1, Me.AltFacturarToolStripMenuItem})
        Me.AltasToolStripMenuItem.Image = CType(resources.GetObject("AltasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltasToolStripMenuItem.Name = "AltasToolStripMenuItem"
        Me.AltasToolStripMenuItem.Size = New System.Drawing.Size(67, 23)
        Me.AltasToolStripMenuItem.Text = "&Altas"
        '
        'AltClientesToolStripMenuItem
        '
        Me.AltClientesToolStripMenuItem.Image = CType(resources.GetObject("AltClientesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltClientesToolStripMenuItem.Name = "AltClientesToolStripMenuItem"
        Me.AltClientesToolStripMenuItem.Size = New System.Drawing.Size(152, 24)
        Me.AltClientesToolStripMenuItem.Text = "&Clientes"
        '
        'AltCiudadesToolStripMenuItem
        '
        Me.AltCiudadesToolStripMenuItem.Image = CType(resources.GetObject("AltCiudadesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltCiudadesToolStripMenuItem.Name = "AltCiudadesToolStripMenuItem"
        Me.AltCiudadesToolStripMenuItem.Size = New System.Drawing.Size(152, 24)
        Me.AltCiudadesToolStripMenuItem.Text = "Ci&udades"
        '
        'AltConceptosToolStripMenuItem
        '
        Me.AltConceptosToolStripMenuItem.Image = CType(resources.GetObject("AltConceptosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltConceptosToolStripMenuItem.Name = "AltConceptosToolStripMenuItem"
        Me.AltConceptosToolStripMenuItem.Size = New System.Drawing.Size(152, 24)
        Me.AltConceptosToolStripMenuItem.Text = "C&onceptos"
        '
        'AltIvasToolStripMenuItem
        '
        Me.AltIvasToolStripMenuItem.Image = CType(resources.GetObject("AltIvasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltIvasToolStripMenuItem.Name = "AltIvasToolStripMenuItem"
        Me.AltIvasToolStripMenuItem.Size = New System.Drawing.Size(152, 24)
        Me.AltIvasToolStripMenuItem.Text = "&Ivas"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(149, 6)
        '
        'AltFacturarToolStripMenuItem
        '
        Me.AltFacturarToolStripMenuItem.Image = CType(resources.GetObject("AltFacturarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltFacturarToolStripMenuItem.Name = "AltFacturarToolStripMenuItem"
        Me.AltFacturarToolStripMenuItem.Size = New System.Drawing.Size(152, 24)
        Me.AltFacturarToolStripMenuItem.Text = "&Facturar"
        '
        'ReportesToolStripMenuItem
        '
        Me.ReportesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RepCatálogosToolStripMenuItem, Me.RepFacturasToolStripMenuItem1})
        Me.ReportesToolStripMenuItem.Image = CType(resources.GetObject("ReportesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ReportesToolStripMenuItem.Name = "ReportesToolStripMenuItem"
        Me.ReportesToolStripMenuItem.Size = New System.Drawing.Size(91, 23)
        Me.ReportesToolStripMenuItem.Text = "&Reportes"
        '
        'RepCatálogosToolStripMenuItem
        '
        Me.RepCatálogosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RepClientesToolStripMenuItem1, Me.RepCiudadesToolStripMenuItem1, Me.RepConceptosToolStripMenuItem1, Me.RepIvasToolStripMenuItem1})
        Me.RepCatálogosToolStripMenuItem.Image = CType(resources.GetObject("RepCatálogosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RepCatálogosToolStripMenuItem.Name = "RepCatálogosToolStripMenuItem"
        Me.RepCatálogosToolStripMenuItem.Size = New System.Drawing.Size(139, 24)
        Me.RepCatálogosToolStripMenuItem.Text = "&Catálogos"
        '
        'RepClientesToolStripMenuItem1
        '
        Me.RepClientesToolStripMenuItem1.Image = CType(resources.GetObject("RepClientesToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.RepClientesToolStripMenuItem1.Name = "RepClientesToolStripMenuItem1"
        Me.RepClientesToolStripMenuItem1.Size = New System.Drawing.Size(143, 24)
        Me.RepClientesToolStripMenuItem1.Text = "&Clientes"
        '
        'RepCiudadesToolStripMenuItem1
        '
        Me.RepCiudadesToolStripMenuItem1.Image = CType(resources.GetObject("RepCiudadesToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.RepCiudadesToolStripMenuItem1.Name = "RepCiudadesToolStripMenuItem1"
        Me.RepCiudadesToolStripMenuItem1.Size = New System.Drawing.Size(143, 24)
        Me.RepCiudadesToolStripMenuItem1.Text = "&Ciudades"
        '
        'RepConceptosToolStripMenuItem1
        '
        Me.RepConceptosToolStripMenuItem1.Image = CType(resources.GetObject("RepConceptosToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.RepConceptosToolStripMenuItem1.Name = "RepConceptosToolStripMenuItem1"
        Me.RepConceptosToolStripMenuItem1.Size = New System.Drawing.Size(143, 24)
        Me.RepConceptosToolStripMenuItem1.Text = "C&onceptos"
        '
        'RepIvasToolStripMenuItem1
        '
        Me.RepIvasToolStripMenuItem1.Image = CType(resources.GetObject("RepIvasToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.RepIvasToolStripMenuItem1.Name = "RepIvasToolStripMenuItem1"
        Me.RepIvasToolStripMenuItem1.Size = New System.Drawing.Size(143, 24)
        Me.RepIvasToolStripMenuItem1.Text = "&Ivas"
        '
        'RepFacturasToolStripMenuItem1
        '
        Me.RepFacturasToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RepReimprimirToolStripMenuItem, Me.RepDetalleToolStripMenuItem, Me.RepResumenToolStripMenuItem, Me.RepAnualToolStripMenuItem, Me.RepDetalleImpuestosToolStripMenuItem, Me.RepResumenPorUuidToolStripMenuItem, Me.RepReimprimeRepsToolStripMenuItem, Me.ToolStripMenuItem13})
        Me.RepFacturasToolStripMenuItem1.Image = CType(resources.GetObject("RepFacturasToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.RepFacturasToolStripMenuItem1.Name = "RepFacturasToolStripMenuItem1"
        Me.RepFacturasToolStripMenuItem1.Size = New System.Drawing.Size(139, 24)
        Me.RepFacturasToolStripMenuItem1.Text = "&Facturas"
        '
        'RepReimprimirToolStripMenuItem
        '
        Me.RepReimprimirToolStripMenuItem.Image = CType(resources.GetObject("RepReimprimirToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RepReimprimirToolStripMenuItem.Name = "RepReimprimirToolStripMenuItem"
        Me.RepReimprimirToolStripMenuItem.Size = New System.Drawing.Size(197, 24)
        Me.RepReimprimirToolStripMenuItem.Text = "&Reimprimir"
        '
        'RepDetalleToolStripMenuItem
        '
        Me.RepDetalleToolStripMenuItem.Image = CType(resources.GetObject("RepDetalleToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RepDetalleToolStripMenuItem.Name = "RepDetalleToolStripMenuItem"
        Me.RepDetalleToolStripMenuItem.Size = New System.Drawing.Size(197, 24)
        Me.RepDetalleToolStripMenuItem.Text = "&Detalle"
        '
        'RepResumenToolStripMenuItem
        '
        Me.RepResumenToolStripMenuItem.Image = CType(resources.GetObject("RepResumenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RepResumenToolStripMenuItem.Name = "RepResumenToolStripMenuItem"
        Me.RepResumenToolStripMenuItem.Size = New System.Drawing.Size(197, 24)
        Me.RepResumenToolStripMenuItem.Text = "&Resumen"
        '
        'RepAnualToolStripMenuItem
        '
        Me.RepAnualToolStripMenuItem.Image = CType(resources.GetObject("RepAnualToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RepAnualToolStripMenuItem.Name = "RepAnualToolStripMenuItem"
        Me.RepAnualToolStripMenuItem.Size = New System.Drawing.Size(197, 24)
        Me.RepAnualToolStripMenuItem.Text = "&Anual"
        '
        'RepDetalleImpuestosToolStripMenuItem
        '
        Me.RepDetalleImpuestosToolStripMenuItem.Image = CType(resources.GetObject("RepDetalleImpuestosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RepDetalleImpuestosToolStripMenuItem.Name = "RepDetalleImpuestosToolStripMenuItem"
        Me.RepDetalleImpuestosToolStripMenuItem.Size = New System.Drawing.Size(197, 24)
        Me.RepDetalleImpuestosToolStripMenuItem.Text = "Detalle &impuestos"
        '
        'RepResumenPorUuidToolStripMenuItem
        '
        Me.RepResumenPorUuidToolStripMenuItem.Image = CType(resources.GetObject("RepResumenPorUuidToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RepResumenPorUuidToolStripMenuItem.Name = "RepResumenPorUuidToolStripMenuItem"
        Me.RepResumenPorUuidToolStripMenuItem.Size = New System.Drawing.Size(197, 24)
        Me.RepResumenPorUuidToolStripMenuItem.Text = "Resumen por &UUID"
        '
        'RepReimprimeRepsToolStripMenuItem
        '
        Me.RepReimprimeRepsToolStripMenuItem.Image = CType(resources.GetObject("RepReimprimeRepsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RepReimprimeRepsToolStripMenuItem.Name = "RepReimprimeRepsToolStripMenuItem"
        Me.RepReimprimeRepsToolStripMenuItem.Size = New System.Drawing.Size(197, 24)
        Me.RepReimprimeRepsToolStripMenuItem.Text = "R&eimprime reps"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(194, 6)
        '
        'MantenimientoToolStripMenuItem
        '
        Me.MantenimientoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ManParámetrosToolStripMenuItem, Me.ManCierreAnualToolStripMenuItem, Me.ManPeriodoToolStripMenuItem, Me.ManCancelarFacturasToolStripMenuItem, Me.ToolStripMenuItem14, Me.ManConsultarSeguridadToolStripMenuItem, Me.ManBorrarSeguridadToolStripMenuItem, Me.ToolStripMenuItem15, Me.ManFacturacionElectronicaToolStripMenuItem, Me.ManCorreoelectrónicoToolStripMenuItem, Me.ToolStripMenuItem16, Me.ManExportarPólizaDeFacturaciónToolStripMenuItem, Me.ToolStripSeparator1})
        Me.MantenimientoToolStripMenuItem.Image = CType(resources.GetObject("MantenimientoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MantenimientoToolStripMenuItem.Name = "MantenimientoToolStripMenuItem"
        Me.MantenimientoToolStripMenuItem.Size = New System.Drawing.Size(131, 23)
        Me.MantenimientoToolStripMenuItem.Text = "&Mantenimiento"
        '
        'ManParámetrosToolStripMenuItem
        '
        Me.ManParámetrosToolStripMenuItem.Image = CType(resources.GetObject("ManParámetrosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManParámetrosToolStripMenuItem.Name = "ManParámetrosToolStripMenuItem"
        Me.ManParámetrosToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.ManParámetrosToolStripMenuItem.Text = "&Parámetros"
        '
        'ManCierreAnualToolStripMenuItem
        '
        Me.ManCierreAnualToolStripMenuItem.Image = CType(resources.GetObject("ManCierreAnualToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManCierreAnualToolStripMenuItem.Name = "ManCierreAnualToolStripMenuItem"
        Me.ManCierreAnualToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.ManCierreAnualToolStripMenuItem.Text = "&Cierre anual"
        '
        'ManPeriodoToolStripMenuItem
        '
        Me.ManPeriodoToolStripMenuItem.Image = CType(resources.GetObject("ManPeriodoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManPeriodoToolStripMenuItem.Name = "ManPeriodoToolStripMenuItem"
        Me.ManPeriodoToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.ManPeriodoToolStripMenuItem.Text = "Péríodo"
        '
        'ManCancelarFacturasToolStripMenuItem
        '
        Me.ManCancelarFacturasToolStripMenuItem.Image = CType(resources.GetObject("ManCancelarFacturasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManCancelarFacturasToolStripMenuItem.Name = "ManCancelarFacturasToolStripMenuItem"
        Me.ManCancelarFacturasToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.ManCancelarFacturasToolStripMenuItem.Text = "C&ancelar facturas"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(255, 6)
        '
        'ManConsultarSeguridadToolStripMenuItem
        '
        Me.ManConsultarSeguridadToolStripMenuItem.Image = CType(resources.GetObject("ManConsultarSeguridadToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManConsultarSeguridadToolStripMenuItem.Name = "ManConsultarSeguridadToolStripMenuItem"
        Me.ManConsultarSeguridadToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.ManConsultarSeguridadToolStripMenuItem.Text = "&Consultar Seguridad"
        '
        'ManBorrarSeguridadToolStripMenuItem
        '
        Me.ManBorrarSeguridadToolStripMenuItem.Image = CType(resources.GetObject("ManBorrarSeguridadToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManBorrarSeguridadToolStripMenuItem.Name = "ManBorrarSeguridadToolStripMenuItem"
        Me.ManBorrarSeguridadToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.ManBorrarSeguridadToolStripMenuItem.Text = "Borrar &Seguridad"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(255, 6)
        '
        'ManFacturacionElectronicaToolStripMenuItem
        '
        Me.ManFacturacionElectronicaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ManDatosGeneralesPToolStripMenuItem, Me.AManAltaDeFoliosToolStripMenuItem, Me.ManInformeMensualDeComprobantesEmitidosToolStripMenuItem, Me.ManValidarComprobanteFiscalDigitalSATToolStripMenuItem, Me.ManSolicitarFoliosYEnviarIMCEAlSATToolStripMenuItem})
        Me.ManFacturacionElectronicaToolStripMenuItem.Image = CType(resources.GetObject("ManFacturacionElectronicaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManFacturacionElectronicaToolStripMenuItem.Name = "ManFacturacionElectronicaToolStripMenuItem"
        Me.ManFacturacionElectronicaToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.ManFacturacionElectronicaToolStripMenuItem.Text = "&Facturación electrónica"
        '
        'ManDatosGeneralesPToolStripMenuItem
        '
        Me.ManDatosGeneralesPToolStripMenuItem.Image = CType(resources.GetObject("ManDatosGeneralesPToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManDatosGeneralesPToolStripMenuItem.Name = "ManDatosGeneralesPToolStripMenuItem"
        Me.ManDatosGeneralesPToolStripMenuItem.Size = New System.Drawing.Size(348, 24)
        Me.ManDatosGeneralesPToolStripMenuItem.Text = "&Datos generales"
        '
        'AManAltaDeFoliosToolStripMenuItem
        '
        Me.AManAltaDeFoliosToolStripMenuItem.Image = CType(resources.GetObject("AManAltaDeFoliosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AManAltaDeFoliosToolStripMenuItem.Name = "AManAltaDeFoliosToolStripMenuItem"
        Me.AManAltaDeFoliosToolStripMenuItem.Size = New System.Drawing.Size(348, 24)
        Me.AManAltaDeFoliosToolStripMenuItem.Text = "&Alta de folios"
        '
        'ManInformeMensualDeComprobantesEmitidosToolStripMenuItem
        '
        Me.ManInformeMensualDeComprobantesEmitidosToolStripMenuItem.Image = CType(resources.GetObject("ManInformeMensualDeComprobantesEmitidosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManInformeMensualDeComprobantesEmitidosToolStripMenuItem.Name = "ManInformeMensualDeComprobantesEmitidosToolStripMenuItem"
        Me.ManInformeMensualDeComprobantesEmitidosToolStripMenuItem.Size = New System.Drawing.Size(348, 24)
        Me.ManInformeMensualDeComprobantesEmitidosToolStripMenuItem.Text = "&Informe mensual de comprobantes emitidos"
        '
        'ManValidarComprobanteFiscalDigitalSATToolStripMenuItem
        '
        Me.ManValidarComprobanteFiscalDigitalSATToolStripMenuItem.Image = CType(resources.GetObject("ManValidarComprobanteFiscalDigitalSATToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManValidarComprobanteFiscalDigitalSATToolStripMenuItem.Name = "ManValidarComprobanteFiscalDigitalSATToolStripMenuItem"
        Me.ManValidarComprobanteFiscalDigitalSATToolStripMenuItem.Size = New System.Drawing.Size(348, 24)
        Me.ManValidarComprobanteFiscalDigitalSATToolStripMenuItem.Text = "&Validar comprobante fiscal digital - SAT"
        '
        'ManSolicitarFoliosYEnviarIMCEAlSATToolStripMenuItem
        '
        Me.ManSolicitarFoliosYEnviarIMCEAlSATToolStripMenuItem.Image = CType(resources.GetObject("ManSolicitarFoliosYEnviarIMCEAlSATToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManSolicitarFoliosYEnviarIMCEAlSATToolStripMenuItem.Name = "ManSolicitarFoliosYEnviarIMCEAlSATToolStripMenuItem"
        Me.ManSolicitarFoliosYEnviarIMCEAlSATToolStripMenuItem.Size = New System.Drawing.Size(348, 24)
        Me.ManSolicitarFoliosYEnviarIMCEAlSATToolStripMenuItem.Text = "&Solicitar folios y enviar IMCE al SAT"
        '
        'ManCorreoelectrónicoToolStripMenuItem
        '
        Me.ManCorreoelectrónicoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem, Me.ManReenviarDocumentosAClientesToolStripMenuItem, Me.ManConsultarCorreosEnviadosToolStripMenuItem})
        Me.ManCorreoelectrónicoToolStripMenuItem.Image = CType(resources.GetObject("ManCorreoelectrónicoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManCorreoelectrónicoToolStripMenuItem.Name = "ManCorreoelectrónicoToolStripMenuItem"
        Me.ManCorreoelectrónicoToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.ManCorreoelectrónicoToolStripMenuItem.Text = "Correo &electrónico"
        '
        'ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem
        '
        Me.ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem.Image = CType(resources.GetObject("ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem.Name = "ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem"
        Me.ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem.Size = New System.Drawing.Size(314, 24)
        Me.ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem.Text = "&Alta de servidr smtp, emisor y mensaje"
        '
        'ManReenviarDocumentosAClientesToolStripMenuItem
        '
        Me.ManReenviarDocumentosAClientesToolStripMenuItem.Image = CType(resources.GetObject("ManReenviarDocumentosAClientesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManReenviarDocumentosAClientesToolStripMenuItem.Name = "ManReenviarDocumentosAClientesToolStripMenuItem"
        Me.ManReenviarDocumentosAClientesToolStripMenuItem.Size = New System.Drawing.Size(314, 24)
        Me.ManReenviarDocumentosAClientesToolStripMenuItem.Text = "&Reenviar documentos a clientes"
        '
        'ManConsultarCorreosEnviadosToolStripMenuItem
        '
        Me.ManConsultarCorreosEnviadosToolStripMenuItem.Image = CType(resources.GetObject("ManConsultarCorreosEnviadosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManConsultarCorreosEnviadosToolStripMenuItem.Name = "ManConsultarCorreosEnviadosToolStripMenuItem"
        Me.ManConsultarCorreosEnviadosToolStripMenuItem.Size = New System.Drawing.Size(314, 24)
        Me.ManConsultarCorreosEnviadosToolStripMenuItem.Text = "&Consultar correos enviados"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(255, 6)
        '
        'ManExportarPólizaDeFacturaciónToolStripMenuItem
        '
        Me.ManExportarPólizaDeFacturaciónToolStripMenuItem.Image = CType(resources.GetObject("ManExportarPólizaDeFacturaciónToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManExportarPólizaDeFacturaciónToolStripMenuItem.Name = "ManExportarPólizaDeFacturaciónToolStripMenuItem"
        Me.ManExportarPólizaDeFacturaciónToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.ManExportarPólizaDeFacturaciónToolStripMenuItem.Text = "&Exportar póliza de facturación"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(255, 6)
        '
        'ACercaDeToolStripMenuItem
        '
        Me.ACercaDeToolStripMenuItem.Image = CType(resources.GetObject("ACercaDeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ACercaDeToolStripMenuItem.Name = "ACercaDeToolStripMenuItem"
        Me.ACercaDeToolStripMenuItem.Size = New System.Drawing.Size(158, 23)
        Me.ACercaDeToolStripMenuItem.Text = "A&cerca De               "
        '
        'OpcionesToolStripMenuItem
        '
        Me.OpcionesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PeríodoToolStripMenuItem1, Me.CalculadoraToolStripMenuItem, Me.ManualToolStripMenuItem})
        Me.OpcionesToolStripMenuItem.Image = CType(resources.GetObject("OpcionesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpcionesToolStripMenuItem.Name = "OpcionesToolStripMenuItem"
        Me.OpcionesToolStripMenuItem.Size = New System.Drawing.Size(125, 23)
        Me.OpcionesToolStripMenuItem.Text = "Acceso &directo"
        '
        'PeríodoToolStripMenuItem1
        '
        Me.PeríodoToolStripMenuItem1.Image = CType(resources.GetObject("PeríodoToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.PeríodoToolStripMenuItem1.Name = "PeríodoToolStripMenuItem1"
        Me.PeríodoToolStripMenuItem1.Size = New System.Drawing.Size(149, 24)
        Me.PeríodoToolStripMenuItem1.Text = "&Período"
        '
        'CalculadoraToolStripMenuItem
        '
        Me.CalculadoraToolStripMenuItem.Image = CType(resources.GetObject("CalculadoraToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CalculadoraToolStripMenuItem.Name = "CalculadoraToolStripMenuItem"
        Me.CalculadoraToolStripMenuItem.Size = New System.Drawing.Size(149, 24)
        Me.CalculadoraToolStripMenuItem.Text = "&Calculadora"
        '
        'ManualToolStripMenuItem
        '
        Me.ManualToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ManualDeoperaciónToolStripMenuItem, Me.ManualDeactualizacionesToolStripMenuItem})
        Me.ManualToolStripMenuItem.Image = CType(resources.GetObject("ManualToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManualToolStripMenuItem.Name = "ManualToolStripMenuItem"
        Me.ManualToolStripMenuItem.Size = New System.Drawing.Size(149, 24)
        Me.ManualToolStripMenuItem.Text = "&Manuales"
        '
        'ManualDeoperaciónToolStripMenuItem
        '
        Me.ManualDeoperaciónToolStripMenuItem.Image = CType(resources.GetObject("ManualDeoperaciónToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManualDeoperaciónToolStripMenuItem.Name = "ManualDeoperaciónToolStripMenuItem"
        Me.ManualDeoperaciónToolStripMenuItem.Size = New System.Drawing.Size(237, 24)
        Me.ManualDeoperaciónToolStripMenuItem.Text = "Manual del &usuario"
        '
        'ManualDeactualizacionesToolStripMenuItem
        '
        Me.ManualDeactualizacionesToolStripMenuItem.Image = CType(resources.GetObject("ManualDeactualizacionesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManualDeactualizacionesToolStripMenuItem.Name = "ManualDeactualizacionesToolStripMenuItem"
        Me.ManualDeactualizacionesToolStripMenuItem.Size = New System.Drawing.Size(237, 24)
        Me.ManualDeactualizacionesToolStripMenuItem.Text = "Manual de &actualizaciones"
        '
        'FrmRfc_MenuPrincipal
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(640, 596)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.picLogoM)
        Me.Controls.Add(Me.lblNomMes)
        Me.Controls.Add(Me.lblVer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LblPdv)
        Me.Controls.Add(Me.LblSer)
        Me.Controls.Add(Me.LblSuc)
        Me.Controls.Add(Me.LblCedis)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.cmbMetPag)
        Me.Controls.Add(Me.cmbForPag)
        Me.Controls.Add(Me.cmbRegFis)
        Me.Controls.Add(Me.picNet)
        Me.Controls.Add(Me.PicCfd)
        Me.Controls.Add(Me.PicFacEle)
        Me.Controls.Add(Me.sbaPrincipal)
        Me.Controls.Add(Me.PicLogoF)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.PicSierra)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "FrmRfc_MenuPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Menú Principal"
        CType(Me.PicSierra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpNumeroEmpresa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpNombreEmpresa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpNumeroUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpNombreUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Conexion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpServidorAutorizado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpLicenciaPc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicFacEle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicCfd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogoF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLogoM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
