''' <summary>
''' Holds seven plain record classes that other code fills and reads. Each class keeps private
''' fields behind read/write properties, which store and return values unchanged. There is no
''' validation, no events and no link between classes. Only ZonaHorariaInfo takes its values through
''' a constructor and overrides ToString. All the others use the default constructor and are filled
''' one property at a time, so an unset String member stays Nothing and a numeric or Date member
''' keeps its type default.
''' </summary>
Public Class DatosSucursal
    Private _sucursal As String
    Private _serie As String
    Private _descripcion As String
    Private _instanciaPdv As String

    Public Property Sucursal() As String
        Get
            Return _sucursal
        End Get
        Set(value As String)
            _sucursal = value
        End Set
    End Property

    Public Property Serie() As String
        Get
            Return _serie
        End Get
        Set(value As String)
            _serie = value
        End Set
    End Property

    Public Property Descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(value As String)
            _descripcion = value
        End Set
    End Property

    Public Property InstanciaPdv() As String
        Get
            Return _instanciaPdv
        End Get
        Set(value As String)
            _instanciaPdv = value
        End Set
    End Property
End Class

''' <summary>
''' Three Integer values, with no relation enforced between them. A new instance has all three at 0,
''' so a zero can mean unset as well as a real value of zero.
''' </summary>
Public Class FoliosCedis
    Private _Folio As Integer
    Private _Referencia As Integer
    Private _FolioPago As Integer

    Public Property Folio() As Integer
        Get
            Return _Folio
        End Get
        Set(value As Integer)
            _Folio = value
        End Set
    End Property

    Public Property Referencia() As Integer
        Get
            Return _Referencia
        End Get
        Set(value As Integer)
            _Referencia = value
        End Set
    End Property

    Public Property FolioPago() As Integer
        Get
            Return _FolioPago
        End Get
        Set(value As Integer)
            _FolioPago = value
        End Set
    End Property
End Class

''' <summary>
''' Mixes String and numeric members. Dias is a String here, while the member of the same name in
''' DatosClienteOpe is an Integer, so a value can't move between the two classes without conversion.
''' </summary>
Public Class DatosClienteCredito
    Private _cli As String
    Private _claveRfc As String
    Private _frecuencia As Integer
    Private _dias As String
    Private _doW As Integer
    ''' <summary>
    ''' A Date field can't be Nothing. Until it is assigned it holds Date.MinValue (1 January of
    ''' year 1), so an instance that was never set reports that date rather than an empty one.
    ''' </summary>
    Private _ultimaFactura As Date
    Private _ultimoFolio As Integer

    Public Property Cli() As String
        Get
            Return _cli
        End Get
        Set(value As String)
            _cli = value
        End Set
    End Property

    Public Property ClaveRfc() As String
        Get
            Return _claveRfc
        End Get
        Set(value As String)
            _claveRfc = value
        End Set
    End Property

    Public Property Frecuencia() As Integer
        Get
            Return _frecuencia
        End Get
        Set(value As Integer)
            _frecuencia = value
        End Set
    End Property

    Public Property Dias() As String
        Get
            Return _dias
        End Get
        Set(value As String)
            _dias = value
        End Set
    End Property

    Public Property DoW() As Integer
        Get
            Return _doW
        End Get
        Set(value As Integer)
            _doW = value
        End Set
    End Property

    Public Property UltimaFactura() As Date
        Get
            Return _ultimaFactura
        End Get
        Set(value As Date)
            _ultimaFactura = value
        End Set
    End Property

    Public Property UltimoFolio() As Integer
        Get
            Return _ultimoFolio
        End Get
        Set(value As Integer)
            _ultimoFolio = value
        End Set
    End Property
End Class

