<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_FacturasResumenImp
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_FacturasResumenImp))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grdCdx = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.Fecha = New DataGridTextBoxColumnNoActiveCell()
        Me.Serie = New DataGridTextBoxColumnNoActiveCell()
        Me.Factura = New DataGridTextBoxColumnNoActiveCell()
        Me.Cliente = New DataGridTextBoxColumnNoActiveCell()
        Me.Rfc = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.Subtotal = New DataGridTextBoxColumnNoActiveCell()
        Me.Iva16 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.Iva8 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.Ieps = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.ivaRet = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.IsrRet = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.iepsRet = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.IsrTras = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.Descuento = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.Total = New DataGridTextBoxColumnNoActiveCell()
        Me.Base16 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.Base8 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.Base0 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.BaseEx = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.BaseIeps = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.BaseIvaRet = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.BaseIsrRet = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.BaseIepsRet = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.BaseIsrTras = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblIeps = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblSubtotal = New System.Windows.Forms.Label()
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
        Me.dtpFechaIni = New System.Windows.Forms.DateTimePicker()
        Me.dtpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.txtImpIni = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.txtImpFin = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.txtFacIni = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.txtFacFin = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.cmbStaFac = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbForPag = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbCc = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtLoc = New System.Windows.Forms.TextBox()
        Me.cmnuEve = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarEventosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtSer = New System.Windows.Forms.TextBox()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.BGWFacturas = New System.ComponentModel.BackgroundWorker()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClientesToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CrearToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CargarToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.cmnuEve.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdCdx)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(927, 486)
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
        Me.grdCdx.Size = New System.Drawing.Size(913, 465)
        Me.grdCdx.TabIndex = 0
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.ToolTip1.SetToolTip(Me.grdCdx, "Clic en columna para ordenar")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Fecha, Me.Serie, Me.Factura, Me.Cliente, Me.Rfc, Me.Subtotal, Me.Iva16, Me.Iva8, Me.Ieps, Me.ivaRet, Me.IsrRet, Me.iepsRet, Me.IsrTras, Me.Descuento, Me.Total, Me.Base16, Me.Base8, Me.Base0, Me.BaseEx, Me.BaseIeps, Me.BaseIvaRet, Me.BaseIsrRet, Me.BaseIepsRet, Me.BaseIsrTras})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tblGrid"
        Me.DataGridTableStyle1.PreferredColumnWidth = 80
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Fecha
        '
        Me.Fecha.Format = "dd-MM-yyyy"
        Me.Fecha.FormatInfo = Nothing
        Me.Fecha.HeaderText = "Fecha ."
        Me.Fecha.MappingName = "Fecha"
        Me.Fecha.NullText = ""
        Me.Fecha.ReadOnly = True
        Me.Fecha.Width = 75
        '
        'Serie
        '
        Me.Serie.Format = ""
        Me.Serie.FormatInfo = Nothing
        Me.Serie.HeaderText = "Serie ."
        Me.Serie.MappingName = "Serie"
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
        Me.Factura.MappingName = "Factura"
        Me.Factura.NullText = ""
        Me.Factura.ReadOnly = True
        Me.Factura.Width = 65
        '
        'Cliente
        '
        Me.Cliente.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Cliente.Format = ""
        Me.Cliente.FormatInfo = Nothing
        Me.Cliente.HeaderText = " Cliente ."
        Me.Cliente.MappingName = "Cliente"
        Me.Cliente.NullText = ""
        Me.Cliente.ReadOnly = True
        Me.Cliente.Width = 50
        '
        'Rfc
        '
        Me.Rfc.Format = ""
        Me.Rfc.FormatInfo = Nothing
        Me.Rfc.HeaderText = "Rfc ."
        Me.Rfc.MappingName = "Rfc"
        Me.Rfc.NullText = ""
        Me.Rfc.ReadOnly = True
        Me.Rfc.Width = 115
        '
        'Subtotal
        '
        Me.Subtotal.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Subtotal.Format = "#,##0.00"
        Me.Subtotal.FormatInfo = Nothing
        Me.Subtotal.HeaderText = "SubTotal ."
        Me.Subtotal.MappingName = "Subtotal"
        Me.Subtotal.NullText = ""
        Me.Subtotal.ReadOnly = True
        Me.Subtotal.Width = 80
        '
        'Iva16
        '
        Me.Iva16.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Iva16.Format = "#,##0.00"
        Me.Iva16.FormatInfo = Nothing
        Me.Iva16.HeaderText = "Iva 16 ."
        Me.Iva16.MappingName = "Iva16"
        Me.Iva16.NullText = ""
        Me.Iva16.ReadOnly = True
        Me.Iva16.Width = 80
        '
        'Iva8
        '
        Me.Iva8.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Iva8.Format = "#,##0.00"
        Me.Iva8.FormatInfo = Nothing
        Me.Iva8.HeaderText = "Iva 8 ."
        Me.Iva8.MappingName = "Iva8"
        Me.Iva8.NullText = ""
        Me.Iva8.ReadOnly = True
        Me.Iva8.Width = 80
        '
        'Ieps
        '
        Me.Ieps.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Ieps.Format = "#,##0.00"
        Me.Ieps.FormatInfo = Nothing
        Me.Ieps.HeaderText = "Ieps ."
        Me.Ieps.MappingName = "Ieps"
        Me.Ieps.NullText = ""
        Me.Ieps.ReadOnly = True
        Me.Ieps.Width = 80
        '
        'ivaRet
        '
        Me.ivaRet.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.ivaRet.Format = "#,##0.00"
        Me.ivaRet.FormatInfo = Nothing
        Me.ivaRet.HeaderText = "Iva Ret ."
        Me.ivaRet.MappingName = "IvaRet"
        Me.ivaRet.NullText = ""
        Me.ivaRet.ReadOnly = True
        Me.ivaRet.Width = 80
        '
        'IsrRet
        '
        Me.IsrRet.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.IsrRet.Format = "#,##0.00"
        Me.IsrRet.FormatInfo = Nothing
        Me.IsrRet.HeaderText = "Isr Ret ."
        Me.IsrRet.MappingName = "IsrRet"
        Me.IsrRet.NullText = ""
        Me.IsrRet.ReadOnly = True
        Me.IsrRet.Width = 80
        '
        'iepsRet
        '
        Me.iepsRet.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.iepsRet.Format = "#,##0.00"
        Me.iepsRet.FormatInfo = Nothing
        Me.iepsRet.HeaderText = "Ieps Ret."
        Me.iepsRet.MappingName = "IepsRet"
        Me.iepsRet.NullText = ""
        Me.iepsRet.ReadOnly = True
        Me.iepsRet.Width = 80
        '
        'IsrTras
        '
        Me.IsrTras.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.IsrTras.Format = "#,##0.00"
        Me.IsrTras.FormatInfo = Nothing
        Me.IsrTras.HeaderText = "Isr Tras ."
        Me.IsrTras.MappingName = "IsrTras"
        Me.IsrTras.NullText = ""
        Me.IsrTras.ReadOnly = True
        Me.IsrTras.Width = 80
        '
        'Descuento
        '
        Me.Descuento.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Descuento.Format = "#,##0.00"
        Me.Descuento.FormatInfo = Nothing
        Me.Descuento.HeaderText = "Descuento ."
        Me.Descuento.MappingName = "Descuento"
        Me.Descuento.NullText = ""
        Me.Descuento.ReadOnly = True
        Me.Descuento.Width = 80
        '
        'Total
        '
        Me.Total.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Total.Format = "#,##0.00"
        Me.Total.FormatInfo = Nothing
        Me.Total.HeaderText = "Total ."
        Me.Total.MappingName = "Total"
        Me.Total.NullText = ""
        Me.Total.ReadOnly = True
        Me.Total.Width = 80
        '
        'Base16
        '
        Me.Base16.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Base16.Format = "#,##0.00"
        Me.Base16.FormatInfo = Nothing
        Me.Base16.HeaderText = "Base 16 ."
        Me.Base16.MappingName = "Base16"
        Me.Base16.NullText = ""
        Me.Base16.ReadOnly = True
        Me.Base16.Width = 80
        '
        'Base8
        '
        Me.Base8.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Base8.Format = "#,##0.00"
        Me.Base8.FormatInfo = Nothing
        Me.Base8.HeaderText = "Base 8 ."
        Me.Base8.MappingName = "Base8"
        Me.Base8.NullText = ""
        Me.Base8.ReadOnly = True
        Me.Base8.Width = 80
        '
        'Base0
        '
        Me.Base0.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Base0.Format = "#,##0.00"
        Me.Base0.FormatInfo = Nothing
        Me.Base0.HeaderText = "Base 0 ."
        Me.Base0.MappingName = "Base0"
        Me.Base0.NullText = ""
        Me.Base0.ReadOnly = True
        Me.Base0.Width = 80
        '
        'BaseEx
        '
        Me.BaseEx.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.BaseEx.Format = "#,##0.00"
        Me.BaseEx.FormatInfo = Nothing
        Me.BaseEx.HeaderText = "Base Ex ."
        Me.BaseEx.MappingName = "BaseEx"
        Me.BaseEx.NullText = ""
        Me.BaseEx.ReadOnly = True
        Me.BaseEx.Width = 80
        '
        'BaseIeps
        '
        Me.BaseIeps.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.BaseIeps.Format = "#,##0.00"
        Me.BaseIeps.FormatInfo = Nothing
        Me.BaseIeps.HeaderText = "Base Ieps ."
        Me.BaseIeps.MappingName = "BaseIeps"
        Me.BaseIeps.NullText = ""
        Me.BaseIeps.ReadOnly = True
        Me.BaseIeps.Width = 80
        '
        'BaseIvaRet
        '
        Me.BaseIvaRet.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.BaseIvaRet.Format = "#,##0.00"
        Me.BaseIvaRet.FormatInfo = Nothing
        Me.BaseIvaRet.HeaderText = "Base IvaRet ."
        Me.BaseIvaRet.MappingName = "BaseIvaRet"
        Me.BaseIvaRet.NullText = ""
        Me.BaseIvaRet.ReadOnly = True
        Me.BaseIvaRet.Width = 80
        '
        'BaseIsrRet
        '
        Me.BaseIsrRet.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.BaseIsrRet.Format = "#,##0.00"
        Me.BaseIsrRet.FormatInfo = Nothing
        Me.BaseIsrRet.HeaderText = "Base IsrRet ."
        Me.BaseIsrRet.MappingName = "BaseIsrRet"
        Me.BaseIsrRet.NullText = ""
        Me.BaseIsrRet.ReadOnly = True
        Me.BaseIsrRet.Width = 80
        '
        'BaseIepsRet
        '
        Me.BaseIepsRet.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.BaseIepsRet.Format = "#,##0.00"
        Me.BaseIepsRet.FormatInfo = Nothing
        Me.BaseIepsRet.HeaderText = "Base IepsRet ."
        Me.BaseIepsRet.MappingName = "BaseIepsRet"
        Me.BaseIepsRet.NullText = ""
        Me.BaseIepsRet.ReadOnly = True
        Me.BaseIepsRet.Width = 80
        '
        'BaseIsrTras
        '
        Me.BaseIsrTras.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.BaseIsrTras.Format = "#,##0.00"
        Me.BaseIsrTras.FormatInfo = Nothing
        Me.BaseIsrTras.HeaderText = "Base IsrTras ."
        Me.BaseIsrTras.MappingName = "BaseIsrTras"
        Me.BaseIsrTras.NullText = ""
        Me.BaseIsrTras.ReadOnly = True
        Me.BaseIsrTras.Width = 80
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblIeps)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.lblSubtotal)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.lblTotal)
        Me.GroupBox2.Controls.Add(Me.lblIva)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.lblRegistros)
        Me.GroupBox2.Location = New System.Drawing.Point(556, 539)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(379, 48)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'lblIeps
        '
        Me.lblIeps.Location = New System.Drawing.Point(129, 24)
        Me.lblIeps.Name = "lblIeps"
        Me.lblIeps.Size = New System.Drawing.Size(78, 16)
        Me.lblIeps.TabIndex = 12
        Me.lblIeps.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIeps, "Iva")
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(129, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(78, 16)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "Ieps"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSubtotal
        '
        Me.lblSubtotal.Location = New System.Drawing.Point(41, 24)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(88, 16)
        Me.lblSubtotal.TabIndex = 10
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblSubtotal, "Subtotal")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(285, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Total"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(207, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Iva"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(41, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Subtotal"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(285, 24)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(88, 16)
        Me.lblTotal.TabIndex = 4
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTotal, "Total")
        '
        'lblIva
        '
        Me.lblIva.Location = New System.Drawing.Point(207, 24)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(78, 16)
        Me.lblIva.TabIndex = 3
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Iva")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Fact"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRegistros
        '
        Me.lblRegistros.Location = New System.Drawing.Point(6, 24)
        Me.lblRegistros.Name = "lblRegistros"
        Me.lblRegistros.Size = New System.Drawing.Size(35, 16)
        Me.lblRegistros.TabIndex = 0
        Me.lblRegistros.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblRegistros, "Número de facturas")
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(152, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 16)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Importe"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        'dtpFechaIni
        '
        Me.dtpFechaIni.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFechaIni.Location = New System.Drawing.Point(64, 32)
        Me.dtpFechaIni.Name = "dtpFechaIni"
        Me.dtpFechaIni.Size = New System.Drawing.Size(88, 20)
        Me.dtpFechaIni.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.dtpFechaIni, "Fecha inicial")
        Me.dtpFechaIni.Value = New Date(2000, 1, 1, 10, 39, 0, 0)
        '
        'dtpFechaFin
        '
        Me.dtpFechaFin.Format = System.Windows.Forms.DateTimePickerFormat.Short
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
        Me.cmbStaFac.Items.AddRange(New Object() {"Canceladas", "Facturas", "Notas Crédito", "Factura global", "Estado Activo", "Todas"})
        Me.cmbStaFac.Location = New System.Drawing.Point(49, 8)
        Me.cmbStaFac.Name = "cmbStaFac"
        Me.cmbStaFac.Size = New System.Drawing.Size(93, 21)
        Me.cmbStaFac.TabIndex = 75
        Me.ToolTip1.SetToolTip(Me.cmbStaFac, "Tipo de documentos: Canceladas, Facturas, Notas de crédito o todas")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 16)
        Me.Label5.TabIndex = 76
        Me.Label5.Text = "Docs"
        Me.ToolTip1.SetToolTip(Me.Label5, "Documentos")
        '
        'cmbForPag
        '
        Me.cmbForPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbForPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbForPag.FormattingEnabled = True
        Me.cmbForPag.Location = New System.Drawing.Point(64, 7)
        Me.cmbForPag.Name = "cmbForPag"
        Me.cmbForPag.Size = New System.Drawing.Size(173, 20)
        Me.cmbForPag.TabIndex = 159
        Me.ToolTip1.SetToolTip(Me.cmbForPag, "Forma de Pago")
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(2, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(68, 16)
        Me.Label14.TabIndex = 76
        Me.Label14.Text = "Forma pago"
        Me.ToolTip1.SetToolTip(Me.Label14, "Documentos")
        '
        'cmbCc
        '
        Me.cmbCc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCc.Items.AddRange(New Object() {"Contado", "Crédito", "Todas"})
        Me.cmbCc.Location = New System.Drawing.Point(623, 593)
        Me.cmbCc.Name = "cmbCc"
        Me.cmbCc.Size = New System.Drawing.Size(93, 21)
        Me.cmbCc.TabIndex = 161
        Me.ToolTip1.SetToolTip(Me.cmbCc, "Tipo de documentos: Canceladas, Facturas, Notas de crédito o todas")
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(536, 596)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(96, 16)
        Me.Label16.TabIndex = 162
        Me.Label16.Text = "Contado/Credito"
        Me.ToolTip1.SetToolTip(Me.Label16, "Documentos")
        '
        'txtLoc
        '
        Me.txtLoc.ContextMenuStrip = Me.cmnuEve
        Me.txtLoc.Location = New System.Drawing.Point(522, 553)
        Me.txtLoc.MaxLength = 8
        Me.txtLoc.Name = "txtLoc"
        Me.txtLoc.Size = New System.Drawing.Size(18, 20)
        Me.txtLoc.TabIndex = 163
        Me.txtLoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtLoc, "Localización")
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
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(494, 557)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(25, 16)
        Me.Label17.TabIndex = 164
        Me.Label17.Text = "Loc"
        Me.ToolTip1.SetToolTip(Me.Label17, "Localización")
        '
        'txtSer
        '
        Me.txtSer.ContextMenu = Me.cmnuRfc
        Me.txtSer.Location = New System.Drawing.Point(8, 32)
        Me.txtSer.MaxLength = 10
        Me.txtSer.Name = "txtSer"
        Me.txtSer.Size = New System.Drawing.Size(73, 20)
        Me.txtSer.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtSer, "Clic derecho para consultar clientes")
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
        Me.imlToolBar.Images.SetKeyName(7, "csv.png")
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.txtRfc)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 539)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(127, 58)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Selección por"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 16)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Rfc"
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
        Me.GroupBox3.Location = New System.Drawing.Point(231, 539)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(240, 81)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Selección por rango"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.cmbStaFac)
        Me.GroupBox5.Location = New System.Drawing.Point(777, 588)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(152, 32)
        Me.GroupBox5.TabIndex = 77
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Visible = False
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label14)
        Me.GroupBox7.Controls.Add(Me.cmbForPag)
        Me.GroupBox7.Location = New System.Drawing.Point(121, 605)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(240, 30)
        Me.GroupBox7.TabIndex = 160
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.txtSer)
        Me.GroupBox6.Location = New System.Drawing.Point(141, 539)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(87, 58)
        Me.GroupBox6.TabIndex = 71
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Selección por"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 16)
        Me.Label3.TabIndex = 70
        Me.Label3.Text = "Serie"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 633)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(942, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.Stretch = False
        Me.StatusStrip1.TabIndex = 166
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(940, 16)
        Me.ToolStripProgressBar1.Step = 1
        Me.ToolStripProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'BGWFacturas
        '
        Me.BGWFacturas.WorkerReportsProgress = True
        Me.BGWFacturas.WorkerSupportsCancellation = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.NuevoToolStripButton, Me.ImprimirToolStripButton, Me.ToolStripSeparator1, Me.ClientesToolStripButton, Me.CrearToolStripButton1, Me.ToolStripSeparator3, Me.CargarToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(942, 44)
        Me.ToolStrip1.TabIndex = 248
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
        'CrearToolStripButton1
        '
        Me.CrearToolStripButton1.Image = CType(resources.GetObject("CrearToolStripButton1.Image"), System.Drawing.Image)
        Me.CrearToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CrearToolStripButton1.Name = "CrearToolStripButton1"
        Me.CrearToolStripButton1.Size = New System.Drawing.Size(39, 41)
        Me.CrearToolStripButton1.Text = "&Crear"
        Me.CrearToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CrearToolStripButton1.ToolTipText = "Genera archivo csv"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
        '
        'CargarToolStripButton1
        '
        Me.CargarToolStripButton1.Image = CType(resources.GetObject("CargarToolStripButton1.Image"), System.Drawing.Image)
        Me.CargarToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CargarToolStripButton1.Name = "CargarToolStripButton1"
        Me.CargarToolStripButton1.Size = New System.Drawing.Size(33, 41)
        Me.CargarToolStripButton1.Text = "&Leer"
        Me.CargarToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CargarToolStripButton1.ToolTipText = "Cargas Facturas Anteriores"
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(19, 613)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 251
        Me.PicLogo.TabStop = False
        '
        'frmRfc_FacturasResumenImp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(942, 655)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmbCc)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtLoc)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_FacturasResumenImp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Detalle de Impuestos"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.cmnuEve.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Factura As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Fecha As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Subtotal As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Total As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents lblRegistros As System.Windows.Forms.Label
    Friend WithEvents lblSubtotal As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents txtRfc As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmnuRfc As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuClientes As System.Windows.Forms.MenuItem
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents dtpFechaIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbStaFac As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtImpFin As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents txtImpIni As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents txtFacIni As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents Cliente As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Serie As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents cmnuEve As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarEventosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmbForPag As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblIeps As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Ieps As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents cmbCc As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtLoc As System.Windows.Forms.TextBox
    Friend WithEvents Base16 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Base8 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Base0 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents BaseEx As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents BaseIeps As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Iva16 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Iva8 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Descuento As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Rfc As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents BaseIsrRet As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents BaseIsrTras As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents IsrRet As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents IsrTras As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSer As System.Windows.Forms.TextBox
    Friend WithEvents GenCsvBtn As System.Windows.Forms.ToolBarButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents BGWFacturas As System.ComponentModel.BackgroundWorker
    Friend WithEvents ivaRet As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents iepsRet As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents BaseIvaRet As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents BaseIepsRet As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents GenArchCsv As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClientesToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CrearToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CargarToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents txtFacFin As ControlTextBoxDecimal.clase_TextBoxDecimal


End Class
