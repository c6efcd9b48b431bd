' Writes one PRODUCT row back to SQL Server inside a connection and transaction the caller already
' holds. The first Update overload sends a fixed UPDATE statement covering every non-key column,
' taking each value from a row object through the class's FieldName constants. The second builds
' the SET list only from the SqlParameter objects passed to it, so one call can change just a few
' columns. Both find the row by fldProductCode and never change it. Both leave commit or rollback
' to the caller and wrap every failure except a thread abort in ApplicationException.
Option Strict On
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Threading

Imports TorreRen.Data

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

#Region "Update"

	''' <summary>
	''' Updates a record in the PRODUCT table.
	''' </summary>
	''' <param name="scConnection">A valid SqlConnection object.</param>
	''' <param name="stTransaction">A valid SqlTransaction object.</param>
	''' <param name="drRow">A clsIxrorioDrPRODUCT object.</param>
	''' <exception cref="ApplicationException">Thrown when a table update violation occurs.</exception>

	Friend Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal drRow As clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT)

		' The Try covers building the parameters as well as running the statement, so a failure
		' while reading drRow also reaches the caller as an ApplicationException. That includes a
		' NullReferenceException when drRow is Nothing.
		Try

			' fldProductCode appears only in the WHERE clause, so this overload can never change a
			' product's key. Each @name matches a parameter added below, and a column added to the
			' table needs both a SET entry here and a matching Parameters.Add line.
			Const SQL_UPDATE As String = "UPDATE [PRODUCT]" & _
			 " SET [fldProductEANBarcode] = @fldProductEANBarcode," & _
			 " [fldProductGeneralStatement] = @fldProductGeneralStatement," & _
			 " [fldProductDescription] = @fldProductDescription," & _
			 " [fldProductFixWeight] = @fldProductFixWeight," & _
			 " [fldProductMinWeight] = @fldProductMinWeight," & _
			 " [fldProductMaxWeight] = @fldProductMaxWeight," & _
			 " [fldProductMSAGrade] = @fldProductMSAGrade," & _
			 " [fldProductHungStyle] = @fldProductHungStyle," & _
			 " [fldMSAGrillGradeID] = @fldMSAGrillGradeID," & _
			 " [fldMSACornGradeID] = @fldMSACornGradeID," & _
			 " [fldMSARoastGradeID] = @fldMSARoastGradeID," & _
			 " [fldMSAStirFryGradeID] = @fldMSAStirFryGradeID," & _
			 " [fldMSASlowCookGradeID] = @fldMSASlowCookGradeID," & _
			 " [fldMSAThinSliceGradeID] = @fldMSAThinSliceGradeID," & _
			 " [fldProductActive] = @fldProductActive," & _
			 " [fldProductEnterPieces] = @fldProductEnterPieces," & _
			 " [fldProductPrice] = @fldProductPrice," & _
			 " [fldProductUseExpiry] = @fldProductUseExpiry," & _
			 " [fldProductTareWeight] = @fldProductTareWeight," & _
			 " [fldProductTypeID] = @fldProductTypeID," & _
			 " [fldProductTax] = @fldProductTax," & _
			 " [fldProductWeightBase] = @fldProductWeightBase," & _
			 " [fldSpecieCode] = @fldSpecieCode," & _
			 " [fldProductPackage] = @fldProductPackage," & _
			 " [fldProductGrade] = @fldProductGrade," & _
			 " [fldProductAccountingCode] = @fldProductAccountingCode," & _
			 " [fldProductMinLevel] = @fldProductMinLevel," & _
			 " [fldProductValue] = @fldProductValue," & _
			 " [fldProductLevel] = @fldProductLevel," & _
			 " [fldProductPieces] = @fldProductPieces," & _
			 " [fldProductLevelWeight] = @fldProductLevelWeight," & _
			 " [fldProductMaxLevel2] = @fldProductMaxLevel2," & _
			 " [fldProductLastWarning] = @fldProductLastWarning," & _
			 " [fldProductTriger] = @fldProductTriger," & _
			 " [fldProductLastPrint] = @fldProductLastPrint," & _
			 " [fldProductLevelDays2] = @fldProductLevelDays2," & _
			 " [fldProductLevelDays] = @fldProductLevelDays," & _
			 " [fldProductMaxLevel] = @fldProductMaxLevel," & _
			 " [fldProductMinLevel2] = @fldProductMinLevel2," & _
			 " [fldProductCounter] = @fldProductCounter," & _
			 " [fldProductShelfSize] = @fldProductShelfSize," & _
			 " [fldProductPicked] = @fldProductPicked," & _
			 " [fldProductLocationID] = @fldProductLocationID," & _
			 " [fldProductCustCode] = @fldProductCustCode," & _
			 " [fldProductNonInventory] = @fldProductNonInventory," & _
			 " [fldProductPackets] = @fldProductPackets," & _
			 " [fldProductPacked] = @fldProductPacked," & _
			 " [fldProductNutritionAllergens] = @fldProductNutritionAllergens," & _
			 " [fldProductNutritionIngredients] = @fldProductNutritionIngredients," & _
			 " [fldProductNutritionPotassium] = @fldProductNutritionPotassium," & _
			 " [fldProductNutritionSodium] = @fldProductNutritionSodium," & _
			 " [fldProductNutritionSugars] = @fldProductNutritionSugars," & _
			 " [fldProductNutritionCarbTotal] = @fldProductNutritionCarbTotal," & _
			 " [fldProductNutritionFat] = @fldProductNutritionFat," & _
			 " [fldProductNutritionProtein] = @fldProductNutritionProtein," & _
			 " [fldProductNutritionEnergy] = @fldProductNutritionEnergy," & _
			 " [fldProductNutritionSize] = @fldProductNutritionSize," & _
			 " [fldProductNutritionServes] = @fldProductNutritionServes," & _
			 " [fldProductCategoryID] = @fldProductCategoryID," & _
			 " [fldProductNutritionFatTotal] = @fldProductNutritionFatTotal," & _
			 " [fldProductPackedWeight] = @fldProductPackedWeight," & _
			 " [fldPriceRetailCost] = @fldPriceRetailCost," & _
			 " [fldPriceRetailPrice1] = @fldPriceRetailPrice1," & _
			 " [fldPriceRetailPrice2] = @fldPriceRetailPrice2," & _
			 " [fldPriceRetailPrice3] = @fldPriceRetailPrice3," & _
			 " [fldPriceRetailPrice4] = @fldPriceRetailPrice4," & _
			 " [fldPriceRetailPrice5] = @fldPriceRetailPrice5," & _
			 " [fldPriceRetailPrice6] = @fldPriceRetailPrice6," & _
			 " [fldProductRetailReadyDescription] = @fldProductRetailReadyDescription," & _
			 " [fldProductRetailReadyPackage] = @fldProductRetailReadyPackage," & _
			 " [fldProductPickedTarget] = @fldProductPickedTarget," & _
			 " [fldProductPickedTargetWeight] = @fldProductPickedTargetWeight," & _
			 " [fldProductRetailReadyFixWeight] = @fldProductRetailReadyFixWeight," & _
			 " [fldProductPiecesDependent] = @fldProductPiecesDependent," & _
			 " [fldPriceRetailPrice7] = @fldPriceRetailPrice7," & _
			 " [fldPriceRetailPrice8] = @fldPriceRetailPrice8," & _
			 " [fldPriceRetailPrice9] = @fldPriceRetailPrice9," & _
			 " [fldPriceRetailPrice10] = @fldPriceRetailPrice10," & _
			 " [fldProductHideReplenishment] = @fldProductHideReplenishment," & _
			 " [fldProductWarningDays] = @fldProductWarningDays," & _
			 " [fldProductFrozen] = @fldProductFrozen," & _
			 " [fldProductExport] = @fldProductExport," & _
			 " [fldMSAYakinikuGradeID] = @fldMSAYakinikuGradeID," & _
			 " [fldMSAShabuShabuGradeID] = @fldMSAShabuShabuGradeID," & _
			 " [ProductIsSynch] = @ProductIsSynch," & _
			 " [ProductLabel] = @ProductLabel" & _
			 " WHERE [fldProductCode] = @fldProductCode"

			' The command is bound to both the connection and the transaction. SqlClient refuses
			' to run a command on a connection with a pending local transaction unless the command
			' carries that same transaction.
			Using scCommand As New SqlCommand(SQL_UPDATE, scConnection, stTransaction)

				' Fifteen seconds, rather than the SqlCommand default of thirty. A statement
				' blocked longer than this, for example by locks held by another transaction,
				' fails with a SqlException that the general Catch below wraps.
				scCommand.CommandTimeout = 15

				' SQL Server binds these by name, so their order need not match the SET list. Each
				' SqlDbType is fixed here rather than inferred from the value. A value read from
				' drRow as DBNull.Value is written as SQL NULL.
				With scCommand.Parameters
					' The key is added first but is only used by the WHERE clause. With VarChar
					' and no explicit size, SqlClient sizes the parameter from the length of the
					' value.
					.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
					' The barcode is sent as a 64-bit integer, so the value in drRow must convert
					' to Int64. Text or an out-of-range number fails at execution and is wrapped
					' below.
					.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = drRow(FieldNamefldProductEANBarcode)
					.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = drRow(FieldNamefldProductGeneralStatement)
					.Add("@fldProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductDescription)
					' Money columns hold four decimal places, so weights, levels, prices and
					' nutrition figures bound this way cannot keep finer fractions.
					.Add("@fldProductFixWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductFixWeight)
					.Add("@fldProductMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductMinWeight)
					.Add("@fldProductMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxWeight)
					.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = drRow(FieldNamefldProductMSAGrade)
					.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = drRow(FieldNamefldProductHungStyle)
					.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAGrillGradeID)
					.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSACornGradeID)
					.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSARoastGradeID)
					.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAStirFryGradeID)
					.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSASlowCookGradeID)
					.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAThinSliceGradeID)
					' Bit parameters take Boolean values: True is sent as 1 and False as 0.
					.Add("@fldProductActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductActive)
					.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = drRow(FieldNamefldProductEnterPieces)
					.Add("@fldProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldProductPrice)
					.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = drRow(FieldNamefldProductUseExpiry)
					.Add("@fldProductTareWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductTareWeight)
					.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)
					.Add("@fldProductTax", SqlDbType.Bit).Value = drRow(FieldNamefldProductTax)
					.Add("@fldProductWeightBase", SqlDbType.Bit).Value = drRow(FieldNamefldProductWeightBase)
					.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
					.Add("@fldProductPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldProductPackage)
					.Add("@fldProductGrade", SqlDbType.VarChar).Value = drRow(FieldNamefldProductGrade)
					.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductAccountingCode)
					.Add("@fldProductMinLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductMinLevel)
					.Add("@fldProductValue", SqlDbType.Money).Value = drRow(FieldNamefldProductValue)
					.Add("@fldProductLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductLevel)
					.Add("@fldProductPieces", SqlDbType.Int).Value = drRow(FieldNamefldProductPieces)
					.Add("@fldProductLevelWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductLevelWeight)
					.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxLevel2)
					' SQL datetime cannot hold dates before 1753. A DateTime.MinValue in the row
					' throws an overflow while the command is prepared, and it ends up wrapped in
					' ApplicationException.
					.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = drRow(FieldNamefldProductLastWarning)
					.Add("@fldProductTriger", SqlDbType.Bit).Value = drRow(FieldNamefldProductTriger)
					.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = drRow(FieldNamefldProductLastPrint)
					' The two LevelDays columns are bound as text, not numbers, so whatever string
					' the row holds is stored as is.
					.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLevelDays2)
					.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLevelDays)
					.Add("@fldProductMaxLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxLevel)
					.Add("@fldProductMinLevel2", SqlDbType.Money).Value = drRow(FieldNamefldProductMinLevel2)
					.Add("@fldProductCounter", SqlDbType.Bit).Value = drRow(FieldNamefldProductCounter)
					.Add("@fldProductShelfSize", SqlDbType.Int).Value = drRow(FieldNamefldProductShelfSize)
					.Add("@fldProductPicked", SqlDbType.Int).Value = drRow(FieldNamefldProductPicked)
					.Add("@fldProductLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductLocationID)
					.Add("@fldProductCustCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustCode)
					.Add("@fldProductNonInventory", SqlDbType.Bit).Value = drRow(FieldNamefldProductNonInventory)
					.Add("@fldProductPackets", SqlDbType.Money).Value = drRow(FieldNamefldProductPackets)
					.Add("@fldProductPacked", SqlDbType.Money).Value = drRow(FieldNamefldProductPacked)
					.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = drRow(FieldNamefldProductNutritionAllergens)
					.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = drRow(FieldNamefldProductNutritionIngredients)
					.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionPotassium)
					.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionSodium)
					.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionSugars)
					.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionCarbTotal)
					.Add("@fldProductNutritionFat", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionFat)
					.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionProtein)
					.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionEnergy)
					.Add("@fldProductNutritionSize", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionSize)
					.Add("@fldProductNutritionServes", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionServes)
					.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductCategoryID)
					.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionFatTotal)
					.Add("@fldProductPackedWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductPackedWeight)
					.Add("@fldPriceRetailCost", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailCost)
					.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice1)
					.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice2)
					.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice3)
					.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice4)
					.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice5)
					.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice6)
					.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductRetailReadyDescription)
					.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldProductRetailReadyPackage)
					.Add("@fldProductPickedTarget", SqlDbType.Int).Value = drRow(FieldNamefldProductPickedTarget)
					.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductPickedTargetWeight)
					.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailReadyFixWeight)
					.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = drRow(FieldNamefldProductPiecesDependent)
					.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice7)
					.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice8)
					.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice9)
					.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice10)
					.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = drRow(FieldNamefldProductHideReplenishment)
					.Add("@fldProductWarningDays", SqlDbType.Int).Value = drRow(FieldNamefldProductWarningDays)
					.Add("@fldProductFrozen", SqlDbType.Bit).Value = drRow(FieldNamefldProductFrozen)
					.Add("@fldProductExport", SqlDbType.Bit).Value = drRow(FieldNamefldProductExport)
					.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAYakinikuGradeID)
					.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAShabuShabuGradeID)
					.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow(FieldNameProductIsSynch)
					' ProductLabel is the only Unicode parameter. The VarChar parameters above are
					' sent as non-Unicode text, so characters outside the server's code page may
					' not survive in those columns.
					.Add("@ProductLabel", SqlDbType.NVarChar).Value = drRow(FieldNameProductLabel)
				End With

				' The count of affected rows is ignored. If no row has this fldProductCode, the
				' call completes without error and changes nothing.
				scCommand.ExecuteNonQuery()

			End Using

		Catch err As ThreadAbortException
			' This Catch must stay ahead of the general one, because the first matching Catch
			' wins. Placed here, a thread abort propagates as itself instead of being wrapped in
			' ApplicationException.
			Throw

		Catch err As Exception
			' The new exception keeps the original as InnerException and adds the method and table
			' names to its message. Nothing is rolled back here, so the caller must roll back or
			' commit the transaction it passed in.
			Throw New System.ApplicationException("clsIxrorioDbPRODUCT.Update: Error updating record in table ""PRODUCT"": " & err.Message, err)

		End Try

	End Sub
	''' <summary>
	''' Updates a record in the PRODUCT table allowing you to overwrite field values.
	''' </summary>
	''' <param name="scConnection">A valid SqlConnection object.</param>
	''' <param name="stTransaction">A valid SqlTransaction object.</param>
	''' <param name="strfldProductCode">The key of the record to update.</param>
	''' <param name="aspParams">Variable array of SqlParameter objects that can be used to overwrite field values.</param>
	''' <exception cref="ApplicationException">Thrown when a table update violation occurs.</exception>
	''' <remarks>
	''' Considering the following table structure:
	''' <code>
	''' Field Name  Allow Nulls Type        Size
	''' ----------- ----------- ----------- ----
	''' FirstName   False       varchar     50
	''' LastName    False       varchar     50
	''' Address     True        varchar     80
	''' </code>
	''' This method is called with SqlParameter parameters whose names give the fields to overwrite:
	''' <code>
	''' Update(cnConnection, ctTransaction, "FirstName", "Bob", _
	'''  New SqlParameter("@LastName", "Allen"), _
	'''  New SqlParameter("@Address", "Main Street"))
	''' </code>
	''' </remarks>

	Friend Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal strfldProductCode As String, _
			ByVal ParamArray aspParams() As SqlParameter)

		' Built once from the caller's parameters. This overload has no fixed statement because
		' the column list changes from call to call.
		Dim strSql As String
		' Collects one "[column] = @parameter" fragment per caller parameter, in the order they
		' were passed.
		Dim alFields As New List(Of String)

		' The '@' check below throws inside this Try. The general Catch therefore wraps that error
		' too, and the caller gets an ApplicationException whose InnerException is the original
		' ApplicationException.
		Try

			' Add fields from params
			For Each spParam As SqlParameter In aspParams
				' The column name comes from the parameter name, so the leading '@' is required.
				' Without it the name could not serve as both the column and the placeholder in
				' the fragment below.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' TrimStart removes every leading '@', so "@fldProductPrice" yields
				' "[fldProductPrice] = @fldProductPrice". The parameter keeps its full name, so
				' the placeholder still matches it when the command runs.
				alFields.Add("[" & spParam.ParameterName.TrimStart(CType("@", Char)) & "] = " & spParam.ParameterName)
			Next

			' For code "P100" and one parameter "@fldProductPrice", this gives UPDATE [PRODUCT]
			' SET [fldProductPrice] = @fldProductPrice WHERE [fldProductCode] = @fldProductCode.
			' With no parameters the SET list is empty, and the statement fails when executed.
			strSql = "UPDATE [PRODUCT]" & _
				" SET " & String.Join(", ", alFields.ToArray()) & _
				" WHERE [fldProductCode] = @fldProductCode"

			' The caller's SqlParameter objects are attached to this command. A SqlParameter
			' already held by another command's collection cannot be added again, and that error
			' is wrapped like any other.
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

				' Configure SqlCommand object
				scCommand.CommandTimeout = 15
				' The key is passed separately from aspParams, so callers name the row by value
				' and supply only the columns to overwrite. As in the other overload, the row is
				' only located by this value and never changed.
				scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode

				' Append params if any
				scCommand.Parameters.AddRange(aspParams)

				' Execute statment
				scCommand.ExecuteNonQuery()

			End Using

		Catch err As ThreadAbortException
			' This Catch has the same ordering need as the first overload: it must precede the
			' general Catch for the abort to pass through unwrapped.
			Throw

		Catch err As Exception
			' The message matches the other overload's, so callers cannot tell from the text which
			' overload failed. The InnerException still carries the original error, including the
			' missing-'@' case.
			Throw New System.ApplicationException("clsIxrorioDbPRODUCT.Update: Error updating record in table ""PRODUCT"": " & err.Message, err)

		End Try

	End Sub
#End Region

End Class
