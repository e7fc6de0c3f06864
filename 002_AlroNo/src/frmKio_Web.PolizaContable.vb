' Reads point-of-sale data into DataViews, fills the time-zone combo, and writes accounting
' records. The records are a header row in CntPol, its lines in CntCdx, an invoice-to-entry link
' in RfcCntFacturas and an update-or-insert into RfcFgCaj. The readers share form-level
' connection, adapter and DataSet fields, which each call resets, fills and disposes. The writers
' turn blank or missing values into DBNull through the DbValue helpers. On error they show a
' MsgBox when mMet is 0, otherwise set strMsgTim and call Grabar_ErrLog, and return False. The
' MovimientoContable helpers build lines rounded to cents, total each side and push any imbalance
' onto the smaller side.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports System.Xml.XPath
Imports ZipForge

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a view of vwCtaFecVta rows for one client whose a93 is above '0' and whose aFecVta
    ''' lies between the two dates, both ends included, ordered by aFol. It uses the form-level
    ''' cnnBDPdv, dapPdv, dasPdv, datPdv and davPdv fields, so it overwrites whatever another caller
    ''' left in them.
    ''' </summary>
    Private Function Leer_TicketsCreditoV2(ByVal cliente As String, ByVal fecIni As Date, ByVal fecFin As Date) As DataView

        ' Reset first, so that when the query throws, the returned value is this empty view rather
        ' than the previous call's result.
        davPdv = New DataView()

        Try

            Dim strFecIni As String
            Dim strFecFin As String

            ' Only the date part is sent, as yyyy-MM-dd text, so any time of day in fecIni or
            ' fecFin is ignored.
            strFecIni = fecIni.ToString("yyyy-MM-dd")
            strFecFin = fecFin.ToString("yyyy-MM-dd")

            ' The connection is disposed at the end of every call, and disposing clears its
            ' connection string, so it must be assigned again before each Open.
            cnnBDPdv.ConnectionString = modstrcnnBDPdv
            cnnBDPdv.Open()

            ' a93 is compared with the text '0', so the comparison follows the column's type as
            ' SQL Server converts it.
            strPdv = "SELECT * FROM vwCtaFecVta WHERE aCli = @cliente AND a93 > '0' AND aFecVta BETWEEN '" & strFecIni & "' AND '" & strFecFin & "' ORDER BY aFol ASC;"
            dapPdv.SelectCommand = New SqlClient.SqlCommand(strPdv, cnnBDPdv)
            ' A Nothing client is sent as an empty string, so the parameter always carries a value
            ' and such a call simply matches clients stored with an empty key.
            dapPdv.SelectCommand.Parameters.AddWithValue("@cliente", If(cliente, ""))

            dasPdv = New DataSet()
            dapPdv.Fill(dasPdv, "tabPdv")

            ' Asocia la tabla contenida en 'dasPdv' con el DataTable 'datPdv'.
            datPdv = dasPdv.Tables("tabPdv")

            ' The returned view is the DefaultView of the filled table, so sorting or filtering it
            ' in the caller changes that table's default view.
            If Not dasPdv Is Nothing Then
                davPdv = New DataView()
                davPdv = dasPdv.Tables("tabPdv").DefaultView
            End If

        Catch exc As Exception
        Finally

            ' The Finally block runs on success and on failure, releasing the adapter, the DataSet
            ' and the connection in both cases.
            dapPdv.Dispose()
            dasPdv.Dispose()

            cnnBDPdv.Close()
            cnnBDPdv.Dispose()

        End Try

        Return davPdv

    End Function

    ''' <summary>
    ''' Returns a view of vwCdxFecVta rows for one aPtr value on one exact sale date, ordered by
    ''' aCve. The rows are limited to those whose aVod is not "V" and whose aSub is above zero. It
    ''' follows the same reset, fill and dispose pattern on the shared Cdx fields, but opens them
    ''' with the Pdv connection string.
    ''' </summary>
    Private Function Leer_CdxFacSemanalV2(ByVal ptr As Integer, ByVal fec As Date) As DataView

        davCdx = New DataView()

        Try

            Dim strFec As String
            strFec = fec.ToString("yyyy-MM-dd")

            cnnBDCdx.ConnectionString = modstrcnnBDPdv
            cnnBDCdx.Open()

            ' The date test is an equality on one day rather than a range, and NOT aVod = 'V'
            ' leaves out the rows marked V.
            strCdx = " SELECT * FROM vwCdxFecVta " &
                     " WHERE aPtr = " & PreparaStr(ptr) & " AND NOT aVod = " & PreparaStr("V") & " AND aSub > 0 AND aFecVta = '" & strFec & "'" &
                     " ORDER BY aCve ASC;"
            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDCdx)

            dasCdx = New DataSet()
            dapCdx.Fill(dasCdx, "tabCdx")

            ' Asocia la tabla contenida en 'dasCdx' con el DataTable 'datCdx'.
            datCdx = dasCdx.Tables("tabCdx")

            If Not dasCdx Is Nothing Then
                davCdx = New DataView()
                davCdx = dasCdx.Tables("tabCdx").DefaultView
            End If

        Catch exc As Exception
        Finally

            dapCdx.Dispose()
            dasCdx.Dispose()

            cnnBDCdx.Close()
            cnnBDCdx.Dispose()

        End Try

        Return davCdx

    End Function

    ''' <summary>
    ''' When modIvaIncluido is "1", reads the day's total of aImp for intPtr on datFechaVenta from
    ''' payments whose aPlu starts with "94" and stores it in both decAjuTotX and decDsc. Otherwise
    ''' it copies decDsc into decAjuTotX. Either way the two fields end up equal.
    ''' </summary>
    Private Sub Leer_decAjuTotXV2()

        ' Lee el ajuste total del día.

        If modIvaIncluido = "1" Then

            Dim strFec As String
            strFec = datFechaVenta.ToString("yyyy-MM-dd")

            cnnBDSum.ConnectionString = modstrcnnBDPdv
            cnnBDSum.Open()

            ' COALESCE makes the sum 0 when no row matches, so ExecuteScalar returns a number
            ' rather than DBNull. SUBSTRING(aPlu, 1, 2) tests the first two characters, so "9412"
            ' matches while "1942" does not.
            strSum = "SELECT COALESCE(SUM(aImp),0) FROM vwPagFecVta WHERE aPtr = " & PreparaStr(intPtr) &
                     " AND SUBSTRING(aPlu, 1, 2) = " & PreparaStr("94") &
                     " AND aFecVta = '" & strFec & "';"
            cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)

            ' Only the query execution is guarded here, and a failed execution leaves the
            ' adjustment at zero. A failure while opening the connection reaches the caller.
            Try
                decAjuTotX = cmdSum.ExecuteScalar()
            Catch exc As Exception
                decAjuTotX = 0D
            End Try

            ' decDsc takes the value read here, so later code that uses decDsc sees the day's
            ' adjustment total.
            decDsc = decAjuTotX

            cnnBDSum.Close()
            cnnBDSum.Dispose()

        Else
            decAjuTotX = decDsc
        End If

    End Sub

#Region "Ver funciones - Carga Factura"

    ''' <summary>
    ''' Binds a DataView to grdCardex from any thread. When called off the UI thread, Invoke runs
    ''' this same method on the grid's owning thread and waits for it to finish.
    ''' </summary>
    Private Sub ActualizarGrid(davCardex As DataView)
        If (grdCardex.InvokeRequired) Then

            grdCardex.Invoke(New Action(Of DataView)(AddressOf ActualizarGrid), davCardex)
        Else
            ' Clearing DataSource first makes the grid rebind even when the same DataView object
            ' is passed again.
            grdCardex.DataSource = Nothing
            grdCardex.DataSource = davCardex
        End If
    End Sub

    ''' <summary>
    ''' Builds one ZonaHorariaInfo per time zone installed in Windows, holding its display name,
    ''' offset text and Id. It sorts the entries by Desplazamiento and reloads cmbTimeZone with
    ''' them. The offset is BaseUtcOffset, so daylight-saving changes are not reflected.
    ''' </summary>
    Public Sub CargarZonasHorarias()
        Dim listaZonas As New List(Of ZonaHorariaInfo)()

        ' Recorremos todas las zonas que trae Windows
        For Each tz As TimeZoneInfo In TimeZoneInfo.GetSystemTimeZones()
            ' 1) Obtenemos horas y minutos
            Dim hours As Integer = tz.BaseUtcOffset.Hours
            ' The hour and minute parts of a negative offset are both negative. For example,
            ' -03:30 gives hours -3 and minutes -30.
            Dim minutes As Integer = tz.BaseUtcOffset.Minutes

            ' 2) Formateamos a “+18:00”, “-05:00”, etc.
            Dim offsetStr As String = String.Format("{0:+00;-00;+00}:{1:00}", hours, Math.Abs(minutes))

            ' 3) Agregamos a la lista
            listaZonas.Add(
    New ZonaHorariaInfo(
      tz.DisplayName,
      offsetStr,
      tz.Id
    )
  )
        Next

        ' Ordenamos por Offset en orden ascendente 
        listaZonas.Sort(Function(a, b) a.Desplazamiento.CompareTo(b.Desplazamiento))

        ' Items are cleared first, so calling the method again does not duplicate the list.
        cmbTimeZone.Items.Clear()
        ' Rellenamos el ComboBox
        For Each z As ZonaHorariaInfo In listaZonas
            cmbTimeZone.Items.Add(z)
        Next

    End Sub

