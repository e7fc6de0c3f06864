' The form loads its parameter settings and sets control states when it opens, reacts to edits of
' concept keys, versions and tax rates, and on btnCrear writes a folios file for invoices in a
' date range. Creating the file runs three steps in order. Borrar_Folios prepares the \Pos folder
' on the current drive and deletes the old file, Cargar_Facturas queries vwRfcFacturas into a
' DataSet and DataView, and Crear_Folios writes one record per row. These steps share module-level
' fields such as davFac, dasFac, strCarp and bolError instead of passing parameters.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports dllActualizaBDRfc.ActualizaBDRfc
Partial Public Class frmRfc_MantParametros
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

    'BACKGROUND WORKER
    Private WithEvents bwFgCaj As New BackgroundWorker

#End Region

#Region "Forma"
    ''' <summary>
    ''' CargarParametros runs before the resize and centering. The logo and icon assignments each
    ''' sit in an empty Try, so if either image cannot be loaded the form still opens without it.
    ''' </summary>
    Private Sub frmRfc_MantParametros_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call CargarParametros()
        Dim cd As New claseResizeForm
        cd.ResizeForm(Me, mWidht, mHeight)
        'llama a propiedad del formulario
        Me.CenterToScreen()
        'logotipo
        Dim objlogo As New claseLogoSierra
        objlogo.clase_ExhibeLogo()
        'logo
        Try
            PicLogo.Image = objlogo.clase_picLogo1c
        Catch ex As Exception
        End Try
        'con icon
        Try
            Me.Icon = objlogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub
    Public Sub CargarParametros()
        ' Turning off cross-thread checking lets code on other threads, such as bwFgCaj handlers,
        ' touch controls without an InvalidOperationException. The setting is process-wide, so it
        ' affects every form.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
        PBar1.Visible = False
        chkGlobalActivate.Visible = False
        chk93Split.Visible = False
        chk93PPD.Visible = False
        ' On a 64-bit processor the 32-bit Program Files folder is chosen. strPF is later joined
        ' with strDirSie to build strDirTxt.
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If


        ' The concept key is cleared and the parameter key is fixed to 0001 before the reading
        ' calls below run.
        modClaveConcepto = ""
        strClaveParametros = "0001"
        Msg_Error()
        Carga_anos()
        Carga_meses()
        Leer_Parametros()
        Proceso_claveConcepto()
        Leer_Facturas()
        If bolExisteRegistro = True Then
            cmbSistema.Enabled = False
        Else
            cmbSistema.Enabled = True
        End If
        ctxtFolio.Enabled = False
        ctxtReferencia.Enabled = False
        cmbAno.Text = modAno
        cmbAno.Enabled = False
        Activa_IsrIva()
        ' Both pickers start at yesterday, so the default folio range is that single day.
        dtpFecha1.Text = Today.AddDays(-1).ToShortDateString
        dtpFecha2.Text = Today.AddDays(-1).ToShortDateString
        strDirTxt = strPF & strDirSie & "\Facturación Rfc"
        ' The two mail options can be used only when mDeEmi holds text. An empty value disables
        ' both.
        If Len(mDeEmi) > 0 Then
            chkMail.Enabled = True
            chkMail2.Enabled = True
        Else
            chkMail.Enabled = False
            chkMail2.Enabled = False
        End If
        cmbSistema.Enabled = True
        Nombre_Mes()
        lblNomMes.Text = modNomMes
        '**********************************************************************
        cmbPac.Enabled = False
        sUni = "PZA"

        chkProp.Checked = False
        chkProp.Enabled = False

        MétodoDePagoToolStripMenuItem.ToolTipText = "Alta tabla Plus - Forma de pago"

        chkKiosco2.Checked = False
        chkKiosco2.Enabled = False

        Exhibe_Eve()
        Verificar_ChkPdv()

        ' When rad1 is selected, the PDV sales database option is forced off and locked. Otherwise
        ' it is unlocked but keeps its current check state.
        If rad1.Checked Then
            ChkPdvUseBdPdvVentas.Checked = False
            ChkPdvUseBdPdvVentas.Enabled = False
        Else
            ChkPdvUseBdPdvVentas.Enabled = True
        End If

        'depende de que exista la db de cxc
        If mCnxCxc Then
            ChkActAgeCxc.Enabled = True
            ChkActFecVencCxC.Enabled = True
            BtnActAgeCxc.Enabled = True
        Else
            ChkActAgeCxc.Enabled = False
            ChkActFecVencCxC.Enabled = False
            BtnActAgeCxc.Enabled = False
        End If

        If ChkGlobalCashier.Checked Then
            BtnGlobalCashierUpd.Visible = True
        Else
            BtnGlobalCashierUpd.Visible = False
        End If

        'modulo de cancelacion
        If mBolCedisRfc = True Then
            ChkSerSucLocPag.Enabled = True
        Else
            ChkSerSucLocPag.Enabled = False
        End If

        'habilitar las propiedades de multiple datos
        bwFgCaj.WorkerReportsProgress = True
        bwFgCaj.WorkerSupportsCancellation = True
        cmbSistema.Focus()
    End Sub
