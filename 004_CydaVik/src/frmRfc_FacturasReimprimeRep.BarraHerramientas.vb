' Runs a form that looks up an invoice by folio and shows its customer, amounts and detail grid.
' From its toolbar the user can reprint the PDF, open saved PDF or text files, and build a monthly
' report or a consolidated text file. Load sets the Program Files folder and shows or hides
' controls from single-character flags in mVecRfc. Proceso_consultarFacturas fills the screen and
' enables the action buttons, and Proceso_inicializar disables them again on every reset.
' Consolidation uses VB file channels 1 for output, 2 for each source file and 3 for a counting
' pass, so the helpers need the caller to have channel 1 open.
Imports System.Drawing.Color
Partial Public Class frmRfc_FacturasReimprimeRep
    Inherits System.Windows.Forms.Form

    Private Sub frmRfc_FacturasReimprime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In a 64-bit process processor_architecture reads AMD64, so the x86 Program Files folder
        ' is chosen; a 32-bit process under WOW64 sees x86, and its programfiles already points at
        ' that folder. strPf later prefixes the notepad and QRCode.exe paths.
        strPf = Environment.GetEnvironmentVariable("processor_architecture")
        If strPf = "AMD64" Then
            strPf = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPf = Environment.GetEnvironmentVariable("programfiles")
        End If
        Carga_Combos()
        Proceso_inicializar()
        ' Mid is 1-based, so the first character of mVecRfc controls PicFacEle and the
        ' monthly-report controls, and mSta "1" then decides whether the month combo, buttons 10
        ' and 12 and the chkSum checkbox appear. Every other path hides buttons 10 and 12 and the
        ' checkbox.
        If Mid(mVecRfc, 1, 1) = "1" Then
            PicFacEle.Visible = True
            If mSta = "1" Then
                cmbMes.Visible = True
                lblMes.Visible = True
                tbaPrincipal.Buttons(10).Visible = True
                tbaPrincipal.Buttons(12).Visible = True
                chkSum.Visible = True
                lblSum.Visible = True
                ' In the current year the combo points at the current month, so March gives index
                ' 2 and January gives 0 either way; any other year selects December, index 11.
                ' intMes mirrors the chosen index.
                If Today.Year.ToString = modAno Then
                    If Today.Month = 1 Then
                        cmbMes.SelectedIndex = 0
                        intMes = 0
                    Else
                        cmbMes.SelectedIndex = Today.Month - 1
                        intMes = cmbMes.SelectedIndex
                    End If
                Else
                    cmbMes.SelectedIndex = 11
                    intMes = 11
                End If
            Else
                tbaPrincipal.Buttons(10).Visible = False
                tbaPrincipal.Buttons(12).Visible = False

                chkSum.Visible = False
                lblSum.Visible = False
            End If
        Else
            tbaPrincipal.Buttons(10).Visible = False
            tbaPrincipal.Buttons(12).Visible = False
            chkSum.Visible = False
            lblSum.Visible = False
        End If
        ' Character 5 shows picPdf, and character 26 forces the peso display when the form loads.
        If Mid(mVecRfc, 5, 1) = "1" Then
            picPdf.Visible = True
        End If
        If Mid(mVecRfc, 26, 1) = "1" Then
            Exhibe_Pesos()
        End If
    End Sub

    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        ' Dispatch goes by the button's position in the Buttons collection, so reordering toolbar
        ' buttons changes which action runs.
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 1
                ' mRecEle is zeroed before the detail dialog, and afterwards the current
                ' modStrFactura is looked up again so the screen reflects the dialog's changes.
                mRecEle = 0
                Dim frm As New frmRfc_FacturasDetalle
                frm.ShowDialog()
                frm.Dispose()
                Proceso_consultarFacturas()
            Case 4
                ' modTipoSistema is saved so that answering No restores it. The default button of
                ' the question is No.
                modTipoSistemaAnt = modTipoSistema
                mBolNotaDeCredito = False
                Respuesta = MessageBox.Show("Desea reimprimir el rep " + txtFactura.Text.Trim() + " del " + _
                                            lblFecha.Text.Trim() + vbCr + txtCli.Text.Trim() + " " + lblNombre.Text.Trim(), _
                                            "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                If Respuesta = MsgBoxResult.Yes Then
                    Cursor.Current = Cursors.WaitCursor
                    mFac = txtFactura.Text.Trim
                    ' The date is reformatted with dashes so no slash reaches the PDF file name.
                    mFec = Format(CDate(lblFecha.Text), "dd-MM-yyyy")
                    mCli = lblNombre.Text.Trim()
                    ' Characters Windows forbids in file names, plus a few punctuation marks,
                    ' become spaces, and runs of spaces are then shortened. For example, "A.B,
                    ' S/A" becomes "A B  S A" and then "A B S A".
                    mCli = Replace(mCli, ".", " ")
                    mCli = Replace(mCli, "-", " ")
                    mCli = Replace(mCli, ",", " ")
                    mCli = Replace(mCli, "'", " ")
                    mCli = Replace(mCli, "\", " ")
                    mCli = Replace(mCli, "/", " ")
                    mCli = Replace(mCli, ":", " ")
                    mCli = Replace(mCli, "*", " ")
                    mCli = Replace(mCli, "?", " ")
                    mCli = Replace(mCli, "<", " ")
                    mCli = Replace(mCli, ">", " ")
                    mCli = Replace(mCli, "|", " ")
                    mCli = Replace(mCli, ControlChars.Quote, " ")
                    mCli = Replace(mCli, "    ", " ")
                    mCli = Replace(mCli, "   ", " ")
                    mCli = Replace(mCli, "  ", " ")
                    ' The name joins mPathPdfRe, mFeSer, the folio, a space, the date, a space,
                    ' the cleaned customer name and .pdf. GetPDFFromSolFac receives it together
                    ' with mUuid.
                    Dim objName = mPathPdfRe & mFeSer & mFac & " " & mFec & " " & mCli & ".pdf"
                    GetPDFFromSolFac(mUuid, objName)
                    strTipo = "R"
                    strActividad = "Reporte: Reimpresión rep " + txtCli.Text.Trim() + " " + _
                                   txtFactura.Text.Trim() + " " + lblFecha.Text.Trim() + " " + lblNombre.Text.Trim()
                    Registra_seguridad()
                    ' After logging, the reset clears the fields and disables reprint until
                    ' another lookup.
                    Proceso_cancelar()
                    Cursor.Current = Cursors.Default
                Else
                    modTipoSistema = modTipoSistemaAnt
                End If
            Case 6
                Proceso_cancelar()
            Case 8
                ' The chosen file's stream is opened and closed at once, and only its name is
                ' used. Starting it by name lets the system's associated PDF viewer open it, and
                ' Close releases the handle without waiting for the viewer.
                opfExplorador.Reset()
                opfExplorador.InitialDirectory = mPathPdf
                opfExplorador.Filter = "key files (*.pdf)|*.pdf"
                opfExplorador.FilterIndex = 2
                opfExplorador.RestoreDirectory = True
                If opfExplorador.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    stmRuta = opfExplorador.OpenFile()
                    If Not (stmRuta Is Nothing) Then
                        strPdf = opfExplorador.FileName.Trim()
                        stmRuta.Close()
                        Try
                            proProc = New Process()
                            proProc.StartInfo.FileName = strPdf
                            proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                            proProc.Start()
                            proProc.Close()
                        Catch Exc As Exception
                            MessageBox.Show(Exc.Message.ToString)
                        End Try
                    End If
                End If
            Case 10
                '12-10-2015 02:19 p.m.
                If chkSum.Checked = False Then
                    Respuesta = MessageBox.Show("Desea imprimir el" + vbCr + "Informe Mensual de Comprobantes Emitidos de " & cmbMes.SelectedItem & modAno & " ?" & "", _
                                                "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                Else
                    Respuesta = MessageBox.Show("Desea imprimir el" + vbCr + _
                                                "Informe Mensual de Comprobantes Emitidos de " & cmbMes.SelectedItem & modAno & " ?" & vbCr & _
                                                "Esta opción consolida todos los archivos txt " & vbCr & _
                                                "de \SierraDocs\FE\Ventas, en un sólo archivo." & vbCr & "", _
                                                "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                End If
                If Respuesta = MsgBoxResult.Yes Then
                    Cursor.Current = Cursors.WaitCursor
                    ' The report setup is placed in module-level fields before frmRfc_ImpReportes
                    ' is shown.
                    modMoneda = "PESOS"
                    modDecIva = decTotIva
                    ' lblIva is empty after a reset, so CDec fails there and the percentage falls
                    ' back to 0.
                    Try
                        modDecPorIva = CDec(lblIva.Text)
                    Catch ex As Exception
                        modDecPorIva = 0
                    End Try
                    modStaRei = "R"
                    modRep = 16
                    ' Without chkSum, the month's records are loaded and filtered into davInf,
                    ' then written to a text file before the print dialog opens. An empty view
                    ' only shows a message and logs nothing.
                    If chkSum.Checked = False Then
                        Carga_InfMes()
                        Carga_Vista()
                        Ejecuta_FiltroFe()
                        If davInf.Count > 0 Then
                            Crear_ArchivoTxt()
                            mMesFe = cmbMes.SelectedItem & modAno
                            mFac = txtFactura.Text.Trim
                            mFec = lblFecha.Text
                            mCli = lblNombre.Text.Trim()
                            If davInf.Count > 0 Then
                                modDataView = davInf
                                Dim frmImp As New frmRfc_ImpReportes
                                frmImp.ShowDialog()
                                frmImp.Dispose()
                            End If
                            Cursor.Current = Cursors.Default
                            strTipo = "R"
                            strActividad = "Reporte: Informe Mensual Fact Elec del " & cmbMes.SelectedItem & modAno
                            Registra_seguridad()
                        Else
                            MessageBox.Show("No hay facturas en este período...", "No hay facturas...", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        ' The consolidated file goes to mPathImce and is named "1", then modRfc
                        ' with spaces removed, the month item, modAno and .txt. Any old copy is
                        ' deleted first, and the error for a missing file is ignored.
                        strRfc2 = Replace(modRfc, "   ", "")
                        strRfc2 = Replace(modRfc, "  ", "")
                        strRfc2 = Replace(modRfc, " ", "")
                        '16-oct-2015 10:41 a.m.
                        strArchD = mPathImce + "1" + strRfc2 & cmbMes.SelectedItem & modAno & ".txt"
                        Try
                            Kill(strArchD)
                        Catch ex As Exception
                        End Try
                        ' Channel 1 stays open across the whole loop because Proceso_CargarTxtSum
                        ' appends each source file to it.
                        FileOpen(1, strArchD, OpenMode.Output)
                        intKont = 0
                        intArch = 0
                        Try
                            ' Dir with a pattern starts the enumeration, and each Dir() with no
                            ' arguments returns the next name, or an empty string when done.
                            ' intArch counts files and intKont counts copied lines.
                            strDir = Dir(mPathTxt & "\*.txt", FileAttribute.Normal)
                            If Len(strDir) <> 0 Then
                                intArch += 1
                                Proceso_CargarTxtSum()
                                Do
                                    strDir = Dir()
                                    If strDir = "" Then Exit Do
                                    intArch += 1
                                    Proceso_CargarTxtSum()
                                Loop Until strDir = ""
                            End If
                        Catch ex As Exception
                            ' On any error both channels are closed and the handler returns before
                            ' logging, so a partial consolidated file can remain.
                            FileClose(2)
                            FileClose(1)
                            Cursor.Current = Cursors.Default
                            MessageBox.Show(ex.Message.ToString)
                            Exit Sub
                        End Try
                        FileClose(1)
                        Cursor.Current = Cursors.Default
                        strTipo = "R"
                        strActividad = "Reporte: Informe Mensual Consolidado Fact Elec del " & cmbMes.SelectedItem & modAno & ",  " & intArch.ToString & " archivos, " & intKont.ToString & " registros."
                        Registra_seguridad()
                        ' The closing message reports the target path and both counts; for
                        ' example, 3 files with 40, 35 and 25 lines give "3 archivos, 100
                        ' registros".
                        Beep()
                        MessageBox.Show("Se creó archivo consolidado " + strArchD + vbCr + intArch.ToString + " archivos, " + intKont.ToString + " registros.")
                    End If
                End If
            Case 12
                'Abre Rutina para visualzar el txt con fe del sistema
                opfExplorador.Reset()
                ' Works like the PDF picker, but the text file is passed as an argument to notepad
                ' under strPf and strDirUti. WaitForExit blocks this form until notepad closes.
                opfExplorador.InitialDirectory = mPathImce
                opfExplorador.Filter = "key files (*.txt)|*.txt"
                opfExplorador.FilterIndex = 2
                opfExplorador.RestoreDirectory = True
                If opfExplorador.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    stmRuta = opfExplorador.OpenFile()
                    If Not (stmRuta Is Nothing) Then
                        strTxt = opfExplorador.FileName.Trim()
                        stmRuta.Close()
                        Try
                            proProc = New Process()
                            proProc.StartInfo.FileName = strPf & strDirUti & "\notepad.exe"
                            proProc.StartInfo.Arguments = strTxt
                            proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                            proProc.Start()
                            proProc.WaitForExit()
                            proProc.Close()
                        Catch Exc As Exception
                            MessageBox.Show(Exc.Message.ToString)
                        End Try
                    End If
                End If
        End Select
    End Sub

    Private Sub Proceso_CargarTxtSum()
        strArchF = strDir
        ' The line count comes first so intMax can size the progress bar before any copying
        ' starts.
        Calcular_registros()
        intMax = intK
        Parametros_ProgressBar()
        ' Dir returns only a bare file name, so the working folder must be mPathTxt before the
        ' file is opened by that name.
        ChDir(mPathTxt)
        FileOpen(2, strArchF, OpenMode.Input)
        ' Each source line is written to channel 1 followed by a line break, and the bar steps
        ' once per line. The bar is hidden after each file.
        Do While Not EOF(2)
            PBar1.PerformStep()
            strLinea = LineInput(2)
            Try
                intKont += 1
                Print(1, strLinea)
            Catch exc As Exception
            End Try
            PrintLine(1)
        Loop
        FileClose(2)
        PBar1.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the file on channel 3 only to count its lines into intK, so every source file is read
    ''' twice: once here and once when copied.
    ''' </summary>
    Private Sub Calcular_registros()
        ChDir(mPathTxt)
        FileOpen(3, strArchF, OpenMode.Input)
        intK = 0
        Do While Not EOF(3)
            strLinea = LineInput(3)
            intK += 1
        Loop
        FileClose(3)
    End Sub

    ''' <summary>
    ''' Builds one pipe-delimited record with a leading and a trailing bar and writes it to channel
    ''' 1, which the caller must have open. Amounts use "###.00": 1234.5 gives "1234.50" and 0.5
    ''' gives ".50", with no leading zero.
    ''' </summary>
    Private Sub Carga_txtSum()
        strLinea = ""
        Try
            strLinea = strLinea + "|" + strRfc + "|"
            strLinea = strLinea + strSer + "|"
            strLinea = strLinea + strNumFol + "|"
            strLinea = strLinea + strNumApr + "|"
            strLinea = strLinea + strFecExp + "|"
            strLinea = strLinea + Format(decImp, "###.00") + "|"
            strLinea = strLinea + Format(decIva, "###.00") + "|"
            strLinea = strLinea + strSta + "|"
            strLinea = strLinea + strIet + "|"
            strLinea = strLinea + strPedImp + "|"
            strLinea = strLinea + strFecImp + "|"
            strLinea = strLinea + strAduImp + "|"
            Try
                Print(1, strLinea)
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
            PrintLine(1)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        Orden_grid()
    End Sub

    ''' <summary>
    ''' Selecting the whole current row means any cell click highlights the entire detail line. A
    ''' value of -1 means there is no current row.
    ''' </summary>
    Private Sub grdCdx_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.CurrentCellChanged
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub

    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub

    Private Sub txtFactura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFactura.KeyDown
        ' Pressing Down arrow or Enter copies the typed text into modStrFactura and runs the
        ' lookup.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Return Then
            modStrFactura = txtFactura.Text
            Proceso_consultarFacturas()
            txtFactura.Focus()
        End If
    End Sub

    Private Sub cmnuConsultarFactura_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuConsultarFactura.Click
        ' After the search dialog closes, mRecEle becomes the folio to look up. A value of 0 still
        ' becomes the non-empty string "0" and triggers a lookup.
        Dim frm As New frmRfc_ConsultarRecPag
        frm.ShowDialog()
        frm.Dispose()
        modStrFactura = CStr(mRecEle)
        Proceso_consultarFacturas()
    End Sub

    Private Sub Proceso_cancelar()
        Proceso_inicializar()
        txtFactura.Focus()
    End Sub

    ''' <summary>
    ''' Returns the screen to its empty state: labels are blanked, fraIsrIva and fraPropFol are
    ''' hidden, the folio box becomes editable, buttons 4 and 6 are disabled, and dasCdx is cleared.
    ''' </summary>
    Private Sub Proceso_inicializar()
        fraIsrIva.Visible = False
        fraPropFol.Visible = False
        LblIvaTit.Text = "Iva"
        lblTotalTit.Text = "Total "
        lblImporteTexto.Text = ""
        lblTotalTit.ForeColor = System.Drawing.Color.Black
        lblRetIsr.Text = ""
        lblRetIva.Text = ""
        tbaPrincipal.Buttons(4).Enabled = False
        tbaPrincipal.Buttons(6).Enabled = False
        txtFactura.Enabled = True
        txtCli.Text = ""
        txtCli.Enabled = False
        txtFactura.Text = ""
        lblNombre.Text = ""
        lblDireccion.Text = ""
        lblColonia.Text = ""
        lblCiudad.Text = ""
        lblRfc.Text = ""
        lblReferencia.Text = ""
        lblFecha.Text = ""
        lblFolio.Text = ""
        lblPropina.Text = ""
        lblSubtotal.Text = ""
        lblIva.Text = ""
        lblIeps.Text = ""
        lblTotal.Text = ""
        dasCdx.Clear()
    End Sub

    ''' <summary>
    ''' An empty folio only returns focus. Otherwise the folio box is locked and buttons 4 and 6 are
    ''' enabled before Leer_Factura runs, and the flags it leaves decide the rest: strMon "1"
    ''' switches to dollar display, a strStatusFac other than "1" rejects the invoice as cancelled,
    ''' and a false bolExisteRegistro reports it missing. Both rejections reset the form.
    ''' </summary>
    Private Sub Proceso_consultarFacturas()
        If modStrFactura = "" Then
            txtFactura.Focus()
        Else
            modFactura = modStrFactura
            txtFactura.Text = modStrFactura
            txtFactura.Enabled = False
            tbaPrincipal.Buttons(4).Enabled = True
            tbaPrincipal.Buttons(6).Enabled = True
            Leer_Factura()
            If strMon = "1" Then
                Exhibe_Dolares()
                ' A zero decIva stays zero. With decTca 20, 160 becomes 8.
                If decIva <> 0 Then decIva = decIva / decTca
                decPropina = decPropina / decTca
            Else
                Exhibe_Pesos()
            End If
            If strStatusFac = "1" Then
                If bolExisteRegistro = True Then
                    ' The grid is filled, converted to dollars when needed, and only then totaled,
                    ' so the totals use the converted amounts.
                    Exhibe_grid()
                    If strMon = "1" Then
                        Convierte_a_Dolares()
                    End If
                    Calcula_total()
                    ' The folio is passed through PreparaStr and concatenated into the vwCdxPag
                    ' query that Leer_Factura2 reads.
                    strFactura = "SELECT * FROM vwCdxPag WHERE aFol = " + PreparaStr(modStrFactura)
                    Leer_Factura2()
                    '27-dic-2016 07:44 a.m.
                    Leer_QrCode()
                    ' The image load uses the same eighth flag as QR generation and runs after
                    ' QRCode.exe has exited.
                    If Mid(mVecRfc, 8, 1) = "1" Then
                        Cargar_Imagen()
                    End If
                Else
                    MessageBox.Show("La Factura no existe", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Proceso_cancelar()
                End If
            Else
                MessageBox.Show("La factura está cancelada" + vbCr & "No puede reimprimir una factura cancelada", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Proceso_cancelar()
            End If
        End If
        txtFactura.Focus()
    End Sub

    ''' <summary>
    ''' When mQrcode has text and flag 8 is set, the text is written to modQrCodeTxt under
    ''' modPathBmp on channel 1. QRCode.exe under strPf and strDirSie then runs with the same text
    ''' as its argument. WaitForExit holds the form until it finishes, and a launch failure only
    ''' shows its message.
    ''' </summary>
    Private Sub Leer_QrCode()
        If Not String.IsNullOrEmpty(mQrcode) Then
            strLinea = mQrcode
            If Mid(mVecRfc, 8, 1) = "1" Then
                FileOpen(1, modPathBmp + "\" + modQrCodeTxt, OpenMode.Output)
                Print(1, strLinea)
                FileClose(1)
                '15-nov-2013 08:17 a.m.
                Try
                    proLoc = New Process()
                    proLoc.StartInfo.FileName = strPf & strDirSie & "\Facturación Rfc\QRCode.exe"
                    proLoc.StartInfo.Arguments = mQrcode
                    proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    proLoc.Start()
                    proLoc.WaitForExit()
                    proLoc.Close()
                Catch Exc As Exception
                    MessageBox.Show(Exc.Message)
                End Try
            End If
        End If
    End Sub
End Class
