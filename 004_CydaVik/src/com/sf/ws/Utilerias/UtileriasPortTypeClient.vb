Imports System.ServiceModel

Namespace com.sf.ws.Utilerias
    ''' <summary>
    ''' Client for the utilities contract. Each message-level member forwards its request wrapper to
    ''' MyBase.Channel unchanged. The two overloads at the end build the wrapper from plain
    ''' parameters and return only its return part.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")> _
    Public Class UtileriasPortTypeClient
        Inherits System.ServiceModel.ClientBase(Of CydaVik.com.sf.ws.Utilerias.UtileriasPortType)
        Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType

        ''' <summary>
        ''' With no arguments the base constructor still runs implicitly, so the endpoint comes from
        ''' the configuration entry for UtileriasPortType. No such entry, or several, makes it
        ''' throw.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Chooses one endpoint entry by name when the configuration holds several.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' Takes the binding and behaviours from the named entry but sends to remoteAddress instead
        ''' of the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Builds the client from code and needs no configuration entry.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' EditorBrowsable Advanced hides these message-level members from the editor's lists, so
        ''' callers see the plain-parameter overloads. The call blocks until getTimbresResponse
        ''' arrives, and faults surface as exceptions.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function getTimbres(ByVal request As CydaVik.com.sf.ws.Utilerias.getTimbresRequest) As CydaVik.com.sf.ws.Utilerias.getTimbresResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.getTimbres
            Return MyBase.Channel.getTimbres(request)
        End Function

        ''' <summary>
        ''' This is the member that the buscar overload below calls after packing usuario, password
        ''' and parametros into buscarRequest.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function buscar(ByVal request As CydaVik.com.sf.ws.Utilerias.buscarRequest) As CydaVik.com.sf.ws.Utilerias.buscarResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.buscar
            Return MyBase.Channel.buscar(request)
        End Function

        ''' <summary>
        ''' Forwards agregarContratoRequest as given; nothing is checked or filled in on this side.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function agregarContrato(ByVal request As CydaVik.com.sf.ws.Utilerias.agregarContratoRequest) As CydaVik.com.sf.ws.Utilerias.agregarContratoResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.agregarContrato
            Return MyBase.Channel.agregarContrato(request)
        End Function

        ''' <summary>
        ''' A pure forward like agregarContrato; the two differ only in their wrapper types.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function agregarContratoTipo(ByVal request As CydaVik.com.sf.ws.Utilerias.agregarContratoTipoRequest) As CydaVik.com.sf.ws.Utilerias.agregarContratoTipoResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.agregarContratoTipo
            Return MyBase.Channel.agregarContratoTipo(request)
        End Function

        ''' <summary>
        ''' This is the member that the generarPDF overload below reaches through its interface
        ''' cast.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function generarPDF(ByVal request As CydaVik.com.sf.ws.Utilerias.generarPDFRequest) As CydaVik.com.sf.ws.Utilerias.generarPDFResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.generarPDF
            Return MyBase.Channel.generarPDF(request)
        End Function

        ''' <summary>
        ''' A separate operation from generarPDF on the service, though here it is the same one-line
        ''' forward.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function obtenerPDF(ByVal request As CydaVik.com.sf.ws.Utilerias.obtenerPDFRequest) As CydaVik.com.sf.ws.Utilerias.obtenerPDFResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.obtenerPDF
            Return MyBase.Channel.obtenerPDF(request)
        End Function

        ''' <summary>
        ''' The Base64 variant has its own wrapper types, and the wrapper the caller builds decides
        ''' which operation the service receives.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function getEstatusCFDIBase64(ByVal request As CydaVik.com.sf.ws.Utilerias.getEstatusCFDIBase64Request) As CydaVik.com.sf.ws.Utilerias.getEstatusCFDIBase64Response Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.getEstatusCFDIBase64
            Return MyBase.Channel.getEstatusCFDIBase64(request)
        End Function

        ''' <summary>
        ''' agregarEmisor and agregarEmisorBase64 further down are separate operations with separate
        ''' wrappers.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function agregarEmisor(ByVal request As CydaVik.com.sf.ws.Utilerias.agregarEmisorRequest) As CydaVik.com.sf.ws.Utilerias.agregarEmisorResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.agregarEmisor
            Return MyBase.Channel.agregarEmisor(request)
        End Function

        ''' <summary>
        ''' Returns the whole getFechaResponse; no overload here unwraps it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function getFecha(ByVal request As CydaVik.com.sf.ws.Utilerias.getFechaRequest) As CydaVik.com.sf.ws.Utilerias.getFechaResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.getFecha
            Return MyBase.Channel.getFecha(request)
        End Function

        ''' <summary>
        ''' Forward only; the caller must build agregarEmisorBase64Request itself.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function agregarEmisorBase64(ByVal request As CydaVik.com.sf.ws.Utilerias.agregarEmisorBase64Request) As CydaVik.com.sf.ws.Utilerias.agregarEmisorBase64Response Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.agregarEmisorBase64
            Return MyBase.Channel.agregarEmisorBase64(request)
        End Function

        ''' <summary>
        ''' Every call on this instance uses the same channel. A channel left faulted by an earlier
        ''' call makes this one fail too, until a new client is created.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function generarManifiesto(ByVal request As CydaVik.com.sf.ws.Utilerias.generarManifiestoRequest) As CydaVik.com.sf.ws.Utilerias.generarManifiestoResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.generarManifiesto
            Return MyBase.Channel.generarManifiesto(request)
        End Function

        ''' <summary>
        ''' The request wrapper passes through exactly as the caller built it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function getFoliosImplementacion(ByVal request As CydaVik.com.sf.ws.Utilerias.getFoliosImplementacionRequest) As CydaVik.com.sf.ws.Utilerias.getFoliosImplementacionResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.getFoliosImplementacion
            Return MyBase.Channel.getFoliosImplementacion(request)
        End Function

        ''' <summary>
        ''' The request object goes to the channel as it is, and its response object comes back
        ''' unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function registraFirmaManifiesto(ByVal request As CydaVik.com.sf.ws.Utilerias.registraFirmaManifiestoRequest) As CydaVik.com.sf.ws.Utilerias.registraFirmaManifiestoResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.registraFirmaManifiesto
            Return MyBase.Channel.registraFirmaManifiesto(request)
        End Function

        ''' <summary>
        ''' getFechaCorte has no plain-parameter overload, so callers work with its wrapper types
        ''' directly.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function getFechaCorte(ByVal request As CydaVik.com.sf.ws.Utilerias.getFechaCorteRequest) As CydaVik.com.sf.ws.Utilerias.getFechaCorteResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.getFechaCorte
            Return MyBase.Channel.getFechaCorte(request)
        End Function

        ''' <summary>
        ''' ping is a request and response like the rest, so a failed call shows up as an exception
        ''' rather than as a result value.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function ping(ByVal request As CydaVik.com.sf.ws.Utilerias.pingRequest) As CydaVik.com.sf.ws.Utilerias.pingResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.ping
            Return MyBase.Channel.ping(request)
        End Function

        ''' <summary>
        ''' Forwards consultaAcuseRecepcionRequest; the result is the full response wrapper.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function consultaAcuseRecepcion(ByVal request As CydaVik.com.sf.ws.Utilerias.consultaAcuseRecepcionRequest) As CydaVik.com.sf.ws.Utilerias.consultaAcuseRecepcionResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.consultaAcuseRecepcion
            Return MyBase.Channel.consultaAcuseRecepcion(request)
        End Function

        ''' <summary>
        ''' Forward only; this client neither retries nor undoes the call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function eliminaContratosEmisor(ByVal request As CydaVik.com.sf.ws.Utilerias.eliminaContratosEmisorRequest) As CydaVik.com.sf.ws.Utilerias.eliminaContratosEmisorResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.eliminaContratosEmisor
            Return MyBase.Channel.eliminaContratosEmisor(request)
        End Function

        ''' <summary>
        ''' The Implementacion variant of getTimbres, with its own wrapper types.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function getTimbresImplementacion(ByVal request As CydaVik.com.sf.ws.Utilerias.getTimbresImplementacionRequest) As CydaVik.com.sf.ws.Utilerias.getTimbresImplementacionResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.getTimbresImplementacion
            Return MyBase.Channel.getTimbresImplementacion(request)
        End Function

        ''' <summary>
        ''' getEstatusCFDI and getEstatusCFDIBase64 above are two operations, and only the wrapper
        ''' that is built picks between them.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function getEstatusCFDI(ByVal request As CydaVik.com.sf.ws.Utilerias.getEstatusCFDIRequest) As CydaVik.com.sf.ws.Utilerias.getEstatusCFDIResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.getEstatusCFDI
            Return MyBase.Channel.getEstatusCFDI(request)
        End Function

        ''' <summary>
        ''' The reply of enviar is the enviarResponse wrapper; no overload here reads its return
        ''' part.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function enviar(ByVal request As CydaVik.com.sf.ws.Utilerias.enviarRequest) As CydaVik.com.sf.ws.Utilerias.enviarResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.enviar
            Return MyBase.Channel.enviar(request)
        End Function

        ''' <summary>
        ''' Forwards agregarUsuarioRequest. The client keeps no state between calls beyond its
        ''' channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function agregarUsuario(ByVal request As CydaVik.com.sf.ws.Utilerias.agregarUsuarioRequest) As CydaVik.com.sf.ws.Utilerias.agregarUsuarioResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.agregarUsuario
            Return MyBase.Channel.agregarUsuario(request)
        End Function

        ''' <summary>
        ''' The Emisor variant of getFoliosImplementacion, with its own wrapper types.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function getFoliosEmisor(ByVal request As CydaVik.com.sf.ws.Utilerias.getFoliosEmisorRequest) As CydaVik.com.sf.ws.Utilerias.getFoliosEmisorResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.getFoliosEmisor
            Return MyBase.Channel.getFoliosEmisor(request)
        End Function

        ''' <summary>
        ''' Forward only; the caller fills agregarEmisorFirmaFielRequest.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Function agregarEmisorFirmaFiel(ByVal request As CydaVik.com.sf.ws.Utilerias.agregarEmisorFirmaFielRequest) As CydaVik.com.sf.ws.Utilerias.agregarEmisorFirmaFielResponse Implements CydaVik.com.sf.ws.Utilerias.UtileriasPortType.agregarEmisorFirmaFiel
            Return MyBase.Channel.agregarEmisorFirmaFiel(request)
        End Function

        ''' <summary>
        ''' Packs the five parameters into generarPDFRequest in constructor order. It calls through
        ''' the interface so that the message-level generarPDF above is chosen rather than this
        ''' overload. It returns only the return part of the reply, so the caller never sees the
        ''' wrapper.
        ''' </summary>
        Public Function generarPDF(ByVal usuario As String, ByVal password As String, ByVal uuid As String, ByVal camposPersonalizados() As CampoPersonalizado, ByVal usarDisenoPersonalizado As Boolean) As ResponsePDF
            Dim inValue As New generarPDFRequest(usuario, password, uuid, camposPersonalizados, usarDisenoPersonalizado)
            Return CType(Me, CydaVik.com.sf.ws.Utilerias.UtileriasPortType).generarPDF(inValue).return
        End Function

        ''' <summary>
        ''' The same pattern for buscar: the three values go into buscarRequest, and the caller gets
        ''' back only the ResponseBuscar held in return.
        ''' </summary>
        Public Function buscar(ByVal usuario As String, ByVal password As String, ByVal parametros As ParametrosBuscar) As ResponseBuscar
            Dim inValue As New buscarRequest(usuario, password, parametros)
            Return CType(Me, CydaVik.com.sf.ws.Utilerias.UtileriasPortType).buscar(inValue).return
        End Function
    End Class
End Namespace
