' Updates one row of the PRODUCT table, chosen by fldProductCode, over a SqlConnection that the
' caller supplies and keeps. It offers two Update overloads. The first writes every listed column
' from a clsIxrorioDrPRODUCT row, looking each value up through the class's shared field-name
' constants. The second writes only the columns named by the caller's SqlParameters, building the
' SET clause from those names. Both give the command a 15-second timeout and dispose only the
' command. Both pass a ThreadAbortException through unchanged and wrap any other failure in an
' ApplicationException that has a common prefix and keeps the original as its inner exception.
Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

#Region "Update"

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Sets the values in an existing record in the "PRODUCT" table in the 
	''' RALBETO database.
	''' </summary>
	''' <param name="scConnection">[in] SqlConnection to be used.</param>
	''' <param name="drRow">[in] clsIxrorioDrPRODUCT containing values.</param>
	''' <exception cref="System.ApplicationException">
	''' May be thrown for some error other than a thread abort.
	''' </exception>
	''' <remarks>
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT)
		' The Try covers building the command, reading every value from drRow and running the
		' statement. A failure at any of these points, including a Nothing drRow or a field lookup
		' that throws, reaches the caller as the wrapped ApplicationException below.
		Try
			' fldProductCode appears only in the WHERE clause, so this overload never changes a
			' product's key; it only finds the row by it. Each placeholder mirrors its column
			' name, and each one needs a matching Parameters.Add below, or the server reports an
			' undeclared variable. To add a column, change this text and add a parameter line. The
			' order of the Add calls does not matter, because SqlClient binds parameters by name.
			Dim strSQL As String = "UPDATE [PRODUCT] SET [fldProductEANBarcode] = @fldProductEANBarcode, [fldProductGeneralStatement] = @fldProductGeneralStatement, [fldProductDescription] = @fldProductDescription, [fldProductFixWeight] = @fldProductFixWeight, [fldProductMinWeight] = @fldProductMinWeight, [fldProductMaxWeight] = @fldProductMaxWeight, [fldProductMSAGrade] = @fldProductMSAGrade, [fldProductHungStyle] = @fldProductHungStyle, [fldMSAGrillGradeID] = @fldMSAGrillGradeID, [fldMSACornGradeID] = @fldMSACornGradeID, [fldMSARoastGradeID] = @fldMSARoastGradeID, [fldMSAStirFryGradeID] = @fldMSAStirFryGradeID, [fldMSASlowCookGradeID] = @fldMSASlowCookGradeID, [fldMSAThinSliceGradeID] = @fldMSAThinSliceGradeID, [fldProductActive] = @fldProductActive, [fldProductEnterPieces] = @fldProductEnterPieces, [fldProductPrice] = @fldProductPrice, [fldProductUseExpiry] = @fldProductUseExpiry, [fldProductTareWeight] = @fldProductTareWeight, [fldProductTypeID] = @fldProductTypeID, [fldProductTax] = @fldProductTax, [fldProductWeightBase] = @fldProductWeightBase, [fldSpecieCode] = @fldSpecieCode, [fldProductPackage] = @fldProductPackage, [fldProductGrade] = @fldProductGrade, [fldProductAccountingCode] = @fldProductAccountingCode, [fldProductMinLevel] = @fldProductMinLevel, [fldProductValue] = @fldProductValue, [fldProductLevel] = @fldProductLevel, [fldProductPieces] = @fldProductPieces, [fldProductLevelWeight] = @fldProductLevelWeight, [fldProductMaxLevel2] = @fldProductMaxLevel2, [fldProductLastWarning] = @fldProductLastWarning, [fldProductTriger] = @fldProductTriger, [fldProductLastPrint] = @fldProductLastPrint, [fldProductLevelDays2] = @fldProductLevelDays2, [fldProductLevelDays] = @fldProductLevelDays, [fldProductMaxLevel] = @fldProductMaxLevel, [fldProductMinLevel2] = @fldProductMinLevel2, [fldProductCounter] = @fldProductCounter, [fldProductShelfSize] = @fldProductShelfSize, [fldProductPicked] = @fldProductPicked, [fldProductLocationID] = @fldProductLocationID, [fldProductCustCode] = @fldProductCustCode, [fldProductNonInventory] = @fldProductNonInventory, [fldProductPackets] = @fldProductPackets, [fldProductPacked] = @fldProductPacked, [fldProductNutritionAllergens] = @fldProductNutritionAllergens, [fldProductNutritionIngredients] = @fldProductNutritionIngredients, [fldProductNutritionPotassium] = @fldProductNutritionPotassium, [fldProductNutritionSodium] = @fldProductNutritionSodium, [fldProductNutritionSugars] = @fldProductNutritionSugars, [fldProductNutritionCarbTotal] = @fldProductNutritionCarbTotal, [fldProductNutritionFat] = @fldProductNutritionFat, [fldProductNutritionProtein] = @fldProductNutritionProtein, [fldProductNutritionEnergy] = @fldProductNutritionEnergy, [fldProductNutritionSize] = @fldProductNutritionSize, [fldProductNutritionServes] = @fldProductNutritionServes, [fldProductCategoryID] = @fldProductCategoryID, [fldProductNutritionFatTotal] = @fldProductNutritionFatTotal, [fldProductPackedWeight] = @fldProductPackedWeight, [fldPriceRetailCost] = @fldPriceRetailCost, [fldPriceRetailPrice1] = @fldPriceRetailPrice1, [fldPriceRetailPrice2] = @fldPriceRetailPrice2, [fldPriceRetailPrice3] = @fldPriceRetailPrice3, [fldPriceRetailPrice4] = @fldPriceRetailPrice4, [fldPriceRetailPrice5] = @fldPriceRetailPrice5, [fldPriceRetailPrice6] = @fldPriceRetailPrice6, [fldProductRetailReadyDescription] = @fldProductRetailReadyDescription, [fldProductRetailReadyPackage] = @fldProductRetailReadyPackage, [fldProductPickedTarget] = @fldProductPickedTarget, [fldProductPickedTargetWeight] = @fldProductPickedTargetWeight, [fldProductRetailReadyFixWeight] = @fldProductRetailReadyFixWeight, [fldProductPiecesDependent] = @fldProductPiecesDependent, [fldPriceRetailPrice7] = @fldPriceRetailPrice7, [fldPriceRetailPrice8] = @fldPriceRetailPrice8, [fldPriceRetailPrice9] = @fldPriceRetailPrice9, [fldPriceRetailPrice10] = @fldPriceRetailPrice10, [fldProductHideReplenishment] = @fldProductHideReplenishment, [fldProductWarningDays] = @fldProductWarningDays, [fldProductFrozen] = @fldProductFrozen, [fldProductExport] = @fldProductExport, [fldMSAYakinikuGradeID] = @fldMSAYakinikuGradeID, [fldMSAShabuShabuGradeID] = @fldMSAShabuShabuGradeID, [ProductIsSynch] = @ProductIsSynch, [ProductLabel] = @ProductLabel WHERE [fldProductCode] = @fldProductCode"
			' Using disposes the command but not the connection, which stays with the caller. The
			' connection must already be open; otherwise ExecuteNonQuery throws an
			' InvalidOperationException, which is wrapped like any other error.
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
				' The timeout is in seconds. If the statement waits longer, for example on a lock
				' held by another session, SqlClient raises a timeout SqlException, and it is
				' wrapped below.
				cmdToExecute.CommandTimeout = 15

				' NOTE: Setting .SqlDbType, rather than .DbType. The pros and cons 
				' were argued out at http://www.codeproject.com/KB/database/Connection_Strings.aspx
				' in the "Which data types do you use for your parameters?" discussion.
				' The key point was .DbType takes longer to set because the type needs to
				' be mapped to the provider-specific type in .SqlDbType.
				' The one potential drawback is we don't do any client-side validation of
				' data, and we don't catch conversion errors.

				cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductCode)
				' Each value is taken from the drRow indexer and sent as-is, with no client-side
				' conversion. DBNull.Value goes to the server as SQL NULL. A Nothing value makes
				' the server report the parameter as not supplied. A value that cannot convert to
				' the declared SqlDbType fails only when the command runs.
				cmdToExecute.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductEANBarcode)
				cmdToExecute.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductGeneralStatement)
				cmdToExecute.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductDescription)
				' Weights, levels, prices and nutrition amounts all travel as Money, which carries
				' four decimal places; a weight of 2.5 arrives as 2.5000.
				cmdToExecute.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductFixWeight)
				cmdToExecute.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductMinWeight)
				cmdToExecute.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductMaxWeight)
				' SmallInt only holds -32768 to 32767, so a larger value fails conversion when the
				' command executes.
				cmdToExecute.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductMSAGrade)
				cmdToExecute.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductHungStyle)
				' The grade, location and category IDs go over as BigInt, matching a 64-bit Long
				' in the row.
				cmdToExecute.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldMSAGrillGradeID)
				cmdToExecute.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldMSACornGradeID)
				cmdToExecute.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldMSARoastGradeID)
				cmdToExecute.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldMSAStirFryGradeID)
				cmdToExecute.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldMSASlowCookGradeID)
				cmdToExecute.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldMSAThinSliceGradeID)
				' Bit parameters carry the row's Boolean flags: True is stored as 1 and False as
				' 0.
				cmdToExecute.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductActive)
				cmdToExecute.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductEnterPieces)
				cmdToExecute.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductPrice)
				cmdToExecute.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductUseExpiry)
				cmdToExecute.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductTareWeight)
				' Int parameters take 32-bit values; a Long that is too big for Int fails
				' conversion when the command runs.
				cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductTypeID)
				cmdToExecute.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductTax)
				cmdToExecute.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductWeightBase)
				cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldSpecieCode)
				cmdToExecute.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductPackage)
				cmdToExecute.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductGrade)
				cmdToExecute.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductAccountingCode)
				cmdToExecute.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductMinLevel)
				cmdToExecute.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductValue)
				cmdToExecute.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductLevel)
				cmdToExecute.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductPieces)
				cmdToExecute.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductLevelWeight)
				cmdToExecute.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductMaxLevel2)
				' SqlDbType.DateTime covers a smaller range than .NET DateTime, so a value such as
				' DateTime.MinValue fails conversion, whereas DBNull.Value stores NULL.
				cmdToExecute.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductLastWarning)
				cmdToExecute.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductTriger)
				cmdToExecute.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductLastPrint)
				' Both LevelDays fields are sent as text, not as numbers, so whatever string the
				' row holds reaches the column unchanged.
				cmdToExecute.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductLevelDays2)
				cmdToExecute.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductLevelDays)
				cmdToExecute.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductMaxLevel)
				cmdToExecute.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductMinLevel2)
				cmdToExecute.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductCounter)
				cmdToExecute.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductShelfSize)
				cmdToExecute.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductPicked)
				cmdToExecute.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductLocationID)
				cmdToExecute.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductCustCode)
				cmdToExecute.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductNonInventory)
				cmdToExecute.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductPackets)
				cmdToExecute.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductPacked)
				cmdToExecute.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductNutritionAllergens)
				cmdToExecute.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductNutritionIngredients)
				cmdToExecute.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductNutritionPotassium)
				cmdToExecute.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductNutritionSodium)
				cmdToExecute.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductNutritionSugars)
				cmdToExecute.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductNutritionCarbTotal)
				cmdToExecute.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductNutritionFat)
				cmdToExecute.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductNutritionProtein)
				cmdToExecute.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductNutritionEnergy)
				cmdToExecute.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductNutritionSize)
				cmdToExecute.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductNutritionServes)
				cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductCategoryID)
				cmdToExecute.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductNutritionFatTotal)
				cmdToExecute.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductPackedWeight)
				cmdToExecute.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldPriceRetailCost)
				cmdToExecute.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldPriceRetailPrice1)
				cmdToExecute.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldPriceRetailPrice2)
				cmdToExecute.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldPriceRetailPrice3)
				cmdToExecute.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldPriceRetailPrice4)
				cmdToExecute.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldPriceRetailPrice5)
				cmdToExecute.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldPriceRetailPrice6)
				cmdToExecute.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductRetailReadyDescription)
				cmdToExecute.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductRetailReadyPackage)
				cmdToExecute.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductPickedTarget)
				cmdToExecute.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductPickedTargetWeight)
				cmdToExecute.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductRetailReadyFixWeight)
				cmdToExecute.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductPiecesDependent)
				cmdToExecute.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldPriceRetailPrice7)
				cmdToExecute.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldPriceRetailPrice8)
				cmdToExecute.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldPriceRetailPrice9)
				cmdToExecute.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldPriceRetailPrice10)
				cmdToExecute.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductHideReplenishment)
				cmdToExecute.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductWarningDays)
				cmdToExecute.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductFrozen)
				cmdToExecute.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldProductExport)
				cmdToExecute.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldMSAYakinikuGradeID)
				cmdToExecute.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = drRow(clsIxrorioDbPRODUCT.FieldNamefldMSAShabuShabuGradeID)
				' ProductIsSynch is overwritten with the row's value like every other column; this
				' method does not set or reset it.
				cmdToExecute.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow(clsIxrorioDbPRODUCT.FieldNameProductIsSynch)
				' ProductLabel is the only text parameter sent as NVarChar. The VarChar parameters
				' send non-Unicode text, so characters outside the server's code page are not kept
				' in those columns.
				cmdToExecute.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = drRow(clsIxrorioDbPRODUCT.FieldNameProductLabel)
				' The count of affected rows is discarded. If no record has the row's
				' fldProductCode, nothing changes and no error is raised, so callers cannot tell a
				' missed key from a successful update.
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			' This catch sits before the general one so that a thread abort is rethrown with its
			' original stack and never wrapped as an ApplicationException.
			Throw
		Catch ex As Exception
			' The message reads "clsIxrorioDbPRODUCT.Update: Error updating record in table
			' "PRODUCT": " followed by the original message. The original exception, often a
			' SqlException, is kept as the inner exception for callers that need its details.
			Throw New ApplicationException( _
					("clsIxrorioDbPRODUCT.Update: " & _
					"Error updating record in table ""PRODUCT"": " & _
					ex.Message), ex)
		End Try
	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Whereas the other Update allows some fields to be overwritten as null, this
	''' one does not. Instead, non-null values can be supplied that overwrite
	''' the current values in the record.
	''' </summary>
	''' <param name="scConnection">[in] SqlConnection to be used.</param>
	''' <param name="strfldProductCode">[in] fldProductCode.</param>
	''' <param name="aspParams">[in] parameter list.</param>
	''' <exception cref="System.ApplicationException">
	''' May be thrown for some error other than a thread abort.
	''' </exception>
	''' <remarks>
	''' On a thread abort, the exception is simply re-thrown to the caller.
	''' This is *not* considered an error -- it is expected if care is not
	''' taken to prevent them.
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub Update( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal strfldProductCode As String, _
			ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' strSQL is assigned only after every parameter name has passed the '@' check, so no
		' command is built from a partly checked list.
		Dim strSQL As String
		' Collects one "[column] = @name" fragment per parameter, in the order the caller passed
		' them.
		Dim lst As New List(Of String)
		Try
			' If aspParams is empty, the SET clause comes out empty and the statement is invalid,
			' so the server rejects it and the SqlException is wrapped below.
			For Each sp As SqlClient.SqlParameter In aspParams
				' Each name serves both as the placeholder and, with the '@' removed, as the
				' column name, so a name without '@' could not be bound as a parameter.
				If Not sp.ParameterName.StartsWith("@") Then
					' This is thrown inside the Try, so the caller receives it wrapped a second
					' time with the "clsIxrorioDbPRODUCT.Update" prefix. The check runs while the SQL
					' text is still being built, so nothing is sent to the database.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				' TrimStart removes the leading '@' to form the column name; "@fldProductPrice"
				' becomes "[fldProductPrice] = @fldProductPrice". Passing the same name twice puts
				' that column in SET twice, which SQL Server rejects.
				lst.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)

			Next
			' With parameters @fldProductPrice and @fldProductActive, the text becomes "UPDATE
			' [PRODUCT] SET [fldProductPrice] = @fldProductPrice, [fldProductActive] =
			' @fldProductActive WHERE [fldProductCode] = @fldProductCode". Columns not named keep
			' their current values.
			strSQL = "UPDATE [PRODUCT] SET " + String.Join(", ", lst.ToArray) + " WHERE [fldProductCode] = @fldProductCode"
			' As in the row-based overload, only the command is disposed; the caller's connection
			' must be open and stays open.
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
				' Uses the same 15-second limit as the row-based overload.
				cmdToExecute.CommandTimeout = 15

				' The key is bound here from strfldProductCode rather than from aspParams, so the
				' caller gives it as a plain string and it is used only to find the row.
				cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
				' The caller's SqlParameter objects are added directly, keeping whatever type,
				' size and value the caller gave them. A parameter that already belongs to another
				' command's collection makes AddRange throw an ArgumentException, which is wrapped
				' below.
				cmdToExecute.Parameters.AddRange(aspParams)
				' As with the row-based overload, the affected-row count is ignored, so an unknown
				' product code changes nothing and raises no error.
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			' A thread abort passes through unwrapped here as well, which matches the remarks
			' above.
			Throw
		Catch ex As Exception
			' The message prefix is the same as in the row-based overload, so the prefix does not
			' show which overload failed; the inner exception holds the cause.
			Throw New ApplicationException( _
					("clsIxrorioDbPRODUCT.Update: " & _
					"Error updating record in table ""PRODUCT"": " & _
					ex.Message), ex)
		End Try
	End Sub

#End Region

End Class
