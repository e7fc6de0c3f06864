-- BDRfc: the invoicing database used by 002 AlroNo, 003 dllActualizaBDRfc and 004 CydaVik. The same
-- script creates the template BDRfc and each yearly BDRfc_<licence>_<year>. Run on an empty database.
-- Left to the programs, which create them on start-up: RfcAnaImp, RfcCatSat, RfcUniSat, RfcSucSer,
-- RfcSucSerLocPag, RfcClientesCredRango, RfcParametrosCxC, vwCatSat, vwUniSat, vwConceptos, vwFgCaj,
-- vwAfs, and the columns RfcTkt_Suc, RfcCta_BasIeps, RfcParametros_ZonHorEm.

CREATE TABLE RfcParametros (
    RfcParametros_ClaveParametros char(4) NOT NULL PRIMARY KEY,
    RfcParametros_Sistema varchar(2) NULL,
    RfcParametros_Folio int NULL,
    RfcParametros_Referencia int NULL,
    RfcParametros_PeriodoMes varchar(2) NULL,
    RfcParametros_PeriodoAno varchar(4) NULL,
    RfcParametros_Version varchar(10) NULL,
    RfcParametros_Registros int NULL,
    RfcParametros_Status varchar(2) NULL,
    RfcParametros_ClaveConcepto varchar(20) NULL,
    RfcParametros_ImprimeFactura varchar(1) NULL,
    RfcParametros_IvaIncluido varchar(1) NULL,
    RfcParametros_FechaFac varchar(1) NULL,
    RfcParametros_PrecioUnitario varchar(1) NULL,
    RfcParametros_IsrRet decimal(18,6) NULL,
    RfcParametros_IvaRet decimal(18,6) NULL,
    RfcParametros_PropIncl varchar(1) NULL,
    RfcParametros_SinIva varchar(1) NULL,
    RfcParametros_SumPro varchar(1) NULL,
    RfcParametros_AcBan varchar(30) NULL,
    RfcParametros_AcIng varchar(30) NULL,
    RfcParametros_AcIva varchar(30) NULL,
    RfcParametros_FeSer varchar(10) NULL,
    RfcParametros_FeRutSel varchar(255) NULL,
    RfcParametros_FeSelPsw varchar(100) NULL,
    RfcParametros_FeRutCer varchar(255) NULL,
    RfcParametros_FeNumCer varchar(30) NULL,
    RfcParametros_FeCadCer varchar(max) NULL,
    RfcParametros_FeNumApr varchar(20) NULL,
    RfcParametros_FeAnoApr varchar(20) NULL,
    RfcParametros_Num varchar(20) NULL,
    RfcParametros_Cp varchar(10) NULL,
    RfcParametros_Mun varchar(100) NULL,
    RfcParametros_CveCiu varchar(10) NULL,
    RfcParametros_SvrSmtp varchar(100) NULL,
    RfcParametros_CveSmtp varchar(100) NULL,
    RfcParametros_SegSmtp varchar(1) NULL,
    RfcParametros_PtoSmtp varchar(10) NULL,
    RfcParametros_DeEmi varchar(100) NULL,
    RfcParametros_PswEmi varchar(100) NULL,
    RfcParametros_AsuEmi varchar(200) NULL,
    RfcParametros_MsgEmi varchar(1000) NULL,
    RfcParametros_Copia varchar(200) NULL,
    RfcParametros_VecRfc varchar(100) NULL,
    RfcParametros_Dom varchar(200) NULL,
    RfcParametros_Col varchar(100) NULL,
    RfcParametros_Ciu varchar(100) NULL,
    RfcParametros_Rfc varchar(20) NULL,
    RfcParametros_LugExp varchar(200) NULL,
    RfcParametros_Interes decimal(18,6) NULL,
    RfcParametros_Dig int NULL,
    RfcParametros_Msg varchar(1000) NULL,
    RfcParametros_NumPrv varchar(30) NULL,
    RfcParametros_MailPrv varchar(200) NULL,
    RfcParametros_NumLoc varchar(10) NULL,
    RfcParametros_NomLoc varchar(100) NULL,
    RfcParametros_Url varchar(255) NULL,
    RfcParametros_SelCarpVen varchar(255) NULL,
    RfcParametros_IvaIncl varchar(1) NULL,
    RfcParametros_IvaPos decimal(18,6) NULL,
    RfcParametros_Pac int NULL,
    RfcParametros_Usuario varchar(100) NULL,
    RfcParametros_Password varchar(100) NULL,
    RfcParametros_SvrRed varchar(255) NULL,
    RfcParametros_TabIva varchar(2) NULL,
    RfcParametros_DomExe varchar(200) NULL,
    RfcParametros_NumExe varchar(20) NULL,
    RfcParametros_ColExe varchar(100) NULL,
    RfcParametros_ExpEn varchar(200) NULL,
    RfcParametros_CpExe varchar(10) NULL,
    RfcParametros_MunExe varchar(100) NULL,
    RfcParametros_RegFis int NULL,
    RfcParametros_ForPag int NULL,
    RfcParametros_MetPag int NULL,
    RfcParametros_RegFisTxt varchar(200) NULL,
    RfcParametros_ForPagTxt varchar(200) NULL,
    RfcParametros_MetPagTxt varchar(200) NULL,
    RfcParametros_Tca decimal(18,6) NULL,
    RfcParametros_UltCli int NULL,
    RfcParametros_WebEmp varchar(200) NULL,
    RfcParametros_WebAut varchar(10) NULL,
    RfcParametros_WebDem varchar(10) NULL,
    RfcParametros_WebFecOpe datetime NULL,
    RfcParametros_Tab int NULL,
    RfcParametros_Car varchar(10) NULL,
    RfcParametros_Emisor varchar(200) NULL,
    RfcParametros_Emisor2 varchar(200) NULL,
    RfcParametros_VersionKio varchar(10) NULL,
    RfcParametros_Lib88 varchar(100) NULL,
    RfcParametros_Lib89 varchar(100) NULL,
    RfcParametros_UsoCfdi int NULL,
    RfcParametros_Rfis varchar(200) NULL,
    RfcParametros_Fpag varchar(200) NULL,
    RfcParametros_Mpag varchar(200) NULL,
    RfcParametros_Ucfdi varchar(200) NULL,
    RfcParametros_RfcPac varchar(20) NULL,
    RfcParametros_ImpNota varchar(100) NULL,
    RfcParametros_DiasFac int NULL,
    RfcParametros_PorcIsh decimal(18,6) NULL,
    RfcParametros_InsSku varchar(100) NULL,
    RfcParametros_FolPag int NULL,
    RfcParametros_RfcEmp varchar(20) NULL,
    RfcParametros_Lib102 varchar(100) NULL,
    RfcParametros_BcoEmp varchar(100) NULL,
    RfcParametros_CtaEmp varchar(30) NULL,
    RfcParametros_BcoSat varchar(3) NULL,
    RfcParametros_IsrResico decimal(18,6) NULL
)
GO

CREATE TABLE RfcVersion (
    RfcVersion_Vector varchar(100) NOT NULL
)
GO

CREATE TABLE RfcCiudades (
    RfcCiudades_ClaveCiudad varchar(10) NOT NULL PRIMARY KEY,
    RfcCiudades_NombreCiudad varchar(100) NULL,
    RfcCiudades_NombreEstado varchar(100) NULL,
    RfcCiudades_NombrePais varchar(100) NULL
)
GO

CREATE TABLE RfcIvas (
    RfcIvas_ClaveIva varchar(2) NOT NULL PRIMARY KEY,
    RfcIvas_Porcentaje decimal(9,4) NULL
)
GO

