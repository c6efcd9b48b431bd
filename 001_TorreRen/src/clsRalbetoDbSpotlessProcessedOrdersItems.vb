Option Strict On
Option Explicit On

Imports System.Data.SqlClient


''' <summary>
''' Has no instance state: callers pass the connection, and in the transaction overloads the
''' transaction, on every call and keep ownership of both. No method here disposes the connection or
''' commits or rolls back the transaction. The nested table, row and event-argument classes are the
''' result types of the read methods and the input type of the row-based insert and update methods.
''' </summary>
Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrdersItems

	''' <summary>
	''' The FieldName constants are the single source of the column names. The typed table creates
	''' and finds its columns by them, and the row-based insert and update methods read drRow.Item
	''' with them. They also equal the parameter names minus the leading @, which the ParamArray
	''' methods rely on when they turn a parameter name back into a column name.
	''' </summary>
	Public Const FieldNameSpotlessItemID As String = "SpotlessItemID"
	Public Const FieldTypeSpotlessItemID As SqlDbType = SqlDbType.Int
	Public Const FieldNameOrderID As String = "OrderID"
	Public Const FieldTypeOrderID As SqlDbType = SqlDbType.Int
	Public Const FieldNameProductID As String = "ProductID"
	Public Const FieldTypeProductID As SqlDbType = SqlDbType.Int
	Public Const FieldNameLineNumber As String = "LineNumber"
	''' <summary>
	''' LineNumber is the only text column. Its parameters are VarChar with no declared size, so
	''' SqlClient derives the size from each value it sends.
	''' </summary>
	Public Const FieldTypeLineNumber As SqlDbType = SqlDbType.VarChar

	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal intOrderID As Integer, ByVal intProductID As Integer, ByVal strLineNumber As String) As Integer

		Const _strSqlInsert As String = "INSERT INTO [SpotlessProcessedOrdersItems] ([OrderID], [ProductID], [LineNumber]) VALUES (@OrderID, @ProductID, @LineNumber)"

		Try
			'Insert record
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlInsert, scConnection)
				' CommandTimeout counts seconds: a statement still running after 15 raises a
				' SqlException, which the general handler below wraps like any other failure.
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
				cmdSql.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
				cmdSql.Parameters.Add("@LineNumber", SqlDbType.VarChar).Value = strLineNumber
				cmdSql.ExecuteNonQuery()
			End Using
			' The identity is queried only after the INSERT has finished; running it first would
			' report whatever identity the connection had produced before.
			Using cmdSql As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
				cmdSql.CommandTimeout = 15
				' @@Identity comes back as a decimal numeric value; CType converts it to the Int32
				' this function returns.
				Return CType(cmdSql.ExecuteScalar, System.Int32)
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' All other failures, from a closed connection to a key violation, become an
			' ApplicationException. Its message starts with the class and method name, and its
			' InnerException keeps the original, such as the SqlException with its server error
			' number.
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Insert: Error inserting record to table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intSpotlessItemID As Integer, ByVal intOrderID As Integer, ByVal intProductID As Integer, ByVal strLineNumber As String)

		Const _strSqlInsert As String = "INSERT INTO [SpotlessProcessedOrdersItems] ([SpotlessItemID], [OrderID], [ProductID], [LineNumber]) VALUES (@SpotlessItemID, @OrderID, @ProductID, @LineNumber)"

		Try
			'Insert record
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlInsert, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.Add("@SpotlessItemID", SqlDbType.Int).Value = intSpotlessItemID
				cmdSql.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
				cmdSql.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
				cmdSql.Parameters.Add("@LineNumber", SqlDbType.VarChar).Value = strLineNumber
				cmdSql.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Insert: Error inserting record to table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrSpotlessProcessedOrdersItems)

		Const _strSqlInsert As String = "INSERT INTO [SpotlessProcessedOrdersItems] ([OrderID], [ProductID], [LineNumber]) VALUES (@OrderID, @ProductID, @LineNumber)"

		Try
			'Insert record
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlInsert, scConnection)
				cmdSql.CommandTimeout = 15
				' Values are read by column name as plain objects and passed on unconverted. A
				' detached row whose field was never set holds DBNull, which is sent to the server
				' as SQL NULL.
				cmdSql.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
				cmdSql.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow.Item(FieldNameProductID)
				cmdSql.Parameters.Add("@LineNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNameLineNumber)
				cmdSql.ExecuteNonQuery()
			End Using
			Using cmdSql As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
				cmdSql.CommandTimeout = 15
				drRow.Item(FieldNameSpotlessItemID) = cmdSql.ExecuteScalar
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.InsertAutoKeys: Error inserting record to table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrSpotlessProcessedOrdersItems)


		Const _strSqlInsert As String = "INSERT INTO [SpotlessProcessedOrdersItems] ([SpotlessItemID], [OrderID], [ProductID], [LineNumber]) VALUES (@SpotlessItemID, @OrderID, @ProductID, @LineNumber)"

		Try
			'Insert record
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlInsert, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.Add("@SpotlessItemID", SqlDbType.Int).Value = drRow.Item(FieldNameSpotlessItemID)
				cmdSql.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
				cmdSql.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow.Item(FieldNameProductID)
				cmdSql.Parameters.Add("@LineNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNameLineNumber)
				cmdSql.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Insert: Error inserting record to table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of the returning Insert: both the INSERT and the key query are enlisted in
	''' stTransaction. SqlClient refuses to run a command without its Transaction set while a local
	''' transaction is pending on the connection, so inside a transaction these overloads must be
	''' used. The caller commits or rolls back, and until then the new row exists only inside that
	''' transaction.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderID As Integer, ByVal intProductID As Integer, ByVal strLineNumber As String) As Integer

		Const _strSqlInsert As String = "INSERT INTO [SpotlessProcessedOrdersItems] ([OrderID], [ProductID], [LineNumber]) VALUES (@OrderID, @ProductID, @LineNumber)"

		Try
			'Insert record
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlInsert, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
				cmdSql.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
				cmdSql.Parameters.Add("@LineNumber", SqlDbType.VarChar).Value = strLineNumber
				cmdSql.ExecuteNonQuery()
			End Using
			' The key query must be enlisted as well; without stTransaction it would be refused on
			' this connection while the transaction is open.
			Using cmdSql As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				Return CType(cmdSql.ExecuteScalar, System.Int32)
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Insert: Error inserting record to table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the explicit-key Insert. stTransaction must belong to scConnection,
	''' because SqlClient rejects a command whose transaction is tied to a different connection or
	''' has already completed.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpotlessItemID As Integer, ByVal intOrderID As Integer, ByVal intProductID As Integer, ByVal strLineNumber As String)

		Const _strSqlInsert As String = "INSERT INTO [SpotlessProcessedOrdersItems] ([SpotlessItemID], [OrderID], [ProductID], [LineNumber]) VALUES (@SpotlessItemID, @OrderID, @ProductID, @LineNumber)"

		Try
			'Insert record
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlInsert, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.Add("@SpotlessItemID", SqlDbType.Int).Value = intSpotlessItemID
				cmdSql.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
				cmdSql.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
				cmdSql.Parameters.Add("@LineNumber", SqlDbType.VarChar).Value = strLineNumber
				cmdSql.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Insert: Error inserting record to table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of InsertAutoKeys. The key is written into drRow as soon as the INSERT
	''' succeeds. If the caller later rolls back, the row in memory still carries a key the database
	''' no longer has, so the caller has to reset or discard that row.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrSpotlessProcessedOrdersItems)

		Const _strSqlInsert As String = "INSERT INTO [SpotlessProcessedOrdersItems] ([OrderID], [ProductID], [LineNumber]) VALUES (@OrderID, @ProductID, @LineNumber)"

		Try
			'Insert record
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlInsert, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
				cmdSql.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow.Item(FieldNameProductID)
				cmdSql.Parameters.Add("@LineNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNameLineNumber)
				cmdSql.ExecuteNonQuery()
			End Using
			Using cmdSql As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				drRow.Item(FieldNameSpotlessItemID) = cmdSql.ExecuteScalar
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.InsertAutoKeys: Error inserting record to table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of InsertManualKeys: the row's own key is inserted inside stTransaction and
	''' nothing is written back to the row.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrSpotlessProcessedOrdersItems)


		Const _strSqlInsert As String = "INSERT INTO [SpotlessProcessedOrdersItems] ([SpotlessItemID], [OrderID], [ProductID], [LineNumber]) VALUES (@SpotlessItemID, @OrderID, @ProductID, @LineNumber)"

		Try
			'Insert record
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlInsert, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.Add("@SpotlessItemID", SqlDbType.Int).Value = drRow.Item(FieldNameSpotlessItemID)
				cmdSql.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
				cmdSql.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow.Item(FieldNameProductID)
				cmdSql.Parameters.Add("@LineNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNameLineNumber)
				cmdSql.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Insert: Error inserting record to table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intSpotlessItemID As Integer, ByVal intOrderID As Integer, ByVal intProductID As Integer, ByVal strLineNumber As String)

		Const _strSqlUpdate As String = "UPDATE [SpotlessProcessedOrdersItems] SET [OrderID] = @OrderID, [ProductID] = @ProductID, [LineNumber] = @LineNumber WHERE [SpotlessItemID] = @SpotlessItemID"

		Try
			'Update record
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlUpdate, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.Add("@SpotlessItemID", SqlDbType.Int).Value = intSpotlessItemID
				cmdSql.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
				cmdSql.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
				cmdSql.Parameters.Add("@LineNumber", SqlDbType.VarChar).Value = strLineNumber
				cmdSql.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Update: Error updating record in table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Sends the row's current values, key included, read by the FieldName constants. The row's
	''' RowState is neither checked nor reset, so an Unchanged row is written just the same. The
	''' caller calls AcceptChanges if the row should afterwards count as saved.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrSpotlessProcessedOrdersItems)

		Const _strSqlUpdate As String = "UPDATE [SpotlessProcessedOrdersItems] SET [OrderID] = @OrderID, [ProductID] = @ProductID, [LineNumber] = @LineNumber WHERE [SpotlessItemID] = @SpotlessItemID"

		Try
			'Update record
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlUpdate, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.Add("@SpotlessItemID", SqlDbType.Int).Value = drRow.Item(FieldNameSpotlessItemID)
				cmdSql.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
				cmdSql.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow.Item(FieldNameProductID)
				cmdSql.Parameters.Add("@LineNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNameLineNumber)
				cmdSql.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Update: Error updating record in table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intSpotlessItemID As Integer, ByVal ParamArray aspParams() As SqlParameter)
		Dim _strSqlUpdate As String

		Dim _lstCols As New List(Of String)
		Try
			For Each prm As SqlParameter In aspParams
				' A name without @ would produce a clause such as [OrderID] = OrderID, which
				' assigns the column to itself, so it is refused before any SQL runs. The throw
				' lands in the general handler, so the caller receives this message wrapped in a
				' second ApplicationException.
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				' TrimStart strips the leading @, so "@OrderID" yields the bracketed column
				' [OrderID] while the untouched name stays as the placeholder on the right of the
				' equals sign.
				_lstCols.Add("[" & prm.ParameterName.TrimStart(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			' With an empty parameter array nothing stands between SET and WHERE. The server
			' rejects that text, so the call fails with a wrapped SqlException instead of doing
			' nothing.
			_strSqlUpdate = "UPDATE [SpotlessProcessedOrdersItems] SET " & _
							String.Join(", ", _lstCols.ToArray) &
							" WHERE [SpotlessItemID] = @SpotlessItemID"

			'Update record
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlUpdate, scConnection)
				cmdSql.CommandTimeout = 15
				' The key parameter is added before the caller's ones. AddRange attaches the
				' caller's SqlParameter objects themselves, not copies, so they stay tied to this
				' command's collection after the call.
				cmdSql.Parameters.Add("@SpotlessItemID", SqlDbType.Int).Value = intSpotlessItemID
				cmdSql.Parameters.AddRange(aspParams)
				cmdSql.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Update: Error updating record in table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of the field-by-field Update. Every change it makes becomes permanent only
	''' when the caller commits stTransaction, and a rollback restores the old values.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpotlessItemID As Integer, ByVal intOrderID As Integer, ByVal intProductID As Integer, ByVal strLineNumber As String)

		Const _strSqlUpdate As String = "UPDATE [SpotlessProcessedOrdersItems] SET [OrderID] = @OrderID, [ProductID] = @ProductID, [LineNumber] = @LineNumber WHERE [SpotlessItemID] = @SpotlessItemID"

		Try
			'Update record
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlUpdate, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.Add("@SpotlessItemID", SqlDbType.Int).Value = intSpotlessItemID
				cmdSql.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
				cmdSql.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
				cmdSql.Parameters.Add("@LineNumber", SqlDbType.VarChar).Value = strLineNumber
				cmdSql.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Update: Error updating record in table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of the row-based Update. The row is not marked as saved; if the transaction
	''' is rolled back, the row in memory still holds values that the database does not.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrSpotlessProcessedOrdersItems)

		Const _strSqlUpdate As String = "UPDATE [SpotlessProcessedOrdersItems] SET [OrderID] = @OrderID, [ProductID] = @ProductID, [LineNumber] = @LineNumber WHERE [SpotlessItemID] = @SpotlessItemID"

		Try
			'Update record
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlUpdate, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.Add("@SpotlessItemID", SqlDbType.Int).Value = drRow.Item(FieldNameSpotlessItemID)
				cmdSql.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
				cmdSql.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow.Item(FieldNameProductID)
				cmdSql.Parameters.Add("@LineNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNameLineNumber)
				cmdSql.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Update: Error updating record in table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of the partial Update. It builds the SET clause from parameter names in the
	''' same way, so it has the same need for at least one parameter and for every name to start
	''' with @.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpotlessItemID As Integer, ByVal ParamArray aspParams() As SqlParameter)
		Dim _strSqlUpdate As String

		Dim _lstCols As New List(Of String)
		Try
			For Each prm As SqlParameter In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.TrimStart(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			_strSqlUpdate = "UPDATE [SpotlessProcessedOrdersItems] SET " & _
							String.Join(", ", _lstCols.ToArray) &
							" WHERE [SpotlessItemID] = @SpotlessItemID"

			'Update record
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlUpdate, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.Add("@SpotlessItemID", SqlDbType.Int).Value = intSpotlessItemID
				cmdSql.Parameters.AddRange(aspParams)
				cmdSql.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Update: Error updating record in table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Reads every row into a temporary typed table and returns the first, or Nothing if the table
	''' is empty. The SELECT has no ORDER BY, so which row the server sends first is not defined,
	''' and the whole table is transferred to pick one.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrSpotlessProcessedOrdersItems

		Dim drData As clsRalbetoDrSpotlessProcessedOrdersItems = Nothing

		Try
			'Return values to a data row
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15

				' SqlDataAdapter.Fill opens the connection if it is closed and closes it again
				' afterwards, while an open connection is left open. Unlike the insert, update and
				' delete methods, these reads therefore also work on a closed connection.
				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					' Filling the typed table rather than a plain DataTable gives the rows the
					' typed class and applies the columns' AllowDBNull rules. A NULL from the
					' database in any of the four columns makes Fill fail.
					Using dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
						daData.Fill(dtData)
						' Checking Count first turns an empty result into Nothing instead of an
						' index error, so callers must test the result for Nothing.
						If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsRalbetoDrSpotlessProcessedOrdersItems)
					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try

		Return drData
	End Function

	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessProcessedOrdersItems

		Dim drData As clsRalbetoDrSpotlessProcessedOrdersItems = Nothing

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data row
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				' Trim removes @ from both ends of the name. The check above has already required
				' the leading one, so @OrderID maps to the bracketed column [OrderID].
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			' Join is the Visual Basic string function, taking the array first and the separator
			' second. The clause is added only when the list has entries, so an empty parameter
			' array leaves the query unfiltered.
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				' The caller's SqlParameter objects are added themselves and stay in this
				' command's collection after it is disposed. Passing the same objects to another
				' call raises an ArgumentException, which the handler wraps, so each call needs
				' new objects such as those the Param factories build.
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Using dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
						daData.Fill(dtData)
						If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsRalbetoDrSpotlessProcessedOrdersItems)
					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try

		Return drData
	End Function

	''' <summary>
	''' Works like the filtered GetDataRow, except that a parameter holding a String is compared
	''' with LIKE, making % and _ in it wildcards, while other types keep =.
	''' LikeParamLineNumber("12") sends %12% and matches LineNumber values containing 12, such as
	''' A123. ParamLineNumber("12") matches 12 exactly. Only the first match is returned.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessProcessedOrdersItems

		Dim drData As clsRalbetoDrSpotlessProcessedOrdersItems = Nothing

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data row
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				' The test looks at the runtime type of Value, not at SqlDbType. A number supplied
				' as a String is therefore compared with LIKE, and one supplied as an Integer with
				' =.
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Using dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
						daData.Fill(dtData)
						If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsRalbetoDrSpotlessProcessedOrdersItems)
					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try

		Return drData
	End Function

	''' <summary>
	''' Fetches the row with the given key, or Nothing. AddWithValue infers SqlDbType.Int from the
	''' Integer argument, which matches the column type.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intSpotlessItemID As Integer) As clsRalbetoDrSpotlessProcessedOrdersItems

		Dim drData As clsRalbetoDrSpotlessProcessedOrdersItems = Nothing

		Try
			'Return values to a data row
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Using dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
						daData.Fill(dtData)
						If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsRalbetoDrSpotlessProcessedOrdersItems)
					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try

		Return drData
	End Function

	''' <summary>
	''' Returns every row in a new typed table that the caller owns and should dispose. An empty
	''' database table gives a table with the four columns and no rows, never Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			'Return values to a data table
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					' The table is declared outside a Using block because it is returned. The
					' adapter and command are still disposed when Return leaves their blocks.
					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' strOrderBy is appended after ORDER BY unchanged, so it must be a valid SQL order list
	''' such as "[LineNumber] DESC". An empty string leaves the rows unsorted.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			'Return values to a data table
			Dim _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns all rows matching every parameter in a new typed table, with each parameter compared
	''' by = and the conditions joined with AND. An empty array returns the whole table, and no
	''' match returns an empty table.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data table
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data table
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")
			' ORDER BY is appended only after the optional WHERE clause has been added; placed
			' before it, the statement would be rejected.
			If Not String.IsNullOrEmpty(strOrderBy) Then _strSqlSelect &= " ORDER BY " & strOrderBy

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Table form of the LIKE search: string-valued parameters use LIKE and the rest use =, all
	''' joined with AND, and every matching row is returned rather than only the first.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data table
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Sorted LIKE search. ("[LineNumber]", cn, LikeParamLineNumber("7")) returns every row whose
	''' LineNumber contains 7, ordered by LineNumber.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data table
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")
			If Not String.IsNullOrEmpty(strOrderBy) Then _strSqlSelect &= " ORDER BY " & strOrderBy

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns the rows carrying the given key in a new table. An unknown key gives an empty table,
	''' so callers check Count rather than testing for Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intSpotlessItemID As Integer) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			'Return values to a data table
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Key lookup with an order list appended after the key filter. The order only affects the
	''' result when more than one row shares the key.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intSpotlessItemID As Integer) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			'Return values to a data table
			Dim _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Loads every row into a new typed DataSet. Fill with a table name puts the rows into the
	''' set's table of that name, and adds such a table, with columns taken from the query, if the
	''' set lacks one.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			'Return values to a data set
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Unfiltered DataSet load with an optional ORDER BY. The rows enter the set's table in the
	''' order the server returns them.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			'Return values to a data set
			Dim _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' DataSet form of the filtered, sorted read. The order list goes after the WHERE clause, or
	''' straight after the FROM clause when no parameters are given.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")
			If Not String.IsNullOrEmpty(strOrderBy) Then _strSqlSelect &= " ORDER BY " & strOrderBy

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' DataSet form of the LIKE search. Which comparison a parameter gets depends only on whether
	''' its Value is a String.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' DataSet form of the sorted LIKE search. Wildcards come from the parameter values themselves,
	''' so LikeParamLineNumber is the way to get a contains-match on LineNumber.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")
			If Not String.IsNullOrEmpty(strOrderBy) Then _strSqlSelect &= " ORDER BY " & strOrderBy

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Loads the rows with the given key into a new DataSet; an unknown key leaves the set's table
	''' empty.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intSpotlessItemID As Integer) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			'Return values to a data set
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Key lookup into a new DataSet, with an optional order list placed after the key filter.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intSpotlessItemID As Integer) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			'Return values to a data set
			Dim _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intSpotlessItemID As Integer) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			'Return values to a data set
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetRecord: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Record form of the equality filter. With no parameters every row is loaded, since no WHERE
	''' clause is added.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetRecord: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Record form of the LIKE search, returning every match in a new DataSet.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetRecord: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' The reads that take stTransaction run the SELECT inside that transaction. They see rows it
	''' has inserted or changed before commit, and they are the ones to call while it is pending.
	''' This one returns the first row, in undefined order, or Nothing.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrSpotlessProcessedOrdersItems

		Dim drData As clsRalbetoDrSpotlessProcessedOrdersItems = Nothing

		Try
			'Return values to a data row
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Using dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
						daData.Fill(dtData)
						' Same first-row rule as the connection-only form: Nothing when the SELECT
						' inside the transaction returns no rows.
						If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsRalbetoDrSpotlessProcessedOrdersItems)
					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try

		Return drData
	End Function

	''' <summary>
	''' Transaction form of the filtered first-row read. The caller's parameters join this command
	''' just as in the connection-only form, so they cannot be reused in a later call.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessProcessedOrdersItems

		Dim drData As clsRalbetoDrSpotlessProcessedOrdersItems = Nothing

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data row
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Using dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
						daData.Fill(dtData)
						If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsRalbetoDrSpotlessProcessedOrdersItems)
					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try

		Return drData
	End Function

	''' <summary>
	''' Transaction form of the first-row LIKE search, with the same String-means-LIKE rule.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessProcessedOrdersItems

		Dim drData As clsRalbetoDrSpotlessProcessedOrdersItems = Nothing

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data row
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Using dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
						daData.Fill(dtData)
						If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsRalbetoDrSpotlessProcessedOrdersItems)
					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try

		Return drData
	End Function

	''' <summary>
	''' Transaction form of the key lookup. It returns Nothing when no row with that key is visible
	''' inside the transaction, for example after the same transaction deleted it.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpotlessItemID As Integer) As clsRalbetoDrSpotlessProcessedOrdersItems

		Dim drData As clsRalbetoDrSpotlessProcessedOrdersItems = Nothing

		Try
			'Return values to a data row
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Using dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
						daData.Fill(dtData)
						If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsRalbetoDrSpotlessProcessedOrdersItems)
					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try

		Return drData
	End Function

	''' <summary>
	''' Transaction form of the whole-table read, returning a new typed table the caller owns.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			'Return values to a data table
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the sorted whole-table read; the order list goes after FROM unchanged.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			'Return values to a data table
			Dim _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the equality-filtered table read; an empty parameter array returns every
	''' row visible to the transaction.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data table
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the filtered, sorted table read: WHERE comes first and ORDER BY after
	''' it.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data table
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")
			If Not String.IsNullOrEmpty(strOrderBy) Then _strSqlSelect &= " ORDER BY " & strOrderBy

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the LIKE table search.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data table
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the sorted LIKE table search.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data table
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")
			If Not String.IsNullOrEmpty(strOrderBy) Then _strSqlSelect &= " ORDER BY " & strOrderBy

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the keyed table read; an unknown key yields an empty table.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpotlessItemID As Integer) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			'Return values to a data table
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the keyed, sorted table read.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpotlessItemID As Integer) As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			'Return values to a data table
			Dim _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dtData As clsRalbetoDtSpotlessProcessedOrdersItems = New clsRalbetoDtSpotlessProcessedOrdersItems
					daData.Fill(dtData)
					Return dtData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the whole-table DataSet load; the returned set is new and owned by the
	''' caller.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			'Return values to a data set
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the sorted DataSet load.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			'Return values to a data set
			Dim _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the equality-filtered DataSet load; an empty array loads the whole
	''' table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the filtered, sorted DataSet load.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")
			If Not String.IsNullOrEmpty(strOrderBy) Then _strSqlSelect &= " ORDER BY " & strOrderBy

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the DataSet LIKE search.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the sorted DataSet LIKE search.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")
			If Not String.IsNullOrEmpty(strOrderBy) Then _strSqlSelect &= " ORDER BY " & strOrderBy

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the keyed DataSet load.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpotlessItemID As Integer) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			'Return values to a data set
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the keyed GetRecord, returning a new DataSet.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpotlessItemID As Integer) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			'Return values to a data set
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetRecord: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of the filtered GetRecord.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetRecord: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transaction form of GetRecordLike.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrdersItems

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)

					Dim dsData As clsRalbetoDsSpotlessProcessedOrdersItems = New clsRalbetoDsSpotlessProcessedOrdersItems
					daData.Fill(dsData, "SpotlessProcessedOrdersItems")
					Return dsData

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.GetRecord: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Function

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

		Try
			'Return values to a data set
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					' The table name given to Fill decides which table of the caller's set
					' receives the rows. A set without a table of that name gets a new one whose
					' columns are taken from the query.
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the caller's DataSet with all rows, optionally sorted. New rows are appended after any
	''' the table already holds, so the order list sorts only this batch.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

		Try
			'Return values to a data set
			Dim _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the caller's DataSet with rows matching every parameter. The set's existing rows stay,
	''' so repeated calls with different filters gather their results in one table.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Filtered, sorted fill into the caller's DataSet. The sort orders only the rows added by this
	''' call, which follow those already in the table.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")
			If Not String.IsNullOrEmpty(strOrderBy) Then _strSqlSelect &= " ORDER BY " & strOrderBy

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' LIKE search into the caller's DataSet, appending the matches to its table.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Sorted LIKE search into the caller's DataSet.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")
			If Not String.IsNullOrEmpty(strOrderBy) Then _strSqlSelect &= " ORDER BY " & strOrderBy

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Appends the row with the given key to the caller's DataSet table; calling it for several
	''' keys gathers those rows in one table.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intSpotlessItemID As Integer)

		Try
			'Return values to a data set
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Keyed fill with an optional order list after the key filter.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intSpotlessItemID As Integer)

		Try
			'Return values to a data set
			Dim _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of the whole-table Fill into the caller's DataSet.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try
			'Return values to a data set
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of FillSort.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try
			'Return values to a data set
			Dim _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of the filtered Fill; rows changed but not yet committed by the same
	''' transaction are included.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of the filtered FillSort.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")
			If Not String.IsNullOrEmpty(strOrderBy) Then _strSqlSelect &= " ORDER BY " & strOrderBy

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of FillLike.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of FillLikeSort.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim _strSqlSelect As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Return values to a data set
			_strSqlSelect = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] LIKE " & prm.ParameterName)
				Else
					_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
				End If
			Next
			If _lstCols.Count > 0 Then _strSqlSelect &= " WHERE " & Join(_lstCols.ToArray, " AND ")
			If Not String.IsNullOrEmpty(strOrderBy) Then _strSqlSelect &= " ORDER BY " & strOrderBy

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of the keyed Fill.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpotlessItemID As Integer)

		Try
			'Return values to a data set
			Const _strSqlSelect As String = "SELECT [SpotlessItemID], [OrderID], [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlSelect, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)

				Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSql)
					daData.Fill(dsDataSet, "SpotlessProcessedOrdersItems")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Fill: Error retrieving data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes the row with the given key. An unknown key deletes nothing and raises no error, as
	''' the affected count is not read. Rows already loaded into tables in memory are not touched.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intSpotlessItemID As Integer)

		Try
			'Delete selected records
			Const _strSqlDelete As String = "DELETE FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlDelete, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)
				cmdSql.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Delete: Error deleting data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes every row matching all parameters. With an empty parameter array no WHERE clause is
	''' added and the statement deletes every row of the table, so a caller building the array at
	''' run time has to make sure it holds at least one parameter.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim _strSqlDelete As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Delete selected records
			_strSqlDelete = "DELETE FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			If _lstCols.Count > 0 Then _strSqlDelete &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlDelete, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)
				cmdSql.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Delete: Error deleting data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of the keyed Delete; the row is gone for good only once the caller commits.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpotlessItemID As Integer)

		Try
			'Delete selected records
			Const _strSqlDelete As String = "DELETE FROM [SpotlessProcessedOrdersItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlDelete, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessItemID", intSpotlessItemID)
				cmdSql.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Delete: Error deleting data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of the filtered Delete, with the same rule that an empty parameter array
	''' removes every row.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim _strSqlDelete As String
			Dim prm As SqlParameter
			Dim _lstCols As New List(Of String)
			'Delete selected records
			_strSqlDelete = "DELETE FROM [SpotlessProcessedOrdersItems]"

			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				_lstCols.Add("[" & prm.ParameterName.Trim(CChar("@"c)) & "] = " & prm.ParameterName)
			Next
			' Inside a transaction even a delete of the whole table can still be undone by the
			' caller rolling back.
			If _lstCols.Count > 0 Then _strSqlDelete &= " WHERE " & Join(_lstCols.ToArray, " AND ")

			Using cmdSql As SqlCommand = New SqlCommand(_strSqlDelete, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)
				cmdSql.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.Delete: Error deleting data from table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Searches a typed table already in memory with DataTable.Select, without contacting the
	''' server, and returns the first match or Nothing. Select takes no parameters, so each
	''' parameter's name and value are written into a filter expression: ParamOrderID(5) and
	''' ParamLineNumber("A'1") become OrderID = 5 AND LineNumber = 'A''1'.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtSpotlessProcessedOrdersItems, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessProcessedOrdersItems

		Dim _drModel As clsRalbetoDrSpotlessProcessedOrdersItems
		Dim _lstCols As New List(Of String)
		Dim _adrMatch() As clsRalbetoDrSpotlessProcessedOrdersItems

		Try
			For Each prm As SqlParameter In aspParams
				' The name minus its first character becomes the column, so the @ check keeps a
				' real letter from being cut off a name.
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				' Strings are quoted with each single quote doubled, the escape the filter syntax
				' uses. This branch comes before the IsNumeric test, so a digit string such as
				' "12" is still compared as text.
				If TypeOf prm.Value Is String Then
					_lstCols.Add(prm.ParameterName.Substring(1) & " = '" & CStr(prm.Value).Replace("'", "''") & "'")
				ElseIf TypeOf prm.Value Is Boolean Then
					' CStr turns a Boolean into True or False, which the filter language reads as
					' boolean literals.
					_lstCols.Add(prm.ParameterName.Substring(1) & " = " & CStr(CBool(prm.Value)))
				ElseIf TypeOf prm.Value Is Date Then
					' Dates go between # signs and are formatted with the invariant culture, so
					' the expression reads the same whatever the machine's regional settings are.
					_lstCols.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, prm.ParameterName.Substring(1) & " = #{0}#", prm.Value))
				ElseIf IsNumeric(prm.Value) Then
					' Numbers also use the invariant format, so a fraction is written with a
					' period, as in 2.5, whatever decimal separator the current culture uses.
					_lstCols.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, prm.ParameterName.Substring(1) & " = {0}", prm.Value))
				ElseIf TypeOf prm.Value Is Guid Then
					_lstCols.Add(prm.ParameterName.Substring(1) & " = '" & prm.Value.ToString & "'")
				Else
					' Any other value type ends here. A parameter holding DBNull.Value reports
					' System.DBNull, so these lookups cannot search for missing values. The throw
					' is wrapped by the handler below.
					Throw New ApplicationException("Cannot select by data type '" & prm.Value.GetType.ToString & "' on field [" & prm.ParameterName.Substring(1) & "]")
				End If
			Next

			' An empty parameter list joins to an empty filter, and Select with an empty filter
			' returns every row, so the first row of the table comes back.
			_adrMatch = CType(dtTable.Select(String.Join(" AND ", _lstCols.ToArray)), clsRalbetoDrSpotlessProcessedOrdersItems())
			If _adrMatch Is Nothing OrElse _adrMatch.Length = 0 Then
				_drModel = Nothing
			Else
				_drModel = _adrMatch(0)
			End If

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.LookupDataRowFromTable: Error filtering data in table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try

		Return _drModel
	End Function

	''' <summary>
	''' Builds the filter the same way as LookupDataRowFromTable, but copies every match into a new
	''' typed table. ImportRow copies each row's values and RowState, so Added or Modified rows keep
	''' that state in the result, and the source table is left unchanged.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtSpotlessProcessedOrdersItems, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrdersItems

		Dim _lstCols As New List(Of String)
		Dim _adrMatch() As clsRalbetoDrSpotlessProcessedOrdersItems
		Dim _drMatch As clsRalbetoDrSpotlessProcessedOrdersItems
		Dim _dtFound As clsRalbetoDtSpotlessProcessedOrdersItems

		Try
			' The result table is created up front, so no match yields an empty table with the
			' four columns rather than Nothing.
			_dtFound = New clsRalbetoDtSpotlessProcessedOrdersItems
			For Each prm As SqlParameter In aspParams
				If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				If TypeOf prm.Value Is String Then
					_lstCols.Add(prm.ParameterName.Substring(1) & " = '" & CStr(prm.Value).Replace("'", "''") & "'")
				ElseIf TypeOf prm.Value Is Boolean Then
					_lstCols.Add(prm.ParameterName.Substring(1) & " = " & CStr(CBool(prm.Value)))
				ElseIf TypeOf prm.Value Is Date Then
					_lstCols.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, prm.ParameterName.Substring(1) & " = #{0}#", prm.Value))
				ElseIf IsNumeric(prm.Value) Then
					_lstCols.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, prm.ParameterName.Substring(1) & " = {0}", prm.Value))
				ElseIf TypeOf prm.Value Is Guid Then
					_lstCols.Add(prm.ParameterName.Substring(1) & " = '" & prm.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & prm.Value.GetType.ToString & "' on field [" & prm.ParameterName.Substring(1) & "]")
				End If
			Next

			_adrMatch = CType(dtTable.Select(String.Join(" AND ", _lstCols.ToArray)), clsRalbetoDrSpotlessProcessedOrdersItems())
			If Not _adrMatch Is Nothing Then
				For Each _drMatch In _adrMatch
					' ImportRow places a copy in _dtFound, so editing a row of the result does not
					' change dtTable.
					_dtFound.ImportRow(_drMatch)
				Next
			End If

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrdersItems.LookupDataTableFromTable: Error filtering data in table ""SpotlessProcessedOrdersItems"": " & ex.Message, ex)
		End Try

		Return _dtFound
	End Function

	''' <summary>
	''' Each factory returns a new SqlParameter named @ plus its column name, with that column's
	''' SqlDbType. The ParamArray methods derive the column from the name, so these names are the
	''' ones they expect. A new object per call keeps a parameter from being reused across commands,
	''' which SqlClient refuses.
	''' </summary>
	Friend Shared Function ParamSpotlessItemID(ByVal intSpotlessItemID As Integer) As SqlParameter
		Return New SqlParameter With {
			.ParameterName = "@SpotlessItemID",
			.SqlDbType = SqlDbType.Int,
			.Value = intSpotlessItemID
		}
	End Function

	Friend Shared Function ParamOrderID(ByVal intOrderID As Integer) As SqlParameter
		Return New SqlParameter With {
			.ParameterName = "@OrderID",
			.SqlDbType = SqlDbType.Int,
			.Value = intOrderID
		}
	End Function

	Friend Shared Function ParamProductID(ByVal intProductID As Integer) As SqlParameter
		Return New SqlParameter With {
			.ParameterName = "@ProductID",
			.SqlDbType = SqlDbType.Int,
			.Value = intProductID
		}
	End Function

	''' <summary>
	''' Passes the text unchanged. Given to a Like method it is compared with LIKE, so any % or _ it
	''' contains still acts as a wildcard, while the equality methods compare it exactly.
	''' </summary>
	Friend Shared Function ParamLineNumber(ByVal strLineNumber As String) As SqlParameter
		Return New SqlParameter With {
			.ParameterName = "@LineNumber",
			.SqlDbType = SqlDbType.VarChar,
			.Value = strLineNumber
		}
	End Function

	''' <summary>
	''' Builds a contains-search value for the Like methods: each LIKE wildcard character in the
	''' input is wrapped in brackets so it matches literally, then % is added at both ends.
	''' Replacing [ first matters, since doing it later would re-escape the brackets added for % and
	''' _. Example: 5%_A becomes %5[%][_]A%. A Nothing argument fails at the first Replace.
	''' </summary>
	Friend Shared Function LikeParamLineNumber(ByVal strLineNumber As String) As SqlParameter
		Return New SqlParameter With {
			.ParameterName = "@LineNumber",
			.SqlDbType = SqlDbType.VarChar,
			.Value = "%" & strLineNumber.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
		}
	End Function

	''' <summary>
	''' Typed in-memory table with the four columns of the SELECT lists above. Its column fields are
	''' set by InitClass when the table is built new, and by InitVars when its columns already
	''' exist, as after a clone or deserialization. The row class reads its values through those
	''' fields, so a construction path has to leave them pointing at this table's columns.
	''' </summary>
	Friend Class clsRalbetoDtSpotlessProcessedOrdersItems
		Inherits TypedTableBase(Of clsRalbetoDrSpotlessProcessedOrdersItems)

		Private m_dcSpotlessItemID As DataColumn
		Private m_dcOrderID As DataColumn
		Private m_dcProductID As DataColumn
		Private m_dcLineNumber As DataColumn

		''' <summary>
		''' BeginInit and EndInit bracket the column set-up so it counts as one initialization step.
		''' </summary>
		Public Sub New()
			MyBase.New()
			Me.TableName = "SpotlessProcessedOrdersItems"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Copies table-level settings from another table. Case sensitivity, locale and namespace
		''' are copied only when they differ from the source's DataSet, so values the source merely
		''' inherits stay inherited. table.DataSet is read without a check, so the source must
		''' belong to a DataSet. No columns are added here and InitVars is not called.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			Me.TableName = table.TableName
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			' Locales are compared through their names, so two CultureInfo objects for the same
			' culture count as equal.
			If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
				Me.Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>
		''' Deserialization constructor: the base restores columns and rows from the serialized
		''' data, and InitVars then binds the column fields to those columns by name.
		''' </summary>
		Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub

		''' <summary>
		''' The column properties return the cached DataColumn objects; the row class indexes by
		''' these rather than by name, so each field access skips a name search.
		''' </summary>
		Public ReadOnly Property SpotlessItemIDColumn As DataColumn
			Get
				Return m_dcSpotlessItemID
			End Get
		End Property

		Public ReadOnly Property OrderIDColumn As DataColumn
			Get
				Return m_dcOrderID
			End Get
		End Property

		Public ReadOnly Property ProductIDColumn As DataColumn
			Get
				Return m_dcProductID
			End Get
		End Property

		Public ReadOnly Property LineNumberColumn As DataColumn
			Get
				Return m_dcLineNumber
			End Get
		End Property

		''' <summary>
		''' Shorthand for Rows.Count, which includes rows marked Deleted but not yet accepted.
		''' </summary>
		Public ReadOnly Property Count As Integer
			Get
				Return Rows.Count
			End Get
		End Property

		''' <summary>
		''' Casts the row at the given position; an index outside 0 to Count - 1 raises the
		''' IndexOutOfRangeException of the Rows collection.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrSpotlessProcessedOrdersItems
			Get
				Return CType(Rows(index), clsRalbetoDrSpotlessProcessedOrdersItems)
			End Get
		End Property

		''' <summary>
		''' Typed counterparts of the DataTable row events, raised from the overrides below after
		''' the base events; handlers get the row already cast.
		''' </summary>
		Public Event SpotlessProcessedOrdersItemsRowChanging As SpotlessProcessedOrdersItemsRowChangeEventHandler

		Public Event SpotlessProcessedOrdersItemsRowChanged As SpotlessProcessedOrdersItemsRowChangeEventHandler

		Public Event SpotlessProcessedOrdersItemsRowDeleting As SpotlessProcessedOrdersItemsRowChangeEventHandler

		Public Event SpotlessProcessedOrdersItemsRowDeleted As SpotlessProcessedOrdersItemsRowChangeEventHandler

		''' <summary>
		''' Adds a row made by this table's NewRow or NewSpotlessProcessedOrdersItemsRow. Rows.Add
		''' refuses a row that already belongs to a table, and checks the non-null rule on each
		''' column.
		''' </summary>
		Public Overloads Sub AddSpotlessProcessedOrdersItemsRow(ByVal row As clsRalbetoDrSpotlessProcessedOrdersItems)
			Rows.Add(row)
		End Sub

		''' <summary>
		''' Creates, fills and adds a row in one call. The values must follow the column order set
		''' by InitClass, key first and LineNumber last, because ItemArray assigns by position. The
		''' new row is in the Added state and carries the given key, which InsertManualKeys would
		''' store and InsertAutoKeys would replace with the server's.
		''' </summary>
		Public Overloads Function AddSpotlessProcessedOrdersItemsRow( _
				ByVal SpotlessItemID As Integer, _
				ByVal OrderID As Integer, _
				ByVal ProductID As Integer, _
				ByVal LineNumber As String)  _
				As clsRalbetoDrSpotlessProcessedOrdersItems

			Dim rowclsRalbetoDrSpotlessProcessedOrdersItems As clsRalbetoDrSpotlessProcessedOrdersItems = CType(Me.NewRow, clsRalbetoDrSpotlessProcessedOrdersItems)
			rowclsRalbetoDrSpotlessProcessedOrdersItems.ItemArray = New Object() { _
				SpotlessItemID, _
				OrderID, _
				ProductID, _
				LineNumber}
			Me.Rows.Add(rowclsRalbetoDrSpotlessProcessedOrdersItems)
			Return rowclsRalbetoDrSpotlessProcessedOrdersItems
		End Function

		''' <summary>
		''' Base Clone copies the schema into a new instance made by CreateInstance; InitVars then
		''' reads the column fields from the copy by name so they refer to the copy's own columns.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As clsRalbetoDtSpotlessProcessedOrdersItems = CType(MyBase.Clone, clsRalbetoDtSpotlessProcessedOrdersItems)
			cln.InitVars()
			Return cln
		End Function

		''' <summary>
		''' Lets the base class create blank tables of this type, as Clone does, so copies stay
		''' typed and their rows stay of the typed class.
		''' </summary>
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsRalbetoDtSpotlessProcessedOrdersItems
		End Function

		''' <summary>
		''' Binds the column fields by looking up the FieldName constants; a name not present in
		''' Columns leaves its field Nothing.
		''' </summary>
		Friend Sub InitVars()
			m_dcSpotlessItemID = Columns(FieldNameSpotlessItemID)
			m_dcOrderID = Columns(FieldNameOrderID)
			m_dcProductID = Columns(FieldNameProductID)
			m_dcLineNumber = Columns(FieldNameLineNumber)
		End Sub

		''' <summary>
		''' Builds the four columns in the order that the ItemArray in
		''' AddSpotlessProcessedOrdersItemsRow expects. Every column refuses DBNull, so adding or
		''' filling a row with a missing value fails. No primary key is set, which is why Fill
		''' appends to this table rather than merging into it. MappingType.Element writes each
		''' column as an XML element when the table is written as XML.
		''' </summary>
		Private Sub InitClass()
			m_dcSpotlessItemID = New DataColumn(FieldNameSpotlessItemID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			m_dcSpotlessItemID.AllowDBNull = False
			Columns.Add(m_dcSpotlessItemID)
			m_dcOrderID = New DataColumn(FieldNameOrderID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			m_dcOrderID.AllowDBNull = False
			Columns.Add(m_dcOrderID)
			m_dcProductID = New DataColumn(FieldNameProductID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			m_dcProductID.AllowDBNull = False
			Columns.Add(m_dcProductID)
			m_dcLineNumber = New DataColumn(FieldNameLineNumber, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcLineNumber.AllowDBNull = False
			Columns.Add(m_dcLineNumber)
		End Sub

		''' <summary>
		''' Returns a detached typed row. Its fields hold DBNull until set, and it joins the table
		''' only through AddSpotlessProcessedOrdersItemsRow or Rows.Add.
		''' </summary>
		Public Function NewSpotlessProcessedOrdersItemsRow() As clsRalbetoDrSpotlessProcessedOrdersItems
			Return CType(Me.NewRow, clsRalbetoDrSpotlessProcessedOrdersItems)
		End Function

		''' <summary>
		''' Fill, NewRow and ImportRow create rows through this override, so every row in the
		''' table is a clsRalbetoDrSpotlessProcessedOrdersItems and the CType casts on Rows(...) in
		''' this file hold.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsRalbetoDrSpotlessProcessedOrdersItems(builder)
		End Function

		''' <summary>
		''' DataTable.Select builds its result array with this row type, which is what lets
		''' LookupDataRowFromTable and LookupDataTableFromTable cast that array to
		''' clsRalbetoDrSpotlessProcessedOrdersItems(); returning DataRow here would make those
		''' casts fail.
		''' </summary>
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsRalbetoDrSpotlessProcessedOrdersItems)
		End Function

		''' <summary>
		''' The base handler runs first, so subscribers to the plain RowChanged event hear of a
		''' change before typed subscribers. The check on the event's hidden backing field skips
		''' building event arguments when nobody listens.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If (Not (SpotlessProcessedOrdersItemsRowChangedEvent) Is Nothing) Then
				RaiseEvent SpotlessProcessedOrdersItemsRowChanged(Me, New clsRalbetoDtSpotlessProcessedOrdersItemsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpotlessProcessedOrdersItems), e.Action))
			End If
		End Sub

		''' <summary>
		''' Same pattern for a change about to happen; an exception thrown by a typed handler here
		''' propagates to the code making the change.
		''' </summary>
		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (SpotlessProcessedOrdersItemsRowChangingEvent) Is Nothing) Then
				RaiseEvent SpotlessProcessedOrdersItemsRowChanging(Me, New clsRalbetoDtSpotlessProcessedOrdersItemsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpotlessProcessedOrdersItems), e.Action))
			End If
		End Sub

		''' <summary>
		''' Deletion follows the same order, base DataTable event first and then the typed one; by
		''' the time it fires the row's RowState is Deleted.
		''' </summary>
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (SpotlessProcessedOrdersItemsRowDeletedEvent) Is Nothing) Then
				RaiseEvent SpotlessProcessedOrdersItemsRowDeleted(Me, New clsRalbetoDtSpotlessProcessedOrdersItemsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpotlessProcessedOrdersItems), e.Action))
			End If
		End Sub

		''' <summary>
		''' Raised before a row is deleted, while its current values can still be read normally.
		''' </summary>
		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (SpotlessProcessedOrdersItemsRowDeletingEvent) Is Nothing) Then
				RaiseEvent SpotlessProcessedOrdersItemsRowDeleting(Me, New clsRalbetoDtSpotlessProcessedOrdersItemsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpotlessProcessedOrdersItems), e.Action))
			End If
		End Sub

		''' <summary>
		''' Rows.Remove deletes the row and accepts that at once, so the table keeps no Deleted row
		''' to carry to the server, and the database row is untouched.
		''' </summary>
		Public Sub RemoveSpotlessProcessedOrdersItemsRow(ByVal row As clsRalbetoDrSpotlessProcessedOrdersItems)
			Rows.Remove(row)
		End Sub

		''' <summary>
		''' Signature shared by the four typed events: the sender is the table and the arguments
		''' carry the typed row and the action.
		''' </summary>
		Public Delegate Sub SpotlessProcessedOrdersItemsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtSpotlessProcessedOrdersItemsRowChangeEventArgs)

	End Class

	''' <summary>
	''' Typed row whose properties read and write through the owning table's cached columns. The
	''' constructor is Friend and takes a DataRowBuilder, so rows come from the table's
	''' NewRowFromBuilder rather than being created directly.
	''' </summary>
	Friend Class clsRalbetoDrSpotlessProcessedOrdersItems
		Inherits DataRow

		Private m_dtSpotlessProcessedOrdersItems As clsRalbetoDtSpotlessProcessedOrdersItems

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' The owning table is cast and cached once; every property goes through it and through
			' that table's column fields.
			Me.m_dtSpotlessProcessedOrdersItems = CType(Me.Table, clsRalbetoDtSpotlessProcessedOrdersItems)
		End Sub

		''' <summary>
		''' The getter casts the stored object to Integer; on a new row whose field was never
		''' assigned the value is DBNull and the cast throws InvalidCastException.
		''' </summary>
		Public Property SpotlessItemID As Integer
			Get
				Return CType(Me(Me.m_dtSpotlessProcessedOrdersItems.SpotlessItemIDColumn), Integer)
			End Get
			Set(value As Integer)
				' Assigning a field of a row that is in a table, outside an edit block, runs the
				' table's RowChanging and RowChanged handling, including the typed events above.
				Me(Me.m_dtSpotlessProcessedOrdersItems.SpotlessItemIDColumn) = value
			End Set
		End Property

		Public Property OrderID As Integer
			Get
				Return CType(Me(Me.m_dtSpotlessProcessedOrdersItems.OrderIDColumn), Integer)
			End Get
			Set(value As Integer)
				Me(Me.m_dtSpotlessProcessedOrdersItems.OrderIDColumn) = value
			End Set
		End Property

		Public Property ProductID As Integer
			Get
				Return CType(Me(Me.m_dtSpotlessProcessedOrdersItems.ProductIDColumn), Integer)
			End Get
			Set(value As Integer)
				Me(Me.m_dtSpotlessProcessedOrdersItems.ProductIDColumn) = value
			End Set
		End Property

		Public Property LineNumber As String
			Get
				Return CType(Me(Me.m_dtSpotlessProcessedOrdersItems.LineNumberColumn), String)
			End Get
			Set(value As String)
				Me(Me.m_dtSpotlessProcessedOrdersItems.LineNumberColumn) = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Carries the typed row and the DataRowAction of one change; both are fixed when the event is
	''' raised and exposed read-only.
	''' </summary>
	Friend Class clsRalbetoDtSpotlessProcessedOrdersItemsRowChangeEventArgs
		Inherits EventArgs

		Private eventRow As clsRalbetoDrSpotlessProcessedOrdersItems
		Private eventAction As DataRowAction

		Public Sub New(ByVal row As clsRalbetoDrSpotlessProcessedOrdersItems, ByVal action As DataRowAction)
			MyBase.New()
			eventRow = row
			eventAction = action
		End Sub

		Public ReadOnly Property Row As clsRalbetoDrSpotlessProcessedOrdersItems
			Get
				Return eventRow
			End Get
		End Property

		Public ReadOnly Property Action As DataRowAction
			Get
				Return eventAction
			End Get
		End Property

	End Class

End Class
