' Writes rows of the ProductRetailSpecial SQL Server table through parameterized INSERT and UPDATE
' statements run on a SqlConnection the caller supplies. The FieldName and FieldType constants
' pair each column name with its SqlDbType. The row-based inserts read values by those names,
' while the other overloads take each column as a separate argument. Every method builds one
' SqlCommand, binds all thirteen columns by name, runs it once and disposes it, leaving opening,
' closing and transaction control of the connection to the caller. Failures other than thread
' aborts reach the caller as ApplicationException carrying the table name and the original
' message, with the original kept as InnerException.
Option Explicit On 
Option Strict On

Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsIxrorioDbProductRetailSpecial

#Region "Field Name and Type constants"

	''' <summary>
	''' Each column has a name constant, which the row-based inserts use as the key into drRow, and
	''' a type constant naming the SqlDbType for that column. The binding code below repeats each
	''' type literally instead of reading these constants, so changing a column's type means editing
	''' both places.
	''' </summary>
	Public Const FieldNamefldProductCode As String = "fldProductCode"
	Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar

	''' <summary>
	''' The company ID is a BigInt bound from a VB Long, so the full 64-bit range passes through
	''' without narrowing.
	''' </summary>
	Public Const FieldNamefldProductRetailSpecialCompanyID As String = "fldProductRetailSpecialCompanyID"
	Public Const FieldTypefldProductRetailSpecialCompanyID As SqlDbType = SqlDbType.BigInt

	''' <summary>
	''' Both dates bind as SQL datetime, which accepts only 1753-01-01 through 9999-12-31. A VB Date
	''' left at its default of 0001-01-01 is outside that range, so the command fails and the caller
	''' receives the wrapped ApplicationException.
	''' </summary>
	Public Const FieldNamefldProductRetailSpecialStartDate As String = "fldProductRetailSpecialStartDate"
	Public Const FieldTypefldProductRetailSpecialStartDate As SqlDbType = SqlDbType.DateTime

	Public Const FieldNamefldProductRetailSpecialEndDate As String = "fldProductRetailSpecialEndDate"
	Public Const FieldTypefldProductRetailSpecialEndDate As SqlDbType = SqlDbType.DateTime

	''' <summary>
	''' Money columns store four decimal places within a range of roughly plus or minus 922
	''' trillion; a value outside that range fails the whole statement.
	''' </summary>
	Public Const FieldNamefldProductRetailSpecialPrice As String = "fldProductRetailSpecialPrice"
	Public Const FieldTypefldProductRetailSpecialPrice As SqlDbType = SqlDbType.Money

	''' <summary>
	''' Both flags are Bit columns bound from Boolean, stored as 1 for True and 0 for False. The
	''' argument-based overloads take plain Boolean here, so they can never write NULL into these
	''' columns.
	''' </summary>
	Public Const FieldNamefldProductRetailSpecialDateDependent As String = "fldProductRetailSpecialDateDependent"
	Public Const FieldTypefldProductRetailSpecialDateDependent As SqlDbType = SqlDbType.Bit

	Public Const FieldNamefldProductRetailSpecialActive As String = "fldProductRetailSpecialActive"
	Public Const FieldTypefldProductRetailSpecialActive As SqlDbType = SqlDbType.Bit

	Public Const FieldNamefldProductRetailSpecialCost As String = "fldProductRetailSpecialCost"
	Public Const FieldTypefldProductRetailSpecialCost As SqlDbType = SqlDbType.Money

	''' <summary>
	''' The five columns without the fld prefix are optional in the argument-based overloads: an
	''' empty Nullable is stored as SQL NULL, not as zero or a default date.
	''' </summary>
	Public Const FieldNameProductRetailNormalPrice As String = "ProductRetailNormalPrice"
	Public Const FieldTypeProductRetailNormalPrice As SqlDbType = SqlDbType.Decimal

	Public Const FieldNameProductRetailNormalCost As String = "ProductRetailNormalCost"
	Public Const FieldTypeProductRetailNormalCost As SqlDbType = SqlDbType.Decimal

	Public Const FieldNameProductRetailSpecialPrice As String = "ProductRetailSpecialPrice"
	Public Const FieldTypeProductRetailSpecialPrice As SqlDbType = SqlDbType.Decimal

	Public Const FieldNameProductRetailSpecialCost As String = "ProductRetailSpecialCost"
	Public Const FieldTypeProductRetailSpecialCost As SqlDbType = SqlDbType.Decimal

	Public Const FieldNameProductRetailSpecialModified As String = "ProductRetailSpecialModified"
	Public Const FieldTypeProductRetailSpecialModified As SqlDbType = SqlDbType.DateTime

