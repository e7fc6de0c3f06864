''' <summary>
''' The reading of the synchronised SsKey record of this licence and PC (claActSsKey.AutSsKey).
''' That record is kept by the maker's licence server, which cannot be reached here, so nothing
''' is read and nothing is authorised: the start form keeps the authorisations of the licence
''' file (strAutorizacionesSS), which itself cannot be opened here.
''' </summary>
Public Class claseLeerSSkey
    Public Sub LeerSSkey()
    End Sub
End Class
