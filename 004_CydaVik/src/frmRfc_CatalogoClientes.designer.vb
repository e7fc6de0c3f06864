<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_CatalogoClientes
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
    Friend WithEvents grdClientes As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Rfc As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Domicilio As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Colonia As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ClaveCiudad As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cp As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Telefono As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Fax As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Email As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Curp As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Folio As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ClaveIva As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Tipo As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRfc As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents chkRep As System.Windows.Forms.CheckBox
    Friend WithEvents Cli As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Num As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents chkFacSem As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents InsertarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_CatalogoClientes))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grdClientes = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtNombre = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtRfc = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblReg = New System.Windows.Forms.Label
        Me.chkRep = New System.Windows.Forms.CheckBox
        Me.chkFacSem = New System.Windows.Forms.CheckBox
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.InsertarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.Cli = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Rfc = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Nombre = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Domicilio = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Num = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Colonia = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.ClaveCiudad = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Cp = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Telefono = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Fax = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Email = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Curp = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Folio = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.ClaveIva = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Tipo = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdClientes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdClientes)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(872, 560)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'grdClientes
        '
        Me.grdClientes.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdClientes.CaptionForeColor = System.Drawing.Color.White
        Me.grdClientes.CaptionVisible = False
        Me.grdClientes.DataMember = ""
        Me.grdClientes.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdClientes.Location = New System.Drawing.Point(8, 16)
        Me.grdClientes.Name = "grdClientes"
        Me.grdClientes.ReadOnly = True
        Me.grdClientes.Size = New System.Drawing.Size(856, 535)
        Me.grdClientes.TabIndex = 0
        Me.grdClientes.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.ToolTip1.SetToolTip(Me.grdClientes, "Doble click en registro, para insertar")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdClientes
        Me.DataGridTableStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Cli, Me.Rfc, Me.Nombre, Me.Domicilio, Me.Num, Me.Colonia, Me.ClaveCiudad, Me.Cp, Me.Telefono, Me.Fax, Me.Email, Me.Curp, Me.Folio, Me.ClaveIva, Me.Tipo})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "RfcClientes"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(8, 24)
        Me.txtNombre.MaxLength = 60
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(192, 20)
        Me.txtNombre.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtNombre, "Nombre del cliente")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Location = New System.Drawing.Point(671, 613)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(208, 48)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox2, "Búsqueda por Nombre")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(192, 16)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Nombre del Cliente"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtRfc)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(455, 613)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(208, 48)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox3, "Búsqueda por Rfc")
        '
        'txtRfc
        '
        Me.txtRfc.Location = New System.Drawing.Point(8, 24)
        Me.txtRfc.MaxLength = 60
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Size = New System.Drawing.Size(192, 20)
        Me.txtRfc.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtRfc, "Rfc del cliente")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(192, 16)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "Registro Federal de Causantes"
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblReg.Location = New System.Drawing.Point(25, 610)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(42, 16)
        Me.lblReg.TabIndex = 53
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Total registros")
        '
        'chkRep
        '
        Me.chkRep.AutoSize = True
        Me.chkRep.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRep.Location = New System.Drawing.Point(327, 639)
        Me.chkRep.Name = "chkRep"
        Me.chkRep.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkRep.Size = New System.Drawing.Size(100, 17)
        Me.chkRep.TabIndex = 54
        Me.chkRep.Text = "Reporte 1 línea"
        Me.ToolTip1.SetToolTip(Me.chkRep, "Reporte en 1línea")
        Me.chkRep.UseVisualStyleBackColor = True
        '
        'chkFacSem
        '
        Me.chkFacSem.AutoSize = True
        Me.chkFacSem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFacSem.Location = New System.Drawing.Point(327, 622)
        Me.chkFacSem.Name = "chkFacSem"
        Me.chkFacSem.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkFacSem.Size = New System.Drawing.Size(101, 17)
        Me.chkFacSem.TabIndex = 55
        Me.chkFacSem.Text = "Crédito semanal"
        Me.ToolTip1.SetToolTip(Me.chkFacSem, "Clientes con crédito semanal")
        Me.chkFacSem.UseVisualStyleBackColor = True
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.NuevoToolStripButton, Me.ImprimirToolStripButton, Me.InsertarToolStripButton, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(886, 44)
        Me.ToolStrip1.TabIndex = 174
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'NuevoToolStripButton
        '
        Me.NuevoToolStripButton.Image = CType(resources.GetObject("NuevoToolStripButton.Image"), System.Drawing.Image)
        Me.NuevoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NuevoToolStripButton.Name = "NuevoToolStripButton"
        Me.NuevoToolStripButton.Size = New System.Drawing.Size(46, 41)
        Me.NuevoToolStripButton.Text = "&Nuevo"
        Me.NuevoToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.NuevoToolStripButton.ToolTipText = "Nuevo agente"
        '
        'ImprimirToolStripButton
        '
        Me.ImprimirToolStripButton.Image = CType(resources.GetObject("ImprimirToolStripButton.Image"), System.Drawing.Image)
        Me.ImprimirToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImprimirToolStripButton.Name = "ImprimirToolStripButton"
        Me.ImprimirToolStripButton.Size = New System.Drawing.Size(57, 41)
        Me.ImprimirToolStripButton.Text = "&Imprimir"
        Me.ImprimirToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 44)
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(15, 637)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 191
        Me.PicLogo.TabStop = False
        '
        'Cli
        '
        Me.Cli.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Cli.Format = ""
        Me.Cli.FormatInfo = Nothing
        Me.Cli.HeaderText = "Clave"
        Me.Cli.MappingName = "RfcClientes_Cli"
        Me.Cli.NullText = ""
        Me.Cli.ReadOnly = True
        Me.Cli.Width = 50
        '
        'Rfc
        '
        Me.Rfc.Format = ""
        Me.Rfc.FormatInfo = Nothing
        Me.Rfc.HeaderText = "Rfc"
        Me.Rfc.MappingName = "RfcClientes_ClaveRfc"
        Me.Rfc.NullText = ""
        Me.Rfc.ReadOnly = True
        Me.Rfc.Width = 110
        '
        'Nombre
        '
        Me.Nombre.Format = ""
        Me.Nombre.FormatInfo = Nothing
        Me.Nombre.HeaderText = "Nombre del cliente"
        Me.Nombre.MappingName = "RfcClientes_Nombre"
        Me.Nombre.NullText = ""
        Me.Nombre.ReadOnly = True
        Me.Nombre.Width = 200
        '
        'Domicilio
        '
        Me.Domicilio.Format = ""
        Me.Domicilio.FormatInfo = Nothing
        Me.Domicilio.HeaderText = "Domicilio"
        Me.Domicilio.MappingName = "RfcClientes_Domicilio"
        Me.Domicilio.NullText = ""
        Me.Domicilio.ReadOnly = True
        Me.Domicilio.Width = 200
        '
        'Num
        '
        Me.Num.Format = ""
        Me.Num.FormatInfo = Nothing
        Me.Num.HeaderText = "Num/Ext"
        Me.Num.MappingName = "RfcClientes_Num"
        Me.Num.NullText = ""
        Me.Num.ReadOnly = True
        Me.Num.Width = 50
        '
        'Colonia
        '
        Me.Colonia.Format = ""
        Me.Colonia.FormatInfo = Nothing
        Me.Colonia.HeaderText = "Colonia"
        Me.Colonia.MappingName = "RfcClientes_Colonia"
        Me.Colonia.NullText = ""
        Me.Colonia.ReadOnly = True
        Me.Colonia.Width = 200
        '
        'ClaveCiudad
        '
        Me.ClaveCiudad.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.ClaveCiudad.Format = ""
        Me.ClaveCiudad.FormatInfo = Nothing
        Me.ClaveCiudad.HeaderText = "Ciudad"
        Me.ClaveCiudad.MappingName = "RfcClientes_ClaveCiudad"
        Me.ClaveCiudad.NullText = ""
        Me.ClaveCiudad.ReadOnly = True
        Me.ClaveCiudad.Width = 50
        '
        'Cp
        '
        Me.Cp.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Cp.Format = ""
        Me.Cp.FormatInfo = Nothing
        Me.Cp.HeaderText = "Cp"
        Me.Cp.MappingName = "RfcClientes_Cp"
        Me.Cp.NullText = ""
        Me.Cp.ReadOnly = True
        Me.Cp.Width = 44
        '
        'Telefono
        '
        Me.Telefono.Format = ""
        Me.Telefono.FormatInfo = Nothing
        Me.Telefono.HeaderText = "Teléfono"
        Me.Telefono.MappingName = "RfcClientes_Telefono"
        Me.Telefono.NullText = ""
        Me.Telefono.ReadOnly = True
        Me.Telefono.Width = 130
        '
        'Fax
        '
        Me.Fax.Format = ""
        Me.Fax.FormatInfo = Nothing
        Me.Fax.HeaderText = "Celular"
        Me.Fax.MappingName = "RfcClientes_Fax"
        Me.Fax.NullText = ""
        Me.Fax.ReadOnly = True
        Me.Fax.Width = 80
        '
        'Email
        '
        Me.Email.Format = ""
        Me.Email.FormatInfo = Nothing
        Me.Email.HeaderText = "Correo E"
        Me.Email.MappingName = "RfcClientes_Email"
        Me.Email.NullText = ""
        Me.Email.ReadOnly = True
        Me.Email.Width = 160
        '
        'Curp
        '
        Me.Curp.Format = ""
        Me.Curp.FormatInfo = Nothing
        Me.Curp.HeaderText = "Curp"
        Me.Curp.MappingName = "RfcClientes_Curp"
        Me.Curp.NullText = ""
        Me.Curp.ReadOnly = True
        Me.Curp.Width = 110
        '
        'Folio
        '
        Me.Folio.Format = ""
        Me.Folio.FormatInfo = Nothing
        Me.Folio.HeaderText = "Folio"
        Me.Folio.MappingName = "RfcClientes_Folio"
        Me.Folio.NullText = ""
        Me.Folio.ReadOnly = True
        Me.Folio.Width = 75
        '
        'ClaveIva
        '
        Me.ClaveIva.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.ClaveIva.Format = ""
        Me.ClaveIva.FormatInfo = Nothing
        Me.ClaveIva.HeaderText = "Iva"
        Me.ClaveIva.MappingName = "RfcClientes_ClaveIva"
        Me.ClaveIva.NullText = ""
        Me.ClaveIva.ReadOnly = True
        Me.ClaveIva.Width = 40
        '
        'Tipo
        '
        Me.Tipo.Format = ""
        Me.Tipo.FormatInfo = Nothing
        Me.Tipo.HeaderText = "Tipo"
        Me.Tipo.MappingName = "RfcClientes_Tipo"
        Me.Tipo.NullText = ""
        Me.Tipo.ReadOnly = True
        Me.Tipo.Width = 88
        '
        'frmRfc_CatalogoClientes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(886, 668)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.chkFacSem)
        Me.Controls.Add(Me.chkRep)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_CatalogoClientes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Catálogo de clientes"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdClientes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
