' Looks up catalog descriptions, builds invoice detail rows in memory, and runs supporting
' database commands for this form. Leer_CveSat and Leer_UniSat each look up one key in a catalog
' view on a connection the caller has already opened. Both leave their result in the shared
' strDesc and bolExisteRegistro fields. Leer_FacturaG loads vwRfcFactura into davFactura2, and
' Registra_EnGridG2 then appends rows to that view by combining the header row davFactura(0) with
' line values held in form fields, so the load must come before any append. ReAsigna_Valores turns
' stored short codes back into full combo-box entries, BuscarCntPol reads cashier and payment
' flags for the current invoice, and Actualiza_Datos executes the SQL text held in strDatos.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Partial Public Class frmRfc_FacturasReimprime
    Inherits System.Windows.Forms.Form

#Region "Variables de Conexión"
    'Datos para obtener Clave del Producto o Servicio de SAT

    'Datos para obtener Unidad del Producto o Servicio de SAT

    'Datos para reimpresión de facturas desde la tabla Factura2 sin modificarla

    'Datos para los procesos de alta de la beta

    Private Sub ReAsigna_Valores()
        'Regimen Fiscal
        For intI = 00 To 20
            ' Each pass moves the combo box to index intI and compares the leading characters of
            ' that entry with the stored code. On a match, mRegFis is replaced by the full entry
            ' text and the loop stops, leaving the combo showing that entry. If nothing matches,
            ' mRegFis keeps its short code and the combo stays on the last index tried. The loop
            ' bound fixes how many entries are checked.
            cmbRegFis.SelectedIndex = intI
            If Mid(cmbRegFis.SelectedItem, 1, 3) = mRegFis Then
                mRegFis = cmbRegFis.SelectedItem
                Exit For
            End If
        Next intI

        'Forma de Pago
        For intI = 00 To 20
            ' Same search using two leading characters: if mForPag holds "AB" and the entry at
            ' index 3 starts with "AB", mForPag becomes that whole entry and the combo stays at
            ' index 3.
            cmbForPag.SelectedIndex = intI
            If Mid(cmbForPag.SelectedItem, 1, 2) = mForPag Then
                mForPag = cmbForPag.SelectedItem
                Exit For
            End If
        Next intI

        'Método de Pago
        For intI = 00 To 1
            ' Only indices 0 and 1 are visited, so only the first two entries can match the
            ' three-character code in mMetPag.
            cmbMetPag.SelectedIndex = intI
            If Mid(cmbMetPag.SelectedItem, 1, 3) = mMetPag Then
                mMetPag = cmbMetPag.SelectedItem
                Exit For
            End If
        Next intI

        'Uso del CFDI
        For intI = 00 To 24
            ' Entries here are matched against mCtaPag, and mCtaPag is also the field that
            ' receives the full entry text on a match.
            cmbUsoCfdi.SelectedIndex = intI
            If Mid(cmbUsoCfdi.SelectedItem, 1, 3) = mCtaPag Then
                mCtaPag = cmbUsoCfdi.SelectedItem
                Exit For
            End If
        Next intI

        'Tipo de relación 
        For intI = 00 To 6
            ' Two-character match over indices 0 to 6, following the same pattern as Forma de
            ' Pago.
            cmbTipRel.SelectedIndex = intI
            If Mid(cmbTipRel.SelectedItem, 1, 2) = mTipRel Then
                mTipRel = cmbTipRel.SelectedItem
                Exit For
            End If
        Next intI
    End Sub
