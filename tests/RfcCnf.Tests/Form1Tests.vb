Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' 001's jobs through Form1 itself. The form reads and writes Mid(CurDir, 1, 2) & "\SierraDocs\...":
''' the tests work in the folder /R, so (with MONO_IOMAP=all) the files live in /R/SierraDocs.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private Const Trabajo As String = "/R"
    Private Const Docs As String = "/R/SierraDocs"
    ''' <summary>
    ''' The working directory is captured when the instance is built, so Dispose can put it back.
    ''' xUnit builds a new instance for each test, so each test restores what it found.
    ''' </summary>
    Private ReadOnly carpetaAnterior As String = Directory.GetCurrentDirectory()
    ''' <summary>
    ''' Field initializers run before the constructor body creates the folders. These two flags
    ''' therefore record whether each folder already existed, and Dispose removes only folders this
    ''' instance made.
    ''' </summary>
    Private ReadOnly trabajoCreado As Boolean = Not Directory.Exists(Trabajo)
    Private ReadOnly docsCreado As Boolean = Not Directory.Exists(Docs)
    Private ReadOnly archivos As String() = {"InstPdv.txt", "InstLoc.txt", "InstRfc.txt"}

    Public Sub New()
        ' The folder is created before any deletes. File.Delete needs the folder to exist but does
        ' not fail when the file itself is missing.
        Directory.CreateDirectory(Docs)
        ' Every test starts with none of the three files, so a test writes only the files it needs
        ' and the rest are absent.
        For Each a In archivos
            File.Delete(Path.Combine(Docs, a))
        Next
        ' The working directory is switched last, after the folder is ready, because the form
        ' builds its paths from CurDir.
        Directory.SetCurrentDirectory(Trabajo)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The old directory is restored first, so /R is no longer the current directory when it
        ' may be deleted below.
        Directory.SetCurrentDirectory(carpetaAnterior)
        ' The files are removed before the folders because Directory.Delete without recursion
        ' needs an empty folder.
        For Each a In archivos
            File.Delete(Path.Combine(Docs, a))
        Next
        If docsCreado Then Directory.Delete(Docs)
        If trabajoCreado Then Directory.Delete(Trabajo)
    End Sub

    Private Shared Sub Escribir(nombre As String, texto As String)
        File.WriteAllText(Path.Combine(Docs, nombre), texto)
    End Sub

    Private Shared Function Leer(nombre As String) As String
        Return File.ReadAllText(Path.Combine(Docs, nombre))
    End Function

    ''' <summary>A control of the form by its designer name (the fields are Friend).</summary>
    Private Shared Function Ctl(Of T)(f As Form, nombre As String) As T
        ' Uses GetProperty with NonPublic so Friend members are found. An unknown name makes
        ' GetProperty return Nothing, and the GetValue call then throws.
        Return CType(f.GetType().GetProperty(nombre, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f), T)
    End Function

    Private Shared Function Abrir() As RfcCnf.Form1
        Dim f As New RfcCnf.Form1
        ' Show raises the form's Load handler, which reads the files. DoEvents drains pending
        ' messages so the controls are settled before the asserts.
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Clicks Guardar. Its MessageBox would wait for a user, so a timer on the same message loop
    ''' closes it and returns its caption.
    ''' </summary>
    Private Shared Function Guardar(f As Form) As String
        ' LastOrDefault keeps the caption of the last box closed, or Nothing if no box appeared.
        Return Pruebas.Cerrando(f, Sub() Ctl(Of ToolStripButton)(f, "GuardarToolStripButton").PerformClick()).LastOrDefault()
    End Function

    Private Shared Sub CedisActivos(f As Form, activos As Boolean)
        For Each nombre In {"txtInstCedis", "txtLicCedis", "txtSucRfc", "Label3", "Label5", "Label6"}
            ' The control name is passed as the message so a failure shows which of the six
            ' controls is wrong.
            Assert.True(Ctl(Of Control)(f, nombre).Enabled = activos, nombre)
        Next
    End Sub

    <Fact>
    Public Sub Load_MuestraLasInstancias_LicenciaYSucursalRellenas()
        Escribir("InstPdv.txt", "SRVPDV\SQL" & vbCrLf)
        ' Padded with spaces to check trimming. InstRfc holds instance, license and branch on
        ' three lines, and the asserts expect "42" as "000042" (six digits) and "7" as "007"
        ' (three digits).
        Escribir("InstLoc.txt", "  SRVLOC  " & vbCrLf)
        Escribir("InstRfc.txt", "SRVCEDIS" & vbCrLf & "42" & vbCrLf & "7" & vbCrLf)
        Dim f = Abrir()
        Try
            Assert.Equal("SRVPDV\SQL", Ctl(Of TextBox)(f, "txtInstPdv").Text)
            Assert.Equal("SRVLOC", Ctl(Of TextBox)(f, "txtInstLoc").Text)
            Assert.Equal("SRVCEDIS", Ctl(Of TextBox)(f, "txtInstCedis").Text)
            Assert.Equal("000042", Ctl(Of TextBox)(f, "txtLicCedis").Text)
            Assert.Equal("007", Ctl(Of TextBox)(f, "txtSucRfc").Text)
            CedisActivos(f, True)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Load_SinInstancias_MuestraLocal_YCedisInactivos()
        ' InstLoc and InstRfc were deleted by the constructor. An empty InstPdv and a missing
        ' InstLoc both show "(Local)", and a missing InstRfc leaves the CEDIS fields disabled.
        Escribir("InstPdv.txt", "")
        Dim f = Abrir()
        Try
            Assert.Equal("(Local)", Ctl(Of TextBox)(f, "txtInstPdv").Text)
            Assert.Equal("(Local)", Ctl(Of TextBox)(f, "txtInstLoc").Text)
            CedisActivos(f, False)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Guardar_EscribeLasInstancias()
        ' InstRfc must exist so the CEDIS fields are enabled; otherwise saving would drop their
        ' values.
        Escribir("InstRfc.txt", "SRVCEDIS" & vbCrLf & "42" & vbCrLf & "7" & vbCrLf)
        Dim f = Abrir()
        Ctl(Of TextBox)(f, "txtInstPdv").Text = "PDV1"
        Ctl(Of TextBox)(f, "txtInstLoc").Text = "LOC1"
        Ctl(Of TextBox)(f, "txtInstCedis").Text = "CEDIS2"
        Ctl(Of TextBox)(f, "txtLicCedis").Text = "15"
        Ctl(Of TextBox)(f, "txtSucRfc").Text = "3"
        ' A successful save shows "Autorizado.." and disposes the form, so this test has no
        ' Finally Close.
        Assert.Equal("Autorizado..", Guardar(f))
        Assert.True(f.IsDisposed)
        ' ReadAllText must match exactly, so the instances are written without a trailing line
        ' break.
        Assert.Equal("PDV1", Leer("InstPdv.txt"))
        Assert.Equal("LOC1", Leer("InstLoc.txt"))
        ' The saved license and branch are padded again: "15" becomes "000015" and "3" becomes
        ' "003".
        Assert.Equal({"CEDIS2", "000015", "003"}, File.ReadAllLines(Path.Combine(Docs, "InstRfc.txt")))
    End Sub

    <Fact>
    Public Sub Guardar_BorraInstRfc_ConCedisInactivosOEnBlanco()
        For Each caso In {"inactivos", "en blanco"}
            Escribir("InstRfc.txt", "SRVCEDIS" & vbCrLf & "42" & vbCrLf & "7" & vbCrLf)
            Dim f = Abrir()
            If caso = "inactivos" Then
                ' Disabling only the instance box is enough for the save to delete InstRfc.
                Ctl(Of TextBox)(f, "txtInstCedis").Enabled = False
            Else
                Ctl(Of TextBox)(f, "txtInstCedis").Text = ""
            End If
            Guardar(f)
            Assert.False(File.Exists(Path.Combine(Docs, "InstRfc.txt")), caso)
        Next
    End Sub

    <Fact>
    Public Sub Nuevo_InactivaLosCamposCedis()
        Escribir("InstRfc.txt", "SRVCEDIS" & vbCrLf & "42" & vbCrLf & "7" & vbCrLf)
        Dim f = Abrir()
        Try
            CedisActivos(f, True)
            Ctl(Of ToolStripButton)(f, "NuevoToolStripButton").PerformClick()
            CedisActivos(f, False)
            ' Nuevo disables the CEDIS fields but keeps their text.
            Assert.Equal("SRVCEDIS", Ctl(Of TextBox)(f, "txtInstCedis").Text)
        Finally
            f.Close()
        End Try
    End Sub
End Class
