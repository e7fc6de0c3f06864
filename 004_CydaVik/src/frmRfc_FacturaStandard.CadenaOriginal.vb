' Prepares invoice data for electronic billing and assembles it into one pipe-delimited original
' string. AsigarCampos_FacElec stamps the document date-time in the chosen time zone, reads the
' invoice and client labels, and cleans both RFC values into the X fields. Crear_CadenaOriginal
' reads those same form-level fields, the grid rows and the parallel Ped, Fec and Adu arrays, and
' writes the result to mFeCadOri. The two methods share data only through form fields, so the
' string is built correctly only after AsigarCampos_FacElec has run.
Imports Microsoft.VisualBasic
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports System
Imports System.Data.SqlClient
Imports System.Globalization

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Fills the electronic-invoice fields; when the first character of mVecRfc is not "1", it
    ''' skips RFC cleaning and the exchange-rate read and clears the seal and original-string
    ''' fields.
    ''' </summary>
    Private Sub AsigarCampos_FacElec()
        ' Joins the picker's date with the current clock time in the layout yyyy-MM-ddTHH:mm:ss.
        mFeFecDoc = dtpFecha.Value.Date.ToString("yyyy-MM-dd") + "T" + TimeOfDay.ToString("HH:mm:ss")
        ' ParseExact yields a DateTime of Unspecified kind, which TimeZoneInfo.ConvertTime treats
        ' as machine local time, so the shift is from local time to the selected zone.
        Dim dateTimeUTC As DateTime = DateTime.ParseExact(mFeFecDoc, "yyyy-MM-ddTHH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
        ' DirectCast throws if nothing is selected, and FindSystemTimeZoneById throws on an
        ' unknown Id; neither is caught here.
        Dim elementoSeleccionado As ZonaHorariaInfo = DirectCast(cmbTimeZone.SelectedItem, ZonaHorariaInfo)
        Dim targetTimeZone As TimeZoneInfo = TimeZoneInfo.FindSystemTimeZoneById(elementoSeleccionado.Id)
        Dim dateTimeInTargetTimeZone As DateTime = TimeZoneInfo.ConvertTime(dateTimeUTC, targetTimeZone)
        mFeFecDoc = dateTimeInTargetTimeZone.ToString("yyyy-MM-ddTHH:mm:ss")

        mFac = lblFactura.Text.Trim
        mCli = lblNombre.Text.Trim

        If Mid(mVecRfc, 1, 1) = "1" Then
            modRfcX = modRfc
            Try
                ' Removes spaces, hyphens, periods, commas and apostrophes, so "ABC-123 45.6"
                ' becomes "ABC123456".
                modRfcX = Replace(modRfcX, "  ", "")
                modRfcX = Replace(modRfcX, " ", "")
                modRfcX = Replace(modRfcX, "-", "")
                modRfcX = Replace(modRfcX, ".", "")
                modRfcX = Replace(modRfcX, ",", "")
                modRfcX = Replace(modRfcX, "'", "")
            Catch ex As Exception
            End Try
            Try
                ' After cleaning, keeps at most the first 13 characters, so a 15-character value
                ' loses its last two.
                If Len(modRfcX.Trim) > 13 Then
                    modRfcX = Mid(modRfcX, 1, 13)
                End If
            Catch ex As Exception
            End Try
            ' The client RFC gets the same cleaning and 13-character cap as the issuer RFC.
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

            Leer_TipoCam_Mon()

        Else
            ' Clearing both fields keeps values from a previous invoice from carrying over.
            mFeSelDig = ""
            mFeCadOri = ""
        End If

    End Sub
    ''' <summary>
    ''' Builds the original string from the shared fields; on any exception it reports the error and
    ''' leaves the string empty.
    ''' </summary>
    Private Sub Crear_CadenaOriginal()
        Eliminar_BlancosIntermedios()
        strLinea = ""
        Try
            strLinea = strLinea + "||"
            ' The string opens with a double pipe and the fixed token "2.2".
            strLinea = strLinea + "2.2|"
            ' Optional fields are added only when non-empty, so a missing value leaves no empty
            ' slot between pipes.
            If Len(mFeSer) > 0 Then
                strLinea = strLinea + mFeSer.Trim + "|" 'Opcional
            End If
            strLinea = strLinea + mFeFol + "|"
            strLinea = strLinea + mFeFecDoc + "|"
            strLinea = strLinea + mFeNumApr + "|"
            strLinea = strLinea + mFeAnoApr + "|"
            strLinea = strLinea + strTipoDeComprobante + "|"
            strLinea = strLinea + mForPag + "|"
            ' "###.00" always prints two decimals but no forced leading zero: 1234.5 gives
            ' "1234.50" and 0.5 gives ".50".
            strLinea = strLinea + Format(decTotSub, "###.00") + "|"
            strLinea = strLinea + Format(decTotTot, "###.00") + "|"
            strLinea = strLinea + mMetPagDes + "|"
            strLinea = strLinea + mLugExp + "|"
            If Len(mCtaPag) > 0 Then
                strLinea = strLinea + mCtaPag + "|" 'Opcional
            End If
            strLinea = strLinea + CStr(mTipCam) + "|"
            strLinea = strLinea + mMoneda + "|"
            strLinea = strLinea + modRfcX + "|"
            strLinea = strLinea + modNombreEmpresa + "|"
            strLinea = strLinea + modDom + "|"
            If Len(modNum) > 0 Then
                strLinea = strLinea + modNum + "|" 'Opcional
            End If
            If Len(modCol) > 0 Then
                strLinea = strLinea + modCol + "|" 'Opcional
            End If
            If Len(modCiu) > 0 Then
                strLinea = strLinea + modCiu + "|" 'Opcional
            End If
            strLinea = strLinea + modMun + "|"
            strLinea = strLinea + modEdo + "|"
            strLinea = strLinea + modPai + "|"
            strLinea = strLinea + modCodPos + "|"
            strLinea = strLinea + mDomExe + "|"
            If Len(mNumExe) > 0 Then
                strLinea = strLinea + mNumExe + "|" 'Opcional
            End If
            If Len(mColExe) > 0 Then
                strLinea = strLinea + mColExe + "|" 'Opcional
            End If
            If Len(mCiuExe) > 0 Then
                strLinea = strLinea + mCiuExe + "|" 'Opcional
            End If
            strLinea = strLinea + mMunExe + "|"
            strLinea = strLinea + mEdoExe + "|"
            strLinea = strLinea + mPaiExe + "|"
            strLinea = strLinea + mCpExe + "|"
            strLinea = strLinea + mRegFis + "|"
            strLinea = strLinea + mCliRfcX + "|"
            If Len(mCliNom) > 0 Then
                strLinea = strLinea + mCliNom + "|" 'Opcional
            End If
            If Len(mCliDom) > 0 Then
                strLinea = strLinea + mCliDom + "|" 'Opcional
            End If
            If Len(mCliNum) > 0 Then
                strLinea = strLinea + mCliNum + "|" 'Opcional
            End If
            If Len(mCliCol) > 0 Then
                strLinea = strLinea + mCliCol + "|" 'Opcional
            End If
            If Len(mCliCiu) > 0 Then
                strLinea = strLinea + mCliCiu + "|" 'Opcional
            End If
            If Len(mCliMun) > 0 Then
                strLinea = strLinea + mCliMun + "|" 'Opcional
            End If
            If Len(mCliEdo) > 0 Then
                strLinea = strLinea + mCliEdo + "|" 'Opcional
            End If
            strLinea = strLinea + mCliPai + "|"
            If Len(mCliCp) > 0 Then
                strLinea = strLinea + mCliCp + "|" 'Opcional
            End If
            For intJ = 0 To davCardex.Count - 1
                ' Setting the grid's current row and then reading davCardex through
                ' CurrentRowIndex ties each read to row intJ; it also moves the visible selection.
                grdCardex.CurrentRowIndex = intJ
                strIns = davCardex.Item(grdCardex.CurrentRowIndex)("aClave").Trim
                strTxt = davCardex.Item(grdCardex.CurrentRowIndex)("aDescripcion").Trim

                strSpa = strTxt.Trim
                ' Sustituir_Blancos takes its input from strSpa and leaves its output in strR.
                Sustituir_Blancos()
                strTxt = strR.Trim

                decCan = davCardex.Item(grdCardex.CurrentRowIndex)("aCantidad")
                strUni = davCardex.Item(grdCardex.CurrentRowIndex)("aUnidad").Trim
                decUni = davCardex.Item(grdCardex.CurrentRowIndex)("aUnitario")
                decExt = davCardex.Item(grdCardex.CurrentRowIndex)("aExtension")
                strTiv = "1"
                strLinea = strLinea + Format(decCan, "###.00") + "|" 'Cantidad
                strLinea = strLinea + strUni + "|" 'UnidadMedida
                ' Joins the item key and cleaned text with one space, so key "A1" and text
                ' "Tornillo" give "A1 Tornillo".
                strLinea = strLinea + strIns + " " + strTxt + "|" 'Descripcion
                strLinea = strLinea + Format(decUni, "###.00") + "|" 'ValorUnitario
                strLinea = strLinea + Format(decExt, "###.00") + "|" 'Importe
                ' Ped, Fec and Adu share the grid's row index; when Ped(intJ) is empty, all three
                ' fields for that row are left out.
                If Len(Ped(intJ)) > 0 Then
                    strLinea = strLinea + Ped(intJ) + "|" 'Opcional
                    ' CDate parses with the current culture before the date is rewritten as
                    ' yyyy-MM-dd.
                    datFecFe = CDate(Fec(intJ))
                    strFecFe = Format(datFecFe.Date, "yyyy-MM-dd")
                    strLinea = strLinea + strFecFe + "|" 'Opcional
                    strLinea = strLinea + Adu(intJ) + "|" 'Opcional
                End If
            Next

            ' The tax block is always added: the label, the rate decPiv, then decTotIva twice.
            strLinea = strLinea + "IVA" + "|" 'Opcional  
            strLinea = strLinea + Format(decPiv, "###.00") + "|" 'Opcional
            strLinea = strLinea + Format(decTotIva, "###.00") + "|" 'Opcional
            strLinea = strLinea + Format(decTotIva, "###.00") + "|" 'Opcional
            ' One more pipe, so the string ends with "||".
            strLinea = strLinea + "|" 'Cuenta
        Catch ex As Exception
            ' With mMet 0 the error is only shown; any other value also stores the message in
            ' strMsgTim and calls Grabar_ErrLog first.
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End Select
            ' Drops the half-built string.
            strLinea = ""
        End Try
        ' This runs even after an error, in which case mFeCadOri is left empty.
        mFeCadOri = strLinea
    End Sub

#End Region
End Class
