Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsIxrorioDbProductRetailSpecial

#Region " Table Fill Functions "

	''' <summary>
	''' This function fills the supplied data set with data from the table
	''' "ProductRetailSpecial".
	''' </summary>
	''' <param name="dsDataSet">Data set to fill.</param>
	''' <param name="scConnection">A valid connection to the database.</param>
	''' <param name="stTransaction">Optionally, a SQL transaction.  If the
	''' transaction object does not exist, set pass in Nothing.</param>
	''' <param name="aspParams">A list of zero or more single-field parameters
	''' by which to filter the data.  If no parameters are supplied, all rows
	''' in the source table will be returned.</param>
	''' <remarks>When using multiple parameters, they are combined with the
	''' SQL AND operator.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Each parameter also names its column: its name without the "@" becomes the bracketed
		' column. So "@fldProductCode" yields "[fldProductCode] = @fldProductCode", and the Param-
		' functions below produce names of this form.
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim astrWhere As New List(Of String)

			strSql = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Trim strips "@" from both ends of the name. A column can be filtered only once
				' per call, because two parameters with the same name would be declared twice in
				' the batch and the query would fail.
				astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If astrWhere.Count > 0 Then
				' Conditions are joined with AND. For example, the two key parameters give "WHERE
				' [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] =
				' @fldProductRetailSpecialCompanyID".
				strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If

			' The connection may be closed here, because SqlDataAdapter.Fill opens it for the call
			' and closes it again, and leaves an already open connection open. If the connection
			' has a pending local transaction, stTransaction must be that transaction or the
			' command is refused.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				' Fifteen seconds, half the SqlCommand default of 30. A slower query raises a
				' timeout, which is wrapped below.
				cmdToExecute.CommandTimeout = 15
				' The caller's parameter objects are attached to this command as they are. A
				' SqlParameter can belong to only one command's collection at a time, so build
				' fresh parameters for each call rather than reusing one.
				cmdToExecute.Parameters.AddRange(aspParams)

				'  fill the data set
				Using daAdapter As New SqlDataAdapter(cmdToExecute)
					' Rows go into the table named "ProductRetailSpecial", which is created if the
					' data set lacks it. Filling again appends rows, but where that table has a
					' primary key, rows with matching keys are refreshed instead of duplicated.
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown as is, so an aborted thread is not reported as a
			' data error wrapped in an ApplicationException.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, and its message is copied into the
			' new text.
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' This function fills the supplied data set with data from the table
	''' "ProductRetailSpecial".
	''' </summary>
	''' <param name="dsDataSet">Data set to fill.</param>
	''' <param name="strOrderBy">ORDER BY clause.</param>
	''' <param name="scConnection">A valid connection to the database.</param>
	''' <param name="stTransaction">Optionally, a SQL transaction.  If the
	''' transaction object does not exist, set pass in Nothing.</param>
	''' <param name="aspParams">A list of zero or more single-field parameters
	''' by which to filter the data.  If no parameters are supplied, all rows
	''' in the source table will be returned.</param>
	''' <remarks>When using multiple parameters, they are combined with the
	''' SQL AND operator.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim astrWhere As New List(Of String)

			strSql = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If astrWhere.Count > 0 Then
				strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If

			' strOrderBy is appended verbatim as SQL text, after any WHERE clause. An empty value
			' leaves the rows unsorted.
			If Not String.IsNullOrEmpty(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)

				'  fill the data set
				Using daAdapter As New SqlDataAdapter(cmdToExecute)
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' This function fills the supplied data set with data from the table
	''' "ProductRetailSpecial", selecting with the SQL LIKE operator instead of
	''' equality.
	''' </summary>
	''' <param name="dsDataSet">Data set to fill.</param>
	''' <param name="scConnection">A valid connection to the database.</param>
	''' <param name="stTransaction">Optionally, a SQL transaction.  If the
	''' transaction object does not exist, set pass in Nothing.</param>
	''' <param name="aspParams">A list of zero or more single-field parameters
	''' by which to filter the data.  If no parameters are supplied, all rows
	''' in the source table will be returned.</param>
	''' <remarks>Always use the LikeParam- functions to define the parameters.
	''' If no parameters are supplied, all rows in the source table will be
	''' returned.</remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim astrWhere As New List(Of String)

			strSql = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only String values use LIKE, so pattern characters in them take effect; build
				' them with LikeParamfldProductCode. Any other value, including Nothing and
				' DBNull, falls back to equality.
				If TypeOf spParam.Value Is String Then
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' A DBNull value produces "= NULL", which matches no rows under SQL Server's
					' default ANSI_NULLS setting.
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If astrWhere.Count > 0 Then
				strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)

				'  fill the data set
				Using daAdapter As New SqlDataAdapter(cmdToExecute)
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' This function fills the supplied data set with data from the table
	''' "ProductRetailSpecial", selecting with the SQL LIKE operator instead of
	''' equality.
	''' </summary>
	''' <param name="dsDataSet">Data set to fill.</param>
	''' <param name="strOrderBy">ORDER BY clause.</param>
	''' <param name="scConnection">A valid connection to the database.</param>
	''' <param name="stTransaction">Optionally, a SQL transaction.  If the
	''' transaction object does not exist, set pass in Nothing.</param>
	''' <param name="aspParams">A list of zero or more single-field parameters
	''' by which to filter the data.  If no parameters are supplied, all rows
	''' in the source table will be returned.</param>
	''' <remarks>Always use the LikeParam- functions to define the parameters.
	''' If no parameters are supplied, all rows in the source table will be
	''' returned.</remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim astrWhere As New List(Of String)

			strSql = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Same LIKE and equality split as FillLike.
				If TypeOf spParam.Value Is String Then
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If astrWhere.Count > 0 Then
				strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If

			If Not String.IsNullOrEmpty(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)

				'  fill the data set
				Using daAdapter As New SqlDataAdapter(cmdToExecute)
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' This function fills the supplied data set with data from the table
	''' "ProductRetailSpecial" by Primary Key.
	''' </summary>
	''' <param name="dsDataSet">Data set to fill.</param>
	''' <param name="scConnection">A valid connection to the database.</param>
	''' <param name="stTransaction">Optionally, a SQL transaction.  If the
	''' transaction object does not exist, set pass in Nothing.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long)
		' Both key parts must match. An absent key adds no rows and raises no error.
		Try
			Dim strSql As String

			strSql = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				' AddWithValue infers NVarChar from the String and BigInt from the Long. A Nothing
				' product code leaves the parameter without a value, and the command fails.
				cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				cmdToExecute.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

				'  fill the data set
				Using daAdapter As New SqlDataAdapter(cmdToExecute)
					daAdapter.Fill(dsDataSet, "ProductRetailSpecial")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Sub
