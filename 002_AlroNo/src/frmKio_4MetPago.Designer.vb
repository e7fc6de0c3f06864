<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKio_4MetPago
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKio_4MetPago))
        Me.fraNum = New System.Windows.Forms.GroupBox
        Me.btnBack = New System.Windows.Forms.Button
        Me.btn0 = New System.Windows.Forms.Button
        Me.btn9 = New System.Windows.Forms.Button
        Me.btn8 = New System.Windows.Forms.Button
        Me.btn7 = New System.Windows.Forms.Button
        Me.btn6 = New System.Windows.Forms.Button
        Me.btn5 = New System.Windows.Forms.Button
        Me.btn4 = New System.Windows.Forms.Button
        Me.btn3 = New System.Windows.Forms.Button
        Me.btn2 = New System.Windows.Forms.Button
        Me.btn1 = New System.Windows.Forms.Button
        Me.btnSiguiente = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNum = New ControlTextBoxStringNup.clase_TextBoxStringNup
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.picLogoCli = New System.Windows.Forms.PictureBox
        Me.lblEmpresa = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnEfe = New System.Windows.Forms.Button
        Me.btnTar = New System.Windows.Forms.Button
        Me.btnNoi = New System.Windows.Forms.Button
        Me.btnTra = New System.Windows.Forms.Button
        Me.btnChe = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.fraDig = New System.Windows.Forms.GroupBox
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnDeb = New System.Windows.Forms.Button
        Me.fraNum.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.picLogoCli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.fraDig.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraNum
        '
        Me.fraNum.Controls.Add(Me.btnBack)
        Me.fraNum.Controls.Add(Me.btn0)
        Me.fraNum.Controls.Add(Me.btn9)
        Me.fraNum.Controls.Add(Me.btn8)
        Me.fraNum.Controls.Add(Me.btn7)
        Me.fraNum.Controls.Add(Me.btn6)
        Me.fraNum.Controls.Add(Me.btn5)
        Me.fraNum.Controls.Add(Me.btn4)
        Me.fraNum.Controls.Add(Me.btn3)
        Me.fraNum.Controls.Add(Me.btn2)
        Me.fraNum.Controls.Add(Me.btn1)
        Me.fraNum.Location = New System.Drawing.Point(733, 191)
        Me.fraNum.Name = "fraNum"
        Me.fraNum.Size = New System.Drawing.Size(206, 276)
        Me.fraNum.TabIndex = 1
        Me.fraNum.TabStop = False
        '
        'btnBack
        '
        Me.btnBack.BackgroundImage = CType(resources.GetObject("btnBack.BackgroundImage"), System.Drawing.Image)
        Me.btnBack.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnBack.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Image = CType(resources.GetObject("btnBack.Image"), System.Drawing.Image)
        Me.btnBack.Location = New System.Drawing.Point(70, 204)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(130, 65)
        Me.btnBack.TabIndex = 10
        '
        'btn0
        '
        Me.btn0.BackgroundImage = CType(resources.GetObject("btn0.BackgroundImage"), System.Drawing.Image)
        Me.btn0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn0.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn0.Location = New System.Drawing.Point(5, 204)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(65, 65)
        Me.btn0.TabIndex = 10
        Me.btn0.Text = "0"
        '
        'btn9
        '
        Me.btn9.BackgroundImage = CType(resources.GetObject("btn9.BackgroundImage"), System.Drawing.Image)
        Me.btn9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn9.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn9.Location = New System.Drawing.Point(135, 139)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(65, 65)
        Me.btn9.TabIndex = 9
        Me.btn9.Text = "9"
        '
        'btn8
        '
        Me.btn8.BackgroundImage = CType(resources.GetObject("btn8.BackgroundImage"), System.Drawing.Image)
        Me.btn8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn8.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn8.Location = New System.Drawing.Point(70, 139)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(65, 65)
        Me.btn8.TabIndex = 8
        Me.btn8.Text = "8"
        '
        'btn7
        '
        Me.btn7.BackgroundImage = CType(resources.GetObject("btn7.BackgroundImage"), System.Drawing.Image)
        Me.btn7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn7.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn7.Location = New System.Drawing.Point(5, 139)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(65, 65)
        Me.btn7.TabIndex = 7
        Me.btn7.Text = "7"
        '
        'btn6
        '
        Me.btn6.BackgroundImage = CType(resources.GetObject("btn6.BackgroundImage"), System.Drawing.Image)
        Me.btn6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn6.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn6.Location = New System.Drawing.Point(135, 74)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(65, 65)
        Me.btn6.TabIndex = 6
        Me.btn6.Text = "6"
        '
        'btn5
        '
        Me.btn5.BackgroundImage = CType(resources.GetObject("btn5.BackgroundImage"), System.Drawing.Image)
        Me.btn5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn5.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn5.Location = New System.Drawing.Point(70, 74)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(65, 65)
        Me.btn5.TabIndex = 5
        Me.btn5.Text = "5"
        '
        'btn4
        '
        Me.btn4.BackgroundImage = CType(resources.GetObject("btn4.BackgroundImage"), System.Drawing.Image)
        Me.btn4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn4.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn4.Location = New System.Drawing.Point(5, 74)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(65, 65)
        Me.btn4.TabIndex = 4
        Me.btn4.Text = "4"
        '
        'btn3
        '
        Me.btn3.BackgroundImage = CType(resources.GetObject("btn3.BackgroundImage"), System.Drawing.Image)
        Me.btn3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn3.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn3.Location = New System.Drawing.Point(135, 9)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(65, 65)
        Me.btn3.TabIndex = 3
        Me.btn3.Text = "3"
        '
        'btn2
        '
        Me.btn2.BackgroundImage = CType(resources.GetObject("btn2.BackgroundImage"), System.Drawing.Image)
        Me.btn2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn2.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn2.Location = New System.Drawing.Point(70, 9)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(65, 65)
        Me.btn2.TabIndex = 2
        Me.btn2.Text = "2"
        '
        'btn1
        '
        Me.btn1.BackgroundImage = CType(resources.GetObject("btn1.BackgroundImage"), System.Drawing.Image)
        Me.btn1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn1.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn1.Location = New System.Drawing.Point(5, 9)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(65, 65)
        Me.btn1.TabIndex = 1
        Me.btn1.Text = "1"
        '
        'btnSiguiente
        '
        Me.btnSiguiente.BackgroundImage = CType(resources.GetObject("btnSiguiente.BackgroundImage"), System.Drawing.Image)
        Me.btnSiguiente.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSiguiente.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSiguiente.Image = CType(resources.GetObject("btnSiguiente.Image"), System.Drawing.Image)
        Me.btnSiguiente.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSiguiente.Location = New System.Drawing.Point(522, 544)
        Me.btnSiguiente.Name = "btnSiguiente"
        Me.btnSiguiente.Size = New System.Drawing.Size(148, 68)
        Me.btnSiguiente.TabIndex = 1
        Me.btnSiguiente.Text = "Continuar"
        Me.btnSiguiente.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSiguiente.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(272, 113)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(456, 33)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "SELECCIONAR METODO DE PAGO"
        '
        'txtNum
        '
        Me.txtNum.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNum.Location = New System.Drawing.Point(101, 52)
        Me.txtNum.MaxLength = 4
        Me.txtNum.Name = "txtNum"
        Me.txtNum.Size = New System.Drawing.Size(77, 35)
        Me.txtNum.TabIndex = 0
        Me.txtNum.Text = "9999"
        Me.txtNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.picLogoCli)
        Me.GroupBox3.Controls.Add(Me.lblEmpresa)
        Me.GroupBox3.Controls.Add(Me.PictureBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(976, 110)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'picLogoCli
        '
        Me.picLogoCli.Image = CType(resources.GetObject("picLogoCli.Image"), System.Drawing.Image)
        Me.picLogoCli.Location = New System.Drawing.Point(811, 11)
        Me.picLogoCli.Name = "picLogoCli"
        Me.picLogoCli.Size = New System.Drawing.Size(159, 92)
        Me.picLogoCli.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLogoCli.TabIndex = 14
        Me.picLogoCli.TabStop = False
        '
        'lblEmpresa
        '
        Me.lblEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpresa.Location = New System.Drawing.Point(165, 70)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(640, 33)
        Me.lblEmpresa.TabIndex = 11
        Me.lblEmpresa.Text = "Label2"
        Me.lblEmpresa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(241, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(495, 48)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(13, 629)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(64, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 10
        Me.PictureBox2.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnDeb)
        Me.GroupBox4.Controls.Add(Me.btnEfe)
        Me.GroupBox4.Controls.Add(Me.btnTar)
        Me.GroupBox4.Location = New System.Drawing.Point(359, 191)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(300, 190)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        '
        'btnEfe
        '
        Me.btnEfe.BackgroundImage = CType(resources.GetObject("btnEfe.BackgroundImage"), System.Drawing.Image)
        Me.btnEfe.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnEfe.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEfe.Location = New System.Drawing.Point(29, 19)
        Me.btnEfe.Name = "btnEfe"
        Me.btnEfe.Size = New System.Drawing.Size(241, 51)
        Me.btnEfe.TabIndex = 14
        Me.btnEfe.Text = "EFECTIVO"
        Me.btnEfe.UseVisualStyleBackColor = True
        '
        'btnTar
        '
        Me.btnTar.BackgroundImage = CType(resources.GetObject("btnTar.BackgroundImage"), System.Drawing.Image)
        Me.btnTar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnTar.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTar.Location = New System.Drawing.Point(29, 71)
        Me.btnTar.Name = "btnTar"
        Me.btnTar.Size = New System.Drawing.Size(241, 51)
        Me.btnTar.TabIndex = 15
        Me.btnTar.Text = "TARJETA CREDITO"
        Me.btnTar.UseVisualStyleBackColor = True
        '
        'btnNoi
        '
        Me.btnNoi.BackgroundImage = CType(resources.GetObject("btnNoi.BackgroundImage"), System.Drawing.Image)
        Me.btnNoi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnNoi.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNoi.Location = New System.Drawing.Point(67, 336)
        Me.btnNoi.Name = "btnNoi"
        Me.btnNoi.Size = New System.Drawing.Size(241, 51)
        Me.btnNoi.TabIndex = 18
        Me.btnNoi.Text = "OTROS"
        Me.btnNoi.UseVisualStyleBackColor = True
        Me.btnNoi.Visible = False
        '
        'btnTra
        '
        Me.btnTra.BackgroundImage = CType(resources.GetObject("btnTra.BackgroundImage"), System.Drawing.Image)
        Me.btnTra.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnTra.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTra.Location = New System.Drawing.Point(67, 279)
        Me.btnTra.Name = "btnTra"
        Me.btnTra.Size = New System.Drawing.Size(241, 51)
        Me.btnTra.TabIndex = 17
        Me.btnTra.Text = "TRANSFERENCIA"
        Me.btnTra.UseVisualStyleBackColor = True
        Me.btnTra.Visible = False
        '
        'btnChe
        '
        Me.btnChe.BackgroundImage = CType(resources.GetObject("btnChe.BackgroundImage"), System.Drawing.Image)
        Me.btnChe.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnChe.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChe.Location = New System.Drawing.Point(67, 222)
        Me.btnChe.Name = "btnChe"
        Me.btnChe.Size = New System.Drawing.Size(241, 51)
        Me.btnChe.TabIndex = 16
        Me.btnChe.Text = "CHEQUE"
        Me.btnChe.UseVisualStyleBackColor = True
        Me.btnChe.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(278, 33)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "4 ULTIMOS DIGITOS"
        '
        'fraDig
        '
        Me.fraDig.Controls.Add(Me.Label2)
        Me.fraDig.Controls.Add(Me.txtNum)
        Me.fraDig.Location = New System.Drawing.Point(359, 413)
        Me.fraDig.Name = "fraDig"
        Me.fraDig.Size = New System.Drawing.Size(300, 99)
        Me.fraDig.TabIndex = 12
        Me.fraDig.TabStop = False
        '
        'btnCancelar
        '
        Me.btnCancelar.BackgroundImage = CType(resources.GetObject("btnCancelar.BackgroundImage"), System.Drawing.Image)
        Me.btnCancelar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.Location = New System.Drawing.Point(334, 544)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(148, 68)
        Me.btnCancelar.TabIndex = 13
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnDeb
        '
        Me.btnDeb.BackgroundImage = CType(resources.GetObject("btnDeb.BackgroundImage"), System.Drawing.Image)
        Me.btnDeb.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDeb.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeb.Location = New System.Drawing.Point(29, 123)
        Me.btnDeb.Name = "btnDeb"
        Me.btnDeb.Size = New System.Drawing.Size(241, 51)
        Me.btnDeb.TabIndex = 16
        Me.btnDeb.Text = "TARJETA DEBITO"
        Me.btnDeb.UseVisualStyleBackColor = True
        '
        'frmKio_4MetPago
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 667)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnNoi)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnTra)
        Me.Controls.Add(Me.fraDig)
        Me.Controls.Add(Me.btnChe)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.btnSiguiente)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.fraNum)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "frmKio_4MetPago"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KIOSCO DE FACTURACION  - METODO DE PAGO"
        Me.fraNum.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.picLogoCli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.fraDig.ResumeLayout(False)
        Me.fraDig.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fraNum As System.Windows.Forms.GroupBox
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btn0 As System.Windows.Forms.Button
    Friend WithEvents btn9 As System.Windows.Forms.Button
    Friend WithEvents btn8 As System.Windows.Forms.Button
    Friend WithEvents btn7 As System.Windows.Forms.Button
    Friend WithEvents btn6 As System.Windows.Forms.Button
    Friend WithEvents btn5 As System.Windows.Forms.Button
    Friend WithEvents btn4 As System.Windows.Forms.Button
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents btn2 As System.Windows.Forms.Button
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtNum As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnSiguiente As System.Windows.Forms.Button
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents fraDig As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnEfe As System.Windows.Forms.Button
    Friend WithEvents btnTar As System.Windows.Forms.Button
    Friend WithEvents btnNoi As System.Windows.Forms.Button
    Friend WithEvents btnTra As System.Windows.Forms.Button
    Friend WithEvents btnChe As System.Windows.Forms.Button
    Friend WithEvents picLogoCli As System.Windows.Forms.PictureBox
    Friend WithEvents btnDeb As System.Windows.Forms.Button
End Class
