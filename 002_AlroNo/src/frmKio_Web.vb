' Declares the instance state of the frmKio_Web Windows Forms form. It is a partial class, and
' every other part of the class shares these members: helper forms, many SqlConnection objects,
' and per-table groups of adapters, commands, readers, data sets, views and strings. Alongside
' these sit working fields (decimal totals, flags, dates, paths, mail addresses, XML documents,
' lists and dictionaries) that keep their values from one method call to the next for as long as
' the form instance lives. No field is initialized here, so reference fields start as Nothing,
' numbers at zero, Booleans at False and Dates at the minimum Date, and each must be assigned
' before use. The imports bring SQL Server access, XML and XML serialization, Crystal Reports,
' X.509 certificates and cryptography, SMTP mail, ZipForge compression and ZXing barcode types
' into scope by short name for the whole class.
Imports System.Collections.Generic
Imports System.Web
Imports System.Xml
Imports System.Math
Imports System.Data.SqlClient
Imports System.Text
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.Serialization
Imports System.IO
Imports AlroNo.AlroNo_CFDv4.Comprobante
Imports AlroNo.AlroNo_CFDv4
Imports AlroNo.CryptoSigner
Imports System.Collections.Specialized.StringCollection
Imports System.Net.Mail
Imports ComponentAce.Compression.ZipForge
Imports ZXing
Imports System.IO.File
Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

#End Region
    ''' <summary>
    ''' Secondary forms are held as fields, so an instance assigned once stays reachable from every
    ''' method of this form. None is created here, so each is Nothing until assigned with New, and
    ''' using one earlier throws NullReferenceException.
    ''' </summary>
    Private frmImpFactura As frmKio_ImpReportes
    Private frmProcesando As frmKio_Procesando
    Private frmMsgFin As frmKio_6Fin

    ''' <summary>
    ''' Helper objects of the project's own classes. They also start as Nothing and must be
    ''' constructed before any of their members are called.
    ''' </summary>
    Private claImpTxt As claseImporteAtexto
    Private claRedondeo As claseRedondeo

#Region "Conexiones de bases de datos"
    ''' <summary>
    ''' Each lookup gets its own SqlConnection. Without MultipleActiveResultSets in the connection
    ''' string, one SqlConnection can carry only one open SqlDataReader at a time. Any two readers
    ''' that must be open at the same moment therefore need two separate connections from this list.
    ''' </summary>
    Dim cnnBDRFC As SqlConnection, cnnBDRFC2 As SqlConnection
    Dim cnnBDOpe As SqlConnection
    Dim cnnBDCxc As SqlConnection, cnnBDPdv As SqlConnection
    Dim cnnBDIeps As SqlConnection
    Dim cnnBDIva As SqlConnection, cnnBDAut As SqlConnection
    Dim cnnBDFacPdv As SqlConnection
    Dim cnnBD As SqlConnection
    Dim cnnBDRfcFec As SqlConnection, cnnBDRfcCiu As SqlConnection
    Dim cnnBDRFCcli As SqlConnection, cnnBDRfcFeFol As SqlConnection
    Dim cnnBDRFCciudad As SqlConnection
    Dim cnnBDRFCiva As SqlConnection
    Dim cnnBDRFCfolio As SqlConnection
    Dim cnnBDRFCRef As SqlConnection
    Dim cnnBDRFCfactura As SqlConnection
    Dim cnnBDPag As SqlConnection
    Dim cnnBDDsc As SqlConnection
    Dim cnnBDPro As SqlConnection
    Dim cnnBDWeb As SqlConnection
    Dim cnnBDCta As SqlConnection
    Dim cnnBDMpa As SqlConnection
    Dim cnnBDCdx As SqlConnection
    Dim cnnBDPlu As SqlConnection
    Dim cnnBDCveSat As SqlConnection
    Dim cnnBDUniSat As SqlConnection
    Dim cnnBDSum As SqlConnection, cnnBDCnt As SqlConnection
