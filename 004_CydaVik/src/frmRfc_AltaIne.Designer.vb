<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_AltaIne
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_AltaIne))
        Me.cmbTipPro = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnGrabar = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnBorrar = New System.Windows.Forms.Button
        Me.txtIdCnt5 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtIdCnt4 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtIdCnt3 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtIdCnt2 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtIdCnt1 = New System.Windows.Forms.TextBox
        Me.cmbAmb = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbEnt = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtIdCnt = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbCom = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grdCdx = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.fraCdx = New System.Windows.Forms.GroupBox
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Ent = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Amb = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Id1 = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Id2 = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Id3 = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Id4 = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Id5 = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraCdx.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbTipPro
        '
        Me.cmbTipPro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipPro.FormattingEnabled = True
        Me.cmbTipPro.Items.AddRange(New Object() {"Ordinario", "Precampaña", "Campaña"})
        Me.cmbTipPro.Location = New System.Drawing.Point(7, 30)
        Me.cmbTipPro.Name = "cmbTipPro"
        Me.cmbTipPro.Size = New System.Drawing.Size(94, 21)
        Me.cmbTipPro.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmbTipPro, "Tipo de proceso")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Tipo de proceso"
        Me.ToolTip1.SetToolTip(Me.Label1, "Tipo de proceso")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnGrabar)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.btnBorrar)
        Me.GroupBox1.Controls.Add(Me.txtIdCnt5)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtIdCnt4)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtIdCnt3)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtIdCnt2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtIdCnt1)
        Me.GroupBox1.Controls.Add(Me.cmbAmb)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbEnt)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(429, 60)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'btnGrabar
        '
        Me.btnGrabar.Image = CType(resources.GetObject("btnGrabar.Image"), System.Drawing.Image)
        Me.btnGrabar.Location = New System.Drawing.Point(396, 27)
        Me.btnGrabar.Name = "btnGrabar"
        Me.btnGrabar.Size = New System.Drawing.Size(24, 24)
        Me.btnGrabar.TabIndex = 95
        Me.ToolTip1.SetToolTip(Me.btnGrabar, "Grabar el registro")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(344, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 18)
        Me.Label9.TabIndex = 57
        Me.Label9.Text = "IdCnt5"
        Me.ToolTip1.SetToolTip(Me.Label9, "Id Contabilidad")
        '
        'btnBorrar
        '
        Me.btnBorrar.Image = CType(resources.GetObject("btnBorrar.Image"), System.Drawing.Image)
        Me.btnBorrar.Location = New System.Drawing.Point(7, 28)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(24, 24)
        Me.btnBorrar.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.btnBorrar, "Borrar el registro")
        Me.btnBorrar.Visible = False
        '
        'txtIdCnt5
        '
        Me.txtIdCnt5.Location = New System.Drawing.Point(344, 31)
        Me.txtIdCnt5.MaxLength = 6
        Me.txtIdCnt5.Name = "txtIdCnt5"
        Me.txtIdCnt5.Size = New System.Drawing.Size(49, 20)
        Me.txtIdCnt5.TabIndex = 6
        Me.txtIdCnt5.Text = "999999"
        Me.ToolTip1.SetToolTip(Me.txtIdCnt5, "Id Contabilidad")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(295, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 18)
        Me.Label8.TabIndex = 55
        Me.Label8.Text = "IdCnt4"
        Me.ToolTip1.SetToolTip(Me.Label8, "Id Contabilidad")
        '
        'txtIdCnt4
        '
        Me.txtIdCnt4.Location = New System.Drawing.Point(295, 31)
        Me.txtIdCnt4.MaxLength = 6
        Me.txtIdCnt4.Name = "txtIdCnt4"
        Me.txtIdCnt4.Size = New System.Drawing.Size(49, 20)
        Me.txtIdCnt4.TabIndex = 5
        Me.txtIdCnt4.Text = "999999"
        Me.ToolTip1.SetToolTip(Me.txtIdCnt4, "Id Contabilidad")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(246, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 18)
        Me.Label7.TabIndex = 53
        Me.Label7.Text = "IdCnt3"
        Me.ToolTip1.SetToolTip(Me.Label7, "Id Contabilidad")
        '
        'txtIdCnt3
        '
        Me.txtIdCnt3.Location = New System.Drawing.Point(246, 31)
        Me.txtIdCnt3.MaxLength = 6
        Me.txtIdCnt3.Name = "txtIdCnt3"
        Me.txtIdCnt3.Size = New System.Drawing.Size(49, 20)
        Me.txtIdCnt3.TabIndex = 4
        Me.txtIdCnt3.Text = "999999"
        Me.ToolTip1.SetToolTip(Me.txtIdCnt3, "Id Contabilidad")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(197, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 18)
        Me.Label6.TabIndex = 51
        Me.Label6.Text = "IdCnt2"
        Me.ToolTip1.SetToolTip(Me.Label6, "Id Contabilidad")
        '
        'txtIdCnt2
        '
        Me.txtIdCnt2.Location = New System.Drawing.Point(197, 31)
        Me.txtIdCnt2.MaxLength = 6
        Me.txtIdCnt2.Name = "txtIdCnt2"
        Me.txtIdCnt2.Size = New System.Drawing.Size(49, 20)
        Me.txtIdCnt2.TabIndex = 3
        Me.txtIdCnt2.Text = "999999"
        Me.ToolTip1.SetToolTip(Me.txtIdCnt2, "Id Contabilidad")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(148, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 18)
        Me.Label5.TabIndex = 49
        Me.Label5.Text = "IdCnt1"
        Me.ToolTip1.SetToolTip(Me.Label5, "Id Contabilidad")
        '
        'txtIdCnt1
        '
        Me.txtIdCnt1.Location = New System.Drawing.Point(148, 31)
        Me.txtIdCnt1.MaxLength = 6
        Me.txtIdCnt1.Name = "txtIdCnt1"
        Me.txtIdCnt1.Size = New System.Drawing.Size(49, 20)
        Me.txtIdCnt1.TabIndex = 2
        Me.txtIdCnt1.Text = "999999"
        Me.ToolTip1.SetToolTip(Me.txtIdCnt1, "Id Contabilidad")
        '
        'cmbAmb
        '
        Me.cmbAmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAmb.FormattingEnabled = True
        Me.cmbAmb.Items.AddRange(New Object() {"Local", "Federal"})
        Me.cmbAmb.Location = New System.Drawing.Point(85, 31)
        Me.cmbAmb.Name = "cmbAmb"
        Me.cmbAmb.Size = New System.Drawing.Size(63, 21)
        Me.cmbAmb.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmbAmb, "Ambito")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(85, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 18)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "Ambito"
        Me.ToolTip1.SetToolTip(Me.Label4, "Ambito")
        '
        'cmbEnt
        '
        Me.cmbEnt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEnt.FormattingEnabled = True
        Me.cmbEnt.Items.AddRange(New Object() {"AGU", "BCN", "BCS", "CAM", "CHP", "CHH", "COA", "COL", "DIF", "DUR", "GUA", "GRO", "HID", "JAL", "MEX", "MIC", "MOR", "NAY", "NLE", "OAX", "PUE", "QTO", "ROO", "SLP", "SIN", "SON", "TAB", "TAM", "TLA", "VER", "YUC", "ZAC"})
        Me.cmbEnt.Location = New System.Drawing.Point(34, 31)
        Me.cmbEnt.MaxDropDownItems = 20
        Me.cmbEnt.Name = "cmbEnt"
        Me.cmbEnt.Size = New System.Drawing.Size(51, 21)
        Me.cmbEnt.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmbEnt, "Entidad o Estado")
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(34, 13)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(51, 18)
        Me.Label14.TabIndex = 40
        Me.Label14.Text = "Entidad"
        Me.ToolTip1.SetToolTip(Me.Label14, "Entidad o Estado")
        '
        'txtIdCnt
        '
        Me.txtIdCnt.Location = New System.Drawing.Point(217, 30)
        Me.txtIdCnt.MaxLength = 6
        Me.txtIdCnt.Name = "txtIdCnt"
        Me.txtIdCnt.Size = New System.Drawing.Size(49, 20)
        Me.txtIdCnt.TabIndex = 2
        Me.txtIdCnt.Text = "999999"
        Me.ToolTip1.SetToolTip(Me.txtIdCnt, "Id Contabilidad")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(217, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Id Cnt"
        Me.ToolTip1.SetToolTip(Me.Label3, "Id Contabilidad")
        '
        'cmbCom
        '
        Me.cmbCom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCom.FormattingEnabled = True
        Me.cmbCom.Items.AddRange(New Object() {"Ejecutivo Nacional", "Ejecutivo Estatal", "Directivo Estatal"})
        Me.cmbCom.Location = New System.Drawing.Point(101, 30)
        Me.cmbCom.Name = "cmbCom"
        Me.cmbCom.Size = New System.Drawing.Size(116, 21)
        Me.cmbCom.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmbCom, "Tipo de Comité")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(101, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(116, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Comité"
        Me.ToolTip1.SetToolTip(Me.Label2, "Tipo de Comité")
        '
        'grdCdx
        '
        Me.grdCdx.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCdx.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx.CaptionVisible = False
        Me.grdCdx.DataMember = ""
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(6, 76)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.ReadOnly = True
        Me.grdCdx.Size = New System.Drawing.Size(429, 145)
        Me.grdCdx.TabIndex = 5
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.grdCdx.TabStop = False
        Me.ToolTip1.SetToolTip(Me.grdCdx, "Click o doble click en registro para modificar")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Ent, Me.Amb, Me.Id1, Me.Id2, Me.Id3, Me.Id4, Me.Id5})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabCdx"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'fraCdx
        '
        Me.fraCdx.Controls.Add(Me.grdCdx)
        Me.fraCdx.Controls.Add(Me.GroupBox1)
        Me.fraCdx.Location = New System.Drawing.Point(12, 87)
        Me.fraCdx.Name = "fraCdx"
        Me.fraCdx.Size = New System.Drawing.Size(444, 227)
        Me.fraCdx.TabIndex = 3
        Me.fraCdx.TabStop = False
        '
        'btnCancelar
        '
        Me.btnCancelar.BackgroundImage = CType(resources.GetObject("btnCancelar.BackgroundImage"), System.Drawing.Image)
        Me.btnCancelar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCancelar.Location = New System.Drawing.Point(254, 320)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(91, 51)
        Me.btnCancelar.TabIndex = 174
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.BackgroundImage = CType(resources.GetObject("btnAceptar.BackgroundImage"), System.Drawing.Image)
        Me.btnAceptar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAceptar.Location = New System.Drawing.Point(365, 320)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(91, 51)
        Me.btnAceptar.TabIndex = 175
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtIdCnt)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmbTipPro)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.cmbCom)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 26)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(277, 55)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'Ent
        '
        Me.Ent.Format = ""
        Me.Ent.FormatInfo = Nothing
        Me.Ent.HeaderText = "Ent"
        Me.Ent.MappingName = "aEnt"
        Me.Ent.NullText = ""
        Me.Ent.ReadOnly = True
        Me.Ent.Width = 40
        '
        'Amb
        '
        Me.Amb.Format = ""
        Me.Amb.FormatInfo = Nothing
        Me.Amb.HeaderText = "Ambito"
        Me.Amb.MappingName = "aAmb"
        Me.Amb.NullText = ""
        Me.Amb.ReadOnly = True
        Me.Amb.Width = 80
        '
        'Id1
        '
        Me.Id1.Format = ""
        Me.Id1.FormatInfo = Nothing
        Me.Id1.HeaderText = "IdCnt1"
        Me.Id1.MappingName = "aId1"
        Me.Id1.NullText = ""
        Me.Id1.ReadOnly = True
        Me.Id1.Width = 50
        '
        'Id2
        '
        Me.Id2.Format = ""
        Me.Id2.FormatInfo = Nothing
        Me.Id2.HeaderText = "IdCnt2"
        Me.Id2.MappingName = "aId2"
        Me.Id2.NullText = ""
        Me.Id2.ReadOnly = True
        Me.Id2.Width = 50
        '
        'Id3
        '
        Me.Id3.Format = ""
        Me.Id3.FormatInfo = Nothing
        Me.Id3.HeaderText = "IdCnt3"
        Me.Id3.MappingName = "aId3"
        Me.Id3.NullText = ""
        Me.Id3.ReadOnly = True
        Me.Id3.Width = 50
        '
        'Id4
        '
        Me.Id4.Format = ""
        Me.Id4.FormatInfo = Nothing
        Me.Id4.HeaderText = "IdCnt4"
        Me.Id4.MappingName = "aId4"
        Me.Id4.NullText = ""
        Me.Id4.ReadOnly = True
        Me.Id4.Width = 50
        '
        'Id5
        '
        Me.Id5.Format = ""
        Me.Id5.FormatInfo = Nothing
        Me.Id5.HeaderText = "IdCnt5"
        Me.Id5.MappingName = "aId5"
        Me.Id5.NullText = ""
        Me.Id5.ReadOnly = True
        Me.Id5.Width = 50
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(12, 349)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 202
        Me.PicLogo.TabStop = False
        '
        'frmRfc_AltaIne
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(466, 383)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.fraCdx)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_AltaIne"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Alta datos INE"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraCdx.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbTipPro As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbCom As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtIdCnt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents fraCdx As System.Windows.Forms.GroupBox
    Friend WithEvents cmbEnt As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents cmbAmb As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtIdCnt1 As System.Windows.Forms.TextBox
    Friend WithEvents btnGrabar As System.Windows.Forms.Button
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtIdCnt5 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtIdCnt4 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtIdCnt3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtIdCnt2 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Ent As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Amb As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Id1 As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Id2 As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Id3 As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Id4 As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Id5 As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
End Class
