Partial Class frmRfc_CancelarFactura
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

    Private components As System.ComponentModel.IContainer
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents cmnuConsultarFactura As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblCiudad As System.Windows.Forms.Label
    Friend WithEvents lblColonia As System.Windows.Forms.Label
    Friend WithEvents lblDireccion As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmnuFactura As System.Windows.Forms.ContextMenu
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents lblFolio As System.Windows.Forms.Label
    Friend WithEvents lblPropina As System.Windows.Forms.Label
    Friend WithEvents lblReferencia As System.Windows.Forms.Label
    Friend WithEvents PicFacEle As System.Windows.Forms.PictureBox
    Friend WithEvents lblUuid As System.Windows.Forms.Label
    Friend WithEvents lblCertSat As System.Windows.Forms.Label
    Friend WithEvents lblUsuPac As System.Windows.Forms.Label
    Friend WithEvents lblDemo As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents lblSubtotal As System.Windows.Forms.Label
    Friend WithEvents lblRetIva As System.Windows.Forms.Label
    Friend WithEvents lblRetIvaTit As System.Windows.Forms.Label
    Friend WithEvents lblRetIsr As System.Windows.Forms.Label
    Friend WithEvents lblRetIsrTit As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lblTotalTit As System.Windows.Forms.Label
    Friend WithEvents LblIvaTit As System.Windows.Forms.Label
    Friend WithEvents SubTotal As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTextBoxColumnNoActiveCell1 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumnNoActiveCell2 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumnNoActiveCell3 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn1 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumnNoActiveCell4 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumnNoActiveCell5 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblPorcIva As System.Windows.Forms.Label
    Friend WithEvents fraIsrIva As System.Windows.Forms.GroupBox
    Friend WithEvents fraPropFol As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CancelarFacToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelarSatToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ConsultarFacturasSatToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents InstructivoToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ConsultarPdfStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VerificarCnxToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents AgregarCanceladoToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents CancelarRepToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents AuditoriaToolStripButton1 As System.Windows.Forms.ToolStripButton
End Class
