Partial Class frmRfc_FacturasDetalle
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse usando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_FacturasDetalle))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grdCdx = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.Serie = New CydaVik.SelectableColumnNoActiveCell()
        Me.Factura = New CydaVik.SelectableColumnNoActiveCell()
        Me.Fecha = New CydaVik.SelectableColumnNoActiveCell()
        Me.Rfc = New CydaVik.SelectableColumnNoActiveCell()
        Me.Cli = New CydaVik.SelectableColumnNoActiveCell()
        Me.Nombre = New CydaVik.SelectableColumnNoActiveCell()
        Me.Ciudad = New CydaVik.SelectableColumnNoActiveCell()
        Me.Subtotal = New CydaVik.SelectableColumnNoActiveCell()
        Me.Ieps = New CydaVik.SelectableColumnNoActiveCell()
        Me.Ish = New CydaVik.DataGridTextBoxColumnNoActiveCell()
        Me.Iva = New CydaVik.SelectableColumnNoActiveCell()
        Me.Total = New CydaVik.SelectableColumnNoActiveCell()
        Me.Propina = New CydaVik.SelectableColumnNoActiveCell()
        Me.FolioNota = New CydaVik.SelectableColumnNoActiveCell()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblIsh = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblIeps = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblSubtotal = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblPropina = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblIva = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRegistros = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtRfc = New System.Windows.Forms.TextBox()
        Me.cmnuRfc = New System.Windows.Forms.ContextMenu()
        Me.cmnuClientes = New System.Windows.Forms.MenuItem()
        Me.txtCiudad = New System.Windows.Forms.TextBox()
        Me.cmnuCiudad = New System.Windows.Forms.ContextMenu()
        Me.cmnuCiudades = New System.Windows.Forms.MenuItem()
        Me.dtpFechaIni = New System.Windows.Forms.DateTimePicker()
        Me.dtpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.txtImpIni = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.txtImpFin = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.txtFacIni = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.txtFacFin = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.cmbStaFac = New System.Windows.Forms.ComboBox()
        Me.txtClaveConcepto = New System.Windows.Forms.TextBox()
        Me.cmsConsultarConceptos = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsConsCon = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblCon = New System.Windows.Forms.Label()
        Me.chkFacTot = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkEve = New System.Windows.Forms.CheckBox()
        Me.txtEve = New System.Windows.Forms.TextBox()
        Me.cmnuEve = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarEventosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbForPag = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbCc = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtLoc = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.chkSaldo = New System.Windows.Forms.CheckBox()
        Me.cmbSistema = New System.Windows.Forms.ComboBox()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.ChkNot = New System.Windows.Forms.CheckBox()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClientesToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CiudadesToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.cmsConsultarConceptos.SuspendLayout()
        Me.cmnuEve.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdCdx)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(927, 505)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'grdCdx
        '
        Me.grdCdx.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCdx.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx.CaptionVisible = False
        Me.grdCdx.DataMember = ""
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(8, 16)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.ReadOnly = True
        Me.grdCdx.Size = New System.Drawing.Size(913, 480)
        Me.grdCdx.TabIndex = 0
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.ToolTip1.SetToolTip(Me.grdCdx, "Clic en columna para ordenar")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Serie, Me.Factura, Me.Fecha, Me.Rfc, Me.Cli, Me.Nombre, Me.Ciudad, Me.Subtotal, Me.Ieps, Me.Ish, Me.Iva, Me.Total, Me.Propina, Me.FolioNota})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tblGrid"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Serie
        '
        Me.Serie.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Serie.Format = ""
        Me.Serie.FormatInfo = Nothing
        Me.Serie.HeaderText = "Serie"
        Me.Serie.MappingName = "aFeSer"
        Me.Serie.NullText = ""
        Me.Serie.ReadOnly = True
        Me.Serie.Width = 50
        '
        'Factura
        '
        Me.Factura.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Factura.Format = ""
        Me.Factura.FormatInfo = Nothing
        Me.Factura.HeaderText = "Factura ."
        Me.Factura.MappingName = "aFactura"
        Me.Factura.NullText = ""
        Me.Factura.ReadOnly = True
        Me.Factura.Width = 65
        '
        'Fecha
        '
        Me.Fecha.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Fecha.Format = ""
        Me.Fecha.FormatInfo = Nothing
        Me.Fecha.HeaderText = "Fecha"
        Me.Fecha.MappingName = "aFecha"
        Me.Fecha.NullText = ""
        Me.Fecha.ReadOnly = True
        Me.Fecha.Width = 70
        '
        'Rfc
        '
        Me.Rfc.Format = ""
        Me.Rfc.FormatInfo = Nothing
        Me.Rfc.HeaderText = "Rfc"
        Me.Rfc.MappingName = "aRfc"
        Me.Rfc.NullText = ""
        Me.Rfc.ReadOnly = True
        Me.Rfc.Width = 115
        '
        'Cli
        '
        Me.Cli.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Cli.Format = ""
        Me.Cli.FormatInfo = Nothing
        Me.Cli.HeaderText = "Clave"
        Me.Cli.MappingName = "aCli"
        Me.Cli.NullText = ""
        Me.Cli.ReadOnly = True
        Me.Cli.Width = 50
        '
        'Nombre
        '
        Me.Nombre.Format = ""
        Me.Nombre.FormatInfo = Nothing
        Me.Nombre.HeaderText = "Nombre del cliente"
        Me.Nombre.MappingName = "aNombre"
        Me.Nombre.NullText = ""
        Me.Nombre.ReadOnly = True
        Me.Nombre.Width = 200
        '
        'Ciudad
        '
        Me.Ciudad.Format = ""
        Me.Ciudad.FormatInfo = Nothing
        Me.Ciudad.HeaderText = "Ciudad"
        Me.Ciudad.MappingName = "aCiudad"
        Me.Ciudad.NullText = ""
        Me.Ciudad.ReadOnly = True
        Me.Ciudad.Width = 103
        '
        'Subtotal
        '
        Me.Subtotal.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Subtotal.Format = "#,##0.00"
        Me.Subtotal.FormatInfo = Nothing
        Me.Subtotal.HeaderText = "SubTotal ."
        Me.Subtotal.MappingName = "aSubtotal"
        Me.Subtotal.NullText = ""
        Me.Subtotal.ReadOnly = True
        Me.Subtotal.Width = 85
        '
        'Ieps
        '
        Me.Ieps.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Ieps.Format = "#,##0.00"
        Me.Ieps.FormatInfo = Nothing
        Me.Ieps.HeaderText = "Ieps ."
        Me.Ieps.MappingName = "aIepNet"
        Me.Ieps.NullText = ""
        Me.Ieps.ReadOnly = True
        Me.Ieps.Width = 85
        '
        'Ish
        '
        Me.Ish.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Ish.Format = "#,##0.00"
        Me.Ish.FormatInfo = Nothing
        Me.Ish.HeaderText = "Ish ."
        Me.Ish.MappingName = "aRetIva"
        Me.Ish.NullText = ""
        Me.Ish.ReadOnly = True
        Me.Ish.Width = 85
        '
        'Iva
        '
        Me.Iva.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Iva.Format = "#,##0.00"
        Me.Iva.FormatInfo = Nothing
        Me.Iva.HeaderText = "Iva ."
        Me.Iva.MappingName = "aIva"
        Me.Iva.NullText = ""
        Me.Iva.ReadOnly = True
        Me.Iva.Width = 85
        '
        'Total
        '
        Me.Total.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Total.Format = "#,##0.00"
        Me.Total.FormatInfo = Nothing
        Me.Total.HeaderText = "Total ."
        Me.Total.MappingName = "aTotal"
        Me.Total.NullText = ""
        Me.Total.ReadOnly = True
        Me.Total.Width = 85
        '
        'Propina
        '
        Me.Propina.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Propina.Format = "#,##0.00"
        Me.Propina.FormatInfo = Nothing
        Me.Propina.HeaderText = "Propina ."
        Me.Propina.MappingName = "aPropina"
        Me.Propina.NullText = ""
        Me.Propina.ReadOnly = True
        Me.Propina.Width = 85
        '
        'FolioNota
        '
        Me.FolioNota.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.FolioNota.Format = ""
        Me.FolioNota.FormatInfo = Nothing
        Me.FolioNota.HeaderText = "Folio Nota ."
        Me.FolioNota.MappingName = "aFolioNota"
        Me.FolioNota.NullText = ""
        Me.FolioNota.ReadOnly = True
        Me.FolioNota.Width = 70
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblIsh)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.lblIeps)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.lblSubtotal)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.lblPropina)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.lblTotal)
        Me.GroupBox2.Controls.Add(Me.lblIva)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.lblRegistros)
        Me.GroupBox2.Location = New System.Drawing.Point(461, 554)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(487, 48)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'lblIsh
        '
        Me.lblIsh.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIsh.Location = New System.Drawing.Point(191, 24)
        Me.lblIsh.Name = "lblIsh"
        Me.lblIsh.Size = New System.Drawing.Size(62, 16)
        Me.lblIsh.TabIndex = 14
        Me.lblIsh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblIsh, "Ish")
        '
        'Label19
        '
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Location = New System.Drawing.Point(191, 8)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 16)
        Me.Label19.TabIndex = 13
        Me.Label19.Text = "Ish"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIeps
        '
        Me.lblIeps.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIeps.Location = New System.Drawing.Point(129, 24)
        Me.lblIeps.Name = "lblIeps"
        Me.lblIeps.Size = New System.Drawing.Size(62, 16)
        Me.lblIeps.TabIndex = 12
        Me.lblIeps.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblIeps, "Ieps")
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Location = New System.Drawing.Point(129, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(62, 16)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "Ieps"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSubtotal
        '
        Me.lblSubtotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSubtotal.Location = New System.Drawing.Point(41, 24)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(88, 16)
        Me.lblSubtotal.TabIndex = 10
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblSubtotal, "Subtotal")
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(420, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Propina"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPropina
        '
        Me.lblPropina.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPropina.Location = New System.Drawing.Point(420, 24)
        Me.lblPropina.Name = "lblPropina"
        Me.lblPropina.Size = New System.Drawing.Size(61, 16)
        Me.lblPropina.TabIndex = 8
        Me.lblPropina.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblPropina, "Propina")
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Location = New System.Drawing.Point(331, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Total"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(253, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Iva"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(41, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Subtotal"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTotal
        '
        Me.lblTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal.Location = New System.Drawing.Point(331, 24)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(88, 16)
        Me.lblTotal.TabIndex = 4
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblTotal, "Total")
        '
        'lblIva
        '
        Me.lblIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIva.Location = New System.Drawing.Point(253, 24)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(78, 16)
        Me.lblIva.TabIndex = 3
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblIva, "Iva")
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(6, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Fact"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRegistros
        '
        Me.lblRegistros.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRegistros.Location = New System.Drawing.Point(6, 24)
        Me.lblRegistros.Name = "lblRegistros"
        Me.lblRegistros.Size = New System.Drawing.Size(35, 16)
        Me.lblRegistros.TabIndex = 0
        Me.lblRegistros.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblRegistros, "N·mero de facturas")
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(152, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 16)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Importe"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtRfc
        '
        Me.txtRfc.ContextMenu = Me.cmnuRfc
        Me.txtRfc.Location = New System.Drawing.Point(8, 32)
        Me.txtRfc.MaxLength = 20
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Size = New System.Drawing.Size(112, 20)
        Me.txtRfc.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtRfc, "Clic derecho para consultar clientes")
        '
        'cmnuRfc
        '
        Me.cmnuRfc.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuClientes})
        '
        'cmnuClientes
        '
        Me.cmnuClientes.Index = 0
        Me.cmnuClientes.Text = "Consultar clientes"
        '
        'txtCiudad
        '
        Me.txtCiudad.ContextMenu = Me.cmnuCiudad
        Me.txtCiudad.Location = New System.Drawing.Point(120, 32)
        Me.txtCiudad.MaxLength = 40
        Me.txtCiudad.Name = "txtCiudad"
        Me.txtCiudad.Size = New System.Drawing.Size(78, 20)
        Me.txtCiudad.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCiudad, "Clic derecho para consultar ciudades")
        '
        'cmnuCiudad
        '
        Me.cmnuCiudad.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuCiudades})
        '
        'cmnuCiudades
        '
        Me.cmnuCiudades.Index = 0
        Me.cmnuCiudades.Text = "Consultar ciudades"
        '
        'dtpFechaIni
        '
        Me.dtpFechaIni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaIni.Location = New System.Drawing.Point(64, 32)
        Me.dtpFechaIni.Name = "dtpFechaIni"
        Me.dtpFechaIni.Size = New System.Drawing.Size(88, 20)
        Me.dtpFechaIni.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.dtpFechaIni, "Fecha inicial")
        Me.dtpFechaIni.Value = New Date(2000, 1, 1, 10, 39, 0, 0)
        '
        'dtpFechaFin
        '
        Me.dtpFechaFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaFin.Location = New System.Drawing.Point(64, 56)
        Me.dtpFechaFin.Name = "dtpFechaFin"
        Me.dtpFechaFin.Size = New System.Drawing.Size(88, 20)
        Me.dtpFechaFin.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.dtpFechaFin, "Fecha final")
        Me.dtpFechaFin.Value = New Date(2099, 12, 31, 17, 8, 0, 0)
        '
        'txtImpIni
        '
        Me.txtImpIni.Location = New System.Drawing.Point(152, 32)
        Me.txtImpIni.MaxLength = 12
        Me.txtImpIni.Name = "txtImpIni"
        Me.txtImpIni.Size = New System.Drawing.Size(80, 20)
        Me.txtImpIni.TabIndex = 87
        Me.txtImpIni.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtImpIni, "Importe inicial subtotal")
        '
        'txtImpFin
        '
        Me.txtImpFin.Location = New System.Drawing.Point(152, 56)
        Me.txtImpFin.MaxLength = 12
        Me.txtImpFin.Name = "txtImpFin"
        Me.txtImpFin.Size = New System.Drawing.Size(80, 20)
        Me.txtImpFin.TabIndex = 88
        Me.txtImpFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtImpFin, "Importe final subtotal")
        '
        'txtFacIni
        '
        Me.txtFacIni.Location = New System.Drawing.Point(8, 32)
        Me.txtFacIni.MaxLength = 12
        Me.txtFacIni.Name = "txtFacIni"
        Me.txtFacIni.Size = New System.Drawing.Size(56, 20)
        Me.txtFacIni.TabIndex = 88
        Me.txtFacIni.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtFacIni, "Factura inicial")
        '
        'txtFacFin
        '
        Me.txtFacFin.Location = New System.Drawing.Point(8, 56)
        Me.txtFacFin.MaxLength = 12
        Me.txtFacFin.Name = "txtFacFin"
        Me.txtFacFin.Size = New System.Drawing.Size(56, 20)
        Me.txtFacFin.TabIndex = 89
        Me.txtFacFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtFacFin, "Factura final")
        '
        'cmbStaFac
        '
        Me.cmbStaFac.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStaFac.Items.AddRange(New Object() {"Canceladas", "Facturas", "Notas Credito", "Factura global", "Todas"})
        Me.cmbStaFac.Location = New System.Drawing.Point(49, 8)
        Me.cmbStaFac.Name = "cmbStaFac"
        Me.cmbStaFac.Size = New System.Drawing.Size(93, 21)
        Me.cmbStaFac.TabIndex = 75
        Me.ToolTip1.SetToolTip(Me.cmbStaFac, "Tipo de documentos: Canceladas, Facturas, Notas de crΘdito o todas")
        '
        'txtClaveConcepto
        '
        Me.txtClaveConcepto.ContextMenuStrip = Me.cmsConsultarConceptos
        Me.txtClaveConcepto.Location = New System.Drawing.Point(21, 32)
        Me.txtClaveConcepto.MaxLength = 4
        Me.txtClaveConcepto.Name = "txtClaveConcepto"
        Me.txtClaveConcepto.Size = New System.Drawing.Size(40, 20)
        Me.txtClaveConcepto.TabIndex = 72
        Me.ToolTip1.SetToolTip(Me.txtClaveConcepto, "Clave del concepto")
        '
        'cmsConsultarConceptos
        '
        Me.cmsConsultarConceptos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsConsCon})
        Me.cmsConsultarConceptos.Name = "cmsConsultarConceptos"
        Me.cmsConsultarConceptos.Size = New System.Drawing.Size(184, 26)
        '
        'cmsConsCon
        '
        Me.cmsConsCon.Name = "cmsConsCon"
        Me.cmsConsCon.Size = New System.Drawing.Size(183, 22)
        Me.cmsConsCon.Text = "&Consultar conceptos"
        '
        'lblCon
        '
        Me.lblCon.Location = New System.Drawing.Point(61, 32)
        Me.lblCon.Name = "lblCon"
        Me.lblCon.Size = New System.Drawing.Size(197, 20)
        Me.lblCon.TabIndex = 73
        Me.lblCon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCon, "Descripcion del concepto")
        '
        'chkFacTot
        '
        Me.chkFacTot.AutoSize = True
        Me.chkFacTot.Location = New System.Drawing.Point(4, 38)
        Me.chkFacTot.Name = "chkFacTot"
        Me.chkFacTot.Size = New System.Drawing.Size(15, 14)
        Me.chkFacTot.TabIndex = 79
        Me.ToolTip1.SetToolTip(Me.chkFacTot, "Exhibir total de la factura que contiene el concepto")
        Me.chkFacTot.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 16)
        Me.Label5.TabIndex = 76
        Me.Label5.Text = "Docs"
        Me.ToolTip1.SetToolTip(Me.Label5, "Documentos")
        '
        'chkEve
        '
        Me.chkEve.AutoSize = True
        Me.chkEve.Location = New System.Drawing.Point(108, 644)
        Me.chkEve.Name = "chkEve"
        Me.chkEve.Size = New System.Drawing.Size(103, 17)
        Me.chkEve.TabIndex = 80
        Me.chkEve.Text = "Agrupar Clientes"
        Me.ToolTip1.SetToolTip(Me.chkEve, "Formato de reporte con eventos")
        Me.chkEve.UseVisualStyleBackColor = True
        '
        'txtEve
        '
        Me.txtEve.ContextMenuStrip = Me.cmnuEve
        Me.txtEve.Location = New System.Drawing.Point(97, 615)
        Me.txtEve.MaxLength = 8
        Me.txtEve.Name = "txtEve"
        Me.txtEve.Size = New System.Drawing.Size(56, 20)
        Me.txtEve.TabIndex = 81
        Me.ToolTip1.SetToolTip(Me.txtEve, "Clave de evento.  Clic derecho para consultar.")
        Me.txtEve.Visible = False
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
        'cmbForPag
        '
        Me.cmbForPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbForPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbForPag.FormattingEnabled = True
        Me.cmbForPag.Location = New System.Drawing.Point(76, 7)
        Me.cmbForPag.Name = "cmbForPag"
        Me.cmbForPag.Size = New System.Drawing.Size(137, 20)
        Me.cmbForPag.TabIndex = 159
        Me.ToolTip1.SetToolTip(Me.cmbForPag, "Forma de Pago")
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(2, 10)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 16)
        Me.Label14.TabIndex = 76
        Me.Label14.Text = "Forma pago"
        Me.ToolTip1.SetToolTip(Me.Label14, "Documentos")
        '
        'cmbCc
        '
        Me.cmbCc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCc.Items.AddRange(New Object() {"Contado", "Credito", "Todas"})
        Me.cmbCc.Location = New System.Drawing.Point(561, 607)
        Me.cmbCc.Name = "cmbCc"
        Me.cmbCc.Size = New System.Drawing.Size(93, 21)
        Me.cmbCc.TabIndex = 161
        Me.ToolTip1.SetToolTip(Me.cmbCc, "Tipo de documentos: Canceladas, Facturas, Notas de crΘdito o todas")
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(534, 610)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(21, 16)
        Me.Label16.TabIndex = 162
        Me.Label16.Text = "CC"
        Me.ToolTip1.SetToolTip(Me.Label16, "Documentos")
        '
        'txtLoc
        '
        Me.txtLoc.ContextMenuStrip = Me.cmnuEve
        Me.txtLoc.Location = New System.Drawing.Point(187, 614)
        Me.txtLoc.MaxLength = 8
        Me.txtLoc.Name = "txtLoc"
        Me.txtLoc.Size = New System.Drawing.Size(18, 20)
        Me.txtLoc.TabIndex = 163
        Me.txtLoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtLoc, "Localizacion")
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(159, 618)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(25, 16)
        Me.Label17.TabIndex = 164
        Me.Label17.Text = "Loc"
        Me.ToolTip1.SetToolTip(Me.Label17, "Localizacion")
        '
        'chkSaldo
        '
        Me.chkSaldo.AutoSize = True
        Me.chkSaldo.Location = New System.Drawing.Point(512, 610)
        Me.chkSaldo.Name = "chkSaldo"
        Me.chkSaldo.Size = New System.Drawing.Size(15, 14)
        Me.chkSaldo.TabIndex = 80
        Me.ToolTip1.SetToolTip(Me.chkSaldo, "Solo muestra facturas con saldo pendiente.")
        Me.chkSaldo.UseVisualStyleBackColor = True
        '
        'cmbSistema
        '
        Me.cmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSistema.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbSistema.Items.AddRange(New Object() {"Todas", "Factura", "Honorarios", "Arrendamiento", "Hospedaje", "100% ret iva"})
        Me.cmbSistema.Location = New System.Drawing.Point(9, 631)
        Me.cmbSistema.Name = "cmbSistema"
        Me.cmbSistema.Size = New System.Drawing.Size(88, 21)
        Me.cmbSistema.TabIndex = 165
        Me.ToolTip1.SetToolTip(Me.cmbSistema, "Tipo de Sistema de Facturación")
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
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.txtRfc)
        Me.GroupBox4.Controls.Add(Me.txtCiudad)
        Me.GroupBox4.Location = New System.Drawing.Point(7, 554)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(204, 58)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Seleccion por"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(120, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 16)
        Me.Label4.TabIndex = 71
        Me.Label4.Text = "Ciudad"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 16)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Rfc - Cliente"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(64, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Fecha"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 16)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Factura"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtFacFin)
        Me.GroupBox3.Controls.Add(Me.txtImpFin)
        Me.GroupBox3.Controls.Add(Me.txtImpIni)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.dtpFechaIni)
        Me.GroupBox3.Controls.Add(Me.dtpFechaFin)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txtFacIni)
        Me.GroupBox3.Location = New System.Drawing.Point(215, 554)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(240, 81)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Seleccion por rango"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.cmbStaFac)
        Me.GroupBox5.Location = New System.Drawing.Point(512, 626)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(152, 32)
        Me.GroupBox5.TabIndex = 77
        Me.GroupBox5.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblCon)
        Me.GroupBox6.Controls.Add(Me.txtClaveConcepto)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.chkFacTot)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Location = New System.Drawing.Point(670, 602)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(266, 56)
        Me.GroupBox6.TabIndex = 78
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Facturado por concepto"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(61, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(197, 16)
        Me.Label9.TabIndex = 71
        Me.Label9.Text = "Concepto"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(21, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 16)
        Me.Label13.TabIndex = 70
        Me.Label13.Text = "Clave"
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.cmbForPag)
        Me.GroupBox7.Controls.Add(Me.Label14)
        Me.GroupBox7.Location = New System.Drawing.Point(215, 636)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(221, 30)
        Me.GroupBox7.TabIndex = 160
        Me.GroupBox7.TabStop = False
        '
        'ChkNot
        '
        Me.ChkNot.AutoSize = True
        Me.ChkNot.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkNot.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ChkNot.Location = New System.Drawing.Point(13, 607)
        Me.ChkNot.Name = "ChkNot"
        Me.ChkNot.Size = New System.Drawing.Size(27, 17)
        Me.ChkNot.TabIndex = 72
        Me.ChkNot.Text = "!"
        Me.ChkNot.UseVisualStyleBackColor = True
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(9, 636)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 244
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.NuevoToolStripButton, Me.ImprimirToolStripButton, Me.ToolStripSeparator1, Me.ClientesToolStripButton, Me.CiudadesToolStripButton1, Me.ToolStripSeparator3})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(950, 44)
        Me.ToolStrip1.TabIndex = 245
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 44)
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
        'ImprimirToolStripButton
        '
        Me.ImprimirToolStripButton.Image = CType(resources.GetObject("ImprimirToolStripButton.Image"), System.Drawing.Image)
        Me.ImprimirToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImprimirToolStripButton.Name = "ImprimirToolStripButton"
        Me.ImprimirToolStripButton.Size = New System.Drawing.Size(57, 41)
        Me.ImprimirToolStripButton.Text = "&Imprimir"
        Me.ImprimirToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'ClientesToolStripButton
        '
        Me.ClientesToolStripButton.Image = CType(resources.GetObject("ClientesToolStripButton.Image"), System.Drawing.Image)
        Me.ClientesToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ClientesToolStripButton.Name = "ClientesToolStripButton"
        Me.ClientesToolStripButton.Size = New System.Drawing.Size(53, 41)
        Me.ClientesToolStripButton.Text = "&Clientes"
        Me.ClientesToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ClientesToolStripButton.ToolTipText = "Consultar clientes"
        '
        'CiudadesToolStripButton1
        '
        Me.CiudadesToolStripButton1.Image = CType(resources.GetObject("CiudadesToolStripButton1.Image"), System.Drawing.Image)
        Me.CiudadesToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CiudadesToolStripButton1.Name = "CiudadesToolStripButton1"
        Me.CiudadesToolStripButton1.Size = New System.Drawing.Size(60, 41)
        Me.CiudadesToolStripButton1.Text = "&Ciudades"
        Me.CiudadesToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CiudadesToolStripButton1.ToolTipText = "Consultar ciudades"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
        '
        'frmRfc_FacturasDetalle
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(950, 667)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.chkSaldo)
        Me.Controls.Add(Me.ChkNot)
        Me.Controls.Add(Me.chkEve)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.cmbSistema)
        Me.Controls.Add(Me.txtLoc)
        Me.Controls.Add(Me.cmbCc)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.txtEve)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_FacturasDetalle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturacion - Facturas detalle"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.cmsConsultarConceptos.ResumeLayout(False)
        Me.cmnuEve.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