Public Class DatosClienteOpe
    Private _cliente As String
    Private _nombreCliente As String
    ''' <summary>
    ''' An Integer here, unlike Dias in DatosClienteCredito, so it defaults to 0 instead of Nothing.
    ''' </summary>
    Private _dias As Integer
    Private _agente As String
    Private _nombreAgente As String

    Public Property Cliente() As String
        Get
            Return _cliente
        End Get
        Set(value As String)
            _cliente = value
        End Set
    End Property

    Public Property NombreCliente() As String
        Get
            Return _nombreCliente
        End Get
        Set(value As String)
            _nombreCliente = value
        End Set
    End Property

    Public Property Dias() As Integer
        Get
            Return _dias
        End Get
        Set(value As Integer)
            _dias = value
        End Set
    End Property

    Public Property Agente() As String
        Get
            Return _agente
        End Get
        Set(value As String)
            _agente = value
        End Set
    End Property

    Public Property NombreAgente() As String
        Get
            Return _nombreAgente
        End Get
        Set(value As String)
            _nombreAgente = value
        End Set
    End Property
End Class

''' <summary>
''' The only class in this file whose state is given through a constructor. Because it declares New
''' with parameters and no parameterless New, every instance must be created with all three values.
''' </summary>
Public Class ZonaHorariaInfo
    Private _nombre As String
    ''' <summary>
    ''' The offset is kept as text, and no format is checked here, so any arithmetic on it first
    ''' needs the caller to parse it.
    ''' </summary>
    Private _desplazamiento As String
    Private _id As String

    Public Sub New(nombre As String, desplazamiento As String, id As String)
        _nombre = nombre
        _desplazamiento = desplazamiento
        _id = id
    End Sub

    Public Property Nombre() As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            _nombre = value
        End Set
    End Property

    Public Property Desplazamiento() As String
        Get
            Return _desplazamiento
        End Get
        Set(value As String)
            _desplazamiento = value
        End Set
    End Property

    Public Property Id() As String
        Get
            Return _id
        End Get
        Set(value As String)
            _id = value
        End Set
    End Property

    ''' <summary>
    ''' List controls and string conversions call ToString to render an item, so returning Nombre
    ''' makes them show the name. If Nombre is Nothing, the result is Nothing.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Nombre
    End Function
End Class

''' <summary>
''' Repeats Sucursal, Serie and Descripcion from DatosSucursal without inheriting from it, and adds
''' two Integer members in place of InstanciaPdv. Converting between the two classes means copying
''' the shared three by hand.
''' </summary>
Public Class DatosSucLocPag
    Private _sucursal As String
    Private _serie As String
    Private _descripcion As String
    Private _localizacion As Integer
    Private _pago As Integer

    Public Property Sucursal() As String
        Get
            Return _sucursal
        End Get
        Set(value As String)
            _sucursal = value
        End Set
    End Property

    Public Property Serie() As String
        Get
            Return _serie
        End Get
        Set(value As String)
            _serie = value
        End Set
    End Property

    Public Property Descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(value As String)
            _descripcion = value
        End Set
    End Property

    Public Property Localizacion() As Integer
        Get
            Return _localizacion
        End Get
        Set(value As Integer)
            _localizacion = value
        End Set
    End Property

    Public Property Pago() As Integer
        Get
            Return _pago
        End Get
        Set(value As Integer)
            _pago = value
        End Set
    End Property
End Class

''' <summary>
''' Nothing here keeps Current between 0 and Total or stops Total from being 0. A caller that
''' divides Current by Total has to handle Total = 0, as in a new instance where both values are 0.
''' </summary>
Public Class ProgressInfo
    Private _phase As String
    Private _current As Integer
    Private _total As Integer

    Public Property Phase() As String
        Get
            Return _phase
        End Get
        Set(value As String)
            _phase = value
        End Set
    End Property

    Public Property Current() As Integer
        Get
            Return _current
        End Get
        Set(value As Integer)
            _current = value
        End Set
    End Property

    Public Property Total() As Integer
        Get
            Return _total
        End Get
        Set(value As Integer)
            _total = value
        End Set
    End Property
End Class
