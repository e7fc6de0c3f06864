' Loads a saved invoice by its number from the RFC database and fills the reprint form with the
' invoice's amounts, the stored tax-certification fields, and the customer's fiscal data.
' Leer_Factura reads the invoice row and then calls Leer_Rfc for the customer. Leer_Rfc calls
' Leer_Ciudad unless the customer's city key is "WEB". These methods communicate only through
' class-level fields such as mCliCve, strStatusFac and strClaveCiudad, so each must be set before
' the next method runs. Exhibe_grid loads the invoice's detail lines into davCdx, which
' Reasignar_UnitarioNeto and the grid's sort and selection logic then work on.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Environment
Imports ZipForge
Imports System.Text
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing


Partial Public Class frmRfc_FacturasReimprime
    Inherits System.Windows.Forms.Form
    Private Sub Leer_Factura()
        ' The retention totals are zeroed before anything else, so an invoice that is not found,
        ' or a read that fails, leaves them at zero rather than at the previous invoice's values.
        mTotIvaRet = 0
        mTotIsrRet = 0
        Try
            ' The flag becomes True only after every field has been read, and BuscarCntPol below
            ' is gated on it.
            bolExisteRegistro = False
            ' The connection object lives at class level and is disposed in Finally, so the string
            ' is assigned and the connection reopened on every call.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strFacturas = "SELECT * FROM RfcFacturas WHERE RfcFacturas_Factura = @Factura"
            cmdFacturas = New SqlCommand(strFacturas, cnnBDRFC)
            ' ValorParametro turns a blank invoice number into DBNull. Under SQL Server's default
            ' ANSI_NULLS setting, "= NULL" matches no row, so a blank entry simply finds nothing.
            cmdFacturas.Parameters.AddWithValue("@Factura", ValorParametro(txtFactura.Text))
            dapFacturas.SelectCommand = New SqlCommand(strFacturas, cnnBDRFC)
            dapFacturas.SelectCommand.Parameters.AddWithValue("@Factura", ValorParametro(txtFactura.Text))
            darFacturas = cmdFacturas.ExecuteReader()
            ' Only the first matching row is used, even if several rows share the invoice number.
            If darFacturas.HasRows Then
                If darFacturas.Read() Then
                    mFeFol = txtFactura.Text
                    Try
                        ' Every column is read inside its own Try so that a NULL or mistyped value
                        ' falls back to a default for that field instead of aborting the whole
                        ' load. The column positions are fixed ordinals of "SELECT *", so they
                        ' depend on the table's column order.
                        txtCli.Text = darFacturas.GetString(25)
                    Catch ex As Exception
                        txtCli.Text = ""
                    End Try
                    mCliCve = txtCli.Text.Trim()
                    txtCli.Enabled = False

                    Try
                        ' Date removes the time part, but ToString still prints the midnight time
                        ' in the current culture's format.
                        lblFecha.Text = darFacturas.GetDateTime(2).Date.ToString()
                    Catch ex As Exception
                        lblFecha.Text = ""
                    End Try

                    Try
                        lblFolio.Text = darFacturas.GetInt32(8).ToString()
                    Catch ex As Exception
                        lblFolio.Text = ""
                    End Try
                    Try
                        lblReferencia.Text = darFacturas.GetInt32(10).ToString()
                    Catch ex As Exception
                        lblReferencia.Text = ""
                    End Try
                    Try
                        ' Column 5 is also read into decProp further down. For example, 1234.5
                        ' formats as "1,234.50", with separators following the current culture.
                        lblPropina.Text = Format(darFacturas.GetDecimal(5), "#,##0.00").ToString()
                    Catch ex As Exception
                        lblPropina.Text = "0.00"
                    End Try

                    Try
                        lblRfc.Text = darFacturas.GetString(1).Trim()
                    Catch ex As Exception
                        lblRfc.Text = ""
                    End Try
                    Try
                        decSubtotal = darFacturas.GetDecimal(3)
                    Catch ex As Exception
                        decSubtotal = 0
                    End Try
                    Try
                        decIva = darFacturas.GetDecimal(4)
                    Catch ex As Exception
                        decIva = 0
                    End Try
                    modDecIva = decIva
                    If decSubtotal > 0 Then
                        ' The VAT percentage is derived from the stored amounts rather than read
                        ' from the row. For example, a subtotal of 1000 and VAT of 160 give 16.00.
                        ' A zero or negative subtotal yields 0, which also avoids dividing by
                        ' zero.
                        modDecPorIva = (decIva / decSubtotal) * 100
                        modDecPorIva = Math.Round(modDecPorIva, 2)
                    Else
                        modDecPorIva = 0
                    End If

                    Try
                        decIeps = darFacturas.GetDecimal(47)
                    Catch ex As Exception
                        decIeps = 0
                    End Try

                    ' ISR e IVA Retenido.
                    Try
                        decProp = darFacturas.GetDecimal(5)
                    Catch ex As Exception
                        decProp = 0
                    End Try
                    Try
                        mTotIvaRet = darFacturas.GetDecimal(6)
                    Catch ex As Exception
                        mTotIvaRet = 0
                    End Try
                    Try
                        mTotIsrRet = darFacturas.GetDecimal(7)
                    Catch ex As Exception
                        mTotIsrRet = 0
                    End Try
                    Try
                        strStatusFac = darFacturas.GetString(9).Trim()
                    Catch ex As Exception
                        strStatusFac = ""
                    End Try
                    Try
                        mFeSer = darFacturas.GetString(20).Trim()
                    Catch ex As Exception
                        mFeSer = ""
                    End Try
                    lblFeSer.Text = mFeSer.Trim()
                    Leer_Rfc()
                    Try
                        strTip = darFacturas.GetString(24).Trim()
                    Catch ex As Exception
                        strTip = ""
                    End Try
                    Try
                        strSfg = darFacturas.GetString(26).Trim()
                    Catch ex As Exception
                        strSfg = "0"
                    End Try
                    ' Only the exact text "1" sets mbol5000. A NULL column defaults to "0", which
                    ' leaves it False.
                    If strSfg = "1" Then
                        mbol5000 = True
                    Else
                        mbol5000 = False
                    End If
                    Try
                        mUuid = darFacturas.GetString(27).Trim()
                    Catch ex As Exception
                        mUuid = ""
                    End Try
                    Try
                        mFecCert = darFacturas.GetString(28).Trim()
                    Catch ex As Exception
                        mFecCert = ""
                    End Try
                    Try
                        mQrcode = darFacturas.GetString(29).Trim()
                    Catch ex As Exception
                        mQrcode = ""
                    End Try
                    Try
                        mCadOriCerSat = darFacturas.GetString(30).Trim()
                    Catch ex As Exception
                        mCadOriCerSat = ""
                    End Try
                    Try
                        mSelloSat = darFacturas.GetString(31).Trim()
                    Catch ex As Exception
                        mSelloSat = ""
                    End Try
                    Try
                        mCertSat = darFacturas.GetString(32).Trim()
                    Catch ex As Exception
                        mCertSat = ""
                    End Try
                    Try
                        intFolFac = darFacturas.GetInt32(33)
                    Catch ex As Exception
                        intFolFac = 0
                    End Try
                    Try
                        decTca = darFacturas.GetDecimal(34)
                    Catch ex As Exception
                        ' The exchange rate defaults to 1 rather than 0, so amounts multiplied by
                        ' it keep their value when the column is missing.
                        decTca = 1
                    End Try
                    Try
                        strMon = darFacturas.GetString(35)
                    Catch ex As Exception
                        strMon = "0"
                    End Try
                    Try
                        mMetPagDes = darFacturas.GetString(36).Trim()
                    Catch ex As Exception
                        mMetPagDes = "0"
                    End Try
                    ' mMetPag starts as a copy of the stored description. Any later change to one
                    ' does not affect the other.
                    mMetPag = mMetPagDes
                    Try
                        mCtaPag = darFacturas.GetString(37).Trim()
                    Catch ex As Exception
                        mCtaPag = "0000"
                    End Try
                    Try
                        mTipFac = darFacturas.GetString(38).Trim()
                    Catch ex As Exception
                        mTipFac = "0"
                    End Try
                    Try
                        modTipoSistema = darFacturas.GetString(39).Trim()
                    Catch ex As Exception
                        modTipoSistema = "0"
                    End Try

                    ' The IVA caption and tooltips are restored first, because system type "3"
                    ' overwrites them with ISH. Otherwise a type-3 invoice would leave the ISH
                    ' wording on the next invoice loaded. Any other value matches no Case, and the
                    ' frames stay as they were.
                    lblRetIvaTit.Text = "Retencion IVA"
                    ToolTip1.SetToolTip(lblRetIva, "Retención  IVA")
                    ToolTip1.SetToolTip(lblRetIvaTit, "Retención  IVA")

                    Select Case modTipoSistema
                        Case "0"
                            fraIsrIva.Visible = False
                            lblRetIsr.Text = ""
                            lblRetIva.Text = ""
                            fraPropFol.Visible = True
                        Case "1", "2"
                            fraIsrIva.Visible = True
                            lblRetIsr.Text = ""
                            lblRetIva.Text = ""
                            fraPropFol.Visible = False
                        Case "3"
                            lblRetIvaTit.Text = "Retencion ISH"
                            ToolTip1.SetToolTip(lblRetIva, "Retención  ISH")
                            ToolTip1.SetToolTip(lblRetIvaTit, "Retención  ISH")
                            lblRetIsr.Text = ""
                            lblRetIva.Text = ""
                            fraIsrIva.Visible = True
                            fraPropFol.Visible = False
                    End Select
                    Try
                        ' If the document date is missing, today's date is used, so the date
                        ' picker always receives a valid value.
                        datFecDoc = darFacturas.GetDateTime(40)
                    Catch ex As Exception
                        datFecDoc = Today.Date
                    End Try

                    dtpFecha.Value = datFecDoc
                    modFecha = dtpFecha
                    bolExisteRegistro = True

                End If

            End If
            ' BuscarCntPol runs only when an invoice row was found and fully read.
            If bolExisteRegistro = True Then
                BuscarCntPol()
            End If

        Catch ex As Exception
            ' Any unexpected error is only shown in a message box. The Finally block still
            ' releases the command, adapter, reader and connection.
            MessageBox.Show(ex.Message.ToString())
        Finally
            If cmdFacturas IsNot Nothing Then cmdFacturas.Dispose()
            dapFacturas.Dispose()
            If darFacturas IsNot Nothing Then darFacturas.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Builds a literal for concatenated SQL text. Blank input returns the unquoted word NULL.
    ''' Otherwise single quotes are doubled and the value is wrapped in quotes, so " a'b " becomes
    ''' "'a''b'". Trimming happens after the quotes are doubled.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim() = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim() & "'"
    End Function
    ''' <summary>
    ''' Converts text for use as a command parameter. Nothing or whitespace-only text becomes
    ''' DBNull.Value, and anything else is passed trimmed.
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        If strValor Is Nothing OrElse strValor.Trim() = "" Then
            Return DBNull.Value
        End If
        Return strValor.Trim()
    End Function
    ''' <summary>
    ''' Loads the customer named by mCliCve. The full fiscal and address data is loaded only when
    ''' strStatusFac is "1". Otherwise only a name is shown, taken from a different column.
    ''' </summary>
    Private Sub Leer_Rfc()
        ' The city key, city label and city, state and country fields are cleared first, so a
        ' customer that is not found does not keep the previous customer's location.
        strClaveCiudad = ""
        lblCiudad.Text = ""
        mCliCiu = ""
        mCliEdo = ""
        mCliPai = ""
        Try
            cnnBDRFCrfc.ConnectionString = modstrcnnBDRFC
            cnnBDRFCrfc.Open()

            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = @Cli"
            cmdClientes = New SqlCommand(strClientes, cnnBDRFCrfc)
            cmdClientes.Parameters.AddWithValue("@Cli", ValorParametro(mCliCve))
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFCrfc)
            dapClientes.SelectCommand.Parameters.AddWithValue("@Cli", ValorParametro(mCliCve))
            darClientes = cmdClientes.ExecuteReader()

            If darClientes.HasRows Then
                If darClientes.Read Then
                    ' The two branches read the name from different ordinals, column 3 here and
                    ' column 2 in the Else branch.
                    If strStatusFac = "1" Then
                        Try
                            mCliRfc = darClientes.GetString(1).Trim()
                        Catch ex As Exception
                            mCliRfc = ""
                        End Try
                        Try
                            mCliCurp = darClientes.GetString(2).Trim()
                        Catch ex As Exception
                            mCliCurp = ""
                        End Try
                        Try
                            lblNombre.Text = darClientes.GetString(3).Trim()
                        Catch ex As Exception
                            lblNombre.Text = ""
                        End Try
                        Try
                            lblDireccion.Text = darClientes.GetString(4).Trim()
                        Catch ex As Exception
                            lblDireccion.Text = ""
                        End Try
                        mCliDom = lblDireccion.Text
                        Try
                            lblColonia.Text = darClientes.GetString(5).Trim()
                        Catch ex As Exception
                            lblColonia.Text = ""
                        End Try
                        mCliCol = lblColonia.Text
                        Try
                            mCliCp = darClientes.GetString(6).Trim()
                        Catch ex As Exception
                            mCliCp = ""
                        End Try
                        Try
                            strCiuX = darClientes.GetString(19).Trim()
                        Catch ex As Exception
                            strCiuX = ""
                        End Try
                        Try
                            strEdoX = darClientes.GetString(20).Trim()
                        Catch ex As Exception
                            strEdoX = ""
                        End Try
                        Try
                            strPaiX = darClientes.GetString(21).Trim()
                        Catch ex As Exception
                            strPaiX = ""
                        End Try
                        Try
                            strClaveCiudad = darClientes.GetString(9).Trim()
                        Catch ex As Exception
                            strClaveCiudad = ""
                        End Try
                        ' Customers keyed "WEB" carry their city, state and country on the client
                        ' row itself (columns 19 to 21). Every other key is resolved through the
                        ' RfcCiudades table by Leer_Ciudad.
                        If strClaveCiudad <> "WEB" Then
                            Leer_Ciudad()
                        Else
                            lblCiudad.Text = strCiuX & ", " & strEdoX
                            mCliCiu = strCiuX
                            mCliEdo = strEdoX
                            mCliPai = strPaiX
                        End If
                        Try
                            mCliFol = darClientes.GetString(10).Trim()
                        Catch ex As Exception
                            mCliFol = ""
                        End Try
                        Try
                            mCliNum = darClientes.GetString(15).Trim()
                        Catch ex As Exception
                            mCliNum = ""
                        End Try
                        Try
                            mCliMun = darClientes.GetString(16).Trim()
                        Catch ex As Exception
                            mCliMun = ""
                        End Try
                        Try
                            ' mCliCol, which was set from the colonia label above, is replaced
                            ' here by column 26. That value is then matched against the regime
                            ' list.
                            mCliCol = darClientes.GetString(26).Trim()
                        Catch ex As Exception
                            mCliCol = ""
                        End Try
                        'Poner Clave Regimen
                        For intI = 0 To 19
                            cmbRegFis.SelectedIndex = intI
                            If Mid(cmbRegFis.SelectedItem, 1, 3) = mCliCol Then
                                mCliCol = cmbRegFis.SelectedItem
                                Exit For
                            End If
                        Next
                    Else
                        ' For customers whose invoice status is not "1", only the name label is
                        ' filled, and the other customer fields keep their earlier values.
                        Try
                            lblNombre.Text = darClientes.GetString(2).Trim()
                        Catch ex As Exception
                            lblNombre.Text = ""
                        End Try
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            If cmdClientes IsNot Nothing Then cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRFCrfc.Close()
            cnnBDRFCrfc.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Resolves strClaveCiudad to city, state and country. It is called only from Leer_Rfc after
    ''' the key is set. The label shows "City, State", for example "Merida, Yucatan".
    ''' </summary>
    Private Sub Leer_Ciudad()

        Try
            cnnBDRFCciudad.ConnectionString = modstrcnnBDRFC
            cnnBDRFCciudad.Open()

            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @ClaveCiudad"
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRFCciudad)
            cmdCiudades.Parameters.AddWithValue("@ClaveCiudad", ValorParametro(strClaveCiudad))
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRFCciudad)
            dapCiudades.SelectCommand.Parameters.AddWithValue("@ClaveCiudad", ValorParametro(strClaveCiudad))
            darCiudades = cmdCiudades.ExecuteReader()

            If darCiudades.HasRows Then
                If darCiudades.Read() Then
                    Try
                        lblCiudad.Text = darCiudades.GetString(1).Trim()
                    Catch ex As Exception
                        lblCiudad.Text = ""
                    End Try
                    mCliCiu = lblCiudad.Text
                    Try
                        mCliEdo = darCiudades.GetString(2).Trim()
                    Catch ex As Exception
                        mCliEdo = ""
                    End Try
                    lblCiudad.Text = mCliCiu & ", " & mCliEdo
                    Try
                        mCliPai = darCiudades.GetString(3).Trim()
                    Catch ex As Exception
                        mCliPai = ""
                    End Try
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If darCiudades IsNot Nothing Then darCiudades.Close()
            cnnBDRFCciudad.Close()
            cnnBDRFCciudad.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with the rows of vwRfcCardex for modStrFactura and binds grdCdx to the
    ''' table's DefaultView. The view is kept in davCdx, which Reasignar_UnitarioNeto and the sort
    ''' logic use afterwards, so this method must run first.
    ''' </summary>
    Private Sub Exhibe_grid()

        Try
            cnnBDRFCcdx.ConnectionString = modstrcnnBDRFC
            cnnBDRFCcdx.Open()

            strCdx = "SELECT * FROM vwRfcCardex WHERE aFactura = @Factura"

            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFCcdx)
            dapCdx.SelectCommand.Parameters.AddWithValue("@Factura", ValorParametro(modStrFactura))

            dasCdx = New DataSet()
            dapCdx.Fill(dasCdx, "tblGrid")

            If Not dasCdx Is Nothing Then
                davCdx = New DataView()
                davCdx = dasCdx.Tables("tblGrid").DefaultView
                grdCdx.DataSource = davCdx
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFCcdx.Close()
            cnnBDRFCcdx.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Rewrites each detail line in davCdx so that its extension equals its net base and its unit
    ''' price equals net base divided by quantity. For example, quantity 4 and aBasNet 100 give
    ''' aExtension 100 and aUnitario 25. Edits go through the view's row views into the bound table,
    ''' so the grid shows them.
    ''' </summary>
    Private Sub Reasignar_UnitarioNeto()
        ' The loop runs over the view's Count, so it covers only the rows the view currently
        ' exposes.
        For intI = 0 To davCdx.Count - 1

            Try
                decCan = davCdx(intI).Item("aCantidad")
            Catch ex As Exception
                ' If the quantity can't be read, it defaults to 1, and the unit price then equals
                ' the net base.
                decCan = 1
            End Try
            Try
                decSub = davCdx(intI).Item("aBasNet")
            Catch ex As Exception
                decSub = 0
            End Try
            Try
                davCdx(intI).Item("aExtension") = decSub
            Catch ex As Exception
            End Try
            Try
                decUnit = decSub / decCan
            Catch ex As Exception
            End Try
            Try
                davCdx(intI).Item("aUnitario") = decUnit
            Catch ex As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Works out sort and selection from the mouse pointer's current position over grdCdx. A click
    ''' on a column header sets modStrSort to that column's mapping name followed by "Asc" or
    ''' "Desc".
    ''' </summary>
    Private Sub Orden_grid()
        Dim hitInfo As DataGrid.HitTestInfo

        Dim pt As Point
        pt = grdCdx.PointToClient(Cursor.Position)

        hitInfo = grdCdx.HitTest(pt)

        If hitInfo.Type = DataGrid.HitTestType.ColumnHeader Then

            intColAnt = intCol

            intCol = hitInfo.Column

            ' The first header click sorts ascending. A click on the same column as last time
            ' flips the direction, and a click on a different column starts again at "Asc". For
            ' example, clicking column 2, then column 2, then column 3 gives Asc, Desc, Asc.
            If strColSort = "" Then
                strColSort = "Asc"
            Else
                If intColAnt = intCol Then
                    If strColSort = "Desc" Then
                        strColSort = "Asc"
                    Else
                        strColSort = "Desc"
                    End If
                Else
                    strColSort = "Asc"
                End If
            End If

            intCol = hitInfo.Column

            ' The column index refers to the first table style's column styles, so the grid needs
            ' a table style whose columns line up with hit-test indexes.
            modStrSort = grdCdx.TableStyles(0).GridColumnStyles(intCol).MappingName & " " & strColSort

        End If

        ' CurrentRowIndex is -1 when the grid has no current row, and in that case nothing is
        ' selected.
        intRenglon = grdCdx.CurrentRowIndex

        If intRenglon <> -1 Then
            grdCdx.Select(intRenglon)
        End If
    End Sub
End Class
