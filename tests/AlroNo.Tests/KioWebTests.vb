Imports System.Data.SqlClient
Imports System.IO
Imports Xunit
Imports AlroNo

''' <summary>
''' Starts the SQL Server stand-in (stubs/sqlserver/start) and makes a BDRfc database from
''' db/BDRfc.sql, as a DBA would on SQL Server.
''' </summary>
Public Class ServidorSql
    Public ReadOnly Raiz As String
    Public Const Bd As String = "BDRfc_000002_2026"

    Public Sub New()
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(d.FullName, "Suite.slnx"))
            d = d.Parent
        Loop
        Raiz = d.FullName
        Correr("stubs/sqlserver/start")
        Ejecutar("master", "IF DB_ID('" & Bd & "') IS NOT NULL DROP DATABASE " & Bd)
        Ejecutar("master", "CREATE DATABASE " & Bd)
        Correr("stubs/sqlserver/sqlcmd -d " & Bd & " -i db/BDRfc.sql")
    End Sub

    Private Sub Correr(comando As String)
        Dim p = Process.Start(New ProcessStartInfo("sh", comando) With {.WorkingDirectory = Raiz, .UseShellExecute = False})
        p.WaitForExit()
        If p.ExitCode <> 0 Then Throw New InvalidOperationException(comando & " failed: " & p.ExitCode)
    End Sub

    Public Shared Function Cadena(bd As String) As String
        Return "Data Source=127.0.0.1,1433;User ID=sa;Password=x;Initial Catalog=" & bd & ";POOLING=FALSE"
    End Function

    Public Shared Sub Ejecutar(bd As String, sql As String, ParamArray parametros() As Object)
        Using cnn As New SqlConnection(Cadena(bd))
            cnn.Open()
            Using cmd As New SqlCommand(sql, cnn)
                For i = 0 To parametros.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, parametros(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Class

''' <summary>
''' The single-screen kiosk (frmKio_Web), behind the licence: the Module1 globals frmKio_Kiosco
''' sets after its checks (connection to BDRfc_&lt;licence&gt;_&lt;year&gt;, SQL server and password,
''' year, licence) are set here, then the form is opened. It works in /W (its SierraDocs is
''' /W/SierraDocs) with the program installed under /W/pf (the programfiles folder).
''' </summary>
Public Class KioWebTests
    Implements IClassFixture(Of ServidorSql), IDisposable

    Private Const Trabajo As String = "/W"
    Private ReadOnly carpetaAnterior As String = Directory.GetCurrentDirectory()
    Private ReadOnly pfAnterior As String = Environment.GetEnvironmentVariable("programfiles")

    Public Sub New(servidor As ServidorSql)
        Directory.CreateDirectory(Trabajo & "/SierraDocs")
        File.WriteAllText(Trabajo & "/SierraDocs/InstLoc.txt", "127.0.0.1,1433")
        Dim programa = Trabajo & "/pf/Sistemas SIERRA/Facturación Rfc"
        Directory.CreateDirectory(programa)
        File.Copy(GetType(frmKio_Web).Assembly.Location, programa & "/AlroNo.Exe", True)
        Environment.SetEnvironmentVariable("programfiles", Trabajo & "/pf")
        Directory.SetCurrentDirectory(Trabajo)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(carpetaAnterior)
        Environment.SetEnvironmentVariable("programfiles", pfAnterior)
        Directory.Delete(Trabajo, True)
    End Sub

    ''' <summary>The globals frmKio_Kiosco leaves set once its licence and database checks pass.</summary>
    Private Shared Sub DetrasDeLaLicencia()
        Module1.modAccesoAutorizado = True
        Module1.modSvrSql = "127.0.0.1,1433"
        Module1.modPswSql = "x"
        Module1.modClaveLicencia = "000002"
        Module1.modAno = "2026"
        Module1.modSistema = "41"
        Module1.modstrBDRFC = ServidorSql.Bd
        Module1.modstrcnnBDRFC = ServidorSql.Cadena(ServidorSql.Bd)
        Module1.mMet = 0
        Module1.modNombreEmpresa = "EMPRESA DE PRUEBA SA DE CV"
    End Sub

    ''' <summary>
    ''' Opens the form; any window it raises (a MessageBox) is closed by a timer on the same message
    ''' loop and its title returned.
    ''' </summary>
    Private Shared Function Abrir(f As Form) As List(Of String)
        Dim avisos As New List(Of String)
        Using reloj As New Timer With {.Interval = 200}
            AddHandler reloj.Tick,
                Sub()
                    For Each abierta As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        If abierta IsNot f Then
                            avisos.Add(abierta.Text)
                            abierta.Close()
                        End If
                    Next
                End Sub
            reloj.Start()
            f.Show()
            Application.DoEvents()
        End Using
        Return avisos
    End Function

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
            Dim avisos = Abrir(f)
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
            Dim avisos = Abrir(f)
            Assert.Contains("Status", avisos)
        End Using
    End Sub

End Class
