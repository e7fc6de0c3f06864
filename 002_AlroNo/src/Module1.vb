' Keeps the program's shared state as public module fields, so every form and class reads and
' writes the same connection strings, folder paths, license data, invoice totals and customer
' values without passing them as arguments. Most fields have no initializer and hold Nothing,
' False, zero or Date.MinValue until some code assigns them. The path fields are built only once,
' when the module is initialized, from the drive of the current directory. Registra_seguridad
' copies the access user and the strTipo/strActividad pair into the single shared claRegSeg object
' and then asks it to record them, so those globals must be set before the call.
Imports System.Drawing.Printing

Module Module1
    'Declaracion de variables globales publicas String
    Public modSvrSql As String
    Public modNomSvrSql As String
    Public modPswSql As String
    ''' <summary>
    ''' Unlike the other SQL fields this one starts with a fixed value, but it is Public and not
    ''' ReadOnly, so any code can overwrite it.
    ''' </summary>
    Public modPswSqlNew As String = "<SQL_PASSWORD>"
    Public modAccBd As String
    Public modAccBD2 As String
    Public modCnx As String
    Public modNomSvr As String
    Public modSa As String = "sa"

    ''' <summary>
    ''' Mid(CurDir, 1, 2) keeps the first two characters of the current directory when the module is
    ''' first used. For example, "D:\Kiosk" gives "D:\SierraDocs\Imag". Later CurDir changes do not
    ''' move these paths.
    ''' </summary>
    Public modPathImag As String = Mid(CurDir, 1, 2) & "\SierraDocs\Imag"
    ''' <summary>
    ''' Built like modPathImag, so all SierraDocs folders share one drive; with CurDir "D:\Kiosk"
    ''' this is "D:\SierraDocs\Pdf".
    ''' </summary>
    Public modPathPdf As String = Mid(CurDir, 1, 2) & "\SierraDocs\Pdf"
    Public modPathPps As String = Mid(CurDir, 1, 2) & "\SierraDocs\Pps"
    Public modPathLics As String = Mid(CurDir, 1, 2) & "\SierraLics"

    ''' <summary>
    ''' One DataView with no table is created at start and shared, so setting its Table, Sort or
    ''' RowFilter anywhere changes what every other reader of this field sees.
    ''' </summary>
    Public modDataView As DataView = New DataView
    Public modVersionSoftware As String = "Nov-2008"
    Public modSistema As String = "41"
    ''' <summary>
    ''' Same drive rule: "D:\Kiosk" gives "D:\SierraBD".
    ''' </summary>
    Public modPathBD As String = Mid(CurDir, 1, 2) & "\SierraBD"
    Public modMaxSistemas As Integer = 50

    'CONEXIONES BASE DE DATOS
    Public mLicPc As String
    Public mLicAutPc As String

    Public modstrBDSEG As String
    Public modstrCnnBDSEG As String

    Public modstrBDRFC As String
    Public modstrcnnBDRFC As String

    Public modstrcnnBDPdv2 As String
    Public modstrcnnBDPdv As String

    Public modstrBDRFCciudades As String
    Public modstrcnnBDRFCciudades As String

    Public modstrBDRFCivas As String
    Public modstrcnnBDRFCivas As String

    'FIN CONEXIONES
    Public modPathBDxxx As String

    Public mLugExp As String

    Public modPathSvrSieSqlHtp As String
    Public modPathCarpPcHtp As String
    Public modPathCarpSvrSieHtp As String
    Public modArchHtp As String
    Public modTitHtp As String
    Public mEma As String

    ' CORREO ELECTRONICO
    Public mSvrSmtp As String
    Public mCveSmtp As String
    Public mSegSmtp As String
    Public mPtoSmtp As String
    Public mDeEmi As String
    Public mPswEmi As String
    Public mAsuEmi As String
    Public mMsgEmi As String
    Public mMail As String
    Public modImpTxt As String
    Public modTotal As Decimal
    Public modStrSort As String
    Public modStrFiltro As String
    Public modStrTipo As String
    Public modFechaIni As String
    Public modFechaFin As String
    Public modFechas As String
    Public modStrRfc As String
    Public modStrCiudad As String
    Public modNombreCiudad As String
    Public modStrFacturas As String
    Public ModStrFechas As String
    Public modStrImportes As String
    Public modStrStatus As String
    ''' <summary>
    ''' Starts False, so access counts as not authorized until code sets it.
    ''' </summary>
    Public modAccesoAutorizado As Boolean
    Public mExisteRfc As Boolean
    ''' <summary>
    ''' Holds a reference to a control, not a date; it is Nothing until assigned, and reading Value
    ''' before then throws NullReferenceException.
    ''' </summary>
    Public modFecha As DateTimePicker
    Public modNombreEmpresa As String
    Public modNombreUsuario As String
    Public modTipoSistema As String
    Public modMesOpe As String
    Public modAnoOpe As String
    Public modVersionFactura As String
    Public modRegPorFactura As String
    Public mRei As String
    Public modStatusFacturacion As String
    Public modClaveFacManual As String
    Public modExhibeFactura As String
    Public modIvaIncluido As String
    Public modFechaFac As String
    Public modPrecioUni As String
    Public moddecIsrRet As Decimal
    Public moddecIvaRet As Decimal
    Public modDecIva As Decimal
    Public modDecPorIva As Decimal
    Public modInteres As Decimal
    Public modLogoSierra As String
    Public modLogoGrande As String
    Public modLogoChico As String
    Public modLogoSolo As String
    Public modSierraNet As String
    Public modPropIncl As String
    Public modSinIva As String
    Public modSumPro As String
    Public modClaveLicencia As String
    Public modCodigo As String
    Public modLugExp As String
    Public modPassword As String
    Public modPasswordAcceso As String
    Public modClaveUsuario As String
    Public modClaveUsuarioAcceso As String
    Public modNombreUsuarioAcceso As String
    Public modAutorizaciones As String
    Public modAno As String
    Public modOpciones As String
    Public mCveSat As String
    Public mUniSat As String
    Public modVectorAnos As String
    'cuentas por cobrar y pagar
    Public mAcBan As String 'ACCESO PARA CLIENTES CON BANDERA (CXC)
    Public mAcIng As String 'Acceso para clientes con ingresos (CxC)
    Public mAcIva As String 'Acceso para clientes con IVA (CxC)

    'factura nueva
    Public modDia As String
    Public modNomMes As String
    Public modIva As String
    Public modVecSup As String
    Public mTabIva As String
    Public modTca As String
    Public mbolAlta As Boolean
    Public mLeyenda As String
    ''' <summary>
    ''' A Date field cannot be Nothing; until assigned it holds Date.MinValue (1/1/0001), so a check
    ''' for "not set" has to compare against that value.
    ''' </summary>
    Public mdatFecApr As Date
    Public mdblLic As Decimal
    Public modMac As String
    Public modClaveRfc As String
    Public modClaveCiudad As String
    Public modClaveConcepto As String
    Public modClaveIva As String
    Public mCveRfc As String

    Public modExhibeRepFacturas As String
    Public modAutorizaLicencia As Boolean
    Public mBolErr As Boolean

    Public modFactura As Integer
    Public modReferencia As Integer
    Public mCieAnu As Integer
    Public modRep As Integer
    Public modTip As Integer
    Public modintDigFac As Integer
    Public mResico As Integer
    Public mStaFac As Integer

    Public mUltCli As Integer

    Public mintSuc As Integer

    Public mMet As Integer

    Public mTab As Integer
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

    Public mUrl As String
    Public mCarp As String
    Public mNumLoc As String
    Public mNomLoc As String
    Public modFechaVta As String

    Public modClaveNomCli As String
    Public mSku As String
    Public mDigX As String
    Public mCar As String

    Public mMsgErr As String

    Public modDatVenta As Date

    Public mNeto As Decimal
    Public mIva As Decimal
    Public mTotal As Decimal
    Public mTotIsrRet As Decimal
    Public mTotIvaRet As Decimal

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
    Public mMetPagDes As String

    Public mCliTel As String
    Public mCliFax As String
    Public mCliCveCiu As String
    Public mCliTip As String
    Public mCliEma As String
    Public mCliCC As String
    Public mCliAdd As String
    Public mCliCveIva As String
    Public mCliCiuEdo As String
    ''' <summary>
    ''' All Decimal fields start at zero, so a calculation that runs before they are loaded gives
    ''' zero rather than an error.
    ''' </summary>
    Public mCliDecIva As Decimal
    Public mPorcIva As Decimal
    Public mdecDsc As Decimal
    Public mTipCam As String
    Public mMoneda As String

    Public mSuc As String

    Public mCveX As String

    Public mstrImpNot As String

    'Variables factura electronica
    Public modVersionFacturaKio As String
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

    Public mFac As String
    Public mCli As String
    Public mCopia As String
    Public mFec As String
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
    Public mPathCfd As String
    Public mPathPdf As String
    Public mPathImce As String
    'factura electronica global

    Public mPathCer As String
    Public mPathKey As String

    Public modClavePrv As String
    Public mCliCve As String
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
    Public mNum As String
    Public mNumPac As Integer
    Public mPan As Integer
    Public mintSel As Integer
    Public mPan2 As Integer
    Public mintDias As Integer

    Public modMoneda As String

    Public mMesFe As String

    Public mFiltro As String

    Public mFolX As String
    Public mFecX As String

    Public mBk As String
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
    Public mstrUrl As String
    Public mstrPathSvrSqlSft As String
    Public mTaxId As String
    Public mPaiSat As String
    Public mNomPaiSat As String
    Public mInstLoc As String
    'Regimen fiscal

    Public mRegFisEmp As String
    Public mRegFisEmpNom As String

    Public mNomEmpXml As String
    Public mNomCliXml As String

    Public modLicPc As String

    Public mMsgLic As String

    Public mBolErrorSS As String

    Public mErrorLeerSvr As Boolean

    Public modCnr As String

    Public modAutorizacionesDemo As String

    Public modManualSis As String
    Public modPathMan As String

    Public mFecVal As String
    Public mCod As String
    Public mCve As String


    Public mInstPdv As String

    Public mExisteLicSs As Boolean
    Public mBolValUtiKeyDoc As Boolean

    Public modCiuEmp As String
    Public modEdoEmp As String

    Public mTipoDeComprobante As String
    Public mRfcPac As String
    Public mTipRel As String
    Public mUUidRel As String
    Public mLugExp2 As String

    Public mCnxOpe As Integer
    Public mCnxCxc As Integer
    Public mCnxCnt As Integer
    Public mRangoFechaSem As Boolean
    Public dateSemIni As Date
    Public dateSemFin As Date
    Public mRangoFechasCli As String
    Public mUseBdPdvVentas As Boolean

    'FIN declaracion variab

    Public moddecIsrResico As Decimal
    Public mdecIeps As Decimal

    Public mSvrOpe As String
    Public mSvrCxc As String
    Public mVecLic As String

    Public strLicOpe As String
    Public strLicCxc As String
    Public modStrCnnBdOpe As String
    Public modStrCnnBdCxC As String
    Public modstrcnnBDCnt As String
    Public strLicCnt As String

    Public mSvrCnt As String

    Public mStrSvrCnt As String

    Public mForPagX As String

    Public strSvrCnt As String

    'fin opciones modulo
    Private bolError As Boolean

    Public mResolucion As String
    Public mRes As Integer

    Public mRfcPubNa As String = "XAXX010101000"
    Public mRfcPubEx As String = "XEXX010101000"
    ''' <summary>
    ''' Both fields get the same value from separate initializers; they are two independent strings,
    ''' so changing one does not change the other.
    ''' </summary>
    Public mPathRfc As String = Mid(CurDir, 1, 2) & "\TrfRfc"
    Public mstrPathRfc As String = Mid(CurDir, 1, 2) & "\TrfRfc"
    ''' <summary>
    ''' Declared without an As clause, so its type is Object, not String; code that treats it as
    ''' text depends on late-bound conversion.
    ''' </summary>
    Public mLogo = "C:\Program Files (x86)\Sistemas SIERRA\Facturación Rfc\Logos\Logo.png"
    ''' <summary>
    ''' These are bare file names with no folder; they only point at a file once joined to a path,
    ''' or relative to the current directory if used alone.
    ''' </summary>
    Public modQrCodeTxt As String = "QRCode.txt"
    Public modQrCodeBmp As String = "QRCode.bmp"
    ''' <summary>
    ''' This path ends with a backslash, unlike the other paths, so a file name is appended
    ''' directly: "D:\SierraDocs\BitMaps\" &amp; modQrCodeBmp.
    ''' </summary>
    Public modPathBmp As String = Mid(CurDir, 1, 2) & "\SierraDocs\BitMaps\"
    ''' <summary>
    ''' The drive-based forms and the forms ending in 2 are not interchangeable: the 2 forms use
    ''' forward slashes, carry no drive, and begin and end with a slash. modPathVenta and
    ''' modPathVentaStd start out equal, and modPathVentaRes differs from them only by the folder
    ''' ZBack2.
    ''' </summary>
    Public modPathVenta As String = Mid(CurDir, 1, 2) & "\BDrive\ZBack"
    Public modPathVenta2 As String = "/BDrive/ZBack/"
    Public modPathVentaStd As String = Mid(CurDir, 1, 2) & "\BDrive\ZBack"
    Public modPathVentaStd2 As String = "/BDrive/ZBack/"
    Public modPathVentaRes As String = Mid(CurDir, 1, 2) & "\BDrive\ZBack2"
    Public modPathVentaRes2 As String = "/BDrive/ZBack2/"
    Public modPathUrl As String = ""
    ''' <summary>
    ''' A VB upper bound of 55 gives 56 Decimal slots, indexes 0 to 55, all zero.
    ''' </summary>
    Public modImpIntVta(55) As Decimal
    ''' <summary>
    ''' Upper bound 10 gives 11 slots, indexes 0 to 10, all Nothing.
    ''' </summary>
    Public modLicMacAdr(10) As String

    Public mSvr As String = "server.example"
    Public mWidht As Integer = 1024
    Public mHeight As Integer = 768
    Public intLongReg As Integer = 1024


    ''' <summary>
    ''' A single instance is created at module start and reused by every Registra_seguridad call, so
    ''' any property the sub does not set keeps its value from the previous call.
    ''' </summary>
    Public claRegSeg As New claseRegistraSeguridad


    ''' <summary>
    ''' Copies the two access-user globals plus strTipo and strActividad into claRegSeg, then calls
    ''' its Registra_Seguridad. The copies come first so that the call sees the current values; if a
    ''' caller skips setting strTipo or strActividad, the previous values, or Nothing, are passed
    ''' instead.
    ''' </summary>
    Public Sub Registra_seguridad()

        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad
        claRegSeg.Registra_Seguridad()

    End Sub


    'Estructuras
    Structure RegistroTem
        ''' <summary>
        ''' Dim inside a Structure declares a public field, so callers read it as value.RegTem; each
        ''' of these structures is a value type and is copied on assignment.
        ''' </summary>
        Dim RegTem As String
    End Structure

    Structure RegistroServidor
        Dim RegistroSql As String
    End Structure
    Structure RegistroLicPc
        Dim RegLicPc As String
    End Structure

    ''' <summary>
    ''' All 13 fields are Strings, so any date, count or flag kept here has to be parsed by the code
    ''' that reads it.
    ''' </summary>
    Structure RegistroLicencia
        'Licencia activa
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

    ''' <summary>
    ''' This type has the same first three field names and types as RegistroLicencia, but it is a
    ''' separate type, so moving data between them means copying field by field.
    ''' </summary>
    Structure LicenciaTemporal
        Dim Licencia As String
        Dim NombreFiscal As String
        Dim Codigo As String
    End Structure

    Structure RegEmpresa
        Dim strNombreEmpresa As String
    End Structure

    Structure RegistroFolio
        Dim Folio As String
        Dim Factura As String
    End Structure

    ''' <summary>
    ''' Both grid references are Nothing until assigned a control, and they hold different control
    ''' types, DataGrid and DataGridView.
    ''' </summary>
    Public mGrd As DataGrid
    Public mGrdView As DataGridView


End Module
