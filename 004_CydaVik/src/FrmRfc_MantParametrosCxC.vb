' Maintains accounts-receivable settings and runs two batch jobs that copy invoice data into the
' CxC tables. Three flags are single characters at positions 65, 66 and 75 of mVecRfc, which is
' stored in the RfcParametros row keyed '0001'. Leer_Parametros loads the flags and the CxC type
' into the controls and keeps a snapshot, and Grabar_Parametros saves them and logs what changed.
' Each job starts from a button through a BackgroundWorker whose DoWork runs it on the form thread
' with Me.Invoke. A job queues per-key rows in DataTables, then applies them in one transaction
' through temp tables filled by SqlBulkCopy.
Imports System.Data.SqlClient
Imports System.ComponentModel

Public Class FrmRfc_MantParametrosCxC

#Region "    DECLARACION de VARIABLES"
    Private cnnBDRFC As New SqlConnection
    Private dapParametros As New SqlDataAdapter
    Private darParametros As SqlDataReader
    Private dasParametros As New DataSet
    Private cmdParametros As New SqlCommand
    Private strParametros As String
    ''' <summary>
    ''' Key of the single parameter row read and written in both RfcParametros and RfcParametrosCxC.
    ''' </summary>
    Dim strPrm As String = "0001"
    ''' <summary>
    ''' Status window used by both workers' ProgressChanged handlers; it is recreated there if it
    ''' was closed, and hidden on completion.
    ''' </summary>
    Dim frmCalculando As New frmRfc_Calculando
    ''' <summary>
    ''' Status text set by the job methods just before ReportProgress and read by the
    ''' ProgressChanged handlers; it is the only text passed between them.
    ''' </summary>
    Dim pb1Msg As String
    Dim dtTip As New DataTable
    ''' <summary>
    ''' Documents queued by Actualizar_RefEnCxcDoc; shown by BGWCxcDocRef_RunWorkerCompleted and in
    ''' the security log.
    ''' </summary>
    Dim countDocsCxCRef As Integer = 0
    ''' <summary>
    ''' Documents queued by Actualizar_FolioEnCxc; shown by BGWCxcDox_RunWorkerCompleted and in the
    ''' security log.
    ''' </summary>
    Dim countDocs As Integer = 0
    ''' <summary>
    ''' Shared out-variable for every TryGetValue in both job loops; each lookup overwrites it, with
    ''' Nothing on a miss, so values must be read from it before the next lookup.
    ''' </summary>
    Dim rwDataRow As DataRow = Nothing
    Dim strVecSeg As String
    Dim cxCTip As String
    Dim cxCTipDes As String
    Dim cxCTipNat As String
    ''' <summary>
    ''' Mode for the BGWCxcDocRef job: False (BtnFacToCxcDoc) writes only CxcDoc_Ref, True
    ''' (BtnCxcCliNom) writes only customer names to CxcDoc and CxcCdx.
    ''' ApplyBulkUpdatesForReferences reads it, so it must be set before RunWorkerAsync.
    ''' </summary>
    Dim bolCxcCliNom As Boolean
