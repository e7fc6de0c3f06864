Partial Class frmKio_AltaClientes
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "

    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Grabar As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton13 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Borrar As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctxtNombre As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents ctxtDomicilio As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtColonia As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtClaveCiudad As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtCp As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtEmail As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents cmnuCiu As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuIva As System.Windows.Forms.ContextMenu
    Friend WithEvents mncIva As System.Windows.Forms.MenuItem
    Friend WithEvents mncCiu As System.Windows.Forms.MenuItem
    Friend WithEvents mncAltaCiudades As System.Windows.Forms.MenuItem
    Friend WithEvents txtNum As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMun As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtCli As System.Windows.Forms.TextBox
    Friend WithEvents txtRfc As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cmsCli As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuConCli As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAsiNumCli As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkRfc As System.Windows.Forms.CheckBox
    Friend WithEvents ToolBarButton10 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Sat As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton12 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Pdf As System.Windows.Forms.ToolBarButton
    Friend WithEvents cmsRfc As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsRfcNac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRfcExt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnTeclado As System.Windows.Forms.Button
    Friend WithEvents picMsg1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCC As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtCurp As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtFolio As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtTelefono As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtFax As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtAddenda As System.Windows.Forms.TextBox
    Friend WithEvents ctxtClaveIva As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents grdCiudades As System.Windows.Forms.DataGrid
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents fraCiu As System.Windows.Forms.GroupBox
    Friend WithEvents txtNomEdo As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents txtNomCiu As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents txtCveCiu As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents btnGrabarCli As System.Windows.Forms.Button
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle

#End Region

End Class
