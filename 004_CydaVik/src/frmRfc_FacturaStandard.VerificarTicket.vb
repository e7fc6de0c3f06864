' Finds a sales ticket by its folio (mFolX) so it can be invoiced, and loads that ticket's data.
' Verificar_Ticket picks one of two sources from a flag character in mVecRfc: an order queue file,
' or a per-day sales database read by Leer_FacturaPdv. It tries up to three stages in turn: live
' data for today or yesterday, the backup for the chosen date, then the backup for the day before.
' It stops at the first stage that sets bolExisteFolio. For the file source, Buscar_Folio uses
' Leer_Order to find the folio, then opens connections, builds empty tables through the Leer_
' methods, and writes the account in Registrar_Cuenta. The methods pass state through shared form
' fields, and each file reader opens and closes file number 1 itself, so no two readers may run at
' the same time.
Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

#Region " Codigo generado por el Diseñador de Windows Forms "

#End Region

    Private Sub Verificar_Ticket()
        ' Character 53 of mVecRfc chooses the source: any value other than "1" searches the order
        ' queue file, and "1" searches the restored sales database.
        If Mid(mVecRfc, 53, 1) <> "1" Then 'Obtener Ventas del Sistema Standard
            ' The backup name uses a month-day-year layout ("BK" + MMddyyyy + ".zip").
            ' Instalar_Venta in stages 2 and 3 reads it through this shared field.
            strBKmmddaaaa = "BK" & Format(dtpFecOpe.Value.Date, "MMddyyyy") & ".zip"
            For intVez = 1 To 3
                Select Case intVez
                    Case 1
                        ' The live queue file is copied only when the chosen date is today or
                        ' yesterday. For older dates the flag is cleared without copying, so the
                        ' existence check below decides whether an order1.que already in
                        ' mstrPathRfc gets searched.
                        If dtpFecOpe.Value.Date = Today.Date Or dtpFecOpe.Value.Date = Today.Date.AddDays(-1) Then
                            Try
                                ' An empty mSvrRed means the POS folder on the drive of the
                                ' current directory (the first two characters, such as "C:").
                                ' Otherwise the path is a share on that server.
                                If mSvrRed = "" Then
                                    strFue = Mid(CurDir(), 1, 2) & "\pos\order.que"
                                Else
                                    strFue = "\\" & mSvrRed & "\c\pos\order.que"
                                End If
                                strDes = mstrPathRfc & "\order1.que"
                                ' If the copy fails, for example because the source is missing or
                                ' the server can't be reached, bolErrTransf is set. Stage 1 then
                                ' skips the search and the loop goes on to stage 2.
                                FileCopy(strFue, strDes)
                                bolErrTransf = False
                            Catch ex As Exception
                                bolErrTransf = True
                            End Try
                        Else
                            bolErrTransf = False
                        End If
                        If bolErrTransf = False Then
                            strDes = mstrPathRfc & "\order1.que"
                            If IO.File.Exists(strDes) Then
                                Buscar_Folio()
                                If bolExisteFolio = True Then
                                    Exit Sub
                                End If
                            End If
                        End If
                    Case 2
                        ' Stage 2 installs the sales for the chosen date. If Instalar_Venta
                        ' reports a transfer error, the whole method returns without trying the
                        ' previous day.
                        Instalar_Venta()
                        If bolErrTransf = True Then
                            Exit Sub
                        End If
                        Buscar_Folio()
                        If bolExisteFolio = True Then
                            Exit Sub
                        End If
                    Case 3
                        ' Stage 3 moves the date picker itself back one day, so the form shows the
                        ' earlier date after the method returns. Here Buscar_Folio runs whatever
                        ' value bolErrTransf holds.
                        dtpFecOpe.Value = dtpFecOpe.Value.Date.AddDays(-1)
                        strBKmmddaaaa = "BK" & dtpFecOpe.Value.Date.Month.ToString.PadLeft(2, "0"c) & dtpFecOpe.Value.Date.Day.ToString.PadLeft(2, "0"c) & dtpFecOpe.Value.Date.Year.ToString & ".zip"
                        Instalar_Venta()
                        Buscar_Folio()
                        If bolExisteFolio = True Then
                            Exit Sub
                        End If
                End Select
            Next
        Else ' Obtener Ventas en Res
            ' Every path starts with the drive of the current directory. Leer_Order calls ChDir,
            ' so an earlier search can change which drive this is. Each path is kept in a
            ' backslash form and a forward-slash form.
            modPathVenta = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
            modPathVenta2 = "/SierraBDBak/Pdv"
            modPathVentaStd = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
            modPathVentaStd2 = "/SierraBDBak/Pdv"
            modPathVentaRes = Mid(CurDir, 1, 2) & "\JalsaRo\BDBak"
            modPathVentaRes2 = "/JalsaRo/BDBak"
            ' strFechaBk is in yyyyMMdd form. It is used in the backup name BKyyyyMMdd.zip and in
            ' the dated catalog name BDPdv + yyyyMMdd.
            strFechaBk = CStr(dtpFecOpe.Value.Year) & Format(dtpFecOpe.Value.Month, "00") & Format(dtpFecOpe.Value.Day, "00")
            datFecTkt = dtpFecOpe.Value.Date
            modAno = CStr(dtpFecOpe.Value.Year)
            strBKaaaammdd = "BK" & strFechaBk & ".zip"
            strFechaG = Format(dtpFecOpe.Value.Date, "yyyyMMdd")
            strBDPdv = "BDPdv"
            ' modstrcnnBDPdv points at the live catalog on mInstPdv, and modstrcnnBDPdv2 points at
            ' the dated catalog on mInstLoc. Leer_FacturaPdv reads whichever string is currently
            ' in modstrcnnBDPdv.
            modstrcnnBDPdv = "Data Source=" & mInstPdv & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDPdv & ";POOLING=FALSE"
            modstrcnnBDPdv2 = "Data Source=" & mInstLoc & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv" & strFechaBk & ";POOLING=FALSE"
            strBKmmddaaaa = "BK" & Format(dtpFecOpe.Value.Date, "MMddyyyy") & ".zip"
            For intVez = 1 To 3
                Select Case intVez
                    Case 1
                        ' Stage 1 reads the live catalog only for today or yesterday. A hit here
                        ' uses Exit Sub, so Borrar_archivosPdv is skipped on this path only.
                        If dtpFecOpe.Value.Date = Today.Date Or dtpFecOpe.Value.Date = Today.Date.AddDays(-1) Then
                            Leer_FacturaPdv()
                            If bolExisteFolio = True Then
                                Exit Sub
                            End If
                        End If
                    Case 2
                        ' Unlike the file branch, an error or a hit leaves with Exit For, so
                        ' Borrar_archivosPdv still runs afterwards.
                        Instalar_VentaPdv()
                        If bolErrTransf = True Then
                            Exit For
                        End If
                        ' Leer_FacturaPdv always reads modstrcnnBDPdv, so that field is pointed at
                        ' the dated catalog for this one call and then set back. Later code that
                        ' expects the live catalog depends on this restore.
                        strCnnAnt = modstrcnnBDPdv
                        modstrcnnBDPdv = modstrcnnBDPdv2
                        Leer_FacturaPdv()
                        modstrcnnBDPdv = strCnnAnt
                        If bolExisteFolio = True Then
                            Exit For
                        End If
                    Case 3
                        ' Stage 3 moves datFecTkt back one day and leaves the date picker
                        ' unchanged. The catalog name below is rebuilt from datFecTkt, so the read
                        ' targets BDPdv for the previous day.
                        datFecTkt = datFecTkt.Date.AddDays(-1)
                        Instalar_VentaPdv()
                        If bolErrTransf = True Then
                            Exit For
                        End If
                        strCnnAnt = modstrcnnBDPdv
                        strFechaBk = CStr(datFecTkt.Year) & Format(datFecTkt.Month, "00") & Format(datFecTkt.Day, "00")
                        modstrcnnBDPdv2 = "Data Source=" & mInstLoc & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv" & strFechaBk & ";POOLING=FALSE"
                        strCnnAnt = modstrcnnBDPdv
                        modstrcnnBDPdv = modstrcnnBDPdv2
                        Leer_FacturaPdv()
                        modstrcnnBDPdv = strCnnAnt
                        If bolExisteFolio = True Then
                            Exit For
                        End If
                End Select
            Next
            ' Runs after the loop, whether it ended on a hit, on a transfer error, or after all
            ' three stages.
            Borrar_archivosPdv()
        End If
    End Sub

    ''' <summary>
    ''' Goes further only when Leer_Order finds the folio. It then opens seven connections that
    ''' share one connection string with a 5-second timeout, loads the empty tables, and writes the
    ''' account and its transactions. The Finally block closes and disposes every connection, even
    ''' when an open or a read throws. The exception itself still reaches the caller.
    ''' </summary>
    Private Sub Buscar_Folio()
        Leer_Order()
        If bolExisteFolio = True Then
            Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()
            cnnBDCta.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDCta.Open()
            cnnBDCdx.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDCdx.Open()
            cnnBDPag.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDPag.Open()
            cnnBDDsc.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDDsc.Open()
            cnnBDPro.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDPro.Open()
            cnnBDMpa.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDMpa.Open()

            Leer_Fecha()
            Leer_Cta()
            ' strCdx is set here because Leer_Cdx takes its query from this field. Each of these
            ' queries selects a single constant row with no FROM clause: '' gives a text column,
            ' 0.00 gives a decimal column, and the aliases fix the column names.
            strCdx = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, 0.00 AS aCan, 0.00 AS aUni, 0.00 AS aUniNet, '' AS aUnd, '' AS aReg, '' AS aCar "
            Leer_Cdx()
            Leer_Pag()
            Leer_Dsc()
            Leer_Pro()

            ' The account is recorded before its transactions.
            Registrar_Cuenta()
            Registrar_Transacciones()

            Finally
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
            cnnBDCta.Close()
            cnnBDCta.Dispose()
            cnnBDCdx.Close()
            cnnBDCdx.Dispose()
            cnnBDPag.Close()
            cnnBDPag.Dispose()
            cnnBDDsc.Close()
            cnnBDDsc.Dispose()
            cnnBDPro.Close()
            cnnBDPro.Dispose()
            cnnBDMpa.Close()
            cnnBDMpa.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Scans the queue file for the sale whose folio matches mFolX. It sets bolExisteFolio, the
    ''' account pointer, the locality and decTotal. The ChDir makes a relative strOrder1 resolve
    ''' under mPathRfc, and it also changes the drive that CurDir returns.
    ''' </summary>
    Private Sub Leer_Order()
        ChDir(mPathRfc)
        Try
            ' If the file can't be opened, the folio counts as not found.
            FileOpen(1, strOrder1, OpenMode.Input)
        Catch ex As Exception
            bolExisteFolio = False
            Exit Sub
        End Try
        ' Totals and pointers are reset so that nothing from an earlier ticket is carried into
        ' this one.
        bolExiste = False
        decPropTotX = 0
        decTotal = 0                 'Inicio para cada ticket de venta
        decTotIvaX = 0
        strPtrCtaY = ""
        strLoc = "1"
        Do Until EOF(1)
            strLinea = LineInput(1)
            ' Only records with "0" at column 9 are examined.
            Select Case Mid(strLinea, 9, 1)
                Case "0"
                    Try
                        ' Columns 46 to 53 hold the subtotal. A non-numeric value becomes 0, and
                        ' records with an amount of zero or less are skipped.
                        decExtX = CDec(Mid(strLinea, 46, 8))
                    Catch ex As Exception
                        decExtX = 0
                    End Try
                    If decExtX > 0 Then
                        Try
                            decTotIvaX = CDec(Mid(strLinea, 54, 8))
                        Catch ex As Exception
                            decTotIvaX = 0
                        End Try
                        ' The four characters at column 95 are converted by
                        ' Convertir_Base40_a_Base10 into strB10. If the conversion throws, strB10
                        ' keeps the value from the previous conversion.
                        strB40 = Mid(strLinea, 95, 4)
                        Try
                            Convertir_Base40_a_Base10()
                        Catch ex As Exception
                        End Try
                        ' "000000" means the record carries no folio, so it is ignored.
                        If strB10 <> "000000" Then
                            strFolio = strB10
                            ' Val compares the folios as numbers, so leading zeros don't matter:
                            ' "000123" matches "123".
                            If Val(strFolio) = Val(mFolX) Then
                                If decExtX > 0 Then
                                    ' A "p" at column 122 excludes the record, and the scan
                                    ' continues with the next line.
                                    If Mid(strLinea, 122, 1) <> "p" Then
                                        strPtrUlt = Mid(strLinea, 117, 5)
                                        ' The account pointer is the character at column 16
                                        ' followed by the first four characters. For example, "A"
                                        ' and "0012" give "A0012".
                                        strPtrCtaX = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                                        strPtrCtaY = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                                        strLoc = Mid(strLinea, 111, 1)
                                        ' The locality digit comes from column 111. A blank or
                                        ' zero (Val gives 0) becomes 1, and the value then selects
                                        ' the item in cmbLoc.
                                        If Val(strLoc) < 1 Then strLoc = "1"
                                        cmbLoc.SelectedIndex = CInt(Val(strLoc))
                                        bolExiste = True
                                        bolExisteFolio = True
                                        ' The total is subtotal plus tax, for example 100.00 +
                                        ' 16.00 = 116.00.
                                        decTotal = decExtX + decTotIvaX
                                        Exit Do
                                    End If
                                End If
                            Else
                                ' Each non-matching folio clears the flag. If the file has no
                                ' qualifying record at all, bolExisteFolio keeps whatever value it
                                ' held before.
                                bolExisteFolio = False
                            End If
                        End If
                    End If
            End Select
        Loop
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Reads only the first line. Columns 41 to 46 hold the date as MMddyy, and "20" is put in
    ''' front of the year digits. Non-numeric fields throw; the file is still closed, and the
    ''' exception passes up to Buscar_Folio.
    ''' </summary>
    Private Sub Leer_Fecha()
        FileOpen(1, strOrder1, OpenMode.Input)
        Try
        strLinea = LineInput(1)
        datFecO = DateSerial(CInt("20" & Mid(strLinea, 45, 2)), CInt(Mid(strLinea, 41, 2)), CInt(Mid(strLinea, 43, 2)))
        strFecOG = datFecO.ToShortDateString
        Finally
        FileClose(1)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the placeholder query on cnnBDCta. datCta and davCta keep a reference to the table
    ''' after the DataSet is disposed. Any error is swallowed, leaving those fields as they were
    ''' before.
    ''' </summary>
    Private Sub Leer_Cta()
        Try
            strCta = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, 0.00 AS aSub, 0.00 AS aDsc, 0.00 AS aNet, 0.00 AS aIva, 0.00 AS aTot, 0.00 AS aPro, 0.00 AS aBru, 0.00 AS aSub2, 0.00 AS aDsc2, '' AS aSta, '' AS aMetPag, 0.00 AS aCam "
            dapCta.SelectCommand = New SqlClient.SqlCommand(strCta, cnnBDCta)
            dasCta = New DataSet
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            If dasCta IsNot Nothing Then
                davCta = New DataView
                davCta = dasCta.Tables("tabCta").DefaultView
            End If
        Catch ex As Exception
        Finally
            dapCta.Dispose()
            dasCta.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as Leer_Cta, but the query comes from strCdx, which the caller must set first.
    ''' </summary>
    Private Sub Leer_Cdx()
        Try
            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDCdx)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")
            datCdx = dasCdx.Tables("tabCdx")
            If dasCdx IsNot Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabCdx").DefaultView
            End If
        Catch ex As Exception
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The caller must set strCdx5 and open cnnBDCdx5 before calling. Errors are swallowed.
    ''' </summary>
    Private Sub Leer_Cdx5()
        Try
            dapCdx5.SelectCommand = New SqlClient.SqlCommand(strCdx5, cnnBDCdx5)
            dasCdx5 = New DataSet
            dapCdx5.Fill(dasCdx5, "tabCdx5")
            datCdx5 = dasCdx5.Tables("tabCdx5")
            If dasCdx5 IsNot Nothing Then
                davCdx5 = New DataView
                davCdx5 = dasCdx5.Tables("tabCdx5").DefaultView
            End If
        Catch ex As Exception
        Finally
            dapCdx5.Dispose()
            dasCdx5.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The caller must set strCdx2 and open cnnBDCdx2 before calling. Errors are swallowed.
    ''' </summary>
    Private Sub Leer_Cdx2()
        Try
            dapCdx2.SelectCommand = New SqlClient.SqlCommand(strCdx2, cnnBDCdx2)
            dasCdx2 = New DataSet
            dapCdx2.Fill(dasCdx2, "tabCdx2")
            datCdx2 = dasCdx2.Tables("tabCdx2")
            If dasCdx2 IsNot Nothing Then
                davCdx2 = New DataView
                davCdx2 = dasCdx2.Tables("tabCdx2").DefaultView
            End If
        Catch ex As Exception
        Finally
            dapCdx2.Dispose()
            dasCdx2.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The caller must set strCdxFG and open cnnBDCdxFG before calling. Errors are swallowed.
    ''' </summary>
    Private Sub Leer_CdxFG()
        Try
            dapCdxFG.SelectCommand = New SqlClient.SqlCommand(strCdxFG, cnnBDCdxFG)
            dasCdxFG = New DataSet
            dapCdxFG.Fill(dasCdxFG, "tabCdxFG")
            datCdxFG = dasCdxFG.Tables("tabCdxFG")
            If dasCdxFG IsNot Nothing Then
                davCdxFG = New DataView
                davCdxFG = dasCdxFG.Tables("tabCdxFG").DefaultView
            End If
        Catch ex As Exception
        Finally
            dapCdxFG.Dispose()
            dasCdxFG.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the empty payment table, which has amount, net and payment-method columns.
    ''' </summary>
    Private Sub Leer_Pag()
        Try
            strPag = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, 0.00 AS aImp, '' AS aReg, 0.00 AS aNet, '' AS aMetPag "
            dapPag.SelectCommand = New SqlClient.SqlCommand(strPag, cnnBDPag)
            dasPag = New DataSet
            dapPag.Fill(dasPag, "tabPag")
            datPag = dasPag.Tables("tabPag")
            If dasPag IsNot Nothing Then
                davPag = New DataView
                davPag = dasPag.Tables("tabPag").DefaultView
            End If
        Catch ex As Exception
        Finally
            dapPag.Dispose()
            dasPag.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the empty discount table. Its columns match those of Leer_Pro.
    ''' </summary>
    Private Sub Leer_Dsc()
        Try
            strDsc = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, 0.00 AS aImp, '' AS aReg "
            dapDsc.SelectCommand = New SqlClient.SqlCommand(strDsc, cnnBDDsc)
            dasDsc = New DataSet
            dapDsc.Fill(dasDsc, "tabDsc")
            datDsc = dasDsc.Tables("tabDsc")
            If dasDsc IsNot Nothing Then
                davDsc = New DataView
                davDsc = dasDsc.Tables("tabDsc").DefaultView
            End If
        Catch ex As Exception
        Finally
            dapDsc.Dispose()
            dasDsc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the empty table read through cnnBDPro. It has the same column shape as the discount
    ''' table.
    ''' </summary>
    Private Sub Leer_Pro()
        Try
            strPro = "SELECT '' AS aPtr, '' AS aFol, '' AS aFec, '' AS aPlu, '' AS aDes, 0.00 AS aImp, '' AS aReg "
            dapPro.SelectCommand = New SqlClient.SqlCommand(strPro, cnnBDPro)
            dasPro = New DataSet
            dapPro.Fill(dasPro, "tabPro")
            datPro = dasPro.Tables("tabPro")
            If dasPro IsNot Nothing Then
                davPro = New DataView
                davPro = dasPro.Tables("tabPro").DefaultView
            End If
        Catch ex As Exception
        Finally
            dapPro.Dispose()
            dasPro.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Scans the queue file again and writes the matching ticket's account once through Grabar_Cta.
    ''' strFolCta is then set to the folio.
    ''' </summary>
    Private Sub Registrar_Cuenta()
        FileOpen(1, strOrder1, OpenMode.Input)
        Try
        intI = 0
        strPtrCtaX = ""
        Do Until EOF(1)
            intI += 1
            strLinea = LineInput(1)
            ' The first line is skipped because it is the header that Leer_Fecha reads.
            If intI > 1 Then
                decSub = 0
                decIva = 0
                decTot = 0
                strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                ' The pointer is left-padded with zeros to five characters, for example "12"
                ' becomes "00012".
                strRcd = StrDup(5 - Len(strRcd.Trim), "0") & strRcd.Trim
                Select Case Mid(strLinea, 9, 1)
                    Case "0"
                        strB40 = Mid(strLinea, 95, 4)
                        Try
                            Convertir_Base40_a_Base10()
                        Catch ex As Exception
                        End Try
                        strFol = strB10
                        strFec = Mid(strLinea, 10, 6)
                        ' Columns 10 to 15 hold the sale date as MMddyy. It is stored as yyyyMMdd
                        ' in strFecG.
                        datFec = DateSerial(CInt("20" & Mid(strFec, 5, 2)), CInt(Mid(strFec, 1, 2)), CInt(Mid(strFec, 3, 2)))
                        strFecG = Format(datFec.Date, "yyyyMMdd")
                        Try
                            decSub = CDec(Mid(strLinea, 46, 8))
                        Catch ex As Exception
                            decSub = 0
                        End Try
                        If decSub > 0 Then
                            Try
                                decIva = CDec(Mid(strLinea, 54, 8))
                            Catch ex As Exception
                                decIva = 0
                            End Try
                            ' These amounts are reset so that values from an earlier ticket don't
                            ' remain in them.
                            decNet = 0
                            decDsc = 0
                            decPro = 0
                            decBru = 0
                            decSub2 = 0
                            decDsc2 = 0
                            strPtr = strRcd
                            If decSub > 0 Then
                                Try
                                    ' Columns 70 to 77 hold an amount. A non-numeric value becomes
                                    ' 0.
                                    decCam = CDec(Mid(strLinea, 70, 8))
                                Catch ex As Exception
                                    decCam = 0
                                End Try
                                ' The first positive-amount line with the folio and no "p" in
                                ' column 122 is recorded, as in Leer_Order. Only one account is
                                ' written per ticket.
                                If Val(strFol) = Val(mFolX) And Mid(strLinea, 122, 1) <> "p" Then
                                    strPtrCtaX = strRcd
                                    Grabar_Cta()
                                    strFolCta = strFol
                                    Exit Do
                                End If
                            End If
                        End If
                End Select
            End If
        Loop
        Finally
        ' The file is closed whether the scan ends early at the match, reaches the end of the
        ' file, or throws.
        FileClose(1)
        End Try
    End Sub

End Class
