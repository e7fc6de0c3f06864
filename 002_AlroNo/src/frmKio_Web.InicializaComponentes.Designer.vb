Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar utilizando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKio_Web))
        Me.txtEma = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsConCli = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsAltaCli = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsModPer = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsPar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsValInf = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtSku = New System.Windows.Forms.TextBox()
        Me.PicCfd = New System.Windows.Forms.PictureBox()
        Me.txtRfc = New System.Windows.Forms.TextBox()
        Me.cmnConcepto = New System.Windows.Forms.ContextMenu()
        Me.mcConsultaConcepto = New System.Windows.Forms.MenuItem()
        Me.mcAltaConcepto = New System.Windows.Forms.MenuItem()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lblTot = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblIva = New System.Windows.Forms.Label()
        Me.lblSub = New System.Windows.Forms.Label()
        Me.lblPorcIva = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtPropina = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbSoc = New System.Windows.Forms.ComboBox()
        Me.cmbDiv = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.fraFe = New System.Windows.Forms.GroupBox()
        Me.lblCad = New System.Windows.Forms.Label()
        Me.lblCer = New System.Windows.Forms.Label()
        Me.lblAnoApr = New System.Windows.Forms.Label()
        Me.lblNumApr = New System.Windows.Forms.Label()
        Me.lblFolFin = New System.Windows.Forms.Label()
        Me.lblFolIni = New System.Windows.Forms.Label()
        Me.chkRfc = New System.Windows.Forms.CheckBox()
        Me.btnProp = New System.Windows.Forms.Button()
        Me.txtClaveConcepto = New System.Windows.Forms.TextBox()
        Me.txtCantidad = New System.Windows.Forms.TextBox()
        Me.txtUnitario = New System.Windows.Forms.TextBox()
        Me.lblDescripcionConcepto = New System.Windows.Forms.Label()
        Me.btnBorrar = New System.Windows.Forms.Button()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtMsg = New System.Windows.Forms.TextBox()
        Me.PBar1 = New System.Windows.Forms.ProgressBar()
        Me.cmbSistema = New System.Windows.Forms.ComboBox()
        Me.lblMes = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkProp = New System.Windows.Forms.CheckBox()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblConsumoAnual = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkIva = New System.Windows.Forms.CheckBox()
        Me.chkFacturas = New System.Windows.Forms.CheckBox()
        Me.chkPdf = New System.Windows.Forms.CheckBox()
        Me.chkXml = New System.Windows.Forms.CheckBox()
        Me.lblCopia = New System.Windows.Forms.Label()
        Me.lblMail = New System.Windows.Forms.Label()
        Me.lblDemo = New System.Windows.Forms.Label()
        Me.lblUsuPac = New System.Windows.Forms.Label()
        Me.txtForPag = New ControlTextBoxString.clase_TextBoxString()
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.lblFeSer = New System.Windows.Forms.Label()
        Me.ctxtFolio = New ControlTextBoxString.clase_TextBoxString()
        Me.cmbForPag = New System.Windows.Forms.ComboBox()
        Me.lblFactura = New System.Windows.Forms.Label()
        Me.txtCtaPag = New System.Windows.Forms.TextBox()
        Me.lblReg = New System.Windows.Forms.Label()
        Me.lblAut = New System.Windows.Forms.Label()
        Me.cmbMetPag = New System.Windows.Forms.ComboBox()
        Me.txtRegFis = New ControlTextBoxString.clase_TextBoxString()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblVer = New System.Windows.Forms.Label()
        Me.lblUnidad = New System.Windows.Forms.Label()
        Me.grdCardex = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.txtCli = New System.Windows.Forms.TextBox()
        Me.btnSku = New System.Windows.Forms.Button()
        Me.btnRfc = New System.Windows.Forms.Button()
        Me.txtCiu = New ControlTextBoxString.clase_TextBoxString()
        Me.txtCol = New ControlTextBoxString.clase_TextBoxString()
        Me.txtCalle = New ControlTextBoxString.clase_TextBoxString()
        Me.txtPai = New ControlTextBoxString.clase_TextBoxString()
        Me.txtEdo = New ControlTextBoxString.clase_TextBoxString()
        Me.txtMun = New ControlTextBoxString.clase_TextBoxString()
        Me.txtCodPos = New ControlTextBoxString.clase_TextBoxString()
        Me.btnCan = New System.Windows.Forms.Button()
        Me.btnReg = New System.Windows.Forms.Button()
        Me.btnFac = New System.Windows.Forms.Button()
        Me.txtMetPag = New ControlTextBoxString.clase_TextBoxString()
        Me.cmbRegFis = New System.Windows.Forms.ComboBox()
        Me.cmbUsoCfdi = New System.Windows.Forms.ComboBox()
        Me.btnSoloConsumo = New System.Windows.Forms.Button()
        Me.cmbTimeZone = New System.Windows.Forms.ComboBox()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.fraAddenda = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.fra1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.picFlecha2 = New System.Windows.Forms.PictureBox()
        Me.fra2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.picFlecha3 = New System.Windows.Forms.PictureBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.lblMsgAltMod = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.txtMensaje = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lstResult = New System.Windows.Forms.ListBox()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbFecha = New System.Windows.Forms.GroupBox()
        Me.lblImpFactura = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblExtension = New System.Windows.Forms.Label()
        Me.txtNom = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtNum = New ControlTextBoxString.clase_TextBoxString()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Unidad = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.fra3 = New System.Windows.Forms.GroupBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.picBarra = New System.Windows.Forms.PictureBox()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblVerCfdi33 = New System.Windows.Forms.Label()
        Me.lblUsoCfdi = New System.Windows.Forms.Label()
        Me.cmbLoc = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.LblSuc = New System.Windows.Forms.Label()
        Me.BGWFacSem = New System.ComponentModel.BackgroundWorker()
        Me.PB1 = New System.Windows.Forms.ProgressBar()
        Me.Extension = New AlroNo.DataGridTextBoxColumnNoActiveCell()
        Me.Unitario = New AlroNo.DataGridTextBoxColumnNoActiveCell()
        Me.Cantidad = New AlroNo.DataGridTextBoxColumnNoActiveCell()
        Me.DescripcionConcepto = New AlroNo.DataGridTextBoxColumnNoActiveCell()
        Me.ClaveConcepto = New AlroNo.DataGridTextBoxColumnNoActiveCell()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PicCfd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.fraFe.SuspendLayout()
        CType(Me.grdCardex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraAddenda.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fra1.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFlecha2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fra2.SuspendLayout()
        CType(Me.picFlecha3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmbFecha.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fra3.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        CType(Me.picBarra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtEma
        '
        Me.txtEma.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtEma.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEma.Location = New System.Drawing.Point(181, 184)
        Me.txtEma.MaxLength = 80
        Me.txtEma.Name = "txtEma"
        Me.txtEma.Size = New System.Drawing.Size(646, 24)
        Me.txtEma.TabIndex = 10
        Me.txtEma.Text = "ventas@ejemplo.example"
        Me.ToolTip1.SetToolTip(Me.txtEma, "Correo electrónico al que le será enviada la factura")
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
        'txtSku
        '
        Me.txtSku.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSku.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSku.Location = New System.Drawing.Point(83, 26)
        Me.txtSku.MaxLength = 13
        Me.txtSku.Name = "txtSku"
        Me.txtSku.Size = New System.Drawing.Size(153, 26)
        Me.txtSku.TabIndex = 0
        Me.txtSku.Text = "0000159880508141"
        Me.ToolTip1.SetToolTip(Me.txtSku, "Ingresar numero de ticket")
        '
        'PicCfd
        '
        Me.PicCfd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicCfd.Image = CType(resources.GetObject("PicCfd.Image"), System.Drawing.Image)
        Me.PicCfd.Location = New System.Drawing.Point(539, 40)
        Me.PicCfd.Name = "PicCfd"
        Me.PicCfd.Size = New System.Drawing.Size(52, 52)
        Me.PicCfd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicCfd.TabIndex = 138
        Me.PicCfd.TabStop = False
        '
        'txtRfc
        '
        Me.txtRfc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRfc.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRfc.Location = New System.Drawing.Point(83, 19)
        Me.txtRfc.MaxLength = 13
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Size = New System.Drawing.Size(136, 24)
        Me.txtRfc.TabIndex = 0
        Me.txtRfc.Text = "AAA010101AAA"
        Me.ToolTip1.SetToolTip(Me.txtRfc, "Registro federal de causantes")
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
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lblTot)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Location = New System.Drawing.Point(644, 19)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(192, 40)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        '
        'lblTot
        '
        Me.lblTot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTot.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTot.ForeColor = System.Drawing.Color.Blue
        Me.lblTot.Location = New System.Drawing.Point(75, 11)
        Me.lblTot.Name = "lblTot"
        Me.lblTot.Size = New System.Drawing.Size(108, 23)
        Me.lblTot.TabIndex = 41
        Me.lblTot.Text = "9,999,999.99"
        Me.lblTot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTot, "Total")
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(6, 11)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(69, 23)
        Me.Label21.TabIndex = 36
        Me.Label21.Text = "Importe"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label21, "Total")
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(424, 84)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(69, 23)
        Me.Label20.TabIndex = 35
        Me.Label20.Text = "Iva"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label20, "Iva")
        Me.Label20.Visible = False
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(424, 61)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(69, 23)
        Me.Label19.TabIndex = 34
        Me.Label19.Text = "Subtotal"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label19, "Subtotal")
        Me.Label19.Visible = False
        '
        'lblIva
        '
        Me.lblIva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIva.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIva.Location = New System.Drawing.Point(493, 84)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(108, 23)
        Me.lblIva.TabIndex = 40
        Me.lblIva.Text = "9,999,999.99"
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Iva")
        Me.lblIva.Visible = False
        '
        'lblSub
        '
        Me.lblSub.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSub.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSub.Location = New System.Drawing.Point(493, 61)
        Me.lblSub.Name = "lblSub"
        Me.lblSub.Size = New System.Drawing.Size(108, 23)
        Me.lblSub.TabIndex = 39
        Me.lblSub.Text = "9,999,999.99"
        Me.lblSub.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblSub, "Subtotal")
        Me.lblSub.Visible = False
        '
        'lblPorcIva
        '
        Me.lblPorcIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPorcIva.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPorcIva.Location = New System.Drawing.Point(7, 36)
        Me.lblPorcIva.Name = "lblPorcIva"
        Me.lblPorcIva.Size = New System.Drawing.Size(18, 15)
        Me.lblPorcIva.TabIndex = 42
        Me.lblPorcIva.Text = "11.00"
        Me.lblPorcIva.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPorcIva.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label32)
        Me.GroupBox6.Controls.Add(Me.txtPropina)
        Me.GroupBox6.Location = New System.Drawing.Point(865, 775)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(10, 17)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Visible = False
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(8, 16)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(48, 16)
        Me.Label32.TabIndex = 34
        Me.Label32.Text = "Propina"
        Me.ToolTip1.SetToolTip(Me.Label32, "Propina")
        '
        'txtPropina
        '
        Me.txtPropina.Location = New System.Drawing.Point(72, 12)
        Me.txtPropina.Name = "txtPropina"
        Me.txtPropina.Size = New System.Drawing.Size(80, 20)
        Me.txtPropina.TabIndex = 39
        Me.txtPropina.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPropina, "Propina")
        '
        'cmbSoc
        '
        Me.cmbSoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSoc.Items.AddRange(New Object() {"S001 Sociedad Uno SA", "S003 Sociedad Dos SA", "S005 Sociedad Tres SA", "S006 Sociedad Cuatro SA", "S008 Sociedad Cinco SA de CV", "S015 Sociedad Seis SA", "S021 Sociedad Siete SA", "S022 Sociedad Ocho SA", "S024 Sociedad Nueve SA", "S027 Sociedad Diez SA", "S028 Sociedad Once SA", "S029 Sociedad Doce SA"})
        Me.cmbSoc.Location = New System.Drawing.Point(72, 15)
        Me.cmbSoc.Name = "cmbSoc"
        Me.cmbSoc.Size = New System.Drawing.Size(63, 21)
        Me.cmbSoc.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.cmbSoc, "Sociedad")
        '
        'cmbDiv
        '
        Me.cmbDiv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDiv.Items.AddRange(New Object() {"0000  Sin división", "D002 Unidad Norte", "D003 Unidad Sur", "D018 Unidad Oriente", "D020 Unidad Poniente"})
        Me.cmbDiv.Location = New System.Drawing.Point(203, 17)
        Me.cmbDiv.Name = "cmbDiv"
        Me.cmbDiv.Size = New System.Drawing.Size(54, 21)
        Me.cmbDiv.TabIndex = 41
        Me.ToolTip1.SetToolTip(Me.cmbDiv, "División")
        '
        'Label24
        '
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.Location = New System.Drawing.Point(140, 17)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(65, 21)
        Me.Label24.TabIndex = 40
        Me.Label24.Text = "División"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label24, "DIvisión")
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
        Me.fraFe.Location = New System.Drawing.Point(21, 7)
        Me.fraFe.Name = "fraFe"
        Me.fraFe.Size = New System.Drawing.Size(12, 19)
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
        Me.lblFolIni.Location = New System.Drawing.Point(13, 0)
        Me.lblFolIni.Name = "lblFolIni"
        Me.lblFolIni.Size = New System.Drawing.Size(20, 23)
        Me.lblFolIni.TabIndex = 129
        Me.lblFolIni.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblFolIni, "Folio Inicial")
        Me.lblFolIni.Visible = False
        '
        'chkRfc
        '
        Me.chkRfc.AutoSize = True
        Me.chkRfc.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.chkRfc.Location = New System.Drawing.Point(34, 8)
        Me.chkRfc.Name = "chkRfc"
        Me.chkRfc.Size = New System.Drawing.Size(15, 14)
        Me.chkRfc.TabIndex = 146
        Me.ToolTip1.SetToolTip(Me.chkRfc, "No validar Rfc para este cliente")
        Me.chkRfc.UseVisualStyleBackColor = True
        Me.chkRfc.Visible = False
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
        'txtCantidad
        '
        Me.txtCantidad.Location = New System.Drawing.Point(408, 24)
        Me.txtCantidad.MaxLength = 10
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(96, 20)
        Me.txtCantidad.TabIndex = 33
        Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtCantidad, "Cantidad a facturar - Enter para registrar")
        '
        'txtUnitario
        '
        Me.txtUnitario.Location = New System.Drawing.Point(504, 24)
        Me.txtUnitario.MaxLength = 10
        Me.txtUnitario.Name = "txtUnitario"
        Me.txtUnitario.Size = New System.Drawing.Size(96, 20)
        Me.txtUnitario.TabIndex = 34
        Me.txtUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtUnitario, "Precio unitario - Enter para registrar")
        '
        'lblDescripcionConcepto
        '
        Me.lblDescripcionConcepto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescripcionConcepto.Location = New System.Drawing.Point(80, 24)
        Me.lblDescripcionConcepto.Name = "lblDescripcionConcepto"
        Me.lblDescripcionConcepto.Size = New System.Drawing.Size(322, 20)
        Me.lblDescripcionConcepto.TabIndex = 35
        Me.lblDescripcionConcepto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDescripcionConcepto, "Descripción de conceptos")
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
        'btnModificar
        '
        Me.btnModificar.Image = CType(resources.GetObject("btnModificar.Image"), System.Drawing.Image)
        Me.btnModificar.Location = New System.Drawing.Point(608, 20)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(24, 24)
        Me.btnModificar.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.btnModificar, "Modificar el registro")
        '
        'Label14
        '
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Location = New System.Drawing.Point(80, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(322, 16)
        Me.Label14.TabIndex = 40
        Me.Label14.Text = "Descripción del concepto"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label14, "Descripción del concepto")
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Location = New System.Drawing.Point(48, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(32, 16)
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "No"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label15, "Concepto")
        '
        'Label16
        '
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Location = New System.Drawing.Point(408, 8)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(96, 16)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "Cantidad"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label16, "Cantidad")
        '
        'Label17
        '
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Location = New System.Drawing.Point(504, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 16)
        Me.Label17.TabIndex = 43
        Me.Label17.Text = "Unitario"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label17, "Unitario")
        '
        'txtMsg
        '
        Me.txtMsg.Location = New System.Drawing.Point(87, 9)
        Me.txtMsg.MaxLength = 200
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.Size = New System.Drawing.Size(10, 20)
        Me.txtMsg.TabIndex = 136
        Me.ToolTip1.SetToolTip(Me.txtMsg, "Leyenda o Mensaje en factura")
        Me.txtMsg.Visible = False
        '
        'PBar1
        '
        Me.PBar1.Location = New System.Drawing.Point(76, 27)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(16, 10)
        Me.PBar1.TabIndex = 137
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'cmbSistema
        '
        Me.cmbSistema.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbSistema.Items.AddRange(New Object() {"Standard", "Honorarios"})
        Me.cmbSistema.Location = New System.Drawing.Point(224, 72)
        Me.cmbSistema.Name = "cmbSistema"
        Me.cmbSistema.Size = New System.Drawing.Size(80, 21)
        Me.cmbSistema.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.cmbSistema, "Tipo de Sistema de Facturación")
        '
        'lblMes
        '
        Me.lblMes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMes.ForeColor = System.Drawing.Color.Red
        Me.lblMes.Location = New System.Drawing.Point(187, 32)
        Me.lblMes.Name = "lblMes"
        Me.lblMes.Size = New System.Drawing.Size(29, 20)
        Me.lblMes.TabIndex = 43
        Me.lblMes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblMes, "Mes de facturación")
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Location = New System.Drawing.Point(112, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 16)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Referencia"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label9, "Número de folio alterno. Se asigna al momento de imprimir.")
        '
        'Label11
        '
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Location = New System.Drawing.Point(144, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 16)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Num"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label11, "Formato de factura")
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Location = New System.Drawing.Point(216, 96)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 16)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Facturado"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label12, "Importe anual facturado")
        '
        'chkProp
        '
        Me.chkProp.Location = New System.Drawing.Point(16, 20)
        Me.chkProp.Name = "chkProp"
        Me.chkProp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkProp.Size = New System.Drawing.Size(104, 16)
        Me.chkProp.TabIndex = 46
        Me.chkProp.Text = "Propina incluida"
        Me.chkProp.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkProp, "Propina incluida en venta")
        Me.chkProp.Visible = False
        '
        'lblReferencia
        '
        Me.lblReferencia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReferencia.Location = New System.Drawing.Point(112, 112)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(64, 16)
        Me.lblReferencia.TabIndex = 6
        Me.lblReferencia.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblReferencia, "Número de folio alterno. Se asigna al momento de imprimir.")
        '
        'lblVersion
        '
        Me.lblVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVersion.Location = New System.Drawing.Point(144, 72)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(32, 16)
        Me.lblVersion.TabIndex = 8
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblVersion, "Formato de factura")
        '
        'lblConsumoAnual
        '
        Me.lblConsumoAnual.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblConsumoAnual.ForeColor = System.Drawing.Color.Blue
        Me.lblConsumoAnual.Location = New System.Drawing.Point(216, 112)
        Me.lblConsumoAnual.Name = "lblConsumoAnual"
        Me.lblConsumoAnual.Size = New System.Drawing.Size(88, 16)
        Me.lblConsumoAnual.TabIndex = 9
        Me.lblConsumoAnual.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblConsumoAnual, "Importe anual facturado")
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(187, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 16)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "Mes"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label6, "Mes de facturación")
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Location = New System.Drawing.Point(224, 56)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 16)
        Me.Label13.TabIndex = 45
        Me.Label13.Text = "Facturación"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label13, "Tipo de Sistema de Facturación")
        '
        'chkIva
        '
        Me.chkIva.Location = New System.Drawing.Point(8, 24)
        Me.chkIva.Name = "chkIva"
        Me.chkIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIva.Size = New System.Drawing.Size(88, 16)
        Me.chkIva.TabIndex = 23
        Me.chkIva.Text = "Iva incluido"
        Me.chkIva.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkIva, "Iva incluido")
        '
        'chkFacturas
        '
        Me.chkFacturas.Location = New System.Drawing.Point(8, 8)
        Me.chkFacturas.Name = "chkFacturas"
        Me.chkFacturas.Size = New System.Drawing.Size(96, 16)
        Me.chkFacturas.TabIndex = 22
        Me.chkFacturas.Text = "Exhibe factura"
        Me.ToolTip1.SetToolTip(Me.chkFacturas, "Exhibe la factura en pantalla, antes de imprimir")
        '
        'chkPdf
        '
        Me.chkPdf.AutoSize = True
        Me.chkPdf.ForeColor = System.Drawing.Color.Red
        Me.chkPdf.Location = New System.Drawing.Point(144, 18)
        Me.chkPdf.Name = "chkPdf"
        Me.chkPdf.Size = New System.Drawing.Size(42, 17)
        Me.chkPdf.TabIndex = 144
        Me.chkPdf.Text = "Pdf"
        Me.ToolTip1.SetToolTip(Me.chkPdf, "Enviar factura PDF, por correo electrónico.")
        Me.chkPdf.UseVisualStyleBackColor = True
        '
        'chkXml
        '
        Me.chkXml.AutoSize = True
        Me.chkXml.ForeColor = System.Drawing.Color.Green
        Me.chkXml.Location = New System.Drawing.Point(144, 33)
        Me.chkXml.Name = "chkXml"
        Me.chkXml.Size = New System.Drawing.Size(43, 17)
        Me.chkXml.TabIndex = 145
        Me.chkXml.Text = "Xml"
        Me.ToolTip1.SetToolTip(Me.chkXml, "Enviar comprobante fiscal digital XML, por correo electrónico.")
        Me.chkXml.UseVisualStyleBackColor = True
        '
        'lblCopia
        '
        Me.lblCopia.AutoSize = True
        Me.lblCopia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCopia.ForeColor = System.Drawing.Color.Black
        Me.lblCopia.Location = New System.Drawing.Point(166, 15)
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
        Me.lblMail.Location = New System.Drawing.Point(132, 15)
        Me.lblMail.Name = "lblMail"
        Me.lblMail.Size = New System.Drawing.Size(28, 15)
        Me.lblMail.TabIndex = 134
        Me.lblMail.Text = "Mail"
        Me.ToolTip1.SetToolTip(Me.lblMail, "Correo electrónico activado. ")
        Me.lblMail.Visible = False
        '
        'lblDemo
        '
        Me.lblDemo.AutoSize = True
        Me.lblDemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDemo.ForeColor = System.Drawing.Color.Red
        Me.lblDemo.Location = New System.Drawing.Point(454, 8)
        Me.lblDemo.Name = "lblDemo"
        Me.lblDemo.Size = New System.Drawing.Size(89, 29)
        Me.lblDemo.TabIndex = 149
        Me.lblDemo.Text = "DEMO"
        Me.ToolTip1.SetToolTip(Me.lblDemo, "Demo")
        Me.lblDemo.Visible = False
        '
        'lblUsuPac
        '
        Me.lblUsuPac.AutoSize = True
        Me.lblUsuPac.ForeColor = System.Drawing.Color.Red
        Me.lblUsuPac.Location = New System.Drawing.Point(59, 18)
        Me.lblUsuPac.Name = "lblUsuPac"
        Me.lblUsuPac.Size = New System.Drawing.Size(67, 13)
        Me.lblUsuPac.TabIndex = 142
        Me.lblUsuPac.Text = "Usuario PAC"
        Me.ToolTip1.SetToolTip(Me.lblUsuPac, "Usuario PAC")
        Me.lblUsuPac.Visible = False
        '
        'txtForPag
        '
        Me.txtForPag.Location = New System.Drawing.Point(168, 29)
        Me.txtForPag.MaxLength = 80
        Me.txtForPag.Name = "txtForPag"
        Me.txtForPag.Size = New System.Drawing.Size(14, 20)
        Me.txtForPag.TabIndex = 153
        Me.txtForPag.Text = "PAGO EN UNA SOLA EXHIBICION"
        Me.ToolTip1.SetToolTip(Me.txtForPag, "Forma de Pago")
        Me.txtForPag.Visible = False
        '
        'dtpFecha
        '
        Me.dtpFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha.Location = New System.Drawing.Point(631, 29)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(19, 26)
        Me.dtpFecha.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.dtpFecha, "Fecha de facturación")
        Me.dtpFecha.Visible = False
        '
        'lblFeSer
        '
        Me.lblFeSer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFeSer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFeSer.Location = New System.Drawing.Point(596, 26)
        Me.lblFeSer.Name = "lblFeSer"
        Me.lblFeSer.Size = New System.Drawing.Size(13, 26)
        Me.lblFeSer.TabIndex = 142
        Me.lblFeSer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblFeSer, "Serie")
        Me.lblFeSer.Visible = False
        '
        'ctxtFolio
        '
        Me.ctxtFolio.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ctxtFolio.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctxtFolio.Location = New System.Drawing.Point(586, 26)
        Me.ctxtFolio.MaxLength = 6
        Me.ctxtFolio.Name = "ctxtFolio"
        Me.ctxtFolio.Size = New System.Drawing.Size(10, 26)
        Me.ctxtFolio.TabIndex = 43
        Me.ctxtFolio.Text = "999999"
        Me.ctxtFolio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.ctxtFolio, "Folio de la nota")
        Me.ctxtFolio.Visible = False
        '
        'cmbForPag
        '
        Me.cmbForPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbForPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbForPag.FormattingEnabled = True
        Me.cmbForPag.Items.AddRange(New Object() {"PAGO EN UNA SOLA EXHIBICION", "PAGO EN PARCIALIDADES"})
        Me.cmbForPag.Location = New System.Drawing.Point(129, 31)
        Me.cmbForPag.Name = "cmbForPag"
        Me.cmbForPag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbForPag.Size = New System.Drawing.Size(14, 28)
        Me.cmbForPag.TabIndex = 159
        Me.ToolTip1.SetToolTip(Me.cmbForPag, "Forma de Pago")
        Me.cmbForPag.Visible = False
        '
        'lblFactura
        '
        Me.lblFactura.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFactura.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFactura.ForeColor = System.Drawing.Color.Red
        Me.lblFactura.Location = New System.Drawing.Point(615, 28)
        Me.lblFactura.Name = "lblFactura"
        Me.lblFactura.Size = New System.Drawing.Size(12, 26)
        Me.lblFactura.TabIndex = 5
        Me.lblFactura.Text = "99999999"
        Me.lblFactura.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblFactura, "Número de factura. Se asigna al momento de imprimir.")
        Me.lblFactura.Visible = False
        '
        'txtCtaPag
        '
        Me.txtCtaPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCtaPag.Location = New System.Drawing.Point(570, 25)
        Me.txtCtaPag.MaxLength = 4
        Me.txtCtaPag.Name = "txtCtaPag"
        Me.txtCtaPag.Size = New System.Drawing.Size(14, 26)
        Me.txtCtaPag.TabIndex = 155
        Me.txtCtaPag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtCtaPag, "Número de cuenta de pago")
        Me.txtCtaPag.Visible = False
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReg.Location = New System.Drawing.Point(282, 38)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(15, 10)
        Me.lblReg.TabIndex = 38
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Total registros")
        Me.lblReg.Visible = False
        '
        'lblAut
        '
        Me.lblAut.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAut.ForeColor = System.Drawing.Color.Red
        Me.lblAut.Location = New System.Drawing.Point(37, 16)
        Me.lblAut.Name = "lblAut"
        Me.lblAut.Size = New System.Drawing.Size(16, 15)
        Me.lblAut.TabIndex = 150
        Me.lblAut.Text = "NO AUTORIZADO"
        Me.lblAut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblAut, "No autorizado a facturar")
        Me.lblAut.Visible = False
        '
        'cmbMetPag
        '
        Me.cmbMetPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMetPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMetPag.FormattingEnabled = True
        Me.cmbMetPag.Items.AddRange(New Object() {"EFECTIVO", "TARJETA", "CHEQUE", "TRANSFERENCIA", "NO IDENTIFICADO"})
        Me.cmbMetPag.Location = New System.Drawing.Point(125, 623)
        Me.cmbMetPag.Name = "cmbMetPag"
        Me.cmbMetPag.Size = New System.Drawing.Size(10, 28)
        Me.cmbMetPag.TabIndex = 160
        Me.ToolTip1.SetToolTip(Me.cmbMetPag, "Método de Pago")
        Me.cmbMetPag.Visible = False
        '
        'txtRegFis
        '
        Me.txtRegFis.Location = New System.Drawing.Point(147, 29)
        Me.txtRegFis.MaxLength = 80
        Me.txtRegFis.Name = "txtRegFis"
        Me.txtRegFis.Size = New System.Drawing.Size(15, 20)
        Me.txtRegFis.TabIndex = 161
        Me.txtRegFis.Text = "GENERAL DE LEY PERSONAS MORALES"
        Me.ToolTip1.SetToolTip(Me.txtRegFis, "Régimen Fiscal")
        Me.txtRegFis.Visible = False
        '
        'Label22
        '
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(6, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(25, 14)
        Me.Label22.TabIndex = 44
        Me.Label22.Text = "Cliente"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label22, "Cliente o concepto")
        Me.Label22.Visible = False
        '
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.ForeColor = System.Drawing.Color.Blue
        Me.lblVer.Location = New System.Drawing.Point(209, 34)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(64, 13)
        Me.lblVer.TabIndex = 160
        Me.lblVer.Text = "1.1.1.10501"
        Me.ToolTip1.SetToolTip(Me.lblVer, "Versión")
        Me.lblVer.Visible = False
        '
        'lblUnidad
        '
        Me.lblUnidad.AutoSize = True
        Me.lblUnidad.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUnidad.ForeColor = System.Drawing.Color.Black
        Me.lblUnidad.Location = New System.Drawing.Point(6, 36)
        Me.lblUnidad.Name = "lblUnidad"
        Me.lblUnidad.Size = New System.Drawing.Size(31, 15)
        Me.lblUnidad.TabIndex = 152
        Me.lblUnidad.Text = "Unid"
        Me.ToolTip1.SetToolTip(Me.lblUnidad, "Unidad")
        Me.lblUnidad.Visible = False
        '
        'grdCardex
        '
        Me.grdCardex.CaptionBackColor = System.Drawing.Color.Blue
        Me.grdCardex.CaptionForeColor = System.Drawing.Color.White
        Me.grdCardex.CaptionText = "FACTURA"
        Me.grdCardex.CaptionVisible = False
        Me.grdCardex.DataMember = ""
        Me.grdCardex.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdCardex.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCardex.Location = New System.Drawing.Point(6, 8)
        Me.grdCardex.Name = "grdCardex"
        Me.grdCardex.ReadOnly = True
        Me.grdCardex.Size = New System.Drawing.Size(13, 15)
        Me.grdCardex.TabIndex = 0
        Me.grdCardex.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.grdCardex.TabStop = False
        Me.ToolTip1.SetToolTip(Me.grdCardex, "Click o doble click en registro para modificar")
        Me.grdCardex.Visible = False
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdCardex
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "tblGrid"
        '
        'txtCli
        '
        Me.txtCli.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCli.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtCli.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCli.Location = New System.Drawing.Point(366, 34)
        Me.txtCli.MaxLength = 5
        Me.txtCli.Name = "txtCli"
        Me.txtCli.Size = New System.Drawing.Size(14, 26)
        Me.txtCli.TabIndex = 6
        Me.txtCli.Text = "99999"
        Me.txtCli.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtCli, "Clic derecho para consultar clientes")
        Me.txtCli.Visible = False
        '
        'btnSku
        '
        Me.btnSku.BackColor = System.Drawing.SystemColors.Control
        Me.btnSku.BackgroundImage = CType(resources.GetObject("btnSku.BackgroundImage"), System.Drawing.Image)
        Me.btnSku.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSku.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSku.ForeColor = System.Drawing.Color.White
        Me.btnSku.Location = New System.Drawing.Point(430, 24)
        Me.btnSku.Name = "btnSku"
        Me.btnSku.Size = New System.Drawing.Size(168, 36)
        Me.btnSku.TabIndex = 174
        Me.btnSku.Text = "Buscar Ticket"
        Me.ToolTip1.SetToolTip(Me.btnSku, "Buscar ticket")
        Me.btnSku.UseVisualStyleBackColor = False
        Me.btnSku.Visible = False
        '
        'btnRfc
        '
        Me.btnRfc.BackColor = System.Drawing.SystemColors.Control
        Me.btnRfc.BackgroundImage = CType(resources.GetObject("btnRfc.BackgroundImage"), System.Drawing.Image)
        Me.btnRfc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRfc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRfc.ForeColor = System.Drawing.Color.White
        Me.btnRfc.Location = New System.Drawing.Point(430, 11)
        Me.btnRfc.Name = "btnRfc"
        Me.btnRfc.Size = New System.Drawing.Size(168, 36)
        Me.btnRfc.TabIndex = 173
        Me.btnRfc.Text = "Buscar RFC"
        Me.ToolTip1.SetToolTip(Me.btnRfc, "Buscar RFC")
        Me.btnRfc.UseVisualStyleBackColor = False
        '
        'txtCiu
        '
        Me.txtCiu.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCiu.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCiu.Location = New System.Drawing.Point(181, 88)
        Me.txtCiu.MaxLength = 80
        Me.txtCiu.Name = "txtCiu"
        Me.txtCiu.Size = New System.Drawing.Size(459, 24)
        Me.txtCiu.TabIndex = 5
        Me.txtCiu.Text = "CIUDAD EJEMPLO"
        Me.ToolTip1.SetToolTip(Me.txtCiu, "Ciudad")
        '
        'txtCol
        '
        Me.txtCol.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCol.Location = New System.Drawing.Point(181, 64)
        Me.txtCol.MaxLength = 80
        Me.txtCol.Name = "txtCol"
        Me.txtCol.Size = New System.Drawing.Size(646, 24)
        Me.txtCol.TabIndex = 4
        Me.txtCol.Text = "COLONIA CENTRO"
        Me.ToolTip1.SetToolTip(Me.txtCol, "Colonia")
        '
        'txtCalle
        '
        Me.txtCalle.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCalle.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCalle.Location = New System.Drawing.Point(181, 40)
        Me.txtCalle.MaxLength = 80
        Me.txtCalle.Name = "txtCalle"
        Me.txtCalle.Size = New System.Drawing.Size(459, 24)
        Me.txtCalle.TabIndex = 2
        Me.txtCalle.Text = "CALLE PRINCIPAL "
        Me.ToolTip1.SetToolTip(Me.txtCalle, "Calle")
        '
        'txtPai
        '
        Me.txtPai.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPai.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPai.Location = New System.Drawing.Point(181, 160)
        Me.txtPai.MaxLength = 80
        Me.txtPai.Name = "txtPai"
        Me.txtPai.Size = New System.Drawing.Size(646, 24)
        Me.txtPai.TabIndex = 9
        Me.txtPai.Text = "MEXICO"
        Me.ToolTip1.SetToolTip(Me.txtPai, "País")
        '
        'txtEdo
        '
        Me.txtEdo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEdo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEdo.Location = New System.Drawing.Point(181, 136)
        Me.txtEdo.MaxLength = 80
        Me.txtEdo.Name = "txtEdo"
        Me.txtEdo.Size = New System.Drawing.Size(646, 24)
        Me.txtEdo.TabIndex = 8
        Me.txtEdo.Text = "ESTADO EJEMPLO"
        Me.ToolTip1.SetToolTip(Me.txtEdo, "Estado")
        '
        'txtMun
        '
        Me.txtMun.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMun.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMun.Location = New System.Drawing.Point(181, 112)
        Me.txtMun.MaxLength = 80
        Me.txtMun.Name = "txtMun"
        Me.txtMun.Size = New System.Drawing.Size(646, 24)
        Me.txtMun.TabIndex = 7
        Me.txtMun.Text = "CIUDAD EJEMPLO"
        Me.ToolTip1.SetToolTip(Me.txtMun, "Delegación o Municipio")
        '
        'txtCodPos
        '
        Me.txtCodPos.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodPos.Location = New System.Drawing.Point(752, 88)
        Me.txtCodPos.MaxLength = 10
        Me.txtCodPos.Name = "txtCodPos"
        Me.txtCodPos.Size = New System.Drawing.Size(75, 24)
        Me.txtCodPos.TabIndex = 6
        Me.txtCodPos.Text = "00000"
        Me.ToolTip1.SetToolTip(Me.txtCodPos, "Código postal")
        '
        'btnCan
        '
        Me.btnCan.BackgroundImage = CType(resources.GetObject("btnCan.BackgroundImage"), System.Drawing.Image)
        Me.btnCan.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCan.Location = New System.Drawing.Point(763, 621)
        Me.btnCan.Name = "btnCan"
        Me.btnCan.Size = New System.Drawing.Size(91, 39)
        Me.btnCan.TabIndex = 169
        Me.btnCan.Text = "Cancelar"
        Me.ToolTip1.SetToolTip(Me.btnCan, "Cancelar")
        Me.btnCan.UseVisualStyleBackColor = True
        '
        'btnReg
        '
        Me.btnReg.BackgroundImage = CType(resources.GetObject("btnReg.BackgroundImage"), System.Drawing.Image)
        Me.btnReg.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnReg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReg.Location = New System.Drawing.Point(666, 621)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(91, 39)
        Me.btnReg.TabIndex = 178
        Me.btnReg.Text = "Regresar"
        Me.ToolTip1.SetToolTip(Me.btnReg, "Regresar")
        Me.btnReg.UseVisualStyleBackColor = True
        '
        'btnFac
        '
        Me.btnFac.BackColor = System.Drawing.SystemColors.Control
        Me.btnFac.BackgroundImage = CType(resources.GetObject("btnFac.BackgroundImage"), System.Drawing.Image)
        Me.btnFac.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnFac.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFac.ForeColor = System.Drawing.Color.White
        Me.btnFac.Location = New System.Drawing.Point(445, 579)
        Me.btnFac.Name = "btnFac"
        Me.btnFac.Size = New System.Drawing.Size(168, 51)
        Me.btnFac.TabIndex = 179
        Me.btnFac.Text = "       Facturar         todos los PLUS"
        Me.ToolTip1.SetToolTip(Me.btnFac, "Facturar")
        Me.btnFac.UseVisualStyleBackColor = False
        '
        'txtMetPag
        '
        Me.txtMetPag.Location = New System.Drawing.Point(188, 29)
        Me.txtMetPag.MaxLength = 80
        Me.txtMetPag.Name = "txtMetPag"
        Me.txtMetPag.Size = New System.Drawing.Size(15, 20)
        Me.txtMetPag.TabIndex = 154
        Me.txtMetPag.Text = "EFECTIVO"
        Me.ToolTip1.SetToolTip(Me.txtMetPag, "Método de Pago")
        Me.txtMetPag.Visible = False
        '
        'cmbRegFis
        '
        Me.cmbRegFis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRegFis.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRegFis.FormattingEnabled = True
        Me.cmbRegFis.Location = New System.Drawing.Point(181, 208)
        Me.cmbRegFis.Name = "cmbRegFis"
        Me.cmbRegFis.Size = New System.Drawing.Size(648, 32)
        Me.cmbRegFis.TabIndex = 183
        Me.ToolTip1.SetToolTip(Me.cmbRegFis, "Régimen Fiscal")
        '
        'cmbUsoCfdi
        '
        Me.cmbUsoCfdi.BackColor = System.Drawing.SystemColors.Window
        Me.cmbUsoCfdi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUsoCfdi.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUsoCfdi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbUsoCfdi.FormattingEnabled = True
        Me.cmbUsoCfdi.Location = New System.Drawing.Point(193, 541)
        Me.cmbUsoCfdi.Name = "cmbUsoCfdi"
        Me.cmbUsoCfdi.Size = New System.Drawing.Size(648, 32)
        Me.cmbUsoCfdi.TabIndex = 184
        Me.ToolTip1.SetToolTip(Me.cmbUsoCfdi, "Uso de CFDI")
        '
        'btnSoloConsumo
        '
        Me.btnSoloConsumo.BackColor = System.Drawing.SystemColors.Control
        Me.btnSoloConsumo.BackgroundImage = CType(resources.GetObject("btnSoloConsumo.BackgroundImage"), System.Drawing.Image)
        Me.btnSoloConsumo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSoloConsumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSoloConsumo.ForeColor = System.Drawing.Color.White
        Me.btnSoloConsumo.Location = New System.Drawing.Point(268, 580)
        Me.btnSoloConsumo.Name = "btnSoloConsumo"
        Me.btnSoloConsumo.Size = New System.Drawing.Size(168, 50)
        Me.btnSoloConsumo.TabIndex = 188
        Me.btnSoloConsumo.Text = "           Facturar           sólo consumo"
        Me.ToolTip1.SetToolTip(Me.btnSoloConsumo, "Facturar")
        Me.btnSoloConsumo.UseVisualStyleBackColor = False
        '
        'cmbTimeZone
        '
        Me.cmbTimeZone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeZone.DropDownWidth = 260
        Me.cmbTimeZone.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTimeZone.FormattingEnabled = True
        Me.cmbTimeZone.Location = New System.Drawing.Point(774, 108)
        Me.cmbTimeZone.Name = "cmbTimeZone"
        Me.cmbTimeZone.Size = New System.Drawing.Size(80, 20)
        Me.cmbTimeZone.TabIndex = 193
        Me.ToolTip1.SetToolTip(Me.cmbTimeZone, "Zona Horaria del domicilio fiscal del Emisor ante SAT")
        Me.cmbTimeZone.Visible = False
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
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'fraAddenda
        '
        Me.fraAddenda.Controls.Add(Me.cmbDiv)
        Me.fraAddenda.Controls.Add(Me.Label24)
        Me.fraAddenda.Controls.Add(Me.lblPorcIva)
        Me.fraAddenda.Controls.Add(Me.cmbSoc)
        Me.fraAddenda.Controls.Add(Me.Label23)
        Me.fraAddenda.Location = New System.Drawing.Point(107, 647)
        Me.fraAddenda.Name = "fraAddenda"
        Me.fraAddenda.Size = New System.Drawing.Size(10, 10)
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
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Location = New System.Drawing.Point(222, 26)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(289, 66)
        Me.GroupBox4.TabIndex = 161
        Me.GroupBox4.TabStop = False
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(1, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(277, 13)
        Me.Label8.TabIndex = 108
        Me.Label8.Text = "Gracias por su preferencia..."
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(277, 13)
        Me.Label10.TabIndex = 106
        Me.Label10.Text = "Bienvenido al Sistema de Facturación de"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(9, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(271, 27)
        Me.Label18.TabIndex = 107
        Me.Label18.Text = "EMPRESA EJEMPLO SA de CV"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox6
        '
        Me.PictureBox6.ErrorImage = CType(resources.GetObject("PictureBox6.ErrorImage"), System.Drawing.Image)
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(600, 40)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(239, 40)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 162
        Me.PictureBox6.TabStop = False
        '
        'fra1
        '
        Me.fra1.Controls.Add(Me.Label4)
        Me.fra1.Controls.Add(Me.Label28)
        Me.fra1.Controls.Add(Me.btnSku)
        Me.fra1.Controls.Add(Me.Label7)
        Me.fra1.Controls.Add(Me.Label20)
        Me.fra1.Controls.Add(Me.PictureBox7)
        Me.fra1.Controls.Add(Me.Label19)
        Me.fra1.Controls.Add(Me.PictureBox1)
        Me.fra1.Controls.Add(Me.picFlecha2)
        Me.fra1.Controls.Add(Me.lblIva)
        Me.fra1.Controls.Add(Me.GroupBox5)
        Me.fra1.Controls.Add(Me.lblSub)
        Me.fra1.Controls.Add(Me.txtSku)
        Me.fra1.Location = New System.Drawing.Point(12, 124)
        Me.fra1.Name = "fra1"
        Me.fra1.Size = New System.Drawing.Size(842, 110)
        Me.fra1.TabIndex = 0
        Me.fra1.TabStop = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(27, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 24)
        Me.Label4.TabIndex = 176
        Me.Label4.Text = "Ticket"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Red
        Me.Label28.Location = New System.Drawing.Point(280, 35)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(95, 13)
        Me.Label28.TabIndex = 175
        Me.Label28.Text = "Escanear su ticket"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label7.Location = New System.Drawing.Point(277, 85)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 13)
        Me.Label7.TabIndex = 168
        Me.Label7.Text = "Número de ticket"
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(234, 87)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(41, 11)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox7.TabIndex = 166
        Me.PictureBox7.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(95, 62)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(139, 36)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 165
        Me.PictureBox1.TabStop = False
        '
        'picFlecha2
        '
        Me.picFlecha2.Image = CType(resources.GetObject("picFlecha2.Image"), System.Drawing.Image)
        Me.picFlecha2.Location = New System.Drawing.Point(236, 37)
        Me.picFlecha2.Name = "picFlecha2"
        Me.picFlecha2.Size = New System.Drawing.Size(38, 11)
        Me.picFlecha2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picFlecha2.TabIndex = 164
        Me.picFlecha2.TabStop = False
        '
        'fra2
        '
        Me.fra2.Controls.Add(Me.Label5)
        Me.fra2.Controls.Add(Me.btnRfc)
        Me.fra2.Controls.Add(Me.picFlecha3)
        Me.fra2.Controls.Add(Me.Label44)
        Me.fra2.Controls.Add(Me.txtRfc)
        Me.fra2.Controls.Add(Me.lblMsgAltMod)
        Me.fra2.Location = New System.Drawing.Point(12, 236)
        Me.fra2.Name = "fra2"
        Me.fra2.Size = New System.Drawing.Size(842, 52)
        Me.fra2.TabIndex = 2
        Me.fra2.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(259, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 174
        Me.Label5.Text = "Ingresar RFC"
        '
        'picFlecha3
        '
        Me.picFlecha3.Image = CType(resources.GetObject("picFlecha3.Image"), System.Drawing.Image)
        Me.picFlecha3.Location = New System.Drawing.Point(219, 27)
        Me.picFlecha3.Name = "picFlecha3"
        Me.picFlecha3.Size = New System.Drawing.Size(38, 11)
        Me.picFlecha3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picFlecha3.TabIndex = 172
        Me.picFlecha3.TabStop = False
        '
        'Label44
        '
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(27, 19)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(56, 24)
        Me.Label44.TabIndex = 74
        Me.Label44.Text = "Rfc"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMsgAltMod
        '
        Me.lblMsgAltMod.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgAltMod.Location = New System.Drawing.Point(606, 20)
        Me.lblMsgAltMod.Name = "lblMsgAltMod"
        Me.lblMsgAltMod.Size = New System.Drawing.Size(221, 22)
        Me.lblMsgAltMod.TabIndex = 78
        Me.lblMsgAltMod.Text = "***  Modificar información  ***"
        Me.lblMsgAltMod.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.txtCli)
        Me.GroupBox8.Controls.Add(Me.lblUnidad)
        Me.GroupBox8.Controls.Add(Me.lblVer)
        Me.GroupBox8.Controls.Add(Me.Label22)
        Me.GroupBox8.Controls.Add(Me.txtRegFis)
        Me.GroupBox8.Controls.Add(Me.lblAut)
        Me.GroupBox8.Controls.Add(Me.lblReg)
        Me.GroupBox8.Controls.Add(Me.txtCtaPag)
        Me.GroupBox8.Controls.Add(Me.lblFactura)
        Me.GroupBox8.Controls.Add(Me.cmbForPag)
        Me.GroupBox8.Controls.Add(Me.ctxtFolio)
        Me.GroupBox8.Controls.Add(Me.txtMensaje)
        Me.GroupBox8.Controls.Add(Me.Button1)
        Me.GroupBox8.Controls.Add(Me.lblFeSer)
        Me.GroupBox8.Controls.Add(Me.dtpFecha)
        Me.GroupBox8.Controls.Add(Me.txtMetPag)
        Me.GroupBox8.Controls.Add(Me.txtForPag)
        Me.GroupBox8.Controls.Add(Me.lblUsuPac)
        Me.GroupBox8.Controls.Add(Me.lblDemo)
        Me.GroupBox8.Controls.Add(Me.lblMail)
        Me.GroupBox8.Controls.Add(Me.lblCopia)
        Me.GroupBox8.Controls.Add(Me.PictureBox2)
        Me.GroupBox8.Controls.Add(Me.lstResult)
        Me.GroupBox8.Controls.Add(Me.PicLogo)
        Me.GroupBox8.Location = New System.Drawing.Point(98, 10)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(17, 20)
        Me.GroupBox8.TabIndex = 159
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Visible = False
        '
        'txtMensaje
        '
        Me.txtMensaje.Location = New System.Drawing.Point(290, 11)
        Me.txtMensaje.MaxLength = 250
        Me.txtMensaje.Multiline = True
        Me.txtMensaje.Name = "txtMensaje"
        Me.txtMensaje.Size = New System.Drawing.Size(17, 15)
        Me.txtMensaje.TabIndex = 1
        Me.txtMensaje.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(342, 39)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(10, 10)
        Me.Button1.TabIndex = 2
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(116, 41)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 153
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'lstResult
        '
        Me.lstResult.FormattingEnabled = True
        Me.lstResult.Location = New System.Drawing.Point(425, 10)
        Me.lstResult.Name = "lstResult"
        Me.lstResult.Size = New System.Drawing.Size(19, 17)
        Me.lstResult.TabIndex = 141
        Me.lstResult.Visible = False
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(73, 30)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(19, 21)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 36
        Me.PicLogo.TabStop = False
        Me.PicLogo.Visible = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.PictureBox3)
        Me.GroupBox7.Controls.Add(Me.Label27)
        Me.GroupBox7.Controls.Add(Me.Label26)
        Me.GroupBox7.Controls.Add(Me.Label25)
        Me.GroupBox7.Controls.Add(Me.Label2)
        Me.GroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(71, 9)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(15, 17)
        Me.GroupBox7.TabIndex = 151
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Procedimiento para Facturar"
        Me.GroupBox7.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(165, 17)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(49, 63)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 4
        Me.PictureBox3.TabStop = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Red
        Me.Label27.Location = New System.Drawing.Point(12, 62)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(110, 15)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "4. Imprimir Factura"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Red
        Me.Label26.Location = New System.Drawing.Point(12, 47)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(148, 15)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "3. Verificar su información"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Red
        Me.Label25.Location = New System.Drawing.Point(12, 32)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(147, 15)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "2. Escanear SKU su ticket"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(12, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(148, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "1. Ingresar su RFC y Enter"
        '
        'cmbFecha
        '
        Me.cmbFecha.Controls.Add(Me.chkXml)
        Me.cmbFecha.Controls.Add(Me.chkPdf)
        Me.cmbFecha.Controls.Add(Me.Label13)
        Me.cmbFecha.Controls.Add(Me.Label6)
        Me.cmbFecha.Controls.Add(Me.lblImpFactura)
        Me.cmbFecha.Controls.Add(Me.lblConsumoAnual)
        Me.cmbFecha.Controls.Add(Me.lblVersion)
        Me.cmbFecha.Controls.Add(Me.lblReferencia)
        Me.cmbFecha.Controls.Add(Me.chkProp)
        Me.cmbFecha.Controls.Add(Me.Label12)
        Me.cmbFecha.Controls.Add(Me.Label11)
        Me.cmbFecha.Controls.Add(Me.Label9)
        Me.cmbFecha.Controls.Add(Me.lblMes)
        Me.cmbFecha.Controls.Add(Me.cmbSistema)
        Me.cmbFecha.Location = New System.Drawing.Point(6, 24)
        Me.cmbFecha.Name = "cmbFecha"
        Me.cmbFecha.Size = New System.Drawing.Size(22, 13)
        Me.cmbFecha.TabIndex = 1
        Me.cmbFecha.TabStop = False
        Me.cmbFecha.Visible = False
        '
        'lblImpFactura
        '
        Me.lblImpFactura.Location = New System.Drawing.Point(144, 16)
        Me.lblImpFactura.Name = "lblImpFactura"
        Me.lblImpFactura.Size = New System.Drawing.Size(8, 16)
        Me.lblImpFactura.TabIndex = 16
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkFacturas)
        Me.GroupBox2.Controls.Add(Me.chkIva)
        Me.GroupBox2.Location = New System.Drawing.Point(31, 22)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(18, 13)
        Me.GroupBox2.TabIndex = 47
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.btnModificar)
        Me.GroupBox3.Controls.Add(Me.lblExtension)
        Me.GroupBox3.Controls.Add(Me.btnBorrar)
        Me.GroupBox3.Controls.Add(Me.lblDescripcionConcepto)
        Me.GroupBox3.Controls.Add(Me.txtUnitario)
        Me.GroupBox3.Controls.Add(Me.txtCantidad)
        Me.GroupBox3.Controls.Add(Me.txtClaveConcepto)
        Me.GroupBox3.Controls.Add(Me.btnProp)
        Me.GroupBox3.Location = New System.Drawing.Point(55, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(10, 15)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Visible = False
        '
        'lblExtension
        '
        Me.lblExtension.Location = New System.Drawing.Point(704, 24)
        Me.lblExtension.Name = "lblExtension"
        Me.lblExtension.Size = New System.Drawing.Size(24, 20)
        Me.lblExtension.TabIndex = 38
        Me.lblExtension.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNom
        '
        Me.txtNom.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNom.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNom.Location = New System.Drawing.Point(181, 16)
        Me.txtNom.MaxLength = 250
        Me.txtNom.Name = "txtNom"
        Me.txtNom.Size = New System.Drawing.Size(646, 24)
        Me.txtNom.TabIndex = 1
        Me.txtNom.Text = "EMPRESA EJEMPLO SA DE CV"
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(9, 184)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(171, 24)
        Me.Label33.TabIndex = 94
        Me.Label33.Text = "Correo electrónico"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(9, 160)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(171, 24)
        Me.Label34.TabIndex = 92
        Me.Label34.Text = "País"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(9, 136)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(171, 24)
        Me.Label35.TabIndex = 89
        Me.Label35.Text = "Estado"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(9, 112)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(171, 24)
        Me.Label37.TabIndex = 88
        Me.Label37.Text = "Delegación o Municipio"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(641, 88)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(111, 24)
        Me.Label38.TabIndex = 86
        Me.Label38.Text = "Código Postal"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(9, 88)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(171, 24)
        Me.Label39.TabIndex = 83
        Me.Label39.Text = "Ciudad o Localidad"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(9, 64)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(171, 24)
        Me.Label40.TabIndex = 82
        Me.Label40.Text = "Colonia"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNum
        '
        Me.txtNum.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNum.Location = New System.Drawing.Point(752, 40)
        Me.txtNum.MaxLength = 10
        Me.txtNum.Name = "txtNum"
        Me.txtNum.Size = New System.Drawing.Size(75, 24)
        Me.txtNum.TabIndex = 3
        Me.txtNum.Text = "123"
        '
        'Label41
        '
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(641, 40)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(111, 24)
        Me.Label41.TabIndex = 80
        Me.Label41.Text = "Número"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(9, 40)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(171, 24)
        Me.Label42.TabIndex = 78
        Me.Label42.Text = "Calle"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(9, 16)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(171, 24)
        Me.Label43.TabIndex = 76
        Me.Label43.Text = "Nombre o razón social"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(-759, 1036)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(65, 23)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox8.TabIndex = 165
        Me.PictureBox8.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(254, 646)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(371, 13)
        Me.Label1.TabIndex = 106
        Me.Label1.Text = "Al facturar, le llegará a su correo electrónico la factura en formatos Pdf y XML"
        '
        'Unidad
        '
        Me.Unidad.Format = ""
        Me.Unidad.FormatInfo = Nothing
        Me.Unidad.HeaderText = "Unidad"
        Me.Unidad.MappingName = "aUnidad"
        Me.Unidad.NullText = ""
        Me.Unidad.Width = 60
        '
        'fra3
        '
        Me.fra3.Controls.Add(Me.Label30)
        Me.fra3.Controls.Add(Me.Label43)
        Me.fra3.Controls.Add(Me.txtNom)
        Me.fra3.Controls.Add(Me.txtEma)
        Me.fra3.Controls.Add(Me.txtCiu)
        Me.fra3.Controls.Add(Me.Label33)
        Me.fra3.Controls.Add(Me.Label42)
        Me.fra3.Controls.Add(Me.txtPai)
        Me.fra3.Controls.Add(Me.cmbRegFis)
        Me.fra3.Controls.Add(Me.txtCol)
        Me.fra3.Controls.Add(Me.Label34)
        Me.fra3.Controls.Add(Me.txtCalle)
        Me.fra3.Controls.Add(Me.txtEdo)
        Me.fra3.Controls.Add(Me.Label40)
        Me.fra3.Controls.Add(Me.Label35)
        Me.fra3.Controls.Add(Me.Label39)
        Me.fra3.Controls.Add(Me.txtMun)
        Me.fra3.Controls.Add(Me.Label41)
        Me.fra3.Controls.Add(Me.txtNum)
        Me.fra3.Controls.Add(Me.Label38)
        Me.fra3.Controls.Add(Me.Label37)
        Me.fra3.Controls.Add(Me.txtCodPos)
        Me.fra3.Location = New System.Drawing.Point(12, 288)
        Me.fra3.Name = "fra3"
        Me.fra3.Size = New System.Drawing.Size(842, 247)
        Me.fra3.TabIndex = 173
        Me.fra3.TabStop = False
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(9, 208)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(171, 32)
        Me.Label30.TabIndex = 153
        Me.Label30.Text = "Régimen fiscal"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(186, 100)
        Me.PictureBox5.TabIndex = 174
        Me.PictureBox5.TabStop = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Red
        Me.Label29.Location = New System.Drawing.Point(658, 591)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(194, 13)
        Me.Label29.TabIndex = 177
        Me.Label29.Text = "Revise bien sus datos antes de facturar"
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(618, 592)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(38, 11)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox9.TabIndex = 176
        Me.PictureBox9.TabStop = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.grdCardex)
        Me.GroupBox9.Controls.Add(Me.fraFe)
        Me.GroupBox9.Controls.Add(Me.PBar1)
        Me.GroupBox9.Controls.Add(Me.chkRfc)
        Me.GroupBox9.Controls.Add(Me.GroupBox2)
        Me.GroupBox9.Controls.Add(Me.GroupBox3)
        Me.GroupBox9.Controls.Add(Me.GroupBox7)
        Me.GroupBox9.Controls.Add(Me.GroupBox8)
        Me.GroupBox9.Controls.Add(Me.cmbFecha)
        Me.GroupBox9.Controls.Add(Me.txtMsg)
        Me.GroupBox9.Location = New System.Drawing.Point(12, 579)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(124, 43)
        Me.GroupBox9.TabIndex = 180
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Visible = False
        '
        'picBarra
        '
        Me.picBarra.ErrorImage = CType(resources.GetObject("picBarra.ErrorImage"), System.Drawing.Image)
        Me.picBarra.Image = CType(resources.GetObject("picBarra.Image"), System.Drawing.Image)
        Me.picBarra.Location = New System.Drawing.Point(162, 611)
        Me.picBarra.Name = "picBarra"
        Me.picBarra.Size = New System.Drawing.Size(186, 19)
        Me.picBarra.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBarra.TabIndex = 181
        Me.picBarra.TabStop = False
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.ForeColor = System.Drawing.Color.Red
        Me.lblMsg.Location = New System.Drawing.Point(607, 83)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(227, 13)
        Me.lblMsg.TabIndex = 182
        Me.lblMsg.Text = "SOLO PUEDE FACTURAR NOTAS DEL MES"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblVerCfdi33
        '
        Me.lblVerCfdi33.AutoSize = True
        Me.lblVerCfdi33.ForeColor = System.Drawing.Color.Red
        Me.lblVerCfdi33.Location = New System.Drawing.Point(675, 99)
        Me.lblVerCfdi33.Name = "lblVerCfdi33"
        Me.lblVerCfdi33.Size = New System.Drawing.Size(84, 13)
        Me.lblVerCfdi33.TabIndex = 185
        Me.lblVerCfdi33.Text = "Versión Cfdi  3.3"
        Me.lblVerCfdi33.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblUsoCfdi
        '
        Me.lblUsoCfdi.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsoCfdi.ForeColor = System.Drawing.Color.Red
        Me.lblUsoCfdi.Location = New System.Drawing.Point(21, 541)
        Me.lblUsoCfdi.Name = "lblUsoCfdi"
        Me.lblUsoCfdi.Size = New System.Drawing.Size(171, 32)
        Me.lblUsoCfdi.TabIndex = 186
        Me.lblUsoCfdi.Text = "Uso de CFDI"
        Me.lblUsoCfdi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbLoc
        '
        Me.cmbLoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLoc.ForeColor = System.Drawing.Color.Red
        Me.cmbLoc.FormattingEnabled = True
        Me.cmbLoc.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbLoc.Location = New System.Drawing.Point(153, 631)
        Me.cmbLoc.Name = "cmbLoc"
        Me.cmbLoc.Size = New System.Drawing.Size(33, 21)
        Me.cmbLoc.TabIndex = 187
        Me.cmbLoc.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(276, 629)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(148, 13)
        Me.Label3.TabIndex = 189
        Me.Label3.Text = "No autorizado. Ivas diferentes"
        Me.Label3.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(19, 621)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(64, 13)
        Me.Label31.TabIndex = 190
        Me.Label31.Text = "1.2.0.10501"
        '
        'LblSuc
        '
        Me.LblSuc.ForeColor = System.Drawing.Color.Red
        Me.LblSuc.Location = New System.Drawing.Point(607, 26)
        Me.LblSuc.Name = "LblSuc"
        Me.LblSuc.Size = New System.Drawing.Size(227, 13)
        Me.LblSuc.TabIndex = 191
        Me.LblSuc.Text = "Sucursal 001"
        Me.LblSuc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'BGWFacSem
        '
        Me.BGWFacSem.WorkerReportsProgress = True
        Me.BGWFacSem.WorkerSupportsCancellation = True
        '
        'PB1
        '
        Me.PB1.Location = New System.Drawing.Point(12, 662)
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(842, 10)
        Me.PB1.Step = 1
        Me.PB1.TabIndex = 192
        '
        'Extension
        '
        Me.Extension.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Extension.Format = "#,##0.00"
        Me.Extension.FormatInfo = Nothing
        Me.Extension.HeaderText = "Total  .  "
        Me.Extension.MappingName = "aExtension"
        Me.Extension.NullText = ""
        Me.Extension.ReadOnly = True
        Me.Extension.Width = 95
        '
        'Unitario
        '
        Me.Unitario.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Unitario.Format = "#,##0.00"
        Me.Unitario.FormatInfo = Nothing
        Me.Unitario.HeaderText = "Unitario  .   "
        Me.Unitario.MappingName = "aUnitario"
        Me.Unitario.NullText = ""
        Me.Unitario.ReadOnly = True
        Me.Unitario.Width = 95
        '
        'Cantidad
        '
        Me.Cantidad.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Cantidad.Format = "#,##0"
        Me.Cantidad.FormatInfo = Nothing
        Me.Cantidad.HeaderText = "Cantidad"
        Me.Cantidad.MappingName = "aCantidad"
        Me.Cantidad.NullText = ""
        Me.Cantidad.ReadOnly = True
        Me.Cantidad.Width = 90
        '
        'DescripcionConcepto
        '
        Me.DescripcionConcepto.Format = ""
        Me.DescripcionConcepto.FormatInfo = Nothing
        Me.DescripcionConcepto.HeaderText = "                    Descripción"
        Me.DescripcionConcepto.MappingName = "aDescripcion"
        Me.DescripcionConcepto.NullText = ""
        Me.DescripcionConcepto.ReadOnly = True
        Me.DescripcionConcepto.Width = 293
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
        Me.ClaveConcepto.Width = 55
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(14, 638)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(52, 22)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 194
        Me.PictureBox4.TabStop = False
        '
        'frmKio_Web
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(862, 671)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.cmbTimeZone)
        Me.Controls.Add(Me.PB1)
        Me.Controls.Add(Me.LblSuc)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSoloConsumo)
        Me.Controls.Add(Me.cmbLoc)
        Me.Controls.Add(Me.lblUsoCfdi)
        Me.Controls.Add(Me.cmbUsoCfdi)
        Me.Controls.Add(Me.lblVerCfdi33)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.picBarra)
        Me.Controls.Add(Me.btnFac)
        Me.Controls.Add(Me.btnReg)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.cmbMetPag)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.btnCan)
        Me.Controls.Add(Me.PictureBox9)
        Me.Controls.Add(Me.PicCfd)
        Me.Controls.Add(Me.fra1)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.fra3)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.fra2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.fraAddenda)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKio_Web"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación Electrónica  -  KIOSCO DE FACTURACION"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PicCfd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.fraFe.ResumeLayout(False)
        CType(Me.grdCardex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraAddenda.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fra1.ResumeLayout(False)
        Me.fra1.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFlecha2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fra2.ResumeLayout(False)
        Me.fra2.PerformLayout()
        CType(Me.picFlecha3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmbFecha.ResumeLayout(False)
        Me.cmbFecha.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fra3.ResumeLayout(False)
        Me.fra3.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.picBarra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
