' Defines a typed DataTable over six columns, a DataRow subclass that reads and writes those
' columns through column references cached on the table, and an EventArgs type that pairs a typed
' row with its DataRowAction. InitClass creates the columns, and InitVars re-binds the cached
' column fields by name. Clone depends on InitVars because a cloned table holds new column
' objects. NewRowFromBuilder makes every row the table creates a typed row, so the event overrides
' and the row constructor can cast e.Row and Me.Table without checks.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Xml.Serialization
Imports System.ComponentModel

Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

    Partial Friend Class clsRalbetoDtSpotlessProcessedOrders
        Inherits TypedTableBase(Of clsRalbetoDrSpotlessProcessedOrders)

        ''' <summary>
        ''' Typed counterpart of DataTable.RowDeleted. OnRowDeleted raises it after the base event,
        ''' with the row cast to the typed row class.
        ''' </summary>
        Public Event SpotlessProcessedOrdersRowDeleted As SpotlessProcessedOrdersRowChangeEventHandler

        ''' <summary>
        ''' Signature shared by the typed row events. The argument carries the typed row and the
        ''' DataRowAction copied from the base DataRowChangeEventArgs.
        ''' </summary>
        Public Delegate Sub SpotlessProcessedOrdersRowChangeEventHandler(
            ByVal sender As Object,
            ByVal e As clsRalbetoDtSpotlessProcessedOrdersRowChangeEventArgs)

        ''' <summary>
        ''' Attaches a row the caller built, normally through NewSpotlessProcessedOrdersRow.
        ''' Rows.Add enforces the column constraints at this point.
        ''' </summary>
        Public Overloads Sub AddSpotlessProcessedOrdersRow(ByVal row As clsRalbetoDrSpotlessProcessedOrders)
            Rows.Add(row)
        End Sub

        Public Overloads Function AddSpotlessProcessedOrdersRow(
            ByVal SpotlessID As Integer,
            ByVal PayloadID As String,
            ByVal OrderID As Integer,
            ByVal BuyerOrderID As String,
            ByVal SpotlessBranchID As String,
            ByVal MincomAxis As String) As clsRalbetoDrSpotlessProcessedOrders

            Dim rowclsRalbetoDtSpotlessProcessedOrdersRow As clsRalbetoDrSpotlessProcessedOrders = CType(Me.NewRow, clsRalbetoDrSpotlessProcessedOrders)
            Dim columnValuesArray() As Object = New Object() {SpotlessID, PayloadID, OrderID, BuyerOrderID, SpotlessBranchID, MincomAxis}
            rowclsRalbetoDtSpotlessProcessedOrdersRow.ItemArray = columnValuesArray
            ' The row joins the table before it is returned, so any constraint violation throws
            ' from this call and no detached row is handed back.
            Rows.Add(rowclsRalbetoDtSpotlessProcessedOrdersRow)
            Return rowclsRalbetoDtSpotlessProcessedOrdersRow
        End Function

        Public Overrides Function Clone() As DataTable
            ' MyBase.Clone builds a new instance through CreateInstance with its own column
            ' objects. InitVars points the cached fields at those columns, so typed accessors on
            ' the clone use the clone's columns.
            Dim cln As clsRalbetoDtSpotlessProcessedOrders = CType(MyBase.Clone, clsRalbetoDtSpotlessProcessedOrders)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtSpotlessProcessedOrders
        End Function

        ''' <summary>
        ''' Looks up the six columns by name in an already populated Columns collection. A name with
        ''' no matching column leaves that field Nothing.
        ''' </summary>
        Friend Sub InitVars() ' Columns
            Me.m_dcSpotlessID = MyBase.Columns(FieldNameSpotlessID)
            Me.m_dcPayloadID = MyBase.Columns(FieldNamePayloadID)
            Me.m_dcOrderID = MyBase.Columns(FieldNameOrderID)
            Me.m_dcBuyerOrderID = MyBase.Columns(FieldNameBuyerOrderID)
            Me.m_dcSpotlessBranchID = MyBase.Columns(FieldNameSpotlessBranchID)
            Me.m_dcMincomAxis = MyBase.Columns(FieldNameMincomAxis)
        End Sub

        Private Sub InitClass() ' Columns
            Me.m_dcSpotlessID = New DataColumn(FieldNameSpotlessID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcSpotlessID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSpotlessID)
            Me.m_dcPayloadID = New DataColumn(FieldNamePayloadID, GetType(String), Nothing, MappingType.Element)
            Me.m_dcPayloadID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcPayloadID)
            Me.m_dcOrderID = New DataColumn(FieldNameOrderID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcOrderID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcOrderID)
            Me.m_dcBuyerOrderID = New DataColumn(FieldNameBuyerOrderID, GetType(String), Nothing, MappingType.Element)
            Me.m_dcBuyerOrderID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcBuyerOrderID)
            Me.m_dcSpotlessBranchID = New DataColumn(FieldNameSpotlessBranchID, GetType(String), Nothing, MappingType.Element)
            Me.m_dcSpotlessBranchID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcSpotlessBranchID)
            Me.m_dcMincomAxis = New DataColumn(FieldNameMincomAxis, GetType(String), Nothing, MappingType.Element)
            Me.m_dcMincomAxis.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcMincomAxis)
        End Sub

        ''' <summary>
        ''' Returns a detached typed row whose columns start as DBNull because no defaults are set.
        ''' Fill it, then pass it to AddSpotlessProcessedOrdersRow.
        ''' </summary>
        Public Function NewSpotlessProcessedOrdersRow() As clsRalbetoDrSpotlessProcessedOrders
            Return CType(Me.NewRow, clsRalbetoDrSpotlessProcessedOrders)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrSpotlessProcessedOrders(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrSpotlessProcessedOrders)
        End Function

        ''' <summary>
        ''' The base handlers run first. The typed event is raised only when its backing field is
        ''' non-Nothing, so no event-args object is created when nobody subscribes. The three
        ''' overrides below follow the same pattern.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SpotlessProcessedOrdersRowChangedEvent) Is Nothing) Then
                RaiseEvent SpotlessProcessedOrdersRowChanged(Me, New clsRalbetoDtSpotlessProcessedOrdersRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpotlessProcessedOrders), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SpotlessProcessedOrdersRowChangingEvent) Is Nothing) Then
                RaiseEvent SpotlessProcessedOrdersRowChanging(Me, New clsRalbetoDtSpotlessProcessedOrdersRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpotlessProcessedOrders), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SpotlessProcessedOrdersRowDeletedEvent) Is Nothing) Then
                RaiseEvent SpotlessProcessedOrdersRowDeleted(Me, New clsRalbetoDtSpotlessProcessedOrdersRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpotlessProcessedOrders), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SpotlessProcessedOrdersRowDeletingEvent) Is Nothing) Then
                RaiseEvent SpotlessProcessedOrdersRowDeleting(Me, New clsRalbetoDtSpotlessProcessedOrdersRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpotlessProcessedOrders), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row outright rather than marking it Deleted, so no deleted-row
        ''' record is kept.
        ''' </summary>
        Public Sub RemoveSpotlessProcessedOrdersRow(ByVal row As clsRalbetoDrSpotlessProcessedOrders)
            Rows.Remove(row)
        End Sub
    End Class

    ''' <summary>
    ''' Each property indexes the row by the column object cached on the owning table, not by column
    ''' name.
    ''' </summary>
    Friend Class clsRalbetoDrSpotlessProcessedOrders
        Inherits DataRow

        Private m_dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtSpotlessProcessedOrders = CType(Me.Table, clsRalbetoDtSpotlessProcessedOrders)
        End Sub

        Public Property SpotlessID() As Integer
            Get
                ' There is no DBNull guard here. Reading this on a new row before a value is set
                ' throws InvalidCastException, because CType cannot convert DBNull to Integer.
                Return (CType(Me(Me.m_dtSpotlessProcessedOrders.SpotlessIDColumn), Integer))
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtSpotlessProcessedOrders.SpotlessIDColumn) = value
            End Set
        End Property

        Public Property PayloadID() As String
            Get
                Return (CType(Me(Me.m_dtSpotlessProcessedOrders.PayloadIDColumn), String))
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtSpotlessProcessedOrders.PayloadIDColumn) = value
            End Set
        End Property

        Public Property OrderID() As Integer
            Get
                Return (CType(Me(Me.m_dtSpotlessProcessedOrders.OrderIDColumn), Integer))
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtSpotlessProcessedOrders.OrderIDColumn) = value
            End Set
        End Property

        Public Property BuyerOrderID() As String
            Get
                Return (CType(Me(Me.m_dtSpotlessProcessedOrders.BuyerOrderIDColumn), String))
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtSpotlessProcessedOrders.BuyerOrderIDColumn) = value
            End Set
        End Property

        Public Property SpotlessBranchID() As String
            Get
                ' Converting DBNull to String throws InvalidCastException, which is rewrapped as
                ' StrongTypingException. Test IsSpotlessBranchIDNull before reading.
                Try
                    Return (CType(Me(Me.m_dtSpotlessProcessedOrders.SpotlessBranchIDColumn), String))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SpotlessBranchID' in table 'dtDataTable' is DBNull.",
                                                    e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtSpotlessProcessedOrders.SpotlessBranchIDColumn) = value
            End Set
        End Property

        Public Function IsSpotlessBranchIDNull() As Boolean
            Return Me.IsNull(Me.m_dtSpotlessProcessedOrders.SpotlessBranchIDColumn)
        End Function

        Public Sub SetSpotlessBranchIDNull()
            Me(Me.m_dtSpotlessProcessedOrders.SpotlessBranchIDColumn) = Convert.DBNull
        End Sub

        Public Property MincomAxis() As String
            Get
                Try
                    Return (CType(Me(Me.m_dtSpotlessProcessedOrders.MincomAxisColumn), String))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'MincomAxis' in table 'dtDataTable' is DBNull.",
                                                    e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtSpotlessProcessedOrders.MincomAxisColumn) = value
            End Set
        End Property

        Public Function IsMincomAxisNull() As Boolean
            Return Me.IsNull(Me.m_dtSpotlessProcessedOrders.MincomAxisColumn)
        End Function

        Public Sub SetMincomAxisNull()
            Me(Me.m_dtSpotlessProcessedOrders.MincomAxisColumn) = Convert.DBNull
        End Sub
    End Class

    ''' <summary>
    ''' Immutable pairing of a typed row and an action, built by the table's row-event overrides.
    ''' </summary>
    Friend Class clsRalbetoDtSpotlessProcessedOrdersRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrSpotlessProcessedOrders
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrSpotlessProcessedOrders, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrSpotlessProcessedOrders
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
