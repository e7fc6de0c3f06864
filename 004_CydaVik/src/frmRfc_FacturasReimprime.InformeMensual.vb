' Computes the totals shown on the reprint form and writes the monthly invoice report as a text
' file. Calcula_total adds up the line amounts in davCdx and derives the IVA rate. It then calls
' Calcular_Retenciones for the withholdings, fills the labels and turns the total into words
' through claImpTxt. For the report, Carga_InfMes loads vwInfMesFe into dasInf/davInf, Carga_Vista
' rewrites those rows in place, and Crear_ArchivoTxt walks the view and calls Alta_Registro for
' each row. Carga_InfMes must run first, and its edits reach the file only if Carga_Vista runs
' before Crear_ArchivoTxt. All of these methods share class-level fields such as intI, strRfc and
' decIva, so each one overwrites values the others read.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class frmRfc_FacturasReimprime
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the form's totals from davCdx. decIva, decProp and decIeps are not computed here,
    ''' so they must already hold their values when this runs.
    ''' </summary>
    Private Sub Calcula_total()
        decSubtotal = 0
        decTotal = 0
        intReg = CType(davCdx.Count.ToString, Integer)
        If davCdx.Count > 0 Then
            For intI = 0 To davCdx.Count - 1
                ' The grid cursor is moved to intI and the view is read at the grid's current
                ' index, so each pass reads the row just selected.
                grdCdx.CurrentRowIndex = intI
                Try
                    ' A missing or non-numeric extension counts as zero instead of stopping the
                    ' sum.
                    decSub = davCdx(grdCdx.CurrentRowIndex)("aExtension")
                Catch ex As System.Exception
                    decSub = 0
                End Try
                Try
                    decDsc = davCdx(grdCdx.CurrentRowIndex)("aDscNet")
                Catch ex As System.Exception
                    decDsc = 0
                End Try
                ' Only the extensions are summed; the discount read above does not enter the
                ' subtotal.
                decSubtotal = decSubtotal + decSub
                grdCdx.UnSelect(grdCdx.CurrentRowIndex)
            Next intI
        End If
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        'LÍNEAS AGREGADAS PARA SACAR PORCENTAJE DEL I.V.A
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        If modPropIncl = "1" Then
            decTotal = decSubtotal + decIva + decProp
        Else
            decTotal = decSubtotal + decIva
        End If
        Try
            ' The rate is the share of the subtotal that IVA represents, e.g. IVA 160 on subtotal
            ' 1000 gives 16. If the division throws, for instance on a zero subtotal, the rate
            ' falls back to 0.
            decPorcIva = (decIva / decSubtotal) * 100
        Catch ex As Exception
            decPorcIva = 0
        End Try
        LblIvaTit.Text = "Iva " & Format(decPorcIva, "#,##0.00").ToString & "%"

        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        'CALCULA RETENCIONES DE ISR E IVA
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        Call Calcular_Retenciones()
        decTotRetIsr = Round(decTotRetIsr, 2)
        decTotRetIva = Round(decTotRetIva, 2)
        mTotIsrRet = decTotRetIsr
        mTotIvaRet = decTotRetIva

        ' Example: subtotal 1000, IVA 160, ISR withheld 100, IVA withheld 80 and IEPS 0 give 1000
        ' + 160 - 100 - 80 + 0 = 980.
        decTotal = decSubtotal + decIva - decTotRetIsr - decTotRetIva + decIeps
        If modTipoSistema = "3" Then
            ' For system type "3" the whole formula is replaced: the withheld IVA is added rather
            ' than subtracted, and ISR and IEPS drop out.
            decTotal = decSubtotal + decIva + decTotRetIva
        End If
        If modPropIncl = "1" Then
            decTotal = decTotal + decProp
        End If
        lblRetIsr.Text = Format(mTotIsrRet, "#,##0.00").ToString
        lblRetIva.Text = Format(mTotIvaRet, "#,##0.00").ToString
        lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
        lblIeps.Text = Format(decIeps, "#,##0.00").ToString
        lblIva.Text = Format(decIva, "#,##0.00").ToString
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString
        lblReg.Text = davCdx.Count.ToString
        ' After the loop, the grid returns to the first row and selects it, but only if it has
        ' rows.
        If davCdx.Count > 0 Then
            grdCdx.CurrentRowIndex = 0
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        'CONVERSIÓN DE IMPORTE A TEXTO
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        decTotal = Round(decTotal, 2)
        claImpTxt.Clase_DblImporte = Convert.ToDouble(decTotal)
        claImpTxt.Clase_StrImporte = ""
        ' The currency code given to the converter depends on strMon: "1" selects "D" and anything
        ' else selects "P".
        If strMon = "1" Then
            claImpTxt.Clase_StrMoneda = "D"
        Else
            claImpTxt.Clase_StrMoneda = "P"
        End If
        claImpTxt.Clase_ConvierteImporteAtexto()
        modImpTxt = claImpTxt.Clase_StrImporte
        modTotal = decTotal
    End Sub
    ''' <summary>
    ''' Sets the ISR and IVA withholdings according to modTipoSistema. For a value outside "0" to
    ''' "4", every withholding field keeps whatever it held before.
    ''' </summary>
    Private Sub Calcular_Retenciones()
        Select Case modTipoSistema
            Case "0"
                decTotRetIsr = 0
                decTotRetIva = 0
                mTotIsrRet = 0
                mTotIvaRet = 0
            Case "1", "2"
                ' ISR withheld is a percentage of the subtotal, e.g. 1000 * 10 / 100 = 100 when
                ' moddecIsrRet is 10.
                decTotRetIsr = (decSubtotal * moddecIsrRet) / 100
                ' IVA withheld is the IVA on the subtotal times moddecIvaRet used as a factor,
                ' e.g. (1000 * 16 / 100) * 0.5 = 80.
                decTotRetIva = ((decSubtotal * decPorcIva) / 100) * moddecIvaRet
                mTotIsrRet = decTotRetIsr
                mTotIvaRet = decTotRetIva
            Case "3"
                decTotRetIsr = 0
                ' Type "3" takes the IVA withholding from whatever mTotIvaRet already holds and
                ' leaves that field as it is.
                decTotRetIva = mTotIvaRet
                mTotIsrRet = 0
            Case "4"
                decTotRetIsr = 0
                ' Type "4" withholds the whole IVA amount.
                decTotRetIva = decIva
                mTotIsrRet = 0
                mTotIvaRet = decTotRetIva
        End Select
    End Sub
    ''' <summary>
    ''' Loads the monthly report rows of types F, X and N, ordered by folio, and binds them to
    ''' grdInf.
    ''' </summary>
    Private Sub Carga_InfMes()
        Try
            cnnBDRfcInf.ConnectionString = modstrcnnBDRFC
            cnnBDRfcInf.Open()

            ' The three type letters go through PreparaStr before being joined into the query
            ' text.
            strInf = "SELECT * FROM vwInfMesFe WHERE aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("X") & " OR aTip = " & PreparaStr("N") & " ORDER BY aFol"
            dapInf.SelectCommand = New SqlCommand(strInf, cnnBDRfcInf)
            dasInf = New DataSet
            dapInf.Fill(dasInf, "tabInf")
            datInf = dasInf.Tables("tabInf")
            If Not dasInf Is Nothing Then
                davInf = New DataView
                davInf = dasInf.Tables("tabInf").DefaultView
                grdInf.DataSource = davInf
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapInf.Dispose()
            dasInf.Dispose()
            cnnBDRfcInf.Close()
            cnnBDRfcInf.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Normalizes the loaded rows in place so the report file gets cleaned values. Each row has its
    ''' own error handler, so a bad row shows a message and the loop moves on.
    ''' </summary>
    Private Sub Carga_Vista()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'COLOCA INFORMACIÓN DE CAMPOS EN LA TABLA A SALVAR
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If davInf.Count > 0 Then
            For intI = 0 To davInf.Count - 1
                Try
                    ' Rows are taken from the table by position while the loop count comes from
                    ' davInf, the table's default view.
                    dr1 = dasInf.Tables("tabInf").Rows(intI)
                    '''''''''''''''''''''''''''''''''''''''''
                    'PREPARA campos y los guarda
                    '''''''''''''''''''''''''''''''''''''''''
                    Try
                        Try
                            ' A DBNull value has no Trim, so a null RFC goes to the catch and
                            ' becomes empty.
                            strRfc = dr1("aRfc").Trim
                            ' The RFC is stripped of spaces, hyphens, dots, commas and
                            ' apostrophes, e.g. "ABC-010203 X1." becomes "ABC010203X1".
                            strRfc = Replace(strRfc, "  ", "")
                            strRfc = Replace(strRfc, " ", "")
                            strRfc = Replace(strRfc, "-", "")
                            strRfc = Replace(strRfc, ".", "")
                            strRfc = Replace(strRfc, ",", "")
                            strRfc = Replace(strRfc, "'", "")
                        Catch ex As System.Exception
                            strRfc = ""
                        End Try
                        dr1("aRfc") = strRfc
                        Try
                            ' Converting to Integer and back drops leading zeros, e.g. "00123"
                            ' becomes "123". A folio that cannot be converted is written back as
                            ' empty text.
                            strNumFol = CType(dr1("aFol"), Integer).ToString
                        Catch ex As System.Exception
                            strNumFol = ""
                        End Try
                        dr1("aFol") = strNumFol
                        Try
                            strNumApr = dr1("aNumApr").Trim
                        Catch ex As System.Exception
                            strNumApr = ""
                        End Try
                        Try
                            strAnoApr = dr1("aAnoApr").Trim
                        Catch ex As System.Exception
                            strAnoApr = ""
                        End Try
                        ' Mid is 1-based. When the 14th character of mVecRfc is "1", the approval
                        ' number is prefixed with its year.
                        If Mid(mVecRfc, 14, 1) = "1" Then
                            dr1("aNumApr") = strAnoApr & strNumApr
                        End If
                        Try
                            strFecExp = dr1("aFecExp").Trim
                            strFecExp = Replace(strFecExp, "T", " ")
                            ' Reorders an ISO-style "yyyy-mm-ddThh:mm:ss" value into "dd/mm/yyyy
                            ' hh:mm:ss", using the positions of each part after the T is replaced
                            ' by a space.
                            strFecExp = Mid(strFecExp, 9, 2) & "/" & Mid(strFecExp, 6, 2) & "/" & Mid(strFecExp, 1, 4) & " " & Mid(strFecExp, 12, 8)
                        Catch ex As System.Exception
                            strFecExp = ""
                        End Try
                        dr1("aFecExp") = strFecExp
                        Try
                            strTipo = dr1("aTip")
                        Catch ex As System.Exception
                            strTipo = ""
                        End Try
                        ' Rows of type "N" have aIet forced to "E".
                        If strTipo = "N" Then
                            dr1("aIet") = "E"
                        End If
                    Catch ex As System.Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try
                Catch ex As System.Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Writes one report line per row of davInf into a text file named after the RFC, the selected
    ''' month and the year. The file is replaced if it already exists.
    ''' </summary>
    Private Sub Crear_ArchivoTxt()
        If davInf.Count > 0 Then
            ' intMax holds the row count before Parametros_ProgressBar is called, and the bar is
            ' stepped once per row below.
            intMax = davInf.Count
            Call Parametros_ProgressBar()

            strRfc2 = Replace(modRfc, "   ", "")
            strRfc2 = Replace(modRfc, "  ", "")
            strRfc2 = Replace(modRfc, " ", "")
            ' The name is the path, then "1", then the RFC, the selected month and modAno, then
            ' ".txt".
            strArch = mPathImce & "1" & strRfc2 & cmbMes.SelectedItem & modAno & ".txt"
            Try
                ' Deleting the old file first means a missing file is not an error; any failure
                ' here is ignored.
                Kill(strArch)
            Catch ex As Exception
            End Try
            ' Output mode creates the file, and channel 1 stays open until FileClose after the
            ' loop.
            FileOpen(1, strArch, OpenMode.Output)
            ' The grid is never shown; Mono's DataGrid moves its cursor (CurrentRowIndex) only once
            ' it has a window.
            Dim hndGrid As IntPtr = grdInf.Handle
            grdInf.DataSource = davInf
            For intI = 0 To davInf.Count - 1
                grdInf.CurrentRowIndex = intI
                PBar1.PerformStep()
                ' A failure anywhere in a row, including inside Alta_Registro, skips that row
                ' and shows the error. The loop goes on and the file is still closed.
                Try
                    '''''''''''''''''''''''''''''''''''''''''
                    'PREPARA campos y los envía al archivo
                    '''''''''''''''''''''''''''''''''''''''''
                    Try
                        strRfc = davInf(grdInf.CurrentRowIndex)("aRfc").Trim
                    Catch ex As System.Exception
                        strRfc = ""
                    End Try
                    Try
                        strNomCli = davInf(grdInf.CurrentRowIndex)("aNom").Trim
                    Catch ex As System.Exception
                        strNomCli = ""
                    End Try
                    Try
                        strSer = davInf(grdInf.CurrentRowIndex)("aSer").Trim
                    Catch ex As System.Exception
                        strSer = ""
                    End Try
                    Try
                        ' As in Carga_Vista, the folio is written without leading zeros, and it is
                        ' empty when it cannot be converted.
                        strNumFol = CType(davInf(grdInf.CurrentRowIndex)("aFol"), Integer).ToString
                    Catch ex As System.Exception
                        strNumFol = ""
                    End Try
                    Try
                        datFecDoc = CType(davInf(grdInf.CurrentRowIndex)("aFecDoc"), DateTime)
                    Catch ex As System.Exception
                        ' A missing or invalid document date falls back to today's date instead of
                        ' skipping the row.
                        datFecDoc = Today.Date
                    End Try
                    Try
                        strNumApr = davInf(grdInf.CurrentRowIndex)("aNumApr").Trim
                    Catch ex As System.Exception
                        strNumApr = ""
                    End Try
                    Try
                        strAnoApr = davInf(grdInf.CurrentRowIndex)("aAnoApr").Trim
                    Catch ex As System.Exception
                        strAnoApr = ""
                    End Try
                    Try
                        strFecExp = davInf(grdInf.CurrentRowIndex)("aFecExp").Trim
                    Catch ex As System.Exception
                        strFecExp = ""
                    End Try
                    Try
                        ' Amounts that are missing or not numeric become 0. decIva is the same
                        ' field Calcula_total reads, so this loop leaves it holding the last row's
                        ' IVA.
                        decImp = CType(davInf(grdInf.CurrentRowIndex)("aImp"), Decimal)
                    Catch ex As System.Exception
                        decImp = 0
                    End Try
                    Try
                        decIva = CType(davInf(grdInf.CurrentRowIndex)("aIva"), Decimal)
                    Catch ex As System.Exception
                        decIva = 0
                    End Try
                    Try
                        decIeps = CType(davInf(grdInf.CurrentRowIndex)("aIeps"), Decimal)
                    Catch ex As System.Exception
                        decIeps = 0
                    End Try
                    Try
                        decTot = CType(davInf(grdInf.CurrentRowIndex)("aTot"), Decimal)
                    Catch ex As System.Exception
                        decTot = 0
                    End Try
                    Try
                        strSta = davInf(grdInf.CurrentRowIndex)("aSta").Trim
                    Catch ex As System.Exception
                        strSta = ""
                    End Try
                    Try
                        strIet = davInf(grdInf.CurrentRowIndex)("aIet").Trim
                    Catch ex As System.Exception
                        strIet = ""
                    End Try
                    Try
                        strPedImp = davInf(grdInf.CurrentRowIndex)("aPedImp").Trim
                    Catch ex As System.Exception
                        strPedImp = ""
                    End Try
                    Try
                        strFecImp = davInf(grdInf.CurrentRowIndex)("aFecImp").Trim
                    Catch ex As System.Exception
                        strFecImp = ""
                    End Try
                    Try
                        strAduImp = davInf(grdInf.CurrentRowIndex)("aAduImp").Trim
                    Catch ex As System.Exception
                        strAduImp = ""
                    End Try
                    ' Without a pedimento number, its date and customs office are blanked even if
                    ' the row holds values for them.
                    If Len(strPedImp) = 0 Then
                        strFecImp = ""
                        strAduImp = ""
                    End If
                    Try
                        strTip = davInf(grdInf.CurrentRowIndex)("aTip").Trim
                    Catch ex As System.Exception
                        strTip = ""
                    End Try
                    Try
                        datFecCanc = CType(davInf(grdInf.CurrentRowIndex)("aFecCanc"), DateTime)
                    Catch ex As System.Exception
                        ' As with the document date, a missing cancellation date becomes today's
                        ' date.
                        datFecCanc = Today.Date
                    End Try
                    Try
                        strMes = davInf(grdInf.CurrentRowIndex)("aMesCanc").Trim
                    Catch ex As System.Exception
                        strMes = ""
                    End Try
                    'ENVÍA A ARCHIVO TXT EL REGISTRO ACTUAL
                    Call Alta_Registro()
                Catch ex As System.Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Next intI
            ' Runs after every row has been tried, including rows that failed, so the file is
            ' always closed once the loop ends.
            FileClose(1)
            PBar1.Visible = False
            ' Chr(13) puts the file path on its own line in the message.
            MessageBox.Show("Archivo creado en: " & Chr(13) & strArch, "Informe mensual creado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
End Class
