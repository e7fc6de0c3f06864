' Builds a monthly invoice report and computes the totals for the invoice on screen. Carga_InfMes
' loads rows of type F, X and N from vwInfMesFe into davInf and binds them to grdInf. Carga_Vista
' then normalizes those rows in place, and Crear_ArchivoTxt writes each row through Alta_Registro
' to a text file. Calcula_total sums the detail lines in davCdx, calls Calcular_Retenciones for
' the withholdings and sets the labels and the amount in words. All of these methods communicate
' through shared form fields rather than parameters.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileSystem
Imports Microsoft.VisualBasic.Strings

Partial Public Class frmRfc_FacturasReimprimeRep
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes the subtotal, withholdings and total from the rows in davCdx, using decIva,
    ''' decIeps and decProp as already set. It stores the results in mTotIsrRet, mTotIvaRet,
    ''' modTotal and modImpTxt.
    ''' </summary>
    Private Sub Calcula_total()
        decSubtotal = 0
        decTotal = 0
        intReg = davCdx.Count.ToString
        If davCdx.Count > 0 Then
            For intI = 0 To davCdx.Count - 1
                ' Each row is made current and then unselected, so the grid cursor moves as the
                ' sum runs; it is reset to row 0 afterwards.
                grdCdx.CurrentRowIndex = intI
                Try
                    ' A value that cannot be read or converted counts as 0, so a bad row adds
                    ' nothing to the subtotal.
                    decSub = davCdx(grdCdx.CurrentRowIndex)("aExtension")
                Catch ex As Exception
                    decSub = 0
                End Try
                Try
                    decDsc = davCdx(grdCdx.CurrentRowIndex)("aDscNet")
                Catch ex As Exception
                    decDsc = 0
                End Try
                decSubtotal = decSubtotal + decSub
                grdCdx.UnSelect(grdCdx.CurrentRowIndex)
            Next
        End If
        If modPropIncl = "1" Then
            decTotal = decSubtotal + decIva + decProp
        Else
            decTotal = decSubtotal + decIva
        End If
        ' The VAT rate is derived from amounts already known; for example, IVA 160 on a subtotal
        ' of 1000 gives 16.00. If the division throws, the rate becomes 0.
        Try
            decPorcIva = (decIva / decSubtotal) * 100
        Catch ex As Exception
            decPorcIva = 0
        End Try
        LblIvaTit.Text = "Iva " + Format(decPorcIva, "#,##0.00").ToString + "%"
        ' Must run after decPorcIva is set, because the VAT withholding for system types 1 and 2
        ' is computed from it.
        Calcular_Retenciones()
        decTotRetIsr = Math.Round(decTotRetIsr, 2)
        decTotRetIva = Math.Round(decTotRetIva, 2)
        mTotIsrRet = decTotRetIsr
        mTotIvaRet = decTotRetIva
        ' Withholdings are subtracted and IEPS is added. For example, subtotal 1000, IVA 160, an
        ' ISR rate of 10 and an IVA factor of 0.5 give 1000 + 160 - 100 - 80 = 980.
        decTotal = decSubtotal + decIva - decTotRetIsr - decTotRetIva + decIeps
        ' For regularizations, the retained VAT is added instead of subtracted, and ISR and IEPS
        ' are left out.
        If modTipoSistema = "3" Then
            'solo columnas retenidas para las regularizaciones
            decTotal = decSubtotal + decIva + decTotRetIva
        End If
        lblRetIsr.Text = Format(mTotIsrRet, "#,##0.00").ToString
        lblRetIva.Text = Format(mTotIvaRet, "#,##0.00").ToString
        lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
        lblIeps.Text = Format(decIeps, "#,##0.00").ToString
        lblIva.Text = Format(decIva, "#,##0.00").ToString
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString
        lblReg.Text = davCdx.Count.ToString
        ' Reselects the first row unless the grid has no current row.
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.CurrentRowIndex = 0
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If

        '****************** seccion para convertir el importe a letras ***********************
        decTotal = Math.Round(decTotal, 2)
        ' The rounded total is handed to the converter, and its text output is cleared before
        ' conversion.
        claImpTxt.Clase_DblImporte = Convert.ToDouble(decTotal)
        claImpTxt.Clase_StrImporte = ""
        ' Currency "1" is passed to the converter as "D"; every other value is passed as "P".
        If strMon = "1" Then
            claImpTxt.Clase_StrMoneda = "D"
        Else
            claImpTxt.Clase_StrMoneda = "P"
        End If
        claImpTxt.Clase_ConvierteImporteAtexto()
        modImpTxt = claImpTxt.Clase_StrImporte

        ' modTotal receives the same rounded figure that was converted to words.
        modTotal = decTotal
    End Sub
    ''' <summary>
    ''' Sets the ISR and IVA withholdings according to modTipoSistema. For any value other than "0"
    ''' to "3", the previous amounts are kept.
    ''' </summary>
    Private Sub Calcular_Retenciones()
        Select Case modTipoSistema
            Case "0"
                decTotRetIsr = 0
                decTotRetIva = 0
                mTotIsrRet = 0
                mTotIvaRet = 0
            Case "1", "2"
                'estas se multiplican por el subtotal de la nota
                decTotRetIsr = (decSubtotal * moddecIsrRet) / 100
                ' moddecIsrRet acts as a percentage of the subtotal, while moddecIvaRet multiplies
                ' the VAT amount. For example, a subtotal of 1000 at 16% with a factor of 0.5
                ' gives 80.
                decTotRetIva = ((decSubtotal * decPorcIva) / 100) * moddecIvaRet
                mTotIsrRet = decTotRetIsr
                mTotIvaRet = decTotRetIva
            ' Type 3 keeps whatever retained VAT is already in mTotIvaRet and zeroes ISR.
            Case "3"
                decTotRetIsr = 0
                decTotRetIva = mTotIvaRet
                mTotIsrRet = 0
        End Select
    End Sub
    ''' <summary>
    ''' Replaces davInf with a fresh load of the monthly view and binds it to grdInf. On failure it
    ''' shows the message, and davInf keeps its previous value.
    ''' </summary>
    Private Sub Carga_InfMes()
        Try
            cnnBDRfcInf.ConnectionString = modstrcnnBDRFC
            cnnBDRfcInf.Open()
            ' Only document types F, X and N are included, sorted by folio.
            strInf = "SELECT * FROM vwInfMesFe " & _
                    "WHERE aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("X") & " OR aTip = " & PreparaStr("N") & " " & _
                    "ORDER BY aFol"

            dapInf.SelectCommand = New SqlCommand(strInf, cnnBDRfcInf)
            dasInf = New DataSet
            dapInf.Fill(dasInf, "tabInf")
            datInf = dasInf.Tables("tabInf")

            If dasInf IsNot Nothing Then
                'Accede a la primera tabla del DataSet.
                davInf = New DataView()
                davInf = dasInf.Tables("tabInf").DefaultView
                grdInf.DataSource = davInf
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The adapter and connection are released whether or not the load succeeded; the view
            ' stays bound to the filled table.
            dapInf.Dispose()
            dasInf.Dispose()
            cnnBDRfcInf.Close()
            cnnBDRfcInf.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Cleans the loaded rows in place so the grid and the text file see normalized values. Each
    ''' row is read by position from tabInf, which lines up with davInf only while the default view
    ''' has no sort or filter.
    ''' </summary>
    Private Sub Carga_Vista()
        If davInf.Count > 0 Then
            For intI = 0 To davInf.Count - 1
                Try
                    ' An error on one row is shown, and the loop continues with the next row.
                    dr1 = dasInf.Tables("tabInf").Rows(intI)
                    Try
                        Try
                            strRfc = dr1("aRfc").Trim()
                            ' The RFC is stripped of spaces, hyphens, periods, commas and
                            ' apostrophes. If the value cannot be read, it becomes empty.
                            strRfc = Replace(strRfc, "  ", "")
                            strRfc = Replace(strRfc, " ", "")
                            strRfc = Replace(strRfc, "-", "")
                            strRfc = Replace(strRfc, ".", "")
                            strRfc = Replace(strRfc, ",", "")
                            strRfc = Replace(strRfc, "'", "")
                        Catch ex As Exception
                            strRfc = ""
                        End Try
                        dr1("aRfc") = strRfc
                        Try
                            ' Converting the folio through CInt drops leading zeros; for example,
                            ' "00123" becomes "123". A non-numeric folio becomes empty.
                            strNumFol = CInt(dr1("aFol")).ToString
                        Catch ex As Exception
                            strNumFol = ""
                        End Try
                        dr1("aFol") = strNumFol
                        Try
                            strNumApr = dr1("aNumApr").Trim()
                        Catch ex As Exception
                            strNumApr = ""
                        End Try
                        Try
                            strAnoApr = dr1("aAnoApr").Trim()
                        Catch ex As Exception
                            strAnoApr = ""
                        End Try
                        ' 04/10/2006: Para incluir el Año en el No. Pedimento...
                        If Mid(mVecRfc, 14, 1) = "1" Then
                            ' The year of approval is prefixed only when character 14 of mVecRfc
                            ' is "1". For example, "07" and "12345" become "0712345".
                            dr1("aNumApr") = strAnoApr + strNumApr
                        End If
                        Try
                            ' Expects a "yyyy-mm-ddThh:mm:ss" value and rebuilds it as "dd/mm/yyyy
                            ' hh:mm:ss" from fixed character positions.
                            strFecExp = dr1("aFecExp").Trim()
                            strFecExp = Replace(strFecExp, "T", " ")
                            strFecExp = Mid(strFecExp, 9, 2) + "/" + Mid(strFecExp, 6, 2) + "/" + Mid(strFecExp, 1, 4) + " " + Mid(strFecExp, 12, 8)
                        Catch ex As Exception
                            strFecExp = ""
                        End Try
                        dr1("aFecExp") = strFecExp
                        Try
                            strTipo = dr1("aTip")
                        Catch ex As Exception
                            strTipo = ""
                        End Try
                        ' Rows of type N get aIet set to "E"; other rows keep their value.
                        If strTipo = "N" Then
                            dr1("aIet") = "E"
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Writes one record per row of davInf to a text file and reports the path. It does nothing
    ''' when the view is empty.
    ''' </summary>
    Private Sub Crear_ArchivoTxt()
        If davInf.Count > 0 Then
            ' intMax is set before the progress bar is configured, with one step per row.
            intMax = davInf.Count
            Parametros_ProgressBar()
            strRfc2 = Replace(modRfc, "   ", "")
            strRfc2 = Replace(modRfc, "  ", "")
            strRfc2 = Replace(modRfc, " ", "")
            ' The file name is the path, "1", the RFC, the month chosen in cmbMes, modAno and
            ' ".txt".
            strArch = mPathImce + "1" + strRfc2 & cmbMes.SelectedItem & modAno & ".txt"

            Try
                ' Any existing file is deleted first. A failure here, such as the file not
                ' existing, is ignored.
                Kill(strArch)
            Catch ex As Exception
            End Try
            ' File number 1 stays open for the whole loop and is used for every record.
            FileOpen(1, strArch, OpenMode.Output)

            grdInf.DataSource = davInf
            For intI = 0 To davInf.Count - 1
                ' Each row is made current, and its fields are copied into the shared variables
                ' that Alta_Registro reads.
                grdInf.CurrentRowIndex = intI
                PBar1.PerformStep()
                Try
                    Try
                        Try
                            strRfc = davInf((grdInf.CurrentRowIndex))("aRfc").Trim()
                        Catch ex As Exception
                            strRfc = ""
                        End Try
                        Try
                            strNomCli = davInf((grdInf.CurrentRowIndex))("aNom").Trim()
                        Catch ex As Exception
                            strNomCli = ""
                        End Try
                        Try
                            strSer = davInf((grdInf.CurrentRowIndex))("aSer").Trim()
                        Catch ex As Exception
                            strSer = ""
                        End Try
                        Try
                            strNumFol = CInt(davInf((grdInf.CurrentRowIndex))("aFol")).ToString
                        Catch ex As Exception
                            strNumFol = ""
                        End Try
                        Try
                            ' Dates that are missing or unreadable fall back to today, so every
                            ' record has a date.
                            datFecDoc = CDate(davInf((grdInf.CurrentRowIndex))("aFecDoc"))
                        Catch ex As Exception
                            datFecDoc = Today.Date
                        End Try
                        Try
                            strNumApr = davInf((grdInf.CurrentRowIndex))("aNumApr").Trim()
                        Catch ex As Exception
                            strNumApr = ""
                        End Try
                        Try
                            strAnoApr = davInf((grdInf.CurrentRowIndex))("aAnoApr").Trim()
                        Catch ex As Exception
                            strAnoApr = ""
                        End Try
                        Try
                            strFecExp = davInf((grdInf.CurrentRowIndex))("aFecExp").Trim()
                        Catch ex As Exception
                            strFecExp = ""
                        End Try
                        Try
                            decImp = davInf((grdInf.CurrentRowIndex))("aImp")
                        Catch ex As Exception
                            decImp = 0
                        End Try
                        Try
                            decIva = davInf((grdInf.CurrentRowIndex))("aIva")
                        Catch ex As Exception
                            decIva = 0
                        End Try
                        Try
                            decIeps = davInf((grdInf.CurrentRowIndex))("aIeps")
                        Catch ex As Exception
                            decIeps = 0
                        End Try
                        Try
                            decTot = davInf((grdInf.CurrentRowIndex))("aTot")
                        Catch ex As Exception
                            decTot = 0
                        End Try
                        Try
                            strSta = davInf((grdInf.CurrentRowIndex))("aSta").Trim()
                        Catch ex As Exception
                            strSta = ""
                        End Try
                        Try
                            strIet = davInf((grdInf.CurrentRowIndex))("aIet").Trim()
                        Catch ex As Exception
                            strIet = ""
                        End Try
                        Try
                            strPedImp = davInf((grdInf.CurrentRowIndex))("aPedImp").Trim()
                        Catch ex As Exception
                            strPedImp = ""
                        End Try
                        Try
                            strFecImp = davInf((grdInf.CurrentRowIndex))("aFecImp").Trim()
                        Catch ex As Exception
                            strFecImp = ""
                        End Try
                        Try
                            strAduImp = davInf((grdInf.CurrentRowIndex))("aAduImp").Trim()
                        Catch ex As Exception
                            strAduImp = ""
                        End Try
                        ' Import date and customs office are written only when there is an import
                        ' document number.
                        If Len(strPedImp) = 0 Then
                            strFecImp = ""
                            strAduImp = ""
                        End If
                        Try
                            strTip = davInf((grdInf.CurrentRowIndex))("aTip").Trim()
                        Catch ex As Exception
                            strTip = ""
                        End Try
                        Try
                            datFecCanc = CDate(davInf((grdInf.CurrentRowIndex))("aFecCanc"))
                        Catch ex As Exception
                            datFecCanc = Today.Date
                        End Try
                        Try
                            strMes = davInf((grdInf.CurrentRowIndex))("aMesCanc").Trim()
                        Catch ex As Exception
                            strMes = ""
                        End Try
                        ' An exception from the reads or from Alta_Registro is shown, and the loop
                        ' goes on to the next row.
                        Alta_Registro()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                Catch ex As Exception
                End Try
            Next
            ' The file is closed only after every row has been processed.
            Call FileClose(1)
            PBar1.Visible = False
            MessageBox.Show("Archivo creado en: " + Chr(13) + strArch, "Informe mensual creado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
