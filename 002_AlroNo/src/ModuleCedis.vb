Imports System.Data.SqlClient
Imports System.Management
Imports System.Text
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports AlroNo.ModuleBitacorasLogger
Imports AlroNo.ModuleFacturaGlobal

Module ModuleCedis

    Public lstFacGlobMsg As New List(Of String)
    Public mStrRfcSuc As String
    Public mPathCfdCedis As String
    Public mPathCfdReCedis As String
    Public mPathPdfCedis As String
    Public mPathPdfReCedis As String
    ''' <summary>
    ''' Set by LeerSerieDeSucursal. GrabaActualizaSerieSucursal uses it as the fallback description
    ''' when its optional argument is empty, so reading a branch before saving it keeps the stored
    ''' description.
    ''' </summary>
    Public mStrRfcSucDescripcion As String
    ''' <summary>
    ''' Set by LeerSerieDeSucursal. GrabaActualizaSerieSucursal uses it as the fallback PDV instance
    ''' when its optional argument is empty.
    ''' </summary>
    Public mStrRfcSucInstanciaPdv As String
    Public mStrCliPubGen As String
    Public mBolCedisRfc As Boolean

    Public mSucTmp As String
    Public mFeSerTmp As String
    Public mStrRfcSucTmp As String
    Public strSvrTmp As String
    Public mInstPdvTmp As String
    Public mSvrRedTmp As String
    Public mBolTmp As Boolean
    Public strMsgLog As String
    Public mStrInstPdv As String
    Public mZonaHoraria As Integer

#Region "ModFactGasta"
    Public mCxCTip As String
    Public mCxCTipDes As String
    Public mCxCTipNat As String
    Public mBolRemoteRfc As Boolean
#End Region

#Region "adding Serie en variables con ser"

    ' Agregado 17/Oct/2024  
    ' Devuelve los datos de la sucursal (sucursal, serie, descripcion e instancia PDV)

    Public Function LeerSerieDeSucursal(ByVal suc As String) As DatosSucursal

        ' Every field starts as an empty string, so a NULL column, a missing row or a failed query
        ' yields "" rather than Nothing in the returned DatosSucursal.
        Dim retSucursal As String = String.Empty
        Dim retSerie As String = String.Empty
        Dim retDescripcion As String = String.Empty
        Dim retInstanciaPdv As String = String.Empty
        Dim datosSucursales As New DatosSucursal()

        Try

            ' The insert-if-missing and the read share one connection and one transaction, so the
            ' SELECT sees the row that step 1 guarantees. A side effect is that reading an unknown
            ' branch commits a new RfcSucSer row that holds only the key, with NULL series,
            ' description and PDV instance.
            Using cnn As New SqlClient.SqlConnection(modstrcnnBDRFC)

                cnn.Open()

                Using cmd As New SqlCommand()

                    cmd.Connection = cnn

                    Using tran As SqlTransaction = cnn.BeginTransaction()

                        cmd.Transaction = tran

                        ' Paso 1, Verificamos que existe el registro, si no hay registro agregamos uno nuevo
                        cmd.CommandText = _
            "IF NOT EXISTS (SELECT 1 FROM RfcSucSer WHERE RfcSucSer_Cve = @suc) " & _
            "BEGIN INSERT INTO RfcSucSer (RfcSucSer_Cve) VALUES (@suc) END"
                        ' The parameter is added once and reused by the second CommandText. A
                        ' SqlCommand keeps its Parameters collection when only the text changes.
                        cmd.Parameters.AddWithValue("@suc", suc)
                        cmd.ExecuteNonQuery()

                        ' Paso 2, leemos los valores del registro
                        cmd.CommandText =
         "SELECT RfcSucSer_Cve, RfcSucSer_Ser, RfcSucSer_Des, RfcSucSer_Pdv FROM RfcSucSer WHERE RfcSucSer_Cve = @suc"
                        ' The ordinals 0 to 3 follow the explicit column list of this SELECT, so
                        ' reordering that list means changing the GetString indexes below.
                        Using rdr As SqlDataReader = cmd.ExecuteReader()

                            If rdr.Read() Then

                                ' Each column is checked for DBNull first because GetString throws
                                ' on a NULL value. A NULL column leaves the empty-string default
                                ' in place.
                                If Not rdr.IsDBNull(0) Then retSucursal = rdr.GetString(0)
                                If Not rdr.IsDBNull(1) Then retSerie = rdr.GetString(1)
                                If Not rdr.IsDBNull(2) Then retDescripcion = rdr.GetString(2)
                                If Not rdr.IsDBNull(3) Then retInstanciaPdv = rdr.GetString(3)

                            End If 'rdr.Read()

                        End Using 'rdr

                        ' Committing is what makes an inserted placeholder row permanent. If an
                        ' exception happens before this point, the Using block disposes the
                        ' transaction uncommitted and it rolls back.
                        tran.Commit()

                    End Using 'tran

                End Using 'cmd

            End Using 'cnn

        Catch ex As Exception

            ' On failure the function still returns a DatosSucursal, holding whatever was read
            ' before the error and empty strings otherwise. The message box appears only in
            ' interactive mode (mMet = "0"), while the log entry is always written.
            If mMet = "0" Then MsgBox("Error al leer tabla RfcSucSer" + vbCrLf + vbCrLf + ex.Message)

            Grabar_Bitacoras("Error al leer tabla RfcSucSer - " & ex.Message, 0)

        End Try

        If Not IsNothing(retSerie) Then retSerie = retSerie.ToString

        ' Copying these two values into module fields lets a later GrabaActualizaSerieSucursal
        ' call without description or PDV instance reuse what was just read.
        mStrRfcSucDescripcion = retDescripcion
        mStrRfcSucInstanciaPdv = retInstanciaPdv

        datosSucursales.Sucursal = retSucursal
        datosSucursales.Serie = retSerie
        datosSucursales.Descripcion = retDescripcion
        datosSucursales.InstanciaPdv = retInstanciaPdv

        Return datosSucursales

    End Function

    ''' <summary>
    ''' Lee serie de la tabla RfcSucSerLocPag
    ''' </summary>
    ''' <param name="suc"></param>
    ''' <param name="loc"></param>
    ''' <param name="tipPago"></param>
    ''' <returns></returns>
    Public Function LeerSerieDeSucLocPago(ByVal suc As String, _
                                          ByVal loc As Integer, _
                                          ByVal tipPago As Integer) As DatosSucLocPag

        ' Localizacion and Pago start at -1. If they are still -1 in the result, no row matched or
        ' the query failed, because a found row overwrites them with the stored values.
        Dim retSucursal As String = String.Empty
        Dim retSerie As String = String.Empty
        Dim retDescripcion As String = String.Empty
        Dim retLocalizacion As Integer = -1
        Dim retPago As Integer = -1
        Dim datosSucLocPag As New DatosSucLocPag()

        Try

            Using cnn As New SqlClient.SqlConnection(modstrcnnBDRFC)

                cnn.Open()

                Using cmd As New SqlCommand()

                    cmd.Connection = cnn

                    ' SELECT * makes the ordinals below depend on the table's column order. In the
                    ' layout created by RevisaBdRfcSucSerLocCredCont, position 0 is the identity
                    ' id, 1 SucId, 2 LocId, 3 TipPago, 4 Ser and 5 LocDes. Reading therefore
                    ' starts at index 1.
                    cmd.CommandText = _
    "SELECT * FROM RfcSucSerLocPag WHERE RfcSucSerLocPag_sucid = @suc AND RfcSucSerLocPag_LocId = @loc AND RfcSucSerLocPag_TipPago = @tippago"
                    cmd.Parameters.AddWithValue("@suc", suc)
                    cmd.Parameters.AddWithValue("@loc", loc)
                    cmd.Parameters.AddWithValue("@tippago", tipPago)
                    Using rdr As SqlDataReader = cmd.ExecuteReader()

                        ' The composite primary key on SucId, LocId and TipPago allows at most one
                        ' matching row, so a single Read is enough.
                        If rdr.Read() Then

                            If Not rdr.IsDBNull(1) Then retSucursal = rdr.GetString(1)
                            If Not rdr.IsDBNull(2) Then retLocalizacion = rdr.GetInt32(2)
                            If Not rdr.IsDBNull(3) Then retPago = rdr.GetInt32(3)
                            If Not rdr.IsDBNull(4) Then retSerie = rdr.GetString(4)
                            If Not rdr.IsDBNull(5) Then retDescripcion = rdr.GetString(5)

                        End If

                    End Using

                End Using
            End Using

        Catch ex As Exception

            ' Errors are logged with the method name. The caller then receives the defaults: empty
            ' strings and -1.
            If mMet = "0" Then MsgBox("Error al leer tabla RfcSucSerLocPag" + vbCrLf + vbCrLf + ex.Message)

            Grabar_Bitacoras("LeerSerieDeSucLocPago - " & ex.Message, 0)

        End Try

        datosSucLocPag.Sucursal = retSucursal
        datosSucLocPag.Localizacion = retLocalizacion
        datosSucLocPag.Pago = retPago
        datosSucLocPag.Serie = retSerie
        datosSucLocPag.Descripcion = retDescripcion

        Return datosSucLocPag

    End Function

    ''' <summary>
    ''' Inserts or updates the RfcSucSer row for a branch and returns True when the statement ran
    ''' without an exception, whether it inserted or updated. It returns False on any exception,
    ''' without a message or log entry.
    ''' </summary>
    Public Function GrabaActualizaSerieSucursal(serie As String, _
                                                sucursal As String, _
                                                Optional descripcion As String = "", _
                                                Optional instanciaPdv As String = "") As Boolean

        Dim resultGrabaSerie As Boolean = False

        Try

            Dim sqlst As String
            Dim resultQuery As Integer
            Dim resQDescripcion As Object
            Dim resQInstanciaPdv As Object

            ' The batch returns 1 after an insert and 0 after an update through its trailing
            ' SELECT. The Boolean returned to the caller does not distinguish the two cases.
            sqlst = _
 "IF NOT EXISTS (SELECT * FROM RfcSucSer WHERE RfcSucSer_Cve = @suc) " & _
 "BEGIN INSERT INTO RfcSucSer (RfcSucSer_Cve, RfcSucSer_Ser, RfcSucSer_Des, RfcSucSer_Pdv) VALUES (@suc, @ser, @des, @pdv);SELECT 1; END " & _
 "ELSE BEGIN UPDATE RfcSucSer Set RfcSucSer_Ser = @ser, RfcSucSer_Des = @des, RfcSucSer_Pdv = @pdv WHERE RfcSucSer_Cve = @suc; SELECT 0; END"

            ' The description is chosen in order: the argument, then mStrRfcSucDescripcion, then
            ' DBNull. For example, with descripcion "" and the module field "Norte", "Norte" is
            ' stored; with both empty the column becomes SQL NULL. The variable is Object so it
            ' can hold either a String or DBNull.Value.
            resQDescripcion = descripcion
            If string.IsNullOrEmpty(resQDescripcion) Then
                If String.IsNullOrEmpty(mStrRfcSucDescripcion) Then
                    resQDescripcion = DBNull.Value
                Else
                    resQDescripcion = mStrRfcSucDescripcion
                End If
            End If

            ' The PDV instance is chosen in the same order: the argument, then
            ' mStrRfcSucInstanciaPdv, then DBNull for SQL NULL.
            resQInstanciaPdv = instanciaPdv
            If string.IsNullOrEmpty(resQInstanciaPdv) Then
                If String.IsNullOrEmpty(mStrRfcSucInstanciaPdv) Then
                    resQInstanciaPdv = DBNull.Value
                Else
                    resQInstanciaPdv = mStrRfcSucInstanciaPdv
                End If
            End If

            Using sqlcnn As New SqlConnection(modstrcnnBDRFC)

                Using sqlcmd As New SqlCommand()

                    With sqlcmd
                        .Connection = sqlcnn
                        .CommandType = CommandType.Text
                        .CommandText = sqlst
                        ' The parameters are typed VarChar without a length, so the full value of
                        ' each string is bound.
                        .Parameters.Add("@suc", SqlDbType.VarChar).Value = sucursal
                        .Parameters.Add("@ser", SqlDbType.VarChar).Value = serie
                        .Parameters.Add("@des", SqlDbType.VarChar).Value = resQDescripcion
                        .Parameters.Add("@pdv", SqlDbType.VarChar).Value = resQInstanciaPdv
                    End With
                    sqlcnn.Open()

                    ' ExecuteScalar returns the 0 or 1 from whichever branch of the batch ran,
                    ' converted implicitly to Integer.
                    resultQuery = sqlcmd.ExecuteScalar()
                    sqlcmd.Parameters.Clear()

                End Using

            End Using

            resultGrabaSerie = True

        Catch ex As Exception

            resultGrabaSerie = False

        End Try

        Return resultGrabaSerie

    End Function

    ''' <summary>
    ''' Removes every RfcSucSer row with this key. Any exception is caught and ignored, so the
    ''' caller gets no result either way. A later LeerSerieDeSucursal for the same branch inserts a
    ''' new key-only row.
    ''' </summary>
    Public Sub BorrarSerieSucursal(suc As String)

        Try

            Dim resultQuery As String

            resultQuery = "DELETE FROM RfcSucSer WHERE RfcSucSer_Cve = @suc"

            Using sqlcnn As New SqlConnection(modstrcnnBDRFC)

                Using sqlcmd As New SqlCommand()

                    With sqlcmd
                        .Connection = sqlcnn
                        .CommandType = CommandType.Text
                        .CommandText = resultQuery
                        .Parameters.Add("@suc", SqlDbType.VarChar).Value = suc
                    End With
                    sqlcnn.Open()

                    sqlcmd.ExecuteNonQuery()
                    sqlcmd.Parameters.Clear()

                End Using

            End Using

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Inserts or updates the series for one branch, location and payment-type combination. The
    ''' update changes only the series and the location description, because the three key columns
    ''' identify the row.
    ''' </summary>
    Public Function GrabaActualizaSucLocPagSerie(ser As String, _
                                                 suc As String, _
                                                 loc As Integer, _
                                                 pago As Integer, _
                                                 des As String) As Boolean

        Dim resultGrabaSerie As Boolean = False

        Try

            Dim sqlst As String
            Dim resultQuery As Integer

            ' The insert lists the five non-identity columns. RfcSucSerLocPag_id is an IDENTITY
            ' column, so the server assigns it.
            sqlst = _
 "IF NOT EXISTS (SELECT * FROM RfcSucSerLocPag WHERE RfcSucSerLocPag_SucId = @suc AND RfcSucSerLocPag_LocId = @loc AND RfcSucSerLocPag_TipPago = @pago) " & _
 "BEGIN INSERT INTO RfcSucSerLocPag (RfcSucSerLocPag_SucId, RfcSucSerLocPag_LocId, RfcSucSerLocPag_TipPago, RfcSucSerLocPag_Ser, RfcSucSerLocPag_LocDes) VALUES (@suc, @loc, @pago, @ser, @des);SELECT 1; END " & _
 "ELSE BEGIN UPDATE RfcSucSerLocPag Set RfcSucSerLocPag_Ser = @ser, RfcSucSerLocPag_LocDes = @des WHERE RfcSucSerLocPag_SucId = @suc AND RfcSucSerLocPag_LocId = @loc AND RfcSucSerLocPag_TipPago = @pago; SELECT 0; END"

            Using sqlcnn As New SqlConnection(modstrcnnBDRFC)

                Using sqlcmd As New SqlCommand()

                    With sqlcmd
                        .Connection = sqlcnn
                        .CommandType = CommandType.Text
                        .CommandText = sqlst
                        .Parameters.Add("@ser", SqlDbType.VarChar).Value = ser
                        .Parameters.Add("@des", SqlDbType.VarChar).Value = des
                        .Parameters.Add("@suc", SqlDbType.VarChar).Value = suc
                        .Parameters.Add("@loc", SqlDbType.Int).Value = loc
                        .Parameters.Add("@pago", SqlDbType.Int).Value = pago
                    End With
                    sqlcnn.Open()

                    ' The 1 or 0 tells whether the batch inserted or updated. Only the absence of
                    ' an exception decides the True result below.
                    resultQuery = sqlcmd.ExecuteScalar()
                    sqlcmd.Parameters.Clear()

                End Using

            End Using

            resultGrabaSerie = True

        Catch ex As Exception

            resultGrabaSerie = False

        End Try

        Return resultGrabaSerie

    End Function

    ''' <summary>
    ''' Deletes the single row for the composite key. Exceptions are caught and ignored, so the
    ''' caller cannot tell whether anything was removed.
    ''' </summary>
    Public Sub BorrarSucLocPagSerie(suc As String, loc As Integer, pago As Integer)

        Try

            Dim resultQuery As String

            resultQuery = "DELETE FROM RfcSucSerLocPag WHERE RfcSucSerLocPag_SucId = @suc AND RfcSucSerLocPag_LocId = @loc AND RfcSucSerLocPag_TipPago = @pago"

            Using sqlcnn As New SqlConnection(modstrcnnBDRFC)

                Using sqlcmd As New SqlCommand()

                    With sqlcmd
                        .Connection = sqlcnn
                        .CommandType = CommandType.Text
                        .CommandText = resultQuery
                        .Parameters.Add("@suc", SqlDbType.VarChar).Value = suc
                        .Parameters.Add("@loc", SqlDbType.Int).Value = loc
                        .Parameters.Add("@pago", SqlDbType.Int).Value = pago
                    End With
                    sqlcnn.Open()

                    sqlcmd.ExecuteNonQuery()
                    sqlcmd.Parameters.Clear()

                End Using

            End Using

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "TableClientesCredRang"

    ''' <summary>
    ''' Returns the credit-range settings for one client. The defaults set here are 7 days, DoW -1,
    ''' frequency 0 and Date.MinValue for the last invoice. They are returned unchanged when no row
    ''' exists or the query fails.
    ''' </summary>
    Public Function LeerDatosRangoClienteCredito(ByVal cli As String, ByVal rfc As String) As DatosClienteCredito

        Dim datosDoxCliCre As New DatosClienteCredito
        datosDoxCliCre.Cli = cli
        datosDoxCliCre.ClaveRfc = rfc
        datosDoxCliCre.Dias = 7
        datosDoxCliCre.DoW = -1
        datosDoxCliCre.Frecuencia = 0
        datosDoxCliCre.UltimaFactura = Date.MinValue

        Try

            Dim dt As New DataTable
            Dim sqlStr As String = "SELECT * FROM RfcClientesCredRango WHERE RfcClientesCredRango_Cli = @cli"

            Using cn As New SqlConnection(modstrcnnBDRFC), _
                cmd As New SqlCommand(sqlStr, cn) With {.CommandType = CommandType.Text}, _
                dta As New SqlDataAdapter(cmd)
                ' If(cli, String.Empty) sends "" instead of Nothing, so the parameter always
                ' carries a value.
                cmd.Parameters.AddWithValue("@cli", If(cli, String.Empty))
                dta.Fill(dt)
            End Using
            ' RfcClientesCredRango_Cli has a unique index, so at most one row comes back. Only
            ' UltimaFactura is checked for DBNull; a conversion error on another column jumps to
            ' the catch, and the fields assigned so far are kept.
            If dt.Rows.Count > 0 Then
                For Each row As DataRow In dt.Rows

                    datosDoxCliCre.Cli = row.Item("RfcClientesCredRango_Cli")
                    datosDoxCliCre.ClaveRfc = row.Item("RfcClientesCredRango_ClaveRfc")
                    datosDoxCliCre.Dias = row.Item("RfcClientesCredRango_Dias")
                    datosDoxCliCre.DoW = row.Item("RfcClientesCredRango_DoW")
                    datosDoxCliCre.Frecuencia = row.Item("RfcClientesCredRango_Frecuencia")
                    If Not IsDBNull(row.Item("RfcClientesCredRango_UltimaFactura")) Then
                        datosDoxCliCre.UltimaFactura = row.Item("RfcClientesCredRango_UltimaFactura")
                    End If

                Next 'row
            End If 'dt.Rows.Count > 0

        Catch ex As Exception

            ' Unlike most methods in this module, the error is shown regardless of mMet and is not
            ' written to the log.
            MessageBox.Show(ex.Message.ToString)

        End Try

        Return datosDoxCliCre

    End Function

    ''' <summary>
    ''' Graba actualizando
    ''' </summary>
    ''' <param name="datosCli"></param>
    ''' <returns></returns>
    ''' <remarks><para>DEBERA EXISTIR EL CLIENTE EN LA BASE DE DATOS (SE GRABA LA CLAVE DE RFC)</para></remarks>
    Public Function GrabarDatosRangoClienteCredito(ByVal datosCli As DatosClienteCredito) As Boolean

        ' The MERGE is keyed on RfcClientesCredRango_Cli. UltimaFactura and UltimoFolio are not in
        ' its column lists, so an update leaves them untouched. An insert leaves UltimaFactura
        ' NULL and gives UltimoFolio the column default 0.
        Dim resGrabarDatos As Boolean = False

        Try

            Dim sqlst As String

            sqlst = _
 "MERGE INTO [RfcClientesCredRango] AS Target " & _
 "USING (VALUES (@RfcClientesCredRango_Cli, @RfcClientesCredRango_ClaveRfc, @RfcClientesCredRango_Dias, @RfcClientesCredRango_DoW, @RfcClientesCredRango_Frecuencia)) " & _
 "AS Source (RfcClientesCredRango_Cli, RfcClientesCredRango_ClaveRfc, RfcClientesCredRango_Dias, RfcClientesCredRango_DoW, RfcClientesCredRango_Frecuencia) " & _
 "ON Target.RfcClientesCredRango_Cli = Source.RfcClientesCredRango_Cli " & _
 "WHEN MATCHED THEN " & _
 "UPDATE SET Target.RfcClientesCredRango_ClaveRfc = Source.RfcClientesCredRango_ClaveRfc, " & _
 "Target.RfcClientesCredRango_Dias = Source.RfcClientesCredRango_Dias, " & _
 "Target.RfcClientesCredRango_DoW = Source.RfcClientesCredRango_DoW, " & _
 "Target.RfcClientesCredRango_Frecuencia = Source.RfcClientesCredRango_Frecuencia " & _
 "WHEN NOT MATCHED THEN " & _
 "INSERT(RfcClientesCredRango_Cli, RfcClientesCredRango_ClaveRfc, RfcClientesCredRango_Dias, RfcClientesCredRango_DoW, RfcClientesCredRango_Frecuencia) " & _
 "VALUES (Source.RfcClientesCredRango_Cli, Source.RfcClientesCredRango_ClaveRfc, Source.RfcClientesCredRango_Dias, Source.RfcClientesCredRango_DoW, Source.RfcClientesCredRango_Frecuencia); "

            Using sqlcnn As New SqlConnection(modstrcnnBDRFC) _
                , sqlcmd As New SqlCommand(sqlst, sqlcnn)

                ' AddWithValue infers each SQL type from the .NET type of the DatosClienteCredito
                ' property.
                sqlcmd.Parameters.AddWithValue("@RfcClientesCredRango_Cli", datosCli.Cli)
                sqlcmd.Parameters.AddWithValue("@RfcClientesCredRango_ClaveRfc", datosCli.ClaveRfc)
                sqlcmd.Parameters.AddWithValue("@RfcClientesCredRango_Dias", datosCli.Dias)
                sqlcmd.Parameters.AddWithValue("@RfcClientesCredRango_DoW", datosCli.DoW)
                sqlcmd.Parameters.AddWithValue("@RfcClientesCredRango_Frecuencia", datosCli.Frecuencia)

                sqlcnn.Open()
                sqlcmd.ExecuteNonQuery()

            End Using

            ' Reached only after ExecuteNonQuery completes. A failure shows a message box and
            ' returns False.
            resGrabarDatos = True

        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString)

        End Try

        Return resGrabarDatos

    End Function

    ''' <summary>
    ''' Clears the last-invoice date for one client. Afterwards LeerDatosRangoClienteCredito reports
    ''' Date.MinValue for it. The function returns True even when no row matched, because the
    ''' affected-row count is not checked.
    ''' </summary>
    Public Function ResetUltimaFacturaCredRango(ByVal datosCli As DatosClienteCredito) As Boolean

        Dim resGrabarDatos As Boolean = False

        Try

            Dim sqlst As String

            sqlst = _
            "UPDATE RfcClientesCredRango SET RfcClientesCredRango_UltimaFactura = NULL WHERE RfcClientesCredRango_Cli = @RfcClientesCredRango_Cli;"

            Using sqlcnn As New SqlConnection(modstrcnnBDRFC) _
                , sqlcmd As New SqlCommand(sqlst, sqlcnn)

                sqlcmd.Parameters.AddWithValue("@RfcClientesCredRango_Cli", datosCli.Cli)

                sqlcnn.Open()
                sqlcmd.ExecuteNonQuery()

            End Using

            resGrabarDatos = True

        Catch ex As Exception

            Grabar_Bitacoras("Error en ResetUltimaFacturaCredRango - " & ex.Message, 0)

        End Try

        Return resGrabarDatos

    End Function


#End Region


    ''' <summary>
    ''' Creates RfcSucSer when it is missing and adds RfcSucSer_Pdv when that column is missing. It
    ''' returns True only when every step succeeds. The other RevisaBd* functions follow the same
    ''' schema-probe pattern.
    ''' </summary>
    Public Function RevisaBdRfcSucSer() As Boolean

        Dim resultRfcSucSer As Boolean = False

        Dim sqlStr As String
        Dim sqlCmd As New SqlCommand
        ' The connection is created here, outside the Try, so the Finally block can Close and
        ' Dispose it even when the connection string or Open fails.
        Dim sqlCnn As New SqlConnection
        Dim vResultado As DataTable

        Try

            Dim objCnn As New SqlConnection
            objCnn.ConnectionString = modstrcnnBDRFC
            sqlCnn = objCnn

            sqlCnn.Open()
            sqlCmd.Connection = sqlCnn

            'Buscamos el esquema de las tablas.
            vResultado = sqlCnn.GetSchema("Columns")

            'Tabla RfcSucSer
            If vResultado.Select("TABLE_NAME = 'RfcSucSer'").Length = 0 Then

                ' A new table gets only three columns. RfcSucSer_Pdv is added by the next step, so
                ' a fresh database and an older one end up with the same shape.
                sqlStr = _
 "CREATE TABLE [RfcSucSer] " & _
 "(    [RfcSucSer_Cve] VARCHAR( 3 ),    [RfcSucSer_Ser] VARCHAR ( 10 ),    [RfcSucSer_Des] VARCHAR ( 40 )) ;"

                sqlCmd.CommandText = sqlStr
                sqlCmd.ExecuteNonQuery()

            End If

            ' The schema snapshot is read again so the column check reflects the CREATE TABLE that
            ' may have just run.
            vResultado = sqlCnn.GetSchema("Columns")

            'Tabla RfcSucSer - RfcSucSer_Pdv
            If vResultado.Select("COLUMN_NAME = 'RfcSucSer_Pdv' AND TABLE_NAME = 'RfcSucSer'").Length = 0 Then

                sqlStr = "ALTER TABLE [RfcSucSer] ADD [RfcSucSer_Pdv] VARCHAR ( 100 );"
                sqlCmd.CommandText = sqlStr
                sqlCmd.ExecuteNonQuery()

            End If

            ' Reached only if both checks and any DDL succeeded. Otherwise the catch logs the
            ' error and the function returns False.
            resultRfcSucSer = True

        Catch ex As Exception
            If mMet = "0" Then MsgBox("Error al crear tabla RfcSucSer" & vbCrLf & vbCrLf & ex.Message)
            Grabar_Bitacoras("Error al crear tabla RfcSucSer - " & ex.Message, 0)
        Finally
            sqlCnn.Close()
            sqlCnn.Dispose()
        End Try

        Return resultRfcSucSer

    End Function

    ''' <summary>
    ''' Creates RfcSucSerLocPag with its composite primary key and three single-column indexes. The
    ''' function sets its own return name to True only at the end of the Try.
    ''' </summary>
    Public Function RevisaBdRfcSucSerLocCredCont() As Boolean

        RevisaBdRfcSucSerLocCredCont = False

        Dim sqlStr As String
        Dim sqlCmd As New SqlCommand
        Dim sqlCnn As New SqlConnection
        Dim vResultado As DataTable

        Try

            Dim objCnn As New SqlConnection
            objCnn.ConnectionString = modstrcnnBDRFC
            sqlCnn = objCnn

            sqlCnn.Open()
            sqlCmd.Connection = sqlCnn

            'Buscamos el esquema de las tablas.
            vResultado = sqlCnn.GetSchema("Columns")

            'Tabla RfcSucSerLocPag
            If vResultado.Select("TABLE_NAME = 'RfcSucSerLocPag'").Length = 0 Then

                ' The clustered primary key on SucId, LocId and TipPago enforces one series per
                ' combination. LeerSerieDeSucLocPago's single Read and the IF NOT EXISTS upsert
                ' depend on this key.
                sqlStr = _
 "CREATE TABLE [RfcSucSerLocPag] " & _
 "(    [RfcSucSerLocPag_id] INT IDENTITY(1,1),     [RfcSucSerLocPag_SucId] VARCHAR( 3 ) NOT NULL,     [RfcSucSerLocPag_LocId] INT NOT NULL,     [RfcSucSerLocPag_TipPago] INT NOT NULL,     [RfcSucSerLocPag_Ser] VARCHAR ( 10 ) NOT NULL,     [RfcSucSerLocPag_LocDes] VARCHAR ( 50 ), " & _
 "CONSTRAINT [PK-suc-loc-tip] " & _
 "    PRIMARY KEY CLUSTERED ( [RfcSucSerLocPag_SucId] ASC, [RfcSucSerLocPag_LocId] ASC, [RfcSucSerLocPag_TipPago] ASC ));"

                sqlCmd.CommandText = sqlStr
                sqlCmd.ExecuteNonQuery()
            End If

            vResultado = sqlCnn.GetSchema("Columns")

            ' ============================================================= 
            ' Se crea índices en tabla RfcSucSerLocPag

            Dim asql As String = ""

            ' Index suc 
            asql = "IF NOT EXISTS (SELECT * FROM sys.indexes WHERE name = 'IX-suc' )" &
            "BEGIN" &
            "     CREATE INDEX [IX-suc] ON RfcSucSerLocPag (RfcSucSerLocPag_SucId) " &
            "END; "
            ' The IF NOT EXISTS guard looks up the index name across all of sys.indexes, not only
            ' this table. An index named IX-suc on another table would therefore skip this one.
            sqlCmd.CommandText = asql
            sqlCmd.ExecuteNonQuery()

            ' Index loc 
            asql = "IF NOT EXISTS (SELECT * FROM sys.indexes WHERE name = 'IX-loc' )" &
            "BEGIN" &
            "     CREATE INDEX [IX-loc] ON RfcSucSerLocPag (RfcSucSerLocPag_LocId) " &
            "END; "
            sqlCmd.CommandText = asql
            sqlCmd.ExecuteNonQuery()

            ' Index tip 
            asql = "IF NOT EXISTS (SELECT * FROM sys.indexes WHERE name = 'IX-tip' )" &
            "BEGIN" &
            "     CREATE INDEX [IX-tip] ON RfcSucSerLocPag (RfcSucSerLocPag_TipPago) " &
            "END; "
            sqlCmd.CommandText = asql
            sqlCmd.ExecuteNonQuery()

            ' ============================================================= 

            RevisaBdRfcSucSerLocCredCont = True

        Catch ex As Exception
            If mMet = "0" Then MsgBox("Error al crear tabla RfcSucSerLocPag" & vbCrLf & vbCrLf & ex.Message)
            Grabar_Bitacoras("Error al crear tabla RfcSucSerLocPag - " & ex.Message, 0)
            ' The return name is set to False again so a failure after the indexes started still
            ' reports False.
            RevisaBdRfcSucSerLocCredCont = False

        Finally
            sqlCnn.Close()
            sqlCnn.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Adds RfcTkt_Suc to RfcTkt and makes sure the clustered index on ticket, branch and location
    ''' exists. RfcTkt itself is not created here, so if it is absent the ALTER fails into the outer
    ''' catch.
    ''' </summary>
    Public Function RevisaBdRfcTkt() As Boolean

        Dim resultRfcTkt As Boolean = False

        Dim sqlCmd As New SqlCommand
        Dim sqlCnn As New SqlConnection
        Dim vResultado As DataTable

        Try

            Dim objCnn As New SqlConnection
            objCnn.ConnectionString = modstrcnnBDRFC
            sqlCnn = objCnn

            sqlCnn.Open()
            sqlCmd.Connection = sqlCnn

            'Buscamos el esquema de las tablas.
            vResultado = sqlCnn.GetSchema("Columns")

            'Tabla RfcTkt
            If vResultado.Select("COLUMN_NAME = 'RfcTkt_Suc' AND TABLE_NAME = 'RfcTkt'").Length = 0 Then

                Dim sqlStr = _
 "ALTER TABLE [RfcTkt] ADD [RfcTkt_Suc] VARCHAR ( 5 );"
                sqlCmd.CommandText = sqlStr
                sqlCmd.ExecuteNonQuery()

            End If

            ' The index step has its own Try, so a failure to build the index is logged but the
            ' function still returns True once the column exists.
            Try

                ' Verificamos si existe un indice cluster, si no existe lo creamos
                ' ----------------------------------------------------------------
                '    *** URGENTE ADD : 06-Nov-2024 ****     
                ' ----------------------------------------------------------------

                Dim strCmd = "IF NOT EXISTS (SELECT * " & _
                "               FROM sys.indexes " & _
                "               WHERE name = 'IX-tkt-suc-loc' )" & _
                "BEGIN CREATE CLUSTERED INDEX [IX-tkt-suc-loc] ON [dbo].[RfcTkt] ( " & _
                vbTab & "[RfcTkt_Tkt] ASC, " & _
                vbTab & "[RfcTkt_Suc] ASC, " & _
                vbTab & "[RfcTkt_Loc] ASC " & _
                ")WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, ONLINE = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) END; "

                ' The index key includes RfcTkt_Suc, so it has to run after the column is added
                ' above, on the same connection.
                sqlCmd.CommandText = strCmd
                sqlCmd.ExecuteNonQuery()

            Catch ex As Exception
                If mMet = "0" Then MsgBox("Error al actualizar tabla RfcTkt - Index" & vbCrLf & vbCrLf & ex.Message)
                Grabar_Bitacoras("Error al actualizar tabla RfcTkt - Index - " & ex.Message, 0)
            End Try

            resultRfcTkt = True

        Catch ex As Exception
            ' The outer failure only shows a message in interactive mode and is not logged. The
            ' result stays False.
            If mMet = "0" Then MsgBox("Error al actualizar tabla RfcTkt" & vbCrLf & vbCrLf & ex.Message)
        Finally
            sqlCnn.Close()
            sqlCnn.Dispose()
        End Try

        Return resultRfcTkt

    End Function

    ''' <summary>
    ''' Creates RfcClientesCredRango and adds the Frecuencia, UltimaFactura and UltimoFolio columns
    ''' when they are missing, each step guarded by a fresh schema read.
    ''' </summary>
    Public Function RevisaBdRfcClientesCreditoRango() As Boolean

        RevisaBdRfcClientesCreditoRango = False

        Dim sqlStr As String
        Dim sqlCmd As New SqlCommand
        Dim sqlCnn As New SqlConnection
        Dim vResultado As DataTable

        'Descripcion de los dias en la BD.
        'RfcClientesCredRango_DoW                                                                             
        '
        '-1 Ninguno 
        '0 Lunes
        '1 Martes
        '2 Miércoles
        '3 Jueves
        '4 Viernes
        '5 Sábado
        '6 Domingo
        '7 Cada... Dias

        Try

            Dim objCnn As New SqlConnection
            objCnn.ConnectionString = modstrcnnBDRFC
            sqlCnn = objCnn

            sqlCnn.Open()
            sqlCmd.Connection = sqlCnn

            'Buscamos el esquema de las tablas.
            vResultado = sqlCnn.GetSchema("Columns")

            'Tabla RfcClientesCredRango_Cli, RfcClientesCredRango_Dias, RfcClientesCredRango_DoW
            If vResultado.Select("TABLE_NAME = 'RfcClientesCredRango'").Length = 0 Then
                ' The batch creates the table, puts a default of 7 on Dias, sets lock escalation
                ' and adds a unique index on the client key. That unique index guarantees the one
                ' row per client that the MERGE and the reader rely on.
                sqlStr = "CREATE TABLE [RfcClientesCredRango] " & _
                "(    [RfcClientesCredRango_Cli] VARCHAR( 5 ) NOT NULL," & _
                "    [RfcClientesCredRango_ClaveRfc] VARCHAR ( 20 ) NULL," & _
                "    [RfcClientesCredRango_Dias] VARCHAR ( 40 ) NOT NULL," & _
                "    [RfcClientesCredRango_DoW] INT NOT NULL" & _
                ") ON [PRIMARY];" & _
                "ALTER TABLE [dbo].[RfcClientesCredRango] ADD  CONSTRAINT [DF_RfcClientesCredRango_RfcClientesCredRango_Dias]  DEFAULT ((7)) FOR [RfcClientesCredRango_Dias]" & _
                "ALTER TABLE [dbo].[RfcClientesCredRango] SET (LOCK_ESCALATION = TABLE);" & _
                "CREATE UNIQUE NONCLUSTERED INDEX [RfcClientesCredRango_Cli_idx] ON [dbo].[RfcClientesCredRango] ( " & _
                "[RfcClientesCredRango_Cli] Asc " & _
                ");"
                sqlCmd.CommandText = sqlStr
                sqlCmd.ExecuteNonQuery()
            End If

            vResultado = sqlCnn.GetSchema("Columns")

            'Tabla RfcClientesCredRango_Frecuencia
            If vResultado.Select("COLUMN_NAME = 'RfcClientesCredRango_Frecuencia' AND TABLE_NAME = 'RfcClientesCredRango'").Length = 0 Then

                ' NOT NULL with DEFAULT 0 lets the column be added to a table that already has
                ' rows, because those rows are filled with 0.
                sqlStr = "ALTER TABLE [RfcClientesCredRango] ADD [RfcClientesCredRango_Frecuencia] INT NOT NULL DEFAULT 0;"

                sqlCmd.CommandText = sqlStr
                sqlCmd.ExecuteNonQuery()

            End If

            vResultado = sqlCnn.GetSchema("Columns")

            'Tabla RfcClientesCredRango_UltimaFactura
            If vResultado.Select("COLUMN_NAME = 'RfcClientesCredRango_UltimaFactura' AND TABLE_NAME = 'RfcClientesCredRango'").Length = 0 Then

                ' The column is nullable with no default, so existing rows get NULL.
                ' LeerDatosRangoClienteCredito turns NULL into Date.MinValue.
                sqlStr = "ALTER TABLE [RfcClientesCredRango] ADD [RfcClientesCredRango_UltimaFactura] DATETIME;"
                sqlCmd.CommandText = sqlStr
                sqlCmd.ExecuteNonQuery()

            End If

            vResultado = sqlCnn.GetSchema("Columns")

            'Tabla RfcClientesCredRango_UltimoFolio
            If vResultado.Select("COLUMN_NAME = 'RfcClientesCredRango_UltimoFolio' AND TABLE_NAME = 'RfcClientesCredRango'").Length = 0 Then

                ' Like Frecuencia, NOT NULL DEFAULT 0 fills existing rows with 0 so the column can
                ' be added at any time.
                sqlStr = "ALTER TABLE [RfcClientesCredRango] ADD [RfcClientesCredRango_UltimoFolio] INT NOT NULL DEFAULT 0;"
                sqlCmd.CommandText = sqlStr
                sqlCmd.ExecuteNonQuery()

            End If

            RevisaBdRfcClientesCreditoRango = True

        Catch ex As Exception
            If mMet = "0" Then MsgBox("Error al crear tabla RfcClientesCredRang" & vbCrLf & vbCrLf & ex.Message)
            Grabar_Bitacoras("Error al crear tabla RfcClientesCredRang - " & ex.Message, 0)
        Finally
            sqlCnn.Close()
            sqlCnn.Dispose()
        End Try

    End Function

#Region "adding table RfcCta"

    ''' <summary>
    ''' Adds RfcCta_BasIeps when it is missing and then always redefines vwCta so the view exposes
    ''' the new column.
    ''' </summary>
    Public Function RevisaBdRfc_Cta() As Boolean
        RevisaBdRfc_Cta = False

        Dim sqlStr As String
        Dim sqlCmd As New SqlCommand
        Dim sqlCnn As New SqlConnection
        Dim vResultado As DataTable

        Try

            Dim objCnn As New SqlConnection
            objCnn.ConnectionString = modstrcnnBDRFC
            sqlCnn = objCnn

            sqlCnn.Open()
            sqlCmd.Connection = sqlCnn

            'Buscamos el esquema de las tablas.
            vResultado = sqlCnn.GetSchema("Columns")

            'Tabla RfcCta_BasIeps
            If vResultado.Select("COLUMN_NAME = 'RfcCta_BasIeps' AND TABLE_NAME = 'RfcCta'").Length = 0 Then

                ' When a nullable column with a default is added without WITH VALUES, SQL Server
                ' gives existing rows NULL. Only rows inserted later receive 0.
                sqlStr = _
 "ALTER TABLE [RfcCta] ADD [RfcCta_BasIeps] DECIMAL (18, 6) DEFAULT 0;"
                sqlCmd.CommandText = sqlStr
                sqlCmd.ExecuteNonQuery()

            End If

            'Actualizamos vistas.
            sqlStr =
 "ALTER VIEW vwCta AS " & _
 "SELECT RfcCta_Hor AS aHor, RfcCta_Fec AS aFec, RfcCta_Pos AS aPos, RfcCta_Cta AS aCta, " & _
 "RfcCta_Not AS aNot, RfcCta_Per AS aPer, RfcCta_Nma AS aNma, RfcCta_Mea AS aMea, RfcCta_Met AS aMet, RfcCta_Cla AS aCla, " & _
 "RfcCta_Car AS aCar, RfcCta_Iva AS aIva, RfcCta_Cob AS aCob, RfcCta_Cam AS aCam, RfcCta_Cli AS aCli, RfcCta_Pen AS aPen, " & _
 "RfcCta_Caj AS aCaj, RfcCta_Fol AS aFol, RfcCta_Loc AS aLoc, RfcCta_Hco AS aHco, RfcCta_Reg AS aReg, RfcCta_Ptr AS aPtr, " & _
 "RfcCta_Trf AS aTrf, RfcCta_Ct2 AS aCt2, RfcCta_StaFac AS aStaFac, RfcCta_Pro AS aPro, RfcCta_Dsc AS aDsc, '-' AS aPag, " & _
 "RfcCta_Bas16 AS aBas16, RfcCta_Bas8 AS aBas8, RfcCta_Bas0 AS aBas0, RfcCta_Ieps AS aIeps, RfcCta_Ext AS aExt, " & _
 "RfcCta_BasNet AS aBasNet, RfcCta_DscNet AS aDscNet, RfcCta_BasIeps as aBasIeps FROM RfcCta"
            sqlCmd.CommandText = sqlStr
            sqlCmd.ExecuteNonQuery()

            RevisaBdRfc_Cta = True

        Catch ex As Exception
            If mMet = "0" Then MsgBox("Error al crear tabla RevisaBdRfcCta" & vbCrLf & vbCrLf & ex.Message)
            Grabar_Bitacoras("Error al crear tabla RevisaBdRfcCta - " & ex.Message, 0)
        Finally
            sqlCnn.Close()
            sqlCnn.Dispose()
        End Try

    End Function

#End Region

#Region "addind table RfcCxcDox"

    ''' <summary>
    ''' Works on the receivables database (modStrCnnBdCxC), not the RFC one. It creates CxcDox, the
    ''' table that ActualizarOInsertarCxcDox writes to.
    ''' </summary>
    Public Function RevisaBdCxC_Dox() As Boolean
        RevisaBdCxC_Dox = False

        Dim sqlStr As String
        Dim sqlCmd As New SqlCommand
        Dim sqlCnn As New SqlConnection
        Dim vResultado As DataTable

        Try

            Dim objCnn As New SqlConnection
            objCnn.ConnectionString = modStrCnnBdCxC
            sqlCnn = objCnn

            sqlCnn.Open()
            sqlCmd.Connection = sqlCnn

            'Buscamos el esquema de las tablas.
            vResultado = sqlCnn.GetSchema("Columns")

            'Tabla CxcDox
            If vResultado.Select("TABLE_NAME = 'CxcDox'").Length = 0 Then

                ' The table has no key. Duplicate CxcDox_Cve values are avoided only because
                ' ActualizarOInsertarCxcDox checks for existence before it inserts.
                sqlStr = _
 "CREATE TABLE [CxcDox]( " & _
 vbTab & "[CxcDox_Cve] [char](14) NULL, " & _
 vbTab & "[CxcDox_Age] [char](4) NULL, " & _
 vbTab & "[CxcDox_NomAge] [char](80) NULL, " & _
 vbTab & "[CxcDox_Serie] [char](10) NULL, " & _
 vbTab & "[CxcDox_Folio] [int] NULL " & _
 ") ON [PRIMARY];"
                sqlCmd.CommandText = sqlStr
                sqlCmd.ExecuteNonQuery()

            End If

            RevisaBdCxC_Dox = True

        Catch ex As Exception
            If mMet = "0" Then MsgBox("Error al crear tabla RevisaBdCxCDox" & vbCrLf & vbCrLf & ex.Message)
            Grabar_Bitacoras("Error al crear tabla RevisaBdCxCDox - " & ex.Message, 0)
        Finally
            sqlCnn.Close()
            sqlCnn.Dispose()
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Adds RfcParametros_ZonHorEm and, only in the same run that adds it, stores the position of
    ''' the machine's time zone in a sorted list of system time zones. When the column already
    ''' exists, nothing is recomputed.
    ''' </summary>
    Public Function RevisaBdRfcParametros() As Boolean
        RevisaBdRfcParametros = False

        Dim sqlCnn As New SqlConnection

        Try

            Dim sqlStr As String
            Dim sqlCmd As New SqlCommand
            Dim vResultado As DataTable

            Dim objCnn As New SqlConnection
            objCnn.ConnectionString = modstrcnnBDRFC
            sqlCnn = objCnn

            sqlCnn.Open()
            sqlCmd.Connection = sqlCnn

            'Buscamos el esquema de las tablas.
            vResultado = sqlCnn.GetSchema("Columns")

            'Tabla RfcParametros
            If vResultado.Select("COLUMN_NAME = 'RfcParametros_ZonHorEm' AND TABLE_NAME = 'RfcParametros'").Length = 0 Then

                sqlStr =
                "ALTER TABLE [RfcParametros] ADD [RfcParametros_ZonHorEm] INT;"
                sqlCmd.CommandText = sqlStr
                sqlCmd.ExecuteNonQuery()

                '  Se genera lista con las zonas horarias        
                Dim zonasHorarias As List(Of ZonaHorariaInfo) = New List(Of ZonaHorariaInfo)
                ' inx is declared outside the loop so it stays in scope for the search over the
                ' sorted list below.
                Dim inx As Integer

                '  Obtener las zonas horarias disponibles
                For Each zona As TimeZoneInfo In TimeZoneInfo.GetSystemTimeZones()
                    ' Obtener el desplazamiento en minutos
                    Dim ofsUtcHor, ofsUtcMin As Integer
                    ' Both parts share the sign of the offset. For example, -06:00 gives Hours -6
                    ' and Minutes 0, and +05:30 gives 5 and 30.
                    ofsUtcHor = zona.BaseUtcOffset.Hours
                    ofsUtcMin = zona.BaseUtcOffset.Minutes
                    ' Convertir a formato +HH:MM
                    Dim desplazamiento As String = $"{ofsUtcHor:+#;-#}:{ofsUtcMin:00}"
                    ' The format "+#;-#" writes the hour with its sign, and "00" pads the minutes.
                    ' An offset of -6:00 becomes "-6:00", +5:30 becomes "+5:30", and a zero offset
                    ' becomes "+:00" because "#" prints nothing for 0.
                    zonasHorarias.Add(New ZonaHorariaInfo(zona.DisplayName, desplazamiento, zona.Id))
                Next

                ' Ordenar las zonas horarias por desplazamiento
                zonasHorarias.Sort(Function(z1, z2) String.Compare(z1.Desplazamiento, z2.Desplazamiento))
                Dim zonaHorariaLocal As TimeZoneInfo = TimeZoneInfo.Local
                Dim zonhorInx As Integer = -1
                ' Localiza zona horaria del equipo
                For inx = 0 To zonasHorarias.Count - 1
                    ' zonhorInx stays -1 when the local zone's Id is not in the list. The stored
                    ' value is a position in this String.Compare ordering of the offset strings,
                    ' so reading it back requires building the list in exactly the same way.
                    If zonasHorarias.Item(inx).Id = zonaHorariaLocal.Id Then zonhorInx = inx : Exit For
                Next
                ' guarda zona horaria seleccionada del cliente
                sqlStr = "UPDATE RfcParametros SET RfcParametros_ZonHorEm = @ZonHorEm;"
                ' The update uses a second connection. If it fails, the catch drops the column
                ' through the first connection and rethrows. The next run then finds the column
                ' missing and repeats the whole step instead of leaving the column unset.
                Using cn As New SqlClient.SqlConnection(modstrcnnBDRFC)
                    Using cmd As New SqlClient.SqlCommand(sqlStr, cn)
                        cmd.Parameters.AddWithValue("@ZonHorEm", zonhorInx)
                        Try
                            cn.Open()
                            cmd.ExecuteNonQuery()
                        Catch
                            sqlCmd.CommandText = "ALTER TABLE [RfcParametros] DROP COLUMN [RfcParametros_ZonHorEm];"
                            sqlCmd.ExecuteNonQuery()
                            Throw
                        End Try
                    End Using
                End Using

            End If

            ' Reached when the column already existed or was added and filled. A rethrown failure
            ' from the update lands in the catch below.
            RevisaBdRfcParametros = True

        Catch ex As Exception

            If mMet = "0" Then MsgBox("Error al actualizar tabla RfcParametros" & vbCrLf & vbCrLf & ex.Message)
            Grabar_Bitacoras("Error al actualizar tabla RfcParametros - " & ex.Message, 0)

        Finally

            sqlCnn.Close()
            sqlCnn.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Creates and maintains RfcFgCaj, its indexes, the covering index on RfcFacturas and the
    ''' vwFgCaj view, and triggers a UUID backfill when needed. Passing msg False suppresses the
    ''' message boxes; ExecuteCore calls it that way.
    ''' </summary>
    Public Function RevisaBdRfc_FgCaj(Optional msg As Boolean = True) As Boolean
        RevisaBdRfc_FgCaj = False

        Dim sqlCnn As New SqlConnection

        Try

            Dim sqlStr As String
            Dim sqlCmd As New SqlCommand
            Dim vResultado As DataTable

            Dim objCnn As New SqlConnection
            objCnn.ConnectionString = modstrcnnBDRFC
            sqlCnn = objCnn

            sqlCnn.Open()
            sqlCmd.Connection = sqlCnn

            'Buscamos el esquema de las tablas.
            vResultado = sqlCnn.GetSchema("Columns")

            'Tabla RfcFgCaj
            If vResultado.Select("TABLE_NAME = 'RfcFgCaj'").Length = 0 Then

                ' The table gets an identity primary key. The natural five-column key is enforced
                ' further down by UX_RfcFgCaj_Key.
                sqlStr =
                " CREATE TABLE [dbo].[RfcFgCaj] (" &
                        " [RfcFgCaj_Consecutivo] int IDENTITY(1,1) NOT NULL," &
                        " [RfcFgCaj_FechaVenta] date NOT NULL," &
                        " [RfcFgCaj_Cajero] char(4)," &
                        " [RfcFgCaj_MetodoPago] int NOT NULL," &
                        " [RfcFgCaj_Factura] int NOT NULL," &
                        " [RfcFgCaj_Serie] char(10)," &
                        " [RfcFgCaj_Fecha] date NOT NULL" &
                    " PRIMARY KEY CLUSTERED ([RfcFgCaj_Consecutivo]) WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON)" &
                        " ); "

                sqlCmd.CommandText = sqlStr
                sqlCmd.ExecuteNonQuery()
            End If

            ' ============================================================================== 

            sqlStr =
            "IF NOT EXISTS (" &
                                        " SELECT 1 FROM sys.indexes" &
                                        " WHERE name = 'IX_RfcFgCaj_Factura_Serie'" &
                                          " AND object_id = OBJECT_ID('dbo.RfcFgCaj')" &
                                    " ) " &
                                    "BEGIN " &
                                        "CREATE NONCLUSTERED INDEX IX_RfcFgCaj_Factura_Serie " &
                                        "ON dbo.RfcFgCaj (RfcFgCaj_Factura, RfcFgCaj_Serie); " &
                                    "END"

            ' Unlike the RfcSucSerLocPag indexes, this guard checks both the index name and the
            ' table through OBJECT_ID, so a same-named index on another table does not block it.
            sqlCmd.CommandText = sqlStr
            sqlCmd.ExecuteNonQuery()


            ' This index covers the amounts that vwFgCaj reads from RfcFacturas, so the view's
            ' join on RfcFacturas_Factura can be answered from the index. The RfcFacturas table
            ' must already exist for this step to succeed.
            sqlStr =
            "IF NOT EXISTS ( " &
                                        "    SELECT 1 " &
                                        "    FROM sys.indexes " &
                                        "    WHERE name = 'IX_RfcFacturas_Factura_Cover' " &
                                        "      AND object_id = OBJECT_ID('dbo.RfcFacturas')" &
                                        " ) " &
                                        "BEGIN " &
                                        "    CREATE NONCLUSTERED INDEX IX_RfcFacturas_Factura_Cover " &
                                        "    ON dbo.RfcFacturas (RfcFacturas_Factura) " &
                                        "    INCLUDE ( " &
                                        "        RfcFacturas_Subtotal, " &
                                        "        RfcFacturas_Iva, " &
                                        "        RfcFacturas_Propina, " &
                                        "        RfcFacturas_RetIva, " &
                                        "        RfcFacturas_RetIsr, " &
                                        "        RfcFacturas_ImpNet, " &
                                        "        RfcFacturas_DscNet, " &
                                        "        RfcFacturas_BasNet, " &
                                        "        RfcFacturas_IvaNet, " &
                                        "        RfcFacturas_IepNet " &
                                        "    ) " &
                                        "    WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, SORT_IN_TEMPDB = OFF, " &
                                        "          DROP_EXISTING = OFF, ONLINE = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) " &
                                        "    ON [PRIMARY]; " &
                                        "END;"

            sqlCmd.CommandText = sqlStr
            sqlCmd.ExecuteNonQuery()

            ' ==============================================================================  
            ' Agregar campo RfcFgCaj_FechaVenta si no existe

            sqlStr =
            "IF COL_LENGTH('dbo.RfcFgCaj', 'RfcFgCaj_FechaVenta') IS NULL " &
            "BEGIN " &
            "    ALTER TABLE dbo.RfcFgCaj " &
            "    ADD RfcFgCaj_FechaVenta DATE NULL; " &
            "END "

            ' COL_LENGTH returns NULL when the column does not exist. This adds FechaVenta as a
            ' nullable column to tables created before it was part of the CREATE TABLE.
            sqlCmd.CommandText = sqlStr
            sqlCmd.ExecuteNonQuery()

            ' ----------------------------------------------------------
            ' Agregamos columna Uuid y Actualizamos con el uuid actual
            sqlStr =
            "IF COL_LENGTH('dbo.RfcFgCaj', 'RfcFgCaj_Uuid') IS NULL " &
            "BEGIN " &
            "    ALTER TABLE dbo.RfcFgCaj " &
            "    ADD RfcFgCaj_Uuid char(40) NULL; " &
            "    SELECT 1; " &
            "END " &
            "ELSE " &
            "BEGIN " &
            "    SELECT 0; " &
            "END"

            sqlCmd.Parameters.Clear()
            sqlCmd.CommandType = CommandType.Text
            sqlCmd.CommandText = sqlStr
            ' The batch returns 1 when it just added RfcFgCaj_Uuid and 0 when the column already
            ' existed. Convert.ToInt32 turns the scalar Object into that flag.
            Dim rScalar As Integer = Convert.ToInt32(sqlCmd.ExecuteScalar())
            sqlCmd.Parameters.Clear()

            sqlCmd.CommandType = CommandType.Text
            sqlCmd.CommandText = "SELECT CASE WHEN EXISTS (" &
                                 "    SELECT 1 FROM dbo.RfcFgCaj WITH (NOLOCK) " &
                                 "    WHERE (RfcFgCaj_Uuid IS NULL OR LTRIM(RTRIM(RfcFgCaj_Uuid)) = '')) THEN 1 ELSE 0 END;"
            ' The result is 1 when any row has a NULL or blank UUID. WITH (NOLOCK) reads without
            ' waiting on other writers.
            Dim rScalar2 As Integer = Convert.ToInt32(sqlCmd.ExecuteScalar())

            ' Nos verificamos y actualizamos el campo USID
            ' ----------------------------------------------------------
            If rScalar = 1 OrElse rScalar2 = 1 Then
                ' Either flag triggers a synchronous rebuild through UpdateRfcFgCaj_Sync, whose
                ' checkBd defaults to False, so ExecuteCore does not call back into this function.
                ' The rebuild opens its own connections while this one stays open.
                If Not UpdateRfcFgCaj_Sync() AndAlso mMet = "0" Then
                    If msg Then
                        MsgBox("Error o cancelación al actualizar datos en tabla RfcFgCaj" & vbCrLf & vbCrLf &
                           "Puede intentar actualizar desde Mantenimiento/Parametros.")
                    End If
                End If
            End If

            ' The view is dropped in its own command because CREATE VIEW must be the first
            ' statement in its batch. Recreating it on every call keeps its column list in step
            ' with the table, including aUuid.
            sqlCmd.CommandText = "IF OBJECT_ID('dbo.vwFgCaj','V') IS NOT NULL DROP VIEW dbo.vwFgCaj;"
            sqlCmd.ExecuteNonQuery()

            ' (Re)crear la vista
            sqlStr = "CREATE VIEW [dbo].[vwFgCaj] AS SELECT " &
                                    "    c.RfcFgCaj_Serie       AS aSer, " &
                                    "    c.RfcFgCaj_Factura     AS aFac, " &
                                    "    c.RfcFgCaj_Fecha       AS aFec, " &
                                    "    c.RfcFgCaj_Cajero      AS aCaj, " &
                                    "    c.RfcFgCaj_FechaVenta  AS aFecVta, " &
                                    "    c.RfcFgCaj_MetodoPago  AS aMdp, " &
                                    "    f.RfcFacturas_Subtotal  AS aSub, " &
                                    "    f.RfcFacturas_Iva       AS aIva, " &
                                    "    f.RfcFacturas_Propina   AS aPro, " &
                                    "    f.RfcFacturas_RetIva    AS aRiva, " &
                                    "    f.RfcFacturas_RetIsr    AS aRisr, " &
                                    "    f.RfcFacturas_ImpNet    AS aImpNet, " &
                                    "    f.RfcFacturas_DscNet    AS aDscNet, " &
                                    "    f.RfcFacturas_BasNet    AS aBasNet, " &
                                    "    f.RfcFacturas_IvaNet    AS aIvaNet, " &
                                    "    f.RfcFacturas_IepNet    AS aIepNet, " &
                                    "    c.RfcFgCaj_Uuid        AS aUuid " &
                                "FROM dbo.RfcFgCaj AS c " &
                                "INNER JOIN dbo.RfcFacturas AS f " &
                                    "    ON c.RfcFgCaj_Factura = f.RfcFacturas_Factura;"

            ' The view inner-joins on the invoice number, so RfcFgCaj rows whose invoice has no
            ' RfcFacturas row do not appear in it.
            sqlCmd.CommandText = sqlStr
            sqlCmd.ExecuteNonQuery()

            ' ==============================================================================
            ' Index para vistas reportes

            sqlStr =
                "IF NOT EXISTS ( " &
                                        "    SELECT 1 FROM sys.indexes " &
                                        "    WHERE name = 'IX_RfcFgCaj_Cajero_FechaVenta' " &
                                        "      AND object_id = OBJECT_ID('dbo.RfcFgCaj')" &
                                        " ) " &
                                        "BEGIN " &
                                        "    CREATE NONCLUSTERED INDEX IX_RfcFgCaj_Cajero_FechaVenta " &
                                        "    ON dbo.RfcFgCaj (RfcFgCaj_Cajero, RfcFgCaj_FechaVenta) " &
                                        "    INCLUDE (RfcFgCaj_Factura, RfcFgCaj_Serie, RfcFgCaj_MetodoPago) " &
                                        "    WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, SORT_IN_TEMPDB = OFF, " &
                                        "          DROP_EXISTING = OFF, ONLINE = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) " &
                                        "    ON [PRIMARY]; " &
                                        "END " &
                                        "IF NOT EXISTS ( " &
                                        "    SELECT 1 FROM sys.indexes " &
                                        "    WHERE name = 'IX_RfcFgCaj_FechaVenta' " &
                                        "      AND object_id = OBJECT_ID('dbo.RfcFgCaj')" &
                                        " ) " &
                                        "BEGIN " &
                                        "    CREATE NONCLUSTERED INDEX IX_RfcFgCaj_FechaVenta " &
                                        "    ON dbo.RfcFgCaj (RfcFgCaj_FechaVenta) " &
                                        "    INCLUDE (RfcFgCaj_Factura, RfcFgCaj_Serie, RfcFgCaj_Cajero, RfcFgCaj_MetodoPago) " &
                                        "    WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, SORT_IN_TEMPDB = OFF, " &
                                        "          DROP_EXISTING = OFF, ONLINE = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) " &
                                        "    ON [PRIMARY]; " &
                                        "END " &
                                        "IF NOT EXISTS ( " &
                                        "    SELECT 1 FROM sys.indexes " &
                                        "    WHERE name = 'IX_RfcFgCaj_FechaVenta_Cajero' " &
                                        "      AND object_id = OBJECT_ID('dbo.RfcFgCaj') " &
                                        ") " &
                                        "BEGIN " &
                                        "    CREATE NONCLUSTERED INDEX IX_RfcFgCaj_FechaVenta_Cajero " &
                                        "    ON dbo.RfcFgCaj (RfcFgCaj_FechaVenta, RfcFgCaj_Cajero) " &
                                        "    INCLUDE (RfcFgCaj_Factura, RfcFgCaj_Serie, RfcFgCaj_MetodoPago) " &
                                        "    WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, SORT_IN_TEMPDB = OFF, " &
                                        "          DROP_EXISTING = OFF, ONLINE = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) " &
                                        "    ON [PRIMARY]; " &
                                        "END "

            ' The three report indexes share one batch. Each has its own guard, so rerunning the
            ' batch creates only the ones that are missing.
            sqlCmd.CommandText = sqlStr
            sqlCmd.ExecuteNonQuery()

            ' The unique key uses the same five columns that the upsert in ProcesarFacturas_Core
            ' matches on, so each combination can have at most one row. If existing data already
            ' holds duplicates, creating the index fails, the catch runs and the function returns
            ' False.
            sqlStr =
                "IF NOT EXISTS ( " &
    "    SELECT 1 " &
    "    FROM sys.indexes " &
    "    WHERE name = 'UX_RfcFgCaj_Key' " &
    "      AND object_id = OBJECT_ID('dbo.RfcFgCaj')" &
    " ) " &
    "BEGIN " &
    "    CREATE UNIQUE INDEX UX_RfcFgCaj_Key " &
    "    ON dbo.RfcFgCaj (RfcFgCaj_Fecha, RfcFgCaj_Cajero, RfcFgCaj_MetodoPago, RfcFgCaj_Factura, RfcFgCaj_Serie); " &
    "END;"

            sqlCmd.CommandText = sqlStr
            sqlCmd.ExecuteNonQuery()

            ' Reached only after every DDL step and the optional rebuild finished without an
            ' exception escaping.
            RevisaBdRfc_FgCaj = True

        Catch ex As Exception

            ' The message is shown only when the run is interactive and msg is True. The log entry
            ' is written in every case.
            If mMet = "0" Then
                If msg Then
                    MsgBox("Error al crear tabla RfcFgCaj" & vbCrLf & vbCrLf & ex.Message & vbCrLf & vbCrLf &
                   "Favor de reiniciar el programa para eliminar este error.")
                End If
            End If
            Grabar_Bitacoras("Error al crear tabla RfcFgCaj - " & ex.Message, 0)

        Finally

            sqlCnn.Close()
            sqlCnn.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Creates RfcParametrosCxC and seeds the row with key '0001' in the same batch. An existing
    ''' table is never re-seeded, even if that row is missing.
    ''' </summary>
    Public Function RevisaBdRfc_ParametrosCxC(Optional msg As Boolean = True) As Boolean
        RevisaBdRfc_ParametrosCxC = False

        Dim sqlStr As String
        Dim sqlCmd As New SqlCommand
        Dim sqlCnn As New SqlConnection
        Dim vResultado As DataTable

        Try

            Dim objCnn As New SqlConnection
            objCnn.ConnectionString = modstrcnnBDRFC
            sqlCnn = objCnn

            sqlCnn.Open()
            sqlCmd.Connection = sqlCnn

            'Buscamos el esquema de las tablas.
            vResultado = sqlCnn.GetSchema("Columns")

            'Tabla RfcParametrosCxC
            If vResultado.Select("TABLE_NAME = 'RfcParametrosCxC'").Length = 0 Then

                sqlStr =
                " CREATE TABLE [dbo].[RfcParametrosCxC] (" &
                " [RfcParametrosCxC_ClaveParametros] char(4)," &
                " [RfcParametrosCxC_Tip] char(3)," &
                " [RfcParametrosCxC_Des] char(80)," &
                " [RfcParametrosCxC_Nat] char(1)," &
                " PRIMARY KEY CLUSTERED ([RfcParametrosCxC_ClaveParametros]) WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON)" &
                " ); " &
                    "INSERT INTO RfcParametrosCxC (RfcParametrosCxC_ClaveParametros) VALUES ('0001'); "

                sqlCmd.CommandText = sqlStr
                sqlCmd.ExecuteNonQuery()

            End If

            RevisaBdRfc_ParametrosCxC = True

        Catch ex As Exception
            If mMet = "0" Then
                If msg Then
                    MsgBox("Error al crear tabla RfcParametrosCxC" & vbCrLf & vbCrLf & ex.Message)
                End If
            End If
            Grabar_Bitacoras("Error al crear tabla RfcParametrosCxC - " & ex.Message, 0)
        Finally
            sqlCnn.Close()
            sqlCnn.Dispose()
        End Try

    End Function

#Region "Verificadores BD"

    ''' <summary>
    ''' Returns True only when BdPdv_Ventas exists on mInstPdv and its pdvcta table has at least one
    ''' row. A missing database returns False without a message.
    ''' </summary>
    Public Function UseBdPdvVentas() As Boolean

        UseBdPdvVentas = False

        mInstPdv = mInstPdv
        modSvrSql = modSvrSql

        If CheckDatabaseExists(mInstPdv, "BdPdv_Ventas") Then
            Try

                Dim strSql As String
                Dim total As Integer = 0

                ' POOLING=FALSE opens a new physical connection every time, and Connect Timeout=10
                ' limits the wait for an unreachable instance to ten seconds.
                Dim connectionString = "Data Source=" & mInstPdv & ";User ID=sa;Password=" & modPswSql &
                      ";Initial Catalog=BdPdv_Ventas;POOLING=FALSE;Connect Timeout=10"

                'Contamos las cuentas en pdvcta.
                strSql = "SELECT Count(*) FROM pdvcta"
                Using cn As New SqlClient.SqlConnection(connectionString)
                    cn.Open()
                    Using cmd As New SqlClient.SqlCommand(strSql, cn)
                        ' COUNT(*) comes back as an Object holding an Integer and is assigned to
                        ' total through VB's implicit conversion.
                        total = cmd.ExecuteScalar()
                    End Using
                End Using

                If total > 0 Then
                    UseBdPdvVentas = True
                Else
                    UseBdPdvVentas = False
                End If

            Catch ex As Exception
                If mMet = "0" Then MsgBox("Error al buscar datos en pdvcta " & vbCrLf & vbCrLf & ex.Message)
                Grabar_Bitacoras("Error al buscar datos en pdvcta  - " & ex.Message, 0)
                UseBdPdvVentas = False
            End Try
        End If

    End Function

    ''' <summary>
    ''' Looks the name up in master.dbo.sysdatabases on the given server. A connection or query
    ''' failure also returns False, so the caller cannot tell "absent" from "unreachable".
    ''' </summary>
    Public Function CheckDatabaseExists(ByVal server As String, _
                                        ByVal database As String) As Boolean

        CheckDatabaseExists = False

        Try
            Dim strSql As String
            Dim connectionString = "Data Source=" & server & _
            ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=master;POOLING=FALSE;Connect Timeout=10"

            'Checamos que exista la base de datos.
            strSql = _
 "select * from master.dbo.sysdatabases where name=@name"

            Using cn As New SqlClient.SqlConnection(connectionString)

                cn.Open()

                Using cmd As New SqlClient.SqlCommand(strSql, cn)

                    ' If(database, String.Empty) keeps the parameter from being Nothing. An empty
                    ' name matches no database.
                    cmd.Parameters.AddWithValue("@name", If(database, String.Empty))

                    Using rdr As SqlClient.SqlDataReader = cmd.ExecuteReader
                        CheckDatabaseExists = rdr.HasRows
                    End Using

                End Using

            End Using

        Catch ex As Exception

            If mMet = "0" Then MsgBox("Error al buscar base de datos " & database & vbCrLf & vbCrLf & ex.Message)
            Grabar_Bitacoras("Error al buscar base de datos - " & ex.Message, 0)
            CheckDatabaseExists = False

        End Try

    End Function

#End Region

#Region "CxC"

    ''' <summary>
    ''' The function has no declared return type, so it returns Object. With cli = "*" it returns a
    ''' DataTable of all clients; with any other value it returns a DatosClienteOpe, and callers
    ''' must cast according to the argument they passed.
    ''' </summary>
    Public Function Leer_DatosClienteCxC(cli As String)
        ' Retorna datos del cliente de la base de datos de cobranza y da credito. 'BdOpe'
        ' retorna un dt con todos los cliente, 
        ' si cli <> "*", retorna solo datos del cliente indicado en datos del cliente
        Dim cn As New SqlClient.SqlConnection
        ' dd keeps its default field values when no client matches or the query fails.
        Dim dd As New DatosClienteOpe
        Dim dt As New DataTable

        Try
            ' COALESCE gives an empty name, 30 days and an empty agent when those columns are
            ' NULL. The LEFT JOIN keeps clients without an agent and gives them an empty agent
            ' name.
            Dim sstq As String = "" &
                "SELECT " &
                "   OpeCli.OpeCli_Cve AS OpeCli_Cve, " &
                vbTab & "RTRIM(COALESCE(OpeCli.OpeCli_Nom, '')) AS OpeCli_Nom, " &
                vbTab & "COALESCE(OpeCli.OpeCli_Dia, 30) AS OpeCli_Dia, " &
                vbTab & "COALESCE(OpeCli.OpeCli_Age, '') AS OpeCli_Age, " &
                vbTab & "RTRIM(COALESCE(OpeAge.OpeAge_Nom, '')) AS OpeCli_NomAge" &
                " FROM " &
                vbTab & "dbo.OpeCli " &
                "LEFT JOIN dbo.OpeAge ON OpeCli.OpeCli_Age = OpeAge.OpeAge_Cve "

            ' The WHERE clause and its parameter are added under the same cli <> "*" test, so the
            ' placeholder and its value always appear together.
            If cli <> "*" Then sstq += " WHERE OpeCli_Cve = @cve "
            sstq += " ORDER BY OpeCli_Cve ASC;"

            Using cnn As New SqlClient.SqlConnection(modStrCnnBdOpe),
                     cmd As New SqlClient.SqlCommand(sstq, cnn) With {.CommandType = CommandType.Text}

                If cli <> "*" Then cmd.Parameters.AddWithValue("@cve", cli)
                Using dta As New SqlClient.SqlDataAdapter(cmd)
                    dta.Fill(dt)
                End Using
            End Using

            ' With "*" the table returns here. The same branch after the Finally covers the case
            ' where Fill threw.
            If cli = "*" Then
                Return dt
            ElseIf dt.Rows.Count > 0 Then
                ' Rows are filtered by client key. If several rows matched, the fields would hold
                ' the last one's values.
                For Each row As DataRow In dt.Rows
                    dd.Cliente = row.Item("OpeCli_Cve")
                    dd.NombreCliente = row.Item("OpeCli_Nom")
                    dd.Dias = row.Item("OpeCli_Dia")
                    dd.Agente = row.Item("OpeCli_Age")
                    dd.NombreAgente = row.Item("OpeCli_nomAge")
                Next
            End If

        Catch ex As Exception
            ' Only logged. The caller receives an empty DataTable or a DatosClienteOpe with
            ' default fields.
            Grabar_Bitacoras("Error en Leer_DatosClienteCxC - " & ex.Message, 0)
        Finally
            cn.Close()
            cn.Dispose()
        End Try

        If cli = "*" Then
            Return dt
        Else
            Return dd
        End If

    End Function

    ''' <summary>
    ''' Returns the credit days stored for a client in OpeCli. It starts at 30, but that default
    ''' survives only when an exception occurs; see the trace at the query.
    ''' </summary>
    Public Function Leer_DiasVencClientesCxC(ByVal cli As String) As Integer
        ' Funcion agregada para leer los días de crédito del cliente desde la base de datos de cxc
        Dim cmd As New SqlClient.SqlCommand
        Dim resultOpeCli_Dia As Integer = 30
        Dim cn As New SqlClient.SqlConnection

        Try

            cn.ConnectionString = modStrCnnBdOpe
            cn.Open()

            ' PreparaStr turns cli into a quoted literal, or into NULL when it is blank, and "=
            ' NULL" matches no row. With no row, ExecuteScalar returns Nothing, which VB converts
            ' to 0. A NULL OpeCli_Dia or a Nothing cli throws instead and leaves 30.
            Dim sql As String = "SELECT OpeCli_Dia FROM OpeCli WHERE OpeCli_Cve = " & PreparaStr(cli)

            cmd = New SqlClient.SqlCommand(sql, cn)
            resultOpeCli_Dia = cmd.ExecuteScalar

        Catch ex As Exception
            Grabar_Bitacoras("Error en Leer_DiasVencClientesCxC - " & ex.Message, 0)
        Finally
            cn.Close()
            cn.Dispose()
        End Try

        Return resultOpeCli_Dia

    End Function

    Friend Function EscapaLike(ByVal strValor As String) As String
        ' The LIKE wildcards and brackets of a typed filter text are enclosed in brackets so they
        ' match literally. Nothing (VB's Replace of "" gives it) counts as "".
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In strValor & ""
            ' For example, "50%" becomes "50[%]" and "a[b" becomes "a[[]b". Every other character
            ' is copied unchanged.
            If c = "*"c OrElse c = "%"c OrElse c = "["c OrElse c = "]"c Then
                sb.Append("[").Append(c).Append("]")
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Turns a value into an SQL string literal: a blank value gives the literal NULL without
    ''' quotes, single quotes are doubled and the result is trimmed and wrapped in quotes. For
    ''' example, " ab'c " becomes 'ab''c'. A Nothing argument throws at Trim.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        PreparaStr = "NULL" 'Valor por default si el string esta vacio.

        If strValor.Trim = "" Then Exit Function
        strValor = Replace(strValor, "'", "''")

        'Ok, entregamos el resultado.
        PreparaStr = "'" & strValor.Trim & "'"
    End Function

