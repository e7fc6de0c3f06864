Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection

''' <summary>
''' What the test projects share (this file is linked into each): the checkout's root and commands
''' run there, the SQL Server stand-in's databases, a form's private members and its windows. The
''' fixtures and test classes inherit it.
''' </summary>
Public Class Pruebas
    ''' <summary>The checkout's root: the folder of Suite.slnx above the tests' binaries.</summary>
    Public Shared Function Raiz() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(d.FullName, "Suite.slnx"))
            d = d.Parent
        Loop
        Return d.FullName
    End Function

    ''' <summary>Runs a shell command in the root with these environment variables; it must end
    ''' well. Gives what it wrote when leer.</summary>
    Public Shared Function Sh(comando As String, Optional entorno As Dictionary(Of String, String) = Nothing, Optional leer As Boolean = False) As String
        Dim inicio As New ProcessStartInfo("sh", "-c """ & comando.Replace("""", "\""") & """") With {.UseShellExecute = False, .WorkingDirectory = Raiz(), .RedirectStandardOutput = leer}
        If entorno IsNot Nothing Then
            For Each v In entorno
                inicio.EnvironmentVariables(v.Key) = v.Value
            Next
        End If
        Dim p = Process.Start(inicio)
        Dim salida = If(leer, p.StandardOutput.ReadToEnd().Trim(), Nothing)
        p.WaitForExit()
        If p.ExitCode <> 0 Then Throw New InvalidOperationException(comando & " failed: " & p.ExitCode)
        Return salida
    End Function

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

    Public Shared Function Tabla(bd As String, sql As String) As DataTable
        Dim dt As New DataTable
        Using dap As New SqlDataAdapter(sql, Cadena(bd))
            dap.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>Calls a form's own (private) routine or handler.</summary>
    Public Shared Function Privado(objeto As Object, nombre As String, ParamArray argumentos() As Object) As Object
        Return objeto.GetType().GetMethod(nombre, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(objeto, argumentos)
    End Function

    Public Shared Sub Campo(objeto As Object, nombre As String, valor As Object)
        objeto.GetType().GetField(nombre, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(objeto, valor)
    End Sub

    Public Shared Function Botones(c As Control) As IEnumerable(Of Button)
        Return c.Controls.OfType(Of Button)().Concat(c.Controls.Cast(Of Control)().SelectMany(Function(h) Botones(h)))
    End Function

    ''' <summary>
    ''' Runs accion (by default shows f) while a timer on the same message loop closes every other
    ''' window (a message box would wait for a user); gives their titles.
    ''' </summary>
    Public Shared Function Cerrando(f As Form, Optional accion As Action = Nothing) As List(Of String)
        Dim titulos As New List(Of String)
        Using reloj As New Timer With {.Interval = 100}
            AddHandler reloj.Tick,
                Sub()
                    For Each abierta As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        If abierta IsNot f Then
                            titulos.Add(abierta.Text)
                            abierta.Close()
                        End If
                    Next
                End Sub
            reloj.Start()
            If accion IsNot Nothing Then
                accion()
            Else
                f.Show()
                Application.DoEvents()
            End If
        End Using
        Return titulos
    End Function
End Class

''' <summary>
''' A test class that works in a drive folder as tools/start.sh runs a program there: its SierraDocs is
''' &lt;unidad&gt;/SierraDocs, its install folder (`programfiles`) &lt;unidad&gt;/Program Files, filled by
''' tools/programfiles.sh. The folder is made (anew if nueva) and made current; at the end the
''' previous folder and `programfiles` come back and the folder goes (unless borrar is False). The
''' timer cerrador, started by Abrir, answers the modal windows other than the forms under test
''' (Responder), their text kept in avisos.
''' </summary>
Public MustInherit Class EnUnidad
    Inherits Pruebas
    Implements IDisposable

    Private ReadOnly carpetaAnterior As String = Directory.GetCurrentDirectory()
    Private ReadOnly pfAnterior As String = Environment.GetEnvironmentVariable("programfiles")
    Private ReadOnly unidad As String
    Private ReadOnly borrar As Boolean
    Protected ReadOnly avisos As New List(Of String)
    Protected ReadOnly cerrador As New Timer With {.Interval = 200}
    Protected ReadOnly formas As New List(Of Form)

    Protected Sub New(unidad As String, Optional nueva As Boolean = False, Optional borrar As Boolean = True)
        Me.unidad = unidad
        Me.borrar = borrar
        If nueva AndAlso Directory.Exists(unidad) Then Directory.Delete(unidad, True)
        Directory.CreateDirectory(unidad & "/SierraDocs")
        Directory.CreateDirectory(unidad & "/Windows/System32")   ' as a Windows drive has it
        Environment.SetEnvironmentVariable("programfiles", Sh("cd " & unidad & " && sh " & Raiz() & "/tools/programfiles.sh", leer:=True))
        Directory.SetCurrentDirectory(unidad)
        AddHandler cerrador.Tick, Sub() Contestar()
    End Sub

    ''' <summary>What cerrador does each tick: answers the modal windows other than the forms under
    ''' test, their text kept in avisos.</summary>
    Protected Sub Contestar()
        For Each abierta As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not formas.Contains(abierta) AndAlso abierta.Modal Then
                Dim texto = abierta.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                avisos.Add(If(texto Is Nothing, abierta.GetType().Name & ": " & abierta.Text, CStr(texto.GetValue(abierta))))
                Responder(abierta)
            End If
        Next
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        cerrador.Dispose()
        Directory.SetCurrentDirectory(carpetaAnterior)
        Environment.SetEnvironmentVariable("programfiles", pfAnterior)
        If borrar Then
            Try
                Directory.Delete(unidad, True)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>Answers a modal window: closes it.</summary>
    Protected Overridable Sub Responder(ventana As Form)
        ventana.Close()
    End Sub

    ''' <summary>Shows a form under test; from then on cerrador answers the others.</summary>
    Protected Sub Abrir(f As Form)
        formas.Add(f)
        cerrador.Start()
        f.Show()
        Application.DoEvents()
    End Sub
End Class
