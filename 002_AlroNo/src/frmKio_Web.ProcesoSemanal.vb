' Builds the weekly credit invoices from each day's point-of-sale sales. For every day in the
' range it points modstrcnnBDPdv at that day's BDPdv database and reads the credit tickets. It
' keeps only tickets for known clients (and, without an explicit range, only clients whose class
' matches today's weekday) that have no invoice yet. It checks every product line against the PLU
' or SKU SAT catalog and passes complete notes to Registrar_Cta. A second pass groups the rows
' collected in davCardex by client and location, calls Facturar once per group, marks the invoiced
' folios and emails the accumulated messages. The Carga_* loads must run first, and the saved
' connection string must be restored after the day loop, because the helpers read these shared
' fields.
Imports ZipForge
Imports System.Management
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Data.OleDb

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole weekly pass from collection through invoicing and email. mMet is forced to 1
    ''' for the duration, and the previous value is put back on both the early exit and the normal
    ''' end.
    ''' </summary>
    Private Sub Proceso_Semanal()
        Dim intMetLast As Integer = mMet
        mMet = 1
        intJ = 0
        lstFacSemMsg = New List(Of String)
        lstFacClientesSemanal = New List(Of String)
        ' intDay is today's weekday, 0 for Sunday through 6 for Saturday. It is compared with the
        ' second character of each client's class to pick the clients billed today.
        Dim datFacSem As Date = Today
        Dim intDay As Integer = CInt(datFacSem.DayOfWeek)
        Dim bolNotaPagada As Boolean = False

        ' A new parameterless DataView has no table, so the column additions below depend on
        ' Carga_FormatoGrid having given davCardex one.
        davCardex = New DataView  'datatable con las notas para imprimir o facturar
        dasCardex = New DataSet
        dapCardex = New SqlDataAdapter
        grdCardex.DataSource = Nothing
        Carga_FormatoGrid()
        Carga_DatosRfcPlu()
        Carga_DatosRfcSku()

        ' These extra columns identify each collected row. The second pass filters on aCli and
        ' aLoc and reads aFol to know which tickets an invoice covers.
        Dim dacACli As New DataColumn("aCli", GetType(String))
        davCardex.Table.Columns.Add(dacACli)
        Dim dacACta As New DataColumn("aCta", GetType(String))
        davCardex.Table.Columns.Add(dacACta)
        Dim dacAFec As New DataColumn("aFec", GetType(DateTime))
        davCardex.Table.Columns.Add(dacAFec)
        Dim dacALoc As New DataColumn("aLoc", GetType(Int32))
        davCardex.Table.Columns.Add(dacALoc)
        Dim dacAFol As New DataColumn("aFol", GetType(Int32))
        davCardex.Table.Columns.Add(dacAFol)

        ' When billing through a branch RFC, the branch must have a series. With none, the run is
        ' logged and abandoned before any day is read, and mMet is restored.
        If mBolCedisRfc Then
            Dim dsSuc As New DatosSucursal
            dsSuc = LeerSerieDeSucursal(mStrRfcSuc)
            mFeSer = dsSuc.Serie
            mStrInstPdv = dsSuc.InstanciaPdv
            If String.IsNullOrEmpty(mFeSer) Then
                strMsgLog = "Esta sucursal " & mStrRfcSuc & " no tiene una serie asignada, por favor capture su informacion en el modulo de Facturacion RFC"
                Grabar_ErrLog()
                txtSku.Text = ""
                mMet = intMetLast
                Exit Sub
            End If
        End If

        Dim dateSemIni As Date
        Dim dateSemFin As Date
        Dim dateX As Date

        ' Without a preset range the period is the seven days before today: for example, if today
        ' is the 10th, that is the 3rd through the 9th. "00000" selects all clients. The range is
        ' written back to Module1 so other code sees the same dates.
        If mRangoFechaSem Then
            dateSemIni = Module1.dateSemIni
            dateSemFin = Module1.dateSemFin
        Else
            mRangoFechasCli = "00000"
            dateSemIni = Today.Date.AddDays(-7)
            dateSemFin = Today.Date.AddDays(-1)
            Module1.dateSemIni = dateSemIni
            Module1.dateSemFin = dateSemFin
        End If
        ' The client index is loaded only after the client and date choice is settled.
        Carga_DatosClientes()

        If mRangoFechasCli = "00000" Then
            strMsgLog = "Facturacion de todos los clientes activos para factura de credito semanal."
        Else
            strMsgLog = "Facturacion de credito semanal del cliente " & mRangoFechasCli & "."
        End If

        Grabar_ErrLog()

        strMsgLog = "Fecha Inicial: " & dateSemIni.ToString("dd/MM/yyyy") & " -- Fecha Final: " & dateSemFin.ToString("dd/MM/yyyy") & "."
        Grabar_ErrLog()

        Dim intJX As Integer = 0
        dateX = dateSemIni
        PB1.Visible = True
        ' The bar counts days inclusively, so the default range gives 7 steps.
        PB1.Maximum = (dateSemFin - dateSemIni).Days + 1
        ' The connection before the run, put back after the days are read.
        strCnnAnt = modstrcnnBDPdv
        ' One pass per calendar day, from the start date through the end date.
        Do While dateX <= dateSemFin
            Dim strCli As String = String.Empty
            Dim strCla As String = String.Empty
            ' Both lists are rebuilt each day, so a folio is reported as incomplete at most once
            ' per day, and lstFol only counts that day's notes.
            Dim lstFolInc As New List(Of Integer)
            Dim bolIncomplete As Boolean = False
            lstFol = New List(Of String)
            pb1Msg = "Analizando venta " & dateX.ToString("dd/MM/yyyy") & "."
            ' Clamps the progress value so ReportProgress never goes past the bar's maximum.
            If intJX >= PB1.Maximum Then intJX = PB1.Maximum
            If BGWFacSem.IsBusy Then
                BGWFacSem.ReportProgress(intJX)
            End If

            lstFacSemMsg.Add(pb1Msg)
            strMsgLog = pb1Msg
            Grabar_ErrLog()

            ' intJ is set to 0 at the start, so the ticket date equals dateX. It is round-tripped
            ' through mFecX into datFecTkt, which the later formats and messages use.
            Module1.mFecX = dateX.Date.AddDays(-intJ).ToString
            DateTime.TryParse(mFecX, datFecTkt)
            ' Builds the yyyyMMdd key for the day, for example year Y, month 3, day 5 gives Y0305.
            ' The key names both the BK zip file and the BDPdv database for that day.
            strFechaBk = datFecTkt.Year & Format(datFecTkt.Month, "00") & Format(datFecTkt.Day, "00")
            modAno = datFecTkt.Year
            strBKaaaammdd = "BK" & strFechaBk & ".zip"
            strFechaG = Format(datFecTkt.Date, "yyyyMMdd")
            ' Connection to that day's database on the local instance, with pooling off.
            modstrcnnBDPdv2 = "Data Source=" & mInstLoc & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv" & strFechaBk & ";POOLING=FALSE"
            ' bolBKFound is cleared before Instalar_VentaPdv and read afterwards, so a stale True
            ' from the previous day cannot carry over.
            bolBKFound = False

            Instalar_VentaPdv()

            ' From here on modstrcnnBDPdv points at the day's database, which Leer_TicketsCredito
            ' and Leer_CdxFacSemanal read through. The original is put back after the loop.
            modstrcnnBDPdv = modstrcnnBDPdv2
            ' Reset so that a day without a backup does not reuse the previous day's tickets.
            davPdv = New DataView
            If bolBKFound Then
                Leer_TicketsCredito()

                If davPdv.Count = 0 Then
                    bolIncomplete = True
                End If

                ' Each credit ticket of the day is checked on its own. bolNotaPagada is reused
                ' here as an "incomplete note" flag and starts False for every ticket.
                For intM = 0 To davPdv.Count - 1
                    Dim strCuenta As String = CStr(davPdv(intM)("aCta"))
                    Dim datFechaCtax As Date = CDate(davPdv(intM)("aFec"))
                    Dim folX As Integer = davPdv(intM)("aFol")
                    bolNotaPagada = False
                    strCli = String.Empty
                    strCla = String.Empty
                    ' If the client column cannot be read, the failure is logged and strCli stays
                    ' empty for the lookup below.
                    Try
                        strCli = davPdv(intM)("aCli").ToString.Trim
                    Catch ex As Exception
                        strMsgLog = "No se puede leer cliente " & strCli & " de nota C: " & strCuenta & " F: " & folX & ", facturacion semanal, dia " & datFechaCtax.ToString("dd/MM/yyyy") & "."
                        Grabar_ErrLog()
                        lstFacSemMsg.Add(strMsgLog)
                    End Try

                    ' Client index rows hold the key in column 0, the RFC in 1, the name in 3 and
                    ' the class in 13. A null key leaves strCli empty, which skips the ticket.
                    If idxCli.Count > 0 Then
                        If idxCli.TryGetValue(strCli, drDataRow) Then
                            If IsDBNull(drDataRow(0)) Then
                                strCli = Nothing
                            Else
                                strCli = CStr(drDataRow(0))
                                strCla = CStr(drDataRow(13))
                            End If
                            If Not String.IsNullOrEmpty(strCli) Then
                                ' The weekday filter applies only to the default run. For example,
                                ' on a Monday (intDay 1) a class whose second character is "1" is
                                ' billed and one with "3" is skipped. A class too short or not
                                ' numeric throws, and the empty Catch lets that ticket through.
                                If Not mRangoFechaSem Then
                                    Try
                                        If CDbl(strCla.Substring(1, 1)) <> intDay Then
                                            Continue For
                                        End If
                                    Catch ex As Exception

                                    End Try
                                End If

                                ' The folio is published to form fields for Valida_Nota and
                                ' Leer_TktMul, padded to six digits, so 123 becomes "000123".
                                ' bolExisteFac is cleared so only Leer_TktMul can mark the note as
                                ' already invoiced.
                                Me.folX = folX
                                mFolX = folX.ToString.PadLeft(6, "0"c)
                                bolExisteFac = False
                                If Valida_Nota() Then
                                    Me.intTkt = folX
                                    Leer_TktMul()
                                    If Not bolExisteFac Then
                                        Try
                                            ' Each client enters the distinct list once, and that
                                            ' list drives the second pass. Clients whose notes are
                                            ' all skipped later can still appear in it.
                                            If Not lstFacClientesSemanal.Contains(strCli) Then
                                                lstFacClientesSemanal.Add(strCli)
                                            End If
                                            ' intPtr selects the ticket lines that
                                            ' Leer_CdxFacSemanal reads. It comes from the ticket's
                                            ' aCon column.
                                            intPtr = CInt(davPdv(intM).Item("aCon"))
                                        Catch ex As Exception

                                        End Try

                                        ' Reset before the read so that a failed query leaves zero
                                        ' lines instead of the previous note's lines.
                                        davCdx = New DataView
                                        Leer_CdxFacSemanal()

                                        For intI As Integer = 0 To davCdx.Count - 1
                                            Dim strPlu As String = String.Empty
                                            Dim strSku As String = String.Empty
                                            Dim strPCla As String = String.Empty
                                            Dim strSCla As String = String.Empty
                                            ' Cleared so the client row found above is never
                                            ' mistaken for a catalog row.
                                            drDataRow = Nothing

                                            If Not IsDBNull(davCdx(intI)("aPlu")) Then
                                                strPlu = davCdx(intI)("aPlu").trim
                                            Else
                                                strPlu = String.Empty
                                            End If

                                            If Not IsDBNull(davCdx(intI)("aSku")) Then
                                                strSku = davCdx(intI)("aSku").trim
                                            Else
                                                strSku = String.Empty
                                            End If

                                            ' Lines without a SKU are looked up in the PLU
                                            ' catalog, and lines with a SKU in the SKU catalog. A
                                            ' miss logs the line, flags the note and moves on, so
                                            ' every bad line of a note is reported.
                                            If String.IsNullOrEmpty(strSku) Then
                                                If Not idxRfcPlu.TryGetValue(strPlu, drDataRow) Then
                                                    Dim strP As String = "El Plu: " & strPlu & " " & davCdx(intI)("aNomPluL") & " de C: " & strCuenta & " F: " & folX & "  " & datFechaCtax.ToString("dd/MM/yyyy") & " no se encuentra en el catalogo de codigos de producto y unidad SAT en BDRfc."
                                                    lstFacSemMsg.Add(strP)
                                                    strMsgLog = strP
                                                    Grabar_ErrLog()
                                                    bolNotaPagada = True
                                                    Continue For
                                                End If
                                            Else
                                                If Not idxRfcSku.TryGetValue(strSku, drDataRow) Then
                                                    Dim strP As String = "El Sku: " & strSku & " " & davCdx(intI)("aNomPluL") & " de C: " & strCuenta & " F: " & folX & "  " & datFechaCtax.ToString("dd/MM/yyyy") & " no se encuentra en el catalogo de codigos de producto y unidad SAT en BDRfc."
                                                    lstFacSemMsg.Add(strP)
                                                    strMsgLog = strP
                                                    Grabar_ErrLog()
                                                    bolNotaPagada = True
                                                    Continue For
                                                End If
                                            End If
                                            ' Catalog columns 2 and 3 hold the SAT product key and
                                            ' the SAT unit. A null in either leaves it empty and
                                            ' makes the line incomplete.
                                            If Not IsNothing(drDataRow) Then
                                                If Not IsDBNull(drDataRow(2)) Then
                                                    strPCla = CStr(drDataRow(2))
                                                End If
                                                If Not IsDBNull(drDataRow(3)) Then
                                                    strSCla = CStr(drDataRow(3))
                                                End If
                                            End If
                                            If String.IsNullOrEmpty(strPCla) Or String.IsNullOrEmpty(strSCla) Then
                                                Dim bolUnsat As Boolean = False
                                                Dim bolClesat As Boolean = False
                                                Dim strX As String = String.Empty
                                                If String.IsNullOrEmpty(strSku) Then
                                                    strX = "El Plu: " & strPlu & " " & davCdx(intI)("aNomPluL") & " de C: " & strCuenta & " F: " & folX & "  " & datFechaCtax.ToString("dd/MM/yyyy") & "."
                                                Else
                                                    strX = "El Sku: " & strSku & " " & davCdx(intI)("aNomPluL") & " de C: " & strCuenta & " F: " & folX & "  " & datFechaCtax.ToString("dd/MM/yyyy") & "."
                                                End If
                                                Dim dimMessage As New List(Of String)
                                                dimMessage.Add(strX)
                                                ' The message names what is missing: both, only the
                                                ' unit (column 3) or only the key (column 2).
                                                If String.IsNullOrEmpty(strPCla) Then
                                                    bolClesat = True
                                                End If
                                                If String.IsNullOrEmpty(strSCla) Then
                                                    bolUnsat = True
                                                End If
                                                If bolUnsat And bolClesat Then
                                                    dimMessage.Add("No contiene clave ni unidad sat")
                                                ElseIf bolUnsat And Not bolClesat Then
                                                    dimMessage.Add("No contiene unidad sat")
                                                ElseIf Not bolUnsat And bolClesat Then
                                                    dimMessage.Add("No contiene clave sat")
                                                End If
                                                Dim strX2 As String = String.Join(" ", dimMessage.ToArray)
                                                lstFacSemMsg.Add(strX2)
                                                strMsgLog = strX2
                                                Grabar_ErrLog()
                                                bolNotaPagada = True
                                            Else
                                                ' Complete lines get their description prefixed with
                                                ' account, folio and date, for example "C: 12 F: 345
                                                ' dd/MM/yyyy -- name", so invoice lines show their
                                                ' source note.
                                                Dim strCtaF As String = "C: " & strCuenta & " F: " & folX & " " & datFechaCtax.ToString("dd/MM/yyyy")
                                                davCdx(intI)("aNomPluC") = strCtaF & " -- " & davCdx(intI)("aNomPluC")
                                                davCdx(intI)("aNomPluL") = strCtaF & " -- " & davCdx(intI)("aNomPluL")
                                            End If
                                        Next

                                        ' One bad line excludes the whole note. The flag is
                                        ' cleared, and the note is reported once with the client's
                                        ' RFC and name. Only fully valid notes reach
                                        ' Registrar_Cta.
                                        If bolNotaPagada Then
                                            bolNotaPagada = False
                                            If Not lstFolInc.Contains(folX) Then
                                                Dim strRfcX As String = String.Empty
                                                Dim strNomClieX As String = String.Empty
                                                If idxCli.Count > 0 Then
                                                    If idxCli.TryGetValue(strCli, drDataRow) Then
                                                        strRfcX = drDataRow(1).trim
                                                        strNomClieX = drDataRow(3).trim
                                                    End If
                                                End If

                                                lstFolInc.Add(folX)
                                                Dim strMsg As String = "*** La nota C: " & strCuenta & " F: " & folX & "  " & datFechaCtax.ToString("dd/MM/yyyy") & " contiene productos que tienen informacion incompleta, no se incluye en la facturacion de " & strRfcX & ", " & strNomClieX & "."
                                                lstFacSemMsg.Add(strMsg & vbCrLf)
                                                strMsgLog = strMsg
                                                Grabar_ErrLog()
                                            End If
                                        Else
                                            Registrar_Cta(strCli)
                                        End If
                                    End If
                                End If

                            End If
                        End If
                    End If
                Next

                Dim strNomb As String = String.Empty
                ' The summary uses the count and list in lstFol for the day. davCdx here is the
                ' line view of the last note processed.
                If davPdv.Count = 0 Or davCdx.Count = 0 Then
                    strNomb = "No se encontraron notas de credito para factura semanal en la venta del dia " & datFecTkt.ToString("dd/MM/yyyy") & " del servidor " & mSvrRed & "."
                Else
                    strNomb = "Se encontraron " & lstFol.Count.ToString & " notas de credito para factura semanal en la venta del dia " & datFecTkt.ToString("dd/MM/yyyy") & " del servidor " & mSvrRed & "."
                    strNomb += vbCrLf & "Folios: " & String.Join(", ", lstFol.ToArray) & "."
                End If

                If Not String.IsNullOrEmpty(strNomb) Then
                    lstFacSemMsg.Add(strNomb & vbCrLf)
                    strMsgLog = strNomb
                    Grabar_ErrLog()
                End If
            Else
                ' Without a backup the day contributes only this message to the report.
                Dim strX As String = "No se encontro archivo de respaldo de venta del dia " & datFecTkt.ToString("dd/MM/yyyy") & " en el servidor " & mSvrRed & "."
                lstFacSemMsg.Add(strX & vbCrLf)
                strMsgLog = strX
                Grabar_ErrLog()
            End If

            ' Runs after every day, with or without a backup, before moving to the next date.
            Borrar_archivosPdv()
            dateX = dateX.AddDays(1)
            intJX += 1
            pb1Msg = "Analizando " & dateX.ToString("dd/MM/yyyy") & "."
            If intJX >= PB1.Maximum Then intJX = PB1.Maximum
            If BGWFacSem.IsBusy Then
                BGWFacSem.ReportProgress(intJX)
            End If
        Loop

        ' Second pass: the collected rows are turned into invoices.
        pb1Msg = "Limpiando archivos."
        If BGWFacSem.IsBusy Then
            BGWFacSem.ReportProgress(PB1.Maximum)
        End If

        ' Restores the connection saved before the day loop, so later code no longer reads the
        ' last day's database.
        modstrcnnBDPdv = strCnnAnt
        ' The rows are copied into an independent table. Each client and location filter below
        ' then builds a fresh view over dtNew, so replacing davCardex never loses rows.
        Dim dtTemp As DataTable = davCardex.Table
        Dim dtNew As DataTable = dtTemp.Clone
        For Each dr As DataRow In dtTemp.Rows
            dtNew.ImportRow(dr)
        Next

        Dim davcardexx As DataView = New DataView(dtNew)     'copia de datatable de notas a imprimir o facturar

        Dim intP As Integer = 0
        PB1.Maximum = lstFacClientesSemanal.Count
        PB1.Value = 0

        For Each strDato As String In lstFacClientesSemanal
            pb1Msg = "Generando factura(s) a cliente " & strDato.ToString.PadLeft(5, "0"c) & "."
            strMsgLog = pb1Msg
            Grabar_ErrLog()

            If intP >= PB1.Maximum Then intP = PB1.Maximum
            BGWFacSem.ReportProgress(intP)

            ' Locations 1 through 9 are tried in turn, and each location with rows gets its own
            ' invoice. For example, a client with notes at locations 1 and 3 produces two Facturar
            ' calls.
            For intR As Integer = 1 To 9
                ' The invoice folio and stamp flag are reset for each location, so a success from
                ' a previous group cannot mark this group's tickets.
                facSemFol = 0
                facSemTimb = False
                davCardex.RowFilter = String.Empty
                davCardex = New DataView(dtNew)
                strCreCon = "1"
                davCardex.RowFilter = "aCli = '" & strDato & "' AND aLoc = '" & intR & "'"
                If davCardex.Count > 0 Then
                    grdCardex.DataSource = Nothing
                    grdCardex.DataSource = davCardex
                    Calcula_total()
                    ' The RFC connection is opened before the client lookup and closed on both
                    ' branches, and after Facturar it is also disposed.
                    cnnBDRFC2.ConnectionString = modstrcnnBDRFC
                    cnnBDRFC2.Open()
                    strCveCli = strDato
                    If idxCli.TryGetValue(strDato, drDataRow) Then
                        strRfc = CStr(drDataRow(1))
                        txtRfc.Text = strRfc
                        Leer_RfcCliente()
                        ' Mid as a statement rewrites the string in place. When character 53 of
                        ' mVecRfc is "1", character 13 is set to "0" before the ISR calculation.
                        If Mid(mVecRfc, 53, 1) = "1" Then
                            Mid(mVecRfc, 13, 1) = "0"
                        End If
                        Calcular_Isr()
                        ' The invoice is dated at generation time, not on the dates of the notes.
                        datFecSel = Date.Now
                        strFecTktG = Format(datFecSel.Date, "yyyyMMdd").ToString
                        strLoc = intR
                        strLocPdv = intR
                        ctxtFolio.Text = "0"
                        ctxtFolio.Enabled = False
                        ' Only this client's and location's folios are marked with its invoice.
                        lstTktFacSem = New List(Of Integer)
                        ' Collects the distinct folios of this client and location for marking
                        ' after a successful invoice.
                        For intY As Integer = 0 To davCardex.Count - 1
                            If Not lstTktFacSem.Contains(CInt(davCardex(intY)("aFol"))) Then
                                lstTktFacSem.Add(CInt(davCardex(intY)("aFol")))
                            End If
                        Next
                        Facturar()
                        cnnBDRFC2.Close()
                        cnnBDRFC2.Dispose()

                        ' Tickets are marked and success is logged only when Facturar leaves the
                        ' stamp flag True and a folio above zero. Otherwise the group stays
                        ' unmarked.
                        If facSemTimb And facSemFol > 0 Then
                            MarcarTkt(lstTktFacSem, intR, facSemFol)
                            Dim strSucFac As String = String.Empty
                            If Not String.IsNullOrEmpty(mStrRfcSuc) Then
                                strSucFac = " de la sucursal: " & mStrRfcSuc & " " & mStrRfcSucDescripcion
                            End If
                            Dim strMsgFact As String = "La factura " & mFeSer & " " & facSemFol & " del cliente " & strDato.ToString.PadLeft(5, "0"c) & " " & strRfc & strSucFac & " localizacion: " & intR & " se realizo con exito!"
                            lstFacSemMsg.Add(strMsgFact)
                            strMsgLog = strMsgFact
                            Grabar_ErrLog()
                        End If

                    Else
                        cnnBDRFC2.Close()
                    End If
                End If
            Next
            ' Advances the bar once per client, after all nine locations are done.
            intP += 1
            pb1Msg = "Generando factura(s) a cliente " & strDato.ToString.PadLeft(5, "0"c) & "."
            If intP >= PB1.Maximum Then intP = PB1.Maximum
            BGWFacSem.ReportProgress(intP)

        Next


        ' The email goes out only when at least one message was collected.
        If lstFacSemMsg.Count > 0 Then
            pb1Msg = "Enviando correo de finalizacion a " & strEmailFacSemMsg & "."
            strMsgLog = pb1Msg
            Grabar_ErrLog()
            BGWFacSem.ReportProgress(PB1.Maximum)
            SendErrorsLogEmail()

        End If


        ' Restores the mode saved on entry.
        mMet = intMetLast


    End Sub

    ''' <summary>
    ''' Reads the lines of the ticket selected by intPtr from vwCdx. It leaves out lines whose aVod
    ''' is "V" and those with aSub of zero or less, and orders the rest by aCve. It uses whatever
    ''' modstrcnnBDPdv holds, which during the day loop is that day's database. On success davCdx
    ''' becomes the table's default view. On failure the error is logged and davCdx keeps the empty
    ''' view set by the caller. The adapter, dataset and connection are released in every case.
    ''' </summary>
    Private Sub Leer_CdxFacSemanal()

        Try
            cnnBDCdx.ConnectionString = modstrcnnBDPdv
            cnnBDCdx.Open()
            strCdx = " SELECT * FROM vwCdx " & _
            " WHERE aPtr = " & PreparaStr(intPtr) & " AND NOT aVod = " & PreparaStr("V") & " AND aSub > 0 " & _
            " ORDER BY aCve ASC "

            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDCdx)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")
            datCdx = dasCdx.Tables("tabCdx")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabCdx").DefaultView
            End If
        Catch ex As Exception
            strMsgLog = "Leer_CdxFacSemanal - " & ex.Message
            Grabar_ErrLog()
        Finally

            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDCdx.Close()
            cnnBDCdx.Dispose()
        End Try
    End Sub

End Class
