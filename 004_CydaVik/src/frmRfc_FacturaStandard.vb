' Declares the instance state of a Windows Forms form. It holds the controls the form lays out:
' group boxes, labels, text boxes, a legacy DataGrid with one table style and five project-typed
' text-box columns, a button, and a context menu with one item. It also holds several hundred
' form-level variables. These variables mix SQL Server readers, strings, Decimal and Double
' amounts, dates, flags, file and stream handles, and a string-keyed dictionary of DataRow
' objects. Every field belongs to one form instance, so any code of the class reads and changes
' the same copies, and each value survives from one event handler to the next until something
' reassigns it. The Imports let SQL client, Crystal Reports engine, file I/O, WCF, SOAP protocol
' and two project library types be named without qualification.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports dllActualizaBDRfc.actualizaBdRfc
Imports System.ServiceModel
Imports System.Web.Services.Protocols
Imports dllInstServSierra.WsFac


Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events with Handles clauses, and Friend
    ''' makes the fields reachable from any code in the same assembly. If a different object is
    ''' assigned to one of these fields, the Handles bindings move to that new object and stop
    ''' firing for the old one.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtClaveRfc As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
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
    Friend WithEvents fraPropFol As System.Windows.Forms.GroupBox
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
    ''' <summary>
    ''' ToolTip, ImageList and ErrorProvider are components rather than controls, so they do not
    ''' appear in the form's Controls collection. They are the kind of object normally registered in
    ''' the components container so they are disposed with the form.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    ''' <summary>
    ''' An ErrorProvider shows an icon and tooltip text beside whichever control is passed to its
    ''' SetError method, and keeps showing them until SetError is called again for that control.
    ''' </summary>
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtCantidad As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A DataGridTableStyle only takes effect when its MappingName matches the name of the list
    ''' bound to the grid. If the names differ, the grid falls back to default columns and ignores
    ''' the custom column styles below.
    ''' </summary>
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' The column fields use the project type CydaVik.DataGridTextBoxColumnNoActiveCell, declared
    ''' WithEvents so their events can be handled on this form.
    ''' </summary>
    Friend WithEvents Cantidad As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unitario As CydaVik.DataGridTextBoxColumnNoActiveCell
    ''' <summary>
    ''' This is the legacy DataGrid, not DataGridView, so its columns come from the TableStyles
    ''' collection rather than a Columns collection.
    ''' </summary>
    Friend WithEvents grdCardex As System.Windows.Forms.DataGrid
    Friend WithEvents lblImpFactura As System.Windows.Forms.Label
    Friend WithEvents ClaveConcepto As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DescripcionConcepto As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Extension As CydaVik.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents lblExtension As System.Windows.Forms.Label
    ''' <summary>
    ''' ContextMenu and MenuItem are the older menu classes, not ContextMenuStrip. The menu item's
    ''' Click event can be bound through its WithEvents field.
    ''' </summary>
    Friend WithEvents cmnConcepto As System.Windows.Forms.ContextMenu
    Friend WithEvents mcConsultaConcepto As System.Windows.Forms.MenuItem

