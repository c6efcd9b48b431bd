Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

#Region "Methods - Retrieve data"

    ' Retrieve a single row of data from the OrdersDetails table. If no 
    ' record found, returns null.
    ' Columns returned, in table order:
    '   - OrderID
    '   - ProductID
    '   - OrderItemType
    '   - ItemUnitPrice
    '   - ItemQuantity
    '   - OrderItemWeight
    '   - OrderItemQuantity
    '   - ProductPick
    '   - PriceChangeReason
    '   - OrderItemWeightBased
    '   - InPickingList
    '   - OrderItemNote
    '   - OrderDetailsID
    '   - OrderItemPickInfo
    '   - OrderItemCost
    '   - OrderItemStatusCode
    '   - OrderItemReady
    '   - OrderItemIsProduced
    '   - OrdersDetailMinBBD
    '   - OrdersDetailMaxBBD
    '   - OrdersDetailBatchNo
    '   - OrdersDetailLock
    '   - OrdersDetailLockDate
    '   - OrdersDetailLockMachine
    '   - OrdersDetailLevelUpdated
    '   - OrdersDetailCartonCount
    '   - OrdersDetailCartonPicked
    '   - OrdersDetailOnlineLineID
    ' Returns -
    '   Populated data row, or null.
    ' Throws - 
    '   Thread Abort Exception.
    '   Application Exception.
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal intOrderID As Integer, _
        ByVal intProductID As Integer _
        ) As clsRalbetoDrOrdersDetails
        ' Starts as Nothing, so a lookup that finds no row returns Nothing rather than throwing.
        Dim drData As clsRalbetoDrOrdersDetails = Nothing
        Dim sSql As String
        Try
            ' Get data from database
            sSql = _
                "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " & _
                "FROM [OrdersDetails] " & _
                "WHERE [OrderID] = @OrderID " & _
                "AND [ProductID] = @ProductID"
            Using cmdThis As New SqlCommand(sSql, scConnection)
                ' The timeout is in seconds. A longer query raises a SqlException, which the catch
                ' below wraps.
                cmdThis.CommandTimeout = 15
                ' AddWithValue takes its SQL type from the Integer, so both parameters are sent as
                ' int.
                cmdThis.Parameters.AddWithValue("@OrderID", intOrderID)
                cmdThis.Parameters.AddWithValue("@ProductID", intProductID)
                Using daThis As New SqlDataAdapter(cmdThis)
                    Using dtThis As New clsRalbetoDtOrdersDetails
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards; a connection that was already open is left open.
                        daThis.Fill(dtThis)

                        ' If record found, populate data row
                        If dtThis.Rows.Count > 0 Then
                            ' The cast holds only if the typed table creates clsRalbetoDrOrdersDetails
                            ' rows; otherwise the InvalidCastException is wrapped below. The
                            ' returned row still belongs to dtThis, which is disposed when the
                            ' enclosing Using block ends.
                            drData = CType(dtThis.Rows(0), clsRalbetoDrOrdersDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Rethrown as it is, so a thread abort is not hidden inside an ApplicationException.
            Throw
        Catch exThis As Exception
            ' Every other failure, including timeouts, SQL errors and the cast above, is wrapped
            ' here. The original exception is kept as InnerException.
            Throw New ApplicationException( _
                "clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table " & _
                """OrdersDetails"": " & exThis.Message, exThis)
        End Try

        Return drData
    End Function
    ' Retrieve all rows from the OrdersDetails table.
    ' Columns returned, in table order:
    '   - OrderID
    '   - ProductID
    '   - OrderItemType
    '   - ItemUnitPrice
    '   - ItemQuantity
    '   - OrderItemWeight
    '   - OrderItemQuantity
    '   - ProductPick
    '   - PriceChangeReason
    '   - OrderItemWeightBased
    '   - InPickingList
    '   - OrderItemNote
    '   - OrderDetailsID
    '   - OrderItemPickInfo
    '   - OrderItemCost
    '   - OrderItemStatusCode
    '   - OrderItemReady
    '   - OrderItemIsProduced
    '   - OrdersDetailMinBBD
    '   - OrdersDetailMaxBBD
    '   - OrdersDetailBatchNo
    '   - OrdersDetailLock
    '   - OrdersDetailLockDate
    '   - OrdersDetailLockMachine
    '   - OrdersDetailLevelUpdated
    '   - OrdersDetailCartonCount
    '   - OrdersDetailCartonPicked
    '   - OrdersDetailOnlineLineID
    ' Returns - 
    '   Populated data table.
    ' Throws - 
    '   Thread Abort Exception.
    '   Application Exception.
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection _
        ) As clsRalbetoDtOrdersDetails
        Dim dtData As clsRalbetoDtOrdersDetails
        Dim sSql As String
        Try
            ' Get data from database
            sSql = _
                "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " & _
                "FROM [OrdersDetails]"
            Using cmdThis As New SqlCommand(sSql, scConnection)
                cmdThis.CommandTimeout = 15
                Using daThis As New SqlDataAdapter(cmdThis)
                    dtData = New clsRalbetoDtOrdersDetails
                    daThis.Fill(dtData)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table " & _
                """OrdersDetails"": " & exThis.Message, exThis)
        End Try

        ' dtData is assigned only inside the Try, and every failure path throws, so this line is
        ' reached only with a filled table. A table with no matching rows comes back empty, not
        ' Nothing.
        Return dtData
    End Function
    ' Retrieve all rows from the OrdersDetails table. Sort according to 
    ' specified ORDER BY clause.
    ' Columns returned, in table order:
    '   - OrderID
    '   - ProductID
    '   - OrderItemType
    '   - ItemUnitPrice
    '   - ItemQuantity
    '   - OrderItemWeight
    '   - OrderItemQuantity
    '   - ProductPick
    '   - PriceChangeReason
    '   - OrderItemWeightBased
    '   - InPickingList
    '   - OrderItemNote
    '   - OrderDetailsID
    '   - OrderItemPickInfo
    '   - OrderItemCost
    '   - OrderItemStatusCode
    '   - OrderItemReady
    '   - OrderItemIsProduced
    '   - OrdersDetailMinBBD
    '   - OrdersDetailMaxBBD
    '   - OrdersDetailBatchNo
    '   - OrdersDetailLock
    '   - OrdersDetailLockDate
    '   - OrdersDetailLockMachine
    '   - OrdersDetailLevelUpdated
    '   - OrdersDetailCartonCount
    '   - OrdersDetailCartonPicked
    '   - OrdersDetailOnlineLineID
    ' Returns - 
    '   Populated data table.
    ' Throws - 
    '   Thread Abort Exception.
    '   Application Exception.
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection _
        ) As clsRalbetoDtOrdersDetails
        Dim dtData As clsRalbetoDtOrdersDetails
        Dim sSql As String
        Try
            ' Get data from database
            sSql = _
                "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " & _
                "FROM [OrdersDetails] " & _
                "ORDER BY " & CheckOrderByTerms(strOrderBy)
            Using cmdThis As New SqlCommand(sSql, scConnection)
                cmdThis.CommandTimeout = 15
                Using daThis As New SqlDataAdapter(cmdThis)
                    dtData = New clsRalbetoDtOrdersDetails
                    daThis.Fill(dtData)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table " & _
                """OrdersDetails"": " & exThis.Message, exThis)
        End Try

        Return dtData
    End Function
    ' Retrieve selected rows from the OrdersDetails table.
    ' Because table name, column list and WHERE clause can be customized 
    ' in code, there is a risk of SQL injection through this method -  
    ' do not expose this method through a public service.
    ' Columns returned, in table order:
    '   - OrderID
    '   - ProductID
    '   - OrderItemType
    '   - ItemUnitPrice
    '   - ItemQuantity
    '   - OrderItemWeight
    '   - OrderItemQuantity
    '   - ProductPick
    '   - PriceChangeReason
    '   - OrderItemWeightBased
    '   - InPickingList
    '   - OrderItemNote
    '   - OrderDetailsID
    '   - OrderItemPickInfo
    '   - OrderItemCost
    '   - OrderItemStatusCode
    '   - OrderItemReady
    '   - OrderItemIsProduced
    '   - OrdersDetailMinBBD
    '   - OrdersDetailMaxBBD
    '   - OrdersDetailBatchNo
    '   - OrdersDetailLock
    '   - OrdersDetailLockDate
    '   - OrdersDetailLockMachine
    '   - OrdersDetailLevelUpdated
    '   - OrdersDetailCartonCount
    '   - OrdersDetailCartonPicked
    '   - OrdersDetailOnlineLineID
    ' Returns - 
    '   Populated data table.
    ' Throws - 
    '   Thread Abort Exception.
    '   Application Exception.
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsRalbetoDtOrdersDetails
        Dim dtData As clsRalbetoDtOrdersDetails
        Dim sSql As String
        Try
            ' Get data from database
            Dim alstWhere As New List(Of String)
            sSql = _
                "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " & _
                "FROM [OrdersDetails]"
            ' Calling with no parameters gives an empty array. Passing Nothing explicitly makes
            ' For Each throw a NullReferenceException, which is wrapped as an
            ' ApplicationException.
            For Each spThis As SqlParameter In aspParams
                ' The untrimmed name is written into the SQL as the placeholder, so it must be an
                ' "@" variable for the value to bind to it.
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                ' Each parameter name doubles as the column name, so "@OrderID" becomes "[OrderID]
                ' = @OrderID". Trim removes every leading and trailing "@", so "@@ID" also maps to
                ' [ID]. Doubling "]" keeps a name such as "@a]b" inside a single bracketed
                ' identifier, [a]]b].
                alstWhere.Add("[" & _
                    spThis.ParameterName.Trim(New Char() {CChar("@")}).Replace("]", "]]") & _
                    "] = " & _
                    spThis.ParameterName _
                    )
            Next spThis
            ' With no parameters the WHERE is left out and every row is returned. Conditions are
            ' joined with AND, so a row must meet all of them.
            If alstWhere.Count > 0 Then
                sSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If
            Using cmdThis As New SqlCommand(sSql, scConnection)
                cmdThis.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached to this command. ADO.NET lets
                ' a parameter belong to only one collection, and it stays attached after the
                ' command is disposed. Passing the same instances to a second call therefore
                ' throws an ArgumentException, which is wrapped as an ApplicationException.
                cmdThis.Parameters.AddRange(aspParams)
                Using daThis As New SqlDataAdapter(cmdThis)
                    dtData = New clsRalbetoDtOrdersDetails
                    daThis.Fill(dtData)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table " & _
                """OrdersDetails"": " & exThis.Message, exThis)
        End Try

        Return dtData
    End Function
    ' Retrieve selected rows from the OrdersDetails table. Sort according to 
    ' specified ORDER BY clause.
    ' Because table name, column list and WHERE clause can be customized 
    ' in code, there is a risk of SQL injection through this method -  
    ' do not expose this method through a public service.
    ' Columns returned, in table order:
    '   - OrderID
    '   - ProductID
    '   - OrderItemType
    '   - ItemUnitPrice
    '   - ItemQuantity
    '   - OrderItemWeight
    '   - OrderItemQuantity
    '   - ProductPick
    '   - PriceChangeReason
    '   - OrderItemWeightBased
    '   - InPickingList
    '   - OrderItemNote
    '   - OrderDetailsID
    '   - OrderItemPickInfo
    '   - OrderItemCost
    '   - OrderItemStatusCode
    '   - OrderItemReady
    '   - OrderItemIsProduced
    '   - OrdersDetailMinBBD
    '   - OrdersDetailMaxBBD
    '   - OrdersDetailBatchNo
    '   - OrdersDetailLock
    '   - OrdersDetailLockDate
    '   - OrdersDetailLockMachine
    '   - OrdersDetailLevelUpdated
    '   - OrdersDetailCartonCount
    '   - OrdersDetailCartonPicked
    '   - OrdersDetailOnlineLineID
    ' Returns - 
    '   Populated data table.
    ' Throws - 
    '   Thread Abort Exception.
    '   Application Exception.
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsRalbetoDtOrdersDetails
        Dim dtData As clsRalbetoDtOrdersDetails
        Dim sSql As String
        Try
            ' Get data from database
            Dim alstWhere As New List(Of String)
            sSql = _
                "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " & _
                "FROM [OrdersDetails]"
            For Each spThis As SqlParameter In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                alstWhere.Add("[" & _
                    spThis.ParameterName.Trim(New Char() {CChar("@")}).Replace("]", "]]") & _
                    "] = " & _
                    spThis.ParameterName _
                    )
            Next spThis
            ' As above, an empty parameter list means no WHERE and all rows.
            If alstWhere.Count > 0 Then
                sSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended after the filter is
            ' complete.
            sSql &= " ORDER BY " & CheckOrderByTerms(strOrderBy)
            Using cmdThis As New SqlCommand(sSql, scConnection)
                cmdThis.CommandTimeout = 15
                cmdThis.Parameters.AddRange(aspParams)
                Using daThis As New SqlDataAdapter(cmdThis)
                    dtData = New clsRalbetoDtOrdersDetails
                    daThis.Fill(dtData)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table " & _
                """OrdersDetails"": " & exThis.Message, exThis)
        End Try

        Return dtData
    End Function
    ' Retrieve selected rows from the OrdersDetails table.
    ' Because table name, column list and WHERE clause can be customized 
    ' in code, there is a risk of SQL injection through this method -  
    ' do not expose this method through a public service.
    ' Columns returned, in table order:
    '   - OrderID
    '   - ProductID
    '   - OrderItemType
    '   - ItemUnitPrice
    '   - ItemQuantity
    '   - OrderItemWeight
    '   - OrderItemQuantity
    '   - ProductPick
    '   - PriceChangeReason
    '   - OrderItemWeightBased
    '   - InPickingList
    '   - OrderItemNote
    '   - OrderDetailsID
    '   - OrderItemPickInfo
    '   - OrderItemCost
    '   - OrderItemStatusCode
    '   - OrderItemReady
    '   - OrderItemIsProduced
    '   - OrdersDetailMinBBD
    '   - OrdersDetailMaxBBD
    '   - OrdersDetailBatchNo
    '   - OrdersDetailLock
    '   - OrdersDetailLockDate
    '   - OrdersDetailLockMachine
    '   - OrdersDetailLevelUpdated
    '   - OrdersDetailCartonCount
    '   - OrdersDetailCartonPicked
    '   - OrdersDetailOnlineLineID
    ' String values use LIKE matching; other values use exact matching.
    ' Returns - 
    '   Populated data table.
    ' Throws - 
    '   Thread Abort Exception.
    '   Application Exception.
    Friend Shared Function GetDataTableLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsRalbetoDtOrdersDetails
        Dim dtData As clsRalbetoDtOrdersDetails
        Dim sSql As String
        Try
            ' Get data from database
            Dim alstWhere As New List(Of String)
            sSql = _
                "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " & _
                "FROM [OrdersDetails]"
            For Each spThis As SqlParameter In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                ' Only a String value gets LIKE, and the caller must supply any wildcards. "AB%"
                ' matches values starting with AB, while "AB" alone behaves much like =. Any other
                ' value, including a Char, DBNull or Nothing, gets "=".
                If TypeOf (spThis.Value) Is String Then
                    alstWhere.Add("[" & _
                       spThis.ParameterName.Trim(New Char() {CChar("@")}).Replace("]", "]]") & _
                        "] LIKE " & _
                        spThis.ParameterName _
                        )
                Else
                    alstWhere.Add("[" & _
                        spThis.ParameterName.Trim(New Char() {CChar("@")}).Replace("]", "]]") & _
                        "] = " & _
                        spThis.ParameterName _
                        )
                End If
            Next spThis
            If alstWhere.Count > 0 Then
                sSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If
            Using cmdThis As New SqlCommand(sSql, scConnection)
                cmdThis.CommandTimeout = 15
                ' These are the caller's parameter instances, bound by name to the placeholders
                ' built above; the same one-collection rule applies.
                cmdThis.Parameters.AddRange(aspParams)
                Using daThis As New SqlDataAdapter(cmdThis)
                    dtData = New clsRalbetoDtOrdersDetails
                    daThis.Fill(dtData)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table " & _
                """OrdersDetails"": " & exThis.Message, exThis)
        End Try

        Return dtData
    End Function
    ' Retrieve selected rows from the OrdersDetails table. Sort according to 
    ' specified ORDER BY clause.
    ' Because table name, column list and WHERE clause can be customized 
    ' in code, there is a risk of SQL injection through this method -  
    ' do not expose this method through a public service.
    ' Columns returned, in table order:
    '   - OrderID
    '   - ProductID
    '   - OrderItemType
    '   - ItemUnitPrice
    '   - ItemQuantity
    '   - OrderItemWeight
    '   - OrderItemQuantity
    '   - ProductPick
    '   - PriceChangeReason
    '   - OrderItemWeightBased
    '   - InPickingList
    '   - OrderItemNote
    '   - OrderDetailsID
    '   - OrderItemPickInfo
    '   - OrderItemCost
    '   - OrderItemStatusCode
    '   - OrderItemReady
    '   - OrderItemIsProduced
    '   - OrdersDetailMinBBD
    '   - OrdersDetailMaxBBD
    '   - OrdersDetailBatchNo
    '   - OrdersDetailLock
    '   - OrdersDetailLockDate
    '   - OrdersDetailLockMachine
    '   - OrdersDetailLevelUpdated
    '   - OrdersDetailCartonCount
    '   - OrdersDetailCartonPicked
    '   - OrdersDetailOnlineLineID
    ' String values use LIKE matching; other values use exact matching.
    ' Returns - 
    '   Populated data table.
    ' Throws - 
    '   Thread Abort Exception.
    '   Application Exception.
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsRalbetoDtOrdersDetails
        Dim dtData As clsRalbetoDtOrdersDetails
        Dim sSql As String
        Try
            ' Get data from database
            Dim alstWhere As New List(Of String)
            sSql = _
                "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " & _
                "FROM [OrdersDetails]"
            For Each spThis As SqlParameter In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                ' The same rule applies here: only String values get LIKE, and the caller supplies
                ' the wildcards.
                If TypeOf (spThis.Value) Is String Then
                    alstWhere.Add("[" & _
                       spThis.ParameterName.Trim(New Char() {CChar("@")}).Replace("]", "]]") & _
                        "] LIKE " & _
                        spThis.ParameterName _
                        )
                Else
                    alstWhere.Add("[" & _
                        spThis.ParameterName.Trim(New Char() {CChar("@")}).Replace("]", "]]") & _
                        "] = " & _
                        spThis.ParameterName _
                        )
                End If
            Next spThis
            ' With no parameters this returns every row, sorted.
            If alstWhere.Count > 0 Then
                sSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If
            ' Appended after the WHERE clause, as SQL requires; a clause that fails the check
            ' stops the call before the command is created.
            sSql &= " ORDER BY " & CheckOrderByTerms(strOrderBy)
            Using cmdThis As New SqlCommand(sSql, scConnection)
                cmdThis.CommandTimeout = 15
                ' These are the caller's parameter instances; each can belong to only one
                ' command's collection at a time.
                cmdThis.Parameters.AddRange(aspParams)
                Using daThis As New SqlDataAdapter(cmdThis)
                    dtData = New clsRalbetoDtOrdersDetails
                    daThis.Fill(dtData)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table " & _
                """OrdersDetails"": " & exThis.Message, exThis)
        End Try

        Return dtData
    End Function

#End Region

#Region "Methods - Retrieve views"

    ' Retrieve the rows of the OrdersDetails table that match the given 
    ' order and product.
    '   - OrderID
    '   - ProductID
    '   - OrderItemType
    '   - ItemUnitPrice
    '   - ItemQuantity
    '   - OrderItemWeight
    '   - OrderItemQuantity
    '   - ProductPick
    '   - PriceChangeReason
    '   - OrderItemWeightBased
    '   - InPickingList
    '   - OrderItemNote
    '   - OrderDetailsID
    '   - OrderItemPickInfo
    '   - OrderItemCost
    '   - OrderItemStatusCode
    '   - OrderItemReady
    '   - OrderItemIsProduced
    '   - OrdersDetailMinBBD
    '   - OrdersDetailMaxBBD
    '   - OrdersDetailBatchNo
    '   - OrdersDetailLock
    '   - OrdersDetailLockDate
    '   - OrdersDetailLockMachine
    '   - OrdersDetailLevelUpdated
    '   - OrdersDetailCartonCount
    '   - OrdersDetailCartonPicked
    '   - OrdersDetailOnlineLineID
    ' Returns -
    '   Populated data table.
    ' Throws - 
    '   Thread Abort Exception.
    '   Application Exception.
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal intOrderID As Integer, _
        ByVal intProductID As Integer _
        ) As clsRalbetoDtOrdersDetails
        ' This runs the same query as GetDataRow but returns every match as a table; with no
        ' match, the table is empty.
        Dim dtData As clsRalbetoDtOrdersDetails
        Dim sSql As String
        Try
            ' Get data from database
            sSql = _
                "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " & _
                "FROM [OrdersDetails] " & _
                "WHERE [OrderID] = @OrderID " & _
                "AND [ProductID] = @ProductID"
            Using cmdThis As New SqlCommand(sSql, scConnection)
                cmdThis.CommandTimeout = 15
                cmdThis.Parameters.AddWithValue("@OrderID", intOrderID)
                cmdThis.Parameters.AddWithValue("@ProductID", intProductID)
                Using daThis As New SqlDataAdapter(cmdThis)
                    dtData = New clsRalbetoDtOrdersDetails
                    ' An order and product with no rows gives an empty table.
                    daThis.Fill(dtData)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table " & _
                """OrdersDetails"": " & exThis.Message, exThis)
        End Try

        Return dtData
    End Function
    ' Retrieve the rows of the OrdersDetails table that match the given 
    ' order and product. Sort according to specified ORDER BY clause.
    '   - OrderID
    '   - ProductID
    '   - OrderItemType
    '   - ItemUnitPrice
    '   - ItemQuantity
    '   - OrderItemWeight
    '   - OrderItemQuantity
    '   - ProductPick
    '   - PriceChangeReason
    '   - OrderItemWeightBased
    '   - InPickingList
    '   - OrderItemNote
    '   - OrderDetailsID
    '   - OrderItemPickInfo
    '   - OrderItemCost
    '   - OrderItemStatusCode
    '   - OrderItemReady
    '   - OrderItemIsProduced
    '   - OrdersDetailMinBBD
    '   - OrdersDetailMaxBBD
    '   - OrdersDetailBatchNo
    '   - OrdersDetailLock
    '   - OrdersDetailLockDate
    '   - OrdersDetailLockMachine
    '   - OrdersDetailLevelUpdated
    '   - OrdersDetailCartonCount
    '   - OrdersDetailCartonPicked
    '   - OrdersDetailOnlineLineID
    ' Returns -
    '   Populated data table.
    ' Throws - 
    '   Thread Abort Exception.
    '   Application Exception.
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal intOrderID As Integer, _
        ByVal intProductID As Integer _
        ) As clsRalbetoDtOrdersDetails
        Dim dtData As clsRalbetoDtOrdersDetails
        Dim sSql As String
        Try
            ' Get data from database
            sSql = _
                "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " & _
                "FROM [OrdersDetails] " & _
                "WHERE [OrderID] = @OrderID " & _
                "AND [ProductID] = @ProductID ORDER BY " & CheckOrderByTerms(strOrderBy)
            Using cmdThis As New SqlCommand(sSql, scConnection)
                cmdThis.CommandTimeout = 15
                cmdThis.Parameters.AddWithValue("@OrderID", intOrderID)
                cmdThis.Parameters.AddWithValue("@ProductID", intProductID)
                Using daThis As New SqlDataAdapter(cmdThis)
                    dtData = New clsRalbetoDtOrdersDetails
                    daThis.Fill(dtData)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table " & _
                """OrdersDetails"": " & exThis.Message, exThis)
        End Try

        Return dtData
    End Function

#End Region

#Region "Methods - Retrieve data sets"

    ' Retrieve all rows from the OrdersDetails table into a data set.
    ' Columns returned are the same as for GetDataTable.
    ' Returns - 
    '   Populated data set.
    ' Throws - 
    '   Thread Abort Exception.
    '   Application Exception.
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection _
        ) As clsRalbetoDsOrdersDetails
        Dim dsData As clsRalbetoDsOrdersDetails
        Dim sSql As String
        Try
            ' Get data from database
            sSql = _
                "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " & _
                "FROM [OrdersDetails]"
            Using cmdThis As New SqlCommand(sSql, scConnection)
                cmdThis.CommandTimeout = 15
                Using daThis As New SqlDataAdapter(cmdThis)
                    dsData = New clsRalbetoDsOrdersDetails
                    ' The string names the target table: Fill loads the rows into the data set's
                    ' table with that name, adding one if the data set has none.
                    daThis.Fill(dsData, "OrdersDetails")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table " & _
                """OrdersDetails"": " & exThis.Message, exThis)
        End Try

        Return dsData
    End Function
    ' Retrieve all rows from the OrdersDetails table into a data set. Sort 
    ' according to specified ORDER BY clause.
    ' Columns returned are the same as for GetDataTable.
    ' Returns - 
    '   Populated data set.
    ' Throws - 
    '   Thread Abort Exception.
    '   Application Exception.
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection _
        ) As clsRalbetoDsOrdersDetails
        Dim dsData As clsRalbetoDsOrdersDetails
        Dim sSql As String
        Try
            ' Get data from database
            sSql = _
                "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " & _
                "FROM [OrdersDetails] " & _
                "ORDER BY " & CheckOrderByTerms(strOrderBy)
            Using cmdThis As New SqlCommand(sSql, scConnection)
                cmdThis.CommandTimeout = 15
                Using daThis As New SqlDataAdapter(cmdThis)
                    dsData = New clsRalbetoDsOrdersDetails
                    ' Rows go into the data set table named "OrdersDetails", in the order given by
                    ' the checked clause.
                    daThis.Fill(dsData, "OrdersDetails")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table " & _
                """OrdersDetails"": " & exThis.Message, exThis)
        End Try

        Return dsData
    End Function
    ' Retrieve selected rows from the OrdersDetails table into a data set.
    ' Because table name, column list and WHERE clause can be customized 
    ' in code, there is a risk of SQL injection through this method -  
    ' do not expose this method through a public service.
    ' Columns returned are the same as for GetDataTable.
    ' Returns - 
    '   Populated data set.
    ' Throws - 
    '   Thread Abort Exception.
    '   Application Exception.
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsRalbetoDsOrdersDetails
        Dim dsData As clsRalbetoDsOrdersDetails
        Dim sSql As String
        Try
            ' Get data from database
            Dim alstWhere As New List(Of String)
            sSql = _
                "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " & _
                "FROM [OrdersDetails]"
            For Each spThis As SqlParameter In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                ' Same mapping as GetDataTable: "@Name" becomes "[Name] = @Name".
                alstWhere.Add("[" & _
                    spThis.ParameterName.Trim(New Char() {CChar("@")}).Replace("]", "]]") & _
                    "] = " & _
                    spThis.ParameterName _
                    )
            Next spThis
            If alstWhere.Count > 0 Then
                sSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If
            Using cmdThis As New SqlCommand(sSql, scConnection)
                cmdThis.CommandTimeout = 15
                cmdThis.Parameters.AddRange(aspParams)
                Using daThis As New SqlDataAdapter(cmdThis)
                    dsData = New clsRalbetoDsOrdersDetails
                    ' Rows go into the data set table named "OrdersDetails", filtered by the same
                    ' AND-joined conditions as GetDataTable.
                    daThis.Fill(dsData, "OrdersDetails")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table " & _
                """OrdersDetails"": " & exThis.Message, exThis)
        End Try

        Return dsData
    End Function

