' Reads rows from the OrdersDetails SQL Server table into a new typed dataset, or a single typed
' row, using one fixed SELECT column list. Rows are filtered either by an OrderID and ProductID
' pair or by caller SqlParameters; each parameter's name minus its '@' becomes a column name, and
' the conditions are joined with AND. Like variants compare string values with LIKE. Sort variants
' run CheckOrderByClause before appending a caller ORDER BY expression, and the GetDataRow
' variants run inside the caller's transaction and return only the first row or Nothing. Failures
' come back wrapped in ApplicationException, except ThreadAbortException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports TorreRen.Data

Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

	''' <summary>
	''' Accepts only a comma-separated list of column names, each optionally followed by ASC or DESC.
	''' For example "[OrderID] DESC, ProductID" passes and "OrderID - 1" fails. A null or empty
	''' expression skips the check and does not throw.
	''' </summary>
	Private Shared Sub CheckOrderByClause(strOrderBy As String)
		' The ORDER BY text is later concatenated into the SQL as is rather than sent as a
		' parameter, so callers run this check before appending it; CheckOrderByTerms does the
		' term-by-term checking.
		If (Not String.IsNullOrEmpty(strOrderBy)) Then CheckOrderByTerms(strOrderBy)
	End Sub

	Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersDetails
		Try
			' The same column list is repeated in every query in this file, so adding or removing
			' a column means changing each copy.
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

			Dim asWhereClause As New List(Of String)

			For Each spParam As SqlParameter In aspParams
				' The name serves both as the SQL placeholder and, with the '@' removed, as the
				' column name, so it has to start with '@'. A bad name throws before any SQL is
				' sent, and the catch below wraps the error.
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
				' "@OrderID" becomes "[OrderID] = @OrderID". Trim strips '@' from both ends, and
				' the remaining name is used as the column, so it has to match an OrdersDetails
				' column exactly.
				asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			' With no parameters the WHERE clause is left off and every row in the table is
			' returned.
			If (asWhereClause.Count > 0) Then
				' With two parameters Join gives "[OrderID] = @OrderID AND [ProductID] =
				' @ProductID". Every condition must hold for a row to match.
				strSQL &= " WHERE " & Join(asWhereClause.ToArray, " AND ")
			End If

			' The check runs after the WHERE clause is built but before ORDER BY is appended.
			' Because it is inside the Try, a rejected expression reaches the caller wrapped in
			' the ApplicationException below.
			CheckOrderByClause(strOrderBy)
			If (Not String.IsNullOrEmpty(strOrderBy)) Then strSQL &= " ORDER BY " & strOrderBy

			Using scCommand As New SqlCommand(strSQL, scConnection)
				' Integer division gives 15, and CommandTimeout is measured in seconds.
				scCommand.CommandTimeout = 15000 \ 1000

				' A SqlParameter can belong to only one parameter collection at a time, and
				' disposing the command does not detach it. The same parameter objects therefore
				' cannot be passed to a second call.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsOrdersDetails()
					' If the connection is closed, Fill opens it and closes it again afterwards.
					' Results land in the dataset's "OrdersDetails" table, and no matching rows
					' gives an empty table, not Nothing.
					sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")
					Return dsDataSet
				End Using
			End Using
		Catch exp As Threading.ThreadAbortException
			' This catch comes before the general one because the first matching catch wins.
			' Without it, a thread abort would be wrapped in ApplicationException.
			Throw

		Catch exp As Exception
			' The original exception is kept as InnerException. The label reads GetDataSet even in
			' this Sort variant, so the message alone does not tell which overload failed.
			Throw (New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp))

		End Try
	End Function

	''' <summary>
	''' Same as the parameter-based query, except that string values are matched with LIKE. There is
	''' no ORDER BY, so row order is whatever the server returns.
	''' </summary>
	Friend Shared Function GetDataSetLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersDetails
		Try
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

			Dim asWhereClause As New List(Of String)

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
				' String values get LIKE and all others get =. For example, @OrderItemNote =
				' "%late%" gives "[OrderItemNote] LIKE @OrderItemNote". No wildcards are added, so
				' the caller supplies them in the value. A DBNull value is not a String and takes
				' the = branch.
				If (TypeOf (spParam.Value) Is String) Then
					asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If (asWhereClause.Count > 0) Then
				strSQL &= " WHERE " & Join(asWhereClause.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15000 \ 1000

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsOrdersDetails()
					sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")
					Return dsDataSet
				End Using
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw (New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp))

		End Try
	End Function

	''' <summary>
	''' Combines the LIKE filter of GetDataSetLike with the checked ORDER BY of GetDataSetSort.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersDetails
		Try
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

			Dim asWhereClause As New List(Of String)

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
				' Picks LIKE or = per parameter, so one call can mix both. For example, a string
				' @OrdersDetailBatchNo and an integer @OrderID give "[OrdersDetailBatchNo] LIKE
				' @OrdersDetailBatchNo AND [OrderID] = @OrderID".
				If (TypeOf (spParam.Value) Is String) Then
					asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If (asWhereClause.Count > 0) Then
				strSQL &= " WHERE " & Join(asWhereClause.ToArray, " AND ")
			End If

			' The check runs before ORDER BY is appended, so a rejected expression throws inside
			' the Try and is wrapped.
			CheckOrderByClause(strOrderBy)
			If (Not String.IsNullOrEmpty(strOrderBy)) Then strSQL &= " ORDER BY " & strOrderBy

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15000 \ 1000

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsOrdersDetails()
					sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")
					Return dsDataSet
				End Using
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw (New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp))

		End Try
	End Function

	''' <summary>
	''' Fetches the rows for one OrderID and ProductID pair. The WHERE clause is fixed here, so only
	''' the two values are parameters.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlConnection, intOrderID As Integer, intProductID As Integer) As clsRalbetoDsOrdersDetails
		Try
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails] WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15000 \ 1000

				' AddWithValue takes the SQL type from the Integer argument, so both placeholders
				' are sent as int.
				scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
				scCommand.Parameters.AddWithValue("@ProductID", intProductID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsOrdersDetails()
					sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")
					Return dsDataSet
				End Using
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw (New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp))

		End Try
	End Function

	''' <summary>
	''' Key-based counterpart of the parameter-based GetDataSetSort. The ORDER BY expression is
	''' checked first, before the SQL text is even built.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, intOrderID As Integer, intProductID As Integer) As clsRalbetoDsOrdersDetails
		Try
			CheckOrderByClause(strOrderBy)
			' The If operator adds nothing for a null or empty expression. For example,
			' "OrderDetailsID" gives "... AND [ProductID] = @ProductID ORDER BY OrderDetailsID".
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails] WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15000 \ 1000

				scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
				scCommand.Parameters.AddWithValue("@ProductID", intProductID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsOrdersDetails()
					sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")
					Return dsDataSet
				End Using
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw (New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp))

		End Try
	End Function

	''' <summary>
	''' Runs the same query as GetDataSet(scConnection, intOrderID, intProductID) and also returns a
	''' whole dataset, not a single row. Only the label in its error message differs.
	''' </summary>
	Friend Shared Function GetRecord(scConnection As SqlConnection, intOrderID As Integer, intProductID As Integer) As clsRalbetoDsOrdersDetails
		Try
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails] WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15000 \ 1000

				scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
				scCommand.Parameters.AddWithValue("@ProductID", intProductID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsOrdersDetails()
					sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")
					Return dsDataSet
				End Using
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw (New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp))

		End Try
	End Function

	''' <summary>
	''' Same filter building and result as the parameter-based GetDataSet without sorting. Failures
	''' are labelled GetRecord.
	''' </summary>
	Friend Shared Function GetRecord(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersDetails
		Try
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

			Dim asWhereClause As New List(Of String)

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
				asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If (asWhereClause.Count > 0) Then
				strSQL &= " WHERE " & Join(asWhereClause.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15000 \ 1000

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsOrdersDetails()
					sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")
					Return dsDataSet
				End Using
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw (New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp))

		End Try
	End Function

	''' <summary>
	''' Like GetDataSetLike, with errors labelled GetRecord. It still returns every matching row in
	''' the dataset.
	''' </summary>
	Friend Shared Function GetRecordLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersDetails
		Try
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

			Dim asWhereClause As New List(Of String)

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
				If (TypeOf (spParam.Value) Is String) Then
					asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If (asWhereClause.Count > 0) Then
				strSQL &= " WHERE " & Join(asWhereClause.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15000 \ 1000

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsOrdersDetails()
					sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")
					Return dsDataSet
				End Using
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw (New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp))

		End Try
	End Function

	''' <summary>
	''' Reads the whole table inside the given transaction and keeps only the first row. There is no
	''' WHERE or ORDER BY, so which row comes first is not fixed by the query.
	''' </summary>
	Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsRalbetoDrOrdersDetails
		Dim drDataRow As clsRalbetoDrOrdersDetails = Nothing

		Try
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

			' A command on a connection with a pending local transaction must have that
			' transaction set, or SqlClient refuses to run it. Passing stTransaction here lets the
			' read see the transaction's uncommitted changes.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15000 \ 1000

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dtDataTable As New clsRalbetoDtOrdersDetails()
						' Fills the typed table directly, so the rows it creates are of the typed
						' row class that the assignment below expects.
						sdaDataAdapter.Fill(dtDataTable)

						' An empty result leaves drDataRow as Nothing, so callers must check for
						' Nothing rather than expect an exception.
						If (dtDataTable.Rows.Count > 0) Then
							' The row is taken before the table's Using block ends. The returned
							' row still belongs to that filled table.
							drDataRow = dtDataTable.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw (New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp))

		End Try

		' Returns Nothing when no row was read.
		Return (drDataRow)
	End Function

	''' <summary>
	''' Filters by the caller's parameters, as the dataset methods do, but inside the transaction,
	''' and returns only the first matching row or Nothing. If several rows match, only the first
	''' returned by the server is kept.
	''' </summary>
	Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrdersDetails
		Dim drDataRow As clsRalbetoDrOrdersDetails = Nothing

		Try
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

			Dim asWhereClause As New List(Of String)

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
				asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If (asWhereClause.Count > 0) Then
				strSQL &= " WHERE " & Join(asWhereClause.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15000 \ 1000

				' Parameters are attached only after the WHERE text is built, so each placeholder
				' in the SQL has a matching parameter.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dtDataTable As New clsRalbetoDtOrdersDetails()
						sdaDataAdapter.Fill(dtDataTable)

						If (dtDataTable.Rows.Count > 0) Then
							drDataRow = dtDataTable.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw (New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp))

		End Try

		Return (drDataRow)
	End Function

	''' <summary>
	''' LIKE-matching version of the transactional GetDataRow. It returns the first row that
	''' satisfies every condition, or Nothing when none does.
	''' </summary>
	Friend Shared Function GetDataRowLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrdersDetails
		Dim drDataRow As clsRalbetoDrOrdersDetails = Nothing

		Try
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

			Dim asWhereClause As New List(Of String)

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
				If (TypeOf (spParam.Value) Is String) Then
					asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If (asWhereClause.Count > 0) Then
				strSQL &= " WHERE " & Join(asWhereClause.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15000 \ 1000

				' As in the other methods, each SqlParameter is now owned by this command's
				' collection and cannot be reused in another call.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dtDataTable As New clsRalbetoDtOrdersDetails()
						sdaDataAdapter.Fill(dtDataTable)

						If (dtDataTable.Rows.Count > 0) Then
							drDataRow = dtDataTable.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw (New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp))

		End Try

		' Returns Nothing when no row matched; failures never reach this line because the catches
		' above rethrow.
		Return (drDataRow)
	End Function

End Class
