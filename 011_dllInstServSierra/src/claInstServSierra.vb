''' <summary>
''' "Instala Servicio usado para revisar uso de programas en equipos": Instalar_ServicioSierra
''' installs the maker's Windows service that reports the use of the programs. Windows services
''' cannot be installed here, so it does nothing.
''' </summary>
Public Class claInstServSierra
    Public Sub Instalar_ServicioSierra()
    End Sub
End Class
