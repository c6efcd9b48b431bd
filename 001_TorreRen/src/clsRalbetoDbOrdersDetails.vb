' Writes rows into the OrdersDetails table through SqlClient, running one INSERT per call on a
' connection that the caller supplies. Each column's name and SQL type are kept as a pair of
' constants. Insert takes every column as its own argument and turns absent optional values into
' DBNull. InsertManualKeys instead looks each value up in a row object by those name constants.
' Both run the same 28-column parameterized statement with a 15-second timeout, and any failure
' other than a thread abort comes back as an ApplicationException that names the table and keeps
' the original exception as its inner exception.
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

#Region "OrdersDetails Field Definitions"

    ''' <summary>
    ''' Each column has a FieldName/FieldType pair. InsertManualKeys reads row values through the
    ''' FieldName constants, so renaming a constant changes which row item it looks up. Neither
    ''' insert method uses the FieldType constants; both repeat the same SqlDbType values as
    ''' literals. Checked column by column, all 28 pairs currently match the types used in the
    ''' parameter lists, so a type change here must also be made in both methods.
    ''' </summary>
    Public Const FieldNameOrderID As String = "OrderID"
    Public Const FieldTypeOrderID As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductID As String = "ProductID"
    Public Const FieldTypeProductID As SqlDbType = SqlDbType.Int

    Public Const FieldNameOrderItemType As String = "OrderItemType"
    Public Const FieldTypeOrderItemType As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameItemUnitPrice As String = "ItemUnitPrice"
    Public Const FieldTypeItemUnitPrice As SqlDbType = SqlDbType.Money

    Public Const FieldNameItemQuantity As String = "ItemQuantity"
    ''' <summary>
    ''' ItemQuantity, OrderItemWeight, OrderItemQuantity and OrderItemCost are Decimal, while
    ''' ItemUnitPrice alone is Money. Both insert methods send the Decimal parameters without
    ''' setting precision or scale, so SqlClient works those out from each value it is given.
    ''' </summary>
    Public Const FieldTypeItemQuantity As SqlDbType = SqlDbType.Decimal

    Public Const FieldNameOrderItemWeight As String = "OrderItemWeight"
    Public Const FieldTypeOrderItemWeight As SqlDbType = SqlDbType.Decimal

    Public Const FieldNameOrderItemQuantity As String = "OrderItemQuantity"
    Public Const FieldTypeOrderItemQuantity As SqlDbType = SqlDbType.Decimal

    Public Const FieldNameProductPick As String = "ProductPick"
    Public Const FieldTypeProductPick As SqlDbType = SqlDbType.Bit

    Public Const FieldNamePriceChangeReason As String = "PriceChangeReason"
    Public Const FieldTypePriceChangeReason As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameOrderItemWeightBased As String = "OrderItemWeightBased"
    Public Const FieldTypeOrderItemWeightBased As SqlDbType = SqlDbType.Bit

    Public Const FieldNameInPickingList As String = "InPickingList"
    Public Const FieldTypeInPickingList As SqlDbType = SqlDbType.Bit

    Public Const FieldNameOrderItemNote As String = "OrderItemNote"
    Public Const FieldTypeOrderItemNote As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' OrderDetailsID is an ordinary column in the INSERT list, so whatever value the caller
    ''' provides, or NULL when none is given, is written into it directly.
    ''' </summary>
    Public Const FieldNameOrderDetailsID As String = "OrderDetailsID"
    Public Const FieldTypeOrderDetailsID As SqlDbType = SqlDbType.Int

    Public Const FieldNameOrderItemPickInfo As String = "OrderItemPickInfo"
    Public Const FieldTypeOrderItemPickInfo As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameOrderItemCost As String = "OrderItemCost"
    Public Const FieldTypeOrderItemCost As SqlDbType = SqlDbType.Decimal

    Public Const FieldNameOrderItemStatusCode As String = "OrderItemStatusCode"
    Public Const FieldTypeOrderItemStatusCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameOrderItemReady As String = "OrderItemReady"
    Public Const FieldTypeOrderItemReady As SqlDbType = SqlDbType.Bit

    Public Const FieldNameOrderItemIsProduced As String = "OrderItemIsProduced"
    Public Const FieldTypeOrderItemIsProduced As SqlDbType = SqlDbType.Bit

    Public Const FieldNameOrdersDetailMinBBD As String = "OrdersDetailMinBBD"
    Public Const FieldTypeOrdersDetailMinBBD As SqlDbType = SqlDbType.DateTime

    Public Const FieldNameOrdersDetailMaxBBD As String = "OrdersDetailMaxBBD"
    Public Const FieldTypeOrdersDetailMaxBBD As SqlDbType = SqlDbType.DateTime

    ''' <summary>
    ''' BatchNo and LockMachine are the only NVarChar (Unicode) text columns; the other text columns
    ''' are VarChar. The parameters in both insert methods follow that same split.
    ''' </summary>
    Public Const FieldNameOrdersDetailBatchNo As String = "OrdersDetailBatchNo"
    Public Const FieldTypeOrdersDetailBatchNo As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameOrdersDetailLock As String = "OrdersDetailLock"
    Public Const FieldTypeOrdersDetailLock As SqlDbType = SqlDbType.Bit

    Public Const FieldNameOrdersDetailLockDate As String = "OrdersDetailLockDate"
    Public Const FieldTypeOrdersDetailLockDate As SqlDbType = SqlDbType.DateTime

    Public Const FieldNameOrdersDetailLockMachine As String = "OrdersDetailLockMachine"
    Public Const FieldTypeOrdersDetailLockMachine As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameOrdersDetailLevelUpdated As String = "OrdersDetailLevelUpdated"
    Public Const FieldTypeOrdersDetailLevelUpdated As SqlDbType = SqlDbType.Bit

    Public Const FieldNameOrdersDetailCartonCount As String = "OrdersDetailCartonCount"
    Public Const FieldTypeOrdersDetailCartonCount As SqlDbType = SqlDbType.Int

    Public Const FieldNameOrdersDetailCartonPicked As String = "OrdersDetailCartonPicked"
    Public Const FieldTypeOrdersDetailCartonPicked As SqlDbType = SqlDbType.Int

    Public Const FieldNameOrdersDetailOnlineLineID As String = "OrdersDetailOnlineLineID"
    Public Const FieldTypeOrdersDetailOnlineLineID As SqlDbType = SqlDbType.BigInt

