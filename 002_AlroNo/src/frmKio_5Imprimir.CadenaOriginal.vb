' Builds the pipe-delimited original chain for an electronic invoice from form labels, shared
' module fields and the rows of davCardex, then passes it to CFD.CryptoCFD.Cifrar and to an XML
' builder. AsignarCampos_FacElec is the entry point: it reads flag characters in mVecRfc, cleans
' both RFC values into modRfcX and mCliRfcX, and only then builds the chain. The chain builders
' read those cleaned fields, so the cleaning must run first. All results pass through shared
' fields (strLinea, mFeCadOri, mFeSelDig) rather than return values.
Option Strict Off
Imports System.Text
Partial Public Class frmKio_5Imprimir
    Inherits System.Windows.Forms.Form

    Private Sub AsignarCampos_FacElec()
        ' Combines the picker's date with the current time of day in the form yyyy-MM-ddTHH:mm:ss.
        mFeFecDoc = Format(dtpFecha.Value.Date, "yyyy-MM-dd") + "T" + Format(TimeOfDay, "HH:mm:ss")
        mFac = lblFactura.Text.Trim
        mCli = lblNombre.Text.Trim
        Nombre_ArchivoXml()
        ' The first character of mVecRfc switches the whole feature; any other value clears both
        ' the chain and mFeSelDig.
        If Mid(mVecRfc, 1, 1) = "1" Then
            modRfcX = modRfc
            Try
                ' Strips spaces, hyphens, dots, commas and apostrophes, so "ABC-123.4 5" becomes
                ' "ABC12345"; if a step throws, the value keeps whatever it held at that point.
                modRfcX = Replace(modRfcX, "  ", "")
                modRfcX = Replace(modRfcX, " ", "")
                modRfcX = Replace(modRfcX, "-", "")
                modRfcX = Replace(modRfcX, ".", "")
                modRfcX = Replace(modRfcX, ",", "")
                modRfcX = Replace(modRfcX, "'", "")
            Catch ex As Exception
            End Try
            Try
                ' Keeps at most the first 13 characters of the cleaned value.
                If Len(modRfcX.Trim) > 13 Then
                    modRfcX = Mid(modRfcX, 1, 13)
                End If
            Catch ex As Exception
            End Try
            ' The customer RFC goes through the same cleaning and 13-character cut as the
            ' issuer's.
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
            ' The eighth character of mVecRfc chooses between the two chain and XML builders.
            If Mid(mVecRfc, 8, 1) = "1" Then
                Crear_CadenaOriginalCfdi()
                mFeSelDig = CFD.CryptoCFD.Cifrar(mFeRutSel, New StringBuilder(mFeSelPsw), mFeCadOri)
                Crear_XmlCfdi()
            Else
                Crear_CadenaOriginal()
                ' An empty chain means the builder failed, so Cifrar and the XML step are skipped.
                If mFeCadOri = "" Then
                    mFeSelDig = ""
                    Exit Sub
                End If
                mFeSelDig = CFD.CryptoCFD.Cifrar(mFeRutSel, New StringBuilder(mFeSelPsw), mFeCadOri)
                Crear_Xml()
            End If
        Else
            mFeSelDig = "" : mFeCadOri = ""
        End If
    End Sub

    Private Sub Crear_CadenaOriginal()
        Eliminar_BlancosIntermedios()
        strLinea = ""
        Try
            ' The chain opens with "||" and, with the extra "|" at the end, closes with "||".
            strLinea = strLinea + "||"
            strLinea = strLinea + "2.2|"
            ' Optional fields are appended only when non-empty, so they never leave an empty
            ' segment, while required fields are always written, even when blank.
            If Len(mFeSer) > 0 Then
                strLinea = strLinea + mFeSer.Trim + "|"
            End If
            strLinea = strLinea + mFeFol + "|"
            strLinea = strLinea + mFeFecDoc + "|"
            strLinea = strLinea + mFeNumApr + "|"
            strLinea = strLinea + mFeAnoApr + "|"
            strLinea = strLinea + "ingreso|"
            strLinea = strLinea + mForPag + "|"
            ' With "###.00", 1234.5 gives "1234.50" and 0.5 gives ".50", with no leading zero.
            strLinea = strLinea + Format(decTotSub, "###.00") + "|"
            strLinea = strLinea + Format(decTotTot, "###.00") + "|"
            strLinea = strLinea + mMetPagDes + "|"
            strLinea = strLinea + mLugExp + "|"
            strLinea = strLinea + mCtaPag + "|"
            strLinea = strLinea + modRfcX + "|"
            strLinea = strLinea + modNombreEmpresa + "|"
            strLinea = strLinea + modDom + "|"
            If Len(modNum) > 0 Then
                strLinea = strLinea + modNum + "|"
            End If
            If Len(modCol) > 0 Then
                strLinea = strLinea + modCol + "|"
            End If
            If Len(modCiu) > 0 Then
                strLinea = strLinea + modCiu + "|"
            End If
            strLinea = strLinea + modMun + "|"
            strLinea = strLinea + modEdo + "|"
            strLinea = strLinea + modPai + "|"
            strLinea = strLinea + modCodPos + "|"
            strLinea = strLinea + mDomExe + "|"
            If Len(mNumExe) > 0 Then
                strLinea = strLinea + mNumExe + "|"
            End If
            If Len(mColExe) > 0 Then
                strLinea = strLinea + mColExe + "|"
            End If
            If Len(mCiuExe) > 0 Then
                strLinea = strLinea + mCiuExe + "|"
            End If
            strLinea = strLinea + mMunExe + "|"
            strLinea = strLinea + mEdoExe + "|"
            strLinea = strLinea + mPaiExe + "|"
            strLinea = strLinea + mCpExe + "|"
            strLinea = strLinea + mRegFis + "|"
            strLinea = strLinea + mCliRfcX + "|"
            If Len(mCliNom) > 0 Then
                strLinea = strLinea + mCliNom + "|"
            End If
            If Len(mCliDom) > 0 Then
                strLinea = strLinea + mCliDom + "|"
            End If
            If Len(mCliNum) > 0 Then
                strLinea = strLinea + mCliNum + "|"
            End If
            If Len(mCliCol) > 0 Then
                strLinea = strLinea + mCliCol + "|"
            End If
            If Len(mCliCiu) > 0 Then
                strLinea = strLinea + mCliCiu + "|"
            End If
            If Len(mCliMun) > 0 Then
                strLinea = strLinea + mCliMun + "|"
            End If
            If Len(mCliEdo) > 0 Then
                strLinea = strLinea + mCliEdo + "|"
            End If
            strLinea = strLinea + mCliPai + "|"
            If Len(mCliCp) > 0 Then
                strLinea = strLinea + mCliCp + "|"
            End If
            ' Each pass moves the grid's current row to intJ and reads row intJ's fields through
            ' that index. Each pass then adds the quantity, the optional unit, "key description",
            ' the unit price and the extension.
            For intJ = 0 To davCardex.Count - 1
                grdCardex.CurrentRowIndex = intJ
                strIns = davCardex(grdCardex.CurrentRowIndex)("aClave").Trim
                strTxt = davCardex(grdCardex.CurrentRowIndex)("aDescripcion").Trim
                strSpa = strTxt.Trim
                ' Sustituir_Blancos reads strSpa and leaves its result in strR, so strSpa must be
                ' set before the call.
                Sustituir_Blancos()
                strTxt = strR.Trim
                decCan = davCardex(grdCardex.CurrentRowIndex)("aCantidad")
                strUni = davCardex(grdCardex.CurrentRowIndex)("aUnidad").Trim
                decUni = davCardex(grdCardex.CurrentRowIndex)("aUnitario")
                decExt = davCardex(grdCardex.CurrentRowIndex)("aExtension")
                strTiv = "1"
                strLinea = strLinea + Format(decCan, "###.00") + "|"
                If Len(strUni) > 0 Then
                    strLinea = strLinea + strUni + "|"
                End If
                strLinea = strLinea + strIns + " " + strTxt + "|"
                strLinea = strLinea + Format(decUni, "###.00") + "|"
                strLinea = strLinea + Format(decExt, "###.00") + "|"
                ' Ped, Fec and Adu are read by the same index as the grid rows; the date and Adu
                ' value are added only when Ped(intJ) has text.
                If Len(Ped(intJ)) > 0 Then
                    strLinea = strLinea + Ped(intJ) + "|"
                    datFecFe = Fec(intJ)
                    strFecFe = Format(datFecFe.Date, "yyyy-MM-dd")
                    strLinea = strLinea + strFecFe + "|"
                    strLinea = strLinea + Adu(intJ) + "|"
                End If
            Next intJ
            strLinea = strLinea + "IVA|"
            ' A zero rate is written as 16, as Crear_Xml writes it.
            If decPiv = 0 Then
                decPiv = 16
            End If
            strLinea = strLinea + Format(decPiv, "###.00") + "|"
            ' The IVA amount appears twice, once as the line amount and once as the total.
            strLinea = strLinea + Format(decTotIva, "###.00") + "|"
            strLinea = strLinea + Format(decTotIva, "###.00") + "|"
            strLinea = strLinea + "|"
        Catch ex As Exception
            ' After an exception, the partial chain is discarded and mFeCadOri is left empty.
            MessageBox.Show(ex.Message.ToString)
            strLinea = ""
        End Try
        ' Whatever is left in strLinea becomes the chain that AsignarCampos_FacElec checks and
        ' passes to Cifrar.
        mFeCadOri = strLinea
    End Sub

End Class
