-- BDPdv: point-of-sale database read by 002 AlroNo and 004 CydaVik (tickets, lines, payments,
-- cashiers, tax tables, PLU catalogue, parameters). The same script serves the live BDPdv, the dated
-- backups BDPdv<yyyyMMdd> and BDPdv_Ventas. Run on an empty database with one of those names.

CREATE TABLE PdvPrm (
    PdvPrm_Cve char(4) NOT NULL PRIMARY KEY,
    PdvPrm_P01 varchar(100) NULL,
    PdvPrm_P02 varchar(100) NULL,
    PdvPrm_P03 varchar(100) NULL,
    PdvPrm_P04 varchar(100) NULL,
    PdvPrm_P05 varchar(100) NULL,
    PdvPrm_P06 varchar(100) NULL,
    PdvPrm_P07 varchar(100) NULL,
    PdvPrm_P08 varchar(100) NULL,
    PdvPrm_P09 varchar(100) NULL,
    PdvPrm_P10 varchar(100) NULL,
    PdvPrm_P11 varchar(100) NULL,
    PdvPrm_P12 varchar(100) NULL,
    PdvPrm_P13 varchar(100) NULL,
    PdvPrm_P14 varchar(100) NULL,
    PdvPrm_P15 varchar(100) NULL,
    PdvPrm_P16 varchar(100) NULL,
    PdvPrm_P17 varchar(100) NULL,
    PdvPrm_P18 varchar(100) NULL,
    PdvPrm_P19 varchar(100) NULL,
    PdvPrm_P20 varchar(100) NULL,
    PdvPrm_P21 varchar(100) NULL,
    PdvPrm_P22 varchar(100) NULL,
    PdvPrm_P23 varchar(100) NULL,
    PdvPrm_P24 varchar(100) NULL,
    PdvPrm_P25 varchar(100) NULL,
    PdvPrm_P26 varchar(100) NULL,
    PdvPrm_P27 varchar(100) NULL,
    PdvPrm_P28 varchar(100) NULL,
    PdvPrm_P29 varchar(100) NULL,
    PdvPrm_P30 varchar(100) NULL,
    PdvPrm_P31 varchar(100) NULL,
    PdvPrm_P32 varchar(100) NULL,
    PdvPrm_P33 varchar(100) NULL,
    PdvPrm_Suc varchar(100) NULL,
    PdvPrm_P35 varchar(100) NULL,
    PdvPrm_P36 varchar(100) NULL,
    PdvPrm_P37 varchar(100) NULL,
    PdvPrm_P38 varchar(100) NULL,
    PdvPrm_P39 varchar(100) NULL,
    PdvPrm_P40 varchar(100) NULL,
    PdvPrm_P41 varchar(100) NULL,
    PdvPrm_SvrRfc varchar(100) NULL,
    PdvPrm_P43 varchar(100) NULL,
    PdvPrm_P44 varchar(100) NULL,
    PdvPrm_P45 varchar(100) NULL,
    PdvPrm_P46 varchar(100) NULL,
    PdvPrm_P47 varchar(100) NULL,
    PdvPrm_P48 varchar(100) NULL,
    PdvPrm_SvrOpe varchar(100) NULL,
    PdvPrm_P50 varchar(100) NULL,
    PdvPrm_P51 varchar(100) NULL,
    PdvPrm_P52 varchar(100) NULL,
    PdvPrm_P53 varchar(100) NULL,
    PdvPrm_P54 varchar(100) NULL,
    PdvPrm_P55 varchar(100) NULL,
    PdvPrm_P56 varchar(100) NULL,
    PdvPrm_P57 varchar(100) NULL,
    PdvPrm_P58 varchar(100) NULL,
    PdvPrm_P59 varchar(100) NULL,
    PdvPrm_P60 varchar(100) NULL,
    PdvPrm_P61 varchar(100) NULL,
    PdvPrm_P62 varchar(100) NULL,
    PdvPrm_P63 varchar(100) NULL,
    PdvPrm_P64 varchar(100) NULL,
    PdvPrm_P65 varchar(100) NULL,
    PdvPrm_P66 varchar(100) NULL,
    PdvPrm_P67 varchar(100) NULL,
    PdvPrm_P68 varchar(100) NULL,
    PdvPrm_SvrCxc varchar(100) NULL,
    PdvPrm_P70 varchar(100) NULL,
    PdvPrm_P71 varchar(100) NULL,
    PdvPrm_P72 varchar(100) NULL,
    PdvPrm_P73 varchar(100) NULL,
    PdvPrm_P74 varchar(100) NULL,
    PdvPrm_VecLic varchar(100) NULL,
    PdvPrm_P76 varchar(100) NULL,
    PdvPrm_P77 varchar(100) NULL,
    PdvPrm_P78 varchar(100) NULL,
    PdvPrm_P79 varchar(100) NULL,
    PdvPrm_P80 varchar(100) NULL,
    PdvPrm_P81 varchar(100) NULL,
    PdvPrm_P82 varchar(100) NULL,
    PdvPrm_P83 varchar(100) NULL,
    PdvPrm_P84 varchar(100) NULL,
    PdvPrm_P85 varchar(100) NULL,
    PdvPrm_P86 varchar(100) NULL,
    PdvPrm_P87 varchar(100) NULL,
    PdvPrm_P88 varchar(100) NULL,
    PdvPrm_P89 varchar(100) NULL,
    PdvPrm_P90 varchar(100) NULL,
    PdvPrm_P91 varchar(100) NULL,
    PdvPrm_SvrCnt varchar(100) NULL
)
GO

