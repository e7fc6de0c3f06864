' Defines a Windows Forms form as a partial class: its designer-managed controls and a large set
' of private working fields. The constructor runs InitializeComponent, which builds the declared
' controls. Dispose releases the designer component container before handing off to the base form.
' The fields hold SQL Server access objects, grouped so that each table has its own connection,
' adapter, command, reader and query string. They also hold scalar values (strings, decimals,
' dates, counters) that keep the form's working data between event handlers.
Imports System.Data.SqlClient
Imports CydaVik.Rut
Imports System.IO.BinaryReader
Imports System.IO.FileStream
Imports System.IO.StreamReader
Imports System.IO

Partial Public Class frmRfc_FacturasReimprimeRep
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' MyBase.New must run first so the Form base is fully built before InitializeComponent adds
    ''' controls to it; skipping InitializeComponent would leave every WithEvents control field as
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is only created when the designer adds container-owned parts such as the
        ' ImageList or ToolTip, so it can be Nothing; disposing is False when called from a
        ' finalizer, where managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, whatever the flag, so the form's own window handle and child
        ' controls are released too.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these fields; reassigning a field
    ''' moves the handler to the new control instance.
    ''' </summary>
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
    ''' <summary>
    ''' The Imprimir and Cancelar buttons belong to this toolbar, so their clicks arrive through the
    ''' toolbar's ButtonClick event rather than through each button.
    ''' </summary>
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents btbaSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Imprimir As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolBarButton
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents lblPropina As System.Windows.Forms.Label
    Friend WithEvents lblFolio As System.Windows.Forms.Label
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents lblReferencia As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
#End Region

    ''' <summary>
    ''' Created when the form is constructed and kept for its whole lifetime, shared by every method
    ''' of the class.
    ''' </summary>
    Private claImpTxt As New claseImporteAtexto

    ''' <summary>
    ''' Process objects are allocated but not started; Start must be given a file name through
    ''' StartInfo before it can launch anything.
    ''' </summary>
    Private proProc As New Process
    ''' <summary>
    ''' Each SqlConnection is created without a connection string, which must be set before Open. An
    ''' open SqlDataReader keeps its connection busy, so keeping one connection per table lets
    ''' readers on different tables stay open at the same time.
    ''' </summary>
    Private cnnBDRFC As New SqlConnection()
    Private cnnBDRFCrfc As New SqlConnection()
    Private cnnBDRFCciudad As New SqlConnection()
    Private cnnBDRFCcdx As New SqlConnection()
    Private cnnBDRFCfactura As New SqlConnection()
    Private cnnBDRFCfactura2 As New SqlConnection()
    Private cnnBDRfcInf As New SqlConnection()
    Private cnnBDCveSat As New SqlConnection()
    Private cnnBDUniSat As New SqlConnection()

    ''' <summary>
    ''' Every access group repeats the same pattern: adapter, command, a reader that stays Nothing
    ''' until ExecuteReader assigns it, and a string for the query text.
    ''' </summary>
    Private dapFacturas As New SqlDataAdapter()
    Private cmdFacturas As New SqlCommand()
    Private darFacturas As SqlDataReader
    Private strFacturas As String

    'declaraciones de acceso a datos de la tabla RFC
    Private dapClientes As New SqlDataAdapter()
    Private cmdClientes As New SqlCommand()
    Private darClientes As SqlDataReader
    Private strClientes As String

    'declaraciones de acceso a datos de la tabla SatClaves
    Private dapCveS As New SqlDataAdapter()
    Private cmdCveS As New SqlCommand()
    Private darCveS As SqlDataReader
    Private strCveS As String

    'declaraciones de acceso a datos de la tabla Sat Unidades
    Private dapUniS As New SqlDataAdapter()
    Private cmdUniS As New SqlCommand()
    Private darUniS As SqlDataReader
    Private strUniS As String

    'declaraciones de acceso a datos de la tabla RFCciudeso
    Private dapCiudades As New SqlDataAdapter()
    Private cmdCiudades As New SqlCommand()
    Private darCiudades As SqlDataReader
    Private strCiudades As String

    ''' <summary>
    ''' This group alone pairs a DataSet and DataTable with its DataView, so filtered and sorted
    ''' views can be built over filled data instead of reading row by row.
    ''' </summary>
    Private davInf As New DataView
    Private dapInf As New SqlDataAdapter
    Private dasInf As New DataSet
    Private datInf As New DataTable
    Private strInf As String
    Private cmdInf As New SqlCommand
    Private darInf As SqlDataReader

    'declaraciones de acceso a datos de la tabla Clientes/Contribuyentes
    Private dapCdx As New SqlDataAdapter()
    Private cmdCdx As New SqlCommand()
    Private dasCdx As New DataSet()
    Private davCdx As New DataView()
    Private darCdx As SqlDataReader
    Private strCdx As String

    'declaraciones de acceso a datos de la tabla Facturas
    Private dapFactura As New SqlDataAdapter()
    Private cmdFactura As New SqlCommand()
    Private dasFactura As New DataSet()
    Private davFactura As New DataView()
    Private darFactura As SqlDataReader
    Private strFactura As String

    'declaraciones de acceso a datos de la tabla Facturas2
    Private dapFactura2 As New SqlDataAdapter()
    Private cmdFactura2 As New SqlCommand()
    Private dasFactura2 As New DataSet()
    Private davFactura2 As New DataView()
    Private darFactura2 As SqlDataReader
    Private strFactura2 As String

    ''' <summary>
    ''' intI, intJ and the other counters are class-level, so a loop in one handler leaves its last
    ''' value visible to the next.
    ''' </summary>
    Private cmdDatos As New SqlCommand()
    Private strDatos As String
    Private intI As Integer
    Private intJ As Integer
    Private intMes As Integer
    ''' <summary>
    ''' These three start at -1, a value no row or column index can take, so a fresh form is
    ''' distinguishable from one where index 0 was chosen.
    ''' </summary>
    Private intRenglon As Integer = -1
    Private intCol As Integer = -1
    Private intColAnt As Integer = -1
    Private strColSort As String
    Private bolExisteRegistro As Boolean

    Private strClaveCiudad As String
    ''' <summary>
    ''' Decimal fields default to 0, so totals accumulate correctly only if they are reset before
    ''' each new sum.
    ''' </summary>
    Private decSubtotal As Decimal
    Private decIva As Decimal
    Private decTotal As Decimal
    Private decProp As Decimal
    Private intReg As Integer
    Private intK As Integer
    Private intKont As Integer
    Private intArch As Integer
    Private strStatusFac As String

    ''' <summary>
    ''' The dialog is created once with the form and reused, so settings such as the last chosen
    ''' folder persist between openings.
    ''' </summary>
    Private opfExplorador As New OpenFileDialog()
    Private stmRuta As IO.Stream

    ''' <summary>
    ''' A comma is the field separator; any value containing a comma would split into extra fields
    ''' when joined or split with it.
    ''' </summary>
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
    ''' <summary>
    ''' Each folder string begins with a backslash, so appending it directly to a path without a
    ''' trailing separator yields a nested path, e.g. "C:" &amp; strDirSie gives "C:\Sistemas
    ''' SIERRA".
    ''' </summary>
    Private strDirSie As String = "\Sistemas SIERRA"
    Private strDirUti As String = "\Utilerias SIERRA\Utilerias de Base de Datos SQL"

    Private strDirCfdi As String = "\Facturación Rfc\Cfdi"
    ''' <summary>
    ''' DataRow fields are Nothing until assigned from a table; reading a column through them before
    ''' that raises NullReferenceException.
    ''' </summary>
    Private dr1 As DataRow
    Private dr2 As DataRow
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
    Private proLoc As New Process
    ''' <summary>
    ''' fs and br stay Nothing until opened; a BinaryReader over the FileStream should be closed
    ''' before the stream, and both must be closed to release the file lock.
    ''' </summary>
    Private fs As FileStream
    Private br As BinaryReader
    ''' <summary>
    ''' Defaults to False; it only reports an error if some step sets it and it is reset before each
    ''' new attempt.
    ''' </summary>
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
    ''' <summary>
    ''' The tax-related decimals start at 0, so a rate or base never assigned contributes nothing to
    ''' a computed amount.
    ''' </summary>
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
    ''' <summary>
    ''' intCan is an Integer while decCan is a Decimal, so assigning a fractional quantity to intCan
    ''' rounds it (banker's rounding in VB conversions).
    ''' </summary>
    Private intCan As Integer
    Private intO As Integer
    Private strImpuesto As String
    Private strTipoFactor As String
End Class
