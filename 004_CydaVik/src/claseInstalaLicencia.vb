''' <summary>
''' "Revisar si aun hay licencias No instaladas": the installation of licences that the maker's
''' licence server still holds for this customer. That server cannot be reached here, so no
''' licence is installed: Instala_licencia does nothing.
''' </summary>
Public Class claseInstalaLicencia
    Public Sub Instala_licencia()
    End Sub
End Class