CREATE TABLE PdvTpo (
    PdvTpo_Cve char(1) NOT NULL PRIMARY KEY,
    PdvTpo_Des varchar(40) NULL
)
GO

CREATE TABLE PdvEmp (
    PdvEmp_Cve varchar(10) NOT NULL PRIMARY KEY,
    PdvEmp_NomL varchar(80) NULL,
    PdvEmp_NomC varchar(20) NULL,
    PdvEmp_Sta char(1) NULL,
    PdvEmp_Aut char(1) NULL
)
GO

CREATE TABLE PdvCli (
    PdvCli_Cve varchar(10) NOT NULL PRIMARY KEY,
    PdvCli_Nom varchar(200) NULL,
    PdvCli_StaCre char(1) NULL
)
GO

CREATE TABLE PdvIva (
    PdvIva_Cve varchar(2) NOT NULL PRIMARY KEY,
    PdvIva_Porc decimal(9,4) NULL
)
GO

CREATE TABLE PdvIeps (
    PdvIeps_Cve varchar(2) NOT NULL PRIMARY KEY,
    PdvIeps_Porc decimal(9,4) NULL
)
GO

CREATE TABLE PdvSku (
    PdvSku_Cve varchar(20) NOT NULL PRIMARY KEY,
    PdvSku_Des varchar(100) NULL,
    PdvSku_DesC varchar(40) NULL,
    PdvSku_Plu varchar(20) NULL,
    PdvSku_Uni varchar(20) NULL,
    PdvSku_Pre decimal(18,6) NULL,
    PdvSku_Cos decimal(18,6) NULL,
    PdvSku_CveSat varchar(10) NULL,
    PdvSku_UniSat varchar(10) NULL,
    PdvSku_TabIeps varchar(2) NULL,
    PdvSku_TabIva varchar(2) NULL,
    PdvSku_Vec varchar(20) NULL
)
GO

CREATE TABLE PdvPlu (
    PdvPlu_Cve varchar(20) NOT NULL PRIMARY KEY,
    PdvPlu_NomL varchar(80) NULL,
    PdvPlu_NomC varchar(20) NULL,
    PdvPlu_TabIva varchar(2) NULL,
    PdvPlu_Mod char(1) NULL
)
GO

