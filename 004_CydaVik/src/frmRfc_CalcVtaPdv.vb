' Declares the shared state of a Windows Forms form: its designer controls, a group of separate
' SQL Server connections, many command, adapter, reader, dataset and view objects, and a large set
' of scratch strings, counters, totals and arrays. All of these are instance fields, so every
' method of the partial class reads and writes the same values, and results from one step stay
' available to later steps. Most objects are created by field initializers when the form is
' constructed, but the readers stay Nothing until a command fills them. The constructor then
' builds the controls, and Dispose releases the designer component container before handing off to
' the base form.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.math

Partial Public Class frmRfc_CalcVtaPdv
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers in the partial class bind to these controls with Handles
    ''' clauses, and Friend exposes them to the whole assembly; all are Nothing until
    ''' InitializeComponent assigns them.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents dtpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cmbLoc As System.Windows.Forms.ComboBox
    Friend WithEvents lblLoc As System.Windows.Forms.Label
    ''' <summary>
    ''' A BackgroundWorker runs its DoWork handler on a pool thread, so work done there must not
    ''' touch these controls directly; the ProgressChanged and RunWorkerCompleted events are raised
    ''' back on the UI thread.
    ''' </summary>
    Friend WithEvents BGWCalculo As System.ComponentModel.BackgroundWorker
    Friend WithEvents ChkGlobalCashier As System.Windows.Forms.CheckBox
    Friend WithEvents ChkGlobalSameDay As System.Windows.Forms.CheckBox
    Friend WithEvents LblCaj As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblNombre As System.Windows.Forms.Label
    Friend WithEvents CboCaj As System.Windows.Forms.ComboBox
    Friend WithEvents chk93 As System.Windows.Forms.CheckBox
    Friend WithEvents chk92 As System.Windows.Forms.CheckBox
    Friend WithEvents chk91 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents IniciarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCaj As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Each data source gets its own SqlConnection, and a SqlConnection without multiple active
    ''' result sets allows only one open SqlDataReader at a time, so separate connections let one
    ''' reader stay open while another connection runs other commands. Each object is created here
    ''' with no connection string and stays closed until a string is set and Open is called.
    ''' </summary>
    Private cnnBDCnt As New SqlConnection            'Cuentas, layStdCta
    Private cnnBDIeps As New SqlConnection           'Tabla IEPS.IEP
    Private dapCnt As New SqlDataAdapter             'Lee ORDER.CNT
    ''' <summary>
    ''' The reader fields are declared without New and are Nothing until ExecuteReader assigns them.
    ''' A reader must be closed before its connection can run another command.
    ''' </summary>
    Private darCnt As SqlDataReader                  'Lee ORDER.CNT
    Private cmdCnt As New SqlCommand                 'Lee ORDER.CNT
    Private cnnBDAvt As New SqlConnection            'cnnBDAvt   Directorio d:  Bases de d:/sql/datos (svr-avt.avt)
    Private cnnBDCta As New SqlConnection            'cnnBDCta   Directorio pos Bases de pos/datos (pos-cta.cta)
    Private cnnBDRFCfolio As New SqlConnection       'cnnBDRFCfolio   Directorio pos Bases de pos/datos (pos-adm.adm)
    ''' <summary>
    ''' At class level a bare Dim declares a Private field, so this and the other Dim fields below
    ''' have the same access as the Private ones.
    ''' </summary>
    Dim cnnBDRFCfolio2 As New SqlConnection
    Private cnnBDSum As New SqlConnection            'cnnBDSum   Directorio pos Bases de pos/datos (pos-cta.cta) 
    Private cnnBDRFC As New SqlConnection            'cnnBDRFC   Directorio pos Bases de pos/datos (pos-adm.adm)
    Private cnnBD As New SqlConnection               'cnnBD      Directorio pos Bases de pos/datos (pos-cxc.cxc)
    Private cnnBDCtaP As New SqlConnection           'cnnBDCtaP  Directorio pos Bases de pos/datos (pos-ctap.ctap) Proveedores
    Private cnnBDIva As New SqlConnection            'cnnBDIva   Directorio pos Bases de pos/datos (pos-adm.adm)
    Private cnnBDDsc As New SqlConnection            'cnnBDDsc   Directorio pos Bases de pos/datos (pos-adm.adm)
    Private cnnBDCdx As New SqlConnection            'cnnBDCdx   Directorio pos Bases de pos/datos (pos-adm.adm) Codigos alternos
    Private cnnBDPdv As New SqlConnection            'cnnBDPdv   Directorio pos Bases de pos/datos (pos-adm.adm) Producto del punto de venta
    ''' <summary>
    ''' A new Process object holds no running program until its StartInfo is set and Start is
    ''' called.
    ''' </summary>
    Private proProc As New Process                   'Ejecuta programas
    Private dapCta2 As New SqlDataAdapter            'Inserta cuentas por cobrar   paso 2
    Dim cmdCta2 As New SqlCommand                    'Inserta cuentas por cobrar   paso 2
    Dim darCta2 As SqlDataReader                     'Lee cuentas por cobrar       paso 2
    Dim dasCta2 As New DataSet                       'Lee cuentas por cobrar       paso 2

    Dim strCta2 As String

    Dim davCta2 As New DataView                      'Lee ctas por cobrar
    Dim datCta2 As New DataTable                     'Lee ctas por cobrar

    Dim dapCtaP As New SqlDataAdapter                'Inserta CtaP
    Dim cmdCtaP As New SqlCommand                    'Inserta CtaP
    Dim darCtaP As SqlDataReader                     'Lee cuentas por cobrar       paso 2
    Dim dasCtaP As New DataSet                       'Lee cuentas por cobrar       paso 2
    Dim strCtaP As String

    Dim davCtaP As New DataView                      'Lee ctaP
    Dim datCtaP As New DataTable

    Dim dapCdx As New SqlDataAdapter                 'Codigos alternos
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlCommand
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim datCdx As New DataTable
    Dim DarCdx As SqlDataReader

    Dim dapCdx2 As New SqlDataAdapter                 'Codigos alternos 2
    Dim dasCdx2 As New DataSet
    Dim cmdCdx2 As New SqlCommand
    Dim strCdx2 As String
    Dim davCdx2 As New DataView
    Dim datCdx2 As New DataTable
    Dim DarCdx2 As SqlDataReader

    Dim dapPdv As New SqlDataAdapter                 'Producto del punto de venta

    Dim strPdv As String
    Dim dapDsc As New SqlDataAdapter
    Dim cmdDsc As New SqlCommand
    Dim darDsc As SqlDataReader
    Dim dasDsc As New DataSet
    Dim strDsc As String
    Dim davDsc As New DataView
    Dim datDsc As New DataTable
    Dim dapIeps As New SqlDataAdapter
    Dim cmdIeps As New SqlCommand
    Dim davIeps As New DataView
    Dim dasIeps As New DataSet
    Dim darIeps As SqlDataReader
    Dim strIepsX As String
    Dim strIeps As String
    Dim dapSum As New SqlDataAdapter
    Dim cmdSum As New SqlCommand
    Dim darSum As SqlDataReader
    Dim dasSum As New DataSet
    Dim strSum As String
    Dim davSum As New DataView
    Dim datSum As New DataTable
    Dim dapIva As New SqlDataAdapter
    Dim cmdIva As New SqlCommand
    Dim darIva As SqlDataReader
    Dim dasIva As New DataSet
    Dim strIva As String
    Dim davIva As New DataView
    Dim datIva As New DataTable
    Dim strPrm As String
    Dim cmdDatos As New SqlCommand
    Dim strDatos As String
    Dim dapDatos As New SqlDataAdapter
    Dim darDatos As SqlDataReader
    Dim dapNomAvt As New SqlDataAdapter
    Dim cmdNomAvt As New SqlCommand
    Dim darNomAvt As SqlDataReader
    Dim dasNomAvt As New DataSet
    Dim strNomAvt As String
    Dim davNomAvt As New DataView
    Dim datNomAvt As New DataTable
    Dim dapFolioF As New SqlDataAdapter
    Dim cmdFolioF As New SqlCommand
    Dim darFolioF As SqlDataReader
    Dim dasFolioF As New DataSet
    Dim strFolioF As String
    Dim davFolioF As New DataView
    Dim datFolioF As New DataTable
    ''' <summary>
    ''' VB array bounds are upper indexes, so MsgErr(10) has 11 slots, 0 through 10.
    ''' </summary>
    Dim MsgErr(10) As String
    Dim bolError As Boolean
    Dim strTemporal As String
    Dim strI As String             'Inicio del ciclo
    Dim strTit As String
    ''' <summary>
    ''' Field initializers run in declaration order, so intMax is already 55 when PluC and PluI are
    ''' sized just below. Each array then gets 56 slots, 0 through 55. If intMax were declared after
    ''' them it would still be 0 at that moment, and each array would have one slot. Changing intMax
    ''' later does not resize either array.
    ''' </summary>
    Dim intMax As Integer = 55
    Dim PluC(intMax) As String
    Dim PluI(intMax) As Decimal
    Dim intP As Integer
    Dim intPR As Integer
    Dim intPM As Integer
    Dim strRegTem As New Module1.RegistroTem
    Dim strMensaje As String
    ''' <summary>
    ''' These names are relative file names with no directory; code that opens them must combine
    ''' them with a path such as strPathDocs or strPathPos.
    ''' </summary>
    Dim strOrder As String = "order.que"                    'No se cuantos casos existen
    Dim strPosb As String = "pos-b"                         'Segunda letra es la base del punto de venta
    Dim strPosbxxx As String = "pos-b.xxx"                  'xxx es el número del punto de venta
    Dim strPluToCsv As String = "PLUtoCSV.csv"              'Catalogo de productos
    Dim strOrder1 As String = "order1.que"                  'no se que caso
    Dim strBKmmddaaaa As String = "BKddmmaaaa.zip"
    Dim strBKmmddaa As String = "BKddmmaa.zip"              'Backup de la base de datos
    ''' <summary>
    ''' Mid(CurDir(), 1, 2) keeps the first two characters of the working directory. For example,
    ''' "C:\Apps\Pos" gives "C:" and then "C:\SierraDocs". It is evaluated once, when the form is
    ''' constructed, so a later change of working directory does not affect it.
    ''' </summary>
    Dim strPathDocs As String = Mid(CurDir(), 1, 2) & "\SierraDocs"
    Dim strPposb As String = "ppos-b"
    Dim strRpt As String = "Rpt.txt"
    Dim strDirUti As String = "\Utilerias SIERRA\Utilerias de Base de Datos SQL"
    Dim strPathPos As String = "\Pos"
    Dim strFue As String
    Dim strDes As String
    Dim strLinea As String
    Dim strClientes As String
    Dim strManual As String
    ''' <summary>
    ''' In VB.NET a single As clause applies to every name in a Dim list, so all five of these are
    ''' String, as are the lists of Decimal and Integer fields further down.
    ''' </summary>
    Dim strCuenta, strFolio, strFolioDe, strFolioA, strFolioSt As String
    Dim strIni, strFin As String
    Dim intLinea As Integer
    Dim intReg As Integer

    Dim decSubtotal As Decimal
    Dim decTotal As Decimal
    Dim decIva As Decimal
    Dim decTotalIva As Decimal
    Dim decPagos As Decimal
    Dim decAbierto As Decimal
    Dim decSubtotalx As Decimal
    Dim decTotalx As Decimal
    Dim decCambio As Decimal
    Dim decPropina As Decimal
    Dim decCancela As Decimal
    ''' <summary>
    ''' Each array has one more slot than its declared bound. decTip has 6, decTotalLoc and
    ''' decTotalPago 10, decTotalHor 25 (index 0 through 24), and decTotalSup, decSupP and strSupT
    ''' 9. An index above the bound raises IndexOutOfRangeException.
    ''' </summary>
    Dim decTip(5) As Decimal
    Dim decTotalLoc(9) As Decimal
    Dim decTotalHor(24) As Decimal
    Dim decTotalPago(9) As Decimal
    Dim decTotalSup(8) As Decimal
    Dim decSupP(8) As Decimal
    Dim decTem, decTem2, decTem3 As Decimal
    Dim strSupT(8) As String
    Dim intLoc, intHor As Integer
    Dim intTotClientes, intClientes, intTotCuentas, intTotPlus As Integer
    Dim strFechag, strFechaBk As String
    Dim strB10, strB40 As String
    Dim decB10 As Decimal
    Dim decP1, decP2, decP3, decP4 As Decimal
    Dim intI, intK, intJ, intR, intKont As Integer
    ''' <summary>
    ''' The ZipForge archive component is created with the form and shared by every method that
    ''' reads or writes an archive through it; it is not added to the components container.
    ''' </summary>
    Dim ZipForge1 As New ComponentAce.Compression.ZipForge.ZipForge
    Dim strZip As String

    Dim proLoc As New Process
    Dim strClaveFecha As String
    Dim strNombre As String
    Dim strUrl As String
    Dim strUrlVideo As String

    Dim strLoc As String

    Dim strTem As String

    Dim strPlu As String

    Dim strCat As String
    Dim strSistema As String

    Dim decIvaPor As Decimal
    Dim decIva97 As Decimal
    Dim decIvaAnt As Decimal
    Dim decAju As Decimal
    Dim intSup As Integer

    Dim strPF As String

    Dim strPathWget As String
    Dim strArchivo As String
    Dim strArch As String

    Dim strPtr2 As String

    Dim intVec As Integer

    Dim intMensaje As Integer

    Dim Respuesta As Object

    Dim strHor As String

    Dim strfecG As String
    Dim strTPos As String
    Dim strNot As String
    Dim strCta As String
    Dim strNma As String
    Dim strMea As String
    Dim strMet As String
    Dim strCla As String
    Dim strCli As String
    Dim strPen As String
    Dim strCaj As String
    Dim strFol As String
    Dim strLocal As String
    Dim strHco As String
    Dim strRcd As String
    Dim strPtr As String
    Dim strTrf As String
    Dim strCt2 As String

    Dim strFec As String
    Dim strRfcF As String
    Dim strFecF As String
    Dim strStaFac As String
    Dim strP As String
    Dim intPer As Integer

    Dim intFac As Integer
    Dim intErr As Integer
    Dim intTabIva As Integer

    Dim decCar As Decimal
    Dim decCob As Decimal
    Dim decCam As Decimal
    Dim decIvax As Decimal
    Dim decSum As Decimal
    Dim decDsc As Decimal
    Dim decPro As Decimal
    Dim decCan As Decimal
    Dim decUni As Decimal
    Dim datFec As Date

    Dim bolExisteFac As Boolean
    Dim bolAnoDif As Boolean
    Dim bolExisteRegistro As Boolean
    Dim decFacGloF As Decimal

    Dim decBas16 As Decimal
    Dim decBas8 As Decimal
    Dim decBas0 As Decimal
    Dim decBas As Decimal
    Dim decPorIva As Decimal

    Dim decTotDsc As Decimal

    Dim strSqlFecha As String
    Dim strAno As String

    Dim strBDRFCt As String
    Dim strcnnBDRFCt As String

    Dim strBKaaaammdd As String
    Dim strBDPdv As String
    Dim strCnnBDm As String
    Dim strConecBD As String

    Dim strPathPdv As String
    Dim strCnnBD As String
    Dim strCnnBDRfcAa As String

    Dim strSvrSql As String
    ''' <summary>
    ''' intPtrA, intCon, intPtr and intStaCre are all Integer and start at 0.
    ''' </summary>
    Dim intPtrA, intCon, intPtr, intStaCre As Integer

    Dim decSub, decPorDsc, decDscCalc, decSubCalc, decIvaCalc, decTotSub As Decimal
    Dim decIeps As Decimal

    Dim strSkuX, strTabIeps, strVecSku, strTabIva As String
    Dim strFolTxt As String        'ieps.tbl de tickets

    Dim decPorcIva As Decimal
    Dim decPorcIeps As Decimal
    Dim decTotIva As Decimal
    Dim decTotIeps As Decimal
    Dim decExt As Decimal
    Dim decTotBas As Decimal
    Dim decBasNet As Decimal
    Dim decDscNet As Decimal
    Dim decIepsCalc As Decimal
    ''' <summary>
    ''' Decimal fields start at 0 without an initializer, so the explicit "= 0" on decBasIeps gives
    ''' the same starting value as these.
    ''' </summary>
    Dim decIepsX, dec91, dec92, dec93, dec94, dec95, dec96, dec97, dec98, dec99 As Decimal
    Dim decBasIeps As Decimal = 0
    ''' <summary>
    ''' dtEmp starts as an empty DataTable with no columns; it has none until code fills it or adds
    ''' columns.
    ''' </summary>
    Dim dtEmp As New DataTable

    ''' <summary>
    ''' VB runs the field initializers above after the implicit base constructor call and before
    ''' this body. The connections and adapters therefore already exist when InitializeComponent
    ''' creates the controls and assigns the WithEvents fields.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not during finalization. The Nothing
        ' check covers a form whose designer added no components to the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form disposal releases the window handle and child controls, so it runs after
        ' the form's own container is released.
        MyBase.Dispose(disposing)
    End Sub
End Class
