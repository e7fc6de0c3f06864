<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRfc_AltaConceptos
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRfc_AltaConceptos))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtCtaPredial = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCveSat = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.cmsClaveSat = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarClaveSATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtUniSat = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.cmsConUniSat = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtUni = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ctxtUnitario = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.ctxtDescripcion = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtClaveConcepto = New System.Windows.Forms.TextBox()
        Me.cmnuConceptos = New System.Windows.Forms.ContextMenu()
        Me.mncConsultarConceptos = New System.Windows.Forms.MenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CortarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClaveSatToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.BuscadorSatToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.TutorialSatToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.UnidadesSatStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox1.SuspendLayout()
        Me.cmsClaveSat.SuspendLayout()
        Me.cmsConUniSat.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtCtaPredial)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txtCveSat)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtUniSat)
        Me.GroupBox1.Controls.Add(Me.txtUni)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.ctxtUnitario)
        Me.GroupBox1.Controls.Add(Me.ctxtDescripcion)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtClaveConcepto)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(370, 141)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtCtaPredial
        '
        Me.txtCtaPredial.Location = New System.Drawing.Point(99, 104)
        Me.txtCtaPredial.MaxLength = 12
        Me.txtCtaPredial.Name = "txtCtaPredial"
        Me.txtCtaPredial.Size = New System.Drawing.Size(82, 20)
        Me.txtCtaPredial.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtCtaPredial, "Cuenta predial")
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(24, 104)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(74, 20)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Cta predial"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(174, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 20)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Clave Sat"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCveSat
        '
        Me.txtCveSat.ContextMenuStrip = Me.cmsClaveSat
        Me.txtCveSat.Location = New System.Drawing.Point(241, 23)
        Me.txtCveSat.MaxLength = 8
        Me.txtCveSat.Name = "txtCveSat"
        Me.txtCveSat.Size = New System.Drawing.Size(58, 20)
        Me.txtCveSat.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCveSat, "Clave catálogo Sat")
        '
        'cmsClaveSat
        '
        Me.cmsClaveSat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarClaveSATToolStripMenuItem})
        Me.cmsClaveSat.Name = "cmsClaveSat"
        Me.cmsClaveSat.Size = New System.Drawing.Size(179, 26)
        '
        'ConsultarClaveSATToolStripMenuItem
        '
        Me.ConsultarClaveSATToolStripMenuItem.Name = "ConsultarClaveSATToolStripMenuItem"
        Me.ConsultarClaveSATToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.ConsultarClaveSATToolStripMenuItem.Text = "&Consultar clave SAT"
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(174, 64)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 20)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Unidad Sat"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUniSat
        '
        Me.txtUniSat.ContextMenuStrip = Me.cmsConUniSat
        Me.txtUniSat.Location = New System.Drawing.Point(241, 64)
        Me.txtUniSat.MaxLength = 3
        Me.txtUniSat.Name = "txtUniSat"
        Me.txtUniSat.Size = New System.Drawing.Size(33, 20)
        Me.txtUniSat.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtUniSat, "Unidad Sat")
        '
        'cmsConUniSat
        '
        Me.cmsConUniSat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.cmsConUniSat.Name = "cmsClaveSat"
        Me.cmsConUniSat.Size = New System.Drawing.Size(200, 26)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(199, 22)
        Me.ToolStripMenuItem1.Text = "&Consultar unidades SAT"
        '
        'txtUni
        '
        Me.txtUni.Location = New System.Drawing.Point(99, 64)
        Me.txtUni.MaxLength = 8
        Me.txtUni.Name = "txtUni"
        Me.txtUni.Size = New System.Drawing.Size(58, 20)
        Me.txtUni.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtUni, "Unidad")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(24, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(74, 20)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Unidad"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctxtUnitario
        '
        Me.ctxtUnitario.Location = New System.Drawing.Point(99, 84)
        Me.ctxtUnitario.MaxLength = 15
        Me.ctxtUnitario.Name = "ctxtUnitario"
        Me.ctxtUnitario.Size = New System.Drawing.Size(96, 20)
        Me.ctxtUnitario.TabIndex = 5
        Me.ctxtUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ctxtDescripcion
        '
        Me.ctxtDescripcion.Location = New System.Drawing.Point(99, 44)
        Me.ctxtDescripcion.MaxLength = 200
        Me.ctxtDescripcion.Name = "ctxtDescripcion"
        Me.ctxtDescripcion.Size = New System.Drawing.Size(248, 20)
        Me.ctxtDescripcion.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.ctxtDescripcion, "Descripción")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Importe"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Descripción"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Clave"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtClaveConcepto
        '
        Me.txtClaveConcepto.ContextMenu = Me.cmnuConceptos
        Me.txtClaveConcepto.Location = New System.Drawing.Point(99, 24)
        Me.txtClaveConcepto.MaxLength = 4
        Me.txtClaveConcepto.Name = "txtClaveConcepto"
        Me.txtClaveConcepto.Size = New System.Drawing.Size(40, 20)
        Me.txtClaveConcepto.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtClaveConcepto, "Clave del concepto")
        '
        'cmnuConceptos
        '
        Me.cmnuConceptos.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mncConsultarConceptos})
        '
        'mncConsultarConceptos
        '
        Me.mncConsultarConceptos.Index = 0
        Me.mncConsultarConceptos.Text = "Consultar conceptos"
        '
        'ImlToolBar
        '
        Me.ImlToolBar.ImageStream = CType(resources.GetObject("ImlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.ImlToolBar.Images.SetKeyName(0, "")
        Me.ImlToolBar.Images.SetKeyName(1, "")
        Me.ImlToolBar.Images.SetKeyName(2, "")
        Me.ImlToolBar.Images.SetKeyName(3, "")
        Me.ImlToolBar.Images.SetKeyName(4, "")
        Me.ImlToolBar.Images.SetKeyName(5, "")
        Me.ImlToolBar.Images.SetKeyName(6, "Sat.ico")
        Me.ImlToolBar.Images.SetKeyName(7, "preview.bmp")
        Me.ImlToolBar.Images.SetKeyName(8, "YouTube.jpg")
        Me.ImlToolBar.Images.SetKeyName(9, "Sat2.jpg")
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(6, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "0001-3999  Con Iva"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(172, 194)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(210, 124)
        Me.GroupBox2.TabIndex = 34
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Conceptos"
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(7, 55)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(197, 13)
        Me.Label14.TabIndex = 35
        Me.Label14.Text = "5001           Múltiples tickets"
        '
        'Label13
        '
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(7, 29)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(197, 13)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "4000-4999  Con Iva (No solicita ticket)"
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(7, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(134, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "5000           Fac global"
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(7, 94)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(134, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "9000-9999  Comentarios"
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(7, 81)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(134, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "8000           Propina"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(7, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(197, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "7000-7999  Sin Iva"
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(12, 327)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 191
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripButton, Me.GuardarToolStripButton, Me.CortarToolStripButton, Me.ToolStripSeparator3, Me.ClaveSatToolStripButton1, Me.UnidadesSatStripButton3, Me.BuscadorSatToolStripButton1, Me.TutorialSatToolStripButton2, Me.ToolStripSeparator1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(388, 44)
        Me.ToolStrip1.TabIndex = 192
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
        'FrmRfc_AltaConceptos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(388, 361)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PicLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRfc_AltaConceptos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Alta de conceptos"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.cmsClaveSat.ResumeLayout(False)
        Me.cmsConUniSat.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtClaveConcepto As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents ImlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents ctxtUnitario As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents ctxtDescripcion As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents cmnuConceptos As System.Windows.Forms.ContextMenu
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtUni As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCveSat As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtUniSat As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents txtCtaPredial As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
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
    Friend WithEvents cmsClaveSat As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarClaveSATToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsConUniSat As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mncConsultarConceptos As System.Windows.Forms.MenuItem
End Class
