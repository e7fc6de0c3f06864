' Writes an invoice's detail lines to the RfcCardex table, prepares and cleans the data used for
' an electronic invoice, and checks the invoice's folio range, certificate password and
' certificate expiry. Most methods work through form-level fields instead of parameters.
' Grabar_cardex loads each row of davCardex into shared fields, and Grabar_Cardex2 and
' Actualiza_DatosCdx then insert that row over the connection Grabar_cardex opened. intFolio must
' already hold a value, for example from Genera_folioInterno, before Grabar_cardex or
' Actualizar_FolioEnCxc_Old run. Database errors are logged through Grabar_ErrLog and are shown in
' a message box only when mMet is not 1.
Imports System.Security
Imports System.Security.Cryptography
Imports System.Text
Imports System.Globalization


Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes intFolio as the reference on the receivables document whose number is strFolio. It
    ''' uses its own connection with a 5-second connect timeout appended to the connection string,
    ''' and errors are logged without any message box.
    ''' </summary>
    Private Sub Actualizar_FolioEnCxc_Old()
        Dim lintDias As Integer
        Dim lstrFecha, lstrVence As String
        Try
            bolexisteFolio = False
            cnnBDCxc.ConnectionString = modStrCnnBdCxC & ";Connect Timeout=5"
            cnnBDCxc.Open()
            ' mVecRfc is a string of one-character flags read by 1-based position. When position
            ' 65 is "1", the issue date and due date are also reset in both CxcDoc and CxcCdx,
            ' sent as a single two-statement batch.
            If Mid(mVecRfc, 65, 1) = "1" Then
                lintDias = Leer_DiasVencClientesCxC(Me.txtCli.Text.Trim)
                lstrFecha = Date.Now.Date.ToString("yyyyMMdd HH:mm:ss")
                ' Both dates come from Date.Now.Date, so their time part is always 00:00:00. If
                ' the client has 30 credit days, the due date is today plus 30 days.
                lstrVence = Date.Now.Date.AddDays(lintDias).ToString("yyyyMMdd HH:mm:ss")
                strCxc = " UPDATE CxcDoc SET CxcDoc_Ref = " & PreparaStr(intFolio) &
                          ",   CxcDoc_Fec = " & PreparaStr(lstrFecha) &
                          ",   CxcDoc_Ven = " & PreparaStr(lstrVence) &
                         "  WHERE CxcDoc_Doc = " & PreparaStr(strFolio) & "; " &
                         "UPDATE CxcCdx SET CxcCdx_Fec = " & PreparaStr(lstrFecha) &
                          ",   CxcCdx_Ven = " & PreparaStr(lstrVence) &
                         "  WHERE CxcCdx_Doc = " & PreparaStr(strFolio) & ";"
            Else
                strCxc = "UPDATE CxcDoc SET CxcDoc_Ref = " & PreparaStr(intFolio) &
                         " WHERE CxcDoc_Doc = " & PreparaStr(strFolio)
            End If
            dapCxc.UpdateCommand = New SqlClient.SqlCommand(strCxc, cnnBDCxc)
            cmdCxc = New SqlClient.SqlCommand(strCxc, cnnBDCxc)
            cmdCxc.ExecuteNonQuery()
        Catch ex As Exception
            strMsgLog = "Actualizar_FolioEnCxc_Old - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdCxc.Dispose()
            dapCxc.Dispose()
            cnnBDCxc.Close()
            cnnBDCxc.Dispose()
        End Try
    End Sub

    Private Sub Grabar_cardex()
        Try
        cnnBDRFC.ConnectionString = modstrcnnBDRFC
        cnnBDRFC.Open()
        ' The folio in intFolio becomes the invoice number stamped on every cardex row written
        ' below.
        intFac = intFolio
        strRfc = Me.txtRfc.Text.Trim
        strFecha = Format(Now, "yyyyMMdd HH:mm:ss").ToString
        strStatusFactura = strStatusFactura
        ' Copies the IVA table code row by row, matching davCardex and davCardex2 by index, so
        ' davCardex2 needs at least as many rows as davCardex.
        For intK = 0 To davCardex.Count - 1
            davCardex(intK).Item("aTabIva") = davCardex2(intK).Item("aTabIva")
        Next
        ' Each pass loads one row into the shared fields that Grabar_Cardex2 reads, so these
        ' assignments must finish before it is called.
        For intI = 0 To davCardex.Count - 1
            strClave = davCardex(intI).Item("aClave")
            strDes = davCardex(intI).Item("aDescripcion")
            decCan = davCardex(intI).Item("aCantidad")
            decUni = davCardex(intI).Item("aUnitario")
            strUnidad = davCardex(intI).Item("aUnidad")
            strTabIva = davCardex(intI).Item("aTabIva")
            decImpNet = davCardex(intI).Item("aImpNet")
            decDscNet = davCardex(intI).Item("aDscNet")
            decBasnet = davCardex(intI).Item("aBasNet")
            decIvaNet = davCardex(intI).Item("aIvaNet")
            decIeps = davCardex(intI).Item("aIepNet")
            Try
                ' When the row has no aTabIeps value or the read fails, the code falls back to
                ' "00".
                strTabIeps = davCardex(intI).Item("aTabIeps")
            Catch ex As Exception
                strTabIeps = "00"
            End Try
            decPorcIva = davCardex(intI).Item("aPorIva")
            decPorcIeps = davCardex(intI).Item("aPorIep")
            ' These steps run only when flag 13 of mVecRfc is not "1". For rows with a SKU, the
            ' unit price is recalculated from the net amount: net 150 over quantity 4 gives 37.5.
            If Mid(mVecRfc, 13, 1) <> "1" Then
                Try
                    decDscx = davCardex(intI).Item("aDsc")
                Catch ex As Exception
                End Try
                If Not (davCardex(intI).Item("aSku") = "") Then
                    decUni = decImpNet / decCan
                End If
            End If
            Grabar_Cardex2()
        Next intI
        Finally
        cnnBDRFC.Close()
        cnnBDRFC.Dispose()
        End Try
        Me.txtRfc.Focus()
    End Sub

    ''' <summary>
    ''' Builds a positional INSERT with 18 values, so their order must match the column order of
    ''' RfcCardex. It relies on cnnBDRFC being open, which Grabar_cardex ensures.
    ''' </summary>
    Private Sub Grabar_Cardex2()
        strFacturas = "INSERT INTO RfcCardex VALUES (" & PreparaStr(intFac) &
        "," & PreparaStr(strRfc) &
        "," & PreparaStr(strFecha) &
        "," & PreparaStr(strStatusFactura) &
        "," & PreparaStr(strClave) &
        "," & PreparaStr(strDes) &
        "," & PreparaStr(decCan) &
        "," & PreparaStr(decUni) &
        "," & PreparaStr(strUnidad) &
        "," & PreparaStr(strTabIva) &
        "," & PreparaStr(decImpNet) &
        "," & PreparaStr(decDscNet) &
        "," & PreparaStr(decBasnet) &
        "," & PreparaStr(decIvaNet) &
        "," & PreparaStr(decIeps) &
        "," & PreparaStr(strTabIeps) &
        "," & PreparaStr(decPorcIva) &
        "," & PreparaStr(decPorcIeps) &
        ")"
        dapFacturas.InsertCommand = New SqlClient.SqlCommand(strFacturas, cnnBDRFC)
        ' The statement reaches Actualiza_DatosCdx through the shared strDatos field.
        strDatos = strFacturas
        Actualiza_DatosCdx()
    End Sub

    ''' <summary>
    ''' Runs strDatos on the already open cnnBDRFC. Errors are caught here, so a failed row is
    ''' logged and Grabar_cardex moves on to the next row.
    ''' </summary>
    Private Sub Actualiza_DatosCdx()
        Try
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            If mMet <> 1 Then MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            strMsgLog = "Actualiza_DatosCdx - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the statement held in strIncFolio as a scalar query on its own connection and stores
    ''' the result in intFolio, the number later used by Grabar_cardex and
    ''' Actualizar_FolioEnCxc_Old.
    ''' </summary>
    Private Sub Genera_folioInterno()
        Try
            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfolio.Open()
            cmdFolio = New SqlClient.SqlCommand(strIncFolio, cnnBDRFCfolio)
            intFolio = cmdFolio.ExecuteScalar
        Catch ex As Exception
            If mMet <> 1 Then MessageBox.Show(ex.Message.ToString)
            strMsgLog = "Genera_folioInterno - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdFolio.Dispose()
            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the query in strFactura and exposes the table "tblFactura" through davFactura, the
    ''' table's default view.
    ''' </summary>
    Private Sub Leer_Factura2()
        Try
            cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfactura.Open()
            dapFactura.SelectCommand = New SqlClient.SqlCommand(strFactura, cnnBDRFCfactura)
            dasFactura = New DataSet
            dapFactura.Fill(dasFactura, "tblFactura")
            If Not dasFactura Is Nothing Then
                davFactura = New DataView
                davFactura = dasFactura.Tables("tblFactura").DefaultView
            End If
        Catch ex As Exception
            If mMet <> 1 Then MessageBox.Show(ex.Message.ToString)
            strMsgLog = "Leer_Factura2 - " & ex.Message
            Grabar_ErrLog()
        Finally
            dapFactura.Dispose()
            dasFactura.Dispose()
            cnnBDRFCfactura.Close()
            cnnBDRFCfactura.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets bolFac to True when rfcFacturas already has a row for the invoice number shown in
    ''' lblFactura. The lookup passes that number as a parameter.
    ''' </summary>
    Private Sub Leer_Factura()
        bolFac = False
        Try
            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfolio.Open()
            strFolioF = "SELECT * FROM rfcFacturas WHERE rfcFacturas_Factura = @Factura"
            cmdFolioF = New SqlClient.SqlCommand(strFolioF, cnnBDRFCfolio)
            cmdFolioF.Parameters.AddWithValue("@Factura", Me.lblFactura.Text)
            dapFolioF.SelectCommand = New SqlClient.SqlCommand(strFolioF, cnnBDRFCfolio)
            dapFolioF.SelectCommand.Parameters.AddWithValue("@Factura", Me.lblFactura.Text)
            darFolioF = cmdFolioF.ExecuteReader
            If darFolioF.HasRows Then
                bolFac = True
            End If
        Catch ex As Exception
            If mMet <> 1 Then MessageBox.Show(ex.Message.ToString)
            strMsgLog = "Leer_Factura - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdFolioF.Dispose()
            dapFolioF.Dispose()
            darFolioF.Close()
            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when mFeFol falls within the inclusive Ini–Fin range of some RfcFeFol row. For
    ''' example, a folio of 150 matches a row with Ini 1 and Fin 500. Only the first matching row is
    ''' read.
    ''' </summary>
    Private Function Validar_FolioAutorizado() As Boolean
        Try
            ' Clears the approval number and year first, so a failed lookup leaves them empty.
            mFeNumApr = ""
            mFeAnoApr = ""
            cnnBDRfcFeFol.ConnectionString = modstrcnnBDRFC
            cnnBDRfcFeFol.Open()
            strFolFe = "SELECT * FROM RfcFeFol WHERE " & PreparaStr(mFeFol) & " >= RfcFeFol_Ini AND " & PreparaStr(mFeFol) & " <= RfcFeFol_Fin"
            cmdFolFe = New SqlClient.SqlCommand(strFolFe, cnnBDRfcFeFol)
            dapFolFe.SelectCommand = New SqlClient.SqlCommand(strFolFe, cnnBDRfcFeFol)
            darFolFe = cmdFolFe.ExecuteReader
            If darFolFe.HasRows Then
                ' Columns are read by ordinal: 0 and 1 as integers and 4 and 5 as strings, so this
                ' depends on the column order that SELECT * returns. Each read falls back to an
                ' empty string if it fails, for example on a null value.
                If darFolFe.Read Then
                    Me.fraFe.Visible = False
                    Try
                        strFolIni = darFolFe.GetInt32(0).ToString
                    Catch ex As Exception
                        strFolIni = ""
                    End Try
                    Me.lblFolIni.Text = strFolIni
                    Try
                        strFolFin = darFolFe.GetInt32(1).ToString
                    Catch ex As Exception
                        strFolFin = ""
                    End Try
                    Me.lblFolFin.Text = strFolFin
                    Try
                        mFeNumApr = darFolFe.GetString(4).Trim
                    Catch ex As Exception
                        mFeNumApr = ""
                    End Try
                    Me.lblNumApr.Text = mFeNumApr
                    Try
                        mFeAnoApr = darFolFe.GetString(5).Trim
                    Catch ex As Exception
                        mFeAnoApr = ""
                    End Try
                    Me.lblAnoApr.Text = mFeAnoApr
                    ' The certificate number and expiry come from fields filled before this call,
                    ' not from this query.
                    Me.lblCer.Text = mFeNumCer
                    Me.lblCad.Text = mFeCadCer
                    cmdFolFe.Dispose()
                    dapFolFe.Dispose()
                    darFolFe.Close()
                    cnnBDRfcFeFol.Close()
                    cnnBDRfcFeFol.Dispose()
                    ' Each branch, including the Catch, hides fraFe where applicable and closes
                    ' the reader and connection before it returns.
                    Return (True)
                Else
                    Me.fraFe.Visible = False
                    cmdFolFe.Dispose()
                    dapFolFe.Dispose()
                    darFolFe.Close()
                    cnnBDRfcFeFol.Close()
                    cnnBDRfcFeFol.Dispose()
                    Return (False)
                End If
            Else
                Me.fraFe.Visible = False
                cmdFolFe.Dispose()
                dapFolFe.Dispose()
                darFolFe.Close()
                cnnBDRfcFeFol.Close()
                cnnBDRfcFeFol.Dispose()
                Return (False)
            End If
        Catch ex As Exception
            strMsgLog = "Validar_FolioAutorizado - " & ex.Message
            Grabar_ErrLog()
            cmdFolFe.Dispose()
            dapFolFe.Dispose()
            darFolFe.Close()
            cnnBDRfcFeFol.Close()
            cnnBDRfcFeFol.Dispose()
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Tests the key file path in mFeRutSel and the password in mFeSelPsw by signing a fixed sample
    ''' string. An empty result from Cifrar is treated as failure. The call overwrites both
    ''' strCadOri and mFeSelDig.
    ''' </summary>
    Private Function Validar_PasswordDeSelloDig() As Boolean
        strCadOri = "||2.0|A|1|2009-08-16T16:30:00|1|2009|ingreso|Una sola exhibición|350.00|5.25|397.25|ISP900909Q88|Industrias del Sur Poniente, S.A. de C.V.|Alvaro Obregón|37|3|Col. Roma Norte|México|Cuauhtémoc|Distrito Federal|México|06700|Pino Suarez|23|Centro|Monterrey|Monterrey|Nuevo Léon|México|95460|PEGL800101AB1|Laura Pérez Gómez|Topochico|52|Jardines del Valle|Monterrey|Monterrey|Nuevo León|México|95465|10|Caja|Vasos decorados|20.00|200|1|pieza|Charola metálica|150.00|150|IVA|15.00|52.50||"
        mFeSelDig = CFD.CryptoCFD.Cifrar(mFeRutSel, New System.Text.StringBuilder(mFeSelPsw), strCadOri)
        If Len(mFeSelDig) = 0 Then
            Return (False)
        Else
            Return (True)
        End If
    End Function

    Private Function Validar_Caducidad() As Boolean
        ' mFeCadCer is expected to be laid out as yyyy-MM-dd: year from characters 1–4, month from
        ' 6–7, and day from 9 onward. The text pieces are converted implicitly, so a differently
        ' shaped value throws. The certificate stays valid through the expiry day itself.
        datFecCad = DateSerial(Mid(mFeCadCer, 1, 4), Mid(mFeCadCer, 6, 2), Mid(mFeCadCer, 9, 3))
        If datFecCad < Today.Date Then
            Return (False)
        Else
            Return (True)
        End If
    End Function

    Private Sub AsigarCampos_FacElec()
        ' Fecha del documento; yyyy-MM-ddTHH:mm:ss
        mFeFecDoc = Format(Me.dtpFecha.Value.Date, "yyyy-MM-dd") & "T" & Format(TimeOfDay, "HH:mm:ss")
        ' Fecha/hora setting
        ' Parse the date and time in the "yyyy-MM-ddTHH:mm:ss" format, then convert
        ' this DateTime to the selected time zone and keep it in the same format.
        Dim utcDateTime As DateTime = DateTime.ParseExact(mFeFecDoc, "yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
        Dim convertedTime As DateTime
        Dim destinationTimeZone As TimeZoneInfo
        ' Requires an item to be selected in cmbTimeZone. Its Id must be a zone identifier that
        ' FindSystemTimeZoneById recognizes, or the call throws.
        Dim myZvalue As ZonaHorariaInfo = cmbTimeZone.SelectedItem
        destinationTimeZone = TimeZoneInfo.FindSystemTimeZoneById(myZvalue.Id)
        convertedTime = TimeZoneInfo.ConvertTime(utcDateTime, destinationTimeZone)
        mFeFecDoc = convertedTime.ToString("yyyy-MM-ddTHH:mm:ss")
        ' Número de factura
        mFac = Me.lblFactura.Text.Trim
        mCli = Me.txtNom.Text.Trim
        ' When flag 1 of mVecRfc is "1", both tax IDs are stripped of spaces, hyphens, periods,
        ' commas and apostrophes and then cut to 13 characters. For example, "ABC-123456 XY9"
        ' becomes "ABC123456XY9". When the flag is not "1", the seal and original-string fields
        ' are cleared instead.
        If Mid(mVecRfc, 1, 1) = "1" Then
            modRfcX = modRfc
            Try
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
        Else
            mFeSelDig = ""
            mFeCadOri = ""
        End If
    End Sub

    ''' <summary>
    ''' Each field is passed through strSpa into Sustituir_Blancos and read back from strR. The
    ''' order does not matter, because each field is handled on its own.
    ''' </summary>
    Private Sub Eliminar_BlancosIntermedios()
        strSpa = mFeSer.Trim
        Sustituir_Blancos()
        mFeSer = strR.Trim
        strSpa = mFeFol.Trim
        Sustituir_Blancos()
        strFolio = strR.Trim
        ' Also normalizes the folio as an integer, so " 0042 " becomes "42". A non-numeric folio
        ' throws here, because nothing in this method catches the error. As a side effect,
        ' strFolio keeps the cleaned text.
        mFeFol = CInt(strFolio).ToString.Trim
        strSpa = mFeFecDoc.Trim
        Sustituir_Blancos()
        mFeFecDoc = strR.Trim
        strSpa = mFeNumApr.Trim
        Sustituir_Blancos()
        mFeNumApr = strR.Trim
        strSpa = mFeAnoApr.Trim
        Sustituir_Blancos()
        mFeAnoApr = strR.Trim
        strSpa = modNombreEmpresa.Trim
        Sustituir_Blancos()
        modNombreEmpresa = strR.Trim
        strSpa = modDom.Trim
        Sustituir_Blancos()
        modDom = strR.Trim
        strSpa = modNum.Trim
        Sustituir_Blancos()
        modNum = strR.Trim
        strSpa = modCol.Trim
        Sustituir_Blancos()
        modCol = strR.Trim
        strSpa = modCiu.Trim
        Sustituir_Blancos()
        modCiu = strR.Trim
        strSpa = modMun.Trim
        Sustituir_Blancos()
        modMun = strR.Trim
        strSpa = modEdo.Trim
        Sustituir_Blancos()
        modEdo = strR.Trim
        strSpa = modPai.Trim
        Sustituir_Blancos()
        modPai = strR.Trim
        strSpa = modCodPos.Trim
        Sustituir_Blancos()
        modCodPos = strR.Trim
        strSpa = mCliNom.Trim
        Sustituir_Blancos()
        mCliNom = strR.Trim
        strSpa = mCliDom.Trim
        Sustituir_Blancos()
        mCliDom = strR.Trim
        strSpa = mCliNum.Trim
        Sustituir_Blancos()
        mCliNum = strR.Trim
        strSpa = mCliCol.Trim
        Sustituir_Blancos()
        mCliCol = strR.Trim
        strSpa = mCliCiu.Trim
        Sustituir_Blancos()
        mCliCiu = strR.Trim
        strSpa = mCliMun.Trim
        Sustituir_Blancos()
        mCliMun = strR.Trim
        strSpa = mCliEdo.Trim
        Sustituir_Blancos()
        mCliEdo = strR.Trim
        strSpa = mCliPai.Trim
        Sustituir_Blancos()
        mCliPai = strR.Trim
        strSpa = mCliCp.Trim
        Sustituir_Blancos()
        mCliCp = strR.Trim
    End Sub

    ''' <summary>
    ''' Shrinks runs of spaces in strSpa and returns the result in strR, or an empty string when
    ''' strSpa is empty. The replacements run longest first, so a run of 9 spaces becomes 5, then 2,
    ''' then 1.
    ''' </summary>
    Private Sub Sustituir_Blancos()
        strR = ""
        If Len(strSpa) > 0 Then
            strSpa = strSpa.Replace("     ", " ")
            strSpa = strSpa.Replace("    ", " ")
            strSpa = strSpa.Replace("   ", " ")
            strSpa = strSpa.Replace("  ", " ")
            strR = strSpa.Trim
        End If
    End Sub

End Class
