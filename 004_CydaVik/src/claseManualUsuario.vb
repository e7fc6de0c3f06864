''' <summary>
''' Opens a manual: the file modManualSis in the folder modPathMan of the documentation site
''' (mstrUrl, the address with the documentation user that Leer_SsDat builds from ss.dat), with
''' the program that opens PDF files. The menu sets both names just before the call and ignores
''' any error.
''' </summary>
Public Class claseManualUsuario
    Public Sub Proc_ManualUsuario()
        Process.Start(mstrUrl & modPathMan & modManualSis)
    End Sub
End Class
