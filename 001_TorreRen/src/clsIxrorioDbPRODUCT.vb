' Gives each column of a product table a pair of compile-time constants: the column name exactly
' as spelled, and the SqlDbType used when that column goes through SqlClient as a parameter. A
' caller building a SqlParameter can take the name and the type from the same suffix, for example
' FieldNamefldProductPrice with FieldTypefldProductPrice, so the two halves of a pair stay
' matched. The class holds no state and no methods in this part, so no call order applies. Option
' Explicit On and Option Infer Off require every variable here to be declared with an explicit
' type.
Option Explicit On 
Option Infer Off

Imports System.Data
Imports System.Data.SqlClient
Imports TorreRen.Data

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT
#Region "Constants"
    ''' <summary>
    ''' Every name constant's value is the text after "FieldName" in its own identifier, which is
    ''' the column name in SQL. Nothing checks these strings against the database, so a misspelling
    ''' only surfaces as a SQL error at run time.
    ''' </summary>
    Public Const FieldNamefldProductCode As String = "fldProductCode"
    ''' <summary>
    ''' VarChar is non-Unicode text, so characters outside the server's code page may not survive
    ''' storage. Only ProductLabel, at the end, uses NVarChar.
    ''' </summary>
    Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Name and type constants sit in adjacent pairs throughout the region. A new column needs both
    ''' constants added together so lookups by suffix still find each half.
    ''' </summary>
    Public Const FieldNamefldProductEANBarcode As String = "fldProductEANBarcode"
    ''' <summary>
    ''' BigInt maps to Int64 (Long in VB). A barcode held as a number keeps no leading zeros:
    ''' 0012345678905 is stored as 12345678905, so showing it at full length means padding it back
    ''' with zeros.
    ''' </summary>
    Public Const FieldTypefldProductEANBarcode As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldProductGeneralStatement As String = "fldProductGeneralStatement"
    Public Const FieldTypefldProductGeneralStatement As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProductDescription As String = "fldProductDescription"
    Public Const FieldTypefldProductDescription As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProductFixWeight As String = "fldProductFixWeight"
    ''' <summary>
    ''' Money maps to Decimal and keeps four decimal places. A weight of 1.23456 therefore cannot
    ''' round-trip unchanged, and comes back with at most four decimals. Its range is roughly plus
    ''' or minus 922 trillion.
    ''' </summary>
    Public Const FieldTypefldProductFixWeight As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductMinWeight As String = "fldProductMinWeight"
    ''' <summary>
    ''' The min, fix and max weights share the Money type, so comparisons between them read back as
    ''' Decimal with the same four-place scale.
    ''' </summary>
    Public Const FieldTypefldProductMinWeight As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductMaxWeight As String = "fldProductMaxWeight"
    Public Const FieldTypefldProductMaxWeight As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductMSAGrade As String = "fldProductMSAGrade"
    ''' <summary>
    ''' SmallInt maps to Int16, whose range is -32768 to 32767. A grade of 40000 fails when it is
    ''' converted for this parameter.
    ''' </summary>
    Public Const FieldTypefldProductMSAGrade As SqlDbType = SqlDbType.SmallInt

    Public Const FieldNamefldProductHungStyle As String = "fldProductHungStyle"
    Public Const FieldTypefldProductHungStyle As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldMSAGrillGradeID As String = "fldMSAGrillGradeID"
    ''' <summary>
    ''' Each MSA grade ID column is BigInt, wider than the SmallInt fldProductMSAGrade above, so
    ''' values read from them need a Long, not an Integer or Short.
    ''' </summary>
    Public Const FieldTypefldMSAGrillGradeID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldMSACornGradeID As String = "fldMSACornGradeID"
    Public Const FieldTypefldMSACornGradeID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldMSARoastGradeID As String = "fldMSARoastGradeID"
    Public Const FieldTypefldMSARoastGradeID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldMSAStirFryGradeID As String = "fldMSAStirFryGradeID"
    Public Const FieldTypefldMSAStirFryGradeID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldMSASlowCookGradeID As String = "fldMSASlowCookGradeID"
    Public Const FieldTypefldMSASlowCookGradeID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldMSAThinSliceGradeID As String = "fldMSAThinSliceGradeID"
    Public Const FieldTypefldMSAThinSliceGradeID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldProductActive As String = "fldProductActive"
    ''' <summary>
    ''' Bit maps to Boolean. VB's CInt(True) gives -1 while the column stores 1, so treat these
    ''' flags as Boolean rather than comparing them with integer literals.
    ''' </summary>
    Public Const FieldTypefldProductActive As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldProductEnterPieces As String = "fldProductEnterPieces"
    Public Const FieldTypefldProductEnterPieces As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldProductPrice As String = "fldProductPrice"
    ''' <summary>
    ''' The price is Money like the weights, so amounts keep four decimal places and arrive as
    ''' Decimal rather than Double.
    ''' </summary>
    Public Const FieldTypefldProductPrice As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductUseExpiry As String = "fldProductUseExpiry"
    Public Const FieldTypefldProductUseExpiry As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldProductTareWeight As String = "fldProductTareWeight"
    Public Const FieldTypefldProductTareWeight As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductTypeID As String = "fldProductTypeID"
    ''' <summary>
    ''' Int maps to Int32 (Integer in VB), unlike the BigInt ID columns; mixing the two when reading
    ''' rows needs an explicit conversion under these options.
    ''' </summary>
    Public Const FieldTypefldProductTypeID As SqlDbType = SqlDbType.Int

    Public Const FieldNamefldProductTax As String = "fldProductTax"
    Public Const FieldTypefldProductTax As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldProductWeightBase As String = "fldProductWeightBase"
    Public Const FieldTypefldProductWeightBase As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldSpecieCode As String = "fldSpecieCode"
    ''' <summary>
    ''' Another SmallInt column, held to the same -32768 to 32767 range as fldProductMSAGrade.
    ''' </summary>
    Public Const FieldTypefldSpecieCode As SqlDbType = SqlDbType.SmallInt

    Public Const FieldNamefldProductPackage As String = "fldProductPackage"
    Public Const FieldTypefldProductPackage As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProductGrade As String = "fldProductGrade"
    Public Const FieldTypefldProductGrade As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProductAccountingCode As String = "fldProductAccountingCode"
    Public Const FieldTypefldProductAccountingCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProductMinLevel As String = "fldProductMinLevel"
    ''' <summary>
    ''' The stock level columns (min, max, level, and their "2" variants further down) are Money, so
    ''' quantities may carry up to four decimals instead of being whole counts.
    ''' </summary>
    Public Const FieldTypefldProductMinLevel As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductValue As String = "fldProductValue"
    Public Const FieldTypefldProductValue As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductLevel As String = "fldProductLevel"
    Public Const FieldTypefldProductLevel As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductPieces As String = "fldProductPieces"
    ''' <summary>
    ''' The piece count is Int, so it holds whole numbers only, in contrast to the Money level
    ''' columns around it.
    ''' </summary>
    Public Const FieldTypefldProductPieces As SqlDbType = SqlDbType.Int

    Public Const FieldNamefldProductLevelWeight As String = "fldProductLevelWeight"
    Public Const FieldTypefldProductLevelWeight As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductMaxLevel2 As String = "fldProductMaxLevel2"
    Public Const FieldTypefldProductMaxLevel2 As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductLastWarning As String = "fldProductLastWarning"
    ''' <summary>
    ''' SQL Server datetime accepts a narrower range than .NET DateTime. An unset VB Date
    ''' (DateTime.MinValue) falls outside it and is rejected, so "no value" has to be sent as
    ''' DBNull. Stored times are rounded to steps of about 3 milliseconds.
    ''' </summary>
    Public Const FieldTypefldProductLastWarning As SqlDbType = SqlDbType.DateTime

    Public Const FieldNamefldProductTriger As String = "fldProductTriger"
    Public Const FieldTypefldProductTriger As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldProductLastPrint As String = "fldProductLastPrint"
    Public Const FieldTypefldProductLastPrint As SqlDbType = SqlDbType.DateTime

    Public Const FieldNamefldProductLevelDays2 As String = "fldProductLevelDays2"
    ''' <summary>
    ''' Although the name mentions days, the column is typed VarChar, so its value travels as text
    ''' and any arithmetic on it needs an explicit conversion first.
    ''' </summary>
    Public Const FieldTypefldProductLevelDays2 As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProductLevelDays As String = "fldProductLevelDays"
    Public Const FieldTypefldProductLevelDays As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProductMaxLevel As String = "fldProductMaxLevel"
    Public Const FieldTypefldProductMaxLevel As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductMinLevel2 As String = "fldProductMinLevel2"
    Public Const FieldTypefldProductMinLevel2 As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductCounter As String = "fldProductCounter"
    Public Const FieldTypefldProductCounter As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' Int, like fldProductPieces; shelf size and picked count are whole numbers.
    ''' </summary>
    Public Const FieldNamefldProductShelfSize As String = "fldProductShelfSize"
    Public Const FieldTypefldProductShelfSize As SqlDbType = SqlDbType.Int

    Public Const FieldNamefldProductPicked As String = "fldProductPicked"
    Public Const FieldTypefldProductPicked As SqlDbType = SqlDbType.Int

    Public Const FieldNamefldProductLocationID As String = "fldProductLocationID"
    Public Const FieldTypefldProductLocationID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldProductCustCode As String = "fldProductCustCode"
    Public Const FieldTypefldProductCustCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProductNonInventory As String = "fldProductNonInventory"
    Public Const FieldTypefldProductNonInventory As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' Packets and Packed are Money rather than Int, so fractional quantities such as 2.5 are
    ''' stored as given.
    ''' </summary>
    Public Const FieldNamefldProductPackets As String = "fldProductPackets"
    Public Const FieldTypefldProductPackets As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductPacked As String = "fldProductPacked"
    Public Const FieldTypefldProductPacked As SqlDbType = SqlDbType.Money

    ''' <summary>
    ''' Allergen and ingredient text is VarChar, so the code-page limit noted at fldProductCode
    ''' applies to it as well.
    ''' </summary>
    Public Const FieldNamefldProductNutritionAllergens As String = "fldProductNutritionAllergens"
    Public Const FieldTypefldProductNutritionAllergens As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProductNutritionIngredients As String = "fldProductNutritionIngredients"
    Public Const FieldTypefldProductNutritionIngredients As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Each nutrition amount is Money, so every figure is stored with up to four decimal places.
    ''' For example, 0.12345 g does not come back unchanged.
    ''' </summary>
    Public Const FieldNamefldProductNutritionPotassium As String = "fldProductNutritionPotassium"
    Public Const FieldTypefldProductNutritionPotassium As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductNutritionSodium As String = "fldProductNutritionSodium"
    Public Const FieldTypefldProductNutritionSodium As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductNutritionSugars As String = "fldProductNutritionSugars"
    Public Const FieldTypefldProductNutritionSugars As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductNutritionCarbTotal As String = "fldProductNutritionCarbTotal"
    Public Const FieldTypefldProductNutritionCarbTotal As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductNutritionFat As String = "fldProductNutritionFat"
    Public Const FieldTypefldProductNutritionFat As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductNutritionProtein As String = "fldProductNutritionProtein"
    Public Const FieldTypefldProductNutritionProtein As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductNutritionEnergy As String = "fldProductNutritionEnergy"
    Public Const FieldTypefldProductNutritionEnergy As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductNutritionSize As String = "fldProductNutritionSize"
    Public Const FieldTypefldProductNutritionSize As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductNutritionServes As String = "fldProductNutritionServes"
    Public Const FieldTypefldProductNutritionServes As SqlDbType = SqlDbType.Money

    ''' <summary>
    ''' The category ID is BigInt like the grade and location IDs, so it maps to Long.
    ''' </summary>
    Public Const FieldNamefldProductCategoryID As String = "fldProductCategoryID"
    Public Const FieldTypefldProductCategoryID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldProductNutritionFatTotal As String = "fldProductNutritionFatTotal"
    Public Const FieldTypefldProductNutritionFatTotal As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductPackedWeight As String = "fldProductPackedWeight"
    Public Const FieldTypefldProductPackedWeight As SqlDbType = SqlDbType.Money

    ''' <summary>
    ''' Cost and the ten retail prices all use Money. Price7 to Price10 are declared further down,
    ''' after other columns, so declaration order here does not follow the price number.
    ''' </summary>
    Public Const FieldNamefldPriceRetailCost As String = "fldPriceRetailCost"
    Public Const FieldTypefldPriceRetailCost As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldPriceRetailPrice1 As String = "fldPriceRetailPrice1"
    Public Const FieldTypefldPriceRetailPrice1 As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldPriceRetailPrice2 As String = "fldPriceRetailPrice2"
    Public Const FieldTypefldPriceRetailPrice2 As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldPriceRetailPrice3 As String = "fldPriceRetailPrice3"
    Public Const FieldTypefldPriceRetailPrice3 As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldPriceRetailPrice4 As String = "fldPriceRetailPrice4"
    Public Const FieldTypefldPriceRetailPrice4 As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldPriceRetailPrice5 As String = "fldPriceRetailPrice5"
    Public Const FieldTypefldPriceRetailPrice5 As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldPriceRetailPrice6 As String = "fldPriceRetailPrice6"
    Public Const FieldTypefldPriceRetailPrice6 As SqlDbType = SqlDbType.Money

    ''' <summary>
    ''' The retail-ready description and package are VarChar text, matching the plain description
    ''' and package columns above.
    ''' </summary>
    Public Const FieldNamefldProductRetailReadyDescription As String = "fldProductRetailReadyDescription"
    Public Const FieldTypefldProductRetailReadyDescription As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProductRetailReadyPackage As String = "fldProductRetailReadyPackage"
    Public Const FieldTypefldProductRetailReadyPackage As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' The picked target count is Int, while its weight counterpart on the next pair is Money.
    ''' </summary>
    Public Const FieldNamefldProductPickedTarget As String = "fldProductPickedTarget"
    Public Const FieldTypefldProductPickedTarget As SqlDbType = SqlDbType.Int

    Public Const FieldNamefldProductPickedTargetWeight As String = "fldProductPickedTargetWeight"
    Public Const FieldTypefldProductPickedTargetWeight As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductRetailReadyFixWeight As String = "fldProductRetailReadyFixWeight"
    Public Const FieldTypefldProductRetailReadyFixWeight As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductPiecesDependent As String = "fldProductPiecesDependent"
    Public Const FieldTypefldProductPiecesDependent As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldPriceRetailPrice7 As String = "fldPriceRetailPrice7"
    Public Const FieldTypefldPriceRetailPrice7 As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldPriceRetailPrice8 As String = "fldPriceRetailPrice8"
    Public Const FieldTypefldPriceRetailPrice8 As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldPriceRetailPrice9 As String = "fldPriceRetailPrice9"
    Public Const FieldTypefldPriceRetailPrice9 As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldPriceRetailPrice10 As String = "fldPriceRetailPrice10"
    Public Const FieldTypefldPriceRetailPrice10 As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldProductHideReplenishment As String = "fldProductHideReplenishment"
    Public Const FieldTypefldProductHideReplenishment As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' Warning days is an Int here, unlike the VarChar level-days columns, so it carries a number
    ''' rather than text.
    ''' </summary>
    Public Const FieldNamefldProductWarningDays As String = "fldProductWarningDays"
    Public Const FieldTypefldProductWarningDays As SqlDbType = SqlDbType.Int

    Public Const FieldNamefldProductFrozen As String = "fldProductFrozen"
    Public Const FieldTypefldProductFrozen As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldProductExport As String = "fldProductExport"
    Public Const FieldTypefldProductExport As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' These two grade IDs follow the same BigInt-to-Long mapping as the other MSA grade IDs above.
    ''' </summary>
    Public Const FieldNamefldMSAYakinikuGradeID As String = "fldMSAYakinikuGradeID"
    Public Const FieldTypefldMSAYakinikuGradeID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldMSAShabuShabuGradeID As String = "fldMSAShabuShabuGradeID"
    Public Const FieldTypefldMSAShabuShabuGradeID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' The last two columns have no "fld" prefix. Their constants still follow the
    ''' FieldName/FieldType plus exact column name pattern, so lookups by column name work the same
    ''' way.
    ''' </summary>
    Public Const FieldNameProductIsSynch As String = "ProductIsSynch"
    Public Const FieldTypeProductIsSynch As SqlDbType = SqlDbType.Bit

    Public Const FieldNameProductLabel As String = "ProductLabel"
    ''' <summary>
    ''' NVarChar holds Unicode text, so a label can contain characters that the VarChar columns
    ''' above may not preserve.
    ''' </summary>
    Public Const FieldTypeProductLabel As SqlDbType = SqlDbType.NVarChar

#End Region
End Class
