Partial Class frmRfc_MantParametros
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_MantParametros))
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cmbSistema = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ctxtReferencia = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ctxtFolio = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.cmbMes = New System.Windows.Forms.ComboBox
        Me.cmbAno = New System.Windows.Forms.ComboBox
        Me.GroupBox20 = New System.Windows.Forms.GroupBox
        Me.ctxtIsrResico = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.txtIsh = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.txtRfcPac = New ControlTextBoxString.clase_TextBoxString
        Me.Label35 = New System.Windows.Forms.Label
        Me.ctxtVersionKio = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtTca = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.txtDig = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtInteres = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtLugExp = New ControlTextBoxString.clase_TextBoxString
        Me.Label17 = New System.Windows.Forms.Label
        Me.ctxtIvaRet = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.btnCrear = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.dtpFecha1 = New System.Windows.Forms.DateTimePicker
        Me.dtpFecha2 = New System.Windows.Forms.DateTimePicker
        Me.ctxtIsrRet = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbStatus = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.nudRegistros = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.ctxtClaveConcepto = New ControlTextBoxString.clase_TextBoxString
        Me.cmnuConcepto = New System.Windows.Forms.ContextMenu
        Me.mncConceptos = New System.Windows.Forms.MenuItem
        Me.lblConcepto = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.ctxtVersion = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtProv = New ControlTextBoxString.clase_TextBoxString
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtCorEle = New ControlTextBoxString.clase_TextBoxString
        Me.Label23 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chk93 = New System.Windows.Forms.CheckBox
        Me.chkPrecioUnitario = New System.Windows.Forms.CheckBox
        Me.chkFechaFac = New System.Windows.Forms.CheckBox
        Me.chkNoPunt = New System.Windows.Forms.CheckBox
        Me.chkNoCert = New System.Windows.Forms.CheckBox
        Me.chkValTkt = New System.Windows.Forms.CheckBox
        Me.chkImpCFDNotaKio = New System.Windows.Forms.CheckBox
        Me.chkNoValCert = New System.Windows.Forms.CheckBox
        Me.chkHabDes = New System.Windows.Forms.CheckBox
        Me.chkSkuPlu = New System.Windows.Forms.CheckBox
        Me.chkBorFol = New System.Windows.Forms.CheckBox
        Me.chkResCorDes = New System.Windows.Forms.CheckBox
        Me.chkHabEmaCC = New System.Windows.Forms.CheckBox
        Me.chkUltCli = New System.Windows.Forms.CheckBox
        Me.chkNoExhTec = New System.Windows.Forms.CheckBox
        Me.chkDlls = New System.Windows.Forms.CheckBox
        Me.chkNoExhValRfc = New System.Windows.Forms.CheckBox
        Me.chkImpCFDNota = New System.Windows.Forms.CheckBox
        Me.chkMetPag = New System.Windows.Forms.CheckBox
        Me.chkForPag = New System.Windows.Forms.CheckBox
        Me.chkNoValRfc = New System.Windows.Forms.CheckBox
        Me.chkSolObl = New System.Windows.Forms.CheckBox
        Me.chkHabMai = New System.Windows.Forms.CheckBox
        Me.chkNoValOpc = New System.Windows.Forms.CheckBox
        Me.txtTabIva = New System.Windows.Forms.TextBox
        Me.cmnsTabIva = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarTablasDeIvaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.chkCiu = New System.Windows.Forms.CheckBox
        Me.chkAltCiu = New System.Windows.Forms.CheckBox
        Me.chkAltCli = New System.Windows.Forms.CheckBox
        Me.chkHabModFac = New System.Windows.Forms.CheckBox
        Me.chkAgrFec = New System.Windows.Forms.CheckBox
        Me.chkSolTot = New System.Windows.Forms.CheckBox
        Me.chkPluTxt = New System.Windows.Forms.CheckBox
        Me.chkResFacGlo = New System.Windows.Forms.CheckBox
        Me.chkMsg = New System.Windows.Forms.CheckBox
        Me.chkFacturas = New System.Windows.Forms.CheckBox
        Me.chkProp = New System.Windows.Forms.CheckBox
        Me.chkSinIva = New System.Windows.Forms.CheckBox
        Me.chkIva = New System.Windows.Forms.CheckBox
        Me.chkDifTabIva = New System.Windows.Forms.CheckBox
        Me.ChkPolizaCnt = New System.Windows.Forms.CheckBox
        Me.BtnActAgeCxc = New System.Windows.Forms.Button
        Me.ChkActFecVencCxC = New System.Windows.Forms.CheckBox
        Me.chkPdv = New System.Windows.Forms.CheckBox
        Me.ChkActAgeCxc = New System.Windows.Forms.CheckBox
        Me.ChkPdvUseBdPdvVentas = New System.Windows.Forms.CheckBox
        Me.chkNoImpKio = New System.Windows.Forms.CheckBox
        Me.chkKiosco2 = New System.Windows.Forms.CheckBox
        Me.chkNoValFac = New System.Windows.Forms.CheckBox
        Me.chkNotCred = New System.Windows.Forms.CheckBox
        Me.chk93Split = New System.Windows.Forms.CheckBox
        Me.chkV33 = New System.Windows.Forms.CheckBox
        Me.chkExpTxt = New System.Windows.Forms.CheckBox
        Me.chkPdf = New System.Windows.Forms.CheckBox
        Me.chkSumPro = New System.Windows.Forms.CheckBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.txtBco = New ControlTextBoxString.clase_TextBoxString
        Me.chkCBB = New System.Windows.Forms.CheckBox
        Me.chkLoc = New System.Windows.Forms.CheckBox
        Me.chkCfdi = New System.Windows.Forms.CheckBox
        Me.chkFacEle = New System.Windows.Forms.CheckBox
        Me.chkGlobalActivate = New System.Windows.Forms.CheckBox
        Me.chkNoSocMer = New System.Windows.Forms.CheckBox
        Me.chkValDateTktMostr = New System.Windows.Forms.CheckBox
        Me.chkActPer = New System.Windows.Forms.CheckBox
        Me.BtnGlobalCashierUpd = New System.Windows.Forms.Button
        Me.chkCfdiSD = New System.Windows.Forms.CheckBox
        Me.chk93PPD = New System.Windows.Forms.CheckBox
        Me.chkTabPlu = New System.Windows.Forms.CheckBox
        Me.ChkGlobalCashier = New System.Windows.Forms.CheckBox
        Me.ChkGlobalSameDay = New System.Windows.Forms.CheckBox
        Me.ChkSerSucLocPag = New System.Windows.Forms.CheckBox
        Me.ChkFacGloFwd = New System.Windows.Forms.CheckBox
        Me.chkRecIva = New System.Windows.Forms.CheckBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.chkVtaPubGrl = New System.Windows.Forms.CheckBox
        Me.chkFacGlo = New System.Windows.Forms.CheckBox
        Me.chkUsoCfdi = New System.Windows.Forms.CheckBox
        Me.nudDias = New System.Windows.Forms.NumericUpDown
        Me.chkNa = New System.Windows.Forms.CheckBox
        Me.chkMono = New System.Windows.Forms.CheckBox
        Me.chkNoMsgTim = New System.Windows.Forms.CheckBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.chkNoValCer = New System.Windows.Forms.CheckBox
        Me.chkMail2 = New System.Windows.Forms.CheckBox
        Me.chkMail = New System.Windows.Forms.CheckBox
        Me.chkHabPer = New System.Windows.Forms.CheckBox
        Me.chkEfeTar = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PBar1 = New System.Windows.Forms.ProgressBar
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.lblCveSat = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.txtCveSat = New System.Windows.Forms.TextBox
        Me.cmsConBanSat = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsBancosSat = New System.Windows.Forms.ToolStripMenuItem
        Me.txtCta = New ControlTextBoxString.clase_TextBoxString
        Me.Label40 = New System.Windows.Forms.Label
        Me.txtAcIva = New System.Windows.Forms.TextBox
        Me.txtAcIng = New System.Windows.Forms.TextBox
        Me.txtAcBan = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtMensaje = New ControlTextBoxString.clase_TextBoxString
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.txtSku = New ControlTextBoxString.clase_TextBoxString
        Me.txtSvrRedKio = New ControlTextBoxString.clase_TextBoxString
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.cmbTabIva = New System.Windows.Forms.ComboBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtCar = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.ctxtIva = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.Label30 = New System.Windows.Forms.Label
        Me.chkIvaIncl = New System.Windows.Forms.CheckBox
        Me.cstrLoc1 = New ControlTextBoxStringNup.clase_TextBoxStringNup
        Me.txtClave = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.rad1 = New System.Windows.Forms.RadioButton
        Me.rad0 = New System.Windows.Forms.RadioButton
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.cStrUrl = New ControlTextBoxString.clase_TextBoxString
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.lblNombreEmisor = New System.Windows.Forms.Label
        Me.txtEmisor = New System.Windows.Forms.TextBox
        Me.cmnuCli = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.txtEmisor2 = New System.Windows.Forms.TextBox
        Me.cmxCli2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.lblNOmbreEmisor2 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.txtImpNota = New ControlTextBoxString.clase_TextBoxString
        Me.Label38 = New System.Windows.Forms.Label
        Me.txtRfc = New ControlTextBoxString.clase_TextBoxString
        Me.cmbPac = New System.Windows.Forms.ComboBox
        Me.lblPac = New System.Windows.Forms.Label
        Me.txtUsuPac = New ControlTextBoxStringNup.clase_TextBoxStringNup
        Me.lblPsw = New System.Windows.Forms.Label
        Me.lblUsu = New System.Windows.Forms.Label
        Me.txtPswPac = New ControlTextBoxStringNup.clase_TextBoxStringNup
        Me.chkDemo = New System.Windows.Forms.CheckBox
        Me.btnDemo = New System.Windows.Forms.Button
        Me.txtCli2 = New System.Windows.Forms.TextBox
        Me.txtCli1 = New System.Windows.Forms.TextBox
        Me.lblAvance = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.cmbKiosco = New System.Windows.Forms.ComboBox
        Me.btnPath = New System.Windows.Forms.Button
        Me.chkNoCanCxc = New System.Windows.Forms.CheckBox
        Me.chkValPag = New System.Windows.Forms.CheckBox
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.BGWCxcDox = New System.ComponentModel.BackgroundWorker
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.lblNomMes = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.aLTAsUCToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.EstadisticaToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.AuditoriaFacturacionToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.AUdFacSatToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ParametrosToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.MétodoDePagoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AltaDePlusClaveDeProductosSATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AltaDeSkusClaveDeProductosSATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AltaDeeventosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AltaDeRFCEnbancosSATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfigurarPólizaContableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TablaParaAplicaciónContableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SóloPersonalAutorizadoDeSierraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.nudRegistros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.cmnsTabIva.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.nudDias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.cmsConBanSat.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuCli.SuspendLayout()
        Me.cmxCli2.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.GroupBox4)
        Me.GroupBox5.Controls.Add(Me.GroupBox3)
        Me.GroupBox5.Controls.Add(Me.GroupBox6)
        Me.GroupBox5.Controls.Add(Me.GroupBox20)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(320, 278)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cmbSistema)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(160, 35)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        '
        'cmbSistema
        '
        Me.cmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSistema.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbSistema.Items.AddRange(New Object() {"Factura", "Honorarios", "Arrendamiento", "Hospedaje", "Donativo"})
        Me.cmbSistema.Location = New System.Drawing.Point(66, 10)
        Me.cmbSistema.Name = "cmbSistema"
        Me.cmbSistema.Size = New System.Drawing.Size(88, 21)
        Me.cmbSistema.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmbSistema, "Tipo de sistema de Facturación: Factura, Honorarios, Arrendamiento, Hospedaje")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 21)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Factura"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label6, "Tipo de sistema de Facturación: Factura, Honorarios, Arrendamiento, Hospedaje")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ctxtReferencia)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.ctxtFolio)
        Me.GroupBox3.Location = New System.Drawing.Point(174, 9)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(136, 52)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'ctxtReferencia
        '
        Me.ctxtReferencia.Location = New System.Drawing.Point(72, 29)
        Me.ctxtReferencia.MaxLength = 8
        Me.ctxtReferencia.Name = "ctxtReferencia"
        Me.ctxtReferencia.Size = New System.Drawing.Size(56, 20)
        Me.ctxtReferencia.TabIndex = 1
        Me.ctxtReferencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ctxtReferencia, "Ultimo consecutivo alterno a la factura.  Verifique que no exista la referencia p" & _
                "ara evitar duplicados.")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 20)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Referencia"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label5, "Ultimo consecutivo alterno a la factura. Solo se puede modificar si no hay movim" & _
                "ientos.")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 20)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Factura"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label4, "Ultima factura. Solo se puede modificar, si no hay movimientos")
        '
        'ctxtFolio
        '
        Me.ctxtFolio.Location = New System.Drawing.Point(72, 9)
        Me.ctxtFolio.MaxLength = 8
        Me.ctxtFolio.Name = "ctxtFolio"
        Me.ctxtFolio.Size = New System.Drawing.Size(56, 20)
        Me.ctxtFolio.TabIndex = 0
        Me.ctxtFolio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ctxtFolio, "Ultima factura. Si la factura ya existe, no se permite facturar.")
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.cmbMes)
        Me.GroupBox6.Controls.Add(Me.cmbAno)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 39)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(136, 33)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        '
        'cmbMes
        '
        Me.cmbMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMes.Location = New System.Drawing.Point(40, 9)
        Me.cmbMes.Name = "cmbMes"
        Me.cmbMes.Size = New System.Drawing.Size(36, 21)
        Me.cmbMes.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmbMes, "Mes de operación")
        '
        'cmbAno
        '
        Me.cmbAno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAno.Enabled = False
        Me.cmbAno.Location = New System.Drawing.Point(80, 9)
        Me.cmbAno.Name = "cmbAno"
        Me.cmbAno.Size = New System.Drawing.Size(48, 21)
        Me.cmbAno.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmbAno, "Año de operación")
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.ctxtIsrResico)
        Me.GroupBox20.Controls.Add(Me.txtIsh)
        Me.GroupBox20.Controls.Add(Me.Label10)
        Me.GroupBox20.Controls.Add(Me.Label37)
        Me.GroupBox20.Controls.Add(Me.txtRfcPac)
        Me.GroupBox20.Controls.Add(Me.Label35)
        Me.GroupBox20.Controls.Add(Me.ctxtVersionKio)
        Me.GroupBox20.Controls.Add(Me.Label32)
        Me.GroupBox20.Controls.Add(Me.txtTca)
        Me.GroupBox20.Controls.Add(Me.txtDig)
        Me.GroupBox20.Controls.Add(Me.Label21)
        Me.GroupBox20.Controls.Add(Me.txtInteres)
        Me.GroupBox20.Controls.Add(Me.Label19)
        Me.GroupBox20.Controls.Add(Me.Label20)
        Me.GroupBox20.Controls.Add(Me.txtLugExp)
        Me.GroupBox20.Controls.Add(Me.Label17)
        Me.GroupBox20.Controls.Add(Me.ctxtIvaRet)
        Me.GroupBox20.Controls.Add(Me.Label7)
        Me.GroupBox20.Controls.Add(Me.GroupBox7)
        Me.GroupBox20.Controls.Add(Me.ctxtIsrRet)
        Me.GroupBox20.Controls.Add(Me.Label3)
        Me.GroupBox20.Controls.Add(Me.Label1)
        Me.GroupBox20.Controls.Add(Me.cmbStatus)
        Me.GroupBox20.Controls.Add(Me.Label9)
        Me.GroupBox20.Controls.Add(Me.nudRegistros)
        Me.GroupBox20.Controls.Add(Me.Label2)
        Me.GroupBox20.Controls.Add(Me.ctxtClaveConcepto)
        Me.GroupBox20.Controls.Add(Me.lblConcepto)
        Me.GroupBox20.Controls.Add(Me.Label8)
        Me.GroupBox20.Controls.Add(Me.ctxtVersion)
        Me.GroupBox20.Location = New System.Drawing.Point(8, 67)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(304, 206)
        Me.GroupBox20.TabIndex = 5
        Me.GroupBox20.TabStop = False
        '
        'ctxtIsrResico
        '
        Me.ctxtIsrResico.Location = New System.Drawing.Point(162, 11)
        Me.ctxtIsrResico.MaxLength = 9
        Me.ctxtIsrResico.Name = "ctxtIsrResico"
        Me.ctxtIsrResico.Size = New System.Drawing.Size(47, 20)
        Me.ctxtIsrResico.TabIndex = 2
        Me.ctxtIsrResico.Text = "1.2500"
        Me.ctxtIsrResico.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ctxtIsrResico, "Porcentaje de Isr retenido RESICO 1.2500")
        '
        'txtIsh
        '
        Me.txtIsh.Location = New System.Drawing.Point(149, 50)
        Me.txtIsh.MaxLength = 9
        Me.txtIsh.Name = "txtIsh"
        Me.txtIsh.Size = New System.Drawing.Size(60, 20)
        Me.txtIsh.TabIndex = 134
        Me.txtIsh.Text = "3.000000"
        Me.txtIsh.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIsh, "Porcentaje de Impuesto sobre hospedaje (Ish)  3.000000 ")
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(125, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 20)
        Me.Label10.TabIndex = 135
        Me.Label10.Text = "Ish"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label10, "Porcentaje de Ish.  Impuesto sobre hospedaje.")
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(162, 182)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(42, 20)
        Me.Label37.TabIndex = 133
        Me.Label37.Text = "Rfc Pac"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label37, "Rfc proveedor de certificación")
        '
        'txtRfcPac
        '
        Me.txtRfcPac.Location = New System.Drawing.Point(204, 182)
        Me.txtRfcPac.MaxLength = 13
        Me.txtRfcPac.Name = "txtRfcPac"
        Me.txtRfcPac.Size = New System.Drawing.Size(90, 20)
        Me.txtRfcPac.TabIndex = 132
        Me.txtRfcPac.Text = "SFE0807172W8"
        Me.ToolTip1.SetToolTip(Me.txtRfcPac, "Rfc proveedor de certificación")
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(95, 30)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(38, 20)
        Me.Label35.TabIndex = 131
        Me.Label35.Text = "Kiosk"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label35, "Versión del formato de factura")
        '
        'ctxtVersionKio
        '
        Me.ctxtVersionKio.Location = New System.Drawing.Point(133, 30)
        Me.ctxtVersionKio.MaxLength = 3
        Me.ctxtVersionKio.Name = "ctxtVersionKio"
        Me.ctxtVersionKio.Size = New System.Drawing.Size(24, 20)
        Me.ctxtVersionKio.TabIndex = 2
        Me.ctxtVersionKio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ctxtVersionKio, "Versión del formato de factura de kiosko")
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(212, 50)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(24, 20)
        Me.Label32.TabIndex = 40
        Me.Label32.Text = "Tc"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label32, "Tipo de cambio")
        '
        'txtTca
        '
        Me.txtTca.Location = New System.Drawing.Point(236, 50)
        Me.txtTca.MaxLength = 10
        Me.txtTca.Name = "txtTca"
        Me.txtTca.Size = New System.Drawing.Size(60, 20)
        Me.txtTca.TabIndex = 5
        Me.txtTca.Text = "13.2122"
        Me.txtTca.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTca, "Tipo de cambio")
        '
        'txtDig
        '
        Me.txtDig.Location = New System.Drawing.Point(128, 181)
        Me.txtDig.MaxLength = 2
        Me.txtDig.Name = "txtDig"
        Me.txtDig.Size = New System.Drawing.Size(24, 20)
        Me.txtDig.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtDig, "Número de dígitos del folio factura")
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 181)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 20)
        Me.Label21.TabIndex = 129
        Me.Label21.Text = "Dígitos folio factura"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label21, "Número de dígitos del folio factura")
        '
        'txtInteres
        '
        Me.txtInteres.Location = New System.Drawing.Point(128, 161)
        Me.txtInteres.MaxLength = 7
        Me.txtInteres.Name = "txtInteres"
        Me.txtInteres.Size = New System.Drawing.Size(48, 20)
        Me.txtInteres.TabIndex = 5
        Me.txtInteres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtInteres, "interés")
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(176, 161)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(16, 20)
        Me.Label19.TabIndex = 115
        Me.Label19.Text = "%"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label19, "Porcentaje")
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 161)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 20)
        Me.Label20.TabIndex = 114
        Me.Label20.Text = "Interés"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label20, "interés")
        '
        'txtLugExp
        '
        Me.txtLugExp.Location = New System.Drawing.Point(127, 142)
        Me.txtLugExp.MaxLength = 20
        Me.txtLugExp.Name = "txtLugExp"
        Me.txtLugExp.Size = New System.Drawing.Size(168, 20)
        Me.txtLugExp.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtLugExp, "Lugar de expedición")
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 142)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 20)
        Me.Label17.TabIndex = 111
        Me.Label17.Text = "Lugar de expedición"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label17, "Lugar de expedición")
        '
        'ctxtIvaRet
        '
        Me.ctxtIvaRet.Location = New System.Drawing.Point(236, 30)
        Me.ctxtIvaRet.MaxLength = 9
        Me.ctxtIvaRet.Name = "ctxtIvaRet"
        Me.ctxtIvaRet.Size = New System.Drawing.Size(60, 20)
        Me.ctxtIvaRet.TabIndex = 4
        Me.ctxtIvaRet.Text = "0.666667"
        Me.ctxtIvaRet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ctxtIvaRet, "Factor de Iva  Retenido  0.666667")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(212, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 20)
        Me.Label7.TabIndex = 49
        Me.Label7.Text = "Iva"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label7, "Factor de Iva Retenido")
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.btnCrear)
        Me.GroupBox7.Controls.Add(Me.Label12)
        Me.GroupBox7.Controls.Add(Me.Label13)
        Me.GroupBox7.Controls.Add(Me.dtpFecha1)
        Me.GroupBox7.Controls.Add(Me.dtpFecha2)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 70)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(288, 50)
        Me.GroupBox7.TabIndex = 4
        Me.GroupBox7.TabStop = False
        '
        'btnCrear
        '
        Me.btnCrear.Image = CType(resources.GetObject("btnCrear.Image"), System.Drawing.Image)
        Me.btnCrear.Location = New System.Drawing.Point(192, 18)
        Me.btnCrear.Name = "btnCrear"
        Me.btnCrear.Size = New System.Drawing.Size(24, 24)
        Me.btnCrear.TabIndex = 126
        Me.ToolTip1.SetToolTip(Me.btnCrear, "Crear archivo de texto (Folios.txt) en \Pos")
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(96, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 16)
        Me.Label12.TabIndex = 125
        Me.Label12.Text = "A fecha"
        Me.ToolTip1.SetToolTip(Me.Label12, "Fecha final")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(88, 16)
        Me.Label13.TabIndex = 124
        Me.Label13.Text = "De fecha"
        Me.ToolTip1.SetToolTip(Me.Label13, "Fecha inicial")
        '
        'dtpFecha1
        '
        Me.dtpFecha1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha1.Location = New System.Drawing.Point(8, 26)
        Me.dtpFecha1.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpFecha1.Name = "dtpFecha1"
        Me.dtpFecha1.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecha1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dtpFecha1, "Fecha inicial")
        Me.dtpFecha1.Value = New Date(2006, 7, 7, 0, 0, 0, 0)
        '
        'dtpFecha2
        '
        Me.dtpFecha2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha2.Location = New System.Drawing.Point(96, 26)
        Me.dtpFecha2.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpFecha2.Name = "dtpFecha2"
        Me.dtpFecha2.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecha2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.dtpFecha2, "Fecha final")
        Me.dtpFecha2.Value = New Date(2006, 7, 7, 0, 0, 0, 0)
        '
        'ctxtIsrRet
        '
        Me.ctxtIsrRet.Location = New System.Drawing.Point(236, 10)
        Me.ctxtIsrRet.MaxLength = 9
        Me.ctxtIsrRet.Name = "ctxtIsrRet"
        Me.ctxtIsrRet.Size = New System.Drawing.Size(60, 20)
        Me.ctxtIsrRet.TabIndex = 3
        Me.ctxtIsrRet.Text = "10.000000"
        Me.ctxtIsrRet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ctxtIsrRet, "Porcentaje de Isr retenido  10.000000")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(212, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 20)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "Isr "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label3, "Porcentaje de Isr retenido")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Status"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label1, "Tipo de facturación: Automático o Manual")
        '
        'cmbStatus
        '
        Me.cmbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStatus.Items.AddRange(New Object() {"Manual", "Automático"})
        Me.cmbStatus.Location = New System.Drawing.Point(68, 9)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(89, 21)
        Me.cmbStatus.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmbStatus, "Tipo de facturación: Automático o Manual")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 20)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Registros"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label9, "Máximo de registro por factura manual")
        '
        'nudRegistros
        '
        Me.nudRegistros.Location = New System.Drawing.Point(68, 50)
        Me.nudRegistros.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRegistros.Name = "nudRegistros"
        Me.nudRegistros.ReadOnly = True
        Me.nudRegistros.Size = New System.Drawing.Size(40, 20)
        Me.nudRegistros.TabIndex = 2
        Me.nudRegistros.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.nudRegistros, "máximo de registros por factura manual")
        Me.nudRegistros.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Clave"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label2, "Clave del concepto a facturar en modo automático")
        '
        'ctxtClaveConcepto
        '
        Me.ctxtClaveConcepto.ContextMenu = Me.cmnuConcepto
        Me.ctxtClaveConcepto.Location = New System.Drawing.Point(68, 122)
        Me.ctxtClaveConcepto.MaxLength = 4
        Me.ctxtClaveConcepto.Name = "ctxtClaveConcepto"
        Me.ctxtClaveConcepto.Size = New System.Drawing.Size(36, 20)
        Me.ctxtClaveConcepto.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.ctxtClaveConcepto, "Clave del concepto a facturar en modo automático")
        '
        'cmnuConcepto
        '
        Me.cmnuConcepto.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mncConceptos})
        '
        'mncConceptos
        '
        Me.mncConceptos.Index = 0
        Me.mncConceptos.Text = "Consultar conceptos"
        '
        'lblConcepto
        '
        Me.lblConcepto.Location = New System.Drawing.Point(104, 122)
        Me.lblConcepto.Name = "lblConcepto"
        Me.lblConcepto.Size = New System.Drawing.Size(192, 20)
        Me.lblConcepto.TabIndex = 47
        Me.lblConcepto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblConcepto, "Descripción del concepto automático")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 20)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Mostrador"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label8, "Versión del formato de factura de mostrador")
        '
        'ctxtVersion
        '
        Me.ctxtVersion.Location = New System.Drawing.Point(68, 30)
        Me.ctxtVersion.MaxLength = 3
        Me.ctxtVersion.Name = "ctxtVersion"
        Me.ctxtVersion.Size = New System.Drawing.Size(24, 20)
        Me.ctxtVersion.TabIndex = 1
        Me.ctxtVersion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ctxtVersion, "Versión del formato de factura")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtProv)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.txtCorEle)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 287)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(319, 62)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Addenda"
        '
        'txtProv
        '
        Me.txtProv.Location = New System.Drawing.Point(66, 16)
        Me.txtProv.MaxLength = 20
        Me.txtProv.Name = "txtProv"
        Me.txtProv.Size = New System.Drawing.Size(86, 20)
        Me.txtProv.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtProv, "Proveedor")
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(8, 16)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(58, 20)
        Me.Label24.TabIndex = 133
        Me.Label24.Text = "Proveedor"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label24, "Número de proveedor")
        '
        'txtCorEle
        '
        Me.txtCorEle.Location = New System.Drawing.Point(66, 36)
        Me.txtCorEle.MaxLength = 80
        Me.txtCorEle.Name = "txtCorEle"
        Me.txtCorEle.Size = New System.Drawing.Size(246, 20)
        Me.txtCorEle.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCorEle, "Correo electrónico")
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 36)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(58, 20)
        Me.Label23.TabIndex = 130
        Me.Label23.Text = "CorreoEle"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label23, "Correo electrónico del proveedor")
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.chk93)
        Me.GroupBox2.Controls.Add(Me.chkPrecioUnitario)
        Me.GroupBox2.Controls.Add(Me.chkFechaFac)
        Me.GroupBox2.Controls.Add(Me.chkNoPunt)
        Me.GroupBox2.Controls.Add(Me.chkNoCert)
        Me.GroupBox2.Controls.Add(Me.chkValTkt)
        Me.GroupBox2.Controls.Add(Me.chkImpCFDNotaKio)
        Me.GroupBox2.Controls.Add(Me.chkNoValCert)
        Me.GroupBox2.Controls.Add(Me.chkHabDes)
        Me.GroupBox2.Controls.Add(Me.chkSkuPlu)
        Me.GroupBox2.Controls.Add(Me.chkBorFol)
        Me.GroupBox2.Controls.Add(Me.chkResCorDes)
        Me.GroupBox2.Controls.Add(Me.chkHabEmaCC)
        Me.GroupBox2.Controls.Add(Me.chkUltCli)
        Me.GroupBox2.Controls.Add(Me.chkNoExhTec)
        Me.GroupBox2.Controls.Add(Me.chkDlls)
        Me.GroupBox2.Controls.Add(Me.chkNoExhValRfc)
        Me.GroupBox2.Controls.Add(Me.chkImpCFDNota)
        Me.GroupBox2.Controls.Add(Me.chkMetPag)
        Me.GroupBox2.Controls.Add(Me.chkForPag)
        Me.GroupBox2.Controls.Add(Me.chkNoValRfc)
        Me.GroupBox2.Controls.Add(Me.chkSolObl)
        Me.GroupBox2.Controls.Add(Me.chkHabMai)
        Me.GroupBox2.Controls.Add(Me.chkNoValOpc)
        Me.GroupBox2.Controls.Add(Me.txtTabIva)
        Me.GroupBox2.Controls.Add(Me.chkCiu)
        Me.GroupBox2.Controls.Add(Me.chkAltCiu)
        Me.GroupBox2.Controls.Add(Me.chkAltCli)
        Me.GroupBox2.Controls.Add(Me.chkHabModFac)
        Me.GroupBox2.Controls.Add(Me.chkAgrFec)
        Me.GroupBox2.Controls.Add(Me.chkSolTot)
        Me.GroupBox2.Controls.Add(Me.chkPluTxt)
        Me.GroupBox2.Controls.Add(Me.chkResFacGlo)
        Me.GroupBox2.Controls.Add(Me.chkMsg)
        Me.GroupBox2.Controls.Add(Me.chkFacturas)
        Me.GroupBox2.Controls.Add(Me.chkProp)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(325, 554)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        '
        'chk93
        '
        Me.chk93.AutoSize = True
        Me.chk93.Location = New System.Drawing.Point(6, 473)
        Me.chk93.Name = "chk93"
        Me.chk93.Size = New System.Drawing.Size(251, 17)
        Me.chk93.TabIndex = 156
        Me.chk93.Text = "No incluir tickets a crédito (93) en factura global"
        Me.ToolTip1.SetToolTip(Me.chk93, "No incluir tickets a crédito (93) en factura global de venta diaria")
        '
        'chkPrecioUnitario
        '
        Me.chkPrecioUnitario.AutoSize = True
        Me.chkPrecioUnitario.Location = New System.Drawing.Point(6, 41)
        Me.chkPrecioUnitario.Name = "chkPrecioUnitario"
        Me.chkPrecioUnitario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPrecioUnitario.Size = New System.Drawing.Size(189, 17)
        Me.chkPrecioUnitario.TabIndex = 3
        Me.chkPrecioUnitario.Text = "Modificar Precio unitario al facturar"
        Me.chkPrecioUnitario.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkPrecioUnitario, "Permite modificar precio unitario al facturar")
        '
        'chkFechaFac
        '
        Me.chkFechaFac.AutoSize = True
        Me.chkFechaFac.Location = New System.Drawing.Point(6, 25)
        Me.chkFechaFac.Name = "chkFechaFac"
        Me.chkFechaFac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFechaFac.Size = New System.Drawing.Size(149, 17)
        Me.chkFechaFac.TabIndex = 1
        Me.chkFechaFac.Text = "Modificar fecha al facturar"
        Me.chkFechaFac.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkFechaFac, "Permite modificar fecha al facturar")
        '
        'chkNoPunt
        '
        Me.chkNoPunt.AutoSize = True
        Me.chkNoPunt.Location = New System.Drawing.Point(6, 425)
        Me.chkNoPunt.Name = "chkNoPunt"
        Me.chkNoPunt.Size = New System.Drawing.Size(213, 17)
        Me.chkNoPunt.TabIndex = 163
        Me.chkNoPunt.Text = "No facturar tickets pagados con puntos"
        Me.ToolTip1.SetToolTip(Me.chkNoPunt, "No facturar tickets pagados con puntos")
        '
        'chkNoCert
        '
        Me.chkNoCert.AutoSize = True
        Me.chkNoCert.Location = New System.Drawing.Point(6, 410)
        Me.chkNoCert.Name = "chkNoCert"
        Me.chkNoCert.Size = New System.Drawing.Size(235, 17)
        Me.chkNoCert.TabIndex = 162
        Me.chkNoCert.Text = "No facturar tickets pagados con certificados"
        Me.ToolTip1.SetToolTip(Me.chkNoCert, "No facturar tickets pagados con certificados")
        '
        'chkValTkt
        '
        Me.chkValTkt.AutoSize = True
        Me.chkValTkt.Location = New System.Drawing.Point(6, 457)
        Me.chkValTkt.Name = "chkValTkt"
        Me.chkValTkt.Size = New System.Drawing.Size(189, 17)
        Me.chkValTkt.TabIndex = 155
        Me.chkValTkt.Text = "Validar folio de la nota al facturar.  "
        Me.ToolTip1.SetToolTip(Me.chkValTkt, "Validar folio de la nota al facturar.  Que no se haya facturado y que exista el t" & _
                "icket.")
        '
        'chkImpCFDNotaKio
        '
        Me.chkImpCFDNotaKio.AutoSize = True
        Me.chkImpCFDNotaKio.Location = New System.Drawing.Point(6, 272)
        Me.chkImpCFDNotaKio.Name = "chkImpCFDNotaKio"
        Me.chkImpCFDNotaKio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkImpCFDNotaKio.Size = New System.Drawing.Size(209, 17)
        Me.chkImpCFDNotaKio.TabIndex = 154
        Me.chkImpCFDNotaKio.Text = "Imprimir CFD en nota (ticket) en Kiosco"
        Me.chkImpCFDNotaKio.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkImpCFDNotaKio, "Imprimir Comprobante Fiscal Digital en nota (ticket) en Kisoco")
        '
        'chkNoValCert
        '
        Me.chkNoValCert.AutoSize = True
        Me.chkNoValCert.Location = New System.Drawing.Point(6, 441)
        Me.chkNoValCert.Name = "chkNoValCert"
        Me.chkNoValCert.Size = New System.Drawing.Size(291, 17)
        Me.chkNoValCert.TabIndex = 153
        Me.chkNoValCert.Text = "Ignorar validación de certificado remoto al enviar correo."
        Me.ToolTip1.SetToolTip(Me.chkNoValCert, "Ignorar validación de certificado remoto al enviar correo.")
        '
        'chkHabDes
        '
        Me.chkHabDes.AutoSize = True
        Me.chkHabDes.Location = New System.Drawing.Point(6, 395)
        Me.chkHabDes.Name = "chkHabDes"
        Me.chkHabDes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHabDes.Size = New System.Drawing.Size(229, 17)
        Me.chkHabDes.TabIndex = 152
        Me.chkHabDes.Text = "Habilitar modificar descripción de concepto"
        Me.chkHabDes.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkHabDes, "Habilitar modificar descripción de concepto")
        '
        'chkSkuPlu
        '
        Me.chkSkuPlu.AutoSize = True
        Me.chkSkuPlu.Location = New System.Drawing.Point(6, 380)
        Me.chkSkuPlu.Name = "chkSkuPlu"
        Me.chkSkuPlu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSkuPlu.Size = New System.Drawing.Size(283, 17)
        Me.chkSkuPlu.TabIndex = 151
        Me.chkSkuPlu.Text = "Agregar número de Upc o Plu a descripción en factura"
        Me.chkSkuPlu.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkSkuPlu, "Agregar número de Upc o Plu a descripción en factura")
        '
        'chkBorFol
        '
        Me.chkBorFol.AutoSize = True
        Me.chkBorFol.Location = New System.Drawing.Point(6, 365)
        Me.chkBorFol.Name = "chkBorFol"
        Me.chkBorFol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBorFol.Size = New System.Drawing.Size(206, 17)
        Me.chkBorFol.TabIndex = 149
        Me.chkBorFol.Text = "Borrar folio de nota al cancelar factura"
        Me.chkBorFol.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkBorFol, "Borrar folio de nota al cancelar factura")
        '
        'chkResCorDes
        '
        Me.chkResCorDes.AutoSize = True
        Me.chkResCorDes.Location = New System.Drawing.Point(6, 102)
        Me.chkResCorDes.Name = "chkResCorDes"
        Me.chkResCorDes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkResCorDes.Size = New System.Drawing.Size(252, 17)
        Me.chkResCorDes.TabIndex = 148
        Me.chkResCorDes.Text = "Restar cortesías y descuentos en factura global"
        Me.chkResCorDes.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkResCorDes, "Restar cortesías y descuentos en factura global")
        '
        'chkHabEmaCC
        '
        Me.chkHabEmaCC.AutoSize = True
        Me.chkHabEmaCC.Location = New System.Drawing.Point(6, 350)
        Me.chkHabEmaCC.Name = "chkHabEmaCC"
        Me.chkHabEmaCC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHabEmaCC.Size = New System.Drawing.Size(197, 17)
        Me.chkHabEmaCC.TabIndex = 147
        Me.chkHabEmaCC.Text = "Habilitar modificar correos al facturar"
        Me.chkHabEmaCC.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkHabEmaCC, "Habilitar modificar correos al facturar")
        '
        'chkUltCli
        '
        Me.chkUltCli.AutoSize = True
        Me.chkUltCli.Location = New System.Drawing.Point(6, 335)
        Me.chkUltCli.Name = "chkUltCli"
        Me.chkUltCli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUltCli.Size = New System.Drawing.Size(245, 17)
        Me.chkUltCli.TabIndex = 146
        Me.chkUltCli.Text = "Utilizar opcion ultimo en alta de clientes kiosco"
        Me.chkUltCli.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkUltCli, "Al dar de alra un cliente en kiosco, utilizar disponible a partir del ultimo clie" & _
                "nte dado de alta.")
        '
        'chkNoExhTec
        '
        Me.chkNoExhTec.AutoSize = True
        Me.chkNoExhTec.Location = New System.Drawing.Point(6, 320)
        Me.chkNoExhTec.Name = "chkNoExhTec"
        Me.chkNoExhTec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoExhTec.Size = New System.Drawing.Size(192, 17)
        Me.chkNoExhTec.TabIndex = 145
        Me.chkNoExhTec.Text = "No exhibir teclado virtual en Kiosco"
        Me.chkNoExhTec.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkNoExhTec, "No exhibir teclado virtual en Kiosco")
        '
        'chkDlls
        '
        Me.chkDlls.AutoSize = True
        Me.chkDlls.Location = New System.Drawing.Point(6, 304)
        Me.chkDlls.Name = "chkDlls"
        Me.chkDlls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDlls.Size = New System.Drawing.Size(205, 17)
        Me.chkDlls.TabIndex = 143
        Me.chkDlls.Text = "Habilitar opción de facturar en dólares"
        Me.chkDlls.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkDlls, "Habilitar opción de facturar en dólares")
        '
        'chkNoExhValRfc
        '
        Me.chkNoExhValRfc.AutoSize = True
        Me.chkNoExhValRfc.Location = New System.Drawing.Point(6, 288)
        Me.chkNoExhValRfc.Name = "chkNoExhValRfc"
        Me.chkNoExhValRfc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoExhValRfc.Size = New System.Drawing.Size(299, 17)
        Me.chkNoExhValRfc.TabIndex = 142
        Me.chkNoExhValRfc.Text = "No Exhibir check box de no validar Rfc. Sólo CBB y papel"
        Me.chkNoExhValRfc.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkNoExhValRfc, "No Exhibir check box de no validar Rfc. Sólo aplica a CBB y papel.")
        '
        'chkImpCFDNota
        '
        Me.chkImpCFDNota.AutoSize = True
        Me.chkImpCFDNota.Location = New System.Drawing.Point(6, 257)
        Me.chkImpCFDNota.Name = "chkImpCFDNota"
        Me.chkImpCFDNota.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkImpCFDNota.Size = New System.Drawing.Size(221, 17)
        Me.chkImpCFDNota.TabIndex = 141
        Me.chkImpCFDNota.Text = "Imprimir CFD en nota (ticket) en Mostador"
        Me.chkImpCFDNota.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkImpCFDNota, "Imprimir Comprobante Fiscal Digital en nota (ticket)")
        '
        'chkMetPag
        '
        Me.chkMetPag.AutoSize = True
        Me.chkMetPag.Location = New System.Drawing.Point(6, 242)
        Me.chkMetPag.Name = "chkMetPag"
        Me.chkMetPag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMetPag.Size = New System.Drawing.Size(239, 17)
        Me.chkMetPag.TabIndex = 81
        Me.chkMetPag.Text = "Habilitar modificar método de pago al facturar"
        Me.chkMetPag.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkMetPag, "Habilitar modificar método de pago al facturar")
        '
        'chkForPag
        '
        Me.chkForPag.AutoSize = True
        Me.chkForPag.Location = New System.Drawing.Point(6, 227)
        Me.chkForPag.Name = "chkForPag"
        Me.chkForPag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkForPag.Size = New System.Drawing.Size(230, 17)
        Me.chkForPag.TabIndex = 80
        Me.chkForPag.Text = "Habilitar modificar forma de pago al facturar"
        Me.chkForPag.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkForPag, "Habilitar modificar forma de pago al facturar")
        '
        'chkNoValRfc
        '
        Me.chkNoValRfc.AutoSize = True
        Me.chkNoValRfc.Location = New System.Drawing.Point(6, 212)
        Me.chkNoValRfc.Name = "chkNoValRfc"
        Me.chkNoValRfc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoValRfc.Size = New System.Drawing.Size(247, 17)
        Me.chkNoValRfc.TabIndex = 79
        Me.chkNoValRfc.Text = "No validar Rfc en facturación y alta de clientes"
        Me.chkNoValRfc.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkNoValRfc, "No validar Rfc en facturación y alta de clientes")
        '
        'chkSolObl
        '
        Me.chkSolObl.AutoSize = True
        Me.chkSolObl.Location = New System.Drawing.Point(6, 537)
        Me.chkSolObl.Name = "chkSolObl"
        Me.chkSolObl.Size = New System.Drawing.Size(228, 17)
        Me.chkSolObl.TabIndex = 158
        Me.chkSolObl.Text = "Exhibir sólo campos obligatorios en Kiosco "
        Me.ToolTip1.SetToolTip(Me.chkSolObl, "Exhibir sólo campos obligatorios en Kiosco ")
        '
        'chkHabMai
        '
        Me.chkHabMai.AutoSize = True
        Me.chkHabMai.Location = New System.Drawing.Point(6, 197)
        Me.chkHabMai.Name = "chkHabMai"
        Me.chkHabMai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHabMai.Size = New System.Drawing.Size(262, 17)
        Me.chkHabMai.TabIndex = 78
        Me.chkHabMai.Text = "Habilitar modificar correo en kiosco de facturación"
        Me.chkHabMai.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkHabMai, "Habilitar modificar correo en kiosco de facturación")
        '
        'chkNoValOpc
        '
        Me.chkNoValOpc.AutoSize = True
        Me.chkNoValOpc.Location = New System.Drawing.Point(6, 520)
        Me.chkNoValOpc.Name = "chkNoValOpc"
        Me.chkNoValOpc.Size = New System.Drawing.Size(208, 17)
        Me.chkNoValOpc.TabIndex = 157
        Me.chkNoValOpc.Text = "No validar campos opcionales en REP"
        Me.ToolTip1.SetToolTip(Me.chkNoValOpc, "No validar campos opcionales en Recibo Electronico de Pago")
        '
        'txtTabIva
        '
        Me.txtTabIva.AllowDrop = True
        Me.txtTabIva.ContextMenuStrip = Me.cmnsTabIva
        Me.txtTabIva.Location = New System.Drawing.Point(291, 189)
        Me.txtTabIva.MaxLength = 1
        Me.txtTabIva.Name = "txtTabIva"
        Me.txtTabIva.Size = New System.Drawing.Size(16, 20)
        Me.txtTabIva.TabIndex = 76
        Me.txtTabIva.Text = "1"
        Me.txtTabIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTabIva, "Tabla de iva para alta de clientes en kiosco de facturación")
        '
        'cmnsTabIva
        '
        Me.cmnsTabIva.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarTablasDeIvaToolStripMenuItem})
        Me.cmnsTabIva.Name = "cmnsTabIva"
        Me.cmnsTabIva.Size = New System.Drawing.Size(194, 26)
        '
        'ConsultarTablasDeIvaToolStripMenuItem
        '
        Me.ConsultarTablasDeIvaToolStripMenuItem.Name = "ConsultarTablasDeIvaToolStripMenuItem"
        Me.ConsultarTablasDeIvaToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.ConsultarTablasDeIvaToolStripMenuItem.Text = "Consultar tablas de iva"
        '
        'chkCiu
        '
        Me.chkCiu.AutoSize = True
        Me.chkCiu.Location = New System.Drawing.Point(6, 505)
        Me.chkCiu.Name = "chkCiu"
        Me.chkCiu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCiu.Size = New System.Drawing.Size(232, 17)
        Me.chkCiu.TabIndex = 148
        Me.chkCiu.Text = "Asignar ciudad 000 e iva en alta de clientes"
        Me.chkCiu.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkCiu, "Asignar ciudad 000 e iva en alta de clientes")
        '
        'chkAltCiu
        '
        Me.chkAltCiu.AutoSize = True
        Me.chkAltCiu.Location = New System.Drawing.Point(6, 182)
        Me.chkAltCiu.Name = "chkAltCiu"
        Me.chkAltCiu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAltCiu.Size = New System.Drawing.Size(265, 17)
        Me.chkAltCiu.TabIndex = 74
        Me.chkAltCiu.Text = "Habilitar alta de ciudades en kiosco de facturación"
        Me.chkAltCiu.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkAltCiu, "Habilitar alta de ciudades en kiosco de facturación")
        '
        'chkAltCli
        '
        Me.chkAltCli.AutoSize = True
        Me.chkAltCli.Location = New System.Drawing.Point(6, 166)
        Me.chkAltCli.Name = "chkAltCli"
        Me.chkAltCli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAltCli.Size = New System.Drawing.Size(258, 17)
        Me.chkAltCli.TabIndex = 73
        Me.chkAltCli.Text = "Habilitar alta de clientes en kiosco de facturación"
        Me.chkAltCli.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkAltCli, "Habilitar alta de clientes en kiosco de facturación")
        '
        'chkHabModFac
        '
        Me.chkHabModFac.AutoSize = True
        Me.chkHabModFac.Location = New System.Drawing.Point(6, 489)
        Me.chkHabModFac.Name = "chkHabModFac"
        Me.chkHabModFac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHabModFac.Size = New System.Drawing.Size(180, 17)
        Me.chkHabModFac.TabIndex = 144
        Me.chkHabModFac.Text = "Habilitar modificar tipo de factura"
        Me.chkHabModFac.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkHabModFac, "Habilitar modificar tipo de factura")
        '
        'chkAgrFec
        '
        Me.chkAgrFec.AutoSize = True
        Me.chkAgrFec.Location = New System.Drawing.Point(6, 150)
        Me.chkAgrFec.Name = "chkAgrFec"
        Me.chkAgrFec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAgrFec.Size = New System.Drawing.Size(290, 17)
        Me.chkAgrFec.TabIndex = 72
        Me.chkAgrFec.Text = "Agregar fecha de aprobacion al genera informe mensual"
        Me.chkAgrFec.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkAgrFec, "Agregar fecha de aprobacion a número de aprobación al genera informe mensual de c" & _
                "omprobantes emitidos")
        '
        'chkSolTot
        '
        Me.chkSolTot.AutoSize = True
        Me.chkSolTot.Location = New System.Drawing.Point(6, 134)
        Me.chkSolTot.Name = "chkSolTot"
        Me.chkSolTot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSolTot.Size = New System.Drawing.Size(205, 17)
        Me.chkSolTot.TabIndex = 71
        Me.chkSolTot.Text = "Facturar sólo el consumo total en web"
        Me.chkSolTot.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkSolTot, "Facturar sólo el consumo total en kiosco y web")
        '
        'chkPluTxt
        '
        Me.chkPluTxt.AutoSize = True
        Me.chkPluTxt.Location = New System.Drawing.Point(6, 118)
        Me.chkPluTxt.Name = "chkPluTxt"
        Me.chkPluTxt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPluTxt.Size = New System.Drawing.Size(249, 17)
        Me.chkPluTxt.TabIndex = 70
        Me.chkPluTxt.Text = "Agregar número de Plu a descripción en kiosco"
        Me.chkPluTxt.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkPluTxt, "Agregar número de Plu a descripción en kiosco")
        '
        'chkResFacGlo
        '
        Me.chkResFacGlo.AutoSize = True
        Me.chkResFacGlo.Location = New System.Drawing.Point(6, 87)
        Me.chkResFacGlo.Name = "chkResFacGlo"
        Me.chkResFacGlo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkResFacGlo.Size = New System.Drawing.Size(147, 17)
        Me.chkResFacGlo.TabIndex = 69
        Me.chkResFacGlo.Text = "Restar lo facturado global"
        Me.chkResFacGlo.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkResFacGlo, "Restar lo facturado global")
        '
        'chkMsg
        '
        Me.chkMsg.AutoSize = True
        Me.chkMsg.Location = New System.Drawing.Point(6, 72)
        Me.chkMsg.Name = "chkMsg"
        Me.chkMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMsg.Size = New System.Drawing.Size(246, 17)
        Me.chkMsg.TabIndex = 67
        Me.chkMsg.Text = "Permitir modificar mensaje o leyenda, al factuar"
        Me.ToolTip1.SetToolTip(Me.chkMsg, "Permitir modificar mensaje o leyenda, al factuar")
        '
        'chkFacturas
        '
        Me.chkFacturas.AutoSize = True
        Me.chkFacturas.Location = New System.Drawing.Point(6, 9)
        Me.chkFacturas.Name = "chkFacturas"
        Me.chkFacturas.Size = New System.Drawing.Size(177, 17)
        Me.chkFacturas.TabIndex = 0
        Me.chkFacturas.Text = "Exhibir factura, antes de imprimir"
        Me.ToolTip1.SetToolTip(Me.chkFacturas, "Exhibe la factura en pantalla, antes de imprimir")
        '
        'chkProp
        '
        Me.chkProp.AutoSize = True
        Me.chkProp.Location = New System.Drawing.Point(6, 57)
        Me.chkProp.Name = "chkProp"
        Me.chkProp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkProp.Size = New System.Drawing.Size(101, 17)
        Me.chkProp.TabIndex = 4
        Me.chkProp.Text = "Propina incluida"
        Me.chkProp.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkProp, "Incluir propina en la venta")
        '
        'chkSinIva
        '
        Me.chkSinIva.AutoSize = True
        Me.chkSinIva.Enabled = False
        Me.chkSinIva.ForeColor = System.Drawing.Color.Red
        Me.chkSinIva.Location = New System.Drawing.Point(5, 365)
        Me.chkSinIva.Name = "chkSinIva"
        Me.chkSinIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSinIva.Size = New System.Drawing.Size(259, 17)
        Me.chkSinIva.TabIndex = 4
        Me.chkSinIva.Text = "Exhibir concepto sin iva  (Obligatorio para el SAT)"
        Me.chkSinIva.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkSinIva, "Exhibir concepto sin iva.  Obligatiro para un XML válido.")
        '
        'chkIva
        '
        Me.chkIva.AutoSize = True
        Me.chkIva.ForeColor = System.Drawing.Color.Red
        Me.chkIva.Location = New System.Drawing.Point(5, 350)
        Me.chkIva.Name = "chkIva"
        Me.chkIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIva.Size = New System.Drawing.Size(203, 17)
        Me.chkIva.TabIndex = 2
        Me.chkIva.Text = "Iva incluido en el precio del concepto"
        Me.chkIva.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkIva, "Iva incluido en el precio de venta")
        '
        'chkDifTabIva
        '
        Me.chkDifTabIva.AutoSize = True
        Me.chkDifTabIva.Location = New System.Drawing.Point(213, 350)
        Me.chkDifTabIva.Name = "chkDifTabIva"
        Me.chkDifTabIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDifTabIva.Size = New System.Drawing.Size(105, 17)
        Me.chkDifTabIva.TabIndex = 159
        Me.chkDifTabIva.Text = "Diferentes tablas"
        Me.ToolTip1.SetToolTip(Me.chkDifTabIva, "Diferentes tablas de iva en PLUS")
        Me.chkDifTabIva.Visible = False
        '
        'ChkPolizaCnt
        '
        Me.ChkPolizaCnt.AutoSize = True
        Me.ChkPolizaCnt.ForeColor = System.Drawing.Color.Red
        Me.ChkPolizaCnt.Location = New System.Drawing.Point(5, 427)
        Me.ChkPolizaCnt.Name = "ChkPolizaCnt"
        Me.ChkPolizaCnt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkPolizaCnt.Size = New System.Drawing.Size(177, 17)
        Me.ChkPolizaCnt.TabIndex = 170
        Me.ChkPolizaCnt.Text = "Crear Polizas en CNT al facturar"
        Me.ToolTip1.SetToolTip(Me.ChkPolizaCnt, "Crear polizas contables al generar facturas, datos de conexion se toman de BdPdv")
        '
        'BtnActAgeCxc
        '
        Me.BtnActAgeCxc.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnActAgeCxc.Location = New System.Drawing.Point(250, 533)
        Me.BtnActAgeCxc.Name = "BtnActAgeCxc"
        Me.BtnActAgeCxc.Size = New System.Drawing.Size(20, 20)
        Me.BtnActAgeCxc.TabIndex = 168
        Me.BtnActAgeCxc.Text = "A"
        Me.ToolTip1.SetToolTip(Me.BtnActAgeCxc, "Actualizar Documentos en Cxc con datos de facturacion")
        Me.BtnActAgeCxc.UseVisualStyleBackColor = True
        Me.BtnActAgeCxc.Visible = False
        '
        'ChkActFecVencCxC
        '
        Me.ChkActFecVencCxC.AutoSize = True
        Me.ChkActFecVencCxC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkActFecVencCxC.Location = New System.Drawing.Point(6, 489)
        Me.ChkActFecVencCxC.Name = "ChkActFecVencCxC"
        Me.ChkActFecVencCxC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkActFecVencCxC.Size = New System.Drawing.Size(152, 17)
        Me.ChkActFecVencCxC.TabIndex = 166
        Me.ChkActFecVencCxC.Text = "Actualiza Fecha Venc CxC"
        Me.ToolTip1.SetToolTip(Me.ChkActFecVencCxC, "Actualizar la fecha de Vencimiendo en documento CxC")
        Me.ChkActFecVencCxC.Visible = False
        '
        'chkPdv
        '
        Me.chkPdv.AutoSize = True
        Me.chkPdv.ForeColor = System.Drawing.Color.Red
        Me.chkPdv.Location = New System.Drawing.Point(5, 411)
        Me.chkPdv.Name = "chkPdv"
        Me.chkPdv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPdv.Size = New System.Drawing.Size(167, 17)
        Me.chkPdv.TabIndex = 157
        Me.chkPdv.Text = "Punto de Venta Contoso GallaDex"
        Me.ToolTip1.SetToolTip(Me.chkPdv, "Utilizar interfase Punto de Venta Contoso GallaDex")
        '
        'ChkActAgeCxc
        '
        Me.ChkActAgeCxc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkActAgeCxc.Location = New System.Drawing.Point(176, 462)
        Me.ChkActAgeCxc.Name = "ChkActAgeCxc"
        Me.ChkActAgeCxc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkActAgeCxc.Size = New System.Drawing.Size(137, 17)
        Me.ChkActAgeCxc.TabIndex = 167
        Me.ChkActAgeCxc.Text = "Actualiza Agente CxC"
        Me.ToolTip1.SetToolTip(Me.ChkActAgeCxc, "Actualizar agente en documento CxC")
        Me.ChkActAgeCxc.Visible = False
        '
        'ChkPdvUseBdPdvVentas
        '
        Me.ChkPdvUseBdPdvVentas.AutoSize = True
        Me.ChkPdvUseBdPdvVentas.Enabled = False
        Me.ChkPdvUseBdPdvVentas.ForeColor = System.Drawing.Color.Red
        Me.ChkPdvUseBdPdvVentas.Location = New System.Drawing.Point(5, 462)
        Me.ChkPdvUseBdPdvVentas.Name = "ChkPdvUseBdPdvVentas"
        Me.ChkPdvUseBdPdvVentas.Size = New System.Drawing.Size(122, 17)
        Me.ChkPdvUseBdPdvVentas.TabIndex = 169
        Me.ChkPdvUseBdPdvVentas.Text = "Usar BdPdv_Ventas"
        Me.ToolTip1.SetToolTip(Me.ChkPdvUseBdPdvVentas, "Usar BDPdv_Ventas para facturas globales, a credito, validacion notas, etc")
        '
        'chkNoImpKio
        '
        Me.chkNoImpKio.AutoSize = True
        Me.chkNoImpKio.Location = New System.Drawing.Point(665, 739)
        Me.chkNoImpKio.Name = "chkNoImpKio"
        Me.chkNoImpKio.Size = New System.Drawing.Size(176, 17)
        Me.chkNoImpKio.TabIndex = 161
        Me.chkNoImpKio.Text = "No imprimir en kiosco al facturar"
        Me.ToolTip1.SetToolTip(Me.chkNoImpKio, "No imprimir en kiosco al facturar")
        '
        'chkKiosco2
        '
        Me.chkKiosco2.AutoSize = True
        Me.chkKiosco2.ForeColor = System.Drawing.Color.Red
        Me.chkKiosco2.Location = New System.Drawing.Point(5, 445)
        Me.chkKiosco2.Name = "chkKiosco2"
        Me.chkKiosco2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkKiosco2.Size = New System.Drawing.Size(206, 17)
        Me.chkKiosco2.TabIndex = 144
        Me.chkKiosco2.Text = "Habilitar opción Kiosco 2  (6 pantallas)"
        Me.chkKiosco2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkKiosco2, "Habilitar opción Kiosco 2  (6 pantallas)")
        '
        'chkNoValFac
        '
        Me.chkNoValFac.AutoSize = True
        Me.chkNoValFac.ForeColor = System.Drawing.Color.Blue
        Me.chkNoValFac.Location = New System.Drawing.Point(5, 396)
        Me.chkNoValFac.Name = "chkNoValFac"
        Me.chkNoValFac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoValFac.Size = New System.Drawing.Size(239, 17)
        Me.chkNoValFac.TabIndex = 140
        Me.chkNoValFac.Text = "No validar factura al expedir Notas de crédito"
        Me.ToolTip1.SetToolTip(Me.chkNoValFac, "No validar factura al expedir Notas de crédito")
        '
        'chkNotCred
        '
        Me.chkNotCred.AutoSize = True
        Me.chkNotCred.ForeColor = System.Drawing.Color.Blue
        Me.chkNotCred.Location = New System.Drawing.Point(5, 380)
        Me.chkNotCred.Name = "chkNotCred"
        Me.chkNotCred.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNotCred.Size = New System.Drawing.Size(196, 17)
        Me.chkNotCred.TabIndex = 139
        Me.chkNotCred.Text = "Habilitar Notas de Crédito al facturar"
        Me.ToolTip1.SetToolTip(Me.chkNotCred, "Habilitar Notas de Crédito al facturar")
        '
        'chk93Split
        '
        Me.chk93Split.AutoSize = True
        Me.chk93Split.Location = New System.Drawing.Point(191, 87)
        Me.chk93Split.Name = "chk93Split"
        Me.chk93Split.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk93Split.Size = New System.Drawing.Size(125, 17)
        Me.chk93Split.TabIndex = 171
        Me.chk93Split.Text = "Sep. Global p/Pagos"
        Me.chk93Split.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chk93Split, "Opcion de separar global por metodo de pago")
        '
        'chkV33
        '
        Me.chkV33.AutoSize = True
        Me.chkV33.Checked = True
        Me.chkV33.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkV33.Enabled = False
        Me.chkV33.ForeColor = System.Drawing.Color.Red
        Me.chkV33.Location = New System.Drawing.Point(5, 334)
        Me.chkV33.Name = "chkV33"
        Me.chkV33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkV33.Size = New System.Drawing.Size(150, 17)
        Me.chkV33.TabIndex = 145
        Me.chkV33.Text = "Versión de facturación 4.0"
        Me.chkV33.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkV33, "Habilitar versión de facturación 3.3")
        '
        'chkExpTxt
        '
        Me.chkExpTxt.AutoSize = True
        Me.chkExpTxt.Checked = True
        Me.chkExpTxt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExpTxt.Location = New System.Drawing.Point(5, 476)
        Me.chkExpTxt.Name = "chkExpTxt"
        Me.chkExpTxt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExpTxt.Size = New System.Drawing.Size(203, 17)
        Me.chkExpTxt.TabIndex = 68
        Me.chkExpTxt.Text = "Exportar a archivo Txt (Default = Csv)"
        Me.chkExpTxt.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkExpTxt, "Exportar a archivo Txt (Default = Csv)")
        Me.chkExpTxt.Visible = False
        '
        'chkPdf
        '
        Me.chkPdf.AutoSize = True
        Me.chkPdf.Location = New System.Drawing.Point(5, 273)
        Me.chkPdf.Name = "chkPdf"
        Me.chkPdf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPdf.Size = New System.Drawing.Size(227, 17)
        Me.chkPdf.TabIndex = 65
        Me.chkPdf.Text = "Crear documento Pdf al Reimprimir Factura"
        Me.ToolTip1.SetToolTip(Me.chkPdf, "Crear documento Pdf al Reimprimir Factura")
        '
        'chkSumPro
        '
        Me.chkSumPro.Location = New System.Drawing.Point(176, 490)
        Me.chkSumPro.Name = "chkSumPro"
        Me.chkSumPro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSumPro.Size = New System.Drawing.Size(112, 16)
        Me.chkSumPro.TabIndex = 5
        Me.chkSumPro.Text = "Sumar propina"
        Me.chkSumPro.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkSumPro, "Sumar propina al total")
        Me.chkSumPro.Visible = False
        '
        'GroupBox10
        '
        Me.GroupBox10.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox10.Controls.Add(Me.txtBco)
        Me.GroupBox10.Controls.Add(Me.BtnActAgeCxc)
        Me.GroupBox10.Controls.Add(Me.chkV33)
        Me.GroupBox10.Controls.Add(Me.ChkActAgeCxc)
        Me.GroupBox10.Controls.Add(Me.chkSumPro)
        Me.GroupBox10.Controls.Add(Me.ChkPolizaCnt)
        Me.GroupBox10.Controls.Add(Me.chkSinIva)
        Me.GroupBox10.Controls.Add(Me.ChkActFecVencCxC)
        Me.GroupBox10.Controls.Add(Me.chkExpTxt)
        Me.GroupBox10.Controls.Add(Me.chkPdv)
        Me.GroupBox10.Controls.Add(Me.chkCBB)
        Me.GroupBox10.Controls.Add(Me.chkLoc)
        Me.GroupBox10.Controls.Add(Me.chkCfdi)
        Me.GroupBox10.Controls.Add(Me.chkFacEle)
        Me.GroupBox10.Controls.Add(Me.chkGlobalActivate)
        Me.GroupBox10.Controls.Add(Me.chkNoSocMer)
        Me.GroupBox10.Controls.Add(Me.chkIva)
        Me.GroupBox10.Controls.Add(Me.chkNotCred)
        Me.GroupBox10.Controls.Add(Me.chkValDateTktMostr)
        Me.GroupBox10.Controls.Add(Me.ChkPdvUseBdPdvVentas)
        Me.GroupBox10.Controls.Add(Me.chkActPer)
        Me.GroupBox10.Controls.Add(Me.chkNoValFac)
        Me.GroupBox10.Controls.Add(Me.BtnGlobalCashierUpd)
        Me.GroupBox10.Controls.Add(Me.chk93Split)
        Me.GroupBox10.Controls.Add(Me.chkKiosco2)
        Me.GroupBox10.Controls.Add(Me.chkCfdiSD)
        Me.GroupBox10.Controls.Add(Me.chk93PPD)
        Me.GroupBox10.Controls.Add(Me.chkTabPlu)
        Me.GroupBox10.Controls.Add(Me.chkDifTabIva)
        Me.GroupBox10.Controls.Add(Me.ChkGlobalCashier)
        Me.GroupBox10.Controls.Add(Me.ChkGlobalSameDay)
        Me.GroupBox10.Controls.Add(Me.ChkSerSucLocPag)
        Me.GroupBox10.Controls.Add(Me.ChkFacGloFwd)
        Me.GroupBox10.Controls.Add(Me.chkRecIva)
        Me.GroupBox10.Controls.Add(Me.Label44)
        Me.GroupBox10.Controls.Add(Me.chkVtaPubGrl)
        Me.GroupBox10.Controls.Add(Me.chkFacGlo)
        Me.GroupBox10.Controls.Add(Me.chkUsoCfdi)
        Me.GroupBox10.Controls.Add(Me.nudDias)
        Me.GroupBox10.Controls.Add(Me.chkNa)
        Me.GroupBox10.Controls.Add(Me.chkMono)
        Me.GroupBox10.Controls.Add(Me.chkNoMsgTim)
        Me.GroupBox10.Controls.Add(Me.PictureBox1)
        Me.GroupBox10.Controls.Add(Me.PictureBox3)
        Me.GroupBox10.Controls.Add(Me.PictureBox4)
        Me.GroupBox10.Controls.Add(Me.chkNoValCer)
        Me.GroupBox10.Controls.Add(Me.chkMail2)
        Me.GroupBox10.Controls.Add(Me.chkMail)
        Me.GroupBox10.Controls.Add(Me.chkPdf)
        Me.GroupBox10.Controls.Add(Me.chkHabPer)
        Me.GroupBox10.Controls.Add(Me.chkEfeTar)
        Me.GroupBox10.Location = New System.Drawing.Point(337, 4)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(325, 554)
        Me.GroupBox10.TabIndex = 10
        Me.GroupBox10.TabStop = False
        '
        'txtBco
        '
        Me.txtBco.Location = New System.Drawing.Point(276, 533)
        Me.txtBco.MaxLength = 50
        Me.txtBco.Name = "txtBco"
        Me.txtBco.Size = New System.Drawing.Size(10, 20)
        Me.txtBco.TabIndex = 198
        Me.ToolTip1.SetToolTip(Me.txtBco, "Banco para recibir pagos.")
        Me.txtBco.Visible = False
        '
        'chkCBB
        '
        Me.chkCBB.Enabled = False
        Me.chkCBB.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCBB.ForeColor = System.Drawing.Color.Red
        Me.chkCBB.Location = New System.Drawing.Point(6, 537)
        Me.chkCBB.Name = "chkCBB"
        Me.chkCBB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCBB.Size = New System.Drawing.Size(214, 16)
        Me.chkCBB.TabIndex = 142
        Me.chkCBB.Text = "Habilitar Comprobante Fiscal Impreso (CBB)"
        Me.ToolTip1.SetToolTip(Me.chkCBB, "Habilitar Comprobante Fiscal Digital por Internet (CFDI)")
        Me.chkCBB.Visible = False
        '
        'chkLoc
        '
        Me.chkLoc.AutoSize = True
        Me.chkLoc.Location = New System.Drawing.Point(5, 9)
        Me.chkLoc.Name = "chkLoc"
        Me.chkLoc.Size = New System.Drawing.Size(199, 17)
        Me.chkLoc.TabIndex = 156
        Me.chkLoc.Text = "Aplicación contable por Localización"
        Me.ToolTip1.SetToolTip(Me.chkLoc, "Aplicación contable por Localización al exportar facturas")
        '
        'chkCfdi
        '
        Me.chkCfdi.Checked = True
        Me.chkCfdi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCfdi.Enabled = False
        Me.chkCfdi.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCfdi.ForeColor = System.Drawing.Color.Red
        Me.chkCfdi.Location = New System.Drawing.Point(6, 521)
        Me.chkCfdi.Name = "chkCfdi"
        Me.chkCfdi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCfdi.Size = New System.Drawing.Size(255, 16)
        Me.chkCfdi.TabIndex = 69
        Me.chkCfdi.Text = "Habilitar Comprobante Fiscal Digital por Internet (CFDI)"
        Me.ToolTip1.SetToolTip(Me.chkCfdi, "Habilitar Comprobante Fiscal Digital por Internet (CFDI)")
        Me.chkCfdi.Visible = False
        '
        'chkFacEle
        '
        Me.chkFacEle.Checked = True
        Me.chkFacEle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFacEle.Enabled = False
        Me.chkFacEle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFacEle.ForeColor = System.Drawing.Color.Red
        Me.chkFacEle.Location = New System.Drawing.Point(6, 505)
        Me.chkFacEle.Name = "chkFacEle"
        Me.chkFacEle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFacEle.Size = New System.Drawing.Size(205, 16)
        Me.chkFacEle.TabIndex = 53
        Me.chkFacEle.Text = "Habilitar Comprobante Fiscal Digital (CFD)"
        Me.ToolTip1.SetToolTip(Me.chkFacEle, "Habilitar Comprobante Fiscal Digital (CFD)")
        Me.chkFacEle.Visible = False
        '
        'chkGlobalActivate
        '
        Me.chkGlobalActivate.AutoSize = True
        Me.chkGlobalActivate.Location = New System.Drawing.Point(222, 182)
        Me.chkGlobalActivate.Name = "chkGlobalActivate"
        Me.chkGlobalActivate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGlobalActivate.Size = New System.Drawing.Size(95, 17)
        Me.chkGlobalActivate.TabIndex = 170
        Me.chkGlobalActivate.Text = "Inician Activos"
        Me.chkGlobalActivate.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkGlobalActivate, "Permitir hacer la factura global por empleado/cajero")
        '
        'chkNoSocMer
        '
        Me.chkNoSocMer.AutoSize = True
        Me.chkNoSocMer.Location = New System.Drawing.Point(176, 227)
        Me.chkNoSocMer.Name = "chkNoSocMer"
        Me.chkNoSocMer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoSocMer.Size = New System.Drawing.Size(127, 17)
        Me.chkNoSocMer.TabIndex = 159
        Me.chkNoSocMer.Text = "No eliminar Soc Merc"
        Me.ToolTip1.SetToolTip(Me.chkNoSocMer, "No eliminar sociedad mercantil en emisor.")
        '
        'chkValDateTktMostr
        '
        Me.chkValDateTktMostr.AutoSize = True
        Me.chkValDateTktMostr.Location = New System.Drawing.Point(191, 56)
        Me.chkValDateTktMostr.Name = "chkValDateTktMostr"
        Me.chkValDateTktMostr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkValDateTktMostr.Size = New System.Drawing.Size(129, 17)
        Me.chkValDateTktMostr.TabIndex = 173
        Me.chkValDateTktMostr.Text = "Valida Dias Mostrador"
        Me.chkValDateTktMostr.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkValDateTktMostr, "Valida la fecha de nota en mostrador")
        '
        'chkActPer
        '
        Me.chkActPer.AutoSize = True
        Me.chkActPer.Location = New System.Drawing.Point(5, 227)
        Me.chkActPer.Name = "chkActPer"
        Me.chkActPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkActPer.Size = New System.Drawing.Size(153, 17)
        Me.chkActPer.TabIndex = 158
        Me.chkActPer.Text = "Actualizar período al entrar"
        Me.ToolTip1.SetToolTip(Me.chkActPer, "Actualizar periodo al entrar")
        '
        'BtnGlobalCashierUpd
        '
        Me.BtnGlobalCashierUpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnGlobalCashierUpd.Location = New System.Drawing.Point(202, 183)
        Me.BtnGlobalCashierUpd.Name = "BtnGlobalCashierUpd"
        Me.BtnGlobalCashierUpd.Size = New System.Drawing.Size(15, 15)
        Me.BtnGlobalCashierUpd.TabIndex = 170
        Me.BtnGlobalCashierUpd.Text = "A"
        Me.ToolTip1.SetToolTip(Me.BtnGlobalCashierUpd, "Actualizar Documentos en Cxc con datos de facturacion")
        Me.BtnGlobalCashierUpd.UseVisualStyleBackColor = True
        '
        'chkCfdiSD
        '
        Me.chkCfdiSD.AutoSize = True
        Me.chkCfdiSD.Location = New System.Drawing.Point(5, 212)
        Me.chkCfdiSD.Name = "chkCfdiSD"
        Me.chkCfdiSD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCfdiSD.Size = New System.Drawing.Size(265, 17)
        Me.chkCfdiSD.TabIndex = 156
        Me.chkCfdiSD.Text = "Utilizar nuevo formato CfdiSD000 con descuento.  "
        Me.chkCfdiSD.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkCfdiSD, "Utilizar nuevo formato CfdiSD000 con descuento.  Sólo mostrador.")
        '
        'chk93PPD
        '
        Me.chk93PPD.AutoSize = True
        Me.chk93PPD.Location = New System.Drawing.Point(191, 72)
        Me.chk93PPD.Name = "chk93PPD"
        Me.chk93PPD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk93PPD.Size = New System.Drawing.Size(117, 17)
        Me.chk93PPD.TabIndex = 172
        Me.chk93PPD.Text = "Global Credito PPD"
        Me.chk93PPD.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chk93PPD, "Opcion de separar global por metodo de pago")
        '
        'chkTabPlu
        '
        Me.chkTabPlu.AutoSize = True
        Me.chkTabPlu.Location = New System.Drawing.Point(5, 197)
        Me.chkTabPlu.Name = "chkTabPlu"
        Me.chkTabPlu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTabPlu.Size = New System.Drawing.Size(265, 17)
        Me.chkTabPlu.TabIndex = 153
        Me.chkTabPlu.Text = "Utilizar tabla de plus/skus para Clave y Unidad Sat"
        Me.chkTabPlu.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkTabPlu, "Habilitar utilizar tabla de plus/skus para Clave y Unidad Sat")
        '
        'ChkGlobalCashier
        '
        Me.ChkGlobalCashier.AutoSize = True
        Me.ChkGlobalCashier.Location = New System.Drawing.Point(5, 181)
        Me.ChkGlobalCashier.Name = "ChkGlobalCashier"
        Me.ChkGlobalCashier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkGlobalCashier.Size = New System.Drawing.Size(187, 17)
        Me.ChkGlobalCashier.TabIndex = 169
        Me.ChkGlobalCashier.Text = "Habilitar Factura Global por Cajero"
        Me.ChkGlobalCashier.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.ChkGlobalCashier, "Permitir hacer la factura global por empleado/cajero")
        '
        'ChkGlobalSameDay
        '
        Me.ChkGlobalSameDay.AutoSize = True
        Me.ChkGlobalSameDay.Location = New System.Drawing.Point(6, 166)
        Me.ChkGlobalSameDay.Name = "ChkGlobalSameDay"
        Me.ChkGlobalSameDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkGlobalSameDay.Size = New System.Drawing.Size(198, 17)
        Me.ChkGlobalSameDay.TabIndex = 168
        Me.ChkGlobalSameDay.Text = "Permitir Factura Global del mismo dia"
        Me.ChkGlobalSameDay.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.ChkGlobalSameDay, "Permitir hacer la factura global del mismo dia (antes del cierre de Pdv)")
        '
        'ChkSerSucLocPag
        '
        Me.ChkSerSucLocPag.AutoSize = True
        Me.ChkSerSucLocPag.Enabled = False
        Me.ChkSerSucLocPag.Location = New System.Drawing.Point(5, 150)
        Me.ChkSerSucLocPag.Name = "ChkSerSucLocPag"
        Me.ChkSerSucLocPag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSerSucLocPag.Size = New System.Drawing.Size(274, 17)
        Me.ChkSerSucLocPag.TabIndex = 167
        Me.ChkSerSucLocPag.Text = "Serie en CFDI de Acuerdo a Catalogo de Sucursales"
        Me.ChkSerSucLocPag.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.ChkSerSucLocPag, "Series dependiendo de Sucursal, Localizacion y Metodo de Pago")
        '
        'ChkFacGloFwd
        '
        Me.ChkFacGloFwd.AutoSize = True
        Me.ChkFacGloFwd.Location = New System.Drawing.Point(5, 134)
        Me.ChkFacGloFwd.Name = "ChkFacGloFwd"
        Me.ChkFacGloFwd.Size = New System.Drawing.Size(285, 17)
        Me.ChkFacGloFwd.TabIndex = 165
        Me.ChkFacGloFwd.Text = "En factura global considerar cuentas de dias anteriores"
        Me.ToolTip1.SetToolTip(Me.ChkFacGloFwd, "Considerar cuentas de dias anteriores")
        '
        'chkRecIva
        '
        Me.chkRecIva.AutoSize = True
        Me.chkRecIva.Location = New System.Drawing.Point(5, 118)
        Me.chkRecIva.Name = "chkRecIva"
        Me.chkRecIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRecIva.Size = New System.Drawing.Size(222, 17)
        Me.chkRecIva.TabIndex = 145
        Me.chkRecIva.Text = "Tablas de Iva diferentes en factura global"
        Me.chkRecIva.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkRecIva, "Aplica cuando el IVA NO está incluido")
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(254, 18)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(49, 13)
        Me.Label44.TabIndex = 166
        Me.Label44.Text = "Dias Fac"
        '
        'chkVtaPubGrl
        '
        Me.chkVtaPubGrl.AutoSize = True
        Me.chkVtaPubGrl.Location = New System.Drawing.Point(6, 102)
        Me.chkVtaPubGrl.Name = "chkVtaPubGrl"
        Me.chkVtaPubGrl.Size = New System.Drawing.Size(261, 17)
        Me.chkVtaPubGrl.TabIndex = 159
        Me.chkVtaPubGrl.Text = "En factura global cambiar a Venta público general"
        Me.ToolTip1.SetToolTip(Me.chkVtaPubGrl, "En factura global cambiar a Venta público general")
        '
        'chkFacGlo
        '
        Me.chkFacGlo.AutoSize = True
        Me.chkFacGlo.Location = New System.Drawing.Point(6, 87)
        Me.chkFacGlo.Name = "chkFacGlo"
        Me.chkFacGlo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFacGlo.Size = New System.Drawing.Size(169, 17)
        Me.chkFacGlo.TabIndex = 147
        Me.chkFacGlo.Text = "Factura global por localización"
        Me.chkFacGlo.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkFacGlo, "Factura global por localización")
        '
        'chkUsoCfdi
        '
        Me.chkUsoCfdi.AutoSize = True
        Me.chkUsoCfdi.Location = New System.Drawing.Point(6, 72)
        Me.chkUsoCfdi.Name = "chkUsoCfdi"
        Me.chkUsoCfdi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUsoCfdi.Size = New System.Drawing.Size(176, 17)
        Me.chkUsoCfdi.TabIndex = 146
        Me.chkUsoCfdi.Text = "Solicitar Uso de CFDI en kiosco"
        Me.chkUsoCfdi.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkUsoCfdi, "Solicitar Uso de CFDI en kiosco")
        '
        'nudDias
        '
        Me.nudDias.Location = New System.Drawing.Point(257, 35)
        Me.nudDias.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.nudDias.Name = "nudDias"
        Me.nudDias.Size = New System.Drawing.Size(50, 20)
        Me.nudDias.TabIndex = 143
        Me.nudDias.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.nudDias, "Días atrás autorizados para facturar Kiosco")
        '
        'chkNa
        '
        Me.chkNa.AutoSize = True
        Me.chkNa.Location = New System.Drawing.Point(6, 56)
        Me.chkNa.Name = "chkNa"
        Me.chkNa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNa.Size = New System.Drawing.Size(175, 17)
        Me.chkNa.TabIndex = 71
        Me.chkNa.Text = "Agregar NA a métodos de pago"
        Me.chkNa.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkNa, "Kiosco y Web, facturar sólo del periodo")
        '
        'chkMono
        '
        Me.chkMono.AutoSize = True
        Me.chkMono.ForeColor = System.Drawing.Color.Red
        Me.chkMono.Location = New System.Drawing.Point(5, 319)
        Me.chkMono.Name = "chkMono"
        Me.chkMono.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMono.Size = New System.Drawing.Size(188, 17)
        Me.chkMono.TabIndex = 68
        Me.chkMono.Text = "Facturar sólo en una computadora"
        Me.ToolTip1.SetToolTip(Me.chkMono, "Facturar sólo en una computadora para no perder folios internos ")
        '
        'chkNoMsgTim
        '
        Me.chkNoMsgTim.AutoSize = True
        Me.chkNoMsgTim.Location = New System.Drawing.Point(5, 288)
        Me.chkNoMsgTim.Name = "chkNoMsgTim"
        Me.chkNoMsgTim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoMsgTim.Size = New System.Drawing.Size(223, 17)
        Me.chkNoMsgTim.TabIndex = 67
        Me.chkNoMsgTim.Text = "No exhibir mensaje de timbrado al facturar"
        Me.ToolTip1.SetToolTip(Me.chkNoMsgTim, "No exhibir mensaje de timbrado al facturar")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(274, 242)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 66
        Me.PictureBox1.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(274, 275)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 62
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(266, 258)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(24, 16)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 63
        Me.PictureBox4.TabStop = False
        '
        'chkNoValCer
        '
        Me.chkNoValCer.AutoSize = True
        Me.chkNoValCer.ForeColor = System.Drawing.Color.Red
        Me.chkNoValCer.Location = New System.Drawing.Point(5, 304)
        Me.chkNoValCer.Name = "chkNoValCer"
        Me.chkNoValCer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoValCer.Size = New System.Drawing.Size(218, 17)
        Me.chkNoValCer.TabIndex = 61
        Me.chkNoValCer.Text = "No validar caducidad de certificado SAT"
        Me.ToolTip1.SetToolTip(Me.chkNoValCer, "No validar caducidad de certificado SAT.    Sólo versión papel.")
        '
        'chkMail2
        '
        Me.chkMail2.AutoSize = True
        Me.chkMail2.ForeColor = System.Drawing.Color.Blue
        Me.chkMail2.Location = New System.Drawing.Point(5, 257)
        Me.chkMail2.Name = "chkMail2"
        Me.chkMail2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMail2.Size = New System.Drawing.Size(208, 17)
        Me.chkMail2.TabIndex = 55
        Me.chkMail2.Text = "Enviar comp digital en XML, al facturar"
        Me.ToolTip1.SetToolTip(Me.chkMail2, "Enviar comprobante digital en formato XML por correo electrónico, al facturar")
        '
        'chkMail
        '
        Me.chkMail.AutoSize = True
        Me.chkMail.ForeColor = System.Drawing.Color.Blue
        Me.chkMail.Location = New System.Drawing.Point(5, 242)
        Me.chkMail.Name = "chkMail"
        Me.chkMail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMail.Size = New System.Drawing.Size(184, 17)
        Me.chkMail.TabIndex = 54
        Me.chkMail.Text = "Enviar factura en PDF, al facturar"
        Me.ToolTip1.SetToolTip(Me.chkMail, "Enviar factura en en formato PDF por correo electrónico, al facturar")
        '
        'chkHabPer
        '
        Me.chkHabPer.AutoSize = True
        Me.chkHabPer.Location = New System.Drawing.Point(6, 41)
        Me.chkHabPer.Name = "chkHabPer"
        Me.chkHabPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHabPer.Size = New System.Drawing.Size(211, 17)
        Me.chkHabPer.TabIndex = 70
        Me.chkHabPer.Text = "Kiosco y Web, facturar sólo del periodo"
        Me.chkHabPer.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkHabPer, "Kiosco y Web, facturar sólo del periodo")
        '
        'chkEfeTar
        '
        Me.chkEfeTar.AutoSize = True
        Me.chkEfeTar.Location = New System.Drawing.Point(6, 25)
        Me.chkEfeTar.Name = "chkEfeTar"
        Me.chkEfeTar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEfeTar.Size = New System.Drawing.Size(231, 17)
        Me.chkEfeTar.TabIndex = 69
        Me.chkEfeTar.Text = "Sólo Efectivo y Tarjeta, en método de pago"
        Me.chkEfeTar.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkEfeTar, "Sólo Efectivo y Tarjeta, en método de pago")
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 655)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(698, 16)
        Me.PBar1.TabIndex = 135
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(7, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 20)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Clientes"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label14, "Cuenta contable de Clientes")
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(7, 41)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 20)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Ingresos"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label15, "Cuenta contable de Ingresos")
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(7, 60)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 21)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "Iva"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label16, "Cuenta contable de Iva Trasladado")
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label42)
        Me.GroupBox9.Controls.Add(Me.lblCveSat)
        Me.GroupBox9.Controls.Add(Me.Label41)
        Me.GroupBox9.Controls.Add(Me.txtCveSat)
        Me.GroupBox9.Controls.Add(Me.txtCta)
        Me.GroupBox9.Controls.Add(Me.Label40)
        Me.GroupBox9.Controls.Add(Me.txtAcIva)
        Me.GroupBox9.Controls.Add(Me.txtAcIng)
        Me.GroupBox9.Controls.Add(Me.txtAcBan)
        Me.GroupBox9.Controls.Add(Me.Label18)
        Me.GroupBox9.Controls.Add(Me.Label16)
        Me.GroupBox9.Controls.Add(Me.Label15)
        Me.GroupBox9.Controls.Add(Me.Label14)
        Me.GroupBox9.Location = New System.Drawing.Point(7, 417)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(319, 86)
        Me.GroupBox9.TabIndex = 7
        Me.GroupBox9.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox9, "5")
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(184, 61)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(28, 20)
        Me.Label42.TabIndex = 90
        Me.Label42.Text = "Cta"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label42, "Banco Sat.  Banco en que normalmente se reciben los pagos.")
        '
        'lblCveSat
        '
        Me.lblCveSat.Location = New System.Drawing.Point(184, 41)
        Me.lblCveSat.Name = "lblCveSat"
        Me.lblCveSat.Size = New System.Drawing.Size(135, 20)
        Me.lblCveSat.TabIndex = 89
        Me.lblCveSat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCveSat, "Nombre del banco SAT.")
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(184, 21)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(69, 20)
        Me.Label41.TabIndex = 35
        Me.Label41.Text = "Banco Sat"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label41, "Banco Sat.  Banco en que normalmente se reciben los pagos.")
        '
        'txtCveSat
        '
        Me.txtCveSat.ContextMenuStrip = Me.cmsConBanSat
        Me.txtCveSat.Location = New System.Drawing.Point(253, 21)
        Me.txtCveSat.MaxLength = 3
        Me.txtCveSat.Name = "txtCveSat"
        Me.txtCveSat.Size = New System.Drawing.Size(26, 20)
        Me.txtCveSat.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.txtCveSat, "Clic derecho para consultar catálogo de bancos SAT.  Banco en que normalmente se " & _
                "reciben los pagos.")
        '
        'cmsConBanSat
        '
        Me.cmsConBanSat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsBancosSat})
        Me.cmsConBanSat.Name = "cmsConBanSat"
        Me.cmsConBanSat.Size = New System.Drawing.Size(190, 26)
        '
        'cmsBancosSat
        '
        Me.cmsBancosSat.Name = "cmsBancosSat"
        Me.cmsBancosSat.Size = New System.Drawing.Size(189, 22)
        Me.cmsBancosSat.Text = "&Consultar Bancos SAT"
        '
        'txtCta
        '
        Me.txtCta.Location = New System.Drawing.Point(212, 61)
        Me.txtCta.MaxLength = 18
        Me.txtCta.Name = "txtCta"
        Me.txtCta.Size = New System.Drawing.Size(107, 20)
        Me.txtCta.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.txtCta, "Cuenta bancaria para recibir pagos.  ")
        '
        'Label40
        '
        Me.Label40.CausesValidation = False
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(184, 9)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(129, 12)
        Me.Label40.TabIndex = 13
        Me.Label40.Text = "BANCO  SAT/ CUENTA"
        Me.ToolTip1.SetToolTip(Me.Label40, "Para recibir depósitos")
        '
        'txtAcIva
        '
        Me.txtAcIva.Location = New System.Drawing.Point(66, 61)
        Me.txtAcIva.Name = "txtAcIva"
        Me.txtAcIva.Size = New System.Drawing.Size(118, 20)
        Me.txtAcIva.TabIndex = 12
        Me.txtAcIva.Text = "9999 9999 9999 9999"
        Me.ToolTip1.SetToolTip(Me.txtAcIva, "Cuenta contable de Iva Trasladado")
        '
        'txtAcIng
        '
        Me.txtAcIng.Location = New System.Drawing.Point(66, 41)
        Me.txtAcIng.Name = "txtAcIng"
        Me.txtAcIng.Size = New System.Drawing.Size(118, 20)
        Me.txtAcIng.TabIndex = 11
        Me.txtAcIng.Text = "9999 9999 9999 9999"
        Me.ToolTip1.SetToolTip(Me.txtAcIng, "Cuenta contable de Ingresos")
        '
        'txtAcBan
        '
        Me.txtAcBan.Location = New System.Drawing.Point(66, 21)
        Me.txtAcBan.Name = "txtAcBan"
        Me.txtAcBan.Size = New System.Drawing.Size(118, 20)
        Me.txtAcBan.TabIndex = 10
        Me.txtAcBan.Text = "9999 9999 9999 9999"
        Me.ToolTip1.SetToolTip(Me.txtAcBan, "Cuenta contable de Bancos")
        '
        'Label18
        '
        Me.Label18.CausesValidation = False
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(6, 9)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(178, 12)
        Me.Label18.TabIndex = 9
        Me.Label18.Text = "CUENTAS PARA APLICACION CONTABLE"
        Me.ToolTip1.SetToolTip(Me.Label18, "Cuentas para Aplicación Contable")
        '
        'txtMensaje
        '
        Me.txtMensaje.Location = New System.Drawing.Point(4, 25)
        Me.txtMensaje.MaxLength = 200
        Me.txtMensaje.Multiline = True
        Me.txtMensaje.Name = "txtMensaje"
        Me.txtMensaje.Size = New System.Drawing.Size(308, 75)
        Me.txtMensaje.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtMensaje, "Mensaje en la factura")
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label39)
        Me.GroupBox11.Controls.Add(Me.txtSku)
        Me.GroupBox11.Controls.Add(Me.txtSvrRedKio)
        Me.GroupBox11.Controls.Add(Me.Label31)
        Me.GroupBox11.Controls.Add(Me.Label27)
        Me.GroupBox11.Controls.Add(Me.GroupBox13)
        Me.GroupBox11.Controls.Add(Me.cstrLoc1)
        Me.GroupBox11.Controls.Add(Me.txtClave)
        Me.GroupBox11.Controls.Add(Me.Label25)
        Me.GroupBox11.Controls.Add(Me.Label29)
        Me.GroupBox11.Controls.Add(Me.GroupBox12)
        Me.GroupBox11.Controls.Add(Me.cStrUrl)
        Me.GroupBox11.Controls.Add(Me.Label26)
        Me.GroupBox11.Controls.Add(Me.Label28)
        Me.GroupBox11.Location = New System.Drawing.Point(332, 69)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(320, 179)
        Me.GroupBox11.TabIndex = 12
        Me.GroupBox11.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox11, "Factura Global de Venta Diaria")
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(9, 106)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(53, 20)
        Me.Label39.TabIndex = 143
        Me.Label39.Text = "SKU"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label39, "Instancia de Base de datos SKU")
        '
        'txtSku
        '
        Me.txtSku.Location = New System.Drawing.Point(62, 106)
        Me.txtSku.MaxLength = 80
        Me.txtSku.Name = "txtSku"
        Me.txtSku.Size = New System.Drawing.Size(249, 20)
        Me.txtSku.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtSku, "Instancia de Base de datos SKU")
        '
        'txtSvrRedKio
        '
        Me.txtSvrRedKio.Location = New System.Drawing.Point(62, 86)
        Me.txtSvrRedKio.MaxLength = 80
        Me.txtSvrRedKio.Name = "txtSvrRedKio"
        Me.txtSvrRedKio.Size = New System.Drawing.Size(249, 20)
        Me.txtSvrRedKio.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtSvrRedKio, "Nombre del Servidor de Red para Kiosco.  Localizar \BDrive.  Kiosco.")
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(9, 86)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(53, 20)
        Me.Label31.TabIndex = 141
        Me.Label31.Text = "Svr Pos"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label31, "Servidor de Pos para kiosco")
        '
        'Label27
        '
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.ForeColor = System.Drawing.Color.Red
        Me.Label27.Location = New System.Drawing.Point(75, 12)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(236, 20)
        Me.Label27.TabIndex = 56
        Me.Label27.Text = "000 = Reservada por sistema para LOCAL."
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label27, "000 = Esta PC")
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.cmbTabIva)
        Me.GroupBox13.Controls.Add(Me.Label33)
        Me.GroupBox13.Controls.Add(Me.txtCar)
        Me.GroupBox13.Controls.Add(Me.Label11)
        Me.GroupBox13.Controls.Add(Me.ctxtIva)
        Me.GroupBox13.Controls.Add(Me.Label30)
        Me.GroupBox13.Controls.Add(Me.chkIvaIncl)
        Me.GroupBox13.Location = New System.Drawing.Point(118, 127)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(194, 48)
        Me.GroupBox13.TabIndex = 140
        Me.GroupBox13.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox13, "Kiosco")
        '
        'cmbTabIva
        '
        Me.cmbTabIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTabIva.FormattingEnabled = True
        Me.cmbTabIva.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.cmbTabIva.Location = New System.Drawing.Point(135, 25)
        Me.cmbTabIva.Name = "cmbTabIva"
        Me.cmbTabIva.Size = New System.Drawing.Size(40, 21)
        Me.cmbTabIva.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cmbTabIva, "Tabla de iva grabada")
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(175, 9)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(15, 16)
        Me.Label33.TabIndex = 127
        Me.Label33.Text = "c"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label33, "Caracter a exhibir con tabla de iva")
        '
        'txtCar
        '
        Me.txtCar.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtCar.Location = New System.Drawing.Point(175, 25)
        Me.txtCar.MaxLength = 1
        Me.txtCar.Name = "txtCar"
        Me.txtCar.Size = New System.Drawing.Size(15, 20)
        Me.txtCar.TabIndex = 4
        Me.txtCar.Text = "t"
        Me.txtCar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtCar, "Caracter a exhibir con tabla de iva")
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(135, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 16)
        Me.Label11.TabIndex = 125
        Me.Label11.Text = "Tabla"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label11, "Tabla de iva grabada")
        '
        'ctxtIva
        '
        Me.ctxtIva.Location = New System.Drawing.Point(87, 25)
        Me.ctxtIva.MaxLength = 7
        Me.ctxtIva.Name = "ctxtIva"
        Me.ctxtIva.Size = New System.Drawing.Size(48, 20)
        Me.ctxtIva.TabIndex = 0
        Me.ctxtIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ctxtIva, "Porcentaje de iva")
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(87, 9)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(48, 16)
        Me.Label30.TabIndex = 34
        Me.Label30.Text = "% Iva"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label30, "Porcentaje de iva")
        '
        'chkIvaIncl
        '
        Me.chkIvaIncl.Location = New System.Drawing.Point(4, 29)
        Me.chkIvaIncl.Name = "chkIvaIncl"
        Me.chkIvaIncl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIvaIncl.Size = New System.Drawing.Size(80, 16)
        Me.chkIvaIncl.TabIndex = 1
        Me.chkIvaIncl.Text = "Iva incluido"
        Me.ToolTip1.SetToolTip(Me.chkIvaIncl, "Iva incluido")
        '
        'cstrLoc1
        '
        Me.cstrLoc1.Location = New System.Drawing.Point(51, 32)
        Me.cstrLoc1.MaxLength = 80
        Me.cstrLoc1.Name = "cstrLoc1"
        Me.cstrLoc1.Size = New System.Drawing.Size(260, 20)
        Me.cstrLoc1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cstrLoc1, "Nombre de la localización")
        '
        'txtClave
        '
        Me.txtClave.AllowDrop = True
        Me.txtClave.Location = New System.Drawing.Point(51, 12)
        Me.txtClave.MaxLength = 3
        Me.txtClave.Name = "txtClave"
        Me.txtClave.Size = New System.Drawing.Size(24, 20)
        Me.txtClave.TabIndex = 0
        Me.txtClave.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(9, 32)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(42, 20)
        Me.Label25.TabIndex = 55
        Me.Label25.Text = "Loc"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label25, "Localización")
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(9, 12)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(42, 20)
        Me.Label29.TabIndex = 53
        Me.Label29.Text = "Clave"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.rad1)
        Me.GroupBox12.Controls.Add(Me.rad0)
        Me.GroupBox12.Controls.Add(Me.PictureBox2)
        Me.GroupBox12.Controls.Add(Me.PictureBox6)
        Me.GroupBox12.Location = New System.Drawing.Point(6, 127)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(106, 48)
        Me.GroupBox12.TabIndex = 51
        Me.GroupBox12.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox12, "Carpeta de Ventas")
        '
        'rad1
        '
        Me.rad1.Location = New System.Drawing.Point(29, 30)
        Me.rad1.Name = "rad1"
        Me.rad1.Size = New System.Drawing.Size(72, 16)
        Me.rad1.TabIndex = 1
        Me.rad1.Text = "Respaldo"
        Me.ToolTip1.SetToolTip(Me.rad1, "Carpeta de ventas respaldo del sistema")
        '
        'rad0
        '
        Me.rad0.Checked = True
        Me.rad0.Location = New System.Drawing.Point(29, 12)
        Me.rad0.Name = "rad0"
        Me.rad0.Size = New System.Drawing.Size(72, 16)
        Me.rad0.TabIndex = 0
        Me.rad0.TabStop = True
        Me.rad0.Text = "Standard"
        Me.ToolTip1.SetToolTip(Me.rad0, "Carpeta de ventas del sistema")
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(5, 30)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.TabIndex = 50
        Me.PictureBox2.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(5, 11)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox6.TabIndex = 43
        Me.PictureBox6.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox6, "Carpeta de ventas")
        '
        'cStrUrl
        '
        Me.cStrUrl.Location = New System.Drawing.Point(51, 52)
        Me.cStrUrl.MaxLength = 80
        Me.cStrUrl.Name = "cStrUrl"
        Me.cStrUrl.Size = New System.Drawing.Size(260, 20)
        Me.cStrUrl.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cStrUrl, "Dirección URL para factura global")
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(65, 72)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(224, 10)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "http://xxxxxxxxxxxxxxxxxx.no-ip.org:nnnnn"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(9, 52)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(42, 20)
        Me.Label28.TabIndex = 3
        Me.Label28.Text = "URL"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label28, "Dirección del Servidor URL para factura global")
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(8, 10)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(58, 20)
        Me.Label34.TabIndex = 3
        Me.Label34.Text = "Emisor"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label34, "Emisor 1")
        '
        'lblNombreEmisor
        '
        Me.lblNombreEmisor.Location = New System.Drawing.Point(106, 10)
        Me.lblNombreEmisor.Name = "lblNombreEmisor"
        Me.lblNombreEmisor.Size = New System.Drawing.Size(214, 20)
        Me.lblNombreEmisor.TabIndex = 48
        Me.lblNombreEmisor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblNombreEmisor, "Nombre del emisor")
        '
        'txtEmisor
        '
        Me.txtEmisor.ContextMenuStrip = Me.cmnuCli
        Me.txtEmisor.Location = New System.Drawing.Point(66, 10)
        Me.txtEmisor.MaxLength = 5
        Me.txtEmisor.Name = "txtEmisor"
        Me.txtEmisor.Size = New System.Drawing.Size(40, 20)
        Me.txtEmisor.TabIndex = 0
        Me.txtEmisor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtEmisor, "Clic derecho para consultar clientes")
        '
        'cmnuCli
        '
        Me.cmnuCli.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarClientesToolStripMenuItem})
        Me.cmnuCli.Name = "cmnuCli"
        Me.cmnuCli.Size = New System.Drawing.Size(169, 26)
        '
        'ConsultarClientesToolStripMenuItem
        '
        Me.ConsultarClientesToolStripMenuItem.Name = "ConsultarClientesToolStripMenuItem"
        Me.ConsultarClientesToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ConsultarClientesToolStripMenuItem.Text = "&Consultar clientes"
        '
        'txtEmisor2
        '
        Me.txtEmisor2.ContextMenuStrip = Me.cmxCli2
        Me.txtEmisor2.Location = New System.Drawing.Point(66, 30)
        Me.txtEmisor2.MaxLength = 5
        Me.txtEmisor2.Name = "txtEmisor2"
        Me.txtEmisor2.Size = New System.Drawing.Size(40, 20)
        Me.txtEmisor2.TabIndex = 1
        Me.txtEmisor2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtEmisor2, "Clic derecho para consultar clientes")
        '
        'cmxCli2
        '
        Me.cmxCli2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.cmxCli2.Name = "cmnuCli"
        Me.cmxCli2.Size = New System.Drawing.Size(169, 26)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.ToolStripMenuItem1.Text = "&Consultar clientes"
        '
        'lblNOmbreEmisor2
        '
        Me.lblNOmbreEmisor2.Location = New System.Drawing.Point(106, 30)
        Me.lblNOmbreEmisor2.Name = "lblNOmbreEmisor2"
        Me.lblNOmbreEmisor2.Size = New System.Drawing.Size(214, 20)
        Me.lblNOmbreEmisor2.TabIndex = 51
        Me.lblNOmbreEmisor2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblNOmbreEmisor2, "Nombre del emisor 2")
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(8, 30)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(58, 20)
        Me.Label36.TabIndex = 50
        Me.Label36.Text = "Emisor 2"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label36, "Emisor 2")
        '
        'txtImpNota
        '
        Me.txtImpNota.Location = New System.Drawing.Point(112, 509)
        Me.txtImpNota.MaxLength = 40
        Me.txtImpNota.Name = "txtImpNota"
        Me.txtImpNota.Size = New System.Drawing.Size(214, 20)
        Me.txtImpNota.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtImpNota, "Impresor de notas (\\Servidor\Impresor")
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(8, 509)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(99, 20)
        Me.Label38.TabIndex = 155
        Me.Label38.Text = "Impresor de notas"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label38, "Impresor de notas (\\Servidor\Impresor")
        '
        'txtRfc
        '
        Me.txtRfc.Location = New System.Drawing.Point(308, 590)
        Me.txtRfc.MaxLength = 15
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Size = New System.Drawing.Size(10, 20)
        Me.txtRfc.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtRfc, "Rfc para recibir pagos")
        Me.txtRfc.Visible = False
        '
        'cmbPac
        '
        Me.cmbPac.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPac.FormattingEnabled = True
        Me.cmbPac.Items.AddRange(New Object() {"Solución Factible", "Buzón Fiscal", "Edicom"})
        Me.cmbPac.Location = New System.Drawing.Point(105, 61)
        Me.cmbPac.Name = "cmbPac"
        Me.cmbPac.Size = New System.Drawing.Size(123, 21)
        Me.cmbPac.TabIndex = 70
        Me.ToolTip1.SetToolTip(Me.cmbPac, "Proveedor Autorizadado contratado para Timbrar Facturas")
        '
        'lblPac
        '
        Me.lblPac.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPac.Location = New System.Drawing.Point(8, 62)
        Me.lblPac.Name = "lblPac"
        Me.lblPac.Size = New System.Drawing.Size(96, 20)
        Me.lblPac.TabIndex = 131
        Me.lblPac.Text = "Timbrar con PAC"
        Me.lblPac.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblPac, "Proveedor Autorizadado contratado para Timbrar Facturas")
        '
        'txtUsuPac
        '
        Me.txtUsuPac.Location = New System.Drawing.Point(77, 11)
        Me.txtUsuPac.MaxLength = 100
        Me.txtUsuPac.Name = "txtUsuPac"
        Me.txtUsuPac.Size = New System.Drawing.Size(235, 20)
        Me.txtUsuPac.TabIndex = 133
        Me.ToolTip1.SetToolTip(Me.txtUsuPac, "Número de usuario Pac")
        '
        'lblPsw
        '
        Me.lblPsw.Location = New System.Drawing.Point(9, 31)
        Me.lblPsw.Name = "lblPsw"
        Me.lblPsw.Size = New System.Drawing.Size(66, 17)
        Me.lblPsw.TabIndex = 136
        Me.lblPsw.Text = "Contraseña"
        Me.lblPsw.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblPsw, "Password")
        '
        'lblUsu
        '
        Me.lblUsu.Location = New System.Drawing.Point(9, 13)
        Me.lblUsu.Name = "lblUsu"
        Me.lblUsu.Size = New System.Drawing.Size(66, 17)
        Me.lblUsu.TabIndex = 138
        Me.lblUsu.Text = "Usuario"
        Me.lblUsu.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblUsu, "Usuario")
        '
        'txtPswPac
        '
        Me.txtPswPac.Location = New System.Drawing.Point(77, 31)
        Me.txtPswPac.MaxLength = 100
        Me.txtPswPac.Name = "txtPswPac"
        Me.txtPswPac.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPswPac.Size = New System.Drawing.Size(97, 20)
        Me.txtPswPac.TabIndex = 139
        Me.ToolTip1.SetToolTip(Me.txtPswPac, "Contraseña")
        '
        'chkDemo
        '
        Me.chkDemo.ForeColor = System.Drawing.Color.Red
        Me.chkDemo.Location = New System.Drawing.Point(233, 33)
        Me.chkDemo.Name = "chkDemo"
        Me.chkDemo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDemo.Size = New System.Drawing.Size(78, 16)
        Me.chkDemo.TabIndex = 68
        Me.chkDemo.Text = "Fact Demo"
        Me.ToolTip1.SetToolTip(Me.chkDemo, "Facturación demo")
        '
        'btnDemo
        '
        Me.btnDemo.Location = New System.Drawing.Point(180, 31)
        Me.btnDemo.Name = "btnDemo"
        Me.btnDemo.Size = New System.Drawing.Size(47, 20)
        Me.btnDemo.TabIndex = 141
        Me.btnDemo.Text = "Demo"
        Me.ToolTip1.SetToolTip(Me.btnDemo, "Asignar usuario y contraseña para servidor de pruebas")
        '
        'txtCli2
        '
        Me.txtCli2.Location = New System.Drawing.Point(52, 19)
        Me.txtCli2.MaxLength = 5
        Me.txtCli2.Name = "txtCli2"
        Me.txtCli2.Size = New System.Drawing.Size(40, 20)
        Me.txtCli2.TabIndex = 2
        Me.txtCli2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtCli2, "Cliente a")
        '
        'txtCli1
        '
        Me.txtCli1.Location = New System.Drawing.Point(6, 19)
        Me.txtCli1.MaxLength = 5
        Me.txtCli1.Name = "txtCli1"
        Me.txtCli1.Size = New System.Drawing.Size(40, 20)
        Me.txtCli1.TabIndex = 1
        Me.txtCli1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtCli1, "cliente de")
        '
        'lblAvance
        '
        Me.lblAvance.Location = New System.Drawing.Point(577, 637)
        Me.lblAvance.Name = "lblAvance"
        Me.lblAvance.Size = New System.Drawing.Size(93, 21)
        Me.lblAvance.TabIndex = 199
        Me.lblAvance.Text = "99999 / 99999"
        Me.lblAvance.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblAvance, "Avance")
        Me.lblAvance.Visible = False
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(344, 287)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(76, 16)
        Me.Label43.TabIndex = 167
        Me.Label43.Text = "Kiosco"
        Me.ToolTip1.SetToolTip(Me.Label43, "Opciones de facturar en kiosco")
        '
        'cmbKiosco
        '
        Me.cmbKiosco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKiosco.FormattingEnabled = True
        Me.cmbKiosco.Items.AddRange(New Object() {"Plus", "Consumo", "Ambos"})
        Me.cmbKiosco.Location = New System.Drawing.Point(344, 303)
        Me.cmbKiosco.Name = "cmbKiosco"
        Me.cmbKiosco.Size = New System.Drawing.Size(76, 21)
        Me.cmbKiosco.TabIndex = 166
        Me.ToolTip1.SetToolTip(Me.cmbKiosco, "Opciones de facturan en kiosco")
        '
        'btnPath
        '
        Me.btnPath.Image = CType(resources.GetObject("btnPath.Image"), System.Drawing.Image)
        Me.btnPath.Location = New System.Drawing.Point(226, 60)
        Me.btnPath.Name = "btnPath"
        Me.btnPath.Size = New System.Drawing.Size(24, 24)
        Me.btnPath.TabIndex = 137
        Me.ToolTip1.SetToolTip(Me.btnPath, "Explorador")
        Me.btnPath.Visible = False
        '
        'chkNoCanCxc
        '
        Me.chkNoCanCxc.AutoSize = True
        Me.chkNoCanCxc.Location = New System.Drawing.Point(6, 13)
        Me.chkNoCanCxc.Name = "chkNoCanCxc"
        Me.chkNoCanCxc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoCanCxc.Size = New System.Drawing.Size(286, 17)
        Me.chkNoCanCxc.TabIndex = 66
        Me.chkNoCanCxc.Text = "No permitir cancelar facturas si tiene abonos aplicados."
        Me.ToolTip1.SetToolTip(Me.chkNoCanCxc, "No permitir cancelar facturas si tiene abonos aplicados.")
        '
        'chkValPag
        '
        Me.chkValPag.AutoSize = True
        Me.chkValPag.Location = New System.Drawing.Point(6, 30)
        Me.chkValPag.Name = "chkValPag"
        Me.chkValPag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkValPag.Size = New System.Drawing.Size(218, 17)
        Me.chkValPag.TabIndex = 67
        Me.chkValPag.Text = "En facturas globales validar incluir pagos"
        Me.ToolTip1.SetToolTip(Me.chkValPag, "No permitir cancelar facturas si tiene abonos aplicados.")
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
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
        Me.imlToolBar.Images.SetKeyName(7, "ATLDLG.ico")
        Me.imlToolBar.Images.SetKeyName(8, "TABLE.ICO")
        Me.imlToolBar.Images.SetKeyName(9, "pay.gif")
        Me.imlToolBar.Images.SetKeyName(10, "listview.gif")
        Me.imlToolBar.Images.SetKeyName(11, "Hamburguesa.BMP")
        Me.imlToolBar.Images.SetKeyName(12, "application2.gif")
        Me.imlToolBar.Images.SetKeyName(13, "DBGRID.ICO")
        Me.imlToolBar.Images.SetKeyName(14, "Provider.ico")
        Me.imlToolBar.Images.SetKeyName(15, "APPTL.ICO")
        Me.imlToolBar.Images.SetKeyName(16, "web.gif")
        Me.imlToolBar.Images.SetKeyName(17, "thV4E1HMNM.jpg")
        Me.imlToolBar.Images.SetKeyName(18, "Sat2.jpg")
        Me.imlToolBar.Images.SetKeyName(19, "Sat.ico")
        Me.imlToolBar.Images.SetKeyName(20, "CONVERT3.ICO")
        Me.imlToolBar.Images.SetKeyName(21, "Sat.ico")
        Me.imlToolBar.Images.SetKeyName(22, "sqlvbnet.ico")
        Me.imlToolBar.Images.SetKeyName(23, "BaseDeDatos.ico")
        Me.imlToolBar.Images.SetKeyName(24, "application2.gif")
        Me.imlToolBar.Images.SetKeyName(25, "sierra6-2.jpg")
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label22)
        Me.GroupBox8.Controls.Add(Me.txtMensaje)
        Me.GroupBox8.Location = New System.Drawing.Point(332, 423)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(320, 106)
        Me.GroupBox8.TabIndex = 9
        Me.GroupBox8.TabStop = False
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(4, 9)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(308, 16)
        Me.Label22.TabIndex = 8
        Me.Label22.Text = "MENSAJE EN FACTURA"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.txtEmisor2)
        Me.GroupBox15.Controls.Add(Me.lblNOmbreEmisor2)
        Me.GroupBox15.Controls.Add(Me.Label36)
        Me.GroupBox15.Controls.Add(Me.txtEmisor)
        Me.GroupBox15.Controls.Add(Me.lblNombreEmisor)
        Me.GroupBox15.Controls.Add(Me.Label34)
        Me.GroupBox15.Location = New System.Drawing.Point(7, 355)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(320, 56)
        Me.GroupBox15.TabIndex = 6
        Me.GroupBox15.TabStop = False
        '
        'BGWCxcDox
        '
        Me.BGWCxcDox.WorkerReportsProgress = True
        Me.BGWCxcDox.WorkerSupportsCancellation = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.btnDemo)
        Me.GroupBox14.Controls.Add(Me.chkDemo)
        Me.GroupBox14.Controls.Add(Me.txtPswPac)
        Me.GroupBox14.Controls.Add(Me.lblUsu)
        Me.GroupBox14.Controls.Add(Me.btnPath)
        Me.GroupBox14.Controls.Add(Me.lblPsw)
        Me.GroupBox14.Controls.Add(Me.txtUsuPac)
        Me.GroupBox14.Controls.Add(Me.lblPac)
        Me.GroupBox14.Controls.Add(Me.cmbPac)
        Me.GroupBox14.Location = New System.Drawing.Point(332, 9)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(320, 55)
        Me.GroupBox14.TabIndex = 11
        Me.GroupBox14.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 47)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(685, 589)
        Me.TabControl1.TabIndex = 143
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.Label43)
        Me.TabPage1.Controls.Add(Me.cmbKiosco)
        Me.TabPage1.Controls.Add(Me.GroupBox17)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox15)
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Controls.Add(Me.txtImpNota)
        Me.TabPage1.Controls.Add(Me.GroupBox11)
        Me.TabPage1.Controls.Add(Me.Label38)
        Me.TabPage1.Controls.Add(Me.GroupBox14)
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(677, 563)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Parámetros"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox17.Controls.Add(Me.Button1)
        Me.GroupBox17.Controls.Add(Me.btnAceptar)
        Me.GroupBox17.Controls.Add(Me.txtCli2)
        Me.GroupBox17.Controls.Add(Me.txtCli1)
        Me.GroupBox17.Location = New System.Drawing.Point(552, 256)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(100, 68)
        Me.GroupBox17.TabIndex = 165
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Cambiar clave"
        Me.GroupBox17.Visible = False
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Location = New System.Drawing.Point(7, 40)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(37, 40)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(54, 23)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.chkNoImpKio)
        Me.TabPage2.Controls.Add(Me.GroupBox10)
        Me.TabPage2.Controls.Add(Me.txtRfc)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(677, 563)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Opciones"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage3.Controls.Add(Me.GroupBox18)
        Me.TabPage3.Controls.Add(Me.GroupBox16)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(677, 563)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Mas Opciones"
        '
        'GroupBox18
        '
        Me.GroupBox18.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox18.Location = New System.Drawing.Point(337, 6)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(325, 551)
        Me.GroupBox18.TabIndex = 1
        Me.GroupBox18.TabStop = False
        '
        'GroupBox16
        '
        Me.GroupBox16.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox16.Controls.Add(Me.chkValPag)
        Me.GroupBox16.Controls.Add(Me.chkNoCanCxc)
        Me.GroupBox16.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(325, 551)
        Me.GroupBox16.TabIndex = 0
        Me.GroupBox16.TabStop = False
        '
        'lblNomMes
        '
        Me.lblNomMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomMes.ForeColor = System.Drawing.Color.Red
        Me.lblNomMes.Location = New System.Drawing.Point(297, 640)
        Me.lblNomMes.Name = "lblNomMes"
        Me.lblNomMes.Size = New System.Drawing.Size(93, 16)
        Me.lblNomMes.TabIndex = 200
        Me.lblNomMes.Text = "Marzo"
        Me.lblNomMes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.GuardarToolStripButton, Me.ToolStripSeparator4, Me.aLTAsUCToolStripButton, Me.EstadisticaToolStripButton, Me.ToolStripSeparator5, Me.AuditoriaFacturacionToolStripButton1, Me.AUdFacSatToolStripButton1, Me.ToolStripSeparator6, Me.ParametrosToolStripButton, Me.ToolStripSeparator1, Me.ToolStripDropDownButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(698, 44)
        Me.ToolStrip1.TabIndex = 202
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
        '
        'GuardarToolStripButton
        '
        Me.GuardarToolStripButton.Image = CType(resources.GetObject("GuardarToolStripButton.Image"), System.Drawing.Image)
        Me.GuardarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GuardarToolStripButton.Name = "GuardarToolStripButton"
        Me.GuardarToolStripButton.Size = New System.Drawing.Size(53, 41)
        Me.GuardarToolStripButton.Text = "&Guardar"
        Me.GuardarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 44)
        '
        'aLTAsUCToolStripButton
        '
        Me.aLTAsUCToolStripButton.Image = CType(resources.GetObject("aLTAsUCToolStripButton.Image"), System.Drawing.Image)
        Me.aLTAsUCToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.aLTAsUCToolStripButton.Name = "aLTAsUCToolStripButton"
        Me.aLTAsUCToolStripButton.Size = New System.Drawing.Size(54, 41)
        Me.aLTAsUCToolStripButton.Text = "&Alta Suc"
        Me.aLTAsUCToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.aLTAsUCToolStripButton.ToolTipText = "Alta de sucursales"
        '
        'EstadisticaToolStripButton
        '
        Me.EstadisticaToolStripButton.Image = CType(resources.GetObject("EstadisticaToolStripButton.Image"), System.Drawing.Image)
        Me.EstadisticaToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EstadisticaToolStripButton.Name = "EstadisticaToolStripButton"
        Me.EstadisticaToolStripButton.Size = New System.Drawing.Size(66, 41)
        Me.EstadisticaToolStripButton.Text = "&Estadística"
        Me.EstadisticaToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.EstadisticaToolStripButton.ToolTipText = "Estadística de facturación por sitio"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 44)
        '
        'AuditoriaFacturacionToolStripButton1
        '
        Me.AuditoriaFacturacionToolStripButton1.Image = CType(resources.GetObject("AuditoriaFacturacionToolStripButton1.Image"), System.Drawing.Image)
        Me.AuditoriaFacturacionToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AuditoriaFacturacionToolStripButton1.Name = "AuditoriaFacturacionToolStripButton1"
        Me.AuditoriaFacturacionToolStripButton1.Size = New System.Drawing.Size(54, 41)
        Me.AuditoriaFacturacionToolStripButton1.Text = "A&ud Fac"
        Me.AuditoriaFacturacionToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AuditoriaFacturacionToolStripButton1.ToolTipText = "Auditoría de facturación"
        '
        'AUdFacSatToolStripButton1
        '
        Me.AUdFacSatToolStripButton1.Image = CType(resources.GetObject("AUdFacSatToolStripButton1.Image"), System.Drawing.Image)
        Me.AUdFacSatToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AUdFacSatToolStripButton1.Name = "AUdFacSatToolStripButton1"
        Me.AUdFacSatToolStripButton1.Size = New System.Drawing.Size(70, 41)
        Me.AUdFacSatToolStripButton1.Text = "&Aud FacSat"
        Me.AUdFacSatToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AUdFacSatToolStripButton1.ToolTipText = "Auditoria de facturas SAT"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 44)
        '
        'ParametrosToolStripButton
        '
        Me.ParametrosToolStripButton.Image = CType(resources.GetObject("ParametrosToolStripButton.Image"), System.Drawing.Image)
        Me.ParametrosToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ParametrosToolStripButton.Name = "ParametrosToolStripButton"
        Me.ParametrosToolStripButton.Size = New System.Drawing.Size(71, 41)
        Me.ParametrosToolStripButton.Text = "&Parámetros"
        Me.ParametrosToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ParametrosToolStripButton.ToolTipText = "Parametros para Interfase REP - CxC"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MétodoDePagoToolStripMenuItem, Me.AltaDePlusClaveDeProductosSATToolStripMenuItem, Me.AltaDeSkusClaveDeProductosSATToolStripMenuItem, Me.AltaDeeventosToolStripMenuItem, Me.AltaDeRFCEnbancosSATToolStripMenuItem, Me.ConfigurarPólizaContableToolStripMenuItem, Me.TablaParaAplicaciónContableToolStripMenuItem, Me.SóloPersonalAutorizadoDeSierraToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(35, 41)
        Me.ToolStripDropDownButton1.Text = "ToolStripDropDownButton1"
        '
        'MétodoDePagoToolStripMenuItem
        '
        Me.MétodoDePagoToolStripMenuItem.Image = CType(resources.GetObject("MétodoDePagoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MétodoDePagoToolStripMenuItem.Name = "MétodoDePagoToolStripMenuItem"
        Me.MétodoDePagoToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.MétodoDePagoToolStripMenuItem.Text = "Alta tabla de plus - &Método de pago"
        '
        'AltaDePlusClaveDeProductosSATToolStripMenuItem
        '
        Me.AltaDePlusClaveDeProductosSATToolStripMenuItem.Image = CType(resources.GetObject("AltaDePlusClaveDeProductosSATToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltaDePlusClaveDeProductosSATToolStripMenuItem.Name = "AltaDePlusClaveDeProductosSATToolStripMenuItem"
        Me.AltaDePlusClaveDeProductosSATToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.AltaDePlusClaveDeProductosSATToolStripMenuItem.Text = "Alta de &Plus - Clave de productos SAT"
        '
        'AltaDeSkusClaveDeProductosSATToolStripMenuItem
        '
        Me.AltaDeSkusClaveDeProductosSATToolStripMenuItem.Image = CType(resources.GetObject("AltaDeSkusClaveDeProductosSATToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltaDeSkusClaveDeProductosSATToolStripMenuItem.Name = "AltaDeSkusClaveDeProductosSATToolStripMenuItem"
        Me.AltaDeSkusClaveDeProductosSATToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.AltaDeSkusClaveDeProductosSATToolStripMenuItem.Text = "Alta de &Skus - Clave de productos SAT"
        '
        'AltaDeeventosToolStripMenuItem
        '
        Me.AltaDeeventosToolStripMenuItem.Image = CType(resources.GetObject("AltaDeeventosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltaDeeventosToolStripMenuItem.Name = "AltaDeeventosToolStripMenuItem"
        Me.AltaDeeventosToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.AltaDeeventosToolStripMenuItem.Text = "Alta de &eventos"
        '
        'AltaDeRFCEnbancosSATToolStripMenuItem
        '
        Me.AltaDeRFCEnbancosSATToolStripMenuItem.Image = CType(resources.GetObject("AltaDeRFCEnbancosSATToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltaDeRFCEnbancosSATToolStripMenuItem.Name = "AltaDeRFCEnbancosSATToolStripMenuItem"
        Me.AltaDeRFCEnbancosSATToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.AltaDeRFCEnbancosSATToolStripMenuItem.Text = "Alta de RFC en &bancos SAT"
        '
        'ConfigurarPólizaContableToolStripMenuItem
        '
        Me.ConfigurarPólizaContableToolStripMenuItem.Image = CType(resources.GetObject("ConfigurarPólizaContableToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ConfigurarPólizaContableToolStripMenuItem.Name = "ConfigurarPólizaContableToolStripMenuItem"
        Me.ConfigurarPólizaContableToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.ConfigurarPólizaContableToolStripMenuItem.Text = "&Configurar póliza contable"
        '
        'TablaParaAplicaciónContableToolStripMenuItem
        '
        Me.TablaParaAplicaciónContableToolStripMenuItem.Image = CType(resources.GetObject("TablaParaAplicaciónContableToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TablaParaAplicaciónContableToolStripMenuItem.Name = "TablaParaAplicaciónContableToolStripMenuItem"
        Me.TablaParaAplicaciónContableToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.TablaParaAplicaciónContableToolStripMenuItem.Text = "&Tabla para aplicación contable"
        '
        'SóloPersonalAutorizadoDeSierraToolStripMenuItem
        '
        Me.SóloPersonalAutorizadoDeSierraToolStripMenuItem.Image = CType(resources.GetObject("SóloPersonalAutorizadoDeSierraToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SóloPersonalAutorizadoDeSierraToolStripMenuItem.Name = "SóloPersonalAutorizadoDeSierraToolStripMenuItem"
        Me.SóloPersonalAutorizadoDeSierraToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.SóloPersonalAutorizadoDeSierraToolStripMenuItem.Text = "&Sólo personal autorizado de Contoso"
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(16, 637)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 201
        Me.PicLogo.TabStop = False
        '
        'frmRfc_MantParametros
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(698, 671)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.PBar1)
        Me.Controls.Add(Me.lblNomMes)
        Me.Controls.Add(Me.lblAvance)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_MantParametros"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Alta de parámetros"
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.nudRegistros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.cmnsTabIva.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.nudDias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.cmsConBanSat.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuCli.ResumeLayout(False)
        Me.cmxCli2.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
