' Defines the column layout of a typed product DataTable and the typed row type that reads and
' writes it. InitClass creates every DataColumn, sets its .NET type and whether it may hold
' DBNull, and adds it to Columns, which also decides each column's ordinal. Rows come only through
' the table's row factory override, so each row is a clsIxrorioDrPRODUCT that caches its owning
' table and reads and writes cells through that table's column objects. The table overrides the
' four row-notification hooks so that each calls the base first and then raises a matching
' strongly typed event carrying the typed row and the DataRowAction.
Option Explicit On

Imports System
Imports System.Data

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

#Region " Typed DataTable - Private "

    Partial Friend Class clsIxrorioDtPRODUCT
        Inherits Global.System.Data.TypedTableBase(Of clsIxrorioDrPRODUCT)

        ''' <summary>
        ''' Builds the whole schema in one pass: each block creates a column from its field-name
        ''' constant and a CLR type, sets AllowDBNull, then adds it. No expression is given, so no
        ''' column is computed, and MappingType.Element writes each value as its own element when
        ''' the table is serialized to XML. The order of the Columns.Add calls sets the ordinals:
        ''' fldProductCode is ordinal 0, fldProductFixWeight ordinal 4 and ProductLabel, the 87th
        ''' and last column, ordinal 86, so ItemArray and any positional load such as LoadDataRow
        ''' depend on this sequence.
        ''' </summary>
        Private Sub InitClass()
            ' The column type is set here; a value later assigned through Item is converted to
            ' this type by the column, and a value that cannot be converted makes the assignment
            ' throw an ArgumentException.
            Me.m_dcfldProductCode = New DataColumn(FieldNamefldProductCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            ' AllowDBNull = False is checked when a row enters the table and whenever an attached
            ' row's value is committed, not while a detached row is being filled, so a new row may
            ' hold DBNull here until it is added. Fifteen columns in this method are required: the
            ' four leading text and barcode columns, the eight Int64 grade-ID columns,
            ' fldProductActive, fldProductEnterPieces and fldProductUseExpiry.
            Me.m_dcfldProductCode.AllowDBNull = False
            ' Add gives the column its ordinal and requires its name to be unique in the table; a
            ' repeated field-name constant would make this call throw DuplicateNameException.
            Me.Columns.Add(Me.m_dcfldProductCode)
            ' The barcode is held as Int64, so it sorts and compares numerically and keeps no
            ' leading zeros.
            Me.m_dcfldProductEANBarcode = New DataColumn(FieldNamefldProductEANBarcode, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductEANBarcode.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductEANBarcode)
            Me.m_dcfldProductGeneralStatement = New DataColumn(FieldNamefldProductGeneralStatement, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductGeneralStatement.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductGeneralStatement)
            Me.m_dcfldProductDescription = New DataColumn(FieldNamefldProductDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductDescription.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductDescription)
            ' Weights, prices, levels and nutrition amounts use Decimal, which keeps base-10
            ' fractions such as 0.1 exact, unlike Double.
            Me.m_dcfldProductFixWeight = New DataColumn(FieldNamefldProductFixWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            ' Nullable columns like this one accept DBNull; the row class pairs such a column with
            ' an IsNull check and a SetNull method, as fldProductFixWeight shows below.
            Me.m_dcfldProductFixWeight.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductFixWeight)
            Me.m_dcfldProductMinWeight = New DataColumn(FieldNamefldProductMinWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductMinWeight.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductMinWeight)
            Me.m_dcfldProductMaxWeight = New DataColumn(FieldNamefldProductMaxWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductMaxWeight.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductMaxWeight)
            ' fldProductMSAGrade is a nullable Int16, while the grade-ID columns are required
            ' Int64, so copying a grade ID into it must narrow the value and fails for anything
            ' above 32767.
            Me.m_dcfldProductMSAGrade = New DataColumn(FieldNamefldProductMSAGrade, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductMSAGrade.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductMSAGrade)
            Me.m_dcfldProductHungStyle = New DataColumn(FieldNamefldProductHungStyle, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductHungStyle.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductHungStyle)
            ' The required grade-ID columns set no DefaultValue, so every new row must be given
            ' all eight of them before it is added, or the add throws NoNullAllowedException.
            Me.m_dcfldMSAGrillGradeID = New DataColumn(FieldNamefldMSAGrillGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldMSAGrillGradeID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldMSAGrillGradeID)
            Me.m_dcfldMSACornGradeID = New DataColumn(FieldNamefldMSACornGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldMSACornGradeID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldMSACornGradeID)
            Me.m_dcfldMSARoastGradeID = New DataColumn(FieldNamefldMSARoastGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldMSARoastGradeID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldMSARoastGradeID)
            Me.m_dcfldMSAStirFryGradeID = New DataColumn(FieldNamefldMSAStirFryGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldMSAStirFryGradeID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldMSAStirFryGradeID)
            Me.m_dcfldMSASlowCookGradeID = New DataColumn(FieldNamefldMSASlowCookGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldMSASlowCookGradeID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldMSASlowCookGradeID)
            Me.m_dcfldMSAThinSliceGradeID = New DataColumn(FieldNamefldMSAThinSliceGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldMSAThinSliceGradeID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldMSAThinSliceGradeID)
            ' fldProductActive, fldProductEnterPieces and fldProductUseExpiry are required
            ' Booleans, while the later Boolean flags such as tax, weight base, counter, frozen
            ' and export accept DBNull, so readers of those must handle a third state besides True
            ' and False.
            Me.m_dcfldProductActive = New DataColumn(FieldNamefldProductActive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductActive.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductActive)
            Me.m_dcfldProductEnterPieces = New DataColumn(FieldNamefldProductEnterPieces, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductEnterPieces.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductEnterPieces)
            Me.m_dcfldProductPrice = New DataColumn(FieldNamefldProductPrice, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductPrice.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductPrice)
            Me.m_dcfldProductUseExpiry = New DataColumn(FieldNamefldProductUseExpiry, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductUseExpiry.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductUseExpiry)
            Me.m_dcfldProductTareWeight = New DataColumn(FieldNamefldProductTareWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductTareWeight.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductTareWeight)
            Me.m_dcfldProductTypeID = New DataColumn(FieldNamefldProductTypeID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductTypeID.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductTypeID)
            Me.m_dcfldProductTax = New DataColumn(FieldNamefldProductTax, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductTax.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductTax)
            Me.m_dcfldProductWeightBase = New DataColumn(FieldNamefldProductWeightBase, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductWeightBase.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductWeightBase)
            Me.m_dcfldSpecieCode = New DataColumn(FieldNamefldSpecieCode, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSpecieCode.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldSpecieCode)
            Me.m_dcfldProductPackage = New DataColumn(FieldNamefldProductPackage, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductPackage.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductPackage)
            Me.m_dcfldProductGrade = New DataColumn(FieldNamefldProductGrade, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductGrade.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductGrade)
            Me.m_dcfldProductAccountingCode = New DataColumn(FieldNamefldProductAccountingCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductAccountingCode.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductAccountingCode)

            Me.m_dcfldProductMinLevel = New DataColumn(FieldNamefldProductMinLevel, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductMinLevel.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductMinLevel)
            Me.m_dcfldProductValue = New DataColumn(FieldNamefldProductValue, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductValue.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductValue)
            Me.m_dcfldProductLevel = New DataColumn(FieldNamefldProductLevel, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductLevel.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductLevel)
            Me.m_dcfldProductPieces = New DataColumn(FieldNamefldProductPieces, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductPieces.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductPieces)
            Me.m_dcfldProductLevelWeight = New DataColumn(FieldNamefldProductLevelWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductLevelWeight.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductLevelWeight)
            Me.m_dcfldProductMaxLevel2 = New DataColumn(FieldNamefldProductMaxLevel2, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductMaxLevel2.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductMaxLevel2)
            ' Both DateTime columns are nullable, so an absent date is stored as DBNull rather
            ' than as a sentinel such as DateTime.MinValue.
            Me.m_dcfldProductLastWarning = New DataColumn(FieldNamefldProductLastWarning, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductLastWarning.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductLastWarning)
            Me.m_dcfldProductTriger = New DataColumn(FieldNamefldProductTriger, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductTriger.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductTriger)
            Me.m_dcfldProductLastPrint = New DataColumn(FieldNamefldProductLastPrint, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductLastPrint.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductLastPrint)
            ' fldProductLevelDays2 and fldProductLevelDays are String columns, so whatever they
            ' hold is kept as text and is not checked as a number by the table.
            Me.m_dcfldProductLevelDays2 = New DataColumn(FieldNamefldProductLevelDays2, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductLevelDays2.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductLevelDays2)
            Me.m_dcfldProductLevelDays = New DataColumn(FieldNamefldProductLevelDays, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductLevelDays.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductLevelDays)
            Me.m_dcfldProductMaxLevel = New DataColumn(FieldNamefldProductMaxLevel, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductMaxLevel.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductMaxLevel)
            Me.m_dcfldProductMinLevel2 = New DataColumn(FieldNamefldProductMinLevel2, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductMinLevel2.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductMinLevel2)
            Me.m_dcfldProductCounter = New DataColumn(FieldNamefldProductCounter, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductCounter.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductCounter)
            Me.m_dcfldProductShelfSize = New DataColumn(FieldNamefldProductShelfSize, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductShelfSize.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductShelfSize)
            Me.m_dcfldProductPicked = New DataColumn(FieldNamefldProductPicked, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductPicked.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductPicked)
            Me.m_dcfldProductLocationID = New DataColumn(FieldNamefldProductLocationID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductLocationID.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductLocationID)
            Me.m_dcfldProductCustCode = New DataColumn(FieldNamefldProductCustCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductCustCode.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductCustCode)
            Me.m_dcfldProductNonInventory = New DataColumn(FieldNamefldProductNonInventory, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductNonInventory.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductNonInventory)
            Me.m_dcfldProductPackets = New DataColumn(FieldNamefldProductPackets, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductPackets.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductPackets)
            Me.m_dcfldProductPacked = New DataColumn(FieldNamefldProductPacked, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductPacked.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductPacked)
            Me.m_dcfldProductNutritionAllergens = New DataColumn(FieldNamefldProductNutritionAllergens, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductNutritionAllergens.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductNutritionAllergens)
            Me.m_dcfldProductNutritionIngredients = New DataColumn(FieldNamefldProductNutritionIngredients, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductNutritionIngredients.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductNutritionIngredients)
            Me.m_dcfldProductNutritionPotassium = New DataColumn(FieldNamefldProductNutritionPotassium, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductNutritionPotassium.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductNutritionPotassium)
            Me.m_dcfldProductNutritionSodium = New DataColumn(FieldNamefldProductNutritionSodium, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductNutritionSodium.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductNutritionSodium)
            Me.m_dcfldProductNutritionSugars = New DataColumn(FieldNamefldProductNutritionSugars, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductNutritionSugars.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductNutritionSugars)
            Me.m_dcfldProductNutritionCarbTotal = New DataColumn(FieldNamefldProductNutritionCarbTotal, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductNutritionCarbTotal.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductNutritionCarbTotal)
            Me.m_dcfldProductNutritionFat = New DataColumn(FieldNamefldProductNutritionFat, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductNutritionFat.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductNutritionFat)
            Me.m_dcfldProductNutritionProtein = New DataColumn(FieldNamefldProductNutritionProtein, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductNutritionProtein.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductNutritionProtein)
            Me.m_dcfldProductNutritionEnergy = New DataColumn(FieldNamefldProductNutritionEnergy, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductNutritionEnergy.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductNutritionEnergy)
            Me.m_dcfldProductNutritionSize = New DataColumn(FieldNamefldProductNutritionSize, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductNutritionSize.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductNutritionSize)
            Me.m_dcfldProductNutritionServes = New DataColumn(FieldNamefldProductNutritionServes, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductNutritionServes.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductNutritionServes)
            Me.m_dcfldProductCategoryID = New DataColumn(FieldNamefldProductCategoryID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductCategoryID.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductCategoryID)
            Me.m_dcfldProductNutritionFatTotal = New DataColumn(FieldNamefldProductNutritionFatTotal, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductNutritionFatTotal.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductNutritionFatTotal)
            Me.m_dcfldProductPackedWeight = New DataColumn(FieldNamefldProductPackedWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductPackedWeight.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductPackedWeight)
            Me.m_dcfldPriceRetailCost = New DataColumn(FieldNamefldPriceRetailCost, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPriceRetailCost.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldPriceRetailCost)
            Me.m_dcfldPriceRetailPrice1 = New DataColumn(FieldNamefldPriceRetailPrice1, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPriceRetailPrice1.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldPriceRetailPrice1)
            Me.m_dcfldPriceRetailPrice2 = New DataColumn(FieldNamefldPriceRetailPrice2, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPriceRetailPrice2.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldPriceRetailPrice2)
            Me.m_dcfldPriceRetailPrice3 = New DataColumn(FieldNamefldPriceRetailPrice3, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPriceRetailPrice3.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldPriceRetailPrice3)
            Me.m_dcfldPriceRetailPrice4 = New DataColumn(FieldNamefldPriceRetailPrice4, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPriceRetailPrice4.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldPriceRetailPrice4)
            Me.m_dcfldPriceRetailPrice5 = New DataColumn(FieldNamefldPriceRetailPrice5, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPriceRetailPrice5.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldPriceRetailPrice5)
            Me.m_dcfldPriceRetailPrice6 = New DataColumn(FieldNamefldPriceRetailPrice6, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPriceRetailPrice6.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldPriceRetailPrice6)
            Me.m_dcfldProductRetailReadyDescription = New DataColumn(FieldNamefldProductRetailReadyDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductRetailReadyDescription.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductRetailReadyDescription)
            Me.m_dcfldProductRetailReadyPackage = New DataColumn(FieldNamefldProductRetailReadyPackage, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductRetailReadyPackage.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductRetailReadyPackage)
            ' Counts such as pieces, shelf size and picked targets use Int32, while the matching
            ' weight columns beside them use Decimal.
            Me.m_dcfldProductPickedTarget = New DataColumn(FieldNamefldProductPickedTarget, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductPickedTarget.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductPickedTarget)
            Me.m_dcfldProductPickedTargetWeight = New DataColumn(FieldNamefldProductPickedTargetWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductPickedTargetWeight.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductPickedTargetWeight)
            Me.m_dcfldProductRetailReadyFixWeight = New DataColumn(FieldNamefldProductRetailReadyFixWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductRetailReadyFixWeight.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductRetailReadyFixWeight)
            Me.m_dcfldProductPiecesDependent = New DataColumn(FieldNamefldProductPiecesDependent, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductPiecesDependent.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductPiecesDependent)
            Me.m_dcfldPriceRetailPrice7 = New DataColumn(FieldNamefldPriceRetailPrice7, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPriceRetailPrice7.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldPriceRetailPrice7)
            Me.m_dcfldPriceRetailPrice8 = New DataColumn(FieldNamefldPriceRetailPrice8, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPriceRetailPrice8.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldPriceRetailPrice8)
            Me.m_dcfldPriceRetailPrice9 = New DataColumn(FieldNamefldPriceRetailPrice9, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPriceRetailPrice9.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldPriceRetailPrice9)
            Me.m_dcfldPriceRetailPrice10 = New DataColumn(FieldNamefldPriceRetailPrice10, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPriceRetailPrice10.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldPriceRetailPrice10)
            Me.m_dcfldProductHideReplenishment = New DataColumn(FieldNamefldProductHideReplenishment, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductHideReplenishment.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductHideReplenishment)
            Me.m_dcfldProductWarningDays = New DataColumn(FieldNamefldProductWarningDays, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductWarningDays.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductWarningDays)

            Me.m_dcfldProductFrozen = New DataColumn(FieldNamefldProductFrozen, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductFrozen.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductFrozen)

            Me.m_dcfldProductExport = New DataColumn(FieldNamefldProductExport, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductExport.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductExport)

            ' These two grade-ID columns are added after fldProductExport and so take ordinals 83
            ' and 84, apart from the other grade IDs at ordinals 9 to 14; positional code cannot
            ' assume the grade IDs are contiguous.
            Me.m_dcfldMSAYakinikuGradeID = New DataColumn(FieldNamefldMSAYakinikuGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldMSAYakinikuGradeID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldMSAYakinikuGradeID)
            Me.m_dcfldMSAShabuShabuGradeID = New DataColumn(FieldNamefldMSAShabuShabuGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldMSAShabuShabuGradeID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldMSAShabuShabuGradeID)

            ' The last two columns use fields and constants without the fld prefix but are built
            ' the same way: ProductIsSynch is a nullable Boolean at ordinal 85 and ProductLabel a
            ' nullable String at ordinal 86.
            Me.m_dcProductIsSynch = New DataColumn(FieldNameProductIsSynch, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcProductIsSynch.AllowDBNull = True
            Me.Columns.Add(Me.m_dcProductIsSynch)

            Me.m_dcProductLabel = New DataColumn(FieldNameProductLabel, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcProductLabel.AllowDBNull = True
            Me.Columns.Add(Me.m_dcProductLabel)

        End Sub

        ''' <summary>
        ''' Returns a new detached row whose cells all start as DBNull, because no column sets a
        ''' DefaultValue; it has this table's schema but is not in Rows until it is added, and
        ''' adding it before the fifteen required columns are set throws NoNullAllowedException.
        ''' </summary>
        Public Function NewPRODUCTRow() As clsIxrorioDrPRODUCT
            Return CType(Me.NewRow, clsIxrorioDrPRODUCT)
        End Function

        ''' <summary>
        ''' The base NewRow reaches this override, so every row this table builds is a
        ''' clsIxrorioDrPRODUCT. The casts in NewPRODUCTRow, in the row constructor and in the four
        ''' event overrides depend on that.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsIxrorioDrPRODUCT(builder)
        End Function

        ''' <summary>
        ''' DataTable uses this type when it builds arrays of rows, so arrays returned by calls such
        ''' as Select can be cast to clsIxrorioDrPRODUCT().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsIxrorioDrPRODUCT)
        End Function

        ''' <summary>
        ''' Calling the base first raises the untyped RowChanged event before the typed one, so
        ''' untyped listeners see the change first; e.Action tells which DataRowAction caused it and
        ''' is passed on unchanged in the typed args.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PRODUCTRowChangedEvent) Is Nothing) Then
                ' e.Row is cast without a check because NewRowFromBuilder creates only
                ' clsIxrorioDrPRODUCT rows.
                RaiseEvent PRODUCTRowChanged(Me, New clsIxrorioDtPRODUCTRowChangeEventArgs(CType(e.Row, clsIxrorioDrPRODUCT), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' RowChanging fires before the new value is stored; an exception thrown by any handler
        ''' here, typed or untyped, propagates out of the call that made the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PRODUCTRowChangingEvent) Is Nothing) Then
                RaiseEvent PRODUCTRowChanging(Me, New clsIxrorioDtPRODUCTRowChangeEventArgs(CType(e.Row, clsIxrorioDrPRODUCT), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' For a row whose changes had been accepted, RowState is Deleted when this fires, so
        ''' reading its current values through the typed properties throws
        ''' DeletedRowInaccessibleException; handlers must read the Original version instead.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PRODUCTRowDeletedEvent) Is Nothing) Then
                RaiseEvent PRODUCTRowDeleted(Me, New clsIxrorioDtPRODUCTRowChangeEventArgs(CType(e.Row, clsIxrorioDrPRODUCT), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' RowDeleting fires while the row still holds its current values, so this is where typed
        ''' handlers can still read every column; an exception thrown here propagates out of Delete
        ''' or Remove.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PRODUCTRowDeletingEvent) Is Nothing) Then
                RaiseEvent PRODUCTRowDeleting(Me, New clsIxrorioDtPRODUCTRowChangeEventArgs(CType(e.Row, clsIxrorioDrPRODUCT), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' DataRowCollection.Remove acts like Delete followed by AcceptChanges for this row, so
        ''' both typed delete events fire, but no pending deletion is left in the table for a later
        ''' update to send. A row that does not belong to this table is refused with an exception.
        ''' </summary>
        Public Sub RemovePRODUCTRow(ByVal row As clsIxrorioDrPRODUCT)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature for the typed row events raised above; e carries the typed row and the
        ''' DataRowAction of the underlying notification.
        ''' </summary>
        Public Delegate Sub PRODUCTRowChangeEventHandler(ByVal sender As Object, ByVal e As clsIxrorioDtPRODUCTRowChangeEventArgs)

    End Class

#End Region

#Region " Typed DataRow - Private "

    Partial Friend Class clsIxrorioDrPRODUCT
        Inherits DataRow

#Region " Private class members - Private "
        ''' <summary>
        ''' Owning table, set once in the constructor and used by every accessor to find its column
        ''' objects; DataRow.Table is set even while the row is detached, so the accessors work
        ''' before the row is added.
        ''' </summary>
        Private m_dtPRODUCT As clsIxrorioDtPRODUCT

#End Region

#Region " Constructor - Private "

        ''' <summary>
        ''' The builder comes from the table that is creating the row, which here is a
        ''' clsIxrorioDtPRODUCT through NewRowFromBuilder. The cast result is cached so that each
        ''' property avoids repeating it.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            ' The base constructor binds the row to the builder's table and record, so Me.Table is
            ' valid only after this call, which is why the cast comes second.
            MyBase.New(rb)
            m_dtPRODUCT = CType(Me.Table, clsIxrorioDtPRODUCT)
        End Sub

#End Region

#Region " Methods - Private "

        ''' <summary>
        ''' Getters return the Object from Item and rely on Visual Basic implicit conversion to the
        ''' property type, which compiles only with Option Strict off. With no Try block here, a
        ''' DBNull cell, as on a new row not yet filled, raises InvalidCastException from that
        ''' conversion rather than StrongTypingException.
        ''' </summary>
        Public Property fldProductCode() As String
            Get
                Return Me.Item(m_dtPRODUCT.fldProductCodeColumn)
            End Get
            Set(ByVal value As String)
                ' Assigning through Item on a row that is in the table raises RowChanging and
                ' RowChanged, and so the typed events above, with DataRowAction.Change; inside
                ' BeginEdit those events wait until EndEdit.
                Me.Item(m_dtPRODUCT.fldProductCodeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The same unwrapped conversion applies to this Int64 property, so reading it while the
        ''' cell is DBNull throws InvalidCastException.
        ''' </summary>
        Public Property fldProductEANBarcode() As Int64
            Get
                Return Me.Item(m_dtPRODUCT.fldProductEANBarcodeColumn)
            End Get
            Set(ByVal value As Int64)
                Me.Item(m_dtPRODUCT.fldProductEANBarcodeColumn) = value
            End Set
        End Property

        Public Property fldProductGeneralStatement() As String
            Get
                Return Me.Item(m_dtPRODUCT.fldProductGeneralStatementColumn)
            End Get
            Set(ByVal value As String)
                Me.Item(m_dtPRODUCT.fldProductGeneralStatementColumn) = value
            End Set
        End Property

        Public Property fldProductDescription() As String
            Get
                Return Me.Item(m_dtPRODUCT.fldProductDescriptionColumn)
            End Get
            Set(ByVal value As String)
                Me.Item(m_dtPRODUCT.fldProductDescriptionColumn) = value
            End Set
        End Property

        Public Property fldProductFixWeight() As Decimal
            Get
                ' A DBNull cell makes the conversion to Decimal throw InvalidCastException, which
                ' the Catch rethrows as StrongTypingException with the original as inner
                ' exception; a fresh row from NewPRODUCTRow therefore throws here until a weight
                ' is set, so callers check IsfldProductFixWeightNull first.
                Try
                    Return Me.Item(m_dtPRODUCT.fldProductFixWeightColumn)
                Catch e As InvalidCastException
                    ' Only InvalidCastException is converted; any other exception from Item, such
                    ' as reading a deleted row, passes through unchanged.
                    Throw New StrongTypingException("The value for column 'fldProductFixWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me.Item(m_dtPRODUCT.fldProductFixWeightColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Tests the current version of the cell for DBNull without converting it, so it never
        ''' throws for a null weight; a fresh row from NewPRODUCTRow returns True until the setter
        ''' runs.
        ''' </summary>
        Public Function IsfldProductFixWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtPRODUCT.fldProductFixWeightColumn)
        End Function

        Public Sub SetfldProductFixWeightNull()
            ' Convert.DBNull is DBNull.Value; storing it is allowed because this column has
            ' AllowDBNull True, after which IsfldProductFixWeightNull returns True and the getter
            ' throws StrongTypingException. On a row in the table this raises the change events
            ' like any other assignment.
            Me.Item(m_dtPRODUCT.fldProductFixWeightColumn) = System.Convert.DBNull
        End Sub


#End Region

    End Class

#End Region

End Class
