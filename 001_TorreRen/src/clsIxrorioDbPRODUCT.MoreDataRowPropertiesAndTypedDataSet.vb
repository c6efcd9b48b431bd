' Adds typed, column-by-column access to a PRODUCT row, an event-argument type that carries a row
' with its DataRowAction, and a DataSet subclass that owns one typed PRODUCT table. Each row
' property reads and writes through the column objects exposed by m_dtPRODUCT, and nullable
' columns come with matching Is...Null and Set...Null helpers. The DataSet either builds its table
' in InitClass or rebuilds it from binary or XML serialization. InitVars then rebinds the cached
' dtPRODUCT field to whatever table is named "PRODUCT". SchemaChanged repeats that rebinding
' whenever a table or relation is removed.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports System.IO

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

    Partial Friend Class clsIxrorioDrPRODUCT
        Inherits DataRow

        ''' <summary>
        ''' Stores DBNull, not Nothing, so that IsfldProductPickedTargetNull reports True afterwards
        ''' and the typed getter for this column throws.
        ''' </summary>
        Public Sub SetfldProductPickedTargetNull()
            Me(Me.m_dtPRODUCT.fldProductPickedTargetColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Unboxes the stored value to Decimal. A DBNull value cannot be cast, so the
        ''' InvalidCastException is rethrown as StrongTypingException with the original as the inner
        ''' exception. Callers should test IsfldProductPickedTargetWeightNull first. Every message
        ''' names table 'dtDataTable' whatever the real table name is.
        ''' </summary>
        Public Property fldProductPickedTargetWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductPickedTargetWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductPickedTargetWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductPickedTargetWeightColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' DataRow.IsNull checks the row's current value in this column, so a value set to DBNull
        ''' by the matching Set...Null method reads as True straight away.
        ''' </summary>
        Public Function IsfldProductPickedTargetWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductPickedTargetWeightColumn)
        End Function

        Public Sub SetfldProductPickedTargetWeightNull()
            Me(Me.m_dtPRODUCT.fldProductPickedTargetWeightColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Uses the same guarded Decimal pattern as the weight above: a null fix weight throws and
        ''' never reads as zero.
        ''' </summary>
        Public Property fldProductRetailReadyFixWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductRetailReadyFixWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductRetailReadyFixWeight' in table 'dtDataTable' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtPRODUCT.fldProductRetailReadyFixWeightColumn) = Value
            End Set
        End Property

        Public Function IsfldProductRetailReadyFixWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductRetailReadyFixWeightColumn)
        End Function

        Public Sub SetfldProductRetailReadyFixWeightNull()
            Me(Me.m_dtPRODUCT.fldProductRetailReadyFixWeightColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A null in this Boolean column throws StrongTypingException instead of reading as False.
        ''' Code that treats a missing flag as False must check IsfldProductPiecesDependentNull
        ''' first.
        ''' </summary>
        Public Property fldProductPiecesDependent() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductPiecesDependentColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductPiecesDependent' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPRODUCT.fldProductPiecesDependentColumn) = Value
            End Set
        End Property

        Public Function IsfldProductPiecesDependentNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductPiecesDependentColumn)
        End Function

        Public Sub SetfldProductPiecesDependentNull()
            Me(Me.m_dtPRODUCT.fldProductPiecesDependentColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The four retail price properties (7 to 10) share this guarded Decimal pattern, each with
        ''' its own Is...Null and Set...Null pair.
        ''' </summary>
        Public Property fldPriceRetailPrice7() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldPriceRetailPrice7Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPriceRetailPrice7' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtPRODUCT.fldPriceRetailPrice7Column) = Value
            End Set
        End Property

        Public Function IsfldPriceRetailPrice7Null() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldPriceRetailPrice7Column)
        End Function

        Public Sub SetfldPriceRetailPrice7Null()
            Me(Me.m_dtPRODUCT.fldPriceRetailPrice7Column) = System.Convert.DBNull
        End Sub

        Public Property fldPriceRetailPrice8() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldPriceRetailPrice8Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPriceRetailPrice8' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtPRODUCT.fldPriceRetailPrice8Column) = Value
            End Set
        End Property

        Public Function IsfldPriceRetailPrice8Null() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldPriceRetailPrice8Column)
        End Function

        Public Sub SetfldPriceRetailPrice8Null()
            Me(Me.m_dtPRODUCT.fldPriceRetailPrice8Column) = System.Convert.DBNull
        End Sub

        Public Property fldPriceRetailPrice9() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldPriceRetailPrice9Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPriceRetailPrice9' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtPRODUCT.fldPriceRetailPrice9Column) = Value
            End Set
        End Property

        Public Function IsfldPriceRetailPrice9Null() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldPriceRetailPrice9Column)
        End Function

        Public Sub SetfldPriceRetailPrice9Null()
            Me(Me.m_dtPRODUCT.fldPriceRetailPrice9Column) = System.Convert.DBNull
        End Sub

        Public Property fldPriceRetailPrice10() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldPriceRetailPrice10Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPriceRetailPrice10' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtPRODUCT.fldPriceRetailPrice10Column) = Value
            End Set
        End Property

        Public Function IsfldPriceRetailPrice10Null() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldPriceRetailPrice10Column)
        End Function

        Public Sub SetfldPriceRetailPrice10Null()
            Me(Me.m_dtPRODUCT.fldPriceRetailPrice10Column) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Uses the guarded Boolean pattern: a null value throws rather than defaulting to False.
        ''' </summary>
        Public Property fldProductHideReplenishment() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductHideReplenishmentColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductHideReplenishment' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPRODUCT.fldProductHideReplenishmentColumn) = Value
            End Set
        End Property

        Public Function IsfldProductHideReplenishmentNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductHideReplenishmentColumn)
        End Function

        Public Sub SetfldProductHideReplenishmentNull()
            Me(Me.m_dtPRODUCT.fldProductHideReplenishmentColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' CType from a boxed DBNull to Integer raises InvalidCastException, which is caught and
        ''' rethrown as StrongTypingException. A null warning-day count never reads as 0.
        ''' </summary>
        Public Property fldProductWarningDays() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductWarningDaysColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductWarningDays' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPRODUCT.fldProductWarningDaysColumn) = Value
            End Set
        End Property

        Public Function IsfldProductWarningDaysNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductWarningDaysColumn)
        End Function

        Public Sub SetfldProductWarningDaysNull()
            Me(Me.m_dtPRODUCT.fldProductWarningDaysColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Uses the guarded Boolean pattern, so a null means neither frozen nor not frozen; reading
        ''' it throws.
        ''' </summary>
        Public Property fldProductFrozen() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductFrozenColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductFrozen' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPRODUCT.fldProductFrozenColumn) = Value
            End Set
        End Property

        Public Function IsfldProductFrozenNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductFrozenColumn)
        End Function

        Public Sub SetfldProductFrozenNull()
            Me(Me.m_dtPRODUCT.fldProductFrozenColumn) = System.Convert.DBNull
        End Sub

        Public Property fldProductExport() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.fldProductExportColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductExport' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPRODUCT.fldProductExportColumn) = Value
            End Set
        End Property

        Public Function IsfldProductExportNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductExportColumn)
        End Function

        Public Sub SetfldProductExportNull()
            Me(Me.m_dtPRODUCT.fldProductExportColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Unlike the properties above, the getter has no Try/Catch, so a DBNull in this column
        ''' surfaces as a plain InvalidCastException rather than StrongTypingException.
        ''' </summary>
        Public Property fldMSAYakinikuGradeID() As Long
            Get
                Return CType(Me(Me.m_dtPRODUCT.fldMSAYakinikuGradeIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtPRODUCT.fldMSAYakinikuGradeIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Uses the same unguarded Long read as fldMSAYakinikuGradeID, so a DBNull here also raises
        ''' a bare InvalidCastException.
        ''' </summary>
        Public Property fldMSAShabuShabuGradeID() As Long
            Get
                Return CType(Me(Me.m_dtPRODUCT.fldMSAShabuShabuGradeIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtPRODUCT.fldMSAShabuShabuGradeIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Uses the guarded Boolean pattern, so the synch flag must be non-null before it is read.
        ''' </summary>
        Public Property ProductIsSynch() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.ProductIsSynchColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductIsSynch' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPRODUCT.ProductIsSynchColumn) = Value
            End Set
        End Property

        Public Function IsProductIsSynchNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.ProductIsSynchColumn)
        End Function

        Public Sub SetProductIsSynchNull()
            Me(Me.m_dtPRODUCT.ProductIsSynchColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' VB's CType from DBNull to String raises InvalidCastException, so a null label throws
        ''' StrongTypingException instead of returning Nothing or an empty string.
        ''' </summary>
        Public Property ProductLabel() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPRODUCT.ProductLabelColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductLabel' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPRODUCT.ProductLabelColumn) = Value
            End Set
        End Property

        Public Function IsProductLabelNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.ProductLabelColumn)
        End Function

        Public Sub SetProductLabelNull()
            Me(Me.m_dtPRODUCT.ProductLabelColumn) = System.Convert.DBNull
        End Sub
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsIxrorioDtPRODUCTRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Both fields are set once in the constructor and exposed only through read-only
        ''' properties, so handlers see the row and action as they were when the event was raised.
        ''' </summary>
        Private eventRow As clsIxrorioDrPRODUCT
        Private eventAction As DataRowAction

        ''' <summary>
        ''' The action tells handlers what happened to the row, for example Add, Change or Delete.
        ''' </summary>
        Public Sub New(ByVal row As clsIxrorioDrPRODUCT, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsIxrorioDrPRODUCT
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class

Friend Class clsIxrorioDsPRODUCT
    Inherits DataSet

    ''' <summary>
    ''' Cached typed reference to the table named "PRODUCT". InitClass and InitVars set it, and it
    ''' becomes Nothing if that table is removed and InitVars runs again.
    ''' </summary>
    Private dtPRODUCT As clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT

    ''' <summary>
    ''' Backing field for the overridden SchemaSerializationMode. It starts as IncludeSchema, and
    ''' Clone copies it explicitly.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        ' BeginInit and EndInit bracket InitClass so the table is added during initialization. The
        ' collection handlers are attached only afterwards.
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False tells the base constructor not to build the schema itself. The branches
        ' below rebuild it so the PRODUCT table becomes the typed clsIxrorioDtPRODUCT.
        MyBase.New(info, context, False)
        ' Binary path: no schema is read here. InitVars(False) only rebinds dtPRODUCT to the table
        ' already in Tables, without calling the table's own InitVars, and then returns before any
        ' XML work.
        If Me.IsBinarySerialized(info, context) = True Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' XML path: the schema text is stored in the serialization info under the key "XmlSchema".
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With an included schema, the schema is loaded into a scratch DataSet and its PRODUCT
        ' table is wrapped in the typed class. Dataset-level settings are copied over, and the
        ' rest is merged in.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("PRODUCT")) Is Nothing) Then
                Me.Tables.Add(New clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT(ds.Tables("PRODUCT")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' The typed table is added before Merge, so the merged PRODUCT schema lands in the
            ' typed table matched by name. MissingSchemaAction.Add brings in any other tables or
            ' columns the schema defines.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' When the schema is excluded, it is read straight into this instance without the
            ' typed rewrapping above.
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Data is loaded only after the schema is in place, so rows have columns to fill.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns the cached field, not a fresh lookup. After PRODUCT is removed it is Nothing, and it
    ''' is never a plain table.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property PRODUCT() As clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT
        Get
            Return Me.dtPRODUCT
        End Get
    End Property

    ''' <summary>
    ''' The override keeps the mode in this class's own field; the base property is not consulted.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows only to hide the collection from designer serialization; it returns the base
    ''' collection unchanged.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    ''' <summary>
    ''' Like Tables, this shadows only for designer visibility and returns the base collection
    ''' unchanged.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The base Clone returns an instance of this type with the schema copied. InitVars then
        ' points the clone's field, and the table's column references, at the clone's own table.
        Dim cln As clsIxrorioDsPRODUCT = CType(MyBase.Clone, clsIxrorioDsPRODUCT)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False stops tables being serialized as a separate collection; the typed structure
    ''' comes from InitClass instead.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returns False for the same reason as ShouldSerializeTables: relations are not serialized on
    ''' their own.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears the existing tables, so dtPRODUCT is stale until InitVars runs at the end
        ' of whichever branch is taken.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet
            ' Unlike the serialization constructor, this reads the whole XML (schema and data)
            ' into the scratch DataSet. Merge then carries both into the typed table.
            ds.ReadXml(reader)
            If (Not (ds.Tables("PRODUCT")) Is Nothing) Then
                Me.Tables.Add(New clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT(ds.Tables("PRODUCT")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' With schema excluded, the XML is read into the existing typed table, and InitVars
            ' refreshes the cached field and columns.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        ' The schema is written to memory and the stream is rewound to position 0. Without the
        ' rewind the reader would start at the end and parse nothing.
        Dim stream As MemoryStream = New MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Looks the table up by name. The result is Nothing if it is absent, and the cast throws
        ' InvalidCastException if a plain DataTable named PRODUCT is present.
        Me.dtPRODUCT = CType(MyBase.Tables("PRODUCT"), clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT)
        If (initTable = True) Then
            If (Not (Me.dtPRODUCT) Is Nothing) Then
                ' The table's InitVars refreshes its cached column objects. The binary
                ' deserialization path skips this by passing False.
                Me.dtPRODUCT.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "PRODUCT"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/PRODUCT.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtPRODUCT = New clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT
        Me.Tables.Add(Me.dtPRODUCT)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializePRODUCT() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsIxrorioDsPRODUCT = New clsIxrorioDsPRODUCT
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence
        Dim any As XmlSchemaAny = New XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        ' Identity is decided by comparing the serialized bytes of the schemas. For example, two
        ' 500-byte schemas are compared byte by byte, while a 480-byte one is rejected by the
        ' length check alone.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As MemoryStream = New MemoryStream
            Dim s2 As MemoryStream = New MemoryStream
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' SetLength(0) empties s2 so each candidate schema is written from scratch and
                    ' is not appended to the previous one.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' ReadByte advances both streams. The loop ends when s1 runs out or the
                        ' first differing byte is found, which leaves s1.Position short of its
                        ' length.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Position equals Length only if every byte matched, and then the existing
                        ' schema is reused without adding a duplicate.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' The Finally block closes both streams on every exit, including the early Return
                ' on a match.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when xs has no schema for that namespace or none matched byte for byte, so the
        ' generated schema is added.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handlers of this delegate receive the row-change argument type above, with its typed row and
    ''' action.
    ''' </summary>
    Public Delegate Sub PRODUCTRowChangeEventHandler(ByVal sender As Object, ByVal e As clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCTRowChangeEventArgs)
End Class
