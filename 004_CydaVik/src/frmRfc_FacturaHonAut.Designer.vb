Partial Public Class frmRfc_FacturaHonAut
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCiudad As System.Windows.Forms.Label
    Friend WithEvents lblColonia As System.Windows.Forms.Label
    Friend WithEvents lblDireccion As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtClaveRfc As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents cmnuRfc As System.Windows.Forms.ContextMenu
    Friend WithEvents mcConsultaClientes As System.Windows.Forms.MenuItem
    Friend WithEvents mcAltaClientes As System.Windows.Forms.MenuItem
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmnConcepto As System.Windows.Forms.ContextMenu
    Friend WithEvents mcConsultaConcepto As System.Windows.Forms.MenuItem
    Friend WithEvents mcAltaConcepto As System.Windows.Forms.MenuItem
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents btbaSep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents lblExtension As System.Windows.Forms.Label
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents lblDescripcionConcepto As System.Windows.Forms.Label
    Friend WithEvents txtUnitario As System.Windows.Forms.TextBox
    Friend WithEvents txtCantidad As System.Windows.Forms.TextBox
    Friend WithEvents ConsultarConceptos As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents btbaSep4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ConsultarClientes As System.Windows.Forms.ToolBarButton
    Friend WithEvents AltaClientes As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbFecha As System.Windows.Forms.GroupBox
    Friend WithEvents dtpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblImpFactura As System.Windows.Forms.Label
    Friend WithEvents lblConsumoAnual As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblReferencia As System.Windows.Forms.Label
    Friend WithEvents lblFactura As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkFacturas As System.Windows.Forms.CheckBox
    Friend WithEvents chkIva As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPorcIvaret As System.Windows.Forms.Label
    Friend WithEvents lblPorcIsrRet As System.Windows.Forms.Label
    Friend WithEvents lblIvaRet As System.Windows.Forms.Label
    Friend WithEvents lblIsrRet As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblPorcIva As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents lblSubtotal As System.Windows.Forms.Label
    Friend WithEvents lblTotales As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolBarButton
    Friend WithEvents Imprimir As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents btbaSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents AltaConceptos As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents txtClaveConcepto As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRfc_FacturaHonAut))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblCiudad = New System.Windows.Forms.Label()
        Me.lblColonia = New System.Windows.Forms.Label()
        Me.lblDireccion = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtClaveRfc = New System.Windows.Forms.TextBox()
        Me.cmnuRfc = New System.Windows.Forms.ContextMenu()
        Me.mcConsultaClientes = New System.Windows.Forms.MenuItem()
        Me.mcAltaClientes = New System.Windows.Forms.MenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbSistema = New System.Windows.Forms.ComboBox()
        Me.cmbTipo = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.btnBorrar = New System.Windows.Forms.Button()
        Me.lblDescripcionConcepto = New System.Windows.Forms.Label()
        Me.txtUnitario = New System.Windows.Forms.TextBox()
        Me.txtCantidad = New System.Windows.Forms.TextBox()
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.lblConsumoAnual = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.lblFactura = New System.Windows.Forms.Label()
        Me.chkFacturas = New System.Windows.Forms.CheckBox()
        Me.chkIva = New System.Windows.Forms.CheckBox()
        Me.lblIvaRet = New System.Windows.Forms.Label()
        Me.lblIsrRet = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblIva = New System.Windows.Forms.Label()
        Me.lblSubtotal = New System.Windows.Forms.Label()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.txtClaveConcepto = New System.Windows.Forms.TextBox()
        Me.cmnConcepto = New System.Windows.Forms.ContextMenu()
        Me.mcConsultaConcepto = New System.Windows.Forms.MenuItem()
        Me.mcAltaConcepto = New System.Windows.Forms.MenuItem()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.btbaSep3 = New System.Windows.Forms.ToolBarButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblExtension = New System.Windows.Forms.Label()
        Me.ConsultarConceptos = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider()
        Me.btbaSep4 = New System.Windows.Forms.ToolBarButton()
        Me.ConsultarClientes = New System.Windows.Forms.ToolBarButton()
        Me.AltaClientes = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.btbaSep2 = New System.Windows.Forms.ToolBarButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmbFecha = New System.Windows.Forms.GroupBox()
        Me.lblImpFactura = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lblPorcIvaret = New System.Windows.Forms.Label()
        Me.lblPorcIsrRet = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblPorcIva = New System.Windows.Forms.Label()
        Me.lblTotales = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton()
        Me.Cancelar = New System.Windows.Forms.ToolBarButton()
        Me.Imprimir = New System.Windows.Forms.ToolBarButton()
        Me.tbaPrincipal = New System.Windows.Forms.ToolBar()
        Me.btbaSep1 = New System.Windows.Forms.ToolBarButton()
        Me.AltaConceptos = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.cmbFecha.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblCiudad)
        Me.GroupBox1.Controls.Add(Me.lblColonia)
        Me.GroupBox1.Controls.Add(Me.lblDireccion)
        Me.GroupBox1.Controls.Add(Me.lblNombre)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtClaveRfc)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cmbSistema)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 35)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(424, 144)
        Me.GroupBox1.TabIndex = 48
        Me.GroupBox1.TabStop = False
        '
        'lblCiudad
        '
        Me.lblCiudad.Location = New System.Drawing.Point(80, 104)
        Me.lblCiudad.Name = "lblCiudad"
        Me.lblCiudad.Size = New System.Drawing.Size(320, 16)
        Me.lblCiudad.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.lblCiudad, "Ciudad")
        '
        'lblColonia
        '
        Me.lblColonia.Location = New System.Drawing.Point(80, 88)
        Me.lblColonia.Name = "lblColonia"
        Me.lblColonia.Size = New System.Drawing.Size(320, 16)
        Me.lblColonia.TabIndex = 40
        Me.ToolTip1.SetToolTip(Me.lblColonia, "Colonia o fraccionamiento")
        '
        'lblDireccion
        '
        Me.lblDireccion.Location = New System.Drawing.Point(80, 72)
        Me.lblDireccion.Name = "lblDireccion"
        Me.lblDireccion.Size = New System.Drawing.Size(320, 16)
        Me.lblDireccion.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.lblDireccion, "Domicilio del cliente")
        '
        'lblNombre
        '
        Me.lblNombre.Location = New System.Drawing.Point(80, 56)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(320, 16)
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
        Me.Label2.Size = New System.Drawing.Size(344, 80)
        Me.Label2.TabIndex = 32
        '
        'txtClaveRfc
        '
        Me.txtClaveRfc.ContextMenu = Me.cmnuRfc
        Me.txtClaveRfc.Location = New System.Drawing.Point(80, 16)
        Me.txtClaveRfc.MaxLength = 20
        Me.txtClaveRfc.Name = "txtClaveRfc"
        Me.txtClaveRfc.Size = New System.Drawing.Size(128, 20)
        Me.txtClaveRfc.TabIndex = 29
        Me.txtClaveRfc.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtClaveRfc, "Registro federal de causantes")
        '
        'cmnuRfc
        '
        Me.cmnuRfc.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mcConsultaClientes, Me.mcAltaClientes})
        '
        'mcConsultaClientes
        '
        Me.mcConsultaClientes.Index = 0
        Me.mcConsultaClientes.Text = "Consultar clientes"
        '
        'mcAltaClientes
        '
        Me.mcAltaClientes.Index = 1
        Me.mcAltaClientes.Text = "Alta de clientes"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Rfc"
        '
        'cmbSistema
        '
        Me.cmbSistema.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbSistema.Items.AddRange(New Object() {"Standard", "Honorarios"})
        Me.cmbSistema.Location = New System.Drawing.Point(336, 16)
        Me.cmbSistema.Name = "cmbSistema"
        Me.cmbSistema.Size = New System.Drawing.Size(80, 21)
        Me.cmbSistema.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.cmbSistema, "Tipo de sistema de facturación")
        '
        'cmbTipo
        '
        Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.Items.AddRange(New Object() {"Persona moral", "Persona física"})
        Me.cmbTipo.Location = New System.Drawing.Point(232, 384)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(104, 21)
        Me.cmbTipo.TabIndex = 52
        Me.ToolTip1.SetToolTip(Me.cmbTipo, "Tipo de cliente")
        '
        'btnModificar
        '
        Me.btnModificar.Image = CType(resources.GetObject("btnModificar.Image"), System.Drawing.Image)
        Me.btnModificar.Location = New System.Drawing.Point(512, 10)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(24, 24)
        Me.btnModificar.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.btnModificar, "Modificar el registro")
        '
        'btnBorrar
        '
        Me.btnBorrar.Image = CType(resources.GetObject("btnBorrar.Image"), System.Drawing.Image)
        Me.btnBorrar.Location = New System.Drawing.Point(16, 10)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(24, 24)
        Me.btnBorrar.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.btnBorrar, "Borrar el registro")
        '
        'lblDescripcionConcepto
        '
        Me.lblDescripcionConcepto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescripcionConcepto.Location = New System.Drawing.Point(80, 13)
        Me.lblDescripcionConcepto.Name = "lblDescripcionConcepto"
        Me.lblDescripcionConcepto.Size = New System.Drawing.Size(248, 20)
        Me.lblDescripcionConcepto.TabIndex = 35
        Me.lblDescripcionConcepto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDescripcionConcepto, "Descripción de conceptos")
        '
        'txtUnitario
        '
        Me.txtUnitario.Location = New System.Drawing.Point(416, 13)
        Me.txtUnitario.MaxLength = 10
        Me.txtUnitario.Name = "txtUnitario"
        Me.txtUnitario.Size = New System.Drawing.Size(88, 20)
        Me.txtUnitario.TabIndex = 34
        Me.txtUnitario.Text = ""
        Me.txtUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtUnitario, "Importe unitario de los honorarios - Enter para registrar")
        '
        'txtCantidad
        '
        Me.txtCantidad.Location = New System.Drawing.Point(328, 13)
        Me.txtCantidad.MaxLength = 10
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(88, 20)
        Me.txtCantidad.TabIndex = 33
        Me.txtCantidad.Text = ""
        Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtCantidad, "Cantidad a facturar - Enter para registrar")
        '
        'dtpFecha
        '
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha.Location = New System.Drawing.Point(80, 16)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecha.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.dtpFecha, "Fecha de facturación")
        '
        'lblConsumoAnual
        '
        Me.lblConsumoAnual.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblConsumoAnual.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblConsumoAnual.Location = New System.Drawing.Point(80, 120)
        Me.lblConsumoAnual.Name = "lblConsumoAnual"
        Me.lblConsumoAnual.Size = New System.Drawing.Size(88, 16)
        Me.lblConsumoAnual.TabIndex = 9
        Me.lblConsumoAnual.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblConsumoAnual, "Importe anual facturado")
        '
        'lblVersion
        '
        Me.lblVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVersion.Location = New System.Drawing.Point(80, 104)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(32, 16)
        Me.lblVersion.TabIndex = 8
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblVersion, "Versión del formato de factura")
        '
        'lblReferencia
        '
        Me.lblReferencia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReferencia.Location = New System.Drawing.Point(80, 88)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(64, 16)
        Me.lblReferencia.TabIndex = 6
        Me.lblReferencia.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblReferencia, "Número de folio alterno. Se asigna al momento de imprimir.")
        '
        'lblFactura
        '
        Me.lblFactura.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFactura.Location = New System.Drawing.Point(80, 72)
        Me.lblFactura.Name = "lblFactura"
        Me.lblFactura.Size = New System.Drawing.Size(64, 16)
        Me.lblFactura.TabIndex = 5
        Me.lblFactura.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblFactura, "Número de factura. Se asigna al momento de imprimir.")
        '
        'chkFacturas
        '
        Me.chkFacturas.Location = New System.Drawing.Point(80, 40)
        Me.chkFacturas.Name = "chkFacturas"
        Me.chkFacturas.Size = New System.Drawing.Size(96, 16)
        Me.chkFacturas.TabIndex = 22
        Me.chkFacturas.Text = "Exhibe factura"
        Me.ToolTip1.SetToolTip(Me.chkFacturas, "Exhibe la factura en pantalla, antes de imprimir")
        '
        'chkIva
        '
        Me.chkIva.Location = New System.Drawing.Point(80, 56)
        Me.chkIva.Name = "chkIva"
        Me.chkIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIva.Size = New System.Drawing.Size(88, 16)
        Me.chkIva.TabIndex = 23
        Me.chkIva.Text = "Iva incluido"
        Me.chkIva.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkIva, "Iva incluido")
        '
        'lblIvaRet
        '
        Me.lblIvaRet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIvaRet.ForeColor = System.Drawing.Color.Red
        Me.lblIvaRet.Location = New System.Drawing.Point(112, 64)
        Me.lblIvaRet.Name = "lblIvaRet"
        Me.lblIvaRet.Size = New System.Drawing.Size(92, 16)
        Me.lblIvaRet.TabIndex = 46
        Me.lblIvaRet.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblIvaRet, "Total")
        '
        'lblIsrRet
        '
        Me.lblIsrRet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIsrRet.ForeColor = System.Drawing.Color.Red
        Me.lblIsrRet.Location = New System.Drawing.Point(112, 48)
        Me.lblIsrRet.Name = "lblIsrRet"
        Me.lblIsrRet.Size = New System.Drawing.Size(92, 16)
        Me.lblIsrRet.TabIndex = 45
        Me.lblIsrRet.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblIsrRet, "Total")
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(112, 80)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(92, 16)
        Me.lblTotal.TabIndex = 41
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblTotal, "Total")
        '
        'lblIva
        '
        Me.lblIva.Location = New System.Drawing.Point(112, 32)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(92, 16)
        Me.lblIva.TabIndex = 40
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Iva")
        '
        'lblSubtotal
        '
        Me.lblSubtotal.Location = New System.Drawing.Point(112, 16)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(92, 16)
        Me.lblSubtotal.TabIndex = 39
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblSubtotal, "Subtotal")
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(16, 16)
        Me.txtDescripcion.MaxLength = 180
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(584, 48)
        Me.txtDescripcion.TabIndex = 0
        Me.txtDescripcion.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtDescripcion, "Descripción del concepto de honorarios.  Máximo 180 caracteres.")
        '
        'txtClaveConcepto
        '
        Me.txtClaveConcepto.ContextMenu = Me.cmnConcepto
        Me.txtClaveConcepto.Location = New System.Drawing.Point(48, 13)
        Me.txtClaveConcepto.MaxLength = 4
        Me.txtClaveConcepto.Name = "txtClaveConcepto"
        Me.txtClaveConcepto.Size = New System.Drawing.Size(32, 20)
        Me.txtClaveConcepto.TabIndex = 0
        Me.txtClaveConcepto.Text = ""
        Me.txtClaveConcepto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtClaveConcepto, "Clave de concepto")
        '
        'cmnConcepto
        '
        Me.cmnConcepto.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mcConsultaConcepto, Me.mcAltaConcepto})
        '
        'mcConsultaConcepto
        '
        Me.mcConsultaConcepto.Index = 0
        Me.mcConsultaConcepto.Text = "Consultar concepto"
        '
        'mcAltaConcepto
        '
        Me.mcAltaConcepto.Index = 1
        Me.mcAltaConcepto.Text = "Alta de concepto"
        '
        'PicLogo
        '
        Me.PicLogo.Location = New System.Drawing.Point(8, 392)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(96, 32)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicLogo.TabIndex = 54
        Me.PicLogo.TabStop = False
        '
        'btbaSep3
        '
        Me.btbaSep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnModificar)
        Me.GroupBox3.Controls.Add(Me.lblExtension)
        Me.GroupBox3.Controls.Add(Me.btnBorrar)
        Me.GroupBox3.Controls.Add(Me.lblDescripcionConcepto)
        Me.GroupBox3.Controls.Add(Me.txtUnitario)
        Me.GroupBox3.Controls.Add(Me.txtCantidad)
        Me.GroupBox3.Controls.Add(Me.txtClaveConcepto)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 179)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(616, 40)
        Me.GroupBox3.TabIndex = 50
        Me.GroupBox3.TabStop = False
        '
        'lblExtension
        '
        Me.lblExtension.Location = New System.Drawing.Point(552, 13)
        Me.lblExtension.Name = "lblExtension"
        Me.lblExtension.Size = New System.Drawing.Size(40, 20)
        Me.lblExtension.TabIndex = 38
        Me.lblExtension.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ConsultarConceptos
        '
        Me.ConsultarConceptos.ImageIndex = 7
        Me.ConsultarConceptos.ToolTipText = "Consultar conceptos"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'btbaSep4
        '
        Me.btbaSep4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ConsultarClientes
        '
        Me.ConsultarClientes.ImageIndex = 3
        Me.ConsultarClientes.ToolTipText = "Consultar clientes"
        '
        'AltaClientes
        '
        Me.AltaClientes.ImageIndex = 2
        Me.AltaClientes.ToolTipText = "Alta de clientes"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btbaSep2
        '
        Me.btbaSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtDescripcion)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 219)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(616, 77)
        Me.GroupBox4.TabIndex = 51
        Me.GroupBox4.TabStop = False
        '
        'cmbFecha
        '
        Me.cmbFecha.Controls.Add(Me.dtpFecha)
        Me.cmbFecha.Controls.Add(Me.lblImpFactura)
        Me.cmbFecha.Controls.Add(Me.lblConsumoAnual)
        Me.cmbFecha.Controls.Add(Me.lblVersion)
        Me.cmbFecha.Controls.Add(Me.lblReferencia)
        Me.cmbFecha.Controls.Add(Me.lblFactura)
        Me.cmbFecha.Controls.Add(Me.Label12)
        Me.cmbFecha.Controls.Add(Me.Label11)
        Me.cmbFecha.Controls.Add(Me.Label10)
        Me.cmbFecha.Controls.Add(Me.Label9)
        Me.cmbFecha.Controls.Add(Me.Label8)
        Me.cmbFecha.Controls.Add(Me.chkFacturas)
        Me.cmbFecha.Controls.Add(Me.chkIva)
        Me.cmbFecha.Location = New System.Drawing.Point(440, 35)
        Me.cmbFecha.Name = "cmbFecha"
        Me.cmbFecha.Size = New System.Drawing.Size(184, 144)
        Me.cmbFecha.TabIndex = 49
        Me.cmbFecha.TabStop = False
        '
        'lblImpFactura
        '
        Me.lblImpFactura.Location = New System.Drawing.Point(144, 16)
        Me.lblImpFactura.Name = "lblImpFactura"
        Me.lblImpFactura.Size = New System.Drawing.Size(8, 16)
        Me.lblImpFactura.TabIndex = 16
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 120)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 16)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Facturado"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 104)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 16)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Versión"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Fecha"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 88)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 16)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Referencia"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Factura"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lblPorcIvaret)
        Me.GroupBox5.Controls.Add(Me.lblPorcIsrRet)
        Me.GroupBox5.Controls.Add(Me.lblIvaRet)
        Me.GroupBox5.Controls.Add(Me.lblIsrRet)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.lblPorcIva)
        Me.GroupBox5.Controls.Add(Me.lblTotal)
        Me.GroupBox5.Controls.Add(Me.lblIva)
        Me.GroupBox5.Controls.Add(Me.lblSubtotal)
        Me.GroupBox5.Controls.Add(Me.lblTotales)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Location = New System.Drawing.Point(392, 304)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(232, 112)
        Me.GroupBox5.TabIndex = 53
        Me.GroupBox5.TabStop = False
        '
        'lblPorcIvaret
        '
        Me.lblPorcIvaret.Location = New System.Drawing.Point(48, 64)
        Me.lblPorcIvaret.Name = "lblPorcIvaret"
        Me.lblPorcIvaret.Size = New System.Drawing.Size(48, 16)
        Me.lblPorcIvaret.TabIndex = 48
        Me.lblPorcIvaret.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPorcIsrRet
        '
        Me.lblPorcIsrRet.Location = New System.Drawing.Point(48, 48)
        Me.lblPorcIsrRet.Name = "lblPorcIsrRet"
        Me.lblPorcIsrRet.Size = New System.Drawing.Size(48, 16)
        Me.lblPorcIsrRet.TabIndex = 47
        Me.lblPorcIsrRet.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(8, 80)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 16)
        Me.Label13.TabIndex = 44
        Me.Label13.Text = "Total"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "Iva Ret"
        '
        'lblPorcIva
        '
        Me.lblPorcIva.Location = New System.Drawing.Point(48, 32)
        Me.lblPorcIva.Name = "lblPorcIva"
        Me.lblPorcIva.Size = New System.Drawing.Size(48, 16)
        Me.lblPorcIva.TabIndex = 42
        Me.lblPorcIva.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotales
        '
        Me.lblTotales.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotales.Location = New System.Drawing.Point(104, 8)
        Me.lblTotales.Name = "lblTotales"
        Me.lblTotales.Size = New System.Drawing.Size(104, 94)
        Me.lblTotales.TabIndex = 38
        Me.lblTotales.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(8, 48)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(40, 16)
        Me.Label21.TabIndex = 36
        Me.Label21.Text = "Isr Ret"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 32)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(24, 16)
        Me.Label20.TabIndex = 35
        Me.Label20.Text = "Iva"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(8, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(48, 16)
        Me.Label19.TabIndex = 34
        Me.Label19.Text = "Subtotal"
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Cancelar
        '
        Me.Cancelar.ImageIndex = 5
        Me.Cancelar.ToolTipText = "Cancelar operación"
        '
        'Imprimir
        '
        Me.Imprimir.ImageIndex = 0
        Me.Imprimir.ToolTipText = "Imprimir factura"
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.btbaSep1, Me.ConsultarClientes, Me.btbaSep2, Me.AltaClientes, Me.btbaSep3, Me.ConsultarConceptos, Me.btbaSep4, Me.AltaConceptos, Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton4, Me.ToolBarButton5, Me.ToolBarButton6, Me.ToolBarButton7, Me.Imprimir, Me.ToolBarButton8, Me.Cancelar})
        Me.tbaPrincipal.DropDownArrows = True
        Me.tbaPrincipal.ImageList = Me.imlToolBar
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.ShowToolTips = True
        Me.tbaPrincipal.Size = New System.Drawing.Size(632, 28)
        Me.tbaPrincipal.TabIndex = 55
        '
        'btbaSep1
        '
        Me.btbaSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'AltaConceptos
        '
        Me.AltaConceptos.ImageIndex = 9
        Me.AltaConceptos.ToolTipText = "Alta de conceptos"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'frmRfc_FacturaHonAut
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(632, 430)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.cmbFecha)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmbTipo)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.GroupBox3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_FacturaHonAut"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Facturar Honorarios"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.cmbFecha.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
