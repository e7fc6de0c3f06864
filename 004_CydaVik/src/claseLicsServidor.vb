''' <summary>
''' The licences kept by the licence server. The kiosk only declares it; it has no members, and no
''' licence comes from it.
''' </summary>
Public Class claseLicsServidor
End Class
