' Toolbar handlers for the invoice reprint form. Two buttons let the user pick a PDF or text file
' and open it in an external program. The report button confirms with the user and then takes one
' of two paths. One prints the monthly report of issued invoices through frmRfc_ImpReportes and
' writes a txt file. The other merges every txt file in mPathTxt into one output file opened as
' file number 1. Each report path finishes by logging the action through strTipo, strActividad and
' Registra_seguridad.
Imports System.IO
Partial Public Class frmRfc_FacturasReimprime
    Inherits System.Windows.Forms.Form

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        ' The "new" button just resets the form through Proceso_cancelar.
        Proceso_cancelar()
    End Sub

    Private Sub ConsultarPdfToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarPdfToolStripButton1.Click

        opfExplorador.Reset()
        opfExplorador.InitialDirectory = Module1.mPathPdf
        opfExplorador.Filter = "key files (*.pdf)|*.pdf"
        opfExplorador.FilterIndex = 2
        opfExplorador.RestoreDirectory = True

        If opfExplorador.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The chosen file is opened only to check that it can be read, and the stream is
            ' closed before it is launched.
            stmRuta = opfExplorador.OpenFile()
            If (Not (stmRuta) Is Nothing) Then
                strPdf = opfExplorador.FileName.Trim
                stmRuta.Close()
                Try
                    ' With no Arguments, the PDF path itself is started, so the system's
                    ' associated viewer opens it. Close releases the Process object without ending
                    ' the viewer.
                    proProc = New Process
                    proProc.StartInfo.FileName = strPdf
                    proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    proProc.Start()
                    proProc.Close()
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            End If
        End If
    End Sub

    Private Sub InfromeToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfromeToolStripButton1.Click
        ' Both prompts default to No (Button2), so pressing Enter cancels. The second prompt warns
        ' that the consolidated option merges every txt file.
        If chkSum.Checked = False Then
            Respuesta = MessageBox.Show("Desea imprimir el" & Chr(13) & _
                                            "Informe Mensual de Comprobantes Emitidos de " & cmbMes.SelectedItem & modAno & " ?" & "", _
                                            "Confirmar...", _
                                            MessageBoxButtons.YesNo, _
                                            MessageBoxIcon.Warning, _
                                            MessageBoxDefaultButton.Button2)
        Else
            Respuesta = MessageBox.Show("Desea imprimir el" & Chr(13) & _
                                        "Informe Mensual de Comprobantes Emitidos de " & cmbMes.SelectedItem & modAno & " ?" & Chr(13) & _
                                        "Esta opción consolida todos los archivos txt " & Chr(13) & _
                                        "de \SierraDocs\FE\Ventas, en un sólo archivo." & Chr(13) & _
                                        "", _
                                        "Confirmar...", _
                                        MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Warning, _
                                        MessageBoxDefaultButton.Button2)
        End If

        ' MessageBox.Show returns a DialogResult, which is compared by value with
        ' MsgBoxResult.Yes.
        If Respuesta = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.WaitCursor
            modMoneda = "PESOS"
            modDecIva = decTotIva
            Try
                ' The label text is converted implicitly. Text that is not numeric throws and
                ' leaves the VAT percentage at 0.
                modDecPorIva = lblIva.Text
            Catch ex As Exception
                modDecPorIva = 0
            End Try
            ' The module-level values set here (currency, VAT, status "R", report 16) are read by
            ' the report form opened below.
            modStaRei = "R"
            modRep = 16

            'Reimpresión
            If chkSum.Checked = False Then

                ' These three calls run in this order to load the month, build the view and filter
                ' it into davInf. The report runs only when that view has rows.
                Carga_InfMes()
                Carga_Vista()
                Ejecuta_FiltroFe()

                If davInf.Count > 0 Then
                    Crear_ArchivoTxt()

                    mMesFe = cmbMes.SelectedItem & modAno
                    mFac = txtFactura.Text.Trim
                    mFec = lblFecha.Text
                    mCli = lblNombre.Text.Trim
                    If davInf.Count > 0 Then
                        ' The report form takes its data from modDataView, so the view must be
                        ' assigned before ShowDialog.
                        modDataView = davInf
                        Dim ofrmReporte As New frmRfc_ImpReportes
                        ofrmReporte.ShowDialog()
                        ofrmReporte.Dispose()
                    End If

                    Cursor.Current = Cursors.Default
                    strTipo = "R"
                    strActividad = "Reporte: Informe Mensual Fact Elec del " & cmbMes.SelectedItem & modAno
                    Registra_seguridad()

                Else
                    MessageBox.Show("No hay facturas en este período...", _
                                "No hay facturas...", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                End If

                'Consolidado
            Else
                ' Only the last Replace affects the result: strRfc2 becomes modRfc with every
                ' space removed. It forms part of the output name mPathImce & "1" & RFC & month &
                ' year & ".txt".
                strRfc2 = Replace(modRfc, ("   "), "")
                strRfc2 = Replace(modRfc, ("  "), "")
                strRfc2 = Replace(modRfc, (" "), "")
                strArchD = mPathImce & "1" & strRfc2 & cmbMes.SelectedItem & modAno & ".txt"
                Try
                    ' Any error from deleting a previous output, such as the file not existing, is
                    ' ignored, so the file below starts empty.
                    Kill(strArchD)
                Catch ex As Exception
                End Try
                'Open a file
                FileOpen(1, strArchD, OpenMode.Output)
                ' intArch counts processed files and intKont is reported as the record total in
                ' the log and final message.
                intKont = 0
                intArch = 0
                Try
                    ' Dir$ with a pattern returns the first match, or an empty string when there
                    ' is none. Each later Dir$() call returns the next match until it returns an
                    ' empty string.
                    strDir = Dir$(mPathTxt + "\*.txt")
                    If (Len(strDir)) Then
                        intArch = intArch + 1
                        Proceso_CargarTxtSum()
                        Do
                            strDir = Dir$()
                            If strDir = "" Then Exit Do
                            intArch = intArch + 1
                            Proceso_CargarTxtSum()
                        Loop Until strDir = ""
                    End If
                Catch ex As Exception
                    ' File 1 must be closed here because Exit Sub skips the normal FileClose
                    ' below.
                    FileClose(1)
                    Cursor.Current = Cursors.Default
                    MessageBox.Show(ex.Message.ToString)
                    Exit Sub
                End Try
                ' When reading the text files throws, file 1 is closed in the Catch above.
                FileClose(1)

                Cursor.Current = Cursors.Default
                strTipo = "R"
                ' The log entry records the month, the file count and the record count of the
                ' merge.
                strActividad = "Reporte: Informe Mensual Consolidado Fact Elec del " & cmbMes.SelectedItem & modAno & ",  " & intArch.ToString & " archivos, " & intKont.ToString & " registros."
                Registra_seguridad()
                Beep()
                MessageBox.Show("Se creó archivo consolidado " + strArchD + Chr(13) + intArch.ToString + " archivos, " + intKont.ToString + " registros.")
            End If
        End If
    End Sub

    Private Sub ExhibirTxtToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExhibirTxtToolStripButton1.Click

        opfExplorador.Reset()
        ' The text viewer starts in the folder where the consolidated file is written.
        opfExplorador.InitialDirectory = Module1.mPathImce
        opfExplorador.Filter = "key files (*.txt)|*.txt"
        opfExplorador.FilterIndex = 2
        opfExplorador.RestoreDirectory = True

        If opfExplorador.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            stmRuta = opfExplorador.OpenFile()
            If (Not (stmRuta) Is Nothing) Then
                strTxt = opfExplorador.FileName.Trim
                stmRuta.Close()
                Try
                    proProc = New Process
                    ' Notepad's path is built from strPf and strDirUti, with the selected file
                    ' passed as its argument.
                    proProc.StartInfo.FileName = strPf + strDirUti + "\notepad.exe"
                    proProc.StartInfo.Arguments = strTxt
                    proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    proProc.Start()
                    ' WaitForExit blocks this form until the user closes Notepad.
                    proProc.WaitForExit()
                    proProc.Close()
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            End If
        End If
    End Sub

End Class
