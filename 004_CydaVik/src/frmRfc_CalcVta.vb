' Builds the daily global sales figures for one chosen date from a point-of-sale backup. The start
' button first checks that no global invoice or credit note already exists for that date, then
' starts a worker thread. That thread fetches and unzips the day's archive into mstrPathRfc,
' keeping VA-prefixed copies of the previous files to restore on failure. Calcular_venta then
' reads the fixed-column order1.que several times, filling the work tables RfcCtaG, RfcDscG,
' RfcProG, RfcCta and RfcPag, in-memory DataTables and class-level accumulators. Exhibe_venta and
' Traer_venta2 turn those into modImpIntVta, mNeto, mIva and mTotal.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading

''' <summary>
''' Most methods take no parameters and pass data through the fields below: a parsing step sets
''' strLinea, strFol, decCar and similar fields, then calls a writer such as Grabar_Plu0 that reads
''' them, so the order of assignments before each call matters.
''' </summary>
Public Class frmRfc_CalcVta

    '----  sacar datos
    Private cnnBDCnt As New SqlConnection
    Private dapCnt As New SqlDataAdapter
    Private darCnt As SqlDataReader
    Private cmdCnt As New SqlCommand
    ''' <summary>
    ''' cnnBDAvt carries every INSERT issued through Actualiza_datos2 and must be open before
    ''' Grabar_Cta, Grabar_Dsc, Grabar_Pro, Grabar_Plu0 or Grabar_Pag run; Registrar_CtasDsc and
    ''' Calcular_venta each open and close it around their own loops.
    ''' </summary>
    Private cnnBDAvt As New SqlConnection
    ''' <summary>
    ''' cnnBDCta is used only by Actualiza_Datos for the TRUNCATE statements; each caller opens it
    ''' first and closes and disposes it afterwards.
    ''' </summary>
    Private cnnBDCta As New SqlConnection
    ''' <summary>
    ''' cnnBDRFCfolio is opened and closed inside each Leer_Fac or Leer_Facaa call, so its
    ''' connection string can point at a different catalog on each call.
    ''' </summary>
    Private cnnBDRFCfolio As New SqlConnection
    ''' <summary>
    ''' cnnBDSum serves Leer_Ptr and the per-account discount and tip sums in Calcular_venta,
    ''' staying open for the whole main loop.
    ''' </summary>
    Private cnnBDSum As New SqlConnection
    ''' <summary>
    ''' cnnBDRFC is used only by the start button to look for an existing global invoice or credit
    ''' note for the chosen date.
    ''' </summary>
    Private cnnBDRFC As New SqlConnection
    Private cnnBDIva As New SqlConnection
    Dim proProc As New Process
    '----
    Dim dapCta2 As New SqlDataAdapter
    Dim cmdCta2 As New SqlCommand
    Dim darCta2 As SqlDataReader
    Dim dasCta2 As New DataSet
    Dim strCta2 As String
    Dim davCta2 As New DataView
    Dim datCta2 As New DataTable
    '----
    Dim dapSum As New SqlDataAdapter
    Dim cmdSum As New SqlCommand
    Dim darSum As SqlDataReader
    Dim dasSum As New DataSet
    Dim strSum As String
    Dim davSum As New DataView
    Dim datSum As New DataTable
    '----
    Dim dapIva As New SqlDataAdapter
    Dim cmdIva As New SqlCommand
    Dim darIva As SqlDataReader
    Dim dasIva As New DataSet
    Dim strIva As String
    Dim davIva As New DataView
    Dim datIva As New DataTable
    '------
    Dim strPrm As String
    Dim cmdDatos As New SqlCommand
    Dim strDatos As String
    Dim dapDatos As New SqlDataAdapter
    Dim dapNomAvt As New SqlDataAdapter
    Dim cmdNomAvt As New SqlCommand
    Dim darNomAvt As SqlDataReader
    Dim dasNomAvt As New DataSet
    Dim strNomAvt As String
    Dim davNomAvt As New DataView
    Dim datNomAvt As New DataTable
    '----------
    Dim dapFolioF As New SqlDataAdapter
    Dim cmdFolioF As New SqlCommand
    Dim darFolioF As SqlDataReader
    Dim dasFolioF As New DataSet
    Dim strFolioF As String
    Dim davFolioF As New DataView
    Dim datFolioF As New DataTable
    '-----
    Dim MsgErr(10) As String
    Dim bolError As Boolean
    Dim strTemporal As String
    Dim strI As String
    Dim strTit As String
    '---
    Dim intMax As Integer = 55
    Dim PluC(intMax) As String
    ''' <summary>
    ''' PluI accumulates amounts of payment lines whose PLU equals PluC at the same index, for
    ''' indexes 36 to 55 only; Traer_venta2 copies those into modImpIntVta.
    ''' </summary>
    Dim PluI(intMax) As Decimal
    Dim intP, intPR, intPM As Integer
    ''--  Para el uso de la clase RegistroTemp
    Dim strRegTem As New RegistroTem
    Dim strMensaje As String
    '-----
    Dim strOrder As String = "order.que"
    Dim strPosb As String = "pos-b"
    Dim strPosbxxx As String = "pos-b.xxx"
    Dim strPluToCsv As String = "PLUtoCSV.csv"
    '-----
    Dim strOrder1 As String = "order1.que"
    ''' <summary>
    ''' strBKmmddaaaa is rebuilt for the chosen date in Traer_venta2 before any download;
    ''' strBKmmddaa keeps its fixed name and is only ever deleted.
    ''' </summary>
    Dim strBKmmddaaaa As String = "BKddmmaaaa.zip"
    Dim strBKmmddaa As String = "BKddmmaa.zip"
    ''' <summary>
    ''' Evaluated once when the form is created: Mid keeps the drive letter and colon of the current
    ''' directory (a current directory on drive D gives "D:") and a fixed folder name is appended.
    ''' </summary>
    Dim strPathDocs As String = Mid(CurDir(), 1, 2) & "\SierraDocs"
    Dim strPposb As String = "ppos-b"
    Dim strRpt As String = "Rpt.txt"
    Dim strDirUti As String = "\Utilerias SIERRA\Utilerias de Base de Datos SQL"
    Dim strPathPos As String = "\Pos"
    '----
    Dim strFue, strDes, strLinea, strClientes, strManual As String
    Dim strCuenta, strFolio, strFolioDe, strFolioA, strFolioSt As String
    Dim strIni, strFin As String
    Dim intLinea, intReg As Integer
    Dim decSubtotal, decTotal, decIva, decTotalIva As Decimal
    Dim decPagos, decAbierto, decSubtotalx, decTotalx As Decimal
    Dim decCambio, decPropina, decCancela As Decimal
    ''' <summary>
    ''' decTip(1) to decTip(5) are mapped to modImpIntVta(10) to (14) by Exhibe_venta, each divided
    ''' by 1 + decIvaPor.
    ''' </summary>
    Dim decTip(5) As Decimal
    ''' <summary>
    ''' The upper bounds fix the valid indexes: decTotalLoc 0-9 by location digit, decTotalHor 0-24
    ''' by hour, decTotalPago 0-9 by payment digit, decTotalSup and decSupP 0-8 by supercategory
    ''' digit.
    ''' </summary>
    Dim decTotalLoc(9), decTotalHor(24), decTotalPago(9), decTotalSup(8), decSupP(8) As Decimal
    Dim decTem, decTem2, decTem3 As Decimal
    Dim strSupT(8) As String
    Dim intLoc, intHor As Integer
    Dim intTotClientes, intClientes, intTotCuentas, intTotPlus As Integer
    Dim strFechag, strFechaBk, strB10, strB40 As String
    Dim decB10, decP1, decP2, decP3, decP4 As Decimal
    Dim intI, intK, intJ, intR As Integer
    Dim intKont As Integer
    ''' <summary>
    ''' Archive object reused by Descompacta_Bk; it is opened and closed on each call.
    ''' </summary>
    Dim ZipForge1 As New ComponentAce.Compression.ZipForge.ZipForge
    Dim strZip As String
    Dim proLoc As New Process
    '-----
    Dim strClaveFecha, strNombre, strUrl, strUrlVideo As String
    Dim strLoc As String
    Dim strTem, strCdx, strPlu, strCat, strSistema As String
    '-----
    Dim decIvaPor, decIva97, decIvaAnt, decAju As Decimal
    Dim intSup As Integer
    Dim strPF, strPathWget, strArchivo As String
    '-----
    Dim strArch As String
    Dim strPtr2 As String
    Dim intVec As Integer
    Dim intMensaje As Integer
    Dim Respuesta
    Dim strHor As String
    Dim strfecG As String
    Dim strTPos As String
    Dim strNot As String
    Dim strCta As String
    Dim strNma, strMea, strMet, strCla, strCli, strPen As String
    Dim strCaj, strFol, strLocal, strHco, strRcd, strPtr, strTrf, strCt2 As String
    Dim strFec As String
    Dim strRfcF, strFecF As String
    Dim strStaFac As String
    '-----
    Dim strP As String
    Dim intPer, intFac, intErr As Integer
    Dim decCar, decCob, decCam, decIvax, decSum As Decimal
    ''' <summary>
    ''' decBas0, decBas8 and decBas16 hold the taxable base of the current account split by rate;
    ''' Calcular_DecBas fills them and Grabar_Plu0 writes them to RfcCta.
    ''' </summary>
    Dim decDsc, decPro, decBas0, decBas8, decBas16, decIva2 As Decimal
    Dim decPorDsc As Decimal
    Dim datFec As Date
    Dim bolExisteFac As Boolean
    Dim decFacGloF As Decimal
    ''--
    Dim decBas, decPorIva, decBasO As Decimal
    '---agregado 10/nov/2009
    Dim strSqlFecha As String
    ''' <summary>
    ''' strAno is the year of the chosen date; when it differs from modAno, strBDRFCt names the
    ''' per-year catalog and strcnnBDRFCt keeps the connection string to put back afterwards.
    ''' </summary>
    Dim strAno, strBDRFCt, strcnnBDRFCt As String
    Dim intTabIva As Integer
    ''' <summary>
    ''' In-memory copies of order1.que built by LlenarTablasOrderQue: dtOrderRecs from lines typed
    ''' "0", dtOrderTransactions from lines typed "1", dtOrderVoids from the voided subset, and
    ''' dtTablaIva mapping tax codes to rates.
    ''' </summary>
    Dim dtOrderRecs As New DataTable()
    Dim dtOrderTransactions As New DataTable()
    Dim dtOrderVoids As New DataTable()
    Dim dtOrderTimeAttn As New DataTable()
    Dim dtOrderReps As New DataTable()
    Dim dtOrderPlus As New DataTable()
    Dim dtOrderEmps As New DataTable()
    Dim dtTablaIva As New DataTable()
    Dim listOrderQ As New List(Of String)
    Dim lstOrdEmp As New List(Of String)
    Dim lstOrdPlus As New List(Of String)
    ''' <summary>
    ''' When True, transaction rows with a negative Amount get a negative Quantity.
    ''' </summary>
    Dim mBolCantNeg As Boolean = True
    '-------
    Private Sub frmCnt_ManCarVta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Msg_Error()
        modDecPorIva = modDecPorIva
        decPorIva = decPorIva
        ' For example modDecIva 16 gives 0.16; with 0 every division by 1 + decIvaPor later in the
        ' class leaves the amount unchanged, so amounts are treated as carrying no included IVA.
        If modIva = "1" Then
            decIvaPor = modDecIva / 100
        Else
            decIvaPor = 0
        End If

        Rango_Fecha()
        ' A 64-bit process reports AMD64 and reads the x86 program files variable; a 32-bit
        ' process reports x86 and its programfiles variable already points to the 32-bit folder,
        ' so both end in the same place. Other values also fall back to programfiles.
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If

        strPathWget = strPF & "\Utilerias SIERRA\Utilerias de Base de Datos SQL\wget.exe"

        ' Reset on every load, so any value set before the form opened is overwritten.
        modVecSup = "11111111"
        ' Rango_Fecha has already set MaxDate; today is chosen only when it lies within range,
        ' otherwise the first day of the working month set by Rango_Fecha stays selected.
        If Today.Date <= dtpFecha.MaxDate Then dtpFecha.Value = Today.Date
        Select Case mStaTit
            Case 0
                Me.Text = "Factura Global de Venta Diaria"
            Case 1
                Me.Text = "Nota de crédito Global"
            Case 2
                Me.Text = "Auditoria de facturación"
        End Select

        ' Location selection is offered only for invoices, not credit notes, and only when
        ' position 49 of mVecRfc is "1"; the same flag makes Calcular_venta skip records whose
        ' location differs from mLoc.
        If mBolNotaDeCredito = False Then
            Dim strSta As String = Mid(mVecRfc, 49, 1)
            If strSta = "1" Then
                lblLoc.Visible = True
                cmbLoc.Visible = True
                ' Setting SelectedIndex also raises SelectedIndexChanged, which assigns mLoc; the
                ' next line assigns it again from the same item.
                cmbLoc.SelectedIndex = 1
                mLoc = cmbLoc.SelectedItem.ToString
            Else
                lblLoc.Visible = False
                cmbLoc.Visible = False
            End If
        Else
            lblLoc.Visible = False
            cmbLoc.Visible = False
        End If

        ' Turns off the cross-thread check so Traer_venta2, running on the worker thread started
        ' by the button, can update lblKont and PBar1 directly.
        CheckForIllegalCrossThreadCalls = False
        If mMet = 2 Then '-- es primer proceso automático manda la fecha del día anterior
            dtpFecha.Value = Today.AddDays(-1)
        End If

        '-----logotipo
        Dim resize As New claseResizeForm()    'Crear objeto 
        resize.ResizeForm(Me, mWidht, mHeight)  'Ejecutar el cambio de tamaño 
        Me.CenterToScreen()

        Dim clLogo As New claseLogoSierra()
        clLogo.clase_ExhibeLogo()

        ' Logo and icon failures are ignored so the form still opens without them.
        Try
            Me.PicLogo.Image = clLogo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = clLogo.clase_icon
        Catch ex As Exception

        End Try
        '---
    End Sub
    ''' <summary>
    ''' Worker-thread body started by the start button: fetches and checks the day's files, runs
    ''' Calcular_venta, copies PluI into modImpIntVta and sets mNeto, mIva and mTotal, or restores
    ''' the previous files when the transfer failed.
    ''' </summary>
    Private Sub Traer_venta2()
        ''RES_2 ''agregado 09/nov/2009
        strFechaBk = Format(dtpFecha.Value.Month, "00") & Format(dtpFecha.Value.Day, "00") & dtpFecha.Value.Year
        ' Month and day are zero-padded and the year has four digits, so month 3 and day 7 give
        ' "0307" followed by the year, and the archive name becomes "BK0307", the year and ".zip".
        strBKmmddaaaa = "BK" & strFechaBk & ".zip"
        ' strFechag is the yyyyMMdd form of the chosen date.
        strFechag = Format(dtpFecha.Value.Date, "yyyyMMdd")
        ProcesoTraer_archivos()

        ' Zeroed before the check so that a failed transfer leaves zero totals for the rest of the
        ' program.
        mNeto = 0
        mIva = 0
        mTotal = 0
        ' Checked again after ProcesoTraer_archivos, which may have restored only part of the
        ' previous files; an order1.que that is still missing sends control to the restore branch.
        If Valida_archivosTransf() = True Then
            Try
                ' Exceptions from Calcular_venta are shown and processing continues with whatever
                ' totals were accumulated before the failure.
                Calcular_venta()
            Catch ex As Exception
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
            ' For index 54 the gross amount is split into net and IVA: PluI(54) = 116 with
            ' decIvaPor 0.16 stores 100 at 54 and 16 at 55. A zero amount clears its slot except
            ' at index 55, so the IVA split from 54 survives when PluI(55) is zero.
            For intI = 36 To 55 ''guarda en modImpIntVta los IP de la venta de contabilidad anterior
                If PluI(intI) <> 0 Then
                    modImpIntVta(intI) = PluI(intI)
                    If intI = 54 Then
                        modImpIntVta(intI) = PluI(intI) / (1 + decIvaPor)
                        decIvaAnt = PluI(intI) - (PluI(intI) / (1 + decIvaPor))
                        modImpIntVta(intI + 1) = decIvaAnt
                    Else
                        decIvaAnt = 0
                    End If
                Else
                    If intI <> 55 Then modImpIntVta(intI) = 0 ''modRegVta.vta7.ip55
                End If
            Next
            ' The VA backups are no longer needed once the new day has been calculated;
            ' Borra_archivosVentaAnterior also leaves mstrPathRfc as the current directory, so the
            ' archive deleted next is the one there.
            Borra_archivosVentaAnterior()
            Try
                Kill(strBKmmddaaaa)  ''facturado '' borra archivo Día anterior
            Catch ex As Exception
            End Try
            ' mAju receives decAju whichever formula follows.
            mAju = decAju
            ' Position 31 of mVecRfc chooses the formula. With "1" the adjustments in decAju are
            ' subtracted and IVA is recomputed, e.g. decTotal 1160, decAju 0 and rate 0.16 give
            ' mIva 160 and mNeto 1000; otherwise mNeto is the net total Exhibe_venta stored at
            ' modImpIntVta(9).
            If Mid(mVecRfc, 31, 1) = "1" Then
                decTotal = decTotal - decAju
                If modIva = "1" Then

                    decIva = decTotal - (decTotal / (1 + decIvaPor))
                Else
                    ' Without included IVA the tax is the sum of the tax columns read from the
                    ' account records.
                    decIva = decIvax
                End If
                mTotal = decTotal
                mIva = decIva
                If modIva = "1" Then
                    mNeto = mTotal - mIva
                Else
                    mNeto = mTotal
                End If
            Else
                mNeto = modImpIntVta(9)
                mIva = decIva
                mTotal = decTotal
            End If
        Else
            ' mbolErrTransf picks the message: a transfer failure versus a date that has no data.
            If mbolErrTransf = True Then
                strMensaje = "Error al consultar venta..."
                Logger.Show("El servidor no está disponible, o" & Chr(13) _
                         & "no hay conexión por internet, o" & Chr(13) _
                         & "la venta no existe.", "Error al consultar venta...",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                strMensaje = "La información solicitada, no existe..."
                Logger.Show(strMensaje, "Contabilidad", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            ' Puts the VA copies back so the previous day's files remain in place.
            Restaura_ventaAnterior()
        End If
        ' This runs on the worker thread, so the close is passed to the UI thread that owns the
        ' form.
        If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))


    End Sub
    ''' <summary>
    ''' Replaces the working files in mstrPathRfc with those from the chosen day's archive: backs up
    ''' and deletes the current ones, fetches and unzips the archive, copies pos-b files to the Pos
    ''' folder and brings in PLUtoCSV.csv.
    ''' </summary>
    Private Sub ProcesoTraer_archivos()
        ' Borrar_archivos makes the VA copies before deleting, so the old files can be restored if
        ' anything below fails.
        Borrar_archivos()
        Try
            Kill(mstrPathRfc & "\" & strBKmmddaaaa)
        Catch ex As Exception
        End Try
        Traer_archivos()

        ' Skips unzipping when mbolErrTransf is set; Traer_venta2 then reports the failure after
        ' Valida_archivosTransf finds files missing.
        If mbolErrTransf = True Then Exit Sub
        Descompacta_Bk() ''Cuando hay conexión al servidor
        ' This ChDir also fixes the drive that CurDir reports in the copies below.
        ChDir(mstrPathRfc)
        Try
            strFue = mstrPathRfc & "\POS-B"
            ' The destination is the Pos folder on the drive of mstrPathRfc, since CurDir now
            ' returns that directory.
            strDes = Mid(CurDir(), 1, 2) & "\Pos\POS-B"
            FileCopy(strFue, strDes)
        Catch ex As Exception
        End Try
        Try
            strFue = mstrPathRfc & "\POS-B.XXX"
            strDes = Mid(CurDir(), 1, 2) & "\Pos\POS-B.XXX"
            FileCopy(strFue, strDes)
        Catch ex As Exception
        End Try
        ''--
        If Dir(strPosb) = "" Then
            ' When pos-b was not extracted, ppos-b, if extracted, is copied to that name so the
            ' checks find it.
            Copiar_pposb()
        End If
        ' Runs after pos-b is in place and brings PLUtoCSV.csv into mstrPathRfc, which
        ' Valida_archivosTransf and Obtener_nombres_supercategorias need.
        Crear_AscB()

        ' On failure only pos-b, pos-b.xxx and PLUtoCSV.csv are restored here; order1.que is
        ' restored later by Restaura_ventaAnterior in Traer_venta2.
        If Valida_archivosTransf() = False Then
            Restaura_PosB()
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Returns True only when order1.que, pos-b, pos-b.xxx and PLUtoCSV.csv all exist in
    ''' mstrPathRfc, stopping at the first missing one; it changes the current directory to that
    ''' folder and leaves a status text in strMensaje.
    ''' </summary>
    Private Function Valida_archivosTransf() As Boolean
        strMensaje = "Archivos transferidos correctamente..."
        ChDir(mstrPathRfc)
        If Dir(strOrder1) = "" Then
            strMensaje = "Error al transferir archivos..."
            Return False
        End If
        If Dir(strPosb) = "" Then
            strMensaje = "Error al transferir archivos..."
            Return False
        End If
        If Dir(strPosbxxx) = "" Then
            strMensaje = "Error al transferir archivos..."
            Return False
        End If
        If Dir(strPluToCsv) = "" Then
            strMensaje = "Error al transferir archivo..."
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Runs the whole calculation over order1.que. Order matters: Calcula_registros sets intMax for
    ''' the progress bar, Registrar_CtasDsc fills RfcCtaG, RfcDscG and RfcProG that the main loop
    ''' queries per account, RfcCta and RfcPag are emptied before the loop inserts into them, and
    ''' LlenarTablasOrderQue fills dtOrderTransactions before Calcular_DecBas filters it.
    ''' </summary>
    Private Sub Calcular_venta()
        Cursor.Current = Cursors.WaitCursor
        ' Also zeroes intLinea, which Registrar_CtasDsc relies on to skip the header line.
        Inicia_camposCalcular() '' inicicializar campos y variables
        Calcula_registros() '' cuenta número de registros del archivo Order.que

        Registrar_CtasDsc()

        Obtener_nombres_supercategorias()
        Parametros_ProgressBar()
        Borrar_RfcCta()
        Borrar_RfcPag()

        ' Opened with the current connection string before the per-year switch below, so the
        ' inserts and sums go to the current catalog even when the chosen date belongs to another
        ' year.
        cnnBDAvt.ConnectionString = modstrcnnBDRFC
        cnnBDAvt.Open()
        '----
        cnnBDSum.ConnectionString = modstrcnnBDRFC
        cnnBDSum.Open()

        '--- 
        cnnBDIva.ConnectionString = modstrcnnBDRFC
        cnnBDIva.Open()

        LlenarTablasOrderQue()

        Try
            Try
                Kill(strPathDocs & "\ErrFacGlobal.txt")
            Catch ex As Exception
            End Try

            ' File number 2 receives the error report written by Grabar_ArchivoTxt; it is created
            ' empty on each run after the previous report is deleted.
            FileOpen(2, strPathDocs & "\ErrFacGlobal.txt", OpenMode.Output)
            ''- abre archivo 
            FileOpen(1, mstrPathRfc & "\" & strOrder1, OpenMode.Input)
            ''-
            intErr = 0
            intKont = 0
            intLinea = 0
            ' Switches only the module connection string, which Leer_Fac uses, to the catalog of
            ' the chosen year, keeping the current one in strcnnBDRFCt for Leer_Facaa; strBDRFCt
            ' must already have been set by the start button.
            If modAno <> strAno Then
                strcnnBDRFCt = modstrcnnBDRFC
                modstrcnnBDRFC = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDRFCt & ";POOLING=FALSE"
            End If
            Do While Not EOF(1)
                intKont += 1
                ' intMax is the total line count from Calcula_registros, so the label reads like
                ' 120/450.
                lblKont.Text = intKont.ToString & "/" & intMax.ToString
                strLinea = LineInput(1)
                PBar1.PerformStep()
                intLinea += 1 ''inicia linea en uno
                ' intLinea was reset above, so the first line of order1.que, the header, is
                ' skipped.
                If intLinea > 1 Then ''elimina encabezado
                    ' With location filtering on, both account and transaction records from
                    ' another location are skipped entirely.
                    If Mid(mVecRfc, 49, 1) = "1" Then
                        strLocal = Mid(strLinea, 111, 1)
                        If strLocal <> mLoc Then
                            GoTo Sig_Registro
                        End If
                    End If
                    ' Column 9 types the record: "0" for the account lines handled here, "1" for
                    ' the transaction lines handled below.
                    If Mid(strLinea, 9, 1) = "0" Then
                        ''----AGREGADO'' 09/nov/2009
                        Try
                            ' A guest count of 0 is counted as 1 in intTotClientes.
                            intClientes = Val(Mid(strLinea, 28, 2))
                            If intClientes = 0 Then
                                intClientes = 1
                            End If
                            decIvax += Val(Mid(strLinea, 54, 8))
                            decCambio += Val(Mid(strLinea, 70, 8))
                            ' The implicit string-to-Decimal conversion throws on a non-numeric
                            ' field, which the Catch below turns into skipping the whole record
                            ' without a message.
                            decSubtotalx = Mid(strLinea, 46, 8)
                            intTotClientes += intClientes
                            intTotCuentas += 1
                            decTotalx += decSubtotalx
                            strP = Mid(strLinea, 122, 1)
                            strB40 = Mid(strLinea, 95, 4)
                            ' The folio is held in four characters at columns 95-98; an unreadable
                            ' one yields an empty strB10, which is used below to detect
                            ' unregistered accounts.
                            Try
                                Convertir_Base40_a_Base10()
                            Catch ex As Exception
                                strB10 = ""
                            End Try


                            ' Two cases go to the error report: an empty folio on a non-prepaid
                            ' account, and a valid folio with a zero subtotal.
                            If strB10 = "" Then  ''agregado 09/nov/2009
                                If strP <> "p" Then
                                    intErr += 1
                                    strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                                    strCta = Mid(strLinea, 21, 6)
                                    decSubtotalx = Mid(strLinea, 46, 8)
                                    Grabar_ArchivoTxt()
                                End If
                            Else
                                If decSubtotalx = 0 Then
                                    intErr += 1
                                    strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                                    strCta = Mid(strLinea, 21, 6)
                                    decSubtotalx = Mid(strLinea, 46, 8)
                                    Grabar_ArchivoTxt()
                                End If
                            End If
                            strFolio = strB10
                            strFol = strB10
                            ' The first folio seeds the low end of the range; comparisons are on
                            ' six-digit zero-padded strings, so text order matches numeric order,
                            ' e.g. "000998" < "001000". An empty folio also compares lowest and
                            ' becomes strFolioDe.
                            If strFolioSt = "1" Then
                                strFolioDe = strFolio
                                strFolioSt = "2"
                            End If
                            If strFolio < strFolioDe Then
                                strFolioDe = strFolio
                            End If
                            If strFolio > strFolioA Then
                                strFolioA = strFolio
                            End If

                            strHor = Mid(strLinea, 5, 4)
                            strFec = Mid(strLinea, 10, 6)
                            ' strFec holds month, day and two-digit year in that order; the
                            ' century comes from the first two characters of modAno, and strfecG
                            ' is the yyyyMMdd text written to RfcCta.
                            datFec = DateSerial(Mid(modAno, 1, 2) & Mid(strFec, 5, 2), Mid(strFec, 1, 2), Mid(strFec, 3, 2))
                            strfecG = Format(datFec.Date, "yyyyMMdd")
                            strTPos = Mid(strLinea, 17, 2)
                            strCta = Mid(strLinea, 21, 6)
                            strNot = Mid(strLinea, 27, 1)
                            strTrf = Mid(strLinea, 99, 1).Trim()
                            strCt2 = Mid(strLinea, 85, 6)
                            strP = Mid(strLinea, 122, 1)
                            Try
                                ' Unlike intClientes, a zero guest count stays 0 here; only a
                                ' non-numeric one becomes 1.
                                intPer = CInt(Mid(strLinea, 28, 2))
                            Catch ex As Exception
                                intPer = 1

                            End Try

                            strNma = Mid(strLinea, 30, 6)
                            strCla = Mid(strLinea, 43, 1)
                            Try
                                decCar = Mid(strLinea, 46, 8)
                            Catch ex As Exception
                                decCar = 0
                            End Try
                            Try
                                decIva = Mid(strLinea, 54, 8)
                            Catch ex As Exception
                                decIva = 0
                            End Try
                            If Mid(strLinea, 1, 5) = "02841" Then
                                strLinea = strLinea
                            End If

                            Try
                                decCob = Mid(strLinea, 62, 8)
                            Catch ex As Exception
                                decCob = 0
                            End Try
                            Try
                                decCam = Mid(strLinea, 70, 8)
                            Catch ex As Exception
                                decCam = 0
                            End Try

                            strCli = Mid(strLinea, 37, 3) & Mid(strLinea, 80, 5)
                            strPen = Mid(strLinea, 85, 6)
                            strCaj = Mid(strLinea, 85, 4)
                            strMea = Mid(strLinea, 91, 4)
                            strMet = Mid(strLinea, 95, 4)

                            ' Only accounts with a decoded folio are looked up and inserted.
                            If strFol <> "" Then
                                strLocal = Mid(strLinea, 111, 1)
                                ' String comparison: a character from "1" to "U" in character-code
                                ' order is kept, anything else becomes "1".
                                If strLocal < "1" Or strLocal > "U" Then
                                    strLocal = "1"
                                End If
                                ' strRcd joins column 16 with columns 1-4; LlenarTablasOrderQue
                                ' builds the same Pointer value, and the account's transaction
                                ' lines carry it as LastTransPointer, which Calcular_DecBas uses
                                ' to find this account's items.
                                strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                                strPtr = Mid(strLinea, 117, 5)  ''guarda el número del puntero de la cuenta
                                strHco = Mid(strLinea, 123, 4)
                                intFac = Val(strFol)
                                ' Looks the folio up in RfcFacturas; when not found and the date
                                ' belongs to another year, Leer_Facaa retries against the
                                ' connection string saved in strcnnBDRFCt.
                                Leer_Fac()
                                If bolExisteFac = False Then ''cuenta facturada
                                    If modAno <> strAno Then
                                        Leer_Facaa()
                                    End If
                                End If
                                Select Case bolExisteFac
                                    Case 0
                                        strStaFac = "0"
                                    Case 1
                                        strStaFac = "1"
                                End Select

                                ' Prepaid accounts ("p" at column 122) and zero or negative
                                ' charges produce no RfcCta row.
                                If strP <> "p" Then ''cuenta abierta o prepago no se toma en cuenta
                                    ''ACA ... 09/nov/2009 06:46pm
                                    If decCar > 0 Then
                                        ''Sacar el descuento por cuenta

                                        Leer_Ptr() ''obtiene el puntero de la cuenta a partir de número de folio de la cuenta 
                                        ''-----Obtiene descuento por cuenta
                                        strSum = "SELECT SUM(aImp) FROM vwRfcDscG " _
                                                   & "WHERE aPtr = " & PreparaStr(strPtr2)
                                        ' Leer_Ptr fills strPtr2 from RfcCtaG by folio, and the
                                        ' discount is the sum of that pointer's rows in vwRfcDscG.
                                        ' No rows make SUM return NULL, CDec then throws and
                                        ' decDsc becomes 0; an empty strPtr2 becomes NULL in the
                                        ' WHERE clause through PreparaStr and matches nothing
                                        ' either.
                                        cmdSum = New SqlCommand(strSum, cnnBDSum)
                                        Try
                                            decDsc = CDec(cmdSum.ExecuteScalar())
                                        Catch ex As Exception
                                            decDsc = 0
                                        End Try
                                        ''------fin descuento
                                        If decDsc > 0 Then
                                            decDsc = decDsc
                                        End If
                                        If (decCar - decDsc) <= 0 Then
                                            decCar = decCar
                                        End If
                                        ' The charge becomes net of discount, e.g. 200 with a
                                        ' discount of 20 leaves 180; Calcular_DecBas then recovers
                                        ' the discount share as 20 / (180 + 20) = 0.1.
                                        decCar = decCar - decDsc  ''cálculo para el iva 09/nov/2009
                                        ''-----Obtiener la propina de la cuenta 
                                        strSum = "SELECT SUM(aImp) FROM vwRfcProG " _
                                                   & "WHERE aPtr = " & PreparaStr(strPtr2)
                                        ' Tip total for the same pointer from vwRfcProG, 0 when
                                        ' there is none; it is stored in RfcCta but not subtracted
                                        ' from the charge.
                                        cmdSum = New SqlCommand(strSum, cnnBDSum)
                                        Try
                                            decPro = CDec(cmdSum.ExecuteScalar())
                                        Catch ex As Exception
                                            decPro = 0
                                        End Try
                                        ''------ fin propina
                                        If decCar < 0 Then ''Venta it valor de venta menor a cero
                                            decCar = 0
                                            decIvax = decIvax - decIva
                                            decIva = 0
                                        End If
                                        If decCar >= 0 Then ''calcula las bases 26/jun/2011 10:02am
                                            decBas0 = 0
                                            decBas8 = 0
                                            decBas16 = 0 ''guarda las bases gravadas y exentas
                                            ' strRcd is passed as the pointer that this account's
                                            ' transaction lines carry in LastTransPointer.
                                            Calcular_DecBas(strRcd) '' agregado 26/jun/2011 10:00am por cambio de tasas de iva
                                            Grabar_Plu0()
                                        Else
                                            decCar = decCar
                                        End If
                                    End If
                                End If ''If strP <> "p" Then
                            End If

                            ' Every account line ends here, so the transaction branch below never
                            ' runs for it.
                            GoTo Sig_Registro

                        Catch ex As Exception

                            ' Any failure in an account record, such as a non-numeric amount,
                            ' skips it without a message.
                            GoTo Sig_Registro
                        End Try

                    End If

                    ' Lines typed "1" are transactions; the column 30 flag separates voided from
                    ' live lines.
                    If Mid(strLinea, 9, 1) = "1" Then
                        ' Live lines whose PLU does not start with 9 are item sales; lines whose
                        ' PLU starts with 9 skip this block and reach the payment handling after
                        ' it.
                        If Mid(strLinea, 30, 1) <> "V" Then ''if void
                            If Mid(strLinea, 31, 1) <> "9" Then ''Sin incluir Ventas
                                Try
                                    ' Val reads the leading number and gives 0 for blank or
                                    ' non-numeric text instead of throwing.
                                    decSubtotal = Val(Mid(strLinea, 70, 8))
                                    decTotal = decTotal + decSubtotal
                                    ' modVecSup is all "1"s, so every supercategory 1-8 lands in
                                    ' decTip(2). A supercategory digit of 0 has no position in
                                    ' modVecSup and lands in decTip(1).
                                    Try
                                        intSup = Val(Mid(modVecSup, Val(Mid(strLinea, 31, 1)), 1)) + 1
                                    Catch ex As Exception
                                        intSup = 1
                                    End Try
                                    decTip(intSup) = decTip(intSup) + decSubtotal
                                    ''----
                                    intLoc = Val(Mid(strLinea, 111, 1))
                                    ' The hour is converted implicitly, so a non-numeric hour
                                    ' throws and skips the line; hours outside 1 to 23, including
                                    ' 0, go to slot 24, and locations outside 1 to 9 to slot 1.
                                    intHor = Mid(strLinea, 5, 2)
                                    If intLoc < 1 Or intLoc > 9 Then
                                        intLoc = 1
                                    End If
                                    If intHor < 1 Or intHor > 23 Then
                                        intHor = 24
                                    End If
                                    decTotalLoc(intLoc) += decSubtotal
                                    decTotalHor(intHor) += decSubtotal
                                    ''----
                                    intK = Val(Mid(strLinea, 31, 1))
                                    ' A supercategory digit of 0 is added to decTotalSup(0), which
                                    ' Exhibe_venta does not read.
                                    decTotalSup(intK) += decSubtotal
                                    ''----
                                    If Mid(strLinea, 66, 1) = "." Then
                                        ' A decimal point at column 66 marks a quantity stored at
                                        ' columns 61-68; otherwise the single digit at column 29
                                        ' is the count.
                                        intTotPlus += Val(Mid(strLinea, 61, 8))
                                    Else
                                        intTotPlus += Val(Mid(strLinea, 29, 1))
                                    End If
                                    ''----
                                    GoTo Sig_Registro
                                Catch ex As Exception

                                    GoTo Sig_Registro
                                End Try
                            End If
                            ' Reached only for live lines whose PLU starts with 9.
                            Try
                                decSubtotal = Val(Mid(strLinea, 70, 8))
                                ' The digit at column 32 chooses the decTotalPago slot;
                                ' Exhibe_venta maps slots 1 to 9 to modImpIntVta(17) to (25).
                                intK = Val(Mid(strLinea, 32, 1))  ''"1"=Efectivo,"2"=Cheques,"3"=Crédito,"4"=Otros
                                decTotalPago(intK) += decSubtotal
                                ''----
                                decPropina += Val(Mid(strLinea, 62, 8))
                                ' PLU codes beginning with 94 are also summed into decAju, which
                                ' Traer_venta2 subtracts from the total; Registrar_CtasDsc stored
                                ' the same lines in RfcDscG as discounts.
                                If Mid(strLinea, 31, 2) = "94" Then
                                    decAju += decSubtotal
                                End If

                            Catch ex As Exception
                            End Try

                            ' Adds the amount to the first PluI slot between 36 and 55 whose PluC
                            ' equals the five-character PLU; codes with no match add nothing.
                            For intPR = 36 To 55 '' Decodifica identificador Código de Plus de la venta
                                If PluC(intPR) = Mid(strLinea, 31, 5) Then ''guarda los IP de la venta actual, PLU único
                                    If Mid(strLinea, 31, 5) = "92101" Then
                                        strTem = ""
                                    End If
                                    PluI(intPR) = PluI(intPR) + decSubtotal
                                    Exit For
                                End If
                            Next

                            '----Agregado--09/nov/2009---Guarda registro de número de plus
                            strDes = Mid(strLinea, 37, 8)
                            ' strRcd is reassigned here to the line's LastTransPointer (columns
                            ' 117-121), not the account pointer used above; Grabar_Pag stores it
                            ' with the PLU, description and amount, for positive amounts only.
                            strPlu = Mid(strLinea, 31, 5)
                            strRcd = Mid(strLinea, 117, 5)
                            If decSubtotal > 0 Then
                                Grabar_Pag()
                            End If

                        Else ''If strLinea = 30,1 <> V = Void
                            ' A voided item counts as cancelled only when columns 91-94 and
                            ' 123-126 differ.
                            If Mid(strLinea, 31, 1) <> "9" Then
                                strIni = Mid(strLinea, 91, 4)
                                strFin = Mid(strLinea, 123, 4)
                                If strIni <> strFin Then
                                    decCancela += Val(Mid(strLinea, 70, 8))
                                End If
                            End If
                        End If

                    End If ''If Mid(strLinea, 9, 1) = "1"
                End If
' Common continuation point for every line, including skipped and failed ones.
Sig_Registro:  '''agregado 09/nov/2009

            Loop
        Catch ex As Exception
            Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Runs even when the loop fails part-way, so Exhibe_venta builds modImpIntVta from
            ' whatever was accumulated.
            PBar1.Visible = False
            Exhibe_venta()

            FileClose(1)
        End Try

        ' Puts back the module connection string switched before the loop.
        If modAno <> strAno Then
            modstrcnnBDRFC = strcnnBDRFCt
        End If

        cnnBDAvt.Close()
        cnnBDAvt.Dispose()
        ''----
        cnnBDSum.Close()
        cnnBDSum.Dispose()
        ''----
        cnnBDIva.Close()
        cnnBDIva.Dispose()
        FileClose(2)
        ' The report is opened only after file 2 is closed, so its contents are complete.
        If intErr > 0 Then
            Beep()
            Exhibe_ArchivoTxt()
        End If

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Appends one line per rejected account to the open file number 2, preceded by a heading on
    ''' the first error only (intErr = 1). Amounts use the #,##0.00 pattern, e.g. 1234.5 prints as
    ''' 1,234.50 in a culture with comma grouping and a decimal point.
    ''' </summary>
    Private Sub Grabar_ArchivoTxt()
        ' Changes the process working directory to strPathDocs; later relative names resolve there
        ' until the next ChDir(mstrPathRfc).
        ChDir(strPathDocs)


        If intErr = 1 Then
            Try
                Print(2, "ERROR EN ORDER: Cuentas no registradas")
            Catch ex As Exception
                Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

            PrintLine(2)
        End If
        Try
            Print(2, "Registro:" & strRcd & "  Cuenta:" & strCta & "  Importe:" & Format(decSubtotalx, "#,##0.00"))
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        PrintLine(2)
    End Sub
    ''' <summary>
    ''' Opens the error report in the notepad copy under the utilities folder and blocks the calling
    ''' worker thread until it is closed; launch failures are only shown.
    ''' </summary>
    Private Sub Exhibe_ArchivoTxt()
        ChDir(strPathDocs)
        ''LLamar al bloc de notas
        Try
            proProc = New Process
            proProc.StartInfo.FileName = strPF & strDirUti & "\notepad.exe"
            proProc.StartInfo.Arguments = strPathDocs & "\ErrFacGlobal.txt"
            proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proProc.Start()
            proProc.WaitForExit()
            proProc.Close()
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        ''-- finaliza bloc de notas
    End Sub
    ''' <summary>
    ''' Sets strPtr2 to the trimmed first column of the first RfcCtaG row whose RfcCtaG_Fol matches
    ''' strFol, or "" when there is none; Grabar_Cta stores the account pointer in that column. Uses
    ''' cnnBDSum, which must already be open.
    ''' </summary>
    Private Sub Leer_Ptr()
        ''sacar dato
        Try
            strPtr2 = ""

            strSum = "SELECT * FROM RfcCtaG " _
                      & "WHERE RfcCtaG_Fol = " & PreparaStr(strFol)
            cmdSum = New SqlCommand(strSum, cnnBDSum)
            ' The adapter's SelectCommand is only assigned; the reader below is what runs the
            ' query.
            dapSum.SelectCommand = New SqlCommand(strSum, cnnBDSum)
            darSum = cmdSum.ExecuteReader()
            If darSum.HasRows Then
                If darSum.Read Then
                    Try
                        strPtr2 = darSum.GetString(0).Trim
                    Catch ex As Exception
                        strPtr2 = ""
                    End Try

                End If
            End If
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdSum.Dispose()
            dapSum.Dispose()
            If darSum IsNot Nothing Then darSum.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Copies each VA backup back over its working file and then removes the backups; a missing
    ''' backup is skipped on its own, so a partial set restores what exists.
    ''' </summary>
    Private Sub Restaura_ventaAnterior()
        ChDir(mstrPathRfc)
        Try
            FileCopy("VA" & strPosb, strPosb)
        Catch ex As Exception
        End Try
        Try
            FileCopy("VA" & strPosbxxx, strPosbxxx)
        Catch ex As Exception
        End Try
        Try
            FileCopy("VA" & strOrder1, strOrder1)
        Catch ex As Exception
        End Try
        Try
            FileCopy("VA" & strPluToCsv, strPluToCsv)  ' restaura contabilidad del día anterior
        Catch ex As Exception
        End Try
        Borra_archivosVentaAnterior()
    End Sub
    ''' <summary>
    ''' Deletes the four VA backups from mstrPathRfc, ignoring any that are absent.
    ''' </summary>
    Private Sub Borra_archivosVentaAnterior()
        ChDir(mstrPathRfc)

        Try
            Kill("VA" & strPosb)
        Catch ex As Exception
        End Try
        Try
            Kill("VA" & strPosbxxx)
        Catch ex As Exception
        End Try
        Try
            Kill("VA" & strOrder1)
        Catch ex As Exception
        End Try
        Try
            Kill("VA" & strPluToCsv)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Backs up the current files with the VA prefix, then clears mstrPathRfc of every file the
    ''' next transfer will produce, plus both archive names and Rpt.txt, so leftovers from an
    ''' earlier day or attempt cannot pass Valida_archivosTransf.
    ''' </summary>
    Private Sub Borrar_archivos()
        ' Must stay first: once the deletes run, nothing would be left to back up.
        Respalda_ventaAnterior()
        ChDir(mstrPathRfc)
        Try
            Kill(strOrder)
        Catch ex As Exception
        End Try
        Try
            Kill(strPosb)
        Catch ex As Exception
        End Try
        Try
            Kill(strPosbxxx)
        Catch ex As Exception
        End Try
        Try
            Kill(strPposb)
        Catch ex As Exception
        End Try
        '-----
        Try
            Kill(strOrder1)
        Catch ex As Exception
        End Try
        Try
            Kill(strPluToCsv)
        Catch ex As Exception
        End Try
        Try
            Kill(strBKmmddaaaa)
        Catch ex As Exception
        End Try 'en caso de error en la fecha
        Try
            Kill(strBKmmddaa)
        Catch ex As Exception
        End Try
        Try
            Kill(strRpt)
        Catch ex As Exception
        End Try 'en repeticion de intento de trasmisión
    End Sub
    ''' <summary>
    ''' Puts the chosen day's archive into mstrPathRfc. When mNumLoc is "000" it copies from the
    ''' folder modPathVenta; otherwise it downloads from modPathUrl plus modPathVenta2 and deletes a
    ''' partial or missing download on failure.
    ''' </summary>
    Private Sub Traer_archivos()
        bolError = False
        ''Bajar archivo del día anterior
        If mNumLoc = "000" Then
            ' This local copy sets no error flag; a missing source is only noticed later by
            ' Valida_archivosTransf.
            strFue = modPathVenta & "\" & strBKmmddaaaa
            strDes = mstrPathRfc & "\" & strBKmmddaaaa
            Try
                FileCopy(strFue, strDes)
            Catch ex As Exception
            End Try
            Exit Sub
        End If
        Try
            ' Removes any local copy in modPathVenta before downloading.
            Kill(modPathVenta & "\" & strBKmmddaaaa)
        Catch ex As Exception
        End Try

        strFue = modPathUrl & modPathVenta2 & strBKmmddaaaa
        strDes = mstrPathRfc & "\" & strBKmmddaaaa
        Try
            ' Arguments: empty user name and password, progress dialog shown, 500 ms connection
            ' timeout, overwrite allowed, and an exception if the user cancels the dialog.
            My.Computer.Network.DownloadFile _
                    (strFue, strDes, "", "", True, 500, True, FileIO.UICancelOption.ThrowException)
            ' A download that returns without creating the file is treated like a failure.
            If Dir(strDes, FileAttribute.Normal) = "" Then
                Logger.Show("No localizó la venta solicitada, o" & Chr(13) _
                                               & "No se estableció comunicación con el Servidor.", "Status", _
                                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                bolError = True
            End If
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            bolError = True
        End Try
        If bolError = True Then
            Try
                Kill(strDes)
            Catch ex As Exception
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Opens the day's archive and extracts order1.que, pos-b, pos-b.xxx and ppos-b into
    ''' mstrPathRfc. Extraction stops silently at the first exception, so the later names are not
    ''' attempted; the archive is closed in Finally.
    ''' </summary>
    Private Sub Descompacta_Bk()
        ChDir(mstrPathRfc)
        Try
            strZip = mstrPathRfc & "\" & strBKmmddaaaa
            ZipForge1.FileName = strZip
            ZipForge1.OpenArchive(System.IO.FileMode.Open)
            ZipForge1.BaseDir = mstrPathRfc
            ZipForge1.ExtractFiles(strOrder1)
            ZipForge1.ExtractFiles(strPosb)
            ZipForge1.ExtractFiles(strPosbxxx)
            ZipForge1.ExtractFiles(strPposb)
        Catch ex As Exception
        Finally
            ZipForge1.CloseArchive()
        End Try
    End Sub
    ''' <summary>
    ''' Gives ppos-b the pos-b name and deletes the original; if ppos-b is absent neither step has
    ''' any effect.
    ''' </summary>
    Private Sub Copiar_pposb()
        ChDir(mstrPathRfc)
        Try
            FileCopy(strPposb, strPosb)
        Catch ex As Exception
        End Try
        Try
            Kill(strPposb)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs the export tool from mstrPathRfc in a hidden window and waits for it to exit, then
    ''' copies PLUtoCSV.csv from the Pos folder at the root of the current drive into mstrPathRfc. A
    ''' failed copy is silent and leaves Valida_archivosTransf to report the missing file.
    ''' </summary>
    Private Sub Crear_AscB()
        ChDir(mstrPathRfc)
        Try
            proLoc = New Process
            proLoc.StartInfo.FileName = "SNC_Export.exe"
            proLoc.StartInfo.Arguments = " XXX XXX -S POSB_CSV"
            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            proLoc.Start()
            proLoc.WaitForExit()
            proLoc.Close()
        Catch ex As Exception
            Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Try
            strFue = strPathPos & "\" & strPluToCsv
            strDes = mstrPathRfc & "\" & strPluToCsv
            FileCopy(strFue, strDes)
        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Restores pos-b, pos-b.xxx and PLUtoCSV.csv from the VA backups but keeps the backups and
    ''' does not touch order1.que.
    ''' </summary>
    Private Sub Restaura_PosB()
        ChDir(mstrPathRfc)
        Try
            FileCopy("VA" & strPosb, strPosb)
        Catch ex As Exception
        End Try
        Try
            FileCopy("VA" & strPosbxxx, strPosbxxx)
        Catch ex As Exception
        End Try
        Try
            FileCopy("VA" & strPluToCsv, strPluToCsv)
        Catch ex As Exception
        End Try
        ''--
    End Sub
    ''' <summary>
    ''' Resets the accumulators for one calculation; decTotalPago, decTotalLoc and PluI are cleared
    ''' instead by Inicializar_variables, which the start button calls.
    ''' </summary>
    Private Sub Inicia_camposCalcular()
        decAju = 0
        intLinea = 0

        decTotal = 0
        For intR = 1 To 5
            decTip(intR) = 0
        Next
        decSubtotal = 0
        decTotalx = 0
        decIvax = 0
        decSubtotalx = 0
        intTotClientes = 0
        intTotCuentas = 0
        decCambio = 0
        decPropina = 0
        decPagos = 0

        decIva = 0
        decCancela = 0
        decAbierto = 0
        intTotPlus = 0
        ''---
        strFolioDe = "0"
        ' strFolioSt "1" means no folio seen yet, so the first decoded folio sets strFolioDe.
        strFolioA = "0"
        strFolioSt = "1"
        '---
        For intI = 1 To 8 ''llena campos y arreglos con ceros      
            modImpIntVta(intI) = 0
            decTotalSup(intI) = 0
            decSupP(intI) = 0
            strSupT(intI) = ""
        Next

    End Sub
    ''''''''''''''''''
    Private Sub Calcula_registros()
        ''' obtiene el num. de registros
        intReg = 0
        ' Counts every line of order1.que, header included, into intMax; an unreadable file leaves
        ' the count at the lines read so far, possibly 0.
        Try
            FileOpen(1, mstrPathRfc & "\" & strOrder1, OpenMode.Input)
            Do While Not EOF(1)
                strLinea = LineInput(1)
                intReg += 1
            Loop
        Catch ex As Exception

        Finally
            FileClose(1)
        End Try
        intMax = intReg
        '----
    End Sub
    ''' <summary>
    ''' First pass over order1.que: empties RfcCtaG, RfcDscG and RfcProG, then stores one RfcCtaG
    ''' row per folio-bearing, non-prepaid account with a positive charge, one RfcDscG row per live
    ''' positive line whose PLU starts with 94, and one RfcProG row per live positive tip. The main
    ''' loop later sums these by pointer.
    ''' </summary>
    Private Sub Registrar_CtasDsc()
        Parametros_ProgressBar()
        Try
            FileOpen(1, mstrPathRfc & "\" & strOrder1, OpenMode.Input)

            ''abrir conexión
            cnnBDCta.ConnectionString = modstrcnnBDRFC
            ' cnnBDCta is needed only for the three truncates and is closed right after them.
            cnnBDCta.Open()  ''aqui se cierra más abajo 

            '----- borrar regitros Cta
            strDatos = "TRUNCATE TABLE RfcCtaG "
            Borrar_TablasCtaDsc()
            '----- borrar registros Dst
            strDatos = "TRUNCATE TABLE RfcDscG "
            Borrar_TablasCtaDsc()
            '----- borrar registros Propinas
            strDatos = "TRUNCATE TABLE RfcProG "
            Borrar_TablasCtaDsc()
            ''cerrar conexión

            cnnBDCta.Close() ''aqui se abre más arriba 
            cnnBDCta.Dispose()
            ''--
            cnnBDAvt.ConnectionString = modstrcnnBDRFC
            ' Reopens cnnBDAvt for the inserts of this pass; Calcular_venta opens it again
            ' afterwards.
            cnnBDAvt.Open() ''Cierra más abajo

            intKont = 0
            Do While Not EOF(1)
                intKont += 1
                lblKont.Text = intKont.ToString & "/" & intMax.ToString
                PBar1.PerformStep()

                strLinea = LineInput(1)
                ' intLinea is not reset in this method; it relies on Inicia_camposCalcular having
                ' set it to 0, so the first line read is skipped as the header.
                intLinea += 1
                If intLinea > 1 Then ''elimina encabezado

                    If Mid(strLinea, 9, 1) = "0" Then ''registros de detalle

                        ''AGREGADO '' 09/nov/2009 -solo para invitaciones y venta de puntos
                        strPtr = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                        ' strPtr, built just above from column 16 and columns 1-4, is the account
                        ' pointer stored in RfcCtaG and later returned by Leer_Ptr.
                        strP = Mid(strLinea, 122, 1) '' es prepago
                        strB40 = Mid(strLinea, 95, 4)
                        Try
                            ' Same decoding as the main loop, so strFolio here equals the strFol
                            ' that Leer_Ptr searches for.
                            Convertir_Base40_a_Base10()
                        Catch ex As Exception
                            strB10 = ""
                        End Try

                        strFolio = strB10  ''AGREGADO '' 09/nov/2009 es el folio de la cuenta
                        If strFolio = "108708" Then
                            strFolio = strFolio
                        End If

                        If strFolio <> "" Then
                            Try
                                decCar = Mid(strLinea, 46, 8)
                            Catch ex As Exception
                                decCar = 0
                            End Try
                            Try
                                decIva = Mid(strLinea, 54, 8)
                            Catch ex As Exception
                                decIva = 0
                            End Try
                            If strP <> "p" Then
                                If decCar > 0 Then
                                    Grabar_Cta()
                                End If
                            End If
                        End If

                    Else ''If ''registros de detalle

                        ' For transaction lines the pointer is the LastTransPointer, which equals
                        ' the owning account's pointer, so RfcDscG and RfcProG rows group under
                        ' that account.
                        strPtr = Mid(strLinea, 117, 5) ''Agregado ''09/nov/2009
                        ''agregar un registro con el total de pagos efectivo,crédito,cheque y cites
                        If Mid(strLinea, 31, 2) = "94" Then
                            If Mid(strLinea, 30, 1) <> "V" Then    ''si el Plu es igual a 94 y no fué un void
                                Try
                                    decCar = Val(Mid(strLinea, 70, 8))
                                Catch ex As Exception

                                    decCar = 0
                                End Try
                                If decCar > 0 Then
                                    Grabar_Dsc()
                                End If
                            End If

                        End If
                        ' A tip is any positive amount at columns 62-69 that converts; blank
                        ' fields throw and count as 0.
                        Try
                            decPro = Mid(strLinea, 62, 8)
                        Catch ex As Exception
                            decPro = 0
                        End Try
                        If decPro > 0 Then
                            If Mid(strLinea, 30, 1) <> "V" Then    ''si la propina no fué void
                                Grabar_Pro()
                            End If
                        End If


                    End If

                End If

            Loop
            ' Errors anywhere in the pass are swallowed; file 1 is closed in Finally so the next
            ' pass can reopen it.
            cnnBDAvt.Close()
            cnnBDAvt.Dispose() ''Abre más arriba

        Catch ex As Exception

        Finally
            FileClose(1)
        End Try

        PBar1.Visible = False
    End Sub
    ''' <summary>
    ''' Reads PLUtoCSV.csv and, for lines whose columns 7-11 hold a number from 1 to 8, stores
    ''' columns 42-49 in strSupT at that index; later lines with the same number overwrite earlier
    ''' ones.
    ''' </summary>
    Private Sub Obtener_nombres_supercategorias()
        ' Recounts order1.que, giving the same intMax Calcular_venta already set.
        Calcula_registros()

        Try
            FileOpen(1, mstrPathRfc & "\" & strPluToCsv, OpenMode.Input)
            Do While Not EOF(1)
                strLinea = LineInput(1)

                intK = Val(Mid(strLinea, 7, 5)) ''agregado 09/nov/2009
                If intK >= 1 And intK <= 8 Then
                    strSupT(intK) = Mid(strLinea, 42, 8)
                End If
                ' intLinea keeps counting here, but the main loop resets it before use.
                intLinea += 1
            Loop
        Catch ex As Exception
            Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Finally
            FileClose(1)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the TRUNCATE held in strDatos on cnnBDCta, which the caller must have opened; the
    ''' adapter's DeleteCommand is only assigned, and the statement itself runs in Actualiza_Datos.
    ''' </summary>
    Private Sub Borrar_TablasCtaDsc()
        Try
            dapDatos.DeleteCommand = New SqlCommand(strDatos, cnnBDCta)

            Actualiza_Datos()
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Status", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapDatos.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' Resets PBar1 to advance one step per line up to intMax, so it must run after
    ''' Calcula_registros has set the count.
    ''' </summary>
    Private Sub Parametros_ProgressBar()

        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub
    ''' <summary>
    ''' Converts the four characters in strB40 into a six-digit text in strB10. Each character's
    ''' code minus 48 is one digit, weighted 64000, 1600, 40 and 1 from left to right: "0012" gives
    ''' 1*40 + 2 = 42 and then "000042".
    ''' </summary>
    Private Sub Convertir_Base40_a_Base10()

        ' Mid on a shorter or empty strB40 returns "", and Asc("") throws, so callers catch it and
        ' treat the folio as empty.
        decP4 = Asc(Mid(strB40, 1, 1)) - 48
        decP3 = Asc(Mid(strB40, 2, 1)) - 48
        decP2 = Asc(Mid(strB40, 3, 1)) - 48
        decP1 = Asc(Mid(strB40, 4, 1)) - 48

        decB10 = (decP1 * 1) + (decP2 * 40) + (decP3 * 1600) + (decP4 * 64000)
        strB10 = CStr(decB10)
        ' A value of seven or more digits makes the StrDup count negative, which throws; callers
        ' catch that too and use an empty folio.
        strB10 = StrDup(6 - Len(strB10), "0") & strB10
    End Sub
    ''' <summary>
    ''' Turns the accumulated totals into modImpIntVta slots: 1-8 supercategories, 9 total, 10-14
    ''' decTip, 15 IVA, 16 total plus IVA, 17-25 payment types, 26 tips, 27 credit IVA, 28-29 cash
    ''' figures, 30-35 credits and transfers. Amounts are divided by 1 + decIvaPor to remove
    ''' included IVA, so with modIva not "1" most pass through unchanged.
    ''' </summary>
    Private Sub Exhibe_venta()
        ' A day with no item sales clears the accumulators and modImpIntVta(1) to (8) and returns,
        ' leaving the other slots as Inicializar_variables left them.
        If decTotal = 0 Then
            Inicia_camposCalcular()
            strMensaje = "No tiene venta registrada "
            Logger.Show(strMensaje, "Comunicación remota", _
            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' decTotalIva uses decIva before it is recomputed below.
        decTotalIva = decTotal + decIva
        For intI = 1 To 8 '' Guarda en modDel cada familia con/sin iva ''armando vector ip
            If decTotalSup(intI) <> 0 Then '' guarda ip
                ' With decIvaPor 0.16, decTotalSup(3) = 580 stores 500 in slot 3.
                modImpIntVta(intI) = decTotalSup(intI) / (1 + decIvaPor)
            Else
                modImpIntVta(intI) = 0
            End If
        Next

        '---- Primer cálculo
        If decTotal <> 0 Then ''guarda ip sin iva
            ' Slot 9 is the net total; Traer_venta2 uses it as mNeto when position 31 of mVecRfc
            ' is not "1".
            modImpIntVta(9) = decTotal / (1 + decIvaPor)
        Else
            modImpIntVta(9) = 0
        End If
        If decTip(1) <> 0 Then
            modImpIntVta(10) = decTip(1) / (1 + decIvaPor)
        Else
            modImpIntVta(10) = 0
        End If
        If decTip(2) <> 0 Then
            modImpIntVta(11) = decTip(2) / (1 + decIvaPor)
        Else
            modImpIntVta(11) = 0
        End If
        If decTip(3) <> 0 Then
            modImpIntVta(12) = decTip(3) / (1 + decIvaPor)
        Else
            modImpIntVta(12) = 0
        End If
        If decTip(4) <> 0 Then
            modImpIntVta(13) = decTip(4) / (1 + decIvaPor)
        Else
            modImpIntVta(13) = 0
        End If
        If decTip(5) <> 0 Then
            modImpIntVta(14) = decTip(5) / (1 + decIvaPor)
        Else
            modImpIntVta(14) = 0
        End If
        If modIva = "1" Then

            ' IVA is extracted from an inclusive total: 1160 at 0.16 gives 1160 - 1000 = 160.
            ' Otherwise decIva is not recomputed here.
            decIva = decTotal - (decTotal / (1 + decIvaPor))
        End If
        If decIva <> 0 Then
            modImpIntVta(15) = decIva
        Else
            modImpIntVta(15) = 0
        End If
        Try
            strTem = modImpIntVta(9).ToString
            decTem = modImpIntVta(9)
            strTem = decTem.ToString
        Catch ex As Exception

            decTem = 0
        End Try

        Try
            decTem2 = modImpIntVta(15)
        Catch ex As Exception

            decTem2 = 0
        End Try
        ' Slot 16 is slot 9 plus slot 15, e.g. 1000 + 160 = 1160.
        decTem = decTem + decTem2
        If decTem <> 0 Then  ''agregado 09/nov/2009
            modImpIntVta(16) = decTem
        Else
            modImpIntVta(16) = 0
        End If
        decIva97 = 0
        '-----Nuevo bloque segundo cálculo nueva versión
        For intI = 1 To 9 '' Guarda Pagos ''armado de vector ip
            ' Payment slot i goes to modImpIntVta(i + 16); slot 7 lands at index 23, where its
            ' absolute value is stored net of IVA and its IVA goes to decIva97, e.g. -116 at 0.16
            ' stores 100 and decIva97 16.
            intJ = intI + 16
            If decTotalPago(intI) <> 0 Then
                modImpIntVta(intJ) = decTotalPago(intI)
                If intJ = 23 Then ''380 REGISTRA PAGOS CON CRÉDITO , 23 decTotiPago3 Y EN MODIMPINTVTA 39 
                    modImpIntVta(intJ) = Math.Abs(decTotalPago(intI)) / (1 + decIvaPor) '' 23 Crédito
                    decIva97 = Math.Abs(decTotalPago(intI) - (decTotalPago(intI) / (1 + decIvaPor))) '' iva del crédito

                End If
            Else
                modImpIntVta(intJ) = 0
            End If
            decPagos = decPagos + decTotalPago(intI)

        Next
        '-----fin
        If decPropina <> 0 Then
            modImpIntVta(26) = decPropina
        Else
            modImpIntVta(26) = 0
        End If
        ' decIva97 stays 0 unless payment slot 7 had an amount.
        modImpIntVta(27) = decIva97 ''iva por las propinas y créditos

        '--Físico
        'Total Pago(1) + Cambio - Propina = Físico
        If (decTotalPago(1) + decCambio - decPropina) <> 0 Then
            ' For example cash 500, change 20 and tips 30 give 490.
            modImpIntVta(28) = decTotalPago(1) + decCambio - decPropina  '' agreado 09/nov/2009
        Else
            modImpIntVta(28) = 0
        End If
        '-- Corrimiento
        'Físico + Total Pago(2)(Cheques)+ Total Pago(8)(Cites) = Corrimiento
        If (decTotalPago(1) + decCambio + decTotalPago(2) - decPropina + decTotalPago(8)) <> 0 Then
            ' Adds payment slots 2 and 8 to the figure in slot 28, e.g. 490 + 100 + 50 = 640.
            modImpIntVta(29) = decTotalPago(1) + decCambio + decTotalPago(2) - decPropina + decTotalPago(8)  '' agreado 09/nov/2009
        Else
            modImpIntVta(29) = 0
        End If

        '-- Créditos
        '' Segundo cálculo
        If decTotalPago(4) <> 0 Then ''306 agregado 29/Sep/2012
            ' With modIva "1", decIvaPor already equals modDecIva / 100, so both branches divide
            ' by the same factor; with modIva not "1" the rate is applied here even though
            ' decIvaPor is 0.
            If modIva = "1" Then
                modImpIntVta(30) = decTotalPago(4) / (1 + decIvaPor)
            Else
                modImpIntVta(30) = (decTotalPago(4) / (1 + (modDecIva / 100)))
            End If
        Else
            modImpIntVta(30) = 0

        End If
        If modIva = "1" Then
            decTem = decTotalPago(4) - (decTotalPago(4) / (1 + decIvaPor))
        Else
            decTem = decTotalPago(4) - (decTotalPago(4) / (1 + (modDecIva / 100)))
        End If
        If decTem <> 0 Then ''agregado 09/nov/2009
            modImpIntVta(31) = decTem
        Else
            modImpIntVta(31) = 0
        End If
        ' Slot 32 is the total minus payment slot 3, and slot 33 is payment slot 3 itself.
        If decTotal - decTotalPago(3) <> 0 Then
            modImpIntVta(32) = decTotal - decTotalPago(3)  ''306 transferencias con iva
        Else
            modImpIntVta(32) = 0
        End If
        If decTotalPago(3) <> 0 Then
            modImpIntVta(33) = decTotalPago(3)    ''306 trasferencias cites sin iva
        Else
            modImpIntVta(33) = 0
        End If
        ' With modIva "1" the IVA is taken out of the amount (1160 gives 160); otherwise it is
        ' added on top at modDecIva, e.g. 1000 at 16 gives 160.
        If modIva = "1" Then
            decTem = modImpIntVta(32) - (modImpIntVta(32) / (1 + decIvaPor))
        Else
            decTem = modImpIntVta(32) * (modDecIva / 100)
        End If
        If decTem <> 0 Then
            modImpIntVta(34) = decTem   '' agregado     Iva de las transreferencias
        Else
            modImpIntVta(34) = 0 ''valor del iva de las transferenvias decTotalPago(3)
        End If
        If modIva = "1" Then
            decTem = modImpIntVta(33) - (modImpIntVta(33) / (1 + decIvaPor))
        Else
            decTem = modImpIntVta(33) * (modDecIva / 100)
        End If
        If decTem <> 0 Then
            modImpIntVta(35) = decTem   '' iva de las trasferencias con cites 
        Else
            modImpIntVta(35) = 0 ''valor del iva de las transferenvias decTotalPago(3)
        End If
        '--- FIN NUEVO BLOQUE
    End Sub
    ''' <summary>
    ''' Rounds the main totals to four decimals with Math.Round's default to-even rule: 0.00015
    ''' becomes 0.0002 and 0.00025 also becomes 0.0002.
    ''' </summary>
    Private Sub Redondear()
        decTotal = Math.Round(decTotal, 4)
        For intR = 1 To 5
            decTip(intR) = Math.Round(decTip(intR), 4)
        Next
        decIva = Math.Round(decIva, 4)
        decAbierto = Math.Round(decAbierto, 4)
        decTotalPago(4) = Math.Round(decTotalPago(4), 4)
        decCancela = Math.Round(decCancela, 4)
        decPropina = Math.Round(decPropina, 4)
    End Sub
    ''' <summary>
    ''' Copies pos-b, pos-b.xxx, order1.que and PLUtoCSV.csv to VA-prefixed names in mstrPathRfc; a
    ''' missing file is skipped and an existing backup is overwritten.
    ''' </summary>
    Private Sub Respalda_ventaAnterior()
        ChDir(mstrPathRfc)
        Try
            FileCopy(strPosb, "VA" & strPosb)
        Catch ex As Exception
        End Try
        Try
            FileCopy(strPosbxxx, "VA" & strPosbxxx)
        Catch ex As Exception
        End Try
        Try
            FileCopy(strOrder1, "VA" & strOrder1)
        Catch ex As Exception
        End Try
        Try
            FileCopy(strPluToCsv, "VA" & strPluToCsv)  ' respalda contabilidad del día anterior
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' For intMensaje 1 stores the Yes/No answer in Respuesta; any other value shows nothing and
    ''' leaves Respuesta unchanged.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                Respuesta = Logger.Show("Esta fecha de venta ya fué registrada." _
                  & Chr(13) & "Desea volver a calcular la póliza?.", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)


        End Select
    End Sub
    ''' <summary>
    ''' Clears payment and location totals at indexes 1-9, supercategory totals at 1-8, and PluI and
    ''' modImpIntVta at 1-55; index 0 of each array is left as is.
    ''' </summary>
    Private Sub Inicializar_variables()
        For intI = 1 To 9
            decTotalPago(intI) = 0
            decTotalLoc(intI) = 0
        Next
        ''
        For intI = 1 To 8
            decTotalSup(intI) = 0
            decSupP(intI) = 0
        Next
        For intI = 1 To 55
            PluI(intI) = 0
            modImpIntVta(intI) = 0
        Next

    End Sub
    ''' <summary>
    ''' Limits the date picker to the working period: in the current year and month the latest date
    ''' is today; otherwise it is day modDia of month modMesOpe in year modAno, and the picker shows
    ''' the first of that month.
    ''' </summary>
    Private Sub Rango_Fecha()
        If Val(modAno) = Val(Today.Year.ToString) Then
            If Val(Today.Month.ToString) = Val(modMesOpe) Then
                dtpFecha.MaxDate = Today.Date
                dtpFecha.Text = Today.ToString
            Else
                dtpFecha.MaxDate = New Date(modAno, Val(modMesOpe), modDia)
                dtpFecha.Text = CDate(New Date(modAno, Val(modMesOpe), 1)).ToShortDateString
            End If
        Else
            dtpFecha.MaxDate = New Date(modAno, Val(modMesOpe), modDia)
            dtpFecha.Text = CDate(New Date(modAno, Val(modMesOpe), 1)).ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' Turns a value into an SQL literal for the string-built statements: blank or whitespace
    ''' becomes the unquoted word NULL, anything else is quoted with embedded single quotes doubled,
    ''' e.g. ab'c becomes 'ab''c'. Numbers are passed as text too, such as '0'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String

        If strValor.Trim = "" Then
            Return "NULL"
        Else
            ' Quotes are doubled before trimming, so only outer spaces are removed.
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"
        End If

    End Function

    ''' <summary>
    ''' Fills the validation message texts at indexes 0 to 7 of MsgErr.
    ''' </summary>
    Private Sub Msg_Error()
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"

    End Sub

    ''' <summary>
    ''' Writes Temp1.dat to Temp5.dat in strPathDocs, each holding one of five module values through
    ''' Grabar_Temp.
    ''' </summary>
    Private Sub Crear_Temps()
        ChDir(strPathDocs)
        strTem = "Temp1.dat"
        strArch = modPathSvrSieSqlHtp
        Grabar_Temp()
        ''-
        strTem = "Temp2.dat"
        strArch = modPathCarpPcHtp
        Grabar_Temp()
        ''-
        strTem = "Temp3.dat"
        strArch = modPathCarpSvrSieHtp
        Grabar_Temp()
        ''-
        strTem = "Temp4.dat"
        strArch = modArchHtp
        Grabar_Temp()
        ''-
        strTem = "Temp5.dat"
        strArch = modTitHtp
        Grabar_Temp()
    End Sub

    ''' <summary>
    ''' Deletes strTem, then writes strArch inside a RegistroTem as the first record of a
    ''' random-access file with 128-byte records, so the file ends up holding only that record. Uses
    ''' file number 1, so it cannot run while another method has file 1 open.
    ''' </summary>
    Private Sub Grabar_Temp()
        Try
            Kill(strTem)
        Catch ex As Exception

        End Try

        strRegTem.RegTem = strArch

        Try
            FileOpen(1, strTem, OpenMode.Random, , , 128)
            FilePut(1, strRegTem)
            FileClose(1)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes Temp1.dat to Temp5.dat from strPathDocs, ignoring any that are absent.
    ''' </summary>
    Private Sub Borrar_Temp()
        ChDir(strPathDocs)
        strTem = "Temp1.dat"
        Borra()
        ''-
        strTem = "Temp2.dat"
        Borra()
        ''-
        strTem = "Temp3.dat"
        Borra()
        ''-
        strTem = "Temp4.dat"
        Borra()
        ''-
        strTem = "Temp5.dat"
        Borra()
        ''-
    End Sub

    Private Sub Borra()
        Try
            Kill(strTem)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one RfcCta row for the current account from the fields set by the main loop. The
    ''' VALUES list names no columns, so its order must match the table's column order exactly. The
    ''' tail holds 0, discount plus all bases, the bases alone, the discount, and 0; e.g. discount
    ''' 20 and decBas16 90 give 110 and 90.
    ''' </summary>
    Private Sub Grabar_Plu0()
        If decCar > 0 Then
            ''----AGREGADO--09/nov/2009
            Try
                strNomAvt = "INSERT INTO RfcCta VALUES (" _
                    & PreparaStr(strHor) _
                    & "," & PreparaStr(strfecG) _
                    & "," & PreparaStr(strTPos) _
                    & "," & PreparaStr(strCta) _
                    & "," & PreparaStr(strNot) _
                    & "," & PreparaStr(CStr(intPer)) _
                    & "," & PreparaStr(strNma) _
                    & "," & PreparaStr(strMea) _
                    & "," & PreparaStr(strMet) _
                    & "," & PreparaStr(strCla) _
                    & "," & PreparaStr(CStr(decCar)) _
                    & "," & PreparaStr(CStr(decIva)) _
                    & "," & PreparaStr(CStr(decCob)) _
                    & "," & PreparaStr(CStr(decCam)) _
                    & "," & PreparaStr(strCli) _
                    & "," & PreparaStr(strPen) _
                    & "," & PreparaStr(strCaj) _
                    & "," & PreparaStr(strFol) _
                    & "," & PreparaStr(strLocal) _
                    & "," & PreparaStr(strHco) _
                    & "," & PreparaStr(strRcd) _
                    & "," & PreparaStr(strPtr) _
                    & "," & PreparaStr(strTrf) _
                    & "," & PreparaStr(strCt2) _
                    & "," & PreparaStr(strStaFac) _
                    & "," & PreparaStr(CStr(decPro)) _
                    & "," & PreparaStr(CStr(decDsc)) _
                    & "," & PreparaStr(CStr(decBas16)) _
                    & "," & PreparaStr(CStr(decBas8)) _
                    & "," & PreparaStr(CStr(decBas0)) _
                    & "," & PreparaStr(CStr((0))) _
                    & "," & PreparaStr(CStr(decDsc + decBas16 + decBas8 + decBas0)) _
                    & "," & PreparaStr(CStr(decBas16 + decBas8 + decBas0)) _
                    & "," & PreparaStr(CStr(decDsc)) & "," & PreparaStr(CStr((0))) & ")"


                ' The adapter's InsertCommand is only assigned; the row is written by
                ' Actualiza_datos2 on cnnBDAvt from strDatos.
                dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
                strDatos = strNomAvt
                Actualiza_datos2()
            Catch ex As Exception
                Logger.Show(ex.Message.ToString, "Error", _
                             MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapNomAvt.Dispose()
            End Try
        End If ''decCar si es >= 
    End Sub
    ''' <summary>
    ''' Writes one RfcPag row with the pointer in strRcd, the PLU, the eight-character description
    ''' and decSubtotal.
    ''' </summary>
    Private Sub Grabar_Pag()
        ''----- agregado 09/nov/2009
        Try
            strNomAvt = "INSERT INTO RfcPag VALUES (" _
                    & PreparaStr(strRcd) _
                    & "," & PreparaStr(strPlu) _
                    & "," & PreparaStr(strDes) _
                    & "," & PreparaStr(CStr(decSubtotal)) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
            strDatos = strNomAvt

            Actualiza_datos2()

        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Error", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Stores the account pointer, folio, charge and tax in RfcCtaG; Leer_Ptr later reads the
    ''' pointer back by folio.
    ''' </summary>
    Private Sub Grabar_Cta()
        Try
            strNomAvt = "INSERT INTO RfcCtaG VALUES (" _
                    & PreparaStr(strPtr) _
                    & "," & PreparaStr(strFolio) _
                    & "," & PreparaStr(CStr(decCar)) _
                    & "," & PreparaStr(CStr(decIva)) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
            strDatos = strNomAvt

            Actualiza_datos2()

        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Error", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Stores one discount amount against its pointer; the main loop sums these per account through
    ''' vwRfcDscG.
    ''' </summary>
    Private Sub Grabar_Dsc()
        Try
            strNomAvt = "INSERT INTO RfcDscG VALUES (" _
                    & PreparaStr(strPtr) _
                    & "," & PreparaStr(CStr(decCar)) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
            strDatos = strNomAvt

            Actualiza_datos2()

        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Error", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Stores one tip against its pointer; the main loop sums these per account through vwRfcProG.
    ''' </summary>
    Private Sub Grabar_Pro()
        Try
            strNomAvt = "INSERT INTO RfcProG VALUES (" _
                    & PreparaStr(strPtr) _
                    & "," & PreparaStr(CStr(decPro)) & ")"

            dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
            strDatos = strNomAvt

            Actualiza_datos2()

        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Error", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Executes strDatos on cnnBDAvt, which must be open. Errors are shown and swallowed, so the
    ''' calling loop continues with the next record.
    ''' </summary>
    Private Sub Actualiza_datos2()

        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDAvt)

            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception

            Logger.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Empties RfcCta before the main loop inserts the day's accounts; it opens and closes cnnBDCta
    ''' itself.
    ''' </summary>
    Private Sub Borrar_RfcCta()
        cnnBDCta.ConnectionString = modstrcnnBDRFC
        cnnBDCta.Open()

        Try
            strDatos = "TRUNCATE TABLE RfcCta"
            dapDatos.DeleteCommand = New SqlCommand(strDatos, cnnBDCta)
            strDatos = strDatos
            Actualiza_Datos()
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Error", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapDatos.Dispose()
        End Try

        cnnBDCta.Close()
        cnnBDCta.Dispose()

    End Sub
    ''' <summary>
    ''' Empties RfcPag before the main loop inserts payment lines, opening and closing cnnBDCta
    ''' itself.
    ''' </summary>
    Private Sub Borrar_RfcPag()
        cnnBDCta.ConnectionString = modstrcnnBDRFC
        cnnBDCta.Open()

        Try
            strDatos = "TRUNCATE TABLE RfcPag"
            dapDatos.DeleteCommand = New SqlCommand(strDatos, cnnBDCta)
            strDatos = strDatos
            Actualiza_Datos()
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Error", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapDatos.Dispose()
        End Try

        cnnBDCta.Close()
        cnnBDCta.Dispose()

    End Sub
    ''' <summary>
    ''' Executes strDatos on cnnBDCta, which the caller must have opened; errors are shown and
    ''' swallowed.
    ''' </summary>
    Private Sub Actualiza_Datos()

        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDCta)

            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Error", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Sets bolExisteFac to True when RfcFacturas has any row whose RfcFacturas_FolioNota equals
    ''' intFac, using the current modstrcnnBDRFC; strRfcF and strFecF start empty and take columns 1
    ''' and 2 only when those reads succeed. The connection is opened and closed on each call.
    ''' </summary>
    Private Sub Leer_Fac()
        bolExisteFac = False
        strRfcF = ""
        strFecF = ""
        Try
            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfolio.Open()

            strFolioF = "SELECT * FROM RfcFacturas " _
                      & "WHERE RfcFacturas_FolioNota = " & PreparaStr(CStr(intFac))
            cmdFolioF = New SqlCommand(strFolioF, cnnBDRFCfolio)
            dapFolioF.SelectCommand = New SqlCommand(strFolioF, cnnBDRFCfolio)
            darFolioF = cmdFolioF.ExecuteReader()

            If darFolioF.HasRows Then

                Try
                    strRfcF = darFolioF.GetString(1).Trim
                Catch ex As Exception
                    strRfcF = ""
                End Try
                Try
                    strFecF = CDate(darFolioF.GetString(2)).ToShortDateString
                Catch ex As Exception
                    strFecF = ""
                End Try
                bolExisteFac = True '' encontró la factura del cliente

            End If
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdFolioF.Dispose()
            dapFolioF.Dispose()
            If darFolioF IsNot Nothing Then darFolioF.Close()

            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Same lookup as Leer_Fac but against strcnnBDRFCt, the connection string saved when the
    ''' module string was switched to the chosen year's catalog.
    ''' </summary>
    Private Sub Leer_Facaa()
        bolExisteFac = False
        strRfcF = ""
        strFecF = ""
        Try
            cnnBDRFCfolio.ConnectionString = strcnnBDRFCt
            cnnBDRFCfolio.Open()

            strFolioF = "SELECT * FROM RfcFacturas " _
                      & "WHERE RfcFacturas_FolioNota = " & PreparaStr(CStr(intFac))
            cmdFolioF = New SqlCommand(strFolioF, cnnBDRFCfolio)
            dapFolioF.SelectCommand = New SqlCommand(strFolioF, cnnBDRFCfolio)
            darFolioF = cmdFolioF.ExecuteReader()

            If darFolioF.HasRows Then

                Try
                    strRfcF = darFolioF.GetString(1).Trim
                Catch ex As Exception
                    strRfcF = ""
                End Try
                Try
                    strFecF = CDate(darFolioF.GetString(2)).ToShortDateString
                Catch ex As Exception
                    strFecF = ""
                End Try
                bolExisteFac = True '' encontró la factura del cliente

            End If
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdFolioF.Dispose()
            dapFolioF.Dispose()
            If darFolioF IsNot Nothing Then darFolioF.Close()

            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Keeps mLoc in step with the selection; Calcular_venta compares it with column 111 of each
    ''' record and the start button with the fourth character of aFeAdu.
    ''' </summary>
    Private Sub cmbLoc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLoc.SelectedIndexChanged
        mLoc = cmbLoc.SelectedItem()

    End Sub
    ''' <summary>
    ''' Splits the current account's charge decCar into taxable bases by IVA rate 0, 8 or 16. With
    ''' modIvaIncluido "1" the whole charge is divided by 1 + modDecPorIva/100, e.g. 116 at 16 gives
    ''' decBas16 = 100, and decIva is left unchanged. Otherwise it sums the account's item lines per
    ''' tax code, applies the discount share and rate, and replaces decIva with the computed tax.
    ''' </summary>
    Private Sub Calcular_DecBas(ByVal ptr As String)
        decBas16 = 0
        decBas8 = 0
        decBas0 = 0
        If modIvaIncluido = "1" Then
            decBas = decCar
            If decBas > 0 Then
                decBasO = decBas
                decBas = decBas / (1 + (modDecPorIva / 100)) ''obtiene venta sin iva
                decPorIva = modDecPorIva
                Select Case decPorIva ''guarda las bases gravadas y exentas
                    Case 0
                        decBas0 = decBas0 + decBas  '' base 0
                    Case 8
                        decBas8 = decBas8 + decBas  '' base 8
                    Case 16
                        decBas16 = decBas16 + decBas '' se guarda base 16 
                End Select
                ''cargos,creditos,propinas,cambio,Tax,
            End If
            Exit Sub
        End If
        decIva2 = 0
        ' decCar is already net of decDsc, so the denominator is the original charge: 180 + 20 =
        ' 200 gives a share of 0.1.
        decPorDsc = decDsc / (decCar + decDsc)
        For intTabIva = 0 To 9
            ' Item lines of this account: LastTransPointer equal to ptr, not voided, and PLU not
            ' starting with 9; the filter is the same for every tax code.
            Dim datTransactions As DataView = New DataView(dtOrderTransactions, "LastTransPointer LIKE '" & ptr & "' AND Void NOT LIKE 'V' AND Plu NOT LIKE '9%' ", Nothing, DataViewRowState.CurrentRows)
            Dim datatransactions2 As DataTable = datTransactions.ToTable
            Dim strIVA As Object = datatransactions2.Compute("Sum(Amount)", "TaxCode LIKE '" & intTabIva & "'")
            ' Compute returns DBNull when no line has this tax code, which is treated as 0.
            If IsDBNull(strIVA) Then
                decBas = 0
            Else
                decBas = strIVA
            End If
            If decBas > 0 Then
                ' The first column of dtTablaIva is the tax code and the second the rate in
                ' percent; a code with no matching row gets rate 0, while an empty table leaves
                ' decPorIva at its previous value.
                For Each dr As DataRow In dtTablaIva.Rows
                    If dr(0) = intTabIva Then
                        decPorIva = dr(1)
                        Exit For
                    Else
                        decPorIva = 0
                    End If
                Next
                ' An account whose record carries no tax puts all its bases in the exempt bucket
                ' and computes no IVA.
                If decIva = 0 Then
                    decPorIva = 0
                End If
                ' Example: 100 of items at a code with rate 16 and share 0.1 becomes base 90 in
                ' decBas16 and adds 14.4 to decIva2.
                decBas = decBas - (decBas * decPorDsc)
                ' Rates other than 0, 8 and 16 fill no bucket but still add tax to decIva2.
                Select Case decPorIva
                    Case 0
                        decBas0 = decBas0 + decBas ''exenta
                    Case 8
                        decBas8 = decBas8 + decBas ''base 8
                    Case 16
                        decBas16 = decBas16 + decBas ''Base 16
                End Select
                decIva2 = decIva2 + ((decBas * decPorIva) / 100)
            End If

        Next
        decIva = decIva2 ''agregado 26/jun/2011

    End Sub
    ''' <summary>
    ''' Loads RfcIvas into a new DataTable on a connection opened and disposed within the call; any
    ''' error returns the table empty.
    ''' </summary>
    Public Function LeerTablaIva() As DataTable
        Dim bolOK As Boolean = False

        Dim datIvas As New DataTable()

        Dim sqlSelect5 As String = "SELECT * FROM RfcIvas"

        Try
            Using cnnBDRfc As New SqlClient.SqlConnection(modstrcnnBDRFC)

                Using cmdPrm As New SqlClient.SqlCommand(sqlSelect5, cnnBDRfc)
                    cmdPrm.CommandType = CommandType.Text

                    Using dapPrm As New SqlClient.SqlDataAdapter(cmdPrm)
                        dapPrm.Fill(datIvas)
                    End Using

                End Using
            End Using

        Catch ex As Exception

        End Try

        Return datIvas
    End Function

    ''' <summary>
    ''' Loads order1.que into DataTables for Calcular_DecBas: lines typed "0" become dtOrderRecs
    ''' rows, lines typed "1" become dtOrderTransactions rows with voided ones also copied to
    ''' dtOrderVoids, and other types are skipped. Fields are cut by 1-based column through
    ''' GetOrdDat, and a line that throws is dropped without a message.
    ''' </summary>
    Public Sub LlenarTablasOrderQue()
        dtTablaIva = LeerTablaIva() '' llena tabla de ivas
        dtOrderRecs = PrepOrderRecsTable()
        dtOrderTransactions = PrepOrderTransTable()
        dtOrderVoids = PrepOrderTransTable()
        dtOrderEmps = PrepOrderEmpsTable()
        dtOrderPlus = PrepOrderPlusTable()

        lstOrdEmp.Clear()
        lstOrdPlus.Clear()

        ''Llena los datos del archivo order.que
        listOrderQ.Clear()
        ' A line of 126 Chr(26) characters is removed below as filler.
        Dim strDefault As String = New String(Chr(26), 126)
        ' Code page 850 decodes the file's bytes; a missing file throws out to the caller.
        Dim str() As String = File.ReadAllLines(mstrPathRfc & "\" & strOrder1, System.Text.Encoding.GetEncoding(850))

        listOrderQ.AddRange(str)
        ' Duplicate lines are dropped before Chr(0) is replaced, so two lines that differ only by
        ' Chr(0) against a space both remain; Distinct keeps first-occurrence order.
        listOrderQ = listOrderQ.Distinct.ToList
        ''Reemplaza ch(0) por espacios en blanco
        For intI = 0 To listOrderQ.Count - 1
            listOrderQ(intI) = listOrderQ(intI).Replace(Chr(0), " ")
        Next
        ' Remove deletes only the first matching line; after Distinct there is at most one.
        listOrderQ.Remove(strDefault)


        For Each strReg In listOrderQ

            Try
                If GetOrdDat(strReg, 9, 1) = "0" Then
                    Dim intGuestCt As Integer
                    Dim nuevarowR As DataRow = dtOrderRecs.NewRow
                    Dim decValor As Decimal
                    nuevarowR("RecPointer") = GetOrdDat(strReg, 1, 4)
                    If nuevarowR("RecPointer") = "0462" Then
                        nuevarowR("RecPointer") = nuevarowR("RecPointer")
                    End If
                    nuevarowR("Time") = GetOrdDat(strReg, 5, 4)
                    nuevarowR("Date") = GetOrdDat(strReg, 10, 6)
                    nuevarowR("RecPointerExt") = GetOrdDat(strReg, 16, 1)
                    nuevarowR("Terminal") = GetOrdDat(strReg, 17, 2)
                    nuevarowR("OrderSegmentCounter") = GetOrdDat(strReg, 19, 2)
                    nuevarowR("Order") = GetOrdDat(strReg, 21, 6)
                    nuevarowR("Checks") = GetOrdDat(strReg, 27, 1)
                    Integer.TryParse(GetOrdDat(strReg, 28, 2), intGuestCt)
                    nuevarowR("Guests") = intGuestCt
                    nuevarowR("ServerName") = GetOrdDat(strReg, 30, 6)
                    nuevarowR("Client") = GetOrdDat(strReg, 37, 3) & GetOrdDat(strReg, 80, 5)
                    nuevarowR("Tendered") = GetOrdDat(strReg, 40, 1)
                    nuevarowR("DiscFlag") = GetOrdDat(strReg, 41, 1)
                    nuevarowR("NewOrderFlag") = GetOrdDat(strReg, 42, 1)
                    nuevarowR("ServerClass") = GetOrdDat(strReg, 43, 1)
                    nuevarowR("OrderHeaderMod") = GetOrdDat(strReg, 44, 1)
                    nuevarowR("DrwrAccessCnt") = GetOrdDat(strReg, 45, 1)
                    Decimal.TryParse(GetOrdDat(strReg, 46, 8), decValor)
                    nuevarowR("Charges") = decValor
                    Decimal.TryParse(GetOrdDat(strReg, 54, 8), decValor)
                    nuevarowR("Tax") = decValor
                    Decimal.TryParse(GetOrdDat(strReg, 62, 8), decValor)
                    nuevarowR("Credits") = decValor
                    Decimal.TryParse(GetOrdDat(strReg, 70, 8), decValor)
                    nuevarowR("Change") = decValor
                    nuevarowR("TaxAllOvrdFlag") = GetOrdDat(strReg, 78, 1)
                    nuevarowR("ChargedToHouseFlag") = GetOrdDat(strReg, 79, 1)
                    'TAMBIEN NOMBRE DEL EMPLEADO
                    nuevarowR("Cashier") = GetOrdDat(strReg, 85, 4)
                    nuevarowR("TwoDigLocation") = GetOrdDat(strReg, 89, 2)
                    nuevarowR("PrimaryServer") = GetOrdDat(strReg, 91, 4)
                    nuevarowR("Folio40") = GetOrdDat(strReg, 95, 4)
                    nuevarowR("TransferSt") = GetOrdDat(strReg, 99, 1)

                    ' A blank column 99 marks a non-transfer account whose folio is decoded into
                    ' Folio10; otherwise TransferOrder takes columns 85-90 and Folio10 keeps the
                    ' raw four characters.
                    If nuevarowR("TransferSt").ToString <> " " Then
                        nuevarowR("TransferOrder") = GetOrdDat(strReg, 85, 6)
                        nuevarowR("Folio10") = GetOrdDat(strReg, 95, 4)
                    Else
                        nuevarowR("TransferOrder") = ""
                        nuevarowR("Cashier") = GetOrdDat(strReg, 85, 4)
                        nuevarowR("Folio10") = ConvertirBase40aBase10(GetOrdDat(strReg, 95, 4))

                    End If

                    nuevarowR("ModifiedTrans") = GetOrdDat(strReg, 100, 3)
                    nuevarowR("CurrentTrans") = GetOrdDat(strReg, 103, 3)
                    nuevarowR("AddedTrans") = GetOrdDat(strReg, 106, 3)
                    nuevarowR("DiscountCode") = GetOrdDat(strReg, 109, 1)
                    nuevarowR("DayPartCode") = GetOrdDat(strReg, 110, 1)
                    nuevarowR("Location") = GetOrdDat(strReg, 111, 1)
                    nuevarowR("1stTransPointer") = GetOrdDat(strReg, 112, 5)
                    If nuevarowR("1stTransPointer") = "13000" Then
                        nuevarowR("St") = nuevarowR("St")
                    End If
                    nuevarowR("LastTransPointer") = GetOrdDat(strReg, 117, 5)
                    nuevarowR("TimeTender") = GetOrdDat(strReg, 123, 4)
                    ' St starts as "1" and becomes "0" when column 40 is not "1" or when both
                    ' pointers are blank.
                    nuevarowR("St") = "1"
                    If GetOrdDat(strReg, 40, 1) <> "1" Then
                        nuevarowR("St") = "0"  ''7 en los muestreos puede ser 2
                    End If
                    If nuevarowR("1stTransPointer").ToString = "     " And nuevarowR("LastTransPointer").ToString = "     " Then
                        nuevarowR("St") = "0"  ''7 en los muestreos puede ser 2
                    End If

                    ''Agregado
                    nuevarowR("Pointer") = GetOrdDat(strReg, 16, 1) & GetOrdDat(strReg, 1, 4)
                    ' Pointer joins column 16 and columns 1-4, the same value as strRcd in
                    ' Calcular_venta and as LastTransPointer on this account's transaction lines.
                    dtOrderRecs.Rows.Add(nuevarowR)
                ElseIf GetOrdDat(strReg, 9, 1) = "1" Then
                    Dim nuevarowT As DataRow = dtOrderTransactions.NewRow
                    Dim intQuantity As Integer
                    Dim decCantidad As Decimal
                    nuevarowT("RecPointer") = GetOrdDat(strReg, 1, 4)
                    nuevarowT("Time") = GetOrdDat(strReg, 5, 4)
                    nuevarowT("Date") = GetOrdDat(strReg, 10, 6)
                    nuevarowT("TimeM") = GetOrdDat(strReg, 5, 4) & GetOrdDat(strReg, 14, 2)
                    nuevarowT("DateM") = GetOrdDat(strReg, 10, 4)
                    nuevarowT("RecPointerExt") = GetOrdDat(strReg, 16, 1)
                    nuevarowT("Terminal") = GetOrdDat(strReg, 17, 2)
                    nuevarowT("Order") = GetOrdDat(strReg, 21, 6)
                    nuevarowT("Check") = GetOrdDat(strReg, 27, 1)
                    ' Quantity starts as the single digit at column 29; a decimal point at column
                    ' 66 replaces it with the non-zero number at columns 61-68.
                    Integer.TryParse(GetOrdDat(strReg, 29, 1), intQuantity)
                    nuevarowT("Quantity") = intQuantity
                    decCantidad = intQuantity
                    nuevarowT("Void") = GetOrdDat(strReg, 30, 1)
                    nuevarowT("PLU") = GetOrdDat(strReg, 31, 5)
                    nuevarowT("DiscCode") = GetOrdDat(strReg, 36, 1)
                    nuevarowT("ItemDesc") = GetOrdDat(strReg, 37, 8)
                    nuevarowT("Open") = GetOrdDat(strReg, 45, 1)
                    nuevarowT("ModDesc") = GetOrdDat(strReg, 46, 24)
                    If GetOrdDat(strReg, 80, 1) = "G" Or GetOrdDat(strReg, 80, 1) = "R" Then
                        nuevarowT("UPC") = GetOrdDat(strReg, 49, 12)
                        nuevarowT("UPCDesc") = GetOrdDat(strReg, 37, 12)
                    End If
                    ' Tips are read only for PLUs starting with 9, from columns 62-69 when column
                    ' 67 is a decimal point.
                    If nuevarowT("PLU").ToString.StartsWith("9") Then
                        If nuevarowT("Void").ToString = "V" Or nuevarowT("Void").ToString = " " Then
                            If GetOrdDat(strReg, 67, 1) = "." Then
                                Dim decValor As Decimal
                                Decimal.TryParse(GetOrdDat(strReg, 62, 8), decValor)
                                nuevarowT("Tip") = decValor
                            Else
                                nuevarowT("Tip") = 0
                            End If
                        Else
                            nuevarowT("Tip") = 0
                        End If

                    End If
                    If GetOrdDat(strReg, 66, 1) = "." Then
                        Dim decValor As Decimal
                        Decimal.TryParse(GetOrdDat(strReg, 61, 8), decValor)
                        If decValor = 0 Then
                            nuevarowT("Quantity") = decCantidad
                        Else
                            nuevarowT("Quantity") = decValor
                        End If

                    End If
                    nuevarowT("ScaledItem") = GetOrdDat(strReg, 69, 1)
                    Dim decAmount As Decimal
                    Decimal.TryParse(GetOrdDat(strReg, 70, 8), decAmount)
                    nuevarowT("Amount") = decAmount

                    '' agregado ''16/mayo/2009/ 15:48 hrs
                    If decAmount < 0 Then
                        ' Example: an Amount of -25 with Quantity 1 stores Quantity -1; an already
                        ' negative quantity is left as is.
                        If mBolCantNeg = True Then '' forza cantidad negativa
                            If nuevarowT("Quantity") > 0 Then
                                nuevarowT("Quantity") = nuevarowT("Quantity") * -1
                            End If

                        End If
                    End If


                    nuevarowT("TaxCode") = GetOrdDat(strReg, 78, 1)
                    nuevarowT("DisplayStatus") = GetOrdDat(strReg, 79, 1)
                    nuevarowT("TenderCode") = GetOrdDat(strReg, 80, 1)
                    nuevarowT("ArchivalIndicator") = GetOrdDat(strReg, 81, 1)
                    nuevarowT("ModifiedIndicator") = GetOrdDat(strReg, 82, 1)
                    Dim decAmountU As Decimal
                    Decimal.TryParse(GetOrdDat(strReg, 83, 8), decAmountU)
                    nuevarowT("AmountUndiscounted") = decAmountU
                    nuevarowT("PrimaryServer") = GetOrdDat(strReg, 91, 4)
                    nuevarowT("CurrentServer") = GetOrdDat(strReg, 95, 4)
                    nuevarowT("DeptCode") = GetOrdDat(strReg, 99, 4)
                    If GetOrdDat(strReg, 122, 1) = "A" Then
                        nuevarowT("TransferAccount") = GetOrdDat(strReg, 103, 6)
                    End If
                    If GetOrdDat(strReg, 30, 1) = "V" Then
                        nuevarowT("TypeVoid") = GetOrdDat(strReg, 108, 1)
                    End If
                    nuevarowT("DiscCodeinProc") = GetOrdDat(strReg, 109, 1)
                    nuevarowT("DayPartCode") = GetOrdDat(strReg, 110, 1)
                    nuevarowT("Location") = GetOrdDat(strReg, 111, 1)
                    nuevarowT("1stTransPointer") = GetOrdDat(strReg, 112, 5)
                    nuevarowT("LastTransPointer") = GetOrdDat(strReg, 117, 5)
                    nuevarowT("NewDay") = GetOrdDat(strReg, 122, 1)
                    nuevarowT("VoidSvr") = GetOrdDat(strReg, 123, 4)
                    If nuevarowT("1stTransPointer") = "13000" Then
                        nuevarowT("St") = nuevarowT("St")
                    End If

                    ' St marks lines to keep with "1"; the listed PLU codes, memo items, Open "p",
                    ' tender codes "?" and "a", NewDay "f", and zero-amount "m" lines without "_"
                    ' at column 68 get "0".
                    nuevarowT("St") = "1"
                    If nuevarowT("PLU") = "88702" Or nuevarowT("PLU") = "8897" Or nuevarowT("PLU") = "8898" Or nuevarowT("PLU") = "88992" Then
                        nuevarowT("St") = "0"  ''7 en los muestreos puede ser 2
                    End If
                    If nuevarowT("ItemDesc").ToString.StartsWith("Memo") Or nuevarowT("Open") = "p" Or nuevarowT("TenderCode") = "?" Or nuevarowT("NewDay") = "f" Or nuevarowT("TenderCode") = "a" Then
                        nuevarowT("St") = "0"  ''7 en los muestreos puede ser 2
                    End If
                    If nuevarowT("Amount") = 0 Then
                        If nuevarowT("TenderCode") = "m" Or nuevarowT("Open") = "m" Then
                            If Not (GetOrdDat(strReg, 68, 1) = "_") Then
                                nuevarowT("St") = "0"  ''7 en los muestreos puede ser 2
                            End If
                        End If
                    End If

                    ''Agregado
                    nuevarowT("Pointer") = GetOrdDat(strReg, 16, 1) & GetOrdDat(strReg, 1, 4)
                    dtOrderTransactions.Rows.Add(nuevarowT)

                    ' Voided lines end up in both tables; the dtOrderVoids copy is rebuilt field
                    ' by field from the same line.
                    If GetOrdDat(strReg, 30, 1) = "V" Then

                        nuevarowT = dtOrderVoids.NewRow
                        ''Agregado
                        nuevarowT("RecPointer") = GetOrdDat(strReg, 1, 4)
                        nuevarowT("Time") = GetOrdDat(strReg, 5, 4)
                        nuevarowT("Date") = GetOrdDat(strReg, 10, 6)
                        nuevarowT("TimeM") = GetOrdDat(strReg, 5, 4) & GetOrdDat(strReg, 14, 2)
                        nuevarowT("DateM") = GetOrdDat(strReg, 10, 4)
                        nuevarowT("RecPointerExt") = GetOrdDat(strReg, 16, 1)
                        nuevarowT("Terminal") = GetOrdDat(strReg, 17, 2)
                        nuevarowT("Order") = GetOrdDat(strReg, 21, 6)
                        nuevarowT("Check") = GetOrdDat(strReg, 27, 1)
                        Integer.TryParse(GetOrdDat(strReg, 29, 1), intQuantity)
                        nuevarowT("Quantity") = intQuantity
                        decCantidad = intQuantity
                        nuevarowT("Void") = GetOrdDat(strReg, 30, 1)
                        nuevarowT("PLU") = GetOrdDat(strReg, 31, 5)
                        nuevarowT("DiscCode") = GetOrdDat(strReg, 36, 1)
                        nuevarowT("ItemDesc") = GetOrdDat(strReg, 37, 8)
                        nuevarowT("Open") = GetOrdDat(strReg, 45, 1)
                        nuevarowT("ModDesc") = GetOrdDat(strReg, 46, 24)
                        If GetOrdDat(strReg, 80, 1) = "G" Or GetOrdDat(strReg, 80, 1) = "R" Then
                            nuevarowT("UPC") = GetOrdDat(strReg, 49, 12)
                            nuevarowT("UPCDesc") = GetOrdDat(strReg, 37, 12)
                        End If
                        If nuevarowT("PLU").ToString.StartsWith("9") Then
                            If nuevarowT("Void").ToString = "V" Or nuevarowT("Void").ToString = " " Then
                                If GetOrdDat(strReg, 67, 1) = "." Then
                                    Dim decValor As Decimal
                                    Decimal.TryParse(GetOrdDat(strReg, 62, 8), decValor)
                                    nuevarowT("Tip") = decValor
                                Else
                                    nuevarowT("Tip") = 0
                                End If
                            End If

                        End If
                        If GetOrdDat(strReg, 66, 1) = "." Then
                            Dim decValor As Decimal
                            Decimal.TryParse(GetOrdDat(strReg, 61, 8), decValor)
                            If decValor = 0 Then
                                nuevarowT("Quantity") = decCantidad
                            Else
                                nuevarowT("Quantity") = decValor
                            End If

                        End If
                        nuevarowT("ScaledItem") = GetOrdDat(strReg, 69, 1)
                        Decimal.TryParse(GetOrdDat(strReg, 70, 8), decAmount)
                        nuevarowT("Amount") = decAmount

                        '' agregado ''16/mayo/2009/ 15:48 hrs
                        If decAmount < 0 Then
                            If mBolCantNeg = True Then '' forza cantidad negativa
                                If nuevarowT("Quantity") > 0 Then
                                    nuevarowT("Quantity") = nuevarowT("Quantity") * -1
                                End If

                            End If
                        End If


                        nuevarowT("TaxCode") = GetOrdDat(strReg, 78, 1)
                        nuevarowT("DisplayStatus") = GetOrdDat(strReg, 79, 1)
                        nuevarowT("TenderCode") = GetOrdDat(strReg, 80, 1)
                        nuevarowT("ArchivalIndicator") = GetOrdDat(strReg, 81, 1)
                        nuevarowT("ModifiedIndicator") = GetOrdDat(strReg, 82, 1)
                        Decimal.TryParse(GetOrdDat(strReg, 83, 8), decAmountU)
                        nuevarowT("AmountUndiscounted") = decAmountU
                        nuevarowT("PrimaryServer") = GetOrdDat(strReg, 91, 4)
                        nuevarowT("CurrentServer") = GetOrdDat(strReg, 95, 4)
                        nuevarowT("DeptCode") = GetOrdDat(strReg, 99, 4)
                        If GetOrdDat(strReg, 122, 1) = "A" Then
                            nuevarowT("TransferAccount") = GetOrdDat(strReg, 103, 6)
                        End If
                        If GetOrdDat(strReg, 30, 1) = "V" Then
                            nuevarowT("TypeVoid") = GetOrdDat(strReg, 108, 1)
                        End If
                        nuevarowT("DiscCodeinProc") = GetOrdDat(strReg, 109, 1)
                        nuevarowT("DayPartCode") = GetOrdDat(strReg, 110, 1)
                        nuevarowT("Location") = GetOrdDat(strReg, 111, 1)
                        nuevarowT("1stTransPointer") = GetOrdDat(strReg, 112, 5)
                        nuevarowT("LastTransPointer") = GetOrdDat(strReg, 117, 5)
                        nuevarowT("NewDay") = GetOrdDat(strReg, 122, 1)
                        nuevarowT("VoidSvr") = GetOrdDat(strReg, 123, 4)
                        nuevarowT("St") = "1"
                        If nuevarowT("PLU") = "88702" Or nuevarowT("PLU") = "8897" Or nuevarowT("PLU") = "8898" Or nuevarowT("PLU") = "88992" Then
                            nuevarowT("St") = "0"  ''7 en los muestreos puede ser 2
                        End If
                        If nuevarowT("ItemDesc").ToString.StartsWith("Memo") Or nuevarowT("Open") = "p" Or nuevarowT("TenderCode") = "?" Or nuevarowT("NewDay") = "f" Or nuevarowT("TenderCode") = "a" Then
                            nuevarowT("St") = "0"  ''7 en los muestreos puede ser 2
                        End If
                        If nuevarowT("Amount") = 0 Then
                            If nuevarowT("TenderCode") = "m" Or nuevarowT("Open") = "m" Then
                                If Not (GetOrdDat(strReg, 68, 1) = "_") Then
                                    nuevarowT("St") = "0"  ''7 en los muestreos puede ser 2
                                End If
                            End If
                        End If
                        ''Agregado
                        nuevarowT("Pointer") = GetOrdDat(strReg, 16, 1) & GetOrdDat(strReg, 1, 4)
                        dtOrderVoids.Rows.Add(nuevarowT)
                    End If
                ElseIf GetOrdDat(strReg, 9, 1) = "2" Then
                Else
                    If GetOrdDat(strReg, 9, 1) = "3" Then
                    End If
                End If
            Catch ex As Exception

            End Try

        Next
        dtOrderRecs = dtOrderRecs
        dtOrderTransactions = dtOrderTransactions
        dtOrderVoids = dtOrderVoids
        dtOrderEmps = dtOrderEmps
        dtOrderPlus = dtOrderPlus


    End Sub
    ''' <summary>
    ''' Same conversion as Convertir_Base40_a_Base10, as a function: four blanks return "", shorter
    ''' input is left-padded with "0" (e.g. "12" becomes "0012", then 42, then "000042"), and any
    ''' failure returns "". The result is padded to six digits but never cut.
    ''' </summary>
    Public Function ConvertirBase40aBase10(ByVal strBase40 As String) As Object


        Dim strBase10 As String = String.Empty
        Dim intDiv1, intDiv2, intDiv3, intDiv4, intResulB10 As Integer
        If strBase40 = "    " Then ''agregado esta linea 02/abr/2013
            Return ""  ''--
        End If
        strBase40 = strBase40.PadLeft(4, "0"c)

        Try

            intDiv1 = Asc(strBase40.Substring(3, 1)) - 48
            intDiv2 = Asc(strBase40.Substring(2, 1)) - 48
            intDiv3 = Asc(strBase40.Substring(1, 1)) - 48
            intDiv4 = Asc(strBase40.Substring(0, 1)) - 48

            intResulB10 = (intDiv1 * 1) + (intDiv2 * 40) + (intDiv3 * 1600) + (intDiv4 * 64000)

            strBase10 = intResulB10.ToString.PadLeft(6, "0"c)
        Catch ex As Exception
            strBase10 = String.Empty

        End Try

        Return strBase10


    End Function
    ''' <summary>
    ''' Builds the empty schema for dtOrderRecs; LlenarTablasOrderQue assigns fields by these names,
    ''' so a renamed column makes each row assignment throw and every line is dropped.
    ''' </summary>
    Public Function PrepOrderRecsTable() As DataTable
        Dim dtOrderRecs As New DataTable
        Try
            dtOrderRecs.Columns.Add("Pointer", GetType(String))
            dtOrderRecs.Columns.Add("RecPointer", GetType(String))
            dtOrderRecs.Columns.Add("Time", GetType(String))
            dtOrderRecs.Columns.Add("Date", GetType(String))
            dtOrderRecs.Columns.Add("RecPointerExt", GetType(String))
            dtOrderRecs.Columns.Add("Terminal", GetType(String))
            dtOrderRecs.Columns.Add("OrderSegmentCounter", GetType(String))
            dtOrderRecs.Columns.Add("Order", GetType(String))
            dtOrderRecs.Columns.Add("Checks", GetType(String))
            dtOrderRecs.Columns.Add("Guests", GetType(Integer))
            dtOrderRecs.Columns.Add("ServerName", GetType(String))
            dtOrderRecs.Columns.Add("Client", GetType(String))
            dtOrderRecs.Columns.Add("Tendered", GetType(String))
            dtOrderRecs.Columns.Add("DiscFlag", GetType(String))
            dtOrderRecs.Columns.Add("NewOrderFlag", GetType(String))
            dtOrderRecs.Columns.Add("ServerClass", GetType(String))
            dtOrderRecs.Columns.Add("OrderHeaderMod", GetType(String))
            dtOrderRecs.Columns.Add("DrwrAccessCnt", GetType(String))
            dtOrderRecs.Columns.Add("Charges", GetType(Decimal))
            dtOrderRecs.Columns.Add("Tax", GetType(Decimal))
            dtOrderRecs.Columns.Add("Credits", GetType(Decimal))
            dtOrderRecs.Columns.Add("Change", GetType(Decimal))
            dtOrderRecs.Columns.Add("TaxAllOvrdFlag", GetType(String))
            dtOrderRecs.Columns.Add("ChargedToHouseFlag", GetType(String))
            dtOrderRecs.Columns.Add("TransferOrder", GetType(String))
            dtOrderRecs.Columns.Add("Cashier", GetType(String))
            dtOrderRecs.Columns.Add("TwoDigLocation", GetType(String))
            dtOrderRecs.Columns.Add("PrimaryServer", GetType(String))
            dtOrderRecs.Columns.Add("Folio40", GetType(String))
            dtOrderRecs.Columns.Add("Folio10", GetType(String))
            dtOrderRecs.Columns.Add("TransferSt", GetType(String))
            dtOrderRecs.Columns.Add("ModifiedTrans", GetType(String))
            dtOrderRecs.Columns.Add("CurrentTrans", GetType(String))
            dtOrderRecs.Columns.Add("AddedTrans", GetType(String))
            dtOrderRecs.Columns.Add("DiscountCode", GetType(String))
            dtOrderRecs.Columns.Add("DayPartCode", GetType(String))
            dtOrderRecs.Columns.Add("Location", GetType(String))
            dtOrderRecs.Columns.Add("1stTransPointer", GetType(String))
            dtOrderRecs.Columns.Add("LastTransPointer", GetType(String))
            dtOrderRecs.Columns.Add("TimeTender", GetType(String))
            dtOrderRecs.Columns.Add("St", GetType(String))

        Catch ex As Exception
            dtOrderRecs = New DataTable
        End Try

        Return dtOrderRecs
    End Function
    ''' <summary>
    ''' Schema shared by dtOrderTransactions and dtOrderVoids; Calcular_DecBas filters on
    ''' LastTransPointer, Void, PLU, TaxCode and Amount by name, so those names must stay.
    ''' </summary>
    Public Function PrepOrderTransTable() As DataTable
        Dim dtOrderTransactions As New DataTable
        Try
            dtOrderTransactions.Columns.Add("Pointer", GetType(String))
            dtOrderTransactions.Columns.Add("RecPointer", GetType(String))
            dtOrderTransactions.Columns.Add("Time", GetType(String))
            dtOrderTransactions.Columns.Add("Date", GetType(String))
            dtOrderTransactions.Columns.Add("TimeM", GetType(String))
            dtOrderTransactions.Columns.Add("DateM", GetType(String))
            dtOrderTransactions.Columns.Add("RecPointerExt", GetType(String))
            dtOrderTransactions.Columns.Add("Terminal", GetType(String))
            dtOrderTransactions.Columns.Add("Order", GetType(String))
            dtOrderTransactions.Columns.Add("Check", GetType(String))
            dtOrderTransactions.Columns.Add("Quantity", GetType(Decimal))
            dtOrderTransactions.Columns.Add("Void", GetType(String))
            dtOrderTransactions.Columns.Add("PLU", GetType(String))
            dtOrderTransactions.Columns.Add("UPC", GetType(String))
            dtOrderTransactions.Columns.Add("UPCDesc", GetType(String))
            dtOrderTransactions.Columns.Add("DiscCode", GetType(String))
            dtOrderTransactions.Columns.Add("ItemDesc", GetType(String))
            dtOrderTransactions.Columns.Add("Open", GetType(String))
            dtOrderTransactions.Columns.Add("ModDesc", GetType(String))
            dtOrderTransactions.Columns.Add("ScaledItem", GetType(String))
            dtOrderTransactions.Columns.Add("Amount", GetType(Decimal))
            dtOrderTransactions.Columns.Add("Tip", GetType(Decimal))
            dtOrderTransactions.Columns.Add("Tax", GetType(Decimal))
            dtOrderTransactions.Columns.Add("TaxCode", GetType(String))
            dtOrderTransactions.Columns.Add("DisplayStatus", GetType(String))
            dtOrderTransactions.Columns.Add("TenderCode", GetType(String))
            dtOrderTransactions.Columns.Add("ArchivalIndicator", GetType(String))
            dtOrderTransactions.Columns.Add("ModifiedIndicator", GetType(String))
            dtOrderTransactions.Columns.Add("AmountUndiscounted", GetType(Decimal))
            dtOrderTransactions.Columns.Add("TransferAccount", GetType(String))
            dtOrderTransactions.Columns.Add("TypeVoid", GetType(String))
            dtOrderTransactions.Columns.Add("PrimaryServer", GetType(String))
            dtOrderTransactions.Columns.Add("CurrentServer", GetType(String))
            dtOrderTransactions.Columns.Add("DeptCode", GetType(String))
            dtOrderTransactions.Columns.Add("DiscCodeinProc", GetType(String))
            dtOrderTransactions.Columns.Add("DayPartCode", GetType(String))
            dtOrderTransactions.Columns.Add("Location", GetType(String))
            dtOrderTransactions.Columns.Add("1stTransPointer", GetType(String))
            dtOrderTransactions.Columns.Add("LastTransPointer", GetType(String))
            dtOrderTransactions.Columns.Add("VoidSvr", GetType(String))
            dtOrderTransactions.Columns.Add("NewDay", GetType(String))
            dtOrderTransactions.Columns.Add("St", GetType(String))

        Catch ex As Exception
            dtOrderTransactions = New DataTable
        End Try

        Return dtOrderTransactions
    End Function
    ''' <summary>
    ''' Empty schema for dtOrderEmps: employee number, short name and class code, all text.
    ''' </summary>
    Public Function PrepOrderEmpsTable() As DataTable
        Dim dtOrderEmps As New DataTable
        Try
            dtOrderEmps.Columns.Add("numEmp", GetType(String))
            dtOrderEmps.Columns.Add("Short", GetType(String))
            dtOrderEmps.Columns.Add("ClassCode", GetType(String))
        Catch ex As Exception
            dtOrderEmps = New DataTable
        End Try
        Return dtOrderEmps
    End Function
    ''' <summary>
    ''' Empty schema for dtOrderPlus with Price1 as the only decimal column.
    ''' </summary>
    Public Function PrepOrderPlusTable() As DataTable
        Dim dtOrderPlus As New DataTable
        Try
            dtOrderPlus.Columns.Add("Plu", GetType(String))
            dtOrderPlus.Columns.Add("Short", GetType(String))
            dtOrderPlus.Columns.Add("Long", GetType(String))
            dtOrderPlus.Columns.Add("Price1", GetType(Decimal))
            dtOrderPlus.Columns.Add("Tax", GetType(String))
        Catch ex As Exception
            dtOrderPlus = New DataTable
        End Try
        Return dtOrderPlus
    End Function
    ''' <summary>
    ''' Returns intLen characters starting at 1-based column intLoc, like Mid, but gives "" whenever
    ''' the line is too short for the whole field, where Mid would return a partial one.
    ''' </summary>
    Public Function GetOrdDat(ByVal str As String, ByVal intLoc As Integer, ByVal intLen As Integer)
        Try
            GetOrdDat = str.Substring(intLoc - 1, intLen)
        Catch ex As Exception
            GetOrdDat = String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Starts processing for the chosen date: switches to the year's catalog when needed, refuses a
    ''' date whose global invoice or credit note already exists when mbol5000 is set, clears the
    ''' totals, and runs Traer_venta2 on a new thread with the button disabled.
    ''' </summary>
    Private Sub IniciarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IniciarToolStripButton.Click

        ' modFecha refers to the picker control itself, so later reads see its current value.
        modFecha = dtpFecha '' poner la fecha forzada
        strAno = dtpFecha.Value.Year.ToString
        ' The catalog name is built from modClaveLicencia and the year; strcnnBDRFCt keeps the
        ' original string, which is put back after the lookup below.
        If modAno <> strAno Then
            strBDRFCt = "BDRfc_" & modClaveLicencia & "_" & strAno
            strcnnBDRFCt = modstrcnnBDRFC
            modstrcnnBDRFC = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDRFCt & ";POOLING=FALSE"
        End If
        Try
            strFechag = Format(modFecha.Value.Date, "yyyyMMdd").ToString

        Catch ex As Exception
            strFechag = Format(Today, "yyyyMMdd").ToString
        End Try

        'AGREGADO 1/NOV/2010 4:12PM
        strSqlFecha = "BETWEEN " & PreparaStr(strFechag) & " AND " & PreparaStr(strFechag & " 23:59:59")
        ' strSqlFecha covers the whole chosen day, from 'yyyyMMdd' to 'yyyyMMdd 23:59:59'.
        ' Invoices are looked up with type "F" and credit notes with type "N", both with aSfg "1".
        Select Case mBolNotaDeCredito
            Case False
                ''abrir conexión
                cnnBDRFC.ConnectionString = modstrcnnBDRFC
                cnnBDRFC.Open()  ''aqui se cierra más abajo 
                ' With location filtering, only invoices whose aFeAdu has mLoc at its fourth
                ' character count.
                If Mid(mVecRfc, 49, 1) = "1" Then
                    strSum = "SELECT aFactura, aFecha, aTotal FROM vwRfcFacturas WHERE aFecTkt " & strSqlFecha & " AND aSfg = " & PreparaStr("1") _
                                & " AND aTipo = " & PreparaStr("F") & " AND SUBSTRING(aFeAdu,4,1) = " & PreparaStr(mLoc)
                Else
                    strSum = "SELECT aFactura, aFecha, aTotal FROM vwRfcFacturas WHERE aFecTkt " & strSqlFecha & " AND aSfg = " & PreparaStr("1") & " AND aTipo = " & PreparaStr("F")
                End If
                dapSum.SelectCommand = New SqlCommand(strSum, cnnBDRFC)
                dasSum = New DataSet
                dapSum.Fill(dasSum, "tabSum")
                datSum = dasSum.Tables("tabSum")
                ' dasSum was created just above, so this test passes; an empty result makes
                ' davSum(0) throw, and the defaults 0, Today and 0 apply.
                If Not dasSum Is Nothing Then
                    davSum = New DataView
                    davSum = dasSum.Tables("tabSum").DefaultView
                    Try
                        intFac = davSum(0).Item("aFactura")
                    Catch ex As Exception
                        intFac = 0
                    End Try
                    Try
                        datFec = davSum(0).Item("aFecha")
                    Catch ex As Exception
                        datFec = Today
                    End Try
                    Try
                        decFacGloF = davSum(0).Item("aTotal")
                    Catch ex As Exception
                        decFacGloF = 0
                    End Try

                End If
                cnnBDRFC.Close()  ''aqui se abre más arriba 
                cnnBDRFC.Dispose()
                If modAno <> strAno Then
                    modstrcnnBDRFC = strcnnBDRFCt
                End If
                ''----------------------------------------------8 nov 2010
                If mCfdiRelVal = True Then
                    ' With mCfdiRelVal set, the found total is cleared, so the already-invoiced
                    ' check below lets the date through.
                    decFacGloF = 0
                End If
                ''----- ojo cambio 11/sep/2010 11:28pm
                If mbol5000 = True Then
                    If decFacGloF > 0 Then
                        Beep()
                        If Mid(mVecRfc, 49, 1) = "1" Then
                            Logger.Show("La factura global del día " & modFecha.Value.ToShortDateString _
                                        & ", Localización " & mLoc & "," & Chr(13) _
                                        & "ya fué facturada el día " & datFec.Date.ToShortDateString _
                                    & "  folio " & intFac.ToString _
                                    & "  importe " & Format(decFacGloF, "#,##0.00").ToString & "", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            Logger.Show("La factura global del día " & modFecha.Value.ToShortDateString _
                                        & ", ya fué facturada" & Chr(13) _
                                        & "el día " & datFec.Date.ToShortDateString _
                                    & "  folio " & intFac.ToString _
                                    & "  importe " & Format(decFacGloF, "#,##0.00").ToString & "", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        mStaFacGlo = False
                        Me.Close()
                        Exit Sub
                    Else
                        mStaFacGlo = True
                    End If
                End If
            Case True
                ''abrir conexión
                cnnBDRFC.ConnectionString = modstrcnnBDRFC
                cnnBDRFC.Open()  ''aqui se cierra más abajo 
                strSum = "SELECT aFactura, aFecha, aTotal FROM vwRfcFacturas WHERE aFecTkt " & strSqlFecha & " AND aSfg = " & PreparaStr("1") & " AND aTipo = " & PreparaStr("N")
                dapSum.SelectCommand = New SqlCommand(strSum, cnnBDRFC)
                dasSum = New DataSet
                dapSum.Fill(dasSum, "tabSum")
                datSum = dasSum.Tables("tabSum")
                If Not dasSum Is Nothing Then
                    davSum = New DataView
                    davSum = dasSum.Tables("tabSum").DefaultView
                    Try
                        intFac = davSum(0).Item("aFactura")
                    Catch ex As Exception
                        intFac = 0
                    End Try
                    Try
                        datFec = davSum(0).Item("aFecha")
                    Catch ex As Exception
                        datFec = Today
                    End Try
                    Try
                        decFacGloF = davSum(0).Item("aTotal")
                    Catch ex As Exception
                        decFacGloF = 0
                    End Try

                End If
                cnnBDRFC.Close()  ''aqui se abre más arriba 
                cnnBDRFC.Dispose()
                If modAno <> strAno Then
                    modstrcnnBDRFC = strcnnBDRFCt
                End If
                ''----- ojo cambio 11/sep/2010 11:28pm
                If mbol5000 = True Then
                    If decFacGloF > 0 Then
                        Beep()
                        Logger.Show("La nota de crédito global del día " & modFecha.Value.ToShortDateString _
                                    & ", ya fué facturada" & Chr(13) _
                                    & "el día " & datFec.Date.ToShortDateString _
                                & "  folio " & intFac.ToString _
                                & "  importe " & Format(decFacGloF, "#,##0.00").ToString & "", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        mStaFacGlo = False
                        Me.Close()
                        Exit Sub
                    Else
                        mStaFacGlo = True
                    End If
                End If
        End Select

        ' intVec numbers the day as 31 times the previous months plus the day, e.g. month 3 day 5
        ' gives 67.
        intVec = ((31 * (CInt(dtpFecha.Value.Month.ToString) - 1)) + CInt(dtpFecha.Value.Day.ToString))
        ' Clears payment, location, PluI and modImpIntVta slots before the worker fills them;
        ' Inicia_camposCalcular clears the other accumulators at the start of Calcular_venta.
        Inicializar_variables()
        lblKont.Text = ""


        ' Disabled so a second click cannot start another worker on the same fields; Traer_venta2
        ' closes the form when it finishes.
        IniciarToolStripButton.Enabled = False
        Dim frmThreadTraerVentaRfc As Thread
        frmThreadTraerVentaRfc = New Thread(AddressOf Traer_venta2)
        frmThreadTraerVentaRfc.Start()


    End Sub
End Class
