<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_ConsultarSpei
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_ConsultarSpei))
        Me.btnXml = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblTotal = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblNomEmi = New System.Windows.Forms.Label
        Me.lblRfcEmi = New System.Windows.Forms.Label
        Me.lblFecha = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtSpei = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtRfc = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.lblReg = New System.Windows.Forms.Label
        Me.txtNom = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.grdCdx = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Spei = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Fecha = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Hora = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Importe = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.RfcEmi = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.NomEmi = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.BcoEmi = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.CtaEmi = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.RfcRec = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.NomRec = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.BcoRec = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.CtaRec = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.Descrip = New CydaVik.DataGridTextBoxColumnNoActiveCell
        Me.PBar1 = New System.Windows.Forms.ProgressBar
        Me.lblXml = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSpei = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblHora = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblBcoEmi = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblCtaEmi = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblRfcRec = New System.Windows.Forms.Label
        Me.lblNomRec = New System.Windows.Forms.Label
        Me.lblBcoRec = New System.Windows.Forms.Label
        Me.lblCtaRec = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblCon = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.InsertarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.RespaldarToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ValidarSatToolStripButton1 = New System.Windows.Forms.ToolStripButton
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnXml
        '
        Me.btnXml.BackgroundImage = CType(resources.GetObject("btnXml.BackgroundImage"), System.Drawing.Image)
        Me.btnXml.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnXml.Location = New System.Drawing.Point(864, 18)
        Me.btnXml.Name = "btnXml"
        Me.btnXml.Size = New System.Drawing.Size(96, 40)
        Me.btnXml.TabIndex = 59
        Me.btnXml.Text = "Consultar XML"
        Me.ToolTip1.SetToolTip(Me.btnXml, "Consultar comprobantes fiscales  XML")
        Me.btnXml.UseVisualStyleBackColor = True
        Me.ToolTip1.ToolTipTitle = "Consultar comprobantes XML"
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(225, 38)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(89, 20)
        Me.lblTotal.TabIndex = 78
        Me.lblTotal.Text = "99,999,999.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblTotal, "Monto del pago")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(225, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 16)
        Me.Label8.TabIndex = 68
        Me.Label8.Text = "Monto del pago"
        Me.ToolTip1.SetToolTip(Me.Label8, "Monto del pago")
        '
        'lblNomEmi
        '
        Me.lblNomEmi.Location = New System.Drawing.Point(192, 83)
        Me.lblNomEmi.Name = "lblNomEmi"
        Me.lblNomEmi.Size = New System.Drawing.Size(395, 20)
        Me.lblNomEmi.TabIndex = 76
        Me.lblNomEmi.Text = "EMPRESA EJEMPLO SA DE CV "
        Me.lblNomEmi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblNomEmi, "Nombre del emisor")
        '
        'lblRfcEmi
        '
        Me.lblRfcEmi.Location = New System.Drawing.Point(96, 83)
        Me.lblRfcEmi.Name = "lblRfcEmi"
        Me.lblRfcEmi.Size = New System.Drawing.Size(96, 20)
        Me.lblRfcEmi.TabIndex = 75
        Me.lblRfcEmi.Text = "AAA010101AAA"
        Me.lblRfcEmi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblRfcEmi, "Rfc emisor")
        '
        'lblFecha
        '
        Me.lblFecha.Location = New System.Drawing.Point(96, 38)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(75, 20)
        Me.lblFecha.TabIndex = 74
        Me.lblFecha.Text = "28/03/2014"
        Me.lblFecha.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblFecha, "Fecha de operación")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(96, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 16)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "Fecha "
        Me.ToolTip1.SetToolTip(Me.Label3, "Fecha de operación")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(5, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 20)
        Me.Label9.TabIndex = 186
        Me.Label9.Text = "Spei"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label9, "Folio")
        '
        'txtSpei
        '
        Me.txtSpei.Location = New System.Drawing.Point(39, 9)
        Me.txtSpei.MaxLength = 10
        Me.txtSpei.Name = "txtSpei"
        Me.txtSpei.Size = New System.Drawing.Size(53, 20)
        Me.txtSpei.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtSpei, "Clave Spei")
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(92, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 20)
        Me.Label12.TabIndex = 190
        Me.Label12.Text = "Rfc"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label12, "Rfc")
        '
        'txtRfc
        '
        Me.txtRfc.Location = New System.Drawing.Point(119, 9)
        Me.txtRfc.MaxLength = 13
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Size = New System.Drawing.Size(87, 20)
        Me.txtRfc.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtRfc, "Rfc emisor")
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(81, 331)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(21, 16)
        Me.Button1.TabIndex = 192
        Me.Button1.Text = "Buscar"
        Me.ToolTip1.SetToolTip(Me.Button1, "Consultar comprobantes fiscale  XML")
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblReg.Location = New System.Drawing.Point(11, 332)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(43, 16)
        Me.lblReg.TabIndex = 97
        Me.lblReg.Text = "99999"
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Total documentos")
        '
        'txtNom
        '
        Me.txtNom.Location = New System.Drawing.Point(260, 9)
        Me.txtNom.MaxLength = 80
        Me.txtNom.Name = "txtNom"
        Me.txtNom.Size = New System.Drawing.Size(246, 20)
        Me.txtNom.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtNom, "Nombre del emisor")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(206, 9)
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
        Me.grdCdx.CaptionText = "SPEI"
        Me.grdCdx.CaptionVisible = False
        Me.grdCdx.DataMember = ""
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(6, 11)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.ReadOnly = True
        Me.grdCdx.Size = New System.Drawing.Size(954, 309)
        Me.grdCdx.TabIndex = 96
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.ToolTip1.SetToolTip(Me.grdCdx, "Clic para exhibir documento")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Spei, Me.Fecha, Me.Hora, Me.Importe, Me.RfcEmi, Me.NomEmi, Me.BcoEmi, Me.CtaEmi, Me.RfcRec, Me.NomRec, Me.BcoRec, Me.CtaRec, Me.Descrip})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabcdx"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Spei
        '
        Me.Spei.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Spei.Format = ""
        Me.Spei.FormatInfo = Nothing
        Me.Spei.HeaderText = "Clave Spei"
        Me.Spei.MappingName = "aSpei"
        Me.Spei.NullText = ""
        Me.Spei.ReadOnly = True
        Me.Spei.Width = 75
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
        'Hora
        '
        Me.Hora.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Hora.Format = ""
        Me.Hora.FormatInfo = Nothing
        Me.Hora.HeaderText = "Hora"
        Me.Hora.MappingName = "aHor"
        Me.Hora.NullText = ""
        Me.Hora.ReadOnly = True
        Me.Hora.Width = 50
        '
        'Importe
        '
        Me.Importe.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Importe.Format = ""
        Me.Importe.FormatInfo = Nothing
        Me.Importe.HeaderText = "MontoPago  ."
        Me.Importe.MappingName = "aImp"
        Me.Importe.NullText = ""
        Me.Importe.ReadOnly = True
        Me.Importe.Width = 85
        '
        'RfcEmi
        '
        Me.RfcEmi.Format = ""
        Me.RfcEmi.FormatInfo = Nothing
        Me.RfcEmi.HeaderText = "RfcEmi"
        Me.RfcEmi.MappingName = "aRfcEmi"
        Me.RfcEmi.NullText = ""
        Me.RfcEmi.ReadOnly = True
        Me.RfcEmi.Width = 95
        '
        'NomEmi
        '
        Me.NomEmi.Format = ""
        Me.NomEmi.FormatInfo = Nothing
        Me.NomEmi.HeaderText = "Nombre emisor"
        Me.NomEmi.MappingName = "aNomEmi"
        Me.NomEmi.NullText = ""
        Me.NomEmi.ReadOnly = True
        Me.NomEmi.Width = 300
        '
        'BcoEmi
        '
        Me.BcoEmi.Format = ""
        Me.BcoEmi.FormatInfo = Nothing
        Me.BcoEmi.HeaderText = "Banco emisor"
        Me.BcoEmi.MappingName = "aBcoEmi"
        Me.BcoEmi.NullText = ""
        Me.BcoEmi.ReadOnly = True
        Me.BcoEmi.Width = 130
        '
        'CtaEmi
        '
        Me.CtaEmi.Format = ""
        Me.CtaEmi.FormatInfo = Nothing
        Me.CtaEmi.HeaderText = "Cuenta emisor"
        Me.CtaEmi.MappingName = "aCtaEmi"
        Me.CtaEmi.NullText = ""
        Me.CtaEmi.ReadOnly = True
        Me.CtaEmi.Width = 120
        '
        'RfcRec
        '
        Me.RfcRec.Format = ""
        Me.RfcRec.FormatInfo = Nothing
        Me.RfcRec.HeaderText = "RfcRec"
        Me.RfcRec.MappingName = "aRfcRec"
        Me.RfcRec.NullText = ""
        Me.RfcRec.ReadOnly = True
        Me.RfcRec.Width = 95
        '
        'NomRec
        '
        Me.NomRec.Format = ""
        Me.NomRec.FormatInfo = Nothing
        Me.NomRec.HeaderText = "Nombre receptor"
        Me.NomRec.MappingName = "aNomRec"
        Me.NomRec.NullText = ""
        Me.NomRec.ReadOnly = True
        Me.NomRec.Width = 300
        '
        'BcoRec
        '
        Me.BcoRec.Format = ""
        Me.BcoRec.FormatInfo = Nothing
        Me.BcoRec.HeaderText = "Banco receptor"
        Me.BcoRec.MappingName = "aBcoRec"
        Me.BcoRec.NullText = ""
        Me.BcoRec.ReadOnly = True
        Me.BcoRec.Width = 130
        '
        'CtaRec
        '
        Me.CtaRec.Format = ""
        Me.CtaRec.FormatInfo = Nothing
        Me.CtaRec.HeaderText = "Cuenta receptor"
        Me.CtaRec.MappingName = "aCtaRec"
        Me.CtaRec.NullText = ""
        Me.CtaRec.ReadOnly = True
        Me.CtaRec.Width = 120
        '
        'Descrip
        '
        Me.Descrip.Format = ""
        Me.Descrip.FormatInfo = Nothing
        Me.Descrip.HeaderText = "Concepto SPEI"
        Me.Descrip.MappingName = "aCon"
        Me.Descrip.NullText = ""
        Me.Descrip.ReadOnly = True
        Me.Descrip.Width = 200
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 651)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(990, 16)
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.TabIndex = 96
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'lblXml
        '
        Me.lblXml.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXml.Location = New System.Drawing.Point(96, 152)
        Me.lblXml.Name = "lblXml"
        Me.lblXml.Size = New System.Drawing.Size(864, 20)
        Me.lblXml.TabIndex = 81
        Me.lblXml.Text = "BBB010101BBB_FACT_12345_AAA010101AAA"
        Me.lblXml.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblXml, "Archivo XML")
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(7, 152)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(89, 20)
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
        Me.GroupBox3.Controls.Add(Me.txtSpei)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Location = New System.Drawing.Point(448, 325)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(512, 32)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox3, "Filtros")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 16)
        Me.Label1.TabIndex = 82
        Me.Label1.Text = "Clave SPEI"
        Me.ToolTip1.SetToolTip(Me.Label1, "Clave SPEI")
        '
        'lblSpei
        '
        Me.lblSpei.Location = New System.Drawing.Point(9, 38)
        Me.lblSpei.Name = "lblSpei"
        Me.lblSpei.Size = New System.Drawing.Size(87, 20)
        Me.lblSpei.TabIndex = 83
        Me.lblSpei.Text = "40002"
        Me.lblSpei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblSpei, "Clave SPEI")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(171, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 16)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "Hora"
        Me.ToolTip1.SetToolTip(Me.Label2, "Hora")
        '
        'lblHora
        '
        Me.lblHora.Location = New System.Drawing.Point(171, 38)
        Me.lblHora.Name = "lblHora"
        Me.lblHora.Size = New System.Drawing.Size(54, 20)
        Me.lblHora.TabIndex = 85
        Me.lblHora.Text = "13:03:05"
        Me.lblHora.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblHora, "Hora")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(96, 67)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 16)
        Me.Label6.TabIndex = 86
        Me.Label6.Text = "Rfc emisor"
        Me.ToolTip1.SetToolTip(Me.Label6, "Rfc emisor")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(192, 67)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(395, 16)
        Me.Label7.TabIndex = 87
        Me.Label7.Text = "Nombre del emisor"
        Me.ToolTip1.SetToolTip(Me.Label7, "Nombre del emisor")
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(587, 67)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(219, 16)
        Me.Label10.TabIndex = 88
        Me.Label10.Text = "Banco emisor"
        Me.ToolTip1.SetToolTip(Me.Label10, "Banco emisor")
        '
        'lblBcoEmi
        '
        Me.lblBcoEmi.Location = New System.Drawing.Point(587, 83)
        Me.lblBcoEmi.Name = "lblBcoEmi"
        Me.lblBcoEmi.Size = New System.Drawing.Size(219, 20)
        Me.lblBcoEmi.TabIndex = 89
        Me.lblBcoEmi.Text = "BBVA BANCOMER"
        Me.lblBcoEmi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblBcoEmi, "Banco emisor")
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(806, 67)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(154, 16)
        Me.Label14.TabIndex = 90
        Me.Label14.Text = "Cuenta emisor"
        Me.ToolTip1.SetToolTip(Me.Label14, "Cuenta emisor")
        '
        'lblCtaEmi
        '
        Me.lblCtaEmi.Location = New System.Drawing.Point(806, 83)
        Me.lblCtaEmi.Name = "lblCtaEmi"
        Me.lblCtaEmi.Size = New System.Drawing.Size(154, 20)
        Me.lblCtaEmi.TabIndex = 91
        Me.lblCtaEmi.Text = "12345678901"
        Me.lblCtaEmi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCtaEmi, "Cuenta emisor")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(806, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(154, 16)
        Me.Label4.TabIndex = 95
        Me.Label4.Text = "Cuenta receptor"
        Me.ToolTip1.SetToolTip(Me.Label4, "Cuenta receptor")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(587, 107)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(219, 16)
        Me.Label5.TabIndex = 94
        Me.Label5.Text = "Banco receptor"
        Me.ToolTip1.SetToolTip(Me.Label5, "Banco receptor")
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(192, 107)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(395, 16)
        Me.Label11.TabIndex = 93
        Me.Label11.Text = "Nombre del receptor"
        Me.ToolTip1.SetToolTip(Me.Label11, "Nombre del receptor")
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(96, 107)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(96, 16)
        Me.Label16.TabIndex = 92
        Me.Label16.Text = "Rfc receptor"
        Me.ToolTip1.SetToolTip(Me.Label16, "Rfc receptor")
        '
        'lblRfcRec
        '
        Me.lblRfcRec.Location = New System.Drawing.Point(96, 123)
        Me.lblRfcRec.Name = "lblRfcRec"
        Me.lblRfcRec.Size = New System.Drawing.Size(96, 20)
        Me.lblRfcRec.TabIndex = 96
        Me.lblRfcRec.Text = "AAA010101AAA"
        Me.lblRfcRec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblRfcRec, "Rfc receptor")
        '
        'lblNomRec
        '
        Me.lblNomRec.Location = New System.Drawing.Point(192, 123)
        Me.lblNomRec.Name = "lblNomRec"
        Me.lblNomRec.Size = New System.Drawing.Size(395, 20)
        Me.lblNomRec.TabIndex = 97
        Me.lblNomRec.Text = "EMPRESA EJEMPLO SA DE CV "
        Me.lblNomRec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblNomRec, "Nombre del receptor")
        '
        'lblBcoRec
        '
        Me.lblBcoRec.Location = New System.Drawing.Point(587, 123)
        Me.lblBcoRec.Name = "lblBcoRec"
        Me.lblBcoRec.Size = New System.Drawing.Size(219, 20)
        Me.lblBcoRec.TabIndex = 98
        Me.lblBcoRec.Text = "BANAMEX"
        Me.lblBcoRec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblBcoRec, "Banco receptor")
        '
        'lblCtaRec
        '
        Me.lblCtaRec.Location = New System.Drawing.Point(806, 123)
        Me.lblCtaRec.Name = "lblCtaRec"
        Me.lblCtaRec.Size = New System.Drawing.Size(154, 20)
        Me.lblCtaRec.TabIndex = 99
        Me.lblCtaRec.Text = "000012345"
        Me.lblCtaRec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCtaRec, "Cuenta receptor")
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(314, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(513, 16)
        Me.Label17.TabIndex = 100
        Me.Label17.Text = "Concepto del SPEI"
        Me.ToolTip1.SetToolTip(Me.Label17, "Concepto del Spei")
        '
        'lblCon
        '
        Me.lblCon.Location = New System.Drawing.Point(314, 38)
        Me.lblCon.Name = "lblCon"
        Me.lblCon.Size = New System.Drawing.Size(513, 20)
        Me.lblCon.TabIndex = 101
        Me.lblCon.Text = "PAGO DE FACTURA 29260"
        Me.lblCon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCon, "Concepto del Spei")
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(57, 331)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(18, 17)
        Me.ListBox1.TabIndex = 61
        Me.ListBox1.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblCon)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.btnXml)
        Me.GroupBox1.Controls.Add(Me.lblCtaRec)
        Me.GroupBox1.Controls.Add(Me.lblBcoRec)
        Me.GroupBox1.Controls.Add(Me.lblNomRec)
        Me.GroupBox1.Controls.Add(Me.lblRfcRec)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.lblCtaEmi)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.lblBcoEmi)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lblHora)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblTotal)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.lblSpei)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblXml)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.lblNomEmi)
        Me.GroupBox1.Controls.Add(Me.lblRfcEmi)
        Me.GroupBox1.Controls.Add(Me.lblFecha)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(966, 182)
        Me.GroupBox1.TabIndex = 62
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Información del documento XML"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.lblReg)
        Me.GroupBox4.Controls.Add(Me.grdCdx)
        Me.GroupBox4.Controls.Add(Me.ListBox1)
        Me.GroupBox4.Controls.Add(Me.GroupBox3)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 254)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(966, 365)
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
        '
        'GroupBox6
        '
        Me.GroupBox6.Location = New System.Drawing.Point(12, 222)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(966, 10)
        Me.GroupBox6.TabIndex = 98
        Me.GroupBox6.TabStop = False
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(22, 623)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 230
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.NuevoToolStripButton, Me.InsertarToolStripButton, Me.ToolStripSeparator4, Me.RespaldarToolStripButton1, Me.ValidarSatToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(990, 44)
        Me.ToolStrip1.TabIndex = 231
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
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 44)
        '
        'RespaldarToolStripButton1
        '
        Me.RespaldarToolStripButton1.Image = CType(resources.GetObject("RespaldarToolStripButton1.Image"), System.Drawing.Image)
        Me.RespaldarToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RespaldarToolStripButton1.Name = "RespaldarToolStripButton1"
        Me.RespaldarToolStripButton1.Size = New System.Drawing.Size(62, 41)
        Me.RespaldarToolStripButton1.Text = "&Respaldar"
        Me.RespaldarToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RespaldarToolStripButton1.ToolTipText = "Respaldar XML ya asignados"
        Me.RespaldarToolStripButton1.Visible = False
        '
        'ValidarSatToolStripButton1
        '
        Me.ValidarSatToolStripButton1.Image = CType(resources.GetObject("ValidarSatToolStripButton1.Image"), System.Drawing.Image)
        Me.ValidarSatToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ValidarSatToolStripButton1.Name = "ValidarSatToolStripButton1"
        Me.ValidarSatToolStripButton1.Size = New System.Drawing.Size(46, 41)
        Me.ValidarSatToolStripButton1.Text = "&Validar"
        Me.ValidarSatToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ValidarSatToolStripButton1.ToolTipText = "Validar XML en el SAT"
        Me.ValidarSatToolStripButton1.Visible = False
        '
        'frmRfc_ConsultarSpei
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(990, 667)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.PBar1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_ConsultarSpei"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación   -  Consultar  documentos SPEI"
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnXml As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblNomEmi As System.Windows.Forms.Label
    Friend WithEvents lblRfcEmi As System.Windows.Forms.Label
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRfc As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtSpei As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Limpiar As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Spei As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Hora As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Fecha As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents BcoEmi As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents RfcEmi As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomEmi As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Importe As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents CtaEmi As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents RfcRec As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents txtNom As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblXml As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSpei As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblHora As System.Windows.Forms.Label
    Friend WithEvents lblCtaEmi As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblBcoEmi As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblBcoRec As System.Windows.Forms.Label
    Friend WithEvents lblNomRec As System.Windows.Forms.Label
    Friend WithEvents lblRfcRec As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblCtaRec As System.Windows.Forms.Label
    Friend WithEvents NomRec As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents BcoRec As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents CtaRec As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblCon As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Descrip As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents InsertarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RespaldarToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ValidarSatToolStripButton1 As System.Windows.Forms.ToolStripButton
End Class
