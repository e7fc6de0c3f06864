' Looks up one invoice by number, fills the client, city, description and totals from related
' tables, and lets the user reprint or cancel it. Pressing Enter or using the menu puts the number
' in modStrFactura, and Proceso_consultarFacturas then calls Leer_Factura (which chains Leer_Rfc
' and then Leer_Ciudad), Leer_Descripcion, Exhibe_grid and calcula_total. Cancelling asks for
' confirmation. It then blanks the invoice's amounts and sets status "0" through Actualiza_datos,
' and marks the matching cardex rows the same way. The steps share class-level fields
' (bolExisteRegistro, strStatusFac, the amounts, strDatos), and every query takes its invoice
' number from the locked txtFactura box.
Imports System.Data.SqlClient
Public Class frmRfc_CancelarFacturaHA

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Proceso_consultarFacturas reads modStrFactura as soon as this dialog closes, so the dialog's
    ''' choice reaches the form only through that shared value.
    ''' </summary>
    Private frmFacturasDetalle As New frmRfc_FacturasDetalle
    Private frmImpFactura As New frmRfc_ImpReportes
    Private claExhibeLogo As New claseExhibeLogo

    ''' <summary>
    ''' Each lookup has its own connection because Leer_Factura keeps its reader open while Leer_Rfc
    ''' runs, and Leer_Rfc keeps its reader open while Leer_Ciudad runs.
    ''' </summary>
    Private cnnBDRFC As New SqlConnection
    Private cnnBDRFCrfc As New SqlConnection
    Private cnnBDRFCciudad As New SqlConnection
    Private cnnBDRFCcdx As New SqlConnection
    Private dapFacturas As New SqlDataAdapter
    Private cmdFacturas As New SqlCommand
    Private darFacturas As SqlDataReader
    Private strFacturas As String
    Private strDatos As String
    Private cmdDatos As New SqlCommand
    Private dapClientes As New SqlDataAdapter
    Private cmdClientes As New SqlCommand
    Private darClientes As SqlDataReader
    Private strClientes As String
    Private dapCiudades As New SqlDataAdapter
    Private cmdCiudades As New SqlCommand
    Private darCiudades As SqlDataReader
    Private strCiudades As String
    Private dapCdx As New SqlDataAdapter
    Private cmdCdx As New SqlCommand
    Private dasCdx As New DataSet
    Private davCdx As New DataView
    Private darCdx As SqlDataReader
    Private strCdx As String
    Private intI As Integer
    Private intJ As Integer
    Private intRenglon As Integer = -1
    Private intCol As Integer = -1
    Private intColAnt As Integer = -1
    Private strColSort As String
    Private bolExisteRegistro As Boolean
    Private strClaveCiudad As String
    Private decSubtotal As Decimal
    Private decIva As Decimal
    Private decTotal As Decimal
    Private decIsrRet As Decimal
    Private decIvaRet As Decimal
    Private intReg As Integer
    Private intMensaje As Integer
    Private Respuesta As Object
    ''' <summary>
    ''' Cancelling writes strZfac in place of the client RFC. strCero supplies both the zero amounts
    ''' and the status "0".
    ''' </summary>
    Private strZfac As String = "ZFACTURA"
    Private strCero As String = "0"
    ''' <summary>
    ''' Holds the trimmed status of the last invoice read: "1" is treated as active, and cancelling
    ''' writes "0".
    ''' </summary>
    Private strStatusFac As String
    ''' <summary>
    ''' Becomes True only when both the invoice update and the cardex update finished without an
    ''' exception.
    ''' </summary>
    Private bolBaja As Boolean

    'Exhibe logo de la empresa e inicializa la pantalla
    Private Sub frmRfc_CancelarFacturaHA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Exhibe logo de la empresa
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        Call proceso_Inicializar()
    End Sub

    'Botones de la barra de herramientas
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        ' The clicked button's position picks the action. Positions 4, 6 and 8 are the ones
        ' proceso_Inicializar disables and a successful lookup enables.
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 1      '=get
                Call Proceso_consultarFacturas()
            Case 4      '=print
                ' The shared modRep value is set before the report dialog opens. After the dialog
                ' closes, the reprint is logged with type "R" plus the invoice number, date, RFC
                ' and name.
                modRep = 10
                frmImpFactura.ShowDialog()
                strTipo = "R"
                strActividad = "Reporte: Reimpresión factura " & txtFactura.Text.Trim & " " & lblFecha.Text.Trim & " " & _
                                lblRfc.Text.Trim & " " & lblNombre.Text.Trim
                Registra_seguridad()
            Case 6      '=Cancelar
                Call Proceso_cancelar()
            Case 8      '=Cancelar factura
                Call Proceso_CancelarFactura()
                ' Logging and the confirmation message happen only after a completed cancellation,
                ' but the form is reset in every case.
                If bolBaja Then
                    strTipo = "B"
                    strActividad = "Baja: Cancelación factura " & txtFactura.Text.Trim & " " & lblFecha.Text.Trim & " " & _
                                    lblRfc.Text.Trim & " " & lblNombre.Text.Trim
                    Registra_seguridad()
                    MessageBox.Show("Factura " + txtFactura.Text + " cancelada...", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Call Proceso_cancelar()
        End Select
    End Sub

    'Validación de la tecla Enter
    Private Sub txtFactura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFactura.KeyDown
        ' The Down arrow acts like Enter. The typed number is copied to modStrFactura because
        ' Proceso_consultarFacturas reads that value, not the text box.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            modStrFactura = txtFactura.Text
            Call Proceso_consultarFacturas()
            txtFactura.Focus()
        End If
    End Sub

    'Consultar facturas desde el menú
    Private Sub cmnuConsultarFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuConsultarFactura.Click
        frmFacturasDetalle.ShowDialog()
        Call Proceso_consultarFacturas()
    End Sub

    'Cancelar
    Private Sub Proceso_cancelar()
        Call proceso_Inicializar()
        txtFactura.Focus()
    End Sub

    'Inicialización de variables
    Private Sub proceso_Inicializar()
        ' Reprint, reset and cancel stay disabled until an invoice has been loaded.
        tbaPrincipal.Buttons(4).Enabled = False
        tbaPrincipal.Buttons(6).Enabled = False
        tbaPrincipal.Buttons(8).Enabled = False
        txtFactura.Enabled = True
        txtFactura.Text = ""
        lblNombre.Text = ""
        lblDireccion.Text = ""
        lblColonia.Text = ""
        lblCiudad.Text = ""
        lblRfc.Text = ""
        lblReferencia.Text = ""
        lblFecha.Text = ""
        lblSubtotal.Text = ""
        lblIva.Text = ""
        lblIsrRet.Text = ""
        lblIvaRet.Text = ""
        lblTotal.Text = ""
        txtDescripcion.Text = ""
        ' Empties the grid data left from the previous invoice.
        dasCdx.Clear()
    End Sub

    'Consultar facturas
    Private Sub Proceso_consultarFacturas()
        ' An empty number only returns focus. Otherwise the text box is locked, so the number that
        ' later reads and updates take from txtFactura.Text cannot change.
        If modStrFactura = "" Then
            txtFactura.Focus()
        Else
            modFactura = modStrFactura
            txtFactura.Text = modStrFactura
            txtFactura.Enabled = False
            tbaPrincipal.Buttons(4).Enabled = True
            tbaPrincipal.Buttons(6).Enabled = True
            tbaPrincipal.Buttons(8).Enabled = True
            ' Leer_Factura must run first because it sets bolExisteRegistro, strStatusFac and the
            ' amounts tested below. The description is read even when the invoice is missing.
            Call Leer_Factura()
            Call Leer_Descripcion()
            ' Three outcomes: found with status "1" shows the grid and totals; not found shows "no
            ' existe"; found with any other status (e.g. "0") shows the cancelled notice. A
            ' missing invoice enters this branch through Not bolExisteRegistro, whatever status
            ' was left from before.
            If strStatusFac = "1" Or Not bolExisteRegistro Then  '= Activas
                If bolExisteRegistro Then
                    Call Exhibe_grid()
                    Call calcula_total()
                Else
                    MessageBox.Show("La Factura no existe", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    proceso_cancelar()
                End If
            Else
                MessageBox.Show("La factura está cancelada" & Chr(13) & "No puede reimprimir una factura cancelada", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                proceso_cancelar()
            End If
        End If
        txtFactura.Focus()
    End Sub

    'Lee datos de la factura
    Private Sub Leer_Factura()
        Try
            ' Reset first, so a missing row or an exception leaves the invoice marked as not
            ' found.
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strFacturas = "SELECT * FROM RfcFacturas WHERE RfcFacturas_Factura = @Factura"
            cmdFacturas = New SqlCommand(strFacturas, cnnBDRFC)
            ' PreparaValor sends the trimmed number, or DBNull when it is blank. An equality test
            ' against NULL matches no row, so a blank number finds nothing.
            cmdFacturas.Parameters.AddWithValue("@Factura", PreparaValor(txtFactura.Text))
            dapFacturas.SelectCommand = New SqlCommand(strFacturas, cnnBDRFC)
            darFacturas = cmdFacturas.ExecuteReader()
            If darFacturas.HasRows Then
                If darFacturas.Read() Then
                    ' Columns are read by position, so the table's column order matters: 1 RFC, 2
                    ' date, 3 subtotal, 4 IVA, 6 withheld IVA, 7 withheld ISR, 9 status, 10
                    ' reference.
                    lblFecha.Text = darFacturas.GetDateTime(2).Date.ToString
                    lblReferencia.Text = darFacturas.GetInt32(10).ToString
                    lblRfc.Text = darFacturas.GetString(1).Trim
                    decSubtotal = darFacturas.GetDecimal(3)
                    decIva = darFacturas.GetDecimal(4)
                    decIsrRet = darFacturas.GetDecimal(7)
                    decIvaRet = darFacturas.GetDecimal(6)
                    strStatusFac = darFacturas.GetString(9).Trim
                    ' Leer_Rfc uses lblRfc and strStatusFac, which is why they are assigned just
                    ' above. It runs while this reader is still open.
                    Call Leer_Rfc()
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdFacturas.Dispose()
            dapFacturas.Dispose()
            If darFacturas IsNot Nothing Then darFacturas.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    'Prepara cadena para sentencia sql
    Private Function PreparaStr(ByVal strValor As String) As String
        ' Builds a literal for concatenated SQL: blank input gives unquoted NULL, and anything
        ' else has its quotes doubled, is trimmed and is wrapped, e.g. O'Neil becomes 'O''Neil'.
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return ("'" & strValor.Trim & "'")
        End If
    End Function

    'Prepara valor para parámetro sql
    Private Function PreparaValor(ByVal strValor As String) As Object
        ' Parameter counterpart of PreparaStr: blank gives DBNull.Value, and anything else gives
        ' the trimmed text.
        If strValor.Trim = "" Then
            Return DBNull.Value
        Else
            Return strValor.Trim
        End If
    End Function

    'Lee rfc del cliente
    Private Sub Leer_Rfc()
        Try
            cnnBDRFCrfc.ConnectionString = modstrcnnBDRFC
            cnnBDRFCrfc.Open()
            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = @ClaveRfc"
            cmdClientes = New SqlCommand(strClientes, cnnBDRFCrfc)
            cmdClientes.Parameters.AddWithValue("@ClaveRfc", PreparaValor(lblRfc.Text))
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFCrfc)
            darClientes = cmdClientes.ExecuteReader()
            If darClientes.HasRows Then
                If darClientes.Read() Then
                    ' Active invoices get the full address and city. For any other status only the
                    ' name is shown.
                    If strStatusFac = "1" Then  '= Activas
                        lblNombre.Text = darClientes.GetString(2).Trim
                        lblDireccion.Text = darClientes.GetString(3).Trim
                        lblColonia.Text = darClientes.GetString(4).Trim
                        ' Column 8 is the city key. It is shown as-is first and stays there if
                        ' Leer_Ciudad finds no matching city.
                        lblCiudad.Text = darClientes.GetString(8).Trim
                        strClaveCiudad = darClientes.GetString(8).Trim
                        Call Leer_Ciudad()
                    Else
                        lblNombre.Text = darClientes.GetString(2).Trim
                    End If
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

    'Lee descripción del cargo
    Private Sub Leer_Descripcion()
        Try
            cnnBDRFCcdx.ConnectionString = modstrcnnBDRFC
            cnnBDRFCcdx.Open()
            strCdx = "SELECT * FROM RfcCardex WHERE RfcCardex_Factura = @Factura"
            cmdCdx = New SqlCommand(strCdx, cnnBDRFCcdx)
            cmdCdx.Parameters.AddWithValue("@Factura", PreparaValor(txtFactura.Text))
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFCcdx)
            darCdx = cmdCdx.ExecuteReader()
            If darCdx.HasRows Then
                If darCdx.Read() Then
                    ' Only the first matching cardex row's column 6 becomes the description.
                    txtDescripcion.Text = darCdx.GetString(6).Trim
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCdx.Dispose()
            dapCdx.Dispose()
            If darCdx IsNot Nothing Then darCdx.Close()
            cnnBDRFCcdx.Close()
            cnnBDRFCcdx.Dispose()
        End Try
    End Sub
    'lee ciudad del cliente
    Private Sub Leer_Ciudad()
        Try
            cnnBDRFCciudad.ConnectionString = modstrcnnBDRFC
            cnnBDRFCciudad.Open()
            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @ClaveCiudad"
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRFCciudad)
            cmdCiudades.Parameters.AddWithValue("@ClaveCiudad", PreparaValor(strClaveCiudad))
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRFCciudad)
            darCiudades = cmdCiudades.ExecuteReader()
            If darCiudades.HasRows Then
                If darCiudades.Read() Then
                    ' Replaces the city key shown earlier with the city's name from column 1.
                    lblCiudad.Text = darCiudades.GetString(1).Trim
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
    'Exhibe grid
    Private Sub Exhibe_grid()
        Try
            cnnBDRFCcdx.ConnectionString = modstrcnnBDRFC
            cnnBDRFCcdx.Open()
            ' Uses modStrFactura rather than the text box; both hold the same number here because
            ' Proceso_consultarFacturas copied one into the other.
            strCdx = "SELECT * FROM vwRfcCardex WHERE aFactura = @Factura"
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFCcdx)
            dapCdx.SelectCommand.Parameters.AddWithValue("@Factura", PreparaValor(modStrFactura))
            'crear un data set para el lstGrid
            dasCdx = New DataSet
            'llenamos el dataset
            dapCdx.Fill(dasCdx, "tblGrid")
            'crear una vista para el grid
            If Not dasCdx Is Nothing Then
                ' davCdx becomes the default view of the filled "tblGrid" table.
                davCdx = New DataView
                'Llenamos la vista con lo generado en el dataset 
                davCdx = dasCdx.Tables("tblGrid").DefaultView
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

    'Calcula el total de la factura
    Private Sub calcula_total()
        ' Total is the subtotal plus IVA minus both withholdings, e.g. 1000.00 + 160.00 − 100.00 −
        ' 106.67 = 953.33.
        decTotal = decSubtotal + decIva - decIsrRet - decIvaRet
        ' "#,##0.00" adds thousands grouping and two decimals, so 1234.5 shows as 1,234.50 with
        ' the current culture's separators.
        lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
        lblIva.Text = Format(decIva, "#,##0.00").ToString
        lblIsrRet.Text = Format(decIsrRet, "#,##0.00").ToString
        lblIvaRet.Text = Format(decIvaRet, "#,##0.00").ToString
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString
    End Sub

    'Menu Cancelar factura
    Private Sub Proceso_CancelarFactura()
        ' Message 1 is the Yes/No confirmation; its result lands in Respuesta.
        intMensaje = 1
        Call Exhibe_mensaje()
        bolBaja = False
        If Respuesta = MsgBoxResult.Yes Then
            Try
                ' The invoice row is kept. Its RFC becomes ZFACTURA, the amount columns become 0
                ' (CDec("0") concatenates as 0), and the status becomes '0'. Only @Factura is a
                ' parameter, and Actualiza_datos adds it.
                strFacturas = "UPDATE RfcFacturas SET RfcFacturas_Rfc = " & PreparaStr(strZfac) & " ,RfcFacturas_Subtotal = " & CDec(strCero) & " ,RfcFacturas_Iva = " & CDec(strCero) & " ,RfcFacturas_Propina = " & CDec(strCero) & " ,RfcFacturas_RetIva = " & CDec(strCero) & " ,RfcFacturas_RetIsr = " & CDec(strCero) & " ,RfcFacturas_StatusFac = " & PreparaStr(strCero) & " WHERE RfcFacturas_Factura = @Factura"
                dapFacturas.UpdateCommand = New SqlCommand(strFacturas, cnnBDRFC)
                strDatos = strFacturas
                ' Actualiza_datos runs whatever statement is in strDatos, so strDatos must be set
                ' right before each call.
                Call Actualiza_datos()
                dapFacturas.Dispose()
                ' Runs only if the invoice update did not throw, because Actualiza_datos rethrows.
                ' A failure in either update skips setting bolBaja.
                Call Proceso_CancelarCardex()
                bolBaja = True
                Beep()
            Catch ex As Exception
                ' Reports through the VB Err object, which the caught exception has filled in.
                MessageBox.Show("Error al borrar cliente: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapFacturas.Dispose()
            End Try
        End If
    End Sub

    Private Sub Proceso_CancelarCardex()
        Try
            ' Gives every cardex row of this invoice the same status "0" that the invoice
            ' received.
            strCdx = "UPDATE RfcCardex SET RfcCardex_StatusFac = " & PreparaStr(strCero) & " WHERE RfcCardex_Factura = @Factura"
            dapCdx.UpdateCommand = New SqlCommand(strCdx, cnnBDRFC)
            strDatos = strCdx
            Call Actualiza_datos()
            dapCdx.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Rethrows so Proceso_CancelarFactura skips setting bolBaja after a failed cardex
            ' update.
            Throw
        Finally
            dapCdx.Dispose()
        End Try
    End Sub

    'Mensajes
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1      '=Cancelar
                ' Builds the confirmation from the loaded invoice: its number, the first 10
                ' characters of the date label, and the client's RFC and name.
                Respuesta = MessageBox.Show("Desea cancelar la factura?" & Chr(13) & Chr(13) & "Factura: " & txtFactura.Text & "  " & Mid(lblFecha.Text, 1, 10) & Chr(13) & "Cliente: " & lblRfc.Text.Trim & "  " & lblNombre.Text.Trim & Chr(13) & "Aviso: Una vez cancelada, ya no podrá recuperarla.", "Cuidado!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            Case 2      '=Registro relacionado
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
    End Sub
    Private Sub Actualiza_datos()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.Parameters.AddWithValue("@Factura", PreparaValor(txtFactura.Text))
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

End Class
