Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRfc_FacturasDetalle
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Factura As CydaVik.SelectableColumnNoActiveCell
    Friend WithEvents Fecha As CydaVik.SelectableColumnNoActiveCell
    Friend WithEvents Rfc As CydaVik.SelectableColumnNoActiveCell
    Friend WithEvents Nombre As CydaVik.SelectableColumnNoActiveCell
    Friend WithEvents Ciudad As CydaVik.SelectableColumnNoActiveCell
    Friend WithEvents Subtotal As CydaVik.SelectableColumnNoActiveCell
    Friend WithEvents Iva As CydaVik.SelectableColumnNoActiveCell
    Friend WithEvents Total As CydaVik.SelectableColumnNoActiveCell
    Friend WithEvents Propina As CydaVik.SelectableColumnNoActiveCell
    Friend WithEvents FolioNota As CydaVik.SelectableColumnNoActiveCell
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents lblRegistros As System.Windows.Forms.Label
    Friend WithEvents lblPropina As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblSubtotal As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents txtRfc As System.Windows.Forms.TextBox
    Friend WithEvents txtCiudad As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmnuRfc As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuCiudad As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuClientes As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuCiudades As System.Windows.Forms.MenuItem
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents dtpFechaIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbStaFac As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtImpFin As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents txtImpIni As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents txtFacIni As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents Cli As CydaVik.SelectableColumnNoActiveCell
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblCon As System.Windows.Forms.Label
    Friend WithEvents txtClaveConcepto As System.Windows.Forms.TextBox
    Friend WithEvents cmsConsultarConceptos As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsConsCon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkFacTot As System.Windows.Forms.CheckBox
    Friend WithEvents Serie As CydaVik.SelectableColumnNoActiveCell
    Friend WithEvents chkEve As System.Windows.Forms.CheckBox
    Friend WithEvents txtEve As System.Windows.Forms.TextBox
    Friend WithEvents cmnuEve As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarEventosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmbForPag As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblIeps As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Ieps As CydaVik.SelectableColumnNoActiveCell
    Friend WithEvents cmbCc As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtLoc As System.Windows.Forms.TextBox
    Friend WithEvents ChkNot As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaldo As System.Windows.Forms.CheckBox
    Friend WithEvents cmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents Ish As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblIsh As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClientesToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CiudadesToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtFacFin As ControlTextBoxDecimal.clase_TextBoxDecimal

    Private mEve As String
    Private strLocEveX As String
    Private cnnBDRFC As New SqlConnection
    Private cnnBDRFCfac As New SqlConnection
    Private cnnBDRFCCdx2 As New SqlConnection
    Private cnnBDRFCCdx3 As New SqlConnection
    Private cnnBDRFCEve As New SqlConnection
    Private cnnBDCatEve As New SqlConnection
    Private dapConceptos As New SqlDataAdapter
    Private darConceptos As SqlDataReader
    Private dasConceptos As New DataSet
    Private cmdConceptos As New SqlCommand
    Private strConceptos As String
    Private dapCdx As New SqlDataAdapter
    Private dasCdx As New DataSet
    Private cmdCdx As New SqlCommand
    Private strCdx As String
    Private davCdx As New DataView
    Private datCdx As New DataTable
    Private dapCdx2 As New SqlDataAdapter
    Private dasCdx2 As New DataSet
    Private cmdCdx2 As New SqlCommand
    Private strCdx2 As String
    Private davCdx2 As New DataView
    Private datCdx2 As New DataTable
    Private dapCdx3 As New SqlDataAdapter
    Private dasCdx3 As New DataSet
    Private cmdCdx3 As New SqlCommand
    Private strCdx3 As String
    Private davCdx3 As New DataView
    Private datCdx3 As New DataTable
    Private dapEve As New SqlDataAdapter
    Private dasEve As New DataSet
    Private darEve As SqlDataReader
    Private cmdEve As New SqlCommand
    Private strEve As String
    Private davEve As New DataView
    Private datEve As New DataTable
    Private dapCatEve As New SqlDataAdapter
    Private dasCatEve As New DataSet
    Private darCatEve As SqlDataReader
    Private cmdCatEve As New SqlCommand
    Private strCatEve As String
    Private davCatEve As New DataView
    Private datCatEve As New DataTable
    Private cnnBDRFCFec As New SqlConnection
    Private cmdRfc As SqlCommand
    Private strRfc As String
    Private datFecha1 As Date
    Private datFecha2 As Date
    Private strFiltro As String
    Private intI As Integer
    Private intJ As Integer
    Private intRenglon As Integer = -1
    Private intCol As Integer = -1
    Private intColAnt As Integer = -1
    Private strColSort As String
    Private decTot(10) As Decimal
    Private intMax As Integer = 10
    Private ctrStrTot(10) As String
    Private strFilFecha As String
    Private strFilFactura As String
    Private strFilRfc As String
    Private strFilTotal As String
    Private strFilCiudad As String
    Private strFilStatus As String
    Private strFactura As String
    Private strTipo As String
    Private strFilMetPag As String
    Private decSubTotal As Decimal
    Private decIva As Decimal
    Private decTotal As Decimal
    Private decTotFac As Decimal
    Private decTotN As Decimal
    Private strImpIni As String
    Private strImpFin As String
    Private strFacIni As String
    Private strFacFin As String
    Private strFacMin As String = "EXEC dbo.sp_Min_Facturas"
    Private strFacMax As String = "EXEC dbo.sp_Max_Facturas"
    Private cmdFac As New SqlCommand
    Private strFac As String
    Private strFecha1 As String
    Private strFecha2 As String
    Private intFacMin As Integer
    Private intFacMax As Integer
    Private intFac As Integer
    Private bLoad As Boolean = True
    Private bolExiste As Boolean
    Private datFecEve As Date
    Private datFecEveX As Date
    Private datFecTkt As Date
    Private strNomEve As String
    Private strLocEve As String
    Private strNumEve As String
    Private strFecTkt As String
    Private strTem As String
    Private strFechaG As String
    Private strMulTkt As String
    Private strEveX As String
    Private strFilConCre As String
    Private strFilLoc As String
End Class
