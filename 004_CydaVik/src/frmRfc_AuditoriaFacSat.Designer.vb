<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_AuditoriaFacSat
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_AuditoriaFacSat))
        Me.lblRfcEmisor = New System.Windows.Forms.TextBox
        Me.dtpInicial = New System.Windows.Forms.DateTimePicker
        Me.dtpFinal = New System.Windows.Forms.DateTimePicker
        Me.btnLeer = New System.Windows.Forms.Button
        Me.dgvList = New System.Windows.Forms.DataGridView
        Me.chkProd = New System.Windows.Forms.CheckBox
        Me.lblFolios = New System.Windows.Forms.Label
        Me.lblTimSat = New System.Windows.Forms.Label
        Me.lblTotCanc = New System.Windows.Forms.Label
        Me.txbRFCReceptor = New System.Windows.Forms.TextBox
        Me.txbSerie = New System.Windows.Forms.TextBox
        Me.txbFolio = New System.Windows.Forms.TextBox
        Me.lblFolSat = New System.Windows.Forms.Label
        Me.lblUUID = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnCanc = New System.Windows.Forms.Button
        Me.btnAudit = New System.Windows.Forms.Button
        Me.PBar1 = New System.Windows.Forms.ProgressBar
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblFolSatT = New System.Windows.Forms.Label
        Me.lblTimSatT = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSerie = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.grdCdx = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.cmbMes = New System.Windows.Forms.ComboBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.PortalToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.InstructivoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ImprimirAudToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.Fol = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Ser = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.RfcRec = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.NomRec = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.FecEmi = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.FecTim = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Tot = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Uuid = New CydaVik.DataGridTextBoxColumnNoActiveCell
        CType(Me.dgvList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblRfcEmisor
        '
        Me.lblRfcEmisor.Enabled = False
        Me.lblRfcEmisor.Location = New System.Drawing.Point(180, 25)
        Me.lblRfcEmisor.Name = "lblRfcEmisor"
        Me.lblRfcEmisor.Size = New System.Drawing.Size(88, 20)
        Me.lblRfcEmisor.TabIndex = 0
        Me.lblRfcEmisor.Text = "AAA010101AAA"
        Me.lblRfcEmisor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.lblRfcEmisor, "Rfc del emisor")
        '
        'dtpInicial
        '
        Me.dtpInicial.Enabled = False
        Me.dtpInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInicial.Location = New System.Drawing.Point(4, 25)
        Me.dtpInicial.Name = "dtpInicial"
        Me.dtpInicial.Size = New System.Drawing.Size(88, 20)
        Me.dtpInicial.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.dtpInicial, "Fecha inicial de facturación")
        '
        'dtpFinal
        '
        Me.dtpFinal.Enabled = False
        Me.dtpFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFinal.Location = New System.Drawing.Point(92, 25)
        Me.dtpFinal.Name = "dtpFinal"
        Me.dtpFinal.Size = New System.Drawing.Size(88, 20)
        Me.dtpFinal.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.dtpFinal, "Fecha final de facturación")
        '
        'btnLeer
        '
        Me.btnLeer.BackgroundImage = CType(resources.GetObject("btnLeer.BackgroundImage"), System.Drawing.Image)
        Me.btnLeer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnLeer.Location = New System.Drawing.Point(601, 599)
        Me.btnLeer.Name = "btnLeer"
        Me.btnLeer.Size = New System.Drawing.Size(127, 46)
        Me.btnLeer.TabIndex = 3
        Me.btnLeer.Text = "Leer facturas del SAT"
        Me.ToolTip1.SetToolTip(Me.btnLeer, "Leer facturas timbradas en el SAT")
        Me.btnLeer.UseVisualStyleBackColor = True
        Me.btnLeer.Visible = False
        '
        'dgvList
        '
        Me.dgvList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvList.Location = New System.Drawing.Point(206, 631)
        Me.dgvList.Name = "dgvList"
        Me.dgvList.Size = New System.Drawing.Size(18, 14)
        Me.dgvList.TabIndex = 4
        Me.dgvList.Visible = False
        '
        'chkProd
        '
        Me.chkProd.AutoSize = True
        Me.chkProd.Checked = True
        Me.chkProd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProd.Location = New System.Drawing.Point(227, 629)
        Me.chkProd.Name = "chkProd"
        Me.chkProd.Size = New System.Drawing.Size(50, 17)
        Me.chkProd.TabIndex = 8
        Me.chkProd.Text = "Prod"
        Me.chkProd.UseVisualStyleBackColor = True
        Me.chkProd.Visible = False
        '
        'lblFolios
        '
        Me.lblFolios.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFolios.Location = New System.Drawing.Point(174, 625)
        Me.lblFolios.Name = "lblFolios"
        Me.lblFolios.Size = New System.Drawing.Size(17, 20)
        Me.lblFolios.TabIndex = 9
        Me.lblFolios.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFolios.Visible = False
        '
        'lblTimSat
        '
        Me.lblTimSat.Location = New System.Drawing.Point(4, 24)
        Me.lblTimSat.Name = "lblTimSat"
        Me.lblTimSat.Size = New System.Drawing.Size(107, 18)
        Me.lblTimSat.TabIndex = 10
        Me.lblTimSat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTimSat, "Importe de facturas no registradas en contabilidad")
        '
        'lblTotCanc
        '
        Me.lblTotCanc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotCanc.Location = New System.Drawing.Point(193, 627)
        Me.lblTotCanc.Name = "lblTotCanc"
        Me.lblTotCanc.Size = New System.Drawing.Size(10, 18)
        Me.lblTotCanc.TabIndex = 11
        Me.lblTotCanc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTotCanc.Visible = False
        '
        'txbRFCReceptor
        '
        Me.txbRFCReceptor.Location = New System.Drawing.Point(144, 625)
        Me.txbRFCReceptor.Name = "txbRFCReceptor"
        Me.txbRFCReceptor.Size = New System.Drawing.Size(14, 20)
        Me.txbRFCReceptor.TabIndex = 12
        Me.txbRFCReceptor.Visible = False
        '
        'txbSerie
        '
        Me.txbSerie.Location = New System.Drawing.Point(129, 624)
        Me.txbSerie.Name = "txbSerie"
        Me.txbSerie.Size = New System.Drawing.Size(14, 20)
        Me.txbSerie.TabIndex = 16
        Me.txbSerie.Visible = False
        '
        'txbFolio
        '
        Me.txbFolio.Location = New System.Drawing.Point(159, 625)
        Me.txbFolio.Name = "txbFolio"
        Me.txbFolio.Size = New System.Drawing.Size(13, 20)
        Me.txbFolio.TabIndex = 14
        Me.txbFolio.Visible = False
        '
        'lblFolSat
        '
        Me.lblFolSat.Location = New System.Drawing.Point(111, 24)
        Me.lblFolSat.Name = "lblFolSat"
        Me.lblFolSat.Size = New System.Drawing.Size(60, 18)
        Me.lblFolSat.TabIndex = 18
        Me.lblFolSat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblFolSat, "Folios no regsitrados en contabilidad")
        '
        'lblUUID
        '
        Me.lblUUID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUUID.Location = New System.Drawing.Point(114, 622)
        Me.lblUUID.Name = "lblUUID"
        Me.lblUUID.Size = New System.Drawing.Size(14, 23)
        Me.lblUUID.TabIndex = 19
        Me.lblUUID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblUUID.Visible = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(4, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 16)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Importe"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(111, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 16)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "Folios"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "REFRESH.ICO")
        Me.imlToolBar.Images.SetKeyName(4, "Sat2.jpg")
        Me.imlToolBar.Images.SetKeyName(5, "pdf_review.gif")
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 9)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 16)
        Me.Label10.TabIndex = 52
        Me.Label10.Text = "Fecha inicial"
        Me.ToolTip1.SetToolTip(Me.Label10, "Fecha inicial de facturación")
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(92, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.TabIndex = 53
        Me.Label11.Text = "Fecha final"
        Me.ToolTip1.SetToolTip(Me.Label11, "Fecha final de facturación")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(180, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Rfc Emisor"
        Me.ToolTip1.SetToolTip(Me.Label1, "Rfc del emisor")
        '
        'btnCanc
        '
        Me.btnCanc.BackgroundImage = CType(resources.GetObject("btnCanc.BackgroundImage"), System.Drawing.Image)
        Me.btnCanc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCanc.ForeColor = System.Drawing.Color.Black
        Me.btnCanc.Location = New System.Drawing.Point(867, 599)
        Me.btnCanc.Name = "btnCanc"
        Me.btnCanc.Size = New System.Drawing.Size(127, 46)
        Me.btnCanc.TabIndex = 56
        Me.btnCanc.Text = "Cancelar facturas en el SAT"
        Me.ToolTip1.SetToolTip(Me.btnCanc, "Cancelar facturas en el SAT")
        Me.btnCanc.UseVisualStyleBackColor = True
        '
        'btnAudit
        '
        Me.btnAudit.BackgroundImage = CType(resources.GetObject("btnAudit.BackgroundImage"), System.Drawing.Image)
        Me.btnAudit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAudit.Location = New System.Drawing.Point(734, 599)
        Me.btnAudit.Name = "btnAudit"
        Me.btnAudit.Size = New System.Drawing.Size(127, 46)
        Me.btnAudit.TabIndex = 57
        Me.btnAudit.Text = "Auditar facturas SAT vs BD"
        Me.ToolTip1.SetToolTip(Me.btnAudit, "Auditar facturas timbradas en el SAT contra lo registrado en contabilidad")
        Me.btnAudit.UseVisualStyleBackColor = True
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 646)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(1000, 16)
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.TabIndex = 138
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 16)
        Me.Label2.TabIndex = 140
        Me.Label2.Text = "Mes"
        Me.ToolTip1.SetToolTip(Me.Label2, "Mes")
        '
        'lblFolSatT
        '
        Me.lblFolSatT.Location = New System.Drawing.Point(743, 567)
        Me.lblFolSatT.Name = "lblFolSatT"
        Me.lblFolSatT.Size = New System.Drawing.Size(60, 18)
        Me.lblFolSatT.TabIndex = 144
        Me.lblFolSatT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblFolSatT, "Folios en SAT")
        Me.lblFolSatT.Visible = False
        '
        'lblTimSatT
        '
        Me.lblTimSatT.Location = New System.Drawing.Point(636, 567)
        Me.lblTimSatT.Name = "lblTimSatT"
        Me.lblTimSatT.Size = New System.Drawing.Size(107, 18)
        Me.lblTimSatT.TabIndex = 143
        Me.lblTimSatT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTimSatT, "Timbrado en SAT")
        Me.lblTimSatT.Visible = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(268, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 16)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "Serie"
        Me.ToolTip1.SetToolTip(Me.Label3, "Serie")
        '
        'txtSerie
        '
        Me.txtSerie.Enabled = False
        Me.txtSerie.Location = New System.Drawing.Point(268, 25)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(63, 20)
        Me.txtSerie.TabIndex = 56
        Me.txtSerie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtSerie, "Serie")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtSerie)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.dtpInicial)
        Me.GroupBox2.Controls.Add(Me.dtpFinal)
        Me.GroupBox2.Controls.Add(Me.lblRfcEmisor)
        Me.GroupBox2.Location = New System.Drawing.Point(72, 540)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(339, 49)
        Me.GroupBox2.TabIndex = 54
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.grdCdx)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 47)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(994, 492)
        Me.GroupBox3.TabIndex = 55
        Me.GroupBox3.TabStop = False
        '
        'grdCdx
        '
        Me.grdCdx.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCdx.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx.CaptionVisible = False
        Me.grdCdx.DataMember = ""
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(6, 12)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.ReadOnly = True
        Me.grdCdx.Size = New System.Drawing.Size(982, 474)
        Me.grdCdx.TabIndex = 5
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Fol, Me.Ser, Me.RfcRec, Me.NomRec, Me.FecEmi, Me.FecTim, Me.Tot, Me.Uuid})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabCdx"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'cmbMes
        '
        Me.cmbMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMes.FormattingEnabled = True
        Me.cmbMes.Items.AddRange(New Object() {"Ene", "Feb", "Mar", "Abr", "May", "Jun", "Jul", "Ago", "Sep", "Oct", "Nov", "Dic"})
        Me.cmbMes.Location = New System.Drawing.Point(4, 24)
        Me.cmbMes.Name = "cmbMes"
        Me.cmbMes.Size = New System.Drawing.Size(44, 21)
        Me.cmbMes.TabIndex = 139
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cmbMes)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 540)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(54, 49)
        Me.GroupBox4.TabIndex = 141
        Me.GroupBox4.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lblFolSat)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.lblTimSat)
        Me.GroupBox5.Location = New System.Drawing.Point(810, 543)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(178, 46)
        Me.GroupBox5.TabIndex = 142
        Me.GroupBox5.TabStop = False
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(8, 628)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 202
        Me.PicLogo.TabStop = False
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
        '
        'PortalToolStripButton
        '
        Me.PortalToolStripButton.Image = CType(resources.GetObject("PortalToolStripButton.Image"), System.Drawing.Image)
        Me.PortalToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PortalToolStripButton.Name = "PortalToolStripButton"
        Me.PortalToolStripButton.Size = New System.Drawing.Size(42, 41)
        Me.PortalToolStripButton.Text = "&Portal"
        Me.PortalToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PortalToolStripButton.ToolTipText = "Portal Sat"
        '
        'InstructivoToolStripButton
        '
        Me.InstructivoToolStripButton.Image = CType(resources.GetObject("InstructivoToolStripButton.Image"), System.Drawing.Image)
        Me.InstructivoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InstructivoToolStripButton.Name = "InstructivoToolStripButton"
        Me.InstructivoToolStripButton.Size = New System.Drawing.Size(67, 41)
        Me.InstructivoToolStripButton.Text = "&Instructivo"
        Me.InstructivoToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.InstructivoToolStripButton.ToolTipText = "Instrutivo de como cancelar facturas en el SAT"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'ImprimirAudToolStripButton1
        '
        Me.ImprimirAudToolStripButton1.Image = CType(resources.GetObject("ImprimirAudToolStripButton1.Image"), System.Drawing.Image)
        Me.ImprimirAudToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImprimirAudToolStripButton1.Name = "ImprimirAudToolStripButton1"
        Me.ImprimirAudToolStripButton1.Size = New System.Drawing.Size(57, 41)
        Me.ImprimirAudToolStripButton1.Text = "&Imprimir"
        Me.ImprimirAudToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ImprimirAudToolStripButton1.ToolTipText = "Imprimir"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.NuevoToolStripButton, Me.ImprimirAudToolStripButton1, Me.ToolStripSeparator3, Me.PortalToolStripButton, Me.InstructivoToolStripButton, Me.ToolStripSeparator1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1000, 44)
        Me.ToolStrip1.TabIndex = 151
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Fol
        '
        Me.Fol.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Fol.Format = ""
        Me.Fol.FormatInfo = Nothing
        Me.Fol.HeaderText = "Folio"
        Me.Fol.MappingName = "aFol"
        Me.Fol.NullText = ""
        Me.Fol.ReadOnly = True
        Me.Fol.Width = 55
        '
        'Ser
        '
        Me.Ser.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Ser.Format = ""
        Me.Ser.FormatInfo = Nothing
        Me.Ser.HeaderText = "Ser"
        Me.Ser.MappingName = "aSer"
        Me.Ser.NullText = ""
        Me.Ser.ReadOnly = True
        Me.Ser.Width = 30
        '
        'RfcRec
        '
        Me.RfcRec.Format = ""
        Me.RfcRec.FormatInfo = Nothing
        Me.RfcRec.HeaderText = "Rfc receptor"
        Me.RfcRec.MappingName = "aRfcRec"
        Me.RfcRec.NullText = ""
        Me.RfcRec.ReadOnly = True
        Me.RfcRec.Width = 90
        '
        'NomRec
        '
        Me.NomRec.Format = ""
        Me.NomRec.FormatInfo = Nothing
        Me.NomRec.HeaderText = "Nombre del receptor"
        Me.NomRec.MappingName = "aNomRec"
        Me.NomRec.NullText = ""
        Me.NomRec.ReadOnly = True
        Me.NomRec.Width = 199
        '
        'FecEmi
        '
        Me.FecEmi.Format = ""
        Me.FecEmi.FormatInfo = Nothing
        Me.FecEmi.HeaderText = " Fecha de emisión"
        Me.FecEmi.MappingName = "aFecEmi"
        Me.FecEmi.NullText = ""
        Me.FecEmi.ReadOnly = True
        Me.FecEmi.Width = 124
        '
        'FecTim
        '
        Me.FecTim.Format = ""
        Me.FecTim.FormatInfo = Nothing
        Me.FecTim.HeaderText = " Fecha de timbrado"
        Me.FecTim.MappingName = "aFecTim"
        Me.FecTim.NullText = ""
        Me.FecTim.ReadOnly = True
        Me.FecTim.Width = 124
        '
        'Tot
        '
        Me.Tot.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Tot.Format = "#,##0.00"
        Me.Tot.FormatInfo = Nothing
        Me.Tot.HeaderText = "Total  ."
        Me.Tot.MappingName = "aTot"
        Me.Tot.NullText = ""
        Me.Tot.ReadOnly = True
        Me.Tot.Width = 75
        '
        'Uuid
        '
        Me.Uuid.Format = ""
        Me.Uuid.FormatInfo = Nothing
        Me.Uuid.HeaderText = "Uuid"
        Me.Uuid.MappingName = "aUuid"
        Me.Uuid.NullText = ""
        Me.Uuid.ReadOnly = True
        Me.Uuid.Width = 229
        '
        'frmRfc_AuditoriaFacSat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 662)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.lblFolSatT)
        Me.Controls.Add(Me.lblTimSatT)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.dgvList)
        Me.Controls.Add(Me.PBar1)
        Me.Controls.Add(Me.btnAudit)
        Me.Controls.Add(Me.btnCanc)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblTotCanc)
        Me.Controls.Add(Me.lblUUID)
        Me.Controls.Add(Me.txbSerie)
        Me.Controls.Add(Me.txbFolio)
        Me.Controls.Add(Me.txbRFCReceptor)
        Me.Controls.Add(Me.lblFolios)
        Me.Controls.Add(Me.chkProd)
        Me.Controls.Add(Me.btnLeer)
        Me.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_AuditoriaFacSat"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Auditoría de facturas timbradas en SAT"
        CType(Me.dgvList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblRfcEmisor As System.Windows.Forms.TextBox
    Friend WithEvents dtpInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnLeer As System.Windows.Forms.Button
    Friend WithEvents dgvList As System.Windows.Forms.DataGridView
    Friend WithEvents chkProd As System.Windows.Forms.CheckBox
    Friend WithEvents lblFolios As System.Windows.Forms.Label
    Friend WithEvents lblTimSat As System.Windows.Forms.Label
    Friend WithEvents lblTotCanc As System.Windows.Forms.Label
    Friend WithEvents txbRFCReceptor As System.Windows.Forms.TextBox
    Friend WithEvents txbSerie As System.Windows.Forms.TextBox
    Friend WithEvents txbFolio As System.Windows.Forms.TextBox
    Friend WithEvents lblFolSat As System.Windows.Forms.Label
    Friend WithEvents lblUUID As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents Iniciar As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCanc As System.Windows.Forms.Button
    Friend WithEvents btnAudit As System.Windows.Forms.Button
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Fol As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Ser As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents RfcRec As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomRec As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents FecTim As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Tot As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents cmbMes As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Uuid As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents FecEmi As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Inicializar2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFolSatT As System.Windows.Forms.Label
    Friend WithEvents lblTimSatT As System.Windows.Forms.Label
    Friend WithEvents txtSerie As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PortalToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents InstructivoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImprimirAudToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
End Class