#End Region

	''' <summary>
	''' Inserts one row from separate arguments without a transaction. The first seven columns are
	''' required value types and always bind a value. The six Nullable arguments bind DBNull.Value
	''' when empty; for example, passing Nothing for decProductRetailNormalCost stores NULL in that
	''' column. A rejected row, such as a duplicate of a key the table enforces, surfaces as a
	''' wrapped SqlException and nothing is written.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection,
	 ByVal strfldProductCode As String,
	 ByVal lngfldProductRetailSpecialCompanyID As Long,
	 ByVal dtfldProductRetailSpecialStartDate As Date,
	 ByVal dtfldProductRetailSpecialEndDate As Date,
	 ByVal decfldProductRetailSpecialPrice As Decimal,
	 ByVal blnfldProductRetailSpecialDateDependent As Boolean,
	 ByVal blnfldProductRetailSpecialActive As Boolean,
	 ByVal decfldProductRetailSpecialCost As System.Nullable(Of Decimal),
	 ByVal decProductRetailNormalPrice As System.Nullable(Of Decimal),
	 ByVal decProductRetailNormalCost As System.Nullable(Of Decimal),
	 ByVal decProductRetailSpecialPrice As System.Nullable(Of Decimal),
	 ByVal decProductRetailSpecialCost As System.Nullable(Of Decimal),
	 ByVal dtProductRetailSpecialModified As System.Nullable(Of Date))

		Try
			Dim sSQL As String
			sSQL = "INSERT INTO [ProductRetailSpecial] ([fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]) VALUES (@fldProductCode, @fldProductRetailSpecialCompanyID, @fldProductRetailSpecialStartDate, @fldProductRetailSpecialEndDate, @fldProductRetailSpecialPrice, @fldProductRetailSpecialDateDependent, @fldProductRetailSpecialActive, @fldProductRetailSpecialCost, @ProductRetailNormalPrice, @ProductRetailNormalCost, @ProductRetailSpecialPrice, @ProductRetailSpecialCost, @ProductRetailSpecialModified)"

			' Using disposes the command even when ExecuteNonQuery throws. The connection is not
			' closed here, because the caller owns it and may run further statements on it.
			Using scCommand As New SqlCommand(sSQL, scConnection)
				' The timeout is in seconds. A statement that runs longer, for example while
				' waiting on locks held by another transaction, is cancelled and reported through
				' the wrapping catch below.
				scCommand.CommandTimeout = 15
				' The product code is passed as-is, and only the Nullable arguments are mapped to
				' DBNull. If this argument is Nothing, the parameter carries no value and SQL
				' Server rejects the statement as missing @fldProductCode instead of storing NULL.
				scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = CType(strfldProductCode, String)
				scCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = CType(lngfldProductRetailSpecialCompanyID, Long)
				scCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = CType(dtfldProductRetailSpecialStartDate, Date)
				scCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = CType(dtfldProductRetailSpecialEndDate, Date)
				scCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = CType(decfldProductRetailSpecialPrice, Decimal)
				scCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = CType(blnfldProductRetailSpecialDateDependent, Boolean)
				scCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = CType(blnfldProductRetailSpecialActive, Boolean)
				' HasValue is tested first, so the CType unwrap in the Else branch never meets an
				' empty Nullable; the same pattern repeats for each optional column that follows.
				If Not decfldProductRetailSpecialCost.HasValue Then
					scCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = CType(decfldProductRetailSpecialCost, Decimal)
				End If
				If Not decProductRetailNormalPrice.HasValue Then
					scCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = DBNull.Value
				Else
					' No precision or scale is set on Decimal parameters, so SqlClient derives
					' them from the value being sent, and the server then converts to the column's
					' declared type.
					scCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = CType(decProductRetailNormalPrice, Decimal)
				End If
				If Not decProductRetailNormalCost.HasValue Then
					scCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = CType(decProductRetailNormalCost, Decimal)
				End If
				If Not decProductRetailSpecialPrice.HasValue Then
					scCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = CType(decProductRetailSpecialPrice, Decimal)
				End If
				If Not decProductRetailSpecialCost.HasValue Then
					scCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = CType(decProductRetailSpecialCost, Decimal)
				End If
				If Not dtProductRetailSpecialModified.HasValue Then
					scCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = CType(dtProductRetailSpecialModified, Date)
				End If

				' Parameters are matched by name in the SQL text, so the order of the Add calls
				' does not matter. The count of affected rows that ExecuteNonQuery returns is
				' discarded.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Catch clauses are tested in order, so this one must stay ahead of the general
			' Exception clause; it rethrows thread aborts unchanged instead of wrapping them.
			Throw
		Catch ex As System.Exception
			' Any other failure, including a connection that was never opened or a constraint the
			' server enforces, becomes an ApplicationException. Its message adds the method and
			' table to ex.Message, and its InnerException keeps the original so callers can still
			' read the SqlException error number.
			Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.Insert: Error inserting record to table ""ProductRetailSpecial"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Inserts one row whose thirteen values come from drRow, looked up with the FieldName
	''' constants, into the same columns and parameter names as Insert. Nothing is converted or
	''' checked here; each value goes into its parameter unchanged, and SqlClient converts it to the
	''' declared SqlDbType when the command runs. The key columns fldProductCode and
	''' fldProductRetailSpecialCompanyID are read from drRow like every other column; nothing here
	''' generates them.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsIxrorioDbProductRetailSpecial.clsIxrorioDrProductRetailSpecial)
		Try
			Dim sSQL As String
			sSQL = "INSERT INTO [ProductRetailSpecial] ([fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]) VALUES (@fldProductCode, @fldProductRetailSpecialCompanyID, @fldProductRetailSpecialStartDate, @fldProductRetailSpecialEndDate, @fldProductRetailSpecialPrice, @fldProductRetailSpecialDateDependent, @fldProductRetailSpecialActive, @fldProductRetailSpecialCost, @ProductRetailNormalPrice, @ProductRetailNormalCost, @ProductRetailSpecialPrice, @ProductRetailSpecialCost, @ProductRetailSpecialModified)"

			Using scCommand As New SqlCommand(sSQL, scConnection)
				scCommand.CommandTimeout = 15
				' A DBNull.Value read from drRow for any column becomes SQL NULL. Unlike the
				' argument-based overloads, this applies to the required columns too, which the
				' server then accepts or rejects according to the table's own nullability.
				scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
				scCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductRetailSpecialCompanyID)
				scCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductRetailSpecialStartDate)
				scCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductRetailSpecialEndDate)
				scCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductRetailSpecialPrice)
				scCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductRetailSpecialDateDependent)
				scCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductRetailSpecialActive)
				' A value that cannot be converted to its parameter type, such as text destined
				' for a Money column, throws when ExecuteNonQuery sends the command. It reaches
				' the caller wrapped like any other failure.
				scCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductRetailSpecialCost)
				scCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductRetailNormalPrice)
				scCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductRetailNormalCost)
				scCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductRetailSpecialPrice)
				scCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductRetailSpecialCost)
				scCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = drRow.Item(FieldNameProductRetailSpecialModified)

				' Like Insert, the affected-row count is ignored; success means only that no
				' exception was raised.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.Insert: Error inserting record to table ""ProductRetailSpecial"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same as the first Insert overload, but the statement runs inside stTransaction, so the row
	''' becomes permanent only when the caller commits and is removed on rollback. The transaction
	''' must belong to scConnection and still be active, or SqlClient refuses to execute the
	''' command.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection,
	 ByVal stTransaction As SqlTransaction,
	 ByVal strfldProductCode As String,
	 ByVal lngfldProductRetailSpecialCompanyID As Long,
	 ByVal dtfldProductRetailSpecialStartDate As Date,
	 ByVal dtfldProductRetailSpecialEndDate As Date,
	 ByVal decfldProductRetailSpecialPrice As Decimal,
	 ByVal blnfldProductRetailSpecialDateDependent As Boolean,
	 ByVal blnfldProductRetailSpecialActive As Boolean,
	 ByVal decfldProductRetailSpecialCost As System.Nullable(Of Decimal),
	 ByVal decProductRetailNormalPrice As System.Nullable(Of Decimal),
	 ByVal decProductRetailNormalCost As System.Nullable(Of Decimal),
	 ByVal decProductRetailSpecialPrice As System.Nullable(Of Decimal),
	 ByVal decProductRetailSpecialCost As System.Nullable(Of Decimal),
	 ByVal dtProductRetailSpecialModified As System.Nullable(Of Date))

		Try
			Dim sSQL As String
			sSQL = "INSERT INTO [ProductRetailSpecial] ([fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]) VALUES (@fldProductCode, @fldProductRetailSpecialCompanyID, @fldProductRetailSpecialStartDate, @fldProductRetailSpecialEndDate, @fldProductRetailSpecialPrice, @fldProductRetailSpecialDateDependent, @fldProductRetailSpecialActive, @fldProductRetailSpecialCost, @ProductRetailNormalPrice, @ProductRetailNormalCost, @ProductRetailSpecialPrice, @ProductRetailSpecialCost, @ProductRetailSpecialModified)"

			' The three-argument constructor attaches the command to the transaction. While a
			' connection has a pending local transaction, SqlClient requires every command on it
			' to carry that transaction, so the overloads without stTransaction fail on such a
			' connection.
			Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = CType(strfldProductCode, String)
				scCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = CType(lngfldProductRetailSpecialCompanyID, Long)
				scCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = CType(dtfldProductRetailSpecialStartDate, Date)
				scCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = CType(dtfldProductRetailSpecialEndDate, Date)
				scCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = CType(decfldProductRetailSpecialPrice, Decimal)
				scCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = CType(blnfldProductRetailSpecialDateDependent, Boolean)
				scCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = CType(blnfldProductRetailSpecialActive, Boolean)
				' Optional columns follow the same empty-to-NULL rule as the non-transactional
				' Insert, so both overloads write identical rows for identical arguments.
				If Not decfldProductRetailSpecialCost.HasValue Then
					scCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = CType(decfldProductRetailSpecialCost, Decimal)
				End If
				If Not decProductRetailNormalPrice.HasValue Then
					scCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = CType(decProductRetailNormalPrice, Decimal)
				End If
				If Not decProductRetailNormalCost.HasValue Then
					scCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = CType(decProductRetailNormalCost, Decimal)
				End If
				If Not decProductRetailSpecialPrice.HasValue Then
					scCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = CType(decProductRetailSpecialPrice, Decimal)
				End If
				If Not decProductRetailSpecialCost.HasValue Then
					scCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = CType(decProductRetailSpecialCost, Decimal)
				End If
				If Not dtProductRetailSpecialModified.HasValue Then
					scCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = CType(dtProductRetailSpecialModified, Date)
				End If

				' This method never calls Rollback. After catching the wrapped exception, the
				' caller decides whether to roll back stTransaction or continue with it.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.Insert: Error inserting record to table ""ProductRetailSpecial"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transactional form of InsertManualKeys. It reads drRow the same way and runs the insert
	''' inside stTransaction, so a caller can write several rows and then commit or roll them back
	''' together.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsIxrorioDbProductRetailSpecial.clsIxrorioDrProductRetailSpecial)
		Try
			Dim sSQL As String
			sSQL = "INSERT INTO [ProductRetailSpecial] ([fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]) VALUES (@fldProductCode, @fldProductRetailSpecialCompanyID, @fldProductRetailSpecialStartDate, @fldProductRetailSpecialEndDate, @fldProductRetailSpecialPrice, @fldProductRetailSpecialDateDependent, @fldProductRetailSpecialActive, @fldProductRetailSpecialCost, @ProductRetailNormalPrice, @ProductRetailNormalCost, @ProductRetailSpecialPrice, @ProductRetailSpecialCost, @ProductRetailSpecialModified)"

			' Passing the transaction here is what lets this insert share a connection with the
			' caller's other transactional commands.
			Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
				scCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductRetailSpecialCompanyID)
				scCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductRetailSpecialStartDate)
				scCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductRetailSpecialEndDate)
				scCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductRetailSpecialPrice)
				scCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductRetailSpecialDateDependent)
				scCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductRetailSpecialActive)
				scCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductRetailSpecialCost)
				scCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductRetailNormalPrice)
				scCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductRetailNormalCost)
				scCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductRetailSpecialPrice)
				scCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductRetailSpecialCost)
				scCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = drRow.Item(FieldNameProductRetailSpecialModified)

				' As with the other transactional insert, a failure leaves stTransaction open for
				' the caller to commit or roll back.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.Insert: Error inserting record to table ""ProductRetailSpecial"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Overwrites every matching row's eleven non-key columns with the remaining arguments,
	''' matching on fldProductCode and fldProductRetailSpecialCompanyID only. An empty optional
	''' argument sets its column to NULL rather than keeping the old value, so callers must pass
	''' every value they want preserved. If no row matches, nothing changes and no error is raised.
	''' This overload takes no transaction, so it fails on a connection that has one pending.
	''' </summary>
	Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection,
	 ByVal strfldProductCode As String,
	 ByVal lngfldProductRetailSpecialCompanyID As Long,
	 ByVal dtfldProductRetailSpecialStartDate As Date,
	 ByVal dtfldProductRetailSpecialEndDate As Date,
	 ByVal decfldProductRetailSpecialPrice As Decimal,
	 ByVal blnfldProductRetailSpecialDateDependent As Boolean,
	 ByVal blnfldProductRetailSpecialActive As Boolean,
	 ByVal decfldProductRetailSpecialCost As System.Nullable(Of Decimal),
	 ByVal decProductRetailNormalPrice As System.Nullable(Of Decimal),
	 ByVal decProductRetailNormalCost As System.Nullable(Of Decimal),
	 ByVal decProductRetailSpecialPrice As System.Nullable(Of Decimal),
	 ByVal decProductRetailSpecialCost As System.Nullable(Of Decimal),
	 ByVal dtProductRetailSpecialModified As System.Nullable(Of Date))

		Try

			Dim sSQL As String
			' The two key columns appear only in the WHERE clause, so this statement cannot change
			' a row's product code or company. The start date is a SET column, not part of the
			' match: two specials for the same product and company that differ only in start date
			' would both receive the same new values.
			sSQL = "UPDATE [ProductRetailSpecial] SET [fldProductRetailSpecialStartDate] = @fldProductRetailSpecialStartDate, [fldProductRetailSpecialEndDate] = @fldProductRetailSpecialEndDate, [fldProductRetailSpecialPrice] = @fldProductRetailSpecialPrice, [fldProductRetailSpecialDateDependent] = @fldProductRetailSpecialDateDependent, [fldProductRetailSpecialActive] = @fldProductRetailSpecialActive, [fldProductRetailSpecialCost] = @fldProductRetailSpecialCost, [ProductRetailNormalPrice] = @ProductRetailNormalPrice, [ProductRetailNormalCost] = @ProductRetailNormalCost, [ProductRetailSpecialPrice] = @ProductRetailSpecialPrice, [ProductRetailSpecialCost] = @ProductRetailSpecialCost, [ProductRetailSpecialModified] = @ProductRetailSpecialModified WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

			Using scCommand As New SqlCommand(sSQL, scConnection)
				scCommand.CommandTimeout = 15
				' The key arguments feed only the WHERE clause. For example, a call with code "A1"
				' and company 7 touches every row having that pair, whatever their dates.
				scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = CType(strfldProductCode, String)
				scCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = CType(lngfldProductRetailSpecialCompanyID, Long)
				scCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = CType(dtfldProductRetailSpecialStartDate, Date)
				scCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = CType(dtfldProductRetailSpecialEndDate, Date)
				scCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = CType(decfldProductRetailSpecialPrice, Decimal)
				scCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = CType(blnfldProductRetailSpecialDateDependent, Boolean)
				scCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = CType(blnfldProductRetailSpecialActive, Boolean)
				' An empty Nullable here writes NULL over the stored cost, and the same applies to
				' each optional column below; no argument value leaves a column untouched.
				If Not decfldProductRetailSpecialCost.HasValue Then
					scCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = CType(decfldProductRetailSpecialCost, Decimal)
				End If
				If Not decProductRetailNormalPrice.HasValue Then
					scCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = CType(decProductRetailNormalPrice, Decimal)
				End If
				If Not decProductRetailNormalCost.HasValue Then
					scCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = CType(decProductRetailNormalCost, Decimal)
				End If
				If Not decProductRetailSpecialPrice.HasValue Then
					scCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = CType(decProductRetailSpecialPrice, Decimal)
				End If
				If Not decProductRetailSpecialCost.HasValue Then
					scCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = CType(decProductRetailSpecialCost, Decimal)
				End If
				If Not dtProductRetailSpecialModified.HasValue Then
					scCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = DBNull.Value
				Else
					' The Modified timestamp is written exactly as passed; nothing in this method
					' sets it to the current time.
					scCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = CType(dtProductRetailSpecialModified, Date)
				End If

				' The affected-row count is neither returned nor checked, so a caller cannot tell
				' from this method whether any row was updated.
				scCommand.ExecuteNonQuery()

			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Kept ahead of the general catch for the same ordering reason as in Insert, so thread
			' aborts propagate unwrapped.
			Throw
		Catch ex As System.Exception
			' The wrapped message names Update and the table, keeping update failures
			' distinguishable from insert failures in logs, while InnerException still holds the
			' original exception.
			Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.Update: Error updating record in table ""ProductRetailSpecial"": " + ex.Message, ex)
		End Try
	End Sub

End Class
