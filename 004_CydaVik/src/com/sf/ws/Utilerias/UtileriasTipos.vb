Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace com.sf.ws.Utilerias

    ''' <summary>
    ''' Request message for the getTimbres operation. IsWrapped:=True makes the body one wrapper
    ''' element named getTimbres in the stated namespace, with usuario and password as its children.
    ''' The Order values fix the child sequence, so usuario is always written before password
    ''' whatever the declaration order. DebuggerStepThrough makes the debugger step over these
    ''' members instead of entering them. The reply to this request is read into getTimbresResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getTimbres", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class getTimbresRequest

        ''' <summary>
        ''' IsNullable:=True makes XmlSerializer write a Nothing value as an empty element marked
        ''' xsi:nil instead of leaving the element out, so the usuario element is present even when
        ''' unset. As a public field it is read and written directly, with no check on its content.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public usuario As String
        ''' <summary>
        ''' Order:=1 places password straight after usuario inside the wrapper. Nothing is written
        ''' as a nil element, the same as usuario.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public password As String

        ''' <summary>
        ''' The parameterless constructor lets the serialization layer create an empty instance and
        ''' then fill the public fields while reading a message. Deserialization needs it even
        ''' though application code normally uses the two-argument form.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Copies both arguments into the matching fields with no checks, so a Nothing argument is
        ''' kept and later sent as a nil element.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String)
            MyBase.New
            ' Me. is needed because the parameters have the same names as the fields. Without it
            ' the parameter would be assigned to itself and the field would stay Nothing.
            Me.usuario = usuario
            Me.password = password
        End Sub
    End Class

    ''' <summary>
    ''' Reply for getTimbres. The wrapper element is getTimbresResponse, and its only child is the
    ''' return element, whose content is read into a ResponseTimbres instance.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getTimbresResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class getTimbresResponse

        ''' <summary>
        ''' The brackets in [return] escape the Visual Basic keyword so the field can match the
        ''' element name return. A nil return element leaves this field Nothing, so callers must
        ''' test it before reading its members.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public [return] As ResponseTimbres

        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Stores the given reference as it is. This constructor is for building a reply in code;
        ''' deserialization uses the parameterless one.
        ''' </summary>
        Public Sub New(ByVal [return] As ResponseTimbres)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class

    ''' <summary>
    ''' Request for the buscar operation. After the two credential strings it carries a
    ''' ParametrosBuscar object at Order 2. That object's properties become child elements nested
    ''' inside the parametros element, in the order set by their own XmlElement Order values.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="buscar", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class buscarRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public usuario As String
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public password As String
        ''' <summary>
        ''' When parametros is Nothing it is sent as a nil element with no filter values inside.
        ''' When it is set, its string filters are always written, but its dates, limit and offset
        ''' are written only when their Specified flags are True.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public parametros As ParametrosBuscar

        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Assigns the three members in wire order. The ParametrosBuscar reference is shared with
        ''' the caller, so changes made to that object before sending are still included in the
        ''' message.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal parametros As ParametrosBuscar)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.parametros = parametros
        End Sub
    End Class

    ''' <summary>
    ''' Reply for buscar. The return element is read into ResponseBuscar, which adds cantidad and
    ''' the cfdis list to the status and mensaje members it inherits from Response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="buscarResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class buscarResponse

        ''' <summary>
        ''' Typed as ResponseBuscar, so reading the reply builds the derived class directly and
        ''' callers get cantidad and cfdis without a cast.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public [return] As ResponseBuscar

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal [return] As ResponseBuscar)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class

    ''' <summary>
    ''' Request for agregarContrato. After the credentials it carries rfcEmisor and folios, so the
    ''' agregarContrato wrapper holds four children ordered 0 to 3.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="agregarContrato", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class agregarContratoRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public usuario As String
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public password As String
        ''' <summary>
        ''' Written as a nil element when Nothing, like the other string members of this class.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public rfcEmisor As String
        ''' <summary>
        ''' Unlike the string members, folios is a Long value type with no IsNullable setting, so it
        ''' is always written. An instance built with the parameterless constructor sends 0. It is
        ''' read and written as a 64-bit integer, so values above Integer range, such as 3000000000,
        ''' are kept.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=3)> Public folios As Long

        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Takes its arguments in the same order as the Order values, 0 through 3. Because folios
        ''' is a Long, a literal like 500 widens without a cast.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal rfcEmisor As String, ByVal folios As Long)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.rfcEmisor = rfcEmisor
            Me.folios = folios
        End Sub
    End Class

    ''' <summary>
    ''' Reply for agregarContrato. Its return is typed as the base Response, so only status and
    ''' mensaje are filled unless the element carries an xsi:type naming one of the subclasses
    ''' listed on Response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="agregarContratoResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class agregarContratoResponse

        ''' <summary>
        ''' Declared as Response, so the value may in fact be a subclass instance when the reply
        ''' states one. Callers that need the extra members must test the runtime type.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public [return] As Response

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal [return] As Response)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class

    ''' <summary>
    ''' Request for eliminaContratosEmisor. It has the same three members as getFoliosEmisorRequest,
    ''' but the two classes cannot be swapped because each declares its own wrapper element name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="eliminaContratosEmisor", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class eliminaContratosEmisorRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public usuario As String
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public password As String
        ''' <summary>
        ''' The third child of the wrapper. It is sent as nil when Nothing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public rfcEmisor As String

        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Copies the credentials and rfcEmisor in wire order without checking them.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal rfcEmisor As String)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.rfcEmisor = rfcEmisor
        End Sub
    End Class

    ''' <summary>
    ''' Reply for eliminaContratosEmisor. Like agregarContratoResponse, it exposes the result
    ''' through the base Response type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="eliminaContratosEmisorResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class eliminaContratosEmisorResponse

        ''' <summary>
        ''' Holds status and mensaje from the reply. It is Nothing if the return element was nil.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public [return] As Response

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal [return] As Response)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class

    ''' <summary>
    ''' Request for getTimbresImplementacion. Its body layout matches getTimbresRequest exactly;
    ''' only the wrapper element name is different.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getTimbresImplementacion", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class getTimbresImplementacionRequest

        ''' <summary>
        ''' Same nil handling and order as usuario in the other requests: Order 0, written as
        ''' xsi:nil when Nothing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public usuario As String
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public password As String

        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Sets both credential fields. The arguments are stored as given.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
        End Sub
    End Class

    ''' <summary>
    ''' Reply for getTimbresImplementacion. Its return is read into ResponseTimbres, the same type
    ''' used by getTimbresResponse and getFoliosEmisorResponse, so one handler can serve all three
    ''' replies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getTimbresImplementacionResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class getTimbresImplementacionResponse

        ''' <summary>
        ''' Nothing when the reply's return element is nil.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public [return] As ResponseTimbres

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal [return] As ResponseTimbres)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class

    ''' <summary>
    ''' Request for getEstatusCFDI. It identifies the document by the uuid string, placed third in
    ''' the wrapper after the credentials.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getEstatusCFDI", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class getEstatusCFDIRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public usuario As String
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public password As String
        ''' <summary>
        ''' Passed through as an opaque string. No format is checked on this side, so any text,
        ''' including Nothing, is sent unchanged.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public uuid As String

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal uuid As String)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.uuid = uuid
        End Sub
    End Class

    ''' <summary>
    ''' Reply for getEstatusCFDI. Its return is a CFDIResultadoCertificacion, which does not inherit
    ''' from Response and declares its own status and mensaje members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getEstatusCFDIResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class getEstatusCFDIResponse

        ''' <summary>
        ''' Because this type is not a Response, code that handles the other replies through
        ''' Response cannot take this value and needs a separate path.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public [return] As CFDIResultadoCertificacion

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal [return] As CFDIResultadoCertificacion)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class

    ''' <summary>
    ''' Request for enviar, with four members: credentials, a uuid and an email string, ordered 0 to
    ''' 3 inside the enviar wrapper.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="enviar", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class enviarRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public usuario As String
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public password As String
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public uuid As String
        ''' <summary>
        ''' The last child of the wrapper. It is sent as a nil element when Nothing and as given
        ''' otherwise; no address format is checked here.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=3), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public email As String

        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Four string parameters in wire order. The compiler cannot catch uuid and email passed
        ''' the wrong way round, since both are strings.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal uuid As String, ByVal email As String)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.uuid = uuid
            Me.email = email
        End Sub
    End Class

    ''' <summary>
    ''' Reply for enviar. It returns the base Response with status and mensaje.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="enviarResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class enviarResponse

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public [return] As Response

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal [return] As Response)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class

    ''' <summary>
    ''' Request for agregarUsuario. It carries two string pairs: usuario and password first, as
    ''' every request in this file does, then nuevoUsuario and nuevoPassword at Order 2 and 3.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="agregarUsuario", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class agregarUsuarioRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public usuario As String
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public password As String
        ''' <summary>
        ''' The first of the second pair of credentials. Like every member here, it is sent as nil
        ''' when Nothing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public nuevoUsuario As String
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=3), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public nuevoPassword As String

        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' All four parameters are strings, so arguments passed in the wrong order still compile
        ''' and silently swap the roles of the two pairs.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal nuevoUsuario As String, ByVal nuevoPassword As String)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.nuevoUsuario = nuevoUsuario
            Me.nuevoPassword = nuevoPassword
        End Sub
    End Class

    ''' <summary>
    ''' Reply for agregarUsuario. It returns the base Response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="agregarUsuarioResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class agregarUsuarioResponse

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public [return] As Response

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal [return] As Response)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class

    ''' <summary>
    ''' Request for getFoliosEmisor. It has the same members and order as
    ''' eliminaContratosEmisorRequest, under its own wrapper name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getFoliosEmisor", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class getFoliosEmisorRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public usuario As String
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public password As String
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public rfcEmisor As String

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal rfcEmisor As String)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.rfcEmisor = rfcEmisor
        End Sub
    End Class

    ''' <summary>
    ''' Reply for getFoliosEmisor. Its return is read into ResponseTimbres, like the getTimbres
    ''' replies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getFoliosEmisorResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class getFoliosEmisorResponse

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public [return] As ResponseTimbres

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal [return] As ResponseTimbres)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class

    ''' <summary>
    ''' Request for agregarEmisorFirmaFiel, the largest request body here, with seven members:
    ''' credentials, three descriptive strings and two byte arrays at Order 5 and 6.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="agregarEmisorFirmaFiel", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class agregarEmisorFirmaFielRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public usuario As String
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public password As String
        ''' <summary>
        ''' rfc, razonSocial and nombreComercial are sent as separate members of the request and not
        ''' as an Emisor object, even though Emisor has properties with the same names.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public rfc As String
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=3), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public razonSocial As String
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=4), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public nombreComercial As String
        ''' <summary>
        ''' XmlSerializer writes a byte array as base64 text inside the element, so the caller
        ''' supplies raw bytes and encodes nothing by hand. Base64 takes four characters per three
        ''' bytes; for example, a 1,500-byte array becomes 2,000 characters. Nothing is sent as a
        ''' nil element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=5), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public certificadoFIEL() As Byte
        ''' <summary>
        ''' Encoded the same way as certificadoFIEL and written after it, because of Order:=6.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=6), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public firma() As Byte

        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Stores the two arrays by reference. If the caller changes their contents after
        ''' construction but before sending, the changed bytes are what get serialized.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal rfc As String, ByVal razonSocial As String, ByVal nombreComercial As String, ByVal certificadoFIEL As Byte(), ByVal firma As Byte())
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.rfc = rfc
            Me.razonSocial = razonSocial
            Me.nombreComercial = nombreComercial
            Me.certificadoFIEL = certificadoFIEL
            Me.firma = firma
        End Sub
    End Class

    ''' <summary>
    ''' Reply for agregarEmisorFirmaFiel. It returns the base Response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ServiceModel.MessageContractAttribute(WrapperName:="agregarEmisorFirmaFielResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=True)> _
    Public Class agregarEmisorFirmaFielResponse

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Public [return] As Response

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal [return] As Response)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class

    ''' <summary>
    ''' Base result type with status and mensaje. The XmlInclude list tells XmlSerializer in advance
    ''' about ResponseTimbres, ResponsePDF, ResponseFecha, ResponseManifiesto and ResponseBuscar, so
    ''' a member declared as Response can be read or written as any of them through an xsi:type
    ''' attribute. A subclass missing from this list cannot be serialized through a Response-typed
    ''' member; XmlSerializer raises an error for an unexpected type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.7905"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseTimbres)), System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponsePDF)), System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseFecha)), System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseManifiesto)), System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseBuscar)), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com/xsd")> _
    Public Class Response
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Backing fields. XmlSerializer ignores private fields and works through the public
        ''' properties, so every value read from XML passes through a setter and raises
        ''' PropertyChanged.
        ''' </summary>
        Private statusField As Integer
        Private mensajeField As String

        ''' <summary>
        ''' There is no IsNullable here because Integer cannot be Nothing. The element is always
        ''' written, and an unset status reads as 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set(ByVal value As Integer)
                ' The setter does not compare values, so assigning the value already held still
                ' raises PropertyChanged.
                Me.statusField = value
                ' The string passed must match the property name exactly. Listeners that filter by
                ' name rely on it, and a misspelling would still compile.
                Me.RaisePropertyChanged("status")
            End Set
        End Property

        ''' <summary>
        ''' IsNullable:=True with Order:=1: a Nothing message is written as a nil element after
        ''' status.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1, IsNullable:=True)> _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set(ByVal value As String)
                Me.mensajeField = value
                Me.RaisePropertyChanged("mensaje")
            End Set
        End Property

        ''' <summary>
        ''' Raised by every setter in this class and, through the protected helper, by the setters
        ''' of its subclasses. Handlers receive the property name as a string.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Protected so that ResponsePDF, ResponseFecha, ResponseManifiesto and ResponseBuscar can
        ''' raise this event; a derived Visual Basic class cannot use RaiseEvent on an event
        ''' declared in its base. RaiseEvent does nothing when no handler is attached, so the
        ''' setters work without subscribers.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

    ''' <summary>
    ''' Response subclass that adds a pdf byte array. Order restarts at 0 because ordering is set
    ''' per class; XmlSerializer writes the inherited status and mensaje elements first and then
    ''' pdf.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.7905"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com/xsd")> _
    Public Class ResponsePDF
        Inherits Response

        ''' <summary>
        ''' Holds the decoded bytes of the base64 pdf element, or Nothing when the element was nil.
        ''' </summary>
        Private pdfField() As Byte

        <System.Xml.Serialization.XmlElementAttribute(Order:=0, IsNullable:=True)> _
        Public Property pdf() As Byte()
            Get
                Return Me.pdfField
            End Get
            Set(ByVal value As Byte())
                Me.pdfField = value
                ' Calls the helper inherited from Response, because the event itself is declared
                ' in the base class.
                Me.RaisePropertyChanged("pdf")
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Response subclass that adds a single fecha value after the inherited status and mensaje.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.7905"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com/xsd")> _
    Public Class ResponseFecha
        Inherits Response

        ''' <summary>
        ''' A Date value type, so it can never be Nothing. Before assignment it holds the minimum
        ''' Date value.
        ''' </summary>
        Private fechaField As Date

        ''' <summary>
        ''' Without IsNullable or a Specified flag, fecha is always written. An instance whose fecha
        ''' was never set sends the minimum Date value and not an empty element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property fecha() As Date
            Get
                Return Me.fechaField
            End Get
            Set(ByVal value As Date)
                Me.fechaField = value
                Me.RaisePropertyChanged("fecha")
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Response subclass that adds a manifiesto string after the inherited members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.7905"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com/xsd")> _
    Public Class ResponseManifiesto
        Inherits Response

        Private manifiestoField As String

        ''' <summary>
        ''' Written as nil when Nothing. The text is carried as given, with XML escaping applied by
        ''' the serializer.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0, IsNullable:=True)> _
        Public Property manifiesto() As String
            Get
                Return Me.manifiestoField
            End Get
            Set(ByVal value As String)
                Me.manifiestoField = value
                Me.RaisePropertyChanged("manifiesto")
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Response subclass returned by buscar. It adds a count and the list of matching entries after
    ''' the inherited status and mensaje.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.7905"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com/xsd")> _
    Public Class ResponseBuscar
        Inherits Response

        ''' <summary>
        ''' Kept separate from cfdisField; no code here keeps the two in step.
        ''' </summary>
        Private cantidadField As Integer
        Private cfdisField() As CFDIDatos

        ''' <summary>
        ''' A count reported next to the list. Nothing here ties it to cfdis.Length, so code should
        ''' not assume the two agree.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property cantidad() As Integer
            Get
                Return Me.cantidadField
            End Get
            Set(ByVal value As Integer)
                Me.cantidadField = value
                Me.RaisePropertyChanged("cantidad")
            End Set
        End Property

        ''' <summary>
        ''' XmlElement on an array tells XmlSerializer to write each CFDIDatos as its own repeated
        ''' cfdis element straight under the response, with no enclosing list element, and to gather
        ''' those repeated elements back into an array when reading. For example, three results
        ''' arrive as three sibling cfdis elements and give an array of three items.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1, IsNullable:=True)> _
        Public Property cfdis() As CFDIDatos()
            Get
                Return Me.cfdisField
            End Get
            Set(ByVal value As CFDIDatos())
                Me.cfdisField = value
                Me.RaisePropertyChanged("cfdis")
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Standalone result returned by getEstatusCFDI, with nine ordered members. It repeats the
    ''' status and mensaje pair of Response without inheriting from it, so it also carries its own
    ''' PropertyChanged plumbing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.7905"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com/xsd")> _
    Public Class CFDIResultadoCertificacion
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Backing fields in the same sequence as the Order values 0 to 8 below.
        ''' </summary>
        Private statusField As Integer
        Private mensajeField As String
        Private uuidField As String
        Private cfdiTimbradoField() As Byte
        Private fechaTimbradoField As Date
        Private selloSATField As String
        Private certificadoSATField As String
        Private cadenaOriginalField As String
        Private qrCodeField() As Byte

        ''' <summary>
        ''' Always written, because Integer has no Nothing value; an unset status reads as 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set(ByVal value As Integer)
                Me.statusField = value
                Me.RaisePropertyChanged("status")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1, IsNullable:=True)> _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set(ByVal value As String)
                Me.mensajeField = value
                Me.RaisePropertyChanged("mensaje")
            End Set
        End Property

        ''' <summary>
        ''' Order 2, after status and mensaje. It is sent as nil when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2, IsNullable:=True)> _
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set(ByVal value As String)
                Me.uuidField = value
                Me.RaisePropertyChanged("uuid")
            End Set
        End Property

        ''' <summary>
        ''' Carried as base64 text. The property exposes the decoded bytes, or Nothing when the
        ''' element was nil.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3, IsNullable:=True)> _
        Public Property cfdiTimbrado() As Byte()
            Get
                Return Me.cfdiTimbradoField
            End Get
            Set(ByVal value As Byte())
                Me.cfdiTimbradoField = value
                Me.RaisePropertyChanged("cfdiTimbrado")
            End Set
        End Property

        ''' <summary>
        ''' A Date value type with no Specified flag, so it is always present in the XML. An unset
        ''' value is the minimum Date.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)> _
        Public Property fechaTimbrado() As Date
            Get
                Return Me.fechaTimbradoField
            End Get
            Set(ByVal value As Date)
                Me.fechaTimbradoField = value
                Me.RaisePropertyChanged("fechaTimbrado")
            End Set
        End Property

        ''' <summary>
        ''' selloSAT, certificadoSAT and cadenaOriginal at Order 5 to 7 are plain strings, passed
        ''' through without any processing here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5, IsNullable:=True)> _
        Public Property selloSAT() As String
            Get
                Return Me.selloSATField
            End Get
            Set(ByVal value As String)
                Me.selloSATField = value
                Me.RaisePropertyChanged("selloSAT")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=6, IsNullable:=True)> _
        Public Property certificadoSAT() As String
            Get
                Return Me.certificadoSATField
            End Get
            Set(ByVal value As String)
                Me.certificadoSATField = value
                Me.RaisePropertyChanged("certificadoSAT")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=7, IsNullable:=True)> _
        Public Property cadenaOriginal() As String
            Get
                Return Me.cadenaOriginalField
            End Get
            Set(ByVal value As String)
                Me.cadenaOriginalField = value
                Me.RaisePropertyChanged("cadenaOriginal")
            End Set
        End Property

        ''' <summary>
        ''' Order 8, the last member. It is a byte array carried as base64 like cfdiTimbrado.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8, IsNullable:=True)> _
        Public Property qrCode() As Byte()
            Get
                Return Me.qrCodeField
            End Get
            Set(ByVal value As Byte())
                Me.qrCodeField = value
                Me.RaisePropertyChanged("qrCode")
            End Set
        End Property

        ''' <summary>
        ''' This class declares its own event because it does not inherit from Response.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Same helper as in Response. It is Protected, which would let a future subclass raise the
        ''' event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

    ''' <summary>
    ''' Holds three nullable strings, etiqueta, nombre and valor, written in that order. Each setter
    ''' raises PropertyChanged with its own property name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.7905"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com/xsd")> _
    Public Class CampoPersonalizado
        Implements System.ComponentModel.INotifyPropertyChanged

        Private etiquetaField As String
        Private nombreField As String
        Private valorField As String

        ''' <summary>
        ''' Written as a nil element when Nothing, like the other two members of this class.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0, IsNullable:=True)> _
        Public Property etiqueta() As String
            Get
                Return Me.etiquetaField
            End Get
            Set(ByVal value As String)
                Me.etiquetaField = value
                Me.RaisePropertyChanged("etiqueta")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1, IsNullable:=True)> _
        Public Property nombre() As String
            Get
                Return Me.nombreField
            End Get
            Set(ByVal value As String)
                Me.nombreField = value
                Me.RaisePropertyChanged("nombre")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=2, IsNullable:=True)> _
        Public Property valor() As String
            Get
                Return Me.valorField
            End Get
            Set(ByVal value As String)
                Me.valorField = value
                Me.RaisePropertyChanged("valor")
            End Set
        End Property

        ''' <summary>
        ''' Same notification pattern as the other data types in this file: each setter raises this
        ''' event after storing its value.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

    ''' <summary>
    ''' Holds four nullable strings, rfc, razonSocial, nombreComercial and email, ordered 0 to 3. No
    ''' request in this file takes an Emisor; agregarEmisorFirmaFielRequest sends the same first
    ''' three values as separate members instead.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.7905"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com/xsd")> _
    Public Class Emisor
        Implements System.ComponentModel.INotifyPropertyChanged

        Private rfcField As String
        Private razonSocialField As String
        Private nombreComercialField As String
        Private emailField As String

        <System.Xml.Serialization.XmlElementAttribute(Order:=0, IsNullable:=True)> _
        Public Property rfc() As String
            Get
                Return Me.rfcField
            End Get
            Set(ByVal value As String)
                Me.rfcField = value
                Me.RaisePropertyChanged("rfc")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1, IsNullable:=True)> _
        Public Property razonSocial() As String
            Get
                Return Me.razonSocialField
            End Get
            Set(ByVal value As String)
                Me.razonSocialField = value
                Me.RaisePropertyChanged("razonSocial")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=2, IsNullable:=True)> _
        Public Property nombreComercial() As String
            Get
                Return Me.nombreComercialField
            End Get
            Set(ByVal value As String)
                Me.nombreComercialField = value
                Me.RaisePropertyChanged("nombreComercial")
            End Set
        End Property

        ''' <summary>
        ''' The last member, at Order 3. It is a free-form string with no format checks.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3, IsNullable:=True)> _
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set(ByVal value As String)
                Me.emailField = value
                Me.RaisePropertyChanged("email")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

    ''' <summary>
    ''' Holds status and mensaje like Response, without inheriting from it, plus uuid and an acuse
    ''' string at Order 2 and 3.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.7905"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com/xsd")> _
    Public Class AcuseRecepcion
        Implements System.ComponentModel.INotifyPropertyChanged

        Private statusField As Integer
        Private mensajeField As String
        Private uuidField As String
        Private acuseField As String

        ''' <summary>
        ''' Always written. It reads as 0 when the element is missing from the input, because that
        ''' is the Integer default.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set(ByVal value As Integer)
                Me.statusField = value
                Me.RaisePropertyChanged("status")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1, IsNullable:=True)> _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set(ByVal value As String)
                Me.mensajeField = value
                Me.RaisePropertyChanged("mensaje")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=2, IsNullable:=True)> _
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set(ByVal value As String)
                Me.uuidField = value
                Me.RaisePropertyChanged("uuid")
            End Set
        End Property

        ''' <summary>
        ''' Carried as text, so any markup inside it is escaped by the serializer when written and
        ''' restored when read.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3, IsNullable:=True)> _
        Public Property acuse() As String
            Get
                Return Me.acuseField
            End Get
            Set(ByVal value As String)
                Me.acuseField = value
                Me.RaisePropertyChanged("acuse")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

    ''' <summary>
    ''' Search filter sent inside buscarRequest. The five string filters are always present, and nil
    ''' when Nothing. The two dates and limit and offset are value types, each paired with a
    ''' Specified flag: XmlSerializer writes the element only when the flag is True, and sets the
    ''' flag to True when it reads the element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.7905"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com/xsd")> _
    Public Class ParametrosBuscar
        Implements System.ComponentModel.INotifyPropertyChanged

        Private emisorRFCField As String
        Private receptorRFCField As String
        Private serieField As String
        Private folioField As String
        Private uuidField As String
        ''' <summary>
        ''' Each optional value field has a Boolean field right after it that records whether the
        ''' value should go on the wire. The two must be set together.
        ''' </summary>
        Private fechaTimbradoInicioField As Date
        Private fechaTimbradoInicioFieldSpecified As Boolean
        Private fechaTimbradoFinField As Date
        Private fechaTimbradoFinFieldSpecified As Boolean
        Private limitField As Integer
        Private limitFieldSpecified As Boolean
        Private offsetField As Integer
        Private offsetFieldSpecified As Boolean

        ''' <summary>
        ''' The string filters have no Specified flag. When left Nothing they are still sent, as nil
        ''' elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0, IsNullable:=True)> _
        Public Property emisorRFC() As String
            Get
                Return Me.emisorRFCField
            End Get
            Set(ByVal value As String)
                Me.emisorRFCField = value
                Me.RaisePropertyChanged("emisorRFC")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1, IsNullable:=True)> _
        Public Property receptorRFC() As String
            Get
                Return Me.receptorRFCField
            End Get
            Set(ByVal value As String)
                Me.receptorRFCField = value
                Me.RaisePropertyChanged("receptorRFC")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=2, IsNullable:=True)> _
        Public Property serie() As String
            Get
                Return Me.serieField
            End Get
            Set(ByVal value As String)
                Me.serieField = value
                Me.RaisePropertyChanged("serie")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=3, IsNullable:=True)> _
        Public Property folio() As String
            Get
                Return Me.folioField
            End Get
            Set(ByVal value As String)
                Me.folioField = value
                Me.RaisePropertyChanged("folio")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=4, IsNullable:=True)> _
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set(ByVal value As String)
                Me.uuidField = value
                Me.RaisePropertyChanged("uuid")
            End Set
        End Property

        ''' <summary>
        ''' Setting a date here does not by itself send it; fechaTimbradoInicioSpecified must also
        ''' be True. For example, a date assigned with the flag left False produces no
        ''' fechaTimbradoInicio element at all.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)> _
        Public Property fechaTimbradoInicio() As Date
            Get
                Return Me.fechaTimbradoInicioField
            End Get
            Set(ByVal value As Date)
                Me.fechaTimbradoInicioField = value
                Me.RaisePropertyChanged("fechaTimbradoInicio")
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore stops the flag from becoming an element of its own. XmlSerializer still finds
        ''' it by its name, the member name followed by Specified, so renaming either property
        ''' breaks the pairing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property fechaTimbradoInicioSpecified() As Boolean
            Get
                Return Me.fechaTimbradoInicioFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                ' Setting the flag raises PropertyChanged too, under its own name, so listeners
                ' see the value change and the flag change as two separate events.
                Me.fechaTimbradoInicioFieldSpecified = value
                Me.RaisePropertyChanged("fechaTimbradoInicioSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Works like fechaTimbradoInicio: it is sent only when fechaTimbradoFinSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)> _
        Public Property fechaTimbradoFin() As Date
            Get
                Return Me.fechaTimbradoFinField
            End Get
            Set(ByVal value As Date)
                Me.fechaTimbradoFinField = value
                Me.RaisePropertyChanged("fechaTimbradoFin")
            End Set
        End Property

        ''' <summary>
        ''' The paired flag for fechaTimbradoFin. It is False by default, so a new ParametrosBuscar
        ''' sends no end date.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property fechaTimbradoFinSpecified() As Boolean
            Get
                Return Me.fechaTimbradoFinFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.fechaTimbradoFinFieldSpecified = value
                Me.RaisePropertyChanged("fechaTimbradoFinSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Integer value with a Specified flag. For example, limit = 20 and offset = 40 with both
        ''' flags True sends both elements; with only limitSpecified True, offset is left out even
        ''' though its field holds 40.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)> _
        Public Property limit() As Integer
            Get
                Return Me.limitField
            End Get
            Set(ByVal value As Integer)
                Me.limitField = value
                Me.RaisePropertyChanged("limit")
            End Set
        End Property

        ''' <summary>
        ''' The paired flag for limit. While it is False the limit element is left out whatever
        ''' limit holds, including 0.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property limitSpecified() As Boolean
            Get
                Return Me.limitFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.limitFieldSpecified = value
                Me.RaisePropertyChanged("limitSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Order 8, the last member. It is sent only when offsetSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)> _
        Public Property offset() As Integer
            Get
                Return Me.offsetField
            End Get
            Set(ByVal value As Integer)
                Me.offsetField = value
                Me.RaisePropertyChanged("offset")
            End Set
        End Property

        ''' <summary>
        ''' The paired flag for offset, following the same naming rule as the other Specified
        ''' properties.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property offsetSpecified() As Boolean
            Get
                Return Me.offsetFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.offsetFieldSpecified = value
                Me.RaisePropertyChanged("offsetSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Raised by every setter, the Specified flags included.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so a ParametrosBuscar can be filled
        ''' in before anyone subscribes.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

    ''' <summary>
    ''' One entry of ResponseBuscar.cfdis, with eleven ordered members. The three dates, total and
    ''' cancelado are value types with no Specified flags, so each is always written. An unset
    ''' fechaCancelacion is the minimum Date value, and cancelado defaults to False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.7905"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com/xsd")> _
    Public Class CFDIDatos
        Implements System.ComponentModel.INotifyPropertyChanged

        Private uuidField As String
        Private serieField As String
        Private folioField As String
        Private emisorRFCField As String
        Private receptorRFCField As String
        Private receptorNombreField As String
        Private fechaEmisionField As Date
        Private fechaTimbradoField As Date
        Private fechaCancelacionField As Date
        Private totalField As Decimal
        Private canceladoField As Boolean

        ''' <summary>
        ''' The first six members, uuid to receptorNombre, are nullable strings, written as nil when
        ''' Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0, IsNullable:=True)> _
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set(ByVal value As String)
                Me.uuidField = value
                Me.RaisePropertyChanged("uuid")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1, IsNullable:=True)> _
        Public Property serie() As String
            Get
                Return Me.serieField
            End Get
            Set(ByVal value As String)
                Me.serieField = value
                Me.RaisePropertyChanged("serie")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=2, IsNullable:=True)> _
        Public Property folio() As String
            Get
                Return Me.folioField
            End Get
            Set(ByVal value As String)
                Me.folioField = value
                Me.RaisePropertyChanged("folio")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=3, IsNullable:=True)> _
        Public Property emisorRFC() As String
            Get
                Return Me.emisorRFCField
            End Get
            Set(ByVal value As String)
                Me.emisorRFCField = value
                Me.RaisePropertyChanged("emisorRFC")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=4, IsNullable:=True)> _
        Public Property receptorRFC() As String
            Get
                Return Me.receptorRFCField
            End Get
            Set(ByVal value As String)
                Me.receptorRFCField = value
                Me.RaisePropertyChanged("receptorRFC")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=5, IsNullable:=True)> _
        Public Property receptorNombre() As String
            Get
                Return Me.receptorNombreField
            End Get
            Set(ByVal value As String)
                Me.receptorNombreField = value
                Me.RaisePropertyChanged("receptorNombre")
            End Set
        End Property

        ''' <summary>
        ''' fechaEmision, fechaTimbrado and fechaCancelacion are each always present. When reading,
        ''' a missing element leaves the minimum Date value in place instead of raising an error.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)> _
        Public Property fechaEmision() As Date
            Get
                Return Me.fechaEmisionField
            End Get
            Set(ByVal value As Date)
                Me.fechaEmisionField = value
                Me.RaisePropertyChanged("fechaEmision")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=7)> _
        Public Property fechaTimbrado() As Date
            Get
                Return Me.fechaTimbradoField
            End Get
            Set(ByVal value As Date)
                Me.fechaTimbradoField = value
                Me.RaisePropertyChanged("fechaTimbrado")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=8)> _
        Public Property fechaCancelacion() As Date
            Get
                Return Me.fechaCancelacionField
            End Get
            Set(ByVal value As Date)
                Me.fechaCancelacionField = value
                Me.RaisePropertyChanged("fechaCancelacion")
            End Set
        End Property

        ''' <summary>
        ''' Always written, because Decimal has no Nothing value; an unset total is 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)> _
        Public Property total() As Decimal
            Get
                Return Me.totalField
            End Get
            Set(ByVal value As Decimal)
                Me.totalField = value
                Me.RaisePropertyChanged("total")
            End Set
        End Property

        ''' <summary>
        ''' A Boolean that is always written. An entry built without setting it reports False.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)> _
        Public Property cancelado() As Boolean
            Get
                Return Me.canceladoField
            End Get
            Set(ByVal value As Boolean)
                Me.canceladoField = value
                Me.RaisePropertyChanged("cancelado")
            End Set
        End Property

        ''' <summary>
        ''' Same notification pattern as the other types: each of the eleven setters raises this
        ''' event with its property name.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' RaiseEvent is a no-op without subscribers, so the repeated setter calls made while
        ''' reading a long cfdis list cost little when nobody listens.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

End Namespace
