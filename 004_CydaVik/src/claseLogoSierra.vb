Imports System.IO

''' <summary>
''' The product's logo and icon for the forms: clase_ExhibeLogo reads the logo image from
''' &lt;drive&gt;\SierraDocs\Imag\sierra1x.png (the image the kiosk also prints) and makes the icon from
''' it. A missing or unreadable file leaves the members Nothing and the forms keep their own.
''' </summary>
Public Class claseLogoSierra
    Private imgLogo As Image
    Private icoLogo As Icon

    Public Sub clase_ExhibeLogo()
        Dim strArchivo As String = Mid(CurDir, 1, 2) & "\SierraDocs\Imag\sierra1x.png"
        Try
            ' The image is copied so that the file is not kept open.
            Using imgArchivo As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(strArchivo)))
                imgLogo = New Bitmap(imgArchivo)
            End Using
            icoLogo = Icon.FromHandle(New Bitmap(imgLogo, 32, 32).GetHicon())
        Catch ex As Exception
            imgLogo = Nothing
            icoLogo = Nothing
        End Try
    End Sub

    Public ReadOnly Property clase_picLogo1c() As Image
        Get
            Return imgLogo
        End Get
    End Property

    Public ReadOnly Property clase_picLogo2m() As Image
        Get
            Return imgLogo
        End Get
    End Property

    Public ReadOnly Property clase_icon() As Icon
        Get
            Return icoLogo
        End Get
    End Property
End Class
