Namespace com.sf.ws.Cancelacion

    ''' <summary>
    ''' Only the contract is declared here. ConfigurationName must match the contract named by the
    ''' endpoint in the configuration, and Namespace sets the XML namespace of every message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://ws.cfdi.solucionfactible.com", ConfigurationName:="com.sf.ws.Cancelacion.CancelacionPortType")> _
    Public Interface CancelacionPortType

        ''' <summary>
        ''' Each operation takes one request wrapper and returns one response wrapper, both read and
        ''' written with the XmlSerializer. The result sits in the element named return.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:getStatusCancelacionAsincrona", ReplyAction:="urn:getStatusCancelacionAsincronaResponse"), _
         System.ServiceModel.XmlSerializerFormatAttribute()> _
        Function getStatusCancelacionAsincrona(ByVal request As CydaVik.com.sf.ws.Cancelacion.getStatusCancelacionAsincronaRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Cancelacion.getStatusCancelacionAsincronaResponse

        ''' <summary>
        ''' ReplyAction is the request's action with Response appended. Every operation in this
        ''' contract follows the same rule.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:cancelarSectorPrimario", ReplyAction:="urn:cancelarSectorPrimarioResponse"), _
         System.ServiceModel.XmlSerializerFormatAttribute()> _
        Function cancelarSectorPrimario(ByVal request As CydaVik.com.sf.ws.Cancelacion.cancelarSectorPrimarioRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Cancelacion.cancelarSectorPrimarioResponse

        ''' <summary>
        ''' The Asincrono in the name belongs to the service operation. The client call itself still
        ''' waits for the reply, like all the others.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:enviarSolicitudCancelacionAsincrono", ReplyAction:="urn:enviarSolicitudCancelacionAsincronoResponse"), _
         System.ServiceModel.XmlSerializerFormatAttribute()> _
        Function enviarSolicitudCancelacionAsincrono(ByVal request As CydaVik.com.sf.ws.Cancelacion.enviarSolicitudCancelacionAsincronoRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Cancelacion.enviarSolicitudCancelacionAsincronoResponse

        ''' <summary>
        ''' At this level, enviarSolicitudCancelacion and its Asincrono twin above differ only in
        ''' their action and their wrapper types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:enviarSolicitudCancelacion", ReplyAction:="urn:enviarSolicitudCancelacionResponse"), _
         System.ServiceModel.XmlSerializerFormatAttribute()> _
        Function enviarSolicitudCancelacion(ByVal request As CydaVik.com.sf.ws.Cancelacion.enviarSolicitudCancelacionRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Cancelacion.enviarSolicitudCancelacionResponse

        ''' <summary>
        ''' cancelar uses the plain urn:cancelar action. Its request and response wrappers are types
        ''' distinct from those of cancelarAsincrono.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:cancelar", ReplyAction:="urn:cancelarResponse"), _
         System.ServiceModel.XmlSerializerFormatAttribute()> _
        Function cancelar(ByVal request As CydaVik.com.sf.ws.Cancelacion.cancelarRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Cancelacion.cancelarResponse

        ''' <summary>
        ''' Each operation's Action has to match the one the service declares for the call to reach
        ''' that operation, so a new operation needs its own Action, ReplyAction and wrapper types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:cancelarAsincrono", ReplyAction:="urn:cancelarAsincronoResponse"), _
         System.ServiceModel.XmlSerializerFormatAttribute()> _
        Function cancelarAsincrono(ByVal request As CydaVik.com.sf.ws.Cancelacion.cancelarAsincronoRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> CydaVik.com.sf.ws.Cancelacion.cancelarAsincronoResponse

    End Interface
End Namespace
