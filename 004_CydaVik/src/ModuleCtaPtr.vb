' Widens pointer and register columns in the Rfc tables (RfcCta, RfcCtaG, RfcDscG, RfcPag,
' RfcProG) to CHAR(7) on the database named by modstrcnnBDRFC. RevisarPtrSizesv1 sends fixed T-SQL
' batches that alter a column whenever COL_LENGTH is not 7. RevisarPtrSizes instead walks a list
' of ColumnaPtrInfo entries and passes each to RevisarYAjustarColumna over one shared open
' connection. That helper reads the column's type, byte length and nullability from the catalog
' views, and alters only short CHAR/VARCHAR columns, keeping their nullability. Each public
' function returns True only when every step finishes; a failure is shown in a message box when
' mMet is "0" and is passed to Grabar_Bitacoras in both cases.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Module ModuleCtaPtr
    Public Function RevisarPtrSizesv1() As Boolean
        ' Stays False unless all six batches run, because the Catch never sets it, so any failing
        ' ALTER makes the function return False.
        Dim ResFun As Boolean = False
        'Funcion actualizada
        'Se ha corrido manualmente en las ventas de RFC
        Dim mCmdTxtRev As String
        Dim cmdRev As SqlCommand
        Dim cnrev As SqlConnection
        Try
            cnrev = New SqlConnection
            cmdRev = New SqlCommand
            Dim newCnn As New SqlConnection
            newCnn.ConnectionString = modstrcnnBDRFC
            cnrev = newCnn
            cnrev.Open()
            cmdRev.Connection = cnrev
            'Revisamos columnas de Ptr
            mCmdTxtRev = "IF COL_LENGTH('dbo.RfcCta', 'RfcCta_Ptr') <> 7 " &
                         "BEGIN " &
                         "    ALTER TABLE dbo.RfcCta ALTER COLUMN RfcCta_Ptr CHAR(7) NULL; " &
                         "END;"
            cmdRev.CommandText = mCmdTxtRev
            ' Each batch runs separately; if one throws, control jumps to the Catch and the
            ' columns after it are left unchecked.
            cmdRev.ExecuteNonQuery()

            mCmdTxtRev = "IF COL_LENGTH('dbo.RfcCta', 'RfcCta_Reg') <> 7 " &
                         "BEGIN " &
                         "    ALTER TABLE dbo.RfcCta ALTER COLUMN RfcCta_Reg CHAR(7) NULL; " &
                         "END;"
            cmdRev.CommandText = mCmdTxtRev
            cmdRev.ExecuteNonQuery()

            '-------------------------------------------------------------------------------------
            mCmdTxtRev = "IF COL_LENGTH('dbo.RfcCtaG', 'RfcCtaG_Ptr') <> 7 " &
                         "BEGIN " &
                         "    ALTER TABLE dbo.RfcCtaG ALTER COLUMN RfcCtaG_Ptr CHAR(7) NULL; " &
                         "END;"
            cmdRev.CommandText = mCmdTxtRev
            cmdRev.ExecuteNonQuery()

            mCmdTxtRev = "IF COL_LENGTH('dbo.RfcDscG', 'RfcDscG_Ptr') <> 7 " &
                         "BEGIN " &
                         "    ALTER TABLE dbo.RfcDscG ALTER COLUMN RfcDscG_Ptr CHAR(7) NULL; " &
                         "END;"
            cmdRev.CommandText = mCmdTxtRev
            cmdRev.ExecuteNonQuery()

            '----------------------------------------------------------------------------------------
            mCmdTxtRev = "IF COL_LENGTH('dbo.RfcPag', 'RfcPag_Reg') <> 7 " &
                         "BEGIN " &
                         "    ALTER TABLE dbo.RfcPag ALTER COLUMN RfcPag_Reg CHAR(7) NULL; " &
                         "END;"
            cmdRev.CommandText = mCmdTxtRev
            cmdRev.ExecuteNonQuery()

            '----------------------------------------------------------------------------------------
            mCmdTxtRev = "IF COL_LENGTH('dbo.RfcProG', 'RfcProG_Ptr') <> 7 " &
                         "BEGIN " &
                         "    ALTER TABLE dbo.RfcProG ALTER COLUMN RfcProG_Ptr CHAR(7) NULL; " &
                         "END;"
            cmdRev.CommandText = mCmdTxtRev
            cmdRev.ExecuteNonQuery()

            ResFun = True
            cnrev.Close()
            cnrev.Dispose()
        Catch ex As Exception
            If mMet = "0" Then MsgBox("Error al revisar las columnas de Ptr" & vbNewLine & vbNewLine & ex.Message)
            Grabar_Bitacoras("Error al revisar las columnas de Ptr - " & ex.Message, 0)
        Finally
            ' Runs on both success and failure; calling Dispose again after the earlier Dispose
            ' has no further effect.
            If cnrev IsNot Nothing Then cnrev.Dispose()
        End Try
        Return ResFun
    End Function

    ''Modificado 20250706
    Public Function RevisarPtrSizes() As Boolean
        Dim resfun As Boolean
        ' The six columns checked, in this order; adding a column to the check needs only another
        ' entry here.
        Dim columnas As New List(Of ColumnaPtrInfo)
        columnas.Add(New ColumnaPtrInfo("dbo", "RfcCta", "RfcCta_Ptr"))
        columnas.Add(New ColumnaPtrInfo("dbo", "RfcCta", "RfcCta_Reg"))
        columnas.Add(New ColumnaPtrInfo("dbo", "RfcCtaG", "RfcCtaG_Ptr"))
        columnas.Add(New ColumnaPtrInfo("dbo", "RfcDscG", "RfcDscG_Ptr"))
        columnas.Add(New ColumnaPtrInfo("dbo", "RfcPag", "RfcPag_Reg"))
        columnas.Add(New ColumnaPtrInfo("dbo", "RfcProG", "RfcProG_Ptr"))

        Try
            ' One connection serves all the columns, and Using closes it even when a column
            ' throws.
            Using cn As New SqlConnection(modstrcnnBDRFC)
                cn.Open()

                For Each col In columnas
                    ' Columns are changed one at a time with no transaction, so an exception
                    ' partway leaves the earlier ALTERs applied and the later columns unchecked.
                    RevisarYAjustarColumna(cn, col.Esquema, col.Tabla, col.Columna)
                Next
            End Using
            resfun = True
        Catch ex As Exception
            If mMet = "0" Then MsgBox("Error al revisar las columnas Ptr/Reg." &
                        vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
            ' The log gets ex.ToString, which includes the stack trace, while the message box
            ' shows only ex.Message.
            Grabar_Bitacoras("Error al revisar las columnas Ptr/Reg - " & ex.ToString, 0)
            resfun = False
        End Try
        Return resfun

    End Function

    ''' <summary>
    ''' Adjusts one column. A missing column is logged and skipped rather than thrown, so the caller
    ''' goes on to the next entry.
    ''' </summary>
    Private Sub RevisarYAjustarColumna(con As SqlConnection, esquema As String, tabla As String, columna As String)
        ' sys.columns.max_length is in bytes; the join on user_type_id gives the declared type
        ' name that the CHAR/VARCHAR test below uses.
        Dim querySchema As String = "" &
        "SELECT " &
        "    t.name AS TipoDato, " &
        "    c.max_length AS Longitud, " &
        "    c.is_nullable AS PermiteNulos " &
        "FROM sys.columns c " &
        "INNER JOIN sys.tables tb ON tb.object_id = c.object_id " &
        "INNER JOIN sys.schemas s ON s.schema_id = tb.schema_id " &
        "INNER JOIN sys.types t ON t.user_type_id = c.user_type_id " &
        "WHERE s.name = @Esquema " &
        "  AND tb.name = @Tabla " &
        "  AND c.name = @Columna;"

        Dim querySql As String = ""

        Dim tipo As String = ""
        Dim longitud As Integer = 0
        Dim permiteNulos As Boolean = False

        Using cmdInfo As New SqlCommand(querySchema, con)

            ' The names are sent here as parameters; only the later ALTER has to concatenate them,
            ' because identifiers cannot be passed as parameters.
            cmdInfo.Parameters.Add("@Esquema", SqlDbType.VarChar, 128).Value = esquema
            cmdInfo.Parameters.Add("@Tabla", SqlDbType.VarChar, 128).Value = tabla
            cmdInfo.Parameters.Add("@Columna", SqlDbType.VarChar, 128).Value = columna

            Using dr As SqlDataReader = cmdInfo.ExecuteReader()
                ' The filter on schema, table and column name matches at most one row, so only the
                ' first read matters.
                If dr.Read() Then
                    tipo = Convert.ToString(dr("TipoDato")).ToLower()
                    longitud = Convert.ToInt32(dr("Longitud"))
                    permiteNulos = Convert.ToBoolean(dr("PermiteNulos"))
                Else
                    Grabar_Bitacoras("No existe la columna " &
                    esquema & "." & tabla & "." & columna & ".", 0)
                    Exit Sub
                End If
            End Using
        End Using
        'Si ya es CHAR(7) o mayor
        If longitud >= 7 Then
            'Ya tiene el tamaño suficiente, no se hace nada queda en silencio
            Exit Sub
        End If

        'Solo cambiamos si es CHAR o VARCHAR
        If tipo <> "char" AndAlso tipo <> "varchar" Then
            'No modificamos tipos distintos como int, decimal, etc.
            Grabar_Bitacoras("La columna " & esquema & "." & tabla & "." & columna &
        " no es CHAR/VARCHAR. Tipo actual: " & tipo & ". No se modificó.", 0)
            ' Reached for short columns of other types; for example, an int column (max_length 4)
            ' is logged here and never altered.
            Exit Sub
        End If

        'Normalizamos a CHAR(7) manteniendo nulabilidad
        querySql = "ALTER TABLE [" & esquema & "].[" & tabla & "] " & "ALTER COLUMN [" & columna & "] CHAR(7) "
        ' Repeats the column's current nullability so the ALTER changes only its type and length.
        If permiteNulos Then
            querySql &= "NULL;"
        Else
            querySql &= "NOT NULL;"
        End If
        ' Runs on the caller's open connection; an error here goes up to RevisarPtrSizes, which
        ' stops its loop.
        Using cmdAlter As New SqlCommand(querySql, con)
            cmdAlter.ExecuteNonQuery()
        End Using
        Grabar_Bitacoras("Columna ajustada correctamente: " & esquema & "." &
                         tabla & "." & columna & " -> CHAR(7) " &
                         IIf(permiteNulos, "NULL", "NOT NULL"), 0)
    End Sub

    ''' <summary>
    ''' Holds one schema, table and column triple; the values are set only in the constructor and
    ''' exposed read-only.
    ''' </summary>
    Private Class ColumnaPtrInfo
        Private mEsquema As String
        Private mTabla As String
        Private mColumna As String
        Public Sub New(esquema As String,
                   tabla As String,
                   columna As String)
            mEsquema = esquema
            mTabla = tabla
            mColumna = columna
        End Sub

        Public ReadOnly Property Esquema As String
            Get
                Return mEsquema
            End Get
        End Property
        Public ReadOnly Property Tabla As String
            Get
                Return mTabla
            End Get
        End Property
        Public ReadOnly Property Columna As String
            Get
                Return mColumna
            End Get
        End Property
    End Class


End Module
