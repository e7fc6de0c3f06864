' Looks up an invoice by number, shows its customer, city, amounts and cardex rows, and lets the
' user reprint or cancel it. A lookup starts when txtFactura or the detail dialog sets
' modStrFactura. Proceso_consultarFacturas then validates it and calls Leer_Factura, which chains
' into Leer_Rfc and Leer_Ciudad. Exhibe_grid and Calcula_total then fill the grid and the totals.
' Cancelling asks for confirmation, rewrites the invoice row with zero amounts and status "0",
' then sets its cardex rows to status "0" through Actualiza_datos. The reads and the totals share
' form-level state: strStatusFac, bolExisteRegistro and the decimal amounts.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Public Class frmRfc_CancelarFacturaHM
    Inherits System.Windows.Forms.Form
    '------------------------------------------------------------------------------------------------------------------------------------
    Dim frmFacturasDetalle As New CydaVik.frmRfc_FacturasDetalle
    Dim frmImpFactura As New CydaVik.frmRfc_ImpReportes
    Dim claExhibeLogo As New CydaVik.claseExhibeLogo
    '------------------------------------------------------------------------------------------------------------------------------------
    'Conexiones a base de datos
    Dim cnnBDRFC As New System.Data.SqlClient.SqlConnection                                        'Facturas
    Dim cnnBDRFCrfc As New System.Data.SqlClient.SqlConnection                                     'Rfc
    Dim cnnBDRFCciudad As New System.Data.SqlClient.SqlConnection                                  'Ciudades
    Dim cnnBDRFCcdx As New System.Data.SqlClient.SqlConnection                                     'Cardex
    '------------------------------------------------------------------------------------------------------------------------------------
    'Areas de datos
    'Facturas
    Dim dapFacturas As New SqlDataAdapter                       'Selecciona, inserta, actualiza, elimina
    Dim cmdFacturas As New SqlCommand
    Dim darFacturas As SqlDataReader
    Dim strFacturas As String
    '------------------------------------------------------------------------------------------------------------------------------------
    'Lee Datos
    Dim strDatos As String
    Dim cmdDatos As New SqlCommand
    '------------------------------------------------------------------------------------------------------------------------------------
    'Clientes
    Dim dapClientes As New SqlDataAdapter                       'Selecciona, inserta, actualiza, elimina
    Dim cmdClientes As New SqlCommand
    Dim darClientes As SqlDataReader
    Dim strClientes As String
    '------------------------------------------------------------------------------------------------------------------------------------
    'Ciudades
    Dim dapCiudades As New SqlDataAdapter                       'Selecciona, inserta, actualiza, elimina
    Dim cmdCiudades As New SqlCommand
    Dim darCiudades As SqlDataReader
    Dim strCiudades As String
    '------------------------------------------------------------------------------------------------------------------------------------
    'Cardex
    Dim dapCdx As New SqlDataAdapter
    Dim cmdCdx As New SqlCommand
    Dim dasCdx As New DataSet
    Dim davCdx As New DataView
    Dim darCdx As SqlDataReader
    Dim strCdx As String
    'Definir indice
    Dim intI, intJ As Integer
    ''' <summary>
    ''' -1 means no grid row is current.
    ''' </summary>
    Dim intRenglon As Integer = -1
    'Ordena grid
    Dim intCol As Integer = -1
    Dim intColAnt As Integer = -1
    Dim strColSort As String
    Dim bolExisteRegistro As Boolean
    Dim strClaveCiudad As String
    ''' <summary>
    ''' Filled by Leer_Factura and read by Calcula_total, so a lookup must run before the totals are
    ''' computed.
    ''' </summary>
    Dim decSubtotal, decIva, decTotal, decIsrRet, decIvaRet As Decimal
    Dim intReg As Integer
    Dim intMensaje As Integer
    ''' <summary>
    ''' Late-bound Object that receives the DialogResult from the confirmation box in
    ''' Exhibe_mensaje.
    ''' </summary>
    Dim Respuesta
    ''' <summary>
    ''' Written as the RFC of an invoice when it is cancelled.
    ''' </summary>
    Dim strZfac As String = "ZFACTURA"
    Dim strCero As String = "0"
    ''' <summary>
    ''' Status column of the current invoice. The code treats "1" as active and printable, and
    ''' cancellation writes "0".
    ''' </summary>
    Dim strStatusFac As String
    ''' <summary>
    ''' Set to True only when both cancellation updates complete, so the toolbar handler logs and
    ''' confirms only a finished cancellation.
    ''' </summary>
    Dim bolBaja As Boolean
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Loads the logo image, then resets every field and disables the action buttons until an
    ''' invoice is loaded.
    ''' </summary>
    Private Sub frmRfc_CancelarFacturaHM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Exhibe logo
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        Proceso_inicializar()

    End Sub

    ''' <summary>
    ''' Toolbar buttons are matched by index. Indexes 4, 6 and 8 are the same buttons that
    ''' Proceso_inicializar disables and a successful lookup enables.
    ''' </summary>
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 1                                  ' Consultas
                Proceso_consultarFacturas()
            ' modRep is set before the dialog opens so the report form reads it. strTipo and
            ' strActividad are filled afterwards for Registra_seguridad.
            Case 4                                  ' Imprimir
                modRep = 11
                frmImpFactura.ShowDialog()
                strTipo = "R"
                strActividad = "Reporte: Reimpresión factura " & Me.txtFactura.Text.Trim & " " & Me.lblFecha.Text.Trim & " " & lblRfc.Text.Trim & " " & lblNombre.Text.Trim
                Registra_seguridad()
            ' Proceso_cancelar clears the form and returns focus to txtFactura.
            Case 6                                  ' Cancelar
                Proceso_cancelar()
            Case 8                                  'Baja
                Proceso_CancelarFactura()
                If bolBaja = True Then
                    strTipo = "B"
                    strActividad = "Baja: Cancelación factura " & Me.txtFactura.Text.Trim & " " & Me.lblFecha.Text.Trim & " " & lblRfc.Text.Trim & " " & lblNombre.Text.Trim
                    Registra_seguridad()
                    MessageBox.Show("Factura " & Me.txtFactura.Text & " cancelada...", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                ' Runs whether or not the cancellation went through, so the form always returns to
                ' its empty state.
                Proceso_cancelar()
        End Select
    End Sub
    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        Orden_grid()
    End Sub
    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If

    End Sub
    ''' <summary>
    ''' Highlights the whole current row whenever the current cell moves. The -1 check skips an
    ''' empty grid.
    ''' </summary>
    Private Sub grdCdx_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.CurrentCellChanged
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub


    ''' <summary>
    ''' Down or Enter copies the typed text into modStrFactura, which drives the lookup.
    ''' </summary>
    Private Sub txtFactura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFactura.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            modStrFactura = txtFactura.Text
            Proceso_consultarFacturas()
            txtFactura.Focus()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' After the detail dialog closes, the lookup runs again with whatever modStrFactura then
    ''' holds.
    ''' </summary>
    Private Sub cmnuConsultarFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuConsultarFactura.Click
        frmFacturasDetalle.ShowDialog()
        Proceso_consultarFacturas()


    End Sub
    Private Sub Proceso_cancelar()          ' Excepto nuevos

        Proceso_inicializar()
        txtFactura.Focus()

    End Sub
    ''' <summary>
    ''' Disables reprint, cancel and delete, reopens txtFactura and blanks every label.
    ''' </summary>
    Private Sub Proceso_inicializar()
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
        ' The grid is bound to this DataSet's table view, so clearing it also empties the grid.
        dasCdx.Clear()

    End Sub

    ''' <summary>
    ''' An empty modStrFactura only returns focus. Otherwise the text must convert with CInt, so
    ''' "0042" gives modFactura 42, while "abc" throws and shows the numeric error. The query itself
    ''' binds the text, not modFactura.
    ''' </summary>
    Private Sub Proceso_consultarFacturas()
        If modStrFactura = "" Then
            txtFactura.Focus()                                  'Si el contenido es vacio
        Else
            Try
                modFactura = CInt(modStrFactura)
            Catch excepcion As Exception
                MessageBox.Show("La factura debe ser numérica", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtFactura.Focus()
                Exit Sub
            End Try
            ' Locks the number and enables the action buttons before the read. If the invoice is
            ' missing or cancelled, Proceso_cancelar turns them off again.
            txtFactura.Text = modStrFactura
            txtFactura.Enabled = False
            tbaPrincipal.Buttons(4).Enabled = True
            tbaPrincipal.Buttons(6).Enabled = True
            tbaPrincipal.Buttons(8).Enabled = True
            Leer_Factura()
            ' strStatusFac keeps its value from an earlier lookup when no row is found. Testing
            ' Not bolExisteRegistro sends a missing invoice to the "does not exist" branch instead
            ' of the "cancelled" one.
            If strStatusFac = "1" Or Not bolExisteRegistro Then
                If bolExisteRegistro Then
                    Exhibe_grid()
                    Calcula_total()
                Else
                    MessageBox.Show("La Factura no existe", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Proceso_cancelar()
                End If
            Else
                MessageBox.Show("La factura está cancelada" & Chr(13) & "No puede reimprimir una factura cancelada", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Proceso_cancelar()
            End If
        End If
        txtFactura.Focus()

    End Sub

    ''' <summary>
    ''' Reads at most one invoice row by number and copies its fields into labels and decimal
    ''' fields. bolExisteRegistro is reset first, so it is True only after a row was read.
    ''' </summary>
    Private Sub Leer_Factura()
        Try
            bolExisteRegistro = False
            ' The ConnectionString is reassigned before each Open because every method ends by
            ' disposing this shared connection.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            'Hacer un Select a la tabla de facturas.
            strFacturas = "SELECT * FROM RfcFacturas WHERE RfcFacturas_Factura = @Factura"
            cmdFacturas = New SqlCommand(strFacturas, cnnBDRFC)
            ' Binds the trimmed text. A blank value becomes DBNull, and under default ANSI null
            ' handling "= NULL" matches no row.
            PreparaParametro(cmdFacturas, "@Factura", txtFactura.Text)
            dapFacturas.SelectCommand = New SqlCommand(strFacturas, cnnBDRFC)
            darFacturas = cmdFacturas.ExecuteReader()
            If darFacturas.HasRows Then
                If darFacturas.Read() Then
                    ' Columns are read by ordinal: 1 RFC, 2 date, 3 subtotal, 4 IVA, 6 retained
                    ' IVA, 7 retained ISR, 9 status, 10 reference. A change in the table's column
                    ' order would shift these reads.
                    lblFecha.Text = darFacturas.GetDateTime(2).Date.ToString
                    lblReferencia.Text = darFacturas.GetInt32(10).ToString
                    lblRfc.Text = darFacturas.GetString(1).Trim
                    decSubtotal = darFacturas.GetDecimal(3)
                    decIva = darFacturas.GetDecimal(4)
                    decIsrRet = darFacturas.GetDecimal(7)
                    decIvaRet = darFacturas.GetDecimal(6)
                    strStatusFac = darFacturas.GetString(9).Trim
                    ' Runs while darFacturas is still open, which is why Leer_Rfc uses its own
                    ' connection.
                    Leer_Rfc()
                    bolExisteRegistro = True
                End If
            Else
            End If

        Catch excepcion As Exception
            MessageBox.Show(excepcion.Message.ToString())
        Finally
            cmdFacturas.Dispose()
            dapFacturas.Dispose()
            ' The reader is null if Open or ExecuteReader failed, so Close is guarded.
            If darFacturas IsNot Nothing Then
                darFacturas.Close()
            End If
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Builds an SQL literal by hand. A blank value returns the text NULL. Otherwise single quotes
    ''' are doubled and the result is trimmed and quoted, so "0" becomes '0' and "ZFACTURA" becomes
    ''' 'ZFACTURA'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        PreparaStr = "NULL"
        If strValor.Trim = "" Then
            Exit Function
        End If
        strValor = Replace(strValor, "'", "''")
        PreparaStr = "'" & strValor.Trim & "'"

    End Function

    ''' <summary>
    ''' Adds a named parameter with the trimmed value, or DBNull when the value is blank or only
    ''' spaces.
    ''' </summary>
    Private Sub PreparaParametro(ByVal cmdParametro As SqlCommand, ByVal strNombre As String, ByVal strValor As String)
        If strValor.Trim = "" Then
            cmdParametro.Parameters.AddWithValue(strNombre, DBNull.Value)
        Else
            cmdParametro.Parameters.AddWithValue(strNombre, strValor.Trim)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the customer by the RFC shown in lblRfc. An active invoice (status "1") fills the
    ''' name, address, colony and city. Any other status fills only the name.
    ''' </summary>
    Private Sub Leer_Rfc()
        Try
            cnnBDRFCrfc.ConnectionString = modstrcnnBDRFC
            cnnBDRFCrfc.Open()
            'Hacer un Select a la tabla de clientes.
            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = @ClaveRfc"
            cmdClientes = New SqlCommand(strClientes, cnnBDRFCrfc)
            PreparaParametro(cmdClientes, "@ClaveRfc", lblRfc.Text)
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFCrfc)
            darClientes = cmdClientes.ExecuteReader()
            If darClientes.HasRows Then
                If darClientes.Read() Then
                    If strStatusFac = "1" Then
                        lblNombre.Text = darClientes.GetString(2).Trim
                        lblDireccion.Text = darClientes.GetString(3).Trim
                        lblColonia.Text = darClientes.GetString(4).Trim
                        ' lblCiudad first shows the city key. Leer_Ciudad replaces it with the
                        ' city name only when the key is found.
                        lblCiudad.Text = darClientes.GetString(8).Trim
                        strClaveCiudad = darClientes.GetString(8).Trim
                        Leer_Ciudad()
                    Else
                        lblNombre.Text = darClientes.GetString(2).Trim
                    End If
                End If
            Else

            End If
        Catch excepcion As Exception
            MessageBox.Show(excepcion.Message.ToString())
        Finally
            cmdClientes.Dispose()
            dapClientes.Dispose()
            darClientes.Close()
            cnnBDRFCrfc.Close()
            cnnBDRFCrfc.Dispose()

        End Try

    End Sub
    ''' <summary>
    ''' Resolves strClaveCiudad to the city name held in column 1. If no row matches, lblCiudad
    ''' keeps the key.
    ''' </summary>
    Private Sub Leer_Ciudad()
        Try
            cnnBDRFCciudad.ConnectionString = modstrcnnBDRFC
            cnnBDRFCciudad.Open()
            'Hacer un Select a la tabla de ciudades.
            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = @ClaveCiudad"
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRFCciudad)
            PreparaParametro(cmdCiudades, "@ClaveCiudad", strClaveCiudad)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRFCciudad)
            darCiudades = cmdCiudades.ExecuteReader()
            If darCiudades.HasRows Then
                If darCiudades.Read() Then
                    lblCiudad.Text = darCiudades.GetString(1).Trim
                End If
            Else

            End If

        Catch excepcion As Exception
            MessageBox.Show(excepcion.Message.ToString())
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            darCiudades.Close()
            cnnBDRFCciudad.Close()
            cnnBDRFCciudad.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Fills a fresh DataSet from the cardex view for this invoice and binds its DefaultView to the
    ''' grid. davCdx keeps that view for the row count in Calcula_total.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDRFCcdx.ConnectionString = modstrcnnBDRFC
            cnnBDRFCcdx.Open()
            strCdx = "SELECT * FROM vwRfcCardex WHERE aFactura = @Factura"
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFCcdx)
            ' Uses modStrFactura, which Proceso_consultarFacturas has just copied into txtFactura,
            ' so both hold the same number.
            PreparaParametro(dapCdx.SelectCommand, "@Factura", modStrFactura)
            dasCdx = New DataSet()
            dapCdx.Fill(dasCdx, "tblGrid")

            If Not dasCdx Is Nothing Then
                davCdx = New DataView()
                davCdx = dasCdx.Tables("tblGrid").DefaultView
                grdCdx.DataSource = davCdx
                ' Selects the first row only when the grid has a current row, which means the
                ' query returned at least one row.
                If Not grdCdx.CurrentRowIndex = -1 Then
                    grdCdx.Select(0)
                End If
            End If
        Catch excepcion As Exception
            MessageBox.Show(excepcion.Message.ToString())
            Exit Try
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFCcdx.Close()
            cnnBDRFCcdx.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Handles clicks on a column header. The first header click, or a click on a new column, sorts
    ''' ascending. Repeat clicks on the same column toggle: col 2 gives Asc, col 2 again gives Desc,
    ''' col 2 a third time gives Asc, then col 3 gives Asc. The result goes into modStrSort, not
    ''' into the view.
    ''' </summary>
    Private Sub Orden_grid()
        Dim strPunto As Point
        Dim hiOrden As DataGrid.HitTestInfo
        strPunto = grdCdx.PointToClient(Cursor.Position)
        hiOrden = grdCdx.HitTest(strPunto)
        ' Clicks on cells fall through to the row reselection below without changing the sort.
        If hiOrden.Type = DataGrid.HitTestType.ColumnHeader Then
            intColAnt = intCol
            intCol = hiOrden.Column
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

            intCol = hiOrden.Column
            ' Reads the column name from the first table style, so grdCdx must have at least one
            ' TableStyle. The result looks like "MappingName Desc".
            modStrSort = grdCdx.TableStyles(0).GridColumnStyles(intCol).MappingName _
                        & " " & strColSort
        End If
        intRenglon = grdCdx.CurrentRowIndex
        If intRenglon <> -1 Then
            grdCdx.Select(intRenglon)
        End If
    End Sub
    ''' <summary>
    ''' Computes the invoice total and shows all amounts in the "#,##0.00" format, for example
    ''' 1,234.5 shown as 1,234.50.
    ''' </summary>
    Private Sub Calcula_total()
        ' Retentions are subtracted: 1000.00 + 160.00 - 100.00 - 106.67 = 953.33.
        decTotal = decSubtotal + decIva - decIsrRet - decIvaRet
        lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
        lblIva.Text = Format(decIva, "#,##0.00").ToString
        lblIsrRet.Text = Format(decIsrRet, "#,##0.00").ToString
        lblIvaRet.Text = Format(decIvaRet, "#,##0.00").ToString
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString
        ' Counts the rows of the view that Exhibe_grid bound, so Exhibe_grid must run first.
        lblReg.Text = davCdx.Count.ToString
        If Not grdCdx.CurrentRowIndex = -1 Then
            grdCdx.CurrentRowIndex = 0
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then rewrites the invoice row and afterwards its cardex rows. bolBaja
    ''' is set only after both updates succeed. If the cardex step throws, the invoice update has
    ''' already run and bolBaja stays False.
    ''' </summary>
    Private Sub Proceso_CancelarFactura()
        intMensaje = 1
        Exhibe_mensaje()
        bolBaja = False
        ' DialogResult.Yes and vbYes share the value 6, so the late-bound comparison matches a Yes
        ' answer.
        If Respuesta = vbYes Then
            Try
                ' The amounts are concatenated as the text 0, and the RFC and status are quoted
                ' literals. Only the invoice number is a parameter, and Actualiza_datos binds it
                ' from txtFactura.
                strFacturas = "UPDATE RfcFacturas SET RfcFacturas_Rfc = " & PreparaStr(strZfac) _
                       & " ,RfcFacturas_Subtotal = " & CDec(strCero) _
                       & " ,RfcFacturas_Iva = " & CDec(strCero) _
                       & " ,RfcFacturas_Propina = " & CDec(strCero) _
                       & " ,RfcFacturas_RetIva = " & CDec(strCero) _
                       & " ,RfcFacturas_RetIsr = " & CDec(strCero) _
                       & " ,RfcFacturas_StatusFac = " & PreparaStr(strCero) _
                       & " WHERE RfcFacturas_Factura = @Factura"
                dapFacturas.UpdateCommand = New SqlCommand(strFacturas, cnnBDRFC)
                strDatos = strFacturas
                ' The SQL text reaches Actualiza_datos through strDatos, which executes it.
                Actualiza_datos()
                dapFacturas.Dispose()
                ' Runs after the invoice update. It rethrows on error, so this method's catch
                ' shows the error and skips setting bolBaja.
                Proceso_CancelarCardex()
                bolBaja = True
                Beep()
            Catch excepcion As Exception
                MessageBox.Show("Error al borrar cliente: " _
                                & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapFacturas.Dispose()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Sets the status of every cardex row of the invoice to '0', using the same strDatos path as
    ''' the invoice update.
    ''' </summary>
    Private Sub Proceso_CancelarCardex()
        Try
            strCdx = "UPDATE RfcCardex SET RfcCardex_StatusFac = " & PreparaStr(strCero) _
                               & " WHERE RfcCardex_Factura = @Factura"
            dapCdx.UpdateCommand = New SqlCommand(strCdx, cnnBDRFC)
            strDatos = strCdx
            Actualiza_datos()
            dapCdx.Dispose()
        Catch excepcion As Exception
            MessageBox.Show(excepcion.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        Finally
            dapCdx.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Case 1 stores the Yes/No answer in Respuesta for Proceso_CancelarFactura. Case 2 only shows
    ''' a warning. The date is cut to its first 10 characters.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea cancelar la factura?" & Chr(13) & Chr(13) _
                                             & "Factura: " & txtFactura.Text & "  " & Mid(lblFecha.Text, 1, 10) _
                                             & Chr(13) & "Cliente: " & lblRfc.Text.Trim & "  " & lblNombre.Text.Trim _
                                             & Chr(13) & "Aviso: Una vez cancelada, ya no podrá recuperarla." _
                                             , "Cuidado!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Select

    End Sub
    Private Sub Actualiza_datos()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            ' Binds the trimmed invoice number. If txtFactura is blank, DBNull matches no rows, so
            ' nothing is updated.
            PreparaParametro(cmdDatos, "@Factura", txtFactura.Text)
            cmdDatos.ExecuteNonQuery()
        Catch excepcion As Exception
            MessageBox.Show(excepcion.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Rethrows after showing the message so the caller's catch runs too. The user
            ' therefore sees two error boxes for one failure.
            Throw
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
End Class
