' Declares the state of a Windows Forms form that holds SQL Server connections, data adapters,
' data sets, views, commands and readers grouped by data area, along with many string, numeric and
' flag fields that its members share. The field initializers create empty connection, adapter and
' container objects whenever a form instance is built, before the constructor body calls
' InitializeComponent. Dispose releases the designer component container and then always hands off
' to the base form's cleanup.
#Region "Imports"

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports System.Data
Imports System.IO
Imports SF_ConectorWS_TypeLib

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRfc_ConsultarFolFis2
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

#Region "Declaraciones Generales"


#Region "Declaraciones Sql"

    'Cardex de movimientos de folio fiscal ( inventario ) para impresion de listas
    Dim cnnBDCnt As New SqlClient.SqlConnection
    ''' <summary>
    ''' Each connection is created here without a connection string, so one must be assigned before
    ''' the connection is opened.
    ''' </summary>
    Dim cnnBDCnt2 As New SqlClient.SqlConnection
    Dim cnnBDOpeXml As New SqlClient.SqlConnection
    Dim cnnBDOpeFac As New SqlClient.SqlConnection
    Dim cnnBDTab As New SqlClient.SqlConnection
    Dim cnnBDBan As New SqlClient.SqlConnection
    Dim cnnBDRFC As New SqlClient.SqlConnection
    Dim cnnBDRFCIva As New SqlClient.SqlConnection

    'SqlServer
    Dim dapCardex As New SqlClient.SqlDataAdapter
    Dim strCardex As String

    Dim dapCdx As New SqlClient.SqlDataAdapter
    Dim davCdx As New DataView
    Dim dasCdx As New DataSet
    Dim datCdx As New DataTable
    Dim strCdx As String

    'Clientes 
    Dim dapClientes As New SqlClient.SqlDataAdapter
    Dim davClientes As New DataView
    Dim dasClientes As New DataSet
    Dim datClientes As New DataTable
    Dim cmdClientes As New SqlClient.SqlCommand
    ''' <summary>
    ''' The readers are declared without New, so they stay Nothing until a reader is assigned to
    ''' them.
    ''' </summary>
    Dim darClientes As SqlClient.SqlDataReader
    Dim strClientes As String

    'Ivas 
    Dim dapIvas As New SqlClient.SqlDataAdapter
    Dim davIvas As New DataView
    Dim dasIvas As New DataSet
    Dim datIvas As New DataTable
    Dim cmdIvas As New SqlClient.SqlCommand
    Dim darIvas As SqlClient.SqlDataReader
    Dim strIvas As String

    'Bancos
    Dim dapBan As New SqlClient.SqlDataAdapter
    Dim davBan As New DataView
    Dim dasBan As New DataSet
    Dim datBan As New DataTable
    Dim cmdBan As New SqlClient.SqlCommand
    Dim darBan As SqlClient.SqlDataReader
    Dim strBan As String

    'Consultar Movimiento por fecha de alfa 
    Dim dapCdx2 As New SqlClient.SqlDataAdapter
    Dim davCdx2 As New DataView
    Dim dasCdx2 As New DataSet
    Dim datCdx2 As New DataTable
    Dim cmdCdx2 As New SqlClient.SqlCommand
    Dim darCdx2 As SqlClient.SqlDataReader
    Dim strCdx2 As String

    'Tablita
    Dim dapTab As New SqlClient.SqlDataAdapter
    Dim davTab As New DataView
    Dim dasTab As New DataSet
    Dim datTab As New DataTable
    Dim cmdTab As New SqlClient.SqlCommand
    Dim darTab As SqlClient.SqlDataReader
    Dim strTab As String

    'Guiasxml.
    Dim dapXml As New SqlClient.SqlDataAdapter
    Dim cmdXml As New SqlClient.SqlCommand
    Dim darXml As SqlClient.SqlDataReader
    Dim dasXml As New DataSet
    Dim datXml As New DataTable
    Dim strXml2 As String

    'Facturas
    Dim dapFac As New SqlClient.SqlDataAdapter
    Dim dasFac As New DataSet
    Dim cmdFac As New SqlClient.SqlCommand
    Dim strFac As String
    Dim darFac As SqlClient.SqlDataReader
    Dim davFac As New DataView
    Dim datFac As New DataTable

    Dim opfExplorador As New OpenFileDialog
    Dim strPathCfdCom As String
    Dim strPathCfdVta As String
    Dim strPathCfd As String
    Dim strPF As String
    Dim strDir As String
    Dim strTxt As String
    Dim strLinea As String
    Dim strArch As String
    Dim strFolX As String
    Dim strArchX As String
    ''' <summary>
    ''' In VB.NET a single As clause types every name in the list, so all six of these are Integer
    ''' and start at zero.
    ''' </summary>
    Dim intSta, intErr, intKont, intMax, intI, intJ As Integer
    Dim stmRuta As System.IO.Stream
    ''' <summary>
    ''' All ten names share this As clause, so each is a String and starts as Nothing.
    ''' </summary>
    Dim strSer, strArc, strFol, strFec, strRfc, strNom, strUuid, strSub, strIva, strTot As String
    Dim strArchErr, strFue, strDes As String

    ''' <summary>
    ''' All three are Decimal and start at zero; the middle one is named secIva, not decIva.
    ''' </summary>
    Dim decSub, secIva, decTot As Decimal
    Dim strFilSer As String
    Dim strFilFol As String
    Dim strFilRfc As String
    Dim strFilNom As String
    Dim strFiltro As String
    Dim strIvaRet As String
    Dim strIsrRet As String
    Dim strNomImp As String
    Dim strXml As String
    Dim strFile As String
    ''' <summary>
    ''' Starts as True on each new form instance.
    ''' </summary>
    Dim bload As Boolean = True
    ''' <summary>
    ''' Begins with a backslash and has no drive letter, so as a path it resolves from the root of
    ''' the current drive.
    ''' </summary>
    Dim strDirUti As String = "\Utilerias SIERRA\Utilerias de Base de Datos SQL"
    ''' <summary>
    ''' Mid is 1-based, so this keeps the first two characters of the working directory at the
    ''' moment the form is created; with CurDir() returning "C:\Apps\Sierra" the value becomes
    ''' "C:\SierraDocs".
    ''' </summary>
    Dim strPathDocs As String = Mid(CurDir(), 1, 2) & "\SierraDocs"

