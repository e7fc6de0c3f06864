Imports System.IO
Imports Xunit
Imports AlroNo

''' <summary>
''' Starts the SQL Server stand-in (stubs/sqlserver/start) and makes a BDRfc database from
''' db/BDRfc.sql, as a DBA would on SQL Server.
''' </summary>
Public Class ServidorSql
    Inherits Pruebas
    Public Const Bd As String = "BDRfc_000002_2026"

    Public Sub New()
        Sh("sh stubs/sqlserver/start")
        Ejecutar("master", "IF DB_ID('" & Bd & "') IS NOT NULL DROP DATABASE " & Bd)
        Ejecutar("master", "CREATE DATABASE " & Bd)
        Sh("sh stubs/sqlserver/sqlcmd -d " & Bd & " -i db/BDRfc.sql")
    End Sub
End Class

''' <summary>
''' The single-screen kiosk (frmKio_Web), behind the licence: the Module1 globals frmKio_Kiosco
''' sets after its checks (connection to BDRfc_&lt;licence&gt;_&lt;year&gt;, SQL server and password,
''' year, licence) are set here, then the form is opened. It works in /W (its SierraDocs is
''' /W/SierraDocs) with the program installed in /W/Program Files.
''' </summary>
Public Class KioWebTests
    Inherits EnUnidad
    Implements IClassFixture(Of ServidorSql)

    Private Const Trabajo As String = "/W"

    Public Sub New(servidor As ServidorSql)
        MyBase.New(Trabajo)
        File.WriteAllText(Trabajo & "/SierraDocs/InstLoc.txt", "127.0.0.1,1433")
    End Sub

    ''' <summary>The globals frmKio_Kiosco leaves set once its licence and database checks pass.</summary>
    Friend Shared Sub DetrasDeLaLicencia(Optional lic As String = "000002", Optional bd As String = ServidorSql.Bd)
        Module1.modAccesoAutorizado = True
        Module1.modSvrSql = "127.0.0.1,1433"
        Module1.modPswSql = "x"
        Module1.modClaveLicencia = lic
        Module1.modAno = "2026"
        Module1.modSistema = "41"
        Module1.modstrBDRFC = bd
        Module1.modstrcnnBDRFC = Cadena(bd)
        Module1.mMet = 0
        Module1.modNombreEmpresa = "EMPRESA DE PRUEBA SA DE CV"
    End Sub

    ''' <summary>
    ''' With the billing month in RfcParametros the current one, the kiosk opens ready to scan a
    ''' ticket: no warning, CFDI 4.0, today's date.
    ''' </summary>
    <Fact>
    Public Sub SeAbreListoParaEscanearTicket()
        ServidorSql.Ejecutar(ServidorSql.Bd, "UPDATE RfcParametros SET RfcParametros_PeriodoMes = @p0, RfcParametros_VecRfc = @p1",
                             Today.Month.ToString("00"), New String("0"c, 100))
        DetrasDeLaLicencia()
        Using f As New frmKio_Web
            Dim avisos = Cerrando(f)
            Assert.Empty(avisos)
            Assert.False(f.IsDisposed)
            Assert.Equal("Versión Cfdi  4.0", f.lblVerCfdi33.Text)
            Assert.Equal(Today, f.dtpFecha.Value.Date)
            Assert.True(f.txtSku.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' A billing month other than the current one is refused (mMet 0: the program's own message).
    ''' </summary>
    <Fact>
    Public Sub MesFueraDePeriodo_SeAvisa()
        ServidorSql.Ejecutar(ServidorSql.Bd, "UPDATE RfcParametros SET RfcParametros_PeriodoMes = @p0, RfcParametros_VecRfc = @p1",
                             Today.AddMonths(-1).Month.ToString("00"), New String("0"c, 100))
        DetrasDeLaLicencia()
        Using f As New frmKio_Web
            Dim avisos = Cerrando(f)
            Assert.Contains("Status", avisos)
        End Using
    End Sub

End Class