#End Region

#Region "Methods - Helpers"

    ' Check that an ORDER BY clause holds only column names, each 
    ' optionally followed by ASC or DESC.
    ' Returns -
    '   The clause unchanged.
    ' Throws -
    '   Argument Exception.
    Private Shared Function CheckOrderByTerms( _
        ByVal strOrderBy As String _
        ) As String
        ' A term is a plain word or a bracketed name, optionally joined to further parts with dots
        ' and optionally followed by ASC or DESC. For example, "[OrderID] DESC, dbo.ProductID"
        ' passes, while "OrderID;" or "OrderID + 1" is rejected. Because \w also matches digits, a
        ' column ordinal such as "1 DESC" passes too. A bracketed name may not contain "]", so a
        ' name escaped as "]]" is rejected.
        Dim strTerm As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?"
        ' Nothing, an empty string and a blank string all fail here, since at least one term is
        ' required. The pattern must cover the whole string, so a string that passes is returned
        ' as given and spliced into the SQL text unchanged. This ArgumentException is raised
        ' inside the callers' Try blocks, so their callers receive it wrapped in an
        ' ApplicationException.
        If strOrderBy Is Nothing OrElse _
            Not Regex.IsMatch(strOrderBy, "^\s*" & strTerm & "(\s*,\s*" & strTerm & ")*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

#End Region

End Class
