' Appends timestamped lines to one of two log files in a SierraDocs folder on the current drive,
' rotating a file into numbered backups once it reaches 10 MB. Grabar_Bitacoras takes a lock,
' creates the folder, picks the file and calls EnsureLogRotation before each write. Every error is
' swallowed, so logging never interrupts the caller.
Imports System.IO
Imports System.Text

Module ModuleBitacorasLogger
    ''' <summary>
    ''' Mid takes the first two characters of the current directory, so "C:\App" gives
    ''' "C:\SierraDocs".
    ''' </summary>
    Private ReadOnly _logRoot As String = Mid(CurDir(), 1, 2) & "\SierraDocs"
    Private ReadOnly _logNameKio As String = "Bitacora_Kio.log"
    Private ReadOnly _logNameRfc As String = "Bitacora_Rfc.log"
    Private ReadOnly _maxBytes As Long = 10 * 1024 * 1024 ' 10 MB
    Private ReadOnly _maxBackups As Integer = 10
    Private ReadOnly _sync As New Object()

    Public Sub Grabar_Bitacoras(strMsgLog As String, Optional system As Integer = 0)
        Try
            SyncLock _sync
                If Not Directory.Exists(_logRoot) Then Directory.CreateDirectory(_logRoot)

                Dim logName As String = "Bitacora_Rfc.log"
                ' Zero selects the Rfc file and any other value selects the Kio file.
                If system = 0 Then
                    logName = _logNameRfc
                Else
                    ' 1 para kio
                    logName = _logNameKio
                End If
                Dim fullPath As String = Path.Combine(_logRoot, logName)

                ' Rotar si excede tamaño
                EnsureLogRotation(fullPath, _maxBytes, _maxBackups)

                ' The month abbreviation is upper-cased, and two spaces separate the date, the
                ' time and the message.
                Dim line As String = Format(Now, "dd-MMM-yyyy  HH:mm:ss  ").ToUpper() & strMsgLog

                ' FileShare.Read: otros pueden leer mientras escribes
                Using fs As New FileStream(fullPath, FileMode.Append, FileAccess.Write, FileShare.Read)
                    Using sw As New StreamWriter(fs, Encoding.UTF8)
                        sw.WriteLine(line)
                        sw.Flush() ' asegura persistencia inmediata
                    End Using
                End Using
            End SyncLock
        Catch
            ' Silencioso por diseño
        End Try
    End Sub

    Private Sub EnsureLogRotation(basePath As String, maxBytes As Long, maxFiles As Integer)
        Try
            Dim fi As New FileInfo(basePath)
            ' Backups are shifted from the highest index down so none is overwritten: with 10
            ' files, .9 goes to .10 after the old .10 is deleted, and so on down to .1 going to
            ' .2, which leaves at most ten backups.
            If fi.Exists AndAlso fi.Length >= maxBytes Then
                ' Desplazar: bitacora.n-1 -> n
                For i As Integer = maxFiles - 1 To 1 Step -1
                    Dim src As String = basePath & "." & i.ToString()
                    Dim dst As String = basePath & "." & (i + 1).ToString()
                    If File.Exists(dst) Then
                        Try
                            File.Delete(dst)
                        Catch
                        End Try
                    End If
                    If File.Exists(src) Then
                        Try
                            File.Move(src, dst)
                        Catch
                        End Try
                    End If
                Next

                ' Mover bitacora.log -> bitacora.log.1
                Dim first As String = basePath & ".1"
                If File.Exists(first) Then
                    Try
                        File.Delete(first)
                    Catch
                    End Try
                End If
                Try
                    File.Move(basePath, first)
                Catch
                    ' Si el archivo está temporalmente bloqueado
                    Try
                        ' If the move fails, truncating empties the file so it restarts from zero,
                        ' and its contents are lost.
                        Using fs As New FileStream(basePath, FileMode.Truncate, FileAccess.Write, FileShare.Read)
                        End Using
                    Catch
                    End Try
                End Try
                ' Abrimos en Append y crece desde cero
            End If
        Catch
            ' No interrumpimos el flujo
        End Try
    End Sub
End Module
