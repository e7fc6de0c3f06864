' Totals the open point-of-sale accounts that pass a set of filters, and passes each one, with its
' discount and tip, to Grabar_Plu0; it then totals item lines by category, location and hour.
' Calcular_ventaPdv loads the accounts into davCtaP through Exhibe_CtaP and skips any account
' whose folio Leer_Fac or Leer_Fac2 finds. It adds counts, amounts, the folio range and
' per-payment totals into form-level fields shared with other methods. The payment columns a91 to
' a99 decide which payment slot is largest, for each account and for the whole run. A second load
' of davCtaP from vwCdx then spreads item subtotals over decTip, decTotalLoc, decTotalHor and
' decTotalSup before Exhibe_venta runs.
Imports System.Management
Imports System.IO.Compression
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.Data.SqlClient
Imports ZipForge
Imports ControlTextBoxEntero
Imports ControlTextBoxString
Imports ControlTextBoxStringNup

Partial Public Class frmRfc_CalcVtaPdv
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order of steps matters. The preparation calls and both Borrar calls run before any
    ''' connection opens and before any Grabar_Plu0 call in the loop. The per-account pass must
    ''' finish before the item pass, because both passes reuse davCtaP and intI.
    ''' </summary>
    Private Sub Calcular_ventaPdv()

        ' intFol takes aFol for each row. The assignment sits outside the inner Try blocks, so an
        ' aFol that cannot convert ends the whole account loop through the outer Catch.
        Dim intFol As Integer

        ' The cursor goes back to Default at the end, outside the Try. The Catch swallows errors,
        ' so the reset is still reached after a failure in the account pass.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        '***Revisa = Lee si Modificó el prcesador
        Revisar_SubCalc()

        Inicia_camposCalcular()

        ' The two Borrar calls run before the loop, so anything they clear is cleared before the
        ' loop writes rows through Grabar_Plu0.
        Registrar_CtasDsc()

        Obtener_nombres_supercategorias()

        Parametros_ProgressBar()

        Borrar_RfcCta()
        Borrar_RfcPag()

        ' cnnBDAvt and cnnBDSum open before the catalog switch below, so they keep the current
        ' connection string even when modstrcnnBDRFC is redirected. They are opened outside the
        ' Try, and they are closed only at the end of the method. cnnBDSum runs the discount and
        ' tip sums.
        cnnBDAvt.ConnectionString = modstrcnnBDRFC
        cnnBDAvt.Open()

        cnnBDSum.ConnectionString = modstrcnnBDRFC
        cnnBDSum.Open()

        Try

            Try

                ' Removes the previous error file. The empty Catch makes a missing file harmless.
                Kill(strPathDocs & "\ErrFacGlobal.txt")

            Catch ex As Exception

            End Try

            ' File number 2 stays open for the whole method and is closed by FileClose(2) near the
            ' end. intErr starts at zero here; when it is above zero at the end, the file is
            ' shown.
            FileOpen(2, strPathDocs & "\ErrFacGlobal.txt", OpenMode.Output)
            intErr = 0
            intKont = 0

            '_*****************************************************************************
            '_*** Cambiar la cadena de conexión por si es una captura de Ej Anteriores
            '_*****************************************************************************

            If modAno <> strAno Then

                ' Saves the current connection string in strcnnBDRFCt. The end of the method
                ' restores it from there when modAno still differs from strAno.
                strcnnBDRFCt = modstrcnnBDRFC
                ' Points modstrcnnBDRFC at catalog strBDRFCt. Only connections opened from
                ' modstrcnnBDRFC after this line, such as cnnBDRFCfolio, use the other catalog.
                modstrcnnBDRFC = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDRFCt & ";POOLING=FALSE"

            End If

            ' Selects accounts whose StaAbi is '1', leaving out the five special FolTxt values.
            ' The query also computes aVtaTot as Sub plus Iva, aVtaNet as that total less column
            ' 94, aEfeNet as column 91 plus change, and aMuj as Per less Hom. Both joins are left
            ' outer joins, so accounts with no matching type or employee row still return, with
            ' nulls in aDesTip, aNomC and aAut. That is why the reads below fall back to defaults
            ' in their Catch blocks.
            strCtaP = "SELECT PdvCta.PdvCta_Con AS aCon, " & _
                "PdvCta.PdvCta_Hor AS aHor, PdvCta.PdvCta_Fec AS aFec, PdvCta.PdvCta_Pos AS aPos, " & _
                "PdvCta.PdvCta_Cta AS aCta, PdvCta.PdvCta_Per AS aPer, PdvCta.PdvCta_Not AS aNot, " & _
                "PdvCta.PdvCta_Abr AS aAbr, PdvCta.PdvCta_Cla AS aCla, PdvCta.PdvCta_Cli AS aCli, " & _
                "PdvCta.PdvCta_Sub AS aSub, PdvCta.PdvCta_Iva AS aIva, PdvCta.PdvCta_Cre AS aCre, " & _
                "PdvCta.PdvCta_Cam AS aCam, PdvCta.PdvCta_Caj AS aCaj, PdvCta.PdvCta_Fol AS aFol, " & _
                "PdvCta.PdvCta_Loc AS aLoc, PdvCta.PdvCta_Hrc AS aHrc, PdvCta.PdvCta_Sta AS aStaCta, " & _
                "PdvEmp.PdvEmp_NomL AS aNomL, PdvEmp.PdvEmp_NomC AS aNomC, PdvEmp.PdvEmp_Sta AS aStaEmp, " & _
                "PdvCta.PdvCta_Env AS aEnv, PdvCta.PdvCta_NomCta AS aNomCta, '-' AS aMinEsp, " & _
                "PdvCta.PdvCta_NumImp AS aNumImp, PdvCta.PdvCta_TipVxt AS aTipVxt, PdvCta.PdvCta_StaAbi AS aStaAbi, " & _
                "dbo.PdvCta.PdvCta_FolTxt AS aFolTxt, PdvCta.PdvCta_Dia AS aDia, PdvCta.PdvCta_Pro AS aPro, " & _
                "PdvCta.PdvCta_91 AS a91, PdvCta.PdvCta_92 AS a92, PdvCta.PdvCta_93 AS a93, PdvCta.PdvCta_94 AS a94, " & _
                "PdvCta.PdvCta_95 AS a95, PdvCta.PdvCta_96 AS a96, PdvCta.PdvCta_97 AS a97, PdvCta.PdvCta_98 AS a98, " & _
                "PdvCta.PdvCta_99 AS a99, PdvCta.PdvCta_Sub + PdvCta.PdvCta_Iva AS aVtaTot, " & _
                "PdvCta.PdvCta_Sub + PdvCta.PdvCta_Iva - PdvCta.PdvCta_94 AS aVtaNet, PdvCta.PdvCta_91 + " & _
                "PdvCta.PdvCta_Cam AS aEfeNet, PdvCta.PdvCta_Tip AS aTip, PdvTpo.PdvTpo_Des AS aDesTip, " & _
                "PdvCta.PdvCta_Hom AS aHom, PdvCta.PdvCta_Per - PdvCta.PdvCta_Hom AS aMuj, PdvCta.PdvCta_Fwd AS aFwd, " & _
                "PdvCta.PdvCta_Nota AS aNota, PdvCta.PdvCta_StaEsEfe AS aStaEsEfe, PdvCta.PdvCta_NumPro AS aNumPro, " & _
                "PdvCta.PdvCta_SubCalc AS aSubCalc, PdvCta.PdvCta_IvaCalc AS aIvaCalc, " & _
                "PdvEmp.PdvEmp_Aut AS aAut, PdvCta.PdvCta_IepsCalc AS aIepsCalc, PdvCta.PdvCta_DscCalc AS aDscCalc " & _
                "FROM     PdvCta  " & _
                "LEFT OUTER JOIN PdvTpo ON PdvCta.PdvCta_Tip = PdvTpo.PdvTpo_Cve " & _
                "LEFT OUTER JOIN PdvEmp ON PdvCta.PdvCta_Abr = PdvEmp.PdvEmp_Cve " & _
                "WHERE   (dbo.PdvCta.PdvCta_StaAbi = '1') AND (NOT (dbo.PdvCta.PdvCta_FolTxt = 'EntEfe')) AND " & _
                "(NOT (dbo.PdvCta.PdvCta_FolTxt = 'SalEfe')) AND (NOT (dbo.PdvCta.PdvCta_FolTxt = 'Antici')) AND " & _
                "(NOT (dbo.PdvCta.PdvCta_FolTxt = 'Certif')) AND (NOT (dbo.PdvCta.PdvCta_FolTxt = 'Cancel'))"


            ' Exhibe_CtaP runs strCtaP. The rows are read from davCtaP and any failure from
            ' bolError.
            Exhibe_CtaP()

            If bolError Then

                ' The retry repeats the same query without aIepsCalc and aDscCalc. The loop below
                ' reads neither column, so it behaves the same with either result.
                strCtaP = "SELECT PdvCta.PdvCta_Con AS aCon, " & _
                "PdvCta.PdvCta_Hor AS aHor, PdvCta.PdvCta_Fec AS aFec, PdvCta.PdvCta_Pos AS aPos, " & _
                "PdvCta.PdvCta_Cta AS aCta, PdvCta.PdvCta_Per AS aPer, PdvCta.PdvCta_Not AS aNot, " & _
                "PdvCta.PdvCta_Abr AS aAbr, PdvCta.PdvCta_Cla AS aCla, PdvCta.PdvCta_Cli AS aCli, " & _
                "PdvCta.PdvCta_Sub AS aSub, PdvCta.PdvCta_Iva AS aIva, PdvCta.PdvCta_Cre AS aCre, " & _
                "PdvCta.PdvCta_Cam AS aCam, PdvCta.PdvCta_Caj AS aCaj, PdvCta.PdvCta_Fol AS aFol, " & _
                "PdvCta.PdvCta_Loc AS aLoc, PdvCta.PdvCta_Hrc AS aHrc, PdvCta.PdvCta_Sta AS aStaCta, " & _
                "PdvEmp.PdvEmp_NomL AS aNomL, PdvEmp.PdvEmp_NomC AS aNomC, PdvEmp.PdvEmp_Sta AS aStaEmp, " & _
                "PdvCta.PdvCta_Env AS aEnv, PdvCta.PdvCta_NomCta AS aNomCta, '-' AS aMinEsp, " & _
                "PdvCta.PdvCta_NumImp AS aNumImp, PdvCta.PdvCta_TipVxt AS aTipVxt, PdvCta.PdvCta_StaAbi AS aStaAbi, " & _
                "dbo.PdvCta.PdvCta_FolTxt AS aFolTxt, PdvCta.PdvCta_Dia AS aDia, PdvCta.PdvCta_Pro AS aPro, " & _
                "PdvCta.PdvCta_91 AS a91, PdvCta.PdvCta_92 AS a92, PdvCta.PdvCta_93 AS a93, PdvCta.PdvCta_94 AS a94, " & _
                "PdvCta.PdvCta_95 AS a95, PdvCta.PdvCta_96 AS a96, PdvCta.PdvCta_97 AS a97, PdvCta.PdvCta_98 AS a98, " & _
                "PdvCta.PdvCta_99 AS a99, PdvCta.PdvCta_Sub + PdvCta.PdvCta_Iva AS aVtaTot, " & _
                "PdvCta.PdvCta_Sub + PdvCta.PdvCta_Iva - PdvCta.PdvCta_94 AS aVtaNet, PdvCta.PdvCta_91 + " & _
                "PdvCta.PdvCta_Cam AS aEfeNet, PdvCta.PdvCta_Tip AS aTip, PdvTpo.PdvTpo_Des AS aDesTip, " & _
                "PdvCta.PdvCta_Hom AS aHom, PdvCta.PdvCta_Per - PdvCta.PdvCta_Hom AS aMuj, PdvCta.PdvCta_Fwd AS aFwd, " & _
                "PdvCta.PdvCta_Nota AS aNota, PdvCta.PdvCta_StaEsEfe AS aStaEsEfe, PdvCta.PdvCta_NumPro AS aNumPro, " & _
                "PdvCta.PdvCta_SubCalc AS aSubCalc, PdvCta.PdvCta_IvaCalc AS aIvaCalc, " & _
                "PdvEmp.PdvEmp_Aut AS aAut " & _
                "FROM     PdvCta  " & _
                "LEFT OUTER JOIN PdvTpo ON PdvCta.PdvCta_Tip = PdvTpo.PdvTpo_Cve " & _
                "LEFT OUTER JOIN PdvEmp ON PdvCta.PdvCta_Abr = PdvEmp.PdvEmp_Cve " & _
                "WHERE   (dbo.PdvCta.PdvCta_StaAbi = '1') AND (NOT (dbo.PdvCta.PdvCta_FolTxt = 'EntEfe')) AND " & _
                "(NOT (dbo.PdvCta.PdvCta_FolTxt = 'SalEfe')) AND (NOT (dbo.PdvCta.PdvCta_FolTxt = 'Antici')) AND " & _
                "(NOT (dbo.PdvCta.PdvCta_FolTxt = 'Certif')) AND (NOT (dbo.PdvCta.PdvCta_FolTxt = 'Cancel'))"

                Exhibe_CtaP()


            End If

            ' These counters and decTotalx restart for each run. decTotalx sums aSub over the
            ' accounts that pass every filter.
            intTotClientes = 0
            intTotCuentas = 0

            decTotalx = 0

            ' cnnBDRFCfolio opens after the catalog switch above, so it follows strBDRFCt when
            ' modAno differs from strAno.
            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfolio.Open()

            ' The second folio connection exists only when bolAnoDif is set. It is closed under
            ' the same condition, and Leer_Fac2 is called only under it.
            If bolAnoDif Then
                cnnBDRFCfolio2.ConnectionString = strCnnBDRfcAa
                cnnBDRFCfolio2.Open()
            End If

            ' These three connections all use modstrcnnBDPdv2. They are opened before the loop and
            ' closed right after it.
            cnnBDCtaP.ConnectionString = modstrcnnBDPdv2
            cnnBDCtaP.Open()

            cnnBDIva.ConnectionString = modstrcnnBDPdv2
            cnnBDIva.Open()

            cnnBDIeps.ConnectionString = modstrcnnBDPdv2
            cnnBDIeps.Open()

            ' decTotIva and decTotIeps are reset here, and nothing in this method adds to them.
            decTotIva = 0
            decTotIeps = 0

            ' decMaxVal and intMaxVal hold the largest payment slot of the current row. strMaxVal
            ' holds its text name, such as "dec92".
            Dim decMaxVal As Decimal

            Dim intMaxVal As Integer

            Dim strMaxVal As String

            Dim bolMoreThan1Detected As Boolean
            Dim intPagosDetectados As Integer

            PBar1.Value = 0
            ' The bar maximum is the row count, and the value is set to intI, so it stops at one
            ' below the maximum.
            PBar1.Maximum = davCtaP.Count


            For intI = 0 To davCtaP.Count - 1

                ' Slots 1 to 9 hold payment columns a91 to a99 at index column minus 90. Every one
                ' of them is rewritten for each row below.
                Dim intGr(10) As Decimal

                bolMoreThan1Detected = False

                intFol = davCtaP.Item(intI).Item("aFol")

                PBar1.Value = intI

                Try
                    ' intFac carries the folio into Leer_Fac, whose result is read back from
                    ' bolExisteFac.
                    intFac = Val(intFol)
                Catch ex As Exception
                    intFac = 0
                End Try

                Leer_Fac()

                ' The folio is looked up on the previous-year connection only when the current
                ' lookup finds nothing and bolAnoDif is set.
                If bolExisteFac = False Then
                    If bolAnoDif Then
                        Leer_Fac2()
                    End If
                End If

                ' An account whose folio is found is skipped before any counter or total is
                ' touched.
                If bolExisteFac Then
                    Continue For
                End If

                ' Accounts with a zero aSubCalc are also left out of every total, because this
                ' skip comes before the counters as well.
                If davCtaP.Item(intI).Item("aSubCalc") = 0 Then
                    Continue For
                End If

                ' When the 49th character of mVecRfc is "1" and mLoc is not "0", only accounts
                ' with aLoc equal to mLoc are kept. An unreadable aLoc becomes "" and is dropped.
                ' For example, with mLoc "2", accounts with aLoc "1" are skipped.
                If Mid(mVecRfc, 49, 1) = "1" Then
                    Try
                        strLocal = davCtaP.Item(intI).Item("aLoc")
                    Catch ex As Exception
                        strLocal = ""
                    End Try
                    If mLoc <> "0" Then
                        If strLocal <> mLoc Then
                            Continue For
                        End If
                    End If
                End If

                Try
                    strCaj = davCtaP.Item(intI).Item("aCaj")
                Catch ex As Exception
                    strCaj = ""
                End Try

                ' The cashier filter applies only when mBolGlobalCashier is set and mGlobalCashier
                ' is neither blank nor "-9999". The comparison uses the untrimmed values, so
                ' padding in either one counts as a mismatch.
                If mBolGlobalCashier AndAlso mGlobalCashier.Trim <> "" AndAlso mGlobalCashier.Trim <> "-9999" Then
                    If strCaj <> mGlobalCashier Then
                        Continue For
                    End If
                End If

                ' A missing person count counts as one client.
                Try
                    intClientes = davCtaP.Item(intI).Item("aPer")
                Catch ex As Exception
                    intClientes = 1
                End Try

                ' Client and account totals count only the accounts that passed every skip above.
                intTotClientes = intTotClientes + intClientes

                intTotCuentas = intTotCuentas + 1

                Try
                    decIvax = davCtaP.Item(intI).Item("aIva")
                Catch ex As Exception
                    decIvax = 0
                End Try

                Try
                    decCambio = davCtaP.Item(intI).Item("aCam")
                Catch ex As Exception
                    decCambio = 0
                End Try

                Try
                    decSubtotalx = davCtaP.Item(intI).Item("aSub")
                Catch ex As Exception
                    decSubtotalx = 0
                End Try

                decTotalx = decTotalx + decSubtotalx

                Try
                    strFolio = davCtaP.Item(intI).Item("aFolTxt").Trim
                Catch ex As Exception
                    strFolio = ""
                End Try

                ' bolFolEsp marks rows whose trimmed FolTxt is one of the special values. The
                ' folio block further down skips its lookup and write steps for those rows.
                Dim bolFolEsp As Boolean = False

                Select Case strFolio
                    Case "EntEfe", "SalEfe", "Antici", "Certif", "Cancel"
                        strFolio = ""
                        bolFolEsp = True
                End Select

                ' From here on, strFolio holds the numeric folio as text, and the range and the
                ' check further down use it. The comparisons use its numeric value, so "99" sorts
                ' before "100".
                Try
                    strFolio = davCtaP.Item(intI).Item("aFol").ToString
                Catch ex As Exception
                    strFolio = ""
                End Try

                strFol = strFolio

                ' The first counted row seeds strFolioDe. The flag then moves to "2", so later
                ' rows can only lower the start through the comparison below.
                If strFolioSt = "1" Then
                    strFolioDe = strFolio
                    strFolioSt = "2"
                End If

                If Val(strFolio) < Val(strFolioDe) Then
                    strFolioDe = strFolio
                End If

                ' strFolioA is only ever raised, starting from the value it holds on entry. For
                ' folios 120, 95 and 130, strFolioDe ends at 95 and strFolioA ends at 130, as long
                ' as strFolioA starts below 120.
                If Val(strFolio) > Val(strFolioA) Then
                    strFolioA = strFolio
                End If

                Try
                    strHor = davCtaP.Item(intI).Item("aHor")
                Catch ex As Exception
                    strHor = ""
                End Try

                ' Removes the colons from the time, so "14:35:10" becomes "143510".
                strHor = Replace(strHor, ":", "")

                Try
                    datFec = davCtaP.Item(intI).Item("aFec")
                Catch ex As Exception
                    datFec = Today.Date
                End Try

                ' strfecG is the account date as eight digits, year first. An unreadable date
                ' falls back to today.
                strfecG = Format(datFec.Date, "yyyyMMdd")

                Try
                    strTPos = davCtaP.Item(intI).Item("aPos")
                Catch ex As Exception
                    strTPos = ""
                End Try

                Try
                    strCta = davCtaP.Item(intI).Item("aCta")
                Catch ex As Exception
                    strCta = ""
                End Try

                Try
                    strNot = davCtaP.Item(intI).Item("aNot")
                Catch ex As Exception
                    strNot = ""
                End Try

                strTrf = ""
                strCt2 = ""
                strP = ""

                Try
                    intPer = davCtaP.Item(intI).Item("aPer")
                Catch ex As Exception
                    intPer = 1
                End Try

                ' The short name is cut to 12 characters. A null value falls to the Catch and
                ' becomes "".
                Try
                    strNma = davCtaP.Item(intI).Item("aNomC").Trim
                    If Len(strNma) > 12 Then
                        strNma = Mid(strNma, 1, 12)
                    End If
                Catch ex As Exception
                    strNma = ""
                End Try

                Try
                    strCla = davCtaP.Item(intI).Item("aAut")
                Catch ex As Exception
                    strCla = ""
                End Try

                ' Both branches assign the same value. modIvaIncluido changes decCar only later,
                ' where the discount is subtracted only when the flag is "1".
                If modIvaIncluido = "1" Then
                    Try
                        decCar = davCtaP.Item(intI).Item("aVtaTot")
                    Catch ex As Exception
                        decCar = 0
                    End Try
                Else
                    Try
                        decCar = davCtaP.Item(intI).Item("aVtaTot")
                    Catch ex As Exception
                        decCar = 0
                    End Try
                End If

                Try
                    decIva = davCtaP.Item(intI).Item("aIva")
                Catch ex As Exception
                    decIva = 0
                End Try

                Try
                    decCob = davCtaP.Item(intI).Item("aCre")
                Catch ex As Exception
                    decCob = 0
                End Try

                Try
                    decCam = davCtaP.Item(intI).Item("aCam")
                Catch ex As Exception
                    decCam = 0
                End Try

                Try
                    ' The client code is cut to 15 characters.
                    strCli = davCtaP.Item(intI).Item("aCli").Trim
                    If Len(strCli) > 15 Then
                        strCli = Mid(strCli, 1, 15)
                    End If
                Catch ex As Exception
                    strCli = ""
                End Try

                ' Reads a91 to a99 into slots 1 to 9. Slot 1 also receives the change decCam. Each
                ' slot is also added to mGlobalPaymentsTotals, which this method never resets. A
                ' null column throws inside Convert.ToDecimal before either assignment runs, so
                ' its slot becomes 0 and the running total is left alone. For example, a91 of 80
                ' with change of 20 gives slot 1 a value of 100.
                For intGlobalPayment = 91 To 99  'Inicializar Variables de Pagos
                    Try
                        Dim decCambioLocal As Decimal

                        decCambioLocal = 0

                        If intGlobalPayment = 91 Then
                            decCambioLocal = decCam
                        End If

                        intGr(intGlobalPayment - 90) = _
                            Convert.ToDecimal(davCtaP.Item(intI).Item("a" & intGlobalPayment)) + decCambioLocal

                        mGlobalPaymentsTotals(intGlobalPayment - 90) += _
                            Convert.ToDecimal(davCtaP.Item(intI).Item("a" & intGlobalPayment)) + decCambioLocal

                    Catch ex As Exception
                        intGr(intGlobalPayment - 90) = 0
                    End Try

                Next

                dec91 = intGr(1)
                dec92 = intGr(2)
                dec93 = intGr(3)
                dec94 = intGr(4)
                dec95 = intGr(5)
                dec96 = intGr(6)
                dec97 = intGr(7)
                dec98 = intGr(8)
                dec99 = intGr(9)

                ' The search uses a strict comparison, so on a tie the lower slot wins. Slots 1
                ' and 2 both at 50 give slot 1, and all zeros also give slot 1.
                decMaxVal = intGr(1)
                intMaxVal = 1

                For intGlobalPayment = 2 To 9 'Encontrar el valor maximo
                    If intGr(intGlobalPayment) > decMaxVal Then
                        decMaxVal = intGr(intGlobalPayment)
                        intMaxVal = intGlobalPayment
                    End If
                Next

                ' Slot 3, for example, becomes "dec93". The write step below matches on this text.
                strMaxVal = "dec" & (intMaxVal + 90)

                intPagosDetectados = 0

                ' Only slots 1 to 3 are counted. Slots 1 at 100, 2 at 0 and 3 at 40 give two
                ' payments, so bolMoreThan1Detected is true.
                For intGlobalPayment = 1 To 3 'Detectar mas de un pago
                    If intGr(intGlobalPayment) > 0 Then
                        intPagosDetectados = intPagosDetectados + 1
                    End If
                Next

                bolMoreThan1Detected = (intPagosDetectados > 1)

                ' intStaCre is 1 only when slot 3 holds money. One write branch below uses it to
                ' leave such accounts out.
                If dec93 > 0 Then
                    intStaCre = 1
                Else
                    intStaCre = 0
                End If

                strPen = ""

                Try
                    strMea = davCtaP.Item(intI).Item("aAbr")
                Catch ex As Exception
                    strMea = ""
                End Try

                strMet = ""

                Try
                    strLocal = davCtaP.Item(intI).Item("aLoc")
                Catch ex As Exception
                    strLocal = "1"
                End Try

                ' This is a string comparison, so only values from "1" to "U" in text order are
                ' kept. "5" stays, while "0" or "" becomes "1".
                If strLocal < "1" Or strLocal > "U" Then
                    strLocal = "1"
                End If

                Try
                    ' Left-pads aCon with zeros to six characters, so 42 becomes "000042". A value
                    ' longer than six characters gives StrDup a negative count, which throws and
                    ' leaves strPtr as "".
                    strPtr = StrDup(6 - Len(davCtaP.Item(intI).Item("aCon").ToString), "0") & davCtaP.Item(intI).Item("aCon").ToString
                Catch ex As Exception
                    strPtr = ""
                End Try

                strRcd = strPtr

                Try
                    strHco = davCtaP.Item(intI).Item("aHrc")
                Catch ex As Exception
                    strHco = ""
                End Try
                strHco = Replace(strHco, ":", "")

                ' strFolio now holds aFol as text. It is empty only when reading aFol failed.
                If strFolio <> "" AndAlso Not bolFolEsp Then

                    Try
                        intFac = Val(strFol)
                    Catch ex As Exception
                        intFac = 0
                    End Try

                    ' The lookup is repeated so that strStaFac records whether the folio exists:
                    ' "1" when found, "0" when not.
                    Leer_Fac()
                    If bolExisteFac = False Then
                        If bolAnoDif Then
                            Leer_Fac2()
                        End If
                    End If

                    Select Case bolExisteFac
                        Case False
                            strStaFac = "0"
                        Case True
                            strStaFac = "1"
                    End Select

                    '***************************************
                    'Calcular el descuento para el tique:
                    '***************************************

                    If decCar > 0 Then

                        ' Leer_Ptr runs first. Both sums below filter on strPtr2, not on strPtr.
                        Leer_Ptr()

                        strSum = "SELECT SUM(aImp) FROM vwRfcDscG WHERE aPtr = @aPtr"
                        cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                        cmdSum.Parameters.AddWithValue("@aPtr", strPtr2)
                        Try
                            ' SUM returns DBNull when no rows match. Assigning that to a Decimal
                            ' throws, so the Catch turns "no discount rows" into 0.
                            decDsc = cmdSum.ExecuteScalar()
                        Catch ex As Exception
                            decDsc = 0
                        End Try

                        If (decCar - decDsc) > 0 Then

                        Else
                            decCar = decCar

                        End If

                        ' Example: an account total of 500 with a discount of 60 leaves decCar at
                        ' 440. When modIvaIncluido is not "1", decCar stays at 500.
                        If modIvaIncluido = "1" Then
                            decCar = decCar - decDsc
                        End If

                        strSum = "SELECT SUM(aImp) FROM vwRfcProG WHERE aPtr = @aPtr" '_* Recupera el Propina
                        cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                        cmdSum.Parameters.AddWithValue("@aPtr", strPtr2)
                        Try
                            ' decPro takes the tip sum. The same DBNull fallback gives 0 when
                            ' there are no tip rows.
                            decPro = cmdSum.ExecuteScalar()
                        Catch ex As Exception
                            decPro = 0
                        End Try

                        ' A discount larger than the total, such as 30 minus 50, is clamped to 0,
                        ' so Calcular_DecBas never sees a negative amount.
                        If decCar < 0 Then
                            decCar = 0
                        End If


                        If decCar >= 0 Then

                            ' Calcular_DecBas runs before every Grabar_Plu0 call in the branches
                            ' below.
                            Calcular_DecBas()

                            ' The 52nd and 72nd characters of mVecRfc choose how accounts are
                            ' written. Under flag 52, only accounts with no slot-3 amount are
                            ' written. Under flag 72, the account's largest payment slot decides.
                            ' With neither flag, every account is written.
                            If Mid(mVecRfc, 52, 1) = "1" Then '_* Lo Graba Sin Tipos Ni SUpervisoras 
                                If intStaCre = 0 Then
                                    Grabar_Plu0()
                                End If
                            ElseIf Mid(mVecRfc, 72, 1) = "1" Then 'graba por formas de pago '09ENE2017

                                ' Under flag 72, an account is written only when its largest slot
                                ' is 1, 2 or 3 and mGlobalByPaymentsVec enables that slot.
                                ' Otherwise that slot's running total is zeroed, and later
                                ' accounts start adding to it again from 0. Accounts whose largest
                                ' slot is 4 to 9 are not written, and their totals are kept.
                                Select Case strMaxVal

                                    Case "dec91"
                                        If mGlobalByPaymentsVec(1) = 1 Then
                                            Grabar_Plu0()
                                        Else
                                            mGlobalPaymentsTotals(1) = 0
                                        End If

                                    Case "dec92"
                                        If mGlobalByPaymentsVec(2) = 1 Then
                                            Grabar_Plu0()
                                        Else
                                            mGlobalPaymentsTotals(2) = 0
                                        End If

                                    Case "dec93"
                                        If mGlobalByPaymentsVec(3) = 1 Then
                                            Grabar_Plu0()
                                        Else
                                            mGlobalPaymentsTotals(3) = 0
                                        End If

                                End Select

                            Else 'graba normal
                                Grabar_Plu0()
                            End If

                        End If

                    End If


                End If

            Next

            ' These are closed here on success. The Catch closes them without disposing them.
            cnnBDIva.Close()
            cnnBDIva.Dispose()

            cnnBDIeps.Close()
            cnnBDIeps.Dispose()

            cnnBDCtaP.Close()
            cnnBDCtaP.Dispose()

            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()

            If bolAnoDif Then
                cnnBDRFCfolio2.Close()
                cnnBDRFCfolio2.Dispose()
            End If

            'determianr el mas grande
            Dim mGlobalPaymentMaxLimitValue As Decimal
            Dim mGlobalPaymentMaxLimitIndex As Integer

            ' Repeats the per-row search over the run-wide totals, with ties again going to the
            ' lower slot. Totals of 300, 300 and 500 in slots 1 to 3 give slot 3 and "dec93".
            mGlobalPaymentMaxLimitValue = mGlobalPaymentsTotals(1)
            mGlobalPaymentMaxLimitIndex = 1

            For intGlobalPayment = 2 To 9
                If mGlobalPaymentsTotals(intGlobalPayment) > mGlobalPaymentMaxLimitValue Then
                    mGlobalPaymentMaxLimitValue = mGlobalPaymentsTotals(intGlobalPayment)
                    mGlobalPaymentMaxLimitIndex = intGlobalPayment
                End If

            Next

            mGlobalMaxVariableName = "dec" & (mGlobalPaymentMaxLimitIndex + 90)

            ' mGlobalMoreThan1Payment is true when at least two of the run-wide totals in slots 1
            ' to 3 are above zero.
            mGlobalPagosDetectados = 0

            For intGlobalPayment = 1 To 3
                If mGlobalPaymentsTotals(intGlobalPayment) > 0 Then
                    mGlobalPagosDetectados = mGlobalPagosDetectados + 1
                End If
            Next

            mGlobalMoreThan1Payment = (mGlobalPagosDetectados > 1)

        Catch ex As Exception

            ' Any error in the account pass shows its message and closes these connections. The
            ' method then continues into the item pass below, with cnnBDAvt and cnnBDSum still
            ' open.
            Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            cnnBDIva.Close()
            cnnBDIeps.Close()
            cnnBDCtaP.Close()
            cnnBDRFCfolio.Close()
            cnnBDRFCfolio2.Close()

        Finally


        End Try

        ' The second query replaces the account rows in davCtaP with item rows from vwCdx,
        ' filtered on aStaAbiCdx.
        strCtaP = "SELECT * FROM vwCdx WHERE aStaAbiCdx = " & PreparaStr("1")
        Exhibe_CtaP()

        For intI = 0 To davCtaP.Count - 1

            ' Item rows with aVod "V" are left out of every item total.
            If davCtaP.Item(intI).Item("aVod") <> "V" Then

                Try

                    Try
                        decCan = davCtaP.Item(intI).Item("aCan")
                    Catch ex As Exception
                        decCan = 0
                    End Try

                    Try
                        decUni = davCtaP.Item(intI).Item("aUni")
                    Catch ex As Exception
                        decUni = 0
                    End Try

                    ' decTotal is not reset in this method, so it keeps adding to any value
                    ' already in it.
                    decSubtotal = decCan * decUni
                    decTotal = decTotal + decSubtotal

                    Try
                        intSup = Val(Mid(davCtaP.Item(intI).Item("aPlu"), 1, 1))
                    Catch ex As Exception
                        intSup = 1
                    End Try

                    ' The category slot is the character of modVecSup at the position given by the
                    ' first digit of aPlu, plus 1. For example, aPlu "3..." with modVecSup
                    ' "012..." picks "2", which gives slot 3. A first digit of 0 has no position in
                    ' modVecSup and gives slot 1.
                    Try
                        intSup = Val(Mid(modVecSup, Val(Mid(davCtaP.Item(intI).Item("aPlu"), 1, 1)), 1)) + 1
                    Catch ex As Exception
                        intSup = 1
                    End Try
                    ' decTip is indexed by the slot worked out above. A failed lookup puts the
                    ' subtotal in slot 1.
                    decTip(intSup) += decSubtotal

                    Try
                        intLoc = davCtaP.Item(intI).Item("aLoc")
                    Catch ex As Exception
                        intLoc = 0
                    End Try

                    Try
                        intHor = Val(Mid(davCtaP.Item(intI).Item("aHor"), 1, 2))
                    Catch ex As Exception
                        intHor = 0
                    End Try

                    ' Locations outside 1 to 9 are counted as location 1.
                    If intLoc < 1 Or intLoc > 9 Then
                        intLoc = 1
                    End If

                    ' Hours outside 1 to 23 go to 24, so a time of "00:15" counts under 24 and
                    ' "13:05" counts under 13.
                    If intHor < 1 Or intHor > 23 Then
                        intHor = 24
                    End If

                    decTotalLoc(intLoc) += decSubtotal
                    decTotalHor(intHor) += decSubtotal

                    ' decTotalSup uses the raw first digit of aPlu, from 0 to 9, not the mapped
                    ' slot used for decTip.
                    intK = Val(Mid(davCtaP.Item(intI).Item("aPlu"), 1, 1))
                    decTotalSup(intK) += decSubtotal

                    ' If an item row throws partway through, the totals already added for that row
                    ' stay in place, and the empty Catch moves on to the next row.
                    intTotPlus = intTotPlus + Val(davCtaP.Item(intI).Item("aCan"))

                Catch ex As Exception

                End Try

            End If

        Next

        ' Exhibe_venta runs only after both passes have filled their totals.
        Exhibe_venta()

        ' Puts back the connection string saved before the catalog switch.
        If modAno <> strAno Then
            modstrcnnBDRFC = strcnnBDRFCt
        End If

        cnnBDAvt.Close()
        cnnBDAvt.Dispose()

        cnnBDSum.Close()
        cnnBDSum.Dispose()

        ' Closing file 2 flushes it before Exhibe_ArchivoTxt shows it.
        FileClose(2)

        If intErr > 0 Then
            ' The beep sounds only when mMet is 0. The error file is shown either way.
            If mMet = 0 Then
                Beep()
            End If
            Exhibe_ArchivoTxt()
        End If

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub


End Class
