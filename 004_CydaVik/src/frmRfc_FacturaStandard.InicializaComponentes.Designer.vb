Partial Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_FacturaStandard))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dtpFecEmisor = New System.Windows.Forms.DateTimePicker
        Me.cmbTipFac = New System.Windows.Forms.ComboBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtEma = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.lblEve = New System.Windows.Forms.Label
        Me.txtEmaCC = New System.Windows.Forms.TextBox
        Me.txtEve = New System.Windows.Forms.TextBox
        Me.cmnuEve = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarEventosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.chkRfc = New System.Windows.Forms.CheckBox
        Me.lblAut = New System.Windows.Forms.Label
        Me.txtCli = New System.Windows.Forms.TextBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsConCli = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsAltaCli = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsModPer = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsPar = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsValInf = New System.Windows.Forms.ToolStripMenuItem
        Me.Label22 = New System.Windows.Forms.Label
        Me.lblCiudad = New System.Windows.Forms.Label
        Me.lblColonia = New System.Windows.Forms.Label
        Me.lblDireccion = New System.Windows.Forms.Label
        Me.lblNombre = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtClaveRfc = New System.Windows.Forms.TextBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Clase_TextBoxString1 = New ControlTextBoxString.clase_TextBoxString
        Me.Clase_TextBoxString2 = New ControlTextBoxString.clase_TextBoxString
        Me.Clase_TextBoxString3 = New ControlTextBoxString.clase_TextBoxString
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkProp = New System.Windows.Forms.CheckBox
        Me.cmbSistema = New System.Windows.Forms.ComboBox
        Me.cmbFecha = New System.Windows.Forms.GroupBox
        Me.chkIva = New System.Windows.Forms.CheckBox
        Me.chkFacturas = New System.Windows.Forms.CheckBox
        Me.chkNomTim = New System.Windows.Forms.CheckBox
        Me.chkXml = New System.Windows.Forms.CheckBox
        Me.chkPdf = New System.Windows.Forms.CheckBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.lblFeSer = New System.Windows.Forms.Label
        Me.chkDlls = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblTca = New System.Windows.Forms.Label
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker
        Me.lblImpFactura = New System.Windows.Forms.Label
        Me.txtTca = New System.Windows.Forms.TextBox
        Me.lblConsumoAnual = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblReferencia = New System.Windows.Forms.Label
        Me.lblFactura = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblMes = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtDescripcionConcepto = New System.Windows.Forms.TextBox
        Me.lblUnidad = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.btnModificar = New System.Windows.Forms.Button
        Me.lblExtension = New System.Windows.Forms.Label
        Me.btnBorrar = New System.Windows.Forms.Button
        Me.txtCantidad = New System.Windows.Forms.TextBox
        Me.txtClaveConcepto = New System.Windows.Forms.TextBox
        Me.cmnConcepto = New System.Windows.Forms.ContextMenu
        Me.mcConsultaConcepto = New System.Windows.Forms.MenuItem
        Me.mcAltaConcepto = New System.Windows.Forms.MenuItem
        Me.btnProp = New System.Windows.Forms.Button
        Me.txtUnitario = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtMensaje = New System.Windows.Forms.TextBox
        Me.grdCardex = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.ClaveConcepto = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.DescripcionConcepto = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Cantidad = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Unidad = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Unitario = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Extension = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.lblTotalTit = New System.Windows.Forms.Label
        Me.LblIvaTit = New System.Windows.Forms.Label
        Me.SubTotal = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblIva = New System.Windows.Forms.Label
        Me.lblSubtotal = New System.Windows.Forms.Label
        Me.lblMon = New System.Windows.Forms.Label
        Me.lblPorcIva = New System.Windows.Forms.Label
        Me.fraPropFol = New System.Windows.Forms.GroupBox
        Me.dtpFecOpe = New System.Windows.Forms.DateTimePicker
        Me.lblFecOpe = New System.Windows.Forms.Label
        Me.ctxtFolio = New ControlTextBoxString.clase_TextBoxString
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtPropina = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblReg = New System.Windows.Forms.Label
        Me.fraFe = New System.Windows.Forms.GroupBox
        Me.lblCad = New System.Windows.Forms.Label
        Me.lblCer = New System.Windows.Forms.Label
        Me.lblAnoApr = New System.Windows.Forms.Label
        Me.lblNumApr = New System.Windows.Forms.Label
        Me.lblFolFin = New System.Windows.Forms.Label
        Me.lblFolIni = New System.Windows.Forms.Label
        Me.PicFacEle = New System.Windows.Forms.PictureBox
        Me.lblCopia = New System.Windows.Forms.Label
        Me.lblMail = New System.Windows.Forms.Label
        Me.txtMsg = New System.Windows.Forms.TextBox
        Me.PBar1 = New System.Windows.Forms.ProgressBar
        Me.cmbSoc = New System.Windows.Forms.ComboBox
        Me.cmbDiv = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.lblUsuPac = New System.Windows.Forms.Label
        Me.lblDemo = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.txtCtaPag = New System.Windows.Forms.TextBox
        Me.txtRegFis = New ControlTextBoxString.clase_TextBoxString
        Me.txtForPag = New ControlTextBoxString.clase_TextBoxString
        Me.txtMetPag = New ControlTextBoxString.clase_TextBoxString
        Me.cmbForPag = New System.Windows.Forms.ComboBox
        Me.btnCmbForPag = New System.Windows.Forms.Button
        Me.btnCmbMetPag = New System.Windows.Forms.Button
        Me.txtFacCxc = New System.Windows.Forms.TextBox
        Me.cmnuConFac = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.lblFac = New System.Windows.Forms.Label
        Me.lblSer = New System.Windows.Forms.Label
        Me.lblRetIvaTit = New System.Windows.Forms.Label
        Me.lblRetIsrTit = New System.Windows.Forms.Label
        Me.lblRetIsr = New System.Windows.Forms.Label
        Me.lblRetIva = New System.Windows.Forms.Label
        Me.cmbMetPag = New System.Windows.Forms.ComboBox
        Me.cmbRegFis = New System.Windows.Forms.ComboBox
        Me.cmbUsoCfdi = New System.Windows.Forms.ComboBox
        Me.cmbTipRel = New System.Windows.Forms.ComboBox
        Me.txtDsc = New System.Windows.Forms.TextBox
        Me.lblDsc = New System.Windows.Forms.Label
        Me.lblIeps = New System.Windows.Forms.Label
        Me.lblTitIeps = New System.Windows.Forms.Label
        Me.cmbTimeZone = New System.Windows.Forms.ComboBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.lblLoc = New System.Windows.Forms.Label
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PicCfd = New System.Windows.Forms.PictureBox
        Me.fraAddenda = New System.Windows.Forms.GroupBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.lstResult = New System.Windows.Forms.ListBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.picFactura = New System.Windows.Forms.PictureBox
        Me.picNotaCred = New System.Windows.Forms.PictureBox
        Me.picNotaCredito = New System.Windows.Forms.PictureBox
        Me.picFacturar = New System.Windows.Forms.PictureBox
        Me.lblImporteTexto = New System.Windows.Forms.Label
        Me.fraIsrIva = New System.Windows.Forms.GroupBox
        Me.fraFactura = New System.Windows.Forms.GroupBox
        Me.lblMono = New System.Windows.Forms.Label
        Me.chkNoTim = New System.Windows.Forms.CheckBox
        Me.btnIne = New System.Windows.Forms.Button
        Me.cmbLoc = New System.Windows.Forms.ComboBox
        Me.lblCred = New System.Windows.Forms.Label
        Me.LblEmp = New System.Windows.Forms.Label
        Me.LblEmp2 = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.GuardarToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ConsultarPdfStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.NotaToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ReciboToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.MasOpcionesToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.ClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConsultarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AltaDeClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConceptosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConsultarConceptosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AltaDeConceptosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TextoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AgregarTextoAFacturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QuitarTextDeFacturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ValidarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ValidarRfcEInformaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ValidarcorreoElectrónicoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ValidarComprobanteFiscalDigitalPorInternetEnSATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PortalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AyudaComoVerificarRfcEnSATToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.VerificarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VerificarConexiónAinternetToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.VerificarXMLToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AuditoriaDeFacturaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RegistrarDllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.GroupBox1.SuspendLayout()
        Me.cmnuEve.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.cmbFecha.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.grdCardex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.fraPropFol.SuspendLayout()
        Me.fraFe.SuspendLayout()
        CType(Me.PicFacEle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuConFac.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicCfd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraAddenda.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.picFactura, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNotaCred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNotaCredito, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFacturar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraIsrIva.SuspendLayout()
        Me.fraFactura.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtpFecEmisor)
        Me.GroupBox1.Controls.Add(Me.cmbTipFac)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.txtEma)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.lblEve)
        Me.GroupBox1.Controls.Add(Me.txtEmaCC)
        Me.GroupBox1.Controls.Add(Me.txtEve)
        Me.GroupBox1.Controls.Add(Me.chkRfc)
        Me.GroupBox1.Controls.Add(Me.lblAut)
        Me.GroupBox1.Controls.Add(Me.txtCli)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.lblCiudad)
        Me.GroupBox1.Controls.Add(Me.lblColonia)
        Me.GroupBox1.Controls.Add(Me.lblDireccion)
        Me.GroupBox1.Controls.Add(Me.lblNombre)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtClaveRfc)
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(424, 168)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'dtpFecEmisor
        '
        Me.dtpFecEmisor.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecEmisor.Location = New System.Drawing.Point(266, 144)
        Me.dtpFecEmisor.Name = "dtpFecEmisor"
        Me.dtpFecEmisor.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecEmisor.TabIndex = 171
        Me.ToolTip1.SetToolTip(Me.dtpFecEmisor, "Fecha de facturación")
        Me.dtpFecEmisor.Visible = False
        '
        'cmbTipFac
        '
        Me.cmbTipFac.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbTipFac.Items.AddRange(New Object() {"FACTURACION CON VOUCHER", "FACTURACION DE CONTADO", "VENTAS CON VOUCHER", "VENTAS DE CONTADO"})
        Me.cmbTipFac.Location = New System.Drawing.Point(72, 143)
        Me.cmbTipFac.Name = "cmbTipFac"
        Me.cmbTipFac.Size = New System.Drawing.Size(194, 21)
        Me.cmbTipFac.TabIndex = 170
        Me.ToolTip1.SetToolTip(Me.cmbTipFac, "Tipo de Facturación")
        Me.cmbTipFac.Visible = False
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(8, 127)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(56, 16)
        Me.Label33.TabIndex = 169
        Me.Label33.Text = "Correo"
        Me.ToolTip1.SetToolTip(Me.Label33, "Copia correo electrónico")
        '
        'txtEma
        '
        Me.txtEma.Location = New System.Drawing.Point(72, 124)
        Me.txtEma.MaxLength = 200
        Me.txtEma.Name = "txtEma"
        Me.txtEma.Size = New System.Drawing.Size(344, 20)
        Me.txtEma.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtEma, "Correo")
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(8, 145)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(56, 16)
        Me.Label30.TabIndex = 167
        Me.Label30.Text = "Copia"
        Me.ToolTip1.SetToolTip(Me.Label30, "Copia correo electrónico")
        '
        'lblEve
        '
        Me.lblEve.ForeColor = System.Drawing.Color.Red
        Me.lblEve.Location = New System.Drawing.Point(308, 104)
        Me.lblEve.Name = "lblEve"
        Me.lblEve.Size = New System.Drawing.Size(47, 16)
        Me.lblEve.TabIndex = 175
        Me.lblEve.Text = "Evento"
        Me.ToolTip1.SetToolTip(Me.lblEve, "Domicilio del cliente")
        Me.lblEve.Visible = False
        '
        'txtEmaCC
        '
        Me.txtEmaCC.Location = New System.Drawing.Point(72, 144)
        Me.txtEmaCC.MaxLength = 200
        Me.txtEmaCC.Name = "txtEmaCC"
        Me.txtEmaCC.Size = New System.Drawing.Size(344, 20)
        Me.txtEmaCC.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtEmaCC, "Correo copia")
        '
        'txtEve
        '
        Me.txtEve.ContextMenuStrip = Me.cmnuEve
        Me.txtEve.Location = New System.Drawing.Point(356, 101)
        Me.txtEve.MaxLength = 8
        Me.txtEve.Name = "txtEve"
        Me.txtEve.Size = New System.Drawing.Size(56, 20)
        Me.txtEve.TabIndex = 174
        Me.ToolTip1.SetToolTip(Me.txtEve, "Clave de evento. Clic derecho para consultar.")
        Me.txtEve.Visible = False
        '
        'cmnuEve
        '
        Me.cmnuEve.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarEventosToolStripMenuItem})
        Me.cmnuEve.Name = "cmnuEve"
        Me.cmnuEve.Size = New System.Drawing.Size(170, 26)
        '
        'ConsultarEventosToolStripMenuItem
        '
        Me.ConsultarEventosToolStripMenuItem.Name = "ConsultarEventosToolStripMenuItem"
        Me.ConsultarEventosToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.ConsultarEventosToolStripMenuItem.Text = "&Consultar Eventos"
        '
        'chkRfc
        '
        Me.chkRfc.AutoSize = True
        Me.chkRfc.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.chkRfc.Location = New System.Drawing.Point(235, 17)
        Me.chkRfc.Name = "chkRfc"
        Me.chkRfc.Size = New System.Drawing.Size(15, 14)
        Me.chkRfc.TabIndex = 146
        Me.ToolTip1.SetToolTip(Me.chkRfc, "No validar Rfc para este cliente")
        Me.chkRfc.UseVisualStyleBackColor = True
        '
        'lblAut
        '
        Me.lblAut.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAut.ForeColor = System.Drawing.Color.Red
        Me.lblAut.Location = New System.Drawing.Point(120, 15)
        Me.lblAut.Name = "lblAut"
        Me.lblAut.Size = New System.Drawing.Size(109, 16)
        Me.lblAut.TabIndex = 143
        Me.lblAut.Text = "NO AUTORIZADO"
        Me.lblAut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblAut, "No autorizado a facturar")
        Me.lblAut.Visible = False
        '
        'txtCli
        '
        Me.txtCli.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtCli.Location = New System.Drawing.Point(72, 14)
        Me.txtCli.MaxLength = 5
        Me.txtCli.Name = "txtCli"
        Me.txtCli.Size = New System.Drawing.Size(46, 20)
        Me.txtCli.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCli, "Clic derecho para consultar clientes")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsConCli, Me.cmsAltaCli, Me.cmsModPer, Me.cmsPar, Me.ToolStripMenuItem1, Me.cmsValInf})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(178, 120)
        '
        'cmsConCli
        '
        Me.cmsConCli.Name = "cmsConCli"
        Me.cmsConCli.Size = New System.Drawing.Size(177, 22)
        Me.cmsConCli.Text = "&Consultar Clientes"
        '
        'cmsAltaCli
        '
        Me.cmsAltaCli.Name = "cmsAltaCli"
        Me.cmsAltaCli.Size = New System.Drawing.Size(177, 22)
        Me.cmsAltaCli.Text = "&Alta de Clientes"
        '
        'cmsModPer
        '
        Me.cmsModPer.Name = "cmsModPer"
        Me.cmsModPer.Size = New System.Drawing.Size(177, 22)
        Me.cmsModPer.Text = "&Modificar Período"
        '
        'cmsPar
        '
        Me.cmsPar.Name = "cmsPar"
        Me.cmsPar.Size = New System.Drawing.Size(177, 22)
        Me.cmsPar.Text = "&Parámetros"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(174, 6)
        '
        'cmsValInf
        '
        Me.cmsValInf.Name = "cmsValInf"
        Me.cmsValInf.Size = New System.Drawing.Size(177, 22)
        Me.cmsValInf.Text = "&Validar Información"
        '
        'Label22
        '
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(11, 14)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(61, 20)
        Me.Label22.TabIndex = 44
        Me.Label22.Text = "Cliente"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label22, "Cliente o concepto")
        '
        'lblCiudad
        '
        Me.lblCiudad.AutoSize = True
        Me.lblCiudad.Location = New System.Drawing.Point(77, 106)
        Me.lblCiudad.Name = "lblCiudad"
        Me.lblCiudad.Size = New System.Drawing.Size(56, 13)
        Me.lblCiudad.TabIndex = 42
        Me.lblCiudad.Text = "CIUDAD MODELO"
        Me.ToolTip1.SetToolTip(Me.lblCiudad, "Ciudad")
        '
        'lblColonia
        '
        Me.lblColonia.AutoSize = True
        Me.lblColonia.Location = New System.Drawing.Point(77, 90)
        Me.lblColonia.Name = "lblColonia"
        Me.lblColonia.Size = New System.Drawing.Size(124, 13)
        Me.lblColonia.TabIndex = 40
        Me.lblColonia.Text = "COLONIA MODELO"
        Me.ToolTip1.SetToolTip(Me.lblColonia, "Colonia o fraccionamiento")
        '
        'lblDireccion
        '
        Me.lblDireccion.AutoSize = True
        Me.lblDireccion.Location = New System.Drawing.Point(77, 74)
        Me.lblDireccion.Name = "lblDireccion"
        Me.lblDireccion.Size = New System.Drawing.Size(148, 13)
        Me.lblDireccion.TabIndex = 39
        Me.lblDireccion.Text = "CALLE PRINCIPAL 100"
        Me.ToolTip1.SetToolTip(Me.lblDireccion, "Domicilio del cliente")
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(77, 46)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(159, 13)
        Me.lblNombre.TabIndex = 38
        Me.lblNombre.Text = "EMPRESA MODELO "
        Me.ToolTip1.SetToolTip(Me.lblNombre, "Nombre del cliente")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 105)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "Ciudad"
        Me.ToolTip1.SetToolTip(Me.Label7, "Ciudad")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "Colonia"
        Me.ToolTip1.SetToolTip(Me.Label5, "Colonia o fraccionamiento")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "Direccion"
        Me.ToolTip1.SetToolTip(Me.Label4, "Domicilio del cliente")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Nombre"
        Me.ToolTip1.SetToolTip(Me.Label3, "Nombre del cliente")
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(72, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(344, 82)
        Me.Label2.TabIndex = 32
        '
        'txtClaveRfc
        '
        Me.txtClaveRfc.Location = New System.Drawing.Point(288, 14)
        Me.txtClaveRfc.MaxLength = 20
        Me.txtClaveRfc.Name = "txtClaveRfc"
        Me.txtClaveRfc.Size = New System.Drawing.Size(128, 20)
        Me.txtClaveRfc.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtClaveRfc, "Registro federal de causantes")
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.ComboBox1)
        Me.GroupBox6.Controls.Add(Me.ComboBox2)
        Me.GroupBox6.Controls.Add(Me.Button1)
        Me.GroupBox6.Controls.Add(Me.Clase_TextBoxString1)
        Me.GroupBox6.Controls.Add(Me.Clase_TextBoxString2)
        Me.GroupBox6.Controls.Add(Me.Clase_TextBoxString3)
        Me.GroupBox6.Controls.Add(Me.TextBox1)
        Me.GroupBox6.Controls.Add(Me.Label19)
        Me.GroupBox6.Controls.Add(Me.Button2)
        Me.GroupBox6.Controls.Add(Me.Label20)
        Me.GroupBox6.Controls.Add(Me.ComboBox3)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Controls.Add(Me.ComboBox4)
        Me.GroupBox6.Controls.Add(Me.Label34)
        Me.GroupBox6.Location = New System.Drawing.Point(16, 167)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(720, 54)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(577, 10)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(135, 20)
        Me.ComboBox1.TabIndex = 164
        Me.ComboBox1.Visible = False
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(6, 10)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(228, 20)
        Me.ComboBox2.TabIndex = 163
        Me.ComboBox2.Visible = False
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(552, 7)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 24)
        Me.Button1.TabIndex = 161
        '
        'Clase_TextBoxString1
        '
        Me.Clase_TextBoxString1.Location = New System.Drawing.Point(408, 30)
        Me.Clase_TextBoxString1.MaxLength = 80
        Me.Clase_TextBoxString1.Name = "Clase_TextBoxString1"
        Me.Clase_TextBoxString1.Size = New System.Drawing.Size(168, 20)
        Me.Clase_TextBoxString1.TabIndex = 145
        Me.Clase_TextBoxString1.Text = "Efectivo"
        Me.Clase_TextBoxString1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Clase_TextBoxString2
        '
        Me.Clase_TextBoxString2.Location = New System.Drawing.Point(235, 30)
        Me.Clase_TextBoxString2.MaxLength = 80
        Me.Clase_TextBoxString2.Name = "Clase_TextBoxString2"
        Me.Clase_TextBoxString2.Size = New System.Drawing.Size(173, 20)
        Me.Clase_TextBoxString2.TabIndex = 144
        Me.Clase_TextBoxString2.Text = "PAGO EN UNA SOLA EXHIBICION"
        '
        'Clase_TextBoxString3
        '
        Me.Clase_TextBoxString3.Location = New System.Drawing.Point(6, 30)
        Me.Clase_TextBoxString3.MaxLength = 80
        Me.Clase_TextBoxString3.Name = "Clase_TextBoxString3"
        Me.Clase_TextBoxString3.Size = New System.Drawing.Size(228, 20)
        Me.Clase_TextBoxString3.TabIndex = 143
        Me.Clase_TextBoxString3.Text = "GENERAL DE LEY PERSONAS MORALES"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(577, 30)
        Me.TextBox1.MaxLength = 10
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(135, 20)
        Me.TextBox1.TabIndex = 142
        '
        'Label19
        '
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(577, 11)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(135, 20)
        Me.Label19.TabIndex = 141
        Me.Label19.Text = "Cuenta pago"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(384, 7)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(24, 24)
        Me.Button2.TabIndex = 160
        '
        'Label20
        '
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Location = New System.Drawing.Point(6, 11)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(228, 20)
        Me.Label20.TabIndex = 134
        Me.Label20.Text = "Regimen Fiscal"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(235, 10)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(173, 20)
        Me.ComboBox3.TabIndex = 158
        '
        'Label21
        '
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.Location = New System.Drawing.Point(235, 11)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(171, 20)
        Me.Label21.TabIndex = 137
        Me.Label21.Text = "Forma de Pago"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(408, 11)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(167, 20)
        Me.ComboBox4.TabIndex = 162
        Me.ComboBox4.Visible = False
        '
        'Label34
        '
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label34.Location = New System.Drawing.Point(408, 11)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(168, 20)
        Me.Label34.TabIndex = 139
        Me.Label34.Text = "Metodo de Pago"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(254, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Rfc"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label1, "Registro federal de causantes")
        '
        'chkProp
        '
        Me.chkProp.Location = New System.Drawing.Point(16, 24)
        Me.chkProp.Name = "chkProp"
        Me.chkProp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkProp.Size = New System.Drawing.Size(104, 16)
        Me.chkProp.TabIndex = 46
        Me.chkProp.Text = "Propina incluida"
        Me.chkProp.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkProp, "Propina incluida en venta")
        Me.chkProp.Visible = False
        '
        'cmbSistema
        '
        Me.cmbSistema.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbSistema.Items.AddRange(New Object() {"Factura", "Honorarios", "Arrendamiento", "Hospedaje", "100% ret iva"})
        Me.cmbSistema.Location = New System.Drawing.Point(216, 64)
        Me.cmbSistema.Name = "cmbSistema"
        Me.cmbSistema.Size = New System.Drawing.Size(88, 21)
        Me.cmbSistema.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.cmbSistema, "Tipo de Sistema de Facturación")
        '
        'cmbFecha
        '
        Me.cmbFecha.Controls.Add(Me.chkIva)
        Me.cmbFecha.Controls.Add(Me.chkFacturas)
        Me.cmbFecha.Controls.Add(Me.chkNomTim)
        Me.cmbFecha.Controls.Add(Me.chkXml)
        Me.cmbFecha.Controls.Add(Me.chkPdf)
        Me.cmbFecha.Controls.Add(Me.Label18)
        Me.cmbFecha.Controls.Add(Me.lblFeSer)
        Me.cmbFecha.Controls.Add(Me.chkDlls)
        Me.cmbFecha.Controls.Add(Me.Label13)
        Me.cmbFecha.Controls.Add(Me.Label6)
        Me.cmbFecha.Controls.Add(Me.lblTca)
        Me.cmbFecha.Controls.Add(Me.dtpFecha)
        Me.cmbFecha.Controls.Add(Me.lblImpFactura)
        Me.cmbFecha.Controls.Add(Me.txtTca)
        Me.cmbFecha.Controls.Add(Me.lblConsumoAnual)
        Me.cmbFecha.Controls.Add(Me.lblVersion)
        Me.cmbFecha.Controls.Add(Me.lblReferencia)
        Me.cmbFecha.Controls.Add(Me.lblFactura)
        Me.cmbFecha.Controls.Add(Me.chkProp)
        Me.cmbFecha.Controls.Add(Me.Label12)
        Me.cmbFecha.Controls.Add(Me.Label11)
        Me.cmbFecha.Controls.Add(Me.Label10)
        Me.cmbFecha.Controls.Add(Me.Label9)
        Me.cmbFecha.Controls.Add(Me.Label8)
        Me.cmbFecha.Controls.Add(Me.lblMes)
        Me.cmbFecha.Controls.Add(Me.cmbSistema)
        Me.cmbFecha.Location = New System.Drawing.Point(432, 47)
        Me.cmbFecha.Name = "cmbFecha"
        Me.cmbFecha.Size = New System.Drawing.Size(312, 145)
        Me.cmbFecha.TabIndex = 1
        Me.cmbFecha.TabStop = False
        '
        'chkIva
        '
        Me.chkIva.Location = New System.Drawing.Point(16, 56)
        Me.chkIva.Name = "chkIva"
        Me.chkIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIva.Size = New System.Drawing.Size(88, 16)
        Me.chkIva.TabIndex = 165
        Me.chkIva.Text = "Iva incluido"
        Me.chkIva.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkIva, "Iva incluido")
        '
        'chkFacturas
        '
        Me.chkFacturas.Location = New System.Drawing.Point(16, 40)
        Me.chkFacturas.Name = "chkFacturas"
        Me.chkFacturas.Size = New System.Drawing.Size(96, 16)
        Me.chkFacturas.TabIndex = 22
        Me.chkFacturas.Text = "Exhibe factura"
        Me.ToolTip1.SetToolTip(Me.chkFacturas, "Exhibe la factura en pantalla, antes de imprimir")
        '
        'chkNomTim
        '
        Me.chkNomTim.AutoSize = True
        Me.chkNomTim.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.chkNomTim.Location = New System.Drawing.Point(16, 8)
        Me.chkNomTim.Name = "chkNomTim"
        Me.chkNomTim.Size = New System.Drawing.Size(106, 17)
        Me.chkNomTim.TabIndex = 164
        Me.chkNomTim.Text = "No modif nombre"
        Me.ToolTip1.SetToolTip(Me.chkNomTim, "No modificar nombre")
        Me.chkNomTim.UseVisualStyleBackColor = True
        '
        'chkXml
        '
        Me.chkXml.AutoSize = True
        Me.chkXml.ForeColor = System.Drawing.Color.Green
        Me.chkXml.Location = New System.Drawing.Point(144, 28)
        Me.chkXml.Name = "chkXml"
        Me.chkXml.Size = New System.Drawing.Size(43, 17)
        Me.chkXml.TabIndex = 145
        Me.chkXml.Text = "Xml"
        Me.ToolTip1.SetToolTip(Me.chkXml, "Enviar comprobante fiscal digital XML, por correo electrónico.")
        Me.chkXml.UseVisualStyleBackColor = True
        '
        'chkPdf
        '
        Me.chkPdf.AutoSize = True
        Me.chkPdf.ForeColor = System.Drawing.Color.Red
        Me.chkPdf.Location = New System.Drawing.Point(144, 13)
        Me.chkPdf.Name = "chkPdf"
        Me.chkPdf.Size = New System.Drawing.Size(42, 17)
        Me.chkPdf.TabIndex = 144
        Me.chkPdf.Text = "Pdf"
        Me.ToolTip1.SetToolTip(Me.chkPdf, "Enviar factura PDF, por correo electrónico.")
        Me.chkPdf.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 85)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 16)
        Me.Label18.TabIndex = 143
        Me.Label18.Text = "Serie"
        Me.ToolTip1.SetToolTip(Me.Label18, "Formato de factura")
        '
        'lblFeSer
        '
        Me.lblFeSer.Location = New System.Drawing.Point(8, 101)
        Me.lblFeSer.Name = "lblFeSer"
        Me.lblFeSer.Size = New System.Drawing.Size(40, 16)
        Me.lblFeSer.TabIndex = 142
        Me.lblFeSer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblFeSer, "Serie")
        '
        'chkDlls
        '
        Me.chkDlls.Location = New System.Drawing.Point(31, 120)
        Me.chkDlls.Name = "chkDlls"
        Me.chkDlls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDlls.Size = New System.Drawing.Size(104, 16)
        Me.chkDlls.TabIndex = 163
        Me.chkDlls.Text = "Facturar en dlls"
        Me.chkDlls.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkDlls, "Facturar en dólares")
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(216, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(88, 16)
        Me.Label13.TabIndex = 45
        Me.Label13.Text = "Facturación"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label13, "Tipo de Sistema de Facturación")
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(187, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 16)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "Mes"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label6, "Mes de facturación")
        '
        'lblTca
        '
        Me.lblTca.Location = New System.Drawing.Point(141, 121)
        Me.lblTca.Name = "lblTca"
        Me.lblTca.Size = New System.Drawing.Size(72, 16)
        Me.lblTca.TabIndex = 6
        Me.lblTca.Text = "Tipo cambio"
        Me.lblTca.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'dtpFecha
        '
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha.Location = New System.Drawing.Point(216, 27)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecha.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.dtpFecha, "Fecha de facturación")
        '
        'lblImpFactura
        '
        Me.lblImpFactura.Location = New System.Drawing.Point(144, 16)
        Me.lblImpFactura.Name = "lblImpFactura"
        Me.lblImpFactura.Size = New System.Drawing.Size(8, 16)
        Me.lblImpFactura.TabIndex = 16
        '
        'txtTca
        '
        Me.txtTca.Location = New System.Drawing.Point(216, 118)
        Me.txtTca.MaxLength = 10
        Me.txtTca.Name = "txtTca"
        Me.txtTca.Size = New System.Drawing.Size(72, 20)
        Me.txtTca.TabIndex = 70
        Me.txtTca.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTca, "Tipo de cambio")
        '
        'lblConsumoAnual
        '
        Me.lblConsumoAnual.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblConsumoAnual.ForeColor = System.Drawing.Color.Blue
        Me.lblConsumoAnual.Location = New System.Drawing.Point(216, 102)
        Me.lblConsumoAnual.Name = "lblConsumoAnual"
        Me.lblConsumoAnual.Size = New System.Drawing.Size(88, 16)
        Me.lblConsumoAnual.TabIndex = 9
        Me.lblConsumoAnual.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblConsumoAnual, "Importe anual facturado")
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(144, 67)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(32, 16)
        Me.lblVersion.TabIndex = 8
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblVersion, "Formato de factura")
        '
        'lblReferencia
        '
        Me.lblReferencia.Location = New System.Drawing.Point(112, 101)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(64, 16)
        Me.lblReferencia.TabIndex = 6
        Me.lblReferencia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblReferencia, "Número de folio alterno. Se asigna al momento de imprimir.")
        Me.lblReferencia.Visible = False
        '
        'lblFactura
        '
        Me.lblFactura.ForeColor = System.Drawing.Color.Red
        Me.lblFactura.Location = New System.Drawing.Point(48, 101)
        Me.lblFactura.Name = "lblFactura"
        Me.lblFactura.Size = New System.Drawing.Size(64, 16)
        Me.lblFactura.TabIndex = 5
        Me.lblFactura.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblFactura, "Número de factura. Se asigna al momento de imprimir.")
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(216, 86)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 16)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Facturado"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label12, "Importe anual facturado")
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(144, 51)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 16)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Num"
        Me.ToolTip1.SetToolTip(Me.Label11, "Formato de factura")
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(216, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 16)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Fecha"
        Me.ToolTip1.SetToolTip(Me.Label10, "Fecha de facturación")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(112, 85)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 16)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Referencia"
        Me.ToolTip1.SetToolTip(Me.Label9, "Número de folio alterno. Se asigna al momento de imprimir.")
        Me.Label9.Visible = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(48, 85)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Factura"
        Me.ToolTip1.SetToolTip(Me.Label8, "Número de factura. Se asigna al momento de imprimir.")
        '
        'lblMes
        '
        Me.lblMes.ForeColor = System.Drawing.Color.Red
        Me.lblMes.Location = New System.Drawing.Point(187, 27)
        Me.lblMes.Name = "lblMes"
        Me.lblMes.Size = New System.Drawing.Size(29, 20)
        Me.lblMes.TabIndex = 43
        Me.lblMes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblMes, "Mes de facturación")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtDescripcionConcepto)
        Me.GroupBox3.Controls.Add(Me.lblUnidad)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.btnModificar)
        Me.GroupBox3.Controls.Add(Me.lblExtension)
        Me.GroupBox3.Controls.Add(Me.btnBorrar)
        Me.GroupBox3.Controls.Add(Me.txtCantidad)
        Me.GroupBox3.Controls.Add(Me.txtClaveConcepto)
        Me.GroupBox3.Controls.Add(Me.btnProp)
        Me.GroupBox3.Controls.Add(Me.txtUnitario)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 271)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(736, 48)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'txtDescripcionConcepto
        '
        Me.txtDescripcionConcepto.Location = New System.Drawing.Point(80, 24)
        Me.txtDescripcionConcepto.MaxLength = 200
        Me.txtDescripcionConcepto.Name = "txtDescripcionConcepto"
        Me.txtDescripcionConcepto.Size = New System.Drawing.Size(296, 20)
        Me.txtDescripcionConcepto.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtDescripcionConcepto, "Descripción de concepto")
        '
        'lblUnidad
        '
        Me.lblUnidad.Location = New System.Drawing.Point(440, 24)
        Me.lblUnidad.Name = "lblUnidad"
        Me.lblUnidad.Size = New System.Drawing.Size(64, 20)
        Me.lblUnidad.TabIndex = 45
        Me.lblUnidad.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblUnidad, "Unidad")
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(440, 8)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(64, 16)
        Me.Label29.TabIndex = 44
        Me.Label29.Text = "Unidad"
        Me.ToolTip1.SetToolTip(Me.Label29, "Unidad")
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(504, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 16)
        Me.Label17.TabIndex = 43
        Me.Label17.Text = "Unitario"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label17, "Unitario")
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(376, 8)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(64, 16)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "Cantidad"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label16, "Cantidad")
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(48, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(32, 16)
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "No"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label15, "Concepto")
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(80, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(296, 16)
        Me.Label14.TabIndex = 40
        Me.Label14.Text = "Descripción del concepto"
        Me.ToolTip1.SetToolTip(Me.Label14, "Descripción del concepto")
        '
        'btnModificar
        '
        Me.btnModificar.Image = CType(resources.GetObject("btnModificar.Image"), System.Drawing.Image)
        Me.btnModificar.Location = New System.Drawing.Point(608, 20)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(24, 24)
        Me.btnModificar.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.btnModificar, "Modificar el registro")
        '
        'lblExtension
        '
        Me.lblExtension.Location = New System.Drawing.Point(704, 24)
        Me.lblExtension.Name = "lblExtension"
        Me.lblExtension.Size = New System.Drawing.Size(24, 20)
        Me.lblExtension.TabIndex = 38
        Me.lblExtension.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnBorrar
        '
        Me.btnBorrar.Image = CType(resources.GetObject("btnBorrar.Image"), System.Drawing.Image)
        Me.btnBorrar.Location = New System.Drawing.Point(16, 20)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(24, 24)
        Me.btnBorrar.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.btnBorrar, "Borrar el registro")
        '
        'txtCantidad
        '
        Me.txtCantidad.Location = New System.Drawing.Point(376, 24)
        Me.txtCantidad.MaxLength = 10
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(64, 20)
        Me.txtCantidad.TabIndex = 2
        Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtCantidad, "Cantidad a facturar - Enter para registrar")
        '
        'txtClaveConcepto
        '
        Me.txtClaveConcepto.ContextMenu = Me.cmnConcepto
        Me.txtClaveConcepto.Location = New System.Drawing.Point(48, 24)
        Me.txtClaveConcepto.MaxLength = 4
        Me.txtClaveConcepto.Name = "txtClaveConcepto"
        Me.txtClaveConcepto.Size = New System.Drawing.Size(32, 20)
        Me.txtClaveConcepto.TabIndex = 0
        Me.txtClaveConcepto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtClaveConcepto, "Clic derecho para consultar conceptos.  Del número 9000 en adelante, es consider" & _
                "ado como comentario. El número 8000 es propina.")
        '
        'cmnConcepto
        '
        Me.cmnConcepto.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mcConsultaConcepto, Me.mcAltaConcepto})
        '
        'mcConsultaConcepto
        '
        Me.mcConsultaConcepto.Index = 0
        Me.mcConsultaConcepto.Text = "Consultar concepto"
        '
        'mcAltaConcepto
        '
        Me.mcAltaConcepto.Index = 1
        Me.mcAltaConcepto.Text = "Alta de concepto"
        '
        'btnProp
        '
        Me.btnProp.Location = New System.Drawing.Point(640, 20)
        Me.btnProp.Name = "btnProp"
        Me.btnProp.Size = New System.Drawing.Size(56, 24)
        Me.btnProp.TabIndex = 39
        Me.btnProp.Text = "Propina"
        Me.ToolTip1.SetToolTip(Me.btnProp, "Agregar propina. Concepto 8000.")
        Me.btnProp.Visible = False
        '
        'txtUnitario
        '
        Me.txtUnitario.Location = New System.Drawing.Point(504, 24)
        Me.txtUnitario.MaxLength = 10
        Me.txtUnitario.Name = "txtUnitario"
        Me.txtUnitario.Size = New System.Drawing.Size(96, 20)
        Me.txtUnitario.TabIndex = 3
        Me.txtUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtUnitario, "Precio unitario - Enter para registrar")
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtMensaje)
        Me.GroupBox4.Controls.Add(Me.grdCardex)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 321)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(736, 151)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        '
        'txtMensaje
        '
        Me.txtMensaje.Location = New System.Drawing.Point(34, 54)
        Me.txtMensaje.MaxLength = 250
        Me.txtMensaje.Multiline = True
        Me.txtMensaje.Name = "txtMensaje"
        Me.txtMensaje.Size = New System.Drawing.Size(296, 72)
        Me.txtMensaje.TabIndex = 1
        Me.txtMensaje.Visible = False
        '
        'grdCardex
        '
        Me.grdCardex.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCardex.CaptionForeColor = System.Drawing.Color.White
        Me.grdCardex.CaptionVisible = False
        Me.grdCardex.DataMember = ""
        Me.grdCardex.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCardex.Location = New System.Drawing.Point(8, 8)
        Me.grdCardex.Name = "grdCardex"
        Me.grdCardex.ReadOnly = True
        Me.grdCardex.Size = New System.Drawing.Size(720, 128)
        Me.grdCardex.TabIndex = 0
        Me.grdCardex.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.grdCardex.TabStop = False
        Me.ToolTip1.SetToolTip(Me.grdCardex, "Click o doble click en registro para modificar")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCardex
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.ClaveConcepto, Me.DescripcionConcepto, Me.Cantidad, Me.Unidad, Me.Unitario, Me.Extension})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tblGrid"
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'ClaveConcepto
        '
        Me.ClaveConcepto.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.ClaveConcepto.Format = ""
        Me.ClaveConcepto.FormatInfo = Nothing
        Me.ClaveConcepto.HeaderText = "Clave"
        Me.ClaveConcepto.MappingName = "aClave"
        Me.ClaveConcepto.NullText = ""
        Me.ClaveConcepto.ReadOnly = True
        Me.ClaveConcepto.Width = 48
        '
        'DescripcionConcepto
        '
        Me.DescripcionConcepto.Format = ""
        Me.DescripcionConcepto.FormatInfo = Nothing
        Me.DescripcionConcepto.HeaderText = "Nombre del concepto"
        Me.DescripcionConcepto.MappingName = "aDescripcion"
        Me.DescripcionConcepto.NullText = ""
        Me.DescripcionConcepto.ReadOnly = True
        Me.DescripcionConcepto.Width = 255
        '
        'Cantidad
        '
        Me.Cantidad.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Cantidad.Format = "#,##0.00"
        Me.Cantidad.FormatInfo = Nothing
        Me.Cantidad.HeaderText = "Cantidad   ."
        Me.Cantidad.MappingName = "aCantidad"
        Me.Cantidad.NullText = ""
        Me.Cantidad.ReadOnly = True
        Me.Cantidad.Width = 101
        '
        'Unidad
        '
        Me.Unidad.Format = ""
        Me.Unidad.FormatInfo = Nothing
        Me.Unidad.HeaderText = "Unidad"
        Me.Unidad.MappingName = "aUnidad"
        Me.Unidad.NullText = ""
        Me.Unidad.ReadOnly = True
        Me.Unidad.Width = 50
        '
        'Unitario
        '
        Me.Unitario.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Unitario.Format = "#,##0.0000"
        Me.Unitario.FormatInfo = Nothing
        Me.Unitario.HeaderText = "Unitario       .   "
        Me.Unitario.MappingName = "aUnitario"
        Me.Unitario.NullText = ""
        Me.Unitario.ReadOnly = True
        Me.Unitario.Width = 105
        '
        'Extension
        '
        Me.Extension.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Extension.Format = "#,##0.00"
        Me.Extension.FormatInfo = Nothing
        Me.Extension.HeaderText = "Extensión     .  "
        Me.Extension.MappingName = "aExtension"
        Me.Extension.NullText = ""
        Me.Extension.ReadOnly = True
        Me.Extension.Width = 105
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lblTotalTit)
        Me.GroupBox5.Controls.Add(Me.LblIvaTit)
        Me.GroupBox5.Controls.Add(Me.SubTotal)
        Me.GroupBox5.Controls.Add(Me.lblTotal)
        Me.GroupBox5.Controls.Add(Me.lblIva)
        Me.GroupBox5.Controls.Add(Me.lblSubtotal)
        Me.GroupBox5.Location = New System.Drawing.Point(494, 474)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(248, 47)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        '
        'lblTotalTit
        '
        Me.lblTotalTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalTit.Location = New System.Drawing.Point(165, 8)
        Me.lblTotalTit.Name = "lblTotalTit"
        Me.lblTotalTit.Size = New System.Drawing.Size(80, 16)
        Me.lblTotalTit.TabIndex = 165
        Me.lblTotalTit.Text = "Total"
        Me.lblTotalTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblTotalTit, "Tipo de documento")
        '
        'LblIvaTit
        '
        Me.LblIvaTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblIvaTit.Location = New System.Drawing.Point(85, 8)
        Me.LblIvaTit.Name = "LblIvaTit"
        Me.LblIvaTit.Size = New System.Drawing.Size(80, 16)
        Me.LblIvaTit.TabIndex = 164
        Me.LblIvaTit.Text = "Iva"
        Me.LblIvaTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.LblIvaTit, "Tipo de documento")
        '
        'SubTotal
        '
        Me.SubTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubTotal.Location = New System.Drawing.Point(5, 8)
        Me.SubTotal.Name = "SubTotal"
        Me.SubTotal.Size = New System.Drawing.Size(80, 16)
        Me.SubTotal.TabIndex = 163
        Me.SubTotal.Text = "SubTotal"
        Me.SubTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.SubTotal, "SubTotal")
        '
        'lblTotal
        '
        Me.lblTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(165, 24)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(80, 20)
        Me.lblTotal.TabIndex = 41
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTotal, "Total")
        '
        'lblIva
        '
        Me.lblIva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIva.Location = New System.Drawing.Point(85, 24)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(80, 20)
        Me.lblIva.TabIndex = 40
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Iva")
        '
        'lblSubtotal
        '
        Me.lblSubtotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSubtotal.Location = New System.Drawing.Point(5, 24)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(80, 20)
        Me.lblSubtotal.TabIndex = 39
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblSubtotal, "Subtotal")
        '
        'lblMon
        '
        Me.lblMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMon.Location = New System.Drawing.Point(366, 636)
        Me.lblMon.Name = "lblMon"
        Me.lblMon.Size = New System.Drawing.Size(44, 16)
        Me.lblMon.TabIndex = 43
        Me.lblMon.Text = "Pesos"
        Me.lblMon.Visible = False
        '
        'lblPorcIva
        '
        Me.lblPorcIva.Location = New System.Drawing.Point(240, 635)
        Me.lblPorcIva.Name = "lblPorcIva"
        Me.lblPorcIva.Size = New System.Drawing.Size(44, 16)
        Me.lblPorcIva.TabIndex = 42
        Me.lblPorcIva.Text = "16.00"
        Me.lblPorcIva.Visible = False
        '
        'fraPropFol
        '
        Me.fraPropFol.Controls.Add(Me.dtpFecOpe)
        Me.fraPropFol.Controls.Add(Me.lblFecOpe)
        Me.fraPropFol.Controls.Add(Me.ctxtFolio)
        Me.fraPropFol.Controls.Add(Me.Label31)
        Me.fraPropFol.Controls.Add(Me.Label32)
        Me.fraPropFol.Controls.Add(Me.txtPropina)
        Me.fraPropFol.Location = New System.Drawing.Point(472, 521)
        Me.fraPropFol.Name = "fraPropFol"
        Me.fraPropFol.Size = New System.Drawing.Size(232, 49)
        Me.fraPropFol.TabIndex = 6
        Me.fraPropFol.TabStop = False
        '
        'dtpFecOpe
        '
        Me.dtpFecOpe.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecOpe.Location = New System.Drawing.Point(131, 26)
        Me.dtpFecOpe.Name = "dtpFecOpe"
        Me.dtpFecOpe.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecOpe.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.dtpFecOpe, "Fecha de venta de ticket")
        '
        'lblFecOpe
        '
        Me.lblFecOpe.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFecOpe.Location = New System.Drawing.Point(131, 10)
        Me.lblFecOpe.Name = "lblFecOpe"
        Me.lblFecOpe.Size = New System.Drawing.Size(88, 16)
        Me.lblFecOpe.TabIndex = 164
        Me.lblFecOpe.Text = "Fecha Ticket"
        Me.ToolTip1.SetToolTip(Me.lblFecOpe, "Fecha de operación")
        '
        'ctxtFolio
        '
        Me.ctxtFolio.Location = New System.Drawing.Point(83, 26)
        Me.ctxtFolio.MaxLength = 6
        Me.ctxtFolio.Name = "ctxtFolio"
        Me.ctxtFolio.Size = New System.Drawing.Size(48, 20)
        Me.ctxtFolio.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.ctxtFolio, "Folio de la nota")
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(83, 10)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(48, 16)
        Me.Label31.TabIndex = 35
        Me.Label31.Text = "Folio"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label31, "Folio de la nota")
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(3, 10)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(80, 16)
        Me.Label32.TabIndex = 34
        Me.Label32.Text = "Propina"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label32, "Propina")
        '
        'txtPropina
        '
        Me.txtPropina.Location = New System.Drawing.Point(2, 26)
        Me.txtPropina.Name = "txtPropina"
        Me.txtPropina.Size = New System.Drawing.Size(80, 20)
        Me.txtPropina.TabIndex = 0
        Me.txtPropina.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPropina, "Propina")
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblReg.Location = New System.Drawing.Point(16, 474)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(32, 16)
        Me.lblReg.TabIndex = 38
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Total registros")
        '
        'fraFe
        '
        Me.fraFe.BackColor = System.Drawing.SystemColors.Control
        Me.fraFe.Controls.Add(Me.lblCad)
        Me.fraFe.Controls.Add(Me.lblCer)
        Me.fraFe.Controls.Add(Me.lblAnoApr)
        Me.fraFe.Controls.Add(Me.lblNumApr)
        Me.fraFe.Controls.Add(Me.lblFolFin)
        Me.fraFe.Controls.Add(Me.lblFolIni)
        Me.fraFe.Location = New System.Drawing.Point(143, 635)
        Me.fraFe.Name = "fraFe"
        Me.fraFe.Size = New System.Drawing.Size(10, 16)
        Me.fraFe.TabIndex = 132
        Me.fraFe.TabStop = False
        Me.ToolTip1.SetToolTip(Me.fraFe, "Folios autorizados")
        Me.fraFe.Visible = False
        '
        'lblCad
        '
        Me.lblCad.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCad.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblCad.Location = New System.Drawing.Point(114, 23)
        Me.lblCad.Name = "lblCad"
        Me.lblCad.Size = New System.Drawing.Size(77, 15)
        Me.lblCad.TabIndex = 134
        Me.lblCad.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblCad, "Caducidad")
        '
        'lblCer
        '
        Me.lblCer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCer.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCer.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblCer.Location = New System.Drawing.Point(4, 23)
        Me.lblCer.Name = "lblCer"
        Me.lblCer.Size = New System.Drawing.Size(113, 15)
        Me.lblCer.TabIndex = 133
        Me.lblCer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblCer, "Número de certificado")
        '
        'lblAnoApr
        '
        Me.lblAnoApr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAnoApr.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblAnoApr.Location = New System.Drawing.Point(158, 8)
        Me.lblAnoApr.Name = "lblAnoApr"
        Me.lblAnoApr.Size = New System.Drawing.Size(34, 15)
        Me.lblAnoApr.TabIndex = 132
        Me.lblAnoApr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblAnoApr, "Año de aprobación")
        '
        'lblNumApr
        '
        Me.lblNumApr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNumApr.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblNumApr.Location = New System.Drawing.Point(114, 8)
        Me.lblNumApr.Name = "lblNumApr"
        Me.lblNumApr.Size = New System.Drawing.Size(44, 15)
        Me.lblNumApr.TabIndex = 131
        Me.lblNumApr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblNumApr, "Número de aprobación")
        '
        'lblFolFin
        '
        Me.lblFolFin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFolFin.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblFolFin.Location = New System.Drawing.Point(60, 8)
        Me.lblFolFin.Name = "lblFolFin"
        Me.lblFolFin.Size = New System.Drawing.Size(57, 15)
        Me.lblFolFin.TabIndex = 130
        Me.lblFolFin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblFolFin, "Folio Final")
        '
        'lblFolIni
        '
        Me.lblFolIni.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFolIni.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblFolIni.Location = New System.Drawing.Point(4, 8)
        Me.lblFolIni.Name = "lblFolIni"
        Me.lblFolIni.Size = New System.Drawing.Size(57, 15)
        Me.lblFolIni.TabIndex = 129
        Me.lblFolIni.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblFolIni, "Folio Inicial")
        '
        'PicFacEle
        '
        Me.PicFacEle.Image = CType(resources.GetObject("PicFacEle.Image"), System.Drawing.Image)
        Me.PicFacEle.Location = New System.Drawing.Point(83, 518)
        Me.PicFacEle.Name = "PicFacEle"
        Me.PicFacEle.Size = New System.Drawing.Size(170, 29)
        Me.PicFacEle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicFacEle.TabIndex = 133
        Me.PicFacEle.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicFacEle, "Facturación electrónica activada")
        Me.PicFacEle.Visible = False
        '
        'lblCopia
        '
        Me.lblCopia.AutoSize = True
        Me.lblCopia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCopia.ForeColor = System.Drawing.Color.Black
        Me.lblCopia.Location = New System.Drawing.Point(408, 637)
        Me.lblCopia.Name = "lblCopia"
        Me.lblCopia.Size = New System.Drawing.Size(36, 15)
        Me.lblCopia.TabIndex = 135
        Me.lblCopia.Text = "Copia"
        Me.ToolTip1.SetToolTip(Me.lblCopia, "Copia de Correo electrónico activado. ")
        Me.lblCopia.Visible = False
        '
        'lblMail
        '
        Me.lblMail.AutoSize = True
        Me.lblMail.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMail.ForeColor = System.Drawing.Color.Black
        Me.lblMail.Location = New System.Drawing.Point(209, 636)
        Me.lblMail.Name = "lblMail"
        Me.lblMail.Size = New System.Drawing.Size(28, 15)
        Me.lblMail.TabIndex = 134
        Me.lblMail.Text = "Mail"
        Me.ToolTip1.SetToolTip(Me.lblMail, "Correo electrónico activado. ")
        Me.lblMail.Visible = False
        '
        'txtMsg
        '
        Me.txtMsg.Location = New System.Drawing.Point(116, 619)
        Me.txtMsg.MaxLength = 200
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.Size = New System.Drawing.Size(628, 20)
        Me.txtMsg.TabIndex = 136
        Me.ToolTip1.SetToolTip(Me.txtMsg, "Leyenda o Mensaje en factura")
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 655)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(754, 16)
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.TabIndex = 137
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'cmbSoc
        '
        Me.cmbSoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSoc.Items.AddRange(New Object() {"S001 Empresa Alfa", "S003 Empresa Beta", "S005 Empresa Gamma", "S006 Empresa Delta", "S008 Empresa Epsilon", "S015 Empresa Zeta", "S021 Empresa Eta", "S022 Empresa Theta", "S024 Empresa Iota", "S027 Empresa Kappa", "S028 Empresa Lambda", "S029 Empresa Omega"})
        Me.cmbSoc.Location = New System.Drawing.Point(72, 15)
        Me.cmbSoc.Name = "cmbSoc"
        Me.cmbSoc.Size = New System.Drawing.Size(185, 21)
        Me.cmbSoc.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.cmbSoc, "Sociedad")
        '
        'cmbDiv
        '
        Me.cmbDiv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDiv.Items.AddRange(New Object() {"0000  Sin división", "D002 Planta Norte", "D003 Planta Sur", "D018 Planta Oriente", "D020 Planta Poniente"})
        Me.cmbDiv.Location = New System.Drawing.Point(351, 15)
        Me.cmbDiv.Name = "cmbDiv"
        Me.cmbDiv.Size = New System.Drawing.Size(185, 21)
        Me.cmbDiv.TabIndex = 41
        Me.ToolTip1.SetToolTip(Me.cmbDiv, "División")
        '
        'Label24
        '
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.Location = New System.Drawing.Point(288, 15)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(65, 21)
        Me.Label24.TabIndex = 40
        Me.Label24.Text = "División"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label24, "División")
        '
        'lblUsuPac
        '
        Me.lblUsuPac.AutoSize = True
        Me.lblUsuPac.ForeColor = System.Drawing.Color.Red
        Me.lblUsuPac.Location = New System.Drawing.Point(293, 636)
        Me.lblUsuPac.Name = "lblUsuPac"
        Me.lblUsuPac.Size = New System.Drawing.Size(67, 13)
        Me.lblUsuPac.TabIndex = 142
        Me.lblUsuPac.Text = "Usuario PAC"
        Me.ToolTip1.SetToolTip(Me.lblUsuPac, "Usuario PAC")
        Me.lblUsuPac.Visible = False
        '
        'lblDemo
        '
        Me.lblDemo.AutoSize = True
        Me.lblDemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDemo.ForeColor = System.Drawing.Color.Red
        Me.lblDemo.Location = New System.Drawing.Point(643, 577)
        Me.lblDemo.Name = "lblDemo"
        Me.lblDemo.Size = New System.Drawing.Size(89, 29)
        Me.lblDemo.TabIndex = 149
        Me.lblDemo.Text = "DEMO"
        Me.ToolTip1.SetToolTip(Me.lblDemo, "Demo")
        '
        'Label25
        '
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label25.Location = New System.Drawing.Point(408, 11)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(168, 20)
        Me.Label25.TabIndex = 139
        Me.Label25.Text = "Método de Pago"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label25, "Método de Pago")
        '
        'Label27
        '
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.Location = New System.Drawing.Point(6, 11)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(228, 20)
        Me.Label27.TabIndex = 134
        Me.Label27.Text = "Régimen Fiscal"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label27, "Régimen Fiscal")
        '
        'Label26
        '
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label26.Location = New System.Drawing.Point(235, 11)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(171, 20)
        Me.Label26.TabIndex = 137
        Me.Label26.Text = "Forma de Pago"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label26, "Forma de Pago")
        '
        'Label28
        '
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(577, 11)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(135, 20)
        Me.Label28.TabIndex = 141
        Me.Label28.Text = "Cuenta pago"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label28, "Número de cuenta de pago")
        '
        'txtCtaPag
        '
        Me.txtCtaPag.Location = New System.Drawing.Point(577, 30)
        Me.txtCtaPag.MaxLength = 10
        Me.txtCtaPag.Name = "txtCtaPag"
        Me.txtCtaPag.Size = New System.Drawing.Size(135, 20)
        Me.txtCtaPag.TabIndex = 142
        Me.ToolTip1.SetToolTip(Me.txtCtaPag, "Uso de CFDI")
        '
        'txtRegFis
        '
        Me.txtRegFis.Location = New System.Drawing.Point(6, 30)
        Me.txtRegFis.MaxLength = 80
        Me.txtRegFis.Name = "txtRegFis"
        Me.txtRegFis.Size = New System.Drawing.Size(228, 20)
        Me.txtRegFis.TabIndex = 143
        Me.txtRegFis.Text = "GENERAL DE LEY PERSONAS MORALES"
        Me.ToolTip1.SetToolTip(Me.txtRegFis, "Régimen Fiscal")
        '
        'txtForPag
        '
        Me.txtForPag.Location = New System.Drawing.Point(235, 30)
        Me.txtForPag.MaxLength = 80
        Me.txtForPag.Name = "txtForPag"
        Me.txtForPag.Size = New System.Drawing.Size(173, 20)
        Me.txtForPag.TabIndex = 144
        Me.txtForPag.Text = "PAGO EN UNA SOLA EXHIBICION"
        Me.ToolTip1.SetToolTip(Me.txtForPag, "Forma de Pago")
        '
        'txtMetPag
        '
        Me.txtMetPag.Location = New System.Drawing.Point(408, 30)
        Me.txtMetPag.MaxLength = 80
        Me.txtMetPag.Name = "txtMetPag"
        Me.txtMetPag.Size = New System.Drawing.Size(168, 20)
        Me.txtMetPag.TabIndex = 145
        Me.txtMetPag.Text = "Efectivo"
        Me.txtMetPag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtMetPag, "Método de Pago")
        '
        'cmbForPag
        '
        Me.cmbForPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbForPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbForPag.FormattingEnabled = True
        Me.cmbForPag.Location = New System.Drawing.Point(235, 10)
        Me.cmbForPag.Name = "cmbForPag"
        Me.cmbForPag.Size = New System.Drawing.Size(173, 20)
        Me.cmbForPag.TabIndex = 158
        Me.ToolTip1.SetToolTip(Me.cmbForPag, "Forma de Pago")
        '
        'btnCmbForPag
        '
        Me.btnCmbForPag.Image = CType(resources.GetObject("btnCmbForPag.Image"), System.Drawing.Image)
        Me.btnCmbForPag.Location = New System.Drawing.Point(384, 7)
        Me.btnCmbForPag.Name = "btnCmbForPag"
        Me.btnCmbForPag.Size = New System.Drawing.Size(24, 24)
        Me.btnCmbForPag.TabIndex = 160
        Me.ToolTip1.SetToolTip(Me.btnCmbForPag, "Formas de pago")
        '
        'btnCmbMetPag
        '
        Me.btnCmbMetPag.Image = CType(resources.GetObject("btnCmbMetPag.Image"), System.Drawing.Image)
        Me.btnCmbMetPag.Location = New System.Drawing.Point(552, 7)
        Me.btnCmbMetPag.Name = "btnCmbMetPag"
        Me.btnCmbMetPag.Size = New System.Drawing.Size(24, 24)
        Me.btnCmbMetPag.TabIndex = 161
        Me.ToolTip1.SetToolTip(Me.btnCmbMetPag, "Métodos de pago")
        '
        'txtFacCxc
        '
        Me.txtFacCxc.ContextMenuStrip = Me.cmnuConFac
        Me.txtFacCxc.Location = New System.Drawing.Point(104, 8)
        Me.txtFacCxc.MaxLength = 20
        Me.txtFacCxc.Name = "txtFacCxc"
        Me.txtFacCxc.Size = New System.Drawing.Size(62, 20)
        Me.txtFacCxc.TabIndex = 0
        Me.txtFacCxc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtFacCxc, "Clic derecho para consultar facturas.  Factura a la que se aplica la nota de cré" & _
                "dito. ")
        '
        'cmnuConFac
        '
        Me.cmnuConFac.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2})
        Me.cmnuConFac.Name = "cmnuConCli"
        Me.cmnuConFac.Size = New System.Drawing.Size(171, 26)
        Me.cmnuConFac.Text = "Clic derecho para consultar facturas"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(170, 22)
        Me.ToolStripMenuItem2.Text = "&Consultar facturas"
        '
        'lblFac
        '
        Me.lblFac.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFac.Location = New System.Drawing.Point(5, 8)
        Me.lblFac.Name = "lblFac"
        Me.lblFac.Size = New System.Drawing.Size(52, 20)
        Me.lblFac.TabIndex = 161
        Me.lblFac.Text = "Factura"
        Me.lblFac.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblFac, "Factura a la que se aplica la nota de crédito")
        '
        'lblSer
        '
        Me.lblSer.Location = New System.Drawing.Point(57, 8)
        Me.lblSer.Name = "lblSer"
        Me.lblSer.Size = New System.Drawing.Size(47, 20)
        Me.lblSer.TabIndex = 162
        Me.lblSer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblSer, "Serie")
        '
        'lblRetIvaTit
        '
        Me.lblRetIvaTit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRetIvaTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRetIvaTit.Location = New System.Drawing.Point(85, 8)
        Me.lblRetIvaTit.Name = "lblRetIvaTit"
        Me.lblRetIvaTit.Size = New System.Drawing.Size(80, 16)
        Me.lblRetIvaTit.TabIndex = 167
        Me.lblRetIvaTit.Text = "Retención  IVA"
        Me.lblRetIvaTit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblRetIvaTit, "Retención  IVA")
        '
        'lblRetIsrTit
        '
        Me.lblRetIsrTit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRetIsrTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRetIsrTit.Location = New System.Drawing.Point(5, 8)
        Me.lblRetIsrTit.Name = "lblRetIsrTit"
        Me.lblRetIsrTit.Size = New System.Drawing.Size(80, 16)
        Me.lblRetIsrTit.TabIndex = 166
        Me.lblRetIsrTit.Text = "Retención ISR"
        Me.lblRetIsrTit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblRetIsrTit, "Retención ISR")
        '
        'lblRetIsr
        '
        Me.lblRetIsr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRetIsr.Location = New System.Drawing.Point(5, 24)
        Me.lblRetIsr.Name = "lblRetIsr"
        Me.lblRetIsr.Size = New System.Drawing.Size(80, 20)
        Me.lblRetIsr.TabIndex = 168
        Me.lblRetIsr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblRetIsr, "Retención ISR")
        '
        'lblRetIva
        '
        Me.lblRetIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRetIva.Location = New System.Drawing.Point(85, 24)
        Me.lblRetIva.Name = "lblRetIva"
        Me.lblRetIva.Size = New System.Drawing.Size(80, 20)
        Me.lblRetIva.TabIndex = 169
        Me.lblRetIva.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblRetIva, "Retención  IVA")
        '
        'cmbMetPag
        '
        Me.cmbMetPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMetPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMetPag.FormattingEnabled = True
        Me.cmbMetPag.Location = New System.Drawing.Point(408, 11)
        Me.cmbMetPag.Name = "cmbMetPag"
        Me.cmbMetPag.Size = New System.Drawing.Size(167, 20)
        Me.cmbMetPag.TabIndex = 162
        Me.ToolTip1.SetToolTip(Me.cmbMetPag, "Método de Pago")
        Me.cmbMetPag.Visible = False
        '
        'cmbRegFis
        '
        Me.cmbRegFis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRegFis.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRegFis.FormattingEnabled = True
        Me.cmbRegFis.Location = New System.Drawing.Point(6, 10)
        Me.cmbRegFis.Name = "cmbRegFis"
        Me.cmbRegFis.Size = New System.Drawing.Size(228, 20)
        Me.cmbRegFis.TabIndex = 163
        Me.ToolTip1.SetToolTip(Me.cmbRegFis, "Régimen Fiscal")
        Me.cmbRegFis.Visible = False
        '
        'cmbUsoCfdi
        '
        Me.cmbUsoCfdi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUsoCfdi.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUsoCfdi.FormattingEnabled = True
        Me.cmbUsoCfdi.Location = New System.Drawing.Point(577, 10)
        Me.cmbUsoCfdi.Name = "cmbUsoCfdi"
        Me.cmbUsoCfdi.Size = New System.Drawing.Size(135, 20)
        Me.cmbUsoCfdi.TabIndex = 164
        Me.ToolTip1.SetToolTip(Me.cmbUsoCfdi, "Uso de CFDI")
        Me.cmbUsoCfdi.Visible = False
        '
        'cmbTipRel
        '
        Me.cmbTipRel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipRel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipRel.FormattingEnabled = True
        Me.cmbTipRel.Location = New System.Drawing.Point(262, 554)
        Me.cmbTipRel.Name = "cmbTipRel"
        Me.cmbTipRel.Size = New System.Drawing.Size(204, 20)
        Me.cmbTipRel.TabIndex = 171
        Me.ToolTip1.SetToolTip(Me.cmbTipRel, "Tipo de relación")
        '
        'txtDsc
        '
        Me.txtDsc.ContextMenuStrip = Me.cmnuConFac
        Me.txtDsc.Location = New System.Drawing.Point(349, 498)
        Me.txtDsc.MaxLength = 20
        Me.txtDsc.Name = "txtDsc"
        Me.txtDsc.Size = New System.Drawing.Size(62, 20)
        Me.txtDsc.TabIndex = 176
        Me.txtDsc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtDsc, "Descuento")
        Me.txtDsc.Visible = False
        '
        'lblDsc
        '
        Me.lblDsc.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsc.Location = New System.Drawing.Point(348, 482)
        Me.lblDsc.Name = "lblDsc"
        Me.lblDsc.Size = New System.Drawing.Size(63, 16)
        Me.lblDsc.TabIndex = 177
        Me.lblDsc.Text = "Descuento"
        Me.lblDsc.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblDsc, "SubTotal")
        Me.lblDsc.Visible = False
        '
        'lblIeps
        '
        Me.lblIeps.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIeps.Location = New System.Drawing.Point(411, 498)
        Me.lblIeps.Name = "lblIeps"
        Me.lblIeps.Size = New System.Drawing.Size(80, 20)
        Me.lblIeps.TabIndex = 178
        Me.lblIeps.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIeps, "Iva")
        Me.lblIeps.Visible = False
        '
        'lblTitIeps
        '
        Me.lblTitIeps.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitIeps.Location = New System.Drawing.Point(411, 482)
        Me.lblTitIeps.Name = "lblTitIeps"
        Me.lblTitIeps.Size = New System.Drawing.Size(80, 16)
        Me.lblTitIeps.TabIndex = 179
        Me.lblTitIeps.Text = "Ieps"
        Me.lblTitIeps.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblTitIeps, "SubTotal")
        Me.lblTitIeps.Visible = False
        '
        'cmbTimeZone
        '
        Me.cmbTimeZone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeZone.DropDownWidth = 260
        Me.cmbTimeZone.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTimeZone.FormattingEnabled = True
        Me.cmbTimeZone.Location = New System.Drawing.Point(659, 195)
        Me.cmbTimeZone.Name = "cmbTimeZone"
        Me.cmbTimeZone.Size = New System.Drawing.Size(80, 20)
        Me.cmbTimeZone.TabIndex = 182
        Me.ToolTip1.SetToolTip(Me.cmbTimeZone, "Zona Horaria del domicilio fiscal del Emisor ante SAT")
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(546, 198)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(112, 16)
        Me.Label35.TabIndex = 46
        Me.Label35.Text = "Zona Horaria Emisor"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label35, "Cantidad")
        '
        'lblLoc
        '
        Me.lblLoc.ForeColor = System.Drawing.Color.Red
        Me.lblLoc.Location = New System.Drawing.Point(434, 198)
        Me.lblLoc.Name = "lblLoc"
        Me.lblLoc.Size = New System.Drawing.Size(69, 16)
        Me.lblLoc.TabIndex = 173
        Me.lblLoc.Text = "Localización"
        Me.ToolTip1.SetToolTip(Me.lblLoc, "Domicilio del cliente")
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
        Me.imlToolBar.Images.SetKeyName(6, "")
        Me.imlToolBar.Images.SetKeyName(7, "")
        Me.imlToolBar.Images.SetKeyName(8, "")
        Me.imlToolBar.Images.SetKeyName(9, "")
        Me.imlToolBar.Images.SetKeyName(10, "")
        Me.imlToolBar.Images.SetKeyName(11, "")
        Me.imlToolBar.Images.SetKeyName(12, "CFD.jpg")
        Me.imlToolBar.Images.SetKeyName(13, "{TEXT0.ICO")
        Me.imlToolBar.Images.SetKeyName(14, "MAIL01A.ICO")
        Me.imlToolBar.Images.SetKeyName(15, "Sat.ico")
        Me.imlToolBar.Images.SetKeyName(16, "pdf_review.gif")
        Me.imlToolBar.Images.SetKeyName(17, "HELP.BMP")
        Me.imlToolBar.Images.SetKeyName(18, "Cfdi.jpg")
        Me.imlToolBar.Images.SetKeyName(19, "Internet.bmp")
        Me.imlToolBar.Images.SetKeyName(20, "INSTALL.BMP")
        Me.imlToolBar.Images.SetKeyName(21, "APPTL.ICO")
        Me.imlToolBar.Images.SetKeyName(22, "EMAIL1.ICO")
        Me.imlToolBar.Images.SetKeyName(23, "Mail.gif")
        Me.imlToolBar.Images.SetKeyName(24, "Xml.ico")
        Me.imlToolBar.Images.SetKeyName(25, "thV4E1HMNM.jpg")
        Me.imlToolBar.Images.SetKeyName(26, "Factura.jpg")
        Me.imlToolBar.Images.SetKeyName(27, "Cfdi2.bmp")
        Me.imlToolBar.Images.SetKeyName(28, "ORDERS.ICO")
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'PicCfd
        '
        Me.PicCfd.Image = CType(resources.GetObject("PicCfd.Image"), System.Drawing.Image)
        Me.PicCfd.Location = New System.Drawing.Point(8, 496)
        Me.PicCfd.Name = "PicCfd"
        Me.PicCfd.Size = New System.Drawing.Size(70, 70)
        Me.PicCfd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicCfd.TabIndex = 138
        Me.PicCfd.TabStop = False
        Me.PicCfd.Visible = False
        '
        'fraAddenda
        '
        Me.fraAddenda.Controls.Add(Me.cmbDiv)
        Me.fraAddenda.Controls.Add(Me.Label24)
        Me.fraAddenda.Controls.Add(Me.cmbSoc)
        Me.fraAddenda.Controls.Add(Me.Label23)
        Me.fraAddenda.Location = New System.Drawing.Point(116, 635)
        Me.fraAddenda.Name = "fraAddenda"
        Me.fraAddenda.Size = New System.Drawing.Size(21, 16)
        Me.fraAddenda.TabIndex = 139
        Me.fraAddenda.TabStop = False
        Me.fraAddenda.Text = "Addenda"
        Me.fraAddenda.Visible = False
        '
        'Label23
        '
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label23.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label23.Location = New System.Drawing.Point(7, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(65, 20)
        Me.Label23.TabIndex = 38
        Me.Label23.Text = "Sociedad"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstResult
        '
        Me.lstResult.FormattingEnabled = True
        Me.lstResult.Location = New System.Drawing.Point(159, 634)
        Me.lstResult.Name = "lstResult"
        Me.lstResult.Size = New System.Drawing.Size(51, 17)
        Me.lstResult.TabIndex = 141
        Me.lstResult.Visible = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.cmbUsoCfdi)
        Me.GroupBox7.Controls.Add(Me.cmbRegFis)
        Me.GroupBox7.Controls.Add(Me.btnCmbMetPag)
        Me.GroupBox7.Controls.Add(Me.txtMetPag)
        Me.GroupBox7.Controls.Add(Me.txtForPag)
        Me.GroupBox7.Controls.Add(Me.txtRegFis)
        Me.GroupBox7.Controls.Add(Me.txtCtaPag)
        Me.GroupBox7.Controls.Add(Me.Label28)
        Me.GroupBox7.Controls.Add(Me.btnCmbForPag)
        Me.GroupBox7.Controls.Add(Me.Label27)
        Me.GroupBox7.Controls.Add(Me.cmbForPag)
        Me.GroupBox7.Controls.Add(Me.Label26)
        Me.GroupBox7.Controls.Add(Me.cmbMetPag)
        Me.GroupBox7.Controls.Add(Me.Label25)
        Me.GroupBox7.Location = New System.Drawing.Point(24, 214)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(720, 54)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        '
        'picFactura
        '
        Me.picFactura.Image = CType(resources.GetObject("picFactura.Image"), System.Drawing.Image)
        Me.picFactura.Location = New System.Drawing.Point(8, 222)
        Me.picFactura.Name = "picFactura"
        Me.picFactura.Size = New System.Drawing.Size(10, 19)
        Me.picFactura.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picFactura.TabIndex = 156
        Me.picFactura.TabStop = False
        Me.picFactura.Visible = False
        '
        'picNotaCred
        '
        Me.picNotaCred.Image = CType(resources.GetObject("picNotaCred.Image"), System.Drawing.Image)
        Me.picNotaCred.Location = New System.Drawing.Point(8, 247)
        Me.picNotaCred.Name = "picNotaCred"
        Me.picNotaCred.Size = New System.Drawing.Size(10, 16)
        Me.picNotaCred.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNotaCred.TabIndex = 157
        Me.picNotaCred.TabStop = False
        Me.picNotaCred.Visible = False
        '
        'picNotaCredito
        '
        Me.picNotaCredito.Image = CType(resources.GetObject("picNotaCredito.Image"), System.Drawing.Image)
        Me.picNotaCredito.Location = New System.Drawing.Point(83, 555)
        Me.picNotaCredito.Name = "picNotaCredito"
        Me.picNotaCredito.Size = New System.Drawing.Size(168, 40)
        Me.picNotaCredito.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNotaCredito.TabIndex = 158
        Me.picNotaCredito.TabStop = False
        Me.picNotaCredito.Visible = False
        '
        'picFacturar
        '
        Me.picFacturar.Image = CType(resources.GetObject("picFacturar.Image"), System.Drawing.Image)
        Me.picFacturar.Location = New System.Drawing.Point(83, 555)
        Me.picFacturar.Name = "picFacturar"
        Me.picFacturar.Size = New System.Drawing.Size(167, 40)
        Me.picFacturar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picFacturar.TabIndex = 159
        Me.picFacturar.TabStop = False
        '
        'lblImporteTexto
        '
        Me.lblImporteTexto.Location = New System.Drawing.Point(295, 577)
        Me.lblImporteTexto.Name = "lblImporteTexto"
        Me.lblImporteTexto.Size = New System.Drawing.Size(345, 29)
        Me.lblImporteTexto.TabIndex = 164
        Me.lblImporteTexto.Text = "CIEN PESOS 00/100"
        '
        'fraIsrIva
        '
        Me.fraIsrIva.Controls.Add(Me.lblRetIva)
        Me.fraIsrIva.Controls.Add(Me.lblRetIvaTit)
        Me.fraIsrIva.Controls.Add(Me.lblRetIsr)
        Me.fraIsrIva.Controls.Add(Me.lblRetIsrTit)
        Me.fraIsrIva.Location = New System.Drawing.Point(176, 474)
        Me.fraIsrIva.Name = "fraIsrIva"
        Me.fraIsrIva.Size = New System.Drawing.Size(170, 47)
        Me.fraIsrIva.TabIndex = 165
        Me.fraIsrIva.TabStop = False
        '
        'fraFactura
        '
        Me.fraFactura.Controls.Add(Me.txtFacCxc)
        Me.fraFactura.Controls.Add(Me.lblFac)
        Me.fraFactura.Controls.Add(Me.lblSer)
        Me.fraFactura.Location = New System.Drawing.Point(274, 521)
        Me.fraFactura.Name = "fraFactura"
        Me.fraFactura.Size = New System.Drawing.Size(192, 31)
        Me.fraFactura.TabIndex = 166
        Me.fraFactura.TabStop = False
        '
        'lblMono
        '
        Me.lblMono.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMono.ForeColor = System.Drawing.Color.Red
        Me.lblMono.Location = New System.Drawing.Point(118, 598)
        Me.lblMono.Name = "lblMono"
        Me.lblMono.Size = New System.Drawing.Size(103, 11)
        Me.lblMono.TabIndex = 169
        Me.lblMono.Text = "MULTIUSUARIO"
        '
        'chkNoTim
        '
        Me.chkNoTim.AutoSize = True
        Me.chkNoTim.Location = New System.Drawing.Point(299, 596)
        Me.chkNoTim.Name = "chkNoTim"
        Me.chkNoTim.Size = New System.Drawing.Size(74, 17)
        Me.chkNoTim.TabIndex = 168
        Me.chkNoTim.Text = "No timbrar"
        Me.chkNoTim.UseVisualStyleBackColor = True
        Me.chkNoTim.Visible = False
        '
        'btnIne
        '
        Me.btnIne.BackgroundImage = CType(resources.GetObject("btnIne.BackgroundImage"), System.Drawing.Image)
        Me.btnIne.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnIne.Location = New System.Drawing.Point(8, 567)
        Me.btnIne.Name = "btnIne"
        Me.btnIne.Size = New System.Drawing.Size(68, 39)
        Me.btnIne.TabIndex = 170
        Me.btnIne.Text = "INE"
        Me.btnIne.UseVisualStyleBackColor = True
        '
        'cmbLoc
        '
        Me.cmbLoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLoc.ForeColor = System.Drawing.Color.Red
        Me.cmbLoc.FormattingEnabled = True
        Me.cmbLoc.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbLoc.Location = New System.Drawing.Point(501, 195)
        Me.cmbLoc.Name = "cmbLoc"
        Me.cmbLoc.Size = New System.Drawing.Size(33, 21)
        Me.cmbLoc.TabIndex = 172
        '
        'lblCred
        '
        Me.lblCred.AutoSize = True
        Me.lblCred.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCred.ForeColor = System.Drawing.Color.Red
        Me.lblCred.Location = New System.Drawing.Point(495, 598)
        Me.lblCred.Name = "lblCred"
        Me.lblCred.Size = New System.Drawing.Size(132, 20)
        Me.lblCred.TabIndex = 165
        Me.lblCred.Text = "Factura a Credito"
        '
        'LblEmp
        '
        Me.LblEmp.AutoEllipsis = True
        Me.LblEmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEmp.ForeColor = System.Drawing.Color.Black
        Me.LblEmp.Location = New System.Drawing.Point(84, 479)
        Me.LblEmp.Name = "LblEmp"
        Me.LblEmp.Size = New System.Drawing.Size(257, 20)
        Me.LblEmp.TabIndex = 183
        Me.LblEmp.Text = "Factura venta diaria  de empleado 0000"
        '
        'LblEmp2
        '
        Me.LblEmp2.AutoEllipsis = True
        Me.LblEmp2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEmp2.ForeColor = System.Drawing.Color.Black
        Me.LblEmp2.Location = New System.Drawing.Point(84, 503)
        Me.LblEmp2.Name = "LblEmp2"
        Me.LblEmp2.Size = New System.Drawing.Size(257, 20)
        Me.LblEmp2.TabIndex = 184
        Me.LblEmp2.Text = "Mario Ruiz Peña"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.NuevoToolStripButton, Me.GuardarToolStripButton1, Me.ImprimirToolStripButton, Me.ToolStripSeparator4, Me.ConsultarPdfStripButton3, Me.NotaToolStripButton, Me.ToolStripSeparator3, Me.ReciboToolStripButton1, Me.MasOpcionesToolStripDropDownButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(754, 44)
        Me.ToolStrip1.TabIndex = 230
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 44)
        '
        'NuevoToolStripButton
        '
        Me.NuevoToolStripButton.Image = CType(resources.GetObject("NuevoToolStripButton.Image"), System.Drawing.Image)
        Me.NuevoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NuevoToolStripButton.Name = "NuevoToolStripButton"
        Me.NuevoToolStripButton.Size = New System.Drawing.Size(46, 41)
        Me.NuevoToolStripButton.Text = "&Nuevo"
        Me.NuevoToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'GuardarToolStripButton1
        '
        Me.GuardarToolStripButton1.Image = CType(resources.GetObject("GuardarToolStripButton1.Image"), System.Drawing.Image)
        Me.GuardarToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GuardarToolStripButton1.Name = "GuardarToolStripButton1"
        Me.GuardarToolStripButton1.Size = New System.Drawing.Size(53, 41)
        Me.GuardarToolStripButton1.Text = "&Guardar"
        Me.GuardarToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.GuardarToolStripButton1.ToolTipText = "Grabar y enviar email"
        '
        'ImprimirToolStripButton
        '
        Me.ImprimirToolStripButton.Image = CType(resources.GetObject("ImprimirToolStripButton.Image"), System.Drawing.Image)
        Me.ImprimirToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImprimirToolStripButton.Name = "ImprimirToolStripButton"
        Me.ImprimirToolStripButton.Size = New System.Drawing.Size(57, 41)
        Me.ImprimirToolStripButton.Text = "&Imprimir"
        Me.ImprimirToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 44)
        '
        'ConsultarPdfStripButton3
        '
        Me.ConsultarPdfStripButton3.Image = CType(resources.GetObject("ConsultarPdfStripButton3.Image"), System.Drawing.Image)
        Me.ConsultarPdfStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConsultarPdfStripButton3.Name = "ConsultarPdfStripButton3"
        Me.ConsultarPdfStripButton3.Size = New System.Drawing.Size(62, 41)
        Me.ConsultarPdfStripButton3.Text = "&Consultar"
        Me.ConsultarPdfStripButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ConsultarPdfStripButton3.ToolTipText = "Consultar facturas Pdf"
        '
        'NotaToolStripButton
        '
        Me.NotaToolStripButton.Image = CType(resources.GetObject("NotaToolStripButton.Image"), System.Drawing.Image)
        Me.NotaToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NotaToolStripButton.Name = "NotaToolStripButton"
        Me.NotaToolStripButton.Size = New System.Drawing.Size(77, 41)
        Me.NotaToolStripButton.Text = "N&ota crédito"
        Me.NotaToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.NotaToolStripButton.ToolTipText = "Nota de crédito"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
        '
        'ReciboToolStripButton1
        '
        Me.ReciboToolStripButton1.Enabled = False
        Me.ReciboToolStripButton1.Image = CType(resources.GetObject("ReciboToolStripButton1.Image"), System.Drawing.Image)
        Me.ReciboToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ReciboToolStripButton1.Name = "ReciboToolStripButton1"
        Me.ReciboToolStripButton1.Size = New System.Drawing.Size(47, 41)
        Me.ReciboToolStripButton1.Text = "&Recibo"
        Me.ReciboToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ReciboToolStripButton1.ToolTipText = "Recibo electrónico de pago"
        '
        'MasOpcionesToolStripDropDownButton1
        '
        Me.MasOpcionesToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MasOpcionesToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClientesToolStripMenuItem, Me.ConceptosToolStripMenuItem, Me.TextoToolStripMenuItem, Me.ValidarToolStripMenuItem, Me.VerificarToolStripMenuItem, Me.AuditoriaDeFacturaciónToolStripMenuItem, Me.RegistrarDllToolStripMenuItem})
        Me.MasOpcionesToolStripDropDownButton1.Image = CType(resources.GetObject("MasOpcionesToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.MasOpcionesToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MasOpcionesToolStripDropDownButton1.Name = "MasOpcionesToolStripDropDownButton1"
        Me.MasOpcionesToolStripDropDownButton1.Size = New System.Drawing.Size(35, 41)
        Me.MasOpcionesToolStripDropDownButton1.Text = "ToolStripDropDownButton1"
        '
        'ClientesToolStripMenuItem
        '
        Me.ClientesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarToolStripMenuItem, Me.AltaDeClientesToolStripMenuItem})
        Me.ClientesToolStripMenuItem.Image = CType(resources.GetObject("ClientesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ClientesToolStripMenuItem.Name = "ClientesToolStripMenuItem"
        Me.ClientesToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ClientesToolStripMenuItem.Text = "&Clientes"
        '
        'ConsultarToolStripMenuItem
        '
        Me.ConsultarToolStripMenuItem.Image = CType(resources.GetObject("ConsultarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ConsultarToolStripMenuItem.Name = "ConsultarToolStripMenuItem"
        Me.ConsultarToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ConsultarToolStripMenuItem.Text = "&Consultar clientes"
        '
        'AltaDeClientesToolStripMenuItem
        '
        Me.AltaDeClientesToolStripMenuItem.Image = CType(resources.GetObject("AltaDeClientesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltaDeClientesToolStripMenuItem.Name = "AltaDeClientesToolStripMenuItem"
        Me.AltaDeClientesToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.AltaDeClientesToolStripMenuItem.Text = "&Alta de clientes"
        '
        'ConceptosToolStripMenuItem
        '
        Me.ConceptosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarConceptosToolStripMenuItem, Me.AltaDeConceptosToolStripMenuItem})
        Me.ConceptosToolStripMenuItem.Image = CType(resources.GetObject("ConceptosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ConceptosToolStripMenuItem.Name = "ConceptosToolStripMenuItem"
        Me.ConceptosToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ConceptosToolStripMenuItem.Text = "C&onceptos"
        '
        'ConsultarConceptosToolStripMenuItem
        '
        Me.ConsultarConceptosToolStripMenuItem.Image = CType(resources.GetObject("ConsultarConceptosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ConsultarConceptosToolStripMenuItem.Name = "ConsultarConceptosToolStripMenuItem"
        Me.ConsultarConceptosToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ConsultarConceptosToolStripMenuItem.Text = "&Consultar conceptos"
        '
        'AltaDeConceptosToolStripMenuItem
        '
        Me.AltaDeConceptosToolStripMenuItem.Image = CType(resources.GetObject("AltaDeConceptosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltaDeConceptosToolStripMenuItem.Name = "AltaDeConceptosToolStripMenuItem"
        Me.AltaDeConceptosToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.AltaDeConceptosToolStripMenuItem.Text = "&Alta de conceptos"
        '
        'TextoToolStripMenuItem
        '
        Me.TextoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgregarTextoAFacturaToolStripMenuItem, Me.QuitarTextDeFacturaToolStripMenuItem})
        Me.TextoToolStripMenuItem.Image = CType(resources.GetObject("TextoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TextoToolStripMenuItem.Name = "TextoToolStripMenuItem"
        Me.TextoToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.TextoToolStripMenuItem.Text = "Texto en factura"
        '
        'AgregarTextoAFacturaToolStripMenuItem
        '
        Me.AgregarTextoAFacturaToolStripMenuItem.Image = CType(resources.GetObject("AgregarTextoAFacturaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AgregarTextoAFacturaToolStripMenuItem.Name = "AgregarTextoAFacturaToolStripMenuItem"
        Me.AgregarTextoAFacturaToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.AgregarTextoAFacturaToolStripMenuItem.Text = "&Agregar texto a factura"
        '
        'QuitarTextDeFacturaToolStripMenuItem
        '
        Me.QuitarTextDeFacturaToolStripMenuItem.Image = CType(resources.GetObject("QuitarTextDeFacturaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.QuitarTextDeFacturaToolStripMenuItem.Name = "QuitarTextDeFacturaToolStripMenuItem"
        Me.QuitarTextDeFacturaToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.QuitarTextDeFacturaToolStripMenuItem.Text = "&Quitar texto de factura"
        '
        'ValidarToolStripMenuItem
        '
        Me.ValidarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ValidarRfcEInformaciónToolStripMenuItem, Me.ValidarcorreoElectrónicoToolStripMenuItem, Me.ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem, Me.ValidarComprobanteFiscalDigitalPorInternetEnSATToolStripMenuItem, Me.PortalToolStripMenuItem, Me.AyudaComoVerificarRfcEnSATToolStripMenuItem1})
        Me.ValidarToolStripMenuItem.Image = CType(resources.GetObject("ValidarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ValidarToolStripMenuItem.Name = "ValidarToolStripMenuItem"
        Me.ValidarToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ValidarToolStripMenuItem.Text = "&Validar"
        '
        'ValidarRfcEInformaciónToolStripMenuItem
        '
        Me.ValidarRfcEInformaciónToolStripMenuItem.Image = CType(resources.GetObject("ValidarRfcEInformaciónToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ValidarRfcEInformaciónToolStripMenuItem.Name = "ValidarRfcEInformaciónToolStripMenuItem"
        Me.ValidarRfcEInformaciónToolStripMenuItem.Size = New System.Drawing.Size(321, 22)
        Me.ValidarRfcEInformaciónToolStripMenuItem.Text = "&RFC "
        '
        'ValidarcorreoElectrónicoToolStripMenuItem
        '
        Me.ValidarcorreoElectrónicoToolStripMenuItem.Image = CType(resources.GetObject("ValidarcorreoElectrónicoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ValidarcorreoElectrónicoToolStripMenuItem.Name = "ValidarcorreoElectrónicoToolStripMenuItem"
        Me.ValidarcorreoElectrónicoToolStripMenuItem.Size = New System.Drawing.Size(321, 22)
        Me.ValidarcorreoElectrónicoToolStripMenuItem.Text = "&correo electrónico"
        '
        'ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem
        '
        Me.ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem.Image = CType(resources.GetObject("ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem.Name = "ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem"
        Me.ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem.Size = New System.Drawing.Size(321, 22)
        Me.ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem.Text = "&Comprobante Fiscal Digital en SAT"
        '
        'ValidarComprobanteFiscalDigitalPorInternetEnSATToolStripMenuItem
        '
        Me.ValidarComprobanteFiscalDigitalPorInternetEnSATToolStripMenuItem.Image = CType(resources.GetObject("ValidarComprobanteFiscalDigitalPorInternetEnSATToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ValidarComprobanteFiscalDigitalPorInternetEnSATToolStripMenuItem.Name = "ValidarComprobanteFiscalDigitalPorInternetEnSATToolStripMenuItem"
        Me.ValidarComprobanteFiscalDigitalPorInternetEnSATToolStripMenuItem.Size = New System.Drawing.Size(321, 22)
        Me.ValidarComprobanteFiscalDigitalPorInternetEnSATToolStripMenuItem.Text = "C&omprobante Fiscal Digital por Internet en SAT"
        '
        'PortalToolStripMenuItem
        '
        Me.PortalToolStripMenuItem.Image = CType(resources.GetObject("PortalToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PortalToolStripMenuItem.Name = "PortalToolStripMenuItem"
        Me.PortalToolStripMenuItem.Size = New System.Drawing.Size(321, 22)
        Me.PortalToolStripMenuItem.Text = "&Portal del SAT"
        '
        'AyudaComoVerificarRfcEnSATToolStripMenuItem1
        '
        Me.AyudaComoVerificarRfcEnSATToolStripMenuItem1.Image = CType(resources.GetObject("AyudaComoVerificarRfcEnSATToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.AyudaComoVerificarRfcEnSATToolStripMenuItem1.Name = "AyudaComoVerificarRfcEnSATToolStripMenuItem1"
        Me.AyudaComoVerificarRfcEnSATToolStripMenuItem1.Size = New System.Drawing.Size(321, 22)
        Me.AyudaComoVerificarRfcEnSATToolStripMenuItem1.Text = "&Ayuda.  Como verificar Rfc en SAT"
        '
        'VerificarToolStripMenuItem
        '
        Me.VerificarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerificarConexiónAinternetToolStripMenuItem1, Me.VerificarXMLToolStripMenuItem1})
        Me.VerificarToolStripMenuItem.Image = CType(resources.GetObject("VerificarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VerificarToolStripMenuItem.Name = "VerificarToolStripMenuItem"
        Me.VerificarToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.VerificarToolStripMenuItem.Text = "&Verificar"
        '
        'VerificarConexiónAinternetToolStripMenuItem1
        '
        Me.VerificarConexiónAinternetToolStripMenuItem1.Image = CType(resources.GetObject("VerificarConexiónAinternetToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.VerificarConexiónAinternetToolStripMenuItem1.Name = "VerificarConexiónAinternetToolStripMenuItem1"
        Me.VerificarConexiónAinternetToolStripMenuItem1.Size = New System.Drawing.Size(177, 22)
        Me.VerificarConexiónAinternetToolStripMenuItem1.Text = "&Conexión a &internet"
        '
        'VerificarXMLToolStripMenuItem1
        '
        Me.VerificarXMLToolStripMenuItem1.Image = CType(resources.GetObject("VerificarXMLToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.VerificarXMLToolStripMenuItem1.Name = "VerificarXMLToolStripMenuItem1"
        Me.VerificarXMLToolStripMenuItem1.Size = New System.Drawing.Size(177, 22)
        Me.VerificarXMLToolStripMenuItem1.Text = "&XML"
        '
        'AuditoriaDeFacturaciónToolStripMenuItem
        '
        Me.AuditoriaDeFacturaciónToolStripMenuItem.Image = CType(resources.GetObject("AuditoriaDeFacturaciónToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AuditoriaDeFacturaciónToolStripMenuItem.Name = "AuditoriaDeFacturaciónToolStripMenuItem"
        Me.AuditoriaDeFacturaciónToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.AuditoriaDeFacturaciónToolStripMenuItem.Text = "A&uditoria de facturación"
        '
        'RegistrarDllToolStripMenuItem
        '
        Me.RegistrarDllToolStripMenuItem.Image = CType(resources.GetObject("RegistrarDllToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RegistrarDllToolStripMenuItem.Name = "RegistrarDllToolStripMenuItem"
        Me.RegistrarDllToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.RegistrarDllToolStripMenuItem.Text = "&Registrar Dll"
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(16, 619)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 231
        Me.PicLogo.TabStop = False
        '
        'frmRfc_FacturaStandard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(754, 671)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.LblEmp)
        Me.Controls.Add(Me.LblEmp2)
        Me.Controls.Add(Me.cmbTimeZone)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.lblTitIeps)
        Me.Controls.Add(Me.cmbLoc)
        Me.Controls.Add(Me.txtMsg)
        Me.Controls.Add(Me.cmbTipRel)
        Me.Controls.Add(Me.lblIeps)
        Me.Controls.Add(Me.lblCred)
        Me.Controls.Add(Me.btnIne)
        Me.Controls.Add(Me.lblDsc)
        Me.Controls.Add(Me.lblLoc)
        Me.Controls.Add(Me.txtDsc)
        Me.Controls.Add(Me.lblMono)
        Me.Controls.Add(Me.chkNoTim)
        Me.Controls.Add(Me.fraIsrIva)
        Me.Controls.Add(Me.fraFactura)
        Me.Controls.Add(Me.fraPropFol)
        Me.Controls.Add(Me.lblMon)
        Me.Controls.Add(Me.lblImporteTexto)
        Me.Controls.Add(Me.PBar1)
        Me.Controls.Add(Me.lblPorcIva)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.picFactura)
        Me.Controls.Add(Me.cmbFecha)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblCopia)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.lblUsuPac)
        Me.Controls.Add(Me.PicCfd)
        Me.Controls.Add(Me.lstResult)
        Me.Controls.Add(Me.lblDemo)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.lblMail)
        Me.Controls.Add(Me.picNotaCred)
        Me.Controls.Add(Me.fraFe)
        Me.Controls.Add(Me.PicFacEle)
        Me.Controls.Add(Me.picNotaCredito)
        Me.Controls.Add(Me.picFacturar)
        Me.Controls.Add(Me.fraAddenda)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_FacturaStandard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Facturar"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.cmnuEve.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.cmbFecha.ResumeLayout(False)
        Me.cmbFecha.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.grdCardex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.fraPropFol.ResumeLayout(False)
        Me.fraPropFol.PerformLayout()
        Me.fraFe.ResumeLayout(False)
        CType(Me.PicFacEle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuConFac.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicCfd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraAddenda.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.picFactura, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNotaCred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNotaCredito, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFacturar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraIsrIva.ResumeLayout(False)
        Me.fraFactura.ResumeLayout(False)
        Me.fraFactura.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