CREATE TABLE PdvCta (
    PdvCta_Con int NOT NULL PRIMARY KEY,
    PdvCta_Hor varchar(8) NULL,
    PdvCta_Fec datetime NULL,
    PdvCta_Pos varchar(10) NULL,
    PdvCta_Cta varchar(10) NULL,
    PdvCta_Per int NULL,
    PdvCta_Not varchar(10) NULL,
    PdvCta_Abr varchar(10) NULL,
    PdvCta_Cla varchar(10) NULL,
    PdvCta_Cli varchar(10) NULL,
    PdvCta_Sub decimal(18,2) NULL,
    PdvCta_Iva decimal(18,2) NULL,
    PdvCta_Cre varchar(10) NULL,
    PdvCta_Cam decimal(18,2) NULL,
    PdvCta_Caj varchar(10) NULL,
    PdvCta_Fol int NULL,
    PdvCta_Loc varchar(10) NULL,
    PdvCta_Hrc varchar(8) NULL,
    PdvCta_Sta char(1) NULL,
    PdvCta_Env char(1) NULL,
    PdvCta_NomCta varchar(80) NULL,
    PdvCta_NumImp int NULL,
    PdvCta_TipVxt char(1) NULL,
    PdvCta_StaAbi char(1) NULL,
    PdvCta_FolTxt varchar(20) NULL,
    PdvCta_91 decimal(18,2) NULL,
    PdvCta_92 decimal(18,2) NULL,
    PdvCta_93 decimal(18,2) NULL,
    PdvCta_94 decimal(18,2) NULL,
    PdvCta_95 decimal(18,2) NULL,
    PdvCta_96 decimal(18,2) NULL,
    PdvCta_97 decimal(18,2) NULL,
    PdvCta_98 decimal(18,2) NULL,
    PdvCta_99 decimal(18,2) NULL,
    PdvCta_Dia varchar(10) NULL,
    PdvCta_Pro decimal(18,2) NULL,
    PdvCta_Tip char(1) NULL,
    PdvCta_Hom int NULL,
    PdvCta_Fwd char(1) NULL,
    PdvCta_Nota varchar(200) NULL,
    PdvCta_StaEsEfe char(1) NULL,
    PdvCta_NumPro int NULL,
    PdvCta_SubCalc decimal(18,6) NULL,
    PdvCta_IvaCalc decimal(18,6) NULL,
    PdvCta_IepsCalc decimal(18,6) NULL,
    PdvCta_DscCalc decimal(18,6) NULL,
    PdvCta_FechaVenta date NULL,
    PdvCta_Status int NULL,
    PdvCta_p91 decimal(18,2) NULL,
    PdvCta_p92 decimal(18,2) NULL,
    PdvCta_p93 decimal(18,2) NULL,
    PdvCta_p94 decimal(18,2) NULL,
    PdvCta_p95 decimal(18,2) NULL,
    PdvCta_p96 decimal(18,2) NULL,
    PdvCta_p97 decimal(18,2) NULL,
    PdvCta_p98 decimal(18,2) NULL,
    PdvCta_p99 decimal(18,2) NULL
)
GO

CREATE TABLE PdvCdx (
    PdvCdx_Cve int NOT NULL,
    PdvCdx_Ptr int NULL,
    PdvCdx_CtaFolTxt varchar(20) NULL,
    PdvCdx_Plu varchar(20) NULL,
    PdvCdx_Sku varchar(20) NULL,
    PdvCdx_NomPluL varchar(80) NULL,
    PdvCdx_NomPluC varchar(20) NULL,
    PdvCdx_Can decimal(18,6) NULL,
    PdvCdx_Uni decimal(18,6) NULL,
    PdvCdx_Sub decimal(18,2) NULL,
    PdvCdx_Iva decimal(18,2) NULL,
    PdvCdx_Vod char(1) NULL,
    PdvCdx_Fwd char(1) NULL,
    PdvCdx_TabIva varchar(2) NULL,
    PdvCdx_StaAbi char(1) NULL,
    PdvCdx_SubCalc decimal(18,6) NULL,
    PdvCdx_IvaCalc decimal(18,6) NULL,
    PdvCdx_IepsCalc decimal(18,6) NULL,
    PdvCdx_DscCalc decimal(18,6) NULL,
    PdvCdx_SkuTabIva varchar(2) NULL,
    PdvCdx_SkuTabIvaPorc decimal(9,4) NULL,
    PdvCdx_SkuTabIeps varchar(2) NULL,
    PdvCdx_TabIvaPorc decimal(9,4) NULL,
    PdvCdx_SkuTabIepsPorc decimal(9,4) NULL,
    PdvCdx_SkuVec varchar(20) NULL,
    PdvCdx_FechaVenta date NULL,
    PdvCdx_UploadDate datetime NULL
)
GO