#End Region	'  Table Fill Functions

#Region " Table Update Functions "

	''' <summary>
	''' This function deletes the record in the "ProductRetailSpecial" table
	''' with the supplied primary key value(s).
	''' </summary>
	''' <param name="scConnection">A valid connection to the database.</param>
	''' <param name="strfldProductCode">.fldProductCode of the record to delete.
	''' Do not pass in an "automatic" key value.</param>
	''' <param name="lngfldProductRetailSpecialCompanyID">.fldProductRetailSpecialCompanyID
	''' of the record to delete.</param>
	''' <remarks>If the specified record does not exist, no error is reported
	''' since the end result is the same... Also, no transaction support is
	''' provided since this function only affects a single record.</remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long)
		' Unlike Fill, ExecuteNonQuery needs an already open connection. This overload attaches no
		' transaction, so it cannot run while the connection has a pending local transaction; use
		' the overload taking stTransaction there.
		Try
			Dim strSql As String

			strSql = "DELETE FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				cmdToExecute.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

				'  execute the delete command
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.Delete: Error deleting data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' This function deletes the records in the "ProductRetailSpecial" table
	''' using the supplied parameters.
	''' </summary>
	''' <param name="scConnection">A valid connection to the database.</param>
	''' <param name="aspParams">A list of zero or more single-field parameters
	''' by which to filter the deletion.  If no parameters are supplied, the
	''' entire table is deleted.</param>
	''' <remarks>When using multiple parameters, they are combined with the
	''' SQL AND operator.  For SQL OR, no support is provided at this time.
	''' Also, no transaction support is provided since the delete only affects
	''' a single table.</remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim astrWhere As New List(Of String)
			strSql = "DELETE FROM [ProductRetailSpecial]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Same name-to-column rule as Fill, so a misnamed parameter fails on an invalid
				' column instead of dropping out of the WHERE clause.
				astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If astrWhere.Count > 0 Then
				strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If

			' This overload also attaches no transaction; see the key-based Delete above.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)

				'  execute the delete command
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.Delete: Error deleting data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' This function deletes the record in the "ProductRetailSpecial" table
	''' with the supplied primary key value(s).
	''' </summary>
	''' <param name="scConnection">A valid connection to the database.</param>
	''' <param name="stTransaction">Optionally, a SQL transaction.  If the
	''' transaction object does not exist, set pass in Nothing.</param>
	''' <param name="strfldProductCode">.fldProductCode of the record to delete.
	''' Do not pass in an "automatic" key value.</param>
	''' <param name="lngfldProductRetailSpecialCompanyID">.fldProductRetailSpecialCompanyID
	''' of the record to delete.</param>
	''' <remarks>If the specified record does not exist, no error is reported
	''' since the end result is the same...</remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long)
		Try
			Dim strSql As String

			strSql = "DELETE FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				cmdToExecute.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

				'  execute the delete command
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.Delete: Error deleting data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' This function clears the records in the "ProductRetailSpecial" table
	''' using the supplied parameters.
	''' </summary>
	''' <param name="scConnection">A valid connection to the database.</param>
	''' <param name="stTransaction">Optionally, a SQL transaction.  If the
	''' transaction object does not exist, set pass in Nothing.</param>
	''' <param name="aspParams">A list of zero or more single-field parameters
	''' by which to filter the clear.  If no parameters are supplied, the
	''' entire table is deleted.</param>
	''' <remarks>When using multiple parameters, they are combined with the
	''' SQL AND operator.  For SQL OR, no support is provided at this time.
	''' </remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim astrWhere As New List(Of String)
			strSql = "DELETE FROM [ProductRetailSpecial]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If astrWhere.Count > 0 Then
				strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)

				'  execute the delete command
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.Delete: Error deleting data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Sub

