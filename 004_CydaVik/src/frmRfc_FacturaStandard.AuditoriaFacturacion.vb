' Audits one day's invoicing for this form by summing rows of the vwRfcFacturas view for the date
' in modFecha. After a sales-calculation dialog runs, the rows are split by whether aFecha,
' aFecTkt or both fall on that day, and by the aTipo, aSfg and aFolioNota values. Every query
' shares one connection, the same day range and the same optional location and branch filters. The
' totals are left in form-level fields, and a report dialog is then shown. Two helpers round an
' amount to two decimals, and a menu handler copies an invoice number picked in a detail dialog
' into txtFacCxc.
Imports System.Data.SqlClient

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    Private Sub Auditoria_facturacion()

        mbol5000 = False

        Cursor.Current = Cursors.WaitCursor
        mStaTit = 2

        ' Character 53 of mVecRfc chooses the point-of-sale variant of the sales-calculation
        ' dialog. Either variant runs modally and is disposed before the audit continues.
        If Mid(mVecRfc, 53, 1) = "1" Then 'Venta clientes generales por punto del PDV
            With New frmRfc_CalcVtaPdv
                .ShowDialog()
                .Dispose()
            End With
        Else
            With New frmRfc_CalcVta
                .ShowDialog()
                .Dispose()
            End With
        End If

        'Se restituye el año original de la venta al año del sistema
        modAno = strAnoOri

        Try
            ' If modFecha does not hold a valid date, the concept entry is reset and focus moves
            ' to txtClaveConcepto. No query runs and no report is shown.
            strFechaG = Format$(CDate(modFecha.Value).Date, "yyyyMMdd").ToString
        Catch ex As Exception
            Inicializa_concepto()
            txtClaveConcepto.Focus()
            Exit Sub
        End Try

        ' Appending Connect Timeout=5 makes an unreachable server fail in about five seconds. Open
        ' sits outside any Try, so that failure leaves the method.
        cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
        cnnBDRFC.Open()

        'Facturas del dia anterior
        strSqlFecha = "BETWEEN " & PreparaStr(strFechaG) & " AND " & PreparaStr(strFechaG & " 23:59:59")
        ' The day range runs from the yyyyMMdd date to 23:59:59 of that day and is used for both
        ' aFecha and aFecTkt. This first sum takes type F rows whose aFecha and aFecTkt both fall
        ' on the day and whose aFolioNota is not 0.
        strSum = "SELECT SUM(aTotal) FROM vwRfcFacturas WHERE aFecha " & strSqlFecha & " AND aFecTkt " & strSqlFecha & " AND aTipo = " & PreparaStr("F") & " AND NOT aFolioNota = " & PreparaStr(0)
        ' When character 49 of mVecRfc is 1, the query is limited to the location in mLoc. When
        ' mBolCedisRfc is set, it is limited to mStrRfcSuc through aFeAnoApr. Both filters are
        ' repeated on every query below, so all totals cover the same scope.
        If Mid(mVecRfc, 49, 1) = "1" Then
            strSum = strSum & " AND aLocPdv = " & PreparaStr(mLoc)
        End If
        If mBolCedisRfc Then
            strSum = strSum & " AND aFeAnoApr = " & PreparaStr(mStrRfcSuc)
        End If
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        ' If the query fails, or its result cannot be converted to the field, the total is counted
        ' as 0. Every total below follows the same pattern.
        Try
            decTotal = cmdSum.ExecuteScalar
        Catch ex As Exception
            decTotal = 0
        End Try

        ' Type F rows with aFecha on the day but aFecTkt on another day, excluding aSfg = 1.
        strSum = "SELECT SUM(aTotal) FROM vwRfcFacturas WHERE aFecha " & strSqlFecha & " AND NOT aFecTkt " & strSqlFecha & " AND aTipo = " & PreparaStr("F") & " AND NOT aSfg = " & PreparaStr("1")
        If Mid(mVecRfc, 49, 1) = "1" Then
            strSum = strSum & " AND aLocPdv = " & PreparaStr(mLoc)
        End If
        If mBolCedisRfc Then
            strSum = strSum & " AND aFeAnoApr = " & PreparaStr(mStrRfcSuc)
        End If
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            mTktFacDiaAnt = cmdSum.ExecuteScalar
        Catch ex As Exception
            mTktFacDiaAnt = 0
        End Try

        ' Type F rows with aSfg = 1 whose aFecTkt is on the day, whatever their aFecha.
        strSum = "SELECT SUM(aTotal) FROM vwRfcFacturas WHERE aFecTkt " & strSqlFecha & " AND aTipo = " & PreparaStr("F") & " AND aSfg = " & PreparaStr("1")
        If Mid(mVecRfc, 49, 1) = "1" Then
            strSum = strSum & " AND aLocPdv = " & PreparaStr(mLoc)
        End If
        If mBolCedisRfc Then
            strSum = strSum & " AND aFeAnoApr = " & PreparaStr(mStrRfcSuc)
        End If
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            mFacGloDelDia = cmdSum.ExecuteScalar
        Catch ex As Exception
            mFacGloDelDia = 0
        End Try
        mNumFacGlo = ""
        mFecFacGlo = ""
        ' Only when that sum is positive are aFecha and aFactura read. ExecuteScalar returns just
        ' the first row, and these queries have no ORDER BY.
        If mFacGloDelDia > 0 Then
            strSum = "SELECT aFecha FROM vwRfcFacturas WHERE aFecTkt " & strSqlFecha & " AND aTipo = " & PreparaStr("F") & " AND aSfg = " & PreparaStr("1")
            If Mid(mVecRfc, 49, 1) = "1" Then
                strSum = strSum & " AND aLocPdv = " & PreparaStr(mLoc)
            End If
            If mBolCedisRfc Then
                strSum = strSum & " AND aFeAnoApr = " & PreparaStr(mStrRfcSuc)
            End If
            cmdSum = New SqlCommand(strSum, cnnBDRFC)
            Try
                datFecTem = cmdSum.ExecuteScalar
                mFecFacGlo = datFecTem.Date.ToShortDateString
                ' The full timestamp is kept in strFecFacGlo because it becomes the upper aFecha
                ' bound of a later sum.
                strFecFacGlo = Format$(datFecTem, "yyyyMMdd HH:mm:ss").ToString
            Catch ex As Exception
                mFecFacGlo = ""
            End Try

            strSum = "SELECT aFactura FROM vwRfcFacturas WHERE aFecTkt " & strSqlFecha & " AND aTipo = " & PreparaStr("F") & " AND aSfg = " & PreparaStr("1")
            If Mid(mVecRfc, 49, 1) = "1" Then
                strSum = strSum & " AND aLocPdv = " & PreparaStr(mLoc)
            End If
            If mBolCedisRfc Then
                strSum = strSum & " AND aFeAnoApr = " & PreparaStr(mStrRfcSuc)
            End If
            cmdSum = New SqlCommand(strSum, cnnBDRFC)
            Try
                mNumFacGlo = cmdSum.ExecuteScalar.ToString
            Catch ex As Exception
                mNumFacGlo = ""
            End Try
        Else
            ' With no such rows, the current time becomes that upper bound.
            strFecFacGlo = Format$(Now, "yyyyMMdd HH:mm:ss").ToString
        End If

        ' Type F rows whose aFecTkt is on the day but whose aFecha is on another day, excluding
        ' aSfg = 1. Their aFecha must also fall no later than strFecFacGlo.
        strSum = "SELECT SUM(aTotal) FROM vwRfcFacturas WHERE NOT aFecha " & strSqlFecha & " AND aFecTkt " & strSqlFecha & " AND aTipo = " & PreparaStr("F") & " AND NOT aSfg = " & PreparaStr("1") & " AND aFecha BETWEEN '20000101' AND " & PreparaStr(strFecFacGlo)
        If Mid(mVecRfc, 49, 1) = "1" Then
            strSum = strSum & " AND aLocPdv = " & PreparaStr(mLoc)
        End If
        If mBolCedisRfc Then
            strSum = strSum & " AND aFeAnoApr = " & PreparaStr(mStrRfcSuc)
        End If
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            mTktFacDiaPos = cmdSum.ExecuteScalar
        Catch ex As Exception
            mTktFacDiaPos = 0
        End Try

        ' The aSfg = 1 counterpart of the second sum: aFecha on the day, aFecTkt elsewhere.
        strSum = "SELECT SUM(aTotal) FROM vwRfcFacturas WHERE aFecha " & strSqlFecha & " AND NOT aFecTkt " & strSqlFecha & " AND aTipo = " & PreparaStr("F") & " AND aSfg = " & PreparaStr("1")
        If Mid(mVecRfc, 49, 1) = "1" Then
            strSum = strSum & " AND aLocPdv = " & PreparaStr(mLoc)
        End If
        If mBolCedisRfc Then
            strSum = strSum & " AND aFeAnoApr = " & PreparaStr(mStrRfcSuc)
        End If
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            mFacGloDiaAnt = cmdSum.ExecuteScalar
        Catch ex As Exception
            mFacGloDiaAnt = 0
        End Try

        ' Type F rows with aFecha on the day and aFolioNota = 0, excluding aSfg = 1. This is the
        ' complement of the first sum's aFolioNota condition.
        strSum = "SELECT SUM(aTotal) FROM vwRfcFacturas WHERE aFecha " & strSqlFecha & " AND aFolioNota = " & PreparaStr(0) & " AND aTipo = " & PreparaStr("F") & " AND NOT aSfg = " & PreparaStr("1")
        If Mid(mVecRfc, 49, 1) = "1" Then
            strSum = strSum & " AND aLocPdv = " & PreparaStr(mLoc)
        End If
        If mBolCedisRfc Then
            strSum = strSum & " AND aFeAnoApr = " & PreparaStr(mStrRfcSuc)
        End If
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            mFacSinTkt = cmdSum.ExecuteScalar
        Catch ex As Exception
            mFacSinTkt = 0
        End Try

        ' Example: 1000 + 200 + 300 + 50 gives 1550. mTktFacDiaPos and mFacGloDelDia are not part
        ' of this sum.
        decTotFac = decTotal + mTktFacDiaAnt + mFacGloDiaAnt + mFacSinTkt

        ' Repeats the aSfg = 1 block for type N rows, including the first-row reads and the
        ' current-time fallback for strFecNotCreGlo.
        strSum = "SELECT SUM(aTotal) FROM vwRfcFacturas WHERE aFecTkt " & strSqlFecha & " AND aTipo = " & PreparaStr("N") & " AND aSfg = " & PreparaStr("1")
        If Mid(mVecRfc, 49, 1) = "1" Then
            strSum = strSum & " AND aLocPdv = " & PreparaStr(mLoc)
        End If
        If mBolCedisRfc Then
            strSum = strSum & " AND aFeAnoApr = " & PreparaStr(mStrRfcSuc)
        End If
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            mNotCreGloDelDia = cmdSum.ExecuteScalar
        Catch ex As Exception
            mNotCreGloDelDia = 0
        End Try
        mNumNotCreGlo = ""
        mFecNotCreGlo = ""
        If mNotCreGloDelDia > 0 Then
            strSum = "SELECT aFecha FROM vwRfcFacturas WHERE aFecTkt " & strSqlFecha & " AND aTipo = " & PreparaStr("N") & " AND aSfg = " & PreparaStr("1")
            If Mid(mVecRfc, 49, 1) = "1" Then
                strSum = strSum & " AND aLocPdv = " & PreparaStr(mLoc)
            End If
            If mBolCedisRfc Then
                strSum = strSum & " AND aFeAnoApr = " & PreparaStr(mStrRfcSuc)
            End If
            cmdSum = New SqlCommand(strSum, cnnBDRFC)
            Try
                datFecTem = cmdSum.ExecuteScalar
                mFecNotCreGlo = datFecTem.Date.ToShortDateString
                strFecNotCreGlo = Format$(datFecTem, "yyyyMMdd HH:mm:ss").ToString
            Catch ex As Exception
                mFecNotCreGlo = ""
            End Try

            strSum = "SELECT aFactura FROM vwRfcFacturas WHERE aFecTkt " & strSqlFecha & " AND aTipo = " & PreparaStr("N") & " AND aSfg = " & PreparaStr("1")
            If Mid(mVecRfc, 49, 1) = "1" Then
                strSum = strSum & " AND aLocPdv = " & PreparaStr(mLoc)
            End If
            If mBolCedisRfc Then
                strSum = strSum & " AND aFeAnoApr = " & PreparaStr(mStrRfcSuc)
            End If
            cmdSum = New SqlCommand(strSum, cnnBDRFC)
            Try
                mNumNotCreGlo = cmdSum.ExecuteScalar.ToString
            Catch ex As Exception
                mNumNotCreGlo = ""
            End Try
        Else
            strFecNotCreGlo = Format$(Now, "yyyyMMdd HH:mm:ss").ToString
        End If

        ' The connection is closed before the report dialog, so it is not held open while that
        ' modal form runs.
        cnnBDRFC.Close()
        cnnBDRFC.Dispose()

        ' Character 9 of mVecRfc decides whether decFacGloTotF or mFacGloDiaAnt is added back.
        ' These lines use mTotal and decTotF as they stood before both are reassigned below.
        ' Example with IVA included and the flag on: 5000 - (4000 - 500) gives 1500.
        If Mid(mVecRfc, 9, 1) = "1" Then
            If modIvaIncluido = "1" Then
                decUnit = mTotal - (decTotF - decFacGloTotF)
            Else
                decUnit = mNeto - (decSubF - mFacGloDiaAnt)
            End If
        Else
            If modIvaIncluido = "1" Then
                decUnit = mTotal - decTotF
            Else
                decUnit = mNeto - decSubF
            End If
        End If
        strMsg = ""
        ' decDif compares the recomputed day total with that day's invoicing. Example: 5000 -
        ' (3000 + 1500) gives 500.
        mTotal = mNeto + mIva
        decTotF = decTotal + mTktFacDiaAnt + mFacGloDiaAnt + mFacSinTkt
        decTotFacDia = decTotal + mFacGloDelDia
        decDif = mTotal - decTotFacDia
        ' modRep is 21 only while the report dialog is open and is set back to 14 afterwards.
        modRep = 21
        mVtaDia = mTotal
        mTktFacDelDia = decTotal
        Try
            mFecDia = CDate(modFecha.Value).Date
        Catch ex As Exception
            mFecDia = Today
        End Try
        mMsg = "DIA  " & mFecDia
        mStaExh = 0

        With New frmRfc_ImpReportes
            .ShowDialog()
            .Dispose()
        End With

        modRep = 14
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Importe is untyped. Fix truncates toward zero, and only the fractional part is rounded.
    ''' Example: 7.126 splits into 7 and 0.126, which becomes 13 hundredths, giving 7.13.
    ''' </summary>
    Private Function Redondeo(ByVal Importe)

        Dim decRed As Decimal
        Dim decNum As Decimal
        Dim intEnt As Integer

        intEnt = Fix(Importe)
        decNum = Importe - intEnt
        decRed = RedondeoDecimales(decNum, 2)

        Importe = intEnt + (decRed / 100)
        Redondeo = Importe

    End Function

    ''' <summary>
    ''' Int floors the value, so adding 0.5 first rounds halves upward. Example: 12.6 + 0.5 is 13.1,
    ''' which gives 13. Decimales is declared ByRef but is never changed here.
    ''' </summary>
    Private Function RedondeoDecimales(ByVal Numero, ByRef Decimales) 'Decimales Enteros Positivos

        RedondeoDecimales = Int(Numero * 10 ^ Decimales + 0.5)

    End Function

    ''' <summary>
    ''' mRecEle and bolRel04 are reset before the dialog, so bolRel04 ends True only when a
    ''' non-empty invoice number comes back in modStrFactura.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

        Cursor.Current = Cursors.WaitCursor

        mRecEle = 0
        bolRel04 = False
        With New frmRfc_FacturasDetalle
            .ShowDialog()
            .Dispose()
        End With
        If modStrFactura = "" Then
            txtFacCxc.Focus()
        Else
            txtFacCxc.Text = modStrFactura
            bolRel04 = True 'Se presiono la tecla F4 (Buscar) y se busco una factura a relacionar
        End If

        Cursor.Current = Cursors.Default

    End Sub

End Class
