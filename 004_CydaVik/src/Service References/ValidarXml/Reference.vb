Option Strict Off
Option Explicit On

'Cliente del servicio de consulta del estado de un CFDI (ConsultaCFDIService), como lo genera
'la referencia de servicio "ValidarXml". La dirección del servicio se toma del app.config
'(endpoint BasicHttpBinding_IConsultaCFDIService).
Namespace ValidarXml

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/Sat.Cfdi.Negocio.ConsultaCfdi.Servicio")> _
    Partial Public Class Acuse
        ''' <summary>
        ''' Each of the four fields keeps the text of one element of the reply exactly as it
        ''' arrived. Nothing here converts or checks it, so callers compare strings and must allow
        ''' for Nothing.
        ''' </summary>
        Private codigoEstatusField As String
        Private esCancelableField As String
        Private estadoField As String
        Private estatusCancelacionField As String

        ''' <summary>
        ''' IsNullable makes the XmlSerializer read an element marked xsi:nil as Nothing, and write
        ''' Nothing the same way. Order 0 to 3 tells the serializer which sequence of the four
        ''' elements to expect.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=0)> _
        Public Property CodigoEstatus() As String
            Get
                Return Me.codigoEstatusField
            End Get
            Set(ByVal value As String)
                Me.codigoEstatusField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=1)> _
        Public Property EsCancelable() As String
            Get
                Return Me.esCancelableField
            End Get
            Set(ByVal value As String)
                Me.esCancelableField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=2)> _
        Public Property Estado() As String
            Get
                Return Me.estadoField
            End Get
            Set(ByVal value As String)
                Me.estadoField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=3)> _
        Public Property EstatusCancelacion() As String
            Get
                Return Me.estatusCancelacionField
            End Get
            Set(ByVal value As String)
                Me.estatusCancelacionField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' ConfigurationName is the contract name that the app.config endpoint must give. Namespace
    ''' sets the XML namespace of the SOAP messages.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://tempuri.org/", ConfigurationName:="ValidarXml.IConsultaCFDIService")> _
    Public Interface IConsultaCFDIService
        ''' <summary>
        ''' Action and ReplyAction must match the service's SOAP actions. XmlSerializerFormat makes
        ''' the reply be read with the XmlSerializer, which is why Acuse carries
        ''' System.Xml.Serialization attributes. MessageParameter takes the result from the
        ''' ConsultaResult element.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConsultaCFDIService/Consulta", ReplyAction:="http://tempuri.org/IConsultaCFDIService/ConsultaResponse"), _
         System.ServiceModel.XmlSerializerFormatAttribute()> _
        Function Consulta(ByVal expresionImpresa As String) As <System.ServiceModel.MessageParameterAttribute(Name:="ConsultaResult")> Acuse
    End Interface

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
    Partial Public Class ConsultaCFDIServiceClient
        Inherits System.ServiceModel.ClientBase(Of ValidarXml.IConsultaCFDIService)
        Implements ValidarXml.IConsultaCFDIService

        ''' <summary>
        ''' With no name, ClientBase looks in the configuration for the endpoint of this contract.
        ''' It throws when there is none or more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Chooses one endpoint entry by its configuration name, such as
        ''' BasicHttpBinding_IConsultaCFDIService.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' Builds the client entirely from code, with no configuration entry.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' Passes expresionImpresa unchanged over the channel, which opens on the first call, and
        ''' blocks until the Acuse arrives. A SOAP fault or a network error comes back as an
        ''' exception.
        ''' </summary>
        Public Function Consulta(ByVal expresionImpresa As String) As ValidarXml.Acuse Implements ValidarXml.IConsultaCFDIService.Consulta
            Return MyBase.Channel.Consulta(expresionImpresa)
        End Function
    End Class
End Namespace
