' Reads rows of the PRODUCT table into a typed dataset, a typed table or a single typed row, using
' plain ADO.NET commands. Every method builds a SELECT with the same fixed column list. Most
' methods then add a WHERE clause built from caller-supplied SqlParameters, where each parameter's
' name without its '@' is the column to test. Each method runs the query through
' SqlDataAdapter.Fill with a 15-second timeout and wraps any failure in an ApplicationException.
' The GetRecord methods use only a connection; the GetDataRow and GetDataTable methods also run
' inside the caller's transaction. The methods share no state; the caller owns the connection and
' the transaction.
Imports System.Data.SqlClient

Imports TorreRen.Data.Common.Functions.Utils
Imports TorreRen.clsIxrorioDsPRODUCT

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT
    
#Region "Data access methods - generated"

	
#Region "Methods returning clsIxrorioDsPRODUCT - dataset strongly typed"
	#Region "GetRecord methods returning clsIxrorioDsPRODUCT"
		''' <summary>
		''' Select records from table "PRODUCT" into a strongly typed dataset object of class clsIxrorioDsPRODUCT.
		''' </summary>
		''' <param name="scConnection">Supplies an SQL connection object.</param>
		''' <param name="aspParams">An array of SqlParameter objects.</param>
		Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsIxrorioDsPRODUCT
			' Returns a new typed dataset holding every PRODUCT row that matches all the given
			' parameters, or the whole table when none are given. The caller passes one parameter
			' per column to match, named "@" plus the column name, for example New
			' SqlParameter("@fldProductCode", "A100").
			Dim sCmd As String
			Try
				Dim paramSQL As SqlParameter
				Dim sFilters As New List(Of String)
				' The same column list is repeated in every method, so adding or renaming a column
				' means editing each copy. Fill matches these result columns to the typed columns
				' by name, so the names here must agree with the typed dataset.
				sCmd = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
					"[fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], " & _
					"[fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
					"[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], " & _
					"[fldMSAStirFryGradeID], [fldMSASlowCookGradeID], " & _
					"[fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], " & _
					"[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], " & _
					"[fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], " & _
					"[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], " & _
					"[fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], " & _
					"[fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
					"[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], " & _
					"[fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], " & _
					"[fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

				' Each parameter becomes one condition, and the conditions are joined with AND, so
				' a row must satisfy all of them to be returned.
				For Each paramSQL In aspParams
					' This check runs before any SQL is sent. Because it sits inside the Try, the
					' exception thrown here reaches the caller wrapped by the general Catch below,
					' with this message added to the end of the wrapper's text.
					If paramSQL.ParameterName.StartsWith("@") = False Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramSQL.ParameterName)
					End If

					' Trim strips '@' from both ends of the name, so "@fldSpecieCode" yields the
					' condition "[fldSpecieCode] = @fldSpecieCode". Only the name goes into the
					' SQL text and the value is sent as a parameter, so the name must be a real
					' PRODUCT column or the server rejects the query.
					sFilters.Add("[" & paramSQL.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramSQL.ParameterName)
				Next paramSQL

				' For @fldProductActive and @fldSpecieCode the command ends "FROM [PRODUCT] WHERE
				' [fldProductActive] = @fldProductActive AND [fldSpecieCode] = @fldSpecieCode".
				' With an empty parameter array no WHERE is added and every row is read.
				If sFilters.Count > 0 Then
					sCmd &= " WHERE " & Join(sFilters.ToArray, " AND ")
				End If

				' Only the command and the adapter are disposed here; the caller's connection is
				' not. Fill opens the connection if it is closed and closes it again afterward,
				' and it leaves an already open connection open.
				Using scmSQL As New SqlCommand(sCmd, scConnection)
					' The timeout is in seconds. A query that runs longer raises a SqlException,
					' which the Catch below wraps like any other error.
					scmSQL.CommandTimeout = 15
					' The caller's own parameter objects are attached, so their names must match
					' the placeholders written into the WHERE clause above.
					scmSQL.Parameters.AddRange(aspParams)

					Using sdaSQL As New SqlDataAdapter(scmSQL)
						' Assigning to the function name sets the return value before Fill runs.
						' If Fill throws, this dataset is dropped and the wrapped exception
						' propagates instead.
						GetRecord = New clsIxrorioDsPRODUCT
						' Rows go into the dataset table named "PRODUCT". Fill creates that table
						' if the dataset has no table by that name.
						sdaSQL.Fill(GetRecord, "PRODUCT")
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				' Lets a thread abort pass through unchanged, ahead of the general handler that
				' would otherwise wrap it.
				Throw
			Catch Ex As Exception
				' Every other failure, such as a bad parameter name, a SQL error or a timeout,
				' becomes an ApplicationException. It keeps the original exception as
				' InnerException and adds that exception's message to its own text.
				Throw New ApplicationException("clsIxrorioDbPRODUCT.GetRecord: Error retrieving " & _
					"data from table ""PRODUCT"": " & Ex.Message, _
					Ex)
			End Try
		End Function
		''' <summary>
		''' Select records from table "PRODUCT" into a strongly typed dataset object of class clsIxrorioDsPRODUCT.
		''' </summary>
		''' <param name="scConnection">Supplies an SQL connection object.</param>
		''' <param name="aspParams">An array of SqlParameter objects.</param>
		Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsIxrorioDsPRODUCT
			' Works the same way as GetRecord, except that parameters with string values are
			' compared with LIKE instead of =. The caller puts any wildcards in the value: "AB%"
			' on @fldProductCode matches every code that starts with AB, while a value with no
			' wildcards matches much as equality would.
			Dim sCmd As String
			Try
				Dim paramSQL As SqlParameter
				Dim sFilters As New List(Of String)
				sCmd = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
				   "[fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], " & _
				   "[fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
				   "[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], " & _
					"[fldMSAStirFryGradeID], [fldMSASlowCookGradeID], " & _
					"[fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], " & _
					"[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], " & _
					"[fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], " & _
					"[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], " & _
					"[fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], " & _
					"[fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
					"[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], " & _
					"[fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], " & _
					"[fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

				For Each paramSQL In aspParams
					If paramSQL.ParameterName.StartsWith("@") = False Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramSQL.ParameterName)
					End If
					' The test looks at the runtime type of Value, not at SqlDbType. A parameter
					' declared as a text type but holding DBNull.Value or a non-String object
					' therefore falls through to "=". For example, @fldProductDescription with
					' "%beef%" and @fldProductActive with True give "[fldProductDescription] LIKE
					' @fldProductDescription AND [fldProductActive] = @fldProductActive".
					If TypeOf paramSQL.Value Is String Then
						sFilters.Add("[" & paramSQL.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & paramSQL.ParameterName)
					Else
						sFilters.Add("[" & paramSQL.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramSQL.ParameterName)
					End If
				Next paramSQL

				' As in GetRecord, an empty parameter array leaves out the WHERE clause, and the
				' LIKE variant then returns the whole table.
				If sFilters.Count > 0 Then
					sCmd &= " WHERE " & Join(sFilters.ToArray, " AND ")
				End If

				Using scmSQL As New SqlCommand(sCmd, scConnection)
					scmSQL.CommandTimeout = 15
					' The parameter objects are attached as they are, so each one still carries
					' the same value that chose LIKE or = above.
					scmSQL.Parameters.AddRange(aspParams)

					Using sdaSQL As New SqlDataAdapter(scmSQL)
						' Rows are filled into a fresh dataset's "PRODUCT" table; when nothing
						' matches, that table is empty rather than the function returning Nothing.
						GetRecordLike = New clsIxrorioDsPRODUCT
						sdaSQL.Fill(GetRecordLike, "PRODUCT")
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				' Failures are wrapped the same way as in GetRecord, with the original exception
				' kept as InnerException.
				Throw New ApplicationException("clsIxrorioDbPRODUCT.GetRecord: Error retrieving " & _
					"data from table ""PRODUCT"": " & Ex.Message, _
					Ex)
			End Try
		End Function
	#End Region
