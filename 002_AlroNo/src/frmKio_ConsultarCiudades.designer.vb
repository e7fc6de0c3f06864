<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKio_ConsultarCiudades
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grdCiudades As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTextBoxColumn1 As AlroNo.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn2 As AlroNo.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn3 As AlroNo.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Imprimir As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Insertar As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnSpace As System.Windows.Forms.Button
    Friend WithEvents btnÑ As System.Windows.Forms.Button
    Friend WithEvents btnM As System.Windows.Forms.Button
    Friend WithEvents btnN As System.Windows.Forms.Button
    Friend WithEvents btnB As System.Windows.Forms.Button
    Friend WithEvents btnV As System.Windows.Forms.Button
    Friend WithEvents btnC As System.Windows.Forms.Button
    Friend WithEvents btnX As System.Windows.Forms.Button
    Friend WithEvents btnZ As System.Windows.Forms.Button
    Friend WithEvents btnL As System.Windows.Forms.Button
    Friend WithEvents btnK As System.Windows.Forms.Button
    Friend WithEvents btnJ As System.Windows.Forms.Button
    Friend WithEvents btnH As System.Windows.Forms.Button
    Friend WithEvents btnG As System.Windows.Forms.Button
    Friend WithEvents btnF As System.Windows.Forms.Button
    Friend WithEvents btnD As System.Windows.Forms.Button
    Friend WithEvents btnS As System.Windows.Forms.Button
    Friend WithEvents btnA As System.Windows.Forms.Button
    Friend WithEvents btnP As System.Windows.Forms.Button
    Friend WithEvents btnO As System.Windows.Forms.Button
    Friend WithEvents btnI As System.Windows.Forms.Button
    Friend WithEvents btnU As System.Windows.Forms.Button
    Friend WithEvents btnY As System.Windows.Forms.Button
    Friend WithEvents btnT As System.Windows.Forms.Button
    Friend WithEvents btnR As System.Windows.Forms.Button
    Friend WithEvents btnE As System.Windows.Forms.Button
    Friend WithEvents btnW As System.Windows.Forms.Button
    Friend WithEvents btnQ As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents txtNum As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKio_ConsultarCiudades))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grdCiudades = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTextBoxColumn1 = New AlroNo.DataGridTextBoxColumnNoActiveCell()
        Me.DataGridTextBoxColumn2 = New AlroNo.DataGridTextBoxColumnNoActiveCell()
        Me.DataGridTextBoxColumn3 = New AlroNo.DataGridTextBoxColumnNoActiveCell()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblReg = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNum = New System.Windows.Forms.TextBox()
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.Imprimir = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.Insertar = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.tbaPrincipal = New System.Windows.Forms.ToolBar()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnSpace = New System.Windows.Forms.Button()
        Me.btnÑ = New System.Windows.Forms.Button()
        Me.btnM = New System.Windows.Forms.Button()
        Me.btnN = New System.Windows.Forms.Button()
        Me.btnB = New System.Windows.Forms.Button()
        Me.btnV = New System.Windows.Forms.Button()
        Me.btnC = New System.Windows.Forms.Button()
        Me.btnX = New System.Windows.Forms.Button()
        Me.btnZ = New System.Windows.Forms.Button()
        Me.btnL = New System.Windows.Forms.Button()
        Me.btnK = New System.Windows.Forms.Button()
        Me.btnJ = New System.Windows.Forms.Button()
        Me.btnH = New System.Windows.Forms.Button()
        Me.btnG = New System.Windows.Forms.Button()
        Me.btnF = New System.Windows.Forms.Button()
        Me.btnD = New System.Windows.Forms.Button()
        Me.btnS = New System.Windows.Forms.Button()
        Me.btnA = New System.Windows.Forms.Button()
        Me.btnP = New System.Windows.Forms.Button()
        Me.btnO = New System.Windows.Forms.Button()
        Me.btnI = New System.Windows.Forms.Button()
        Me.btnU = New System.Windows.Forms.Button()
        Me.btnY = New System.Windows.Forms.Button()
        Me.btnT = New System.Windows.Forms.Button()
        Me.btnR = New System.Windows.Forms.Button()
        Me.btnE = New System.Windows.Forms.Button()
        Me.btnW = New System.Windows.Forms.Button()
        Me.btnQ = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdCiudades, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdCiudades)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(987, 407)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        '
        'grdCiudades
        '
        Me.grdCiudades.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdCiudades.CaptionForeColor = System.Drawing.Color.White
        Me.grdCiudades.CaptionText = "SELECCIONAR   CIUDAD"
        Me.grdCiudades.DataMember = ""
        Me.grdCiudades.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdCiudades.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCiudades.Location = New System.Drawing.Point(8, 16)
        Me.grdCiudades.Name = "grdCiudades"
        Me.grdCiudades.ReadOnly = True
        Me.grdCiudades.Size = New System.Drawing.Size(973, 385)
        Me.grdCiudades.TabIndex = 0
        Me.grdCiudades.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdCiudades
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn1, Me.DataGridTextBoxColumn2, Me.DataGridTextBoxColumn3})
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "RfcCiudades"
        Me.DataGridTableStyle1.ReadOnly = True
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.Format = ""
        Me.DataGridTextBoxColumn1.FormatInfo = Nothing
        Me.DataGridTextBoxColumn1.HeaderText = "Clave"
        Me.DataGridTextBoxColumn1.MappingName = "RfcCiudades_ClaveCiudad"
        Me.DataGridTextBoxColumn1.NullText = ""
        Me.DataGridTextBoxColumn1.ReadOnly = True
        Me.DataGridTextBoxColumn1.Width = 60
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.Format = ""
        Me.DataGridTextBoxColumn2.FormatInfo = Nothing
        Me.DataGridTextBoxColumn2.HeaderText = "                Ciudad"
        Me.DataGridTextBoxColumn2.MappingName = "RfcCiudades_NombreCiudad"
        Me.DataGridTextBoxColumn2.NullText = ""
        Me.DataGridTextBoxColumn2.ReadOnly = True
        Me.DataGridTextBoxColumn2.Width = 432
        '
        'DataGridTextBoxColumn3
        '
        Me.DataGridTextBoxColumn3.Format = ""
        Me.DataGridTextBoxColumn3.FormatInfo = Nothing
        Me.DataGridTextBoxColumn3.HeaderText = "                Estado"
        Me.DataGridTextBoxColumn3.MappingName = "RfcCiudades_NombreEstado"
        Me.DataGridTextBoxColumn3.NullText = ""
        Me.DataGridTextBoxColumn3.ReadOnly = True
        Me.DataGridTextBoxColumn3.Width = 425
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReg.Location = New System.Drawing.Point(16, 442)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(32, 16)
        Me.lblReg.TabIndex = 53
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Total registros")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtNum)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 475)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(293, 62)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox2, "Búsqueda por Nombre")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Red
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(8, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(278, 16)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Escriba el nombre de la ciudad"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label2, "Búsqueda por aproximación")
        '
        'txtNum
        '
        Me.txtNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNum.Location = New System.Drawing.Point(8, 28)
        Me.txtNum.MaxLength = 60
        Me.txtNum.Name = "txtNum"
        Me.txtNum.Size = New System.Drawing.Size(278, 29)
        Me.txtNum.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtNum, "Nombre de la ciudad")
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.SelectionFormula = ""
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(150, 150)
        Me.CrystalReportViewer1.TabIndex = 0
        Me.CrystalReportViewer1.ViewTimeSelectionFormula = ""
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        '
        'Imprimir
        '
        Me.Imprimir.ImageIndex = 1
        Me.Imprimir.Name = "Imprimir"
        Me.Imprimir.ToolTipText = "Imprimir"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Insertar
        '
        Me.Insertar.ImageIndex = 2
        Me.Insertar.Name = "Insertar"
        Me.Insertar.ToolTipText = "Insertar"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.Insertar, Me.ToolBarButton2, Me.Imprimir})
        Me.tbaPrincipal.DropDownArrows = True
        Me.tbaPrincipal.ImageList = Me.imlToolBar
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.ShowToolTips = True
        Me.tbaPrincipal.Size = New System.Drawing.Size(1000, 28)
        Me.tbaPrincipal.TabIndex = 47
        Me.tbaPrincipal.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(16, 634)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(64, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 54
        Me.PictureBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnBack)
        Me.GroupBox3.Controls.Add(Me.btnSpace)
        Me.GroupBox3.Controls.Add(Me.btnÑ)
        Me.GroupBox3.Controls.Add(Me.btnM)
        Me.GroupBox3.Controls.Add(Me.btnN)
        Me.GroupBox3.Controls.Add(Me.btnB)
        Me.GroupBox3.Controls.Add(Me.btnV)
        Me.GroupBox3.Controls.Add(Me.btnC)
        Me.GroupBox3.Controls.Add(Me.btnX)
        Me.GroupBox3.Controls.Add(Me.btnZ)
        Me.GroupBox3.Controls.Add(Me.btnL)
        Me.GroupBox3.Controls.Add(Me.btnK)
        Me.GroupBox3.Controls.Add(Me.btnJ)
        Me.GroupBox3.Controls.Add(Me.btnH)
        Me.GroupBox3.Controls.Add(Me.btnG)
        Me.GroupBox3.Controls.Add(Me.btnF)
        Me.GroupBox3.Controls.Add(Me.btnD)
        Me.GroupBox3.Controls.Add(Me.btnS)
        Me.GroupBox3.Controls.Add(Me.btnA)
        Me.GroupBox3.Controls.Add(Me.btnP)
        Me.GroupBox3.Controls.Add(Me.btnO)
        Me.GroupBox3.Controls.Add(Me.btnI)
        Me.GroupBox3.Controls.Add(Me.btnU)
        Me.GroupBox3.Controls.Add(Me.btnY)
        Me.GroupBox3.Controls.Add(Me.btnT)
        Me.GroupBox3.Controls.Add(Me.btnR)
        Me.GroupBox3.Controls.Add(Me.btnE)
        Me.GroupBox3.Controls.Add(Me.btnW)
        Me.GroupBox3.Controls.Add(Me.btnQ)
        Me.GroupBox3.Location = New System.Drawing.Point(329, 445)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(666, 213)
        Me.GroupBox3.TabIndex = 55
        Me.GroupBox3.TabStop = False
        '
        'btnBack
        '
        Me.btnBack.BackgroundImage = CType(resources.GetObject("btnBack.BackgroundImage"), System.Drawing.Image)
        Me.btnBack.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnBack.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Image = CType(resources.GetObject("btnBack.Image"), System.Drawing.Image)
        Me.btnBack.Location = New System.Drawing.Point(527, 140)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(129, 65)
        Me.btnBack.TabIndex = 10
        '
        'btnSpace
        '
        Me.btnSpace.BackgroundImage = CType(resources.GetObject("btnSpace.BackgroundImage"), System.Drawing.Image)
        Me.btnSpace.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSpace.Font = New System.Drawing.Font("Arial Black", 17.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSpace.Location = New System.Drawing.Point(461, 140)
        Me.btnSpace.Name = "btnSpace"
        Me.btnSpace.Size = New System.Drawing.Size(65, 65)
        Me.btnSpace.TabIndex = 44
        '
        'btnÑ
        '
        Me.btnÑ.BackgroundImage = CType(resources.GetObject("btnÑ.BackgroundImage"), System.Drawing.Image)
        Me.btnÑ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnÑ.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnÑ.Location = New System.Drawing.Point(591, 75)
        Me.btnÑ.Name = "btnÑ"
        Me.btnÑ.Size = New System.Drawing.Size(65, 65)
        Me.btnÑ.TabIndex = 41
        Me.btnÑ.Text = "Ñ"
        '
        'btnM
        '
        Me.btnM.BackgroundImage = CType(resources.GetObject("btnM.BackgroundImage"), System.Drawing.Image)
        Me.btnM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnM.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnM.Location = New System.Drawing.Point(396, 140)
        Me.btnM.Name = "btnM"
        Me.btnM.Size = New System.Drawing.Size(65, 65)
        Me.btnM.TabIndex = 38
        Me.btnM.Text = "M"
        '
        'btnN
        '
        Me.btnN.BackgroundImage = CType(resources.GetObject("btnN.BackgroundImage"), System.Drawing.Image)
        Me.btnN.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnN.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnN.Location = New System.Drawing.Point(331, 140)
        Me.btnN.Name = "btnN"
        Me.btnN.Size = New System.Drawing.Size(65, 65)
        Me.btnN.TabIndex = 37
        Me.btnN.Text = "N"
        '
        'btnB
        '
        Me.btnB.BackgroundImage = CType(resources.GetObject("btnB.BackgroundImage"), System.Drawing.Image)
        Me.btnB.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnB.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB.Location = New System.Drawing.Point(266, 140)
        Me.btnB.Name = "btnB"
        Me.btnB.Size = New System.Drawing.Size(65, 65)
        Me.btnB.TabIndex = 36
        Me.btnB.Text = "B"
        '
        'btnV
        '
        Me.btnV.BackgroundImage = CType(resources.GetObject("btnV.BackgroundImage"), System.Drawing.Image)
        Me.btnV.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnV.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnV.Location = New System.Drawing.Point(201, 140)
        Me.btnV.Name = "btnV"
        Me.btnV.Size = New System.Drawing.Size(65, 65)
        Me.btnV.TabIndex = 35
        Me.btnV.Text = "V"
        '
        'btnC
        '
        Me.btnC.BackgroundImage = CType(resources.GetObject("btnC.BackgroundImage"), System.Drawing.Image)
        Me.btnC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnC.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC.Location = New System.Drawing.Point(136, 140)
        Me.btnC.Name = "btnC"
        Me.btnC.Size = New System.Drawing.Size(65, 65)
        Me.btnC.TabIndex = 34
        Me.btnC.Text = "C"
        '
        'btnX
        '
        Me.btnX.BackgroundImage = CType(resources.GetObject("btnX.BackgroundImage"), System.Drawing.Image)
        Me.btnX.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnX.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnX.Location = New System.Drawing.Point(71, 140)
        Me.btnX.Name = "btnX"
        Me.btnX.Size = New System.Drawing.Size(65, 65)
        Me.btnX.TabIndex = 33
        Me.btnX.Text = "X"
        '
        'btnZ
        '
        Me.btnZ.BackgroundImage = CType(resources.GetObject("btnZ.BackgroundImage"), System.Drawing.Image)
        Me.btnZ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnZ.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnZ.Location = New System.Drawing.Point(6, 140)
        Me.btnZ.Name = "btnZ"
        Me.btnZ.Size = New System.Drawing.Size(65, 65)
        Me.btnZ.TabIndex = 32
        Me.btnZ.Text = "Z"
        '
        'btnL
        '
        Me.btnL.BackgroundImage = CType(resources.GetObject("btnL.BackgroundImage"), System.Drawing.Image)
        Me.btnL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnL.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnL.Location = New System.Drawing.Point(526, 75)
        Me.btnL.Name = "btnL"
        Me.btnL.Size = New System.Drawing.Size(65, 65)
        Me.btnL.TabIndex = 31
        Me.btnL.Text = "L"
        '
        'btnK
        '
        Me.btnK.BackgroundImage = CType(resources.GetObject("btnK.BackgroundImage"), System.Drawing.Image)
        Me.btnK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnK.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnK.Location = New System.Drawing.Point(461, 75)
        Me.btnK.Name = "btnK"
        Me.btnK.Size = New System.Drawing.Size(65, 65)
        Me.btnK.TabIndex = 30
        Me.btnK.Text = "K"
        '
        'btnJ
        '
        Me.btnJ.BackgroundImage = CType(resources.GetObject("btnJ.BackgroundImage"), System.Drawing.Image)
        Me.btnJ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnJ.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnJ.Location = New System.Drawing.Point(396, 75)
        Me.btnJ.Name = "btnJ"
        Me.btnJ.Size = New System.Drawing.Size(65, 65)
        Me.btnJ.TabIndex = 29
        Me.btnJ.Text = "J"
        '
        'btnH
        '
        Me.btnH.BackgroundImage = CType(resources.GetObject("btnH.BackgroundImage"), System.Drawing.Image)
        Me.btnH.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnH.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnH.Location = New System.Drawing.Point(331, 75)
        Me.btnH.Name = "btnH"
        Me.btnH.Size = New System.Drawing.Size(65, 65)
        Me.btnH.TabIndex = 28
        Me.btnH.Text = "H"
        '
        'btnG
        '
        Me.btnG.BackgroundImage = CType(resources.GetObject("btnG.BackgroundImage"), System.Drawing.Image)
        Me.btnG.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnG.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnG.Location = New System.Drawing.Point(266, 75)
        Me.btnG.Name = "btnG"
        Me.btnG.Size = New System.Drawing.Size(65, 65)
        Me.btnG.TabIndex = 27
        Me.btnG.Text = "G"
        '
        'btnF
        '
        Me.btnF.BackgroundImage = CType(resources.GetObject("btnF.BackgroundImage"), System.Drawing.Image)
        Me.btnF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnF.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF.Location = New System.Drawing.Point(201, 75)
        Me.btnF.Name = "btnF"
        Me.btnF.Size = New System.Drawing.Size(65, 65)
        Me.btnF.TabIndex = 26
        Me.btnF.Text = "F"
        '
        'btnD
        '
        Me.btnD.BackgroundImage = CType(resources.GetObject("btnD.BackgroundImage"), System.Drawing.Image)
        Me.btnD.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnD.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD.Location = New System.Drawing.Point(136, 75)
        Me.btnD.Name = "btnD"
        Me.btnD.Size = New System.Drawing.Size(65, 65)
        Me.btnD.TabIndex = 25
        Me.btnD.Text = "D"
        '
        'btnS
        '
        Me.btnS.BackgroundImage = CType(resources.GetObject("btnS.BackgroundImage"), System.Drawing.Image)
        Me.btnS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnS.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS.Location = New System.Drawing.Point(71, 75)
        Me.btnS.Name = "btnS"
        Me.btnS.Size = New System.Drawing.Size(65, 65)
        Me.btnS.TabIndex = 24
        Me.btnS.Text = "S"
        '
        'btnA
        '
        Me.btnA.BackgroundImage = CType(resources.GetObject("btnA.BackgroundImage"), System.Drawing.Image)
        Me.btnA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnA.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA.Location = New System.Drawing.Point(6, 75)
        Me.btnA.Name = "btnA"
        Me.btnA.Size = New System.Drawing.Size(65, 65)
        Me.btnA.TabIndex = 23
        Me.btnA.Text = "A"
        '
        'btnP
        '
        Me.btnP.BackgroundImage = CType(resources.GetObject("btnP.BackgroundImage"), System.Drawing.Image)
        Me.btnP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnP.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnP.Location = New System.Drawing.Point(591, 10)
        Me.btnP.Name = "btnP"
        Me.btnP.Size = New System.Drawing.Size(65, 65)
        Me.btnP.TabIndex = 22
        Me.btnP.Text = "P"
        '
        'btnO
        '
        Me.btnO.BackgroundImage = CType(resources.GetObject("btnO.BackgroundImage"), System.Drawing.Image)
        Me.btnO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnO.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnO.Location = New System.Drawing.Point(526, 10)
        Me.btnO.Name = "btnO"
        Me.btnO.Size = New System.Drawing.Size(65, 65)
        Me.btnO.TabIndex = 21
        Me.btnO.Text = "O"
        '
        'btnI
        '
        Me.btnI.BackgroundImage = CType(resources.GetObject("btnI.BackgroundImage"), System.Drawing.Image)
        Me.btnI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnI.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnI.Location = New System.Drawing.Point(461, 10)
        Me.btnI.Name = "btnI"
        Me.btnI.Size = New System.Drawing.Size(65, 65)
        Me.btnI.TabIndex = 20
        Me.btnI.Text = "I"
        '
        'btnU
        '
        Me.btnU.BackgroundImage = CType(resources.GetObject("btnU.BackgroundImage"), System.Drawing.Image)
        Me.btnU.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnU.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnU.Location = New System.Drawing.Point(396, 10)
        Me.btnU.Name = "btnU"
        Me.btnU.Size = New System.Drawing.Size(65, 65)
        Me.btnU.TabIndex = 19
        Me.btnU.Text = "U"
        '
        'btnY
        '
        Me.btnY.BackgroundImage = CType(resources.GetObject("btnY.BackgroundImage"), System.Drawing.Image)
        Me.btnY.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnY.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnY.Location = New System.Drawing.Point(331, 10)
        Me.btnY.Name = "btnY"
        Me.btnY.Size = New System.Drawing.Size(65, 65)
        Me.btnY.TabIndex = 18
        Me.btnY.Text = "Y"
        '
        'btnT
        '
        Me.btnT.BackgroundImage = CType(resources.GetObject("btnT.BackgroundImage"), System.Drawing.Image)
        Me.btnT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnT.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnT.Location = New System.Drawing.Point(266, 10)
        Me.btnT.Name = "btnT"
        Me.btnT.Size = New System.Drawing.Size(65, 65)
        Me.btnT.TabIndex = 17
        Me.btnT.Text = "T"
        '
        'btnR
        '
        Me.btnR.BackgroundImage = CType(resources.GetObject("btnR.BackgroundImage"), System.Drawing.Image)
        Me.btnR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnR.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnR.Location = New System.Drawing.Point(201, 10)
        Me.btnR.Name = "btnR"
        Me.btnR.Size = New System.Drawing.Size(65, 65)
        Me.btnR.TabIndex = 16
        Me.btnR.Text = "R"
        '
        'btnE
        '
        Me.btnE.BackgroundImage = CType(resources.GetObject("btnE.BackgroundImage"), System.Drawing.Image)
        Me.btnE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnE.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE.Location = New System.Drawing.Point(136, 10)
        Me.btnE.Name = "btnE"
        Me.btnE.Size = New System.Drawing.Size(65, 65)
        Me.btnE.TabIndex = 15
        Me.btnE.Text = "E"
        '
        'btnW
        '
        Me.btnW.BackgroundImage = CType(resources.GetObject("btnW.BackgroundImage"), System.Drawing.Image)
        Me.btnW.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnW.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnW.Location = New System.Drawing.Point(71, 10)
        Me.btnW.Name = "btnW"
        Me.btnW.Size = New System.Drawing.Size(65, 65)
        Me.btnW.TabIndex = 14
        Me.btnW.Text = "W"
        '
        'btnQ
        '
        Me.btnQ.BackgroundImage = CType(resources.GetObject("btnQ.BackgroundImage"), System.Drawing.Image)
        Me.btnQ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnQ.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQ.Location = New System.Drawing.Point(6, 10)
        Me.btnQ.Name = "btnQ"
        Me.btnQ.Size = New System.Drawing.Size(65, 65)
        Me.btnQ.TabIndex = 13
        Me.btnQ.Text = "Q"
        '
        'btnCancelar
        '
        Me.btnCancelar.BackgroundImage = CType(resources.GetObject("btnCancelar.BackgroundImage"), System.Drawing.Image)
        Me.btnCancelar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.Location = New System.Drawing.Point(161, 582)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(148, 68)
        Me.btnCancelar.TabIndex = 56
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'frmKio_ConsultarCiudades
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1000, 668)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKio_ConsultarCiudades"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KIOSCO DE FACTURACION  - SELECCIONAR CIUDAD"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdCiudades, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
