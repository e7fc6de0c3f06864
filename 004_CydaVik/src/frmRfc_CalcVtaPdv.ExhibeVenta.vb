' Rebuilds the RFC account, discount and tip tables from point-of-sale views, and turns
' accumulated sale totals into the amount slots of modImpIntVta. Most routines pass data through
' form-level fields rather than parameters. A caller sets strCtaP, strDatos, strPtr, strTem or
' strArch, then calls a helper that reads it. Results come back in fields such as davCtaP, decDsc
' and modImpIntVta. Exhibe_CtaP is the shared query runner: it loads the current strCtaP into
' davCtaP before each loop, and PreparaStr quotes every literal placed into the SQL text.
#Region "Imports"
Imports System.Data
Imports System.Data.SqlClient
Imports System.Management
#End Region

Partial Public Class frmRfc_CalcVtaPdv
    Inherits System.Windows.Forms.Form

    Private Sub Registrar_CtasDsc()
        ' cnnBDCta must be open while Borrar_TablasCtaDsc runs, because that helper builds its
        ' command on this connection. The three truncates empty the target tables before the loops
        ' below record new rows.
        cnnBDCta.ConnectionString = modstrcnnBDRFC
        cnnBDCta.Open()
        ' strDatos is the input of Borrar_TablasCtaDsc and is set before each call, so each call
        ' empties one table.
        strDatos = "TRUNCATE TABLE RfcCtaG "
        Call Borrar_TablasCtaDsc()
        strDatos = "TRUNCATE TABLE RfcDscG "
        Call Borrar_TablasCtaDsc()
        strDatos = "TRUNCATE TABLE RfcProG "
        Call Borrar_TablasCtaDsc()
        cnnBDCta.Close()
        cnnBDCta.Dispose()

        cnnBDAvt.ConnectionString = modstrcnnBDRFC
        cnnBDAvt.Open()
        ' VENTAS CLIENTES PAGOS NO
        strCtaP = "SELECT * FROM vwCta " & _
                  "WHERE aStaAbi = " & PreparaStr("1")
        ' Exhibe_CtaP replaces davCtaP with the rows for strCtaP. On a query error it yields an
        ' empty view, so the loop below runs zero times.
        Call Exhibe_CtaP()
        decTotDsc = 0
        For intI = 0 To davCtaP.Count - 1
            Try
                ' Left-pads aCon with zeros to six characters, so 42 becomes "000042" and a null
                ' value becomes "000000". A value longer than six characters gives StrDup a
                ' negative count, which throws and leaves strPtr empty.
                strPtr = StrDup((6 - (Len(davCtaP.Item(intI)("aCon").ToString))), "0") & davCtaP.Item(intI)("aCon").ToString
            Catch ex As Exception
                strPtr = ""
            End Try
            Try
                ' A null aFolTxt makes Trim fail and leaves strFolio empty, which skips the row at
                ' the Grabar_Cta check.
                strFolio = davCtaP.Item(intI)("aFolTxt").Trim
            Catch ex As Exception
                strFolio = ""
            End Try
            Try
                decCar = CDec(davCtaP.Item(intI)("aVtaTot"))
            Catch ex As Exception
                decCar = 0
            End Try
            Try
                decIva = CDec(davCtaP.Item(intI)("aIva"))
            Catch ex As Exception
                decIva = 0
            End Try
            ' Rows without a folio are skipped. The fields set above hold this row's values when
            ' Grabar_Cta is called.
            If strFolio <> "" Then Call Grabar_Cta()
        Next
        ' VENTAS CLIENTES CON PAGOS NO ACEPTADOS
        strCtaP = "SELECT * FROM vwPag " & _
                  "WHERE SUBSTRING(aPlu, 1, 2) = " & PreparaStr("94")
        Call Exhibe_CtaP()
        ' cnnBDDsc is opened once for the whole loop because Leer_Dsc runs its reader on it for
        ' each row and does not open it itself.
        cnnBDDsc.ConnectionString = modstrcnnBDPdv2
        cnnBDDsc.Open()
        For intI = 0 To davCtaP.Count - 1
            Try
                strPtr = StrDup((6 - (Len(davCtaP.Item(intI)("aPtr").ToString))), "0") & davCtaP.Item(intI)("aPtr").ToString
            Catch ex As Exception
                strPtr = ""
            End Try
            ' When modIvaIncluido is "1" the row's own aImp is used. Otherwise the amount comes
            ' from the PdvCta row matching the padded strPtr.
            If modIvaIncluido = "1" Then
                Try
                    decCar = CDec(davCtaP.Item(intI)("aImp"))
                Catch ex As Exception
                    decCar = 0
                End Try
            Else
                Call Leer_Dsc()
                decCar = decDsc
            End If
            ' Unlike the first loop, every row is recorded here, even when strPtr is empty or the
            ' amount is zero.
            Call Grabar_Dsc()
        Next
        cnnBDDsc.Close() : cnnBDDsc.Dispose()
        ' VENTAS PROPINAS PAGOS NO ACEPTADOS - BILLETERA ELECTRÓNICA
        strCtaP = "SELECT * FROM vwPag " & _
                  "WHERE aPro > " & PreparaStr(0)
        ' PreparaStr(0) turns the number into the quoted literal '0'.
        Call Exhibe_CtaP()
        For intI = 0 To davCtaP.Count - 1
            Try
                strPtr = StrDup((6 - (Len(davCtaP.Item(intI)("aPtr").ToString))), "0") & davCtaP.Item(intI)("aPtr").ToString
            Catch ex As Exception
                strPtr = ""
            End Try
            Try
                decPro = CDec(davCtaP.Item(intI)("aPro"))
            Catch ex As Exception
                decPro = 0
            End Try
            Call Grabar_Pro()
        Next
        cnnBDAvt.Close() : cnnBDAvt.Dispose()
        PBar1.Visible = False
    End Sub

    ' ------------------------------------------------
    '  Lee el descuento en Pdvctas 
    ' ------------------------------------------------
    Private Sub Leer_Dsc()
        Try
            decDsc = 0
            strDsc = "SELECT * FROM PdvCta " & _
                     "WHERE PdvCta_Con = " & PreparaStr(strPtr)
            ' Only cmdDsc is executed. Its reader is closed in Finally so that the next row can
            ' open a new reader on the same connection.
            cmdDsc = New SqlCommand(strDsc, cnnBDDsc)
            dapDsc.SelectCommand = New SqlCommand(strDsc, cnnBDDsc)
            darDsc = cmdDsc.ExecuteReader
            If darDsc.HasRows Then
                If darDsc.Read Then
                    Try
                        ' Reads the value by position (ordinal 28), so the column order of PdvCta
                        ' decides which value is taken. A null or non-decimal value gives 0.
                        decDsc = darDsc.GetDecimal(28)
                    Catch ex As Exception
                        decDsc = 0
                    End Try
                End If
            End If
        Catch ex As Exception
            Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cmdDsc.Dispose()
            dapDsc.Dispose()
            If darDsc IsNot Nothing Then darDsc.Close()
        End Try
    End Sub

    ' ------------------------------------------------
    '  Exhibe la venta
    ' ------------------------------------------------
    Private Sub Exhibe_CtaP()
        Try
            bolError = False
            ' The connection string is set on every call because the connection is disposed in
            ' Finally and opened again on the next call.
            cnnBDCtaP.ConnectionString = modstrcnnBDPdv2
            cnnBDCtaP.Open()
            dapCtaP.SelectCommand = New SqlCommand(strCtaP, cnnBDCtaP)
            dasCtaP = New DataSet
            dapCtaP.Fill(dasCtaP, "tabCtaP")
            datCtaP = dasCtaP.Tables("tabCtaP")
            If dasCtaP Is Nothing = False Then
                davCtaP = New DataView
                davCtaP = dasCtaP.Tables("tabCtaP").DefaultView
            End If
        Catch ex As Exception
            bolError = True
            ' On failure callers still get a usable, empty view, so their Count-based loops do
            ' nothing. bolError tells them the query failed.
            davCtaP = New DataView(New DataTable("tabCtaP"))
        Finally
            ' The rows stay readable through davCtaP after the adapter and connection close, since
            ' Fill copied them into memory.
            dapCtaP.Dispose() : dasCtaP.Dispose()
            cnnBDCtaP.Close() : cnnBDCtaP.Dispose()
        End Try
    End Sub

    Private Sub Obtener_nombres_supercategorias()
        strCtaP = "SELECT * FROM vwPlu " & _
                  "WHERE LEN(aCve) = " & PreparaStr(1) & " " & _
                  "AND NOT SUBSTRING(aCve, 1, 1) = " & PreparaStr(9)
        Call Exhibe_CtaP()
        For intI = 0 To davCtaP.Count - 1
            Try
                ' A key such as "3" gives intK = 3 and stores that row's aNomL in strSupT(3). The
                ' query limits keys to one character other than "9"; a non-numeric key throws and
                ' becomes 0, and like "0" it is skipped.
                intK = davCtaP.Item(intI)("aCve").Trim
            Catch ex As Exception
                intK = 0
            End Try
            If intK > 0 Then
                Try
                    strSupT(intK) = davCtaP.Item(intI)("aNomL")
                Catch ex As Exception
                    strSupT(intK) = ""
                End Try
            End If
        Next
    End Sub

    ' ------------------------------------------------
    '  Borrar_Tablas en la db de la caja
    ' ------------------------------------------------
    Private Sub Borrar_TablasCtaDsc()
        Try
            ' The statement is attached as the adapter's DeleteCommand on cnnBDCta before
            ' Actualiza_Datos is called, so the caller must have opened that connection.
            dapDatos.DeleteCommand = New SqlCommand(strDatos, cnnBDCta)
            Call Actualiza_Datos()
        Catch ex As Exception
            Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            dapDatos.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------
    '  Limpia y prepara la exhibición de las barras de progreso
    ' ------------------------------------------------
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        ' intMax must be set before this call, because it becomes the bar's upper limit.
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub

    ' ------------------------------------------------
    '  Conversión de una base 40 a una base 10
    ' ------------------------------------------------
    Private Sub Convertir_Base40_a_Base10()
        ' Each of the four characters of strB40 becomes a digit by subtracting the code of "0",
        ' most significant first. For "0112" the digits are 0, 1, 1, 2, giving 1*1600 + 1*40 + 2 =
        ' 1642, padded to "001642".
        decP4 = Asc(Mid(strB40, 1, 1)) - 48
        decP3 = Asc(Mid(strB40, 2, 1)) - 48
        decP2 = Asc(Mid(strB40, 3, 1)) - 48
        decP1 = Asc(Mid(strB40, 4, 1)) - 48
        decB10 = (decP1 * 1) + (decP2 * 40) + (decP3 * 40 * 40) + (decP4 * 40 * 40 * 40)
        strB10 = CStr(decB10)
        strB10 = StrDup((6 - (Len(strB10))), "0") & strB10
    End Sub

    ' ------------------------------------------------
    '  Exhibe la venta
    ' ------------------------------------------------
    Private Sub Exhibe_venta()
        ' A zero total resets the calculation fields and only shows a message. No slot of
        ' modImpIntVta is written.
        If decTotal = 0 Then
            Call Inicia_camposCalcular()
            strMensaje = "No tiene venta registrada "
            Logger.Show(strMensaje, "Calc Vta Pdv", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' decIvaPor is used as a fraction: with 0.16, a gross amount of 116 gives a net of 116
            ' / 1.16 = 100.
            decTotalIva = decTotal + decIva
            ' Slots 1 to 8 get each supercategory total without VAT, slot 9 the whole sale and
            ' slots 10 to 14 the five decTip amounts, all by the same division.
            For intI = 1 To 8
                If decTotalSup(intI) <> 0 Then
                    modImpIntVta(intI) = decTotalSup(intI) / (1 + decIvaPor)
                Else
                    modImpIntVta(intI) = 0
                End If
            Next
            If decTotal <> 0 Then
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
            ' With modIva "1" the VAT is extracted from the gross total (116 - 100 = 16) and
            ' replaces the incoming decIva. Otherwise decIva is used as it is.
            If modIva = "1" Then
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
            ' Slot 16 is the net total plus VAT; with modIva "1" that restores the gross decTotal.
            decTem = decTem + decTem2
            If decTem <> 0 Then
                modImpIntVta(16) = decTem
            Else
                modImpIntVta(16) = 0
            End If
            decIva97 = 0
            ' Payments 1 to 9 go unchanged to slots 17 to 25, except payment 7 in slot 23. That
            ' one is stored as its absolute value without VAT, and its VAT goes to decIva97 and
            ' slot 27. decPagos is added to here but not zeroed, so its starting value comes from
            ' the caller.
            For intI = 1 To 9
                intJ = intI + 16
                If decTotalPago(intI) <> 0 Then
                    modImpIntVta(intJ) = decTotalPago(intI)
                    If intJ = 23 Then
                        modImpIntVta(intJ) = Math.Abs(decTotalPago(intI)) / (1 + decIvaPor)
                        decIva97 = Math.Abs(decTotalPago(intI) - (decTotalPago(intI) / (1 + decIvaPor)))
                    End If
                Else
                    modImpIntVta(intJ) = 0
                End If
                decPagos = decPagos + decTotalPago(intI)
            Next
            If decPropina <> 0 Then
                modImpIntVta(26) = decPropina
            Else
                modImpIntVta(26) = 0
            End If
            modImpIntVta(27) = decIva97
            ' Slot 28 is payment 1 plus change minus tip; slot 29 also adds payments 2 and 8.
            If decTotalPago(1) + decCambio - decPropina <> 0 Then
                modImpIntVta(28) = decTotalPago(1) + decCambio - decPropina
            Else
                modImpIntVta(28) = 0
            End If
            If decTotalPago(1) + decCambio + decTotalPago(2) - decPropina + decTotalPago(8) <> 0 Then
                modImpIntVta(29) = decTotalPago(1) + decCambio + decTotalPago(2) - decPropina + decTotalPago(8)
            Else
                modImpIntVta(29) = 0
            End If
            ' When modIva is not "1", modDecIva is read as a percentage. With 16, a payment of 116
            ' gives 116 / 1.16 = 100 net in slot 30 and 16 of VAT in slot 31.
            If decTotalPago(4) <> 0 Then
                If modIva = "1" Then
                    modImpIntVta(30) = decTotalPago(4) / (1 + decIvaPor)
                Else
                    modImpIntVta(30) = decTotalPago(4) / (1 + (modDecIva / 100))
                End If
            Else
                modImpIntVta(30) = 0
            End If
            If modIva = "1" Then
                decTem = decTotalPago(4) - (decTotalPago(4) / (1 + decIvaPor))
            Else
                decTem = decTotalPago(4) - (decTotalPago(4) / (1 + (modDecIva / 100)))
            End If
            If decTem <> 0 Then
                modImpIntVta(31) = decTem
            Else
                modImpIntVta(31) = 0
            End If
            ' Slot 32 is the sale minus payment 3, and slot 33 is payment 3 itself.
            If decTotal - decTotalPago(3) <> 0 Then
                modImpIntVta(32) = decTotal - decTotalPago(3)
            Else
                modImpIntVta(32) = 0
            End If
            If decTotalPago(3) <> 0 Then
                modImpIntVta(33) = decTotalPago(3)
            Else
                modImpIntVta(33) = 0
            End If
            ' For slots 34 and 35 the two modes differ: modIva "1" extracts VAT already inside the
            ' amount, while the other mode adds the percentage on top. An amount of 100 at 16
            ' gives 13.7931 in the first mode and 16 in the second.
            If modIva = "1" Then
                decTem = modImpIntVta(32) - (modImpIntVta(32) / (1 + decIvaPor))
            Else
                decTem = modImpIntVta(32) * (modDecIva / 100)
            End If
            If decTem <> 0 Then
                modImpIntVta(34) = decTem
            Else
                modImpIntVta(34) = 0
            End If
            If modIva = "1" Then
                decTem = modImpIntVta(33) - (modImpIntVta(33) / (1 + decIvaPor))
            Else
                decTem = modImpIntVta(33) * (modDecIva / 100)
            End If
            If decTem <> 0 Then
                modImpIntVta(35) = decTem
            Else
                modImpIntVta(35) = 0
            End If
        End If
    End Sub

    ' ------------------------------------------------
    '  Redondea a 4 decimales los totales de los pagos
    ' ------------------------------------------------
    Private Sub Redondear()
        ' Math.Round with a digit count rounds midpoints to even, so 1.23445 becomes 1.2344. Only
        ' these totals are rounded; the other payments and decTotalSup keep full precision.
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

    ' ------------------------------------------------
    '  Respalda la venta anterior
    ' ------------------------------------------------
    Private Sub Respalda_ventaAnterior()
        ' ChDir changes the process's current directory, so the relative names below resolve
        ' inside mstrPathRfc and the copies land beside the originals with a "VA" prefix.
        ChDir(mstrPathRfc)
        ' Each copy has its own Try, so a missing or locked file silently skips only that copy.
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
            FileCopy(strPluToCsv, "VA" & strPluToCsv)
        Catch ex As Exception
        End Try
    End Sub

    ' ------------------------------------------------
    '  Mensajes
    ' ------------------------------------------------
    Private Sub Exhibe_mensaje()
        ' Only code 1 is handled; any other intMensaje shows nothing and leaves Respuesta as it
        ' was.
        Select Case intMensaje
            Case 1
                Respuesta = Logger.Show("Esta fecha de venta ya fué registrada." & Chr(13) & _
                                        "Desea volver a calcular la póliza?.", "Aviso!", _
                                         MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        End Select
    End Sub

    ' ------------------------------------------------
    '  Inicializa las variables de las cuentas y pagos
    ' ------------------------------------------------
    Private Sub Inicializar_variables()
        ' Index 0 of each array is left untouched. The arrays must reach index 9 for decTotalPago
        ' and decTotalLoc, index 8 for decTotalSup and decSupP, and index 55 for PluI and
        ' modImpIntVta.
        For intI = 1 To 9
            decTotalPago(intI) = 0
            decTotalLoc(intI) = 0
        Next
        For intI = 1 To 8
            decTotalSup(intI) = 0
            decSupP(intI) = 0
        Next
        For intI = 1 To 55
            PluI(intI) = 0
            modImpIntVta(intI) = 0
        Next
    End Sub

    ' ------------------------------------------------
    '  Exhibe el rango de fechas que puede seleccionarse
    ' ------------------------------------------------
    Private Sub Rango_Fecha()
        ' Any error, such as a modDia that does not exist in the operating month, stops the
        ' remaining steps without a message.
        Try
            ' Only when the operating year and month are the current ones is the limit today.
            ' Otherwise the last allowed day is modDia of the operating month, and the first day
            ' of that month is selected.
            If Val(modAno) = Val(Today.Year.ToString) Then
                If Val(Today.Month.ToString) = Val(modMesOpe) Then
                    dtpFecha.MaxDate = Today.Date
                    ' The limit is set to 23:59:59 so that the whole last day stays selectable.
                    dtpFecha.MaxDate = New DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day, 23, 59, 59)
                    dtpFecha.Text = Today.ToString
                Else
                    dtpFecha.MaxDate = New DateTime(CInt(modAno), Val(modMesOpe), modDia, 23, 59, 59)
                    dtpFecha.Text = New DateTime(CInt(modAno), Val(modMesOpe), 1, 23, 59, 59).ToShortDateString
                End If
            Else
                dtpFecha.MaxDate = New DateTime(CInt(modAno), Val(modMesOpe), modDia, 23, 59, 59)
                dtpFecha.Text = New DateTime(CInt(modAno), Val(modMesOpe), 1, 23, 59, 59).ToShortDateString
            End If
        Catch ex As Exception
        End Try
    End Sub

    ' ------------------------------------------------
    '  Prepara mensaje
    ' ------------------------------------------------
    Private Function PreparaStr(ByVal strValor As String) As String
        ' A blank value becomes the bare keyword NULL. Anything else is trimmed, has each single
        ' quote doubled and is wrapped in quotes, so a'b becomes 'a''b' and 94 becomes '94'.
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    ' ------------------------------------------------
    '  Prepara mensaje
    ' ------------------------------------------------
    Private Sub Msg_Error()
        ' Fills MsgErr entries 0 to 7 with the validation texts, so the array must hold at least
        ' eight entries.
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub

#Region "Program Temps"

    Private Sub Crear_Temps()
        ' Each value goes to its own file in strPathDocs. strTem and strArch are the inputs
        ' Grabar_Temp reads, so both are set before each call.
        ChDir(strPathDocs)
        ' -----------------------
        strTem = "Temp1.dat" : strArch = modPathSvrSieSqlHtp : Call Grabar_Temp()
        ' -----------------------
        strTem = "Temp2.dat" : strArch = modPathCarpPcHtp : Call Grabar_Temp()
        ' -----------------------
        strTem = "Temp3.dat" : strArch = modPathCarpSvrSieHtp : Call Grabar_Temp()
        ' -----------------------
        strTem = "Temp4.dat" : strArch = modArchHtp : Call Grabar_Temp()
        ' -----------------------
        strTem = "Temp5.dat" : strArch = modTitHtp : Call Grabar_Temp()
    End Sub

    Private Sub Grabar_Temp()
        ' Deleting first leaves the file holding only the new record; a missing file throws and is
        ' ignored.
        Try : Kill(strTem) : Catch ex As Exception : End Try
        strRegTem.RegTem = strArch
        Try
            ' Opens file number 1 for random access with 128-byte records, and FilePut without a
            ' record number writes the first record. Failures are ignored, and file number 1 must
            ' not already be open elsewhere.
            FileOpen(1, strTem, OpenMode.Random, , , 128)
            FilePut(1, strRegTem)
            FileClose(1)
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
