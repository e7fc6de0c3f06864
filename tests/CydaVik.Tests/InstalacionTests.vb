Imports System.IO
Imports System.Reflection
Imports Xunit
Imports CydaVik

''' <summary>
''' The main program run as installed here (tools/test.sh, tools/start.sh): the install folder that
''' tools/programfiles.sh fills as `programfiles`, Mexico's time zone under its Windows id as
''' tools/install.sh sets it, stubs/pacws beside it. Works in /V like MenuPrincipalTests, behind
''' the licence.
''' </summary>
Public Class InstalacionTests
    Implements IClassFixture(Of BasesCydaVik), IDisposable

    Private Const Trabajo As String = "/V"
    Private ReadOnly bases As BasesCydaVik
    Private ReadOnly carpetaAnterior As String = Directory.GetCurrentDirectory()
    Private ReadOnly pfAnterior As String = Environment.GetEnvironmentVariable("programfiles")
    ''' <summary>Message boxes the forms raise, closed by a timer on the same message loop.</summary>
    Private ReadOnly avisos As New List(Of String)
    Private ReadOnly cerrador As New Timer With {.Interval = 200}
    Private forma As Form

    Public Sub New(bases As BasesCydaVik)
        Me.bases = bases
        Directory.CreateDirectory(Trabajo & "/SierraDocs")
        Environment.SetEnvironmentVariable("programfiles", Correr("tools/programfiles.sh " & Trabajo & "/pf"))
        Directory.SetCurrentDirectory(Trabajo)
        MenuPrincipalTests.DetrasDeLaLicencia()
        AddHandler cerrador.Tick,
            Sub()
                For Each abierta As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If abierta IsNot forma AndAlso abierta.Modal Then
                        Dim texto = abierta.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                        avisos.Add(If(texto Is Nothing, abierta.Text, CStr(texto.GetValue(abierta))))
                        abierta.Close()
                    End If
                Next
            End Sub
        cerrador.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        cerrador.Dispose()
        Directory.SetCurrentDirectory(carpetaAnterior)
        Environment.SetEnvironmentVariable("programfiles", pfAnterior)
        Directory.Delete(Trabajo, True)
    End Sub

    Private Function Correr(comando As String) As String
        Dim p = Process.Start(New ProcessStartInfo("sh", comando) With {.WorkingDirectory = bases.Raiz, .UseShellExecute = False, .RedirectStandardOutput = True})
        Dim salida = p.StandardOutput.ReadToEnd().Trim()
        p.WaitForExit()
        If p.ExitCode <> 0 Then Throw New InvalidOperationException(comando & " failed: " & p.ExitCode)
        Return salida
    End Function

    Private Shared Sub Privado(objeto As Object, nombre As String, ParamArray argumentos() As Object)
        objeto.GetType().GetMethod(nombre, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(objeto, argumentos)
    End Sub

    ''' <summary>
    ''' The PAC audit converts the chosen days to UTC in Mexico's zone (its Windows id) and reads
    ''' the folios the PAC stamped for the issuer: none here.
    ''' </summary>
    <Fact>
    Public Sub LaAuditoriaDelPacLeeLosFolios()
        Correr("stubs/pacws/start")
        Module1.modRfc = "EKU9003173C9"
        Using f As New frmRfc_AuditoriaFacSat
            forma = f
            f.Show()
            Application.DoEvents()
            ' What the form does after the read (its grid of missing invoices) is not this test's.
            Dim falla = Record.Exception(Sub() Privado(f, "btnLeerFolios_Click", Nothing, EventArgs.Empty))
            Assert.False(TypeOf falla?.InnerException Is TimeZoneNotFoundException)
            Assert.IsType(Of DataTable)(f.dgvList.DataSource)
        End Using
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
            forma = f
            f.Show()
            Application.DoEvents()
            Privado(f, "Valida_version")
            Assert.True(CBool(GetType(frmRfc_MantParametros).GetField("bolVersion", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
        End Using
    End Sub
End Class
