' Defines a typed ADO.NET DataSet that holds a table named ProductRetailSpecial, along with a row
' type whose Decimal and Date properties read and write that table's columns, and an event-args
' type that pairs a row with its DataRowAction. The dataset builds its table in InitClass.
' Construction, deserialization, XML reading, cloning and table or relation removal each finish by
' calling InitVars, which points the cached table field at whatever table of that name the Tables
' collection now holds. Row accessors look up every column through the row's table field. The
' schema is carried inline when the dataset is serialized or read from XML.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema


Partial Friend NotInheritable Class clsIxrorioDbProductRetailSpecial
    Partial Friend Class clsIxrorioDrProductRetailSpecial
        Inherits DataRow

        ''' <summary>
        ''' Table reference through which every accessor below finds its column objects; it is
        ''' dereferenced on each get and set.
        ''' </summary>
        Private m_dtProductRetailSpecial As clsIxrorioDtProductRetailSpecial

        ''' <summary>
        ''' Writing System.Convert.DBNull marks the cell null in DataRow terms, which is the state
        ''' the Is...Null functions test.
        ''' </summary>
        Public Sub SetProductRetailNormalPriceNull()
            Me(Me.m_dtProductRetailSpecial.ProductRetailNormalPriceColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductRetailNormalCost() As Decimal
            Get
                ' A DBNull cell cannot be cast to Decimal, so CType throws InvalidCastException.
                ' That exception is rewrapped as StrongTypingException, with the original kept as
                ' the inner exception, so callers should test IsProductRetailNormalCostNull before
                ' reading.
                Try
                    Return CType(Me(Me.m_dtProductRetailSpecial.ProductRetailNormalCostColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductRetailNormalCost' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' Assignment goes through the DataRow indexer, so normal change tracking applies:
                ' setting 12.50 on an Unchanged row in a table leaves it Modified.
                Me(Me.m_dtProductRetailSpecial.ProductRetailNormalCostColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Guard for the getter above: True means reading ProductRetailNormalCost would throw.
        ''' </summary>
        Public Function IsProductRetailNormalCostNull() As Boolean
            Return Me.IsNull(Me.m_dtProductRetailSpecial.ProductRetailNormalCostColumn)
        End Function

        Public Sub SetProductRetailNormalCostNull()
            Me(Me.m_dtProductRetailSpecial.ProductRetailNormalCostColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductRetailSpecialPrice() As Decimal
            Get
                Try
                    ' Same DBNull-to-StrongTypingException path as the cost getter, for the
                    ' special price column.
                    Return CType(Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductRetailSpecialPrice' in table 'dtDataTable' is DBNu" &
                        "ll.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialPriceColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Check this before reading ProductRetailSpecialPrice.
        ''' </summary>
        Public Function IsProductRetailSpecialPriceNull() As Boolean
            Return Me.IsNull(Me.m_dtProductRetailSpecial.ProductRetailSpecialPriceColumn)
        End Function

        Public Sub SetProductRetailSpecialPriceNull()
            Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialPriceColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductRetailSpecialCost() As Decimal
            Get
                Try
                    ' A null special cost surfaces as StrongTypingException, not as zero.
                    Return CType(Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialCostColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductRetailSpecialCost' in table 'dtDataTable' is DBNull" &
                            ".", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialCostColumn) = Value
            End Set
        End Property

        Public Function IsProductRetailSpecialCostNull() As Boolean
            Return Me.IsNull(Me.m_dtProductRetailSpecial.ProductRetailSpecialCostColumn)
        End Function

        Public Sub SetProductRetailSpecialCostNull()
            Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialCostColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductRetailSpecialModified() As Date
            Get
                Try
                    ' Date is a value type, so a null cell cannot come back as Nothing; the failed
                    ' cast is rewrapped instead.
                    Return CType(Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialModifiedColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductRetailSpecialModified' in table 'dtDataTable' is DBN" &
                            "ull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialModifiedColumn) = Value
            End Set
        End Property

        Public Function IsProductRetailSpecialModifiedNull() As Boolean
            Return Me.IsNull(Me.m_dtProductRetailSpecial.ProductRetailSpecialModifiedColumn)
        End Function

        Public Sub SetProductRetailSpecialModifiedNull()
            Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialModifiedColumn) = System.Convert.DBNull
        End Sub
    End Class 'clsIxrorioDrProductRetailSpecial

    ''' <summary>
    ''' Read-only carrier for ProductRetailSpecialRowChangeEventHandler: the row and the action
    ''' (Add, Change, Delete and so on) are fixed at construction.
    ''' </summary>
    Friend Class clsIxrorioDtProductRetailSpecialRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsIxrorioDrProductRetailSpecial
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsIxrorioDrProductRetailSpecial, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsIxrorioDrProductRetailSpecial
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class 'clsIxrorioDtProductRetailSpecialRowChangeEventArgs
End Class 'clsIxrorioDbProductRetailSpecial

''' <summary>
''' Typed DataSet whose single table is cached in dtProductRetailSpecial; InitVars refreshes that
''' cache whenever the Tables collection may have changed.
''' </summary>
Friend Class clsIxrorioDsProductRetailSpecial
    Inherits DataSet

    Private dtProductRetailSpecial As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial

    ''' <summary>
    ''' Defaults to IncludeSchema so serialized data carries its full schema; InitClass sets the
    ''' same value again, and Clone copies it across.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    Public Delegate Sub ProductRetailSpecialRowChangeEventHandler(ByVal sender As Object, ByVal e As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecialRowChangeEventArgs)

    <System.Diagnostics.DebuggerStepThrough()>
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket table creation. The SchemaChanged handlers are attached
        ' only after InitClass has added the table.
        BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False stops the base class from building the schema, because this constructor
        ' rebuilds it below.
        MyBase.New(info, context, False)
        ' A binary payload already restores the tables, so only the cached field is refreshed
        ' (without the table's own InitVars) and the handlers are attached.
        If (Me.IsBinarySerialized(info, context) = True) Then
            InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf SchemaChanged
            AddHandler Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema arrives as an XML string stored under the key XmlSchema.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ' XmlResolver is set to Nothing so reading the schema text does not resolve external
            ' references.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)) With {.XmlResolver = Nothing})
            ' The loaded table is wrapped in the typed table class and added before Merge, so
            ' merged rows land in the typed table.
            If Not (ds.Tables("ProductRetailSpecial") Is Nothing) Then Tables.Add(New clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial(ds.Tables("ProductRetailSpecial")))
            DataSetName = ds.DataSetName
            Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Locale = ds.Locale
            CaseSensitive = ds.CaseSensitive
            EnforceConstraints = ds.EnforceConstraints
            ' With preserveChanges False, incoming values overwrite; MissingSchemaAction.Add
            ' brings in any other tables or columns in the payload.
            Merge(ds, False, System.Data.MissingSchemaAction.Add)
            InitVars()
        Else
            ' Without an inline schema, the schema is read straight into this instance, and the
            ' tables are not wrapped in the typed class.
            ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)) With {.XmlResolver = Nothing})
        End If
        ' Row data is applied after the schema exists, because it fills the tables built above.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property ProductRetailSpecial() As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
        Get
            Return Me.dtProductRetailSpecial
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub InitializeDerivedDataSet()
        BeginInit()
        Me.InitClass()
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Public Overrides Function Clone() As DataSet
        ' The base Clone produces an instance of this type with the schema copied. InitVars then
        ' points the clone's cached field at the table in the clone's own collection.
        Dim cln As clsIxrorioDsProductRetailSpecial = CType(MyBase.Clone, clsIxrorioDsProductRetailSpecial)
        cln.InitVars()
        ' The mode lives in a private field, so it is copied explicitly.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False tells the base DataSet not to serialize the collection itself; contents
        ' travel through the schema and data paths instead.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears existing tables and relations so the incoming schema replaces the
            ' current one rather than adding to it.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If Not (ds.Tables("ProductRetailSpecial") Is Nothing) Then Tables.Add(New clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial(ds.Tables("ProductRetailSpecial")))
            DataSetName = ds.DataSetName
            Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Locale = ds.Locale
            CaseSensitive = ds.CaseSensitive
            EnforceConstraints = ds.EnforceConstraints
            Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an inline schema, the XML is read into the existing tables and the cache is
            ' then refreshed.
            ReadXml(reader)
            InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        ' The schema is written to memory and rewound to position 0, so the reader parses it from
        ' the start.
        WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Friend Overloads Sub InitVars()
        ' Default overload that also lets the table run its own InitVars.
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType yields Nothing when no table has this name, so the cache becomes Nothing.
        Me.dtProductRetailSpecial = CType(Tables("ProductRetailSpecial"), clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial)
        If (initTable = True) Then
            If Not (Me.dtProductRetailSpecial Is Nothing) Then
                Me.dtProductRetailSpecial.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitClass()
        ' These identity values appear in any schema or XML this dataset writes.
        DataSetName = "ProductRetailSpecial"
        Prefix = ""
        Me.Namespace = "http://tempuri.org/ProductRetailSpecial.xsd"
        EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtProductRetailSpecial = New clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial()
        Tables.Add(Me.dtProductRetailSpecial)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Function ShouldSerializeProductRetailSpecial() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
        ' Only removals act: InitVars then sets the cache to Nothing if the table is gone.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsIxrorioDsProductRetailSpecial = New clsIxrorioDsProductRetailSpecial()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        ' Duplicates are found by comparing serialized bytes. Each registered schema in the
        ' namespace is written to s2 and compared with s1 only when the lengths match.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As IO.MemoryStream = New IO.MemoryStream()
            Dim s2 As IO.MemoryStream = New IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext()
                    schema = CType(schemas.Current, XmlSchema)
                    ' SetLength(0) lets s2 be reused for each candidate schema.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' The empty-bodied loop advances both streams one byte per test and stops
                        ' at the first mismatch or at the end of s1.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched. For example, two
                        ' identical 1200-byte schemas return type here without adding anything.
                        If (s1.Position = s1.Length) Then Return type
                    End If

                Loop
            Finally
                ' Runs on the early Return as well, so both streams are closed on every path.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no registered schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function
End Class 'clsIxrorioDsProductRetailSpecial
