<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_ManEstFacSit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRfc_ManEstFacSit))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblNumMos = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblNumKio = New System.Windows.Forms.Label
        Me.lblNumWeb = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.lblNumTot = New System.Windows.Forms.Label
        Me.lblImpTot = New System.Windows.Forms.Label
        Me.lblImpWeb = New System.Windows.Forms.Label
        Me.lblImpKio = New System.Windows.Forms.Label
        Me.lblImpMos = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblPorWeb = New System.Windows.Forms.Label
        Me.lblPorKio = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblPorMos = New System.Windows.Forms.Label
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(9, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Mostrador"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(9, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Kiosco"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(9, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 18)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Web"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNumMos
        '
        Me.lblNumMos.Location = New System.Drawing.Point(109, 34)
        Me.lblNumMos.Name = "lblNumMos"
        Me.lblNumMos.Size = New System.Drawing.Size(64, 18)
        Me.lblNumMos.TabIndex = 4
        Me.lblNumMos.Text = "999,999"
        Me.lblNumMos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(109, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 18)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Facturas"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNumKio
        '
        Me.lblNumKio.Location = New System.Drawing.Point(109, 52)
        Me.lblNumKio.Name = "lblNumKio"
        Me.lblNumKio.Size = New System.Drawing.Size(64, 18)
        Me.lblNumKio.TabIndex = 6
        Me.lblNumKio.Text = "999,999"
        Me.lblNumKio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNumWeb
        '
        Me.lblNumWeb.Location = New System.Drawing.Point(109, 70)
        Me.lblNumWeb.Name = "lblNumWeb"
        Me.lblNumWeb.Size = New System.Drawing.Size(64, 18)
        Me.lblNumWeb.TabIndex = 7
        Me.lblNumWeb.Text = "999,999"
        Me.lblNumWeb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.lblNumTot)
        Me.GroupBox1.Controls.Add(Me.lblImpTot)
        Me.GroupBox1.Controls.Add(Me.lblImpWeb)
        Me.GroupBox1.Controls.Add(Me.lblImpKio)
        Me.GroupBox1.Controls.Add(Me.lblImpMos)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.lblPorWeb)
        Me.GroupBox1.Controls.Add(Me.lblPorKio)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.lblPorMos)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lblNumWeb)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblNumKio)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblNumMos)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(339, 123)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'Label18
        '
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(9, 88)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(100, 18)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "Total"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNumTot
        '
        Me.lblNumTot.ForeColor = System.Drawing.Color.Blue
        Me.lblNumTot.Location = New System.Drawing.Point(109, 88)
        Me.lblNumTot.Name = "lblNumTot"
        Me.lblNumTot.Size = New System.Drawing.Size(64, 18)
        Me.lblNumTot.TabIndex = 17
        Me.lblNumTot.Text = "999,999"
        Me.lblNumTot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblImpTot
        '
        Me.lblImpTot.ForeColor = System.Drawing.Color.Blue
        Me.lblImpTot.Location = New System.Drawing.Point(241, 88)
        Me.lblImpTot.Name = "lblImpTot"
        Me.lblImpTot.Size = New System.Drawing.Size(88, 18)
        Me.lblImpTot.TabIndex = 16
        Me.lblImpTot.Text = "999,999.99"
        Me.lblImpTot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblImpWeb
        '
        Me.lblImpWeb.Location = New System.Drawing.Point(241, 70)
        Me.lblImpWeb.Name = "lblImpWeb"
        Me.lblImpWeb.Size = New System.Drawing.Size(88, 18)
        Me.lblImpWeb.TabIndex = 15
        Me.lblImpWeb.Text = "999,999.99"
        Me.lblImpWeb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblImpKio
        '
        Me.lblImpKio.Location = New System.Drawing.Point(241, 52)
        Me.lblImpKio.Name = "lblImpKio"
        Me.lblImpKio.Size = New System.Drawing.Size(88, 18)
        Me.lblImpKio.TabIndex = 14
        Me.lblImpKio.Text = "999,999.99"
        Me.lblImpKio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblImpMos
        '
        Me.lblImpMos.Location = New System.Drawing.Point(241, 34)
        Me.lblImpMos.Name = "lblImpMos"
        Me.lblImpMos.Size = New System.Drawing.Size(88, 18)
        Me.lblImpMos.TabIndex = 13
        Me.lblImpMos.Text = "999,999.99"
        Me.lblImpMos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(241, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 18)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Importe"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPorWeb
        '
        Me.lblPorWeb.Location = New System.Drawing.Point(173, 70)
        Me.lblPorWeb.Name = "lblPorWeb"
        Me.lblPorWeb.Size = New System.Drawing.Size(47, 18)
        Me.lblPorWeb.TabIndex = 11
        Me.lblPorWeb.Text = "100.0%"
        Me.lblPorWeb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPorKio
        '
        Me.lblPorKio.Location = New System.Drawing.Point(173, 52)
        Me.lblPorKio.Name = "lblPorKio"
        Me.lblPorKio.Size = New System.Drawing.Size(47, 18)
        Me.lblPorKio.TabIndex = 10
        Me.lblPorKio.Text = "100.0%"
        Me.lblPorKio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(173, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 18)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "%"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPorMos
        '
        Me.lblPorMos.Location = New System.Drawing.Point(173, 34)
        Me.lblPorMos.Name = "lblPorMos"
        Me.lblPorMos.Size = New System.Drawing.Size(47, 18)
        Me.lblPorMos.TabIndex = 8
        Me.lblPorMos.Text = "100.0%"
        Me.lblPorMos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(12, 191)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 206
        Me.PicLogo.TabStop = False
        '
        'frmRfc_ManEstFacSit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(361, 224)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRfc_ManEstFacSit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Estadística de Facturación por Sitio"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblNumMos As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblNumKio As System.Windows.Forms.Label
    Friend WithEvents lblNumWeb As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblImpMos As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblPorWeb As System.Windows.Forms.Label
    Friend WithEvents lblPorKio As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblPorMos As System.Windows.Forms.Label
    Friend WithEvents lblImpWeb As System.Windows.Forms.Label
    Friend WithEvents lblImpKio As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblNumTot As System.Windows.Forms.Label
    Friend WithEvents lblImpTot As System.Windows.Forms.Label
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
End Class
