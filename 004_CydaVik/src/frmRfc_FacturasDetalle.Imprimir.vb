Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Text

Partial Public Class frmRfc_FacturasDetalle
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region
    Private Sub Proceso_Evento()

        Leer_Evento2()

        If bolExiste = False Then
            Beep()
            ErrorProv.SetError(txtEve, "No existe el evento...")
            txtEve.Focus()
        Else
            ErrorProv.SetError(txtEve, "")
            txtEve.Focus()
        End If

    End Sub
    Private Sub Leer_Evento2()

        Dim strSQL As String

        Try
            bolExiste = False

            cnnBDRFCEve.ConnectionString = modstrcnnBDRFC
            cnnBDRFCEve.Open()
            strSQL = "SELECT * FROM RfcEve WHERE RfcEve_Cve = @Cve"

            cmdEve = New SqlCommand(strSQL, cnnBDRFCEve)
            cmdEve.Parameters.AddWithValue("@Cve", txtEve.Text)
            dapEve.SelectCommand = New SqlCommand(strSQL, cnnBDRFCEve)
            dapEve.SelectCommand.Parameters.AddWithValue("@Cve", txtEve.Text)

            darEve = cmdEve.ExecuteReader

            If darEve.HasRows Then
                While darEve.Read
                    Try
                        strNumEve = darEve.GetString(0).Trim
                    Catch err As Exception
                        strNumEve = ""
                    End Try
                    Try
                        datFecEve = darEve.GetDateTime(1)
                    Catch err As Exception
                        datFecEve = Today.Date
                    End Try
                    mdatFecTkt = datFecEve 'mdatFecTkt es la fecha del evento
                    Try
                        strLocEve = darEve.GetString(2).Trim
                    Catch err As Exception
                        strLocEve = ""

                    End Try
                    bolExiste = True
                    Exit While
                End While
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString)
        Finally
            If Not (cmdEve Is Nothing) Then cmdEve.Dispose()
            If Not (dapEve Is Nothing) Then dapEve.Dispose()
            If Not (darEve Is Nothing) Then darEve.Close()
            cnnBDRFCEve.Close()
            cnnBDRFCEve.Dispose()

        End Try

    End Sub
    Private Sub txtEve_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEve.KeyDown
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Down Then
            Proceso_Evento()
        End If

    End Sub

    Private Sub Carga_Combo()
        cmbForPag.Items.Add(" Todos")
        cmbForPag.Items.Add("01 Efectivo")
        cmbForPag.Items.Add("02 Cheque nominativo")
        cmbForPag.Items.Add("03 Transferencia electronica")
        cmbForPag.Items.Add("04 Tarjeta de credito")
        cmbForPag.Items.Add("05 Monedero electronico")
        cmbForPag.Items.Add("06 Dinero electronico")
        cmbForPag.Items.Add("08 Vales de despensa")
        cmbForPag.Items.Add("12 Dacion en pago")
        cmbForPag.Items.Add("13 Pago por subrogacion")
        cmbForPag.Items.Add("14 Pago por consignacion")
        cmbForPag.Items.Add("15 Condonacion")
        cmbForPag.Items.Add("17 Compensacion")
        cmbForPag.Items.Add("23 Novacion")
        cmbForPag.Items.Add("24 Confusion")
        cmbForPag.Items.Add("25 Remision de deuda")
        cmbForPag.Items.Add("26 Prescripcion o caducidad")
        cmbForPag.Items.Add("27 A satisfaccion del acreedor")
        cmbForPag.Items.Add("28 Tarjeta de debito")
        cmbForPag.Items.Add("29 Tarjeta de servicios")
        cmbForPag.Items.Add("30 Aplicacion de anticipos")
        cmbForPag.Items.Add("99 Por Definir")
        cmbForPag.Visible = True

    End Sub
    Private Sub cmbSistema_SelectedIndexChanged(ByVal sender As Object, _
                                               ByVal e As System.EventArgs) _
                                               Handles cmbSistema.SelectedIndexChanged
        If bLoad = False Then
            Procesa_grid()
            ActualizaColumnasImpuesto()
        End If

    End Sub
    Private Sub ActualizaColumnasImpuesto()

    End Sub

    Private Sub ClientesToolStripButton_Click(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) _
                                              Handles ClientesToolStripButton.Click
        Proceso_consultaClientes()
        txtCiudad.Focus()


    End Sub

    Private Sub CiudadesToolStripButton1_Click(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) _
                                               Handles CiudadesToolStripButton1.Click
        Proceso_consultaCiudades()
        txtFacIni.Focus()

    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) _
                                           Handles NuevoToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Inicializar_campos()
        Procesa_grid()
        Me.txtEve.Text = ""
        Me.chkEve.Checked = False
        Cursor.Current = Cursors.Default
        txtRfc.Focus()

    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) _
                                              Handles ImprimirToolStripButton.Click

        Dim frmP As frmRfc_ImpReportes

        Dim strCiudad As String
        Dim strEve As String
        Dim strNumFact As String
        Dim strNumNC As String
        Dim strLoc As String
        Dim strNombre2 As String
        Dim strRfc2 As String
        Dim strFeSer As String
        Dim decIva As Decimal
        Dim decSub As Decimal
        Dim decTotG As Decimal
        Dim datFecTkt As Date
        Dim datFecFact As Date

        mMsg = ""

        mTipoFactura = cmbSistema.SelectedIndex - 1
        If Len(txtClaveConcepto.Text) > 0 Then
            Try
                ' dtpFechaFin is formatted with a 23:59:59 time so that every record on the last
                ' selected day still passes the "aFec <=" comparison; a date-only end value would
                ' drop those records.
                strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd").ToString
                strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd 23:59:59").ToString
                strFilFecha = "(aFec >= " & PreparaStr(strFecha1) & " AND aFec <= " & PreparaStr(strFecha2) & ")"
                strFiltro = strFilFecha
                mFiltro = "Del " & dtpFechaIni.Value.ToShortDateString & " al " & dtpFechaFin.Value.ToShortDateString
                If chkFacTot.Checked = False Then
                    ' Builds the query as one concatenated string. The concept key and the type
                    ' letters go through PreparaStr, and the date filter is appended at the end.
                    ' Only types F and N are included.
                    strCdx2 = "SELECT * FROM vwRfcCdx WHERE aIns = " & PreparaStr(txtClaveConcepto.Text) & " AND (aTipo = " & PreparaStr("F") & " OR aTipo = " & PreparaStr("N") & ") AND " & strFilFecha
                    ' Cargar_Vista is called after strCdx2 is set, and davCdx2 is then sorted by
                    ' aFac.
                    Cargar_Vista()
                    davCdx2.Sort = "aFac"
                    ' The report form gets its data through the shared modDataView and modRep
                    ' values, so both must be set before frmRfc_ImpReportes is shown. Report 19
                    ' goes with vwRfcCdx and report 20 with vwRfcCdx2.
                    modDataView = davCdx2
                    modRep = 19
                Else
                    strCdx2 = "SELECT * FROM vwRfcCdx2 WHERE aIns = " & PreparaStr(txtClaveConcepto.Text) & " AND (aTipo = " & PreparaStr("F") & " OR aTipo = " & PreparaStr("N") & ") AND " & strFilFecha
                    Cargar_Vista()
                    davCdx2.Sort = "aFac"
                    modDataView = davCdx2
                    modRep = 20
                End If

                frmP = New frmRfc_ImpReportes
                frmP.ShowDialog()
                frmP.Dispose()

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try

        Else

            strFilStatus = "(aTipo = " & PreparaStr("F") & ")"

            Asigna_strFiltro()

            'SUMA DE FACTURAS
            Try
                ' When no row matches, DataTable.Compute returns DBNull for SUM. Assigning that to
                ' a numeric variable throws, so each total has its own Try and falls back to 0
                ' instead of breaking the whole report.
                mdecSubFac = datCdx.Compute("SUM(aSubtotal)", strFiltro)
            Catch ex As Exception
                mdecSubFac = 0
            End Try
            Try
                mdecIvaFac = datCdx.Compute("SUM(aIva)", strFiltro)
            Catch ex As Exception
                mdecIvaFac = 0
            End Try

            Try
                mdecIepsFac = datCdx.Compute("SUM(aIepNet)", strFiltro)
            Catch ex As Exception
                mdecIepsFac = 0
            End Try

            Try
                ' COUNT(aSubTotal) counts matching rows whose aSubTotal is not null.
                mintFac = datCdx.Compute("COUNT(aSubTotal)", strFiltro)
            Catch ex As Exception
                mintFac = 0
            End Try


            strFilStatus = "(aTipo = " & PreparaStr("N") & ")"

            Asigna_strFiltro()

            'SUMA DE NOTAS
            Try
                mdecSubNot = datCdx.Compute("SUM(aSubtotal)", strFiltro)
            Catch ex As Exception
                mdecSubNot = 0
            End Try
            Try
                mdecIvaNot = datCdx.Compute("SUM(aIva)", strFiltro)
            Catch ex As Exception
                mdecIvaNot = 0
            End Try
            Try
                mintNot = datCdx.Compute("COUNT(aSubTotal)", strFiltro)
            Catch ex As Exception
                mintNot = 0
            End Try


            Select Case chkEve.Checked

                Case False 'ES SIN EVENTOS

                    mintRep = 0

                Case True 'ES CON EVENTOS

                    mintRep = 1
                    mintRep = 2

            End Select

            Try
                If cmbCc.SelectedIndex = 2 Then
                    'si se selecciona todos los centros de costo
                    mMsg = "Facturas detalle  " & cmbStaFac.SelectedItem & "   Del " & dtpFechaIni.Value.Date.ToShortDateString & " al " & dtpFechaFin.Value.Date.ToShortDateString
                Else
                    mMsg = "Facturas detalle  " & cmbStaFac.SelectedItem & "  " & cmbCc.SelectedItem & "   Del " & dtpFechaIni.Value.Date.ToShortDateString & " al " & dtpFechaFin.Value.Date.ToShortDateString
                End If
                If cmbSistema.SelectedIndex = 4 Then
                    'si es todos estos dos textos van sin centro de costo
                    mMsg = "Facturas detalle  " & cmbSistema.SelectedItem & "   Del " & dtpFechaIni.Value.Date.ToShortDateString & " al " & dtpFechaFin.Value.Date.ToShortDateString
                End If
                If cmbForPag.SelectedIndex <> 0 Then
                    mMsg = mMsg & " - " & cmbForPag.SelectedItem
                End If

                Try
                    strEveX = Me.txtEve.Text.Trim
                Catch er As Exception
                    strEveX = ""
                End Try
                ' An empty event box skips filtering, and the report uses davCdx as loaded. A
                ' non-empty value rebuilds the data from davCdx3 with only the rows for that
                ' event.
                If strEveX <> "" Then

                    Cargar_Vista3()
                    ' Each row of davCdx is compared with the trimmed event text. strNumEve is not
                    ' trimmed here, so a row matches only when its aEve equals strEveX exactly.
                    For intI = 0 To davCdx.Count - 1

                        Try
                            strNumEve = davCdx.Item(intI)("aEve")
                        Catch err As Exception
                            strNumEve = ""
                        End Try
                        If strEveX = strNumEve Then
                            ' Each column is read in its own Try. A DBNull or missing value makes
                            ' the conversion or the late-bound Trim throw, and that column alone
                            ' falls back to an empty string, 0 or today's date.
                            Try
                                strNumFact = davCdx.Item(intI)("aFactura")
                            Catch ex As Exception
                                strNumFact = ""
                            End Try
                            Try
                                strRfc2 = davCdx.Item(intI)("aRfc").Trim
                            Catch ex As Exception
                                strRfc2 = ""
                            End Try
                            Try
                                strNombre2 = davCdx.Item(intI)("aNombre").Trim
                            Catch ex As Exception
                                strNombre2 = ""
                            End Try
                            Try
                                strNumNC = davCdx.Item(intI)("aFolioNota")
                            Catch ex As Exception
                                strNumNC = ""
                            End Try
                            Try
                                strCiudad = davCdx.Item(intI)("aCiudad").Trim
                            Catch er As Exception
                                strCiudad = ""
                            End Try
                            Try
                                strEve = davCdx.Item(intI)("aEve").Trim
                            Catch er As Exception
                                strEve = ""
                            End Try
                            Try
                                strLoc = davCdx.Item(intI)("aLoc").Trim
                            Catch er As Exception
                                strLoc = ""
                            End Try
                            Try
                                decSub = davCdx.Item(intI)("aSubtotal")
                            Catch err As Exception
                                decSub = 0
                            End Try
                            Try
                                decIva = davCdx.Item(intI)("aIva")
                            Catch err As Exception
                                decIva = 0
                            End Try
                            Try
                                decTotG = davCdx.Item(intI)("aTotal")
                            Catch er As Exception
                                decTotG = 0
                            End Try
                            Try
                                datFecFact = davCdx.Item(intI)("aFecha")
                            Catch er As Exception
                                datFecFact = Today.Date
                            End Try
                            Try
                                datFecTkt = davCdx.Item(intI)("aFecTkt")
                            Catch er As Exception
                                datFecTkt = Today.Date
                            End Try
                            Try
                                strFeSer = davCdx.Item(intI)("aFeSer")
                            Catch er As Exception
                                strFeSer = ""
                            End Try

                            Try
                                ' AddNew creates the row, and EndEdit commits it to davCdx3. If
                                ' setting any column throws, the message is shown and the loop
                                ' continues with the next row.
                                Dim drdElegido As DataRowView = (CType(davCdx3.AddNew, DataRowView))
                                drdElegido.BeginEdit()
                                drdElegido("aFactura") = strNumFact
                                drdElegido("aRfc") = strRfc2
                                drdElegido("aFolioNota") = strNumNC
                                drdElegido("aNombre") = strNombre2
                                drdElegido("aCiudad") = strCiudad
                                drdElegido("aSubtotal") = decSub
                                drdElegido("aIva") = decIva
                                drdElegido("aTotal") = decTotG
                                drdElegido("aLoc") = strLoc
                                drdElegido("aEve") = strEve
                                drdElegido("aFecha") = datFecFact
                                ' The value read from aFecTkt is written to the aFecTkt2 column of
                                ' davCdx3.
                                drdElegido("aFecTkt2") = datFecTkt
                                drdElegido("aFeSer") = strFeSer
                                drdElegido.EndEdit()
                            Catch err As Exception
                                MessageBox.Show(err.Message.ToString)

                            End Try

                        End If

                    Next

                    mMsg = mMsg & "   -   Evento " & strEveX
                    ' davCdx is repointed to davCdx3, so the report below receives only the rows
                    ' copied for the event.
                    davCdx = davCdx3

                End If

                modDataView = davCdx
                modRep = 7

                Dim frmF As New frmRfc_ImpReportes

                frmF.ShowDialog()
                frmF.Dispose()

            Catch err As Exception
                MessageBox.Show(err.Message.ToString)
            End Try

            ' These calls run after the report closes, and also after an error caught above. This
            ' leaves the form reset and the grid rebuilt in every case.
            Inicializar_campos()
            Exhibe_grid()
            Procesa_grid()


        End If


    End Sub
