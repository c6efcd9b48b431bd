' Writes and reads rows of the OrdersDetails table, where a row is found by the pair OrderID and
' ProductID. Three Update overloads send an UPDATE keyed on that pair. One takes every column as
' an argument, one copies every column out of a typed row, and one builds its SET list from
' whatever parameters the caller passes. Three read functions select all columns into a typed
' table and return its first row or Nothing; two of them filter by caller parameters, using
' equality or, for string values in the LIKE variant, LIKE. Updates run on the caller's connection
' and transaction, reads run with no transaction, and every method rethrows failures as
' ApplicationException except thread aborts.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.Threading
#End Region

Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

    ' *************************************************************************************************************************************
    ' Update: Update a record in the "OrdersDetails" table in the database
    ' *************************************************************************************************************************************
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, intOrderID As Int32,
                             intProductID As Int32, strOrderItemType As String, decItemUnitPrice As Decimal,
                             decItemQuantity As Nullable(Of Decimal), decOrderItemWeight As Nullable(Of Decimal),
                             decOrderItemQuantity As Nullable(Of Decimal), blnProductPick As Boolean,
                             strPriceChangeReason As String, blnOrderItemWeightBased As Boolean, blnInPickingList As Boolean,
                             strOrderItemNote As String, intOrderDetailsID As Nullable(Of Integer),
                             strOrderItemPickInfo As String, decOrderItemCost As Nullable(Of Decimal),
                             strOrderItemStatusCode As String, blnOrderItemReady As Nullable(Of Boolean),
                             blnOrderItemIsProduced As Nullable(Of Boolean), dtOrdersDetailMinBBD As Nullable(Of Date),
                             dtOrdersDetailMaxBBD As Nullable(Of Date), strOrdersDetailBatchNo As String,
                             blnOrdersDetailLock As Nullable(Of Boolean), dtOrdersDetailLockDate As Nullable(Of Date),
                             strOrdersDetailLockMachine As String, blnOrdersDetailLevelUpdated As Nullable(Of Boolean),
                             intOrdersDetailCartonCount As Nullable(Of Integer), intOrdersDetailCartonPicked As Nullable(Of Integer),
                             lngOrdersDetailOnlineLineID As Nullable(Of Long))
        ' Writes every non-key column of one OrdersDetails row from separate arguments, while
        ' OrderID and ProductID only pick the row in the WHERE clause and are never changed. There
        ' is no way to leave a column as it was: each value passed, or NULL for a missing one,
        ' overwrites the stored value. The affected-row count is not read, so a pair that matches
        ' no row finishes without error. The caller owns the open connection and the transaction,
        ' and commits or rolls back outside this method.
        Dim strSql As String

        ' Any failure while building or running the command is rethrown as an ApplicationException
        ' with the table name and the original as inner exception. ThreadAbortException is caught
        ' first and rethrown as is; if the general handler came first it would wrap the abort in a
        ' different type.
        Try
            ' Update the database
            strSql = "UPDATE [OrdersDetails] SET " _
                   & "[OrderItemType] = @OrderItemType, " _
                   & "[ItemUnitPrice] = @ItemUnitPrice, " _
                   & "[ItemQuantity] = @ItemQuantity, " _
                   & "[OrderItemWeight] = @OrderItemWeight, " _
                   & "[OrderItemQuantity] = @OrderItemQuantity, " _
                   & "[ProductPick] = @ProductPick, " _
                   & "[PriceChangeReason] = @PriceChangeReason, " _
                   & "[OrderItemWeightBased] = @OrderItemWeightBased, " _
                   & "[InPickingList] = @InPickingList, " _
                   & "[OrderItemNote] = @OrderItemNote, " _
                   & "[OrderDetailsID] = @OrderDetailsID, " _
                   & "[OrderItemPickInfo] = @OrderItemPickInfo, " _
                   & "[OrderItemCost] = @OrderItemCost, " _
                   & "[OrderItemStatusCode] = @OrderItemStatusCode, " _
                   & "[OrderItemReady] = @OrderItemReady, " _
                   & "[OrderItemIsProduced] = @OrderItemIsProduced, " _
                   & "[OrdersDetailMinBBD] = @OrdersDetailMinBBD, " _
                   & "[OrdersDetailMaxBBD] = @OrdersDetailMaxBBD, " _
                   & "[OrdersDetailBatchNo] = @OrdersDetailBatchNo, " _
                   & "[OrdersDetailLock] = @OrdersDetailLock, " _
                   & "[OrdersDetailLockDate] = @OrdersDetailLockDate, " _
                   & "[OrdersDetailLockMachine] = @OrdersDetailLockMachine, " _
                   & "[OrdersDetailLevelUpdated] = @OrdersDetailLevelUpdated, " _
                   & "[OrdersDetailCartonCount] = @OrdersDetailCartonCount, " _
                   & "[OrdersDetailCartonPicked] = @OrdersDetailCartonPicked, " _
                   & "[OrdersDetailOnlineLineID] = @OrdersDetailOnlineLineID " _
                   & "WHERE [OrderID] = @OrderID " _
                   & "AND [ProductID] = @ProductID"
            ' The transaction must be passed because SqlClient refuses to execute a command on a
            ' connection with a pending transaction unless the command is enlisted in that
            ' transaction.
            Using scCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' Database commands normally have a time out of 15 seconds
                scCommand.CommandTimeout = 15

                ' Set parameter values
                scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                scCommand.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                scCommand.Parameters.Add("@OrderItemType", SqlDbType.VarChar).Value = strOrderItemType
                ' SqlDbType.Money is SQL Server's fixed-point type with four decimal places,
                ' unlike the Decimal parameters used for the quantities and the cost.
                scCommand.Parameters.Add("@ItemUnitPrice", SqlDbType.Money).Value = decItemUnitPrice
                ' Each nullable argument follows this pattern: with no value, the parameter gets
                ' DBNull.Value, which SqlClient sends as SQL NULL, because a Value of Nothing is
                ' not sent at all. For example, decItemQuantity = Nothing stores NULL in
                ' ItemQuantity, and 2.5 stores 2.5.
                If Not decItemQuantity.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@ItemQuantity", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    ' No precision or scale is set on the parameter, so SqlClient derives them
                    ' from the Decimal value passed.
                    scCommand.Parameters.Add("@ItemQuantity", SqlDbType.Decimal).Value = decItemQuantity.Value
                End If
                If Not decOrderItemWeight.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrderItemWeight", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    ' ItemQuantity, OrderItemWeight and OrderItemQuantity are three independent
                    ' nullable arguments; none is computed from another here.
                    scCommand.Parameters.Add("@OrderItemWeight", SqlDbType.Decimal).Value = decOrderItemWeight.Value
                End If
                If Not decOrderItemQuantity.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrderItemQuantity", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderItemQuantity", SqlDbType.Decimal).Value = decOrderItemQuantity.Value
                End If
                ' A plain Boolean in a Bit parameter is stored as 1 for True and 0 for False.
                scCommand.Parameters.Add("@ProductPick", SqlDbType.Bit).Value = blnProductPick
                scCommand.Parameters.Add("@PriceChangeReason", SqlDbType.VarChar).Value = strPriceChangeReason
                scCommand.Parameters.Add("@OrderItemWeightBased", SqlDbType.Bit).Value = blnOrderItemWeightBased
                scCommand.Parameters.Add("@InPickingList", SqlDbType.Bit).Value = blnInPickingList
                scCommand.Parameters.Add("@OrderItemNote", SqlDbType.VarChar).Value = strOrderItemNote
                ' OrderDetailsID is written like any other column, so passing Nothing clears it to
                ' NULL on the matched row.
                If Not intOrderDetailsID.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = intOrderDetailsID.Value
                End If
                ' Strings are tested with Is Nothing only; an empty string is not Nothing, so it
                ' is stored as an empty string rather than NULL.
                If strOrderItemPickInfo Is Nothing Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = strOrderItemPickInfo
                End If
                ' The cost goes out as Decimal, not as the Money type used for the unit price.
                If Not decOrderItemCost.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrderItemCost", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderItemCost", SqlDbType.Decimal).Value = decOrderItemCost.Value
                End If
                If strOrderItemStatusCode Is Nothing Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = strOrderItemStatusCode
                End If
                ' Nullable Booleans can store NULL, unlike ProductPick, OrderItemWeightBased and
                ' InPickingList above, which always store 0 or 1.
                If Not blnOrderItemReady.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = blnOrderItemReady.Value
                End If
                If Not blnOrderItemIsProduced.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrderItemIsProduced", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderItemIsProduced", SqlDbType.Bit).Value = blnOrderItemIsProduced.Value
                End If
                ' DateTime in SQL Server starts far later than Date.MinValue, so an uninitialised
                ' Date passed here fails when the command is sent and surfaces as the wrapped
                ' ApplicationException.
                If Not dtOrdersDetailMinBBD.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrdersDetailMinBBD", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrdersDetailMinBBD", SqlDbType.DateTime).Value = dtOrdersDetailMinBBD.Value
                End If
                If Not dtOrdersDetailMaxBBD.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrdersDetailMaxBBD", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrdersDetailMaxBBD", SqlDbType.DateTime).Value = dtOrdersDetailMaxBBD.Value
                End If
                ' Batch number and lock machine are sent as NVarChar and so keep Unicode text,
                ' while the VarChar parameters are sent as non-Unicode strings.
                If strOrdersDetailBatchNo Is Nothing Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrdersDetailBatchNo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrdersDetailBatchNo", SqlDbType.NVarChar).Value = strOrdersDetailBatchNo
                End If
                ' The lock flag, lock date and lock machine are separate arguments; nothing here
                ' checks that they agree, so the caller passes them as a consistent set.
                If Not blnOrdersDetailLock.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrdersDetailLock", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrdersDetailLock", SqlDbType.Bit).Value = blnOrdersDetailLock.Value
                End If
                If Not dtOrdersDetailLockDate.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrdersDetailLockDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrdersDetailLockDate", SqlDbType.DateTime).Value = dtOrdersDetailLockDate.Value
                End If
                If strOrdersDetailLockMachine Is Nothing Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrdersDetailLockMachine", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrdersDetailLockMachine", SqlDbType.NVarChar).Value = strOrdersDetailLockMachine
                End If
                If Not blnOrdersDetailLevelUpdated.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrdersDetailLevelUpdated", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrdersDetailLevelUpdated", SqlDbType.Bit).Value = blnOrdersDetailLevelUpdated.Value
                End If
                ' Carton count and cartons picked are written independently; no relation between
                ' them is checked here.
                If Not intOrdersDetailCartonCount.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrdersDetailCartonCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrdersDetailCartonCount", SqlDbType.Int).Value = intOrdersDetailCartonCount.Value
                End If
                If Not intOrdersDetailCartonPicked.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrdersDetailCartonPicked", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrdersDetailCartonPicked", SqlDbType.Int).Value = intOrdersDetailCartonPicked.Value
                End If
                ' The online line ID is a Long, hence BigInt rather than Int.
                If Not lngOrdersDetailOnlineLineID.HasValue Then
                    ' Set parameter to DBNull value
                    scCommand.Parameters.Add("@OrdersDetailOnlineLineID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrdersDetailOnlineLineID", SqlDbType.BigInt).Value = lngOrdersDetailOnlineLineID.Value
                End If

                ' Execute the command
                scCommand.ExecuteNonQuery()
            End Using
        Catch expException As ThreadAbortException
            ' Pass thread aborts on unchanged
            Throw
        Catch expException As Exception
            ' Some error occured. Pass back to calling routine
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: Error updating record in table ""OrdersDetails"": " _
                                         & expException.Message, expException)
        End Try
    End Sub


    ' *************************************************************************************************************************************
    ' Update: Update a record in the "OrdersDetails" table in the database
    ' *************************************************************************************************************************************
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDrOrdersDetails)
        ' Same UPDATE as the overload above, but every value, including the key pair for the WHERE
        ' clause, is read from a typed row by its column-name constant. The key is read from the
        ' row's current values, so if the caller changed OrderID or ProductID in the row, the
        ' statement targets the new pair.
        Dim strSql As String

        Try
            ' Update the database
            strSql = "UPDATE [OrdersDetails] SET " _
                   & "[OrderItemType] = @OrderItemType, " _
                   & "[ItemUnitPrice] = @ItemUnitPrice, " _
                   & "[ItemQuantity] = @ItemQuantity, " _
                   & "[OrderItemWeight] = @OrderItemWeight, " _
                   & "[OrderItemQuantity] = @OrderItemQuantity, " _
                   & "[ProductPick] = @ProductPick, " _
                   & "[PriceChangeReason] = @PriceChangeReason, " _
                   & "[OrderItemWeightBased] = @OrderItemWeightBased, " _
                   & "[InPickingList] = @InPickingList, " _
                   & "[OrderItemNote] = @OrderItemNote, " _
                   & "[OrderDetailsID] = @OrderDetailsID, " _
                   & "[OrderItemPickInfo] = @OrderItemPickInfo, " _
                   & "[OrderItemCost] = @OrderItemCost, " _
                   & "[OrderItemStatusCode] = @OrderItemStatusCode, " _
                   & "[OrderItemReady] = @OrderItemReady, " _
                   & "[OrderItemIsProduced] = @OrderItemIsProduced, " _
                   & "[OrdersDetailMinBBD] = @OrdersDetailMinBBD, " _
                   & "[OrdersDetailMaxBBD] = @OrdersDetailMaxBBD, " _
                   & "[OrdersDetailBatchNo] = @OrdersDetailBatchNo, " _
                   & "[OrdersDetailLock] = @OrdersDetailLock, " _
                   & "[OrdersDetailLockDate] = @OrdersDetailLockDate, " _
                   & "[OrdersDetailLockMachine] = @OrdersDetailLockMachine, " _
                   & "[OrdersDetailLevelUpdated] = @OrdersDetailLevelUpdated, " _
                   & "[OrdersDetailCartonCount] = @OrdersDetailCartonCount, " _
                   & "[OrdersDetailCartonPicked] = @OrdersDetailCartonPicked, " _
                   & "[OrdersDetailOnlineLineID] = @OrdersDetailOnlineLineID " _
                   & "WHERE [OrderID] = @OrderID " _
                   & "AND [ProductID] = @ProductID"
            ' Runs inside the caller's transaction, so this write commits or rolls back together
            ' with the rest of the caller's work.
            Using scCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' Database commands normally have a time out of 15 seconds
                scCommand.CommandTimeout = 15

                ' Set parameter values
                scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                ' OrderID and ProductID appear only in the WHERE clause, so this overload also
                ' never changes a row's key.
                scCommand.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow.Item(FieldNameProductID)
                scCommand.Parameters.Add("@OrderItemType", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderItemType)
                ' Each column value is passed as the object the row holds; if it cannot convert to
                ' the parameter's SqlDbType, execution fails and the error is wrapped below.
                scCommand.Parameters.Add("@ItemUnitPrice", SqlDbType.Money).Value = drRow.Item(FieldNameItemUnitPrice)
                ' DataRow.Item returns DBNull.Value for a null column, so no HasValue checks are
                ' needed: a null in the row becomes NULL in the table.
                scCommand.Parameters.Add("@ItemQuantity", SqlDbType.Decimal).Value = drRow.Item(FieldNameItemQuantity)
                scCommand.Parameters.Add("@OrderItemWeight", SqlDbType.Decimal).Value = drRow.Item(FieldNameOrderItemWeight)
                scCommand.Parameters.Add("@OrderItemQuantity", SqlDbType.Decimal).Value = drRow.Item(FieldNameOrderItemQuantity)
                scCommand.Parameters.Add("@ProductPick", SqlDbType.Bit).Value = drRow.Item(FieldNameProductPick)
                scCommand.Parameters.Add("@PriceChangeReason", SqlDbType.VarChar).Value = drRow.Item(FieldNamePriceChangeReason)
                scCommand.Parameters.Add("@OrderItemWeightBased", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderItemWeightBased)
                scCommand.Parameters.Add("@InPickingList", SqlDbType.Bit).Value = drRow.Item(FieldNameInPickingList)
                scCommand.Parameters.Add("@OrderItemNote", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderItemNote)
                ' Whatever OrderDetailsID the row holds overwrites the stored column, NULL
                ' included.
                scCommand.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderDetailsID)
                scCommand.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderItemPickInfo)
                scCommand.Parameters.Add("@OrderItemCost", SqlDbType.Decimal).Value = drRow.Item(FieldNameOrderItemCost)
                scCommand.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderItemStatusCode)
                scCommand.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderItemReady)
                scCommand.Parameters.Add("@OrderItemIsProduced", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderItemIsProduced)
                scCommand.Parameters.Add("@OrdersDetailMinBBD", SqlDbType.DateTime).Value = drRow.Item(FieldNameOrdersDetailMinBBD)
                scCommand.Parameters.Add("@OrdersDetailMaxBBD", SqlDbType.DateTime).Value = drRow.Item(FieldNameOrdersDetailMaxBBD)
                scCommand.Parameters.Add("@OrdersDetailBatchNo", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOrdersDetailBatchNo)
                scCommand.Parameters.Add("@OrdersDetailLock", SqlDbType.Bit).Value = drRow.Item(FieldNameOrdersDetailLock)
                scCommand.Parameters.Add("@OrdersDetailLockDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameOrdersDetailLockDate)
                scCommand.Parameters.Add("@OrdersDetailLockMachine", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOrdersDetailLockMachine)
                scCommand.Parameters.Add("@OrdersDetailLevelUpdated", SqlDbType.Bit).Value = drRow.Item(FieldNameOrdersDetailLevelUpdated)
                scCommand.Parameters.Add("@OrdersDetailCartonCount", SqlDbType.Int).Value = drRow.Item(FieldNameOrdersDetailCartonCount)
                scCommand.Parameters.Add("@OrdersDetailCartonPicked", SqlDbType.Int).Value = drRow.Item(FieldNameOrdersDetailCartonPicked)
                scCommand.Parameters.Add("@OrdersDetailOnlineLineID", SqlDbType.BigInt).Value = drRow.Item(FieldNameOrdersDetailOnlineLineID)

                ' Execute the command
                scCommand.ExecuteNonQuery()
            End Using
        Catch expException As ThreadAbortException
            ' Pass thread aborts on unchanged
            Throw
        Catch expException As Exception
            ' Some error occured. Pass back to calling routine
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: Error updating record in table ""OrdersDetails"": " _
                                         & expException.Message, expException)
        End Try
    End Sub


    ' *************************************************************************************************************************************
    ' Update: Update records in the "OrdersDetails" table in the database
    ' *************************************************************************************************************************************
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, intOrderID As Int32,
                             intProductID As Int32, ParamArray aspParams() As SqlParameter)
        ' Partial update: only the columns named by the caller's parameters are set, each
        ' parameter name doubling as its column name, while OrderID and ProductID choose the row.
        ' For example, parameters @OrderItemNote and @InPickingList produce UPDATE [OrdersDetails]
        ' SET [OrderItemNote] = @OrderItemNote, [InPickingList] = @InPickingList WHERE [OrderID] =
        ' @OrderID AND [ProductID] = @ProductID.
        Dim strSql As String
        ' Holds one "column = parameter" fragment per caller parameter, in the order the
        ' parameters were passed.
        Dim aSetClauseCols As New List(Of String)

        Try
            ' At least one parameter is needed: with none, the SET list is empty, and the server
            ' rejects the statement, which surfaces as the ApplicationException below.
            For Each spParam As SqlParameter In aspParams
                ' The name check runs before any SQL is built, so a bad name stops the call
                ' without touching the database; the exception thrown here is itself caught and
                ' wrapped by the general handler.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes the leading @, so @ProductPick becomes [ProductPick]. The name
                ' goes into the SQL text itself, so it must match an OrdersDetails column exactly.
                aSetClauseCols.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Update the database
            strSql = "UPDATE [OrdersDetails] SET " & String.Join(", ", aSetClauseCols.ToArray()) _
                & " WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"
            ' The caller's SqlParameter objects are added to this command's collection; ADO.NET
            ' allows a parameter in only one collection, so each call needs parameters not already
            ' attached to another command.
            Using scCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' Database commands normally have a time out of 15 seconds
                scCommand.CommandTimeout = 15

                ' Set parameter values
                scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                scCommand.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID

                ' Add set clause parameter values
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the command
                scCommand.ExecuteNonQuery()
            End Using
        Catch expException As ThreadAbortException
            ' Pass thread aborts on unchanged
            Throw
        Catch expException As Exception
            ' Some error occured. Pass back to calling routine
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: Error updating record in table ""OrdersDetails"": " _
                                         & expException.Message, expException)
        End Try
    End Sub


    ' *************************************************************************************************************************************
    ' GetDataRow: Get a single record from the "OrdersDetails" table in the database
    ' *************************************************************************************************************************************
    Friend Shared Function GetDataRow(scConnection As SqlConnection) As clsRalbetoDrOrdersDetails
        ' Returns the first row of an unfiltered SELECT of every column, or Nothing when the table
        ' is empty. The result starts as Nothing, so an empty result falls through to that value.
        ' There is no ORDER BY, so which row comes first is up to the server.
        GetDataRow = Nothing

        Try
            Dim strSqlCmd As String
            ' The same column list is used by all three read functions, so the typed row they
            ' return has the same columns filled in each case.
            strSqlCmd = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], " _
                      & "[OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], " _
                      & "[OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], " _
                      & "[OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], " _
                      & "[OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " _
                      & "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"
            ' No transaction is given, so this read needs a connection with no pending
            ' transaction; SqlClient refuses to run a command without its transaction on such a
            ' connection.
            Using scCommand As New SqlCommand(strSqlCmd, scConnection)
                ' Database commands normally have a time out of 15 seconds
                scCommand.CommandTimeout = 15
                ' Fill opens the connection if it is closed and closes it again afterwards, so
                ' this read also works when the caller has not opened the connection.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Every row the query returns is loaded into this table, although only the
                    ' first is kept.
                    Using dt As New clsRalbetoDtOrdersDetails()
                        ' Execute the query
                        sdaAdapter.Fill(dt)

                        ' An empty result leaves the return value at Nothing, so callers test for
                        ' Nothing rather than expect an exception.
                        If dt.Rows.Count > 0 Then
                            ' Data found. Extract first row
                            GetDataRow = DirectCast(dt.Rows(0), clsRalbetoDrOrdersDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch expException As ThreadAbortException
            ' Pass thread aborts on unchanged
            Throw
        Catch expException As Exception
            ' Some error occured. Pass back to calling routine
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table ""OrdersDetails"": " _
                                         & expException.Message, expException)
        End Try
    End Function

    ' *************************************************************************************************************************************
    ' GetDataRow: Get a record matching the given parameters from the "OrdersDetails" table in the database
    ' *************************************************************************************************************************************
    Friend Shared Function GetDataRow(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrdersDetails
        ' Builds a WHERE clause with one equality test per caller parameter, joined by AND, and
        ' returns the first matching row or Nothing. For example, @OrderID = 12 and @ProductID = 7
        ' add WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID. With no parameters, it
        ' behaves like the unfiltered overload.
        Dim spParam As SqlParameter
        Dim strSql As String
        Dim aWhereClauseCols As New List(Of String)

        GetDataRow = Nothing

        Try
            strSql = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], " _
                   & "[OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], " _
                   & "[OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], " _
                   & "[OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], " _
                   & "[OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " _
                   & "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"
            ' Conditions are joined in the order the parameters were passed; each parameter is
            ' later added to the command as is, so it must not already belong to another command.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The name without its @ becomes the bracketed column, e.g. @OrderItemStatusCode
                ' gives [OrderItemStatusCode] = @OrderItemStatusCode. A parameter holding
                ' DBNull.Value matches no row, since an equality test with NULL is never true
                ' under the default ANSI_NULLS setting.
                aWhereClauseCols.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            ' WHERE is added only when there is at least one condition; otherwise the keyword
            ' would be left with nothing after it.
            If aWhereClauseCols.Count > 0 Then
                ' Join is the Visual Basic runtime function and gives the same text as String.Join
                ' with the " AND " separator.
                strSql = strSql & " WHERE " & Join(aWhereClauseCols.ToArray(), " AND ")
            End If

            ' Retrieve the record
            Using scCommand = New SqlCommand(strSql, scConnection)
                ' Database commands normally have a time out of 15 seconds
                scCommand.CommandTimeout = 15
                ' Set the parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Get one record only
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The typed table gives each row the clsRalbetoDrOrdersDetails type, which the
                    ' DirectCast below depends on.
                    Using dt As New clsRalbetoDtOrdersDetails()
                        ' Execute the query
                        sdaAdapter.Fill(dt)

                        ' Check if we got any data back
                        If dt.Rows.Count > 0 Then
                            ' Data found. Extract first row
                            GetDataRow = DirectCast(dt.Rows(0), clsRalbetoDrOrdersDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch expException As ThreadAbortException
            ' Pass thread aborts on unchanged
            Throw
        Catch expException As Exception
            ' Some error occured. Pass back to calling routine
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table ""OrdersDetails"": " _
                                         & expException.Message, expException)
        End Try
    End Function

    ' *************************************************************************************************************************************
    ' GetDataRowLike: Get a record from the "OrdersDetails" table in the database using LIKE comparison
    ' *************************************************************************************************************************************
    Friend Shared Function GetDataRowLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrdersDetails
        ' Works like the filtered GetDataRow, but a parameter whose Value is a String is compared
        ' with LIKE, and any other value with =. For example, @OrdersDetailBatchNo = "B%" and
        ' @OrderID = 12 produce WHERE [OrdersDetailBatchNo] LIKE @OrdersDetailBatchNo AND
        ' [OrderID] = @OrderID. Wildcards come only from the caller's value; a string with no % or
        ' _ compares much like equality.
        Dim spParam As SqlParameter
        Dim strSql As String
        Dim aWhereClauseCols As New List(Of String)

        GetDataRowLike = Nothing

        Try
            strSql = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], " _
                   & "[OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], " _
                   & "[OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], " _
                   & "[OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], " _
                   & "[OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " _
                   & "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"
            ' Conditions are joined by AND in the order the parameters were passed; with none, the
            ' query returns the first row of the whole table.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType, so a VarChar parameter holding DBNull.Value is tested with = and
                ' matches no row.
                If TypeOf (spParam.Value) Is String Then
                    aWhereClauseCols.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereClauseCols.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If aWhereClauseCols.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aWhereClauseCols.ToArray(), " AND ")
            End If

            ' Retrieve the record
            Using scCommand = New SqlCommand(strSql, scConnection)
                ' Database commands normally have a time out of 15 seconds
                scCommand.CommandTimeout = 15
                ' Set the parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Get one record only
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Only the first of possibly many LIKE matches is returned, and without an
                    ' ORDER BY, which one comes first is up to the server.
                    Using dt As New clsRalbetoDtOrdersDetails()
                        ' Execute the query
                        sdaAdapter.Fill(dt)

                        ' Check if we got any data back
                        If dt.Rows.Count > 0 Then
                            ' Data found. Extract first row
                            GetDataRowLike = DirectCast(dt.Rows(0), clsRalbetoDrOrdersDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch expException As ThreadAbortException
            ' Pass thread aborts on unchanged
            Throw
        Catch expException As Exception
            ' Some error occured. Pass back to calling routine
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table ""OrdersDetails"": " _
                                         & expException.Message, expException)
        End Try
    End Function

End Class
