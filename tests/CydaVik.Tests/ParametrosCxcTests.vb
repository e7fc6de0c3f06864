Imports Xunit
Imports CydaVik

''' <summary>
''' Parámetros' accounts-receivable jobs (frmRfc_MantParametros and its CxC parameters,
''' FrmRfc_MantParametrosCxC), each run through its own button and BackgroundWorker on a BDCxc
''' with no documents yet: the confirmation is answered OK and the job's own "nothing to do"
''' message shows. Behind the licence, as MenuPrincipalTests; it works in /V.
''' </summary>
Public Class ParametrosCxcTests
    Inherits EnUnidad
    Implements IClassFixture(Of BasesCydaVik)

    Public Sub New(bases As BasesCydaVik)
        MyBase.New("/V", borrar:=False)
        AddHandler Application.ThreadException, alError
    End Sub

    Private ReadOnly alError As Threading.ThreadExceptionEventHandler = Sub(s, e) avisos.Add(e.Exception.ToString())

    Public Overrides Sub Dispose()
        RemoveHandler Application.ThreadException, alError
        MyBase.Dispose()
    End Sub

    ''' <summary>Message boxes are answered OK (their text kept in avisos); one that is not the
    ''' window thread's (shown from a worker, racing the window's loop and timers under Mono) is
    ''' noted.</summary>
    Protected Overrides Sub Responder(ventana As Form)
        If ventana.InvokeRequired Then avisos.Add("fuera del hilo de la ventana")
        Dim ok = Botones(ventana).FirstOrDefault(Function(b) {"OK", "Aceptar"}.Contains(b.Text.Replace("&", "")))
        If ok IsNot Nothing Then ok.PerformClick() Else ventana.Close()
    End Sub

    ''' <summary>
    ''' Actualizar agentes (Parámetros and its CxC parameters), Facturas a CxC and Nombres de
    ''' clientes: each job says there is nothing to update, and the CxC window's jobs then say
    ''' how many documents they updated.
    ''' </summary>
    <Fact>
    Public Sub TrabajosCxc_MuestranSusMensajes()
        MenuPrincipalTests.DetrasDeLaLicencia()
        Dim errores As New List(Of String)
        Using menu As New FrmRfc_MenuPrincipal
            MenuPrincipalTests.PreparaMenu(menu, errores)
        End Using
        Assert.Empty(errores)
        Using f As New frmRfc_MantParametros
            Abrir(f)
            Privado(f, "BtnActAgeCxc_Click", f, EventArgs.Empty)
        End Using
        Using f As New FrmRfc_MantParametrosCxC
            Abrir(f)
            For Each boton In {"BtnActAgeCxc_Click", "BtnFacToCxcDoc_Click", "BtnCxcCliNom_Click"}
                Privado(f, boton, f, EventArgs.Empty)
            Next
        End Using
        Dim esperados = {"No hay documentos en cuentas por cobrar para actualizar", "No hay documentos en cuentas por cobrar para actualizar",
                         "Se actualizaron 0 documentos en Cxc", "No hay notas facturadas.", "Se actualizaron 0 documentos en Cxc",
                         "No hay notas facturadas.", "Se actualizaron 0 documentos en Cxc"}
        Dim mensajes = avisos.Where(Function(a) Not a.StartsWith("Deseas")).ToList()
        Assert.True(esperados.SequenceEqual(mensajes), String.Join(vbLf, avisos))
    End Sub
End Class
