Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DetalleImpuestos"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet"),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
Partial Public Class DetalleImpuestos
    Inherits Global.System.Data.DataSet
    
    Private tableRfcAnaImp As RfcAnaImpDataTable
    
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
            If (Not (ds.Tables("RfcAnaImp")) Is Nothing) Then
                MyBase.Tables.Add(New RfcAnaImpDataTable(ds.Tables("RfcAnaImp")))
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
    Public ReadOnly Property RfcAnaImp() As RfcAnaImpDataTable
        Get
            Return Me.tableRfcAnaImp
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
        Dim cln As DetalleImpuestos = CType(MyBase.Clone,DetalleImpuestos)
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
            If (Not (ds.Tables("RfcAnaImp")) Is Nothing) Then
                MyBase.Tables.Add(New RfcAnaImpDataTable(ds.Tables("RfcAnaImp")))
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
        Me.tableRfcAnaImp = CType(MyBase.Tables("RfcAnaImp"),RfcAnaImpDataTable)
        If (initTable = true) Then
            If (Not (Me.tableRfcAnaImp) Is Nothing) Then
                Me.tableRfcAnaImp.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "DetalleImpuestos"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DetalleImpuestos.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableRfcAnaImp = New RfcAnaImpDataTable()
        MyBase.Tables.Add(Me.tableRfcAnaImp)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeRfcAnaImp() As Boolean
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
        Dim ds As DetalleImpuestos = New DetalleImpuestos()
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
    
    Public Delegate Sub RfcAnaImpRowChangeEventHandler(ByVal sender As Object, ByVal e As RfcAnaImpRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class RfcAnaImpDataTable
        Inherits Global.System.Data.TypedTableBase(Of RfcAnaImpRow)
        
        Private columnid As Global.System.Data.DataColumn
        
        Private columnFactura As Global.System.Data.DataColumn
        
        Private columnSerie As Global.System.Data.DataColumn
        
        Private columnCliente As Global.System.Data.DataColumn
        
        Private columnRfc As Global.System.Data.DataColumn
        
        Private columnFecha As Global.System.Data.DataColumn
        
        Private columnUuid As Global.System.Data.DataColumn
        
        Private columnSubTotal As Global.System.Data.DataColumn
        
        Private columnDescuento As Global.System.Data.DataColumn
        
        Private columnTotal As Global.System.Data.DataColumn
        
        Private columnBase16 As Global.System.Data.DataColumn
        
        Private columnBase8 As Global.System.Data.DataColumn
        
        Private columnBase0 As Global.System.Data.DataColumn
        
        Private columnBaseEx As Global.System.Data.DataColumn
        
        Private columnBaseIeps As Global.System.Data.DataColumn
        
        Private columnBaseIsrRet As Global.System.Data.DataColumn
        
        Private columnBaseIsrTras As Global.System.Data.DataColumn
        
        Private columnIva16 As Global.System.Data.DataColumn
        
        Private columnIva8 As Global.System.Data.DataColumn
        
        Private columnIva0 As Global.System.Data.DataColumn
        
        Private columnIvaEx As Global.System.Data.DataColumn
        
        Private columnIeps As Global.System.Data.DataColumn
        
        Private columnIsrRet As Global.System.Data.DataColumn
        
        Private columnIsrTras As Global.System.Data.DataColumn
        
        Private columnBaseIvaRet As Global.System.Data.DataColumn
        
        Private columnBaseIepsRet As Global.System.Data.DataColumn
        
        Private columnIvaRet As Global.System.Data.DataColumn
        
        Private columnIepsRet As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "RfcAnaImp"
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
        Public ReadOnly Property idColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnid
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FacturaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFactura
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SerieColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSerie
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ClienteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCliente
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RfcColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRfc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FechaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFecha
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property UuidColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUuid
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SubTotalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSubTotal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property DescuentoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDescuento
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TotalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Base16Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBase16
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Base8Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBase8
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Base0Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBase0
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BaseExColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBaseEx
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BaseIepsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBaseIeps
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BaseIsrRetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBaseIsrRet
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BaseIsrTrasColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBaseIsrTras
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Iva16Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnIva16
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Iva8Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnIva8
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Iva0Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnIva0
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property IvaExColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIvaEx
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property IepsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIeps
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property IsrRetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsrRet
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property IsrTrasColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsrTras
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BaseIvaRetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBaseIvaRet
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BaseIepsRetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBaseIepsRet
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property IvaRetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIvaRet
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property IepsRetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIepsRet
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As RfcAnaImpRow
            Get
                Return CType(Me.Rows(index),RfcAnaImpRow)
            End Get
        End Property
        
        Public Event RfcAnaImpRowChanging As RfcAnaImpRowChangeEventHandler
        
        Public Event RfcAnaImpRowChanged As RfcAnaImpRowChangeEventHandler
        
        Public Event RfcAnaImpRowDeleting As RfcAnaImpRowChangeEventHandler
        
        Public Event RfcAnaImpRowDeleted As RfcAnaImpRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddRfcAnaImpRow(ByVal row As RfcAnaImpRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddRfcAnaImpRow(ByVal id As Integer, ByVal Factura As Integer, ByVal Serie As String, ByVal Cliente As String, ByVal Rfc As String, ByVal Fecha As Date, ByVal Uuid As String, ByVal SubTotal As Decimal, ByVal Descuento As Decimal, ByVal Total As Decimal, ByVal Base16 As Decimal, ByVal Base8 As Decimal, ByVal Base0 As Decimal, ByVal BaseEx As Decimal, ByVal BaseIeps As Decimal, ByVal BaseIsrRet As Decimal, ByVal BaseIsrTras As Decimal, ByVal Iva16 As Decimal, ByVal Iva8 As Decimal, ByVal Iva0 As Decimal, ByVal IvaEx As Decimal, ByVal Ieps As Decimal, ByVal IsrRet As Decimal, ByVal IsrTras As Decimal, ByVal BaseIvaRet As Decimal, ByVal BaseIepsRet As Decimal, ByVal IvaRet As Decimal, ByVal IepsRet As Decimal) As RfcAnaImpRow
            Dim rowRfcAnaImpRow As RfcAnaImpRow = CType(Me.NewRow,RfcAnaImpRow)
            Dim columnValuesArray() As Object = New Object() {id, Factura, Serie, Cliente, Rfc, Fecha, Uuid, SubTotal, Descuento, Total, Base16, Base8, Base0, BaseEx, BaseIeps, BaseIsrRet, BaseIsrTras, Iva16, Iva8, Iva0, IvaEx, Ieps, IsrRet, IsrTras, BaseIvaRet, BaseIepsRet, IvaRet, IepsRet}
            rowRfcAnaImpRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowRfcAnaImpRow)
            Return rowRfcAnaImpRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As RfcAnaImpDataTable = CType(MyBase.Clone,RfcAnaImpDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New RfcAnaImpDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnid = MyBase.Columns("id")
            Me.columnFactura = MyBase.Columns("Factura")
            Me.columnSerie = MyBase.Columns("Serie")
            Me.columnCliente = MyBase.Columns("Cliente")
            Me.columnRfc = MyBase.Columns("Rfc")
            Me.columnFecha = MyBase.Columns("Fecha")
            Me.columnUuid = MyBase.Columns("Uuid")
            Me.columnSubTotal = MyBase.Columns("SubTotal")
            Me.columnDescuento = MyBase.Columns("Descuento")
            Me.columnTotal = MyBase.Columns("Total")
            Me.columnBase16 = MyBase.Columns("Base16")
            Me.columnBase8 = MyBase.Columns("Base8")
            Me.columnBase0 = MyBase.Columns("Base0")
            Me.columnBaseEx = MyBase.Columns("BaseEx")
            Me.columnBaseIeps = MyBase.Columns("BaseIeps")
            Me.columnBaseIsrRet = MyBase.Columns("BaseIsrRet")
            Me.columnBaseIsrTras = MyBase.Columns("BaseIsrTras")
            Me.columnIva16 = MyBase.Columns("Iva16")
            Me.columnIva8 = MyBase.Columns("Iva8")
            Me.columnIva0 = MyBase.Columns("Iva0")
            Me.columnIvaEx = MyBase.Columns("IvaEx")
            Me.columnIeps = MyBase.Columns("Ieps")
            Me.columnIsrRet = MyBase.Columns("IsrRet")
            Me.columnIsrTras = MyBase.Columns("IsrTras")
            Me.columnBaseIvaRet = MyBase.Columns("BaseIvaRet")
            Me.columnBaseIepsRet = MyBase.Columns("BaseIepsRet")
            Me.columnIvaRet = MyBase.Columns("IvaRet")
            Me.columnIepsRet = MyBase.Columns("IepsRet")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnid = New Global.System.Data.DataColumn("id", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnid)
            Me.columnFactura = New Global.System.Data.DataColumn("Factura", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFactura)
            Me.columnSerie = New Global.System.Data.DataColumn("Serie", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSerie)
            Me.columnCliente = New Global.System.Data.DataColumn("Cliente", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCliente)
            Me.columnRfc = New Global.System.Data.DataColumn("Rfc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRfc)
            Me.columnFecha = New Global.System.Data.DataColumn("Fecha", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFecha)
            Me.columnUuid = New Global.System.Data.DataColumn("Uuid", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUuid)
            Me.columnSubTotal = New Global.System.Data.DataColumn("SubTotal", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSubTotal)
            Me.columnDescuento = New Global.System.Data.DataColumn("Descuento", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDescuento)
            Me.columnTotal = New Global.System.Data.DataColumn("Total", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotal)
            Me.columnBase16 = New Global.System.Data.DataColumn("Base16", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBase16)
            Me.columnBase8 = New Global.System.Data.DataColumn("Base8", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBase8)
            Me.columnBase0 = New Global.System.Data.DataColumn("Base0", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBase0)
            Me.columnBaseEx = New Global.System.Data.DataColumn("BaseEx", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBaseEx)
            Me.columnBaseIeps = New Global.System.Data.DataColumn("BaseIeps", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBaseIeps)
            Me.columnBaseIsrRet = New Global.System.Data.DataColumn("BaseIsrRet", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBaseIsrRet)
            Me.columnBaseIsrTras = New Global.System.Data.DataColumn("BaseIsrTras", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBaseIsrTras)
            Me.columnIva16 = New Global.System.Data.DataColumn("Iva16", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIva16)
            Me.columnIva8 = New Global.System.Data.DataColumn("Iva8", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIva8)
            Me.columnIva0 = New Global.System.Data.DataColumn("Iva0", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIva0)
            Me.columnIvaEx = New Global.System.Data.DataColumn("IvaEx", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIvaEx)
            Me.columnIeps = New Global.System.Data.DataColumn("Ieps", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIeps)
            Me.columnIsrRet = New Global.System.Data.DataColumn("IsrRet", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIsrRet)
            Me.columnIsrTras = New Global.System.Data.DataColumn("IsrTras", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIsrTras)
            Me.columnBaseIvaRet = New Global.System.Data.DataColumn("BaseIvaRet", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBaseIvaRet)
            Me.columnBaseIepsRet = New Global.System.Data.DataColumn("BaseIepsRet", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBaseIepsRet)
            Me.columnIvaRet = New Global.System.Data.DataColumn("IvaRet", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIvaRet)
            Me.columnIepsRet = New Global.System.Data.DataColumn("IepsRet", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIepsRet)
            Me.columnSubTotal.DefaultValue = CType(0,Decimal)
            Me.columnDescuento.DefaultValue = CType(0,Decimal)
            Me.columnTotal.DefaultValue = CType(0,Decimal)
            Me.columnBase16.DefaultValue = CType(0,Decimal)
            Me.columnBase8.DefaultValue = CType(0,Decimal)
            Me.columnBase0.DefaultValue = CType(0,Decimal)
            Me.columnBaseEx.DefaultValue = CType(0,Decimal)
            Me.columnBaseIeps.DefaultValue = CType(0,Decimal)
            Me.columnBaseIsrRet.DefaultValue = CType(0,Decimal)
            Me.columnBaseIsrTras.DefaultValue = CType(0,Decimal)
            Me.columnIva16.DefaultValue = CType(0,Decimal)
            Me.columnIva8.DefaultValue = CType(0,Decimal)
            Me.columnIva0.DefaultValue = CType(0,Decimal)
            Me.columnIvaEx.DefaultValue = CType(0,Decimal)
            Me.columnIeps.DefaultValue = CType(0,Decimal)
            Me.columnIsrRet.DefaultValue = CType(0,Decimal)
            Me.columnIsrTras.DefaultValue = CType(0,Decimal)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewRfcAnaImpRow() As RfcAnaImpRow
            Return CType(Me.NewRow,RfcAnaImpRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New RfcAnaImpRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(RfcAnaImpRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.RfcAnaImpRowChangedEvent) Is Nothing) Then
                RaiseEvent RfcAnaImpRowChanged(Me, New RfcAnaImpRowChangeEvent(CType(e.Row,RfcAnaImpRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.RfcAnaImpRowChangingEvent) Is Nothing) Then
                RaiseEvent RfcAnaImpRowChanging(Me, New RfcAnaImpRowChangeEvent(CType(e.Row,RfcAnaImpRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.RfcAnaImpRowDeletedEvent) Is Nothing) Then
                RaiseEvent RfcAnaImpRowDeleted(Me, New RfcAnaImpRowChangeEvent(CType(e.Row,RfcAnaImpRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.RfcAnaImpRowDeletingEvent) Is Nothing) Then
                RaiseEvent RfcAnaImpRowDeleting(Me, New RfcAnaImpRowChangeEvent(CType(e.Row,RfcAnaImpRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveRfcAnaImpRow(ByVal row As RfcAnaImpRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DetalleImpuestos = New DetalleImpuestos()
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
            attribute2.FixedValue = "RfcAnaImpDataTable"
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
    Partial Public Class RfcAnaImpRow
        Inherits Global.System.Data.DataRow
        
        Private tableRfcAnaImp As RfcAnaImpDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRfcAnaImp = CType(Me.Table,RfcAnaImpDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property id() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.idColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'id' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.idColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Factura() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.FacturaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Factura' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.FacturaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Serie() As String
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.SerieColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Serie' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.SerieColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Cliente() As String
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.ClienteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Cliente' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.ClienteColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rfc() As String
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.RfcColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rfc' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.RfcColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Fecha() As Date
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.FechaColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fecha' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.FechaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Uuid() As String
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.UuidColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Uuid' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.UuidColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SubTotal() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.SubTotalColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SubTotal' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.SubTotalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Descuento() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.DescuentoColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Descuento' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.DescuentoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Total() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.TotalColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Total' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.TotalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Base16() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.Base16Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Base16' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.Base16Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Base8() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.Base8Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Base8' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.Base8Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Base0() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.Base0Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Base0' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.Base0Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BaseEx() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.BaseExColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BaseEx' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.BaseExColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BaseIeps() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.BaseIepsColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BaseIeps' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.BaseIepsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BaseIsrRet() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.BaseIsrRetColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BaseIsrRet' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.BaseIsrRetColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BaseIsrTras() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.BaseIsrTrasColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BaseIsrTras' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.BaseIsrTrasColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Iva16() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.Iva16Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Iva16' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.Iva16Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Iva8() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.Iva8Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Iva8' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.Iva8Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Iva0() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.Iva0Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Iva0' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.Iva0Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property IvaEx() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.IvaExColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IvaEx' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.IvaExColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Ieps() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.IepsColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Ieps' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.IepsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property IsrRet() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.IsrRetColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IsrRet' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.IsrRetColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property IsrTras() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.IsrTrasColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IsrTras' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.IsrTrasColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BaseIvaRet() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.BaseIvaRetColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BaseIvaRet' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.BaseIvaRetColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BaseIepsRet() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.BaseIepsRetColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BaseIepsRet' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.BaseIepsRetColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property IvaRet() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.IvaRetColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IvaRet' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.IvaRetColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property IepsRet() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRfcAnaImp.IepsRetColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IepsRet' in table 'RfcAnaImp' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRfcAnaImp.IepsRetColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsidNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.idColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetidNull()
            Me(Me.tableRfcAnaImp.idColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFacturaNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.FacturaColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFacturaNull()
            Me(Me.tableRfcAnaImp.FacturaColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSerieNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.SerieColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSerieNull()
            Me(Me.tableRfcAnaImp.SerieColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsClienteNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.ClienteColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetClienteNull()
            Me(Me.tableRfcAnaImp.ClienteColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRfcNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.RfcColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRfcNull()
            Me(Me.tableRfcAnaImp.RfcColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFechaNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.FechaColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFechaNull()
            Me(Me.tableRfcAnaImp.FechaColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsUuidNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.UuidColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetUuidNull()
            Me(Me.tableRfcAnaImp.UuidColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSubTotalNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.SubTotalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSubTotalNull()
            Me(Me.tableRfcAnaImp.SubTotalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsDescuentoNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.DescuentoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetDescuentoNull()
            Me(Me.tableRfcAnaImp.DescuentoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTotalNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.TotalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTotalNull()
            Me(Me.tableRfcAnaImp.TotalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBase16Null() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.Base16Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBase16Null()
            Me(Me.tableRfcAnaImp.Base16Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBase8Null() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.Base8Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBase8Null()
            Me(Me.tableRfcAnaImp.Base8Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBase0Null() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.Base0Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBase0Null()
            Me(Me.tableRfcAnaImp.Base0Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBaseExNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.BaseExColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBaseExNull()
            Me(Me.tableRfcAnaImp.BaseExColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBaseIepsNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.BaseIepsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBaseIepsNull()
            Me(Me.tableRfcAnaImp.BaseIepsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBaseIsrRetNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.BaseIsrRetColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBaseIsrRetNull()
            Me(Me.tableRfcAnaImp.BaseIsrRetColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBaseIsrTrasNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.BaseIsrTrasColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBaseIsrTrasNull()
            Me(Me.tableRfcAnaImp.BaseIsrTrasColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIva16Null() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.Iva16Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIva16Null()
            Me(Me.tableRfcAnaImp.Iva16Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIva8Null() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.Iva8Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIva8Null()
            Me(Me.tableRfcAnaImp.Iva8Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIva0Null() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.Iva0Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIva0Null()
            Me(Me.tableRfcAnaImp.Iva0Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIvaExNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.IvaExColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIvaExNull()
            Me(Me.tableRfcAnaImp.IvaExColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIepsNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.IepsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIepsNull()
            Me(Me.tableRfcAnaImp.IepsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIsrRetNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.IsrRetColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIsrRetNull()
            Me(Me.tableRfcAnaImp.IsrRetColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIsrTrasNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.IsrTrasColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIsrTrasNull()
            Me(Me.tableRfcAnaImp.IsrTrasColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBaseIvaRetNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.BaseIvaRetColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBaseIvaRetNull()
            Me(Me.tableRfcAnaImp.BaseIvaRetColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBaseIepsRetNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.BaseIepsRetColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBaseIepsRetNull()
            Me(Me.tableRfcAnaImp.BaseIepsRetColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIvaRetNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.IvaRetColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIvaRetNull()
            Me(Me.tableRfcAnaImp.IvaRetColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIepsRetNull() As Boolean
            Return Me.IsNull(Me.tableRfcAnaImp.IepsRetColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetIepsRetNull()
            Me(Me.tableRfcAnaImp.IepsRetColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class RfcAnaImpRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As RfcAnaImpRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As RfcAnaImpRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As RfcAnaImpRow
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
