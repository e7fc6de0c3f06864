Imports System.Xml.Serialization

Namespace com.sf.ws.Utilerias
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.7905"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://utilerias.timbrado.ws.cfdi.solucionfactible.com/xsd")> _
    Public Class ResponseTimbres
        Inherits Response

        Private contratadosField As Long

        Private contratadosFieldSpecified As Boolean

        Private disponiblesField As Long

        Private disponiblesFieldSpecified As Boolean

        Private usadosField As Long

        Private usadosFieldSpecified As Boolean

        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property contratados() As Long
            Get
                Return Me.contratadosField
            End Get
            Set(ByVal value As Long)
                Me.contratadosField = value
                Me.RaisePropertyChanged("contratados")
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property contratadosSpecified() As Boolean
            Get
                Return Me.contratadosFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.contratadosFieldSpecified = value
                Me.RaisePropertyChanged("contratadosSpecified")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
        Public Property disponibles() As Long
            Get
                Return Me.disponiblesField
            End Get
            Set(ByVal value As Long)
                Me.disponiblesField = value
                Me.RaisePropertyChanged("disponibles")
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property disponiblesSpecified() As Boolean
            Get
                Return Me.disponiblesFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.disponiblesFieldSpecified = value
                Me.RaisePropertyChanged("disponiblesSpecified")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
        Public Property usados() As Long
            Get
                Return Me.usadosField
            End Get
            Set(ByVal value As Long)
                Me.usadosField = value
                Me.RaisePropertyChanged("usados")
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property usadosSpecified() As Boolean
            Get
                Return Me.usadosFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.usadosFieldSpecified = value
                Me.RaisePropertyChanged("usadosSpecified")
            End Set
        End Property
    End Class
End Namespace
