' Reads rows of the PRODUCT table into a DataSet table named PRODUCT through SqlDataAdapter. The
' overloads differ only in how the WHERE and ORDER BY parts are built and whether the command
' joins a transaction. FillLike and FillLikeSort turn each SqlParameter into a column filter,
' using LIKE for string values and = for others, and the last Fill overload does the same with =
' only. Other overloads select one product code or the whole table, optionally adding a raw ORDER
' BY. The methods share no state: each builds its SQL, runs one command with a 15 second timeout,
' disposes it, and rethrows failures as ApplicationException, except ThreadAbortException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT


	''' <summary>
	''' Fill a LIKE DataSet based in Nothing data in the table PRODUCT.
	''' </summary>
	''' <param name="dsDataSet">The DataSet</param>
	''' <param name="scConnection">SqlConnection object</param>
	''' <param name="aspParams">Criterias</param>
	''' <exception cref="ApplicationException">If error occured during reading table from database</exception>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

		' The parameter name check below also runs inside this Try, so its own error reaches the
		' caller wrapped a second time by the general Catch at the end.
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			' Holds one condition per parameter. It stays empty when no criteria are passed, which
			' leaves the query without a WHERE clause so that every row of PRODUCT is returned.
			Dim strWhereParams As New List(Of String)

			' The column list is spelled out again in each method of this file, so a column added
			' to PRODUCT must be added to each list separately. When the adapter has to create the
			' PRODUCT DataTable, its columns come from this list.
			strSql = "SELECT [fldProductCode], " & _
				"[fldProductEANBarcode], " & _
				"[fldProductGeneralStatement], " & _
				"[fldProductDescription], " & _
				"[fldProductFixWeight], " & _
				"[fldProductMinWeight], " & _
				"[fldProductMaxWeight], " & _
				"[fldProductMSAGrade], " & _
				"[fldProductHungStyle], " & _
				"[fldMSAGrillGradeID], " & _
				"[fldMSACornGradeID], " & _
				"[fldMSARoastGradeID], " & _
				"[fldMSAStirFryGradeID], " & _
				"[fldMSASlowCookGradeID], " & _
				"[fldMSAThinSliceGradeID], " & _
				"[fldProductActive], " & _
				"[fldProductEnterPieces], " & _
				"[fldProductPrice], " & _
				"[fldProductUseExpiry], " & _
				"[fldProductTareWeight], " & _
				"[fldProductTypeID], " & _
				"[fldProductTax], " & _
				"[fldProductWeightBase], " & _
				"[fldSpecieCode], " & _
				"[fldProductPackage], " & _
				"[fldProductGrade], " & _
				"[fldProductAccountingCode], " & _
				"[fldProductMinLevel], " & _
				"[fldProductValue], " & _
				"[fldProductLevel], " & _
				"[fldProductPieces], " & _
				"[fldProductLevelWeight], " & _
				"[fldProductMaxLevel2], " & _
				"[fldProductLastWarning], " & _
				"[fldProductTriger], " & _
				"[fldProductLastPrint], " & _
				"[fldProductLevelDays2], " & _
				"[fldProductLevelDays], " & _
				"[fldProductMaxLevel], " & _
				"[fldProductMinLevel2], " & _
				"[fldProductCounter], " & _
				"[fldProductShelfSize], " & _
				"[fldProductPicked], " & _
				"[fldProductLocationID], " & _
				"[fldProductCustCode], " & _
				"[fldProductNonInventory], " & _
				"[fldProductPackets], " & _
				"[fldProductPacked], " & _
				"[fldProductNutritionAllergens], " & _
				"[fldProductNutritionIngredients], " & _
				"[fldProductNutritionPotassium], " & _
				"[fldProductNutritionSodium], " & _
				"[fldProductNutritionSugars], " & _
				"[fldProductNutritionCarbTotal], " & _
				"[fldProductNutritionFat], " & _
				"[fldProductNutritionProtein], " & _
				"[fldProductNutritionEnergy], " & _
				"[fldProductNutritionSize], " & _
				"[fldProductNutritionServes], " & _
				"[fldProductCategoryID], " & _
				"[fldProductNutritionFatTotal], " & _
				"[fldProductPackedWeight], " & _
				"[fldPriceRetailCost], " & _
				"[fldPriceRetailPrice1], " & _
				"[fldPriceRetailPrice2], " & _
				"[fldPriceRetailPrice3], " & _
				"[fldPriceRetailPrice4], " & _
				"[fldPriceRetailPrice5], " & _
				"[fldPriceRetailPrice6], " & _
				"[fldProductRetailReadyDescription], " & _
				"[fldProductRetailReadyPackage], " & _
				"[fldProductPickedTarget], " & _
				"[fldProductPickedTargetWeight], " & _
				"[fldProductRetailReadyFixWeight], " & _
				"[fldProductPiecesDependent], " & _
				"[fldPriceRetailPrice7], " & _
				"[fldPriceRetailPrice8], " & _
				"[fldPriceRetailPrice9], " & _
				"[fldPriceRetailPrice10], " & _
				"[fldProductHideReplenishment], " & _
				"[fldProductWarningDays], " & _
				"[fldProductFrozen], " & _
				"[fldProductExport], " & _
				"[fldMSAYakinikuGradeID], " & _
				"[fldMSAShabuShabuGradeID], " & _
				"[ProductIsSynch], " & _
				"[ProductLabel] " & _
				"FROM [PRODUCT]"

			' A ParamArray called with no arguments gives an empty array, so the loop does
			' nothing. Passing Nothing explicitly instead fails here and surfaces as the wrapped
			' ApplicationException.
			For Each spParam In aspParams
				' The column name is taken from the parameter name, so each parameter must be
				' named '@' followed by the exact PRODUCT column, for example @fldProductCode.
				If Not spParam.ParameterName.StartsWith("@") Then
					' This throw is caught by the general Catch below, so the caller sees an
					' ApplicationException whose InnerException carries this message.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' The choice depends on the runtime type of Value, not on SqlDbType. A String
				' value gives LIKE, and anything else, including Nothing or DBNull, gives =. A
				' LIKE value matches exactly unless the caller puts wildcards such as % into it.
				If TypeOf spParam.Value Is String Then
					' Trim strips every leading and trailing '@'. For example,
					' @fldProductDescription with value '%beef%' yields [fldProductDescription]
					' LIKE @fldProductDescription, and the value travels as a parameter rather
					' than inside the SQL text.
					strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Numbers, booleans and dates compare by equality. For example,
					' @fldProductActive set to True yields [fldProductActive] = @fldProductActive.
					strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If strWhereParams.Count > 0 Then
				' All conditions must hold. With the two parameters above, the query ends with
				' WHERE [fldProductDescription] LIKE @fldProductDescription AND [fldProductActive]
				' = @fldProductActive.
				strSql &= " WHERE " & Join(strWhereParams.ToArray, " AND ")
			End If

			' The connection is not opened here. SqlDataAdapter.Fill opens a closed connection and
			' closes it again afterwards, and it leaves an already open one open. No transaction
			' is assigned, so SqlClient rejects this command if the connection has a pending local
			' transaction.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
				' The timeout is fifteen seconds instead of the SqlClient default of 30. A slower
				' query raises a timeout SqlException, which is wrapped like any other error.
				cmdToExecute.CommandTimeout = 15
				' The caller's SqlParameter objects are attached to this command. ADO.NET lets a
				' parameter belong to only one collection, so reusing these same instances in
				' another command throws ArgumentException.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToUse As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					' Rows are added to the DataTable PRODUCT, which is created when it is absent.
					' If that table already exists without a primary key, a second call appends
					' the rows again instead of replacing them.
					adpToUse.Fill(dsDataSet, "PRODUCT")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' The abort is rethrown unchanged so that it is not disguised as a data error by the
			' wrapper below.
			Throw
		Catch ex As Exception
			' Every failure, from SQL errors to the '@' check, becomes an ApplicationException
			' with the original as InnerException. The message prefix reads Fill in every method
			' of this file, so the stack trace, not the message, shows which method failed.
			Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fill a LIKE DataSet based in Nothing data in the table PRODUCT with a Custom Order
	''' </summary>
	''' <param name="dsDataSet">The DataSet</param>
	''' <param name="strOrderBy">Custom Order. If Nothing use Default Order.</param>
	''' <param name="scConnection">SqlConnection object</param>
	''' <param name="aspParams">Criterias</param>
	''' <exception cref="ApplicationException">If error occured during reading table from database</exception>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

		' The flow is the same as FillLike, with the sort text added after the WHERE clause.
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim strWhereParams As New List(Of String)

			' This column list is repeated from FillLike, so keep the two in step when PRODUCT
			' changes.
			strSql = "SELECT [fldProductCode], " & _
				"[fldProductEANBarcode], " & _
				"[fldProductGeneralStatement], " & _
				"[fldProductDescription], " & _
				"[fldProductFixWeight], " & _
				"[fldProductMinWeight], " & _
				"[fldProductMaxWeight], " & _
				"[fldProductMSAGrade], " & _
				"[fldProductHungStyle], " & _
				"[fldMSAGrillGradeID], " & _
				"[fldMSACornGradeID], " & _
				"[fldMSARoastGradeID], " & _
				"[fldMSAStirFryGradeID], " & _
				"[fldMSASlowCookGradeID], " & _
				"[fldMSAThinSliceGradeID], " & _
				"[fldProductActive], " & _
				"[fldProductEnterPieces], " & _
				"[fldProductPrice], " & _
				"[fldProductUseExpiry], " & _
				"[fldProductTareWeight], " & _
				"[fldProductTypeID], " & _
				"[fldProductTax], " & _
				"[fldProductWeightBase], " & _
				"[fldSpecieCode], " & _
				"[fldProductPackage], " & _
				"[fldProductGrade], " & _
				"[fldProductAccountingCode], " & _
				"[fldProductMinLevel], " & _
				"[fldProductValue], " & _
				"[fldProductLevel], " & _
				"[fldProductPieces], " & _
				"[fldProductLevelWeight], " & _
				"[fldProductMaxLevel2], " & _
				"[fldProductLastWarning], " & _
				"[fldProductTriger], " & _
				"[fldProductLastPrint], " & _
				"[fldProductLevelDays2], " & _
				"[fldProductLevelDays], " & _
				"[fldProductMaxLevel], " & _
				"[fldProductMinLevel2], " & _
				"[fldProductCounter], " & _
				"[fldProductShelfSize], " & _
				"[fldProductPicked], " & _
				"[fldProductLocationID], " & _
				"[fldProductCustCode], " & _
				"[fldProductNonInventory], " & _
				"[fldProductPackets], " & _
				"[fldProductPacked], " & _
				"[fldProductNutritionAllergens], " & _
				"[fldProductNutritionIngredients], " & _
				"[fldProductNutritionPotassium], " & _
				"[fldProductNutritionSodium], " & _
				"[fldProductNutritionSugars], " & _
				"[fldProductNutritionCarbTotal], " & _
				"[fldProductNutritionFat], " & _
				"[fldProductNutritionProtein], " & _
				"[fldProductNutritionEnergy], " & _
				"[fldProductNutritionSize], " & _
				"[fldProductNutritionServes], " & _
				"[fldProductCategoryID], " & _
				"[fldProductNutritionFatTotal], " & _
				"[fldProductPackedWeight], " & _
				"[fldPriceRetailCost], " & _
				"[fldPriceRetailPrice1], " & _
				"[fldPriceRetailPrice2], " & _
				"[fldPriceRetailPrice3], " & _
				"[fldPriceRetailPrice4], " & _
				"[fldPriceRetailPrice5], " & _
				"[fldPriceRetailPrice6], " & _
				"[fldProductRetailReadyDescription], " & _
				"[fldProductRetailReadyPackage], " & _
				"[fldProductPickedTarget], " & _
				"[fldProductPickedTargetWeight], " & _
				"[fldProductRetailReadyFixWeight], " & _
				"[fldProductPiecesDependent], " & _
				"[fldPriceRetailPrice7], " & _
				"[fldPriceRetailPrice8], " & _
				"[fldPriceRetailPrice9], " & _
				"[fldPriceRetailPrice10], " & _
				"[fldProductHideReplenishment], " & _
				"[fldProductWarningDays], " & _
				"[fldProductFrozen], " & _
				"[fldProductExport], " & _
				"[fldMSAYakinikuGradeID], " & _
				"[fldMSAShabuShabuGradeID], " & _
				"[ProductIsSynch], " & _
				"[ProductLabel] " & _
				"FROM [PRODUCT]"

			' Each parameter must be named '@' plus a PRODUCT column. The name check and the LIKE
			' or = choice work as in FillLike.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Because String values use LIKE, a text key such as fldProductCode is matched as
				' a pattern here, so it needs either the exact text or explicit wildcards.
				If TypeOf spParam.Value Is String Then
					strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If strWhereParams.Count > 0 Then
				' The conditions are ANDed. The WHERE text has to be in place before the ORDER BY
				' is appended in the next step, because SQL requires that order.
				strSql &= " WHERE " & Join(strWhereParams.ToArray, " AND ")
			End If

			' Nothing or an empty string leaves the query unsorted, so rows come back in whatever
			' order the server returns them. Any other text is appended verbatim as SQL, not as a
			' parameter, so it must be a valid sort list over PRODUCT columns, for example
			' [fldProductDescription] DESC.
			If Not String.IsNullOrEmpty(strOrderBy) Then
				' With strOrderBy set to "[fldProductCode]", the finished statement ends with the
				' WHERE clause followed by " ORDER BY [fldProductCode]".
				If Not String.IsNullOrEmpty(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy
			End If

			' The command runs without a transaction on the given connection, and Fill opens and
			' closes that connection if it was closed.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 15
				' Parameters are bound by the names written into the WHERE text, so every '@' name
				' must match its parameter exactly.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToUse As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					' The ORDER BY only decides the sequence in which rows are added to the
					' PRODUCT DataTable. Existing rows in that table keep their positions.
					adpToUse.Fill(dsDataSet, "PRODUCT")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort passes through without being wrapped.
			Throw
		Catch ex As Exception
			' Other errors are wrapped, with the original kept as InnerException.
			Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the dsDataSet DataSet with the table PRODUCT data
	''' </summary>
	''' <param name="dsDataSet">The DataSet to fill</param>
	''' <param name="scConnection">The connection to use</param>
	''' <param name="strfldProductCode">The product code to read</param>
	Friend Shared Sub Fill(dsDataSet As DataSet, _
						   scConnection As SqlConnection, _
						   strfldProductCode As String)

		Try
			' The filter compares fldProductCode with = against a parameter, so no wildcard
			' matching takes place. Every row with exactly that code is read.
			Dim strSql As String = "SELECT [fldProductCode], " & _
							"[fldProductEANBarcode], " & _
							"[fldProductGeneralStatement], " & _
							"[fldProductDescription], " & _
							"[fldProductFixWeight], " & _
							"[fldProductMinWeight], " & _
							"[fldProductMaxWeight], " & _
							"[fldProductMSAGrade], " & _
							"[fldProductHungStyle], " & _
							"[fldMSAGrillGradeID], " & _
							"[fldMSACornGradeID], " & _
							"[fldMSARoastGradeID], " & _
							"[fldMSAStirFryGradeID], " & _
							"[fldMSASlowCookGradeID], " & _
							"[fldMSAThinSliceGradeID], " & _
							"[fldProductActive], " & _
							"[fldProductEnterPieces], " & _
							"[fldProductPrice], " & _
							"[fldProductUseExpiry], " & _
							"[fldProductTareWeight], " & _
							"[fldProductTypeID], " & _
							"[fldProductTax], " & _
							"[fldProductWeightBase], " & _
							"[fldSpecieCode], " & _
							"[fldProductPackage], " & _
							"[fldProductGrade], " & _
							"[fldProductAccountingCode], " & _
							"[fldProductMinLevel], " & _
							"[fldProductValue], " & _
							"[fldProductLevel], " & _
							"[fldProductPieces], " & _
							"[fldProductLevelWeight], " & _
							"[fldProductMaxLevel2], " & _
							"[fldProductLastWarning], " & _
							"[fldProductTriger], " & _
							"[fldProductLastPrint], " & _
							"[fldProductLevelDays2], " & _
							"[fldProductLevelDays], " & _
							"[fldProductMaxLevel], " & _
							"[fldProductMinLevel2], " & _
							"[fldProductCounter], " & _
							"[fldProductShelfSize], " & _
							"[fldProductPicked], " & _
							"[fldProductLocationID], " & _
							"[fldProductCustCode], " & _
							"[fldProductNonInventory], " & _
							"[fldProductPackets], " & _
							"[fldProductPacked], " & _
							"[fldProductNutritionAllergens], " & _
							"[fldProductNutritionIngredients], " & _
							"[fldProductNutritionPotassium], " & _
							"[fldProductNutritionSodium], " & _
							"[fldProductNutritionSugars], " & _
							"[fldProductNutritionCarbTotal], " & _
							"[fldProductNutritionFat], " & _
							"[fldProductNutritionProtein], " & _
							"[fldProductNutritionEnergy], " & _
							"[fldProductNutritionSize], " & _
							"[fldProductNutritionServes], " & _
							"[fldProductCategoryID], " & _
							"[fldProductNutritionFatTotal], " & _
							"[fldProductPackedWeight], " & _
							"[fldPriceRetailCost], " & _
							"[fldPriceRetailPrice1], " & _
							"[fldPriceRetailPrice2], " & _
							"[fldPriceRetailPrice3], " & _
							"[fldPriceRetailPrice4], " & _
							"[fldPriceRetailPrice5], " & _
							"[fldPriceRetailPrice6], " & _
							"[fldProductRetailReadyDescription], " & _
							"[fldProductRetailReadyPackage], " & _
							"[fldProductPickedTarget], " & _
							"[fldProductPickedTargetWeight], " & _
							"[fldProductRetailReadyFixWeight], " & _
							"[fldProductPiecesDependent], " & _
							"[fldPriceRetailPrice7], " & _
							"[fldPriceRetailPrice8], " & _
							"[fldPriceRetailPrice9], " & _
							"[fldPriceRetailPrice10], " & _
							"[fldProductHideReplenishment], " & _
							"[fldProductWarningDays], " & _
							"[fldProductFrozen], " & _
							"[fldProductExport], " & _
							"[fldMSAYakinikuGradeID], " & _
							"[fldMSAShabuShabuGradeID], " & _
							"[ProductIsSynch], " & _
							"[ProductLabel] " & _
							"FROM [PRODUCT] " & _
							"WHERE [fldProductCode] = @fldProductCode"

			' No transaction is set, so the connection must not have a pending local transaction
			' when this runs.
			Using cmd As SqlCommand = New SqlCommand(strSql, scConnection)
				cmd.CommandTimeout = 15
				' AddWithValue infers the SQL type from the .NET value, which is NVarChar for a
				' String. If strfldProductCode is Nothing, the parameter carries no value and
				' SqlClient reports it as not supplied, and that error arrives wrapped in
				' ApplicationException.
				cmd.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				Using dad As SqlDataAdapter = New SqlDataAdapter(cmd)
					' An unknown code adds no rows and raises no error, so callers must check the
					' row count themselves.
					dad.Fill(dsDataSet, "PRODUCT")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown as it is.
			Throw
		Catch ex As Exception
			' Any other failure is wrapped, with the original exception as InnerException.
			Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Fills the dsDataSet DataSet with the table PRODUCT data
	''' </summary>
	''' <param name="dsDataSet">The DataSet to fill</param>
	''' <param name="strOrderBy">Custom order</param>
	''' <param name="scConnection">The connection to use</param>
	''' <param name="strfldProductCode">The product code to read</param>
	Friend Shared Sub FillSort(dsDataSet As DataSet, _
								strOrderBy As String, _
								scConnection As SqlConnection, _
								strfldProductCode As String)

		Try
			' The code filter is the same as in Fill. The If expression appends " ORDER BY " plus
			' strOrderBy only when that text is neither Nothing nor empty, and the text is
			' inserted verbatim as SQL.
			Dim strSql As String = "SELECT [fldProductCode], " & _
							"[fldProductEANBarcode], " & _
							"[fldProductGeneralStatement], " & _
							"[fldProductDescription], " & _
							"[fldProductFixWeight], " & _
							"[fldProductMinWeight], " & _
							"[fldProductMaxWeight], " & _
							"[fldProductMSAGrade], " & _
							"[fldProductHungStyle], " & _
							"[fldMSAGrillGradeID], " & _
							"[fldMSACornGradeID], " & _
							"[fldMSARoastGradeID], " & _
							"[fldMSAStirFryGradeID], " & _
							"[fldMSASlowCookGradeID], " & _
							"[fldMSAThinSliceGradeID], " & _
							"[fldProductActive], " & _
							"[fldProductEnterPieces], " & _
							"[fldProductPrice], " & _
							"[fldProductUseExpiry], " & _
							"[fldProductTareWeight], " & _
							"[fldProductTypeID], " & _
							"[fldProductTax], " & _
							"[fldProductWeightBase], " & _
							"[fldSpecieCode], " & _
							"[fldProductPackage], " & _
							"[fldProductGrade], " & _
							"[fldProductAccountingCode], " & _
							"[fldProductMinLevel], " & _
							"[fldProductValue], " & _
							"[fldProductLevel], " & _
							"[fldProductPieces], " & _
							"[fldProductLevelWeight], " & _
							"[fldProductMaxLevel2], " & _
							"[fldProductLastWarning], " & _
							"[fldProductTriger], " & _
							"[fldProductLastPrint], " & _
							"[fldProductLevelDays2], " & _
							"[fldProductLevelDays], " & _
							"[fldProductMaxLevel], " & _
							"[fldProductMinLevel2], " & _
							"[fldProductCounter], " & _
							"[fldProductShelfSize], " & _
							"[fldProductPicked], " & _
							"[fldProductLocationID], " & _
							"[fldProductCustCode], " & _
							"[fldProductNonInventory], " & _
							"[fldProductPackets], " & _
							"[fldProductPacked], " & _
							"[fldProductNutritionAllergens], " & _
							"[fldProductNutritionIngredients], " & _
							"[fldProductNutritionPotassium], " & _
							"[fldProductNutritionSodium], " & _
							"[fldProductNutritionSugars], " & _
							"[fldProductNutritionCarbTotal], " & _
							"[fldProductNutritionFat], " & _
							"[fldProductNutritionProtein], " & _
							"[fldProductNutritionEnergy], " & _
							"[fldProductNutritionSize], " & _
							"[fldProductNutritionServes], " & _
							"[fldProductCategoryID], " & _
							"[fldProductNutritionFatTotal], " & _
							"[fldProductPackedWeight], " & _
							"[fldPriceRetailCost], " & _
							"[fldPriceRetailPrice1], " & _
							"[fldPriceRetailPrice2], " & _
							"[fldPriceRetailPrice3], " & _
							"[fldPriceRetailPrice4], " & _
							"[fldPriceRetailPrice5], " & _
							"[fldPriceRetailPrice6], " & _
							"[fldProductRetailReadyDescription], " & _
							"[fldProductRetailReadyPackage], " & _
							"[fldProductPickedTarget], " & _
							"[fldProductPickedTargetWeight], " & _
							"[fldProductRetailReadyFixWeight], " & _
							"[fldProductPiecesDependent], " & _
							"[fldPriceRetailPrice7], " & _
							"[fldPriceRetailPrice8], " & _
							"[fldPriceRetailPrice9], " & _
							"[fldPriceRetailPrice10], " & _
							"[fldProductHideReplenishment], " & _
							"[fldProductWarningDays], " & _
							"[fldProductFrozen], " & _
							"[fldProductExport], " & _
							"[fldMSAYakinikuGradeID], " & _
							"[fldMSAShabuShabuGradeID], " & _
							"[ProductIsSynch], " & _
							"[ProductLabel] " & _
							"FROM [PRODUCT] " & _
							"WHERE [fldProductCode] = @fldProductCode" & _
							If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

			' The command runs outside any transaction, with the same connection handling as Fill
			' by code.
			Using cmd As SqlCommand = New SqlCommand(strSql, scConnection)
				cmd.CommandTimeout = 15
				' Only the product code is sent as a parameter. The sort text is already part of
				' the command string.
				cmd.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				Using dad As SqlDataAdapter = New SqlDataAdapter(cmd)
					' Matching rows, in the requested order, are added to the PRODUCT DataTable.
					dad.Fill(dsDataSet, "PRODUCT")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged.
			Throw
		Catch ex As Exception
			' Other errors are wrapped in ApplicationException, with the original exception kept.
			Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Fills the dsDataSet DataSet with the table PRODUCT data
	''' </summary>
	''' <param name="dsDataSet">The DataSet to fill</param>
	''' <param name="scConnection">The connection to use</param>
	''' <param name="stTransaction">The transaction to use</param>
	Friend Shared Sub Fill(dsDataSet As DataSet, _
						   scConnection As SqlConnection, _
						   stTransaction As SqlTransaction)

		Try
			' There is no WHERE clause here, so every row of PRODUCT is loaded into the DataSet.
			Dim strSql As String = "SELECT [fldProductCode], " & _
							"[fldProductEANBarcode], " & _
							"[fldProductGeneralStatement], " & _
							"[fldProductDescription], " & _
							"[fldProductFixWeight], " & _
							"[fldProductMinWeight], " & _
							"[fldProductMaxWeight], " & _
							"[fldProductMSAGrade], " & _
							"[fldProductHungStyle], " & _
							"[fldMSAGrillGradeID], " & _
							"[fldMSACornGradeID], " & _
							"[fldMSARoastGradeID], " & _
							"[fldMSAStirFryGradeID], " & _
							"[fldMSASlowCookGradeID], " & _
							"[fldMSAThinSliceGradeID], " & _
							"[fldProductActive], " & _
							"[fldProductEnterPieces], " & _
							"[fldProductPrice], " & _
							"[fldProductUseExpiry], " & _
							"[fldProductTareWeight], " & _
							"[fldProductTypeID], " & _
							"[fldProductTax], " & _
							"[fldProductWeightBase], " & _
							"[fldSpecieCode], " & _
							"[fldProductPackage], " & _
							"[fldProductGrade], " & _
							"[fldProductAccountingCode], " & _
							"[fldProductMinLevel], " & _
							"[fldProductValue], " & _
							"[fldProductLevel], " & _
							"[fldProductPieces], " & _
							"[fldProductLevelWeight], " & _
							"[fldProductMaxLevel2], " & _
							"[fldProductLastWarning], " & _
							"[fldProductTriger], " & _
							"[fldProductLastPrint], " & _
							"[fldProductLevelDays2], " & _
							"[fldProductLevelDays], " & _
							"[fldProductMaxLevel], " & _
							"[fldProductMinLevel2], " & _
							"[fldProductCounter], " & _
							"[fldProductShelfSize], " & _
							"[fldProductPicked], " & _
							"[fldProductLocationID], " & _
							"[fldProductCustCode], " & _
							"[fldProductNonInventory], " & _
							"[fldProductPackets], " & _
							"[fldProductPacked], " & _
							"[fldProductNutritionAllergens], " & _
							"[fldProductNutritionIngredients], " & _
							"[fldProductNutritionPotassium], " & _
							"[fldProductNutritionSodium], " & _
							"[fldProductNutritionSugars], " & _
							"[fldProductNutritionCarbTotal], " & _
							"[fldProductNutritionFat], " & _
							"[fldProductNutritionProtein], " & _
							"[fldProductNutritionEnergy], " & _
							"[fldProductNutritionSize], " & _
							"[fldProductNutritionServes], " & _
							"[fldProductCategoryID], " & _
							"[fldProductNutritionFatTotal], " & _
							"[fldProductPackedWeight], " & _
							"[fldPriceRetailCost], " & _
							"[fldPriceRetailPrice1], " & _
							"[fldPriceRetailPrice2], " & _
							"[fldPriceRetailPrice3], " & _
							"[fldPriceRetailPrice4], " & _
							"[fldPriceRetailPrice5], " & _
							"[fldPriceRetailPrice6], " & _
							"[fldProductRetailReadyDescription], " & _
							"[fldProductRetailReadyPackage], " & _
							"[fldProductPickedTarget], " & _
							"[fldProductPickedTargetWeight], " & _
							"[fldProductRetailReadyFixWeight], " & _
							"[fldProductPiecesDependent], " & _
							"[fldPriceRetailPrice7], " & _
							"[fldPriceRetailPrice8], " & _
							"[fldPriceRetailPrice9], " & _
							"[fldPriceRetailPrice10], " & _
							"[fldProductHideReplenishment], " & _
							"[fldProductWarningDays], " & _
							"[fldProductFrozen], " & _
							"[fldProductExport], " & _
							"[fldMSAYakinikuGradeID], " & _
							"[fldMSAShabuShabuGradeID], " & _
							"[ProductIsSynch], " & _
							"[ProductLabel] " & _
							"FROM [PRODUCT]"

			' Passing stTransaction makes this read part of the caller's unit of work. The
			' connection must already be open and own that transaction, otherwise SqlCommand
			' throws and the error is wrapped below.
			Using cmd As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmd.CommandTimeout = 15
				Using dad As SqlDataAdapter = New SqlDataAdapter(cmd)
					' Because the connection is already open, Fill leaves it open so the caller
					' can still commit or roll back.
					dad.Fill(dsDataSet, "PRODUCT")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown without wrapping.
			Throw
		Catch ex As Exception
			' The caller remains responsible for rolling back the transaction after this
			' exception.
			Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Fills the dsDataSet DataSet with the table PRODUCT data
	''' </summary>
	''' <param name="dsDataSet">The DataSet to fill</param>
	''' <param name="strOrderBy">Custom order</param>
	''' <param name="scConnection">The connection to use</param>
	''' <param name="stTransaction">The transaction to use</param>
	Friend Shared Sub FillSort(dsDataSet As DataSet, _
								strOrderBy As String, _
								scConnection As SqlConnection, _
								stTransaction As SqlTransaction)

		Try
			' This is a whole-table read with optional ordering. The If supplies " ORDER BY " with
			' its own leading space, because the text "FROM [PRODUCT]" ends without one.
			Dim strSql As String = "SELECT [fldProductCode], " & _
							"[fldProductEANBarcode], " & _
							"[fldProductGeneralStatement], " & _
							"[fldProductDescription], " & _
							"[fldProductFixWeight], " & _
							"[fldProductMinWeight], " & _
							"[fldProductMaxWeight], " & _
							"[fldProductMSAGrade], " & _
							"[fldProductHungStyle], " & _
							"[fldMSAGrillGradeID], " & _
							"[fldMSACornGradeID], " & _
							"[fldMSARoastGradeID], " & _
							"[fldMSAStirFryGradeID], " & _
							"[fldMSASlowCookGradeID], " & _
							"[fldMSAThinSliceGradeID], " & _
							"[fldProductActive], " & _
							"[fldProductEnterPieces], " & _
							"[fldProductPrice], " & _
							"[fldProductUseExpiry], " & _
							"[fldProductTareWeight], " & _
							"[fldProductTypeID], " & _
							"[fldProductTax], " & _
							"[fldProductWeightBase], " & _
							"[fldSpecieCode], " & _
							"[fldProductPackage], " & _
							"[fldProductGrade], " & _
							"[fldProductAccountingCode], " & _
							"[fldProductMinLevel], " & _
							"[fldProductValue], " & _
							"[fldProductLevel], " & _
							"[fldProductPieces], " & _
							"[fldProductLevelWeight], " & _
							"[fldProductMaxLevel2], " & _
							"[fldProductLastWarning], " & _
							"[fldProductTriger], " & _
							"[fldProductLastPrint], " & _
							"[fldProductLevelDays2], " & _
							"[fldProductLevelDays], " & _
							"[fldProductMaxLevel], " & _
							"[fldProductMinLevel2], " & _
							"[fldProductCounter], " & _
							"[fldProductShelfSize], " & _
							"[fldProductPicked], " & _
							"[fldProductLocationID], " & _
							"[fldProductCustCode], " & _
							"[fldProductNonInventory], " & _
							"[fldProductPackets], " & _
							"[fldProductPacked], " & _
							"[fldProductNutritionAllergens], " & _
							"[fldProductNutritionIngredients], " & _
							"[fldProductNutritionPotassium], " & _
							"[fldProductNutritionSodium], " & _
							"[fldProductNutritionSugars], " & _
							"[fldProductNutritionCarbTotal], " & _
							"[fldProductNutritionFat], " & _
							"[fldProductNutritionProtein], " & _
							"[fldProductNutritionEnergy], " & _
							"[fldProductNutritionSize], " & _
							"[fldProductNutritionServes], " & _
							"[fldProductCategoryID], " & _
							"[fldProductNutritionFatTotal], " & _
							"[fldProductPackedWeight], " & _
							"[fldPriceRetailCost], " & _
							"[fldPriceRetailPrice1], " & _
							"[fldPriceRetailPrice2], " & _
							"[fldPriceRetailPrice3], " & _
							"[fldPriceRetailPrice4], " & _
							"[fldPriceRetailPrice5], " & _
							"[fldPriceRetailPrice6], " & _
							"[fldProductRetailReadyDescription], " & _
							"[fldProductRetailReadyPackage], " & _
							"[fldProductPickedTarget], " & _
							"[fldProductPickedTargetWeight], " & _
							"[fldProductRetailReadyFixWeight], " & _
							"[fldProductPiecesDependent], " & _
							"[fldPriceRetailPrice7], " & _
							"[fldPriceRetailPrice8], " & _
							"[fldPriceRetailPrice9], " & _
							"[fldPriceRetailPrice10], " & _
							"[fldProductHideReplenishment], " & _
							"[fldProductWarningDays], " & _
							"[fldProductFrozen], " & _
							"[fldProductExport], " & _
							"[fldMSAYakinikuGradeID], " & _
							"[fldMSAShabuShabuGradeID], " & _
							"[ProductIsSynch], " & _
							"[ProductLabel] " & _
							"FROM [PRODUCT]" & _
							If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

			' The same transaction rules apply as in the previous Fill overload: the connection
			' must be open and own stTransaction.
			Using cmd As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmd.CommandTimeout = 15
				Using dad As SqlDataAdapter = New SqlDataAdapter(cmd)
					' All rows go into the PRODUCT DataTable in the requested order, and the
					' connection stays open afterwards.
					dad.Fill(dsDataSet, "PRODUCT")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			' A thread abort passes through unchanged.
			Throw
		Catch ex As Exception
			' Other errors are wrapped, and the transaction is left for the caller to handle.
			Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Fills the dsDataSet DataSet with the table PRODUCT data
	''' </summary>
	''' <param name="dsDataSet">The data set to fill</param>
	''' <param name="scConnection">The connection to use</param>
	''' <param name="stTransaction">The transaction to use</param>
	''' <param name="aspParams">Criterias</param>
	Friend Shared Sub Fill(dsDataSet As DataSet, _
						   scConnection As SqlConnection, _
						   stTransaction As SqlTransaction, _
						   ByVal ParamArray aspParams As SqlParameter())

		' This uses the same criteria mechanism as FillLike, but inside the caller's transaction
		' and always with =, never LIKE.
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			' This list stays empty when no parameters are passed, and the query then reads the
			' whole table.
			Dim strWhereParams As New List(Of String)

			strSql = "SELECT [fldProductCode], " & _
				"[fldProductEANBarcode], " & _
				"[fldProductGeneralStatement], " & _
				"[fldProductDescription], " & _
				"[fldProductFixWeight], " & _
				"[fldProductMinWeight], " & _
				"[fldProductMaxWeight], " & _
				"[fldProductMSAGrade], " & _
				"[fldProductHungStyle], " & _
				"[fldMSAGrillGradeID], " & _
				"[fldMSACornGradeID], " & _
				"[fldMSARoastGradeID], " & _
				"[fldMSAStirFryGradeID], " & _
				"[fldMSASlowCookGradeID], " & _
				"[fldMSAThinSliceGradeID], " & _
				"[fldProductActive], " & _
				"[fldProductEnterPieces], " & _
				"[fldProductPrice], " & _
				"[fldProductUseExpiry], " & _
				"[fldProductTareWeight], " & _
				"[fldProductTypeID], " & _
				"[fldProductTax], " & _
				"[fldProductWeightBase], " & _
				"[fldSpecieCode], " & _
				"[fldProductPackage], " & _
				"[fldProductGrade], " & _
				"[fldProductAccountingCode], " & _
				"[fldProductMinLevel], " & _
				"[fldProductValue], " & _
				"[fldProductLevel], " & _
				"[fldProductPieces], " & _
				"[fldProductLevelWeight], " & _
				"[fldProductMaxLevel2], " & _
				"[fldProductLastWarning], " & _
				"[fldProductTriger], " & _
				"[fldProductLastPrint], " & _
				"[fldProductLevelDays2], " & _
				"[fldProductLevelDays], " & _
				"[fldProductMaxLevel], " & _
				"[fldProductMinLevel2], " & _
				"[fldProductCounter], " & _
				"[fldProductShelfSize], " & _
				"[fldProductPicked], " & _
				"[fldProductLocationID], " & _
				"[fldProductCustCode], " & _
				"[fldProductNonInventory], " & _
				"[fldProductPackets], " & _
				"[fldProductPacked], " & _
				"[fldProductNutritionAllergens], " & _
				"[fldProductNutritionIngredients], " & _
				"[fldProductNutritionPotassium], " & _
				"[fldProductNutritionSodium], " & _
				"[fldProductNutritionSugars], " & _
				"[fldProductNutritionCarbTotal], " & _
				"[fldProductNutritionFat], " & _
				"[fldProductNutritionProtein], " & _
				"[fldProductNutritionEnergy], " & _
				"[fldProductNutritionSize], " & _
				"[fldProductNutritionServes], " & _
				"[fldProductCategoryID], " & _
				"[fldProductNutritionFatTotal], " & _
				"[fldProductPackedWeight], " & _
				"[fldPriceRetailCost], " & _
				"[fldPriceRetailPrice1], " & _
				"[fldPriceRetailPrice2], " & _
				"[fldPriceRetailPrice3], " & _
				"[fldPriceRetailPrice4], " & _
				"[fldPriceRetailPrice5], " & _
				"[fldPriceRetailPrice6], " & _
				"[fldProductRetailReadyDescription], " & _
				"[fldProductRetailReadyPackage], " & _
				"[fldProductPickedTarget], " & _
				"[fldProductPickedTargetWeight], " & _
				"[fldProductRetailReadyFixWeight], " & _
				"[fldProductPiecesDependent], " & _
				"[fldPriceRetailPrice7], " & _
				"[fldPriceRetailPrice8], " & _
				"[fldPriceRetailPrice9], " & _
				"[fldPriceRetailPrice10], " & _
				"[fldProductHideReplenishment], " & _
				"[fldProductWarningDays], " & _
				"[fldProductFrozen], " & _
				"[fldProductExport], " & _
				"[fldMSAYakinikuGradeID], " & _
				"[fldMSAShabuShabuGradeID], " & _
				"[ProductIsSynch], " & _
				"[ProductLabel] " & _
				"FROM [PRODUCT]"

			' As in FillLike, an empty ParamArray skips the loop, while Nothing passed explicitly
			' fails here and is wrapped below.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					' This validation error is caught by the general Catch, so it reaches the
					' caller nested inside a second ApplicationException.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Every parameter becomes an equality test regardless of its type. So
				' @fldProductDescription set to '%beef%' matches only that literal text, unlike in
				' FillLike.
				strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If strWhereParams.Count > 0 Then
				' With no parameters, the query is the same whole-table read as Fill(dsDataSet,
				' scConnection, stTransaction). With @fldProductCode alone, it ends with WHERE
				' [fldProductCode] = @fldProductCode.
				strSql &= " WHERE " & Join(strWhereParams.ToArray, " AND ")
			End If

			' The command joins stTransaction, so the connection must be open and hold that same
			' transaction.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				' These instances now belong to this command's collection, so adding them to any
				' other command throws ArgumentException.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToUse As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					' The rows are added to the PRODUCT DataTable, and the open connection is left
					' open for the caller's transaction.
					adpToUse.Fill(dsDataSet, "PRODUCT")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown without wrapping.
			Throw
		Catch ex As Exception
			' Other failures, including the '@' check, become ApplicationException with the
			' original kept as InnerException.
			Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " & ex.Message, ex)
		End Try

	End Sub

End Class
