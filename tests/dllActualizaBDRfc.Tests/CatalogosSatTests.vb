Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' 003 loads the SAT's product and unit catalogues (RfcCatSat, RfcUniSat: the concept form's
''' look-ups) from the install folder's TxtSat\c_ClaveProdServ.csv and c_ClaveUnidad.csv, with
''' `programfiles` filled by tools/programfiles.sh as tools/test.sh and tools/start.sh do.
''' </summary>
Public Class CatalogosSatTests
    Implements IClassFixture(Of ServidorSql)

    Private Const Bd As String = "BDRfc_T03_CatSat"
    Private ReadOnly servidor As ServidorSql

    Public Sub New(servidor As ServidorSql)
        Me.servidor = servidor
    End Sub

    Private Function Correr(comando As String) As String
        Dim p = Process.Start(New ProcessStartInfo("sh", comando) With {.WorkingDirectory = servidor.Raiz, .UseShellExecute = False, .RedirectStandardOutput = True})
        Dim salida = p.StandardOutput.ReadToEnd().Trim()
        p.WaitForExit()
        Assert.Equal(0, p.ExitCode)
        Return salida
    End Function

    Private Shared Function Tabla(sql As String) As DataTable
        Dim dt As New DataTable
        Using dap As New SqlDataAdapter(sql, ServidorSql.Cadena(Bd))
            dap.Fill(dt)
        End Using
        Return dt
    End Function

    <Fact>
    Public Sub AutVerRfc_CargaLosCatalogosSatDeLaInstalacion()
        Using dap As New SqlDataAdapter("IF DB_ID('" & Bd & "') IS NOT NULL DROP DATABASE " & Bd & "; CREATE DATABASE " & Bd, ServidorSql.Cadena("master"))
            dap.Fill(New DataTable)
        End Using
        Correr("stubs/sqlserver/sqlcmd -d " & Bd & " -i db/BDRfc.sql")
        Dim pfAnterior = Environment.GetEnvironmentVariable("programfiles")
        Environment.SetEnvironmentVariable("programfiles", Correr("tools/programfiles.sh"))
        Try
            ' VB's file numbers belong to the process: an earlier AutVerRfc of this run may hold #1.
            FileSystem.FileClose()
            Dim act As New dllActualizaBDRfc.claActBDRfc
            act.AutVerRfc(ServidorSql.Cadena(Bd))
        Finally
            Environment.SetEnvironmentVariable("programfiles", pfAnterior)
        End Try
        Assert.Equal("01010101 No existe en el catálogo", Tabla("SELECT aCve + ' ' + aDes FROM vwCatSat WHERE aCve = '01010101'").Rows(0)(0).ToString.Trim)
        Assert.Equal("H87 Pieza", Tabla("SELECT aCve + ' ' + aDes FROM vwUniSat WHERE aCve = 'H87'").Rows(0)(0).ToString.Trim)
    End Sub
End Class