#End Region

    Public Sub UpsertIntoCntPol(ByVal fecha As Date, ByVal cajero As String, ByVal metodopago As Integer, ByVal factura As Integer, ByVal serie As String, ByVal fechaventa As Date, ByVal uuid As String)

        Using connection As New SqlConnection(modstrcnnBDRFC)
            Using cmd As New SqlCommand("SET NOCOUNT ON;" & vbCrLf &
                                        "UPDATE T WITH (UPDLOCK)" & vbCrLf &
                                        "   SET T.RfcFgCaj_FechaVenta = @fechaventa" & vbCrLf &
                                        "FROM dbo.RfcFgCaj AS T" & vbCrLf &
                                        "WHERE T.RfcFgCaj_Fecha = @fecha" & vbCrLf &
                                        "  AND T.RfcFgCaj_Cajero = @cajero" & vbCrLf &
                                        "  AND T.RfcFgCaj_MetodoPago = @metodopago" & vbCrLf &
                                        "  AND T.RfcFgCaj_Factura = @factura" & vbCrLf &
                                        "  AND T.RfcFgCaj_Serie = @serie" & vbCrLf &
                                        "  AND T.RfcFgCaj_Uuid = @Uuid;" & vbCrLf &
                                        "IF @@ROWCOUNT = 0" & vbCrLf &
                                        "BEGIN" & vbCrLf &
                                        "    INSERT INTO dbo.RfcFgCaj" & vbCrLf &
                                        "    (RfcFgCaj_Fecha, RfcFgCaj_Cajero, RfcFgCaj_MetodoPago, RfcFgCaj_Factura, RfcFgCaj_Serie, RfcFgCaj_FechaVenta, RfcFgCaj_Uuid)" & vbCrLf &
                                        "    VALUES (@fecha, @cajero, @metodopago, @factura, @serie, @fechaventa, @Uuid);" & vbCrLf &
                                        "END;", connection)

                ' SET NOCOUNT ON suppresses the row-count messages but not @@ROWCOUNT, which still
                ' reflects the UPDATE when the IF runs.
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("@fecha", SqlDbType.Date).Value = fecha
                cmd.Parameters.Add("@cajero", SqlDbType.VarChar, 4).Value = cajero
                cmd.Parameters.Add("@metodopago", SqlDbType.Int).Value = metodopago
                cmd.Parameters.Add("@factura", SqlDbType.Int).Value = factura
                ' A Nothing or empty series is stored as an empty string rather than NULL. As a
                ' result, the equality test in the UPDATE can find rows that an earlier call
                ' inserted without a series, and the upsert does not add duplicates.
                cmd.Parameters.Add("@serie", SqlDbType.VarChar, 10).Value = If(String.IsNullOrEmpty(serie), String.Empty, serie)
                cmd.Parameters.Add("@fechaventa", SqlDbType.Date).Value = fechaventa
                cmd.Parameters.Add("@uuid", SqlDbType.VarChar, 40).Value = uuid

                connection.Open()
                cmd.ExecuteNonQuery()

            End Using
        End Using

    End Sub

