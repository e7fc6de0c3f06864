' Issues a fee invoice with a single concept line. The user picks a client by key or from the
' catalog, which loads the client, city and IVA rate. The user then picks a concept, a quantity
' and possibly a unit price, and Calcula_total turns the line's extension into subtotal, IVA,
' withholdings and total. Proceso_imprimir writes the invoice header with Grabar_factura, taking
' folio and reference numbers from stored procedures. It then writes the concept line with
' Grabar_cardex, reloads the saved invoice from a view and shows the report form. The steps share
' form-level fields such as strPersona, strPorcIva and the dec* amounts, and module-level mod*
' settings, so Leer_Rfc must run before Calcula_total.
Imports System.Data.SqlClient
Partial Public Class frmRfc_FacturaHonAut

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier Inicialización después de la llamada a InitializeComponent()

    End Sub

#Region "Cuadro de control"

#Region "Declaración-variables"

    ''' <summary>
    ''' Helper objects and child forms are created once per form instance, so each ShowDialog
    ''' reopens the same dialog object rather than a new one.
    ''' </summary>
    Private claExhibeLogo As New claseExhibeLogo
    Private claImpTxt As New claseImporteAtexto
    Private frmAltaClientes As New FrmRfc_AltaClientes
    Private frmCatalogoconceptos As New frmRfc_CatalogoConceptos
    Private frmAltaConceptos As New FrmRfc_AltaConceptos
    Private frmImpFactura As New frmRfc_ImpReportes

    ''' <summary>
    ''' Separate connections exist because Leer_Ciudad and Leer_Iva run while Leer_Rfc still holds
    ''' an open reader on cnnBDRFC, and a connection cannot serve a second command while its reader
    ''' is open.
    ''' </summary>
    Dim cnnBDRFC As New SqlConnection
    Dim cnnBDRFCciudad As New SqlConnection
    Dim cnnBDRFCiva As New SqlConnection
    Dim cnnBDRFCfolio As New SqlConnection
    Dim cnnBDRFCRef As New SqlConnection
    Dim cnnBDRFCfactura As New SqlConnection

    Dim dapClientes As New SqlDataAdapter
    Dim cmdClientes As New SqlCommand
    Dim darClientes As SqlDataReader
    Dim strClientes As String

    Dim dapCiudades As New SqlDataAdapter
    Dim cmdCiudades As New SqlCommand
    Dim darCiudades As SqlDataReader
    Dim strCiudades As String

    Dim dapIvas As New SqlDataAdapter
    Dim cmdIvas As New SqlCommand
    Dim darIvas As SqlDataReader
    Dim strIvas As String

    Dim dapParametros As New SqlDataAdapter
    Dim cmdParametros As New SqlCommand
    Dim darParametros As SqlDataReader
    Dim strParametros As String

    Dim dapFacturas As New SqlDataAdapter
    Dim dasFacturas As New DataSet
    Dim cmdFacturas As New SqlCommand
    Dim strFacturas As String
    '** factura
    Dim dapFactura As New SqlDataAdapter
    Dim cmdFactura As New SqlCommand
    Dim dasFactura As New DataSet
    Dim davFactura As New DataView
    Dim darFactura As SqlDataReader
    Dim strFactura As String

    Dim dapCardex As New SqlDataAdapter
    Dim dasCardex As New DataSet
    Dim cmdCardex As New SqlCommand
    Dim strCardex As String
    Dim davCardex As New DataView
    Dim datCardex As New DataTable

    Dim dapCdx As New SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlCommand
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim datCdx As New DataTable

    Dim dapConceptos As New SqlDataAdapter
    Dim cmdConceptos As New SqlCommand
    Dim strConceptos As String
    Dim darConceptos As SqlDataReader
    Dim strClave As String
    Dim strDescripcion As String
    Dim strDatos As String
    Dim cmdDatos As New SqlCommand

    ''' <summary>
    ''' Stored procedure whose scalar result Genera_folio takes as the new invoice number.
    ''' </summary>
    Dim strIncFolio As String = "EXEC dbo.FolioRfc"
    Dim cmdFolio As New SqlCommand
    Dim strFolio As String
    Dim intFolio As Integer

    ''' <summary>
    ''' Stored procedure whose scalar result Genera_referencia takes as the new reference number.
    ''' </summary>
    Dim strIncRef As String = "EXEC dbo.FolioRef"
    Dim cmdRef As New SqlCommand
    Dim strRef As String
    Dim intRef As Integer

    ''' <summary>
    ''' Shared by every Leer_* lookup. Each one resets it to False first, so it reflects only the
    ''' most recent lookup, which is why Leer_Rfc sets it after its nested city and IVA reads.
    ''' </summary>
    Dim bolExisteRegistro As Boolean

    ''' <summary>
    ''' Set by Genera_folio, Actualiza_Datos and Grabar_factura on failure; Proceso_imprimir checks
    ''' it to stop before the concept line is written.
    ''' </summary>
    Dim bolError As Boolean
    ''' <summary>
    ''' Result of the last Proceso_claveConcepto run; the key handlers and
    ''' Proceso_consultarConceptos read it to decide where focus goes.
    ''' </summary>
    Dim bolErrorConcepto As Boolean
    Dim strTemporal As String
    Dim strClaveParametros As String
    Dim intMensaje As Integer
    Dim intI As Integer
    Dim respuesta As Object
    ''' <summary>
    ''' Eleven slots (0 to 10); Msg_Error fills 0 to 9.
    ''' </summary>
    Dim MsgErr(10) As String

    Dim bolNuevaFactura As Boolean
    Dim bolNuevoCardex As Boolean
    Dim strConsecutivo As String

    Dim strClaveIva As String
    Dim strPorcIva As String
    Dim intReg, maxReg As Integer

    Dim decSubtotal As Decimal
    Dim decIva As Decimal
    Dim decTotal As Decimal
    Dim decExtension As Decimal
    Dim decPorcIva As Decimal
    Dim decCantidad As Decimal
    Dim decUnitario As Decimal
    ''' <summary>
    ''' Always zero in this form and written as-is into the invoice row; the two withholdings are
    ''' recomputed by Calcula_total.
    ''' </summary>
    Dim decPropina As Decimal = 0
    Dim decRetIsr As Decimal = 0
    Dim decRetIva As Decimal = 0
    Dim intImpFac As Integer
    Dim intImpRep As Integer
    ''' <summary>
    ''' Status written into both the invoice header and its concept line.
    ''' </summary>
    Dim strStatusFactura As String = "1"
    Dim decConsumoAnual As Decimal
    Dim strMes, strAno, strAnoOpe, strFecha, strFechaG As String

    Dim strPersona As String
    Dim claRegSeg As New claseRegistraSeguridad

#End Region

#End Region

#Region "Propiedades-Form"

    ''' <summary>
    ''' Shows the logo, resets lookup keys, prepares the form and then refuses to run outside the
    ''' configured billing month. Otherwise it constrains the invoice date and shows the system-wide
    ''' flags read-only.
    ''' </summary>
    Private Sub frmRfc_FacturaHonAut_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo

        ' Catalog dialogs report their choice through these module fields, so they start empty for
        ' this form.
        modClaveRfc = ""
        modClaveCiudad = ""
        modClaveIva = ""
        ' Key of the parameters row that Leer_FacturaReferencia reads for the last folio and
        ' reference.
        strClaveParametros = "0001"


        Proceso_inicializar()

        txtClaveRfc.Enabled = True
        txtClaveRfc.Focus()

        ' Two-digit month, e.g. March gives "03". The comparison below is a string comparison, so
        ' modMesOpe must use the same two-digit form ("3" would not match).
        strMes = Microsoft.VisualBasic.Format(Today.Month, "00").ToString
        strAno = Today.Year
        ' Four characters starting at position 14 of the database name string.
        strAnoOpe = Mid(modstrBDRFC, 14, 4)
        If strMes <> modMesOpe Then
            MessageBox.Show("Mes fuera de período de facturación" & Chr(13) & _
                           "El mes actual de facturación es " & modMesOpe & Chr(13) & _
                           "No se permite facturar", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Else

            ' Today's day and month with modAno as the year.
            dtpFecha.Value = DateSerial(CInt(modAno), Today.Month, Today.Day)
            ' Limits the picker to the working year modAno. DateSerial above rolls an invalid day
            ' forward, so a February 29 in a non-leap modAno becomes March 1.
            dtpFecha.MinDate = New Date(modAno, 1, 1)
            dtpFecha.MaxDate = New Date(modAno, 12, 31)
            ' Only when modFechaFac is "1" may the user change the invoice date.
            If modFechaFac = "1" Then
                dtpFecha.Enabled = True
            Else
                dtpFecha.Enabled = False
            End If
            cmbSistema.SelectedIndex = modTipoSistema
            cmbSistema.Enabled = False
            '*
            Leer_FacturaReferencia()
            '*
            chkFacturas.CheckState = modExhibeFactura
            chkFacturas.Enabled = False

            chkIva.CheckState = modIvaIncluido
            chkIva.Enabled = False

            lblVersion.Text = modVersionFactura


        End If

    End Sub
    ''' <summary>
    ''' Puts the form back into client-entry state. It runs on load, on cancel and after every save
    ''' (Grabar_cardex calls Proceso_cancelar), and it reloads the grid view that Valida_MaxConcepto
    ''' counts.
    ''' </summary>
    Private Sub Proceso_inicializar()

        Inicializar_camposTxt()

        Carga_FormatoGrid()

        ActivarInactivar_camposCliente(True)
        ActivarInactivar_Imprimir(False)
        ActivarInactivar_Cancelar(False)
        ActivarInactivar_camposFactura(False)
        ActivarInactivar_CantidadUnitario(False)

        ' Fills MsgErr before any validator uses it.
        Msg_Error()

        txtDescripcion.Text = ""
        cmbTipo.Enabled = True
        cmbTipo.Visible = False

        btnBorrar.Visible = False
        btnModificar.Visible = False


    End Sub
    ''' <summary>
    ''' Fills tblGrid from vwRfcCardex with the rows matching the fixed key, and exposes them
    ''' through davCardex. Valida_MaxConcepto compares that row count with the per-invoice limit.
    ''' </summary>
    Private Sub Carga_FormatoGrid()

        Try

            ' Clearing first keeps rows from piling up when the form is reset several times.
            dasCardex.Clear()

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strCardex = "SELECT * FROM vwRfcCardex WHERE aClave='AAAA'"

            dapCardex.SelectCommand = New SqlClient.SqlCommand(strCardex, cnnBDRFC)
            dapCardex.Fill(dasCardex, "tblGrid")

            davCardex = New DataView
            davCardex = dasCardex.Tables("tblGrid").DefaultView
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCardex.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Clears the fields when the form closes and releases the main connection.
    ''' </summary>
    Private Sub frmRfc_FacturaStandard_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Inicializar_camposTxt()
        txtClaveRfc.Focus()
        cnnBDRFC.Close()
        Me.Close()

    End Sub
    ''' <summary>
    ''' The button positions used here must stay in step with the indices that the
    ''' ActivarInactivar_* routines enable and disable.
    ''' </summary>
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick

        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 1 ' consultar clientes
                Proceso_consultarClientes()
            Case 3 ' Alta de clientes
                frmAltaClientes.ShowDialog()
                txtClaveRfc.Focus()
            Case 5 ' consultar conceptos
                Proceso_consultarConceptos()
            Case 7 ' alta de conceptos
                frmAltaConceptos.ShowDialog()
                txtClaveConcepto.Focus()
            Case 15 ' Imprimir factura
                ' Proceso_imprimir sets the same report number again before showing the report.
                modRep = 10
                Proceso_imprimir()
            Case 17 ' Cancelar
                Proceso_cancelar()
            Case 10
                Inicializar_camposTxt()
                txtClaveRfc.Focus()
                cnnBDRFC.Close()
                Me.Close()

        End Select

    End Sub
    Private Sub mcConsultaClientes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mcConsultaClientes.Click
        Proceso_consultarClientes()
    End Sub
    Private Sub mcAltaClientes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mcAltaClientes.Click
        frmAltaClientes.ShowDialog()
        txtClaveRfc.Focus()
    End Sub
    Private Sub mcConsultaConcepto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mcConsultaConcepto.Click
        Proceso_consultarConceptos()
    End Sub
    Private Sub mcAltaConcepto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mcAltaConcepto.Click
        frmAltaConceptos.ShowDialog()
        txtClaveConcepto.Focus()
    End Sub
    ''' <summary>
    ''' Enter or Down looks up the typed client. The key box is disabled after the call whatever its
    ''' outcome; Proceso_cancelar re-enables it.
    ''' </summary>
    Private Sub txtClaveRfc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClaveRfc.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Proceso_claveCliente()
            txtClaveRfc.Enabled = False
            txtClaveConcepto.Focus()

        End If
    End Sub
    Private Sub txtClaveRfc_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClaveRfc.GotFocus
        txtClaveRfc.Text = Trim(txtClaveRfc.Text)
        txtClaveRfc.SelectAll()
    End Sub
    ''' <summary>
    ''' Looks up the concept as soon as four characters are present. This also fires when code
    ''' assigns the text, as the catalog and the preset manual concept do.
    ''' </summary>
    Private Sub txtClaveConcepto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClaveConcepto.TextChanged
        If Len(txtClaveConcepto.Text) = 4 Then
            Proceso_claveConcepto()
            If bolErrorConcepto = False Then
                txtCantidad.Focus()
            Else
                txtClaveConcepto.Focus()
            End If
        End If
    End Sub
    Private Sub txtClaveConcepto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClaveConcepto.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Proceso_claveConcepto()
            If bolErrorConcepto = False Then
                txtCantidad.Focus()
            Else
                txtClaveConcepto.Focus()
            End If
        End If
    End Sub
    Private Sub txtClaveConcepto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClaveConcepto.GotFocus
        txtClaveConcepto.Text = Trim(txtClaveConcepto.Text)
        txtClaveConcepto.SelectAll()
    End Sub
    ''' <summary>
    ''' Formats the quantity with thousands separators and no decimals, e.g. 1234 becomes "1,234".
    ''' With fixed prices the line is totaled at once; with variable prices focus moves to the unit
    ''' price first.
    ''' </summary>
    Private Sub TxtCantidad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then

            If Valida_Cantidad() = False Then
                Exit Sub
            End If
            txtCantidad.Text = Microsoft.VisualBasic.Format(CDec(txtCantidad.Text), "#,##0")

            If modPrecioUni = "1" Then
                txtUnitario.Focus() ' honorarios con precio unitario variable
            Else
                Proceso_BorraModifica()
                txtClaveConcepto.Focus()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Up or Escape abandons the concept line and returns to an empty, enabled concept key.
    ''' </summary>
    Private Sub TxtCantidad_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyUp

        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCantidad.Text = ""
            lblExtension.Text = ""
            lblExtension.Visible = False
            lblDescripcionConcepto.Text = ""
            txtClaveConcepto.Enabled = True
            txtClaveConcepto.Text = ""
            txtClaveConcepto.Focus()
        End If

    End Sub
    Private Sub TxtCantidad_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.GotFocus
        txtCantidad.Text = Trim(txtCantidad.Text)
        txtCantidad.SelectAll()
    End Sub

    ''' <summary>
    ''' Totals the line with the entered unit price and moves on to the free-text description that
    ''' Valida_Importes requires.
    ''' </summary>
    Private Sub txtUnitario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUnitario.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then

            Proceso_BorraModifica()

            txtDescripcion.Focus()

        End If
    End Sub
    Private Sub txtUnitario_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUnitario.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCantidad.Focus()
        End If
    End Sub
    Private Sub txtUnitario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnitario.GotFocus
        txtUnitario.Text = Trim(txtUnitario.Text)
        txtUnitario.SelectAll()
    End Sub
    ''' <summary>
    ''' Validates key, quantity and price, then sets the hidden extension to quantity times price,
    ''' e.g. 3 × 1,500.00 = 4,500.00. Calcula_total reads the extension back from lblExtension, so
    ''' it must be written first.
    ''' </summary>
    Private Sub Proceso_BorraModifica()

        If Valida_ClaveConcepto() = False Then
            Exit Sub
        End If
        If Valida_Cantidad() = False Then
            Exit Sub
        End If
        If Valida_Unitario() = False Then
            Exit Sub
        End If
        txtUnitario.Text = Microsoft.VisualBasic.Format(CDec(txtUnitario.Text), "#,##0.00")
        lblExtension.Text = CDbl(txtCantidad.Text) * CDbl(txtUnitario.Text)
        lblExtension.Text = Microsoft.VisualBasic.Format(CDec(lblExtension.Text), "#,##0.00")
        lblExtension.Visible = False

        'calcula total
        Calcula_total()

    End Sub
    ''' <summary>
    ''' Clears the concept line and locks quantity and price until a concept is read again.
    ''' </summary>
    Private Sub Inicializa_concepto()

        txtClaveConcepto.Enabled = True
        txtClaveConcepto.Text = ""
        lblDescripcionConcepto.Text = ""
        txtCantidad.Text = ""
        txtUnitario.Text = ""
        lblExtension.Text = ""
        lblExtension.Visible = False
        ActivarInactivar_CantidadUnitario(False)
        btnBorrar.Visible = False
        btnModificar.Visible = False

    End Sub
    ''' <summary>
    ''' Works from the extension and strPorcIva, which Leer_Iva sets. With 16% and IVA included,
    ''' 1,160.00 gives total 1,160, subtotal 1,160/1.16 = 1,000 and IVA 160. Without IVA included, a
    ''' subtotal of 1,000 gives IVA 160. A client whose strPersona is "1" has no withholdings.
    ''' Otherwise, with rates of 10 and 10, each withholding is 100, taken from the subtotal, and
    ''' the total is 1,000 + 160 − 100 − 100 = 960.
    ''' </summary>
    Private Sub Calcula_total()

        decSubtotal = CDec(lblExtension.Text)
        decIva = 0
        decTotal = 0
        decPorcIva = CDec(strPorcIva)

        If modIvaIncluido = "1" Then
            decTotal = decSubtotal
            decSubtotal = decTotal / (1 + (decPorcIva / 100))
            decIva = decTotal - decSubtotal
        Else
            decIva = decSubtotal * (decPorcIva / 100)
        End If

        If strPersona = "1" Then
            decRetIsr = 0
            decRetIva = 0
        Else
            decRetIsr = decSubtotal * moddecIsrRet / 100
            decRetIva = decSubtotal * moddecIvaRet / 100
        End If

        decTotal = decSubtotal + decIva - decRetIsr - decRetIva

        lblSubtotal.Text = Microsoft.VisualBasic.Format(decSubtotal, "#,##0.00").ToString
        lblIva.Text = Microsoft.VisualBasic.Format(decIva, "#,##0.00").ToString
        lblIsrRet.Text = Microsoft.VisualBasic.Format(decRetIsr, "#,##0.00").ToString
        lblIvaRet.Text = Microsoft.VisualBasic.Format(decRetIva, "#,##0.00").ToString
        lblTotal.Text = Microsoft.VisualBasic.Format(decTotal, "#,##0.00").ToString

        ' Printing becomes available only once a total has been computed.
        ActivarInactivar_Imprimir(True)

    End Sub
    ''' <summary>
    ''' Opens the client catalog and, if a key came back, loads that client the same way
    ''' Proceso_claveCliente does, including the annual consumption.
    ''' </summary>
    Private Sub Proceso_consultarClientes()

        Dim frmCliente As New frmRfc_CatalogoClientes
        frmCliente.ShowDialog()
        ' An empty key means the catalog closed without a selection.
        If modClaveRfc = "" Then
            txtClaveRfc.Focus()
        Else

            txtClaveRfc.Text = modClaveRfc
            ActivarInactivar_camposFactura(True)
            Leer_Rfc()
            ActivarInactivar_Cancelar(True)
            ActivarInactivar_camposCliente(False)
            txtClaveRfc.Enabled = False
            Calcula_ConsumoAnual()
            bolNuevaFactura = True
            bolNuevoCardex = True

            ' In manual billing mode the concept is preset from modClaveFacManual with quantity 1,
            ' leaving only the price to enter.
            If modStatusFacturacion = "1" Then
                txtClaveConcepto.Text = modClaveFacManual
                ActivarInactivar_CantidadUnitario(True)
                Leer_Concepto()
                txtClaveConcepto.Enabled = False
                txtCantidad.Text = "1"
                txtUnitario.Focus()
            End If

        End If

        txtClaveConcepto.Focus()

    End Sub
    ''' <summary>
    ''' Opens the concept catalog and loads the chosen concept. Assigning the key text runs the
    ''' TextChanged lookup when it has four characters, and that lookup sets bolErrorConcepto before
    ''' it is tested here.
    ''' </summary>
    Private Sub Proceso_consultarConceptos()

        frmCatalogoconceptos.ShowDialog()

        If modClaveConcepto = "" Then
            txtClaveConcepto.Focus()
        Else
            txtClaveConcepto.Text = modClaveConcepto
            If bolErrorConcepto = False Then
                ActivarInactivar_CantidadUnitario(True)
                Leer_Concepto()
                txtClaveConcepto.Enabled = False
                txtCantidad.Focus()
            Else
                Inicializa_concepto()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Order matters. Validate, round, spell the amount, write the header and stop on error, then
    ''' write the line, reload the saved invoice by folio for the report and refresh the next-number
    ''' preview. Grabar_cardex resets the form, so the reload uses intFolio rather than any field.
    ''' </summary>
    Private Sub Proceso_imprimir()

        If Valida_Importes() = False Then
            Exit Sub
        End If

        ' Rounds to cents before spelling and storing, e.g. 1,159.999 becomes 1,160.00.
        decTotal = Math.Round(decTotal, 2)

        ' The converter receives the amount and currency code and returns the spelled-out text in
        ' Clase_StrImporte.
        claImpTxt.Clase_DblImporte = decTotal
        claImpTxt.Clase_StrImporte = ""
        claImpTxt.Clase_StrMoneda = "P"
        claImpTxt.Clase_ConvierteImporteAtexto()
        modImpTxt = claImpTxt.Clase_StrImporte
        modTotal = decTotal

        Grabar_factura()
        If bolError Then
            Exit Sub
        End If
        Grabar_cardex()
        modStrFactura = intFolio.ToString
        Leer_Factura2()
        modDataView = davFactura
        modRep = 10
        frmImpFactura.ShowDialog()
        Leer_FacturaReferencia()

    End Sub
    ''' <summary>
    ''' Requires a description and nonzero quantity and price, then stores both as decimals for
    ''' Grabar_cardex. Val reads only the leading number, so "1,500.00" counts as 1 and passes,
    ''' while "0.00" fails.
    ''' </summary>
    Private Function Valida_Importes() As Boolean
        If Len(txtDescripcion.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtDescripcion, MsgErr(0))
            txtDescripcion.Focus()
            Return False
        End If
        ErrorProv.SetError(txtDescripcion, "")
        If Val(txtCantidad.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtCantidad, MsgErr(0))
            txtCantidad.Focus()
            Return False
        End If
        ErrorProv.SetError(txtCantidad, "")

        If Val(txtUnitario.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtUnitario, MsgErr(0))
            txtUnitario.Focus()
            Return False
        End If
        ErrorProv.SetError(txtUnitario, "")
        decCantidad = CDec(txtCantidad.Text)
        decUnitario = CDec(txtUnitario.Text)
        Return True
    End Function
    ''' <summary>
    ''' Resets to client entry and reopens the client key.
    ''' </summary>
    Private Sub Proceso_cancelar()
        Proceso_inicializar()
        txtClaveRfc.Enabled = True
        txtClaveRfc.Focus()
    End Sub
    ''' <summary>
    ''' Loads the client row by key and fills the labels from fixed column positions, so it depends
    ''' on the column order of RfcClientes. It then resolves the city name and the IVA rate.
    ''' </summary>
    Private Sub Leer_Rfc()

        Try
            bolExisteRegistro = False

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            ' PreparaStr quotes the key; an empty key becomes NULL, and "= NULL" matches no row,
            ' so the lookup simply finds nothing.
            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = " & PreparaStr(txtClaveRfc.Text.ToString)
            cmdClientes = New SqlClient.SqlCommand(strClientes, cnnBDRFC)

            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFC)
            darClientes = cmdClientes.ExecuteReader
            If darClientes.HasRows AndAlso darClientes.Read Then
                '* carga los datos del cliente
                lblNombre.Text = darClientes.GetString(2).Trim
                lblDireccion.Text = darClientes.GetString(3).Trim
                lblColonia.Text = darClientes.GetString(4).Trim
                ' The label first holds the city key from the client row; Leer_Ciudad reads that
                ' key and replaces it with the city name, so this must come before that call.
                lblCiudad.Text = darClientes.GetString(8).Trim
                ' Client person type; Calcula_total skips withholdings when it is "1".
                strPersona = darClientes.GetString(10).Trim
                strClaveIva = darClientes.GetString(11).Trim
                cmbTipo.Visible = True
                ' The stored person-type text is converted to the combo index, e.g. "1" selects
                ' the second entry.
                cmbTipo.SelectedIndex = darClientes.GetString(10)
                cmbTipo.Enabled = False

                Leer_Ciudad()
                Leer_Iva()

                ' Set after the nested lookups because each of them resets this flag.
                bolExisteRegistro = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdClientes.Dispose()
            dapClientes.Dispose()
            If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Clears client, totals and concept fields and resets the date to today in the working year,
    ''' with the same day rollover as on load.
    ''' </summary>
    Private Sub Inicializar_camposTxt()

        txtClaveRfc.Text = ""
        lblNombre.Text = ""
        lblDireccion.Text = ""
        lblColonia.Text = ""
        lblCiudad.Text = ""
        dtpFecha.Value = DateSerial(CInt(modAno), Today.Month, Today.Day)
        lblConsumoAnual.Text = ""
        lblSubtotal.Text = ""
        lblIsrRet.Text = ""
        lblIvaRet.Text = ""
        lblIva.Text = ""
        lblTotal.Text = ""

        txtClaveConcepto.Enabled = True
        txtCantidad.Enabled = True
        txtUnitario.Enabled = True
        txtClaveConcepto.Text = ""
        lblDescripcionConcepto.Text = ""
        lblNombre.Text = ""
        txtCantidad.Text = ""
        txtUnitario.Text = ""

        ErrorProv.SetError(txtClaveConcepto, "")
        ErrorProv.SetError(txtCantidad, "")
        ErrorProv.SetError(txtUnitario, "")

    End Sub
    ''' <summary>
    ''' Validates that a key was typed, loads the client and, when found, opens the concept step and
    ''' starts a new invoice. Cancel is enabled even when the client is missing so the user can
    ''' reset.
    ''' </summary>
    Private Sub Proceso_claveCliente()

        If Valida_Rfc() = False Then
            Exit Sub
        End If
        Leer_Rfc()
        ' Enabled before the existence check so a failed lookup can still be cancelled.
        ActivarInactivar_Cancelar(True)
        If bolExisteRegistro = False Then
            Beep()
            ErrorProv.SetError(txtClaveRfc, MsgErr(5))
            Exit Sub
        End If
        ActivarInactivar_camposFactura(True)
        ActivarInactivar_camposCliente(False)
        Calcula_ConsumoAnual()
        bolNuevaFactura = True
        bolNuevoCardex = True
        txtClaveConcepto.Focus()
    End Sub
    ''' <summary>
    ''' Reads the concept by key through a parameter and shows its description and catalog price.
    ''' When prices are not variable (modPrecioUni not "1"), that price stays locked.
    ''' </summary>
    Private Sub Leer_Concepto()
        bolNuevoCardex = True

        Try
            bolExisteRegistro = False

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strConceptos = "SELECT * FROM rfcConceptos WHERE rfcConceptos_ClaveConcepto = @ClaveConcepto"
            cmdConceptos = New SqlClient.SqlCommand(strConceptos, cnnBDRFC)
            cmdConceptos.Parameters.AddWithValue("@ClaveConcepto", txtClaveConcepto.Text)

            dapConceptos.SelectCommand = New SqlCommand(strConceptos, cnnBDRFC)
            darConceptos = cmdConceptos.ExecuteReader

            If darConceptos.HasRows AndAlso darConceptos.Read Then
                strClave = darConceptos.GetString(0).Trim
                strDescripcion = darConceptos.GetString(1).Trim
                ' Catalog unit price from the third column; it becomes the default shown in the
                ' price box.
                decUnitario = darConceptos.GetDecimal(2)


                txtClaveConcepto.Enabled = False
                txtCantidad.Enabled = True
                txtUnitario.Enabled = True
                lblDescripcionConcepto.Text = strDescripcion
                txtUnitario.Text = Microsoft.VisualBasic.Format(decUnitario, "#,##0.00").ToString

                If modPrecioUni <> "1" Then
                    txtUnitario.Enabled = False
                End If

                bolExisteRegistro = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdConceptos.Dispose()
            dapConceptos.Dispose()
            If darConceptos IsNot Nothing Then darConceptos.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Executes whatever statement the caller has put in strDatos on a fresh connection. A failure
    ''' is shown and recorded in bolError for the caller to test.
    ''' </summary>
    Private Sub Actualiza_Datos()

        bolError = False
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            bolError = True
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Checks that a concept key and its description are present and that quantity and price are
    ''' numeric, clearing each error marker as it passes.
    ''' </summary>
    Private Function Valida_RegistroConcepto() As Boolean

        If txtClaveConcepto.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            txtClaveConcepto.Focus()
            Return False
        End If
        ErrorProv.SetError(txtClaveConcepto, "") 'sin error

        If lblDescripcionConcepto.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            txtClaveConcepto.Focus()
            Return False
        End If
        ErrorProv.SetError(txtClaveConcepto, "") 'sin error


        If Not IsNumeric(txtCantidad.Text) Then
            Beep()
            ErrorProv.SetError(txtCantidad, MsgErr(2))
            Return False
        End If
        ErrorProv.SetError(txtCantidad, "") 'sin error

        If Not IsNumeric(txtUnitario.Text) Then
            Beep()
            ErrorProv.SetError(txtUnitario, MsgErr(2))
            Return False
        End If
        ErrorProv.SetError(txtUnitario, "") 'sin error
        Return True

    End Function
    ''' <summary>
    ''' Empties the concept line and hides the extension.
    ''' </summary>
    Private Sub Inicializar_camposTxtConcepto()
        txtClaveConcepto.Clear()
        txtClaveConcepto.Text = ""
        lblDescripcionConcepto.Text = ""
        txtCantidad.Text = ""
        txtUnitario.Text = ""
        lblExtension.Text = ""
        lblExtension.Visible = False
    End Sub
    ''' <summary>
    ''' Runs the checks in order: row limit, key present, database read, then existence. Any failure
    ''' sets bolErrorConcepto and leaves the concept unaccepted.
    ''' </summary>
    Private Sub Proceso_claveConcepto()
        bolErrorConcepto = False
        If Valida_MaxConcepto() = False Then
            bolErrorConcepto = True
            Exit Sub
        End If
        If Valida_ClaveConcepto() = False Then
            bolErrorConcepto = True
            Exit Sub
        End If
        Leer_Concepto()

        If Valida_ExisteConcepto() = False Then
            bolErrorConcepto = True
            ActivarInactivar_CantidadUnitario(False)
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Replaces the city key shown in lblCiudad with the city name from RfcCiudades. When no row
    ''' matches, the label keeps the key.
    ''' </summary>
    Private Sub Leer_Ciudad()

        Try
            bolExisteRegistro = False

            cnnBDRFCciudad.ConnectionString = modstrcnnBDRFC
            cnnBDRFCciudad.Open()

            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = " & PreparaStr(lblCiudad.Text)
            cmdCiudades = New SqlClient.SqlCommand(strCiudades, cnnBDRFCciudad)

            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRFCciudad)
            darCiudades = cmdCiudades.ExecuteReader
            If darCiudades.HasRows AndAlso darCiudades.Read Then
                lblCiudad.Text = darCiudades.GetString(1).Trim
                bolExisteRegistro = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If darCiudades IsNot Nothing Then darCiudades.Close()
            cnnBDRFCciudad.Close()
            cnnBDRFCciudad.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Reads the client's IVA rate as a number, e.g. 16, and shows it as "16.00%". The withholding
    ''' percentages come from module settings and are formatted the same way.
    ''' </summary>
    Private Sub Leer_Iva()

        Try
            bolExisteRegistro = False

            cnnBDRFCiva.ConnectionString = modstrcnnBDRFC
            cnnBDRFCiva.Open()

            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = " & PreparaStr(strClaveIva)
            cmdIvas = New SqlClient.SqlCommand(strIvas, cnnBDRFCiva)

            dapIvas.SelectCommand = New SqlCommand(strIvas, cnnBDRFCiva)
            darIvas = cmdIvas.ExecuteReader
            If darIvas.HasRows AndAlso darIvas.Read Then
                ' Kept as text and converted back by Calcula_total.
                strPorcIva = darIvas.GetDecimal(1)
                lblPorcIva.Text = Microsoft.VisualBasic.Format(CDec(strPorcIva) / 100, "#0.00%")
                lblPorcIsrRet.Text = Microsoft.VisualBasic.Format((moddecIsrRet) / 100, "#0.00%")
                lblPorcIvaret.Text = Microsoft.VisualBasic.Format((moddecIvaRet) / 100, "#0.00%")
                bolExisteRegistro = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIvas.Dispose()
            dapIvas.Dispose()
            If darIvas IsNot Nothing Then darIvas.Close()
            cnnBDRFCiva.Close()
            cnnBDRFCiva.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Shows the next folio and reference as the stored last values plus one, e.g. 120 shows 121.
    ''' Each inner Try blanks its label when the column is null or not an integer. These numbers are
    ''' only a preview; the saved numbers come from the stored procedures.
    ''' </summary>
    Private Sub Leer_FacturaReferencia()

        Try
            bolExisteRegistro = False

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strParametros = "SELECT * FROM RfcParametros WHERE RfcParametros_ClaveParametros = " & PreparaStr(strClaveParametros.ToString)
            cmdParametros = New SqlClient.SqlCommand(strParametros, cnnBDRFC)

            dapParametros.SelectCommand = New SqlCommand(strParametros, cnnBDRFC)
            darParametros = cmdParametros.ExecuteReader
            If darParametros.HasRows AndAlso darParametros.Read Then
                Try
                    lblFactura.Text = darParametros.GetInt32(2) + 1
                Catch ex As Exception
                    lblFactura.Text = ""
                End Try
                Try
                    lblReferencia.Text = darParametros.GetInt32(3) + 1
                Catch ex As Exception
                    lblReferencia.Text = ""
                End Try
                bolExisteRegistro = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdParametros.Dispose()
            dapParametros.Dispose()
            If darParametros IsNot Nothing Then darParametros.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Requires a client name before an invoice can proceed.
    ''' </summary>
    Private Function ValidaCampos() As Boolean

        If lblNombre.Text = "" Then
            Beep()
            ErrorProv.SetError(lblNombre, MsgErr(0))
            Return False
        End If
        ErrorProv.SetError(lblNombre, "") 'sin error

        Return True

    End Function
    ''' <summary>
    ''' Case 1 keeps the Yes/No answer in respuesta for the caller.
    ''' </summary>
    Private Sub Exhibe_mensaje()

        Select Case intMensaje
            Case 1
                respuesta = MessageBox.Show("Confirmar para cancelar?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select

    End Sub
    ''' <summary>
    ''' Fixed texts indexed by the validators, e.g. index 9 is the row-limit message.
    ''' </summary>
    Private Sub Msg_Error()

        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
        MsgErr(8) = "No existe la clave de concepto"
        MsgErr(9) = "Está al máximo de registros"

    End Sub
    ''' <summary>
    ''' Only checks that a client key was typed; existence is checked by Leer_Rfc.
    ''' </summary>
    Private Function Valida_Rfc() As Boolean

        If txtClaveRfc.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveRfc, MsgErr(0))
            txtClaveRfc.Focus()
            Return False
        End If
        ErrorProv.SetError(txtClaveRfc, "") 'sin error

        Return True

    End Function
    ''' <summary>
    ''' Writes an audit entry for the current user; Grabar_factura sets strTipo and strActividad
    ''' just before calling.
    ''' </summary>
    Private Sub Registra_seguridad()

        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad
        claRegSeg.Registra_Seguridad()

    End Sub
    ''' <summary>
    ''' Blocks a new concept when the grid view already holds exactly modRegPorFactura rows, e.g. a
    ''' limit of 1 with one row present.
    ''' </summary>
    Private Function Valida_MaxConcepto() As Boolean

        intReg = CInt(davCardex.Count.ToString)
        If (intReg) = modRegPorFactura Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(9))
            Return False
        End If
        ErrorProv.SetError(txtClaveConcepto, "") 'Sin error
        Return True

    End Function
    ''' <summary>
    ''' Rejects an empty concept key.
    ''' </summary>
    Private Function Valida_ClaveConcepto() As Boolean

        If txtClaveConcepto.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            Return False
        End If
        ErrorProv.SetError(txtClaveConcepto, "")
        Return True

    End Function
    ''' <summary>
    ''' Relies on bolExisteRegistro from the Leer_Concepto call just before it.
    ''' </summary>
    Private Function Valida_ExisteConcepto() As Boolean
        If bolExisteRegistro = False Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(8))
            Return False
        End If
        ErrorProv.SetError(txtClaveConcepto, "")
        Return True

    End Function
    ''' <summary>
    ''' Rejects a quantity that IsNumeric does not accept.
    ''' </summary>
    Private Function Valida_Cantidad() As Boolean

        If Not IsNumeric(txtCantidad.Text) Then
            Beep()
            ErrorProv.SetError(txtCantidad, MsgErr(2))
            Return False
        End If
        ErrorProv.SetError(txtCantidad, "")
        Return True

    End Function
    ''' <summary>
    ''' Rejects a unit price that IsNumeric does not accept.
    ''' </summary>
    Private Function Valida_Unitario() As Boolean

        If Not IsNumeric(txtUnitario.Text) Then
            Beep()
            ErrorProv.SetError(txtUnitario, MsgErr(2))
            Return False
        End If
        ErrorProv.SetError(txtUnitario, "")
        Return True

    End Function
    ''' <summary>
    ''' Sums aSubtotal over every invoice of the client loaded by Carga_Facturas. A row whose value
    ''' cannot convert, such as a null, is skipped by the empty Catch. The format shows 1234.5 as
    ''' "1,234.50" and zero as ".00".
    ''' </summary>
    Private Sub Calcula_ConsumoAnual()

        decConsumoAnual = 0

        Carga_Facturas()

        ' The counter runs from 1, so the row index is intI − 1.
        For intI = 1 To Val(davCdx.Count.ToString)
            Try
                decConsumoAnual = decConsumoAnual + CDec(davCdx(intI - 1)("aSubtotal"))
            Catch ex As Exception
            End Try
        Next
        lblConsumoAnual.Text = Microsoft.VisualBasic.Format(decConsumoAnual, "#,###.00").ToString

    End Sub
    ''' <summary>
    ''' Loads all of the client's invoices from vwRfcFacturas into a new DataSet each time, so
    ''' totals never include an earlier client's rows.
    ''' </summary>
    Private Sub Carga_Facturas()

        Try

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strCdx = "SELECT * FROM vwRfcFacturas WHERE aRfc = " & PreparaStr(txtClaveRfc.Text.ToString)

            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDRFC)

            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblGrid")

            If dasCdx Is Nothing = False Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tblGrid").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Print button, position 15.
    ''' </summary>
    Private Sub ActivarInactivar_Imprimir(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons.Item(15).Enabled = bolValor
    End Sub
    ''' <summary>
    ''' Cancel button, position 17.
    ''' </summary>
    Private Sub ActivarInactivar_Cancelar(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons.Item(17).Enabled = bolValor
    End Sub
    ''' <summary>
    ''' Client lookup and client creation buttons, positions 1 and 3.
    ''' </summary>
    Private Sub ActivarInactivar_camposCliente(ByVal bolvalor As Boolean)

        tbaPrincipal.Buttons.Item(1).Enabled = bolvalor
        tbaPrincipal.Buttons.Item(3).Enabled = bolvalor

    End Sub

    ''' <summary>
    ''' Concept lookup and creation buttons, positions 5 and 7, together with the concept key box.
    ''' </summary>
    Private Sub ActivarInactivar_camposFactura(ByVal bolValor As Boolean)

        tbaPrincipal.Buttons.Item(5).Enabled = bolValor
        tbaPrincipal.Buttons.Item(7).Enabled = bolValor
        txtClaveConcepto.Enabled = bolValor

    End Sub
    ''' <summary>
    ''' Quantity and unit price boxes change together.
    ''' </summary>
    Private Sub ActivarInactivar_CantidadUnitario(ByVal bolValor As Boolean)
        txtCantidad.Enabled = bolValor
        txtUnitario.Enabled = bolValor
    End Sub
    ''' <summary>
    ''' Builds a SQL string literal. Blank input becomes NULL; quotes are doubled and the value
    ''' trimmed, e.g. " O'Neil " becomes 'O''Neil'. Numeric keys such as the folio are also passed
    ''' quoted.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String

        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return "'" + strValor.Trim + "'"

    End Function

#Region "Graba-factura"

    ''' <summary>
    ''' Takes a new folio, stopping if that fails, and a new reference. It then inserts the header
    ''' with the amounts from Calcula_total, in the column order of RfcFacturas, and logs the action
    ''' only after the insert succeeds.
    ''' </summary>
    Private Sub Grabar_factura()

        Try

            bolError = False
            Genera_folio()
            If bolError Then
                Exit Sub
            End If
            modFactura = intFolio
            Genera_referencia()
            modReferencia = intRef


            lblSubtotal.Text = "0"
            ' Eight-digit year-month-day text. Grabar_cardex reuses it, so this must run before
            ' the line is written.
            strFechaG = Microsoft.VisualBasic.Format(CDate(dtpFecha.Text), "yyyyMMdd").ToString

            strFacturas = "INSERT INTO RfcFacturas VALUES (" + PreparaStr(intFolio.ToString) + "," + PreparaStr(txtClaveRfc.Text.Trim) _
                         + "," + PreparaStr(strFechaG) + "," + CStr(decSubtotal) + "," + CStr(decIva) _
                         + "," + CStr(decPropina) + "," + CStr(decRetIva) + "," + CStr(decRetIsr) _
                         + "," + PreparaStr("0") + "," + PreparaStr(strStatusFactura) _
                         + "," + PreparaStr(intRef.ToString) + ")"

            ' The statement is executed through Actualiza_Datos, not through the adapter.
            dapFacturas.InsertCommand = New SqlClient.SqlCommand(strFacturas, cnnBDRFC)

            strDatos = strFacturas
            Actualiza_Datos()
            If bolError Then
                Exit Sub
            End If

            strTipo = "A"
            strActividad = "Alta: Factura " + intFolio.ToString + "  " + Microsoft.VisualBasic.Format(decTotal, "#,##0.00").ToString + _
                            ",  " + txtClaveRfc.Text.Trim + " " + lblNombre.Text.Trim
            ' Actualiza_Datos shows its own exceptions and sets bolError, so this log entry is
            ' written only when the insert succeeded.
            Registra_seguridad()

            ' Audible confirmation that the header was saved.
            Beep() ' suena

        Catch ex As Exception
            bolError = True
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapFacturas.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Inserts the single concept line under the same folio, date and status as the header, using
    ''' the amounts stored by Valida_Importes. The form is reset afterwards in every case.
    ''' </summary>
    Private Sub Grabar_cardex()

        Try

            strCardex = "INSERT INTO RfcCardex VALUES (" + PreparaStr(intFolio.ToString) + "," + PreparaStr(txtClaveRfc.Text.Trim) + "," + PreparaStr(strFechaG) + "," + PreparaStr(strStatusFactura) _
                         + "," + PreparaStr(txtClaveConcepto.Text) + "," + PreparaStr(txtDescripcion.Text) + "," + CStr(decCantidad) + "," + CStr(decUnitario) + ")"

            dapCardex.InsertCommand = New SqlClient.SqlCommand(strCardex, cnnBDRFC)

            strDatos = strCardex
            Actualiza_Datos()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCardex.Dispose()
        End Try

        Proceso_cancelar()
        txtClaveRfc.Focus()

    End Sub
    ''' <summary>
    ''' Asks the folio procedure for the next invoice number. A failure sets bolError so
    ''' Grabar_factura stops before inserting.
    ''' </summary>
    Private Sub Genera_folio()

        Try

            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfolio.Open()

            cmdFolio = New SqlCommand(strIncFolio, cnnBDRFCfolio)
            intFolio = cmdFolio.ExecuteScalar()

        Catch ex As Exception
            bolError = True
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdFolio.Dispose()
            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Asks the reference procedure for the next reference number and keeps it in intRef for the
    ''' header insert.
    ''' </summary>
    Private Sub Genera_referencia()

        Try

            cnnBDRFCRef.ConnectionString = modstrcnnBDRFC
            cnnBDRFCRef.Open()

            cmdRef = New SqlCommand(strIncRef, cnnBDRFCRef)
            intRef = cmdRef.ExecuteScalar()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdRef.Dispose()
            cnnBDRFCRef.Close()
            cnnBDRFCRef.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Loads the saved invoice from vwRfcFacturaH by the folio in modStrFactura into davFactura,
    ''' which Proceso_imprimir passes to the report form.
    ''' </summary>
    Private Sub Leer_Factura2()

        Try


            cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfactura.Open()

            strFactura = "SELECT * FROM vwRfcFacturaH WHERE aNumeroFactura = " & PreparaStr(modStrFactura)

            dapFactura.SelectCommand = New SqlClient.SqlCommand(strFactura, cnnBDRFCfactura)
            dasFactura = New DataSet
            dapFactura.Fill(dasFactura, "tblFactura")

            If dasFactura Is Nothing = False Then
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
#End Region

#End Region


End Class
