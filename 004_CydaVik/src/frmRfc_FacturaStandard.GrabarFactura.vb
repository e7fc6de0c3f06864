Imports System.Globalization
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.Path
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Records the stamped invoice: it renames the stamped XML to its final name, inserts the
    ''' RfcFacturas row and logs the activity. When the global-by-payments flag and the accounting
    ''' link are on, it also builds and inserts the accounting policy. Once the row is written,
    ''' credit invoices then mark their receivable folios.
    ''' </summary>
    Private Sub Grabar_factura()

        Try
            ' A tip that is empty or not numeric becomes 0, and the box is rewritten to show that
            ' 0.
            decPropina = CDec(txtPropina.Text)
        Catch ex As Exception
            decPropina = 0

            txtPropina.Text = decPropina.ToString
        End Try

        ' An empty folio box is stored as "0", because ctxtFolio.Text goes straight into the
        ' insert below.
        If Len(ctxtFolio.Text) = 0 Then
            ctxtFolio.Text = "0"
        End If

        ' strTipo is cleared so that an "A" left from an earlier run cannot make the error handler
        ' think this invoice row was already written.
        strTipo = ""
        Try

            Leer_Factura()

            ' When bolFac is set after Leer_Factura, the number shown in lblFactura is reported as
            ' duplicated. In mode 0 an error box appears and the form is closed. Other modes write
            ' the text to the error log through strMsgTim and show it as information.
            If bolFac Then
                Select Case mMet
                    Case 0
                        Logger.Show("El número de factura " & lblFactura.Text & " ya existe " & vbCr & "Modifique el folio en Parámetros  ", _
                            "No autorizado - Grabar Factura", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Close()

                    Case Else
                        strMsgTim = "El número de factura " & lblFactura.Text & " ya existe " & "Modifique el folio en Parámetros - Grabar Factura"

                        Grabar_ErrLog()

                        Logger.Show("El número de factura " & lblFactura.Text & " ya existe " & "Modifique el folio en Parámetros - Grabar Factura", "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End If
            ' strFacAnt keeps the folio text held before the new folio is built below.
            strFacAnt = mFac

            Generar_FolioDespuesDeTimbrar()

            ' The folio is left-padded with zeros to modintDigFac digits. With modintDigFac 6 and
            ' intFolio 42, strFolio is "000042". A folio longer than the setting raises the width
            ' to 8.
            If Len(intFolio.ToString) > modintDigFac Then modintDigFac = 8
            strFolio = StrDup(modintDigFac - Len(intFolio.ToString), "0") & _
            intFolio.ToString

            ' mFeFol is the same folio without leading zeros, so "000042" becomes "42".
            mFeFol = CInt(strFolio).ToString.Trim()
            mFac = strFolio
            ' Modificar_FolioXml works on the generic stamped file named through strDocXml.
            ' strDocXmlAnt then keeps that path as the source of the rename.
            strDocXml = mPathCfd & "CFDITimbrado.xml"
            Modificar_FolioXml()
            strDocXmlAnt = strDocXml

            ' The customer name becomes part of the file name, so it is cleaned first and then cut
            ' to its first 200 characters.
            Eliminar_CaracteresMcli()
            Try
                If Len(mCli) > 200 Then
                    mCli = Mid(mCli, 1, 200)
                End If
            Catch ex As Exception
            End Try


            ' The final name is series, padded folio, date and customer, separated by spaces. For
            ' example, series "A" and folio "000042" give "A000042 <fecha> <cliente>.xml".
            strDocXml = _
            mPathCfd & mFeSer & mFac & " " & mFec & " " & mCli & ".xml"

            Try
                ' If the rename fails, the message is logged and shown, and recording continues.
                ' The CEDIS copy is made only after a successful rename.
                Rename(strDocXmlAnt, strDocXml)

                If mBolCedisRfc = True Or mBolRemoteRfc Then
                    Try
                        ' Access and IO errors while creating the CEDIS folder are ignored. The
                        ' copy then overwrites any file with the same name, and its own failures
                        ' are also ignored.
                        IO.Directory.CreateDirectory(mPathCfdCedis)

                    Catch ex As UnauthorizedAccessException
                    Catch ex As IO.IOException
                    End Try

                    Try
                        File.Copy(strDocXml, mPathCfdCedis & mFeSer & mFac & " " & mFec & " " & mCli & ".xml", True)
                    Catch ex As Exception
                    End Try
                End If


            Catch ex As Exception
                strMsgTim = ex.Message & " - " & strDocXml
                Grabar_ErrLog()
                Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

            modFactura = intFolio

            ' strFechaG and strFecTktG are rebuilt with time of day further down, so these
            ' date-only values are replaced before the insert.
            strFechaG = Format(dtpFecha.Value.Date, "yyyyMMdd").ToString

            ' In mode mbol5000 the operation date is forced to modFecha's date, and that date
            ' feeds the ticket date and the policy month.
            If mbol5000 Then dtpFecOpe.Value = modFecha.Value.Date

            strFecTktG = Format(dtpFecOpe.Value.Date, "yyyyMMdd").ToString

            Try
                ' Only credit notes carry the related invoice from txtFacCxc. Invoices, and text
                ' that is not numeric, store 0.
                If mBolNotaDeCredito Then
                    intFolFac = CInt(txtFacCxc.Text.Trim)
                Else
                    intFolFac = 0
                End If

            Catch ex As Exception
                intFolFac = 0
            End Try

            ' Called here so the exchange rate is ready before decTca is written into the row.
            Call Tipo_de_Cambio()


            ' strMon is "1" for dollars and "0" otherwise.
            If chkDlls.Checked = True Then
                strMon = "1"
            Else
                strMon = "0"
            End If


            Try
                mCtaPag = txtCtaPag.Text.Trim
            Catch ex As Exception
                mCtaPag = "0000"
            End Try

            ' An empty account box is stored as "0000".
            If Len(mCtaPag) = 0 Then mCtaPag = "0000"

            mMetPagDes = CStr(cmbForPag.SelectedItem)

            Try
                ' The value read from lblIva is replaced by modDecIva further down, before any
                ' use.
                decIva = CDec(lblIva.Text)

            Catch ex As Exception
                decIva = 0
            End Try

            ' A positive decC2 replaces the subtotal.
            If decC2 > 0 Then
                decSubtotal = decC2
            End If

            strFechaG = Format(Now, "yyyyMMdd HH:mm:ss").ToString
            strFecTktG = Format(dtpFecOpe.Value, "yyyyMMdd HH:mm:ss").ToString
            decDsc = claRedondeo.Redondeo(decDsc, 2)

            decIva = CDec(modDecIva)

            Select Case mbol5000
                Case True
                Case False
                    ' The discount is taken out of the subtotal unless mbol5000 is set or a
                    ' multi-ticket sale reads from the POS sales database. For example, 100 minus
                    ' a discount of 10 gives 90.
                    If mMulTkt = "1" And mUseBdPdvVentas = True Then
                    Else
                        decSubtotal = decSubtotal - mdecDsc
                    End If

            End Select

            If strCreCon = "1" Then
                mForPag = "03 Transferencia electrónica de pagos"
                mMetPagDes = "PPD Pagos en parcialidades o diferidos"
                mCtaPag = "0000"

                mFeAduImp = "PPD" & strLocPdv

                mCtaPag = "G01" 'valor por defecto

                mMetPagDes = "03 Transferencia electrónica de pagos"

                ' The global-by-payments case with the dec93 variable and 93PPD set replaces the
                ' values with "99 Por Definir" and "S01".
                If mBolGlobalByPayments AndAlso
                    mGlobalMaxVariableName = "dec93" AndAlso
                    mGlobal93PPD Then
                    mForPag = "99 Por Definir"
                    mMetPagDes = "99 Por Definir"
                    mCtaPag = "S01"
                End If
            End If

            If mBolCedisRfc Then
                ' With CEDIS on, the branch RFC is stored in the column that mFeAnoApr fills.
                mFeAnoApr = mStrRfcSuc

            End If

            If Not String.IsNullOrEmpty(mCtaPag) Then
                ' Only the first space-separated word is kept, so "G01 Gastos" becomes "G01".
                mCtaPag = mCtaPag.Split(New Char() {" "c})(0)
            End If

            ' Flag 49 of mVecRfc takes the location from cmbLoc.
            If Mid(mVecRfc, 49, 1) = "1" Then
                strLocPdv = cmbLoc.Text().ToString()
            End If


            ' The statement lists no columns, so the values must follow the table's column order
            ' exactly. decSubtotal and strFechaG each appear twice, in two different columns.
            strFacturas = "INSERT INTO RfcFacturas VALUES (" & _
            PreparaStr(intFolio.ToString) & "," & _
            PreparaStr(txtClaveRfc.Text.Trim) & "," & _
            PreparaStr(strFechaG) & "," & _
            PreparaStr(CStr(decSubtotal)) & "," & _
            PreparaStr(CStr(decIva)) & "," & _
            PreparaStr(CStr(decPropina)) & "," & _
            PreparaStr(mTotIvaRet) & "," & _
            PreparaStr(mTotIsrRet) & "," & _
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
            PreparaStr(CStr(decSubtotal)) & "," & _
            PreparaStr(CStr(1)) & "," & _
            PreparaStr(strFechaG) & "," & _
            PreparaStr(strTipMov) & "," & _
            PreparaStr(txtCli.Text) & "," & _
            PreparaStr(strSfg) & "," & _
            PreparaStr(mUuid) & "," & _
            PreparaStr(mFecCert) & "," & _
            PreparaStr(mQrcode) & "," & _
            PreparaStr(mCadOriCerSat) & "," & _
            PreparaStr(mSelloSat) & "," & _
            PreparaStr(mCertSat) & "," & _
            PreparaStr(CStr(intFolFac)) & "," & _
            PreparaStr(CStr(decTca)) & "," & _
            PreparaStr(strMon) & "," & _
            PreparaStr(mMetPagDes) & "," & _
            PreparaStr(mCtaPag) & "," & _
            PreparaStr("0") & "," & _
            PreparaStr(cmbSistema.SelectedIndex.ToString) & "," & _
            PreparaStr(strFecTktG) & "," & _
            PreparaStr(mdecDsc) & "," & _
            PreparaStr(mMulTkt) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(decTotIeps) & "," & _
            PreparaStr(strLocPdv) & "," & _
            PreparaStr(strCreCon) & ")"

            dapFacturas.InsertCommand = _
            New SqlClient.SqlCommand(strFacturas, cnnBDRFC)

            ' Actualiza_Datos receives the statement through strDatos.
            strDatos = strFacturas

            Actualiza_Datos()

            ' "A" marks that the invoice row has been written. The handler below and the
            ' receivable update after the Try depend on it.
            strTipo = "A"

            ' "NoValRfc" marks invoices made with chkRfc checked, which skips Validar_Rfc during
            ' customer capture.
            If chkRfc.Checked = True Then
                strActividad = "Alta: Factura  NoValRfc " & _
                strFolio.Trim & "  " & _
                Format(decTotal, "#,##0.00").ToString & ", " & _
                txtCli.Text.Trim & " " & _
                txtClaveRfc.Text.Trim & " " & _
                lblNombre.Text.Trim

            Else

                strActividad = "Alta: Factura  " & _
                strFolio.Trim & "  " & _
                Format(decTotal, "#,##0.00").ToString & ", " & _
                txtCli.Text.Trim & " " & _
                txtClaveRfc.Text.Trim & " " & _
                lblNombre.Text.Trim
            End If


            ' The activity text is cut to its first 200 characters before Registra_seguridad
            ' records it.
            If Len(strActividad) > 200 Then
                strActividad = Mid(strActividad, 1, 200)

            End If

            Registra_seguridad()

            ' The cashier policy entry is written for global-cashier invoices or when flag 70 of
            ' mVecRfc is "1".
            If mBolGlobalCashier OrElse Mid(mVecRfc, 70, 1) = "1" Then
                UpsertIntoCntPol(Now.Date, mGlobalCashier, strCreCon, intFolio, mFeSer, dtpFecOpe.Value.Date, mUuid)
            End If

            ' GlobalByPayments
            If (Mid(mVecRfc, 76, 1) = "1") And (mCnxCnt = 1) Then

                intFacFolForCnt = intFolio
                ' **************poliza contable global*******

                Dim dtKeys As DataTable
                ' dtKeys columns are read by position: Item(1) is the role code, Item(2) the first
                ' part of the key and Item(3) the second.
                dtKeys = Get_DtCntMp()

                Dim myMonth As String
                ' The month is two digits, so 3 becomes "03".
                myMonth = dtpFecOpe.Value.Month.ToString.PadLeft(2, "0")

                Dim Folio As Integer
                Folio = Selecciona_FolioCnt(dtpFecOpe.Value.Month)

                Dim strFech As String
                strFech = StrDup(6 - Len(Folio.ToString.Trim), "0") & Folio.ToString.Trim

                Dim strNumPol As String
                ' The policy number is "PV", the month and a six-digit folio. Month "03" and folio
                ' 125 give "PV03000125".
                strNumPol = "PV" & myMonth & strFech

                Dim mCta1 As String = String.Empty
                Dim mSubCta1 As String = String.Empty    ' ver db BDPUNTODEVENTACNT en 'RfcCntMp'
                Dim mCta2 As String = String.Empty
                Dim mSubCta2 As String = String.Empty
                Dim mCta2dec As String = String.Empty
                Dim mSubCta2dec As String = String.Empty
                Dim strConceptoMov As String = String.Empty
                Dim strConcepto As String = String.Empty

                ' When a role code appears more than once, the last row wins.
                For Each drCnt As DataRow In dtKeys.Rows
                    Select Case drCnt.Item(1)
                        Case 1 ' Clientes
                            mCta1 = drCnt.Item(2) 'identificacion en  1ra Parte
                            mSubCta1 = drCnt.Item(3) 'identificacion en  2DA Parte
                        Case 2 ' Subtotal
                            mCta2 = drCnt.Item(2) 'identificacion en  1ra Parte
                            mSubCta2 = drCnt.Item(3)  'identificacion en  2DA Parte
                        Case 3 ' Descuento
                            strConceptoMov = drCnt.Item(3)
                        Case 4 ' Iva
                            mCta2dec = drCnt.Item(2)  'identificacion en  1ra Parte
                            mSubCta2dec = drCnt.Item(3)  'identificacion en  2DA Parte
                        Case 5 ' Contrapartida Global
                            strConcepto = drCnt.Item(3)  'identificacion en  2DA Parte
                    End Select
                Next

                strConcepto = String.Concat(strConcepto, " - Factura ", intFolio.ToString)

                strConceptoMov = strConceptoMov & " " & dtpFecOpe.Value.ToString("dd/MM/yyyy") & " - Factura " & intFolio.ToString

                ' Crear un objeto MovimientoContable
                Dim movimientos As New List(Of MovimientoContable)

                ' Variables dinámicas para manejar diferentes formas de pago
                Dim formaPagoSubCta As String = String.Empty
                Dim formaPagoCta As String = String.Empty

                Dim formaPagoData As DataRow()

                ' forzar redondeo a 2 decimales antes de calcular
                decSubtotal = R2(decSubtotal)
                decIva = R2(decIva)
                mdecDsc = R2(mdecDsc)

                ' In mbol5000 mode, key '1' takes subtotal plus discount in the second amount
                ' position and key '2' takes IVA there. Keys '91' to '910' take each payment total
                ' in the first position, and slot 4 carries the discount. With subtotal 100,
                ' discount 10 and IVA 16, the second position sums 126, and the payments plus the
                ' discount must sum 126.
                If mbol5000 Then
                    ' Buscar la forma de pago comparando con RfcCntMp_Desc
                    formaPagoData = dtKeys.Select("RfcCntMp_Pag = '1'")
                    If formaPagoData.Length > 0 Then
                        formaPagoSubCta = formaPagoData(0).Item(2).ToString()
                        formaPagoCta = formaPagoData(0).Item(3).ToString()

                        If decSubtotal > 0 Then
                            AgregarMovimiento(movimientos, formaPagoSubCta, formaPagoCta, strConceptoMov, "", 0, decSubtotal + mdecDsc)
                        End If
                    End If

                    ' Each slot with a zero or negative total, or without a matching key row, adds
                    ' no movement.
                    For i = 1 To 10
                        Dim decTotalFormaPago = R2(mGlobalPaymentsTotals(i))
                        If i = 4 Then
                            decTotalFormaPago = mdecDsc
                        End If
                        If decTotalFormaPago > 0 Then
                            formaPagoData = dtKeys.Select("RfcCntMp_Pag = '9" & i.ToString & "'")
                            If formaPagoData.Length > 0 Then
                                formaPagoSubCta = formaPagoData(0).Item(2).ToString()
                                formaPagoCta = formaPagoData(0).Item(3).ToString()

                                ' Usar la función AgregarMovimiento para simplificar
                                AgregarMovimiento(movimientos, formaPagoSubCta, formaPagoCta, strConceptoMov, "", decTotalFormaPago, 0)
                            End If
                        End If
                    Next
                    ' Buscar la forma de pago comparando con RfcCntMp_Desc
                    formaPagoData = dtKeys.Select("RfcCntMp_Pag = '2'")
                    If formaPagoData.Length > 0 Then
                        formaPagoSubCta = formaPagoData(0).Item(2).ToString()
                        formaPagoCta = formaPagoData(0).Item(3).ToString()

                        If decIva > 0 Then
                            AgregarMovimiento(movimientos, formaPagoSubCta, formaPagoCta, strConceptoMov, "", 0, decIva)
                        End If
                    End If
                Else
                    ' Here the subtotal already has the discount taken out. With subtotal 90, IVA
                    ' 14.40 and discount 10, the movements are: 90 and 14.40 in the second
                    ' position, 94.40 under '91' (or '93' for credit sales), and 10 under '94'.
                    ' Both sides then sum 104.40.
                    formaPagoData = dtKeys.Select("RfcCntMp_Pag = '1'")
                    If formaPagoData.Length > 0 Then
                        formaPagoSubCta = formaPagoData(0).Item(2).ToString()
                        formaPagoCta = formaPagoData(0).Item(3).ToString()
                        If decSubtotal > 0 Then
                            AgregarMovimiento(movimientos, formaPagoSubCta, formaPagoCta, strConceptoMov, "", 0, decSubtotal)
                        End If

                    End If

                    ' --- Regla 1: Registro de "Efectivos" - Buscar la forma de pago comparando con RfcCntMp_Desc
                    If decSubtotal + decIva - mdecDsc > 0 Then
                        formaPagoData = dtKeys.Select("RfcCntMp_Pag = '91'")
                        If formaPagoData.Length > 0 Then
                            formaPagoSubCta = formaPagoData(0).Item(2).ToString()
                            formaPagoCta = formaPagoData(0).Item(3).ToString()
                        End If
                        If strCreCon = "1" Then
                            formaPagoData = dtKeys.Select("RfcCntMp_Pag = '93'")
                            If formaPagoData.Length > 0 Then
                                formaPagoSubCta = formaPagoData(0).Item(2).ToString()
                                formaPagoCta = formaPagoData(0).Item(3).ToString()
                            End If

                        End If
                        AgregarMovimiento(movimientos, formaPagoSubCta, formaPagoCta, strConceptoMov, "", decSubtotal + decIva - mdecDsc, 0)

                    End If

                    ' --- Regla 2: Registro de Descuentos - Buscar la forma de pago comparando con RfcCntMp_Desc
                    If mdecDsc > 0 Then
                        formaPagoData = dtKeys.Select("RfcCntMp_Pag = '94'")
                        If formaPagoData.Length > 0 Then
                            formaPagoSubCta = formaPagoData(0).Item(2).ToString()
                            formaPagoCta = formaPagoData(0).Item(3).ToString()
                        End If
                        AgregarMovimiento(movimientos, formaPagoSubCta, formaPagoCta, strConceptoMov, "", mdecDsc, 0)
                    End If

                    ' Buscar la forma de pago comparando con RfcCntMp_Desc
                    formaPagoData = dtKeys.Select("RfcCntMp_Pag = '2'")
                    If formaPagoData.Length > 0 Then
                        formaPagoSubCta = formaPagoData(0).Item(2).ToString()
                        formaPagoCta = formaPagoData(0).Item(3).ToString()
                        If decIva > 0 Then
                            AgregarMovimiento(movimientos, formaPagoSubCta, formaPagoCta, strConceptoMov, "", 0, decIva)
                        End If

                    End If

                End If

                ' --- Regla 4: Validación de Balance (Cargos - Abonos = 0) ---
                ' Despúes de generar los movimientos => Validar la suma de cargos y abonos

                ' El total de cargos (debe)
                Dim sumCargos As Decimal = SumarCargos(movimientos)

                ' El total de abonos (haber)
                Dim sumAbonos As Decimal = SumarAbonos(movimientos)

                ' Calcular la diferencia redondeada
                Dim ajusteCntpol As Decimal = R2(sumCargos - sumAbonos)
                ' A difference of up to 0.05 either way is corrected by AjustarLadoMenor and
                ' logged before and after. A larger one is logged as error level 1. In both cases
                ' the policy is still inserted.
                Dim dif02 As Decimal = Math.Abs(ajusteCntpol)

                ' Tolerancia para diferencia por redondeo
                Dim ascUmbral As Decimal = CDec(0.05)
                ' Validar si está entre -0.05 y 0.05
                If ajusteCntpol <> 0 Then
                    ' ---AJUSTE AUTOMÁTICO
                    If Math.Abs(ajusteCntpol) <= ascUmbral Then
                        Dim msgLog As String = "Ajuste por redondeo en poliza " & strNumPol & _
                                ". ANTES -> Cargos=" & sumCargos.ToString("0.00") & _
                                ", Abonos=" & sumAbonos.ToString("0.00") & _
                                ", Dif=" & ajusteCntpol.ToString("0.00") & _
                                ", Ajuste=" & dif02.ToString("0.00")
                        Grabar_Bitacoras(msgLog, 0)

                        ' Llamada a función que ajusta el lado menor
                        Dim resumenAjuste As String = AjustarLadoMenor(movimientos)

                        Dim sumCargos1 As Decimal = SumarCargos(movimientos)
                        Dim sumAbonos1 As Decimal = SumarAbonos(movimientos)
                        Dim diff1 As Decimal = R2(sumCargos1 - sumAbonos1)

                        Dim msgLog1 As String = "Ajuste por redondeo en poliza " & strNumPol & _
                                ". DESPUES -> Cargos=" & sumCargos1.ToString("0.00") & _
                                ", Abonos=" & sumAbonos1.ToString("0.00") & _
                                ", Dif=" & diff1.ToString("0.00") & _
                                ", Ajuste=" & dif02.ToString("0.00") & _
                                ". " & resumenAjuste
                        Grabar_Bitacoras(msgLog1, 0)
                    Else
                        ' ERROR: diferencia fuera del umbral
                        Dim msgLog As String = "ERROR CONTABLE en poliza " & strNumPol & _
                            ". Diferencia fuera del rango (rango configurado en " & ascUmbral.ToString("N2") & "): " & ajusteCntpol.ToString("0.00") & _
                            ". Cargos=" & sumCargos.ToString("0.00") & _
                            ", Abonos=" & sumAbonos.ToString("0.00")

                        ' Indicar que es error (código/nivel 1)
                        ModuleBitacorasLogger.Grabar_Bitacoras(msgLog, 1)
                    End If
                End If

                ' Insertar cabecera de la póliza
                If InsertCntPol(strNumPol, "PV", myMonth, strFech, dtpFecOpe.Value.Date, "CNT", Nothing, Nothing, Nothing, Nothing, mCta2dec, mSubCta2dec, mUuid, strConcepto, 1, "01", "N") Then

                    ' Insertar movimientos
                    InsertarMovimientos(movimientos, strNumPol, mUuid, mCta2dec)

                    Dim fecha As DateTime = DateTime.ParseExact(strFechaG, "yyyyMMdd HH:mm:ss", CultureInfo.InvariantCulture)

                    InsertRfcCntFacturas(intFolio.ToString, mFeSer, fecha, strNumPol, dtpFecOpe.Value.Date, 1)
                    ' The log shows the folio padded to eight digits, for example A00000042.
                    Dim msgStr As String = "Creacion de poliza en contabilidad, factura: " & mFeSer & intFolio.ToString.PadLeft(8, "0") & ", poliza: " & strNumPol
                    Grabar_Bitacoras(msgStr, 0)
                End If
            End If

            ' Only mode 0 beeps on success.
            If mMet = 0 Then Beep()

        Catch ex As Exception
            ' Mode 0 only shows the message. Other modes also log it through strMsgTim and
            ' Grabar_ErrLog.
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message
                    Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
            ' Before the invoice row was written (strTipo is set to "A" right after it), the
            ' receivable folios are not marked as invoiced.
            If strTipo <> "A" Then Exit Sub
        Finally
            ' The Finally block runs on success, on error and on the Exit Sub above.
            dapFacturas.Dispose()
        End Try

        ' Credit sales with the receivables link on mark each grid concept as invoiced. This also
        ' runs after a failure that happened once the row was written.
        If strCreCon = "1" Then
            If mCnxCxc = 1 Then
                For intI = 0 To davCardex.Count - 1
                    Try
                        ' A row whose aClave cannot be read gets "" and is skipped.
                        mFolX = davCardex(intI).Item("aClave")
                    Catch ex As Exception
                        mFolX = ""
                    End Try

                    If mFolX <> "" Then
                        ' strFolio becomes mSuc without its first character plus the key padded to
                        ' six digits. mSuc "S01" and key "123" give "01000123". This replaces the
                        ' invoice folio text held in strFolio.
                        strFolio = Mid(mSuc, 2) & mFolX.PadLeft(6, "0")
                        Actualizar_FolioEnCxc()

                    End If
                Next
            End If
        End If
    End Sub

End Class
