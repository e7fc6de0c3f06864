Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' 003 loads the SAT's product and unit catalogues (RfcCatSat, RfcUniSat: the concept form's
''' look-ups) from the install folder's TxtSat\c_ClaveProdServ.csv and c_ClaveUnidad.csv, with
''' `programfiles` filled by tools/programfiles.sh as tools/test.sh and tools/start.sh do.
''' </summary>
Public Class CatalogosSatTests
    Inherits Pruebas
    Implements IClassFixture(Of ServidorSql)

    Private Const Bd As String = "BDRfc_T03_CatSat"

    <Fact>
    Public Sub AutVerRfc_CargaLosCatalogosSatDeLaInstalacion()
        Ejecutar("master", "IF DB_ID('" & Bd & "') IS NOT NULL DROP DATABASE " & Bd & "; CREATE DATABASE " & Bd)
        Sh("sh stubs/sqlserver/sqlcmd -d " & Bd & " -i db/BDRfc.sql")
        Dim pfAnterior = Environment.GetEnvironmentVariable("programfiles")
        Environment.SetEnvironmentVariable("programfiles", Sh("sh tools/programfiles.sh", leer:=True))
        Try
            ' VB's file numbers belong to the process: an earlier AutVerRfc of this run may hold #1.
            FileSystem.FileClose()
            Dim act As New dllActualizaBDRfc.claActBDRfc
            act.AutVerRfc(ServidorSql.Cadena(Bd))
        Finally
            Environment.SetEnvironmentVariable("programfiles", pfAnterior)
        End Try
        Assert.Equal("01010101 No existe en el catálogo", Tabla(Bd, "SELECT aCve + ' ' + aDes FROM vwCatSat WHERE aCve = '01010101'").Rows(0)(0).ToString.Trim)
        Assert.Equal("H87 Pieza", Tabla(Bd, "SELECT aCve + ' ' + aDes FROM vwUniSat WHERE aCve = 'H87'").Rows(0)(0).ToString.Trim)
    End Sub
End Class