CREATE TABLE RfcClientes (
    RfcClientes_Cli varchar(10) NOT NULL PRIMARY KEY,
    RfcClientes_ClaveRfc char(20) NULL,
    RfcClientes_Curp varchar(20) NULL,
    RfcClientes_Nombre varchar(300) NULL,
    RfcClientes_Domicilio varchar(200) NULL,
    RfcClientes_Colonia varchar(100) NULL,
    RfcClientes_Cp varchar(10) NULL,
    RfcClientes_Telefono varchar(50) NULL,
    RfcClientes_Fax varchar(50) NULL,
    RfcClientes_ClaveCiudad varchar(10) NULL,
    RfcClientes_Folio varchar(20) NULL,
    RfcClientes_Tipo varchar(1) NULL,
    RfcClientes_ClaveIva varchar(2) NULL,
    RfcClientes_Grupo varchar(20) NULL,
    RfcClientes_Email varchar(500) NULL,
    RfcClientes_Num varchar(50) NULL,
    RfcClientes_Mun varchar(100) NULL,
    RfcClientes_CC varchar(500) NULL,
    RfcClientes_Addenda varchar(10) NULL,
    RfcClientes_Ciudad varchar(100) NULL,
    RfcClientes_Estado varchar(100) NULL,
    RfcClientes_Pais varchar(100) NULL,
    RfcClientes_Banco varchar(100) NULL,
    RfcClientes_Cuenta varchar(30) NULL,
    RfcClientes_TaxId varchar(40) NULL,
    RfcClientes_PaisSat varchar(3) NULL,
    RfcClientes_RegFis varchar(200) NULL
)
GO

CREATE TABLE RfcConceptos (
    RfcConceptos_ClaveConcepto varchar(20) NOT NULL PRIMARY KEY,
    RfcConceptos_Descripcion varchar(1000) NULL,
    RfcConceptos_Unitario decimal(18,6) NULL,
    RfcConceptos_Unidad varchar(20) NULL,
    RfcConceptos_CveSat varchar(10) NULL,
    RfcConceptos_UniSat varchar(10) NULL,
    RfcConceptos_CtaPredial varchar(50) NULL,
    RfcConceptos_CveSatDes varchar(300) NULL,
    RfcConceptos_UniSatDes varchar(300) NULL
)
GO

CREATE TABLE RfcFacturas (
    RfcFacturas_Factura int NOT NULL,
    RfcFacturas_Rfc varchar(20) NULL,
    RfcFacturas_Fecha datetime NULL,
    RfcFacturas_Subtotal decimal(18,2) NULL,
    RfcFacturas_Iva decimal(18,2) NULL,
    RfcFacturas_Propina decimal(18,2) NULL,
    RfcFacturas_RetIva decimal(18,2) NULL,
    RfcFacturas_RetIsr decimal(18,2) NULL,
    RfcFacturas_FolioNota int NULL,
    RfcFacturas_StatusFac varchar(1) NULL,
    RfcFacturas_Referencia int NULL,
    RfcFacturas_FePed varchar(50) NULL,
    RfcFacturas_FeFei varchar(50) NULL,
    RfcFacturas_FeAdu varchar(100) NULL,
    RfcFacturas_FeCadOri varchar(max) NULL,
    RfcFacturas_FeSelDig varchar(max) NULL,
    RfcFacturas_FeFec varchar(30) NULL,
    RfcFacturas_FeNumCer varchar(30) NULL,
    RfcFacturas_FeNumApr varchar(20) NULL,
    RfcFacturas_FeAnoApr varchar(20) NULL,
    RfcFacturas_FeSer varchar(10) NULL,
    RfcFacturas_FeImp decimal(18,2) NULL,
    RfcFacturas_FeSta int NULL,
    RfcFacturas_FeCanc datetime NULL,
    RfcFacturas_Tip varchar(1) NULL,
    RfcFacturas_Cli varchar(10) NULL,
    RfcFacturas_Sfg varchar(1) NULL,
    RfcFacturas_Uuid varchar(50) NULL,
    RfcFacturas_FecCert varchar(30) NULL,
    RfcFacturas_Qrc varchar(max) NULL,
    RfcFacturas_CadOriCerSat varchar(max) NULL,
    RfcFacturas_SelloSat varchar(max) NULL,
    RfcFacturas_CertSat varchar(max) NULL,
    RfcFacturas_FolioFac int NULL,
    RfcFacturas_Tca decimal(18,6) NULL,
    RfcFacturas_Mon varchar(5) NULL,
    RfcFacturas_MetPag varchar(100) NULL,
    RfcFacturas_CtaPag varchar(100) NULL,
    RfcFacturas_TipFac varchar(1) NULL,
    RfcFacturas_TipSis varchar(1) NULL,
    RfcFacturas_FecTkt datetime NULL,
    RfcFacturas_Dsc decimal(18,2) NULL,
    RfcFacturas_MulTkt varchar(max) NULL,
    RfcFacturas_ImpNet decimal(18,6) NULL,
    RfcFacturas_DscNet decimal(18,6) NULL,
    RfcFacturas_BasNet decimal(18,6) NULL,
    RfcFacturas_IvaNet decimal(18,6) NULL,
    RfcFacturas_IepNet decimal(18,6) NULL,
    RfcFacturas_Loc varchar(10) NULL,
    RfcFacturas_Cc varchar(10) NULL
)
GO

CREATE TABLE RfcCardex (
    RfcCardex_Factura int NOT NULL,
    RfcCardex_Rfc varchar(20) NULL,
    RfcCardex_Fecha datetime NULL,
    RfcCardex_StatusFac varchar(1) NULL,
    RfcCardex_ClaveConcepto varchar(20) NULL,
    RfcCardex_DescripcionConcepto varchar(1000) NULL,
    RfcCardex_Cantidad decimal(18,6) NULL,
    RfcCardex_Unitario decimal(18,6) NULL,
    RfcCardex_Unidad varchar(20) NULL,
    RfcCardex_TabIva varchar(2) NULL,
    RfcCardex_ImpNet decimal(18,6) NULL,
    RfcCardex_DscNet decimal(18,6) NULL,
    RfcCardex_BasNet decimal(18,6) NULL,
    RfcCardex_IvaNet decimal(18,6) NULL,
    RfcCardex_IepNet decimal(18,6) NULL,
    RfcCardex_TabIeps varchar(2) NULL,
    RfcCardex_PorIva decimal(18,6) NULL,
    RfcCardex_PorIep decimal(18,6) NULL
)
GO

CREATE TABLE RfcFeFol (
    RfcFeFol_Ini int NOT NULL PRIMARY KEY,
    RfcFeFol_Fin int NULL,
    RfcFeFol_Can int NULL,
    RfcFeFol_Ser varchar(10) NULL,
    RfcFeFol_Apr varchar(20) NULL,
    RfcFeFol_Ano varchar(20) NULL,
    RfcFeFol_Fec datetime NULL
)
GO

CREATE TABLE RfcCanc (
    RfcCanc_FechaCancelacion datetime NULL,
    RfcCanc_Factura int NULL,
    RfcCanc_Serie varchar(10) NULL,
    RfcCanc_FechaFactura datetime NULL,
    RfcCanc_Uuid varchar(50) NULL,
    RfcCanc_Motivo varchar(3) NULL,
    RfcCanc_FacturaRelacionada int NULL,
    RfcCanc_SerieRelacionada varchar(10) NULL,
    RfcCanc_FechaFacturaRelacionada datetime NULL,
    RfcCanc_UuidRelacionada varchar(50) NULL,
    RfcCanc_Status int NULL,
    RfcCanc_StatusUUID varchar(50) NULL,
    RfcCanc_EnvioPac varchar(max) NULL,
    RfcCanc_RespPac varchar(max) NULL
)
GO

