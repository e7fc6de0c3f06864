''' <summary>
''' "Sincroniza tabla SsKey": AutSsKey brings the SsKey record of this licence and PC
''' (strKey = licence "_" PC code) from the maker's licence server to the customer's server. That
''' licence server cannot be reached here, so AutSsKey does nothing: it writes no record and
''' authorises nothing.
''' </summary>
Public Class claActSsKey
    Public Sub AutSsKey(ByVal strKey As String, ByVal strAccBd As String, ByVal strClaveLicencia As String, ByVal strNomSvrSql As String)
    End Sub
End Class
