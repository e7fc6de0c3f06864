<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRfc_MantParametrosCxC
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRfc_MantParametrosCxC))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxbBdCxC = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxbSvrCxC = New System.Windows.Forms.TextBox()
        Me.BtnActAgeCxc = New System.Windows.Forms.Button()
        Me.ChkActFecVencCxC = New System.Windows.Forms.CheckBox()
        Me.ChkActAgeCxc = New System.Windows.Forms.CheckBox()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.BGWCxcDox = New System.ComponentModel.BackgroundWorker()
        Me.PBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxbCaDes = New System.Windows.Forms.TextBox()
        Me.cmbTipCA = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChkRepCxc = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.BtnCxcCliNom = New System.Windows.Forms.Button()
        Me.BtnFacToCxcDoc = New System.Windows.Forms.Button()
        Me.BGWCxcDocRef = New System.ComponentModel.BackgroundWorker()
        Me.BGWCxcCliNom = New System.ComponentModel.BackgroundWorker()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TxbBdCxC)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.TxbSvrCxC)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 56)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(403, 83)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Instancias Cuentas por Pagar"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 20)
        Me.Label1.TabIndex = 172
        Me.Label1.Text = "BD CxC"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxbBdCxC
        '
        Me.TxbBdCxC.Location = New System.Drawing.Point(91, 48)
        Me.TxbBdCxC.Name = "TxbBdCxC"
        Me.TxbBdCxC.Size = New System.Drawing.Size(302, 20)
        Me.TxbBdCxC.TabIndex = 171
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(6, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(79, 20)
        Me.Label15.TabIndex = 170
        Me.Label15.Text = "Instancia CxC"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxbSvrCxC
        '
        Me.TxbSvrCxC.Location = New System.Drawing.Point(91, 22)
        Me.TxbSvrCxC.Name = "TxbSvrCxC"
        Me.TxbSvrCxC.Size = New System.Drawing.Size(302, 20)
        Me.TxbSvrCxC.TabIndex = 169
        '
        'BtnActAgeCxc
        '
        Me.BtnActAgeCxc.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnActAgeCxc.Location = New System.Drawing.Point(42, 31)
        Me.BtnActAgeCxc.Name = "BtnActAgeCxc"
        Me.BtnActAgeCxc.Size = New System.Drawing.Size(79, 20)
        Me.BtnActAgeCxc.TabIndex = 2
        Me.BtnActAgeCxc.Text = "Agentes"
        Me.BtnActAgeCxc.UseVisualStyleBackColor = True
        '
        'ChkActFecVencCxC
        '
        Me.ChkActFecVencCxC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkActFecVencCxC.Location = New System.Drawing.Point(43, 24)
        Me.ChkActFecVencCxC.Name = "ChkActFecVencCxC"
        Me.ChkActFecVencCxC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkActFecVencCxC.Size = New System.Drawing.Size(167, 17)
        Me.ChkActFecVencCxC.TabIndex = 0
        Me.ChkActFecVencCxC.Text = "Actualiza Fecha Venc CxC"
        '
        'ChkActAgeCxc
        '
        Me.ChkActAgeCxc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkActAgeCxc.Location = New System.Drawing.Point(216, 24)
        Me.ChkActAgeCxc.Name = "ChkActAgeCxc"
        Me.ChkActAgeCxc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkActAgeCxc.Size = New System.Drawing.Size(137, 17)
        Me.ChkActAgeCxc.TabIndex = 1
        Me.ChkActAgeCxc.Text = "Actualiza Agente CxC"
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
        Me.imlToolBar.Images.SetKeyName(7, "ATLDLG.ico")
        Me.imlToolBar.Images.SetKeyName(8, "TABLE.ICO")
        Me.imlToolBar.Images.SetKeyName(9, "pay.gif")
        Me.imlToolBar.Images.SetKeyName(10, "listview.gif")
        Me.imlToolBar.Images.SetKeyName(11, "Hamburguesa.BMP")
        Me.imlToolBar.Images.SetKeyName(12, "application2.gif")
        Me.imlToolBar.Images.SetKeyName(13, "DBGRID.ICO")
        Me.imlToolBar.Images.SetKeyName(14, "Provider.ico")
        Me.imlToolBar.Images.SetKeyName(15, "APPTL.ICO")
        Me.imlToolBar.Images.SetKeyName(16, "web.gif")
        Me.imlToolBar.Images.SetKeyName(17, "thV4E1HMNM.jpg")
        Me.imlToolBar.Images.SetKeyName(18, "Sat2.jpg")
        Me.imlToolBar.Images.SetKeyName(19, "Sat.ico")
        Me.imlToolBar.Images.SetKeyName(20, "CONVERT3.ICO")
        Me.imlToolBar.Images.SetKeyName(21, "Sat.ico")
        Me.imlToolBar.Images.SetKeyName(22, "sqlvbnet.ico")
        Me.imlToolBar.Images.SetKeyName(23, "BaseDeDatos.ico")
        Me.imlToolBar.Images.SetKeyName(24, "application2.gif")
        Me.imlToolBar.Images.SetKeyName(25, "sierra6-2.jpg")
        '
        'BGWCxcDox
        '
        Me.BGWCxcDox.WorkerReportsProgress = True
        Me.BGWCxcDox.WorkerSupportsCancellation = True
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 441)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(431, 16)
        Me.PBar1.TabIndex = 136
        Me.PBar1.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 20)
        Me.Label2.TabIndex = 174
        Me.Label2.Text = "Descripcion"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxbCaDes
        '
        Me.TxbCaDes.Location = New System.Drawing.Point(91, 74)
        Me.TxbCaDes.Name = "TxbCaDes"
        Me.TxbCaDes.Size = New System.Drawing.Size(302, 20)
        Me.TxbCaDes.TabIndex = 2
        Me.TxbCaDes.Text = "ABONO"
        '
        'cmbTipCA
        '
        Me.cmbTipCA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipCA.FormattingEnabled = True
        Me.cmbTipCA.Location = New System.Drawing.Point(91, 47)
        Me.cmbTipCA.Name = "cmbTipCA"
        Me.cmbTipCA.Size = New System.Drawing.Size(302, 21)
        Me.cmbTipCA.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 20)
        Me.Label3.TabIndex = 176
        Me.Label3.Text = "Tipo Cargo"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChkRepCxc)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxbCaDes)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmbTipCA)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 212)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(403, 105)
        Me.GroupBox1.TabIndex = 173
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Recibo Electronico de Pago a CxC"
        '
        'ChkRepCxc
        '
        Me.ChkRepCxc.AutoSize = True
        Me.ChkRepCxc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkRepCxc.Location = New System.Drawing.Point(43, 22)
        Me.ChkRepCxc.Name = "ChkRepCxc"
        Me.ChkRepCxc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkRepCxc.Size = New System.Drawing.Size(316, 17)
        Me.ChkRepCxc.TabIndex = 0
        Me.ChkRepCxc.Text = "Actualiza Saldos en CxC al elaborar REP de f/global a credito"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ChkActFecVencCxC)
        Me.GroupBox3.Controls.Add(Me.ChkActAgeCxc)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 145)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(403, 61)
        Me.GroupBox3.TabIndex = 177
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Facturacion Creditos"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.BtnCxcCliNom)
        Me.GroupBox4.Controls.Add(Me.BtnFacToCxcDoc)
        Me.GroupBox4.Controls.Add(Me.BtnActAgeCxc)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 328)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(403, 83)
        Me.GroupBox4.TabIndex = 173
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Auditorias"
        '
        'BtnCxcCliNom
        '
        Me.BtnCxcCliNom.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCxcCliNom.Location = New System.Drawing.Point(252, 31)
        Me.BtnCxcCliNom.Name = "BtnCxcCliNom"
        Me.BtnCxcCliNom.Size = New System.Drawing.Size(109, 20)
        Me.BtnCxcCliNom.TabIndex = 4
        Me.BtnCxcCliNom.Text = "Nombre de cliente"
        Me.BtnCxcCliNom.UseVisualStyleBackColor = True
        '
        'BtnFacToCxcDoc
        '
        Me.BtnFacToCxcDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnFacToCxcDoc.Location = New System.Drawing.Point(132, 31)
        Me.BtnFacToCxcDoc.Name = "BtnFacToCxcDoc"
        Me.BtnFacToCxcDoc.Size = New System.Drawing.Size(109, 20)
        Me.BtnFacToCxcDoc.TabIndex = 3
        Me.BtnFacToCxcDoc.Text = "Facturas a Notas"
        Me.BtnFacToCxcDoc.UseVisualStyleBackColor = True
        '
        'BGWCxcDocRef
        '
        Me.BGWCxcDocRef.WorkerReportsProgress = True
        Me.BGWCxcDocRef.WorkerSupportsCancellation = True
        '
        'BGWCxcCliNom
        '
        Me.BGWCxcCliNom.WorkerReportsProgress = True
        Me.BGWCxcCliNom.WorkerSupportsCancellation = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.GuardarToolStripButton, Me.ToolStripSeparator4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(431, 44)
        Me.ToolStrip1.TabIndex = 203
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 44)
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(12, 423)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 204
        Me.PicLogo.TabStop = False
        '
        'FrmRfc_MantParametrosCxC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(431, 457)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PBar1)
        Me.Controls.Add(Me.GroupBox2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRfc_MantParametrosCxC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Alta de parámetros Cuentas por Cobrar"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnActAgeCxc As System.Windows.Forms.Button
    Friend WithEvents ChkActFecVencCxC As System.Windows.Forms.CheckBox
    Friend WithEvents ChkActAgeCxc As System.Windows.Forms.CheckBox
    Friend WithEvents TxbSvrCxC As System.Windows.Forms.TextBox
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxbBdCxC As System.Windows.Forms.TextBox
    Friend WithEvents BGWCxcDox As System.ComponentModel.BackgroundWorker
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxbCaDes As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbTipCA As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkRepCxc As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnFacToCxcDoc As System.Windows.Forms.Button
    Friend WithEvents BGWCxcDocRef As System.ComponentModel.BackgroundWorker
    Friend WithEvents BGWCxcCliNom As System.ComponentModel.BackgroundWorker
    Friend WithEvents BtnCxcCliNom As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GuardarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
End Class
