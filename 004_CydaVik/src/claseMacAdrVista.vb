''' <summary>
''' The second reading of the PC codes (Windows Vista and later list adapters that are down or
''' disconnected as well): modLicMacAdr(1..10) gets the codes of every adapter but the loopback,
''' the same codes as claseMacAdr.
''' </summary>
Public Class claseMacAdrVista
    Public Sub Licencia_MacAdrVista()
        claseMacAdr.Llenar_LicMacAdr(True)
    End Sub
End Class
