Imports System.Xml.Serialization
Imports System.ServiceModel

Namespace com.sf.ws.Cancelacion
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.9157"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://binding.soap.cancelacion.commons.cfdi.solucionfactible.com/xsd")> _
    Public Class KeyValue
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private keyField As String

        Private valueField As String

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=0)> _
        Public Property key() As String
            Get
                Return Me.keyField
            End Get
            Set(ByVal value As String)
                Me.keyField = value
                Me.RaisePropertyChanged("key")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=1)> _
        Public Property value() As String
            Get
                Return Me.valueField
            End Get
            Set(ByVal value As String)
                Me.valueField = value
                Me.RaisePropertyChanged("value")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.9157"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.cfdi.solucionfactible.com/xsd")> _
    Public Class CancelacionAsincronoResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private mensajeField As String

        Private statusField As Integer

        Private statusFieldSpecified As Boolean

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=0)> _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set(ByVal value As String)
                Me.mensajeField = value
                Me.RaisePropertyChanged("mensaje")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set(ByVal value As Integer)
                Me.statusField = value
                Me.RaisePropertyChanged("status")
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property statusSpecified() As Boolean
            Get
                Return Me.statusFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.statusFieldSpecified = value
                Me.RaisePropertyChanged("statusSpecified")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.9157"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://response.cancelacion.commons.timbrado.solucionfactible.com/xsd")> _
    Public Class StatusCancelacionResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private acuseSatField() As Byte

        Private mensajeField As String

        Private statusField As Integer

        Private statusFieldSpecified As Boolean

        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=True, Order:=0)> _
        Public Property acuseSat() As Byte()
            Get
                Return Me.acuseSatField
            End Get
            Set(ByVal value As Byte())
                Me.acuseSatField = value
                Me.RaisePropertyChanged("acuseSat")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=1)> _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set(ByVal value As String)
                Me.mensajeField = value
                Me.RaisePropertyChanged("mensaje")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set(ByVal value As Integer)
                Me.statusField = value
                Me.RaisePropertyChanged("status")
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property statusSpecified() As Boolean
            Get
                Return Me.statusFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.statusFieldSpecified = value
                Me.RaisePropertyChanged("statusSpecified")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getStatusCancelacionAsincrona", WrapperNamespace:="http://ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class getStatusCancelacionAsincronaRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=0), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public usuario As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=1), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public password As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=2), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public transactionId As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=3), _
         Xml.Serialization.XmlElementAttribute("properties", IsNullable:=True)> _
        Public properties() As KeyValue

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal transactionId As String, ByVal properties() As KeyValue)
            MyBase.New()
            Me.usuario = usuario
            Me.password = password
            Me.transactionId = transactionId
            Me.properties = properties
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getStatusCancelacionAsincronaResponse", WrapperNamespace:="http://ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class getStatusCancelacionAsincronaResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=0), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public [return] As StatusCancelacionResponse

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal [return] As StatusCancelacionResponse)
            MyBase.New()
            Me.[return] = [return]
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="cancelarSectorPrimario", WrapperNamespace:="http://ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class cancelarSectorPrimarioRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=0), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public usuario As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=1), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public password As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=2), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public uuid As String

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal uuid As String)
            MyBase.New()
            Me.usuario = usuario
            Me.password = password
            Me.uuid = uuid
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="cancelarSectorPrimarioResponse", WrapperNamespace:="http://ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class cancelarSectorPrimarioResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=0), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public [return] As StatusCancelacionResponse

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal [return] As StatusCancelacionResponse)
            MyBase.New()
            Me.[return] = [return]
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="enviarSolicitudCancelacionAsincrono", WrapperNamespace:="http://ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class enviarSolicitudCancelacionAsincronoRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=0), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public usuario As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=1), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public password As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=2), _
         Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=True)> _
        Public solicitud() As Byte

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=3), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public emailNotifica As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=4), _
         Xml.Serialization.XmlElementAttribute("properties", IsNullable:=True)> _
        Public properties() As KeyValue

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal solicitud() As Byte, ByVal emailNotifica As String, ByVal properties() As KeyValue)
            MyBase.New()
            Me.usuario = usuario
            Me.password = password
            Me.solicitud = solicitud
            Me.emailNotifica = emailNotifica
            Me.properties = properties
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="enviarSolicitudCancelacionAsincronoResponse", WrapperNamespace:="http://ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class enviarSolicitudCancelacionAsincronoResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=0), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public [return] As CancelacionAsincronoResponse

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal [return] As CancelacionAsincronoResponse)
            MyBase.New()
            Me.[return] = [return]
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="enviarSolicitudCancelacion", WrapperNamespace:="http://ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class enviarSolicitudCancelacionRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=0), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public usuario As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=1), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public password As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=2), _
         Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=True)> _
        Public solicitud() As Byte

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=3), _
         Xml.Serialization.XmlElementAttribute("properties", IsNullable:=True)> _
        Public properties() As KeyValue

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal solicitud() As Byte, ByVal properties() As KeyValue)
            MyBase.New()
            Me.usuario = usuario
            Me.password = password
            Me.solicitud = solicitud
            Me.properties = properties
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="enviarSolicitudCancelacionResponse", WrapperNamespace:="http://ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class enviarSolicitudCancelacionResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=0), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public [return] As StatusCancelacionResponse

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal [return] As StatusCancelacionResponse)
            MyBase.New()
            Me.[return] = [return]
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="cancelar", WrapperNamespace:="http://ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class cancelarRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=0), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public usuario As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=1), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public password As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=2), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public rfcEmisor As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=3), _
         Xml.Serialization.XmlElementAttribute("uuids", IsNullable:=True)> _
        Public uuids() As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=4), _
         Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=True)> _
        Public derCertCSD() As Byte

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=5), _
         Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=True)> _
        Public derKeyCSD() As Byte

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=6), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public contrasenaCSD As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=7), _
         Xml.Serialization.XmlElementAttribute("properties", IsNullable:=True)> _
        Public properties() As KeyValue

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal rfcEmisor As String, ByVal uuids() As String, ByVal derCertCSD() As Byte, ByVal derKeyCSD() As Byte, ByVal contrasenaCSD As String, ByVal properties() As KeyValue)
            MyBase.New()
            Me.usuario = usuario
            Me.password = password
            Me.rfcEmisor = rfcEmisor
            Me.uuids = uuids
            Me.derCertCSD = derCertCSD
            Me.derKeyCSD = derKeyCSD
            Me.contrasenaCSD = contrasenaCSD
            Me.properties = properties
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="cancelarResponse", WrapperNamespace:="http://ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class cancelarResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=0), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public [return] As StatusCancelacionResponse

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal [return] As StatusCancelacionResponse)
            MyBase.New()
            Me.[return] = [return]
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="cancelarAsincrono", WrapperNamespace:="http://ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class cancelarAsincronoRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=0), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public usuario As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=1), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public password As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=2), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public uuid As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=3), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public rfcEmisor As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=4), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public emailNotifica As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=5), _
         Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=True)> _
        Public csdCer() As Byte

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=6), _
         Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=True)> _
        Public csdKey() As Byte

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=7), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public csdPassword As String

        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=8), _
         Xml.Serialization.XmlElementAttribute("properties", IsNullable:=True)> _
        Public properties() As KeyValue

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal uuid As String, ByVal rfcEmisor As String, ByVal emailNotifica As String, ByVal csdCer() As Byte, ByVal csdKey() As Byte, ByVal csdPassword As String, ByVal properties() As KeyValue)
            MyBase.New()
            Me.usuario = usuario
            Me.password = password
            Me.uuid = uuid
            Me.rfcEmisor = rfcEmisor
            Me.emailNotifica = emailNotifica
            Me.csdCer = csdCer
            Me.csdKey = csdKey
            Me.csdPassword = csdPassword
            Me.properties = properties
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="cancelarAsincronoResponse", WrapperNamespace:="http://ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class cancelarAsincronoResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://ws.cfdi.solucionfactible.com", Order:=0), _
         Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public [return] As CancelacionAsincronoResponse

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal [return] As CancelacionAsincronoResponse)
            MyBase.New()
            Me.[return] = [return]
        End Sub
    End Class
End Namespace
