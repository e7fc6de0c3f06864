' Cancels an electronic payment receipt: the user loads a receipt by folio, reviews its client and
' detail rows, picks a cancellation reason and confirms. Loading goes through
' Proceso_consultarFacturas, which reads the RfcDocPag header, then the client and its city
' through nested readers on separate connections, then binds the detail rows to grdCdx. Cancelling
' first checks that the receipt's PDF exists. When flag 8 of mVecRfc is on, it asks the PAC web
' service to cancel the UUID, and only after that succeeds does it delete the detail rows, blank
' the header, watermark the PDF and optionally e-mail and log the result. Form state passes
' between these steps through shared fields and labels, so a receipt must be loaded before the
' cancel button is used; configuration flags are single characters of mVecRfc read by position
' with Mid.
Option Strict Off
Imports System.Data.SqlClient
Public Class frmRfc_CanRecElePag

    Dim frmEnviando As New CydaVik.frmRfc_Enviando
    Dim claImpTxt As New claseImporteAtexto

    Dim proProc As New Process

    ''' <summary>
    ''' Separate connections let Leer_Rfc keep its reader open while Leer_Ciudad queries on another,
    ''' since a SqlConnection without MARS allows only one open reader at a time. cnnBDRFC also
    ''' carries every write made by Actualiza_datos.
    ''' </summary>
    Dim cnnBDRFC As New SqlConnection
    Dim cnnBDRFCrfc As New SqlConnection
    Dim cnnBDRFCciudad As New SqlConnection
    Dim cnnBDRFCcdx As New SqlConnection

    Dim dapFacturas As New SqlDataAdapter
    Dim cmdFacturas As New SqlCommand
    Dim darFacturas As SqlDataReader
    Dim strFacturas As String
    Dim strDatos As String

    Dim cmdDatos As New SqlCommand
    Dim dapClientes As New SqlDataAdapter
    Dim cmdClientes As New SqlCommand
    Dim darClientes As SqlDataReader
    Dim strClientes As String

    Dim dapCiudades As New SqlDataAdapter
    Dim cmdCiudades As New SqlCommand
    Dim darCiudades As SqlDataReader
    Dim strCiudades As String

    Dim dapCdx As New SqlDataAdapter
    Dim cmdCdx As New SqlCommand
    Dim dasCdx As New DataSet
    Dim davCdx As New DataView
    Dim darCdx As SqlDataReader
    Dim strCdx As String
    Dim intI As Integer
    Dim intJ As Integer
    ''' <summary>
    ''' Sort state kept between header clicks by Orden_grid: intCol is the last clicked column,
    ''' intColAnt the one before it, and strColSort is "Asc" or "Desc" (Nothing until the first
    ''' header click).
    ''' </summary>
    Dim intRenglon As Integer = -1
    Dim intCol As Integer = -1
    Dim intColAnt As Integer = -1
    Dim strColSort As String

    Dim bolExisteRegistro As Boolean
    Dim strClaveCiudad As String
    Dim decSubtotal As Decimal
    Dim decIva As Decimal
    Dim decTotal As Decimal
    Dim intReg As Integer
    Dim intMensaje As Integer
    Dim Respuesta As Object
    Dim strZfac As String = "ZFACTURA"
    Dim strCero As String = "0"
    Dim strStatusFac As String

    Dim opfExplorador As New OpenFileDialog
    Dim stmRuta As System.IO.Stream
    Dim strEmail As String
    Dim strEmail1 As String
    Dim strEmail2 As String
    Dim strEmailX As String
    Dim strPdf1 As String
    Dim strPdf2 As String
    Dim strMarcaAgua As String
    ''' <summary>
    ''' strPF holds the Program Files folder chosen at Load; joined with strDirSie it locates the
    ''' watermark image used when a receipt is cancelled.
    ''' </summary>
    Dim strPF As String
    Dim strPdf As String
    Dim strDirSie As String = "\Sistemas SIERRA"
    Dim strDirUti As String = "\Utilerias SIERRA\Utilerias de Base de Datos SQL"
    Dim strDirFac As String = "\Facturación Rfc\Reps"
    Dim strDirCfdi As String = "\Facturación Rfc\Cfdi"

    ''' <summary>
    ''' bolInter is cleared right before the mail is sent and read afterwards to tell whether it
    ''' went out; CancelarToolStripButton_Click also uses it to choose the audit wording.
    ''' </summary>
    Dim bolInter As Boolean
    Dim bolSsl As Boolean
    Dim intSsl As Integer
    Dim strPath1 As String
    Dim strPath2 As String
    Dim datFecha As Date
    Dim dr1, dr2 As DataRow


    Dim intFolio, intFolioNota As Integer
    Dim intRef As Integer
    Dim intFolFac As Integer
    Dim intFolNota As Integer
    Dim intFac As Integer
    Dim strCveRfc As String
    Dim strFechaG As String
    Dim strFolio As String
    Dim strfechaG4 As String
    Dim strAsunto As String
    Dim strMensaje As String
    Dim strNumCli As String
    Dim strMon As String
    Dim decPropina As Decimal
    Dim decRetIva As Decimal
    Dim decRetIsr As Decimal
    Dim decTotSub As Decimal
    Dim decTot As Decimal
    Dim decTca As Decimal
    Dim decSub As Decimal
    Dim decTotRetIsr As Decimal
    Dim decTotRetIva As Decimal
    Dim decPorcIva As Decimal

    Dim strMsgTim As String
    Dim CertificadoPac As String
    Dim ClaveCertPac As String
    Dim certificadoSello As String
    Dim claveCertSello As String
    Dim strFactura As String
    ''' <summary>
    ''' Folder of receipt PDFs, filled by Reasignar_PathPdf and ending in a backslash so file names
    ''' can be appended; it is also the start folder of the PDF browse dialog.
    ''' </summary>
    Dim strPathPdf As String

    Dim strUuid As String
    Dim strTipRel As String

    Dim strFac As String
    ''' <summary>
    ''' Becomes True only when the PAC reply carries "200" in its first two status elements; it
    ''' gates the audit entry and success message in CancelarToolStripButton_Click.
    ''' </summary>
    Dim bolTimbrar As Boolean

    Dim cfdiBase As String
    Dim archxml As String
    Dim xsltCadenaoriginal As String
    Dim esquemaCFDv3 As String

    Dim strDocXml As String
    Dim strFecTktG As String
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region


    ''' <summary>
    ''' When the process reports an AMD64 architecture the 32-bit Program Files folder is used,
    ''' otherwise the regular one; strPF later builds the watermark path.
    ''' </summary>
    Private Sub frmRfc_CancelarFactura_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        ' Starts from an empty form: all labels blank, grid cleared, Nuevo disabled and the folio
        ' box enabled.
        Proceso_inicializar()

        ' Flag 1 shows the electronic-invoice picture and turns off the grid's built-in header
        ' sorting; Orden_grid still records a sort string on header clicks.
        If Mid(mVecRfc, 1, 1) = "1" Then
            PicFacEle.Visible = True
            grdCdx.AllowSorting = False
        End If

        If Mid(mVecRfc, 8, 1) = "1" Then
            lblUsuPac.Visible = False
            lblUsuPac.Text = mUsuPac.Trim
        Else
            lblUsuPac.Visible = False
            lblUsuPac.Text = ""
        End If

        ' lblDemo reflects mStaFac as it stood on entry; flag 11 then overwrites mStaFac ("1"
        ' gives 0, anything else 1), and that new value is what CancelarSf passes to the web
        ' service.
        If mStaFac = 0 Then
            lblDemo.Visible = True
        Else
            lblDemo.Visible = False
        End If

        If Mid(mVecRfc, 26, 1) = "1" Then
            Exhibe_Pesos()
        End If
        If Mid(mVecRfc, 11, 1) = "1" Then
            mStaFac = 0
        Else
            mStaFac = 1
        End If
        ' Setting index 1 fires cmbTipRel_SelectedIndexChanged, which clears and disables
        ' txtFacCxc, so the related-invoice box starts locked.
        cmbTipRel.SelectedIndex = 1
        txtFacCxc.Text = ""

        ' strPathPdf is set here so the PDF browse button has a start folder even before any
        ' cancellation runs.
        Reasignar_PathPdf()

        '======== Redimensionar formulario ========
        Dim objResizeForm As New claseResizeForm
        objResizeForm.ResizeForm(Me, mWidht, mHeight)
        ' mGrd is assigned before ResizeGrid is called, which takes no argument; keep this order
        ' when changing the resize block.
        mGrd = grdCdx
        objResizeForm.ResizeGrid()
        '====== Fin de Redimensionar formulario ========

        CenterToScreen()

        Dim iLogo As New CydaVik.claseLogoSierra
        iLogo.clase_ExhibeLogo()
        ' Failures loading the logo or icon are swallowed so a missing image never stops the form
        ' from opening.
        Try
            PicLogo.Image = iLogo.clase_picLogo1c
        Catch ex As Exception

        End Try

        Try
            Me.Icon = iLogo.clase_icon
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' A click can land on a column header or a cell; Orden_grid tells them apart by hit-testing
    ''' the cursor position.
    ''' </summary>
    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        Orden_grid()
    End Sub
    ''' <summary>
    ''' Highlights the whole current row; CurrentRowIndex is -1 when the grid has no rows, hence the
    ''' check.
    ''' </summary>
    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub
    ''' <summary>
    ''' Keeps the full row highlighted as the user moves between cells, with the same -1 guard for
    ''' an empty grid.
    ''' </summary>
    Private Sub grdCdx_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.CurrentCellChanged
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub
    ''' <summary>
    ''' Down arrow or Enter loads the typed folio; modStrFactura is the shared input
    ''' Proceso_consultarFacturas reads, so it is set before the call.
    ''' </summary>
    Private Sub txtFactura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFactura.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            modStrFactura = txtFactura.Text
            Proceso_consultarFacturas()
            txtFactura.Focus()
        End If
    End Sub
    ''' <summary>
    ''' mRecEle is zeroed before the search dialog and read back afterwards as the folio to load; if
    ''' the dialog leaves it at 0, the lookup runs for folio 0.
    ''' </summary>
    Private Sub cmnuConsultarFactura_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuConsultarFactura.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        mRecEle = 0
        Dim FConsultarRecPag As New CydaVik.frmRfc_ConsultarRecPag
        FConsultarRecPag.ShowDialog()
        FConsultarRecPag.Dispose()
        System.Windows.Forms.Cursor.Current = Cursors.Default
        modStrFactura = mRecEle.ToString
        Proceso_consultarFacturas()
    End Sub

    ''' <summary>
    ''' Resets the form for the next receipt and puts the cursor back on the folio box.
    ''' </summary>
    Private Sub Proceso_cancelar()
        Proceso_inicializar()
        txtFactura.Focus()
    End Sub
    ''' <summary>
    ''' Undoes everything Proceso_consultarFacturas showed. dasCdx.Clear empties the table that
    ''' davCdx views, so the grid empties and lblReg shows 0.
    ''' </summary>
    Private Sub Proceso_inicializar()
        fraIsrIva.Visible = False
        fraPropFol.Visible = False
        LblIvaTit.Text = "Iva"
        lblTotalTit.Text = "Total "
        lblTotalTit.ForeColor = System.Drawing.Color.Black
        lblRetIsr.Text = ""
        lblRetIva.Text = ""
        lblUuid.Text = ""
        lblCertSat.Text = ""

        NuevoToolStripButton.Enabled = False
        txtFactura.Enabled = True
        txtCli.Text = ""
        txtFactura.Text = ""
        lblNombre.Text = ""
        lblDireccion.Text = ""
        lblColonia.Text = ""
        lblCiudad.Text = ""
        lblRfc.Text = ""
        lblReferencia.Text = ""
        lblFecha.Text = ""
        lblFolio.Text = ""
        lblPropina.Text = ""

        dasCdx.Clear()
        lblReg.Text = davCdx.Count.ToString
    End Sub
    ''' <summary>
    ''' Entry point for loading a receipt from modStrFactura; empty text only refocuses the folio
    ''' box.
    ''' </summary>
    Private Sub Proceso_consultarFacturas()
        If modStrFactura = "" Then
            txtFactura.Focus()
            Exit Sub
        End If

        ' Non-numeric text makes CType throw here; like the empty string, it stops the lookup.
        Try
            modFactura = CType(modStrFactura, Integer)
        Catch ex As Exception
            txtFactura.Focus()
            Exit Sub
        End Try
        ' While a receipt is shown the folio box is locked and Nuevo is enabled; Proceso_cancelar
        ' reverses both. The text is written back before Leer_Recibo, which parses it again into
        ' intFolio.
        txtFactura.Text = modStrFactura
        txtFactura.Enabled = False

        NuevoToolStripButton.Enabled = True

        ' Header first: Leer_Recibo fills the client, date, amount and UUID that the cancel path
        ' reads later from the labels; Leer_Cdx then binds the detail rows.
        Leer_Recibo()
        Leer_Cdx()

        ' strMon "1" switches captions to dollars and divides IVA and tip by the exchange rate
        ' decTca; any other value keeps the peso captions.
        If strMon = "1" Then
            Exhibe_Dolares()
            If decIva = 0 Then
                decIva = 1
            End If
            decIva = decIva / decTca
            decPropina = decPropina / decTca
        Else
            Exhibe_Pesos()
        End If

        txtFactura.Focus()
    End Sub
    ''' <summary>
    ''' Binds the vwCdxPag rows of the loaded folio to grdCdx through a fresh DataSet table "tabCdx"
    ''' and its DefaultView; on error a message is shown and the grid keeps its previous source.
    ''' </summary>
    Private Sub Leer_Cdx()
        Try
            cnnBDRFCcdx.ConnectionString = modstrcnnBDRFC
            cnnBDRFCcdx.Open()
            strCdx = "SELECT * FROM vwCdxPag WHERE aFol = " & PreparaStr(modFactura)
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFCcdx)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabCdx").DefaultView
                grdCdx.DataSource = davCdx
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
    Private Sub Leer_Recibo2()
        Try
            bolExisteRegistro = False

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strFacturas = "SELECT * FROM vwRfcFacturas WHERE aFactura = " & PreparaStr(txtFactura.Text)
            cmdFacturas = New SqlCommand(strFacturas, cnnBDRFC)
            dapFacturas.SelectCommand = New SqlCommand(strFacturas, cnnBDRFC)
            darFacturas = cmdFacturas.ExecuteReader
            If darFacturas.HasRows Then
                If darFacturas.Read Then

                    Try
                        mCli = darFacturas.GetString(3).Trim
                    Catch ex As Exception
                        mCli = ""
                    End Try
                    Try
                        datFecha = darFacturas.GetDateTime(1)
                    Catch ex As Exception
                        datFecha = Today.Date
                    End Try
                    Try
                        mFeSer = darFacturas.GetString(24).Trim
                    Catch ex As Exception
                        mFeSer = ""
                    End Try
                    Try
                        strStatusFac = darFacturas.GetString(9).Trim
                    Catch ex As Exception
                        strStatusFac = "0"
                    End Try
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
    ''' Reads the RfcDocPag row whose folio is modFactura and spreads it over the form. Columns are
    ''' taken by ordinal, so a change in the table's column order shifts what lands in each field.
    ''' Each value falls back to a default (empty text, today, 0) when it is NULL or of another
    ''' type, and bolExisteRegistro ends True only when a row was read.
    ''' </summary>
    Private Sub Leer_Recibo()
        Try
            bolExisteRegistro = False

            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strFacturas = "SELECT * FROM RfcDocPag WHERE RfcDocPag_Fol = " & PreparaStr(modFactura)
            cmdFacturas = New SqlCommand(strFacturas, cnnBDRFC)
            dapFacturas.SelectCommand = New SqlCommand(strFacturas, cnnBDRFC)
            darFacturas = cmdFacturas.ExecuteReader
            If darFacturas.HasRows Then
                If darFacturas.Read Then

                    Try
                        txtCli.Text = darFacturas.GetString(3).Trim   'RfcDocPag_Cli
                    Catch ex As Exception
                        txtCli.Text = ""
                    End Try
                    ' Leer_Rfc looks the client up by txtCli.Text, so the client key must be
                    ' written first; strCveRfc then copies the RFC that Leer_Rfc put in lblRfc.
                    Leer_Rfc()
                    intFolio = CType(txtFactura.Text, Integer)
                    strCveRfc = lblRfc.Text
                    Try
                        mFeSer = darFacturas.GetString(1).Trim   'RfcDocPag_FeSer
                    Catch ex As Exception
                        mFeSer = ""
                    End Try
                    lblFeSer.Text = mFeSer
                    Try
                        datFecha = darFacturas.GetDateTime(2)   'RfcDocPag_Fec
                    Catch ex As Exception
                        datFecha = Today.Date
                    End Try
                    lblFecha.Text = datFecha.Date.ToString
                    ' strFechaG keeps the receipt date as yyyyMMdd; Proceso_Cancelar_Recibo
                    ' rebuilds it from datFecha before use.
                    strFechaG = Format(datFecha.Date, "yyyyMMdd").ToString
                    Try
                        decTot = darFacturas.GetDecimal(4)   'RfcDocPag_Imp
                    Catch ex As Exception
                        decTot = 0
                    End Try
                    Try
                        ' An empty UUID here later makes the PAC step report the receipt as not
                        ' stamped, so cancellation stops before any database change.
                        mUuid = darFacturas.GetString(28).Trim     'RfcDocPag_Uuid 
                    Catch ex As Exception
                        mUuid = ""
                    End Try
                    lblUuid.Text = mUuid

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
    ''' <summary>
    ''' Turns a value into a SQL literal for the statements built as strings. Blank or
    ''' whitespace-only input gives the unquoted word NULL; otherwise single quotes are doubled and
    ''' the trimmed text is wrapped in quotes, e.g. " O'Neil " becomes 'O''Neil'. Numbers are
    ''' converted to text first under Option Strict Off, so PreparaStr(0) yields '0'. A blank key in
    ''' a WHERE clause gives "= NULL", which under default ANSI null handling matches no row, while
    ''' in an UPDATE it stores NULL.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return ("'" & strValor.Trim & "'")
    End Function
    ''' <summary>
    ''' Reads the RfcClientes row for txtCli.Text into the RFC, name, address and colony labels and
    ''' both e-mail fields. Leer_Ciudad runs while this reader is still open, which is why it uses
    ''' its own connection. strEmail1 copies the primary address for Grabar_Mail and the audit text.
    ''' </summary>
    Private Sub Leer_Rfc()
        Try
            cnnBDRFCrfc.ConnectionString = modstrcnnBDRFC
            cnnBDRFCrfc.Open()
            strClientes = "SELECT * FROM RfcClientes WHERE RfcClientes_Cli = " & PreparaStr(txtCli.Text)
            cmdClientes = New SqlCommand(strClientes, cnnBDRFCrfc)
            dapClientes.SelectCommand = New SqlCommand(strClientes, cnnBDRFCrfc)
            darClientes = cmdClientes.ExecuteReader
            If darClientes.HasRows Then
                If darClientes.Read Then

                    Try
                        lblRfc.Text = darClientes.GetString(1).Trim 'RfcClientes_Rfc
                    Catch ex As Exception
                        lblRfc.Text = ""
                    End Try
                    Try
                        lblNombre.Text = darClientes.GetString(3).Trim 'RfcClientes_Nom
                    Catch ex As Exception
                        lblNombre.Text = ""
                    End Try
                    Try
                        ' The address joins street (column 4) and exterior number (column 15); if
                        ' either is NULL the whole address becomes empty, not just the missing
                        ' part.
                        lblDireccion.Text = darClientes.GetString(4).Trim & " " & darClientes.GetString(15).Trim 'RfcClientes_Cal + RfcClientes_NumEx
                    Catch ex As Exception
                        lblDireccion.Text = ""
                    End Try
                    Try
                        lblColonia.Text = darClientes.GetString(5).Trim 'RfcClientes_Col
                    Catch ex As Exception
                        lblColonia.Text = ""
                    End Try
                    Try
                        strClaveCiudad = darClientes.GetString(9).Trim  'RfcClientes_CveCiu
                    Catch ex As Exception
                        strClaveCiudad = ""
                    End Try
                    Leer_Ciudad()
                    Try
                        strEmail = darClientes.GetString(14).Trim 'RfcClientes_Email
                    Catch ex As Exception
                        strEmail = ""
                    End Try
                    strEmail1 = strEmail
                    Try
                        strEmail2 = darClientes.GetString(17).Trim 'RfcClientes_Email2
                    Catch ex As Exception
                        strEmail2 = ""
                    End Try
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
    ''' Resolves strClaveCiudad to the city name; when no row matches, lblCiudad keeps its current
    ''' text, which Proceso_inicializar blanks on every reset.
    ''' </summary>
    Private Sub Leer_Ciudad()
        Try
            cnnBDRFCciudad.ConnectionString = modstrcnnBDRFC
            cnnBDRFCciudad.Open()
            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = " & PreparaStr(strClaveCiudad)
            cmdCiudades = New SqlCommand(strCiudades, cnnBDRFCciudad)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRFCciudad)
            darCiudades = cmdCiudades.ExecuteReader
            If darCiudades.HasRows Then
                If darCiudades.Read Then
                    lblCiudad.Text = darCiudades.GetString(1).Trim 'RfcCiudades_Nombre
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
    Private Sub Exhibe_grid()
        Try
            cnnBDRFCcdx.ConnectionString = modstrcnnBDRFC
            cnnBDRFCcdx.Open()
            strCdx = "SELECT * FROM vwRfcCardex WHERE aFactura = " & PreparaStr(modStrFactura)
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFCcdx)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblGrid")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tblGrid").DefaultView
                grdCdx.DataSource = davCdx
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
    ''' Hit-tests the mouse position; on a column header it sets the direction: the first header
    ''' click ever gives "Asc", the same column again flips Asc and Desc, another column resets to
    ''' "Asc". Example: header 2 gives Asc, header 2 again Desc, header 3 Asc. The result, the
    ''' column's mapping name plus the direction, goes to the shared modStrSort; no sort is applied
    ''' here. strColSort starts as Nothing, which VB compares equal to "".
    ''' </summary>
    Private Sub Orden_grid()
        Dim pt As System.Drawing.Point = grdCdx.PointToClient(Cursor.Position)
        Dim hti As System.Windows.Forms.DataGrid.HitTestInfo = grdCdx.HitTest(pt)

        If hti.Type = DataGrid.HitTestType.ColumnHeader Then
            intColAnt = intCol
            intCol = hti.Column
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
            intCol = hti.Column
            ' Relies on table style 0 having its columns in the same order as the hit-test column
            ' index.
            modStrSort = grdCdx.TableStyles(0).GridColumnStyles(intCol).MappingName & " " & strColSort
        End If
        ' Whatever was clicked, the current row is highlighted again afterwards.
        intRenglon = grdCdx.CurrentRowIndex
        If intRenglon <> -1 Then
            grdCdx.Select(intRenglon)
        End If
    End Sub
    Private Sub Calcula_total()
        decSubtotal = 0
        decTotal = 0
        '===========================================
        ' Suma los importes y los exhibe en el grid
        intReg = CType(davCdx.Count.ToString, Integer)
        If davCdx.Count > 0 Then
            For intI = 0 To davCdx.Count - 1
                grdCdx.CurrentRowIndex = intI
                Try
                    decSub = CType(davCdx(grdCdx.CurrentRowIndex)("aExtension"), Decimal)
                Catch ex As Exception

                End Try
                decSubtotal = decSubtotal + decSub
                grdCdx.UnSelect(grdCdx.CurrentRowIndex)
            Next
        End If
        Try
            decPorcIva = (decIva / decSubtotal) * 100
        Catch ex As Exception
            decPorcIva = 0
        End Try
        LblIvaTit.Text = "Iva " & Format(decPorcIva, "#,##0.00").ToString & "%"
        Calcular_Retenciones()
        decTotRetIsr = Math.Round(decTotRetIsr, 2)
        decTotRetIva = Math.Round(decTotRetIva, 2)

        mTotIsrRet = decTotRetIsr     ' Retención ISR
        mTotIvaRet = decTotRetIva     ' Retención Iva

        decTotal = decSubtotal + decIva - decTotRetIsr - decTotRetIva
        lblRetIsr.Text = Format(mTotIsrRet, "#,##0.00").ToString
        lblRetIva.Text = Format(mTotIvaRet, "#,##0.00").ToString

        lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString
        lblIva.Text = Format(decIva, "#,##0.00").ToString
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString

        '=====================
        '- Exhibe el total de registros

        lblReg.Text = davCdx.Count.ToString
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.CurrentRowIndex = 0
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If

    End Sub
    Private Sub Calcular_Retenciones()
        Select Case modTipoSistema
            Case "0"
                decTotRetIsr = 0
                decTotRetIva = 0
                mTotIsrRet = 0     ' Retención ISR
                mTotIvaRet = 0     ' Retención Iva
            Case "1", "2"
                decTotRetIsr = (decSubtotal * moddecIsrRet) / 100
                decTotRetIva = ((decSubtotal * decPorcIva) / 100) * moddecIvaRet
                mTotIsrRet = decTotRetIsr     ' Retención ISR
                mTotIvaRet = decTotRetIva     ' Retención Iva
        End Select
    End Sub

    ''' <summary>
    ''' Order matters: confirmation, then the PAC cancel, which exits with nothing changed on
    ''' failure, then the database changes, then the PDF watermark and the e-mail.
    ''' </summary>
    Private Sub Proceso_Cancelar_Recibo()
        ' Flags 2 or 3 ask for an e-mail on cancel; a client without an address gets a question
        ' whose default is No, and No aborts before anything changes. DialogResult.No and
        ' MsgBoxResult.No share the value 7, so the comparison holds under Option Strict Off.
        If Mid(mVecRfc, 2, 1) = "1" Or Mid(mVecRfc, 3, 1) = "1" Then
            If Len(strEmail) = 0 Then
                Respuesta = MessageBox.Show("Solicitó enviar el recibo por correo electrónico al cancelar," & Chr(13) &
                            "pero este cliente no tiene correo electrónico asignado." & Chr(13) &
                            "No será enviado el recibo al cliente al cancelar." & Chr(13) &
                            "Confirmar cancelación, sin enviar correo electrónico.", "Sin correo electrónico...", MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If Respuesta = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If

        strNumCli = txtCli.Text
        mCli = lblNombre.Text.Trim
        ' The caller has already checked lblFecha is not empty; mFec in dd-MM-yyyy form is part of
        ' the PDF file name.
        mFec = Format(CDate(lblFecha.Text), "dd-MM-yyyy").ToString.Trim
        mFac = txtFactura.Text.Trim
        intFac = CType(mFac, Integer)
        mCliRfc = lblRfc.Text.Trim
        mCliNom = lblNombre.Text.Trim
        mUuid = lblUuid.Text.Trim
        Try
            ' Pads the related invoice to 8 digits, e.g. "123" becomes "00000123"; an empty box
            ' gives eight zeros, and more than 8 characters makes StrDup throw on a negative
            ' count, leaving strFac empty.
            strFac = StrDup(8 - Len(txtFacCxc.Text.Trim), "0") & txtFacCxc.Text.Trim
        Catch ex As Exception
            strFac = ""
        End Try

        If cmbTipRel.SelectedIndex = 0 Then
            strTipRel = "Motivo: " & cmbTipRel.SelectedItem & "  Factura: " & strFac
        Else
            strTipRel = "Motivo: " & cmbTipRel.SelectedItem
        End If
        ' strFactura was built by CancelarToolStripButton_Click as series plus the folio padded to
        ' 8 digits.
        Respuesta = MessageBox.Show("Desea cancelar el recibo electrónico de pago ?" & vbCr & vbCr &
                        "Recibo: " & strFactura & " del " & mFec & vbCr &
                        "Cliente: " & strNumCli & " " & mCliRfc & " " & mCliNom & vbCr & vbCr &
                        "Recuerde que de acuerdo al SAT, sólo se permite" & vbCr &
                        "cancelar facturas con 72 horas de emitidas." & vbCr & vbCr &
                        "Aviso: Una vez cancelada, ya no podrá recuperarla.", "Cuidado!", MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Exclamation)

        ' With flag 8 on, the PAC must confirm the cancellation before anything changes; with it
        ' off, this block is skipped and the local cancellation proceeds without a PAC call.
        If Respuesta = MsgBoxResult.Yes Then
            mNomPac = ""
            If Mid(mVecRfc, 8, 1) = "1" Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                bolTimbrar = False
                strMsgTim = ""
                Select Case mNumPac
                    Case 0
                        mNomPac = "Solución Factible"
                        SolucionFactible()
                    Case 1
                        mNomPac = "Buzón Fiscal"
                    Case 2
                        mNomPac = "Edicom"
                End Select
                System.Windows.Forms.Cursor.Current = Cursors.Default
                ' A refused or failed PAC call exits here, before Borrar_Cdx, so the database and
                ' PDF stay as they were; strMsgTim carries the service message or the exception
                ' text.
                If Not bolTimbrar Then
                    MessageBox.Show("Error al cancelar recibo electrónico de pago " & strFactura & vbCr & vbCr &
                    "*** El recibo electrónico de pago no fué cancelado ***" & vbCr & strMsgTim & vbCr &
                    "Verique que haya internet." & vbCr & vbCr &
                    "De acuerdo al SAT, sólo se permite" & vbCr &
                    "cancelar facturas con 72 horas de emitidas." & vbCr & strMsgTim & vbCr & vbCr &
                    "Comuniquese con el PAC " & mNomPac & ", que es con el que contrató el servicio de timbrado.", "Timbre NO autorizado...", _
                     MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    MessageBox.Show("Recibo electrónico de pago cancelado con exito.", "Cancealción autorizada...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            ' A receipt number longer than the configured width is padded to 8 digits, as the
            ' receipt's PDF was named, without changing the setting. txtFactura's MaxLength of 8
            ' keeps the StrDup count non-negative. Example: modintDigFac 6 and "42" give "000042".
            Dim intDigFac As Integer = modintDigFac
            If Len(txtFactura.Text.Trim) > modintDigFac Then
                intDigFac = 8
            End If

            mFac = StrDup(intDigFac - Len(txtFactura.Text.Trim), "0") & txtFactura.Text.Trim
            strFechaG = Format(datFecha.Date, "yyyyMMdd").ToString

            strfechaG4 = Format(Today.Date, "yyyyMMdd").ToString
            If strMon = "1" Then
                decSubtotal = decSubtotal * decTca
                decIva = decIva * decTca
                decPropina = decPropina * decTca
            End If

            If Mid(mVecRfc, 32, 1) = "1" Then
                intFolNota = 0
            Else
                intFolNota = intFolioNota
            End If
            '==========================================================
            '= Actualiza RfcDocPag ó RfcNotas/Facturas = canceladas ==
            strZfac = "CANCELADA"
            ' Detail rows in RfcCdxPag are removed first, then the header row is kept but marked:
            ' description "C A N C E L A D A", amount '0' and UUID NULL, because PreparaStr("")
            ' yields NULL. Actualiza_datos shows SQL errors without rethrowing, so the header
            ' update runs even if the delete failed. The adapter's DeleteCommand only holds the
            ' text; execution happens in Actualiza_datos through strDatos.
            Borrar_Cdx()
            strFacturas = "UPDATE RfcDocPag SET RfcDocPag_Des = " & PreparaStr("C A N C E L A D A") & " ,RfcDocPag_Imp = " &
            PreparaStr(0) & " ,RfcDocPag_Uuid = " & PreparaStr("") & " WHERE RfcDocPag_Fol = " & PreparaStr(intFac)
            dapFacturas.DeleteCommand = New SqlCommand(strFacturas, cnnBDRFC)
            strDatos = strFacturas
            Actualiza_datos()
            dapFacturas.Dispose()


            ' The PDF steps run when any of flags 1, 8 or 22 is on, the same flags under which
            ' CancelarToolStripButton_Click required the PDF to exist.
            If Mid(mVecRfc, 1, 1) = "1" Or Mid(mVecRfc, 8, 1) = "1" Or Mid(mVecRfc, 22, 1) = "1" Then
                Try
                    ' Replaces characters not allowed in Windows file names with spaces, then
                    ' collapses runs of spaces with one pass each for 4, 3 and 2; five spaces
                    ' become two, then one. Example: "Pérez, S.A." becomes "Pérez S A ". The
                    ' result must match the name the PDF was saved under, and
                    ' CancelarToolStripButton_Click applies the same list.
                    mCli = Replace(mCli, ".", " ")
                    mCli = Replace(mCli, "-", " ")
                    mCli = Replace(mCli, ",", " ")
                    mCli = Replace(mCli, "'", " ")
                    mCli = Replace(mCli, "\", " ")
                    mCli = Replace(mCli, "/", " ")
                    mCli = Replace(mCli, ":", " ")
                    mCli = Replace(mCli, "*", " ")
                    mCli = Replace(mCli, "?", " ")
                    mCli = Replace(mCli, "<", " ")
                    mCli = Replace(mCli, ">", " ")
                    mCli = Replace(mCli, "|", " ")
                    mCli = Replace(mCli, Chr(34), " ")
                    mCli = Replace(mCli, "    ", " ")
                    mCli = Replace(mCli, "   ", " ")
                    mCli = Replace(mCli, "  ", " ")
                Catch ex As Exception

                End Try
                Reasignar_PathPdf()
                ' strPdf1 is the issued PDF and strPdf2 the cancelled copy, with "C" right after
                ' the folio: series "A" and folio "000042" give "A000042 <date> <name>.pdf" and
                ' "A000042C <date> <name>.pdf".
                strPdf1 = strPathPdf & mFeSer & mFac & " " & mFec & " " & mCli & ".pdf"
                strPdf2 = strPathPdf & mFeSer & mFac & "C " & mFec & " " & mCli & ".pdf"

                strMarcaAgua = strPF & strDirSie & "\Facturación Rfc\Logos\Cancelado.png"
                ' The original is deleted only after the watermarked copy was written; if stamping
                ' fails, the original stays in place.
                Dim bolMarcaOk As Boolean = False
                Try
                    AddWatermarkImage(strPdf1, strPdf2, strMarcaAgua)
                    bolMarcaOk = True
                Catch ex As Exception

                End Try
                Try
                    If bolMarcaOk Then Kill(strPdf1)
                Catch ex As Exception

                End Try
                ' When mBolCedisRfc or mBolRemoteRfc is set, the cancelled PDF is also copied to
                ' mPathPdfReCedis, overwriting any file there, and the uncancelled copy in that
                ' folder is deleted; any failure is ignored.
                If mBolCedisRfc Or mBolRemoteRfc Then
                    Try
                        System.IO.File.Copy(strPdf2, mPathPdfReCedis & mFeSer & mFac & "C " & mFec & " " & mCli & ".pdf", True)
                        Try
                            System.IO.File.Delete(mPathPdfReCedis & mFeSer & mFac & " " & mFec & " " & mCli & ".pdf")
                        Catch ex As Exception

                        End Try
                    Catch ex As Exception

                    End Try
                End If

                '============================
                '= Envío del mail del recibo Pdf cancelado ==
                bolInter = False
                ' bolInter was cleared just above, so it reads True afterwards only if
                ' Enviar_Email sets it; the outcome picks the message Grabar_Mail records.
                If Mid(mVecRfc, 2, 1) = "1" Or Mid(mVecRfc, 3, 1) = "1" Then
                    frmEnviando.Show("Enviando Email...")
                    Enviar_Email()
                    If bolInter = False Then
                        Beep()
                        MessageBox.Show("Hay problemas con el internet." & Chr(13) & "No se envió el correo electrónico.", "Correo electrónico no enviado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        strMensaje = "No se envió correo.  Error en internet - Rfc."
                    Else
                        strMensaje = "Documento PDF Cancelado Enviado"
                    End If
                    Grabar_Mail()
                    frmEnviando.Hide()
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Deletes the detail rows of intFac through Actualiza_datos, which shows its own SQL errors,
    ''' so this Catch only sees failures while building the command.
    ''' </summary>
    Private Sub Borrar_Cdx()
        Try
            strCdx = "DELETE RfcCdxPag WHERE RfcCdxPag_Fol = " & PreparaStr(intFac)
            dapCdx.DeleteCommand = New SqlCommand(strCdx, cnnBDRFC)
            strDatos = strCdx
            Actualiza_datos()
            dapCdx.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Writes a copy of sourceFile to outputFile with watermarkImage stamped in the centre of every
    ''' page. Size and centre come from the first page, rotation applied, and are reused for every
    ''' page. An image larger than the page in either dimension is scaled to fit with its
    ''' proportions kept. Example: a 612×792 page and a 300×200 image give position (156, 296). On
    ''' error the reader, stamper and stream are closed and the exception is rethrown, so the caller
    ''' keeps the original.
    ''' </summary>
    Public Shared Sub AddWatermarkImage(ByVal sourceFile As String, ByVal outputFile As String, ByVal watermarkImage As String)
        Dim reader As iTextSharp.text.pdf.PdfReader = Nothing
        Dim rect As iTextSharp.text.Rectangle
        Dim stamper As iTextSharp.text.pdf.PdfStamper = Nothing
        Dim img As iTextSharp.text.Image = Nothing
        Dim content As iTextSharp.text.pdf.PdfContentByte = Nothing
        Dim fontW As iTextSharp.text.pdf.BaseFont
        Dim rectW As iTextSharp.text.Rectangle = Nothing
        Dim numberOfPages As Integer = 0
        Dim xPos, yPos As Single
        Dim fsSalida As System.IO.FileStream = Nothing

        Try
            reader = New iTextSharp.text.pdf.PdfReader(sourceFile)
            rect = reader.GetPageSizeWithRotation(1)      ' size of first page
            fsSalida = New System.IO.FileStream(outputFile, System.IO.FileMode.Create)
            stamper = New iTextSharp.text.pdf.PdfStamper(reader, fsSalida)     'remember to close

            'set watermark properties
            img = iTextSharp.text.Image.GetInstance(watermarkImage)
            If img.Width > rect.Width OrElse img.Height > rect.Height Then
                img.ScaleToFit(rect.Width, rect.Height)
                xPos = (rect.Width - img.ScaledWidth) / 2
                yPos = (rect.Height - img.ScaledHeight) / 2
            Else
                xPos = (rect.Width - img.Width) / 2
                yPos = (rect.Height - img.Height) / 2
            End If

            img.SetAbsolutePosition(xPos, yPos)    ' position
            '===================================
            numberOfPages = reader.NumberOfPages
            ' GetOverContent draws above the existing page content, so the mark stays visible over
            ' text and images.
            For i = 1 To numberOfPages
                'get the direct content of the specified page
                content = stamper.GetOverContent(i)
                'add the watermark image to the destination content
                content.AddImage(img)
            Next
            ' Closing the stamper finishes writing the output PDF; the reader is closed after it.
            stamper.Close()
            reader.Close()
        Catch ex As Exception
            Try
                If stamper IsNot Nothing Then stamper.Close()
            Catch
            End Try
            If reader IsNot Nothing Then reader.Close()
            If fsSalida IsNot Nothing Then fsSalida.Close()
            Throw ex
        End Try
    End Sub
    Private Sub Proceso_CancelarCardex()
        Try
            strCdx = "UPDATE RfcCardex SET RfcCardex_StatusFac = " & PreparaStr(strCero) & " WHERE RfcCardex_Factura = " & PreparaStr(txtFactura.Text)
            dapCdx.UpdateCommand = New SqlCommand(strCdx, cnnBDRFC)
            strDatos = strCdx
            Actualiza_datos()
            dapCdx.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
        End Try
    End Sub
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea cancelar el recibo?" & Chr(13) & Chr(13) & "Recibo : " & txtFactura.Text & "  " & Mid(lblFecha.Text, 1, 10) & _
                Chr(13) & "Cliente: " & lblRfc.Text.Trim & "  " & lblNombre.Text.Trim & Chr(13) & "Aviso: Una vez cancelado, ya no podrá recuperarlo.", "Cuidado!", MessageBoxButtons.YesNo, _
                MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub
    ''' <summary>
    ''' Runs the statement in strDatos on cnnBDRFC, so callers set strDatos first. Errors show a
    ''' message and are not rethrown, so callers always continue with their next step; the
    ''' connection is closed after each statement.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRFC.Close()
            cmdDatos.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Records the mail attempt as a row in RfcEnv, with values in the table's column order:
    ''' today's date as yyyyMMdd, "0", client key, name, primary e-mail, subject and message. The
    ''' subject is series, folio, a space, the first 10 characters of lblFecha and " CANCELADA". It
    ''' overwrites the shared mFac and strFechaG.
    ''' </summary>
    Private Sub Grabar_Mail()
        strFechaG = Format(Today.Date, "yyyyMMdd").ToString
        mCliCve = txtCli.Text
        mCliNom = lblNombre.Text.Trim
        Try
            mFec = Mid(lblFecha.Text, 1, 10)
        Catch ex As Exception
        End Try
        mFac = lblFeSer.Text.Trim & txtFactura.Text.Trim & " " & mFec
        strAsunto = mFac & " CANCELADA"
        strFacturas = "INSERT INTO RfcEnv VALUES (" & PreparaStr(strFechaG) & "," & PreparaStr("0") & "," & PreparaStr(mCliCve) & "," & _
        PreparaStr(mCliNom) & "," & PreparaStr(strEmail1) & "," & PreparaStr(strAsunto) & "," & PreparaStr(strMensaje) & ")"
        dapFacturas.InsertCommand = New SqlCommand(strFacturas, cnnBDRFC)
        strDatos = strFacturas
        Actualiza_datos()
    End Sub
    ''' <summary>
    ''' Takes the PAC user and password as the service credentials; without a UUID no request is
    ''' sent, strMsgTim explains why and bolTimbrar stays False.
    ''' </summary>
    Private Sub SolucionFactible()

        CertificadoPac = mUsuPac.Trim
        ClaveCertPac = mPswPac.Trim
        lstResult.Items.Clear()
        If mUuid <> "" Then
            CancelarSf()
        Else
            strMsgTim = "Esta factura no fué timbrada."
        End If
    End Sub
    ''' <summary>
    ''' Builds the request as UUID, "|" and the first two characters of the selected reason, adding
    ''' "|" and mUuidRel for reason index 0: UUID "U1", a reason text starting "01" and related "U2"
    ''' give "U1|01|U2". The CFDIResultadoCancelacion wrapper tags are stripped before parsing.
    ''' Success needs the first two "status" elements both equal to "200"; a missing element throws,
    ''' and its message goes to strMsgTim with bolTimbrar left False.
    ''' </summary>
    Function CancelarSf()
        bolTimbrar = False


        Dim soapResult As String
        Dim result As SF_ConectorWS_TypeLib.Timbrar = New SF_ConectorWS_TypeLib.Timbrar()
        Dim soapString As New System.Xml.XmlDocument
        Dim pos1, pos2 As Integer
        Dim mensaje, soaprep As String

        mUuid = mUuid.ToString

        ' Index 0 is the reason that needs a related document, the only one that enables
        ' txtFacCxc.
        strTipRel = Mid(cmbTipRel.SelectedItem, 1, 2)
        If cmbTipRel.SelectedIndex = 0 Then
            strUuid = mUuid & "|" & strTipRel & "|" & mUuidRel
        Else
            strUuid = mUuid & "|" & strTipRel
        End If

        soapResult = result.cancelar(CertificadoPac, ClaveCertPac, mFeRutCer, mFeRutSel, mFeSelPsw, strUuid, mStaFac)
        soaprep = soapResult

        mensaje = soaprep.Replace("<CFDIResultadoCancelacion>", "")
        soapResult = mensaje.Replace("</CFDIResultadoCancelacion>", "")

        Try
            soapString.LoadXml(soapResult)

            Try
                If soapString.GetElementsByTagName("status")(0).InnerText = "200" AndAlso soapString.GetElementsByTagName("status")(1).InnerText = "200" Then
                    bolTimbrar = True
                End If

                strMsgTim = soapString.GetElementsByTagName("mensaje")(0).InnerText & "  " & soapString.GetElementsByTagName("mensaje")(1).InnerText

            Catch ex As Exception
                strMsgTim = ex.Message.ToString
            End Try
        Catch ex As Exception
            strMsgTim = ex.Message.ToString
        End Try
        '=====================================
        Return soapResult
    End Function
    ''' <summary>
    ''' Only captions and colours change here; amounts are converted in Proceso_consultarFacturas.
    ''' </summary>
    Private Sub Exhibe_Dolares()
        lblMon.Text = "Dólares"
        lblMon.ForeColor = System.Drawing.Color.Green
        lblImporteTexto.ForeColor = System.Drawing.Color.Green
        grdCdx.CaptionText = "Factura  en  Dólares"
        grdCdx.CaptionBackColor = System.Drawing.Color.Green
    End Sub
    Private Sub Exhibe_Pesos()
        lblMon.Text = "Pesos"
        lblMon.ForeColor = System.Drawing.Color.Blue
        lblImporteTexto.ForeColor = System.Drawing.Color.Blue
        grdCdx.CaptionText = "Factura  en  Pesos"
        grdCdx.CaptionBackColor = System.Drawing.Color.Blue
    End Sub


    ''' <summary>
    ''' Points strPathPdf at the receipt PDFs folder for year modAno. modCnx 0 or 2 use the drive of
    ''' the current directory, the first two characters, so "D:\Apps" gives "D:"; 1 uses share "c"
    ''' on server modNomSvrSql. Any other value leaves strPathPdf unchanged.
    ''' </summary>
    Private Sub Reasignar_PathPdf()
        Select Case modCnx

            Case 0, 2
                strPathPdf = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\PdfRe\" & modAno & "\"

            Case 1
                strPathPdf = "\\" & modNomSvrSql & "\c\SierraDocs\FE\Ventas\PdfRe\" & modAno & "\"

        End Select

    End Sub
    ''' <summary>
    ''' Only the first reason takes a related invoice; indexes 1 to 3 clear and lock txtFacCxc, and
    ''' any other index leaves it as it is.
    ''' </summary>
    Private Sub cmbTipRel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipRel.SelectedIndexChanged
        Select Case cmbTipRel.SelectedIndex
            Case 0
                txtFacCxc.Text = ""
                txtFacCxc.Enabled = True
            Case 1, 2, 3
                txtFacCxc.Text = ""
                txtFacCxc.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Abandons the loaded receipt and resets the form.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Proceso_cancelar()
    End Sub

    ''' <summary>
    ''' modTipoSistema is saved here and restored at the end, so a change made during the cancel
    ''' path does not outlast it.
    ''' </summary>
    Private Sub CancelarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelarToolStripButton.Click
        modTipoSistemaAnt = modTipoSistema
        mFeSer = lblFeSer.Text.Trim
        mFac = txtFactura.Text.Trim
        ' Needs a loaded receipt: with lblFecha empty, the click does nothing.
        If lblFecha.Text.Trim = "" Then
            txtFactura.Focus()
            Exit Sub
        End If
        ' Parses the label in the current culture, the same one that wrote it in Leer_Recibo; the
        ' dd-MM-yyyy text goes into the PDF name.
        datFecha = CDate(lblFecha.Text)
        mFec = Format(datFecha.Date, "dd-MM-yyyy").ToString
        Try

            ' Pads the folio to modintDigFac digits so the name matches the PDF file; a longer
            ' folio is padded to 8, as frmRfc_RecElePago names it.
            If modintDigFac > Len(mFac.ToString.Trim) Then
                mFac = StrDup(modintDigFac - Len(mFac.ToString.Trim), "0") & mFac.ToString.Trim
            ElseIf Len(mFac.ToString.Trim) > modintDigFac Then
                mFac = StrDup(8 - Len(mFac.ToString.Trim), "0") & mFac.ToString.Trim
            End If
        Catch ex As Exception

        End Try

        ' Same character clean-up as in Proceso_Cancelar_Recibo; both must produce exactly the
        ' name the PDF was saved under.
        mCli = lblNombre.Text.Trim
        mCli = Replace(mCli, ".", " ")
        mCli = Replace(mCli, "-", " ")
        mCli = Replace(mCli, ",", " ")
        mCli = Replace(mCli, "'", " ")
        mCli = Replace(mCli, "\", " ")
        mCli = Replace(mCli, "/", " ")
        mCli = Replace(mCli, ":", " ")
        mCli = Replace(mCli, "*", " ")
        mCli = Replace(mCli, "?", " ")
        mCli = Replace(mCli, "<", " ")
        mCli = Replace(mCli, ">", " ")
        mCli = Replace(mCli, "|", " ")
        mCli = Replace(mCli, Chr(34), " ")
        mCli = Replace(mCli, "    ", " ")
        mCli = Replace(mCli, "   ", " ")
        mCli = Replace(mCli, "  ", " ")

        Reasignar_PathPdf()
        strPdf = strPathPdf & mFeSer & mFac & " " & mFec & " " & mCli & ".pdf"
        ' With flags 1, 8 or 22 on, a missing PDF stops everything before the PAC is contacted,
        ' because the cancelled copy is stamped from this file; reprinting creates it.
        If Mid(mVecRfc, 1, 1) = "1" Or Mid(mVecRfc, 8, 1) = "1" Or Mid(mVecRfc, 22, 1) = "1" Then
            If Not System.IO.File.Exists(strPdf) Then
                Beep()
                MessageBox.Show("No existe el documento pdf" & Chr(13) & strPdf & Chr(13) & "Reimprima el documento para generar el pdf", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Proceso_cancelar()
                Exit Sub
            End If
        End If

        ' Series plus the folio padded to 8 digits, e.g. "A" and "42" give "A00000042"; used in
        ' the confirmation and error messages and the audit text.
        strFactura = lblFeSer.Text.Trim & StrDup(8 - Len(txtFactura.Text.Trim), "0") & txtFactura.Text.Trim

        bolTimbrar = False
        Proceso_Cancelar_Recibo()
        ' Logged only when bolTimbrar is True. With position 8 off it stays False.
        If bolTimbrar Then
            strTipo = "B"
            If Not bolInter Then
                strActividad = "Baja: Cancelación recibo " & strFactura & " " & Format(decTot, "#,##0.00").ToString & "  " & CDate(lblFecha.Text.Trim).ToShortDateString & " " &
                   txtCli.Text.Trim & " " & lblRfc.Text.Trim & " " & lblNombre.Text.Trim & ",  -  Problemas con internet."
            Else
                strActividad = "Baja: Cancelación recibo " & strFactura & " " & Format(decTot, "#,##0.00").ToString & "  " & CDate(lblFecha.Text.Trim).ToShortDateString & " " &
                   txtCli.Text.Trim & " " & lblRfc.Text.Trim & " " & lblNombre.Text.Trim & ",  -  Notificado por E-mail a " & strEmail1
            End If
            ' The audit text is cut to 200 characters before Registra_seguridad records it with
            ' type "B".
            If Len(strActividad) > 200 Then
                strActividad = Mid(strActividad, 1, 200)
            End If
            Registra_seguridad()
            MessageBox.Show("Recibo " & strFactura & " cancelado...", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' Runs whatever the outcome: the form is reset and ready for another folio.
        modTipoSistema = modTipoSistemaAnt
        txtFactura.Enabled = True
        Proceso_cancelar()
        txtFactura.Focus()
    End Sub

    ''' <summary>
    ''' Lets the user pick a PDF, starting in strPathPdf, and opens it with the program the shell
    ''' associates with the file. Opening and closing the stream checks that the file can be read
    ''' before launching it; proProc.Close only releases the Process object and leaves the viewer
    ''' open.
    ''' </summary>
    Private Sub PdfToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PdfToolStripButton1.Click
        opfExplorador.Reset()

        opfExplorador.InitialDirectory = strPathPdf
        opfExplorador.Filter = "key files (*.pdf)|*.pdf"
        opfExplorador.FilterIndex = 2
        opfExplorador.RestoreDirectory = True

        If opfExplorador.ShowDialog() = DialogResult.OK Then
            stmRuta = opfExplorador.OpenFile
            If (stmRuta IsNot Nothing) Then
                ' Inserta aquí el código para abrir el archivo.
                strPdf = opfExplorador.FileName.Trim
                stmRuta.Close()
                Try
                    proProc = New Process()
                    proProc.StartInfo.FileName = strPdf
                    proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    proProc.Start()
                    proProc.Close()
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            End If
        End If
    End Sub
End Class