#End Region

    ''' <summary>
    ''' LoadCfg runs before resizing and centering so the controls already hold the stored values; a
    ''' missing logo or icon is ignored and the form still opens.
    ''' </summary>
    Private Sub FrmRfc_MantParametrosCxC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadCfg()
        Dim mResizeForm As New claseResizeForm
        mResizeForm.ResizeForm(Me, mWidht, mHeight)
        CenterToScreen()

        ''---------- Logo de la empresa ----------'
        Dim mExhibeLogo1c As New claseLogoSierra
        '-------- Lee datos del Logo ---------'
        mExhibeLogo1c.clase_ExhibeLogo()
        Try
            PicLogo.Image = mExhibeLogo1c.clase_picLogo1c
        Catch ex As Exception

        End Try
        Try
            Me.Icon = mExhibeLogo1c.clase_icon
        Catch ex As Exception

        End Try

    End Sub

    Public Sub LoadCfg()
        ' Switches off the WinForms cross-thread access check for the whole process, not only for
        ' this form.
        Control.CheckForIllegalCrossThreadCalls = False

        PBar1.Visible = False

        ' Shows the CxC server and database from module-level settings; both boxes are read-only
        ' here.
        TxbSvrCxC.Text = mSvrCxc
        TxbBdCxC.Text = mStrSvrCxc

        TxbSvrCxC.ReadOnly = True
        TxbBdCxC.ReadOnly = True
        ' The type controls start disabled; setting ChkRepCxc.Checked inside Leer_Parametros fires
        ' ChkRepCxc_CheckedChanged, which enables them again when the flag at position 75 is on.
        TxbCaDes.Enabled = False
        cmbTipCA.Enabled = False
        Call Leer_Parametros()
    End Sub

    Private Sub ChkRepCxc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkRepCxc.CheckedChanged
        ' The type code and description apply only when CxC replication is on, so they are
        ' editable only while the box is checked.
        TxbCaDes.Enabled = ChkRepCxc.Checked
        cmbTipCA.Enabled = ChkRepCxc.Checked
    End Sub

    ''' <summary>
    ''' Turns a value into an SQL literal for string-built queries: blank or whitespace gives the
    ''' bare word NULL, otherwise single quotes are doubled and the trimmed text is wrapped in
    ''' quotes. Example: "O'Hara " becomes 'O''Hara', and strPrm "0001" becomes '0001'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        Dim strRegresa As String
        If strValor.Trim = "" Then
            strRegresa = "NULL"
            Return strRegresa
        End If
        strValor = Replace(strValor, "'", "''")
        strRegresa = "'" & strValor.Trim & "'"
        Return strRegresa
    End Function

    Private Sub Leer_Parametros()
        ' Runs first so cmbTipCA has its data source before SelectedValue is set further down.
        Leer_TipCxc()
        Try
            ' Reads the parameter row; the flag string is column index 43. When no row comes back,
            ' mVecRfc keeps whatever value it already had.
            strParametros = "SELECT * FROM RfcParametros " & _
                            "WHERE RfcParametros_ClaveParametros = " & PreparaStr(strPrm)

            Using tmpcnn As New SqlClient.SqlConnection(modstrcnnBDRFC)
                Using tmpcmd As New SqlClient.SqlCommand(strParametros, tmpcnn)
                    tmpcnn.Open()
                    Using tmpdar As SqlClient.SqlDataReader = tmpcmd.ExecuteReader
                        If tmpdar.HasRows = True Then
                            If tmpdar.Read = True Then
                                Try
                                    ' A null or non-string column makes GetString throw. The
                                    ' fallback is 100 zeros, which means every flag is off and is
                                    ' long enough for the Mid writes up to position 75 in
                                    ' Grabar_Parametros.
                                    mVecRfc = tmpdar.GetString(43)
                                Catch ex As Exception
                                    mVecRfc = StrDup(100, "0")
                                End Try
                            End If
                        End If
                    End Using
                End Using
            End Using

            ' Mid is 1-based: position 65 drives the due-date option, 66 the agent option and 75
            ' CxC replication. Any character other than "1" reads as off, including the empty
            ' result Mid returns when the string is too short to reach the position.
            If Mid(mVecRfc, 65, 1) = "1" Then
                ChkActFecVencCxC.Checked = True
            Else
                ChkActFecVencCxC.Checked = False
            End If

            If Mid(mVecRfc, 66, 1) = "1" Then
                ChkActAgeCxc.Checked = True
            Else
                ChkActAgeCxc.Checked = False
            End If

            If Mid(mVecRfc, 75, 1) = "1" Then
                ChkRepCxc.Checked = True
            Else
                ChkRepCxc.Checked = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally

        End Try

        Try
            ' With replication on, the CxC type, description and nature come from RfcParametrosCxC
            ' columns 1 to 3. A bad column falls back to its own default only, and a missing row
            ' leaves the previous values in place.
            If Mid(mVecRfc, 75, 1) = "1" Then
                strParametros = "SELECT * FROM RfcParametrosCxC " & _
                                "WHERE RfcParametrosCxC_ClaveParametros = " & PreparaStr(strPrm)

                Using tmpcnn As New SqlClient.SqlConnection(modstrcnnBDRFC)
                    Using tmpcmd As New SqlClient.SqlCommand(strParametros, tmpcnn)
                        tmpcnn.Open()
                        Using tmpdar As SqlClient.SqlDataReader = tmpcmd.ExecuteReader
                            If tmpdar.HasRows = True Then
                                If tmpdar.Read = True Then
                                    Try
                                        mCxCTip = tmpdar.GetString(1).Trim
                                    Catch ex As Exception
                                        mCxCTip = "010"
                                    End Try
                                    Try
                                        mCxCTipDes = tmpdar.GetString(2).Trim
                                    Catch ex As Exception
                                        mCxCTipDes = "ABONO"
                                    End Try
                                    Try
                                        mCxCTipNat = tmpdar.GetString(3).Trim
                                    Catch ex As Exception
                                        mCxCTipNat = "1"
                                    End Try
                                End If
                            End If
                        End Using
                    End Using
                End Using
            Else
                ' Replication off: fixed defaults, type 010 with nature 1.
                mCxCTip = "010"
                mCxCTipDes = "ABONO"
                mCxCTipNat = "1"
            End If

            TxbCaDes.Text = mCxCTipDes
            ' Selects the combo entry whose CxcTip_Tip equals the stored type code.
            cmbTipCA.SelectedValue = mCxCTip

            ' Snapshot of the values as loaded or last saved. Grabar_Parametros compares against it
            ' to log only the settings that changed.
            strVecSeg = mVecRfc
            cxCTip = mCxCTip
            cxCTipDes = mCxCTipDes
            cxCTipNat = mCxCTipNat

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        End Try

    End Sub

    Public Sub Grabar_Parametros()
        Dim bolError As Boolean = False
        ' Copies the three check boxes into mVecRfc with the Mid statement, which replaces one
        ' character in place and needs the string to reach position 75. The vector changes in
        ' memory before the UPDATE, so after a failed save it holds the new flags while strVecSeg
        ' still holds the old ones.
        If ChkActFecVencCxC.Checked = True Then
            Mid(mVecRfc, 65, 1) = "1"
        Else
            Mid(mVecRfc, 65, 1) = "0"
        End If
        If ChkActAgeCxc.Checked = True Then
            Mid(mVecRfc, 66, 1) = "1"
        Else
            Mid(mVecRfc, 66, 1) = "0"
        End If
        If ChkRepCxc.Checked = True Then
            Mid(mVecRfc, 75, 1) = "1"
        Else
            Mid(mVecRfc, 75, 1) = "0"
        End If

        '------------- Actualizamos parametros -------------------------------
        Dim strQuery As String = "UPDATE RfcParametros SET " & _
                                 "RfcParametros_VecRfc = @vecRfc " & _
                                 "WHERE RfcParametros_ClaveParametros = @clave;"
        ' The whole string goes back as one parameter, so positions this form does not edit are
        ' written back exactly as they were loaded.
        Try
            Using cnn As New SqlClient.SqlConnection(modstrcnnBDRFC)
                Using cmd As New SqlClient.SqlCommand(strQuery, cnn)
                    cmd.Parameters.AddWithValue("@vecRfc", mVecRfc)
                    cmd.Parameters.AddWithValue("@clave", strPrm)
                    cnn.Open()
                    Dim Filas As Integer = cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            bolError = True
            MessageBox.Show("Error al actualizar parametros: " & ex.Message)
        End Try
        ' The CxC type is saved only when replication is on; otherwise mCxCTip and its description
        ' stay as loaded and never appear in the change log. RevisaBdRfc_ParametrosCxC(True) runs
        ' before the UPDATE, which only changes an existing row for key strPrm.
        If Mid(mVecRfc, 75, 1) = "1" Then
            Call RevisaBdRfc_ParametrosCxC(True)
            mCxCTip = CStr(Me.cmbTipCA.SelectedValue)
            mCxCTipDes = Me.TxbCaDes.Text.Trim
            ' Nature is always stored as 1, matching Leer_TipCxc, which offers only types with
            ' CxcTip_Nat = '1'.
            mCxCTipNat = "1"
            strQuery = "UPDATE RfcParametrosCxC SET " & _
                       "RfcParametrosCxC_Tip = @tip, " & _
                       "RfcParametrosCxC_Des = @des, " & _
                       "RfcParametrosCxC_Nat = @nat " & _
                       "WHERE RfcParametrosCxC_ClaveParametros = @clave;"
            Try
                Using cnn As New SqlClient.SqlConnection(modstrcnnBDRFC)
                    Using cmd As New SqlClient.SqlCommand(strQuery, cnn)
                        cmd.Parameters.AddWithValue("@tip", mCxCTip)
                        cmd.Parameters.AddWithValue("@des", mCxCTipDes)
                        cmd.Parameters.AddWithValue("@nat", mCxCTipNat)
                        cmd.Parameters.AddWithValue("@clave", strPrm)
                        cnn.Open()
                        Dim Filas As Integer = cmd.ExecuteNonQuery()
                    End Using
                End Using
            Catch ex As Exception
                bolError = True
                MessageBox.Show("Error al actualizar parametros cxc: " & ex.Message)
            End Try
        End If

        ' The security log is written only when both UPDATEs succeeded. Each changed flag adds its
        ' name and new value, and each changed type adds old and new values; turning on only the
        ' agent flag gives "Modificación parámetros CxC ActAge 1". With nothing changed, the log
        ' still records the bare title.
        If bolError = False Then
            Dim strParam As Object = ""
            If Mid(mVecRfc, 65, 1) <> Mid(strVecSeg, 65, 1) Then
                strParam = strParam & " ActFecVenc " & Mid(mVecRfc, 65, 1)
            End If
            If Mid(mVecRfc, 66, 1) <> Mid(strVecSeg, 66, 1) Then
                strParam = strParam & " ActAge " & Mid(mVecRfc, 66, 1)
            End If
            If Mid(mVecRfc, 75, 1) <> Mid(strVecSeg, 75, 1) Then
                strParam = strParam & " RepCxc " & Mid(mVecRfc, 75, 1)
            End If
            If cxCTip <> mCxCTip Then
                strParam = strParam & " CxcTip " & cxCTip & " a " & mCxCTip
            End If
            If cxCTipDes <> mCxCTipDes Then
                strParam = strParam & " CxCTipDes " & cxCTipDes & " a " & mCxCTipDes
            End If
            ''-------- Registro de seguridad --------''
            strTipo = "M"
            strActividad = "Modificación parámetros CxC" & strParam
            ' The activity text is cut to 200 characters before logging.
            strActividad = Mid(strActividad, 1, 200).Trim
            If Len(strActividad) > 200 Then
                strActividad = Mid(strActividad, 1, 200)
            End If
            ' Registra_seguridad takes its input from strTipo and strActividad, so both are set
            ' first; M marks a parameter change.
            Call Registra_seguridad()
            ' Refreshing the snapshot makes the next save compare against what was just stored.
            strVecSeg = mVecRfc
            cxCTip = mCxCTip
            cxCTipDes = mCxCTipDes
            cxCTipNat = mCxCTipNat
        End If
    End Sub

    ''' <summary>
    ''' Loads nature-1 movement types from the CxC database, ordered by code, and binds them to
    ''' cmbTipCA. COALESCE keeps the label when the description is null, so code 010 with no
    ''' description shows "010 - " rather than a null label. On error a message is shown and the
    ''' combo keeps its earlier binding.
    ''' </summary>
    Private Sub Leer_TipCxc()
        Try
            Dim qryString As String
            qryString = "SELECT *, ( CxcTip_Tip + ' - ' + COALESCE(CxcTip_Des, '') ) AS nom FROM CxcTip WHERE CxcTip_Nat = '1' ORDER BY CxcTip_Tip ASC;"
            dtTip = New DataTable

            Using tmpcnn As New SqlClient.SqlConnection(modstrcnnBDCxc)
                Using tmpcmd As New SqlClient.SqlCommand(qryString, tmpcnn)
                    tmpcmd.CommandType = CommandType.Text
                    Using tmpdar As New SqlClient.SqlDataAdapter(tmpcmd)
                        tmpdar.Fill(dtTip)
                    End Using
                End Using
            End Using

            With cmbTipCA
                .DataSource = dtTip
                .DisplayMember = "nom"
                ' SelectedValue reads and writes CxcTip_Tip, the value Leer_Parametros sets and
                ' Grabar_Parametros saves.
                .ValueMember = "CxcTip_Tip"
            End With
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
    End Sub

    Private Sub BtnActAgeCxc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnActAgeCxc.Click
        With BGWCxcDox
            ' Either job is refused while either worker runs, because both share PBar1, pb1Msg,
            ' frmCalculando and rwDataRow.
            If .IsBusy = True OrElse BGWCxcDocRef.IsBusy Then
                Exit Sub
            End If
        End With
        Dim strMsg As String
        Dim dRes As DialogResult
        Dim bolFecVenc As Boolean = False
        Dim bolAge As Boolean = False

        strMsg = "Deseas actualizar los documentos de cuentas por cobrar con los datos de serie de factura y agente?"

        If ChkActFecVencCxC.Checked = True Then bolFecVenc = True
        If ChkActAgeCxc.Checked = True Then bolAge = True
        ' The prompt wording follows the two check boxes; each of the four combinations has its
        ' own text, so the initial strMsg is always replaced.
        If bolFecVenc = True And bolAge = True Then
            strMsg = "Deseas actualizar los documentos de cuentas por cobrar con los datos de serie y vencimiento de factura y agente asignado?"
        ElseIf bolFecVenc = True And bolAge = False Then
            strMsg = "Deseas actualizar los documentos de cuentas por cobrar con los datos de serie y vencimiento de factura?"
        ElseIf bolFecVenc = False And bolAge = True Then
            strMsg = "Deseas actualizar los documentos de cuentas por cobrar con los datos de agente asignado?"
        Else
            strMsg = "Deseas actualizar los documentos de cuentas por cobrar con los datos de serie de factura?"
        End If

        dRes = MessageBox.Show(strMsg, "Actualizar", MessageBoxButtons.OKCancel)
        If dRes = System.Windows.Forms.DialogResult.OK Then
            ' After starting the worker, the handler spins on DoEvents until the worker is done;
            ' that message pumping lets the Me.Invoke in DoWork and the progress events run on
            ' this thread while the handler waits.
            With BGWCxcDox
                .WorkerReportsProgress = True
                PBar1.Visible() = True
                If Not (.IsBusy) Then
                    .RunWorkerAsync()
                    While .IsBusy
                        Application.DoEvents()
                    End While
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Matches each CxC document that has an invoice reference to its customer and to its active
    ''' invoice. It then queues updates for CxcDoc (reference, name, dates), CxcCdx (name, dates)
    ''' and CxcDox (folio, agent, series). Each queue has a dictionary so only one row exists per
    ''' key, and a later document with the same key overwrites the earlier values. Everything is
    ''' written in a single call to ApplyBulkUpdatesForFolio at the end.
    ''' </summary>
    Private Sub Actualizar_FolioEnCxc()

        Dim tbFac As DataTable
        Dim tbVtaFac As New DataTable
        Dim tbCxcDoc As New DataTable
        Dim dcDatos As Dictionary(Of String, DataRow) = Nothing
        Dim vtaFacIndex As Dictionary(Of String, DataRow) = Nothing
        Dim CxcDocIndex As Dictionary(Of String, DataRow) = Nothing
        Dim curCliNumCta As String
        Dim curCliNom As String
        Dim curCliAge As String
        Dim curCliNomAge As String
        Dim curCliFacSerie As String
        Dim curFactura As Integer
        Dim strRazon As String
        Dim curFechaLimite As Date
        Dim curFechaFac As Date
        Dim numIntDocCxc As String
        Dim curFacFchVen As Date
        Dim bolActFecVen As Boolean = False
        Dim bolAge As Boolean = False
        Dim numDiasCred As Integer

        Dim qrystring As String

        Dim bulkDocUpdates As DataTable = CreateDocUpdateTable()
        Dim bulkCdxUpdates As DataTable = CreateCdxUpdateTable()
        Dim bulkDoxUpdates As DataTable = CreateDoxUpdateTable()
        Dim docUpdateRows As New Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)
        Dim cdxUpdateRows As New Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)
        Dim doxUpdateRows As New Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)

        If ChkActFecVencCxC.Checked = True Then
            bolActFecVen = True
        End If

        If ChkActAgeCxc.Checked = True Then
            bolAge = True
        End If

        ''---------- Clientes de CxC ----------''
        tbFac = CType(Leer_DatosClienteCxC("*"), DataTable)

        If tbFac.Rows.Count > 0 Then
            dcDatos = BuildIndex(tbFac, 0)
        ElseIf bolAge Then
            MsgBox("No hay clientes para actualizar agente asignado")
            Exit Sub
        End If

        ' Active invoices (status 1) from the RFC database, indexed by invoice number; column 1 is
        ' the trimmed series and column 2 the invoice date.
        qrystring = "SELECT DISTINCT " & _
                    "  RfcFacturas.RfcFacturas_Factura AS Factura, " & _
                    "  RTRIM( LTRIM( RfcFacturas.RfcFacturas_FeSer ) ) AS Serie, " & _
                    "  RfcFacturas.RfcFacturas_Fecha AS Fecha " & _
                    "FROM " & _
                    "  RfcFacturas " & _
                    "WHERE " & _
                    "  RfcFacturas_StatusFac = 1 " & _
                    " ORDER BY " & _
                    "  Factura ASC, Serie ASC;"

        Using tmpcnn As New SqlClient.SqlConnection(modstrcnnBDRFC)
            Using tmpcmd As New SqlClient.SqlCommand(qrystring, tmpcnn)
                tmpcmd.CommandType = CommandType.Text
                Using tmpdar As New SqlClient.SqlDataAdapter(tmpcmd)
                    tmpdar.Fill(tbVtaFac)
                End Using
            End Using
        End Using

        ' With no invoices the job stops only when due dates are requested; otherwise it goes on,
        ' but no document can match, so nothing is queued.
        If tbVtaFac.Rows.Count > 0 Then
            vtaFacIndex = BuildIndex(tbVtaFac, 0)
        ElseIf bolActFecVen Then
            MsgBox("No hay facturas para actualizar serie o fecha de vencimiento")
            Exit Sub
        End If

        ' Only documents that already carry a reference (CxcDoc_Ref > 0) are examined; they are
        ' indexed by CxcDoc_Cve.
        qrystring = "SELECT " & _
                    " RTRIM(CxcDoc_Cve) AS CxcDoc_Cve, " & _
                    " RTRIM(CxcDoc_Doc) AS CxcDoc_Doc, " & _
                    " RTRIM(CxcDoc_Cli) AS CxcDoc_Cli, " & _
                    " CxcDoc_Ref " & _
                    "FROM " & _
                    "  CxcDoc " & _
                    "WHERE " & _
                    "  CxcDoc_Ref > 0 " & _
                    " ORDER BY " & _
                    "  CxcDoc_Cve ASC;"
        Using tmpCnn As New SqlClient.SqlConnection(modstrcnnBDCxc)
            Using tmpCmd As New SqlClient.SqlCommand(qrystring, tmpCnn)
                tmpCmd.CommandType = CommandType.Text
                Using tmpDAr As New SqlClient.SqlDataAdapter(tmpCmd)
                    tmpDAr.Fill(tbCxcDoc)
                End Using
            End Using
        End Using

        If tbCxcDoc.Rows.Count > 0 Then
            CxcDocIndex = BuildIndex(tbCxcDoc, 0)
        Else
            MsgBox("No hay documentos en cuentas por cobrar para actualizar")
            Exit Sub
        End If

        countDocs = 0
        Dim countProgress As Integer = 0
        PBar1.Visible = True
        PBar1.BringToFront()
        PBar1.Minimum = 0
        PBar1.Value = 0
        ' Maximum is at least 1 so an empty table never gives the bar a zero range; countProgress
        ' is clamped to it before each report.
        PBar1.Maximum = Math.Max(1, tbCxcDoc.Rows.Count)

        For Each item As DataRow In tbCxcDoc.Rows

            countProgress += 1
            numIntDocCxc = Convert.ToString(item(0))
            pb1Msg = "Analizando documento " & numIntDocCxc & "."

            ''---------- Actualiza progreso ----------''
            If (countProgress >= PBar1.Maximum) Then countProgress = PBar1.Maximum

            ' ReportProgress is called only while the worker is running; the ProgressChanged
            ' handler then updates the bar and the status window from pb1Msg.
            If Me.BGWCxcDox.IsBusy Then BGWCxcDox.ReportProgress(countProgress)

            curCliNom = String.Empty

            ' Per-document defaults: if no invoice date is found, the invoice date stays today and
            ' the due date becomes today plus the credit days.
            curCliNumCta = "0" : curFactura = 0 : numDiasCred = 0 : curCliAge = String.Empty
            curCliFacSerie = String.Empty : curFechaLimite = Date.Now.Date : curFechaFac = Date.Now.Date
            strRazon = String.Empty
            Dim curRefData As Object
            Dim curSerieData As Object
            Dim curVencData As Object
            ' The document is looked up again in its own index by CxcDoc_Cve, so the rwDataRow
            ' columns are Cve, Doc, Cli and Ref, in the order of the SELECT above.
            If CxcDocIndex IsNot Nothing AndAlso CxcDocIndex.TryGetValue(numIntDocCxc, rwDataRow) Then
                curCliNumCta = Convert.ToString(rwDataRow(0)).Trim
                numIntDocCxc = Convert.ToString(rwDataRow(1)).Trim
                curCliNom = Convert.ToString(rwDataRow(2)).Trim
                curRefData = rwDataRow(3)
                ' A reference that fails to parse sets curFactura to 0, which later looks up
                ' invoice "0".
                If curRefData IsNot Nothing AndAlso (Not Convert.IsDBNull(curRefData)) Then
                    Integer.TryParse(Convert.ToString(curRefData), curFactura)
                End If

                ' Documents with no customer code are skipped before any lookup and are not
                ' counted.
                If String.IsNullOrEmpty(curCliNom) Then Continue For

                ' Customer lookup by CxcDoc_Cli; column 2 is parsed as credit days, and a null or
                ' non-numeric value gives 0 days.
                If dcDatos IsNot Nothing AndAlso dcDatos.TryGetValue(curCliNom, rwDataRow) Then
                    strRazon = Convert.ToString(rwDataRow(1)).Trim
                    curSerieData = rwDataRow(2)
                    If curSerieData IsNot Nothing AndAlso (Not Convert.IsDBNull(curSerieData)) Then
                        Integer.TryParse(Convert.ToString(curSerieData), numDiasCred)
                    End If

                    curCliAge = Convert.ToString(rwDataRow(3)).Trim
                    curCliNomAge = Convert.ToString(rwDataRow(4)).Trim

                    ' The invoice key is the integer's text, so reference 1234 looks up "1234";
                    ' without a matching active invoice, the document is left out entirely.
                    Dim vtaFacKey As String = curFactura.ToString
                    If vtaFacIndex IsNot Nothing AndAlso vtaFacIndex.TryGetValue(vtaFacKey, rwDataRow) Then
                        curCliFacSerie = Convert.ToString(rwDataRow(1)).Trim
                        curVencData = rwDataRow(2)
                        If curVencData IsNot Nothing AndAlso (Not Convert.IsDBNull(curVencData)) Then
                            ' Column 2 is the invoice's Fecha; its date part becomes Fec, and Ven
                            ' adds the customer's credit days. With 30 credit days on an invoice
                            ' dated day D, Fec is D and Ven is D + 30.
                            curFacFchVen = Convert.ToDateTime(curVencData)
                            curFechaFac = curFacFchVen.Date
                        End If

                        curFechaLimite = curFechaFac.AddDays(numDiasCred)

                        Dim docRow As DataRow = Nothing
                        ' CxcDoc rows are keyed by the document number (CxcDoc_Doc), matching the
                        ' join in ApplyBulkUpdatesForFolio. A null Nom or date means the column is
                        ' left as it is, because the SQL CASE keeps the stored value; with the
                        ' due-date option off, only Ref and the name change.
                        If Not docUpdateRows.TryGetValue(numIntDocCxc, docRow) Then
                            docRow = bulkDocUpdates.NewRow()
                            docRow("Doc") = numIntDocCxc
                            bulkDocUpdates.Rows.Add(docRow)
                            docUpdateRows(numIntDocCxc) = docRow
                        End If
                        docRow("Ref") = curFactura
                        docRow("Nom") = If(String.IsNullOrEmpty(strRazon), DBNull.Value, CType(strRazon, Object))
                        docRow("Fec") = If(bolActFecVen, CType(curFechaFac, Object), DBNull.Value)
                        docRow("Ven") = If(bolActFecVen, CType(curFechaLimite, Object), DBNull.Value)

                        ' CxcCdx gets the same name and dates, keyed by the same document number,
                        ' but no reference.
                        Dim cdxRow As DataRow = Nothing
                        If Not cdxUpdateRows.TryGetValue(numIntDocCxc, cdxRow) Then
                            cdxRow = bulkCdxUpdates.NewRow()
                            cdxRow("Doc") = numIntDocCxc
                            bulkCdxUpdates.Rows.Add(cdxRow)
                            cdxUpdateRows(numIntDocCxc) = cdxRow
                        End If
                        cdxRow("Nom") = If(String.IsNullOrEmpty(strRazon), DBNull.Value, CType(strRazon, Object))
                        cdxRow("Fec") = If(bolActFecVen, CType(curFechaFac, Object), DBNull.Value)
                        cdxRow("Ven") = If(bolActFecVen, CType(curFechaLimite, Object), DBNull.Value)

                        Dim facKey As String = curFactura.ToString
                        Dim doxRow As DataRow = Nothing
                        ' CxcDox is keyed by CxcDoc_Cve, so several documents with one Cve share a
                        ' row and the last one wins. Folio is never null, since an Integer's text
                        ' is never empty. Age, NomAge and Serie are sent only with the agent
                        ' option on and a non-empty value; otherwise the null keeps the stored
                        ' value.
                        If Not doxUpdateRows.TryGetValue(curCliNumCta, doxRow) Then
                            doxRow = bulkDoxUpdates.NewRow()
                            doxRow("Cve") = curCliNumCta
                            bulkDoxUpdates.Rows.Add(doxRow)
                            doxUpdateRows(curCliNumCta) = doxRow
                        End If
                        doxRow("Folio") = If(String.IsNullOrEmpty(facKey), DBNull.Value, CType(facKey, Object))
                        doxRow("Age") = If((Not bolAge) OrElse String.IsNullOrEmpty(curCliAge), DBNull.Value, CType(curCliAge, Object))
                        doxRow("NomAge") = If((Not bolAge) OrElse String.IsNullOrEmpty(curCliNomAge), DBNull.Value, CType(curCliNomAge, Object))
                        doxRow("Serie") = If((Not bolAge) OrElse String.IsNullOrEmpty(curCliFacSerie), DBNull.Value, CType(curCliFacSerie, Object))

                        ' Counts every queued document, including ones whose key was already
                        ' queued, so it can exceed the number of rows actually written.
                        countDocs += 1
                    End If
                End If
            End If
        Next
        pb1Msg = "Preparando actualización CxcDoc."
        If (countProgress >= PBar1.Maximum) Then countProgress = PBar1.Maximum
        If Me.BGWCxcDox.IsBusy Then BGWCxcDox.ReportProgress(countProgress)

        ' All three queues go to the database in one transaction. An exception there propagates
        ' out through Me.Invoke to e.Error in RunWorkerCompleted, and the security log below is
        ' skipped.
        ApplyBulkUpdatesForFolio(bulkDocUpdates, bulkCdxUpdates, bulkDoxUpdates, bolAge)

        Dim strCampos As String = String.Empty
        If bolActFecVen = True And bolAge = True Then
            strCampos = " numero de factura, fecha de vencimiento y agente "
        ElseIf bolActFecVen = True And bolAge = False Then
            strCampos = " numero de factura y fecha de vencimiento "
        ElseIf bolActFecVen = False And bolAge = True Then
            strCampos = " numero de factura y agente "
        Else
            strCampos = " numero de factura "
        End If
        ' P marks an automated process in the security log; the field list mirrors the two
        ' options.
        strTipo = "P"
        strActividad = "Proceso Automátizado: Se actualizo tabla CxcDox con" & strCampos & "a " & countDocs.ToString & " documentos de cxc."
        Call Registra_seguridad()
    End Sub

    ''' <summary>
    ''' Me.Invoke runs the whole job on the form's thread and blocks this worker thread until it
    ''' returns; an exception thrown by the job is rethrown here and ends up in e.Error.
    ''' </summary>
    Private Sub BGWCxcDox_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGWCxcDox.DoWork
        ''---------- Actualiza serie de facturas en CxC ----------''
        Me.Invoke(Sub() Actualizar_FolioEnCxc())
    End Sub

    Private Sub BGWCxcDox_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWCxcDox.ProgressChanged
        Try
            ' Guards against a zero-range bar, then clamps the reported value into
            ' Minimum..Maximum, because PBar1.Value throws outside that range. The value is held
            ' in an Object, so the comparisons and the assignment go through late binding.
            If PBar1.Maximum <= 0 Then
                PBar1.Maximum = 1
            End If

            Dim progressValue As Object = e.ProgressPercentage
            If progressValue < PBar1.Minimum Then progressValue = PBar1.Minimum
            If progressValue > PBar1.Maximum Then progressValue = PBar1.Maximum

            PBar1.Value = progressValue
            ' The status window is recreated if the user closed it, then shows the message the job
            ' set last.
            If frmCalculando Is Nothing OrElse frmCalculando.IsDisposed Then
                frmCalculando = New frmRfc_Calculando
            End If
            frmCalculando.ShowStatus(pb1Msg)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs after the job returns, whether it finished, exited early or threw. It shows the
    ''' exception from e.Error, or else the count of queued documents formatted with thousands
    ''' separators.
    ''' </summary>
    Private Sub BGWCxcDox_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWCxcDox.RunWorkerCompleted
        If frmCalculando IsNot Nothing AndAlso (Not frmCalculando.IsDisposed) Then
            frmCalculando.Hide()
        End If
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message)
        Else
            MsgBox("Se actualizaron " & countDocs.ToString("N0") & " documentos en Cxc")
        End If
        PBar1.Visible = False
        PBar1.SendToBack()

    End Sub

    Private Sub BtnFacToCxcDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFacToCxcDoc.Click
        With BGWCxcDocRef
            If .IsBusy = True OrElse BGWCxcDox.IsBusy Then
                Exit Sub
            End If
        End With
        ' Clearing bolCxcCliNom selects reference mode, so ApplyBulkUpdatesForReferences will
        ' write only CxcDoc_Ref.
        bolCxcCliNom = False
        Dim strMsg As String
        Dim dRes As DialogResult
        strMsg = "Deseas actualizar los documentos de cuentas por cobrar de notas facturadas con cfdi de venta global que no cuentan con su referencia correspondiente?"
        dRes = MessageBox.Show(strMsg, "Actualizar", MessageBoxButtons.OKCancel)
        If dRes = System.Windows.Forms.DialogResult.OK Then
            With BGWCxcDocRef
                .WorkerReportsProgress = True
                PBar1.Visible() = True
                If Not (.IsBusy) Then
                    .RunWorkerAsync()
                    While .IsBusy
                        Application.DoEvents()
                    End While
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' For point-of-sale documents with no reference or a generic customer name, finds the ticket
    ''' behind the document, its active invoice and the PDV customer. It then queues CxcDoc and
    ''' CxcCdx rows for ApplyBulkUpdatesForReferences. Both buttons use this method, and
    ''' bolCxcCliNom decides which columns are finally written; in either mode, only documents whose
    ''' ticket has an active invoice are queued.
    ''' </summary>
    Sub Actualizar_RefEnCxcDoc()

        Dim tbCxcDoc As New DataTable
        Dim tbPdvCli As DataTable
        Dim tbFacturas As DataTable
        Dim cxcDocIndex As Dictionary(Of String, DataRow) = Nothing
        Dim facIndex As Dictionary(Of String, DataRow) = Nothing
        Dim curCliNomPdv As String

        tbFacturas = Leer_Folios_Facturas()

        ' An error in Leer_Folios_Facturas is passed on to the caller, so an empty table means
        ' there are no invoiced tickets.
        If tbFacturas.Rows.Count > 0 Then
            ' Tickets with an active invoice, indexed by ticket number (column 0); column 1 is the
            ' invoice number.
            facIndex = BuildIndex(tbFacturas, 0)
        Else
            MsgBox("No hay notas facturadas.")
            Exit Sub
        End If

        ' The batch first pads 9-character CxcDox keys with a leading zero ("123456789" becomes
        ' "0123456789") and then selects the documents. The UPDATE returns no result set, so Fill
        ' loads the SELECT. The padding runs each time this job starts, in either mode, before
        ' anything else is checked.
        Dim qrystring As String = "UPDATE CxcDox SET CxcDox_Cve = '0' + CxcDox_Cve " & _
                                  "WHERE LEN(CxcDox_Cve) = 9; SELECT " & _
                                  " RTRIM(CxcDoc_Cve) AS CxcDoc_Cve, " & _
                                  " RTRIM(CxcDoc_Doc) AS CxcDoc_Doc, " & _
                                  " RTRIM(CxcDoc_Cli) AS CxcDoc_Cli, " & _
                                  " RTRIM(CxcDoc_Nom) AS CxcDoc_Nom, " & _
                                  " CxcDoc_Ref " & _
                                  "FROM " & _
                                  "  CxcDoc " & _
                                  "WHERE " & _
                                  "  CxcDoc_Erp = 'PDV' AND " & _
                                  "( CxcDoc_Ref = 0 OR CxCDoc_Nom = 'Publico en General.') " & _
                                  "ORDER BY " & _
                                  "  CxcDoc_Cve ASC;"

        Using tmpCnn As New SqlClient.SqlConnection(modstrcnnBDCxc)
            Using tmpcmd As New SqlClient.SqlCommand(qrystring, tmpCnn)
                tmpcmd.CommandType = CommandType.Text
                Using tmpdar As New SqlClient.SqlDataAdapter(tmpcmd)
                    tmpdar.Fill(tbCxcDoc)
                End Using
            End Using
        End Using

        If tbCxcDoc.Rows.Count > 0 Then
            cxcDocIndex = BuildIndex(tbCxcDoc, 0)
        Else
            MsgBox("No hay documentos en cuentas por cobrar para actualizar")
            Exit Sub
        End If
        Dim dcDatos As Dictionary(Of String, DataRow) = Nothing
        ' PDV customers, indexed by code. Unlike an empty invoice table, an empty customer list
        ' only warns and the job continues, so names then change only on documents still named
        ' 'Publico en General.'. A connection error inside Leer_DatosClientePdv also yields an
        ' empty table and the same warning.
        tbPdvCli = Leer_DatosClientePdv("*")
        If tbPdvCli.Rows.Count > 0 Then
            dcDatos = BuildIndex(tbPdvCli, 0)
        Else
            MsgBox("No hay clientes para actualizar nombre de cliente en documento")
        End If
        countDocsCxCRef = 0
        Dim countProgress As Integer = 0
        PBar1.BringToFront()
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Value = 0
        PBar1.Maximum = Math.Max(1, tbCxcDoc.Rows.Count)

        ' One queued row per CxcDoc_Cve for CxcDoc and one per document number for CxcCdx;
        ' repeated keys overwrite the earlier values.
        Dim bulkDocUpdates As DataTable = CreateDocReferenceUpdateTable()
        Dim bulkCdxUpdates As DataTable = CreateCdxReferenceUpdateTable()
        Dim docUpdateRows As New Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)
        Dim cdxUpdateRows As New Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)

        For Each item As DataRow In tbCxcDoc.Rows
            Dim numIntCxc As String = String.Empty

            ' Each document is processed inside its own Try, so an exception on one row drops only
            ' that row and the loop continues.
            Try
                Dim bolDatClie As Boolean = False
                Dim curCliPdv2 As String
                Dim curCliNom As String
                Dim curCliNomCxc As String

                bolDatClie = False
                ' Columns follow the SELECT: Cve, Doc, Cli, Nom, Ref. A null or unparsable Ref
                ' gives 0.
                numIntCxc = Convert.ToString(item(0)).Trim
                curCliPdv2 = Convert.ToString(item(1)).Trim
                curCliNom = Convert.ToString(item(2)).Trim
                curCliNomPdv = Convert.ToString(item(3)).Trim
                Dim nRef As Integer = 0
                Dim refValue As Object = item(4)
                If refValue IsNot Nothing AndAlso (Not Convert.IsDBNull(refValue)) Then
                    Integer.TryParse(Convert.ToString(refValue), nRef)
                End If

                If String.IsNullOrEmpty(curCliPdv2) Then
                    Continue For
                End If

                ' The ticket number is CxcDoc_Doc without its first two characters, padded to 6
                ' digits and parsed: "T-57" gives "57", then "000057", then 57, and is looked up
                ' as "57". Documents shorter than 3 characters or with a non-numeric remainder are
                ' skipped and not counted in the progress.
                If curCliPdv2.Length < 3 Then
                    Continue For
                End If

                Dim curCliPdv As String = curCliPdv2.Substring(2).PadLeft(6, "0"c)
                Dim numCliPdv As Integer
                If Not Int32.TryParse(curCliPdv, numCliPdv) Then
                    Continue For
                End If

                countProgress += 1
                pb1Msg = "Analizando documento " & numIntCxc & "."

                If (countProgress >= PBar1.Maximum) Then countProgress = PBar1.Maximum

                If Me.BGWCxcDocRef.IsBusy Then BGWCxcDocRef.ReportProgress(countProgress)

                ' Customer codes are right-trimmed and padded to 5 digits before the lookup, so
                ' "42" becomes "00042".
                curCliNom = curCliNom.TrimEnd().PadLeft(5, "0"c)
                ' A document still named 'Publico en General' is marked for a name update, with
                ' trailing dots and case ignored, even when no PDV name is found. A non-empty PDV
                ' name, when found, replaces the name and also marks it.
                If curCliNomPdv.TrimEnd("."c).Equals("Publico en General", StringComparison.OrdinalIgnoreCase) Then
                    bolDatClie = True
                End If

                If dcDatos IsNot Nothing AndAlso dcDatos.TryGetValue(curCliNom, rwDataRow) Then
                    curCliNomCxc = Convert.ToString(rwDataRow(1)).Trim
                    If curCliNomCxc.Length > 0 Then
                        curCliNomPdv = curCliNomCxc
                        bolDatClie = True
                    End If
                End If
                Dim facKey As String = numCliPdv.ToString
                ' Only a ticket with an active invoice produces queued rows. A null invoice number
                ' keeps the document's own reference, while a non-numeric one sets it to 0 because
                ' TryParse resets nFol.
                If facIndex IsNot Nothing AndAlso facIndex.TryGetValue(facKey, rwDataRow) Then
                    Dim curFolioData As Object = rwDataRow(1)
                    If curFolioData IsNot Nothing AndAlso (Not DBNull.Value.Equals(curFolioData)) Then
                        Dim nFol As Integer = 0
                        Integer.TryParse(Convert.ToString(curFolioData), nFol)
                        nRef = nFol
                    End If

                    Dim docRow As DataRow = Nothing
                    If Not docUpdateRows.TryGetValue(numIntCxc, docRow) Then
                        docRow = bulkDocUpdates.NewRow()
                        docRow("Cve") = numIntCxc
                        bulkDocUpdates.Rows.Add(docRow)
                        docUpdateRows(numIntCxc) = docRow
                    End If
                    docRow("Ref") = nRef
                    ' Nom stays null unless a name update is marked; in name mode the SQL CASE
                    ' then keeps the stored name.
                    docRow("Nom") = If((Not bolDatClie) OrElse curCliNomPdv.Length = 0, DBNull.Value, CType(curCliNomPdv, Object))

                    If bolDatClie AndAlso curCliNomPdv.Length > 0 Then
                        Dim cdxRow As DataRow = Nothing
                        ' CxcCdx is keyed by the full document number (curCliPdv2), not by
                        ' CxcDoc_Cve, and gets a row only when there is a name to write.
                        If Not cdxUpdateRows.TryGetValue(curCliPdv2, cdxRow) Then
                            cdxRow = bulkCdxUpdates.NewRow()
                            cdxRow("Doc") = curCliPdv2
                            bulkCdxUpdates.Rows.Add(cdxRow)
                            cdxUpdateRows(curCliPdv2) = cdxRow
                        End If
                        cdxRow("Nom") = curCliNomPdv
                    End If

                    ' Counts every queued document, including repeated keys.
                    countDocsCxCRef += 1
                End If
            Catch ex As Exception

            End Try
        Next
        pb1Msg = "Preparando actualización CxcDoc."
        If (countProgress >= PBar1.Maximum) Then countProgress = PBar1.Maximum
        If Me.BGWCxcDocRef.IsBusy Then BGWCxcDocRef.ReportProgress(countProgress)

        ' Writes both queues in one transaction; an exception surfaces in e.Error of
        ' BGWCxcDocRef_RunWorkerCompleted and skips the log below.
        ApplyBulkUpdatesForReferences(bulkDocUpdates, bulkCdxUpdates)

        strTipo = "P"
        strActividad = "Proceso Automátizado: Se actualizo tabla CxcDoc con numeros de factura en notas pdv a " & countDocsCxCRef.ToString("N0") & " documentos de cxc."
        Call Registra_seguridad()
    End Sub

    ''' <summary>
    ''' Column names must match the #TmpCxcDoc columns, because BulkInsertTemp maps source to
    ''' destination by name; DBNull in Nom, Fec or Ven means keep the current value.
    ''' </summary>
    Private Function CreateDocUpdateTable() As DataTable
        Dim tbl As New DataTable("TmpCxcDoc")
        tbl.Columns.Add("Doc", GetType(System.String))
        tbl.Columns.Add("Ref", GetType(System.Int32))
        tbl.Columns.Add("Nom", GetType(System.String))
        tbl.Columns.Add("Fec", GetType(System.DateTime))
        tbl.Columns.Add("Ven", GetType(System.DateTime))
        Return tbl
    End Function

    ''' <summary>
    ''' Same name-matching rule, for #TmpCxcCdx.
    ''' </summary>
    Private Function CreateCdxUpdateTable() As DataTable
        Dim tbl As New DataTable("TmpCxcCdx")
        tbl.Columns.Add("Doc", GetType(System.String))
        tbl.Columns.Add("Nom", GetType(System.String))
        tbl.Columns.Add("Fec", GetType(System.DateTime))
        tbl.Columns.Add("Ven", GetType(System.DateTime))
        Return tbl
    End Function

    ''' <summary>
    ''' For #TmpCxcDox; Folio is text because it is filled from the string form of the integer
    ''' reference.
    ''' </summary>
    Private Function CreateDoxUpdateTable() As DataTable
        Dim tbl As New DataTable("TmpCxcDox")
        tbl.Columns.Add("Cve", GetType(System.String))
        tbl.Columns.Add("Folio", GetType(System.String))
        tbl.Columns.Add("Age", GetType(System.String))
        tbl.Columns.Add("NomAge", GetType(System.String))
        tbl.Columns.Add("Serie", GetType(System.String))
        Return tbl
    End Function

    ''' <summary>
    ''' For #TmpDocRef, keyed by CxcDoc_Cve.
    ''' </summary>
    Private Function CreateDocReferenceUpdateTable() As DataTable
        Dim tbl As New DataTable("TmpDocRef")
        tbl.Columns.Add("Cve", GetType(System.String))
        tbl.Columns.Add("Ref", GetType(System.Int32))
        tbl.Columns.Add("Nom", GetType(System.String))
        Return tbl
    End Function

    ''' <summary>
    ''' For #TmpCdxRef, keyed by the document number.
    ''' </summary>
    Private Function CreateCdxReferenceUpdateTable() As DataTable
        Dim tbl As New DataTable("TmpCdxRef")
        tbl.Columns.Add("Doc", GetType(System.String))
        tbl.Columns.Add("Nom", GetType(System.String))
        Return tbl
    End Function

    ''' <summary>
    ''' Creates a temp table and bulk-loads the DataTable into it on the caller's connection and
    ''' transaction. A # table lives only in that connection's session, so the CREATE, the copy and
    ''' the later UPDATE must share the same open connection. A SqlBulkCopy on a connection with an
    ''' open transaction must also be given that transaction.
    ''' </summary>
    Private Sub BulkInsertTemp(table As DataTable, connection As SqlConnection, transaction As SqlTransaction, createTableSql As String, tempTableName As String)
        Using createTable As New SqlClient.SqlCommand(createTableSql, connection, transaction)
            createTable.ExecuteNonQuery()
        End Using
        Using bulk As New SqlClient.SqlBulkCopy(connection, SqlClient.SqlBulkCopyOptions.Default, transaction)
            bulk.DestinationTableName = tempTableName
            ' Each DataTable column maps to the temp column of the same name, so renaming one side
            ' without the other makes the copy fail.
            For Each col As DataColumn In table.Columns
                bulk.ColumnMappings.Add(col.ColumnName, col.ColumnName)
            Next
            bulk.WriteToServer(table)
        End Using
    End Sub

    Private Sub ApplyBulkUpdatesForFolio(docUpdates As DataTable, cdxUpdates As DataTable, doxUpdates As DataTable, updateAge As Boolean)
        ' Empty queues exit before any connection is opened.
        If docUpdates.Rows.Count = 0 AndAlso cdxUpdates.Rows.Count = 0 AndAlso doxUpdates.Rows.Count = 0 Then Exit Sub
        Using cnn As New SqlClient.SqlConnection(modstrcnnBDCxc)
            cnn.Open()
            ' All statements share one transaction: any failure rolls back every table, then Throw
            ' passes the original exception to the caller.
            Using transaction As SqlClient.SqlTransaction = cnn.BeginTransaction()
                Try
                    If docUpdates.Rows.Count > 0 Then
                        ' Doc is the PRIMARY KEY, so the copy fails if two queued rows share a
                        ' key; the caller's per-key dictionaries keep the keys unique.
                        Dim createDocTempSql As String = "CREATE TABLE #TmpCxcDoc (Doc VARCHAR(20) COLLATE Traditional_Spanish_CI_AS NOT NULL PRIMARY KEY, Ref INT NULL, Nom VARCHAR(200) COLLATE Traditional_Spanish_CI_AS NULL, Fec DATETIME NULL, Ven DATETIME NULL);"
                        BulkInsertTemp(docUpdates, cnn, transaction, createDocTempSql, "#TmpCxcDoc")

                        ' CxcDoc is matched on CxcDoc_Doc. Ref is always overwritten; a null Nom,
                        ' Fec or Ven keeps the stored value.
                        Dim updateDocSql As String = "UPDATE target " & _
                                                     "SET target.CxcDoc_Ref = src.Ref, " & _
                                                     "target.CxcDoc_Nom = CASE WHEN src.Nom IS NULL THEN target.CxcDoc_Nom ELSE src.Nom END, " & _
                                                     "target.CxcDoc_Fec = CASE WHEN src.Fec IS NULL THEN target.CxcDoc_Fec ELSE src.Fec END, " & _
                                                     "target.CxcDoc_Ven = CASE WHEN src.Ven IS NULL THEN target.CxcDoc_Ven ELSE src.Ven END " & _
                                                     "FROM CxcDoc AS target INNER JOIN #TmpCxcDoc AS src ON target.CxcDoc_Doc = src.Doc;"
                        Using updateDocCmd As New SqlClient.SqlCommand(updateDocSql, cnn, transaction)
                            updateDocCmd.ExecuteNonQuery()
                        End Using
                    End If

                    If cdxUpdates.Rows.Count > 0 Then
                        Dim createCdxTempSql As String = "CREATE TABLE #TmpCxcCdx (Doc VARCHAR(20) COLLATE Traditional_Spanish_CI_AS NOT NULL PRIMARY KEY, Nom VARCHAR(200) COLLATE Traditional_Spanish_CI_AS NULL, Fec DATETIME NULL, Ven DATETIME NULL);"
                        BulkInsertTemp(cdxUpdates, cnn, transaction, createCdxTempSql, "#TmpCxcCdx")

                        Dim updateCdxSql As String = "UPDATE target " & _
                                                     "SET target.CxcCdx_Nom = CASE WHEN src.Nom IS NULL THEN target.CxcCdx_Nom ELSE src.Nom END, " & _
                                                     "target.CxcCdx_Fec = CASE WHEN src.Fec IS NULL THEN target.CxcCdx_Fec ELSE src.Fec END, " & _
                                                     "target.CxcCdx_Ven = CASE WHEN src.Ven IS NULL THEN target.CxcCdx_Ven ELSE src.Ven END " & _
                                                     "FROM CxcCdx AS target INNER JOIN #TmpCxcCdx AS src ON target.CxcCdx_Doc = src.Doc;"
                        Using updateCdxCmd As New SqlClient.SqlCommand(updateCdxSql, cnn, transaction)
                            updateCdxCmd.ExecuteNonQuery()
                        End Using
                    End If

                    ' CxcDox works as an upsert: existing keys are updated first, then keys not
                    ' yet present are inserted.
                    If doxUpdates.Rows.Count > 0 Then
                        Dim createDoxTempSql As String = "CREATE TABLE #TmpCxcDox (Cve VARCHAR(20) COLLATE Traditional_Spanish_CI_AS NOT NULL PRIMARY KEY, Folio VARCHAR(20) COLLATE Traditional_Spanish_CI_AS NULL, Age VARCHAR(10) COLLATE Traditional_Spanish_CI_AS NULL, NomAge VARCHAR(120) COLLATE Traditional_Spanish_CI_AS NULL, Serie VARCHAR(10) COLLATE Traditional_Spanish_CI_AS NULL);"
                        BulkInsertTemp(doxUpdates, cnn, transaction, createDoxTempSql, "#TmpCxcDox")

                        Dim updateDoxBuilder As New System.Text.StringBuilder()
                        updateDoxBuilder.AppendLine("UPDATE target SET")
                        ' Folio is always overwritten; null agent fields and a null series keep
                        ' the stored values.
                        updateDoxBuilder.AppendLine("    target.CxcDox_Folio = src.Folio,")
                        updateDoxBuilder.AppendLine("    target.CxcDox_Age = CASE WHEN src.Age IS NULL THEN target.CxcDox_Age ELSE src.Age END,")
                        updateDoxBuilder.AppendLine("    target.CxcDox_NomAge = CASE WHEN src.NomAge IS NULL THEN target.CxcDox_NomAge ELSE src.NomAge END,")
                        updateDoxBuilder.AppendLine("    target.CxcDox_Serie = CASE WHEN src.Serie IS NULL THEN target.CxcDox_Serie ELSE src.Serie END")
                        updateDoxBuilder.AppendLine("FROM CxcDox AS target")
                        updateDoxBuilder.AppendLine("INNER JOIN #TmpCxcDox AS src ON target.CxcDox_Cve = src.Cve;")

                        Using updateDoxCmd As New SqlClient.SqlCommand(updateDoxBuilder.ToString(), cnn, transaction)
                            updateDoxCmd.ExecuteNonQuery()
                        End Using

                        Dim insertDoxSql As String
                        ' Without the agent option, only key and folio are inserted, and the other
                        ' columns get whatever the table gives them by default.
                        If updateAge Then
                            ' The explicit COLLATE puts both sides of the key comparison in the
                            ' same collation as the temp table column.
                            insertDoxSql = "INSERT INTO CxcDox (CxcDox_Cve, CxcDox_Folio, CxcDox_Age, CxcDox_NomAge, CxcDox_Serie) " & _
                                           "SELECT src.Cve, src.Folio, src.Age, src.NomAge, src.Serie FROM #TmpCxcDox AS src " & _
                                           "WHERE NOT EXISTS (SELECT 1 FROM CxcDox AS target WHERE target.CxcDox_Cve = src.Cve COLLATE Traditional_Spanish_CI_AS);"
                        Else
                            insertDoxSql = "INSERT INTO CxcDox (CxcDox_Cve, CxcDox_Folio) " & _
                                           "SELECT src.Cve, src.Folio FROM #TmpCxcDox AS src " & _
                                           "WHERE NOT EXISTS (SELECT 1 FROM CxcDox AS target WHERE target.CxcDox_Cve = src.Cve COLLATE Traditional_Spanish_CI_AS);"
                        End If

                        Using insertDoxCmd As New SqlClient.SqlCommand(insertDoxSql, cnn, transaction)
                            insertDoxCmd.ExecuteNonQuery()
                        End Using
                    End If

                    transaction.Commit()
                Catch ex As Exception
                    transaction.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Applies the reference job's queues, choosing what to write from bolCxcCliNom. False updates
    ''' only CxcDoc_Ref; True updates only CxcDoc_Nom (null keeps the name) and CxcCdx_Nom. Both
    ''' CxcDoc updates join on CxcDoc_Cve.
    ''' </summary>
    Private Sub ApplyBulkUpdatesForReferences(docUpdates As DataTable, cdxUpdates As DataTable)
        If docUpdates.Rows.Count = 0 AndAlso cdxUpdates.Rows.Count = 0 Then Exit Sub
        Using cnn As New SqlClient.SqlConnection(modstrcnnBDCxc)
            cnn.Open()
            Using transaction As SqlClient.SqlTransaction = cnn.BeginTransaction()
                Try
                    If docUpdates.Rows.Count > 0 Then
                        Dim createDocTempSql As String = "CREATE TABLE #TmpDocRef (Cve VARCHAR(20) COLLATE Traditional_Spanish_CI_AS NOT NULL PRIMARY KEY, Ref INT NULL, Nom VARCHAR(200) COLLATE Traditional_Spanish_CI_AS NULL);"
                        BulkInsertTemp(docUpdates, cnn, transaction, createDocTempSql, "#TmpDocRef")

                        Dim updateDocSql As String = "UPDATE target " & _
                                                     "SET target.CxcDoc_Ref = src.Ref " & _
                                                     "FROM CxcDoc AS target INNER JOIN #TmpDocRef AS src ON target.CxcDoc_Cve = src.Cve;"
                        If bolCxcCliNom Then
                            updateDocSql = "UPDATE target " & _
                                           "SET target.CxcDoc_Nom = CASE WHEN src.Nom IS NULL THEN target.CxcDoc_Nom ELSE src.Nom END " & _
                                           "FROM CxcDoc AS target INNER JOIN #TmpDocRef AS src ON target.CxcDoc_Cve = src.Cve;"
                        End If
                        Using updateDocCmd As New SqlClient.SqlCommand(updateDocSql, cnn, transaction)
                            updateDocCmd.ExecuteNonQuery()
                        End Using
                    End If

                    ' CxcCdx is touched only in name mode; its queued rows always carry a non-null
                    ' name, so no CASE is needed.
                    If bolCxcCliNom AndAlso cdxUpdates.Rows.Count > 0 Then
                        Dim createCdxTempSql As String = "CREATE TABLE #TmpCdxRef (Doc VARCHAR(20) COLLATE Traditional_Spanish_CI_AS NOT NULL PRIMARY KEY, Nom VARCHAR(200) COLLATE Traditional_Spanish_CI_AS NULL);"
                        BulkInsertTemp(cdxUpdates, cnn, transaction, createCdxTempSql, "#TmpCdxRef")

                        Dim updateCdxSql As String = "UPDATE target " & _
                                                     "SET target.CxcCdx_Nom = src.Nom " & _
                                                     "FROM CxcCdx AS target INNER JOIN #TmpCdxRef AS src ON target.CxcCdx_Doc = src.Doc;"
                        Using updateCdxCmd As New SqlClient.SqlCommand(updateCdxSql, cnn, transaction)
                            updateCdxCmd.ExecuteNonQuery()
                        End Using
                    End If

                    transaction.Commit()
                Catch ex As Exception
                    transaction.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Sub


    ''' <summary>
    ''' Returns ticket number (column 0) and invoice number (column 1) for active invoices. Any
    ''' error is passed on to the caller.
    ''' </summary>
    Public Function Leer_Folios_Facturas() As DataTable
        Dim tabla As New DataTable

        Try
            Dim Qry As String
            ' The inner join keeps only tickets whose invoice exists in RfcFacturas with status
            ' '1'; a ticket linked to several such rows appears once per row.
            Qry = "SELECT " & _
                  "  dbo.RfcTkt.RfcTkt_Tkt, " & _
                  "  dbo.RfcTkt.RfcTkt_Fac " & _
                  "FROM " & _
                  "  dbo.RfcFacturas " & _
                  "  INNER JOIN dbo.RfcTkt ON dbo.RfcFacturas.RfcFacturas_Factura = dbo.RfcTkt.RfcTkt_Fac " & _
                  "WHERE " & _
                  "  (dbo.RfcFacturas.RfcFacturas_StatusFac = '1')"

            ' Reads from the RFC database, unlike the CxcDoc query, which uses the CxC connection.
            Using tmpcnn As New SqlClient.SqlConnection(modstrcnnBDRFC)
                Using tmpcmd As New SqlClient.SqlCommand(Qry, tmpcnn)
                    tmpcmd.CommandType = CommandType.Text
                    Using tmpdar As New SqlClient.SqlDataAdapter(tmpcmd)
                        tmpdar.Fill(tabla)
                    End Using
                End Using
            End Using

        Catch ex As Exception
            Throw
        End Try

        Return tabla
    End Function

    Private Sub BGWCxcDocRef_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGWCxcDocRef.DoWork
        ''---------- Actualiza referencias y nombres en CxC ----------''
        Me.Invoke(Sub() Actualizar_RefEnCxcDoc())
    End Sub

    ''' <summary>
    ''' Same clamping and status-window handling as BGWCxcDox_ProgressChanged, for the reference
    ''' job.
    ''' </summary>
    Private Sub BGWCxcDocRef_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWCxcDocRef.ProgressChanged
        Try
            If PBar1.Maximum <= 0 Then
                PBar1.Maximum = 1
            End If

            Dim progressValue As Object = e.ProgressPercentage
            If progressValue < PBar1.Minimum Then progressValue = PBar1.Minimum
            If progressValue > PBar1.Maximum Then progressValue = PBar1.Maximum

            PBar1.Value = progressValue
            If frmCalculando Is Nothing OrElse frmCalculando.IsDisposed Then
                frmCalculando = New frmRfc_Calculando
            End If
            frmCalculando.ShowStatus(pb1Msg)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows the exception from e.Error when the job threw, otherwise countDocsCxCRef without
    ''' number formatting.
    ''' </summary>
    Private Sub BGWCxcDocRef_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWCxcDocRef.RunWorkerCompleted
        If frmCalculando IsNot Nothing AndAlso (Not frmCalculando.IsDisposed) Then
            frmCalculando.Hide()
        End If
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message)
        Else
            MsgBox("Se actualizaron " & countDocsCxCRef & " documentos en Cxc")
        End If
        PBar1.Visible = False
        PBar1.SendToBack()
    End Sub

    ''' <summary>
    ''' Returns PDV customers as code, name and credit status; "*" returns all of them, and any
    ''' other value filters on that code through a parameter. Any error is swallowed, so the caller
    ''' gets an empty or partly filled table and cannot tell a failure from having no customers.
    ''' </summary>
    Function Leer_DatosClientePdv(ByVal cli As String) As DataTable
        Dim LocalConn As New SqlClient.SqlConnection
        Dim tblPdvCli As New DataTable
        Try
            Dim qryString As String
            Dim strCnn As String

            qryString = "SELECT " & _
                        "RTRIM(PdvCli_Cve) AS PdvCli_Cve, " & _
                        "RTRIM(PdvCli_Nom) as PdvCli_Nom, " & _
                        "PdvCli_StaCre " & _
                        "FROM PdvCli "
            If cli <> "*" Then
                qryString &= " WHERE PdvCli_Cve = @cve "
            End If
            qryString &= " ORDER BY PdvCli_Cve ASC;"

            ' Builds its own connection to the BdPdv database on the instance in mInstPdv with an
            ' SQL login. Pooling is off, so each call opens a new physical connection, and the
            ' connect attempt gives up after 10 seconds.
            strCnn = "Data Source=" & mInstPdv & ";" & _
                     "User ID=sa;" & _
                     "Password=" & modPswSql & ";" & _
                     "Initial Catalog=BdPdv;" & _
                     "POOLING=FALSE;Connect Timeout=10"

            Using tmpcnn As New SqlClient.SqlConnection(strCnn)
                Using tmpcmd As New SqlClient.SqlCommand(qryString, tmpcnn)
                    tmpcmd.CommandType = CommandType.Text

                    If cli <> "*" Then
                        tmpcmd.Parameters.AddWithValue("@cve", cli)
                    End If

                    Using dapPdvCli As New SqlClient.SqlDataAdapter(tmpcmd)
                        dapPdvCli.Fill(tblPdvCli)
                    End Using
                End Using
            End Using

        Catch ex As Exception

        Finally
            LocalConn.Close()
            LocalConn.Dispose()
        End Try

        Return tblPdvCli
    End Function

    Private Sub BtnCxcCliNom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCxcCliNom.Click
        With BGWCxcDocRef
            If .IsBusy = True OrElse BGWCxcDox.IsBusy Then
                Exit Sub
            End If
        End With
        ' Setting bolCxcCliNom selects name mode for the shared BGWCxcDocRef job before it starts.
        bolCxcCliNom = True
        Dim strMsg As String
        Dim dRes As DialogResult
        strMsg = "Deseas actualizar el nombre de cliente Publico en General. en documentos de cuentas por cobrar por el nombre de cliente correcto?"
        dRes = MessageBox.Show(strMsg, "Actualizar", MessageBoxButtons.OKCancel)
        If dRes = System.Windows.Forms.DialogResult.OK Then
            With BGWCxcDocRef
                .WorkerReportsProgress = True
                PBar1.Visible() = True
                If Not (.IsBusy) Then
                    .RunWorkerAsync()
                    While .IsBusy
                        Application.DoEvents()
                    End While
                End If
            End With
        End If
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        ' Toolbar save: writes the flags and the CxC type through Grabar_Parametros.
        Grabar_Parametros()
    End Sub


End Class