End Class


''' <summary>
''' Draws each cell of this DataGrid text column with a blue background and white text when its row
''' number is in SelectedIndexes. Rows not in the list, or any row while the list is Nothing, keep
''' the brushes the grid passes in. The empty Edit override keeps the cells from entering text
''' editing.
''' </summary>
Public Class SelectableColumn : Inherits DataGridTextBoxColumn
    ' Properties
    Private _selectedIndexes As List(Of Integer)
    Public Property SelectedIndexes() As List(Of Integer)
        Get
            Return _selectedIndexes
        End Get
        Set(ByVal value As List(Of Integer))
            _selectedIndexes = value
        End Set
    End Property

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        ' rowNum is the row's position in the CurrencyManager list being painted, so
        ' SelectedIndexes must hold those positions and not key values.
        If ((Not Me._selectedIndexes Is Nothing) AndAlso Me._selectedIndexes.Contains(rowNum)) Then
            backBrush = Brushes.Blue
            foreBrush = Brushes.White

        End If
        MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
    End Sub

    ''' <summary>
    ''' The base Edit is not called, so clicking a cell does not open the editing text box the base
    ''' column would otherwise show.
    ''' </summary>
    Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)

    End Sub

End Class


''' <summary>
''' Works the same as SelectableColumn but paints listed rows dark blue. It does not override Edit,
''' so its cells keep the base column's editing.
''' </summary>
Public Class SelectableColumn2 : Inherits DataGridTextBoxColumn
    ' Properties
    Private _selectedIndexes As List(Of Integer)
    Public Property SelectedIndexes() As List(Of Integer)
        Get
            Return _selectedIndexes
        End Get
        Set(ByVal value As List(Of Integer))
            _selectedIndexes = value
        End Set
    End Property

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        If ((Not Me._selectedIndexes Is Nothing) AndAlso Me._selectedIndexes.Contains(rowNum)) Then
            backBrush = Brushes.DarkBlue
            foreBrush = Brushes.White

        End If
        MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
    End Sub
End Class
