<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_ManAltaFolios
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

    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnGrabar As System.Windows.Forms.Button
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Insumo As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Desc As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Can As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unid As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unit As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Ext As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Iva As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents InsumoX As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Descripcion As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cantidad As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unidad As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents CantidadY As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents cmnuFolio As System.Windows.Forms.ContextMenu
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtFolIni As System.Windows.Forms.TextBox
    Friend WithEvents lblCan As System.Windows.Forms.Label
    Friend WithEvents txtFolFin As System.Windows.Forms.TextBox
    Friend WithEvents txtNumApr As System.Windows.Forms.TextBox
    Friend WithEvents cmbAnoApr As System.Windows.Forms.ComboBox
    Friend WithEvents Finicial As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Ffinal As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NumApr As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents AnoApr As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblUltFol As System.Windows.Forms.Label
    Friend WithEvents lblSer As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dtpFec As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents fecha As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PortalToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents mnuSigFol As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_ManAltaFolios))
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnBorrar = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtFolIni = New System.Windows.Forms.TextBox
        Me.cmnuFolio = New System.Windows.Forms.ContextMenu
        Me.mnuSigFol = New System.Windows.Forms.MenuItem
        Me.lblCan = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.btnGrabar = New System.Windows.Forms.Button
        Me.grdCdx = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Finicial = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Ffinal = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.CantidadY = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.NumApr = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.AnoApr = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.fecha = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.lblReg = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFolFin = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtNumApr = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblUltFol = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmbAnoApr = New System.Windows.Forms.ComboBox
        Me.lblSer = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.dtpFec = New System.Windows.Forms.DateTimePicker
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PortalToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.PicLogo = New System.Windows.Forms.PictureBox
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.imlToolBar.Images.SetKeyName(8, "")
        Me.imlToolBar.Images.SetKeyName(9, "")
        Me.imlToolBar.Images.SetKeyName(10, "")
        Me.imlToolBar.Images.SetKeyName(11, "")
        Me.imlToolBar.Images.SetKeyName(12, "")
        Me.imlToolBar.Images.SetKeyName(13, "")
        Me.imlToolBar.Images.SetKeyName(14, "")
        Me.imlToolBar.Images.SetKeyName(15, "logoSAT.jpg")
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'btnBorrar
        '
        Me.btnBorrar.Image = CType(resources.GetObject("btnBorrar.Image"), System.Drawing.Image)
        Me.btnBorrar.Location = New System.Drawing.Point(11, 87)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(24, 24)
        Me.btnBorrar.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.btnBorrar, "Borrar el registro")
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(8, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.TabIndex = 93
        Me.Label9.Text = "Inicial"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label9, "Folio Inicial")
        '
        'txtFolIni
        '
        Me.txtFolIni.ContextMenu = Me.cmnuFolio
        Me.txtFolIni.Location = New System.Drawing.Point(8, 40)
        Me.txtFolIni.MaxLength = 5
        Me.txtFolIni.Name = "txtFolIni"
        Me.txtFolIni.Size = New System.Drawing.Size(56, 20)
        Me.txtFolIni.TabIndex = 1
        Me.txtFolIni.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtFolIni, "Folio inicial.  Clic derecho para asignar siguiente folio")
        '
        'cmnuFolio
        '
        Me.cmnuFolio.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSigFol})
        '
        'mnuSigFol
        '
        Me.mnuSigFol.Index = 0
        Me.mnuSigFol.Text = "&Siguiente folio"
        '
        'lblCan
        '
        Me.lblCan.Location = New System.Drawing.Point(120, 40)
        Me.lblCan.Name = "lblCan"
        Me.lblCan.Size = New System.Drawing.Size(64, 20)
        Me.lblCan.TabIndex = 2
        Me.lblCan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblCan, "Cantidad de folios")
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(120, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 16)
        Me.Label14.TabIndex = 94
        Me.Label14.Text = "Cantidad"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label14, "Cantidad de folios")
        '
        'btnGrabar
        '
        Me.btnGrabar.Image = CType(resources.GetObject("btnGrabar.Image"), System.Drawing.Image)
        Me.btnGrabar.Location = New System.Drawing.Point(477, 87)
        Me.btnGrabar.Name = "btnGrabar"
        Me.btnGrabar.Size = New System.Drawing.Size(24, 24)
        Me.btnGrabar.TabIndex = 94
        Me.ToolTip1.SetToolTip(Me.btnGrabar, "Grabar el registro")
        '
        'grdCdx
        '
        Me.grdCdx.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCdx.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx.CaptionText = "Folios"
        Me.grdCdx.CaptionVisible = False
        Me.grdCdx.DataMember = ""
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(8, 16)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.ReadOnly = True
        Me.grdCdx.Size = New System.Drawing.Size(468, 483)
        Me.grdCdx.TabIndex = 0
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.ToolTip1.SetToolTip(Me.grdCdx, "Clic o doble clic en registro para modificar")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Finicial, Me.Ffinal, Me.CantidadY, Me.NumApr, Me.AnoApr, Me.fecha})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tblCdx"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Finicial
        '
        Me.Finicial.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Finicial.Format = ""
        Me.Finicial.FormatInfo = Nothing
        Me.Finicial.HeaderText = "F Inicial  ."
        Me.Finicial.MappingName = "aIni"
        Me.Finicial.NullText = ""
        Me.Finicial.ReadOnly = True
        Me.Finicial.Width = 60
        '
        'Ffinal
        '
        Me.Ffinal.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Ffinal.Format = "##0"
        Me.Ffinal.FormatInfo = Nothing
        Me.Ffinal.HeaderText = "F Final  ."
        Me.Ffinal.MappingName = "aFin"
        Me.Ffinal.NullText = ""
        Me.Ffinal.ReadOnly = True
        Me.Ffinal.Width = 60
        '
        'CantidadY
        '
        Me.CantidadY.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.CantidadY.Format = "##0"
        Me.CantidadY.FormatInfo = Nothing
        Me.CantidadY.HeaderText = "Cantidad  ."
        Me.CantidadY.MappingName = "aCan"
        Me.CantidadY.NullText = ""
        Me.CantidadY.ReadOnly = True
        Me.CantidadY.Width = 60
        '
        'NumApr
        '
        Me.NumApr.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumApr.Format = ""
        Me.NumApr.FormatInfo = Nothing
        Me.NumApr.HeaderText = "No. Aprob  "
        Me.NumApr.MappingName = "aApr"
        Me.NumApr.NullText = ""
        Me.NumApr.ReadOnly = True
        Me.NumApr.Width = 95
        '
        'AnoApr
        '
        Me.AnoApr.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.AnoApr.Format = ""
        Me.AnoApr.FormatInfo = Nothing
        Me.AnoApr.HeaderText = "Año Aprob"
        Me.AnoApr.MappingName = "aAno"
        Me.AnoApr.NullText = ""
        Me.AnoApr.ReadOnly = True
        Me.AnoApr.Width = 61
        '
        'fecha
        '
        Me.fecha.Format = ""
        Me.fecha.FormatInfo = Nothing
        Me.fecha.HeaderText = "Fecha"
        Me.fecha.MappingName = "aFec"
        Me.fecha.NullText = ""
        Me.fecha.Width = 70
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblReg.Location = New System.Drawing.Point(452, 626)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(32, 16)
        Me.lblReg.TabIndex = 98
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Número de aprobaciones")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.grdCdx)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 111)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(490, 508)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox3, "Agrupaciones")
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(64, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "Final"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label1, "Folio Final")
        '
        'txtFolFin
        '
        Me.txtFolFin.ContextMenu = Me.cmnuFolio
        Me.txtFolFin.Location = New System.Drawing.Point(64, 40)
        Me.txtFolFin.MaxLength = 5
        Me.txtFolFin.Name = "txtFolFin"
        Me.txtFolFin.Size = New System.Drawing.Size(56, 20)
        Me.txtFolFin.TabIndex = 99
        Me.txtFolFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtFolFin, "Folio inicial")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 16)
        Me.Label2.TabIndex = 101
        Me.Label2.Text = "Folios"
        Me.ToolTip1.SetToolTip(Me.Label2, "Folios para facturación electrónica")
        '
        'txtNumApr
        '
        Me.txtNumApr.ContextMenu = Me.cmnuFolio
        Me.txtNumApr.Location = New System.Drawing.Point(184, 40)
        Me.txtNumApr.MaxLength = 14
        Me.txtNumApr.Name = "txtNumApr"
        Me.txtNumApr.Size = New System.Drawing.Size(96, 20)
        Me.txtNumApr.TabIndex = 102
        Me.ToolTip1.SetToolTip(Me.txtNumApr, "Número de aprobación")
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(184, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 104
        Me.Label3.Text = "Número"
        Me.ToolTip1.SetToolTip(Me.Label3, "Número de aprobación")
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(280, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 105
        Me.Label4.Text = "Año"
        Me.ToolTip1.SetToolTip(Me.Label4, "Año de aprobación")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(184, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 16)
        Me.Label5.TabIndex = 106
        Me.Label5.Text = "Aprobación"
        Me.ToolTip1.SetToolTip(Me.Label5, "Número y año de aprobación")
        '
        'lblUltFol
        '
        Me.lblUltFol.Location = New System.Drawing.Point(364, 642)
        Me.lblUltFol.Name = "lblUltFol"
        Me.lblUltFol.Size = New System.Drawing.Size(64, 20)
        Me.lblUltFol.TabIndex = 99
        Me.lblUltFol.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblUltFol, "Ultimo folio")
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(364, 626)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 16)
        Me.Label7.TabIndex = 100
        Me.Label7.Text = "Ultimo folio"
        Me.ToolTip1.SetToolTip(Me.Label7, "Ultimo folio")
        '
        'cmbAnoApr
        '
        Me.cmbAnoApr.Location = New System.Drawing.Point(280, 40)
        Me.cmbAnoApr.Name = "cmbAnoApr"
        Me.cmbAnoApr.Size = New System.Drawing.Size(48, 21)
        Me.cmbAnoApr.TabIndex = 101
        Me.cmbAnoApr.Text = "2010"
        Me.ToolTip1.SetToolTip(Me.cmbAnoApr, "Año de aprobación")
        '
        'lblSer
        '
        Me.lblSer.Location = New System.Drawing.Point(292, 642)
        Me.lblSer.Name = "lblSer"
        Me.lblSer.Size = New System.Drawing.Size(64, 20)
        Me.lblSer.TabIndex = 101
        Me.lblSer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblSer, "Ultimo folio")
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(292, 626)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 16)
        Me.Label8.TabIndex = 102
        Me.Label8.Text = "Serie"
        Me.ToolTip1.SetToolTip(Me.Label8, "Serie")
        '
        'dtpFec
        '
        Me.dtpFec.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFec.Location = New System.Drawing.Point(328, 40)
        Me.dtpFec.Name = "dtpFec"
        Me.dtpFec.Size = New System.Drawing.Size(88, 20)
        Me.dtpFec.TabIndex = 107
        Me.ToolTip1.SetToolTip(Me.dtpFec, "Fecha de facturación")
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(328, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 16)
        Me.Label10.TabIndex = 108
        Me.Label10.Text = "Fecha"
        Me.ToolTip1.SetToolTip(Me.Label10, "Fecha de aprobación")
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label10)
        Me.GroupBox9.Controls.Add(Me.dtpFec)
        Me.GroupBox9.Controls.Add(Me.Label5)
        Me.GroupBox9.Controls.Add(Me.Label4)
        Me.GroupBox9.Controls.Add(Me.Label3)
        Me.GroupBox9.Controls.Add(Me.txtNumApr)
        Me.GroupBox9.Controls.Add(Me.Label2)
        Me.GroupBox9.Controls.Add(Me.Label1)
        Me.GroupBox9.Controls.Add(Me.txtFolFin)
        Me.GroupBox9.Controls.Add(Me.Label9)
        Me.GroupBox9.Controls.Add(Me.txtFolIni)
        Me.GroupBox9.Controls.Add(Me.lblCan)
        Me.GroupBox9.Controls.Add(Me.Label14)
        Me.GroupBox9.Controls.Add(Me.cmbAnoApr)
        Me.GroupBox9.Location = New System.Drawing.Point(43, 47)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(428, 64)
        Me.GroupBox9.TabIndex = 1
        Me.GroupBox9.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.NuevoToolStripButton, Me.ImprimirToolStripButton, Me.PortalToolStripButton, Me.ToolStripSeparator1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(510, 44)
        Me.ToolStrip1.TabIndex = 151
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(19, 640)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 242
        Me.PicLogo.TabStop = False
        '
        'frmRfc_ManAltaFolios
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(510, 668)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblSer)
        Me.Controls.Add(Me.lblUltFol)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnGrabar)
        Me.Controls.Add(Me.btnBorrar)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_ManAltaFolios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Alta de Folios"
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
