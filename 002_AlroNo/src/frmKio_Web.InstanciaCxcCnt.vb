' Loads settings from the point-of-sale parameter row and a client's tax record into shared form
' fields, and runs the weekly credit-note billing job. Leer_Suc, Leer_InstanciaCxc and
' Leer_InstanciaCnt each open cnnBDPdv, read the PdvPrm row keyed "0001", copy chosen columns into
' fields, and then close and dispose the connection. Leer_RfcCli instead reads through cnnBDRFC2,
' which the caller must already have open. IniciaProceso_semanal starts BGWFacSem and pumps
' messages until it finishes, and the worker's events drive PB1 and the start and end log entries.
' Most errors reach the log through strMsgLog and Grabar_ErrLog.
Imports ZXing
Imports System.Web
Imports System.Threading
Imports System.Text
Imports ControlTextBoxString
Imports ControlTextBoxStringNup
Imports System.Convert
Imports System.Web.HttpUtility
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Net.Mail
Imports System.IO.Compression
Imports System.Xml.Serialization
Imports ZipForge
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports System.Data

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    Private Sub Leer_Suc()
        Try
            ' bolExiste turns True only when a PdvPrm row was read, and mSuc falls back to "000"
            ' when there is no row or column 34 cannot be read as a string.
            bolExiste = False
            mSuc = "000"


            cnnBDPdv.ConnectionString = modstrcnnBDPdv & ";Connect Timeout=5"
            cnnBDPdv.Open()

            strPdv = "SELECT * FROM PdvPrm WHERE PdvPrm_Cve = " & PreparaStr("0001")
            cmdPdv = New SqlClient.SqlCommand(strPdv, cnnBDPdv)
            dapPdv.SelectCommand = New SqlClient.SqlCommand(strPdv, cnnBDPdv)
            darPdv = cmdPdv.ExecuteReader()

            If darPdv.HasRows Then
                If darPdv.Read() Then
                    Try
                        mSuc = darPdv.GetString(34)
                    Catch ex As Exception
                        mSuc = "000"
                    End Try
                    bolExiste = True
                End If
            End If

        Catch ex As Exception
            strMsgLog = "Leer_Suc - " & ex.Message
            Grabar_ErrLog()
        Finally
            ' Closing the connection also ends the open darPdv reader, so each call can reopen
            ' cnnBDPdv from scratch.
            cmdPdv.Dispose()
            dapPdv.Dispose()
            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Does not open or close cnnBDRFC2, so the caller must open it before this runs. strFacSem is
    ''' not reset here, so it keeps its previous value when no client row is found.
    ''' </summary>
    Private Sub Leer_RfcCli()
        strRfc = ""
        Try
            bolExisteRegistro = False
            bolExisteCli = False

            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = @Cli"
            cmdClientes = New SqlClient.SqlCommand(strClientes, cnnBDRFC2)
            ' A Nothing client key is sent as an empty string, which matches no client instead of
            ' raising an error.
            cmdClientes.Parameters.AddWithValue("@Cli", If(strCveCli, ""))
            dapClientes.SelectCommand = New SqlClient.SqlCommand(strClientes, cnnBDRFC2)
            dapClientes.SelectCommand.Parameters.AddWithValue("@Cli", If(strCveCli, ""))
            darClientes = cmdClientes.ExecuteReader()

            If darClientes.HasRows Then
                If darClientes.Read() Then
                    Try
                        strRfc = darClientes.GetString(1).Trim
                    Catch ex As Exception
                        strRfc = ""
                    End Try

                    Try
                        strFacSem = darClientes.GetString(13).Trim
                        ' Only the first character of column 13 is kept, and "0" is used when that
                        ' column cannot be read.
                        strFacSem = Mid(strFacSem, 1, 1)
                    Catch ex As Exception
                        strFacSem = "0"
                    End Try
                End If
            End If

        Catch ex As Exception
            ' The message box is skipped when mMet is 1, and the error is logged in every case.
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Leer_RfcCli - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()
        End Try
    End Sub

    Private Sub Leer_InstanciaCxc()
        Try
            cnnBDPdv.ConnectionString = modstrcnnBDPdv & ";Connect Timeout=5"
            cnnBDPdv.Open()

            strPdv = "SELECT * FROM PdvPrm WHERE PdvPrm_Cve = " & PreparaStr("0001")
            cmdPdv = New SqlClient.SqlCommand(strPdv, cnnBDPdv)
            dapPdv.SelectCommand = New SqlClient.SqlCommand(strPdv, cnnBDPdv)
            darPdv = cmdPdv.ExecuteReader()

            If darPdv.HasRows Then
                If darPdv.Read() Then
                    Try
                        mSvrOpe = darPdv.GetString(49).Trim
                    Catch ex As Exception
                        mSvrOpe = ""
                    End Try

                    Try
                        mSvrCxc = darPdv.GetString(69).Trim
                    Catch ex As Exception
                        mSvrCxc = ""
                    End Try

                    Try
                        mVecLic = darPdv.GetString(75)
                    Catch ex As Exception
                        ' The default is 90 spaces, which gives 15 blank six-character slots, so
                        ' every slot read below trims to an empty string.
                        mVecLic = StrDup(90, " ")
                    End Try

                    ' Slot intI occupies characters 6*(intI-1)+1 through +6 of mVecLic. Only case
                    ' 4 (characters 19-24) and case 6 (characters 31-36) store anything here. The
                    ' other cases, and 2, which has no case, do nothing. Case 0 is never reached
                    ' because the loop starts at 1.
                    For intI = 1 To 11
                        Select Case intI
                            Case 0, 1, 8, 9
                            Case 3 've
                            Case 4 'ope
                                Try
                                    ' Mid does not fail past the end of the string. A vector
                                    ' shorter than 19 characters yields an empty strLicOpe rather
                                    ' than an exception.
                                    strLicOpe = Mid(mVecLic, 6 * (intI - 1) + 1, 6).Trim
                                Catch ex As Exception
                                    strLicOpe = ""
                                End Try
                            Case 5 'fac
                            Case 6 'cxc
                                Try
                                    strLicCxc = Mid(mVecLic, 6 * (intI - 1) + 1, 6).Trim
                                Catch ex As Exception
                                    strLicCxc = ""
                                End Try
                            Case 7 'vpl
                            Case 10
                            Case 11
                        End Select
                    Next
                End If
            End If

        Catch ex As Exception
            strMsgLog = "Leer_InstanciaCxc - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdPdv.Dispose()
            dapPdv.Dispose()
            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try
    End Sub

    Private Sub Leer_InstanciaCnt()
        Try
            cnnBDPdv.ConnectionString = modstrcnnBDPdv & ";Connect Timeout=5"
            cnnBDPdv.Open()

            strPdv = "SELECT * FROM PdvPrm WHERE PdvPrm_Cve = " & PreparaStr("0001")
            cmdPdv = New SqlClient.SqlCommand(strPdv, cnnBDPdv)
            dapPdv.SelectCommand = New SqlClient.SqlCommand(strPdv, cnnBDPdv)
            darPdv = cmdPdv.ExecuteReader()

            If darPdv.HasRows Then
                If darPdv.Read() Then
                    Try
                        mSvrCnt = darPdv.GetString(92).Trim
                    Catch ex As Exception
                        mSvrCnt = ""
                    End Try

                    Try
                        mVecLic = darPdv.GetString(75)
                    Catch ex As Exception
                        mVecLic = StrDup(90, " ")
                    End Try

                    ' Only case 11 stores a value. It reads slot 11, characters 61-66 (6*10+1 =
                    ' 61), into strLicCnt.
                    For intI = 1 To 11
                        Select Case intI
                            Case 0, 1, 8, 9
                            Case 3 've
                            Case 4 'ope
                            Case 5 'fac
                            Case 6 'cxc
                            Case 7 'vpl
                            Case 10
                            Case 11
                                Try
                                    strLicCnt = Mid(mVecLic, 6 * (intI - 1) + 1, 6).Trim
                                Catch ex As Exception
                                    strLicCnt = ""
                                End Try

                        End Select
                    Next

                End If
            End If
        Catch ex As Exception
            ' Unlike the other readers, this one logs directly with level 0 and does not go
            ' through strMsgLog and Grabar_ErrLog.
            Grabar_Bitacoras("Error en Leer_InstanciaCxc - " & ex.Message, 0)
        Finally
            cmdPdv.Dispose()
            dapPdv.Dispose()
            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Writes whatever strMsgLog currently holds at level 1, so callers assign strMsgLog first.
    ''' </summary>
    Private Sub Grabar_ErrLog()
        Grabar_Bitacoras(strMsgLog, 1)
    End Sub

    Private Sub PictureBox6_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox6.Click

        MessageBox.Show("BDPdv  -  " & mInstPdv & vbCr & vbCr _
         & strSvrOpe & "  -  " & mSvrOpe & vbCr & vbCr _
         & strSvrCxc & "  -  " & mSvrCxc & vbCr & vbCr _
         & modstrBDRFC & "  -  " & modSvrSql, "Conexiones. BD e Instancia")

    End Sub

    ''' <summary>
    ''' The IsBusy guard makes a second call return at once while a run is active, including calls
    ''' that come in through the DoEvents loop below.
    ''' </summary>
    Private Sub IniciaProceso_semanal()
        If BGWFacSem.IsBusy Then
            Return
        End If

        If mRangoFechaSem = True Then 'manual
            strMsgLog = "Inicia proceso facturacion de notas a credito manual."
        Else 'modoautomatico
            strMsgLog = "Inicia proceso facturacion de notas a credito automatico."
        End If


        ' The start message goes both to lstFacSemMsg and to the log.
        lstFacSemMsg.Add(strMsgLog)
        Grabar_ErrLog()

        BGWFacSem.WorkerReportsProgress = True
        PB1.Visible = True
        BGWFacSem.RunWorkerAsync()
        ' Blocks the caller until the job ends while still pumping messages. The grdCardex.Invoke
        ' call in DoWork needs this pumping to run, and so do the ProgressChanged and
        ' RunWorkerCompleted events.
        While BGWFacSem.IsBusy = True
            Application.DoEvents()
        End While

    End Sub

    ''' <summary>
    ''' The job rebinds and moves grdCardex and sets PB1 and the labels, so it runs on the window's
    ''' thread, which the DoEvents loop of IniciaProceso_semanal keeps pumping. It is sent there
    ''' through grdCardex, as ActualizarGrid does: the unattended run starts in the Load, while
    ''' the form's own window is still being made, when Me.Invoke would run it on this thread.
    ''' Progress reaches the UI through ProgressChanged.
    ''' </summary>
    Private Sub BGWFacSem_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGWFacSem.DoWork

        ' mUseBdPdvVentas selects Proceso_SemanalV2, and otherwise Proceso_Semanal runs.
        grdCardex.Invoke(New MethodInvoker(Sub()
                                               If mUseBdPdvVentas Then
                                                   Proceso_SemanalV2()
                                               Else
                                                   Proceso_Semanal()
                                               End If
                                           End Sub))

    End Sub

    Private Sub BGWFacSem_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWFacSem.ProgressChanged
        Dim porcentaje As Integer = e.ProgressPercentage

        ' Clamps the reported percentage into the range 0 to PB1.Maximum before assigning it. For
        ' example, with Maximum 100, a report of 130 shows 100 and -5 shows 0.
        If porcentaje < 0 Then
            porcentaje = 0
        End If

        If porcentaje >= PB1.Maximum Then
            porcentaje = PB1.Maximum
        End If

        PB1.Value = porcentaje

        Try
            ' The status window is updated only in manual mode, and any exception it raises is
            ' ignored so that progress display never stops the job.
            If mRangoFechaSem = True Then
                frmCalculando.ShowStatus(pb1Msg)
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BGWFacSem_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWFacSem.RunWorkerCompleted
        ' frmCalculando is hidden only in manual mode, matching the status updates shown in
        ' ProgressChanged.
        If mRangoFechaSem = True Then
            frmCalculando.Hide()
        End If

        PB1.Visible = False

        If mRangoFechaSem = True Then
            strMsgLog = "Fin proceso semanal manual."
        Else 'modoautomatico
            strMsgLog = "Fin proceso semanal automatico."
        End If

        ' The end message is recorded in the same two places as the start message, so lstFacSemMsg
        ' holds a start and end pair for each completed run.
        lstFacSemMsg.Add(strMsgLog)
        Grabar_ErrLog()

    End Sub

End Class