#Region "Declaraciones"

  ''' <summary>
  ''' At class level, Dim declares a Private instance field. Most SqlDataReader fields here sit next
  ''' to a String with the same suffix. A SqlDataReader reads forward only and keeps its connection
  ''' busy until it is closed; without multiple active result sets, a second reader cannot be opened
  ''' on that connection while one is still open.
  ''' </summary>
  Dim DarCta As SqlDataReader
  Dim strCta As String
  Dim DarCxc As SqlDataReader
  Dim strCxc As String
  Dim DarPdv As SqlDataReader
  Dim strPdv As String
  Dim DarPag As SqlDataReader
  Dim strPag As String
  Dim DarDsc As SqlDataReader
  Dim strDsc As String
  Dim DarPro As SqlDataReader
  Dim strPro As String
  Dim DarMpa As SqlDataReader
  Dim strMpa As String
  Dim darEve As SqlDataReader
  Dim strEve As String
  Dim DarDatos As SqlDataReader
  Dim strDatos As String
  Dim darCveS As SqlDataReader
  Dim strCveS As String
  Dim darUniS As SqlDataReader
  Dim strUniS As String
  Dim strCli As String
  Dim strQue As String
  ' Integracion V4.0
  Dim darClientes As SqlDataReader
  Dim strClientes As String
  Dim DarSum As SqlDataReader
  Dim strSum As String
  Dim darIns As SqlDataReader
  Dim strIns As String
  Dim darCiudades As SqlDataReader
  Dim strCiudades As String
  Dim darFolFe As SqlDataReader
  Dim strFolFe As String
  Dim strFec As String
  Dim darIvas As SqlDataReader
  Dim strIvas As String
  Dim darParametros As SqlDataReader
  Dim strParametros As String
  Dim strFacturas As String
  Dim darFactura As SqlDataReader
  Dim strFactura As String
  Dim darFactura2 As SqlDataReader
  Dim strFactura2 As String
  Dim darFolioF As SqlDataReader
  Dim strFolioF As String
  Dim darFacPdv As SqlDataReader
  Dim strFacPdv As String
  Dim strCardex As String
  Dim strCdxG As String
  Dim strCdx As String
  Dim strCdx2 As String
  Dim strCdx5 As String
  Dim strCdxFG As String
  Dim strConceptos As String
  Dim darConceptos As SqlDataReader
  Dim strClave As String
  Dim strDescripcion As String
  ''' <summary>
  ''' Decimal fields hold amounts in base ten, so a value such as 0.1 is stored exactly and sums of
  ''' prices do not drift. Each one starts at 0 until assigned.
  ''' </summary>
  Dim decUnitario As Decimal
  Dim strFolio As String
  Dim intFolio As Integer
  Dim strRef As String
  Dim intRef As Integer
  ''' <summary>
  ''' Boolean fields start as False. A flag set during one action stays set for later actions until
  ''' code assigns it again.
  ''' </summary>
  Dim bolExisteRegistro As Boolean
  Dim bolError As Boolean
  Dim bolErrorConcepto As Boolean
  Dim bolExisteFac As Boolean
  Dim strTemporal As String
  Dim strClaveParametros As String
  Dim intMensaje As Integer
  Dim intI As Integer
  ''' <summary>
  ''' An Object field can hold a value of any type. A number or Boolean stored here is boxed and
  ''' must be converted back to its own type before typed use.
  ''' </summary>
  Dim respuesta As Object
  Dim bolNuevaFactura As Boolean
  Dim bolNuevoCardex As Boolean
  Dim strConsecutivo As String
  Dim strClaveIva As String
  Dim strPorcIva As String
  Dim strFolIni As String
  Dim strFolFin As String
  Dim strCadOri As String
  ''' <summary>
  ''' Date fields start at Date.MinValue, not at the current date, until something assigns them.
  ''' </summary>
  Dim datFecCad As Date
  Dim intReg As Integer
  Dim maxReg As Integer
  Dim decSubtotal As Decimal
  Dim decIva As Decimal
  Dim decTotal As Decimal
  Dim decExtension As Decimal
  Dim decPorcIva As Decimal
  Dim decPropina As Decimal
  Dim decPropCdx As Decimal
  Dim decUnit As Decimal
  Dim intImpFac As Integer
  Dim intImpRep As Integer
  Dim decConsumoAnual As Decimal
  Dim strMes As String
  Dim strAno As String
  Dim strAnoOpe As String
  Dim strFecha As String
  Dim strFechaG As String
  Dim bolFac As Boolean
  Dim bolRef As Boolean
  Dim bolInter As Boolean
  Dim bolTimbrar As Boolean
  Dim bolErrTem As Boolean
  Dim bolErrorTimbrar As Boolean
  Dim strPath1 As String
  Dim strPath2 As String
  Dim strEmail As String
  Dim strEmail1 As String
  Dim strEmail2 As String
  Dim strEmailX As String
  Dim strPdf As String
  Dim strAddenda As String
  Dim strUnidad As String
  Dim strPathPdv As String
  Dim intSsl As Integer
  Dim intK1 As Integer
  Dim intK2 As Integer
  Dim bolSsl As Boolean
  Dim strLinea As String
  Dim strTxt As String
  Dim strSpa As String
  Dim strR As String
  Dim strUni As String
  Dim strTiv As String
  Dim strFecFe As String
  Dim strPath As String
  Dim strMsgAnt As String
  Dim decTotTot As Decimal
  Dim decTotSub As Decimal
  Dim decCan As Decimal
  Dim decUni As Decimal
  Dim decExt As Decimal
  Dim decPiv As Decimal
  Dim decTotIva As Decimal
  Dim decSubSiva As Decimal
  Dim decTotFac As Decimal
  Dim intJ As Integer
  Dim intDv As Integer
  Dim intErr As Integer
  Dim datFecFe As Date
  Dim modRfcX As String
  Dim mCliRfcX As String
  Dim strSoc As String
  Dim strDiv As String
  Dim strDocPdf As String
  Dim strTipMov As String
  Dim strPath3 As String
  Dim strRfc As String
  Dim strVecDv As String
  Dim strDv As String
  Dim strArch As String
  Dim strMsg As String
  Dim strPF As String
  Dim strDirTxt As String
  Dim strCveCiu As String
  Dim strMensaje As String
  Dim strAsunto As String
  Dim bolExiste As Boolean
  Dim bolOK As Boolean
  Dim bolErr As Boolean
  Dim bolResp As Boolean
  Dim intKI As Integer
  Dim intTot As Integer
  Dim intKJ As Integer
  Dim intRes As Integer
  Dim intMax As Integer
  Dim intFacEmi As Integer
  Dim intLoc As Integer
  Dim decSubF As Decimal
  Dim decIvaF As Decimal
  Dim decTotF As Decimal
  Dim decSub As Decimal
  Dim decSubFac As Decimal
  Dim decSubNot As Decimal
  Dim decSubTot As Decimal
  ''' <summary>
  ''' DataRow fields start as Nothing. Reading a column through one before it is assigned throws
  ''' NullReferenceException.
  ''' </summary>
  Dim dr1 As DataRow
  Dim dr2 As DataRow
  Dim datFecha As Date
  Dim smTotal As String
  Dim sdecTotF As String
  Dim smNeto As String
  Dim sdecSubF As String
  Dim sdecFacGloF As String
  Dim sdecUnit As String
  Dim strSfg As String
  Dim strSelloCfd As String
  Dim strMon As String
  Dim decFacGloIvaF As Decimal
  Dim decFacGloTotF As Decimal
  Dim decAju As Decimal
  Dim decTotRetIsr As Decimal
  Dim decTotRetIva As Decimal
  Dim intLen As Integer
  Dim intFolFac As Integer
  Dim intFac As Integer
  Dim intLinea As Integer
  Dim intTkt As Integer
  Dim intNot As Integer
  Dim strImp As String
  Dim strEnt As String
  Dim strDec As String
  Dim strResp As String
  Dim strTipoDeComprobante As String
  Dim strEmailTempCC As String
  Dim strEmailTemp As String
  Dim strMsg2 As String
  Dim decEnt As Decimal
  Dim decDec As Decimal
  Dim decTca As Decimal

#End Region

  ''' <summary>
  ''' A FileStream holds an operating-system file handle until it is closed or disposed. A
  ''' BinaryReader reads primitive values from a stream and, by default, closes that stream when the
  ''' reader itself is closed.
  ''' </summary>
  Private fs As FileStream
  Private br As BinaryReader
  ''' <summary>
  ''' String fields start as Nothing. Instance calls such as Trim on them throw
  ''' NullReferenceException, while Visual Basic helpers such as Len return 0 for Nothing.
  ''' </summary>
  Private strCadOriTim As String
  Private strCerSatTim As String
  Private strFecTim As String
  Private strSelSatTim As String
  Private strUuidTim As String
  Private strStaTim As String
  Private strDocXml As String
  Private strFeSer As String
  Private strmCliNom As String
  Private strFacAnt As String
  Private strDocXmlAnt As String
  Private strReferencia As String
  ' Variables cuando se emite una Factura de Sucursales
  Private decSubTotEmi As Decimal
  Private decIvaTotEmi As Decimal
  Private decTotTotEmi As Decimal
  Private decSubTem As Decimal
  Private decEfe As Decimal
  Private decTc As Decimal
  Private decCam As Decimal
  Private decPro As Decimal
  Private strTipEmisor As String
  Private strDesEmi As String
  Private strCanEmi As String
  Private strUniEmi As String
  Private strExtEmi As String
  Private strUnidEmi As String
  Private strRcd As String  ' Requisicion de Compra del Cliente
  ' Variables Sql
  Private strBDPdv As String
  Private strNomTim As String
  Private strIeps As String


  ' Variables certificados
  Private certificadoSello As String
  Private claveCertSello As String  'clave del sello 
  Private CertificadoPac As String
  Private ClaveCertPac As String
  Private cfdiBase As String
  Private archxml As String
  Private xsltCadenaoriginal As String
  Private esquemaCFDv3 As String
  Private esquemaCFDv4 As String
  Private dllxml As String
  ''' <summary>
  ''' Typed as the abstract Stream, this field can refer to a file, memory or network stream alike.
  ''' Whatever opens it is responsible for disposing it.
  ''' </summary>
  Private stmRuta As System.IO.Stream
  Private strFechaBk As String
  Private strBKmmddaaaa As String
  Private strZip As String
  Private strFue As String
  Private strDes As String
  Private strEmisor As String
  Private bolErrTransf As Boolean
  Private bolCalcular As Boolean
  Private strFecF As String
  Private strRfcF As String
  Private strIneEnt As String
  Private strIneAmb As String
  Private strIneId1 As String
  Private strIneId2 As String
  Private strIneId3 As String
  Private strIneId4 As String
  Private strIneId5 As String
  Private strMetPago As String
  Private strCveSat As String
  Private strUniSat As String
  Private strMsgError As String
  Private strCan As String
  Private strUuid As String
  Private strTaxId As String
  Private strPaiSat As String
  Private strMulTkt As String
  Private decDif As Decimal
  Private decBas0 As Decimal
  Private decBas8 As Decimal
  Private decBas16 As Decimal
  Private decTotIva8 As Decimal
  Private decTotIva16 As Decimal
  Private decUnitResico As Decimal
  Private decIeps As Decimal
  Private decBasIeps As Decimal
  Private pathBase As String
  Private ComplementoBase As String
  Private strDesCveSat As String
  Private strDesc As String
  'Integracion V4.0
  Private strCtaPred As String
  Private decPiva As Decimal
  Private decPisr As Decimal
  Private intFacRel As Integer
  Private strCveSatDes As String
  Private strUniSatDes As String
  Private intMP As Integer
  Private intFP As Integer
  Private bolIvaCero As Boolean
  Private intVez As Integer
  Private intC As Integer
  Private intEfe As Integer
  Private intM As Integer
  Private intP As Integer
  Private intTabIva As Integer
  Private intK As Integer
  Private datFecO As Date
  Private datFec As Date
  Private bolExisteFolio As Boolean
  Private bolSta As Boolean
  Private decPropTotX As Decimal
  Private decExtX As Decimal
  Private decTotIvaX As Decimal
  Private decTotNotX As Decimal
  Private decProX As Decimal
  Private decAjuTotX As Decimal
  Private decPropX As Decimal
  Private decAjuX As Decimal
  Private decCanX As Decimal
  Private decUniX As Decimal
  Private decPorDscX As Decimal
  Private decPag As Decimal
  Private decDsc As Decimal
  Private decSub2 As Decimal
  Private decPorDsc As Decimal
  Private decTot As Decimal
  Private decNet As Decimal
  Private decPorIva As Decimal
  Private decImp As Decimal
  Private decImpA As Decimal
  Private decBru As Decimal
  Private decUniNet As Decimal
  Private decDsc2 As Decimal
  Private strB10 As String
  Private strB40 As String
  Private strPtrUlt As String
  Private strPtrCta As String
  Private strPluX As String
  Private strSkuX As String
  Private strDesX As String
  Private strUniX As String
  Private strTabIva As String
  Private strDesConX As String
  Private strFecOG As String
  Private strNol As String
  Private strFol As String
  Private strMetPag As String
  Private strCve As String
  Private strIvaInc As String
  Private strMp As String
  Private strPtr As String
  Private strFecG As String
  Private strPlu As String
  Private strSku As String
  Private strFolCta As String
  Private strPtrCtaX As String
  Private strUpc As String
  Private strCar As String
  Private strCarX As String
  Private strFecTktG As String
  Private strClaveConcepto As String
  Private strPtrCtaY As String
  ''' <summary>
  ''' Double fields are binary floating point, unlike the Decimal amounts. For example, 0.1 has no
  ''' exact Double form, so moving values between the two types can introduce small rounding
  ''' differences.
  ''' </summary>
  Private dblB10 As Double
  Private dblP1 As Double
  Private dblP2 As Double
  Private dblP3 As Double
  Private dblP4 As Double
  Private decIvaG As Decimal
  Private decBase0 As Decimal
  Private decBase16 As Decimal
  Private decTotIvaG As Decimal
  Private decTotalG As Decimal
  Private decBase As Decimal
  Private decTasa As Decimal
  Private decCob As Decimal
  Private decTotDsc As Decimal
  ''' <summary>
  ''' Integer fields range from -2,147,483,648 to 2,147,483,647. Visual Basic checks integer
  ''' arithmetic by default, so a result outside that range throws OverflowException instead of
  ''' wrapping around.
  ''' </summary>
  Private intCan As Integer
  Private decA1 As Decimal
  Private decA2 As Decimal
  Private decB1 As Decimal
  Private decB2 As Decimal
  Private decC1 As Decimal
  Private decC2 As Decimal
  Private decFac As Decimal
  Private decDscX As Decimal
  Private dec95 As Decimal
  Private dec96 As Decimal
  Private bolFacGlo As Boolean
  Private bolExisteFolio2 As Boolean
  Private datFecFacTkt As Date
  Private datFecTkt As Date
  Private datFecFacGlo As Date
  Private datFecF As Date
  Private datFecTem As Date
  Private strSqlFecha As String
  Private strSqlFecTkt As String
  Private strFecFacGlo As String
  Private strFecNotCreGlo As String
  Private strTipoSistema As String
  Private strLoc As String
  Private strErr As String
  Private strErr9 As String
  Private decTotFacDia As Decimal
  Private decDscY As Decimal
  Private decTotA As Decimal
  Private decTotB As Decimal
  Private decTotD As Decimal
  Private decTotSubG As Decimal
  Private decIsrRet As Decimal
  Private decFactor As Decimal
  Private strFacF As String
  Private strCliF As String
  Private strNomF As String
  Private strCnnAnt As String
  Private datFecEve As Date
  Private datFecEveX As Date
  Private strNomEve As String
  Private strLocEve As String
  Private strNumEve As String
  Private strFecEve As String
  Private strLocEveX As String
  Private strTem As String
  Private strEveX As String
  Private strSvr As String
  Private strAnoOri As String
  Private strMesX As String
  Private strAnoX As String
  Private strBDRFCt As String
  Private strcnnAnoAnt As String
  Private strcnnBDPdv As String
  Private strcnnBDRfcAnt As String
  Private strcnnBDRfcAnt2 As String
  Private strBDRfcAnt As String
  Private strBDRfcAnt2 As String
  Private intFacBD As Integer
  Private intAno As Integer
  Private intOpcFac As Integer
  Private intNomTim As Integer
  Private bolCnxBDRfcAnt As Boolean
  Private bolCnxBDRfcAnt2 As Boolean
  Private intAut As Integer ' Para ver si tiene CFD
  Private strBD As String
  Private strServer As String
  Private strCnnBD As String
  Private strCnnBDm As String
  Private strConecBD As String
  Private strDesconecBD As String
  Private strSistema As String
  Private decSubTotX As Decimal ' Para almacenar el subtotal de la factura
  Private decIvaTotX As Decimal ' Para almacenar el iva total de la factura
  Private decTotSubX As Decimal ' Para almacenar el total de la factura
  Private decTotIeps As Decimal
  Private decPorIeps As Decimal
  Private dec93 As Decimal
  Private strNomEmpXml As String
  Private strNombreEmpresa As String
  Private strNomEmpA As String
  Private strVecTim As String
  Private strTim As String
  Private decIva8 As Decimal
  Private decIva16 As Decimal
  Private decExtBas0 As Decimal
  Private decExtBas8 As Decimal
  Private decExtBas16 As Decimal
  Private decBase8 As Decimal
  Private decIva8g As Decimal
  Private decIva16g As Decimal
  Private bolPdf As Boolean
  Private intTim As Integer
  Private strExt As String
  Private strIva As String
  Private strBas16 As String
  Private strBas8 As String
  Private strBas0 As String
  Private strLocPdv As String
  Private strCreCon As String
  Private strImpuesto As String
  Private decBasNet As Decimal
  Private decDscNet As Decimal
  Private decTotBasNet As Decimal
  Private decIepsX As Decimal
  Private decIvaX As Decimal
  Private decSubX As Decimal
  Private decBas0X As Decimal
  Private decBas8X As Decimal
  Private decBas16X As Decimal
  Private decTotX As Decimal
  Private strTot As String
  Private strEmailFacSemMsg As String
  Private darCtaP As SqlDataReader
  Private strCtaP As String
  Private serTmp As String
  Private serieCedisLoc As String
  ''' <summary>
  ''' Stays Nothing until created with New. With the default comparer, keys are matched ordinally
  ''' and are case-sensitive. Add with an existing key throws ArgumentException, while assigning
  ''' through the indexer overwrites the entry. Reading a missing key through the indexer throws
  ''' KeyNotFoundException, whereas TryGetValue returns False instead.
  ''' </summary>
  Private idxTkt As Dictionary(Of String, DataRow)
  ''' <summary>
  ''' A StreamReader decodes bytes into text, using UTF-8 unless told otherwise and detecting a
  ''' byte-order mark. Closing it also closes the stream beneath it.
  ''' </summary>
  Private objStreamReader As StreamReader

End Class
