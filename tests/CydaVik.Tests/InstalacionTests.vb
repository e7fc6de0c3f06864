Imports System.IO
Imports System.Reflection
Imports Xunit
Imports CydaVik

''' <summary>
''' The main program run as installed here (tools/test.sh, tools/start.sh): the install folder that
''' tools/programfiles.sh fills as `programfiles` (EnUnidad), Mexico's time zone under its Windows id as
''' tools/install.sh sets it, stubs/pacws beside it. Works in /V like MenuPrincipalTests, behind
''' the licence.
''' </summary>
Public Class InstalacionTests
    Inherits EnUnidad
    Implements IClassFixture(Of BasesCydaVik)

    Private Const Trabajo As String = "/V"

    Public Sub New(bases As BasesCydaVik)
        MyBase.New(Trabajo)
        MenuPrincipalTests.DetrasDeLaLicencia()
        cerrador.Start()
    End Sub

    ''' <summary>
    ''' The PAC audit converts the chosen days to UTC in Mexico's zone (its Windows id) and reads
    ''' the folios the PAC stamped for the issuer: none here.
    ''' </summary>
    <Fact>
    Public Sub LaAuditoriaDelPacLeeLosFolios()
        Sh("sh stubs/pacws/start")
        Module1.modRfc = "EKU9003173C9"
        Using f As New frmRfc_AuditoriaFacSat
            Abrir(f)
            ' What the form does after the read (its grid of missing invoices) is not this test's.
            Dim falla = Record.Exception(Sub() Privado(f, "btnLeerFolios_Click", Nothing, EventArgs.Empty))
            Assert.False(TypeOf falla?.InnerException Is TimeZoneNotFoundException)
            Assert.IsType(Of DataTable)(f.dgvList.DataSource)
        End Using
    End Sub

    ''' <summary>
    ''' Opciones › Calculadora starts the suite's calculator from the install's utilities folder
    ''' (Utilerias SIERRA\Utilerias de Base de Datos SQL\Calc.exe) without an error.
    ''' </summary>
    <Fact>
    Public Sub LaCalculadoraArrancaDeLasUtilerias()
        Using menu As New FrmRfc_MenuPrincipal
            ' strPF as the menu's Load sets it from programfiles.
            Campo(menu, "strPF", Environment.GetEnvironmentVariable("programfiles"))
            Privado(menu, "CalculadoraToolStripMenuItem_Click", menu, EventArgs.Empty)
        End Using
        Assert.Empty(avisos)
    End Sub

    ''' <summary>
    ''' Saving the parameters checks that the invoice report of their version is installed
    ''' (Reps\cyrCfdiS000.rpt): it is.
    ''' </summary>
    <Fact>
    Public Sub LosParametrosEncuentranSuReporte()
        Dim errores As New List(Of String)
        Using menu As New FrmRfc_MenuPrincipal
            MenuPrincipalTests.PreparaMenu(menu, errores)
        End Using
        Using f As New frmRfc_MantParametros
            Abrir(f)
            Privado(f, "Valida_version")
            Assert.True(CBool(GetType(frmRfc_MantParametros).GetField("bolVersion", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
        End Using
    End Sub
End Class
