' Writes changes to rows of the OrdersDetails table through three Update overloads that all run a
' parameterized UPDATE ending in WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID. The
' first takes every column as a separate argument and turns a missing Nullable or a Nothing string
' into DBNull.Value. The second copies each column from drRow by its FieldName constant, with no
' conversion. The third writes only the columns named by the SqlParameter objects the caller
' passes. None of them opens, closes or disposes the connection, so the caller must hand in an
' open SqlConnection and manage it afterwards. Each sets a 15-second timeout, runs the command
' once, lets ThreadAbortException pass unchanged and wraps any other failure in an
' ApplicationException that carries the method prefix and keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

#Region " Update Methods "

    ''' <summary>
    ''' Updates a record in the table.
    ''' </summary>
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="intOrderID">Value used to load the record to update. Corresponds to field "OrderID".</param>
    ''' <param name="intProductID">Value used to load the record to update. Corresponds to field "ProductID".</param>
    ''' <param name="strOrderItemType">Value for field "OrderItemType".</param>
    ''' <param name="decItemUnitPrice">Value for field "ItemUnitPrice".</param>
    ''' <param name="decItemQuantity">Value for field "ItemQuantity".</param>
    ''' <param name="decOrderItemWeight">Value for field "OrderItemWeight".</param>
    ''' <param name="decOrderItemQuantity">Value for field "OrderItemQuantity".</param>
    ''' <param name="blnProductPick">Value for field "ProductPick".</param>
    ''' <param name="strPriceChangeReason">Value for field "PriceChangeReason".</param>
    ''' <param name="blnOrderItemWeightBased">Value for field "OrderItemWeightBased".</param>
    ''' <param name="blnInPickingList">Value for field "InPickingList".</param>
    ''' <param name="strOrderItemNote">Value for field "OrderItemNote".</param>
    ''' <param name="intOrderDetailsID">Value for field "OrderDetailsID".</param>
    ''' <param name="strOrderItemPickInfo">Value for field "OrderItemPickInfo".</param>
    ''' <param name="decOrderItemCost">Value for field "OrderItemCost".</param>
    ''' <param name="strOrderItemStatusCode">Value for field "OrderItemStatusCode".</param>
    ''' <param name="blnOrderItemReady">Value for field "OrderItemReady".</param>
    ''' <param name="blnOrderItemIsProduced">Value for field "OrderItemIsProduced".</param>
    ''' <param name="dtOrdersDetailMinBBD">Value for field "OrdersDetailMinBBD".</param>
    ''' <param name="dtOrdersDetailMaxBBD">Value for field "OrdersDetailMaxBBD".</param>
    ''' <param name="strOrdersDetailBatchNo">Value for field "OrdersDetailBatchNo".</param>
    ''' <param name="blnOrdersDetailLock">Value for field "OrdersDetailLock".</param>
    ''' <param name="dtOrdersDetailLockDate">Value for field "OrdersDetailLockDate".</param>
    ''' <param name="strOrdersDetailLockMachine">Value for field "OrdersDetailLockMachine".</param>
    ''' <param name="blnOrdersDetailLevelUpdated">Value for field "OrdersDetailLevelUpdated".</param>
    ''' <param name="intOrdersDetailCartonCount">Value for field "OrdersDetailCartonCount".</param>
    ''' <param name="intOrdersDetailCartonPicked">Value for field "OrdersDetailCartonPicked".</param>
    ''' <param name="lngOrdersDetailOnlineLineID">Value for field "OrdersDetailOnlineLineID".</param>
    Friend Shared Sub Update(
       ByVal scConnection As SqlConnection,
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
       ByVal dtOrdersDetailMinBBD As Date?,
       ByVal dtOrdersDetailMaxBBD As Date?,
       ByVal strOrdersDetailBatchNo As String,
       ByVal blnOrdersDetailLock As Boolean?,
       ByVal dtOrdersDetailLockDate As Date?,
       ByVal strOrdersDetailLockMachine As String,
       ByVal blnOrdersDetailLevelUpdated As Boolean?,
       ByVal intOrdersDetailCartonCount As Integer?,
       ByVal intOrdersDetailCartonPicked As Integer?,
       ByVal lngOrdersDetailOnlineLineID As Long?)
      ' Everything that can fail, from binding parameter values to the round trip to the server,
      ' sits inside this Try so the handlers below can rethrow or wrap it.
      Try
         Dim strSql As String

         ' OrderID and ProductID appear only in the WHERE clause, so this overload can never move
         ' a detail line to another order or product. OrderDetailsID, by contrast, is overwritten
         ' like any other column and plays no part in finding the row. Every listed column is
         ' written on each call, so a caller that wants to keep a stored value must pass the
         ' current value back in.
         strSql = "UPDATE [OrdersDetails] SET " &
            "[OrderItemType] = @OrderItemType, " &
            "[ItemUnitPrice] = @ItemUnitPrice, " &
            "[ItemQuantity] = @ItemQuantity, " &
            "[OrderItemWeight] = @OrderItemWeight, " &
            "[OrderItemQuantity] = @OrderItemQuantity, " &
            "[ProductPick] = @ProductPick, " &
            "[PriceChangeReason] = @PriceChangeReason, " &
            "[OrderItemWeightBased] = @OrderItemWeightBased, " &
            "[InPickingList] = @InPickingList, " &
            "[OrderItemNote] = @OrderItemNote, " &
            "[OrderDetailsID] = @OrderDetailsID, " &
            "[OrderItemPickInfo] = @OrderItemPickInfo, " &
            "[OrderItemCost] = @OrderItemCost, " &
            "[OrderItemStatusCode] = @OrderItemStatusCode, " &
            "[OrderItemReady] = @OrderItemReady, " &
            "[OrderItemIsProduced] = @OrderItemIsProduced, " &
            "[OrdersDetailMinBBD] = @OrdersDetailMinBBD, " &
            "[OrdersDetailMaxBBD] = @OrdersDetailMaxBBD, " &
            "[OrdersDetailBatchNo] = @OrdersDetailBatchNo, " &
            "[OrdersDetailLock] = @OrdersDetailLock, " &
            "[OrdersDetailLockDate] = @OrdersDetailLockDate, " &
            "[OrdersDetailLockMachine] = @OrdersDetailLockMachine, " &
            "[OrdersDetailLevelUpdated] = @OrdersDetailLevelUpdated, " &
            "[OrdersDetailCartonCount] = @OrdersDetailCartonCount, " &
            "[OrdersDetailCartonPicked] = @OrdersDetailCartonPicked, " &
            "[OrdersDetailOnlineLineID] = @OrdersDetailOnlineLineID " &
            "WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

         ' Parameters are added in a different order than their placeholders appear in the SQL
         ' text; SqlClient matches them by name, so the order here does not matter, but each name
         ' must match its placeholder exactly.
         Using cmd As New SqlCommand(strSql, scConnection)
            ' Fifteen seconds instead of the SqlCommand default of thirty. If the update waits
            ' longer, for example behind a lock held by another session, SqlClient raises a
            ' timeout SqlException, which the general handler wraps.
            cmd.CommandTimeout = 15
            ' OrderID
            cmd.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
            ' ProductID
            cmd.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
            ' OrderItemType
            cmd.Parameters.Add("@OrderItemType", SqlDbType.VarChar).Value = strOrderItemType
            ' ItemUnitPrice
            cmd.Parameters.Add("@ItemUnitPrice", SqlDbType.Money).Value = decItemUnitPrice
            ' ItemQuantity
            If decItemQuantity.HasValue = False Then
               ' A Nullable with no value is sent as DBNull.Value, which writes SQL NULL.
               ' Assigning Nothing to Value instead would make SqlClient treat the parameter as
               ' not supplied, and the statement would fail.
               cmd.Parameters.Add("@ItemQuantity", SqlDbType.Decimal).Value = DBNull.Value
            Else
               ' With a value present, the Decimal is boxed and sent. No precision or scale is set
               ' on the parameter, so SqlClient takes them from the value itself; for example,
               ' 12.500 goes out with scale 3.
               cmd.Parameters.Add("@ItemQuantity", SqlDbType.Decimal).Value = decItemQuantity
            End If
            ' OrderItemWeight
            If decOrderItemWeight.HasValue = False Then
               ' Same null handling as ItemQuantity: passing no weight clears the column to NULL
               ' rather than leaving it unchanged.
               cmd.Parameters.Add("@OrderItemWeight", SqlDbType.Decimal).Value = DBNull.Value
            Else
               ' A weight of 0 still has a value, so it is written as 0, not NULL; only an absent
               ' value clears the column.
               cmd.Parameters.Add("@OrderItemWeight", SqlDbType.Decimal).Value = decOrderItemWeight
            End If
            ' OrderItemQuantity
            If decOrderItemQuantity.HasValue = False Then
               cmd.Parameters.Add("@OrderItemQuantity", SqlDbType.Decimal).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrderItemQuantity", SqlDbType.Decimal).Value = decOrderItemQuantity
            End If
            ' ProductPick
            cmd.Parameters.Add("@ProductPick", SqlDbType.Bit).Value = blnProductPick
            ' PriceChangeReason
            cmd.Parameters.Add("@PriceChangeReason", SqlDbType.VarChar).Value = strPriceChangeReason
            ' OrderItemWeightBased
            cmd.Parameters.Add("@OrderItemWeightBased", SqlDbType.Bit).Value = blnOrderItemWeightBased
            ' InPickingList
            cmd.Parameters.Add("@InPickingList", SqlDbType.Bit).Value = blnInPickingList
            ' OrderItemNote
            cmd.Parameters.Add("@OrderItemNote", SqlDbType.VarChar).Value = strOrderItemNote
            ' OrderDetailsID
            If intOrderDetailsID.HasValue = False Then
               ' OrderDetailsID is nullable here, so a call without one writes NULL into that
               ' column of every matched row.
               cmd.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = intOrderDetailsID
            End If
            ' OrderItemPickInfo
            If strOrderItemPickInfo Is Nothing Then
               ' Strings are tested with Is Nothing, so an empty string is written as an empty
               ' value and only Nothing becomes NULL. OrderItemType, PriceChangeReason and
               ' OrderItemNote above get no such test and are assigned as given, so they need a
               ' non-Nothing string; a Nothing Value leaves the parameter counted as not supplied,
               ' and the UPDATE fails.
               cmd.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = strOrderItemPickInfo
            End If
            ' OrderItemCost
            If decOrderItemCost.HasValue = False Then
               ' ItemUnitPrice above is sent as Money, which carries four decimal places, while
               ' this cost is sent as Decimal with the value's own scale.
               cmd.Parameters.Add("@OrderItemCost", SqlDbType.Decimal).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrderItemCost", SqlDbType.Decimal).Value = decOrderItemCost
            End If
            ' OrderItemStatusCode
            If strOrderItemStatusCode Is Nothing Then
               cmd.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = strOrderItemStatusCode
            End If
            ' OrderItemReady
            If blnOrderItemReady.HasValue = False Then
               ' A three-state flag: Nothing writes NULL, while True and False write 1 and 0
               ' through the Bit parameter. A caller therefore cannot leave the stored value
               ' untouched.
               cmd.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = blnOrderItemReady
            End If
            ' OrderItemIsProduced
            If blnOrderItemIsProduced.HasValue = False Then
               cmd.Parameters.Add("@OrderItemIsProduced", SqlDbType.Bit).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrderItemIsProduced", SqlDbType.Bit).Value = blnOrderItemIsProduced
            End If
            ' OrdersDetailMinBBD
            If dtOrdersDetailMinBBD.HasValue = False Then
               ' Dates go out as DateTime, and a Date with no value clears the column. The
               ' DateTime type only reaches back to the year 1753, so a value such as
               ' Date.MinValue is rejected by SqlClient with an overflow error rather than stored.
               cmd.Parameters.Add("@OrdersDetailMinBBD", SqlDbType.DateTime).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrdersDetailMinBBD", SqlDbType.DateTime).Value = dtOrdersDetailMinBBD
            End If
            ' OrdersDetailMaxBBD
            If dtOrdersDetailMaxBBD.HasValue = False Then
               ' The minimum and maximum dates are written independently; nothing here checks that
               ' the minimum is not later than the maximum.
               cmd.Parameters.Add("@OrdersDetailMaxBBD", SqlDbType.DateTime).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrdersDetailMaxBBD", SqlDbType.DateTime).Value = dtOrdersDetailMaxBBD
            End If
            ' OrdersDetailBatchNo
            If strOrdersDetailBatchNo Is Nothing Then
               ' BatchNo and LockMachine are bound as NVarChar, unlike the VarChar strings
               ' elsewhere, so their text is sent as Unicode.
               cmd.Parameters.Add("@OrdersDetailBatchNo", SqlDbType.NVarChar).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrdersDetailBatchNo", SqlDbType.NVarChar).Value = strOrdersDetailBatchNo
            End If
            ' OrdersDetailLock
            If blnOrdersDetailLock.HasValue = False Then
               ' The lock flag, its date and its machine are three separate arguments written in
               ' the same statement. Passing True here does not fill in the date or the machine;
               ' those take whatever the caller supplies, including NULL.
               cmd.Parameters.Add("@OrdersDetailLock", SqlDbType.Bit).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrdersDetailLock", SqlDbType.Bit).Value = blnOrdersDetailLock
            End If
            ' OrdersDetailLockDate
            If dtOrdersDetailLockDate.HasValue = False Then
               cmd.Parameters.Add("@OrdersDetailLockDate", SqlDbType.DateTime).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrdersDetailLockDate", SqlDbType.DateTime).Value = dtOrdersDetailLockDate
            End If
            ' OrdersDetailLockMachine
            If strOrdersDetailLockMachine Is Nothing Then
               cmd.Parameters.Add("@OrdersDetailLockMachine", SqlDbType.NVarChar).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrdersDetailLockMachine", SqlDbType.NVarChar).Value = strOrdersDetailLockMachine
            End If
            ' OrdersDetailLevelUpdated
            If blnOrdersDetailLevelUpdated.HasValue = False Then
               cmd.Parameters.Add("@OrdersDetailLevelUpdated", SqlDbType.Bit).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrdersDetailLevelUpdated", SqlDbType.Bit).Value = blnOrdersDetailLevelUpdated
            End If
            ' OrdersDetailCartonCount
            If intOrdersDetailCartonCount.HasValue = False Then
               ' Carton count and carton picked are stored as given. No check ties one to the
               ' other, so, for example, 5 picked out of 3 is written unchanged.
               cmd.Parameters.Add("@OrdersDetailCartonCount", SqlDbType.Int).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrdersDetailCartonCount", SqlDbType.Int).Value = intOrdersDetailCartonCount
            End If
            ' OrdersDetailCartonPicked
            If intOrdersDetailCartonPicked.HasValue = False Then
               cmd.Parameters.Add("@OrdersDetailCartonPicked", SqlDbType.Int).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrdersDetailCartonPicked", SqlDbType.Int).Value = intOrdersDetailCartonPicked
            End If
            ' OrdersDetailOnlineLineID
            If lngOrdersDetailOnlineLineID.HasValue = False Then
               ' Long maps to BigInt, so the full 64-bit range passes through without narrowing.
               cmd.Parameters.Add("@OrdersDetailOnlineLineID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               cmd.Parameters.Add("@OrdersDetailOnlineLineID", SqlDbType.BigInt).Value = lngOrdersDetailOnlineLineID
            End If

            ' ExecuteNonQuery returns the number of rows changed, and that number is ignored here.
            ' A key pair that matches no row completes silently with nothing updated. If several
            ' rows share the same OrderID and ProductID, all of them receive the same values.
            cmd.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException
         ' Rethrown bare, so the abort keeps its type and stack trace and is not turned into an
         ' ApplicationException by the handler below.
         Throw
      Catch ex As System.Exception
         ' Any other error is wrapped, including a SqlException or a conversion error raised while
         ' binding. Callers see an ApplicationException with the prefix and the original message,
         ' and must read InnerException to reach the SqlException and its error number.
         Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: " &
            "Error updating record in table ""OrdersDetails"": " & ex.Message, ex)
      End Try
   End Sub

    ''' <summary>
    ''' Updates a record in the table.
    ''' </summary>
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="drRow"> datarow containing the fields to be updated.</param>
    Friend Shared Sub Update(
            ByVal scConnection As SqlConnection,
            ByVal drRow As clsRalbetoDrOrdersDetails)
        Try
            Dim strSql As String

            ' The statement text matches the first overload column for column, so both overloads
            ' write the same set of columns. The WHERE values come from the row's own OrderID and
            ' ProductID fields, so editing those in the row points the update at another record
            ' instead of changing the key.
            strSql = "UPDATE [OrdersDetails] SET " &
               "[OrderItemType] = @OrderItemType, " &
               "[ItemUnitPrice] = @ItemUnitPrice, " &
               "[ItemQuantity] = @ItemQuantity, " &
               "[OrderItemWeight] = @OrderItemWeight, " &
               "[OrderItemQuantity] = @OrderItemQuantity, " &
               "[ProductPick] = @ProductPick, " &
               "[PriceChangeReason] = @PriceChangeReason, " &
               "[OrderItemWeightBased] = @OrderItemWeightBased, " &
               "[InPickingList] = @InPickingList, " &
               "[OrderItemNote] = @OrderItemNote, " &
               "[OrderDetailsID] = @OrderDetailsID, " &
               "[OrderItemPickInfo] = @OrderItemPickInfo, " &
               "[OrderItemCost] = @OrderItemCost, " &
               "[OrderItemStatusCode] = @OrderItemStatusCode, " &
               "[OrderItemReady] = @OrderItemReady, " &
               "[OrderItemIsProduced] = @OrderItemIsProduced, " &
               "[OrdersDetailMinBBD] = @OrdersDetailMinBBD, " &
               "[OrdersDetailMaxBBD] = @OrdersDetailMaxBBD, " &
               "[OrdersDetailBatchNo] = @OrdersDetailBatchNo, " &
               "[OrdersDetailLock] = @OrdersDetailLock, " &
               "[OrdersDetailLockDate] = @OrdersDetailLockDate, " &
               "[OrdersDetailLockMachine] = @OrdersDetailLockMachine, " &
               "[OrdersDetailLevelUpdated] = @OrdersDetailLevelUpdated, " &
               "[OrdersDetailCartonCount] = @OrdersDetailCartonCount, " &
               "[OrdersDetailCartonPicked] = @OrdersDetailCartonPicked, " &
               "[OrdersDetailOnlineLineID] = @OrdersDetailOnlineLineID " &
               "WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

            ' Each value is passed through exactly as drRow returns it for its FieldName constant,
            ' with no HasValue or Is Nothing branching. A NULL column therefore has to arrive
            ' already as DBNull.Value, since a Nothing would leave the parameter counted as not
            ' supplied.
            Using cmd As New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                ' OrderID
                cmd.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                ' ProductID
                cmd.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(FieldNameProductID)
                ' OrderItemType
                cmd.Parameters.Add("@OrderItemType", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemType)
                ' ItemUnitPrice
                cmd.Parameters.Add("@ItemUnitPrice", SqlDbType.Money).Value = drRow(FieldNameItemUnitPrice)
                ' ItemQuantity
                cmd.Parameters.Add("@ItemQuantity", SqlDbType.Decimal).Value = drRow(FieldNameItemQuantity)
                ' OrderItemWeight
                cmd.Parameters.Add("@OrderItemWeight", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemWeight)
                ' OrderItemQuantity
                cmd.Parameters.Add("@OrderItemQuantity", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemQuantity)
                ' ProductPick
                cmd.Parameters.Add("@ProductPick", SqlDbType.Bit).Value = drRow(FieldNameProductPick)
                ' PriceChangeReason
                cmd.Parameters.Add("@PriceChangeReason", SqlDbType.VarChar).Value = drRow(FieldNamePriceChangeReason)
                ' OrderItemWeightBased
                cmd.Parameters.Add("@OrderItemWeightBased", SqlDbType.Bit).Value = drRow(FieldNameOrderItemWeightBased)
                ' InPickingList
                cmd.Parameters.Add("@InPickingList", SqlDbType.Bit).Value = drRow(FieldNameInPickingList)
                ' OrderItemNote
                cmd.Parameters.Add("@OrderItemNote", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemNote)
                ' OrderDetailsID
                cmd.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = drRow(FieldNameOrderDetailsID)
                ' OrderItemPickInfo
                cmd.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemPickInfo)
                ' OrderItemCost
                cmd.Parameters.Add("@OrderItemCost", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemCost)
                ' OrderItemStatusCode
                cmd.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemStatusCode)
                ' OrderItemReady
                cmd.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = drRow(FieldNameOrderItemReady)
                ' OrderItemIsProduced
                cmd.Parameters.Add("@OrderItemIsProduced", SqlDbType.Bit).Value = drRow(FieldNameOrderItemIsProduced)
                ' OrdersDetailMinBBD
                cmd.Parameters.Add("@OrdersDetailMinBBD", SqlDbType.DateTime).Value = drRow(FieldNameOrdersDetailMinBBD)
                ' OrdersDetailMaxBBD
                cmd.Parameters.Add("@OrdersDetailMaxBBD", SqlDbType.DateTime).Value = drRow(FieldNameOrdersDetailMaxBBD)
                ' OrdersDetailBatchNo
                cmd.Parameters.Add("@OrdersDetailBatchNo", SqlDbType.NVarChar).Value = drRow(FieldNameOrdersDetailBatchNo)
                ' OrdersDetailLock
                cmd.Parameters.Add("@OrdersDetailLock", SqlDbType.Bit).Value = drRow(FieldNameOrdersDetailLock)
                ' OrdersDetailLockDate
                cmd.Parameters.Add("@OrdersDetailLockDate", SqlDbType.DateTime).Value = drRow(FieldNameOrdersDetailLockDate)
                ' OrdersDetailLockMachine
                cmd.Parameters.Add("@OrdersDetailLockMachine", SqlDbType.NVarChar).Value = drRow(FieldNameOrdersDetailLockMachine)
                ' OrdersDetailLevelUpdated
                cmd.Parameters.Add("@OrdersDetailLevelUpdated", SqlDbType.Bit).Value = drRow(FieldNameOrdersDetailLevelUpdated)
                ' OrdersDetailCartonCount
                cmd.Parameters.Add("@OrdersDetailCartonCount", SqlDbType.Int).Value = drRow(FieldNameOrdersDetailCartonCount)
                ' OrdersDetailCartonPicked
                cmd.Parameters.Add("@OrdersDetailCartonPicked", SqlDbType.Int).Value = drRow(FieldNameOrdersDetailCartonPicked)
                ' OrdersDetailOnlineLineID
                cmd.Parameters.Add("@OrdersDetailOnlineLineID", SqlDbType.BigInt).Value = drRow(FieldNameOrdersDetailOnlineLineID)

                ' As in the first overload, the affected-row count is discarded, so a row whose
                ' key no longer exists in the table is skipped without any error.
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: " &
               "Error updating record in table ""OrdersDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Updates a record in the table.
    ''' </summary>
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="intOrderID">Value used to load the record to update. Corresponds to field "OrderID".</param>
    ''' <param name="intProductID">Value used to load the record to update. Corresponds to field "ProductID".</param>
    ''' <param name='aspParams'>Array of at least one SqlParameter to update.</param>
    Friend Shared Sub Update(
       ByVal scConnection As SqlConnection,
       ByVal intOrderID As Integer,
       ByVal intProductID As Integer,
       ParamArray ByVal aspParams() As SqlParameter)

      Dim strSql As String
      ' Collects one "[Column] = @Column" entry per parameter; these entries are joined below into
      ' the SET clause.
      Dim strParams As New List(Of String)

      Try
         ' A Nothing element in aspParams fails on ParameterName with a NullReferenceException,
         ' which is wrapped like any other error. An empty array leaves strParams empty, so the
         ' SET clause below is blank and the server rejects the statement.
         For Each spParam As SqlParameter In aspParams
            ' A name without the leading '@' would produce a SET entry that does not point at its
            ' parameter, so it is rejected before any SQL is built. This throw is inside the Try,
            ' so the general handler below wraps it, and the caller sees it with the
            ' "clsRalbetoDbOrdersDetails.Update:" prefix.
            If spParam.ParameterName.StartsWith("@") = False Then
               Throw New ApplicationException("Parameter name missing leading '@'. " &
                  "Parameter: " & spParam.ParameterName)
            Else
               ' The column name is the parameter name with its leading '@' removed; for example,
               ' "@OrderItemNote" yields "[OrderItemNote] = @OrderItemNote". The parameter's
               ' SqlDbType and Value stay as the caller set them.
               strParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            End If
         Next

         ' Given "@OrderItemNote" and "@ProductPick", this produces "UPDATE [OrdersDetails] SET
         ' [OrderItemNote] = @OrderItemNote, [ProductPick] = @ProductPick WHERE [OrderID] =
         ' @OrderID AND [ProductID] = @ProductID". Unlike the two overloads above, columns that
         ' are not named keep their stored values.
         strSql = "UPDATE [OrdersDetails] SET " & String.Join(", ", strParams.ToArray) & " " &
            "WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

         Using cmd As New SqlCommand(strSql, scConnection)
            cmd.CommandTimeout = 15
            ' OrderID
            cmd.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
            ' ProductID
            cmd.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID

            ' The caller's parameters are added after the two key parameters. A caller parameter
            ' named "@OrderID" or "@ProductID" would be a second parameter with the same name, and
            ' the command fails. A SqlParameter can belong to only one parameter collection at a
            ' time, so objects already attached to another command cannot be passed here.
            cmd.Parameters.AddRange(aspParams)
            ' Rows-affected is ignored here too: a key pair with no match changes nothing and
            ' raises no error.
            cmd.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As System.Exception
         ' The missing-'@' ApplicationException thrown in the loop is also wrapped here, so its
         ' message ends up nested. The outer text repeats it after the prefix, and InnerException
         ' holds the original exception.
         Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: " &
            "Error updating record in table ""OrdersDetails"": " & ex.Message, ex)
      End Try
   End Sub

#End Region

End Class
