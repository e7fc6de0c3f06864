' Shows each invoice's tax breakdown from RfcAnaImp, joined to its first matching RfcFacturas row,
' and lets the user filter it by date, folio range, amount, RFC, series, location, credit/cash and
' invoice type. Exhibe_grid queries the database once into datCdx and its DataView davCdx. After
' that, each change to a filter control goes through Procesa_grid, which rebuilds a RowFilter
' string in memory, applies it to davCdx and recalculates the totals with DataTable.Compute using
' that same string. The flag bLoad suppresses this refiltering while Load is filling the controls.
' A background worker reads XML files from a chosen folder, records their taxes and then reloads
' and refilters the grid.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO

Public Class frmRfc_FacturasResumenImp

#Region "dim para el Programador"
    'Cn para consulta de Base de Datos de Rfc
    Dim cnnBDRFC As New SqlConnection
    ''' <summary>
    ''' Opened and disposed by Localizar_Factura on each lookup of the lowest or highest folio.
    ''' </summary>
    Dim cnnBDRFCfac As New SqlConnection
    Dim cnnBDRFCCdx2 As New SqlConnection
    Dim cnnBDRFCCdx3 As New SqlConnection
    Dim cnnBDRFCEve As New SqlConnection
    Dim cnnBDCatEve As New SqlConnection

    'CONCEPTOS --------------------------------------------------------------------
    Dim dapConceptos As New SqlDataAdapter
    Dim darConceptos As SqlDataReader
    Dim dasConceptos As New DataSet
    Dim cmdConceptos As New SqlCommand
    Dim strConceptos As String

    'Cardex ---------------------------------------------------------------------------
    Dim dapCdx As New SqlDataAdapter
    ''' <summary>
    ''' Exhibe_grid replaces dasCdx, datCdx and davCdx on every load; datCdx is the table that
    ''' Compute totals run against, and davCdx is its DefaultView, which is bound to grdCdx and
    ''' filtered by Ejecuta_Proceso.
    ''' </summary>
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlCommand
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim datCdx As New DataTable

    Dim dapCdx2 As New SqlDataAdapter
    Dim dasCdx2 As New DataSet
    Dim cmdCdx2 As New SqlCommand
    Dim strCdx2 As String
    Dim davCdx2 As New DataView
    Dim datCdx2 As New DataTable

    Dim dapCdx3 As New SqlDataAdapter
    Dim dasCdx3 As New DataSet
    Dim cmdCdx3 As New SqlCommand
    Dim strCdx3 As String
    Dim davCdx3 As New DataView
    Dim datCdx3 As New DataTable

    'Eventos -----------------------------------------------------
    Dim dapEve As New SqlDataAdapter
    Dim dasEve As New DataSet
    Dim darEve As SqlDataReader
    Dim cmdEve As New SqlCommand
    Dim strEve As String
    Dim davEve As New DataView
    Dim datEve As New DataTable

    'CatEventos -----------------------------------------------------
    Dim dapCatEve As New SqlDataAdapter
    Dim dasCatEve As New DataSet
    Dim darCatEve As SqlDataReader
    Dim cmdCatEve As New SqlCommand
    Dim strCatEve As String
    Dim davCatEve As New DataView
    Dim datCatEve As New DataTable

    ''' <summary>
    ''' Opened and disposed by Limite_Fechas while it reads the earliest and latest RfcCardex dates.
    ''' </summary>
    Dim cnnBDRFCFec As New SqlConnection
    Dim cmdRfc As SqlCommand
    Dim strRfc As String
    Dim datFecha1 As Date
    Dim datFecha2 As Date
    Dim strFiltro As String
    Dim intI As Integer
    Dim intJ As Integer
    Dim intRenglon As Integer = -1
    Dim intCol As Integer = -1
    Dim intColAnt As Integer = -1
    Dim strColSort As String

    ''' <summary>
    ''' Only indices 1 (subtotal), 2 (IVA 16 + IVA 8), 3 (total) and 5 (IEPS) are filled;
    ''' Inicializa_tot zeroes 1 through intMax, and index 0 is never used.
    ''' </summary>
    Dim decTot(10) As Decimal
    Dim intMax As Integer = 10
    Dim ctrStrTot(10) As String
    Dim strFilFecha As String
    Dim strFilFactura As String
    Dim strFilRfc As String
    Dim strFilTotal As String
    Dim strFilCiudad As String
    Dim strFilStatus As String
    Dim strFactura As String
    Dim strTipo As String

    Dim strFilMetPag As String

    Dim decSubTotal As Decimal
    Dim decIva As Decimal
    Dim decTotal As Decimal

    Dim decTotFac As Decimal
    Dim decTotN As Decimal
    Dim strImpIni As String
    Dim strImpFin As String
    Dim strFacIni As String
    Dim strFacFin As String

    ''' <summary>
    ''' Stored-procedure calls copied into strFac and run by Localizar_Factura as scalars to seed
    ''' the folio range boxes.
    ''' </summary>
    Dim strFacMin As String = "EXEC dbo.sp_Min_Facturas"
    Dim strFacMax As String = "EXEC dbo.sp_Max_Facturas"
    Dim cmdFac As New SqlCommand
    Dim strFac As String
    Dim strFecha1, strFecha2 As String
    Dim intFacMin As Integer
    Dim intFacMax As Integer
    Dim intFac As Integer

    ''' <summary>
    ''' True while Load fills the controls, so the change handlers skip Procesa_grid; it is cleared
    ''' before the first Exhibe_grid and Procesa_grid.
    ''' </summary>
    Dim bLoad As Boolean = True

    Dim bolExiste As Boolean
    Dim datFecEve As Date
    Dim datFecEveX As Date
    Dim datFecTkt As Date
    Dim strNomEve, strLocEve, strNumEve As String
    Dim strFecTkt As String
    Dim strLocEveX As String
    Dim strTem As String
    Dim strFechaG As String
    Dim strMulTkt As String
    Dim strEveX As String
    Dim strFilConCre As String
    Dim strFilLoc As String

    Dim pathXml As String
    Dim dtFact As New DataTable
    ''' <summary>
    ''' These fields are shared between ReadXmlFromFolder, the BGWFacturas worker thread and its
    ''' completion handler: dtFact and fileFolios are filled before the worker starts, and
    ''' countXmlReg and lstXmlNotFound are filled by the worker and read after it completes.
    ''' </summary>
    Dim frmCalculando As New frmRfc_Calculando
    Dim countXmlNotFound As Integer
    Dim lstXmlNotFound As New List(Of String)
    Dim fileFolios As New List(Of String)
    Dim countXmlReg As Integer
    Dim strFilSerie As String