CREATE TABLE RfcDocPag (
    RfcDocPag_Fol int NOT NULL PRIMARY KEY,
    RfcDocPag_FeSer varchar(10) NULL,
    RfcDocPag_Fec datetime NULL,
    RfcDocPag_Cli varchar(10) NULL,
    RfcDocPag_Imp decimal(18,2) NULL,
    RfcDocPag_CliNom varchar(300) NULL,
    RfcDocPag_CliRfc varchar(20) NULL,
    RfcDocPag_Mon varchar(5) NULL,
    RfcDocPag_Tca decimal(18,6) NULL,
    RfcDocPag_ForPag varchar(100) NULL,
    RfcDocPag_NumOpe varchar(100) NULL,
    RfcDocPag_BcoEmi varchar(100) NULL,
    RfcDocPag_CtaEmi varchar(50) NULL,
    RfcDocPag_BcoRec varchar(100) NULL,
    RfcDocPag_CtaRec varchar(50) NULL,
    RfcDocPag_Des varchar(200) NULL,
    RfcDocPag_FecPag datetime NULL,
    RfcDocPag_TipCad varchar(10) NULL,
    RfcDocPag_CerPag varchar(max) NULL,
    RfcDocPag_CadPag varchar(max) NULL,
    RfcDocPag_FecCert varchar(30) NULL,
    RfcDocPag_NumCer varchar(30) NULL,
    RfcDocPag_CertSat varchar(max) NULL,
    RfcDocPag_CadOriCerSat varchar(max) NULL,
    RfcDocPag_SelloSat varchar(max) NULL,
    RfcDocPag_SelloCfd varchar(max) NULL,
    RfcDocPag_Qrc varchar(max) NULL,
    RfcDocPag_Sta varchar(1) NULL,
    RfcDocPag_Uuid varchar(50) NULL,
    RfcDocPag_MetPag varchar(100) NULL,
    RfcDocPag_CliEma varchar(500) NULL,
    RfcDocPag_RfcEmi varchar(20) NULL,
    RfcDocPag_RfcRec varchar(20) NULL,
    RfcDocPag_Ins varchar(100) NULL,
    RfcDocPag_Pol varchar(20) NULL,
    RfcDocPag_FecCan datetime NULL,
    RfcDocPag_Obs varchar(200) NULL,
    RfcDocPag_UuidRel varchar(50) NULL
)
GO

CREATE TABLE RfcCdxPag (
    RfcCdxPag_Fol int NOT NULL,
    RfcCdxPag_Fac varchar(20) NULL,
    RfcCdxPag_Ser varchar(10) NULL,
    RfcCdxPag_SalAnt decimal(18,2) NULL,
    RfcCdxPag_NumPar varchar(10) NULL,
    RfcCdxPag_Imp decimal(18,2) NULL,
    RfcCdxPag_Cli varchar(10) NULL,
    RfcCdxPag_Uuid varchar(50) NULL,
    RfcCdxPag_Mon varchar(5) NULL,
    RfcCdxPag_Tca decimal(18,6) NULL,
    RfcCdxPag_MetPag varchar(100) NULL,
    RfcCdxPag_AplIva decimal(18,2) NULL
)
GO

CREATE TABLE RfcCntFacturas (
    RfcCntFacturas_Con int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    RfcCntFacturas_Factura int NULL,
    RfcCntFacturas_Serie varchar(50) NULL,
    RfcCntFacturas_FecFactura datetime NULL,
    RfcCntFacturas_Pol varchar(50) NULL,
    RfcCntFacturas_FecPol datetime NULL,
    RfcCntFacturas_Sta int NULL
)
GO

CREATE TABLE RfcCntMp (
    RfcCntMp_Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    RfcCntMp_Pag tinyint NOT NULL,
    RfcCntMp_Cta varchar(20) NULL,
    RfcCntMp_Nom varchar(100) NULL
)
GO

CREATE TABLE RfcCta (
    RfcCta_Hor varchar(10) NULL,
    RfcCta_Fec datetime NULL,
    RfcCta_Pos varchar(10) NULL,
    RfcCta_Cta varchar(10) NULL,
    RfcCta_Not varchar(10) NULL,
    RfcCta_Per int NULL,
    RfcCta_Nma varchar(80) NULL,
    RfcCta_Mea varchar(10) NULL,
    RfcCta_Met varchar(10) NULL,
    RfcCta_Cla varchar(10) NULL,
    RfcCta_Car decimal(18,6) NULL,
    RfcCta_Iva decimal(18,6) NULL,
    RfcCta_Cob decimal(18,6) NULL,
    RfcCta_Cam decimal(18,6) NULL,
    RfcCta_Cli varchar(10) NULL,
    RfcCta_Pen varchar(10) NULL,
    RfcCta_Caj varchar(10) NULL,
    RfcCta_Fol varchar(10) NULL,
    RfcCta_Loc varchar(10) NULL,
    RfcCta_Hco varchar(10) NULL,
    RfcCta_Reg char(7) NULL,
    RfcCta_Ptr char(7) NULL,
    RfcCta_Trf varchar(10) NULL,
    RfcCta_Ct2 varchar(10) NULL,
    RfcCta_StaFac varchar(1) NULL,
    RfcCta_Pro decimal(18,6) NULL,
    RfcCta_Dsc decimal(18,6) NULL,
    RfcCta_Bas16 decimal(18,6) NULL,
    RfcCta_Bas8 decimal(18,6) NULL,
    RfcCta_Bas0 decimal(18,6) NULL,
    RfcCta_Ieps decimal(18,6) NULL,
    RfcCta_Ext decimal(18,6) NULL,
    RfcCta_BasNet decimal(18,6) NULL,
    RfcCta_DscNet decimal(18,6) NULL
)
GO

CREATE TABLE RfcCtaG (
    RfcCtaG_Ptr char(7) NULL,
    RfcCtaG_Fol varchar(10) NULL,
    RfcCtaG_Car decimal(18,6) NULL,
    RfcCtaG_Iva decimal(18,6) NULL
)
GO

CREATE TABLE RfcDscG (
    RfcDscG_Ptr char(7) NULL,
    RfcDscG_Imp decimal(18,6) NULL
)
GO

CREATE TABLE RfcProG (
    RfcProG_Ptr char(7) NULL,
    RfcProG_Imp decimal(18,6) NULL
)
GO

CREATE TABLE RfcPag (
    RfcPag_Reg char(7) NULL,
    RfcPag_Plu varchar(20) NULL,
    RfcPag_Des varchar(80) NULL,
    RfcPag_Imp decimal(18,6) NULL
)
GO

CREATE TABLE RfcEnv (
    RfcEnv_Fec datetime NULL,
    RfcEnv_Tip varchar(1) NULL,
    RfcEnv_Cve varchar(20) NULL,
    RfcEnv_Nom varchar(300) NULL,
    RfcEnv_Ema varchar(500) NULL,
    RfcEnv_Asu varchar(300) NULL,
    RfcEnv_Msg varchar(max) NULL
)
GO

CREATE TABLE RfcEve (
    RfcEve_Cve varchar(20) NOT NULL PRIMARY KEY,
    RfcEve_Fec datetime NULL,
    RfcEve_Loc varchar(100) NULL,
    RfcEve_Des varchar(200) NULL
)
GO

CREATE TABLE RfcLoc (
    RfcLoc_Cve int NOT NULL PRIMARY KEY,
    RfcLoc_Des varchar(100) NULL
)
GO

CREATE TABLE RfcSuc (
    RfcSuc_Cve varchar(10) NOT NULL PRIMARY KEY,
    RfcSuc_Des varchar(100) NULL,
    RfcSuc_Url varchar(255) NULL
)
GO

CREATE TABLE RfcTabApl (
    RfcTabApl_Cve int NOT NULL,
    RfcTabApl_Tip varchar(2) NULL,
    RfcTabApl_Cta varchar(30) NULL,
    RfcTabApl_Des varchar(100) NULL
)
GO

CREATE TABLE RfcTkt (
    RfcTkt_Tkt int NOT NULL,
    RfcTkt_Loc int NULL,
    RfcTkt_Fac int NULL
)
GO

CREATE TABLE RfcPlu (
    RfcPlu_Cve varchar(20) NOT NULL PRIMARY KEY,
    RfcPlu_Des varchar(100) NULL,
    RfcPlu_CveSat varchar(10) NULL,
    RfcPlu_UniSat varchar(10) NULL,
    RfcPlu_TabIva varchar(2) NULL
)
GO

CREATE TABLE RfcSku (
    RfcSku_Cve varchar(20) NOT NULL PRIMARY KEY,
    RfcSku_Des varchar(100) NULL,
    RfcSku_CveSat varchar(10) NULL,
    RfcSku_UniSat varchar(10) NULL,
    RfcSku_TabIva varchar(2) NULL
)
GO

