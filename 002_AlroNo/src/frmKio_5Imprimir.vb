' Holds the state of a Windows Forms form as class-level fields: designer-created controls,
' references to other forms, and a large set of ADO.NET connection, command, adapter, reader,
' dataset and view objects, together with strings, flags, counters, decimal amounts, dates and XML
' objects that its members work with. Because each of these is a field rather than a local, a
' value set by one event handler stays visible to every later handler of the same form instance,
' so the order in which handlers run decides what each field holds. A field read before it is
' assigned holds its type's default: Nothing for objects, strings and arrays, zero for numbers,
' False for Booleans and Date.MinValue for dates.
Partial Public Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents, so a method of the class can attach to its events with
    ''' a Handles clause; assigning a new instance to the field moves those handlers to it, and
    ''' setting the field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents txtClaveRfc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblDireccion As System.Windows.Forms.Label
    Friend WithEvents lblColonia As System.Windows.Forms.Label
    Friend WithEvents lblCiudad As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lblFactura As System.Windows.Forms.Label
    Friend WithEvents lblReferencia As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblConsumoAnual As System.Windows.Forms.Label
    Friend WithEvents txtClaveConcepto As System.Windows.Forms.TextBox
    Friend WithEvents txtUnitario As System.Windows.Forms.TextBox
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents lblSubtotal As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    ''' <summary>
    ''' An ErrorProvider shows an icon with a message beside a control through SetError, and one
    ''' provider serves any number of controls on the form.
    ''' </summary>
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblDescripcionConcepto As System.Windows.Forms.Label
    Friend WithEvents txtCantidad As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A DataGridTableStyle applies to a DataGrid only when its MappingName matches the name of the
    ''' bound table, and the column fields below affect the grid only once they are added to its
    ''' GridColumnStyles.
    ''' </summary>
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' Cantidad, Unitario, ClaveConcepto, DescripcionConcepto and Extension use
    ''' DataGridTextBoxColumnNoActiveCell, whereas Unidad and TabIva are plain
    ''' DataGridTextBoxColumn, so a change to column behaviour has to allow for both kinds.
    ''' </summary>
    Friend WithEvents Cantidad As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unitario As DataGridTextBoxColumnNoActiveCell
    ''' <summary>
    ''' System.Windows.Forms.DataGrid is the older grid type, styled through table styles and column
    ''' styles rather than through DataGridView column objects.
    ''' </summary>
    Friend WithEvents grdCardex As System.Windows.Forms.DataGrid
    Friend WithEvents lblImpFactura As System.Windows.Forms.Label
    Friend WithEvents ClaveConcepto As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DescripcionConcepto As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Extension As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents lblExtension As System.Windows.Forms.Label
    ''' <summary>
    ''' A ContextMenu appears only after it is assigned to a control's ContextMenu property, and its
    ''' MenuItem fields raise Click through WithEvents like the controls.
    ''' </summary>
    Friend WithEvents cmnConcepto As System.Windows.Forms.ContextMenu
    Friend WithEvents mcConsultaConcepto As System.Windows.Forms.MenuItem
    Friend WithEvents mcAltaConcepto As System.Windows.Forms.MenuItem
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents lblPorcIva As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblVer As System.Windows.Forms.Label
    ''' <summary>
    ''' txtForPag, txtMetPag and txtRegFis are of type ControlTextBoxString.clase_TextBoxString
    ''' rather than TextBox, so members that expect a plain TextBox cannot assume these three share
    ''' its type.
    ''' </summary>
    Friend WithEvents txtForPag As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtMetPag As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtCtaPag As System.Windows.Forms.TextBox
    Friend WithEvents cmbForPag As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMetPag As System.Windows.Forms.ComboBox
    Friend WithEvents lblCtaPag As System.Windows.Forms.Label
    Friend WithEvents txtRegFis As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents lblMetPag As System.Windows.Forms.Label
    Friend WithEvents Unidad As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents lblUnidad As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnEnviar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents lblMetPago As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents lblRfc As System.Windows.Forms.Label
    Friend WithEvents lblEma As System.Windows.Forms.Label
    Friend WithEvents picLogoCli As System.Windows.Forms.PictureBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents lblTicket As System.Windows.Forms.Label
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents TabIva As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents btnProp As System.Windows.Forms.Button

    ''' <summary>
    ''' Other forms are kept in fields, so an instance created in one handler can be shown, reused
    ''' or closed from another; each stays Nothing until assigned, and code using one has to test
    ''' for that first.
    ''' </summary>
    Private frmImpFactura As frmKio_ImpReportes
    Private frmEnviando As frmKio_Enviando
    Private frmProcesando As frmKio_Procesando
    Private frmMsgFin As frmKio_6Fin
    Private claImpTxt As claseImporteAtexto
    ''' <summary>
    ''' A class-level Dim declares a Private field; ProOsk is an array of Process objects that stays
    ''' Nothing until assigned, so indexing it or reading its Length before then throws.
    ''' </summary>
    Dim proProc As Process
    Dim ProOsk() As Process
    Private frmFin As frmKio_Fin

