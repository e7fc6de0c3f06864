Partial Public Class FrmRfc_AltaClientes
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRfc_AltaClientes))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ctxtCurp = New ControlTextBoxString.clase_TextBoxString()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ctxtFolio = New ControlTextBoxString.clase_TextBoxString()
        Me.ctxtClaveIva = New ControlTextBoxString.clase_TextBoxString()
        Me.cmnuIva = New System.Windows.Forms.ContextMenu()
        Me.mncIva = New System.Windows.Forms.MenuItem()
        Me.mncIvas = New System.Windows.Forms.MenuItem()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblIva = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmbTipo = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtCC = New ControlTextBoxString.clase_TextBoxString()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.ctxtTelefono = New ControlTextBoxString.clase_TextBoxString()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ctxtFax = New ControlTextBoxString.clase_TextBoxString()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ctxtEmail = New ControlTextBoxString.clase_TextBoxString()
        Me.txtNum = New ControlTextBoxString.clase_TextBoxString()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ctxtCp = New ControlTextBoxString.clase_TextBoxString()
        Me.ctxtClaveCiudad = New ControlTextBoxString.clase_TextBoxString()
        Me.cmnuCiu = New System.Windows.Forms.ContextMenu()
        Me.mncCiu = New System.Windows.Forms.MenuItem()
        Me.mncAltaCiudades = New System.Windows.Forms.MenuItem()
        Me.ctxtColonia = New ControlTextBoxString.clase_TextBoxString()
        Me.ctxtDomicilio = New ControlTextBoxString.clase_TextBoxString()
        Me.ctxtNombre = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.lblCiudad = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtMun = New ControlTextBoxString.clase_TextBoxString()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRfc = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.cmsRfc = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsRfcNac = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRfcExt = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.chkRfc = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAddenda = New System.Windows.Forms.TextBox()
        Me.txtCta = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCveSat = New System.Windows.Forms.TextBox()
        Me.cmsConBanSat = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsBancosSat = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblCveSat = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTaxId = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.txtPaiSat = New System.Windows.Forms.TextBox()
        Me.cmnuConPaiSat = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarPaisesSatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblPaisSat = New System.Windows.Forms.Label()
        Me.txtCli = New System.Windows.Forms.TextBox()
        Me.cmsCli = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConCli = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAsiNumCli = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cmbRegFis = New System.Windows.Forms.ComboBox()
        Me.chkNomTim = New System.Windows.Forms.CheckBox()
        Me.chkCre = New System.Windows.Forms.CheckBox()
        Me.chkFacSem = New System.Windows.Forms.CheckBox()
        Me.TxbDiasF = New System.Windows.Forms.TextBox()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CmbDayOfWeek = New System.Windows.Forms.ComboBox()
        Me.LblDayofWeek = New System.Windows.Forms.Label()
        Me.LblDiasF = New System.Windows.Forms.Label()
        Me.lblFrecuencia = New System.Windows.Forms.Label()
        Me.cmbFrecuencia = New System.Windows.Forms.ComboBox()
        Me.lblFreqText = New System.Windows.Forms.Label()
        Me.BtnResetFac = New System.Windows.Forms.Button()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.BorrarToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConsultarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PortalToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.AyudaToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.cmsRfc.SuspendLayout()
        Me.cmsConBanSat.SuspendLayout()
        Me.cmnuConPaiSat.SuspendLayout()
        Me.cmsCli.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.ctxtCurp)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.ctxtFolio)
        Me.GroupBox3.Controls.Add(Me.ctxtClaveIva)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.lblIva)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.cmbTipo)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 298)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(458, 66)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(6, 15)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(69, 20)
        Me.Label18.TabIndex = 37
        Me.Label18.Text = "Curp"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctxtCurp
        '
        Me.ctxtCurp.Location = New System.Drawing.Point(75, 15)
        Me.ctxtCurp.MaxLength = 20
        Me.ctxtCurp.Name = "ctxtCurp"
        Me.ctxtCurp.Size = New System.Drawing.Size(128, 20)
        Me.ctxtCurp.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label19.Location = New System.Drawing.Point(263, 15)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(32, 20)
        Me.Label19.TabIndex = 36
        Me.Label19.Text = "Folio"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctxtFolio
        '
        Me.ctxtFolio.Location = New System.Drawing.Point(295, 15)
        Me.ctxtFolio.MaxLength = 10
        Me.ctxtFolio.Name = "ctxtFolio"
        Me.ctxtFolio.Size = New System.Drawing.Size(80, 20)
        Me.ctxtFolio.TabIndex = 1
        '
        'ctxtClaveIva
        '
        Me.ctxtClaveIva.ContextMenu = Me.cmnuIva
        Me.ctxtClaveIva.Location = New System.Drawing.Point(75, 35)
        Me.ctxtClaveIva.MaxLength = 2
        Me.ctxtClaveIva.Name = "ctxtClaveIva"
        Me.ctxtClaveIva.Size = New System.Drawing.Size(24, 20)
        Me.ctxtClaveIva.TabIndex = 2
        '
        'cmnuIva
        '
        Me.cmnuIva.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mncIva, Me.mncIvas})
        '
        'mncIva
        '
        Me.mncIva.Index = 0
        Me.mncIva.Text = "Consultar ivas"
        '
        'mncIvas
        '
        Me.mncIvas.Index = 1
        Me.mncIvas.Text = "Alta de ivas"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(6, 35)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(69, 20)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = "Iva"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIva
        '
        Me.lblIva.Location = New System.Drawing.Point(100, 35)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(40, 20)
        Me.lblIva.TabIndex = 54
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Porcentaje de iva")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(140, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 20)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "%"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(263, 35)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(32, 21)
        Me.Label17.TabIndex = 38
        Me.Label17.Text = "Tipo"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTipo
        '
        Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.Items.AddRange(New Object() {"Persona moral", "Persona física"})
        Me.cmbTipo.Location = New System.Drawing.Point(295, 35)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(104, 21)
        Me.cmbTipo.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.cmbTipo, "Tipo de cliente")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.txtCC)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.ctxtTelefono)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ctxtFax)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ctxtEmail)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 210)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(458, 87)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(6, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(69, 20)
        Me.Label22.TabIndex = 33
        Me.Label22.Text = "Teléfono"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCC
        '
        Me.txtCC.Location = New System.Drawing.Point(75, 56)
        Me.txtCC.MaxLength = 80
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(377, 20)
        Me.txtCC.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtCC, "Con copia para")
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(6, 56)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(69, 20)
        Me.Label30.TabIndex = 68
        Me.Label30.Text = "CC"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label30, "Con copia para")
        '
        'ctxtTelefono
        '
        Me.ctxtTelefono.Location = New System.Drawing.Point(75, 16)
        Me.ctxtTelefono.MaxLength = 24
        Me.ctxtTelefono.Name = "ctxtTelefono"
        Me.ctxtTelefono.Size = New System.Drawing.Size(144, 20)
        Me.ctxtTelefono.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(263, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 20)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "Fax"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctxtFax
        '
        Me.ctxtFax.Location = New System.Drawing.Point(295, 16)
        Me.ctxtFax.MaxLength = 24
        Me.ctxtFax.Name = "ctxtFax"
        Me.ctxtFax.Size = New System.Drawing.Size(158, 20)
        Me.ctxtFax.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 20)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "E-mail"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctxtEmail
        '
        Me.ctxtEmail.Location = New System.Drawing.Point(75, 36)
        Me.ctxtEmail.MaxLength = 80
        Me.ctxtEmail.Name = "ctxtEmail"
        Me.ctxtEmail.Size = New System.Drawing.Size(377, 20)
        Me.ctxtEmail.TabIndex = 2
        '
        'txtNum
        '
        Me.txtNum.Location = New System.Drawing.Point(412, 55)
        Me.txtNum.MaxLength = 10
        Me.txtNum.Name = "txtNum"
        Me.txtNum.Size = New System.Drawing.Size(40, 20)
        Me.txtNum.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtNum, "Número")
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(380, 55)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(32, 20)
        Me.Label28.TabIndex = 66
        Me.Label28.Text = "Num"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label28, "Número")
        '
        'ctxtCp
        '
        Me.ctxtCp.Location = New System.Drawing.Point(412, 95)
        Me.ctxtCp.MaxLength = 5
        Me.ctxtCp.Name = "ctxtCp"
        Me.ctxtCp.Size = New System.Drawing.Size(40, 20)
        Me.ctxtCp.TabIndex = 7
        Me.ctxtCp.Text = "21280"
        '
        'ctxtClaveCiudad
        '
        Me.ctxtClaveCiudad.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ctxtClaveCiudad.ContextMenu = Me.cmnuCiu
        Me.ctxtClaveCiudad.Location = New System.Drawing.Point(75, 95)
        Me.ctxtClaveCiudad.MaxLength = 3
        Me.ctxtClaveCiudad.Name = "ctxtClaveCiudad"
        Me.ctxtClaveCiudad.Size = New System.Drawing.Size(32, 20)
        Me.ctxtClaveCiudad.TabIndex = 6
        '
        'cmnuCiu
        '
        Me.cmnuCiu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mncCiu, Me.mncAltaCiudades})
        '
        'mncCiu
        '
        Me.mncCiu.Index = 0
        Me.mncCiu.Text = "Consultar ciudades"
        '
        'mncAltaCiudades
        '
        Me.mncAltaCiudades.Index = 1
        Me.mncAltaCiudades.Text = "Alta de ciudades"
        '
        'ctxtColonia
        '
        Me.ctxtColonia.Location = New System.Drawing.Point(75, 75)
        Me.ctxtColonia.MaxLength = 80
        Me.ctxtColonia.Name = "ctxtColonia"
        Me.ctxtColonia.Size = New System.Drawing.Size(377, 20)
        Me.ctxtColonia.TabIndex = 5
        '
        'ctxtDomicilio
        '
        Me.ctxtDomicilio.Location = New System.Drawing.Point(75, 55)
        Me.ctxtDomicilio.MaxLength = 80
        Me.ctxtDomicilio.Name = "ctxtDomicilio"
        Me.ctxtDomicilio.Size = New System.Drawing.Size(304, 20)
        Me.ctxtDomicilio.TabIndex = 3
        '
        'ctxtNombre
        '
        Me.ctxtNombre.Location = New System.Drawing.Point(75, 35)
        Me.ctxtNombre.MaxLength = 250
        Me.ctxtNombre.Name = "ctxtNombre"
        Me.ctxtNombre.Size = New System.Drawing.Size(377, 20)
        Me.ctxtNombre.TabIndex = 2
        '
        'lblCiudad
        '
        Me.lblCiudad.Location = New System.Drawing.Point(108, 95)
        Me.lblCiudad.Name = "lblCiudad"
        Me.lblCiudad.Size = New System.Drawing.Size(272, 20)
        Me.lblCiudad.TabIndex = 47
        Me.lblCiudad.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCiudad, "Nombre de la ciudad")
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(380, 95)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(32, 20)
        Me.Label20.TabIndex = 35
        Me.Label20.Text = "Cp"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(6, 95)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(69, 20)
        Me.Label21.TabIndex = 34
        Me.Label21.Text = "Ciudad"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(6, 75)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(69, 20)
        Me.Label23.TabIndex = 32
        Me.Label23.Text = "Colonia"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(6, 55)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(69, 20)
        Me.Label24.TabIndex = 31
        Me.Label24.Text = "Domicilio"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(6, 35)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(69, 20)
        Me.Label25.TabIndex = 30
        Me.Label25.Text = "Nombre"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMun
        '
        Me.txtMun.Location = New System.Drawing.Point(75, 115)
        Me.txtMun.MaxLength = 80
        Me.txtMun.Name = "txtMun"
        Me.txtMun.Size = New System.Drawing.Size(377, 20)
        Me.txtMun.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtMun, "Municipio o Delegación")
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(6, 115)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(69, 20)
        Me.Label29.TabIndex = 68
        Me.Label29.Text = "Municipio"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label29, "Municipio o Delegación")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 20)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "Cliente"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label5, "Clic derecho para consultar clientes")
        '
        'txtRfc
        '
        Me.txtRfc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRfc.ContextMenuStrip = Me.cmsRfc
        Me.txtRfc.Location = New System.Drawing.Point(327, 15)
        Me.txtRfc.MaxLength = 15
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Size = New System.Drawing.Size(126, 20)
        Me.txtRfc.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtRfc, "Registro federal de causantes.  XAXX010101000 público en general.")
        '
        'cmsRfc
        '
        Me.cmsRfc.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsRfcNac, Me.cmsRfcExt})
        Me.cmsRfc.Name = "ContextMenuStrip1"
        Me.cmsRfc.Size = New System.Drawing.Size(291, 48)
        '
        'cmsRfcNac
        '
        Me.cmsRfcNac.Name = "cmsRfcNac"
        Me.cmsRfcNac.Size = New System.Drawing.Size(290, 22)
        Me.cmsRfcNac.Text = "Insertar Rfc Público en General &Nacional"
        '
        'cmsRfcExt
        '
        Me.cmsRfcExt.Name = "cmsRfcExt"
        Me.cmsRfcExt.Size = New System.Drawing.Size(290, 22)
        Me.cmsRfcExt.Text = "Insertar Rfc Público en General &Extranjero"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(295, 15)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(32, 20)
        Me.Label26.TabIndex = 72
        Me.Label26.Text = "Rfc"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label26, "Registro federal de causantes")
        '
        'chkRfc
        '
        Me.chkRfc.AutoSize = True
        Me.chkRfc.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.chkRfc.Location = New System.Drawing.Point(274, 18)
        Me.chkRfc.Name = "chkRfc"
        Me.chkRfc.Size = New System.Drawing.Size(15, 14)
        Me.chkRfc.TabIndex = 147
        Me.ToolTip1.SetToolTip(Me.chkRfc, "No validar Rfc para este cliente")
        Me.chkRfc.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(143, 474)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 20)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Addenda"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label2, "Número de addenda.  Deje en blanco si no requiere addenda")
        Me.Label2.Visible = False
        '
        'txtAddenda
        '
        Me.txtAddenda.Location = New System.Drawing.Point(214, 474)
        Me.txtAddenda.MaxLength = 3
        Me.txtAddenda.Name = "txtAddenda"
        Me.txtAddenda.Size = New System.Drawing.Size(24, 20)
        Me.txtAddenda.TabIndex = 0
        Me.txtAddenda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtAddenda, "Número de addenda.  Dejar en blanco si no requiere Addenda.")
        Me.txtAddenda.Visible = False
        '
        'txtCta
        '
        Me.txtCta.Location = New System.Drawing.Point(75, 36)
        Me.txtCta.MaxLength = 20
        Me.txtCta.Name = "txtCta"
        Me.txtCta.Size = New System.Drawing.Size(219, 20)
        Me.txtCta.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCta, "Cuenta bancaria donde normalmente se reciben los pagos")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 20)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Cuenta"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label7, "Cuenta bancaria donde normalmente se reciben los pagos")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 20)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "Banco Sat"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label6, "Banco Sat.  Banco en que normalmente se reciben los pagos.")
        '
        'txtCveSat
        '
        Me.txtCveSat.ContextMenuStrip = Me.cmsConBanSat
        Me.txtCveSat.Location = New System.Drawing.Point(75, 16)
        Me.txtCveSat.MaxLength = 3
        Me.txtCveSat.Name = "txtCveSat"
        Me.txtCveSat.Size = New System.Drawing.Size(26, 20)
        Me.txtCveSat.TabIndex = 33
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
        'lblCveSat
        '
        Me.lblCveSat.Location = New System.Drawing.Point(102, 16)
        Me.lblCveSat.Name = "lblCveSat"
        Me.lblCveSat.Size = New System.Drawing.Size(193, 20)
        Me.lblCveSat.TabIndex = 88
        Me.lblCveSat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCveSat, "Nombre del banco SAT.")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(295, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(157, 20)
        Me.Label8.TabIndex = 89
        Me.Label8.Text = "ID  -  NumRegIdTrib"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label8, "ID  -  NumRegIdTrib")
        '
        'txtTaxId
        '
        Me.txtTaxId.Location = New System.Drawing.Point(295, 36)
        Me.txtTaxId.MaxLength = 40
        Me.txtTaxId.Name = "txtTaxId"
        Me.txtTaxId.Size = New System.Drawing.Size(157, 20)
        Me.txtTaxId.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtTaxId, "ID  -  NumRegIdTrib .  Sólo para extranjeros.")
        '
        'txtPaiSat
        '
        Me.txtPaiSat.ContextMenuStrip = Me.cmnuConPaiSat
        Me.txtPaiSat.Location = New System.Drawing.Point(75, 15)
        Me.txtPaiSat.MaxLength = 3
        Me.txtPaiSat.Name = "txtPaiSat"
        Me.txtPaiSat.Size = New System.Drawing.Size(30, 20)
        Me.txtPaiSat.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtPaiSat, "Clave de país Sat.  Clic derecho para consultar")
        '
        'cmnuConPaiSat
        '
        Me.cmnuConPaiSat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarPaisesSatToolStripMenuItem})
        Me.cmnuConPaiSat.Name = "cmnuConPaiSat"
        Me.cmnuConPaiSat.Size = New System.Drawing.Size(180, 26)
        '
        'ConsultarPaisesSatToolStripMenuItem
        '
        Me.ConsultarPaisesSatToolStripMenuItem.Name = "ConsultarPaisesSatToolStripMenuItem"
        Me.ConsultarPaisesSatToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ConsultarPaisesSatToolStripMenuItem.Text = "&Consultar paises Sat"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 20)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "Pais Sat"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label9, "Clave de país Sat")
        '
        'lblPaisSat
        '
        Me.lblPaisSat.Location = New System.Drawing.Point(104, 15)
        Me.lblPaisSat.Name = "lblPaisSat"
        Me.lblPaisSat.Size = New System.Drawing.Size(349, 20)
        Me.lblPaisSat.TabIndex = 89
        Me.lblPaisSat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblPaisSat, "Nombre de pais Sat")
        '
        'txtCli
        '
        Me.txtCli.ContextMenuStrip = Me.cmsCli
        Me.txtCli.Location = New System.Drawing.Point(75, 15)
        Me.txtCli.MaxLength = 5
        Me.txtCli.Name = "txtCli"
        Me.txtCli.Size = New System.Drawing.Size(40, 20)
        Me.txtCli.TabIndex = 0
        Me.txtCli.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtCli, "Clic derecho para consultar clientes")
        '
        'cmsCli
        '
        Me.cmsCli.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConCli, Me.mnuAsiNumCli})
        Me.cmsCli.Name = "cmsCli"
        Me.cmsCli.Size = New System.Drawing.Size(214, 48)
        '
        'mnuConCli
        '
        Me.mnuConCli.Name = "mnuConCli"
        Me.mnuConCli.Size = New System.Drawing.Size(213, 22)
        Me.mnuConCli.Text = "&Consultar clientes"
        '
        'mnuAsiNumCli
        '
        Me.mnuAsiNumCli.Name = "mnuAsiNumCli"
        Me.mnuAsiNumCli.Size = New System.Drawing.Size(213, 22)
        Me.mnuAsiNumCli.Text = "&Asignar número de cliente"
        '
        'Label38
        '
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(6, 135)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(69, 20)
        Me.Label38.TabIndex = 150
        Me.Label38.Text = "Rég Fiscal"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label38, "Régimen Fiscal")
        '
        'cmbRegFis
        '
        Me.cmbRegFis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRegFis.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRegFis.FormattingEnabled = True
        Me.cmbRegFis.Location = New System.Drawing.Point(75, 137)
        Me.cmbRegFis.Name = "cmbRegFis"
        Me.cmbRegFis.Size = New System.Drawing.Size(377, 20)
        Me.cmbRegFis.TabIndex = 151
        Me.ToolTip1.SetToolTip(Me.cmbRegFis, "Régimen Fiscal")
        '
        'chkNomTim
        '
        Me.chkNomTim.AutoSize = True
        Me.chkNomTim.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.chkNomTim.Location = New System.Drawing.Point(121, 18)
        Me.chkNomTim.Name = "chkNomTim"
        Me.chkNomTim.Size = New System.Drawing.Size(15, 14)
        Me.chkNomTim.TabIndex = 152
        Me.ToolTip1.SetToolTip(Me.chkNomTim, "No modificar nombre al timbrar")
        Me.chkNomTim.UseVisualStyleBackColor = True
        '
        'chkCre
        '
        Me.chkCre.AutoSize = True
        Me.chkCre.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.chkCre.Location = New System.Drawing.Point(28, 476)
        Me.chkCre.Name = "chkCre"
        Me.chkCre.Size = New System.Drawing.Size(109, 17)
        Me.chkCre.TabIndex = 153
        Me.chkCre.Text = "Cliente de Crédito"
        Me.ToolTip1.SetToolTip(Me.chkCre, "Cliente a crédito")
        Me.chkCre.UseVisualStyleBackColor = True
        Me.chkCre.Visible = False
        '
        'chkFacSem
        '
        Me.chkFacSem.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.chkFacSem.Location = New System.Drawing.Point(28, 499)
        Me.chkFacSem.Name = "chkFacSem"
        Me.chkFacSem.Size = New System.Drawing.Size(111, 50)
        Me.chkFacSem.TabIndex = 155
        Me.chkFacSem.Text = "Facturar Créditos por rangos"
        Me.ToolTip1.SetToolTip(Me.chkFacSem, "Factura semanal crédito")
        Me.chkFacSem.UseVisualStyleBackColor = True
        '
        'TxbDiasF
        '
        Me.TxbDiasF.ContextMenuStrip = Nothing
        Me.TxbDiasF.Location = New System.Drawing.Point(232, 524)
        Me.TxbDiasF.MaxLength = 3
        Me.TxbDiasF.Name = "TxbDiasF"
        Me.TxbDiasF.Size = New System.Drawing.Size(30, 20)
        Me.TxbDiasF.TabIndex = 90
        Me.TxbDiasF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.imlToolBar.Images.SetKeyName(10, "Sat.ico")
        Me.imlToolBar.Images.SetKeyName(11, "pdf_review.gif")
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkNomTim)
        Me.GroupBox4.Controls.Add(Me.cmbRegFis)
        Me.GroupBox4.Controls.Add(Me.Label38)
        Me.GroupBox4.Controls.Add(Me.chkRfc)
        Me.GroupBox4.Controls.Add(Me.txtRfc)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.txtCli)
        Me.GroupBox4.Controls.Add(Me.txtMun)
        Me.GroupBox4.Controls.Add(Me.Label29)
        Me.GroupBox4.Controls.Add(Me.ctxtCp)
        Me.GroupBox4.Controls.Add(Me.txtNum)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.lblCiudad)
        Me.GroupBox4.Controls.Add(Me.ctxtClaveCiudad)
        Me.GroupBox4.Controls.Add(Me.ctxtColonia)
        Me.GroupBox4.Controls.Add(Me.Label28)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.Label25)
        Me.GroupBox4.Controls.Add(Me.ctxtNombre)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Controls.Add(Me.ctxtDomicilio)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 47)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(458, 164)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblPaisSat)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtPaiSat)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 427)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(458, 42)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtTaxId)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.lblCveSat)
        Me.GroupBox5.Controls.Add(Me.txtCveSat)
        Me.GroupBox5.Controls.Add(Me.txtCta)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 365)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(458, 62)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        '
        'CmbDayOfWeek
        '
        Me.CmbDayOfWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDayOfWeek.FormattingEnabled = True
        Me.CmbDayOfWeek.Items.AddRange(New Object() {"Domingo", "Lunes", "Martes", "Miercoles", "Jueves", "Viernes", "Sabado"})
        Me.CmbDayOfWeek.Location = New System.Drawing.Point(232, 524)
        Me.CmbDayOfWeek.Name = "CmbDayOfWeek"
        Me.CmbDayOfWeek.Size = New System.Drawing.Size(71, 21)
        Me.CmbDayOfWeek.TabIndex = 156
        '
        'LblDayofWeek
        '
        Me.LblDayofWeek.Location = New System.Drawing.Point(232, 501)
        Me.LblDayofWeek.Name = "LblDayofWeek"
        Me.LblDayofWeek.Size = New System.Drawing.Size(71, 20)
        Me.LblDayofWeek.TabIndex = 157
        Me.LblDayofWeek.Text = "Dia Semana"
        Me.LblDayofWeek.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblDiasF
        '
        Me.LblDiasF.Location = New System.Drawing.Point(232, 504)
        Me.LblDiasF.Name = "LblDiasF"
        Me.LblDiasF.Size = New System.Drawing.Size(30, 20)
        Me.LblDiasF.TabIndex = 69
        Me.LblDiasF.Text = "Dias"
        Me.LblDiasF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFrecuencia
        '
        Me.lblFrecuencia.Location = New System.Drawing.Point(146, 504)
        Me.lblFrecuencia.Name = "lblFrecuencia"
        Me.lblFrecuencia.Size = New System.Drawing.Size(85, 20)
        Me.lblFrecuencia.TabIndex = 159
        Me.lblFrecuencia.Text = "Frecuencia"
        '
        'cmbFrecuencia
        '
        Me.cmbFrecuencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFrecuencia.FormattingEnabled = True
        Me.cmbFrecuencia.Items.AddRange(New Object() {"Semanal", "Quincenal", "Mensual", "Rango Dias"})
        Me.cmbFrecuencia.Location = New System.Drawing.Point(146, 524)
        Me.cmbFrecuencia.Name = "cmbFrecuencia"
        Me.cmbFrecuencia.Size = New System.Drawing.Size(85, 21)
        Me.cmbFrecuencia.TabIndex = 158
        '
        'lblFreqText
        '
        Me.lblFreqText.Location = New System.Drawing.Point(299, 537)
        Me.lblFreqText.Name = "lblFreqText"
        Me.lblFreqText.Size = New System.Drawing.Size(161, 42)
        Me.lblFreqText.TabIndex = 160
        Me.lblFreqText.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'BtnResetFac
        '
        Me.BtnResetFac.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnResetFac.Location = New System.Drawing.Point(268, 525)
        Me.BtnResetFac.Name = "BtnResetFac"
        Me.BtnResetFac.Size = New System.Drawing.Size(26, 18)
        Me.BtnResetFac.TabIndex = 161
        Me.BtnResetFac.Text = "Ini"
        Me.BtnResetFac.UseVisualStyleBackColor = True
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(21, 571)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 190
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.NuevoToolStripButton, Me.GuardarToolStripButton, Me.BorrarToolStripButton1, Me.ToolStripSeparator5, Me.ConsultarToolStripButton, Me.ToolStripSeparator4, Me.PortalToolStripButton, Me.AyudaToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(473, 44)
        Me.ToolStrip1.TabIndex = 207
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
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
        'GuardarToolStripButton
        '
        Me.GuardarToolStripButton.Image = CType(resources.GetObject("GuardarToolStripButton.Image"), System.Drawing.Image)
        Me.GuardarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GuardarToolStripButton.Name = "GuardarToolStripButton"
        Me.GuardarToolStripButton.Size = New System.Drawing.Size(53, 41)
        Me.GuardarToolStripButton.Text = "&Guardar"
        Me.GuardarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BorrarToolStripButton1
        '
        Me.BorrarToolStripButton1.Image = CType(resources.GetObject("BorrarToolStripButton1.Image"), System.Drawing.Image)
        Me.BorrarToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BorrarToolStripButton1.Name = "BorrarToolStripButton1"
        Me.BorrarToolStripButton1.Size = New System.Drawing.Size(43, 41)
        Me.BorrarToolStripButton1.Text = "&Borrar"
        Me.BorrarToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BorrarToolStripButton1.ToolTipText = "Eliminar insumos con cantidad cero"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 44)
        '
        'ConsultarToolStripButton
        '
        Me.ConsultarToolStripButton.Image = CType(resources.GetObject("ConsultarToolStripButton.Image"), System.Drawing.Image)
        Me.ConsultarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConsultarToolStripButton.Name = "ConsultarToolStripButton"
        Me.ConsultarToolStripButton.Size = New System.Drawing.Size(53, 41)
        Me.ConsultarToolStripButton.Text = "&Clientes"
        Me.ConsultarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ConsultarToolStripButton.ToolTipText = "Consultar clientes"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 44)
        '
        'PortalToolStripButton
        '
        Me.PortalToolStripButton.Image = CType(resources.GetObject("PortalToolStripButton.Image"), System.Drawing.Image)
        Me.PortalToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PortalToolStripButton.Name = "PortalToolStripButton"
        Me.PortalToolStripButton.Size = New System.Drawing.Size(42, 41)
        Me.PortalToolStripButton.Text = "&Portal"
        Me.PortalToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PortalToolStripButton.ToolTipText = "Portal del SAT"
        '
        'AyudaToolStripButton1
        '
        Me.AyudaToolStripButton1.Image = CType(resources.GetObject("AyudaToolStripButton1.Image"), System.Drawing.Image)
        Me.AyudaToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AyudaToolStripButton1.Name = "AyudaToolStripButton1"
        Me.AyudaToolStripButton1.Size = New System.Drawing.Size(45, 41)
        Me.AyudaToolStripButton1.Text = "&Ayuda"
        Me.AyudaToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AyudaToolStripButton1.ToolTipText = "Ayuda.  Como verificar Rfc en SAT"
        '
        'FrmRfc_AltaClientes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(473, 605)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblFrecuencia)
        Me.Controls.Add(Me.cmbFrecuencia)
        Me.Controls.Add(Me.lblFreqText)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.chkCre)
        Me.Controls.Add(Me.txtAddenda)
        Me.Controls.Add(Me.BtnResetFac)
        Me.Controls.Add(Me.LblDayofWeek)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.chkFacSem)
        Me.Controls.Add(Me.LblDiasF)
        Me.Controls.Add(Me.CmbDayOfWeek)
        Me.Controls.Add(Me.TxbDiasF)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRfc_AltaClientes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Alta de clientes"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.cmsRfc.ResumeLayout(False)
        Me.cmsConBanSat.ResumeLayout(False)
        Me.cmnuConPaiSat.ResumeLayout(False)
        Me.cmsCli.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region


End Class