CREATE TABLE RfcSatBan (
    RfcSatBan_Cve varchar(3) NOT NULL PRIMARY KEY,
    RfcSatBan_Nom varchar(100) NULL,
    RfcSatBan_Des varchar(300) NULL,
    RfcSatBan_Rfc varchar(20) NULL
)
GO

CREATE TABLE RfcPaiSat (
    RfcPaiSat_Cve varchar(3) NOT NULL PRIMARY KEY,
    RfcPaiSat_Nom varchar(100) NULL
)
GO

CREATE TABLE RfcSeguridad (
    RfcSeguridad_Con int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    RfcSeguridad_Fecha datetime NULL,
    RfcSeguridad_Usuario varchar(10) NULL,
    RfcSeguridad_Nombre varchar(80) NULL,
    RfcSeguridad_Tipo varchar(1) NULL,
    RfcSeguridad_Actividad varchar(200) NULL
)
GO

CREATE TABLE RfcFgCaj (
    RfcFgCaj_Consecutivo int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    RfcFgCaj_FechaVenta date NOT NULL,
    RfcFgCaj_Cajero char(4) NULL,
    RfcFgCaj_MetodoPago int NOT NULL,
    RfcFgCaj_Factura int NOT NULL,
    RfcFgCaj_Serie char(10) NULL,
    RfcFgCaj_Fecha date NOT NULL,
    RfcFgCaj_Uuid char(40) NULL
)
GO

CREATE TABLE WebCta (
    WebCta_Ptr varchar(10) NOT NULL,
    WebCta_Fol varchar(20) NULL,
    WebCta_Fec datetime NULL
)
GO

CREATE TABLE WebTab (
    WebTab_Plu varchar(20) NOT NULL PRIMARY KEY,
    WebTab_MetPag varchar(100) NULL
)
GO

CREATE TABLE WebMpa (
    WebMpa_Cve varchar(3) NOT NULL PRIMARY KEY,
    WebMpa_Des varchar(100) NULL
)
GO

CREATE TABLE AvtOr1 (
    AvtOr1_Rcd char(7) NULL,
    AvtOr1_Lin varchar(max) NULL
)
GO

CREATE VIEW vwRfcFacturas AS
SELECT RfcFacturas.RfcFacturas_Factura AS aFactura, RfcFacturas.RfcFacturas_Fecha AS aFecha,
       RfcFacturas.RfcFacturas_Rfc AS aRfc, RfcClientes.RfcClientes_Nombre AS aNombre,
       RfcClientes.RfcClientes_ClaveCiudad AS aCveCiudad, RfcClientes.RfcClientes_Ciudad AS aCiudad,
       RfcFacturas.RfcFacturas_Subtotal AS aSubtotal, RfcFacturas.RfcFacturas_Iva AS aIva,
       CASE WHEN RfcFacturas.RfcFacturas_TipSis = '3'
            THEN COALESCE(RfcFacturas.RfcFacturas_Subtotal, 0) + COALESCE(RfcFacturas.RfcFacturas_Iva, 0) + COALESCE(RfcFacturas.RfcFacturas_RetIva, 0)
            ELSE COALESCE(RfcFacturas.RfcFacturas_Subtotal, 0) + COALESCE(RfcFacturas.RfcFacturas_Iva, 0) - COALESCE(RfcFacturas.RfcFacturas_RetIva, 0)
                 - COALESCE(RfcFacturas.RfcFacturas_RetIsr, 0) + COALESCE(RfcFacturas.RfcFacturas_IepNet, 0)
       END AS aTotal,
       RfcFacturas.RfcFacturas_Propina AS aPropina, RfcFacturas.RfcFacturas_FolioNota AS aFolioNota,
       RfcFacturas.RfcFacturas_StatusFac AS aStatusFac, RfcFacturas.RfcFacturas_Referencia AS aReferencia,
       RfcFacturas.RfcFacturas_RetIva AS aRetIva, RfcFacturas.RfcFacturas_RetIsr AS aRetIsr,
       RfcFacturas.RfcFacturas_FePed AS aFePed, RfcFacturas.RfcFacturas_FeFei AS aFeFei,
       RfcFacturas.RfcFacturas_FeAdu AS aFeAdu, RfcFacturas.RfcFacturas_FeCadOri AS aFeCadOri,
       RfcFacturas.RfcFacturas_FeSelDig AS aFeSelDig, RfcFacturas.RfcFacturas_FeFec AS aFeFec,
       RfcFacturas.RfcFacturas_FeNumCer AS aFeNumCer, RfcFacturas.RfcFacturas_FeNumApr AS aFeNumApr,
       RfcFacturas.RfcFacturas_FeAnoApr AS aFeAnoApr, RfcFacturas.RfcFacturas_FeSer AS aFeSer,
       RfcFacturas.RfcFacturas_FeImp AS aFeImp, RfcFacturas.RfcFacturas_FeSta AS aFeSta,
       RfcFacturas.RfcFacturas_FeCanc AS aFeCanc, RfcClientes.RfcClientes_Curp AS aCurp,
       RfcClientes.RfcClientes_Domicilio AS aDom, RfcClientes.RfcClientes_Colonia AS aCol,
       RfcClientes.RfcClientes_Cp AS aCp, RfcClientes.RfcClientes_Telefono AS aTel,
       RfcClientes.RfcClientes_Fax AS aFax, RfcClientes.RfcClientes_Folio AS aFol,
       RfcClientes.RfcClientes_Tipo AS aTip, RfcClientes.RfcClientes_ClaveIva AS aCveIva,
       RfcClientes.RfcClientes_Grupo AS aGpo, RfcClientes.RfcClientes_Email AS aEma,
       RfcClientes.RfcClientes_Num AS aNum, RfcClientes.RfcClientes_Mun AS aMun,
       RfcClientes.RfcClientes_CC AS aCC, RfcClientes.RfcClientes_Estado AS aEdo,
       RfcClientes.RfcClientes_Pais AS aPai, RfcFacturas.RfcFacturas_Cli AS aCli,
       RfcFacturas.RfcFacturas_Tip AS aTipo, RfcFacturas.RfcFacturas_Sfg AS aSfg,
       RfcFacturas.RfcFacturas_Uuid AS aUuid, RfcFacturas.RfcFacturas_FecCert AS aFecCert,
       RfcFacturas.RfcFacturas_Qrc AS aQrc, RfcFacturas.RfcFacturas_CadOriCerSat AS aCadOriCerSat,
       RfcFacturas.RfcFacturas_SelloSat AS aSelloSat, RfcFacturas.RfcFacturas_CertSat AS aCertSat,
       RfcFacturas.RfcFacturas_FolioFac AS aFolioFac, RfcFacturas.RfcFacturas_Tca AS aTca,
       RfcFacturas.RfcFacturas_Mon AS aMon, RfcFacturas.RfcFacturas_FecTkt AS aFecTkt,
       0 AS aNumPag, CAST(0 AS decimal(18,2)) AS aSumPag, CAST(0 AS decimal(18,2)) AS aSalPag,
       RfcFacturas.RfcFacturas_MulTkt AS aMulTkt, '-' AS aLoc, '-' AS aEve, '-' AS aFecTkt2,
       RfcFacturas.RfcFacturas_MetPag AS aMetPag, RfcFacturas.RfcFacturas_CtaPag AS aCtaPag,
       RfcFacturas.RfcFacturas_TipFac AS aTipFac, RfcFacturas.RfcFacturas_TipSis AS aTipSis,
       RfcFacturas.RfcFacturas_Dsc AS aDsc, '-' AS aDesMetPag, RfcFacturas.RfcFacturas_Loc AS aLoca,
       RfcFacturas.RfcFacturas_Cc AS aCrCo, RfcFacturas.RfcFacturas_ImpNet AS aImpNet,
       RfcFacturas.RfcFacturas_DscNet AS aDscNet, RfcFacturas.RfcFacturas_BasNet AS aBasNet,
       RfcFacturas.RfcFacturas_IvaNet AS aIvaNet, RfcFacturas.RfcFacturas_IepNet AS aIepNet,
       RfcFacturas.RfcFacturas_Loc AS aLocPdv, RfcFacturas.RfcFacturas_Cc AS aCreCon
