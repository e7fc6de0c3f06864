''' <summary>
''' The check, against the maker's licence server (BDAut), that this version of the program is
''' authorised for the licence. The start form runs it only when that server answered. Its answer
''' cannot be verified here, so Validar_VersionAut refuses: modAccesoAutorizado = False, and the
''' start form closes.
''' </summary>
Public Class claVersionAut
    Public Sub Validar_VersionAut()
        modAccesoAutorizado = False
    End Sub
End Class
