Imports System.Data
Imports System.Data.SqlClient

Imports TorreRen.Data

Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

		' The sortable columns, matched case-insensitively. They are exactly the columns every
		' SELECT in this class returns.
		Dim astrColumns() As String = {"SpotlessID", "PayloadID", "OrderID", "BuyerOrderID", "SpotlessBranchID", "MincomAxis"}
		Dim astrWords() As String
		Dim strColumn As String

		' A null or empty sort string gives an ORDER BY term that leaves the rows unsorted.
		If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"

		' Each comma-separated term is checked on its own, and one bad term rejects the whole
		' string.
		For Each strPart As String In strOrderBy.Split(","c)
			' RemoveEmptyEntries makes repeated spaces between the column and the direction count
			' as one separator, so "OrderID   ASC" still yields two words.
			astrWords = strPart.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
			' A term must be a column name alone or a column name followed by a single direction
			' word, so one or two words only.
			If astrWords.Length < 1 OrElse astrWords.Length > 2 Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			' Brackets are removed only for the lookup, so "[MincomAxis]" and "MincomAxis" are
			' both accepted.
			strColumn = astrWords(0).Replace("[", "").Replace("]", "")
			If strColumn.StartsWith("SpotlessProcessedOrders.", StringComparison.OrdinalIgnoreCase) Then strColumn = strColumn.Substring(24)
			' Needs System.Linq's Contains with a comparer, so "orderid" matches "OrderID".
			If Not astrColumns.Contains(strColumn, StringComparer.OrdinalIgnoreCase) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			' The optional second word may only be ASC or DESC, in any letter case.
			If astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
		Next

		' The validated text is returned exactly as given, brackets and prefix included, and
		' becomes the ORDER BY clause.
		Return strOrderBy

	End Function

	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders

		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListFields As New List(Of String)

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
			For Each aspParam In aspParams
				' A name without '@' is rejected before any SQL runs. Because the throw happens
				' inside the Try, the caller receives it wrapped by the general catch below.
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' Trim removes '@' from both ends, so the remaining name must be a real column of
				' the table or SQL Server will fail the query. The placeholder keeps the full
				' parameter name so it binds to the same SqlParameter.
				aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			' Join is the Visual Basic string join. The WHERE clause is added only when at least
			' one test exists, so an empty ParamArray leaves the query unfiltered.
			If aListFields.Count > 0 Then
				strSQL &= " WHERE " & Join(aListFields.ToArray(), " AND ")
			End If

			' Passing stTransaction lets the read run inside the caller's transaction. SqlClient
			' refuses a command without it on a connection that has a pending local transaction.
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				' CommandTimeout is in seconds, so a query running longer than 15 seconds raises
				' an exception, which the catch then wraps.
				cmdCommand.CommandTimeout = 15
				' The caller's own SqlParameter objects are attached to this command, which keeps
				' their names and values in step with the placeholders built above.
				cmdCommand.Parameters.AddRange(aspParams)
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					GetRecord = New clsRalbetoDsSpotlessProcessedOrders
					adAdapter.Fill(GetRecord, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			' A thread abort is re-thrown unwrapped so callers still see it as an abort and not as
			' an ApplicationException.
			Throw
		Catch ex As Exception
			' The message gains the class, method and table context, and ex stays as
			' InnerException so the SQL error details are not lost.
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetRecord: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Function

	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders

		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListFields As New List(Of String)

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' The choice depends on the runtime type of Value and not on DbType. A Value of
				' Nothing or DBNull is not a String, so it takes the equality branch.
				If TypeOf aspParam.Value Is String Then
					aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If aListFields.Count > 0 Then
				strSQL &= " WHERE " & Join(aListFields.ToArray(), " AND ")
			End If

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					GetRecordLike = New clsRalbetoDsSpotlessProcessedOrders
					adAdapter.Fill(GetRecordLike, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetRecord: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Loads every row of the table into the caller's DataSet without a transaction.
	''' SqlDataAdapter.Fill opens a closed connection for the call and closes it again, and it
	''' leaves an already open connection open.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

		Dim strSQL As String

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"

			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				cmdCommand.CommandTimeout = 15
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					adAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Unfiltered read of all rows, with the order set by the validated strOrderBy.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

		Dim strSQL As String

		Try
			' CheckOrderBy runs inside the Try, so an invalid sort string reaches the caller as an
			' ApplicationException whose inner exception is the "Invalid sort order" one.
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders] ORDER BY " & CheckOrderBy(strOrderBy)
			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				cmdCommand.CommandTimeout = 15
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					adAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Parameter-filtered read without a transaction, building the WHERE clause the same way as
	''' GetRecord but loading into the caller's DataSet.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			 ByVal ParamArray aspParams() As SqlParameter)

		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListFields As New List(Of String)

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If aListFields.Count > 0 Then
				strSQL &= " WHERE " & Join(aListFields.ToArray(), " AND ")
			End If

			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					adAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Parameter-filtered and sorted read without a transaction.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			 ByVal ParamArray aspParams() As SqlParameter)

		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListFields As New List(Of String)

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If aListFields.Count > 0 Then
				strSQL &= " WHERE " & Join(aListFields.ToArray(), " AND ")
			End If
			' ORDER BY is appended only after the optional WHERE clause, because SQL requires that
			' clause order.
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					adAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' LIKE-for-strings filtering as in GetRecordLike, loaded into the caller's DataSet without a
	''' transaction.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			 ByVal ParamArray aspParams() As SqlParameter)

		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListFields As New List(Of String)

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If aListFields.Count > 0 Then
				strSQL &= " WHERE " & Join(aListFields.ToArray(), " AND ")
			End If

			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					adAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Combines LIKE-for-strings filtering with a validated sort, with no transaction.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			 ByVal ParamArray aspParams() As SqlParameter)

		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListFields As New List(Of String)

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If aListFields.Count > 0 Then
				strSQL &= " WHERE " & Join(aListFields.ToArray(), " AND ")
			End If
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					adAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Sub

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			 ByVal intSpotlessID As Integer)

		Dim strSQL As String

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders] WHERE [SpotlessID] = @SpotlessID"

			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				cmdCommand.CommandTimeout = 15
				' AddWithValue infers the SQL type from the Integer argument, so the parameter is
				' sent as int.
				cmdCommand.Parameters.AddWithValue("@SpotlessID", intSpotlessID)
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					adAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Sub

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			 ByVal intSpotlessID As Integer)

		Dim strSQL As String

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders] WHERE [SpotlessID] = @SpotlessID ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddWithValue("@SpotlessID", intSpotlessID)
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					adAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Reads every row within the caller's transaction, for use while the connection has a pending
	''' local transaction.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction)

		Dim strSQL As String

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"

			' The same connection and transaction pair as the other transactional overloads, so
			' the read sees the caller's uncommitted changes.
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					adAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Unfiltered, sorted read within the caller's transaction.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction)

		Dim strSQL As String

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders] ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					adAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Equality-filtered read within the caller's transaction, like GetRecord but filling the
	''' caller's DataSet in place of a new typed one.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListFields As New List(Of String)

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If aListFields.Count > 0 Then
				strSQL &= " WHERE " & Join(aListFields.ToArray(), " AND ")
			End If

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					adAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Equality filter, validated sort and caller's transaction together. Sort validation and
	''' parameter-name checks both fail before the query runs.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListFields As New List(Of String)

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If aListFields.Count > 0 Then
				strSQL &= " WHERE " & Join(aListFields.ToArray(), " AND ")
			End If
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					adAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' LIKE-for-strings filtering within the caller's transaction, loaded into the caller's
	''' DataSet.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListFields As New List(Of String)

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If aListFields.Count > 0 Then
				strSQL &= " WHERE " & Join(aListFields.ToArray(), " AND ")
			End If

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					adAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' The most general overload: LIKE-for-strings filtering, a validated sort and the caller's
	''' transaction, all filling the caller's DataSet.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListFields As New List(Of String)

		Try
			strSQL = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					aListFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If aListFields.Count > 0 Then
				strSQL &= " WHERE " & Join(aListFields.ToArray(), " AND ")
			End If
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' Bound to stTransaction, so the filtered and sorted read takes part in the caller's
			' open transaction.
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using adAdapter As New SqlDataAdapter(cmdCommand)
					adAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try

	End Sub

End Class