#End Region
#Region "Declaración de Adaptadores"
    ''' <summary>
    ''' Each group follows one prefix scheme, judged by the declared types: dap is a SqlDataAdapter,
    ''' cmd a SqlCommand, dav a DataView, das a DataSet, dar a SqlDataReader, dat a DataTable and
    ''' str a String belonging to the group. The suffix after the prefix names the group.
    ''' </summary>
    Dim dapIeps As SqlDataAdapter
    Dim cmdIeps As SqlCommand
    Dim davIeps As DataView
    Dim dasIeps As DataSet
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until Close is called on it. While it stays open,
    ''' the same connection cannot run another command.
    ''' </summary>
    Dim darIeps As SqlDataReader
    Dim strIepsX As String

    Dim dapPdv As SqlDataAdapter
    Dim cmdPdv As SqlCommand
    Dim davPdv As DataView
    Dim dasPdv As DataSet
    Dim darPdv As SqlDataReader
    Dim datPdv As DataTable
    Dim strPdv As String

    Dim dapIva As SqlDataAdapter
    Dim cmdIva As SqlCommand
    Dim davIva As DataView
    Dim dasIva As DataSet
    Dim darIva As SqlDataReader
    Dim strIva As String

    Dim dapCveS As SqlDataAdapter
    Dim cmdCveS As SqlCommand
    Dim darCveS As SqlDataReader
    Dim strCveS As String

    Dim dapUniS As SqlDataAdapter
    Dim cmdUniS As SqlCommand
    Dim darUniS As SqlDataReader
    Dim strUniS As String

    Dim dapFacPdv As SqlDataAdapter
    Dim cmdFacPdv As SqlCommand
    Dim davFacPdv As DataView
    Dim dasFacPdv As DataSet
    Dim darFacPdv As SqlDataReader
    Dim strFacPdv As String

    Dim dapCli As SqlDataAdapter
    Dim dasCli As DataSet
    Dim cmdCli As SqlCommand
    Dim strCli As String
    Dim davCli As DataView
    Dim datCli As DataTable
    Dim darCli As SqlDataReader

    Dim dapLic As SqlDataAdapter
    Dim dasLic As DataSet
    Dim cmdLic As SqlCommand
    Dim strLic As String
    Dim davLic As DataView
    Dim datLici As DataTable
    Dim darLic As SqlDataReader

    Dim dapClientes As SqlDataAdapter
    Dim dasClientes As DataSet
    Dim davClientes As DataView
    Dim cmdClientes As SqlCommand
    Dim darClientes As SqlDataReader
    Dim strClientes As String

    Dim cmdSum As SqlCommand
    Dim strSum As String
    Dim strIns As String
    'Declaración de los objetos a utilzar con respecto a los adaptadores para la Tabla Ciudades
    Dim dapCiudades As SqlDataAdapter
    Dim cmdCiudades As SqlCommand
    Dim darCiudades As SqlDataReader
    Dim davCiudades As DataView
    Dim dasCiudades As DataSet
    Dim strCiudades As String   'Para insertar en la tabla de ciudades

    Dim dapFolFe As SqlDataAdapter
    Dim cmdFolFe As SqlCommand
    Dim darFolFe As SqlDataReader
    Dim dasFolFe As DataSet
    Dim strFolFe As String
    Dim cmdFec As SqlCommand
    Dim strFec As String 'CONSULTA A LA BD DE FECHAS Y FILTROS PARA CONSULTAR LA FACTURA

    Dim dapIvas As SqlDataAdapter
    Dim cmdIvas As SqlCommand
    Dim darIvas As SqlDataReader
    Dim strIvas As String

    Dim dapParametros As SqlDataAdapter
    Dim cmdParametros As SqlCommand
    Dim darParametros As SqlDataReader
    Dim strParametros As String

    ''' <summary>
    ''' Several declarations here pack two or more fields on one line. Each field keeps the type
    ''' written right after its own name.
    ''' </summary>
    Dim dapFacturas As SqlDataAdapter, dasFacturas As DataSet
    Dim cmdFacturas As SqlCommand
    Dim strFacturas As String

    Dim dapFactura As SqlDataAdapter, cmdFactura As SqlCommand
    Dim dasFactura As DataSet, davFactura As DataView
    Dim darFactura As SqlDataReader, strFactura As String

    'captura puntero de folio de factura
    Dim dapFolioF As SqlDataAdapter
    Dim cmdFolioF As SqlCommand
    Dim dasFolioF As DataSet, darFolioF As SqlDataReader, strFolioF As String
    'Adaptadores para la tabla Cardex
    Dim dapCardex As SqlDataAdapter, dasCardex As DataSet, cmdCardex As SqlCommand, strCardex As String
    Dim davCardex As DataView
    Dim datCardex As DataTable
    'Adaptadores para la tabla Cardex2
    Dim dapCardex2 As SqlDataAdapter, dasCardex2 As DataSet, cmdCardex2 As SqlCommand, strCardex2 As String
    Dim davCardex2 As DataView
    Dim datCardex2 As DataTable

    Dim dapCdx As SqlDataAdapter, darCdx As SqlDataReader, dasCdx As DataSet, cmdCdx As SqlCommand, strCdx As String
    Dim davCdx As DataView
    Dim datCdx As DataTable

    ''' <summary>
    ''' This line mixes SQL objects with plain values. strClave, strDescripcion and decUnitario are
    ''' ordinary fields and keep whatever the last assignment left in them.
    ''' </summary>
    Dim dapConceptos As SqlDataAdapter, cmdConceptos As SqlCommand, strConceptos As String, darConceptos As SqlDataReader, strClave As String, strDescripcion As String, decUnitario As Decimal

    Dim dapPlu As SqlDataAdapter, cmdPlu As SqlCommand, strPls As String
    Dim darPlu As SqlDataReader

    Dim cmdDatos As SqlCommand, dapDatos As SqlDataAdapter, dasDatos As DataSet, DarDatos As SqlDataReader, davDatos As DataView, datDatos As DataTable, strDatos As String

    Dim cmdCta As SqlCommand, dapCta As SqlDataAdapter, dasCta As DataSet, DarCta As SqlDataReader, davCta As DataView, datCta As DataTable, strCta As String
    Dim cmdCxc As SqlCommand, dapCxc As SqlDataAdapter, dasCxc As DataSet, DarCxc As SqlDataReader, davCxc As DataView, datCxc As DataTable, strCxc As String
    Dim cmdPag As SqlCommand, dapPag As SqlDataAdapter, dasPag As DataSet, DarPag As SqlDataReader, davPag As DataView, datPag As DataTable, strPag As String
    Dim cmdDsc As SqlCommand, dapDsc As SqlDataAdapter, dasDsc As DataSet, DarDsc As SqlDataReader, davDsc As DataView, datDsc As DataTable, strDsc As String
    Dim cmdPro As SqlCommand, dapPro As SqlDataAdapter, dasPro As DataSet, DarPro As SqlDataReader, davPro As DataView, datPro As DataTable, strPro As String

    Dim cmdMpa As SqlCommand, dapMpa As SqlDataAdapter, dasMpa As DataSet, DarMpa As SqlDataReader, davMpa As DataView, datMpa As DataTable, strMpa As String
    ''' <summary>
    ''' intFolio and intRef start at 0, so reading either before assignment yields 0 rather than an
    ''' exception.
    ''' </summary>
    Dim strIncFolio As String, cmdFolio As SqlCommand, strFolio As String, intFolio As Integer
    Dim strIncRef As String, cmdRef As SqlCommand, strRef As String, intRef As Integer
#End Region

#Region "Admon COnfiguraciones"
    ''' <summary>
    ''' These flags start False. Because they are fields, a True set during one pass stays True in
    ''' the next until code sets it back.
    ''' </summary>
    Dim bolExisteRegistro As Boolean, bolError As Boolean, bolErrorConcepto As Boolean, bolErrorTimbrar As Boolean, strTemporal As String
#End Region
    Dim strClaveParametros As String
    Dim intMensaje As Integer, intI As Integer, intPtr As Integer
    ''' <summary>
    ''' MsgErr is an array field with no bounds. It is Nothing until it is assigned or sized with
    ''' ReDim, and indexing it earlier throws. respuesta is typed Object, so whatever is stored in
    ''' it is only checked at run time.
    ''' </summary>
    Dim respuesta As Object, MsgErr() As String, bolNuevaFactura As Boolean, bolNuevoCardex As Boolean
    Dim strClaveIva As String, strPorcIva As String, strFolIni As String, strFolFin As String, strCadOri As String, datFecCad As Date
    Dim intReg As Integer, maxReg As Integer
    ''' <summary>
    ''' Amounts are Decimal, which keeps base-10 values such as 0.1 exact, unlike Double. Because
    ''' they are fields, a second computation on the same form starts from the previous result
    ''' unless each one is reset to 0 first. For example, adding 100 to decSubtotal in two runs
    ''' without a reset leaves 200.
    ''' </summary>
    Dim decSubtotal As Decimal, decIva As Decimal, decTotal As Decimal, decExtension As Decimal, decPorcIva As Decimal, decPropina As Decimal, decPropCdx As Decimal, decUnit As Decimal
    Dim strStatusFactura As String
    Dim strPrm As String
    Dim decRetIsr As Decimal, decRetIva As Decimal
    Dim decConsumoAnual As Decimal
    Dim strMes As String, strAno As String, strAnoOpe As String, strFecha As String, strFechaG As String
    Dim bolFac As Boolean, bolRef As Boolean, bolInter As Boolean, bolTimbrar As Boolean, bolExisteCli As Boolean
    Dim strPath1 As String, strPath2 As String, strEmail As String, strEmail1 As String, strEmail2 As String, strEmailX As String, strPdf As String, strAddenda As String, strSku As String
    Dim intSsl As Integer, bolSsl As Boolean
    Dim strNumSiva As String, strProp As String
    Dim strNum As String, strLinea As String, strTxt As String
    Dim strSpa As String, strR As String, strUni As String
    Dim strTiv As String, strFecFe As String, strPath As String, strMsgAnt As String, strFacAnt As String
    Dim decTotTot As Decimal, decTotSub As Decimal, decCan As Decimal, decUni As Decimal, decExt As Decimal, decPiv As Decimal, decTotIva As Decimal
    Dim decSubSiva As Decimal
    Dim intJ As Integer, intDv As Integer, intErr As Integer, intNumIni As Integer
    ''' <summary>
    ''' Ped, Fec and Adu are unsized String arrays. Each is Nothing until it is assigned, for
    ''' example from String.Split, or sized with ReDim.
    ''' </summary>
    Dim Ped() As String, Fec() As String, Adu() As String, datFecFe As Date
    Dim modRfcX As String, mCliRfcX As String, strSoc As String, strDiv As String

    Dim strDocPdf As String, strRfc As String, strVecDv As String, strDv As String
    Dim strArch As String, strMsg As String, strPF As String, strDirTxt As String, strCveCiu As String, strMensaje As String, strAsunto As String
    Dim bolExiste As Boolean, bolOK As Boolean, bolErr As Boolean, bolResp As Boolean, bolErrTem As Boolean, bolExisteCiu As Boolean
    Dim intKI As Integer, intTot As Integer
    Dim intKJ As Integer, intRes As Integer
    Dim intMax As Integer, decSubF As Decimal, decIvaF As Decimal, decTotF As Decimal, decFacGloF As Decimal
    Dim intVal() As Integer
    Dim dr1 As DataRow, dr2 As DataRow

    ''' <summary>
    ''' proLoc only holds a Process reference. Assigning it does not start a process by itself.
    ''' </summary>
    Dim proLoc As Process
    Dim strDirSie As String, strDirCfdi As String
    Dim bLoad As Boolean
    ''' <summary>
    ''' A Date field defaults to 1/1/0001 00:00:00, so an unassigned datFecha compares as earlier
    ''' than any real date.
    ''' </summary>
    Dim datFecha As Date
    Dim smTotal As String, sdecTotF As String, smNeto As String, sdecSubF As String, sdecFacGloF As String, sdecUnit As String, strSfg As String
    Dim strSelloCfd As String, decFacGloIvaF As Decimal, decFacGloTotF As Decimal
    Dim strImp As String, strEnt As String, strDec As String, strResp As String, strCnnBDAut As String
    Dim decEnt As Decimal, decDec As Decimal

    'Variables timbrar
    Dim fs As System.IO.FileStream
    ''' <summary>
    ''' fs and br are IDisposable. Held as fields, they stay open until Close or Dispose is called,
    ''' and closing br by default also closes the stream underneath it.
    ''' </summary>
    Dim br As System.IO.BinaryReader
    Dim strCadOriTim As String, strCerSatTim As String, strFecTim As String, strSelSatTim As String, strUuidTim As String, strMsgTim As String, strStaTim As String
    'CFD
    Dim strDocXml As String, strDocXmlAnt As String, certificadoSello As String, claveCertSello As String, CertificadoPac As String, ClaveCertPac As String, cfdiBase As String, archxml As String, xsltCadenaoriginal As String
    ''' <summary>
    ''' An XmlDocument holds its whole parsed tree in memory. Calling Load or LoadXml on doc or tim
    ''' replaces that document's previous content.
    ''' </summary>
    Dim esquemaCFDv3 As String, esquemaCFDv4 As String, doc As XmlDocument, tim As XmlDocument, UTF8withoutBOM As System.Text.Encoding, validSchema As Boolean, dllxml As String
    ''' <summary>
    ''' dblB10 and dblP1 through dblP4 are Double, so arithmetic on them is binary floating point.
    ''' Results can differ in the last digits from the same values held in the Decimal fields, and
    ''' converting between the two types with CDec or CDbl may round.
    ''' </summary>
    Dim strB10 As String, strB40 As String, dblB10 As Double, dblP1 As Double, dblP2 As Double, dblP3 As Double, dblP4 As Double
    Dim strPluX As String, strDesX As String, strPtrUlt As String, strPtrCta As String, strDesConX As String, strUniX As String, decCanX As Decimal, decUniX As Decimal
    Dim decExtX As Decimal, decTotNotX As Decimal, decPropX As Decimal, decPropTotX As Decimal, decAjuX As Decimal, decAjuTotX As Decimal
    Dim decPorDscX As Decimal, decIvaX As Decimal, decTotIvaX As Decimal
    Dim strCiuA As String, strEdoA As String, strPaiA As String, strCveRfc As String, strSkuX As String, strNombX As String
    Dim intFactX As Integer, intFolNotaX As Integer, intDias As Integer, datFechX As Date, decTotaX As Decimal
    Dim datFecAut As Date
    Dim strOrder1 As String, strBKmmddaaaa As String, strSistema As String, strTem As String, strZip As String

    Dim strFecVta As String, strVerSO As String, bolErrTransf As Boolean, strPathDocs As String
    ''' <summary>
    ''' ZipForge1 is declared without New, so a ZipForge instance must be assigned before any of its
    ''' methods are called.
    ''' </summary>
    Dim strRegTem As RegistroTem, ZipForge1 As ZipForge, datFecVta As Date, datFecSel As Date
    Dim strRegistro As String, strServidor As String, strVector As String, strVecZro As String, strEmailAnt As String, strFeSer As String
    Dim strArchivo As String 'Rev0 Nombre del achivo cargar del pos
    Dim strRfcAnt As String, strAutSs As String
    'softrestaurant
    Dim strActSft As String, strFue As String, strDes As String, strDoc As String, strSft As String
    Dim strCnx As String, strMon As String
    'Oficial 1.1.0.2
    Dim intFolFac As Integer, bolexisteFolio As Boolean, strReferencia As String
    Dim strNom As String, strDom As String, strCol As String, strCp As String, strEma As String, strMun As String, strCiu As String, strEdo As String, strPai As String
    Dim strTip As String, strTabIva As String
    'teclas control
    Dim strPsw As String, intSum As Integer, intK As Integer, intSup As Integer, intDig As Integer
    'variables para el pdv
    Dim strFecTkt As String, strFecAct As String, decTot As Decimal, decSub As Decimal, decSub2 As Decimal, decNet As Decimal, decPro As Decimal, decBru As Decimal, decDsc As Decimal, decDsc2 As Decimal, decCam As Decimal, decPag As Decimal
    Dim decUniNet As Decimal, decPorDsc As Decimal, decPorIva As Decimal, decImp As Decimal, decImpA As Decimal, strRcd As String, strFol As String, strFecG As String, strPathTrf As String, strPtr As String
    Dim strPlu As String, strNol As String, strFolCta As String, strMetPag As String, strUpc As String, strCarX As String, strFecOG As String, strCar As String, strIvaInc As String
    Dim strMp As String, strCve As String, strPtrCtaX As String, strNumScan As String, datFec As Date, datFecO As Date, bolExisteFol As Boolean, bolLocCta As Boolean
    Dim intTabIva As Integer, intC As Integer, intP As Integer, intM As Integer, intEfe As Integer, intVez As Integer
    Dim intUltIva As Integer 'ultimo IVA de la cuenta Rev5
    Dim decUltIva As Decimal 'ultimo IVA de la carta de porte
    'Revision 11
    Dim CFDICompleto As XmlDocument
    Dim CFDITimbrado As XmlDocument
    Dim okValida As Boolean
    'CFDI
    Dim pathBase As String, ComplementoBase As String, strCveSat As String, strUniSat As String, strMsgError As String, strTipoDeComprobante As String
    Dim strDesc As String 'Registro tematico para facturas generales.
    Dim decDif As Decimal, decPisr As Decimal, decPiva As Decimal, decUltPorIva As Decimal
    Dim decTotDsc As Decimal, decDscx As Decimal, strCveSatDes As String, strUniSatDes As String
    Dim strFecTktG As String
    Dim strUnidad As String 'codigos postales de las sucursales
    Dim strLoc As String 'localización de la cuenta
    'verifica si hay iva 0%
    Dim bolIvaCero As Boolean
    Dim bolExisteFac As Boolean, bolTktFac As Boolean, bolTktFact As Boolean
    Dim intFac As Integer, intTkt As Integer
    Dim intRegFis As Integer, intXX As Integer, intCli As Integer, intNomTim As Integer
    Dim datFecF As Date, strRfcF As String, strFecF As String, strUuid As String, strCliF As String, strFacF As String, strNomF As String
    Dim intIvaXX As Integer, intStatus As Integer, strFechaBk As String, strBKaaaammdd As String
    Dim strBDPdv As String, arePathPdv As String, strConecBD As String
    'Ruta de la base del pdv
    Dim strPathPdv As String, strCnnBDm As String, strCnnBD As String, strTabIvaAnt As String
    Dim datFecTkt As Date
    Dim decSubTot As Decimal, decSubCalc As Decimal, decIvaCalc As Decimal, decSubCalcCdx As Decimal, decIvaCalcCdx As Decimal, decDscCalcCdx As Decimal, decSubY As Decimal, decIvaY As Decimal
    Dim decTotY As Decimal, decPorcIvaAnt As Decimal
    Dim bolInhabiltaSoloConsumo As Boolean
    Dim bolIvasDif As Boolean
    Dim bolExisteUso As Boolean, bolSku As Boolean, strSvr As String, strCnnAnt As String, strRegFis As String, strNomTim As String
    Dim intSleep As Integer

    Dim strSis As String
    Dim decExtBas0 As Decimal, decExtBas8 As Decimal, decExtBas16 As Decimal, decIva8 As Decimal, decIva16 As Decimal, decSubTotX As Decimal, decIvaTotX As Decimal
    Dim decUnitResico As Decimal, decFactor As Decimal, decIsrRet As Decimal, dec95 As Decimal, dec96 As Decimal, dec93 As Decimal, decPorcIeps As Decimal

    Dim strNomEmpXml As String, strNombreEmpresa As String, strNomEmpA As String
    Dim strInstPdv As String, strInstLoc As String, strMesX As String, strAnoX As String

    'Para el cambio del nombre del archivo
    Dim intTim As Integer, intTkt1 As Integer, intOpc As Integer, strVecTim As String, strTim As String
    Dim strTabIeps As String, strVecSku As String, strIeps As String, strLocPdv As String, strCreCon As String
    ''' <summary>
    ''' In VB.NET a comma list with one trailing As gives that type to every name in the list. All
    ''' eleven names here are Decimal, not Object, so decImpNet is Decimal just like decTotImpX.
    ''' </summary>
    Dim decImpNet, decDscNet, decBasnet, decIvaNet, decIepNet, decPorImp, decIeps, decTotIeps, decBaseIeps, decTotTkt, decTotImpX As Decimal
    Dim strFoln As String, strFecn As String, strCodBar As String, strCven As String, strSuma As String

    Dim strCveCli As String, strLicBd As String, strBd As String, strMsgLog As String
    Dim strFacSem As String

    ''' <summary>
    ''' The same rule applies here, so all ten names on this line are Decimal.
    ''' </summary>
    Dim decImpNetA, decDscNetA, decBasNetA, decIvaNetA, decIepsNetA, decImpNetT, decDscNetT, decBasNetT, decIvaNetT, decIepsNetT As Decimal

    ''' <summary>
    ''' By the same rule, decExtXX, dec91 and dec92 are all Decimal. On the next line, strSvrOpe and
    ''' strSvrCxc are both String.
    ''' </summary>
    Dim decExtXX, dec91, dec92 As Decimal
    Dim strSvrOpe, strSvrCxc As String
    Dim strInstRfc As String, strLicRfcCedis As String, strRfcSuc As String
    ''' <summary>
    ''' From here on, List and Dictionary fields are declared without New. Each is Nothing until
    ''' constructed, and calling Add or Contains before that throws NullReferenceException.
    ''' </summary>
    Private lstFacClientesSemanal As List(Of String)
    Private cliX As String, ctaX As String, fecX As DateTime
    ''' <summary>
    ''' Reading a missing key through the Dictionary indexer throws KeyNotFoundException, and Add
    ''' throws ArgumentException on a duplicate key. TryGetValue and ContainsKey avoid both
    ''' exceptions. If the dictionary is built without a comparer, String keys are case-sensitive,
    ''' so keys that differ only in letter case become separate entries.
    ''' </summary>
    Private idxCli As Dictionary(Of String, DataRow)
    Private drDataRow As DataRow
    Private lstFacSemMsg As List(Of String)
    Private bolFacSem As Boolean
    ''' <summary>
    ''' locX, folX and facSemFol default to 0, and facSemTimb defaults to False. These defaults look
    ''' the same as a real zero or a real False, so the value alone cannot tell an unset field from
    ''' a set one.
    ''' </summary>
    Private locX As Integer, folX As Integer, facSemTimb As Boolean
    Private lstTktFacSem As List(Of Integer), facSemFol As Integer
    Private idxRfcPlu As Dictionary(Of String, DataRow)
    Private idxRfcSku As Dictionary(Of String, DataRow)
    Private bolBKFound As Boolean ' =true means when doing the automatic backup, not existing backup file was not found
    Private strEmailFacSemMsg As String
#Region "Objetos"
    Dim frmCalculando As frmKio_Calculando
    'Progress bar para cont entrada
    Dim pb1Msg As String
    Dim lstFol As List(Of String)
    Dim bolUseBdPdvVentas As Boolean
    ''' <summary>
    ''' datFechaVenta has the same 1/1/0001 default as datFecha, so it compares as earlier than any
    ''' real sale date until it is assigned.
    ''' </summary>
    Dim datFechaVenta As Date
    Dim lstFacturas As List(Of String)
    Dim facSerie As String
    Dim serieCedisLoc As String
    Dim strCajero As String
#End Region

End Class
