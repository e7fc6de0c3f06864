' Acts as a WCF client proxy for the CancelacionPortType service contract and inherits channel
' creation and lifetime from ClientBase. Each service operation is exposed twice. An interface
' implementation takes a complete request message and passes it straight to the channel. A public
' overload takes loose arguments, copies them into a new request object, calls the interface
' implementation and returns only the response's return member. The constructors decide where the
' channel's binding and address come from, and the class keeps no state of its own beyond what
' ClientBase holds.
Imports System.ServiceModel
Imports CydaVik.com.sf.ws.Cancelacion


Namespace com.sf.ws.Cancelacion
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")> _
    Public Class CancelacionPortTypeClient
        Inherits System.ServiceModel.ClientBase(Of CydaVik.com.sf.ws.Cancelacion.CancelacionPortType)
        Implements CydaVik.com.sf.ws.Cancelacion.CancelacionPortType

        ''' <summary>
        ''' With no arguments, ClientBase looks up the endpoint for this contract in the application
        ''' configuration file, so that file must define one unambiguously.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Selects a specific endpoint element by its configured name, which is needed when the
        ''' configuration declares several endpoints for the contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' Takes the binding from the named configuration element but replaces the configured
        ''' address with this string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Same as the string form, but the address arrives already parsed as an EndpointAddress.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Needs no configuration file at all, because both the binding and the address are
        ''' supplied by the caller in code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' The EditorBrowsable setting keeps this message-level overload out of ordinary
        ''' IntelliSense lists. It is the single place where the call reaches ClientBase.Channel,
        ''' and every public overload of the same name ends up here.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function getStatusCancelacionAsincrona(ByVal request As CydaVik.com.sf.ws.Cancelacion.getStatusCancelacionAsincronaRequest) As CydaVik.com.sf.ws.Cancelacion.getStatusCancelacionAsincronaResponse Implements CydaVik.com.sf.ws.Cancelacion.CancelacionPortType.getStatusCancelacionAsincrona
            Return MyBase.Channel.getStatusCancelacionAsincrona(request)
        End Function

        ''' <summary>
        ''' Arguments go into the request object unchanged, with no checks, so empty or Nothing
        ''' values are sent to the service as given.
        ''' </summary>
        Public Function getStatusCancelacionAsincrona(ByVal usuario As String, ByVal password As String, ByVal transactionId As String, ByVal properties() As CydaVik.com.sf.ws.Cancelacion.KeyValue) As CydaVik.com.sf.ws.Cancelacion.StatusCancelacionResponse
            Dim inValue As CydaVik.com.sf.ws.Cancelacion.getStatusCancelacionAsincronaRequest = New CydaVik.com.sf.ws.Cancelacion.getStatusCancelacionAsincronaRequest
            inValue.usuario = usuario
            inValue.password = password
            inValue.transactionId = transactionId
            inValue.properties = properties
            ' Casting Me to the contract interface forces the call onto the message-level
            ' implementation above. That keeps one channel path per operation.
            Dim retVal As CydaVik.com.sf.ws.Cancelacion.getStatusCancelacionAsincronaResponse = CType(Me, CydaVik.com.sf.ws.Cancelacion.CancelacionPortType).getStatusCancelacionAsincrona(inValue)
            ' Callers get only the inner StatusCancelacionResponse, and any other content of the
            ' response wrapper is dropped here.
            Return retVal.return
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function cancelarSectorPrimario(ByVal request As CydaVik.com.sf.ws.Cancelacion.cancelarSectorPrimarioRequest) As CydaVik.com.sf.ws.Cancelacion.cancelarSectorPrimarioResponse Implements CydaVik.com.sf.ws.Cancelacion.CancelacionPortType.cancelarSectorPrimario
            Return MyBase.Channel.cancelarSectorPrimario(request)
        End Function

        ''' <summary>
        ''' Unlike the other operations, this one sends a single uuid and no properties array.
        ''' </summary>
        Public Function cancelarSectorPrimario(ByVal usuario As String, ByVal password As String, ByVal uuid As String) As CydaVik.com.sf.ws.Cancelacion.StatusCancelacionResponse
            Dim inValue As CydaVik.com.sf.ws.Cancelacion.cancelarSectorPrimarioRequest = New CydaVik.com.sf.ws.Cancelacion.cancelarSectorPrimarioRequest
            inValue.usuario = usuario
            inValue.password = password
            inValue.uuid = uuid
            ' The request goes out through the interface implementation, just as in the status
            ' query.
            Dim retVal As CydaVik.com.sf.ws.Cancelacion.cancelarSectorPrimarioResponse = CType(Me, CydaVik.com.sf.ws.Cancelacion.CancelacionPortType).cancelarSectorPrimario(inValue)
            Return retVal.return
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function enviarSolicitudCancelacionAsincrono(ByVal request As CydaVik.com.sf.ws.Cancelacion.enviarSolicitudCancelacionAsincronoRequest) As CydaVik.com.sf.ws.Cancelacion.enviarSolicitudCancelacionAsincronoResponse Implements CydaVik.com.sf.ws.Cancelacion.CancelacionPortType.enviarSolicitudCancelacionAsincrono
            Return MyBase.Channel.enviarSolicitudCancelacionAsincrono(request)
        End Function

        ''' <summary>
        ''' This is the asynchronous form of enviarSolicitudCancelacion. It adds emailNotifica and
        ''' returns a CancelacionAsincronoResponse instead of a StatusCancelacionResponse, so
        ''' callers switching between the two must handle different result types.
        ''' </summary>
        Public Function enviarSolicitudCancelacionAsincrono(ByVal usuario As String, ByVal password As String, ByVal solicitud() As Byte, ByVal emailNotifica As String, ByVal properties() As CydaVik.com.sf.ws.Cancelacion.KeyValue) As CydaVik.com.sf.ws.Cancelacion.CancelacionAsincronoResponse
            Dim inValue As CydaVik.com.sf.ws.Cancelacion.enviarSolicitudCancelacionAsincronoRequest = New CydaVik.com.sf.ws.Cancelacion.enviarSolicitudCancelacionAsincronoRequest
            inValue.usuario = usuario
            inValue.password = password
            ' The solicitud bytes are passed through as given; nothing here builds or inspects
            ' their content.
            inValue.solicitud = solicitud
            inValue.emailNotifica = emailNotifica
            inValue.properties = properties
            Dim retVal As CydaVik.com.sf.ws.Cancelacion.enviarSolicitudCancelacionAsincronoResponse = CType(Me, CydaVik.com.sf.ws.Cancelacion.CancelacionPortType).enviarSolicitudCancelacionAsincrono(inValue)
            Return retVal.return
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function enviarSolicitudCancelacion(ByVal request As CydaVik.com.sf.ws.Cancelacion.enviarSolicitudCancelacionRequest) As CydaVik.com.sf.ws.Cancelacion.enviarSolicitudCancelacionResponse Implements CydaVik.com.sf.ws.Cancelacion.CancelacionPortType.enviarSolicitudCancelacion
            Return MyBase.Channel.enviarSolicitudCancelacion(request)
        End Function

        ''' <summary>
        ''' Takes the same arguments as the asynchronous form minus emailNotifica and returns the
        ''' status object directly.
        ''' </summary>
        Public Function enviarSolicitudCancelacion(ByVal usuario As String, ByVal password As String, ByVal solicitud() As Byte, ByVal properties() As CydaVik.com.sf.ws.Cancelacion.KeyValue) As CydaVik.com.sf.ws.Cancelacion.StatusCancelacionResponse
            Dim inValue As CydaVik.com.sf.ws.Cancelacion.enviarSolicitudCancelacionRequest = New CydaVik.com.sf.ws.Cancelacion.enviarSolicitudCancelacionRequest
            inValue.usuario = usuario
            inValue.password = password
            inValue.solicitud = solicitud
            inValue.properties = properties
            Dim retVal As CydaVik.com.sf.ws.Cancelacion.enviarSolicitudCancelacionResponse = CType(Me, CydaVik.com.sf.ws.Cancelacion.CancelacionPortType).enviarSolicitudCancelacion(inValue)
            Return retVal.return
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function cancelar(ByVal request As CydaVik.com.sf.ws.Cancelacion.cancelarRequest) As CydaVik.com.sf.ws.Cancelacion.cancelarResponse Implements CydaVik.com.sf.ws.Cancelacion.CancelacionPortType.cancelar
            Return MyBase.Channel.cancelar(request)
        End Function

        ''' <summary>
        ''' Accepts an array of uuids, whereas cancelarAsincrono takes one uuid. The certificate,
        ''' key and password arguments here fill derCertCSD, derKeyCSD and contrasenaCSD, while the
        ''' asynchronous form names the matching fields csdCer, csdKey and csdPassword, so arguments
        ''' must be remapped when moving between the two.
        ''' </summary>
        Public Function cancelar(ByVal usuario As String, ByVal password As String, ByVal rfcEmisor As String, ByVal uuids() As String, ByVal derCertCSD() As Byte, ByVal derKeyCSD() As Byte, ByVal contrasenaCSD As String, ByVal properties() As CydaVik.com.sf.ws.Cancelacion.KeyValue) As CydaVik.com.sf.ws.Cancelacion.StatusCancelacionResponse
            Dim inValue As CydaVik.com.sf.ws.Cancelacion.cancelarRequest = New CydaVik.com.sf.ws.Cancelacion.cancelarRequest
            inValue.usuario = usuario
            inValue.password = password
            inValue.rfcEmisor = rfcEmisor
            ' The whole uuids array is sent in one request, so a single call here matches several
            ' calls to cancelarAsincrono.
            inValue.uuids = uuids
            inValue.derCertCSD = derCertCSD
            inValue.derKeyCSD = derKeyCSD
            inValue.contrasenaCSD = contrasenaCSD
            inValue.properties = properties
            Dim retVal As CydaVik.com.sf.ws.Cancelacion.cancelarResponse = CType(Me, CydaVik.com.sf.ws.Cancelacion.CancelacionPortType).cancelar(inValue)
            Return retVal.return
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function cancelarAsincrono(ByVal request As CydaVik.com.sf.ws.Cancelacion.cancelarAsincronoRequest) As CydaVik.com.sf.ws.Cancelacion.cancelarAsincronoResponse Implements CydaVik.com.sf.ws.Cancelacion.CancelacionPortType.cancelarAsincrono
            Return MyBase.Channel.cancelarAsincrono(request)
        End Function

        ''' <summary>
        ''' The parameter order differs from cancelar: uuid comes before rfcEmisor, and
        ''' emailNotifica sits between them and the certificate bytes. For example, a call written
        ''' as cancelar(u, p, rfc, {id}, cer, key, pw, props) becomes cancelarAsincrono(u, p, id,
        ''' rfc, mail, cer, key, pw, props).
        ''' </summary>
        Public Function cancelarAsincrono(ByVal usuario As String, ByVal password As String, ByVal uuid As String, ByVal rfcEmisor As String, ByVal emailNotifica As String, ByVal csdCer() As Byte, ByVal csdKey() As Byte, ByVal csdPassword As String, ByVal properties() As CydaVik.com.sf.ws.Cancelacion.KeyValue) As CydaVik.com.sf.ws.Cancelacion.CancelacionAsincronoResponse
            Dim inValue As CydaVik.com.sf.ws.Cancelacion.cancelarAsincronoRequest = New CydaVik.com.sf.ws.Cancelacion.cancelarAsincronoRequest
            inValue.usuario = usuario
            inValue.password = password
            inValue.uuid = uuid
            inValue.rfcEmisor = rfcEmisor
            inValue.emailNotifica = emailNotifica
            inValue.csdCer = csdCer
            inValue.csdKey = csdKey
            inValue.csdPassword = csdPassword
            inValue.properties = properties
            ' The result is a CancelacionAsincronoResponse rather than a status, consistent with
            ' the other asynchronous operation in this class.
            Dim retVal As CydaVik.com.sf.ws.Cancelacion.cancelarAsincronoResponse = CType(Me, CydaVik.com.sf.ws.Cancelacion.CancelacionPortType).cancelarAsincrono(inValue)
            Return retVal.return
        End Function
    End Class

End Namespace