#End Region

    Private Sub frmRfc_FacturasDetalle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'CALL FUNCION QUE REVISA  Y ACTUALIZA BD
        If Not RevisaBdRfcAnaImp(False) Then
            Exit Sub
        End If

        'Carga logo
        Try
            ' Any failure to load the image is ignored; the logo is replaced from claseLogoSierra
            ' further down in any case.
            PicLogo.Image = Image.FromFile(modPathImag & "\sierra1x.png")
        Catch Ex As Exception

        End Try
        ' Clears the shared filter, sort and selected-invoice values; modStrFactura stays empty
        ' unless a row is double-clicked.
        modStrFiltro = ""
        modStrSort = ""
        modStrFactura = ""

        'Habilita Tool_tips
        Tool_tips()

        ' Carga_Combo must run before Inicializar_campos, because that method sets
        ' cmbForPag.SelectedIndex to 0, and on an empty combo that index is out of range.
        bLoad = True    'para que no ejecute textchage al inicio

        'Carga combo forma de pago
        Carga_Combo()

        'Inicializar campos
        Inicializar_campos()
        bLoad = False   'Para que ejecute text changed

        'Exhibe grid
        Exhibe_grid()

        'Procesa Grid
        Procesa_grid()

        ' Because bLoad is already False, forcing the status to index 1 (Tipo 'F') raises
        ' SelectedIndexChanged and refilters the grid; disabling the combo then keeps that choice
        ' fixed.
        If mSoloFac = 1 Then   'facturas
            cmbStaFac.SelectedIndex = 1    'facturas
            cmbStaFac.Enabled = False
        End If

        'Se cargan clases que permiten redimensionamiento de formas
        Dim mResize As New claseResizeForm
        'Se llama función de redimensionamiento. Por ahora especificar ancho y alto, antes se los pasaba como parámetros el usuario
        mResize.ResizeForm(Me, mWidht, mHeight)
        'Se llama a la función que redimensiona el grid  
        'Siempre se debe pasar una variable global al grid, porque vb.net requiere el objeto abierto debido a la forma en que pasa parámetros (copia o referencia)
        mGrd = grdCdx
        mResize.ResizeGrid()

        'Centra form en la pantalla
        CenterToScreen()

        'Carga logo, define icon
        Dim mLogo As New claseLogoSierra
        mLogo.clase_ExhibeLogo()
        Try
            ' Each logo assignment has its own Try, so a missing picture does not stop the icon
            ' from being set.
            PicLogo.Image = mLogo.clase_picLogo1c
        Catch ex As Exception

        End Try
        Try
            Me.Icon = mLogo.clase_icon
        Catch ex As Exception

        End Try


        'Posiciona en el campo Rfc
        txtRfc.Focus()
    End Sub

    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        ' A click selects the whole current row; the check skips clicks when no row is current
        ' (-1).
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub
    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick
        If grdCdx.CurrentRowIndex <> -1 Then
            ' The folio and date are handed back through module variables before the form closes;
            ' if the Fecha cell cannot be converted (for example DBNull), today's date is used
            ' instead.
            modStrFactura = davCdx.Item(grdCdx.CurrentRowIndex).Item("Factura").ToString.Trim
            Try
                mdatFecFac = CDate(davCdx.Item(grdCdx.CurrentRowIndex).Item("Fecha"))
            Catch ex As Exception
                mdatFecFac = Today.Date
            End Try
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Each filter control handler follows this pattern: outside of load it reruns the whole filter
    ''' and totals, so every keystroke in a text box refilters the grid.
    ''' </summary>
    Private Sub txtRfc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRfc.TextChanged
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub

    Private Sub txtCiudad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub

    Private Sub txtFacIni_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFacIni.TextChanged
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub

    Private Sub txtFacFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFacFin.TextChanged
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub

    Private Sub dtpFechaIni_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaIni.ValueChanged
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub

    Private Sub dtpFechaFin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaFin.ValueChanged
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub

    Private Sub txtImpIni_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtImpIni.TextChanged
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub

    Private Sub txtImpFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtImpFin.TextChanged
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub

    Private Sub cmbStaFac_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStaFac.SelectedIndexChanged
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub

    Private Sub txtSer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSer.TextChanged
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub

    Private Sub cmnuClientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuClientes.Click
        Proceso_consultaClientes()
    End Sub

    Private Sub Proceso_consultaClientes()

        ' The catalog is modal and returns its choice in modClaveRfc; an empty value means nothing
        ' was chosen and the grid is left as it is.
        Dim frmCon As New frmRfc_CatalogoClientes
        frmCon.ShowDialog()
        frmCon.Dispose()
        If modClaveRfc = "" Then
            txtRfc.Focus()
        Else
            txtRfc.Text = modClaveRfc
            Procesa_grid()
        End If
    End Sub

    ''' <summary>
    ''' Reassigns the view after filtering so the grid rebinds to davCdx.
    ''' </summary>
    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        grdCdx.DataSource = davCdx
    End Sub

    ''' <summary>
    ''' Builds a DataView RowFilter expression, not SQL; PreparaStr turns each value into a quoted
    ''' literal, or NULL when it is blank.
    ''' </summary>
    Private Sub Ejecuta_Proceso()

        ' RFC matches anywhere in the column: the text "ABC" gives (Rfc LIKE '*ABC*'); the
        ' condition is only added when txtRfc has non-blank text.
        strFilRfc = "(Rfc LIKE " & PreparaStr("*" & EscapaLike(txtRfc.Text) & "*") & ")"
        strFilLoc = "(Loc = " & PreparaStr(txtLoc.Text) & ")"
        ' Series matches as a prefix (text "A" gives Serie LIKE 'A*'); it is added only when
        ' txtSer is not empty.
        strFilSerie = "(Serie LIKE " & PreparaStr(EscapaLike(txtSer.Text) & "*") & ")"

        Select Case cmbCc.SelectedIndex
            Case 0
                strFilConCre = "(CredCont = " & PreparaStr("0") & ")"
            Case 1
                strFilConCre = "(CredCont = " & PreparaStr("1") & ")"
            Case Else
                strFilConCre = ""
        End Select

        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd").ToString
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd").ToString
        ' The upper bound appends " 23:59:59" to the end date, so rows timed at any hour of the
        ' last day still pass; both dates use the current culture's short date format.
        strFilFecha = "(Fecha >= " & PreparaStr(dtpFechaIni.Value.ToShortDateString) & _
            " AND Fecha <= " & PreparaStr(dtpFechaFin.Value.ToShortDateString & " 23:59:59") & ")"

        'Factura -------------------------
        If Len(txtFacIni.Text) = 0 Then
            ' A blank start folio becomes "0" and a blank end becomes "99999999", so empty boxes
            ' do not narrow the range; for example, empty and "150" give (Factura >= '0' AND
            ' Factura <= '150').
            strFacIni = "0"
        Else
            strFacIni = txtFacIni.Text
        End If
        If Len(txtFacFin.Text) = 0 Then
            strFacFin = StrDup(8, "9")
        Else
            strFacFin = txtFacFin.Text
        End If
        strFilFactura = "(Factura >= " & PreparaStr(strFacIni) & " AND Factura <= " & PreparaStr(strFacFin) & ")"
        'Importe --------------
        If Len(txtImpIni.Text) = 0 Then
            ' A blank amount range becomes 0 to 999999999999 (twelve nines).
            strImpIni = "0"
        Else
            strImpIni = txtImpIni.Text
        End If
        If Len(txtImpFin.Text) = 0 Then
            strImpFin = StrDup(12, "9")
        Else
            strImpFin = txtImpFin.Text
        End If
        strFilTotal = "(Total >= " & PreparaStr(strImpIni) & " AND Total <= " & PreparaStr(strImpFin) & ")"

        ' The status combo maps as frmRfc_FacturasDetalle's: Canceladas are type Z, Facturas F,
        ' Notas Crédito N and Factura global Sfg '1'; Estado Activo is status '1' and Todas adds no
        ' condition.
        Select Case cmbStaFac.SelectedIndex
            Case 0 : strFilStatus = "(Tipo = " & PreparaStr("Z") & ")"
            Case 1 : strFilStatus = "(Tipo = " & PreparaStr("F") & ")"
            Case 2 : strFilStatus = "(Tipo = " & PreparaStr("N") & ")"
            Case 3 : strFilStatus = "(Sfg = " & PreparaStr("1") & ")"
            Case 4 : strFilStatus = "(Estatus = " & PreparaStr("1") & ")"
            Case Else : strFilStatus = ""
        End Select

        'Arma strFiltro

        strFiltro = ""
        ' Date, folio and amount conditions are always present; every other condition is appended
        ' only when its control holds a value.
        strFiltro = strFilFecha & " AND " & strFilFactura & " AND " & strFilTotal
        If Len(txtRfc.Text.Trim) > 0 Then
            strFiltro = strFiltro & " AND " & strFilRfc
        End If
        If strFilStatus <> "" Then
            If Len(strFilStatus) > 0 Then
                strFiltro = strFiltro & " AND " & strFilStatus
            End If
        End If
        If Not cmbForPag.SelectedIndex = 0 AndAlso Len(strFilMetPag) > 0 Then
            strFiltro = strFiltro & " AND " & strFilMetPag
        End If
        If Not cmbCc.SelectedIndex = 2 Then
            strFiltro = strFiltro & " AND " & strFilConCre
        End If
        If Not txtLoc.Text = "" Then
            strFiltro = strFiltro & " AND " & strFilLoc
        End If

        If Not txtSer.Text = "" Then
            strFiltro = strFiltro & " AND " & strFilSerie
        End If

        ' The same string is published in modStrFiltro, and it stays in strFiltro for the Compute
        ' calls in Calcula_totales and the print handler.
        davCdx.RowFilter = strFiltro
        modStrFiltro = strFiltro

        ' Clears the labels first; Calcula_totales then refills decTot, and Exhibe_Totales writes
        ' it back.
        Inicializa_Totales()

        'Calcula totales
        Calcula_totales()

        'Exhibe_totales
        Exhibe_Totales()
    End Sub

    ''' <summary>
    ''' Builds a variant of the filter into strFiltro without applying it to davCdx. RFC here is a
    ''' prefix match without EscapaLike, the status comes from whatever strFilStatus last held, and
    ''' the series condition is always appended, because strFilSerie is at least (Serie LIKE '*').
    ''' </summary>
    Private Sub Asigna_strFiltro()
    'Inicializa filtros

        strFilSerie = "(Serie LIKE " & PreparaStr(txtSer.Text & "*") & ")"
        strFilRfc = "(Rfc LIKE " & PreparaStr(txtRfc.Text & "*") & ")"
        
        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd").ToString
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd").ToString
        strFilFecha = "(Fecha >= " & PreparaStr(dtpFechaIni.Value.ToShortDateString) & _
            " AND Fecha <= " & PreparaStr(dtpFechaFin.Value.ToShortDateString & " 23:59:59") & ")"
    'Factura -------------------------
        If Len(txtFacIni.Text) = 0 Then
            strFacIni = "0"
        Else
            strFacIni = txtFacIni.Text
        End If
        If Len(txtFacFin.Text) = 0 Then
            strFacFin = StrDup(8, "9")
        Else
            strFacFin = txtFacFin.Text
        End If
        strFilFactura = "(Factura >= " & PreparaStr(strFacIni) & " AND Factura <= " & PreparaStr(strFacFin) & ")"
    'Importe --------------
        If Len(txtImpIni.Text) = 0 Then
            strImpIni = "0"
        Else
            strImpIni = txtImpIni.Text
        End If
        If Len(txtImpFin.Text) = 0 Then
            strImpFin = StrDup(12, "9")
        Else
            strImpFin = txtImpFin.Text
        End If
        strFilTotal = "(Total >= " & PreparaStr(strImpIni) & " AND Total <= " & PreparaStr(strImpFin) & ")"

        'Arma strFiltro

        strFiltro = ""
        strFiltro = strFilFecha & " AND " & strFilFactura & " AND " & strFilTotal
        If Len(txtRfc.Text.Trim) > 0 Then
            strFiltro = strFiltro & " AND " & strFilRfc
        End If
        If Len(strFilStatus) > 0 Then
            strFiltro = strFiltro & " AND " & strFilStatus
        End If

        If Len(strFilSerie) > 0 Then
            strFiltro = strFiltro & " AND " & strFilSerie
        End If
    End Sub

    Private Sub Calcula_totales()

        Dim dIva As Decimal
        Dim dIva16, dIva8 As Decimal

        Inicializa_tot()

        'Calcula totales de columnas de grid
        intJ = Val(davCdx.Count.ToString)

        If datCdx.Rows.Count > 0 Then
            Try

                ' When no row matches, SUM returns DBNull, and the conversion to Decimal throws
                ' here. The catch then leaves every total at the zero set by Inicializa_tot, and
                ' the labels show 0.00.
                dIva16 = datCdx.Compute("SUM(Iva16)", strFiltro)
                dIva8 = datCdx.Compute("SUM(Iva8)", strFiltro)
                dIva = dIva16 + dIva8
                decTot(1) = datCdx.Compute("SUM(Subtotal)", strFiltro)
                decTot(2) = dIva
                decTot(5) = datCdx.Compute("SUM(Ieps)", strFiltro)
                decTot(3) = datCdx.Compute("SUM(Total)", strFiltro)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub Exhibe_Totales()
        ' Amounts are shown with thousands separators and two decimals; for example, 1234.5
        ' becomes 1,234.50 under the current culture's separators.
        lblRegistros.Text = Format(intJ, "###0").ToString
        lblSubtotal.Text = Format(decTot(1), "#,##0.00").ToString
        lblIeps.Text = Format(decTot(5), "#,##0.00").ToString
        lblIva.Text = Format(decTot(2), "#,##0.00").ToString
        lblTotal.Text = Format(decTot(3), "#,##0.00").ToString
    End Sub

    Private Sub Inicializa_Totales()
        lblRegistros.Text = ""
        lblSubtotal.Text = ""
        lblIva.Text = ""
        lblIeps.Text = ""
        lblTotal.Text = ""
    End Sub

    Private Sub Tool_tips()
        'Habilita tool tips
        ToolTip1.SetToolTip(Me.grdCdx, "Doble click en registro para insertar" & Chr(13) & _
        "Click en columna para ordenar")

    End Sub

    Private Sub Exhibe_grid()

        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            ' Se mejora la consulta para mitigar el problema de filas duplicadas y de joins incorrectos
            strCdx = " WITH FacturasUnicas AS (" & _
                "      SELECT" & _
                "          RfcFacturas_Factura," & _
                "          RfcFacturas_FeSer," & _
                "          RfcFacturas_Loc," & _
                "          RfcFacturas_Cc," & _
                "          RfcFacturas_Tip, RfcFacturas_Sfg, RfcFacturas_StatusFac," & _
                "          ROW_NUMBER() OVER (" & _
                "              PARTITION BY RfcFacturas_Factura, RfcFacturas_FeSer" & _
                "              ORDER BY RfcFacturas_Fecha ASC" & _
                "          ) AS rn" & _
                "      FROM dbo.RfcFacturas" & _
                "      WHERE RfcFacturas_FeSta = '1'" & _
                "        AND RfcFacturas_Tip = 'F'" & _
                "  )" & _
                "  SELECT" & _
                "      anaImp.RfcAnaImp_Fecha AS Fecha," & _
                "      anaImp.RfcAnaImp_Serie AS Serie," & _
                "      anaImp.RfcAnaImp_Factura AS Factura," & _
                "      anaImp.RfcAnaImp_Cli AS Cliente," & _
                "      anaImp.RfcAnaImp_Rfc AS Rfc," & _
                "      fact.RfcFacturas_Loc AS Loc," & _
                "      anaImp.RfcAnaImp_Base16 AS Base16," & _
                "      anaImp.RfcAnaImp_Base8 AS Base8," & _
                "      anaImp.RfcAnaImp_Base0 AS Base0," & _
                "      anaImp.RfcAnaImp_BaseEx AS BaseEx," & _
                "      anaImp.RfcAnaImp_BaseIeps AS BaseIeps," & _
                "      anaImp.RfcAnaImp_BaseIvaRet AS BaseIvaRet," & _
                "      anaImp.RfcAnaImp_BaseIsrRet AS BaseIsrRet," & _
                "      anaImp.RfcAnaImp_BaseIepsRet AS BaseIepsRet," & _
                "      anaImp.RfcAnaImp_BaseIsrTras AS BaseIsrTras," & _
                "      anaImp.RfcAnaImp_SubTotal AS SubTotal," & _
                "      anaImp.RfcAnaImp_Iva16 AS Iva16," & _
                "      anaImp.RfcAnaImp_Iva8 AS Iva8," & _
                "      anaImp.RfcAnaImp_Ieps AS Ieps," & _
                "      anaImp.RfcAnaImp_IvaRet AS IvaRet," & _
                "      anaImp.RfcAnaImp_IepsRet AS IepsRet," & _
                "      anaImp.RfcAnaImp_IsrRet AS IsrRet," & _
                "      anaImp.RfcAnaImp_IsrTras AS IsrTras," & _
                "      anaImp.RfcAnaImp_Descuento AS Descuento," & _
                "      anaImp.RfcAnaImp_Total AS Total," & _
                "      fact.RfcFacturas_Cc AS CredCont," & _
                "      fact.RfcFacturas_Tip AS Tipo, fact.RfcFacturas_Sfg AS Sfg, fact.RfcFacturas_StatusFac AS Estatus" & _
                "   FROM" & _
                "      dbo.RfcAnaImp AS anaImp" & _
                "      LEFT JOIN FacturasUnicas AS fact" & _
                "          ON anaImp.RfcAnaImp_Factura = fact.RfcFacturas_Factura" & _
                "          AND anaImp.RfcAnaImp_Serie = fact.RfcFacturas_FeSer" & _
                "          AND fact.rn = 1" & _
                "  WHERE" & _
                "      fact.RfcFacturas_Factura IS NOT NULL" & _
                "  ORDER BY" & _
                "      anaImp.RfcAnaImp_Factura ASC," & _
                "      anaImp.RfcAnaImp_Serie ASC; "

            ' Each call replaces datCdx and davCdx, and the new view has no RowFilter, so callers
            ' must run Procesa_grid afterwards to restore the filter and totals.
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDRFC)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblGrid")
            datCdx = dasCdx.Tables("tblGrid")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tblGrid").DefaultView
                grdCdx.DataSource = davCdx
            End If
        Catch ex As Exception
            ' On failure, the message is shown and the grid keeps whatever view it had before.
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

    Private Sub Inicializar_campos()

        ' When this runs outside of load (from Nuevo or Imprimir), bLoad is False, so each
        ' assignment below raises its change handler and refilters.
        cmbForPag.SelectedIndex = 0
        txtRfc.Text = ""
        txtLoc.Text = ""
        ' Index 5 falls to Case Else in Ejecuta_Proceso, so no type or status condition is added.
        cmbStaFac.SelectedIndex = "5"
        ' Index 2 means both credit and cash, so no CredCont condition is added.
        cmbCc.SelectedIndex = 2
        txtImpIni.Text = ""
        txtImpFin.Text = ""
        'Rango de facturas
        Limite_Fechas()
        ' Localizar_Factura reads strFac, so the command is swapped in before each call; a failed
        ' lookup leaves 0 in the box.
        strFac = strFacMin
        Localizar_Factura()
        intFacMin = intFac
        txtFacIni.Text = intFacMin.ToString
        strFac = strFacMax
        Localizar_Factura()
        intFacMax = intFac
        txtFacFin.Text = intFacMax.ToString
    End Sub

    Private Sub Inicializa_tot()
        ' Resets indices 1 through intMax to 0, which is Nothing for a Decimal.
        For intI = 1 To intMax
            decTot(intI) = Nothing
        Next
    End Sub

    Private Sub Localizar_Factura()
        Try

            cnnBDRFCfac.ConnectionString = modstrcnnBDRFC
            cnnBDRFCfac.Open()

            cmdFac = New SqlCommand(strFac, cnnBDRFCfac)
            ' The scalar result is converted to Integer; a DBNull result, such as one from an
            ' empty table, or any error, lands in the catch and gives 0.
            intFac = cmdFac.ExecuteScalar

        Catch ex As Exception
            intFac = 0
        Finally
            cmdFac.Dispose()
            cnnBDRFCfac.Close()
            cnnBDRFCfac.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Produces a RowFilter literal: blank or whitespace input becomes NULL; otherwise single
    ''' quotes are doubled before trimming and the value is wrapped in quotes. For example, "O'Neil
    ''' " becomes 'O''Neil'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String

        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function

    Private Sub Limite_Fechas()
        Try
            ' Se valida fecha de cardex por problema de base de datos de prueba 
            cnnBDRFCFec.ConnectionString = modstrcnnBDRFC
            cnnBDRFCFec.Open()

            ' Se establece fecha inicio mínima 
            strRfc = "SELECT MIN(RfcCardex_Fecha) FROM RfcCardex"
            cmdRfc = New SqlCommand(strRfc, cnnBDRFCFec)
            Try
                datFecha1 = cmdRfc.ExecuteScalar()
            Catch Ex As Exception
                datFecha1 = Today
            End Try

            ' Se establece fecha final máxima 
            strRfc = "SELECT MAX(RfcCardex_Fecha) FROM RfcCardex"
            cmdRfc = New SqlCommand(strRfc, cnnBDRFCFec)
            Try
                datFecha2 = cmdRfc.ExecuteScalar()
            Catch Ex As Exception
                datFecha2 = Today
            Finally
                dtpFechaFin.Text = datFecha2.ToShortDateString
            End Try

            ' Both pickers are bounded to the first and last RfcCardex dates and start at those
            ' bounds; any error in this block is swallowed by the outer catch, leaving the pickers
            ' as far as they got.
            dtpFechaIni.MinDate = datFecha1
            dtpFechaIni.MaxDate = datFecha2
            dtpFechaFin.MinDate = datFecha1
            dtpFechaFin.MaxDate = datFecha2
            dtpFechaIni.Text = datFecha1.ToShortDateString
            dtpFechaFin.Text = datFecha2.ToShortDateString

        Catch ex As Exception

        Finally
            If cmdRfc IsNot Nothing Then cmdRfc.Dispose()
            cnnBDRFCFec.Close()
            cnnBDRFCFec.Dispose()
        End Try
    End Sub

    Private Sub Carga_Combo()

        ' Se carga combo metodos de pago
        cmbForPag.Items.Add("   Todos")
        cmbForPag.Items.Add("01 Efectivo")
        cmbForPag.Items.Add("02 Cheque nominativo")
        cmbForPag.Items.Add("03 Transferencia electrónica de fondos")
        cmbForPag.Items.Add("04 Tarjeta de crédito")
        cmbForPag.Items.Add("05 Monedero electrónico")
        cmbForPag.Items.Add("06 Dinero electrónico")
        cmbForPag.Items.Add("08 Vales de despensa")
        cmbForPag.Items.Add("12 Dación en pago")
        cmbForPag.Items.Add("13 Pago por subrogación")
        cmbForPag.Items.Add("14 Pago por consignación")
        cmbForPag.Items.Add("15 Condonación")
        cmbForPag.Items.Add("17 Compensación")
        cmbForPag.Items.Add("23 Novación")
        cmbForPag.Items.Add("24 Confusión")
        cmbForPag.Items.Add("25 Remisión de deuda")
        cmbForPag.Items.Add("26 Prescripción o caducidad")
        cmbForPag.Items.Add("27 A satisfacción del acreedor")
        cmbForPag.Items.Add("28 Tarjeta de débito")
        cmbForPag.Items.Add("29 Tarjeta de servicios")
        cmbForPag.Items.Add("30 Aplicacion de anticipos")
        cmbForPag.Items.Add("99 Por Definir")

        cmbForPag.Visible = True
    End Sub

    Private Sub cmbForPag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbForPag.SelectedIndexChanged
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub

    Private Sub cmbCc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCc.SelectedIndexChanged
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub

    Private Sub txtLoc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub

    Private Sub ConsultarEventosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarEventosToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor

        Dim frm As New frmRfc_ConsultarEventos
        frm.ShowDialog()
        frm.Dispose()

        ' The events dialog returns its choice in mEve; setting txtLoc raises its TextChanged and
        ' refilters on Loc.
        If mEve = "" Then
            txtLoc.Focus()
        Else
            txtLoc.Text = mEve
            strLocEveX = mEve
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Public Sub ReadXmlFromFolder()
        ' This is only the dialog's starting folder; the user may pick any folder, and the drive's root is used
        ' when this one does not exist.
        Dim carpeta As String = Mid(CurDir, 1, 2) & "\SierraDocs\FE\Ventas\Cfd\" & DateTime.Now.Year.ToString

        If Not Directory.Exists(carpeta) Then
            carpeta = Mid(CurDir, 1, 2) & "\"
        End If

        Dim fbd As New FolderBrowserDialog()
        fbd.RootFolder = Environment.SpecialFolder.MyComputer
        fbd.SelectedPath = carpeta
        fbd.ShowNewFolderButton = False
        fbd.Description = "Xml"
        ' Returns without showing the dialog while a previous run is still working, so dtFact and
        ' fileFolios are not replaced under the worker.
        If BGWFacturas.IsBusy Then Exit Sub
        If fbd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.pathXml = fbd.SelectedPath
            dtFact = New DataTable

            ' Loads every invoice with StatusFac 1, with series, RFC and UUID trimmed, into dtFact
            ' on the UI thread; the adapter opens and closes the connection itself.
            Dim getFactSql As String = "SELECT DISTINCT " & _
                "  RTRIM( LTRIM( RfcFacturas.RfcFacturas_FeSer ) ) AS Serie, " & _
                "  RfcFacturas.RfcFacturas_Factura AS Factura, " & _
                "  RTRIM( LTRIM( RfcFacturas.RfcFacturas_Rfc ) ) AS Rfc, " & _
                "  RTRIM( LTRIM( RfcFacturas.RfcFacturas_Uuid ) ) AS Uuid, " & _
                "  RfcFacturas.RfcFacturas_Fecha AS Fecha " & _
                " FROM " & _
                "  RfcFacturas " & _
                "WHERE " & _
                "  RfcFacturas_StatusFac = 1 " & _
                " ORDER BY " & _
                "  Factura ASC, Serie ASC "

            Using cnnBDRFC As New SqlClient.SqlConnection(modstrcnnBDRFC)
                Using cmdGetFact As New SqlClient.SqlCommand(getFactSql, cnnBDRFC)
                    cmdGetFact.CommandType = CommandType.Text
                    Using dapFact As New SqlClient.SqlDataAdapter(cmdGetFact)
                        'Fill a data table with the command
                        dapFact.Fill(dtFact)
                    End Using
                End Using
            End Using


            'Read Xml
            Dim strfichero() As String = Directory.GetFiles(Me.pathXml, "*.xml")
            fileFolios = New List(Of String)
            For Each foundFile As String In strfichero
                Dim fileName As String = Path.GetFileName(foundFile)
                Dim item As String = fileName
                fileFolios.Add(item)
            Next

            ToolStripProgressBar1.Minimum = 0
            ' The bar's maximum is the invoice count, because the worker reports a running count
            ' of registered files rather than a percentage.
            ToolStripProgressBar1.Maximum = dtFact.Rows.Count

            frmCalculando.Show("Calculando 0")

            If Not BGWFacturas.IsBusy Then
                BGWFacturas.WorkerReportsProgress = True
                BGWFacturas.RunWorkerAsync()
            End If

        End If
    End Sub


    ''' <summary>
    ''' Runs on the worker thread. For each invoice, it builds series plus folio padded to
    ''' modintDigFac digits; for example, series "A", folio 57 and 6 digits give "A000057". It then
    ''' takes the first file name that contains that key. When nothing is found, item is Nothing,
    ''' the path ends in "\" and File.Exists fails, so the folio is listed as missing. A failed
    ''' GrabarAnalisisImpuestos is listed the same way. An exception, such as from a null Factura,
    ''' ends the loop and reaches RunWorkerCompleted as e.Error.
    ''' </summary>
    Public Sub LeeImpuestosDeXml(ByVal path As String)
        lstXmlNotFound = New List(Of String)
        countXmlReg = 0
        For Each row As DataRow In dtFact.Rows
            Dim strSer As String = row("Serie").ToString()
            Dim intFactura As Integer = CInt(row("Factura"))
            Dim strRfcFac As String = row("Rfc").ToString()
            Dim uuid As String = row("Uuid").ToString()
            Dim datFechaFac As Date = CDate(row("Fecha"))

            Dim item As String = fileFolios.Find(Function(f) f.Contains(strSer & intFactura.ToString().PadLeft(modintDigFac, "0")))

            Dim fullPath As String = path & "\" & item
            If File.Exists(fullPath) Then
                If GrabarAnalisisImpuestos(path & "\" & item, True, True, uuid) Then
                    countXmlReg += 1
                Else
                    lstXmlNotFound.Add(strSer & intFactura.ToString().PadLeft(modintDigFac, "0"))
                End If
                BGWFacturas.ReportProgress(countXmlReg)
            Else
                lstXmlNotFound.Add(strSer & intFactura.ToString().PadLeft(modintDigFac, "0"))
            End If
        Next
    End Sub

    Private Sub BGWFacturas_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGWFacturas.DoWork
        LeeImpuestosDeXml(Me.pathXml)
    End Sub

    Private Sub BGWFacturas_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWFacturas.ProgressChanged
        ' Runs on the UI thread; ProgressPercentage carries the count of registered files, which
        ' is at most the bar's maximum.
        Me.ToolStripProgressBar1.Value = e.ProgressPercentage

        Me.frmCalculando.Show("Calculando " & e.ProgressPercentage & " de " & Me.dtFact.Rows.Count)
    End Sub

    Private Sub BGWFacturas_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWFacturas.RunWorkerCompleted
        ' Reports the error, the count of registered files and the list of missing folios. It then
        ' reloads the data (which now includes the new tax rows) and reapplies the current filter,
        ' in that order.
        Me.ToolStripProgressBar1.Value = Me.dtFact.Rows.Count
        If e.Error IsNot Nothing Then
            MsgBox("El proceso se interrumpió: " & e.Error.Message)
        End If
        MsgBox("Se registraron " & countXmlReg & " documentos de facturas.")
        If lstXmlNotFound.Count > 0 Then
            Dim folios As String = String.Join(", ", lstXmlNotFound.ToArray())
            MsgBox("No se encontraron los archivos xml de las siguientes facturas: " & vbCrLf & vbCrLf & folios)
        End If
        Exhibe_grid()
        Procesa_grid()
        Me.frmCalculando.Hide()
    End Sub

    ''' <summary>
    ''' Replaces punctuation and characters that Windows forbids in file names with spaces, then
    ''' collapses space runs with single passes for four, three and two spaces. For example, "A.-B"
    ''' becomes "A  B" and then "A B".
    ''' </summary>
    Private Function Eliminar_CaracteresNombre(ByVal name As String)
        Try
            name = Replace(name, ".", " ")
            name = Replace(name, "-", " ")
            name = Replace(name, ",", " ")
            name = Replace(name, "'", " ")
            name = Replace(name, "\", " ")
            name = Replace(name, "/", " ")
            name = Replace(name, ":", " ")
            name = Replace(name, "*", " ")
            name = Replace(name, "?", " ")
            name = Replace(name, "<", " ")
            name = Replace(name, ">", " ")
            name = Replace(name, "|", " ")
            name = Replace(name, """", " ")

            name = Replace(name, "    ", " ")
            name = Replace(name, "   ", " ")
            name = Replace(name, "  ", " ")

        Catch ex As Exception

        End Try

        Return name
    End Function

    Private Sub ClientesToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientesToolStripButton.Click
        Proceso_consultaClientes()
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor

        ' Restores the default filters and range, then refilters the data that is already loaded.
        Inicializar_campos()
        Procesa_grid()
        Cursor.Current = Cursors.Default
        txtRfc.Focus()
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        'Variables que se reciben de selección
        mMsg = ""

        'Calcula los totales cuando no existe group by
        Try
            ' Each total has its own Try, so a DBNull sum (when no rows match) resets only that
            ' value for the report. COUNT(SubTotal) counts the matching rows whose SubTotal is not
            ' null.
            mdecSubFac = datCdx.Compute("SUM(Subtotal)", strFiltro)
        Catch ex As Exception
            mdecSubFac = Nothing
        End Try
        Try
            mdecIvaFac = CDec(datCdx.Compute("SUM(Iva16)", strFiltro)) + CDec(datCdx.Compute("SUM(Iva8)", strFiltro))
        Catch ex As Exception
            mdecIvaFac = Nothing
        End Try
        Try
            mdecIepsFac = datCdx.Compute("SUM(Ieps)", strFiltro)
        Catch ex As Exception
            mdecIepsFac = Nothing
        End Try
        Try
            mintFac = datCdx.Compute("COUNT(SubTotal)", strFiltro)
        Catch ex As Exception
            mintFac = 0
        End Try

        Try
            If cmbCc.SelectedIndex = 2 Then
                mMsg = "Facturas detalle  " & cmbStaFac.SelectedItem & _
                    "   Del " & dtpFechaIni.Value.Date.ToShortDateString & " al " & dtpFechaFin.Value.Date.ToShortDateString
            Else
                mMsg = "Facturas detalle  " & cmbStaFac.SelectedItem & _
                        "  " & cmbCc.SelectedItem & "   Del " & dtpFechaIni.Value.Date.ToShortDateString & _
                        " al " & dtpFechaFin.Value.Date.ToShortDateString
            End If

            If Not cmbForPag.SelectedIndex = 0 Then
                mMsg = mMsg & " - " & cmbForPag.SelectedItem
            End If
            ' The report form receives the filtered view and report number 28 through module
            ' variables, and the print action is logged with type "R" after the report closes.
            modDataView = davCdx
            modRep = 28
            Dim frm As New frmRfc_ImpReportes
            frm.ShowDialog()
            frm.Dispose()

            strTipo = "R"
            strActividad = "Reporte: Facturas Detalles Impuestos"
            Registra_seguridad()
        Catch ex As Exception
        End Try
        ' After printing, the filters are reset to their defaults and the data is reloaded, so the
        ' user's filter is not kept.
        Inicializar_campos()
        Exhibe_grid()
        Procesa_grid()
    End Sub

    Private Sub CrearToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrearToolStripButton1.Click
        ' Exports the filtered view as it stands, using the current RowFilter.
        GenCsv("FacturasResumenImpuestos", davCdx)
    End Sub


    Private Sub CargarToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CargarToolStripButton1.Click
        Me.ReadXmlFromFolder()
    End Sub
End Class
