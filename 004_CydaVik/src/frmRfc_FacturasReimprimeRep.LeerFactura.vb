' Loads a payment document by folio into the form's labels and shared fields, looks up its client
' and city, fills a line-item grid, and attaches a QR image to report rows. Leer_Factura reads
' RfcDocPag for the folio in txtFactura, sets strStatusFac and mCliCve, and then calls Leer_Rfc;
' that reads RfcClientes and, unless the city key is "WEB", calls Leer_Ciudad. Leer_Factura2 fills
' tblFactura from strFactura and exposes davFactura, which Cargar_Imagen walks to store PNG bytes
' built from the mQrcode text that Leer_Factura read. Exhibe_grid binds davCdx to grdCdx for
' modStrFactura; Reasignar_UnitarioNeto rewrites prices in that view, and Orden_grid builds the
' sort text from header clicks. Every method works through class-level fields, so these calls must
' run in this order.
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.IO
Imports ZXing

Partial Public Class frmRfc_FacturasReimprimeRep
    Inherits Form

    ''' <summary>
    ''' Writes the same image bytes into column "aJpg" of every tblFactura row, pairing view row
    ''' intI with table row intI by position. The QR file is rebuilt once, before the loop, from
    ''' mQrcode.
    ''' </summary>
    Private Sub Cargar_Imagen()
        'imagenes
        cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC
        cnnBDRFCfactura.Open()

        'Crear QrImage
        Try
            ' On a failure (an empty QR text among them) the PNG of an earlier invoice is removed,
            ' so the fixed fallback image is attached instead.
            Crear_QrImage(mQrcode)
        Catch ex As Exception
            Try : File.Delete(modPathBmp & modQrCodeBmp) : Catch : End Try
        End Try

        ' The image file is reopened for each row, so all rows get identical bytes.
        For intI = 0 To davFactura.Count - 1
            Try
                dr1 = dasFactura.Tables("tblFactura").Rows(intI)
            Catch ex As Exception
            End Try
            Try
                If File.Exists(modPathBmp & modQrCodeBmp) Then
                    fs = New System.IO.FileStream((modPathBmp & modQrCodeBmp), IO.FileMode.Open)
                Else
                    ' Mid(CurDir, 1, 2) keeps only the drive part of the current directory. For
                    ' example, "D:\Apps\Fact" gives "D:\SierraDocs\Imag\sierra1x.png".
                    fs = New System.IO.FileStream((Mid(CurDir, 1, 2) & "\SierraDocs\Imag\sierra1x.png"), IO.FileMode.Open)
                End If
                ' Initialize a new BinaryReader.
                br = New BinaryReader(fs)
                ' Resize the array to fit the content of the file.
                Dim arrImageBinary(fs.Length) As [Byte]
                ' Read the file content into the array.
                arrImageBinary = br.ReadBytes(fs.Length)
                ' Assign the array to the image data field.
                dr1("aJpg") = arrImageBinary
            Catch ex As Exception
            Finally
                ' Closing here releases the PNG, so a later Crear_QrImage can recreate it with
                ' FileMode.Create.
                br.Close()
                fs.Close()
            End Try

        Next
        cnnBDRFCfactura.Close()
        cnnBDRFCfactura.Dispose()
    End Sub
    ''' <summary>
    ''' Encodes str as a 300x300 QR code with ZXing and saves it as a PNG at modPathBmp &amp;
    ''' modQrCodeBmp, where Cargar_Imagen reads it. Any exception from Write or Save goes up to the
    ''' caller, which deletes the file.
    ''' </summary>
    Sub Crear_QrImage(ByVal str As String)
        Dim qrCode As Object
        Dim oQR As New BarcodeWriter
        With oQR
            .Format = BarcodeFormat.QR_CODE
            .Options.Height = 300
            .Options.Width = 300
            qrCode = oQR.Write(str)
            ' FileMode.Create truncates an existing file, so no bytes from an earlier invoice's
            ' image remain. The Using block closes the stream before Cargar_Imagen opens the file.
            Using fsQr As New FileStream(modPathBmp & modQrCodeBmp, FileMode.Create)
                qrCode.Save(fsQr, System.Drawing.Imaging.ImageFormat.Png)
            End Using
        End With
    End Sub
    ''' <summary>
    ''' Runs the query in strFactura into table "tblFactura" and points davFactura at that table's
    ''' default view, which Cargar_Imagen then iterates. On an error the message is shown and
    ''' davFactura keeps whatever it held before.
    ''' </summary>
    Private Sub Leer_Factura2()
        Try
            cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfactura.Open()
            dapFactura.SelectCommand = New SqlCommand(strFactura, cnnBDRFCfactura)
            dasFactura = New DataSet
            dapFactura.Fill(dasFactura, "tblFactura")
            ' dasFactura was just created with New, so it is not Nothing here and the Else branch
            ' runs whenever Fill succeeds.
            If dasFactura Is Nothing Then
            Else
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
    ''' Looks up the RfcDocPag row whose folio equals txtFactura and copies its columns, read by
    ''' ordinal, into labels and shared fields. bolExisteRegistro becomes True only after a row is
    ''' read to the end of this block. Each column read has its own Try, so a NULL or differently
    ''' typed value gives a default instead of stopping the load.
    ''' </summary>
    Private Sub Leer_Factura()
        ' Retention totals start at zero for every lookup, whether or not a row is found.
        mTotIvaRet = 0.0
        mTotIsrRet = 0.0

        Try
            bolExisteRegistro = False
            strStatusFac = "0"

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strFacturas = "SELECT * FROM RfcDocPag"
            strFacturas = strFacturas & " WHERE RfcDocPag_Fol = @Fol"
            cmdFacturas = New SqlCommand(strFacturas, cnnBDRFC)
            ' A blank folio becomes DBNull, and "= @Fol" with NULL matches no row under SQL
            ' Server's default ANSI_NULLS. In that case strStatusFac stays "0" and
            ' bolExisteRegistro stays False.
            cmdFacturas.Parameters.AddWithValue("@Fol", ValorParametro(txtFactura.Text))
            ' The adapter gets its own command with the same parameter; only cmdFacturas is
            ' executed in this method.
            dapFacturas.SelectCommand = New SqlCommand(strFacturas, cnnBDRFC)
            dapFacturas.SelectCommand.Parameters.AddWithValue("@Fol", ValorParametro(txtFactura.Text))
            darFacturas = cmdFacturas.ExecuteReader

            'Puntero al registro 

            If darFacturas.HasRows = True Then
                If darFacturas.Read = True Then
                    ' Must be set before Leer_Rfc is called below, because Leer_Rfc loads the full
                    ' client data only when strStatusFac is "1".
                    strStatusFac = "1"
                    mFeFol = txtFactura.Text
                    Try
                        txtCli.Text = darFacturas.GetString(3)
                    Catch ex As Exception
                        txtCli.Text = ""
                    End Try
                    ' mCliCve is the key Leer_Rfc searches on. If column 3 is unreadable it
                    ' becomes "" and that lookup gets DBNull.
                    mCliCve = txtCli.Text.Trim
                    txtCli.Enabled = False
                    Try
                        lblFecha.Text = darFacturas.GetDateTime(2).Date.ToString
                    Catch ex As Exception
                        lblFecha.Text = ""
                    End Try
                    Try
                        lblFolio.Text = darFacturas.GetInt32(0).ToString
                    Catch ex As Exception
                        lblFolio.Text = ""
                    End Try

                    Try
                        decSubtotal = darFacturas.GetDecimal(4)
                    Catch ex As Exception
                        decSubtotal = 0
                    End Try
                    decIva = 0
                    modDecIva = decIva

                    'No quitar calculo sale mal de importe
                    If decSubtotal > 0 Then
                        ' decIva is fixed at 0 just above, so the result is 0 for any positive
                        ' subtotal; for example, a subtotal of 1000 gives 0 / 1000 * 100 = 0. The
                        ' Else branch avoids dividing by a zero subtotal, which is also the value
                        ' used when column 4 can't be read.
                        modDecPorIva = (decIva / decSubtotal) * 100
                        modDecPorIva = System.Math.Round(modDecPorIva, 2)
                    Else
                        modDecPorIva = 0
                    End If
                    Try
                        mFeSer = darFacturas.GetString(1).Trim
                    Catch ex As Exception
                        mFeSer = ""
                    End Try

                    lblFeSer.Text = mFeSer.Trim
                    Leer_Rfc()

                    Try
                        lblRfc.Text = mCliRfc.Trim
                    Catch ex As Exception
                        lblRfc.Text = ""
                    End Try
                    Try
                        mUuid = darFacturas.GetString(28).Trim
                    Catch ex As Exception
                        mUuid = ""
                    End Try
                    Try
                        mFecCert = darFacturas.GetString(20).Trim
                    Catch ex As Exception
                        mFecCert = ""
                    End Try
                    Try
                        mQrcode = darFacturas.GetString(26).Trim
                    Catch ex As Exception
                        mQrcode = ""
                    End Try
                    Try
                        mCadOriCerSat = darFacturas.GetString(23).Trim
                    Catch ex As Exception
                        mCadOriCerSat = ""
                    End Try
                    Try
                        mSelloSat = darFacturas.GetString(24).Trim
                    Catch ex As Exception
                        mSelloSat = ""
                    End Try
                    Try
                        mCertSat = darFacturas.GetString(22).Trim
                    Catch ex As Exception
                        mCertSat = ""
                    End Try
                    Try
                        ' If column 8 can't be read, the default is 1 rather than 0.
                        decTca = darFacturas.GetDecimal(8)
                    Catch ex As Exception
                        decTca = 1
                    End Try
                    Try
                        strMon = darFacturas.GetString(7)
                    Catch ex As Exception
                        strMon = "0"
                    End Try

                    Try
                        mMetPagDes = darFacturas.GetString(29).Trim
                    Catch ex As Exception
                        mMetPagDes = "0"
                    End Try
                    mMetPag = mMetPagDes

                    ' modTipoSistema is set to "0" just before the Select, so only Case 0 runs:
                    ' fraIsrIva is hidden, fraPropFol is shown, and the retention labels are
                    ' cleared. The string "0" is converted when compared with the numeric Case
                    ' values.
                    modTipoSistema = "0" 'hst
                    lblRetIvaTit.Text = "Retencion IVA"
                    ToolTip1.SetToolTip(lblRetIva, "Retención  IVA")
                    ToolTip1.SetToolTip(lblRetIvaTit, "Retención  IVA")
                    Select Case modTipoSistema
                        Case 0
                            fraIsrIva.Visible = False
                            lblRetIsr.Text = ""
                            lblRetIva.Text = ""
                            fraPropFol.Visible = True
                        Case 1, 2
                            fraIsrIva.Visible = True
                            lblRetIsr.Text = ""
                            lblRetIva.Text = ""
                            fraPropFol.Visible = False
                        Case 3
                            lblRetIvaTit.Text = "Retencion ISH"
                            ToolTip1.SetToolTip(lblRetIva, "Retención  ISH")
                            ToolTip1.SetToolTip(lblRetIvaTit, "Retención  ISH")
                            lblRetIsr.Text = ""
                            lblRetIva.Text = ""
                            fraIsrIva.Visible = True
                            fraPropFol.Visible = False
                    End Select
                    Try
                        ' Column 2 is read again here as a full DateTime for the picker, while
                        ' lblFecha above shows only its date part.
                        datFecDoc = darFacturas.GetDateTime(2)
                    Catch ex As Exception
                        datFecDoc = Today.Date
                    End Try
                    dtpFecha.Value = datFecDoc
                    modFecha = dtpFecha
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdFacturas.Dispose()
            dapFacturas.Dispose()
            darFacturas.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a SQL literal. Blank or whitespace-only input gives the unquoted word NULL; otherwise
    ''' single quotes are doubled and the trimmed text is wrapped in quotes, so "O'Hara " becomes
    ''' 'O''Hara'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function
    ''' <summary>
    ''' Gives query parameters their value: blank or whitespace-only text becomes DBNull.Value, and
    ''' anything else is passed trimmed, so " 123 " is sent as "123".
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        If strValor.Trim = "" Then
            ValorParametro = DBNull.Value
        Else
            ValorParametro = strValor.Trim
        End If
    End Function
    ''' <summary>
    ''' Loads the client whose key is mCliCve into labels and the mCli* fields. The city fields are
    ''' cleared first, so a missing client or city leaves them empty instead of keeping the previous
    ''' invoice's values.
    ''' </summary>
    Private Sub Leer_Rfc()
        strClaveCiudad = ""
        lblCiudad.Text = ""
        mCliCiu = ""
        mCliEdo = ""
        mCliPai = ""

        Try
            cnnBDRFCrfc.ConnectionString = modstrcnnBDRFC
            cnnBDRFCrfc.Open()
            strClientes = "SELECT * FROM RfcClientes"
            strClientes = strClientes & " WHERE RfcClientes_Cli = @Cli"
            cmdClientes = New SqlCommand(strClientes, cnnBDRFCrfc)
            cmdClientes.Parameters.AddWithValue("@Cli", ValorParametro(mCliCve))
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFCrfc)
            dapClientes.SelectCommand.Parameters.AddWithValue("@Cli", ValorParametro(mCliCve))
            darClientes = cmdClientes.ExecuteReader

            'Puntero al registro 

            If darClientes.HasRows = True Then
                If darClientes.Read = True Then
                    'lblCliente
                    If strStatusFac = "1" Then
                        Try
                            mCliRfc = darClientes.GetString(1).Trim
                        Catch ex As Exception
                            mCliRfc = ""
                        End Try

                        Try
                            mCliCurp = darClientes.GetString(2).Trim
                        Catch ex As Exception
                            mCliCurp = ""
                        End Try

                        Try
                            lblNombre.Text = darClientes.GetString(3).Trim
                        Catch ex As Exception
                            lblNombre.Text = ""
                        End Try

                        Try
                            lblDireccion.Text = darClientes.GetString(4).Trim
                        Catch ex As Exception
                            lblDireccion.Text = ""
                        End Try
                        mCliDom = lblDireccion.Text
                        Try
                            lblColonia.Text = darClientes.GetString(5).Trim
                        Catch ex As Exception
                            lblColonia.Text = ""
                        End Try
                        mCliCol = lblColonia.Text


                        Try
                            mCliCp = darClientes.GetString(6).Trim
                        Catch ex As Exception
                            mCliCp = ""
                        End Try
                        Try
                            strCiuX = darClientes.GetString(19).Trim
                        Catch ex As Exception
                            strCiuX = ""
                        End Try
                        Try
                            strEdoX = darClientes.GetString(20).Trim
                        Catch ex As Exception
                            strEdoX = ""
                        End Try
                        Try
                            strPaiX = darClientes.GetString(21).Trim
                        Catch ex As Exception
                            strPaiX = ""
                        End Try


                        Try
                            strClaveCiudad = darClientes.GetString(9).Trim
                        Catch ex As Exception
                            strClaveCiudad = ""
                        End Try
                        ' The key "WEB" means city, state and country are taken from the client
                        ' row's columns 19 to 21. Any other key, blank included, is looked up in
                        ' RfcCiudades by Leer_Ciudad.
                        If strClaveCiudad = "WEB" Then
                            lblCiudad.Text = strCiuX & ", " & strEdoX
                            mCliCiu = strCiuX
                            mCliEdo = strEdoX
                            mCliPai = strPaiX
                        Else
                            ' Leer_Ciudad opens its own connection because darClientes is still
                            ' open on cnnBDRFCrfc.
                            Leer_Ciudad()
                        End If

                        Try
                            mCliFol = darClientes.GetString(10).Trim
                        Catch ex As Exception
                            mCliFol = ""
                        End Try

                        Try
                            mCliNum = darClientes.GetString(15).Trim
                        Catch ex As Exception
                            mCliNum = ""
                        End Try

                        Try
                            mCliMun = darClientes.GetString(16).Trim
                        Catch ex As Exception
                            mCliMun = ""
                        End Try
                        Try
                            ' This replaces the colonia value stored in mCliCol above with column
                            ' 26. The loop below then expands that code into a combo item.
                            mCliCol = darClientes.GetString(26).Trim
                        Catch ex As Exception
                            mCliCol = ""
                        End Try

                        ' Checks the first 20 items of cmbRegFis and replaces mCliCol with the
                        ' first item whose first three characters equal the code; for example,
                        ' code "123" picks an item starting "123". With no match, mCliCol keeps
                        ' the bare code and the combo is left on index 19. If the list has fewer
                        ' than 20 items, setting SelectedIndex throws, and the outer Catch shows
                        ' the message.
                        For intI = 0 To 19
                            cmbRegFis.SelectedIndex = intI
                            If Mid(cmbRegFis.SelectedItem, 1, 3) = mCliCol Then
                                mCliCol = cmbRegFis.SelectedItem
                                Exit For
                            End If
                        Next

                    Else
                        Try
                            lblNombre.Text = darClientes.GetString(2).Trim
                        Catch ex As Exception
                            lblNombre.Text = ""
                        End Try

                    End If 'status de fac
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdClientes.Dispose()
            dapClientes.Dispose()
            darClientes.Close()
            cnnBDRFCrfc.Close()
            cnnBDRFCrfc.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fills mCliCiu, mCliEdo and mCliPai from the RfcCiudades row whose key is strClaveCiudad. It
    ''' also sets lblCiudad to "city, state".
    ''' </summary>
    Private Sub Leer_Ciudad()
        Try


            cnnBDRFCciudad.ConnectionString = modstrcnnBDRFC
            cnnBDRFCciudad.Open()
            strCiudades = "SELECT * FROM RfcCiudades"
            strCiudades = strCiudades & " WHERE RfcCiudades_ClaveCiudad = @Ciu"
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRFCciudad)
            cmdCiudades.Parameters.AddWithValue("@Ciu", ValorParametro(strClaveCiudad))
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRFCciudad)
            dapCiudades.SelectCommand.Parameters.AddWithValue("@Ciu", ValorParametro(strClaveCiudad))
            darCiudades = cmdCiudades.ExecuteReader

            'Puntero al registro 

            If darCiudades.HasRows = True Then
                If darCiudades.Read = True Then
                    'lblCiudad
                    Try
                        lblCiudad.Text = darCiudades.GetString(1).Trim
                    Catch ex As Exception
                        lblCiudad.Text = ""
                    End Try
                    ' Taken before the label is rewritten as "city, state" on the following lines,
                    ' so mCliCiu holds the city alone.
                    mCliCiu = lblCiudad.Text
                    'lblEdo
                    Try
                        mCliEdo = darCiudades.GetString(2).Trim
                    Catch ex As Exception
                        mCliEdo = ""
                    End Try
                    'lblPais
                    lblCiudad.Text = darCiudades.GetString(1).Trim & ", " & darCiudades.GetString(2).Trim
                    ' The combined label line above has no Try of its own, so a NULL in column 1
                    ' or 2 goes to the outer Catch and its message box, and the country is not
                    ' read.
                    Try
                        mCliPai = darCiudades.GetString(3).Trim
                    Catch ex As Exception
                        mCliPai = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            darCiudades.Close()
            cnnBDRFCciudad.Close()
            cnnBDRFCciudad.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Binds grdCdx to the vwCdxPag rows whose aFol equals modStrFactura, through davCdx.
    ''' Reasignar_UnitarioNeto and Orden_grid then work on that same view.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            'Exhibe factura con sus partidas en Grid

            cnnBDRFCcdx.ConnectionString = modstrcnnBDRFC
            cnnBDRFCcdx.Open()
            strCdx = "SELECT * FROM vwCdxPag"
            strCdx = strCdx & " WHERE aFol = @Fol"

            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFCcdx)
            dapCdx.SelectCommand.Parameters.AddWithValue("@Fol", ValorParametro(modStrFactura))
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblGrid")
            ' dasCdx was just created with New, so this exit is not taken.
            If dasCdx Is Nothing Then
                Exit Sub
            End If
            davCdx = New DataView
            davCdx = dasCdx.Tables("tblGrid").DefaultView
            grdCdx.DataSource = davCdx
            ' CurrentRowIndex is -1 when the grid has no rows, so the first row is selected only
            ' when there is data.
            If grdCdx.CurrentRowIndex <> -1 Then
                grdCdx.Select(0)

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFCcdx.Close()
            cnnBDRFCcdx.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes each row of davCdx: aExtension takes the value of aBasNet, and aUnitario becomes
    ''' aBasNet divided by aCantidad. For example, aBasNet 300 with aCantidad 4 gives aExtension 300
    ''' and aUnitario 75. A quantity that can't be read counts as 1, so the unit price then equals
    ''' the net amount. The changes go through the view into the bound table, so the grid shows
    ''' them.
    ''' </summary>
    Private Sub Reasignar_UnitarioNeto()
        For intI = 0 To davCdx.Count - 1
            'Importe unitario neto 
            Try
                decCan = davCdx(intI)("aCantidad")
            Catch ex As Exception
                decCan = 1
            End Try
            Try
                decSub = davCdx(intI)("aBasNet")
            Catch ex As Exception
                decSub = 0
            End Try
            Try
                davCdx(intI)("aExtension") = decSub
            Catch ex As Exception
            End Try
            Try
                decUnit = decSub / decCan
            Catch ex As Exception
            End Try
            Try
                davCdx(intI)("aUnitario") = decUnit
            Catch ex As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Works out the sort order from a click on grdCdx by hit-testing the cursor position. Only a
    ''' click on a column header changes the sort; the current row is reselected either way.
    ''' </summary>
    Private Sub Orden_grid()

        Dim pt As Point = grdCdx.PointToClient(Cursor.Position)
        Dim info As DataGrid.HitTestInfo = grdCdx.HitTest(pt)

        If info.Type = DataGrid.HitTestType.ColumnHeader Then
            intColAnt = intCol
            intCol = info.Column
            ' The first header click ever gives "Asc". A repeat click on the same column switches
            ' between "Asc" and "Desc", and a click on a different column starts again at "Asc".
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
            intCol = info.Column
            ' Builds text such as "aFol Desc" from the column's MappingName. It reads
            ' TableStyles(0), so a table style must be defined on the grid. The text is only
            ' stored in modStrSort here and is not applied to davCdx.
            modStrSort = grdCdx.TableStyles(0).GridColumnStyles(intCol).MappingName & " " & strColSort
        End If
        intRenglon = grdCdx.CurrentRowIndex
        If intRenglon <> -1 Then
            grdCdx.Select(intRenglon)
        End If
    End Sub

End Class
