' Defines the request and response message shapes for a group of remote operations: contract and
' issuer registration, PDF generation and retrieval, document status checks, manifest handling,
' folio and date queries, a ping and a receipt lookup. Each operation has a Request class whose
' public fields become child elements of a wrapper element named after the operation, and a
' Response class whose single return field is read from a wrapper named after the operation plus
' Response. The classes hold no logic beyond field assignment, so the XML that goes on the wire is
' set entirely by their attributes, field types and Order values. Option Strict Off lets implicit
' narrowing conversions compile, so assigning a Long to an Integer field here is checked only at
' run time.
Option Strict Off
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.sf.ws.Utilerias
    
    ''' <summary>
    ''' Request body for agregarContratoTipo. Because IsWrapped is True, the five fields are written
    ''' as child elements of one agregarContratoTipo element in the shared namespace, and the Order
    ''' values fix their sequence. Renaming a field or changing an Order changes the XML the service
    ''' receives.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="agregarContratoTipo", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class agregarContratoTipoRequest
        
        ''' <summary>
        ''' With IsNullable True and XmlSerializer formatting, a Nothing value is written as an
        ''' element marked xsi:nil instead of being left out of the body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public usuario As String
        
        ''' <summary>
        ''' Every request in this file that carries credentials puts usuario at Order 0 and password
        ''' at Order 1, so fields specific to an operation start at Order 2.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public password As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public rfcEmisor As String
        
        ''' <summary>
        ''' A value type with no XmlElementAttribute, so it has no nil form. A request built with
        ''' the parameterless constructor and never assigned sends 0 here. Long allows counts past
        ''' the Integer range, for example 3000000000.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=3)>  _
        Public folios As Long
        
        ''' <summary>
        ''' Also a value type, so leaving it unset sends 0. No enumeration in this file limits which
        ''' numbers may be sent.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=4)>  _
        Public tipoContrato As Integer
        
        ''' <summary>
        ''' Used by the serializer to create an empty instance when reading a message. The strings
        ''' start as Nothing and the numbers start as 0 until assigned.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Copies each argument into the field of the same name. Me. is needed because the
        ''' parameters shadow the fields. Example: New("u", "p", "R1", 50, 1) yields a body whose
        ''' elements appear in the order usuario, password, rfcEmisor, folios, tipoContrato, holding
        ''' u, p, R1, 50 and 1.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal rfcEmisor As String, ByVal folios As Long, ByVal tipoContrato As Integer)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.rfcEmisor = rfcEmisor
            Me.folios = folios
            Me.tipoContrato = tipoContrato
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply to agregarContratoTipo. Its wrapper name adds Response to the operation name, and its
    ''' one child element, return, is read into the field below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="agregarContratoTipoResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class agregarContratoTipoResponse
        
        ''' <summary>
        ''' The brackets escape the Return keyword so that the field can match the element name
        ''' return. A nil element leaves the field as Nothing, so reading members of it without a
        ''' check raises NullReferenceException.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As Response
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Wraps an existing result, for example when building a reply by hand. The object is
        ''' stored by reference.
        ''' </summary>
        Public Sub New(ByVal [return] As Response)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Request for generarPDF. It identifies a document by uuid, adds an optional list of custom
    ''' fields and a flag, and sends them at Orders 0 through 4.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="generarPDF", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class generarPDFRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public usuario As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public password As String
        
        ''' <summary>
        ''' A nillable string at Order 2. This is the only element that says which document the call
        ''' is about.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public uuid As String
        
        ''' <summary>
        ''' An explicit element name on an array makes XmlSerializer write one camposPersonalizados
        ''' element per item directly inside the wrapper, with no enclosing list element. An empty
        ''' array therefore adds no elements. Example: two items produce two sibling
        ''' camposPersonalizados elements between uuid and usarDisenoPersonalizado.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=3),  _
         System.Xml.Serialization.XmlElementAttribute("camposPersonalizados", IsNullable:=true)>  _
        Public camposPersonalizados() As CampoPersonalizado
        
        ''' <summary>
        ''' A Boolean with no nil form, so it is always sent, as False unless it was set.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=4)>  _
        Public usarDisenoPersonalizado As Boolean
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The array is stored by reference, not copied. Changes the caller makes to its items
        ''' before the message is sent show up in what is sent.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal uuid As String, ByVal camposPersonalizados() As CampoPersonalizado, ByVal usarDisenoPersonalizado As Boolean)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.uuid = uuid
            Me.camposPersonalizados = camposPersonalizados
            Me.usarDisenoPersonalizado = usarDisenoPersonalizado
        End Sub
    End Class
    
    ''' <summary>
    ''' Shares the ResponsePDF return type with obtenerPDFResponse, so the same code can read the
    ''' result of either operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="generarPDFResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class generarPDFResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As ResponsePDF
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As ResponsePDF)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries the same first four fields as generarPDFRequest, but its fifth field, at Order 4, is
    ''' a numeric idDiseno instead of a flag. The two classes cannot be swapped because their
    ''' wrapper names differ.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="obtenerPDF", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class obtenerPDFRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public usuario As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public password As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public uuid As String
        
        ''' <summary>
        ''' Flattened the same way as in generarPDFRequest: one sibling element per item and none
        ''' for an empty array.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=3),  _
         System.Xml.Serialization.XmlElementAttribute("camposPersonalizados", IsNullable:=true)>  _
        Public camposPersonalizados() As CampoPersonalizado
        
        ''' <summary>
        ''' A Long value type, sent as 0 when left unset. This contract cannot omit it.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=4)>  _
        Public idDiseno As Long
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Like the other constructors here, it keeps the caller's array reference rather than a
        ''' copy.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal uuid As String, ByVal camposPersonalizados() As CampoPersonalizado, ByVal idDiseno As Long)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.uuid = uuid
            Me.camposPersonalizados = camposPersonalizados
            Me.idDiseno = idDiseno
        End Sub
    End Class
    
    ''' <summary>
    ''' Same result type as generarPDFResponse. Only the wrapper element name tells the two replies
    ''' apart.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="obtenerPDFResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class obtenerPDFResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As ResponsePDF
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As ResponsePDF)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Sends a whole document as text in cfdiBase64, where the PDF and receipt requests refer to a
    ''' document by uuid instead.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getEstatusCFDIBase64", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class getEstatusCFDIBase64Request
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public usuario As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public password As String
        
        ''' <summary>
        ''' A plain String, so no encoding happens here. The caller must base64 encode the bytes
        ''' itself, and the text is sent as given. Example: 3 source bytes become 4 base64
        ''' characters.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public cfdiBase64 As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Assigns the three fields in the order in which they are serialized.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal cfdiBase64 As String)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.cfdiBase64 = cfdiBase64
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply whose return element is read into a CFDIResultadoCertificacion object. It is
    ''' nil-capable like the other object results.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getEstatusCFDIBase64Response", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class getEstatusCFDIBase64Response
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As CFDIResultadoCertificacion
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As CFDIResultadoCertificacion)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Registers an issuer and sends its manifest as raw bytes. agregarEmisorBase64Request carries
    ''' the same data as text that is already encoded, under a different wrapper name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="agregarEmisor", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class agregarEmisorRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public usuario As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public password As String
        
        ''' <summary>
        ''' A nillable string at Order 2. The three text fields that follow it are also nillable.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public rfc As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=3),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public razonSocial As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=4),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public nombreComercial As String
        
        ''' <summary>
        ''' DataType base64Binary makes XmlSerializer encode the byte array to base64 text itself,
        ''' so the caller passes raw bytes. For example, 6 bytes go out as 8 characters, and Nothing
        ''' goes out as a nil element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=5),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public manifiesto() As Byte
        
        ''' <summary>
        ''' The last element of the body, at Order 6, directly after the manifest bytes.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=6),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public extensionManifiesto As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The manifiesto array is kept by reference, like every array assigned in this file.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal rfc As String, ByVal razonSocial As String, ByVal nombreComercial As String, ByVal manifiesto() As Byte, ByVal extensionManifiesto As String)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.rfc = rfc
            Me.razonSocial = razonSocial
            Me.nombreComercial = nombreComercial
            Me.manifiesto = manifiesto
            Me.extensionManifiesto = extensionManifiesto
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply to agregarEmisor. It shares the Response type with the other registration and signing
    ''' replies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="agregarEmisorResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class agregarEmisorResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As Response
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As Response)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' IsWrapped is False and there are no body members, so the request body is empty. This
    ''' operation takes no input, not even credentials.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class getFechaRequest
        
        ''' <summary>
        ''' The only constructor, since there is nothing to set.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Wrapped reply whose return element carries a date value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getFechaResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class getFechaResponse
        
        ''' <summary>
        ''' A nullable Date paired with IsNullable True, so a nil return element becomes Nothing
        ''' instead of failing to parse. Check HasValue before reading Value, which throws
        ''' InvalidOperationException when no date is present.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As Date?
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Accepts Nothing as well as a date, matching the nullable field.
        ''' </summary>
        Public Sub New(ByVal [return] As Date?)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' The text-based counterpart of agregarEmisorRequest. It has the same seven fields in the same
    ''' Order, except that the manifest at Order 5 is a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="agregarEmisorBase64", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class agregarEmisorBase64Request
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public usuario As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public password As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public rfc As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=3),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public razonSocial As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=4),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public nombreComercial As String
        
        ''' <summary>
        ''' A String, not a Byte array, so no encoding is applied. The value set by the caller is
        ''' sent verbatim and must already be base64 text for the service to read it as such.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=5),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public manifiestoBase64 As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=6),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public extensionManifiesto As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Assigns the seven fields. Unlike agregarEmisorRequest, nothing passed here is converted
        ''' during serialization.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal rfc As String, ByVal razonSocial As String, ByVal nombreComercial As String, ByVal manifiestoBase64 As String, ByVal extensionManifiesto As String)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.rfc = rfc
            Me.razonSocial = razonSocial
            Me.nombreComercial = nombreComercial
            Me.manifiestoBase64 = manifiestoBase64
            Me.extensionManifiesto = extensionManifiesto
        End Sub
    End Class
    
    ''' <summary>
    ''' Same Response return type as the byte-based agregarEmisorResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="agregarEmisorBase64Response", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class agregarEmisorBase64Response
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As Response
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As Response)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Sends credentials plus one structured Emisor object, instead of separate issuer text fields.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="generarManifiesto", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class generarManifiestoRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public usuario As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public password As String
        
        ''' <summary>
        ''' The field and its type share the name Emisor. Its child elements come from the
        ''' serialization attributes on the Emisor type, and a Nothing object is written as nil.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public emisor As Emisor
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the Emisor reference as given. Later changes to that object before sending are
        ''' included in the message.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal emisor As Emisor)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.emisor = emisor
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply typed as ResponseManifiesto, unlike the plain Response used by the registration
    ''' replies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="generarManifiestoResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class generarManifiestoResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As ResponseManifiesto
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As ResponseManifiesto)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Asks for folio information for one contract type and carries only credentials and that
    ''' number.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getFoliosImplementacion", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class getFoliosImplementacionRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public usuario As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public password As String
        
        ''' <summary>
        ''' Same name and Integer type as in agregarContratoTipoRequest, but here at Order 2 because
        ''' no issuer field comes before it. It is sent as 0 if unset.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2)>  _
        Public tipoContrato As Integer
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal tipoContrato As Integer)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.tipoContrato = tipoContrato
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply typed as ResponseTimbres.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getFoliosImplementacionResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class getFoliosImplementacionResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As ResponseTimbres
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As ResponseTimbres)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Sends a signature for a manifest along with the signer's certificate, both as binary fields
    ''' after the rfc.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="registraFirmaManifiesto", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class registraFirmaManifiestoRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public usuario As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public password As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public rfc As String
        
        ''' <summary>
        ''' Encoded to base64 by the serializer because of DataType base64Binary. The caller
        ''' supplies raw certificate bytes.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=3),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public certificadoFIEL() As Byte
        
        ''' <summary>
        ''' Encoded independently of certificadoFIEL, so each array becomes its own base64 element
        ''' at Orders 3 and 4.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=4),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public firma() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Both byte arrays are stored by reference, so the caller should not reuse those buffers
        ''' before the call is sent.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal rfc As String, ByVal certificadoFIEL() As Byte, ByVal firma() As Byte)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.rfc = rfc
            Me.certificadoFIEL = certificadoFIEL
            Me.firma = firma
        End Sub
    End Class
    
    ''' <summary>
    ''' Plain Response reply, the same type as the registration operations.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="registraFirmaManifiestoResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class registraFirmaManifiestoResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As Response
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As Response)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries credentials only, unlike getFechaRequest, which sends an empty body.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getFechaCorte", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class getFechaCorteRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public usuario As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public password As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Sets the two credential fields, which are the whole body of this operation.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
        End Sub
    End Class
    
    ''' <summary>
    ''' Returns a ResponseFecha object rather than the bare nullable Date that getFechaResponse
    ''' uses.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getFechaCorteResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class getFechaCorteResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As ResponseFecha
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As ResponseFecha)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Besides getFechaRequest, the only request without credentials. It carries one string, q,
    ''' inside a ping wrapper.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ping", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class pingRequest
        
        ''' <summary>
        ''' A nillable string. A Nothing value is still sent, as a nil element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public q As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal q As String)
            MyBase.New
            Me.q = q
        End Sub
    End Class
    
    ''' <summary>
    ''' The reply is a bare String in a return element, not a result object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="pingResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class pingResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As String)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Looks up a receipt by uuid, using the same three leading fields as
    ''' getEstatusCFDIBase64Request but with uuid in place of document text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="consultaAcuseRecepcion", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class consultaAcuseRecepcionRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public usuario As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public password As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public uuid As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Assigns credentials and uuid in their serialization order.
        ''' </summary>
        Public Sub New(ByVal usuario As String, ByVal password As String, ByVal uuid As String)
            MyBase.New
            Me.usuario = usuario
            Me.password = password
            Me.uuid = uuid
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply whose return element is read into an AcuseRecepcion object, or Nothing when the
    ''' element is nil.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="consultaAcuseRecepcionResponse", WrapperNamespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", IsWrapped:=true)>  _
    Public Class consultaAcuseRecepcionResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As AcuseRecepcion
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the given receipt object by reference as the reply's only member.
        ''' </summary>
        Public Sub New(ByVal [return] As AcuseRecepcion)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
End Namespace