#End Region

#Region "Menú"
    Private Sub mncConceptos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mncConceptos.Click
        Call Proceso_consultarConceptos()
    End Sub
#End Region

#Region "Controles"
    Private Sub ctxtClaveConcepto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxtClaveConcepto.TextChanged
        ' The lookup runs only once exactly four characters are typed, matching keys such as 0001.
        ' Down or Enter in the KeyDown handler triggers it at any length.
        If Len(ctxtClaveConcepto.Text) = 4 Then
            Call Proceso_claveConcepto()
        End If
    End Sub
    'PULSAR TECLA CON EL CONCEPTO ESPECIFICO
    Private Sub ctxtClaveConcepto_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ctxtClaveConcepto.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Call Proceso_claveConcepto()
        End If
    End Sub

    Private Sub cmbSistema_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSistema.SelectedIndexChanged
        Activa_IsrIva()
    End Sub
    '************************* LÓGICA CON PACs *************************
    Private Sub cmbStatus_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStatus.SelectedIndexChanged
        ' The choice is made on cmbSistema's index even though cmbStatus raises the event. Index 0
        ' leaves the record count and concept editable. Index 1 or 2 forces one record and concept
        ' 0001, reads that concept, then locks both. Any other index changes nothing.
        Select Case cmbSistema.SelectedIndex
            'Com-Sat
            Case 0
                nudRegistros.Enabled = True
                ctxtClaveConcepto.Enabled = True
            Case 1, 2
                nudRegistros.Text = "1"
                nudRegistros.Enabled = False
                ctxtClaveConcepto.Text = "0001"
                Call Leer_Concepto()
                ctxtClaveConcepto.Enabled = False
        End Select
    End Sub


    Private Sub ctxtVersion_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxtVersion.TextChanged
        ' The version is validated only when exactly three characters are present. intVer tells
        ' Valida_version which box the value came from.
        If Len(ctxtVersion.Text) = 3 Then
            strVersion = ctxtVersion.Text
            intVer = 1
            Call Valida_version()
        End If
    End Sub

    Private Sub ctxtVersionKio_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxtVersionKio.TextChanged
        If Len(ctxtVersionKio.Text) = 3 Then
            strVersion = ctxtVersionKio.Text
            ' intVer is 2 only while the kiosk version is validated. It is reset to 1 afterwards,
            ' so other code that reads it sees the main version by default.
            intVer = 2
            Call Valida_versionKio()
            intVer = 1
        End If
    End Sub

    Private Sub ctxtIsrRet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ctxtIsrRet.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            ' Down or Enter rounds the rate to six decimals, e.g. 10.6667 shows as 10.666700. Text
            ' that is not a number becomes 0.000000.
            Try
                ctxtIsrRet.Text = Format(CDec(ctxtIsrRet.Text), "##0.000000")
            Catch ex As Exception
                ctxtIsrRet.Text = Format(0, "##0.000000")
            End Try

        End If
    End Sub

    Private Sub ctxtIsrResico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ctxtIsrResico.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Try
                ' Same rule as the ISR withholding box but with four decimals, so 1.25 becomes
                ' 1.2500.
                ctxtIsrResico.Text = Format(CDec(ctxtIsrResico.Text), "##0.0000")
            Catch ex As Exception
                ctxtIsrResico.Text = Format(0, "##0.0000")
            End Try

        End If
    End Sub

    Private Sub ctxtIvaRet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ctxtIvaRet.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Try
                ctxtIvaRet.Text = Format(CDec(ctxtIvaRet.Text), "##0.000000")
            Catch ex As Exception
                ctxtIvaRet.Text = Format(0, "##0.000000")
            End Try

        End If
    End Sub
    Private Sub txtInteres_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInteres.LostFocus
        Try
            ' On leaving the box, the value is reformatted to four decimals first, and the limit
            ' is checked on that text. For example, 150 becomes 150.0000, which is over 99.9999,
            ' so the error is shown and focus returns to the box. Non-numeric text becomes 0.0000
            ' and clears the error.
            txtInteres.Text = Format(CDec(txtInteres.Text), "##0.0000")
        Catch ex As Exception
            txtInteres.Text = Format(0, "##0.0000")
        End Try
        If Val(txtInteres.Text) > 99.9999 Then
            Beep()
            ErrorProv.SetError(txtInteres, "No debe ser mayor a 99.9999%")
            txtInteres.Focus()
        Else
            ErrorProv.SetError(txtInteres, "")
        End If
    End Sub
    'FACTURACION CFD
    Private Sub btnCrear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCrear.Click
        ' The pickers' full Value properties are compared. A start later than the end stops the
        ' process before any file is touched.
        If dtpFecha1.Value > dtpFecha2.Value Then
            MessageBox.Show("Rango de fecha inválido", "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Else
            Cursor.Current = Cursors.WaitCursor
            'paso 1 borrar el folio.txt
            Call Borrar_Folios()
            'paso 2 cargar las facturas
            Call Cargar_Facturas()
            'paso 3 Crear los folios
            Call Crear_Folios()
            ' bolError is checked first, so a write failure is reported even when rows exist.
            ' Otherwise davFac.Count separates a created file from an empty range.
            If bolError Then
                MessageBox.Show("Archivo C:\Pos\Folios.txt no creado" & vbCr & "No se pudo escribir el archivo", "Folios.txt no creado", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf davFac.Count > 0 Then
                MessageBox.Show("Archivo C:\Pos\Folios.txt creado" & vbCr & davFac.Count.ToString & " Folios" & vbCr & "Del " & dtpFecha1.Value.ToShortDateString & " al " & dtpFecha2.Value.ToShortDateString, "Folios.txt creado", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("No hay folios para el rango de fechas" & vbCr & "Del " & dtpFecha1.Value.ToShortDateString & " al " & dtpFecha2.Value.ToShortDateString, "Folios.txt no creado", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Cursor.Current = Cursors.Default
        End If
    End Sub
#End Region

#Region "Procedimientos"
    Private Sub Borrar_Folios()
        ' Mid(CurDir, 1, 2) keeps the drive letter and colon, so a current directory on D: gives
        ' D:\Pos. ChDir makes that folder current before strFolios is deleted. The empty Catch
        ' means a missing file is not an error.
        strCarp = Mid(CurDir, 1, 2) & "\Pos"
        ExisteCarpeta = System.IO.Directory.Exists(strCarp)
        If ExisteCarpeta = False Then
            Try
                MkDir(strCarp)
            Catch ex As Exception
            End Try
        End If
        ChDir(strCarp)
        '*************************** Borramos el fichero Folios.Txt antes de empezar ***************************
        Try
            Kill(strFolios)
        Catch ex As Exception
        End Try
        '*************************** Borramos el fichero Folios.Txt antes de empezar ***************************
    End Sub
    '******************************************************* PASO 02 Cargar las facturas *******************************************************
    Private Sub Cargar_Facturas()
        ' Both dates become yyyyMMdd strings. The end date gets 23:59:59 appended so tickets from
        ' the whole last day fall inside BETWEEN. The second filter drops rows whose aFolioNota is
        ' zero.
        strFecha1 = Format(dtpFecha1.Value.Date, "yyyyMMdd").ToString
        strFecha2 = Format(dtpFecha2.Value.Date, "yyyyMMdd").ToString
        Try
            cnnBDRfcFac.ConnectionString = modstrcnnBDRFC
            cnnBDRfcFac.Open()

            'voy a agregar su filtro de tiempo
            strFilFecha = "(aFecTkt BETWEEN " & PreparaStr(strFecha1) & " AND " & PreparaStr(strFecha2 & " 23:59:59") & ")"
            'voy a agregar su filtro para no considerar los folios cero
            strFilFol = "(aFolioNota > " & PreparaStr(CStr(0)) & ")"
            'agrega sus dos filtros
            strFiltros = strFilFecha & " AND " & strFilFol

            'Selecciona al o los clientes con sus cancelados
            strFac = "SELECT * FROM vwRfcFacturas WHERE " & strFiltros
            ' The filters are joined into the SQL text through PreparaStr rather than passed as
            ' command parameters.
            dapFac.SelectCommand = New System.Data.SqlClient.SqlCommand(strFac, cnnBDRfcFac)
            dasFac = New DataSet
            dapFac.Fill(dasFac, "tabFac")
            datFac = dasFac.Tables("tabFac")

            If dasFac IsNot Nothing Then
                davFac = New DataView
                davFac = dasFac.Tables("tabFac").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The adapter, DataSet and connection are released here even after a failed query.
            ' Crear_Folios still reads rows through davFac and dasFac.Tables afterwards.
            dapFac.Dispose()
            dasFac.Dispose()
            cnnBDRfcFac.Close()
            cnnBDRfcFac.Dispose()
        End Try
    End Sub
    '******************************************************* PASO 03 Crear los folios.txt *******************************************************
    'vamos a crear los folios
    Private Sub Crear_Folios()
        strFolio = Mid(CurDir, 1, 2) & "\Pos\Folios.txt"
        ' bolError tells btnCrear_Click that the file could not be opened or written.
        bolError = False
        '*************************** Pasar los clientes al fichero Folios.txt ***************************
        If davFac.Count > 0 Then
            Try
                ' If the file cannot be opened, bolError is set but the loop still runs. Each
                ' FilePut then fails inside its own Try, and no record is written.
                FileOpen(1, strFolio, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)

            Catch ex As Exception
                bolError = True
            End Try
            '**************************** Configurar la barra de progreso **************************
            intMax = davFac.Count
            Call Parametros_ProgressBar()
            '**************************** Configurar la barra de progreso **************************
            For intI = 0 To davFac.Count - 1
                PBar1.PerformStep()
                Try
                    ' Rows are read by index from the table rather than the view. Each row
                    ' advances the progress bar, whether or not it is written.
                    dr1 = dasFac.Tables("tabFac").Rows(intI)
                    strFol = dr1.Item("aFolioNota")
                    strFact = dr1.Item("aFactura")
                    If Len(strFol) <> 0 Then
                        ' Folio is left-padded to 6 digits and invoice to 8, then a line feed ends
                        ' the record. For example, 123 becomes 000123, and 4567 becomes 00004567
                        ' followed by Chr(10). A value longer than its width gives StrDup a
                        ' negative count. The outer Try then skips that row without any message.
                        strFol = StrDup(6 - Len(strFol), "0") & strFol
                        strFact = StrDup(8 - Len(strFact), "0") & strFact & Chr(10)
                        strRegFolio.Folio = strFol
                        strRegFolio.Factura = strFact
                        Try
                            ' Each FilePut writes the record right after the previous one in file
                            ' number 1. A failure marks bolError, and the loop moves on to the
                            ' next row.
                            FilePut(1, strRegFolio)
                        Catch ex As Exception
                            bolError = True
                        End Try
                    End If
                Catch ex As Exception
                End Try
            Next
            '**************************** Quitarle el Prgress Bar para que no estorbe **************************
            PBar1.Visible = False
            '**************************** Quitarle el Prgress Bar para que no estorbe **************************
            Try
                ' Closing file number 1 releases it, so the next run can reopen the same number.
                FileClose(1)
            Catch ex As Exception
            End Try
        End If
        '*************************** Pasar los clientes al fichero Folios.txt ***************************
    End Sub

    ''' <summary>
    ''' Maximum equals the row count and Step is 1. One PerformStep per row in Crear_Folios
    ''' therefore fills the bar exactly; with 250 rows, 250 steps reach 250.
    ''' </summary>
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub
#End Region
End Class
