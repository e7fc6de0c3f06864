Imports System.Text
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Microsoft
Imports Microsoft.Win32
Imports ControlTextBoxString
Imports ControlTextBoxStringNup
Imports System.Data.Common
Imports System.Resources
Imports zen = ZXing

Partial Public Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the current sale as an invoice. It gets a new folio, pads it, renames the XML to
    ''' match, inserts one RfcFacturas row and writes an activity entry through Registra_seguridad.
    ''' Any failure after the tip and folio-box checks ends in a single message box, and dapFacturas
    ''' is disposed in every case.
    ''' </summary>
    Private Sub Grabar_factura()
        Try
            ' A tip that does not convert, such as an empty box or text, is stored as 0, and the
            ' box is rewritten so the screen and the saved row agree.
            decPropina = CDec(txtPropina.Text)
        Catch ex As Exception
            decPropina = 0
            txtPropina.Text = decPropina.ToString
        End Try
        ' An empty folio box is saved as "0" rather than as an empty value.
        If Len(ctxtFolio.Text) = 0 Then
            ctxtFolio.Text = "0"
        End If
        Try
            ' Keeps the folio the invoice had before renumbering.
            strFacAnt = mFac
            ' intFolio is read right after this call, so the call must come before the padding
            ' below.
            Generar_FolioDespuesDeTimbrar()
            ' When the folio has more digits than the configured width, the width becomes 8. For
            ' example, width 6 and folio 1234567 give "01234567". A folio longer than 8 digits
            ' makes StrDup receive a negative count, which throws and ends in the outer Catch.
            If Len(intFolio.ToString) > modintDigFac Then
                modintDigFac = 8
            End If
            ' Left-pads with zeros to the width. For example, width 6 and folio 123 give "000123".
            strFolio = StrDup(modintDigFac - Len(intFolio.ToString), "0") & intFolio.ToString
            ' The CInt round trip drops the padding, so mFeFol gets "123" while mFac keeps
            ' "000123".
            Dim intFolAux As Integer = CInt(strFolio)
            mFeFol = intFolAux.ToString.Trim
            mFac = strFolio
            Modificar_FolioXml()
            ' The XML name is rebuilt from the path, series, padded folio, mFec and customer name,
            ' so the file follows the new folio.
            strDocXmlAnt = strDocXml
            strDocXml = mPathCfd & mFeSer & mFac & " " & mFec & " " & mCli & ".xml"
            Try
                Rename(strDocXmlAnt, strDocXml)
            Catch ex As Exception
                ' If the rename fails, strDocXml keeps pointing at the file that still exists
                ' under the old name.
                strDocXml = strDocXmlAnt
                MessageBox.Show(ex.Message.ToString)
            End Try
            modFactura = intFolio
            ' Only the screen totals are cleared. decSubtotal, decIva and the other variables keep
            ' their values for the insert below.
            lblSubtotal.Text = "0"
            txtPropina.Text = "0"
            lblTotal.Text = "0"
            ' CDate parses the picker's text, so that text must be a date in the current culture.
            strFechaG = Format(CDate(dtpFecha.Text), "yyyyMMdd").ToString
            strCveRfc = txtClaveRfc.Text.Trim
            strMon = "0"
            Try
                mCtaPag = txtCtaPag.Text.Trim
            Catch ex As Exception
                mCtaPag = "0000"
            End Try
            ' An empty account, or one that fails to read, is saved as "0000".
            If Len(mCtaPag) = 0 Then
                mCtaPag = "0000"
            End If
            mMetPagDes = CStr(cmbMetPag.SelectedItem)
            ' The VALUES list is positional, so its order must match the column order of
            ' RfcFacturas. Each value passes through PreparaStr, including the folio date, which
            ' appears twice. The approval number and year come from Validar_FolioAutorizado and
            ' are empty when no range matched.
            strFacturas = "INSERT INTO RfcFacturas VALUES (" &
                PreparaStr(intFolio.ToString) & "," &
                PreparaStr(strCveRfc) & "," &
                PreparaStr(strFechaG) & "," &
                PreparaStr(CStr(decSubtotal)) & "," &
                PreparaStr(CStr(decIva)) & "," &
                PreparaStr(CStr(decPropina)) & "," &
                PreparaStr(CStr(decRetIva)) & "," &
                PreparaStr(CStr(decRetIsr)) & "," &
                PreparaStr(ctxtFolio.Text) & "," &
                PreparaStr(strStatusFactura) & "," &
                PreparaStr(intRef.ToString) & "," &
                PreparaStr(mFePedImp) & "," &
                PreparaStr(mFeFecImp) & "," &
                PreparaStr(mFeAduImp) & "," &
                PreparaStr(mFeCadOri) & "," &
                PreparaStr(mFeSelDig) & "," &
                PreparaStr(mFeFecDoc) & "," &
                PreparaStr(mFeNumCer) & "," &
                PreparaStr(mFeNumApr) & "," &
                PreparaStr(mFeAnoApr) & "," &
                PreparaStr(mFeSer) & "," &
                PreparaStr(CStr(decTotSub)) & "," &
                PreparaStr(CStr(1)) & "," &
                PreparaStr(strFechaG) & "," &
                PreparaStr("F") & "," &
                PreparaStr(txtCli.Text) & "," &
                PreparaStr(strSfg) & "," &
                PreparaStr(mUuid) & "," &
                PreparaStr(mFecCert) & "," &
                PreparaStr(mQrcode) & "," &
                PreparaStr(mCadOriCerSat) & "," &
                PreparaStr(mSelloSat) & "," &
                PreparaStr(mCertSat) & "," &
                PreparaStr(CStr(intFolFac)) & "," &
                PreparaStr(modTca) & "," &
                PreparaStr(strMon) & "," &
                PreparaStr(mMetPagDes) & "," &
                PreparaStr(mCtaPag) & "," &
                PreparaStr("1") & "," &
                PreparaStr("0") & "," &
                PreparaStr(strFecTktG) & "," &
                PreparaStr(CStr(0)) & "," &
                PreparaStr("0") & ")"
            dapFacturas.InsertCommand = New System.Data.SqlClient.SqlCommand(strFacturas, cnnBDRFC)
            ' strDatos gets the same statement text just before Actualiza_Datos runs.
            strDatos = strFacturas
            Actualiza_Datos()
            strTipo = "A"
            ' A checked chkRfc is the case where Imprimir_Factura skips RFC validation, and the
            ' log text marks it with "NoValRfc".
            If chkRfc.Checked Then
                strActividad = "Alta: Factura  NoValRfc " & strFolio.Trim & "  " & Format(decTotal, "#,##0.00").ToString & ", " & txtCli.Text.Trim & " " & txtClaveRfc.Text.Trim & " " & lblNombre.Text.Trim
            Else
                strActividad = "Alta: Factura  " & strFolio.Trim & "  " & Format(decTotal, "#,##0.00").ToString & ", " & txtCli.Text.Trim & " " & txtClaveRfc.Text.Trim & " " & lblNombre.Text.Trim
            End If
            ' The activity text is cut to its first 200 characters.
            If Len(strActividad) > 200 Then
                strActividad = Mid(strActividad, 1, 200)
            End If
            Registra_seguridad()
            Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapFacturas.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one RfcCardex row for each row that dapCardex.Update treats as added in table
    ''' "tblGrid" of dasCardex. The folio, date and status are fixed in the statement text, and the
    ''' RFC is one value for every row. The other parameters read their values from the row columns
    ''' named in their fourth argument, so tblGrid must have columns aClave, aDescripcion,
    ''' aCantidad, aUnitario, aUnidad and aTabIva.
    ''' </summary>
    Private Sub Grabar_cardex()
        Dim cmdCardex As System.Data.SqlClient.SqlCommand
        Dim strFecha As String
        Try
            ' The connection string is set before every Open, because each method's Finally closes
            ' and disposes its connection.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            ' The cardex date is the machine's current day, not the invoice date chosen in
            ' dtpFecha.
            strFecha = Format(Today, "yyyyMMdd").ToString
            cmdCardex = New System.Data.SqlClient.SqlCommand("Insert RfcCardex (RfcCardex_Factura,RfcCardex_Rfc,RfcCardex_Fecha,RfcCardex_StatusFac,RfcCardex_ClaveConcepto,RfcCardex_DescripcionConcepto,RfcCardex_Cantidad,RfcCardex_Unitario,RfcCardex_Unidad,RfcCardex_TabIva) values (" & intFolio.ToString & ",@aRfc,'" & strFecha & "','" & strStatusFactura & "',@aClave,@aDescripcion,@aCantidad,@aUnitario,@aUnidad,@aTabIva)")
            cmdCardex.Parameters.AddWithValue("@aRfc", txtClaveRfc.Text.Trim)
            cmdCardex.Parameters.Add("@aClave", SqlDbType.Char, 4, "aClave")
            cmdCardex.Parameters.Add("@aDescripcion", SqlDbType.Char, 180, "aDescripcion")
            cmdCardex.Parameters.Add("@aCantidad", SqlDbType.Decimal, 9, "aCantidad")
            cmdCardex.Parameters.Add("@aUnitario", SqlDbType.Decimal, 9, "aUnitario")
            cmdCardex.Parameters.Add("@aUnidad", SqlDbType.Char, 12, "aUnidad")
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
        ' Focus returns to the RFC box whether or not the insert succeeded.
        txtClaveRfc.Focus()
    End Sub

    ''' <summary>
    ''' Runs strIncFolio and takes the first column of its first row as the new folio. If the query
    ''' fails or returns no value, a message is shown and intFolio keeps its previous value.
    ''' </summary>
    Private Sub Genera_folioInterno()
        Try
            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfolio.Open()
            cmdFolio = New System.Data.SqlClient.SqlCommand(strIncFolio, cnnBDRFCfolio)
            intFolio = CInt(cmdFolio.ExecuteScalar)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdFolio.Dispose()
            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills "tblFactura" from strFactura and exposes its default view through davFactura for the
    ''' rest of the form.
    ''' </summary>
    Private Sub Leer_Factura2()
        Try
            cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfactura.Open()
            dapFactura.SelectCommand = New System.Data.SqlClient.SqlCommand(strFactura, cnnBDRFCfactura)
            dasFactura = New System.Data.DataSet
            dapFactura.Fill(dasFactura, "tblFactura")
            If dasFactura IsNot Nothing Then
                davFactura = New DataView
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

    ''' <summary>
    ''' Sets bolFac to True only when at least one rfcFacturas row has the folio shown in
    ''' lblFactura. On any error, bolFac stays False.
    ''' </summary>
    Private Sub Leer_Factura()
        bolFac = False
        Try
            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfolio.Open()
            strFolioF = "SELECT * FROM rfcFacturas WHERE rfcFacturas_Factura = @Factura"
            cmdFolioF = New System.Data.SqlClient.SqlCommand(strFolioF, cnnBDRFCfolio)
            cmdFolioF.Parameters.AddWithValue("@Factura", lblFactura.Text)
            dapFolioF.SelectCommand = New System.Data.SqlClient.SqlCommand(strFolioF, cnnBDRFCfolio)
            dapFolioF.SelectCommand.Parameters.AddWithValue("@Factura", lblFactura.Text)
            darFolioF = cmdFolioF.ExecuteReader
            If darFolioF.HasRows Then
                bolFac = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdFolioF.Dispose()
            dapFolioF.Dispose()
            ' The reader is closed before the connection it uses.
            If darFolioF IsNot Nothing Then darFolioF.Close()
            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the RfcFeFol row whose start and end range contains mFeFol, and copies its bounds
    ''' and approval data to the labels. Only the first matching row is read. Each column read has
    ''' its own Try, so a null or mistyped column becomes an empty value instead of failing the
    ''' lookup. The function returns True only when a row was read.
    ''' </summary>
    Private Function Validar_FolioAutorizado() As Boolean
        Try
            ' Cleared first, so a failed lookup leaves the approval number and year empty for the
            ' invoice insert.
            mFeNumApr = ""
            mFeAnoApr = ""
            cnnBDRfcFeFol.ConnectionString = modstrcnnBDRFC
            cnnBDRfcFeFol.Open()
            strFolFe = "SELECT * FROM RfcFeFol WHERE " & PreparaStr(mFeFol) & " >= RfcFeFol_Ini AND " & PreparaStr(mFeFol) & " <= RfcFeFol_Fin"
            cmdFolFe = New System.Data.SqlClient.SqlCommand(strFolFe, cnnBDRfcFeFol)
            dapFolFe.SelectCommand = New System.Data.SqlClient.SqlCommand(strFolFe, cnnBDRfcFeFol)
            darFolFe = cmdFolFe.ExecuteReader
            If darFolFe.HasRows Then
                If darFolFe.Read Then
                    fraFe.Visible = False
                    ' Columns are read by position: 0 and 1 as the range bounds, and 4 and 5 as
                    ' the approval number and year.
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
            MessageBox.Show(ex.Message.ToString)
            cmdFolFe.Dispose()
            dapFolFe.Dispose()
            darFolFe.Close()
            cnnBDRfcFeFol.Close()
            cnnBDRfcFeFol.Dispose()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the key at mFeRutSel and the password mFeSelPsw by signing a fixed sample chain. An
    ''' empty signature means failure. mFeSelDig keeps this sample signature until
    ''' AsigarCampos_FacElec signs the real chain.
    ''' </summary>
    Private Function Validar_PasswordDeSelloDig() As Boolean
        strCadOri = "||2.0|A|1|2009-08-16T16:30:00|1|2009|ingreso|Una sola exhibición|350.00|5.25|397.25|AAA010101AAA|Empresa Ejemplo, S.A. de C.V.|Calle Uno|10|1|Colonia Uno|Ciudad Ejemplo|Municipio Ejemplo|Estado Ejemplo|México|00000|Calle Dos|20|Colonia Dos|Ciudad Ejemplo|Municipio Ejemplo|Estado Ejemplo|México|00000|XAXX010101000|Cliente Ejemplo|Calle Tres|30|Colonia Tres|Ciudad Ejemplo|Municipio Ejemplo|Estado Ejemplo|México|00000|10|Caja|Vasos decorados|20.00|200|1|pieza|Charola metálica|150.00|150|IVA|15.00|52.50||"
        mFeSelDig = CFD.CryptoCFD.Cifrar(mFeRutSel, New StringBuilder(mFeSelPsw), strCadOri)
        If Len(mFeSelDig) = 0 Then
            Beep()
            Return False
        End If
        Return True
    End Function

    Private Function Validar_Caducidad() As Boolean
        ' mFeCadCer must start as yyyy-MM-dd: characters 1–4 give the year, 6–7 the month and 9–11
        ' the day. A non-numeric part makes CInt throw, and it is not caught here.
        datFecCad = DateSerial(CInt(Mid(mFeCadCer, 1, 4)), CInt(Mid(mFeCadCer, 6, 2)), CInt(Mid(mFeCadCer, 9, 3)))
        ' Only dates before today fail, so a certificate that expires today still passes.
        If datFecCad < Today.Date Then
            Beep()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Fills the electronic invoice fields. The document date is the picker's day joined with the
    ''' current clock time after a "T". When the first character of mVecRfc is "1", it cleans both
    ''' RFCs, builds the original chain, signs it and writes the XML. Otherwise the signature and
    ''' chain are emptied.
    ''' </summary>
    Private Sub AsigarCampos_FacElec()
        mFeFecDoc = Format(dtpFecha.Value.Date, "yyyy-MM-dd") & "T" & Format(TimeOfDay, "HH:mm:ss")
        mFac = lblFactura.Text.Trim
        mCli = lblNombre.Text.Trim
        If Mid(mVecRfc, 1, 1) = "1" Then
            modRfcX = modRfc
            Try
                ' Removes spaces, hyphens, dots, commas and apostrophes. For example, "ABC-010101
                ' X1Y" becomes "ABC010101X1Y", and anything past 13 characters is cut.
                modRfcX = Replace(modRfcX, "  ", "")
                modRfcX = Replace(modRfcX, " ", "")
                modRfcX = Replace(modRfcX, "-", "")
                modRfcX = Replace(modRfcX, ".", "")
                modRfcX = Replace(modRfcX, ",", "")
                modRfcX = Replace(modRfcX, "'", "")
            Catch ex As Exception
            End Try
            Try
                If Len(modRfcX.Trim) > 13 Then
                    modRfcX = Mid(modRfcX, 1, 13)
                End If
            Catch ex As Exception
            End Try
            mCliRfcX = mCliRfc
            Try
                mCliRfcX = Replace(mCliRfcX, "  ", "")
                mCliRfcX = Replace(mCliRfcX, " ", "")
                mCliRfcX = Replace(mCliRfcX, "-", "")
                mCliRfcX = Replace(mCliRfcX, ".", "")
                mCliRfcX = Replace(mCliRfcX, ",", "")
                mCliRfcX = Replace(mCliRfcX, "'", "")
            Catch ex As Exception
            End Try
            Try
                If Len(mCliRfcX.Trim) > 13 Then
                    mCliRfcX = Mid(mCliRfcX, 1, 13)
                End If
            Catch ex As Exception
            End Try
            ' Character 8 of mVecRfc chooses the CFDI chain and XML. Otherwise the older chain and
            ' XML are used.
            If Mid(mVecRfc, 8, 1) = "1" Then
                Crear_CadenaOriginalCfdi()
                mFeSelDig = CFD.CryptoCFD.Cifrar(mFeRutSel, New StringBuilder(mFeSelPsw), mFeCadOri)
                Crear_XmlCfdi()
            Else
                Crear_CadenaOriginal()
                ' Only the older path checks for an empty chain. It then leaves with no signature
                ' and writes no XML. The CFDI path signs whatever chain it built.
                If mFeCadOri = "" Then
                    mFeSelDig = ""
                    Exit Sub
                End If
                mFeSelDig = CFD.CryptoCFD.Cifrar(mFeRutSel, New StringBuilder(mFeSelPsw), mFeCadOri)
                Crear_Xml()
            End If
        Else
            mFeSelDig = ""
            mFeCadOri = ""
        End If
    End Sub
End Class
