Imports System.Globalization

''' <summary>
''' Start-up check of the machine's date format: the programs read and write dates as
''' day/month/year (dd/MM/yyyy), so they run only where the short date pattern is day, month and a
''' four-digit year in that order. bolAutorizaFecha is False otherwise, and the start form closes.
''' </summary>
Public Class claseValidarFormatoFecha
    Public bolAutorizaFecha As Boolean

    Public Sub ValidaFormatoFecha()
        Dim strPatron As String = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern.ToLowerInvariant()
        Dim intDia As Integer = strPatron.IndexOf("d"c)
        Dim intMes As Integer = strPatron.IndexOf("m"c)
        Dim intAno As Integer = strPatron.IndexOf("yyyy")
        bolAutorizaFecha = intDia >= 0 And intMes > intDia And intAno > intMes
    End Sub
End Class
