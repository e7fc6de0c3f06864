' Runs the whole issue-and-print sequence for one invoice on this form. It copies form values into
' shared module fields and, when flag 8 of mVecRfc is set, stamps the XML through the provider
' chosen by mNumPac. It then builds the QR query text, saves the header, cardex and tax analysis,
' and reloads the saved invoice into the views the report reads. Depending on mbol5000, mMulTkt,
' cmbSistema and chkDlls, it rebuilds the davFactura rows from davCardex or regroups them by tax
' rate before picking modDataView. After the modal report closes, it links the sold tickets to the
' new folio in RfcTkt, emails the PDF and/or XML, records the mail status and calls
' Proceso_cancelar. The method takes no parameters and works only through form-level fields, so
' the order of steps matters, and a failed stamp leaves it early.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.html.simpleparser
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports SF_ConectorWS_TypeLib
Imports System.ServiceModel
Imports System.Data
Imports System.Net.Mail
Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every result is written into form or module fields that later routines and the report form
    ''' read. Nothing is returned.
    ''' </summary>
    Private Sub Proceso_imprimir()
        ' The folio is generated before any stamping, because the XML path and the failure branch
        ' both work with the current folio. modTotal keeps decTotal as it stands here, before the
        ' total is recomputed near the end.
        Generar_FolioAntesDeTimbrar()
        Calcular_Texto()
        modTotal = decTotal
        mFePedImp = ""
        mFeFecImp = ""
        ' Character 53 of mVecRfc gates the location handling. When character 49 is also "1", the
        ' stored mLoc overrides the combo and strLoc.
        If Mid(mVecRfc, 53, 1) = "1" Then
            If Mid(mVecRfc, 49, 1) = "1" Then
                cmbLoc.Text = mLoc
                strLoc = mLoc
            End If
            ' Val turns the text into a number that becomes the combo index. An empty strLoc falls
            ' back to index 1, and "3" selects index 3.
            If String.IsNullOrEmpty(strLoc) Then
                cmbLoc.SelectedIndex = Val("1")
            Else
                cmbLoc.SelectedIndex = Val(strLoc)
            End If
        End If
        ' Builds a four-character code: the first three characters of the payment-method item plus
        ' a space. For example, an item starting "PUE" gives "PUE ".
        mFeAduImp = Mid(cmbMetPag.SelectedItem, 1, 3) & " "
        ' The Mid statement overwrites only character 4 with the first character of the selected
        ' location text. For example, "PUE " with location "2 ..." becomes "PUE2".
        Mid(mFeAduImp, 4, 1) = cmbLoc.SelectedItem.ToString
        modStaRei = "M"
        '#FACTURACION ELECTRONICA

        mFec = Format(dtpFecha.Value.Date, "dd-MM-yyyy").ToString
        ' The stamp results are cleared before stamping, so a skipped or failed stamp cannot carry
        ' values from an earlier invoice into the QR text or the report.
        mUuid = ""
        mFecCert = ""
        mQrcode = ""
        mCadOriCerSat = ""
        mSelloSat = ""
        mCertSat = ""
        mRegFis = Me.txtRegFis.Text.Trim
        mForPag = Me.txtForPag.Text.Trim
        mMetPagDes = Me.txtMetPag.Text.Trim
        mMetPagDes = Me.txtForPag.Text.Trim
        ' If reading the text box fails, mCtaPag falls back to "0000". The length check below
        ' gives an empty box the same value.
        Try
            mCtaPag = txtCtaPag.Text.Trim
        Catch ex As Exception
            mCtaPag = "0000"
        End Try
        If Len(mCtaPag) = 0 Then
            mCtaPag = "0000"
        End If
        AsigarCampos_FacElec()
        mNomPac = ""
        ' This is the XML path used by stamping, by the tax analysis and by the deletion on
        ' failure.
        strDocXml = mPathCfd & strReferencia & ".xml"
        ' Stamping only happens when character 8 of mVecRfc is "1". Otherwise the invoice is saved
        ' and printed without a UUID.
        If Mid(mVecRfc, 8, 1) = "1" Then
            Cursor.Current = Cursors.WaitCursor
            ' bolTimbrar is reset before the provider call. Only case 0 makes a stamping call
            ' here; cases 1 and 2 set a name only, and any other mNumPac matches no case.
            bolTimbrar = False
            strMsgTim = ""
            Leer_TipoCam_Mon()
            Select Case mNumPac
                Case 0
                    mNomPac = "Solución Factible"
                    Timbrar40()
                Case 1
                    mNomPac = "Buzón Fiscal"
                Case 2
                    mNomPac = "Edicom"
            End Select
            Cursor.Current = Cursors.Default
            ' On a failed stamp, the generated XML is deleted and the error-message file on the
            ' current drive is removed. Mid(CurDir, 1, 2) takes the drive letter and colon, such
            ' as "C:". The deletions are wrapped so that a missing file does not stop the flow.
            If bolTimbrar = False Then
                Try
                    Kill(strDocXml)
                Catch ex As Exception
                End Try
                Logger.Show(strMsgTim & vbCr & vbCr & "Revise los archivos de bitacoras para mas detalles." & vbCr, "Timbre NO autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Try
                    Kill(Mid(CurDir, 1, 2) & "\SierraDocs\ErrorTimbrado.Msg")
                Catch ex As Exception
                End Try
                Grabar_ErrLogMsg()  'Registrar el mensaje de error en disco
                If Mid(mVecRfc, 35, 1) = "1" Then   'SI debe grabar los timbres fallidos en su tabla NO hay multiples sucursales RFC FACTURA
                    ' This jump skips everything below, including Grabar_Mail and
                    ' Proceso_cancelar.
                    GoTo SALIDA
                End If
                ' The other failure path records the folio as not stamped, reloads the internal
                ' folio into the label, and leaves the method. Nothing is saved or printed.
                Registrar_FolioNoTimbrado()
                Leer_FolioInterno()
                lblFactura.Text = strFolio
                Exit Sub
            Else
                ' mMet decides how the success message appears. Mode 0 shows it only while
                ' character 10 of mVecRfc is "0", mode 1 shows nothing, and mode 2 always shows
                ' it.
                Select Case mMet
                    Case 0
                        If Mid(mVecRfc, 10, 1) = "0" Then
                            Logger.Show("Factura timbrada con exito, folio " & mFeSer & strFolio, "Timbre autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Case 1
                    Case 2
                        Logger.Show("Factura timbrada con exito, folio " & mFeSer & strFolio, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End If
        End If

        '==================    PREPARAR EL CODIGO QR     =========================
        'https://www.sat.gob.mx/informacion_fiscal/factura_electronica/Paginas/factura-qr.aspx
        '===================================================
        'Formato:
        '   ?re=XAXX010101000&rr=XEXX010101000&tt=1234567890.123456&id=ad662d33-6934-459c-a128-BDf0393f0f44
        '===================================================
        strLinea = "?re=" & modRfcX
        ' Receiver RFC follows the issuer RFC in the QR query text.
        strLinea = strLinea & "&rr=" & mCliRfcX

        ' The total is formatted as ten integer digits and exactly six decimals. For example,
        ' 1234.5 splits into 1234 and 0.5. The string "0.5" loses its leading "0." through
        ' Mid(..., 3), leaving "5", which is padded to "500000". The integer part is left-padded
        ' to "0000001234", giving "0000001234.500000".
        strImp = decTotTot.ToString
        decEnt = Int(decTotTot)
        decDec = decTotTot - decEnt
        strEnt = decEnt.ToString.Trim
        strDec = decDec.ToString.Trim
        ' A whole total leaves decDec at 0, whose text "0" yields an empty string here, so padding
        ' produces "000000".
        strDec = Mid(strDec, 3)
        strEnt = StrDup(10 - Len(strEnt), "0") & strEnt
        ' Extra decimal digits are cut rather than rounded to six places. After this cut, the
        ' padding count below is never negative.
        If Len(strDec) > 6 Then
            strDec = Mid(strDec, 1, 6)
        End If
        Try
            strDec = strDec & StrDup(6 - Len(strDec), "0")
        Catch ex As Exception
            strDec = "000000"
        End Try
        strImp = strEnt & "." & strDec
        strLinea = strLinea & "&tt=" & strImp
        ' The UUID comes from stamping. When stamping is off it is still empty, so the QR text
        ' ends in "&id=".
        strLinea = strLinea & "&id=" & mUuid

        mQrcode = mQrcode

        '===========================================================
        '            C O N V E R S I O N    A   P E S O S 
        '===========================================================
        If chkDlls.Checked Then
            Convierte_a_Pesos()
        End If


        'GRABAR REGISTRO EN RfcFacturas (ENCABEZADO)
        strClave = intFolio.ToString
        ' Order matters: the header and cardex must exist before the tax analysis and before
        ' vwRfcFactura is read back below.
        Grabar_factura() 'Es la primera vez
        Grabar_cardex()
        GrabarAnalisisImpuestos(strDocXml, False, False, "")
        'CANCELAR LAS CXCs PARA ESTA NUEVA NOTA DE CREDITO:

        If mBolNotaDeCredito Then
            strFacturas = "UPDATE RfcFacturas SET RfcFacturas_FolioNota = " & PreparaStr(0) & " ,RfcFacturas_Sfg = " & PreparaStr("0") & " WHERE RfcFacturas_Factura = " & PreparaStr(intFacRel)
            dapFacturas.InsertCommand = New SqlCommand(strFacturas, cnnBDRFC)
            strDatos = strFacturas
            Actualiza_Datos()
        End If
        'LEER EL ENCABEZADO Y EL CARDEX PARA ENVIARLO A LAS SALIDAS
        modStrFactura = intFolio.ToString
        ' The new folio is read back from the view, so the report works from the saved rows.
        ' intFacBD is reset to 0 before the read.
        strFactura = "SELECT * FROM vwRfcFactura WHERE aNumeroFactura = " & PreparaStr(modStrFactura)
        intFacBD = 0
        Leer_Factura2()

        If Mid(mVecRfc, 8, 1) = "1" Then
            Cargar_Imagen()
        End If

        '------------------------------------------------------------
        modMensaje = Me.txtMensaje.Text
        Try
            strEmail1 = Me.txtEma.Text.Trim
        Catch ex As Exception
            strEmail1 = ""
        End Try
        mMail = ""
        If Len(strEmail1.Trim) > 0 Then
            If chkPdf.Checked = True And chkXml.Checked Then
                mMail = "Documento PDF y XML enviado a: " & strEmail1.Trim
            ElseIf chkPdf.Checked Then
                mMail = "Documento PDF enviado a: " & strEmail1.Trim
            ElseIf chkXml.Checked Then
                mMail = "Documento XML enviado a: " & strEmail1.Trim
            Else
                mMail = ""
            End If
        End If
        '------------------------------------------------------------
        If chkDlls.Checked Then
            ' The report message is prefixed with the exchange rate at four decimals. For example,
            ' 17.25 gives "TC 17.2500" followed by the user's message.
            modMensaje = "TC " & Format(decTca, "###0.0000") & "   " & modMensaje
        End If
        '-----------------------------------------------------------
        If chkDlls.Checked Then
            ' In dollar mode, the saved invoice is read again so Convierte_a_Dolares works on the
            ' stored peso rows. The IVA shown on the label then becomes modDecIva, and davFactura
            ' becomes the report view.
            strFactura = "SELECT * FROM vwRfcFactura WHERE aNumeroFactura = " & PreparaStr(modStrFactura)
            Leer_Factura2()
            If Mid(mVecRfc, 8, 1) = "1" Then
                Cargar_Imagen()
            End If

            Convierte_a_Dolares()
            modDecIva = Me.lblIva.Text
            modDataView = davFactura
        End If

        Dim modTaxId2 As String = ""
        ' The tax ID is appended to the currency legend only when mTaxId has text.
        If String.IsNullOrEmpty(mTaxId) Then
            modTaxId2 = String.Empty
        Else
            modTaxId2 = "   IdTrib " + mTaxId
        End If
        '---------------------------------------------------------
        If Not chkDlls.Checked Then
            modMoneda = "MXN  Peso Mexicano" + modTaxId2
        Else
            modMoneda = "USD  Dólar americano" + modTaxId2
        End If


        ' From here on, the report values are taken from the combo texts rather than the text
        ' boxes read earlier. mCtaPag receives the CFDI-use item.
        mRegFis = Me.cmbRegFis.SelectedItem.ToString
        mMetPag = Me.cmbMetPag.SelectedItem.ToString
        mMetPagDes = mMetPag
        mForPag = Me.cmbForPag.SelectedItem.ToString
        mCtaPag = Me.cmbUsoCfdi.SelectedItem.ToString
        ' mLugExp2 must copy mLugExp before mLugExp is replaced by the postal code. Swapping these
        ' lines would lose the original value.
        mLugExp2 = mLugExp
        If Mid(mVecRfc, 49, 1) = "1" Then
            mLugExp2 = mLugExp2 & "  Localizacion: " & mLoc
        End If
        mLugExp = modCodPos


        ' In VB, And binds tighter than Or, so this reads as mbol5000 Or (mMulTkt = "1" And
        ' mUseBdPdvVentas). The same test guards the regrouping below.
        If mbol5000 Or mMulTkt = "1" And mUseBdPdvVentas Then
            'RESTABLECER BASES E IMPUESTOS 1
            For intJ = 0 To davFactura.Count - 1
                davFactura(intJ)("aDesCveSat") = Mid(davCardex(intJ)("aDesCveSat"), 17, 8)
                davFactura(intJ)("aDesUniSat") = Mid(davCardex(intJ)("aDesUniSat"), 15, 3)
                davFactura(intJ)("aTraslados") = davCardex(intJ)("aTraslados")
                decExt = davCardex(intJ)("aExtension")
                ' A zero extension forces base and amount to "0.00", so the line carries no tax.
                ' For example, a line with extension 0 shows base 0.00 even if aBasNet has a
                ' value.
                If decExt = 0 Then
                    davFactura(intJ)("aBase") = "0.00"
                    davFactura(intJ)("aImporte") = "0.00"
                Else
                    davFactura(intJ)("aBase") = davCardex(intJ)("aBasNet")
                    davFactura(intJ)("aImporte") = davCardex(intJ)("aIva")
                End If
                davFactura(intJ)("aImpuesto") = Mid(davCardex(intJ)("aImpuesto"), 12)
                davFactura(intJ)("aTipoFactor") = Mid(davCardex(intJ)("aTipoFactor"), 18, 4)
                davFactura(intJ)("aTasaOCuota") = Mid(davCardex(intJ)("aTasaOCuota"), 14)

                davFactura(intJ)("aDescuento") = davCardex(intJ)("aDescuento")
                davFactura(intJ)("aDsc") = davCardex(intJ)("aDsc2")
                davFactura(intJ)("aIepsNet") = davCardex(intJ)("aIepsNet")
                davFactura(intJ)("aBas0") = davCardex(intJ)("aBas0")
                davFactura(intJ)("aBas8") = davCardex(intJ)("aBas8")
                davFactura(intJ)("aBas16") = davCardex(intJ)("aBas16")
                ' Retention and predial-account fields follow the system index. Indexes 1 and 2
                ' copy them, index 3 zeroes the ISR fields and blanks the account, and index 0
                ' leaves them as read.
                Select Case cmbSistema.SelectedIndex.ToString
                    Case "1", "2"
                        davFactura(intJ)("aIsrTasaCuota") = davCardex(intJ)("aIsrTasaCuota")
                        davFactura(intJ)("aIvaTasaCuota") = davCardex(intJ)("aIvaTasaCuota")
                        davFactura(intJ)("aIsrRet") = davCardex(intJ)("aIsrRet")
                        davFactura(intJ)("aIvaRet") = davCardex(intJ)("aIvaRet")
                        davFactura(intJ)("aCtaPred") = davCardex(intJ)("aCtaPred")
                    Case "3"
                        davFactura(intJ)("aIsrTasaCuota") = 0
                        davFactura(intJ)("aIvaTasaCuota") = davCardex(intJ)("aIvaTasaCuota")
                        davFactura(intJ)("aIsrRet") = 0
                        davFactura(intJ)("aIvaRet") = davCardex(intJ)("aIvaRet")
                        davFactura(intJ)("aCtaPred") = ""
                End Select
            Next intJ


            ' mdecDsc is added back to each row's subtotal, so the report shows amounts before the
            ' discount. For example, a subtotal of 900 with mdecDsc 100 becomes 1000.
            For intJ = 0 To davFactura.Count - 1
                davFactura(intJ)("aSubtotal") = davFactura(intJ)("aSubtotal") + mdecDsc
            Next intJ

        Else
            For intJ = 0 To davFactura.Count - 1
                davFactura(intJ)("aDesCveSat") = davCardex(intJ)("aDesCveSat")
                davFactura(intJ)("aDesUniSat") = davCardex(intJ)("aDesUniSat")
                davFactura(intJ)("aTraslados") = davCardex(intJ)("aTraslados")
                davFactura(intJ)("aBase") = davCardex(intJ)("aBase")
                davFactura(intJ)("aImpuesto") = davCardex(intJ)("aImpuesto")
                davFactura(intJ)("aTipoFactor") = davCardex(intJ)("aTipoFactor")
                davFactura(intJ)("aTasaOCuota") = davCardex(intJ)("aTasaOCuota")
                davFactura(intJ)("aImporte") = davCardex(intJ)("aImporte")
                davFactura(intJ)("aDescuento") = davCardex(intJ)("aDescuento")

                ' The ISR retention is copied only when mResico is 1.
                If mResico = 1 Then
                    davFactura(intJ)("aIsrRet") = davCardex(intJ)("aIsrRet")
                End If

                ' Character 41 of mVecRfc must be "1" for the subtotal to be taken from the
                ' cardex. Character 46 then chooses between the gross and the net form. For
                ' example, an extension of 90 with aDsc2 10 shows a subtotal of 100, and the unit
                ' price rises by the same 10.
                If Mid(mVecRfc, 41, 1) = "1" Then
                    If Mid(mVecRfc, 46, 1) = "1" Then
                        'davCardex siempre trae el extension con el (-Dsc2)
                        'si se va a desglosar los descuentos se le suma el dsc2 a la extension
                        'y también se le suma al unitario
                        davFactura(intJ)("aSubtotal") = davCardex(intJ)("aExtension") + davCardex(intJ)("aDsc2")
                        davFactura(intJ)("aUnitario") = davCardex(intJ)("aUnitario") + davCardex(intJ)("aDsc2")
                    Else
                        davFactura(intJ)("aSubtotal") = davCardex(intJ)("aExtension")
                    End If
                End If


                Select Case cmbSistema.SelectedIndex.ToString
                    Case "1", "2"
                        davFactura(intJ)("aIsrTasaCuota") = davCardex(intJ)("aIsrTasaCuota")
                        davFactura(intJ)("aIvaTasaCuota") = davCardex(intJ)("aIvaTasaCuota")
                        davFactura(intJ)("aIsrRet") = davCardex(intJ)("aIsrRet")
                        davFactura(intJ)("aIvaRet") = davCardex(intJ)("aIvaRet")
                        davFactura(intJ)("aCtaPred") = davCardex(intJ)("aCtaPred")
                    Case "3"
                        davFactura(intJ)("aIsrTasaCuota") = 0
                        davFactura(intJ)("aIvaTasaCuota") = davCardex(intJ)("aIvaTasaCuota")
                        davFactura(intJ)("aIsrRet") = 0
                        davFactura(intJ)("aIvaRet") = davCardex(intJ)("aIvaRet")
                        davFactura(intJ)("aCtaPred") = ""
                End Select
            Next intJ
        End If


        ' A related document fills the relation type and a UUID line for the report. The UUID line
        ' is built on the current mUuidRel. A numeric folio such as "125" prints as "Folio: 125",
        ' and non-numeric text prints "(no válido)".
        If txtFacCxc.Text <> "" Then
            mTipRel = "Tipo Relación:  " & cmbTipRel.SelectedItem
            Dim intFacCxc As Integer
            If Int32.TryParse(txtFacCxc.Text, intFacCxc) Then
                mUuidRel = "UUID: " & mUuidRel & "  Folio: " & CStr(intFacCxc)
            Else
                mUuidRel = "UUID: " & mUuidRel & "  Folio: (no válido)"
            End If
        Else
            mTipRel = ""
            mUuidRel = ""
        End If

        mMetPagDes = cmbMetPag.SelectedItem.ToString

        'SI ES SIC5000 && GLOBAL BY PAYMENTS = LEER EL DOCUMENTO 'EL TICKET 'PARA GENERAR EL DAVFACTURA y LO ACTUALIZA CON LAS BASES E IMPUESTOS
        If mbol5000 Or mMulTkt = "1" And mUseBdPdvVentas Then
            ' In the grouped mode, each row of davFactura after Leer_FacturaG is split by tax rate
            ' through Registra_EnGridG2.
            Leer_FacturaG()
            For intI = 0 To davFactura.Count - 1
                Try
                    ' Each column is read in its own Try with a default of 0 or "". A missing or
                    ' null column therefore zeroes only that value, and the row is still
                    ' processed.
                    Try
                        strClave = davFactura.Item(intI)("aClaveConcepto").Trim
                    Catch ex As Exception
                        strClave = ""
                    End Try
                    Try
                        strDesc = davFactura.Item(intI)("aDescripcion").Trim
                    Catch ex As Exception
                        strDesc = ""
                    End Try
                    Try
                        strCveSat = davFactura.Item(intI)("aDesCveSat").Trim
                    Catch ex As Exception
                        strCveSat = ""
                    End Try
                    Try
                        strUniSat = davFactura.Item(intI)("aDesUniSat").Trim
                    Catch ex As Exception
                        strUniSat = ""
                    End Try
                    Try
                        intCan = davFactura.Item(intI)("aCantidad")
                    Catch ex As Exception
                        intCan = 0
                    End Try
                    Try
                        decUnit = davFactura.Item(intI)("aUnitario")
                    Catch ex As Exception
                        decUnit = 0
                    End Try
                    Try
                        decSub = davFactura.Item(intI)("aSubtotal")
                    Catch ex As Exception
                        decSub = 0
                    End Try
                    Try
                        decBase = davFactura.Item(intI)("aBase")
                    Catch ex As Exception
                        decBase = 0
                    End Try
                    Try
                        decIvaG = davFactura.Item(intI)("aIva")
                    Catch ex As Exception
                        decIvaG = 0
                    End Try
                    Try
                        decImp = davFactura.Item(intI)("aImporte")
                    Catch ex As Exception
                        decImp = 0
                    End Try
                    ' The extension is recomputed from quantity and unit price rather than read.
                    ' For example, 3 × 10.00 gives 30.00.
                    decExt = intCan * decUnit
                    Try
                        decDsc = davFactura.Item(intI)("aDsc")
                    Catch ex As Exception
                        decDsc = 0
                    End Try
                    Try
                        decBas16 = davFactura.Item(intI)("aBas16")
                    Catch ex As Exception
                        decBas16 = 0
                    End Try
                    Try
                        decBas8 = davFactura.Item(intI)("aBas8")
                    Catch ex As Exception
                        decBas8 = 0
                    End Try
                    Try
                        decBas0 = davFactura.Item(intI)("aBas0")
                    Catch ex As Exception
                        decBas0 = 0
                    End Try
                    Try
                        decIeps = davFactura.Item(intI)("aIepsNet")
                    Catch ex As Exception
                        decIeps = 0
                    End Try
                Catch ex As Exception
                End Try

                '-------------------------------------------------
                '-------------------------------------------------
                If modDecPorIva = 0 Then
                    modDecPorIva = 16
                End If
                '-------------------------------------------------
                '-------------------------------------------------
                If decBas16 > 0 Then        'Solo si GV3 factura a 16%
                    decBase16 = decBas16
                    ' Whatever the extension less the discount does not cover at 16% is treated as
                    ' the 0% base. For example, an extension of 100, discount 0 and 16% base 80
                    ' leave a 0% base of 20. A remainder below 1, such as 0.40, is forced to zero.
                    decBase0 = Math.Round(decExt - decDsc, 2) - Math.Round(decBase16, 2)
                    If decBase0 < 1 Then
                        decBase0 = System.Decimal.Zero
                    End If
                    decBase = decBase16
                    decIva = decIvaG
                    decTasa = 16
                    strImpuesto = "002 IVA"
                    Registra_EnGridG2()
                    Verificar_Base0()
                    Verificar_Ieps()
                ElseIf decBas8 > 0 Then       'Solo si GV3 factura a 8%
                    decBase8 = decBas8
                    decBase0 = Math.Round(decExt - decDsc, 2) - Math.Round(decBase8, 2)
                    If decBase0 < 1 Then
                        decBase0 = System.Decimal.Zero
                    End If
                    decBase = decBase8
                    decIva = decIvaG
                    decTasa = 8
                    strImpuesto = "002 IVA"
                    Registra_EnGridG2()
                    Verificar_Base0()
                    Verificar_Ieps()
                ElseIf decBas0 > 0 Then     'Solo si GV3 factura a 0%
                    ' At 0%, the whole base is the zero-rate base, so Verificar_Base0 is not
                    ' called in this branch.
                    decBase0 = decBas0
                    If decBase0 < 1 Then
                        decBase0 = System.Decimal.Zero
                    End If
                    decBase = decBase0
                    decIva = decIvaG
                    decTasa = 0
                    strImpuesto = "002 IVA"
                    Registra_EnGridG2()
                    Verificar_Ieps()
                End If
            Next intI
        End If

        If mbol5000 Or mMulTkt = "1" And mUseBdPdvVentas Then
            ' The grouped rows in davFactura2 feed the report instead of davFactura. For a credit
            ' note, the relation type is set here on its own.
            modDataView = davFactura2
            If mBolNotaDeCredito Then
                mTipRel = "Tipo Relación:  " & cmbTipRel.SelectedItem
            End If
        Else
            '-------------------------------------------------
            '-------------------------------------------------
            If cmbSistema.SelectedIndex = 0 Then        'Versión de escritorio
                '-------------------------------------------------
                'La versión de escritorio no resta el descuento del subtotal
                For intI = 0 To davFactura.Count - 1
                    ' Each row receives the same invoice-level value, decSubtotal plus mdecDsc.
                    ' For example, 900 + 100 puts 1000 on every row.
                    davFactura(intI)("aSubtotal") = decSubtotal + mdecDsc
                Next intI
            End If

            modDataView = davFactura
        End If
        ' modTipoSistema is swapped for the combo index only while the report and ticket linking
        ' run. It is restored after the email block.
        strTipoSistema = modTipoSistema   '05-06-2020
        modTipoSistema = cmbSistema.SelectedIndex.ToString
        ' For example, with mResico 0, a subtotal of 1000 and IVA 160, no retentions and no IEPS
        ' give 1160. With mResico 1 and an ISR retention of 12.50, the total is 1147.50. Any other
        ' mResico leaves decTotal unchanged.
        Select Case mResico
            Case 0
                decTotal = decSubtotal + modDecIva - mTotIvaRet - mTotIsrRet + mdecIeps 'SubTot + iva - retenciones
            Case 1
                decTotal = decSubtotal + modDecIva - mTotIsrRet 'SubTot + iva - retenciones
        End Select
        ' The text is recalculated because the total may have changed since the call at the top.
        Calcular_Texto()
        mStaExh = 0
        mTipoDeComprobante = mTipoDeComprobante + "            Exportación 01"
        modDecIva = modDecIva
        ' The report form is shown modally, so the code below waits for it to close. Every module
        ' value set above is in place before it opens.
        Dim obj As New frmRfc_ImpReportes
        obj.ShowDialog()
        obj.Dispose()
        ' In mode mMul = 1, both connections are opened with a five-second timeout. The Finally
        ' block closes and disposes them even when an error occurs.
        If mMul = 1 Then
            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()
            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFCfolio.Open()
            Try
                PrepareTkt()
                ' Each ticket from PrepareTkt has its key and location read, with 0 when the
                ' column cannot be read. Leer_TktMul runs before bolExisteFac is tested.
                For intI = 0 To mDavTkt.Count - 1
                    Try
                        intTkt = mDavTkt(intI)("aClave")
                    Catch ex As Exception
                        intTkt = 0
                    End Try
                    Try
                        intLoc = mDavTkt(intI)("aLoc")
                    Catch ex As Exception
                        intLoc = 0
                    End Try
                    Leer_TktMul()
                    '------------ Si no existe, insertar el tkt en la tabla
                    If bolExisteFac = False Then
                        intFac = intFac   'Numero de factura
                        Try
                            If mBolCedisRfc Then
                                ' The statement upserts the ticket–invoice link. An existing
                                ' ticket at the same location gets the new folio, and otherwise a
                                ' row is inserted. In the branch mode, the branch code mStrRfcSuc
                                ' is also written.
                                strFacturas = "IF EXISTS (" & _
                                  "    SELECT 1 " & _
                                  "    FROM RfcTkt " & _
                                  "    WHERE RfcTkt_Tkt = " & PreparaStr(intTkt) & _
                                  "       AND RfcTkt_Loc = " & PreparaStr(intLoc) & _
                                  ") " & _
                                  "BEGIN " & _
                                  "    UPDATE RfcTkt " & _
                                  "    SET RfcTkt_Fac = " & PreparaStr(mFeFol) & ", " & _
                                  "        RfcTkt_Suc = " & PreparaStr(mStrRfcSuc) & " " & _
                                  "    WHERE RfcTkt_Tkt = " & PreparaStr(intTkt) & _
                                  "       AND RfcTkt_Loc = " & PreparaStr(intLoc) & _
                                  " " & _
                                  "END " & _
                                  "ELSE " & _
                                  "BEGIN " & _
                                  "    INSERT INTO RfcTkt (RfcTkt_Tkt, RfcTkt_Loc, RfcTkt_Fac, RfcTkt_Suc) " & _
                                  "    VALUES (" & PreparaStr(intTkt) & "," & PreparaStr(intLoc) & "," & PreparaStr(mFeFol) & "," & PreparaStr(mStrRfcSuc) & ") " & _
                                  "END"  '081120
                            Else
                                strFacturas = "IF EXISTS (" & _
                                  "    SELECT 1 " & _
                                  "    FROM RfcTkt " & _
                                  "    WHERE RfcTkt_Tkt = " & PreparaStr(intTkt) & _
                                  "       AND RfcTkt_Loc = " & PreparaStr(intLoc) & _
                                  ") " & _
                                  "BEGIN " & _
                                  "    UPDATE RfcTkt " & _
                                  "    SET RfcTkt_Fac = " & PreparaStr(mFeFol) & " " & _
                                  "    WHERE RfcTkt_Tkt = " & PreparaStr(intTkt) & _
                                  "       AND RfcTkt_Loc = " & PreparaStr(intLoc) & _
                                  " " & _
                                  "END " & _
                                  "ELSE " & _
                                  "BEGIN " & _
                                  "    INSERT INTO RfcTkt (RfcTkt_Tkt, RfcTkt_Loc, RfcTkt_Fac) " & _
                                  "    VALUES (" & PreparaStr(intTkt) & "," & PreparaStr(intLoc) & "," & PreparaStr(mFeFol) & ") " & _
                                  "END"  '080120
                            End If
                            ' An error on one ticket is swallowed, so the remaining tickets are
                            ' still linked.
                            dapFacturas.InsertCommand = New SqlCommand(strFacturas, cnnBDRFC)
                            strDatos = strFacturas
                            Actualiza_DatosCdx()
                        Catch ex As Exception

                        End Try
                    End If
                Next
            Catch ex As Exception
                Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                cnnBDRFCfolio.Close()
                cnnBDRFCfolio.Dispose()
                cnnBDRFC.Close()
                cnnBDRFC.Dispose()

            End Try

        End If
        ' This block runs only in mode 5000 with a cashier or by-payments global invoice. It links
        ' every row of davCdx to the new folio.
        If mbol5000 And (mBolGlobalCashier OrElse mBolGlobalByPayments) Then
            Dim tktDt As DataTable
            Dim strMlin As String
            Dim conn As SqlConnection
            Dim cmd As SqlCommand
            Dim da As SqlDataAdapter
            Dim mOldmMet As Integer
            Dim idx As Dictionary(Of String, System.Data.DataRow) = Nothing
            Dim rw As System.Data.DataRow = Nothing
            Try
                ' The lookup table is loaded only when davCdx has rows. With no rows, idx stays
                ' Nothing and the loop below does nothing.
                If davCdx.Count > 0 Then
                    strMlin = "SELECT * FROM vwTkt;"
                    ' In branch mode the ticket list comes from a join of RfcTkt, RfcFacturas and
                    ' RfcClientes instead of vwTkt. Column 0 is the ticket number in both queries.
                    If mBolCedisRfc Then
                        strMlin = "SELECT   RfcTkt.RfcTkt_Tkt AS aTkt,   RfcTkt.RfcTkt_Loc AS aLoc,   RfcTkt.RfcTkt_Suc AS aSuc,   RfcFacturas.RfcFacturas_Fecha AS aFec,   RfcClientes.RfcClientes_ClaveRfc AS aRfc,   RfcFacturas.RfcFacturas_Cli AS aCli,   RfcClientes.RfcClientes_Nombre AS aNom,   RfcTkt.RfcTkt_Fac AS aFac,   RfcFacturas.RfcFacturas_Uuid AS aUuid  FROM   RfcTkt   INNER JOIN RfcFacturas ON RfcTkt.RfcTkt_Fac = RfcFacturas.RfcFacturas_Factura   INNER JOIN RfcClientes ON RfcFacturas.RfcFacturas_Cli = RfcClientes.RfcClientes_Cli;"
                    End If
                    tktDt = New System.Data.DataTable()
                    conn = New SqlClient.SqlConnection(modstrcnnBDRFC & ";Connect Timeout=5")
                    Using conn
                        cmd = New SqlClient.SqlCommand(strMlin, conn)
                        Using cmd
                            cmd.CommandType = System.Data.CommandType.Text

                            da = New SqlClient.SqlDataAdapter(cmd)
                            Using da
                                da.Fill(tktDt)
                            End Using
                        End Using
                    End Using
                    ' The index is keyed on column 0 only, the ticket number. A hit is checked
                    ' below against the location.
                    idx = BuildIndex(tktDt, 0) ' Key = column 0
                End If
                ' These connections are reopened here because the previous block disposed them in
                ' its Finally.
                cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                cnnBDRFC.Open()
                cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                cnnBDRFCfolio.Open()
                For intI = 0 To davCdx.Count - 1
                    Try
                        intTkt = davCdx(intI)("aFol")
                    Catch ex As Exception
                        intTkt = 0
                    End Try
                    Try
                        intLoc = davCdx(intI)("aLoc")
                    Catch ex As Exception
                        intLoc = 0
                    End Try
                    ' The key is the ticket number as text. A ticket found in the index is treated
                    ' as already linked, and not written again, only if it is linked at this location.
                    If idx IsNot Nothing AndAlso idx.TryGetValue(CStr(intTkt), rw) Then
                        cmd = New SqlCommand("SELECT COUNT(*) FROM RfcTkt INNER JOIN RfcFacturas ON RfcTkt.RfcTkt_Fac = RfcFacturas.RfcFacturas_Factura WHERE RfcTkt.RfcTkt_Tkt = @Tkt AND RfcTkt.RfcTkt_Loc = @Loc", cnnBDRFC)
                        Using cmd
                            cmd.Parameters.AddWithValue("@Tkt", intTkt)
                            cmd.Parameters.AddWithValue("@Loc", intLoc)
                            bolExisteFac = CInt(cmd.ExecuteScalar()) > 0
                        End Using
                    Else
                        bolExisteFac = False
                    End If


                    ' With a related folio and relation type at index 4, every ticket is rewritten
                    ' even if it is already linked. Because And evaluates both sides, the text and
                    ' the combo are always both read.
                    If Not String.IsNullOrEmpty(txtFacCxc.Text) And cmbTipRel.SelectedIndex = 4 Then
                        bolExisteFac = False
                    End If
                    '------------ Si no existe, insertar el tkt en la tabla
                    If bolExisteFac = False Then
                        intFac = intFac   'Numero de factura
                        Try
                            If mBolCedisRfc Then
                                strFacturas = "IF EXISTS (" & _
                                  "    SELECT 1 " & _
                                  "    FROM RfcTkt " & _
                                  "    WHERE RfcTkt_Tkt = " & PreparaStr(intTkt) & _
                                  "       AND RfcTkt_Loc = " & PreparaStr(intLoc) & _
                                  ") " & _
                                  "BEGIN " & _
                                  "    UPDATE RfcTkt " & _
                                  "    SET RfcTkt_Fac = " & PreparaStr(mFeFol) & ", " & _
                                  "        RfcTkt_Suc = " & PreparaStr(mStrRfcSuc) & " " & _
                                  "    WHERE RfcTkt_Tkt = " & PreparaStr(intTkt) & _
                                  "       AND RfcTkt_Loc = " & PreparaStr(intLoc) & _
                                  " " & _
                                  "END " & _
                                  "ELSE " & _
                                  "BEGIN " & _
                                  "    INSERT INTO RfcTkt (RfcTkt_Tkt, RfcTkt_Loc, RfcTkt_Fac, RfcTkt_Suc) " & _
                                  "    VALUES (" & PreparaStr(intTkt) & "," & PreparaStr(intLoc) & "," & PreparaStr(mFeFol) & "," & PreparaStr(mStrRfcSuc) & ") " & _
                                  "END"  '081120
                            Else
                                strFacturas = "IF EXISTS (" & _
                                  "    SELECT 1 " & _
                                  "    FROM RfcTkt " & _
                                  "    WHERE RfcTkt_Tkt = " & PreparaStr(intTkt) & _
                                  "       AND RfcTkt_Loc = " & PreparaStr(intLoc) & _
                                  ") " & _
                                  "BEGIN " & _
                                  "    UPDATE RfcTkt " & _
                                  "    SET RfcTkt_Fac = " & PreparaStr(mFeFol) & " " & _
                                  "    WHERE RfcTkt_Tkt = " & PreparaStr(intTkt) & _
                                  "       AND RfcTkt_Loc = " & PreparaStr(intLoc) & _
                                  " " & _
                                  "END " & _
                                  "ELSE " & _
                                  "BEGIN " & _
                                  "    INSERT INTO RfcTkt (RfcTkt_Tkt, RfcTkt_Loc, RfcTkt_Fac) " & _
                                  "    VALUES (" & PreparaStr(intTkt) & "," & PreparaStr(intLoc) & "," & PreparaStr(mFeFol) & ") " & _
                                  "END"  '080120
                            End If
                            dapFacturas.InsertCommand = New SqlCommand(strFacturas, cnnBDRFC)
                            strDatos = strFacturas
                            Actualiza_DatosCdx()
                        Catch ex As Exception
                            ' mMet is set to 2 only around this message and restored right after,
                            ' so later code sees the original mode.
                            mOldmMet = mMet
                            mMet = 2    '-> ERROR Y CONINUAR EN ... NO REPORTAR MENSAJES DE ERROR AL OPERADOR EN FORMA SILENCIOSA
                            Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            mMet = mOldmMet
                        End Try
                    End If
                Next
            Catch ex As Exception
                Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                cnnBDRFCfolio.Close()
                cnnBDRFCfolio.Dispose()
                cnnBDRFC.Close()
                cnnBDRFC.Dispose()
            End Try
        End If

        ' The original modTipoSistema is put back after the report and ticket linking.
        modTipoSistema = strTipoSistema     '05-06-2020
        ' bolInter is cleared before sending. If it is still False afterwards, the send is
        ' reported as an internet failure.
        bolInter = False
        If Len(strEmail1.Trim) > 0 Then
            If chkPdf.Checked Or chkXml.Checked Then
                ' When character 24 of mVecRfc is "1", the current PDF is copied to the Bak
                ' subfolder, with any copy failure ignored. The report is then run again with
                ' mStaExh = 1. The PDF name joins series, folio, the dd-MM-yyyy date and client
                ' code.
                If Mid(mVecRfc, 24, 1) = "1" Then      'Enviar PDF exhonarado por correo electrónico
                    strFue = mPathPdf & mFeSer & mFac & " " & mFec & " " & mCli & ".pdf"
                    strDes = mPathPdf & "Bak\" & mFeSer & mFac & " " & mFec & " " & mCli & ".pdf"
                    Try
                        FileCopy(strFue, strDes)
                    Catch ex As Exception
                    End Try
                    ' The Mid statement writes "0" into mVecRfc itself, so any later check of
                    ' character 24 sees it as off.
                    Mid(mVecRfc, 24, 1) = "0"
                    mStaExh = 1
                    Dim objR As New frmRfc_ImpReportes
                    objR.ShowDialog()
                    objR.Dispose()
                    mStaExh = 0
                End If
                frmEnviando.Show("Enviando Email...")
                ' Both boxes, or XML alone, go through Enviar_Email. PDF alone uses
                ' Enviar_EmailPdf.
                If chkPdf.Checked = True And chkXml.Checked Then
                    Enviar_Email()
                ElseIf chkPdf.Checked Then
                    Enviar_EmailPdf()
                Else
                    Enviar_Email()
                End If

                ' The beep sounds only in mode 0, but the failure message is shown in every mode.
                If bolInter = False Then
                    If mMet = 0 Then
                        Beep()
                    End If
                    Logger.Show("Hay problemas con el internet." & vbCr & "No se envió el correo electrónico.", "Correo electrónico no enviado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    strMensaje = "No se envió correo.  Error en internet - Rfc."
                ElseIf chkPdf.Checked = True And chkXml.Checked Then
                    strMensaje = "Documento PDF y XML enviado - Rfc."
                ElseIf chkPdf.Checked Then
                    strMensaje = "Documento PDF enviado - Rfc."
                ElseIf chkXml.Checked Then
                    strMensaje = "Documento XML enviado - Rfc."
                Else
                    strMensaje = ""
                End If
                frmEnviando.Hide()
            Else
                ' When an address exists but neither box is checked, the status text depends on
                ' strEmail rather than strEmail1.
                If Len(strEmail.Trim) > 0 Then     'SI EXISTE EMAIL
                    strMensaje = "No solicitó enviar correo - Rfc."
                Else
                    strMensaje = "Sin correo electrónico - Rfc."
                End If
            End If
        Else
            strMensaje = "Sin correo electrónico - Rfc."
        End If
        ' strMensaje holds the send status by this point. Grabar_Mail runs before Proceso_cancelar
        ' on every path except the jump to SALIDA.
        Grabar_Mail()       'Actualizar el campo de RFC_Tickets para que identifique si ya se envió o no el email del pdf o xml
        Proceso_cancelar()
' Only the failed-stamp jump reaches this label directly. That path skips the mail record and
' Proceso_cancelar.
SALIDA:
    End Sub
End Class