CREATE TABLE PdvPag (
    PdvPag_Ptr int NOT NULL,
    PdvPag_Plu varchar(20) NULL,
    PdvPag_Des varchar(80) NULL,
    PdvPag_Imp decimal(18,2) NULL,
    PdvPag_Pro decimal(18,2) NULL,
    PdvPag_FechaVenta date NULL
)
GO

CREATE VIEW vwCta AS
SELECT PdvCta.PdvCta_Con AS aCon, PdvCta.PdvCta_Hor AS aHor, PdvCta.PdvCta_Fec AS aFec, PdvCta.PdvCta_Pos AS aPos,
       PdvCta.PdvCta_Cta AS aCta, PdvCta.PdvCta_Per AS aPer, PdvCta.PdvCta_Not AS aNot, PdvCta.PdvCta_Abr AS aAbr,
       PdvCta.PdvCta_Cla AS aCla, PdvCta.PdvCta_Cli AS aCli, PdvCta.PdvCta_Sub AS aSub, PdvCta.PdvCta_Iva AS aIva,
       PdvCta.PdvCta_Cre AS aCre, PdvCta.PdvCta_Cam AS aCam, PdvCta.PdvCta_Caj AS aCaj, PdvCta.PdvCta_Fol AS aFol,
       PdvCta.PdvCta_Loc AS aLoc, PdvCta.PdvCta_Hrc AS aHrc, PdvCta.PdvCta_Sta AS aStaCta, PdvEmp.PdvEmp_NomL AS aNomL,
       PdvEmp.PdvEmp_NomC AS aNomC, PdvEmp.PdvEmp_Sta AS aStaEmp, PdvCta.PdvCta_Env AS aEnv, PdvCta.PdvCta_NomCta AS aNomCta,
       '-' AS aMinEsp, PdvCta.PdvCta_NumImp AS aNumImp, PdvCta.PdvCta_TipVxt AS aTipVxt, PdvCta.PdvCta_StaAbi AS aStaAbi,
       PdvCta.PdvCta_FolTxt AS aFolTxt, PdvCta.PdvCta_Dia AS aDia, PdvCta.PdvCta_Pro AS aPro,
       PdvCta.PdvCta_91 AS a91,
       PdvCta.PdvCta_92 AS a92,
       PdvCta.PdvCta_93 AS a93,
       PdvCta.PdvCta_94 AS a94,
       PdvCta.PdvCta_95 AS a95,
       PdvCta.PdvCta_96 AS a96,
       PdvCta.PdvCta_97 AS a97,
       PdvCta.PdvCta_98 AS a98,
       PdvCta.PdvCta_99 AS a99,
       PdvCta.PdvCta_Sub + PdvCta.PdvCta_Iva AS aVtaTot, PdvCta.PdvCta_Sub + PdvCta.PdvCta_Iva - PdvCta.PdvCta_94 AS aVtaNet,
       PdvCta.PdvCta_91 + PdvCta.PdvCta_Cam AS aEfeNet, PdvCta.PdvCta_Tip AS aTip, PdvTpo.PdvTpo_Des AS aDesTip,
       PdvCta.PdvCta_Hom AS aHom, PdvCta.PdvCta_Per - PdvCta.PdvCta_Hom AS aMuj, PdvCta.PdvCta_Fwd AS aFwd,
       PdvCta.PdvCta_Nota AS aNota, PdvCta.PdvCta_StaEsEfe AS aStaEsEfe, PdvCta.PdvCta_NumPro AS aNumPro,
       PdvCta.PdvCta_SubCalc AS aSubCalc, PdvCta.PdvCta_IvaCalc AS aIvaCalc, PdvEmp.PdvEmp_Aut AS aAut,
       PdvCta.PdvCta_IepsCalc AS aIepsCalc, PdvCta.PdvCta_DscCalc AS aDscCalc
