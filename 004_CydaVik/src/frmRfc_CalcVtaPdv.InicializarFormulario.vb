Imports System.IO.Stream
Imports System.Data.SqlClient
Imports System.ComponentModel

Partial Public Class frmRfc_CalcVtaPdv
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_CalcVtaPdv))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCaj = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chk93 = New System.Windows.Forms.CheckBox()
        Me.chk91 = New System.Windows.Forms.CheckBox()
        Me.chk92 = New System.Windows.Forms.CheckBox()
        Me.CboCaj = New System.Windows.Forms.ComboBox()
        Me.LblCaj = New System.Windows.Forms.Label()
        Me.lblLoc = New System.Windows.Forms.Label()
        Me.cmbLoc = New System.Windows.Forms.ComboBox()
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.LblNombre = New System.Windows.Forms.Label()
        Me.PBar1 = New System.Windows.Forms.ProgressBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChkGlobalCashier = New System.Windows.Forms.CheckBox()
        Me.ChkGlobalSameDay = New System.Windows.Forms.CheckBox()
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.BGWCalculo = New System.ComponentModel.BackgroundWorker()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.IniciarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtCaj)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.CboCaj)
        Me.GroupBox1.Controls.Add(Me.LblCaj)
        Me.GroupBox1.Controls.Add(Me.lblLoc)
        Me.GroupBox1.Controls.Add(Me.cmbLoc)
        Me.GroupBox1.Controls.Add(Me.dtpFecha)
        Me.GroupBox1.Controls.Add(Me.LblNombre)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(311, 159)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(38, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 183
        Me.Label1.Text = "Fecha"
        Me.ToolTip1.SetToolTip(Me.Label1, "Fecha de venta")
        '
        'txtCaj
        '
        Me.txtCaj.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtCaj.Location = New System.Drawing.Point(110, 114)
        Me.txtCaj.MaxLength = 4
        Me.txtCaj.Name = "txtCaj"
        Me.txtCaj.Size = New System.Drawing.Size(51, 20)
        Me.txtCaj.TabIndex = 182
        Me.ToolTip1.SetToolTip(Me.txtCaj, "Clic derecho para consultar")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(187, 26)
        Me.ContextMenuStrip1.Text = "Consultar Empleados"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Enabled = False
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(186, 22)
        Me.ToolStripMenuItem1.Text = "Consultar Empleados"
        Me.ToolStripMenuItem1.ToolTipText = "Consulta Empleados en BdPdv"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.chk93)
        Me.GroupBox2.Controls.Add(Me.chk91)
        Me.GroupBox2.Controls.Add(Me.chk92)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(295, 44)
        Me.GroupBox2.TabIndex = 181
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Incluir pagos"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(202, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 186
        Me.Label4.Text = "Créditos"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(132, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 185
        Me.Label3.Text = "Tarjetas"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(62, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 184
        Me.Label2.Text = "Efectivo"
        '
        'chk93
        '
        Me.chk93.AutoSize = True
        Me.chk93.Location = New System.Drawing.Point(186, 20)
        Me.chk93.Name = "chk93"
        Me.chk93.Size = New System.Drawing.Size(15, 14)
        Me.chk93.TabIndex = 179
        Me.chk93.UseVisualStyleBackColor = True
        '
        'chk91
        '
        Me.chk91.AutoSize = True
        Me.chk91.Location = New System.Drawing.Point(45, 20)
        Me.chk91.Name = "chk91"
        Me.chk91.Size = New System.Drawing.Size(15, 14)
        Me.chk91.TabIndex = 177
        Me.chk91.UseVisualStyleBackColor = True
        '
        'chk92
        '
        Me.chk92.AutoSize = True
        Me.chk92.Location = New System.Drawing.Point(116, 20)
        Me.chk92.Name = "chk92"
        Me.chk92.Size = New System.Drawing.Size(15, 14)
        Me.chk92.TabIndex = 178
        Me.chk92.UseVisualStyleBackColor = True
        '
        'CboCaj
        '
        Me.CboCaj.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCaj.DropDownWidth = 200
        Me.CboCaj.FormattingEnabled = True
        Me.CboCaj.Location = New System.Drawing.Point(110, 113)
        Me.CboCaj.Name = "CboCaj"
        Me.CboCaj.Size = New System.Drawing.Size(51, 21)
        Me.CboCaj.TabIndex = 179
        '
        'LblCaj
        '
        Me.LblCaj.ForeColor = System.Drawing.Color.Black
        Me.LblCaj.Location = New System.Drawing.Point(38, 118)
        Me.LblCaj.Name = "LblCaj"
        Me.LblCaj.Size = New System.Drawing.Size(40, 16)
        Me.LblCaj.TabIndex = 176
        Me.LblCaj.Text = "Cajero"
        Me.ToolTip1.SetToolTip(Me.LblCaj, "Domicilio del cliente")
        '
        'lblLoc
        '
        Me.lblLoc.ForeColor = System.Drawing.Color.Red
        Me.lblLoc.Location = New System.Drawing.Point(38, 92)
        Me.lblLoc.Name = "lblLoc"
        Me.lblLoc.Size = New System.Drawing.Size(69, 16)
        Me.lblLoc.TabIndex = 174
        Me.lblLoc.Text = "Localización"
        Me.ToolTip1.SetToolTip(Me.lblLoc, "Domicilio del cliente")
        '
        'cmbLoc
        '
        Me.cmbLoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLoc.ForeColor = System.Drawing.Color.Red
        Me.cmbLoc.FormattingEnabled = True
        Me.cmbLoc.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbLoc.Location = New System.Drawing.Point(110, 89)
        Me.cmbLoc.Name = "cmbLoc"
        Me.cmbLoc.Size = New System.Drawing.Size(33, 21)
        Me.cmbLoc.TabIndex = 173
        '
        'dtpFecha
        '
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFecha.Location = New System.Drawing.Point(110, 64)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecha.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dtpFecha, "Fecha de venta")
        '
        'LblNombre
        '
        Me.LblNombre.AutoEllipsis = True
        Me.LblNombre.ForeColor = System.Drawing.Color.Black
        Me.LblNombre.Location = New System.Drawing.Point(167, 118)
        Me.LblNombre.Name = "LblNombre"
        Me.LblNombre.Size = New System.Drawing.Size(136, 16)
        Me.LblNombre.TabIndex = 178
        Me.LblNombre.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 255)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(331, 16)
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'ChkGlobalCashier
        '
        Me.ChkGlobalCashier.Location = New System.Drawing.Point(124, 229)
        Me.ChkGlobalCashier.Name = "ChkGlobalCashier"
        Me.ChkGlobalCashier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkGlobalCashier.Size = New System.Drawing.Size(170, 16)
        Me.ChkGlobalCashier.TabIndex = 176
        Me.ChkGlobalCashier.Text = "Factura Global por Cajero"
        Me.ChkGlobalCashier.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.ChkGlobalCashier, "Permitir hacer la factura global por empleado/cajero")
        '
        'ChkGlobalSameDay
        '
        Me.ChkGlobalSameDay.Location = New System.Drawing.Point(124, 212)
        Me.ChkGlobalSameDay.Name = "ChkGlobalSameDay"
        Me.ChkGlobalSameDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkGlobalSameDay.Size = New System.Drawing.Size(191, 16)
        Me.ChkGlobalSameDay.TabIndex = 175
        Me.ChkGlobalSameDay.Text = "Factura Global de venta actual"
        Me.ChkGlobalSameDay.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.ChkGlobalSameDay, "Permitir hacer la factura global del mismo dia (antes del cierre de Pdv)")
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'BGWCalculo
        '
        Me.BGWCalculo.WorkerReportsProgress = True
        Me.BGWCalculo.WorkerSupportsCancellation = True
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(10, 229)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 213
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IniciarToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(331, 44)
        Me.ToolStrip1.TabIndex = 214
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'IniciarToolStripButton
        '
        Me.IniciarToolStripButton.Image = CType(resources.GetObject("IniciarToolStripButton.Image"), System.Drawing.Image)
        Me.IniciarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IniciarToolStripButton.Name = "IniciarToolStripButton"
        Me.IniciarToolStripButton.Size = New System.Drawing.Size(43, 41)
        Me.IniciarToolStripButton.Text = "&Iniciar"
        Me.IniciarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.IniciarToolStripButton.ToolTipText = "Calcular póliza de venta diaria"
        '
        'frmRfc_CalcVtaPdv
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(331, 271)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ChkGlobalCashier)
        Me.Controls.Add(Me.PBar1)
        Me.Controls.Add(Me.ChkGlobalSameDay)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_CalcVtaPdv"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Factura Global de Venta Diaria"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Sets the form up from the global mode flags. When mMet is 2 it runs the whole process during
    ''' Load, minimized, for the previous day.
    ''' </summary>
    Private Sub frmCnt_ManCarVta_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The payment forms of the command line (CydaVik.exe 2), taken before the boxes below
        ' rewrite mMetIncludedPayments through their handler.
        Dim pagos() As String = Split(mMetIncludedPayments, ",")
        If mMet = 2 Then
            Me.WindowState = FormWindowState.Minimized
        End If
        ' The transfer error flag is cleared on every load, so a failure from an earlier use of
        ' the form does not carry into this one.
        mbolErrTransf = False
        ' MsgErr entries 0 to 7 are filled here, before any validation in the form can read them.
        Call Msg_Error()

        strSvrSql = mInstLoc
        If modIva = "1" Then
            ' modDecIva is a percentage, so 16 gives 0.16.
            decIvaPor = modDecIva / 100
        Else
            ' With a zero rate, the divisions by 1 plus decIvaPor in Exhibe_venta leave amounts
            ' unchanged, so 116 stays 116, while its other branches take the rate from modDecIva
            ' directly.
            decIvaPor = 0
        End If
        ' Rango_Fecha must run first, because the Today check further down compares against the
        ' MaxDate it sets; if it fails, its errors are swallowed and the picker keeps its designer
        ' range.
        Call Rango_Fecha()
        ' This stores the control itself, not its date, so the later changes to dtpFecha.Value
        ' below are seen through modFecha.
        modFecha = dtpFecha
        ' A 32-bit process on 64-bit Windows reads "x86" here, and programfiles already points to
        ' the x86 folder, so both branches reach the 32-bit Program Files.
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If
        ' When the chosen variable is unset, the & operator treats Nothing as an empty string, so
        ' the path then begins with a backslash at the root of the current drive.
        strPathWget = strPF & "\Utilerias SIERRA\Utilerias de Base de Datos SQL\wget.exe"
        modVecSup = "11111111"
        ' Today is selected only when it is within the range; when MaxDate ends before today, as
        ' for a past operation month, the picker keeps the 1st set by Rango_Fecha.
        If Today.Date <= dtpFecha.MaxDate Then dtpFecha.Value = Today.Date

        ' Any other mStaTit keeps the designer title, which is the same text as case 0.
        Select Case mStaTit
            Case 0
                Me.Text = "Factura Global de Venta Diaria"
            Case 1
                Me.Text = "Nota de crédito Global"
            Case 2
                Me.Text = "Auditoria de facturación"
            Case Else
        End Select
        ' In credit-note mode the location controls are hidden whatever flag 49 says, and mLoc is
        ' not set here.
        If Not mBolNotaDeCredito Then
            ' DETERMINA SI EL PARAMETRO DE CONTROL SOBRE LOCALIZACION ESTA ACTIVO
            Dim strBitLoc As String
            ' Mid counts from 1, so this is the 49th character; on a shorter mVecRfc it returns an
            ' empty string, which counts as off, and the same holds for the later flag reads.
            strBitLoc = Mid(mVecRfc, 49, 1)
            If strBitLoc = "1" Then
                Me.lblLoc.Visible = True
                Me.cmbLoc.Visible = True
                ' Index 1 is the item "1" from the list "0".."9", so location 1 is the default.
                Me.cmbLoc.SelectedIndex = 1
                mLoc = Me.cmbLoc.SelectedItem.ToString
            Else
                Me.lblLoc.Visible = False
                Me.cmbLoc.Visible = False
            End If
        Else
            Me.lblLoc.Visible = False
            Me.cmbLoc.Visible = False
        End If
        ' With this off, WinForms stops throwing when a control is used from a thread other than
        ' the one that created it.
        Control.CheckForIllegalCrossThreadCalls = False

        'Factura Global por Cajero
        mBolGlobalCashier = False
        'Factura Global del mismo dia
        mBolGlobalSameDay = False
        ' The cashier entry controls start hidden and nothing in this handler shows them again.
        txtCaj.Visible = False
        LblCaj.Visible = False
        CboCaj.Visible = False
        ChkGlobalCashier.Checked = False
        ChkGlobalSameDay.Checked = False

        ' Flag 69 governs the same-day option and flag 70 the cashier option; each is shown only
        ' when mbol5000 is also true.
        If Mid(mVecRfc, 69, 1) = "1" Then
            If mbol5000 Then
                ChkGlobalSameDay.Visible = True
            Else
                ChkGlobalSameDay.Visible = False
            End If
        Else
            ChkGlobalSameDay.Visible = False
        End If
        If Mid(mVecRfc, 70, 1) = "1" Then
            If mbol5000 Then
                ChkGlobalCashier.Visible = True
            Else
                ChkGlobalCashier.Visible = False
            End If
        Else
            ChkGlobalCashier.Visible = False
        End If


        ' Pre-checks only the options that the two flags above made visible.
        If Mid(mVecRfc, 71, 1) = "1" Then
            If mbol5000 Then
                If ChkGlobalSameDay.Visible Then
                    ChkGlobalSameDay.Checked = True
                End If
                If ChkGlobalCashier.Visible Then
                    ChkGlobalCashier.Checked = True
                End If
            End If
        End If
        'Factura Global por Formas de Pago (Efectivo, Tarjeta de crédito, Tarjetas de Crédito )
        If Mid(mVecRfc, 72, 1) = "1" AndAlso mbol5000 Then
            ' ReDim (10) gives 11 empty slots, 0 to 10, discarding any totals from an earlier run.
            ReDim mGlobalByPaymentsVec(10)
            ReDim mGlobalPaymentsTotals(10)
            mBolGlobalByPayments = True
            GroupBox2.Visible = True
            ' By the labels placed beside them, cash (91) and cards (92) start included and
            ' credits (93) does not.
            chk91.Checked = True
            chk92.Checked = True
        Else
            ' Without this flag, or without mbol5000, the boxes stay hidden, mBolGlobalByPayments
            ' is False, and the checkboxes keep their designer state, all unchecked.
            GroupBox2.Visible = False
            mBolGlobalByPayments = False
        End If

        ' This mode shows, checks and locks both options whatever the flags or mbol5000 say, so
        ' the Visible tests below always pass.
        If mMet = 4 Then
            ChkGlobalSameDay.Visible = True
            ChkGlobalCashier.Visible = True
            If ChkGlobalSameDay.Visible Then
                ChkGlobalSameDay.Checked = True
            End If
            If ChkGlobalCashier.Visible Then
                ChkGlobalCashier.Checked = True
            End If
            ChkGlobalSameDay.Enabled = False
            ChkGlobalCashier.Enabled = False
        End If

        ' The automatic run overrides the pre-checks from flag 71 and reads its location, payments
        ' and same-day choice from the mMet settings instead.
        If mMet = 2 Then
            ChkGlobalSameDay.Checked = False
            mBolGlobalSameDay = False
            ChkGlobalCashier.Checked = False
            mBolGlobalCashier = False
            dtpFecha.Value = Today.AddDays(-1)
            If Mid(mVecRfc, 49, 1) = "1" Then
                If mbol5000 Then
                    ' 999999 keeps the default location. mLoc is not reassigned here.
                    If mMetLoc <> 999999 Then
                        cmbLoc.Text = mMetLoc.ToString
                    End If
                End If
            End If
            If Mid(mVecRfc, 72, 1) = "1" Then
                If mbol5000 Then
                    ' All three are cleared first, so an empty list includes no payment type. For
                    ' example, " 91, 93" checks 91 and 93; blanks are trimmed and unknown codes
                    ' ignored.
                    chk91.Checked = False
                    chk92.Checked = False
                    chk93.Checked = False
                    Dim pment As String
                    Dim curPayment As String
                    ' pagos was split before the boxes were touched; an empty setting splits into
                    ' one empty item, which falls to Case Else and leaves all three unchecked.
                    For Each pmentVar As String In pagos
                        pment = pmentVar
                        curPayment = pment.Trim
                        Select Case curPayment
                            Case "91"
                                chk91.Checked = True
                            Case "92"
                                chk92.Checked = True
                            Case "93"
                                chk93.Checked = True
                            Case Else
                        End Select
                    Next
                    ' The same-day choice from mMetBolToday is applied only inside this flag-72
                    ' branch, so without that flag mBolGlobalSameDay stays False as set above.
                    If mMetBolToday Then
                        ChkGlobalSameDay.Checked = True
                        mBolGlobalSameDay = True
                    End If
                End If
            End If
            ' Every option the run depends on must be set before this call. The locks applied
            ' below only change Enabled, not the checked values.
            Iniciar_Proceso()
        End If

        ' Resize comes before centering so the form is centered at its new size; on an automatic
        ' run these steps happen only after Iniciar_Proceso has returned.
        Dim oSize As New claseResizeForm
        oSize.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()
        ' clase_ExhibeLogo is called before the logo and icon properties are read below.
        Dim oSkin As New claseLogoSierra
        oSkin.clase_ExhibeLogo()
        ' If the logo or icon can't be loaded, the designer image and default icon stay.
        Try
            Me.PicLogo.Image = oSkin.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = oSkin.clase_icon
        Catch ex As Exception
        End Try

        ' Locks cash and cards at whatever value was set above.
        If Mid(mVecRfc, 78, 1) = "1" Then
            ' The credits box chk93 is left editable by this flag.
            chk91.Enabled = False
            chk92.Enabled = False
        End If

        ' Locks the cashier option even when mbol5000 kept it unchecked.
        If Mid(mVecRfc, 71, 1) = "1" Then
            ChkGlobalCashier.Enabled = False
        End If

    End Sub

End Class