FROM RfcClientes
INNER JOIN RfcFacturas ON RfcClientes.RfcClientes_Cli = RfcFacturas.RfcFacturas_Cli
GO

CREATE VIEW vwRfcFactura AS
SELECT f.RfcFacturas_Factura AS aNumeroFactura, f.RfcFacturas_Rfc AS aRfc, f.RfcFacturas_Fecha AS aFecha,
       f.RfcFacturas_Subtotal AS aSubtotal, f.RfcFacturas_Iva AS aIva, f.RfcFacturas_Propina AS aPropina,
       f.RfcFacturas_FolioNota AS aFolioNota, k.RfcCardex_ClaveConcepto AS aClave,
       k.RfcCardex_DescripcionConcepto AS aDescripcion, k.RfcCardex_Cantidad AS aCantidad,
       k.RfcCardex_Unitario AS aUnitario, c.RfcClientes_Nombre AS aNombreCliente,
       c.RfcClientes_Domicilio AS aDomicilio, c.RfcClientes_Colonia AS aColonia,
       c.RfcClientes_Folio AS aFolioFiscal, c.RfcClientes_Ciudad AS aNombreCiudad,
       c.RfcClientes_Estado AS aEstado, f.RfcFacturas_Referencia AS aReferencia, c.RfcClientes_Curp AS aCurp,
       c.RfcClientes_Cp AS aCp, c.RfcClientes_Telefono AS aTelefono, c.RfcClientes_Fax AS aFax,
       c.RfcClientes_Email AS aEmail, i.RfcIvas_Porcentaje AS aPorcIva,
       COALESCE(f.RfcFacturas_Subtotal, 0) + COALESCE(f.RfcFacturas_Iva, 0) - COALESCE(f.RfcFacturas_RetIva, 0)
           - COALESCE(f.RfcFacturas_RetIsr, 0) + COALESCE(f.RfcFacturas_IepNet, 0) AS aTotal,
       f.RfcFacturas_RetIva AS aRetIva, f.RfcFacturas_RetIsr AS aRetIsr, f.RfcFacturas_StatusFac AS aStaFac,
       f.RfcFacturas_FePed AS aFePed, f.RfcFacturas_FeFei AS aFeFei, f.RfcFacturas_FeAdu AS aFeAdu,
       f.RfcFacturas_FeCadOri AS aFeCadOri, f.RfcFacturas_FeSelDig AS aFeSelDig, f.RfcFacturas_FeFec AS aFeFec,
       f.RfcFacturas_FeNumCer AS aFeNumCer, f.RfcFacturas_FeNumApr AS aFeNumApr,
       f.RfcFacturas_FeAnoApr AS aFeAnoApr, f.RfcFacturas_FeSer AS aFeSer, f.RfcFacturas_FeImp AS aFeImp,
       f.RfcFacturas_FeSta AS aFeSta, f.RfcFacturas_FeCanc AS aFeCanc, c.RfcClientes_ClaveCiudad AS aCveCiu,
       c.RfcClientes_Tipo AS aTip, c.RfcClientes_ClaveIva AS aCveIva, c.RfcClientes_Grupo AS aGpo,
       c.RfcClientes_Num AS aNum, c.RfcClientes_Mun AS aMun, c.RfcClientes_CC AS aCC, c.RfcClientes_Pais AS aPai,
       f.RfcFacturas_Tip AS aTipo, f.RfcFacturas_Cli AS aCli, '-' AS aJpg, f.RfcFacturas_Sfg AS aSfg,
       f.RfcFacturas_Uuid AS aUuid, f.RfcFacturas_FecCert AS aFecCert, f.RfcFacturas_Qrc AS aQrc,
       f.RfcFacturas_CadOriCerSat AS aCadOriCerSat, f.RfcFacturas_SelloSat AS aSelloSat,
       f.RfcFacturas_CertSat AS aCertSat, f.RfcFacturas_FolioFac AS aFolioFac, k.RfcCardex_Unidad AS aUnidad,
       f.RfcFacturas_Tca AS aTca, f.RfcFacturas_Mon AS aMon, f.RfcFacturas_MetPag AS aMetPag,
       f.RfcFacturas_CtaPag AS aCtaPag, k.RfcCardex_TabIva AS aTabIva, p.RfcConceptos_CveSat AS aCveSat,
       p.RfcConceptos_UniSat AS aUniSat, p.RfcConceptos_CveSatDes AS aDesCveSat,
       p.RfcConceptos_UniSatDes AS aDesUniSat, '-' AS aTraslados, '-' AS aBase, '-' AS aImpuesto,
       '-' AS aTipoFactor, '-' AS aTasaOcuota, '-' AS aImporte, CAST(0 AS decimal(18,6)) AS aIsrTasaCuota,
       CAST(0 AS decimal(18,6)) AS aIvaTasaCuota, CAST(0 AS decimal(18,2)) AS aIsrRet,
       CAST(0 AS decimal(18,2)) AS aIvaRet, p.RfcConceptos_CtaPredial AS aCtaPred, '-' AS aDescuento,
       k.RfcCardex_Cantidad * k.RfcCardex_Unitario AS aExtension, f.RfcFacturas_Dsc AS aDsc,
       k.RfcCardex_IepNet AS aIepsNet, k.RfcCardex_Factura AS aFactura,
       k.RfcCardex_ClaveConcepto AS aClaveConcepto, '-' AS aImpuesto2, '-' AS aTipoFactor2,
       '-' AS aTasaOcuota2, '-' AS aImporte2, CAST(0 AS decimal(18,6)) AS aBas16,
       CAST(0 AS decimal(18,6)) AS aBas8, CAST(0 AS decimal(18,6)) AS aBas0
FROM RfcFacturas AS f
INNER JOIN RfcClientes AS c ON c.RfcClientes_Cli = f.RfcFacturas_Cli
LEFT OUTER JOIN RfcCardex AS k ON k.RfcCardex_Factura = f.RfcFacturas_Factura
LEFT OUTER JOIN RfcConceptos AS p ON p.RfcConceptos_ClaveConcepto = k.RfcCardex_ClaveConcepto
LEFT OUTER JOIN RfcIvas AS i ON i.RfcIvas_ClaveIva = c.RfcClientes_ClaveIva
GO

CREATE VIEW vwRfcFacturaH AS
SELECT * FROM vwRfcFactura
GO

