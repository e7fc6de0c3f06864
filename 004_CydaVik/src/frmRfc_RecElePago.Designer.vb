<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_RecElePago
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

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
    Friend WithEvents picFacturar As System.Windows.Forms.PictureBox
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents Nuevo As System.Windows.Forms.ToolBarButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents dtpFec As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblSer As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCli As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblCli As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbRegFis As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbForPag As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents dtpFecPag As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtTca As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmbMon As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtRfcBcoEmi As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtImp As System.Windows.Forms.TextBox
    Friend WithEvents txtCtaBcoRec As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtRfcBcoRec As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtCtaBcoEmi As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtNomBcoEmi As System.Windows.Forms.TextBox
    Friend WithEvents txtSelPag As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtCadPag As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtCerPag As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmbTipCadPag As System.Windows.Forms.ComboBox
    Friend WithEvents txtNomBcoRec As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblFol As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmnuConCli As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarClientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtNumOpe As System.Windows.Forms.TextBox
    Friend WithEvents txtSalAnt As System.Windows.Forms.TextBox
    Friend WithEvents txtFac As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPago As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTotPag As System.Windows.Forms.Label
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents txtPar As System.Windows.Forms.TextBox
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Fac As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents SalAnt As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NumPar As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Imp As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents UuidRel As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Ser As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Mon As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cli As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Tca As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents MetPag As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents cmnuConFac As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnImp As System.Windows.Forms.Button
    Friend WithEvents cmbTip As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCon As System.Windows.Forms.TextBox
    Friend WithEvents cmnuConBcoSatEmi As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarBancosSatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltaRfcBancoSatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuConBcoSatRec As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltaRfcBancoSatToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuCalTca As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CalcularTipoDeCambioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuCalcDls As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CalcularSaldoEnDólaresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkNomTim As System.Windows.Forms.CheckBox
    Friend WithEvents cmbTimeZone As System.Windows.Forms.ComboBox
    Friend WithEvents ChkRepCxc As System.Windows.Forms.CheckBox
    Friend WithEvents txtUuidFac As System.Windows.Forms.TextBox
    Private cnnBDRFC, cnnBDRfcSat, cnnBDRFCFol, cnnBDRFCFac, cnnBDRFCSum As New System.Data.SqlClient.SqlConnection
    Private cnnBDRFCCiu, cnnBDRFCPag, cnnBDRfcIvas, cnnBDCxc, cnnBDCdx, cnnBDCxcDoc As New System.Data.SqlClient.SqlConnection
    Private dapIvas As New System.Data.SqlClient.SqlDataAdapter
    Private cmdIvas As New System.Data.SqlClient.SqlCommand
    Private darIvas As System.Data.SqlClient.SqlDataReader
    Private dasIvas As New System.Data.DataSet
    Private strIvas As String
    Private dapBanSat As New System.Data.SqlClient.SqlDataAdapter
    Private cmdBanSat As New System.Data.SqlClient.SqlCommand
    Private darBanSat As System.Data.SqlClient.SqlDataReader
    Private dasBanSat As New System.Data.DataSet
    Private strBanSat As String
    Private dapCxc As New System.Data.SqlClient.SqlDataAdapter
    Private dasCxc As New System.Data.DataSet
    Private cmdCxc As New System.Data.SqlClient.SqlCommand
    Private strCxc As String
    Private davCxc As New System.Data.DataView
    Private darCxc As System.Data.SqlClient.SqlDataReader
    Private datCxc As New System.Data.DataTable
    Private dapCdx As New System.Data.SqlClient.SqlDataAdapter
    Private dasCdx As New System.Data.DataSet
    Private cmdCdx As New System.Data.SqlClient.SqlCommand
    Private strCdx As String
    Private davCdx As New System.Data.DataView
    Private datCdx As New System.Data.DataTable
    Private dapDoc As New System.Data.SqlClient.SqlDataAdapter
    Private dasDoc As New System.Data.DataSet
    Private cmdDoc As New System.Data.SqlClient.SqlCommand
    Private strDocX As String
    Private davDoc As New System.Data.DataView
    Private darDoc As System.Data.SqlClient.SqlDataReader
    Private datDoc As New System.Data.DataTable
    Private dapCiu As New System.Data.SqlClient.SqlDataAdapter
    Private dasCiu As New System.Data.DataSet
    Private cmdCiu As New System.Data.SqlClient.SqlCommand
    Private strCiu As String
    Private davCiu As New System.Data.DataView
    Private datCiu As New System.Data.DataTable
    Private darCiu As System.Data.SqlClient.SqlDataReader
    Private cmdSum As New System.Data.SqlClient.SqlCommand
    Private dapSum As New System.Data.SqlClient.SqlDataAdapter
    Private dasSum As New System.Data.DataSet
    Private darSum As System.Data.SqlClient.SqlDataReader
    Private davSum As New System.Data.DataView
    Private datSum As New System.Data.DataTable
    Private strSum As String
    Private cmdDatos As New System.Data.SqlClient.SqlCommand
    Private dapDatos As New System.Data.SqlClient.SqlDataAdapter
    Private dasDatos As New System.Data.DataSet
    Private DarDatos As System.Data.SqlClient.SqlDataReader
    Private davDatos As New System.Data.DataView
    Private datDatos As New System.Data.DataTable
    Private strDatos As String
    Private dapCli As New System.Data.SqlClient.SqlDataAdapter
    Private dasCli As New System.Data.DataSet
    Private cmdCli As New System.Data.SqlClient.SqlCommand
    Private strCli As String
    Private davCli As New System.Data.DataView
    Private darCli As System.Data.SqlClient.SqlDataReader
    Private datCli As New System.Data.DataTable
    Private dapFol As New System.Data.SqlClient.SqlDataAdapter
    Private dasFol As New System.Data.DataSet
    Private cmdFol As New System.Data.SqlClient.SqlCommand
    Private strFol As String
    Private darFol As System.Data.SqlClient.SqlDataReader
    Private davFol As New System.Data.DataView
    Private datFol As New System.Data.DataTable
    Private dapFac As New System.Data.SqlClient.SqlDataAdapter
    Private dasFac As New System.Data.DataSet
    Private cmdFac As New System.Data.SqlClient.SqlCommand
    Private strFac As String
    Private darFac As System.Data.SqlClient.SqlDataReader
    Private davFac As New System.Data.DataView
    Private datFac As New System.Data.DataTable
    Private dapPag As New System.Data.SqlClient.SqlDataAdapter
    Private dasPag As New System.Data.DataSet
    Private darPag As System.Data.SqlClient.SqlDataReader
    Private cmdPag As New System.Data.SqlClient.SqlCommand
    Private davPag As New System.Data.DataView
    Private strPag As String
    Private strIncFolio As String = "EXEC dbo.FolioPag"
    Private cmdFolio As New System.Data.SqlClient.SqlCommand
    Private strFolio As String
    Private intFolio As Integer
    Private dapParametros As New System.Data.SqlClient.SqlDataAdapter
    Private cmdParametros As New System.Data.SqlClient.SqlCommand
    Private darParametros As System.Data.SqlClient.SqlDataReader
    Private strParametros As String
    Private certificadoSello As String
    Private claveCertSello As String
    Private xsltCadenaoriginal As String
    Private esquemaCFDv3 As String
    Private CertificadoPac As String
    Private ClaveCertPac As String
    Private CFDICompleto As New System.Xml.XmlDocument
    Private CFDITimbrado As New System.Xml.XmlDocument
    Private UTF8withoutBOM As System.Text.Encoding = New System.Text.UTF8Encoding(False)
    Private validSchema As Boolean = True
    Private bolTimbrar As Boolean = False
    Private okValida As Boolean = False
    Private bLoad As Boolean = False
    Private strDirSie As String = "\Sistemas SIERRA"
    Private strDirUti As String = "\Utilerias SIERRA\Utilerias de Base de Datos SQL"
    Private strDirFac As String = "\Facturación Rfc\Reps"
    Private strDirCfdi As String = "\Facturación Rfc\Cfdi"
    Private cfdiBase As String
    Private strPF, strSer As String
    Private bolExisteCli, bolExisteFol, bolNvoCdx, bolExisteFac, bolInter, bolCnxBDRfcAnt, bolCnxBDRfcAnt2 As Boolean
    Private intCRI, intI, intJ, intAno As Integer
    Private strCliFac, strUuidFac, strMonFac, strMetPagFac As String
    Private decTcaFac, decTot, decSub, decIva, decImp, decAnt, decTotPag, decTca, decSalAnt, decIeps As Decimal
    Private strDocXml, strFechaG, strMon, strFechaPagG, strTipCadPag, strNumPar, strEmail1, strEmail2 As String
    Private strEmail, strEmailTemp, strEmailTempCC, strPath1, strPath2, strEmailX, strMensaje, strAsunto, strCveCiu, strFechaPag As String
    Private intSsl, intFacBD As Integer
    Private bolSsl, bolExisteBanSat As Boolean
    Private dr1, dr2 As System.Data.DataRow
    Private fs As System.IO.FileStream
    Private br As System.IO.BinaryReader
    Dim decImpFac, decImpPag, decPago, decNotCre, decRetIva, decRetIsr, decPagoEnDls, decPagDls, decTotDls As Decimal
    Dim intNumPar, intFac, intStatus As Integer
    Dim strRfcPag, strDocXmlAnt, strDocPdf, strTipSis, strBcoSat, strPdf, strTipMon As String
    Dim strRfcEmi, strBcoEmi, strCtaEmi, strRfcRec, strBcoRec, strCtaRec As String
    Dim strFue, strDes, strArchX, strPathCfdCom, strMsgTim, strMsgError As String
    Dim strcnnBDRfcAnt, strcnnBDRfcAnt2, strBDRfcAnt, strBDRfcAnt2 As String
    Dim opfExplorador As New System.Windows.Forms.OpenFileDialog
    Dim stmRuta As System.IO.Stream
    Dim proProc As New System.Diagnostics.Process
    Dim decIvaNot, decImpP, decNotCreA, decNotCreA2, decImpPagA, decImpPagA2, decIvaNotA, decIvaNotA2 As Decimal
    Dim decPagTem, decTcaTem, decNotTem, decIvaTem As Decimal
    Dim strNomEmpXml, strNombreEmpresa, strNomEmpA, strLinea, strTxt, strClaveIva, strVecTim, strTim, strNomTim As String
    Dim strAddenda As String
    Dim intTim, intNomTim As Integer
    Dim decTas, decBas, decSub0, decSub8, decSub16, decIva0, decIva8, decIva16 As Decimal
    Dim decPorIva, decBasDr, decImpDr As Decimal
    Dim decAplIva As Decimal
    Dim strLicBd, strFechaG2, strFolio2 As String
    Dim strNat, strDoc, strTkt, strPolX, strAnoDoc, strPrm, strClave As String
    Dim decCar, decAbo As Decimal
    Dim intFactura As Integer
    Dim decBasNet, decIvaNet, decIepNet, decImpX As Decimal
    Dim bolExisteDoc, bolExisteRegistro As Boolean
    Dim datAnoDoc As Date
    Dim bolXAXX010101000 As Boolean
    Dim bolParamCxC As Boolean = False
    Dim hiddenButtons As New Dictionary(Of String, ToolBarButton)
    Private bolRepCxc As Boolean = False
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImprimirPdfToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConsultarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ParametrosToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
End Class
