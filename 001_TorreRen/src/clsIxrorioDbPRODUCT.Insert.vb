' Writes one product record into the PRODUCT table through a fixed, parameterized INSERT
' statement, binding each argument of the shared Insert method to a typed SQL parameter. Control
' runs in one pass: the SQL text is built, a command is created on the caller's connection, each
' value is bound, and the statement runs once. For nullable arguments, Nothing is bound as DBNull.
' The class keeps no state, so calls are independent. The caller must open the connection before
' the call and still owns it afterwards. Any failure other than a thread abort reaches the caller
' as ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

	'*************************************************************************************************************
	' Insert a row into "PRODUCT" table in the database. 
	' 
	'	Returns:	
	'		Nothing.
	'	Parameters:
	'		strfldProductCode				- Value for fldProductCode column.
	'		lngfldProductEANBarcode			- Value for fldProductEANBarcode column.
	'		strfldProductGeneralStatement	- Value for fldProductGeneralStatement column.
	'		strfldProductDescription		- Value for fldProductDescription column.
	'		decfldProductFixWeight			- Value for fldProductFixWeight column.
	'		decfldProductMinWeight			- Value for fldProductMinWeight column.
	'		decfldProductMaxWeight			- Value for fldProductMaxWeight column.
	'		shtfldProductMSAGrade			- Value for fldProductMSAGrade column.
	'		strfldProductHungStyle			- Value for fldProductHungStyle column.
	'		lngfldMSAGrillGradeID			- Value for fldMSAGrillGradeID column.
	'		lngfldMSACornGradeID			- Value for fldMSACornGradeID column.
	'		lngfldMSARoastGradeID			- Value for fldMSARoastGradeID column.
	'		lngfldMSAStirFryGradeID			- Value for fldMSAStirFryGradeID column.
	'		lngfldMSASlowCookGradeID		- Value for fldMSASlowCookGradeID column.
	'		lngfldMSAThinSliceGradeID		- Value for fldMSAThinSliceGradeID column.
	'		blnfldProductActive				- Value for fldProductActive column.
	'		blnfldProductEnterPieces		- Value for fldProductEnterPieces column.
	'		decfldProductPrice				- Value for fldProductPrice column.
	'		blnfldProductUseExpiry			- Value for fldProductUseExpiry column.
	'		decfldProductTareWeight			- Value for fldProductTareWeight column.
	'		intfldProductTypeID				- Value for fldProductTypeID column.
	'		blnfldProductTax				- Value for fldProductTax column.
	'		blnfldProductWeightBase			- Value for fldProductWeightBase column.
	'		shtfldSpecieCode				- Value for fldSpecieCode column.
	'		strfldProductPackage			- Value for fldProductPackage column.
	'		strfldProductGrade				- Value for fldProductGrade column.
	'		strfldProductAccountingCode		- Value for fldProductAccountingCode column.
	'		decfldProductMinLevel			- Value for fldProductMinLevel column.
	'		decfldProductValue				- Value for fldProductValue column.
	'		decfldProductLevel				- Value for fldProductLevel column.
	'		intfldProductPieces				- Value for fldProductPieces column.
	'		decfldProductLevelWeight		- Value for fldProductLevelWeight column.
	'		decfldProductMaxLevel2			- Value for fldProductMaxLevel2 column.
	'		dtfldProductLastWarning			- Value for fldProductLastWarning column.
	'		blnfldProductTriger				- Value for fldProductTriger column.
	'		dtfldProductLastPrint			- Value for fldProductLastPrint column.
	'		strfldProductLevelDays2			- Value for fldProductLevelDays2 column.
	'		strfldProductLevelDays			- Value for fldProductLevelDays column.
	'		decfldProductMaxLevel			- Value for fldProductMaxLevel column.
	'		decfldProductMinLevel2			- Value for fldProductMinLevel2 column.
	'		blnfldProductCounter			- Value for fldProductCounter column.
	'		intfldProductShelfSize			- Value for fldProductShelfSize column.
	'		intfldProductPicked				- Value for fldProductPicked column.
	'		lngfldProductLocationID			- Value for fldProductLocationID column.
	'		strfldProductCustCode			- Value for fldProductCustCode column.
	'		blnfldProductNonInventory		- Value for fldProductNonInventory column.
	'		decfldProductPackets			- Value for fldProductPackets column.
	'		decfldProductPacked				- Value for fldProductPacked column.
	'		strfldProductNutritionAllergens			- Value for fldProductNutritionAllergens column.
	'		strfldProductNutritionIngredients		- Value for fldProductNutritionIngredients column.
	'		decfldProductNutritionPotassium			- Value for fldProductNutritionPotassium column.
	'		decfldProductNutritionSodium			- Value for fldProductNutritionSodium column.
	'		decfldProductNutritionSugars			- Value for fldProductNutritionSugars column.
	'		decfldProductNutritionCarbTotal			- Value for fldProductNutritionCarbTotal column.
	'		decfldProductNutritionFat				- Value for fldProductNutritionFat column.
	'		decfldProductNutritionProtein			- Value for fldProductNutritionProtein column.
	'		decfldProductNutritionEnergy			- Value for fldProductNutritionEnergy column.
	'		decfldProductNutritionSize				- Value for fldProductNutritionSize column.
	'		decfldProductNutritionServes			- Value for fldProductNutritionServes column.
	'		lngfldProductCategoryID			- Value for fldProductCategoryID column.
	'		decfldProductNutritionFatTotal	- Value for fldProductNutritionFatTotal column.
	'		decfldProductPackedWeight		- Value for fldProductPackedWeight column.
	'		decfldPriceRetailCost			- Value for fldPriceRetailCost column.
	'		decfldPriceRetailPrice1			- Value for fldPriceRetailPrice1 column.
	'		decfldPriceRetailPrice2			- Value for fldPriceRetailPrice2 column.
	'		decfldPriceRetailPrice3			- Value for fldPriceRetailPrice3 column.
	'		decfldPriceRetailPrice4			- Value for fldPriceRetailPrice4 column.
	'		decfldPriceRetailPrice5			- Value for fldPriceRetailPrice5 column.
	'		decfldPriceRetailPrice6			- Value for fldPriceRetailPrice6 column.
	'		strfldProductRetailReadyDescription	- Value for fldProductRetailReadyDescription column.
	'		strfldProductRetailReadyPackage		- Value for fldProductRetailReadyPackage column.
	'		intfldProductPickedTarget			- Value for fldProductPickedTarget column.
	'		decfldProductPickedTargetWeight		- Value for fldProductPickedTargetWeight column.
	'		decfldProductRetailReadyFixWeight	- Value for fldProductRetailReadyFixWeight column.
	'		blnfldProductPiecesDependent		- Value for fldProductPiecesDependent column.
	'		decfldPriceRetailPrice7				- Value for fldPriceRetailPrice7 column.
	'		decfldPriceRetailPrice8				- Value for fldPriceRetailPrice8 column.
	'		decfldPriceRetailPrice9				- Value for fldPriceRetailPrice9 column.
	'		decfldPriceRetailPrice10			- Value for fldPriceRetailPrice10 column.
	'		blnfldProductHideReplenishment		- Value for fldProductHideReplenishment column.
	'		intfldProductWarningDays			- Value for fldProductWarningDays column.
	'		blnfldProductFrozen					- Value for fldProductFrozen column.
	'		blnfldProductExport					- Value for fldProductExport column.
	'		lngfldMSAYakinikuGradeID			- Value for fldMSAYakinikuGradeID column.
	'		lngfldMSAShabuShabuGradeID			- Value for fldMSAShabuShabuGradeID column.
	'		blnProductIsSynch					- Value for ProductIsSynch column.
	'		strProductLabel						- Value for ProductLabel column.
	' 	Throws:
	'		ApplicationException
	'		Throws an exception if the record could not be inserted.
	'
	'*************************************************************************************************************
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
							ByVal strfldProductCode As String, _
							ByVal lngfldProductEANBarcode As Long, _
							ByVal strfldProductGeneralStatement As String, _
							ByVal strfldProductDescription As String, _
							ByVal decfldProductFixWeight As Decimal?, _
							ByVal decfldProductMinWeight As Decimal?, _
							ByVal decfldProductMaxWeight As Decimal?, _
							ByVal shtfldProductMSAGrade As Int16?, _
							ByVal strfldProductHungStyle As String, _
							ByVal lngfldMSAGrillGradeID As Long, _
							ByVal lngfldMSACornGradeID As Long, _
							ByVal lngfldMSARoastGradeID As Long, _
							ByVal lngfldMSAStirFryGradeID As Long, _
							ByVal lngfldMSASlowCookGradeID As Long, _
							ByVal lngfldMSAThinSliceGradeID As Long, _
							ByVal blnfldProductActive As Boolean, _
							ByVal blnfldProductEnterPieces As Boolean, _
							ByVal decfldProductPrice As Decimal?, _
							ByVal blnfldProductUseExpiry As Boolean, _
							ByVal decfldProductTareWeight As Decimal?, _
							ByVal intfldProductTypeID As Nullable(Of Integer), _
							ByVal blnfldProductTax As Boolean?, _
							ByVal blnfldProductWeightBase As Boolean?, _
							ByVal shtfldSpecieCode As Nullable(Of Int16), _
							ByVal strfldProductPackage As String, _
							ByVal strfldProductGrade As String, _
							ByVal strfldProductAccountingCode As String, _
							ByVal decfldProductMinLevel As Decimal?, _
							ByVal decfldProductValue As Decimal?, _
							ByVal decfldProductLevel As Decimal?, _
							ByVal intfldProductPieces As Nullable(Of Integer), _
							ByVal decfldProductLevelWeight As Decimal?, _
							ByVal decfldProductMaxLevel2 As Decimal?, _
							ByVal dtfldProductLastWarning As Nullable(Of DateTime), _
							ByVal blnfldProductTriger As Boolean?, _
							ByVal dtfldProductLastPrint As Nullable(Of DateTime), _
							ByVal strfldProductLevelDays2 As String, _
							ByVal strfldProductLevelDays As String, _
							ByVal decfldProductMaxLevel As Decimal?, _
							ByVal decfldProductMinLevel2 As Decimal?, _
							ByVal blnfldProductCounter As Boolean?, _
							ByVal intfldProductShelfSize As Nullable(Of Integer), _
							ByVal intfldProductPicked As Nullable(Of Integer), _
							ByVal lngfldProductLocationID As Nullable(Of Long), _
							ByVal strfldProductCustCode As String, _
							ByVal blnfldProductNonInventory As Boolean?, _
							ByVal decfldProductPackets As Decimal?, _
							ByVal decfldProductPacked As Decimal?, _
							ByVal strfldProductNutritionAllergens As String, _
							ByVal strfldProductNutritionIngredients As String, _
							ByVal decfldProductNutritionPotassium As Decimal?, _
							ByVal decfldProductNutritionSodium As Decimal?, _
							ByVal decfldProductNutritionSugars As Decimal?, _
							ByVal decfldProductNutritionCarbTotal As Decimal?, _
							ByVal decfldProductNutritionFat As Decimal?, _
							ByVal decfldProductNutritionProtein As Decimal?, _
							ByVal decfldProductNutritionEnergy As Decimal?, _
							ByVal decfldProductNutritionSize As Decimal?, _
							ByVal decfldProductNutritionServes As Decimal?, _
							ByVal lngfldProductCategoryID As Nullable(Of Long), _
							ByVal decfldProductNutritionFatTotal As Decimal?, _
							ByVal decfldProductPackedWeight As Decimal?, _
							ByVal decfldPriceRetailCost As Decimal?, _
							ByVal decfldPriceRetailPrice1 As Decimal?, _
							ByVal decfldPriceRetailPrice2 As Decimal?, _
							ByVal decfldPriceRetailPrice3 As Decimal?, _
							ByVal decfldPriceRetailPrice4 As Decimal?, _
							ByVal decfldPriceRetailPrice5 As Decimal?, _
							ByVal decfldPriceRetailPrice6 As Decimal?, _
							ByVal strfldProductRetailReadyDescription As String, _
							ByVal strfldProductRetailReadyPackage As String, _
							ByVal intfldProductPickedTarget As Nullable(Of Integer), _
							ByVal decfldProductPickedTargetWeight As Decimal?, _
							ByVal decfldProductRetailReadyFixWeight As Decimal?, _
							ByVal blnfldProductPiecesDependent As Boolean?, _
							ByVal decfldPriceRetailPrice7 As Decimal?, _
							ByVal decfldPriceRetailPrice8 As Decimal?, _
							ByVal decfldPriceRetailPrice9 As Decimal?, _
							ByVal decfldPriceRetailPrice10 As Decimal?, _
							ByVal blnfldProductHideReplenishment As Boolean?, _
							ByVal intfldProductWarningDays As Int32?, _
							ByVal blnfldProductFrozen As Boolean?, _
							ByVal blnfldProductExport As Boolean?, _
							ByVal lngfldMSAYakinikuGradeID As Long, _
							ByVal lngfldMSAShabuShabuGradeID As Long, _
							ByVal blnProductIsSynch As Boolean?, _
							ByVal strProductLabel As String)

		' The Try covers the whole body, so an error raised while the command is built, bound or
		' executed passes through the same two handlers at the end. The method returns no status
		' value: either the row is written or an exception is thrown.
		Try

			' The statement text is a constant. No argument value is concatenated into it, so
			' quotes, brackets or semicolons inside the string arguments reach SQL Server only as
			' parameter data and need no escaping here. Each column in the first list pairs by
			' position with the placeholder at the same position in the VALUES list. Adding or
			' removing a column therefore means editing both lists at the same position and adding
			' the matching parameter below.
			Dim strSQL As String

			'Setup the SQL statement.
			strSQL = "INSERT INTO [PRODUCT] " & _
						"(" & _
                        "[fldProductCode], " & _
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
                        "[ProductLabel]" & _
					") " & _
                        "VALUES " & _
                        "(" & _
                        "@fldProductCode, " & _
                        "@fldProductEANBarcode, " & _
                        "@fldProductGeneralStatement, " & _
                        "@fldProductDescription, " & _
                        "@fldProductFixWeight, " & _
                        "@fldProductMinWeight, " & _
                        "@fldProductMaxWeight, " & _
                        "@fldProductMSAGrade, " & _
                        "@fldProductHungStyle, " & _
                        "@fldMSAGrillGradeID, " & _
                        "@fldMSACornGradeID, " & _
                        "@fldMSARoastGradeID, " & _
                        "@fldMSAStirFryGradeID, " & _
                        "@fldMSASlowCookGradeID, " & _
                        "@fldMSAThinSliceGradeID, " & _
                        "@fldProductActive, " & _
                        "@fldProductEnterPieces, " & _
                        "@fldProductPrice, " & _
                        "@fldProductUseExpiry, " & _
                        "@fldProductTareWeight, " & _
                        "@fldProductTypeID, " & _
                        "@fldProductTax, " & _
                        "@fldProductWeightBase, " & _
                        "@fldSpecieCode, " & _
                        "@fldProductPackage, " & _
                        "@fldProductGrade, " & _
                        "@fldProductAccountingCode, " & _
                        "@fldProductMinLevel, " & _
                        "@fldProductValue, " & _
                        "@fldProductLevel, " & _
                        "@fldProductPieces, " & _
                        "@fldProductLevelWeight, " & _
                        "@fldProductMaxLevel2, " & _
                        "@fldProductLastWarning, " & _
                        "@fldProductTriger, " & _
                        "@fldProductLastPrint, " & _
                        "@fldProductLevelDays2, " & _
                        "@fldProductLevelDays, " & _
                        "@fldProductMaxLevel, " & _
                        "@fldProductMinLevel2, " & _
                        "@fldProductCounter, " & _
                        "@fldProductShelfSize, " & _
                        "@fldProductPicked, " & _
                        "@fldProductLocationID, " & _
                        "@fldProductCustCode, " & _
                        "@fldProductNonInventory, " & _
                        "@fldProductPackets, " & _
                        "@fldProductPacked, " & _
                        "@fldProductNutritionAllergens, " & _
                        "@fldProductNutritionIngredients, " & _
                        "@fldProductNutritionPotassium, " & _
                        "@fldProductNutritionSodium, " & _
                        "@fldProductNutritionSugars, " & _
                        "@fldProductNutritionCarbTotal, " & _
                        "@fldProductNutritionFat, " & _
                        "@fldProductNutritionProtein, " & _
                        "@fldProductNutritionEnergy, " & _
                        "@fldProductNutritionSize, " & _
                        "@fldProductNutritionServes, " & _
                        "@fldProductCategoryID, " & _
                        "@fldProductNutritionFatTotal, " & _
                        "@fldProductPackedWeight, " & _
                        "@fldPriceRetailCost, " & _
                        "@fldPriceRetailPrice1, " & _
                        "@fldPriceRetailPrice2, " & _
                        "@fldPriceRetailPrice3, " & _
                        "@fldPriceRetailPrice4, " & _
                        "@fldPriceRetailPrice5, " & _
                        "@fldPriceRetailPrice6, " & _
                        "@fldProductRetailReadyDescription, " & _
                        "@fldProductRetailReadyPackage, " & _
                        "@fldProductPickedTarget, " & _
                        "@fldProductPickedTargetWeight, " & _
                        "@fldProductRetailReadyFixWeight, " & _
                        "@fldProductPiecesDependent, " & _
                        "@fldPriceRetailPrice7, " & _
                        "@fldPriceRetailPrice8, " & _
                        "@fldPriceRetailPrice9, " & _
                        "@fldPriceRetailPrice10, " & _
                        "@fldProductHideReplenishment, " & _
                        "@fldProductWarningDays, " & _
                        "@fldProductFrozen, " & _
                        "@fldProductExport, " & _
                        "@fldMSAYakinikuGradeID, " & _
                        "@fldMSAShabuShabuGradeID, " & _
                        "@ProductIsSynch, " & _
                        "@ProductLabel" & _
                    ")"

			' Using disposes the command at End Using, even when execution throws, but it does not
			' touch the connection. The connection belongs to the caller and must already be open,
			' because executing on a closed connection throws. It stays open afterwards. No
			' Transaction is assigned, so if the caller has begun a local transaction on this
			' connection, execution throws instead of joining it.
			Using scComm As New SqlCommand(strSQL, scConnection)
				' CommandTimeout is in seconds. If the insert has not finished within 15 seconds,
				' for example while it waits on a lock held by another session, the client cancels
				' it and raises SqlException, which the general handler wraps. The later
				' ExecuteNonQuery call runs the statement once and discards the affected-row
				' count, so returning normally is the only sign of success.
				scComm.CommandTimeout = 15

				'Setup the parameters
				scComm.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
				' The barcode is a plain Long, not a nullable type, so it is always sent as a
				' BigInt value. A caller with no barcode must still pass a number, and 0 is stored
				' as 0, never as NULL.
				scComm.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = lngfldProductEANBarcode
				' The product code on the line above, this general statement and the description
				' below are bound with no Nothing check, unlike the later strings. A Nothing value
				' leaves the parameter with no value, SqlClient then reports it as not supplied,
				' and the insert fails as ApplicationException. An empty string is not Nothing and
				' is stored as empty text.
				scComm.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = strfldProductGeneralStatement
				' SqlClient matches parameters to placeholders by name, not by the order of these
				' Add calls. Each name passed to Add must be spelled exactly as in the VALUES
				' list. A mismatch makes execution fail with an undeclared-variable or
				' unsupplied-parameter error.
				scComm.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = strfldProductDescription
				' This If/Else shape repeats for every nullable argument. A Nullable with no value
				' boxes to Nothing, and SqlClient treats a parameter whose Value is Nothing as not
				' supplied, so the insert would fail. DBNull.Value stores SQL NULL instead. Both
				' branches add the same name and type, so each placeholder gets exactly one
				' parameter whichever branch runs.
				If (decfldProductFixWeight.HasValue = False) Then
					scComm.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = DBNull.Value
				Else
					' Boxing a Decimal? that has a value yields the plain Decimal. For example, a
					' fix weight of 2.5 takes this branch and is sent as money 2.5, while Nothing
					' took the branch above and stores NULL. The money type holds four decimal
					' places and a range of about plus or minus 922 trillion, and a value beyond
					' that range fails at execution.
					scComm.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = decfldProductFixWeight
				End If
				' The minimum weight is bound independently of the maximum below. No check is made
				' here that one is less than or equal to the other, so each bound is stored as
				' given, and either may be NULL on its own.
				If (decfldProductMinWeight.HasValue = False) Then
					scComm.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = decfldProductMinWeight
				End If
				' The maximum weight follows the same money binding. For example, a minimum of 1.2
				' with a maximum of Nothing stores 1.2000 and NULL.
				If (decfldProductMaxWeight.HasValue = False) Then
					scComm.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = decfldProductMaxWeight
				End If
				' SmallInt matches Int16, so any value the argument can hold, from -32768 to
				' 32767, fits the parameter type. Nothing becomes NULL.
				If (shtfldProductMSAGrade.HasValue = False) Then
					scComm.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = shtfldProductMSAGrade
				End If
				' From here on, string arguments are tested with Is Nothing. Only Nothing becomes
				' NULL, while an empty string or a string of spaces is stored as that text. A
				' VarChar parameter without an explicit Size takes its size from the length of the
				' value. VarChar sends non-Unicode text, so characters outside the database code
				' page may not survive.
				If (strfldProductHungStyle Is Nothing) Then
					scComm.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = strfldProductHungStyle
				End If
				' The six MSA grade IDs here, and the two near the end, are plain Long rather than
				' nullable. This method therefore never writes NULL to those columns. A caller
				' must pass some number for each, and 0 is stored as 0.
				scComm.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = lngfldMSAGrillGradeID
				scComm.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = lngfldMSACornGradeID
				scComm.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = lngfldMSARoastGradeID
				scComm.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = lngfldMSAStirFryGradeID
				scComm.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = lngfldMSASlowCookGradeID
				scComm.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = lngfldMSAThinSliceGradeID
				' Active, EnterPieces and UseExpiry are plain Boolean, so they are always stored
				' as bit 1 for True or 0 for False. The Boolean? arguments further down can also
				' store NULL.
				scComm.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = blnfldProductActive
				scComm.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = blnfldProductEnterPieces
				' Price is a money column like the weights. For example, 12.5 is stored as
				' 12.5000, and Nothing as NULL.
				If (decfldProductPrice.HasValue = False) Then
					scComm.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = decfldProductPrice
				End If
				scComm.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = blnfldProductUseExpiry
				' The tare weight is bound as money, as the other weights are. No relation to the
				' fix, minimum or maximum weight is enforced here.
				If (decfldProductTareWeight.HasValue = False) Then
					scComm.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = decfldProductTareWeight
				End If
				' The product type ID is an Int. With no value it is stored as NULL rather than 0,
				' so readers of this column must allow for both.
				If (intfldProductTypeID.HasValue = False) Then
					scComm.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
				End If
				' A Boolean? gives three stored outcomes: True as 1, False as 0, and Nothing as
				' NULL. The tax flag, and every other Boolean? below, can therefore come back from
				' the table in any of these three states.
				If (blnfldProductTax.HasValue = False) Then
					scComm.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = blnfldProductTax
				End If
				If (blnfldProductWeightBase.HasValue = False) Then
					scComm.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = blnfldProductWeightBase
				End If
				' The specie code, like the MSA grade above, uses SmallInt, so its Int16 argument
				' always fits.
				If (shtfldSpecieCode.HasValue = False) Then
					scComm.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
				End If
				' Package, grade and accounting code follow the string rule: Nothing gives NULL,
				' and any other text, including an empty string, is stored as passed.
				If (strfldProductPackage Is Nothing) Then
					scComm.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = strfldProductPackage
				End If
				If (strfldProductGrade Is Nothing) Then
					scComm.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = strfldProductGrade
				End If
				If (strfldProductAccountingCode Is Nothing) Then
					scComm.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = strfldProductAccountingCode
				End If
				' The stock figures bound from here (minimum, value, level, level weight, and the
				' second minimum and maximum) are all typed as money. Each therefore holds at most
				' four decimal places in the column, whether the figure is a count or a weight.
				If (decfldProductMinLevel.HasValue = False) Then
					scComm.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = decfldProductMinLevel
				End If
				If (decfldProductValue.HasValue = False) Then
					scComm.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = decfldProductValue
				End If
				If (decfldProductLevel.HasValue = False) Then
					scComm.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = decfldProductLevel
				End If
				' Pieces is a whole-number Int. A fractional count cannot reach this column
				' through this method, because the argument is Nullable(Of Integer).
				If (intfldProductPieces.HasValue = False) Then
					scComm.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = intfldProductPieces
				End If
				If (decfldProductLevelWeight.HasValue = False) Then
					scComm.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = decfldProductLevelWeight
				End If
				If (decfldProductMaxLevel2.HasValue = False) Then
					scComm.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = decfldProductMaxLevel2
				End If
				' SqlDbType.DateTime has a smaller range than .NET DateTime, so an unset DateTime
				' that still holds its default value fails at execution. Times are also rounded to
				' the datetime column's resolution of about three milliseconds. Nothing stores
				' NULL.
				If (dtfldProductLastWarning.HasValue = False) Then
					scComm.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = dtfldProductLastWarning
				End If
				' The trigger flag is a Boolean? bound as a bit, with the same three-way True,
				' False and NULL mapping as the tax flag.
				If (blnfldProductTriger.HasValue = False) Then
					scComm.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = blnfldProductTriger
				End If
				' The last-print timestamp is handled the same way as the warning timestamp.
				' Nothing gives NULL, and any value is subject to the datetime range and rounding.
				If (dtfldProductLastPrint.HasValue = False) Then
					scComm.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = dtfldProductLastPrint
				End If
				' The two level-days values are plain strings. Their content is not parsed or
				' checked here, so whatever text the caller passes is stored as is.
				If (strfldProductLevelDays2 Is Nothing) Then
					scComm.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = strfldProductLevelDays2
				End If
				If (strfldProductLevelDays Is Nothing) Then
					scComm.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = strfldProductLevelDays
				End If
				' The maximum level is bound as money. Like the other level pairs, it is not
				' compared with its minimum.
				If (decfldProductMaxLevel.HasValue = False) Then
					scComm.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = decfldProductMaxLevel
				End If
				If (decfldProductMinLevel2.HasValue = False) Then
					scComm.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = decfldProductMinLevel2
				End If
				' The counter flag is a Boolean? bound as a bit, so it can also be stored as NULL.
				If (blnfldProductCounter.HasValue = False) Then
					scComm.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = blnfldProductCounter
				End If
				' Shelf size and the picked count that follows are Int values. With no value, each
				' is stored as NULL, not as zero.
				If (intfldProductShelfSize.HasValue = False) Then
					scComm.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = intfldProductShelfSize
				End If
				If (intfldProductPicked.HasValue = False) Then
					scComm.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = intfldProductPicked
				End If
				' Unlike the grade IDs, the location ID is Nullable(Of Long). A product can
				' therefore be stored with no location, and the column then holds NULL.
				If (lngfldProductLocationID.HasValue = False) Then
					scComm.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = lngfldProductLocationID
				End If
				' The customer code follows the string rule: only Nothing becomes NULL.
				If (strfldProductCustCode Is Nothing) Then
					scComm.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = strfldProductCustCode
				End If
				' The non-inventory flag is a Boolean? with the same True, False and NULL mapping
				' as the other nullable flags.
				If (blnfldProductNonInventory.HasValue = False) Then
					scComm.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = blnfldProductNonInventory
				End If
				' Packets and packed are bound as money, so fractional amounts up to four decimal
				' places are accepted even though the names suggest counts.
				If (decfldProductPackets.HasValue = False) Then
					scComm.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = decfldProductPackets
				End If
				If (decfldProductPacked.HasValue = False) Then
					scComm.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = decfldProductPacked
				End If
				' Allergens and ingredients are free text sent as VarChar sized to their length.
				' Text containing characters outside the database code page is affected as the
				' earlier VarChar note describes.
				If (strfldProductNutritionAllergens Is Nothing) Then
					scComm.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = strfldProductNutritionAllergens
				End If
				If (strfldProductNutritionIngredients Is Nothing) Then
					scComm.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = strfldProductNutritionIngredients
				End If
				' Every numeric nutrition figure from here through serves, and the total fat
				' further down, is a Decimal? bound as money. For example, sodium 0.125 is stored
				' as 0.1250, and Nothing as NULL.
				If (decfldProductNutritionPotassium.HasValue = False) Then
					scComm.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = decfldProductNutritionPotassium
				End If
				If (decfldProductNutritionSodium.HasValue = False) Then
					scComm.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = decfldProductNutritionSodium
				End If
				If (decfldProductNutritionSugars.HasValue = False) Then
					scComm.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = decfldProductNutritionSugars
				End If
				If (decfldProductNutritionCarbTotal.HasValue = False) Then
					scComm.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = decfldProductNutritionCarbTotal
				End If
				If (decfldProductNutritionFat.HasValue = False) Then
					scComm.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = decfldProductNutritionFat
				End If
				If (decfldProductNutritionProtein.HasValue = False) Then
					scComm.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = decfldProductNutritionProtein
				End If
				If (decfldProductNutritionEnergy.HasValue = False) Then
					scComm.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = decfldProductNutritionEnergy
				End If
				If (decfldProductNutritionSize.HasValue = False) Then
					scComm.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = decfldProductNutritionSize
				End If
				If (decfldProductNutritionServes.HasValue = False) Then
					scComm.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = decfldProductNutritionServes
				End If
				' The category ID is a nullable BigInt, so a product may be stored without a
				' category.
				If (lngfldProductCategoryID.HasValue = False) Then
					scComm.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
				End If
				If (decfldProductNutritionFatTotal.HasValue = False) Then
					scComm.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = decfldProductNutritionFatTotal
				End If
				If (decfldProductPackedWeight.HasValue = False) Then
					scComm.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = decfldProductPackedWeight
				End If
				' Retail cost and prices 1 to 6 are bound here. Prices 7 to 10 come later, after
				' the retail-ready and picked-target values, matching their place in the column
				' list. Each price is independent: a caller may set price 3 and leave prices 1 and
				' 2 as NULL.
				If (decfldPriceRetailCost.HasValue = False) Then
					scComm.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = decfldPriceRetailCost
				End If
				If (decfldPriceRetailPrice1.HasValue = False) Then
					scComm.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = decfldPriceRetailPrice1
				End If
				If (decfldPriceRetailPrice2.HasValue = False) Then
					scComm.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = decfldPriceRetailPrice2
				End If
				If (decfldPriceRetailPrice3.HasValue = False) Then
					scComm.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = decfldPriceRetailPrice3
				End If
				If (decfldPriceRetailPrice4.HasValue = False) Then
					scComm.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = decfldPriceRetailPrice4
				End If
				If (decfldPriceRetailPrice5.HasValue = False) Then
					scComm.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = decfldPriceRetailPrice5
				End If
				If (decfldPriceRetailPrice6.HasValue = False) Then
					scComm.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = decfldPriceRetailPrice6
				End If
				' The retail-ready description and package follow the string rule for NULL versus
				' empty text.
				If (strfldProductRetailReadyDescription Is Nothing) Then
					scComm.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = strfldProductRetailReadyDescription
				End If
				If (strfldProductRetailReadyPackage Is Nothing) Then
					scComm.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = strfldProductRetailReadyPackage
				End If
				' The picked target is an Int count, and the target weight below is money. Either
				' may be NULL without the other.
				If (intfldProductPickedTarget.HasValue = False) Then
					scComm.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = intfldProductPickedTarget
				End If
				If (decfldProductPickedTargetWeight.HasValue = False) Then
					scComm.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = decfldProductPickedTargetWeight
				End If
				' The retail-ready fix weight is bound as money and is separate from the fix
				' weight bound near the top. Each is stored as passed.
				If (decfldProductRetailReadyFixWeight.HasValue = False) Then
					scComm.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = decfldProductRetailReadyFixWeight
				End If
				' The pieces-dependent flag is a Boolean? bit with three possible stored states.
				If (blnfldProductPiecesDependent.HasValue = False) Then
					scComm.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = blnfldProductPiecesDependent
				End If
				' Prices 7 to 10 use the same money binding as prices 1 to 6.
				If (decfldPriceRetailPrice7.HasValue = False) Then
					scComm.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = decfldPriceRetailPrice7
				End If
				If (decfldPriceRetailPrice8.HasValue = False) Then
					scComm.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = decfldPriceRetailPrice8
				End If
				If (decfldPriceRetailPrice9.HasValue = False) Then
					scComm.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = decfldPriceRetailPrice9
				End If
				If (decfldPriceRetailPrice10.HasValue = False) Then
					scComm.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = decfldPriceRetailPrice10
				End If
				' The hide-replenishment flag is a Boolean? bit, so Nothing stores NULL rather
				' than False.
				If (blnfldProductHideReplenishment.HasValue = False) Then
					scComm.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = blnfldProductHideReplenishment
				End If
				' Int32? is the same type as Nullable(Of Integer) used above, so the warning-days
				' value binds exactly like the other Int arguments.
				If (intfldProductWarningDays.HasValue = False) Then
					scComm.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = intfldProductWarningDays
				End If
				' The frozen flag, and the export flag after it, are Boolean? values with the same
				' three-way bit mapping.
				If (blnfldProductFrozen.HasValue = False) Then
					scComm.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = blnfldProductFrozen
				End If
				If (blnfldProductExport.HasValue = False) Then
					scComm.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = blnfldProductExport
				End If
				' These two grade IDs are plain Long, like the six earlier ones, so they are
				' always sent as numbers and never as NULL.
				scComm.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = lngfldMSAYakinikuGradeID
				scComm.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = lngfldMSAShabuShabuGradeID
				' The last two column names have no fld prefix. They are still matched purely by
				' name, so the placeholder in VALUES and the name passed to Add must both read
				' @ProductIsSynch and @ProductLabel.
				If (blnProductIsSynch.HasValue = False) Then
					scComm.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = blnProductIsSynch
				End If
				' Only the label is sent as NVarChar, so it keeps Unicode text that a VarChar
				' parameter might not carry. Nothing gives NULL, and empty text is stored as
				' empty.
				If (strProductLabel Is Nothing) Then
					scComm.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					scComm.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = strProductLabel
				End If

				'Execute the statement
				scComm.ExecuteNonQuery()
			End Using

		Catch exp As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged, so it is not turned into ApplicationException.
			' This clause must stay above the general Exception clause, because the first matching
			' Catch wins and the general clause would otherwise take it.
			Throw

		Catch ex As Exception
			' Every other failure reaches the caller as ApplicationException, for example a closed
			' connection, a timeout, a constraint or key violation, a value outside a column's
			' range, or a missing parameter. The message is "clsIxrorioDbPRODUCT.Insert: Error
			' inserting record to table "PRODUCT": " followed by the original text. The original
			' exception, often a SqlException, is kept as InnerException for callers that need its
			' error number.
			Throw New ApplicationException( _
				"clsIxrorioDbPRODUCT.Insert: " & _
				"Error inserting record to table ""PRODUCT"": " & _
				ex.Message, _
				ex)
		End Try


	End Sub

End Class
