Imports System.Security.Cryptography

''' <summary>
''' The decryption of the licence files (WinLic\SS000000.key, SS&lt;licence&gt;.key, ss.dat). Those
''' files are sealed by the maker of the suite and their decoding is not available here, so
''' DecryptPassword decodes nothing: it always fails, and the callers' Try blocks take that as a
''' missing or unreadable licence (mExisteLicSs False, empty ss.dat fields), so the checks that
''' rest on these files refuse.
''' </summary>
Public Class EncDecMD5
    Public Function DecryptPassword(ByVal strTexto As String) As Object
        Throw New CryptographicException("El archivo de licencia no se puede descifrar en este equipo.")
    End Function
End Class