#End Region

#Region "OrdersDetails Table Insert Query"

#Region "DataReader-based Insert Method"

    ''' <summary>
    ''' Inserts one OrdersDetails row from explicit arguments and returns nothing, so a caller that
    ''' needs a generated key must read it some other way. The connection must already be open,
    ''' because ExecuteNonQuery is called on it directly. The method neither opens nor closes it,
    ''' and it starts no transaction of its own. Nullable arguments without a value become SQL NULL,
    ''' and String arguments that are checked for Nothing do the same. Arguments declared as plain
    ''' Integer, Decimal or Boolean are always sent with their value.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal intOrderID As Integer, ByVal intProductID As Integer, ByVal strOrderItemType As String, ByVal decItemUnitPrice As Decimal, ByVal decItemQuantity As Nullable(Of Decimal), ByVal decOrderItemWeight As Nullable(Of Decimal), ByVal decOrderItemQuantity As Nullable(Of Decimal), ByVal blnProductPick As Boolean, ByVal strPriceChangeReason As String, ByVal blnOrderItemWeightBased As Boolean, ByVal blnInPickingList As Boolean, ByVal strOrderItemNote As String, ByVal intOrderDetailsID As Nullable(Of Integer), ByVal strOrderItemPickInfo As String, ByVal decOrderItemCost As Nullable(Of Decimal), ByVal strOrderItemStatusCode As String, ByVal blnOrderItemReady As Nullable(Of Boolean), ByVal blnOrderItemIsProduced As Nullable(Of Boolean), ByVal dtOrdersDetailMinBBD As Nullable(Of Date), ByVal dtOrdersDetailMaxBBD As Nullable(Of Date), ByVal strOrdersDetailBatchNo As String, ByVal blnOrdersDetailLock As Nullable(Of Boolean), ByVal dtOrdersDetailLockDate As Nullable(Of Date), ByVal strOrdersDetailLockMachine As String, ByVal blnOrdersDetailLevelUpdated As Nullable(Of Boolean), ByVal intOrdersDetailCartonCount As Nullable(Of Integer), ByVal intOrdersDetailCartonPicked As Nullable(Of Integer), ByVal lngOrdersDetailOnlineLineID As Nullable(Of Long))
        Try

            ' The column list and the VALUES list must stay in the same order, one parameter per
            ' column, with 28 of each. SqlClient binds parameters by name, so the order in which
            ' they are added below does not have to match this text, but every @name used here
            ' must be added exactly once.
            Const strSQL As String = "INSERT INTO [OrdersDetails] ([OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID]) VALUES (@OrderID, @ProductID, @OrderItemType, @ItemUnitPrice, @ItemQuantity, @OrderItemWeight, @OrderItemQuantity, @ProductPick, @PriceChangeReason, @OrderItemWeightBased, @InPickingList, @OrderItemNote, @OrderDetailsID, @OrderItemPickInfo, @OrderItemCost, @OrderItemStatusCode, @OrderItemReady, @OrderItemIsProduced, @OrdersDetailMinBBD, @OrdersDetailMaxBBD, @OrdersDetailBatchNo, @OrdersDetailLock, @OrdersDetailLockDate, @OrdersDetailLockMachine, @OrdersDetailLevelUpdated, @OrdersDetailCartonCount, @OrdersDetailCartonPicked, @OrdersDetailOnlineLineID)"

            ' Using disposes only the command when the block ends. The connection belongs to the
            ' caller and is still open afterwards, ready for further inserts on it.
            Using cmCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' Gives the statement 15 seconds before SqlClient cancels it. A timeout surfaces
                ' as a SqlException, which the general Catch below wraps like any other error.
                cmCommand.CommandTimeout = 15

                'add parameters and set values
                cmCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID

                cmCommand.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID

                ' OrderItemType, PriceChangeReason and OrderItemNote are assigned without the
                ' Nothing check that OrderItemPickInfo, OrderItemStatusCode, OrdersDetailBatchNo
                ' and OrdersDetailLockMachine get further down. Because of this, these three get
                ' no conversion from Nothing to DBNull and need an actual string from the caller.
                cmCommand.Parameters.Add("@OrderItemType", SqlDbType.VarChar).Value = strOrderItemType

                ' A plain Decimal argument is always sent as a value, so the unit price can never
                ' be NULL when it comes through this method.
                cmCommand.Parameters.Add("@ItemUnitPrice", SqlDbType.Money).Value = decItemUnitPrice

                ' Each nullable argument follows the same pattern. When HasValue is False,
                ' DBNull.Value is stored so the column receives NULL. Otherwise the boxed
                ' underlying value is stored. For example, passing Nothing gives @ItemQuantity =
                ' DBNull and a NULL column, while passing 2.5 stores 2.5.
                If Not decItemQuantity.HasValue Then
                    cmCommand.Parameters.Add("@ItemQuantity", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@ItemQuantity", SqlDbType.Decimal).Value = decItemQuantity
                End If

                If Not decOrderItemWeight.HasValue Then
                    cmCommand.Parameters.Add("@OrderItemWeight", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrderItemWeight", SqlDbType.Decimal).Value = decOrderItemWeight
                End If

                If Not decOrderItemQuantity.HasValue Then
                    cmCommand.Parameters.Add("@OrderItemQuantity", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrderItemQuantity", SqlDbType.Decimal).Value = decOrderItemQuantity
                End If

                cmCommand.Parameters.Add("@ProductPick", SqlDbType.Bit).Value = blnProductPick

                cmCommand.Parameters.Add("@PriceChangeReason", SqlDbType.VarChar).Value = strPriceChangeReason

                cmCommand.Parameters.Add("@OrderItemWeightBased", SqlDbType.Bit).Value = blnOrderItemWeightBased

                cmCommand.Parameters.Add("@InPickingList", SqlDbType.Bit).Value = blnInPickingList

                cmCommand.Parameters.Add("@OrderItemNote", SqlDbType.VarChar).Value = strOrderItemNote

                ' OrderDetailsID is optional here. When it has no value, NULL is sent for it and
                ' the row is still inserted.
                If Not intOrderDetailsID.HasValue Then
                    cmCommand.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = intOrderDetailsID
                End If

                ' Reference-type strings are tested with Is Nothing rather than HasValue. Only
                ' Nothing maps to DBNull; an empty string "" is sent as an empty VarChar value,
                ' not as NULL.
                If strOrderItemPickInfo Is Nothing Then
                    cmCommand.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = strOrderItemPickInfo
                End If

                If Not decOrderItemCost.HasValue Then
                    cmCommand.Parameters.Add("@OrderItemCost", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrderItemCost", SqlDbType.Decimal).Value = decOrderItemCost
                End If

                If strOrderItemStatusCode Is Nothing Then
                    cmCommand.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = strOrderItemStatusCode
                End If

                ' OrderItemReady and OrderItemIsProduced are Nullable(Of Boolean), so these bit
                ' columns allow three states: 1, 0 or NULL. By contrast, ProductPick,
                ' OrderItemWeightBased and InPickingList above are always 1 or 0.
                If Not blnOrderItemReady.HasValue Then
                    cmCommand.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = blnOrderItemReady
                End If

                If Not blnOrderItemIsProduced.HasValue Then
                    cmCommand.Parameters.Add("@OrderItemIsProduced", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrderItemIsProduced", SqlDbType.Bit).Value = blnOrderItemIsProduced
                End If

                ' Dates are sent as SqlDbType.DateTime. That type only covers 1753 through 9999,
                ' so an earlier Date value, such as an uninitialised Date.MinValue, fails when the
                ' command runs rather than being stored.
                If Not dtOrdersDetailMinBBD.HasValue Then
                    cmCommand.Parameters.Add("@OrdersDetailMinBBD", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrdersDetailMinBBD", SqlDbType.DateTime).Value = dtOrdersDetailMinBBD
                End If

                If Not dtOrdersDetailMaxBBD.HasValue Then
                    cmCommand.Parameters.Add("@OrdersDetailMaxBBD", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrdersDetailMaxBBD", SqlDbType.DateTime).Value = dtOrdersDetailMaxBBD
                End If

                ' OrdersDetailBatchNo and OrdersDetailLockMachine use NVarChar to match their
                ' columns' Unicode type.
                If strOrdersDetailBatchNo Is Nothing Then
                    cmCommand.Parameters.Add("@OrdersDetailBatchNo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrdersDetailBatchNo", SqlDbType.NVarChar).Value = strOrdersDetailBatchNo
                End If

                If Not blnOrdersDetailLock.HasValue Then
                    cmCommand.Parameters.Add("@OrdersDetailLock", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrdersDetailLock", SqlDbType.Bit).Value = blnOrdersDetailLock
                End If

                If Not dtOrdersDetailLockDate.HasValue Then
                    cmCommand.Parameters.Add("@OrdersDetailLockDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrdersDetailLockDate", SqlDbType.DateTime).Value = dtOrdersDetailLockDate
                End If

                If strOrdersDetailLockMachine Is Nothing Then
                    cmCommand.Parameters.Add("@OrdersDetailLockMachine", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrdersDetailLockMachine", SqlDbType.NVarChar).Value = strOrdersDetailLockMachine
                End If

                If Not blnOrdersDetailLevelUpdated.HasValue Then
                    cmCommand.Parameters.Add("@OrdersDetailLevelUpdated", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrdersDetailLevelUpdated", SqlDbType.Bit).Value = blnOrdersDetailLevelUpdated
                End If

                If Not intOrdersDetailCartonCount.HasValue Then
                    cmCommand.Parameters.Add("@OrdersDetailCartonCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrdersDetailCartonCount", SqlDbType.Int).Value = intOrdersDetailCartonCount
                End If

                If Not intOrdersDetailCartonPicked.HasValue Then
                    cmCommand.Parameters.Add("@OrdersDetailCartonPicked", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrdersDetailCartonPicked", SqlDbType.Int).Value = intOrdersDetailCartonPicked
                End If

                ' OrdersDetailOnlineLineID is the only BigInt column, taken from a Nullable(Of
                ' Long).
                If Not lngOrdersDetailOnlineLineID.HasValue Then
                    cmCommand.Parameters.Add("@OrdersDetailOnlineLineID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrdersDetailOnlineLineID", SqlDbType.BigInt).Value = lngOrdersDetailOnlineLineID
                End If

                'run insert SQL
                cmCommand.ExecuteNonQuery()

            End Using

        Catch eX As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it does not get wrapped as an
            ' application error. This Catch must stay before the general Exception Catch, because
            ' the first matching Catch wins.
            Throw

        Catch eX As Exception
            ' The message adds the method and table name in front of the original message, and the
            ' original exception is kept as InnerException so callers can still see the
            ' SqlException details, such as a constraint violation.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Insert: Error inserting record to table ""OrdersDetails"": " & eX.Message, eX)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one OrdersDetails row whose values all come from drRow, looked up by column name.
    ''' This runs the same INSERT with the same parameter types as Insert, on a connection that must
    ''' already be open and that the caller keeps.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDbOrdersDetails.clsRalbetoDrOrdersDetails)
        Try

            ' The statement text matches Insert's exactly, column for column, so any change to the
            ' column list has to be made in both places.
            Const strSQL As String = "INSERT INTO [OrdersDetails] ([OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID]) VALUES (@OrderID, @ProductID, @OrderItemType, @ItemUnitPrice, @ItemQuantity, @OrderItemWeight, @OrderItemQuantity, @ProductPick, @PriceChangeReason, @OrderItemWeightBased, @InPickingList, @OrderItemNote, @OrderDetailsID, @OrderItemPickInfo, @OrderItemCost, @OrderItemStatusCode, @OrderItemReady, @OrderItemIsProduced, @OrdersDetailMinBBD, @OrdersDetailMaxBBD, @OrdersDetailBatchNo, @OrdersDetailLock, @OrdersDetailLockDate, @OrdersDetailLockMachine, @OrdersDetailLevelUpdated, @OrdersDetailCartonCount, @OrdersDetailCartonPicked, @OrdersDetailOnlineLineID)"

            Using cmCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' This uses the same 15-second limit as Insert.
                cmCommand.CommandTimeout = 15

                'add parameters and set values
                cmCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrderID)

                ' Each value is assigned just as Item returns it, with no HasValue or Nothing
                ' tests, so whatever the row holds for that name, including DBNull, goes straight
                ' into the parameter.
                cmCommand.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameProductID)

                cmCommand.Parameters.Add("@OrderItemType", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrderItemType)

                cmCommand.Parameters.Add("@ItemUnitPrice", SqlDbType.Money).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameItemUnitPrice)

                ' Unlike Insert, this method applies no Nothing-to-NULL handling of its own.
                ' Whether a column ends up NULL depends only on what drRow.Item yields for it.
                cmCommand.Parameters.Add("@ItemQuantity", SqlDbType.Decimal).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameItemQuantity)

                cmCommand.Parameters.Add("@OrderItemWeight", SqlDbType.Decimal).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrderItemWeight)

                cmCommand.Parameters.Add("@OrderItemQuantity", SqlDbType.Decimal).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrderItemQuantity)

                cmCommand.Parameters.Add("@ProductPick", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameProductPick)

                cmCommand.Parameters.Add("@PriceChangeReason", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNamePriceChangeReason)

                cmCommand.Parameters.Add("@OrderItemWeightBased", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrderItemWeightBased)

                cmCommand.Parameters.Add("@InPickingList", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameInPickingList)

                cmCommand.Parameters.Add("@OrderItemNote", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrderItemNote)

                ' OrderDetailsID is read from the row and written like every other column, so the
                ' row's own value for it is what gets stored.
                cmCommand.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrderDetailsID)

                cmCommand.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrderItemPickInfo)

                cmCommand.Parameters.Add("@OrderItemCost", SqlDbType.Decimal).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrderItemCost)

                cmCommand.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrderItemStatusCode)

                cmCommand.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrderItemReady)

                cmCommand.Parameters.Add("@OrderItemIsProduced", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrderItemIsProduced)

                cmCommand.Parameters.Add("@OrdersDetailMinBBD", SqlDbType.DateTime).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrdersDetailMinBBD)

                cmCommand.Parameters.Add("@OrdersDetailMaxBBD", SqlDbType.DateTime).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrdersDetailMaxBBD)

                cmCommand.Parameters.Add("@OrdersDetailBatchNo", SqlDbType.NVarChar).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrdersDetailBatchNo)

                cmCommand.Parameters.Add("@OrdersDetailLock", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrdersDetailLock)

                cmCommand.Parameters.Add("@OrdersDetailLockDate", SqlDbType.DateTime).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrdersDetailLockDate)

                cmCommand.Parameters.Add("@OrdersDetailLockMachine", SqlDbType.NVarChar).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrdersDetailLockMachine)

                cmCommand.Parameters.Add("@OrdersDetailLevelUpdated", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrdersDetailLevelUpdated)

                cmCommand.Parameters.Add("@OrdersDetailCartonCount", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrdersDetailCartonCount)

                cmCommand.Parameters.Add("@OrdersDetailCartonPicked", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrdersDetailCartonPicked)

                ' This is the last of the 28 parameters, one for each name in the VALUES list. A
                ' new column needs a new constant pair, a new entry in the SQL text, and a
                ' matching parameter here and in Insert.
                cmCommand.Parameters.Add("@OrdersDetailOnlineLineID", SqlDbType.BigInt).Value = drRow.Item(clsRalbetoDbOrdersDetails.FieldNameOrdersDetailOnlineLineID)


                'run insert SQL
                cmCommand.ExecuteNonQuery()

            End Using

        Catch eX As Threading.ThreadAbortException
            ' As in Insert, a thread abort goes through without being wrapped, and this Catch's
            ' position before the general one is what makes that happen.
            Throw

        Catch eX As Exception
            ' Failures are wrapped in an ApplicationException with the same message text as in
            ' Insert, and the original exception is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Insert: Error inserting record to table ""OrdersDetails"": " & eX.Message, eX)
        End Try
    End Sub

#End Region

#End Region


End Class
