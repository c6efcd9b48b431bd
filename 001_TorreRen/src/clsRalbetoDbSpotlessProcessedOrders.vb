Option Explicit On
Option Strict Off

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

#Region " Public Constants - Data Field Names and Types "

	''' <summary>
	''' Each column name is paired with the SqlDbType the commands below give its parameter. The
	''' name constants are the keys the row-based overloads pass to drRow. The SQL text spells the
	''' column names out literally, so a renamed column has to change in both places.
	''' </summary>
	Public Const FieldNameSpotlessID As String = "SpotlessID"
	Public Const FieldTypeSpotlessID As SqlDbType = SqlDbType.Int
	Public Const FieldNamePayloadID As String = "PayloadID"
	Public Const FieldTypePayloadID As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameOrderID As String = "OrderID"
	Public Const FieldTypeOrderID As SqlDbType = SqlDbType.Int
	Public Const FieldNameBuyerOrderID As String = "BuyerOrderID"
	Public Const FieldTypeBuyerOrderID As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameSpotlessBranchID As String = "SpotlessBranchID"
	Public Const FieldTypeSpotlessBranchID As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameMincomAxis As String = "MincomAxis"
	Public Const FieldTypeMincomAxis As SqlDbType = SqlDbType.VarChar

#End Region

#Region " Database Insert Methods "

	Friend Shared Function Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal strPayloadID As String, _
	 ByVal intOrderID As Integer, _
	 ByVal strBuyerOrderID As String, _
	 ByVal strSpotlessBranchID As String, _
	 ByVal strMincomAxis As String) As Integer

		Try

			' Setup the command to insert the record
			Dim strSQL As String
			strSQL = "INSERT INTO [SpotlessProcessedOrders] (" & _
			 "[PayloadID], " & _
			 "[OrderID], " & _
			 "[BuyerOrderID], " & _
			 "[SpotlessBranchID], " & _
			 "[MincomAxis]" & _
			 ") VALUES (" & _
			 "@PayloadID, " & _
			 "@OrderID, " & _
			 "@BuyerOrderID, " & _
			 "@SpotlessBranchID, " & _
			 "@MincomAxis" & _
			 ")"
			' Every command in this class gets a 15-second timeout. When it expires,
			' ExecuteNonQuery raises a SqlException, which the Catch below wraps like any other
			' failure.
			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 15

				' Create the parameters
				With cmdToExecute.Parameters
					' PayloadID and BuyerOrderID are passed as given. The two fields below turn
					' Nothing into DBNull.Value, so a missing string for either of them is stored
					' as SQL NULL.
					.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
					.Add("@OrderID", SqlDbType.Int).Value = intOrderID
					.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
					If strSpotlessBranchID Is Nothing Then
						.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = strSpotlessBranchID
					End If
					If strMincomAxis Is Nothing Then
						.Add("@MincomAxis", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@MincomAxis", SqlDbType.VarChar).Value = strMincomAxis
					End If
				End With

				' Execute the query
				cmdToExecute.ExecuteNonQuery()

			End Using

			' Execute scalar SELECT @@IDENTITY
			Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
				cmdToExecute.CommandTimeout = 15
				' ExecuteScalar returns @@Identity as a decimal object, which CInt narrows, so 42D
				' becomes 42. If the session has produced no identity value, the result is DBNull
				' and CInt throws, ending in the ApplicationException below.
				Return CInt(cmdToExecute.ExecuteScalar)
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' The ThreadAbortException is rethrown unchanged so that an abort is not turned into
			' an ApplicationException like the other errors.
			Throw

		Catch ex As Exception
			' All other failures, including SqlException and conversion errors, are wrapped with
			' the method and table name, and the original stays reachable as InnerException.
			Throw New ApplicationException( _
			 "clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table ""SpotlessProcessedOrders"": " & _
			 ex.Message, ex)

		End Try

	End Function

	Friend Shared Sub Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal intSpotlessID As Integer, _
	 ByVal strPayloadID As String, _
	 ByVal intOrderID As Integer, _
	 ByVal strBuyerOrderID As String, _
	 ByVal strSpotlessBranchID As String, _
	 ByVal strMincomAxis As String)

		Try

			' Setup the command to insert the record
			Dim strSQL As String
			strSQL = "INSERT INTO [SpotlessProcessedOrders] (" & _
			 "[SpotlessID], " & _
			 "[PayloadID], " & _
			 "[OrderID], " & _
			 "[BuyerOrderID], " & _
			 "[SpotlessBranchID], " & _
			 "[MincomAxis]" & _
			 ") VALUES (" & _
			 "@SpotlessID, " & _
			 "@PayloadID, " & _
			 "@OrderID, " & _
			 "@BuyerOrderID, " & _
			 "@SpotlessBranchID, " & _
			 "@MincomAxis" & _
			 ")"
			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 15

				' Create the parameters
				With cmdToExecute.Parameters
					.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
					.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
					.Add("@OrderID", SqlDbType.Int).Value = intOrderID
					.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
					If strSpotlessBranchID Is Nothing Then
						.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = strSpotlessBranchID
					End If
					If strMincomAxis Is Nothing Then
						.Add("@MincomAxis", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@MincomAxis", SqlDbType.VarChar).Value = strMincomAxis
					End If
				End With

				' Execute the query
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table ""SpotlessProcessedOrders"": " & _
			 ex.Message, ex)

		End Try

	End Sub

	Friend Shared Sub InsertAutoKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal drRow As clsRalbetoDrSpotlessProcessedOrders)

		Try

			' Setup the command to insert the record
			Dim strSQL As String
			strSQL = "INSERT INTO [SpotlessProcessedOrders] (" & _
			 "[PayloadID], " & _
			 "[OrderID], " & _
			 "[BuyerOrderID], " & _
			 "[SpotlessBranchID], " & _
			 "[MincomAxis]" & _
			 ") VALUES (" & _
			 "@PayloadID, " & _
			 "@OrderID, " & _
			 "@BuyerOrderID, " & _
			 "@SpotlessBranchID, " & _
			 "@MincomAxis" & _
			 ")"
			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 15

				' Create the parameters
				With cmdToExecute.Parameters
					' There is no Nothing-to-DBNull step here, unlike in the loose-value
					' overloads; whatever drRow holds for each field, DBNull included, goes to the
					' parameter as is.
					.Add("@PayloadID", SqlDbType.VarChar).Value = drRow(FieldNamePayloadID)
					.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
					.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow(FieldNameBuyerOrderID)
					.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessBranchID)
					.Add("@MincomAxis", SqlDbType.VarChar).Value = drRow(FieldNameMincomAxis)
				End With

				' Execute the query
				cmdToExecute.ExecuteNonQuery()

			End Using

			' Execute scalar SELECT @@IDENTITY
			Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
				cmdToExecute.CommandTimeout = 15
				' Unlike the loose-value overloads, the ExecuteScalar result is stored without
				' CInt. drRow therefore receives the decimal object that @@Identity yields, for
				' example 42D rather than 42.
				drRow(FieldNameSpotlessID) = cmdToExecute.ExecuteScalar
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbSpotlessProcessedOrders.InsertAutoKeys: Error inserting record to table ""SpotlessProcessedOrders"": " & _
			 ex.Message, ex)

		End Try

	End Sub

	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal drRow As clsRalbetoDrSpotlessProcessedOrders)

		Try

			' Setup the command to insert the record
			Dim strSQL As String
			strSQL = "INSERT INTO [SpotlessProcessedOrders] (" & _
			 "[SpotlessID], " & _
			 "[PayloadID], " & _
			 "[OrderID], " & _
			 "[BuyerOrderID], " & _
			 "[SpotlessBranchID], " & _
			 "[MincomAxis]" & _
			 ") VALUES (" & _
			 "@SpotlessID, " & _
			 "@PayloadID, " & _
			 "@OrderID, " & _
			 "@BuyerOrderID, " & _
			 "@SpotlessBranchID, " & _
			 "@MincomAxis" & _
			 ")"
			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 15

				' Create the parameters
				With cmdToExecute.Parameters
					.Add("@SpotlessID", SqlDbType.Int).Value = drRow(FieldNameSpotlessID)
					.Add("@PayloadID", SqlDbType.VarChar).Value = drRow(FieldNamePayloadID)
					.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
					.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow(FieldNameBuyerOrderID)
					.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessBranchID)
					.Add("@MincomAxis", SqlDbType.VarChar).Value = drRow(FieldNameMincomAxis)
				End With

				' Execute the query
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table ""SpotlessProcessedOrders"": " & _
			 ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Performs the same insert and identity read-back as the first Insert, but both commands run
	''' inside stTransaction. If the caller rolls back, the row is undone, while the returned number
	''' stays with the caller.
	''' </summary>
	Friend Shared Function Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal strPayloadID As String, _
	 ByVal intOrderID As Integer, _
	 ByVal strBuyerOrderID As String, _
	 ByVal strSpotlessBranchID As String, _
	 ByVal strMincomAxis As String) As Integer

		Try

			' Setup the command to insert the record
			Dim strSQL As String
			strSQL = "INSERT INTO [SpotlessProcessedOrders] (" & _
			 "[PayloadID], " & _
			 "[OrderID], " & _
			 "[BuyerOrderID], " & _
			 "[SpotlessBranchID], " & _
			 "[MincomAxis]" & _
			 ") VALUES (" & _
			 "@PayloadID, " & _
			 "@OrderID, " & _
			 "@BuyerOrderID, " & _
			 "@SpotlessBranchID, " & _
			 "@MincomAxis" & _
			 ")"
			' SqlClient will not run a command on a connection with a pending local transaction
			' unless the command carries that transaction. That is why every command in the
			' transactional overloads, including the identity read, is given stTransaction.
			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				' Create the parameters
				With cmdToExecute.Parameters
					.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
					.Add("@OrderID", SqlDbType.Int).Value = intOrderID
					.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
					If strSpotlessBranchID Is Nothing Then
						.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = strSpotlessBranchID
					End If
					If strMincomAxis Is Nothing Then
						.Add("@MincomAxis", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@MincomAxis", SqlDbType.VarChar).Value = strMincomAxis
					End If
				End With

				' Execute the query
				cmdToExecute.ExecuteNonQuery()

			End Using

			' Execute scalar SELECT @@IDENTITY
			Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				' The identity read runs in the same transaction and session, so it sees the
				' insert above before any commit.
				cmdToExecute.CommandTimeout = 15
				Return CInt(cmdToExecute.ExecuteScalar)
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table ""SpotlessProcessedOrders"": " & _
			 ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Transactional form of the manual-key insert. stTransaction has to belong to scConnection,
	''' because SqlCommand rejects a transaction from a different connection.
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal intSpotlessID As Integer, _
	 ByVal strPayloadID As String, _
	 ByVal intOrderID As Integer, _
	 ByVal strBuyerOrderID As String, _
	 ByVal strSpotlessBranchID As String, _
	 ByVal strMincomAxis As String)

		Try

			' Setup the command to insert the record
			Dim strSQL As String
			strSQL = "INSERT INTO [SpotlessProcessedOrders] (" & _
			 "[SpotlessID], " & _
			 "[PayloadID], " & _
			 "[OrderID], " & _
			 "[BuyerOrderID], " & _
			 "[SpotlessBranchID], " & _
			 "[MincomAxis]" & _
			 ") VALUES (" & _
			 "@SpotlessID, " & _
			 "@PayloadID, " & _
			 "@OrderID, " & _
			 "@BuyerOrderID, " & _
			 "@SpotlessBranchID, " & _
			 "@MincomAxis" & _
			 ")"
			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				' Create the parameters
				With cmdToExecute.Parameters
					.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
					.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
					.Add("@OrderID", SqlDbType.Int).Value = intOrderID
					.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
					If strSpotlessBranchID Is Nothing Then
						.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = strSpotlessBranchID
					End If
					If strMincomAxis Is Nothing Then
						.Add("@MincomAxis", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@MincomAxis", SqlDbType.VarChar).Value = strMincomAxis
					End If
				End With

				' Execute the query
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table ""SpotlessProcessedOrders"": " & _
			 ex.Message, ex)

		End Try

	End Sub

	Friend Shared Sub InsertAutoKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal drRow As clsRalbetoDrSpotlessProcessedOrders)

		Try

			' Setup the command to insert the record
			Dim strSQL As String
			strSQL = "INSERT INTO [SpotlessProcessedOrders] (" & _
			 "[PayloadID], " & _
			 "[OrderID], " & _
			 "[BuyerOrderID], " & _
			 "[SpotlessBranchID], " & _
			 "[MincomAxis]" & _
			 ") VALUES (" & _
			 "@PayloadID, " & _
			 "@OrderID, " & _
			 "@BuyerOrderID, " & _
			 "@SpotlessBranchID, " & _
			 "@MincomAxis" & _
			 ")"
			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				' Create the parameters
				With cmdToExecute.Parameters
					.Add("@PayloadID", SqlDbType.VarChar).Value = drRow(FieldNamePayloadID)
					.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
					.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow(FieldNameBuyerOrderID)
					.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessBranchID)
					.Add("@MincomAxis", SqlDbType.VarChar).Value = drRow(FieldNameMincomAxis)
				End With

				' Execute the query
				cmdToExecute.ExecuteNonQuery()

			End Using

			' Execute scalar SELECT @@IDENTITY
			Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				' The value is stored into drRow before the caller decides to commit or roll back.
				drRow(FieldNameSpotlessID) = cmdToExecute.ExecuteScalar
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbSpotlessProcessedOrders.InsertAutoKeys: Error inserting record to table ""SpotlessProcessedOrders"": " & _
			 ex.Message, ex)

		End Try

	End Sub

	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal drRow As clsRalbetoDrSpotlessProcessedOrders)

		Try

			' Setup the command to insert the record
			Dim strSQL As String
			strSQL = "INSERT INTO [SpotlessProcessedOrders] (" & _
			 "[SpotlessID], " & _
			 "[PayloadID], " & _
			 "[OrderID], " & _
			 "[BuyerOrderID], " & _
			 "[SpotlessBranchID], " & _
			 "[MincomAxis]" & _
			 ") VALUES (" & _
			 "@SpotlessID, " & _
			 "@PayloadID, " & _
			 "@OrderID, " & _
			 "@BuyerOrderID, " & _
			 "@SpotlessBranchID, " & _
			 "@MincomAxis" & _
			 ")"
			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				' Create the parameters
				With cmdToExecute.Parameters
					.Add("@SpotlessID", SqlDbType.Int).Value = drRow(FieldNameSpotlessID)
					.Add("@PayloadID", SqlDbType.VarChar).Value = drRow(FieldNamePayloadID)
					.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
					.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow(FieldNameBuyerOrderID)
					.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessBranchID)
					.Add("@MincomAxis", SqlDbType.VarChar).Value = drRow(FieldNameMincomAxis)
				End With

				' Execute the query
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table ""SpotlessProcessedOrders"": " & _
			 ex.Message, ex)

		End Try

	End Sub

#End Region

#Region " Database Update Methods "

	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal intSpotlessID As Integer, _
	 ByVal strPayloadID As String, _
	 ByVal intOrderID As Integer, _
	 ByVal strBuyerOrderID As String, _
	 ByVal strSpotlessBranchID As String, _
	 ByVal strMincomAxis As String)

		Try

			' Setup the command to update the record
			Dim strSQL As String
			strSQL = "UPDATE [SpotlessProcessedOrders] " & _
			 "SET [PayloadID] = @PayloadID, " & _
			 "[OrderID] = @OrderID, " & _
			 "[BuyerOrderID] = @BuyerOrderID, " & _
			 "[SpotlessBranchID] = @SpotlessBranchID, " & _
			 "[MincomAxis] = @MincomAxis " & _
			 "WHERE [SpotlessID] = @SpotlessID"
			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 15

				' Create the parameters
				With cmdToExecute.Parameters
					.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
					.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
					.Add("@OrderID", SqlDbType.Int).Value = intOrderID
					.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
					If strSpotlessBranchID Is Nothing Then
						.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = strSpotlessBranchID
					End If
					If strMincomAxis Is Nothing Then
						.Add("@MincomAxis", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@MincomAxis", SqlDbType.VarChar).Value = strMincomAxis
					End If
				End With

				' Execute the query
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbSpotlessProcessedOrders.Update: Error updating record in table ""SpotlessProcessedOrders"": " & _
			 ex.Message, ex)

		End Try

	End Sub

	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal drRow As clsRalbetoDrSpotlessProcessedOrders)

		Try

			' Setup the command to update the record
			Dim strSQL As String
			strSQL = "UPDATE [SpotlessProcessedOrders] " & _
			 "SET [PayloadID] = @PayloadID, " & _
			 "[OrderID] = @OrderID, " & _
			 "[BuyerOrderID] = @BuyerOrderID, " & _
			 "[SpotlessBranchID] = @SpotlessBranchID, " & _
			 "[MincomAxis] = @MincomAxis " & _
			 "WHERE [SpotlessID] = @SpotlessID"
			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 15

				' Create the parameters
				With cmdToExecute.Parameters
					.Add("@SpotlessID", SqlDbType.Int).Value = drRow(FieldNameSpotlessID)
					.Add("@PayloadID", SqlDbType.VarChar).Value = drRow(FieldNamePayloadID)
					.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
					.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow(FieldNameBuyerOrderID)
					.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessBranchID)
					.Add("@MincomAxis", SqlDbType.VarChar).Value = drRow(FieldNameMincomAxis)
				End With

				' Execute the query
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbSpotlessProcessedOrders.Update: Error updating record in table ""SpotlessProcessedOrders"": " & _
			 ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Updates only the columns named by the given parameters, leaving the rest of the row as it
	''' was. The SET list is built from the parameter names, and the caller's SqlParameter objects
	''' supply the types and values.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal intSpotlessID As Integer, _
	 ByVal ParamArray aspParams() As SqlParameter)

		' This method updates records using parameters, which allows partial updates

		Dim strSQL As String
		' Collects one "[Column] = @Column" fragment per parameter, in the order the parameters
		' were passed.
		Dim lngThisParam As New List(Of String)

		Try

			' Setup the command to update the record
			For Each spThisParam As SqlParameter In aspParams
				' The column name comes from the parameter name, so each parameter must be named
				' exactly like its column, with a leading @. A name without the @ is rejected
				' before any SQL runs, and the ApplicationException raised here is wrapped again
				' by the Catch below.
				If Not spThisParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
				End If
				' TrimStart drops the leading @ to get the column name, so "@MincomAxis" becomes
				' "[MincomAxis] = @MincomAxis".
				lngThisParam.Add("[" & spThisParam.ParameterName.TrimStart(New Char() {CChar("@")}) & "] = " & spThisParam.ParameterName)
			Next spThisParam
			strSQL = "UPDATE [SpotlessProcessedOrders] SET " & _
			  String.Join(", ", lngThisParam.ToArray) & " " & _
			  "WHERE [SpotlessID] = @SpotlessID"
			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 15

				' Create the parameters
				With cmdToExecute.Parameters
					' The key parameter is built here from intSpotlessID rather than taken from
					' aspParams.
					.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
					' AddRange attaches the caller's own parameter objects, so the names,
					' SqlDbTypes and values they carry are sent exactly as the caller set them.
					.AddRange(aspParams)
				End With

				' Execute the query
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbSpotlessProcessedOrders.Update: Error updating record in table ""SpotlessProcessedOrders"": " & _
			 ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Transactional form of the full loose-value Update. The command joins stTransaction, so the
	''' change commits or rolls back with the caller's other work on that connection.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal intSpotlessID As Integer, _
	 ByVal strPayloadID As String, _
	 ByVal intOrderID As Integer, _
	 ByVal strBuyerOrderID As String, _
	 ByVal strSpotlessBranchID As String, _
	 ByVal strMincomAxis As String)

		Try

			' Setup the command to update the record
			Dim strSQL As String
			strSQL = "UPDATE [SpotlessProcessedOrders] " & _
			 "SET [PayloadID] = @PayloadID, " & _
			 "[OrderID] = @OrderID, " & _
			 "[BuyerOrderID] = @BuyerOrderID, " & _
			 "[SpotlessBranchID] = @SpotlessBranchID, " & _
			 "[MincomAxis] = @MincomAxis " & _
			 "WHERE [SpotlessID] = @SpotlessID"
			' stTransaction is passed for the same reason as in the transactional inserts: a
			' command on a connection with a pending transaction must carry it.
			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				' Create the parameters
				With cmdToExecute.Parameters
					.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
					.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
					.Add("@OrderID", SqlDbType.Int).Value = intOrderID
					.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
					If strSpotlessBranchID Is Nothing Then
						.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = strSpotlessBranchID
					End If
					If strMincomAxis Is Nothing Then
						.Add("@MincomAxis", SqlDbType.VarChar).Value = DBNull.Value
					Else
						.Add("@MincomAxis", SqlDbType.VarChar).Value = strMincomAxis
					End If
				End With

				' Execute the query
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbSpotlessProcessedOrders.Update: Error updating record in table ""SpotlessProcessedOrders"": " & _
			 ex.Message, ex)

		End Try

	End Sub

#End Region

End Class
