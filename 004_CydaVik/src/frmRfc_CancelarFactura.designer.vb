Partial Class frmRfc_CancelarFactura
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_CancelarFactura))
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.cmnuConsultarFactura = New System.Windows.Forms.MenuItem
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblFeSer = New System.Windows.Forms.Label
        Me.txtCli = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblRfc = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblCiudad = New System.Windows.Forms.Label
        Me.lblColonia = New System.Windows.Forms.Label
        Me.lblDireccion = New System.Windows.Forms.Label
        Me.lblNombre = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtFactura = New System.Windows.Forms.TextBox
        Me.cmnuFactura = New System.Windows.Forms.ContextMenu
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblReg = New System.Windows.Forms.Label
        Me.lblFolio = New System.Windows.Forms.Label
        Me.lblPropina = New System.Windows.Forms.Label
        Me.lblFecha = New System.Windows.Forms.Label
        Me.lblReferencia = New System.Windows.Forms.Label
        Me.PicFacEle = New System.Windows.Forms.PictureBox
        Me.lblUuid = New System.Windows.Forms.Label
        Me.lblCertSat = New System.Windows.Forms.Label
        Me.lblUsuPac = New System.Windows.Forms.Label
        Me.lblDemo = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblIva = New System.Windows.Forms.Label
        Me.lblSubtotal = New System.Windows.Forms.Label
        Me.lblRetIva = New System.Windows.Forms.Label
        Me.lblRetIvaTit = New System.Windows.Forms.Label
        Me.lblRetIsr = New System.Windows.Forms.Label
        Me.lblRetIsrTit = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.lblTotalTit = New System.Windows.Forms.Label
        Me.LblIvaTit = New System.Windows.Forms.Label
        Me.SubTotal = New System.Windows.Forms.Label
        Me.cmbTipRel = New System.Windows.Forms.ComboBox
        Me.txtFacCxc = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.grdCdx = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumnNoActiveCell1 = New DataGridTextBoxColumnNoActiveCell
        Me.DataGridTextBoxColumnNoActiveCell2 = New DataGridTextBoxColumnNoActiveCell
        Me.DataGridTextBoxColumnNoActiveCell3 = New DataGridTextBoxColumnNoActiveCell
        Me.DataGridTextBoxColumn1 = New DataGridTextBoxColumnNoActiveCell
        Me.DataGridTextBoxColumnNoActiveCell4 = New DataGridTextBoxColumnNoActiveCell
        Me.DataGridTextBoxColumnNoActiveCell5 = New DataGridTextBoxColumnNoActiveCell
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lstResult = New System.Windows.Forms.ListBox
        Me.lblMon = New System.Windows.Forms.Label
        Me.lblPorcIva = New System.Windows.Forms.Label
        Me.lblImporteTexto = New System.Windows.Forms.Label
        Me.fraIsrIva = New System.Windows.Forms.GroupBox
        Me.fraPropFol = New System.Windows.Forms.GroupBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CancelarFacToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.CancelarSatToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ConsultarFacturasSatToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.InstructivoToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ConsultarPdfStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.VerificarCnxToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.AgregarCanceladoToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.CancelarRepToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.AuditoriaToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.GroupBox1.SuspendLayout()
        CType(Me.PicFacEle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.fraIsrIva.SuspendLayout()
        Me.fraPropFol.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.imlToolBar.Images.SetKeyName(7, "")
        Me.imlToolBar.Images.SetKeyName(8, "")
        Me.imlToolBar.Images.SetKeyName(9, "")
        Me.imlToolBar.Images.SetKeyName(10, "pdf_review.gif")
        Me.imlToolBar.Images.SetKeyName(11, "Cfdi.jpg")
        Me.imlToolBar.Images.SetKeyName(12, "HELP.BMP")
        Me.imlToolBar.Images.SetKeyName(13, "Internet.bmp")
        Me.imlToolBar.Images.SetKeyName(14, "Cancealdo.png")
        Me.imlToolBar.Images.SetKeyName(15, "Cancelado.jpg")
        Me.imlToolBar.Images.SetKeyName(16, "Factura.jpg")
        '
        'cmnuConsultarFactura
        '
        Me.cmnuConsultarFactura.Index = 0
        Me.cmnuConsultarFactura.Text = "Consultar facturas"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblFeSer)
        Me.GroupBox1.Controls.Add(Me.txtCli)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.lblRfc)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.lblCiudad)
        Me.GroupBox1.Controls.Add(Me.lblColonia)
        Me.GroupBox1.Controls.Add(Me.lblDireccion)
        Me.GroupBox1.Controls.Add(Me.lblNombre)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtFactura)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(481, 152)
        Me.GroupBox1.TabIndex = 46
        Me.GroupBox1.TabStop = False
        '
        'lblFeSer
        '
        Me.lblFeSer.Location = New System.Drawing.Point(66, 16)
        Me.lblFeSer.Name = "lblFeSer"
        Me.lblFeSer.Size = New System.Drawing.Size(40, 20)
        Me.lblFeSer.TabIndex = 144
        Me.lblFeSer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblFeSer, "Serie")
        '
        'txtCli
        '
        Me.txtCli.Location = New System.Drawing.Point(435, 16)
        Me.txtCli.Name = "txtCli"
        Me.txtCli.Size = New System.Drawing.Size(40, 20)
        Me.txtCli.TabIndex = 69
        Me.txtCli.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.txtCli, "Proveedor")
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(371, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 20)
        Me.Label11.TabIndex = 68
        Me.Label11.Text = "Cliente"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRfc
        '
        Me.lblRfc.AutoSize = True
        Me.lblRfc.Location = New System.Drawing.Point(80, 120)
        Me.lblRfc.Name = "lblRfc"
        Me.lblRfc.Size = New System.Drawing.Size(0, 13)
        Me.lblRfc.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.lblRfc, "Registro federal de causantes")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 120)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 43
        Me.Label13.Text = "Rfc"
        '
        'lblCiudad
        '
        Me.lblCiudad.AutoSize = True
        Me.lblCiudad.Location = New System.Drawing.Point(80, 104)
        Me.lblCiudad.Name = "lblCiudad"
        Me.lblCiudad.Size = New System.Drawing.Size(0, 13)
        Me.lblCiudad.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.lblCiudad, "Ciudad")
        '
        'lblColonia
        '
        Me.lblColonia.AutoSize = True
        Me.lblColonia.Location = New System.Drawing.Point(80, 88)
        Me.lblColonia.Name = "lblColonia"
        Me.lblColonia.Size = New System.Drawing.Size(0, 13)
        Me.lblColonia.TabIndex = 40
        Me.ToolTip1.SetToolTip(Me.lblColonia, "Colonia o fraccionamiento")
        '
        'lblDireccion
        '
        Me.lblDireccion.AutoSize = True
        Me.lblDireccion.Location = New System.Drawing.Point(80, 72)
        Me.lblDireccion.Name = "lblDireccion"
        Me.lblDireccion.Size = New System.Drawing.Size(0, 13)
        Me.lblDireccion.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.lblDireccion, "Domicilio del cliente")
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(80, 56)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(0, 13)
        Me.lblNombre.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.lblNombre, "Nombre del cliente")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "Ciudad"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "Colonia"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "Dirección"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Nombre"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(72, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(403, 96)
        Me.Label2.TabIndex = 32
        '
        'txtFactura
        '
        Me.txtFactura.ContextMenu = Me.cmnuFactura
        Me.txtFactura.Location = New System.Drawing.Point(106, 16)
        Me.txtFactura.MaxLength = 8
        Me.txtFactura.Name = "txtFactura"
        Me.txtFactura.Size = New System.Drawing.Size(69, 20)
        Me.txtFactura.TabIndex = 29
        Me.txtFactura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtFactura, "Número de factura a reimprimir")
        '
        'cmnuFactura
        '
        Me.cmnuFactura.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuConsultarFactura})
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Factura"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblReg.Location = New System.Drawing.Point(16, 583)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(40, 16)
        Me.lblReg.TabIndex = 52
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Total registros")
        '
        'lblFolio
        '
        Me.lblFolio.Location = New System.Drawing.Point(83, 24)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(48, 20)
        Me.lblFolio.TabIndex = 8
        Me.lblFolio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblFolio, "Folio de nota de venta")
        '
        'lblPropina
        '
        Me.lblPropina.Location = New System.Drawing.Point(3, 24)
        Me.lblPropina.Name = "lblPropina"
        Me.lblPropina.Size = New System.Drawing.Size(80, 20)
        Me.lblPropina.TabIndex = 9
        Me.lblPropina.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblPropina, "Propina")
        '
        'lblFecha
        '
        Me.lblFecha.Location = New System.Drawing.Point(80, 48)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(64, 16)
        Me.lblFecha.TabIndex = 7
        Me.lblFecha.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblFecha, "Fecha de facturación")
        '
        'lblReferencia
        '
        Me.lblReferencia.Location = New System.Drawing.Point(80, 24)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(64, 16)
        Me.lblReferencia.TabIndex = 6
        Me.lblReferencia.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblReferencia, "Factura alterna")
        '
        'PicFacEle
        '
        Me.PicFacEle.Image = CType(resources.GetObject("PicFacEle.Image"), System.Drawing.Image)
        Me.PicFacEle.Location = New System.Drawing.Point(252, 634)
        Me.PicFacEle.Name = "PicFacEle"
        Me.PicFacEle.Size = New System.Drawing.Size(168, 28)
        Me.PicFacEle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicFacEle.TabIndex = 127
        Me.PicFacEle.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicFacEle, "Facturación electrónica activada")
        Me.PicFacEle.Visible = False
        '
        'lblUuid
        '
        Me.lblUuid.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUuid.Location = New System.Drawing.Point(508, 192)
        Me.lblUuid.Name = "lblUuid"
        Me.lblUuid.Size = New System.Drawing.Size(230, 12)
        Me.lblUuid.TabIndex = 143
        Me.lblUuid.Text = "00000000-0000-0000-0000-000000000000"
        Me.lblUuid.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblUuid, "Folio Fiscal")
        '
        'lblCertSat
        '
        Me.lblCertSat.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCertSat.Location = New System.Drawing.Point(618, 180)
        Me.lblCertSat.Name = "lblCertSat"
        Me.lblCertSat.Size = New System.Drawing.Size(120, 12)
        Me.lblCertSat.TabIndex = 144
        Me.lblCertSat.Text = "00001000000102140327"
        Me.lblCertSat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblCertSat, "Certificado SAT")
        '
        'lblUsuPac
        '
        Me.lblUsuPac.AutoSize = True
        Me.lblUsuPac.ForeColor = System.Drawing.Color.Red
        Me.lblUsuPac.Location = New System.Drawing.Point(77, 615)
        Me.lblUsuPac.Name = "lblUsuPac"
        Me.lblUsuPac.Size = New System.Drawing.Size(67, 13)
        Me.lblUsuPac.TabIndex = 146
        Me.lblUsuPac.Text = "Usuario PAC"
        Me.ToolTip1.SetToolTip(Me.lblUsuPac, "Usuario PAC")
        Me.lblUsuPac.Visible = False
        '
        'lblDemo
        '
        Me.lblDemo.AutoSize = True
        Me.lblDemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDemo.ForeColor = System.Drawing.Color.Red
        Me.lblDemo.Location = New System.Drawing.Point(134, 634)
        Me.lblDemo.Name = "lblDemo"
        Me.lblDemo.Size = New System.Drawing.Size(89, 29)
        Me.lblDemo.TabIndex = 148
        Me.lblDemo.Text = "DEMO"
        Me.ToolTip1.SetToolTip(Me.lblDemo, "Demo")
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(165, 24)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(80, 20)
        Me.lblTotal.TabIndex = 41
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTotal, "Total")
        '
        'lblIva
        '
        Me.lblIva.Location = New System.Drawing.Point(85, 24)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(80, 20)
        Me.lblIva.TabIndex = 40
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Iva")
        '
        'lblSubtotal
        '
        Me.lblSubtotal.Location = New System.Drawing.Point(5, 24)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(80, 20)
        Me.lblSubtotal.TabIndex = 39
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblSubtotal, "Subtotal")
        '
        'lblRetIva
        '
        Me.lblRetIva.Location = New System.Drawing.Point(85, 24)
        Me.lblRetIva.Name = "lblRetIva"
        Me.lblRetIva.Size = New System.Drawing.Size(80, 20)
        Me.lblRetIva.TabIndex = 169
        Me.lblRetIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblRetIva, "Retención  IVA")
        '
        'lblRetIvaTit
        '
        Me.lblRetIvaTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRetIvaTit.Location = New System.Drawing.Point(85, 8)
        Me.lblRetIvaTit.Name = "lblRetIvaTit"
        Me.lblRetIvaTit.Size = New System.Drawing.Size(80, 16)
        Me.lblRetIvaTit.TabIndex = 167
        Me.lblRetIvaTit.Text = "Retención  IVA"
        Me.lblRetIvaTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblRetIvaTit, "Retención  IVA")
        '
        'lblRetIsr
        '
        Me.lblRetIsr.Location = New System.Drawing.Point(5, 24)
        Me.lblRetIsr.Name = "lblRetIsr"
        Me.lblRetIsr.Size = New System.Drawing.Size(80, 20)
        Me.lblRetIsr.TabIndex = 168
        Me.lblRetIsr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblRetIsr, "Retención ISR")
        '
        'lblRetIsrTit
        '
        Me.lblRetIsrTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRetIsrTit.Location = New System.Drawing.Point(5, 8)
        Me.lblRetIsrTit.Name = "lblRetIsrTit"
        Me.lblRetIsrTit.Size = New System.Drawing.Size(80, 16)
        Me.lblRetIsrTit.TabIndex = 166
        Me.lblRetIsrTit.Text = "Retención ISR"
        Me.lblRetIsrTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblRetIsrTit, "Retención ISR")
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(83, 8)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(48, 16)
        Me.Label31.TabIndex = 35
        Me.Label31.Text = "Folio"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label31, "Folio de la nota")
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(3, 8)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(80, 16)
        Me.Label32.TabIndex = 34
        Me.Label32.Text = "Propina"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label32, "Propina")
        '
        'lblTotalTit
        '
        Me.lblTotalTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalTit.Location = New System.Drawing.Point(165, 8)
        Me.lblTotalTit.Name = "lblTotalTit"
        Me.lblTotalTit.Size = New System.Drawing.Size(80, 16)
        Me.lblTotalTit.TabIndex = 165
        Me.lblTotalTit.Text = "Total"
        Me.lblTotalTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblTotalTit, "Tipo de documento")
        '
        'LblIvaTit
        '
        Me.LblIvaTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblIvaTit.Location = New System.Drawing.Point(85, 8)
        Me.LblIvaTit.Name = "LblIvaTit"
        Me.LblIvaTit.Size = New System.Drawing.Size(80, 16)
        Me.LblIvaTit.TabIndex = 164
        Me.LblIvaTit.Text = "Iva"
        Me.LblIvaTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.LblIvaTit, "Tipo de documento")
        '
        'SubTotal
        '
        Me.SubTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubTotal.Location = New System.Drawing.Point(5, 8)
        Me.SubTotal.Name = "SubTotal"
        Me.SubTotal.Size = New System.Drawing.Size(80, 16)
        Me.SubTotal.TabIndex = 163
        Me.SubTotal.Text = "SubTotal"
        Me.SubTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.SubTotal, "SubTotal")
        '
        'cmbTipRel
        '
        Me.cmbTipRel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipRel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipRel.FormattingEnabled = True
        Me.cmbTipRel.Items.AddRange(New Object() {"01 Comprobante emitido con errores en relación", "02 Comprobante emitido con errores sin relación", "03 No se llevó a cabo la operación", "04 Operación nominativa relacionada en la factura global"})
        Me.cmbTipRel.Location = New System.Drawing.Point(428, 642)
        Me.cmbTipRel.Name = "cmbTipRel"
        Me.cmbTipRel.Size = New System.Drawing.Size(240, 20)
        Me.cmbTipRel.TabIndex = 173
        Me.ToolTip1.SetToolTip(Me.cmbTipRel, "Tipo de relación")
        '
        'txtFacCxc
        '
        Me.txtFacCxc.Location = New System.Drawing.Point(670, 642)
        Me.txtFacCxc.MaxLength = 20
        Me.txtFacCxc.Name = "txtFacCxc"
        Me.txtFacCxc.Size = New System.Drawing.Size(62, 20)
        Me.txtFacCxc.TabIndex = 174
        Me.ToolTip1.SetToolTip(Me.txtFacCxc, "Factura relacionada. Clic derecho para consultar facturas.")
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.grdCdx)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 207)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(738, 367)
        Me.GroupBox4.TabIndex = 48
        Me.GroupBox4.TabStop = False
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
        Me.grdCdx.Size = New System.Drawing.Size(720, 345)
        Me.grdCdx.TabIndex = 1
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.grdCdx.TabStop = False
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumnNoActiveCell1, Me.DataGridTextBoxColumnNoActiveCell2, Me.DataGridTextBoxColumnNoActiveCell3, Me.DataGridTextBoxColumn1, Me.DataGridTextBoxColumnNoActiveCell4, Me.DataGridTextBoxColumnNoActiveCell5})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tblGrid"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'DataGridTextBoxColumnNoActiveCell1
        '
        Me.DataGridTextBoxColumnNoActiveCell1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.DataGridTextBoxColumnNoActiveCell1.Format = ""
        Me.DataGridTextBoxColumnNoActiveCell1.FormatInfo = Nothing
        Me.DataGridTextBoxColumnNoActiveCell1.HeaderText = "Clave"
        Me.DataGridTextBoxColumnNoActiveCell1.MappingName = "aClave"
        Me.DataGridTextBoxColumnNoActiveCell1.NullText = ""
        Me.DataGridTextBoxColumnNoActiveCell1.ReadOnly = True
        Me.DataGridTextBoxColumnNoActiveCell1.Width = 36
        '
        'DataGridTextBoxColumnNoActiveCell2
        '
        Me.DataGridTextBoxColumnNoActiveCell2.Format = ""
        Me.DataGridTextBoxColumnNoActiveCell2.FormatInfo = Nothing
        Me.DataGridTextBoxColumnNoActiveCell2.HeaderText = "Nombre"
        Me.DataGridTextBoxColumnNoActiveCell2.MappingName = "aDescripcion"
        Me.DataGridTextBoxColumnNoActiveCell2.NullText = ""
        Me.DataGridTextBoxColumnNoActiveCell2.ReadOnly = True
        Me.DataGridTextBoxColumnNoActiveCell2.Width = 263
        '
        'DataGridTextBoxColumnNoActiveCell3
        '
        Me.DataGridTextBoxColumnNoActiveCell3.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.DataGridTextBoxColumnNoActiveCell3.Format = "#,##0"
        Me.DataGridTextBoxColumnNoActiveCell3.FormatInfo = Nothing
        Me.DataGridTextBoxColumnNoActiveCell3.HeaderText = "Cantidad ."
        Me.DataGridTextBoxColumnNoActiveCell3.MappingName = "aCantidad"
        Me.DataGridTextBoxColumnNoActiveCell3.NullText = ""
        Me.DataGridTextBoxColumnNoActiveCell3.ReadOnly = True
        Me.DataGridTextBoxColumnNoActiveCell3.Width = 105
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.Format = ""
        Me.DataGridTextBoxColumn1.FormatInfo = Nothing
        Me.DataGridTextBoxColumn1.HeaderText = "Unidad"
        Me.DataGridTextBoxColumn1.MappingName = "aUnidad"
        Me.DataGridTextBoxColumn1.NullText = ""
        Me.DataGridTextBoxColumn1.Width = 50
        '
        'DataGridTextBoxColumnNoActiveCell4
        '
        Me.DataGridTextBoxColumnNoActiveCell4.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.DataGridTextBoxColumnNoActiveCell4.Format = "#,##0.00"
        Me.DataGridTextBoxColumnNoActiveCell4.FormatInfo = Nothing
        Me.DataGridTextBoxColumnNoActiveCell4.HeaderText = "Unitario ."
        Me.DataGridTextBoxColumnNoActiveCell4.MappingName = "aUnitario"
        Me.DataGridTextBoxColumnNoActiveCell4.NullText = ""
        Me.DataGridTextBoxColumnNoActiveCell4.ReadOnly = True
        Me.DataGridTextBoxColumnNoActiveCell4.Width = 105
        '
        'DataGridTextBoxColumnNoActiveCell5
        '
        Me.DataGridTextBoxColumnNoActiveCell5.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.DataGridTextBoxColumnNoActiveCell5.Format = "#,##0.00"
        Me.DataGridTextBoxColumnNoActiveCell5.FormatInfo = Nothing
        Me.DataGridTextBoxColumnNoActiveCell5.HeaderText = "Total ."
        Me.DataGridTextBoxColumnNoActiveCell5.MappingName = "aExtension"
        Me.DataGridTextBoxColumnNoActiveCell5.NullText = ""
        Me.DataGridTextBoxColumnNoActiveCell5.ReadOnly = True
        Me.DataGridTextBoxColumnNoActiveCell5.Width = 105
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblFecha)
        Me.GroupBox2.Controls.Add(Me.lblReferencia)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Location = New System.Drawing.Point(596, 95)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(152, 72)
        Me.GroupBox2.TabIndex = 47
        Me.GroupBox2.TabStop = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Fecha"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 16)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Referencia"
        '
        'lstResult
        '
        Me.lstResult.FormattingEnabled = True
        Me.lstResult.Location = New System.Drawing.Point(16, 602)
        Me.lstResult.Name = "lstResult"
        Me.lstResult.Size = New System.Drawing.Size(60, 17)
        Me.lstResult.TabIndex = 142
        Me.lstResult.Visible = False
        '
        'lblMon
        '
        Me.lblMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMon.Location = New System.Drawing.Point(103, 583)
        Me.lblMon.Name = "lblMon"
        Me.lblMon.Size = New System.Drawing.Size(48, 16)
        Me.lblMon.TabIndex = 43
        Me.lblMon.Text = "Pesos"
        Me.lblMon.Visible = False
        '
        'lblPorcIva
        '
        Me.lblPorcIva.Location = New System.Drawing.Point(82, 603)
        Me.lblPorcIva.Name = "lblPorcIva"
        Me.lblPorcIva.Size = New System.Drawing.Size(48, 16)
        Me.lblPorcIva.TabIndex = 42
        Me.lblPorcIva.Text = "16.00"
        Me.lblPorcIva.Visible = False
        '
        'lblImporteTexto
        '
        Me.lblImporteTexto.Location = New System.Drawing.Point(62, 584)
        Me.lblImporteTexto.Name = "lblImporteTexto"
        Me.lblImporteTexto.Size = New System.Drawing.Size(35, 15)
        Me.lblImporteTexto.TabIndex = 165
        Me.lblImporteTexto.Text = "CIEN PESOS 00/100"
        Me.lblImporteTexto.Visible = False
        '
        'fraIsrIva
        '
        Me.fraIsrIva.Controls.Add(Me.lblRetIva)
        Me.fraIsrIva.Controls.Add(Me.lblRetIvaTit)
        Me.fraIsrIva.Controls.Add(Me.lblRetIsr)
        Me.fraIsrIva.Controls.Add(Me.lblRetIsrTit)
        Me.fraIsrIva.Location = New System.Drawing.Point(304, 583)
        Me.fraIsrIva.Name = "fraIsrIva"
        Me.fraIsrIva.Size = New System.Drawing.Size(170, 47)
        Me.fraIsrIva.TabIndex = 172
        Me.fraIsrIva.TabStop = False
        '
        'fraPropFol
        '
        Me.fraPropFol.Controls.Add(Me.Label31)
        Me.fraPropFol.Controls.Add(Me.Label32)
        Me.fraPropFol.Controls.Add(Me.lblFolio)
        Me.fraPropFol.Controls.Add(Me.lblPropina)
        Me.fraPropFol.Location = New System.Drawing.Point(165, 583)
        Me.fraPropFol.Name = "fraPropFol"
        Me.fraPropFol.Size = New System.Drawing.Size(138, 47)
        Me.fraPropFol.TabIndex = 171
        Me.fraPropFol.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblTotalTit)
        Me.GroupBox6.Controls.Add(Me.lblTotal)
        Me.GroupBox6.Controls.Add(Me.LblIvaTit)
        Me.GroupBox6.Controls.Add(Me.SubTotal)
        Me.GroupBox6.Controls.Add(Me.lblIva)
        Me.GroupBox6.Controls.Add(Me.lblSubtotal)
        Me.GroupBox6.Location = New System.Drawing.Point(475, 583)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(272, 47)
        Me.GroupBox6.TabIndex = 170
        Me.GroupBox6.TabStop = False
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(16, 642)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 228
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripButton, Me.ImprimirToolStripButton, Me.CancelarFacToolStripButton, Me.ToolStripSeparator3, Me.CancelarSatToolStripButton1, Me.ConsultarFacturasSatToolStripButton1, Me.InstructivoToolStripButton2, Me.ConsultarPdfStripButton3, Me.ToolStripSeparator1, Me.VerificarCnxToolStripButton1, Me.AgregarCanceladoToolStripButton1, Me.CancelarRepToolStripButton1, Me.AuditoriaToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(754, 44)
        Me.ToolStrip1.TabIndex = 229
        Me.ToolStrip1.Text = "ToolStrip1"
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
        'CancelarFacToolStripButton
        '
        Me.CancelarFacToolStripButton.Image = CType(resources.GetObject("CancelarFacToolStripButton.Image"), System.Drawing.Image)
        Me.CancelarFacToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CancelarFacToolStripButton.Name = "CancelarFacToolStripButton"
        Me.CancelarFacToolStripButton.Size = New System.Drawing.Size(57, 41)
        Me.CancelarFacToolStripButton.Text = "&Cancelar"
        Me.CancelarFacToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CancelarFacToolStripButton.ToolTipText = "Cancelar factura"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
        '
        'CancelarSatToolStripButton1
        '
        Me.CancelarSatToolStripButton1.Image = CType(resources.GetObject("CancelarSatToolStripButton1.Image"), System.Drawing.Image)
        Me.CancelarSatToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CancelarSatToolStripButton1.Name = "CancelarSatToolStripButton1"
        Me.CancelarSatToolStripButton1.Size = New System.Drawing.Size(57, 41)
        Me.CancelarSatToolStripButton1.Text = "&Cancelar"
        Me.CancelarSatToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CancelarSatToolStripButton1.ToolTipText = "Cancelar factura Cfdi en portal del SAT"
        '
        'ConsultarFacturasSatToolStripButton1
        '
        Me.ConsultarFacturasSatToolStripButton1.Image = CType(resources.GetObject("ConsultarFacturasSatToolStripButton1.Image"), System.Drawing.Image)
        Me.ConsultarFacturasSatToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConsultarFacturasSatToolStripButton1.Name = "ConsultarFacturasSatToolStripButton1"
        Me.ConsultarFacturasSatToolStripButton1.Size = New System.Drawing.Size(55, 41)
        Me.ConsultarFacturasSatToolStripButton1.Text = "&Facturas"
        Me.ConsultarFacturasSatToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ConsultarFacturasSatToolStripButton1.ToolTipText = "Consultar facturas"
        '
        'InstructivoToolStripButton2
        '
        Me.InstructivoToolStripButton2.Image = CType(resources.GetObject("InstructivoToolStripButton2.Image"), System.Drawing.Image)
        Me.InstructivoToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InstructivoToolStripButton2.Name = "InstructivoToolStripButton2"
        Me.InstructivoToolStripButton2.Size = New System.Drawing.Size(67, 41)
        Me.InstructivoToolStripButton2.Text = "&Instructivo"
        Me.InstructivoToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.InstructivoToolStripButton2.ToolTipText = "Instructivo para cancelar facturas CDFI"
        '
        'ConsultarPdfStripButton3
        '
        Me.ConsultarPdfStripButton3.Image = CType(resources.GetObject("ConsultarPdfStripButton3.Image"), System.Drawing.Image)
        Me.ConsultarPdfStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConsultarPdfStripButton3.Name = "ConsultarPdfStripButton3"
        Me.ConsultarPdfStripButton3.Size = New System.Drawing.Size(62, 41)
        Me.ConsultarPdfStripButton3.Text = "&Consultar"
        Me.ConsultarPdfStripButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ConsultarPdfStripButton3.ToolTipText = "Consultar facturas Pdf"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'VerificarCnxToolStripButton1
        '
        Me.VerificarCnxToolStripButton1.Image = CType(resources.GetObject("VerificarCnxToolStripButton1.Image"), System.Drawing.Image)
        Me.VerificarCnxToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.VerificarCnxToolStripButton1.Name = "VerificarCnxToolStripButton1"
        Me.VerificarCnxToolStripButton1.Size = New System.Drawing.Size(53, 41)
        Me.VerificarCnxToolStripButton1.Text = "&Verificar"
        Me.VerificarCnxToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.VerificarCnxToolStripButton1.ToolTipText = "Verificar Conexión a Internet"
        '
        'AgregarCanceladoToolStripButton1
        '
        Me.AgregarCanceladoToolStripButton1.Image = CType(resources.GetObject("AgregarCanceladoToolStripButton1.Image"), System.Drawing.Image)
        Me.AgregarCanceladoToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AgregarCanceladoToolStripButton1.Name = "AgregarCanceladoToolStripButton1"
        Me.AgregarCanceladoToolStripButton1.Size = New System.Drawing.Size(53, 41)
        Me.AgregarCanceladoToolStripButton1.Text = "&Agregar"
        Me.AgregarCanceladoToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AgregarCanceladoToolStripButton1.ToolTipText = "Agregar cancelado a factura"
        '
        'CancelarRepToolStripButton1
        '
        Me.CancelarRepToolStripButton1.Image = CType(resources.GetObject("CancelarRepToolStripButton1.Image"), System.Drawing.Image)
        Me.CancelarRepToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CancelarRepToolStripButton1.Name = "CancelarRepToolStripButton1"
        Me.CancelarRepToolStripButton1.Size = New System.Drawing.Size(57, 41)
        Me.CancelarRepToolStripButton1.Text = "&Cancelar"
        Me.CancelarRepToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CancelarRepToolStripButton1.ToolTipText = "Cancelar recibo electrónico de pago"
        '
        'AuditoriaToolStripButton1
        '
        Me.AuditoriaToolStripButton1.Image = CType(resources.GetObject("AuditoriaToolStripButton1.Image"), System.Drawing.Image)
        Me.AuditoriaToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AuditoriaToolStripButton1.Name = "AuditoriaToolStripButton1"
        Me.AuditoriaToolStripButton1.Size = New System.Drawing.Size(60, 41)
        Me.AuditoriaToolStripButton1.Text = "&Auditoria"
        Me.AuditoriaToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AuditoriaToolStripButton1.ToolTipText = "Auditoria de Cancelaciones"
        '
        'frmRfc_CancelarFactura
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(754, 670)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.txtFacCxc)
        Me.Controls.Add(Me.cmbTipRel)
        Me.Controls.Add(Me.lblMon)
        Me.Controls.Add(Me.fraIsrIva)
        Me.Controls.Add(Me.lblPorcIva)
        Me.Controls.Add(Me.lblImporteTexto)
        Me.Controls.Add(Me.fraPropFol)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.lblDemo)
        Me.Controls.Add(Me.lblUsuPac)
        Me.Controls.Add(Me.lblCertSat)
        Me.Controls.Add(Me.lblUuid)
        Me.Controls.Add(Me.lstResult)
        Me.Controls.Add(Me.PicFacEle)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblReg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_CancelarFactura"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Cancelar facturas"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PicFacEle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.fraIsrIva.ResumeLayout(False)
        Me.fraPropFol.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
