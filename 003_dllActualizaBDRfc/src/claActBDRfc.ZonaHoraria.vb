Imports System.Data
Imports System.Data.SqlClient
Partial Public Class claActBDRfc


    ''' <summary>
    ''' Agrega a RfcParametros la columna de zona horaria si no existe y la llena con la zona horaria local
    ''' </summary>
    Public Function RevisaBdRfcParametros() As Boolean
        Dim bRegreso As Boolean = False
        Dim cmd As SqlCommand = Nothing

        Dim cnn As SqlConnection = Nothing
        Try
            cnn = New SqlConnection
            cmd = New SqlCommand
            cnn = New SqlConnection With {
                .ConnectionString = modstrcnnBDRfc
            }
            cnn.Open()
            cmd.Connection = cnn

            ' Al obtener el esquema de la tabla, obtenemos un DataTable que contiene información sobre las columnas
            ' de la tabla (nombre, tipo de datos, tamaño, etc.).
            Dim dtEsquema As DataTable = cnn.GetSchema("Columns")

            ' Filtramos las filas del DataTable para buscar si existe una fila con el nombre de columna deseado (en
            ' este caso, "RfcParametros_ZonHorEm").
            Dim filasColumna() As DataRow = dtEsquema.Select("COLUMN_NAME = 'RfcParametros_ZonHorEm' AND TABLE_NAME = 'RfcParametros'")

            ' The column is added and filled only on the first run. Later runs find the column and
            ' leave the stored values as they are.
            If filasColumna.Length = 0 Then

                ' Creamos la instrucción SQL para añadir la columna
                Dim instruccionSQL As String = "ALTER TABLE [RfcParametros] ADD [RfcParametros_ZonHorEm] INT;"


                ' Ejecutamos la instrucción SQL utilizando el comando SqlCommand
                cmd.CommandText = instruccionSQL
                cmd.ExecuteNonQuery()

                ' Usando la Hora local actualizar la tabla de parametros

                ' Obtener las zonas horarias
                Dim listaZonasHorarias As List(Of ZonaHorariaInfo) = New List(Of ZonaHorariaInfo)()

                For Each zonaHoraria As TimeZoneInfo In TimeZoneInfo.GetSystemTimeZones()
                    Dim horas As Integer = zonaHoraria.BaseUtcOffset.Hours
                    Dim minutos As Integer = zonaHoraria.BaseUtcOffset.Minutes
                    ' For example, +5:30 gives "+5:30" and -8:00 gives "-8:00". A zero hour part
                    ' prints only the sign, so UTC gives "+:00".
                    Dim desplazamiento As String = String.Format("{0:+#;-#}:{1:00}", horas, minutos)

                    listaZonasHorarias.Add(New ZonaHorariaInfo(zonaHoraria.DisplayName, desplazamiento, zonaHoraria.Id))
                Next

                ' Ordenar la lista de zonas horarias por el desplazamiento
                listaZonasHorarias.Sort(Function(z1, z2) String.Compare(z1.Desplazamiento, z2.Desplazamiento))

                ' Obtener el numero de la zona horaria actual
                Dim zonaHorariaSeleccionada As TimeZoneInfo = TimeZoneInfo.Local
                ' This stays -1 when the local zone's Id is not in the list, and -1 is then
                ' written.
                Dim zonaHorariaActual As Integer = -1
                For i As Integer = 0 To listaZonasHorarias.Count - 1
                    Dim zona As ZonaHorariaInfo = listaZonasHorarias(i)
                    If zona.Id = zonaHorariaSeleccionada.Id Then
                        zonaHorariaActual = i
                        Exit For
                    End If
                Next

                ' Crear la instrucción SQL para la actualización
                Dim instruccionSQL_Actual As String


                ' There is no WHERE clause, so every row of RfcParametros gets the same value.
                instruccionSQL_Actual = "UPDATE RfcParametros SET RfcParametros_ZonHorEm = @ZonHorEm;"


                ' Ejecutar la consulta de actualización
                Using cnnActual As New SqlConnection(modstrcnnBDRfc)
                    Using cmdActual As New SqlCommand(instruccionSQL_Actual, cnnActual)
                        cmdActual.Parameters.AddWithValue("@ZonHorEm", zonaHorariaActual)

                        Try
                            cnnActual.Open()
                            cmdActual.ExecuteNonQuery()
                        Catch
                            cmd.CommandText = "ALTER TABLE [RfcParametros] DROP COLUMN [RfcParametros_ZonHorEm];"
                            cmd.ExecuteNonQuery()
                            Throw
                        End Try
                    End Using
                End Using

            End If


            ' This is reached only if every step succeeded. Any exception skips it, so the method
            ' returns False.
            bRegreso = True

            ' Cerramos la conexión y liberamos los recursos
            cnn.Close()
            cnn.Dispose()

        Catch ex As Exception

        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
            If cnn IsNot Nothing Then cnn.Dispose()
        End Try

        Return bRegreso

    End Function

End Class

''' <summary>
''' Holds a zone's display name, offset text and Id. ToString returns the name.
''' </summary>
Public Class ZonaHorariaInfo

    Public Sub New(nombre As String, desplazamiento As String, id As String)
        _nombre = nombre
        _desplazamiento = desplazamiento
        _id = id


    End Sub

    Private _nombre As String

    Public Property Nombre() As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            _nombre = value
        End Set
    End Property
    Private _desplazamiento As String

    Public Property Desplazamiento() As String
        Get
            Return _desplazamiento
        End Get
        Set(value As String)
            _desplazamiento = value
        End Set
    End Property


    Dim _id As String

    Public Property Id() As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            _id = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return Nombre
    End Function


End Class
