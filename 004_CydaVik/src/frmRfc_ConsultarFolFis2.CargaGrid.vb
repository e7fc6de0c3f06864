Imports System.IO

Partial Public Class frmRfc_ConsultarFolFis2

    ''' <summary>
    ''' Deja la forma en blanco: lado de ventas, sin archivo elegido y sin datos exhibidos.
    ''' </summary>
    Private Sub Iniciar_Forma()
        bload = True
        intSta = 0
        strPathCfd = strPathCfdVta
        grdCdx.CaptionText = "FACTURAS   DE   VENTA"
        ListBox1.Items.Clear()
        strArc = ""
        lblSerie.Text = ""
        lblFolio.Text = ""
        lblFecha.Text = ""
        lblRfc.Text = ""
        lblNombre.Text = ""
        lblUuid.Text = ""
        lblSubTotal.Text = ""
        lblIva.Text = ""
        lblIvaRet.Text = ""
        lblIsrRet.Text = ""
        lblTotal.Text = ""
        lblDsc.Text = ""
        lblXml.Text = ""
    End Sub

    Private Sub Inicializa_Filtros()
        Dim bloadAnt As Boolean = bload
        bload = True
        txtSer.Text = ""
        txtFol.Text = ""
        txtRfc.Text = ""
        txtNom.Text = ""
        bload = bloadAnt
        strFilSer = ""
        strFilFol = ""
        strFilRfc = ""
        strFilNom = ""
        strFiltro = ""
    End Sub

    ''' <summary>
    ''' Crea las carpetas de CFDI de compras y ventas del año si no existen, para que
    ''' Cargar_ListBox las pueda listar.
    ''' </summary>
    Private Sub Verificar_CarpetaFE()
        For Each strCarpeta As String In New String() {strPathCfdCom, strPathCfdVta, strPathXml, strPathPdf}
            If Not String.IsNullOrEmpty(strCarpeta) Then
                Try
                    If Not Directory.Exists(strCarpeta) Then Directory.CreateDirectory(strCarpeta)
                Catch ex As Exception
                End Try
            End If
        Next
        If strPathCfd = "" Then strPathCfd = strPathCfdVta
    End Sub

    ''' <summary>
    ''' Arma la tabla tabcdx del grid con un renglón por cada XML de ListBox1, leído con
    ''' Asignar_campos (aArc guarda la ruta completa del archivo).
    ''' </summary>
    Private Sub Carga_Cdx()
        datCdx = New DataTable("tabcdx")
        For Each strCol As String In New String() {"aArc", "aSer", "aFol", "aFec", "aUuid", "aSub", "aIva", "aTot", "aRfc", "aNom"}
            datCdx.Columns.Add(strCol, GetType(String))
        Next
        dasCdx = New DataSet()
        dasCdx.Tables.Add(datCdx)

        Dim bloadAnt As Boolean = bload
        bload = True
        PBar1.Visible = ListBox1.Items.Count > 0
        PBar1.Maximum = Math.Max(ListBox1.Items.Count, 1)
        PBar1.Value = 0
        For Each objArchivo As Object In ListBox1.Items
            strTxt = strPathCfd & "\" & objArchivo.ToString
            strSer = "" : strFol = "" : strFec = "" : strUuid = "" : strRfc = "" : strNom = ""
            strSub = "0.00" : strIva = "0.00" : strTot = "0.00"
            Asignar_campos()
            If bolVer Then
                datCdx.Rows.Add(strTxt, strSer, strFol, strFec, strUuid, strSub, strIva, strTot, strRfc, strNom)
            End If
            PBar1.Value = Math.Min(PBar1.Value + 1, PBar1.Maximum)
        Next
        PBar1.Visible = False
        bload = bloadAnt
        strTxt = ""
    End Sub

    Private Sub Cargar_vista()
        davCdx = dasCdx.Tables("tabcdx").DefaultView
        davCdx.RowFilter = strFiltro
        grdCdx.DataSource = davCdx
        lblReg.Text = davCdx.Count.ToString
    End Sub

    ''' <summary>
    ''' Filtra el grid por serie, folio y RFC (comienzan con lo tecleado) y por nombre (lo
    ''' contiene).
    ''' </summary>
    Private Sub Procesa_grid()
        strFilSer = If(txtSer.Text.Trim = "", "", "aSer LIKE '" & txtSer.Text.Trim.Replace("'", "''") & "%'")
        strFilFol = If(txtFol.Text.Trim = "", "", "aFol LIKE '" & txtFol.Text.Trim.Replace("'", "''") & "%'")
        strFilRfc = If(txtRfc.Text.Trim = "", "", "aRfc LIKE '" & txtRfc.Text.Trim.Replace("'", "''") & "%'")
        strFilNom = If(txtNom.Text.Trim = "", "", "aNom LIKE '%" & txtNom.Text.Trim.Replace("'", "''") & "%'")
        strFiltro = String.Join(" AND ", New String() {strFilSer, strFilFol, strFilRfc, strFilNom}.Where(Function(f) f <> ""))
        Try
            davCdx.RowFilter = strFiltro
        Catch ex As Exception
            davCdx.RowFilter = ""
        End Try
        lblReg.Text = davCdx.Count.ToString
    End Sub

    ''' <summary>
    ''' Crear Pdf sólo con un XML elegido; Asignar sólo en compras.
    ''' </summary>
    Private Sub Verificar_BotonValidar()
        PdfToolStripButton1.Enabled = (strTxt <> "")
        AsignarToolStripButton1.Enabled = (strTxt <> "" And intSta = 1)
    End Sub

    Private Sub Exhibe_campos()
        lblSerie.Text = strSer
        lblFolio.Text = strFol
        lblFecha.Text = strFec
        lblRfc.Text = strRfc
        lblNombre.Text = strNom
        lblUuid.Text = strUuid
        lblSubTotal.Text = strSub
        lblIva.Text = strIva
        lblIvaRet.Text = strIvaRet
        lblIsrRet.Text = strIsrRet
        lblTotal.Text = strTot
        lblXml.Text = If(strTxt = "", "", Path.GetFileName(strTxt))
        mUuid = strUuid
    End Sub

    ''' <summary>
    ''' Tabla de equivalencias clave del proveedor / insumo (aRfc, aCve, aIns) que consulta la
    ''' lectura de conceptos de compras.
    ''' </summary>
    Private Sub Carga_Tabla()
        If davTab.Table Is Nothing Then
            datTab = New DataTable("tabTab")
            datTab.Columns.Add("aRfc", GetType(String))
            datTab.Columns.Add("aCve", GetType(String))
            datTab.Columns.Add("aIns", GetType(String))
            davTab = datTab.DefaultView
        End If
    End Sub

    ''' <summary>
    ''' Prepara mDavIns, donde Registra_EnGrid deja los conceptos del XML leído.
    ''' </summary>
    Private Sub Carga_mdavIns()
        Carga_Tabla()
        Dim datIns As New DataTable("tabIns")
        datIns.Columns.Add("aCve", GetType(String))
        datIns.Columns.Add("aDes", GetType(String))
        datIns.Columns.Add("aCan", GetType(Decimal))
        datIns.Columns.Add("aUni", GetType(Decimal))
        datIns.Columns.Add("aIns", GetType(String))
        mDavIns = datIns.DefaultView
    End Sub

    Private Sub Registra_EnGrid()
        mDavIns.Table.Rows.Add(strCve, strDes, decCan, decUni, strCveIns)
    End Sub

    Private Sub Crear_Pdf()
        If lblXml.Text.Trim = "" Then
            Beep()
            MessageBox.Show("Debe elegir un documento XML", "Crear Pdf...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Proceso_CrearPdf()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Procesa_grid()
    End Sub

    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor Is Nothing OrElse strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

End Class
