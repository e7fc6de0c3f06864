' Validates the invoice-entry fields of the form and writes a newly issued invoice, and its detail
' lines, to the RFC database. Grabar_factura pads the current folio, renames the invoice XML file
' to match it, builds one positional INSERT from form fields and shared form-level variables, and
' then logs the action through Registra_seguridad. Grabar_cardex inserts the rows held in
' dasCardex, taking the per-line values from the DataTable columns through the parameter mappings.
' The query methods share connection fields such as cnnBDRFC and cnnBDRFCfolio, set their
' connection string before each Open, and close and dispose them when done. The Valida_ helpers
' flag a bad field through ErrorProv and return a Boolean so a caller can stop on the first
' failure.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Random
Imports System.globalization
Imports System.threading
Imports System.Text
Imports System.Security.Cryptography
Imports System.Xml
Imports System.Web.UI.WebControls
Imports SF_ConectorWS_TypeLib


Partial Public Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form

    'cardex

    '7/Sep/2013

    '8/Oct/2013

    '11/Sep/2015

    'tblGrid

    'Fe 10/Mar/2011 fol

    'Fe 02/Ago/2011

    'Fe 27/Ago/2011

    'Fe 03/Oct/2011

    '9 Dic 2015

    'Fe Abr 2016

    Private Function Valida_ClaveConcepto() As Boolean
        ' Only an exactly empty key fails here, so a key made only of spaces passes this check.
        If txtClaveConcepto.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            Valida_ClaveConcepto = False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
            Valida_ClaveConcepto = True
        End If
    End Function
    Private Function Valida_ExisteConcepto() As Boolean
        ' Makes no query of its own and relies on bolExisteRegistro having been set by an earlier
        ' concept lookup.
        If bolExisteRegistro = False Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(8))
            Valida_ExisteConcepto = False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
            Valida_ExisteConcepto = True
        End If
    End Function
    Private Function Valida_Cantidad() As Boolean
        ' IsNumeric only checks that the text converts to a number, so zero and negative
        ' quantities pass.
        If IsNumeric(txtCantidad.Text) = False Then
            Beep()
            ErrorProv.SetError(txtCantidad, MsgErr(2))
            Valida_Cantidad = False
        Else
            ErrorProv.SetError(txtCantidad, "")
            Valida_Cantidad = True
        End If
    End Function
    Private Function Valida_Unitario() As Boolean
        If IsNumeric(txtUnitario.Text) = False Then
            Beep()
            ErrorProv.SetError(txtUnitario, MsgErr(2))
            Valida_Unitario = False
        Else
            ErrorProv.SetError(txtUnitario, "")
            Valida_Unitario = True
        End If
    End Function
    Private Function Valida_Propina() As Boolean
        If IsNumeric(txtPropina.Text) = False Then
            Beep()
            ErrorProv.SetError(txtPropina, MsgErr(2))
            Valida_Propina = False
        Else
            ErrorProv.SetError(txtPropina, "")
            Valida_Propina = True
        End If
    End Function
    Private Function Valida_Folio() As Boolean
        ' A blank folio fails here, while Grabar_factura itself turns a blank folio field into
        ' "0".
        If IsNumeric(ctxtFolio.Text) = False Then
            Beep()
            ErrorProv.SetError(ctxtFolio, MsgErr(2))
            Valida_Folio = False
        Else
            ErrorProv.SetError(ctxtFolio, "")
            Valida_Folio = True
        End If
    End Function

    'Fe 26/Ago/2011
    Private Sub Calcula_ConsumoAnual()
        ' Reset first so a repeated call starts from zero instead of adding to the previous total.
        decConsumoAnual = 0.0
        Carga_Facturas()

        ' Walks the view left by Carga_Facturas by zero-based index, and an empty view gives no
        ' iterations.
        For intI = 1 To CInt(Val(davCdx.Count.ToString))
            Try
                ' A row whose aSubtotal is NULL or not convertible falls into the empty Catch and
                ' adds nothing, so subtotals 100.00, NULL and 250.50 sum to 350.50.
                decConsumoAnual = decConsumoAnual + CDec(davCdx(intI - 1).Item("aSubtotal"))
            Catch ex As Exception

            End Try
        Next
        ' The pattern has no leading zero digit, so 1234.5 shows as "1,234.50" and a total of zero
        ' shows as ".00".
        lblConsumoAnual.Text = Format(decConsumoAnual, "#,###.00").ToString
    End Sub


    Private Sub Carga_Facturas()
        Try
            ' Disposing a SqlConnection clears its connection string, and the Finally below
            ' disposes this shared connection, so it is set again before every Open.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC 'Fe 11/Sep/2015
            cnnBDRFC.Open()
            strCdx = "SELECT * FROM vwRfcFacturas WHERE aCli = @aCli AND aTipo = @aTipo"
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFC)
            ' A blank client becomes DBNull, and "aCli = NULL" matches no row in SQL, so a blank
            ' client gives an empty view and a yearly total of zero.
            dapCdx.SelectCommand.Parameters.AddWithValue("@aCli", ValorParametro(txtCli.Text.ToString))
            dapCdx.SelectCommand.Parameters.AddWithValue("@aTipo", "F")
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblGrid")
            If Not (dasCdx Is Nothing) Then
                davCdx = New DataView()
                ' davCdx keeps a reference to the filled table, which Calcula_ConsumoAnual still
                ' reads after the Finally below disposes the adapter and the DataSet.
                davCdx = dasCdx.Tables("tblGrid").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    Private Sub ActivarInactivar_camposFactura(ByVal bolValor As Boolean)
        txtClaveConcepto.Enabled = bolValor
    End Sub

    ''' <summary>
    ''' Turns the quantity and unit-price fields on or off together, and the next method does the
    ''' same for the tip and folio fields.
    ''' </summary>
    Private Sub ActivarInactivar_CantidadUnitario(ByVal bolValor As Boolean)
        txtCantidad.Enabled = bolValor
        txtUnitario.Enabled = bolValor
    End Sub

    Private Sub ActivarInactivar_propinaFolio(ByVal bolValor As Boolean)
        txtPropina.Enabled = bolValor
        ctxtFolio.Enabled = bolValor
    End Sub

    ''' <summary>
    ''' Gives DBNull for Nothing or whitespace so the parameter reaches SQL as NULL, and otherwise
    ''' gives the trimmed text.
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        If strValor Is Nothing OrElse strValor.Trim = "" Then
            Return DBNull.Value
        End If
        Return strValor.Trim
    End Function

    ''' <summary>
    ''' Builds a SQL literal for the positional INSERT. Blank text becomes the bare word NULL, and
    ''' anything else has its single quotes doubled, is trimmed and is wrapped in quotes, so "O'Hara
    ''' " gives 'O''Hara'. Numeric arguments arrive as text converted with the current culture, so 1
    ''' gives '1'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        Dim Cadena As String
        'Modifica comillas simples
        If (strValor.Trim = "") Then
            Cadena = "NULL"
            Return (Cadena)
        End If
        strValor = Replace(strValor, "'", "''")
        Return ("'" & strValor.Trim & "'")
    End Function

    Private Sub Tool_tips()
        ' Chr(13) breaks the tooltip into one line for each range of concept keys.
        ToolTip1.SetToolTip(txtClaveConcepto, "Clic derecho para consultar conceptos " & Chr(13) & "0001-4999 Conceptos. Se calcula iva " & Chr(13) & "5000           Factura global de venta diaria " & Chr(13) & "7000-7999 Conceptos. No se calcula iva " & Chr(13) & "8000           Propina. No se calcula iva " & Chr(13) & "9000-9999 Comentarios")
    End Sub

    Private Sub Grabar_factura()
        Try
            ' A tip that does not convert to Decimal is stored as 0, and the field is rewritten to
            ' show the value actually saved.
            decPropina = CDec(txtPropina.Text)
        Catch ex As Exception
            decPropina = 0.0
            txtPropina.Text = decPropina.ToString
        End Try
        ' An empty folio field is changed to "0" so the folio column gets '0' instead of NULL from
        ' PreparaStr.
        If Len(ctxtFolio.Text) = 0 Then
            ctxtFolio.Text = "0"
        End If
        Try
            ' The previous padded folio is kept in strFacAnt before mFac is replaced below.
            strFacAnt = mFac

            'Fe 06/Sep/2011
            Generar_FolioDespuesDeTimbrar()

            ' intFolio is read after Generar_FolioDespuesDeTimbrar runs, and a folio wider than
            ' modintDigFac widens the padding to 8. With width 6, folio 42 gives "000042" and
            ' 1234567 gives "01234567". A folio of more than eight digits makes the StrDup count
            ' negative, StrDup raises, and the outer Catch shows the message before anything is
            ' inserted.
            If Len(intFolio.ToString) > modintDigFac Then
                modintDigFac = 8
            End If
            strFolio = StrDup(modintDigFac - Len((intFolio.ToString)), "0") & intFolio.ToString
            Dim intFac As Integer = CInt(strFolio)
            ' mFeFol holds the folio without padding, so "000042" becomes "42";
            ' Validar_FolioAutorizado uses this value for its range check.
            mFeFol = intFac.ToString.Trim()
            mFac = strFolio

            'Fe 21/Sep/2011 modificacion XML
            Modificar_FolioXml()
            ' The XML file is renamed so its name carries the new padded folio together with the
            ' series, date and client. A failed rename is swallowed, and the save goes on.
            strDocXmlAnt = strDocXml
            strDocXml = mPathCfd & mFeSer & mFac & " " & mFec & " " & mCli & ".xml"
            Try
                Rename(strDocXmlAnt, strDocXml)
            Catch ex As Exception

            End Try

            modFactura = intFolio
            ' Only the on-screen totals are cleared here; the INSERT below reads the decimal
            ' variables, which keep their values.
            lblSubtotal.Text = "0"
            txtPropina.Text = "0"
            lblTotal.Text = "0"

            'Valores
            datFecha = dtpFecha.Value.Date
            ' The date as yyyyMMdd text fills three separate columns of the INSERT.
            strFechaG = Format(datFecha, "yyyyMMdd").ToString
            strCveRfc = txtClaveRfc.Text.Trim
            strMon = "0"
            Try
                mCtaPag = txtCtaPag.Text.Trim
            Catch ex As Exception
                mCtaPag = "0000"
            End Try
            ' A blank payment account is stored as "0000" instead of NULL.
            If Len(mCtaPag) = 0 Then mCtaPag = "0000"

            ' The INSERT lists 50 values by position with no column names, so they must stay in
            ' the table's column order. Blank values go in as NULL, and the type "F" is what
            ' Carga_Facturas filters on, so this invoice counts toward the yearly total.
            strFacturas = "INSERT INTO RfcFacturas VALUES (" _
            & PreparaStr(intFolio.ToString) & "," _
            & PreparaStr(strCveRfc) & "," _
            & PreparaStr(strFechaG) & "," _
            & PreparaStr(decSubtotal) & "," _
            & PreparaStr(decIva) & "," _
            & PreparaStr(decPropina) & "," _
            & PreparaStr(decRetIva) & "," _
            & PreparaStr(decRetIsr) & "," _
            & PreparaStr(ctxtFolio.Text) & "," _
            & PreparaStr(strStatusFactura) & "," _
            & PreparaStr(intRef.ToString) & "," _
            & PreparaStr(mFePedImp) & "," _
            & PreparaStr(mFeFecImp) & "," _
            & PreparaStr(mFeAduImp) & "," _
            & PreparaStr(mFeCadOri) & "," _
            & PreparaStr(mFeSelDig) & "," _
            & PreparaStr(mFeFecDoc) & "," _
            & PreparaStr(mFeNumCer) & "," _
            & PreparaStr(mFeNumApr) & "," _
            & PreparaStr(mFeAnoApr) & "," _
            & PreparaStr(mFeSer) & "," _
            & PreparaStr(decTotSub) & "," _
            & PreparaStr(1) & "," _
            & PreparaStr(strFechaG) & "," _
            & PreparaStr("F") & "," _
            & PreparaStr(txtCli.Text) & "," _
            & PreparaStr(strSfg) & "," _
            & PreparaStr(mUuid) & "," _
            & PreparaStr(mFecCert) & "," _
            & PreparaStr(mQrcode) & "," _
            & PreparaStr(mCadOriCerSat) & "," _
            & PreparaStr(mSelloSat) & "," _
            & PreparaStr(mCertSat) & "," _
            & PreparaStr(intFolFac) & "," _
            & PreparaStr(modTca) & "," _
            & PreparaStr(strMon) & "," _
            & PreparaStr(mMetPagDes) & "," _
            & PreparaStr(mCtaPag) & "," _
            & PreparaStr("1") & "," _
            & PreparaStr("0") & "," _
            & PreparaStr(strFechaG) & "," _
            & PreparaStr(0) & "," _
            & PreparaStr("0") & "," _
            & PreparaStr(0) & "," _
            & PreparaStr(0) & "," _
            & PreparaStr(0) & "," _
            & PreparaStr(0) & "," _
            & PreparaStr(0) & "," _
            & PreparaStr("0") & "," _
            & PreparaStr("0") & ")"

            'Fe 17/Ago/2010
            dapFacturas.InsertCommand = New SqlClient.SqlCommand(strFacturas, cnnBDRFC)
            ' The SQL is handed on in strDatos before Actualiza_Datos is called, and dapFacturas
            ' also gets it as its InsertCommand.
            strDatos = strFacturas
            Actualiza_Datos()

            ' strTipo and strActividad must both be set before Registra_seguridad is called,
            ' because that is the log entry for this invoice.
            strTipo = "A"

            ' When chkRfc is checked, the log text gets the extra marker "NoValRfc" after
            ' "Factura".
            If chkRfc.Checked = True Then
                strActividad = "Alta: Factura  NoValRfc " & strFolio.Trim & "  " & Format(decTotal, "#,##0.00").ToString & ", " & txtCli.Text.Trim & " " & txtClaveRfc.Text.Trim & " " & lblNombre.Text.Trim
            Else
                strActividad = "Alta: Factura  " & strFolio.Trim & "  " & Format(decTotal, "#,##0.00").ToString & ", " & txtCli.Text.Trim & " " & txtClaveRfc.Text.Trim & " " & lblNombre.Text.Trim
            End If
            ' The log text is cut to its first 200 characters.
            If Len(strActividad) > 200 Then
                strActividad = Mid(strActividad, 1, 200)
            End If
            Registra_seguridad()
            Beep()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The adapter is disposed even when the save failed partway.
            dapFacturas.Dispose()

        End Try
    End Sub

    Private Sub Grabar_cardex()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC 'Fe 11/Sep/2015
            cnnBDRFC.Open()
            Dim strfac As String
            ' Detail lines are dated with today's date, while the invoice row above uses the date
            ' picked in dtpFecha.
            strfac = Format(Today, "yyyyMMdd").ToString

            'Generar el INSERT
            Dim cmdCardex As SqlCommand = New SqlCommand("Insert RfcCardex (RfcCardex_Factura,RfcCardex_Rfc,RfcCardex_Fecha,RfcCardex_StatusFac,RfcCardex_ClaveConcepto,RfcCardex_DescripcionConcepto,RfcCardex_Cantidad,RfcCardex_Unitario,RfcCardex_Unidad,RfcCardex_TabIva) values (@aFactura,@aRfc,@aFecha,@aStatusFac,@aClave,@aDescripcion,@aCantidad,@aUnitario,@aUnidad,@aTabIva)")
            ' These four values are the same for every detail row, and a Nothing status is sent as
            ' an empty string.
            cmdCardex.Parameters.AddWithValue("@aFactura", intFolio)
            cmdCardex.Parameters.AddWithValue("@aRfc", txtClaveRfc.Text.Trim)
            cmdCardex.Parameters.AddWithValue("@aFecha", strfac)
            cmdCardex.Parameters.AddWithValue("@aStatusFac", If(strStatusFactura, ""))
            ' Mapped parameters take their value from the named column of each row. Update runs
            ' the INSERT once for each row of tblGrid in the Added state, so rows that are
            ' unchanged or already accepted are not inserted again.
            cmdCardex.Parameters.Add("@aClave", SqlDbType.Char, 4, "aClave")
            cmdCardex.Parameters.Add("@aDescripcion", SqlDbType.Char, 180, "aDescripcion")
            cmdCardex.Parameters.Add("@aCantidad", SqlDbType.Decimal, 9, "aCantidad")
            cmdCardex.Parameters.Add("@aUnitario", SqlDbType.Decimal, 9, "aUnitario")
            cmdCardex.Parameters.Add("@aUnidad", SqlDbType.Char, 12, "aUnidad")

            '13/Feb/2011
            cmdCardex.Parameters.Add("@aTabIva", SqlDbType.Char, 1, "aTabIva")
            cmdCardex.Connection = cnnBDRFC
            dapCardex.InsertCommand = cmdCardex
            dapCardex.Update(dasCardex, "tblGrid")

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)

        Finally
            dapCardex.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()

        End Try
        ' Focus returns to the RFC field whether or not the insert succeeded.
        txtClaveRfc.Focus()
    End Sub

    Private Sub Genera_FolioInterno()
        Try
            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfolio.Open()
            ' intFolio gets the first column of the first row that strIncFolio returns. If the
            ' query fails, or CInt cannot convert the result, the error is shown and intFolio
            ' keeps its earlier value.
            cmdFolio = New SqlCommand(strIncFolio, cnnBDRFCfolio)
            intFolio = CInt(cmdFolio.ExecuteScalar())
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdFolio.Dispose()
            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()
        End Try
    End Sub

    Private Sub Leer_Factura2()
        Try
            cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfactura.Open()
            ' strFactura must already hold the full SELECT; the rows end up in davFactura through
            ' the default view of tblFactura.
            dapFactura.SelectCommand = New SqlCommand(strFactura, cnnBDRFCfactura)
            dasFactura = New DataSet
            dapFactura.Fill(dasFactura, "tblFactura")
            If Not (dasFactura Is Nothing) Then
                davFactura = New DataView()
                davFactura = dasFactura.Tables("tblFactura").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapFactura.Dispose()
            dasFactura.Dispose()
            cnnBDRFCfactura.Close()
            cnnBDRFCfactura.Dispose()
        End Try
    End Sub

    Private Sub Leer_Factura()

        ' Cleared first so a failed query or a missing folio leaves bolFac False.
        bolFac = False
        Try
            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC  'Fe 11/Sep/2015
            cnnBDRFCfolio.Open()
            strFolioF = "SELECT * FROM rfcFacturas WHERE rfcFacturas_Factura = @aFactura"
            cmdFolioF = New SqlCommand(strFolioF, cnnBDRFCfolio)
            cmdFolioF.Parameters.AddWithValue("@aFactura", lblFactura.Text)
            dapFolioF.SelectCommand = New SqlCommand(strFolioF, cnnBDRFCfolio)
            dapFolioF.SelectCommand.Parameters.AddWithValue("@aFactura", lblFactura.Text)
            ' Only HasRows is used, so bolFac becomes True when at least one invoice row has the
            ' folio shown in lblFactura.
            darFolioF = cmdFolioF.ExecuteReader()
            If darFolioF.HasRows() = True Then
                bolFac = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdFolioF IsNot Nothing Then cmdFolioF.Dispose()
            If dapFolioF IsNot Nothing Then dapFolioF.Dispose()
            If darFolioF IsNot Nothing Then darFolioF.Close()
            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()
        End Try
    End Sub

    Private Function Validar_FolioAutorizado() As Boolean
        'Buscar si el folio esta dentro de la autorización
        Try
            ' Cleared so a folio outside every range leaves these blank, and they are blank in the
            ' invoice row Grabar_factura inserts.
            mFeNumApr = ""
            mFeAnoApr = ""

            cnnBDRfcFeFol.ConnectionString = modstrcnnBDRFC
            cnnBDRfcFeFol.Open()
            ' Matches a range row when the folio lies between RfcFeFol_Ini and RfcFeFol_Fin, ends
            ' included, so with a range of 1 to 500 a folio of "42" matches. A blank mFeFol
            ' becomes NULL and matches nothing.
            strFolFe = "SELECT * FROM RfcFeFol WHERE @aFol >= RfcFeFol_Ini AND @aFol <= RfcFeFol_Fin"
            cmdFolFe = New SqlCommand(strFolFe, cnnBDRfcFeFol)
            cmdFolFe.Parameters.AddWithValue("@aFol", ValorParametro(mFeFol))
            dapFolFe.SelectCommand = New SqlCommand(strFolFe, cnnBDRfcFeFol)
            dapFolFe.SelectCommand.Parameters.AddWithValue("@aFol", ValorParametro(mFeFol))
            darFolFe = cmdFolFe.ExecuteReader()
            If darFolFe.HasRows() = True Then
                ' Only the first matching range is read, with columns taken by position: 0 is the
                ' start, 1 the end, 4 the approval number and 5 the approval year. Each column is
                ' read in its own Try so that a NULL or a different type blanks only that value.
                If (darFolFe.Read()) Then
                    fraFe.Visible = False
                    Try
                        strFolIni = darFolFe.GetInt32(0).ToString
                    Catch ex As Exception
                        strFolIni = ""
                    End Try
                    lblFolIni.Text = strFolIni
                    Try
                        strFolFin = darFolFe.GetInt32(1).ToString
                    Catch ex As Exception
                        strFolFin = ""
                    End Try
                    lblFolFin.Text = strFolFin
                    Try
                        mFeNumApr = darFolFe.GetString(4).Trim
                    Catch ex As Exception
                        mFeNumApr = ""
                    End Try
                    lblNumApr.Text = mFeNumApr
                    Try
                        mFeAnoApr = darFolFe.GetString(5).Trim
                    Catch ex As Exception
                        mFeAnoApr = ""
                    End Try
                    lblAnoApr.Text = mFeAnoApr
                    ' The certificate number and its expiry are shown as they already stand,
                    ' because this query does not read them.
                    lblCer.Text = mFeNumCer
                    lblCad.Text = mFeCadCer
                    cmdFolFe.Dispose()
                    dapFolFe.Dispose()
                    darFolFe.Close()
                    cnnBDRfcFeFol.Close()
                    cnnBDRfcFeFol.Dispose()
                    Return True
                Else
                    fraFe.Visible = False
                    cmdFolFe.Dispose()
                    dapFolFe.Dispose()
                    darFolFe.Close()
                    cnnBDRfcFeFol.Close()
                    cnnBDRfcFeFol.Dispose()
                    Return False
                End If
            Else
                fraFe.Visible = False
                cmdFolFe.Dispose()
                dapFolFe.Dispose()
                darFolFe.Close()
                cnnBDRfcFeFol.Close()
                cnnBDRfcFeFol.Dispose()
                Return False
            End If
        Catch ex As Exception
            ' On any error the objects are released and the folio is treated as not authorized.
            ' The reader close can raise again here if the failure happened before the reader was
            ' opened.
            cmdFolFe.Dispose()
            dapFolFe.Dispose()
            darFolFe.Close()
            cnnBDRfcFeFol.Close()
            cnnBDRfcFeFol.Dispose()
            Return False
        End Try
    End Function

    'Fe 04/Ene/2011 password de sello
    Private Function Validar_PasswordDeSelloDig() As Boolean
        ' Fixed sample text used only as test input for the signing call, so the key path and
        ' password can be checked without a real invoice.
        strCadOri = "||2.0|A|1|2009-08-16T16:30:00|1|2009|ingreso|Una sola exhibición|350.00|5.25|397.25|ISP900909Q88|Industrias del Sur Poniente, S.A. de C.V.|Alvaro Obregón|37|3|Col. Roma Norte|México|Cuauhtémoc|Distrito Federal|México|06700|Pino Suarez|23|Centro|Monterrey|Monterrey|Nuevo Léon|México|95460|RUTA800101AB1|Ana Ruiz Torres|Topochico|52|Jardines del Valle|Monterrey|Monterrey|Nuevo León|México|95465|10|Caja|Vasos decorados|20.00|200|1|pieza|Charola metálica|150.00|150|IVA|15.00|52.50||"
        ' An empty result means the key or password could not be used, so the method beeps and
        ' returns False. The result stays in mFeSelDig, the same field that Grabar_factura
        ' inserts.
        mFeSelDig = CFD.CryptoCFD.Cifrar(mFeRutSel, New Text.StringBuilder(mFeSelPsw), strCadOri)
        If Len(mFeSelDig) = 0 Then
            Beep()
            Return False
        Else
            Return True
        End If
    End Function

    'Fe 06/Ene/2010 Fecha de caducidad
    Private Function Validar_Caducidad() As Boolean
        ' mFeCadCer is read by position as a four-digit year, then the month at characters 6 to 7
        ' and the day from character 9, so text in a year-month-day layout with one-character
        ' separators is expected. Text that does not fit raises here, and this function does not
        ' catch it.
        datFecCad = DateSerial(Mid(mFeCadCer, 1, 4), Mid(mFeCadCer, 6, 2), Mid(mFeCadCer, 9, 3))
        ' Only a date before today counts as expired, so a certificate that ends today still
        ' passes.
        If datFecCad < Today.Date Then
            Beep()
            Return False
        Else
            Return True
        End If
    End Function
End Class