#End Region

#Region "Funciones Facturacion"

    ''' <summary>
    ''' Updates the receivables header (CxcDoc) and detail (CxcCdx) for one document folio, writing
    ''' only the fields that were supplied. CxcDoc_Ref is always set. The dates are written only
    ''' when modo is 2 or 4 and the value is present.
    ''' </summary>
    Public Sub ActualizarTablasCxCDocCdx(folio As String, nom As String, fac As String, fec As Date?, ven As Date?, modo As Integer)
        ' Genera query dinámicamente para actualizar 
        ' - Tbls CxcDoc  y CxcCdx con datos enviados
        ' OJO, se omite actualizar InsertarOrdenCxP

        ' Construir la consulta de actualización para CxcDoc
        Dim sqlUpdateCxcDoc As String
        ' Construir consulta de actualización para CxcCdx
        Dim sqlUpdateCxcCdx As String

        ' Listas para almacenar partes de la consulta
        Dim updateCxcDocParts As New List(Of String)
        ' CxcCdx starts with no fields because it has no reference column to set, so its update
        ' can end up empty and be skipped.
        Dim updateCxcCdxParts As New List(Of String)


        ' Construir la consulta de actualización para CxcDoc
        updateCxcDocParts.Add("CxcDoc_Ref = @fac")

        ' Agregar campos solo si los datos están disponibles
        If Not String.IsNullOrEmpty(nom) Then
            updateCxcDocParts.Add("CxcDoc_Nom = @nom")
            updateCxcCdxParts.Add("CxcCdx_Nom = @nom")
        End If

        ' Example: modo 2, nom "" and only fec set gives "UPDATE CxcDoc SET CxcDoc_Ref = @fac,
        ' CxcDoc_Fec = @fec" and "UPDATE CxcCdx SET CxcCdx_Fec = @fec". With modo 1 and no name,
        ' only CxcDoc_Ref is updated.
        If modo = 2 OrElse modo = 4 Then

            If fec.HasValue Then
                updateCxcDocParts.Add("CxcDoc_Fec = @fec")
                updateCxcCdxParts.Add("CxcCdx_Fec = @fec")
            End If

            If ven.HasValue Then
                updateCxcDocParts.Add("CxcDoc_Ven = @ven")
                updateCxcCdxParts.Add("CxcCdx_Ven = @ven")
            End If
        End If

        sqlUpdateCxcDoc = "UPDATE CxcDoc SET " &
                      String.Join(", ", updateCxcDocParts.ToArray()) &
                      " WHERE CxcDoc_Doc = @folio;"

        ' Nothing marks "no CxcCdx update". String.IsNullOrEmpty checks it below.
        sqlUpdateCxcCdx = Nothing
        If updateCxcCdxParts.Count > 0 Then
            sqlUpdateCxcCdx = "UPDATE CxcCdx SET " &
                      String.Join(", ", updateCxcCdxParts.ToArray()) &
                      " WHERE CxcCdx_Doc = @folio;"
        End If

        Try
            ' Aquí realizamos las actualizaciones en la base de datos
            Using cn As New SqlClient.SqlConnection(modStrCnnBdCxC)
                cn.Open()

                ' Ejecutar la actualización de CxcDoc
                Using cmd As New SqlClient.SqlCommand(sqlUpdateCxcDoc, cn)
                    ' Parameters are added under exactly the conditions that added their
                    ' placeholders above. Changing one set of conditions without the other leaves
                    ' a placeholder with no value and the command fails.
                    cmd.Parameters.AddWithValue("@fac", fac)
                    cmd.Parameters.AddWithValue("@folio", folio)

                    ' Agregar parámetros solo si están presentes
                    If Not String.IsNullOrEmpty(nom) Then cmd.Parameters.AddWithValue("@nom", nom)

                    If modo = 2 OrElse modo = 4 Then
                        If fec.HasValue Then cmd.Parameters.AddWithValue("@fec", fec.Value)
                    End If
                    If modo = 2 OrElse modo = 4 Then
                        If ven.HasValue Then cmd.Parameters.AddWithValue("@ven", ven.Value)
                    End If

                    cmd.ExecuteNonQuery()
                End Using

                ' Ejecutar la actualización de CxcCdx si hay algo que actualizar
                If Not String.IsNullOrEmpty(sqlUpdateCxcCdx) Then
                    Using cmd As New SqlClient.SqlCommand(sqlUpdateCxcCdx, cn)

                        cmd.Parameters.AddWithValue("@folio", folio)
                        If Not String.IsNullOrEmpty(nom) Then cmd.Parameters.AddWithValue("@nom", nom)

                        If modo = 2 OrElse modo = 4 Then
                            If fec.HasValue Then cmd.Parameters.AddWithValue("@fec", fec.Value)
                        End If
                        If modo = 2 OrElse modo = 4 Then
                            If ven.HasValue Then cmd.Parameters.AddWithValue("@ven", ven.Value)
                        End If

                        cmd.ExecuteNonQuery()
                    End Using
                End If

            End Using

        Catch ex As Exception
            If mMet = "0" Then MsgBox("Error al actualizar Tablas CxcDoc y CxcCdx." & vbCrLf & vbCrLf & ex.Message)
            Grabar_Bitacoras("Error al actualizar Tablas CxcDoc y CxcCdx - " & ex.Message, 0)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts or updates the CxcDox row keyed by folio. CxcDox_Folio receives fac, not folio,
    ''' while folio is the CxcDox_Cve key. The agent, agent name and series are written only when
    ''' modo is 3 or 4 and the value is non-empty.
    ''' </summary>
    Public Sub ActualizarOInsertarCxcDox(folio As String, age As String, nomAge As String, serie As String, fac As String, modo As Integer)
        ' Prepara query dinámicamente para actualizar o insertar según exista la facturas
        ' - Tbl CxcDox        

        ' Consultas SQL dinámicas
        Dim sqlSelect As String = "SELECT COUNT(1) FROM CxcDox WHERE CxcDox_Cve = @folio"
        Dim sqlUpdate As String
        Dim sqlInsert As String

        ' Construcción dinámica de campos para UPDATE e INSERT en CxcDox
        Dim updateCampos As New List(Of String)
        Dim insertCampos As New List(Of String)
        Dim insertValues As New List(Of String)

        ' Agregamos CxcDox_Folio al UPDATE siempre con el valor de fac en lugar de folio
        updateCampos.Add("CxcDox_Folio = @fac")
        ' Folio and Cve are always part of an insert. Their parameters are added unconditionally
        ' in both branches below.
        insertCampos.AddRange({"CxcDox_Folio", "CxcDox_Cve"})
        insertValues.AddRange({"@fac", "@folio"})


        ' Determinar si los campos CxcDox_Age, CxcDox_NomAge, CxcDox_Serie deben estar presentes
        Dim includeAge As Boolean = (modo = 3 OrElse modo = 4) AndAlso Not String.IsNullOrEmpty(age)
        Dim includeNomAge As Boolean = (modo = 3 OrElse modo = 4) AndAlso Not String.IsNullOrEmpty(nomAge)
        Dim includeSerie As Boolean = (modo = 3 OrElse modo = 4) AndAlso Not String.IsNullOrEmpty(serie)

        ' Agregar campos y parámetros dinámicamente para UPDATE e INSERT en CxcDox
        If includeAge Then
            updateCampos.Add("CxcDox_Age = @age")
            insertCampos.Add("CxcDox_Age")
            insertValues.Add("@age")
        End If
        If includeNomAge Then
            updateCampos.Add("CxcDox_NomAge = @nomAge")
            insertCampos.Add("CxcDox_NomAge")
            insertValues.Add("@nomAge")
        End If
        If includeSerie Then
            updateCampos.Add("CxcDox_Serie = @serie")
            insertCampos.Add("CxcDox_Serie")
            insertValues.Add("@serie")
        End If

        ' Construir el SQL para UPDATE e INSERT en CxcDox
        sqlUpdate = "UPDATE CxcDox SET " & String.Join(", ", updateCampos.ToArray()) & " WHERE CxcDox_Cve = @folio"
        sqlInsert = "INSERT INTO CxcDox (" & String.Join(", ", insertCampos.ToArray()) & ") VALUES (" &
                    String.Join(", ", insertValues.ToArray()) & ")"

        Try

            ' Realizamos la actualización o inserción en la base de datos
            Using cn As New SqlClient.SqlConnection(modStrCnnBdCxC)
                cn.Open()

                ' Verificamos si la factura ya existe
                Dim existe As Boolean
                Using cmd As New SqlClient.SqlCommand(sqlSelect, cn)

                    cmd.Parameters.AddWithValue("@folio", folio)
                    ' Convert.ToBoolean turns the COUNT result into True for any non-zero count,
                    ' so duplicate keys still take the update branch and update every one of them.
                    existe = Convert.ToBoolean(cmd.ExecuteScalar())
                End Using

                ' Si existe, actualizamos; si no, insertamos
                If existe Then

                    ' UPDATE en CxcDox
                    Using cmd As New SqlClient.SqlCommand(sqlUpdate, cn)
                        ' Agregar parámetros condicionalmente
                        cmd.Parameters.AddWithValue("@fac", IIf(String.IsNullOrEmpty(fac), DBNull.Value, fac))

                        ' An empty fac is sent as DBNull, so CxcDox_Folio, an int column, becomes
                        ' NULL. A non-empty fac must be text that SQL Server can convert to int.
                        cmd.Parameters.AddWithValue("@folio", folio)

                        ' Los parámetros se agregan solo si es necesario
                        If includeAge Then cmd.Parameters.AddWithValue("@age", age)
                        If includeNomAge Then cmd.Parameters.AddWithValue("@nomAge", nomAge)
                        If includeSerie Then cmd.Parameters.AddWithValue("@serie", serie)

                        cmd.ExecuteNonQuery()
                    End Using

                Else
                    ' INSERT en CxcDox
                    Using cmd As New SqlClient.SqlCommand(sqlInsert, cn)
                        ' Agregar parámetros condicionalmente
                        cmd.Parameters.AddWithValue("@fac", IIf(String.IsNullOrEmpty(fac), DBNull.Value, fac))

                        cmd.Parameters.AddWithValue("@folio", folio)
                        ' Los parámetros se agregan solo si es necesario
                        If includeAge Then cmd.Parameters.AddWithValue("@age", age)
                        If includeNomAge Then cmd.Parameters.AddWithValue("@nomAge", nomAge)
                        If includeSerie Then cmd.Parameters.AddWithValue("@serie", serie)

                        ' The insert receives the same conditional parameters as its column list,
                        ' in the same order as the update.
                        cmd.ExecuteNonQuery()
                    End Using

                End If

            End Using

        Catch ex As Exception
            ' Errors in the existence check, the update or the insert all land here. Nothing is
            ' retried.
            If mMet = "0" Then MsgBox("Error al actualizar Tablas CxcDox." & vbCrLf & vbCrLf & ex.Message)
            Grabar_Bitacoras("Error al actualizar Tablas CxcDox - " & ex.Message, 0)
        End Try

    End Sub

