' Rewrites one row of the SQL Server PRODUCT table, located by its product code, with a complete
' set of column values supplied by the caller. The shared Update method builds one fixed
' parameterized UPDATE statement. It binds one typed SqlParameter per placeholder, turning Nothing
' strings and empty Nullable values into DBNull, and then runs the statement once on the caller's
' connection. No state is kept between calls. The caller owns the connection and must open it
' first. Every column in the SET list is overwritten on each call, so a caller changing one field
' must still pass the current values of all the others.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT


	'***********************************************************************
	' clsIxrorioDbPRODUCT.Update: Updates table "PRODUCT"
	'************************************************************************
	Friend Shared Sub Update( _
	ByVal scConnection As SqlConnection, _
	ByVal strfldProductCode As String, _
	ByVal lngfldProductEANBarcode As Int64, _
	ByVal strfldProductGeneralStatement As String, _
	ByVal strfldProductDescription As String, _
	ByVal decfldProductFixWeight As Nullable(Of Decimal), _
	ByVal decfldProductMinWeight As Nullable(Of Decimal), _
	ByVal decfldProductMaxWeight As Nullable(Of Decimal), _
	ByVal shtfldProductMSAGrade As Nullable(Of Int16), _
	ByVal strfldProductHungStyle As String, _
	ByVal lngfldMSAGrillGradeID As Int64, _
	ByVal lngfldMSACornGradeID As Int64, _
	ByVal lngfldMSARoastGradeID As Int64, _
	ByVal lngfldMSAStirFryGradeID As Int64, _
	ByVal lngfldMSASlowCookGradeID As Int64, _
	ByVal lngfldMSAThinSliceGradeID As Int64, _
	ByVal blnfldProductActive As Boolean, _
	ByVal blnfldProductEnterPieces As Boolean, _
	ByVal decfldProductPrice As Nullable(Of Decimal), _
	ByVal blnfldProductUseExpiry As Boolean, _
	ByVal decfldProductTareWeight As Nullable(Of Decimal), _
	ByVal intfldProductTypeID As Nullable(Of Int32), _
	ByVal blnfldProductTax As Nullable(Of Boolean), _
	ByVal blnfldProductWeightBase As Nullable(Of Boolean), _
	ByVal shtfldSpecieCode As Nullable(Of Int16), _
	ByVal strfldProductPackage As String, _
	ByVal strfldProductGrade As String, _
	ByVal strfldProductAccountingCode As String, _
	ByVal decfldProductMinLevel As Nullable(Of Decimal), _
	ByVal decfldProductValue As Nullable(Of Decimal), _
	ByVal decfldProductLevel As Nullable(Of Decimal), _
	ByVal intfldProductPieces As Nullable(Of Int32), _
	ByVal decfldProductLevelWeight As Nullable(Of Decimal), _
	ByVal decfldProductMaxLevel2 As Nullable(Of Decimal), _
	ByVal dtfldProductLastWarning As Nullable(Of DateTime), _
	ByVal blnfldProductTriger As Nullable(Of Boolean), _
	ByVal dtfldProductLastPrint As Nullable(Of DateTime), _
	ByVal strfldProductLevelDays2 As String, _
	ByVal strfldProductLevelDays As String, _
	ByVal decfldProductMaxLevel As Nullable(Of Decimal), _
	ByVal decfldProductMinLevel2 As Nullable(Of Decimal), _
	ByVal blnfldProductCounter As Nullable(Of Boolean), _
	ByVal intfldProductShelfSize As Nullable(Of Int32), _
	ByVal intfldProductPicked As Nullable(Of Int32), _
	ByVal lngfldProductLocationID As Nullable(Of Int64), _
	ByVal strfldProductCustCode As String, _
	ByVal blnfldProductNonInventory As Nullable(Of Boolean), _
	ByVal decfldProductPackets As Nullable(Of Decimal), _
	ByVal decfldProductPacked As Nullable(Of Decimal), _
	ByVal strfldProductNutritionAllergens As String, _
	ByVal strfldProductNutritionIngredients As String, _
	ByVal decfldProductNutritionPotassium As Nullable(Of Decimal), _
	ByVal decfldProductNutritionSodium As Nullable(Of Decimal), _
	ByVal decfldProductNutritionSugars As Nullable(Of Decimal), _
	ByVal decfldProductNutritionCarbTotal As Nullable(Of Decimal), _
	ByVal decfldProductNutritionFat As Nullable(Of Decimal), _
	ByVal decfldProductNutritionProtein As Nullable(Of Decimal), _
	ByVal decfldProductNutritionEnergy As Nullable(Of Decimal), _
	ByVal decfldProductNutritionSize As Nullable(Of Decimal), _
	ByVal decfldProductNutritionServes As Nullable(Of Decimal), _
	ByVal lngfldProductCategoryID As Nullable(Of Int64), _
	ByVal decfldProductNutritionFatTotal As Nullable(Of Decimal), _
	ByVal decfldProductPackedWeight As Nullable(Of Decimal), _
	ByVal decfldPriceRetailCost As Nullable(Of Decimal), _
	ByVal decfldPriceRetailPrice1 As Nullable(Of Decimal), _
	ByVal decfldPriceRetailPrice2 As Nullable(Of Decimal), _
	ByVal decfldPriceRetailPrice3 As Nullable(Of Decimal), _
	ByVal decfldPriceRetailPrice4 As Nullable(Of Decimal), _
	ByVal decfldPriceRetailPrice5 As Nullable(Of Decimal), _
	ByVal decfldPriceRetailPrice6 As Nullable(Of Decimal), _
	ByVal strfldProductRetailReadyDescription As String, _
	ByVal strfldProductRetailReadyPackage As String, _
	ByVal intfldProductPickedTarget As Nullable(Of Int32), _
	ByVal decfldProductPickedTargetWeight As Nullable(Of Decimal), _
	ByVal decfldProductRetailReadyFixWeight As Nullable(Of Decimal), _
	ByVal blnfldProductPiecesDependent As Nullable(Of Boolean), _
	ByVal decfldPriceRetailPrice7 As Nullable(Of Decimal), _
	ByVal decfldPriceRetailPrice8 As Nullable(Of Decimal), _
	ByVal decfldPriceRetailPrice9 As Nullable(Of Decimal), _
	ByVal decfldPriceRetailPrice10 As Nullable(Of Decimal), _
	ByVal blnfldProductHideReplenishment As Nullable(Of Boolean), _
	ByVal intfldProductWarningDays As Nullable(Of Int32), _
	ByVal blnfldProductFrozen As Nullable(Of Boolean), _
	ByVal blnfldProductExport As Nullable(Of Boolean), _
	ByVal lngfldMSAYakinikuGradeID As Int64, _
	ByVal lngfldMSAShabuShabuGradeID As Int64, _
	ByVal blnProductIsSynch As Nullable(Of Boolean), _
	ByVal strProductLabel As String)
		' One handler pair covers both building the command and executing it. Any failure while
		' binding values or talking to the server ends up in the Catch clauses at the bottom.
		Try
			' The statement text is built only from literals. Caller values never become part of
			' it and travel only as parameters, so quotes or brackets inside a description are
			' stored as plain data.
			Dim sSQL As String
			' Each fragment starts with a space so the concatenated tokens stay apart, and only
			' the last SET item has no trailing comma. fldProductCode appears only in the WHERE
			' clause, so this method can never change a product's code. If no row has the given
			' code, nothing changes and no error is raised. If several rows share it, all of them
			' receive the same values. Every @name here must have exactly one matching parameter
			' below, because SQL Server rejects a placeholder with no parameter.
			sSQL = "UPDATE [PRODUCT] SET" _
			 & " [fldProductEANBarcode] = @fldProductEANBarcode," _
			 & " [fldProductGeneralStatement] = @fldProductGeneralStatement," _
			 & " [fldProductDescription] = @fldProductDescription," _
			 & " [fldProductFixWeight] = @fldProductFixWeight," _
			 & " [fldProductMinWeight] = @fldProductMinWeight," _
			 & " [fldProductMaxWeight] = @fldProductMaxWeight," _
			 & " [fldProductMSAGrade] = @fldProductMSAGrade," _
			 & " [fldProductHungStyle] = @fldProductHungStyle," _
			 & " [fldMSAGrillGradeID] = @fldMSAGrillGradeID," _
			 & " [fldMSACornGradeID] = @fldMSACornGradeID," _
			 & " [fldMSARoastGradeID] = @fldMSARoastGradeID," _
			 & " [fldMSAStirFryGradeID] = @fldMSAStirFryGradeID," _
			 & " [fldMSASlowCookGradeID] = @fldMSASlowCookGradeID," _
			 & " [fldMSAThinSliceGradeID] = @fldMSAThinSliceGradeID," _
			 & " [fldProductActive] = @fldProductActive," _
			 & " [fldProductEnterPieces] = @fldProductEnterPieces," _
			 & " [fldProductPrice] = @fldProductPrice," _
			 & " [fldProductUseExpiry] = @fldProductUseExpiry," _
			 & " [fldProductTareWeight] = @fldProductTareWeight," _
			 & " [fldProductTypeID] = @fldProductTypeID," _
			 & " [fldProductTax] = @fldProductTax," _
			 & " [fldProductWeightBase] = @fldProductWeightBase," _
			 & " [fldSpecieCode] = @fldSpecieCode," _
			 & " [fldProductPackage] = @fldProductPackage," _
			 & " [fldProductGrade] = @fldProductGrade," _
			 & " [fldProductAccountingCode] = @fldProductAccountingCode," _
			 & " [fldProductMinLevel] = @fldProductMinLevel," _
			 & " [fldProductValue] = @fldProductValue," _
			 & " [fldProductLevel] = @fldProductLevel," _
			 & " [fldProductPieces] = @fldProductPieces," _
			 & " [fldProductLevelWeight] = @fldProductLevelWeight," _
			 & " [fldProductMaxLevel2] = @fldProductMaxLevel2," _
			 & " [fldProductLastWarning] = @fldProductLastWarning," _
			 & " [fldProductTriger] = @fldProductTriger," _
			 & " [fldProductLastPrint] = @fldProductLastPrint," _
			 & " [fldProductLevelDays2] = @fldProductLevelDays2," _
			 & " [fldProductLevelDays] = @fldProductLevelDays," _
			 & " [fldProductMaxLevel] = @fldProductMaxLevel," _
			 & " [fldProductMinLevel2] = @fldProductMinLevel2," _
			 & " [fldProductCounter] = @fldProductCounter," _
			 & " [fldProductShelfSize] = @fldProductShelfSize," _
			 & " [fldProductPicked] = @fldProductPicked," _
			 & " [fldProductLocationID] = @fldProductLocationID," _
			 & " [fldProductCustCode] = @fldProductCustCode," _
			 & " [fldProductNonInventory] = @fldProductNonInventory," _
			 & " [fldProductPackets] = @fldProductPackets," _
			 & " [fldProductPacked] = @fldProductPacked," _
			 & " [fldProductNutritionAllergens] = @fldProductNutritionAllergens," _
			 & " [fldProductNutritionIngredients] = @fldProductNutritionIngredients," _
			 & " [fldProductNutritionPotassium] = @fldProductNutritionPotassium," _
			 & " [fldProductNutritionSodium] = @fldProductNutritionSodium," _
			 & " [fldProductNutritionSugars] = @fldProductNutritionSugars," _
			 & " [fldProductNutritionCarbTotal] = @fldProductNutritionCarbTotal," _
			 & " [fldProductNutritionFat] = @fldProductNutritionFat," _
			 & " [fldProductNutritionProtein] = @fldProductNutritionProtein," _
			 & " [fldProductNutritionEnergy] = @fldProductNutritionEnergy," _
			 & " [fldProductNutritionSize] = @fldProductNutritionSize," _
			 & " [fldProductNutritionServes] = @fldProductNutritionServes," _
			 & " [fldProductCategoryID] = @fldProductCategoryID," _
			 & " [fldProductNutritionFatTotal] = @fldProductNutritionFatTotal," _
			 & " [fldProductPackedWeight] = @fldProductPackedWeight," _
			 & " [fldPriceRetailCost] = @fldPriceRetailCost," _
			 & " [fldPriceRetailPrice1] = @fldPriceRetailPrice1," _
			 & " [fldPriceRetailPrice2] = @fldPriceRetailPrice2," _
			 & " [fldPriceRetailPrice3] = @fldPriceRetailPrice3," _
			 & " [fldPriceRetailPrice4] = @fldPriceRetailPrice4," _
			 & " [fldPriceRetailPrice5] = @fldPriceRetailPrice5," _
			 & " [fldPriceRetailPrice6] = @fldPriceRetailPrice6," _
			 & " [fldProductRetailReadyDescription] = @fldProductRetailReadyDescription," _
			 & " [fldProductRetailReadyPackage] = @fldProductRetailReadyPackage," _
			 & " [fldProductPickedTarget] = @fldProductPickedTarget," _
			 & " [fldProductPickedTargetWeight] = @fldProductPickedTargetWeight," _
			 & " [fldProductRetailReadyFixWeight] = @fldProductRetailReadyFixWeight," _
			 & " [fldProductPiecesDependent] = @fldProductPiecesDependent," _
			 & " [fldPriceRetailPrice7] = @fldPriceRetailPrice7," _
			 & " [fldPriceRetailPrice8] = @fldPriceRetailPrice8," _
			 & " [fldPriceRetailPrice9] = @fldPriceRetailPrice9," _
			 & " [fldPriceRetailPrice10] = @fldPriceRetailPrice10," _
			 & " [fldProductHideReplenishment] = @fldProductHideReplenishment," _
			 & " [fldProductWarningDays] = @fldProductWarningDays," _
			 & " [fldProductFrozen] = @fldProductFrozen," _
			 & " [fldProductExport] = @fldProductExport," _
			 & " [fldMSAYakinikuGradeID] = @fldMSAYakinikuGradeID," _
			 & " [fldMSAShabuShabuGradeID] = @fldMSAShabuShabuGradeID," _
			 & " [ProductIsSynch] = @ProductIsSynch," _
			 & " [ProductLabel] = @ProductLabel" _
			 & " WHERE [fldProductCode] = @fldProductCode"
			' Using disposes the command even when ExecuteNonQuery throws. The connection passed
			' in is not closed or disposed here and stays under the caller's control. No
			' Transaction is assigned to the command, so it can only run when the connection has
			' no pending local transaction. Otherwise SqlClient refuses to execute it.
			Using sqlcmd As New SqlCommand(sSQL, scConnection)
				' Fifteen seconds is half the SqlCommand default of thirty. If the server is still
				' blocked or busy when it expires, a SqlException is raised and reaches the
				' general handler, where it is wrapped.
				sqlcmd.CommandTimeout = 15
				' This is the row key used by the WHERE clause. Parameters are bound by name, so
				' adding it first, ahead of the SET values, does not matter. No Size is given, so
				' SqlClient infers the length from the string. Whether the match ignores case
				' depends on the column's collation. Unlike the optional strings further down,
				' this value and the next three are not checked for Nothing. A Nothing value
				' leaves the parameter without a value, and SQL Server then reports it as not
				' supplied, which surfaces as the wrapped exception.
				sqlcmd.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
				' The barcode is a non-nullable Int64, so the column always receives a number and
				' cannot be set to NULL through this method. A 13-digit barcode fits easily, since
				' Int64 holds up to 19 digits.
				sqlcmd.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = lngfldProductEANBarcode
				' This one and the description on the next line must be real strings, for the same
				' reason as the product code: Nothing would leave the parameter unsupplied.
				sqlcmd.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = strfldProductGeneralStatement
				' VarChar parameters are sent as non-Unicode text. Characters the database code
				' page cannot represent may be replaced on storage. Only ProductLabel at the end
				' is sent as NVarChar.
				sqlcmd.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = strfldProductDescription
				' This is the pattern for every Nullable argument. An empty Nullable sends DBNull,
				' so the column becomes NULL, while a present value is sent as is. The Money type
				' keeps four decimal places, so a weight of 12.34567 is stored as 12.3457. Values
				' beyond the money range of about plus or minus 922 trillion make the server raise
				' an error.
				If Not decfldProductFixWeight.HasValue Then
					sqlcmd.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = System.DBNull.Value
				Else
					' Assigning the Nullable to Value boxes the Decimal it holds, so SqlClient
					' sees a plain Decimal rather than a Nullable wrapper.
					sqlcmd.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = decfldProductFixWeight
				End If
				' The minimum and maximum weights are written independently. Nothing here checks
				' that the minimum is below the maximum or that the fixed weight lies between
				' them.
				If Not decfldProductMinWeight.HasValue Then
					sqlcmd.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = decfldProductMinWeight
				End If
				If Not decfldProductMaxWeight.HasValue Then
					sqlcmd.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = decfldProductMaxWeight
				End If
				' SmallInt has the same range as Int16, minus 32768 to 32767, so any value that
				' reaches this parameter fits without overflow.
				If Not shtfldProductMSAGrade.HasValue Then
					sqlcmd.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = shtfldProductMSAGrade
				End If
				' For optional strings only Nothing is mapped to NULL. Any other string, whatever
				' its content, is stored as given.
				If strfldProductHungStyle Is Nothing Then
					sqlcmd.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = strfldProductHungStyle
				End If
				' The six grade IDs here, and the two near the end, are non-nullable Int64
				' arguments. They are always written as numbers and can never be cleared to NULL
				' through this method, so callers must pass the existing values when they mean to
				' leave these grades unchanged.
				sqlcmd.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = lngfldMSAGrillGradeID
				sqlcmd.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = lngfldMSACornGradeID
				sqlcmd.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = lngfldMSARoastGradeID
				sqlcmd.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = lngfldMSAStirFryGradeID
				sqlcmd.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = lngfldMSASlowCookGradeID
				sqlcmd.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = lngfldMSAThinSliceGradeID
				' Bit parameters take a Boolean: True is stored as 1 and False as 0. The active
				' flag is non-nullable, so every update writes one or the other.
				sqlcmd.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = blnfldProductActive
				sqlcmd.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = blnfldProductEnterPieces
				' Price follows the Money rules above. For example, 4.99999 is stored as 5.0000
				' after rounding to four places.
				If Not decfldProductPrice.HasValue Then
					sqlcmd.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = decfldProductPrice
				End If
				' UseExpiry is non-nullable like Active and EnterPieces, so it always receives 1
				' or 0.
				sqlcmd.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = blnfldProductUseExpiry
				If Not decfldProductTareWeight.HasValue Then
					sqlcmd.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = decfldProductTareWeight
				End If
				' An Int32 value always fits the Int column, because the two types share the same
				' range.
				If Not intfldProductTypeID.HasValue Then
					sqlcmd.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
				End If
				' A Nullable Boolean gives three stored states: NULL when empty, 1 for True and 0
				' for False. Readers of this column must therefore handle NULL as well as the two
				' bit values.
				If Not blnfldProductTax.HasValue Then
					sqlcmd.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = blnfldProductTax
				End If
				If Not blnfldProductWeightBase.HasValue Then
					sqlcmd.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = blnfldProductWeightBase
				End If
				' Species code follows the SmallInt rules described above, with NULL when the
				' Nullable is empty.
				If Not shtfldSpecieCode.HasValue Then
					sqlcmd.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
				End If
				' Package, grade and accounting code are optional strings. Each one becomes NULL
				' only when the argument is Nothing.
				If strfldProductPackage Is Nothing Then
					sqlcmd.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = strfldProductPackage
				End If
				If strfldProductGrade Is Nothing Then
					sqlcmd.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = strfldProductGrade
				End If
				If strfldProductAccountingCode Is Nothing Then
					sqlcmd.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = strfldProductAccountingCode
				End If
				' The stock-level figures from here on are stored as Money. Whole quantities keep
				' four decimal places, so 10 is stored as 10.0000 and reads back as a Decimal with
				' that scale.
				If Not decfldProductMinLevel.HasValue Then
					sqlcmd.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = decfldProductMinLevel
				End If
				If Not decfldProductValue.HasValue Then
					sqlcmd.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = decfldProductValue
				End If
				If Not decfldProductLevel.HasValue Then
					sqlcmd.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = decfldProductLevel
				End If
				' A piece count is an Int, so fractional counts cannot be stored here, unlike the
				' Money-typed level fields around it.
				If Not intfldProductPieces.HasValue Then
					sqlcmd.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = intfldProductPieces
				End If
				If Not decfldProductLevelWeight.HasValue Then
					sqlcmd.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = decfldProductLevelWeight
				End If
				' The second maximum level is bound separately from the first. Nothing in this
				' method relates the two or checks them against the minimum levels.
				If Not decfldProductMaxLevel2.HasValue Then
					sqlcmd.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = decfldProductMaxLevel2
				End If
				' The SQL datetime type covers a narrower range than .NET DateTime. A value such
				' as DateTime.MinValue is rejected by the server and comes back as the wrapped
				' exception. Stored times are also rounded to steps of about 3 milliseconds, so a
				' value read back may differ slightly from the one written.
				If Not dtfldProductLastWarning.HasValue Then
					sqlcmd.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = dtfldProductLastWarning
				End If
				If Not blnfldProductTriger.HasValue Then
					sqlcmd.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = blnfldProductTriger
				End If
				' Because every column is overwritten on each call, passing an empty Nullable here
				' erases any previously recorded last-print time. Callers that only edit other
				' fields should pass the current value.
				If Not dtfldProductLastPrint.HasValue Then
					sqlcmd.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = dtfldProductLastPrint
				End If
				' Both level-days strings follow the Nothing-to-NULL rule. The text is stored
				' exactly as given, without any parsing or validation here.
				If strfldProductLevelDays2 Is Nothing Then
					sqlcmd.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = strfldProductLevelDays2
				End If
				If strfldProductLevelDays Is Nothing Then
					sqlcmd.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = strfldProductLevelDays
				End If
				If Not decfldProductMaxLevel.HasValue Then
					sqlcmd.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = decfldProductMaxLevel
				End If
				If Not decfldProductMinLevel2.HasValue Then
					sqlcmd.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = decfldProductMinLevel2
				End If
				If Not blnfldProductCounter.HasValue Then
					sqlcmd.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = blnfldProductCounter
				End If
				' Shelf size and picked counts are Int columns and fit the Int32 range.
				If Not intfldProductShelfSize.HasValue Then
					sqlcmd.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = intfldProductShelfSize
				End If
				If Not intfldProductPicked.HasValue Then
					sqlcmd.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = intfldProductPicked
				End If
				' Unlike the grade IDs, the location ID is a Nullable Int64, so this column can be
				' cleared to NULL by passing an empty value.
				If Not lngfldProductLocationID.HasValue Then
					sqlcmd.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = lngfldProductLocationID
				End If
				If strfldProductCustCode Is Nothing Then
					sqlcmd.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = strfldProductCustCode
				End If
				' NonInventory is another three-state flag: NULL, 1 or 0.
				If Not blnfldProductNonInventory.HasValue Then
					sqlcmd.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = blnfldProductNonInventory
				End If
				' Packet and packed counts are stored as Money, so fractional quantities survive
				' up to four decimal places.
				If Not decfldProductPackets.HasValue Then
					sqlcmd.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = decfldProductPackets
				End If
				If Not decfldProductPacked.HasValue Then
					sqlcmd.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = decfldProductPacked
				End If
				' No Size is set, so the parameter length follows the text. Allergen or ingredient
				' text longer than the column allows makes SQL Server raise a truncation error
				' instead of storing a shortened value.
				If strfldProductNutritionAllergens Is Nothing Then
					sqlcmd.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = strfldProductNutritionAllergens
				End If
				If strfldProductNutritionIngredients Is Nothing Then
					sqlcmd.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = strfldProductNutritionIngredients
				End If
				' All nutrition amounts use the Money rounding rule. For example, 0.123456 is
				' stored as 0.1235, so precision beyond four decimal places is lost on every save.
				If Not decfldProductNutritionPotassium.HasValue Then
					sqlcmd.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = decfldProductNutritionPotassium
				End If
				If Not decfldProductNutritionSodium.HasValue Then
					sqlcmd.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = decfldProductNutritionSodium
				End If
				If Not decfldProductNutritionSugars.HasValue Then
					sqlcmd.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = decfldProductNutritionSugars
				End If
				If Not decfldProductNutritionCarbTotal.HasValue Then
					sqlcmd.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = decfldProductNutritionCarbTotal
				End If
				If Not decfldProductNutritionFat.HasValue Then
					sqlcmd.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = decfldProductNutritionFat
				End If
				If Not decfldProductNutritionProtein.HasValue Then
					sqlcmd.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = decfldProductNutritionProtein
				End If
				If Not decfldProductNutritionEnergy.HasValue Then
					sqlcmd.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = decfldProductNutritionEnergy
				End If
				If Not decfldProductNutritionSize.HasValue Then
					sqlcmd.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = decfldProductNutritionSize
				End If
				If Not decfldProductNutritionServes.HasValue Then
					sqlcmd.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = decfldProductNutritionServes
				End If
				' Category ID is a Nullable Int64, so passing an empty value clears the category
				' to NULL.
				If Not lngfldProductCategoryID.HasValue Then
					sqlcmd.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
				End If
				If Not decfldProductNutritionFatTotal.HasValue Then
					sqlcmd.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = decfldProductNutritionFatTotal
				End If
				If Not decfldProductPackedWeight.HasValue Then
					sqlcmd.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = decfldProductPackedWeight
				End If
				' The retail cost and the ten retail prices follow the same Money and NULL rules.
				' Each price is bound independently, and no ordering between them is checked.
				If Not decfldPriceRetailCost.HasValue Then
					sqlcmd.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = decfldPriceRetailCost
				End If
				' Prices 1 to 6 are bound here, and prices 7 to 10 further down. Since binding is
				' by name, the order in which parameters are added does not matter.
				If Not decfldPriceRetailPrice1.HasValue Then
					sqlcmd.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = decfldPriceRetailPrice1
				End If
				If Not decfldPriceRetailPrice2.HasValue Then
					sqlcmd.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = decfldPriceRetailPrice2
				End If
				If Not decfldPriceRetailPrice3.HasValue Then
					sqlcmd.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = decfldPriceRetailPrice3
				End If
				If Not decfldPriceRetailPrice4.HasValue Then
					sqlcmd.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = decfldPriceRetailPrice4
				End If
				If Not decfldPriceRetailPrice5.HasValue Then
					sqlcmd.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = decfldPriceRetailPrice5
				End If
				If Not decfldPriceRetailPrice6.HasValue Then
					sqlcmd.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = decfldPriceRetailPrice6
				End If
				' The retail-ready description and package are optional strings. Each becomes NULL
				' only for Nothing and is otherwise stored as given.
				If strfldProductRetailReadyDescription Is Nothing Then
					sqlcmd.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = strfldProductRetailReadyDescription
				End If
				If strfldProductRetailReadyPackage Is Nothing Then
					sqlcmd.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = strfldProductRetailReadyPackage
				End If
				' The picked target count is an Int, and its target weight on the next branch is
				' Money, so the weight keeps four decimal places while the count stays whole.
				If Not intfldProductPickedTarget.HasValue Then
					sqlcmd.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = intfldProductPickedTarget
				End If
				If Not decfldProductPickedTargetWeight.HasValue Then
					sqlcmd.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = decfldProductPickedTargetWeight
				End If
				' The retail-ready fixed weight is bound separately from the plain fixed weight
				' near the top. This method never copies or derives one from the other.
				If Not decfldProductRetailReadyFixWeight.HasValue Then
					sqlcmd.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = decfldProductRetailReadyFixWeight
				End If
				' PiecesDependent is a three-state flag, like the other Nullable Boolean
				' parameters.
				If Not blnfldProductPiecesDependent.HasValue Then
					sqlcmd.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = blnfldProductPiecesDependent
				End If
				' These are the remaining retail price tiers 7 to 10, with the same Money rounding
				' and NULL handling as tiers 1 to 6.
				If Not decfldPriceRetailPrice7.HasValue Then
					sqlcmd.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = decfldPriceRetailPrice7
				End If
				If Not decfldPriceRetailPrice8.HasValue Then
					sqlcmd.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = decfldPriceRetailPrice8
				End If
				If Not decfldPriceRetailPrice9.HasValue Then
					sqlcmd.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = decfldPriceRetailPrice9
				End If
				If Not decfldPriceRetailPrice10.HasValue Then
					sqlcmd.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = decfldPriceRetailPrice10
				End If
				' HideReplenishment follows the three-state rule: NULL when empty, otherwise 1 or
				' 0.
				If Not blnfldProductHideReplenishment.HasValue Then
					sqlcmd.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = blnfldProductHideReplenishment
				End If
				' Warning days is an Int. An empty Nullable stores NULL rather than zero.
				If Not intfldProductWarningDays.HasValue Then
					sqlcmd.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = intfldProductWarningDays
				End If
				' Frozen and Export are independent three-state flags. This method stores them as
				' given and does not check them against each other.
				If Not blnfldProductFrozen.HasValue Then
					sqlcmd.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = blnfldProductFrozen
				End If
				If Not blnfldProductExport.HasValue Then
					sqlcmd.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = blnfldProductExport
				End If
				' These two grade IDs are non-nullable, like the six above, so they are always
				' written as numbers.
				sqlcmd.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = lngfldMSAYakinikuGradeID
				sqlcmd.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = lngfldMSAShabuShabuGradeID
				' This parameter and the next one drop the fld prefix, both in their names and in
				' the statement text. A new column must keep its placeholder and parameter name
				' identical, whatever prefix style it uses.
				If Not blnProductIsSynch.HasValue Then
					sqlcmd.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = blnProductIsSynch
				End If
				' ProductLabel is the only parameter sent as NVarChar, so its text travels as
				' Unicode. Nothing still maps to NULL.
				If strProductLabel Is Nothing Then
					sqlcmd.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					sqlcmd.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = strProductLabel
				End If
				' The affected-row count is discarded, so a product code that matches no row
				' returns normally with nothing changed. Callers that need to confirm the update
				' happened have to check for the row themselves.
				sqlcmd.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Rethrowing here keeps a thread abort as its own exception type instead of letting
			' the general clause below wrap it. This clause must stay ahead of the
			' System.Exception clause, or that broader clause would catch the abort first.
			Throw
		Catch ex As System.Exception
			' Every other failure, such as a SqlException, timeout, closed connection or invalid
			' value, is rethrown as an ApplicationException. Its message starts with the method
			' and table name, and the original exception is kept as InnerException. Callers that
			' need SQL Server error numbers must read InnerException, because a Catch for
			' SqlException around this call will not match.
			Throw New System.ApplicationException("clsIxrorioDbPRODUCT.Update: Error updating record in table ""PRODUCT"": " & ex.Message, ex)
		End Try
	End Sub

End Class
