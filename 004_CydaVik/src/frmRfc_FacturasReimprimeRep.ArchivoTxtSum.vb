' Exports the rows visible in davInf to a pipe-delimited text file, one line per row, with helpers
' for the form's filter, progress bar, currency display, dollar conversion, client-name cleanup
' and catalog combos. Crear_ArchivoTxtSum sets intMax before Parametros_ProgressBar sizes the bar.
' It then opens file channel 1, copies each row's columns into form-level fields and calls
' Alta_Registro, which reads those fields and writes to the same channel. The loop counter intI is
' a form field shared by every loop here. Ejecuta_FiltroFe's RowFilter decides which rows davInf
' exposes, and therefore which rows get exported.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient


Partial Public Class frmRfc_FacturasReimprimeRep
    Inherits System.Windows.Forms.Form

    Private Sub Crear_ArchivoTxtSum()

        ' An empty view means no file is created or deleted, and no message is shown.
        If davInf.Count <= 0 Then
            Exit Sub
        End If

        ' The progress bar maximum comes from this count, so it must be set before
        ' Parametros_ProgressBar runs.
        intMax = davInf.Count

        Me.Parametros_ProgressBar()

        ' Each Replace starts from modRfc, so the value kept is the last one: modRfc with every
        ' space removed.
        strRfc2 = Replace(modRfc, "   ", "")
        strRfc2 = Replace(modRfc, "  ", "")
        strRfc2 = Replace(modRfc, " ", "")

        ' The file name is the path, a literal "1", the spaceless RFC, the selected month text and
        ' modAno; for example, RFC "ABC123" and month "05" give "...1ABC12305" followed by modAno
        ' and ".txt".
        strArch = mPathImce & "1" & strRfc2 & cmbMes.SelectedItem & modAno & ".txt"

        Try
            ' Removes a file left by an earlier run; the error raised when no such file exists is
            ' swallowed.
            Kill(strArch)
        Catch ex As Exception

        End Try

        ' Channel 1 is shared with Alta_Registro, which prints to it, and it is released by the
        ' FileClose below.
        FileOpen(1, strArch, OpenMode.Output)

        ' Binding davInf to the grid lets CurrentRowIndex be moved; every field below is read
        ' through davInf.Item(grdInf.CurrentRowIndex), so the read row follows the loop counter.
        Me.grdInf.DataSource = davInf

        ' The counter is the form field intI, which the conversion loops in this class also use.
        For Me.intI = 0 To davInf.Count - 1
            ' ****************************** '
            ' Incrementar la barra de avance '
            ' ****************************** '
            Me.grdInf.CurrentRowIndex = intI
            ' With Step 1 and Maximum equal to the row count, the bar reaches full on the last
            ' row.
            PBar1.PerformStep()

            ' The outer Try means a failure in Alta_Registro skips only that row.
            Try

                ' Each column is read in its own Try, so a missing column or a DBNull value (Trim
                ' fails on it) falls back to a default instead of dropping the row.
                Try
                    strRfc = davInf.Item(grdInf.CurrentRowIndex).Item("aRfc").Trim
                Catch exs As Exception
                    strRfc = ""
                End Try

                Try
                    strNomCli = davInf.Item(grdInf.CurrentRowIndex).Item("aNom").Trim
                Catch exs As Exception
                    strNomCli = ""
                End Try

                Try
                    strSer = davInf.Item(grdInf.CurrentRowIndex).Item("aSer").Trim
                Catch exs As Exception
                    strSer = ""
                End Try

                Try
                    strNumFol = davInf.Item(grdInf.CurrentRowIndex).Item("aFol").Trim
                    ' Normalizes the folio through an integer; for example, "000123" becomes
                    ' "123", and a non-numeric folio falls into the Catch as an empty string.
                    strNumFol = CInt(strNumFol).ToString
                Catch exs As Exception
                    strNumFol = ""
                End Try

                Try
                    datFecDoc = CDate(davInf.Item(grdInf.CurrentRowIndex).Item("aFecDoc"))
                Catch exs As Exception
                    ' An unreadable document date falls back to today.
                    datFecDoc = Today.Date
                End Try

                Try
                    strNumApr = davInf.Item(grdInf.CurrentRowIndex).Item("aNumApr").Trim
                Catch exs As Exception
                    strNumApr = ""
                End Try

                Try
                    strAnoApr = davInf.Item(grdInf.CurrentRowIndex).Item("aAnoApr").Trim
                Catch exs As Exception
                    strAnoApr = ""
                End Try

                Try
                    strFecExp = davInf.Item(grdInf.CurrentRowIndex).Item("aFecExp").Trim
                Catch exs As Exception
                    strFecExp = ""
                End Try

                Try
                    ' Amounts are not trimmed, and a failed read leaves 0.
                    decImp = davInf.Item(grdInf.CurrentRowIndex).Item("aImp")
                Catch exs As Exception
                    decImp = 0
                End Try

                Try
                    decIva = davInf.Item(grdInf.CurrentRowIndex).Item("aIva")
                Catch exs As Exception
                    decIva = 0
                End Try

                Try
                    decIeps = davInf.Item(grdInf.CurrentRowIndex).Item("aIepNet")
                Catch exs As Exception
                    decIeps = 0
                End Try

                Try
                    decTot = davInf.Item(grdInf.CurrentRowIndex).Item("aTot")
                Catch exs As Exception
                    decTot = 0
                End Try

                Try
                    strSta = davInf.Item(grdInf.CurrentRowIndex).Item("aSta").Trim
                Catch exs As Exception
                    strSta = ""
                End Try

                Try
                    strIet = davInf.Item(grdInf.CurrentRowIndex).Item("aIet").Trim
                Catch exs As Exception
                    strIet = ""
                End Try

                Try
                    strPedImp = davInf.Item(grdInf.CurrentRowIndex).Item("aPedImp").Trim
                Catch exs As Exception
                    strPedImp = ""
                End Try

                Try
                    strFecImp = davInf.Item(grdInf.CurrentRowIndex).Item("aFecImp").Trim
                Catch exs As Exception
                    strFecImp = ""
                End Try

                Try
                    strAduImp = davInf.Item(grdInf.CurrentRowIndex).Item("aAduImp").Trim
                Catch exs As Exception
                    strAduImp = ""
                End Try

                ' Without a pedimento, the import date and customs office are blanked even if the
                ' row has them.
                If Len(strPedImp) = 0 Then
                    strFecImp = "" : strAduImp = ""
                End If

                Try
                    strTip = davInf.Item(grdInf.CurrentRowIndex).Item("aTip").Trim

                Catch exs As Exception
                    strTip = ""
                End Try

                Try
                    datFecCanc = CDate(davInf.Item(grdInf.CurrentRowIndex).Item("aFecCanc"))
                Catch exs As Exception
                    ' An unreadable cancellation date falls back to today.
                    datFecCanc = Today.Date
                End Try

                Try
                    strMes = davInf.Item(grdInf.CurrentRowIndex).Item("aMesCanc").Trim
                Catch exs As Exception
                    strMes = ""
                End Try

                ' Alta_Registro takes its data only from the fields set above, so those fields
                ' must be filled first.
                Me.Alta_Registro()

            Catch exs As Exception

            End Try

        Next

        ' Closing the channel flushes the written lines; the message below then reports the path.
        FileClose(1)

        PBar1.Visible = False

        MessageBox.Show("Archivo creado en: " & vbCr & strArch, "Informe mensual creado...", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Builds one record from the fields filled by Crear_ArchivoTxtSum and appends it to channel 1,
    ''' which must already be open. The record starts and ends with "|", for example
    ''' "|RFC|A|15|...|".
    ''' </summary>
    Private Sub Alta_Registro()
        '*-*-* Crea la línea a ingresar en archivo de prueba... *-*-*
        strLinea = ""
        Try

            strLinea = strLinea & "|" & strRfc & "|"
            strLinea = strLinea & strSer & "|"
            strLinea = strLinea & strNumFol & "|"
            strLinea = strLinea & strNumApr & "|"
            strLinea = strLinea & strFecExp & "|"

            ' "###.00" always gives two decimals and no leading zero: 1234.5 gives "1234.50", 0.5
            ' gives ".50" and 0 gives ".00".
            strLinea = strLinea & Format((decImp), "###.00") & "|"
            strLinea = strLinea & Format((decIva), "###.00") & "|"

            strLinea = strLinea & strSta & "|"
            strLinea = strLinea & strIet & "|"
            strLinea = strLinea & strPedImp & "|"
            strLinea = strLinea & strFecImp & "|"
            strLinea = strLinea & strAduImp & "|"

            Try
                ' Print writes the text without a line terminator; a failure is shown to the user,
                ' and the newline below is still written.
                Print(1, strLinea)
            Catch exs As Exception
                MessageBox.Show(exs.Message.ToString)
            End Try

            ' The argument-less PrintLine ends the record, so every row takes exactly one line.
            PrintLine(1)            ' *-*-* Inserta salto de línea *-*-*

        Catch exs As Exception
        End Try
    End Sub

    '*-*-* Ejecutar FILTRO en davInf. Para Facturas.. *-*-*
    Private Sub Ejecuta_FiltroFe()
        ' The filter keeps rows of type F, K, N or X whose cancellation month equals the month in
        ' cmbMes.
        Dim strFil1 As String
        Dim strFil2 As String
        Dim strFil3 As String

        strFil1 = "(aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " OR aTip = " & PreparaStr("N") & " OR aTip = " & PreparaStr("X") & ")"
        ' The month passes through CInt, so "05" is compared as "5"; a non-numeric selection
        ' throws here before the filter is changed.
        strFil2 = "(aMesCanc = " & PreparaStr(CInt(cmbMes.SelectedItem).ToString) & ")"

        strFil3 = ""

        ' strFil1 is always non-empty at this point, so the result is always strFil1 AND strFil2.
        strFil3 = strFil1
        If strFil3 = "" Then
            strFil3 = strFil2
        Else
            strFil3 = strFil3 & " AND " & strFil2
        End If
        ' Setting RowFilter changes davInf.Count and the rows that Crear_ArchivoTxtSum exports;
        ' modStrFiltro keeps the same expression.
        davInf.RowFilter = strFil3
        modStrFiltro = strFil3
    End Sub

    ''' <summary>
    ''' Resets and shows the bar for a run of intMax steps, so the caller must set intMax first.
    ''' </summary>
    Private Sub Parametros_ProgressBar()

        ' The bar stays visible until Crear_ArchivoTxtSum hides it at the end.
        PBar1.Visible = True

        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1

    End Sub

    ''' <summary>
    ''' Switches the total labels and the grid caption to dollars, marked in green.
    ''' </summary>
    Private Sub Exhibe_Dolares()

        lblMon.Text = "Dólares"

        lblTotalTit.Text = "Total " & lblMon.Text

        lblTotalTit.ForeColor = Color.Green
        lblMon.ForeColor = Color.Green
        lblImporteTexto.ForeColor = Color.Green

        grdCdx.CaptionText = "Factura  en  Dólares"

        grdCdx.CaptionBackColor = Color.Green

    End Sub

    ''' <summary>
    ''' Switches the total labels and the grid caption to pesos, marked in blue, mirroring
    ''' Exhibe_Dolares.
    ''' </summary>
    Private Sub Exhibe_Pesos()

        lblMon.Text = "Pesos"

        lblTotalTit.Text = "Total " & lblMon.Text

        lblTotalTit.ForeColor = Color.Blue
        lblMon.ForeColor = Color.Blue
        lblImporteTexto.ForeColor = Color.Blue

        grdCdx.CaptionText = "Factura  en  Pesos"

        grdCdx.CaptionBackColor = Color.Blue

    End Sub

    ''' <summary>
    ''' Converts each tblGrid row's unit price to dollars by dividing it by the row's aTca, then
    ''' recomputes the extension. Each call divides again, so repeated calls keep shrinking the
    ''' prices.
    ''' </summary>
    Private Sub Convierte_a_Dolares()

        If davCdx.Count <= 0 Then : Exit Sub : End If

        For Me.intI = 0 To davCdx.Count - 1
            Try
                ' Rows are taken by position from the table behind dasCdx, and the count comes
                ' from davCdx.
                dr1 = dasCdx.Tables("tblGrid").Rows(intI)

                decTca = CDec(dr1.Item("aTca"))

                ' A rate below 1, including 0, is treated as 1, so the division never fails and
                ' never enlarges the price.
                If decTca < 1 Then
                    decTca = 1
                End If

                dr1.Item("aUnitario") = dr1.Item("aUnitario") / decTca
                ' Uses the already converted price; for example, aUnitario 200, aTca 20 and
                ' aCantidad 3 give 10 and 30.
                dr1.Item("aExtension") = dr1.Item("aUnitario") * dr1.Item("aCantidad")

            Catch ex As Exception
                ' A row whose values cannot be converted shows its error and is left unchanged,
                ' and the loop continues.
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Converts the unit price and tip of each tblFactura row by dividing them by aTca, with the
    ''' same floor of 1. No extension is recomputed here.
    ''' </summary>
    Private Sub Convierte_a_DolaresFactura()

        If davFactura.Count <= 0 Then : Exit Sub : End If

        For Me.intI = 0 To davFactura.Count - 1
            Try

                dr2 = dasFactura.Tables("tblFactura").Rows(intI)

                decTca = CDec(dr2.Item("aTca"))
                If decTca < 1 Then : decTca = 1 : End If

                dr2.Item("aUnitario") = dr2.Item("aUnitario") / decTca
                dr2.Item("aPropina") = dr2.Item("aPropina") / decTca

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Replaces punctuation, and every character that Windows forbids in file names (including
    ''' Chr(34), the double quote), with spaces, then collapses runs of spaces. For example, "A.B.,
    ''' S.A." becomes "A B S A ", and the trailing space stays.
    ''' </summary>
    Private Sub Eliminar_CaracteresMcli()
        Try
            mCli = Replace(mCli, ".", " ")
            mCli = Replace(mCli, "-", " ")
            mCli = Replace(mCli, ",", " ")
            mCli = Replace(mCli, "'", " ")
            mCli = Replace(mCli, "\", " ")
            mCli = Replace(mCli, "/", " ")
            mCli = Replace(mCli, ":", " ")
            mCli = Replace(mCli, "*", " ")
            mCli = Replace(mCli, "?", " ")
            mCli = Replace(mCli, "<", " ")
            mCli = Replace(mCli, ">", " ")
            mCli = Replace(mCli, "|", " ")
            mCli = Replace(mCli, Chr(34), " ")
            ' The longest run is replaced first; a single pass still leaves a double space in some
            ' longer runs.
            mCli = Replace(mCli, "    ", " ")
            mCli = Replace(mCli, "   ", " ")
            mCli = Replace(mCli, "  ", " ")
        Catch exs As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Refills the payment-form, payment-method, tax-regime, CFDI-use and relation-type combos;
    ''' each item starts with its catalog code followed by a description.
    ''' </summary>
    Private Sub Carga_Combos()


        cmbForPag.Items.Clear()

        ' Mid is 1-based and returns "" when mVecRfc is shorter than 37 characters, so only an
        ' explicit "1" in that position limits the list to cash and credit card.
        If Mid(mVecRfc, 37, 1) = "1" Then
            cmbForPag.Items.Add("01 Efectivo")
            cmbForPag.Items.Add("04 Tarjeta de crédito")
        Else
            cmbForPag.Items.Add("01 Efectivo")
            cmbForPag.Items.Add("02 Cheque nominativo")
            cmbForPag.Items.Add("03 Transferencia electrónica de fondos")
            cmbForPag.Items.Add("04 Tarjeta de crédito")
            cmbForPag.Items.Add("05 Monedero electrónico")
            cmbForPag.Items.Add("06 Dinero electrónico")
            cmbForPag.Items.Add("08 Vales de despensa")
            cmbForPag.Items.Add("12 Dación en pago")
            cmbForPag.Items.Add("13 Pago por subrogación")
            cmbForPag.Items.Add("14 Pago por consignación")
            cmbForPag.Items.Add("15 Condonación")
            cmbForPag.Items.Add("17 Compensación")
            cmbForPag.Items.Add("23 Novación")
            cmbForPag.Items.Add("24 Confusión")
            cmbForPag.Items.Add("25 Remisión de deuda")
            cmbForPag.Items.Add("26 Prescripción o caducidad")
            cmbForPag.Items.Add("27 A satisfacción del acreedor")
            cmbForPag.Items.Add("28 Tarjeta de débito")
            cmbForPag.Items.Add("29 Tarjeta de servicios")
            cmbForPag.Items.Add("30 Aplicacion de anticipos")
            cmbForPag.Items.Add("99 Por Definir")
        End If

        ' The payment-method, regime, use and relation lists are the same regardless of the flag
        ' above.
        cmbMetPag.Items.Clear()

        cmbMetPag.Items.Add("PUE Pago en una sola exhibición")
        cmbMetPag.Items.Add("PPD Pago en parcialidades o diferido")

        cmbRegFis.Items.Clear()

        cmbRegFis.Items.Add("601 General de Ley Personas Morales")
        cmbRegFis.Items.Add("603 Personas Morales con Fines no Lucrativos")
        cmbRegFis.Items.Add("605 Sueldos y Salarios e Ingresos Asimilables a Salarios")
        cmbRegFis.Items.Add("606 Arrendamiento")
        cmbRegFis.Items.Add("607 Régimen de Enajenacion o Adquisición de Bienes")
        cmbRegFis.Items.Add("608 Demás ingresos")
        cmbRegFis.Items.Add("609 Consolidación")
        cmbRegFis.Items.Add("610 Residentes en el Extranjero sin Establecimiento Permanente en México")
        cmbRegFis.Items.Add("611 Ingresos por Dividendos (socios y accionistas)")
        cmbRegFis.Items.Add("612 Personas Físicas con Actividades Empresariales y Profesionales")
        cmbRegFis.Items.Add("614 Ingresos por intereses")
        cmbRegFis.Items.Add("615 Régimen de los ingresos por obtencion de premios")
        cmbRegFis.Items.Add("616 Sin obligaciones fiscales")
        cmbRegFis.Items.Add("620 Sociedades Cooperativas de Producción que optan por diferir sus ingresos")
        cmbRegFis.Items.Add("621 Incorporación Fiscal")
        cmbRegFis.Items.Add("622 Actividades Agrícolas, Ganaderas, Silvícolas y Pequeras")
        cmbRegFis.Items.Add("623 Opcional para Grupos de Sociedades")
        cmbRegFis.Items.Add("624 Coordinados")
        cmbRegFis.Items.Add("625 Régimen de las Actividades Empresariales con ingresos a través de Plataformas Tecnológicas")
        cmbRegFis.Items.Add("626 Régimen Simplificado de Confianza")

        cmbUsoCfdi.Items.Clear()

        cmbUsoCfdi.Items.Add("G01 Adquisición de mercancías")
        cmbUsoCfdi.Items.Add("G02 Devoluciones,descuentos o bonificaciones")
        cmbUsoCfdi.Items.Add("G03 Gastos en general")
        cmbUsoCfdi.Items.Add("I01 Construcciones")
        cmbUsoCfdi.Items.Add("I02 Mobiliario y equipo de oficina por inversiones")
        cmbUsoCfdi.Items.Add("I03 Equipo de transporte")
        cmbUsoCfdi.Items.Add("I04 Equipo de computo y accesorios")
        cmbUsoCfdi.Items.Add("I05 Dados, troquels, moldes, matrices y herramental")
        cmbUsoCfdi.Items.Add("I06 Comunicaciones telefónicas")
        cmbUsoCfdi.Items.Add("I07 Comunicaciones satelitales")
        cmbUsoCfdi.Items.Add("I08 Otra maquinaria y equipo")
        cmbUsoCfdi.Items.Add("D01 Honorarios médicos, dentales y gastos hospitalarios")
        cmbUsoCfdi.Items.Add("D02 Gastos médicos por incapacidad o discapacidad")
        cmbUsoCfdi.Items.Add("D03 Gastos funerales")
        cmbUsoCfdi.Items.Add("D04 Donativos")
        cmbUsoCfdi.Items.Add("D05 Intereses reales efectivamente pagados por créditos hipotecrios (casa habitación")
        cmbUsoCfdi.Items.Add("D06 Aportaciones voluntarias al SAR")
        cmbUsoCfdi.Items.Add("D07 Primas por seguros de gastos médicos")
        cmbUsoCfdi.Items.Add("D08 Gastos de transportación escolar obligatoria")
        cmbUsoCfdi.Items.Add("D09 Depósitos en cuentas para el ahorro, primas que tengan con base planes de pensiones")
        cmbUsoCfdi.Items.Add("D10 Pagos por servicios educativos (colegiaturas)")
        cmbUsoCfdi.Items.Add("P01 Por definir")
        cmbUsoCfdi.Items.Add("S01 Sin efectos fiscales")
        cmbUsoCfdi.Items.Add("CP01 Pagos")
        cmbUsoCfdi.Items.Add("CN01 Nómina")


        ' Clearing each combo before adding items keeps repeated calls from duplicating entries.
        cmbTipRel.Items.Clear()

        cmbTipRel.Items.Add("01 Nota de crédito de los documentos relacionados")
        cmbTipRel.Items.Add("02 Nota de débito de los documentos relacionados")
        cmbTipRel.Items.Add("03 Devolución de mercancía sobre facturas o trslados previos")
        cmbTipRel.Items.Add("04 Sustitucion de los CFDI previos")
        cmbTipRel.Items.Add("05 Traslados de mercancías facturados previamente")
        cmbTipRel.Items.Add("06 Factura generada por los traslados previos")
        cmbTipRel.Items.Add("07 CFDI por aplicación de anticipo")
        cmbTipRel.Items.Add("08 Factura generada por pagos en parcialidades")
        cmbTipRel.Items.Add("09 Factura generada por pagos diferidos")

    End Sub

End Class
