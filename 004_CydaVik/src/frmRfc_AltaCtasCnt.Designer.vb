<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_AltaCtasCnt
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_AltaCtasCnt))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtDes = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TxtImpCta = New System.Windows.Forms.TextBox()
        Me.TxtImpNombre = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dgvCuentas = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TxtIngCta = New System.Windows.Forms.TextBox()
        Me.TxtIngNombre = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BtnCtaSave = New System.Windows.Forms.Button()
        Me.BtnSucDel = New System.Windows.Forms.Button()
        Me.CmbCtaMetPag = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtCta = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCtaNombre = New System.Windows.Forms.TextBox()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.TxtRfc = New System.Windows.Forms.TextBox()
        Me.TxtNombre = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtDesPol = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxbCnt = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnCreateCntPol = New System.Windows.Forms.Button()
        Me.DataGridTextBoxColumn4 = New CydaVik.DataGridTextBoxColumnNoActiveCell()
        Me.DataGridTextBoxColumn3 = New CydaVik.DataGridTextBoxColumnNoActiveCell()
        Me.DataGridTextBoxColumn2 = New CydaVik.DataGridTextBoxColumnNoActiveCell()
        Me.DataGridTextBoxColumn1 = New CydaVik.DataGridTextBoxColumnNoActiveCell()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvCuentas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.TxtDes)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.dgvCuentas)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.BtnCtaSave)
        Me.GroupBox1.Controls.Add(Me.BtnSucDel)
        Me.GroupBox1.Controls.Add(Me.CmbCtaMetPag)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxtCta)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TxtCtaNombre)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(549, 369)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Cuentas"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 141)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 13)
        Me.Label11.TabIndex = 88
        Me.Label11.Text = "Pago"
        '
        'TxtDes
        '
        Me.TxtDes.Location = New System.Drawing.Point(53, 342)
        Me.TxtDes.MaxLength = 100
        Me.TxtDes.Name = "TxtDes"
        Me.TxtDes.Size = New System.Drawing.Size(346, 20)
        Me.TxtDes.TabIndex = 85
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(50, 326)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 13)
        Me.Label10.TabIndex = 86
        Me.Label10.Text = "Descripcion Cuenta"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TxtImpCta)
        Me.GroupBox3.Controls.Add(Me.TxtImpNombre)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(35, 261)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(450, 58)
        Me.GroupBox3.TabIndex = 83
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Impuestos"
        '
        'TxtImpCta
        '
        Me.TxtImpCta.Location = New System.Drawing.Point(18, 31)
        Me.TxtImpCta.MaxLength = 19
        Me.TxtImpCta.Name = "TxtImpCta"
        Me.TxtImpCta.Size = New System.Drawing.Size(115, 20)
        Me.TxtImpCta.TabIndex = 74
        '
        'TxtImpNombre
        '
        Me.TxtImpNombre.Location = New System.Drawing.Point(139, 32)
        Me.TxtImpNombre.MaxLength = 100
        Me.TxtImpNombre.Name = "TxtImpNombre"
        Me.TxtImpNombre.Size = New System.Drawing.Size(299, 20)
        Me.TxtImpNombre.TabIndex = 75
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(136, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 77
        Me.Label6.Text = "Nombre"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(86, 13)
        Me.Label7.TabIndex = 76
        Me.Label7.Text = "Cuenta Contable"
        '
        'dgvCuentas
        '
        Me.dgvCuentas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCuentas.Location = New System.Drawing.Point(6, 19)
        Me.dgvCuentas.Name = "dgvCuentas"
        Me.dgvCuentas.Size = New System.Drawing.Size(536, 119)
        Me.dgvCuentas.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TxtIngCta)
        Me.GroupBox2.Controls.Add(Me.TxtIngNombre)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(35, 197)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(450, 58)
        Me.GroupBox2.TabIndex = 82
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ingresos"
        '
        'TxtIngCta
        '
        Me.TxtIngCta.Location = New System.Drawing.Point(18, 32)
        Me.TxtIngCta.MaxLength = 19
        Me.TxtIngCta.Name = "TxtIngCta"
        Me.TxtIngCta.Size = New System.Drawing.Size(115, 20)
        Me.TxtIngCta.TabIndex = 74
        '
        'TxtIngNombre
        '
        Me.TxtIngNombre.Location = New System.Drawing.Point(139, 32)
        Me.TxtIngNombre.MaxLength = 100
        Me.TxtIngNombre.Name = "TxtIngNombre"
        Me.TxtIngNombre.Size = New System.Drawing.Size(299, 20)
        Me.TxtIngNombre.TabIndex = 75
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(136, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 77
        Me.Label5.Text = "Nombre"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 76
        Me.Label2.Text = "Cuenta Contable"
        '
        'BtnCtaSave
        '
        Me.BtnCtaSave.Location = New System.Drawing.Point(487, 158)
        Me.BtnCtaSave.Name = "BtnCtaSave"
        Me.BtnCtaSave.Size = New System.Drawing.Size(55, 23)
        Me.BtnCtaSave.TabIndex = 3
        Me.BtnCtaSave.Text = "Grabar"
        Me.BtnCtaSave.UseVisualStyleBackColor = True
        '
        'BtnSucDel
        '
        Me.BtnSucDel.Location = New System.Drawing.Point(487, 187)
        Me.BtnSucDel.Name = "BtnSucDel"
        Me.BtnSucDel.Size = New System.Drawing.Size(55, 23)
        Me.BtnSucDel.TabIndex = 4
        Me.BtnSucDel.Text = "Eliminar"
        Me.BtnSucDel.UseVisualStyleBackColor = True
        '
        'CmbCtaMetPag
        '
        Me.CmbCtaMetPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCtaMetPag.DropDownWidth = 100
        Me.CmbCtaMetPag.FormattingEnabled = True
        Me.CmbCtaMetPag.Items.AddRange(New Object() {"91 - Efectivo", "92 - Tarjetas", "93 - Creditos", "94 - Descuentos", "95 - Certificados", "96 - Recompensas", "97 - E/S Efectivo", "98 - Cargo Cuartos", "99 - Vales y Cupones"})
        Me.CmbCtaMetPag.Location = New System.Drawing.Point(6, 159)
        Me.CmbCtaMetPag.Name = "CmbCtaMetPag"
        Me.CmbCtaMetPag.Size = New System.Drawing.Size(41, 21)
        Me.CmbCtaMetPag.TabIndex = 74
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(50, 141)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 13)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "Cuenta Contable"
        '
        'TxtCta
        '
        Me.TxtCta.Location = New System.Drawing.Point(53, 160)
        Me.TxtCta.MaxLength = 19
        Me.TxtCta.Name = "TxtCta"
        Me.TxtCta.Size = New System.Drawing.Size(115, 20)
        Me.TxtCta.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(174, 142)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 59
        Me.Label4.Text = "Nombre"
        '
        'TxtCtaNombre
        '
        Me.TxtCtaNombre.Location = New System.Drawing.Point(174, 160)
        Me.TxtCtaNombre.MaxLength = 100
        Me.TxtCtaNombre.Name = "TxtCtaNombre"
        Me.TxtCtaNombre.Size = New System.Drawing.Size(299, 20)
        Me.TxtCtaNombre.TabIndex = 2
        '
        'PicLogo
        '
        Me.PicLogo.Location = New System.Drawing.Point(8, 532)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(96, 32)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicLogo.TabIndex = 42
        Me.PicLogo.TabStop = False
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        '
        'TxtRfc
        '
        Me.TxtRfc.Location = New System.Drawing.Point(18, 400)
        Me.TxtRfc.MaxLength = 19
        Me.TxtRfc.Name = "TxtRfc"
        Me.TxtRfc.Size = New System.Drawing.Size(115, 20)
        Me.TxtRfc.TabIndex = 79
        '
        'TxtNombre
        '
        Me.TxtNombre.Location = New System.Drawing.Point(139, 401)
        Me.TxtNombre.MaxLength = 100
        Me.TxtNombre.Name = "TxtNombre"
        Me.TxtNombre.Size = New System.Drawing.Size(346, 20)
        Me.TxtNombre.TabIndex = 80
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(136, 385)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 13)
        Me.Label1.TabIndex = 82
        Me.Label1.Text = "Nombre Beneficiario"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 384)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 13)
        Me.Label8.TabIndex = 81
        Me.Label8.Text = "Rfc Beneficiario"
        '
        'TxtDesPol
        '
        Me.TxtDesPol.Location = New System.Drawing.Point(18, 445)
        Me.TxtDesPol.MaxLength = 100
        Me.TxtDesPol.Name = "TxtDesPol"
        Me.TxtDesPol.Size = New System.Drawing.Size(346, 20)
        Me.TxtDesPol.TabIndex = 83
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 429)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 13)
        Me.Label9.TabIndex = 84
        Me.Label9.Text = "Descripcion Poliza"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(499, 434)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(55, 41)
        Me.Button1.TabIndex = 87
        Me.Button1.Text = "Grabar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxbCnt
        '
        Me.TxbCnt.Location = New System.Drawing.Point(18, 496)
        Me.TxbCnt.MaxLength = 100
        Me.TxbCnt.Name = "TxbCnt"
        Me.TxbCnt.ReadOnly = True
        Me.TxbCnt.Size = New System.Drawing.Size(467, 20)
        Me.TxbCnt.TabIndex = 88
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(18, 480)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 13)
        Me.Label12.TabIndex = 89
        Me.Label12.Text = "Instancia Cnt"
        '
        'btnCreateCntPol
        '
        Me.btnCreateCntPol.Location = New System.Drawing.Point(448, 522)
        Me.btnCreateCntPol.Name = "btnCreateCntPol"
        Me.btnCreateCntPol.Size = New System.Drawing.Size(106, 48)
        Me.btnCreateCntPol.TabIndex = 90
        Me.btnCreateCntPol.Text = "Crear polizas de facturas anteriores"
        Me.btnCreateCntPol.UseVisualStyleBackColor = True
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
        'frmRfc_AltaCtasCnt
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(569, 571)
        Me.Controls.Add(Me.btnCreateCntPol)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxbCnt)
        Me.Controls.Add(Me.TxtDesPol)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtRfc)
        Me.Controls.Add(Me.TxtNombre)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PicLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_AltaCtasCnt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturacion - Cuentas para poliza contable"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dgvCuentas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents TxtCta As System.Windows.Forms.TextBox
    Friend WithEvents BtnCtaSave As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtCtaNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DataGridTextBoxColumn4 As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn3 As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn2 As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn1 As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents CmbCtaMetPag As System.Windows.Forms.ComboBox
    Friend WithEvents dgvCuentas As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtIngCta As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtIngNombre As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtImpCta As System.Windows.Forms.TextBox
    Friend WithEvents TxtImpNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxtDes As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtRfc As System.Windows.Forms.TextBox
    Friend WithEvents TxtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtDesPol As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxbCnt As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnCreateCntPol As System.Windows.Forms.Button
    Friend WithEvents BtnSucDel As System.Windows.Forms.Button
End Class
