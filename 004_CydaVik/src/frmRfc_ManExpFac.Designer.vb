<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_ManExpFac
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Clave As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cve As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nomb As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Grupo As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents cmnuSel As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConSel As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuConGpo As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuGpo As System.Windows.Forms.MenuItem
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents Domi As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Colo As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Ciud As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomCiu As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Tel As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Fax As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Email As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Folio As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Rfc As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Curp As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cuenta As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomComerc As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Factura As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents RfcD As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NombreD As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents grdRfc As System.Windows.Forms.DataGrid
    Friend WithEvents fraFec As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents dtpFec As System.Windows.Forms.DateTimePicker
    Friend WithEvents Fecha As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtArch As System.Windows.Forms.TextBox
    Friend WithEvents lblExt As System.Windows.Forms.Label
    Friend WithEvents ExpArch As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImprimirTxt As System.Windows.Forms.ToolBarButton
    Friend WithEvents CrearTxt As System.Windows.Forms.ToolBarButton
    Friend WithEvents CrearArchTxt As System.Windows.Forms.ToolBarButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbStaFac As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSubtotal As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblPropina As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblRegs As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents SubTot As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Iva As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Tot As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Prop As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nota As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Uuid As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Tca As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CrearToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConsultarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImprimirAtxt As System.Windows.Forms.ToolBarButton
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_ManExpFac))
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dtpFec = New System.Windows.Forms.DateTimePicker
        Me.PBar1 = New System.Windows.Forms.ProgressBar
        Me.txtArch = New System.Windows.Forms.TextBox
        Me.lblExt = New System.Windows.Forms.Label
        Me.cmbStaFac = New System.Windows.Forms.ComboBox
        Me.lblSubtotal = New System.Windows.Forms.Label
        Me.lblPropina = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblIva = New System.Windows.Forms.Label
        Me.lblRegs = New System.Windows.Forms.Label
        Me.cmnuConGpo = New System.Windows.Forms.ContextMenu
        Me.cmnuGpo = New System.Windows.Forms.MenuItem
        Me.cmnuSel = New System.Windows.Forms.ContextMenu
        Me.mnuConSel = New System.Windows.Forms.MenuItem
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grdRfc = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Factura = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Nota = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Fecha = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.RfcD = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.NombreD = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.SubTot = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Iva = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Tot = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Prop = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Uuid = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Tca = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.fraFec = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CrearToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ConsultarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdRfc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraFec.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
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
        Me.imlToolBar.Images.SetKeyName(7, "")
        '
        'dtpFec
        '
        Me.dtpFec.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFec.Location = New System.Drawing.Point(8, 24)
        Me.dtpFec.Name = "dtpFec"
        Me.dtpFec.Size = New System.Drawing.Size(88, 20)
        Me.dtpFec.TabIndex = 67
        Me.ToolTip1.SetToolTip(Me.dtpFec, "Fecha inicial")
        Me.dtpFec.Value = New Date(2000, 1, 1, 10, 39, 0, 0)
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 652)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(918, 16)
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.TabIndex = 146
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'txtArch
        '
        Me.txtArch.Location = New System.Drawing.Point(8, 24)
        Me.txtArch.MaxLength = 30
        Me.txtArch.Name = "txtArch"
        Me.txtArch.Size = New System.Drawing.Size(88, 20)
        Me.txtArch.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtArch, "Nombre")
        '
        'lblExt
        '
        Me.lblExt.Location = New System.Drawing.Point(96, 24)
        Me.lblExt.Name = "lblExt"
        Me.lblExt.Size = New System.Drawing.Size(31, 20)
        Me.lblExt.TabIndex = 70
        Me.lblExt.Text = ".txt"
        Me.lblExt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblExt, "Extensión")
        '
        'cmbStaFac
        '
        Me.cmbStaFac.Items.AddRange(New Object() {"Canceladas", "Facturas", "Notas Crédito"})
        Me.cmbStaFac.Location = New System.Drawing.Point(6, 24)
        Me.cmbStaFac.Name = "cmbStaFac"
        Me.cmbStaFac.Size = New System.Drawing.Size(88, 21)
        Me.cmbStaFac.TabIndex = 75
        Me.cmbStaFac.Text = "Facturas"
        Me.ToolTip1.SetToolTip(Me.cmbStaFac, "Tipo de facturas: Canceladas, facturas, notas de crédito")
        '
        'lblSubtotal
        '
        Me.lblSubtotal.Location = New System.Drawing.Point(64, 24)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(88, 16)
        Me.lblSubtotal.TabIndex = 10
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblSubtotal, "Subtotal")
        '
        'lblPropina
        '
        Me.lblPropina.Location = New System.Drawing.Point(328, 24)
        Me.lblPropina.Name = "lblPropina"
        Me.lblPropina.Size = New System.Drawing.Size(88, 16)
        Me.lblPropina.TabIndex = 8
        Me.lblPropina.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblPropina, "Propina")
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(240, 24)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(88, 16)
        Me.lblTotal.TabIndex = 4
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTotal, "Total")
        '
        'lblIva
        '
        Me.lblIva.Location = New System.Drawing.Point(152, 24)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(88, 16)
        Me.lblIva.TabIndex = 3
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Iva")
        '
        'lblRegs
        '
        Me.lblRegs.Location = New System.Drawing.Point(8, 24)
        Me.lblRegs.Name = "lblRegs"
        Me.lblRegs.Size = New System.Drawing.Size(56, 16)
        Me.lblRegs.TabIndex = 0
        Me.lblRegs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblRegs, "Número de facturas")
        '
        'cmnuConGpo
        '
        Me.cmnuConGpo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuGpo})
        '
        'cmnuGpo
        '
        Me.cmnuGpo.Index = 0
        Me.cmnuGpo.Text = "&Consultar grupos"
        '
        'cmnuSel
        '
        Me.cmnuSel.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConSel})
        '
        'mnuConSel
        '
        Me.mnuConSel.Index = 0
        Me.mnuConSel.Text = "&Consultar selecciones"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdRfc)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 49)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(904, 542)
        Me.GroupBox1.TabIndex = 66
        Me.GroupBox1.TabStop = False
        '
        'grdRfc
        '
        Me.grdRfc.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdRfc.CaptionForeColor = System.Drawing.Color.White
        Me.grdRfc.CaptionVisible = False
        Me.grdRfc.DataMember = ""
        Me.grdRfc.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdRfc.Location = New System.Drawing.Point(8, 8)
        Me.grdRfc.Name = "grdRfc"
        Me.grdRfc.ReadOnly = True
        Me.grdRfc.Size = New System.Drawing.Size(888, 526)
        Me.grdRfc.TabIndex = 57
        Me.grdRfc.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdRfc
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Factura, Me.Nota, Me.Fecha, Me.RfcD, Me.NombreD, Me.SubTot, Me.Iva, Me.Tot, Me.Prop, Me.Uuid, Me.Tca})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabRfc"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Factura
        '
        Me.Factura.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Factura.Format = ""
        Me.Factura.FormatInfo = Nothing
        Me.Factura.HeaderText = "Factura  ."
        Me.Factura.MappingName = "aFactura"
        Me.Factura.NullText = ""
        Me.Factura.ReadOnly = True
        Me.Factura.Width = 70
        '
        'Nota
        '
        Me.Nota.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Nota.Format = ""
        Me.Nota.FormatInfo = Nothing
        Me.Nota.HeaderText = "Nota  ."
        Me.Nota.MappingName = "aFolioNota"
        Me.Nota.NullText = ""
        Me.Nota.ReadOnly = True
        Me.Nota.Width = 70
        '
        'Fecha
        '
        Me.Fecha.Format = ""
        Me.Fecha.FormatInfo = Nothing
        Me.Fecha.HeaderText = "Fecha"
        Me.Fecha.MappingName = "aFecha"
        Me.Fecha.NullText = ""
        Me.Fecha.ReadOnly = True
        Me.Fecha.Width = 70
        '
        'RfcD
        '
        Me.RfcD.Format = ""
        Me.RfcD.FormatInfo = Nothing
        Me.RfcD.HeaderText = "Rfc"
        Me.RfcD.MappingName = "aRfc"
        Me.RfcD.NullText = ""
        Me.RfcD.ReadOnly = True
        Me.RfcD.Width = 95
        '
        'NombreD
        '
        Me.NombreD.Format = ""
        Me.NombreD.FormatInfo = Nothing
        Me.NombreD.HeaderText = "Nombre del cliente"
        Me.NombreD.MappingName = "aNombre"
        Me.NombreD.NullText = ""
        Me.NombreD.ReadOnly = True
        Me.NombreD.Width = 230
        '
        'SubTot
        '
        Me.SubTot.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.SubTot.Format = "#,##0.00"
        Me.SubTot.FormatInfo = Nothing
        Me.SubTot.HeaderText = "Subtotal  ."
        Me.SubTot.MappingName = "aSubtotal"
        Me.SubTot.NullText = ""
        Me.SubTot.ReadOnly = True
        Me.SubTot.Width = 85
        '
        'Iva
        '
        Me.Iva.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Iva.Format = "#,##0.00"
        Me.Iva.FormatInfo = Nothing
        Me.Iva.HeaderText = "Iva  ."
        Me.Iva.MappingName = "aIva"
        Me.Iva.NullText = ""
        Me.Iva.ReadOnly = True
        Me.Iva.Width = 85
        '
        'Tot
        '
        Me.Tot.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Tot.Format = "#,##0.00"
        Me.Tot.FormatInfo = Nothing
        Me.Tot.HeaderText = "Total  ."
        Me.Tot.MappingName = "aTotal"
        Me.Tot.NullText = ""
        Me.Tot.ReadOnly = True
        Me.Tot.Width = 85
        '
        'Prop
        '
        Me.Prop.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Prop.Format = "#,##0.00"
        Me.Prop.FormatInfo = Nothing
        Me.Prop.HeaderText = "Propina  ."
        Me.Prop.MappingName = "aPropina"
        Me.Prop.NullText = ""
        Me.Prop.ReadOnly = True
        Me.Prop.Width = 85
        '
        'Uuid
        '
        Me.Uuid.Format = ""
        Me.Uuid.FormatInfo = Nothing
        Me.Uuid.HeaderText = "Folio Fiscal"
        Me.Uuid.MappingName = "aUuid"
        Me.Uuid.NullText = ""
        Me.Uuid.ReadOnly = True
        Me.Uuid.Width = 240
        '
        'Tca
        '
        Me.Tca.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Tca.Format = "###0.00000"
        Me.Tca.FormatInfo = Nothing
        Me.Tca.HeaderText = "Tipo cambio  ."
        Me.Tca.MappingName = "aTca"
        Me.Tca.NullText = ""
        Me.Tca.ReadOnly = True
        Me.Tca.Width = 85
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'fraFec
        '
        Me.fraFec.Controls.Add(Me.Label11)
        Me.fraFec.Controls.Add(Me.dtpFec)
        Me.fraFec.Location = New System.Drawing.Point(278, 597)
        Me.fraFec.Name = "fraFec"
        Me.fraFec.Size = New System.Drawing.Size(106, 48)
        Me.fraFec.TabIndex = 72
        Me.fraFec.TabStop = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "Fecha"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblExt)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.txtArch)
        Me.GroupBox3.Location = New System.Drawing.Point(139, 597)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(133, 48)
        Me.GroupBox3.TabIndex = 147
        Me.GroupBox3.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Nombre del archivo"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.cmbStaFac)
        Me.GroupBox5.Location = New System.Drawing.Point(385, 597)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(103, 48)
        Me.GroupBox5.TabIndex = 149
        Me.GroupBox5.TabStop = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(6, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 16)
        Me.Label10.TabIndex = 77
        Me.Label10.Text = "Facturas"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblSubtotal)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.lblPropina)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.lblTotal)
        Me.GroupBox4.Controls.Add(Me.lblIva)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.lblRegs)
        Me.GroupBox4.Location = New System.Drawing.Point(488, 597)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(424, 48)
        Me.GroupBox4.TabIndex = 148
        Me.GroupBox4.TabStop = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(328, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 16)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Propina"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(240, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Total"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(152, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Iva"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(64, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Subtotal"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Facturas"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(16, 621)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 240
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.NuevoToolStripButton, Me.ImprimirToolStripButton, Me.CrearToolStripButton1, Me.ToolStripSeparator5, Me.ConsultarToolStripButton, Me.ToolStripSeparator4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(918, 44)
        Me.ToolStrip1.TabIndex = 241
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
        'ImprimirToolStripButton
        '
        Me.ImprimirToolStripButton.Image = CType(resources.GetObject("ImprimirToolStripButton.Image"), System.Drawing.Image)
        Me.ImprimirToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImprimirToolStripButton.Name = "ImprimirToolStripButton"
        Me.ImprimirToolStripButton.Size = New System.Drawing.Size(57, 41)
        Me.ImprimirToolStripButton.Text = "&Imprimir"
        Me.ImprimirToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'CrearToolStripButton1
        '
        Me.CrearToolStripButton1.Image = CType(resources.GetObject("CrearToolStripButton1.Image"), System.Drawing.Image)
        Me.CrearToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CrearToolStripButton1.Name = "CrearToolStripButton1"
        Me.CrearToolStripButton1.Size = New System.Drawing.Size(39, 41)
        Me.CrearToolStripButton1.Text = "&Crear"
        Me.CrearToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CrearToolStripButton1.ToolTipText = "Crear Archivo txt"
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
        Me.ConsultarToolStripButton.Size = New System.Drawing.Size(46, 41)
        Me.ConsultarToolStripButton.Text = "&Exhibir"
        Me.ConsultarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ConsultarToolStripButton.ToolTipText = "Exhibe archivo.txt"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 44)
        '
        'frmRfc_ManExpFac
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(918, 668)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.PBar1)
        Me.Controls.Add(Me.fraFec)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_ManExpFac"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Exportar póliza de facturación"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdRfc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraFec.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
