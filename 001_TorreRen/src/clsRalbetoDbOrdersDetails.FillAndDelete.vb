Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

	''' <summary>
	''' Fills the with the given parameters the table OrdersDetails with data from the databse.
	''' Adds any parameter where the value is of type String with an SQL LIKE, so that the % wildcard can be used
	''' </summary>
	''' <param name="dsDataSet">A DataSet containing the table OrdersDetails</param>
	''' <param name="strOrderBy">A string of comma separated column names to sort on. This can also be a SQL function that acts on columns. 
	''' Can optionally contain the SQL keywords ASC or DESC. Variable will be inserted into the SQL statement</param>
	''' <param name="scConnection">An opened SQLConnection</param>
	''' <param name="aspParams">A params list of SqlParameters with names and values to use for the criteria. 
	''' Note! All parameters names must begin with @ and match the corresponding column name in the table for the SQL statement to work.
	''' Parameters of type String will be added with an SQL LIKE, so the % wildcard can be used.</param>
	''' <remarks>This function is used when the parameter list is dynamic as we cannot use named parameters then.
	''' Note! Multiline strings can not be passed in this method.</remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
		 ByVal scConnection As SqlConnection, _
		 ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim lsCriterias As New List(Of String)

			strSQL = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

			For Each spCurrent As SqlParameter In aspParams

				' Check so that params are of correct syntax - an exception is rasied if not  
				If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

				' Add the criterias (if any)
				If TypeOf spCurrent.Value Is String Then
					lsCriterias.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					lsCriterias.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If

			Next

			If lsCriterias.Count > 0 Then strSQL &= " WHERE " & Join(lsCriterias.ToArray(), " AND ")

			If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using cmCommand As New SqlCommand(strSQL, scConnection)
				cmCommand.CommandTimeout = 15
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					daAdapter.Fill(dsDataSet, "OrdersDetails")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp)
		End Try

	End Sub 'FillLikeSort

	''' <summary>
	''' Fills the DataSet "dsDataSet" with all or a subset of orders details belonging to an order based on the primary key.
	''' </summary>
	''' <param name="dsDataSet">A DataSet containing the table OrdersDetails</param>
	''' <param name="scConnection">An opened SQLConnection</param>
	''' <param name="intOrderID">The OrderID of the order whose details will be retrieved</param>
	''' <param name="intProductID">The ProductID of the details to be retrieved</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		 ByVal scConnection As SqlConnection, _
		 ByVal intOrderID As Integer, ByVal intProductID As Integer)

		Try
			Dim strSQL As String

			strSQL = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails] WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

			Using cmCommand As New SqlCommand(strSQL, scConnection)
				cmCommand.CommandTimeout = 15
				cmCommand.Parameters.AddWithValue("@OrderID", intOrderID)
				cmCommand.Parameters.AddWithValue("@ProductID", intProductID)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					daAdapter.Fill(dsDataSet, "OrdersDetails")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp)
		End Try

	End Sub 'Fill


	''' <summary>
	''' Fills the DataSet "dsDataSet" with all or a subset of orders details belonging to an order based on the primary key.
	''' </summary>
	''' <param name="dsDataSet">A DataSet containing the table OrdersDetails</param>
	''' <param name="strOrderBy">A string of comma separated column names to sort on. This can also be a SQL function that acts on columns. 
	''' Can optionally contain the SQL keywords ASC or DESC. Variable will be inserted into the SQL statement</param>
	''' <param name="scConnection">An opened SQLConnection</param>
	''' <param name="intOrderID">The OrderID of the order whose details will be retrieved</param>
	''' <param name="intProductID">The ProductID of the details to be retrieved</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
		 ByVal scConnection As SqlConnection, _
		 ByVal intOrderID As Integer, ByVal intProductID As Integer)

		Try
			Dim strSQL As String

			strSQL = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails] WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using cmCommand As New SqlCommand(strSQL, scConnection)
				cmCommand.CommandTimeout = 15
				cmCommand.Parameters.AddWithValue("@OrderID", intOrderID)
				cmCommand.Parameters.AddWithValue("@ProductID", intProductID)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					daAdapter.Fill(dsDataSet, "OrdersDetails")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp)
		End Try

	End Sub 'FillSort


	''' <summary>
	''' Fills the <b>dsDataSet</b> with its corresponding database data within an existing transaction.
	''' </summary>
	''' <param name="dsDataSet">
	''' A <b>Data Set</b> containing the table OrdersDetails.
	''' </param>
	''' <param name="scConnection">
	''' An opened SQLConnection. 
	''' </param>
	''' <param name="stTransaction">A SqlTransaction within which the command will execute.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction)

		Try
			Dim strSQL As String

			strSQL = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

			Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				Using daAdapter As New SqlDataAdapter(cmCommand)
					daAdapter.Fill(dsDataSet, "OrdersDetails")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp)
		End Try

	End Sub 'Fill


	''' <summary>
	''' Fills the <b>dsDataSet</b> with its corresponding database data within an existing transaction.
	''' </summary>
	''' <param name="dsDataSet">
	''' A <b>Data Set</b> containing the table OrdersDetails.
	''' </param>
	''' <param name="strOrderBy">
	''' A string of comma separated column names to sort on. This can also be a SQL function that acts on columns.
	''' Can optionally contain the SQL keywords ASC or DESC. The variable will be inserted into the SQL statement.
	''' </param>
	''' <param name="scConnection">
	''' An opened SQLConnection. 
	''' </param>
	''' <param name="stTransaction">A SqlTransaction within which the command will execute.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction)

		Try
			Dim strSQL As String

			strSQL = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				Using daAdapter As New SqlDataAdapter(cmCommand)
					daAdapter.Fill(dsDataSet, "OrdersDetails")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp)
		End Try

	End Sub 'FillSort


	''' <summary>
	''' Fills the with the given parameters the table OrdersDetails with data from the databse.
	''' Adds strict equal criterias for each parameter. 
	''' </summary>
	''' <param name="dsDataSet">A DataSet containing the table OrdersDetails</param>
	''' <param name="scConnection">An opened SQLConnection</param>
	''' <param name="stTransaction">A SqlTransaction within which the command will execute</param>
	''' <param name="aspParams">A params list of SqlParameters with names and values to use for the criteria. 
	''' Note! All parameters names must begin with @ and match the corresponding column name in the table for the SQL statement to work.</param>
	''' <remarks>This function is used when the parameter list is dynamic as we cannot use named parameters then.
	''' Note! Multiline strings can not be passed in this method.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim lsCriterias As New List(Of String)

			strSQL = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

			For Each spCurrent As SqlParameter In aspParams

				' Check so that params are of correct syntax - an exception is rasied if not  
				If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				' Add the criterias (if any)
				lsCriterias.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next

			If lsCriterias.Count > 0 Then strSQL &= " WHERE " & Join(lsCriterias.ToArray(), " AND ")

			Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					daAdapter.Fill(dsDataSet, "OrdersDetails")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp)
		End Try

	End Sub 'Fill


	''' <summary>
	''' Fills the with the given parameters the table OrdersDetails with data from the databse.
	''' Adds strict equal criterias for each parameter. 
	''' </summary>
	''' <param name="dsDataSet">A DataSet containing the table OrdersDetails</param>
	''' <param name="strOrderBy">A string of comma separated column names to sort on. This can also be a SQL function that acts on columns. 
	''' Can optionally contain the SQL keywords ASC or DESC. The variable will be inserted into the SQL statement.</param>
	''' <param name="scConnection">An opened SQLConnection</param>
	''' <param name="stTransaction">A SqlTransaction within which the command will execute</param>
	''' <param name="aspParams">A params list of SqlParameters with names and values to use for the criteria. 
	''' Note! All parameters names must begin with @ and match the corresponding column name in the table for the SQL statement to work.</param>
	''' <remarks>This function is used when the parameter list is dynamic as we cannot use named parameters then.
	''' Note! Multiline strings can not be passed in this method.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim lsCriterias As New List(Of String)

			strSQL = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

			For Each spCurrent As SqlParameter In aspParams

				' Check so that params are of correct syntax - an exception is rasied if not  
				If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

				' Add the criterias (if any)
				lsCriterias.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)

			Next

			If lsCriterias.Count > 0 Then strSQL &= " WHERE " & Join(lsCriterias.ToArray(), " AND ")

			If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					daAdapter.Fill(dsDataSet, "OrdersDetails")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp)
		End Try

	End Sub 'FillSort


	''' <summary>
	''' Fills the DataSet "dsDataSet" with all or a subset of orders details belonging to an order based on the primary key
	''' </summary>
	''' <param name="dsDataSet">A DataSet containing the table OrdersDetails</param>
	''' <param name="scConnection">An opened SQLConnection</param>
	''' <param name="stTransaction">A SqlTransaction within which the command will execute</param>
	''' <param name="intOrderID">The OrderID of the order whose details will be retrieved</param>
	''' <param name="intProductID">The ProductID of the details to be retrieved</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal intOrderID As Integer, ByVal intProductID As Integer)

		Try
			Dim strSQL As String

			strSQL = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails] WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

			Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				cmCommand.Parameters.AddWithValue("@OrderID", intOrderID)
				cmCommand.Parameters.AddWithValue("@ProductID", intProductID)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					daAdapter.Fill(dsDataSet, "OrdersDetails")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp)
		End Try

	End Sub 'Fill

	''' <summary>
	''' Fills the with the given parameters the table OrdersDetails with data from the databse.
	''' Adds any parameter where the value is of type String with an SQL LIKE, so that the % wildcard can be used
	''' </summary>
	''' <param name="dsDataSet">A DataSet containing the table OrdersDetails</param>
	''' <param name="scConnection">An opened SQLConnection</param>
	''' <param name="stTransaction">A SqlTransaction within which the command will execute</param>
	''' <param name="aspParams">A params list of SqlParameters with names and values to use for the criteria. 
	''' Note! All parameters names must begin with @ and match the corresponding column name in the table for the SQL statement to work.
	''' Parameters of type String will be added with an SQL LIKE, so the % wildcard can be used.</param>
	''' <remarks>This function is used when the parameter list is dynamic as we cannot use named parameters then.
	''' Note! Multiline strings can not be passed in this method.</remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim lsCriterias As New List(Of String)

			strSQL = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

			For Each spCurrent As SqlParameter In aspParams

				' Check so that params are of correct syntax - an exception is rasied if not  
				If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

				' Add the criterias (if any)
				If TypeOf spCurrent.Value Is String Then
					lsCriterias.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					lsCriterias.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If

			Next

			If lsCriterias.Count > 0 Then strSQL &= " WHERE " & Join(lsCriterias.ToArray(), " AND ")

			Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					daAdapter.Fill(dsDataSet, "OrdersDetails")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp)
		End Try

	End Sub 'FillLike


	''' <summary>
	''' Fills the with the given parameters the table OrdersDetails with data from the databse.
	''' Adds any parameter where the value is of type String with an SQL LIKE, so that the % wildcard can be used
	''' </summary>
	''' <param name="dsDataSet">A DataSet containing the table OrdersDetails</param>
	''' <param name="strOrderBy">A string of comma separated column names to sort on. This can also be a SQL function that acts on columns. 
	''' Can optionally contain the SQL keywords ASC or DESC. The variable will be inserted into the SQL statement.</param>
	''' <param name="scConnection">An opened SQLConnection</param>
	''' <param name="stTransaction">A SqlTransaction within which the command will execute</param>
	''' <param name="aspParams">A params list of SqlParameters with names and values to use for the criteria. 
	''' Note! All parameters names must begin with @ and match the corresponding column name in the table for the SQL statement to work.
	''' Parameters of type String will be added with an SQL LIKE, so the % wildcard can be used.</param>
	''' <remarks>This function is used when the parameter list is dynamic as we cannot use named parameters then.
	''' Note! Multiline strings can not be passed in this method.</remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim lsCriterias As New List(Of String)

			strSQL = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemCost], [OrderItemStatusCode], [OrderItemReady], [OrderItemIsProduced], [OrdersDetailMinBBD], [OrdersDetailMaxBBD], [OrdersDetailBatchNo], [OrdersDetailLock], [OrdersDetailLockDate], [OrdersDetailLockMachine], [OrdersDetailLevelUpdated], [OrdersDetailCartonCount], [OrdersDetailCartonPicked], [OrdersDetailOnlineLineID] FROM [OrdersDetails]"

			For Each spCurrent As SqlParameter In aspParams

				' Check so that params are of correct syntax - an exception is rasied if not  
				If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

				' Add the criterias (if any)
				If TypeOf spCurrent.Value Is String Then
					lsCriterias.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					lsCriterias.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If

			Next

			If lsCriterias.Count > 0 Then strSQL &= " WHERE " & Join(lsCriterias.ToArray(), " AND ")

			If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					daAdapter.Fill(dsDataSet, "OrdersDetails")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exp.Message, exp)
		End Try

	End Sub 'FillLikeSort

	''' <summary>
	''' Deletes a row in the table OrdersDetails based on the given parameters
	''' </summary>
	''' <param name="scConnection">An opened SQLConnection</param>
	''' <param name="intOrderID">Integer value for the column OrderID to delete on</param>
	''' <param name="intProductID">Integer value for the column ProductID to delete on</param>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
		 ByVal intOrderID As Integer, ByVal intProductID As Integer)
		Try
			Dim strSQL As String

			strSQL = "DELETE FROM [OrdersDetails] WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

			Using cmCommand As New SqlCommand(strSQL, scConnection)
				cmCommand.CommandTimeout = 15
				cmCommand.Parameters.AddWithValue("@OrderID", intOrderID)
				cmCommand.Parameters.AddWithValue("@ProductID", intProductID)
				cmCommand.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersDetails.Delete: Error deleting data from table ""OrdersDetails"": " & exp.Message, exp)
		End Try
	End Sub 'Delete


	''' <summary>
	''' Deletes rows in the table OrdersDetails based on the given parameters
	''' </summary>
	''' <param name="scConnection">An opened SQLConnection</param>
	''' <param name="aspParams">A params list of SqlParameters with names and values to use for the criteria. 
	''' Note! All parameters names must begin with @ and match the corresponding column name in the table for the SQL statement to work.</param>
	''' <remarks>This function is used when the parameter list is dynamic as we cannot use named parameters then.
	''' Note! Multiline strings can not be passed in this method.</remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim lsCriterias As New List(Of String)

			strSQL = "DELETE FROM [OrdersDetails]"

			For Each spCurrent As SqlParameter In aspParams

				' Check so that params are of correct syntax - an exception is rasied if not  
				If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

				' Add the criterias (if any)
				lsCriterias.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next

			If lsCriterias.Count > 0 Then strSQL &= " WHERE " & Join(lsCriterias.ToArray(), " AND ")

			Using cmCommand As New SqlCommand(strSQL, scConnection)
				cmCommand.CommandTimeout = 15
				cmCommand.Parameters.AddRange(aspParams)
				cmCommand.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersDetails.Delete: Error deleting data from table ""OrdersDetails"": " & exp.Message, exp)
		End Try

	End Sub 'Delete


	''' <summary>
	''' Deletes a row in the table OrdersDetails based on the given parameters within an existing transaction.
	''' </summary>
	''' <param name="scConnection">
	''' An opened SQLConnection . 
	''' </param>
	''' <param name="stTransaction">
	''' A SqlTransaction within which the command will execute.
	''' </param>
	''' <param name="intOrderID">Integer value for the column OrderID to delete on</param>
	''' <param name="intProductID">Integer value for the column ProductID to delete on</param>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		 ByVal intOrderID As Integer, ByVal intProductID As Integer)
		Try
			Dim strSQL As String

			strSQL = "DELETE FROM [OrdersDetails] WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

			Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15
				cmCommand.Parameters.AddWithValue("@OrderID", intOrderID)
				cmCommand.Parameters.AddWithValue("@ProductID", intProductID)
				cmCommand.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersDetails.Delete: Error deleting data from table ""OrdersDetails"": " & exp.Message, exp)
		End Try

	End Sub 'Delete

	''' <summary>
	''' Deletes rows in the table OrdersDetails based on the given parameters within an existing transaction.
	''' </summary>
	''' <param name="scConnection">
	''' An opened SQLConnection. 
	''' </param>
	''' <param name="stTransaction">
	''' A SqlTransaction within which the command will execute.
	''' </param>
	''' <param name="aspParams">A params list of SqlParameters with names and values to use for the criteria. 
	''' Note! All parameters names must begin with @ and match the corresponding column name in the table for the SQL statement to work.</param>
	''' <remarks>This function is used when the parameter list is dynamic as we cannot use named parameters then. 
	''' Note! Multiline strings can not be passed in this method.</remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim lsCriterias As New List(Of String)

			strSQL = "DELETE FROM [OrdersDetails]"

			For Each spCurrent As SqlParameter In aspParams

				' Check so that params are of correct syntax - an exception is rasied if not  
				If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

				' Add the criterias (if any)
				lsCriterias.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next

			If lsCriterias.Count > 0 Then strSQL &= " WHERE " & Join(lsCriterias.ToArray(), " AND ")

			Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15
				cmCommand.Parameters.AddRange(aspParams)
				cmCommand.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersDetails.Delete: Error deleting data from table ""OrdersDetails"": " & exp.Message, exp)
		End Try

	End Sub 'Delete

End Class 'clsRalbetoDbOrdersDetails
