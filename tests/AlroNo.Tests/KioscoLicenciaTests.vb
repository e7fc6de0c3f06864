Imports System.IO
Imports Xunit
Imports AlroNo

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The start form frmKio_Kiosco runs the licence checks before anything else. Without a licence
''' it says so at the first check (UtiKeyDoc), closes and opens neither kiosk (frmKio_1Rfc nor
''' frmKio_Web).
''' It works in the folder /K, so its SierraDocs is /K/SierraDocs (sierra.txt there skips the
''' single-copy check, which would count other Mono processes of the machine).
''' </summary>
Public Class KioscoLicenciaTests
    Inherits EnUnidad

    Private Const Trabajo As String = "/K"

    Public Sub New()
        MyBase.New(Trabajo)
        File.WriteAllText(Trabajo & "/SierraDocs/sierra.txt", "")
    End Sub

    <Fact>
    Public Sub SinLicencia_ElKioscoSeCierraSinAbrirNingunKiosco()
        Module1.modAccesoAutorizado = False
        Dim f As New frmKio_Kiosco
        ' The refusal's message box would wait for a user: a timer on the same message loop closes it.
        Dim titulo = Cerrando(f).LastOrDefault()
        Assert.Equal("No autorizado", titulo)
        Assert.True(f.IsDisposed)
        Assert.False(Module1.modAccesoAutorizado)
        Assert.Empty(Application.OpenForms.Cast(Of Form)().Where(Function(x) TypeOf x Is frmKio_Web OrElse TypeOf x Is frmKio_1Rfc))
    End Sub

End Class
