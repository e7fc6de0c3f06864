-- BDCxc: accounts-receivable database (documents, movements, parameters) used by 002 AlroNo and
-- 004 CydaVik. Run on an empty database named BDCxc_<licence>_<year>.

CREATE TABLE CxcPrm (
    CxcPrm_Cve char(4) NOT NULL PRIMARY KEY,
    CxcPrm_Des char(80) NULL,
    CxcPrm_Mes char(2) NULL,
    CxcPrm_Ano char(4) NULL,
    CxcPrm_Tca decimal(18,6) NULL
)
GO

CREATE TABLE CxcTip (
    CxcTip_Tip char(3) NOT NULL PRIMARY KEY,
    CxcTip_Des char(80) NULL,
    CxcTip_Nat char(1) NULL
)
GO

CREATE TABLE CxcDoc (
    CxcDoc_Cve char(14) NOT NULL,
    CxcDoc_Doc char(20) NULL,
    CxcDoc_Cli char(10) NULL,
    CxcDoc_Nom char(200) NULL,
    CxcDoc_Erp char(3) NULL,
    CxcDoc_Ref int NULL,
    CxcDoc_Fec datetime NULL,
    CxcDoc_Ven datetime NULL,
    CxcDoc_Imp decimal(18,2) NULL
)
GO

CREATE TABLE CxcCdx (
    CxcCdx_Doc char(20) NOT NULL,
    CxcCdx_Dox char(20) NULL,
    CxcCdx_Tip char(3) NULL,
    CxcCdx_Cli char(10) NULL,
    CxcCdx_Nom char(200) NULL,
    CxcCdx_Nat char(1) NULL,
    CxcCdx_Deb decimal(18,2) NULL,
    CxcCdx_Hab decimal(18,2) NULL,
    CxcCdx_Fec datetime NULL,
    CxcCdx_Ven datetime NULL,
    CxcCdx_Des char(150) NULL,
    CxcCdx_Tca decimal(18,6) NULL,
    CxcCdx_TipCa char(3) NULL,
    CxcCdx_Ref1 char(20) NULL,
    CxcCdx_Ref2 char(20) NULL,
    CxcCdx_Fac int NULL
)
GO

CREATE TABLE CxcDox (
    CxcDox_Cve char(14) NULL,
    CxcDox_Age char(4) NULL,
    CxcDox_NomAge char(80) NULL,
    CxcDox_Serie char(10) NULL,
    CxcDox_Folio int NULL
)
GO

CREATE VIEW vwDoc AS
SELECT CxcDoc_Ref AS aRef, CxcDoc_Doc AS aDoc, CxcDoc_Cli AS aCli, CxcDoc_Nom AS aNom,
       CxcDoc_Imp AS aImp, CxcDoc_Fec AS aFec, CxcDoc_Ven AS aVen
FROM CxcDoc
GO

INSERT INTO CxcPrm (CxcPrm_Cve, CxcPrm_Des, CxcPrm_Mes, CxcPrm_Ano, CxcPrm_Tca)
VALUES ('0001', '', '01', '', 1)
GO
