Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmRfc_CancelarFactura

    ' Campos que usan las demás piezas de la forma y ninguna declara (como en frmRfc_CanRecElePag).
    Private claImpTxt As claseImporteAtexto
    ''' <summary>
    ''' Each launch of a PDF, the cancellation guide or the utility program creates a new Process
    ''' here. It is closed right after Start, and that only frees this object.
    ''' </summary>
    Private proProc As Process
    Private opfExplorador As OpenFileDialog
    Private stmRuta As Stream
    Private cnnBDCxc As SqlConnection
    Private cnnBDRFCrfc As SqlConnection
    Private cmdCxc As SqlCommand
    Private strCxc As String
    ''' <summary>
    ''' Sum of CxcCdx_Hab for the invoice in receivables. Any value above 0 blocks the cancellation.
    ''' </summary>
    Private decAbo As Decimal
    Private decTotal, decSubtotal, decIva, decRetIva, decRetIsr, decPropina As Decimal
    ''' <summary>
    ''' Numeric folio used as the key of the status update in Proceso_CancelarFactura and passed to
    ''' InsertNewCancel. It is 0 when txtFactura is not an integer.
    ''' </summary>
    Private intFacCancelar As Integer
    Private datFecha As Date
    ''' <summary>
    ''' strPdf is the invoice PDF that the e-mail attaches, though other buttons reuse it for other
    ''' paths. strPdfC is the same name with "C" after the folio. strPdf1 and strPdf2 are the source
    ''' and the watermarked copy.
    ''' </summary>
    Private strPdf, strPdfC, strPdf1, strPdf2, strMarcaAgua As String
    Private strFactura As String
    Private strStatusFac As String
    Private strMon As String
    ''' <summary>
    ''' True only after the status update and the cardex step have run. The toolbar handler reads it
    ''' to decide whether to record the cancellation.
    ''' </summary>
    Private bolBaja As Boolean
    ''' <summary>
    ''' Result of the notice e-mail. It also stays False when the client has no address, and the
    ''' activity log then reads as an internet problem.
    ''' </summary>
    Private bolInter As Boolean
    ''' <summary>
    ''' Program Files folder chosen in Load. Every tool path starts from it.
    ''' </summary>
    Private strPF As String
    Private strDirSie As String
    Private strDirFac As String
    Private strDirUti As String

    Public Sub New()
        MyBase.New()

        ' These objects must exist before InitializeComponent and before any handler uses them.
        ' The Leer_ methods only set ConnectionString and Open on these reused connections.
        claImpTxt = New claseImporteAtexto()
        opfExplorador = New OpenFileDialog()
        cnnBDRFC = New SqlConnection()
        cnnBDRFCfactura = New SqlConnection()
        cnnBDRFCrfc = New SqlConnection()
        cnnBDCxc = New SqlConnection()
        dapFacturas = New SqlDataAdapter()
        dapFactura = New SqlDataAdapter()
        dasFactura = New DataSet()
        dapCdx = New SqlDataAdapter()
        dasCdx = New DataSet()
        davCdx = New DataView()
        ' strCero is the status written to RfcFacturas_StatusFac on cancellation. Leer_Factura2
        ' and Proceso_consultarFacturas treat "1" as active.
        strCero = "0"
        strDirSie = "\Sistemas SIERRA"
        strDirFac = "\Facturación Rfc"
        strDirUti = "\Utilerias SIERRA\Utilerias de Base de Datos SQL"

        InitializeComponent()
    End Sub

    Private Sub frmRfc_CancelarFactura_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On a 64-bit machine the x86 Program Files folder is used, otherwise the plain one.
        ' strDirSie, strDirFac and strDirUti are appended to it.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        Proceso_inicializar()

        If Mid(mVecRfc, 1, 1) = "1" Then
            PicFacEle.Visible = True
            grdCdx.AllowSorting = False
        End If
        lblUsuPac.Visible = False
        lblUsuPac.Text = If(Mid(mVecRfc, 8, 1) = "1", mUsuPac.Trim, "")
        ' This reads mStaFac before the block below rewrites it from position 11 of mVecRfc. The
        ' label therefore reflects the value the form found, not the one set here.
        lblDemo.Visible = (mStaFac = 0)
        If Mid(mVecRfc, 26, 1) = "1" Then
            Exhibe_Pesos()
        End If
        ' Lo que CancelarSf manda al PAC sale de la posición 11 de mVecRfc (DEMO).
        If Mid(mVecRfc, 11, 1) = "1" Then
            mStaFac = 0
        Else
            mStaFac = 1
        End If
        ' Index 1 is the default, so no related document is required. It gives reason code "02".
        cmbTipRel.SelectedIndex = 1
        txtFacCxc.Text = ""

        ' Documentos relacionados de los dos años anteriores: BDRfc_<licencia>_<año>.
        strcnnBDRfcAnt = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDRfc_" & modClaveLicencia & "_" & (Val(modAno) - 1).ToString & ";POOLING=FALSE"
        strcnnBDRfcAnt2 = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDRfc_" & modClaveLicencia & "_" & (Val(modAno) - 2).ToString & ";POOLING=FALSE"
        ' Each flag is True when its connection test returns an empty string. The related-document
        ' search in the cancel handler only tries bases 1 and 2 when these are True.
        bolCnxBDRfcAnt = (PruebaConexion_BDRfcAnt("", "", "") = "")
        bolCnxBDRfcAnt2 = (PruebaConexion_BDRfcAnt2("", "", "") = "")

        Dim objResizeForm As New claseResizeForm
        objResizeForm.ResizeForm(Me, mWidht, mHeight)
        ' mGrd must point at the grid before ResizeGrid runs.
        mGrd = grdCdx
        objResizeForm.ResizeGrid()
        CenterToScreen()

        Dim iLogo As New CydaVik.claseLogoSierra
        iLogo.clase_ExhibeLogo()
        ' A missing logo or icon is ignored, so the form still opens.
        Try
            PicLogo.Image = iLogo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = iLogo.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtFactura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFactura.KeyDown
        ' Down arrow or Enter loads the typed folio.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            modStrFactura = txtFactura.Text
            Proceso_consultarFacturas()
            txtFactura.Focus()
        End If
    End Sub

    Private Sub cmnuConsultarFactura_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuConsultarFactura.Click
        ConsultarFacturasSatToolStripButton1_Click(sender, e)
    End Sub

    Private Sub Proceso_cancelar()
        Proceso_inicializar()
        txtFactura.Focus()
    End Sub

    ''' <summary>
    ''' Resets every displayed invoice field, mUuid, strEmail1 and decTotal, and disables print and
    ''' cancel. A new invoice must therefore be loaded before either button works again.
    ''' </summary>
    Private Sub Proceso_inicializar()
        fraIsrIva.Visible = False
        fraPropFol.Visible = False
        lblRetIsr.Text = ""
        lblRetIva.Text = ""
        lblUuid.Text = ""
        lblCertSat.Text = ""
        ImprimirToolStripButton.Enabled = False
        CancelarFacToolStripButton.Enabled = False
        txtFactura.Enabled = True
        txtFactura.Text = ""
        txtCli.Text = ""
        lblFeSer.Text = ""
        lblNombre.Text = ""
        lblDireccion.Text = ""
        lblColonia.Text = ""
        lblCiudad.Text = ""
        lblRfc.Text = ""
        lblReferencia.Text = ""
        lblFecha.Text = ""
        lblFolio.Text = ""
        lblPropina.Text = ""
        lblSubtotal.Text = ""
        lblIva.Text = ""
        lblTotal.Text = ""
        lblImporteTexto.Text = ""
        mUuid = ""
        strEmail1 = ""
        decTotal = 0
        dasCdx.Clear()
        lblReg.Text = davCdx.Count.ToString
    End Sub

    ''' <summary>
    ''' Lee la factura modStrFactura (de txtFactura o del buscador de facturas) con su cliente y
    ''' sus renglones. Sólo una factura vigente (status "1") queda lista para cancelar.
    ''' </summary>
    Private Sub Proceso_consultarFacturas()
        ' Empty or non-integer text stops quietly. On success modFactura holds the number that
        ' Leer_Factura and Exhibe_grid query by.
        If modStrFactura = "" Then
            txtFactura.Focus()
            Exit Sub
        End If
        If Not Integer.TryParse(modStrFactura.Trim, modFactura) Then
            txtFactura.Focus()
            Exit Sub
        End If
        txtFactura.Text = modStrFactura.Trim
        Leer_Factura()
        If Not bolExisteRegistro Then
            MessageBox.Show("La Factura no existe", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Proceso_cancelar()
            Exit Sub
        End If
        txtFactura.Enabled = False
        Exhibe_grid()
        If strMon = "1" Then
            Exhibe_Dolares()
        Else
            Exhibe_Pesos()
        End If
        ' Only an active invoice, status "1", enables reprint and cancel. Any other status leaves
        ' both off.
        If strStatusFac = "1" Then
            ImprimirToolStripButton.Enabled = True
            CancelarFacToolStripButton.Enabled = True
        Else
            MessageBox.Show("La factura está cancelada", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        txtFactura.Focus()
    End Sub

    Private Sub Leer_Factura()
        ' Set False first, so a query error is treated the same as a missing invoice.
        bolExisteRegistro = False
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            Using cmd As New SqlCommand("SELECT * FROM RfcFacturas WHERE RfcFacturas_Factura = @Factura", cnnBDRFC)
                cmd.Parameters.AddWithValue("@Factura", modFactura)
                Using dar As SqlDataReader = cmd.ExecuteReader()
                    ' Only the first matching row is read.
                    If dar.Read() Then
                        datFecha = CDate(dar("RfcFacturas_Fecha"))
                        lblFecha.Text = datFecha.Date.ToString
                        lblReferencia.Text = Convert.ToString(dar("RfcFacturas_Referencia"))
                        lblFolio.Text = Convert.ToString(dar("RfcFacturas_FolioNota"))
                        ' Val reads the leading number of the text, and a NULL column converts to
                        ' "" and then 0. For example, "1234.50" gives 1234.5.
                        decSubtotal = Val(Convert.ToString(dar("RfcFacturas_Subtotal")))
                        decIva = Val(Convert.ToString(dar("RfcFacturas_Iva")))
                        decPropina = Val(Convert.ToString(dar("RfcFacturas_Propina")))
                        decRetIva = Val(Convert.ToString(dar("RfcFacturas_RetIva")))
                        decRetIsr = Val(Convert.ToString(dar("RfcFacturas_RetIsr")))
                        strStatusFac = Convert.ToString(dar("RfcFacturas_StatusFac")).Trim
                        lblFeSer.Text = Convert.ToString(dar("RfcFacturas_FeSer")).Trim
                        txtCli.Text = Convert.ToString(dar("RfcFacturas_Cli")).Trim
                        mUuid = Convert.ToString(dar("RfcFacturas_Uuid")).Trim
                        lblUuid.Text = mUuid
                        lblCertSat.Text = Convert.ToString(dar("RfcFacturas_CertSat")).Trim
                        strMon = Convert.ToString(dar("RfcFacturas_Mon")).Trim
                        bolExisteRegistro = True
                    End If
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cnnBDRFC.Close()
        End Try
        ' Client data and totals are filled only for a found invoice.
        If bolExisteRegistro Then
            Leer_Rfc()
            ' Retentions are subtracted. For example, subtotal 100, IVA 16, tip 0, retained IVA
            ' 10.67 and retained ISR 10 give a total of 95.33.
            decTotal = decSubtotal + decIva + decPropina - decRetIva - decRetIsr
            lblSubtotal.Text = Format(decSubtotal, "#,##0.00")
            lblIva.Text = Format(decIva, "#,##0.00")
            lblPropina.Text = Format(decPropina, "#,##0.00")
            lblRetIva.Text = Format(decRetIva, "#,##0.00")
            lblRetIsr.Text = Format(decRetIsr, "#,##0.00")
            lblTotal.Text = Format(decTotal, "#,##0.00")
            ' The retention frame appears when either retention is non-zero.
            fraIsrIva.Visible = (decRetIva <> 0 Or decRetIsr <> 0)
        End If
    End Sub

    ''' <summary>
    ''' Datos del cliente de la factura (RfcClientes por clave), con su correo para el aviso de
    ''' cancelación.
    ''' </summary>
    Private Sub Leer_Rfc()
        Try
            cnnBDRFCrfc.ConnectionString = modstrcnnBDRFC
            cnnBDRFCrfc.Open()
            Using cmd As New SqlCommand("SELECT * FROM RfcClientes WHERE RfcClientes_Cli = @Cli", cnnBDRFCrfc)
                cmd.Parameters.AddWithValue("@Cli", txtCli.Text.Trim)
                Using dar As SqlDataReader = cmd.ExecuteReader()
                    If dar.Read() Then
                        ' Columns are read by position. Each read has its own Try, so a NULL or
                        ' non-text value blanks only that label.
                        Try : lblRfc.Text = dar.GetString(1).Trim : Catch ex As Exception : lblRfc.Text = "" : End Try
                        Try : lblNombre.Text = dar.GetString(3).Trim : Catch ex As Exception : lblNombre.Text = "" : End Try
                        ' The address joins column 4 and column 15 with a space. If either fails,
                        ' the whole line is blank.
                        Try : lblDireccion.Text = dar.GetString(4).Trim & " " & dar.GetString(15).Trim : Catch ex As Exception : lblDireccion.Text = "" : End Try
                        Try : lblColonia.Text = dar.GetString(5).Trim : Catch ex As Exception : lblColonia.Text = "" : End Try
                        Try : lblCiudad.Text = dar.GetString(9).Trim : Catch ex As Exception : lblCiudad.Text = "" : End Try
                        ' An empty address makes Proceso_CancelarFactura skip the cancellation
                        ' notice.
                        Try : strEmail1 = dar.GetString(14).Trim : Catch ex As Exception : strEmail1 = "" : End Try
                    End If
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cnnBDRFCrfc.Close()
        End Try
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            dapCdx.SelectCommand = New SqlCommand("SELECT * FROM vwRfcCardex WHERE aFactura = @Factura", cnnBDRFC)
            dapCdx.SelectCommand.Parameters.AddWithValue("@Factura", modFactura)
            ' A fresh DataSet is built on every load, so dasCdx and davCdx point to new objects.
            ' Proceso_inicializar clears this latest set, and the reprint passes davCdx to the
            ' report.
            dasCdx = New DataSet()
            dapCdx.Fill(dasCdx, "tblGrid")
            davCdx = dasCdx.Tables("tblGrid").DefaultView
            grdCdx.DataSource = davCdx
            lblReg.Text = davCdx.Count.ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cnnBDRFC.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Ejecuta la consulta que el llamador dejó en strFacturas; bolExisteRegistro dice si trajo
    ''' algún renglón.
    ''' </summary>
    Private Sub Leer_Documento()
        ' Only HasRows is checked; no row is read. An error shows a message and leaves this False,
        ' so the caller treats the document as absent and goes on.
        bolExisteRegistro = False
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            Using cmd As New SqlCommand(strFacturas, cnnBDRFC)
                Using dar As SqlDataReader = cmd.ExecuteReader()
                    bolExisteRegistro = dar.HasRows
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cnnBDRFC.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Status de la factura modFactura: "1" vigente, otro valor cancelada.
    ''' </summary>
    Private Sub Leer_Factura2()
        ' ExecuteScalar gives Nothing when no row matches, and Convert.ToString turns that into
        ' "". A missing invoice therefore reads as not active, the same as a cancelled one.
        strStatusFac = ""
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            Using cmd As New SqlCommand("SELECT RfcFacturas_StatusFac FROM RfcFacturas WHERE RfcFacturas_Factura = @Factura", cnnBDRFC)
                cmd.Parameters.AddWithValue("@Factura", modFactura)
                strStatusFac = Convert.ToString(cmd.ExecuteScalar()).Trim
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cnnBDRFC.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Pide confirmación, cancela el CFDI con el PAC (SolucionFactible) y, aceptada la
    ''' cancelación, marca la factura y su cardex como canceladas y avisa al cliente por correo.
    ''' bolBaja queda True sólo si la factura quedó cancelada.
    ''' </summary>
    Private Sub Proceso_CancelarFactura()
        ' Both flags are reset so a declined or failed attempt reports no cancellation and no
        ' e-mail.
        bolBaja = False
        bolInter = False
        intMensaje = 1
        Exhibe_mensaje()
        ' Any answer other than Yes leaves bolBaja False, so the caller records nothing.
        If Respuesta <> vbYes Then
            Exit Sub
        End If

        ' bolTimbrar is cleared before the call. Only a True value afterwards lets the local
        ' status change go ahead.
        bolTimbrar = False
        strMsgTim = ""
        Cursor.Current = Cursors.WaitCursor
        SolucionFactible()
        Cursor.Current = Cursors.Default
        If Not bolTimbrar Then
            MessageBox.Show("Error al cancelar la factura " & strFactura & vbCr & vbCr &
                "*** La factura no fué cancelada ***" & vbCr & strMsgTim, "Cancelación NO autorizada...",
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The key is intFacCancelar, which the caller must set before this runs. An error here is
        ' only shown; the cardex step and bolBaja = True still follow.
        strFacturas = "UPDATE RfcFacturas SET RfcFacturas_StatusFac = @Status WHERE RfcFacturas_Factura = @Factura"
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            Using cmd As New SqlCommand(strFacturas, cnnBDRFC)
                cmd.Parameters.AddWithValue("@Status", strCero)
                cmd.Parameters.AddWithValue("@Factura", intFacCancelar)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDRFC.Close()
        End Try
        Proceso_CancelarCardex()
        bolBaja = True

        ' Aviso de cancelación al cliente con el PDF de la factura.
        If Len(strEmail1.Trim) > 0 Then
            strMensaje = "Factura " & strFactura & " cancelada."
            bolInter = Enviar_Correo(strEmail1, mCopia, strFactura & " " & mFec & " CANCELADA", strMensaje, strPdf)
            If Not bolInter Then strMensaje = "No se envió correo.  Error en internet - Rfc."
            Grabar_Mail()
        End If
    End Sub

    ''' <summary>
    ''' Builds a quoted SQL literal. Single quotes are doubled and the result is trimmed, so "
    ''' O'Hara " becomes 'O''Hara'. Empty or blank input gives the bare word NULL.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor Is Nothing OrElse strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

End Class
