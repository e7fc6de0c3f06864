' Lets a kiosk form turn a sale into an invoice: it fetches the sale data, checks the invoice date
' and month, picks a report and prints. Instalar_Venta gets order1.que into mstrPathRfc, either
' copied directly or unzipped from a backup archive, and sets bolErrTransf to show whether that
' worked. Traer_archivos writes its settings into five temp files through Crear_Temps, runs an
' external transfer program, and then clears the temp files. Most steps share form-level fields
' and the current directory, so calls must keep their order: later steps read names and paths that
' earlier steps set.
Imports System.Data.SqlClient
Imports dllActualizaBDRfc.embebido
Imports dllActualizaSsDat
Imports dllActualizaSsKey.embebido
Imports System.IO
Imports System.Environment


Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form

    Private Sub Imprimir_Factura()

        ' A separate connection is used only to read the latest invoice date. It is closed and
        ' disposed before any printing starts.
        cnnBDRfcFec.ConnectionString = modstrcnnBDRFC
        cnnBDRfcFec.Open()

        strFec = "SELECT MAX(RfcFacturas_Fecha) FROM RfcFacturas WHERE RfcFacturas_Tip = " & PreparaStr("F")
        cmdFec = New SqlClient.SqlCommand(strFec, cnnBDRfcFec)

        ' If no "F" rows exist, MAX returns NULL and CDate throws, so datFecha falls back to
        ' Today. In that case any back-dated invoice is refused.
        Try
            datFecha = CDate(cmdFec.ExecuteScalar)

        Catch ex As Exception

            datFecha = Today

        End Try

        cnnBDRfcFec.Close()
        cnnBDRfcFec.Dispose()

        ' Invoices may not be dated before the newest one on file. An earlier date, or a failed
        ' RFC check, exits here, which skips the cleanup and beep at the end.
        Select Case Me.dtpFecha.Value < datFecha.Date

            Case True

                MessageBox.Show("La fecha " & Me.dtpFecha.Value.ToShortDateString & " de la factura, es menor que " & vbCr & _
                                "la última fecha " & CStr(datFecha.Date.ToShortDateString) & " facturada." & vbCr & _
                                "no se permite facturar...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Me.txtClaveRfc.Focus()
                Exit Sub

            Case False

                ' The RFC is validated only when chkRfc is unchecked and character 18 of mVecRfc
                ' is not "1".
                If Not chkRfc.Checked Then

                    If Not Mid(mVecRfc, 18, 1) = "1" Then

                        If Not Validar_Rfc() Then

                            Me.txtClaveRfc.Focus()
                            Exit Sub

                        End If

                    End If

                End If

        End Select

        ' The current modMensaje is saved so the text from txtMsg applies to this print only. It
        ' is put back after printing.
        strMsgAnt = modMensaje
        modMensaje = txtMsg.Text.Trim


        ' The month must equal modMesOpe as two digits. For example, a March date gives "03".
        Select Case modMesOpe = Format(dtpFecha.Value.Month, "00").ToString

            Case True

                modDecIva = decIva
                modDecPorIva = decPorcIva
                ' A zero percentage defaults to 16, so later tax maths never uses 0.
                If modDecPorIva = 0 Then modDecPorIva = 16

                mLugExp = mLugExp.Trim
                modLugExp = mLugExp
                decTotSub = decSubtotal
                decTotTot = decTotal
                decPiv = decPorcIva
                decTotIva = decIva

                ' Report choice: if character 22 of mVecRfc is "1", the legend with the approval
                ' date is added and report 14 is used. Otherwise, if character 1 is "1", report 14
                ' is used without the legend. Otherwise report 3 is used.
                Select Case Mid(mVecRfc, 22, 1) = "1"

                    Case True

                        mLeyenda = "Este comprobante tendrá una vigencia de dos años contados a partir de la fecha de aprobación de la asignación de folios, la cual es: " & CStr(mdatFecApr.ToShortDateString)
                        ' CInt drops leading zeros from the folio, so "000123" becomes "123".
                        ' Non-numeric text would throw here.
                        mFeFol = CInt(strFolio).ToString.Trim
                        modRep = 14

                    Case Else

                        Select Case Mid(mVecRfc, 1, 1) = "1"

                            Case True

                                mFeFol = CInt(strFolio).ToString.Trim
                                modRep = 14

                            Case Else

                                modRep = 3

                        End Select

                End Select

                Proceso_imprimir()

            Case Else

                MessageBox.Show("Mes fuera de período de facturación" & vbCr & "El mes actual de facturación es " & modMesOpe & vbCr & "No se permite facturar.  Modifique el mes.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

        ' This runs on both month outcomes, so the form is reset whether or not anything printed.
        modMensaje = strMsgAnt
        Proceso_cancelar()
        Beep()

    End Sub

    ''' <summary>
    ''' Clears the current sale and re-opens RFC entry so a new customer can be typed.
    ''' </summary>
    Private Sub btnCanc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCanc.Click

        Cursor.Current = Cursors.WaitCursor

        Proceso_cancelar()
        txtClaveRfc.Enabled = True
        btnAltCli.Enabled = True
        txtEmail.Text = ""
        txtEmail.Enabled = False
        txtClaveRfc.Focus()
        Cursor.Current = Cursors.Default

    End Sub


    Private Sub btnTeclado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTeclado.Click

        ' When Val(strVerSO) is 6 or more the Windows on-screen keyboard is started; otherwise
        ' FreeVK.exe is. The close handlers below use the same test to pick which process to kill.
        Select Case Val(strVerSO) >= 6

            Case True
                Process.Start("c:\Windows\System32\Osk.exe")

            Case False
                Process.Start("c:\Windows\System32\FreeVK.exe")

        End Select

    End Sub

    ''' <summary>
    ''' Each failed test disables btnImprimir and stops. If a test throws, the sub exits and the
    ''' button keeps its previous state. For example, a txtSku of "abc" makes CDbl throw, so the
    ''' button stays as it was.
    ''' </summary>
    Private Sub Habilita_Imprimir()

        Try

            If txtClaveRfc.Text = "" Then

                btnImprimir.Enabled = False
                Exit Sub

            End If

        Catch ex As Exception

            Exit Sub

        End Try

        Try

            If CDbl(txtSku.Text) = 0 Then

                btnImprimir.Enabled = False
                Exit Sub

            End If

        Catch ex As Exception

            Exit Sub

        End Try

        Try

            If davCardex.Count = 0 Then

                btnImprimir.Enabled = False
                Exit Sub

            End If

        Catch ex As Exception

            Exit Sub

        End Try

        ' Reached only when there is an RFC, a non-zero SKU and at least one cardex row.
        btnImprimir.Enabled = True

    End Sub

    ''' <summary>
    ''' Asks for confirmation, with No as the default button. On Yes it kills the on-screen keyboard
    ''' process matching the version test, shows frmfin modally, and then closes the kiosk.
    ''' </summary>
    Private Sub PictureBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox4.Click

        respuesta = MessageBox.Show("Desea cerrar el Kiosco de Facturación ?" & vbCr, "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)

        If respuesta = MsgBoxResult.Yes Then

            ProOsk = System.Diagnostics.Process.GetProcesses()

            For Each proProc In ProOsk

                Select Case Val(strVerSO) >= 6

                    Case True

                        If proProc.ProcessName = "osk" Then proProc.Kill()

                    Case False

                        If proProc.ProcessName = "FreeVK" Then proProc.Kill()

                End Select

            Next proProc

            frmfin.ShowDialog()
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Same closing flow as PictureBox4_Click.
    ''' </summary>
    Private Sub PicLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicLogo.Click

        respuesta = MessageBox.Show("Desea cerrar el Kiosco de Facturación ?" & vbCr, "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)

        If respuesta = MsgBoxResult.Yes Then

            ProOsk = System.Diagnostics.Process.GetProcesses()

            For Each proProc In ProOsk

                Select Case Val(strVerSO) >= 6

                    Case True

                        If proProc.ProcessName = "osk" Then proProc.Kill()

                    Case False

                        If proProc.ProcessName = "FreeVK" Then proProc.Kill()

                End Select

            Next proProc

            frmfin.ShowDialog()
            Me.Close()

        End If

    End Sub

    Private Sub PicCfd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicCfd.Click

        Exhibe_Clientes()

    End Sub

    ''' <summary>
    ''' Hides the message pictures and greys out printing while the modal client lookup runs. That
    ''' dialog is expected to leave the chosen key in modClaveCli.
    ''' </summary>
    Private Sub Exhibe_Clientes()

        Cursor.Current = Cursors.WaitCursor
        picMsg1.Visible = False
        picMsg2.Visible = False
        picMsg3.Visible = False
        picMsg4.Visible = True
        btnImprimir.BackColor = Color.LightGray
        btnImprimir.ForeColor = Color.Black
        btnImprimir.Enabled = False

        Dim frmkiocli As New frmKio_ConCli
        frmkiocli.ShowDialog()

        Cursor.Current = Cursors.Default
        bolError = False

        Try

            ' An empty key means no client was chosen. The form is reset and bolError is set.
            Select Case modClaveCli <> ""

                Case True

                    modClaveCli = modClaveCli
                    modClaveNomCli = modClaveNomCli
                    modClaveRfc = modClaveRfc
                    txtCli.Text = modClaveCli
                    Leer_Cli()

                Case Else

                    Proceso_cancelar()
                    bolError = True
                    txtClaveRfc.Enabled = True
                    btnAltCli.Enabled = True
                    txtEmail.Text = ""
                    txtEmail.Enabled = False
                    txtClaveRfc.Focus()

            End Select


        Catch ex As Exception

            Proceso_cancelar()
            bolError = True
            txtClaveRfc.Enabled = True
            btnAltCli.Enabled = True
            txtEmail.Text = ""
            txtEmail.Enabled = False
            txtClaveRfc.Focus()
        End Try

    End Sub

    Private Sub Instalar_Venta()

        ' The archive name is built from SKU characters. Characters 7–10 "0315" and 11–12 "24"
        ' give "BK03152024.zip".
        strBKmmddaaaa = "BK" & Mid(txtSku.Text, 7, 4) & "20" & Mid(txtSku.Text, 11, 2) & ".zip"

        strFechaG = Format(dtpFecha.Value.Date, "yyyyMMdd")
        Cursor.Current = Cursors.WaitCursor

        ' This must follow the name build, because Borrar_archivos deletes the file named by
        ' strBKmmddaaaa.
        Borrar_archivos()

        ' For today's date, the live order file is copied from the server share. For any other
        ' date, the sale comes from a backup zip.
        Select Case datFecSel = Today.Date

            Case True

                Try

                    strFue = "\\" & mSvrRed & "\c\pos\order.que"
                    strDes = mstrPathRfc & "\order1.que"

                    FileSystem.FileCopy(strFue, strDes)

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    bolErrTransf = True

                End Try

            Case Else

                strFue = modPathVenta & "\" & strBKmmddaaaa

                ' The local copy in modPathVenta is used first. The server's ZBack folder is tried
                ' only when that copy is missing.
                If Not System.IO.File.Exists(strFue) Then

                    Try

                        strFue = "\\" & mSvrRed & "\c\BDrive\ZBack\" & strBKmmddaaaa
                        strDes = modPathVenta & "\" & strBKmmddaaaa

                        FileSystem.FileCopy(strFue, strDes)


                    Catch ex As Exception

                        bolErrTransf = True

                    End Try

                End If

                strDes = modPathVenta & "\" & strBKmmddaaaa

                If Not System.IO.File.Exists(strDes) Then

                    MessageBox.Show("No localizó la nota de venta  " & mFolX & vbCr & vbCr, "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Cursor.Current = Cursors.Default
                    bolErrTransf = True
                    txtSku.Text = ""
                    bolErrTransf = True
                    Exit Sub

                End If


                Try

                    strFue = modPathVenta & "\" & strBKmmddaaaa
                    strDes = mstrPathRfc & "\" & strBKmmddaaaa

                    ' A failed copy is ignored here. Any resulting problem shows up when
                    ' extraction leaves no order1.que.
                    FileSystem.FileCopy(strFue, strDes)

                Catch ex As Exception

                End Try

                Descompacta_Bk()

        End Select


        strDes = mstrPathRfc & "\order1.que"


        ' Success is decided only by order1.que being present in mstrPathRfc, whichever branch
        ' ran.
        If Not System.IO.File.Exists(strDes) Then

            MessageBox.Show("No localizó la nota de venta  " & mFolX & vbCr & vbCr, "No autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            bolErrTransf = True

        Else

            ' The sale date is recorded and the SKU is cleared only on success.
            modDatVenta = datFecSel

            txtSku.Text = ""
            bolErrTransf = False

        End If


        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' ChDir makes the relative names below resolve inside mstrPathRfc. Each Kill has its own Try,
    ''' so a missing file does not stop the other deletions.
    ''' </summary>
    Private Sub Borrar_archivos()

        ChDir(mstrPathRfc)

        Try
            Kill(strOrder1)
        Catch ex As Exception

        End Try

        Try
            Kill(strBKmmddaaaa)
        Catch ex As Exception

        End Try

        Try
            ' The wildcard removes every Bk*.zip left in the folder, not just the one for this
            ' sale.
            Kill("Bk*.zip")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Puts the transfer settings into the shared mod*Htp fields before calling Traer_Archivo_Http.
    ''' Crear_Temps reads these fields when it writes the temp files.
    ''' </summary>
    Private Sub Traer_archivos()


        modPathCarpPcHtp = mstrPathRfc
        modArchHtp = strBKmmddaaaa
        modPathSvrSieSqlHtp = modPathUrl.Trim
        modPathCarpSvrSieHtp = modPathVenta2
        modTitHtp = "Administrador Sierra  -  Transferir archivos  -  HTTP"

        Traer_Archivo_Http()

        ChDir(modPathCarpPcHtp)

    End Sub

    Private Sub Traer_Archivo_Http()

        Crear_Temps()
        ' Crear_Temps changes to strPathDocs, so the directory is switched back here. The
        ' existence check and copies below use relative names.
        ChDir(modPathCarpPcHtp)
        strSistema = strPF & "\Utilerias SIERRA\Utilerias de Base de Datos SQL\TrfHtp.exe"

        Try
            proLoc = New System.Diagnostics.Process

            proLoc.StartInfo.FileName = strSistema
            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal

            proLoc.Start()
            ' Waits for the transfer program to finish before checking whether it produced the
            ' archive.
            proLoc.WaitForExit()
            proLoc.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString & vbCr & strMensaje, "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

        ' The result is judged only by whether the archive is in modPathCarpPcHtp. Launch errors
        ' are shown but do not decide it.
        If Not System.IO.File.Exists(strBKmmddaaaa) Then

            bolErrTransf = True

        Else

            bolErrTransf = False

            Try

                ' With no URL, the archive goes to modPathVenta when modCnx is 0 or 2, or to the
                ' server's ZBack when modCnx is 1. With a URL, modNumLoc is appended to the folder
                ' name, so "05" gives ZBack05. Copy failures are ignored.
                If Len(modPathUrl) = 0 Then

                    Select Case modCnx

                        Case 0, 2

                            Try

                                strFue = strBKmmddaaaa
                                strDes = modPathVenta & "\" & strBKmmddaaaa
                                FileSystem.FileCopy(strFue, strDes)

                            Catch ex As Exception

                            End Try

                        Case 1

                            Try

                                strFue = strBKmmddaaaa
                                strDes = "\\" & modNomSvrSql & "\c\BDrive\ZBack\" & strBKmmddaaaa
                                FileSystem.FileCopy(strFue, strDes)

                            Catch ex As Exception

                            End Try

                    End Select

                Else

                    Select Case modCnx

                        Case 0, 2

                            Try

                                strFue = strBKmmddaaaa
                                strDes = modPathVenta & modNumLoc & "\" & strBKmmddaaaa
                                FileSystem.FileCopy(strFue, strDes)

                            Catch ex As Exception

                            End Try

                        Case 1

                            Try

                                strFue = strBKmmddaaaa
                                strDes = "\\" & modNomSvrSql & "\c\BDrive\ZBack" & modNumLoc & "\" & strBKmmddaaaa
                                FileSystem.FileCopy(strFue, strDes)

                            Catch ex As Exception

                            End Try

                    End Select

                End If

            Catch ex As Exception

            End Try

        End If


        ' Runs on both outcomes, so the settings files never outlive a transfer.
        Borrar_Temp()

    End Sub

    ''' <summary>
    ''' Writes the five settings, each to its own numbered file in strPathDocs. Each file holds one
    ''' fixed-length record.
    ''' </summary>
    Private Sub Crear_Temps()

        ChDir(strPathDocs)

        '--------------------------Temp1.dat
        strTem = "Temp1.dat"
        strArch = modPathSvrSieSqlHtp
        Grabar_Temp()

        '--------------------------Temp2.dat
        strTem = "Temp2.dat"
        strArch = modPathCarpPcHtp
        Grabar_Temp()

        '--------------------------Temp3.dat
        strTem = "Temp3.dat"
        strArch = modPathCarpSvrSieHtp
        Grabar_Temp()

        '--------------------------Temp4.dat
        strTem = "Temp4.dat"
        strArch = modArchHtp
        Grabar_Temp()

        '--------------------------Temp5.dat
        strTem = "Temp5.dat"
        strArch = modTitHtp
        Grabar_Temp()

    End Sub
    Private Sub Grabar_Temp()


        Try
            ' The old file is deleted first so FilePut writes a single fresh record rather than
            ' adding to leftovers.
            Kill(strTem)

        Catch ex As Exception

        End Try

        strRegTem.RegTem = strArch

        Try
            ' Uses file number 1 with 128-byte records. Any failure is swallowed, so a missing
            ' temp file only shows up when the transfer runs.
            FileOpen(1, strTem, OpenMode.Random, , , 128)
            FilePut(1, strRegTem)
            FileClose(1)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Borrar_Temp()

        ChDir(strPathDocs)

        strTem = "Temp1.dat"
        Borra()

        strTem = "Temp2.dat"
        Borra()

        strTem = "Temp3.dat"
        Borra()

        strTem = "Temp4.dat"
        Borra()

        strTem = "Temp5.dat"
        Borra()

    End Sub

    Private Sub Borra()


        Try
            Kill(strTem)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Extracts only strOrder1 from the archive into mstrPathRfc.
    ''' </summary>
    Private Sub Descompacta_Bk()

        ChDir(mstrPathRfc)

        Try

            strZip = mstrPathRfc & "\" & strBKmmddaaaa

            With ZipForge1

                .FileName = strZip
                .OpenArchive(IO.FileMode.Open)
                .BaseDir = mstrPathRfc
                .ExtractFiles(strOrder1)

            End With

        Catch ex As Exception

        Finally

            ' Finally closes the archive even when opening or extraction failed, so the zip file
            ' is not left locked.
            With ZipForge1
                .CloseArchive()
            End With

        End Try

    End Sub


End Class
