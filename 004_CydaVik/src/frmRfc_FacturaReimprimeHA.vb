' Looks up one invoice by number and, when it exists with status "1", fills the client labels,
' description, line-item view and totals so it can be printed again. Proceso_consultarFacturas
' drives each lookup. Leer_Factura reads the header and chains into Leer_Rfc and then Leer_Ciudad,
' and Leer_Descripcion reads the description. Only after the status check do Exhibe_grid,
' Calcula_total and Leer_Factura2 run. Data moves between methods through form fields and module
' values such as modStrFactura, modDataView, modRep, modImpTxt and modTotal. Print and cancel are
' enabled only while an invoice is shown, because every failed lookup calls Proceso_cancelar,
' which disables them again.
Imports System.Drawing.Printing
Public Class frmRfc_FacturaReimprimeHA

#Region "REPORTES Y EXHIBICIÓN DE LOGOS"
    Private frmFacturasDetalle As New frmRfc_FacturasDetalle
    ''' <summary>
    ''' Report dialog opened by toolbar button 4 after modDataView and modRep have been set.
    ''' </summary>
    Private frmImpFactura As New frmRfc_ImpReportes
    Private claExhibeLogo As New claseExhibeLogo
    Private claImpTxt As New claseImporteAtexto
#End Region

#Region "VARIABLES LOCALES"
    ''' <summary>
    ''' Each lookup has its own connection because lookups nest. Leer_Factura keeps a reader open on
    ''' cnnBDRFC while Leer_Rfc runs, and Leer_Rfc keeps one open on cnnBDRFCrfc while Leer_Ciudad
    ''' runs. Without multiple active result sets, one SqlConnection cannot run a second command
    ''' while a reader is open.
    ''' </summary>
    Private cnnBDRFC As New SqlClient.SqlConnection
    Private cnnBDRFCrfc As New SqlClient.SqlConnection
    Private cnnBDRFCciudad As New SqlClient.SqlConnection
    Private cnnBDRFCcdx As New SqlClient.SqlConnection
    Private cnnBDRFCfactura As New SqlClient.SqlConnection
    Private dapFacturas As New SqlClient.SqlDataAdapter
    Private cmdFacturas As New SqlClient.SqlCommand
    Private darFacturas As SqlClient.SqlDataReader
    Private strFacturas As String
    Private dapClientes As New SqlClient.SqlDataAdapter
    Private cmdClientes As New SqlClient.SqlCommand
    Private darClientes As SqlClient.SqlDataReader
    Private strClientes As String
    Private dapCiudades As New SqlClient.SqlDataAdapter
    Private cmdCiudades As New SqlClient.SqlCommand
    Private darCiudades As SqlClient.SqlDataReader
    Private strCiudades As String
    Private dapCdx As New SqlClient.SqlDataAdapter
    Private cmdCdx As New SqlClient.SqlCommand
    Private dasCdx As New DataSet
    Private davCdx As New DataView
    Private darCdx As SqlClient.SqlDataReader
    Private strCdx As String
    Private dapFactura As New SqlClient.SqlDataAdapter
    Private cmdFactura As New SqlClient.SqlCommand
    Private dasFactura As New DataSet
    Private davFactura As New DataView
    Private darFactura As SqlClient.SqlDataReader
    Private strFactura As String
    Private intI, intJ As Int32
    Private intRenglon As Int32 = -1
    Private intCol As Int32 = -1
    Private intColAnt As Int32 = -1
    Private strColSort As String
    ''' <summary>
    ''' Leer_Factura resets this to False at the start and sets it True only after a header row is
    ''' read, so a failed query counts as a missing invoice.
    ''' </summary>
    Private bolExisteRegistro As Boolean
    Private strClaveCiudad As String
    ''' <summary>
    ''' Header amounts read by Leer_Factura and combined in Calcula_total.
    ''' </summary>
    Private decSubtotal As Decimal
    Private decIva As Decimal
    Private decTotal As Decimal
    Private decIsrRet As Decimal
    Private decIvaRet As Decimal
    Private intReg As Int32
    ''' <summary>
    ''' Header status. "1" is the only value accepted for reprinting, and Leer_Rfc also uses it to
    ''' decide how much client data to show.
    ''' </summary>
    Private strStatusFac As String
