Imports System.ComponentModel
Imports System.Xml.Serialization

' Tipos del proxy TimbradoCFDI (Reference.vb) que el generador escribe junto a él: el
' Comprobante CFD 3 que lleva la solicitud, el TimbreFiscalDigital que regresa el servicio y los
' argumentos del evento timbradoCFDCompleted. Sólo lo que el código usa.

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3"), _
 XmlRootAttribute([Namespace]:="http://www.sat.gob.mx/cfd/3", IsNullable:=False)> _
Partial Public Class Comprobante
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/TimbreFiscalDigital"), _
 XmlRootAttribute([Namespace]:="http://www.sat.gob.mx/TimbreFiscalDigital", IsNullable:=False)> _
Partial Public Class TimbreFiscalDigital

    ''' <summary>
    ''' With no name given, each XmlAttribute takes its property's name, so version, UUID,
    ''' FechaTimbrado, selloCFD, noCertificadoSAT and selloSAT must match the attribute names of the
    ''' returned element exactly, including case.
    ''' </summary>
    Private versionField As String
    Private uUIDField As String
    ''' <summary>
    ''' Typed Date, so FechaTimbrado is read as an XML dateTime, and attribute text that does not
    ''' parse as one makes deserialization throw.
    ''' </summary>
    Private fechaTimbradoField As Date
    Private selloCFDField As String
    Private noCertificadoSATField As String
    Private selloSATField As String

    '''<remarks/>
    <XmlAttributeAttribute()> _
    Public Property version() As String
        Get
            Return Me.versionField
        End Get
        Set(ByVal value As String)
            Me.versionField = value
        End Set
    End Property

    '''<remarks/>
    <XmlAttributeAttribute()> _
    Public Property UUID() As String
        Get
            Return Me.uUIDField
        End Get
        Set(ByVal value As String)
            Me.uUIDField = value
        End Set
    End Property

    '''<remarks/>
    <XmlAttributeAttribute()> _
    Public Property FechaTimbrado() As Date
        Get
            Return Me.fechaTimbradoField
        End Get
        Set(ByVal value As Date)
            Me.fechaTimbradoField = value
        End Set
    End Property

    '''<remarks/>
    <XmlAttributeAttribute()> _
    Public Property selloCFD() As String
        Get
            Return Me.selloCFDField
        End Get
        Set(ByVal value As String)
            Me.selloCFDField = value
        End Set
    End Property

    '''<remarks/>
    <XmlAttributeAttribute()> _
    Public Property noCertificadoSAT() As String
        Get
            Return Me.noCertificadoSATField
        End Get
        Set(ByVal value As String)
            Me.noCertificadoSATField = value
        End Set
    End Property

    '''<remarks/>
    <XmlAttributeAttribute()> _
    Public Property selloSAT() As String
        Get
            Return Me.selloSATField
        End Get
        Set(ByVal value As String)
            Me.selloSATField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class timbradoCFDCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Holds the values of the finished call. Element 0 is the TimbreFiscalDigital that Result
    ''' hands back.
    ''' </summary>
    Private results() As Object

    ''' <summary>
    ''' The exception and the cancelled flag go to the base class, and Result checks them before it
    ''' touches results.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    '''<remarks/>
    Public ReadOnly Property Result() As TimbreFiscalDigital
        Get
            ' Throws TargetInvocationException when the call failed and InvalidOperationException
            ' when it was cancelled. A completion handler should therefore check Error and
            ' Cancelled before reading Result.
            Me.RaiseExceptionIfNecessary()
            ' The cast throws InvalidCastException if element 0 holds another type. A Nothing
            ' element comes back as Nothing.
            Return CType(Me.results(0), TimbreFiscalDigital)
        End Get
    End Property
End Class
