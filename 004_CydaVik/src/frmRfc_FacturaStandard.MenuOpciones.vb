' Holds the invoicing form's menu and toolbar handlers and the data helpers they use. Ticket
' lookup takes two steps: PrepareTkt loads every ticket-to-invoice row into dtTkt and builds
' idxTkt, then Leer_TktMul copies one ticket's invoice fields from that index into form-level
' fields. If no index exists, Leer_TktMul falls back to Leer_TktMulv1. Sales totals and ticket
' checks read the sales database. InsertIntoCntPol and UpsertIntoCntPol write cashier records to
' the invoicing database with parameterized commands. Most handlers share form-level paths, flags
' and counters with the form's other routines, and several launch external programs or web pages.
Imports ControlTextBoxDecimal.TextBoxDecimal
Imports ControlTextBoxEntero.TextBoxEntero
Imports ControlTextBoxString.TextBoxString
Imports ControlTextBoxStringNup.TextBoxString

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the adjustment total for a ticket and sale date, and also leaves the value in the
    ''' form fields decAjuTotX and decDsc. When modIvaIncluido is "1" it sums aImp from vwPagFecVta.
    ''' Otherwise it makes no query and returns decDsc as it already stood, copying it into
    ''' decAjuTotX.
    ''' </summary>
    Private Function Leer_decAjuTotXV2(ByVal ptr As Int32, ByVal datFechaVenta As Date) As Decimal
        Leer_decAjuTotXV2 = 0@
        If modIvaIncluido = "1" Then
            Dim cnn As SqlClient.SqlConnection
            Dim strFecha As String

            ' The sale date is reduced to yyyy-MM-dd so that the comparison with aFecVta ignores
            ' the time of day.
            strFecha = datFechaVenta.ToString("yyyy-MM-dd")
            ' The sales connection string comes from the main one by swapping the database name,
            ' ignoring case. For example, "...Database=BDPDV;..." becomes
            ' "...Database=BDPdv_Ventas;...".
            Dim strcnnCTES As String = Replace(modstrcnnBDPdv, "bdpdv", "BDPdv_Ventas", 1, -1, CompareMethod.Text)
            cnn = New SqlClient.SqlConnection
            cnn.ConnectionString = strcnnCTES
            cnn.Open()
            ' Only rows whose aPlu starts with the two given characters count toward the sum.
            ' COALESCE makes the query return 0 instead of NULL when no row matches.
            strSum = "SELECT COALESCE(SUM(aImp),0) FROM vwPagFecVta WHERE aPtr = " & PreparaStr(ptr) & " AND SUBSTRING(aPlu, 1, 2) = " & PreparaStr("94") & " AND aFecVta = '" & strFecha & "';"
            cmdSum = New SqlClient.SqlCommand(strSum, cnn)
            Try
                decAjuTotX = CDec(cmdSum.ExecuteScalar)
            Catch ex As Exception
                ' A failing query or conversion yields a total of zero instead of stopping the
                ' caller.
                decAjuTotX = 0.0
            End Try
            ' decDsc is overwritten with the queried total, so callers reading decDsc afterwards
            ' see the new value.
            decDsc = decAjuTotX
            cnn.Close()
            cnn.Dispose()
        Else
            decAjuTotX = decDsc
        End If

        Return decDsc
    End Function

    ''' <summary>
    ''' Verificar_Ticket
    ''' </summary>
    Private Sub Verificar_Ticket2()
        Dim ptr As Integer
        ' mFolX must hold an integer value. CInt throws for non-numeric text and rounds fractional
        ' values.
        ptr = CInt(mFolX)
        Dim ptrs As New List(Of Integer)
        ptrs.Add(ptr)
        ' LeerCtaBdPdvVentas takes a list, so the single ticket is wrapped in a one-element list.
        ' Its result is read back through davCtaP.
        LeerCtaBdPdvVentas(ptrs)
        davCtaP = davCtaP
        ' bolExisteFolio is only ever set to True here, never reset, so callers must clear it
        ' before calling. If aVtaNet does not parse, TryParse leaves decTotal at 0.
        If davCtaP.Count > 0 Then
            bolExisteFolio = True
            Decimal.TryParse(davCtaP.Item(0).Item("aVtaNet").ToString, decTotal)
        End If
    End Sub

    ''' <summary>
    ''' Fills cmbTimeZone with one entry per system time zone. Each entry holds the display name, a
    ''' short offset label and the zone Id, and the list is sorted by OrdenarColeccion before the
    ''' combo box is refilled.
    ''' </summary>
    Sub CargarZonasHorarias()
        Dim lista As New List(Of ZonaHorariaInfo)
        Dim offsetFormato As String, segundos As Integer, minutos As Integer
        For Each zona As TimeZoneInfo In TimeZoneInfo.GetSystemTimeZones()
            ' The base offset ignores daylight saving. For a zone at UTC-06:00, Hours is -6 and
            ' Minutes is 0.
            segundos = zona.BaseUtcOffset.Hours
            minutos = zona.BaseUtcOffset.Minutes
            ' The first section of the format prints a sign for positive hours and the second
            ' prints a minus for negative ones. For example, -6 and 0 give "-6:00", and 5 and 30
            ' give "+5:30".
            offsetFormato = String.Format("{0:+#;-#}:{1:00}", segundos, minutos)
            lista.Add(New ZonaHorariaInfo(zona.DisplayName, offsetFormato, zona.Id))
        Next
        lista.Sort(AddressOf OrdenarColeccion)
        ' The combo box is cleared first, so calling this again replaces the list instead of
        ' appending duplicates.
        cmbTimeZone.Items.Clear()
        For Each Item As ZonaHorariaInfo In lista
            cmbTimeZone.Items.Add(Item)
        Next
    End Sub

    ''' <summary>
    ''' Adds one row to RfcFgCaj on every call with no duplicate check; UpsertIntoCntPol is the
    ''' variant that avoids duplicates. Both date parameters are typed as Date, so any time part is
    ''' dropped before storage. Exceptions reach the caller, and the Using blocks still close the
    ''' connection.
    ''' </summary>
    Public Sub InsertIntoCntPol(fecha As DateTime,
                                cajero As String,
                                metodopago As Integer,
                                factura As Integer,
                                serie As String,
                                fechaventa As DateTime,
                                uuid As String)
        Dim strSql As String = "INSERT INTO [dbo].[RfcFgCaj]            ([RfcFgCaj_Fecha]            ,[RfcFgCaj_Cajero]            ,[RfcFgCaj_MetodoPago]            ,[RfcFgCaj_Factura]            ,[RfcFgCaj_Serie]            ,[RfcFgCaj_FechaVenta]            ,[RfcFgCaj_Uuid])      VALUES            (@fecha            ,@cajero            ,@metodopago            ,@factura            ,@serie            ,@fechaventa            ,@uuid) "

        Using cn As New SqlClient.SqlConnection(modstrcnnBDRFC)
            Using cmd As New SqlClient.SqlCommand
                With cmd
                    .Connection = cn
                    .CommandType = CommandType.Text
                    .CommandText = strSql
                    .Parameters.Add("@fecha", SqlDbType.Date).Value = fecha
                    .Parameters.Add("@cajero", SqlDbType.VarChar).Value = cajero
                    .Parameters.Add("@metodopago", SqlDbType.Int).Value = metodopago
                    .Parameters.Add("@factura", SqlDbType.Int).Value = factura
                    .Parameters.Add("@serie", SqlDbType.VarChar).Value = serie
                    .Parameters.Add("@fechaventa", SqlDbType.Date).Value = fechaventa
                    .Parameters.Add("@uuid", SqlDbType.VarChar, 40).Value = uuid
                End With
                cn.Open()
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Looks for an RfcFgCaj row that matches on date, cashier, payment method, invoice, series and
    ''' Uuid. If one is found, only its sale date is updated; if none is found, a new row is
    ''' inserted. Calling it twice with the same key leaves one row, whose sale date is the latest
    ''' one given.
    ''' </summary>
    Public Sub UpsertIntoCntPol(fecha As DateTime,
                                cajero As String,
                                metodopago As Integer,
                                factura As Integer,
                                serie As String,
                                fechaventa As DateTime,
                                uuid As String)
        ' A Nothing cashier becomes an empty string, so the parameter and the WHERE comparison
        ' always receive a value.
        If String.IsNullOrEmpty(cajero) Then cajero = String.Empty
        ' NOCOUNT suppresses the row-count messages but does not affect @@ROWCOUNT. @@ROWCOUNT is
        ' read right after the UPDATE, so it reports how many rows the UPDATE matched, and the
        ' INSERT runs only when that count is zero.
        Dim strSql As String = "SET NOCOUNT ON;
