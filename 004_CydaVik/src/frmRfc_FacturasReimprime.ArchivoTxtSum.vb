' Builds a monthly pipe-delimited text file from the invoice rows that davInf currently exposes,
' and holds helpers for the same form: a row filter on document type and month, progress-bar
' setup, peso/dollar display styling, in-place division of prices by an exchange rate, cleanup of
' characters in mCli, and filling the catalog combos. Crear_ArchivoTxtSum reads each row's columns
' into form-level fields and then calls Alta_Registro, which turns those fields into one line. The
' two share state only through those fields and file number 1, so Alta_Registro must run after the
' fields are set and while file 1 is open. Ejecuta_FiltroFe narrows davInf by setting its
' RowFilter, and that filter decides which rows the file receives.
Option Strict Off
Option Explicit On

Partial Public Class frmRfc_FacturasReimprime
	Inherits System.Windows.Forms.Form

    Private Sub Crear_ArchivoTxtSum()
        ' An empty view produces no file and no message.
        If davInf.Count <= 0 Then Exit Sub

        intMax = davInf.Count
        Parametros_ProgressBar()

        ' Each Replace starts again from modRfc rather than from strRfc2, so only the last one
        ' counts: strRfc2 ends up as modRfc with every space removed.
        strRfc2 = Replace(modRfc, "   ", "")
        strRfc2 = Replace(modRfc, "  ", "")
        strRfc2 = Replace(modRfc, " ", "")

        ' The parts are joined with no separators: the output path, a literal "1", the cleaned
        ' RFC, the month text selected in cmbMes and modAno.
        strArch = mPathImce & "1" & strRfc2 & cmbMes.SelectedItem & modAno & ".txt"

        Try
            ' Any earlier file of the same name is deleted, and a failure (for example, no such
            ' file) is ignored so that creation still goes ahead.
            Kill(strArch)
        Catch ex As Exception

        End Try
        ' File number 1 is fixed here and reused by Alta_Registro, so no other handle may hold
        ' number 1 while the loop runs.
        FileOpen(1, strArch, OpenMode.Output)

        grdInf.DataSource = davInf
        ' Each row is selected in the bound grid, and its values are read back through
        ' grdInf.CurrentRowIndex, so row intI of the view is the row written, in the view's
        ' current filter and sort order.
        For intI = 0 To davInf.Count - 1
            grdInf.CurrentRowIndex = intI
            ' One step per row fills the bar exactly, because Parametros_ProgressBar set Maximum
            ' to the row count and Step to 1.
            PBar1.PerformStep()
            Try
                Try
                    ' Every column is read in its own Try, so an absent column or a null value
                    ' that cannot be trimmed falls back to an empty string or zero instead of
                    ' dropping the row.
                    strRfc = davInf(grdInf.CurrentRowIndex)("aRfc").Trim

                Catch ex As Exception
                    strRfc = ""
                End Try

                Try
                    strNomCli = davInf(grdInf.CurrentRowIndex)("aNom").Trim
                Catch ex As Exception
                    strNomCli = ""
                End Try

                Try
                    strSer = davInf(grdInf.CurrentRowIndex)("aSer").Trim
                Catch ex As Exception
                    strSer = ""
                End Try

                Try
                    strNumFol = davInf(grdInf.CurrentRowIndex)("aFol").Trim
                    ' The round trip through CInt drops leading zeros, so "00042" becomes "42"; a
                    ' folio that is not numeric is written as an empty field.
                    strNumFol = CInt(strNumFol).ToString
                Catch ex As Exception
                    strNumFol = ""
                End Try


                Try
                    datFecDoc = davInf(grdInf.CurrentRowIndex)("aFecDoc")
                Catch
                    ' A missing document date falls back to today's date.
                    datFecDoc = Today.Date
                End Try

                Try
                    strNumApr = davInf(grdInf.CurrentRowIndex)("aNumApr").Trim
                Catch
                    strNumApr = ""
                End Try

                Try
                    strAnoApr = davInf(grdInf.CurrentRowIndex)("aAnoApr").Trim
                Catch
                    strAnoApr = ""
                End Try

                Try
                    strFecExp = davInf(grdInf.CurrentRowIndex)("aFecExp").Trim
                Catch
                    strFecExp = ""
                End Try

                Try
                    ' Missing amounts become 0, and Alta_Registro's "###.00" format prints a zero
                    ' as ".00".
                    decImp = davInf(grdInf.CurrentRowIndex)("aImp")
                Catch
                    decImp = 0
                End Try

                Try
                    decIva = davInf(grdInf.CurrentRowIndex)("aIva")
                Catch
                    decIva = 0
                End Try

                Try
                    decIeps = davInf(grdInf.CurrentRowIndex)("aIepNet")
                Catch
                    decIeps = 0
                End Try

                Try
                    decTot = davInf(grdInf.CurrentRowIndex)("aTot")
                Catch
                    decTot = 0
                End Try

                Try
                    strSta = davInf(grdInf.CurrentRowIndex)("aSta").Trim
                Catch
                    strSta = ""
                End Try

                Try
                    strIet = davInf(grdInf.CurrentRowIndex)("aIet").Trim
                Catch
                    strIet = ""
                End Try

                'Pedimento de Importacion
                Try
                    strPedImp = davInf(grdInf.CurrentRowIndex)("aPedImp").Trim
                Catch ex As Exception
                    strPedImp = ""
                End Try

                'fecha de pedimento 
                Try
                    strFecImp = davInf(grdInf.CurrentRowIndex)("aFecImp").Trim
                Catch ex As Exception
                    strFecImp = ""
                End Try


                'aduana de pedimento 
                Try
                    strAduImp = davInf(grdInf.CurrentRowIndex)("aAduImp").Trim
                Catch ex As Exception
                    strAduImp = ""
                End Try

                ' With no import document number, the import date and customs fields are blanked
                ' as well, so the three are either all present or all empty.
                If Len(strPedImp) = 0 Then
                    strFecImp = ""
                    strAduImp = ""
                End If

                Try
                    strTip = davInf(grdInf.CurrentRowIndex)("aTip").Trim
                Catch ex As Exception
                    strTip = ""
                End Try

                Try
                    datFecCanc = davInf(grdInf.CurrentRowIndex)("aFecCanc")
                Catch ex As Exception
                    datFecCanc = Today.Date
                End Try

                Try
                    strMes = davInf(grdInf.CurrentRowIndex)("aMesCanc").Trim
                Catch ex As Exception
                    strMes = ""
                End Try

                ' Writes the line from the fields just set; any exception that escapes the inner
                ' handlers skips this row silently and the loop moves on.
                Alta_Registro()

            Catch exc As Exception

            End Try

        Next
        ' Closes file 1 so the text is flushed before the message reports the path.
        FileClose(1)
        PBar1.Visible = False
        MessageBox.Show("Archivo creado en: " & Chr(13) & strArch, "Informe mensual creado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub Alta_Registro()
        ' Cleared first because strLinea is form-level and would otherwise still hold the previous
        ' row.
        strLinea = ""

        Try

            ' The line starts with a pipe and every field ends with one, so a row looks like
            ' "|RFC|serie|folio|...|aduana|" with twelve fields; the name, IEPS, total, type and
            ' the date-typed values read by the caller are not part of it.
            strLinea = strLinea & "|" & strRfc & "|"        'Rfc 13
            strLinea = strLinea + strSer + "|"              'Serie de la factura
            strLinea = strLinea + strNumFol + "|"           'Num Factura
            strLinea = strLinea + strNumApr + "|"           'Folio Fiscal
            strLinea = strLinea + strFecExp + "|"           'Fecha de Cancelacion
            ' Example: 1234.5 becomes "1234.50" and 0.5 becomes ".50"; the pattern adds no
            ' thousands separator and no leading zero.
            strLinea = strLinea & Format(decImp, "###.00") & "|" 'importe
            strLinea = strLinea & Format(decIva, "###.00") & "|" 'iva

            strLinea = strLinea & strSta + "|"           'Estatus de la fact
            strLinea = strLinea & strIet + "|"              'Etiqueta Transferencia Elect.
            strLinea = strLinea & strPedImp + "|"           'Pedimento de Importacion
            strLinea = strLinea + strFecImp + "|"     ' fecha pedimento 
            strLinea = strLinea + strAduImp + "|"     ' Aduana importacion 

            'escribimos el archivo
            Try
                ' Print writes the text without a line break, and PrintLine(1) below ends the
                ' record; if Print fails, the message is shown and the line break is still
                ' written.
                Print(1, strLinea)

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
            PrintLine(1)

        Catch

        End Try
    End Sub
    Private Sub Ejecuta_FiltroFe()
        Dim strFiltroMes As String
        Dim strFiltroTip As String
        Dim strFiltro2 As String
        ' Keeps only the document types F, K, N and X, joined with OR inside parentheses so the
        ' AND added below applies to the whole group.
        strFiltroTip = "(aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " OR aTip = " & PreparaStr("N") & " OR aTip = " & PreparaStr("X") & ")"
        ' The selected month passes through CInt, so an item such as "03" is compared as "3"; an
        ' item that is not numeric raises here before the filter changes.
        strFiltroMes = "(aMesCanc = " & PreparaStr(CInt(cmbMes.SelectedItem).ToString) & ")"
        strFiltro2 = ""
        strFiltro2 = strFiltroTip
        ' strFiltroTip is always filled just above, so the AND branch is the one taken, giving
        ' "(type group) AND (aMesCanc = month)".
        If strFiltro2 = "" Then
            strFiltro2 = strFiltroMes
        Else
            strFiltro2 = strFiltro2 & " AND " & strFiltroMes
        End If
        ' Setting RowFilter changes davInf.Count and the row order that Crear_ArchivoTxtSum later
        ' walks.
        davInf.RowFilter = strFiltro2
        modStrFiltro = strFiltro2
    End Sub
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        ' Maximum comes from intMax, which the caller must set to the number of steps it will
        ' perform.
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub
    Private Sub Exhibe_Dolares()
        ' The dollar and peso views differ only in label text, in the grid caption and in color,
        ' green here and blue in Exhibe_Pesos; no amounts change.
        lblMon.Text = "Dólares"
        lblTotalTit.Text = "Total " & lblMon.Text
        lblTotalTit.ForeColor = Color.Green
        lblMon.ForeColor = Color.Green
        lblImporteTexto.ForeColor = Color.Green
        grdCdx.CaptionText = "Factura  en  Dólares"
        grdCdx.CaptionBackColor = Color.Green
    End Sub
    Private Sub Exhibe_Pesos()
        lblMon.Text = "Pesos"
        lblTotalTit.Text = "Total " & lblMon.Text
        lblTotalTit.ForeColor = Color.Blue
        lblMon.ForeColor = Color.Blue
        lblImporteTexto.ForeColor = Color.Blue
        grdCdx.CaptionText = "Factura  en  Pesos"
        grdCdx.CaptionBackColor = Color.Blue
    End Sub

    Private Sub Convierte_a_Dolares()
        If davCdx.Count <= 0 Then Exit Sub
        ' The loop counts rows of the davCdx view but indexes rows of the tblGrid table by
        ' position, so it depends on the two matching one to one.
        For intI = 0 To davCdx.Count - 1
            Try
                dr1 = dasCdx.Tables("tblGrid").Rows(intI)

                decTca = CDec(dr1("aTca"))
                ' A rate below 1, including 0, is treated as 1, which avoids dividing by zero and
                ' leaves such rows unchanged.
                If decTca < 1 Then decTca = 1

                ' Example: unit 200 at rate 20 becomes 10, and with quantity 3 the extension is
                ' recomputed as 30. Values are overwritten in place, so a second call divides
                ' again.
                dr1("aUnitario") = dr1("aUnitario") / decTca
                dr1("aExtension") = dr1("aUnitario") * dr1("aCantidad")
            Catch exc As Exception
                ' A failing row shows its error and the loop continues with the next row.
                MessageBox.Show(exc.Message.ToString)
            End Try
        Next
    End Sub
    Private Sub Convierte_a_DolaresFactura()
        ' Same pattern as Convierte_a_Dolares for tblFactura: the unit price and the tip are
        ' divided in place, and no extension is recomputed here.
        If davFactura.Count <= 0 Then Exit Sub
        For intI = 0 To davFactura.Count - 1
            Try
                dr2 = dasFactura.Tables("tblFactura").Rows(intI)

                decTca = CDec(dr2("aTca"))
                If decTca < 1 Then decTca = 1

                dr2("aUnitario") = dr2("aUnitario") / decTca
                dr2("aPropina") = dr2("aPropina") / decTca
            Catch exc As Exception
                MessageBox.Show(exc.Message.ToString)
            End Try
        Next
    End Sub
    Private Sub Eliminar_CaracteresMcli()
        Try
            ' The replaced characters are the ones Windows forbids in file names, plus period,
            ' hyphen, comma and apostrophe; each becomes a space.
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

            ' One pass collapses runs of spaces in stages; for example, seven spaces become four
            ' after the first Replace, then two, then one. Leading and trailing spaces are not
            ' trimmed.
            mCli = Replace(mCli, "    ", " ")
            mCli = Replace(mCli, "   ", " ")
            mCli = Replace(mCli, "  ", " ")

        Catch exc As Exception

        End Try
    End Sub
    Private Sub Carga_Combos()
        ' Each combo is cleared before it is filled, so repeated calls do not duplicate items.
        cmbForPag.Items.Clear()
        '//si sólo puede timbrar quintupletos:
        If Mid(mVecRfc, 37, 1) = "1" Then
            ' Each item is a catalog code followed by its description in a single string, with the
            ' code as the leading token.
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


        cmbMetPag.Items.Clear()
        ' Only two payment methods are offered, in the same code-plus-text form.
        cmbMetPag.Items.Add("PUE Pago en una sola exhibición")
        cmbMetPag.Items.Add("PPD Pago en parcialidades o diferido")

        cmbRegFis.Items.Clear()
        ' Tax-regime codes are listed in ascending numeric order.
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
        ' The usage list is grouped by prefix (G, I, D, P, S, CP, CN) rather than sorted
        ' alphabetically.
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


        cmbTipRel.Items.Clear()
        ' Relation types 01 through 09 are added in code order.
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
