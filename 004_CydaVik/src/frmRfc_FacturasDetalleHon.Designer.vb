<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRfc_FacturasDetalleHon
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

    'El Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_FacturasDetalleHon))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtFacFin = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.txtImpFin = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.txtImpIni = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.Label11 = New System.Windows.Forms.Label
        Me.dtpFechaIni = New System.Windows.Forms.DateTimePicker
        Me.dtpFechaFin = New System.Windows.Forms.DateTimePicker
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtFacIni = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grdCdx = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Factura = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Fecha = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Rfc = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Nombre = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Ciudad = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Subtotal = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Iva = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.RetIsr = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.RetIva = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Total = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Referencia = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.cmnuRfc = New System.Windows.Forms.ContextMenu
        Me.cmnuClientes = New System.Windows.Forms.MenuItem
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbStaFac = New System.Windows.Forms.ComboBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtRfc = New System.Windows.Forms.TextBox
        Me.txtCiudad = New System.Windows.Forms.TextBox
        Me.cmnuCiudad = New System.Windows.Forms.ContextMenu
        Me.cmnuCiudades = New System.Windows.Forms.MenuItem
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblSubtotal = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblIsrRet = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblIva = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblRegistros = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblIvaRet = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ClientesToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CiudadesToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.GroupBox3.Location = New System.Drawing.Point(8, 384)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(240, 88)
        Me.GroupBox3.TabIndex = 79
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Selección por rango"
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
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(64, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Fecha"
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
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 16)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Factura"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdCdx)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(880, 324)
        Me.GroupBox1.TabIndex = 81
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
        Me.grdCdx.Size = New System.Drawing.Size(864, 302)
        Me.grdCdx.TabIndex = 0
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.ToolTip1.SetToolTip(Me.grdCdx, "Clic en columna para ordenar")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Factura, Me.Fecha, Me.Rfc, Me.Nombre, Me.Ciudad, Me.Subtotal, Me.Iva, Me.RetIsr, Me.RetIva, Me.Total, Me.Referencia})
        Me.DataGridTableStyle1.GridLineColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "tblGrid"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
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
        'RetIsr
        '
        Me.RetIsr.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.RetIsr.Format = "#,##0.00"
        Me.RetIsr.FormatInfo = Nothing
        Me.RetIsr.HeaderText = "Isr retenido ."
        Me.RetIsr.MappingName = "aRetIsr"
        Me.RetIsr.NullText = ""
        Me.RetIsr.Width = 85
        '
        'RetIva
        '
        Me.RetIva.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.RetIva.Format = "#,##0.00"
        Me.RetIva.FormatInfo = Nothing
        Me.RetIva.HeaderText = "Iva retenido ."
        Me.RetIva.MappingName = "aRetIva"
        Me.RetIva.NullText = ""
        Me.RetIva.Width = 85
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
        'Referencia
        '
        Me.Referencia.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Referencia.Format = ""
        Me.Referencia.FormatInfo = Nothing
        Me.Referencia.HeaderText = "Referencia ."
        Me.Referencia.MappingName = "aReferencia"
        Me.Referencia.NullText = ""
        Me.Referencia.ReadOnly = True
        Me.Referencia.Width = 65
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
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.cmbStaFac)
        Me.GroupBox5.Location = New System.Drawing.Point(536, 464)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(152, 40)
        Me.GroupBox5.TabIndex = 84
        Me.GroupBox5.TabStop = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 16)
        Me.Label5.TabIndex = 76
        Me.Label5.Text = "Facturas"
        '
        'cmbStaFac
        '
        Me.cmbStaFac.Items.AddRange(New Object() {"Canceladas", "Activas", "Todas"})
        Me.cmbStaFac.Location = New System.Drawing.Point(64, 12)
        Me.cmbStaFac.Name = "cmbStaFac"
        Me.cmbStaFac.Size = New System.Drawing.Size(80, 21)
        Me.cmbStaFac.TabIndex = 75
        Me.cmbStaFac.Text = "Activas"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.txtRfc)
        Me.GroupBox4.Controls.Add(Me.txtCiudad)
        Me.GroupBox4.Location = New System.Drawing.Point(352, 440)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(176, 64)
        Me.GroupBox4.TabIndex = 78
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Selección por"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(120, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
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
        'txtRfc
        '
        Me.txtRfc.ContextMenu = Me.cmnuRfc
        Me.txtRfc.Location = New System.Drawing.Point(8, 32)
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Size = New System.Drawing.Size(112, 20)
        Me.txtRfc.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtRfc, "Clic derecho para consultar clientes")
        '
        'txtCiudad
        '
        Me.txtCiudad.ContextMenu = Me.cmnuCiudad
        Me.txtCiudad.Location = New System.Drawing.Point(120, 32)
        Me.txtCiudad.Name = "txtCiudad"
        Me.txtCiudad.Size = New System.Drawing.Size(48, 20)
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblSubtotal)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.lblIsrRet)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.lblTotal)
        Me.GroupBox2.Controls.Add(Me.lblIva)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.lblRegistros)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.lblIvaRet)
        Me.GroupBox2.Location = New System.Drawing.Point(352, 384)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(512, 48)
        Me.GroupBox2.TabIndex = 80
        Me.GroupBox2.TabStop = False
        '
        'lblSubtotal
        '
        Me.lblSubtotal.Location = New System.Drawing.Point(64, 24)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(88, 16)
        Me.lblSubtotal.TabIndex = 10
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblSubtotal, "Subtotal")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(240, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Isr Retenido"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIsrRet
        '
        Me.lblIsrRet.Location = New System.Drawing.Point(240, 24)
        Me.lblIsrRet.Name = "lblIsrRet"
        Me.lblIsrRet.Size = New System.Drawing.Size(88, 16)
        Me.lblIsrRet.TabIndex = 8
        Me.lblIsrRet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIsrRet, "Isr retenido")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(416, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Total"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(152, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Iva"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(64, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Subtotal"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(416, 24)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(88, 16)
        Me.lblTotal.TabIndex = 4
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTotal, "Total")
        '
        'lblIva
        '
        Me.lblIva.Location = New System.Drawing.Point(152, 24)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(88, 16)
        Me.lblIva.TabIndex = 3
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Iva")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Facturas"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRegistros
        '
        Me.lblRegistros.Location = New System.Drawing.Point(8, 24)
        Me.lblRegistros.Name = "lblRegistros"
        Me.lblRegistros.Size = New System.Drawing.Size(56, 16)
        Me.lblRegistros.TabIndex = 0
        Me.lblRegistros.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblRegistros, "Número de facturas")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(328, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 16)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Iva Retenido"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIvaRet
        '
        Me.lblIvaRet.Location = New System.Drawing.Point(328, 24)
        Me.lblIvaRet.Name = "lblIvaRet"
        Me.lblIvaRet.Size = New System.Drawing.Size(88, 16)
        Me.lblIvaRet.TabIndex = 12
        Me.lblIvaRet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIvaRet, "Iva retenido")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.NuevoToolStripButton, Me.ImprimirToolStripButton, Me.ToolStripSeparator1, Me.ClientesToolStripButton, Me.CiudadesToolStripButton1, Me.ToolStripSeparator3})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(896, 44)
        Me.ToolStrip1.TabIndex = 246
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
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(16, 494)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 247
        Me.PicLogo.TabStop = False
        '
        'frmRfc_FacturasDetalleHon
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(896, 524)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "frmRfc_FacturasDetalleHon"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Facturas detalle honorarios"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFacFin As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents txtImpFin As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents txtImpIni As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents dtpFechaIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtFacIni As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents cmnuRfc As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuClientes As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbStaFac As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRfc As System.Windows.Forms.TextBox
    Friend WithEvents txtCiudad As System.Windows.Forms.TextBox
    Friend WithEvents cmnuCiudad As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuCiudades As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSubtotal As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRegistros As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Factura As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Fecha As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Rfc As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Ciudad As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Subtotal As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Iva As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Total As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Referencia As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblIsrRet As System.Windows.Forms.Label
    Friend WithEvents RetIsr As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents RetIva As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClientesToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CiudadesToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblIvaRet As System.Windows.Forms.Label
End Class
