' Writes one row into the OrdersDetails table through ADO.NET, inside a connection and transaction
' the caller already holds. Both shared methods run the same parameterised INSERT over the same 28
' columns. Insert takes each column as a separate argument and turns Nothing in its nullable
' arguments into DBNull. InsertManualKeys reads every value from a clsRalbetoDrOrdersDetails row
' through the FieldName values and passes it on unchanged. Neither method opens, commits or rolls
' back anything, so the caller decides whether the row is kept, and any failure other than a
' thread abort reaches the caller as an ApplicationException wrapping the original error.
Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

    ''' <summary>
    ''' Inserts one OrdersDetails row from explicit arguments, given in the same order as the column
    ''' list. The non-nullable arguments are always sent as values. Each Nullable argument, and each
    ''' string from strOrderItemPickInfo onward, is sent as SQL NULL when it is Nothing.
    ''' scConnection must be open and stTransaction must be the transaction running on it, or
    ''' SqlClient rejects the command when it executes. Nothing is returned: neither the row count
    ''' nor any value generated by the server is read back.
    ''' </summary>
    Friend Shared Sub Insert(
     ByVal scConnection As Global.System.Data.SqlClient.SqlConnection,
     ByVal stTransaction As Global.System.Data.SqlClient.SqlTransaction,
     ByVal intOrderID As Integer,
     ByVal intProductID As Integer,
     ByVal strOrderItemType As String,
     ByVal decItemUnitPrice As Decimal,
     ByVal decItemQuantity As Decimal?,
     ByVal decOrderItemWeight As Decimal?,
     ByVal decOrderItemQuantity As Decimal?,
     ByVal blnProductPick As Boolean,
     ByVal strPriceChangeReason As String,
     ByVal blnOrderItemWeightBased As Boolean,
     ByVal blnInPickingList As Boolean,
     ByVal strOrderItemNote As String,
     ByVal intOrderDetailsID As Integer?,
     ByVal strOrderItemPickInfo As String,
     ByVal decOrderItemCost As Decimal?,
     ByVal strOrderItemStatusCode As String,
     ByVal blnOrderItemReady As Boolean?,
     ByVal blnOrderItemIsProduced As Boolean?,
     ByVal dtOrdersDetailMinBBD As DateTime?,
     ByVal dtOrdersDetailMaxBBD As DateTime?,
     ByVal strOrdersDetailBatchNo As String,
     ByVal blnOrdersDetailLock As Boolean?,
     ByVal dtOrdersDetailLockDate As DateTime?,
     ByVal strOrdersDetailLockMachine As String,
     ByVal blnOrdersDetailLevelUpdated As Boolean?,
     ByVal intOrdersDetailCartonCount As Integer?,
     ByVal intOrdersDetailCartonPicked As Integer?,
     ByVal lngOrdersDetailOnlineLineID As Long?
    )

        ' Everything that can fail, from building the command to executing it, runs inside this
        ' Try, so the caller always receives a single exception type with the table named in its
        ' message.
        Try

            ' The column list and the VALUES placeholders pair up one to one. Adding a column
            ' means extending both lists and adding a parameter with the same @ name below,
            ' because SqlClient binds by name and an unmatched placeholder fails at execute.
            Dim strSQL As String = "INSERT INTO [OrdersDetails] ([OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID]) VALUES (@OrderID, @ProductID, @OrderItemType, @ItemUnitPrice, @ItemQuantity, @OrderItemWeight, @OrderItemQuantity, @ProductPick, @PriceChangeReason, @OrderItemWeightBased, @InPickingList, @OrderItemNote, @OrderDetailsID, @OrderItemPickInfo, @OrderItemCost, @OrderItemStatusCode, @OrderItemReady, @OrderItemIsProduced, @OrdersDetailMinBBD, @OrdersDetailMaxBBD, @OrdersDetailBatchNo, @OrdersDetailLock, @OrdersDetailLockDate, @OrdersDetailLockMachine, @OrdersDetailLevelUpdated, @OrdersDetailCartonCount, @OrdersDetailCartonPicked, @OrdersDetailOnlineLineID)"

            ' Passing stTransaction enlists the command in the caller's transaction. The Using
            ' block disposes only the command; the connection and the transaction stay owned by
            ' the caller.
            Using cmdToExecute As New Global.System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' The timeout is in seconds. If a single-row insert is blocked for more than 15
                ' seconds, for example by locks held in another session, a SqlException is raised
                ' and then wrapped below.
                cmdToExecute.CommandTimeout = 15

                ' // OrderID
                cmdToExecute.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID

                ' // ProductID
                cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID

                ' // OrderItemType
                cmdToExecute.Parameters.Add("@OrderItemType", SqlDbType.VarChar).Value = strOrderItemType

                ' // ItemUnitPrice
                cmdToExecute.Parameters.Add("@ItemUnitPrice", SqlDbType.Money).Value = decItemUnitPrice

                ' // ItemQuantity
                If (decItemQuantity Is Nothing) Then
                    ' Nothing is replaced by DBNull.Value because SqlClient treats a parameter
                    ' whose Value is Nothing as not supplied, and the statement then fails. DBNull
                    ' is what writes SQL NULL into the column. The same pattern repeats for each
                    ' nullable argument below.
                    cmdToExecute.Parameters.Add("@ItemQuantity", SqlDbType.[Decimal]).Value = DBNull.Value
                Else
                    ' A Nullable that holds a value is boxed as a plain Decimal. Precision and
                    ' scale are not set on the parameter, so SqlClient takes them from the value;
                    ' for example, 2.500 is sent with scale 3.
                    cmdToExecute.Parameters.Add("@ItemQuantity", SqlDbType.[Decimal]).Value = decItemQuantity
                End If

                ' // OrderItemWeight
                If (decOrderItemWeight Is Nothing) Then
                    ' Every column is named in the INSERT, so Nothing here writes an explicit
                    ' NULL, and any default defined on the column in the table is not applied.
                    cmdToExecute.Parameters.Add("@OrderItemWeight", SqlDbType.[Decimal]).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderItemWeight", SqlDbType.[Decimal]).Value = decOrderItemWeight
                End If

                ' // OrderItemQuantity
                If (decOrderItemQuantity Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OrderItemQuantity", SqlDbType.[Decimal]).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderItemQuantity", SqlDbType.[Decimal]).Value = decOrderItemQuantity
                End If

                ' // ProductPick
                cmdToExecute.Parameters.Add("@ProductPick", SqlDbType.Bit).Value = blnProductPick

                ' // PriceChangeReason
                cmdToExecute.Parameters.Add("@PriceChangeReason", SqlDbType.VarChar).Value = strPriceChangeReason

                ' // OrderItemWeightBased
                cmdToExecute.Parameters.Add("@OrderItemWeightBased", SqlDbType.Bit).Value = blnOrderItemWeightBased

                ' // InPickingList
                cmdToExecute.Parameters.Add("@InPickingList", SqlDbType.Bit).Value = blnInPickingList

                ' // OrderItemNote
                cmdToExecute.Parameters.Add("@OrderItemNote", SqlDbType.VarChar).Value = strOrderItemNote

                ' // OrderDetailsID
                If (intOrderDetailsID Is Nothing) Then
                    ' OrderDetailsID is taken from the argument like any other column, so the
                    ' value the caller passes is the one stored, and Nothing stores NULL.
                    cmdToExecute.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = intOrderDetailsID
                End If

                ' // OrderItemPickInfo
                If (strOrderItemPickInfo Is Nothing) Then
                    ' From this argument onward, string arguments go through the Nothing-to-DBNull
                    ' step. strOrderItemType, strPriceChangeReason and strOrderItemNote above are
                    ' assigned directly, so callers pass those three as non-Nothing strings.
                    cmdToExecute.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = strOrderItemPickInfo
                End If

                ' // OrderItemCost
                If (decOrderItemCost Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OrderItemCost", SqlDbType.[Decimal]).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderItemCost", SqlDbType.[Decimal]).Value = decOrderItemCost
                End If

                ' // OrderItemStatusCode
                If (strOrderItemStatusCode Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = strOrderItemStatusCode
                End If

                ' // OrderItemReady
                If (blnOrderItemReady Is Nothing) Then
                    ' Bit parameters take the boxed Boolean: True is stored as 1 and False as 0.
                    cmdToExecute.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = blnOrderItemReady
                End If

                ' // OrderItemIsProduced
                If (blnOrderItemIsProduced Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OrderItemIsProduced", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderItemIsProduced", SqlDbType.Bit).Value = blnOrderItemIsProduced
                End If

                ' // OrdersDetailMinBBD
                If (dtOrdersDetailMinBBD Is Nothing) Then
                    ' SQL Server datetime cannot hold dates before 1753, so a DateTime earlier
                    ' than that, such as DateTime.MinValue, makes the insert fail. Time parts are
                    ' rounded to roughly a three-hundredth of a second.
                    cmdToExecute.Parameters.Add("@OrdersDetailMinBBD", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrdersDetailMinBBD", SqlDbType.DateTime).Value = dtOrdersDetailMinBBD
                End If

                ' // OrdersDetailMaxBBD
                If (dtOrdersDetailMaxBBD Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OrdersDetailMaxBBD", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrdersDetailMaxBBD", SqlDbType.DateTime).Value = dtOrdersDetailMaxBBD
                End If

                ' // OrdersDetailBatchNo
                If (strOrdersDetailBatchNo Is Nothing) Then
                    ' The batch number and lock machine are sent as NVarChar (Unicode). The
                    ' VarChar strings above are sent non-Unicode, where characters outside the
                    ' collation's code page may not survive.
                    cmdToExecute.Parameters.Add("@OrdersDetailBatchNo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrdersDetailBatchNo", SqlDbType.NVarChar).Value = strOrdersDetailBatchNo
                End If

                ' // OrdersDetailLock
                If (blnOrdersDetailLock Is Nothing) Then
                    ' The lock flag, lock date and lock machine are independent arguments, and
                    ' nothing here requires them to be all set or all Nothing.
                    cmdToExecute.Parameters.Add("@OrdersDetailLock", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrdersDetailLock", SqlDbType.Bit).Value = blnOrdersDetailLock
                End If

                ' // OrdersDetailLockDate
                If (dtOrdersDetailLockDate Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OrdersDetailLockDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrdersDetailLockDate", SqlDbType.DateTime).Value = dtOrdersDetailLockDate
                End If

                ' // OrdersDetailLockMachine
                If (strOrdersDetailLockMachine Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OrdersDetailLockMachine", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrdersDetailLockMachine", SqlDbType.NVarChar).Value = strOrdersDetailLockMachine
                End If

                ' // OrdersDetailLevelUpdated
                If (blnOrdersDetailLevelUpdated Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OrdersDetailLevelUpdated", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrdersDetailLevelUpdated", SqlDbType.Bit).Value = blnOrdersDetailLevelUpdated
                End If

                ' // OrdersDetailCartonCount
                If (intOrdersDetailCartonCount Is Nothing) Then
                    ' Nothing here checks that the carton counts are non-negative or that
                    ' CartonPicked stays within CartonCount. Any such rule has to come from the
                    ' caller or the table.
                    cmdToExecute.Parameters.Add("@OrdersDetailCartonCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrdersDetailCartonCount", SqlDbType.Int).Value = intOrdersDetailCartonCount
                End If

                ' // OrdersDetailCartonPicked
                If (intOrdersDetailCartonPicked Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OrdersDetailCartonPicked", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrdersDetailCartonPicked", SqlDbType.Int).Value = intOrdersDetailCartonPicked
                End If

                ' // OrdersDetailOnlineLineID
                If (lngOrdersDetailOnlineLineID Is Nothing) Then
                    ' BigInt matches the Long argument, so values beyond the Integer range, such
                    ' as 3000000000, are stored whole.
                    cmdToExecute.Parameters.Add("@OrdersDetailOnlineLineID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrdersDetailOnlineLineID", SqlDbType.BigInt).Value = lngOrdersDetailOnlineLineID
                End If


                ' The statement runs here, inside the caller's transaction, and its affected-row
                ' count is discarded. A constraint violation such as a duplicate key raises a
                ' SqlException, which the Catch below wraps. The row becomes durable only once the
                ' caller commits stTransaction.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch tex As Global.System.Threading.ThreadAbortException
            ' A bare Throw lets a thread abort propagate unwrapped with its original stack,
            ' instead of being turned into an ApplicationException by the next Catch.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so the SqlException number and
            ' details stay available to the caller. The message adds the method and table name in
            ' front of ex.Message.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Insert: Error inserting record to table ""OrdersDetails"": " + ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the same 28 columns, taking every value from drRow through its indexer keyed by the
    ''' FieldName values. No Nothing check is made, so whatever the indexer returns goes to
    ''' SqlClient unchanged. A column meant to be NULL must therefore come back as DBNull, since a
    ''' Nothing value counts as a missing parameter and fails the statement. The connection and
    ''' transaction rules are the same as for Insert.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(
     ByVal scConnection As Global.System.Data.SqlClient.SqlConnection,
     ByVal stTransaction As Global.System.Data.SqlClient.SqlTransaction,
     ByVal drRow As clsRalbetoDrOrdersDetails
    )

        ' Reading from drRow happens inside this Try, so an error while reading it is wrapped just
        ' like a database error.
        Try

            ' The text is the same as in Insert. Changing the columns means editing both copies of
            ' the statement and both parameter lists.
            Dim strSQL As String = "INSERT INTO [OrdersDetails] ([OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID]) VALUES (@OrderID, @ProductID, @OrderItemType, @ItemUnitPrice, @ItemQuantity, @OrderItemWeight, @OrderItemQuantity, @ProductPick, @PriceChangeReason, @OrderItemWeightBased, @InPickingList, @OrderItemNote, @OrderDetailsID, @OrderItemPickInfo, @OrderItemCost, @OrderItemStatusCode, @OrderItemReady, @OrderItemIsProduced, @OrdersDetailMinBBD, @OrdersDetailMaxBBD, @OrdersDetailBatchNo, @OrdersDetailLock, @OrdersDetailLockDate, @OrdersDetailLockMachine, @OrdersDetailLevelUpdated, @OrdersDetailCartonCount, @OrdersDetailCartonPicked, @OrdersDetailOnlineLineID)"

            ' The command is enlisted in the caller's transaction in the same way as in Insert,
            ' and only the command is disposed here.
            Using cmdToExecute As New Global.System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' This 15-second limit is set separately from the one in Insert, so a change has
                ' to be made in both methods.
                cmdToExecute.CommandTimeout = 15

                ' // OrderID
                cmdToExecute.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)

                ' // ProductID
                cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(FieldNameProductID)

                ' // OrderItemType
                cmdToExecute.Parameters.Add("@OrderItemType", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemType)

                ' // ItemUnitPrice
                cmdToExecute.Parameters.Add("@ItemUnitPrice", SqlDbType.Money).Value = drRow(FieldNameItemUnitPrice)

                ' // ItemQuantity
                cmdToExecute.Parameters.Add("@ItemQuantity", SqlDbType.[Decimal]).Value = drRow(FieldNameItemQuantity)

                ' // OrderItemWeight
                cmdToExecute.Parameters.Add("@OrderItemWeight", SqlDbType.[Decimal]).Value = drRow(FieldNameOrderItemWeight)

                ' // OrderItemQuantity
                cmdToExecute.Parameters.Add("@OrderItemQuantity", SqlDbType.[Decimal]).Value = drRow(FieldNameOrderItemQuantity)

                ' // ProductPick
                cmdToExecute.Parameters.Add("@ProductPick", SqlDbType.Bit).Value = drRow(FieldNameProductPick)

                ' // PriceChangeReason
                cmdToExecute.Parameters.Add("@PriceChangeReason", SqlDbType.VarChar).Value = drRow(FieldNamePriceChangeReason)

                ' // OrderItemWeightBased
                cmdToExecute.Parameters.Add("@OrderItemWeightBased", SqlDbType.Bit).Value = drRow(FieldNameOrderItemWeightBased)

                ' // InPickingList
                cmdToExecute.Parameters.Add("@InPickingList", SqlDbType.Bit).Value = drRow(FieldNameInPickingList)

                ' // OrderItemNote
                cmdToExecute.Parameters.Add("@OrderItemNote", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemNote)

                ' // OrderDetailsID
                cmdToExecute.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = drRow(FieldNameOrderDetailsID)

                ' // OrderItemPickInfo
                cmdToExecute.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemPickInfo)

                ' // OrderItemCost
                cmdToExecute.Parameters.Add("@OrderItemCost", SqlDbType.[Decimal]).Value = drRow(FieldNameOrderItemCost)

                ' // OrderItemStatusCode
                cmdToExecute.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemStatusCode)

                ' // OrderItemReady
                cmdToExecute.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = drRow(FieldNameOrderItemReady)

                ' // OrderItemIsProduced
                cmdToExecute.Parameters.Add("@OrderItemIsProduced", SqlDbType.Bit).Value = drRow(FieldNameOrderItemIsProduced)

                ' // OrdersDetailMinBBD
                cmdToExecute.Parameters.Add("@OrdersDetailMinBBD", SqlDbType.DateTime).Value = drRow(FieldNameOrdersDetailMinBBD)

                ' // OrdersDetailMaxBBD
                cmdToExecute.Parameters.Add("@OrdersDetailMaxBBD", SqlDbType.DateTime).Value = drRow(FieldNameOrdersDetailMaxBBD)

                ' // OrdersDetailBatchNo
                cmdToExecute.Parameters.Add("@OrdersDetailBatchNo", SqlDbType.NVarChar).Value = drRow(FieldNameOrdersDetailBatchNo)

                ' // OrdersDetailLock
                cmdToExecute.Parameters.Add("@OrdersDetailLock", SqlDbType.Bit).Value = drRow(FieldNameOrdersDetailLock)

                ' // OrdersDetailLockDate
                cmdToExecute.Parameters.Add("@OrdersDetailLockDate", SqlDbType.DateTime).Value = drRow(FieldNameOrdersDetailLockDate)

                ' // OrdersDetailLockMachine
                cmdToExecute.Parameters.Add("@OrdersDetailLockMachine", SqlDbType.NVarChar).Value = drRow(FieldNameOrdersDetailLockMachine)

                ' // OrdersDetailLevelUpdated
                cmdToExecute.Parameters.Add("@OrdersDetailLevelUpdated", SqlDbType.Bit).Value = drRow(FieldNameOrdersDetailLevelUpdated)

                ' // OrdersDetailCartonCount
                cmdToExecute.Parameters.Add("@OrdersDetailCartonCount", SqlDbType.Int).Value = drRow(FieldNameOrdersDetailCartonCount)

                ' // OrdersDetailCartonPicked
                cmdToExecute.Parameters.Add("@OrdersDetailCartonPicked", SqlDbType.Int).Value = drRow(FieldNameOrdersDetailCartonPicked)

                ' // OrdersDetailOnlineLineID
                cmdToExecute.Parameters.Add("@OrdersDetailOnlineLineID", SqlDbType.BigInt).Value = drRow(FieldNameOrdersDetailOnlineLineID)


                ' SqlClient converts each row value to its declared SqlDbType when the statement
                ' executes. A value of the wrong kind, for example text in the OrderID column,
                ' therefore fails here rather than when the parameter was added.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch tex As Global.System.Threading.ThreadAbortException
            ' As in Insert, a thread abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped with the original as InnerException. The message text
            ' is the same as Insert's, so the stack trace shows which of the two methods raised
            ' it.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Insert: Error inserting record to table ""OrdersDetails"": " + ex.Message, ex)
        End Try

    End Sub

End Class
