<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_AuditoriaCanc
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_AuditoriaCanc))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblReg = New System.Windows.Forms.Label
        Me.dtpFecIni = New System.Windows.Forms.DateTimePicker
        Me.dtpFecFin = New System.Windows.Forms.DateTimePicker
        Me.dtpFecFin2 = New System.Windows.Forms.DateTimePicker
        Me.txtCli = New System.Windows.Forms.TextBox
        Me.cmnuConCli = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.fraFec = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.dgvCancelaciones = New System.Windows.Forms.DataGridView
        Me.cmnuConCli.SuspendLayout()
        Me.fraFec.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvCancelaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReg.Location = New System.Drawing.Point(16, 490)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(43, 16)
        Me.lblReg.TabIndex = 54
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Total registros")
        '
        'dtpFecIni
        '
        Me.dtpFecIni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecIni.Location = New System.Drawing.Point(8, 24)
        Me.dtpFecIni.Name = "dtpFecIni"
        Me.dtpFecIni.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecIni.TabIndex = 67
        Me.ToolTip1.SetToolTip(Me.dtpFecIni, "Fecha inicial")
        Me.dtpFecIni.Value = New Date(2000, 1, 1, 10, 39, 0, 0)
        '
        'dtpFecFin
        '
        Me.dtpFecFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecFin.Location = New System.Drawing.Point(96, 24)
        Me.dtpFecFin.Name = "dtpFecFin"
        Me.dtpFecFin.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecFin.TabIndex = 68
        Me.ToolTip1.SetToolTip(Me.dtpFecFin, "Fecha final")
        Me.dtpFecFin.Value = New Date(2099, 12, 31, 17, 8, 0, 0)
        '
        'dtpFecFin2
        '
        Me.dtpFecFin2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecFin2.Location = New System.Drawing.Point(524, 517)
        Me.dtpFecFin2.Name = "dtpFecFin2"
        Me.dtpFecFin2.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecFin2.TabIndex = 73
        Me.ToolTip1.SetToolTip(Me.dtpFecFin2, "Fecha final")
        Me.dtpFecFin2.Value = New Date(2099, 12, 31, 17, 8, 0, 0)
        Me.dtpFecFin2.Visible = False
        '
        'txtCli
        '
        Me.txtCli.ContextMenuStrip = Me.cmnuConCli
        Me.txtCli.Location = New System.Drawing.Point(6, 26)
        Me.txtCli.MaxLength = 5
        Me.txtCli.Name = "txtCli"
        Me.txtCli.Size = New System.Drawing.Size(40, 20)
        Me.txtCli.TabIndex = 74
        Me.ToolTip1.SetToolTip(Me.txtCli, "Número de cliente.  Clic derecho para consultar.")
        '
        'cmnuConCli
        '
        Me.cmnuConCli.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarClientesToolStripMenuItem})
        Me.cmnuConCli.Name = "cmnuConCli"
        Me.cmnuConCli.Size = New System.Drawing.Size(169, 26)
        Me.cmnuConCli.Text = "Clic derecho para consultar clientes"
        '
        'ConsultarClientesToolStripMenuItem
        '
        Me.ConsultarClientesToolStripMenuItem.Name = "ConsultarClientesToolStripMenuItem"
        Me.ConsultarClientesToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ConsultarClientesToolStripMenuItem.Text = "&Consultar clientes"
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "REFRESH.ICO")
        '
        'fraFec
        '
        Me.fraFec.Controls.Add(Me.Label11)
        Me.fraFec.Controls.Add(Me.dtpFecIni)
        Me.fraFec.Controls.Add(Me.dtpFecFin)
        Me.fraFec.Controls.Add(Me.Label12)
        Me.fraFec.Location = New System.Drawing.Point(618, 493)
        Me.fraFec.Name = "fraFec"
        Me.fraFec.Size = New System.Drawing.Size(192, 48)
        Me.fraFec.TabIndex = 72
        Me.fraFec.TabStop = False
        '
        'Label11
        '
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Location = New System.Drawing.Point(8, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "De fecha"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Location = New System.Drawing.Point(96, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 16)
        Me.Label12.TabIndex = 70
        Me.Label12.Text = "A fecha"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtCli)
        Me.GroupBox2.Location = New System.Drawing.Point(436, 491)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(71, 50)
        Me.GroupBox2.TabIndex = 75
        Me.GroupBox2.TabStop = False
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = "Cliente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'PicLogo
        '
        Me.PicLogo.Location = New System.Drawing.Point(8, 511)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(92, 32)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicLogo.TabIndex = 47
        Me.PicLogo.TabStop = False
        '
        'dgvCancelaciones
        '
        Me.dgvCancelaciones.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCancelaciones.Location = New System.Drawing.Point(12, 12)
        Me.dgvCancelaciones.Name = "dgvCancelaciones"
        Me.dgvCancelaciones.Size = New System.Drawing.Size(793, 432)
        Me.dgvCancelaciones.TabIndex = 76
        '
        'frmRfc_AuditoriaCanc
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(817, 552)
        Me.Controls.Add(Me.dgvCancelaciones)
        Me.Controls.Add(Me.dtpFecFin2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.fraFec)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.PicLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_AuditoriaCanc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Auditoria de Cancelaciones"
        Me.cmnuConCli.ResumeLayout(False)
        Me.fraFec.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvCancelaciones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents fraFec As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents dtpFecIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFecFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents dtpFecFin2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtCli As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmnuConCli As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarClientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgvCancelaciones As System.Windows.Forms.DataGridView
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider

End Class
