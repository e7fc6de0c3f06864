-- BDCnt: accounting database (policies and their lines) written by 002 AlroNo and 004 CydaVik.
-- Run on an empty database named BDCnt_<licence>_<year>.

CREATE TABLE CntPol (
    CntPol_Clave char(10) NOT NULL,
    CntPol_Tip char(2) NULL,
    CntPol_Mes char(2) NULL,
    CntPol_Fol char(6) NULL,
    CntPol_Fec datetime NULL,
    CntPol_Erp char(3) NULL,
    CntPol_BanOri char(3) NULL,
    CntPol_CtaBanOri char(20) NULL,
    CntPol_BanDes char(3) NULL,
    CntPol_CtaBanDes char(20) NULL,
    CntPol_RfcBenef char(13) NULL,
    CntPol_NomBenef char(80) NULL,
    CntPol_Uuid char(36) NULL,
    CntPol_DescPol char(150) NULL,
    CntPol_Tc decimal(18,6) NULL,
    CntPol_MetPag char(2) NULL,
    CntPol_NalExt char(1) NULL
)
GO

CREATE TABLE CntCdx (
    CntCdx_Clave char(10) NOT NULL,
    CntCdx_Cta char(19) NULL,
    CntCdx_Nom char(100) NULL,
    CntCdx_Des char(150) NULL,
    CntCdx_Ref char(8) NULL,
    CntCdx_Deb decimal(18,2) NULL,
    CntCdx_Hab decimal(18,2) NULL,
    CntCdx_Uuid char(36) NULL,
    CntCdx_Rfc char(20) NULL,
    CntCdx_Tc decimal(18,6) NULL
)
GO

CREATE PROCEDURE sp_Folio01Cnt
    @Tip char(2)
AS
BEGIN
    DECLARE @Fol int
    SELECT @Fol = MAX(CAST(CntPol_Fol AS int)) FROM CntPol WHERE CntPol_Tip = @Tip AND CntPol_Mes = '01'
    IF @Fol IS NULL SET @Fol = 0
    SELECT @Fol + 1
END
GO

CREATE PROCEDURE sp_Folio02Cnt
    @Tip char(2)
AS
BEGIN
    DECLARE @Fol int
    SELECT @Fol = MAX(CAST(CntPol_Fol AS int)) FROM CntPol WHERE CntPol_Tip = @Tip AND CntPol_Mes = '02'
    IF @Fol IS NULL SET @Fol = 0
    SELECT @Fol + 1
END
GO

CREATE PROCEDURE sp_Folio03Cnt
    @Tip char(2)
AS
BEGIN
    DECLARE @Fol int
    SELECT @Fol = MAX(CAST(CntPol_Fol AS int)) FROM CntPol WHERE CntPol_Tip = @Tip AND CntPol_Mes = '03'
    IF @Fol IS NULL SET @Fol = 0
    SELECT @Fol + 1
END
GO

CREATE PROCEDURE sp_Folio04Cnt
    @Tip char(2)
AS
BEGIN
    DECLARE @Fol int
    SELECT @Fol = MAX(CAST(CntPol_Fol AS int)) FROM CntPol WHERE CntPol_Tip = @Tip AND CntPol_Mes = '04'
    IF @Fol IS NULL SET @Fol = 0
    SELECT @Fol + 1
END
GO

CREATE PROCEDURE sp_Folio05Cnt
    @Tip char(2)
AS
BEGIN
    DECLARE @Fol int
    SELECT @Fol = MAX(CAST(CntPol_Fol AS int)) FROM CntPol WHERE CntPol_Tip = @Tip AND CntPol_Mes = '05'
    IF @Fol IS NULL SET @Fol = 0
    SELECT @Fol + 1
END
GO

CREATE PROCEDURE sp_Folio06Cnt
    @Tip char(2)
AS
BEGIN
    DECLARE @Fol int
    SELECT @Fol = MAX(CAST(CntPol_Fol AS int)) FROM CntPol WHERE CntPol_Tip = @Tip AND CntPol_Mes = '06'
    IF @Fol IS NULL SET @Fol = 0
    SELECT @Fol + 1
END
GO

CREATE PROCEDURE sp_Folio07Cnt
    @Tip char(2)
AS
BEGIN
    DECLARE @Fol int
    SELECT @Fol = MAX(CAST(CntPol_Fol AS int)) FROM CntPol WHERE CntPol_Tip = @Tip AND CntPol_Mes = '07'
    IF @Fol IS NULL SET @Fol = 0
    SELECT @Fol + 1
END
GO

CREATE PROCEDURE sp_Folio08Cnt
    @Tip char(2)
AS
BEGIN
    DECLARE @Fol int
    SELECT @Fol = MAX(CAST(CntPol_Fol AS int)) FROM CntPol WHERE CntPol_Tip = @Tip AND CntPol_Mes = '08'
    IF @Fol IS NULL SET @Fol = 0
    SELECT @Fol + 1
END
GO

CREATE PROCEDURE sp_Folio09Cnt
    @Tip char(2)
AS
BEGIN
    DECLARE @Fol int
    SELECT @Fol = MAX(CAST(CntPol_Fol AS int)) FROM CntPol WHERE CntPol_Tip = @Tip AND CntPol_Mes = '09'
    IF @Fol IS NULL SET @Fol = 0
    SELECT @Fol + 1
END
GO

CREATE PROCEDURE sp_Folio10Cnt
    @Tip char(2)
AS
BEGIN
    DECLARE @Fol int
    SELECT @Fol = MAX(CAST(CntPol_Fol AS int)) FROM CntPol WHERE CntPol_Tip = @Tip AND CntPol_Mes = '10'
    IF @Fol IS NULL SET @Fol = 0
    SELECT @Fol + 1
END
GO

CREATE PROCEDURE sp_Folio11Cnt
    @Tip char(2)
AS
BEGIN
    DECLARE @Fol int
    SELECT @Fol = MAX(CAST(CntPol_Fol AS int)) FROM CntPol WHERE CntPol_Tip = @Tip AND CntPol_Mes = '11'
    IF @Fol IS NULL SET @Fol = 0
    SELECT @Fol + 1
END
GO

CREATE PROCEDURE sp_Folio12Cnt
    @Tip char(2)
AS
BEGIN
    DECLARE @Fol int
    SELECT @Fol = MAX(CAST(CntPol_Fol AS int)) FROM CntPol WHERE CntPol_Tip = @Tip AND CntPol_Mes = '12'
    IF @Fol IS NULL SET @Fol = 0
    SELECT @Fol + 1
END
GO
