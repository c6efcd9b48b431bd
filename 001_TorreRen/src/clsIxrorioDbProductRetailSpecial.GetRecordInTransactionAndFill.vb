' Reads rows of the ProductRetailSpecial table through SqlClient, either into a new
' clsIxrorioDsProductRetailSpecial that is returned or into a DataSet the caller supplies, in both
' cases under the table name ProductRetailSpecial. Every method selects the same thirteen columns
' and narrows them in one of three ways: by the product code and company ID pair, by a WHERE
' clause built from caller SqlParameters (equality, or LIKE for string values), or not at all. The
' Sort variants append a caller ORDER BY only after it passes a column-list pattern check.
' Overloads taking a SqlTransaction enlist the command in it, and the rest run on the bare
' connection. Every failure except ThreadAbortException is rethrown as an ApplicationException
' naming the method and table, with the original kept as the inner exception.
Imports System.Data.SqlClient
Imports TorreRen.Data

Partial Friend NotInheritable Class clsIxrorioDbProductRetailSpecial

#Region " Public GetDataSet Functions "

	''' <summary>
	''' Returns the rows matching both key values, read inside the caller's transaction so changes
	''' already made in that transaction are visible; the body matches the first GetRecord overload
	''' apart from the method name in the error text.
	''' </summary>
	Friend Overloads Shared Function GetDataSet( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal strfldProductCode As String, _
		ByVal lngfldProductRetailSpecialCompanyID As Long _
		) As clsIxrorioDsProductRetailSpecial

		'Builds a select query and returns the product data in a
		'clsIxrorioDsProductRetailSpecial object.

		Dim ds As clsIxrorioDsProductRetailSpecial

		' Anything thrown in this Try, including SQL errors raised by Fill, reaches the Catch
		' blocks below, so callers receive an ApplicationException rather than a SqlException.
		Try

			' The two conditions are ANDed, so a row comes back only when product code and company
			' ID match together; both values travel as parameters and are never spliced into the
			' text.
			Const sSQL As String = "SELECT [fldProductCode], " & _
			 "[fldProductRetailSpecialCompanyID], " & _
			 "[fldProductRetailSpecialStartDate], " & _
			 "[fldProductRetailSpecialEndDate], " & _
			 "[fldProductRetailSpecialPrice], " & _
			 "[fldProductRetailSpecialDateDependent], " & _
			 "[fldProductRetailSpecialActive], " & _
			 "[fldProductRetailSpecialCost], " & _
			 "[ProductRetailNormalPrice], " & _
			 "[ProductRetailNormalCost], " & _
			 "[ProductRetailSpecialPrice], " & _
			 "[ProductRetailSpecialCost], " & _
			 "[ProductRetailSpecialModified] " & _
			 "FROM [ProductRetailSpecial] " & _
			 "WHERE [fldProductCode] = @fldProductCode " & _
			 "AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

			' The transaction must be passed when the connection has one open, because SqlClient
			' refuses to run a command on such a connection unless the command carries that
			' transaction.
			Using cmdSelect As New SqlClient.SqlCommand( _
			 sSQL, scConnection, stTransaction)

				' Timeout is in seconds; 15 is half the SqlCommand default of 30, and expiry
				' surfaces as a SqlException that is wrapped below.
				cmdSelect.CommandTimeout = 15
				' AddWithValue infers the SQL type from the .NET value, so a String is sent as
				' nvarchar; a Nothing code leaves the parameter without a value, which SqlClient
				' reports as not supplied.
				cmdSelect.Parameters.AddWithValue( _
				 "@fldProductCode", strfldProductCode)
				' A Long value is sent as bigint.
				cmdSelect.Parameters.AddWithValue( _
				 "@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

				' Fill opens the connection if it is closed and closes it again afterwards; an
				' already open connection, which a transaction requires, is left open.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

					' Created before Fill runs, so a key pair with no matching row still returns
					' an object rather than Nothing.
					ds = New clsIxrorioDsProductRetailSpecial

					' Rows go into the table named ProductRetailSpecial; code reading the returned
					' dataset must use that same table name.
					daAdapter.Fill(ds, "ProductRetailSpecial")

				End Using

			End Using

		Catch exp As System.Threading.ThreadAbortException
			'Ignore this one, ASP.NET triggers it when redirecting
			Throw
		Catch exp As Exception
			' The original exception stays as InnerException, so the SqlException and its error
			' number remain reachable from the wrapper.
			Throw New System.ApplicationException( _
			 "clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data " & _
			 "from table ""ProductRetailSpecial"": " & exp.Message, exp)
		End Try

		' Reached only after Fill completes; on any error one of the Catch blocks has already
		' thrown.
		Return ds

	End Function

	''' <summary>
	''' Looks up one product and company pair inside the caller's transaction, with the same query
	''' and flow as GetDataSet.
	''' </summary>
	Friend Overloads Shared Function GetRecord( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal strfldProductCode As String, _
		ByVal lngfldProductRetailSpecialCompanyID As Long _
		) As clsIxrorioDsProductRetailSpecial

		'Try getting a dataset containing the specified record

		Dim ds As clsIxrorioDsProductRetailSpecial

		' Errors from here on come back wrapped with the GetRecord prefix.
		Try

			Const sSQL As String = "SELECT [fldProductCode], " & _
			 "[fldProductRetailSpecialCompanyID], " & _
			 "[fldProductRetailSpecialStartDate], " & _
			 "[fldProductRetailSpecialEndDate], " & _
			 "[fldProductRetailSpecialPrice], " & _
			 "[fldProductRetailSpecialDateDependent], " & _
			 "[fldProductRetailSpecialActive], " & _
			 "[fldProductRetailSpecialCost], " & _
			 "[ProductRetailNormalPrice], " & _
			 "[ProductRetailNormalCost], " & _
			 "[ProductRetailSpecialPrice], " & _
			 "[ProductRetailSpecialCost], " & _
			 "[ProductRetailSpecialModified] " & _
			 "FROM [ProductRetailSpecial] " & _
			 "WHERE [fldProductCode] = @fldProductCode " & _
			 "AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

			Using cmdSelect As New SqlClient.SqlCommand( _
			 sSQL, scConnection, stTransaction)

				' Same 15 second limit as GetDataSet.
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddWithValue( _
				 "@fldProductCode", strfldProductCode)
				cmdSelect.Parameters.AddWithValue( _
				 "@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

				' Connection opening and closing follow the same rule as in GetDataSet.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

					' Non-Nothing even when no row matches.
					ds = New clsIxrorioDsProductRetailSpecial

					daAdapter.Fill(ds, "ProductRetailSpecial")

				End Using

			End Using

		Catch exp As System.Threading.ThreadAbortException
			'Ignore this one, ASP.NET triggers it when redirecting
			Throw
		Catch exp As Exception
			' The wrapper's message starts with the method name so failures from this overload are
			' identifiable in logs.
			Throw New System.ApplicationException( _
			 "clsIxrorioDbProductRetailSpecial.GetRecord: Error retrieving data " & _
			 "from table ""ProductRetailSpecial"": " & exp.Message, exp)
		End Try

		Return ds

	End Function

	Friend Overloads Shared Function GetRecord( _
	  ByVal scConnection As SqlConnection, _
	  ByVal stTransaction As SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	 ) As clsIxrorioDsProductRetailSpecial

		'Builds a select query and returns the resulting records in a
		'clsIxrorioDsProductRetailSpecial object. Caller must supply the required search
		'parameters and their values.

		Dim ds As clsIxrorioDsProductRetailSpecial

		Try

			Dim sSQL As String
			' Holds one condition per parameter, in the order the caller passed them.
			Dim lstFields As New System.Collections.Generic.List(Of String)

			sSQL = "SELECT [fldProductCode], " & _
			 "[fldProductRetailSpecialCompanyID], " & _
			 "[fldProductRetailSpecialStartDate], " & _
			 "[fldProductRetailSpecialEndDate], " & _
			 "[fldProductRetailSpecialPrice], " & _
			 "[fldProductRetailSpecialDateDependent], " & _
			 "[fldProductRetailSpecialActive], " & _
			 "[fldProductRetailSpecialCost], " & _
			 "[ProductRetailNormalPrice], " & _
			 "[ProductRetailNormalCost], " & _
			 "[ProductRetailSpecialPrice], " & _
			 "[ProductRetailSpecialCost], " & _
			 "[ProductRetailSpecialModified] " & _
			 "FROM [ProductRetailSpecial]"

			'Construct the WHERE clause from the parameters
			For Each spParam As SqlClient.SqlParameter In aspParams

				' This check runs before anything reaches the server; because it is raised inside
				' the Try, the caller receives it wrapped in the GetRecord ApplicationException,
				' with this one as the inner exception.
				If Not spParam.ParameterName.StartsWith("@") Then _
				 Throw New System.ApplicationException( _
				 "Parameter name missing leading '@'. " & _
				 "Parameter: " & spParam.ParameterName)
				' Trim removes @ from both ends of the name, so @fldProductRetailSpecialCompanyID
				' gives [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID.
				lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			'Add WHERE clause to SQL clause
			If lstFields.Count > 0 Then _
			 sSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")

			' The caller's SqlParameter objects are attached to this command's collection, and
			' SqlClient rejects adding a parameter that already belongs to another collection, so
			' each call needs freshly created parameters.
			Using cmdSelect As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)

				'Set a shorter timeout period
				cmdSelect.CommandTimeout = 15

				'Add the parameters
				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

					' Created before Fill, so an empty result still returns an object.
					ds = New clsIxrorioDsProductRetailSpecial

					daAdapter.Fill(ds, "ProductRetailSpecial")

				End Using

			End Using

		Catch exp As System.Threading.ThreadAbortException
			'Ignore this one, ASP.NET triggers it when redirecting
			Throw
		Catch exp As Exception
			' Also wraps the missing-@ error raised in the loop above.
			Throw New System.ApplicationException( _
			 "clsIxrorioDbProductRetailSpecial.GetRecord: Error retrieving data " & _
			 "from table ""ProductRetailSpecial"": " & exp.Message, exp)
		End Try

		' Reached only when Fill succeeded.
		Return ds

	End Function

	Friend Overloads Shared Function GetRecordLike( _
	  ByVal scConnection As SqlConnection, _
	  ByVal stTransaction As SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	 ) As clsIxrorioDsProductRetailSpecial

		'Builds a select query and returns the resulting records in a
		'clsIxrorioDsProductRetailSpecial object. Will use LIKE operator for any supplied
		'string parameters, so wildcards may be used in those values.

		Dim ds As clsIxrorioDsProductRetailSpecial

		Try

			Dim sSQL As String
			Dim lstFields As New System.Collections.Generic.List(Of String)

			sSQL = "SELECT [fldProductCode], " & _
			 "[fldProductRetailSpecialCompanyID], " & _
			 "[fldProductRetailSpecialStartDate], " & _
			 "[fldProductRetailSpecialEndDate], " & _
			 "[fldProductRetailSpecialPrice], " & _
			 "[fldProductRetailSpecialDateDependent], " & _
			 "[fldProductRetailSpecialActive], " & _
			 "[fldProductRetailSpecialCost], " & _
			 "[ProductRetailNormalPrice], " & _
			 "[ProductRetailNormalCost], " & _
			 "[ProductRetailSpecialPrice], " & _
			 "[ProductRetailSpecialCost], " & _
			 "[ProductRetailSpecialModified] " & _
			 "FROM [ProductRetailSpecial]"

			'Construct the WHERE clause from the parameters
			For Each spParam As SqlClient.SqlParameter In aspParams

				' Rejected before the type test, so a bad name never produces a condition.
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spParam.ParameterName)

				' The test looks at the runtime type of Value, not at SqlDbType, so a parameter
				' whose Value is Nothing or DBNull falls to the = branch.
				If TypeOf spParam.Value Is String Then
					lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Numbers, dates and booleans are compared exactly.
					lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			'Add WHERE clause to SQL clause
			If lstFields.Count > 0 Then
				' A string value without wildcards behaves like an equality match under LIKE.
				sSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
			End If

			Using cmdSelect As New SqlClient.SqlCommand( _
			 sSQL, scConnection, stTransaction)

				'Set a shorter timeout period
				cmdSelect.CommandTimeout = 15

				'Add the parameters
				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

					ds = New clsIxrorioDsProductRetailSpecial

					daAdapter.Fill(ds, "ProductRetailSpecial")

				End Using

			End Using

		Catch exp As System.Threading.ThreadAbortException
			'Ignore this one, ASP.NET triggers it when redirecting
			Throw
		Catch exp As Exception
			' The message prefix reads GetRecord, the same as the exact-match overloads, so log
			' text alone does not tell them apart.
			Throw New System.ApplicationException( _
			 "clsIxrorioDbProductRetailSpecial.GetRecord: Error retrieving data " & _
			 "from table ""ProductRetailSpecial"": " & exp.Message, exp)
		End Try

		Return ds

	End Function

#End Region

#Region " Public Fill Functions "

	''' <summary>
	''' Loads every row of the table into the caller's DataSet, with no WHERE clause and no
	''' transaction.
	''' </summary>
	Friend Shared Sub Fill( _
	 ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlConnection)

		Try

			Const sSQL As String = "SELECT [fldProductCode], " & _
			 "[fldProductRetailSpecialCompanyID], " & _
			 "[fldProductRetailSpecialStartDate], " & _
			 "[fldProductRetailSpecialEndDate], " & _
			 "[fldProductRetailSpecialPrice], " & _
			 "[fldProductRetailSpecialDateDependent], " & _
			 "[fldProductRetailSpecialActive], " & _
			 "[fldProductRetailSpecialCost], " & _
			 "[ProductRetailNormalPrice], " & _
			 "[ProductRetailNormalCost], " & _
			 "[ProductRetailSpecialPrice], " & _
			 "[ProductRetailSpecialCost], " & _
			 "[ProductRetailSpecialModified] " & _
			 "FROM [ProductRetailSpecial]"

			' No transaction is attached, so this overload cannot run while the connection has a
			' pending transaction; the transaction overloads near the end cover that case.
			Using cmdSelect As New SqlClient.SqlCommand(sSQL, scConnection)

				'Set a shorter timeout period
				cmdSelect.CommandTimeout = 15

				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

					' Rows are added to the caller's ProductRetailSpecial table, creating it if
					' absent; existing rows stay, and where the table has a primary key, rows with
					' matching keys are refreshed instead of duplicated.
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")

				End Using

			End Using

		Catch exp As System.Threading.ThreadAbortException
			'Ignore this one, ASP.NET triggers it when redirecting
			Throw
		Catch exp As Exception
			' The caller's DataSet may already hold rows from before the failure, since Fill can
			' stop partway.
			Throw New System.ApplicationException( _
			 "clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data " & _
			 "from table ""ProductRetailSpecial"": " & exp.Message, exp)
		End Try

	End Sub

	''' <summary>
	''' Loads every row, ordered by strOrderBy, which must pass a pattern check before it is
	''' concatenated into the SQL.
	''' </summary>
	Friend Shared Sub FillSort( _
	 ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection)

		' The pattern allows one or more comma-separated column names, each optionally bracketed
		' and dot-qualified and followed by ASC or DESC in any case: fldProductCode DESC,
		' [fldProductRetailSpecialStartDate] passes, while text containing a semicolon, quote or
		' parenthesis fails. A null strOrderBy becomes an empty string, which the pattern rejects
		' because it needs at least one name, so null and empty both throw.
		Try

			'Only column names with an optional sort direction are accepted
			If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), _
			 "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
			 System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then _
			 Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)

			' strOrderBy has already matched the pattern at this point, so ORDER BY is appended,
			' with its own leading space.
			Dim sSQL As String = "SELECT [fldProductCode], " & _
			 "[fldProductRetailSpecialCompanyID], " & _
			 "[fldProductRetailSpecialStartDate], " & _
			 "[fldProductRetailSpecialEndDate], " & _
			 "[fldProductRetailSpecialPrice], " & _
			 "[fldProductRetailSpecialDateDependent], " & _
			 "[fldProductRetailSpecialActive], " & _
			 "[fldProductRetailSpecialCost], " & _
			 "[ProductRetailNormalPrice], " & _
			 "[ProductRetailNormalCost], " & _
			 "[ProductRetailSpecialPrice], " & _
			 "[ProductRetailSpecialCost], " & _
			 "[ProductRetailSpecialModified] " & _
			 "FROM [ProductRetailSpecial]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)


			' Runs on the bare connection, like the unsorted Fill.
			Using cmdSelect As New SqlClient.SqlCommand(sSQL, scConnection)

				'Set a shorter timeout period
				cmdSelect.CommandTimeout = 15

				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

					' Row order in the DataTable follows the ORDER BY as read.
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")

				End Using

			End Using

		Catch exp As System.Threading.ThreadAbortException
			'Ignore this one, ASP.NET triggers it when redirecting
			Throw
		Catch exp As Exception
			' Includes the sort-order rejection, which the caller therefore receives wrapped with
			' the Fill prefix.
			Throw New System.ApplicationException( _
			 "clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data " & _
			 "from table ""ProductRetailSpecial"": " & exp.Message, exp)
		End Try

	End Sub

	''' <summary>
	''' Fills the caller's DataSet with rows matching every supplied parameter by equality, without
	''' a transaction; no parameters means every row.
	''' </summary>
	Friend Shared Sub Fill( _
	  ByVal dsDataSet As DataSet, _
	  ByVal scConnection As SqlConnection, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	 )

		'Builds a select query and fills the DataSet with the resulting
		'records. Caller must supply the required search parameters and
		'their values.

		Try

			Dim sSQL As String
			Dim lstFields As New System.Collections.Generic.List(Of String)

			' Same column list as the other methods, so every overload produces the same table
			' shape.
			sSQL = "SELECT [fldProductCode], " & _
			 "[fldProductRetailSpecialCompanyID], " & _
			 "[fldProductRetailSpecialStartDate], " & _
			 "[fldProductRetailSpecialEndDate], " & _
			 "[fldProductRetailSpecialPrice], " & _
			 "[fldProductRetailSpecialDateDependent], " & _
			 "[fldProductRetailSpecialActive], " & _
			 "[fldProductRetailSpecialCost], " & _
			 "[ProductRetailNormalPrice], " & _
			 "[ProductRetailNormalCost], " & _
			 "[ProductRetailSpecialPrice], " & _
			 "[ProductRetailSpecialCost], " & _
			 "[ProductRetailSpecialModified] " & _
			 "FROM [ProductRetailSpecial]"

			'Construct the WHERE clause from the parameters
			For Each spParam As SqlClient.SqlParameter In aspParams

				' Reported to the caller wrapped in the Fill ApplicationException.
				If Not spParam.ParameterName.StartsWith("@") Then _
				 Throw New System.ApplicationException( _
				 "Parameter name missing leading '@'. " & _
				 "Parameter: " & spParam.ParameterName)

				' Example: @fldProductCode gives [fldProductCode] = @fldProductCode.
				lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			'Add WHERE clause to SQL clause
			If lstFields.Count > 0 Then _
			 sSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")

			' No transaction here, so the connection must not have a pending one.
			Using cmdSelect As New SqlClient.SqlCommand(sSQL, scConnection)

				'Set a shorter timeout period
				cmdSelect.CommandTimeout = 15

				'Add the parameters
				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

					' Adds to whatever rows the caller's table already holds.
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")

				End Using

			End Using

		Catch exp As System.Threading.ThreadAbortException
			'Ignore this one, ASP.NET triggers it when redirecting
			Throw
		Catch exp As Exception
			' Wraps both server errors and the missing-@ check.
			Throw New System.ApplicationException( _
			 "clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data " & _
			 "from table ""ProductRetailSpecial"": " & exp.Message, exp)
		End Try

	End Sub

	''' <summary>
	''' Combines the parameter WHERE clause with a checked ORDER BY; a bad parameter name is
	''' reported before a bad sort order because the loop runs first, and both checks happen before
	''' anything reaches the server.
	''' </summary>
	Friend Shared Sub FillSort( _
	  ByVal dsDataSet As DataSet, _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlConnection, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	 )

		'Builds a select query and fills the DataSet with the resulting
		'records. Caller must supply the required search parameters and
		'their values.

		Try

			Dim sSQL As String
			Dim lstFields As New System.Collections.Generic.List(Of String)

			sSQL = "SELECT [fldProductCode], " & _
			 "[fldProductRetailSpecialCompanyID], " & _
			 "[fldProductRetailSpecialStartDate], " & _
			 "[fldProductRetailSpecialEndDate], " & _
			 "[fldProductRetailSpecialPrice], " & _
			 "[fldProductRetailSpecialDateDependent], " & _
			 "[fldProductRetailSpecialActive], " & _
			 "[fldProductRetailSpecialCost], " & _
			 "[ProductRetailNormalPrice], " & _
			 "[ProductRetailNormalCost], " & _
			 "[ProductRetailSpecialPrice], " & _
			 "[ProductRetailSpecialCost], " & _
			 "[ProductRetailSpecialModified] " & _
			 "FROM [ProductRetailSpecial]"

			'Construct the WHERE clause from the parameters
			For Each spParam As SqlClient.SqlParameter In aspParams

				' Checked before the sort order is validated.
				If Not spParam.ParameterName.StartsWith("@") Then _
				 Throw New System.ApplicationException( _
				 "Parameter name missing leading '@'. " & _
				 "Parameter: " & spParam.ParameterName)

				' Equality only; the LIKE form lives in FillLikeSort.
				lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			'Add WHERE clause to SQL clause
			If lstFields.Count > 0 Then _
			 sSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")

			'Only column names with an optional sort direction are accepted
			If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), _
			 "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
			 System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then _
			 Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)

			' Appended after the WHERE clause, as SQL requires; the leading space separates it
			' from the last condition or the table name.
			If Not String.IsNullOrEmpty(strOrderBy) Then sSQL &= " ORDER BY " & strOrderBy

			' Parameters attached below cannot be reused on another command afterwards.
			Using cmdSelect As New SqlClient.SqlCommand(sSQL, scConnection)

				'Set a shorter timeout period
				cmdSelect.CommandTimeout = 15

				'Add the parameters
				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

					' Rows arrive in the requested order and are appended to the caller's table.
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")

				End Using

			End Using

		Catch exp As System.Threading.ThreadAbortException
			'Ignore this one, ASP.NET triggers it when redirecting
			Throw
		Catch exp As Exception
			' Invalid sort orders and parameter names both arrive wrapped with the Fill prefix.
			Throw New System.ApplicationException( _
			 "clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data " & _
			 "from table ""ProductRetailSpecial"": " & exp.Message, exp)
		End Try

	End Sub

	''' <summary>
	''' Like the ParamArray Fill, but a parameter whose Value is a String is matched with LIKE, so
	''' wildcards in it take effect; all other values use =.
	''' </summary>
	Friend Shared Sub FillLike( _
	  ByVal dsDataSet As DataSet, _
	  ByVal scConnection As SqlConnection, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	 )

		'Builds a select query and fills the DataSet with the resulting
		'records. Will use LIKE operator for any supplied
		'string parameters, so wildcards may be used in those values.

		Try

			Dim sSQL As String
			Dim lstFields As New System.Collections.Generic.List(Of String)

			sSQL = "SELECT [fldProductCode], " & _
			 "[fldProductRetailSpecialCompanyID], " & _
			 "[fldProductRetailSpecialStartDate], " & _
			 "[fldProductRetailSpecialEndDate], " & _
			 "[fldProductRetailSpecialPrice], " & _
			 "[fldProductRetailSpecialDateDependent], " & _
			 "[fldProductRetailSpecialActive], " & _
			 "[fldProductRetailSpecialCost], " & _
			 "[ProductRetailNormalPrice], " & _
			 "[ProductRetailNormalCost], " & _
			 "[ProductRetailSpecialPrice], " & _
			 "[ProductRetailSpecialCost], " & _
			 "[ProductRetailSpecialModified] " & _
			 "FROM [ProductRetailSpecial]"

			'Construct the WHERE clause from the parameters
			For Each spParam As SqlClient.SqlParameter In aspParams

				' Raised inside the Try, so the caller receives it wrapped.
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spParam.ParameterName)

				' Decided per parameter, so one call can mix LIKE and = conditions.
				If TypeOf spParam.Value Is String Then
					lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Nothing or DBNull values also land here.
					lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			'Add WHERE clause to SQL clause
			If lstFields.Count > 0 Then _
			 sSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")

			' Runs without a transaction.
			Using cmdSelect As New SqlClient.SqlCommand(sSQL, scConnection)

				'Set a shorter timeout period
				cmdSelect.CommandTimeout = 15

				'Add the parameters
				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

					' Matching rows are added to the caller's ProductRetailSpecial table.
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")

				End Using

			End Using

		Catch exp As System.Threading.ThreadAbortException
			'Ignore this one, ASP.NET triggers it when redirecting
			Throw
		Catch exp As Exception
			' The original error stays available as InnerException.
			Throw New System.ApplicationException( _
			 "clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data " & _
			 "from table ""ProductRetailSpecial"": " & exp.Message, exp)
		End Try

	End Sub

	''' <summary>
	''' Combines the LIKE-for-strings WHERE clause of FillLike with the checked ORDER BY of
	''' FillSort.
	''' </summary>
	Friend Shared Sub FillLikeSort( _
	  ByVal dsDataSet As DataSet, _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlConnection, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	 )

		'Builds a select query and fills the DataSet with the resulting
		'records. Will use LIKE operator for any supplied
		'string parameters, so wildcards may be used in those values.

		Try

			Dim sSQL As String
			Dim lstFields As New System.Collections.Generic.List(Of String)

			sSQL = "SELECT [fldProductCode], " & _
			 "[fldProductRetailSpecialCompanyID], " & _
			 "[fldProductRetailSpecialStartDate], " & _
			 "[fldProductRetailSpecialEndDate], " & _
			 "[fldProductRetailSpecialPrice], " & _
			 "[fldProductRetailSpecialDateDependent], " & _
			 "[fldProductRetailSpecialActive], " & _
			 "[fldProductRetailSpecialCost], " & _
			 "[ProductRetailNormalPrice], " & _
			 "[ProductRetailNormalCost], " & _
			 "[ProductRetailSpecialPrice], " & _
			 "[ProductRetailSpecialCost], " & _
			 "[ProductRetailSpecialModified] " & _
			 "FROM [ProductRetailSpecial]"

			'Construct the WHERE clause from the parameters
			For Each spParam As SqlClient.SqlParameter In aspParams

				' Checked parameter by parameter while the WHERE clause is built.
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException( _
					"Parameter name missing leading '@'. Parameter: " & _
					spParam.ParameterName)

				' String values, for example 'AB%', get LIKE.
				If TypeOf spParam.Value Is String Then
					lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Non-string values, including Nothing or DBNull, get =.
					lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			'Add WHERE clause to SQL clause
			If lstFields.Count > 0 Then
				' With no parameters the WHERE clause is omitted and the sort applies to the whole
				' table.
				sSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
			End If

			'Only column names with an optional sort direction are accepted
			If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), _
			 "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
			 System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then _
			 Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)

			' Follows the pattern check above, which has already rejected null or empty text.
			If Not String.IsNullOrEmpty(strOrderBy) Then sSQL &= " ORDER BY " & strOrderBy

			' The command runs on the bare connection.
			Using cmdSelect As New SqlClient.SqlCommand(sSQL, scConnection)

				'Set a shorter timeout period
				cmdSelect.CommandTimeout = 15

				'Add the parameters
				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

					' Appends to the caller's table in the requested order.
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")

				End Using

			End Using

		Catch exp As System.Threading.ThreadAbortException
			'Ignore this one, ASP.NET triggers it when redirecting
			Throw
		Catch exp As Exception
			' Sort and parameter errors are both reported under the Fill prefix.
			Throw New System.ApplicationException( _
			 "clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data " & _
			 "from table ""ProductRetailSpecial"": " & exp.Message, exp)
		End Try

	End Sub

	''' <summary>
	''' Fills the caller's DataSet with the rows for one product and company pair, without a
	''' transaction.
	''' </summary>
	Friend Shared Sub Fill( _
	 ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlConnection, _
	 ByVal strfldProductCode As String, _
	 ByVal lngfldProductRetailSpecialCompanyID As Long _
	)

		Try

			Const sSQL As String = "SELECT [fldProductCode], " & _
			 "[fldProductRetailSpecialCompanyID], " & _
			 "[fldProductRetailSpecialStartDate], " & _
			 "[fldProductRetailSpecialEndDate], " & _
			 "[fldProductRetailSpecialPrice], " & _
			 "[fldProductRetailSpecialDateDependent], " & _
			 "[fldProductRetailSpecialActive], " & _
			 "[fldProductRetailSpecialCost], " & _
			 "[ProductRetailNormalPrice], " & _
			 "[ProductRetailNormalCost], " & _
			 "[ProductRetailSpecialPrice], " & _
			 "[ProductRetailSpecialCost], " & _
			 "[ProductRetailSpecialModified] " & _
			 "FROM [ProductRetailSpecial] " & _
			 "WHERE [fldProductCode] = @fldProductCode " & _
			 "AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

			' No transaction, unlike GetRecord with the same keys.
			Using cmdSelect As New SqlClient.SqlCommand( _
			 sSQL, scConnection)

				'Set a shorter timeout period
				cmdSelect.CommandTimeout = 15
				' A Nothing product code leaves this parameter without a value, which SqlClient
				' reports as not supplied.
				cmdSelect.Parameters.AddWithValue( _
				 "@fldProductCode", strfldProductCode)
				' Sent as bigint, inferred from the Long.
				cmdSelect.Parameters.AddWithValue( _
				 "@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

					' A pair with no match leaves the caller's table unchanged apart from being
					' created if absent.
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")

				End Using

			End Using

		Catch exp As System.Threading.ThreadAbortException
			'Ignore this one, ASP.NET triggers it when redirecting
			Throw
		Catch exp As Exception
			' Wraps any failure with the Fill prefix.
			Throw New System.ApplicationException( _
			 "clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data " & _
			 "from table ""ProductRetailSpecial"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Same keyed lookup as the Fill above, with a checked ORDER BY appended.
	''' </summary>
	Friend Shared Sub FillSort( _
	 ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal strfldProductCode As String, _
	 ByVal lngfldProductRetailSpecialCompanyID As Long _
	)

		' The sort order is validated first, so an invalid one throws before any parameter is
		' built.
		Try

			'Only column names with an optional sort direction are accepted
			If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), _
			 "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
			 System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then _
			 Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)

			' ORDER BY is joined without a leading space because the preceding literal already
			' ends in one.
			Dim sSQL As String = "SELECT [fldProductCode], " & _
			"[fldProductRetailSpecialCompanyID], " & _
			"[fldProductRetailSpecialStartDate], " & _
			"[fldProductRetailSpecialEndDate], " & _
			"[fldProductRetailSpecialPrice], " & _
			"[fldProductRetailSpecialDateDependent], " & _
			"[fldProductRetailSpecialActive], " & _
			"[fldProductRetailSpecialCost], " & _
			"[ProductRetailNormalPrice], " & _
			"[ProductRetailNormalCost], " & _
			"[ProductRetailSpecialPrice], " & _
			"[ProductRetailSpecialCost], " & _
			"[ProductRetailSpecialModified] " & _
			"FROM [ProductRetailSpecial] " & _
			 "WHERE [fldProductCode] = @fldProductCode " & _
			 "AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID " & _
			 If(String.IsNullOrEmpty(strOrderBy), "", "ORDER BY " & strOrderBy)

			' Runs on the bare connection.
			Using cmdSelect As New SqlClient.SqlCommand( _
			 sSQL, scConnection)

				'Set a shorter timeout period
				cmdSelect.CommandTimeout = 15
				' Both key values travel as parameters; only the validated sort text is
				' concatenated.
				cmdSelect.Parameters.AddWithValue( _
				 "@fldProductCode", strfldProductCode)
				cmdSelect.Parameters.AddWithValue( _
				 "@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

					' Matching rows are appended in the requested order.
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")

				End Using

			End Using

		Catch exp As System.Threading.ThreadAbortException
			'Ignore this one, ASP.NET triggers it when redirecting
			Throw
		Catch exp As Exception
			' Invalid sort text also ends up wrapped here.
			Throw New System.ApplicationException( _
			 "clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data " & _
			 "from table ""ProductRetailSpecial"": " & exp.Message, exp)
		End Try

	End Sub

	''' <summary>
	''' Loads every row inside the caller's transaction, so rows the transaction has already changed
	''' are read as it sees them.
	''' </summary>
	Friend Shared Sub Fill( _
	 ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction _
	)

		Try

			Const sSQL As String = "SELECT [fldProductCode], " & _
			 "[fldProductRetailSpecialCompanyID], " & _
			 "[fldProductRetailSpecialStartDate], " & _
			 "[fldProductRetailSpecialEndDate], " & _
			 "[fldProductRetailSpecialPrice], " & _
			 "[fldProductRetailSpecialDateDependent], " & _
			 "[fldProductRetailSpecialActive], " & _
			 "[fldProductRetailSpecialCost], " & _
			 "[ProductRetailNormalPrice], " & _
			 "[ProductRetailNormalCost], " & _
			 "[ProductRetailSpecialPrice], " & _
			 "[ProductRetailSpecialCost], " & _
			 "[ProductRetailSpecialModified] " & _
			 "FROM [ProductRetailSpecial]"

			' The command carries the transaction, which SqlClient requires on a connection with
			' one open.
			Using cmdSelect As New SqlClient.SqlCommand( _
			 sSQL, scConnection, stTransaction)

				'Set a shorter timeout period
				cmdSelect.CommandTimeout = 15

				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

					' Existing rows in the caller's table are kept.
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")

				End Using

			End Using

		Catch exp As System.Threading.ThreadAbortException
			'Ignore this one, ASP.NET triggers it when redirecting
			Throw
		Catch exp As Exception
			' Wraps failures with the Fill prefix.
			Throw New System.ApplicationException( _
			 "clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data " & _
			 "from table ""ProductRetailSpecial"": " & exp.Message, exp)
		End Try

	End Sub

	''' <summary>
	''' Loads every row inside the caller's transaction, ordered by a validated strOrderBy.
	''' </summary>
	Friend Shared Sub FillSort( _
	 ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction _
	)

		' Null or empty strOrderBy fails the pattern and throws, like every other Sort method.
		Try

			'Only column names with an optional sort direction are accepted
			If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), _
			 "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
			 System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then _
			 Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)

			' ORDER BY gets its own leading space because the table name ends the previous
			' literal.
			Dim sSQL As String = "SELECT [fldProductCode], " & _
			 "[fldProductRetailSpecialCompanyID], " & _
			 "[fldProductRetailSpecialStartDate], " & _
			 "[fldProductRetailSpecialEndDate], " & _
			 "[fldProductRetailSpecialPrice], " & _
			 "[fldProductRetailSpecialDateDependent], " & _
			 "[fldProductRetailSpecialActive], " & _
			 "[fldProductRetailSpecialCost], " & _
			 "[ProductRetailNormalPrice], " & _
			 "[ProductRetailNormalCost], " & _
			 "[ProductRetailSpecialPrice], " & _
			 "[ProductRetailSpecialCost], " & _
			 "[ProductRetailSpecialModified] " & _
			 "FROM [ProductRetailSpecial]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

			' Enlisted in the caller's transaction.
			Using cmdSelect As New SqlClient.SqlCommand( _
			 sSQL, scConnection, stTransaction)

				'Set a shorter timeout period
				cmdSelect.CommandTimeout = 15

				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

					' Rows arrive in the requested order.
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")

				End Using

			End Using

		Catch exp As System.Threading.ThreadAbortException
			'Ignore this one, ASP.NET triggers it when redirecting
			Throw
		Catch exp As Exception
			' The original exception stays available as InnerException.
			Throw New System.ApplicationException( _
			 "clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data " & _
			 "from table ""ProductRetailSpecial"": " & exp.Message, exp)
		End Try

	End Sub

#End Region

End Class
