Imports Xunit
Imports AlroNo

''' <summary>
''' The kiosk run as installed here (tools/test.sh, tools/start.sh): the install folder filled by
''' tools/programfiles.sh as `programfiles` (EnUnidad), the connectivity probe through stubs/pacws' proxy
''' (http_proxy), Windows' on-screen keyboard as tools/install.sh puts it. Works in /W like
''' KioWebTests, behind the licence.
''' </summary>
Public Class InstalacionKioscoTests
    Inherits EnUnidad
    Implements IClassFixture(Of ServidorSql)

    Private Const Trabajo As String = "/W"

    Public Sub New(servidor As ServidorSql)
        MyBase.New(Trabajo)
        KioWebTests.DetrasDeLaLicencia()
    End Sub

    ''' <summary>
    ''' The probe every stamping job runs first (a GET of http://www.google.com/) is answered through
    ''' the proxy that tools/test.sh names, so the invoice goes on to the PAC (mMet 1: a failure is
    ''' logged, not shown).
    ''' </summary>
    <Fact>
    Public Sub LaSondaDeConexionPasaPorElProxy()
        If Environment.GetEnvironmentVariable("http_proxy") Is Nothing Then
            Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:8086")
            Environment.SetEnvironmentVariable("no_proxy", "127.0.0.1,localhost")
        End If
        Sh("sh stubs/pacws/start")
        Module1.mMet = 1
        Using f As New frmKio_Web
            Assert.True(f.IsConnectionAvailable())
        End Using
    End Sub

    ''' <summary>
    ''' The new-customer screen of the touch kiosk starts the on-screen keyboard in its Load and
    ''' finishes loading: waiting for the RFC.
    ''' </summary>
    <Fact>
    Public Sub AltaDeClienteAbreElTecladoYTerminaDeCargar()
        ServidorSql.Ejecutar(ServidorSql.Bd, "DELETE FROM RfcIvas")
        ServidorSql.Ejecutar(ServidorSql.Bd, "INSERT INTO RfcIvas VALUES ('1', 16)")
        Module1.mTabIva = "1"
        Module1.mVecRfc = New String("0"c, 100)
        Module1.mCliRfc = ""
        Using f As New frmKio_AltCli
            f.Show()
            Application.DoEvents()
            Assert.False(f.IsDisposed)
            Assert.True(f.btnTeclado.Visible)
            Assert.False(f.txtRfc.Enabled)
        End Using
    End Sub
End Class
