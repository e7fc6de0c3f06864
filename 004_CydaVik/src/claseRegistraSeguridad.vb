Imports System.Data.SqlClient

''' <summary>
''' The security log: Registra_Seguridad writes one row of table RfcSeguridad in the year's BDRfc
''' (modstrcnnBDRFC; the annual close empties it with TRUNCATE TABLE RfcSeguridad and reseeds its
''' identity): the time, the user's number and name, the type of event (E entrada, S salida, A
''' alta, B baja, C cambio, P proceso, R reporte ...) and the activity. A log that cannot be
''' written does not stop the job that is being logged.
''' </summary>
Public Class claseRegistraSeguridad
    Public NumeroUsuario As String
    Public NombreUsuario As String
    Public Tipo As String
    Public Actividad As String

    Public Sub Registra_Seguridad()
        Const strInsert As String = "INSERT INTO RfcSeguridad (RfcSeguridad_Fecha, RfcSeguridad_Usuario, RfcSeguridad_Nombre, RfcSeguridad_Tipo, RfcSeguridad_Actividad) " &
                                    "VALUES (@Fecha, @Usuario, @Nombre, @Tipo, @Actividad)"
        Try
            Using cnnBDRFC As New SqlConnection(modstrcnnBDRFC)
                Using cmdSeg As New SqlCommand(strInsert, cnnBDRFC)
                    cmdSeg.Parameters.Add("@Fecha", SqlDbType.DateTime).Value = Now
                    cmdSeg.Parameters.Add("@Usuario", SqlDbType.VarChar, 10).Value = Texto(NumeroUsuario, 10)
                    cmdSeg.Parameters.Add("@Nombre", SqlDbType.VarChar, 80).Value = Texto(NombreUsuario, 80)
                    cmdSeg.Parameters.Add("@Tipo", SqlDbType.VarChar, 1).Value = Texto(Tipo, 1)
                    cmdSeg.Parameters.Add("@Actividad", SqlDbType.VarChar, 200).Value = Texto(Actividad, 200)
                    cnnBDRFC.Open()
                    cmdSeg.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Function Texto(ByVal strValor As String, ByVal intLargo As Integer) As String
        If strValor Is Nothing Then Return ""
        If strValor.Length > intLargo Then Return strValor.Substring(0, intLargo)
        Return strValor
    End Function
End Class