CREATE VIEW vwRfcCardex AS
SELECT RfcCardex.RfcCardex_ClaveConcepto AS aClave, RfcCardex.RfcCardex_DescripcionConcepto AS aDescripcion,
       RfcCardex.RfcCardex_Cantidad AS aCantidad, RfcCardex.RfcCardex_Unitario AS aUnitario,
       RfcCardex.RfcCardex_Cantidad * RfcCardex.RfcCardex_Unitario AS aExtension,
       RfcCardex.RfcCardex_Factura AS aFactura, RfcCardex.RfcCardex_Unidad AS aUnidad,
       RfcFacturas.RfcFacturas_Tca AS aTca, RfcFacturas.RfcFacturas_Mon AS aMon, RfcCardex.RfcCardex_TabIva AS aTabIva,
       RfcConceptos.RfcConceptos_CveSat AS aCveSat, RfcConceptos.RfcConceptos_UniSat AS aUniSat,
       '-' AS aDesCveSat, '-' AS aDesUniSat, '-' AS aTraslados, '-' AS aBase, '-' AS aImpuesto,
       '-' AS aTipoFactor, '-' AS aTasaOcuota, '-' AS aImporte, CAST(0 AS decimal(18,6)) AS aIsrTasaCuota,
       CAST(0 AS decimal(18,6)) AS aIvaTasaCuota, CAST(0 AS decimal(18,2)) AS aIsrRet,
       CAST(0 AS decimal(18,2)) AS aIvaRet, RfcConceptos.RfcConceptos_CtaPredial AS aCtaPred, '-' AS aStaSku,
       '-' AS aTabIva2, '-' AS aSku, RfcFacturas.RfcFacturas_Uuid AS aUuid, RfcCardex.RfcCardex_PorIva AS aPorcIva,
       RfcCardex.RfcCardex_IvaNet AS aIva, '-' AS aDescuento, CAST(0 AS decimal(18,6)) AS aUni2,
       CAST(0 AS decimal(18,6)) AS aDsc2, RfcCardex.RfcCardex_DscNet AS aDsc, CAST(0 AS decimal(18,6)) AS aIvaC,
       CAST(0 AS decimal(18,6)) AS aTotC, CAST(0 AS decimal(18,6)) AS aBas16, CAST(0 AS decimal(18,6)) AS aBas8,
       CAST(0 AS decimal(18,6)) AS aBas0, RfcCardex.RfcCardex_IepNet AS aIepsNet,
       RfcCardex.RfcCardex_ImpNet AS aExtNet, RfcCardex.RfcCardex_BasNet AS aBasNet,
       RfcCardex.RfcCardex_DscNet AS aDscNet, CAST(0 AS decimal(18,6)) AS aBasIeps,
       RfcCardex.RfcCardex_ImpNet AS aImpNet, RfcCardex.RfcCardex_IvaNet AS aIvaNet,
       RfcCardex.RfcCardex_IepNet AS aIepNet, RfcCardex.RfcCardex_TabIeps AS aTabIeps,
       RfcCardex.RfcCardex_PorIva AS aPorIva, RfcCardex.RfcCardex_PorIep AS aPorIep, '-' AS aImpuesto2,
       '-' AS aTipoFactor2, '-' AS aTasaOcuota2, '-' AS aImporte2,
       RfcFacturas.RfcFacturas_FeAdu AS aFeAdu, RfcFacturas.RfcFacturas_Fecha AS aFecha,
       RfcFacturas.RfcFacturas_FolioNota AS aFolioNota, RfcClientes.RfcClientes_Nombre AS aNombre,
       RfcFacturas.RfcFacturas_Propina AS aPropina, RfcFacturas.RfcFacturas_Rfc AS aRfc,
       RfcFacturas.RfcFacturas_Subtotal AS aSubtotal,
       COALESCE(RfcFacturas.RfcFacturas_Subtotal, 0) + COALESCE(RfcFacturas.RfcFacturas_Iva, 0) AS aTotal
FROM RfcCardex
INNER JOIN RfcFacturas ON RfcCardex.RfcCardex_Factura = RfcFacturas.RfcFacturas_Factura
LEFT OUTER JOIN RfcClientes ON RfcClientes.RfcClientes_Cli = RfcFacturas.RfcFacturas_Cli
LEFT OUTER JOIN RfcConceptos ON RfcCardex.RfcCardex_ClaveConcepto = RfcConceptos.RfcConceptos_ClaveConcepto
GO

CREATE VIEW vwRfcClientes AS
SELECT RfcClientes_Cli AS aCli, RfcClientes_ClaveRfc AS aRfc, RfcClientes_Nombre AS aNom,
       RfcClientes_Domicilio AS aDom, RfcClientes_Colonia AS aCol, RfcClientes_Cp AS aCp,
       RfcClientes_ClaveCiudad AS aCveCiu, RfcClientes_Ciudad AS aCiu, RfcClientes_Estado AS aEdo,
       RfcClientes_Pais AS aPai, RfcClientes_Email AS aEma, RfcClientes_Num AS aNum, RfcClientes_Mun AS aMun
FROM RfcClientes
GO

CREATE VIEW vwRfcCdx AS
SELECT k.RfcCardex_Factura AS aFac, k.RfcCardex_Fecha AS aFec, k.RfcCardex_ClaveConcepto AS aIns,
       f.RfcFacturas_Tip AS aTipo, k.RfcCardex_DescripcionConcepto AS aDes, k.RfcCardex_Cantidad AS aCan,
       k.RfcCardex_Unitario AS aUni, k.RfcCardex_Cantidad * k.RfcCardex_Unitario AS aImp,
       f.RfcFacturas_Cli AS aCli, f.RfcFacturas_Rfc AS aRfc, c.RfcClientes_Nombre AS aNom,
       f.RfcFacturas_FeSer AS aSer, f.RfcFacturas_StatusFac AS aSta
FROM RfcCardex AS k
INNER JOIN RfcFacturas AS f ON f.RfcFacturas_Factura = k.RfcCardex_Factura
LEFT OUTER JOIN RfcClientes AS c ON c.RfcClientes_Cli = f.RfcFacturas_Cli
GO

CREATE VIEW vwRfcCdx2 AS
SELECT k.RfcCardex_Factura AS aFac, f.RfcFacturas_Fecha AS aFec, k.RfcCardex_ClaveConcepto AS aIns,
       f.RfcFacturas_Tip AS aTipo, f.RfcFacturas_Subtotal AS aSub, f.RfcFacturas_Iva AS aIva,
       COALESCE(f.RfcFacturas_Subtotal, 0) + COALESCE(f.RfcFacturas_Iva, 0) - COALESCE(f.RfcFacturas_RetIva, 0)
           - COALESCE(f.RfcFacturas_RetIsr, 0) + COALESCE(f.RfcFacturas_IepNet, 0) AS aTot,
       f.RfcFacturas_Cli AS aCli, f.RfcFacturas_Rfc AS aRfc, c.RfcClientes_Nombre AS aNom,
       f.RfcFacturas_FeSer AS aSer, f.RfcFacturas_StatusFac AS aSta
FROM RfcCardex AS k
INNER JOIN RfcFacturas AS f ON f.RfcFacturas_Factura = k.RfcCardex_Factura
LEFT OUTER JOIN RfcClientes AS c ON c.RfcClientes_Cli = f.RfcFacturas_Cli
GO

CREATE VIEW vwRfcFacturasAnual AS
SELECT RfcClientes_ClaveRfc AS aRfc, RfcClientes_Cli AS aCli, RfcClientes_Nombre AS aNombre,
       RfcClientes_Ciudad AS aCiudad, CAST(0 AS decimal(18,2)) AS aEne, CAST(0 AS decimal(18,2)) AS aFeb,
       CAST(0 AS decimal(18,2)) AS aMar, CAST(0 AS decimal(18,2)) AS aAbr, CAST(0 AS decimal(18,2)) AS aMay,
       CAST(0 AS decimal(18,2)) AS aJun, CAST(0 AS decimal(18,2)) AS aJul, CAST(0 AS decimal(18,2)) AS aAgo,
       CAST(0 AS decimal(18,2)) AS aSep, CAST(0 AS decimal(18,2)) AS aOct, CAST(0 AS decimal(18,2)) AS aNov,
       CAST(0 AS decimal(18,2)) AS aDic, CAST(0 AS decimal(18,2)) AS aTotal, 0 AS aFacs
FROM RfcClientes
GO

CREATE VIEW vwInfMesFe AS
SELECT f.RfcFacturas_Rfc AS aRfc, c.RfcClientes_Nombre AS aNom, f.RfcFacturas_FeSer AS aSer,
       f.RfcFacturas_Factura AS aFol, f.RfcFacturas_Fecha AS aFecDoc, f.RfcFacturas_FeNumApr AS aNumApr,
       f.RfcFacturas_FeAnoApr AS aAnoApr, f.RfcFacturas_FeFec AS aFecExp, f.RfcFacturas_Subtotal AS aImp,
       f.RfcFacturas_Iva AS aIva, f.RfcFacturas_IepNet AS aIeps,
       COALESCE(f.RfcFacturas_Subtotal, 0) + COALESCE(f.RfcFacturas_Iva, 0) - COALESCE(f.RfcFacturas_RetIva, 0)
           - COALESCE(f.RfcFacturas_RetIsr, 0) + COALESCE(f.RfcFacturas_IepNet, 0) AS aTot,
       f.RfcFacturas_StatusFac AS aSta, '-' AS aIet, f.RfcFacturas_FePed AS aPedImp,
       f.RfcFacturas_FeFei AS aFecImp, f.RfcFacturas_FeAdu AS aAduImp, f.RfcFacturas_FeCanc AS aFecCanc,
       CAST(MONTH(f.RfcFacturas_Fecha) AS varchar(2)) AS aMesCanc, f.RfcFacturas_Tip AS aTip, f.RfcFacturas_IepNet AS aIepNet
