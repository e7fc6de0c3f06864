<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_AltaMetPag
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_AltaMetPag))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkNA = New System.Windows.Forms.CheckBox
        Me.lblMetPag = New System.Windows.Forms.Label
        Me.chk08 = New System.Windows.Forms.CheckBox
        Me.chk06 = New System.Windows.Forms.CheckBox
        Me.chk05 = New System.Windows.Forms.CheckBox
        Me.chk99 = New System.Windows.Forms.CheckBox
        Me.chk29 = New System.Windows.Forms.CheckBox
        Me.chk03 = New System.Windows.Forms.CheckBox
        Me.chk02 = New System.Windows.Forms.CheckBox
        Me.chk28 = New System.Windows.Forms.CheckBox
        Me.chk04 = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chk01 = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnBorrar = New System.Windows.Forms.Button
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkNA)
        Me.GroupBox1.Controls.Add(Me.lblMetPag)
        Me.GroupBox1.Controls.Add(Me.chk08)
        Me.GroupBox1.Controls.Add(Me.chk06)
        Me.GroupBox1.Controls.Add(Me.chk05)
        Me.GroupBox1.Controls.Add(Me.chk99)
        Me.GroupBox1.Controls.Add(Me.chk29)
        Me.GroupBox1.Controls.Add(Me.chk03)
        Me.GroupBox1.Controls.Add(Me.chk02)
        Me.GroupBox1.Controls.Add(Me.chk28)
        Me.GroupBox1.Controls.Add(Me.chk04)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chk01)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 346)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'chkNA
        '
        Me.chkNA.AutoSize = True
        Me.chkNA.Location = New System.Drawing.Point(19, 289)
        Me.chkNA.Name = "chkNA"
        Me.chkNA.Size = New System.Drawing.Size(93, 17)
        Me.chkNA.TabIndex = 12
        Me.chkNA.Text = "NA  No Aplica"
        Me.chkNA.UseVisualStyleBackColor = True
        '
        'lblMetPag
        '
        Me.lblMetPag.AutoSize = True
        Me.lblMetPag.ForeColor = System.Drawing.Color.Red
        Me.lblMetPag.Location = New System.Drawing.Point(36, 319)
        Me.lblMetPag.Name = "lblMetPag"
        Me.lblMetPag.Size = New System.Drawing.Size(19, 13)
        Me.lblMetPag.TabIndex = 11
        Me.lblMetPag.Text = "01"
        Me.ToolTip1.SetToolTip(Me.lblMetPag, "Método de Pago")
        '
        'chk08
        '
        Me.chk08.AutoSize = True
        Me.chk08.Location = New System.Drawing.Point(19, 266)
        Me.chk08.Name = "chk08"
        Me.chk08.Size = New System.Drawing.Size(136, 17)
        Me.chk08.TabIndex = 10
        Me.chk08.Text = "08  Vales de Despensa"
        Me.chk08.UseVisualStyleBackColor = True
        '
        'chk06
        '
        Me.chk06.AutoSize = True
        Me.chk06.Location = New System.Drawing.Point(19, 243)
        Me.chk06.Name = "chk06"
        Me.chk06.Size = New System.Drawing.Size(131, 17)
        Me.chk06.TabIndex = 9
        Me.chk06.Text = "06  Dinero Electrónico"
        Me.chk06.UseVisualStyleBackColor = True
        '
        'chk05
        '
        Me.chk05.AutoSize = True
        Me.chk05.Location = New System.Drawing.Point(19, 220)
        Me.chk05.Name = "chk05"
        Me.chk05.Size = New System.Drawing.Size(148, 17)
        Me.chk05.TabIndex = 8
        Me.chk05.Text = "05  Monedero Electrónico"
        Me.chk05.UseVisualStyleBackColor = True
        '
        'chk99
        '
        Me.chk99.AutoSize = True
        Me.chk99.Location = New System.Drawing.Point(19, 197)
        Me.chk99.Name = "chk99"
        Me.chk99.Size = New System.Drawing.Size(69, 17)
        Me.chk99.TabIndex = 7
        Me.chk99.Text = "99  Otros"
        Me.chk99.UseVisualStyleBackColor = True
        '
        'chk29
        '
        Me.chk29.AutoSize = True
        Me.chk29.Location = New System.Drawing.Point(19, 174)
        Me.chk29.Name = "chk29"
        Me.chk29.Size = New System.Drawing.Size(133, 17)
        Me.chk29.TabIndex = 6
        Me.chk29.Text = "29  Tarjeta de Servicio"
        Me.chk29.UseVisualStyleBackColor = True
        '
        'chk03
        '
        Me.chk03.AutoSize = True
        Me.chk03.Location = New System.Drawing.Point(19, 151)
        Me.chk03.Name = "chk03"
        Me.chk03.Size = New System.Drawing.Size(218, 17)
        Me.chk03.TabIndex = 5
        Me.chk03.Text = "03  Transferencia Electrónica de Fondos"
        Me.chk03.UseVisualStyleBackColor = True
        '
        'chk02
        '
        Me.chk02.AutoSize = True
        Me.chk02.Location = New System.Drawing.Point(19, 128)
        Me.chk02.Name = "chk02"
        Me.chk02.Size = New System.Drawing.Size(137, 17)
        Me.chk02.TabIndex = 4
        Me.chk02.Text = "02  Cheque Nominativo"
        Me.chk02.UseVisualStyleBackColor = True
        '
        'chk28
        '
        Me.chk28.AutoSize = True
        Me.chk28.Location = New System.Drawing.Point(19, 105)
        Me.chk28.Name = "chk28"
        Me.chk28.Size = New System.Drawing.Size(126, 17)
        Me.chk28.TabIndex = 3
        Me.chk28.Text = "28  Tarjeta de Débito"
        Me.chk28.UseVisualStyleBackColor = True
        '
        'chk04
        '
        Me.chk04.AutoSize = True
        Me.chk04.Location = New System.Drawing.Point(19, 82)
        Me.chk04.Name = "chk04"
        Me.chk04.Size = New System.Drawing.Size(128, 17)
        Me.chk04.TabIndex = 2
        Me.chk04.Text = "04  Tarjeta de Crédito"
        Me.chk04.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(50, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Asignar Métodos de Pago"
        '
        'chk01
        '
        Me.chk01.AutoSize = True
        Me.chk01.Location = New System.Drawing.Point(19, 59)
        Me.chk01.Name = "chk01"
        Me.chk01.Size = New System.Drawing.Size(83, 17)
        Me.chk01.TabIndex = 0
        Me.chk01.Text = "01  Efectivo"
        Me.chk01.UseVisualStyleBackColor = True
        '
        'btnBorrar
        '
        Me.btnBorrar.Location = New System.Drawing.Point(144, 377)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(63, 32)
        Me.btnBorrar.TabIndex = 175
        Me.btnBorrar.Text = "Borrar"
        Me.ToolTip1.SetToolTip(Me.btnBorrar, "Borrar selecciones")
        Me.btnBorrar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(213, 377)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(63, 32)
        Me.btnAceptar.TabIndex = 174
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(15, 387)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 205
        Me.PicLogo.TabStop = False
        '
        'frmRfc_AltaMetPag
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(288, 421)
        Me.ControlBox = False
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.btnBorrar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_AltaMetPag"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - Métodos de Pago"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chk28 As System.Windows.Forms.CheckBox
    Friend WithEvents chk04 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chk01 As System.Windows.Forms.CheckBox
    Friend WithEvents chk08 As System.Windows.Forms.CheckBox
    Friend WithEvents chk06 As System.Windows.Forms.CheckBox
    Friend WithEvents chk05 As System.Windows.Forms.CheckBox
    Friend WithEvents chk99 As System.Windows.Forms.CheckBox
    Friend WithEvents chk29 As System.Windows.Forms.CheckBox
    Friend WithEvents chk03 As System.Windows.Forms.CheckBox
    Friend WithEvents chk02 As System.Windows.Forms.CheckBox
    Friend WithEvents lblMetPag As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents chkNA As System.Windows.Forms.CheckBox
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
End Class
