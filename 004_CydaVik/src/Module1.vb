' Holds the program's shared state as public module fields: connection settings, license data,
' invoice and receiver details, tax and payment totals, SMTP settings and file paths. Forms and
' classes read and write these fields directly, so a value set by one screen stays visible
' everywhere until something overwrites it, and nothing here resets them. Path fields are built
' once, when the module initializes, from the drive of the current directory. Registra_seguridad,
' the single method, copies the access user and the strTipo/strActividad pair into the shared
' claRegSeg object and has it record the event, so callers must set those two fields first.
Imports System.IO
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.IO.StringReader
Imports System.IO.StreamReader

''' <summary>
''' Module members are implicitly Shared and reachable without qualification, which is how Logger
''' reads mMet directly.
''' </summary>
Module Module1
    Public mRepCanc As Integer = 0

    Public mCfdiRelVal As Boolean = False
    ''' <summary>
    ''' Fields declared with Dim inside a Structure are Public, and each String starts as Nothing,
    ''' so a fresh LicenciaTemporal holds no text.
    ''' </summary>
    Public Structure LicenciaTemporal
        Dim Licencia As String
        Dim NombreFiscal As String
        Dim Codigo As String
    End Structure
    Public Structure RegEmpresa
        Dim strNombreEmpresa As String
    End Structure
    Public Structure RegistroFolio
        Dim Folio As String
        Dim Factura As String
    End Structure
    Public Structure RegistroLicPc
        Dim RegLicPc As String
    End Structure
    Public Structure RegistroTem
        Dim RegTem As String
    End Structure
    ''' <summary>
    ''' These Booleans start False, so every global-invoice mode is off until some code turns it on.
    ''' </summary>
    Public mBolGlobalSameDay As Boolean = False
    Public mBolGlobalCashier As Boolean = False
    Public mBolGlobalByPayments As Boolean = False
    ''' <summary>
    ''' An upper bound of 10 gives 11 Integer slots, indexes 0 through 10, all starting at 0.
    ''' </summary>
    Public mGlobalByPaymentsVec(10) As Integer
    ''' <summary>
    ''' This array also has 11 slots (0 to 10), holding Decimals that start at 0, so the same index
    ''' range fits both arrays.
    ''' </summary>
    Public mGlobalPaymentsTotals(10) As Decimal
    Public mGlobalMoreThan1Payment As Boolean = False
    Public mGlobal93PPD As Boolean = False
    Public mMetBolToday As Boolean = False
    Public mBolRecEleCxc As Boolean = False
    ''' <summary>
    ''' These strings start as Nothing. Concatenating them with &amp; before they are loaded yields
    ''' empty text, while calling a String method on them throws.
    ''' </summary>
    Public modSvrSql As String
    Public modNomSvrSql As String
    Public modPswSql As String
    Public modAccBd As String
    Public modAccBD2 As String
    Public modCnx As String
    Public modNomSvr As String
    Public mLicPc As String
    Public mLicAutPc As String
    '*** Módulos para los diferentes SQL Server ***
    Public modstrBDSEG As String
    Public modstrCnnBDSEG As String
    Public modstrBDRFC As String
    Public modstrBDPdv As String
    Public modstrcnnBDPdv As String
    Public modstrBDCxc As String
    Public modstrcnnBDCxc As String
    Public modstrBDCnt As String
    Public modstrcnnBDCnt As String
    Public modstrcnnBDPdv2 As String
    Public modstrcnnBDOpe As String
    Public modstrBDOpe As String
    Public modstrBDSKU As String
    '**************************************************
    Public modstrcnnBDRFC As String
    Public modstrcnnBDSKU As String
    Public modstrBDRFCciudades As String
    Public modstrcnnBDRFCciudades As String
    Public modstrBDRFCivas As String
    Public modstrcnnBDRFCivas As String

    '*** Cadena de Conexión ***
    Public modPathBDxxx As String

    Public modPathSvrSieSqlHtp As String
    Public modPathCarpPcHtp As String
    Public modPathCarpSvrSieHtp As String
    Public modArchHtp As String
    Public modTitHtp As String
    Public modImpTxt As String
    ''' <summary>
    ''' This Decimal starts at 0 and keeps its value between uses, so a caller that sums into it
    ''' must clear it first.
    ''' </summary>
    Public modTotal As Decimal
    Public modStrSort As String
    Public modStrFiltro As String
    Public modStrTipo As String
    Public modFechaIni As String 'Fecha Inicial del filtrado de captura de actividades
    Public modFechaFin As String 'Fecha Final del filtrado de captura de adtividades
    Public modFechas As String 'Cadena que acumula las fechas con captura de actividades
    Public modStrRfc As String 'Cadena de validación de RFC's
    Public modStrCiudad As String 'Cadena de validación de Ciudad
    Public modStrFacturas As String 'Cadena de Listado de Facturas para Validar Registros Registrados
    Public ModStrFechas As String 'Cadena de Captura de Fechas 
    Public modStrImportes As String 'Cadena de Totales para Validar Registros Registrados
    Public modStrStatus As String
    Public modAccesoAutorizado As Boolean 'Control de Autorización para Uso de Datos
    Public mbolErrTransf As Boolean 'Control de Error en Ajuste de Licencias
    ''' <summary>
    ''' Holds a reference to a DateTimePicker control, not a date value. It is Nothing until a form
    ''' assigns one, and reading .Value before that throws NullReferenceException.
    ''' </summary>
    Public modFecha As DateTimePicker
    Public modNombreEmpresa As String ' Numero de Licencia
    Public modNombreUsuario As String ' Clave de Usuario
    ' Variables temporales universales
    Public mTipFac As String
    Public mdecSubFac As Decimal
    Public mdecIvaFac As Decimal
    Public mdecIepsFac As Decimal
    Public mdecSubNot As Decimal
    Public mdecIvaNot As Decimal

    ''' <summary>
    ''' These counters start at 0, so an unset value cannot be told apart from a real zero.
    ''' </summary>
    Public mintFac As Integer
    Public mintNot As Integer
    Public mintRep As Integer
    Public modTipoSistema As String
    Public modMesOpe As String
    Public modAnoOpe As String
    Public modVersionFactura As String
    Public modRegPorFactura As String
    Public mRei As String
    Public modTipoSistemaAnt As String
    Public modStatusFacturacion As String
    Public modClaveFacManual As String
    Public modExhibeFactura As String
    Public modIvaIncluido As String
    Public modFechaFac As String
    Public modPrecioUni As String
    ''' <summary>
    ''' Tax and withholding amounts are Decimal, so currency sums keep exact decimal digits instead
    ''' of binary rounding error.
    ''' </summary>
    Public moddecIsrRet As Decimal
    Public moddecIvaRet As Decimal
    Public mTotIsrRet As Decimal
    Public mTotIvaRet As Decimal
    Public modDecIva As Decimal
    Public modDecPorIva As Decimal
    Public modInteres As Decimal
    Public moddecIsrResico As Decimal

    Public modLogoSierra As String
    Public modLogoGrande As String
    Public modLogoChico As String
    Public modLogoSolo As String
    Public modSierraNet As String
    Public modPropIncl As String
    Public modSinIva As String
    Public modSumPro As String 'Variable de validación de Parámetros
    ' Variables temporales de la Licencia de Uso
    Public modClaveLicencia As String
    Public modCodigo As String
    Public modLugExp As String
    Public modVersionFacturaKio As String
    Public mMsgErr As String
    Public modPassword As String
    Public modPasswordAcceso As String
    Public modClaveUsuario As String
    Public modClaveUsuarioAcceso As String
    Public modNombreUsuarioAcceso As String
    Public modAutorizaciones As String
    Public modAno As String
    Public modOpciones As String
    Public mEmisor As String
    Public mEmisor2 As String
    Public mClave As String
    Public mLoc As String
    Public mEve As String
    Public modVectorAnos As String
    Public mAcBan As String
    Public mAcIng As String
    Public mAcIva As String
    Public mLugExp As String
    Public modDia As String
    Public modNomMes As String
    Public modIva As String
    Public modVecSup As String
    Public mNomSvr As String
    ''' <summary>
    ''' Typed Decimal, so values stored here keep exact decimal digits.
    ''' </summary>
    Public mdblLic As Decimal
    Public modMac As String
    Public modClaveRfc As String
    Public modClaveCiudad As String
    Public modClaveConcepto As String
    Public modClaveIva As String
    '
    Public mMsgIne As String

    Public modExhibeRepFacturas As String
    Public modAutorizaLicencia As Boolean
    Public mBolNotaDeCredito As Boolean

    ''' <summary>
    ''' Integer state starting at 0; as module fields, each value survives from one invoice to the
    ''' next unless reassigned.
    ''' </summary>
    Public modFactura As Integer
    Public modReferencia As Integer
    Public mCieAnu As Integer
    Public modRep As Integer
    Public modTip As Integer
    Public modintDigFac As Integer
    Public mStaFac As Integer
    Public mUltCli As Integer
    Public mTab As Integer
    Public mRecEle As Integer
    Public modStrFactura As String
    Public modStrReferencia As String
    Public mPathTxt As String
    Public modStrStaIdx As String
    Public modMensaje As String
    Public modClaveIns As String
    Public modStaRei As String
    Public modClaveCli As String
    Public modProveedor As String
    Public modCorEle As String
    Public mLeyenda As String
    Public mUrl As String
    Public mCarp As String
    Public mNumLoc As String
    Public mNomLoc As String
    Public modFechaVta As String
    Public modClaveNomCli As String
    Public modCiuEmp As String
    Public modEdoEmp As String
    Public modPaiEmp As String
    ''' <summary>
    ''' A Date field holds Date.MinValue until something assigns it.
    ''' </summary>
    Public modDatVenta As Date
    '
    Public mNeto As Decimal
    Public mIva As Decimal
    Public mTotal As Decimal
    Public mAju As Decimal
    '
    Public mFeNumCer As String
    Public mFeNumApr As String
    Public mFeAnoApr As String
    Public mFeCadOri As String
    Public mFeSelDig As String
    Public mFePedImp As String
    Public mFeFecImp As String
    Public mFeAduImp As String
    Public mFeFecDoc As String
    Public mFeSer As String
    Public mFeRutSel As String
    Public mFeSelPsw As String
    Public mFeRutCer As String
    Public mFeCer As String
    Public mFeCadCer As String
    Public mFeFol As String
    '
    Public mFac As String
    Public mCli As String
    Public mCopia As String
    Public mFec As String
    'Email
    Public mSvrSmtp As String
    Public mCveSmtp As String
    Public mSegSmtp As String
    Public mPtoSmtp As String
    Public mDeEmi As String
    Public mPswEmi As String
    Public mAsuEmi As String
    Public mMsgEmi As String
    'Variables de captura Factura
    Public modPai As String
    Public mVecRfc As String
    Public modCiu As String
    Public modEdo As String
    Public modMun As String
    Public modCveCiu As String
    Public modNum As String
    Public modCodPos As String
    Public mSta As String
    Public modDom As String
    Public modCol As String
    Public modRfc As String
    Public modFol As String
    Public modFolDg As String
    Public modFolMa As String
    Public modRepPer As String
    Public modNomRepPer As String
    Public modCurp As String
    Public modCp As String
    Public mCliNom As String
    Public mCliDom As String
    Public mCliCol As String
    Public mCliCiu As String
    Public mCliMun As String
    Public mCliEdo As String
    Public mCliPai As String
    Public mCliCp As String
    Public mCliRfc As String
    Public mCliFol As String
    Public mCliCurp As String
    Public mCliNum As String

    'Datos bancarios emisor
    Public mBcoEmi As String
    Public mCtaEmi As String
    Public mCliRfcXml As String



    'Encriptar Archivos
    Public mPathCfd As String
    Public mPathPdf As String
    Public mPathImce As String
    Public mPathCer As String
    Public mPathKey As String
    'Variables complementarias 
    Public modNombreCiudad As String
    Public mMail As String
    'Claves Productos
    Public modClavePrv As String
    Public mCliCve As String
    'Declaraciones Timbrado Recibo Electrónico 
    Public mUuid As String
    Public mQrcode As String
    Public mSelloSat As String
    Public mUsuPac As String
    Public mPswPac As String
    Public mFecCert As String
    Public mCadOriCerSat As String
    Public mNomPac As String
    Public mCertSat As String
    Public modNumLoc As String
    Public mSvrRed As String
    Public mTabIva As String
    Public mDomExe As String
    Public mColExe As String
    Public mCpExe As String
    Public mExpEn As String
    Public mCiuExe As String
    Public mEdoExe As String
    Public mPaiExe As String
    Public mNumExe As String
    Public mMunExe As String
    Public mRegFis As String
    Public mForPag As String
    Public mMetPag As String
    Public mCtaPag As String
    Public mMon As String
    Public mMetPagDes As String
    Public mMoneda As String
    Public mTipoDeComprobante As String
    Public mRfcPac As String
    Public mNumPac As Integer
    Public mintDias As Integer
    Public mMul As Integer
    Public mResMul As Integer
    Public mdatFecApr As Date
    Public mstrFecApr As String
    Public mFol As String
    Public mFile As String
    Public mRfc As String
    Public mTipDoc As String
    Public mImpNota As String
    Public mTaxId As String
    Public mInstLoc As String
    Public mCveCli As String
    Public modTca As Decimal
    Public mdecTot As Decimal
    Public mTipCam As Decimal
    'Path para repositorio electrónico
    Public mPathCfdRe As String
    Public mPathPdfRe As String
    Public modMoneda As String
    'Búsqueda de facturas por Mes para Recepción Fácil
    Public mMesFe As String
    Public mFiltro As String
    Public mFolX As String
    Public mFecX As String
    'Encriptar Archivos
    Public mBk As String
    '
    Public strTipo As String
    Public strActividad As String
    Public mPswUsr As String
    Public mPswDoc As String
    Public mPswSft As String
    Public mPswUti As String
    Public mPswSql As String
    Public mPswBd As String
    Public mPswSrv As String
    Public mPswLic As String
    Public mPathUrl As String
    ''' <summary>
    ''' Mid(CurDir(), 1, 2) takes the first two characters of the current directory at
    ''' initialization. Running from C:\Sierra\Bin, for example, gives C:\TrfRfc, and later changes
    ''' of directory do not update it.
    ''' </summary>
    Public mPathRfc As String = Mid(CurDir(), 1, 2) & "\TrfRfc"
    ''' <summary>
    ''' This is the same expression as mPathRfc but a separate field, so either can be reassigned
    ''' without touching the other.
    ''' </summary>
    Public mstrPathRfc As String = Mid(CurDir(), 1, 2) & "\TrfRfc"
    'Ruta del Servidor Principal
    Public mstrUrl As String
    'Ruta del Servidor Pacth
    Public mstrPathSvrSqlSft As String
    ''' <summary>
    ''' Created with New at startup, so these views are not Nothing and can be filtered or bound
    ''' before a table is attached. Because they are shared, a filter set by one screen remains for
    ''' the next.
    ''' </summary>
    Public modDataView As New DataView
    Public mDavCdx As New DataView
    Public mDavTkt As New DataView
    Public modVersionSoftware As String = "Nov-2008"
    
    'Datos de la licencia pc
    Public modLicPc As String
    Public mMsgLic As String
    Public mMsg As String
    Public mCar As String
    Public mErrorLeerSvr As Boolean
    Public mBolErrorSS As String
    ''' <summary>
    ''' Declared without an access modifier, so inside a module this structure is Friend: usable
    ''' throughout the assembly only.
    ''' </summary>
    Structure RegistroLicencia
        Dim Licencia As String
        Dim NombreFiscal As String
        Dim Codigo As String
        Dim Clave As String
        Dim Autorizaciones As String
        Dim StatusPrueba As String
        Dim FechaPrueba As String
        Dim NumeroAut As String
        Dim NumeroSta As String
        Dim NumRemAut As String
        Dim LicPc As String
        Dim Cnx As String
        Dim ValidBin As String
    End Structure

    Public modCnr As String
    'Autorizaciones de la versión demo
    Public modAutorizacionesDemo As String
    'Manuales del Sistema
    Public modManualSis As String
    Public modPathMan As String
    'Variable de fecha para archivos excel
    Public mFecVal As String
    Public mCod As String
    Public mCve As String
    Public mstrImpNot As String
    Public mInsSku As String


    ''''''''''
    Public mExisteLicSs As Boolean
    Public mStaFacGlo As Boolean 'false
    Public mBolValUtiKeyDoc As Boolean
    Public mBolSoloEmail As Boolean 'false
    Public mbol5000 As Boolean 'false
    Public mdatFecOpe As Date
    ''' <summary>
    ''' Also Friend by default; it carries a single string field per record.
    ''' </summary>
    Structure RegistroServidor
        Dim RegistroSql As String
    End Structure
    'Codigo de Barras
    Public mCodBar As String
    'Parámetro de Ingresos 
    Public mIne As Integer
    Public mIneSel As Integer
    Public mIneTp As String
    Public mIneCom As String
    Public mIneId As String
    Public mNumMetPag As String
    'Modelo 3.3 Cfdi30
    Public mLugExp2 As String
    Public mUuidRel As String
    Public mTipRel As String
    Public mClaveDes As String
    '
    Public mdecIsh As Decimal
    Public mdecDsc As Decimal
    '
    Public mTktFacDiaPos As Decimal
    Public mFacSinTkt As Decimal
    Public mFacGloDelDia As Decimal
    Public mTktFacDelDia As Decimal
    Public mTktFacDiaAnt As Decimal
    Public mVtaDia As Decimal
    Public mFacGloDiaAnt As Decimal
    Public mNotCreGloDelDia As Decimal
    '
    Public mFecFacGlo As String
    Public mFecNotCreGlo As String
    Public mNumFacGlo As String
    Public mNumNotCreGlo As String
    Public mFecDia As Date
    '
    Public mStaTit As Integer
    'Registros de parámetros de Factura General
    Public mintRegFis As Integer
    Public mRe As Integer
    Public mSoloFac As Integer
    Public mStaExh As Integer
    '
    Public mRfcEmp As String
    Public mBcoEmp As String
    Public mCtaEmp As String

    '
    Public mNomEmpXml As String
    Public mNomCliXml As String
    Public mstrSpei As String
    Public mstrFec As String
    Public mstrHor As String
    Public mstrRfcEmi As String
    Public mstrNomEmi As String
    Public mstrBcoEmi As String
    Public mstrCtaEmi As String
    Public mstrRfcRec As String
    Public mstrNomRec As String
    Public mstrBcoRec As String
    Public mstrCtaRec As String
    Public mstrImp As String
    Public mstrCerPag As String
    Public mstrSelPag As String
    Public mstrCadPag As String
    Public mstrCon As String
    Public mstrTipCtaEmi As String
    Public mstrTipCtaRec As String
    Public mBolSalir As Boolean
    Public mdatFecSpei As Date
    Public mdatFecTkt As Date
    Public mdatFecFac As Date
    Public mCveSat As String
    Public modClaveCat As String
    'Datos Bancarios
    Public mRfcBcoEmi As String
    Public mNomBcoEmi As String
    Public mNomBcoRec As String
    Public mRfcBcoRec As String
    Public mCveBcoSat As String
    Public mCtaBcoEmi As String
    Public mCtaBcoRec As String
    Public mRegFisEmp As String
    Public mRegFisEmpNom As String
    Public modStaRep As Integer
    Public mBco As Integer
    Public mResico As Integer
    Public mMet As Integer
    Public mPaiSat As String
    Public mNomPaiSat As String
    Public mMulTkt As String
    Public mTcaCal As String
    Public mTit As String
    Public mInstPdv As String
    Public modIvaInc As String
    '
    Public mFactConTkt_Num As Integer
    Public mFactSinTkt_Num As Integer
    Public mFactGlo_Num As Integer
    Public mNotCre_Num As Integer
    Public mNotCreGlo_Num As Integer
    Public mFactCanc_Num As Integer
    Public mFact4_Num As Integer
    Public mFact3_Num As Integer
    Public mFact0_Num As Integer
    '
    Public mFactConTkt_Sub As Decimal
    Public mFactSinTkt_Sub As Decimal
    Public mFactGlo_Sub As Decimal
    Public mNotCre_Sub As Decimal
    Public mNotCreGlo_Sub As Decimal
    Public mFactCanc_Sub As Decimal
    Public mFact4_Sub As Decimal
    Public mFact3_Sub As Decimal
    Public mFact0_Sub As Decimal
    '
    Public mFactConTkt_Iva As Decimal
    Public mFactSinTkt_Iva As Decimal
    Public mFactGlo_Iva As Decimal
    Public mNotCre_Iva As Decimal
    Public mNotCreGlo_Iva As Decimal
    Public mFactCanc_Iva As Decimal
    Public mFact4_Iva As Decimal
    Public mFact3_Iva As Decimal
    Public mFact0_Iva As Decimal
    '
    Public mFactConTkt_Tot As Decimal
    Public mFactSinTkt_Tot As Decimal
    Public mFactGlo_Tot As Decimal
    Public mNotCre_Tot As Decimal
    Public mNotCreGlo_Tot As Decimal
    Public mFactCanc_Tot As Decimal
    Public mFact4_Tot As Decimal
    Public mFact3_Tot As Decimal
    Public mFact0_Tot As Decimal
    '
    Public mFactConTkt_Pro As Decimal
    Public mFactSinTkt_Pro As Decimal
    Public mFactGlo_Pro As Decimal
    Public mNotCre_Pro As Decimal
    Public mNotCreGlo_Pro As Decimal
    Public mFactCanc_Pro As Decimal
    Public mFact4_Pro As Decimal
    Public mFact3_Pro As Decimal
    Public mFact0_Pro As Decimal
    '
    Public mFactConTkt_Por As Decimal
    Public mFactSinTkt_Por As Decimal
    Public mFactGlo_Por As Decimal
    Public mNotCre_Por As Decimal
    Public mNotCreGlo_Por As Decimal
    Public mFactCanc_Por As Decimal
    Public mFact4_Por As Decimal
    Public mFact3_Por As Decimal
    Public mFact0_Por As Decimal
    '
    Public mNomBan As String
    Public mPoliza As String
    Public modVecFac As String
    Public modClavePol As String
    Public mCveBan As String
    Public mDiasCred As String
    Public mdecSub As Decimal
    Public mdecIvaTot As Decimal
    Public mdecIeps As Decimal
    Public mdecImp As Decimal
    Public mFacRec As Integer
    Public mintCnxPdv As Integer
    Public mBolFis As Boolean
    Public mBFolFis As Boolean
    Public mBolXml As Boolean
    Public mVecLic As String
    Public mSvrOpe As String
    Public strLicOpe As String
    Public strLicCxc As String
    Public mSvrCxc As String
    Public mstrFac As String
    Public mSuc As String
    Public mCreCon As String
    Public mCnxPdv As String
    Public mCnxPdvX As String
    Public mCnxOpe As String
    Public mCnxOpeX As String
    Public mCnxCxc As String
    Public mCnxCxcX As String
    Public mCnxCnt As String
    Public mCnxCntX As String
    Public mCnxDot As String
    Public mCnxRfc As String
    Public mCnxRfcX As String
    Public mCnxSku As String
    Public mCnxSkuX As String
    Public mTipCnx As String
    Public mVecCnx As String
    Public mdecTotIeps As Decimal
    Public mUseBdPdvVentas As Boolean
    Public mTktMulCred As Boolean
    Public mGlobalCashier As String
    Public mGlobalCashierName As String
    Public mGlobalFechaBk As String
    Public mGlobalMaxVariableName As String
    Public mGlobalPagosDetectados As Integer
    Public mMetIncludedPayments As String
    Public mNomCli As String
    Public strTipCA As String
    Public mdecTc As Decimal
    ''' <summary>
    ''' Declared Decimal, so fractional values are kept. Assigning it to an Integer uses banker's
    ''' rounding, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Public mintDiasCred As Decimal
    Public mStrSvrCxc As String
    Public strLicCnt As String
    Public mSvrCnt As String
    Public mStrSvrCnt As String
    Public strSvrCnt As String
    Public mSvrRfc As String
    Public mStrSvrRfc As String
    Public strSvrRfc As String
    Public mSvrSku As String
    Public mStrSvrSku As String
    Public strSvrSku As String
    Public strMsgTim As String
    Public mTipoFactura As Integer 'Global 1, Normal 0
    Public mCerSes As Integer
    Public mdecIshFac As Decimal
    ''' <summary>
    ''' Dim at module level makes this field Private to Module1, unlike the Public fields around it.
    ''' </summary>
    Dim bolError As Boolean

    ''' <summary>
    ''' The width and height start at 1024 by 768.
    ''' </summary>
    Public mResolucion As String
    Public mRes As Integer
    Public mWidht As Integer = 1024
    Public mHeight As Integer = 768

    ''' <summary>
    ''' These fields hold references to an older DataGrid and a DataGridView. They are Nothing until
    ''' assigned, and holding a reference keeps the control reachable after its form closes.
    ''' </summary>
    Public mGrd As DataGrid
    Public mGrdView As DataGridView

    ''' <summary>
    ''' Both lists are created at startup and shared, and items stay in them until a caller clears
    ''' them. A new selection must call Clear first or it mixes with the previous one.
    ''' </summary>
    Public FilasSeleccionadas As New List(Of DataRow)
    Public SelectedKeys As New List(Of String)

    ''' <summary>
    ''' A Sub in a module without a modifier is Public.
    ''' </summary>
    Sub Registra_seguridad()

        ' Uses the access-user fields rather than modClaveUsuario or modNombreUsuario, so the
        ' login step must have filled these.
        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad
        ' strTipo and strActividad are not cleared after recording, so a later call that forgets
        ' to set them records the previous activity again.
        claRegSeg.Registra_Seguridad()

    End Sub

    'Registros del Usuario
    Public modSistema As String = "20" 'Sistema de Facturación
    Public modMaxSistemas As Integer = 50
    'Vectores para los Impuestos de InternetVtas()
    Public modImpIntVta(55) As Decimal
    'Vector para las direcciones MAC del servidor.
    Public modLicMacAdr(10) As String
    ''' <summary>
    ''' These paths resolve to folders on the current directory's drive at startup; running from
    ''' D:\Apps, for example, makes modPathPdf D:\SierraDocs\Pdf. None of them ends with a
    ''' separator, so callers must add one before a file name.
    ''' </summary>
    Public modPathImag As String = Mid(CurDir(), 1, 2) & "\SierraDocs\Imag"
    Public modPathPdf As String = Mid(CurDir(), 1, 2) & "\SierraDocs\Pdf"
    Public modPathPps As String = Mid(CurDir(), 1, 2) & "\SierraDocs\Pps"
    Public modPathLics As String = Mid(CurDir(), 1, 2) & "\SierraLics"
    Public modPathBD As String = Mid(CurDir(), 1, 2) & "\SierraBD"
    ''' <summary>
    ''' This one already ends with a separator, unlike the drive-relative
    ''' paths above, so file names are appended directly.
    ''' </summary>
    Public modPathBmp As String = Mid(CurDir, 1, 2) & "\SierraDocs\BitMaps\"
    ''' <summary>
    ''' These are bare file names. Joined to modPathBmp on drive C: they give
    ''' C:\SierraDocs\BitMaps\QRCode.bmp.
    ''' </summary>
    Public modQrCodeTxt As String = "QRCode.txt"
    Public modQrCodeBmp As String = "QRCode.bmp"
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, unlike mPathUrl, so String methods work on it
    ''' before assignment.
    ''' </summary>
    Public modPathUrl As String = ""
    ''' <summary>
    ''' These match the generic RFC codes the SAT defines for general-public and foreign receivers.
    ''' </summary>
    Public mRfcPubNa As String = "XAXX010101000"
    Public mRfcPubEx As String = "XEXX010101000"

    ''' <summary>
    ''' A single instance serves the whole program, and Registra_seguridad reuses it for every
    ''' event, so its properties hold whatever the last call assigned.
    ''' </summary>
    Public claRegSeg As New claseRegistraSeguridad

    Public intLongReg As Integer = 1024

    Public mSvr As String = "servidor.example"


    Public mDavIns As New DataView
    Public mMetLoc As Integer = 999999

    Public modPswSqlNew As String = "<SQL_PASSWORD>"
    Public modSa As String = "sa"

    ''' <summary>
    ''' Each backup location comes as a pair: a drive-based Windows path with no trailing separator,
    ''' and a forward-slash form that starts and ends with a slash. The Std and non-Std fields start
    ''' equal but are separate, so one can be redirected while the other keeps the default.
    ''' </summary>
    Public modPathVentaStd As String = Mid(CurDir, 1, 2) & "\BDrive\ZBack"
    Public modPathVentaStd2 As String = "/BDrive/ZBack/"
    Public modPathVenta As String = Mid(CurDir, 1, 2) & "\BDrive\ZBack"
    Public modPathVenta2 As String = "/BDrive/ZBack/"
    ''' <summary>
    ''' The Res pair points at ZBack2 instead of ZBack.
    ''' </summary>
    Public modPathVentaRes As String = Mid(CurDir, 1, 2) & "\BDrive\ZBack2"
    Public modPathVentaRes2 As String = "/BDrive/ZBack2/"

    '*** Rutas Donde se Guardan los Backup's del Servidor ***
    '*** Conpacto ***
    Public modPathVentaStdPdv As String = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
    Public modPathVentaStd2Pdv As String = "/SierraBDBak/Pdv/"

    '*** 12 Meses ***
    Public modPathVentaPdv As String = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
    Public modPathVenta2Pdv As String = "/SierraBDBak/Pdv/"

    '*** Restauración ***
    Public modPathVentaResPdv As String = Mid(CurDir, 1, 2) & "\ManSft\Back"
    Public modPathVentaRes2Pdv As String = "/ManSft/Back/"

End Module