#End Region

#Region "RfcFgCaj"

    ''' <summary>
    ''' Fills blank RfcFgCaj_Uuid values from the RfcFacturas tables of every yearly RFC database of
    ''' this branch and logs how many rows were updated. ExecuteCore calls it after the RfcFgCaj
    ''' rebuild.
    ''' </summary>
    Public Function ActualizaUuidFgCaj() As Boolean

        ActualizaUuidFgCaj = False

        Dim cn As New SqlClient.SqlConnection

        Try
            Dim cmd As New SqlCommand
            Dim sqlStr As String
            Dim usSucursal As String
            Dim objCnn As New SqlClient.SqlConnection
            objCnn.ConnectionString = modstrcnnBDRFC
            cn = objCnn
            cn.Open()
            cmd.Connection = cn
            ' The branch key used in the database-name pattern comes from modClaveLicencia.
            usSucursal = modClaveLicencia
            ' The batch collects the distinct invoice and series pairs that lack a UUID into
            ' #Keys. A cursor then walks the databases named BDRfc_<branch>_<four digits starting
            ' with 1 or 2> and runs dynamic SQL that copies matching invoices with a UUID into
            ' #Fact. The temp tables are visible inside sp_executesql because they were created in
            ' the outer scope. Inside the N'...' string, '''' becomes '' (an empty literal), and
            ' COLLATE DATABASE_DEFAULT avoids collation conflicts between databases.
            sqlStr =
    " DECLARE @Sucursal varchar(6) = @pSucursal; " &
    " DECLARE @Sql nvarchar(max); " &
    " " &
    " IF OBJECT_ID('tempdb..#Keys') IS NOT NULL DROP TABLE #Keys; " &
    " CREATE TABLE #Keys (Factura varchar(50) NOT NULL, Serie varchar(50) NOT NULL); " &
    " " &
    " INSERT INTO #Keys(Factura, Serie) " &
    " SELECT DISTINCT " &
    "     RTRIM(LTRIM(ISNULL(c.RfcFgCaj_Factura,''))) AS Factura, " &
    "     RTRIM(LTRIM(ISNULL(c.RfcFgCaj_Serie,'')))   AS Serie " &
    " FROM dbo.RfcFgCaj c " &
    " WHERE (c.RfcFgCaj_Uuid IS NULL OR LTRIM(RTRIM(c.RfcFgCaj_Uuid)) = ''); " &
    " " &
    " IF OBJECT_ID('tempdb..#Fact') IS NOT NULL DROP TABLE #Fact; " &
    " CREATE TABLE #Fact ( " &
    "     Factura   varchar(50) NOT NULL, " &
    "     Serie     varchar(50) NOT NULL, " &
    "     Uuid      char(40)    NOT NULL, " &
    "     StatusFac int         NULL, " &
    "     Fecha     datetime    NULL " &
    " ); " &
    " " &
    " DECLARE dbs CURSOR LOCAL FAST_FORWARD FOR " &
    " SELECT name FROM sys.databases " &
    " WHERE name LIKE 'BDRfc_' + @Sucursal + '_[1-2][0-9][0-9][0-9]'; " &
    " " &
    " DECLARE @Db sysname; " &
    " OPEN dbs; " &
    " FETCH NEXT FROM dbs INTO @Db; " &
    " WHILE @@FETCH_STATUS = 0 " &
    " BEGIN " &
    "     SET @Sql = N' " &
    "     INSERT INTO #Fact(Factura, Serie, Uuid, StatusFac, Fecha) " &
    "     SELECT " &
    "         RTRIM(LTRIM(ISNULL(f.RfcFacturas_Factura, ''''))) AS Factura, " &
    "         RTRIM(LTRIM(ISNULL(f.RfcFacturas_FeSer,   ''''))) AS Serie, " &
    "         LEFT(RTRIM(LTRIM(f.RfcFacturas_Uuid)), 40)        AS Uuid, " &
    "         f.RfcFacturas_StatusFac, " &
    "         f.RfcFacturas_Fecha " &
    "     FROM ' + QUOTENAME(@Db) + N'.dbo.RfcFacturas f " &
    "     JOIN #Keys k " &
    "       ON k.Factura COLLATE DATABASE_DEFAULT = RTRIM(LTRIM(ISNULL(f.RfcFacturas_Factura, ''''))) COLLATE DATABASE_DEFAULT " &
    "      AND k.Serie   COLLATE DATABASE_DEFAULT = RTRIM(LTRIM(ISNULL(f.RfcFacturas_FeSer,   ''''))) COLLATE DATABASE_DEFAULT " &
    "     WHERE f.RfcFacturas_Uuid IS NOT NULL " &
    "       AND LTRIM(RTRIM(f.RfcFacturas_Uuid)) <> '''';'; " &
    "      EXEC sp_executesql @Sql; " &
    "     FETCH NEXT FROM dbs INTO @Db; " &
    " END " &
    " CLOSE dbs; DEALLOCATE dbs; " &
    " " &
    " UPDATE c " &
    " SET c.RfcFgCaj_Uuid = x.Uuid " &
    " FROM dbo.RfcFgCaj c " &
    " OUTER APPLY ( " &
    "     SELECT TOP (1) f.Uuid " &
    "     FROM #Fact f " &
    "     WHERE f.Factura COLLATE DATABASE_DEFAULT = RTRIM(LTRIM(ISNULL(c.RfcFgCaj_Factura,''))) COLLATE DATABASE_DEFAULT " &
    "       AND f.Serie   COLLATE DATABASE_DEFAULT = RTRIM(LTRIM(ISNULL(c.RfcFgCaj_Serie,'')))   COLLATE DATABASE_DEFAULT " &
    "     ORDER BY " &
    "       CASE WHEN ISNULL(f.StatusFac,0) = 1 THEN 1 ELSE 0 END DESC, " &
    "       ISNULL(f.Fecha, '19000101') DESC " &
    " ) x " &
    " WHERE (c.RfcFgCaj_Uuid IS NULL OR LTRIM(RTRIM(c.RfcFgCaj_Uuid)) = '') " &
    "   AND x.Uuid IS NOT NULL; " &
    " " &
    " SELECT @@ROWCOUNT AS FilasActualizadas;"

            ' Parameters
            cmd.Parameters.Clear()
            ' The candidate for each blank row is chosen by OUTER APPLY TOP (1): invoices with
            ' StatusFac 1 first, then the latest date. For example, a cancelled copy dated later
            ' loses to an active one. Rows with no candidate keep their blank UUID.
            cmd.CommandType = CommandType.Text

            cmd.CommandText = sqlStr
            ' The parameter is VarChar(6), the same width as @Sucursal in the batch.
            cmd.Parameters.Add("@pSucursal", SqlDbType.VarChar, 6).Value = usSucursal
            ' The last statement is SELECT @@ROWCOUNT, so the scalar is the number of rows the
            ' UPDATE changed.
            Dim filas As Integer = Convert.ToInt32(cmd.ExecuteScalar())
            Grabar_Bitacoras("Proceso RfcFgCaj, " & filas.ToString("N0") & " actualizaciones de Uuid.", 0)
            ActualizaUuidFgCaj = True


        Catch ex As Exception
            ' Both the short message and the full exception text are logged. The temp tables
            ' disappear when the connection closes.
            ActualizaUuidFgCaj = False
            Grabar_Bitacoras("Proceso RfcFgCaj, Error al actualizar Uuid en las filas de la tabla RfcFgCaj, " & ex.Message, 0)
            Grabar_Bitacoras(ex.ToString, 0)

        Finally
            cn.Close()
            cn.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Proceso en background por BackgroundWorker. Envía progreso a la UI.
    ''' </summary>
    Public Sub UpdateRfcFgCaj_Background(bw As System.ComponentModel.BackgroundWorker,
                                         e As System.ComponentModel.DoWorkEventArgs,
                                         Optional checkBd As Boolean = False)
        ' Both arguments are required here because progress reporting and cancellation go through
        ' them. enableCancel is passed as True.
        If bw Is Nothing Then Throw New ArgumentNullException(NameOf(bw))
        If e Is Nothing Then Throw New ArgumentNullException(NameOf(e))
        ExecuteCore(bw, e, True, checkBd)
    End Sub

    ''' <summary>
    ''' Proceso sincrónico (thread actual). NO requiere BackgroundWorker.
    ''' Llamen esto desde su hilo UI si prefieren bloquear la pantalla.
    ''' </summary>
    Public Function UpdateRfcFgCaj_Sync(Optional checkBd As Boolean = False) As Boolean
        ' Passing Nothing turns Report and IsCancelled into no-ops. The result is always True.
        ' Exceptions thrown by ExecuteCore are not caught here and reach the caller.
        ExecuteCore(Nothing, Nothing, False, checkBd)
        Return True
    End Function

    ''' <summary>
    ''' Core que se ejecuta en background **o** en el hilo actual.
    ''' </summary>
    Private Sub ExecuteCore(bw As System.ComponentModel.BackgroundWorker, e As System.ComponentModel.DoWorkEventArgs, enableCancel As Boolean, checkBd As Boolean)
        ' 0) Validar existencia de BdPdv_Ventas
        If Not CheckDatabaseExists(mInstPdv, "BdPdv_Ventas") Then
            ' Without BdPdv_Ventas the cashier lookup has no accounts to work with, so the run
            ' stops before anything in RfcFgCaj changes.
            Report(bw, "No se encuentra la base de datos BdPdv_Ventas.", 0, 0)
            Grabar_Bitacoras("Proceso RfcFgCaj, No se encuentra la base de datos BdPdv_Ventas.", 0)
            If enableCancel AndAlso e IsNot Nothing Then e.Cancel = True
            Return
        End If

        ' 1) Crear/validar tabla destino (opcional)
        If checkBd AndAlso Not RevisaBdRfc_FgCaj(False) Then
            ' checkBd must stay False when this runs from RevisaBdRfc_FgCaj, because with True the
            ' two functions would call each other in a loop.
            Report(bw, "Error al revisar y/o crear la tabla RfcFgCaj.", 0, 0)
            Grabar_Bitacoras("Proceso RfcFgCaj, Error al revisar y/o crear la tabla RfcFgCaj.", 0)
            If enableCancel AndAlso e IsNot Nothing Then e.Cancel = True
            Return
        End If

        ' 2) Cargar catálogos
        Dim connectionString As String
        ' The DataTables hold complete copies of each source. The dictionaries built from them
        ' give lookup by folio or invoice number without a query per invoice.
        Dim dtFacturas As New DataTable
        Dim dtTickets As New DataTable
        Dim dtCuenta As New DataTable
        Dim dtCuentaHoy As New DataTable
        Dim idxTkt As Dictionary(Of Integer, DataRow) = Nothing
        Dim idxCta As Dictionary(Of Integer, DataRow) = Nothing
        Dim idxTktByFac As Dictionary(Of Integer, List(Of DataRow)) = Nothing
        Dim idxCtaPdv As Dictionary(Of Integer, DataRow) = Nothing

        ' Cancellation is checked between loading phases. CancelAndExit only marks e.Cancel, and
        ' the Return right after it stops the run.
        If enableCancel AndAlso IsCancelled(bw) Then
            CancelAndExit(bw, e)
            Return
        End If
        Report(bw, "Cargando facturas...", 0, 0)
        ' Only active invoices (StatusFac '1') with a positive subtotal are processed. With none,
        ' the run stops before touching RfcFgCaj and ActualizaUuidFgCaj is not called.
        Dim sql As String =
            "SELECT * FROM RfcFacturas WHERE RfcFacturas_StatusFac = '1' AND RfcFacturas_Subtotal > 0 ORDER BY RfcFacturas_Factura;"
        Using cn As New SqlClient.SqlConnection(modstrcnnBDRFC),
              cmd As New SqlClient.SqlCommand(sql, cn),
              da As New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtFacturas)
        End Using
        Grabar_Bitacoras("Proceso RfcFgCaj, Cargando " & dtFacturas.Rows.Count.ToString("N0") & " facturas...", 0)
        If dtFacturas.Rows.Count = 0 Then
            Report(bw, "No hay facturas para procesar.", 0, 0)
            Grabar_Bitacoras("Proceso RfcFgCaj, No hay facturas para procesar.", 0)
            Return
        End If

        If enableCancel AndAlso IsCancelled(bw) Then
            CancelAndExit(bw, e)
            Return
        End If
        Report(bw, "Cargando tickets...", 0, 0)
        sql = "SELECT * FROM RfcTkt ORDER BY RfcTkt_Fac, RfcTkt_Tkt;"
        Using cn As New SqlClient.SqlConnection(modstrcnnBDRFC),
              cmd As New SqlClient.SqlCommand(sql, cn),
              da As New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtTickets)
        End Using
        Grabar_Bitacoras("Proceso RfcFgCaj, Cargando " & dtTickets.Rows.Count.ToString("N0") & " tickets...", 0)
        ' With no tickets the run stops silently: nothing is reported, nothing is written and
        ' ActualizaUuidFgCaj does not run.
        If dtTickets.Rows.Count = 0 Then Return

        idxTkt = BuildIndexInteger(dtTickets, 2)
        ' Tickets are grouped by invoice for the fallback lookup when an invoice has no usable
        ' FolioNota.
        idxTktByFac = BuildIdxTktByFactura(dtTickets)   ' <-- índice por factura

        If enableCancel AndAlso IsCancelled(bw) Then
            CancelAndExit(bw, e)
            Return
        End If
        Report(bw, "Cargando cuentas...", 0, 0)
        ' Closed, open-flagged accounts from BdPdv_Ventas. The columns are aliased fecvta, sta,
        ' caj and fol so TryResolveCajeroByFolio can read rv("caj") the same way from both account
        ' sources.
        sql = "SELECT pdvcta_fechaventa as fecvta, pdvcta_status as sta, pdvcta_caj as caj, pdvcta_fol as fol FROM pdvcta WHERE pdvcta_fol > 0 AND pdvcta_status = 1 AND pdvcta_staabi = '1' ORDER BY pdvcta_fol ASC;"
        connectionString = "Data Source=" & mInstPdv & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BdPdv_Ventas;POOLING=FALSE;Connect Timeout=10"
        Using cn As New SqlClient.SqlConnection(connectionString),
              cmd As New SqlClient.SqlCommand(sql, cn),
              da As New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCuenta)
        End Using
        Grabar_Bitacoras("Proceso RfcFgCaj, Cargando " & dtCuenta.Rows.Count.ToString("N0") & " cuentas...", 0)
        ' As with tickets, an empty account table stops the run without a report.
        If dtCuenta.Rows.Count = 0 Then Return
        ' The column position of "fol" is found by name because BuildIndexInteger takes an
        ' ordinal.
        Dim colCtaFol As Integer = dtCuenta.Columns.IndexOf("fol")
        idxCta = BuildIndexInteger(dtCuenta, colCtaFol) ' Clave INTEGER

        If enableCancel AndAlso IsCancelled(bw) Then
            CancelAndExit(bw, e)
            Return
        End If
        Report(bw, "Cargando cuentas de hoy...", 0, 0)
        ' Current-day accounts from BdPdv use different column names and no status filter, but the
        ' aliases match the previous query. An empty result is allowed and simply yields an empty
        ' index.
        sql = "SELECT pdvcta_fec as fecvta, pdvcta_sta as sta, pdvcta_caj as caj, pdvcta_fol as fol FROM pdvcta WHERE pdvcta_fol > 0 AND pdvcta_staabi = '1' ORDER BY pdvcta_fol ASC;"
        connectionString = "Data Source=" & mInstPdv & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BdPdv;POOLING=FALSE;Connect Timeout=10"
        Using cn As New SqlClient.SqlConnection(connectionString),
              cmd As New SqlClient.SqlCommand(sql, cn),
              da As New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCuentaHoy)
        End Using
        Grabar_Bitacoras("Proceso RfcFgCaj, Cargando " & dtCuentaHoy.Rows.Count.ToString("N0") & " cuentas de hoy...", 0)
        Dim colCtaFol2 As Integer = dtCuentaHoy.Columns.IndexOf("fol")
        idxCtaPdv = BuildIndexInteger(dtCuentaHoy, colCtaFol2) ' Clave INTEGER

        If enableCancel AndAlso IsCancelled(bw) Then
            CancelAndExit(bw, e)
            Return
        End If
        ' 4) Procesar
        ProcesarFacturas_Core(bw, e, enableCancel, dtFacturas, idxCta, idxTktByFac, idxCtaPdv)
        ' Runs after ProcesarFacturas_Core has committed, so rows that were just inserted without
        ' a UUID can also be filled from the yearly databases.
        ActualizaUuidFgCaj()
    End Sub

    ''' <summary>
    ''' Lógica central (UI-agnóstica). Reporta progreso y maneja cancelación si se pide.
    ''' </summary>
    Private Sub ProcesarFacturas_Core(bw As System.ComponentModel.BackgroundWorker,
                                      e As System.ComponentModel.DoWorkEventArgs,
                                      enableCancel As Boolean,
                                      dtFacturas As DataTable,
                                      idxCta As Dictionary(Of Integer, DataRow),
                                      idxTktByFac As Dictionary(Of Integer, List(Of DataRow)),
                                      idxCtaPdv As Dictionary(Of Integer, DataRow))
        ' vContCtaRevisadas counts every invoice examined, while vContFacturasOk counts only those
        ' written to RfcFgCaj.
        Dim totalFacturas As Integer = dtFacturas.Rows.Count
        Dim vContCtaRevisadas As Integer = 0
        Dim vContFacturasOk As Integer = 0

        Report(bw, "Procesando facturas...", 0, totalFacturas)
        Grabar_Bitacoras("Proceso RfcFgCaj, Procesando " & totalFacturas.ToString("N0") & " facturas...", 0)

        Using cn As New SqlClient.SqlConnection(modstrcnnBDRFC)
            cn.Open()

            ' All upserts share one transaction. An exception or a cancellation leaves no partial
            ' rebuild, because disposing an uncommitted transaction rolls it back.
            Using tran As SqlClient.SqlTransaction = cn.BeginTransaction(IsolationLevel.ReadCommitted)
                ' The UPDATE matches the same five columns as UX_RfcFgCaj_Key. When no row
                ' matches, @@ROWCOUNT is 0 and the INSERT runs. SET NOCOUNT ON suppresses the
                ' per-statement row-count messages.
                Dim sqlUpdateInsert As String =
                "SET NOCOUNT ON;
UPDATE T WITH (UPDLOCK)
   SET T.RfcFgCaj_FechaVenta = @fechaventa,
       T.RfcFgCaj_Uuid       = @uuid
FROM dbo.RfcFgCaj AS T
WHERE T.RfcFgCaj_Fecha = @fecha
  AND T.RfcFgCaj_Cajero = @cajero
  AND T.RfcFgCaj_MetodoPago = @metodopago
  AND T.RfcFgCaj_Factura = @factura
  AND T.RfcFgCaj_Serie = @serie;
IF @@ROWCOUNT = 0
BEGIN
   INSERT INTO dbo.RfcFgCaj
   (RfcFgCaj_Fecha, RfcFgCaj_Cajero, RfcFgCaj_MetodoPago, RfcFgCaj_Factura, RfcFgCaj_Serie, RfcFgCaj_FechaVenta, RfcFgCaj_Uuid)
   VALUES (@fecha, @cajero, @metodopago, @factura, @serie, @fechaventa, @uuid);
END;"

                Using cmd As New SqlClient.SqlCommand(sqlUpdateInsert, cn, tran)
                    cmd.CommandType = CommandType.Text
                    ' Each parameter has an explicit type and size so Prepare can compile the
                    ' statement once. The char sizes 4, 10 and 40 match the RfcFgCaj columns.
                    cmd.Parameters.Add("@fecha", SqlDbType.Date)
                    cmd.Parameters.Add("@cajero", SqlDbType.Char, 4)
                    cmd.Parameters.Add("@metodopago", SqlDbType.Int)
                    cmd.Parameters.Add("@factura", SqlDbType.Int)
                    cmd.Parameters.Add("@serie", SqlDbType.Char, 10)
                    cmd.Parameters.Add("@fechaventa", SqlDbType.Date)
                    cmd.Parameters.Add("@uuid", SqlDbType.Char, 40)
                    cmd.Prepare()

                    For Each rFact As DataRow In dtFacturas.Rows
                        If enableCancel AndAlso IsCancelled(bw) Then
                            ' On cancellation the rollback is attempted inside its own Try and
                            ' e.Cancel is set. The thrown OperationCanceledException then leaves
                            ' ExecuteCore without running ActualizaUuidFgCaj.
                            Try : tran.Rollback() : Catch : End Try
                            If e IsNot Nothing Then e.Cancel = True
                            Throw New OperationCanceledException("Cancelado por el usuario.")
                        End If

                        ' Fecha, Factura and FecTkt are converted without a DBNull check. A NULL
                        ' in any of them throws, which aborts the loop and rolls back every row
                        ' written so far.
                        Dim fechaCta As Date = CDate(rFact("RfcFacturas_Fecha"))
                        Dim numCta As Integer = CInt(rFact("RfcFacturas_Factura"))
                        Dim fechaVenta As Date = CDate(rFact("RfcFacturas_FecTkt"))
                        Dim metodoPago As Integer = 0
                        ' The payment method comes from RfcFacturas_Cc and is 0 when that column
                        ' is NULL or empty.
                        If Not Convert.IsDBNull(rFact("RfcFacturas_Cc")) AndAlso rFact("RfcFacturas_Cc").ToString.Length > 0 Then metodoPago = Convert.ToInt32(rFact("RfcFacturas_Cc"))
                        Dim serie As String = If(Convert.IsDBNull(rFact("RfcFacturas_FeSer")), String.Empty, rFact("RfcFacturas_FeSer").ToString)
                        Dim uuid As String = If(Convert.IsDBNull(rFact("RfcFacturas_Uuid")), String.Empty, rFact("RfcFacturas_Uuid").ToString)

                        Dim cajero As String = Nothing
                        Dim resolvedCajero As Boolean = False

                        ' 1) Resolver por RfcFacturas_FolioNota si viene en DataTable
                        Dim folioNota As Integer = 0
                        ' The FolioNota column is optional in the SELECT * result, so its presence
                        ' is checked before reading it. A folio of 0 or less skips straight to the
                        ' ticket fallback.
                        If dtFacturas.Columns.Contains("RfcFacturas_FolioNota") AndAlso
                           Not Convert.IsDBNull(rFact("RfcFacturas_FolioNota")) Then
                            folioNota = Convert.ToInt32(rFact("RfcFacturas_FolioNota"))
                        End If
                        If folioNota > 0 Then
                            resolvedCajero = TryResolveCajeroByFolio(folioNota, idxCta, idxCtaPdv, cajero)
                        End If

                        ' 2) Fallback: buscar folios en RfcTkt (por factura)
                        If Not resolvedCajero Then
                            ' The invoice's tickets are tried in ticket order. The first ticket
                            ' whose folio maps to a non-empty cashier is used.
                            Dim listTkts As List(Of DataRow) = Nothing
                            If idxTktByFac IsNot Nothing AndAlso idxTktByFac.TryGetValue(numCta, listTkts) AndAlso listTkts Is Nothing = False AndAlso listTkts.Count > 0 Then
                                For Each rTkt As DataRow In listTkts
                                    Dim folioTkt As Integer = Convert.ToInt32(rTkt("RfcTkt_Tkt"))
                                    If TryResolveCajeroByFolio(folioTkt, idxCta, idxCtaPdv, cajero) Then
                                        resolvedCajero = True ' se quedó un valor no-nulo en 'cajero'
                                        Exit For
                                    End If
                                Next
                            End If
                        End If

                        ' An invoice with no resolvable cashier is counted as examined but gets no
                        ' RfcFgCaj row. Progress is reported every fifth invoice and at the last
                        ' one; with 12 invoices, at 5, 10 and 12.
                        If Not resolvedCajero Then
                            vContCtaRevisadas += 1
                            If (vContCtaRevisadas Mod 5 = 0) OrElse (vContCtaRevisadas = totalFacturas) Then
                                Report(bw, "Procesando facturas...", vContCtaRevisadas, totalFacturas)
                            End If
                        Else
                            ' Upsert (Update por Fecha+Cajero+Metodo+Factura+Serie; si no afecta filas, INSERT)
                            cmd.Parameters("@fecha").Value = fechaCta
                            ' The prepared command is reused for every invoice with only the
                            ' parameter values changed. cajero is non-empty here because a
                            ' successful lookup guarantees it.
                            cmd.Parameters("@cajero").Value = cajero
                            cmd.Parameters("@metodopago").Value = metodoPago
                            cmd.Parameters("@factura").Value = numCta
                            cmd.Parameters("@serie").Value = serie
                            cmd.Parameters("@fechaventa").Value = fechaVenta
                            cmd.Parameters("@uuid").Value = uuid
                            cmd.ExecuteNonQuery()

                            vContCtaRevisadas += 1
                            vContFacturasOk += 1
                            If (vContCtaRevisadas Mod 5 = 0) OrElse (vContCtaRevisadas = totalFacturas) Then
                                Report(bw, "Procesando facturas...", vContCtaRevisadas, totalFacturas)
                            End If
                        End If
                    Next

                    ' Both counts are logged before the commit, so they describe the work done
                    ' even if the commit then fails.
                    Grabar_Bitacoras("Proceso RfcFgCaj, Total de facturas procesadas " & vContCtaRevisadas.ToString("N0"), 0)
                    Grabar_Bitacoras("Proceso RfcFgCaj, Total de facturas insertadas/actualizadas " & vContFacturasOk.ToString("N0"), 0)

                    tran.Commit()
                End Using
            End Using
        End Using

    End Sub

    ' Normaliza y resuelve el cajero desde pdvcta / pdvcta (hoy) usando índices por folio
    Public Function TryResolveCajeroByFolio(folio As Integer,
                                            idxCta As Dictionary(Of Integer, DataRow),
                                            idxCtaPdv As Dictionary(Of Integer, DataRow),
                                            ByRef caj As String) As Boolean
        ' caj is reset first, so a False result always leaves it Nothing. A folio of 0 or less
        ' never matches, because both account queries keep only pdvcta_fol > 0.
        caj = Nothing
        If folio <= 0 Then Return False

        Dim rv As DataRow = Nothing
        ' The closed-account index is tried first. A missing, NULL or empty cashier there falls
        ' through to the current-day index.
        If idxCta IsNot Nothing AndAlso idxCta.TryGetValue(folio, rv) Then
            caj = If(Convert.IsDBNull(rv("caj")), Nothing, Convert.ToString(rv("caj")))
            If Not String.IsNullOrEmpty(caj) Then Return True
        End If
        If idxCtaPdv IsNot Nothing AndAlso idxCtaPdv.TryGetValue(folio, rv) Then
            caj = If(Convert.IsDBNull(rv("caj")), Nothing, Convert.ToString(rv("caj")))
            If Not String.IsNullOrEmpty(caj) Then Return True
        End If
        Return False
    End Function

    ' -------- Helpers --------
    Private Sub Report(bw As System.ComponentModel.BackgroundWorker, phase As String, current As Integer, total As Integer)
        ' Without a BackgroundWorker this is a no-op. The percentage passed is always 0; the phase
        ' and the counts travel in the ProgressInfo user state.
        If bw Is Nothing Then Exit Sub
        bw.ReportProgress(0, New ProgressInfo With {.Phase = phase, .Current = current, .Total = total})
    End Sub
    ''' <summary>
    ''' With no BackgroundWorker, as in the synchronous path, cancellation is never requested.
    ''' </summary>
    Private Function IsCancelled(bw As System.ComponentModel.BackgroundWorker) As Boolean
        If bw Is Nothing Then Return False
        Return bw.CancellationPending
    End Function
    ''' <summary>
    ''' Only marks the DoWork arguments as cancelled. Every caller returns immediately afterwards.
    ''' </summary>
    Private Sub CancelAndExit(bw As System.ComponentModel.BackgroundWorker, e As System.ComponentModel.DoWorkEventArgs)
        If e IsNot Nothing Then e.Cancel = True
    End Sub

    ' Índice por clave de texto
    Public Function BuildIndex(table As DataTable, keyColumnIndex As Integer) As Dictionary(Of String, DataRow)
        ' The indexer assignment, not Add, means a repeated key keeps the last row instead of
        ' throwing. CStr throws on a DBNull key.
        Dim idx As New Dictionary(Of String, DataRow)(table.Rows.Count)
        Dim r As DataRow
        For Each r In table.Rows
            idx(CStr(r(keyColumnIndex))) = r
        Next
        Return idx
    End Function

    ' Índicación por folio 
    Public Function BuildIndexInteger(table As DataTable, keyColumnIndex As Integer) As Dictionary(Of Integer, DataRow)
        ' Same last-row-wins rule for integer keys. The account queries are ordered by folio, so
        ' among duplicates the last row returned is the one kept. CInt throws on a DBNull key.
        Dim idx As New Dictionary(Of Integer, DataRow)(table.Rows.Count)
        Dim r As DataRow
        For Each r In table.Rows
            idx(CInt(r(keyColumnIndex))) = r
        Next
        Return idx
    End Function

    ' Índice de tickets por RfcTkt_Fac (cada factura -> lista de sus tickets)
    Private Function BuildIdxTktByFactura(dt As DataTable) As Dictionary(Of Integer, List(Of DataRow))
        ' Each invoice number maps to the list of its ticket rows. Because the ticket query orders
        ' by RfcTkt_Fac and then RfcTkt_Tkt, each list is in ascending ticket order.
        Dim idx As New Dictionary(Of Integer, List(Of DataRow))()
        Dim facNum As Integer
        Dim lst As List(Of DataRow)
        Dim r As DataRow

        For Each r In dt.Rows
            ' CInt throws on a NULL RfcTkt_Fac, and that exception leaves ExecuteCore before any
            ' invoice is processed.
            facNum = CInt(r("RfcTkt_Fac"))
            lst = Nothing
            If Not idx.TryGetValue(facNum, lst) Then
                lst = New List(Of DataRow)()
                idx.Add(facNum, lst)
            End If
            lst.Add(r)
        Next

        Return idx
    End Function

#End Region

End Module
