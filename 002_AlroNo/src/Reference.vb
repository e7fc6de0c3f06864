' This is a SOAP client for one web-service operation that stamps a fiscal document. Callers fill
' a RequestTimbradoCFDType with a document, basic data, optional extra attribute/value pairs and a
' reference id, then pass it to timbradoCFD, which returns the TimbreFiscalDigital read from the
' response. The same call can be made synchronously, through the Begin/End pair with an
' IAsyncResult, or through timbradoCFDAsync, where completion raises timbradoCFDCompleted. The
' request classes only hold fields behind properties; their XML attributes tell XmlSerializer
' which values become elements or attributes, which namespace each uses, and that the file bytes
' are written as base64.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="TimbradoCFDISOAP", [Namespace]:="http://www.buzonfiscal.com/TimbradoCFDI/")>  _
Partial Public Class TimbradoCFDI
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' This delegate is created the first time an async call is made and then cached, so later
    ''' calls reuse it.
    ''' </summary>
    Private timbradoCFDOperationCompleted As System.Threading.SendOrPostCallback
    
    '''<remarks/>
    Public Sub New()
        MyBase.New
        ' The constructor fixes the endpoint, and callers can assign Url before a call to send the
        ' request elsewhere.
        Me.Url = "http://www.buzonfiscal.com"
    End Sub
    
    '''<remarks/>
    Public Event timbradoCFDCompleted As timbradoCFDCompletedEventHandler
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.buzonfiscal.com/TimbradoCFDI/timbradoCFD", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
    Public Function timbradoCFD(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.buzonfiscal.com/ns/xsd/bf/TimbradoCFD")> ByVal RequestTimbradoCFD As RequestTimbradoCFDType) As <System.Xml.Serialization.XmlElementAttribute("TimbreFiscalDigital", [Namespace]:="http://www.sat.gob.mx/TimbreFiscalDigital")> TimbreFiscalDigital
        ' With ParameterStyle Bare the request object itself is the SOAP body element, with no
        ' wrapper named after the method. results(0) is the deserialized response, and a SOAP
        ' fault from the service surfaces as a SoapException instead of a return value.
        Dim results() As Object = Me.Invoke("timbradoCFD", New Object() {RequestTimbradoCFD})
        Return CType(results(0),TimbreFiscalDigital)
    End Function
    
    '''<remarks/>
    Public Function BegintimbradoCFD(ByVal RequestTimbradoCFD As RequestTimbradoCFDType, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Returns right away. The same IAsyncResult must be passed to EndtimbradoCFD, which blocks
        ' until the call ends and rethrows any fault.
        Return Me.BeginInvoke("timbradoCFD", New Object() {RequestTimbradoCFD}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndtimbradoCFD(ByVal asyncResult As System.IAsyncResult) As TimbreFiscalDigital
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),TimbreFiscalDigital)
    End Function
    
    '''<remarks/>
    Public Overloads Sub timbradoCFDAsync(ByVal RequestTimbradoCFD As RequestTimbradoCFDType)
        ' This overload passes Nothing as userState, so the call cannot be matched later through
        ' CancelAsync or the event's UserState.
        Me.timbradoCFDAsync(RequestTimbradoCFD, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub timbradoCFDAsync(ByVal RequestTimbradoCFD As RequestTimbradoCFDType, ByVal userState As Object)
        If (Me.timbradoCFDOperationCompleted Is Nothing) Then
            Me.timbradoCFDOperationCompleted = AddressOf Me.OntimbradoCFDOperationCompleted
        End If
        ' InvokeAsync captures the caller's synchronization context, so when the call starts on a
        ' UI thread the completion callback, and therefore the event, runs back on that thread.
        Me.InvokeAsync("timbradoCFD", New Object() {RequestTimbradoCFD}, Me.timbradoCFDOperationCompleted, userState)
    End Sub
    
    Private Sub OntimbradoCFDOperationCompleted(ByVal arg As Object)
        ' timbradoCFDCompletedEvent is VB's implicit delegate field for the event; it is Nothing
        ' when no handler is attached, and then the result is dropped without raising anything.
        If (Not (Me.timbradoCFDCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The arguments carry the error and cancel flags along with the results, so a handler
            ' should check Error and Cancelled before it uses the stamped result.
            RaiseEvent timbradoCFDCompleted(Me, New timbradoCFDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        ' Cancels only the pending timbradoCFDAsync call that was started with the same userState
        ' object.
        MyBase.CancelAsync(userState)
    End Sub
End Class

'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.buzonfiscal.com/ns/xsd/bf/TimbradoCFD")>  _
Partial Public Class RequestTimbradoCFDType
    
    ''' <summary>
    ''' Each member is serialized as an element or attribute in the namespace given on its property,
    ''' not in this type's own namespace, so the request mixes three namespaces.
    ''' </summary>
    Private documentoField As DocumentoType
    
    Private comprobanteField As Comprobante
    
    Private infoBasicaField As InfoBasicaType
    
    ''' <summary>
    ''' XmlElement on an array writes one InfoAdicional element per item, with no wrapper element;
    ''' if the array is Nothing, no element is written.
    ''' </summary>
    Private infoAdicionalField() As InfoAdicionalType
    
    ''' <summary>
    ''' Written as a namespace-qualified attribute of the request element rather than as a child
    ''' element.
    ''' </summary>
    Private refIDField As String
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.buzonfiscal.com/ns/xsd/bf/RequestTimbraCFDI")>  _
    Public Property Documento() As DocumentoType
        Get
            Return Me.documentoField
        End Get
        Set
            Me.documentoField = value
        End Set
    End Property
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.sat.gob.mx/cfd/3")>  _
    Public Property Comprobante() As Comprobante
        Get
            Return Me.comprobanteField
        End Get
        Set
            Me.comprobanteField = value
        End Set
    End Property
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.buzonfiscal.com/ns/xsd/bf/RequestTimbraCFDI")>  _
    Public Property InfoBasica() As InfoBasicaType
        Get
            Return Me.infoBasicaField
        End Get
        Set
            Me.infoBasicaField = value
        End Set
    End Property
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlElementAttribute("InfoAdicional")>  _
    Public Property InfoAdicional() As InfoAdicionalType()
        Get
            Return Me.infoAdicionalField
        End Get
        Set
            Me.infoAdicionalField = value
        End Set
    End Property
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlAttributeAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Qualified, [Namespace]:="http://www.buzonfiscal.com/ns/xsd/bf/RequestTimbraCFDI")>  _
    Public Property RefID() As String
        Get
            Return Me.refIDField
        End Get
        Set
            Me.refIDField = value
        End Set
    End Property
End Class

'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.buzonfiscal.com/ns/xsd/bf/RequestTimbraCFDI")>  _
Partial Public Class DocumentoType
    
    ''' <summary>
    ''' Serialized as a base64 text attribute; a Nothing array leaves the attribute out.
    ''' </summary>
    Private archivoField() As Byte
    
    Private nombreArchivoField As String
    
    ''' <summary>
    ''' An enum cannot be Nothing, so this attribute is always written, with the enum's zero value
    ''' if it was never set.
    ''' </summary>
    Private tipoField As DocumentoTypeTipo
    
    Private versionField As String
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="base64Binary")>  _
    Public Property Archivo() As Byte()
        Get
            Return Me.archivoField
        End Get
        Set
            Me.archivoField = value
        End Set
    End Property
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property NombreArchivo() As String
        Get
            Return Me.nombreArchivoField
        End Get
        Set
            Me.nombreArchivoField = value
        End Set
    End Property
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Tipo() As DocumentoTypeTipo
        Get
            Return Me.tipoField
        End Get
        Set
            Me.tipoField = value
        End Set
    End Property
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Version() As String
        Get
            Return Me.versionField
        End Get
        Set
            Me.versionField = value
        End Set
    End Property
End Class

'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.buzonfiscal.com/ns/xsd/bf/RequestTimbraCFDI")>  _
Partial Public Class InfoAdicionalType
    
    ''' <summary>
    ''' One attribute/value pair; the request holds any number of them in its InfoAdicional array.
    ''' </summary>
    Private atributoField As String
    
    Private valorField As String
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Atributo() As String
        Get
            Return Me.atributoField
        End Get
        Set
            Me.atributoField = value
        End Set
    End Property
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Valor() As String
        Get
            Return Me.valorField
        End Get
        Set
            Me.valorField = value
        End Set
    End Property
End Class

'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.buzonfiscal.com/ns/xsd/bf/RequestTimbraCFDI")>  _
Partial Public Class InfoBasicaType
    
    ''' <summary>
    ''' All three values are written as plain string attributes, and any left as Nothing are omitted
    ''' from the XML.
    ''' </summary>
    Private rfcEmisorField As String
    
    Private rfcReceptorField As String
    
    Private serieField As String
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property RfcEmisor() As String
        Get
            Return Me.rfcEmisorField
        End Get
        Set
            Me.rfcEmisorField = value
        End Set
    End Property
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property RfcReceptor() As String
        Get
            Return Me.rfcReceptorField
        End Get
        Set
            Me.rfcReceptorField = value
        End Set
    End Property
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Serie() As String
        Get
            Return Me.serieField
        End Get
        Set
            Me.serieField = value
        End Set
    End Property
End Class
