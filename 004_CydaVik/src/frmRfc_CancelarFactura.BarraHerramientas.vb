' Handles the toolbar of the invoice-cancellation form, plus a routine that blanks an accounting
' entry in one transaction. The main path is the cancel button. It refuses invoices with payment
' receipts, credit notes or receivable credits, then checks the invoice PDF and the related
' document. It then calls Proceso_CancelarFactura and, when bolBaja comes back set, records the
' cancellation, may cancel the accounting entry and logs the action. The handlers share form-level
' values such as mFac, mFec, mCli, mFeSer, strPdf and modTipoSistema, so a value set in one step
' is read by a later one. Other buttons open dialogs, a report, PDF files or outside programs, and
' one stamps a watermark on the PDF of an already cancelled invoice.
Imports System.Data.SqlClient
Imports System.IO
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Math
Partial Public Class frmRfc_CancelarFactura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears CntPol_UUID in CntPol and marks the matching CntCdx rows as cancelled, with zero
    ''' debit and credit and no UUID. The ArgumentException for an empty key is thrown before the
    ''' Try, so it reaches the caller. A database error is rolled back, rethrown, shown through
    ''' Logger.Show and turned into False. True means at least one row changed in either table.
    ''' </summary>
    Public Function BorrarPolizaYCardex(ByVal poliza As String) As Boolean

        Dim todoBien As Boolean = False

        If poliza Is Nothing OrElse poliza.Trim = "" Then
            Throw New ArgumentException("La clave de la póliza no puede ir vacía.")
        End If

        Try
            Using Cnx As New SqlConnection(modstrcnnBDCnt)
                Cnx.Open()

                ' Both commands are bound to Tran, so if the second update fails the rollback
                ' below also undoes the first.
                Using Tran As SqlTransaction = Cnx.BeginTransaction()

                    Try
                        Dim strSQLcardex As String
                        Dim strSQLPolizas As String

                        Dim numFilasAfectadas1 As Integer
                        Dim numFilasAfectadas2 As Integer


                        strSQLPolizas = "UPDATE CntPol SET CntPol_UUID = NULL WHERE CntPol_Clave = @Clave"

                        strSQLcardex = "UPDATE CntCdx SET CntCdx_Nom = 'C A N C E L A D O', CntCdx_Des = 'C A N C E L A D O', CntCdx_Deb = 0, CntCdx_Hab = 0, CntCdx_Uuid = NULL WHERE CntCdx_Clave = @Clave"

                        Using Cmd As New SqlCommand(strSQLPolizas, Cnx, Tran)
                            ' The key is trimmed before being sent, so " P123 " and "P123" select
                            ' the same rows in both tables.
                            Cmd.Parameters.Add("@Clave", SqlDbType.Char).Value = poliza.Trim
                            numFilasAfectadas2 = Cmd.ExecuteNonQuery()
                        End Using

                        Using Cmd As New SqlCommand(strSQLcardex, Cnx, Tran)
                            Cmd.Parameters.Add("@Clave", SqlDbType.Char).Value = poliza.Trim

                            numFilasAfectadas1 = Cmd.ExecuteNonQuery()
                        End Using

                        ' Si llegamos hasta aquí es que no se produjo ninguna excepción
                        ' y por tanto todas las actualizaciones se hicieron correctamente.
                        ' Confirmamos todos los cambios.
                        Tran.Commit()

                        ' Computed after the commit: a key that matches no rows commits an empty
                        ' transaction and returns False, the same result as a failure but without
                        ' any message.
                        todoBien = numFilasAfectadas1 > 0 OrElse numFilasAfectadas2 > 0

                    Catch ex As Exception
                        ' Si llegamos hasta aquí es que se produjo una excepción.
                        ' Anulamos todos los cambios.
                        Tran.Rollback()
                        ' Rethrowing after the rollback hands the error to the outer Catch, which
                        ' reports it and sets the False result.
                        Throw
                    End Try
                End Using
            End Using
        Catch ex As Exception
            Logger.Show(ex.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            todoBien = False
        End Try

        Return todoBien

    End Function

    Private Sub ConsultarFacturasSatToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarFacturasSatToolStripButton1.Click
        Cursor.Current = Cursors.WaitCursor
        ' mRecEle is reset before the detail dialog opens. The invoice list is reloaded through
        ' Proceso_consultarFacturas only after that dialog has closed and been disposed.
        mRecEle = 0
        Dim frmModalPdsAlta As New frmRfc_FacturasDetalle
        frmModalPdsAlta.ShowDialog()
        frmModalPdsAlta.Dispose()

        Cursor.Current = Cursors.Default
        Proceso_consultarFacturas()

    End Sub

    Private Sub CancelarRepToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelarRepToolStripButton1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmModalPdsAlta As New frmRfc_CanRecElePag
        frmModalPdsAlta.ShowDialog()
        frmModalPdsAlta.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AuditoriaToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AuditoriaToolStripButton1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmModalPdsAlta As New frmRfc_AuditoriaCanc
        frmModalPdsAlta.ShowDialog()
        frmModalPdsAlta.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reprints the cancelled-invoice report. modRep, the amount in words in modImpTxt and
    ''' modDataView are all set before frmRfc_ImpReportes is shown. modTipoSistema is saved first
    ''' and restored at the end, so the reprint leaves it unchanged.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        modRep = 3
        'Reporte de Factura cancelada
        Cursor.Current = Cursors.WaitCursor
        Dim frmModalPdsAlta As frmRfc_ImpReportes
        ' Obtiene el importe en letras
        If strMon = "1" Then
            ' Called only when strMon is "1". The amount is rounded to two decimals afterwards in
            ' either case, e.g. 1234.567 becomes 1234.57.
            Convierte_a_Dolares()
        End If
        decTotal = Math.Round(CDec(decTotal), 2)

        ' claImpTxt works through its fields: the amount and currency code go in and
        ' Clase_StrImporte is cleared. After Clase_ConvierteImporteAtexto the text is read back
        ' from that same field into modImpTxt.
        claImpTxt.Clase_DblImporte = decTotal
        claImpTxt.Clase_StrImporte = ""
        claImpTxt.Clase_StrMoneda = "P"
        claImpTxt.Clase_ConvierteImporteAtexto()
        modImpTxt = claImpTxt.Clase_StrImporte

        modDataView = davCdx
        modTipoSistemaAnt = modTipoSistema
        frmModalPdsAlta = New frmRfc_ImpReportes
        frmModalPdsAlta.ShowDialog()
        frmModalPdsAlta.Dispose()

        Cursor.Current = Cursors.Default
        strTipo = "R"
        ' The log line pads the invoice number to eight digits, e.g. "123" becomes "00000123",
        ' then appends the total, date, client, lblRfc and name.
        strActividad = "Reporte: Reimpresión factura " + StrDup(8 - Len(txtFactura.Text.Trim), "0") + txtFactura.Text.Trim + " " + Format(decTotal, "#,##0.00").ToString + "  " + CDate(lblFecha.Text.Trim).ToShortDateString + " " + txtCli.Text.Trim + " " + lblRfc.Text.Trim + " " + lblNombre.Text.Trim

        ' The activity text is cut to its first 200 characters before Registra_seguridad is
        ' called.
        If Len(strActividad) > 200 Then
            strActividad = Mid(strActividad, 1, 200)
        End If
        Registra_seguridad()
        modTipoSistema = modTipoSistemaAnt
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Proceso_cancelar()
    End Sub

    Private Sub CancelarFacToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelarFacToolStripButton.Click
        ' Clears the related-document values and the request and response strings left by any
        ' earlier cancellation, because InsertNewCancel receives them at the end of this handler.
        datFacRel = Nothing
        intFacRel = Nothing
        strSerRel = Nothing
        mUuidRel = Nothing
        strEnvio = String.Empty
        strRespXML = String.Empty

        'OBSERVACION:
        'SE AGREGO VALIDACION PARA QUE NO PERMITIERA LA CANCELACION CUANDO
        'LA FACTURA TIENE RECIBOS DE PAGO
        strFacturas = "SELECT * FROM RfcCdxPag WHERE RfcCdxPag_Fac = " + PreparaStr(Val(txtFactura.Text))
        ' bolExisteRegistro is read right after Leer_Documento with the query left in strFacturas.
        ' A match stops the cancellation before anything is changed.
        Leer_Documento()
        If bolExisteRegistro Then
            Beep()
            MessageBox.Show("La factura " + txtFactura.Text + " tiene recibos electrónicos de pago aplicados.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        'OBSERVACION:
        'SE AGREGO VALIDACION PARA QUE NO PERMITIERA LA CANCELACION CUANDO
        'LA FACTURA TIENE NOTAS DE CREDITO
        strFacturas = "SELECT * FROM RfcFacturas WHERE RfcFacturas_FolioFac = " + PreparaStr(Val(txtFactura.Text)) + " AND RfcFacturas_Tip = " + PreparaStr("N")
        ' Same pattern for credit notes: an RfcFacturas row of type "N" whose RfcFacturas_FolioFac
        ' is this invoice blocks the cancellation.
        Leer_Documento()
        If bolExisteRegistro Then
            Beep()
            MessageBox.Show("La factura " + txtFactura.Text + " tiene notas de crédito aplicadas.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If


        ' Verificar que la factura no tenga abonos en Cxc
        If Mid(mVecRfc, 77, 1) = "1" Then
            cnnBDCxc.ConnectionString = modstrcnnBDCxc
            cnnBDCxc.Open()
            strFacturaX = StrDup(8 - Len(txtFactura.Text), "0") + txtFactura.Text
            strCxc = "SELECT SUM(CxcCdx_Hab) FROM CxcCdx " + _
            " WHERE CxcCdx_Cli = " + PreparaStr(txtCli.Text) + _
            " AND CxcCdx_Doc = " + PreparaStr(strFacturaX)
            cmdCxc = New SqlCommand(strCxc, cnnBDCxc)
            Try
                ' If the query fails or its result can't be assigned, decAbo becomes 0 and the
                ' check lets the cancellation go on.
                decAbo = cmdCxc.ExecuteScalar
            Catch ex As Exception
                decAbo = 0
            End Try
            cnnBDCxc.Close()
            cnnBDCxc.Dispose()
            If decAbo > 0 Then
                Beep()
                MessageBox.Show("La factura " + strFacturaX + " ya tiene abonos aplicados por " + Format(decAbo, "#,##0.00").ToString + " en Cuentas por cobrar.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If
        ' **********************************************
        modTipoSistemaAnt = modTipoSistema
        mFeSer = lblFeSer.Text.Trim
        mFac = txtFactura.Text.Trim
        ' intFacCancelar receives the numeric invoice number. If the text is not an integer,
        ' TryParse leaves it at 0.
        Integer.TryParse(txtFactura.Text.Trim, intFacCancelar)
        datFecha = lblFecha.Text
        mFec = Format(datFecha.Date, "dd-MM-yyyy").ToString
        Try
            ' mFac is left-padded to modintDigFac digits for the file name, e.g. "45" with
            ' modintDigFac = 6 becomes "000045". A longer number is left as it is.
            If modintDigFac > Len(mFac.ToString.Trim) Then
                mFac = StrDup(modintDigFac - Len(mFac.ToString.Trim), "0") + mFac.ToString.Trim
            End If
        Catch ex As Exception
        End Try
        mCli = lblNombre.Text.Trim

        ' Dots, dashes, commas, quotes and characters not allowed in file names become spaces.
        ' Runs of four, three and two spaces are then collapsed, e.g. "A.B, S/A" becomes "A B S
        ' A".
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
        mCli = Replace(mCli, Chr(34), " ")
        mCli = Replace(mCli, "    ", " ")
        mCli = Replace(mCli, "   ", " ")
        mCli = Replace(mCli, "  ", " ")
        ' The PDF name is the series, the padded invoice, the date as dd-MM-yyyy and the cleaned
        ' client name. strPdfC is the same name with "C" after the invoice number, the name the
        ' watermarked copy gets.
        strPdf = mPathPdf + mFeSer + mFac + " " + mFec + " " + mCli + ".pdf"
        strPdfC = mPathPdf + mFeSer + mFac + "C " + mFec + " " + mCli + ".pdf"

        ' The PDF must already exist when any of characters 1, 8 or 22 of mVecRfc is "1".
        ' Otherwise the form is reset and nothing is cancelled.
        If Mid(mVecRfc, 1, 1) = "1" Or Mid(mVecRfc, 8, 1) = "1" Or Mid(mVecRfc, 22, 1) = "1" Then
            If Not System.IO.File.Exists(strPdf) Then
                Beep()
                MessageBox.Show("No existe el documento pdf" + Chr(13) + strPdf + Chr(13) + "Reimprima el documento para generar el pdf", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Proceso_cancelar()
                Exit Sub
            End If
        End If

        ' strFactura is the series followed by the invoice number padded to eight digits. It is
        ' used in the log entry and in the final message.
        strFactura = lblFeSer.Text.Trim + StrDup(8 - Len(txtFactura.Text.Trim), "0") + txtFactura.Text.Trim

        ErrorProv.SetError(txtFacCxc, "")

        ' Index 0 of cmbTipRel requires a related document number. Other indexes skip the lookup
        ' and clear mUuidRel and bolExisteFac.
        If cmbTipRel.SelectedIndex = 0 Then
            Try
                intFacRel = CInt(txtFacCxc.Text)
            Catch ex As Exception
                intFacRel = 0
            End Try
            intFac = intFacRel
            If intFac = 0 Then
                Beep()
                ErrorProv.SetError(txtFacCxc, "Debe indicar el documento relacionado para este cliente.")
                txtFacCxc.Focus()
                Exit Sub
            End If
            ' The related document is searched in up to three places: intFacBD 0 first, then 1
            ' when bolCnxBDRfcAnt is set, then 2 when bolCnxBDRfcAnt2 is also set. The search
            ' stops at the first place where Leer_FacRel sets bolExisteFac.
            intFacBD = 0
            Leer_FacRel()
            If Not bolExisteFac Then
                If bolCnxBDRfcAnt Then
                    intFacBD = 1
                    Leer_FacRel()
                    If Not bolExisteFac Then
                        If bolCnxBDRfcAnt2 Then
                            intFacBD = 2
                            Leer_FacRel()
                            If Not bolExisteFac Then
                                Beep()
                                Logger.Show("No existe el documento relacionado para este cliente.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                ErrorProv.SetError(txtFacCxc, "No existe el documento relacionado para este cliente.")
                                txtFacCxc.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Else
                    Beep()
                    Logger.Show("No existe el documento relacionado para este cliente.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ErrorProv.SetError(txtFacCxc, "No existe el documento relacionado para este cliente.")
                    txtFacCxc.Focus()
                    Exit Sub
                End If
            End If
        Else
            mUuidRel = ""
            bolExisteFac = False
        End If

        ' The recording, accounting and logging below run only when Proceso_CancelarFactura leaves
        ' bolBaja set.
        Proceso_CancelarFactura()
        If bolBaja Then

            ' The relation code is the combo index plus one, as two digits, e.g. index 0 gives
            ' "01" and index 2 gives "03".
            Dim strCancRel = (cmbTipRel.SelectedIndex + 1).ToString.PadLeft(2, "0")

            ' In VB an empty string compares equal to Nothing, so the "" set for other combo
            ' indexes also takes this branch, and no related document is passed to
            ' InsertNewCancel.
            If mUuidRel = Nothing Then
                intFacRel = 0
                datFacRel = Nothing
                strSerRel = Nothing
            End If

            InsertNewCancel(intFacCancelar, mFeSer, datFecha, lblUuid.Text.Trim, strCancRel,
                            intFacRel, strSerRel, datFacRel, mUuidRel,
                            statusCanc, statusUUIDCanc, strEnvio, strRespXML)

            ' The accounting entry is cancelled only when character 76 of mVecRfc is "1" and
            ' mCnxCnt is 1.
            If Mid(mVecRfc, 76, 1) = "1" And mCnxCnt = 1 Then
                CancelPolCnt(intFacCancelar, mFeSer)
            End If

            strTipo = "B"
            ' bolInter picks the log wording: when it is off the entry notes internet problems,
            ' and when it is on it names the address in strEmail1 that was notified.
            If Not bolInter Then
                strActividad = "Baja: Cancelación Factura " + strFactura + " " + Format(decTotal, "#,##0.00").ToString + "  " + CDate(lblFecha.Text.Trim).ToShortDateString + " " + txtCli.Text.Trim + " " + lblRfc.Text.Trim + " " + lblNombre.Text.Trim + ",  -  Problemas con internet."
            Else
                strActividad = "Baja: Cancelación Factura " + strFactura + " " + Format(decTotal, "#,##0.00").ToString + "  " + CDate(lblFecha.Text.Trim).ToShortDateString + " " + txtCli.Text.Trim + " " + lblRfc.Text.Trim + " " + lblNombre.Text.Trim + ",  -  Notificado por E-mail a " + strEmail1
            End If
            If Len(strActividad) > 200 Then
                strActividad = Mid(strActividad, 1, 200)
            End If

            Registra_seguridad()
            MessageBox.Show("Factura " + strFactura + " cancelada...", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' These last steps run whether or not the cancellation went through, returning the form to
        ' its empty state for the next invoice.
        modTipoSistema = modTipoSistemaAnt
        txtFactura.Enabled = True
        Proceso_cancelar()
        txtFactura.Focus()
    End Sub

    Private Sub InstructivoToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstructivoToolStripButton2.Click
        'Abre el instructivo para cancelar CFDI
        strPdf = strPF + strDirSie + strDirFac + "\InstructivoCancelarCfdi.pdf"
        ' Starts a process on the instructions PDF so that its associated viewer opens it. Close
        ' only frees the Process object and leaves the viewer running.
        Try
            proProc = New Process
            proProc.StartInfo.FileName = strPdf
            proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proProc.Start()
            proProc.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Private Sub ConsultarPdfStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarPdfStripButton3.Click
        opfExplorador.Reset()
        opfExplorador.InitialDirectory = mPathPdf
        opfExplorador.Filter = "key files (*.pdf)|*.pdf"
        opfExplorador.FilterIndex = 2
        opfExplorador.RestoreDirectory = True
        ' The chosen file is opened as a stream only to confirm it can be read, then closed before
        ' its path is started so the viewer can open it.
        If opfExplorador.ShowDialog = Windows.Forms.DialogResult.OK Then
            stmRuta = opfExplorador.OpenFile()
            If Not stmRuta Is Nothing Then
                strPdf = opfExplorador.FileName.Trim
                stmRuta.Close()
                Try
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

    Private Sub CancelarSatToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelarSatToolStripButton1.Click
        'REDIRECCIONAR SITIO SAT PARA VERIFICAR STATUS DE LAS FACTURAS (EN PROCESO DE CANCELAR)
        Cursor.Current = Cursors.WaitCursor
        Dim sitioSat As String = "https://portalcfdi.facturaelectronica.sat.gob.mx/"
        ' Opens the public SAT portal in the default browser so the status of invoices pending
        ' cancellation can be checked there.
        System.Diagnostics.Process.Start(sitioSat)
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub VerificarCnxToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerificarCnxToolStripButton1.Click
        'Verificar las conexiones con otras empresas
        Cursor.Current = Cursors.WaitCursor
        strPdf = strPF + strDirUti + "\SieCxi.exe"
        ' A missing or failing SieCxi.exe is reported in a message box instead of stopping the
        ' form.
        Try
            proProc = New Process
            proProc.StartInfo.FileName = strPdf
            proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proProc.Start()
            proProc.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AgregarCanceladoToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgregarCanceladoToolStripButton1.Click
        'agrega una marca de agua para documentos cancelados.
        modStrFactura = txtFactura.Text
        If modStrFactura = "" Then
            Beep()
            MessageBox.Show("Debe indicar un número de factura", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtFactura.Focus()
            Exit Sub
        End If
        ' A non-numeric entry only returns focus to the box, with no message.
        If Not Integer.TryParse(modStrFactura.Trim, modFactura) Then 'valor numerico de la factura
            txtFactura.Focus()
            Exit Sub
        End If
        Leer_Factura2()
        ' Per the message, a strStatusFac of "1" means the invoice is not cancelled, so the
        ' watermark is refused and the form is reset.
        If strStatusFac = "1" Then
            MessageBox.Show("La factura no está cancelada" + Chr(13), "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Proceso_cancelar()
            Exit Sub
        End If

        ' *********** modulo para añadir imagen de documento cancelado **************
        mFac = txtFactura.Text.Trim
        mFec = Format(datFecha.Date, "dd-MM-yyyy").ToString
        Try
            If modintDigFac > Len(mFac.ToString.Trim) Then
                mFac = StrDup(modintDigFac - Len(mFac.ToString.Trim), "0") + mFac.ToString.Trim
            End If
        Catch ex As Exception
        End Try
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
        mCli = Replace(mCli, Chr(34), " ")
        mCli = Replace(mCli, "    ", " ")
        mCli = Replace(mCli, "   ", " ")
        mCli = Replace(mCli, "  ", " ")
        strPdf = mPathPdf + mFeSer + mFac + " " + mFec + " " + mCli + ".pdf"
        If Not System.IO.File.Exists(strPdf) Then
            Beep()
            MessageBox.Show("No existe el documento pdf" + Chr(13) + strPdf + Chr(13) + "Reimprima el documento para generar el pdf", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Proceso_cancelar()
            Exit Sub
        End If
        ' *********************** Crear la imagen
        strPdf1 = mPathPdf + mFeSer + mFac + " " + mFec + " " + mCli + ".pdf"
        strPdf2 = mPathPdf + mFeSer + mFac + "C " + mFec + " " + mCli + ".pdf"
        ' ************ we will add the watermark in this variable
        strMarcaAgua = strPF + strDirSie + "\Facturación Rfc\Logos\Cancelado.png"
        Dim bolMarcaOk As Boolean = False
        Try
            ' The watermarked copy is written to strPdf2, the "C" name; bolMarcaOk tells whether
            ' it was written.
            AddWatermarkImage(strPdf1, strPdf2, strMarcaAgua)
            bolMarcaOk = True
        Catch ex As Exception

        End Try
        ' *************** Proceso para carpetas con permiso restringido
        Try
            ' The original PDF is deleted only when the watermarked copy was written.
            If bolMarcaOk Then Kill(strPdf1)
        Catch ex As Exception

        End Try
        ' Errors from the watermark or from deleting the original are ignored, so every run that
        ' gets this far ends with a beep and a reset.
        Beep()
        Proceso_cancelar()
    End Sub
End Class