#Region "Cargar DataTable CntMp"

    ''' <summary>
    ''' Lee los datos del pago y llena el datatable.
    ''' </summary>
    Public Function Get_DtCntMp() As DataTable

        ' The table is created outside the Try, so the caller gets a DataTable even when the read
        ' fails: an empty one, or whatever Fill loaded before the error.
        Dim dtbCntMp = New DataTable()

        Try

            Dim strSQL As String

            strSQL = "SELECT * FROM RfcCntMp ORDER BY RfcCntMp_Pag ASC;"

            'Create SQL Connection
            Using sqlConnection As New SqlConnection(modstrcnnBDRFC)
                'Create SQL Command
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandType = CommandType.Text
                    Using sdaPagos As New SqlDataAdapter(sqlCommand)

                        ' Fill opens the closed connection itself and closes it again when done.
                        sdaPagos.Fill(dtbCntMp)

                    End Using

                End Using
            End Using

        Catch ex As Exception
            ' Here mMet is compared with the text "0". The failure is also written with
            ' Grabar_Bitacoras in every mode, not only when no message box is shown.
            If mMet = "0" Then
                MsgBox("Error al leer datos RfcCntMp" & vbNewLine & vbNewLine & ex.Message)

            End If
            Grabar_Bitacoras("Error al leer datos RfcCntMp - " & ex.Message, 0)

        End Try

        Return dtbCntMp

    End Function

#End Region

#Region "Insert RfcCntFacturas"

    ''' <summary>
    ''' Returns the folio produced by the month's stored procedure, dbo.sp_Folio01Cnt through
    ''' dbo.sp_Folio12Cnt, each called with "PV". For example, mes 7 runs sp_Folio07Cnt.
    ''' </summary>
    Private Function Selecciona_FolioCnt(ByVal mes As Integer)

        Dim monFol As Integer

        monFol = 0
        '-------------------------------------------------------------------------------------
        ' Creamos la instrucción Transact-SQL
        '-------------------------------------------------------------------------------------
        Dim parAct As String

        ' This default is kept for any month outside 1 to 12, so mes 0 or 13 runs the January
        ' procedure.
        parAct = "EXEC dbo.sp_Folio01Cnt " & PreparaStr("PV")

        Select Case Val(mes)

            Case 1
                parAct = "EXEC dbo.sp_Folio01Cnt " & PreparaStr("PV")

            Case 2
                parAct = "EXEC dbo.sp_Folio02Cnt " & PreparaStr("PV")

            Case 3
                parAct = "EXEC dbo.sp_Folio03Cnt " & PreparaStr("PV")

            Case 4
                parAct = "EXEC dbo.sp_Folio04Cnt " & PreparaStr("PV")

            Case 5
                parAct = "EXEC dbo.sp_Folio05Cnt " & PreparaStr("PV")

            Case 6
                parAct = "EXEC dbo.sp_Folio06Cnt " & PreparaStr("PV")

            Case 7
                parAct = "EXEC dbo.sp_Folio07Cnt " & PreparaStr("PV")

            Case 8
                parAct = "EXEC dbo.sp_Folio08Cnt " & PreparaStr("PV")

            Case 9
                parAct = "EXEC dbo.sp_Folio09Cnt " & PreparaStr("PV")

            Case 10
                parAct = "EXEC dbo.sp_Folio10Cnt " & PreparaStr("PV")

            Case 11
                parAct = "EXEC dbo.sp_Folio11Cnt " & PreparaStr("PV")

            Case 12
                parAct = "EXEC dbo.sp_Folio12Cnt " & PreparaStr("PV")
        End Select

        Try

            ' Establecemos el origen de datos
            Using cnnContPaq As New SqlConnection(modstrcnnBDCnt & ";Connect Timeout=5")
                'Create SQL Command
                Using sqlCommand As New SqlCommand(parAct, cnnContPaq)
                    '-------------------------------------------------------------------------------------
                    'Abrimos la conexión
                    '-------------------------------------------------------------------------------------
                    cnnContPaq.Open()
                    Dim retVal As Object = sqlCommand.ExecuteScalar()
                    ' ExecuteScalar gives DBNull when the first column is NULL and Nothing when no
                    ' row comes back. Both cases leave the folio at 0.
                    If Not retVal Is DBNull.Value Then

                        Dim tmpFolMonCnt As Object
                        tmpFolMonCnt = retVal
                        If Not tmpFolMonCnt Is Nothing Then
                            monFol = CInt(tmpFolMonCnt)
                        End If

                    End If
                End Using
            End Using

        Catch ex As Exception
            '-----------------------------------------------------------------------------------------
            ' Presentamos al usuario el mensaje de error
            '-----------------------------------------------------------------------------------------
            monFol = 0
            If mMet = 0 Then
                MsgBox("" & ex.Message)
            Else

                strMsgTim = "" & ex.Message
                Grabar_ErrLog()
            End If
        End Try

        Return monFol

    End Function

    ''' <summary>
    ''' Inserts one header row into CntPol through the modstrcnnBDCnt connection and returns True
    ''' when the insert succeeds. Each optional text is trimmed, and a blank one is stored as NULL.
    ''' A fec or tc without a value is also stored as NULL.
    ''' </summary>
    Public Function InsertCntPol(ByVal clave As String, ByVal tip As String, ByVal mes As String, ByVal fol As String, ByVal fec? As Date, ByVal erp As String, ByVal banOri As String, ByVal ctaBanOri As String, ByVal banDes As String, ByVal ctaBanDes As String, ByVal rfcBenef As String, ByVal nomBenef As String, ByVal uuid As String, ByVal descPol As String, ByVal tc? As Decimal, ByVal metPag As String, ByVal nalExt As String) As Boolean

        Try
            ' IsNullOrEmpty does not reject a key made only of spaces. The key is also sent
            ' without trimming, unlike the other text fields.
            If String.IsNullOrEmpty(clave) Then
                Throw New Exception("La clave de la póliza no puede ir vacía.")
            End If

            Using connection As New SqlConnection(modstrcnnBDCnt)
                connection.Open()

                Dim query = ""
                query &= "INSERT INTO CntPol ("
                query &= "CntPol_Clave, CntPol_Tip, CntPol_Mes, CntPol_Fol, CntPol_Fec, "
                query &= "CntPol_Erp, CntPol_BanOri, CntPol_CtaBanOri, CntPol_BanDes, CntPol_CtaBanDes, "
                query &= "CntPol_RfcBenef, CntPol_NomBenef, CntPol_Uuid, CntPol_DescPol, CntPol_Tc, "
                query &= "CntPol_MetPag, CntPol_NalExt"
                query &= ") VALUES ("
                query &= "@Clave, @Tip, @Mes, @Fol, @Fec, "
                query &= "@Erp, @BanOri, @CtaBanOri, @BanDes, @CtaBanDes, "
                query &= "@RfcBenef, @NomBenef, @Uuid, @DescPol, @Tc, "
                query &= "@MetPag, @NalExt)"

                Using cmd As New SqlClient.SqlCommand(query, connection)

                    cmd.Parameters.Add("@Clave", SqlDbType.Char, 10).Value = clave
                    cmd.Parameters.Add("@Tip", SqlDbType.Char, 2).Value = DbValueStr(tip)
                    cmd.Parameters.Add("@Mes", SqlDbType.Char, 2).Value = DbValueStr(mes)
                    cmd.Parameters.Add("@Fol", SqlDbType.Char, 6).Value = DbValueStr(fol)
                    cmd.Parameters.Add("@Fec", SqlDbType.DateTime).Value = DbValueDate(fec)
                    cmd.Parameters.Add("@Erp", SqlDbType.Char, 3).Value = DbValueStr(erp)
                    cmd.Parameters.Add("@BanOri", SqlDbType.Char, 3).Value = DbValueStr(banOri)
                    cmd.Parameters.Add("@CtaBanOri", SqlDbType.Char, 20).Value = DbValueStr(ctaBanOri)
                    cmd.Parameters.Add("@BanDes", SqlDbType.Char, 3).Value = DbValueStr(banDes)
                    cmd.Parameters.Add("@CtaBanDes", SqlDbType.Char, 20).Value = DbValueStr(ctaBanDes)
                    cmd.Parameters.Add("@RfcBenef", SqlDbType.Char, 13).Value = DbValueStr(rfcBenef)
                    cmd.Parameters.Add("@NomBenef", SqlDbType.Char, 80).Value = DbValueStr(nomBenef)
                    cmd.Parameters.Add("@Uuid", SqlDbType.Char, 36).Value = DbValueStr(uuid)
                    cmd.Parameters.Add("@DescPol", SqlDbType.Char, 150).Value = DbValueStr(descPol)
                    ' The Decimal parameter is given precision 18 and scale 5 before its value, so
                    ' the exchange rate is sent with up to five decimals.
                    cmd.Parameters.Add("@Tc", SqlDbType.Decimal)
                    cmd.Parameters("@Tc").Precision = 18
                    cmd.Parameters("@Tc").Scale = 5
                    cmd.Parameters("@Tc").Value = DbValueDec(tc)
                    cmd.Parameters.Add("@MetPag", SqlDbType.Char, 2).Value = DbValueStr(metPag)
                    cmd.Parameters.Add("@NalExt", SqlDbType.Char, 1).Value = DbValueStr(nalExt)
                    cmd.ExecuteNonQuery()

                End Using

            End Using

            Return True

        Catch ex As Exception
            ' On failure the error is either shown or logged depending on mMet, and False is
            ' returned instead of the exception being passed on.
            If mMet = 0 Then
                MsgBox(ex.Message)
            Else

                strMsgTim = "" & ex.Message
                Grabar_ErrLog()
            End If
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Inserts one line into CntCdx. After the checks, either the debit or the credit must be
    ''' positive, and not both. For example, deb 100 with hab Nothing passes, deb 100 with hab 50 is
    ''' rejected, and both zero or Nothing are rejected.
    ''' </summary>
    Public Function InsertCntCdx(ByVal clave As String, ByVal cta As String,
                             ByVal nom As String, ByVal des As String, ByVal ref As String,
                             ByVal deb? As Decimal, ByVal hab? As Decimal, ByVal uuid As String,
                             ByVal rfc As String, ByVal tc? As Decimal) As Boolean

        Try

            ' Missing amounts are treated as zero only for these checks. The values written later
            ' come from the original nullable arguments, so Nothing is stored as NULL and an
            ' explicit 0 as 0.
            Dim d As Decimal = If(deb.HasValue, deb.Value, 0D)
            Dim h As Decimal = If(hab.HasValue, hab.Value, 0D)

            If d > 0 AndAlso h > 0 Then
                Throw New Exception("No puedes tener Deb y Hab con valor al mismo tiempo.")
            End If

            If d <= 0 AndAlso h <= 0 Then
                Throw New Exception("Debes capturar un valor en Deb o en Hab.")
            End If

            If String.IsNullOrEmpty(clave) Then
                Throw New Exception("La clave de la póliza no puede ir vacía.")
            End If

            Using connection As New SqlConnection(modstrcnnBDCnt)
                connection.Open()

                Dim query = ""
                query &= "INSERT INTO CntCdx ("
                query &= "CntCdx_Clave, CntCdx_Cta, CntCdx_Nom, CntCdx_Des, CntCdx_Ref, "
                query &= "CntCdx_Deb, CntCdx_Hab, CntCdx_Uuid, CntCdx_Rfc, CntCdx_Tc"
                query &= ") VALUES ("
                query &= "@Clave, @Cta, @Nom, @Des, @Ref, "
                query &= "@Deb, @Hab, @Uuid, @Rfc, @Tc)"

                Using cmd As New SqlClient.SqlCommand(query, connection)

                    cmd.Parameters.Add("@Clave", SqlDbType.Char, 10).Value = DbValueStr(clave)
                    cmd.Parameters.Add("@Cta", SqlDbType.Char, 19).Value = DbValueStr(cta)
                    cmd.Parameters.Add("@Nom", SqlDbType.Char, 100).Value = DbValueStr(nom)
                    cmd.Parameters.Add("@Des", SqlDbType.Char, 150).Value = DbValueStr(des)
                    ' The reference does not go through DbValueStr. It is not trimmed, and an
                    ' empty string is stored as empty rather than NULL; only Nothing becomes NULL.
                    cmd.Parameters.Add("@Ref", SqlDbType.Char, 8).Value = If(ref Is Nothing, DBNull.Value, CType(ref, Object))
                    ' Parameters.Add returns the new parameter, so its precision can be set on the
                    ' same line before the scale and the value.
                    cmd.Parameters.Add("@Deb", SqlDbType.Decimal).Precision = 18
                    cmd.Parameters("@Deb").Scale = 2
                    cmd.Parameters("@Deb").Value = DbValueDec(deb)
                    cmd.Parameters.Add("@Hab", SqlDbType.Decimal).Precision = 18
                    cmd.Parameters("@Hab").Scale = 2
                    cmd.Parameters("@Hab").Value = DbValueDec(hab)
                    cmd.Parameters.Add("@Uuid", SqlDbType.Char, 36).Value = DbValueStr(uuid)
                    cmd.Parameters.Add("@Rfc", SqlDbType.Char, 20).Value = DbValueStr(rfc)
                    cmd.Parameters.Add("@Tc", SqlDbType.Decimal).Precision = 18
                    cmd.Parameters("@Tc").Scale = 5
                    cmd.Parameters("@Tc").Value = DbValueDec(tc)

                    cmd.ExecuteNonQuery()

                End Using

            End Using

            Return True

        Catch ex As Exception
            If mMet = 0 Then
                MsgBox(ex.Message)
            Else

                strMsgTim = "" & ex.Message
                Grabar_ErrLog()
            End If
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Links an invoice number and series to an entry key and its date in RfcCntFacturas, in the
    ''' RFC database. The invoice must be positive and the entry key non-empty. The series is
    ''' trimmed, with blank stored as NULL, and a sta without a value is stored as NULL.
    ''' </summary>
    Public Function InsertRfcCntFacturas(ByVal factura As Integer, ByVal serie As String, ByVal fecFactura As Date, ByVal pol As String, ByVal fecPol As Date, ByVal sta? As Integer) As Boolean

        Try

            If factura <= 0 Then
                Throw New Exception("Factura inválida.")
            End If

            If String.IsNullOrEmpty(pol) Then
                Throw New Exception("La póliza no puede ir vacía.")
            End If

            Using connection As New SqlConnection(modstrcnnBDRFC)
                connection.Open()

                Dim query = ""
                query &= "INSERT INTO RfcCntFacturas ("
                query &= "RfcCntFacturas_Factura, RfcCntFacturas_Serie, RfcCntFacturas_FecFactura, "
                query &= "RfcCntFacturas_Pol, RfcCntFacturas_FecPol, RfcCntFacturas_Sta"
                query &= ") VALUES ("
                query &= "@Factura, @Serie, @FecFactura, @Pol, @FecPol, @Sta)"

                Using cmd As New SqlClient.SqlCommand(query, connection)

                    cmd.Parameters.Add("@Factura", SqlDbType.Int).Value = factura
                    cmd.Parameters.Add("@Serie", SqlDbType.VarChar, 50).Value = DbValueStr(serie)
                    cmd.Parameters.Add("@FecFactura", SqlDbType.DateTime).Value = fecFactura
                    ' The entry key is sent exactly as given, without trimming.
                    cmd.Parameters.Add("@Pol", SqlDbType.VarChar, 50).Value = pol
                    cmd.Parameters.Add("@FecPol", SqlDbType.DateTime).Value = fecPol
                    cmd.Parameters.Add("@Sta", SqlDbType.Int).Value = DbValueInt(sta)
                    cmd.ExecuteNonQuery()

                End Using

            End Using

            Return True

        Catch ex As Exception
            If mMet = 0 Then
                MsgBox(ex.Message)
            Else

                strMsgTim = "" & ex.Message
                Grabar_ErrLog()
            End If
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Adds a line to the list with both amounts rounded to cents by R2. The line is skipped when
    ''' both rounded amounts are zero, so a charge of 0.004 with no credit rounds to 0.00 and is not
    ''' added.
    ''' </summary>
    Private Sub AgregarMovimiento(ByRef lista As List(Of MovimientoContable), ByVal cuenta As String, ByVal nombre As String, ByVal descripcion As String, ByVal referencia As String, ByVal cargo As Decimal, ByVal abono As Decimal)
        Dim item As New MovimientoContable
        item.Cuenta = cuenta
        item.Nombre = nombre
        item.Descripcion = descripcion
        item.Referencia = referencia
        item.Cargo = R2(cargo)
        item.Abono = R2(abono)

        If item.Cargo <> 0D OrElse item.Abono <> 0D Then
            lista.Add(item)
        End If
    End Sub

    ''' <summary>
    ''' Adds up the already-rounded charges and rounds the total again. For example, 10.10 plus 5.25
    ''' gives 15.35, and an empty list gives 0.
    ''' </summary>
    Private Function SumarCargos(ByVal lista As List(Of MovimientoContable)) As Decimal
        Dim total As Decimal = 0D
        Dim i As Integer
        For i = 0 To lista.Count - 1
            total += lista(i).Cargo
        Next
        Return R2(total)
    End Function

    Private Function SumarAbonos(ByVal lista As List(Of MovimientoContable)) As Decimal
        Dim total As Decimal = 0D
        Dim i As Integer
        For i = 0 To lista.Count - 1
            total += lista(i).Abono
        Next
        Return R2(total)
    End Function

    ''' <summary>
    ''' Balances the list by adding the whole difference to the last line, scanning from the end,
    ''' that has a positive amount on the smaller side. It returns a text describing what was done.
    ''' For example, charges of 100.00 against credits of 99.98 raise the last positive credit by
    ''' 0.02 and return "...Tipo=ABONO, Monto=0.02". Any difference is applied, however large.
    ''' </summary>
    Private Function AjustarLadoMenor(ByRef lista As List(Of MovimientoContable)) As String
        Dim totalCargos As Decimal = SumarCargos(lista)
        Dim totalAbonos As Decimal = SumarAbonos(lista)
        Dim diferencia As Decimal = R2(Math.Abs(totalCargos - totalAbonos))

        ' Totals that are already equal leave the list untouched.
        If diferencia = 0D Then
            Return "SIN AJUSTE"
        End If

        Dim i As Integer

        If totalCargos > totalAbonos Then
            For i = lista.Count - 1 To 0 Step -1
                If lista(i).Abono > 0D Then
                    lista(i).Abono = R2(lista(i).Abono + diferencia)
                    Return "AJUSTE: Cuenta=" & lista(i).Cuenta & ", Nombre=" & lista(i).Nombre & ", Tipo=ABONO, Monto=" & diferencia.ToString("0.00")
                End If
            Next
        ElseIf totalAbonos > totalCargos Then
            For i = lista.Count - 1 To 0 Step -1
                If lista(i).Cargo > 0D Then
                    lista(i).Cargo = R2(lista(i).Cargo + diferencia)
                    Return "AJUSTE: Cuenta=" & lista(i).Cuenta & ", Nombre=" & lista(i).Nombre & ", Tipo=CARGO, Monto=" & diferencia.ToString("0.00")
                End If
            Next
        End If

        ' Reached when the smaller side has no positive line to adjust; the list is left
        ' unchanged.
        Return "NO SE ENCONTRO PARTIDA PARA AJUSTE"
    End Function

    ''' <summary>
    ''' Converts Nothing, an empty string or a string of only spaces to DBNull, and otherwise
    ''' returns the trimmed text. For example, "  AB " becomes "AB".
    ''' </summary>
    Private Function DbValueStr(ByVal valor As String) As Object
        If valor Is Nothing Then
            Return DBNull.Value
        End If
        valor = valor.Trim()
        If valor = "" Then
            Return DBNull.Value
        End If
        Return valor
    End Function

    ''' <summary>
    ''' A Date? without a value becomes DBNull, so the column receives NULL rather than a default
    ''' date.
    ''' </summary>
    Private Function DbValueDate(ByVal valor As Date?) As Object
        If valor.HasValue Then
            Return valor.Value
        End If
        Return DBNull.Value
    End Function

    ''' <summary>
    ''' Same as for dates: a missing decimal becomes DBNull, while an explicit 0 is passed as 0.
    ''' </summary>
    Private Function DbValueDec(ByVal valor As Decimal?) As Object
        If valor.HasValue Then
            Return valor.Value
        End If
        Return DBNull.Value
    End Function

    ''' <summary>
    ''' A missing integer becomes DBNull, so the status column receives NULL.
    ''' </summary>
    Private Function DbValueInt(ByVal valor As Integer?) As Object
        If valor.HasValue Then
            Return valor.Value
        End If
        Return DBNull.Value
    End Function

#End Region

#Region "Ejemplos para sustituir inserts"

    ''' <summary>
    ''' Rounds to cents with halves going away from zero, so 2.345 becomes 2.35 and -2.345 becomes
    ''' -2.35. The default banker's rounding would give 2.34 and -2.34.
    ''' </summary>
    Private Function R2(ByVal valor As Decimal) As Decimal
        Return Math.Round(valor, 2, MidpointRounding.AwayFromZero)
    End Function

#End Region

End Class
