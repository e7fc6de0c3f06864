'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
 Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("dsRfcClientes"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class dsRfcClientes
    Inherits Global.System.Data.DataSet
    
    Private tableRfcvwClientes As RfcvwClientesDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("RfcvwClientes"))  _
                        Is Nothing) Then
                MyBase.Tables.Add(New RfcvwClientesDataTable(ds.Tables("RfcvwClientes")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property RfcvwClientes() As RfcvwClientesDataTable
        Get
            Return Me.tableRfcvwClientes
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As dsRfcClientes = CType(MyBase.Clone,dsRfcClientes)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("RfcvwClientes"))  _
                        Is Nothing) Then
                MyBase.Tables.Add(New RfcvwClientesDataTable(ds.Tables("RfcvwClientes")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableRfcvwClientes = CType(MyBase.Tables("RfcvwClientes"),RfcvwClientesDataTable)
        If (initTable = true) Then
            If (Not (Me.tableRfcvwClientes) Is Nothing) Then
                Me.tableRfcvwClientes.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "dsRfcClientes"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/dsRfcClientes.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableRfcvwClientes = New RfcvwClientesDataTable()
        MyBase.Tables.Add(Me.tableRfcvwClientes)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeRfcvwClientes() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As dsRfcClientes = New dsRfcClientes()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function
    
    Public Delegate Sub RfcvwClientesRowChangeEventHandler(ByVal sender As Object, ByVal e As RfcvwClientesRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class RfcvwClientesDataTable
        Inherits Global.System.Data.TypedTableBase(Of RfcvwClientesRow)
        
        Private columnRfcClientes_Curp As Global.System.Data.DataColumn
        
        Private columnRfcClientes_ClaveRfc As Global.System.Data.DataColumn
        
        Private columnRfcClientes_Nombre As Global.System.Data.DataColumn
        
        Private columnRfcClientes_Domicilio As Global.System.Data.DataColumn
        
        Private columnRfcClientes_Colonia As Global.System.Data.DataColumn
        
        Private columnRfcClientes_Cp As Global.System.Data.DataColumn
        
        Private columnRfcClientes_Telefono As Global.System.Data.DataColumn
        
        Private columnRfcClientes_Fax As Global.System.Data.DataColumn
        
        Private columnRfcClientes_Folio As Global.System.Data.DataColumn
        
        Private columnRfcClientes_Email As Global.System.Data.DataColumn
        
        Private columnRfcClientes_Tipo As Global.System.Data.DataColumn
        
        Private columnRfcCiudades_NombreCiudad As Global.System.Data.DataColumn
        
        Private columnRFcCiudades_NombreEstado As Global.System.Data.DataColumn
        
        Private columnRfcIvas_Porcentaje As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "RfcvwClientes"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RfcClientes_CurpColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRfcClientes_Curp
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RfcClientes_ClaveRfcColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRfcClientes_ClaveRfc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RfcClientes_NombreColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRfcClientes_Nombre
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RfcClientes_DomicilioColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRfcClientes_Domicilio
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RfcClientes_ColoniaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRfcClientes_Colonia
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RfcClientes_CpColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRfcClientes_Cp
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RfcClientes_TelefonoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRfcClientes_Telefono
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RfcClientes_FaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRfcClientes_Fax
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RfcClientes_FolioColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRfcClientes_Folio
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RfcClientes_EmailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRfcClientes_Email
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RfcClientes_TipoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRfcClientes_Tipo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RfcCiudades_NombreCiudadColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRfcCiudades_NombreCiudad
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RFcCiudades_NombreEstadoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRFcCiudades_NombreEstado
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RfcIvas_PorcentajeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRfcIvas_Porcentaje
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As RfcvwClientesRow
            Get
                Return CType(Me.Rows(index),RfcvwClientesRow)
            End Get
        End Property
        
        Public Event RfcvwClientesRowChanging As RfcvwClientesRowChangeEventHandler
        
        Public Event RfcvwClientesRowChanged As RfcvwClientesRowChangeEventHandler
        
        Public Event RfcvwClientesRowDeleting As RfcvwClientesRowChangeEventHandler
        
        Public Event RfcvwClientesRowDeleted As RfcvwClientesRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddRfcvwClientesRow(ByVal row As RfcvwClientesRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddRfcvwClientesRow(ByVal RfcClientes_Curp As String, ByVal RfcClientes_ClaveRfc As String, ByVal RfcClientes_Nombre As String, ByVal RfcClientes_Domicilio As String, ByVal RfcClientes_Colonia As String, ByVal RfcClientes_Cp As String, ByVal RfcClientes_Telefono As String, ByVal RfcClientes_Fax As String, ByVal RfcClientes_Folio As String, ByVal RfcClientes_Email As String, ByVal RfcClientes_Tipo As String, ByVal RfcCiudades_NombreCiudad As String, ByVal RFcCiudades_NombreEstado As String, ByVal RfcIvas_Porcentaje As Decimal) As RfcvwClientesRow
            Dim rowRfcvwClientesRow As RfcvwClientesRow = CType(Me.NewRow,RfcvwClientesRow)
            Dim columnValuesArray() As Object = New Object() {RfcClientes_Curp, RfcClientes_ClaveRfc, RfcClientes_Nombre, RfcClientes_Domicilio, RfcClientes_Colonia, RfcClientes_Cp, RfcClientes_Telefono, RfcClientes_Fax, RfcClientes_Folio, RfcClientes_Email, RfcClientes_Tipo, RfcCiudades_NombreCiudad, RFcCiudades_NombreEstado, RfcIvas_Porcentaje}
            rowRfcvwClientesRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowRfcvwClientesRow)
            Return rowRfcvwClientesRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As RfcvwClientesDataTable = CType(MyBase.Clone,RfcvwClientesDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New RfcvwClientesDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnRfcClientes_Curp = MyBase.Columns("RfcClientes_Curp")
            Me.columnRfcClientes_ClaveRfc = MyBase.Columns("RfcClientes_ClaveRfc")
            Me.columnRfcClientes_Nombre = MyBase.Columns("RfcClientes_Nombre")
            Me.columnRfcClientes_Domicilio = MyBase.Columns("RfcClientes_Domicilio")
            Me.columnRfcClientes_Colonia = MyBase.Columns("RfcClientes_Colonia")
            Me.columnRfcClientes_Cp = MyBase.Columns("RfcClientes_Cp")
            Me.columnRfcClientes_Telefono = MyBase.Columns("RfcClientes_Telefono")
            Me.columnRfcClientes_Fax = MyBase.Columns("RfcClientes_Fax")
            Me.columnRfcClientes_Folio = MyBase.Columns("RfcClientes_Folio")
            Me.columnRfcClientes_Email = MyBase.Columns("RfcClientes_Email")
            Me.columnRfcClientes_Tipo = MyBase.Columns("RfcClientes_Tipo")
            Me.columnRfcCiudades_NombreCiudad = MyBase.Columns("RfcCiudades_NombreCiudad")
            Me.columnRFcCiudades_NombreEstado = MyBase.Columns("RFcCiudades_NombreEstado")
            Me.columnRfcIvas_Porcentaje = MyBase.Columns("RfcIvas_Porcentaje")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnRfcClientes_Curp = New Global.System.Data.DataColumn("RfcClientes_Curp", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRfcClientes_Curp)
            Me.columnRfcClientes_ClaveRfc = New Global.System.Data.DataColumn("RfcClientes_ClaveRfc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRfcClientes_ClaveRfc)
            Me.columnRfcClientes_Nombre = New Global.System.Data.DataColumn("RfcClientes_Nombre", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRfcClientes_Nombre)
            Me.columnRfcClientes_Domicilio = New Global.System.Data.DataColumn("RfcClientes_Domicilio", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRfcClientes_Domicilio)
            Me.columnRfcClientes_Colonia = New Global.System.Data.DataColumn("RfcClientes_Colonia", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRfcClientes_Colonia)
            Me.columnRfcClientes_Cp = New Global.System.Data.DataColumn("RfcClientes_Cp", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRfcClientes_Cp)
            Me.columnRfcClientes_Telefono = New Global.System.Data.DataColumn("RfcClientes_Telefono", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRfcClientes_Telefono)
            Me.columnRfcClientes_Fax = New Global.System.Data.DataColumn("RfcClientes_Fax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRfcClientes_Fax)
            Me.columnRfcClientes_Folio = New Global.System.Data.DataColumn("RfcClientes_Folio", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRfcClientes_Folio)
            Me.columnRfcClientes_Email = New Global.System.Data.DataColumn("RfcClientes_Email", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRfcClientes_Email)
            Me.columnRfcClientes_Tipo = New Global.System.Data.DataColumn("RfcClientes_Tipo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRfcClientes_Tipo)
            Me.columnRfcCiudades_NombreCiudad = New Global.System.Data.DataColumn("RfcCiudades_NombreCiudad", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRfcCiudades_NombreCiudad)
            Me.columnRFcCiudades_NombreEstado = New Global.System.Data.DataColumn("RFcCiudades_NombreEstado", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRFcCiudades_NombreEstado)
            Me.columnRfcIvas_Porcentaje = New Global.System.Data.DataColumn("RfcIvas_Porcentaje", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRfcIvas_Porcentaje)
            Me.columnRfcClientes_ClaveRfc.AllowDBNull = false
            Me.columnRfcClientes_Nombre.AllowDBNull = false
            Me.columnRfcClientes_Tipo.AllowDBNull = false
            Me.columnRfcCiudades_NombreCiudad.AllowDBNull = false
            Me.columnRFcCiudades_NombreEstado.AllowDBNull = false
            Me.columnRfcIvas_Porcentaje.AllowDBNull = false
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewRfcvwClientesRow() As RfcvwClientesRow
            Return CType(Me.NewRow,RfcvwClientesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New RfcvwClientesRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(RfcvwClientesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.RfcvwClientesRowChangedEvent) Is Nothing) Then
                RaiseEvent RfcvwClientesRowChanged(Me, New RfcvwClientesRowChangeEvent(CType(e.Row,RfcvwClientesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.RfcvwClientesRowChangingEvent) Is Nothing) Then
                RaiseEvent RfcvwClientesRowChanging(Me, New RfcvwClientesRowChangeEvent(CType(e.Row,RfcvwClientesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.RfcvwClientesRowDeletedEvent) Is Nothing) Then
                RaiseEvent RfcvwClientesRowDeleted(Me, New RfcvwClientesRowChangeEvent(CType(e.Row,RfcvwClientesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.RfcvwClientesRowDeletingEvent) Is Nothing) Then
                RaiseEvent RfcvwClientesRowDeleting(Me, New RfcvwClientesRowChangeEvent(CType(e.Row,RfcvwClientesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveRfcvwClientesRow(ByVal row As RfcvwClientesRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As dsRfcClientes = New dsRfcClientes()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "RfcvwClientesDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class RfcvwClientesRow
        Inherits Global.System.Data.DataRow
        
        Private tableRfcvwClientes As RfcvwClientesDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRfcvwClientes = CType(Me.Table,RfcvwClientesDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RfcClientes_Curp() As String
            Get
                Try 
                    Return CType(Me(Me.tableRfcvwClientes.RfcClientes_CurpColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RfcClientes_Curp' in table 'RfcvwClientes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcvwClientes.RfcClientes_CurpColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RfcClientes_ClaveRfc() As String
            Get
                Return CType(Me(Me.tableRfcvwClientes.RfcClientes_ClaveRfcColumn),String)
            End Get
            Set
                Me(Me.tableRfcvwClientes.RfcClientes_ClaveRfcColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RfcClientes_Nombre() As String
            Get
                Return CType(Me(Me.tableRfcvwClientes.RfcClientes_NombreColumn),String)
            End Get
            Set
                Me(Me.tableRfcvwClientes.RfcClientes_NombreColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RfcClientes_Domicilio() As String
            Get
                Try 
                    Return CType(Me(Me.tableRfcvwClientes.RfcClientes_DomicilioColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RfcClientes_Domicilio' in table 'RfcvwClientes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcvwClientes.RfcClientes_DomicilioColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RfcClientes_Colonia() As String
            Get
                Try 
                    Return CType(Me(Me.tableRfcvwClientes.RfcClientes_ColoniaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RfcClientes_Colonia' in table 'RfcvwClientes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcvwClientes.RfcClientes_ColoniaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RfcClientes_Cp() As String
            Get
                Try 
                    Return CType(Me(Me.tableRfcvwClientes.RfcClientes_CpColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RfcClientes_Cp' in table 'RfcvwClientes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcvwClientes.RfcClientes_CpColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RfcClientes_Telefono() As String
            Get
                Try 
                    Return CType(Me(Me.tableRfcvwClientes.RfcClientes_TelefonoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RfcClientes_Telefono' in table 'RfcvwClientes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcvwClientes.RfcClientes_TelefonoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RfcClientes_Fax() As String
            Get
                Try 
                    Return CType(Me(Me.tableRfcvwClientes.RfcClientes_FaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RfcClientes_Fax' in table 'RfcvwClientes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcvwClientes.RfcClientes_FaxColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RfcClientes_Folio() As String
            Get
                Try 
                    Return CType(Me(Me.tableRfcvwClientes.RfcClientes_FolioColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RfcClientes_Folio' in table 'RfcvwClientes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcvwClientes.RfcClientes_FolioColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RfcClientes_Email() As String
            Get
                Try 
                    Return CType(Me(Me.tableRfcvwClientes.RfcClientes_EmailColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RfcClientes_Email' in table 'RfcvwClientes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcvwClientes.RfcClientes_EmailColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RfcClientes_Tipo() As String
            Get
                Return CType(Me(Me.tableRfcvwClientes.RfcClientes_TipoColumn),String)
            End Get
            Set
                Me(Me.tableRfcvwClientes.RfcClientes_TipoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RfcCiudades_NombreCiudad() As String
            Get
                Return CType(Me(Me.tableRfcvwClientes.RfcCiudades_NombreCiudadColumn),String)
            End Get
            Set
                Me(Me.tableRfcvwClientes.RfcCiudades_NombreCiudadColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RFcCiudades_NombreEstado() As String
            Get
                Return CType(Me(Me.tableRfcvwClientes.RFcCiudades_NombreEstadoColumn),String)
            End Get
            Set
                Me(Me.tableRfcvwClientes.RFcCiudades_NombreEstadoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RfcIvas_Porcentaje() As Decimal
            Get
                Return CType(Me(Me.tableRfcvwClientes.RfcIvas_PorcentajeColumn),Decimal)
            End Get
            Set
                Me(Me.tableRfcvwClientes.RfcIvas_PorcentajeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRfcClientes_CurpNull() As Boolean
            Return Me.IsNull(Me.tableRfcvwClientes.RfcClientes_CurpColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRfcClientes_CurpNull()
            Me(Me.tableRfcvwClientes.RfcClientes_CurpColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRfcClientes_DomicilioNull() As Boolean
            Return Me.IsNull(Me.tableRfcvwClientes.RfcClientes_DomicilioColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRfcClientes_DomicilioNull()
            Me(Me.tableRfcvwClientes.RfcClientes_DomicilioColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRfcClientes_ColoniaNull() As Boolean
            Return Me.IsNull(Me.tableRfcvwClientes.RfcClientes_ColoniaColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRfcClientes_ColoniaNull()
            Me(Me.tableRfcvwClientes.RfcClientes_ColoniaColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRfcClientes_CpNull() As Boolean
            Return Me.IsNull(Me.tableRfcvwClientes.RfcClientes_CpColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRfcClientes_CpNull()
            Me(Me.tableRfcvwClientes.RfcClientes_CpColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRfcClientes_TelefonoNull() As Boolean
            Return Me.IsNull(Me.tableRfcvwClientes.RfcClientes_TelefonoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRfcClientes_TelefonoNull()
            Me(Me.tableRfcvwClientes.RfcClientes_TelefonoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRfcClientes_FaxNull() As Boolean
            Return Me.IsNull(Me.tableRfcvwClientes.RfcClientes_FaxColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRfcClientes_FaxNull()
            Me(Me.tableRfcvwClientes.RfcClientes_FaxColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRfcClientes_FolioNull() As Boolean
            Return Me.IsNull(Me.tableRfcvwClientes.RfcClientes_FolioColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRfcClientes_FolioNull()
            Me(Me.tableRfcvwClientes.RfcClientes_FolioColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRfcClientes_EmailNull() As Boolean
            Return Me.IsNull(Me.tableRfcvwClientes.RfcClientes_EmailColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRfcClientes_EmailNull()
            Me(Me.tableRfcvwClientes.RfcClientes_EmailColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class RfcvwClientesRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As RfcvwClientesRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As RfcvwClientesRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As RfcvwClientesRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
