Imports Microsoft.VisualBasic

Imports System
Imports System.Windows.Forms

Imports System.Net.Mail

Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports System.Data
Imports System.Data.SqlClient

Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Management


Partial Public Class frmRfc_MantParametros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This holds the result of the confirmation boxes. It is compared with MsgBoxResult.Yes, which
    ''' has the same numeric value as DialogResult.Yes.
    ''' </summary>
    Private Respuesta As Object

    Private Sub BtnActAgeCxc_Click(sender As Object, e As EventArgs) Handles BtnActAgeCxc.Click

        ' Clicks are ignored while a run is in progress, so only one update can run at a time.
        If (BGWCxcDox.IsBusy) Then Return

        Dim mensaje As String
        Dim result As DialogResult
        Dim iRet As Integer
        Dim bUpDateFactVnc As Boolean = False
        Dim bUpDateAgeCxc As Boolean

        bUpDateAgeCxc = False
        iRet = 1
        mensaje = "Deseas actualizar los documentos de cuentas por cobrar " &
                  "con los datos de serie de factura y agente?"

        ' The two check boxes select one of four confirmation texts. With neither box checked, the
        ' update still runs in its basic mode.
        If (ChkActFecVencCxC.Checked) Then bUpDateFactVnc = True
        If (ChkActAgeCxc.Checked) Then bUpDateAgeCxc = True

        If (bUpDateFactVnc And bUpDateAgeCxc) Then
            mensaje = "Deseas actualizar los documentos de cuentas por cobrar " &
                      "con los datos de serie y vencimiento de factura y agente asignado?"
        ElseIf (bUpDateFactVnc And Not bUpDateAgeCxc) Then
            mensaje = "Deseas actualizar los documentos de cuentas por cobrar " &
                      "con los datos de serie y vencimiento de factura?"
        ElseIf (Not bUpDateFactVnc And bUpDateAgeCxc) Then
            mensaje = "Deseas actualizar los documentos de cuentas por cobrar " &
                      "con los datos de agente asignado?"
        Else
            mensaje = "Deseas actualizar los documentos de cuentas por cobrar " &
                      "con los datos de serie de factura?"
        End If

        ' Cancel returns here without touching any data.
        result = MessageBox.Show(mensaje, "Actualizar", MessageBoxButtons.OKCancel)

        If (result = DialogResult.OK) Then

            ' Progress reporting must be switched on before RunWorkerAsync, because
            ' Actualizar_FolioEnCxc calls ReportProgress.
            BGWCxcDox.WorkerReportsProgress = True
            PBar1.Visible = True

            If (Not BGWCxcDox.IsBusy) Then

                BGWCxcDox.RunWorkerAsync()

                ' This loop pumps messages with DoEvents until the worker ends, so the handler
                ' returns only after the whole run. The form keeps processing the worker's Invoke,
                ' progress and completion messages meanwhile.
                While (BGWCxcDox.IsBusy())
                    Application.DoEvents()
                End While

            End If

        End If

    End Sub
    ''' <summary>
    ''' This method builds three in-memory lookups: customers, active invoices and CxC documents.
    ''' For each CxC document whose customer and reference both match, it updates CxcDoc and then
    ''' CxcDox, counting matched documents in i for the security log. Missing data aborts the run
    ''' only when the chosen mode needs it.
    ''' </summary>
    Private Sub Actualizar_FolioEnCxc()

        Dim i As Integer
        Dim iContaAvance As Integer
        Dim sMsg, sTituloAge As String
        Dim Rfc As DataTable
        Dim Cxc As DataTable
        Dim iDiasVence, iCasoProceso As Integer
        Dim fOrigen As Date
        Dim fcalVence As Date
        ' These lookups are built by BuildIndex from column 0 of each table and read in the loop
        ' with TryGetValue.
        Dim cFac As New Dictionary(Of String, DataRow)
        Dim cCxc As New Dictionary(Of String, DataRow)
        Dim cCtes As New Dictionary(Of String, DataRow)
        Dim bUpDateFactVnc As Boolean = False
        Dim bUpDateAgeCxc As Boolean = False

        Dim strSerie As String
        Dim strNumero As String
        Dim strNumAgente As String
        Dim strCliente As String
        Dim strClave As String
        Dim iNumClv As Integer
        Dim strNomAgent As String
        Dim strNumFactura As String

        Dim sql As String
        Rfc = New DataTable()
        Cxc = New DataTable()


        bUpDateFactVnc = False
        bUpDateAgeCxc = False

        ' The mode is taken from the check boxes once, at the start of the run.
        If (ChkActFecVencCxC.Checked) Then bUpDateFactVnc = True
        If (ChkActAgeCxc.Checked) Then bUpDateAgeCxc = True

        Dim dts As DataTable

        ' The customer rows are read by position further down: 0 key, 1 agent name, 2 days until
        ' due, 3 agent number, 4 agent title.
        dts = Leer_DatosClienteCxC("*")  'Lista de todos los clientes

        If dts.Rows.Count > 0 Then

            cCtes = BuildIndex(dts, 0)

        Else

            ' An empty customer list aborts only when an agent update was asked for. Otherwise
            ' cCtes stays empty, and because every document must match a customer, the loop then
            ' updates nothing.
            If (bUpDateAgeCxc) Then

                MsgBox("No hay clientes para actualizar agente asignado")
                Return

            End If

        End If


        ' Only invoices with status 1 are read. Column 0, the invoice number, becomes the key.
        ' Serie is trimmed in SQL so the value written later has no padding.
        sql = "SELECT DISTINCT " &
              "  RfcFacturas.RfcFacturas_Factura AS Factura, " &
              "  RTRIM( LTRIM( RfcFacturas.RfcFacturas_FeSer ) ) AS Serie, " &
              "  RfcFacturas.RfcFacturas_Fecha AS Fecha " &
              "FROM " &
              "  RfcFacturas " &
              "WHERE " &
              "  RfcFacturas_StatusFac = 1 " &
              " ORDER BY " &
              "  Factura ASC, Serie ASC;"


        ' Invoices come through modstrcnnBDRFC and CxC documents through modstrcnnBDCxc, so the
        ' two are joined in memory rather than in SQL.
        Using cnn As New SqlConnection(modstrcnnBDRFC),
              cmd As New SqlCommand(sql, cnn)

            cmd.CommandType = CommandType.Text

            Using adp As New SqlDataAdapter(cmd)
                adp.Fill(Rfc)
            End Using

        End Using


        If Rfc.Rows.Count > 0 Then

            cFac = BuildIndex(Rfc, 0)

        Else

            ' As with customers, an empty invoice list stops the run only when a due-date update
            ' was asked for.
            If (bUpDateFactVnc) Then

                MsgBox("No hay facturas para actualizar serie o fecha de vencimiento")
                Return

            End If

        End If

        ' Only documents with a positive reference are read. Each reference is later looked up in
        ' the invoice index as CStr(reference); for example, reference 1520 must match the invoice
        ' key "1520".
        sql = "SELECT " &
              " RTRIM(CxcDoc_Cve) AS CxcDoc_Cve, " &
              " RTRIM(CxcDoc_Doc) AS CxcDoc_Doc, " &
              " RTRIM(CxcDoc_Cli) AS CxcDoc_Cli, " &
              " CxcDoc_Ref " &
              "FROM " &
              "  CxcDoc " &
              "WHERE " &
              "  CxcDoc_Ref > 0 " &
              " ORDER BY " &
              "  CxcDoc_Cve ASC;"

        Using cnn As New SqlConnection(modstrcnnBDCxc),
              cmd As New SqlCommand(sql, cnn)

            cmd.CommandType = CommandType.Text

            Using adp As New SqlDataAdapter(cmd)
                adp.Fill(Cxc)
            End Using

        End Using


        ' With no CxC documents there is nothing to update, so this check aborts in every mode.
        If Cxc.Rows.Count > 0 Then

            cCxc = BuildIndex(Cxc, 0)

        Else
            MsgBox("No hay documentos en cuentas por cobrar para actualizar")
            Return
        End If

        '------------------------------------------------------------------------

        i = 0

        iContaAvance = 0

        ' Invoke runs the bar setup on the form's thread. Maximum is the number of CxC rows, which
        ' also bounds the counter sent with ReportProgress.
        Me.Invoke(Sub()
                      Me.PBar1.BringToFront()
                      Me.PBar1.Value = iContaAvance
                      Me.PBar1.Visible = True
                      Me.PBar1.Maximum = Cxc.Rows.Count
                  End Sub)

        ' The values used for each row come from the cCxc entry with the same key, not directly
        ' from the row.
        For Each row As DataRow In Cxc.Rows

            iContaAvance = iContaAvance + 1

            ' Column 0 is CxcDoc_Cve. Here it serves only as the lookup key and the label in the
            ' progress text.
            strNumFactura = CType(row(0), String)

            ' pb1Msg is shared with BGWCxcDox_ProgressChanged, which shows it in frmCalculando on
            ' the next progress report.
            pb1Msg = "Analizando documento " & strNumFactura & "."

            ' The counter is held at Maximum so the reported value never exceeds what the bar
            ' holds; with 250 rows it stops at 250.
            If (iContaAvance >= Me.PBar1.Maximum) Then
                iContaAvance = Me.PBar1.Maximum
            End If

            ' Progress is reported only while BGWCxcDox is running.
            If (BGWCxcDox.IsBusy) Then

                BGWCxcDox.ReportProgress(iContaAvance)

            End If

            ' Defaults are reset for every row, so values from the previous document never carry
            ' over.
            strCliente = String.Empty
            strNumero = "0"
            strClave = "0"
            iNumClv = 0
            iDiasVence = 0
            strNumAgente = "00000"
            sTituloAge = String.Empty
            strSerie = ""
            fOrigen = Now.Date
            fcalVence = Now.Date.AddDays(iDiasVence)
            strNomAgent = String.Empty
            Dim dato As DataRow = Nothing

            ' The variable dato is reused for three lookups in turn. After each successful
            ' TryGetValue it holds the row from that index, so the column positions read next
            ' depend on which lookup ran last.
            If cCxc.TryGetValue(strNumFactura, dato) Then

                strClave = CType(dato(0), String)
                strNumero = CType(dato(1), String)
                strCliente = CType(dato(2), String)  'Cliente del documento de cxc
                iNumClv = CType(dato(3), Integer)    'Referencia del documento de cxc

                ' Documents without a customer are skipped and not counted.
                If (String.IsNullOrEmpty(strCliente)) Then Continue For


                ' Customers missing from the list are skipped, so their documents keep their
                ' current agent and dates.
                If (cCtes.TryGetValue(strCliente, dato)) Then

                    strCliente = CType(dato(0), String)
                    strNomAgent = CType(dato(1), String)
                    iDiasVence = CType(dato(2), Integer)
                    strNumAgente = CType(dato(3), String)
                    sTituloAge = CType(dato(4), String)

                    ' Se trata de obtner el folio del documento de venta a partir del documento de cxc relacionado

                    If cFac.TryGetValue(CStr(iNumClv), dato) Then

                        strSerie = CType(dato(1), String)
                        fOrigen = CType(dato(2), Date)
                        fOrigen = fOrigen.Date
                        ' The due date is the invoice date, with its time dropped, plus the
                        ' customer's days. For example, an invoice dated 10 March with 30 days
                        ' gives 9 April.
                        fcalVence = fOrigen.AddDays(iDiasVence)

                        ' The case number encodes the two options: 1 for neither, 2 for due date
                        ' only, 3 for agent only, 4 for both. Both update routines receive it.
                        iCasoProceso = 1

                        If (bUpDateFactVnc) And (bUpDateAgeCxc) Then
                            iCasoProceso = 4
                        ElseIf (bUpDateFactVnc) And Not (bUpDateAgeCxc) Then
                            iCasoProceso = 2
                        ElseIf Not (bUpDateFactVnc) And (bUpDateAgeCxc) Then
                            iCasoProceso = 3
                        Else
                            iCasoProceso = 1
                        End If

                        pb1Msg = "Actualizando CxcDoc " & strNumFactura & "."

                        If (iContaAvance >= Me.PBar1.Maximum) Then
                            iContaAvance = Me.PBar1.Maximum
                        End If

                        If (BGWCxcDox.IsBusy) Then

                            BGWCxcDox.ReportProgress(iContaAvance)

                        End If
                        ' This receives the document number, the agent name, the reference as
                        ' text, the invoice date, the computed due date and the case.
                        ActualizarTablasCxCDocCdx(strNumero, strNomAgent, CStr(iNumClv), fOrigen, fcalVence, iCasoProceso)

                        pb1Msg = "Actualizando CxcDox " & strNumFactura & "."

                        If (iContaAvance >= Me.PBar1.Maximum) Then
                            iContaAvance = Me.PBar1.Maximum
                        End If

                        If (BGWCxcDox.IsBusy) Then

                            BGWCxcDox.ReportProgress(iContaAvance)

                        End If
                        ' This runs after the CxcDoc update and is keyed by the document key. It
                        ' receives the agent number, agent title, serie, the reference as text and
                        ' the case.
                        ActualizarOInsertarCxcDox(strClave, strNumAgente, sTituloAge, strSerie, CStr(iNumClv), iCasoProceso)

                        ' This counts documents that reached both updates. The count is used only
                        ' in the log message.
                        i = i + 1

                    End If

                End If

            End If

        Next

        '------------------------------------------------------------------------

        sMsg = String.Empty

        ' The log text follows the same four cases as iCasoProceso.
        If (bUpDateFactVnc) And (bUpDateAgeCxc) Then
            sMsg = " numero de factura, fecha de vencimiento y agente "
        ElseIf (bUpDateFactVnc) And Not (bUpDateAgeCxc) Then
            sMsg = " numero de factura y fecha de vencimiento "
        ElseIf Not (bUpDateFactVnc) And (bUpDateAgeCxc) Then
            sMsg = " numero de factura y agente "
        Else
            sMsg = " numero de factura "
        End If

        strTipo = "P"
        ' Registra_seguridad runs after strTipo and strActividad are set. Tipo "P" is paired with
        ' a text describing an automated process and the count of documents.
        strActividad = "Proceso Automátizado: Se actualizo tabla CxcDox con" & sMsg & "a " & i.ToString() & " documentos de cxc."

        Registra_seguridad()

    End Sub

    Private Sub ChkActFecVencCxC_CheckedChanged(sender As Object, e As EventArgs) Handles ChkActFecVencCxC.CheckedChanged

    End Sub

    ''' <summary>
    ''' DoWork hands the whole update to the form's thread through Invoke. It runs there while
    ''' BtnActAgeCxc_Click keeps messages flowing with DoEvents, and an exception thrown inside
    ''' reaches RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub BGWCxcDox_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGWCxcDox.DoWork

        Me.Invoke(Sub() Actualizar_FolioEnCxc())

    End Sub

    Private Sub BGWCxcDox_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWCxcDox.ProgressChanged

        ' ProgressPercentage carries the row counter here, not a percentage, which is why it is
        ' compared with PBar1.Maximum.
        Dim progress As Integer = e.ProgressPercentage

        If (progress >= PBar1.Maximum) Then progress = PBar1.Maximum

        PBar1.Value = progress

        Try
            ' Failures while showing the status text are ignored, so a display problem never stops
            ' progress handling.
            frmCalculando.ShowStatus(pb1Msg)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BGWCxcDox_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWCxcDox.RunWorkerCompleted

        ' This runs once the worker ends, whether or not an error occurred. The bar is hidden and
        ' sent back in every case.
        frmCalculando.Hide()
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        PBar1.Visible = False
        PBar1.SendToBack()

    End Sub

    ''' <summary>
    ''' Checking the box is kept only if the database BdPdv_Ventas exists on mInstPdv. Otherwise it
    ''' is unchecked again, which re-enters this handler with Checked false and does nothing more.
    ''' </summary>
    Private Sub ChkPdvUseBdPdvVentas_CheckedChanged(sender As Object, e As EventArgs) Handles ChkPdvUseBdPdvVentas.CheckedChanged
        If ChkPdvUseBdPdvVentas.Checked = True Then
            mInstPdv = mInstPdv
            modSvrSql = modSvrSql
            If ModuleCedis.CheckDatabaseExists(mInstPdv, "BdPdv_Ventas") = False Then
                MessageBox.Show("No se encuentra BDPdv_Ventas", "Error en BD...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ChkPdvUseBdPdvVentas.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' rad1 forces the option off and locks it. Any other choice unlocks it without checking it
    ''' again.
    ''' </summary>
    Private Sub rad1_CheckedChanged(sender As Object, e As EventArgs) Handles rad1.CheckedChanged
        If rad1.Checked = True Then
            ChkPdvUseBdPdvVentas.Checked = False
            ChkPdvUseBdPdvVentas.Enabled = False
        Else
            ChkPdvUseBdPdvVentas.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' The update button is visible only while the cashier option is checked.
    ''' </summary>
    Private Sub ChkGlobalCashier_CheckedChanged(sender As Object, e As EventArgs) Handles ChkGlobalCashier.CheckedChanged
        If ChkGlobalCashier.Checked = True Then
            BtnGlobalCashierUpd.Visible = True
        Else
            BtnGlobalCashierUpd.Visible = False
        End If

        ' chkGlobalActivate is shown while either global option is on. When it is unchecked and
        ' becomes visible again, it takes its starting value from character 71 of mVecRfc. When
        ' both options are off, it is cleared and hidden.
        If ChkGlobalSameDay.Checked = True Or ChkGlobalCashier.Checked = True Then
            If chkGlobalActivate.Checked = True Then
                'Sin cambios...
            Else
                If Mid(mVecRfc, 71, 1) = "1" Then
                    chkGlobalActivate.Checked = True 'Si está marcado desde inicio
                Else
                    chkGlobalActivate.Checked = False
                End If
                chkGlobalActivate.Visible = True
            End If
        Else
            chkGlobalActivate.Checked = False
            chkGlobalActivate.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' This applies the same rule for chkGlobalActivate as ChkGlobalCashier_CheckedChanged, so the
    ''' two handlers must be changed together.
    ''' </summary>
    Private Sub ChkGlobalSameDay_CheckedChanged(sender As Object, e As EventArgs) Handles ChkGlobalSameDay.CheckedChanged
        If ChkGlobalSameDay.Checked = True Or ChkGlobalCashier.Checked = True Then
            If chkGlobalActivate.Checked = True Then
                'Sin cambios...
            Else
                If Mid(mVecRfc, 71, 1) = "1" Then
                    chkGlobalActivate.Checked = True 'Si está marcado desde inicio
                Else
                    chkGlobalActivate.Checked = False
                End If
                chkGlobalActivate.Visible = True
            End If
        Else
            chkGlobalActivate.Checked = False
            chkGlobalActivate.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' chk93 and chk93Split exclude each other. Checking chk93 clears and hides the split option;
    ''' unchecking it shows the option again, with its value taken from character 72 of mVecRfc.
    ''' </summary>
    Private Sub chk93_CheckedChanged(sender As Object, e As EventArgs) Handles chk93.CheckedChanged
        If chk93.Checked Then
            chk93Split.Checked = False
            chk93Split.Visible = False
        Else
            If Mid(mVecRfc, 72, 1) = "1" Then
                chk93Split.Checked = True 'Si está marcado desde inicio
            Else
                chk93Split.Checked = False
            End If
            chk93Split.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' chk93PPD is shown only while chk93Split is on, starting from character 73 of mVecRfc. Hiding
    ''' it leaves its Checked value as it was.
    ''' </summary>
    Private Sub chk93Split_CheckedChanged(sender As Object, e As EventArgs) Handles chk93Split.CheckedChanged
        If chk93Split.Checked = True Then
            If Mid(mVecRfc, 73, 1) = "1" Then
                chk93PPD.Checked = True 'Si está marcado desde inicio
            Else
                chk93PPD.Checked = False
            End If
            chk93PPD.Visible = True
        Else
            chk93PPD.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' chkValDateTktMostr follows the same pattern with character 74: it is shown from the starting
    ''' value and hidden without changing Checked.
    ''' </summary>
    Private Sub chkValTkt_CheckedChanged(sender As Object, e As EventArgs) Handles chkValTkt.CheckedChanged
        If chkValTkt.Checked = True Then
            If Mid(mVecRfc, 74, 1) = "1" Then
                chkValDateTktMostr.Checked = True 'Si está marcado desde inicio
            Else
                chkValDateTktMostr.Checked = False
            End If
            chkValDateTktMostr.Visible = True
        Else
            chkValDateTktMostr.Visible = False
        End If
    End Sub

    Private Sub BtnGlobalCashierUpd_Click(sender As Object, e As EventArgs) Handles BtnGlobalCashierUpd.Click
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Value = 0
        PBar1.Style = ProgressBarStyle.Continuous
        ' The button stays disabled until bwFgCaj completes, so RunWorkerAsync is not called again
        ' on a busy worker, which would throw.
        BtnGlobalCashierUpd.Enabled = False

        ' The bar starts as a marquee because the total is unknown until the worker's first report
        ' with a positive total.
        PBar1.Style = ProgressBarStyle.Marquee
        PBar1.MarqueeAnimationSpeed = 30
        bwFgCaj.RunWorkerAsync()

    End Sub

    Private Sub bwFgCaj_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwFgCaj.DoWork
        ' The worker is passed in so UpdateRfcFgCaj_Background can send ProgressInfo objects
        ' through it.
        UpdateRfcFgCaj_Background(DirectCast(sender, System.ComponentModel.BackgroundWorker), e, True)
    End Sub

    Private Sub bwFgCaj_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwFgCaj.ProgressChanged
        Dim info As ProgressInfo = TryCast(e.UserState, ProgressInfo)
        If info IsNot Nothing AndAlso info.Total > 0 Then
            ' The first report with a positive total switches the bar to continuous and sets
            ' Maximum once. Later totals are not applied.
            If PBar1.Style <> ProgressBarStyle.Continuous Then
                PBar1.Style = ProgressBarStyle.Continuous
                PBar1.MarqueeAnimationSpeed = 0
                PBar1.Maximum = info.Total
            End If
            ' Current is clamped to Maximum; for example, Current 120 with Total 100 shows 100.
            PBar1.Value = Math.Min(info.Current, PBar1.Maximum)
        End If
        If info IsNot Nothing Then
            If Not String.IsNullOrEmpty(info.Phase) Then

            End If
        End If
    End Sub

    Private Sub bwFgCaj_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwFgCaj.RunWorkerCompleted
        ' The button is re-enabled in every outcome, including cancellation and error.
        BtnGlobalCashierUpd.Enabled = True
        PBar1.Style = ProgressBarStyle.Continuous
        If e.Cancelled Then
            MessageBox.Show("Proceso cancelado.")
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Completado.")
        End If
    End Sub

    Private Sub GuardarToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles GuardarToolStripButton.Click
        Try
            ' bolError is cleared first. Logging and closing happen only if it is still False
            ' after Proceso_grabar returns.
            bolError = False
            Proceso_grabar()

            If bolError = False Then

                'Registro de modificación...

                strMsg = ""
                ' Each flag character of mVecRfc is compared with the same position in strVecSeg.
                ' For each difference, a short tag plus the new value is appended; for example,
                ' position 1 going from "0" to "1" adds " Cfd1".
                If Microsoft.VisualBasic.Mid(mVecRfc, 1, 1) <> Microsoft.VisualBasic.Mid(strVecSeg, 1, 1) Then
                    strMsg = strMsg & " Cfd" & Microsoft.VisualBasic.Mid(mVecRfc, 1, 1)
                End If
                If Microsoft.VisualBasic.Mid(mVecRfc, 2, 1) <> Microsoft.VisualBasic.Mid(strVecSeg, 2, 1) Then
                    strMsg = strMsg & " Pdf" & Microsoft.VisualBasic.Mid(mVecRfc, 2, 1)
                End If
                If Microsoft.VisualBasic.Mid(mVecRfc, 3, 1) <> Microsoft.VisualBasic.Mid(strVecSeg, 3, 1) Then
                    strMsg = strMsg & " Pdf" & Microsoft.VisualBasic.Mid(mVecRfc, 3, 1)
                End If
                If Microsoft.VisualBasic.Mid(mVecRfc, 4, 1) <> Microsoft.VisualBasic.Mid(strVecSeg, 4, 1) Then
                    strMsg = strMsg & " Cad" & Microsoft.VisualBasic.Mid(mVecRfc, 4, 1)
                End If
                If Microsoft.VisualBasic.Mid(mVecRfc, 5, 1) <> Microsoft.VisualBasic.Mid(strVecSeg, 5, 1) Then
                    strMsg = strMsg & " PdfR" & Microsoft.VisualBasic.Mid(mVecRfc, 5, 1)
                End If
                If Microsoft.VisualBasic.Mid(mVecRfc, 6, 1) <> Microsoft.VisualBasic.Mid(strVecSeg, 6, 1) Then
                    strMsg = strMsg & " Msg" & Microsoft.VisualBasic.Mid(mVecRfc, 6, 1)
                End If

                If Microsoft.VisualBasic.Mid(mVecRfc, 7, 1) <> Microsoft.VisualBasic.Mid(strVecSeg, 7, 1) Then
                    strMsg = strMsg & " Txt" & Microsoft.VisualBasic.Mid(mVecRfc, 7, 1)
                End If

                If Microsoft.VisualBasic.Mid(mVecRfc, 8, 1) <> Microsoft.VisualBasic.Mid(strVecSeg, 8, 1) Then
                    strMsg = strMsg & " Cfdi" & Microsoft.VisualBasic.Mid(mVecRfc, 8, 1)
                End If

                If Microsoft.VisualBasic.Mid(mVecRfc, 9, 1) <> Microsoft.VisualBasic.Mid(strVecSeg, 9, 1) Then
                    strMsg = strMsg & " Rfg" & Microsoft.VisualBasic.Mid(mVecRfc, 9, 1)
                End If

                ' Position 23 is the only flag past position 9 that this log compares.
                If Microsoft.VisualBasic.Mid(mVecRfc, 23, 1) <> Microsoft.VisualBasic.Mid(strVecSeg, 23, 1) Then
                    strMsg = strMsg & " NvfNc" & Microsoft.VisualBasic.Mid(mVecRfc, 23, 1)
                End If

                ' Folio and reference changes record both the old and new text; for example, 100
                ' changed to 150 adds " Fac100 a 150".
                If strFolAnt <> ctxtFolio.Text Then
                    strMsg = strMsg & " Fac" & strFolAnt & " a " & ctxtFolio.Text
                End If
                If strRefAnt <> ctxtReferencia.Text Then
                    strMsg = strMsg & " Ref" & strRefAnt & " a " & ctxtReferencia.Text
                End If

                strTipo = "M"
                strActividad = "Modificación parámetros" & strMsg

                ' The activity text is cut to 200 characters and trimmed before it is logged.
                strActividad = Microsoft.VisualBasic.Mid(strActividad, 1, 200).Trim
                If Len(strActividad) > 200 Then
                    strActividad = Microsoft.VisualBasic.Mid(strActividad, 1, 200)
                End If

                Registra_seguridad()

                cmbSistema.Focus()

                Me.Close()


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'Boton de alta de sucursales
    Private Sub aLTAsUCToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles aLTAsUCToolStripButton.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' ShowDialog blocks until the dialog closes, and Dispose then frees the form. The wait
        ' cursor spans the time it takes to open.
        Dim frmObj As New frmRfc_ManAltSuc
        frmObj.ShowDialog()
        frmObj.Dispose()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub EstadisticaToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles EstadisticaToolStripButton.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim frmObj As New frmRfc_ManEstFacSit()
        frmObj.ShowDialog()
        frmObj.Dispose()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub AUdFacSatToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles AUdFacSatToolStripButton1.Click

        ' Only Yes opens the audit form. No is the default button, so pressing Enter cancels.
        Respuesta = MessageBox.Show("ESTE PROCESO:" & Chr(13) &
                                    "1. Lee las facturas emitidas en el SAT, y" & Chr(13) &
                                    "2. Verifica contra facturas en Base de Datos. " & Chr(13) & Chr(13) &
                                    "Confirmar...", "Auditar facturas...",
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        If Respuesta = MsgBoxResult.Yes Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim frmObj As New frmRfc_AuditoriaFacSat()
            frmObj.ShowDialog()
            frmObj.Dispose()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub AuditoriaFacturacionToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles AuditoriaFacturacionToolStripButton1.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim frmObj As New frmRfc_AudFac()
        frmObj.ShowDialog()
        frmObj.Dispose()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub ParametrosToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles ParametrosToolStripButton.Click
        Dim frmObj As New FrmRfc_MantParametrosCxC
        frmObj.ShowDialog()
        frmObj.Dispose()

        ' CargarParametros runs only after the dialog has closed.
        CargarParametros()

    End Sub

    Private Sub MétodoDePagoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MétodoDePagoToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim frmObj As New frmRfc_AltaPluMp
        frmObj.ShowDialog()
        frmObj.Dispose()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub AltaDePlusClaveDeProductosSATToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AltaDePlusClaveDeProductosSATToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim frmObj As New frmRfc_AltaPluSat
        frmObj.ShowDialog()
        frmObj.Dispose()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub AltaDeSkusClaveDeProductosSATToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AltaDeSkusClaveDeProductosSATToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim frmObj As New frmRfc_AltaSkuSat
        frmObj.ShowDialog()
        frmObj.Dispose()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub AltaDeeventosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AltaDeeventosToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim frmObj As New frmRfc_AltaEventos
        frmObj.ShowDialog()
        frmObj.Dispose()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub AltaDeRFCEnbancosSATToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AltaDeRFCEnbancosSATToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim frmObj As New frmRfc_AltaBcoSat
        frmObj.ShowDialog()
        frmObj.Dispose()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub ConfigurarPólizaContableToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConfigurarPólizaContableToolStripMenuItem.Click
        Dim frmObj As New frmRfc_AltaCtasCnt
        frmObj.ShowDialog()
        frmObj.Dispose()

        ' As with the CxC parameters, CargarParametros runs only after the accounting-entry dialog
        ' has closed.
        CargarParametros()

    End Sub

    Private Sub TablaParaAplicaciónContableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TablaParaAplicaciónContableToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim frmObj As New frmRfc_AltaTabApl
        frmObj.ShowDialog()
        frmObj.Dispose()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub SóloPersonalAutorizadoDeSierraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SóloPersonalAutorizadoDeSierraToolStripMenuItem.Click
        Beep()
        strPsw = InputBox("Para uso exclusivo de Contoso...", "Clave de acceso...")
        If strPsw <> (Now.Year + Now.Month + Now.Day + 1991).ToString() Then
            Beep()
            MessageBox.Show("Contraseña inválida", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Respuesta = MessageBox.Show("ESTE PROCESO:" & Chr(13) &
                                    "Modifica el número de cliente." & Chr(13) & Chr(13) &
                                    "Confirmar...", "Modificar claves...",
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        ' GroupBox17 is shown only on Yes. No is the default button, so pressing Enter leaves it
        ' hidden.
        If Respuesta = MsgBoxResult.Yes Then
            Me.GroupBox17.Visible = True
        End If
    End Sub

End Class