#End Region	'  Table Update Functions

#Region " Object Population Functions "

	''' <summary>
	''' Finds the first row of an already loaded table whose columns equal every parameter value,
	''' without a database round trip. Returns Nothing when nothing matches. With no parameters the
	''' filter is empty, so the first row of the table is returned.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDbProductRetailSpecial.clsIxrorioDrProductRetailSpecial
		Dim astrFilter As New List(Of String)
		Try
			Dim spParam As SqlParameter
			Dim adrMatch() As clsIxrorioDbProductRetailSpecial.clsIxrorioDrProductRetailSpecial
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String is tested before IsNumeric because IsNumeric("123") is True, and the
				' value would otherwise be written unquoted and compared as a number. Boolean also
				' comes before IsNumeric, since IsNumeric(True) is True in Visual Basic.
				If TypeOf spParam.Value Is String Then
					'  encode single quotes in value and add to list of comparisons
					astrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' CStr gives "True" or "False", which the DataColumn expression syntax reads
					' as Boolean literals.
					astrFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					astrFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' The invariant number format keeps "." as the decimal point whatever the
					' thread culture, so 12.5 is written "12.5", not "12,5". A DBNull value is not
					' numeric and reaches the type error below, so null columns cannot be looked
					' up this way.
					astrFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				Else
					'  don't attempt to select by other types
					'  such as objects, arrays, etc...
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			'  make the select and return the data row
			adrMatch = dtTable.Select(String.Join(" AND ", astrFilter.ToArray()))
			' Only the first match is returned and further matches are ignored. A filter on the
			' full key gives at most one row to choose from.
			If adrMatch Is Nothing OrElse adrMatch.Length = 0 Then
				Return Nothing
			Else
				Return adrMatch(0)
			End If
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.LookupDataRowFromTable: Error filtering data in table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Uses the same filter rules as LookupDataRowFromTable, but returns every match in a new
	''' table. When none match, the result is an empty table, never Nothing.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
		Dim aFilterConditions As New List(Of String)
		Try
			Dim spParam As SqlParameter
			Dim adrMatch() As clsIxrorioDbProductRetailSpecial.clsIxrorioDrProductRetailSpecial
			Dim drMatch As clsIxrorioDbProductRetailSpecial.clsIxrorioDrProductRetailSpecial
			Dim dtReturn As New clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					'  encode single quotes in value and add to list of comparisons
					aFilterConditions.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					aFilterConditions.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					aFilterConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					aFilterConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				Else
					'  don't attempt to select by other types
					'  such as objects, arrays, etc...
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			'  make the select and return the matching rows as a table
			adrMatch = dtTable.Select(String.Join(" AND ", aFilterConditions.ToArray))
			If Not adrMatch Is Nothing Then
				For Each drMatch In adrMatch
					' ImportRow copies the row with its values and RowState into dtReturn, so
					' changing the result leaves dtTable unchanged.
					dtReturn.ImportRow(drMatch)
				Next
			End If
			Return dtReturn
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.LookupDataTableFromTable: Error filtering data in table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function
#End Region	'  Object Population Functions

#Region " SQL Parameter Creation Functions "

	Friend Shared Function ParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
		Dim spParam As New SqlParameter()

		spParam.ParameterName = "@fldProductCode"
		spParam.SqlDbType = SqlDbType.VarChar
		spParam.Value = strfldProductCode

		Return spParam
	End Function

	''' <summary>
	''' Wraps the code in "%" for a contains-match and brackets any "%" in it so it matches
	''' literally; "AB%1" becomes "%AB[%]1%". An empty code gives "%%", which matches every non-null
	''' code. strfldProductCode must not be Nothing, because Replace is called on it. Use this only
	''' with FillLike or FillLikeSort; elsewhere the pattern is compared by plain equality.
	''' </summary>
	Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
		Dim spParam As New SqlParameter()

		spParam.ParameterName = "@fldProductCode"
		spParam.SqlDbType = SqlDbType.VarChar
		spParam.Value = "%" & strfldProductCode.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"

		Return spParam
	End Function

	Friend Shared Function ParamfldProductRetailSpecialCompanyID(ByVal lngfldProductRetailSpecialCompanyID As Long) As SqlParameter
		Dim spParam As New SqlParameter()

		spParam.ParameterName = "@fldProductRetailSpecialCompanyID"
		spParam.SqlDbType = SqlDbType.BigInt
		spParam.Value = lngfldProductRetailSpecialCompanyID

		Return spParam
	End Function

	Friend Shared Function ParamfldProductRetailSpecialStartDate(ByVal dtfldProductRetailSpecialStartDate As Date) As SqlParameter
		Dim spParam As New SqlParameter()

		spParam.ParameterName = "@fldProductRetailSpecialStartDate"
		spParam.SqlDbType = SqlDbType.DateTime
		spParam.Value = dtfldProductRetailSpecialStartDate

		Return spParam
	End Function

	Friend Shared Function ParamfldProductRetailSpecialEndDate(ByVal dtfldProductRetailSpecialEndDate As Date) As SqlParameter
		Dim spParam As New SqlParameter()

		spParam.ParameterName = "@fldProductRetailSpecialEndDate"
		spParam.SqlDbType = SqlDbType.DateTime
		spParam.Value = dtfldProductRetailSpecialEndDate

		Return spParam
	End Function

	Friend Shared Function ParamfldProductRetailSpecialPrice(ByVal decfldProductRetailSpecialPrice As Decimal) As SqlParameter
		Dim spParam As New SqlParameter()

		spParam.ParameterName = "@fldProductRetailSpecialPrice"
		spParam.SqlDbType = SqlDbType.Money
		spParam.Value = decfldProductRetailSpecialPrice

		Return spParam
	End Function

	Friend Shared Function ParamfldProductRetailSpecialDateDependent(ByVal blnfldProductRetailSpecialDateDependent As Boolean) As SqlParameter
		Dim spParam As New SqlParameter()

		spParam.ParameterName = "@fldProductRetailSpecialDateDependent"
		spParam.SqlDbType = SqlDbType.Bit
		spParam.Value = blnfldProductRetailSpecialDateDependent

		Return spParam
	End Function

	Friend Shared Function ParamfldProductRetailSpecialActive(ByVal blnfldProductRetailSpecialActive As Boolean) As SqlParameter
		Dim spParam As New SqlParameter()

		spParam.ParameterName = "@fldProductRetailSpecialActive"
		spParam.SqlDbType = SqlDbType.Bit
		spParam.Value = blnfldProductRetailSpecialActive

		Return spParam
	End Function

	''' <summary>
	''' Nothing becomes DBNull, so the column is written or compared as SQL NULL. As a filter under
	''' Fill or Delete, that matches no rows.
	''' </summary>
	Friend Shared Function ParamfldProductRetailSpecialCost(ByVal decfldProductRetailSpecialCost As Decimal?) As SqlParameter
		Dim spParam As New SqlParameter()

		spParam.ParameterName = "@fldProductRetailSpecialCost"
		spParam.SqlDbType = SqlDbType.Money
		If Not decfldProductRetailSpecialCost.HasValue Then
			spParam.Value = DBNull.Value
		Else
			spParam.Value = decfldProductRetailSpecialCost
		End If

		Return spParam
	End Function

	''' <summary>
	''' Same Nothing-to-DBNull rule as the cost parameter above, but typed as Decimal rather than
	''' Money.
	''' </summary>
	Friend Shared Function ParamProductRetailNormalPrice(ByVal decProductRetailNormalPrice As Decimal?) As SqlParameter
		Dim spParam As New SqlParameter()

		spParam.ParameterName = "@ProductRetailNormalPrice"
		spParam.SqlDbType = SqlDbType.Decimal
		If Not decProductRetailNormalPrice.HasValue Then
			spParam.Value = DBNull.Value
		Else
			spParam.Value = decProductRetailNormalPrice
		End If

		Return spParam
	End Function

	Friend Shared Function ParamProductRetailNormalCost(ByVal decProductRetailNormalCost As Decimal?) As SqlParameter
		Dim spParam As New SqlParameter()

		spParam.ParameterName = "@ProductRetailNormalCost"
		spParam.SqlDbType = SqlDbType.Decimal
		If Not decProductRetailNormalCost.HasValue Then
			spParam.Value = DBNull.Value
		Else
			spParam.Value = decProductRetailNormalCost
		End If

		Return spParam
	End Function


	Friend Shared Function ParamProductRetailSpecialPrice(ByVal decProductRetailSpecialPrice As Decimal?) As SqlParameter
		Dim spParam As New SqlParameter()

		spParam.ParameterName = "@ProductRetailSpecialPrice"
		spParam.SqlDbType = SqlDbType.Decimal
		If Not decProductRetailSpecialPrice.HasValue Then
			spParam.Value = DBNull.Value
		Else
			spParam.Value = decProductRetailSpecialPrice
		End If

		Return spParam
	End Function

	Friend Shared Function ParamProductRetailSpecialCost(ByVal decProductRetailSpecialCost As Decimal?) As SqlParameter
		Dim spParam As New SqlParameter()

		spParam.ParameterName = "@ProductRetailSpecialCost"
		spParam.SqlDbType = SqlDbType.Decimal
		If Not decProductRetailSpecialCost.HasValue Then
			spParam.Value = DBNull.Value
		Else
			spParam.Value = decProductRetailSpecialCost
		End If

		Return spParam
	End Function

#End Region	'  SQL Parameter Creation Functions
End Class
