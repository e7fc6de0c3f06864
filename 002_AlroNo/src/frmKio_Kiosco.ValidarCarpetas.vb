' Makes sure the SierraDocs folder trees exist and checks the database connection and this
' machine's license for the kiosk form, working through shared form fields rather than parameters.
' The two folder routines build each path from the first two characters of the current directory
' (the drive, such as "C:"). When modCnx is 1, they also build the same tree on the "c" share of
' the host named by modNomSvrSql. Every folder step writes into the shared strPath and swallows
' creation errors, so a missing folder surfaces only later, when something tries to use it. The
' license routine sets BolExisteLicPc, and the connection probe returns an error text that is
' empty on success.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Management
Imports System.IO

Imports System.Security.Cryptography.X509Certificates
Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ensures SierraDocs and SierraDocs\BitMaps exist on the current drive, and, when modCnx is 1,
    ''' under the server share as well. strPath is overwritten at every step, so after the call it
    ''' holds the last path tried: the server BitMaps path when modCnx is 1, otherwise the local
    ''' one. Nothing is returned, and a failed creation leaves no trace.
    ''' </summary>
    Private Sub Validar_CarpetaBItmaps()

        ' Mid(CurDir(), 1, 2) keeps only the drive letter and colon. For example, a current
        ' directory of "D:\Apps\Kiosco" gives "D:\SierraDocs".
        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs"
        ' The existence check skips the call when the folder is already there.
        ' Directory.CreateDirectory would also create any missing parent folders itself, so the
        ' parent-then-child order is not strictly required for creation to succeed.
        If Directory.Exists(strPath) = False Then
            Try
                ' The empty Catch discards the error, such as denied access or an unavailable
                ' drive, and the routine carries on with the next folder.
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\BitMaps"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If


        ' The same drive-relative tree is built again for modCnx 0 and 2. Value 1 targets the SQL
        ' server host, and any other value adds nothing beyond the local folders above.
        Select Case modCnx
            Case 0, 2
                ' These folders were just handled above, so for modCnx 0 or 2 these checks
                ' normally find them present and create nothing.
                strPath = Mid(CurDir(), 1, 2) & "\SierraDocs"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\BitMaps"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

            Case 1
                ' A UNC path to the "c" share of the server. For example, modNomSvrSql = "SRV01"
                ' gives "\\SRV01\c\SierraDocs", and the process needs write access to that share.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\BitMaps"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Builds the electronic-document folder tree on the current drive: FE\Ventas, FE\Compras and
    ''' Varios with their subfolders, some split by modAno. When modCnx is 1, it builds a similar
    ''' tree under the server share. Each folder is tested and created on its own, so one failure
    ''' does not stop the rest. If modAno is empty, the year-suffixed paths end in a backslash and
    ''' resolve to their parent folders.
    ''' </summary>
    Private Sub Validar_CarpetaFe()
        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Cer"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Cer\Pac"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Fiel"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Sum"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Cfd"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        ' modAno is appended as a per-year subfolder, so documents are grouped under Cfd\<modAno>.
        ' When modAno changes, a new folder is created on the next call.
        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Cfd\" & modAno
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Pdf"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Pdf\" & modAno
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If


        ' Imce exists only under Ventas, and locally it also gets a modAno subfolder.
        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Imce"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If


        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Imce\" & modAno
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If


        ' Compras holds Cer, Cfd and Pdf, and locally it has no Cer\Pac, Fiel or Sum subfolders.
        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Compras"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Compras\Cer"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Compras\Cfd"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Compras\Cfd\" & modAno
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Compras\Pdf"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Compras\Pdf\" & modAno
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        ' Varios with ResultadoRfc and ResultadoMail sits beside FE, directly under SierraDocs.
        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\Varios"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\Varios\ResultadoRfc"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\Varios\ResultadoMail"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If


        Select Case modCnx
            ' Nothing more is needed for 0 and 2, because the local tree above is always built
            ' whatever modCnx holds.
            Case 0, 2
            Case 1
                ' This mirrors the local tree on the server share, using the same path layout but
                ' rooted at \\<modNomSvrSql>\c.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Cer"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Cer\Pac"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Fiel"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Sum"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Cfd"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Cfd\" & modAno
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Pdf"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If


                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Pdf\" & modAno
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                ' On the share, Imce gets no modAno subfolder, unlike the local tree.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Imce"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Compras"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Compras\Cer"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                ' On the share, Compras also gets Cer\Pac, which the local tree does not create.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Compras\Cer\Pac"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Compras\Cfd"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If


                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Compras\Cfd\" & modAno
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Compras\Pdf"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Compras\Pdf\" & modAno
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If


                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\Varios"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\Varios\ResultadoRfc"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If
                ' This is the last step for modCnx 1, so strPath ends up holding this server path
                ' when the routine returns.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\Varios\ResultadoMail"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Tests whether the connection held in cnnBDSEG can be opened with modstrCnnBDSEG. It returns
    ''' an empty string on success, or when the connection is already open, and the exception
    ''' message on failure. The optional parameters are not read by the body.
    ''' </summary>
    Function PruebaConexion_BDSeg(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String

        ' An already open connection is left alone and counts as success, so the connection string
        ' is only replaced while the connection is not open.
        If Not cnnBDSEG.State = ConnectionState.Open Then


            Try
                ' The connection string always comes from the shared modstrCnnBDSEG and is
                ' assigned just before opening.
                cnnBDSEG.ConnectionString = modstrCnnBDSEG
                cnnBDSEG.Open()
                ' The Return value is fixed here, but the Finally block below still runs before
                ' control leaves the function.
                Return ""

            Catch ex As Exception
                ' Chr(13) puts the database name on its own line in the error dialog, so the user
                ' sees the message before the caller receives ex.Message.
                MessageBox.Show("No puede abrir la Base de Datos " & Chr(13) & cnnBDSEG.Database, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ex.Message
            Finally
                ' Runs after both the success and the failure path, so the probe never leaves the
                ' connection open. Callers must open it again when they need it.
                cnnBDSEG.Close()
                cnnBDSEG.Dispose()
            End Try
        End If

        ' Reached only when the connection was already open at entry.
        Return ""
    End Function


    ''' <summary>
    ''' Sets BolExisteLicPc to True when mLicPc matches one of the entries 1 to 10 in modLicMacAdr,
    ''' checked after each of up to two calls that run before the comparisons. It ends with False
    ''' when neither pass finds a match.
    ''' </summary>
    Private Sub Leer_mLicPc()

        ' Starts from False so that a result left over from an earlier call cannot carry into this
        ' one.
        BolExisteLicPc = False

        ' With modCnx equal to 1, the license is accepted at once, and no address lookup or
        ' comparison is done.
        If modCnx = 1 Then
            BolExisteLicPc = True
            Exit Sub
        End If

        ' This call runs before the loop, so modLicMacAdr is read only after it returns.
        claLicMacAdr.Licencia_MacAdr()

        ' Only indexes 1 through 10 are compared, and the first match ends the routine. Index 0,
        ' if the array has one, is never checked.
        For intI = 1 To 10
            If modLicMacAdr(intI) = mLicPc Then
                BolExisteLicPc = True
                Exit Sub
            End If
        Next intI

        ' The comparison is against the string "6". If strVerSO holds text such as "6.1", it
        ' compares as greater and the second pass runs, while "5.1" skips it.
        If strVerSO >= "6" Then
            ' The second lookup runs only when the first pass found no match. The same ten entries
            ' of modLicMacAdr are then compared again, after this call has run.
            claLicMacAdrVista.Licencia_MacAdrVista()

            For intI = 1 To 10
                If modLicMacAdr(intI) = mLicPc Then
                    BolExisteLicPc = True
                    Exit Sub
                End If
            Next intI

        End If

    End Sub

End Class