FROM PdvCta
LEFT OUTER JOIN PdvTpo ON PdvCta.PdvCta_Tip = PdvTpo.PdvTpo_Cve
LEFT OUTER JOIN PdvEmp ON PdvCta.PdvCta_Abr = PdvEmp.PdvEmp_Cve
GO

CREATE VIEW vwCtaFecVta AS
SELECT PdvCta.PdvCta_Con AS aCon, PdvCta.PdvCta_Hor AS aHor, PdvCta.PdvCta_Fec AS aFec, PdvCta.PdvCta_Pos AS aPos,
       PdvCta.PdvCta_Cta AS aCta, PdvCta.PdvCta_Per AS aPer, PdvCta.PdvCta_Not AS aNot, PdvCta.PdvCta_Abr AS aAbr,
       PdvCta.PdvCta_Cla AS aCla, PdvCta.PdvCta_Cli AS aCli, PdvCta.PdvCta_Sub AS aSub, PdvCta.PdvCta_Iva AS aIva,
       PdvCta.PdvCta_Cre AS aCre, PdvCta.PdvCta_Cam AS aCam, PdvCta.PdvCta_Caj AS aCaj, PdvCta.PdvCta_Fol AS aFol,
       PdvCta.PdvCta_Loc AS aLoc, PdvCta.PdvCta_Hrc AS aHrc, PdvCta.PdvCta_Sta AS aStaCta, PdvEmp.PdvEmp_NomL AS aNomL,
       PdvEmp.PdvEmp_NomC AS aNomC, PdvEmp.PdvEmp_Sta AS aStaEmp, PdvCta.PdvCta_Env AS aEnv, PdvCta.PdvCta_NomCta AS aNomCta,
       '-' AS aMinEsp, PdvCta.PdvCta_NumImp AS aNumImp, PdvCta.PdvCta_TipVxt AS aTipVxt, PdvCta.PdvCta_StaAbi AS aStaAbi,
       PdvCta.PdvCta_FolTxt AS aFolTxt, PdvCta.PdvCta_Dia AS aDia, PdvCta.PdvCta_Pro AS aPro,
       PdvCta.PdvCta_p91 AS a91,
       PdvCta.PdvCta_p92 AS a92,
       PdvCta.PdvCta_p93 AS a93,
       PdvCta.PdvCta_p94 AS a94,
       PdvCta.PdvCta_p95 AS a95,
       PdvCta.PdvCta_p96 AS a96,
       PdvCta.PdvCta_p97 AS a97,
       PdvCta.PdvCta_p98 AS a98,
       PdvCta.PdvCta_p99 AS a99,
       PdvCta.PdvCta_Sub + PdvCta.PdvCta_Iva AS aVtaTot, PdvCta.PdvCta_Sub + PdvCta.PdvCta_Iva - PdvCta.PdvCta_p94 AS aVtaNet,
       PdvCta.PdvCta_p91 + PdvCta.PdvCta_Cam AS aEfeNet, PdvCta.PdvCta_Tip AS aTip, PdvTpo.PdvTpo_Des AS aDesTip,
       PdvCta.PdvCta_Hom AS aHom, PdvCta.PdvCta_Per - PdvCta.PdvCta_Hom AS aMuj, PdvCta.PdvCta_Fwd AS aFwd,
       PdvCta.PdvCta_Nota AS aNota, PdvCta.PdvCta_StaEsEfe AS aStaEsEfe, PdvCta.PdvCta_NumPro AS aNumPro,
       PdvCta.PdvCta_SubCalc AS aSubCalc, PdvCta.PdvCta_IvaCalc AS aIvaCalc, PdvEmp.PdvEmp_Aut AS aAut,
       PdvCta.PdvCta_IepsCalc AS aIepsCalc, PdvCta.PdvCta_DscCalc AS aDscCalc, PdvCta.PdvCta_FechaVenta AS aFecVta
