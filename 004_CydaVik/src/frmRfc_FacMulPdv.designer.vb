<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_FacMulPdv
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_FacMulPdv))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grdTkt = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Ticket = New DataGridTextBoxColumnNoActiveCell
        Me.Importe = New DataGridTextBoxColumnNoActiveCell
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnReg = New System.Windows.Forms.Button
        Me.dtpFec = New System.Windows.Forms.DateTimePicker
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtTkt = New System.Windows.Forms.TextBox
        Me.lblTkts = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtEve = New System.Windows.Forms.TextBox
        Me.cmnuEve = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarEventosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.lblEve = New System.Windows.Forms.Label
        Me.lblLoc = New System.Windows.Forms.Label
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblCred = New System.Windows.Forms.Label
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.InsertarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.PluPagoToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdTkt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.cmnuEve.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdTkt)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 114)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(236, 169)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        '
        'grdTkt
        '
        Me.grdTkt.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdTkt.CaptionForeColor = System.Drawing.Color.White
        Me.grdTkt.CaptionVisible = False
        Me.grdTkt.DataMember = ""
        Me.grdTkt.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdTkt.Location = New System.Drawing.Point(6, 10)
        Me.grdTkt.Name = "grdTkt"
        Me.grdTkt.ReadOnly = True
        Me.grdTkt.Size = New System.Drawing.Size(226, 153)
        Me.grdTkt.TabIndex = 1
        Me.grdTkt.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.ToolTip1.SetToolTip(Me.grdTkt, "Doble clic, para borrar")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdTkt
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Ticket, Me.Importe})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabTkt"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Ticket
        '
        Me.Ticket.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Ticket.Format = ""
        Me.Ticket.FormatInfo = Nothing
        Me.Ticket.HeaderText = "Ticket"
        Me.Ticket.MappingName = "aClave"
        Me.Ticket.NullText = ""
        Me.Ticket.ReadOnly = True
        Me.Ticket.Width = 75
        '
        'Importe
        '
        Me.Importe.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Importe.Format = ""
        Me.Importe.FormatInfo = Nothing
        Me.Importe.HeaderText = "Importe  ."
        Me.Importe.MappingName = "aExtension"
        Me.Importe.NullText = ""
        Me.Importe.ReadOnly = True
        Me.Importe.Width = 95
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "REFRESH.ICO")
        Me.imlToolBar.Images.SetKeyName(4, "ORDERS.ICO")
        Me.imlToolBar.Images.SetKeyName(5, "j0315542.jpg")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnReg)
        Me.GroupBox3.Controls.Add(Me.dtpFec)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.txtTkt)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 60)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(236, 48)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'btnReg
        '
        Me.btnReg.BackgroundImage = My.Resources.Resources._59
        Me.btnReg.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnReg.Location = New System.Drawing.Point(157, 10)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(75, 32)
        Me.btnReg.TabIndex = 2
        Me.btnReg.Text = "Registrar"
        Me.btnReg.UseVisualStyleBackColor = True
        '
        'dtpFec
        '
        Me.dtpFec.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFec.Location = New System.Drawing.Point(53, 24)
        Me.dtpFec.Name = "dtpFec"
        Me.dtpFec.Size = New System.Drawing.Size(88, 20)
        Me.dtpFec.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 16)
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "Ticket"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(53, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 16)
        Me.Label14.TabIndex = 40
        Me.Label14.Text = "Fecha"
        '
        'txtTkt
        '
        Me.txtTkt.Location = New System.Drawing.Point(8, 24)
        Me.txtTkt.MaxLength = 6
        Me.txtTkt.Name = "txtTkt"
        Me.txtTkt.Size = New System.Drawing.Size(45, 20)
        Me.txtTkt.TabIndex = 0
        '
        'lblTkts
        '
        Me.lblTkts.Location = New System.Drawing.Point(118, 286)
        Me.lblTkts.Name = "lblTkts"
        Me.lblTkts.Size = New System.Drawing.Size(40, 16)
        Me.lblTkts.TabIndex = 51
        Me.lblTkts.Text = "100"
        Me.lblTkts.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTkts, "Tickets")
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(158, 286)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(65, 16)
        Me.lblTotal.TabIndex = 52
        Me.lblTotal.Text = "999,999.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTotal, "Importe")
        '
        'txtEve
        '
        Me.txtEve.ContextMenuStrip = Me.cmnuEve
        Me.txtEve.Location = New System.Drawing.Point(167, 312)
        Me.txtEve.MaxLength = 8
        Me.txtEve.Name = "txtEve"
        Me.txtEve.Size = New System.Drawing.Size(56, 20)
        Me.txtEve.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtEve, "Clave de evento")
        '
        'cmnuEve
        '
        Me.cmnuEve.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarEventosToolStripMenuItem})
        Me.cmnuEve.Name = "cmnuEve"
        Me.cmnuEve.Size = New System.Drawing.Size(170, 26)
        '
        'ConsultarEventosToolStripMenuItem
        '
        Me.ConsultarEventosToolStripMenuItem.Name = "ConsultarEventosToolStripMenuItem"
        Me.ConsultarEventosToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.ConsultarEventosToolStripMenuItem.Text = "&Consultar Eventos"
        '
        'lblEve
        '
        Me.lblEve.ForeColor = System.Drawing.Color.Red
        Me.lblEve.Location = New System.Drawing.Point(116, 312)
        Me.lblEve.Name = "lblEve"
        Me.lblEve.Size = New System.Drawing.Size(51, 20)
        Me.lblEve.TabIndex = 54
        Me.lblEve.Text = "Evento"
        Me.lblEve.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblEve, "Clave de evento")
        '
        'lblLoc
        '
        Me.lblLoc.ForeColor = System.Drawing.Color.Red
        Me.lblLoc.Location = New System.Drawing.Point(223, 312)
        Me.lblLoc.Name = "lblLoc"
        Me.lblLoc.Size = New System.Drawing.Size(15, 20)
        Me.lblLoc.TabIndex = 55
        Me.lblLoc.Text = "9"
        Me.lblLoc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblLoc, "Localización")
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'lblCred
        '
        Me.lblCred.AutoSize = True
        Me.lblCred.ForeColor = System.Drawing.Color.Red
        Me.lblCred.Location = New System.Drawing.Point(77, 46)
        Me.lblCred.Name = "lblCred"
        Me.lblCred.Size = New System.Drawing.Size(104, 13)
        Me.lblCred.TabIndex = 56
        Me.lblCred.Text = "Solo Notas a Credito"
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(18, 310)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 232
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.NuevoToolStripButton, Me.InsertarToolStripButton, Me.ToolStripSeparator4, Me.PluPagoToolStripButton1, Me.ToolStripSeparator1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(258, 44)
        Me.ToolStrip1.TabIndex = 233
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
        'InsertarToolStripButton
        '
        Me.InsertarToolStripButton.Image = CType(resources.GetObject("InsertarToolStripButton.Image"), System.Drawing.Image)
        Me.InsertarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InsertarToolStripButton.Name = "InsertarToolStripButton"
        Me.InsertarToolStripButton.Size = New System.Drawing.Size(50, 41)
        Me.InsertarToolStripButton.Text = "&Insertar"
        Me.InsertarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 44)
        '
        'PluPagoToolStripButton1
        '
        Me.PluPagoToolStripButton1.Image = CType(resources.GetObject("PluPagoToolStripButton1.Image"), System.Drawing.Image)
        Me.PluPagoToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PluPagoToolStripButton1.Name = "PluPagoToolStripButton1"
        Me.PluPagoToolStripButton1.Size = New System.Drawing.Size(28, 41)
        Me.PluPagoToolStripButton1.Text = "&Plu"
        Me.PluPagoToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PluPagoToolStripButton1.ToolTipText = "Plu de pago"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'frmRfc_FacMulPdv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(258, 341)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.lblCred)
        Me.Controls.Add(Me.lblLoc)
        Me.Controls.Add(Me.lblEve)
        Me.Controls.Add(Me.txtEve)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.lblTkts)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_FacMulPdv"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Múltiples tickets"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdTkt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.cmnuEve.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grdTkt As System.Windows.Forms.DataGrid
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtTkt As System.Windows.Forms.TextBox
    Friend WithEvents dtpFec As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Ticket As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Importe As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblTkts As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents txtEve As System.Windows.Forms.TextBox
    Friend WithEvents lblEve As System.Windows.Forms.Label
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents Reiniciar As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblLoc As System.Windows.Forms.Label
    Friend WithEvents cmnuEve As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarEventosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblCred As System.Windows.Forms.Label
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents InsertarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PluPagoToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
