-- BDOpe: operations database (customers and sales agents) read by 002 AlroNo's Cedis routines.
-- Run on an empty database named BDOpe_<licence>_<year>.

CREATE TABLE OpeAge (
    OpeAge_Cve char(4) NOT NULL PRIMARY KEY,
    OpeAge_Nom char(80) NULL
)
GO

CREATE TABLE OpeCli (
    OpeCli_Cve char(10) NOT NULL PRIMARY KEY,
    OpeCli_Nom char(200) NULL,
    OpeCli_Dia int NULL,
    OpeCli_Age char(4) NULL
)
GO
