Partial Class frmRfc_MantParametros
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ParametrosToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents AUdFacSatToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents AuditoriaFacturacionToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MétodoDePagoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltaDePlusClaveDeProductosSATToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltaDeSkusClaveDeProductosSATToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltaDeeventosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltaDeRFCEnbancosSATToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigurarPólizaContableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TablaParaAplicaciónContableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SóloPersonalAutorizadoDeSierraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents chkNoCanCxc As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents chkValPag As System.Windows.Forms.CheckBox
    Friend WithEvents chkSumPro As System.Windows.Forms.CheckBox
End Class
