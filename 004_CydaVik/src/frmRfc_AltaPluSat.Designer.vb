<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_AltaPluSat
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_AltaPluSat))
        Me.lblNegBco = New System.Windows.Forms.Label
        Me.txtPlu = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkVal = New System.Windows.Forms.CheckBox
        Me.grdCdx = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Plu = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Desc = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.CveSat = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.UniSat = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.TabIva = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.txtDes = New ControlTextBoxStringNup.clase_TextBoxStringNup
        Me.lblTabIva = New System.Windows.Forms.Label
        Me.txtTabIva = New System.Windows.Forms.TextBox
        Me.cmnuIva = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarTablaDeIvaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.txtUniSat = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtCveSat = New System.Windows.Forms.TextBox
        Me.lblReg = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PBar1 = New System.Windows.Forms.ProgressBar
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CortarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ClaveSatToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.BuscadorSatToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.TutorialSatToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.UnidadesSatStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ActualizarPlusToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.GrupoToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.CveUniToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuIva.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblNegBco
        '
        Me.lblNegBco.Location = New System.Drawing.Point(11, 18)
        Me.lblNegBco.Name = "lblNegBco"
        Me.lblNegBco.Size = New System.Drawing.Size(85, 20)
        Me.lblNegBco.TabIndex = 79
        Me.lblNegBco.Text = "Número de Plu"
        Me.lblNegBco.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPlu
        '
        Me.txtPlu.Location = New System.Drawing.Point(96, 18)
        Me.txtPlu.MaxLength = 5
        Me.txtPlu.Name = "txtPlu"
        Me.txtPlu.Size = New System.Drawing.Size(39, 20)
        Me.txtPlu.TabIndex = 0
        Me.txtPlu.Text = "31105"
        Me.ToolTip1.SetToolTip(Me.txtPlu, "Plu ")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkVal)
        Me.GroupBox1.Controls.Add(Me.grdCdx)
        Me.GroupBox1.Controls.Add(Me.txtDes)
        Me.GroupBox1.Controls.Add(Me.lblTabIva)
        Me.GroupBox1.Controls.Add(Me.txtTabIva)
        Me.GroupBox1.Controls.Add(Me.txtUniSat)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtCveSat)
        Me.GroupBox1.Controls.Add(Me.txtPlu)
        Me.GroupBox1.Controls.Add(Me.lblNegBco)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(759, 385)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'chkVal
        '
        Me.chkVal.AutoSize = True
        Me.chkVal.ForeColor = System.Drawing.Color.Red
        Me.chkVal.Location = New System.Drawing.Point(11, 351)
        Me.chkVal.Name = "chkVal"
        Me.chkVal.Size = New System.Drawing.Size(243, 17)
        Me.chkVal.TabIndex = 117
        Me.chkVal.Text = "Exhibir registros sin CveSat o UniSat asignada"
        Me.chkVal.UseVisualStyleBackColor = True
        '
        'grdCdx
        '
        Me.grdCdx.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCdx.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx.CaptionVisible = False
        Me.grdCdx.DataMember = ""
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(308, 18)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.ReadOnly = True
        Me.grdCdx.Size = New System.Drawing.Size(442, 361)
        Me.grdCdx.TabIndex = 57
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Plu, Me.Desc, Me.CveSat, Me.UniSat, Me.TabIva})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabTab"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Plu
        '
        Me.Plu.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Plu.Format = ""
        Me.Plu.FormatInfo = Nothing
        Me.Plu.HeaderText = "Plu"
        Me.Plu.MappingName = "aCve"
        Me.Plu.NullText = ""
        Me.Plu.ReadOnly = True
        Me.Plu.Width = 50
        '
        'Desc
        '
        Me.Desc.Format = ""
        Me.Desc.FormatInfo = Nothing
        Me.Desc.HeaderText = "Descripción del Plu"
        Me.Desc.MappingName = "aDes"
        Me.Desc.NullText = ""
        Me.Desc.ReadOnly = True
        Me.Desc.Width = 175
        '
        'CveSat
        '
        Me.CveSat.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.CveSat.Format = ""
        Me.CveSat.FormatInfo = Nothing
        Me.CveSat.HeaderText = "CveSat"
        Me.CveSat.MappingName = "aCveSat"
        Me.CveSat.NullText = ""
        Me.CveSat.ReadOnly = True
        Me.CveSat.Width = 60
        '
        'UniSat
        '
        Me.UniSat.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.UniSat.Format = ""
        Me.UniSat.FormatInfo = Nothing
        Me.UniSat.HeaderText = "UniSat"
        Me.UniSat.MappingName = "aUniSat"
        Me.UniSat.NullText = ""
        Me.UniSat.ReadOnly = True
        Me.UniSat.Width = 50
        '
        'TabIva
        '
        Me.TabIva.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.TabIva.Format = ""
        Me.TabIva.FormatInfo = Nothing
        Me.TabIva.HeaderText = "TabIva"
        Me.TabIva.MappingName = "aTabIva"
        Me.TabIva.NullText = ""
        Me.TabIva.ReadOnly = True
        Me.TabIva.Width = 50
        '
        'txtDes
        '
        Me.txtDes.Location = New System.Drawing.Point(96, 38)
        Me.txtDes.MaxLength = 200
        Me.txtDes.Name = "txtDes"
        Me.txtDes.Size = New System.Drawing.Size(200, 20)
        Me.txtDes.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtDes, "Descripción")
        '
        'lblTabIva
        '
        Me.lblTabIva.Location = New System.Drawing.Point(111, 98)
        Me.lblTabIva.Name = "lblTabIva"
        Me.lblTabIva.Size = New System.Drawing.Size(66, 20)
        Me.lblTabIva.TabIndex = 116
        Me.lblTabIva.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTabIva
        '
        Me.txtTabIva.ContextMenuStrip = Me.cmnuIva
        Me.txtTabIva.Location = New System.Drawing.Point(96, 98)
        Me.txtTabIva.MaxLength = 1
        Me.txtTabIva.Name = "txtTabIva"
        Me.txtTabIva.Size = New System.Drawing.Size(14, 20)
        Me.txtTabIva.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtTabIva, "Clic derecho para consultar tabla de Ivas")
        '
        'cmnuIva
        '
        Me.cmnuIva.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarTablaDeIvaToolStripMenuItem})
        Me.cmnuIva.Name = "cmnuIva"
        Me.cmnuIva.Size = New System.Drawing.Size(194, 26)
        '
        'ConsultarTablaDeIvaToolStripMenuItem
        '
        Me.ConsultarTablaDeIvaToolStripMenuItem.Name = "ConsultarTablaDeIvaToolStripMenuItem"
        Me.ConsultarTablaDeIvaToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.ConsultarTablaDeIvaToolStripMenuItem.Text = "&Consultar tabla de ivas"
        '
        'txtUniSat
        '
        Me.txtUniSat.Location = New System.Drawing.Point(96, 78)
        Me.txtUniSat.MaxLength = 3
        Me.txtUniSat.Name = "txtUniSat"
        Me.txtUniSat.Size = New System.Drawing.Size(36, 20)
        Me.txtUniSat.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtUniSat, "Clave de unidad Sat")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(11, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 20)
        Me.Label4.TabIndex = 112
        Me.Label4.Text = "Descripción"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(11, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 20)
        Me.Label3.TabIndex = 111
        Me.Label3.Text = "Tabla de iva"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(11, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 20)
        Me.Label2.TabIndex = 110
        Me.Label2.Text = "Unidad Sat"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 20)
        Me.Label1.TabIndex = 81
        Me.Label1.Text = "Producto Sat"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCveSat
        '
        Me.txtCveSat.Location = New System.Drawing.Point(96, 58)
        Me.txtCveSat.MaxLength = 8
        Me.txtCveSat.Name = "txtCveSat"
        Me.txtCveSat.Size = New System.Drawing.Size(56, 20)
        Me.txtCveSat.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCveSat, "Clave de producto Sat")
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblReg.Location = New System.Drawing.Point(724, 435)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(38, 16)
        Me.lblReg.TabIndex = 109
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Número de registros")
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 474)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(777, 16)
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.TabIndex = 110
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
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
        Me.imlToolBar.Images.SetKeyName(12, "Sat.gif")
        Me.imlToolBar.Images.SetKeyName(13, "Sat.ico")
        Me.imlToolBar.Images.SetKeyName(14, "pdf_review.gif")
        Me.imlToolBar.Images.SetKeyName(15, "YouTube.jpg")
        Me.imlToolBar.Images.SetKeyName(16, "Sat2.jpg")
        Me.imlToolBar.Images.SetKeyName(17, "ATLConsumer.ico")
        Me.imlToolBar.Images.SetKeyName(18, "CONVERT3.ICO")
        Me.imlToolBar.Images.SetKeyName(19, "TRANS.ICO")
        Me.imlToolBar.Images.SetKeyName(20, "Beer Mug.ico")
        Me.imlToolBar.Images.SetKeyName(21, "BaseDeDatos.jpg")
        Me.imlToolBar.Images.SetKeyName(22, "BaseDeDatos.ico")
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(12, 446)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 207
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripButton, Me.GuardarToolStripButton, Me.CortarToolStripButton, Me.ToolStripSeparator3, Me.ClaveSatToolStripButton1, Me.BuscadorSatToolStripButton1, Me.TutorialSatToolStripButton2, Me.UnidadesSatStripButton3, Me.ToolStripSeparator1, Me.ActualizarPlusToolStripButton1, Me.GrupoToolStripButton1, Me.CveUniToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(777, 44)
        Me.ToolStrip1.TabIndex = 208
        Me.ToolStrip1.Text = "ToolStrip1"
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
        'CortarToolStripButton
        '
        Me.CortarToolStripButton.Image = CType(resources.GetObject("CortarToolStripButton.Image"), System.Drawing.Image)
        Me.CortarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CortarToolStripButton.Name = "CortarToolStripButton"
        Me.CortarToolStripButton.Size = New System.Drawing.Size(43, 41)
        Me.CortarToolStripButton.Text = "&Borrar"
        Me.CortarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
        '
        'ClaveSatToolStripButton1
        '
        Me.ClaveSatToolStripButton1.Image = CType(resources.GetObject("ClaveSatToolStripButton1.Image"), System.Drawing.Image)
        Me.ClaveSatToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ClaveSatToolStripButton1.Name = "ClaveSatToolStripButton1"
        Me.ClaveSatToolStripButton1.Size = New System.Drawing.Size(40, 41)
        Me.ClaveSatToolStripButton1.Text = "&Clave"
        Me.ClaveSatToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ClaveSatToolStripButton1.ToolTipText = "Consultar catálogo de claves SAT"
        '
        'BuscadorSatToolStripButton1
        '
        Me.BuscadorSatToolStripButton1.Image = CType(resources.GetObject("BuscadorSatToolStripButton1.Image"), System.Drawing.Image)
        Me.BuscadorSatToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BuscadorSatToolStripButton1.Name = "BuscadorSatToolStripButton1"
        Me.BuscadorSatToolStripButton1.Size = New System.Drawing.Size(60, 41)
        Me.BuscadorSatToolStripButton1.Text = "B&uscador"
        Me.BuscadorSatToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BuscadorSatToolStripButton1.ToolTipText = "Buscador SAT"
        '
        'TutorialSatToolStripButton2
        '
        Me.TutorialSatToolStripButton2.Image = CType(resources.GetObject("TutorialSatToolStripButton2.Image"), System.Drawing.Image)
        Me.TutorialSatToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TutorialSatToolStripButton2.Name = "TutorialSatToolStripButton2"
        Me.TutorialSatToolStripButton2.Size = New System.Drawing.Size(52, 41)
        Me.TutorialSatToolStripButton2.Text = "&Tutorial"
        Me.TutorialSatToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.TutorialSatToolStripButton2.ToolTipText = "Tutorial SAT"
        '
        'UnidadesSatStripButton3
        '
        Me.UnidadesSatStripButton3.Image = CType(resources.GetObject("UnidadesSatStripButton3.Image"), System.Drawing.Image)
        Me.UnidadesSatStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnidadesSatStripButton3.Name = "UnidadesSatStripButton3"
        Me.UnidadesSatStripButton3.Size = New System.Drawing.Size(49, 41)
        Me.UnidadesSatStripButton3.Text = "&Unidad"
        Me.UnidadesSatStripButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.UnidadesSatStripButton3.ToolTipText = "Consultar unidades SAT"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'ActualizarPlusToolStripButton1
        '
        Me.ActualizarPlusToolStripButton1.Image = CType(resources.GetObject("ActualizarPlusToolStripButton1.Image"), System.Drawing.Image)
        Me.ActualizarPlusToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ActualizarPlusToolStripButton1.Name = "ActualizarPlusToolStripButton1"
        Me.ActualizarPlusToolStripButton1.Size = New System.Drawing.Size(33, 41)
        Me.ActualizarPlusToolStripButton1.Text = "&Plus"
        Me.ActualizarPlusToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ActualizarPlusToolStripButton1.ToolTipText = "Actualizar catálogo de plus"
        '
        'GrupoToolStripButton1
        '
        Me.GrupoToolStripButton1.Image = CType(resources.GetObject("GrupoToolStripButton1.Image"), System.Drawing.Image)
        Me.GrupoToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GrupoToolStripButton1.Name = "GrupoToolStripButton1"
        Me.GrupoToolStripButton1.Size = New System.Drawing.Size(44, 41)
        Me.GrupoToolStripButton1.Text = "&Grupo"
        Me.GrupoToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.GrupoToolStripButton1.ToolTipText = "Actualizar clave y unidad SAT por grupo"
        '
        'CveUniToolStripButton1
        '
        Me.CveUniToolStripButton1.Image = CType(resources.GetObject("CveUniToolStripButton1.Image"), System.Drawing.Image)
        Me.CveUniToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CveUniToolStripButton1.Name = "CveUniToolStripButton1"
        Me.CveUniToolStripButton1.Size = New System.Drawing.Size(61, 41)
        Me.CveUniToolStripButton1.Text = "&Cve/Unid"
        Me.CveUniToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CveUniToolStripButton1.ToolTipText = "Actualizar clave y unidad SAT"
        Me.CveUniToolStripButton1.Visible = False
        '
        'frmRfc_AltaPluSat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(777, 490)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.PBar1)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_AltaPluSat"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Alta de Plus - Clave y unidad SAT"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuIva.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Grabar As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblNegBco As System.Windows.Forms.Label
    Friend WithEvents txtPlu As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCveSat As System.Windows.Forms.TextBox
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Plu As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Desc As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents Cancelar2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTabIva As System.Windows.Forms.Label
    Friend WithEvents txtTabIva As System.Windows.Forms.TextBox
    Friend WithEvents txtUniSat As System.Windows.Forms.TextBox
    Friend WithEvents txtDes As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents cmnuIva As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarTablaDeIvaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Act As System.Windows.Forms.ToolBarButton
    Friend WithEvents CveSat As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents UniSat As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents TabIva As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents chkVal As System.Windows.Forms.CheckBox
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GuardarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CortarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClaveSatToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents BuscadorSatToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TutorialSatToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents UnidadesSatStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ActualizarPlusToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents GrupoToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents CveUniToolStripButton1 As System.Windows.Forms.ToolStripButton

End Class
