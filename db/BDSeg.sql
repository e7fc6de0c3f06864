-- BDSeg: security database (years vector and user options) read by 002 AlroNo and 004 CydaVik.
-- Run on an empty database named BDSeg.

CREATE TABLE SegAnos (
    SegAnos_Clave varchar(4) NOT NULL PRIMARY KEY,
    SegAnos_VectorAnos varchar(200) NULL
)
GO

CREATE TABLE SegOpciones (
    SegOpciones_ClaveUsuarioSistema varchar(10) NOT NULL PRIMARY KEY,
    SegOpciones_Nombre varchar(80) NULL,
    SegOpciones_VectorOpciones varchar(200) NULL
)
GO

INSERT INTO SegAnos (SegAnos_Clave, SegAnos_VectorAnos)
VALUES ('0001', '20262026202620262026202620262026202620262026202620262026202620262026202620262026202620262026202620262026202620262026202620262026202620262026202620262026202620262026202620262026202620262026202620262026')
GO
