<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_ManEmail2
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_ManEmail2))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnCli = New System.Windows.Forms.Button()
        Me.txtCopia = New ControlTextBoxString.clase_TextBoxString()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPara = New ControlTextBoxString.clase_TextBoxString()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMensaje = New ControlTextBoxString.clase_TextBoxString()
        Me.txtAsunto = New ControlTextBoxString.clase_TextBoxString()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblPdf = New System.Windows.Forms.Label()
        Me.lblXml = New System.Windows.Forms.Label()
        Me.btnEnviar = New System.Windows.Forms.Button()
        Me.btnXml = New System.Windows.Forms.Button()
        Me.btnPdf = New System.Windows.Forms.Button()
        Me.btnEnviar2 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnCli)
        Me.GroupBox3.Controls.Add(Me.txtCopia)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.txtPara)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtMensaje)
        Me.GroupBox3.Controls.Add(Me.txtAsunto)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 47)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(512, 232)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Receptor"
        '
        'btnCli
        '
        Me.btnCli.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCli.Image = CType(resources.GetObject("btnCli.Image"), System.Drawing.Image)
        Me.btnCli.Location = New System.Drawing.Point(8, 41)
        Me.btnCli.Name = "btnCli"
        Me.btnCli.Size = New System.Drawing.Size(31, 26)
        Me.btnCli.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.btnCli, "Consultar Clientes")
        Me.btnCli.UseVisualStyleBackColor = True
        '
        'txtCopia
        '
        Me.txtCopia.Location = New System.Drawing.Point(283, 44)
        Me.txtCopia.MaxLength = 80
        Me.txtCopia.Name = "txtCopia"
        Me.txtCopia.Size = New System.Drawing.Size(222, 20)
        Me.txtCopia.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCopia, "Copia Para:  Correo Electrónico")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(283, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(222, 15)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Copia Para:  Correo Electrónico"
        Me.ToolTip1.SetToolTip(Me.Label1, "Copia Para:  Correo Electrónico")
        '
        'txtPara
        '
        Me.txtPara.Location = New System.Drawing.Point(45, 44)
        Me.txtPara.MaxLength = 80
        Me.txtPara.Name = "txtPara"
        Me.txtPara.Size = New System.Drawing.Size(232, 20)
        Me.txtPara.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtPara, "Para:  Correo Electrónico")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(45, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(232, 15)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Para:  Correo Electrónico"
        Me.ToolTip1.SetToolTip(Me.Label4, "Para:  Correo Electrónico")
        '
        'txtMensaje
        '
        Me.txtMensaje.Location = New System.Drawing.Point(9, 147)
        Me.txtMensaje.Multiline = True
        Me.txtMensaje.Name = "txtMensaje"
        Me.txtMensaje.Size = New System.Drawing.Size(496, 73)
        Me.txtMensaje.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtMensaje, "Descripción del mensaje")
        '
        'txtAsunto
        '
        Me.txtAsunto.Location = New System.Drawing.Point(8, 97)
        Me.txtAsunto.MaxLength = 80
        Me.txtAsunto.Name = "txtAsunto"
        Me.txtAsunto.Size = New System.Drawing.Size(497, 20)
        Me.txtAsunto.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtAsunto, "Descripción del asunto")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(9, 129)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(497, 15)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Descripción del Mensaje"
        Me.ToolTip1.SetToolTip(Me.Label5, "Descripción del mensaje")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(497, 15)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Descripción del Asunto"
        Me.ToolTip1.SetToolTip(Me.Label3, "Descripción del asunto")
        '
        'lblPdf
        '
        Me.lblPdf.Location = New System.Drawing.Point(43, 20)
        Me.lblPdf.Name = "lblPdf"
        Me.lblPdf.Size = New System.Drawing.Size(465, 24)
        Me.lblPdf.TabIndex = 17
        Me.lblPdf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblPdf, "Factura Pdf")
        '
        'lblXml
        '
        Me.lblXml.Location = New System.Drawing.Point(43, 48)
        Me.lblXml.Name = "lblXml"
        Me.lblXml.Size = New System.Drawing.Size(465, 24)
        Me.lblXml.TabIndex = 18
        Me.lblXml.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblXml, "Factura Xml")
        '
        'btnEnviar
        '
        Me.btnEnviar.Image = CType(resources.GetObject("btnEnviar.Image"), System.Drawing.Image)
        Me.btnEnviar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnviar.Location = New System.Drawing.Point(443, 404)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(71, 32)
        Me.btnEnviar.TabIndex = 69
        Me.btnEnviar.Text = "Enviar"
        Me.btnEnviar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnEnviar, "Enviar correo")
        Me.btnEnviar.UseVisualStyleBackColor = True
        '
        'btnXml
        '
        Me.btnXml.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnXml.Location = New System.Drawing.Point(6, 48)
        Me.btnXml.Name = "btnXml"
        Me.btnXml.Size = New System.Drawing.Size(31, 26)
        Me.btnXml.TabIndex = 16
        Me.btnXml.Text = "Xml"
        Me.ToolTip1.SetToolTip(Me.btnXml, "Consultar factura Xml")
        Me.btnXml.UseVisualStyleBackColor = True
        '
        'btnPdf
        '
        Me.btnPdf.Image = CType(resources.GetObject("btnPdf.Image"), System.Drawing.Image)
        Me.btnPdf.Location = New System.Drawing.Point(6, 19)
        Me.btnPdf.Name = "btnPdf"
        Me.btnPdf.Size = New System.Drawing.Size(31, 26)
        Me.btnPdf.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.btnPdf, "Consulta factura Pdf")
        Me.btnPdf.UseVisualStyleBackColor = True
        '
        'btnEnviar2
        '
        Me.btnEnviar2.Image = CType(resources.GetObject("btnEnviar2.Image"), System.Drawing.Image)
        Me.btnEnviar2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnviar2.Location = New System.Drawing.Point(137, 401)
        Me.btnEnviar2.Name = "btnEnviar2"
        Me.btnEnviar2.Size = New System.Drawing.Size(71, 32)
        Me.btnEnviar2.TabIndex = 72
        Me.btnEnviar2.Text = "Enviar"
        Me.btnEnviar2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnEnviar2, "Enviar correo")
        Me.btnEnviar2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblXml)
        Me.GroupBox1.Controls.Add(Me.lblPdf)
        Me.GroupBox1.Controls.Add(Me.btnXml)
        Me.GroupBox1.Controls.Add(Me.btnPdf)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 294)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(515, 86)
        Me.GroupBox1.TabIndex = 68
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Archivos adjuntos"
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(277, 404)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(130, 29)
        Me.PictureBox1.TabIndex = 70
        Me.PictureBox1.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(536, 44)
        Me.ToolStrip1.TabIndex = 193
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
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(15, 411)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 236
        Me.PicLogo.TabStop = False
        '
        'frmRfc_ManEmail2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 460)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.btnEnviar2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnEnviar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "frmRfc_ManEmail2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Facturación - ReEnviar Documentos a Clientes"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMensaje As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtAsunto As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCopia As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPara As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPdf As System.Windows.Forms.Label
    Friend WithEvents btnXml As System.Windows.Forms.Button
    Friend WithEvents btnPdf As System.Windows.Forms.Button
    Friend WithEvents lblXml As System.Windows.Forms.Label
    Friend WithEvents btnEnviar As System.Windows.Forms.Button
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnCli As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnEnviar2 As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PicLogo As PictureBox
End Class
