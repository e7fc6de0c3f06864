' Declares the per-instance state of a Windows Forms form: its controls and a large set of private
' fields that the class's members read and write across calls and events. Controls are Friend
' WithEvents, so any handler bound with a Handles clause follows whichever control instance the
' field currently holds. Data access uses SQL Server types from System.Data.SqlClient, grouped by
' a shared name stem into sets of connection, command, adapter, reader, dataset, view and query
' string. Apart from intAA, no field has an initializer, so each one starts at its type's default
' value until a member assigns it.
Imports System.Data.SqlClient
Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disposing an IContainer disposes every component added to it. The field starts as Nothing,
    ''' so calling Dispose on it before it is assigned throws NullReferenceException.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because the field is declared WithEvents, assigning a new control to it detaches
    ''' Handles-bound handlers from the old control and attaches them to the new one. Assigning
    ''' Nothing detaches them.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Friend access makes these controls reachable from any code in the same assembly, not only
    ''' from this form.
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
    ''' <summary>
    ''' TextBox.Text is always a String. Turning text such as "12.50" into the value 12.5D needs a
    ''' conversion, and Decimal.Parse throws FormatException when the text is not a number.
    ''' </summary>
    Friend WithEvents txtClaveConcepto As System.Windows.Forms.TextBox
    Friend WithEvents txtUnitario As System.Windows.Forms.TextBox
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents lblSubtotal As System.Windows.Forms.Label
    ''' <summary>
    ''' A single ToolTip serves many controls, because SetToolTip stores separate text for each
    ''' control passed to it.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' ToolBar buttons pick their pictures from an ImageList by ImageIndex. An index outside the
    ''' list shows no image.
    ''' </summary>
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Calling SetError with text shows an icon beside that control, with the text as its tooltip,
    ''' and the icon stays until the control's error text is cleared.
    ''' </summary>
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents btbaSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaSep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaSep4 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' The legacy ToolBar raises a single ButtonClick event for all of its buttons. The event args
    ''' carry the ToolBarButton that was pressed, so one handler can tell buttons apart by comparing
    ''' against these fields.
    ''' </summary>
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents lblDescripcionConcepto As System.Windows.Forms.Label
    Friend WithEvents txtCantidad As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A DataGridTableStyle applies only to the DataTable whose TableName matches its MappingName.
    ''' When the names differ, the grid falls back to its default columns and the styled columns are
    ''' not used.
    ''' </summary>
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Cantidad As AlroNo.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unitario As AlroNo.DataGridTextBoxColumnNoActiveCell
    ''' <summary>
    ''' The legacy DataGrid draws one source at a time. Setting DataSource and DataMember, or
    ''' calling SetDataBinding, chooses which table it shows and which table style applies.
    ''' </summary>
    Friend WithEvents grdCardex As System.Windows.Forms.DataGrid

    Private claExhibeLogo As claseExhibeLogo
    ''' <summary>
    ''' These form fields start as Nothing. A modeless form that has been closed is also disposed,
    ''' so showing it again throws ObjectDisposedException unless a new instance is assigned first.
    ''' </summary>
    Private frmImpFactura As frmKio_ImpReportes
    Private frmEnviando As frmKio_Enviando
    Private claImpTxt As claseImporteAtexto
    ''' <summary>
    ''' A Process object holds an operating-system handle until Close or Dispose is called.
    ''' HasExited and WaitForExit report on the process that the object refers to.
    ''' </summary>
    Private proProc As Process
    ''' <summary>
    ''' This array field starts as Nothing, not as an empty array, so reading ProOsk.Length before
    ''' assignment throws. Process.GetProcessesByName returns an empty array when no process
    ''' matches.
    ''' </summary>
    Private ProOsk() As Process
    Private frmMsgConecSql As frmKio_MsgConecSql
    Private claLicMacAdr As claseMacAdr
    Private claLicMacAdrVista As claseMacAdrVista
    Private claLeerSSkey As claseLeerSSkey
    Private frmfin As frmKio_Fin
    Private claValFormatoFecha As claseValidarFormatoFecha
    Private claLicsServidor As claseLicsServidor
    Private ActualizaBDRfc As dllActualizaBDRfc.claActBDRfc
    Private ActualizaSsDat As dllActualizaSsDat.claActSsDat
    Private ActualizaSskey As dllActualizaSsKey.claActSsKey
    Private InstServSierra As dllInstServSierra.claInstServSierra
    Private InstalaLicencia As claseInstalaLicencia
    Private frmAltaClientes As frmKio_AltaClientes
    Private frmKiosco2 As frmKio_1Rfc
    Private frmKiosco3 As frmKio_Web
    ''' <summary>
    ''' Each of these nine fields is a separate SqlConnection object. Unless the connection string
    ''' enables MultipleActiveResultSets, only one SqlDataReader can be open on a connection at a
    ''' time, so a query run while a reader is still open must go through a different connection.
    ''' </summary>
    Private cnnBDRFC As SqlConnection
    Private cnnBDRfcFec As SqlConnection
    Private cnnBDRFCcli As SqlConnection
    Private cnnBDRfcFeFol As SqlConnection
    Private cnnBDRFCciudad As SqlConnection
    Private cnnBDRFCiva As SqlConnection
    Private cnnBDRFCfolio As SqlConnection
    Private cnnBDRFCRef As SqlConnection
    Private cnnBDRFCfactura As SqlConnection
    ''' <summary>
    ''' SqlDataAdapter.Fill opens the connection itself if it is closed and closes it again
    ''' afterwards. If the connection is already open, Fill leaves it open.
    ''' </summary>
    Private dapCli As SqlDataAdapter
    Private dasCli As DataSet
    Private cmdCli As SqlCommand
    Private strCli As String
    ''' <summary>
    ''' A DataView filters and sorts its DataTable without copying the rows. Editing a row through
    ''' the view changes the underlying table.
    ''' </summary>
    Private davCli As DataView
    Private datCli As DataTable
    Private dapClientes As SqlDataAdapter
    Private dasClientes As DataSet
    Private davClientes As DataView
    Private cmdClientes As SqlCommand
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until Close is called. Reading after Close throws
    ''' InvalidOperationException.
    ''' </summary>
    Private darClientes As SqlDataReader
    Private strClientes As String
    Private cmdSum As SqlCommand
    Private strSum As String
    Private dapIns As SqlDataAdapter
    Private cmdIns As SqlCommand
    Private darIns As SqlDataReader
    Private dasIns As DataSet
    Private strIns As String
    Private dapCiudades As SqlDataAdapter
    Private cmdCiudades As SqlCommand
    Private darCiudades As SqlDataReader
    Private strCiudades As String
    Private dapFolFe As SqlDataAdapter
    Private cmdFolFe As SqlCommand
    Private darFolFe As SqlDataReader
    Private dasFolFe As DataSet
    Private strFolFe As String
    Private cmdFec As SqlCommand
    Private strFec As String
    Private dapIvas As SqlDataAdapter
    Private cmdIvas As SqlCommand
    Private darIvas As SqlDataReader
    Private strIvas As String
    Private dapParametros As SqlDataAdapter
    Private cmdParametros As SqlCommand
    Private darParametros As SqlDataReader
    Private strParametros As String
    Private dapFacturas As SqlDataAdapter
    Private dasFacturas As DataSet
    Private cmdFacturas As SqlCommand
    Private strFacturas As String
    Private dapFactura As SqlDataAdapter
    Private cmdFactura As SqlCommand
    Private dasFactura As DataSet
    Private davFactura As DataView
    Private darFactura As SqlDataReader
    Private strFactura As String
    Private dapFolioF As SqlDataAdapter
    Private cmdFolioF As SqlCommand
    Private dasFolioF As DataSet
    Private darFolioF As SqlDataReader
    Private strFolioF As String
    Private dapCardex As SqlDataAdapter
    Private dasCardex As DataSet
    Private cmdCardex As SqlCommand
    Private strCardex As String
    Private davCardex As DataView
    Private datCardex As DataTable
    Private dapCdx As SqlDataAdapter
    Private darCdx As SqlDataReader
    Private dasCdx As DataSet
    Private cmdCdx As SqlCommand
    Private strCdx As String
    Private davCdx As DataView
    Private datCdx As DataTable
    Private dapConceptos As SqlDataAdapter
    Private cmdConceptos As SqlCommand
    Private strConceptos As String
    Private darConceptos As SqlDataReader
    Private strClave As String
    Private strDescripcion As String
    ''' <summary>
    ''' Decimal holds base-ten fractions exactly. For example, 0.1D + 0.2D is exactly 0.3D, which
    ''' suits the amount fields declared here.
    ''' </summary>
    Private decUnitario As Decimal
    Private strDatos As String
    Private cmdDatos As SqlCommand
    Private strIncFolio As String
    Private cmdFolio As SqlCommand
    Private strFolio As String
    Private intFolio As Integer
    Private strIncRef As String
    Private cmdRef As SqlCommand
    Private strRef As String
    Private intRef As Integer
    Private bolExisteRegistro As Boolean
    Private bolError As Boolean
    Private bolErrorConcepto As Boolean
    Private bolErrorTimbrar As Boolean
    Private strTemporal As String
    Private strClaveParametros As String
    Private intMensaje As Integer
    Private intI As Integer
    Private respuesta As Object
    ''' <summary>
    ''' This array field also starts as Nothing. Indexing into it before it is assigned or ReDim'd
    ''' throws NullReferenceException.
    ''' </summary>
    Private MsgErr() As String
    Private bolNuevaFactura As Boolean
    Private bolNuevoCardex As Boolean
    Private strConsecutivo As String
    Private strClaveIva As String
    Private strPorcIva As String
    Private strFolIni As String
    Private strFolFin As String
    Private strCadOri As String
    ''' <summary>
    ''' An unassigned Date field holds Date.MinValue, which is midnight on 1/1/0001, not the current
    ''' date.
    ''' </summary>
    Private datFecCad As Date
    Private intReg As Integer
    Private maxReg As Integer
    Private decSubtotal As Decimal
    Private decIva As Decimal
    Private decTotal As Decimal
    Private decExtension As Decimal
    Private decPorcIva As Decimal
    Private decPropina As Decimal
    Private decPropCdx As Decimal
    Private decUnit As Decimal
    ''' <summary>
    ''' Integer fields start at 0 and Boolean fields start at False, so reading a flag before it is
    ''' set gives False rather than an error.
    ''' </summary>
    Private intImpFac As Integer
    Private intImpRep As Integer
    Private strStatusFactura As String
    Private strPrm As String
    Private decRetIsr As Decimal
    Private decRetIva As Decimal
    Private decConsumoAnual As Decimal
    Private strMes As String
    Private strAno As String
    Private strAnoOpe As String
    Private strFecha As String
    Private strFechaG As String
    Private bolFac As Boolean
    Private bolRef As Boolean
    Private bolInter As Boolean
    Private bolTimbrar As Boolean
    Private strPath1 As String
    Private strPath2 As String
    Private strEmail As String
    Private strEmail1 As String
    Private strEmail2 As String
    Private strEmailX As String
    Private strPdf As String
    Private strAddenda As String
    Private intSsl As Integer
    Private bolSsl As Boolean
    Private strNumSiva As String
    Private strProp As String
    Private strNum As String
    Private strLinea As String
    Private strTxt As String
    Private strSpa As String
    Private strR As String
    Private strUni As String
    Private strTiv As String
    Private strFecFe As String
    Private strPath As String
    Private strMsgAnt As String
    Private decTotTot As Decimal
    Private decTotSub As Decimal
    Private decCan As Decimal
    Private decUni As Decimal
    Private decExt As Decimal
    Private decPiv As Decimal
    Private decTotIva As Decimal
    Private decSubSiva As Decimal
    Private intJ As Integer
    Private intDv As Integer
    Private intErr As Integer
    Private Ped() As String
    Private Fec() As String
    Private Adu() As String
    Private datFecFe As Date
    Private modRfcX As String
    Private mCliRfcX As String
    Private strSoc As String
    Private strDiv As String
    Private strDocPdf As String
    Private strRfc As String
    Private strVecDv As String
    Private strDv As String
    Private strArch As String
    Private strMsg As String
    Private strPF As String
    Private strDirTxt As String
    Private strCveCiu As String
    Private strMensaje As String
    Private strAsunto As String
    Private bolExiste As Boolean
    Private bolOK As Boolean
    Private bolErr As Boolean
    Private bolResp As Boolean
    Private bolErrTem As Boolean
    Private intKI As Integer
    Private intTot As Integer
    Private intKJ As Integer
    Private intRes As Integer
    Private intMax As Integer
    Private decSubF As Decimal
    Private decIvaF As Decimal
    Private decTotF As Decimal
    Private decFacGloF As Decimal
    Private intVal() As Integer
    ''' <summary>
    ''' A DataRow belongs to exactly one DataTable. Adding the same row to another table throws
    ''' ArgumentException, so copying a row needs ImportRow or a newly created row.
    ''' </summary>
    Private dr1 As DataRow
    Private dr2 As DataRow
    Private proLoc As Process
    Private strDirSie As String
    Private strDirUti As String
    Private strDirFac As String
    Private strDirCfdi As String
    Private strPathMsg As String
    Private bLoad As Boolean
    Private datFecha As Date
    Private smTotal As String
    Private sdecTotF As String
    Private smNeto As String
    Private sdecSubF As String
    Private sdecFacGloF As String
    Private sdecUnit As String
    Private strSfg As String
    Private strSelloCfd As String
    Private decFacGloIvaF As Decimal
    Private decFacGloTotF As Decimal
    Private intLen As Integer
    Private strImp As String
    Private strEnt As String
    Private strDec As String
    Private strResp As String
    Private decEnt As Decimal
    Private decDec As Decimal
    ''' <summary>
    ''' Closing or disposing the BinaryReader also closes the FileStream it wraps. After that,
    ''' neither object can read.
    ''' </summary>
    Private fs As System.IO.FileStream
    Private br As System.IO.BinaryReader
    Private strCadOriTim As String
    Private strCerSatTim As String
    Private strFecTim As String
    Private strSelSatTim As String
    Private strUuidTim As String
    Private strMsgTim As String
    Private strStaTim As String
    Private strDocXml As String
    Private claRegSeg As claseRegistraSeguridad
    Private certificadoSello As String
    Private claveCertSello As String
    Private CertificadoPac As String
    Private ClaveCertPac As String
    Private cfdiBase As String
    Private archxml As String
    Private xsltCadenaoriginal As String
    Private esquemaCFDv3 As String
    ''' <summary>
    ''' XmlDocument.Load parses the whole file into memory. PreserveWhitespace is False by default,
    ''' so insignificant whitespace is dropped on load and is also missing from any later Save.
    ''' </summary>
    Private doc As System.Xml.XmlDocument
    Private tim As System.Xml.XmlDocument
    ''' <summary>
    ''' This Encoding field starts as Nothing. Passing it to a writer before it is assigned makes
    ''' the writer fall back to that writer's own default encoding, or fail, depending on the API.
    ''' </summary>
    Private UTF8withoutBOM As System.Text.Encoding
    Private validSchema As Boolean
    Private dllxml As String
    ''' <summary>
    ''' ShowDialog returns DialogResult.OK only when the user confirms a file. OpenFile returns a
    ''' Stream that the caller must dispose.
    ''' </summary>
    Private opfExplorador As System.Windows.Forms.OpenFileDialog
    Private stmRuta As System.IO.Stream
    Private strB10 As String
    Private strB40 As String
    ''' <summary>
    ''' Unlike the Decimal fields, these Double fields use binary floating point. For example, 0.1 +
    ''' 0.2 gives 0.30000000000000004, so Double and Decimal values can disagree in the last digits.
    ''' </summary>
    Private dblB10 As Double
    Private dblP1 As Double
    Private dblP2 As Double
    Private dblP3 As Double
    Private dblP4 As Double
    Private strPluX As String
    Private strDesX As String
    Private strPtrUlt As String
    Private strPtrCta As String
    Private strDesConX As String
    Private strUniX As String
    Private decCanX As Decimal
    Private decUniX As Decimal
    Private decExtX As Decimal
    Private decTotNotX As Decimal
    Private decPropX As Decimal
    Private decPropTotX As Decimal
    Private decAjuX As Decimal
    Private decAjuTotX As Decimal
    Private decPorDscX As Decimal
    Private decIvaX As Decimal
    Private decTotIvaX As Decimal
    Private strCiuA As String
    Private strEdoA As String
    Private strPaiA As String
    Private strCveRfc As String
    Private strSkuX As String
    Private strNombX As String
    Private intFactX As Integer
    Private intFolNotaX As Integer
    Private datFechX As Date
    Private decTotaX As Decimal
    Private strOrder1 As String
    Private strBKmmddaaaa As String
    Private strPathBK As String
    Private strSistema As String
    Private strTem As String
    Private strZip As String
    Private strFecVta As String
    Private strVerSO As String
    Private strInstPdv As String
    Private strInstLoc As String
    Private bolErrTransf As Boolean
    Private strPathDocs As String
    Private strRegTem As Module1.RegistroTem
    Private ZipForge1 As ComponentAce.Compression.ZipForge.ZipForge
    Private datFecVta As Date
    Private datFecSel As Date
    ''' <summary>
    ''' These are further separate SqlConnection objects. The one-open-reader-per-connection rule
    ''' applies to each of them independently.
    ''' </summary>
    Private cnnBDRfcCiu As SqlConnection
    Private cnnBDRfcPrm As SqlConnection
    Private strcnnBDRFC As String
    Private dapRfc As SqlDataAdapter
    Private windir As String
    Private strBDRfc As String
    Private strDir As String
    Private dapVersion As SqlDataAdapter
    Private dasVersion As DataSet
    Private cmdVersion As SqlCommand
    Private darVersion As SqlDataReader
    Private strVersion As String
    Private cmdRfc As SqlCommand
    Private dasParametros As DataSet
    Private dapOpciones As SqlDataAdapter
    Private dasOpciones As DataSet
    Private strOpciones As String
    Private strNombre As String
    Private strVectorOpciones As String
    ''' <summary>
    ''' This connection is independent of the others, so opening or closing it does not affect any
    ''' other connection's state.
    ''' </summary>
    Private cnnBDSEG As SqlConnection
    Private dapAnos As SqlDataAdapter
    Private dasAnos As DataSet
    Private darTemp As SqlDataReader
    Private strAnos As String
    Private cmdAnos As SqlCommand
    Private strClaveAnos As String
    Private intIr As Integer
    Private intJr As Integer
    Private intSegundos As Integer
    Private strRota As String
    Private bolExisteUsuario As Boolean
    Private bolAutorizaLicencia As Boolean
    Private bolAutorizafecha As Boolean
    Private bolErrLicPc As Boolean
    Private strClaveLicencia As String
    Private strAutorizaciones As String
    Private strVectorAnos As String
    Private strUsuarioSistema As String
    Private strManual As String
    Private strRegistroLicencia As Module1.RegistroLicencia
    Private strLicenciaTemporal As Module1.LicenciaTemporal
    Private strLicencia As String
    Private strLicenciaSS As String
    Private strNombreFiscalSS As String
    Private strCodigoSS As String
    Private strClaveSS As String
    Private strAutorizacionesSS As String
    Private strStatusPruebaSS As String
    Private strFechaPruebaSS As String
    Private strNumeroAutSS As String
    Private strNumeroStaSS As String
    Private intOpc As Integer
    Private intVer As Integer
    Private intMaxOpc As Integer
    ''' <summary>
    ''' This MenuItem array starts as Nothing. Its length has to cover every index that is used,
    ''' otherwise IndexOutOfRangeException is thrown.
    ''' </summary>
    Private ctrlMenu() As System.Windows.Forms.MenuItem
    Private intAA As Integer = 29   ' the option after the menu's 28, as 004's FrmRfc_MenuPrincipal sets it; 0 made Menu_Principal's Mid throw
    Private strUrl As String
    Private strPathFs As String
    Private strPathTrfRfc As String
    Private strPathBdriveZBack As String
    Private strPathBdriveZBack2 As String
    Private strPF2 As String
    Private strPathWget As String
    Private str1 As String
    Private str2 As String
    Private strCiuX As String
    Private strEdoX As String
    Private strPaiX As String
    Private strCiu As String
    Private strRegistro As String
    Private strServidor As String
    Private strVector As String
    Private strVecZro As String
    Private strEmailAnt As String
    Private strFeSer As String
    Private strTabIva As String
    Private RegSvr As Module1.RegistroServidor
    Private BolExisteLicPc As Boolean
    Private strArchivo As String
    Private strRfcAnt As String
    Private strDocXmlAnt As String
    Private strFacAnt As String
    Private strPathPos As String
    Private strCarpReport As String
    Private ExisteCarpeta As Boolean
    Private strDirUtiSs As String
    Private claValUtiKeyDoc As claseValidaUtiKeyDoc
    Private FuncCls As EncDecMD5
    Private strNomSvr As String
    Private strPathSsDat As String
    ''' <summary>
    ''' A StreamWriter buffers its output. Text reaches the file only after Flush, Close or Dispose,
    ''' so skipping these can leave the file short.
    ''' </summary>
    Private objStreamReader As System.IO.StreamReader
    ''' <summary>
    ''' Member calls made through an Object-typed field are resolved at run time, and such calls
    ''' compile only with Option Strict Off.
    ''' </summary>
    Private objDesencriptado As Object
    Private objStreamWriter As System.IO.StreamWriter
    Private objEncriptado As Object
    Private cnnBDAut As SqlConnection
    Private strCnnBDAut As String
    Private claLic As claseLicenciamiento
    Private claManUsu As claseManualUsuario
    Private claLeerLicmacAdr As claseLeerLicMacAdr
    Private dapLic As SqlDataAdapter
    Private cmdLic As SqlCommand
    Private darLic As SqlDataReader
    Private strLic As String
    Private strAutSs As String
    Private strActSft As String
    Private strFue As String
    Private strDes As String
    Private strDoc As String
    Private strSft As String
    Private strCnx As String
    Private strMon As String
    Private strReferencia As String
    Private intFolFac As Integer
    Private decTca As Decimal
    Private bolexisteFolio As Boolean
    ''' <summary>
    ''' Integer arithmetic is checked for overflow by default. For example, 2147483647 + 1 throws
    ''' OverflowException instead of wrapping to a negative value.
    ''' </summary>
    Private intSum As Integer
    Private intK As Integer
    Private intSup As Integer
    Private intDig As Integer
    Private strSku As String
    Private strKey As String
    Private strVerSft As String
    Private strSvrSqlCnx As String
    Private strFecTkt As String
    Private strFecAct As String
    Private strFecTktG As String
    Private strInstRfc As String
    Private strLicRfcCedis As String
    ''' <summary>
    ''' Like every String field here, this one starts as Nothing. Calling an instance method such as
    ''' .Trim() on it before assignment throws NullReferenceException, whereas VB's Len and Trim
    ''' functions accept Nothing without throwing.
    ''' </summary>
    Private strRfcSuc As String

End Class
