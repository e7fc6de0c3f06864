' Runs a manual invoice capture form. The operator picks a client by key or from a catalog, which
' loads the name, address, city, person type and IVA rate, then enters concept lines (key,
' quantity, unit price) into a DataView bound to the grid. Every add, change or delete of a line
' goes through Calcula_total, which rebuilds subtotal, IVA, withholdings and total into class
' fields and labels. Printing takes a folio and a reference from stored procedures, inserts the
' invoice header, inserts the grid rows as cardex rows under that folio, reloads the stored
' invoice for the report dialog and resets the form for the next client. Class fields such as
' strPorcIva, strPersona, bolNuevoCardex, bolExisteRegistro and bolError carry results between
' these steps, so the client must be read before any totals are computed, and loading closes the
' form at once when the current month differs from modMesOpe.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Partial Public Class frmRfc_FacturaHonMan

    ''' <summary>
    ''' Helper objects and dialogs are created once with the form and reused by every call and
    ''' ShowDialog below.
    ''' </summary>
    Private claExhibeLogo As New claseExhibeLogo
    Private claImpTxt As New claseImporteAtexto
    Private frmAltaClientes As New FrmRfc_AltaClientes
    Private frmCatalogoconceptos As New frmRfc_CatalogoConceptos
    Private frmAltaConceptos As New FrmRfc_AltaConceptos
    Private frmImpFactura As New frmRfc_ImpReportes

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    'Declara las variables que referencian al contenedor conector
    Private cnnBDRFC As New SqlConnection
    ''' <summary>
    ''' Leer_Ciudad and Leer_Iva run while Leer_Rfc still has its client reader open on cnnBDRFC, so
    ''' they each open their own connection; the folio, reference and print reads likewise keep one
    ''' connection apiece. Every routine sets ConnectionString, opens, and then closes and disposes
    ''' the connection in its Finally block, so each is open only while that routine runs.
    ''' </summary>
    Private cnnBDRFCciudad As New SqlConnection
    Private cnnBDRFCiva As New SqlConnection
    Private cnnBDRFCfolio As New SqlConnection
    Private cnnBDRFCRef As New SqlConnection
    Private cnnBDRFCfactura As New SqlConnection
    'Define tabla clientes
    Private dapClientes As New SqlDataAdapter
    Private cmdClientes As New SqlCommand
    Private darClientes As SqlDataReader
    Private strClientes As String
    'Define tabla ciudades
    Private dapCiudades As New SqlDataAdapter
    Private cmdCiudades As New SqlCommand
    Private darCiudades As SqlDataReader
    Private strCiudades As String
    'Define tabla ivas
    Private dapIvas As New SqlDataAdapter
    Private cmdIvas As New SqlCommand
    Private darIvas As SqlDataReader
    Private strIvas As String
    'Define tabla Parametros
    Private dapParametros As New SqlDataAdapter
    Private cmdParametros As New SqlCommand
    Private darParametros As SqlDataReader
    Private strParametros As String
    'Define tabla Facturas
    Private dapFacturas As New SqlDataAdapter
    Private dasFacturas As New DataSet
    Private cmdFacturas As New SqlCommand
    Private strFacturas As String
    ' Define tabla factura para impresion
    Private dapFactura As New SqlDataAdapter
    Private cmdFactura As New SqlCommand
    Private dasFactura As New DataSet
    Private davFactura As New DataView
    Private darFactura As SqlDataReader
    Private strFactura As String
    'Define tabla cardex
    Private dapCardex As New SqlDataAdapter
    ''' <summary>
    ''' Holds the grid table tblGrid: Carga_FormatoGrid creates its columns, Registra_EnGrid and
    ''' btnBorrar_Click add, edit and delete its rows through davCardex, and Grabar_cardex sends its
    ''' rows to RfcCardex.
    ''' </summary>
    Private dasCardex As New DataSet
    Private cmdCardex As New SqlCommand
    Private strCardex As String
    Private davCardex As New DataView
    Private datCardex As New DataTable
    'Define tabla Cdx
    Private dapCdx As New SqlDataAdapter
    Private dasCdx As New DataSet
    Private cmdCdx As New SqlCommand
    Private strCdx As String
    Private davCdx As New DataView
    Private datCdx As New DataTable
    'Define tabla conceptos 
    Private dapConceptos As New SqlDataAdapter
    Private cmdConceptos As New SqlCommand
    Private strConceptos As String
    Private darConceptos As SqlDataReader
    'Define variables para tabla conceptos
    Private strClave As String
    Private strDescripcion As String
    Private decUnitario As Decimal
    'Define varible para inserts y updates
    Private strDatos As String
    Private cmdDatos As New SqlCommand
    'Define variable incremento folio
    Private strIncFolio As String = "EXEC dbo.FolioRfc"
    Private cmdFolio As New SqlCommand
    ' Variables para actualizar parametros
    Private strFolio As String
    Private intFolio As Integer
    'Define variable incremento referencia
    Private strIncRef As String = "EXEC dbo.FolioRef"
    Private cmdRef As New SqlCommand
    ' Variables para actualizar parametros
    Private strRef As String
    Private intRef As Integer
    ''' <summary>
    ''' Every Leer_ routine resets this flag and sets it only on a successful read, so it reflects
    ''' the most recent read.
    ''' </summary>
    Private bolExisteRegistro As Boolean
    ''' <summary>
    ''' Set by Genera_folio and Actualiza_Datos on failure and cleared at the start of
    ''' Grabar_factura; Proceso_imprimir stops before writing cardex rows when it is True.
    ''' </summary>
    Private bolError As Boolean
    ''' <summary>
    ''' Result of the last Proceso_claveConcepto; callers read it to choose whether focus moves to
    ''' the quantity box or stays on the concept key.
    ''' </summary>
    Private bolErrorConcepto As Boolean
    Private strTemporal As String
    Private strClaveParametros As String
    Private intMensaje As Integer
    Private intI As Integer
    Private respuesta
    ''' <summary>
    ''' Eleven slots, 0 to 10; Msg_Error fills 0 through 9 and the validators pick their messages by
    ''' index.
    ''' </summary>
    Private MsgErr(10) As String
    Private bolNuevaFactura As Boolean
    ''' <summary>
    ''' Registra_EnGrid appends a new grid row when True and overwrites the grid's current row when
    ''' False; Leer_Concepto and client acceptance set it True, a grid click sets it False.
    ''' </summary>
    Private bolNuevoCardex As Boolean
    Private strConsecutivo As String
    Private strClaveIva As String
    ''' <summary>
    ''' IVA percentage read by Leer_Iva and kept as text; Calcula_total converts it into decPorcIva.
    ''' </summary>
    Private strPorcIva As String
    Private intReg As Integer
    Private maxReg As Integer
    ''' <summary>
    ''' Rebuilt from zero by each Calcula_total call and then written by Grabar_factura into the
    ''' header insert.
    ''' </summary>
    Private decSubtotal As Decimal
    Private decIva As Decimal
    Private decTotal As Decimal
    Private decExtension As Decimal
    Private decPorcIva As Decimal
    Private decPropina As Decimal = 0
    Private decRetIsr As Decimal = 0
    Private decRetIva As Decimal = 0
    Private intImpFac As Integer
    Private intImpRep As Integer
    Private strStatusFactura As String = "1" ' 1=Activa ; 0=Cancelada
    ''' <summary>
    ''' Sum of aSubtotal over the client's rows in vwRfcFacturas, shown when the client is accepted.
    ''' </summary>
    Private decConsumoAnual As Decimal
    Private strMes As String
    Private strAno As String
    Private strAnoOpe As String
    Private strFecha As String
    Private strFechaG As String
    ''' <summary>
    ''' Person type read from the client row; "1" means no withholdings in Calcula_total, any other
    ''' value applies moddecIsrRet and moddecIvaRet.
    ''' </summary>
    Private strPersona As String
    Private claRegSeg As New claseRegistraSeguridad

    '****** PROCESOS DEL FORMULARIO ******

    Private Sub frmRfc_FacturaHonMan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Carga logo
        claExhibeLogo.clase_ExhibeLogo()
        ' Load shows the logo, clears the module-level selection keys, resets the form and refuses
        ' to continue outside the operating month; the date picker, system type and checkbox
        ' settings come from module values and are locked except where noted.
        PicLogo.Image = claExhibeLogo.clase_imgLogo

        ' Proceso_consultarClientes treats an empty modClaveRfc after its dialog as nothing
        ' chosen, so these keys must start empty.
        modClaveRfc = ""
        modClaveCiudad = ""
        modClaveIva = ""
        ' Key of the RfcParametros row that Leer_FacturaReferencia reads for the last folio and
        ' reference.
        strClaveParametros = "0001"

        Proceso_inicializar()

        txtClaveRfc.Enabled = True
        txtClaveRfc.Focus()

        ' Two-digit month, e.g. March gives "03", compared as text with modMesOpe, so that value
        ' needs the same two-digit form.
        strMes = Format(Today.Month, "00").ToString
        strAno = CStr(Today.Year)
        ' Mid is 1-based, so this takes characters 14 through 17 of modstrBDRFC.
        strAnoOpe = Mid(modstrBDRFC, 14, 4)
        If strMes <> modMesOpe Then
            MessageBox.Show("Mes fuera de período de facturación" & Chr(13) & _
            "El mes actual de facturación es " & modMesOpe & "," & Chr(13) & _
            "No se permite facturar", "Aviso!", _
            MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ' Exit Sub after closing skips every setting below, so no invoice can be captured.
            Me.Close()
            Exit Sub
        End If

        ' Today's day and month with modAno as the year.
        dtpFecha.Value = DateSerial(CInt(modAno), Today.Month, Today.Day)
        ' The picker is limited to 1 January through 31 December of modAno; DateSerial rolls over,
        ' so 29 February in a non-leap modAno becomes 1 March.
        dtpFecha.MinDate = New Date(modAno, 1, 1)
        dtpFecha.MaxDate = New Date(modAno, 12, 31)

        ' modFechaFac "1" lets the operator change the invoice date; any other value keeps the
        ' computed date.
        If modFechaFac = "1" Then
            dtpFecha.Enabled = True
        Else
            dtpFecha.Enabled = False
        End If

        cmbSistema.SelectedIndex = modTipoSistema
        cmbSistema.Enabled = False
        ' Shows the next folio and reference as previews before any invoice is written.
        Leer_FacturaReferencia()
        chkFacturas.CheckState = modExhibeFactura
        chkFacturas.Enabled = False
        chkIva.CheckState = modIvaIncluido
        chkIva.Enabled = False
        lblVersion.Text = modVersionFactura
    End Sub

    ''' <summary>
    ''' Returns the form to client-entry state: fields cleared, an empty grid rebuilt, client
    ''' buttons on, and print, cancel, concept buttons and the quantity and price boxes off.
    ''' </summary>
    Private Sub Proceso_inicializar()
        Inicializar_camposTxt()
        Carga_FormatoGrid()
        ActivarInactivar_camposCliente(True)
        ActivarInactivar_Imprimir(False)
        ActivarInactivar_Cancelar(False)
        ActivarInactivar_camposFactura(False)
        ActivarInactivar_CantidadUnitario(False)
        Msg_Error()
        cmbTipo.Enabled = True
        cmbTipo.Visible = False
        btnBorrar.Visible = False
        btnModificar.Visible = False
    End Sub

    Private Sub Carga_FormatoGrid()
        Try
            ' Clear removes the rows of every table already in dasCardex, so the Fill below starts
            ' tblGrid again without the lines of the previous invoice.
            dasCardex.Clear()
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            ' Carga los encabezados del grid (Sólo los encabezados)
            strCardex = "SELECT * FROM vwRfcCardex WHERE aClave='AAAA'"
            ' Fill creates tblGrid with the view's columns; the filter value is meant to match no
            ' row, leaving a table with columns and no rows for Registra_EnGrid to fill.
            dapCardex.SelectCommand = New SqlCommand(strCardex, cnnBDRFC)
            dapCardex.Fill(dasCardex, "tblGrid")
            davCardex = New DataView
            ' The grid binds to the table's DefaultView, so rows added or deleted through
            ' davCardex show in the grid and stay in dasCardex for Grabar_cardex.
            davCardex = dasCardex.Tables("tblGrid").DefaultView
            grdCardex.DataSource = davCardex
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            dapCardex.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    Private Sub frmRfc_FacturaStandard_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Inicializar_camposTxt()
        txtClaveRfc.Focus()
        cnnBDRFC.Close()
        Me.Close()
    End Sub


    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        ' Toolbar indices: 1 client catalog, 3 new client, 5 concept catalog, 7 new concept, 15
        ' print, 17 cancel, 10 exit; the ActivarInactivar_ helpers enable and disable the same
        ' indices, and any other index does nothing here.
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 1
                Proceso_consultarClientes()
            Case 3
                frmAltaClientes.ShowDialog()
                txtClaveRfc.Focus()
            Case 5
                Proceso_consultarConceptos()
            Case 7
                frmAltaConceptos.ShowDialog()
                txtClaveConcepto.Focus()
            Case 15
                ' Proceso_imprimir assigns the same report number again before opening the report
                ' dialog.
                modRep = 11
                Proceso_imprimir()

            Case 17
                Proceso_cancelar()
            Case 10
                Inicializar_camposTxt()
                txtClaveRfc.Focus()
                cnnBDRFC.Close()
                Me.Close()
        End Select

    End Sub

    Private Sub mcConsultaClientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mcConsultaClientes.Click
        Proceso_consultarClientes()
    End Sub
    Private Sub mcAltaClientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mcAltaClientes.Click
        frmAltaClientes.ShowDialog()
        txtClaveRfc.Focus()
    End Sub
    Private Sub mcConsultaConcepto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mcConsultaConcepto.Click
        Proceso_consultarConceptos()
    End Sub
    Private Sub mcAltaConcepto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mcAltaConcepto.Click
        frmAltaConceptos.ShowDialog()
        txtClaveConcepto.Focus()
    End Sub
    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        ' CurrentRowIndex is -1 when the grid has no current row, and then nothing is deleted.
        If grdCardex.CurrentRowIndex <> -1 Then
            ' A row added with AddNew and then deleted is removed from the table entirely, so
            ' Grabar_cardex never inserts it; totals are rebuilt without it.
            davCardex.Delete(grdCardex.CurrentRowIndex)
            Calcula_total()
            btnBorrar.Visible = False
            btnModificar.Visible = False
            Inicializar_camposTxtConcepto()
        End If
        txtClaveConcepto.Enabled = True
        txtClaveConcepto.Focus()
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        Proceso_BorraModifica()
        txtClaveConcepto.Focus()
    End Sub

    Private Sub txtClaveRfc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClaveRfc.KeyDown
        ' Down arrow or Enter commits the client key; the key box is disabled afterwards, and
        ' Proceso_cancelar is the path that enables it again.
        If (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
            Proceso_claveCliente()
            txtClaveRfc.Enabled = False
            txtClaveConcepto.Focus()
        End If
    End Sub
    Private Sub txtClaveRfc_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClaveRfc.GotFocus
        ' Trimming and then selecting all lets a new key replace the old one on the first
        ' keystroke.
        txtClaveRfc.Text = Trim(txtClaveRfc.Text)
        txtClaveRfc.SelectAll()
    End Sub

    Private Sub txtClaveConcepto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClaveConcepto.TextChanged
        ' Reaching four characters runs the concept lookup without Enter; setting the text in
        ' code, as the grid click and catalog pick do, triggers it the same way.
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
        ' Enter or Down also runs the lookup, which covers keys that never reach four characters.
        If (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
            Proceso_claveConcepto()
            If bolErrorConcepto = False Then
                txtCantidad.Focus()
            Else
                txtClaveConcepto.Focus()
            End If
        End If
    End Sub
    Private Sub txtClaveConcepto_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClaveConcepto.GotFocus
        txtClaveConcepto.Text = Trim(txtClaveConcepto.Text)
        txtClaveConcepto.SelectAll()
    End Sub

    Private Sub TxtCantidad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyDown
        If (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
            ' An invalid quantity leaves focus in the box with the ErrorProvider mark set by
            ' Valida_Cantidad.
            If Valida_Cantidad() = False Then
                Exit Sub
            End If
            ' The "#,##0" format rounds to a whole number, e.g. 2.6 becomes "3", and that text is
            ' what later goes into the grid row.
            txtCantidad.Text = Format(CDec(txtCantidad.Text), "#,##0")
            ' With modPrecioUni "1" the operator goes on to edit the unit price; otherwise the
            ' line is registered at once with the catalog price that Leer_Concepto placed in
            ' txtUnitario.
            If modPrecioUni = "1" Then
                txtUnitario.Focus()
            Else
                Proceso_BorraModifica()
                txtClaveConcepto.Focus()
            End If

        End If
    End Sub
    Private Sub TxtCantidad_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyUp
        ' Up or Escape abandons the line being typed and returns to the concept key; the grid is
        ' not touched.
        If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Escape) Then
            txtCantidad.Text = ""
            lblExtension.Text = ""
            lblExtension.Visible = False
            lblDescripcionConcepto.Text = ""
            txtClaveConcepto.Enabled = True
            txtClaveConcepto.Text = ""
            txtClaveConcepto.Focus()
        End If
    End Sub
    Private Sub TxtCantidad_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCantidad.GotFocus
        txtCantidad.Text = Trim(txtCantidad.Text)
        txtCantidad.SelectAll()
    End Sub

    Private Sub txtUnitario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUnitario.KeyDown
        If (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
            ' Committing the unit price registers or updates the line and returns to the concept
            ' key for the next one.
            Proceso_BorraModifica()
            txtClaveConcepto.Focus()
        End If
    End Sub
    Private Sub txtUnitario_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUnitario.KeyUp
        If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Escape) Then
            txtCantidad.Focus()
        End If
    End Sub
    Private Sub txtUnitario_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUnitario.GotFocus
        txtUnitario.Text = Trim(txtUnitario.Text)
        txtUnitario.SelectAll()
    End Sub

    Private Sub grdCardex_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCardex.DoubleClick, grdCardex.Click
        ' Calcula_total walks CurrentRowIndex through every row, so the clicked index is saved
        ' first and put back afterwards.
        Dim StrRowI As Integer = grdCardex.CurrentRowIndex
        Calcula_total()
        grdCardex.CurrentRowIndex = StrRowI
        ' lblReg holds the row count written by Calcula_total; with no rows there is nothing to
        ' load.
        If Val(lblReg.Text) > 0 Then ' si hay registros
            txtClaveConcepto.Enabled = True
            ActivarInactivar_CantidadUnitario(True)
            ' The five columns are copied back into the editors; assigning a new four-character
            ' key also raises txtClaveConcepto_TextChanged.
            txtClaveConcepto.Text = davCardex(grdCardex.CurrentRowIndex).Item("aClave").ToString()
            lblDescripcionConcepto.Text = davCardex(grdCardex.CurrentRowIndex).Item("aDescripcion").ToString()
            txtCantidad.Text = davCardex(grdCardex.CurrentRowIndex).Item("aCantidad").ToString()
            txtUnitario.Text = davCardex(grdCardex.CurrentRowIndex).Item("aUnitario").ToString()
            lblExtension.Text = davCardex(grdCardex.CurrentRowIndex).Item("aExtension").ToString()
            lblExtension.Visible = False
            grdCardex.Select(grdCardex.CurrentRowIndex)
            btnBorrar.Visible = True
            btnModificar.Visible = True
            btnBorrar.Enabled = True
            ' Makes the next Registra_EnGrid overwrite this current row instead of appending.
            bolNuevoCardex = False
            txtClaveConcepto.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Validates key, quantity and price in that order and stops at the first failure, leaving the
    ''' ErrorProvider mark on that field.
    ''' </summary>
    Private Sub Proceso_BorraModifica()
        ' Valida información en captura 
        If Valida_ClaveConcepto() = False Then
            Exit Sub
        End If
        If Valida_Cantidad() = False Then
            Exit Sub
        End If
        If Valida_Unitario() = False Then
            Exit Sub
        End If
        ' Extension is quantity times unit price, e.g. 3 and 1,250.00 give 3,750.00; both are kept
        ' as formatted text, and Registra_EnGrid copies that text into the row.
        txtUnitario.Text = Format(CDec(txtUnitario.Text), "#,##0.00")
        lblExtension.Text = CDbl(txtCantidad.Text) * CDbl(txtUnitario.Text)
        lblExtension.Text = Format(CDec(lblExtension.Text), "#,##0.00")
        lblExtension.Visible = False
        Registra_EnGrid()
        ' Clearing the editors and disabling quantity and price makes the next line start from a
        ' concept key.
        Inicializa_concepto()

    End Sub

    Private Sub Inicializa_concepto()
        txtClaveConcepto.Enabled = True ' Activamos la captura de la clave
        txtClaveConcepto.Text = "" ' Inicializa la clave
        lblDescripcionConcepto.Text = ""
        txtCantidad.Text = ""
        txtUnitario.Text = ""
        lblExtension.Text = ""
        lblExtension.Visible = False
        ActivarInactivar_CantidadUnitario(False) ' Desactiva cantidad y unitario
        btnBorrar.Visible = False
        btnModificar.Visible = False
    End Sub
    Private Sub Registra_EnGrid()
        If bolNuevoCardex = True Then ' Para nuevo registro
            Try
                ' AddNew returns a pending row that EndEdit commits into tblGrid, where it stays
                ' in the Added state for Grabar_cardex.
                Dim row As DataRowView = davCardex.AddNew
                row.BeginEdit() ' Habilita los registros para su edición
                row("aClave") = txtClaveConcepto.Text
                row("aDescripcion") = lblDescripcionConcepto.Text
                row("aCantidad") = txtCantidad.Text
                row("aUnitario") = txtUnitario.Text
                row("aExtension") = lblExtension.Text
                row.EndEdit() ' Los registros dejan de ser editables
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString())
            End Try
        Else
            ' Edits go straight into the row at the grid's current index, so that index must still
            ' point at the row that was clicked.
            Try
                ' Modifica el registro seleccionado
                davCardex(grdCardex.CurrentRowIndex).Item("aClave") = txtClaveConcepto.Text
                davCardex(grdCardex.CurrentRowIndex).Item("aDescripcion") = lblDescripcionConcepto.Text
                davCardex(grdCardex.CurrentRowIndex).Item("aCantidad") = txtCantidad.Text
                davCardex(grdCardex.CurrentRowIndex).Item("aUnitario") = txtUnitario.Text
                davCardex(grdCardex.CurrentRowIndex).Item("aExtension") = lblExtension.Text
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString())
            End Try
        End If
        ' Both paths end by recomputing totals so the labels and decTotal match the grid.
        Calcula_total()
    End Sub
    ''' <summary>
    ''' Rebuilds every total from the grid rows; callers also rely on it to set lblReg, leave the
    ''' grid pointer on the last row and enable print only when at least one row exists.
    ''' </summary>
    Private Sub Calcula_total()
        decSubtotal = 0
        decIva = 0
        decTotal = 0
        ' Implicit text-to-decimal conversion of the IVA percentage read by Leer_Iva.
        decPorcIva = strPorcIva
        intReg = davCardex.Count.ToString
        grdCardex.CurrentRowIndex = 0 ' Inicializa puntera del grid
        ' Walks the rows by moving the grid's current row and adds each aExtension, e.g. rows of
        ' 1,000.00 and 500.00 give decSubtotal 1,500.00.
        For intI = 1 To intReg
            lblSubtotal.Text = CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension"))
            decSubtotal = decSubtotal + CDec(davCardex(grdCardex.CurrentRowIndex).Item("aExtension"))
            grdCardex.CurrentRowIndex = intI
        Next
        ' CALCULA IVA
        If modIvaIncluido = "1" Then
            ' With IVA included the entered amounts are gross: 1,160.00 at 16 gives subtotal 1,160
            ' / 1.16 = 1,000.00 and IVA 160.00.
            decTotal = decSubtotal
            decSubtotal = decTotal / (1 + (decPorcIva / 100))
            decIva = decTotal - decSubtotal
        Else
            ' Without included IVA it is added on top: 1,000.00 at 16 gives IVA 160.00.
            decIva = decSubtotal * (decPorcIva / 100)
        End If
        'RETENCIONES
        If strPersona = "1" Then ' Si es Persona moral
            decRetIsr = 0
            decRetIva = 0
        Else ' Si es persona fisica
            decRetIsr = decSubtotal * moddecIsrRet / 100
            decRetIva = decSubtotal * moddecIvaRet / 100
        End If
        ' Example: 1,000.00 + 160.00 - 100.00 - 100.00 = 960.00; a client of person type "1" keeps
        ' 1,160.00.
        decTotal = decSubtotal + decIva - decRetIsr - decRetIva
        lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
        lblIva.Text = Format(decIva, "#,##0.00").ToString
        lblIsrRet.Text = Format(decRetIsr, "#,##0.00").ToString
        lblIvaRet.Text = Format(decRetIva, "#,##0.00").ToString
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString
        lblReg.Text = davCardex.Count.ToString
        ' Leaves the grid on the last row; with zero rows this sets -1.
        grdCardex.CurrentRowIndex = intReg - 1
        If Val(lblReg.Text) > 0 Then
            ActivarInactivar_Imprimir(True)
        Else
            ActivarInactivar_Imprimir(False)
        End If
    End Sub

    Private Sub Proceso_consultarClientes()
        ' The catalog dialog writes modClaveRfc, and an empty value means nothing was picked; a
        ' pick gets the same client load as Proceso_claveCliente.
        Dim dlmodClaveRfc As New frmRfc_CatalogoClientes
        dlmodClaveRfc.ShowDialog()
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
            ' With modStatusFacturacion "1" the invoice starts with the concept modClaveFacManual
            ' at quantity 1, and the key box is locked so only the price is typed.
            If modStatusFacturacion = "1" Then
                txtClaveConcepto.Text = modClaveFacManual
                ActivarInactivar_CantidadUnitario(True)
                Leer_Concepto()
                txtClaveConcepto.Enabled = False ' Desactiva captura de la clave
                txtCantidad.Text = "1"
                txtUnitario.Focus()
            End If
        End If

        txtClaveConcepto.Focus()
    End Sub

    Private Sub Proceso_consultarConceptos()
        frmCatalogoconceptos.ShowDialog()
        If modClaveConcepto = "" Then
            txtClaveConcepto.Focus()
            Exit Sub
        Else
            ' Assigning a four-character key fires txtClaveConcepto_TextChanged, which runs
            ' Proceso_claveConcepto and refreshes bolErrorConcepto before the test below.
            txtClaveConcepto.Text = modClaveConcepto
            If bolErrorConcepto = False Then
                ActivarInactivar_CantidadUnitario(True)
                Leer_Concepto()
                txtClaveConcepto.Enabled = False
                txtCantidad.Focus()
            Else
                ' A rejected concept clears the line editors and disables quantity and price.
                Inicializa_concepto()
            End If
        End If
    End Sub
    Private Sub Proceso_imprimir()
        ' ACTUALIZA Y GRABA NUEVA FACTURA EN TABLA 
        decTotal = Math.Round(decTotal, 2)
        ' The total is rounded to two decimals first (Math.Round on Decimal rounds halves to even,
        ' so 10.125 becomes 10.12), and that rounded value is converted to words and passed to the
        ' report through modImpTxt and modTotal.
        claImpTxt.Clase_DblImporte = CDbl(decTotal)
        claImpTxt.Clase_StrImporte = ""
        claImpTxt.Clase_StrMoneda = "P"
        claImpTxt.Clase_ConvierteImporteAtexto()
        modImpTxt = claImpTxt.Clase_StrImporte
        modTotal = decTotal
        ' The header goes first because it obtains intFolio, which the cardex rows and the
        ' printout use; on failure nothing else is written.
        Grabar_factura() ' Actualiza encabezado de factura
        If bolError Then Exit Sub
        ' Grabar_cardex also resets the form and clears the grid, so the printout below is read
        ' back from the database by folio, not from the grid.
        Grabar_cardex()  ' Actualiza los conceptos facturados
        modStrFactura = intFolio.ToString
        Leer_Factura2() ' Para imprimir factura
        modDataView = davFactura
        modRep = 11
        frmImpFactura.ShowDialog()
        ' Refreshes the previews of the next folio and reference after this one was used.
        Leer_FacturaReferencia()
    End Sub
    Private Sub Proceso_cancelar()
        ' Discards unsaved lines by rebuilding an empty grid and returns to client entry.
        Proceso_inicializar()
        txtClaveRfc.Enabled = True
        txtClaveRfc.Focus()
    End Sub

    '****** SUBRUTINAS PARA LEER TABLAS ******

    Private Sub Leer_Rfc()
        ' Reads the client row by key and fills the labels by column position 2, 3, 4, 8, 10 and
        ' 11, so a change in RfcClientes column order changes what appears. A null or non-text
        ' value in any of them makes GetString throw; the Catch shows it and bolExisteRegistro
        ' stays False.
        Try
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_ClaveRfc = " & PreparaStr(txtClaveRfc.Text.ToString)
            cmdClientes = New SqlCommand(strClientes, cnnBDRFC)
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFC)
            darClientes = cmdClientes.ExecuteReader
            If darClientes.HasRows Then
                If darClientes.Read Then
                    lblNombre.Text = darClientes.GetString(2).Trim
                    lblDireccion.Text = darClientes.GetString(3).Trim
                    lblColonia.Text = darClientes.GetString(4).Trim
                    ' Column 8 holds the city key; Leer_Ciudad reads it back from lblCiudad and
                    ' replaces it with the city name.
                    lblCiudad.Text = darClientes.GetString(8).Trim
                    strPersona = darClientes.GetString(10).Trim
                    strClaveIva = darClientes.GetString(11).Trim
                    cmbTipo.Visible = True
                    ' The person-type text is converted to an index, so it must be a digit within
                    ' the combo's item count.
                    cmbTipo.SelectedIndex = darClientes.GetString(10)
                    cmbTipo.Enabled = False
                    ' These run while darClientes is still open, which is why they use
                    ' cnnBDRFCciudad and cnnBDRFCiva.
                    Leer_Ciudad()
                    Leer_Iva()
                    ' Set after the nested reads because both of them reset this flag.
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            cmdClientes.Dispose()
            dapClientes.Dispose()
            ' The reader is closed before the connection; it is Nothing when the failure happened
            ' before ExecuteReader.
            If darClientes IsNot Nothing Then darClientes.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Clears client, totals and concept fields and their error marks and re-enables the concept
    ''' boxes; the date goes back to today's day and month in year modAno.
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
        lblReg.Text = ""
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
    Private Sub Proceso_claveCliente()
        ' Stops on an empty key with the mark set by Valida_Rfc.
        If Valida_Rfc() = False Then
            Exit Sub
        End If
        Leer_Rfc()
        ' Cancel is enabled before the existence check so the operator can reset after an unknown
        ' key.
        ActivarInactivar_Cancelar(True)
        ' An unknown key leaves the concept buttons off, so no line can be added.
        If bolExisteRegistro = False Then
            Beep()
            ErrorProv.SetError(txtClaveRfc, MsgErr(5))
            Exit Sub
        End If
        ActivarInactivar_camposFactura(True)
        ActivarInactivar_camposCliente(False)
        ' The annual consumption is computed from the stored invoices as soon as the client is
        ' accepted.
        Calcula_ConsumoAnual()
        bolNuevaFactura = True
        bolNuevoCardex = True
        txtClaveConcepto.Focus()
    End Sub


    Private Sub Leer_Concepto()
        ' Any concept read makes the next registered line an append.
        bolNuevoCardex = True
        Try
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            ' The key goes in as a parameter; columns 0, 1 and 2 are taken as key, description and
            ' unit price.
            strConceptos = "SELECT * FROM rfcConceptos WHERE rfcConceptos_ClaveConcepto = @aClave"
            cmdConceptos = New SqlCommand(strConceptos, cnnBDRFC)
            cmdConceptos.Parameters.AddWithValue("@aClave", txtClaveConcepto.Text)
            dapConceptos.SelectCommand = New SqlCommand(strConceptos, cnnBDRFC)
            darConceptos = cmdConceptos.ExecuteReader
            If darConceptos.HasRows Then
                If darConceptos.Read Then
                    strClave = darConceptos.GetString(0).Trim
                    strDescripcion = darConceptos.GetString(1).Trim
                    decUnitario = darConceptos.GetDecimal(2)
                    txtClaveConcepto.Enabled = False
                    txtCantidad.Enabled = True
                    txtUnitario.Enabled = True
                    lblDescripcionConcepto.Text = strDescripcion
                    txtUnitario.Text = Format(decUnitario, "#,##0.00").ToString
                    ' Unless modPrecioUni is "1", the catalog price stays fixed.
                    If modPrecioUni <> "1" Then
                        txtUnitario.Enabled = False
                    End If
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            cmdConceptos.Dispose()
            dapConceptos.Dispose()
            If darConceptos IsNot Nothing Then darConceptos.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs whatever SQL text was left in strDatos on its own connection; it never clears bolError,
    ''' so the caller clears it first, as Grabar_factura does.
    ''' </summary>
    Private Sub Actualiza_Datos()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolError = True
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    Private Function Valida_RegistroConcepto() As Boolean
        ' Checks run in order and stop at the first failure; an empty description means the key
        ' was not found in the catalog.
        If txtClaveConcepto.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            txtClaveConcepto.Focus()
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If
        If lblDescripcionConcepto.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            txtClaveConcepto.Focus()
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If
        If IsNumeric(txtCantidad.Text) = False Then
            Beep()
            ErrorProv.SetError(txtCantidad, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtCantidad, "")
        End If
        If IsNumeric(txtUnitario.Text) = False Then
            Beep()
            ErrorProv.SetError(txtUnitario, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtUnitario, "")
        End If
        Return True
    End Function
    ''' <summary>
    ''' Clears the line editors only; unlike Inicializa_concepto it leaves enabled states and the
    ''' Borrar and Modificar buttons as they are.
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
    Private Sub Proceso_claveConcepto()
        ' Checks run row limit first, then empty key, then the catalog lookup; any failure sets
        ' bolErrorConcepto for the caller's focus choice.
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
            ' A missing concept also disables quantity and price, so no line can be committed for
            ' it.
            ActivarInactivar_CantidadUnitario(False)
            Exit Sub
        End If
    End Sub

    Private Sub Leer_Ciudad()
        ' lblCiudad holds the city key on entry and the name after a match; when no row matches,
        ' the key stays on screen.
        Try
            bolExisteRegistro = False
            cnnBDRFCciudad.ConnectionString = modstrcnnBDRFC
            cnnBDRFCciudad.Open()
            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = " & PreparaStr(lblCiudad.Text)
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRFCciudad)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRFCciudad)
            darCiudades = cmdCiudades.ExecuteReader
            If darCiudades.HasRows Then
                If darCiudades.Read Then
                    lblCiudad.Text = darCiudades.GetString(1).Trim
                    bolExisteRegistro = True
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

    Private Sub Leer_Iva()
        Try
            bolExisteRegistro = False
            cnnBDRFCiva.ConnectionString = modstrcnnBDRFC
            cnnBDRFCiva.Open()
            strIvas = "SELECT * FROM RfcIvas WHERE RfcIvas_ClaveIva = " & PreparaStr(strClaveIva)
            cmdIvas = New SqlCommand(strIvas, cnnBDRFCiva)
            dapIvas.SelectCommand = New SqlCommand(strIvas, cnnBDRFCiva)
            darIvas = cmdIvas.ExecuteReader
            If darIvas.HasRows Then
                If darIvas.Read Then
                    ' The decimal rate is stored as text; the percent format multiplies by 100,
                    ' hence the division first, e.g. 16 / 100 = 0.16 shows as 16.00%.
                    strPorcIva = darIvas.GetDecimal(1)
                    lblPorcIva.Text = Format(CDec(strPorcIva) / 100, "#0.00%")
                    ' Withholding rates come from module values, not from this row, and are only
                    ' displayed here.
                    lblPorcIsrRet.Text = Format(moddecIsrRet / 100, "#0.00%")
                    lblPorcIvaret.Text = Format(moddecIvaRet / 100, "#0.00%")
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            cmdIvas.Dispose()
            dapIvas.Dispose()
            If darIvas IsNot Nothing Then darIvas.Close()
            cnnBDRFCiva.Close()
            cnnBDRFCiva.Dispose()
        End Try
    End Sub

    '****** FUNCIONES PARA LEER TABLAS ******
    Private Sub Leer_FacturaReferencia()
        ' Columns 2 and 3 of the parameter row hold the last folio and reference; each is shown
        ' plus one as a preview, e.g. 457 shows 458. The numbers actually used come from
        ' Genera_folio and Genera_referencia.
        Try
            bolExisteRegistro = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strParametros = "SELECT * FROM RfcParametros WHERE RfcParametros_ClaveParametros = " & PreparaStr(strClaveParametros.ToString)
            cmdParametros = New SqlCommand(strParametros, cnnBDRFC)
            dapParametros.SelectCommand = New SqlCommand(strParametros, cnnBDRFC)
            darParametros = cmdParametros.ExecuteReader
            If darParametros.HasRows Then
                If darParametros.Read Then
                    Try
                        ' A null or non-integer value throws in GetInt32; the inner Try blanks
                        ' just that label and lets the other one load.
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
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            cmdParametros.Dispose()
            dapParametros.Dispose()
            If darParametros IsNot Nothing Then darParametros.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()

        End Try
    End Sub
    '****** FUNCIONES PARA L@S USUARIO@S ******

    Private Function ValidaCampos() As Boolean
        ' Requires a loaded client name; lblNombre is empty until Leer_Rfc succeeds.
        If lblNombre.Text = "" Then
            Beep()
            ErrorProv.SetError(lblNombre, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(lblNombre, "")
        End If
        Return True
    End Function
    Private Sub Exhibe_mensaje()
        ' intMensaje 1 asks a Yes/No question and stores the answer in respuesta, 2 only informs,
        ' and other values show nothing.
        Select Case intMensaje
            Case 1
                respuesta = System.Windows.Forms.MessageBox.Show("Confirmar para cancelar?", "Aviso!", _
                MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
    End Sub
    Private Sub Msg_Error()

        ' Index table for the validators: 0 empty field, 2 not numeric, 5 unknown client, 8
        ' unknown concept, 9 row limit.
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        ' Rutinas de integridad referencial
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
        MsgErr(8) = "No existe la clave de concepto"
        MsgErr(9) = "Está al máximo de registros"
    End Sub
    Private Function Valida_Rfc() As Boolean
        If txtClaveRfc.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveRfc, MsgErr(0))
            txtClaveRfc.Focus()
            Return False
        Else
            ErrorProv.SetError(txtClaveRfc, "")
        End If
        Return True
    End Function
    Private Sub Registra_seguridad()
        ' Copies the current user and the strTipo and strActividad set just before the call into
        ' claRegSeg, then records the entry.
        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad
        claRegSeg.Registra_Seguridad()

    End Sub
    Private Function Valida_MaxConcepto() As Boolean
        ' Count converted to Integer; with modRegPorFactura 12 and 12 rows in the grid, the next
        ' concept is refused with MsgErr(9).
        intReg = davCardex.Count.ToString
        If intReg = modRegPorFactura Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(9))
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If
        Return True

    End Function
    Private Function Valida_ClaveConcepto() As Boolean
        If txtClaveConcepto.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If
        Return True
    End Function
    Private Function Valida_ExisteConcepto() As Boolean
        ' Reads the flag left by the preceding Leer_Concepto, so it must run right after that
        ' read.
        If bolExisteRegistro = False Then
            Beep()
            ErrorProv.SetError(txtClaveConcepto, MsgErr(8))
            Return False
        Else
            ErrorProv.SetError(txtClaveConcepto, "")
        End If
        Return True
    End Function
    Private Function Valida_Cantidad() As Boolean
        ' IsNumeric accepts formatted text such as "1,250.00" under a culture with comma grouping,
        ' so values already formatted by this form pass again.
        If IsNumeric(txtCantidad.Text) = False Then
            Beep()
            ErrorProv.SetError(txtCantidad, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtCantidad, "")
        End If
        Return True
    End Function
    Private Function Valida_Unitario() As Boolean
        If IsNumeric(txtUnitario.Text) = False Then
            Beep()
            ErrorProv.SetError(txtUnitario, MsgErr(2))
            Return False
        Else
            ErrorProv.SetError(txtUnitario, "")
        End If
        Return True
    End Function

    '!!!!!!! CALCULO DE CONSUMO ANUAL !!!!!!!!!!
    Private Sub Calcula_ConsumoAnual()
        ' Sums aSubtotal over all the client's invoices loaded by Carga_Facturas; a row whose
        ' value cannot convert, such as DBNull, is skipped by the empty Catch. With no invoices
        ' the "#,###.00" format shows ".00".
        decConsumoAnual = 0
        ' Carga los conceptos de las facturas del rfc
        Carga_Facturas()
        ' Suma el subtotal de las facturas del rfc
        Dim y As String = davCdx.Count.ToString
        ' The count goes through text back to an Integer; with zero rows the loop body never runs.
        Dim x As Integer = Val(y)
        For intI = 1 To x
            Try
                decConsumoAnual = decConsumoAnual + CDec(davCdx(intI - 1).Item("aSubtotal"))
            Catch ex As Exception
            End Try
        Next
        ' Exhibe el importe anual facturado
        lblConsumoAnual.Text = Format(decConsumoAnual, "#,###.00").ToString
    End Sub
    Private Sub Carga_Facturas()
        ' Loads every row of vwRfcFacturas for the typed client key into a fresh DataSet and
        ' exposes it through davCdx.
        Try
            ' Lee las facturas del RFC en turno
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strCdx = "SELECT * FROM vwRfcFacturas WHERE aRfc = " & PreparaStr(txtClaveRfc.Text.ToString)
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFC)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblGrid")
            If Not (dasCdx Is Nothing) Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tblGrid").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    Private Sub ActivarInactivar_Imprimir(ByVal bolValor As Boolean)
        ' Index 15 is the print button.
        tbaPrincipal.Buttons(15).Enabled = bolValor
    End Sub
    Private Sub ActivarInactivar_Cancelar(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons(17).Enabled = bolValor
    End Sub

    Private Sub ActivarInactivar_camposCliente(ByVal bolvalor As Boolean)
        ' Client lookup and new-client buttons are turned off once a client is accepted, so the
        ' client cannot change mid-invoice.
        tbaPrincipal.Buttons(1).Enabled = bolvalor
        tbaPrincipal.Buttons(3).Enabled = bolvalor
    End Sub

    Private Sub ActivarInactivar_camposFactura(ByVal bolValor As Boolean)
        ' Concept buttons and the concept key box are switched together.
        tbaPrincipal.Buttons(5).Enabled = bolValor
        tbaPrincipal.Buttons(7).Enabled = bolValor
        txtClaveConcepto.Enabled = bolValor
    End Sub

    Private Sub ActivarInactivar_CantidadUnitario(ByVal bolValor As Boolean)
        txtCantidad.Enabled = bolValor
        txtUnitario.Enabled = bolValor
    End Sub

    '****** FUNCIONES PARA EL @ PROGRAMADOR@ ******

    Private Function PreparaStr(ByVal strValor As String) As String
        ' Si strValor es nulo, regresa la palabra NULL
        If strValor.Trim = "" Then
            ' Empty or blank text becomes the unquoted keyword NULL; otherwise single quotes are
            ' doubled and the trimmed text is quoted, e.g. " AB'C " becomes 'AB''C'. The argument
            ' must not be Nothing, since Trim is called on it first.
            Return "NULL"
        End If
        ' Duplica las comillas dentro del valor
        strValor = Replace(strValor, "'", "''")
        ' Ahora regresa el valor encerrado entre comillas
        Return "'" & strValor.Trim & "'"

    End Function
    ''' <summary>
    ''' Writes the invoice header: folio first, so a failure there stops before anything is
    ''' inserted, then the reference, then one INSERT, then an audit entry.
    ''' </summary>
    Private Sub Grabar_factura()
        Try
            bolError = False
            ' Genera_folio sets bolError itself on failure, which is why the flag is cleared just
            ' before.
            Genera_folio()
            If bolError Then Exit Sub
            ' Asigna el folio al modulo
            modFactura = CInt(intFolio)
            Genera_referencia()
            modReferencia = intRef
            lblSubtotal.Text = "0"
            ' HACE INSERT 
            strFechaG = Format(CDate(dtpFecha.Text), "yyyyMMdd").ToString
            ' VALUES is positional, so the order must match RfcFacturas: folio, client key, date
            ' as eight-digit yyyyMMdd text, subtotal, IVA, decPropina, IVA withheld, ISR withheld,
            ' a "0" field, status and reference. Amounts go in unquoted; the other values are
            ' quoted by PreparaStr.
            strFacturas = "INSERT INTO RfcFacturas VALUES (" & _
            PreparaStr(intFolio.ToString) & "," & _
            PreparaStr(txtClaveRfc.Text.Trim) & "," & _
            PreparaStr(strFechaG) & "," & _
            decSubtotal & "," & _
            decIva & "," & _
            decPropina & "," & _
            decRetIva & "," & _
            decRetIsr & "," & _
            PreparaStr("0") & "," & _
            PreparaStr(strStatusFactura) & "," & _
            PreparaStr(intRef.ToString) & ")"

            dapFacturas.InsertCommand = New SqlCommand(strFacturas, cnnBDRFC)
            strDatos = strFacturas
            ' Actualiza_Datos shows its own error and does not rethrow; it sets bolError, so the
            ' lines below are skipped when the insert fails.
            Actualiza_Datos()
            If bolError Then Exit Sub
            ' The audit line records type "A" with the folio, total, client key and name.
            strTipo = "A" : strActividad = "Alta: Factura " & intFolio.ToString & "  " & Format(decTotal, "#,##0.00").ToString & ",  " & txtClaveRfc.Text.Trim & " " & lblNombre.Text.Trim : Registra_seguridad()
            Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            dapFacturas.Dispose()

        End Try
    End Sub
    ''' <summary>
    ''' Inserts the grid rows into RfcCardex through DataAdapter.Update, which runs the
    ''' InsertCommand once per row in the Added state. Folio and date are written into the SQL text,
    ''' the client key is one fixed parameter, and the other four parameters take their values from
    ''' the row columns named as source columns.
    ''' </summary>
    Private Sub Grabar_cardex()

        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            ' The cardex date is today's date, while the header uses the date in dtpFecha.
            Dim strFechaX As String = Format(CDate(Today), "yyyyMMdd").ToString

            Dim cmdCardex As New SqlCommand("Insert RfcCardex (RfcCardex_Factura,RfcCardex_Rfc,RfcCardex_Fecha,RfcCardex_ClaveConcepto,RfcCardex_DescripcionConcepto,RfcCardex_Cantidad,RfcCardex_Unitario) values (" & intFolio.ToString & ",@aRfc,'" & strFechaX & "',@aClave,@aDescripcion,@aCantidad,@aUnitario)")
            cmdCardex.Parameters.AddWithValue("@aRfc", txtClaveRfc.Text.Trim)
            cmdCardex.Parameters.Add("@aClave", SqlDbType.Char, 4, "aClave")
            cmdCardex.Parameters.Add("@aDescripcion", SqlDbType.Char, 180, "aDescripcion")
            cmdCardex.Parameters.Add("@aCantidad", SqlDbType.Decimal, 9, "aCantidad")
            cmdCardex.Parameters.Add("@aUnitario", SqlDbType.Decimal, 9, "aUnitario")
            cmdCardex.Connection = cnnBDRFC
            ' Evento actualizar base de datos 
            dapCardex.InsertCommand = cmdCardex
            ' Carga_FormatoGrid loads tblGrid with no rows when its filter matches none, so every
            ' line here comes from AddNew and is in the Added state, and only the InsertCommand is
            ' needed.
            dapCardex.Update(dasCardex, "tblGrid")
        Catch ex As Exception
            ' An error here is only shown; the form is still reset below, which clears the grid.
            MessageBox.Show(ex.Message.ToString())
        Finally
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        ' Inicializa controles
        Proceso_cancelar()
        txtClaveRfc.Focus()

    End Sub

    Private Sub Genera_folio()
        Try
            cnnBDRFCfolio.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfolio.Open()
            cmdFolio = New SqlCommand(strIncFolio, cnnBDRFCfolio)
            ' The scalar result is converted to Integer; any failure is shown and flags bolError
            ' so Grabar_factura stops.
            intFolio = cmdFolio.ExecuteScalar
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
            bolError = True
        Finally
            cmdFolio.Dispose()
            cnnBDRFCfolio.Close()
            cnnBDRFCfolio.Dispose()
        End Try
    End Sub
    Private Sub Genera_referencia()

        Try
            cnnBDRFCRef.ConnectionString = modstrcnnBDRFC
            cnnBDRFCRef.Open()
            cmdRef = New SqlCommand(strIncRef, cnnBDRFCRef)
            ' Works like the folio, but a failure is only shown and bolError is not set.
            intRef = cmdRef.ExecuteScalar
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            cmdRef.Dispose()
            cnnBDRFCRef.Close()
            cnnBDRFCRef.Dispose()
        End Try
    End Sub
    Private Sub Leer_Factura2()
        Try
            cnnBDRFCfactura.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfactura.Open()
            ' Reads the stored invoice by folio text; its DataView is passed to the report dialog
            ' through modDataView.
            strFactura = "SELECT * FROM vwRfcFacturaH WHERE aNumeroFactura = " & PreparaStr(modStrFactura)
            dapFactura.SelectCommand = New SqlCommand(strFactura, cnnBDRFCfactura)
            dasFactura = New DataSet
            dapFactura.Fill(dasFactura, "tblFactura")
            If Not (dasFactura Is Nothing) Then
                davFactura = New DataView
                davFactura = dasFactura.Tables("tblFactura").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            dapFactura.Dispose()
            dasFactura.Dispose()
            cnnBDRFCfactura.Close()
            cnnBDRFCfactura.Dispose()
        End Try
    End Sub
End Class
