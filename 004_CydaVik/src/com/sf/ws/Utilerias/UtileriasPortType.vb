' Declares the WCF service contract that a client uses to call a SOAP service. Each operation
' takes one request object and returns one response object, serialized with XmlSerializer and
' routed by a fixed SOAP action string. A caller gets an implementation of this interface through
' WCF, such as a ClientBase subclass or a ChannelFactory. Every method is synchronous, so a call
' blocks until the reply arrives or a fault or communication exception is thrown. The interface
' holds no state and enforces no order of calls. Option Strict Off permits late binding and
' implicit narrowing conversions in this file, while Option Explicit On still requires every
' variable to be declared.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports System.ServiceModel

Namespace com.sf.ws.Utilerias
    
    ''' <summary>
    ''' The Namespace value is the XML namespace put on the SOAP messages and must equal the one the
    ''' service publishes, or requests will not match its operations. ConfigurationName is the
    ''' string that an endpoint's contract setting in the application configuration must name so WCF
    ''' binds that endpoint to this interface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", ConfigurationName:="com.sf.ws.Utilerias.UtileriasPortType")>  _
    Public Interface UtileriasPortType
        
        ''' <summary>
        ''' Every operation repeats this pattern. Action is sent as the SOAP action header the
        ''' service dispatches on, and ReplyAction is the action tied to the reply.
        ''' XmlSerializerFormat makes the request and response classes serialize by their
        ''' System.Xml.Serialization attributes rather than as data contracts, and the result is
        ''' named "return". These strings must stay identical to the service's own values.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:getTimbres", ReplyAction:="urn:getTimbresResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function getTimbres(ByVal request As CydaVik.com.sf.ws.Utilerias.getTimbresRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.getTimbresResponse
        
        ''' <summary>
        ''' buscar has the same request/response shape as the others, so any search input travels
        ''' inside the buscarRequest object rather than as separate method arguments.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:buscar", ReplyAction:="urn:buscarResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function buscar(ByVal request As CydaVik.com.sf.ws.Utilerias.buscarRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.buscarResponse
        
        ''' <summary>
        ''' agregarContrato, agregarContratoTipo and eliminaContratosEmisor each map to their own
        ''' action and message classes. The interface offers no batching, so each change is its own
        ''' round trip.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:agregarContrato", ReplyAction:="urn:agregarContratoResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function agregarContrato(ByVal request As CydaVik.com.sf.ws.Utilerias.agregarContratoRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.agregarContratoResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="urn:agregarContratoTipo", ReplyAction:="urn:agregarContratoTipoResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function agregarContratoTipo(ByVal request As CydaVik.com.sf.ws.Utilerias.agregarContratoTipoRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.agregarContratoTipoResponse
        
        ''' <summary>
        ''' generarPDF and obtenerPDF are separate operations with distinct actions. Any dependency
        ''' between them is a rule of the service, not something this interface checks.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:generarPDF", ReplyAction:="urn:generarPDFResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function generarPDF(ByVal request As CydaVik.com.sf.ws.Utilerias.generarPDFRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.generarPDFResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="urn:obtenerPDF", ReplyAction:="urn:obtenerPDFResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function obtenerPDF(ByVal request As CydaVik.com.sf.ws.Utilerias.obtenerPDFRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.obtenerPDFResponse
        
        ''' <summary>
        ''' getEstatusCFDIBase64 and getEstatusCFDI are separate operations with their own actions
        ''' and message types. The caller chooses one by which request class it builds.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:getEstatusCFDIBase64", ReplyAction:="urn:getEstatusCFDIBase64Response")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function getEstatusCFDIBase64(ByVal request As CydaVik.com.sf.ws.Utilerias.getEstatusCFDIBase64Request) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.getEstatusCFDIBase64Response
        
        ''' <summary>
        ''' agregarEmisor, agregarEmisorBase64 and agregarEmisorFirmaFiel are three distinct
        ''' operations. What is sent depends entirely on the request class passed to each one.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:agregarEmisor", ReplyAction:="urn:agregarEmisorResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function agregarEmisor(ByVal request As CydaVik.com.sf.ws.Utilerias.agregarEmisorRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.agregarEmisorResponse
        
        ''' <summary>
        ''' getFecha is the only operation whose return value carries no MessageParameter name, so
        ''' the "return" naming used by the rest is not applied here. Keep that difference when
        ''' editing this signature, since the reply format must match what the service sends.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:getFecha", ReplyAction:="urn:getFechaResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function getFecha(ByVal request As CydaVik.com.sf.ws.Utilerias.getFechaRequest) As CydaVik.com.sf.ws.Utilerias.getFechaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="urn:agregarEmisorBase64", ReplyAction:="urn:agregarEmisorBase64Response")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function agregarEmisorBase64(ByVal request As CydaVik.com.sf.ws.Utilerias.agregarEmisorBase64Request) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.agregarEmisorBase64Response
        
        ''' <summary>
        ''' generarManifiesto and registraFirmaManifiesto are independent calls here. Any required
        ''' order between them is enforced by the service, not by this contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:generarManifiesto", ReplyAction:="urn:generarManifiestoResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function generarManifiesto(ByVal request As CydaVik.com.sf.ws.Utilerias.generarManifiestoRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.generarManifiestoResponse
        
        ''' <summary>
        ''' getFoliosImplementacion, getTimbresImplementacion and getFoliosEmisor follow the same
        ''' single-request, single-response shape. Each has its own action, so these calls are not
        ''' interchangeable even if their results look alike.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:getFoliosImplementacion", ReplyAction:="urn:getFoliosImplementacionResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function getFoliosImplementacion(ByVal request As CydaVik.com.sf.ws.Utilerias.getFoliosImplementacionRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.getFoliosImplementacionResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="urn:registraFirmaManifiesto", ReplyAction:="urn:registraFirmaManifiestoResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function registraFirmaManifiesto(ByVal request As CydaVik.com.sf.ws.Utilerias.registraFirmaManifiestoRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.registraFirmaManifiestoResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="urn:getFechaCorte", ReplyAction:="urn:getFechaCorteResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function getFechaCorte(ByVal request As CydaVik.com.sf.ws.Utilerias.getFechaCorteRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.getFechaCorteResponse
        
        ''' <summary>
        ''' ping still takes a pingRequest instance and yields a pingResponse, like every other
        ''' operation. A connectivity check therefore goes through the same binding, serializer and
        ''' action routing as a real call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:ping", ReplyAction:="urn:pingResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function ping(ByVal request As CydaVik.com.sf.ws.Utilerias.pingRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.pingResponse
        
        ''' <summary>
        ''' consultaAcuseRecepcion returns its result only through consultaAcuseRecepcionResponse. A
        ''' service-side error arrives as a FaultException thrown from this call, not as a null
        ''' response.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:consultaAcuseRecepcion", ReplyAction:="urn:consultaAcuseRecepcionResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function consultaAcuseRecepcion(ByVal request As CydaVik.com.sf.ws.Utilerias.consultaAcuseRecepcionRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.consultaAcuseRecepcionResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="urn:eliminaContratosEmisor", ReplyAction:="urn:eliminaContratosEmisorResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function eliminaContratosEmisor(ByVal request As CydaVik.com.sf.ws.Utilerias.eliminaContratosEmisorRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.eliminaContratosEmisorResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="urn:getTimbresImplementacion", ReplyAction:="urn:getTimbresImplementacionResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function getTimbresImplementacion(ByVal request As CydaVik.com.sf.ws.Utilerias.getTimbresImplementacionRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.getTimbresImplementacionResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="urn:getEstatusCFDI", ReplyAction:="urn:getEstatusCFDIResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function getEstatusCFDI(ByVal request As CydaVik.com.sf.ws.Utilerias.getEstatusCFDIRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.getEstatusCFDIResponse
        
        ''' <summary>
        ''' enviar follows the same action, serializer and return-name rules as the operations above
        ''' it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:enviar", ReplyAction:="urn:enviarResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function enviar(ByVal request As CydaVik.com.sf.ws.Utilerias.enviarRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.enviarResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="urn:agregarUsuario", ReplyAction:="urn:agregarUsuarioResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function agregarUsuario(ByVal request As CydaVik.com.sf.ws.Utilerias.agregarUsuarioRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.agregarUsuarioResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="urn:getFoliosEmisor", ReplyAction:="urn:getFoliosEmisorResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function getFoliosEmisor(ByVal request As CydaVik.com.sf.ws.Utilerias.getFoliosEmisorRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.getFoliosEmisorResponse
        
        ''' <summary>
        ''' The last operation keeps the same attribute pattern. To add an operation, declare a
        ''' method with its own unique Action and ReplyAction, XmlSerializerFormat, and matching
        ''' request and response classes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:agregarEmisorFirmaFiel", ReplyAction:="urn:agregarEmisorFirmaFielResponse")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function agregarEmisorFirmaFiel(ByVal request As CydaVik.com.sf.ws.Utilerias.agregarEmisorFirmaFielRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Utilerias.agregarEmisorFirmaFielResponse
    End Interface
    
End Namespace