FROM RfcFacturas AS f
LEFT OUTER JOIN RfcClientes AS c ON c.RfcClientes_Cli = f.RfcFacturas_Cli
GO

CREATE VIEW vwDocPag AS
SELECT d.RfcDocPag_Fol AS aFol, d.RfcDocPag_FeSer AS aSer, d.RfcDocPag_Fec AS aFec, d.RfcDocPag_Cli AS aCli,
       d.RfcDocPag_CliNom AS aCliNom, d.RfcDocPag_CliRfc AS aCliRfc, d.RfcDocPag_Imp AS aImp,
       d.RfcDocPag_NumOpe AS aNumOpe, d.RfcDocPag_Des AS aDes, d.RfcDocPag_Uuid AS aUuid
FROM RfcDocPag AS d
GO

CREATE VIEW vwCdxPag AS
SELECT c.RfcCdxPag_Fol AS aFol, c.RfcCdxPag_Fac AS aFac, c.RfcCdxPag_Ser AS aSerFac,
       c.RfcCdxPag_SalAnt AS aSalAnt, c.RfcCdxPag_NumPar AS aNumPar, c.RfcCdxPag_Imp AS aCdxPag,
       c.RfcCdxPag_Cli AS aCli, c.RfcCdxPag_Cli AS aCliFac, c.RfcCdxPag_Uuid AS aUuidFac,
       c.RfcCdxPag_Mon AS aMonFac, c.RfcCdxPag_Tca AS aTcaFac, c.RfcCdxPag_MetPag AS aMetPagFac,
       c.RfcCdxPag_AplIva AS aAplIva, d.RfcDocPag_Fec AS aFec, d.RfcDocPag_Cli AS aPagCli,
       d.RfcDocPag_Des AS aDes, d.RfcDocPag_NumOpe AS aNumOpe, CAST('' AS varchar(100)) AS aImp,
       d.RfcDocPag_BcoEmi AS aBcoEmi, d.RfcDocPag_BcoRec AS aBcoRec, CAST('' AS varchar(100)) AS aBas,
       CAST('' AS varchar(100)) AS aIva, CAST('' AS varchar(100)) AS aTipFac, CAST('' AS varchar(100)) AS aTasCuo,
       d.RfcDocPag_CadOriCerSat AS aCadOriCerSat, d.RfcDocPag_SelloSat AS aSelloSat,
       d.RfcDocPag_SelloCfd AS aFeSelDig, d.RfcDocPag_Qrc AS aQrc, CAST(NULL AS varbinary(max)) AS aJpg,
       d.RfcDocPag_CliNom AS aCliNom, d.RfcDocPag_CliEma AS aCliEma, LEFT(d.RfcDocPag_ForPag, 2) AS aForPag, d.RfcDocPag_Pol AS aPol
FROM RfcCdxPag AS c
LEFT OUTER JOIN RfcDocPag AS d ON d.RfcDocPag_Fol = c.RfcCdxPag_Fol
GO

CREATE VIEW vwCta AS
SELECT RfcCta_Hor AS aHor, RfcCta_Fec AS aFec, RfcCta_Pos AS aPos, RfcCta_Cta AS aCta, RfcCta_Not AS aNot,
       RfcCta_Per AS aPer, RfcCta_Nma AS aNma, RfcCta_Mea AS aMea, RfcCta_Met AS aMet, RfcCta_Cla AS aCla,
       RfcCta_Car AS aCar, RfcCta_Iva AS aIva, RfcCta_Cob AS aCob, RfcCta_Cam AS aCam, RfcCta_Cli AS aCli,
       RfcCta_Pen AS aPen, RfcCta_Caj AS aCaj, RfcCta_Fol AS aFol, RfcCta_Loc AS aLoc, RfcCta_Hco AS aHco,
       RfcCta_Reg AS aReg, RfcCta_Ptr AS aPtr, RfcCta_Trf AS aTrf, RfcCta_Ct2 AS aCt2, RfcCta_StaFac AS aStaFac,
       RfcCta_Pro AS aPro, RfcCta_Dsc AS aDsc, '-' AS aPag, RfcCta_Bas16 AS aBas16, RfcCta_Bas8 AS aBas8,
       RfcCta_Bas0 AS aBas0, RfcCta_Ieps AS aIeps, RfcCta_Ext AS aExt, RfcCta_BasNet AS aBasNet,
       RfcCta_DscNet AS aDscNet
FROM RfcCta
GO

CREATE VIEW vwRfcDscG AS
SELECT RfcDscG_Ptr AS aPtr, RfcDscG_Imp AS aImp FROM RfcDscG
GO

CREATE VIEW vwRfcProG AS
SELECT RfcProG_Ptr AS aPtr, RfcProG_Imp AS aImp FROM RfcProG
GO

CREATE VIEW vwTkt AS
SELECT RfcTkt.RfcTkt_Tkt AS aTkt, RfcTkt.RfcTkt_Loc AS aLoc, RfcFacturas.RfcFacturas_Fecha AS aFec,
       RfcClientes.RfcClientes_ClaveRfc AS aRfc, RfcFacturas.RfcFacturas_Cli AS aCli,
       RfcClientes.RfcClientes_Nombre AS aNom, RfcTkt.RfcTkt_Fac AS aFac, RfcFacturas.RfcFacturas_Uuid AS aUuid
FROM RfcTkt
INNER JOIN RfcFacturas ON RfcTkt.RfcTkt_Fac = RfcFacturas.RfcFacturas_Factura
INNER JOIN RfcClientes ON RfcFacturas.RfcFacturas_Cli = RfcClientes.RfcClientes_Cli
GO

CREATE VIEW vwEve AS
SELECT RfcEve_Cve AS aCve, RfcEve_Fec AS aFec, RfcEve_Loc AS aLoc, RfcEve_Des AS aDes FROM RfcEve
GO

CREATE VIEW vwFeFol AS
SELECT RfcFeFol_Ini AS aIni, RfcFeFol_Fin AS aFin, RfcFeFol_Can AS aCan, RfcFeFol_Ser AS aSer,
       RfcFeFol_Apr AS aApr, RfcFeFol_Ano AS aAno, RfcFeFol_Fec AS aFec
FROM RfcFeFol
GO

CREATE VIEW vwIne AS
SELECT '-' AS aEnt, '-' AS aAmb, '-' AS aId1, '-' AS aId2, '-' AS aId3, '-' AS aId4, '-' AS aId5
GO

CREATE VIEW vwLoc AS
SELECT RfcLoc_Cve AS aCve, RfcLoc_Des AS aDes FROM RfcLoc
GO

CREATE VIEW vwMpa AS
SELECT WebMpa_Cve AS aCve, WebMpa_Des AS aDes FROM WebMpa
GO

CREATE VIEW vwPlu AS
SELECT RfcPlu_Cve AS aCve, RfcPlu_Des AS aDes, RfcPlu_CveSat AS aCveSat, RfcPlu_UniSat AS aUniSat,
       RfcPlu_TabIva AS aTabIva
FROM RfcPlu
GO

CREATE VIEW vwSuc AS
SELECT RfcSuc_Cve AS aCve, RfcSuc_Des AS aDes, RfcSuc_Url AS aUrl FROM RfcSuc
GO

CREATE VIEW vwTab AS
SELECT WebTab_Plu AS aPlu, WebTab_MetPag AS aMetPag FROM WebTab
GO

CREATE PROCEDURE FolioRfc
AS
BEGIN
    DECLARE @Folio int
    UPDATE RfcParametros SET RfcParametros_Folio = COALESCE(RfcParametros_Folio, 0) + 1
    WHERE RfcParametros_ClaveParametros = '0001'
    SELECT @Folio = RfcParametros_Folio FROM RfcParametros WHERE RfcParametros_ClaveParametros = '0001'
    SELECT @Folio
END
GO

CREATE PROCEDURE FolioRef
AS
BEGIN
    DECLARE @Referencia int
    UPDATE RfcParametros SET RfcParametros_Referencia = COALESCE(RfcParametros_Referencia, 0) + 1
    WHERE RfcParametros_ClaveParametros = '0001'
    SELECT @Referencia = RfcParametros_Referencia FROM RfcParametros WHERE RfcParametros_ClaveParametros = '0001'
    SELECT @Referencia
