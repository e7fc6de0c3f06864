' Makes sure a fixed folder tree exists for the application's documents, and sets a Spanish month
' name from a stored month number. Validar_CarpetaFe always builds the tree under the root of the
' current drive. When modCnx is 1, it then builds a similar tree on the "c" share of the server
' named in modNomSvrSql. Every step reuses the strPath field. Nombre_Mes reads modMesOpe and
' writes modNomMes. Both methods work on shared module values such as modAno, modCnx,
' modNomSvrSql, modMesOpe and modNomMes, so those values must be set before either method is
' called.
Imports System.ServiceModel
Imports System.Security.Cryptography
Imports System.Convert
Imports System.IO
Partial Public Class FrmRfc_MenuPrincipal
    Inherits System.Windows.Forms.Form

#Region "Varibales Locales"
    ''' <summary>
    ''' Scratch path shared by every step of Validar_CarpetaFe. Each step overwrites it, so after
    ''' the method returns it holds only the last path that was tried.
    ''' </summary>
    Dim strPath As String
#End Region

#Region "Funciones y procedimientos Locales"
    ''' <summary>
    ''' Creates each folder in a fixed list, one at a time, with a parent always listed before its
    ''' children. A folder that already exists is left alone, so calling this method again is
    ''' harmless. A folder that cannot be created is skipped without notice, and the method moves on
    ''' to the next one. Year folders are named from modAno, so a new value there adds a new set of
    ''' year folders on the next call.
    ''' </summary>
    Private Sub Validar_CarpetaFe()
        ' Mid with start 1 and length 2 keeps the drive letter and colon of the working folder.
        ' For example, a working folder of "D:\Apps\Bin" gives "D:", so the tree is rooted at
        ' "D:\SierraDocs" no matter how deep the working folder is.
        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs"
        ' The existence check keeps this step from throwing when the folder is already there.
        If Not Directory.Exists(strPath) Then
            ' The empty Catch hides any failure here, such as missing rights or a bad drive. The
            ' later steps still run, and Directory.CreateDirectory also creates any missing parent
            ' folders on its own.
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        ' Only the local tree gets a Polizas folder; the server branch below has no such step.
        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\Polizas"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        ' FE is the root for the Ventas and Compras branches that follow.
        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        ' Cer is created before its Pac child on the next step. Later Ventas folders such as Fiel,
        ' Sum, Cfd, Pdf and Imce sit beside it.
        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\Cer"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\Cer\Pac"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\Fiel"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\Sum"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\Cfd"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        ' The value of modAno becomes one extra folder level. For example, if modAno holds "X",
        ' the result is "...\FE\Ventas\Cfd\X". Each new value of modAno therefore gets its own
        ' folder.
        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\Cfd\" + modAno
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        ' CfdRe and its year folder, and PdfRe and its year folder further down, exist only in the
        ' local tree.
        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\CfdRe"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\CfdRe\" + modAno
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\Pdf"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\Pdf\" + modAno
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        ' Bak sits inside the year folder under Pdf, so each year gets its own Bak. That is why it
        ' must come after the year folder in this list.
        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\Pdf\" + modAno + "\Bak"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\PdfRe"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\PdfRe\" + modAno
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\Imce"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        ' Locally, Imce also gets a year subfolder; the server branch creates Imce without one.
        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Ventas\Imce\" + modAno
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        ' The Compras branch mirrors part of Ventas: Cer, Cfd with a year folder, and Pdf with a
        ' year folder. Locally it has no Pac folder under Cer.
        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Compras"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Compras\Cer"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Compras\Cfd"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Compras\Cfd\" + modAno
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Compras\Pdf"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\FE\Compras\Pdf\" + modAno
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        ' Varios holds the ResultadoRfc and ResultadoMail folders, created in the next two steps.
        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\Varios"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\Varios\ResultadoRfc"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\Varios\ResultadoMail"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        ' modCnx decides whether the server copy of the tree is built. If it is any value other
        ' than 0, 1 or 2, no Case matches and the method just ends after the local tree.
        Select Case modCnx
            ' With 0 or 2, only the local tree is made and the method returns here.
            Case Is = 0
                Exit Sub
            Case Is = 2
                Exit Sub
            ' With 1, the tree is also built over a UNC path on the server named by modNomSvrSql.
            Case Is = 1
                ' The path goes through a share named "c" on that server. For example, if
                ' modNomSvrSql is "SRV01", the root is "\\SRV01\c\SierraDocs". If the share cannot
                ' be reached, every step below fails and is skipped without notice.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Cer"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                ' The server tree has Cer\Pac under Ventas, and further down also under Compras.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Cer\Pac"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Fiel"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Sum"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Cfd"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                ' The same modAno value names the year folders here as in the local tree, so both
                ' trees get matching year folders for Cfd and Pdf.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Cfd\" + modAno
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Pdf"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Pdf\" + modAno
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                ' As in the local tree, Bak is nested inside the Pdf year folder, so it comes
                ' after that folder.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Pdf\" + modAno + "\Bak"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                ' Here Imce has no year subfolder, and there are no Polizas, CfdRe or PdfRe
                ' folders, unlike the local tree.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\Imce"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Compras"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Compras\Cer"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                ' Compras\Cer\Pac exists only in the server tree.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Compras\Cer\Pac"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Compras\Cfd"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Compras\Cfd\" + modAno
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Compras\Pdf"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Compras\Pdf\" + modAno
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                ' The Varios branch closes the server tree, the same as in the local one.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\Varios"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\Varios\ResultadoRfc"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\Varios\ResultadoMail"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Sets modNomMes to the Spanish name of the month in modMesOpe. Months 1 through 12 map to
    ''' Enero through Diciembre. Any other number matches no Case, so modNomMes keeps whatever value
    ''' it had before.
    ''' </summary>
    Private Sub Nombre_Mes()
        ' Val reads the leading number in the text, so padded values work: "07" gives 7, which
        ' maps to "Julio". Text with no leading number gives 0, and a value such as "3.5" gives
        ' 3.5. Neither one matches a Case, so the month name is left unchanged.
        Select Case Val(modMesOpe)
            Case 1
                modNomMes = "Enero"
            Case 2
                modNomMes = "Febrero"
            Case 3
                modNomMes = "Marzo"
            Case 4
                modNomMes = "Abril"
            Case 5
                modNomMes = "Mayo"
            Case 6
                modNomMes = "Junio"
            Case 7
                modNomMes = "Julio"
            Case 8
                modNomMes = "Agosto"
            Case 9
                modNomMes = "Septiembre"
            Case 10
                modNomMes = "Octubre"
            Case 11
                modNomMes = "Noviembre"
            Case 12
                modNomMes = "Diciembre"
        End Select
    End Sub

#End Region

End Class