#Region "Variables_Sql"

    'Agregadas 17 noviembre 2010
    Private cnnBDRFC As SqlClient.SqlConnection                 'Base de datos de transacciones
    ''' <summary>
    ''' Each of these connections is a separate SqlConnection object; without Multiple Active Result
    ''' Sets a connection allows only one open SqlDataReader, so a second connection can run a
    ''' command while another is still reading.
    ''' </summary>
    Private cnnBDRfcFec As SqlClient.SqlConnection              'Base de datos de transacciones
    Private cnnBDRFCcli As SqlClient.SqlConnection              'Base de datos de transacciones
    Private cnnBDRfcFeFol As SqlClient.SqlConnection            'Base de datos de transacciones
    Private cnnBDRFCciudad As SqlClient.SqlConnection           'Base de datos de transacciones
    Private cnnBDRFCiva As SqlClient.SqlConnection              'Base de datos de transacciones
    Private cnnBDRFCfolio As SqlClient.SqlConnection            'Base de datos de transacciones
    Private cnnBDRFCRef As SqlClient.SqlConnection              'Base de datos de transacciones
    Private cnnBDRFCfactura As SqlClient.SqlConnection          'Base de datos de transacciones
    ''' <summary>
    ''' Fields come in groups that share a suffix, one per subject: by declared type, dap is an
    ''' adapter, das a dataset, cmd a command, dar a reader, dav a view, dat a table and str a
    ''' string; a reader has to be closed before its connection runs another command.
    ''' </summary>
    Dim dapCli As SqlClient.SqlDataAdapter
    Dim dasCli As DataSet
    Dim cmdCli As SqlClient.SqlCommand
    Dim strCli As String
    ''' <summary>
    ''' A DataView filters and sorts the rows of a DataTable without copying them, so an edit made
    ''' through the view changes the underlying table.
    ''' </summary>
    Dim davCli As DataView
    Dim datCli As DataTable
    Dim dapClientes As SqlClient.SqlDataAdapter
    Dim dasClientes As DataSet
    Dim davClientes As DataView
    Dim cmdClientes As SqlClient.SqlCommand
    Dim darClientes As SqlClient.SqlDataReader
    Dim strClientes As String
    Dim cmdSum As SqlClient.SqlCommand
    Dim strSum As String
    Dim dapIns As SqlClient.SqlDataAdapter
    Dim cmdIns As SqlClient.SqlCommand
    Dim darIns As SqlClient.SqlDataReader
    Dim dasIns As DataSet
    Dim strIns As String
    Dim dapCiudades As SqlClient.SqlDataAdapter
    Dim cmdCiudades As SqlClient.SqlCommand
    Dim darCiudades As SqlClient.SqlDataReader
    Dim strCiudades As String
    Dim dapFolFe As SqlClient.SqlDataAdapter
    Dim cmdFolFe As SqlClient.SqlCommand
    Dim darFolFe As SqlClient.SqlDataReader
    Dim dasFolFe As DataSet
    Dim strFolFe As String
    Dim cmdFec As SqlClient.SqlCommand
    Dim strFec As String
    Dim dapIvas As SqlClient.SqlDataAdapter
    Dim cmdIvas As SqlClient.SqlCommand
    Dim darIvas As SqlClient.SqlDataReader
    Dim strIvas As String
    Dim dapParametros As SqlClient.SqlDataAdapter
    Dim cmdParametros As SqlClient.SqlCommand
    Dim darParametros As SqlClient.SqlDataReader
    Dim strParametros As String
    Dim dapFacturas As SqlClient.SqlDataAdapter
    Dim dasFacturas As DataSet
    Dim cmdFacturas As SqlClient.SqlCommand
    Dim strFacturas As String
    Dim dapFactura As SqlClient.SqlDataAdapter
    Dim cmdFactura As SqlClient.SqlCommand
    Dim dasFactura As DataSet
    Dim davFactura As DataView
    Dim darFactura As SqlClient.SqlDataReader
    Dim strFactura As String
    Dim dapFolioF As SqlClient.SqlDataAdapter
    Dim cmdFolioF As SqlClient.SqlCommand
    Dim dasFolioF As DataSet
    Dim darFolioF As SqlClient.SqlDataReader
    Dim strFolioF As String
    Dim dapCardex As SqlClient.SqlDataAdapter
    Dim dasCardex As DataSet
    Dim cmdCardex As SqlClient.SqlCommand
    Dim strCardex As String
    Dim davCardex As DataView
    Dim datCardex As DataTable
    Dim dapCdx As SqlClient.SqlDataAdapter
    Dim darCdx As SqlClient.SqlDataReader
    Dim dasCdx As DataSet
    Dim cmdCdx As SqlClient.SqlCommand
    Dim strCdx As String
    Dim davCdx As DataView
    Dim datCdx As DataTable
    Dim dapConceptos As SqlClient.SqlDataAdapter
    Dim cmdConceptos As SqlClient.SqlCommand
    Dim strConceptos As String
    Dim darConceptos As SqlClient.SqlDataReader
    Dim strClave As String
    Dim strDescripcion As String
    Dim decUnitario As Decimal
    Dim strDatos As String
    Dim cmdDatos As SqlClient.SqlCommand
    Dim strIncFolio As String
    Dim cmdFolio As SqlClient.SqlCommand
    Dim strFolio As String
    ''' <summary>
    ''' intFolio is a 32-bit Integer limited to 2,147,483,647; with Visual Basic's default overflow
    ''' checking, adding 1 to that value throws an OverflowException instead of wrapping around.
    ''' </summary>
    Dim intFolio As Integer
    Dim strIncRef As String
    Dim cmdRef As SqlClient.SqlCommand
    Dim strRef As String
    Dim intRef As Integer
    Dim bolExisteRegistro As Boolean
    '190506 globales de transferencia de datos
    Dim bolError As Boolean
    Dim bolErrorConcepto As Boolean
    Dim bolErrorTimbrar As Boolean
    Dim strTemporal As String
    Dim strClaveParametros As String
    Dim intMensaje As Integer
    Dim intI As Integer
    ''' <summary>
    ''' respuesta is typed Object, so any value stored here is boxed, and reading it back as a
    ''' specific type needs a conversion.
    ''' </summary>
    Dim respuesta As Object
    Dim MsgErr() As String
    Dim bolNuevaFactura As Boolean
    Dim bolNuevoCardex As Boolean
    'Valor de IVA
    Dim strClaveIva As String
    ''' <summary>
    ''' strPorcIva is text while decPorcIva is Decimal; CDec and CStr convert between them using the
    ''' current culture, so where the decimal separator is a comma, the text 0.16 is not read as
    ''' sixteen hundredths.
    ''' </summary>
    Dim strPorcIva As String
    'Fin de las variables para la conexion con SQL
    'Folio
    Dim strFolIni As String
    Dim strFolFin As String
    'Fecha de Caducidad
    Dim strCadOri As String
    ''' <summary>
    ''' A Date field that has never been assigned equals Date.MinValue, so testing it against that
    ''' value tells an unset date apart from one that was set.
    ''' </summary>
    Dim datFecCad As Date
    'Maximo de reglones
    Dim intReg As Integer
    Dim maxReg As Integer
    'cantidades para factura
    Dim decSubtotal As Decimal
    ''' <summary>
    ''' Decimal keeps base-ten digits exactly: 0.1D + 0.2D equals 0.3D, which lets sums of these
    ''' amounts be compared for equality without binary rounding.
    ''' </summary>
    Dim decIva As Decimal
    Dim decTotal As Decimal
    Dim decExtension As Decimal
    Dim decPorcIva As Decimal
    Dim decPropina As Decimal 'Agregado 17 Febrero 
    Dim decPropCdx As Decimal 'Agregado 19 Febrero 2012
    Dim decUnit As Decimal
    'Variable para actualizar Status Factura
    Dim strStatusFactura As String
    Dim strPrm As String
    'Variables para impresión de factura
    Dim decRetIsr As Decimal
    Dim decRetIva As Decimal
    Dim decConsumoAnual As Decimal
    Dim strMes As String
    Dim strAno As String
    'Fecha de operación (Pago) para efectos de factura y cardex
    Dim strAnoOpe As String
    Dim strFecha As String
    Dim strFechaG As String
    Dim bolFac As Boolean
    Dim bolRef As Boolean
    Dim bolInter As Boolean
    'Variables para el envio de e-mail
    Dim bolTimbrar As Boolean
    Dim strPath1 As String
    Dim strPath2 As String
    '190124
    Dim strEmail As String
    Dim strEmail1 As String
    Dim strEmail2 As String
    Dim strEmailX As String
    Dim strPdf As String
    Dim strAddenda As String
    '150422
    Dim intSsl As Integer
    Dim bolSsl As Boolean
    Dim strNumSiva As String
    Dim strProp As String 'Agregado 28 febrero 2012
    Dim strNum As String
    Dim strLinea As String
    Dim strTxt As String
    Dim strSpa As String
    Dim strR As String
    Dim strUni As String
    Dim strTiv As String
    '140228
    Dim strFecFe As String
    Dim strPath As String
    '190124
    Dim strMsgAnt As String
    Dim strFacAnt As String

    'Variables incorporadas para modificar el proceso de importacion y separacion de tablas
    Dim decTotTot As Decimal
    Dim decTotSub As Decimal
    Dim decCan As Decimal
    Dim decUni As Decimal
    Dim decExt As Decimal
    Dim decPiv As Decimal
    Dim decTotIva As Decimal 'Agregado 28 Febrero 2012
    Dim decSubSiva As Decimal 'Agregado 28 Febrero 2012

    Dim intJ As Integer
    Dim intDv As Integer
    Dim intErr As Integer
    ''' <summary>
    ''' Ped, Fec and Adu are arrays that stay Nothing until created; ReDim Preserve resizes one and
    ''' keeps its contents, while a plain ReDim clears them.
    ''' </summary>
    Dim Ped() As String
    Dim Fec() As String
    Dim Adu() As String
    Dim datFecFe As Date

    Dim modRfcX As String
    Dim mCliRfcX As String
    'Variables
    Dim strSoc As String
    Dim strDiv As String
    Dim strDocPdf As String
    Dim strRfc As String
    Dim strVecDv As String
    Dim strDv As String
    Dim strArch As String
    Dim strMsg As String
    Dim strPF As String
    '150624CarDemo
    Dim strDirTxt As String
    '150709
    Dim strCveCiu As String
    '150724Ver
    Dim strMensaje As String
    Dim strAsunto As String
    Dim bolExiste As Boolean
    Dim bolOK As Boolean
    Dim bolErr As Boolean
    Dim bolResp As Boolean
    Dim bolErrTem As Boolean
    '150918 para modulo peso en cardex
    Dim intKI As Integer
    Dim intTot As Integer 'Por letra
    Dim intKJ As Integer
    Dim intRes As Integer
    Dim intMax As Integer
    Dim decSubF As Decimal
    Dim decIvaF As Decimal
    Dim decTotF As Decimal
    Dim decFacGloF As Decimal
    'Variables para obtener el folio de letras
    Dim intVal() As Integer
    ''' <summary>
    ''' A DataRow belongs to a single DataTable, so adding dr1 or dr2 to another table with Rows.Add
    ''' throws an ArgumentException, whereas ImportRow copies the row instead.
    ''' </summary>
    Dim dr1 As DataRow
    Dim dr2 As DataRow

    ''200813
    Dim proLoc As Process
    Dim strDirSie As String
    Dim strDirCfdi As String

    Dim bLoad As Boolean

    '160914
    Dim datFecha As Date
    Dim smTotal As String
    ''' <summary>
    ''' These strings sit beside Decimal fields of similar names; Decimal.ToString keeps the stored
    ''' scale, so 10.50D gives the text 10.50 while 10.5D gives 10.5, even though both values are
    ''' equal.
    ''' </summary>
    Dim sdecTotF As String
    Dim smNeto As String
    Dim sdecSubF As String
    Dim sdecFacGloF As String
    Dim sdecUnit As String
    Dim strSfg As String
    Dim strSelloCfd As String
    '181208
    Dim decFacGloIvaF As Decimal
    Dim decFacGloTotF As Decimal


    '170105
    Dim strImp As String
    Dim strEnt As String
    Dim strDec As String
    Dim strResp As String
    Dim decEnt As Decimal
    Dim decDec As Decimal
    Dim fs As System.IO.FileStream
    Dim br As System.IO.BinaryReader

    '210420
    Dim strCadOriTim As String
    Dim strCerSatTim As String
    Dim strFecTim As String
    Dim strSelSatTim As String
    Dim strUuidTim As String
    Dim strMsgTim As String
    Dim strStaTim As String

    '160628
    Dim strDocXml As String
    Dim strDocXmlAnt As String 'cfdi anterior
    Dim certificadoSello As String
    Dim claveCertSello As String
    Dim CertificadoPac As String
    Dim ClaveCertPac As String
    Dim cfdiBase As String
    Dim archxml As String
    Dim xsltCadenaoriginal As String
    Dim esquemaCFDv3 As String
    ''' <summary>
    ''' XmlDocument loads the whole document into memory, and because PreserveWhitespace is False by
    ''' default, whitespace-only nodes are dropped on Load and the saved text can differ from the
    ''' text that was loaded.
    ''' </summary>
    Dim doc As System.Xml.XmlDocument
    Dim tim As System.Xml.XmlDocument
    ''' <summary>
    ''' Writing through a StreamWriter with Encoding.UTF8 puts a byte-order mark at the start of the
    ''' output, while New UTF8Encoding(False) writes none.
    ''' </summary>
    Dim UTF8withoutBOM As System.Text.Encoding
    Dim validSchema As Boolean
    '180412
    Dim dllxml As String
    '140107
    Dim strB10 As String
    Dim strB40 As String
    ''' <summary>
    ''' These Double fields hold binary fractions, unlike the Decimal amounts: 0.1 + 0.2 gives
    ''' 0.30000000000000004 as a Double, so comparing results for exact equality can fail.
    ''' </summary>
    Dim dblB10 As Double
    Dim dblP1 As Double
    Dim dblP2 As Double
    Dim dblP3 As Double
    Dim dblP4 As Double
    Dim strPluX As String
    Dim strDesX As String
    Dim strPtrUlt As String
    Dim strPtrCta As String
    Dim strDesConX As String
    Dim strUniX As String
    Dim strTabIva As String
    Dim decCanX As Decimal
    Dim decUniX As Decimal
    Dim decExtX As Decimal
    Dim decTotNotX As Decimal
    Dim decPropX As Decimal
    Dim decPropTotX As Decimal
    Dim decAjuX As Decimal
    Dim decAjuTotX As Decimal
    Dim decPorDscX As Decimal
    Dim decIvaX As Decimal
    Dim decTotIvaX As Decimal
    Dim strCiuA As String
    Dim strEdoA As String
    Dim strPaiA As String
    Dim strCveRfc As String
    Dim strSkuX As String
    Dim strNombX As String
    Dim intFactX As Integer
    Dim intFolNotaX As Integer
    Dim datFechX As Date
    Dim decTotaX As Decimal
    Dim strOrder1 As String
    Dim strBKmmddaaaa As String
    '150505 para confirmar transferencia de datos
    Dim strSistema As String
    '151210
    Dim strTem As String
    Dim strZip As String
    '160628
    Dim strFecVta As String
    Dim strVerSO As String
    Dim bolErrTransf As Boolean

    Dim strPathDocs As String

    Dim strRegTem As RegistroTem

    ''' <summary>
    ''' ZipForge1 is declared without New, so it is Nothing until an instance is created and
    ''' assigned.
    ''' </summary>
    Dim ZipForge1 As ComponentAce.Compression.ZipForge.ZipForge

    Dim datFecVta As Date
    Dim datFecSel As Date

    '160419 validacion ciudad
    Dim cnnBDRfcCiu As SqlClient.SqlConnection
    ''' <summary>
    ''' The cnnBDRfcCiu connection declared just above uses Dim, which at class level makes it
    ''' Private, just like the connections declared with the Private keyword.
    ''' </summary>
    Dim strRegistro As String
    Dim strServidor As String
    '170327
    Dim strVector As String
    Dim strVecZro As String
    '170622
    Dim strEmailAnt As String
    Dim strFeSer As String
    Dim strArchivo As String
    Dim strRfcAnt As String
    Dim strAutSs As String
    Dim strActSft As String
    Dim strFue As String
    Dim strDes As String
    '171016
    Dim strDoc As String
    Dim strSft As String
    Dim strCnx As String
    Dim strMon As String
    '17040125
    Dim intFolFac As Integer
    ''' <summary>
    ''' Visual Basic identifiers are case-insensitive, so a reference written as bolExisteFolio
    ''' reaches this same field.
    ''' </summary>
    Dim bolexisteFolio As Boolean
#End Region
#Region "VariablesReferencia"
    ''' <summary>
    ''' A #Region only groups lines for the editor and has no effect on the compiled class, so
    ''' strReferencia is an ordinary private field like those above it.
    ''' </summary>
    Dim strReferencia As String
#End Region
End Class
