' Loads client, product-key and SKU lookup tables from the RFC database into dictionaries, saves a
' client's credit-range settings, links tickets to an invoice folio, and turns the sale lines of
' one account into grid rows with tax-adjusted amounts. Registrar_Cta copies each row of davCdx
' into shared form fields (strPluX, decUniX, decExtX and the rest), and Registra_EnGrid then
' consumes them, so those fields must be set before it is called for each row. The Carga_ loaders
' refill idxCli, idxRfcPlu and idxRfcSku through BuildIndex. When mRangoFechasCli is anything
' other than "00000", the client loaders narrow to that single client. A double-click on PicCfd,
' gated by an access key and a date-range dialog, repoints the sales paths and starts the weekly
' process.
Option Strict Off
Imports System.Data.SqlClient
Imports System.Math
Imports ZXing
Imports ZXing.QrCode
Imports System.Drawing.Imaging
Imports SF_ConectorWS_TypeLib

Partial Public Class frmKio_Web
    Inherits Form


    ''' <summary>
    ''' Opens three shared connections that the lookup helpers called inside the loop rely on.
    ''' Finally closes and disposes all three whether the loop completes or throws. There is no
    ''' Catch here, so an error propagates to the caller once the connections are released.
    ''' </summary>
    Private Sub Registrar_Cta(ByVal cli As String)
        Try
        cnnBDRFCiva.ConnectionString = modstrcnnBDRFC
        cnnBDRFCiva.Open()

        cnnBDIeps.ConnectionString = modstrcnnBDPdv
        cnnBDIeps.Open()

        cnnBDIva.ConnectionString = modstrcnnBDPdv
        cnnBDIva.Open()
        ' Takes a copy of decTotal into decTotTkt before the adjustment read and the line loop
        ' run.
        decTotTkt = decTotal
        'Leer solo una vez por cuenta... se enviaron todos los PLUS y no el impuesto total
        If bolUseBdPdvVentas Then
            Leer_decAjuTotXV2()
        Else
            Leer_decAjuTotX()
        End If
        ' Each field is read in its own Try, so a missing or unconvertible column only defaults
        ' that one value (empty text, zero, "0") and the row is still processed. aCve below is
        ' read unguarded, so a failure there ends the whole method.
        For m As Integer = 0 To davCdx.Count - 1
            Try
                strPluX = davCdx(m).Item("aPlu")
            Catch ex As Exception
                strPluX = ""
            End Try
            Try
                strDesX = davCdx(m).Item("aNomPluL")
            Catch ex As Exception
                strDesX = ""
            End Try
            Try
                decCanX = davCdx(m).Item("aCan")
            Catch ex As Exception
                decCanX = 0
            End Try
            Try
                decUniX = davCdx(m).Item("aUni")
            Catch ex As Exception
                decUniX = 0
            End Try
            Try
                decExtX = davCdx(m).Item("aSub")
            Catch ex As Exception
                decExtX = 0
            End Try
            ' decExtXX keeps the subtotal exactly as read, before decExtX may be recomputed from
            ' quantity and unit price further down.
            decExtXX = decExtX
            strUniX = "PZA"
            Try
                strTabIva = davCdx(m).Item("aTabIva")
            Catch ex As Exception
                strTabIva = "0"
            End Try
            Try
                strSkuX = davCdx(m).Item("aSku").Trim
            Catch ex As Exception
                strSkuX = ""
            End Try
            Dim keyCveX As Integer
            keyCveX = davCdx(m).Item("aCve")

            If strSkuX = "7501055304745" Then
                strSkuX = strSkuX
            End If

            ' The IEPS table code defaults to "00" and is only looked up for SKU lines when tax is
            ' included. It is taken as two characters from position 99 of strVecSku after
            ' Leer_TabIesp runs. Mid returns empty text rather than throwing when the string is
            ' shorter than that.
            strTabIeps = "00"
            If modIvaIncluido = "1" Then
                If strSkuX <> "" Then
                    Leer_TabIesp(keyCveX)
                    Try
                        strTabIeps = Mid(strVecSku, 99, 2)
                    Catch ex As Exception
                        strTabIeps = "00"
                    End Try

                    ' For SKU lines the IVA and IEPS rates come from lookups keyed by keyCveX. PLU
                    ' lines, and every line when tax is not included, use the module default
                    ' modDecPorIva.
                    Leer_PorcIvaPdv(keyCveX)
                    Leer_PorcIepsPdv(keyCveX)
                Else
                    decPorcIva = modDecPorIva
                End If

            Else
                decPorcIva = modDecPorIva
            End If

            If modIvaIncluido = "1" Then
                ' Leer_Iva runs, keyed by this line's strTabIva, only when position 58 of mVecRfc
                ' holds "1".
                If Mid(mVecRfc, 58, 1) = "1" Then
                    strClaveIva = strTabIva
                    Leer_Iva()
                End If
                ' Only PLU lines have tax backed out of the unit price. For example, decUniX 116
                ' with decPorcIva 16 gives 116 / 1.16 = 100.000000, and with decCanX 3 the
                ' extended amount below becomes 300. SKU lines keep their unit price, but decExtX
                ' is still recomputed as quantity times unit, replacing the aSub value.
                If strSkuX = "" Then
                    decUniX = Round(decUniX / (1 + (decPorcIva / 100)), 6) 'Reversa iva para PLUs 
                End If

                decExtX = Round(decCanX * decUniX, 6)
            End If

            ' Lines whose extended amount is zero or negative are never registered. The header
            ' fields come from davPdv at index intM, which this loop does not change, so every
            ' line of the account shares the same date, account, location and folio.
            If decExtX > 0 Then
                fecX = davPdv(intM).Item("aFec")
                ctaX = davPdv(intM).Item("aCta")
                locX = davPdv(intM).Item("aLoc")
                folX = davPdv(intM).Item("aFol")
                Registra_EnGrid(True, cli, ctaX, fecX, locX, folX)
            End If
        Next m
        Finally
        cnnBDIva.Close()
        cnnBDIva.Dispose()

        cnnBDIeps.Close()
        cnnBDIeps.Dispose()

        cnnBDRFCiva.Close()
        cnnBDRFCiva.Dispose()
        End Try
    End Sub
    Sub Carga_DatosClientes()
        Try
            Dim sql As String
            sql = "SELECT * FROM RfcClientes WHERE SUBSTRING(RfcClientes_Grupo,1,1) = '1' ORDER BY RfcClientes_Cli ASC "
            If mRangoFechasCli <> "00000" Then
                sql = "SELECT * FROM RfcClientes WHERE SUBSTRING(RfcClientes_Grupo,1,1) = '1' AND RfcClientes_Cli = @cli ORDER BY RfcClientes_Cli ASC "
            End If
            Dim _dt = New System.Data.DataTable
            Using sqlConnection As New System.Data.SqlClient.SqlConnection(modstrcnnBDRFC)
                Using sqlCommand As New System.Data.SqlClient.SqlCommand(sql, sqlConnection)
                    sqlCommand.CommandType = CommandType.Text
                    If mRangoFechasCli <> "00000" Then
                        ' Binds empty text instead of Nothing, because a parameter whose value is
                        ' Nothing is sent without a value.
                        sqlCommand.Parameters.AddWithValue("@cli", If(mRangoFechasCli, String.Empty))
                    End If
                    Using sqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(_dt)
                    End Using
                End Using
            End Using
            ' The key is the first column of SELECT *, converted to text.
            idxCli = BuildIndex(_dt, 0)
        Catch ex As Exception
            ' Errors are shown in a message box only when mMet is 0. In every case they are
            ' written to the error log.
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1

            End Select
            strMsgLog = "Carga_DatosClientes - " & ex.Message
            Grabar_ErrLog()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the client table and also indexes it into idxCli. The LEFT JOIN keeps clients that
    ''' have no credit-range row: dias, ultimaFactura and ultimoFolio come back null, dow falls back
    ''' to the second character of the group code, and frecuencia falls back to 0. If anything
    ''' fails, the caller receives whatever the table holds, possibly empty, and idxCli is left
    ''' unchanged.
    ''' </summary>
    Function Carga_DatosClientesV2() As DataTable
        Dim _dt = New System.Data.DataTable
        Try
            Dim sql As String
            sql = "SELECT * FROM RfcClientesCredRango WHERE SUBSTRING(RfcClientes_Grupo,1,1) = '1' ORDER BY RfcClientes_Cli ASC "
            sql = " SELECT    RfcClientes.RfcClientes_Cli AS cli,    RfcClientes.RfcClientes_ClaveRfc AS claveRfc,    RfcClientesCredRango.RfcClientesCredRango_Dias AS dias,    COALESCE(RfcClientesCredRango.RfcClientesCredRango_DoW, SUBSTRING ( RfcClientes.RfcClientes_Grupo, 2, 1 )) AS dow,    COALESCE(RfcClientesCredRango.RfcClientesCredRango_Frecuencia, 0) AS frecuencia,    RfcClientesCredRango.RfcClientesCredRango_UltimaFactura AS ultimaFactura,    RfcClientesCredRango.RfcClientesCredRango_UltimoFolio AS ultimoFolio,    RfcClientes.RfcClientes_Nombre AS nombre   FROM    RfcClientes    LEFT JOIN RfcClientesCredRango ON RfcClientesCredRango.RfcClientesCredRango_Cli = RfcClientes.RfcClientes_Cli  WHERE    SUBSTRING ( RfcClientes.RfcClientes_Grupo, 1, 1 ) = '1'  ORDER BY    cli ASC;"

            If mRangoFechasCli <> "00000" Then
                sql = "SELECT * FROM RfcClientes WHERE SUBSTRING(RfcClientes_Grupo,1,1) = '1' AND RfcClientes_Cli = @cli ORDER BY RfcClientes_Cli ASC "
                sql = " SELECT    RfcClientes.RfcClientes_Cli AS cli,    RfcClientes.RfcClientes_ClaveRfc AS claveRfc,    RfcClientesCredRango.RfcClientesCredRango_Dias AS dias,    COALESCE(RfcClientesCredRango.RfcClientesCredRango_DoW, SUBSTRING ( RfcClientes.RfcClientes_Grupo, 2, 1 )) AS dow,    COALESCE(RfcClientesCredRango.RfcClientesCredRango_Frecuencia, 0) AS frecuencia,    RfcClientesCredRango.RfcClientesCredRango_UltimaFactura AS ultimaFactura,    RfcClientesCredRango.RfcClientesCredRango_UltimoFolio AS ultimoFolio,    RfcClientes.RfcClientes_Nombre AS nombre   FROM    RfcClientes    LEFT JOIN RfcClientesCredRango ON RfcClientesCredRango.RfcClientesCredRango_Cli = RfcClientes.RfcClientes_Cli  WHERE    SUBSTRING ( RfcClientes.RfcClientes_Grupo, 1, 1 ) = '1' AND RfcClientes_Cli = @cli ORDER BY    cli ASC;"
            End If

            Using sqlConnection As New System.Data.SqlClient.SqlConnection(modstrcnnBDRFC)
                Using sqlCommand As New System.Data.SqlClient.SqlCommand(sql, sqlConnection)
                    sqlCommand.CommandType = CommandType.Text
                    If mRangoFechasCli <> "00000" Then
                        sqlCommand.Parameters.AddWithValue("@cli", If(mRangoFechasCli, String.Empty))
                    End If
                    Using sqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(_dt)
                    End Using
                End Using
            End Using
            idxCli = BuildIndex(_dt, 0)
        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1

            End Select
            strMsgLog = "Carga_DatosClientesV2 - " & ex.Message
            Grabar_ErrLog()
        End Try
        Return _dt
    End Function
    ''' <summary>
    ''' Upserts one RfcClientesCredRango row keyed by client. MERGE updates the other six columns
    ''' when the client already has a row and inserts all seven otherwise. The result is True only
    ''' when ExecuteNonQuery finishes without throwing; any error logs and returns False.
    ''' </summary>
    Function Guarda_DatosClientesV2(datoscli As DatosClienteCredito) As Boolean
        Dim _bRes As Boolean = False
        Try
            Dim sql As String
            sql = "MERGE INTO [RfcClientesCredRango] AS Target " &
                    "USING (VALUES (@RfcClientesCredRango_Cli, @RfcClientesCredRango_ClaveRfc, @RfcClientesCredRango_Dias, @RfcClientesCredRango_DoW, @RfcClientesCredRango_Frecuencia, @RfcClientesCredRango_UltimaFactura, @RfcClientesCredRango_UltimoFolio)) " &
                    "AS Source (RfcClientesCredRango_Cli, RfcClientesCredRango_ClaveRfc, RfcClientesCredRango_Dias, RfcClientesCredRango_DoW, RfcClientesCredRango_Frecuencia, RfcClientesCredRango_UltimaFactura, RfcClientesCredRango_UltimoFolio) " &
                    "ON Target.RfcClientesCredRango_Cli = Source.RfcClientesCredRango_Cli " &
                    "WHEN MATCHED THEN " &
                    "UPDATE SET Target.RfcClientesCredRango_ClaveRfc = Source.RfcClientesCredRango_ClaveRfc, " &
                    "Target.RfcClientesCredRango_Dias = Source.RfcClientesCredRango_Dias, " &
                    "Target.RfcClientesCredRango_DoW = Source.RfcClientesCredRango_DoW, " &
                    "Target.RfcClientesCredRango_Frecuencia = Source.RfcClientesCredRango_Frecuencia, " &
                    "Target.RfcClientesCredRango_UltimaFactura = Source.RfcClientesCredRango_UltimaFactura, " &
                    "Target.RfcClientesCredRango_UltimoFolio = Source.RfcClientesCredRango_UltimoFolio " &
                    "WHEN NOT MATCHED THEN " &
                    "INSERT(RfcClientesCredRango_Cli, " &
                    "RfcClientesCredRango_ClaveRfc, " &
                    "RfcClientesCredRango_Dias, " &
                    "RfcClientesCredRango_DoW, " &
                    "RfcClientesCredRango_Frecuencia, " &
                    "RfcClientesCredRango_UltimaFactura, " &
                    "RfcClientesCredRango_UltimoFolio) " &
                    "VALUES (Source.RfcClientesCredRango_Cli, " &
                    "Source.RfcClientesCredRango_ClaveRfc, " &
                    "Source.RfcClientesCredRango_Dias, " &
                    "Source.RfcClientesCredRango_DoW, " &
                    "Source.RfcClientesCredRango_Frecuencia, " &
                    "Source.RfcClientesCredRango_UltimaFactura, " &
                    "Source.RfcClientesCredRango_UltimoFolio); "

            Using sqlConnection As New System.Data.SqlClient.SqlConnection(modstrcnnBDRFC)
                Using sqlCommand As New System.Data.SqlClient.SqlCommand(sql, sqlConnection)
                    sqlCommand.Parameters.AddWithValue("@RfcClientesCredRango_Cli", datoscli.Cli)
                    sqlCommand.Parameters.AddWithValue("@RfcClientesCredRango_ClaveRfc", datoscli.ClaveRfc)
                    sqlCommand.Parameters.AddWithValue("@RfcClientesCredRango_Dias", datoscli.Dias)
                    sqlCommand.Parameters.AddWithValue("@RfcClientesCredRango_DoW", datoscli.DoW)
                    sqlCommand.Parameters.AddWithValue("@RfcClientesCredRango_Frecuencia", datoscli.Frecuencia)
                    sqlCommand.Parameters.AddWithValue("@RfcClientesCredRango_UltimaFactura", datoscli.UltimaFactura)
                    sqlCommand.Parameters.AddWithValue("@RfcClientesCredRango_UltimoFolio", datoscli.UltimoFolio)
                    ' The connection is opened only after every parameter is bound, and the Using
                    ' blocks close it even when the statement fails.
                    sqlConnection.Open()
                    sqlCommand.ExecuteNonQuery()
                End Using
            End Using
            _bRes = True
        Catch ex As Exception
            _bRes = False
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1

            End Select
            strMsgLog = "Guarda_DatosClientesV2 - " & ex.Message
            Grabar_ErrLog()
        End Try
        Return _bRes
    End Function
    ''' <summary>
    ''' idxRfcPlu maps the trimmed RfcPlu_Cve to a row of five unnamed columns: key, description,
    ''' SAT key, SAT unit and tax table, in that order. Callers must read by index and look up with
    ''' trimmed text.
    ''' </summary>
    Sub Carga_DatosRfcPlu()
        Try
            Dim sql As String
            sql = "SELECT RTRIM(RfcPlu_Cve), RTRIM(RfcPlu_Des), RTRIM(RfcPlu_CveSat), RTRIM(RfcPlu_UniSat), RfcPlu_TabIva FROM RfcPlu ORDER BY RfcPlu_Cve ASC;"
            Dim _dt = New System.Data.DataTable
            Using sqlConnection As New System.Data.SqlClient.SqlConnection(modstrcnnBDRFC)
                Using sqlCommand As New System.Data.SqlClient.SqlCommand(sql, sqlConnection)
                    sqlCommand.CommandType = CommandType.Text
                    Using sqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(_dt)
                    End Using
                End Using
            End Using
            idxRfcPlu = BuildIndex(_dt, 0)
        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1

            End Select
            strMsgLog = "Carga_DatosRfcPlu - " & ex.Message
            Grabar_ErrLog()
        End Try
    End Sub
    ''' <summary>
    ''' Builds idxRfcSku with the same five-column shape and trimming as the PLU index, but from
    ''' RfcSku.
    ''' </summary>
    Sub Carga_DatosRfcSku()
        Try
            Dim sql As String
            sql = "SELECT RTRIM(RfcSku_Cve), RTRIM(RfcSku_Des), RTRIM(RfcSku_CveSat), RTRIM(RfcSku_UniSat), RfcSku_TabIva FROM RfcSku ORDER BY RfcSku_Cve ASC;"
            Dim _dt = New System.Data.DataTable
            Using sqlConnection As New System.Data.SqlClient.SqlConnection(modstrcnnBDRFC)
                Using sqlCommand As New System.Data.SqlClient.SqlCommand(sql, sqlConnection)
                    sqlCommand.CommandType = CommandType.Text
                    Using sqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(_dt)
                    End Using
                End Using
            End Using
            idxRfcSku = BuildIndex(_dt, 0)
        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1

            End Select
            strMsgLog = "Carga_DatosRfcSku - " & ex.Message
            Grabar_ErrLog()
        End Try
    End Sub
    ''' <summary>
    ''' Links every ticket folio in lstFols to invoice folio facFol at location loc by bulk copying
    ''' into RfcTkt. An empty list writes nothing. Errors are added to lstFacSemMsg and logged but
    ''' not rethrown, so the caller cannot tell that the insert failed.
    ''' </summary>
    Sub MarcarTkt(lstFols As List(Of Integer), loc As Integer, facFol As Integer)
        Try
            Dim dt As DataTable = New DataTable()
            dt.Columns.Add("RfcTkt_Tkt", GetType(Integer))
            dt.Columns.Add("RfcTkt_Loc", GetType(Integer))
            dt.Columns.Add("RfcTkt_Fac", GetType(Integer))
            dt.Columns.Add("RfcTkt_Suc", GetType(String))

            For Each tkt In lstFols
                dt.Rows.Add(tkt, loc, facFol, mStrRfcSuc)
            Next

            Using _cn As New SqlConnection(modstrcnnBDRFC)
                _cn.Open()
                Using bulkCopy = New SqlBulkCopy(_cn)
                    bulkCopy.DestinationTableName = "RfcTkt"

                    ' mapping
                    bulkCopy.ColumnMappings.Add("RfcTkt_Tkt", "RfcTkt_Tkt")
                    bulkCopy.ColumnMappings.Add("RfcTkt_Loc", "RfcTkt_Loc")
                    bulkCopy.ColumnMappings.Add("RfcTkt_Fac", "RfcTkt_Fac")
                    ' The branch code is always put in the staging table but is only mapped when
                    ' mBolCedisRfc is True. Once explicit mappings exist, unmapped source columns
                    ' are ignored, so otherwise RfcTkt_Suc is left to the table's default.
                    If mBolCedisRfc = True Then
                        bulkCopy.ColumnMappings.Add("RfcTkt_Suc", "RfcTkt_Suc")
                    End If

                    bulkCopy.WriteToServer(dt)
                End Using
            End Using
        Catch ex As Exception
            strMsgLog = "Error en bulkInsert Tkt - " & ex.Message
            lstFacSemMsg.Add(strMsgLog)
            Grabar_ErrLog()
        End Try
    End Sub
    ' Genera estructura de diccionario optimizada 
    Function BuildIndex(ByVal table As DataTable, ByVal keyColumnIndex As Integer) As Dictionary(Of String, DataRow)
        ' Capacity is preset to the row count. Assigning through the indexer means a duplicate key
        ' overwrites the earlier entry, so the last row wins; for example, rows 3 and 7 both keyed
        ' "A01" leave row 7. Keys are converted to String implicitly under Option Strict Off, so a
        ' DBNull key throws, and lookups compare case-sensitively.
        Dim result As Dictionary(Of String, DataRow) = New Dictionary(Of String, DataRow)(table.Rows.Count)
        For Each row As DataRow In table.Rows
            result(row(keyColumnIndex)) = row
        Next row
        Return result
    End Function
    ''' <summary>
    ''' Stops tmrPicCfd, then ignores the click while BGWFacSem is still running. The typed key is
    ''' lower-cased before comparing, so the check is case-insensitive.
    ''' </summary>
    Private Sub PicCfd_DoubleClick(sender As Object, e As EventArgs) Handles PicCfd.DoubleClick
        tmrPicCfd.Stop()
        If BGWFacSem.IsBusy Then
            Exit Sub
        End If
        strPsw = InputBox("", "Clave de acceso para facturacion cxc...")
        If strPsw.ToLower = "ss2024" Then
            ' Both flags are reset before the modal dialog opens. The weekly process starts only
            ' if mRangoFechaSem is True once the dialog closes.
            mRangoFechaSem = False
            mRangoFechasCli = String.Empty
            Dim rango As New frmKio_RangoFechas
            rango.ShowDialog()
            If mRangoFechaSem = True Then
                ' Paths are rebuilt on the current directory's drive: Mid(CurDir, 1, 2) takes the
                ' letter and colon, so "D:" gives "D:\SierraBDBak\Pdv". The variables ending in 2
                ' hold the same locations in forward-slash form without a drive.
                modPathVenta = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
                modPathVenta2 = "/SierraBDBak/Pdv"
                modPathVentaStd = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
                modPathVentaStd2 = "/SierraBDBak/Pdv"
                modPathVentaRes = Mid(CurDir, 1, 2) & "\BDrive\ZBack2\ZBack"
                modPathVentaRes2 = "/BDrive/ZBack2/ZBack" 'SERVER2

                IniciaProceso_semanal()
            End If
        Else
            ' A wrong key is reported only when mMet is not 1.
            If mMet <> 1 Then
                MessageBox.Show("Contraseña inválida", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub
End Class
