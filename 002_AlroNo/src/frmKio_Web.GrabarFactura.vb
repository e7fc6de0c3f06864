' Saves a stamped invoice and then books it in the linked ledger and receivables modules.
' Grabar_factura pads the new folio and renames the stamped XML after the client, then builds and
' runs a positional INSERT into RfcFacturas. When flags in mVecRfc allow it, it also builds a
' balanced accounting entry from the payment-method catalog. It then updates receivables through
' Actualizar_FolioEnCxc, which reads strFolio and intFolio, so those shared fields must be set
' first. Almost all state lives in form-level fields shared with the other partial files.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Xml
Imports System.Globalization
Imports alroNoSer_Namespace
Imports SistFact
Imports System.Collections.Generic
Imports System.IO
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Linq

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    Private Sub Grabar_factura()
        Try
            ' If the tip text does not parse, Nothing becomes 0 for a Decimal, and the box is
            ' reset to "0" so screen and stored value agree.
            decPropina = CDec(txtPropina.Text)
        Catch ex As Exception
            decPropina = Nothing
            txtPropina.Text = decPropina.ToString
        End Try
        If Len(ctxtFolio.Text) = 0 Then
            ctxtFolio.Text = "0"
        End If
        Dim blnFacGrabada As Boolean = False
        Try
            strFacAnt = mFac
            ' Must run before the padding below, which reads intFolio.
            Generar_FolioDespuesDeTimbrar()
            ' Compares the folio's digit count with modintDigFac.
            If Len(intFolio.ToString) > modintDigFac Then
                ' When the folio no longer fits the configured width, the width jumps to 8 for
                ' this and later calls.
                modintDigFac = 8
            End If
            ' The folio is left-padded with zeros to modintDigFac digits, e.g. width 6 and folio
            ' 1234 give "001234". mFeFol drops the padding again ("1234").
            strFolio = StrDup(modintDigFac - Len(intFolio.ToString), "0") & intFolio.ToString
            mFeFol = CInt(strFolio).ToString.Trim
            mFac = strFolio
            ' Points the shared strDocXml at the freshly stamped file. That path is the source of
            ' the rename further down.
            strDocXml = mPathCfd & "CFDITimbrado.xml"
            Modificar_FolioXml()
            Try
                ' mCli becomes part of a file name, so characters Windows rejects in paths are
                ' replaced by spaces.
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
                ' Runs of spaces are collapsed in one pass from longest to shortest, e.g. five
                ' spaces become two after the first replace, then one.
                mCli = Replace(mCli, "    ", " ")
                mCli = Replace(mCli, "   ", " ")
                mCli = Replace(mCli, "  ", " ")
            Catch ex As Exception

            End Try
            strDocXmlAnt = strDocXml
            ' The new name is series, padded folio, date and client, e.g. "A000123 <fec>
            ' <cli>.xml", in the same folder as the stamped file.
            strDocXml = mPathCfd & mFeSer & mFac & " " & mFec & " " & mCli & ".xml"
            Try

                ' If the rename fails, the exception is swallowed and the copy to the CEDIS folder
                ' is skipped, but saving continues.
                Rename(strDocXmlAnt, strDocXml)
                If mBolCedisRfc = True Then
                    Directory.CreateDirectory(mPathCfdCedis)
                    Try
                        ' The third argument overwrites an existing copy with the same name.
                        File.Copy(strDocXml, mPathCfdCedis & mFeSer & mFac & " " & mFec & " " & mCli & ".xml", True)
                    Catch ex As Exception

                    End Try
                End If
            Catch ex As Exception

            End Try
            modFactura = intFolio
            lblSub.Text = "0"
            txtPropina.Text = "0"
            lblTot.Text = "0"
            datFecha = dtpFecha.Value.Date
            strCveRfc = txtRfc.Text.Trim
            strMon = "0"
            Try
                mCtaPag = txtCtaPag.Text.Trim
                ' The first assignment is overwritten here by the leading code of the selected
                ' CFDI use, e.g. "G01 text" gives "G01". With no selection, SelectedItem is
                ' Nothing and the catch falls back to "G03".
                mCtaPag = cmbUsoCfdi.SelectedItem.ToString.Split(" ")(0).Trim
            Catch ex As Exception
                mCtaPag = "G03"
            End Try
            If Len(mCtaPag) = 0 Then
                mCtaPag = "G03"
            End If
            Try
                decIva = CDec(lblIva.Text)
            Catch ex As Exception
                ' As with the tip, an unreadable IVA label stores 0.
                decIva = Nothing
            End Try
            mMetPagDes = txtMetPag.Text.Trim
            ' This exact format is parsed back with ParseExact when the invoice is linked to the
            ' ledger entry, so both must stay identical.
            strFechaG = Format(Now, "yyyyMMdd HH:mm:ss").ToString
            strFecTktG = Format(datFecSel.Date, "yyyyMMdd HH:mm:ss").ToString
            ' Mutates the shared subtotal, so the insert and the accounting entry both use the net
            ' amount after discount.
            decSubtotal = decSubtotal - decDsc
            If mResico = 1 Then
                decRetIsr = mTotIsrRet
            End If
            Dim strAdd As String = "0"

            ' Deferred-payment case: any of these three conditions forces payment form 99 and the
            ' PPD tag in mFeAduImp. mMetPagDes ends as "99 Por Definir" because the second
            ' assignment wins.
            If mMet = 1 Or Mid(strNomTim, 2, 1) = "1" Or strCreCon = "1" Then
                mForPag = "99 Por Definir"
                mMetPagDes = "PPD Pagos en parcialidades o diferidos"
                mFeAduImp = "PPD" & strLocPdv
                If mMet = 1 Then
                    mCtaPag = "G03"
                End If
                mMetPagDes = "99 Por Definir"
                If mMet = 1 Then
                    ' strAdd is "1" only for mMet = 1 and is stored in its own column.
                    strAdd = "1"
                End If
            End If
            If mBolCedisRfc = True Then
                mFeAnoApr = mStrRfcSuc
            End If
            ' VALUES is positional with no column list, so the order here must match the
            ' RfcFacturas column order exactly. The subtotal and timestamp each fill two columns.
            strFacturas = "INSERT INTO RfcFacturas VALUES (" & _
                      PreparaStr(intFolio.ToString) & "," & _
                      PreparaStr(strCveRfc) & "," & _
                      PreparaStr(strFechaG) & "," & _
                      PreparaStr(decSubtotal) & "," & _
                      PreparaStr(decIva) & "," & _
                      PreparaStr(decPropina) & "," & _
                      PreparaStr(decRetIva) & "," & _
                      PreparaStr(decRetIsr) & "," & _
                      PreparaStr(ctxtFolio.Text) & "," & _
                      PreparaStr(strStatusFactura) & "," & _
                      PreparaStr(intRef.ToString) & "," & _
                      PreparaStr(mFePedImp) & "," & _
                      PreparaStr(mFeFecImp) & "," & _
                      PreparaStr(mFeAduImp) & "," & _
                      PreparaStr(mFeCadOri) & "," & _
                      PreparaStr(mFeSelDig) & "," & _
                      PreparaStr(mFeFecDoc) & "," & _
                      PreparaStr(mFeNumCer) & "," & _
                      PreparaStr(mFeNumApr) & "," & _
                       PreparaStr(mFeAnoApr) & "," & _
                      PreparaStr(mFeSer) & "," & _
                      PreparaStr(decSubtotal) & "," & _
                      PreparaStr(1) & "," & _
                      PreparaStr(strFechaG) & "," & _
                      PreparaStr("F") & "," & _
                      PreparaStr(mCveRfc) & "," & _
                      PreparaStr(strSfg) & "," & _
                      PreparaStr(mUuid) & "," & _
                      PreparaStr(mFecCert) & "," & _
                      PreparaStr(mQrcode) & "," & _
                      PreparaStr(mCadOriCerSat) & "," & _
                      PreparaStr(mSelloSat) & "," & _
                      PreparaStr(mCertSat) & "," & _
                       PreparaStr(intFolFac) & "," & _
                      PreparaStr(modTca) & "," & _
                      PreparaStr(strMon) & "," & _
                      PreparaStr(mMetPagDes) & "," & _
                      PreparaStr(mCtaPag) & "," & _
                      PreparaStr("1") & "," & _
                      PreparaStr("0") & "," & _
                      PreparaStr(strFecTktG) & "," & _
                      PreparaStr(decDsc) & "," & _
                      PreparaStr(strAdd) & "," & _
                      PreparaStr(decImpNet) & "," & _
                       PreparaStr(decDscNet) & "," & _
                      PreparaStr(decBasnet) & "," & _
                      PreparaStr(decIvaNet) & "," & _
                      PreparaStr(mdecIeps) & "," & _
                      PreparaStr(strLocPdv) & "," & _
                      PreparaStr(strCreCon) & ")"
            ' The same SQL is set on the adapter and copied into strDatos before Actualiza_Datos
            ' is called.
            dapFacturas.InsertCommand = New SqlCommand(strFacturas, cnnBDRFC)
            strDatos = strFacturas
            Actualiza_Datos()
            ' Reached only if the insert path raised no exception. It gates the receivables update
            ' after the Try.
            blnFacGrabada = True

            facSemFol = intFolio
            facSemTimb = True
            strTipo = "A"
            If chkRfc.Checked = True Then
                strActividad = "Alta: Factura  NoValRfc " _
                & strFolio.Trim & "  " & Format(decTotal, "#,##0.00").ToString & ", " & txtCli.Text.Trim & " " & txtRfc.Text.Trim & " " & txtNom.Text.Trim
            Else
                strActividad = "Alta: Factura  " _
                & strFolio.Trim & "  " & Format(decTotal, "#,##0.00").ToString & ", " & txtCli.Text.Trim & " " & txtRfc.Text.Trim & " " & txtNom.Text.Trim
            End If

            ' The activity text is cut to its first 200 characters, e.g. for long client names.
            If Len(strActividad) > 200 Then
                strActividad = Mid(strActividad, 1, 200)
            End If

            Registra_seguridad()

            '************************************ CONTABILIDAD ELECTRÓNICA  **************************************************************************

            If Mid(mVecRfc, 70, 1) = "1" Then
                ' Character 70 of mVecRfc acts as an on/off switch for this call.
                UpsertIntoCntPol(Now.Date, strCajero, CInt(strCreCon), intFolio, mFeSer, datFecTkt, mUuid)
            End If

            ' The full entry is built only when character 76 of mVecRfc is "1" and mCnxCnt is 1.
            If Mid(mVecRfc, 76, 1) = "1" And mCnxCnt = 1 Then

                Dim dtCntMp As DataTable = Get_DtCntMp() 'catalogo MP
                Dim datFecPivDtFin As Date = datFecSel.Date
                Dim strMesDtFin As Integer = datFecPivDtFin.Month
                Dim strMesDtFinP2 As String = strMesDtFin.ToString.PadLeft(2, "0")
                Dim intFolioCnt As Integer = Selecciona_FolioCnt(strMesDtFin)
                Dim datdtFecha As String = StrDup(6 - Len(intFolioCnt.ToString.Trim), "0") & intFolioCnt.ToString.Trim
                ' Entry id is "PV" plus a two-digit month plus a six-digit folio, e.g. March and
                ' folio 45 give "PV03000045".
                Dim strFolAutCntSat As String = "PV" & strMesDtFinP2 & datdtFecha



                Dim strCtaCaj As String = String.Empty
                Dim strSCtaCaj As String = String.Empty
                Dim strCtaVta1 As String = String.Empty
                Dim strSCtaVta1 As String = String.Empty
                Dim strCtaIva As String = String.Empty
                Dim strSCtaIva As String = String.Empty
                Dim strConcPol As String = String.Empty
                Dim strRfcCnt As String = String.Empty


                ' Column 1 of each catalog row selects which account pair it fills. A later row
                ' with the same type overwrites an earlier one, and unmatched types are ignored.
                For Each drwCatMp As DataRow In dtCntMp.Rows
                    Select Case drwCatMp.Item(1)
                        Case 1
                            strCtaCaj = drwCatMp.Item(2)
                            strSCtaCaj = drwCatMp.Item(3)
                        Case 2
                            strCtaVta1 = drwCatMp.Item(2)
                            strSCtaVta1 = drwCatMp.Item(3)
                        Case 3
                            strConcPol = drwCatMp.Item(3)
                        Case 4
                            strCtaIva = drwCatMp.Item(2)
                            strSCtaIva = drwCatMp.Item(3)
                        Case 5
                            strRfcCnt = drwCatMp.Item(3)
                    End Select
                Next

                strRfcCnt &= " - Factura " & intFolio.ToString

                Dim strConProv As String() = {strConcPol, " ", datFecSel.Date.ToString("dd/MM/yyyy"), " - Factura ", intFolio.ToString}
                ' Builds the concept as catalog text, space, dd/MM/yyyy date and " - Factura "
                ' folio, e.g. "Ventas 05/03/2024 - Factura 45".
                strConcPol = String.Concat(strConProv)

                Dim movimientos As New List(Of MovimientoContable)
                Dim objDatRelMpCnt As DataRow()
                Dim strCtaSub As String = String.Empty
                Dim strTipSubs As String = String.Empty

                ' ERRORES DE REDONDEO
                decSubtotal = R2(decSubtotal)
                decIva = R2(decIva)
                mdecDsc = R2(mdecDsc)

                ' Each lookup that finds no row leaves strCtaSub and strTipSubs holding the
                ' previous account, so the next movement reuses it.
                objDatRelMpCnt = dtCntMp.Select("RfcCntMp_Pag = '1'")
                If objDatRelMpCnt.Length > 0 Then
                    strCtaSub = objDatRelMpCnt(0).Item(2).ToString
                    strTipSubs = objDatRelMpCnt(0).Item(3).ToString

                    If decSubtotal > 0 Then
                        ' The subtotal goes in the last amount argument, the opposite position
                        ' from the sale total below.
                        AgregarMovimiento(movimientos, strCtaSub, strTipSubs, strConcPol, "", 0, decSubtotal)
                    End If
                End If

                ' Example: subtotal 100, IVA 16, discount 10 give a total movement of 106. With
                ' the discount movement of 10, that side sums to 116, matching subtotal plus IVA
                ' on the other.
                If decSubtotal + decIva - mdecDsc > 0 Then
                    ' Ventas contado
                    objDatRelMpCnt = dtCntMp.Select("RfcCntMp_Pag = '91'")
                    If objDatRelMpCnt.Length > 0 Then
                        strCtaSub = objDatRelMpCnt(0).Item(2).ToString
                        strTipSubs = objDatRelMpCnt(0).Item(3).ToString
                    End If

                    If strCreCon = "1" Then
                        ' For credit sales the '93' account replaces the cash-sale '91' account
                        ' when it exists.
                        objDatRelMpCnt = dtCntMp.Select("RfcCntMp_Pag = '93'")
                        If objDatRelMpCnt.Length > 0 Then
                            strCtaSub = objDatRelMpCnt(0).Item(2).ToString
                            strTipSubs = objDatRelMpCnt(0).Item(3).ToString
                        End If
                    End If

                    AgregarMovimiento(movimientos, strCtaSub, strTipSubs, strConcPol, "", decSubtotal + decIva - mdecDsc, 0)
                End If

                If mdecDsc > 0 Then
                    objDatRelMpCnt = dtCntMp.Select("RfcCntMp_Pag = '94'")
                    If objDatRelMpCnt.Length > 0 Then
                        strCtaSub = objDatRelMpCnt(0).Item(2).ToString
                        strTipSubs = objDatRelMpCnt(0).Item(3).ToString
                    End If

                    ' Goes on the same side as the sale total, which is what balances the subtotal
                    ' plus IVA on the other side.
                    AgregarMovimiento(movimientos, strCtaSub, strTipSubs, strConcPol, "", mdecDsc, 0)

                End If

                objDatRelMpCnt = dtCntMp.Select("RfcCntMp_Pag = '2'")
                If objDatRelMpCnt.Length > 0 Then
                    strCtaSub = objDatRelMpCnt(0).Item(2).ToString
                    strTipSubs = objDatRelMpCnt(0).Item(3).ToString

                    If decIva > 0 Then
                        AgregarMovimiento(movimientos, strCtaSub, strTipSubs, strConcPol, "", 0, decIva)
                    End If


                End If

                ' Ajuste por redondeo 
                Dim decTotCar As Decimal = SumarCargos(movimientos)
                Dim decTotAbo As Decimal = SumarAbonos(movimientos)
                ' The two sides are compared after the R2 call. A difference within ±0.05 counts
                ' as a rounding leftover.
                Dim decDif As Decimal = decTotCar - decTotAbo
                decDif = R2(decDif)

                Dim decDifAbs As Decimal = Math.Abs(decDif)


                'Ajuste por redondeo (si está dentro del rango configurado)
                Dim decRangoAjuste As Decimal

                decRangoAjuste = 0.05 'ajuste de más y de menos centavos


                ' Within range the difference is logged, adjusted by AjustarLadoMenor and logged
                ' again. decDifAbs keeps the pre-adjust amount in both logs. Outside range only an
                ' error entry (flag 1) is written, and the entry is still saved.
                If decDif <> 0 Then
                    If Math.Abs(decDif) <= decRangoAjuste Then

                        ' 1) Log (bitácora) ANTES del ajuste
                        Grabar_Bitacoras(
                            "Ajuste por redondeo en poliza " & strFolAutCntSat &
                            ". ANTES -> Cargos=" & decTotCar.ToString("0.00") &
                            ", Abonos=" & decTotAbo.ToString("0.00") &
                            ", Dif=" & decDif.ToString("0.00") &
                            ", Ajuste=" & decDifAbs.ToString("0.00"),
                            0
                        )

                        ' The returned text is appended to the after-adjust log entry.
                        Dim resAjuste As String = AjustarLadoMenor(movimientos)

                        decTotCar = SumarCargos(movimientos)
                        decTotAbo = SumarAbonos(movimientos)
                        decDif = decTotCar - decTotAbo
                        decDif = R2(decDif)

                        Grabar_Bitacoras(
                            "Ajuste por redondeo en poliza " & strFolAutCntSat &
                            ". DESPUES -> Cargos=" & decTotCar.ToString("0.00") &
                            ", Abonos=" & decTotAbo.ToString("0.00") &
                            ", Dif=" & decDif.ToString("0.00") &
                            ", Ajuste=" & decDifAbs.ToString("0.00") &
                            ". " & resAjuste,
                            0
                        )
                    Else
                        Grabar_Bitacoras(
                            "ERROR CONTABLE en poliza " & strFolAutCntSat &
                            ". Diferencia fuera del rango (rango configurado en " &
                            decRangoAjuste.ToString("N2") &
                            "): " & decDif.ToString("0.00") &
                            ". Cargos=" & decTotCar.ToString("0.00") &
                            ", Abonos=" & decTotAbo.ToString("0.00"),
                            1
                        )
                    End If
                End If

                ' Movements, the invoice link and the log are written only when this header insert
                ' returns True.
                If InsertCntPol(strFolAutCntSat, "PV", strMesDtFinP2, datdtFecha, datFecSel.Date, "CNT",
                Nothing, Nothing, Nothing, Nothing, strCtaIva, strSCtaIva, mUuid,
                strRfcCnt, 1, "01", "N") Then

                    InsertarMovimientos(movimientos, strFolAutCntSat, mUuid, strCtaIva)
                    ' Turns the stored yyyyMMdd HH:mm:ss text back into a date for the
                    ' invoice-to-entry link.
                    Dim datFecEmi As DateTime = DateTime.ParseExact(strFechaG, "yyyyMMdd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
                    InsertRfcCntFacturas(intFolio.ToString(), mFeSer, datFecEmi, strFolAutCntSat, datFecSel.Date, 1)
                    ' The log shows the folio padded to 8 digits with the series prefix, e.g.
                    ' "A00000045".
                    Dim stStringBitacora As String = "Creacion de poliza en contabilidad, factura: " & mFeSer & intFolio.ToString().PadLeft(8, "0") & ", poliza: " & strFolAutCntSat
                    Grabar_Bitacoras(stStringBitacora, 0)
                End If

            End If

        Catch ex As Exception
            ' The message box is suppressed when mMet is 1. The error is still recorded through
            ' strMsgLog.
            If mMet <> 1 Then
                MessageBox.Show(ex.Message.ToString)
            End If
            strMsgLog = "Grabar_Factura - " & ex.Message
            Grabar_ErrLog()
        Finally
            ' Runs on success and failure, so the adapter is always disposed after the insert
            ' attempt.
            dapFacturas.Dispose()
        End Try
        ' This block sits outside the Try, so receivables are updated only when the invoice insert
        ' completed.
        If blnFacGrabada And (mMet = 1 Or Mid(strNomTim, 2, 1) = "1" Or strCreCon = "1") Then
            If mCnxCxc = 1 Then
                If mMet = 1 Then
                    ' With mMet = 1, every davCardex row with a non-empty aFol gets its own
                    ' receivables update. A missing or unreadable field counts as empty.
                    For intI = 0 To davCardex.Count - 1
                        Try
                            mFolX = davCardex(intI)("aFol")
                        Catch ex As Exception
                            mFolX = ""
                        End Try
                        If mFolX <> "" Then
                            ' Reuses the shared strFolio. Branch prefix from the second character
                            ' on plus six-digit folio, e.g. mSuc "S12" and aFol "45" give
                            ' "12000045".
                            strFolio = Mid(mSuc, 2) & mFolX.PadLeft(6, "0")
                            Actualizar_FolioEnCxc()
                        End If
                    Next
                Else
                    ' Otherwise a single update uses whatever mFolX already holds from earlier
                    ' code.
                    If mFolX <> "" Then
                        strFolio = Mid(mSuc, 2) & mFolX.PadLeft(6, "0")
                        Actualizar_FolioEnCxc()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Posts one receivables document. The number comes from strFolio and the folio from intFolio,
    ''' both of which the caller must set. Client, agent and credit days come from
    ''' Leer_DatosClienteCxC. The document date is today, and the due date adds the client's days,
    ''' e.g. 30 days from today.
    ''' </summary>
    Private Sub Actualizar_FolioEnCxc()
        Dim strCveCte As String = txtCli.Text
        Dim strAgente As String
        Dim strTipoDocCxC0 As String
        Dim strNumeroDocCxC0 As String
        Dim intFolCorCxC0 As Integer
        Dim strSerieCxC0 As String
        Dim intDiasVtoCxC0 As Integer
        Dim strNombreAgente0 As String
        Dim dtFechaEmi0 As Date
        Dim dtFechaVd0 As Date
        Dim intMonDocCxC0 As Integer
        Dim strNombreCliente0 As String

        Dim DatosCliente As DatosClienteOpe = Leer_DatosClienteCxC(txtCli.Text.Trim)

        strNombreCliente0 = DatosCliente.NombreCliente
        strNumeroDocCxC0 = strFolio
        ' The document type key is the document number with "01" appended, e.g. "12000045" gives
        ' "1200004501".
        strTipoDocCxC0 = strFolio & "01"
        intFolCorCxC0 = intFolio
        intDiasVtoCxC0 = DatosCliente.Dias

        strAgente = DatosCliente.Agente
        strNombreAgente0 = DatosCliente.NombreAgente

        strSerieCxC0 = mFeSer
        dtFechaEmi0 = DateTime.Now.Date
        dtFechaVd0 = DateTime.Now.Date.AddDays(intDiasVtoCxC0)

        Dim blnCxcCdxCtr0 As Boolean = False
        Dim blnCxcCdxDoc0 As Boolean = False
        ' Characters 65 and 66 of mVecRfc pick a mode: both set gives 4, only 65 gives 2, only 66
        ' gives 3, neither gives 1. The mode is passed to both updates below.
        If Mid(mVecRfc, 65, 1) = "1" Then blnCxcCdxCtr0 = True
        If Mid(mVecRfc, 66, 1) = "1" Then blnCxcCdxDoc0 = True
        intMonDocCxC0 = 1
        If blnCxcCdxCtr0 And blnCxcCdxDoc0 = True Then
            intMonDocCxC0 = 4
        ElseIf blnCxcCdxCtr0 And blnCxcCdxDoc0 = False Then
            intMonDocCxC0 = 2
        ElseIf blnCxcCdxCtr0 = False And blnCxcCdxDoc0 = True Then
            intMonDocCxC0 = 3
        Else
            intMonDocCxC0 = 1
        End If

        ' Both updates receive the same folio and mode, and this one runs first.
        ActualizarTablasCxCDocCdx(strNumeroDocCxC0, strNombreCliente0, intFolCorCxC0, dtFechaEmi0, dtFechaVd0, intMonDocCxC0)

        ActualizarOInsertarCxcDox(strTipoDocCxC0, strAgente, strNombreAgente0, strSerieCxC0, intFolCorCxC0, intMonDocCxC0)


    End Sub


End Class
