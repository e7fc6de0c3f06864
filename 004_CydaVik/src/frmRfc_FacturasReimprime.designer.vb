Partial Class frmRfc_FacturasReimprime
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCiudad As System.Windows.Forms.Label
    Friend WithEvents lblColonia As System.Windows.Forms.Label
    Friend WithEvents lblDireccion As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFactura As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblRfc As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents lblPropina As System.Windows.Forms.Label
    Friend WithEvents lblFolio As System.Windows.Forms.Label
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents lblReferencia As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmnuFactura As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuConsultarFactura As System.Windows.Forms.MenuItem
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Clave As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Descripcion As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cantidad As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unitario As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Total As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents picPdf As System.Windows.Forms.PictureBox
    Friend WithEvents PicFacEle As System.Windows.Forms.PictureBox
    Friend WithEvents grdInf As System.Windows.Forms.DataGrid
    Friend WithEvents lblMes As System.Windows.Forms.Label
    Friend WithEvents cmbMes As System.Windows.Forms.ComboBox
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents txtCli As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents chkSum As System.Windows.Forms.CheckBox
    Friend WithEvents lblSum As System.Windows.Forms.Label
    Friend WithEvents lblFeSer As System.Windows.Forms.Label
    Friend WithEvents Unidad As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalTit As System.Windows.Forms.Label
    Friend WithEvents LblIvaTit As System.Windows.Forms.Label
    Friend WithEvents SubTotal As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents lblSubtotal As System.Windows.Forms.Label
    Friend WithEvents fraPropFol As System.Windows.Forms.GroupBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents fraIsrIva As System.Windows.Forms.GroupBox
    Friend WithEvents lblRetIva As System.Windows.Forms.Label
    Friend WithEvents lblRetIvaTit As System.Windows.Forms.Label
    Friend WithEvents lblRetIsr As System.Windows.Forms.Label
    Friend WithEvents lblRetIsrTit As System.Windows.Forms.Label
    Friend WithEvents lblMon As System.Windows.Forms.Label
    Friend WithEvents cmbRegFis As System.Windows.Forms.ComboBox
    Friend WithEvents cmbForPag As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMetPag As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUsoCfdi As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTipRel As System.Windows.Forms.ComboBox
    Friend WithEvents dtpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblIeps As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FacturasToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ConsultarPdfToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents InfromeToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExhibirTxtToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblImporteTexto As System.Windows.Forms.Label

    Private claImpTxt As New claseImporteAtexto
    Private proProc As New System.Diagnostics.Process
    Private cnnBDRFC As New System.Data.SqlClient.SqlConnection
    Private cnnBDRFCrfc As New System.Data.SqlClient.SqlConnection
    Private cnnBDRFCciudad As New System.Data.SqlClient.SqlConnection
    Private cnnBDRFCcdx As New System.Data.SqlClient.SqlConnection
    Private cnnBDRFCfactura As New System.Data.SqlClient.SqlConnection
    Private cnnBDRFCfactura2 As New System.Data.SqlClient.SqlConnection
    Private cnnBDRfcInf As New System.Data.SqlClient.SqlConnection
    Private cnnBDCveSat As New System.Data.SqlClient.SqlConnection
    Private cnnBDUniSat As New System.Data.SqlClient.SqlConnection
    Private dapFacturas As New System.Data.SqlClient.SqlDataAdapter
    Private cmdFacturas As New System.Data.SqlClient.SqlCommand
    Private darFacturas As System.Data.SqlClient.SqlDataReader
    Private strFacturas As String
    Private dapClientes As New System.Data.SqlClient.SqlDataAdapter
    Private cmdClientes As New System.Data.SqlClient.SqlCommand
    Private darClientes As System.Data.SqlClient.SqlDataReader
    Private strClientes As String
    Private dapCveS As New System.Data.SqlClient.SqlDataAdapter
    Private cmdCveS As New System.Data.SqlClient.SqlCommand
    Private darCveS As System.Data.SqlClient.SqlDataReader
    Private strCveS As String
    Private dapUniS As New System.Data.SqlClient.SqlDataAdapter
    Private cmdUniS As New System.Data.SqlClient.SqlCommand
    Private darUniS As System.Data.SqlClient.SqlDataReader
    Private strUniS As String
    Private dapCiudades As New System.Data.SqlClient.SqlDataAdapter
    Private cmdCiudades As New System.Data.SqlClient.SqlCommand
    Private darCiudades As System.Data.SqlClient.SqlDataReader
    Private strCiudades As String
    Private davInf As New System.Data.DataView
    Private dapInf As New System.Data.SqlClient.SqlDataAdapter
    Private dasInf As New System.Data.DataSet
    Private datInf As New System.Data.DataTable
    Private strInf As String
    Private cmdInf As New System.Data.SqlClient.SqlCommand
    Private darInf As System.Data.SqlClient.SqlDataReader
    Private dapCdx As New System.Data.SqlClient.SqlDataAdapter
    Private cmdCdx As New System.Data.SqlClient.SqlCommand
    Private dasCdx As New System.Data.DataSet
    Private davCdx As New System.Data.DataView
    Private darCdx As System.Data.SqlClient.SqlDataReader
    Private strCdx As String
    Private dapFactura As New System.Data.SqlClient.SqlDataAdapter
    Private cmdFactura As New System.Data.SqlClient.SqlCommand
    Private dasFactura As New System.Data.DataSet
    Private davFactura As New System.Data.DataView
    Private darFactura As System.Data.SqlClient.SqlDataReader
    Private strFactura As String
    Private dapFactura2 As New System.Data.SqlClient.SqlDataAdapter
    Private cmdFactura2 As New System.Data.SqlClient.SqlCommand
    Private dasFactura2 As New System.Data.DataSet
    Private davFactura2 As New System.Data.DataView
    Private darFactura2 As System.Data.SqlClient.SqlDataReader
    Private strFactura2 As String
    Private cmdDatos As New System.Data.SqlClient.SqlCommand
    Private strDatos As String
    Private intI As Integer
    Private intJ As Integer
    Private intMes As Integer
    Private intRenglon As Integer = -1
    Private intCol As Integer = -1
    Private intColAnt As Integer = -1
    Private strColSort As String
    Private bolExisteRegistro As Boolean
    Private strClaveCiudad As String
    Private decSubtotal As Decimal
    Private decIva As Decimal
    Private decTotal As Decimal
    Private decProp As Decimal
    Private intReg As Integer
    Private intK As Integer
    Private intKont As Integer
    Private intArch As Integer
    Private strStatusFac As String
    Private opfExplorador As New System.Windows.Forms.OpenFileDialog
    Private stmRuta As System.IO.Stream
    Private strDelim As String = ","
    Private strPdf As String
    Private strPf As String
    Private strTxt As String
    Private strFecExp As String
    Private strTip As String
    Private strNumFol As String
    Private strArch As String
    Private strNumCli As String
    Private strRfc As String
    Private strSer As String
    Private strNomCli As String
    Private strNumApr As String
    Private strAnoApr As String
    Private strSta As String
    Private strIet As String
    Private strPedImp As String
    Private strFecImp As String
    Private strAduImp As String
    Private strMes As String
    Private strLinea As String
    Private strRfc2 As String
    Private strDia As String
    Private strAno As String
    Private strDir As String
    Private strArchF As String
    Private strArchD As String
    Private decImp As Decimal
    Private decTot As Decimal
    Private decTotIva As Decimal
    Private datFecDoc As Date
    Private datFecCanc As Date
    Private Respuesta As Object
    Private strDirSie As String = "\Sistemas SIERRA"
    Private strDirUti As String = "\Utilerias SIERRA\Utilerias de Base de Datos SQL"
    Private strDirCfdi As String = "\Facturación Rfc\Cfdi"
    Private dr1 As System.Data.DataRow
    Private dr2 As System.Data.DataRow
    Private intMax As Integer
    Private modRfcX As String
    Private mCliRfcX As String
    Private strSoc As String
    Private strDiv As String
    Private strDocPdf As String
    Private strCiuX As String
    Private strEdoX As String
    Private strPaiX As String
    Private strImp As String
    Private strEnt As String
    Private strDec As String
    Private strResp As String
    Private strMon As String
    Private strNom As String
    Private decEnt As Decimal
    Private decDec As Decimal
    Private decTotRetIsr As Decimal
    Private decTotRetIva As Decimal
    Private decPorcIva As Decimal
    Private intFolFac As Integer
    Private decTotTot As Decimal
    Private decTotSub As Decimal
    Private decCan As Decimal
    Private decUni As Decimal
    Private decExt As Decimal
    Private decPiv As Decimal
    Private decSubSiva As Decimal
    Private decTca As Decimal
    Private decPropina As Decimal
    Private decSub As Decimal
    Private proLoc As New System.Diagnostics.Process
    Private fs As System.IO.FileStream
    Private br As System.IO.BinaryReader
    Private bolError As Boolean
    Private strRegFis As String
    Private strForPag As String
    Private strMetPag As String
    Private strCtaPag As String
    Private strCveProdServ As String
    Private strDesc As String
    Private strDescripcion As String
    Private strUuid As String
    Private strUniSat As String
    Private strClave As String
    Private strCveSat As String
    Private strSfg As String
    Private decBase0 As Decimal
    Private decBase16 As Decimal
    Private decDsc As Decimal
    Private decDscY As Decimal
    Private decIvaG As Decimal
    Private decPisr As Decimal
    Private decPiva As Decimal
    Private decUnit As Decimal
    Private decBase As Decimal
    Private decTasa As Decimal
    Private decImp1 As Decimal
    Private decImp2 As Decimal
    Private decIeps As Decimal
    Private intCan As Integer
    Private intO As Integer
    Private strImpuesto As String
    Private strTipoFactor As String

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
