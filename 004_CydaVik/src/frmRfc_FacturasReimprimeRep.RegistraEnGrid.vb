' Helpers for the invoice reprint form. They map stored tax codes back to full combo box entries,
' look up catalog descriptions, rebuild invoice rows for output, run update statements and read
' cashier and payment flags. Leer_CveSat and Leer_UniSat hand their result back through the shared
' fields strDesc and bolExisteRegistro, and Registra_EnGridG2 reads strDesc later. Leer_FacturaG
' must run before Registra_EnGridG2, because it sets up davFactura2, the view that
' Registra_EnGridG2 appends to. Each row copies header data from the first row of davFactura and
' line data from fields the caller sets.
Imports System.Drawing.Printing
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO.File
Imports System.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Security.Cryptography
Imports System.Xml.Serialization
Imports System.Xml.Schema

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports System.Web.Mail
Imports System.Web
Imports ZXing
Imports System.ServiceModel

Partial Public Class frmRfc_FacturasReimprimeRep
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each block walks its combo from index 0, selecting every item in turn and comparing the
    ''' item's leading characters with the stored code. On a match the code field is replaced by the
    ''' full item text and the combo is left selected there. For example, if mRegFis is "601" and
    ''' the item at index 4 starts with "601", mRegFis becomes that whole item. Without a match the
    ''' code is unchanged and the combo stays on the last index tried.
    ''' </summary>
    Private Sub ReAsigna_Valores()
        intI = 0
        Do
            cmbRegFis.SelectedIndex = intI
            If Mid(cmbRegFis.SelectedItem, 1, 3) = mRegFis Then
                mRegFis = cmbRegFis.SelectedItem
                Exit Do
            End If
            intI = intI + 1
        Loop Until intI > 20
        ' Form of payment is matched on its first two characters, not three. The loop tries
        ' indices 0 through 20.
        intI = 0
        Do
            cmbForPag.SelectedIndex = intI
            If Mid(cmbForPag.SelectedItem, 1, 2) = mForPag Then
                mForPag = cmbForPag.SelectedItem
                Exit Do
            End If
            intI = intI + 1
        Loop Until intI > 20
        ' This loop exits once intI passes 1, so only the first two method-of-payment items are
        ' ever compared.
        intI = 0
        Do
            cmbMetPag.SelectedIndex = intI
            If Mid(cmbMetPag.SelectedItem, 1, 3) = mMetPag Then
                mMetPag = cmbMetPag.SelectedItem
                Exit Do
            End If
            intI = intI + 1
        Loop Until intI > 1
        ' The use-of-CFDI combo is matched against mCtaPag and tries indices 0 through 24.
        intI = 0
        Do
            cmbUsoCfdi.SelectedIndex = intI
            If Mid(cmbUsoCfdi.SelectedItem, 1, 3) = mCtaPag Then
                mCtaPag = cmbUsoCfdi.SelectedItem
                Exit Do
            End If
            intI = intI + 1
        Loop Until intI > 24
        ' Relation type uses a two-character prefix and tries indices 0 through 6.
        intI = 0
        Do
            cmbTipRel.SelectedIndex = intI
            If Mid(cmbTipRel.SelectedItem, 1, 2) = mTipRel Then
                mTipRel = cmbTipRel.SelectedItem
                Exit Do
            End If
            intI = intI + 1
        Loop Until intI > 6

    End Sub

    ''' <summary>
    ''' Looks up strCveSat in vwCatSat through cnnBDCveSat, which this method does not open. On a
    ''' hit, strDesc receives column 1 trimmed and bolExisteRegistro becomes True. The data adapter
    ''' gets a matching command but is never filled here; only the command's reader is used.
    ''' </summary>
    Private Sub Leer_CveSat()
        Try
            ' Both outputs are reset first, so a missing key leaves an empty description and
            ' False.
            strDesc = ""
            bolExisteRegistro = False
            strCveS = "SELECT * FROM vwCatSat WHERE aCve = @aCve"
            cmdCveS = New SqlCommand(strCveS, cnnBDCveSat)
            cmdCveS.Parameters.AddWithValue("@aCve", strCveSat)
            dapCveS.SelectCommand = New SqlCommand(strCveS, cnnBDCveSat)
            dapCveS.SelectCommand.Parameters.AddWithValue("@aCve", strCveSat)
            darCveS = cmdCveS.ExecuteReader
            If darCveS.HasRows Then
                If darCveS.Read Then
                    ' A null in column 1 makes GetString throw. The inner catch keeps strDesc
                    ' empty, yet the key still counts as found.
                    Try
                        strDesc = darCveS.GetString(1).Trim
                    Catch ex As Exception
                        strDesc = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The reader is closed here because a SqlConnection without multiple active result
            ' sets allows only one open reader, and cnnBDCveSat stays open for later calls.
            cmdCveS.Dispose()
            dapCveS.Dispose()
            darCveS.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as Leer_CveSat, but for the unit key strUniSat in vwUniSat on
    ''' cnnBDUniSat. It writes to the same strDesc and bolExisteRegistro, so whichever lookup ran
    ''' last decides their values.
    ''' </summary>
    Private Sub Leer_UniSat()
        Try
            strDesc = ""
            bolExisteRegistro = False
            strUniS = "SELECT * FROM vwUniSat WHERE aCve = @aCve"
            cmdUniS = New SqlCommand(strUniS, cnnBDUniSat)
            cmdUniS.Parameters.AddWithValue("@aCve", strUniSat)
            dapUniS.SelectCommand = New SqlCommand(strUniS, cnnBDUniSat)
            dapUniS.SelectCommand.Parameters.AddWithValue("@aCve", strUniSat)
            darUniS = cmdUniS.ExecuteReader
            If darUniS.HasRows Then
                If darUniS.Read Then
                    Try
                        strDesc = darUniS.GetString(1).Trim
                    Catch ex As Exception
                        strDesc = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdUniS.Dispose()
            dapUniS.Dispose()
            darUniS.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Opens a dedicated connection and fills table tblfactura2 with the vwRfcFactura rows whose
    ''' invoice number equals PreparaStr(99999999). It then exposes that table's DefaultView as
    ''' davFactura2.
    ''' </summary>
    Private Sub Leer_FacturaG()
        Try
            cnnBDRFCfactura2.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfactura2.Open()

            ' The value is concatenated into the SQL text rather than passed as a parameter, so
            ' its quoting depends on what PreparaStr returns.
            strFactura2 = "SELECT * FROM vwRfcFactura WHERE aNumeroFactura = " + PreparaStr(99999999)
            dapFactura2.SelectCommand = New SqlCommand(strFactura2, cnnBDRFCfactura2)
            dasFactura2 = New DataSet()
            dapFactura2.Fill(dasFactura2, "tblfactura2")

            If Not dasFactura2 Is Nothing Then
                davFactura2 = New DataView
                davFactura2 = dasFactura2.Tables("tblfactura2").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The connection is closed right after the fill. Rows added to davFactura2 afterwards
            ' exist only in memory, and nothing in this method writes them back.
            dapFactura2.Dispose()
            dasFactura2.Dispose()
            cnnBDRFCfactura2.Close()
            cnnBDRFCfactura2.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Appends one row to davFactura2. Most columns are copied from the first row of davFactura, so
    ''' that view must hold at least one row. The line columns come from fields the caller sets
    ''' beforehand: strClave, strDesc, intCan, decUnit, decSubtotal, decIvaG, decBase, strImpuesto,
    ''' strTipoFactor, decTasa, decImp and decDsc.
    ''' </summary>
    Private Sub Registra_EnGridG2()
        Dim drwFila2 As DataRowView
        Try
            ' AddNew creates a pending row that becomes part of the table only at EndEdit. If any
            ' assignment throws, for example on an unknown column name, the catch shows the
            ' message and EndEdit is skipped.
            drwFila2 = davFactura2.AddNew
            drwFila2.BeginEdit()

            drwFila2.Item("aNumeroFactura") = davFactura.Item(0).Item("aNumeroFactura")
            drwFila2.Item("aRfc") = davFactura.Item(0).Item("aRfc")
            drwFila2.Item("aFecha") = davFactura.Item(0).Item("aFecha")
            ' Subtotal and IVA come from the caller's decSubtotal and decIvaG, not from the source
            ' invoice row.
            drwFila2.Item("aSubtotal") = decSubtotal
            drwFila2.Item("aIva") = decIvaG
            drwFila2.Item("aPropina") = davFactura.Item(0).Item("aPropina")
            drwFila2.Item("aFolioNota") = davFactura.Item(0).Item("aFolioNota")
            drwFila2.Item("aClaveConcepto") = strClave
            drwFila2.Item("aDescripcion") = strDesc
            drwFila2.Item("aCantidad") = intCan
            drwFila2.Item("aUnitario") = decUnit
            drwFila2.Item("aNombreCliente") = davFactura.Item(0).Item("aNombreCliente")
            drwFila2.Item("aDomicilio") = davFactura.Item(0).Item("aDomicilio")
            drwFila2.Item("aColonia") = davFactura.Item(0).Item("aColonia")
            drwFila2.Item("aFolioFiscal") = davFactura.Item(0).Item("aFolioFiscal")
            drwFila2.Item("aNombreCiudad") = davFactura.Item(0).Item("aNombreCiudad")
            drwFila2.Item("aEstado") = davFactura.Item(0).Item("aEstado")
            drwFila2.Item("aReferencia") = davFactura.Item(0).Item("aReferencia")
            drwFila2.Item("aCurp") = davFactura.Item(0).Item("aCurp")
            drwFila2.Item("aCp") = davFactura.Item(0).Item("aCp")
            drwFila2.Item("aTelefono") = davFactura.Item(0).Item("aTelefono")
            drwFila2.Item("aFax") = davFactura.Item(0).Item("aFax")
            drwFila2.Item("aEmail") = davFactura.Item(0).Item("aEmail")
            drwFila2.Item("aPorcIva") = davFactura.Item(0).Item("aPorcIva")
            drwFila2.Item("aTotal") = davFactura.Item(0).Item("aTotal")
            drwFila2.Item("aRetIva") = davFactura.Item(0).Item("aRetIva")
            drwFila2.Item("aRetIsr") = davFactura.Item(0).Item("aRetIsr")
            drwFila2.Item("aStaFac") = davFactura.Item(0).Item("aStaFac")
            drwFila2.Item("aFePed") = davFactura.Item(0).Item("aFePed")
            drwFila2.Item("aFeFei") = davFactura.Item(0).Item("aFeFei")
            drwFila2.Item("aFeAdu") = davFactura.Item(0).Item("aFeAdu")
            drwFila2.Item("aFeCadOri") = davFactura.Item(0).Item("aFeCadOri")
            drwFila2.Item("aFeSelDig") = davFactura.Item(0).Item("aFeSelDig")
            drwFila2.Item("aFeFec") = davFactura.Item(0).Item("aFeFec")
            drwFila2.Item("aFeNumCer") = davFactura.Item(0).Item("aFeNumCer")
            drwFila2.Item("aFeNumApr") = davFactura.Item(0).Item("aFeNumApr")
            drwFila2.Item("aFeAnoApr") = davFactura.Item(0).Item("aFeAnoApr")
            drwFila2.Item("aFeSer") = davFactura.Item(0).Item("aFeSer")
            drwFila2.Item("aFeImp") = davFactura.Item(0).Item("aFeImp")
            drwFila2.Item("aFeSta") = davFactura.Item(0).Item("aFeSta")
            drwFila2.Item("aFeCanc") = davFactura.Item(0).Item("aFeCanc")
            drwFila2.Item("aCveCiu") = davFactura.Item(0).Item("aCveCiu")
            drwFila2.Item("aTip") = davFactura.Item(0).Item("aTip")
            drwFila2.Item("aCveIva") = davFactura.Item(0).Item("aCveIva")
            drwFila2.Item("aGpo") = davFactura.Item(0).Item("aGpo")
            drwFila2.Item("aNum") = davFactura.Item(0).Item("aNum")
            drwFila2.Item("aMun") = davFactura.Item(0).Item("aMun")
            drwFila2.Item("aCC") = davFactura.Item(0).Item("aCC")
            drwFila2.Item("aPai") = davFactura.Item(0).Item("aPai")
            drwFila2.Item("aTipo") = davFactura.Item(0).Item("aTipo")
            drwFila2.Item("aCli") = davFactura.Item(0).Item("aCli")
            drwFila2.Item("aJpg") = davFactura.Item(0).Item("aJpg")
            drwFila2.Item("aSfg") = davFactura.Item(0).Item("aSfg")
            drwFila2.Item("aUuid") = davFactura.Item(0).Item("aUuid")
            drwFila2.Item("aFecCert") = davFactura.Item(0).Item("aFecCert")
            drwFila2.Item("aQrc") = davFactura.Item(0).Item("aQrc")
            drwFila2.Item("aCadOriCerSat") = davFactura.Item(0).Item("aCadOriCerSat")
            drwFila2.Item("aSelloSat") = davFactura.Item(0).Item("aSelloSat")
            drwFila2.Item("aCertSat") = davFactura.Item(0).Item("aCertSat")
            drwFila2.Item("aFolioFac") = davFactura.Item(0).Item("aFolioFac")
            drwFila2.Item("aUnidad") = davFactura.Item(0).Item("aUnidad")
            drwFila2.Item("aTca") = davFactura.Item(0).Item("aTca")
            drwFila2.Item("aMon") = davFactura.Item(0).Item("aMon")
            drwFila2.Item("aMetPag") = davFactura.Item(0).Item("aMetPag")
            drwFila2.Item("aCtaPag") = davFactura.Item(0).Item("aCtaPag")
            drwFila2.Item("aTabIva") = davFactura.Item(0).Item("aTabIva")
            ' These two columns receive the catalog keys themselves, not the looked-up
            ' descriptions.
            drwFila2.Item("aDesCveSat") = strCveSat
            drwFila2.Item("aDesUniSat") = strUniSat
            drwFila2.Item("aTraslados") = davFactura.Item(0).Item("aTraslados")
            ' Formatted with two decimals and no thousands separator, so 1234.5 becomes "1234.50"
            ' in a culture that uses a period for decimals.
            drwFila2.Item("aBase") = Format(decBase, "##0.00").ToString
            drwFila2.Item("aImpuesto") = strImpuesto
            drwFila2.Item("aTipoFactor") = strTipoFactor
            ' The rate keeps six decimals, so 0.16 becomes "0.160000".
            drwFila2.Item("aTasaOcuota") = Format(decTasa, "##0.000000").ToString
            drwFila2.Item("aImporte") = Format(decImp, "##0.00").ToString
            drwFila2.Item("aIsrTasaCuota") = davFactura.Item(0).Item("aIsrTasaCuota")
            drwFila2.Item("aIvaTasaCuota") = davFactura.Item(0).Item("aIvaTasaCuota")
            drwFila2.Item("aIsrRet") = davFactura.Item(0).Item("aIsrRet")
            drwFila2.Item("aIvaRet") = davFactura.Item(0).Item("aIvaRet")
            drwFila2.Item("aCtaPred") = davFactura.Item(0).Item("aCtaPred")
            ' Unlike the other amounts, the discount uses a thousands separator: 1234.5 becomes
            ' "1,234.50" under the current culture's separators.
            drwFila2.Item("aDescuento") = Format(decDsc, "#,##0.00").ToString
            drwFila2.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs whatever statement the caller left in strDatos, on a fresh connection. Errors are only
    ''' shown in a message box, so the caller cannot tell that the update failed.
    ''' </summary>
    Private Sub Actualiza_Datos()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Resets the global cashier and payment flags, then reads the RfcFgCaj row for the invoice
    ''' number in txtFactura and the series in lblFeSer. If a row is found, both flags become True
    ''' and the cashier name is stored. Payment method 0 sets slots 1 and 2, method 1 sets slot 3,
    ''' and any other value leaves all three slots at 0. Slot 0 is never touched.
    ''' </summary>
    Private Sub BuscarCntPol()
        Dim strSelect As Object
        Try
            mGlobalByPaymentsVec(1) = 0
            mGlobalByPaymentsVec(2) = 0
            mGlobalByPaymentsVec(3) = 0
            mBolGlobalCashier = False
            mBolGlobalByPayments = False

            strSelect = "SELECT * FROM RfcFgCaj WHERE RfcFgCaj_Factura = @RfcFgCaj_Factura AND RfcFgCaj_Serie = @RfcFgCaj_Serie;"

            Using SqlConn14 As SqlConnection = New SqlConnection(modstrcnnBDRFC)
                Using SqlComm04 As SqlCommand = New SqlCommand(strSelect, SqlConn14)
                    With SqlComm04
                        .CommandType = CommandType.Text
                        ' CInt throws on empty or non-numeric text. The catch then shows the
                        ' message and the reset values from above remain.
                        .Parameters.Add("@RfcFgCaj_Factura", SqlDbType.Int).Value = CInt(txtFactura.Text.Trim)
                        .Parameters.Add("@RfcFgCaj_Serie", SqlDbType.VarChar).Value = lblFeSer.Text.Trim
                    End With

                    SqlConn14.Open()

                    Using SqlDReader04 As SqlDataReader = SqlComm04.ExecuteReader()
                        ' Only the first matching row is read; any further rows for the same
                        ' invoice and series are ignored.
                        If SqlDReader04.Read Then
                            mGlobalCashier = SqlDReader04.GetString(SqlDReader04.GetOrdinal("RfcFgCaj_Cajero")).Trim
                            Dim mGlobalPaymentMethod As Object = SqlDReader04.GetInt32(SqlDReader04.GetOrdinal("RfcFgCaj_MetodoPago"))

                            mBolGlobalCashier = True
                            mBolGlobalByPayments = True

                            If mGlobalPaymentMethod = 0 Then
                                mGlobalByPaymentsVec(1) = 1
                                mGlobalByPaymentsVec(2) = 1
                            ElseIf mGlobalPaymentMethod = 1 Then
                                mGlobalByPaymentsVec(3) = 1
                            End If
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally

        End Try
    End Sub

End Class
