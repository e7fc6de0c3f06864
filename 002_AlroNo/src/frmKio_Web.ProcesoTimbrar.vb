' Calls TimbraCFDI40 after a two-second pause, but only when the form-level intStatus field is
' neither 200 nor 307.
Imports System.Net.Dns
Imports System.Net.ServicePointManager
Imports System.Net.SecurityProtocolType
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading.ApartmentState
Imports System.Xml.XPath
Imports System.Threading
Imports System.Management
Imports Microsoft.Win32
Imports AlroNo.SharedClass
Imports AlroNo.Constantes

Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form


    Private Sub Proceso_Timbrar()
        If Not (intStatus = 200 Or intStatus = 307) Then
            ' Sleep blocks the calling thread, so if this runs on the UI thread the form stops
            ' responding for those two seconds.
            Threading.Thread.Sleep(2000)
            Call TimbraCFDI40()
        End If
    End Sub


End Class
