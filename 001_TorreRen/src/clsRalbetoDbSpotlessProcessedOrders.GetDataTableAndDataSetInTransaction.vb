Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

#Region " Generated Code "

	#Region " RalbetoDataTable GetDataTable() "

	''' -----------------------------------------------------------------------------
	''' <summary>
	'''      Returns an RalbetoDataTable filled with the records in table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <param name="aspParams">
	'''      An array of <see cref="SqlParameter"></see> objects to used to filter records in clause "WHERE".
	'''      Parameter names must correspond to database column names (optional).
	''' </param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDtSpotlessProcessedOrders"></see> containing one record for each row returned
	'''      by the query.
	''' </returns>
	''' -----------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrders
		Try

			' The six selected columns are fixed. Filters only narrow the rows and never change
			' the columns the typed table receives.
			Const strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"

			Dim listParamClauses As New Generic.List(Of String)
			' One equality test is built per parameter and the tests are joined with AND, so a row
			' must satisfy every filter. With no parameters the ParamArray is empty, no WHERE
			' clause is added and every row is returned.
			For Each scParam As SqlParameter In aspParams
				' This is checked before the clause is built because the same name is both the
				' placeholder in the statement and the source of the column name. Without the '@',
				' the text on the right of "=" would name a column, not a parameter.
				If Not scParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)

				' The column name is the parameter name with '@' trimmed from both ends, so
				' "@BuyerOrderID" yields "[BuyerOrderID] = @BuyerOrderID". A name that is not a
				' column of the table fails when the query runs, and that error is wrapped by the
				' catch below.
				listParamClauses.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
			Next scParam

			Dim strFullSQL As String = strSQL
			' WHERE is added only when at least one filter exists, because a WHERE with no
			' condition is a syntax error.
			If (listParamClauses.Count > 0) Then _
				strFullSQL &= " WHERE " & Join(listParamClauses.ToArray(), " AND ")

			' When a transaction is given, it must belong to scConnection and that connection must
			' already be open. Fill opens a closed connection for the call and closes it again; an
			' open connection is left open.
			Using cmdTemp As New SqlCommand(strFullSQL, scConnection, stTransaction)

				' The timeout is fifteen seconds, half the SqlCommand default of 30. A query that
				' runs longer raises a SqlException, which is wrapped below. A value of zero would
				' remove the limit.
				cmdTemp.CommandTimeout = 15
				' The caller's parameter objects are attached to this command's collection. A
				' SqlParameter can belong to only one parameter collection at a time, so passing
				' the same objects into a later call can fail with an ArgumentException.
				cmdTemp.Parameters.AddRange(aspParams)

				' Fill maps result columns onto the typed table's columns by name. Under the
				' adapter's default MissingSchemaAction, a selected column the table lacks is
				' added to it.
				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise data table
					Dim tblData As New clsRalbetoDtSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(tblData)

					' Return data table
					Return tblData

				End Using
			End Using
		Catch exx As System.Threading.ThreadAbortException
			' This handler comes before the general one so a thread abort is rethrown unchanged
			' instead of being wrapped in an ApplicationException.
			Throw
		Catch ex As Exception
			' Every other failure is wrapped in an ApplicationException with the original kept as
			' the inner exception. This includes SQL errors, timeouts and the missing '@'
			' exception thrown above. A caller that needs the SqlException must look at
			' InnerException.
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	#End Region

	#Region " RalbetoDataTable GetDataTableLike() "

	''' -----------------------------------------------------------------------------
	''' <summary>
	'''      Returns an RalbetoDataTable filled with the records in table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <param name="aspParams">
	'''      An array of <see cref="SqlParameter"></see> objects to used to filter records in clause "WHERE".
	'''      Parameter names must correspond to database column names (optional).
	''' </param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDtSpotlessProcessedOrders"></see> containing one record for each row returned
	'''      by the query.
	''' </returns>
	''' -----------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrders
		Try

			' Each parameter gets either LIKE or "=", depending on its value's type, so one call
			' can mix pattern and exact filters joined with AND.
			Const strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"

			Dim listParamClauses As New Generic.List(Of String)
			' Each parameter is checked for the leading '@' before any clause is built, so one bad
			' name stops the whole call.
			For Each scParam As SqlParameter In aspParams
				If Not scParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)

				' Only a value whose runtime type is String gets LIKE, so '%' and '_' in it act as
				' wildcards; for example "ABC%" matches every value starting with ABC. Numbers,
				' dates and a Value of Nothing or DBNull.Value get an equality test, which under
				' SQL Server's default ANSI_NULLS setting matches no row for NULL.
				If TypeOf(scParam.Value) Is String Then
					listParamClauses.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParam.ParameterName)
				Else
					listParamClauses.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
				End If
			Next scParam

			Dim strFullSQL As String = strSQL
			' As in the other builders, an empty parameter list leaves the statement without a
			' WHERE clause and returns every row.
			If (listParamClauses.Count > 0) Then _
				strFullSQL &= " WHERE " & Join(listParamClauses.ToArray(), " AND ")

			Using cmdTemp As New SqlCommand(strFullSQL, scConnection, stTransaction)

				' Each call gets its own fifteen-second limit, not a shared one.
				cmdTemp.CommandTimeout = 15
				' The parameter objects stay attached to this command after the call, so the
				' caller should pass new objects each time.
				cmdTemp.Parameters.AddRange(aspParams)

				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise data table
					Dim tblData As New clsRalbetoDtSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(tblData)

					' Return data table
					Return tblData

				End Using
			End Using
		Catch exx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The original exception is kept as the inner exception, so the SQL error number is
			' still reachable.
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	#End Region

	#Region " RalbetoDataTable GetDataTable(intSpotlessID) "

	''' -----------------------------------------------------------------------------
	''' <summary>
	'''      Returns an RalbetoDataTable filled with the records in table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <param name="intSpotlessID"></param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDtSpotlessProcessedOrders"></see> containing one record for each row returned
	'''      by the query.
	''' </returns>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal intSpotlessID As Integer) As clsRalbetoDtSpotlessProcessedOrders
		Try

			Const strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders] WHERE [SpotlessID] = @SpotlessID"

			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdTemp.CommandTimeout = 15
				' AddWithValue infers an int parameter from the Integer argument. An id that
				' matches no row gives an empty table, not an exception.
				cmdTemp.Parameters.AddWithValue("@SpotlessID", intSpotlessID)

				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise data table
					Dim tblData As New clsRalbetoDtSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(tblData)

					' Return data table
					Return tblData

				End Using
			End Using
		Catch exx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	#End Region

	#Region " RalbetoDataTable GetDataTableSort() "

	''' -----------------------------------------------------------------------------
	''' <summary>
	'''      Returns an RalbetoDataTable filled with the records in table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="strOrderBy">
	'''      Sort expression (i.e. a comma delimited list of column names followed optionally by the
	'''      keywords "ASC" or "DESC", for example: <c>"LastName, FirstName"</c> or <c>"UnitPrice DESC"</c>).
	''' </param>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDtSpotlessProcessedOrders"></see> containing one record for each row returned
	'''      by the query.
	''' </returns>
	''' <remarks>
	'''	Developers should avoid passing foreign data when calling this function; the parameter "strOrderBy" is
	'''      to be used only with trusted data such as constants. This recommendation is made to avoid possible
	'''      SQL injections attack.
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtSpotlessProcessedOrders
		Try

			' The sort expression is placed into the statement text as given, not passed as a
			' parameter. An empty or Nothing value leaves the rows unsorted.
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdTemp.CommandTimeout = 15

				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise data table
					Dim tblData As New clsRalbetoDtSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(tblData)

					' Return data table
					Return tblData

				End Using
			End Using
		Catch exx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	'''      Returns an RalbetoDataTable filled with the records in table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="strOrderBy">
	'''      Sort expression (i.e. a comma delimited list of column names followed optionally by the
	'''      keywords "ASC" or "DESC", for example: <c>"LastName, FirstName"</c> or <c>"UnitPrice DESC"</c>).
	''' </param>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <param name="aspParams">
	'''      An array of <see cref="SqlParameter"></see> objects to used to filter records in clause "WHERE".
	'''      Parameter names must correspond to database column names (optional).
	''' </param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDtSpotlessProcessedOrders"></see> containing one record for each row returned
	'''      by the query.
	''' </returns>
	''' <remarks>
	'''	Developers should avoid passing foreign data when calling this function; the parameter "strOrderBy" is
	'''      to be used only with trusted data such as constants. This recommendation is made to avoid possible
	'''      SQL injections attack.
	''' </remarks>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrders
		' This combines the equality filters of GetDataTable with a caller-supplied sort, and
		' builds the statement in the same order: select, filters, then sort.
		Try

			Const strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"

			Dim listParamClauses As New Generic.List(Of String)
			For Each scParam As SqlParameter In aspParams
				If Not scParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)

				' The same name rule applies here: "@OrderID" becomes "[OrderID] = @OrderID", and
				' every parameter must start with '@' or the call fails before any query runs.
				listParamClauses.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
			Next scParam

			Dim strFullSQL As String = strSQL
			If (listParamClauses.Count > 0) Then _
				strFullSQL &= " WHERE " & Join(listParamClauses.ToArray(), " AND ")

			' ORDER BY is appended after the WHERE clause because SQL requires it to follow WHERE.
			' An empty or Nothing sort expression leaves the rows unsorted.
			If Not String.IsNullOrEmpty(strOrderBy) Then strFullSQL &= " ORDER BY " & strOrderBy

			Using cmdTemp As New SqlCommand(strFullSQL, scConnection, stTransaction)

				cmdTemp.CommandTimeout = 15
				cmdTemp.Parameters.AddRange(aspParams)

				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise data table
					Dim tblData As New clsRalbetoDtSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(tblData)

					' Return data table
					Return tblData

				End Using
			End Using
		Catch exx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	'''      Returns an RalbetoDataTable filled with the records in table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="strOrderBy">
	'''      Sort expression (i.e. a comma delimited list of column names followed optionally by the
	'''      keywords "ASC" or "DESC", for example: <c>"LastName, FirstName"</c> or <c>"UnitPrice DESC"</c>).
	''' </param>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <param name="intSpotlessID"></param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDtSpotlessProcessedOrders"></see> containing one record for each row returned
	'''      by the query.
	''' </returns>
	''' <remarks>
	'''	Developers should avoid passing foreign data when calling this function; the parameter "strOrderBy" is
	'''      to be used only with trusted data such as constants. This recommendation is made to avoid possible
	'''      SQL injections attack.
	''' </remarks>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal intSpotlessID As Integer) As clsRalbetoDtSpotlessProcessedOrders
		Try

			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders] WHERE [SpotlessID] = @SpotlessID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdTemp.CommandTimeout = 15
				' The id is always passed as a parameter; only strOrderBy is joined into the text.
				cmdTemp.Parameters.AddWithValue("@SpotlessID", intSpotlessID)

				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise data table
					Dim tblData As New clsRalbetoDtSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(tblData)

					' Return data table
					Return tblData

				End Using
			End Using
		Catch exx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	#End Region


	#Region " RalbetoDataTable GetDataTableLikeSort() "

	''' <summary>
	'''      Returns an RalbetoDataTable filled with the records in table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="strOrderBy">
	'''      Sort expression (i.e. a comma delimited list of column names followed optionally by the
	'''      keywords "ASC" or "DESC", for example: <c>"LastName, FirstName"</c> or <c>"UnitPrice DESC"</c>).
	''' </param>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <param name="aspParams">
	'''      An array of <see cref="SqlParameter"></see> objects to used to filter records in clause "WHERE".
	'''      Parameter names must correspond to database column names (optional).
	''' </param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDtSpotlessProcessedOrders"></see> containing one record for each row returned
	'''      by the query.
	''' </returns>
	''' <remarks>
	'''	Developers should avoid passing foreign data when calling this function; the parameter "strOrderBy" is
	'''      to be used only with trusted data such as constants. This recommendation is made to avoid possible
	'''      SQL injections attack.
	''' </remarks>
	Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrders
		Try

			Const strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"

			Dim listParamClauses As New Generic.List(Of String)
			For Each scParam As SqlParameter In aspParams
				If Not scParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)

				If TypeOf(scParam.Value) Is String Then
					listParamClauses.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParam.ParameterName)
				Else
					listParamClauses.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
				End If
			Next scParam

			Dim strFullSQL As String = strSQL
			If (listParamClauses.Count > 0) Then _
				strFullSQL &= " WHERE " & Join(listParamClauses.ToArray(), " AND ")

			' The sort is appended after the mixed LIKE and equality filters, as WHERE must come
			' before ORDER BY.
			If Not String.IsNullOrEmpty(strOrderBy) Then strFullSQL &= " ORDER BY " & strOrderBy

			Using cmdTemp As New SqlCommand(strFullSQL, scConnection, stTransaction)

				cmdTemp.CommandTimeout = 15
				' The parameters are attached only after the statement text has been built from
				' their names.
				cmdTemp.Parameters.AddRange(aspParams)

				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise data table
					Dim tblData As New clsRalbetoDtSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(tblData)

					' Return data table
					Return tblData

				End Using
			End Using
		Catch exx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	#End Region


#End Region

#Region " RalbetoDataSet GetDataSet() "

	''' -----------------------------------------------------------------------------
	''' <summary>
	'''      Returns an RalbetoDataSet filled with the records in table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDsSpotlessProcessedOrders"></see> containing table "SpotlessProcessedOrders".
	''' </returns>
	''' -----------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction) As clsRalbetoDsSpotlessProcessedOrders
		Try

			' No filter is applied, so every row of the table is read into memory in one call.
			Const strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"

			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdTemp.CommandTimeout = 15

				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise dataset
					Dim dsData As New clsRalbetoDsSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(dsData, "SpotlessProcessedOrders")

					' Return dataset
					Return dsData

				End Using
			End Using
		Catch exx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	'''      Returns an RalbetoDataSet filled with the records in table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="strOrderBy">
	'''      Sort expression (i.e. a comma delimited list of column names followed optionally by the
	'''      keywords "ASC" or "DESC", for example: <c>"LastName, FirstName"</c> or <c>"UnitPrice DESC"</c>).
	''' </param>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDsSpotlessProcessedOrders"></see> containing table "SpotlessProcessedOrders".
	''' </returns>
	''' <remarks>
	'''	Developers should avoid passing foreign data when calling this function; the parameter "strOrderBy" is
	'''      to be used only with trusted data such as constants. This recommendation is made to avoid possible
	'''      SQL injections attack.
	''' </remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction) As clsRalbetoDsSpotlessProcessedOrders
		Try

			' The sort expression is joined directly after ORDER BY with no WHERE clause, so all
			' rows are returned in the requested order.
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdTemp.CommandTimeout = 15

				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise dataset
					Dim dsData As New clsRalbetoDsSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(dsData, "SpotlessProcessedOrders")

					' Return dataset
					Return dsData

				End Using
			End Using
		Catch exx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	'''      Returns an RalbetoDataSet filled with the records in table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <param name="aspParams">
	'''      An array of <see cref="SqlParameter"></see> objects to used to filter records in clause "WHERE".
	'''      Parameter names must correspond to database column names (optional).
	''' </param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDsSpotlessProcessedOrders"></see> containing table "SpotlessProcessedOrders".
	''' </returns>
	''' -----------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
		Try

			' This builds the same equality filters as GetDataTable, but loads the rows into the
			' typed data set instead of a bare table.
			Const strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"

			Dim listParamClauses As New Generic.List(Of String)
			For Each scParam As SqlParameter In aspParams
				If Not scParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)

				' The column name comes from the parameter name with '@' trimmed from both ends.
				listParamClauses.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
			Next scParam

			Dim strFullSQL As String = strSQL
			If (listParamClauses.Count > 0) Then _
				strFullSQL &= " WHERE " & Join(listParamClauses.ToArray(), " AND ")

			Using cmdTemp As New SqlCommand(strFullSQL, scConnection, stTransaction)

				cmdTemp.CommandTimeout = 15
				' The clause text and the parameter collection come from the same array, so every
				' placeholder in the statement has a matching value.
				cmdTemp.Parameters.AddRange(aspParams)

				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise dataset
					Dim dsData As New clsRalbetoDsSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(dsData, "SpotlessProcessedOrders")

					' Return dataset
					Return dsData

				End Using
			End Using
		Catch exx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	'''      Returns an RalbetoDataSet filled with the records in table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="strOrderBy">
	'''      Sort expression (i.e. a comma delimited list of column names followed optionally by the
	'''      keywords "ASC" or "DESC", for example: <c>"LastName, FirstName"</c> or <c>"UnitPrice DESC"</c>).
	''' </param>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <param name="aspParams">
	'''      An array of <see cref="SqlParameter"></see> objects to used to filter records in clause "WHERE".
	'''      Parameter names must correspond to database column names (optional).
	''' </param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDsSpotlessProcessedOrders"></see> containing table "SpotlessProcessedOrders".
	''' </returns>
	''' <remarks>
	'''	Developers should avoid passing foreign data when calling this function; the parameter "strOrderBy" is
	'''      to be used only with trusted data such as constants. This recommendation is made to avoid possible
	'''      SQL injections attack.
	''' </remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
		Try

			Const strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"

			Dim listParamClauses As New Generic.List(Of String)
			For Each scParam As SqlParameter In aspParams
				If Not scParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)

				listParamClauses.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
			Next scParam

			Dim strFullSQL As String = strSQL
			If (listParamClauses.Count > 0) Then _
				strFullSQL &= " WHERE " & Join(listParamClauses.ToArray(), " AND ")

			' The sort must be appended last, after any WHERE clause that was built above.
			If Not String.IsNullOrEmpty(strOrderBy) Then strFullSQL &= " ORDER BY " & strOrderBy

			Using cmdTemp As New SqlCommand(strFullSQL, scConnection, stTransaction)

				cmdTemp.CommandTimeout = 15
				cmdTemp.Parameters.AddRange(aspParams)

				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise dataset
					Dim dsData As New clsRalbetoDsSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(dsData, "SpotlessProcessedOrders")

					' Return dataset
					Return dsData

				End Using
			End Using
		Catch exx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	#Region " RalbetoDataSet GetDataSetLike() "


	''' <summary>
	'''      Returns an RalbetoDataSet filled with the records in table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <param name="aspParams">
	'''      An array of <see cref="SqlParameter"></see> objects to used to filter records in clause "WHERE".
	'''      Parameter names must correspond to database column names (optional).
	''' </param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDsSpotlessProcessedOrders"></see> containing table "SpotlessProcessedOrders".
	''' </returns>
	Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
		Try

			' This is the data set counterpart of GetDataTableLike: string values are matched with
			' LIKE and all other values with "=".
			Const strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"

			Dim listParamClauses As New Generic.List(Of String)
			For Each scParam As SqlParameter In aspParams
				If Not scParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)

				' A value of Nothing is not a String, so it falls to the equality branch.
				If TypeOf(scParam.Value) Is String Then
					listParamClauses.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParam.ParameterName)
				Else
					listParamClauses.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
				End If
			Next scParam

			Dim strFullSQL As String = strSQL
			If (listParamClauses.Count > 0) Then _
				strFullSQL &= " WHERE " & Join(listParamClauses.ToArray(), " AND ")

			Using cmdTemp As New SqlCommand(strFullSQL, scConnection, stTransaction)

				cmdTemp.CommandTimeout = 15
				' The parameters are added in the caller's order; SQL Server matches them by name,
				' not by position.
				cmdTemp.Parameters.AddRange(aspParams)

				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise dataset
					Dim dsData As New clsRalbetoDsSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(dsData, "SpotlessProcessedOrders")

					' Return dataset
					Return dsData

				End Using
			End Using
		Catch exx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	'''      Returns an RalbetoDataSet filled with the records in table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="strOrderBy">
	'''      Sort expression (i.e. a comma delimited list of column names followed optionally by the
	'''      keywords "ASC" or "DESC", for example: <c>"LastName, FirstName"</c> or <c>"UnitPrice DESC"</c>).
	''' </param>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <param name="aspParams">
	'''      An array of <see cref="SqlParameter"></see> objects to used to filter records in clause "WHERE".
	'''      Parameter names must correspond to database column names (optional).
	''' </param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDsSpotlessProcessedOrders"></see> containing table "SpotlessProcessedOrders".
	''' </returns>
	''' <remarks>
	'''	Developers should avoid passing foreign data when calling this function; the parameter "strOrderBy" is
	'''      to be used only with trusted data such as constants. This recommendation is made to avoid possible
	'''      SQL injections attack.
	''' </remarks>
	Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
		Try

			Const strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"

			Dim listParamClauses As New Generic.List(Of String)
			For Each scParam As SqlParameter In aspParams
				If Not scParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)

				' The choice between LIKE and "=" is made per parameter from its runtime value,
				' not from the column's type.
				If TypeOf(scParam.Value) Is String Then
					listParamClauses.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParam.ParameterName)
				Else
					listParamClauses.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
				End If
			Next scParam

			Dim strFullSQL As String = strSQL
			If (listParamClauses.Count > 0) Then _
				strFullSQL &= " WHERE " & Join(listParamClauses.ToArray(), " AND ")

			' The sort expression follows the combined filters; an empty value breaks the
			' statement.
			If Not String.IsNullOrEmpty(strOrderBy) Then strFullSQL &= " ORDER BY " & strOrderBy

			Using cmdTemp As New SqlCommand(strFullSQL, scConnection, stTransaction)

				cmdTemp.CommandTimeout = 15
				cmdTemp.Parameters.AddRange(aspParams)

				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise dataset
					Dim dsData As New clsRalbetoDsSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(dsData, "SpotlessProcessedOrders")

					' Return dataset
					Return dsData

				End Using
			End Using
		Catch exx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	#End Region


	#Region " RalbetoDataSet GetDataSet(intSpotlessID) "

	''' -----------------------------------------------------------------------------
	''' <summary>
	'''      Returns an RalbetoDataSet filled with the records in table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <param name="intSpotlessID">
	''' </param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDsSpotlessProcessedOrders"></see> containing table "SpotlessProcessedOrders".
	''' </returns>
	''' -----------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal intSpotlessID As Integer) As clsRalbetoDsSpotlessProcessedOrders
		Try

			' The id is passed only as a parameter, never joined into the text, so the statement
			' text stays the same for every id.
			Const strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders] WHERE [SpotlessID] = @SpotlessID"

			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdTemp.CommandTimeout = 15
				' If no row has this id, the data set's table is returned empty rather than an
				' exception being raised.
				cmdTemp.Parameters.AddWithValue("@SpotlessID", intSpotlessID)

				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise dataset
					Dim dsData As New clsRalbetoDsSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(dsData, "SpotlessProcessedOrders")

					' Return dataset
					Return dsData

				End Using
			End Using
		Catch exx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	'''      Returns an RalbetoDataSet filled with the record matching the given primary key  
	'''      from table "SpotlessProcessedOrders".
	''' </summary>
	''' <param name="scConnection">
	'''      A <see cref="SqlConnection"></see> to use for retrieving data (required).
	''' </param>
	''' <param name="stTransaction">
	'''      A <see cref="SqlTransaction"></see> object to execute the command within, or a null reference (Nothing in Visual Basic) 
	'''      if the command should not be executed as part of a transaction (optional).
	''' </param>
	''' <param name="intSpotlessID">
	''' </param>
	''' <returns>
	'''      An object of type <see cref="clsRalbetoDsSpotlessProcessedOrders"></see> containing table "SpotlessProcessedOrders".
	''' </returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal intSpotlessID As Integer) As clsRalbetoDsSpotlessProcessedOrders
		' This runs the same query as GetDataSet with an id and returns zero or more rows. The
		' caller decides what an empty result means.
		Try
			' Initialises the statement.
			Const strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders] WHERE [SpotlessID] = @SpotlessID"
			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
				' Sets command timeout in seconds.
				cmdTemp.CommandTimeout = 15

				' Adds parameters.
				cmdTemp.Parameters.AddWithValue("@SpotlessID", intSpotlessID)


				' Execute the query
				Using sdaTemp As New SqlDataAdapter(cmdTemp)

					' Initialise dataset
					Dim dsData As New clsRalbetoDsSpotlessProcessedOrders

					' Fill records
					sdaTemp.Fill(dsData, "SpotlessProcessedOrders")

					' Return dataset
					Return dsData

				End Using
			End Using

		Catch exx As System.Threading.ThreadAbortException
			' This is rethrown as it is, so the error message built below is used only for
			' ordinary failures.
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetRecord: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	#End Region


#End Region

End Class ' End of class clsRalbetoDbSpotlessProcessedOrders
