Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

    ''' <summary>
    ''' Retrieves a record from the database table "OrdersDetails" into a clsRalbetoDrOrdersDetails object
    ''' </summary>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <param name="intOrderID">Record value for column "OrderID" used to find the row</param>
    ''' <param name="intProductID">Record value for column "ProductID" used to find the row</param>
    ''' <returns>A required clsRalbetoDrOrdersDetails containing the required record; 
    ''' otherwise nothing (if not found)</returns>
    Friend Shared Function GetDataRow(
     ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal intOrderID As Integer, ByVal intProductID As Integer
     ) As clsRalbetoDrOrdersDetails
        ' Starts as Nothing and stays Nothing when no row matches, which is how callers learn the
        ' pair was not found.
        Dim drOrdersDetails As clsRalbetoDrOrdersDetails = Nothing

        ' Everything inside this Try, parameter setup included, reaches the caller through the
        ' wrapping handler below.
        Try
            ' Create a string containing SQL-Query
            Const cstrSql As String =
             "SELECT " &
                "[OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], " &
                "[OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], " &
                "[OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], " &
                "[OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], " &
                "[OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], " &
                "[OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " &
             "FROM [OrdersDetails] " &
             "WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

            ' Create a new SQL-Command cmCommand with text strSql and connection scConnection
            Using cmCommand As New SqlClient.SqlCommand(cstrSql, scConnection, stTransaction)
                ' Fifteen seconds, half the SqlCommand default of 30. A slower query ends in a
                ' timeout SqlException, which the handler below wraps.
                cmCommand.CommandTimeout = 15

                ' Add required parameters to cmCommand to allow retrieval of the required row
                With cmCommand.Parameters
                    ' AddWithValue infers SqlDbType.Int from the Integer arguments. The names must
                    ' match the @ placeholders in the query text exactly.
                    .AddWithValue("@OrderID", intOrderID)
                    .AddWithValue("@ProductID", intProductID)
                End With

                ' Create a new SQL-DataAdapter sdaAdapter with SQL-Command cmCommand
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Create a new DataTable and fill it with the record from the database
                    Using dtOrdersDetails As New clsRalbetoDtOrdersDetails
                        ' Fill opens scConnection if it is closed and closes it afterwards, and
                        ' leaves an already open connection open. When stTransaction is not
                        ' Nothing it must belong to scConnection, or the command fails before any
                        ' row is read. Result columns are matched to the typed table by name, so
                        ' the SELECT list must keep the typed table's column names.
                        sdaAdapter.Fill(dtOrdersDetails)

                        ' Is the required row in the DataTable
                        If dtOrdersDetails.Rows.Count > 0 Then
                            ' Yes, return that row
                            drOrdersDetails = CType(dtOrdersDetails.Rows(0), clsRalbetoDrOrdersDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that an aborting thread is not
            ' reported as a data error by the general handler below.
            Throw
        Catch exException As Exception
            ' Every other failure ends up here as an ApplicationException prefixed with the method
            ' name: timeouts, SQL errors, and a row that fails the cast to clsRalbetoDrOrdersDetails.
            ' The original exception stays in InnerException, so callers that need SqlException
            ' details must look there.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table ""OrdersDetails"": " & exException.Message, exException)
        End Try

        ' This is Nothing when the pair matched no row. If the pair matches several rows, only the
        ' first is returned, and without ORDER BY the order of those rows is not defined.
        Return drOrdersDetails
    End Function

    ''' <summary>
    ''' Retrieves all records from the database table "OrdersDetails" into a clsRalbetoDtOrdersDetails object
    ''' </summary>
    ''' <param name="scConnection">Database connection to be used</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <returns>A clsRalbetoDtOrdersDetails containing the all records retrieved from the table</returns>
    Friend Shared Function GetDataTable(
     ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction
     ) As clsRalbetoDtOrdersDetails
        ' This is assigned only inside the Using blocks. Every path that skips the assignment
        ' throws, so Return never sees it unassigned.
        Dim dtOrdersDetails As clsRalbetoDtOrdersDetails
        Try
            ' Create a string containing SQL-Query
            Const cstrSql As String =
             "SELECT " &
                "[OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], " &
                "[OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], " &
                "[OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], " &
                "[OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], " &
                "[OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], " &
                "[OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " &
             "FROM [OrdersDetails]"

            ' Create a new SQL-Command cmCommand with text strSql and connection scConnection
            Using cmCommand As New SqlClient.SqlCommand(cstrSql, scConnection, stTransaction)
                ' There is no WHERE clause, so the whole table is read. On a large table the
                ' 15-second limit is the first thing a caller will hit.
                cmCommand.CommandTimeout = 15

                ' Create a new SQL-DataAdapter sdaAdapter with SQL-Command cmCommand
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Create a new DataTable and fill it with the record from the database
                    dtOrdersDetails = New clsRalbetoDtOrdersDetails
                    ' An empty table yields an empty typed table, never Nothing.
                    sdaAdapter.Fill(dtOrdersDetails)
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exException As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & exException.Message, exException)
        End Try

        Return dtOrdersDetails
    End Function

    ''' <summary>
    ''' Retrieves all records from the database table "OrdersDetails" into a clsRalbetoDtOrdersDetails object
    ''' </summary>
    ''' <param name="scConnection">Database connection to be used</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <returns>A clsRalbetoDtOrdersDetails containing the all records retrieved from the table</returns>
    Friend Shared Function GetDataTableSort(
     ByVal strOrderBy As String,
     ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction
     ) As clsRalbetoDtOrdersDetails
        Dim dtOrdersDetails As clsRalbetoDtOrdersDetails
        ' CheckOrderBy runs inside the Try. A rejected sort clause therefore reaches the caller as
        ' the wrapped ApplicationException below, with the check's own message appended.
        Try
            ' Make sure the sort clause holds nothing but column names and sort keywords
            CheckOrderBy(strOrderBy)

            ' Create a string containing SQL-Query
            Dim cstrSql As String =
             "SELECT " &
                "[OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], " &
                "[OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], " &
                "[OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], " &
                "[OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], " &
                "[OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], " &
                "[OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " &
             "FROM [OrdersDetails] " &
             If(String.IsNullOrEmpty(strOrderBy), "", "ORDER BY " & strOrderBy)

            ' Create a new SQL-Command cmCommand with text strSql and connection scConnection
            Using cmCommand As New SqlClient.SqlCommand(cstrSql, scConnection, stTransaction)
                ' strOrderBy is part of the command text rather than a parameter, because ORDER BY
                ' cannot take a column name as a parameter value. It must pass CheckOrderBy before
                ' the text is built.
                cmCommand.CommandTimeout = 15

                ' Create a new SQL-DataAdapter sdaAdapter with SQL-Command cmCommand
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Create a new DataTable and fill it with the record from the database
                    dtOrdersDetails = New clsRalbetoDtOrdersDetails
                    sdaAdapter.Fill(dtOrdersDetails)
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exException As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & exException.Message, exException)
        End Try

        Return dtOrdersDetails
    End Function

    ''' <summary>
    ''' Retrieves specific records from the database table "OrdersDetails" into a clsRalbetoDtOrdersDetails object
    ''' </summary>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <param name="aspParams">Optional parameters to be used to select the records to be retrieved</param>
    ''' <returns>A clsRalbetoDtOrdersDetails containing the required records</returns>
    Friend Shared Function GetDataTable(
     ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction,
     ParamArray aspParams() As SqlClient.SqlParameter
     ) As clsRalbetoDtOrdersDetails
        Dim dtOrdersDetails As clsRalbetoDtOrdersDetails
        Try
            Dim strSql As String
            ' One condition is collected per parameter and the conditions are joined with AND, so
            ' a row is returned only if every filter holds.
            Dim lstWhere As New List(Of String)

            ' Create a string containing SQL-Query
            strSql =
             "SELECT " &
                "[OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], " &
                "[OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], " &
                "[OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], " &
                "[OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], " &
                "[OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], " &
                "[OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " &
             "FROM [OrdersDetails]"

            ' Construct and add the WHERE clause, based on the filter parameters,
            ' to the query string
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Perform some basic validation of the parameter collection
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' A name without a leading '@' is refused because the same name serves both as
                    ' the placeholder and, stripped of '@', as the column name. The throw is
                    ' inside the Try, so the caller sees it wrapped.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The column name comes from the parameter name, so "@OrderID" gives "[OrderID] =
                ' @OrderID". Parameter names must therefore equal column names. Trim removes '@'
                ' from both ends of the name.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is left off and every row is returned.
            If lstWhere.Count > 0 Then
                ' For example, @OrderID and @ProductID give " WHERE [OrderID] = @OrderID AND
                ' [ProductID] = @ProductID".
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create a new SQL-Command cmCommand with text strSql and connection scConnection
            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The caller's SqlParameter objects themselves are added to this command below. A
                ' SqlParameter can sit in only one parameter collection at a time, so callers pass
                ' fresh objects to each call.
                cmCommand.CommandTimeout = 15

                ' Add required parameters to cmCommand to allow retrieval of the required row(s)
                cmCommand.Parameters.AddRange(aspParams)

                ' Create a new SQL-DataAdapter sdaAdapter with SQL-Command cmCommand
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Create a new DataTable and fill it with the record from the database
                    dtOrdersDetails = New clsRalbetoDtOrdersDetails
                    ' When no row meets the filters, an empty typed table is returned, not
                    ' Nothing.
                    sdaAdapter.Fill(dtOrdersDetails)
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exException As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & exException.Message, exException)
        End Try

        Return dtOrdersDetails
    End Function

    ''' <summary>
    ''' Retrieves specific records from the database table "OrdersDetails" into a clsRalbetoDtOrdersDetails object
    ''' </summary>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <param name="aspParams">Optional parameters to be used to select the records to be retrieved</param>
    ''' <returns>A clsRalbetoDtOrdersDetails containing the required records</returns>
    Friend Shared Function GetDataTableSort(
     ByVal strOrderBy As String,
     ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction,
     ParamArray aspParams() As SqlClient.SqlParameter
     ) As clsRalbetoDtOrdersDetails
        Dim dtOrdersDetails As clsRalbetoDtOrdersDetails
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)

            ' Create a string containing SQL-Query
            strSql =
             "SELECT " &
                "[OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], " &
                "[OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], " &
                "[OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], " &
                "[OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], " &
                "[OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], " &
                "[OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " &
             "FROM [OrdersDetails]"

            ' Construct and add the WHERE clause, based on the filter parameters,
            ' to the query string
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Perform some basic validation of the parameter collection
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The same naming rule applies as in GetDataTable: the parameter name minus '@'
                ' must be the column name.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Make sure the sort clause holds nothing but column names and sort keywords
            CheckOrderBy(strOrderBy)
            ' This is appended after the WHERE clause, since ORDER BY must follow it in SQL, and
            ' CheckOrderBy must stay ahead of the concatenation. For example, "[ProductID] DESC"
            ' gives "... WHERE [OrderID] = @OrderID ORDER BY [ProductID] DESC".
            If Not String.IsNullOrEmpty(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            ' Create a new SQL-Command cmCommand with text strSql and connection scConnection
            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15

                ' Add required parameters to cmCommand to allow retrieval of the required row(s)
                cmCommand.Parameters.AddRange(aspParams)

                ' Create a new SQL-DataAdapter sdaAdapter with SQL-Command cmCommand
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Create a new DataTable and fill it with the record from the database
                    dtOrdersDetails = New clsRalbetoDtOrdersDetails
                    sdaAdapter.Fill(dtOrdersDetails)
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exException As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & exException.Message, exException)
        End Try

        Return dtOrdersDetails
    End Function

    ''' <summary>
    ''' Retrieves specific records from the database table "OrdersDetails" into a clsRalbetoDtOrdersDetails object
    ''' </summary>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <param name="aspParams">Optional parameters to be used to select the records to be retrieved</param>
    ''' <returns>A clsRalbetoDtOrdersDetails containing the required records</returns>
    Friend Shared Function GetDataTableLike(
     ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction,
     ParamArray aspParams() As SqlClient.SqlParameter
     ) As clsRalbetoDtOrdersDetails
        Dim dtOrdersDetails As clsRalbetoDtOrdersDetails
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)

            ' Create a string containing SQL-Query
            strSql =
             "SELECT " &
                "[OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], " &
                "[OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], " &
                "[OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], " &
                "[OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], " &
                "[OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], " &
                "[OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " &
             "FROM [OrdersDetails]"

            ' Construct and add the WHERE clause, based on the filter parameters,
            ' to the query string
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Perform some basic validation of the parameter collection
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' LIKE or = is chosen from the runtime type of Value, not from SqlDbType. Any
                ' String value gets LIKE, whatever type the parameter declares.
                If TypeOf spParam.Value Is String Then
                    ' The caller supplies the wildcards in the value, so "%urgent%" matches any
                    ' text containing "urgent". A value without '%' matches only the whole text,
                    ' though '_' and '[' in it still act as pattern characters.
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, dates and any other non-String values are compared for equality.
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                ' For example, @OrderItemNote = "%urgent%" with @OrderID = 5 gives " WHERE
                ' [OrderItemNote] LIKE @OrderItemNote AND [OrderID] = @OrderID".
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create a new SQL-Command cmCommand with text strSql and connection scConnection
            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15

                ' Add required parameters to cmCommand to allow retrieval of the required row(s)
                cmCommand.Parameters.AddRange(aspParams)

                ' Create a new SQL-DataAdapter sdaAdapter with SQL-Command cmCommand
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Create a new DataTable and fill it with the record from the database
                    dtOrdersDetails = New clsRalbetoDtOrdersDetails
                    sdaAdapter.Fill(dtOrdersDetails)
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exException As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & exException.Message, exException)
        End Try

        Return dtOrdersDetails
    End Function

    ''' <summary>
    ''' Retrieves specific records from the database table "OrdersDetails" into a clsRalbetoDtOrdersDetails object
    ''' </summary>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <param name="aspParams">Optional parameters to be used to select the records to be retrieved</param>
    ''' <returns>A clsRalbetoDtOrdersDetails containing the required records</returns>
    Friend Shared Function GetDataTableLikeSort(
     ByVal strOrderBy As String,
     ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction,
     ParamArray aspParams() As SqlClient.SqlParameter
     ) As clsRalbetoDtOrdersDetails
        Dim dtOrdersDetails As clsRalbetoDtOrdersDetails
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)

            ' Create a string containing SQL-Query
            strSql =
             "SELECT " &
                "[OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], " &
                "[OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], " &
                "[OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], " &
                "[OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], " &
                "[OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], " &
                "[OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " &
             "FROM [OrdersDetails]"

            ' Construct and add the WHERE clause, based on the filter parameters,
            ' to the query string
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Perform some basic validation of the parameter collection
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The same rule applies as in GetDataTableLike: String values become LIKE patterns
                ' and everything else is compared with =.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Make sure the sort clause holds nothing but column names and sort keywords
            CheckOrderBy(strOrderBy)
            ' CheckOrderBy limits the characters in the clause and compares its words with the
            ' table's columns and sort keywords. A clause that is still malformed reaches SQL
            ' Server, fails there, and is wrapped below.
            If Not String.IsNullOrEmpty(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            ' Create a new SQL-Command cmCommand with text strSql and connection scConnection
            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15

                ' Add required parameters to cmCommand to allow retrieval of the required row(s)
                cmCommand.Parameters.AddRange(aspParams)

                ' Create a new SQL-DataAdapter sdaAdapter with SQL-Command cmCommand
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Create a new DataTable and fill it with the record from the database
                    dtOrdersDetails = New clsRalbetoDtOrdersDetails
                    sdaAdapter.Fill(dtOrdersDetails)
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exException As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & exException.Message, exException)
        End Try

        Return dtOrdersDetails
    End Function

    ''' <summary>
    ''' Retrieves specific records from the database table "OrdersDetails" into a clsRalbetoDtOrdersDetails object
    ''' </summary>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <param name="intOrderID">Record value for column "OrderID" used to find the row</param>
    ''' <param name="intProductID">Record value for column "ProductID" used to find the row</param>
    ''' <returns>A clsRalbetoDtOrdersDetails containing the required records</returns>
    Friend Shared Function GetDataTable(
     ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal intOrderID As Integer, ByVal intProductID As Integer
     ) As clsRalbetoDtOrdersDetails
        ' Unlike GetDataRow, this returns every row matching the pair, and an empty table rather
        ' than Nothing when none match.
        Dim dtOrdersDetails As clsRalbetoDtOrdersDetails
        Try
            ' Create a string containing SQL-Query
            Const cstrSql As String =
             "SELECT " &
                "[OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], " &
                "[OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], " &
                "[OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], " &
                "[OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], " &
                "[OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], " &
                "[OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " &
             "FROM [OrdersDetails] " &
             "WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

            ' Create a new SQL-Command cmCommand with text strSql and connection scConnection
            Using cmCommand As New SqlClient.SqlCommand(cstrSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15

                ' Add required parameters to cmCommand to allow retrieval of the required row
                With cmCommand.Parameters
                    .AddWithValue("@OrderID", intOrderID)
                    .AddWithValue("@ProductID", intProductID)
                End With

                ' Create a new SQL-DataAdapter sdaAdapter with SQL-Command cmCommand
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Create a new DataTable and fill it with the record from the database
                    dtOrdersDetails = New clsRalbetoDtOrdersDetails
                    sdaAdapter.Fill(dtOrdersDetails)
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exException As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & exException.Message, exException)
        End Try

        Return dtOrdersDetails
    End Function

    ''' <summary>
    ''' Retrieves specific records from the database table "OrdersDetails" into a clsRalbetoDtOrdersDetails object
    ''' </summary>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <param name="intOrderID">Record value for column "OrderID" used to find the row</param>
    ''' <param name="intProductID">Record value for column "ProductID" used to find the row</param>
    ''' <returns>A clsRalbetoDtOrdersDetails containing the required records</returns>
    Friend Shared Function GetDataTableSort(
     ByVal strOrderBy As String,
     ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal intOrderID As Integer, ByVal intProductID As Integer
     ) As clsRalbetoDtOrdersDetails
        Dim dtOrdersDetails As clsRalbetoDtOrdersDetails
        ' The clause is checked before the query text is built, so a rejected clause means no
        ' query is sent.
        Try
            ' Make sure the sort clause holds nothing but column names and sort keywords
            CheckOrderBy(strOrderBy)

            ' Create a string containing SQL-Query
            Dim cstrSql As String =
             "SELECT " &
                "[OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], " &
                "[OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], " &
                "[OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], " &
                "[OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], " &
                "[OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], " &
                "[OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " &
             "FROM [OrdersDetails] " &
             "WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID " &
             If(String.IsNullOrEmpty(strOrderBy), "", "ORDER BY " & strOrderBy)

            ' Create a new SQL-Command cmCommand with text strSql and connection scConnection
            Using cmCommand As New SqlClient.SqlCommand(cstrSql, scConnection, stTransaction)
                ' ORDER BY only orders the rows that match the pair. It adds nothing when the pair
                ' matches at most one row.
                cmCommand.CommandTimeout = 15

                ' Add required parameters to cmCommand to allow retrieval of the required row
                With cmCommand.Parameters
                    .AddWithValue("@OrderID", intOrderID)
                    .AddWithValue("@ProductID", intProductID)
                End With

                ' Create a new SQL-DataAdapter sdaAdapter with SQL-Command cmCommand
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Create a new DataTable and fill it with the record from the database
                    dtOrdersDetails = New clsRalbetoDtOrdersDetails
                    sdaAdapter.Fill(dtOrdersDetails)
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exException As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & exException.Message, exException)
        End Try

        Return dtOrdersDetails
    End Function

    ''' <summary>
    ''' Retrieves all records from the database table "OrdersDetails" into a clsRalbetoDsOrdersDetails object
    ''' </summary>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <returns>A clsRalbetoDsOrdersDetails containing the all records retrieved from the table</returns>
    Friend Shared Function GetDataSet(
     ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction
     ) As clsRalbetoDsOrdersDetails
        ' The returned dataset holds the rows under the table name "OrdersDetails".
        Dim dsOrdersDetails As clsRalbetoDsOrdersDetails
        Try
            ' Create a string containing SQL-Query
            Const cstrSql As String =
             "SELECT " &
                "[OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], " &
                "[OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], " &
                "[OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], " &
                "[OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], " &
                "[OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], " &
                "[OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " &
             "FROM [OrdersDetails]"

            ' Create a new SQL-Command cmCommand with text strSql and connection scConnection
            Using cmCommand As New SqlClient.SqlCommand(cstrSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15

                ' Create a new SQL-DataAdapter sdaAdapter with SQL-Command cmCommand
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Create a new DataSet and fill it with the records from the database
                    dsOrdersDetails = New clsRalbetoDsOrdersDetails
                    ' Fill with a source table name puts the rows into the dataset table of that
                    ' name. If the typed dataset has no table called "OrdersDetails", Fill adds a
                    ' new untyped one instead, so this name must match the typed dataset's table.
                    sdaAdapter.Fill(dsOrdersDetails, "OrdersDetails")
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exException As Exception
            ' The prefix names GetDataSet so callers can tell a dataset read from the table
            ' overloads.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & exException.Message, exException)
        End Try

        Return dsOrdersDetails
    End Function

    ''' <summary>
    ''' Retrieves all records from the database table "OrdersDetails" into a clsRalbetoDsOrdersDetails object
    ''' </summary>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <returns>A clsRalbetoDsOrdersDetails containing the all records retrieved from the table</returns>
    Friend Shared Function GetDataSetSort(
     ByVal strOrderBy As String,
     ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction
     ) As clsRalbetoDsOrdersDetails
        Dim dsOrdersDetails As clsRalbetoDsOrdersDetails
        Try
            ' Make sure the sort clause holds nothing but column names and sort keywords
            CheckOrderBy(strOrderBy)

            ' Create a string containing SQL-Query
            Dim cstrSql As String =
             "SELECT " &
                "[OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], " &
                "[OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], " &
                "[OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], " &
                "[OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], " &
                "[OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], " &
                "[OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " &
             "FROM [OrdersDetails] " &
             If(String.IsNullOrEmpty(strOrderBy), "", "ORDER BY " & strOrderBy)

            ' Create a new SQL-Command cmCommand with text strSql and connection scConnection
            Using cmCommand As New SqlClient.SqlCommand(cstrSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15

                ' Create a new SQL-DataAdapter sdaAdapter with SQL-Command cmCommand
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Create a new DataSet and fill it with the records from the database
                    dsOrdersDetails = New clsRalbetoDsOrdersDetails
                    ' The rows go into the "OrdersDetails" table in the order given by strOrderBy.
                    sdaAdapter.Fill(dsOrdersDetails, "OrdersDetails")
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exException As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & exException.Message, exException)
        End Try

        Return dsOrdersDetails
    End Function

    ''' <summary>
    ''' Retrieves specific records from the database table "OrdersDetails" into a clsRalbetoDsOrdersDetails object
    ''' </summary>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <param name="aspParams">Optional parameters to be used to select the records to be retrieved</param>
    ''' <returns>A clsRalbetoDsOrdersDetails containing the required records</returns>
    Friend Shared Function GetDataSet(
     ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction,
     ParamArray aspParams() As SqlClient.SqlParameter
     ) As clsRalbetoDsOrdersDetails
        Dim dsOrdersDetails As clsRalbetoDsOrdersDetails
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)

            ' Create a string containing SQL-Query
            strSql =
             "SELECT " &
                "[OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], " &
                "[OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], " &
                "[OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], " &
                "[OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], " &
                "[OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], " &
                "[OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] " &
             "FROM [OrdersDetails]"

            ' Construct and add the WHERE clause, based on the filter parameters,
            ' to the query string
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Perform some basic validation of the parameter collection
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The naming rule is the same as in GetDataTable: "@OrderID" filters column
                ' [OrderID].
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create a new SQL-Command cmCommand with text strSql and connection scConnection
            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15

                ' Add required parameters to cmCommand to allow retrieval of the required row(s)
                cmCommand.Parameters.AddRange(aspParams)

                ' Create a new SQL-DataAdapter sdaAdapter with SQL-Command cmCommand
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Create a new DataSet and fill it with the records from the database
                    dsOrdersDetails = New clsRalbetoDsOrdersDetails
                    ' An empty result leaves the dataset's "OrdersDetails" table empty rather than
                    ' returning Nothing.
                    sdaAdapter.Fill(dsOrdersDetails, "OrdersDetails")
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exException As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & exException.Message, exException)
        End Try

        Return dsOrdersDetails
    End Function

    ''' <summary>
    ''' Checks that a sort clause holds only column names, brackets, commas and sort keywords
    ''' </summary>
    ''' <param name="strOrderBy">Sort clause to be checked</param>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' Nothing is let through without error, because the loop below cannot enumerate it.
        If strOrderBy Is Nothing Then Return

        ' Characters are checked one at a time. Word order is not checked.
        For Each chrChar As Char In strOrderBy
            ' Allowed characters are letters, digits, whitespace, and the marks _ [ ] , . so
            ' "[OrderID] DESC, [ProductID]" and "[OrdersDetails].[OrderID]" pass. Quotes,
            ' semicolons, hyphens, parentheses and '@' are refused, which rules out string
            ' literals, statement separators, "--" comments, function calls and variables.
            ' Char.IsLetterOrDigit accepts non-Latin letters and digits too.
            If Not (Char.IsLetterOrDigit(chrChar) OrElse Char.IsWhiteSpace(chrChar) OrElse "_[],.".IndexOf(chrChar) >= 0) Then
                ' The whole clause is quoted in the message. Callers see it inside the
                ' ApplicationException raised by the calling method's handler.
                Throw New ApplicationException("Invalid character in ORDER BY clause: " & strOrderBy)
            End If
        Next

        ' Every word must be a column of this table, the table name, ASC, DESC or a column number.
        Dim hsAllowed As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "OrderID", "ProductID", "OrderItemType", "ItemUnitPrice", "ItemQuantity",
            "OrderItemWeight", "OrderItemQuantity", "ProductPick", "PriceChangeReason",
            "OrderItemWeightBased", "InPickingList", "OrderItemNote", "OrderDetailsID",
            "OrderItemPickInfo", "OrderItemCost", "OrderItemStatusCode", "OrderItemReady",
            "OrderItemIsProduced", "OrdersDetailMinBBD", "OrdersDetailMaxBBD",
            "OrdersDetailBatchNo", "OrdersDetailLock", "OrdersDetailLockDate",
            "OrdersDetailLockMachine", "OrdersDetailLevelUpdated",
            "OrdersDetailCartonCount", "OrdersDetailCartonPicked", "OrdersDetailOnlineLineID",
            "OrdersDetails", "ASC", "DESC"}
        For Each strWord As String In System.Text.RegularExpressions.Regex.Split(strOrderBy, "[\s\[\],.]+")
            If strWord.Length > 0 AndAlso Not hsAllowed.Contains(strWord) AndAlso
             Not System.Text.RegularExpressions.Regex.IsMatch(strWord, "^[0-9]+$") Then
                Throw New ApplicationException("Invalid word in ORDER BY clause: " & strOrderBy)
            End If
        Next
    End Sub

End Class
