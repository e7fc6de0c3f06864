<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKio_Procesando
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents lblLinea2 As System.Windows.Forms.Label
    Friend WithEvents lblLinea3 As System.Windows.Forms.Label

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitulo = New System.Windows.Forms.Label
        Me.lblLinea2 = New System.Windows.Forms.Label
        Me.lblLinea3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblTitulo
        '
        Me.lblTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitulo.Location = New System.Drawing.Point(12, 16)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(456, 28)
        Me.lblTitulo.TabIndex = 0
        Me.lblTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLinea2
        '
        Me.lblLinea2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblLinea2.Location = New System.Drawing.Point(12, 56)
        Me.lblLinea2.Name = "lblLinea2"
        Me.lblLinea2.Size = New System.Drawing.Size(456, 24)
        Me.lblLinea2.TabIndex = 1
        Me.lblLinea2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLinea3
        '
        Me.lblLinea3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblLinea3.Location = New System.Drawing.Point(12, 88)
        Me.lblLinea3.Name = "lblLinea3"
        Me.lblLinea3.Size = New System.Drawing.Size(456, 24)
        Me.lblLinea3.TabIndex = 2
        Me.lblLinea3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmKio_Procesando
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(480, 130)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblTitulo)
        Me.Controls.Add(Me.lblLinea2)
        Me.Controls.Add(Me.lblLinea3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "frmKio_Procesando"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kiosco de Facturación"
        Me.ResumeLayout(False)

    End Sub

End Class
