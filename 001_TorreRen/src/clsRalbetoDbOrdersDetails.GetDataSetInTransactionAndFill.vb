' Reads rows of the OrdersDetails table into a DataSet through SqlClient. The GetDataSet and
' GetRecord methods return a new clsRalbetoDsOrdersDetails, and the Fill methods add rows to a
' DataSet the caller passes in. Every method starts from the same fixed column list. Methods that
' take SqlParameters turn each parameter name into a column test joined with AND, using "=", or
' LIKE for string values in the Like variants. Sort variants append an ORDER BY once
' CheckOrderByTerms has seen the text, methods given an SqlTransaction run inside it, and any
' failure other than a thread abort comes back as an ApplicationException that wraps the original.
Option Explicit On
Option Strict On

Imports Microsoft.VisualBasic
Imports System
Imports System.Data

Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

#Region "Fetch - with optional sort"

    ''' <summary>
    ''' GetDataSet based on business object type
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String,
                                 scConnection As SqlClient.SqlConnection,
                                 stTransaction As SqlClient.SqlTransaction,
                                 ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersDetails
        ' strCommandText is built in up to three steps: the fixed SELECT, then an optional WHERE,
        ' then an optional ORDER BY. Parameter values never enter this text; only their names are
        ' written into it as placeholders.
        Dim strCommandText As String
        Try
            Dim asParamText As New List(Of String)  ' Store parameter text.

            '------------------------------------------------------------------
            ' Initialise CommandText.
            '------------------------------------------------------------------
            strCommandText = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], " &
                "[ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], " &
                "[OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

            '------------------------------------------------------------------
            ' Build the WHERE clause as required
            ' (default blank so *all* records returned).
            '------------------------------------------------------------------
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name check throws inside the Try, so the caller receives it wrapped by the
                ' general Catch below. The result is an ApplicationException with the GetDataSet
                ' prefix, and its inner exception holds this "missing leading '@'" message. The
                ' '@' is required because the same name is written into the SQL as the
                ' placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips every '@' from both ends of the name, so "@OrderID" yields
                ' "[OrderID] = @OrderID". The name must therefore equal a column name; an unknown
                ' column is only reported when the server runs the command.
                asParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Tests are joined with AND. Parameters @OrderID and @ProductID give " WHERE [OrderID]
            ' = @OrderID AND [ProductID] = @ProductID", and only rows matching both are returned.
            ' With no parameters no WHERE is added and the whole table is read.
            If asParamText.Count > 0 Then strCommandText &= " WHERE " & Join(asParamText.ToArray, " AND ")

            ' CheckOrderByTerms lets only a comma-separated list of column names, each optionally
            ' followed by ASC or DESC, pass. So "[OrderID] DESC, [ProductID]" is accepted, while further
            ' words or text with a semicolon, quote, hyphen or parenthesis is refused before it reaches
            ' the command text. An empty or blank sort is not checked.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then CheckOrderByTerms(strOrderBy)
            ' The ORDER BY is appended after the WHERE clause, which is the order SQL requires, so
            ' these two steps cannot swap.
            If Not String.IsNullOrEmpty(strOrderBy) Then strCommandText &= " ORDER BY " & strOrderBy

            ' The command uses the caller's connection and transaction. A transaction exists only
            ' on an open connection. SqlClient refuses to run a command on a connection with an
            ' open local transaction unless the command carries that same transaction.
            Using scmCmd As New SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
                ' The timeout is in seconds. A query that runs longer fails, and the failure is
                ' reported through the general Catch below.
                scmCmd.CommandTimeout = 15
                ' AddRange attaches the caller's own SqlParameter objects, and their values fill
                ' the placeholders written into the WHERE clause. An SqlParameter can belong to
                ' only one parameter collection at a time.
                scmCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    ' A new typed DataSet is created on each call, so the result holds only the
                    ' rows this query returns.
                    Dim dsDataSet As New clsRalbetoDsOrdersDetails
                    ' Fill opens the connection if it is closed and closes it again afterwards; a
                    ' connection that was already open stays open. Rows go into the table named
                    ' "OrdersDetails".
                    sdaAdapter.Fill(dsDataSet, "OrdersDetails")
                    ' Returning from inside both Using blocks still disposes the adapter and the
                    ' command. The DataSet is not disposed and passes to the caller. If no row
                    ' matches, the table is empty rather than the result being Nothing.
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This Catch comes before the general one because catch clauses are tried in order.
            ' Placed here, a thread abort passes up unchanged instead of being wrapped.
            Throw

        Catch ex As Exception
            ' Every other failure becomes an ApplicationException that copies the original message
            ' and keeps the original as InnerException. This includes the name check above,
            ' anything thrown by CheckOrderByTerms, timeouts and SQL errors.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' GetDataSet based on business object type
    ''' </summary>
    Friend Shared Function GetDataSetLike(scConnection As SqlClient.SqlConnection,
                                 stTransaction As SqlClient.SqlTransaction,
                                 ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersDetails
        Dim strCommandText As String
        Try
            Dim asParamText As New List(Of String)  ' Store parameter text.

            '------------------------------------------------------------------
            ' Initialise CommandText.
            '------------------------------------------------------------------
            strCommandText = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], " &
                "[ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], " &
                "[OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

            '------------------------------------------------------------------
            ' Build the WHERE clause as required (default blank to return *all* records).
            ' Use LIKE for all string searches.
            '------------------------------------------------------------------
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the parameter's runtime Value, not its SqlDbType. A String
                ' value gives LIKE; anything else, including Nothing or DBNull, gives "=". A
                ' string-typed parameter whose Value is not yet set therefore gets "=".
                If TypeOf (spParam.Value) Is String Then
                    ' The code adds no wildcards, so any % or _ must already be in the value. For
                    ' example, "@OrderItemNote" with the value "%late%" selects notes that contain
                    ' "late".
                    asParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A non-string value such as the Integer 5 on "@OrderID" gives "[OrderID] =
                    ' @OrderID".
                    asParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Mixed parameters combine. @OrderID = 5 and @OrderItemNote = "%late%" give " WHERE
            ' [OrderID] = @OrderID AND [OrderItemNote] LIKE @OrderItemNote".
            If asParamText.Count > 0 Then strCommandText &= " WHERE " & Join(asParamText.ToArray, " AND ")

            ' There is no ORDER BY in this variant, so the server may return rows in any order.
            Using scmCmd As New SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
                scmCmd.CommandTimeout = 15
                scmCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    Dim dsDataSet As New clsRalbetoDsOrdersDetails
                    sdaAdapter.Fill(dsDataSet, "OrdersDetails")
                    ' The returned DataSet holds only what this query read. With no parameters,
                    ' that is every row of the table.
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' GetDataSet based on business object type
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String,
                                 scConnection As SqlClient.SqlConnection,
                                 stTransaction As SqlClient.SqlTransaction,
                                 ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersDetails
        Dim strCommandText As String
        Try
            Dim asParamText As New List(Of String)  ' Store parameter text.

            '------------------------------------------------------------------
            ' Initialise CommandText.
            '------------------------------------------------------------------
            strCommandText = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], " &
                "[ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], " &
                "[OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

            '------------------------------------------------------------------
            ' Build the WHERE clause as required (default blank to return *all* records).
            ' Use LIKE for all string searches.
            '------------------------------------------------------------------
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A misnamed parameter is rejected here, before any SQL is sent, and is reported
                ' through the general Catch.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The rule is the same as in GetDataSetLike: a String Value gives LIKE, and any
                ' other Value gives "=".
                If TypeOf (spParam.Value) Is String Then
                    asParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The WHERE text is complete before the sort is considered. As a result, a bad
            ' parameter name is reported before a bad sort term.
            If asParamText.Count > 0 Then strCommandText &= " WHERE " & Join(asParamText.ToArray, " AND ")

            ' The sort text goes to CheckOrderByTerms only after the WHERE clause is built, so
            ' that check sees only the caller's sort text and never the generated SQL.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then CheckOrderByTerms(strOrderBy)
            ' Example: @OrderItemNote = "%late%" with the sort "[OrderID] DESC" gives "... WHERE
            ' [OrderItemNote] LIKE @OrderItemNote ORDER BY [OrderID] DESC".
            If Not String.IsNullOrEmpty(strOrderBy) Then strCommandText &= " ORDER BY " & strOrderBy

            ' The transaction and timeout handling match the other transaction-bound methods. The
            ' parameters reach the command only after the SQL text is final.
            Using scmCmd As New SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
                scmCmd.CommandTimeout = 15
                scmCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    Dim dsDataSet As New clsRalbetoDsOrdersDetails
                    sdaAdapter.Fill(dsDataSet, "OrdersDetails")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "Fetch"

    ''' <summary>
    ''' GetDataSet based on primary or foreign key fields
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection,
                             stTransaction As SqlClient.SqlTransaction,
                             intOrderID As Integer, intProductID As Integer) As clsRalbetoDsOrdersDetails
        ' Here the WHERE clause is fixed on both key columns instead of being built from
        ' parameters. Both values must be supplied, and neither can be left out to widen the
        ' search.
        Dim strCommandText As String
        Try
            '------------------------------------------------------------------
            ' Initialise CommandText.
            '------------------------------------------------------------------
            strCommandText = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], " &
                "[ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], " &
                "[OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]" &
                " WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

            ' The command joins the caller's transaction. Both keys are bound below under the
            ' fixed names that appear in the WHERE text.
            Using scmCmd As New SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
                scmCmd.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so both keys are
                ' sent as int values.
                scmCmd.Parameters.AddWithValue("@OrderID", intOrderID)
                scmCmd.Parameters.AddWithValue("@ProductID", intProductID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    Dim dsDataSet As New clsRalbetoDsOrdersDetails
                    sdaAdapter.Fill(dsDataSet, "OrdersDetails")
                    ' If no row has this OrderID and ProductID pair, the DataSet comes back with
                    ' an empty table instead of Nothing.
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' GetRecord based on primary or foreign key fields
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection,
                             stTransaction As SqlClient.SqlTransaction,
                             intOrderID As Integer, intProductID As Integer) As clsRalbetoDsOrdersDetails
        ' The statement and binding match GetDataSet with the same two keys; only the error
        ' message label differs.
        Dim strCommandText As String
        Try
            '------------------------------------------------------------------
            ' Initialise CommandText.
            '------------------------------------------------------------------
            strCommandText = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], " &
                "[ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], " &
                "[OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]" &
                " WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

            ' The command runs in the caller's transaction, so it sees that transaction's own
            ' uncommitted changes to OrdersDetails.
            Using scmCmd As New SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
                scmCmd.CommandTimeout = 15
                ' The placeholder names here must match the fixed WHERE text exactly, "@OrderID"
                ' and "@ProductID".
                scmCmd.Parameters.AddWithValue("@OrderID", intOrderID)
                scmCmd.Parameters.AddWithValue("@ProductID", intProductID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    Dim dsDataSet As New clsRalbetoDsOrdersDetails
                    sdaAdapter.Fill(dsDataSet, "OrdersDetails")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Errors carry the GetRecord label, which lets the caller tell them apart from
            ' GetDataSet failures.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' GetRecord based on primary or foreign key fields
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection,
                             stTransaction As SqlClient.SqlTransaction,
                             ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersDetails
        ' This overload builds its WHERE clause from parameters, and every test uses "=".
        Dim strCommandText As String
        Try
            Dim asParamText As New List(Of String)  ' Store parameter text.

            '------------------------------------------------------------------
            ' Initialise CommandText.
            '------------------------------------------------------------------
            strCommandText = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], " &
                "[ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], " &
                "[OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

            '------------------------------------------------------------------
            ' Build the WHERE clause - assumes that it is safe to use "=" on 
            ' a string field. Note that a parameter name must be the same as
            ' database column name (but with a leading @).
            '------------------------------------------------------------------
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A misnamed parameter throws here and is rewrapped by the general Catch with the
                ' GetRecord label.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Unlike GetRecordLike, string values are compared with "=". A % or _ in the value
                ' is therefore matched as a literal character, not as a wildcard.
                asParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Called with no parameters, GetRecord adds no WHERE and returns every row, just as
            ' Fill does.
            If asParamText.Count > 0 Then strCommandText &= " WHERE " & Join(asParamText.ToArray, " AND ")

            Using scmCmd As New SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
                scmCmd.CommandTimeout = 15
                ' The caller's SqlParameter objects are added to this command, so their Value
                ' properties supply the values compared above.
                scmCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    Dim dsDataSet As New clsRalbetoDsOrdersDetails
                    sdaAdapter.Fill(dsDataSet, "OrdersDetails")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' GetRecordLike based on primary or foreign key fields
    ''' </summary>
    Friend Shared Function GetRecordLike(scConnection As SqlClient.SqlConnection,
                             stTransaction As SqlClient.SqlTransaction,
                             ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersDetails
        ' GetRecordLike builds the same query as GetDataSetLike; only the label in its error
        ' message differs.
        Dim strCommandText As String
        Try
            Dim asParamText As New List(Of String)  ' Store parameter text.

            '------------------------------------------------------------------
            ' Initialise CommandText.
            '------------------------------------------------------------------
            strCommandText = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], " &
                "[ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], " &
                "[OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

            '------------------------------------------------------------------
            ' Build the WHERE clause - use the LIKE keyword for string values
            ' otherwise use equals (=) operator for all other types. Note that a
            ' parameter name must be the same as the database column name,
            ' but with a leading @.
            '------------------------------------------------------------------
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values get LIKE, and all other values, including Nothing, get "=". To
                ' match a string exactly, pass a value with no wildcard characters or use
                ' GetRecord.
                If TypeOf (spParam.Value) Is String Then
                    asParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters, no WHERE is added and the full table is returned.
            If asParamText.Count > 0 Then strCommandText &= " WHERE " & Join(asParamText.ToArray, " AND ")

            Using scmCmd As New SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
                scmCmd.CommandTimeout = 15
                ' The parameter values are sent separately from the SQL text. The text holds only
                ' the names checked above.
                scmCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    Dim dsDataSet As New clsRalbetoDsOrdersDetails
                    sdaAdapter.Fill(dsDataSet, "OrdersDetails")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' This wraps any failure under the GetRecord label, like the other GetRecord overload.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Fill dataset with all records
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet,
                    scConnection As SqlClient.SqlConnection)
        ' Fill takes no transaction and no filter, and reads every row of the table into the
        ' DataSet the caller passes in.
        Dim strCommandText As String
        Try
            '------------------------------------------------------------------
            ' Initialise CommandText.
            '------------------------------------------------------------------
            strCommandText = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], " &
                "[ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], " &
                "[OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"
            ' No transaction is given. If the connection has an open local transaction, SqlClient
            ' refuses to run this command.
            Using scmCmd As New SqlClient.SqlCommand(strCommandText, scConnection)
                scmCmd.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    ' Fill adds to the caller's DataSet and keeps any rows already there. If the
                    ' "OrdersDetails" table has a primary key, incoming rows with a matching key
                    ' update the existing rows instead of being added. Otherwise, calling Fill
                    ' twice adds every row twice.
                    sdaAdapter.Fill(dsDataSet, "OrdersDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures are wrapped with the Fill label, keeping the original exception as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fill dataset with all records, with sort order
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String,
                    scConnection As SqlClient.SqlConnection)
        Dim strCommandText As String
        Try
            ' The sort is checked before the SELECT is built, because no WHERE clause comes first
            ' in this overload. Anything the check throws is wrapped by the general Catch.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then CheckOrderByTerms(strOrderBy)

            '------------------------------------------------------------------
            ' Initialise CommandText.
            '------------------------------------------------------------------
            strCommandText = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], " &
                "[ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], " &
                "[OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"
            ' Example: "[OrderItemStatusCode], [OrderID] DESC" gives "... FROM [OrdersDetails]
            ' ORDER BY [OrderItemStatusCode], [OrderID] DESC".
            If Not String.IsNullOrEmpty(strOrderBy) Then strCommandText &= " ORDER BY " & strOrderBy
            Using scmCmd As New SqlClient.SqlCommand(strCommandText, scConnection)
                scmCmd.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    ' New rows are placed after any rows already in the table, so the ORDER BY
                    ' does not reorder rows that were there before the call.
                    sdaAdapter.Fill(dsDataSet, "OrdersDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' FillSort reports its failures under the Fill label, the same label the unsorted
            ' overload uses.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fill dataset with all matching records (= instead of LIKE)
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet,
                            scConnection As SqlClient.SqlConnection,
                            ParamArray aspParams() As SqlClient.SqlParameter)
        ' This overload adds only the matching rows to the caller's DataSet and runs without a
        ' transaction.
        Dim strCommandText As String
        Try
            Dim asParamText As New List(Of String)  ' Store parameter text.

            '------------------------------------------------------------------
            ' Initialise CommandText.
            '------------------------------------------------------------------
            strCommandText = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], " &
                "[ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], " &
                "[OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

            '------------------------------------------------------------------
            ' Build the WHERE clause - assumes that it is safe to use "=" on 
            ' a string field. Note that a parameter name must be the same as
            ' database column name (but with a leading @).
            '------------------------------------------------------------------
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A parameter name without '@' stops the call before anything is sent, and the
                ' error is rewrapped with the Fill label.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every parameter becomes an equality test, whatever its value type. A string
                ' containing % is compared literally, unlike in FillLike.
                asParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Example: @OrderItemStatusCode = 2 gives " WHERE [OrderItemStatusCode] =
            ' @OrderItemStatusCode". With no parameters, the whole table is read.
            If asParamText.Count > 0 Then strCommandText &= " WHERE " & Join(asParamText.ToArray, " AND ")
            ' The connection alone is passed, so this overload cannot take part in a transaction
            ' that is already open on that connection.
            Using scmCmd As New SqlClient.SqlCommand(strCommandText, scConnection)
                scmCmd.CommandTimeout = 15
                ' The caller's parameter objects are attached here, after the WHERE text that
                ' refers to them by name is complete.
                scmCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    ' Matching rows are merged into the caller's "OrdersDetails" table, following
                    ' the same primary-key rules as the other Fill overloads.
                    sdaAdapter.Fill(dsDataSet, "OrdersDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fill dataset with all matching records (= instead of LIKE)
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String,
                            scConnection As SqlClient.SqlConnection,
                            ParamArray aspParams() As SqlClient.SqlParameter)
        ' FillSort combines equality filtering with an optional sort and adds the rows to the
        ' caller's DataSet.
        Dim strCommandText As String
        Try
            Dim asParamText As New List(Of String)  ' Store parameter text.

            '------------------------------------------------------------------
            ' Initialise CommandText.
            '------------------------------------------------------------------
            strCommandText = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], " &
                "[ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], " &
                "[OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

            '------------------------------------------------------------------
            ' Build the WHERE clause - assumes that it is safe to use "=" on 
            ' a string field. Note that a parameter name must be the same as
            ' database column name (but with a leading @).
            '------------------------------------------------------------------
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The parameter names are checked before the sort text, so a misnamed parameter is
                ' reported first.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' As in Fill, every test uses "=", including tests on string columns.
                asParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause must be complete before the ORDER BY is appended, so the order of
            ' these steps cannot change.
            If asParamText.Count > 0 Then strCommandText &= " WHERE " & Join(asParamText.ToArray, " AND ")
            ' CheckOrderByTerms runs after the parameter loop. Anything it throws is wrapped under
            ' the Fill label.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then CheckOrderByTerms(strOrderBy)
            ' Example: @OrderID = 5 with the sort "[ProductID]" gives "... WHERE [OrderID] =
            ' @OrderID ORDER BY [ProductID]".
            If Not String.IsNullOrEmpty(strOrderBy) Then strCommandText &= " ORDER BY " & strOrderBy
            ' The command is bound only to the connection, so this overload has no transaction.
            Using scmCmd As New SqlClient.SqlCommand(strCommandText, scConnection)
                scmCmd.CommandTimeout = 15
                ' The parameter objects attached here are the ones whose names were written into
                ' the WHERE text above.
                scmCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    ' Rows from this call follow any rows already in the table, so the sort
                    ' applies only among the newly added rows.
                    sdaAdapter.Fill(dsDataSet, "OrdersDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures are wrapped with the Fill label, and the original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fill dataset with all matching records (use LIKE for all string searches
    ''' instead of = which would be used otherwise)
    ''' </summary>
    Friend Shared Sub FillLike(dsDataSet As DataSet,
                            scConnection As SqlClient.SqlConnection,
                            ParamArray aspParams() As SqlClient.SqlParameter)
        ' FillLike is the fill counterpart of GetRecordLike. It adds matching rows to the caller's
        ' DataSet without a transaction.
        Dim strCommandText As String
        Try
            Dim asParamText As New List(Of String)  ' Store parameter text.

            '------------------------------------------------------------------
            ' Initialise CommandText.
            '------------------------------------------------------------------
            strCommandText = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], " &
                "[ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], " &
                "[OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], " &
                "[OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], " &
                "[OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

            '------------------------------------------------------------------
            ' Build the WHERE clause - use LIKE for string values, = for the
            ' rest. Note that a parameter name must be the same as
            ' database column name (but with a leading @).
            '------------------------------------------------------------------
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The leading '@' is required because the same name is both the placeholder and
                ' the source of the column name.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String Value selects LIKE. Any other Value, including Nothing or DBNull, falls
                ' through to "=".
                If TypeOf (spParam.Value) Is String Then
                    ' The code adds no wildcard characters. A value of "abc%" matches text
                    ' starting with "abc", while "abc" alone matches only that text.
                    asParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numeric, date and other non-string values are compared exactly with "=".
                    asParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The tests are combined with AND, so each added parameter narrows the result further.
            ' With no parameters, the whole table is read.
            If asParamText.Count > 0 Then strCommandText &= " WHERE " & Join(asParamText.ToArray, " AND ")
            ' There is no transaction, so this runs only on a connection with no open local
            ' transaction.
            Using scmCmd As New SqlClient.SqlCommand(strCommandText, scConnection)
                scmCmd.CommandTimeout = 15
                ' The caller's parameters supply the values for the placeholders written into the
                ' LIKE and "=" tests above.
                scmCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    ' Rows are added to the caller's "OrdersDetails" table, and existing rows are
                    ' merged when the table has a primary key.
                    sdaAdapter.Fill(dsDataSet, "OrdersDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Any failure other than a thread abort reaches the caller as an ApplicationException
            ' with the Fill label and the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)

        End Try
    End Sub

#End Region

End Class
