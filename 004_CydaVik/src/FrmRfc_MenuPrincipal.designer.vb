<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRfc_MenuPrincipal
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents PicSierra As System.Windows.Forms.PictureBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer

    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents sbaPrincipal As System.Windows.Forms.StatusBar
    Friend WithEvents sbpNumeroEmpresa As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpNombreEmpresa As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpNumeroUsuario As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpNombreUsuario As System.Windows.Forms.StatusBarPanel
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents sbpServidorAutorizado As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpLicenciaPc As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Conexion As System.Windows.Forms.StatusBarPanel
    Friend WithEvents PicFacEle As System.Windows.Forms.PictureBox
    Friend WithEvents PicCfd As System.Windows.Forms.PictureBox
    Friend WithEvents picNet As System.Windows.Forms.PictureBox
    Friend WithEvents cmbMetPag As System.Windows.Forms.ComboBox
    Friend WithEvents cmbForPag As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRegFis As System.Windows.Forms.ComboBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents LblCedis As System.Windows.Forms.Label
    Friend WithEvents LblSer As System.Windows.Forms.Label
    Friend WithEvents PicLogoF As System.Windows.Forms.PictureBox
    Friend WithEvents LblSuc As System.Windows.Forms.Label
    Friend WithEvents LblPdv As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblVer As System.Windows.Forms.Label
    Friend WithEvents lblNomMes As System.Windows.Forms.Label
    Friend WithEvents picLogoM As System.Windows.Forms.PictureBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MantenimientoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManCancelarFacturasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ManConsultarSeguridadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManBorrarSeguridadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ManFacturacionElectronicaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManDatosGeneralesPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AManAltaDeFoliosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ACercaDeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpcionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PeríodoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalculadoraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManualDeoperaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManualDeactualizacionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManInformeMensualDeComprobantesEmitidosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManValidarComprobanteFiscalDigitalSATToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManSolicitarFoliosYEnviarIMCEAlSATToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManCorreoelectrónicoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManAltaDeServidrSmtpEmisorYMensajeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManReenviarDocumentosAClientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManConsultarCorreosEnviadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManExportarPólizaDeFacturaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltClientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltCiudadesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltConceptosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltIvasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AltFacturarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepCatálogosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepClientesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
End Class
