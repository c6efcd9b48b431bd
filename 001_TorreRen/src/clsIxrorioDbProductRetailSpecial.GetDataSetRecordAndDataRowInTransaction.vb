' Reads rows from the ProductRetailSpecial table into typed DataSet, DataTable or single DataRow
' objects, always selecting the same thirteen columns. Each method builds a SELECT text, binds
' either the product code and company ID or caller-supplied SqlParameter objects, and fills a new
' typed container through a SqlDataAdapter. The overloads that take a parameter array derive the
' WHERE clause from the parameter names, and the Like variants turn string values into LIKE tests.
' The DataSet methods run on the bare connection, while the DataRow and DataTable methods run the
' command inside a given transaction. Every failure except a thread abort is rethrown as an
' ApplicationException that names the table and keeps the original exception as its inner
' exception.
Partial Friend NotInheritable Class clsIxrorioDbProductRetailSpecial

#Region " Class Methods "

	''' <summary>
	''' Returns the rows that match all of aspParams, sorted by strOrderBy; with no parameters,
	''' every row comes back. It runs without a transaction, so the connection must not have a
	''' pending local transaction when it is called.
	''' </summary>
	Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsIxrorioDsProductRetailSpecial
		Try
			' Holds one condition per parameter. They are joined with AND below, so a row must
			' meet every condition to be returned.
			Dim aColumnsList As New List(Of String)
			Dim sSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				' The column name is taken from the parameter name, so the '@' prefix is needed
				' both by SQL Server and by the Trim below. A name without it is rejected before
				' any SQL is built or sent.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values get LIKE so the caller can put wildcards in the value. For
				' example, @fldProductCode with value "AB%" gives [fldProductCode] LIKE
				' @fldProductCode and matches every code starting with AB. Any other value,
				' including Nothing or DBNull, gets '='.
				If TypeOf spParam.Value Is String Then
					aColumnsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aColumnsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' With an empty parameter array, the list stays empty and no WHERE is appended, so the
			' whole table is read.
			If aColumnsList.Count > 0 Then
				sSQL &= " WHERE " & Join(aColumnsList.ToArray, " AND ")
			End If
			' strOrderBy goes into the SQL text as written, so it must be a valid ORDER BY list
			' over this table's columns, e.g. "[fldProductRetailSpecialStartDate] DESC". An empty
			' string leaves the rows unsorted.
			If Not String.IsNullOrEmpty(strOrderBy) Then sSQL &= " ORDER BY " & strOrderBy

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, scConnection)
				' Fifteen seconds, below the SqlCommand default of thirty. A slow query fails with
				' a timeout, which the Catch below wraps.
				cmdToExecute.CommandTimeout = 15

				' The caller's own parameter objects are attached, so the names used in the WHERE
				' text and the names in the command's collection are the same strings.
				cmdToExecute.Parameters.AddRange(aspParams)

				Using daAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
					Dim ds As New clsIxrorioDsProductRetailSpecial

					' Fill opens scConnection if it is closed and closes it again afterwards, but
					' it leaves an already open connection open. The rows go into the typed set's
					' ProductRetailSpecial table.
					daAdapter.Fill(ds, "ProductRetailSpecial")

					Return ds
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			' A thread abort is passed on unchanged instead of being wrapped in the
			' ApplicationException below.
			Throw
		Catch ex As Exception
			' The message joins the table name with the original message. The original exception,
			' such as a SQL error or timeout, stays reachable as InnerException.
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Looks up rows by product code and company ID, binding both as typed parameters. When nothing
	''' matches, the returned set holds an empty table.
	''' </summary>
	Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Int64) As clsIxrorioDsProductRetailSpecial
		Try
			Dim sSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, scConnection)
				cmdToExecute.CommandTimeout = 15

				' AddWithValue infers the SQL type from the .NET value, so the String is sent as
				' nvarchar and the Int64 as bigint.
				cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				cmdToExecute.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

				Using daAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
					Dim ds As New clsIxrorioDsProductRetailSpecial

					daAdapter.Fill(ds, "ProductRetailSpecial")

					Return ds
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Runs the same lookup as GetDataSet with an optional ORDER BY appended. Because the rows are
	''' already narrowed to one product code and company, the sort only orders the entries for that
	''' pair, for example by start date.
	''' </summary>
	Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Int64) As clsIxrorioDsProductRetailSpecial
		Try
			' Unlike GetDataSetLikeSort, the ORDER BY is added in the same expression that builds
			' the SELECT. Nothing and an empty string both leave it off.
			Dim sSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, scConnection)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				cmdToExecute.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

				Using daAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
					Dim ds As New clsIxrorioDsProductRetailSpecial

					daAdapter.Fill(ds, "ProductRetailSpecial")

					Return ds
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Runs the same query as GetDataSet with the same two values. It still returns a whole DataSet
	''' rather than a single row, so the caller reads the first row of its table, if there is one.
	''' </summary>
	Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Int64) As clsIxrorioDsProductRetailSpecial
		Try
			Dim sSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, scConnection)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				cmdToExecute.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

				Using daAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
					Dim ds As New clsIxrorioDsProductRetailSpecial

					daAdapter.Fill(ds, "ProductRetailSpecial")

					Return ds
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetRecord: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' This is the exact-match variant of the parameter-array lookup: each parameter becomes an '='
	''' test whatever its value's type, and no sort is applied.
	''' </summary>
	Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsIxrorioDsProductRetailSpecial
		Try
			Dim aColumnsList As New List(Of String)
			Dim sSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' For example, @fldProductRetailSpecialCompanyID = 3 and
				' @fldProductRetailSpecialActive = True give WHERE
				' [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID AND
				' [fldProductRetailSpecialActive] = @fldProductRetailSpecialActive. Trim strips
				' '@' from both ends of the name, so the text after the '@' must match a column
				' name exactly.
				aColumnsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If aColumnsList.Count > 0 Then
				sSQL &= " WHERE " & Join(aColumnsList.ToArray, " AND ")
			End If

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, scConnection)
				cmdToExecute.CommandTimeout = 15

				' Parameters are added only after the WHERE text is final. The command reads each
				' value when Fill executes it.
				cmdToExecute.Parameters.AddRange(aspParams)

				Using daAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
					Dim ds As New clsIxrorioDsProductRetailSpecial

					daAdapter.Fill(ds, "ProductRetailSpecial")

					Return ds
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetRecord: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Works like the parameter-array GetRecord, but string values are compared with LIKE, as in
	''' GetDataSetLikeSort, and the rows are left unsorted.
	''' </summary>
	Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsIxrorioDsProductRetailSpecial
		Try
			Dim aColumnsList As New List(Of String)
			Dim sSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only the runtime type of Value is checked, not the parameter's SqlDbType. A
				' parameter whose Value is a String therefore gets LIKE whatever SqlDbType it was
				' given.
				If TypeOf spParam.Value Is String Then
					aColumnsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aColumnsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If aColumnsList.Count > 0 Then
				sSQL &= " WHERE " & Join(aColumnsList.ToArray, " AND ")
			End If

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, scConnection)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.AddRange(aspParams)

				Using daAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
					Dim ds As New clsIxrorioDsProductRetailSpecial

					daAdapter.Fill(ds, "ProductRetailSpecial")

					Return ds
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetRecord: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns the first row that the SELECT yields from the whole table, or Nothing when the table
	''' is empty. There is no WHERE or ORDER BY, so which row comes first is up to SQL Server.
	''' </summary>
	Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsIxrorioDrProductRetailSpecial
		' Stays Nothing unless at least one row is read, which is how callers tell that no row was
		' found.
		Dim drFilled As clsIxrorioDrProductRetailSpecial = Nothing
		Try
			Dim sSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			' The transaction is passed to the command because SqlClient will not run a command on
			' a connection with a pending local transaction unless the command carries that
			' transaction. It also lets this read see rows changed earlier in that transaction.
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				Using daAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
					Using dt As New clsIxrorioDtProductRetailSpecial
						' A typed DataTable is filled directly, with no DataSet created. Every row
						' is loaded, even though only one is kept.
						daAdapter.Fill(dt)

						' Rows beyond the first are dropped. Callers that need all the rows should
						' use GetDataTable or one of the DataSet methods.
						If dt.Rows.Count > 0 Then
							drFilled = CType(dt.Rows(0), clsIxrorioDrProductRetailSpecial)
						End If
					End Using
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
		' Return sits after the Try, so the no-row case falls through and returns Nothing.
		Return drFilled
	End Function

	''' <summary>
	''' This is the parameter-array version of the single-row read. The filter is built with '=' as
	''' in GetRecord, then the command runs inside stTransaction and returns the first match, or
	''' Nothing.
	''' </summary>
	Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsIxrorioDrProductRetailSpecial
		Dim drFilled As clsIxrorioDrProductRetailSpecial = Nothing
		Try
			Dim aColumnsList As New List(Of String)
			Dim sSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Each parameter name maps to a column, so @fldProductCode becomes
				' [fldProductCode] = @fldProductCode.
				aColumnsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If aColumnsList.Count > 0 Then
				sSQL &= " WHERE " & Join(aColumnsList.ToArray, " AND ")
			End If

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.AddRange(aspParams)

				Using daAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
					Using dt As New clsIxrorioDtProductRetailSpecial
						daAdapter.Fill(dt)

						' With several matches, only the first in server order is kept, because no
						' ORDER BY is added.
						If dt.Rows.Count > 0 Then
							drFilled = CType(dt.Rows(0), clsIxrorioDrProductRetailSpecial)
						End If
					End Using
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
		Return drFilled
	End Function

	Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsIxrorioDrProductRetailSpecial
		Dim drFilled As clsIxrorioDrProductRetailSpecial = Nothing
		Try
			Dim aColumnsList As New List(Of String)
			Dim sSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					aColumnsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aColumnsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If aColumnsList.Count > 0 Then
				sSQL &= " WHERE " & Join(aColumnsList.ToArray, " AND ")
			End If

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.AddRange(aspParams)

				Using daAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
					Using dt As New clsIxrorioDtProductRetailSpecial
						daAdapter.Fill(dt)

						If dt.Rows.Count > 0 Then
							drFilled = CType(dt.Rows(0), clsIxrorioDrProductRetailSpecial)
						End If
					End Using
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
		Return drFilled
	End Function

	''' <summary>
	''' Reads a single row by product code and company ID inside stTransaction, and returns Nothing
	''' when that pair is absent.
	''' </summary>
	Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Int64) As clsIxrorioDrProductRetailSpecial
		Dim drFilled As clsIxrorioDrProductRetailSpecial = Nothing
		Try
			Dim sSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				cmdToExecute.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

				Using daAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
					Using dt As New clsIxrorioDtProductRetailSpecial
						daAdapter.Fill(dt)

						' Zero rows leave drFilled as Nothing. A failed query never reaches this
						' point and is reported by an exception instead, so Nothing always means
						' no match.
						If dt.Rows.Count > 0 Then
							drFilled = CType(dt.Rows(0), clsIxrorioDrProductRetailSpecial)
						End If
					End Using
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
		Return drFilled
	End Function

	''' <summary>
	''' Reads the entire table inside stTransaction into a new typed DataTable, unsorted. An empty
	''' table yields a DataTable with no rows rather than Nothing.
	''' </summary>
	Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsIxrorioDtProductRetailSpecial
		Try
			Dim sSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				Using daAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
					Dim dt As New clsIxrorioDtProductRetailSpecial
					' The table is created outside any Using because it is handed to the caller,
					' who owns it from here on.
					daAdapter.Fill(dt)

					Return dt
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Reads the whole table inside the transaction, ordered by strOrderBy when it is not empty.
	''' strOrderBy follows the same rules here as in GetDataSetLikeSort.
	''' </summary>
	Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsIxrorioDtProductRetailSpecial
		Try
			Dim sSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				Using daAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
					Dim dt As New clsIxrorioDtProductRetailSpecial
					daAdapter.Fill(dt)

					Return dt
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			' As in every method here, a thread abort is let through unwrapped, and everything
			' else becomes an ApplicationException.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

#End Region

End Class
