Partial Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    Friend WithEvents ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValidarRfcEInformaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValidarcorreoElectrónicoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValidarComprobanteFiscalDigitalPorInternetEnSATToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PortalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AuditoriaDeFacturaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegistrarDllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents chkIva As System.Windows.Forms.CheckBox
    Friend WithEvents AyudaComoVerificarRfcEnSATToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerificarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerificarConexiónAinternetToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerificarXMLToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnProp As System.Windows.Forms.Button
End Class
