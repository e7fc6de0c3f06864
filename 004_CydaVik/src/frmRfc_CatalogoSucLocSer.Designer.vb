<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_CatalogoSucLocSer
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents TxtSuc As System.Windows.Forms.TextBox
    Friend WithEvents TxtSucDes As System.Windows.Forms.TextBox
    Friend WithEvents BtnSucSave As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtSucPdv As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnNewSuc As System.Windows.Forms.Button
    Friend WithEvents CboLoc As System.Windows.Forms.ComboBox
    Friend WithEvents CboTip As System.Windows.Forms.ComboBox
    Friend WithEvents TxbLocSerie As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents BtnLocSave As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents BtnLocDel As System.Windows.Forms.Button
    Friend WithEvents dgvSuc As System.Windows.Forms.DataGridView
    Friend WithEvents dgvLoc As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridTextBoxColumn4 As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn3 As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn2 As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn1 As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents TxbLocDes As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtSucSer As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents BtnSucDel As System.Windows.Forms.Button

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_CatalogoSucLocSer))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dgvSuc = New System.Windows.Forms.DataGridView
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.TxtSuc = New System.Windows.Forms.TextBox
        Me.TxtSucDes = New System.Windows.Forms.TextBox
        Me.BtnSucSave = New System.Windows.Forms.Button
        Me.BtnSucDel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtSucPdv = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.dgvLoc = New System.Windows.Forms.DataGridView
        Me.BtnNewSuc = New System.Windows.Forms.Button
        Me.CboLoc = New System.Windows.Forms.ComboBox
        Me.CboTip = New System.Windows.Forms.ComboBox
        Me.TxbLocSerie = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.BtnLocSave = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.BtnLocDel = New System.Windows.Forms.Button
        Me.TxbLocDes = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtSucSer = New System.Windows.Forms.TextBox
        Me.DataGridTextBoxColumn4 = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.DataGridTextBoxColumn3 = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.DataGridTextBoxColumn2 = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.DataGridTextBoxColumn1 = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Button1 = New System.Windows.Forms.Button
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvSuc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgvSuc)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(549, 160)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sucursales"
        '
        'dgvSuc
        '
        Me.dgvSuc.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvSuc.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSuc.Location = New System.Drawing.Point(13, 19)
        Me.dgvSuc.Name = "dgvSuc"
        Me.dgvSuc.Size = New System.Drawing.Size(527, 135)
        Me.dgvSuc.TabIndex = 1
        '
        'ToolTip1
        '
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        '
        'TxtSuc
        '
        Me.TxtSuc.Location = New System.Drawing.Point(70, 188)
        Me.TxtSuc.MaxLength = 3
        Me.TxtSuc.Name = "TxtSuc"
        Me.TxtSuc.Size = New System.Drawing.Size(34, 20)
        Me.TxtSuc.TabIndex = 0
        '
        'TxtSucDes
        '
        Me.TxtSucDes.Location = New System.Drawing.Point(110, 189)
        Me.TxtSucDes.MaxLength = 40
        Me.TxtSucDes.Name = "TxtSucDes"
        Me.TxtSucDes.Size = New System.Drawing.Size(181, 20)
        Me.TxtSucDes.TabIndex = 1
        '
        'BtnSucSave
        '
        Me.BtnSucSave.Location = New System.Drawing.Point(476, 209)
        Me.BtnSucSave.Name = "BtnSucSave"
        Me.BtnSucSave.Size = New System.Drawing.Size(75, 23)
        Me.BtnSucSave.TabIndex = 3
        Me.BtnSucSave.Text = "Grabar"
        Me.BtnSucSave.UseVisualStyleBackColor = True
        '
        'BtnSucDel
        '
        Me.BtnSucDel.Location = New System.Drawing.Point(354, 209)
        Me.BtnSucDel.Name = "BtnSucDel"
        Me.BtnSucDel.Size = New System.Drawing.Size(75, 23)
        Me.BtnSucDel.TabIndex = 4
        Me.BtnSucDel.Text = "Eliminar"
        Me.BtnSucDel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(70, 173)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 55
        Me.Label1.Text = "Suc"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(110, 174)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "Descripcion"
        '
        'TxtSucPdv
        '
        Me.TxtSucPdv.Location = New System.Drawing.Point(297, 189)
        Me.TxtSucPdv.MaxLength = 100
        Me.TxtSucPdv.Name = "TxtSucPdv"
        Me.TxtSucPdv.Size = New System.Drawing.Size(251, 20)
        Me.TxtSucPdv.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(297, 174)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 59
        Me.Label4.Text = "Instancia Pdv"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvLoc)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 238)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(549, 194)
        Me.GroupBox2.TabIndex = 39
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Localizaciones"
        '
        'dgvLoc
        '
        Me.dgvLoc.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLoc.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLoc.Location = New System.Drawing.Point(13, 19)
        Me.dgvLoc.Name = "dgvLoc"
        Me.dgvLoc.Size = New System.Drawing.Size(527, 169)
        Me.dgvLoc.TabIndex = 0
        '
        'BtnNewSuc
        '
        Me.BtnNewSuc.Location = New System.Drawing.Point(8, 186)
        Me.BtnNewSuc.Name = "BtnNewSuc"
        Me.BtnNewSuc.Size = New System.Drawing.Size(56, 23)
        Me.BtnNewSuc.TabIndex = 5
        Me.BtnNewSuc.Text = "Nuevo"
        Me.BtnNewSuc.UseVisualStyleBackColor = True
        '
        'CboLoc
        '
        Me.CboLoc.FormattingEnabled = True
        Me.CboLoc.Items.AddRange(New Object() {"0 - Todas", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.CboLoc.Location = New System.Drawing.Point(70, 452)
        Me.CboLoc.Name = "CboLoc"
        Me.CboLoc.Size = New System.Drawing.Size(70, 21)
        Me.CboLoc.TabIndex = 6
        '
        'CboTip
        '
        Me.CboTip.FormattingEnabled = True
        Me.CboTip.Items.AddRange(New Object() {"0 - Contado", "1 - Credito"})
        Me.CboTip.Location = New System.Drawing.Point(146, 452)
        Me.CboTip.Name = "CboTip"
        Me.CboTip.Size = New System.Drawing.Size(79, 21)
        Me.CboTip.TabIndex = 7
        '
        'TxbLocSerie
        '
        Me.TxbLocSerie.Location = New System.Drawing.Point(231, 453)
        Me.TxbLocSerie.MaxLength = 10
        Me.TxbLocSerie.Name = "TxbLocSerie"
        Me.TxbLocSerie.Size = New System.Drawing.Size(114, 20)
        Me.TxbLocSerie.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(228, 436)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 13)
        Me.Label5.TabIndex = 64
        Me.Label5.Text = "Serie"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(146, 436)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 65
        Me.Label6.Text = "Tipo Pago"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(70, 436)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 13)
        Me.Label7.TabIndex = 66
        Me.Label7.Text = "Localizacion"
        '
        'BtnLocSave
        '
        Me.BtnLocSave.Location = New System.Drawing.Point(473, 478)
        Me.BtnLocSave.Name = "BtnLocSave"
        Me.BtnLocSave.Size = New System.Drawing.Size(75, 23)
        Me.BtnLocSave.TabIndex = 10
        Me.BtnLocSave.Text = "Grabar"
        Me.BtnLocSave.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(5, 450)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(56, 23)
        Me.Button3.TabIndex = 12
        Me.Button3.Text = "Nuevo"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'BtnLocDel
        '
        Me.BtnLocDel.Location = New System.Drawing.Point(354, 478)
        Me.BtnLocDel.Name = "BtnLocDel"
        Me.BtnLocDel.Size = New System.Drawing.Size(75, 23)
        Me.BtnLocDel.TabIndex = 11
        Me.BtnLocDel.Text = "Eliminar"
        Me.BtnLocDel.UseVisualStyleBackColor = True
        '
        'TxbLocDes
        '
        Me.TxbLocDes.Location = New System.Drawing.Point(351, 453)
        Me.TxbLocDes.MaxLength = 50
        Me.TxbLocDes.Name = "TxbLocDes"
        Me.TxbLocDes.Size = New System.Drawing.Size(197, 20)
        Me.TxbLocDes.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(351, 436)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 72
        Me.Label2.Text = "Descripcion"
        '
        'TxtSucSer
        '
        Me.TxtSucSer.Location = New System.Drawing.Point(110, 212)
        Me.TxtSucSer.MaxLength = 40
        Me.TxtSucSer.Name = "TxtSucSer"
        Me.TxtSucSer.Size = New System.Drawing.Size(85, 20)
        Me.TxtSucSer.TabIndex = 73
        '
        'DataGridTextBoxColumn4
        '
        Me.DataGridTextBoxColumn4.Format = ""
        Me.DataGridTextBoxColumn4.FormatInfo = Nothing
        Me.DataGridTextBoxColumn4.HeaderText = "InstanciaPdv"
        Me.DataGridTextBoxColumn4.MappingName = "RfcSucSer_Pdv"
        Me.DataGridTextBoxColumn4.NullText = ""
        Me.DataGridTextBoxColumn4.ReadOnly = True
        Me.DataGridTextBoxColumn4.Width = 190
        '
        'DataGridTextBoxColumn3
        '
        Me.DataGridTextBoxColumn3.Format = ""
        Me.DataGridTextBoxColumn3.FormatInfo = Nothing
        Me.DataGridTextBoxColumn3.HeaderText = "Descripcion"
        Me.DataGridTextBoxColumn3.MappingName = "RfcSucSer_Des"
        Me.DataGridTextBoxColumn3.NullText = ""
        Me.DataGridTextBoxColumn3.ReadOnly = True
        Me.DataGridTextBoxColumn3.Width = 148
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.Format = ""
        Me.DataGridTextBoxColumn2.FormatInfo = Nothing
        Me.DataGridTextBoxColumn2.HeaderText = "Serie  "
        Me.DataGridTextBoxColumn2.MappingName = "RfcSucSer_Ser"
        Me.DataGridTextBoxColumn2.NullText = ""
        Me.DataGridTextBoxColumn2.ReadOnly = True
        Me.DataGridTextBoxColumn2.Width = 80
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.DataGridTextBoxColumn1.Format = ""
        Me.DataGridTextBoxColumn1.FormatInfo = Nothing
        Me.DataGridTextBoxColumn1.HeaderText = "Suc"
        Me.DataGridTextBoxColumn1.MappingName = "RfcSucSer_Cve"
        Me.DataGridTextBoxColumn1.NullText = ""
        Me.DataGridTextBoxColumn1.ReadOnly = True
        Me.DataGridTextBoxColumn1.Width = 40
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(231, 478)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(114, 23)
        Me.Button1.TabIndex = 74
        Me.Button1.Text = "Mostrar Todas"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(12, 509)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 215
        Me.PicLogo.TabStop = False
        '
        'frmRfc_CatalogoSucLocSer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(569, 543)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TxtSucSer)
        Me.Controls.Add(Me.TxbLocDes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxbLocSerie)
        Me.Controls.Add(Me.CboTip)
        Me.Controls.Add(Me.CboLoc)
        Me.Controls.Add(Me.BtnLocDel)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.BtnLocSave)
        Me.Controls.Add(Me.BtnNewSuc)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TxtSucPdv)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BtnSucDel)
        Me.Controls.Add(Me.BtnSucSave)
        Me.Controls.Add(Me.TxtSucDes)
        Me.Controls.Add(Me.TxtSuc)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_CatalogoSucLocSer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Series"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvSuc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