UPDATE T WITH (UPDLOCK)
   SET T.RfcFgCaj_FechaVenta = @fechaventa
FROM dbo.RfcFgCaj AS T
WHERE T.RfcFgCaj_Fecha = @fecha
  AND T.RfcFgCaj_Cajero = @cajero
  AND T.RfcFgCaj_MetodoPago = @metodopago
  AND T.RfcFgCaj_Factura = @factura
  AND T.RfcFgCaj_Serie = @serie
  AND T.RfcFgCaj_Uuid = @Uuid;
IF @@ROWCOUNT = 0
BEGIN
    INSERT INTO dbo.RfcFgCaj
    (RfcFgCaj_Fecha, RfcFgCaj_Cajero, RfcFgCaj_MetodoPago, RfcFgCaj_Factura, RfcFgCaj_Serie, RfcFgCaj_FechaVenta, RfcFgCaj_Uuid)
    VALUES (@fecha, @cajero, @metodopago, @factura, @serie, @fechaventa, @Uuid);
END;"

        Using cn As New SqlClient.SqlConnection(modstrcnnBDRFC)
            Using cmd As New SqlClient.SqlCommand(strSql, cn)
                With cmd
                    .CommandType = CommandType.Text
                    .Parameters.Add("@fecha", SqlDbType.Date).Value = fecha
                    ' The cashier parameter has size 4 and the series parameter has size 10.
                    ' Longer strings are truncated to those sizes before they reach the server, so
                    ' both the match and the inserted row use the shortened values.
                    .Parameters.Add("@cajero", SqlDbType.VarChar, 4).Value = cajero
                    .Parameters.Add("@metodopago", SqlDbType.Int).Value = metodopago
                    .Parameters.Add("@factura", SqlDbType.Int).Value = factura
                    .Parameters.Add("@serie", SqlDbType.VarChar, 10).Value = If(String.IsNullOrEmpty(serie), String.Empty, serie)
                    .Parameters.Add("@fechaventa", SqlDbType.Date).Value = fechaventa
                    .Parameters.Add("@uuid", SqlDbType.VarChar, 40).Value = uuid
                End With
                cn.Open()
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub


    ''' <summary>
    ''' Loads the full ticket-to-invoice list into dtTkt and indexes it for Leer_TktMul. In CEDIS
    ''' mode it uses a join whose aliased columns come in this order: aTkt 0, aLoc 1, aSuc 2, aFec
    ''' 3, aRfc 4, aCli 5, aNom 6, aFac 7, aUuid 8. Leer_TktMul reads fields by these positions, so
    ''' reordering the SELECT breaks those reads.
    ''' </summary>
    Private Sub PrepareTkt()
        Try
            Dim sql As String
            sql = "SELECT * FROM vwTkt;"
            If mBolCedisRfc Then
                sql = "SELECT   RfcTkt.RfcTkt_Tkt AS aTkt,   RfcTkt.RfcTkt_Loc AS aLoc,   RfcTkt.RfcTkt_Suc AS aSuc,   RfcFacturas.RfcFacturas_Fecha AS aFec,   RfcClientes.RfcClientes_ClaveRfc AS aRfc,   RfcFacturas.RfcFacturas_Cli AS aCli,   RfcClientes.RfcClientes_Nombre AS aNom,   RfcTkt.RfcTkt_Fac AS aFac,   RfcFacturas.RfcFacturas_Uuid AS aUuid  FROM   RfcTkt   INNER JOIN RfcFacturas ON RfcTkt.RfcTkt_Fac = RfcFacturas.RfcFacturas_Factura   INNER JOIN RfcClientes ON RfcFacturas.RfcFacturas_Cli = RfcClientes.RfcClientes_Cli;"
            End If

            ' A new table is created on each call, so earlier rows never mix with the new load.
            dtTkt = New DataTable()

            ' The extra setting limits the connection attempt to five seconds, so an unreachable
            ' server fails quickly and the error goes to the handler below.
            Using cn As New SqlClient.SqlConnection(modstrcnnBDRFC & ";Connect Timeout=5"),
                  cmd As New SqlClient.SqlCommand(sql, cn)

                cmd.CommandType = CommandType.Text
                Using da As New SqlClient.SqlDataAdapter(cmd)
                    da.Fill(dtTkt)
                End Using
            End Using

            ' The index is built on column 0, which is aTkt in the joined query. If an exception
            ' occurs before this line, idxTkt keeps its previous value.
            idxTkt = BuildIndex(dtTkt, 0)
        Catch ex As Exception
            Logger.Show("PrepareTkt - " & ex.Message, "Mensaje", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Leer_TktMul
    ''' </summary>
    Private Sub Leer_TktMul()
        If idxTkt Is Nothing Then
            Leer_TktMulv1()
            Exit Sub
        End If

        ' The outputs are reset first, so a ticket missing from the index leaves neutral values:
        ' no invoice, today's date and empty strings. For example, intFac 0 gives strFacF
        ' "00000000".
        bolExisteFac = False
        intFac = 0
        strFacF = StrDup(8 - Len(intFac.ToString), "0") & intFac.ToString
        datFecF = Now()
        strFecF = datFecF.ToShortDateString
        strRfcF = ""
        strCliF = ""
        strNomF = ""
        strUuid = ""

        ' Without CEDIS mode every column position is read one lower, so the default vwTkt must
        ' list the same fields one position earlier. For example, the invoice is read from column
        ' 6 instead of 7.
        Dim parm As Integer = 1
        If mBolCedisRfc Then
            parm = 0
        End If

        Try
            ' The row found is stored in the form field drDataRow. bolExisteFac becomes True only
            ' when the ticket is in the index.
            If (idxTkt IsNot Nothing AndAlso idxTkt.TryGetValue(intTkt, drDataRow)) Then

                If Not IsDBNull(drDataRow(7 - parm)) Then intFac = CInt(drDataRow(7 - parm))
                ' The invoice number is left-padded with zeros to eight characters. For example,
                ' 1234 becomes "00001234".
                strFacF = StrDup(8 - Len(intFac.ToString), "0") & intFac.ToString
                If Not IsDBNull(drDataRow(3 - parm)) Then
                    datFecF = CDate(drDataRow(3 - parm))
                    strFecF = datFecF.ToShortDateString()
                End If
                If Not IsDBNull(drDataRow(4 - parm)) Then strRfcF = drDataRow(4 - parm).ToString.Trim
                If Not IsDBNull(drDataRow(5 - parm)) Then strCliF = drDataRow(5 - parm).ToString.Trim
                If Not IsDBNull(drDataRow(6 - parm)) Then strNomF = drDataRow(6 - parm).ToString.Trim
                If Not IsDBNull(drDataRow(8 - parm)) Then strUuid = drDataRow(8 - parm).ToString.Trim
                bolExisteFac = True
            End If

        Catch ex As Exception
            Logger.Show("Leer_TktMul - " & ex.Message, "Mensaje", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub cmbTipRel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipRel.SelectedIndexChanged
        ' Only the item at index 4 turns mCfdiRelVal on. Any other selection turns it off,
        ' including -1 when nothing is selected.
        If cmbTipRel.SelectedIndex = 4 Then
            mCfdiRelVal = True
        Else
            mCfdiRelVal = False
        End If
    End Sub

    ''' <summary>
    ''' ConsultarToolStripMenuItem_Click
    ''' </summary>
    Private Sub ConsultarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Proceso_consultarClientes()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' AltaDeClientesToolStripMenuItem_Click
    ''' </summary>
    Private Sub AltaDeClientesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltaDeClientesToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        ' A dialog opened with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly here. Focus then returns to the customer box.
        Dim frmCli As New FrmRfc_AltaClientes
        frmCli.ShowDialog()
        frmCli.Dispose()
        Cursor.Current = Cursors.Default
        txtCli.Focus()
    End Sub

    ''' <summary>
    ''' ConsultarConceptosToolStripMenuItem_Click
    ''' </summary>
    Private Sub ConsultarConceptosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarConceptosToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Proceso_consultarConceptos()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' AltaDeConceptosToolStripMenuItem_Click
    ''' </summary>
    Private Sub AltaDeConceptosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltaDeConceptosToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmCla As New FrmRfc_AltaConceptos
        frmCla.ShowDialog()
        frmCla.Dispose()
        Cursor.Current = Cursors.Default
        txtClaveConcepto.Focus()
    End Sub

    ''' <summary>
    ''' ImprimirToolStripButton_Click
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Proceso_Impresion()
    End Sub

    ''' <summary>
    ''' NuevoToolStripButton_Click
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Proceso_cancelar()
    End Sub

    ''' <summary>
    ''' AgregarTextoAFacturaToolStripMenuItem_Click
    ''' </summary>
    Private Sub AgregarTextoAFacturaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgregarTextoAFacturaToolStripMenuItem.Click
        ' The menu item toggles the message box. Hiding the box keeps its text; only the remove
        ' option clears it.
        If txtMensaje.Visible Then
            txtMensaje.Visible = False
        Else
            txtMensaje.Visible = True
            txtMensaje.Focus()
        End If
    End Sub

    ''' <summary>
    ''' QuitarTextDeFacturaToolStripMenuItem_Click
    ''' </summary>
    Private Sub QuitarTextDeFacturaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitarTextDeFacturaToolStripMenuItem.Click
        txtMensaje.Text = ""
        txtMensaje.Visible = False
    End Sub

    ''' <summary>
    ''' ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem_Click
    ''' </summary>
    Private Sub ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValidarComprobanteFiscalDigitalEnSATToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        ' Opens the tax authority's receipt validator in the default browser.
        Process.Start("https://www.consulta.sat.gob.mx/SICOFI_WEB/ModuloECFD_Plus/ValidadorComprobantes/Validador.html")
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' ValidarRfcEInformaciónToolStripMenuItem_Click
    ''' </summary>
    Private Sub ValidarRfcEInformaciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValidarRfcEInformaciónToolStripMenuItem.Click
        ' The default button is No, so pressing Enter by mistake does not start the scan of all
        ' customers.
        respuesta = MessageBox.Show("Desea validar la información de todos los clientes ?" & Chr(13) & Chr(13) & "ESTE PROCESO VALIDA:" & Chr(13) & "La estructura del RFC." & Chr(13) & "Que existan los campos: Nombre, Dirección, Rfc," & Chr(13) & "Ciudad, Estado y País." & Chr(13) & "Confirmar...", "Validar Información...", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        If (respuesta = vbYes) Then
            Cursor.Current = Cursors.WaitCursor
            Leer_Clientes()
            If (davCli.Count > 0) Then
                intMax = davCli.Count
                Call Parametros_ProgressBar()
                ' The report goes on the drive of the current directory; the first two characters
                ' of CurDir are a drive such as "C:". Any earlier report is deleted first, and the
                ' error raised when no file exists is ignored.
                strArch = Mid(CurDir, 1, 2) & "\SierraDocs\Varios\ResultadoRfc.csv"
                Try
                    Kill(strArch)
                Catch ex As Exception

                End Try
                ' File number 1 stays open for the whole loop, and Crear_ArchivoTxt writes to it.
                ' FileClose(1) after the loop releases it.
                FileOpen(1, strArch, OpenMode.Output)
                bolResp = False
                intErr = 0
                ' Each pass first checks bolResp, so the scan ends early once that flag becomes
                ' True. The rows are read from the tblCli table by the same index used to count
                ' davCli.
                For intDv = 0 To davCli.Count - 1
                    If bolResp Then Exit For
                    PBar1.PerformStep()
                    Try
                        dr1 = dasCli.Tables("tblCli").Rows(intDv)
                        ' Each field is read in its own Try. A DBNull or missing column then turns
                        ' into an empty string for that field alone and does not skip the row.
                        Try
                            strClave = CStr(dr1("aCli"))
                        Catch ex As Exception
                            strClave = ""
                        End Try
                        Try
                            mCliRfc = CStr(dr1("aRfc"))
                        Catch ex As Exception
                            mCliRfc = ""
                        End Try
                        Try
                            mCliNom = CStr(dr1("aNom"))
                        Catch ex As Exception
                            mCliNom = ""
                        End Try
                        Try
                            mCliDom = CStr(dr1("aDom"))
                        Catch ex As Exception
                            mCliDom = ""
                        End Try
                        Try
                            mCliCiu = CStr(dr1("aCiu"))
                        Catch ex As Exception
                            mCliCiu = ""
                        End Try
                        Try
                            mCliEdo = CStr(dr1("aEdo"))
                        Catch ex As Exception
                            mCliEdo = ""
                        End Try
                        Try
                            mCliPai = CStr(dr1("aPai"))
                        Catch ex As Exception
                            mCliPai = ""
                        End Try

                        ' bolErr and strMsg are cleared before Validar_RfcDv so that one row's
                        ' result does not carry over to the next. Each row that fails adds one to
                        ' intErr and one line to the report.
                        bolErr = False
                        strMsg = ""
                        Validar_RfcDv()
                        If bolErr Then
                            intErr += 1
                            Crear_ArchivoTxt()
                        End If
                    Catch ex As Exception
                        Logger.Show(ex.Message.ToString, "Mensaje", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Try
                Next
                FileClose(1)
                PBar1.Visible = False
                If (intErr > 0) Then
                    ' Dir returns an empty string when the report file is missing. The count
                    ' message reads, for example, "3 de 120" for 3 failing rows out of 120
                    ' customers.
                    If (Dir(strArch) = "") Then
                        Logger.Show("No existe el reporte.." & strArch, "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    Else
                        Logger.Show("Archivo creado en: " & strArch & Chr(13) & "Se detectaron " & intErr.ToString & " de " & davCli.Count.ToString & ", registros con problemas." & Chr(13) & "No se permite facturar a estos clientes.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ChDir(strDirTxt)
                        Try
                            proLoc = New Process
                            proLoc.StartInfo.FileName = strPF & strDirSie & "\Facturación Rfc\notepad.exe"
                            proLoc.StartInfo.Arguments = strArch
                            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                            proLoc.Start()
                            ' The editor is run from the install folder and the handler waits
                            ' until the user closes it before going on.
                            proLoc.WaitForExit()
                            proLoc.Close()
                        Catch ex As Exception
                            Logger.Show(ex.Message, "Mensaje", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Try
                    End If
                End If
                If intErr = 0 Then
                    Logger.Show("Todos los registro son válidos", "Autorizado a facturar...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' ValidarcorreoElectrónicoToolStripMenuItem_Click
    ''' </summary>
    Private Sub ValidarcorreoElectrónicoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValidarcorreoElectrónicoToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Validar_Emails()
        If (intErr = 0) Then Logger.Show("Todos los registros tienen correo electrónico.", "Autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' ValidarComprobanteFiscalDigitalPorInternetEnSATToolStripMenuItem_Click
    ''' </summary>
    Private Sub ValidarComprobanteFiscalDigitalPorInternetEnSATToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValidarComprobanteFiscalDigitalPorInternetEnSATToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Process.Start("https://www.consulta.sat.gob.mx/sicofi_web/moduloECFD_plus/ValidadorCFDI/Validador%20cfdi.html")
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' AyudaComoVerificarRfcEnSATToolStripMenuItem_Click
    ''' </summary>
    Private Sub AyudaComoVerificarRfcEnSATToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AyudaComoVerificarRfcEnSATToolStripMenuItem1.Click
        ' The help PDF is opened by passing its path to Process.Start, which hands the file to the
        ' shell's associated viewer. Close releases the process handle without closing the viewer.
        strPdf = strPF & strDirSie & strDirFac & "\Ins_ConsultarRfcEnSAT.pdf"
        Try
            proProc = New Process
            proProc.StartInfo.FileName = strPdf
            proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proProc.Start()
            proProc.Close()
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' PortalToolStripMenuItem_Click
    ''' </summary>
    Private Sub PortalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PortalToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Process.Start("http://www.sat.gob.mx/")
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' RegistrarDllToolStripMenuItem_Click
    ''' </summary>
    Private Sub RegistrarDllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegistrarDllToolStripMenuItem.Click
        Dim strArchivo As String
        Dim proCtrl As Process
        Dim arrArchivos As String()
        Cursor.Current = Cursors.WaitCursor
        ' Changing the current directory to the install folder matters later: the registration
        ' step below passes a bare file name that must resolve in this folder.
        strPdf = strPF & strDirSie & "\Facturación Rfc"
        ChDir(strPdf)

        Try
            arrArchivos = System.IO.Directory.GetFiles(strPdf, "SF_ActiveXCtrlTimbrar*.dll")
            ' Every DLL in the folder that matches the pattern is unregistered silently, one at a
            ' time, waiting for each. Only then is the fixed-name DLL registered.
            For Each strArchivo In arrArchivos
                ' Desistalando
                proCtrl = New Process
                proCtrl.StartInfo.FileName = "regsvr32.exe"
                proCtrl.StartInfo.Arguments = "/u /s """ + strArchivo + """"
                proCtrl.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                proCtrl.Start()
                proCtrl.WaitForExit()
                proCtrl.Close()
            Next
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Try
            proProc = New Process
            proProc.StartInfo.FileName = "regsvr32.exe"
            ' This call has no silent switch, so regsvr32 shows its own result dialog. The handler
            ' does not wait for it.
            proProc.StartInfo.Arguments = "SF_ActiveXCtrlTimbrar_1.8.4.2.dll"
            proProc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            proProc.Start()
            proProc.Close()
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' VerificarConexiónAInternetToolStripMenuItem_Click
    ''' </summary>
    Private Sub VerificarConexiónAInternetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerificarConexiónAinternetToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        ' The connection checker is launched and left running; the handler only releases the
        ' process handle.
        strPdf = strPF & strDirUti & "\SieCxi.exe"
        Try
            proProc = New Process
            proProc.StartInfo.FileName = strPdf
            proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proProc.Start()
            proProc.Close()
        Catch ex As Exception
            Logger.Show(ex.Message.ToString, "Mensaje", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' NotaToolStripButton_Click
    ''' </summary>
    Private Sub NotaToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotaToolStripButton.Click
        Dim Index As Integer
        Index = cmbSistema.SelectedIndex
        ' A credit note is allowed only when the first system entry is selected. Otherwise a
        ' warning is shown, with a beep first when mMet is 0.
        If Index = 0 Then
            Nota_Credito()
        Else
            If mMet = 0 Then
                Beep()
            End If
            Logger.Show("Solo se permiten notas de crédito de facturas...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' GuardarToolStripButton1_Click
    ''' </summary>
    Private Sub GuardarToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton1.Click
        ' mBolSoloEmail is set before Proceso_de_impresion runs and is not reset here.
        mBolSoloEmail = True
        Proceso_de_impresion()
    End Sub

End Class
