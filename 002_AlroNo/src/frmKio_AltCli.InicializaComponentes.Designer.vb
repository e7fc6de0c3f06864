Partial Public Class frmKio_AltCli
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKio_AltCli))
        Me.cmnuIva = New System.Windows.Forms.ContextMenu()
        Me.mncIva = New System.Windows.Forms.MenuItem()
        Me.mncIvas = New System.Windows.Forms.MenuItem()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmbTipo = New System.Windows.Forms.ComboBox()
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
        Me.lblCiudad = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtMun = New ControlTextBoxString.clase_TextBoxString()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtCli = New System.Windows.Forms.TextBox()
        Me.cmsCli = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConCli = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAsiNumCli = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.chkRfc = New System.Windows.Forms.CheckBox()
        Me.txtCC = New ControlTextBoxString.clase_TextBoxString()
        Me.txtAddenda = New System.Windows.Forms.TextBox()
        Me.lblIva = New System.Windows.Forms.Label()
        Me.txtCveCiu = New ControlTextBoxString.clase_TextBoxString()
        Me.txtNomCiu = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.txtNomEdo = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.lblReg = New System.Windows.Forms.Label()
        Me.btnGrabarCli = New System.Windows.Forms.Button()
        Me.btnCanc = New System.Windows.Forms.Button()
        Me.btnGrabarCiu = New System.Windows.Forms.Button()
        Me.txtNomPai = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.btnCiu = New System.Windows.Forms.Button()
        Me.btnSiguiente = New System.Windows.Forms.Button()
        Me.txtRfc = New System.Windows.Forms.TextBox()
        Me.cmsRfc = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsRfcNac = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRfcExt = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbaPrincipal = New System.Windows.Forms.ToolBar()
        Me.ttbaSep1 = New System.Windows.Forms.ToolBarButton()
        Me.btbaConsultarClientes = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.btbaConsultarCiudades = New System.Windows.Forms.ToolBarButton()
        Me.btbaAltaCiudades = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.btbaConsultarIvas = New System.Windows.Forms.ToolBarButton()
        Me.btbaAltaIvas = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton()
        Me.Grabar = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton()
        Me.Cancelar = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton13 = New System.Windows.Forms.ToolBarButton()
        Me.Borrar = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton10 = New System.Windows.Forms.ToolBarButton()
        Me.Sat = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton()
        Me.Pdf = New System.Windows.Forms.ToolBarButton()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ctxtNombre = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnTeclado = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ctxtClaveIva = New ControlTextBoxString.clase_TextBoxString()
        Me.ctxtCurp = New ControlTextBoxString.clase_TextBoxString()
        Me.ctxtFolio = New ControlTextBoxString.clase_TextBoxString()
        Me.ctxtTelefono = New ControlTextBoxString.clase_TextBoxString()
        Me.ctxtFax = New ControlTextBoxString.clase_TextBoxString()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grdCiudades = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.fraCiu = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.fraCiudades = New System.Windows.Forms.GroupBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Cvex = New AlroNo.DataGridTextBoxColumnNoActiveCell()
        Me.CiuX = New AlroNo.DataGridTextBoxColumnNoActiveCell()
        Me.cmsCli.SuspendLayout()
        Me.cmsRfc.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.grdCiudades, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraCiu.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.fraCiudades.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'Label17
        '
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(665, 634)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(38, 26)
        Me.Label17.TabIndex = 38
        Me.Label17.Text = "Tipo"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label17.Visible = False
        '
        'cmbTipo
        '
        Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipo.Items.AddRange(New Object() {"Persona moral", "Persona física"})
        Me.cmbTipo.Location = New System.Drawing.Point(409, 18)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(138, 28)
        Me.cmbTipo.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmbTipo, "Tipo de cliente")
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(15, 185)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 26)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "* E-mail"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctxtEmail
        '
        Me.ctxtEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.ctxtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctxtEmail.Location = New System.Drawing.Point(96, 185)
        Me.ctxtEmail.MaxLength = 40
        Me.ctxtEmail.Name = "ctxtEmail"
        Me.ctxtEmail.Size = New System.Drawing.Size(514, 26)
        Me.ctxtEmail.TabIndex = 10
        '
        'txtNum
        '
        Me.txtNum.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNum.Location = New System.Drawing.Point(551, 81)
        Me.txtNum.MaxLength = 10
        Me.txtNum.Name = "txtNum"
        Me.txtNum.Size = New System.Drawing.Size(59, 26)
        Me.txtNum.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtNum, "Número")
        '
        'Label28
        '
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(497, 81)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(54, 26)
        Me.Label28.TabIndex = 66
        Me.Label28.Text = "Num"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label28, "Número")
        '
        'ctxtCp
        '
        Me.ctxtCp.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ctxtCp.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctxtCp.Location = New System.Drawing.Point(551, 133)
        Me.ctxtCp.MaxLength = 5
        Me.ctxtCp.Name = "ctxtCp"
        Me.ctxtCp.Size = New System.Drawing.Size(59, 26)
        Me.ctxtCp.TabIndex = 8
        '
        'ctxtClaveCiudad
        '
        Me.ctxtClaveCiudad.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ctxtClaveCiudad.ContextMenu = Me.cmnuCiu
        Me.ctxtClaveCiudad.Enabled = False
        Me.ctxtClaveCiudad.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctxtClaveCiudad.Location = New System.Drawing.Point(542, 644)
        Me.ctxtClaveCiudad.MaxLength = 3
        Me.ctxtClaveCiudad.Name = "ctxtClaveCiudad"
        Me.ctxtClaveCiudad.Size = New System.Drawing.Size(45, 26)
        Me.ctxtClaveCiudad.TabIndex = 5
        Me.ctxtClaveCiudad.Visible = False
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
        Me.ctxtColonia.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ctxtColonia.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctxtColonia.Location = New System.Drawing.Point(96, 107)
        Me.ctxtColonia.MaxLength = 80
        Me.ctxtColonia.Name = "ctxtColonia"
        Me.ctxtColonia.Size = New System.Drawing.Size(514, 26)
        Me.ctxtColonia.TabIndex = 6
        '
        'ctxtDomicilio
        '
        Me.ctxtDomicilio.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ctxtDomicilio.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctxtDomicilio.Location = New System.Drawing.Point(96, 81)
        Me.ctxtDomicilio.MaxLength = 80
        Me.ctxtDomicilio.Name = "ctxtDomicilio"
        Me.ctxtDomicilio.Size = New System.Drawing.Size(401, 26)
        Me.ctxtDomicilio.TabIndex = 4
        '
        'lblCiudad
        '
        Me.lblCiudad.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCiudad.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCiudad.Location = New System.Drawing.Point(202, 133)
        Me.lblCiudad.Name = "lblCiudad"
        Me.lblCiudad.Size = New System.Drawing.Size(295, 26)
        Me.lblCiudad.TabIndex = 47
        Me.lblCiudad.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCiudad, "Nombre de la ciudad")
        '
        'Label20
        '
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(497, 133)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(54, 26)
        Me.Label20.TabIndex = 35
        Me.Label20.Text = "Cp"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(15, 133)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(81, 26)
        Me.Label21.TabIndex = 34
        Me.Label21.Text = "Ciudad"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(15, 107)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(81, 26)
        Me.Label23.TabIndex = 32
        Me.Label23.Text = "Colonia"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(15, 81)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(81, 26)
        Me.Label24.TabIndex = 31
        Me.Label24.Text = "Dirección"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(15, 55)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(81, 26)
        Me.Label25.TabIndex = 30
        Me.Label25.Text = "Nombre"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMun
        '
        Me.txtMun.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMun.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMun.Location = New System.Drawing.Point(96, 159)
        Me.txtMun.MaxLength = 80
        Me.txtMun.Name = "txtMun"
        Me.txtMun.Size = New System.Drawing.Size(514, 26)
        Me.txtMun.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtMun, "Municipio o Delegación")
        '
        'Label29
        '
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(15, 159)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(81, 26)
        Me.Label29.TabIndex = 68
        Me.Label29.Text = "Municipio"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label29, "Municipio o Delegación")
        '
        'txtCli
        '
        Me.txtCli.ContextMenuStrip = Me.cmsCli
        Me.txtCli.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCli.Location = New System.Drawing.Point(168, 20)
        Me.txtCli.MaxLength = 5
        Me.txtCli.Name = "txtCli"
        Me.txtCli.Size = New System.Drawing.Size(16, 26)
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
        'Label26
        '
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(15, 18)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(81, 26)
        Me.Label26.TabIndex = 72
        Me.Label26.Text = "Rfc"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label26, "Registro federal de causantes")
        '
        'chkRfc
        '
        Me.chkRfc.AutoSize = True
        Me.chkRfc.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.chkRfc.Location = New System.Drawing.Point(630, 652)
        Me.chkRfc.Name = "chkRfc"
        Me.chkRfc.Size = New System.Drawing.Size(15, 14)
        Me.chkRfc.TabIndex = 147
        Me.ToolTip1.SetToolTip(Me.chkRfc, "No validar Rfc para este cliente")
        Me.chkRfc.UseVisualStyleBackColor = True
        Me.chkRfc.Visible = False
        '
        'txtCC
        '
        Me.txtCC.Location = New System.Drawing.Point(81, 20)
        Me.txtCC.MaxLength = 80
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(14, 26)
        Me.txtCC.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtCC, "Con copia para")
        '
        'txtAddenda
        '
        Me.txtAddenda.Location = New System.Drawing.Point(101, 20)
        Me.txtAddenda.MaxLength = 3
        Me.txtAddenda.Name = "txtAddenda"
        Me.txtAddenda.Size = New System.Drawing.Size(17, 26)
        Me.txtAddenda.TabIndex = 56
        Me.txtAddenda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtAddenda, "Número de addenda.  Dejar en blanco si no requiere Addenda.")
        '
        'lblIva
        '
        Me.lblIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIva.Location = New System.Drawing.Point(147, 20)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(15, 20)
        Me.lblIva.TabIndex = 57
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Porcentaje de iva")
        '
        'txtCveCiu
        '
        Me.txtCveCiu.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCveCiu.ContextMenu = Me.cmnuCiu
        Me.txtCveCiu.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCveCiu.Location = New System.Drawing.Point(10, 20)
        Me.txtCveCiu.MaxLength = 3
        Me.txtCveCiu.Name = "txtCveCiu"
        Me.txtCveCiu.Size = New System.Drawing.Size(45, 26)
        Me.txtCveCiu.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtCveCiu, "Clave de ciudad")
        '
        'txtNomCiu
        '
        Me.txtNomCiu.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNomCiu.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomCiu.Location = New System.Drawing.Point(10, 47)
        Me.txtNomCiu.MaxLength = 80
        Me.txtNomCiu.Name = "txtNomCiu"
        Me.txtNomCiu.Size = New System.Drawing.Size(142, 26)
        Me.txtNomCiu.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtNomCiu, "Nombre de la ciudad")
        '
        'txtNomEdo
        '
        Me.txtNomEdo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNomEdo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomEdo.Location = New System.Drawing.Point(10, 72)
        Me.txtNomEdo.MaxLength = 80
        Me.txtNomEdo.Name = "txtNomEdo"
        Me.txtNomEdo.Size = New System.Drawing.Size(142, 26)
        Me.txtNomEdo.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtNomEdo, "Nombre del estado")
        '
        'txtCliente
        '
        Me.txtCliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCliente.Location = New System.Drawing.Point(553, 18)
        Me.txtCliente.MaxLength = 5
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(57, 26)
        Me.txtCliente.TabIndex = 2
        Me.txtCliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtCliente, "Clic derecho Número de cliente")
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReg.Location = New System.Drawing.Point(772, 636)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(39, 21)
        Me.lblReg.TabIndex = 164
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Número de ciudades")
        Me.lblReg.Visible = False
        '
        'btnGrabarCli
        '
        Me.btnGrabarCli.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGrabarCli.Image = CType(resources.GetObject("btnGrabarCli.Image"), System.Drawing.Image)
        Me.btnGrabarCli.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnGrabarCli.Location = New System.Drawing.Point(160, 16)
        Me.btnGrabarCli.Name = "btnGrabarCli"
        Me.btnGrabarCli.Size = New System.Drawing.Size(71, 57)
        Me.btnGrabarCli.TabIndex = 0
        Me.btnGrabarCli.Text = "Grabar"
        Me.btnGrabarCli.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnGrabarCli, "Grabar cliente")
        Me.btnGrabarCli.UseVisualStyleBackColor = True
        '
        'btnCanc
        '
        Me.btnCanc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCanc.Image = CType(resources.GetObject("btnCanc.Image"), System.Drawing.Image)
        Me.btnCanc.Location = New System.Drawing.Point(83, 15)
        Me.btnCanc.Name = "btnCanc"
        Me.btnCanc.Size = New System.Drawing.Size(71, 57)
        Me.btnCanc.TabIndex = 1
        Me.btnCanc.Text = "Cancelar"
        Me.btnCanc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnCanc, "Cancelar operación")
        Me.btnCanc.UseVisualStyleBackColor = True
        '
        'btnGrabarCiu
        '
        Me.btnGrabarCiu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGrabarCiu.Image = CType(resources.GetObject("btnGrabarCiu.Image"), System.Drawing.Image)
        Me.btnGrabarCiu.Location = New System.Drawing.Point(109, 9)
        Me.btnGrabarCiu.Name = "btnGrabarCiu"
        Me.btnGrabarCiu.Size = New System.Drawing.Size(43, 37)
        Me.btnGrabarCiu.TabIndex = 164
        Me.btnGrabarCiu.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnGrabarCiu, "Grabar ciudad")
        Me.btnGrabarCiu.UseVisualStyleBackColor = True
        '
        'txtNomPai
        '
        Me.txtNomPai.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNomPai.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomPai.Location = New System.Drawing.Point(10, 97)
        Me.txtNomPai.MaxLength = 80
        Me.txtNomPai.Name = "txtNomPai"
        Me.txtNomPai.Size = New System.Drawing.Size(142, 26)
        Me.txtNomPai.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtNomPai, "Nombre del país")
        '
        'btnCerrar
        '
        Me.btnCerrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
        Me.btnCerrar.Location = New System.Drawing.Point(6, 16)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(71, 57)
        Me.btnCerrar.TabIndex = 2
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnCerrar, "Cerrar ventana")
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNombre.Location = New System.Drawing.Point(94, 373)
        Me.txtNombre.MaxLength = 60
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(288, 26)
        Me.txtNombre.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtNombre, "Clic derecho Número de cliente")
        '
        'btnCiu
        '
        Me.btnCiu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCiu.Location = New System.Drawing.Point(96, 131)
        Me.btnCiu.Name = "btnCiu"
        Me.btnCiu.Size = New System.Drawing.Size(107, 28)
        Me.btnCiu.TabIndex = 7
        Me.btnCiu.Text = "BUSCAR CIUDAD"
        Me.ToolTip1.SetToolTip(Me.btnCiu, "Consultar ciudades")
        Me.btnCiu.UseVisualStyleBackColor = True
        '
        'btnSiguiente
        '
        Me.btnSiguiente.BackgroundImage = CType(resources.GetObject("btnSiguiente.BackgroundImage"), System.Drawing.Image)
        Me.btnSiguiente.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSiguiente.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSiguiente.Image = CType(resources.GetObject("btnSiguiente.Image"), System.Drawing.Image)
        Me.btnSiguiente.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSiguiente.Location = New System.Drawing.Point(522, 284)
        Me.btnSiguiente.Name = "btnSiguiente"
        Me.btnSiguiente.Size = New System.Drawing.Size(148, 68)
        Me.btnSiguiente.TabIndex = 174
        Me.btnSiguiente.Text = "Grabar"
        Me.btnSiguiente.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.btnSiguiente, "Grabar y continuar")
        Me.btnSiguiente.UseVisualStyleBackColor = True
        '
        'txtRfc
        '
        Me.txtRfc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRfc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRfc.Location = New System.Drawing.Point(96, 18)
        Me.txtRfc.MaxLength = 15
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Size = New System.Drawing.Size(137, 26)
        Me.txtRfc.TabIndex = 171
        Me.txtRfc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        'tbaPrincipal
        '
        Me.tbaPrincipal.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ttbaSep1, Me.btbaConsultarClientes, Me.ToolBarButton1, Me.btbaConsultarCiudades, Me.btbaAltaCiudades, Me.ToolBarButton2, Me.btbaConsultarIvas, Me.btbaAltaIvas, Me.ToolBarButton3, Me.ToolBarButton4, Me.ToolBarButton5, Me.ToolBarButton6, Me.ToolBarButton7, Me.ToolBarButton8, Me.ToolBarButton9, Me.Grabar, Me.ToolBarButton11, Me.Cancelar, Me.ToolBarButton13, Me.Borrar, Me.ToolBarButton10, Me.Sat, Me.ToolBarButton12, Me.Pdf})
        Me.tbaPrincipal.DropDownArrows = True
        Me.tbaPrincipal.ImageList = Me.imlToolBar
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.ShowToolTips = True
        Me.tbaPrincipal.Size = New System.Drawing.Size(1000, 28)
        Me.tbaPrincipal.TabIndex = 30
        Me.tbaPrincipal.Visible = False
        '
        'ttbaSep1
        '
        Me.ttbaSep1.Name = "ttbaSep1"
        Me.ttbaSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btbaConsultarClientes
        '
        Me.btbaConsultarClientes.ImageIndex = 0
        Me.btbaConsultarClientes.Name = "btbaConsultarClientes"
        Me.btbaConsultarClientes.ToolTipText = "Consultar clientes"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btbaConsultarCiudades
        '
        Me.btbaConsultarCiudades.ImageIndex = 1
        Me.btbaConsultarCiudades.Name = "btbaConsultarCiudades"
        Me.btbaConsultarCiudades.ToolTipText = "Consultar Ciudades"
        '
        'btbaAltaCiudades
        '
        Me.btbaAltaCiudades.ImageIndex = 9
        Me.btbaAltaCiudades.Name = "btbaAltaCiudades"
        Me.btbaAltaCiudades.ToolTipText = "Alta de ciudades"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btbaConsultarIvas
        '
        Me.btbaConsultarIvas.ImageIndex = 3
        Me.btbaConsultarIvas.Name = "btbaConsultarIvas"
        Me.btbaConsultarIvas.ToolTipText = "Consultar Ivas"
        '
        'btbaAltaIvas
        '
        Me.btbaAltaIvas.ImageIndex = 4
        Me.btbaAltaIvas.Name = "btbaAltaIvas"
        Me.btbaAltaIvas.ToolTipText = "Alta de ivas"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.Name = "ToolBarButton6"
        Me.ToolBarButton6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.Name = "ToolBarButton7"
        Me.ToolBarButton7.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.Name = "ToolBarButton8"
        Me.ToolBarButton8.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.Name = "ToolBarButton9"
        Me.ToolBarButton9.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Grabar
        '
        Me.Grabar.ImageIndex = 5
        Me.Grabar.Name = "Grabar"
        Me.Grabar.ToolTipText = "Grabar"
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.Name = "ToolBarButton11"
        Me.ToolBarButton11.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Cancelar
        '
        Me.Cancelar.ImageIndex = 6
        Me.Cancelar.Name = "Cancelar"
        Me.Cancelar.ToolTipText = "Cancelar"
        '
        'ToolBarButton13
        '
        Me.ToolBarButton13.Name = "ToolBarButton13"
        Me.ToolBarButton13.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Borrar
        '
        Me.Borrar.ImageIndex = 7
        Me.Borrar.Name = "Borrar"
        Me.Borrar.ToolTipText = "Borrar"
        '
        'ToolBarButton10
        '
        Me.ToolBarButton10.Name = "ToolBarButton10"
        Me.ToolBarButton10.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Sat
        '
        Me.Sat.ImageIndex = 10
        Me.Sat.Name = "Sat"
        Me.Sat.ToolTipText = "Portal del SAT"
        '
        'ToolBarButton12
        '
        Me.ToolBarButton12.Name = "ToolBarButton12"
        Me.ToolBarButton12.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Pdf
        '
        Me.Pdf.ImageIndex = 11
        Me.Pdf.Name = "Pdf"
        Me.Pdf.ToolTipText = "Ayuda.  Como verificar Rfc en SAT"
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
        Me.GroupBox4.Controls.Add(Me.txtRfc)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.btnCiu)
        Me.GroupBox4.Controls.Add(Me.txtCliente)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Controls.Add(Me.txtMun)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.Label29)
        Me.GroupBox4.Controls.Add(Me.ctxtEmail)
        Me.GroupBox4.Controls.Add(Me.ctxtCp)
        Me.GroupBox4.Controls.Add(Me.txtNum)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.lblCiudad)
        Me.GroupBox4.Controls.Add(Me.ctxtColonia)
        Me.GroupBox4.Controls.Add(Me.Label28)
        Me.GroupBox4.Controls.Add(Me.cmbTipo)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.Label25)
        Me.GroupBox4.Controls.Add(Me.ctxtNombre)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Controls.Add(Me.ctxtDomicilio)
        Me.GroupBox4.Location = New System.Drawing.Point(173, 34)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(629, 217)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(239, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(155, 15)
        Me.Label6.TabIndex = 170
        Me.Label6.Text = "ENTER PARA CONTINUAR"
        '
        'ctxtNombre
        '
        Me.ctxtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ctxtNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctxtNombre.Location = New System.Drawing.Point(96, 55)
        Me.ctxtNombre.MaxLength = 80
        Me.ctxtNombre.Name = "ctxtNombre"
        Me.ctxtNombre.Size = New System.Drawing.Size(514, 26)
        Me.ctxtNombre.TabIndex = 3
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(396, 358)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(201, 36)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 159
        Me.PictureBox1.TabStop = False
        '
        'btnTeclado
        '
        Me.btnTeclado.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTeclado.Location = New System.Drawing.Point(115, 620)
        Me.btnTeclado.Name = "btnTeclado"
        Me.btnTeclado.Size = New System.Drawing.Size(74, 36)
        Me.btnTeclado.TabIndex = 153
        Me.btnTeclado.Text = "Teclado"
        Me.btnTeclado.UseVisualStyleBackColor = True
        Me.btnTeclado.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtAddenda)
        Me.GroupBox1.Controls.Add(Me.ctxtClaveIva)
        Me.GroupBox1.Controls.Add(Me.txtCli)
        Me.GroupBox1.Controls.Add(Me.lblIva)
        Me.GroupBox1.Controls.Add(Me.txtCC)
        Me.GroupBox1.Controls.Add(Me.ctxtCurp)
        Me.GroupBox1.Controls.Add(Me.ctxtFolio)
        Me.GroupBox1.Controls.Add(Me.ctxtTelefono)
        Me.GroupBox1.Controls.Add(Me.ctxtFax)
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Location = New System.Drawing.Point(922, 624)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(33, 32)
        Me.GroupBox1.TabIndex = 157
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'ctxtClaveIva
        '
        Me.ctxtClaveIva.ContextMenu = Me.cmnuIva
        Me.ctxtClaveIva.Location = New System.Drawing.Point(124, 20)
        Me.ctxtClaveIva.MaxLength = 2
        Me.ctxtClaveIva.Name = "ctxtClaveIva"
        Me.ctxtClaveIva.Size = New System.Drawing.Size(17, 26)
        Me.ctxtClaveIva.TabIndex = 55
        '
        'ctxtCurp
        '
        Me.ctxtCurp.Location = New System.Drawing.Point(46, 20)
        Me.ctxtCurp.MaxLength = 20
        Me.ctxtCurp.Name = "ctxtCurp"
        Me.ctxtCurp.Size = New System.Drawing.Size(11, 26)
        Me.ctxtCurp.TabIndex = 4
        '
        'ctxtFolio
        '
        Me.ctxtFolio.Location = New System.Drawing.Point(26, 20)
        Me.ctxtFolio.MaxLength = 10
        Me.ctxtFolio.Name = "ctxtFolio"
        Me.ctxtFolio.Size = New System.Drawing.Size(14, 26)
        Me.ctxtFolio.TabIndex = 7
        '
        'ctxtTelefono
        '
        Me.ctxtTelefono.Location = New System.Drawing.Point(6, 20)
        Me.ctxtTelefono.MaxLength = 24
        Me.ctxtTelefono.Name = "ctxtTelefono"
        Me.ctxtTelefono.Size = New System.Drawing.Size(14, 26)
        Me.ctxtTelefono.TabIndex = 5
        '
        'ctxtFax
        '
        Me.ctxtFax.Location = New System.Drawing.Point(63, 20)
        Me.ctxtFax.MaxLength = 24
        Me.ctxtFax.Name = "ctxtFax"
        Me.ctxtFax.Size = New System.Drawing.Size(12, 26)
        Me.ctxtFax.TabIndex = 6
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label27)
        Me.GroupBox7.Controls.Add(Me.Label1)
        Me.GroupBox7.Controls.Add(Me.Label4)
        Me.GroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(211, 20)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(111, 20)
        Me.GroupBox7.TabIndex = 160
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Procedimiento "
        Me.GroupBox7.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(12, 47)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(58, 15)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "3. Grabar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(12, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "2. Ingresar datos generales"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(12, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(148, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "1. Ingresar su RFC y Enter"
        '
        'grdCiudades
        '
        Me.grdCiudades.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdCiudades.CaptionForeColor = System.Drawing.Color.White
        Me.grdCiudades.CaptionText = "SELECCIONAR  LA  CIUDAD"
        Me.grdCiudades.DataMember = ""
        Me.grdCiudades.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCiudades.Location = New System.Drawing.Point(897, 644)
        Me.grdCiudades.Name = "grdCiudades"
        Me.grdCiudades.ReadOnly = True
        Me.grdCiudades.Size = New System.Drawing.Size(14, 15)
        Me.grdCiudades.TabIndex = 158
        Me.grdCiudades.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.grdCiudades.Visible = False
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdCiudades
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Cvex, Me.CiuX})
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "RfcCiudades"
        Me.DataGridTableStyle1.ReadOnly = True
        '
        'fraCiu
        '
        Me.fraCiu.Controls.Add(Me.txtNomPai)
        Me.fraCiu.Controls.Add(Me.btnGrabarCiu)
        Me.fraCiu.Controls.Add(Me.txtNomEdo)
        Me.fraCiu.Controls.Add(Me.txtNomCiu)
        Me.fraCiu.Controls.Add(Me.txtCveCiu)
        Me.fraCiu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCiu.Location = New System.Drawing.Point(961, 624)
        Me.fraCiu.Name = "fraCiu"
        Me.fraCiu.Size = New System.Drawing.Size(39, 32)
        Me.fraCiu.TabIndex = 162
        Me.fraCiu.TabStop = False
        Me.fraCiu.Text = "Alta de ciudades"
        Me.fraCiu.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(266, 254)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(440, 15)
        Me.Label2.TabIndex = 169
        Me.Label2.Text = "* Llenar correo electrónico para que le sea enviada automáticamente su factura"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnCerrar)
        Me.GroupBox2.Controls.Add(Me.btnCanc)
        Me.GroupBox2.Controls.Add(Me.btnGrabarCli)
        Me.GroupBox2.Location = New System.Drawing.Point(593, 638)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(28, 26)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Visible = False
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 373)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 26)
        Me.Label5.TabIndex = 172
        Me.Label5.Text = "Ciudad"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fraCiudades
        '
        Me.fraCiudades.Controls.Add(Me.Label5)
        Me.fraCiudades.Controls.Add(Me.txtNombre)
        Me.fraCiudades.Location = New System.Drawing.Point(817, 636)
        Me.fraCiudades.Name = "fraCiudades"
        Me.fraCiudades.Size = New System.Drawing.Size(52, 20)
        Me.fraCiudades.TabIndex = 2
        Me.fraCiudades.TabStop = False
        Me.fraCiudades.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(23, 632)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(64, 24)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 171
        Me.PictureBox3.TabStop = False
        '
        'btnCancelar
        '
        Me.btnCancelar.BackgroundImage = CType(resources.GetObject("btnCancelar.BackgroundImage"), System.Drawing.Image)
        Me.btnCancelar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.Location = New System.Drawing.Point(342, 284)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(148, 68)
        Me.btnCancelar.TabIndex = 175
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(814, 147)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(170, 15)
        Me.Label7.TabIndex = 176
        Me.Label7.Text = "Debe llenar todos los campos"
        '
        'Cvex
        '
        Me.Cvex.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Cvex.Format = ""
        Me.Cvex.FormatInfo = Nothing
        Me.Cvex.HeaderText = "Cve"
        Me.Cvex.MappingName = "RfcCiudades_ClaveCiudad"
        Me.Cvex.NullText = ""
        Me.Cvex.ReadOnly = True
        Me.Cvex.Width = 50
        '
        'CiuX
        '
        Me.CiuX.Format = ""
        Me.CiuX.FormatInfo = Nothing
        Me.CiuX.HeaderText = "  Ciudad"
        Me.CiuX.MappingName = "RfcCiudades_NombreCiudad"
        Me.CiuX.NullText = ""
        Me.CiuX.ReadOnly = True
        Me.CiuX.Width = 285
        '
        'frmKio_AltCli
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.ClientSize = New System.Drawing.Size(1000, 668)
        Me.ControlBox = False
        Me.Controls.Add(Me.grdCiudades)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnSiguiente)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.chkRfc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.fraCiudades)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.ctxtClaveCiudad)
        Me.Controls.Add(Me.fraCiu)
        Me.Controls.Add(Me.btnTeclado)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKio_AltCli"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KIOSCO DE FACTURACION  - ALTA DE CLIENTES"
        Me.cmsCli.ResumeLayout(False)
        Me.cmsRfc.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.grdCiudades, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraCiu.ResumeLayout(False)
        Me.fraCiu.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.fraCiudades.ResumeLayout(False)
        Me.fraCiudades.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
