Imports ControlTextBoxEntero.clase_TextBoxEntero
Imports ControlTextBoxString.clase_TextBoxString
Imports ControlTextBoxDecimal.clase_TextBoxDecimal
Partial Public Class frmRfc_MantParametros
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"
    Friend WithEvents chkFacEle As System.Windows.Forms.CheckBox
    Friend WithEvents chkCBB As System.Windows.Forms.CheckBox
    Friend WithEvents chkCfdi As System.Windows.Forms.CheckBox
    Friend WithEvents chkHabModFac As System.Windows.Forms.CheckBox
    Friend WithEvents txtAcBan As System.Windows.Forms.TextBox
    Friend WithEvents txtAcIva As System.Windows.Forms.TextBox
    Friend WithEvents txtAcIng As System.Windows.Forms.TextBox
    Friend WithEvents chkCfdiSD As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecIva As System.Windows.Forms.CheckBox
    Friend WithEvents chkUsoCfdi As System.Windows.Forms.CheckBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txtCta As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents chkFacGlo As System.Windows.Forms.CheckBox
    Friend WithEvents chkCiu As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoValOpc As System.Windows.Forms.CheckBox
    Friend WithEvents txtCveSat As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents lblCveSat As System.Windows.Forms.Label
    Friend WithEvents cmsConBanSat As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsBancosSat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtRfc As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents chk93 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPdv As System.Windows.Forms.CheckBox
    Friend WithEvents chkSolObl As System.Windows.Forms.CheckBox
    Friend WithEvents chkVtaPubGrl As System.Windows.Forms.CheckBox
    Friend WithEvents chkActPer As System.Windows.Forms.CheckBox
    Friend WithEvents chkDifTabIva As System.Windows.Forms.CheckBox
    Friend WithEvents chkLoc As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoImpKio As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoSocMer As System.Windows.Forms.CheckBox
    Friend WithEvents ctxtIsrResico As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents chkNoCert As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoPunt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkFacGloFwd As System.Windows.Forms.CheckBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents BGWCxcDox As System.ComponentModel.BackgroundWorker
    Friend WithEvents ChkPdvUseBdPdvVentas As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSerSucLocPag As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDemo As System.Windows.Forms.Button
    Friend WithEvents chkDemo As System.Windows.Forms.CheckBox
    Friend WithEvents txtPswPac As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents lblUsu As System.Windows.Forms.Label
    Friend WithEvents btnPath As System.Windows.Forms.Button
    Friend WithEvents lblPsw As System.Windows.Forms.Label
    Friend WithEvents txtUsuPac As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents lblPac As System.Windows.Forms.Label
    Friend WithEvents cmbPac As System.Windows.Forms.ComboBox
    Friend WithEvents ChkGlobalCashier As System.Windows.Forms.CheckBox
    Friend WithEvents ChkGlobalSameDay As System.Windows.Forms.CheckBox
    Friend WithEvents chkGlobalActivate As System.Windows.Forms.CheckBox
    Friend WithEvents chk93Split As System.Windows.Forms.CheckBox
    Friend WithEvents chkValDateTktMostr As System.Windows.Forms.CheckBox
    Friend WithEvents chk93PPD As System.Windows.Forms.CheckBox
    Friend WithEvents BtnGlobalCashierUpd As System.Windows.Forms.Button
    Friend WithEvents BtnActAgeCxc As System.Windows.Forms.Button
    Friend WithEvents ChkActFecVencCxC As System.Windows.Forms.CheckBox
    Friend WithEvents ChkActAgeCxc As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPolizaCnt As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents txtCli2 As System.Windows.Forms.TextBox
    Friend WithEvents txtCli1 As System.Windows.Forms.TextBox
    Friend WithEvents txtBco As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents lblAvance As System.Windows.Forms.Label
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblNomMes As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents cmbKiosco As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents aLTAsUCToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GuardarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents EstadisticaToolStripButton As System.Windows.Forms.ToolStripButton
#End Region

End Class
