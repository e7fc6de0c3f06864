Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Xml.XPath

Partial Public Class frmRfc_FacturasReimprimeRep
#Region "Declaraciones"
    Inherits System.Windows.Forms.Form
#End Region

#Region " Código generado por el Diseñador de Windows Forms "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_FacturasReimprimeRep))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblFeSer = New System.Windows.Forms.Label
        Me.txtCli = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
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
        Me.cmnuConsultarFactura = New System.Windows.Forms.MenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.grdCdx = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblPropina = New System.Windows.Forms.Label
        Me.lblFolio = New System.Windows.Forms.Label
        Me.lblFecha = New System.Windows.Forms.Label
        Me.lblReferencia = New System.Windows.Forms.Label
        Me.lblReg = New System.Windows.Forms.Label
        Me.picPdf = New System.Windows.Forms.PictureBox
        Me.PBar1 = New System.Windows.Forms.ProgressBar
        Me.cmbMes = New System.Windows.Forms.ComboBox
        Me.lblMes = New System.Windows.Forms.Label
        Me.chkSum = New System.Windows.Forms.CheckBox
        Me.lblSum = New System.Windows.Forms.Label
        Me.lblTotalTit = New System.Windows.Forms.Label
        Me.LblIvaTit = New System.Windows.Forms.Label
        Me.SubTotal = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblIva = New System.Windows.Forms.Label
        Me.lblSubtotal = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.lblRetIva = New System.Windows.Forms.Label
        Me.lblRetIvaTit = New System.Windows.Forms.Label
        Me.lblRetIsr = New System.Windows.Forms.Label
        Me.lblRetIsrTit = New System.Windows.Forms.Label
        Me.cmbRegFis = New System.Windows.Forms.ComboBox
        Me.cmbForPag = New System.Windows.Forms.ComboBox
        Me.cmbMetPag = New System.Windows.Forms.ComboBox
        Me.cmbUsoCfdi = New System.Windows.Forms.ComboBox
        Me.cmbTipRel = New System.Windows.Forms.ComboBox
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblIeps = New System.Windows.Forms.Label
        Me.tbaPrincipal = New System.Windows.Forms.ToolBar
        Me.btbaSep1 = New System.Windows.Forms.ToolBarButton
        Me.ConsultarFacturas = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton
        Me.Imprimir = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton
        Me.Cancelar = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.Pdf = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ImpInfMes = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.Txt = New System.Windows.Forms.ToolBarButton
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.PicFacEle = New System.Windows.Forms.PictureBox
        Me.grdInf = New System.Windows.Forms.DataGrid
        Me.lblImporteTexto = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.fraPropFol = New System.Windows.Forms.GroupBox
        Me.fraIsrIva = New System.Windows.Forms.GroupBox
        Me.lblMon = New System.Windows.Forms.Label
        Me.Serie = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Rfc = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Factura = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Cliente = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Total = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.UUID = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Unidad = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Unitario = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPdf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicFacEle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdInf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.fraPropFol.SuspendLayout()
        Me.fraIsrIva.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblFeSer)
        Me.GroupBox1.Controls.Add(Me.txtCli)
        Me.GroupBox1.Controls.Add(Me.Label22)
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
        Me.GroupBox1.Location = New System.Drawing.Point(8, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(512, 152)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        '
        'lblFeSer
        '
        Me.lblFeSer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFeSer.Location = New System.Drawing.Point(72, 20)
        Me.lblFeSer.Name = "lblFeSer"
        Me.lblFeSer.Size = New System.Drawing.Size(40, 20)
        Me.lblFeSer.TabIndex = 143
        Me.lblFeSer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblFeSer, "Serie")
        '
        'txtCli
        '
        Me.txtCli.Location = New System.Drawing.Point(460, 21)
        Me.txtCli.MaxLength = 5
        Me.txtCli.Name = "txtCli"
        Me.txtCli.Size = New System.Drawing.Size(46, 20)
        Me.txtCli.TabIndex = 45
        Me.ToolTip1.SetToolTip(Me.txtCli, "Clic derecho para consultar clientes")
        '
        'Label22
        '
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(399, 21)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(61, 20)
        Me.Label22.TabIndex = 46
        Me.Label22.Text = "Cliente"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label22, "Cliente o concepto")
        '
        'lblRfc
        '
        Me.lblRfc.Location = New System.Drawing.Point(80, 120)
        Me.lblRfc.Name = "lblRfc"
        Me.lblRfc.Size = New System.Drawing.Size(415, 16)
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
        Me.lblCiudad.Location = New System.Drawing.Point(80, 104)
        Me.lblCiudad.Name = "lblCiudad"
        Me.lblCiudad.Size = New System.Drawing.Size(415, 16)
        Me.lblCiudad.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.lblCiudad, "Ciudad")
        '
        'lblColonia
        '
        Me.lblColonia.Location = New System.Drawing.Point(80, 88)
        Me.lblColonia.Name = "lblColonia"
        Me.lblColonia.Size = New System.Drawing.Size(415, 16)
        Me.lblColonia.TabIndex = 40
        Me.ToolTip1.SetToolTip(Me.lblColonia, "Colonia o fraccionamiento")
        '
        'lblDireccion
        '
        Me.lblDireccion.Location = New System.Drawing.Point(80, 72)
        Me.lblDireccion.Name = "lblDireccion"
        Me.lblDireccion.Size = New System.Drawing.Size(415, 16)
        Me.lblDireccion.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.lblDireccion, "Domicilio del cliente")
        '
        'lblNombre
        '
        Me.lblNombre.Location = New System.Drawing.Point(80, 56)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(415, 16)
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
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(72, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(434, 96)
        Me.Label2.TabIndex = 32
        '
        'txtFactura
        '
        Me.txtFactura.ContextMenu = Me.cmnuFactura
        Me.txtFactura.Location = New System.Drawing.Point(112, 20)
        Me.txtFactura.MaxLength = 8
        Me.txtFactura.Name = "txtFactura"
        Me.txtFactura.Size = New System.Drawing.Size(56, 20)
        Me.txtFactura.TabIndex = 29
        Me.txtFactura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtFactura, "Número de factura a reimprimir")
        '
        'cmnuFactura
        '
        Me.cmnuFactura.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuConsultarFactura})
        '
        'cmnuConsultarFactura
        '
        Me.cmnuConsultarFactura.Index = 0
        Me.cmnuConsultarFactura.Text = "Consultar facturas"
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(8, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Recibo"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.grdCdx)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 192)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(737, 386)
        Me.GroupBox4.TabIndex = 40
        Me.GroupBox4.TabStop = False
        '
        'grdCdx
        '
        Me.grdCdx.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx.DataMember = ""
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(8, 16)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.ReadOnly = True
        Me.grdCdx.Size = New System.Drawing.Size(720, 364)
        Me.grdCdx.TabIndex = 1
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.grdCdx.TabStop = False
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Serie, Me.Factura, Me.Cliente, Me.Rfc, Me.Total, Me.UUID, Me.Unidad, Me.Unitario})
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "tblGrid"
        Me.DataGridTableStyle1.ReadOnly = True
        '
        'lblPropina
        '
        Me.lblPropina.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPropina.Location = New System.Drawing.Point(3, 24)
        Me.lblPropina.Name = "lblPropina"
        Me.lblPropina.Size = New System.Drawing.Size(80, 20)
        Me.lblPropina.TabIndex = 9
        Me.lblPropina.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblPropina, "Propina")
        '
        'lblFolio
        '
        Me.lblFolio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFolio.Location = New System.Drawing.Point(83, 24)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(48, 20)
        Me.lblFolio.TabIndex = 8
        Me.lblFolio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblFolio, "Folio de nota de venta")
        '
        'lblFecha
        '
        Me.lblFecha.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFecha.Location = New System.Drawing.Point(78, 13)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(64, 16)
        Me.lblFecha.TabIndex = 7
        Me.lblFecha.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblFecha, "Fecha de facturación")
        '
        'lblReferencia
        '
        Me.lblReferencia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReferencia.Location = New System.Drawing.Point(648, 168)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(64, 16)
        Me.lblReferencia.TabIndex = 6
        Me.lblReferencia.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblReferencia, "Factura alterna")
        Me.lblReferencia.Visible = False
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReg.Location = New System.Drawing.Point(19, 585)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(32, 16)
        Me.lblReg.TabIndex = 44
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Total registros")
        '
        'picPdf
        '
        Me.picPdf.Image = CType(resources.GetObject("picPdf.Image"), System.Drawing.Image)
        Me.picPdf.Location = New System.Drawing.Point(131, 627)
        Me.picPdf.Name = "picPdf"
        Me.picPdf.Size = New System.Drawing.Size(32, 24)
        Me.picPdf.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPdf.TabIndex = 134
        Me.picPdf.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picPdf, "Crear archivo Pdf ")
        Me.picPdf.Visible = False
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 652)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(752, 16)
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.TabIndex = 136
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'cmbMes
        '
        Me.cmbMes.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12"})
        Me.cmbMes.Location = New System.Drawing.Point(78, 29)
        Me.cmbMes.Name = "cmbMes"
        Me.cmbMes.Size = New System.Drawing.Size(40, 21)
        Me.cmbMes.TabIndex = 136
        Me.ToolTip1.SetToolTip(Me.cmbMes, "Mes.  Informe mensual de comprobantes emitidos")
        Me.cmbMes.Visible = False
        '
        'lblMes
        '
        Me.lblMes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMes.Location = New System.Drawing.Point(12, 29)
        Me.lblMes.Name = "lblMes"
        Me.lblMes.Size = New System.Drawing.Size(66, 21)
        Me.lblMes.TabIndex = 137
        Me.lblMes.Text = "Mes"
        Me.lblMes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblMes, "Mes.  Informe mensual de comprobantes emitidos")
        Me.lblMes.Visible = False
        '
        'chkSum
        '
        Me.chkSum.AutoSize = True
        Me.chkSum.Location = New System.Drawing.Point(582, 57)
        Me.chkSum.Name = "chkSum"
        Me.chkSum.Size = New System.Drawing.Size(107, 17)
        Me.chkSum.TabIndex = 137
        Me.chkSum.Text = "Consolidar Series"
        Me.ToolTip1.SetToolTip(Me.chkSum, "Consolida archivos txt.  Cuando se tienen varias series.")
        Me.chkSum.UseVisualStyleBackColor = True
        '
        'lblSum
        '
        Me.lblSum.AutoSize = True
        Me.lblSum.ForeColor = System.Drawing.Color.Red
        Me.lblSum.Location = New System.Drawing.Point(599, 74)
        Me.lblSum.Name = "lblSum"
        Me.lblSum.Size = New System.Drawing.Size(146, 13)
        Me.lblSum.TabIndex = 138
        Me.lblSum.Text = "\SierraDocs\FE\Ventas\Sum"
        Me.ToolTip1.SetToolTip(Me.lblSum, "Ruta de archivos txt")
        '
        'lblTotalTit
        '
        Me.lblTotalTit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotalTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalTit.Location = New System.Drawing.Point(245, 8)
        Me.lblTotalTit.Name = "lblTotalTit"
        Me.lblTotalTit.Size = New System.Drawing.Size(80, 16)
        Me.lblTotalTit.TabIndex = 165
        Me.lblTotalTit.Text = "Total"
        Me.lblTotalTit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblTotalTit, "Tipo de documento")
        '
        'LblIvaTit
        '
        Me.LblIvaTit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblIvaTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblIvaTit.Location = New System.Drawing.Point(165, 8)
        Me.LblIvaTit.Name = "LblIvaTit"
        Me.LblIvaTit.Size = New System.Drawing.Size(80, 16)
        Me.LblIvaTit.TabIndex = 164
        Me.LblIvaTit.Text = "Iva"
        Me.LblIvaTit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.LblIvaTit, "Tipo de documento")
        '
        'SubTotal
        '
        Me.SubTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SubTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubTotal.Location = New System.Drawing.Point(5, 8)
        Me.SubTotal.Name = "SubTotal"
        Me.SubTotal.Size = New System.Drawing.Size(80, 16)
        Me.SubTotal.TabIndex = 163
        Me.SubTotal.Text = "SubTotal"
        Me.SubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.SubTotal, "SubTotal")
        '
        'lblTotal
        '
        Me.lblTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(245, 24)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(80, 20)
        Me.lblTotal.TabIndex = 41
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblTotal, "Total")
        '
        'lblIva
        '
        Me.lblIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIva.Location = New System.Drawing.Point(165, 24)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(80, 20)
        Me.lblIva.TabIndex = 40
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblIva, "Iva")
        '
        'lblSubtotal
        '
        Me.lblSubtotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSubtotal.Location = New System.Drawing.Point(5, 24)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(80, 20)
        Me.lblSubtotal.TabIndex = 39
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblSubtotal, "Subtotal")
        '
        'Label31
        '
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(83, 8)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(48, 16)
        Me.Label31.TabIndex = 35
        Me.Label31.Text = "Folio"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label31, "Folio de la nota")
        '
        'Label32
        '
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(3, 8)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(80, 16)
        Me.Label32.TabIndex = 34
        Me.Label32.Text = "Propina"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label32, "Propina")
        '
        'lblRetIva
        '
        Me.lblRetIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRetIva.Location = New System.Drawing.Point(85, 24)
        Me.lblRetIva.Name = "lblRetIva"
        Me.lblRetIva.Size = New System.Drawing.Size(80, 20)
        Me.lblRetIva.TabIndex = 169
        Me.lblRetIva.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblRetIva, "Retención  IVA")
        '
        'lblRetIvaTit
        '
        Me.lblRetIvaTit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRetIvaTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRetIvaTit.Location = New System.Drawing.Point(85, 8)
        Me.lblRetIvaTit.Name = "lblRetIvaTit"
        Me.lblRetIvaTit.Size = New System.Drawing.Size(80, 16)
        Me.lblRetIvaTit.TabIndex = 167
        Me.lblRetIvaTit.Text = "Retención  IVA"
        Me.lblRetIvaTit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblRetIvaTit, "Retención  IVA")
        '
        'lblRetIsr
        '
        Me.lblRetIsr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRetIsr.Location = New System.Drawing.Point(5, 24)
        Me.lblRetIsr.Name = "lblRetIsr"
        Me.lblRetIsr.Size = New System.Drawing.Size(80, 20)
        Me.lblRetIsr.TabIndex = 168
        Me.lblRetIsr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblRetIsr, "Retención ISR")
        '
        'lblRetIsrTit
        '
        Me.lblRetIsrTit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRetIsrTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRetIsrTit.Location = New System.Drawing.Point(5, 8)
        Me.lblRetIsrTit.Name = "lblRetIsrTit"
        Me.lblRetIsrTit.Size = New System.Drawing.Size(80, 16)
        Me.lblRetIsrTit.TabIndex = 166
        Me.lblRetIsrTit.Text = "Retención ISR"
        Me.lblRetIsrTit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblRetIsrTit, "Retención ISR")
        '
        'cmbRegFis
        '
        Me.cmbRegFis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRegFis.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRegFis.FormattingEnabled = True
        Me.cmbRegFis.Location = New System.Drawing.Point(546, 631)
        Me.cmbRegFis.Name = "cmbRegFis"
        Me.cmbRegFis.Size = New System.Drawing.Size(12, 20)
        Me.cmbRegFis.TabIndex = 171
        Me.ToolTip1.SetToolTip(Me.cmbRegFis, "Régimen Fiscal")
        Me.cmbRegFis.Visible = False
        '
        'cmbForPag
        '
        Me.cmbForPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbForPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbForPag.FormattingEnabled = True
        Me.cmbForPag.Location = New System.Drawing.Point(561, 631)
        Me.cmbForPag.Name = "cmbForPag"
        Me.cmbForPag.Size = New System.Drawing.Size(15, 20)
        Me.cmbForPag.TabIndex = 172
        Me.ToolTip1.SetToolTip(Me.cmbForPag, "Forma de Pago")
        Me.cmbForPag.Visible = False
        '
        'cmbMetPag
        '
        Me.cmbMetPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMetPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMetPag.FormattingEnabled = True
        Me.cmbMetPag.Location = New System.Drawing.Point(577, 631)
        Me.cmbMetPag.Name = "cmbMetPag"
        Me.cmbMetPag.Size = New System.Drawing.Size(11, 20)
        Me.cmbMetPag.TabIndex = 173
        Me.ToolTip1.SetToolTip(Me.cmbMetPag, "Método de Pago")
        Me.cmbMetPag.Visible = False
        '
        'cmbUsoCfdi
        '
        Me.cmbUsoCfdi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUsoCfdi.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUsoCfdi.FormattingEnabled = True
        Me.cmbUsoCfdi.Location = New System.Drawing.Point(582, 631)
        Me.cmbUsoCfdi.Name = "cmbUsoCfdi"
        Me.cmbUsoCfdi.Size = New System.Drawing.Size(16, 20)
        Me.cmbUsoCfdi.TabIndex = 174
        Me.ToolTip1.SetToolTip(Me.cmbUsoCfdi, "Uso de CFDI")
        Me.cmbUsoCfdi.Visible = False
        '
        'cmbTipRel
        '
        Me.cmbTipRel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipRel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipRel.FormattingEnabled = True
        Me.cmbTipRel.Location = New System.Drawing.Point(594, 631)
        Me.cmbTipRel.Name = "cmbTipRel"
        Me.cmbTipRel.Size = New System.Drawing.Size(14, 20)
        Me.cmbTipRel.TabIndex = 175
        Me.ToolTip1.SetToolTip(Me.cmbTipRel, "Tipo de relación")
        Me.cmbTipRel.Visible = False
        '
        'dtpFecha
        '
        Me.dtpFecha.Enabled = False
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha.Location = New System.Drawing.Point(648, 631)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecha.TabIndex = 176
        Me.ToolTip1.SetToolTip(Me.dtpFecha, "Fecha de facturación")
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(85, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 166
        Me.Label6.Text = "Ieps"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label6, "Tipo de documento")
        '
        'lblIeps
        '
        Me.lblIeps.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIeps.Location = New System.Drawing.Point(85, 24)
        Me.lblIeps.Name = "lblIeps"
        Me.lblIeps.Size = New System.Drawing.Size(80, 20)
        Me.lblIeps.TabIndex = 167
        Me.lblIeps.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblIeps, "Iva")
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.btbaSep1, Me.ConsultarFacturas, Me.ToolBarButton1, Me.ToolBarButton7, Me.Imprimir, Me.ToolBarButton8, Me.Cancelar, Me.ToolBarButton2, Me.Pdf, Me.ToolBarButton3, Me.ImpInfMes, Me.ToolBarButton4, Me.Txt})
        Me.tbaPrincipal.DropDownArrows = True
        Me.tbaPrincipal.ImageList = Me.imlToolBar
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.ShowToolTips = True
        Me.tbaPrincipal.Size = New System.Drawing.Size(752, 28)
        Me.tbaPrincipal.TabIndex = 42
        '
        'btbaSep1
        '
        Me.btbaSep1.Name = "btbaSep1"
        Me.btbaSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ConsultarFacturas
        '
        Me.ConsultarFacturas.ImageIndex = 3
        Me.ConsultarFacturas.Name = "ConsultarFacturas"
        Me.ConsultarFacturas.ToolTipText = "Consultar facturas"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.Name = "ToolBarButton7"
        Me.ToolBarButton7.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Imprimir
        '
        Me.Imprimir.ImageIndex = 0
        Me.Imprimir.Name = "Imprimir"
        Me.Imprimir.ToolTipText = "Imprimir factura"
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.Name = "ToolBarButton8"
        Me.ToolBarButton8.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Cancelar
        '
        Me.Cancelar.ImageIndex = 5
        Me.Cancelar.Name = "Cancelar"
        Me.Cancelar.ToolTipText = "Cancelar operación"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Pdf
        '
        Me.Pdf.ImageIndex = 11
        Me.Pdf.Name = "Pdf"
        Me.Pdf.ToolTipText = "Consultar facturas Pdf"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ImpInfMes
        '
        Me.ImpInfMes.ImageIndex = 12
        Me.ImpInfMes.Name = "ImpInfMes"
        Me.ImpInfMes.ToolTipText = "Imprimir Informe Mensual de Comprobantes Emitidos"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Txt
        '
        Me.Txt.ImageIndex = 13
        Me.Txt.Name = "Txt"
        Me.Txt.ToolTipText = "Exhibir archivo Txt (Informe Mensual)"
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
        Me.imlToolBar.Images.SetKeyName(10, "pdf.gif")
        Me.imlToolBar.Images.SetKeyName(11, "pdf_review.gif")
        Me.imlToolBar.Images.SetKeyName(12, "print.gif")
        Me.imlToolBar.Images.SetKeyName(13, "doc.ico")
        Me.imlToolBar.Images.SetKeyName(14, "Mapif2l.ico")
        Me.imlToolBar.Images.SetKeyName(15, "doc.ico")
        Me.imlToolBar.Images.SetKeyName(16, "AdobeReader.ico")
        '
        'Label10
        '
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Location = New System.Drawing.Point(12, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 16)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Fecha"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Location = New System.Drawing.Point(582, 168)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 16)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Referencia"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmbMes)
        Me.GroupBox2.Controls.Add(Me.lblMes)
        Me.GroupBox2.Controls.Add(Me.lblFecha)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Location = New System.Drawing.Point(582, 103)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(160, 62)
        Me.GroupBox2.TabIndex = 38
        Me.GroupBox2.TabStop = False
        '
        'PicLogo
        '
        Me.PicLogo.Location = New System.Drawing.Point(8, 619)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(96, 32)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicLogo.TabIndex = 43
        Me.PicLogo.TabStop = False
        '
        'PicFacEle
        '
        Me.PicFacEle.Image = CType(resources.GetObject("PicFacEle.Image"), System.Drawing.Image)
        Me.PicFacEle.Location = New System.Drawing.Point(302, 629)
        Me.PicFacEle.Name = "PicFacEle"
        Me.PicFacEle.Size = New System.Drawing.Size(164, 24)
        Me.PicFacEle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicFacEle.TabIndex = 133
        Me.PicFacEle.TabStop = False
        Me.PicFacEle.Visible = False
        '
        'grdInf
        '
        Me.grdInf.DataMember = ""
        Me.grdInf.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdInf.Location = New System.Drawing.Point(526, 629)
        Me.grdInf.Name = "grdInf"
        Me.grdInf.Size = New System.Drawing.Size(14, 20)
        Me.grdInf.TabIndex = 135
        Me.grdInf.Visible = False
        '
        'lblImporteTexto
        '
        Me.lblImporteTexto.Location = New System.Drawing.Point(608, 633)
        Me.lblImporteTexto.Name = "lblImporteTexto"
        Me.lblImporteTexto.Size = New System.Drawing.Size(21, 15)
        Me.lblImporteTexto.TabIndex = 166
        Me.lblImporteTexto.Text = "CIEN PESOS 00/100"
        Me.lblImporteTexto.Visible = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lblIeps)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.lblTotalTit)
        Me.GroupBox5.Controls.Add(Me.LblIvaTit)
        Me.GroupBox5.Controls.Add(Me.SubTotal)
        Me.GroupBox5.Controls.Add(Me.lblTotal)
        Me.GroupBox5.Controls.Add(Me.lblIva)
        Me.GroupBox5.Controls.Add(Me.lblSubtotal)
        Me.GroupBox5.Location = New System.Drawing.Point(407, 582)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(338, 47)
        Me.GroupBox5.TabIndex = 167
        Me.GroupBox5.TabStop = False
        '
        'fraPropFol
        '
        Me.fraPropFol.Controls.Add(Me.Label31)
        Me.fraPropFol.Controls.Add(Me.Label32)
        Me.fraPropFol.Controls.Add(Me.lblPropina)
        Me.fraPropFol.Controls.Add(Me.lblFolio)
        Me.fraPropFol.Location = New System.Drawing.Point(96, 582)
        Me.fraPropFol.Name = "fraPropFol"
        Me.fraPropFol.Size = New System.Drawing.Size(138, 47)
        Me.fraPropFol.TabIndex = 168
        Me.fraPropFol.TabStop = False
        '
        'fraIsrIva
        '
        Me.fraIsrIva.Controls.Add(Me.lblRetIva)
        Me.fraIsrIva.Controls.Add(Me.lblRetIvaTit)
        Me.fraIsrIva.Controls.Add(Me.lblRetIsr)
        Me.fraIsrIva.Controls.Add(Me.lblRetIsrTit)
        Me.fraIsrIva.Location = New System.Drawing.Point(235, 582)
        Me.fraIsrIva.Name = "fraIsrIva"
        Me.fraIsrIva.Size = New System.Drawing.Size(170, 47)
        Me.fraIsrIva.TabIndex = 169
        Me.fraIsrIva.TabStop = False
        '
        'lblMon
        '
        Me.lblMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMon.Location = New System.Drawing.Point(626, 633)
        Me.lblMon.Name = "lblMon"
        Me.lblMon.Size = New System.Drawing.Size(12, 16)
        Me.lblMon.TabIndex = 170
        Me.lblMon.Text = "Pesos"
        Me.lblMon.Visible = False
        '
        'Serie
        '
        Me.Serie.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Serie.Format = ""
        Me.Serie.FormatInfo = Nothing
        Me.Serie.HeaderText = "Serie"
        Me.Serie.MappingName = "aSerFac"
        Me.Serie.NullText = ""
        Me.Serie.ReadOnly = True
        Me.Serie.Width = 75
        '
        'Rfc
        '
        Me.Rfc.Format = ""
        Me.Rfc.FormatInfo = Nothing
        Me.Rfc.HeaderText = "Rfc"
        Me.Rfc.MappingName = "aCliRfc"
        Me.Rfc.NullText = ""
        Me.Rfc.ReadOnly = True
        Me.Rfc.Width = 110
        '
        'Factura
        '
        Me.Factura.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Factura.Format = ""
        Me.Factura.FormatInfo = Nothing
        Me.Factura.HeaderText = "Factura"
        Me.Factura.MappingName = "aFac"
        Me.Factura.NullText = ""
        Me.Factura.ReadOnly = True
        Me.Factura.Width = 80
        '
        'Cliente
        '
        Me.Cliente.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Cliente.Format = ""
        Me.Cliente.FormatInfo = Nothing
        Me.Cliente.HeaderText = "Cliente"
        Me.Cliente.MappingName = "aPagCli"
        Me.Cliente.NullText = ""
        Me.Cliente.ReadOnly = True
        Me.Cliente.Width = 55
        '
        'Total
        '
        Me.Total.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Total.Format = "#,##0.00"
        Me.Total.FormatInfo = Nothing
        Me.Total.HeaderText = "Total ."
        Me.Total.MappingName = "aCdxPag"
        Me.Total.NullText = ""
        Me.Total.ReadOnly = True
        Me.Total.Width = 105
        '
        'UUID
        '
        Me.UUID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.UUID.Format = ""
        Me.UUID.FormatInfo = Nothing
        Me.UUID.HeaderText = "UUID ."
        Me.UUID.MappingName = "aUuidFac"
        Me.UUID.NullText = ""
        Me.UUID.ReadOnly = True
        Me.UUID.Width = 220
        '
        'Unidad
        '
        Me.Unidad.Format = ""
        Me.Unidad.FormatInfo = Nothing
        Me.Unidad.HeaderText = "Unidad"
        Me.Unidad.MappingName = "aUnidad"
        Me.Unidad.NullText = ""
        Me.Unidad.ReadOnly = True
        Me.Unidad.Width = 50
        '
        'Unitario
        '
        Me.Unitario.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Unitario.Format = "#,##0.00"
        Me.Unitario.FormatInfo = Nothing
        Me.Unitario.HeaderText = "Unitario ."
        Me.Unitario.MappingName = "aUnitario"
        Me.Unitario.NullText = ""
        Me.Unitario.ReadOnly = True
        Me.Unitario.Width = 105
        '
        'frmRfc_FacturasReimprimeRep
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(752, 668)
        Me.Controls.Add(Me.dtpFecha)
        Me.Controls.Add(Me.cmbTipRel)
        Me.Controls.Add(Me.cmbUsoCfdi)
        Me.Controls.Add(Me.cmbMetPag)
        Me.Controls.Add(Me.cmbForPag)
        Me.Controls.Add(Me.cmbRegFis)
        Me.Controls.Add(Me.lblMon)
        Me.Controls.Add(Me.fraIsrIva)
        Me.Controls.Add(Me.fraPropFol)
        Me.Controls.Add(Me.lblReferencia)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.lblImporteTexto)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblSum)
        Me.Controls.Add(Me.chkSum)
        Me.Controls.Add(Me.PBar1)
        Me.Controls.Add(Me.grdInf)
        Me.Controls.Add(Me.picPdf)
        Me.Controls.Add(Me.PicFacEle)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_FacturasReimprimeRep"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Reimprimir recibo electronico de pago"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPdf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicFacEle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdInf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.fraPropFol.ResumeLayout(False)
        Me.fraIsrIva.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
