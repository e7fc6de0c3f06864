' Turns credit sales notes into invoices in one batch, one client at a time. Proceso_SemanalV2
' loads the client schedule table and the SAT product catalogs, and points the shared sales
' connection string at the BDPdv_Ventas catalog. For each client it picks a date window from the
' billing frequency, reads the credit tickets in that window and checks every item against the
' PLU/SKU catalogs. Tickets whose items are all complete are registered into the davCardex view,
' which is then split by location 1 to 9, with one Facturar call for each location that has rows.
' The form-wide settings it changes are restored at the end, and the collected messages are
' emailed unless a manual date range was requested.
Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Collects log lines in lstFacSemMsg and invoice labels in lstFacturas as it runs; both are
    ''' rebuilt here, so earlier runs leave nothing behind.
    ''' </summary>
    Private Sub Proceso_SemanalV2()
        lstFacturas = New List(Of String)
        bolUseBdPdvVentas = True
        Dim bolFacSem As Boolean
        Dim dtClientesSem As DataTable 'Inicializado para almacenar la informacion de los clientes nota semanal en Bdfc.
        Dim i As Integer 'Variable que recorrera el ciclo de facturacion de notas semanal
        Dim intMetTmp As Integer
        Dim bolSpanIni As Boolean = False
        ' mMet is saved and forced to 1 for the whole run; both exit paths put the saved value
        ' back.
        intMetTmp = mMet
        mMet = 1
        intJ = 0
        ' When no manual range was captured, "00000" marks the run as covering all clients, which
        ' later selects the opening log message.
        If mRangoFechaSem = True Then
            'Obtenemos un rango de fechas
        Else
            'No se capturo un rango de fechas, se facturaran las notas del dia
            mRangoFechasCli = "00000"
        End If
        lstFacSemMsg = New List(Of String)
        lstFacClientesSemanal = New List(Of String)
        'Dia de la semana de la consulta
        Dim intDow As Integer = Today.DayOfWeek
        bolFacSem = False
        'Inicializamos el tablero que contendra la informacion de los clientes y dias a generar notas
        dtClientesSem = Carga_DatosClientesV2()
        Carga_DatosRfcPlu()
        Carga_DatosRfcSku()
        ' With the CEDIS flag on, the branch series and its sales instance are read first; an
        ' empty series logs the problem, restores mMet and the flag, and leaves before any
        ' connection string is swapped.
        If mBolCedisRfc Then
            Dim sucursalData As New DatosSucursal
            sucursalData = LeerSerieDeSucursal(mStrRfcSuc)
            mFeSer = sucursalData.Serie
            mStrInstPdv = sucursalData.InstanciaPdv
            If String.IsNullOrEmpty(mFeSer) Then
                strMsgLog = "Esta sucursal " & mStrRfcSuc & " no tiene una serie asignada, por favor capture su informacion en el modulo de Facturacion RFC"
                Grabar_ErrLog()
                txtSku.Text = ""
                mMet = intMetTmp
                bolUseBdPdvVentas = False
                Exit Sub
            End If
        End If
        ' Builds the connection string to BDPdv_Ventas on mInstLoc with pooling off and swaps it
        ' into modstrcnnBDPdv; the previous value is kept in strCnnAnt and restored at the end of
        ' the method.
        modstrcnnBDPdv2 = "Data Source=" & mInstLoc & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv_Ventas;POOLING=FALSE"
        strCnnAnt = modstrcnnBDPdv
        modstrcnnBDPdv = modstrcnnBDPdv2
        If mRangoFechasCli = "00000" Then
            strMsgLog = "Facturacion de todos los clientes activos para factura automatizada de notas a credito."
        Else
            strMsgLog = "Facturacion de notas a credito del cliente " & mRangoFechasCli & "."
        End If
        lstFacSemMsg.Add(strMsgLog)
        Grabar_ErrLog()
        Dim intProg As Integer
        i = 0
        intProg = 0
        'Iniciamos el ciclo que seleccionara los registros que indiquen dias de facturacion para generar las facturas
        PB1.Visible = True
        ' The progress maximum starts as the number of client rows; it is reset later to the count
        ' of clients that actually have tickets.
        PB1.Maximum = dtClientesSem.Rows.Count
        ' Each row supplies, by position: 0 client key, 1 RFC key, 2 day count, 3 weekday, 4
        ' frequency, 5 last invoice date, 6 last folio, 7 name.
        For Each dr As DataRow In dtClientesSem.Rows
            i = i + 1
            Dim bolTodosLosProductosConInfoCompletaSemanal As Boolean = False
            Dim bolNotasConCveOSatEnBlancoSemanal As Boolean = False
            Dim lstFacSemTickets As List(Of Integer) = New List(Of Integer)
            ' lstFol is reset for each client, so the "none found" and "found N" checks below
            ' count only this client's registered notes.
            lstFol = New List(Of String)
            Dim intDiasClientesMen As Integer = 0
            Dim intDiaCliMen As Integer = 0
            Dim frcCliMen As Integer = 0
            ' A last-invoice date of 1 Jan 2000 is the default when the column is empty; it makes
            ' the day count since the last invoice very large, so a client billed every N days
            ' passes the elapsed-days test on its first run.
            Dim datFechaUltFacturaMensual As Date = New Date(2000, 1, 1, 0, 0, 0)
            Dim intNumFol As Integer = 0
            Dim strNomCli As String = String.Empty
            Dim intTktsMult As Integer = 0
            Dim metEnvFac As String = "semanal"
            Dim strCveCliSem As String
            Dim spd As String
            Dim intDiasUltimaFac As Integer
            Dim fechaIniClienteSem As Date
            Dim fechaFinClienteSem As Date
            davCardex = New DataView
            dasCardex = New DataSet
            dapCardex = New SqlClient.SqlDataAdapter
            grdCardex.DataSource = Nothing
            ' Columns aCli, aCta, aFec, aLoc and aFol are added to the table behind davCardex; the
            ' location split later filters on aLoc and reads aFol.
            Carga_FormatoGrid()
            'Definir columnas para los datos
            Dim colaCli As New DataColumn("aCli", GetType(String))
            davCardex.Table.Columns.Add(colaCli)
            Dim colaCta As New DataColumn("aCta", GetType(String))
            davCardex.Table.Columns.Add(colaCta)
            Dim colaFec As New DataColumn("aFec", GetType(Date))
            davCardex.Table.Columns.Add(colaFec)
            Dim colaLoc As New DataColumn("aLoc", GetType(Integer))
            davCardex.Table.Columns.Add(colaLoc)
            Dim colaFol As New DataColumn("aFol", GetType(Integer))
            davCardex.Table.Columns.Add(colaFol)
            bolFacSem = False
            'Obtenemos la clave del cliente
            If Not IsDBNull(dr.Item(0)) Then
                strCveCliSem = CType(dr.Item(0), String)
            Else
                strMsgLog = "Valor incorrecto de Cliente."
                Continue For
            End If
            'Obtenemos la clave del rfc
            If Not IsDBNull(dr.Item(1)) Then
                spd = CType(dr.Item(1), String)
            Else
                strMsgLog = "Valor incorrecto de Rfc."
                Continue For
            End If
            'Obtiene los dias que se tomaran en consideracion para la resta del dia en cuestion.
            If Not IsDBNull(dr.Item(2)) Then
                ' The day count, weekday, frequency, last date and last folio each keep their
                ' default of zero or the 2000 date when the column is null or empty.
                If Not String.IsNullOrEmpty(dr.Item(2)) Then
                    intDiasClientesMen = CType(dr.Item(2), Integer)
                End If
            End If
            'Obtenemos el dia de facturación
            If Not IsDBNull(dr.Item(3)) Then
                If Not String.IsNullOrEmpty(dr.Item(3)) Then
                    intDiaCliMen = CType(dr.Item(3), Integer)
                End If
            End If
            'Obtenemos la frecuencia en que se emitirán los notas a credito: mensual, quincenal/catorcenal, semanal
            If Not IsDBNull(dr.Item(4)) Then
                If Not String.IsNullOrEmpty(dr.Item(4)) Then
                    'Si el valor obtenido es vacio o un cero(0) quiere decir que se facturara semanalmente.
                    frcCliMen = CType(dr.Item(4), Integer)
                End If
            End If
            'Obtenemos la fecha de la ultima factura
            If Not IsDBNull(dr.Item(5)) Then
                If Not String.IsNullOrEmpty(dr.Item(5)) Then
                    datFechaUltFacturaMensual = CType(dr.Item(5), Date)
                End If
            End If
            'Obtenemos el ultimo tkt facturado
            If Not IsDBNull(dr.Item(6)) Then
                If Not String.IsNullOrEmpty(dr.Item(6)) Then
                    intNumFol = CType(dr.Item(6), Integer)
                End If
            End If
            If Not IsDBNull(dr.Item(7)) AndAlso Not String.IsNullOrEmpty(dr.Item(7)) Then
                strNomCli = dr.Item(7).Trim()
            End If
            pb1Msg = "Analizando cliente " & strCveCliSem & " - " & spd
            If intProg >= PB1.Maximum Then
                intProg = PB1.Maximum
            End If
            ' ReportProgress is only called while the background worker is running, so the same
            ' code can also run outside BGWFacSem.
            If BGWFacSem.IsBusy Then
                'Actualizamos el status de la barra de progreso
                BGWFacSem.ReportProgress(intProg)
            End If
            'Lista los datos del cliente en cuestion
            Dim dtCliCreDat As New DatosClienteCredito
            ' The dtCliCreDat snapshot of the client's schedule is saved back with the new date
            ' and folio only after a successful invoice.
            dtCliCreDat.ClaveRfc = spd
            dtCliCreDat.Cli = strCveCliSem
            dtCliCreDat.Dias = intDiasClientesMen
            dtCliCreDat.Frecuencia = frcCliMen
            dtCliCreDat.DoW = intDiaCliMen
            dtCliCreDat.UltimaFactura = datFechaUltFacturaMensual
            dtCliCreDat.UltimoFolio = intNumFol
            ' Whole days from the last invoice to today; a last invoice 10 days ago gives 10.
            intDiasUltimaFac = (Today - datFechaUltFacturaMensual.Date).Days
            Dim ahora As Date = Date.Now
            ' A manual date range forces case 4 for every client, ignoring each client's own
            ' frequency and weekday.
            If mRangoFechaSem = True Then
                frcCliMen = 4
            End If
            ' Each case either skips the client for today or sets a window that ends on or before
            ' yesterday; frequencies outside 0 to 4 are skipped.
            Select Case frcCliMen
                Case 0
                    'Facturacion semanal
                    metEnvFac = "semanal"
                    ' Weekly clients are billed only on their weekday. A Wednesday run covers the
                    ' previous Wednesday through Tuesday, seven days in all.
                    If intDiaCliMen <> intDow Then Continue For
                    fechaIniClienteSem = ahora.Date.AddDays(-7).Date
                    fechaFinClienteSem = ahora.Date.AddDays(-1).Date
                Case 1
                    'Facturacion catorcenal - quincenal
                    metEnvFac = "quincenal"
                    ' Half-monthly runs happen only on the 16th, which bills the 1st to the 15th,
                    ' and on the 1st, which bills the 16th to the last day of the previous month.
                    ' Any other day skips the client.
                    If ahora.Day = 16 Then
                        fechaIniClienteSem = New Date(ahora.Year, ahora.Month, 1)
                        fechaFinClienteSem = New Date(ahora.Year, ahora.Month, 15)
                    ElseIf ahora.Day = 1 Then
                        ' On the 1st, when the previous month has 30 days, the window is that
                        ' month's 16th to 30th; DaysInMonth also handles February and leap years.
                        Dim ahoraMenos1mes = ahora.AddMonths(-1)
                        fechaIniClienteSem = New Date(ahoraMenos1mes.Year, ahoraMenos1mes.Month, 16)
                        fechaFinClienteSem = New Date(ahoraMenos1mes.Year, ahoraMenos1mes.Month,
                                                      Date.DaysInMonth(ahoraMenos1mes.Year, ahoraMenos1mes.Month))
                    Else
                        Continue For
                    End If

                Case 2
                    'Facturacion Mensual
                    metEnvFac = "mensual"
                    ' Monthly clients run only on the 1st and cover the whole previous month; in
                    ' January, AddMonths(-1) rolls back to December of the previous year.
                    If ahora.Day <> 1 Then Continue For
                    Dim ahoraMenos1mes = ahora.AddMonths(-1)
                    fechaIniClienteSem = New Date(ahoraMenos1mes.Year, ahoraMenos1mes.Month, 1)
                    fechaFinClienteSem = New Date(ahoraMenos1mes.Year, ahoraMenos1mes.Month,
                                                   Date.DaysInMonth(ahoraMenos1mes.Year, ahoraMenos1mes.Month))
                Case 3
                    'Facturacion cada tal cantidad de dias
                    metEnvFac = "de " & intDiasClientesMen.ToString & " dias"
                    If String.IsNullOrEmpty(datFechaUltFacturaMensual) Then Continue For
                    ' A client billed every N days is billed only once more than N days have
                    ' passed. With N = 7 and the last invoice 8 days ago, the window runs from 7
                    ' days ago through yesterday.
                    If Not intDiasUltimaFac > intDiasClientesMen Then Continue For
                    fechaIniClienteSem = ahora.Date.AddDays(-intDiasClientesMen).Date
                    fechaFinClienteSem = ahora.Date.AddDays(-1)

                Case 4
                    'Facturacion de notas a credito al momento, sin limitante de fechas de emision.
                    fechaIniClienteSem = dateSemIni.Date
                    fechaFinClienteSem = dateSemFin.Date
                Case Else
                    'Continuar con el proximo registro
                    Continue For
            End Select
            ' dateSemIni and dateSemFin widen to the earliest start and latest end of all windows
            ' used so far; the first client to reach here seeds them.
            If Not bolSpanIni Then
                bolSpanIni = True
                dateSemIni = fechaIniClienteSem
                dateSemFin = fechaFinClienteSem
            End If
            If fechaIniClienteSem < dateSemIni Then dateSemIni = fechaIniClienteSem
            If fechaFinClienteSem > dateSemFin Then dateSemFin = fechaFinClienteSem
            'Se analiza si se puede facturar o no
            Me.strMsgLog = "Analizando notas del cliente " & strCveCliSem & " - " & strNomCli & " por rango " & metEnvFac & ", del dia " & fechaIniClienteSem.ToString("dd/MM/yyyy") & " al dia " & fechaFinClienteSem.ToString("dd/MM/yyyy")
            lstFacSemMsg.Add(strMsgLog)
            Grabar_ErrLog()
            davPdv = New DataView
            ' Returns the client's credit tickets in the window, with account (aCta), date (aFec),
            ' folio (aFol), sale date (aFecVta) and aCon columns.
            davPdv = Leer_TicketsCreditoV2(strCveCliSem, fechaIniClienteSem, fechaFinClienteSem)
            ' lstFol was just emptied for this client, so in practice this branch is taken when no
            ' tickets were read.
            If (davPdv.Count = 0) AndAlso (lstFol.Count = 0) Then
                Me.strMsgLog = "No se encontraron notas a credito para facturar en la ventas del dia " & fechaIniClienteSem.ToString("dd/MM/yyyy") & " al dia " & fechaFinClienteSem.ToString("dd/MM/yyyy") & " del cliente " & strCveCliSem & " - " & strNomCli & " en el servidor " & mSvrRed & "."
                lstFacSemMsg.Add(strMsgLog)
                Grabar_ErrLog()
            Else
                ' Each ticket is validated and checked line by line; only tickets with no bad
                ' lines reach Registrar_Cta.
                For intM = 0 To davPdv.Count - 1
                    Dim folCred As String = CType(davPdv(intM).Item("aCta"), String)
                    Dim fechTkt As Date = CType(davPdv(intM).Item("aFec"), Date)
                    Dim intFolioVenta As Integer = CType(davPdv(intM).Item("aFol"), Integer)
                    Dim fechaVentaTkt As Date = CType(davPdv(intM).Item("aFecVta"), Date)
                    bolFacSem = False
                    folX = intFolioVenta
                    ' mFolX is the folio padded to six digits, so 42 becomes "000042".
                    mFolX = intFolioVenta.ToString.PadLeft(6, "0")
                    'Validar que el ticket no este previamente facturado desde mismodulo/BdPDVCfd/CFD Sin RFC
                    bolExisteFac = False
                    If Not Valida_Nota() Then
                        Continue For
                    End If
                    intTkt = intFolioVenta
                    'Validamos si el ticket es multiple o no
                    Leer_TktMul()
                    'Aqui se valida que el tkt no este previamente facturado
                    If bolExisteFac = True Then
                        Continue For
                    End If
                    Try
                        ' The client is listed once in lstFacClientesSemanal, however many tickets
                        ' it has; that list's size later becomes the progress maximum.
                        If lstFacClientesSemanal.Contains(strCveCliSem) = False Then
                            'En caso que no exista el cliente en la lista de clientes a facturar, entonces se agrega
                            lstFacClientesSemanal.Add(strCveCliSem)
                        End If
                        ' Any exception here, including a failed conversion of aCon, is swallowed,
                        ' and intPtr keeps whatever value it held before.
                        intPtr = CType(davPdv(intM).Item("aCon"), Integer)
                    Catch ex As Exception

                    End Try
                    davCdx = New DataView
                    ' Reads the item lines of the ticket identified by intPtr and its sale date.
                    davCdx = Leer_CdxFacSemanalV2(intPtr, fechaVentaTkt)

                    For d As Integer = 0 To davCdx.Count - 1
                        datFechaVenta = CType(davCdx(d).Item("aFecVta"), Date)
                        Dim strPlu As String = String.Empty
                        Dim strSku As String = String.Empty
                        Dim strClaveSat As String = String.Empty
                        Dim strClaveUni As String = String.Empty
                        Dim strMsgFacSem1 As String
                        Dim msgFacSem2 As String
                        ' drDataRow is cleared on every line so a catalog row from an earlier line
                        ' cannot fill in this line's SAT keys.
                        drDataRow = Nothing
                        'Se agrega isnull para que en caso de que el valor sea nulo no truene.
                        If Not IsDBNull(davCdx(d).Item("aPlu")) Then
                            strPlu = CType(davCdx(d).Item("aPlu").trim(), String)
                        Else
                            strPlu = String.Empty
                        End If
                        If Not IsDBNull(davCdx(d).Item("aSku")) Then
                            strSku = CType(davCdx(d).Item("aSku").trim(), String)
                        Else
                            strSku = String.Empty
                        End If
                        ' A line with a SKU is looked up in the SKU catalog, otherwise by PLU; a
                        ' miss logs the product, flags the ticket and moves to the next line.
                        If String.IsNullOrEmpty(strSku) Then
                            'Se busca por el plu en el catalogo RFC_PLU de BdRfc
                            If idxRfcPlu.TryGetValue(strPlu, drDataRow) Then
                                'El plu se localizo a traves de un arreglo, linq que sustituyo una funcion sql
                            Else
                                strMsgFacSem1 = "El Plu: " & strPlu & " " & davCdx(d).Item("aNomPluL") & " de C: " & folCred & " F: " & intFolioVenta & "  " & fechTkt.ToString("dd/MM/yyyy") & " no se encuentra en el catalogo de codigos de producto y unidad SAT en BDRfc."
                                lstFacSemMsg.Add(strMsgFacSem1)
                                Me.strMsgLog = strMsgFacSem1
                                Grabar_ErrLog()
                                bolFacSem = True
                                Continue For
                            End If
                        Else
                            'Se busca por el sku en el catalogo RFC_SKU de BdRfc
                            If idxRfcSku.TryGetValue(strSku, drDataRow) Then
                                'Se localizó con suceso el codigo SKU
                            Else
                                msgFacSem2 = "El Sku: " & strSku & " " & davCdx(d).Item("aNomPluL") & " de C: " & folCred & " F: " & intFolioVenta & "  " & fechTkt.ToString("dd/MM/yyyy") & " no se encuentra en el catalogo de codigos de producto y unidad SAT en BDRfc."
                                lstFacSemMsg.Add(msgFacSem2)
                                Me.strMsgLog = msgFacSem2
                                Grabar_ErrLog()
                                bolFacSem = True
                                Continue For
                            End If
                        End If
                        ' Catalog column 2 holds the SAT product key and column 3 the SAT unit
                        ' key; a null leaves the key empty.
                        If Not IsNothing(drDataRow) Then
                            If Not IsDBNull(drDataRow.Item(2)) Then
                                strClaveSat = CType(drDataRow.Item(2), String)
                            End If
                        End If
                        If Not IsNothing(drDataRow) Then
                            If Not IsDBNull(drDataRow.Item(3)) Then
                                strClaveUni = CType(drDataRow.Item(3), String)
                            End If
                        End If
                        ' A missing key flags the ticket and logs which one is missing; when both
                        ' are empty the message reads "No contiene clave ni unidad sat".
                        If String.IsNullOrEmpty(strClaveSat) Or String.IsNullOrEmpty(strClaveUni) Then
                            Dim bolUniSatVa As Boolean = False
                            Dim bolClaSatCamp As Boolean = False
                            Dim strMsgFacSemTmp As String = ""
                            If String.IsNullOrEmpty(strSku) Then
                                strMsgFacSemTmp = "El Plu: " & strPlu & " " & davCdx(d).Item("aNomPluL") & " de C: " & folCred & " F: " & intFolioVenta & "  " & fechTkt.ToString("dd/MM/yyyy") & "."
                            Else
                                strMsgFacSemTmp = "El Sku: " & strSku & " " & davCdx(d).Item("aNomPluL") & " de C: " & folCred & " F: " & intFolioVenta & "  " & fechTkt.ToString("dd/MM/yyyy") & "."
                            End If
                            Dim lstMsgsFacSem As New List(Of String)
                            lstMsgsFacSem.Add(strMsgFacSemTmp)
                            If String.IsNullOrEmpty(strClaveSat) Then bolClaSatCamp = True
                            If String.IsNullOrEmpty(strClaveUni) Then bolUniSatVa = True
                            If bolUniSatVa = True And bolClaSatCamp = True Then
                                lstMsgsFacSem.Add("No contiene clave ni unidad sat")
                            ElseIf bolUniSatVa = True And bolClaSatCamp = False Then
                                lstMsgsFacSem.Add("No contiene unidad sat")
                            ElseIf bolUniSatVa = False And bolClaSatCamp = True Then
                                lstMsgsFacSem.Add("No contiene clave sat")
                            End If
                            Dim strMsg As String = String.Join(" ", lstMsgsFacSem.ToArray())
                            lstFacSemMsg.Add(strMsg)
                            Me.strMsgLog = strMsg
                            Grabar_ErrLog()
                            bolFacSem = True
                        Else
                            ' Valid lines get their short and long descriptions prefixed with "C:
                            ' <account> F: <folio> <dd/MM/yyyy> -- ", so each invoice line names
                            ' its source note.
                            Dim msgCliAho As String = "C: " & folCred & " F: " & intFolioVenta & " " & fechTkt.ToString("dd/MM/yyyy")
                            davCdx(d).Item("aNomPluC") = msgCliAho & " -- " & davCdx(d).Item("aNomPluC")
                            davCdx(d).Item("aNomPluL") = msgCliAho & " -- " & davCdx(d).Item("aNomPluL")
                        End If
                    Next d
                    ' A flagged ticket is left out of the invoice. lstFacSemTickets makes sure the
                    ' exclusion message is written only once per folio, with the RFC and name
                    ' taken from idxCli columns 1 and 7.
                    If bolFacSem = True Then
                        bolFacSem = False
                        'En caso que existieron datos incorrectos entonces no genera factura
                        'Buscamos este folio en la lista de folios analizados
                        If Not lstFacSemTickets.Contains(intFolioVenta) Then
                            Dim strCveCliErrFacSem As String = String.Empty
                            Dim strNomCliErrFacSem As String = String.Empty
                            If idxCli.Count > 0 Then
                                If idxCli.TryGetValue(strCveCliSem, drDataRow) Then
                                    'Se localizó la informacion del cliente en la tabla de clientes de BDRfc
                                    strCveCliErrFacSem = drDataRow(1).trim()
                                    strNomCliErrFacSem = drDataRow(7).trim()
                                End If
                            End If
                            lstFacSemTickets.Add(intFolioVenta)
                            Dim strFacSemMsgTmp As String = "*** La nota C: " & folCred & " F: " & intFolioVenta & "  " & fechTkt.ToString("dd/MM/yyyy") & " contiene productos que tienen informacion incompleta, no se incluye en la facturacion de " & strCveCliErrFacSem & ", " & strNomCliErrFacSem & "."
                            lstFacSemMsg.Add(strFacSemMsgTmp & vbNewLine & vbNewLine)
                            Me.strMsgLog = strFacSemMsgTmp
                            Grabar_ErrLog()
                        End If
                    Else
                        'Actualiza el registro del folio del cardex
                        Registrar_Cta(strCveCliSem)

                    End If
                Next intM

                ' Clients with no registered notes log the "none found" message and go on to the
                ' next client. Otherwise the count message is logged first, and the folio list is
                ' logged just after.
                Dim bolNoHayFoliosS4Fac0 As Boolean = False
                Dim msgSinNotas As String = String.Empty
                If lstFol.Count = 0 Then
                    'Si no se encontraron notas a credito pendientes de facturar en el cliente en cuestion entonces se muestra un mensaje informativo.
                    msgSinNotas = "No se encontraron notas a credito para facturar en la ventas del dia " & fechaIniClienteSem.ToString("dd/MM/yyyy") & " al dia " & fechaFinClienteSem.ToString("dd/MM/yyyy") & " del cliente " & strCveCliSem & " - " & strNomCli & " en el servidor " & mSvrRed & "."
                    bolNoHayFoliosS4Fac0 = True
                Else
                    msgSinNotas = "Se encontraron " & lstFol.Count.ToString & " notas a credito para facturar en la ventas del dia " & fechaIniClienteSem.ToString("dd/MM/yyyy") & " al dia " & fechaFinClienteSem.ToString("dd/MM/yyyy") & " del cliente " & strCveCliSem & " - " & strNomCli & " en el servidor " & mSvrRed & "."
                    Me.strMsgLog = msgSinNotas
                    lstFacSemMsg.Add(msgSinNotas & vbNewLine)
                    Grabar_ErrLog()
                    msgSinNotas = "Folios: " & String.Join(", ", lstFol.ToArray()) & "."
                End If
                If Not String.IsNullOrEmpty(msgSinNotas) Then
                    lstFacSemMsg.Add(msgSinNotas & vbNewLine)
                    Me.strMsgLog = msgSinNotas
                    Grabar_ErrLog()
                End If

                'Si no hay folios disponibles para facturar, entonces continuar con el siguiente cliente
                If bolNoHayFoliosS4Fac0 Then Continue For
                'Recuperar la tabla para clonar el dataView
                Dim dr_acr As DataTable = davCardex.Table
                'Clonar el datatable
                Dim dt_acr As DataTable = dr_acr.Clone
                'Iniciar el recorrido de cada row
                For Each drRow As DataRow In dr_acr.Rows
                    'Clonar los rows de dr hacia dt
                    dt_acr.ImportRow(drRow)
                Next
                Dim dvTmpCardex As New DataView(dt_acr)
                'Lista de los tickets por cliente
                lstTktFacSem = New List(Of Integer)
                Dim ifolCli As Integer
                ifolCli = -1
                PB1.Maximum = lstFacClientesSemanal.Count
                PB1.Value = 0
                pb1Msg = "Generando factura(s) a cliente " & strCveCliSem.ToString.PadLeft(5, "0") & "."
                strMsgLog = pb1Msg
                Grabar_ErrLog()
                If intProg >= PB1.Maximum Then
                    intProg = PB1.Maximum
                End If
                If BGWFacSem.IsBusy Then
                    'Actualizamos el status de la barra de progreso
                    BGWFacSem.ReportProgress(ifolCli)
                End If
                'Inicializamos el ciclo que se encarga de leer los datos de cada sucursal sin facturar
                For ifolSuc As Integer = 1 To 9
                    Dim lstTkts As New List(Of Integer)
                    lstTkts.Clear()
                    ifolCli = ifolCli + 1
                    facSemFol = 0
                    'Indicar que el folio no está timbrado
                    facSemTimb = False
                    'Limpiamos el grid del cardex para mostrar unicamente las notas a credito
                    davCardex.RowFilter = String.Empty
                    davCardex = New DataView(dt_acr)
                    strCreCon = "1"
                    ' For ifolSuc = 3 the filter is "aLoc = '3'"; only locations with matching
                    ' rows open a connection and call Facturar.
                    davCardex.RowFilter = "aLoc = '" & ifolSuc & "'"
                    If davCardex.Count > 0 Then
                        ActualizarGrid(davCardex)
                        Calcula_total()
                        'Abrimos la conexion con la base de datos de facturacion
                        cnnBDRFC2.ConnectionString = modstrcnnBDRFC
                        ' The connection is opened before the Try, so the Finally block closes it
                        ' even when Facturar throws.
                        cnnBDRFC2.Open()
                        Try
                        strCveCli = strCveCliSem
                        ' If the client is missing from idxCli, nothing is invoiced for this
                        ' location and no message is written.
                        If idxCli.TryGetValue(strCveCliSem, drDataRow) Then
                            strRfc = drDataRow(1)
                            txtRfc.Text = strRfc
                            Leer_RfcCliente()
                            ' Mid compares and replaces single characters of mVecRfc in place; a
                            ' "1" at position 53 sets position 13 to "0".
                            If Mid(mVecRfc, 53, 1) = "1" Then
                                'Cambiar el sustituido foraneo de N a 0 por el monolocal
                                Mid(mVecRfc, 13, 1) = "0"
                            End If
                            'Calcular ISR para personas fisicas
                            Calcular_Isr()
                            'Facturamos la informacion del cardex que se asigno anteriormente
                            datFecSel = Date.Now
                            ' Invoice date fields are set from the current moment, so strFecTktG
                            ' holds today as yyyyMMdd.
                            strFecTktG = Format(datFecSel.Date, "yyyyMMdd").ToString
                            strLoc = ifolSuc
                            strLocPdv = ifolSuc
                            ctxtFolio.Text = "0"
                            ctxtFolio.Enabled = False

                            ' Folios are added without duplicates; a ticket with several lines
                            ' still appears once in each list.
                            For d As Integer = 0 To davCardex.Count - 1
                                If Not lstTktFacSem.Contains(CType(davCardex(d).Item("aFol"), Integer)) Then
                                    'Folio de nota pendiente de facturar
                                    lstTktFacSem.Add(CType(davCardex(d).Item("aFol"), Integer))
                                End If
                                If Not lstTkts.Contains(CType(davCardex(d).Item("aFol"), Integer)) Then
                                    lstTkts.Add(CType(davCardex(d).Item("aFol"), Integer))
                                End If
                            Next d
                            Me.pb1Msg = "Generando factura(s) a cliente " & strCveCliSem.ToString.PadLeft(5, "0") & " loc " & ifolSuc & "."
                            If ifolCli >= PB1.Maximum Then
                                ifolCli = PB1.Maximum
                            End If
                            If BGWFacSem.IsBusy Then
                                'Actualizamos el status de la barra de progreso
                                BGWFacSem.ReportProgress(ifolCli)
                            End If
                            ' Facturar reports back through facSemTimb and facSemFol; the invoice
                            ' counts as done only when both are set.
                            Facturar()
                            'Cerramos las conexiones para liberar memoria
                            cnnBDRFC2.Close()
                            cnnBDRFC2.Dispose()
                            Dim msgRfcSuc As String = String.Empty
                            If Not String.IsNullOrEmpty(mStrRfcSuc) Then
                                msgRfcSuc = " de la sucursal: " & mStrRfcSuc
                            End If
                            Dim strMsgFac As String = String.Empty
                            If facSemTimb = True And facSemFol > 0 Then
                                Dim serFacSem As String = mFeSer
                                ' Under CEDIS, a "1" at position 68 of mVecRfc replaces the branch
                                ' series with serieCedisLoc in the recorded label.
                                If (mBolCedisRfc) AndAlso Mid(mVecRfc, 68, 1) = "1" Then
                                    serFacSem = serieCedisLoc
                                End If
                                lstFacturas.Add(serFacSem & " " & facSemFol)

                                ' Manual-range runs leave the stored last date and folio
                                ' untouched, so the schedule, including the elapsed-days check,
                                ' keeps counting from the last scheduled invoice.
                                If frcCliMen <> 4 Then
                                    dtCliCreDat.UltimaFactura = Date.Now
                                    dtCliCreDat.UltimoFolio = facSemFol
                                    Guarda_DatosClientesV2(dtCliCreDat)
                                End If
                                ' Only the tickets of this location are marked with the new
                                ' invoice folio.
                                MarcarTkt(lstTkts, ifolSuc, facSemFol)
                                strMsgFac = "La factura " & serFacSem & " " & facSemFol & " del cliente " & strCveCliSem.ToString.PadLeft(5, "0") & " " & strRfc & msgRfcSuc & " " & mStrRfcSucDescripcion & " localizacion: " & ifolSuc & " se realizo con exito!"
                            Else
                                strMsgFac = "No se pudo realizar la factura del cliente " & strCveCliSem.ToString.PadLeft(5, "0") & " " & strRfc & msgRfcSuc & " " & mStrRfcSucDescripcion & " localizacion: " & ifolSuc & ", revise la bitacora para analizar la causa!"
                            End If
                            lstFacSemMsg.Add(strMsgFac)
                            Me.strMsgLog = strMsgFac
                            Grabar_ErrLog()
                        End If
                        Finally
                            cnnBDRFC2.Close()
                        End Try

                    End If
                Next ifolSuc

            End If
        Next
        ' The closing summary lists every invoice label as "series folio", or says that nothing
        ' was billed.
        Dim msgFacSem = String.Empty

        If lstFacturas.Count = 0 Then
            msgFacSem = "No hay notas a credito o clientes programados a facturar en este dia."
        Else
            msgFacSem = "Se realizaron " & lstFacturas.Count & " factura(s) de notas a credito, factura(s) folio(s): " & String.Join(", ", lstFacturas.ToArray()) & "."
        End If
        lstFacSemMsg.Add(msgFacSem)
        Me.strMsgLog = msgFacSem
        Grabar_ErrLog()
        'Enviar correo con el resumen de la bitacora de facturación
        If (lstFacSemMsg.Count > 0) And mRangoFechaSem = False Then
            pb1Msg = "Enviando correo de finalizacion a " & strEmailFacSemMsg & "."
            strMsgLog = pb1Msg
            Grabar_ErrLog()
            BGWFacSem.ReportProgress(PB1.Maximum)
            SendErrorsLogEmail()
        End If
        ' The sales connection string, the flag and mMet are restored to their values from before
        ' the run.
        modstrcnnBDPdv = strCnnAnt
        bolUseBdPdvVentas = False
        mMet = intMetTmp
    End Sub

End Class