FROM PdvCta
LEFT OUTER JOIN PdvTpo ON PdvCta.PdvCta_Tip = PdvTpo.PdvTpo_Cve
LEFT OUTER JOIN PdvEmp ON PdvCta.PdvCta_Abr = PdvEmp.PdvEmp_Cve
GO

CREATE VIEW vwCdx AS
SELECT PdvCdx_Cve AS aCve, PdvCdx_Ptr AS aPtr, PdvCdx_Plu AS aPlu, PdvCdx_Sku AS aSku, PdvCdx_NomPluL AS aNomPluL,
       PdvCdx_NomPluC AS aNomPluC, PdvCdx_Can AS aCan, PdvCdx_Uni AS aUni, PdvCdx_Sub AS aSub, PdvCdx_Iva AS aIva,
       PdvCdx_Vod AS aVod, PdvCdx_Fwd AS aFwd, PdvCdx_TabIva AS aTabIva, PdvCdx_StaAbi AS aStaAbiCdx,
       PdvCdx_SubCalc AS aSubCalc, PdvCdx_IvaCalc AS aIvaCalc, PdvCdx_IepsCalc AS aIepsCalc, PdvCdx_DscCalc AS aDscCalc
FROM PdvCdx
GO

CREATE VIEW vwCdxFecVta AS
SELECT PdvCdx_Cve AS aCve, PdvCdx_Ptr AS aPtr, PdvCdx_Plu AS aPlu, PdvCdx_Sku AS aSku, PdvCdx_NomPluL AS aNomPluL,
       PdvCdx_NomPluC AS aNomPluC, PdvCdx_Can AS aCan, PdvCdx_Uni AS aUni, PdvCdx_Sub AS aSub, PdvCdx_Iva AS aIva,
       PdvCdx_Vod AS aVod, PdvCdx_Fwd AS aFwd, PdvCdx_TabIva AS aTabIva, PdvCdx_StaAbi AS aStaAbiCdx,
       PdvCdx_SubCalc AS aSubCalc, PdvCdx_IvaCalc AS aIvaCalc, PdvCdx_IepsCalc AS aIepsCalc, PdvCdx_DscCalc AS aDscCalc,
       PdvCdx_FechaVenta AS aFecVta
FROM PdvCdx
GO

CREATE VIEW vwPag AS
SELECT PdvPag_Ptr AS aPtr, PdvPag_Plu AS aPlu, PdvPag_Des AS aDes, PdvPag_Imp AS aImp, PdvPag_Pro AS aPro
FROM PdvPag
GO

CREATE VIEW vwPagFecVta AS
SELECT PdvPag_Ptr AS aPtr, PdvPag_Plu AS aPlu, PdvPag_Des AS aDes, PdvPag_Imp AS aImp, PdvPag_Pro AS aPro,
       PdvPag_FechaVenta AS aFecVta
FROM PdvPag
GO

CREATE VIEW vwPlu AS
SELECT PdvPlu_Cve AS aCve, PdvPlu_NomL AS aNomL, PdvPlu_NomC AS aNomC, PdvPlu_TabIva AS aTabIva, PdvPlu_Mod AS aMod
FROM PdvPlu
GO

INSERT INTO PdvPrm VALUES ('0001', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '',
    '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '',
    '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '',
    '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '',
    '', '', '', '')
GO