#End Region

#Region "Declaraciones Servicio"

    Dim proProc As New System.Diagnostics.Process
    ''' <summary>
    ''' Typed as Object, so calls through it are late bound and it can hold a result of any type.
    ''' </summary>
    Dim Respuesta As Object
    Dim dr1 As DataRow
    Dim dr2 As DataRow
    Dim bolAsig As Boolean
    Dim bolTipDoc As Boolean
    Dim bolVer As Boolean
    Dim bolErr As Boolean
    Dim bolExisteBan As Boolean
    Dim strMensaje As String
    Dim strVersion As String
    Dim strCveIns As String
    Dim strCveRfc As String
    Dim strCve As String
    Dim decCan, decUni, decDsc, decDscIns As Decimal
    Dim strEmail1, strTipMon, strBcoEmi As String
    Dim strPathPdf, strRegFis, strForPag, strPdf, strPathXml As String
    Dim strNombreEmpresa, strBcoRec As String
    Dim intFolio, intMon As Integer
    Dim decBas, decTas, decSub0, decIva0, decSub8, decIva8, decSub16 As Decimal
    Dim decIva16, decTca, decPag As Decimal
    ''' <summary>
    ''' Declared without instances; both stay Nothing until they are assigned.
    ''' </summary>
    Dim fs As FileStream
    Dim br As BinaryReader

#End Region

#Region "Iva varios 14"
    Dim strClaveIva As String
    Dim strPorcIva As String
    Dim decPorcIva As Decimal
    Dim decIva As Decimal
#End Region

#End Region

    ''' <summary>
    ''' The field initializers above have already run by the time InitializeComponent is called
    ''' here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The component container is disposed only on the explicit disposing path and only
            ' when it was created; a call with disposing set to False skips it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so that the base Form cleanup still runs even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