#End Region

#Region "Methods returning clsIxrorioDtPRODUCT"
	#Region "GetDataRow methods returning clsIxrorioDrPRODUCT"
		''' <summary>
		''' Select records from table "PRODUCT" into a data row object of class clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT.
		''' If no data is found, the return value is Nothing.
		''' </summary>
		''' <param name="scConnection">Supplies an SQL connection object.</param>
		''' <param name="stTransaction">Supplies an SQL Transaction object.</param>
		''' <returns>A strongly typed data row object of type clsIxrorioDrPRODUCT
		'''		containing the data found, or Nothing.</returns>
		Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction) As clsIxrorioDrPRODUCT
			' Reads the whole table inside the caller's transaction but returns only the first
			' row, or Nothing when the table is empty. There is no filter and no ORDER BY, so
			' which row comes first is not fixed.
			Dim sCmd As String
			Dim drReturn As clsIxrorioDrPRODUCT

			' Starting at Nothing is what makes an empty result return Nothing. When an exception
			' occurs, nothing is returned because the Catch throws.
			drReturn = Nothing
			Try
				sCmd = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
					"[fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], " & _
					"[fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
					"[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], " & _
					"[fldMSAStirFryGradeID], [fldMSASlowCookGradeID], " & _
					"[fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], " & _
					"[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], " & _
					"[fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], " & _
					"[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], " & _
					"[fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], " & _
					"[fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
					"[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], " & _
					"[fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], " & _
					"[fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] " & _
					"FROM [PRODUCT]"

				' Passing stTransaction runs the command inside the caller's transaction, so it
				' sees changes that transaction has made but not yet committed. SqlClient requires
				' this whenever the connection has a pending local transaction.
				Using scmSQL As New SqlCommand(sCmd, scConnection, stTransaction)
					scmSQL.CommandTimeout = 15

					Using sdaSQL As New SqlDataAdapter(scmSQL)
						' A new typed table is created for each call, so its typed row type is the
						' one handed back.
						Using dtPRODUCT As New clsIxrorioDtPRODUCT
							sdaSQL.Fill(dtPRODUCT)

							' The count check avoids an index error on an empty result. Only
							' Rows(0) is kept and any further rows are discarded.
							If dtPRODUCT.Rows.Count > 0 Then
								drReturn = dtPRODUCT.Rows(0)
							End If
						End Using
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataRow: Error retrieving " & _
					"data from table ""PRODUCT"": " & Ex.Message, _
					Ex)
			End Try

			' Reached only when the query succeeded, with either the first row or Nothing.
			Return drReturn
		End Function
		''' <summary>
		''' Select records from table "PRODUCT" into a data row object of class clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT.
		''' If no data is found, the return value is Nothing.
		''' </summary>
		''' <param name="scConnection">Supplies an SQL connection object.</param>
		''' <param name="stTransaction">Supplies an SQL Transaction object.</param>
		''' <param name="aspParams">An array of SqlParameter objects.</param>
		''' <returns>A strongly typed data row object of type clsIxrorioDrPRODUCT
		'''		containing the data found, or Nothing.</returns>
		Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
					ByVal stTransaction As SqlTransaction, _
					ByVal ParamArray aspParams As SqlParameter()) As clsIxrorioDrPRODUCT
			' Filters the same way as GetRecord, but runs inside the caller's transaction and
			' returns only the first matching row, or Nothing. It is suited to parameters that
			' pick out one row; when several rows match, all but one are dropped, with no ORDER BY
			' deciding which.
			Dim sCmd As String
			Dim drReturn As clsIxrorioDrPRODUCT

			drReturn = Nothing
			Try
				Dim paramSQL As SqlParameter
				Dim sFilters As New List(Of String)
				sCmd = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
					"[fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], " & _
					"[fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
					"[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], " & _
					"[fldMSAStirFryGradeID], [fldMSASlowCookGradeID], " & _
					"[fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], " & _
					"[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], " & _
					"[fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], " & _
					"[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], " & _
					"[fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], " & _
					"[fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
					"[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], " & _
					"[fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], " & _
					"[fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] " & _
					"FROM [PRODUCT]"

				' Each parameter adds one equality condition, and the conditions are joined with
				' AND.
				For Each paramSQL In aspParams
					If paramSQL.ParameterName.StartsWith("@") = False Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramSQL.ParameterName)
					End If

					' The '@' is trimmed from both ends to form the bracketed column name, so
					' "@fldProductCode" tests [fldProductCode].
					sFilters.Add("[" & paramSQL.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramSQL.ParameterName)
				Next paramSQL

				If sFilters.Count > 0 Then
					' With no parameters there is no WHERE clause, so this overload then behaves
					' like the one above that takes no filter.
					sCmd &= " WHERE " & Join(sFilters.ToArray, " AND ")
				End If

				' The command is bound to both the connection and the caller's transaction;
				' neither is committed, rolled back or closed here.
				Using scmSQL As New SqlCommand(sCmd, scConnection, stTransaction)
					scmSQL.CommandTimeout = 15
					' The parameter names must match the placeholders built above, or the server
					' reports an undeclared variable, which is wrapped below.
					scmSQL.Parameters.AddRange(aspParams)

					Using sdaSQL As New SqlDataAdapter(scmSQL)
						Using dtPRODUCT As New clsIxrorioDtPRODUCT
							sdaSQL.Fill(dtPRODUCT)

							' An empty result leaves drReturn as Nothing; otherwise only the first
							' row is taken.
							If dtPRODUCT.Rows.Count > 0 Then
								drReturn = dtPRODUCT.Rows(0)
							End If
						End Using
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				' Errors are wrapped the same way as in the other methods, with the original
				' exception kept as InnerException.
				Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataRow: Error retrieving " & _
					"data from table ""PRODUCT"": " & Ex.Message, _
					Ex)
			End Try

			' Returns the first matching row, or Nothing when no row matched.
			Return drReturn
		End Function
		''' <summary>
		''' Select records from table "PRODUCT" into a data row object of class clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT.
		''' If no data is found, the return value is Nothing.
		''' </summary>
		''' <param name="scConnection">Supplies an SQL connection object.</param>
		''' <param name="stTransaction">Supplies an SQL Transaction object.</param>
		''' <param name="aspParams">An array of SqlParameter objects.</param>
		''' <returns>A strongly typed data row object of type clsIxrorioDrPRODUCT
		'''		containing the data found, or Nothing.</returns>
		Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
					ByVal stTransaction As SqlTransaction, _
					ByVal ParamArray aspParams As SqlParameter()) As clsIxrorioDrPRODUCT
			' Combines the transaction-bound single-row lookup with the LIKE rule of
			' GetRecordLike. For example, "%steak%" on @fldProductDescription returns the first
			' product whose description contains steak, or Nothing when none does.
			Dim sCmd As String
			Dim drReturn As clsIxrorioDrPRODUCT

			drReturn = Nothing
			Try
				Dim paramSQL As SqlParameter
				Dim sFilters As New List(Of String)
				sCmd = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
					"[fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], " & _
					"[fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
					"[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], " & _
					"[fldMSAStirFryGradeID], [fldMSASlowCookGradeID], " & _
					"[fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], " & _
					"[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], " & _
					"[fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], " & _
					"[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], " & _
					"[fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], " & _
					"[fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
					"[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], " & _
					"[fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], " & _
					"[fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] " & _
					"FROM [PRODUCT]"

				For Each paramSQL In aspParams
					If paramSQL.ParameterName.StartsWith("@") = False Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramSQL.ParameterName)
					End If

					' String values get LIKE; every other value, DBNull included, gets =.
					If TypeOf paramSQL.Value Is String Then
						sFilters.Add("[" & paramSQL.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & paramSQL.ParameterName)
					Else
						sFilters.Add("[" & paramSQL.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramSQL.ParameterName)
					End If
				Next paramSQL

				' No parameters means no WHERE clause, so the first row of the whole table is
				' returned.
				If sFilters.Count > 0 Then
					sCmd &= " WHERE " & Join(sFilters.ToArray, " AND ")
				End If

				' The command runs inside stTransaction, so it sees that transaction's uncommitted
				' changes.
				Using scmSQL As New SqlCommand(sCmd, scConnection, stTransaction)
					scmSQL.CommandTimeout = 15
					scmSQL.Parameters.AddRange(aspParams)

					Using sdaSQL As New SqlDataAdapter(scmSQL)
						Using dtPRODUCT As New clsIxrorioDtPRODUCT
							sdaSQL.Fill(dtPRODUCT)

							' Only the first matching row is kept; with no ORDER BY, which row
							' that is among several matches is not fixed.
							If dtPRODUCT.Rows.Count > 0 Then
								drReturn = dtPRODUCT.Rows(0)
							End If
						End Using
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				' Failures are wrapped with the original exception kept as InnerException.
				Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataRow: Error retrieving " & _
					"data from table ""PRODUCT"": " & Ex.Message, _
					Ex)
			End Try

			' Returns the first matching row, or Nothing when no row matched.
			Return drReturn
		End Function
		''' <summary>
		''' Select records from table "PRODUCT" into a data row object of class clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT.
		''' If no data is found, the return value is Nothing.
		''' </summary>
		''' <param name="scConnection">Supplies an SQL connection object.</param>
		''' <param name="stTransaction">Supplies an SQL Transaction object.</param>
		''' <param name="strfldProductCode">Identifies the record.</param>
		''' <returns>A strongly typed data row object of type clsIxrorioDrPRODUCT
		'''		containing the data found, or Nothing.</returns>
		Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal strfldProductCode As String) As clsIxrorioDrPRODUCT
			' Looks up one product by fldProductCode inside the caller's transaction and returns
			' its row, or Nothing when no row has that code. The WHERE clause is fixed here, so no
			' parameter-name rules apply.
			Dim sCmd As String
			Dim drReturn As clsIxrorioDrPRODUCT

			drReturn = Nothing
			Try
				sCmd = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
					"[fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], " & _
					"[fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
					"[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], " & _
					"[fldMSAStirFryGradeID], [fldMSASlowCookGradeID], " & _
					"[fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], " & _
					"[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], " & _
					"[fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], " & _
					"[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], " & _
					"[fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], " & _
					"[fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
					"[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], " & _
					"[fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], " & _
					"[fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] " & _
					"FROM [PRODUCT] " & _
					"WHERE [fldProductCode] = @fldProductCode"

				Using scmSQL As New SqlCommand(sCmd, scConnection, stTransaction)
					scmSQL.CommandTimeout = 15
					' AddWithValue infers the parameter type from the String argument, and the
					' code travels as a parameter value, never as SQL text.
					scmSQL.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

					Using sdaSQL As New SqlDataAdapter(scmSQL)
						Using dtPRODUCT As New clsIxrorioDtPRODUCT
							sdaSQL.Fill(dtPRODUCT)
							' If more than one row shares the code, only the first is returned.
							If dtPRODUCT.Rows.Count > 0 Then
								drReturn = dtPRODUCT.Rows(0)
							End If
						End Using
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataRow: Error retrieving " & _
					"data from table ""PRODUCT"": " & Ex.Message, _
					Ex)
			End Try

			' Returns the row for the code, or Nothing when the code was not found.
			Return drReturn
		End Function
	#End Region
	#Region "GetDataTable methods returning clsIxrorioDtPRODUCT"
		'''<summary>
		''' Select records from table "PRODUCT" into a strongly typed data table object of class clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT.
		''' If no data is found, an empty data table is returned.
		''' </summary>
		''' <param name="scConnection">Supplies an SQL connection object.</param>
		''' <param name="stTransaction">Supplies an SQL Transaction object.</param>
		''' <returns>A strongly typed data table containing the data found.
		'''</returns>
		Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction) As clsIxrorioDtPRODUCT
			' Returns every PRODUCT row, read inside the caller's transaction. When the query
			' succeeds the result is never Nothing: an empty table means no rows were found.
			Dim sCmd As String
			Try

				sCmd = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
					"[fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], " & _
					"[fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
					"[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], " & _
					"[fldMSAStirFryGradeID], [fldMSASlowCookGradeID], " & _
					"[fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], " & _
					"[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], " & _
					"[fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], " & _
					"[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], " & _
					"[fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], " & _
					"[fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
					"[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], " & _
					"[fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], " & _
					"[fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] " & _
					"FROM [PRODUCT]"

				Using scmSQL As New SqlCommand(sCmd, scConnection, stTransaction)
					scmSQL.CommandTimeout = 15

					Using sdaSQL As New SqlDataAdapter(scmSQL)
						' A fresh typed table is created as the return value before Fill runs. If
						' Fill throws, it is dropped and the wrapped exception propagates instead.
						GetDataTable = New clsIxrorioDtPRODUCT
						sdaSQL.Fill(GetDataTable)
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				' A thread abort passes through unwrapped, ahead of the general handler below.
				Throw
			Catch Ex As Exception
				' All other errors are wrapped with the original exception kept as InnerException.
				Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: Error retrieving " & _
					"data from table ""PRODUCT"": " & Ex.Message, _
					Ex)
			End Try
		End Function
	#End Region
#End Region

#End Region

End Class
