''' <summary>
''' "Instala Archivo de autorizaciones": Instalar_SsDat installs the authorisation file ss.dat
''' that the maker issues for the customer. No such file can be had here and none is made, so
''' Instalar_SsDat does nothing; the start form then finds no readable ss.dat and refuses.
''' </summary>
Public Class claActSsDat
    Public Sub Instalar_SsDat()
    End Sub
End Class
