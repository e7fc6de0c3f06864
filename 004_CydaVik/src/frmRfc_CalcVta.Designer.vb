<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_CalcVta
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
  Friend WithEvents dtpFecha As System.Windows.Forms.DateTimePicker
  Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
  Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
  Friend WithEvents lblKont As System.Windows.Forms.Label
  Friend WithEvents cmbLoc As System.Windows.Forms.ComboBox
  Friend WithEvents lblLoc As System.Windows.Forms.Label
  Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
  Friend WithEvents IniciarToolStripButton As System.Windows.Forms.ToolStripButton
  Friend WithEvents PicLogo As System.Windows.Forms.PictureBox

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_CalcVta))
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.lblLoc = New System.Windows.Forms.Label()
    Me.cmbLoc = New System.Windows.Forms.ComboBox()
    Me.dtpFecha = New System.Windows.Forms.DateTimePicker()
    Me.PBar1 = New System.Windows.Forms.ProgressBar()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
    Me.lblKont = New System.Windows.Forms.Label()
    Me.PicLogo = New System.Windows.Forms.PictureBox()
    Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
    Me.IniciarToolStripButton = New System.Windows.Forms.ToolStripButton()
    Me.GroupBox1.SuspendLayout()
    CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ToolStrip1.SuspendLayout()
    Me.SuspendLayout()
    '
    'ImageList1
    '
    Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
    Me.ImageList1.Images.SetKeyName(0, "")
    Me.ImageList1.Images.SetKeyName(1, "")
    Me.ImageList1.Images.SetKeyName(2, "")
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.lblLoc)
    Me.GroupBox1.Controls.Add(Me.cmbLoc)
    Me.GroupBox1.Controls.Add(Me.dtpFecha)
    Me.GroupBox1.Location = New System.Drawing.Point(8, 59)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(296, 80)
    Me.GroupBox1.TabIndex = 0
    Me.GroupBox1.TabStop = False
    '
    'lblLoc
    '
    Me.lblLoc.ForeColor = System.Drawing.Color.Red
    Me.lblLoc.Location = New System.Drawing.Point(90, 57)
    Me.lblLoc.Name = "lblLoc"
    Me.lblLoc.Size = New System.Drawing.Size(69, 16)
    Me.lblLoc.TabIndex = 174
    Me.lblLoc.Text = "Localización"
    Me.ToolTip1.SetToolTip(Me.lblLoc, "Domicilio del cliente")
    '
    'cmbLoc
    '
    Me.cmbLoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbLoc.ForeColor = System.Drawing.Color.Red
    Me.cmbLoc.FormattingEnabled = True
    Me.cmbLoc.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
    Me.cmbLoc.Location = New System.Drawing.Point(159, 54)
    Me.cmbLoc.Name = "cmbLoc"
    Me.cmbLoc.Size = New System.Drawing.Size(33, 21)
    Me.cmbLoc.TabIndex = 173
    '
    'dtpFecha
    '
    Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtpFecha.Location = New System.Drawing.Point(104, 32)
    Me.dtpFecha.Name = "dtpFecha"
    Me.dtpFecha.Size = New System.Drawing.Size(88, 20)
    Me.dtpFecha.TabIndex = 0
    Me.ToolTip1.SetToolTip(Me.dtpFecha, "Fecha de venta")
    '
    'PBar1
    '
    Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.PBar1.Location = New System.Drawing.Point(0, 189)
    Me.PBar1.Name = "PBar1"
    Me.PBar1.Size = New System.Drawing.Size(310, 16)
    Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
    Me.PBar1.TabIndex = 44
    Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
    Me.PBar1.Visible = False
    '
    'ErrorProv
    '
    Me.ErrorProv.ContainerControl = Me
    '
    'lblKont
    '
    Me.lblKont.AutoSize = True
    Me.lblKont.Location = New System.Drawing.Point(203, 158)
    Me.lblKont.Name = "lblKont"
    Me.lblKont.Size = New System.Drawing.Size(16, 13)
    Me.lblKont.TabIndex = 49
    Me.lblKont.Text = "..."
    '
    'PicLogo
    '
    Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
    Me.PicLogo.Location = New System.Drawing.Point(8, 161)
    Me.PicLogo.Name = "PicLogo"
    Me.PicLogo.Size = New System.Drawing.Size(52, 22)
    Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.PicLogo.TabIndex = 212
    Me.PicLogo.TabStop = False
    '
    'ToolStrip1
    '
    Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
    Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IniciarToolStripButton})
    Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
    Me.ToolStrip1.Name = "ToolStrip1"
    Me.ToolStrip1.Size = New System.Drawing.Size(310, 44)
    Me.ToolStrip1.TabIndex = 213
    Me.ToolStrip1.Text = "ToolStrip1"
    '
    'IniciarToolStripButton
    '
    Me.IniciarToolStripButton.Image = CType(resources.GetObject("IniciarToolStripButton.Image"), System.Drawing.Image)
    Me.IniciarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.IniciarToolStripButton.Name = "IniciarToolStripButton"
    Me.IniciarToolStripButton.Size = New System.Drawing.Size(43, 41)
    Me.IniciarToolStripButton.Text = "&Iniciar"
    Me.IniciarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.IniciarToolStripButton.ToolTipText = "Calcular póliza de venta diaria"
    '
    'frmRfc_CalcVta
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(310, 205)
    Me.Controls.Add(Me.ToolStrip1)
    Me.Controls.Add(Me.PicLogo)
    Me.Controls.Add(Me.lblKont)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.PBar1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmRfc_CalcVta"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Factura Global de Venta Diaria"
    Me.GroupBox1.ResumeLayout(False)
    CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ToolStrip1.ResumeLayout(False)
    Me.ToolStrip1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
