Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema
Imports System.IO
Imports System.Xml.Serialization
Imports System.Collections
Imports System.ComponentModel

Friend Class clsRalbetoDsSpotlessProcessedOrders
    Inherits DataSet

    Private dtSpotlessProcessedOrders As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False stops the base from building the schema, because this constructor does it.
        ' On the binary path only the typed field is re-bound, and InitVars(False) skips
        ' re-binding the columns.
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' On the XML path the schema arrives as a string stored under "XmlSchema".
        ' GetSerializationData reads the rows after the schema is in place.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With IncludeSchema, the schema is loaded into a scratch DataSet and its table is wrapped
        ' as the typed table. The set-level settings are then copied, Merge adds any remaining
        ' schema, and InitVars binds the field. Otherwise the schema is read straight into this
        ' instance.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
            If (Not (ds.Tables("SpotlessProcessedOrders")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders(ds.Tables("SpotlessProcessedOrders")))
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
            Me.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Nothing if no table with that name was present at the last InitVars.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property SpotlessProcessedOrders() As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders
        Get
            Return Me.dtSpotlessProcessedOrders
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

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
        ' InitVars re-binds the typed field to the clone's own table. The mode is copied
        ' explicitly because the clone's constructor sets IncludeSchema.
        Dim cln As clsRalbetoDsSpotlessProcessedOrders = CType(MyBase.Clone, clsRalbetoDsSpotlessProcessedOrders)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' IncludeSchema input clears this set with Reset and is read whole into a scratch DataSet,
        ' then rebuilt as the deserialization constructor does. Other input is read directly, and
        ' the field is then re-bound.
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("SpotlessProcessedOrders")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders(ds.Tables("SpotlessProcessedOrders")))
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
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        Dim stream As MemoryStream = New MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinding is needed because XmlSchema.Read would otherwise start at the end of what was
        ' just written.
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The lookup gives Nothing if no table has this name. With initTable False, only the table
        ' field is re-bound and the column fields are left as they are.
        Me.dtSpotlessProcessedOrders = CType(MyBase.Tables("SpotlessProcessedOrders"), clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders)
        If (initTable = True) Then
            If (Not (Me.dtSpotlessProcessedOrders) Is Nothing) Then
                Me.dtSpotlessProcessedOrders.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "SpotlessProcessedOrders"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SpotlessProcessedOrders.xsd"
        Me.EnforceConstraints = True
        ' Set through the overriding property, so the backing field holds the value.
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtSpotlessProcessedOrders = New clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders()
        MyBase.Tables.Add(Me.dtSpotlessProcessedOrders)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeSpotlessProcessedOrders() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a re-bind. Additions leave the field unchanged until the next
        ' InitVars.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsRalbetoDsSpotlessProcessedOrders = New clsRalbetoDsSpotlessProcessedOrders()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As MemoryStream = New MemoryStream()
            Dim s2 As MemoryStream = New MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' s2 is reused for each candidate, so it is truncated before the next schema
                    ' is written into it.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different lengths cannot match, so the byte loop runs only for
                    ' candidates of equal size.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Both streams are closed whether the method returns early on a match or goes on
                ' to add the schema.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Has the same parameter list as the table's nested handler delegate, declared here on the
    ''' set.
    ''' </summary>
    Public Delegate Sub SpotlessProcessedOrdersRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrdersRowChangeEventArgs)
End Class