END
GO

CREATE PROCEDURE FolioPag
AS
BEGIN
    DECLARE @Folio int
    UPDATE RfcParametros SET RfcParametros_FolPag = COALESCE(RfcParametros_FolPag, 0) + 1
    WHERE RfcParametros_ClaveParametros = '0001'
    SELECT @Folio = RfcParametros_FolPag FROM RfcParametros WHERE RfcParametros_ClaveParametros = '0001'
    SELECT @Folio
END
GO

CREATE PROCEDURE sp_FolioOco
AS
BEGIN
    DECLARE @Folio int
    SELECT @Folio = MAX(RfcFeFol_Fin) FROM RfcFeFol
    IF @Folio IS NULL SET @Folio = 0
    SELECT @Folio + 1
END
GO

CREATE PROCEDURE sp_Min_Facturas
AS
BEGIN
    DECLARE @Factura int
    SELECT @Factura = MIN(RfcFacturas_Factura) FROM RfcFacturas
    IF @Factura IS NULL SET @Factura = 0
    SELECT @Factura
END
GO

CREATE PROCEDURE sp_Max_Facturas
AS
BEGIN
    DECLARE @Factura int
    SELECT @Factura = MAX(RfcFacturas_Factura) FROM RfcFacturas
    IF @Factura IS NULL SET @Factura = 0
    SELECT @Factura
END
GO

CREATE PROCEDURE sp_RfcFacturasResumen
    @FechaIni datetime,
    @FechaFin datetime
AS
BEGIN
    SELECT RfcClientes.RfcClientes_Cli AS aCli, RfcClientes.RfcClientes_ClaveRfc AS aRfc,
           RfcClientes.RfcClientes_Nombre AS aNombre, RfcClientes.RfcClientes_ClaveCiudad AS aCveCiudad,
           COALESCE(RfcCiudades.RfcCiudades_NombreCiudad, RfcClientes.RfcClientes_ClaveCiudad) AS aCiudad,
           SUM(RfcFacturas.RfcFacturas_Subtotal) AS aSubtotal, SUM(RfcFacturas.RfcFacturas_Iva) AS aIva,
           SUM(RfcFacturas.RfcFacturas_IepNet) AS aIeps, SUM(RfcFacturas.RfcFacturas_RetIsr) AS aRetIsr,
           SUM(RfcFacturas.RfcFacturas_RetIva) AS aRetIva,
           SUM(RfcFacturas.RfcFacturas_Subtotal + RfcFacturas.RfcFacturas_Iva + RfcFacturas.RfcFacturas_IepNet
               - RfcFacturas.RfcFacturas_RetIsr - RfcFacturas.RfcFacturas_RetIva) AS aTotal,
           SUM(RfcFacturas.RfcFacturas_Propina) AS aPropina, COUNT(RfcFacturas.RfcFacturas_Factura) AS aFacs,
           RfcFacturas.RfcFacturas_Tip AS aTipo
    FROM RfcClientes
    INNER JOIN RfcFacturas ON RfcClientes.RfcClientes_Cli = RfcFacturas.RfcFacturas_Cli
    LEFT OUTER JOIN RfcCiudades ON RfcClientes.RfcClientes_ClaveCiudad = RfcCiudades.RfcCiudades_ClaveCiudad
    WHERE RfcFacturas.RfcFacturas_Fecha >= @FechaIni AND RfcFacturas.RfcFacturas_Fecha <= @FechaFin
      AND RfcFacturas.RfcFacturas_Tip = 'F'
    GROUP BY RfcClientes.RfcClientes_Cli, RfcClientes.RfcClientes_ClaveRfc, RfcClientes.RfcClientes_Nombre,
             RfcClientes.RfcClientes_ClaveCiudad, RfcCiudades.RfcCiudades_NombreCiudad, RfcFacturas.RfcFacturas_Tip
    ORDER BY aRfc
END
GO

INSERT INTO RfcVersion (RfcVersion_Vector) VALUES ('1111111111111111111111111111111111111111111111111111111111100000000000000000000000000000000000000000')
GO

INSERT INTO RfcParametros (
    RfcParametros_ClaveParametros, RfcParametros_Sistema, RfcParametros_Folio,
    RfcParametros_Referencia, RfcParametros_PeriodoMes, RfcParametros_PeriodoAno,
    RfcParametros_Version, RfcParametros_Registros, RfcParametros_Status,
    RfcParametros_ClaveConcepto, RfcParametros_ImprimeFactura, RfcParametros_IvaIncluido,
    RfcParametros_FechaFac, RfcParametros_PrecioUnitario, RfcParametros_IsrRet,
    RfcParametros_IvaRet, RfcParametros_PropIncl, RfcParametros_SinIva, RfcParametros_SumPro,
    RfcParametros_AcBan, RfcParametros_AcIng, RfcParametros_AcIva, RfcParametros_FeSer,
    RfcParametros_FeRutSel, RfcParametros_FeSelPsw, RfcParametros_FeRutCer, RfcParametros_FeNumCer,
    RfcParametros_FeCadCer, RfcParametros_FeNumApr, RfcParametros_FeAnoApr, RfcParametros_Num,
    RfcParametros_Cp, RfcParametros_Mun, RfcParametros_CveCiu, RfcParametros_SvrSmtp,
    RfcParametros_CveSmtp, RfcParametros_SegSmtp, RfcParametros_PtoSmtp, RfcParametros_DeEmi,
    RfcParametros_PswEmi, RfcParametros_AsuEmi, RfcParametros_MsgEmi, RfcParametros_Copia,
    RfcParametros_VecRfc, RfcParametros_Dom, RfcParametros_Col, RfcParametros_Ciu,
    RfcParametros_Rfc, RfcParametros_LugExp, RfcParametros_Interes, RfcParametros_Dig,
    RfcParametros_Msg, RfcParametros_NumPrv, RfcParametros_MailPrv, RfcParametros_NumLoc,
    RfcParametros_NomLoc, RfcParametros_Url, RfcParametros_SelCarpVen, RfcParametros_IvaIncl,
    RfcParametros_IvaPos, RfcParametros_Pac, RfcParametros_Usuario, RfcParametros_Password,
    RfcParametros_SvrRed, RfcParametros_TabIva, RfcParametros_DomExe, RfcParametros_NumExe,
    RfcParametros_ColExe, RfcParametros_ExpEn, RfcParametros_CpExe, RfcParametros_MunExe,
    RfcParametros_RegFis, RfcParametros_ForPag, RfcParametros_MetPag, RfcParametros_Tca,
    RfcParametros_UltCli, RfcParametros_WebEmp, RfcParametros_WebAut, RfcParametros_WebDem,
    RfcParametros_Tab, RfcParametros_Car, RfcParametros_Emisor, RfcParametros_Emisor2,
    RfcParametros_VersionKio, RfcParametros_Lib88, RfcParametros_Lib89, RfcParametros_UsoCfdi,
    RfcParametros_Rfis, RfcParametros_Fpag, RfcParametros_Mpag, RfcParametros_Ucfdi,
    RfcParametros_RfcPac, RfcParametros_ImpNota, RfcParametros_DiasFac, RfcParametros_PorcIsh,
    RfcParametros_InsSku, RfcParametros_FolPag, RfcParametros_RfcEmp, RfcParametros_Lib102,
    RfcParametros_BcoEmp, RfcParametros_CtaEmp, RfcParametros_BcoSat, RfcParametros_IsrResico)
VALUES (
    '0001', '0', 0, 0, '01', '', '000', 5, '0', '0001', '1', '1', '1', '1', 0, 0, '1', '1', '0', '',
    '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '0', '587', '', '', '', '', '',
    '0000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000',
    '', '', '', '', '', 0, 8, '', '', '', '000', '', '', '0', '0', 0, 0, '', '', '', '', '', '', '',
    '', '', '', 0, 0, 0, 1, 1, '', '', '', 3, '', '', '', '000', '', '', 0, '', '', '', '', '', '',
    29, 0, '', 0, '', '', '', '', '', 0)
GO
