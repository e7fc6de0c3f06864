-- SKU: product database on the instance named by RfcParametros_InsSku. 004 CydaVik only opens a
-- connection to it (PruebaConexion_BDSku) and reads no table, so the database is created empty.
-- Run: CREATE DATABASE SKU, then this script.

SELECT 1
GO
