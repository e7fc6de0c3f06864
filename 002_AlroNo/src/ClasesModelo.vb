' Plain data holders for folio numbers, credit and operating client details, time zones, and
' branch, location and payment values. None has logic beyond storing what callers assign, so no
' call order or shared state is involved.
#Region "Imports"

Imports System.Xml.Serialization

#End Region

Public Class FoliosCedis

    Public Property Folio As Integer
    Public Property Referencia As Integer
    Public Property FolioPago As Integer

End Class

Public Class DatosClienteCredito

    Public Property Cli As String
    Public Property ClaveRfc As String
    Public Property Frecuencia As Integer
    Public Property Dias As String
    Public Property DoW As Integer
    Public Property UltimaFactura As Date
    Public Property UltimoFolio As Integer

End Class

Public Class DatosClienteOpe

    Public Property Cliente As String
    Public Property NombreCliente As String
    Public Property Dias As Integer
    Public Property Agente As String
    Public Property NombreAgente As String

End Class

Public Class ZonaHorariaInfo

    ''' <summary>
    ''' This is the only constructor, so every instance needs all three values; the offset is kept
    ''' as given text and is not parsed.
    ''' </summary>
    Sub New(nombre As String, desplazamiento As String, id As String)
        Me.Nombre = nombre
        Me.Desplazamiento = desplazamiento
        Me.Id = id
    End Sub

    Public Property Nombre As String

    Public Property Desplazamiento As String

    Public Property Id As String

    ''' <summary>
    ''' Returns only the name, so string conversion, such as in list displays, shows the name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Nombre
    End Function

End Class
Public Class DatosSucLocPag

    Public Property Sucursal As String
    Public Property Serie As String
    Public Property Descripcion As String
    Public Property Localizacion As Integer
    Public Property Pago As Integer

End Class