#End Region

    ' ****************************************************************************************************
    '                      Leer los datos de catálogo de Clave del SAT
    ' ****************************************************************************************************
    Private Sub Leer_CveSat()
        ' Creando los objetos que necesito
        Try
            ' Both outputs are reset first, so an empty or failed lookup never leaves the previous
            ' key's description or found flag behind.
            strDesc = ""

            bolExisteRegistro = False
            ' Estableciendo la consulta Sql
            strCveS = "SELECT * FROM vwCatSat WHERE aCve = @aCve"
            ' The command runs on cnnBDCveSat, which this method neither opens nor closes, so the
            ' connection must already be open. A Nothing key is sent as an empty string.
            cmdCveS = New SqlCommand(strCveS, cnnBDCveSat)
            cmdCveS.Parameters.AddWithValue("@aCve", If(strCveSat, ""))
            ' The adapter receives an identical parameterized command, but only cmdCveS is
            ' executed here.
            dapCveS.SelectCommand = New SqlCommand(strCveS, cnnBDCveSat)
            dapCveS.SelectCommand.Parameters.AddWithValue("@aCve", If(strCveSat, ""))
            'Ejecutando la consulta Sql
            darCveS = cmdCveS.ExecuteReader()
            'Leer mientas existan datos
            If darCveS.HasRows Then
                'atención
                If darCveS.Read Then
                    ' Column 1 of the first row becomes the description. If reading it fails, for
                    ' example on DBNull or a non-string value, the description stays empty while
                    ' the record still counts as found.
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
            'Cerrando la conexión a la BD
            cmdCveS.Dispose()
            dapCveS.Dispose()
            ' An open SqlDataReader keeps its connection busy, so it is closed here before the
            ' next lookup on cnnBDCveSat.
            If Not darCveS Is Nothing Then darCveS.Close()
        End Try
    End Sub

    ' ****************************************************************************************************
    '                      Leer los datos de catálogo de Unidad del SAT
    ' ****************************************************************************************************
    Private Sub Leer_UniSat()
        ' Creando los objetos que necesito
        Try
            strDesc = ""

            bolExisteRegistro = False
            ' Estableciendo la consulta Sql
            strUniS = "SELECT * FROM vwUniSat WHERE aCve = @aCve"
            ' Same lookup as Leer_CveSat, against vwUniSat on the already open cnnBDUniSat. It
            ' overwrites the same strDesc and bolExisteRegistro, so the caller must use the
            ' description before running the other lookup.
            cmdUniS = New SqlCommand(strUniS, cnnBDUniSat)
            cmdUniS.Parameters.AddWithValue("@aCve", If(strUniSat, ""))
            dapUniS.SelectCommand = New SqlCommand(strUniS, cnnBDUniSat)
            dapUniS.SelectCommand.Parameters.AddWithValue("@aCve", If(strUniSat, ""))
            'Ejecutando la consulta Sql
            darUniS = cmdUniS.ExecuteReader()
            'Leer mientas existan datos
            If darUniS.HasRows Then
                'atención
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
            'Cerrando la conexión a la BD
            cmdUniS.Dispose()
            dapUniS.Dispose()
            If Not darUniS Is Nothing Then darUniS.Close()
        End Try
    End Sub

    Private Sub Leer_FacturaG()
        Try
            ' The Finally block closes and disposes this same connection object on every call, so
            ' it is configured again before each Open.
            cnnBDRFCfactura2.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfactura2.Open()
            ' Estableciendo la consulta Sql
            strFactura2 = "SELECT * FROM vwRfcFactura WHERE aNumeroFactura = " & PreparaStr(99999999)
            dapFactura2.SelectCommand = New SqlCommand(strFactura2, cnnBDRFCfactura2)
            ' Llenando el dataAdapter desde la Base de Datos utilizando la variable DataSet
            dasFactura2 = New DataSet()
            ' Fill creates table tblfactura2 with the columns of the view and any rows matching
            ' the filter. Registra_EnGridG2 later appends its rows to this table.
            dapFactura2.Fill(dasFactura2, "tblfactura2")
            If Not dasFactura2 Is Nothing Then
                'Asignamos al objeto DataView el contenido de la tabla
                'del dataset anterior
                davFactura2 = New DataView
                ' davFactura2 points at the table's DefaultView. The filled data is disconnected,
                ' so it remains in memory after the connection is closed below.
                davFactura2 = dasFactura2.Tables("tblfactura2").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            'Cerrando la conexión a la BD
            dapFactura2.Dispose()
            dasFactura2.Dispose()
            cnnBDRFCfactura2.Close()
            cnnBDRFCfactura2.Dispose()
        End Try
    End Sub

    Private Sub Registra_EnGridG2()
        Try
            'Agregando un nuevo registro al objeto DataView
            'a partir del objeto DataRow
            Dim drw2 As DataRowView
            ' Requires Leer_FacturaG to have filled davFactura2 and davFactura to hold at least
            ' one row. Otherwise the exception is shown and EndEdit is not reached for this row.
            drw2 = davFactura2.AddNew

            'Ponemos el registro en modo de edición.
            drw2.BeginEdit()

            'Escribir los datos en las celdas
            drw2("aNumeroFactura") = davFactura(0)("aNumeroFactura")
            drw2("aRfc") = davFactura(0)("aRfc")
            drw2("aFecha") = davFactura(0)("aFecha")
            ' Subtotal, IVA and the concept fields come from form fields set for the current line,
            ' while the other columns repeat the header row davFactura(0). Each call therefore
            ' adds one line sharing the same invoice header.
            drw2("aSubtotal") = decSubtotal
            drw2("aIva") = decIvaG
            drw2("aPropina") = davFactura(0)("aPropina")
            drw2("aFolioNota") = davFactura(0)("aFolioNota")
            drw2("aClaveConcepto") = strClave
            ' Takes whatever the last Leer_CveSat or Leer_UniSat call left in strDesc, which is
            ' empty if that lookup found nothing.
            drw2("aDescripcion") = strDesc
            drw2("aCantidad") = intCan
            drw2("aUnitario") = decUnit
            drw2("aNombreCliente") = davFactura(0)("aNombreCliente")
            drw2("aDomicilio") = davFactura(0)("aDomicilio")
            drw2("aColonia") = davFactura(0)("aColonia")
            drw2("aFolioFiscal") = davFactura(0)("aFolioFiscal")
            drw2("aNombreCiudad") = davFactura(0)("aNombreCiudad")
            drw2("aEstado") = davFactura(0)("aEstado")
            drw2("aReferencia") = davFactura(0)("aReferencia")
            drw2("aCurp") = davFactura(0)("aCurp")
            drw2("aCp") = davFactura(0)("aCp")
            drw2("aTelefono") = davFactura(0)("aTelefono")
            drw2("aFax") = davFactura(0)("aFax")
            drw2("aEmail") = davFactura(0)("aEmail")
            drw2("aPorcIva") = davFactura(0)("aPorcIva")
            drw2("aTotal") = davFactura(0)("aTotal")
            drw2("aRetIva") = davFactura(0)("aRetIva")
            drw2("aRetIsr") = davFactura(0)("aRetIsr")
            drw2("aStaFac") = davFactura(0)("aStaFac")
            drw2("aFePed") = davFactura(0)("aFePed")
            drw2("aFeFei") = davFactura(0)("aFeFei")
            drw2("aFeAdu") = davFactura(0)("aFeAdu")
            drw2("aFeCadOri") = davFactura(0)("aFeCadOri")
            drw2("aFeSelDig") = davFactura(0)("aFeSelDig")
            drw2("aFeFec") = davFactura(0)("aFeFec")
            drw2("aFeNumCer") = davFactura(0)("aFeNumCer")
            drw2("aFeNumApr") = davFactura(0)("aFeNumApr")
            drw2("aFeAnoApr") = davFactura(0)("aFeAnoApr")
            drw2("aFeSer") = davFactura(0)("aFeSer")
            drw2("aFeImp") = davFactura(0)("aFeImp")
            drw2("aFeSta") = davFactura(0)("aFeSta")
            drw2("aFeCanc") = davFactura(0)("aFeCanc")
            drw2("aCveCiu") = davFactura(0)("aCveCiu")
            drw2("aTip") = davFactura(0)("aTip")
            drw2("aCveIva") = davFactura(0)("aCveIva")
            drw2("aGpo") = davFactura(0)("aGpo")
            drw2("aNum") = davFactura(0)("aNum")
            drw2("aMun") = davFactura(0)("aMun")
            drw2("aCC") = davFactura(0)("aCC")
            drw2("aPai") = davFactura(0)("aPai")
            drw2("aTipo") = davFactura(0)("aTipo")
            drw2("aCli") = davFactura(0)("aCli")
            drw2("aJpg") = davFactura(0)("aJpg")
            drw2("aSfg") = davFactura(0)("aSfg")
            drw2("aUuid") = davFactura(0)("aUuid")
            drw2("aFecCert") = davFactura(0)("aFecCert")
            drw2("aQrc") = davFactura(0)("aQrc")
            drw2("aCadOriCerSat") = davFactura(0)("aCadOriCerSat")
            drw2("aSelloSat") = davFactura(0)("aSelloSat")
            drw2("aCertSat") = davFactura(0)("aCertSat")
            drw2("aFolioFac") = davFactura(0)("aFolioFac")
            drw2("aUnidad") = davFactura(0)("aUnidad")
            drw2("aTca") = davFactura(0)("aTca")
            drw2("aMon") = davFactura(0)("aMon")
            drw2("aMetPag") = davFactura(0)("aMetPag")
            drw2("aCtaPag") = davFactura(0)("aCtaPag")
            drw2("aTabIva") = davFactura(0)("aTabIva")
            ' The raw key strings, not the looked-up descriptions, are stored in these columns.
            drw2("aDesCveSat") = strCveSat
            drw2("aDesUniSat") = strUniSat
            drw2("aTraslados") = davFactura(0)("aTraslados")
            ' Amounts are stored as text formatted with the current culture, without a group
            ' separator: decBase 1234.5 becomes "1234.50".
            drw2("aBase") = Format(decBase, "##0.00").ToString
            drw2("aImpuesto") = strImpuesto
            drw2("aTipoFactor") = strTipoFactor
            ' Six decimal places: decTasa 0.16 becomes "0.160000".
            drw2("aTasaOcuota") = Format(decTasa, "##0.000000").ToString
            drw2("aImporte") = Format(decImp, "##0.00").ToString
            drw2("aIsrTasaCuota") = davFactura(0)("aIsrTasaCuota")
            drw2("aIvaTasaCuota") = davFactura(0)("aIvaTasaCuota")
            drw2("aIsrRet") = davFactura(0)("aIsrRet")
            drw2("aIvaRet") = davFactura(0)("aIvaRet")
            drw2("aCtaPred") = davFactura(0)("aCtaPred")
            ' Unlike aBase and aImporte, this pattern adds thousands grouping: decDsc 1234.5
            ' becomes "1,234.50" under a culture that groups with commas.
            drw2("aDescuento") = Format(decDsc, "#,##0.00").ToString
            ''Fin de la edición del nuevo registro
            drw2.EndEdit()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Private Sub Actualiza_Datos()
        Try
            'Estableciendo la conexión 
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            ' Executes the SQL text the caller placed in strDatos and ignores the affected-row
            ' count.
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As System.Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    Private Sub BuscarCntPol()
        Try
            ' --------------------------------------------------------------------------------
            'Búsqueda de existencia de registro de cuentas exento de impuestos
            'Inicializar las variables
            mGlobalByPaymentsVec(1) = 0
            mGlobalByPaymentsVec(2) = 0
            mGlobalByPaymentsVec(3) = 0
            mBolGlobalCashier = False
            mBolGlobalByPayments = False

            Dim sql1 As Object = "SELECT * FROM RfcFgCaj WHERE RfcFgCaj_Factura = @RfcFgCaj_Factura AND RfcFgCaj_Serie = @RfcFgCaj_Serie;"
            Using cnn1 As SqlConnection = New SqlConnection(modstrcnnBDRFC)
                Using cmd1 As SqlCommand = New SqlCommand(sql1, cnn1)
                    cmd1.CommandType = CommandType.Text
                    ' The invoice number and series shown on the form form the lookup key, and
                    ' only the first matching row is read.
                    cmd1.Parameters.Add("@RfcFgCaj_Factura", SqlDbType.Int).Value = CInt(Me.txtFactura.Text.Trim)
                    cmd1.Parameters.Add("@RfcFgCaj_Serie", SqlDbType.VarChar).Value = Me.lblFeSer.Text.Trim

                    cnn1.Open()
                    Using dr1 As SqlDataReader = cmd1.ExecuteReader()
                        If dr1.Read() Then
                            'Recupera el cajero que genera el servicio
                            mGlobalCashier = dr1.GetString(dr1.GetOrdinal("RfcFgCaj_Cajero")).Trim

                            Dim mMetodoPago As Object = dr1.GetInt32(dr1.GetOrdinal("RfcFgCaj_MetodoPago"))

                            ' Both flags become true for any row found, even when the payment
                            ' value is neither 0 nor 1; in that case all slots stay 0.
                            mBolGlobalCashier = True
                            mBolGlobalByPayments = True

                            ' A row with value 1 leaves slots 1, 2 and 3 as 0, 0, 1, while value 0
                            ' gives 1, 1, 0.
                            If mMetodoPago = 0 Then 'Pago en efectivo
                                mGlobalByPaymentsVec(1) = 1
                                mGlobalByPaymentsVec(2) = 1

                            ElseIf mMetodoPago = 1 Then 'Pago en Cheque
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

    Private Sub FacturasToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasToolStripButton.Click
        mRecEle = 0 'Recibe si es alta de datos generales (0) o de elementos(1)
        Dim objResultado As New CydaVik.frmRfc_FacturasDetalle
        ' Comunica los datos
        ' A ser tomados en cuenta al inicio, -cerrar la forma-
        objResultado.ShowDialog()
        ' ShowDialog does not dispose the form on close, so it is disposed here. The invoice query
        ' then runs only after the dialog has closed.
        objResultado.Dispose()
        Proceso_consultarFacturas()
    End Sub
End Class
