' Builds and shows the printable payment receipt for the folio in lblFolio. Leer_Factura2 loads
' the payment rows from vwCdxPag into the shared view davFac. Proceso_CrearPdf then adjusts
' amounts for the currency, fills in missing VAT, and builds a QR image. It also resolves
' catalogue texts from the combo boxes, adds detail and per-rate total rows to davFac, and stores
' everything in module-level variables. Finally it opens frmRfc_ImpReportes modally, which reads
' those variables and davFac.
Imports System.Data.SqlClient
Partial Public Class frmRfc_ConsultarFolFis2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gathers every field the report form reads; it must run to completion before
    ''' frmRfc_ImpReportes is shown, since that form takes its data from the shared variables set
    ''' here.
    ''' </summary>
    Private Sub Proceso_CrearPdf()
        ''*****************************************************************************
        ''************** VARIABLES PARA IMPRIMIR FACTURAS *****************************
        ''*****************************************************************************
        strTxt = strPathCfd & "\" & lblXml.Text

        Asignar_campos2()

        ' A blank or non-numeric folio becomes 0, so the query below then looks for folio 0.
        Try : intFolio = CInt(lblFolio.Text) : Catch ex As Exception : intFolio = 0 : End Try
        modStrFactura = intFolio.ToString

        ' Each call to Leer_Factura2 replaces davFac with a fresh view of the query result.
        strFac = "SELECT * FROM vwCdxPag WHERE aFol = " & PreparaStr(CStr(intFolio))
        Leer_Factura2()

        modMensaje = ""
        ''*****************************************************************************
        ''************** CAMPOS DE ENCABEZADO PARA IMPRIMIR FACTURAS ******************
        ''*****************************************************************************
        Select Case intMon
            ' The peso branch keeps the rows as read, except that when strTipMon is "1" every
            ' row's aDocPag is overwritten with decPag.
            Case 0
                If strTipMon = "1" Then
                    For intJ = 0 To davFac.Count - 1
                        Try : davFac.Item(intJ).Item("aDocPag") = decPag : Catch ex As Exception : End Try
                    Next
                End If
                modMoneda = "MXN  Peso Mexicano"
            Case 1
                ' The dollar branch reloads the rows and resets modDecIva before applying the same
                ' aDocPag override, but only when strTipMon is "0".
                strFac = "SELECT * FROM vwCdxPag WHERE aFol = " & PreparaStr(CStr(intFolio))
                Leer_Factura2()
                Cargar_Imagen()

                modDecIva = 0D
                If strTipMon = "0" Then
                    For intJ = 0 To davFac.Count - 1
                        Try : davFac.Item(intJ).Item("aDocPag") = decPag : Catch ex As Exception : End Try
                    Next
                End If
                Try
                    ' The exchange rate is shown with four decimals, for example 17.5 prints as
                    ' "17.5000"; if formatting fails, a rate of 0 is printed.
                    modMoneda = "USD  Dólar americano     TC " & Format(decTca, "#,##0.0000").ToString
                Catch ex As Exception
                    modMoneda = "USD  Dólar americano     TC " & Format(0, "#,##0.0000").ToString
                End Try
        End Select
        ''************************************************************
        ''Calculando Iva pues al mover pagos no esta tomando iva
        For intJ = 0 To davFac.Count - 1
            Try
                decIva = CDec(davFac.Item(intJ).Item("aAplIva"))
            Catch ex As Exception
                decIva = 0D
            End Try
            ' Only a row without stored VAT gets it; a stored 0 is a zero-rated payment and stays.
            If IsDBNull(davFac.Item(intJ).Item("aAplIva")) Then
                ' Backs the VAT out of the VAT-inclusive amount: with aCdxPag 116 and decPorcIva
                ' 16, the base is 116 / 1.16 = 100 and the VAT is 116 - 100 = 16.
                decIva = Math.Round(davFac.Item(intJ).Item("aCdxPag") / (1 + (decPorcIva / 100)), 2)
                decIva = davFac.Item(intJ).Item("aCdxPag") - decIva
                Try : davFac.Item(intJ).Item("aAplIva") = decIva : Catch ex As Exception : End Try
            End If
        Next
        ' Header fields come from the first row only; when davFac is empty, each Item(0) throws
        ' and the field falls back to an empty string.
        Try : mCliCve = davFac.Item(0).Item("aCli") : Catch ex As Exception : mCliCve = "" : End Try
        Try : mForPag = davFac.Item(0).Item("aForPag") : Catch ex As Exception : mForPag = "" : End Try
        Try : modClavePol = davFac.Item(0).Item("aPol") : Catch ex As Exception : modClavePol = "" : End Try
        Try : strEmail1 = davFac.Item(0).Item("aCliEma").Trim : Catch ex As Exception : strEmail1 = "" : End Try
        Try : strBcoEmi = davFac.Item(0).Item("aBcoEmi").Trim : Catch ex As Exception : strBcoEmi = "" : End Try
        Try : strBcoRec = davFac.Item(0).Item("aBcoRec").Trim : Catch ex As Exception : strBcoRec = "" : End Try
        mMail = ""
        If Len(strEmail1) > 0 Then mMail = "Documento PDF y XML enviado a: " & strEmail1.Trim
        Try : mCodBar = davFac.Item(0).Item("aQrc").Trim : Catch ex As Exception : mCodBar = "" : End Try
        ' The QR image is built from the first row's aQrc text before the image is loaded for the
        ' report.
        Crear_QrImage(mCodBar)
        Cargar_Imagen() 'imagen de codigo de barras
        ''************************************************************
        ''forma de pago
        For intI = 0 To 19
            ' Assumes cmbForPag holds at least 20 items, because setting an index past the end
            ' throws; items match when their first two characters equal the stored payment-form
            ' code.
            cmbForPag.SelectedIndex = intI
            If Mid(cmbForPag.SelectedItem, 1, 2) = mForPag Then mForPag = cmbForPag.SelectedItem : Exit For
        Next
        ' After the loop the selected item is the match, or the item at index 19 when nothing
        ' matched.
        mForPag = cmbForPag.SelectedItem
        ''************************************************************
        ''Regimen Fiscal
        For intI = 0 To 19
            cmbRegFis.SelectedIndex = intI
            ' Regime items are matched on their first three characters. If nothing matches, the
            ' issuer's regime is left empty.
            If Mid(cmbRegFis.SelectedItem, 1, 3) = strRegFis Then mRegFisEmpNom = cmbRegFis.SelectedItem : Exit For
        Next
        If Mid(cmbRegFis.SelectedItem, 1, 3) <> strRegFis Then mRegFisEmpNom = ""
        mRegFis = cmbRegFis.SelectedItem

        mMetPag = "PPD pago en parcialidades o diferido" : mMetPagDes = mMetPag
        mCtaPag = "P01 por definir"
        mLugExp2 = mLugExp : mLugExp = modCodPos
        mTipRel = "" : mUuidRel = "" : modImpTxt = "" : modStaRei = "R"
        mLeyenda = ""

        ' Every slash in the date becomes a dash.
        mFec = Replace(strFec, "/", "-")
        ''calculando importes por tasa de iva
        mNomPac = "Solución Factible"
        ' Totals are reset so that a second run does not add to the previous receipt's sums.
        decIva0 = 0D : decIva8 = 0D : decIva16 = 0D
        decSub0 = 0D : decSub8 = 0D : decSub16 = 0D
        For intI = 0 To davFac.Count - 1
            ' The taxable base is the paid amount minus its VAT; a null or unconvertible value
            ' gives a base of 0.
            Try : decBas = CDec(davFac.Item(intI).Item("aCdxPag") - davFac.Item(intI).Item("aAplIva")) : Catch ex As Exception : decBas = 0D : End Try
            Try
                ' The rate is recovered from the stored amounts: a VAT of 8 on a base of 100 gives
                ' 8, which rounds to 8 and becomes 0.08. A zero base makes the division throw, and
                ' the rate then defaults to 0.16.
                decTas = (davFac.Item(intI).Item("aAplIva") / decBas) * 100
                decTas = Math.Round(decTas, 0)
                decTas = decTas / 100
            Catch ex As Exception : decTas = 16D / 100D : End Try

            ' Only rates of exactly 0, 8 or 16 percent are added to a total; a row with any other
            ' rate still gets its detail texts but is left out of the sums.
            Select Case Int(decTas * 100D)
                Case 0
                    decSub0 = decSub0 + decBas : decIva0 = 0D
                Case 8
                    decSub8 = decSub8 + decBas : decIva8 = decIva8 + davFac.Item(intI).Item("aAplIva")
                Case 16
                    decSub16 = decSub16 + decBas : decIva16 = decIva16 + davFac.Item(intI).Item("aAplIva")
            End Select
            ' Every row gets the tax detail strings that the report prints below it.
            davFac.Item(intI).Item("aBas") = "Traslado     Base: " & Format(decBas, "#,##0.00").ToString
            davFac.Item(intI).Item("aIva") = "Impuesto: IVA"
            davFac.Item(intI).Item("aTipFac") = "TipoFactor: Tasa"
            davFac.Item(intI).Item("aTasCuo") = "TasaOcuota: " & Format(decTas, "#0.000000").ToString
            davFac.Item(intI).Item("aImp") = "Importe: " & Format(davFac.Item(intI).Item("aAplIva"), "#,##0.00").ToString
        Next
        ' Appends one summary row per rate that has a positive base. The SAT seal, stamp, QR and
        ' image fields are copied from the first row so the report shows the same values on the
        ' added rows.
        If decSub0 > 0D Then
            Try
                ' For the 0 percent rate the VAT total is always 0, since the loop never adds to
                ' decIva0.
                Dim drvNew0 As DataRowView
                drvNew0 = davFac.AddNew()
                drvNew0.BeginEdit()
                drvNew0.Item("aBas") = "TOTAL traslados    Base: " & Format(decSub0, "#,##0.00").ToString
                drvNew0.Item("aIva") = "Impuesto: IVA"
                drvNew0.Item("aTipFac") = "TipoFactor: Tasa"
                drvNew0.Item("aTasCuo") = "TasaOcuota: " & Format(0.0, "#0.000000").ToString
                drvNew0.Item("aImp") = "Importe: " & Format(decIva0, "#,##0.00").ToString
                drvNew0.Item("aCadOriCerSat") = davFac.Item(0).Item("aCadOriCerSat")
                drvNew0.Item("aSelloSat") = davFac.Item(0).Item("aSelloSat")
                drvNew0.Item("aFeSelDig") = davFac.Item(0).Item("aFeSelDig")
                drvNew0.Item("aQrc") = davFac.Item(0).Item("aQrc")
                drvNew0.Item("aJpg") = davFac.Item(0).Item("aJpg")
                drvNew0.EndEdit()
            Catch ex As Exception
            End Try
        End If
        If decSub8 > 0D Then
            Try
                Dim drvNew8 As DataRowView
                drvNew8 = davFac.AddNew()
                drvNew8.BeginEdit()
                drvNew8.Item("aBas") = "TOTAL traslados    Base: " & Format(decSub8, "#,##0.00").ToString
                drvNew8.Item("aIva") = "Impuesto: IVA"
                drvNew8.Item("aTipFac") = "TipoFactor: Tasa"
                drvNew8.Item("aTasCuo") = "TasaOcuota: " & Format(0.08, "#0.000000").ToString
                drvNew8.Item("aImp") = "Importe: " & Format(decIva8, "#,##0.00").ToString
                drvNew8.Item("aCadOriCerSat") = davFac.Item(0).Item("aCadOriCerSat")
                drvNew8.Item("aSelloSat") = davFac.Item(0).Item("aSelloSat")
                drvNew8.Item("aFeSelDig") = davFac.Item(0).Item("aFeSelDig")
                drvNew8.Item("aQrc") = davFac.Item(0).Item("aQrc")
                drvNew8.Item("aJpg") = davFac.Item(0).Item("aJpg")
                drvNew8.EndEdit()
            Catch ex As Exception
            End Try
        End If
        If decSub16 > 0D Then
            Try
                Dim drvNew16 As DataRowView
                drvNew16 = davFac.AddNew()
                drvNew16.BeginEdit()
                drvNew16.Item("aBas") = "TOTAL traslados    Base: " & Format(decSub16, "#,##0.00").ToString
                drvNew16.Item("aIva") = "Impuesto: IVA"
                drvNew16.Item("aTipFac") = "TipoFactor: Tasa"
                drvNew16.Item("aTasCuo") = "TasaOcuota: " & Format(0.16, "#0.000000").ToString
                drvNew16.Item("aImp") = "Importe: " & Format(decIva16, "#,##0.00").ToString
                drvNew16.Item("aCadOriCerSat") = davFac.Item(0).Item("aCadOriCerSat")
                drvNew16.Item("aSelloSat") = davFac.Item(0).Item("aSelloSat")
                drvNew16.Item("aFeSelDig") = davFac.Item(0).Item("aFeSelDig")
                drvNew16.Item("aQrc") = davFac.Item(0).Item("aQrc")
                drvNew16.Item("aJpg") = davFac.Item(0).Item("aJpg")
                drvNew16.EndEdit()
            Catch ex As Exception
            End Try
        End If
        mCliRfcXml = mCliRfc
        mCliMun = "" : mCliCurp = "" : mDiasCred = 0 : mPoliza = modClavePol : mMail = mMail
        ' modDataView hands davFac, including the added summary rows, to the report. mRe stays 1
        ' while the report dialog is open and is reset to 0 afterwards.
        modRep = 14 : mRe = 1 : modDataView = davFac
        For intI = 0 To 19 'forma del SAT
            cmbRegFis.SelectedIndex = intI
            ' The client's regime is matched on the first three characters of mCliCol; without a
            ' match the item at index 19 is used.
            If Mid(cmbRegFis.SelectedItem, 1, 3) = mCliCol Then mCliCol = cmbRegFis.SelectedItem : Exit For
        Next
        mCliCol = cmbRegFis.SelectedItem
        ' Left-pads the folio with zeros to eight characters, so 123 becomes "00000123". A folio
        ' longer than eight characters makes StrDup throw, and the value is kept unchanged.
        Try : modStrFactura = StrDup(8 - Len(modStrFactura), "0") + modStrFactura : Catch ex As Exception : End Try
        mFac = modStrFactura
        Try
            mCli = davFac.Item(0).Item("aCliNom").Trim
        Catch ex As Exception
            mCli = ""
        End Try
        Dim frmImp As New frmRfc_ImpReportes
        ' ShowDialog blocks until the report form closes, so mRe is only reset after printing or
        ' viewing has finished.
        frmImp.ShowDialog()
        frmImp.Dispose()
        mRe = 0
    End Sub
    ''' <summary>
    ''' Runs the SQL held in strFac and exposes the result as davFac, using the default view of
    ''' table "tabFac".
    ''' </summary>
    Private Sub Leer_Factura2() 'ABRE FACTURA
        Try
            ' The connection is opened for each read and closed in Finally, so it is never left
            ' open between calls.
            cnnBDOpeFac.ConnectionString = modstrcnnBDRFC
            cnnBDOpeFac.Open()
            dapFac.SelectCommand = New SqlCommand(strFac, cnnBDOpeFac)
            dasFac = New DataSet : dapFac.Fill(dasFac, "tabFac")
            If Not dasFac Is Nothing Then
                davFac = New DataView : davFac = dasFac.Tables("tabFac").DefaultView
            End If
        Catch ex As Exception
            ' On failure the error text is shown and davFac keeps whatever view it held before the
            ' call.
            MessageBox.Show(ex.Message.ToString) 'MANDA MENSAJE
        Finally
            dapFac.Dispose() : dasFac.Dispose()
            cnnBDOpeFac.Close() : cnnBDOpeFac.Dispose()
        End Try
    End Sub
End Class
