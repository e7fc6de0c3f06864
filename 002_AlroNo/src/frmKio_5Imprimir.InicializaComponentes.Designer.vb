Partial Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKio_5Imprimir))
        Me.lblMetPag = New System.Windows.Forms.Label
        Me.lblCtaPag = New System.Windows.Forms.Label
        Me.cmbMetPag = New System.Windows.Forms.ComboBox
        Me.txtCtaPag = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.btnRfc = New System.Windows.Forms.Button
        Me.btnAltCli = New System.Windows.Forms.Button
        Me.txtCli = New System.Windows.Forms.TextBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsConCli = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsAltaCli = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsModPer = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsPar = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsValInf = New System.Windows.Forms.ToolStripMenuItem
        Me.btnImprimir = New System.Windows.Forms.Button
        Me.Label28 = New System.Windows.Forms.Label
        Me.txtSku = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.btnCanc = New System.Windows.Forms.Button
        Me.ctxtFolio = New ControlTextBoxString.clase_TextBoxString
        Me.lblFeSer = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.lblCiudad = New System.Windows.Forms.Label
        Me.PicCfd = New System.Windows.Forms.PictureBox
        Me.lblColonia = New System.Windows.Forms.Label
        Me.lblDireccion = New System.Windows.Forms.Label
        Me.lblNombre = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblFactura = New System.Windows.Forms.Label
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker
        Me.Label5 = New System.Windows.Forms.Label
        Me.PicFacEle = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtClaveRfc = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.cmbForPag = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.chkRfc = New System.Windows.Forms.CheckBox
        Me.chkProp = New System.Windows.Forms.CheckBox
        Me.cmbSistema = New System.Windows.Forms.ComboBox
        Me.cmbFecha = New System.Windows.Forms.GroupBox
        Me.chkXml = New System.Windows.Forms.CheckBox
        Me.chkPdf = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkFacturas = New System.Windows.Forms.CheckBox
        Me.chkIva = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblImpFactura = New System.Windows.Forms.Label
        Me.lblConsumoAnual = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblReferencia = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblMes = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.btnModificar = New System.Windows.Forms.Button
        Me.lblExtension = New System.Windows.Forms.Label
        Me.btnBorrar = New System.Windows.Forms.Button
        Me.lblDescripcionConcepto = New System.Windows.Forms.Label
        Me.txtUnitario = New System.Windows.Forms.TextBox
        Me.txtCantidad = New System.Windows.Forms.TextBox
        Me.txtClaveConcepto = New System.Windows.Forms.TextBox
        Me.cmnConcepto = New System.Windows.Forms.ContextMenu
        Me.mcConsultaConcepto = New System.Windows.Forms.MenuItem
        Me.mcAltaConcepto = New System.Windows.Forms.MenuItem
        Me.btnProp = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.grdCardex = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.ClaveConcepto = New AlroNo.DataGridTextBoxColumnNoActiveCell
        Me.DescripcionConcepto = New AlroNo.DataGridTextBoxColumnNoActiveCell
        Me.Cantidad = New AlroNo.DataGridTextBoxColumnNoActiveCell
        Me.Unidad = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Unitario = New AlroNo.DataGridTextBoxColumnNoActiveCell
        Me.Extension = New AlroNo.DataGridTextBoxColumnNoActiveCell
        Me.TabIva = New System.Windows.Forms.DataGridTextBoxColumn
        Me.txtMensaje = New System.Windows.Forms.TextBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblPorcIva = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.lblIva = New System.Windows.Forms.Label
        Me.lblSubtotal = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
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
        Me.lblCopia = New System.Windows.Forms.Label
        Me.lblMail = New System.Windows.Forms.Label
        Me.txtMsg = New System.Windows.Forms.TextBox
        Me.PBar1 = New System.Windows.Forms.ProgressBar
        Me.cmbSoc = New System.Windows.Forms.ComboBox
        Me.cmbDiv = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.lblUsuPac = New System.Windows.Forms.Label
        Me.lblDemo = New System.Windows.Forms.Label
        Me.lblAut = New System.Windows.Forms.Label
        Me.lblVer = New System.Windows.Forms.Label
        Me.txtForPag = New ControlTextBoxString.clase_TextBoxString
        Me.txtMetPag = New ControlTextBoxString.clase_TextBoxString
        Me.txtRegFis = New ControlTextBoxString.clase_TextBoxString
        Me.lblUnidad = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.lblTicket = New System.Windows.Forms.Label
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.fraAddenda = New System.Windows.Forms.GroupBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.lstResult = New System.Windows.Forms.ListBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnTeclado = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.lblFecha = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.lblEma = New System.Windows.Forms.Label
        Me.lblRfc = New System.Windows.Forms.Label
        Me.lblMetPago = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.picLogoCli = New System.Windows.Forms.PictureBox
        Me.lblEmpresa = New System.Windows.Forms.Label
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnEnviar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PicCfd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicFacEle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmbFecha.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.grdCardex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.fraFe.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraAddenda.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.picLogoCli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMetPag
        '
        Me.lblMetPag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMetPag.Location = New System.Drawing.Point(961, 383)
        Me.lblMetPag.Name = "lblMetPag"
        Me.lblMetPag.Size = New System.Drawing.Size(39, 16)
        Me.lblMetPag.TabIndex = 162
        Me.lblMetPag.Text = "Método de pago"
        Me.lblMetPag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblMetPag, "Método de pago")
        Me.lblMetPag.Visible = False
        '
        'lblCtaPag
        '
        Me.lblCtaPag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCtaPag.Location = New System.Drawing.Point(961, 428)
        Me.lblCtaPag.Name = "lblCtaPag"
        Me.lblCtaPag.Size = New System.Drawing.Size(39, 16)
        Me.lblCtaPag.TabIndex = 161
        Me.lblCtaPag.Text = "4 últimos dígitos"
        Me.lblCtaPag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCtaPag, "Número de cuenta de pago")
        Me.lblCtaPag.Visible = False
        '
        'cmbMetPag
        '
        Me.cmbMetPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMetPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMetPag.FormattingEnabled = True
        Me.cmbMetPag.Items.AddRange(New Object() {"EFECTIVO", "TARJETA DE CREDITO", "TARJETA DE DEBITO", "CHEQUE NOMINATIVO", "TRANSFERENCIA ELECTRONICA DE FONDOS", "CREDITO DE SERVICIOS", "NO IDENTIFICADO"})
        Me.cmbMetPag.Location = New System.Drawing.Point(961, 400)
        Me.cmbMetPag.Name = "cmbMetPag"
        Me.cmbMetPag.Size = New System.Drawing.Size(39, 28)
        Me.cmbMetPag.TabIndex = 160
        Me.ToolTip1.SetToolTip(Me.cmbMetPag, "Método de Pago")
        Me.cmbMetPag.Visible = False
        '
        'txtCtaPag
        '
        Me.txtCtaPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCtaPag.Location = New System.Drawing.Point(961, 445)
        Me.txtCtaPag.MaxLength = 4
        Me.txtCtaPag.Name = "txtCtaPag"
        Me.txtCtaPag.Size = New System.Drawing.Size(39, 26)
        Me.txtCtaPag.TabIndex = 155
        Me.txtCtaPag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtCtaPag, "Número de cuenta de pago")
        Me.txtCtaPag.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 131)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 25)
        Me.Label1.TabIndex = 151
        Me.Label1.Text = "E-MAIL"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.Label1, "Ciudad")
        '
        'txtEmail
        '
        Me.txtEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtEmail.Enabled = False
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(971, 590)
        Me.txtEmail.MaxLength = 80
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(29, 26)
        Me.txtEmail.TabIndex = 7
        Me.txtEmail.Text = "ventas@empresa.example"
        Me.ToolTip1.SetToolTip(Me.txtEmail, "Correo electrónico al que le será enviada la factura")
        Me.txtEmail.Visible = False
        '
        'btnRfc
        '
        Me.btnRfc.BackColor = System.Drawing.Color.Blue
        Me.btnRfc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRfc.ForeColor = System.Drawing.Color.White
        Me.btnRfc.Location = New System.Drawing.Point(961, 348)
        Me.btnRfc.Name = "btnRfc"
        Me.btnRfc.Size = New System.Drawing.Size(39, 25)
        Me.btnRfc.TabIndex = 149
        Me.btnRfc.Text = "RFC  anterior"
        Me.ToolTip1.SetToolTip(Me.btnRfc, "Presionar para exhibir el Rfc anterior")
        Me.btnRfc.UseVisualStyleBackColor = False
        Me.btnRfc.Visible = False
        '
        'btnAltCli
        '
        Me.btnAltCli.BackColor = System.Drawing.Color.Orange
        Me.btnAltCli.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAltCli.ForeColor = System.Drawing.Color.White
        Me.btnAltCli.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAltCli.Location = New System.Drawing.Point(961, 324)
        Me.btnAltCli.Name = "btnAltCli"
        Me.btnAltCli.Size = New System.Drawing.Size(39, 25)
        Me.btnAltCli.TabIndex = 10
        Me.btnAltCli.Text = "Alta de cliente"
        Me.btnAltCli.UseVisualStyleBackColor = False
        Me.btnAltCli.Visible = False
        '
        'txtCli
        '
        Me.txtCli.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCli.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtCli.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCli.Location = New System.Drawing.Point(960, 31)
        Me.txtCli.MaxLength = 5
        Me.txtCli.Name = "txtCli"
        Me.txtCli.Size = New System.Drawing.Size(39, 26)
        Me.txtCli.TabIndex = 6
        Me.txtCli.Text = "99999"
        Me.txtCli.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtCli, "Clic derecho para consultar clientes")
        Me.txtCli.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsConCli, Me.cmsAltaCli, Me.cmsModPer, Me.cmsPar, Me.ToolStripMenuItem1, Me.cmsValInf})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(179, 120)
        '
        'cmsConCli
        '
        Me.cmsConCli.Name = "cmsConCli"
        Me.cmsConCli.Size = New System.Drawing.Size(178, 22)
        Me.cmsConCli.Text = "&Consultar Clientes"
        '
        'cmsAltaCli
        '
        Me.cmsAltaCli.Name = "cmsAltaCli"
        Me.cmsAltaCli.Size = New System.Drawing.Size(178, 22)
        Me.cmsAltaCli.Text = "&Alta de Clientes"
        '
        'cmsModPer
        '
        Me.cmsModPer.Name = "cmsModPer"
        Me.cmsModPer.Size = New System.Drawing.Size(178, 22)
        Me.cmsModPer.Text = "&Modificar Período"
        '
        'cmsPar
        '
        Me.cmsPar.Name = "cmsPar"
        Me.cmsPar.Size = New System.Drawing.Size(178, 22)
        Me.cmsPar.Text = "&Parámetros"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(175, 6)
        '
        'cmsValInf
        '
        Me.cmsValInf.Name = "cmsValInf"
        Me.cmsValInf.Size = New System.Drawing.Size(178, 22)
        Me.cmsValInf.Text = "&Validar Información"
        '
        'btnImprimir
        '
        Me.btnImprimir.BackgroundImage = CType(resources.GetObject("btnImprimir.BackgroundImage"), System.Drawing.Image)
        Me.btnImprimir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImprimir.Image = CType(resources.GetObject("btnImprimir.Image"), System.Drawing.Image)
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnImprimir.Location = New System.Drawing.Point(477, 576)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(167, 91)
        Me.btnImprimir.TabIndex = 4
        Me.btnImprimir.Text = "                         IMPRIMIR Y ENVIAR POR CORREO ELECTRONICO"
        Me.btnImprimir.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(960, 58)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(39, 26)
        Me.Label28.TabIndex = 145
        Me.Label28.Text = "SKU"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label28, "Registro federal de causantes")
        Me.Label28.Visible = False
        '
        'txtSku
        '
        Me.txtSku.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSku.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSku.Location = New System.Drawing.Point(960, 84)
        Me.txtSku.MaxLength = 13
        Me.txtSku.Name = "txtSku"
        Me.txtSku.Size = New System.Drawing.Size(39, 26)
        Me.txtSku.TabIndex = 1
        Me.txtSku.Text = "002670726112"
        Me.ToolTip1.SetToolTip(Me.txtSku, "Código de Barras")
        Me.txtSku.Visible = False
        '
        'Label18
        '
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(960, 158)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(39, 20)
        Me.Label18.TabIndex = 143
        Me.Label18.Text = "Serie"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label18, "Formato de factura")
        Me.Label18.Visible = False
        '
        'btnCanc
        '
        Me.btnCanc.BackColor = System.Drawing.Color.Yellow
        Me.btnCanc.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCanc.Location = New System.Drawing.Point(961, 297)
        Me.btnCanc.Name = "btnCanc"
        Me.btnCanc.Size = New System.Drawing.Size(39, 28)
        Me.btnCanc.TabIndex = 11
        Me.btnCanc.Text = "Cancelar"
        Me.btnCanc.UseVisualStyleBackColor = False
        Me.btnCanc.Visible = False
        '
        'ctxtFolio
        '
        Me.ctxtFolio.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ctxtFolio.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctxtFolio.Location = New System.Drawing.Point(960, 132)
        Me.ctxtFolio.MaxLength = 6
        Me.ctxtFolio.Name = "ctxtFolio"
        Me.ctxtFolio.Size = New System.Drawing.Size(39, 26)
        Me.ctxtFolio.TabIndex = 43
        Me.ctxtFolio.Text = "999999"
        Me.ctxtFolio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.ctxtFolio, "Folio de la nota")
        Me.ctxtFolio.Visible = False
        '
        'lblFeSer
        '
        Me.lblFeSer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFeSer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFeSer.Location = New System.Drawing.Point(960, 179)
        Me.lblFeSer.Name = "lblFeSer"
        Me.lblFeSer.Size = New System.Drawing.Size(39, 26)
        Me.lblFeSer.TabIndex = 142
        Me.lblFeSer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblFeSer, "Serie")
        Me.lblFeSer.Visible = False
        '
        'Label31
        '
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(960, 111)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(39, 20)
        Me.Label31.TabIndex = 35
        Me.Label31.Text = "Folio Nota"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label31, "Folio de la nota")
        Me.Label31.Visible = False
        '
        'lblCiudad
        '
        Me.lblCiudad.AutoSize = True
        Me.lblCiudad.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCiudad.Location = New System.Drawing.Point(129, 113)
        Me.lblCiudad.Name = "lblCiudad"
        Me.lblCiudad.Size = New System.Drawing.Size(85, 20)
        Me.lblCiudad.TabIndex = 6
        Me.lblCiudad.Text = "CIUDAD EJEMPLO"
        Me.lblCiudad.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCiudad, "Ciudad")
        '
        'PicCfd
        '
        Me.PicCfd.Image = CType(resources.GetObject("PicCfd.Image"), System.Drawing.Image)
        Me.PicCfd.Location = New System.Drawing.Point(54, 46)
        Me.PicCfd.Name = "PicCfd"
        Me.PicCfd.Size = New System.Drawing.Size(86, 58)
        Me.PicCfd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicCfd.TabIndex = 138
        Me.PicCfd.TabStop = False
        Me.PicCfd.Visible = False
        '
        'lblColonia
        '
        Me.lblColonia.AutoSize = True
        Me.lblColonia.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColonia.Location = New System.Drawing.Point(129, 90)
        Me.lblColonia.Name = "lblColonia"
        Me.lblColonia.Size = New System.Drawing.Size(184, 20)
        Me.lblColonia.TabIndex = 5
        Me.lblColonia.Text = "COLONIA CENTRO"
        Me.lblColonia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblColonia, "Colonia o fraccionamiento")
        '
        'lblDireccion
        '
        Me.lblDireccion.AutoSize = True
        Me.lblDireccion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDireccion.Location = New System.Drawing.Point(129, 67)
        Me.lblDireccion.Name = "lblDireccion"
        Me.lblDireccion.Size = New System.Drawing.Size(222, 20)
        Me.lblDireccion.TabIndex = 4
        Me.lblDireccion.Text = "CALLE EJEMPLO 123"
        Me.lblDireccion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDireccion, "Domicilio del cliente")
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombre.Location = New System.Drawing.Point(129, 44)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(236, 20)
        Me.lblNombre.TabIndex = 3
        Me.lblNombre.Text = "EMPRESA EJEMPLO SA DE CV"
        Me.lblNombre.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.lblNombre, "Nombre del cliente")
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(10, 108)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 25)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "CIUDAD"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.Label7, "Ciudad")
        '
        'lblFactura
        '
        Me.lblFactura.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFactura.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFactura.ForeColor = System.Drawing.Color.Red
        Me.lblFactura.Location = New System.Drawing.Point(961, 225)
        Me.lblFactura.Name = "lblFactura"
        Me.lblFactura.Size = New System.Drawing.Size(39, 26)
        Me.lblFactura.TabIndex = 5
        Me.lblFactura.Text = "99999999"
        Me.lblFactura.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblFactura, "Número de factura. Se asigna al momento de imprimir.")
        Me.lblFactura.Visible = False
        '
        'dtpFecha
        '
        Me.dtpFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha.Location = New System.Drawing.Point(960, 271)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(39, 26)
        Me.dtpFecha.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.dtpFecha, "Fecha de facturación")
        Me.dtpFecha.Visible = False
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(10, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 25)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "COLONIA"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.Label5, "Colonia o fraccionamiento")
        '
        'PicFacEle
        '
        Me.PicFacEle.Image = CType(resources.GetObject("PicFacEle.Image"), System.Drawing.Image)
        Me.PicFacEle.Location = New System.Drawing.Point(30, 19)
        Me.PicFacEle.Name = "PicFacEle"
        Me.PicFacEle.Size = New System.Drawing.Size(141, 26)
        Me.PicFacEle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicFacEle.TabIndex = 133
        Me.PicFacEle.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicFacEle, "Facturación electrónica activada")
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 25)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "DIRECCION"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.Label4, "Domicilio del cliente")
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 25)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "NOMBRE"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.Label3, "Nombre del cliente")
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(960, 205)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 20)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Factura"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label8, "Número de factura. Se asigna al momento de imprimir.")
        Me.Label8.Visible = False
        '
        'txtClaveRfc
        '
        Me.txtClaveRfc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtClaveRfc.Enabled = False
        Me.txtClaveRfc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveRfc.Location = New System.Drawing.Point(971, 556)
        Me.txtClaveRfc.MaxLength = 20
        Me.txtClaveRfc.Name = "txtClaveRfc"
        Me.txtClaveRfc.Size = New System.Drawing.Size(29, 26)
        Me.txtClaveRfc.TabIndex = 0
        Me.txtClaveRfc.Text = "AAA010101AAA"
        Me.txtClaveRfc.Visible = False
        '
        'Label10
        '
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(961, 251)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 20)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Fecha"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label10, "Fecha de facturación")
        Me.Label10.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(989, 373)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(10, 10)
        Me.Button1.TabIndex = 2
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'cmbForPag
        '
        Me.cmbForPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbForPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbForPag.FormattingEnabled = True
        Me.cmbForPag.Items.AddRange(New Object() {"PAGO EN UNA SOLA EXHIBICION", "PAGO EN PARCIALIDADES"})
        Me.cmbForPag.Location = New System.Drawing.Point(985, 493)
        Me.cmbForPag.Name = "cmbForPag"
        Me.cmbForPag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbForPag.Size = New System.Drawing.Size(14, 28)
        Me.cmbForPag.TabIndex = 159
        Me.ToolTip1.SetToolTip(Me.cmbForPag, "Forma de Pago")
        Me.cmbForPag.Visible = False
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
        'chkRfc
        '
        Me.chkRfc.AutoSize = True
        Me.chkRfc.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.chkRfc.Location = New System.Drawing.Point(269, 11)
        Me.chkRfc.Name = "chkRfc"
        Me.chkRfc.Size = New System.Drawing.Size(15, 14)
        Me.chkRfc.TabIndex = 146
        Me.ToolTip1.SetToolTip(Me.chkRfc, "No validar Rfc para este cliente")
        Me.chkRfc.UseVisualStyleBackColor = True
        Me.chkRfc.Visible = False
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
        'cmbFecha
        '
        Me.cmbFecha.Controls.Add(Me.chkXml)
        Me.cmbFecha.Controls.Add(Me.chkPdf)
        Me.cmbFecha.Controls.Add(Me.GroupBox2)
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
        Me.cmbFecha.Location = New System.Drawing.Point(208, 11)
        Me.cmbFecha.Name = "cmbFecha"
        Me.cmbFecha.Size = New System.Drawing.Size(22, 20)
        Me.cmbFecha.TabIndex = 1
        Me.cmbFecha.TabStop = False
        Me.cmbFecha.Visible = False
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkFacturas)
        Me.GroupBox2.Controls.Add(Me.chkIva)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 40)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(120, 48)
        Me.GroupBox2.TabIndex = 47
        Me.GroupBox2.TabStop = False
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
        'lblImpFactura
        '
        Me.lblImpFactura.Location = New System.Drawing.Point(144, 16)
        Me.lblImpFactura.Name = "lblImpFactura"
        Me.lblImpFactura.Size = New System.Drawing.Size(8, 16)
        Me.lblImpFactura.TabIndex = 16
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
        Me.GroupBox3.Location = New System.Drawing.Point(236, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(27, 20)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Visible = False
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
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.grdCardex)
        Me.GroupBox4.Location = New System.Drawing.Point(116, 331)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(758, 140)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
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
        Me.grdCardex.Location = New System.Drawing.Point(8, 12)
        Me.grdCardex.Name = "grdCardex"
        Me.grdCardex.ReadOnly = True
        Me.grdCardex.Size = New System.Drawing.Size(744, 122)
        Me.grdCardex.TabIndex = 0
        Me.grdCardex.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.grdCardex.TabStop = False
        Me.ToolTip1.SetToolTip(Me.grdCardex, "Click o doble click en registro para modificar")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdCardex
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.ClaveConcepto, Me.DescripcionConcepto, Me.Cantidad, Me.Unidad, Me.Unitario, Me.Extension, Me.TabIva})
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "tblGrid"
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
        'Unidad
        '
        Me.Unidad.Format = ""
        Me.Unidad.FormatInfo = Nothing
        Me.Unidad.HeaderText = "Unidad"
        Me.Unidad.MappingName = "aUnidad"
        Me.Unidad.NullText = ""
        Me.Unidad.Width = 60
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
        'TabIva
        '
        Me.TabIva.Format = ""
        Me.TabIva.FormatInfo = Nothing
        Me.TabIva.MappingName = "aTabIva"
        Me.TabIva.NullText = ""
        Me.TabIva.Width = 20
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
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lblTotal)
        Me.GroupBox5.Controls.Add(Me.lblPorcIva)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.lblIva)
        Me.GroupBox5.Controls.Add(Me.lblSubtotal)
        Me.GroupBox5.Location = New System.Drawing.Point(650, 472)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(224, 96)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        '
        'lblTotal
        '
        Me.lblTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(100, 62)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(112, 23)
        Me.lblTotal.TabIndex = 41
        Me.lblTotal.Text = "999,999.99"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblTotal, "Total")
        '
        'lblPorcIva
        '
        Me.lblPorcIva.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPorcIva.Location = New System.Drawing.Point(43, 39)
        Me.lblPorcIva.Name = "lblPorcIva"
        Me.lblPorcIva.Size = New System.Drawing.Size(57, 23)
        Me.lblPorcIva.TabIndex = 42
        Me.lblPorcIva.Text = "11.00"
        Me.lblPorcIva.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(8, 62)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(92, 23)
        Me.Label21.TabIndex = 36
        Me.Label21.Text = "Total"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label21, "Total")
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(8, 39)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(35, 23)
        Me.Label20.TabIndex = 35
        Me.Label20.Text = "Iva"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label20, "Iva")
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(8, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(92, 23)
        Me.Label19.TabIndex = 34
        Me.Label19.Text = "Subtotal"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label19, "Subtotal")
        '
        'lblIva
        '
        Me.lblIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIva.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIva.Location = New System.Drawing.Point(100, 39)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(112, 23)
        Me.lblIva.TabIndex = 40
        Me.lblIva.Text = "999,999.99"
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Iva")
        '
        'lblSubtotal
        '
        Me.lblSubtotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSubtotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubtotal.Location = New System.Drawing.Point(100, 16)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(112, 23)
        Me.lblSubtotal.TabIndex = 39
        Me.lblSubtotal.Text = "999,999.99"
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblSubtotal, "Subtotal")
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
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReg.Location = New System.Drawing.Point(120, 476)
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
        Me.fraFe.Location = New System.Drawing.Point(338, 12)
        Me.fraFe.Name = "fraFe"
        Me.fraFe.Size = New System.Drawing.Size(30, 20)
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
        Me.lblFolIni.Size = New System.Drawing.Size(29, 15)
        Me.lblFolIni.TabIndex = 129
        Me.lblFolIni.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblFolIni, "Folio Inicial")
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
        'txtMsg
        '
        Me.txtMsg.Location = New System.Drawing.Point(377, 8)
        Me.txtMsg.MaxLength = 200
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.Size = New System.Drawing.Size(12, 20)
        Me.txtMsg.TabIndex = 136
        Me.ToolTip1.SetToolTip(Me.txtMsg, "Leyenda o Mensaje en factura")
        Me.txtMsg.Visible = False
        '
        'PBar1
        '
        Me.PBar1.Location = New System.Drawing.Point(395, 9)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(24, 16)
        Me.PBar1.TabIndex = 137
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'cmbSoc
        '
        Me.cmbSoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSoc.Items.AddRange(New Object() {"S001 Empresa Uno SA", "S003 Empresa Tres SA", "S005 Empresa Cinco SA", "S006 Empresa Seis SA", "S008 Empresa Ocho SA de CV", "S015 Empresa Quince SA", "S021 Empresa Veintiuno SA", "S022 Empresa Veintidos SA", "S024 Empresa Veinticuatro SA", "S027 Empresa Veintisiete SA", "S028 Empresa Veintiocho SA", "S029 Empresa Veintinueve SA"})
        Me.cmbSoc.Location = New System.Drawing.Point(72, 15)
        Me.cmbSoc.Name = "cmbSoc"
        Me.cmbSoc.Size = New System.Drawing.Size(63, 21)
        Me.cmbSoc.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.cmbSoc, "Sociedad")
        '
        'cmbDiv
        '
        Me.cmbDiv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDiv.Items.AddRange(New Object() {"0000  Sin división", "D002 Unidad Norte", "D003 Unidad Sur", "D018 Unidad Este", "D020 Unidad Oeste"})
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
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.ForeColor = System.Drawing.Color.Blue
        Me.lblVer.Location = New System.Drawing.Point(12, 618)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(64, 13)
        Me.lblVer.TabIndex = 160
        Me.lblVer.Text = "1.1.1.10501"
        Me.ToolTip1.SetToolTip(Me.lblVer, "Versión")
        '
        'txtForPag
        '
        Me.txtForPag.Location = New System.Drawing.Point(970, 472)
        Me.txtForPag.MaxLength = 80
        Me.txtForPag.Name = "txtForPag"
        Me.txtForPag.Size = New System.Drawing.Size(14, 20)
        Me.txtForPag.TabIndex = 153
        Me.txtForPag.Text = "PAGO EN UNA SOLA EXHIBICION"
        Me.ToolTip1.SetToolTip(Me.txtForPag, "Forma de Pago")
        Me.txtForPag.Visible = False
        '
        'txtMetPag
        '
        Me.txtMetPag.Location = New System.Drawing.Point(985, 472)
        Me.txtMetPag.MaxLength = 80
        Me.txtMetPag.Name = "txtMetPag"
        Me.txtMetPag.Size = New System.Drawing.Size(15, 20)
        Me.txtMetPag.TabIndex = 154
        Me.txtMetPag.Text = "EFECTIVO"
        Me.ToolTip1.SetToolTip(Me.txtMetPag, "Método de Pago")
        Me.txtMetPag.Visible = False
        '
        'txtRegFis
        '
        Me.txtRegFis.Location = New System.Drawing.Point(955, 472)
        Me.txtRegFis.MaxLength = 80
        Me.txtRegFis.Name = "txtRegFis"
        Me.txtRegFis.Size = New System.Drawing.Size(15, 20)
        Me.txtRegFis.TabIndex = 161
        Me.txtRegFis.Text = "GENERAL DE LEY PERSONAS MORALES"
        Me.ToolTip1.SetToolTip(Me.txtRegFis, "Régimen Fiscal")
        Me.txtRegFis.Visible = False
        '
        'lblUnidad
        '
        Me.lblUnidad.AutoSize = True
        Me.lblUnidad.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUnidad.ForeColor = System.Drawing.Color.Black
        Me.lblUnidad.Location = New System.Drawing.Point(132, 36)
        Me.lblUnidad.Name = "lblUnidad"
        Me.lblUnidad.Size = New System.Drawing.Size(31, 15)
        Me.lblUnidad.TabIndex = 152
        Me.lblUnidad.Text = "Unid"
        Me.ToolTip1.SetToolTip(Me.lblUnidad, "Unidad")
        Me.lblUnidad.Visible = False
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(10, 13)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(107, 25)
        Me.Label29.TabIndex = 152
        Me.Label29.Text = "RFC"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label29, "Nombre del cliente")
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(216, 212)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(117, 20)
        Me.Label34.TabIndex = 154
        Me.Label34.Text = "AAA010101AAA"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label34, "Nombre del cliente")
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Red
        Me.Label33.Location = New System.Drawing.Point(585, 13)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(81, 25)
        Me.Label33.TabIndex = 156
        Me.Label33.Text = "TICKET"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.Label33, "Número de ticket")
        '
        'lblTicket
        '
        Me.lblTicket.AutoSize = True
        Me.lblTicket.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTicket.ForeColor = System.Drawing.Color.Red
        Me.lblTicket.Location = New System.Drawing.Point(672, 18)
        Me.lblTicket.Name = "lblTicket"
        Me.lblTicket.Size = New System.Drawing.Size(45, 20)
        Me.lblTicket.TabIndex = 157
        Me.lblTicket.Text = "1234"
        Me.lblTicket.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.lblTicket, "Número de ticket")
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
        Me.fraAddenda.Controls.Add(Me.cmbSoc)
        Me.fraAddenda.Controls.Add(Me.Label23)
        Me.fraAddenda.Location = New System.Drawing.Point(313, 12)
        Me.fraAddenda.Name = "fraAddenda"
        Me.fraAddenda.Size = New System.Drawing.Size(19, 19)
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
        Me.lstResult.Location = New System.Drawing.Point(425, 10)
        Me.lstResult.Name = "lstResult"
        Me.lstResult.Size = New System.Drawing.Size(19, 17)
        Me.lstResult.TabIndex = 141
        Me.lstResult.Visible = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.PictureBox3)
        Me.GroupBox7.Controls.Add(Me.Label27)
        Me.GroupBox7.Controls.Add(Me.Label26)
        Me.GroupBox7.Controls.Add(Me.Label25)
        Me.GroupBox7.Controls.Add(Me.Label2)
        Me.GroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(361, 37)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(182, 17)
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
        'btnTeclado
        '
        Me.btnTeclado.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTeclado.Location = New System.Drawing.Point(958, 524)
        Me.btnTeclado.Name = "btnTeclado"
        Me.btnTeclado.Size = New System.Drawing.Size(42, 26)
        Me.btnTeclado.TabIndex = 152
        Me.btnTeclado.Text = "Teclado"
        Me.btnTeclado.UseVisualStyleBackColor = True
        Me.btnTeclado.Visible = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.lblUnidad)
        Me.GroupBox8.Controls.Add(Me.Label22)
        Me.GroupBox8.Controls.Add(Me.lblAut)
        Me.GroupBox8.Controls.Add(Me.txtMensaje)
        Me.GroupBox8.Controls.Add(Me.fraAddenda)
        Me.GroupBox8.Controls.Add(Me.lblUsuPac)
        Me.GroupBox8.Controls.Add(Me.lblDemo)
        Me.GroupBox8.Controls.Add(Me.GroupBox7)
        Me.GroupBox8.Controls.Add(Me.lblMail)
        Me.GroupBox8.Controls.Add(Me.lblCopia)
        Me.GroupBox8.Controls.Add(Me.lstResult)
        Me.GroupBox8.Controls.Add(Me.cmbFecha)
        Me.GroupBox8.Controls.Add(Me.PBar1)
        Me.GroupBox8.Controls.Add(Me.txtMsg)
        Me.GroupBox8.Controls.Add(Me.GroupBox3)
        Me.GroupBox8.Controls.Add(Me.PicLogo)
        Me.GroupBox8.Controls.Add(Me.chkRfc)
        Me.GroupBox8.Controls.Add(Me.fraFe)
        Me.GroupBox8.Location = New System.Drawing.Point(958, 493)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(26, 28)
        Me.GroupBox8.TabIndex = 159
        Me.GroupBox8.TabStop = False
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(269, 27)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(19, 21)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 36
        Me.PicLogo.TabStop = False
        Me.PicLogo.Visible = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.lblFecha)
        Me.GroupBox9.Controls.Add(Me.Label35)
        Me.GroupBox9.Controls.Add(Me.lblTicket)
        Me.GroupBox9.Controls.Add(Me.Label33)
        Me.GroupBox9.Controls.Add(Me.lblEma)
        Me.GroupBox9.Controls.Add(Me.Label34)
        Me.GroupBox9.Controls.Add(Me.lblRfc)
        Me.GroupBox9.Controls.Add(Me.Label29)
        Me.GroupBox9.Controls.Add(Me.lblMetPago)
        Me.GroupBox9.Controls.Add(Me.Label30)
        Me.GroupBox9.Controls.Add(Me.Label3)
        Me.GroupBox9.Controls.Add(Me.Label4)
        Me.GroupBox9.Controls.Add(Me.Label5)
        Me.GroupBox9.Controls.Add(Me.Label1)
        Me.GroupBox9.Controls.Add(Me.Label7)
        Me.GroupBox9.Controls.Add(Me.lblNombre)
        Me.GroupBox9.Controls.Add(Me.lblDireccion)
        Me.GroupBox9.Controls.Add(Me.lblColonia)
        Me.GroupBox9.Controls.Add(Me.lblCiudad)
        Me.GroupBox9.Location = New System.Drawing.Point(116, 128)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(758, 197)
        Me.GroupBox9.TabIndex = 162
        Me.GroupBox9.TabStop = False
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFecha.Location = New System.Drawing.Point(657, 174)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(89, 20)
        Me.lblFecha.TabIndex = 159
        Me.lblFecha.Text = "28/03/2013"
        Me.lblFecha.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(574, 174)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(77, 20)
        Me.Label35.TabIndex = 158
        Me.Label35.Text = "FECHA"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblEma
        '
        Me.lblEma.AutoSize = True
        Me.lblEma.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEma.Location = New System.Drawing.Point(129, 136)
        Me.lblEma.Name = "lblEma"
        Me.lblEma.Size = New System.Drawing.Size(169, 20)
        Me.lblEma.TabIndex = 155
        Me.lblEma.Text = "ventas@empresa.example"
        Me.lblEma.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRfc
        '
        Me.lblRfc.AutoSize = True
        Me.lblRfc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRfc.ForeColor = System.Drawing.Color.Black
        Me.lblRfc.Location = New System.Drawing.Point(129, 18)
        Me.lblRfc.Name = "lblRfc"
        Me.lblRfc.Size = New System.Drawing.Size(129, 20)
        Me.lblRfc.TabIndex = 153
        Me.lblRfc.Text = "AAA010101AAA"
        Me.lblRfc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMetPago
        '
        Me.lblMetPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMetPago.Location = New System.Drawing.Point(189, 169)
        Me.lblMetPago.Name = "lblMetPago"
        Me.lblMetPago.Size = New System.Drawing.Size(164, 25)
        Me.lblMetPago.TabIndex = 5
        Me.lblMetPago.Text = "TARJETA  1234"
        Me.lblMetPago.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(10, 169)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(169, 25)
        Me.Label30.TabIndex = 4
        Me.Label30.Text = "METODO DE PAGO"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PicCfd)
        Me.GroupBox1.Controls.Add(Me.PicFacEle)
        Me.GroupBox1.Controls.Add(Me.picLogoCli)
        Me.GroupBox1.Controls.Add(Me.lblEmpresa)
        Me.GroupBox1.Controls.Add(Me.PictureBox5)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(977, 110)
        Me.GroupBox1.TabIndex = 163
        Me.GroupBox1.TabStop = False
        '
        'picLogoCli
        '
        Me.picLogoCli.Image = CType(resources.GetObject("picLogoCli.Image"), System.Drawing.Image)
        Me.picLogoCli.Location = New System.Drawing.Point(812, 11)
        Me.picLogoCli.Name = "picLogoCli"
        Me.picLogoCli.Size = New System.Drawing.Size(159, 92)
        Me.picLogoCli.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLogoCli.TabIndex = 15
        Me.picLogoCli.TabStop = False
        '
        'lblEmpresa
        '
        Me.lblEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpresa.Location = New System.Drawing.Point(160, 70)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(652, 33)
        Me.lblEmpresa.TabIndex = 11
        Me.lblEmpresa.Text = "Label2"
        Me.lblEmpresa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(247, 19)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(495, 48)
        Me.PictureBox5.TabIndex = 0
        Me.PictureBox5.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 634)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(64, 24)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 164
        Me.PictureBox1.TabStop = False
        '
        'btnEnviar
        '
        Me.btnEnviar.BackgroundImage = CType(resources.GetObject("btnEnviar.BackgroundImage"), System.Drawing.Image)
        Me.btnEnviar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnEnviar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnviar.Image = CType(resources.GetObject("btnEnviar.Image"), System.Drawing.Image)
        Me.btnEnviar.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnviar.Location = New System.Drawing.Point(666, 577)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(167, 90)
        Me.btnEnviar.TabIndex = 165
        Me.btnEnviar.Text = "                               SOLO ENVIAR POR CORREO ELECTRONICO"
        Me.btnEnviar.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnEnviar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.BackgroundImage = CType(resources.GetObject("btnCancelar.BackgroundImage"), System.Drawing.Image)
        Me.btnCancelar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.Location = New System.Drawing.Point(134, 578)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(167, 80)
        Me.btnCancelar.TabIndex = 166
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(162, 480)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(482, 88)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(832, 577)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(41, 79)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 167
        Me.PictureBox4.TabStop = False
        '
        'frmKio_5Imprimir
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1000, 671)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtClaveRfc)
        Me.Controls.Add(Me.btnEnviar)
        Me.Controls.Add(Me.lblMetPag)
        Me.Controls.Add(Me.txtSku)
        Me.Controls.Add(Me.txtCli)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.lblCtaPag)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.cmbMetPag)
        Me.Controls.Add(Me.txtCtaPag)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.btnRfc)
        Me.Controls.Add(Me.txtRegFis)
        Me.Controls.Add(Me.cmbForPag)
        Me.Controls.Add(Me.lblVer)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.txtMetPag)
        Me.Controls.Add(Me.btnTeclado)
        Me.Controls.Add(Me.txtForPag)
        Me.Controls.Add(Me.btnAltCli)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.lblFactura)
        Me.Controls.Add(Me.ctxtFolio)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.btnCanc)
        Me.Controls.Add(Me.lblFeSer)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.dtpFecha)
        Me.Controls.Add(Me.Label8)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKio_5Imprimir"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KIOSCO DE FACTURACION  - IMPRIMIR FACTURA"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PicCfd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicFacEle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmbFecha.ResumeLayout(False)
        Me.cmbFecha.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.grdCardex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.fraFe.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraAddenda.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.picLogoCli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
