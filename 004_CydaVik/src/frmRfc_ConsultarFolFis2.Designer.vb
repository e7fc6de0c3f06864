Partial Class frmRfc_ConsultarFolFis2
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se debe modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_ConsultarFolFis2))
        Me.btnXml = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblIva = New System.Windows.Forms.Label
        Me.lblSubTotal = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblUuid = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblNombre = New System.Windows.Forms.Label
        Me.lblRfc = New System.Windows.Forms.Label
        Me.lblFecha = New System.Windows.Forms.Label
        Me.lblFolio = New System.Windows.Forms.Label
        Me.lblSerie = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtSer = New System.Windows.Forms.TextBox
        Me.txtFol = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtRfc = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnVta = New System.Windows.Forms.Button
        Me.btnCom = New System.Windows.Forms.Button
        Me.lblReg = New System.Windows.Forms.Label
        Me.txtNom = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.grdCdx = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Serie = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Folio = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Fecha = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Uuid = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Subtotal = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Iva = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Total = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Rfc = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Nombre = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.PBar1 = New System.Windows.Forms.ProgressBar
        Me.lblIvaRet = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblIsrRet = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblXml = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkUuid = New System.Windows.Forms.CheckBox
        Me.lblDsc = New System.Windows.Forms.Label
        Me.cmbRegFis = New System.Windows.Forms.ComboBox
        Me.cmbForPag = New System.Windows.Forms.ComboBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.lblTitDsc = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.InsertarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.RespaldarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PdfToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.AsignarToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.PicLogo = New System.Windows.Forms.PictureBox
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnXml
        '
        Me.btnXml.Location = New System.Drawing.Point(48, 51)
        Me.btnXml.Name = "btnXml"
        Me.btnXml.Size = New System.Drawing.Size(89, 40)
        Me.btnXml.TabIndex = 59
        Me.btnXml.Text = "Consultar XML"
        Me.ToolTip1.SetToolTip(Me.btnXml, "Consultar comprobantes fiscales  XML")
        Me.btnXml.UseVisualStyleBackColor = True
        Me.ToolTip1.ToolTipTitle = "Consultar comprobantes XML"
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(86, 91)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(89, 20)
        Me.lblTotal.TabIndex = 78
        Me.lblTotal.Text = "99,999,999.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTotal, "Total")
        '
        'lblIva
        '
        Me.lblIva.Location = New System.Drawing.Point(86, 31)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(89, 20)
        Me.lblIva.TabIndex = 77
        Me.lblIva.Text = "99,999,999.00"
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Iva")
        '
        'lblSubTotal
        '
        Me.lblSubTotal.Location = New System.Drawing.Point(86, 11)
        Me.lblSubTotal.Name = "lblSubTotal"
        Me.lblSubTotal.Size = New System.Drawing.Size(89, 20)
        Me.lblSubTotal.TabIndex = 76
        Me.lblSubTotal.Text = "99,999,999.00"
        Me.lblSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblSubTotal, "Subtotal")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 20)
        Me.Label6.TabIndex = 66
        Me.Label6.Text = "Subtotal"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label6, "Subtotal")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 20)
        Me.Label7.TabIndex = 67
        Me.Label7.Text = "Iva"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label7, "Iva")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 20)
        Me.Label8.TabIndex = 68
        Me.Label8.Text = "TOTAL"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label8, "Total")
        '
        'lblUuid
        '
        Me.lblUuid.Location = New System.Drawing.Point(79, 42)
        Me.lblUuid.Name = "lblUuid"
        Me.lblUuid.Size = New System.Drawing.Size(308, 20)
        Me.lblUuid.TabIndex = 78
        Me.lblUuid.Text = "F9A751A0-F2E8-4082-9B95-FEDCA3925900"
        Me.lblUuid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblUuid, "Folio Fiscal UUID_CFDI")
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(9, 42)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 20)
        Me.Label16.TabIndex = 77
        Me.Label16.Text = "Folio Fiscal "
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label16, "Folio Fiscal UUID_CFDI")
        '
        'lblNombre
        '
        Me.lblNombre.Location = New System.Drawing.Point(79, 82)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(440, 20)
        Me.lblNombre.TabIndex = 76
        Me.lblNombre.Text = "EMPRESA EJEMPLO SA DE CV "
        Me.lblNombre.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblNombre, "Nombre")
        '
        'lblRfc
        '
        Me.lblRfc.Location = New System.Drawing.Point(79, 62)
        Me.lblRfc.Name = "lblRfc"
        Me.lblRfc.Size = New System.Drawing.Size(101, 20)
        Me.lblRfc.TabIndex = 75
        Me.lblRfc.Text = "EJE010101AB1"
        Me.lblRfc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblRfc, "Rfc")
        '
        'lblFecha
        '
        Me.lblFecha.Location = New System.Drawing.Point(435, 22)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(75, 20)
        Me.lblFecha.TabIndex = 74
        Me.lblFecha.Text = "28/03/2014"
        Me.lblFecha.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblFecha, "Fecha")
        '
        'lblFolio
        '
        Me.lblFolio.Location = New System.Drawing.Point(270, 22)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(75, 20)
        Me.lblFolio.TabIndex = 73
        Me.lblFolio.Text = "99999999"
        Me.lblFolio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblFolio, "Folio")
        '
        'lblSerie
        '
        Me.lblSerie.Location = New System.Drawing.Point(79, 22)
        Me.lblSerie.Name = "lblSerie"
        Me.lblSerie.Size = New System.Drawing.Size(101, 20)
        Me.lblSerie.TabIndex = 72
        Me.lblSerie.Text = "ABCDEFGHJK"
        Me.lblSerie.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblSerie, "Serie")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(9, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 20)
        Me.Label5.TabIndex = 65
        Me.Label5.Text = "Nombre"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label5, "Nombre")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(9, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 20)
        Me.Label4.TabIndex = 64
        Me.Label4.Text = "Rfc"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label4, "Rfc")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(393, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 20)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "Fecha"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label3, "Fecha")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(229, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 20)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Folio"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label2, "Folio")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.TabIndex = 61
        Me.Label1.Text = "Serie"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label1, "Serie")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(88, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 20)
        Me.Label9.TabIndex = 186
        Me.Label9.Text = "Folio"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label9, "Folio")
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(4, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 20)
        Me.Label11.TabIndex = 187
        Me.Label11.Text = "Serie"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label11, "Serie")
        '
        'txtSer
        '
        Me.txtSer.Location = New System.Drawing.Point(39, 9)
        Me.txtSer.MaxLength = 10
        Me.txtSer.Name = "txtSer"
        Me.txtSer.Size = New System.Drawing.Size(49, 20)
        Me.txtSer.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtSer, "Serie")
        '
        'txtFol
        '
        Me.txtFol.Location = New System.Drawing.Point(122, 9)
        Me.txtFol.MaxLength = 10
        Me.txtFol.Name = "txtFol"
        Me.txtFol.Size = New System.Drawing.Size(53, 20)
        Me.txtFol.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtFol, "Folio")
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(175, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 20)
        Me.Label12.TabIndex = 190
        Me.Label12.Text = "Rfc"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label12, "Rfc")
        '
        'txtRfc
        '
        Me.txtRfc.Location = New System.Drawing.Point(202, 9)
        Me.txtRfc.MaxLength = 13
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Size = New System.Drawing.Size(87, 20)
        Me.txtRfc.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtRfc, "Rfc")
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(79, 381)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(21, 16)
        Me.Button1.TabIndex = 192
        Me.Button1.Text = "Buscar"
        Me.ToolTip1.SetToolTip(Me.Button1, "Consultar comprobantes fiscale  XML")
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btnVta
        '
        Me.btnVta.Location = New System.Drawing.Point(797, 381)
        Me.btnVta.Name = "btnVta"
        Me.btnVta.Size = New System.Drawing.Size(75, 23)
        Me.btnVta.TabIndex = 62
        Me.btnVta.Text = "Ventas"
        Me.ToolTip1.SetToolTip(Me.btnVta, "Exhibir facturas de venta")
        Me.btnVta.UseVisualStyleBackColor = True
        '
        'btnCom
        '
        Me.btnCom.Location = New System.Drawing.Point(885, 381)
        Me.btnCom.Name = "btnCom"
        Me.btnCom.Size = New System.Drawing.Size(75, 23)
        Me.btnCom.TabIndex = 63
        Me.btnCom.Text = "Compras"
        Me.ToolTip1.SetToolTip(Me.btnCom, "Exhibir facturas de compra")
        Me.btnCom.UseVisualStyleBackColor = True
        '
        'lblReg
        '
        Me.lblReg.Location = New System.Drawing.Point(9, 382)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(43, 16)
        Me.lblReg.TabIndex = 97
        Me.lblReg.Text = "99999"
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Total documentos")
        '
        'txtNom
        '
        Me.txtNom.Location = New System.Drawing.Point(343, 9)
        Me.txtNom.MaxLength = 80
        Me.txtNom.Name = "txtNom"
        Me.txtNom.Size = New System.Drawing.Size(138, 20)
        Me.txtNom.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtNom, "Nombre")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(289, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 20)
        Me.Label13.TabIndex = 192
        Me.Label13.Text = "Nombre"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label13, "Nombre")
        '
        'grdCdx
        '
        Me.grdCdx.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCdx.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx.CaptionText = "FACTURAS DE COMPRA"
        Me.grdCdx.CaptionVisible = False
        Me.grdCdx.DataMember = ""
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(6, 11)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.ReadOnly = True
        Me.grdCdx.Size = New System.Drawing.Size(954, 360)
        Me.grdCdx.TabIndex = 96
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.ToolTip1.SetToolTip(Me.grdCdx, "Clic para exhibir documento")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Serie, Me.Folio, Me.Fecha, Me.Uuid, Me.Subtotal, Me.Iva, Me.Total, Me.Rfc, Me.Nombre})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabcdx"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Serie
        '
        Me.Serie.Format = ""
        Me.Serie.FormatInfo = Nothing
        Me.Serie.HeaderText = "Serie"
        Me.Serie.MappingName = "aSer"
        Me.Serie.NullText = ""
        Me.Serie.ReadOnly = True
        Me.Serie.Width = 80
        '
        'Folio
        '
        Me.Folio.Format = ""
        Me.Folio.FormatInfo = Nothing
        Me.Folio.HeaderText = "Folio"
        Me.Folio.MappingName = "aFol"
        Me.Folio.NullText = ""
        Me.Folio.ReadOnly = True
        Me.Folio.Width = 60
        '
        'Fecha
        '
        Me.Fecha.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Fecha.Format = ""
        Me.Fecha.FormatInfo = Nothing
        Me.Fecha.HeaderText = "Fecha"
        Me.Fecha.MappingName = "aFec"
        Me.Fecha.NullText = ""
        Me.Fecha.ReadOnly = True
        Me.Fecha.Width = 70
        '
        'Uuid
        '
        Me.Uuid.Format = ""
        Me.Uuid.FormatInfo = Nothing
        Me.Uuid.HeaderText = "Folio Fiscal UUID_CFDI"
        Me.Uuid.MappingName = "aUuid"
        Me.Uuid.NullText = ""
        Me.Uuid.ReadOnly = True
        Me.Uuid.Width = 250
        '
        'Subtotal
        '
        Me.Subtotal.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Subtotal.Format = ""
        Me.Subtotal.FormatInfo = Nothing
        Me.Subtotal.HeaderText = "Subtotal  ."
        Me.Subtotal.MappingName = "aSub"
        Me.Subtotal.NullText = ""
        Me.Subtotal.ReadOnly = True
        Me.Subtotal.Width = 75
        '
        'Iva
        '
        Me.Iva.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Iva.Format = ""
        Me.Iva.FormatInfo = Nothing
        Me.Iva.HeaderText = "Iva  ."
        Me.Iva.MappingName = "aIva"
        Me.Iva.NullText = ""
        Me.Iva.ReadOnly = True
        Me.Iva.Width = 75
        '
        'Total
        '
        Me.Total.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Total.Format = ""
        Me.Total.FormatInfo = Nothing
        Me.Total.HeaderText = "Total  ."
        Me.Total.MappingName = "aTot"
        Me.Total.NullText = ""
        Me.Total.ReadOnly = True
        Me.Total.Width = 75
        '
        'Rfc
        '
        Me.Rfc.Format = ""
        Me.Rfc.FormatInfo = Nothing
        Me.Rfc.HeaderText = "Rfc"
        Me.Rfc.MappingName = "aRfc"
        Me.Rfc.NullText = ""
        Me.Rfc.ReadOnly = True
        Me.Rfc.Width = 110
        '
        'Nombre
        '
        Me.Nombre.Format = ""
        Me.Nombre.FormatInfo = Nothing
        Me.Nombre.HeaderText = "Nombre"
        Me.Nombre.MappingName = "aNom"
        Me.Nombre.NullText = ""
        Me.Nombre.ReadOnly = True
        Me.Nombre.Width = 300
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 655)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(990, 16)
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.TabIndex = 96
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'lblIvaRet
        '
        Me.lblIvaRet.Location = New System.Drawing.Point(86, 51)
        Me.lblIvaRet.Name = "lblIvaRet"
        Me.lblIvaRet.Size = New System.Drawing.Size(89, 20)
        Me.lblIvaRet.TabIndex = 80
        Me.lblIvaRet.Text = "99,999,999.00"
        Me.lblIvaRet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIvaRet, "Iva Retenido")
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(6, 51)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 20)
        Me.Label14.TabIndex = 79
        Me.Label14.Text = "Iva Ret"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label14, "Iva Retenido")
        '
        'lblIsrRet
        '
        Me.lblIsrRet.Location = New System.Drawing.Point(86, 71)
        Me.lblIsrRet.Name = "lblIsrRet"
        Me.lblIsrRet.Size = New System.Drawing.Size(89, 20)
        Me.lblIsrRet.TabIndex = 82
        Me.lblIsrRet.Text = "99,999,999.00"
        Me.lblIsrRet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIsrRet, "ISR retenido")
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(6, 71)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 20)
        Me.Label17.TabIndex = 81
        Me.Label17.Text = "Isr Ret"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label17, "ISR retenido")
        '
        'lblXml
        '
        Me.lblXml.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXml.Location = New System.Drawing.Point(79, 102)
        Me.lblXml.Name = "lblXml"
        Me.lblXml.Size = New System.Drawing.Size(440, 20)
        Me.lblXml.TabIndex = 81
        Me.lblXml.Text = "PRV010101XY2_FRIO_25331_EJE010101AB1"
        Me.lblXml.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblXml, "Archivo XML")
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(9, 102)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(70, 20)
        Me.Label15.TabIndex = 80
        Me.Label15.Text = "Arch XML"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label15, "Archivo XML")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtNom)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.txtRfc)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txtFol)
        Me.GroupBox3.Controls.Add(Me.txtSer)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Location = New System.Drawing.Point(250, 375)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(487, 32)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox3, "Filtros")
        '
        'chkUuid
        '
        Me.chkUuid.AutoSize = True
        Me.chkUuid.Location = New System.Drawing.Point(384, 620)
        Me.chkUuid.Name = "chkUuid"
        Me.chkUuid.Size = New System.Drawing.Size(48, 17)
        Me.chkUuid.TabIndex = 99
        Me.chkUuid.Text = "Uuid"
        Me.ToolTip1.SetToolTip(Me.chkUuid, "Uuid")
        Me.chkUuid.UseVisualStyleBackColor = True
        '
        'lblDsc
        '
        Me.lblDsc.ForeColor = System.Drawing.Color.Red
        Me.lblDsc.Location = New System.Drawing.Point(724, 56)
        Me.lblDsc.Name = "lblDsc"
        Me.lblDsc.Size = New System.Drawing.Size(70, 20)
        Me.lblDsc.TabIndex = 100
        Me.lblDsc.Text = "999,999.00"
        Me.lblDsc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblDsc, "Descuento")
        '
        'cmbRegFis
        '
        Me.cmbRegFis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRegFis.Enabled = False
        Me.cmbRegFis.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRegFis.FormattingEnabled = True
        Me.cmbRegFis.Location = New System.Drawing.Point(464, 619)
        Me.cmbRegFis.Name = "cmbRegFis"
        Me.cmbRegFis.Size = New System.Drawing.Size(24, 20)
        Me.cmbRegFis.TabIndex = 149
        Me.ToolTip1.SetToolTip(Me.cmbRegFis, "Régimen fiscal")
        Me.cmbRegFis.Visible = False
        '
        'cmbForPag
        '
        Me.cmbForPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbForPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbForPag.FormattingEnabled = True
        Me.cmbForPag.Location = New System.Drawing.Point(494, 620)
        Me.cmbForPag.Name = "cmbForPag"
        Me.cmbForPag.Size = New System.Drawing.Size(28, 20)
        Me.cmbForPag.TabIndex = 150
        Me.ToolTip1.SetToolTip(Me.cmbForPag, "Forma de Pago")
        Me.cmbForPag.Visible = False
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(55, 381)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(18, 17)
        Me.ListBox1.TabIndex = 61
        Me.ListBox1.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblXml)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.lblUuid)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.lblNombre)
        Me.GroupBox1.Controls.Add(Me.lblRfc)
        Me.GroupBox1.Controls.Add(Me.lblFecha)
        Me.GroupBox1.Controls.Add(Me.lblFolio)
        Me.GroupBox1.Controls.Add(Me.lblSerie)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 51)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(712, 136)
        Me.GroupBox1.TabIndex = 62
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Información del documento XML"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblIsrRet)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.lblIvaRet)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.lblTotal)
        Me.GroupBox2.Controls.Add(Me.lblIva)
        Me.GroupBox2.Controls.Add(Me.lblSubTotal)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Location = New System.Drawing.Point(524, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(181, 116)
        Me.GroupBox2.TabIndex = 79
        Me.GroupBox2.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.lblReg)
        Me.GroupBox4.Controls.Add(Me.grdCdx)
        Me.GroupBox4.Controls.Add(Me.btnCom)
        Me.GroupBox4.Controls.Add(Me.ListBox1)
        Me.GroupBox4.Controls.Add(Me.GroupBox3)
        Me.GroupBox4.Controls.Add(Me.btnVta)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 207)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(966, 413)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "")
        Me.imlToolBar.Images.SetKeyName(4, "Xml.ico")
        Me.imlToolBar.Images.SetKeyName(5, "Xml2.jpg")
        Me.imlToolBar.Images.SetKeyName(6, "Xml3.jpg")
        Me.imlToolBar.Images.SetKeyName(7, "Xml4.jpg")
        Me.imlToolBar.Images.SetKeyName(8, "listview.gif")
        Me.imlToolBar.Images.SetKeyName(9, "application2.gif")
        Me.imlToolBar.Images.SetKeyName(10, "FIELD.ICO")
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnXml)
        Me.GroupBox5.Location = New System.Drawing.Point(799, 34)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(179, 136)
        Me.GroupBox5.TabIndex = 97
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Consultar Documentos XML"
        '
        'GroupBox6
        '
        Me.GroupBox6.Location = New System.Drawing.Point(12, 174)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(966, 10)
        Me.GroupBox6.TabIndex = 98
        Me.GroupBox6.TabStop = False
        '
        'lblTitDsc
        '
        Me.lblTitDsc.AutoSize = True
        Me.lblTitDsc.Location = New System.Drawing.Point(730, 42)
        Me.lblTitDsc.Name = "lblTitDsc"
        Me.lblTitDsc.Size = New System.Drawing.Size(59, 13)
        Me.lblTitDsc.TabIndex = 101
        Me.lblTitDsc.Text = "Descuento"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.NuevoToolStripButton, Me.InsertarToolStripButton, Me.ToolStripSeparator4, Me.RespaldarToolStripButton, Me.PdfToolStripButton1, Me.AsignarToolStripButton1, Me.ToolStripSeparator5})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(990, 44)
        Me.ToolStrip1.TabIndex = 189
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
        Me.InsertarToolStripButton.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 44)
        '
        'RespaldarToolStripButton
        '
        Me.RespaldarToolStripButton.Image = CType(resources.GetObject("RespaldarToolStripButton.Image"), System.Drawing.Image)
        Me.RespaldarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RespaldarToolStripButton.Name = "RespaldarToolStripButton"
        Me.RespaldarToolStripButton.Size = New System.Drawing.Size(62, 41)
        Me.RespaldarToolStripButton.Text = "&Respaldar"
        Me.RespaldarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RespaldarToolStripButton.ToolTipText = "Respaldar XML ya asignados"
        Me.RespaldarToolStripButton.Visible = False
        '
        'PdfToolStripButton1
        '
        Me.PdfToolStripButton1.Image = CType(resources.GetObject("PdfToolStripButton1.Image"), System.Drawing.Image)
        Me.PdfToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PdfToolStripButton1.Name = "PdfToolStripButton1"
        Me.PdfToolStripButton1.Size = New System.Drawing.Size(39, 41)
        Me.PdfToolStripButton1.Text = "&Crear"
        Me.PdfToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PdfToolStripButton1.ToolTipText = "Crear Pdf"
        '
        'AsignarToolStripButton1
        '
        Me.AsignarToolStripButton1.Image = CType(resources.GetObject("AsignarToolStripButton1.Image"), System.Drawing.Image)
        Me.AsignarToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AsignarToolStripButton1.Name = "AsignarToolStripButton1"
        Me.AsignarToolStripButton1.Size = New System.Drawing.Size(51, 41)
        Me.AsignarToolStripButton1.Text = "&Asignar"
        Me.AsignarToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AsignarToolStripButton1.ToolTipText = "Asignar insumo a clave del proveedor"
        Me.AsignarToolStripButton1.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 44)
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(18, 637)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 224
        Me.PicLogo.TabStop = False
        '
        'frmRfc_ConsultarFolFis2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(990, 671)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.cmbForPag)
        Me.Controls.Add(Me.cmbRegFis)
        Me.Controls.Add(Me.lblTitDsc)
        Me.Controls.Add(Me.lblDsc)
        Me.Controls.Add(Me.chkUuid)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.PBar1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_ConsultarFolFis2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación   -  Consultar Folio Fiscal UUID_CFDI"
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
