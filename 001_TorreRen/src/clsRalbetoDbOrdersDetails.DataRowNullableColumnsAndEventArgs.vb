Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails
    
    Partial Friend Class clsRalbetoDrOrdersDetails
        Inherits Global.System.Data.DataRow
        
        '''<summary>
        '''Gets or sets the value of the OrderDetailsID column.
        '''</summary>
        Public Property OrderDetailsID() As Integer
            Get
                ' A DBNull value fails the cast with InvalidCastException, and that is rethrown as
                ' StrongTypingException with the original as the inner exception. Callers that may
                ' meet an unset ID should call IsOrderDetailsIDNull first.
                Try 
                    Return CType(Me(Me.m_dtOrdersDetails.OrderDetailsIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrderDetailsID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                ' Writing through the row indexer goes through DataRow, so the value is converted
                ' to the column's type there and the table's column-change events fire from this
                ' point.
                Me(Me.m_dtOrdersDetails.OrderDetailsIDColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrderItemPickInfo column.
        '''</summary>
        Public Property OrderItemPickInfo() As String
            Get
                Try 
                    ' A string column also throws on DBNull instead of returning Nothing or an
                    ' empty string, so missing pick instructions surface as an exception on read.
                    Return CType(Me(Me.m_dtOrdersDetails.OrderItemPickInfoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrderItemPickInfo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrderItemPickInfoColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrderItemCost column.
        '''</summary>
        Public Property OrderItemCost() As Decimal
            Get
                Try 
                    ' A DBNull cost throws rather than reading as zero. Check IsOrderItemCostNull
                    ' before summing a set of lines, or one unset line stops the whole total.
                    Return CType(Me(Me.m_dtOrdersDetails.OrderItemCostColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrderItemCost' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrderItemCostColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrderItemStatusCode column.
        '''</summary>
        Public Property OrderItemStatusCode() As String
            Get
                Try 
                    ' The status code comes back exactly as stored. No case folding or trimming
                    ' happens here, so comparisons must match the stored form.
                    Return CType(Me(Me.m_dtOrdersDetails.OrderItemStatusCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrderItemStatusCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrderItemStatusCodeColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrderItemReady column.
        '''</summary>
        Public Property OrderItemReady() As Boolean
            Get
                Try 
                    ' Unset and False are distinct states here. A DBNull flag throws, while a
                    ' stored False returns False.
                    Return CType(Me(Me.m_dtOrdersDetails.OrderItemReadyColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrderItemReady' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrderItemReadyColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrderItemIsProduced column.
        '''</summary>
        Public Property OrderItemIsProduced() As Boolean
            Get
                Try 
                    ' Same rule as OrderItemReady: the produced flag has three states (True,
                    ' False, DBNull), and only the first two can be read without an exception.
                    Return CType(Me(Me.m_dtOrdersDetails.OrderItemIsProducedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrderItemIsProduced' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrderItemIsProducedColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrdersDetailMinBBD column.
        '''</summary>
        Public Property OrdersDetailMinBBD() As Date
            Get
                Try 
                    ' The minimum and maximum best-before dates are independent columns. Either
                    ' can be null on its own, and this property does not compare the two.
                    Return CType(Me(Me.m_dtOrdersDetails.OrdersDetailMinBBDColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrdersDetailMinBBD' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrdersDetailMinBBDColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrdersDetailMaxBBD column.
        '''</summary>
        Public Property OrdersDetailMaxBBD() As Date
            Get
                Try 
                    ' Read IsOrdersDetailMaxBBDNull first; an open-ended range is stored as
                    ' DBNull, and reading it here throws.
                    Return CType(Me(Me.m_dtOrdersDetails.OrdersDetailMaxBBDColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrdersDetailMaxBBD' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrdersDetailMaxBBDColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrdersDetailBatchNo column.
        '''</summary>
        Public Property OrdersDetailBatchNo() As String
            Get
                Try 
                    ' The batch number is kept as a string, so leading zeros and letters are
                    ' preserved as stored.
                    Return CType(Me(Me.m_dtOrdersDetails.OrdersDetailBatchNoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrdersDetailBatchNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrdersDetailBatchNoColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrdersDetailLock column.
        '''</summary>
        Public Property OrdersDetailLock() As Boolean
            Get
                Try 
                    ' The lock flag, lock date and lock machine are three separate columns.
                    ' Setting one of them does not set or clear the other two.
                    Return CType(Me(Me.m_dtOrdersDetails.OrdersDetailLockColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrdersDetailLock' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrdersDetailLockColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrdersDetailLockDate column.
        '''</summary>
        Public Property OrdersDetailLockDate() As Date
            Get
                Try 
                    ' A lock date that was never written throws on read, so test
                    ' IsOrdersDetailLockDateNull before working out how old a lock is.
                    Return CType(Me(Me.m_dtOrdersDetails.OrdersDetailLockDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrdersDetailLockDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrdersDetailLockDateColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrdersDetailLockMachine column.
        '''</summary>
        Public Property OrdersDetailLockMachine() As String
            Get
                Try 
                    ' The machine name is compared as a plain string wherever it is read. Nothing
                    ' here normalises its case.
                    Return CType(Me(Me.m_dtOrdersDetails.OrdersDetailLockMachineColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrdersDetailLockMachine' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrdersDetailLockMachineColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrdersDetailLevelUpdated column.
        '''</summary>
        Public Property OrdersDetailLevelUpdated() As Boolean
            Get
                Try 
                    ' Like the other flags, an unset level flag throws on read instead of reading
                    ' as False.
                    Return CType(Me(Me.m_dtOrdersDetails.OrdersDetailLevelUpdatedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrdersDetailLevelUpdated' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrdersDetailLevelUpdatedColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrdersDetailCartonCount column.
        '''</summary>
        Public Property OrdersDetailCartonCount() As Integer
            Get
                Try 
                    ' The carton count and the picked count are stored independently, so a count
                    ' of 10 with 12 picked is kept exactly as given.
                    Return CType(Me(Me.m_dtOrdersDetails.OrdersDetailCartonCountColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrdersDetailCartonCount' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrdersDetailCartonCountColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrdersDetailCartonPicked column.
        '''</summary>
        Public Property OrdersDetailCartonPicked() As Integer
            Get
                Try 
                    ' Check IsOrdersDetailCartonPickedNull before doing arithmetic with this
                    ' value. A line with nothing recorded yet holds DBNull, not 0.
                    Return CType(Me(Me.m_dtOrdersDetails.OrdersDetailCartonPickedColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrdersDetailCartonPicked' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrdersDetailCartonPickedColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the value of the OrdersDetailOnlineLineID column.
        '''</summary>
        Public Property OrdersDetailOnlineLineID() As Long
            Get
                Try 
                    ' This is a Long, unlike the Integer OrderDetailsID, so values above
                    ' 2,147,483,647 fit here but would not fit in OrderDetailsID.
                    Return CType(Me(Me.m_dtOrdersDetails.OrdersDetailOnlineLineIDColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OrdersDetailOnlineLineID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtOrdersDetails.OrdersDetailOnlineLineIDColumn) = value
            End Set
        End Property
        
        '''<summary>
        '''Returns whether or not the OrderDetailsID column is DBNull.
        '''</summary>
        Public Function IsOrderDetailsIDNull() As Boolean
            ' This is true for DBNull. It is the only way to test the column without the typed
            ' getter throwing.
            Return Me.IsNull(Me.m_dtOrdersDetails.OrderDetailsIDColumn)
        End Function
        
        '''<summary>
        '''Sets the OrderDetailsID column to DBNull.
        '''</summary>
        Public Sub SetOrderDetailsIDNull()
            ' Convert.DBNull is what marks the column empty. Assigning Nothing to the Integer
            ' property instead stores 0, because VB converts Nothing to the type's default.
            Me(Me.m_dtOrdersDetails.OrderDetailsIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrderItemPickInfo column is DBNull.
        '''</summary>
        Public Function IsOrderItemPickInfoNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrderItemPickInfoColumn)
        End Function
        
        '''<summary>
        '''Sets the OrderItemPickInfo column to DBNull.
        '''</summary>
        Public Sub SetOrderItemPickInfoNull()
            Me(Me.m_dtOrdersDetails.OrderItemPickInfoColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrderItemCost column is DBNull.
        '''</summary>
        Public Function IsOrderItemCostNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrderItemCostColumn)
        End Function
        
        '''<summary>
        '''Sets the OrderItemCost column to DBNull.
        '''</summary>
        Public Sub SetOrderItemCostNull()
            ' Clearing the cost makes any later read of OrderItemCost throw until a value is
            ' assigned again.
            Me(Me.m_dtOrdersDetails.OrderItemCostColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrderItemStatusCode column is DBNull.
        '''</summary>
        Public Function IsOrderItemStatusCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrderItemStatusCodeColumn)
        End Function
        
        '''<summary>
        '''Sets the OrderItemStatusCode column to DBNull.
        '''</summary>
        Public Sub SetOrderItemStatusCodeNull()
            Me(Me.m_dtOrdersDetails.OrderItemStatusCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrderItemReady column is DBNull.
        '''</summary>
        Public Function IsOrderItemReadyNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrderItemReadyColumn)
        End Function
        
        '''<summary>
        '''Sets the OrderItemReady column to DBNull.
        '''</summary>
        Public Sub SetOrderItemReadyNull()
            ' After this call IsOrderItemReadyNull returns True, and OrderItemReady throws instead
            ' of returning False.
            Me(Me.m_dtOrdersDetails.OrderItemReadyColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrderItemIsProduced column is DBNull.
        '''</summary>
        Public Function IsOrderItemIsProducedNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrderItemIsProducedColumn)
        End Function
        
        '''<summary>
        '''Sets the OrderItemIsProduced column to DBNull.
        '''</summary>
        Public Sub SetOrderItemIsProducedNull()
            Me(Me.m_dtOrdersDetails.OrderItemIsProducedColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrdersDetailMinBBD column is DBNull.
        '''</summary>
        Public Function IsOrdersDetailMinBBDNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrdersDetailMinBBDColumn)
        End Function
        
        '''<summary>
        '''Sets the OrdersDetailMinBBD column to DBNull.
        '''</summary>
        Public Sub SetOrdersDetailMinBBDNull()
            ' Clearing one best-before bound leaves the other bound unchanged.
            Me(Me.m_dtOrdersDetails.OrdersDetailMinBBDColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrdersDetailMaxBBD column is DBNull.
        '''</summary>
        Public Function IsOrdersDetailMaxBBDNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrdersDetailMaxBBDColumn)
        End Function
        
        '''<summary>
        '''Sets the OrdersDetailMaxBBD column to DBNull.
        '''</summary>
        Public Sub SetOrdersDetailMaxBBDNull()
            Me(Me.m_dtOrdersDetails.OrdersDetailMaxBBDColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrdersDetailBatchNo column is DBNull.
        '''</summary>
        Public Function IsOrdersDetailBatchNoNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrdersDetailBatchNoColumn)
        End Function
        
        '''<summary>
        '''Sets the OrdersDetailBatchNo column to DBNull.
        '''</summary>
        Public Sub SetOrdersDetailBatchNoNull()
            Me(Me.m_dtOrdersDetails.OrdersDetailBatchNoColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrdersDetailLock column is DBNull.
        '''</summary>
        Public Function IsOrdersDetailLockNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrdersDetailLockColumn)
        End Function
        
        '''<summary>
        '''Sets the OrdersDetailLock column to DBNull.
        '''</summary>
        Public Sub SetOrdersDetailLockNull()
            ' Only the flag is cleared. The lock date and lock machine keep their values until
            ' their own Set...Null methods are called.
            Me(Me.m_dtOrdersDetails.OrdersDetailLockColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrdersDetailLockDate column is DBNull.
        '''</summary>
        Public Function IsOrdersDetailLockDateNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrdersDetailLockDateColumn)
        End Function
        
        '''<summary>
        '''Sets the OrdersDetailLockDate column to DBNull.
        '''</summary>
        Public Sub SetOrdersDetailLockDateNull()
            Me(Me.m_dtOrdersDetails.OrdersDetailLockDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrdersDetailLockMachine column is DBNull.
        '''</summary>
        Public Function IsOrdersDetailLockMachineNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrdersDetailLockMachineColumn)
        End Function
        
        '''<summary>
        '''Sets the OrdersDetailLockMachine column to DBNull.
        '''</summary>
        Public Sub SetOrdersDetailLockMachineNull()
            Me(Me.m_dtOrdersDetails.OrdersDetailLockMachineColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrdersDetailLevelUpdated column is DBNull.
        '''</summary>
        Public Function IsOrdersDetailLevelUpdatedNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrdersDetailLevelUpdatedColumn)
        End Function
        
        '''<summary>
        '''Sets the OrdersDetailLevelUpdated column to DBNull.
        '''</summary>
        Public Sub SetOrdersDetailLevelUpdatedNull()
            Me(Me.m_dtOrdersDetails.OrdersDetailLevelUpdatedColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrdersDetailCartonCount column is DBNull.
        '''</summary>
        Public Function IsOrdersDetailCartonCountNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrdersDetailCartonCountColumn)
        End Function
        
        '''<summary>
        '''Sets the OrdersDetailCartonCount column to DBNull.
        '''</summary>
        Public Sub SetOrdersDetailCartonCountNull()
            ' Clearing the count does not touch OrdersDetailCartonPicked.
            Me(Me.m_dtOrdersDetails.OrdersDetailCartonCountColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrdersDetailCartonPicked column is DBNull.
        '''</summary>
        Public Function IsOrdersDetailCartonPickedNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrdersDetailCartonPickedColumn)
        End Function
        
        '''<summary>
        '''Sets the OrdersDetailCartonPicked column to DBNull.
        '''</summary>
        Public Sub SetOrdersDetailCartonPickedNull()
            Me(Me.m_dtOrdersDetails.OrdersDetailCartonPickedColumn) = Global.System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Returns whether or not the OrdersDetailOnlineLineID column is DBNull.
        '''</summary>
        Public Function IsOrdersDetailOnlineLineIDNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrdersDetailOnlineLineIDColumn)
        End Function
        
        '''<summary>
        '''Sets the OrdersDetailOnlineLineID column to DBNull.
        '''</summary>
        Public Sub SetOrdersDetailOnlineLineIDNull()
            Me(Me.m_dtOrdersDetails.OrdersDetailOnlineLineIDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class 
    '''</summary>
    Friend Class clsRalbetoDtOrdersDetailsRowChangeEventArgs
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' The row and the action are fixed at construction, and both properties are read-only.
        ''' </summary>
        Private eventRow As clsRalbetoDrOrdersDetails
        
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' The action is the DataRowAction (for example Add, Change or Delete) that raised the
        ''' event for this row.
        ''' </summary>
        Public Sub New(ByVal row As clsRalbetoDrOrdersDetails, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsRalbetoDrOrdersDetails
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
