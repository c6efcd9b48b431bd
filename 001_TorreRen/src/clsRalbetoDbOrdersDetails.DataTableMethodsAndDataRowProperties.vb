' Defines a typed DataTable of order detail lines and its typed DataRow, built on System.Data so
' callers read and write each column through a strongly typed property instead of an untyped
' indexer. InitClass builds the columns and fixes their order. InitVars points the column fields
' at the columns of an existing table, as after Clone. NewRowFromBuilder makes each row the typed
' row class. The row class keeps its owning table from its constructor and reaches every value
' through that table's column properties, while row change and delete notifications are raised
' again as typed events carrying the typed row.
Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

    Partial Friend Class clsRalbetoDtOrdersDetails
        Inherits TypedTableBase(Of clsRalbetoDrOrdersDetails)

        ''' <summary>
        ''' Adds a row already built, normally one from NewOrdersDetailsRow. Rows.Add throws if the
        ''' row belongs to another table or is already in a collection, and it checks the not-null
        ''' rule on the columns that forbid DBNull.
        ''' </summary>
        Public Overloads Sub AddOrdersDetailsRow(ByVal row As clsRalbetoDrOrdersDetails)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and adds a row in one call. The parameters follow the order in which
        ''' InitClass creates the columns, from OrderID first to OrdersDetailOnlineLineID as the
        ''' 28th, because ItemArray assigns by position and not by name. Every parameter except the
        ''' strings is a value type, so this overload cannot leave a nullable numeric, Boolean or
        ''' Date column as DBNull; for that, use NewOrdersDetailsRow with the row's null-setting
        ''' methods.
        ''' </summary>
        Public Overloads Function AddOrdersDetailsRow( _
                    ByVal OrderID As Integer, _
                    ByVal ProductID As Integer, _
                    ByVal OrderItemType As String, _
                    ByVal ItemUnitPrice As Decimal, _
                    ByVal ItemQuantity As Decimal, _
                    ByVal OrderItemWeight As Decimal, _
                    ByVal OrderItemQuantity As Decimal, _
                    ByVal ProductPick As Boolean, _
                    ByVal PriceChangeReason As String, _
                    ByVal OrderItemWeightBased As Boolean, _
                    ByVal InPickingList As Boolean, _
                    ByVal OrderItemNote As String, _
                    ByVal OrderDetailsID As Integer, _
                    ByVal OrderItemPickInfo As String, _
                    ByVal OrderItemCost As Decimal, _
                    ByVal OrderItemStatusCode As String, _
                    ByVal OrderItemReady As Boolean, _
                    ByVal OrderItemIsProduced As Boolean, _
                    ByVal OrdersDetailMinBBD As Date, _
                    ByVal OrdersDetailMaxBBD As Date, _
                    ByVal OrdersDetailBatchNo As String, _
                    ByVal OrdersDetailLock As Boolean, _
                    ByVal OrdersDetailLockDate As Date, _
                    ByVal OrdersDetailLockMachine As String, _
                    ByVal OrdersDetailLevelUpdated As Boolean, _
                    ByVal OrdersDetailCartonCount As Integer, _
                    ByVal OrdersDetailCartonPicked As Integer, _
                    ByVal OrdersDetailOnlineLineID As Long) As clsRalbetoDrOrdersDetails
            ' The cast holds because NewRowFromBuilder always builds a clsRalbetoDrOrdersDetails.
            Dim rowOrdersDetails As clsRalbetoDrOrdersDetails = CType(Me.NewRow, clsRalbetoDrOrdersDetails)
            ' Position matters: element 0 goes to OrderID, element 3 to ItemUnitPrice and element
            ' 27 to OrdersDetailOnlineLineID. If a column is inserted in InitClass without its
            ' value being inserted here at the same index, every later value shifts one column
            ' over, which can either fail with a conversion error or quietly store a value in the
            ' wrong field.
            Dim columnValuesArray() As Object = New Object() {OrderID, ProductID, OrderItemType, ItemUnitPrice, ItemQuantity, OrderItemWeight, OrderItemQuantity, ProductPick, PriceChangeReason, OrderItemWeightBased, InPickingList, OrderItemNote, OrderDetailsID, OrderItemPickInfo, OrderItemCost, OrderItemStatusCode, OrderItemReady, OrderItemIsProduced, OrdersDetailMinBBD, OrdersDetailMaxBBD, OrdersDetailBatchNo, OrdersDetailLock, OrdersDetailLockDate, OrdersDetailLockMachine, OrdersDetailLevelUpdated, OrdersDetailCartonCount, OrdersDetailCartonPicked, OrdersDetailOnlineLineID}
            ' Setting ItemArray converts each value to its column's DataType while the row is
            ' still detached, so a value that cannot be converted throws here, before the row
            ' reaches the table.
            rowOrdersDetails.ItemArray = columnValuesArray
            ' Adding makes the row Added and raises RowChanging and RowChanged, which the
            ' overrides further down turn into the typed events.
            Me.Rows.Add(rowOrdersDetails)
            Return rowOrdersDetails
        End Function

        ''' <summary>
        ''' Copies the schema but not the data. The base Clone gets its new instance through
        ''' CreateInstance, which is why the cast to this type holds.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtOrdersDetails = CType(MyBase.Clone, clsRalbetoDtOrdersDetails)
            ' InitVars points the clone's column fields at the clone's own columns, looked up by
            ' name, so typed rows of the clone index its columns rather than this table's.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base DataTable calls this whenever it needs a fresh table of the same type, as in
        ''' Clone. Returning a plain DataTable here would make the cast in Clone fail.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtOrdersDetails()
        End Function

        ''' <summary>
        ''' Binds each column field to the column of the same name already in Columns. The
        ''' DataColumnCollection indexer returns Nothing for a name it does not have, so a schema
        ''' that lacks one of these names leaves that field Nothing, and the matching row property
        ''' fails on first use.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcOrderID = MyBase.Columns(FieldNameOrderID)
            Me.m_dcProductID = MyBase.Columns(FieldNameProductID)
            Me.m_dcOrderItemType = MyBase.Columns(FieldNameOrderItemType)
            Me.m_dcItemUnitPrice = MyBase.Columns(FieldNameItemUnitPrice)
            Me.m_dcItemQuantity = MyBase.Columns(FieldNameItemQuantity)
            Me.m_dcOrderItemWeight = MyBase.Columns(FieldNameOrderItemWeight)
            Me.m_dcOrderItemQuantity = MyBase.Columns(FieldNameOrderItemQuantity)
            Me.m_dcProductPick = MyBase.Columns(FieldNameProductPick)
            Me.m_dcPriceChangeReason = MyBase.Columns(FieldNamePriceChangeReason)
            Me.m_dcOrderItemWeightBased = MyBase.Columns(FieldNameOrderItemWeightBased)
            Me.m_dcInPickingList = MyBase.Columns(FieldNameInPickingList)
            Me.m_dcOrderItemNote = MyBase.Columns(FieldNameOrderItemNote)
            Me.m_dcOrderDetailsID = MyBase.Columns(FieldNameOrderDetailsID)
            Me.m_dcOrderItemPickInfo = MyBase.Columns(FieldNameOrderItemPickInfo)
            Me.m_dcOrderItemCost = MyBase.Columns(FieldNameOrderItemCost)
            Me.m_dcOrderItemStatusCode = MyBase.Columns(FieldNameOrderItemStatusCode)
            Me.m_dcOrderItemReady = MyBase.Columns(FieldNameOrderItemReady)
            Me.m_dcOrderItemIsProduced = MyBase.Columns(FieldNameOrderItemIsProduced)
            Me.m_dcOrdersDetailMinBBD = MyBase.Columns(FieldNameOrdersDetailMinBBD)
            Me.m_dcOrdersDetailMaxBBD = MyBase.Columns(FieldNameOrdersDetailMaxBBD)
            Me.m_dcOrdersDetailBatchNo = MyBase.Columns(FieldNameOrdersDetailBatchNo)
            Me.m_dcOrdersDetailLock = MyBase.Columns(FieldNameOrdersDetailLock)
            Me.m_dcOrdersDetailLockDate = MyBase.Columns(FieldNameOrdersDetailLockDate)
            Me.m_dcOrdersDetailLockMachine = MyBase.Columns(FieldNameOrdersDetailLockMachine)
            Me.m_dcOrdersDetailLevelUpdated = MyBase.Columns(FieldNameOrdersDetailLevelUpdated)
            Me.m_dcOrdersDetailCartonCount = MyBase.Columns(FieldNameOrdersDetailCartonCount)
            Me.m_dcOrdersDetailCartonPicked = MyBase.Columns(FieldNameOrdersDetailCartonPicked)
            Me.m_dcOrdersDetailOnlineLineID = MyBase.Columns(FieldNameOrdersDetailOnlineLineID)
        End Sub

        ''' <summary>
        ''' Builds the schema for a new table. Each column is created, given its nullability and
        ''' added in this order, and that order is the ItemArray order AddOrdersDetailsRow relies
        ''' on. Among the first twelve columns, all forbid DBNull except ItemQuantity,
        ''' OrderItemWeight and OrderItemQuantity; from OrderDetailsID onward every column allows
        ''' it.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcOrderID = New DataColumn(FieldNameOrderID, GetType(Integer), Nothing, MappingType.Element)
            ' No DefaultValue is set, so a new row starts with DBNull here. Adding that row to
            ' Rows before OrderID is assigned throws NoNullAllowedException.
            Me.m_dcOrderID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcOrderID)
            Me.m_dcProductID = New DataColumn(FieldNameProductID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcProductID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcProductID)
            Me.m_dcOrderItemType = New DataColumn(FieldNameOrderItemType, GetType(String), Nothing, MappingType.Element)
            Me.m_dcOrderItemType.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcOrderItemType)
            Me.m_dcItemUnitPrice = New DataColumn(FieldNameItemUnitPrice, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcItemUnitPrice.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcItemUnitPrice)
            Me.m_dcItemQuantity = New DataColumn(FieldNameItemQuantity, GetType(Decimal), Nothing, MappingType.Element)
            ' Each nullable column has an Is...Null and Set...Null pair on the row class, and its
            ' getter turns a DBNull into StrongTypingException, as ItemQuantity shows.
            Me.m_dcItemQuantity.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcItemQuantity)
            Me.m_dcOrderItemWeight = New DataColumn(FieldNameOrderItemWeight, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcOrderItemWeight.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrderItemWeight)
            Me.m_dcOrderItemQuantity = New DataColumn(FieldNameOrderItemQuantity, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcOrderItemQuantity.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrderItemQuantity)
            Me.m_dcProductPick = New DataColumn(FieldNameProductPick, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcProductPick.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcProductPick)
            Me.m_dcPriceChangeReason = New DataColumn(FieldNamePriceChangeReason, GetType(String), Nothing, MappingType.Element)
            Me.m_dcPriceChangeReason.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceChangeReason)
            Me.m_dcOrderItemWeightBased = New DataColumn(FieldNameOrderItemWeightBased, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcOrderItemWeightBased.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcOrderItemWeightBased)
            Me.m_dcInPickingList = New DataColumn(FieldNameInPickingList, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcInPickingList.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcInPickingList)
            Me.m_dcOrderItemNote = New DataColumn(FieldNameOrderItemNote, GetType(String), Nothing, MappingType.Element)
            Me.m_dcOrderItemNote.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcOrderItemNote)
            Me.m_dcOrderDetailsID = New DataColumn(FieldNameOrderDetailsID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcOrderDetailsID.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrderDetailsID)
            Me.m_dcOrderItemPickInfo = New DataColumn(FieldNameOrderItemPickInfo, GetType(String), Nothing, MappingType.Element)
            Me.m_dcOrderItemPickInfo.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrderItemPickInfo)
            Me.m_dcOrderItemCost = New DataColumn(FieldNameOrderItemCost, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcOrderItemCost.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrderItemCost)
            Me.m_dcOrderItemStatusCode = New DataColumn(FieldNameOrderItemStatusCode, GetType(String), Nothing, MappingType.Element)
            Me.m_dcOrderItemStatusCode.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrderItemStatusCode)
            Me.m_dcOrderItemReady = New DataColumn(FieldNameOrderItemReady, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcOrderItemReady.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrderItemReady)
            Me.m_dcOrderItemIsProduced = New DataColumn(FieldNameOrderItemIsProduced, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcOrderItemIsProduced.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrderItemIsProduced)
            Me.m_dcOrdersDetailMinBBD = New DataColumn(FieldNameOrdersDetailMinBBD, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcOrdersDetailMinBBD.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrdersDetailMinBBD)
            Me.m_dcOrdersDetailMaxBBD = New DataColumn(FieldNameOrdersDetailMaxBBD, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcOrdersDetailMaxBBD.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrdersDetailMaxBBD)
            Me.m_dcOrdersDetailBatchNo = New DataColumn(FieldNameOrdersDetailBatchNo, GetType(String), Nothing, MappingType.Element)
            Me.m_dcOrdersDetailBatchNo.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrdersDetailBatchNo)
            Me.m_dcOrdersDetailLock = New DataColumn(FieldNameOrdersDetailLock, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcOrdersDetailLock.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrdersDetailLock)
            Me.m_dcOrdersDetailLockDate = New DataColumn(FieldNameOrdersDetailLockDate, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcOrdersDetailLockDate.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrdersDetailLockDate)
            Me.m_dcOrdersDetailLockMachine = New DataColumn(FieldNameOrdersDetailLockMachine, GetType(String), Nothing, MappingType.Element)
            Me.m_dcOrdersDetailLockMachine.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrdersDetailLockMachine)
            Me.m_dcOrdersDetailLevelUpdated = New DataColumn(FieldNameOrdersDetailLevelUpdated, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcOrdersDetailLevelUpdated.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrdersDetailLevelUpdated)
            Me.m_dcOrdersDetailCartonCount = New DataColumn(FieldNameOrdersDetailCartonCount, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcOrdersDetailCartonCount.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrdersDetailCartonCount)
            Me.m_dcOrdersDetailCartonPicked = New DataColumn(FieldNameOrdersDetailCartonPicked, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcOrdersDetailCartonPicked.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrdersDetailCartonPicked)
            ' OnlineLineID is the only Long column, which matches the Long parameter in
            ' AddOrdersDetailsRow; the other whole-number columns are Integer.
            Me.m_dcOrdersDetailOnlineLineID = New DataColumn(FieldNameOrdersDetailOnlineLineID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcOrdersDetailOnlineLineID.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcOrdersDetailOnlineLineID)
        End Sub

        ''' <summary>
        ''' Returns a detached row with this table's schema. It is not in Rows until it is passed to
        ''' AddOrdersDetailsRow, and its non-nullable columns must be filled first or the add
        ''' throws.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As clsRalbetoDrOrdersDetails
            Return CType(Me.NewRow, clsRalbetoDrOrdersDetails)
        End Function

        ''' <summary>
        ''' NewRow goes through this method, so every row of this table is a
        ''' clsRalbetoDrOrdersDetails. The casts in the typed events and in NewOrdersDetailsRow rely
        ''' on that.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrOrdersDetails(builder)
        End Function

        ''' <summary>
        ''' The base table uses this to create arrays of the typed row, so results such as Select
        ''' can be cast to an array of clsRalbetoDrOrdersDetails.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrOrdersDetails)
        End Function

        ''' <summary>
        ''' Calling the base first lets the untyped RowChanged subscribers run before the typed
        ''' ones. The test on the event's backing field skips building the event args when nobody
        ''' has subscribed.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.OrdersDetailsRowChangedEvent) Is Nothing) Then
                ' e.Action is passed through unchanged, so handlers can tell an add, change,
                ' commit or rollback apart.
                RaiseEvent OrdersDetailsRowChanged(Me, New clsRalbetoDtOrdersDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Changing fires before the change is accepted. An exception thrown by a handler of either
        ''' the base or the typed event stops the change from taking effect.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.OrdersDetailsRowChangingEvent) Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanging(Me, New clsRalbetoDtOrdersDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' When RowDeleted fires on a row that had been loaded or accepted, the row is already in
        ''' the Deleted state. Reading its current values through the typed properties then throws
        ''' DeletedRowInaccessibleException, and only the Original version can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.OrdersDetailsRowDeletedEvent) Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleted(Me, New clsRalbetoDtOrdersDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' RowDeleting fires while the row's values can still be read, which makes it the last
        ''' point where a handler can inspect them through the typed properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.OrdersDetailsRowDeletingEvent) Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleting(Me, New clsRalbetoDtOrdersDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table at once instead of leaving it marked Deleted
        ''' as DataRow.Delete does, so no deletion remains for a later update to send. It still
        ''' raises the deleting and deleted events, and it throws if the row does not belong to this
        ''' table.
        ''' </summary>
        Public Sub RemoveOrdersDetailsRow(ByVal row As clsRalbetoDrOrdersDetails)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature shared by the four typed row events; e carries the typed row and the
        ''' action.
        ''' </summary>
        Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetailsRowChangeEventArgs)

    End Class

    Partial Friend Class clsRalbetoDrOrdersDetails
        Inherits DataRow

        ''' <summary>
        ''' Owning table, set once in the constructor, so each property reaches its column object
        ''' through this field instead of casting Table on every access.
        ''' </summary>
        Private m_dtOrdersDetails As clsRalbetoDtOrdersDetails

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The DataRowBuilder has already tied the row to its table before this line runs, so
            ' Me.Table is set and the cast holds for rows this table creates.
            Me.m_dtOrdersDetails = CType(Me.Table, clsRalbetoDtOrdersDetails)
        End Sub

        Public Property OrderID() As Integer
            Get
                ' OrderID forbids DBNull in the schema, so this getter has no null guard. On a new
                ' row that has not been filled, the cast throws InvalidCastException directly
                ' instead of StrongTypingException.
                Return CType(Me(Me.m_dtOrdersDetails.OrderIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtOrdersDetails.OrderIDColumn) = value
            End Set
        End Property

        Public Property ProductID() As Integer
            Get
                Return CType(Me(Me.m_dtOrdersDetails.ProductIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtOrdersDetails.ProductIDColumn) = value
            End Set
        End Property

        Public Property OrderItemType() As String
            Get
                ' OrderItemType is a non-nullable String column and is read with a plain cast and
                ' no null guard, like the other columns that forbid DBNull.
                Return CType(Me(Me.m_dtOrdersDetails.OrderItemTypeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtOrdersDetails.OrderItemTypeColumn) = value
            End Set
        End Property

        Public Property ItemUnitPrice() As Decimal
            Get
                Return CType(Me(Me.m_dtOrdersDetails.ItemUnitPriceColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtOrdersDetails.ItemUnitPriceColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' A nullable Decimal is exposed here as a plain Decimal. A DBNull value makes the cast
        ''' throw InvalidCastException, which the getter wraps again as StrongTypingException, so
        ''' call IsItemQuantityNull first whenever the value may be missing.
        ''' </summary>
        Public Property ItemQuantity() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtOrdersDetails.ItemQuantityColumn), Decimal)
                Catch e As InvalidCastException
                    ' The original InvalidCastException is kept as the inner exception.
                    Throw New StrongTypingException("The value for column 'ItemQuantity' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' A Decimal can never carry DBNull, so clearing the value takes
                ' SetItemQuantityNull rather than this setter.
                Me(Me.m_dtOrdersDetails.ItemQuantityColumn) = value
            End Set
        End Property

        Public Function IsItemQuantityNull() As Boolean
            ' IsNull checks the stored value against DBNull without the cast that makes the getter
            ' throw.
            Return Me.IsNull(Me.m_dtOrdersDetails.ItemQuantityColumn)
        End Function

        Public Sub SetItemQuantityNull()
            ' Convert.DBNull is the same object as DBNull.Value. Storing it is allowed only
            ' because InitClass marked this column AllowDBNull.
            Me(Me.m_dtOrdersDetails.ItemQuantityColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Follows the same null pattern as ItemQuantity: guard reads with IsOrderItemWeightNull
        ''' and clear the value with SetOrderItemWeightNull.
        ''' </summary>
        Public Property OrderItemWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtOrdersDetails.OrderItemWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderItemWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtOrdersDetails.OrderItemWeightColumn) = value
            End Set
        End Property

        Public Function IsOrderItemWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrderItemWeightColumn)
        End Function

        Public Sub SetOrderItemWeightNull()
            Me(Me.m_dtOrdersDetails.OrderItemWeightColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Follows the same pattern again, with IsOrderItemQuantityNull and
        ''' SetOrderItemQuantityNull as its guard and its way to clear the value.
        ''' </summary>
        Public Property OrderItemQuantity() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtOrdersDetails.OrderItemQuantityColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderItemQuantity' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtOrdersDetails.OrderItemQuantityColumn) = value
            End Set
        End Property

        Public Function IsOrderItemQuantityNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrderItemQuantityColumn)
        End Function

        Public Sub SetOrderItemQuantityNull()
            Me(Me.m_dtOrdersDetails.OrderItemQuantityColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' ProductPick, OrderItemWeightBased and InPickingList are non-nullable Boolean columns
        ''' with no default value, so each must be set before the row is added, even when the
        ''' intended value is False.
        ''' </summary>
        Public Property ProductPick() As Boolean
            Get
                Return CType(Me(Me.m_dtOrdersDetails.ProductPickColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtOrdersDetails.ProductPickColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' PriceChangeReason forbids DBNull, so even a row with no price change needs some string
        ''' value here before Rows.Add accepts it.
        ''' </summary>
        Public Property PriceChangeReason() As String
            Get
                Return CType(Me(Me.m_dtOrdersDetails.PriceChangeReasonColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtOrdersDetails.PriceChangeReasonColumn) = value
            End Set
        End Property

        Public Property OrderItemWeightBased() As Boolean
            Get
                Return CType(Me(Me.m_dtOrdersDetails.OrderItemWeightBasedColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtOrdersDetails.OrderItemWeightBasedColumn) = value
            End Set
        End Property

        Public Property InPickingList() As Boolean
            Get
                Return CType(Me(Me.m_dtOrdersDetails.InPickingListColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtOrdersDetails.InPickingListColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' OrderItemNote also forbids DBNull. Unlike the nullable columns it has no Is...Null or
        ''' Set...Null pair, and the getter casts straight to String.
        ''' </summary>
        Public Property OrderItemNote() As String
            Get
                Return CType(Me(Me.m_dtOrdersDetails.OrderItemNoteColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtOrdersDetails.OrderItemNoteColumn) = value
            End Set
        End Property

    End Class

End Class
