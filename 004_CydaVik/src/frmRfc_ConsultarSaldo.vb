' Lists PPD invoices from vwRfcFacturas in a grid and lets the user narrow them by date range and
' client code, then prints a report with each invoice's paid total, payment count and remaining
' balance. Load fills the dataset once, and Limite_Fechas bounds the date pickers to the payment
' dates found in RfcDocPag. Ejecuta_Filtro rebuilds the RowFilter on the shared view davCdx each
' time dates or client change. davCdx is the single source the grid, double-click selection,
' balance calculation and report all read, so its filter and order decide which rows each step
' sees.
Imports System.Data.SqlClient

Partial Public Class frmRfc_ConsultarSaldo

#Region "Declaraciones"

    Dim cnnBDRFC As New SqlConnection
    Dim cnnBDRFCFec As New SqlConnection
    Dim cnnBDRFCSum As New SqlConnection

    Dim dapCdx As New SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlCommand
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim datCdx As New DataTable

    Dim dapCli As New SqlDataAdapter
    Dim dasCli As New DataSet
    Dim cmdCli As New SqlCommand
    Dim strCli As String
    Dim davCli As New DataView
    Dim darCli As SqlDataReader
    Dim datCli As New DataTable

    Dim cmdSum As New SqlCommand
    Dim dapSum As New SqlDataAdapter
    Dim dasSum As New DataSet
    Dim darSum As SqlDataReader
    Dim davSum As New DataView
    Dim datSum As New DataTable
    Dim strSum As String

    Dim dapFec As New SqlDataAdapter
    Dim dasFec As New DataSet
    Dim cmdFec As New SqlCommand
    Dim strFec As String
    Dim davFec As New DataView
    Dim datFec As New DataTable

    Dim claRegSeg As New claseRegistraSeguridad
    Dim intMensaje As Integer

    Dim intRenglon As Integer = -1
    Dim intCol As Integer = -1
    Dim intColAnt As Integer = -1
    Dim strColSort As String
    ''' <summary>
    ''' True while the form loads, so the ValueChanged and TextChanged handlers skip filtering and
    ''' client lookups while controls are being filled.
    ''' </summary>
    Dim bLoad As Boolean = True
    Dim strFilFecha As String
    Dim strFecha1 As String
    Dim strFecha2 As String
    Dim strFecha3 As String
    Dim strFiltro As String
    Dim strFilNombre As String
    Dim strFilCli As String
    Dim datFecha1 As Date
    Dim datFecha2 As Date

    Dim intI As Integer
    Dim intFac As Integer
    Dim intNumPag As Integer
    Dim decSumPag As Decimal
    Dim decSalPag As Decimal
    Dim decImp As Decimal
    Dim bolExisteCli As Boolean

#End Region

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

#Region "Load"
    Private Sub frmRfc_CatalogoConceptos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mClave = ""
        bLoad = True

        ' Only invoices whose aFeAdu begins with "PPD" are loaded; the date and client filters
        ' later work inside this set.
        strCdx = "SELECT * FROM vwRfcFacturas where SUBSTRING(aFeAdu,1,3) = " & PreparaStr("PPD")
        Exhibe_grid()

        ' Runs after Exhibe_grid because Ejecuta_Filtro sets RowFilter on davCdx, which
        ' Exhibe_grid creates.
        Inicializar_Campos()

        bLoad = False

        Tool_tips()

        ' AJUSTA FORMA
        Dim frmResize As New claseResizeForm
        frmResize.ResizeForm(Me, mWidht, mHeight)

        ' mGrd is set before ResizeGrid, which is called without arguments.
        mGrd = grdCdx
        frmResize.ResizeGrid()

        Me.CenterToScreen()

        'EXHIBE LOGO EN LA BARRA DE TITULO y EN EL FORM

        Dim LogoSierra As New claseLogoSierra
        LogoSierra.clase_ExhibeLogo()

        ' If the logo or icon can't be loaded, the exception is swallowed and the form keeps its
        ' default image and icon.
        Try
            PicLogo.Image = LogoSierra.clase_picLogo1c
        Catch ex As Exception

        End Try

        Try
            Me.Icon = LogoSierra.clase_icon
        Catch ex As Exception

        End Try

        modStrSort = ""

    End Sub

#End Region

