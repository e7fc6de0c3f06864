''' <summary>
''' XmlSerializer maps these enums to schema values, writing each member name as the exact,
''' case-sensitive attribute text, and the delegate gives the handler signature for the event raised
''' when an asynchronous timbradoCFD call completes.
''' </summary>
<System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3"), System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038")>
Public Enum ComprobanteTipoDeComprobante
    [ingreso]
    [egreso]
    [traslado]
End Enum

<System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.buzonfiscal.com/ns/xsd/bf/RequestTimbraCFDI"), System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038")>
Public Enum DocumentoTypeTipo
    ''' <summary>
    ''' The serialized text is exactly "ZIP" or "XML".
    ''' </summary>
    [ZIP]
    [XML]
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038")>
Public Delegate Sub timbradoCFDCompletedEventHandler(ByVal sender As Object, ByVal e As timbradoCFDCompletedEventArgs)
