' Compares the invoices a tax web service reports as stamped for one issuer and date range with
' the invoices and payment receipts recorded in the accounting database, and can cancel the ones
' found only on the service side. Proceso_LeerFolios pages through the service with LeerFolios
' into dtFolios and binds that to dgvList. Asignar_Grid then looks up each row's UUID in the
' database and copies unmatched rows into davCdx, an empty view over vwAfs prepared by Leer_Grid.
' Cancelar_Facturas sends each davCdx row to CancelarSf, records successes through
' InsertNewCancel, and appends them to a text log that later runs check so a UUID is not cancelled
' twice. Nearly all state passes between methods through form-level fields, so the order of calls
' matters.
Imports System.IO
Imports System.Xml
Imports System.Text
Imports CydaVik.com.sf.ws.Utilerias
Public Class frmRfc_AuditoriaFacSat

    'Declaraciones para conexion a base de datos
    Private cnnBDRfc As New SqlClient.SqlConnection
    ''' <summary>
    ''' Only cnnBDRfc and cnnBDCdx are opened by the methods in this form. cnnBDRfc is shared by
    ''' Alta_vwAfs, Leer_UuidBd and the loop in Proceso_LeerFolios, and each of them closes and
    ''' disposes it when done.
    ''' </summary>
    Private cnnBDUuid As New SqlClient.SqlConnection
    Private cnnBDCdx As New SqlClient.SqlConnection 'Registros sql server
    Private cnnBDSum As New SqlClient.SqlConnection 'Sumarizador
    Private cnnBDCdx2 As New SqlClient.SqlConnection 'Registros adicionales sql server

    'Tabla RfcDll
    Private strSum As String
    Private cmdSum As New SqlClient.SqlCommand
    Private strVersion As String
    Private cmdVersion As New SqlClient.SqlCommand
    Private dapVersion As New SqlClient.SqlDataAdapter

    ''' <summary>
    ''' cmdRfc and DarRfc are rebuilt on every Leer_UuidBd call and run the SQL text left in strRfc
    ''' by Asignar_Grid.
    ''' </summary>
    Private cmdRfc As New SqlClient.SqlCommand
    Private dapRfc As New SqlClient.SqlDataAdapter
    Private dasRfc As New DataSet
    Private DarRfc As SqlClient.SqlDataReader  'Objeto Reader
    Private davRfc As New DataView
    Private datRfc As New DataTable
    Private strRfc As String

    'Declaraciones para cálculo
    Private cmdCdx As New SqlClient.SqlCommand
    ''' <summary>
    ''' dasCdx table "tabCdx" and its default view davCdx hold the summary grid of invoices found on
    ''' the service but not in the database. davCdx is the collection that auditing, cancelling and
    ''' printing read.
    ''' </summary>
    Private dapCdx As New SqlClient.SqlDataAdapter
    Private dasCdx As New DataSet
    Private DarCdx As SqlClient.SqlDataReader  'Objeto Reader
    Private davCdx As New DataView
    Private datCdx As New DataTable
    Private strCdx As String

    'Declaraciones adicionales para sql server
    Private cmdCdx2 As New SqlClient.SqlCommand
    Private dapCdx2 As New SqlClient.SqlDataAdapter
    Private dasCdx2 As New DataSet
    Private DarCdx2 As SqlClient.SqlDataReader  'Objeto Reader
    Private davCdx2 As New DataView
    Private datCdx2 As New DataTable
    Private strCdx2 As String

    'Acceso al servidor de timbrado
    Private userProd As String = "contabilidad@zafiro.example"
    ''' <summary>
    ''' LeerFolios copies either this credential pair or the test pair into user and pass, depending
    ''' on the production checkbox.
    ''' </summary>
    Private passProd As String = "PROD_PASSWORD"
    Private userTest As String = "testing@solucionfactible.com"
    Private passTest As String = "TEST_PASSWORD"
    Private CertificadoPac As String
    Private ClaveCertPac As String
    Private user As String
    Private pass As String
    ''' <summary>
    ''' Page size for each search call. Paging continues while a page comes back with at least this
    ''' many items.
    ''' </summary>
    Private intLimite As Integer = 50
    Private folios As String
    Dim strFechaInicial As String
    Dim strFechaFinal As String
    ''' <summary>
    ''' Page counter used by the paging loop in LeerFolios. It starts at 1 after the first page, so
    ''' the second request uses offset 50.
    ''' </summary>
    Dim i As Integer = 0
    Dim j As Integer = 0
    Dim intI As Integer
    Dim intK As Integer
    Dim sumTotal As Decimal
    Dim sumCance As Decimal
    Dim intCantidad As Integer
    Dim intMax As Integer
    Dim strUUID As String
    Dim strSerie As String
    Dim strFolio As String
    Dim strUuidSat As String
    Dim strUuidBd As String
    Dim bolTem As Boolean
    Dim bolExisteRegistro As Boolean
    ''' <summary>
    ''' Replaced by CreateDataTableFolios on every LeerFolios call, so rows from an earlier read
    ''' never carry over.
    ''' </summary>
    Private dtFolios As New DataTable

    Private mopenf As New FolderBrowserDialog
    Dim strFol As String
    Dim strSer As String
    Dim strRfcRec As String
    Dim srNomrec As String
    Dim strFecTim As String
    Dim strFecEmi As String
    Dim strNomRec As String
    Dim strMsgTim As String
    Dim strSta As String
    Dim strPdf As String
    Dim strPF As String 'Direcctorio principal
    Dim decTot As Decimal
    Dim decFacT As Decimal
    Dim decDifT As Decimal
    Dim decTotT As Decimal
    Dim intFacT As Integer
    Dim intDifT As Integer
    Dim datFec1 As Date
    Dim datFec2 As Date
    Dim item As Object
    Dim Respuesta As Object
    Dim bolTimbrar As Boolean
    Dim bolExiste As Boolean

    'Declaraciones para procesos de cancelación y búsqueda de facturas:
    Dim proProc As New Process
    ''' <summary>
    ''' Joined after strPF to form the folder that holds the instructions PDF.
    ''' </summary>
    Dim strDirSie As String = "\Sistemas SIERRA"  'Ruta de la document
    Dim strDirFac As String = "\Facturación Rfc\Reps"  'Ruta de la document
    ''' <summary>
    ''' Full path of the cancellation log. It is set in Cancelar_Facturas and read line by line
    ''' there to skip UUIDs already logged.
    ''' </summary>
    Dim strTxt As String 'Nombre del archivo de texto
    Dim strLinea As String
    ''' <summary>
    ''' The next four fields are filled by CancelarSf and then passed unchanged to InsertNewCancel
    ''' for the same invoice, so they describe the most recent cancellation attempt only.
    ''' </summary>
    Dim statusUUIDCanc As String
    Dim statusCanc As Integer
    Dim strRespXML As String
    Dim strEnvio As String
    Dim strSerRel As String

    ''' <summary>
    ''' Handlers are attached after InitializeComponent so that cmbMes already exists when its event
    ''' is wired.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Me.Load, AddressOf FrmMain_Load
        AddHandler cmbMes.SelectedIndexChanged, AddressOf cmbMes_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Resets the form to its start state and reloads an empty summary grid through Leer_Grid. Both
    ''' the New button and the end of an audit or cancellation call it.
    ''' </summary>
    Private Sub Inicializar()
        Dim datHoy As Date
        Dim intMes As Integer

        datHoy = Date.Now
        intMes = datHoy.Month
        ' In January the index is 0. In any other month it is Month - 2, for example index 1 in
        ' March.
        If intMes = 1 Then
            cmbMes.SelectedIndex = DateTime.Now.Month - 1
        Else
            cmbMes.SelectedIndex = DateTime.Now.Month - 2
        End If
        davCdx.RowFilter = Nothing
        Leer_Grid()
        btnLeer.Enabled = True
        btnAudit.Enabled = True
        btnCanc.Enabled = False
        GroupBox2.Enabled = True
        GroupBox4.Enabled = True
        grdCdx.CaptionText = ""
        lblFolSat.Text = ""
        lblTimSat.Text = ""
        lblFolSatT.Text = ""
        lblTimSatT.Text = ""
        ImprimirAudToolStripButton1.Visible = False
        cmbMes.Focus()

    End Sub
    ''' <summary>
    ''' Queries the service for invoices stamped between two UTC instants and pages through the
    ''' results. It adds up the totals of active and cancelled invoices into sumTotal and sumCance,
    ''' and returns dtFolios holding only the active ones. Any failure shows a message and returns
    ''' whatever rows were gathered before it happened. An empty table comes back when the service
    ''' status is not "200" or the count is zero.
    ''' </summary>
    Public Function LeerFolios(ByVal strRFCEmisor As String, ByVal strRFCReceptor As String, ByVal strFechaInicio As String, ByVal strFechaFinal As String, ByVal strFolio As String, ByVal strSerie As String, bolServidor As Boolean) As System.Data.DataTable


        'Inicia nuevo bloque para consumir el webservice de Solución Factible
        '###################################################################################################################
        Try
            ' Must run before any row is added, because it replaces dtFolios with a new table that
            ' has the expected column names.
            CreateDataTableFolios() 'Creamos tabla para mandar los folios obtenidos del PAC
            'Añadimos variables donde vamos a ir sumando los importes de los timbrados y cancelados
            sumTotal = 0
            sumCance = 0
            intCantidad = 0

            Dim servicepointproduccion As String = "UtileriasHttpsSoap11Endpoint"
            Dim servicepointpruebas As String = "UtileriasHttpSoap11Endpoint"

            ' Turns off the HTTP 100-Continue handshake, so each SOAP POST is sent in one request
            ' instead of waiting for the server's interim reply.
            System.Net.ServicePointManager.Expect100Continue = False
            Dim utl As UtileriasPortTypeClient = Nothing

            Dim peticion As ParametrosBuscar
            ' The two strings are endpoint configuration names passed to the client constructor.
            ' The production one is the HTTPS endpoint.
            If bolServidor Then
                utl = New UtileriasPortTypeClient(servicepointproduccion)
                user = userProd
                pass = passProd
            Else
                utl = New UtileriasPortTypeClient(servicepointpruebas)
                user = userTest
                pass = passTest
            End If
            peticion = New ParametrosBuscar()
            peticion.emisorRFC = strRFCEmisor
            peticion.folio = strFolio
            peticion.serie = mFeSer
            If strRFCReceptor <> String.Empty Then
                peticion.receptorRFC = strRFCReceptor
            End If

            ' The inputs are the UTC strings built in Proceso_LeerFolios. CDate turns them back
            ' into Date values for the request.
            peticion.fechaTimbradoInicio = CDate(strFechaInicio)
            peticion.fechaTimbradoInicioSpecified = True
            peticion.fechaTimbradoFin = CDate(strFechaFinal)
            peticion.fechaTimbradoFinSpecified = True
            peticion.limit = intLimite
            peticion.limitSpecified = True
            peticion.offset = 0
            peticion.offsetSpecified = True

            ' First page, offset 0. Later pages reuse the same peticion object and change only its
            ' offset.
            Dim response As ResponseBuscar = utl.buscar(user, pass, peticion)
            Dim strFechaEmision As String
            Dim strFechaTimbrado As String


            Dim strFechaCancelacion As String

            ' intCantidad is the total count the service reports, not the number of rows kept.
            ' Cancelled invoices and excluded folios still count toward it.
            If response.status = "200" And response.cantidad > 0 Then

                intCantidad = response.cantidad 'Obtenemos cantidad total de facturas

                Dim datos As CFDIDatos() = response.cfdis

                ' The For Each variable item is never read inside the loop. Rows are reached
                ' through the parallel index j, which is why j is reset to 0 before each page.
                i = 1
                j = 0

                Try

                    For Each item In datos

                        ' Emission, stamp and cancellation times arrive in UTC. Each is converted
                        ' to Mexico central time and rewritten as "yyyy-MM-ddTHH:mm:ss" before it
                        ' is stored.
                        strFechaEmision = datos(j).fechaEmision
                        Dim NewFechaEmision As Date
                        'TIME ZONE
                        NewFechaEmision = TimeZoneInfo.ConvertTimeFromUtc(strFechaEmision, TimeZoneInfo.FindSystemTimeZoneById("Central Standard Time (Mexico)"))
                        strFechaEmision = NewFechaEmision.ToString("yyyy-MM-ddTHH:mm:ss")

                        strFechaTimbrado = datos(j).fechaTimbrado
                        'TIME ZONE
                        NewFechaEmision = TimeZoneInfo.ConvertTimeFromUtc(strFechaTimbrado, TimeZoneInfo.FindSystemTimeZoneById("Central Standard Time (Mexico)"))
                        strFechaTimbrado = NewFechaEmision.ToString("yyyy-MM-ddTHH:mm:ss")

                        ' The total is added to sumCance or to sumTotal depending on the cancelled
                        ' flag, so every item on every page adds to exactly one of the two sums.
                        If datos(j).cancelado = True Then
                            sumCance = sumCance + datos(j).total
                            strFechaCancelacion = datos(j).fechaCancelacion
                            'TIME ZONE
                            NewFechaEmision = TimeZoneInfo.ConvertTimeFromUtc(strFechaCancelacion, TimeZoneInfo.FindSystemTimeZoneById("Central Standard Time (Mexico)"))
                            strFechaCancelacion = NewFechaEmision.ToString("yyyy-MM-ddTHH:mm:ss") 'Llenamos con lo que entrega el WS
                        Else
                            sumTotal = sumTotal + datos(j).total
                            strFechaCancelacion = String.Empty
                        End If
                        ' Only active invoices whose folio is not exactly 13 characters long
                        ' become rows. Every cell is stored as text because the dtFolios columns
                        ' have no type.
                        If datos(j).cancelado = False Then
                            If Len(datos(j).folio) <> 13 Then
                                Dim Folios01 = dtFolios.NewRow
                                Folios01("Folio") = datos(j).folio
                                Folios01("Serie") = datos(j).serie
                                Folios01("Rfc receptor") = datos(j).receptorRFC
                                Folios01("Nombre del receptor") = datos(j).receptorNombre
                                Folios01("Uuid") = datos(j).uuid
                                Folios01("Fecha emision") = strFechaEmision
                                Folios01("Fecha timbrado") = strFechaTimbrado
                                Folios01("Importe") = datos(j).total
                                Folios01("status") = "0"

                                dtFolios.Rows.Add(Folios01)
                            End If
                        End If

                        j = j + 1 'Aumentamos contador

                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try

' Paging loop made of labels and GoTo. It always runs at least once after the first page. Example
' with 120 invoices: offsets 0, 50 and 100 return 50, 50 and 20 items, and the loop stops after
' the third page because 20 is below 50. With 30 invoices, the call at offset 50 returns nothing
' and the loop ends.
ObtieneResponse:
                ' For page i the offset is 50 × i. For example, the third request (i = 2) starts
                ' at 100.
                peticion.offset = intLimite * i
                peticion.offsetSpecified = True

                response = utl.buscar(user, pass, peticion)

                datos = response.cfdis

                ' A Nothing page jumps straight to the exit check, which also treats Nothing as
                ' the end of the data.
                If IsNothing(datos) Then
                    GoTo FinObtieneResponse
                Else
                    'Aumentamos el servicio sumando otra ronda
                    j = 0
                    Try
                        For Each item In datos

                            strFechaEmision = datos(j).fechaEmision
                            Dim NewFechaEmision As Date
                            'TIME ZONE
                            NewFechaEmision = TimeZoneInfo.ConvertTimeFromUtc(strFechaEmision, TimeZoneInfo.FindSystemTimeZoneById("Central Standard Time (Mexico)"))
                            strFechaEmision = NewFechaEmision.ToString("yyyy-MM-ddTHH:mm:ss")

                            strFechaTimbrado = datos(j).fechaTimbrado
                            'TIME ZONE
                            NewFechaEmision = TimeZoneInfo.ConvertTimeFromUtc(strFechaTimbrado, TimeZoneInfo.FindSystemTimeZoneById("Central Standard Time (Mexico)"))
                            strFechaTimbrado = NewFechaEmision.ToString("yyyy-MM-ddTHH:mm:ss")

                            If datos(j).cancelado = True Then
                                sumCance = sumCance + datos(j).total
                                strFechaCancelacion = datos(j).fechaCancelacion
                                'TIME ZONE
                                NewFechaEmision = TimeZoneInfo.ConvertTimeFromUtc(strFechaCancelacion, TimeZoneInfo.FindSystemTimeZoneById("Central Standard Time (Mexico)"))
                                strFechaCancelacion = NewFechaEmision.ToString("yyyy-MM-ddTHH:mm:ss") 'Llenamos con lo que entrega el WS
                            Else
                                sumTotal = sumTotal + datos(j).total
                                strFechaCancelacion = String.Empty
                            End If
                            If datos(j).cancelado = False Then
                                If Len(datos(j).folio) <> 13 Then
                                    Dim Folios01 = dtFolios.NewRow
                                    Folios01("Folio") = datos(j).folio
                                    Folios01("Serie") = datos(j).serie
                                    Folios01("Rfc receptor") = datos(j).receptorRFC
                                    Folios01("Nombre del receptor") = datos(j).receptorNombre
                                    Folios01("Uuid") = datos(j).uuid
                                    Folios01("Fecha emision") = strFechaEmision
                                    Folios01("Fecha timbrado") = strFechaTimbrado
                                    Folios01("Importe") = datos(j).total
                                    Folios01("status") = "0"

                                    dtFolios.Rows.Add(Folios01)
                                End If
                            End If

                            j = j + 1 'Aumentamos contador

                        Next
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try
                    ' i advances only when a page was processed. A Nothing page leaves the loop
                    ' instead.
                    i = i + 1 'Aumentamos las rondas de llamadas al servicio
                End If
FinObtieneResponse:
                ' The loop continues only when the last page was full, that is, when Length is at
                ' least intLimite.
                If Not IsNothing(datos) AndAlso datos.Length > intLimite - 1 Then
                    GoTo ObtieneResponse
                End If
            End If
            '################################  Fin webservie ###############################################################

        Catch ex As Exception
            ' This handler covers failures outside the per-page loops, such as the search calls
            ' themselves and the time-zone lookup.
            Logger.Show(ex.Message.ToString)
        End Try

        ' The same table is also held in dtFolios, and Proceso_LeerFolios binds it directly to
        ' dgvList.
        Return dtFolios
    End Function
    ''' <summary>
    ''' Copies row intI of dgvList into the shared str/dec fields and checks its UUID first in the
    ''' invoices table, then in the payment-receipts table. Only when neither table has it is the
    ''' row added to davCdx with status "0". cnnBDRfc must already be open. Proceso_LeerFolios opens
    ''' it before the loop and closes it afterward.
    ''' </summary>
    Private Sub Asignar_Grid()

        Try
            strFol = dgvList.Rows(intI).Cells("Folio").Value
            ' Left-pads the folio with zeros to 8 characters, so "123" becomes "00000123". A folio
            ' longer than 8 characters makes the StrDup count negative. That raises, and the Catch
            ' then sets strFol to "".
            strFol = StrDup(8 - Len(strFol.Trim), "0") + strFol.Trim
        Catch ex As Exception
            strFol = ""
        End Try

        Try
            strSer = dgvList.Rows(intI).Cells("Serie").Value
        Catch ex As Exception
            strSer = ""
        End Try

        Try
            strRfcRec = dgvList.Rows(intI).Cells("Rfc receptor").Value
        Catch ex As Exception
            strRfcRec = ""
        End Try

        Try
            strNomRec = dgvList.Rows(intI).Cells("Nombre del receptor").Value
        Catch ex As Exception
            strNomRec = ""
        End Try

        Try
            strFecEmi = dgvList.Rows(intI).Cells("Fecha emision").Value
        Catch ex As Exception
            strFecEmi = ""
        End Try

        Try
            strFecTim = dgvList.Rows(intI).Cells("Fecha timbrado").Value
        Catch ex As Exception
            strFecTim = ""
        End Try

        Try
            decTot = dgvList.Rows(intI).Cells("Importe").Value
        Catch ex As Exception
            decTot = 0
        End Try

        Try
            strUuidSat = dgvList.Rows(intI).Cells("Uuid").Value
        Catch ex As Exception
            strUuidSat = ""
        End Try

        'Busca el uuid en la base de facturas
        strRfc = "SELECT * FROM RfcFacturas WHERE RfcFacturas_Uuid = @uuid"
        ' Leer_UuidBd reads strRfc and strUuidSat, so both must be set before each call. Its
        ' result comes back only through bolExisteRegistro.
        Leer_UuidBd()
        If Not bolExisteRegistro Then
            'Busca el uuid en la base recibos-pago
            strRfc = "SELECT * FROM RfcDocPag WHERE RfcDocPag_Uuid = @uuid"
            Leer_UuidBd()
            If Not bolExisteRegistro Then
                'No existe el uuid, entonces lo guarda en el sumarizador
                Try
                    ' AddNew on the view inserts into tabCdx. After EndEdit the row stays in
                    ' dasCdx until the next Clear.
                    Dim newRowView As DataRowView = davCdx.AddNew()
                    newRowView.BeginEdit()
                    newRowView("aFol") = strFol
                    newRowView("aSer") = strSer
                    newRowView("aRfcRec") = strRfcRec
                    newRowView("aNomRec") = strNomRec
                    newRowView("aFecEmi") = strFecEmi
                    newRowView("aFecTim") = strFecTim
                    newRowView("aTot") = decTot
                    newRowView("aUuid") = strUuidSat
                    newRowView("aSta") = "0"
                    newRowView.EndEdit()
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates the nine text columns that LeerFolios fills and that Asignar_Grid later reads back
    ''' by name from dgvList. Renaming a column here means changing both places.
    ''' </summary>
    Public Sub CreateDataTableFolios()
        'Creamos nuestra tabla con las columnas que necesitamos

        dtFolios = New DataTable("Folios")
        dtFolios.Columns.Add("Folio")
        dtFolios.Columns.Add("Serie")
        dtFolios.Columns.Add("Rfc receptor")
        dtFolios.Columns.Add("Nombre del receptor")
        dtFolios.Columns.Add("Uuid") 'Aquí nos almacenamos el UUID que regresa el PAC (timbres generados)
        dtFolios.Columns.Add("Fecha emision") 'Aquí almacenamos la fecha emision de los Cfdis a consultar
        dtFolios.Columns.Add("Fecha timbrado") 'Aquí almacenamos la fecha timbrado
        dtFolios.Columns.Add("Importe") 'Aquí almacenamos la obtenida de la consulta
        dtFolios.Columns.Add("status") 'Aquí almacenamos el status que obtengamos (activo;cancelado)

    End Sub

    ''' <summary>
    ''' Sets grid appearance and ordering. Proceso_LeerFolios calls it once before binding, when
    ''' there are no columns yet, and again after binding so that the width and sort steps act on
    ''' real columns.
    ''' </summary>
    Public Sub formatDGVList()
        'full row selection
        dgvList.ReadOnly = True
        dgvList.AllowUserToAddRows = False

        dgvList.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        'resizing cell, column header
        dgvList.AllowUserToResizeColumns = False
        dgvList.AllowUserToResizeRows = False

        'borders-style
        dgvList.AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.Single
        dgvList.AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.Single
        dgvList.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
        dgvList.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None

        'row-template height
        dgvList.RowTemplate.ReadOnly = True
        dgvList.RowTemplate.Resizable = DataGridViewTriState.False

        'text-alignment
        dgvList.RowsDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgvList.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        'header's height
        dgvList.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

        'visibilidad del nombre de columna y su predecesor
        dgvList.ColumnHeadersVisible = True
        dgvList.RowHeadersVisible = False

        'alternate-backcolor
        Dim alternate As New DataGridViewCellStyle
        alternate.BackColor = Color.WhiteSmoke
        dgvList.AlternatingRowsDefaultCellStyle = alternate

        'auto-columns-size
        dgvList.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

        'propiedades para column selloDigital y selloSAT
        Dim column As DataGridViewColumn
        ' These widths only take effect when the grid has columns with these exact names.
        For Each column In dgvList.Columns
            If column.Name = "selloDigital" Then
                column.Width = 90
            End If
            If column.Name = "selloSAT" Then
                column.Width = 80
            End If
        Next

        'ordenar por Uuid
        If dgvList.Columns.Count > 7 Then
            ' In the dtFolios column order, index 7 is "Importe". That column holds strings, so
            ' the rows are ordered by text comparison.
            dgvList.Sort(dgvList.Columns(7), System.ComponentModel.ListSortDirection.Ascending)
        End If


        'remove blue-selection
        Me.dgvList.ClearSelection()
    End Sub

    ''' <summary>
    ''' Trims every column name and every cell value. Because the grid is bound to dtFolios, trimmed
    ''' values are written back into that table. Any exception, such as a cell whose value is
    ''' Nothing, stops the rest of the pass without a message.
    ''' </summary>
    Public Sub TrimDataGridView(ByVal dgv As DataGridView)
        Try
            For Each column As DataGridViewColumn In dgv.Columns
                column.Name = column.Name.ToString.Trim
            Next

            ' Cells are changed in code, which the grid's ReadOnly setting does not block.
            For Each row As DataGridViewRow In dgv.Rows
                For cell As Integer = 0 To row.Cells.Count - 1
                    row.Cells(cell).Value = row.Cells(cell).Value.ToString.Trim
                Next
            Next
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Shows the folio, series and UUID of the clicked row. Header clicks, which have row index -1,
    ''' are ignored.
    ''' </summary>
    Private Sub dgvList_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvList.CellClick
        If e.RowIndex <> -1 Then

            ' The folio and series come from the first two selected cells, while the UUID comes
            ' from the clicked row by column name.
            strFolio = CStr(dgvList.SelectedCells(0).Value)
            strSerie = CStr(dgvList.SelectedCells(1).Value)
            strUUID = CStr(dgvList.Rows(e.RowIndex).Cells("Uuid").Value)
            lblUUID.Text = strFolio + " - " + strSerie + " - " + strUUID
        End If
    End Sub
    ''' <summary>
    ''' The read button and Auditar_Facturas both go through Proceso_LeerFolios, so each does the
    ''' same read and database comparison.
    ''' </summary>
    Private Sub btnLeerFolios_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLeer.Click

        Proceso_LeerFolios()
    End Sub
    ''' <summary>
    ''' Reads the service for the issuer and date range on the form, binds and tidies dgvList, then
    ''' fills davCdx through Asignar_Grid. It updates the count and total labels and locks the input
    ''' groups when anything unmatched is found. Nothing happens when lblRfcEmisor is empty.
    ''' </summary>
    Private Sub Proceso_LeerFolios()

        Cursor.Current = Cursors.WaitCursor

        If lblRfcEmisor.Text <> String.Empty Then

            ' Unbinding first clears the grid while LeerFolios builds a new table.
            dgvList.DataSource = Nothing

            'Encima de todo cuadramos las fechas, pues por esta razón nos marcaba 0 resultados al consultar el WS.
            'Format:   Fecha segun WS: "yyyy-MM-ddTHH:mm:ss.fffZ"
            'Fecha local: "yyyy-MM-dd HH:mm:ss.fff"
            'Ej. 2014-02-05 11:30:49

            'Este precomando es para pasar el valor a la ventana para que tome las fecha como 1 de Feb. 4 de Mar. etc. Con 0 hrs y meno mniutos
            'Además inicializar los minutos en cero hace que cuadre el cálculo para entre semana
            dtpInicial.Value = New DateTime(dtpInicial.Value.Year, dtpInicial.Value.Month, dtpInicial.Value.Day, 0, 0, 0)
            ' Widens the range to whole days, from 00:00:00 on the first date to 23:59:59 on the
            ' last.
            dtpFinal.Value = New DateTime(dtpFinal.Value.Year, dtpFinal.Value.Month, dtpFinal.Value.Day, 23, 59, 59)

            ' The picker values are treated as Mexico central time and sent as UTC with a literal
            ' ".000Z". For example, 2014-02-05 00:00:00 local time becomes an early-morning UTC
            ' time on the same date.
            strFechaInicial = TimeZoneInfo.ConvertTimeToUtc(dtpInicial.Value, TimeZoneInfo.FindSystemTimeZoneById("Central Standard Time (Mexico)")).ToString("yyyy-MM-ddTHH:mm:ss.000Z")
            strFechaFinal = TimeZoneInfo.ConvertTimeToUtc(dtpFinal.Value, TimeZoneInfo.FindSystemTimeZoneById("Central Standard Time (Mexico)")).ToString("yyyy-MM-ddTHH:mm:ss.000Z") ' cuadramos por TimeZone CDT que ellos manejan porque asi lo especifica el PAC

            formatDGVList()
            ' The last argument picks the production or the test endpoint and its credentials.
            dgvList.DataSource = LeerFolios(lblRfcEmisor.Text.Trim, txbRFCReceptor.Text.Trim, strFechaInicial, strFechaFinal, txbFolio.Text, txbSerie.Text, chkProd.Checked)

            ' Trimming must happen before Asignar_Grid reads the cells, so that padding and UUID
            ' lookups work on clean values.
            TrimDataGridView(dgvList)

            formatDGVList()

            lblFolios.Text = intCantidad.ToString
            lblTotCanc.Text = sumCance.ToString("C2")

            ' The progress bar maximum equals the row count, so one PerformStep per row fills it.
            intMax = dgvList.RowCount
            Parametros_ProgressBar()

            decTotT = 0
            ' Opened once for the whole loop because Leer_UuidBd runs on this connection without
            ' opening it.
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()

            ' decTotT adds the amounts of every grid row, matched or not, so the totals below
            ' describe everything read from the service.
            For intI = 0 To dgvList.RowCount - 1
                PBar1.PerformStep()
                Asignar_Grid()
                decTotT = decTotT + decTot

            Next
            ' Disposing here means the next user of cnnBDRfc has to assign the connection string
            ' again, which Alta_vwAfs and this method both do.
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
            ' When mFeSer is empty, only summary rows with an empty series stay visible. That
            ' filter then applies to counting, auditing, cancelling and printing.
            If mFeSer = "" Then  'En caso de que no sea receptor por serie, tiene que omitir las otras, porque se toman las facturas de Comisiones
                davCdx.RowFilter = "aSer = ''"
            End If
            davCdx.Sort = "aFol"

            ' Both label pairs show the same numbers here. Auditar_Facturas later overwrites
            ' lblFolSat and lblTimSat with the unmatched figures only.
            lblTimSat.Text = Format(decTotT, "#,##0.00").ToString

            lblFolSat.Text = davCdx.Count.ToString

            lblTimSatT.Text = Format(decTotT, "#,##0.00").ToString

            lblFolSatT.Text = davCdx.Count.ToString

            PBar1.Visible = False
            ' Locking the inputs keeps the range and issuer fixed while the found rows are audited
            ' or cancelled. Inicializar unlocks them.
            If davCdx.Count > 0 Then
                btnLeer.Enabled = False
                btnAudit.Enabled = True
                GroupBox2.Enabled = False
                GroupBox4.Enabled = False
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs the audit after confirmation. If unmatched invoices remain, cancelling is enabled and
    ''' the print button appears. Otherwise it reports success and resets the form.
    ''' </summary>
    Private Sub btnAudit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAudit.Click
        Beep()
        Respuesta = MessageBox.Show("ESTE PROCESO:" + Chr(13) + _
            "Audita que todas las facturas timbradas en el SAT," + Chr(13) + _
            "se encuentren registradas en contabilidad." + Chr(13) + Chr(13) + _
            "Confirmar...", "Auditar facturas...", MessageBoxButtons.YesNo, _
            MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)

        ' MessageBox.Show returns a DialogResult, and here it is compared with MsgBoxResult.Yes.
        ' Both carry the same underlying value for "Yes".
        If Respuesta = MsgBoxResult.Yes Then
            ' Auditar_Facturas empties davCdx before reading the service again.
            Auditar_Facturas()

            If davCdx.Count > 0 Then
                btnAudit.Enabled = False
                btnCanc.Enabled = True
                grdCdx.CaptionText = "FACTURAS TIMBRADAS EN EL SAT QUE NO ESTAN REGISTRADAS EN CONTABILIDAD"
                ImprimirAudToolStripButton1.Visible = True
            Else
                MessageBox.Show("Auditoria existosa..." + Chr(13) + "Si coinciden las facturas en SAT vs contabilidad.", _
                "Fin de auditoria...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Inicializar()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the summary, repeats the full read through Proceso_LeerFolios, and then sums only the
    ''' rows visible in davCdx. Because of this, lblFolSat and lblTimSat end up describing unmatched
    ''' invoices, while the "T" labels keep the totals of everything read.
    ''' </summary>
    Private Sub Auditar_Facturas()

        dasCdx.Clear()
        Proceso_LeerFolios()
        If davCdx.Count > 0 Then
            bolExiste = True
        Else
            bolExiste = False
        End If

        decTotT = 0
        ' The sum follows davCdx, so any series filter set by Proceso_LeerFolios is respected.
        For intI = 0 To davCdx.Count - 1
            decTot = davCdx(intI).Item("aTot")
            decTotT = decTotT + decTot

        Next
        lblFolSat.Text = davCdx.Count.ToString
        lblTimSat.Text = Format(decTotT, "#,##0.00").ToString
        PBar1.Visible = False
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs Cancelar_Facturas after confirmation, compares the number cancelled with the rows in
    ''' davCdx, and then resets the form.
    ''' </summary>
    Private Sub btnCanc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCanc.Click
        Beep()
        Respuesta = MessageBox.Show("ESTE PROCESO:" + Chr(13) + _
            "Cancela todas las facturas timbradas en el SAT," + Chr(13) + _
            "que no se tienen registradas en contabilidad." + Chr(13) + Chr(13) + _
            "Confirmar...", "Cancelar facturas...", MessageBoxButtons.YesNo, _
            MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)

        If Respuesta = MsgBoxResult.Yes Then
            'Ojo para tener mas seguridad y solo cancelar aquellas facturas que estén
            'TIMBRADAS y que NO ESTEN CANCELADAS, se debe agregar un campo más al
            'archivo sumarizador (DaSumario). El sumarizador es el mismo grid de facturas timbradas
            'en el SAT que NO ESTAN registradas en contabilidad.
            Cancelar_Facturas()

            ' intK counts only cancellations made in this run. Rows skipped because their UUID was
            ' already in the log make the result appear partial.
            If intK = davCdx.Count Then
                MessageBox.Show("Cancelación existosa." + Chr(13) + _
                "Fueron canceladas " + intK.ToString + " facturas.", "Fin de proceso...", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Fueron canceladas " + intK.ToString + " de " + davCdx.Count.ToString + " facturas.", "Fin de proceso...", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Inicializar()
        End If
    End Sub
    ''' <summary>
    ''' Handles each visible davCdx row in turn. It skips UUIDs already present in the log file,
    ''' asks the service to cancel the others through CancelarSf, stores successes in RfcCanc,
    ''' records an activity entry, and, when mMet is 1, appends a line to the log. Every value
    ''' travels through form-level fields that are overwritten on each pass.
    ''' </summary>
    Private Sub Cancelar_Facturas()
        Dim objArch As StreamWriter

        Cursor.Current = Cursors.WaitCursor
        ' The path is built from the drive of the current directory. For example, "C:\Apps" gives
        ' "C:\SierraDocs\FacCanAut.txt". The start creates the SierraDocs folder, so it must
        ' already exist.
        strTxt = Mid(CurDir(), 1, 2) + "\SierraDocs\" + "FacCanAut.txt"

        'Crea archivo si NO existe, si existe lo abre.
        '###################################################

        'Verifica si el documento existe; si no lo crea
        If Not System.IO.File.Exists(strTxt) Then
            'No existe el archivo de facturas por cancelar, entonces lo crea
            strLinea = ""
            Try
                ' The header is written only when the file is first created, and it gets no
                ' timestamp prefix.
                strLinea = "Fecha                  Folio     Serie         Rfc            Nombre                                                 Total  Fecha timbrado       Uuid  "
            Catch ex As Exception
            End Try
            Try
                ' The second argument True opens the file in append mode. Any error while writing
                ' the header is ignored.
                objArch = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir(), 1, 2) + "\SierraDocs\" + _
                "FacCanAut.txt", True)
                objArch.WriteLine(strLinea, False)
                objArch.Close()
            Catch ex As Exception
            End Try
        End If
        '####################

        intK = 0 'Número de la factura cancelada
        ' intK is reset just before this loop and counts successful cancellations in it.
        For intI = 0 To davCdx.Count - 1

            Try
                ' Each field is read separately and falls back to ""/0 on failure, so one bad
                ' column does not stop the other fields of the row.
                strFol = davCdx(intI).Item("aFol").Trim
            Catch ex As Exception
                strFol = ""
            End Try

            Try
                strSer = davCdx(intI).Item("aSer").Trim
            Catch ex As Exception
                strSer = ""
            End Try

            Try
                strRfcRec = davCdx(intI).Item("aRfcRec").Trim
            Catch ex As Exception
                strRfcRec = ""
            End Try

            Try
                strNomRec = davCdx(intI).Item("aNomRec").Trim
            Catch ex As Exception
                strNomRec = ""
            End Try

            Try
                strFecEmi = davCdx(intI).Item("aFecEmi").Trim
            Catch ex As Exception
                strFecEmi = ""
            End Try

            Try
                strFecTim = davCdx(intI).Item("aFecTim").Trim
            Catch ex As Exception
                strFecTim = ""
            End Try

            Try
                decTot = davCdx(intI).Item("aTot")
            Catch ex As Exception
                decTot = 0
            End Try

            Try
                mUuid = davCdx(intI).Item("aUuid").Trim
            Catch ex As Exception
                mUuid = ""
            End Try

            ' Rows without a UUID are never sent for cancellation. They only set a message.
            If mUuid <> "" Then
                'Buscar la factura en el archivo de facturas ya canceladas para NO volverla a cancelar
                '###################################################################################################
                FileOpen(1, strTxt, OpenMode.Input)
                ' The whole log is scanned again for every row. A match closes the file and jumps
                ' to Siguiente, which skips the cancellation entirely.
                Do While Not EOF(1)
                    strLinea = LineInput(1)
                    Try
                        ' The UUID is read from fixed position 146, so it relies on the column
                        ' widths used when log lines are built below. Changing any field width or
                        ' the date prefix means changing this offset as well.
                        strUUID = Mid(strLinea, 146, 36)
                    Catch ex As Exception
                        strUUID = ""
                    End Try
                    If mUuid = strUUID Then
                        FileClose(1)
                        GoTo Siguiente
                    End If
                Loop
                ' The file must be closed before the next row reopens it under the same file
                ' number 1.
                FileClose(1)

                'Antes de cancelar debe buscar si tiene un UUID relacionado
                'Este se debe agregar al llamar al proceso de cancelar para enviar al PAC y cuando 
                'se llame el proceso de auto incremento o inserción del registro en RfcCanc

                Call CancelarSf()

                ' bolTimbrar is set by CancelarSf and is True only when the reply status was
                ' "200".
                If bolTimbrar Then
                    intK = intK + 1
                    strActividad = "Borra factura duplicada: " + strFol + "  " + strSer + "  " + _
                    strRfcRec + "  " + strNomRec + "  " + strFecTim + "  " + Format(decTot, "#,##0.00").ToString + "  " + mUuid

                    'Graba facturas canceladas en RfcCanc  ###################################
                    Call InsertNewCancel(CInt(strFol), strSer, CDate(strFecEmi), mUuid, "03", 0, Nothing, Nothing, Nothing, statusCanc, statusUUIDCanc, strEnvio, strRespXML)
                Else
                    ' Failed attempts are still sent to Registra_Seguridad, but they are neither
                    ' stored in RfcCanc nor written to the log.
                    strActividad = "Error borrar fac dup:    " + strFol + "  " + strSer + "  " + _
                    strRfcRec + "  " + strNomRec + "  " + strFecTim + "  " + Format(decTot, "#,##0.00").ToString + "  " + mUuid
                End If

                ' strTipo and strActividad must be set before Registra_Seguridad is called, since
                ' it receives them only through these fields.
                strTipo = "B"
                Call Registra_Seguridad()
                ' The log line is written only when mMet is 1. A success recorded while mMet has
                ' another value leaves no line, so a later run would not skip that UUID.
                If mMet = 1 Then
                    ' Each field is padded to a fixed width, two spaces separate fields, and the
                    ' UUID goes last, where the lookup above expects it.
                    If bolTimbrar Then
                        strLinea = ""

                        ' strFol arrives already 8 characters long from Asignar_Grid, so it gets
                        ' no extra zeros.
                        Try
                            '                                     Folio
                            strLinea = strLinea + strFol + StrDup(8 - Len(strFol), "0") + "  "

                            '                                     Serie
                            strLinea = strLinea + strSer + StrDup(12 - Len(strSer), " ") + "  "

                            '                                     Rfc receptor
                            strLinea = strLinea + strRfcRec + StrDup(13 - Len(strRfcRec), " ") + "  "

                            '                                     Nombre Receptor
                            If Len(strNomRec.Trim) > 40 Then
                                ' Names are cut to 40 characters so the later columns stay
                                ' aligned.
                                strNomRec = Mid(strNomRec, 1, 40)
                            End If
                            ' Amounts are right-aligned in an 18-character field, for example
                            ' "1500.00" gets 11 leading spaces.
                            strLinea = strLinea + strNomRec + StrDup(40 - Len(strNomRec), " ") + "  "

                            '                                     Total
                            strLinea = strLinea + StrDup(18 - Len(decTot.ToString), " ") + decTot.ToString + "  "

                            '                                     Fecha timbrado
                            strLinea = strLinea + strFecTim + "  "

                            ' The UUID is the final field, so the offset lookup reads it from the
                            ' end of the fixed-width part of the line.
                            strLinea = strLinea + mUuid

                        Catch ex As Exception
                        End Try
                        ' The line is appended with an upper-cased "dd-MMM-yyyy HH:mm:ss"
                        ' timestamp plus two spaces in front. The timestamp length is part of the
                        ' layout that the lookup offset depends on.
                        Try
                            objArch = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir(), 1, 2) + "\SierraDocs\" + _
                            "FacCanAut.txt", True)
                            objArch.WriteLine(Format(Now, "dd-MMM-yyyy HH:mm:ss  ").ToUpper + strLinea, False)
                            objArch.Close()
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Else
                ' Only the message is set. The row does not count toward intK.
                strMsgTim = "Esta factura no fué timbrada."
            End If
' Target of the jump used for UUIDs that are already logged. Control continues with the next row.
Siguiente:
        Next
        Cursor.Current = Cursors.Default
        Beep()
    End Sub
    Private Sub Leer_UuidBd()
        Try
            strUuidBd = ""
            bolExisteRegistro = False

            cmdRfc = New SqlClient.SqlCommand(strRfc, cnnBDRfc)
            ' A blank UUID is sent as NULL. Under normal SQL NULL comparison, "= @uuid" then
            ' matches no row.
            cmdRfc.Parameters.AddWithValue("@uuid", If(Trim(strUuidSat) = "", CObj(DBNull.Value), CObj(Trim(strUuidSat))))
            dapRfc.SelectCommand = New SqlClient.SqlCommand(strRfc, cnnBDRfc)

            DarRfc = cmdRfc.ExecuteReader()
            If DarRfc.HasRows Then
                If DarRfc.Read() Then
                    Try
                        ' The ordinal refers to a fixed column position in the table being read,
                        ' so this value depends on that table's column order.
                        strUuidBd = DarRfc.GetString(37).Trim
                    Catch ex As Exception
                        strUuidBd = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            Exit Sub
        Finally
            cmdRfc.Dispose()
            dapRfc.Dispose()
            DarRfc.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Creates the vwAfs view when needed, then loads it with a filter that matches nothing. The
    ''' result is an empty tabCdx that has vwAfs's nine columns, and davCdx is rebound to its
    ''' default view for Asignar_Grid to fill.
    ''' </summary>
    Private Sub Leer_Grid()
        ' Alta_vwAfs must finish first because the SELECT below needs the view to exist.
        Alta_vwAfs()

        Try
            'Grid principal
            dasCdx.Clear()

            cnnBDCdx.ConnectionString = modstrcnnBDRFC
            cnnBDCdx.Open()
            ' The view's only row has aFol = '-', so filtering on 'aaaaa' loads the schema without
            ' any data.
            strCdx = "SELECT * FROM vwAfs WHERE aFol" & _
                     "  = " & PreparaStr("aaaaa")

            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDCdx)

            dapCdx.Fill(dasCdx, "tabCdx")

            ' davCdx is replaced here, so any RowFilter or Sort set earlier is lost until
            ' Proceso_LeerFolios sets them again.
            davCdx = New DataView
            davCdx = dasCdx.Tables("tabCdx").DefaultView

            ' The summary grid shows davCdx directly, so rows added through AddNew appear without
            ' rebinding.
            grdCdx.DataSource = davCdx
        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString)
            Exit Sub
        Finally
            dapCdx.Dispose()
            cnnBDCdx.Close()
            cnnBDCdx.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Resets the bar to 0 with step 1 and uses intMax as the maximum, so intMax must be set first.
    ''' </summary>
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub
    ''' <summary>
    ''' Quotes a value for inline SQL. Blank input gives the unquoted keyword NULL. Otherwise each
    ''' apostrophe is doubled, so a'b becomes 'a''b'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        'Esto sirve para evitar errores en los queris, pues cuando hay un
        'apostrofe en el string, SQL SERVER lo interpreta como fin del string
        'y produce error. La función Replace reemplaza el apostrofe por 2, con
        'lo que se evita el error.

        If strValor.Trim = "" Then
            Return "NULL"
        End If

        ' Trim runs after the replacement, so only outer spaces are removed from the quoted text.
        strValor = Replace(strValor, "'", "''")
        Return Chr(39) + strValor.Trim + Chr(39)

    End Function
    ''' <summary>
    ''' Copies the dates held in datFec1 and datFec2 into the two pickers.
    ''' </summary>
    Private Sub Asignar_Fechas()
        dtpInicial.Value = datFec1
        dtpFinal.Value = datFec2
    End Sub
    ''' <summary>
    ''' Sends one cancellation for the UUID in mUuid using the module-level account and certificate
    ''' settings. It saves the request text in strEnvio and the raw reply in strRespXML, then parses
    ''' the reply to set bolTimbrar, statusCanc, statusUUIDCanc and strMsgTim. The function returns
    ''' the reply with its wrapper tags removed, and Cancelar_Facturas ignores that return value.
    ''' </summary>
    Public Function CancelarSf()
        Dim BasClass As SF_ConectorWS_TypeLib.Timbrar = New SF_ConectorWS_TypeLib.TimbrarClass()
        Dim XMLPeticionCancelacion As String
        Dim xmlDoc As System.Xml.XmlDocument
        ' Starting as False means every path that does not reach a "200" status reports failure.
        bolTimbrar = False 'Nos indica si el CFDi se generó correctamente
        Dim respuestaPac As String
        xmlDoc = New System.Xml.XmlDocument
        ' With no resolver, LoadXml cannot fetch external entities or DTDs named in the reply.
        xmlDoc.XmlResolver = Nothing
        'Obtenemos el UUID del CFDi que deseamos cancelar
        Dim strRespuesta As String
        ' The request is the UUID and the reason code joined by a pipe, for example "uuid|03". The
        ' same "03" is stored as the motive by InsertNewCancel.
        XMLPeticionCancelacion = mUuid.ToString & "|" & "03"
        strEnvio = XMLPeticionCancelacion
        respuestaPac = BasClass.cancelar(mUsuPac,
                               mPswPac,
                               mFeRutCer,
                               mFeRutSel,
                               mFeSelPsw,
                               XMLPeticionCancelacion,
                               mStaFac)

        ' statusCanc starts at 0 and becomes 1 for status "200". It becomes 2 when statusUUID is
        ' "211", which overrides the 1.
        strRespXML = respuestaPac
        statusCanc = 0
        strRespuesta = respuestaPac
        Dim strRuta1 As String
        Dim strRuta2 As String
        Dim strReemp As String
        strReemp = "<CFDIResultadoCancelacion>"
        ' The outer wrapper element is removed before parsing. Only that exact open tag and close
        ' tag are removed.
        strRuta1 = strRespuesta.Replace(strReemp, "")
        strReemp = "</CFDIResultadoCancelacion>"
        strRuta2 = strRuta1.Replace(strReemp, "")
        respuestaPac = strRuta2
        Try
            ' A reply that does not parse as XML leaves bolTimbrar False, with the parser message
            ' in strMsgTim.
            xmlDoc.LoadXml(respuestaPac)
            Try
                Dim Status As String = xmlDoc.GetElementsByTagName("status")(0).InnerText
                If Status = "200" Then
                    bolTimbrar = True
                    statusCanc = 1
                End If
                ' Joins the first two "mensaje" elements. If there are fewer than two, this
                ' raises, and the inner Catch replaces the message while any status already set
                ' stays as it was.
                strMsgTim = xmlDoc.GetElementsByTagName("mensaje")(0).InnerText & "  " & xmlDoc.GetElementsByTagName("mensaje")(1).InnerText
                statusUUIDCanc = xmlDoc.GetElementsByTagName("statusUUID")(0).InnerText
                If statusUUIDCanc = "211" Then
                    statusCanc = 2
                End If
            Catch ex As Exception
                strMsgTim = ex.Message.ToString
            End Try
        Catch ex As Exception
            strMsgTim = ex.Message.ToString
        End Try
        Return respuestaPac
    End Function
    ''' <summary>
    ''' Tries to create vwAfs as a one-row view of placeholder values that fixes the summary columns
    ''' and their types. When the view already exists the CREATE fails, and the empty Catch treats
    ''' that as success.
    ''' </summary>
    Private Sub Alta_vwAfs()

        'Si NO existe la vista; procedemos a crearla  #######################################
        Try
            cnnBDRfc.ConnectionString = modstrcnnBDRFC
            cnnBDRfc.Open()
            ' aTot is declared as 0.00 so the column is numeric, which Auditar_Facturas depends on
            ' when it sums decimals. The other columns are text.
            strVersion = "CREATE VIEW vwAfs AS SELECT '-' AS aFol, '-' AS aSer, '-' AS aRfcRec, '-' AS aNomRec, '-' AS aFecEmi, '-' AS aFecTim, 0.00 AS aTot, '-' AS aUuid, '-' AS aSta"

            cmdVersion = New SqlClient.SqlCommand(strVersion, cnnBDRfc)
            dapVersion.InsertCommand = New SqlClient.SqlCommand(strVersion, cnnBDRfc)

            cmdVersion.ExecuteNonQuery()

        Catch ex As Exception
        Finally
            dapVersion.Dispose()
            cmdVersion.Dispose()
            cnnBDRfc.Close()
            cnnBDRfc.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Inserts one row into RfcCanc with parameters. Blank optional values, a related invoice
    ''' number of 0 or less, and a missing related date become NULL. A missing UUID or motive throws
    ''' inside the Try. Every failure is written to the log through Grabar_Bitacoras and returns
    ''' False. It returns True only when the insert affected at least one row.
    ''' </summary>
    Function InsertNewCancel(ByVal factura As Integer, _
                             ByVal serie As String, _
                             ByVal fechaFactura As DateTime, _
                             ByVal uuidFac As String, _
                             ByVal motivo As String, _
                             ByVal facturaRelacionada As Integer, _
                             ByVal serieRelacionada As String, _
                             ByVal fechaFacturaRelacionada As Nullable(Of DateTime), _
                             ByVal uuidRelacionada As String, _
                             ByVal status As Integer, _
                             ByVal statusUuid As String, _
                             ByVal envioPac As String, _
                             ByVal respPac As String) As Boolean

        ' Stays False unless ExecuteNonQuery reports at least one affected row.
        Dim salida As Boolean = False

        Try

            'Sentencia para el insert
            Dim sqlInsert As String = "INSERT INTO [dbo].[RfcCanc] " + _
                "( " + _
                "[RfcCanc_FechaCancelacion], " + _
                "[RfcCanc_Factura], " + _
                "[RfcCanc_Serie], " + _
                "[RfcCanc_FechaFactura], " + _
                "[RfcCanc_Uuid], " + _
                "[RfcCanc_Motivo], " + _
                "[RfcCanc_FacturaRelacionada], " + _
                "[RfcCanc_SerieRelacionada], " + _
                "[RfcCanc_FechaFacturaRelacionada], " + _
                "[RfcCanc_UuidRelacionada], " + _
                "[RfcCanc_Status], " + _
                "[RfcCanc_StatusUUID], " + _
                "[RfcCanc_EnvioPac], " + _
                "[RfcCanc_RespPac]" + _
                ") " + _
                "VALUES " + _
                "( " + _
                "@fechaCancelacion, " + _
                "@factura, " + _
                "@serie, " + _
                "@fechaFactura, " + _
                "@uuid, " + _
                "@motivo, " + _
                "@facturaRelacionada, " + _
                "@serieRelacionada, " + _
                "@fechaFacturaRelacionada, " + _
                "@uuidRelacionada, " + _
                "@status, " + _
                "@statusUuid, " + _
                "@envioPac, " + _
                "@respPac" + _
                ")"

            'Conexion a la base de datos
            Using cnnBDRfc As New SqlClient.SqlConnection(modstrcnnBDRFC)
                'Instanciar el command
                Using insertCommand As New SqlClient.SqlCommand(sqlInsert, cnnBDRfc)

                    'Añadir parámetros al command
                    insertCommand.Parameters.Add("@fechaCancelacion", SqlDbType.DateTime).Value = DateTime.Now
                    ' The cancellation time is the local clock at the moment of insertion, not a
                    ' time taken from the service reply.
                    insertCommand.Parameters.Add("@factura", SqlDbType.Int).Value = factura
                    ' Series and related series are trimmed before sending. Whitespace-only values
                    ' are stored as NULL.
                    If serie Is Nothing OrElse Trim(serie) = "" Then
                        insertCommand.Parameters.Add("@serie", SqlDbType.VarChar, 10).Value = DBNull.Value
                    Else
                        insertCommand.Parameters.Add("@serie", SqlDbType.VarChar, 10).Value = Trim(serie)
                    End If
                    insertCommand.Parameters.Add("@fechaFactura", SqlDbType.DateTime).Value = fechaFactura
                    If uuidFac Is Nothing OrElse Trim(uuidFac) = "" Then
                        ' Thrown inside the Try, so the caller receives False with the message
                        ' logged, not an exception.
                        Throw New Exception("El UUID de la factura es obligatorio.")
                    Else
                        insertCommand.Parameters.Add("@uuid", SqlDbType.VarChar, 50).Value = Trim(uuidFac)
                    End If
                    If motivo Is Nothing OrElse Trim(motivo) = "" Then
                        Throw New Exception("El motivo de cancelación es obligatorio.")
                    Else
                        insertCommand.Parameters.Add("@motivo", SqlDbType.VarChar, 3).Value = Trim(motivo)
                    End If
                    ' Cancelar_Facturas passes 0 and Nothing for every related-invoice argument,
                    ' so those four columns are NULL for its rows.
                    If facturaRelacionada <= 0 Then
                        insertCommand.Parameters.Add("@facturaRelacionada", SqlDbType.Int).Value = DBNull.Value
                    Else
                        insertCommand.Parameters.Add("@facturaRelacionada", SqlDbType.Int).Value = facturaRelacionada
                    End If
                    If serieRelacionada Is Nothing OrElse Trim(serieRelacionada) = "" Then
                        insertCommand.Parameters.Add("@serieRelacionada", SqlDbType.VarChar, 10).Value = DBNull.Value
                    Else
                        insertCommand.Parameters.Add("@serieRelacionada", SqlDbType.VarChar, 10).Value = Trim(serieRelacionada)
                    End If
                    ' A Nullable date compared with Is Nothing is true when it has no value, and
                    ' that case is stored as NULL.
                    If fechaFacturaRelacionada Is Nothing Then
                        insertCommand.Parameters.Add("@fechaFacturaRelacionada", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        insertCommand.Parameters.Add("@fechaFacturaRelacionada", SqlDbType.DateTime).Value = fechaFacturaRelacionada
                    End If
                    If uuidRelacionada Is Nothing OrElse Trim(uuidRelacionada) = "" Then
                        insertCommand.Parameters.Add("@uuidRelacionada", SqlDbType.VarChar, 50).Value = DBNull.Value
                    Else
                        insertCommand.Parameters.Add("@uuidRelacionada", SqlDbType.VarChar, 50).Value = Trim(uuidRelacionada)
                    End If
                    insertCommand.Parameters.Add("@status", SqlDbType.Int).Value = status
                    If statusUuid Is Nothing OrElse Trim(statusUuid) = "" Then
                        insertCommand.Parameters.Add("@statusUuid", SqlDbType.VarChar, 50).Value = DBNull.Value
                    Else
                        insertCommand.Parameters.Add("@statusUuid", SqlDbType.VarChar, 50).Value = Trim(statusUuid)
                    End If
                    ' Size -1 maps to varchar(max). The request and reply text are stored
                    ' untrimmed, and only an empty or missing value becomes NULL.
                    If envioPac Is Nothing OrElse envioPac = "" Then
                        insertCommand.Parameters.Add("@envioPac", SqlDbType.VarChar, -1).Value = DBNull.Value
                    Else
                        insertCommand.Parameters.Add("@envioPac", SqlDbType.VarChar, -1).Value = envioPac
                    End If
                    If respPac Is Nothing OrElse respPac = "" Then
                        insertCommand.Parameters.Add("@respPac", SqlDbType.VarChar, -1).Value = DBNull.Value
                    Else
                        insertCommand.Parameters.Add("@respPac", SqlDbType.VarChar, -1).Value = respPac
                    End If

                    'Abrir la conexión con la tabla
                    cnnBDRfc.Open()

                    'Ejecutar el insert y regresar resultado
                    salida = insertCommand.ExecuteNonQuery() > 0

                End Using

            End Using

        Catch ex As Exception
            ' A message box appears only when mMet equals "0". The failure is logged in every
            ' case.
            If mMet = "0" Then
                MsgBox("Error al grabar en tabla RfcCanc" + vbCr & vbLf & vbCr & vbLf & ex.Message)
            End If
            Grabar_Bitacoras("Error al grabar en tabla RfcCanc - " & ex.ToString, 0)
            salida = False
        End Try

        ' Cancelar_Facturas does not check this result, so a failed insert still counts as a
        ' cancellation there.
        Return salida

    End Function

    ''' <summary>
    ''' Any error during the reset is ignored, leaving the form as it was.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Try
            Inicializar()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PortalToolStripButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PortalToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        ' Opens the tax authority's public site with the system's default handler for web
        ' addresses.
        System.Diagnostics.Process.Start("http://www.sat.gob.mx/")
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub InstructivoToolStripButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstructivoToolStripButton.Click
        ' The PDF path is strPF followed by the two folder fields and the file name.
        strPdf = strPF + strDirSie + strDirFac + "\" + "Ins_CancelarFacturasEnSat.pdf"
        Try
            proProc = New Process()
            proProc.StartInfo.FileName = strPdf
            proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            ' Starting the PDF path opens it in its associated viewer. Close then frees this
            ' Process object without closing the viewer.
            proProc.Start()
            proProc.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Passes davCdx to the report form through module fields, then records the printed date range
    ''' and row count with Registra_Seguridad. Any error, including one from the report form, is
    ''' ignored.
    ''' </summary>
    Private Sub ImprimirAudToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirAudToolStripButton1.Click
        Dim frmPdfRep As frmRfc_ImpReportes
        Try
            'Carga el  formulario "Imprimir"
            modDataView = davCdx
            ' modRep picks which report frmRfc_ImpReportes shows, and modDataView supplies its
            ' rows, so both must be set before the form opens.
            modRep = 25

            frmPdfRep = New frmRfc_ImpReportes
            frmPdfRep.ShowDialog()
            frmPdfRep.Dispose()
            strTipo = "R"
            ' The count comes from davCdx after the dialog closes, so it matches the rows that
            ' were printed.
            strActividad = "Reporte: Auditoria de facturas SAT del " + dtpInicial.Value.Date.ToShortDateString + " al " + dtpFinal.Value.Date.ToShortDateString + ".  " + davCdx.Count.ToString + " facturas duplicadas."
            Registra_Seguridad()
        Catch ex As Exception
        End Try
    End Sub
End Class