#Region "Mouse y KeyPress"

    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        ' Selecting the current row highlights the whole row, not just the clicked cell.
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub
    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick

        If grdCdx.CurrentRowIndex <> -1 Then

            ' The value is read before Close so the calling form can pick it up from
            ' modClaveConcepto.
            Asigna_campos()

            Me.Close()
        End If
    End Sub


#End Region

#Region "Inicializar campos"

    Private Sub Inicializar_Campos()

        txtCli.Text = ""

        ' Limite_Fechas sets the picker values. When called from the New button, bLoad is False,
        ' so each Value change fires ValueChanged and filters before the final Procesa_grid.
        Limite_Fechas()
        Procesa_grid()

        txtCli.Focus()

    End Sub


#End Region

#Region " Inactivar_campos()"

    Private Sub Inactivar_campos()

        grdCdx.Enabled = False

    End Sub

#End Region

#Region "Asigna_campos()"
    Private Sub Asigna_campos()

        ' CurrentRowIndex indexes davCdx, the grid's data source, so the position matches the row
        ' shown even after sorting or filtering.
        modClaveConcepto = davCdx(grdCdx.CurrentRowIndex)("RfcConceptos_ClaveConcepto").ToString.Trim


    End Sub


#End Region

#Region "Tool_tips()"
    Private Sub Tool_tips()

        ToolTip1.SetToolTip(grdCdx, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")

    End Sub
#End Region

#Region "Exhibe_mensaje()"
    Private Sub Exhibe_mensaje()

        ' Only codes 1 and 2 show a message; any other value of intMensaje shows nothing.
        Select Case intMensaje
            Case 1
                MessageBox.Show("Campo sin información", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 2
                MessageBox.Show("No se permite doble click", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select

    End Sub
#End Region

#Region "Exhibe_grid()"
    Private Sub Exhibe_grid()

        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            dapCdx = New SqlClient.SqlDataAdapter(strCdx, cnnBDRFC)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")

            If Not dasCdx Is Nothing Then

                grdCdx.DataSource = dasCdx.Tables("tabCdx")

                ' The table style is added only once, so reloading the grid does not throw on a
                ' duplicate style.
                If Not grdCdx.TableStyles.Contains(DataGridTableStyle1) Then grdCdx.TableStyles.Add(DataGridTableStyle1)

                ' Keeps the table's default view, so later filters apply to the rows already
                ' loaded without querying again.
                davCdx = dasCdx.Tables("tabCdx").DefaultView

            End If

        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

        ' Shows the number of rows in the view before any filter is applied.
        lblReg.Text = davCdx.Count.ToString

    End Sub

#End Region

#Region " Change DateTimePickers"

    Private Sub dtpFecIni_ValueChanged(sender As Object, e As EventArgs) Handles dtpFecIni.ValueChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub dtpFecFin_ValueChanged(sender As Object, e As EventArgs) Handles dtpFecFin.ValueChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

#End Region

#Region "Procesa grid"
    Private Sub Procesa_grid()

        Ejecuta_Filtro()
        ' Rebinds the grid to the view so the grid and davCdx share the same row order for
        ' double-click and printing.
        grdCdx.DataSource = davCdx

        lblReg.Text = davCdx.Count.ToString

    End Sub
#End Region

#Region "Ejecuta Filtro"
    Private Sub Ejecuta_Filtro()

        strFecha1 = Format(dtpFecIni.Value.Date, "yyyyMMdd").ToString
        strFecha2 = Format(dtpFecFin.Value.Date, "yyyyMMdd").ToString

        ' Indispensable definir campos datetimepicker con datos 
        ' para incluir siguiente día

        dtpFecFin2.Value = dtpFecFin.Value.AddDays(1)

        ' The upper bound is the day after the chosen end date, so invoices stamped with a time
        ' during the end date still pass the filter. For example, an end date of 15/03 gives
        ' aFecha < 16/03.
        strFilFecha = "(aFecha >= " & PreparaStr(dtpFecIni.Value.ToShortDateString) & " AND aFecha < " & PreparaStr(dtpFecFin2.Value.ToShortDateString) & ")"

        ' In a DataView RowFilter, "*" is a trailing wildcard, so client text "00012" matches aCli
        ' LIKE '00012*', a prefix match.
        strFilCli = "(aCli LIKE " & PreparaStr(txtCli.Text & "*") & ")"

        strFiltro = strFilFecha

        ' With an empty client box, only the date range filters the rows.
        If txtCli.Text <> "" Then strFiltro = strFiltro & " AND " & strFilCli


        davCdx.RowFilter = strFiltro
        lblReg.Text = davCdx.Count.ToString

        ' The filter text is also stored in modStrFiltro for use outside this form.
        modStrFiltro = strFiltro

    End Sub

#End Region

#Region "Limites de fechas"

    Private Sub Limite_Fechas()
        Try
            cnnBDRFCFec.ConnectionString = modstrcnnBDRFC
            cnnBDRFCFec.Open()

            strFec = "SELECT MIN(RfcDocPag_Fec) FROM RfcDocPag "  'Recupera fecha mínima en la base
            cmdFec = New SqlCommand(strFec, cnnBDRFCFec)
            Try
                ' If the table has no dates, MIN returns DBNull, the conversion to Date fails, and
                ' today's date is used. The same applies to MAX below.
                datFecha1 = cmdFec.ExecuteScalar
            Catch ex As Exception
                datFecha1 = Today
            End Try

            strFec = "SELECT MAX(RfcDocPag_Fec) FROM RfcDocPag "  'Recupera fecha máxima en la base
            cmdFec = New SqlCommand(strFec, cnnBDRFCFec)
            Try
                datFecha2 = cmdFec.ExecuteScalar
            Catch ex As Exception
                datFecha2 = Today
            End Try

            ' Both pickers get the same range, so neither date can fall outside the payment dates
            ' recorded in the database.
            dtpFecIni.MinDate = datFecha1
            dtpFecIni.MaxDate = datFecha2
            dtpFecFin.MinDate = datFecha1
            dtpFecFin.MaxDate = datFecha2

            dtpFecIni.Value = datFecha1
            dtpFecFin.Value = datFecha2

        Catch ex As Exception

        Finally
            cnnBDRFCFec.Close()
            cnnBDRFCFec.Dispose()
        End Try

    End Sub

#End Region

#Region "Calcular_Saldos"
    Private Sub Calcular_Saldos()
        Dim ex As Exception

        cnnBDRFC.ConnectionString = modstrcnnBDRFC
        cnnBDRFC.Open()

        ' Loops only over the rows visible through the current filter, so balances are computed
        ' just for the invoices the report will print.
        For intI = 0 To davCdx.Count - 1

            Try
                ' A missing or non-numeric invoice number becomes 0, and the invoice is then
                ' matched against aFac = '0'.
                intFac = davCdx(intI)("aFactura")
            Catch ex
                intFac = 0
            End Try

            Try
                decImp = davCdx(intI)("aTotal")
            Catch ex
                decImp = 0
            End Try


            strSum = "SELECT SUM(aCdxPag) FROM vwCdxPag WHERE aFac = " & PreparaStr(intFac)

            cmdSum = New SqlCommand(strSum, cnnBDRFC)

            Try
                ' SUM over no payments gives DBNull, so the conversion fails and the paid amount
                ' becomes 0.
                decSumPag = cmdSum.ExecuteScalar
            Catch ex
                decSumPag = 0
            End Try

            ' Writes directly into the view's underlying row, which is how the report later sees
            ' aSumPag, aNumPag and aSalPag.
            davCdx(intI)("aSumPag") = decSumPag

            strSum = "SELECT COUNT(aFac) FROM vwCdxPag WHERE aFac = " & PreparaStr(intFac)

            cmdSum = New SqlCommand(strSum, cnnBDRFC)

            Try
                intNumPag = cmdSum.ExecuteScalar
            Catch ex
                intNumPag = 0
            End Try

            davCdx(intI)("aNumPag") = intNumPag

            decSalPag = decImp - decSumPag
            ' Overpayment is clamped: total 1000 with payments 400 gives 600, but payments 1200
            ' give 0, not -200.
            If decSalPag < 0 Then decSalPag = 0

            davCdx(intI)("aSalPag") = decSalPag

        Next

        cnnBDRFC.Close()
        cnnBDRFC.Dispose()

    End Sub

#End Region

#Region "Prepara String"

    Private Function PreparaStr(ByVal strValor As String) As String

        ' A blank or all-space value becomes the bare SQL word NULL without quotes; a numeric 0
        ' becomes '0', not NULL.
        If strValor.Trim = "" Then Return "NULL"

        ' Single quotes are doubled before quoting, so O'Hara becomes 'O''Hara'.
        strValor = Replace(strValor, "'", "''")
        PreparaStr = "'" & strValor.Trim & "'"

    End Function

#End Region

#Region " KeyDown y KeyPress cliente "

    Private Sub txtCli_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCli.KeyDown
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Down Then
            ' Left-pads the client code with zeros to five characters, so "12" becomes "00012".
            ' The change fires TextChanged, which runs the lookup once the length equals
            ' MaxLength.
            txtCli.Text = StrDup(5 - Len(txtCli.Text), "0") & txtCli.Text
        End If
    End Sub

    Private Sub txtCli_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCli.KeyPress

        ' Enter, Tab and Escape are swallowed so they insert nothing. Digits and other control
        ' keys such as Backspace pass, and any other character is blocked.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtCli_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCli.TextChanged
        If bLoad = False Then
            ' A lookup runs only once the code fills the box completely, so partial typing never
            ' hits the database.
            If Len(txtCli.Text) = txtCli.MaxLength Then

                Leer_cli()

                If bolExisteCli = False Then 'cliente no existe
                    Beep()
                    ErrorProv.SetError(txtCli, "No existe el cliente.")
                    txtCli.Enabled = True
                    txtCli.Focus()

                Else ' SI existe cliente

                    ErrorProv.SetError(txtCli, "")
                    ' Stores the client code in mCli only when the client exists; otherwise the
                    ' error icon stays and focus returns to the box.
                    mCli = txtCli.Text

                    Procesa_grid()

                    dtpFecIni.Focus()

                End If

            End If
        End If

    End Sub
#End Region

#Region "Procedimiento Leer_cli"
    Private Sub Leer_cli()
        Try
            ' Reset first, so any failure in the query leaves the client treated as not found.
            bolExisteCli = False
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()
            strCli = "SELECT * FROM RfcClientes" & _
                                   " WHERE RfcClientes_Cli = @Cli"
            cmdCli = New SqlClient.SqlCommand(strCli, cnnBDRFC)
            ' The client code is passed as a parameter rather than concatenated, so the text is
            ' not parsed as SQL.
            cmdCli.Parameters.AddWithValue("@Cli", txtCli.Text.Trim)
            dapCli.SelectCommand = New SqlClient.SqlCommand(strCli, cnnBDRFC)
            darCli = cmdCli.ExecuteReader()

            If darCli.HasRows Then
                ' Reading a single row is enough; the flag records only that a matching client
                ' exists.
                If darCli.Read Then
                    bolExisteCli = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)

        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            If darCli IsNot Nothing Then darCli.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub

#End Region

#Region "ConsultarClientesToolStripMenuItem_Click"
    Private Sub ConsultarClientesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarClientesToolStripMenuItem.Click


        Cursor.Current = Cursors.WaitCursor

        Dim frm As New frmRfc_CatalogoClientes
        frm.ShowDialog()
        frm.Dispose()

        ' An empty modClaveCli is treated as a closed catalog with no client chosen. Otherwise
        ' setting txtCli.Text triggers the TextChanged lookup and filtering.
        If modClaveCli = "" Then
            txtCli.Focus()
        Else
            txtCli.Text = modClaveCli
            mCliCve = txtCli.Text.Trim
            dtpFecIni.Focus()
        End If


        Cursor.Current = Cursors.Default

    End Sub

#End Region

#Region "NuevoToolStripButton_Click"
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click

        Inicializar_Campos()

    End Sub

#End Region

#Region "ImprimirToolStripButton_Click"
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click


        ' Balances must be filled before the view is handed to the report, since aSumPag, aNumPag
        ' and aSalPag are only written here.
        Calcular_Saldos()

        modDataView = davCdx
        modRep = 23
        ' The report subtitle uses the picker dates, giving text such as "Del 01/03/2024 al
        ' 15/03/2024".
        mFiltro = "Del " & dtpFecIni.Value.ToShortDateString & " al " & dtpFecFin.Value.ToShortDateString
        Dim frm As New frmRfc_ImpReportes
        frm.ShowDialog()
        frm.Dispose()

        strTipo = "R"
        strActividad = "Reporte: Facturas PPD y saldos"
        ' The printing activity is recorded with type "R" after the report dialog closes.
        Registra_seguridad()

    End Sub

#End Region

End Class