#End Region

    Private Sub frmRfc_FacturaReimprimeHA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        claExhibeLogo.clase_ExhibeLogo()
        Me.PicLogo.Image = claExhibeLogo.clase_imgLogo
        Call Proceso_inicializar()
    End Sub
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        ' The button index picks the action: 1 runs the lookup, 4 opens the report and 6 clears
        ' the screen. Buttons 4 and 6 are the ones toggled by Proceso_inicializar and
        ' Proceso_consultarFacturas.
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 1 : Call Proceso_consultarFacturas()
            Case 4 : modDataView = davFactura : modRep = 10
                frmImpFactura.ShowDialog()
                ' These run only after the modal report dialog closes. The activity text is built
                ' from the invoice number, date and name on screen, and both values are set before
                ' Registra_seguridad is called without arguments.
                strTipo = "R"
                strActividad = "Reporte: Reimpresión factura " & txtFactura.Text & " " & lblFecha.Text & " " & lblNombre.Text
                Call Registra_seguridad()
            Case 6 : Call Proceso_cancelar()
        End Select
    End Sub
    Private Sub txtFactura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFactura.KeyDown
        ' Key codes 40 and 13 are Down arrow and Enter. Proceso_consultarFacturas reads
        ' modStrFactura, not the text box, so the typed number is copied there first.
        If e.KeyCode = 40 Or e.KeyCode = 13 Then
            modStrFactura = txtFactura.Text
            Call Proceso_consultarFacturas()
            txtFactura.Focus()
        End If
    End Sub
    Private Sub cmnuConsultarFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuConsultarFactura.Click
        ' The modal dialog must close before the lookup runs. The lookup uses whatever
        ' modStrFactura holds at that point, and an empty value only returns focus.
        frmFacturasDetalle.ShowDialog()
        Call Proceso_consultarFacturas()
    End Sub
    Private Sub Proceso_cancelar()
        Call Proceso_inicializar()
        txtFactura.Focus()
    End Sub
    ''' <summary>
    ''' Runs on load and from Proceso_cancelar. It empties every label, the description and the
    ''' cardex dataset, and leaves only the invoice box usable.
    ''' </summary>
    Private Sub Proceso_inicializar()
        tbaPrincipal.Buttons(4).Enabled = False
        tbaPrincipal.Buttons(6).Enabled = False
        txtFactura.Enabled = True
        txtFactura.Text = "" : lblNombre.Text = "" : lblDireccion.Text = "" : lblColonia.Text = "" : lblCiudad.Text = "" : lblRfc.Text = ""
        lblReferencia.Text = "" : lblFecha.Text = ""
        lblSubtotal.Text = "" : lblIva.Text = "" : lblIsrRet.Text = "" : lblIvaRet.Text = "" : lblTotal.Text = ""
        txtDescripcion.Text = ""
        dasCdx.Clear()
    End Sub
    Private Sub Proceso_consultarFacturas()
        If modStrFactura = "" Then
            txtFactura.Focus()
        Else
            modFactura = modStrFactura
            ' The box must hold the number before the reads, because Leer_Factura and
            ' Leer_Descripcion query by txtFactura.Text. Exhibe_grid and Leer_Factura2 use
            ' modStrFactura instead.
            txtFactura.Text = modStrFactura : txtFactura.Enabled = False
            tbaPrincipal.Buttons(4).Enabled = True : tbaPrincipal.Buttons(6).Enabled = True
            Call Leer_Factura() : Call Leer_Descripcion()
            ' There are three outcomes. A missing invoice shows "no existe". An existing invoice
            ' with status "1" is loaded. Any other status shows the cancelled message. A missing
            ' invoice always reaches the inner branch, so a status left over from an earlier
            ' lookup never changes its outcome.
            If strStatusFac = "1" OrElse bolExisteRegistro = False Then
                If bolExisteRegistro = True Then
                    Call Exhibe_grid() : Call Calcula_total() : Call Leer_Factura2()
                Else
                    MessageBox.Show("La Factura no existe", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error) : Call Proceso_cancelar()
                End If
            Else
                MessageBox.Show("La factura está cancelada" & Chr(13) & "No puede reimprimir una factura cancelada", "Status", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Call Proceso_cancelar()
            End If
        End If
        txtFactura.Focus()
    End Sub
    ''' <summary>
    ''' Loads the header view into davFactura, which button 4 passes to the report. If this fails,
    ''' button 4 is switched off so the report is never opened without its data.
    ''' </summary>
    Private Sub Leer_Factura2()
        Try
            With cnnBDRFCfactura
                .ConnectionString = modstrcnnBDRFC
                .Open()
                strFactura = "SELECT * FROM vwRfcFacturaH WHERE aNumeroFactura = @Factura"
                dapFactura.SelectCommand = New SqlClient.SqlCommand(strFactura, cnnBDRFCfactura)
                dapFactura.SelectCommand.Parameters.AddWithValue("@Factura", PreparaStr(modStrFactura))
                dasFactura = New DataSet
                dapFactura.Fill(dasFactura, "tblFactura")
                If dasFactura Is Nothing = False Then
                    davFactura = New DataView()
                    davFactura = dasFactura.Tables("tblFactura").DefaultView
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            tbaPrincipal.Buttons(4).Enabled = False
        Finally
            dapFactura.Dispose() : dasFactura.Dispose()
            cnnBDRFCfactura.Close() : cnnBDRFCfactura.Dispose()
        End Try
    End Sub
    Private Sub Leer_Factura()
        Try
            bolExisteRegistro = False
            With cnnBDRFC
                .ConnectionString = modstrcnnBDRFC
                .Open()
                strFacturas = "SELECT * FROM RfcFacturas WHERE RfcFacturas_Factura = @Factura"
                cmdFacturas = New SqlClient.SqlCommand(strFacturas, cnnBDRFC)
                cmdFacturas.Parameters.AddWithValue("@Factura", PreparaStr(txtFactura.Text))
                dapFacturas.SelectCommand = New SqlClient.SqlCommand(strFacturas, cnnBDRFC)
                dapFacturas.SelectCommand.Parameters.AddWithValue("@Factura", PreparaStr(txtFactura.Text))
                darFacturas = cmdFacturas.ExecuteReader
                ' Only the first matching row is used. Fields are read by position from SELECT *:
                ' 1 RFC, 2 date, 3 subtotal, 4 VAT, 6 VAT withheld, 7 income tax withheld, 9
                ' status, 10 reference. Changing the table's column order changes what lands in
                ' each field.
                If darFacturas.HasRows Then : If darFacturas.Read = True Then
                        lblFecha.Text = darFacturas.GetDateTime(2).Date.ToString
                        lblReferencia.Text = darFacturas.GetInt32(10).ToString
                        lblRfc.Text = darFacturas.GetString(1).Trim
                        decSubtotal = darFacturas.GetDecimal(3)
                        decIva = darFacturas.GetDecimal(4)
                        decIsrRet = darFacturas.GetDecimal(7)
                        decIvaRet = darFacturas.GetDecimal(6)
                        ' Must be set before Leer_Rfc, which branches on it.
                        strStatusFac = darFacturas.GetString(9).Trim
                        Call Leer_Rfc()
                        ' Leer_Rfc catches its own errors, so a failed client lookup still leaves
                        ' the invoice counted as existing.
                        bolExisteRegistro = True
                    End If
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The reader is closed only here, after the nested client and city lookups. The null
            ' check covers failures in Open or ExecuteReader before any reader was assigned.
            cmdFacturas.Dispose() : dapFacturas.Dispose() : If darFacturas IsNot Nothing Then darFacturas.Close()
            cnnBDRFC.Close() : cnnBDRFC.Dispose()
        End Try
    End Sub
    Private Function PreparaStr(ByVal strValor As String) As Object
        If strValor.Trim = "" Then
            Return DBNull.Value
        Else
            Return strValor.Trim
        End If
    End Function
    ''' <summary>
    ''' Looks up the client by the RFC that Leer_Factura just put in lblRfc. With status "1" it
    ''' fills name, address, colonia and city key, then calls Leer_Ciudad. With any other status it
    ''' fills only the name.
    ''' </summary>
    Private Sub Leer_Rfc()
        Try
            With cnnBDRFCrfc
                .ConnectionString = modstrcnnBDRFC
                .Open()
                strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = @ClaveRfc"
                cmdClientes = New SqlClient.SqlCommand(strClientes, cnnBDRFCrfc)
                cmdClientes.Parameters.AddWithValue("@ClaveRfc", PreparaStr(lblRfc.Text))
                dapClientes.SelectCommand = New SqlClient.SqlCommand(strClientes, cnnBDRFCrfc)
                dapClientes.SelectCommand.Parameters.AddWithValue("@ClaveRfc", PreparaStr(lblRfc.Text))
                darClientes = cmdClientes.ExecuteReader
                If darClientes.HasRows Then
                    If darClientes.Read = True Then
                        If strStatusFac = "1" Then
                            lblNombre.Text = darClientes.GetString(2).Trim
                            lblDireccion.Text = darClientes.GetString(3).Trim
                            lblColonia.Text = darClientes.GetString(4).Trim
                            lblCiudad.Text = darClientes.GetString(8).Trim
                            ' Until Leer_Ciudad replaces it with the city name, lblCiudad shows
                            ' the raw key. If no city row matches, the key stays on screen.
                            strClaveCiudad = darClientes.GetString(8).Trim
                            Call Leer_Ciudad()
                        Else
                            lblNombre.Text = darClientes.GetString(2).Trim
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdClientes.Dispose() : dapClientes.Dispose() : If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRFCrfc.Close() : cnnBDRFCrfc.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Shows column 6 of the first cardex row for the invoice. If there is no row, the description
    ''' box keeps its current text.
    ''' </summary>
    Private Sub Leer_Descripcion()
        Try
            With cnnBDRFCcdx
                .ConnectionString = modstrcnnBDRFC
                .Open()
                strCdx = "SELECT * FROM RfcCardex WHERE RfcCardex_Factura = @Factura"
                cmdCdx = New SqlClient.SqlCommand(strCdx, cnnBDRFCcdx)
                cmdCdx.Parameters.AddWithValue("@Factura", PreparaStr(txtFactura.Text))
                dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDRFCcdx)
                dapCdx.SelectCommand.Parameters.AddWithValue("@Factura", PreparaStr(txtFactura.Text))
                darCdx = cmdCdx.ExecuteReader
                If darCdx.HasRows Then : If darCdx.Read = True Then
                        txtDescripcion.Text = darCdx.GetString(6).Trim
                    End If
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCdx.Dispose() : dapCdx.Dispose() : If darCdx IsNot Nothing Then darCdx.Close()
            cnnBDRFCcdx.Close() : cnnBDRFCcdx.Dispose()
        End Try
    End Sub
    Private Sub Leer_Ciudad()
        Try
            With cnnBDRFCciudad
                .ConnectionString = modstrcnnBDRFC : .Open()
                strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @ClaveCiudad"
                cmdCiudades = New SqlClient.SqlCommand(strCiudades, cnnBDRFCciudad)
                cmdCiudades.Parameters.AddWithValue("@ClaveCiudad", PreparaStr(strClaveCiudad))
                dapCiudades.SelectCommand = New SqlClient.SqlCommand(strCiudades, cnnBDRFCciudad)
                dapCiudades.SelectCommand.Parameters.AddWithValue("@ClaveCiudad", PreparaStr(strClaveCiudad))
                darCiudades = cmdCiudades.ExecuteReader
                If darCiudades.HasRows Then : If darCiudades.Read = True Then
                        ' Replaces the city key with the name from column 1.
                        lblCiudad.Text = darCiudades.GetString(1).Trim
                    End If
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCiudades.Dispose() : dapCiudades.Dispose() : If darCiudades IsNot Nothing Then darCiudades.Close()
            cnnBDRFCciudad.Close() : cnnBDRFCciudad.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reuses cnnBDRFCcdx after Leer_Descripcion has closed it, and loads every cardex line of the
    ''' invoice into davCdx. Proceso_inicializar clears dasCdx on cancel.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            With cnnBDRFCcdx
                .ConnectionString = modstrcnnBDRFC : .Open()
                strCdx = "SELECT * FROM vwRfcCardex WHERE aFactura = @Factura"
                dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDRFCcdx)
                dapCdx.SelectCommand.Parameters.AddWithValue("@Factura", PreparaStr(modStrFactura))
                dasCdx = New DataSet
                dapCdx.Fill(dasCdx, "tblGrid")
                If dasCdx Is Nothing = False Then
                    davCdx = New DataView()
                    davCdx = dasCdx.Tables("tblGrid").DefaultView
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose() : dasCdx.Dispose()
            cnnBDRFCcdx.Close() : cnnBDRFCcdx.Dispose()
        End Try
    End Sub
    Private Sub Calcula_total()
        ' Withholdings are subtracted. For example, subtotal 1000 + VAT 160 - income tax 100 - VAT
        ' 106.67 = 953.33, which is shown as "953.33" and a subtotal of "1,000.00".
        decTotal = decSubtotal + decIva - decIsrRet - decIvaRet

        lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
        lblIva.Text = Format(decIva, "#,##0.00").ToString
        lblIsrRet.Text = Format(decIsrRet, "#,##0.00").ToString
        lblIvaRet.Text = Format(decIvaRet, "#,##0.00").ToString
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString
        ' The labels already show two decimals through the format. Rounding here makes the amount
        ' converted to words and the value stored in modTotal use those same two decimals.
        decTotal = Math.Round(decTotal, 2)
        With claImpTxt
            .Clase_DblImporte = CDbl(decTotal)
            ' The text is cleared before converting so no earlier result carries over. "P" is the
            ' currency code given to the converter, and its output is published through modImpTxt.
            .Clase_StrImporte = ""
            .Clase_StrMoneda = "P"
            .Clase_ConvierteImporteAtexto()
            modImpTxt = .Clase_StrImporte
            modTotal = decTotal
        End With
    End Sub

End Class
