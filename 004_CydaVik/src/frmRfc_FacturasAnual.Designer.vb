<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRfc_FacturasAnual
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmnuRfc As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuClientes As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuCiudad As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuCiudades As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRfc As System.Windows.Forms.TextBox
    Friend WithEvents txtCiudad As System.Windows.Forms.TextBox
    Friend WithEvents Rfc As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Ciudad As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Ene As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Feb As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Mar As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Abr As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents May As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Jun As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Jul As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Ago As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Sep As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Oct As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nov As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Dic As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Total As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Facs As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents lbl04 As System.Windows.Forms.Label
    Friend WithEvents lbl03 As System.Windows.Forms.Label
    Friend WithEvents lbl02 As System.Windows.Forms.Label
    Friend WithEvents lblClientes As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lbl05 As System.Windows.Forms.Label
    Friend WithEvents lbl06 As System.Windows.Forms.Label
    Friend WithEvents lbl07 As System.Windows.Forms.Label
    Friend WithEvents lbl08 As System.Windows.Forms.Label
    Friend WithEvents lbl09 As System.Windows.Forms.Label
    Friend WithEvents lbl10 As System.Windows.Forms.Label
    Friend WithEvents lbl11 As System.Windows.Forms.Label
    Friend WithEvents lbl12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblFacs As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtImpIni As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents txtImpFin As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents Clave As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents fraMes As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbMes As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRep As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ClientesToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CiudadesToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents CalcularToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label10 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_FacturasAnual))
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lbl12 = New System.Windows.Forms.Label
        Me.lbl11 = New System.Windows.Forms.Label
        Me.lbl10 = New System.Windows.Forms.Label
        Me.lbl09 = New System.Windows.Forms.Label
        Me.lbl08 = New System.Windows.Forms.Label
        Me.lbl07 = New System.Windows.Forms.Label
        Me.lbl06 = New System.Windows.Forms.Label
        Me.lbl05 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lbl01 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lbl04 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lbl03 = New System.Windows.Forms.Label
        Me.lbl02 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblClientes = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grdCdx = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Clave = New DataGridTextBoxColumnNoActiveCell
        Me.Rfc = New DataGridTextBoxColumnNoActiveCell
        Me.Nombre = New DataGridTextBoxColumnNoActiveCell
        Me.Ciudad = New DataGridTextBoxColumnNoActiveCell
        Me.Ene = New DataGridTextBoxColumnNoActiveCell
        Me.Feb = New DataGridTextBoxColumnNoActiveCell
        Me.Mar = New DataGridTextBoxColumnNoActiveCell
        Me.Abr = New DataGridTextBoxColumnNoActiveCell
        Me.May = New DataGridTextBoxColumnNoActiveCell
        Me.Jun = New DataGridTextBoxColumnNoActiveCell
        Me.Jul = New DataGridTextBoxColumnNoActiveCell
        Me.Ago = New DataGridTextBoxColumnNoActiveCell
        Me.Sep = New DataGridTextBoxColumnNoActiveCell
        Me.Oct = New DataGridTextBoxColumnNoActiveCell
        Me.Nov = New DataGridTextBoxColumnNoActiveCell
        Me.Dic = New DataGridTextBoxColumnNoActiveCell
        Me.Total = New DataGridTextBoxColumnNoActiveCell
        Me.Facs = New DataGridTextBoxColumnNoActiveCell
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtRfc = New System.Windows.Forms.TextBox
        Me.cmnuRfc = New System.Windows.Forms.ContextMenu
        Me.cmnuClientes = New System.Windows.Forms.MenuItem
        Me.txtCiudad = New System.Windows.Forms.TextBox
        Me.cmnuCiudad = New System.Windows.Forms.ContextMenu
        Me.cmnuCiudades = New System.Windows.Forms.MenuItem
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblFacs = New System.Windows.Forms.Label
        Me.txtImpIni = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.txtImpFin = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.PBar1 = New System.Windows.Forms.ProgressBar
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmbMes = New System.Windows.Forms.ComboBox
        Me.cmbRep = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.fraMes = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ClientesToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CiudadesToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.CalcularToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.fraMes.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.imlToolBar.Images.SetKeyName(7, "ATLConsumer.ico")
        Me.imlToolBar.Images.SetKeyName(8, "COMPUTER.ico")
        Me.imlToolBar.Images.SetKeyName(9, "INSTALL.BMP")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbl12)
        Me.GroupBox2.Controls.Add(Me.lbl11)
        Me.GroupBox2.Controls.Add(Me.lbl10)
        Me.GroupBox2.Controls.Add(Me.lbl09)
        Me.GroupBox2.Controls.Add(Me.lbl08)
        Me.GroupBox2.Controls.Add(Me.lbl07)
        Me.GroupBox2.Controls.Add(Me.lbl06)
        Me.GroupBox2.Controls.Add(Me.lbl05)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.lbl01)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.lbl04)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.lbl03)
        Me.GroupBox2.Controls.Add(Me.lbl02)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 543)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(975, 48)
        Me.GroupBox2.TabIndex = 77
        Me.GroupBox2.TabStop = False
        '
        'lbl12
        '
        Me.lbl12.Location = New System.Drawing.Point(888, 24)
        Me.lbl12.Name = "lbl12"
        Me.lbl12.Size = New System.Drawing.Size(80, 16)
        Me.lbl12.TabIndex = 26
        Me.lbl12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lbl12, "Propina")
        '
        'lbl11
        '
        Me.lbl11.Location = New System.Drawing.Point(808, 24)
        Me.lbl11.Name = "lbl11"
        Me.lbl11.Size = New System.Drawing.Size(80, 16)
        Me.lbl11.TabIndex = 25
        Me.lbl11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lbl11, "Propina")
        '
        'lbl10
        '
        Me.lbl10.Location = New System.Drawing.Point(728, 24)
        Me.lbl10.Name = "lbl10"
        Me.lbl10.Size = New System.Drawing.Size(80, 16)
        Me.lbl10.TabIndex = 24
        Me.lbl10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lbl10, "Propina")
        '
        'lbl09
        '
        Me.lbl09.Location = New System.Drawing.Point(648, 24)
        Me.lbl09.Name = "lbl09"
        Me.lbl09.Size = New System.Drawing.Size(80, 16)
        Me.lbl09.TabIndex = 23
        Me.lbl09.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lbl09, "Propina")
        '
        'lbl08
        '
        Me.lbl08.Location = New System.Drawing.Point(568, 24)
        Me.lbl08.Name = "lbl08"
        Me.lbl08.Size = New System.Drawing.Size(80, 16)
        Me.lbl08.TabIndex = 22
        Me.lbl08.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lbl08, "Propina")
        '
        'lbl07
        '
        Me.lbl07.Location = New System.Drawing.Point(488, 24)
        Me.lbl07.Name = "lbl07"
        Me.lbl07.Size = New System.Drawing.Size(80, 16)
        Me.lbl07.TabIndex = 21
        Me.lbl07.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lbl07, "Propina")
        '
        'lbl06
        '
        Me.lbl06.Location = New System.Drawing.Point(408, 24)
        Me.lbl06.Name = "lbl06"
        Me.lbl06.Size = New System.Drawing.Size(80, 16)
        Me.lbl06.TabIndex = 20
        Me.lbl06.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lbl06, "Propina")
        '
        'lbl05
        '
        Me.lbl05.Location = New System.Drawing.Point(328, 24)
        Me.lbl05.Name = "lbl05"
        Me.lbl05.Size = New System.Drawing.Size(80, 16)
        Me.lbl05.TabIndex = 19
        Me.lbl05.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lbl05, "Propina")
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(888, 8)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 16)
        Me.Label19.TabIndex = 18
        Me.Label19.Text = "Dic"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(808, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 16)
        Me.Label18.TabIndex = 17
        Me.Label18.Text = "Nov"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(728, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 16)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "Oct"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(648, 8)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 16)
        Me.Label16.TabIndex = 15
        Me.Label16.Text = "Sep"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(568, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 16)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "Ago"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(488, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 16)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "Jul"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(408, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 16)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Jun"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(328, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 16)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "May"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl01
        '
        Me.lbl01.Location = New System.Drawing.Point(8, 24)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(80, 16)
        Me.lbl01.TabIndex = 10
        Me.lbl01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lbl01, "Subtotal")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(248, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Abr"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl04
        '
        Me.lbl04.Location = New System.Drawing.Point(248, 24)
        Me.lbl04.Name = "lbl04"
        Me.lbl04.Size = New System.Drawing.Size(80, 16)
        Me.lbl04.TabIndex = 8
        Me.lbl04.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lbl04, "Propina")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(168, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Mar"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(88, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Feb"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Ene"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl03
        '
        Me.lbl03.Location = New System.Drawing.Point(168, 24)
        Me.lbl03.Name = "lbl03"
        Me.lbl03.Size = New System.Drawing.Size(80, 16)
        Me.lbl03.TabIndex = 4
        Me.lbl03.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lbl03, "Total")
        '
        'lbl02
        '
        Me.lbl02.Location = New System.Drawing.Point(88, 24)
        Me.lbl02.Name = "lbl02"
        Me.lbl02.Size = New System.Drawing.Size(80, 16)
        Me.lbl02.TabIndex = 3
        Me.lbl02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lbl02, "Iva")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Clientes"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblClientes
        '
        Me.lblClientes.Location = New System.Drawing.Point(8, 24)
        Me.lblClientes.Name = "lblClientes"
        Me.lblClientes.Size = New System.Drawing.Size(56, 16)
        Me.lblClientes.TabIndex = 0
        Me.lblClientes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblClientes, "Número de clientes")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdCdx)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(975, 497)
        Me.GroupBox1.TabIndex = 78
        Me.GroupBox1.TabStop = False
        '
        'grdCdx
        '
        Me.grdCdx.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCdx.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx.CaptionVisible = False
        Me.grdCdx.DataMember = ""
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(8, 18)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.ReadOnly = True
        Me.grdCdx.Size = New System.Drawing.Size(960, 472)
        Me.grdCdx.TabIndex = 0
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.ToolTip1.SetToolTip(Me.grdCdx, "Clic en columna para ordenar")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Clave, Me.Rfc, Me.Nombre, Me.Ciudad, Me.Ene, Me.Feb, Me.Mar, Me.Abr, Me.May, Me.Jun, Me.Jul, Me.Ago, Me.Sep, Me.Oct, Me.Nov, Me.Dic, Me.Total, Me.Facs})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tblGrid"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Clave
        '
        Me.Clave.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Clave.Format = ""
        Me.Clave.FormatInfo = Nothing
        Me.Clave.HeaderText = "Clave"
        Me.Clave.MappingName = "aCli"
        Me.Clave.NullText = ""
        Me.Clave.ReadOnly = True
        Me.Clave.Width = 50
        '
        'Rfc
        '
        Me.Rfc.Format = ""
        Me.Rfc.FormatInfo = Nothing
        Me.Rfc.HeaderText = "Rfc"
        Me.Rfc.MappingName = "aRfc"
        Me.Rfc.NullText = ""
        Me.Rfc.ReadOnly = True
        Me.Rfc.Width = 115
        '
        'Nombre
        '
        Me.Nombre.Format = ""
        Me.Nombre.FormatInfo = Nothing
        Me.Nombre.HeaderText = "Nombre del Cliente"
        Me.Nombre.MappingName = "aNombre"
        Me.Nombre.NullText = ""
        Me.Nombre.ReadOnly = True
        Me.Nombre.Width = 300
        '
        'Ciudad
        '
        Me.Ciudad.Format = ""
        Me.Ciudad.FormatInfo = Nothing
        Me.Ciudad.HeaderText = "Ciudad"
        Me.Ciudad.MappingName = "aCiudad"
        Me.Ciudad.NullText = ""
        Me.Ciudad.ReadOnly = True
        Me.Ciudad.Width = 103
        '
        'Ene
        '
        Me.Ene.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Ene.Format = "#,##0.00"
        Me.Ene.FormatInfo = Nothing
        Me.Ene.HeaderText = "Ene ."
        Me.Ene.MappingName = "aEne"
        Me.Ene.NullText = ""
        Me.Ene.ReadOnly = True
        Me.Ene.Width = 85
        '
        'Feb
        '
        Me.Feb.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Feb.Format = "#,##0.00"
        Me.Feb.FormatInfo = Nothing
        Me.Feb.HeaderText = "Feb ."
        Me.Feb.MappingName = "aFeb"
        Me.Feb.NullText = ""
        Me.Feb.ReadOnly = True
        Me.Feb.Width = 85
        '
        'Mar
        '
        Me.Mar.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Mar.Format = "#,##0.00"
        Me.Mar.FormatInfo = Nothing
        Me.Mar.HeaderText = "Mar ."
        Me.Mar.MappingName = "aMar"
        Me.Mar.NullText = ""
        Me.Mar.ReadOnly = True
        Me.Mar.Width = 75
        '
        'Abr
        '
        Me.Abr.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Abr.Format = "#,##0.00"
        Me.Abr.FormatInfo = Nothing
        Me.Abr.HeaderText = "Abr ."
        Me.Abr.MappingName = "aAbr"
        Me.Abr.NullText = ""
        Me.Abr.ReadOnly = True
        Me.Abr.Width = 85
        '
        'May
        '
        Me.May.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.May.Format = "#,##0.00"
        Me.May.FormatInfo = Nothing
        Me.May.HeaderText = "May ."
        Me.May.MappingName = "aMay"
        Me.May.NullText = ""
        Me.May.ReadOnly = True
        Me.May.Width = 85
        '
        'Jun
        '
        Me.Jun.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Jun.Format = "#,##0.00"
        Me.Jun.FormatInfo = Nothing
        Me.Jun.HeaderText = "Jun ."
        Me.Jun.MappingName = "aJun"
        Me.Jun.NullText = ""
        Me.Jun.ReadOnly = True
        Me.Jun.Width = 85
        '
        'Jul
        '
        Me.Jul.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Jul.Format = "#,##0.00"
        Me.Jul.FormatInfo = Nothing
        Me.Jul.HeaderText = "Jul ."
        Me.Jul.MappingName = "aJul"
        Me.Jul.NullText = ""
        Me.Jul.ReadOnly = True
        Me.Jul.Width = 85
        '
        'Ago
        '
        Me.Ago.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Ago.Format = "#,##0.00"
        Me.Ago.FormatInfo = Nothing
        Me.Ago.HeaderText = "Ago ."
        Me.Ago.MappingName = "aAgo"
        Me.Ago.NullText = ""
        Me.Ago.ReadOnly = True
        Me.Ago.Width = 85
        '
        'Sep
        '
        Me.Sep.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Sep.Format = "#,##0.00"
        Me.Sep.FormatInfo = Nothing
        Me.Sep.HeaderText = "Sep ."
        Me.Sep.MappingName = "aSep"
        Me.Sep.NullText = ""
        Me.Sep.ReadOnly = True
        Me.Sep.Width = 85
        '
        'Oct
        '
        Me.Oct.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Oct.Format = "#,##0.00"
        Me.Oct.FormatInfo = Nothing
        Me.Oct.HeaderText = "Oct ."
        Me.Oct.MappingName = "aOct"
        Me.Oct.NullText = ""
        Me.Oct.ReadOnly = True
        Me.Oct.Width = 85
        '
        'Nov
        '
        Me.Nov.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Nov.Format = "#,##0.00"
        Me.Nov.FormatInfo = Nothing
        Me.Nov.HeaderText = "Nov ."
        Me.Nov.MappingName = "aNov"
        Me.Nov.NullText = ""
        Me.Nov.ReadOnly = True
        Me.Nov.Width = 85
        '
        'Dic
        '
        Me.Dic.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Dic.Format = "#,##0.00"
        Me.Dic.FormatInfo = Nothing
        Me.Dic.HeaderText = "Dic ."
        Me.Dic.MappingName = "aDic"
        Me.Dic.NullText = ""
        Me.Dic.ReadOnly = True
        Me.Dic.Width = 85
        '
        'Total
        '
        Me.Total.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Total.Format = "#,##0.00"
        Me.Total.FormatInfo = Nothing
        Me.Total.HeaderText = "Total ."
        Me.Total.MappingName = "aTotal"
        Me.Total.NullText = ""
        Me.Total.ReadOnly = True
        Me.Total.Width = 85
        '
        'Facs
        '
        Me.Facs.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Facs.Format = "#,##0"
        Me.Facs.FormatInfo = Nothing
        Me.Facs.HeaderText = "Facs ."
        Me.Facs.MappingName = "aFacs"
        Me.Facs.NullText = ""
        Me.Facs.ReadOnly = True
        Me.Facs.Width = 75
        '
        'txtRfc
        '
        Me.txtRfc.ContextMenu = Me.cmnuRfc
        Me.txtRfc.Location = New System.Drawing.Point(8, 32)
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Size = New System.Drawing.Size(112, 20)
        Me.txtRfc.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtRfc, "Clic derecho para consultar clientes")
        '
        'cmnuRfc
        '
        Me.cmnuRfc.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuClientes})
        '
        'cmnuClientes
        '
        Me.cmnuClientes.Index = 0
        Me.cmnuClientes.Text = "Consultar clientes"
        '
        'txtCiudad
        '
        Me.txtCiudad.ContextMenu = Me.cmnuCiudad
        Me.txtCiudad.Location = New System.Drawing.Point(120, 32)
        Me.txtCiudad.Name = "txtCiudad"
        Me.txtCiudad.Size = New System.Drawing.Size(142, 20)
        Me.txtCiudad.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCiudad, "Clic derecho para consultar ciudades")
        '
        'cmnuCiudad
        '
        Me.cmnuCiudad.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuCiudades})
        '
        'cmnuCiudades
        '
        Me.cmnuCiudades.Index = 0
        Me.cmnuCiudades.Text = "Consultar ciudades"
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(128, 24)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(88, 16)
        Me.lblTotal.TabIndex = 23
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTotal, "Propina")
        '
        'lblFacs
        '
        Me.lblFacs.Location = New System.Drawing.Point(64, 24)
        Me.lblFacs.Name = "lblFacs"
        Me.lblFacs.Size = New System.Drawing.Size(64, 16)
        Me.lblFacs.TabIndex = 25
        Me.lblFacs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblFacs, "Propina")
        '
        'txtImpIni
        '
        Me.txtImpIni.Location = New System.Drawing.Point(8, 32)
        Me.txtImpIni.MaxLength = 12
        Me.txtImpIni.Name = "txtImpIni"
        Me.txtImpIni.Size = New System.Drawing.Size(80, 20)
        Me.txtImpIni.TabIndex = 85
        Me.txtImpIni.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtImpIni, "Importe inicial total")
        '
        'txtImpFin
        '
        Me.txtImpFin.Location = New System.Drawing.Point(88, 32)
        Me.txtImpFin.MaxLength = 12
        Me.txtImpFin.Name = "txtImpFin"
        Me.txtImpFin.Size = New System.Drawing.Size(80, 20)
        Me.txtImpFin.TabIndex = 87
        Me.txtImpFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtImpFin, "Importe final total")
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 652)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(990, 16)
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.TabIndex = 85
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(6, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 16)
        Me.Label11.TabIndex = 155
        Me.Label11.Text = "Mes"
        Me.ToolTip1.SetToolTip(Me.Label11, "Calcular hasta el mes indicado")
        '
        'cmbMes
        '
        Me.cmbMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMes.FormattingEnabled = True
        Me.cmbMes.Items.AddRange(New Object() {"Ene", "Feb", "Mar", "Abr", "May", "Jun", "Jul", "Ago", "Sep", "Oct", "Nov", "Dic"})
        Me.cmbMes.Location = New System.Drawing.Point(6, 25)
        Me.cmbMes.Name = "cmbMes"
        Me.cmbMes.Size = New System.Drawing.Size(51, 21)
        Me.cmbMes.TabIndex = 154
        Me.ToolTip1.SetToolTip(Me.cmbMes, "Calcular hasta el mes indicado")
        '
        'cmbRep
        '
        Me.cmbRep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRep.FormattingEnabled = True
        Me.cmbRep.Items.AddRange(New Object() {"SubTotal", "Total"})
        Me.cmbRep.Location = New System.Drawing.Point(6, 25)
        Me.cmbRep.Name = "cmbRep"
        Me.cmbRep.Size = New System.Drawing.Size(75, 21)
        Me.cmbRep.TabIndex = 155
        Me.ToolTip1.SetToolTip(Me.cmbRep, "Exhibe reporte con: SubTotales / Subtotal + Iva")
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(75, 16)
        Me.Label12.TabIndex = 155
        Me.Label12.Text = "Reporte"
        Me.ToolTip1.SetToolTip(Me.Label12, "Exhibe reporte con: SubTotales / Subtotal + Iva")
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.txtRfc)
        Me.GroupBox4.Controls.Add(Me.txtCiudad)
        Me.GroupBox4.Location = New System.Drawing.Point(242, 597)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(268, 58)
        Me.GroupBox4.TabIndex = 75
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Selección por"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(120, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(142, 16)
        Me.Label4.TabIndex = 71
        Me.Label4.Text = "Ciudad"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 16)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Rfc - Cliente"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblFacs)
        Me.GroupBox6.Controls.Add(Me.Label22)
        Me.GroupBox6.Controls.Add(Me.lblTotal)
        Me.GroupBox6.Controls.Add(Me.Label20)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.lblClientes)
        Me.GroupBox6.Location = New System.Drawing.Point(759, 606)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(224, 48)
        Me.GroupBox6.TabIndex = 82
        Me.GroupBox6.TabStop = False
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(64, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(64, 16)
        Me.Label22.TabIndex = 24
        Me.Label22.Text = "Facs"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(128, 8)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(88, 16)
        Me.Label20.TabIndex = 15
        Me.Label20.Text = "Total"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label10)
        Me.GroupBox7.Controls.Add(Me.txtImpFin)
        Me.GroupBox7.Controls.Add(Me.Label5)
        Me.GroupBox7.Controls.Add(Me.txtImpIni)
        Me.GroupBox7.Location = New System.Drawing.Point(516, 597)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(176, 58)
        Me.GroupBox7.TabIndex = 84
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Selección por importe"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(88, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 16)
        Me.Label10.TabIndex = 88
        Me.Label10.Text = "a importe"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "de importe"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fraMes
        '
        Me.fraMes.Controls.Add(Me.Label11)
        Me.fraMes.Controls.Add(Me.cmbMes)
        Me.fraMes.Location = New System.Drawing.Point(698, 606)
        Me.fraMes.Name = "fraMes"
        Me.fraMes.Size = New System.Drawing.Size(63, 49)
        Me.fraMes.TabIndex = 153
        Me.fraMes.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.cmbRep)
        Me.GroupBox3.Location = New System.Drawing.Point(149, 606)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(87, 49)
        Me.GroupBox3.TabIndex = 156
        Me.GroupBox3.TabStop = False
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(16, 631)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 243
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.NuevoToolStripButton, Me.ImprimirToolStripButton, Me.ToolStripSeparator1, Me.ClientesToolStripButton, Me.CiudadesToolStripButton1, Me.CalcularToolStripButton1, Me.ToolStripSeparator3})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(990, 44)
        Me.ToolStrip1.TabIndex = 244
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
        'ImprimirToolStripButton
        '
        Me.ImprimirToolStripButton.Image = CType(resources.GetObject("ImprimirToolStripButton.Image"), System.Drawing.Image)
        Me.ImprimirToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImprimirToolStripButton.Name = "ImprimirToolStripButton"
        Me.ImprimirToolStripButton.Size = New System.Drawing.Size(57, 41)
        Me.ImprimirToolStripButton.Text = "&Imprimir"
        Me.ImprimirToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ClientesToolStripButton
        '
        Me.ClientesToolStripButton.Image = CType(resources.GetObject("ClientesToolStripButton.Image"), System.Drawing.Image)
        Me.ClientesToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ClientesToolStripButton.Name = "ClientesToolStripButton"
        Me.ClientesToolStripButton.Size = New System.Drawing.Size(53, 41)
        Me.ClientesToolStripButton.Text = "&Clientes"
        Me.ClientesToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ClientesToolStripButton.ToolTipText = "Consultar clientes"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'CiudadesToolStripButton1
        '
        Me.CiudadesToolStripButton1.Image = CType(resources.GetObject("CiudadesToolStripButton1.Image"), System.Drawing.Image)
        Me.CiudadesToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CiudadesToolStripButton1.Name = "CiudadesToolStripButton1"
        Me.CiudadesToolStripButton1.Size = New System.Drawing.Size(60, 41)
        Me.CiudadesToolStripButton1.Text = "&Ciudades"
        Me.CiudadesToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CiudadesToolStripButton1.ToolTipText = "Consultar ciudades"
        '
        'CalcularToolStripButton1
        '
        Me.CalcularToolStripButton1.Image = CType(resources.GetObject("CalcularToolStripButton1.Image"), System.Drawing.Image)
        Me.CalcularToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CalcularToolStripButton1.Name = "CalcularToolStripButton1"
        Me.CalcularToolStripButton1.Size = New System.Drawing.Size(54, 41)
        Me.CalcularToolStripButton1.Text = "&Calcular"
        Me.CalcularToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CalcularToolStripButton1.ToolTipText = "Calcular"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
        '
        'frmRfc_FacturasAnual
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(990, 668)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.fraMes)
        Me.Controls.Add(Me.PBar1)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_FacturasAnual"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Facturas anual"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.fraMes.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
