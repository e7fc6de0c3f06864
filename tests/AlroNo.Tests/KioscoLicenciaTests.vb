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
    Implements IDisposable

    Private Const Trabajo As String = "/K"
    Private ReadOnly carpetaAnterior As String = Directory.GetCurrentDirectory()

    Public Sub New()
        Directory.CreateDirectory(Trabajo & "/SierraDocs")
        File.WriteAllText(Trabajo & "/SierraDocs/sierra.txt", "")
        Directory.SetCurrentDirectory(Trabajo)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(carpetaAnterior)
        Directory.Delete(Trabajo, True)
    End Sub

    <Fact>
    Public Sub SinLicencia_ElKioscoSeCierraSinAbrirNingunKiosco()
        Module1.modAccesoAutorizado = False
        Dim f As New frmKio_Kiosco
        Dim titulo As String = Nothing
        ' The refusal's message box would wait for a user: a timer on the same message loop closes it.
        Using reloj As New Timer With {.Interval = 100}
            AddHandler reloj.Tick,
                Sub()
                    For Each abierta As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        If abierta IsNot f Then
                            titulo = abierta.Text
                            abierta.Close()
                        End If
                    Next
                End Sub
            reloj.Start()
            f.Show()
            Application.DoEvents()
        End Using
        Assert.Equal("No autorizado", titulo)
        Assert.True(f.IsDisposed)
        Assert.False(Module1.modAccesoAutorizado)
        Assert.Empty(Application.OpenForms.Cast(Of Form)().Where(Function(x) TypeOf x Is frmKio_Web OrElse TypeOf x Is frmKio_1Rfc))
    End Sub

End Class
