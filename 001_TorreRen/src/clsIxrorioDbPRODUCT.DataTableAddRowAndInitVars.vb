' Defines the product table as a typed ADO.NET table whose rows are clsIxrorioDrPRODUCT, with one
' read-only property per column returning a DataColumn held in a private field. InitVars fills
' those fields by looking each column up by name in the table's Columns collection, and the column
' properties only read them, so InitVars has to run whenever the table gets a fresh set of
' columns. Rows come in two ways: as a row built elsewhere, or from a long positional list of
' values that is copied into a new row's ItemArray before the row is attached. Clone and
' CreateInstance work together so that a schema copy is also this typed class, and Clone then
' calls InitVars so the copy's properties point at its own columns.
Imports TorreRen.BusinessLayerErrors

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

    Partial Friend Class clsIxrorioDtPRODUCT
        Inherits TypedTableBase(Of clsIxrorioDrPRODUCT)


#Region " Class Member Declarations "
        ''' <summary>
        ''' Each column property hands back the DataColumn field that InitVars stored, with no
        ''' lookup or check of its own. It returns Nothing if InitVars has not run yet, or if its
        ''' name lookup found no such column. Callers can pass the result to a row indexer or an
        ''' expression to avoid repeating the string column name.
        ''' </summary>
        Public ReadOnly Property fldProductNutritionSugarsColumn() As DataColumn
            Get
                ' The field is only as current as the last InitVars call on this instance. After a
                ' clone, the clone's own InitVars call is what moves it to the new column object.
                Return m_dcfldProductNutritionSugars
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionCarbTotalColumn() As DataColumn
            Get
                Return m_dcfldProductNutritionCarbTotal
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionFatColumn() As DataColumn
            Get
                Return m_dcfldProductNutritionFat
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionProteinColumn() As DataColumn
            Get
                Return m_dcfldProductNutritionProtein
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionEnergyColumn() As DataColumn
            Get
                Return m_dcfldProductNutritionEnergy
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionSizeColumn() As DataColumn
            Get
                Return m_dcfldProductNutritionSize
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionServesColumn() As DataColumn
            Get
                Return m_dcfldProductNutritionServes
            End Get
        End Property

        ''' <summary>
        ''' Unlike the nutrition columns around it, this one is declared as Long in the typed add
        ''' method. The column's actual DataType is set where the columns are built, and values are
        ''' converted to that type when a row's ItemArray is assigned.
        ''' </summary>
        Public ReadOnly Property fldProductCategoryIDColumn() As DataColumn
            Get
                Return m_dcfldProductCategoryID
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionFatTotalColumn() As DataColumn
            Get
                Return m_dcfldProductNutritionFatTotal
            End Get
        End Property

        Public ReadOnly Property fldProductPackedWeightColumn() As DataColumn
            Get
                Return m_dcfldProductPackedWeight
            End Get
        End Property

        ''' <summary>
        ''' The cost column and the ten numbered price columns follow the same pattern. Price 1 to 6
        ''' and price 7 to 10 are separated here by other columns, and the positional value list in
        ''' AddPRODUCTRow follows that same split order.
        ''' </summary>
        Public ReadOnly Property fldPriceRetailCostColumn() As DataColumn
            Get
                Return m_dcfldPriceRetailCost
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice1Column() As DataColumn
            Get
                Return m_dcfldPriceRetailPrice1
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice2Column() As DataColumn
            Get
                Return m_dcfldPriceRetailPrice2
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice3Column() As DataColumn
            Get
                Return m_dcfldPriceRetailPrice3
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice4Column() As DataColumn
            Get
                Return m_dcfldPriceRetailPrice4
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice5Column() As DataColumn
            Get
                Return m_dcfldPriceRetailPrice5
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice6Column() As DataColumn
            Get
                Return m_dcfldPriceRetailPrice6
            End Get
        End Property

        Public ReadOnly Property fldProductRetailReadyDescriptionColumn() As DataColumn
            Get
                Return m_dcfldProductRetailReadyDescription
            End Get
        End Property

        Public ReadOnly Property fldProductRetailReadyPackageColumn() As DataColumn
            Get
                Return m_dcfldProductRetailReadyPackage
            End Get
        End Property

        Public ReadOnly Property fldProductPickedTargetColumn() As DataColumn
            Get
                Return m_dcfldProductPickedTarget
            End Get
        End Property

        Public ReadOnly Property fldProductPickedTargetWeightColumn() As DataColumn
            Get
                Return m_dcfldProductPickedTargetWeight
            End Get
        End Property

        Public ReadOnly Property fldProductRetailReadyFixWeightColumn() As DataColumn
            Get
                Return m_dcfldProductRetailReadyFixWeight
            End Get
        End Property

        Public ReadOnly Property fldProductPiecesDependentColumn() As DataColumn
            Get
                Return m_dcfldProductPiecesDependent
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice7Column() As DataColumn
            Get
                Return m_dcfldPriceRetailPrice7
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice8Column() As DataColumn
            Get
                Return m_dcfldPriceRetailPrice8
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice9Column() As DataColumn
            Get
                Return m_dcfldPriceRetailPrice9
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice10Column() As DataColumn
            Get
                Return m_dcfldPriceRetailPrice10
            End Get
        End Property

        Public ReadOnly Property fldProductHideReplenishmentColumn() As DataColumn
            Get
                Return m_dcfldProductHideReplenishment
            End Get
        End Property

        Public ReadOnly Property fldProductWarningDaysColumn() As DataColumn
            Get
                Return m_dcfldProductWarningDays
            End Get
        End Property

        Public ReadOnly Property fldProductFrozenColumn() As DataColumn
            Get
                Return m_dcfldProductFrozen
            End Get
        End Property

        Public ReadOnly Property fldProductExportColumn() As DataColumn
            Get
                Return m_dcfldProductExport
            End Get
        End Property

        Public ReadOnly Property fldMSAYakinikuGradeIDColumn() As DataColumn
            Get
                Return m_dcfldMSAYakinikuGradeID
            End Get
        End Property

        Public ReadOnly Property fldMSAShabuShabuGradeIDColumn() As DataColumn
            Get
                Return m_dcfldMSAShabuShabuGradeID
            End Get
        End Property

        ''' <summary>
        ''' The last two columns are looked up through FieldName constants without the fld prefix,
        ''' but they are bound and read in the same way as the others.
        ''' </summary>
        Public ReadOnly Property ProductIsSynchColumn() As DataColumn
            Get
                Return m_dcProductIsSynch
            End Get
        End Property

        Public ReadOnly Property ProductLabelColumn() As DataColumn
            Get
                Return m_dcProductLabel
            End Get
        End Property


        ''' <summary>
        ''' Rows.Count includes rows that are marked Deleted but not yet removed by AcceptChanges,
        ''' so this can be larger than the number of live products.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The index goes straight to the DataRowCollection, which throws IndexOutOfRangeException
        ''' for a position outside 0 to Count - 1. The CType throws InvalidCastException if a row in
        ''' the table is not a clsIxrorioDrPRODUCT.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsIxrorioDrPRODUCT
            Get
                Return CType(Rows(index), clsIxrorioDrPRODUCT)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from this table's NewRow and must not be attached yet. Adding a row
        ''' that belongs to another table, or adding the same row twice, makes Rows.Add throw
        ''' ArgumentException.
        ''' </summary>
        Public Overloads Sub AddPRODUCTRow(ByVal row As clsIxrorioDrPRODUCT)
            ' Attaching the row runs the table's constraint checks and sets its RowState to Added.
            ' If a unique or foreign-key constraint is broken, the row is not added and an
            ' exception reaches the caller.
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and attaches a row in one call, then returns it so the caller can go on
        ''' using the typed row. The parameter order is the column order, because the values are set
        ''' by position, not by name. Adding, removing or reordering a column means changing this
        ''' signature and the array below in step, or values will land in the wrong columns.
        ''' </summary>
        Public Overloads Function AddPRODUCTRow( _
                    ByVal fldProductCode As String, _
                    ByVal fldProductEANBarcode As Long, _
                    ByVal fldProductGeneralStatement As String, _
                    ByVal fldProductDescription As String, _
                    ByVal fldProductFixWeight As Decimal, _
                    ByVal fldProductMinWeight As Decimal, _
                    ByVal fldProductMaxWeight As Decimal, _
                    ByVal fldProductMSAGrade As Short, _
                    ByVal fldProductHungStyle As String, _
                    ByVal fldMSAGrillGradeID As Long, _
                    ByVal fldMSACornGradeID As Long, _
                    ByVal fldMSARoastGradeID As Long, _
                    ByVal fldMSAStirFryGradeID As Long, _
                    ByVal fldMSASlowCookGradeID As Long, _
                    ByVal fldMSAThinSliceGradeID As Long, _
                    ByVal fldProductActive As Boolean, _
                    ByVal fldProductEnterPieces As Boolean, _
                    ByVal fldProductPrice As Decimal, _
                    ByVal fldProductUseExpiry As Boolean, _
                    ByVal fldProductTareWeight As Decimal, _
                    ByVal fldProductTypeID As Int32, _
                    ByVal fldProductTax As Boolean, _
                    ByVal fldProductWeightBase As Boolean, _
                    ByVal fldSpecieCode As Short, _
                    ByVal fldProductPackage As String, _
                    ByVal fldProductGrade As String, _
                    ByVal fldProductAccountingCode As String, _
                    ByVal fldProductMinLevel As Decimal, _
                    ByVal fldProductValue As Decimal, _
                    ByVal fldProductLevel As Decimal, _
                    ByVal fldProductPieces As Int32, _
                    ByVal fldProductLevelWeight As Decimal, _
                    ByVal fldProductMaxLevel2 As Decimal, _
                    ByVal fldProductLastWarning As Date, _
                    ByVal fldProductTriger As Boolean, _
                    ByVal fldProductLastPrint As Date, _
                    ByVal fldProductLevelDays2 As String, _
                    ByVal fldProductLevelDays As String, _
                    ByVal fldProductMaxLevel As Decimal, _
                    ByVal fldProductMinLevel2 As Decimal, _
                    ByVal fldProductCounter As Boolean, _
                    ByVal fldProductShelfSize As Int32, _
                    ByVal fldProductPicked As Int32, _
                    ByVal fldProductLocationID As Long, _
                    ByVal fldProductCustCode As String, _
                    ByVal fldProductNonInventory As Boolean, _
                    ByVal fldProductPackets As Decimal, _
                    ByVal fldProductPacked As Decimal, _
                    ByVal fldProductNutritionAllergens As String, _
                    ByVal fldProductNutritionIngredients As String, _
                    ByVal fldProductNutritionPotassium As Decimal, _
                    ByVal fldProductNutritionSodium As Decimal, _
                    ByVal fldProductNutritionSugars As Decimal, _
                    ByVal fldProductNutritionCarbTotal As Decimal, _
                    ByVal fldProductNutritionFat As Decimal, _
                    ByVal fldProductNutritionProtein As Decimal, _
                    ByVal fldProductNutritionEnergy As Decimal, _
                    ByVal fldProductNutritionSize As Decimal, _
                    ByVal fldProductNutritionServes As Decimal, _
                    ByVal fldProductCategoryID As Long, _
                    ByVal fldProductNutritionFatTotal As Decimal, _
                    ByVal fldProductPackedWeight As Decimal, _
                    ByVal fldPriceRetailCost As Decimal, _
                    ByVal fldPriceRetailPrice1 As Decimal, _
                    ByVal fldPriceRetailPrice2 As Decimal, _
                    ByVal fldPriceRetailPrice3 As Decimal, _
                    ByVal fldPriceRetailPrice4 As Decimal, _
                    ByVal fldPriceRetailPrice5 As Decimal, _
                    ByVal fldPriceRetailPrice6 As Decimal, _
                    ByVal fldProductRetailReadyDescription As String, _
                    ByVal fldProductRetailReadyPackage As String, _
                    ByVal fldProductPickedTarget As Int32, _
                    ByVal fldProductPickedTargetWeight As Decimal, _
                    ByVal fldProductRetailReadyFixWeight As Decimal, _
                    ByVal fldProductPiecesDependent As Boolean, _
                    ByVal fldPriceRetailPrice7 As Decimal, _
                    ByVal fldPriceRetailPrice8 As Decimal, _
                    ByVal fldPriceRetailPrice9 As Decimal, _
                    ByVal fldPriceRetailPrice10 As Decimal, _
                    ByVal fldProductHideReplenishment As Boolean, _
                    ByVal fldProductWarningDays As Int32, _
                    ByVal fldProductFrozen As Boolean, _
                    ByVal fldProductExport As Boolean, _
                    ByVal fldMSAYakinikuGradeID As Long, _
                    ByVal fldMSAShabuShabuGradeID As Long, _
                    ByVal ProductIsSynch As Boolean, _
                    ByVal ProductLabel As String _
                    ) As clsIxrorioDrPRODUCT
            ' NewRow gives a detached row built from this table's schema, with column defaults in
            ' place. The cast assumes the table creates its rows as clsIxrorioDrPRODUCT.
            Dim rowclsIxrorioDrPRODUCT As clsIxrorioDrPRODUCT = CType(NewRow(), clsIxrorioDrPRODUCT)
            ' The array lists the parameters in the same order as the signature. Position n here
            ' goes into column n of the table, so the array and the Columns collection must stay
            ' aligned. For example, fldProductCode is element 0 and goes into whatever column is
            ' at index 0.
            Dim columnValuesArray() As Object = New Object() {fldProductCode, fldProductEANBarcode, fldProductGeneralStatement, fldProductDescription, fldProductFixWeight, fldProductMinWeight, fldProductMaxWeight, fldProductMSAGrade, fldProductHungStyle, fldMSAGrillGradeID, fldMSACornGradeID, fldMSARoastGradeID, fldMSAStirFryGradeID, fldMSASlowCookGradeID, fldMSAThinSliceGradeID, fldProductActive, fldProductEnterPieces, fldProductPrice, fldProductUseExpiry, fldProductTareWeight, fldProductTypeID, fldProductTax, fldProductWeightBase, fldSpecieCode, fldProductPackage, fldProductGrade, fldProductAccountingCode, fldProductMinLevel, fldProductValue, fldProductLevel, fldProductPieces, fldProductLevelWeight, fldProductMaxLevel2, fldProductLastWarning, fldProductTriger, fldProductLastPrint, fldProductLevelDays2, fldProductLevelDays, fldProductMaxLevel, fldProductMinLevel2, fldProductCounter, fldProductShelfSize, fldProductPicked, fldProductLocationID, fldProductCustCode, fldProductNonInventory, fldProductPackets, fldProductPacked, fldProductNutritionAllergens, fldProductNutritionIngredients, fldProductNutritionPotassium, fldProductNutritionSodium, fldProductNutritionSugars, fldProductNutritionCarbTotal, fldProductNutritionFat, fldProductNutritionProtein, fldProductNutritionEnergy, fldProductNutritionSize, fldProductNutritionServes, fldProductCategoryID, fldProductNutritionFatTotal, fldProductPackedWeight, fldPriceRetailCost, fldPriceRetailPrice1, fldPriceRetailPrice2, fldPriceRetailPrice3, fldPriceRetailPrice4, fldPriceRetailPrice5, fldPriceRetailPrice6, fldProductRetailReadyDescription, fldProductRetailReadyPackage, fldProductPickedTarget, fldProductPickedTargetWeight, fldProductRetailReadyFixWeight, fldProductPiecesDependent, fldPriceRetailPrice7, fldPriceRetailPrice8, fldPriceRetailPrice9, fldPriceRetailPrice10, fldProductHideReplenishment, fldProductWarningDays, fldProductFrozen, fldProductExport, fldMSAYakinikuGradeID, fldMSAShabuShabuGradeID, ProductIsSynch, ProductLabel}
            ' Assigning ItemArray converts each value to its column's DataType. It throws
            ' ArgumentException if a value can't be converted, or if the array is longer than the
            ' number of columns. If the array is shorter, the remaining trailing columns keep the
            ' defaults that NewRow gave them. The whole assignment happens on the detached row,
            ' before any constraint check.
            rowclsIxrorioDrPRODUCT.ItemArray = columnValuesArray
            ' The row is attached only after every value is in place. Constraints are therefore
            ' checked once, against the complete product, and not column by column. A violation
            ' here leaves the row detached, and this method returns nothing because the exception
            ' propagates.
            Rows.Add(rowclsIxrorioDrPRODUCT)
            ' The returned object is the attached row itself, so later changes through it are
            ' tracked against this table.
            Return rowclsIxrorioDrPRODUCT
        End Function

        ''' <summary>
        ''' Copies the table's structure (columns, constraints and settings) but no rows. The typed
        ''' column properties work on the result only because of the InitVars call that follows.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' The base Clone builds the new table by calling CreateInstance. Because that override
            ' returns clsIxrorioDtPRODUCT, this cast succeeds instead of failing on a plain
            ' DataTable.
            Dim cln As clsIxrorioDtPRODUCT = CType(MyBase.Clone(), clsIxrorioDtPRODUCT)
            ' The clone has its own column objects, so the cached fields must be looked up again
            ' on the clone's own Columns. Without this call the clone's column properties would
            ' not return the clone's columns.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' This override is needed so that the framework's copy operations, such as Clone and Copy,
        ''' produce this typed table and not a plain DataTable. That in turn keeps NewRow creating
        ''' typed rows in the copy.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            ' Returns a new, empty instance. Whatever the parameterless constructor sets up
            ' happens here, and Clone then fills in the schema.
            Return New clsIxrorioDtPRODUCT()
        End Function

        ''' <summary>
        ''' Rebinds every cached column field from the current Columns collection. It must run after
        ''' the columns exist, whether they were built or cloned, and before any column property is
        ''' read. Calling it more than once is harmless, since each call just repeats the same
        ''' lookups.
        ''' </summary>
        Friend Sub InitVars()
            ' The string indexer on Columns returns Nothing when no column has that name, and does
            ' not throw. So a FieldName constant that does not match the schema shows up only
            ' later, as Nothing from the matching property.
            m_dcfldProductCode = Columns(FieldNamefldProductCode)
            m_dcfldProductEANBarcode = Columns(FieldNamefldProductEANBarcode)
            m_dcfldProductGeneralStatement = Columns(FieldNamefldProductGeneralStatement)
            m_dcfldProductDescription = Columns(FieldNamefldProductDescription)
            m_dcfldProductFixWeight = Columns(FieldNamefldProductFixWeight)
            m_dcfldProductMinWeight = Columns(FieldNamefldProductMinWeight)
            m_dcfldProductMaxWeight = Columns(FieldNamefldProductMaxWeight)
            m_dcfldProductMSAGrade = Columns(FieldNamefldProductMSAGrade)
            m_dcfldProductHungStyle = Columns(FieldNamefldProductHungStyle)
            m_dcfldMSAGrillGradeID = Columns(FieldNamefldMSAGrillGradeID)
            m_dcfldMSACornGradeID = Columns(FieldNamefldMSACornGradeID)
            m_dcfldMSARoastGradeID = Columns(FieldNamefldMSARoastGradeID)
            m_dcfldMSAStirFryGradeID = Columns(FieldNamefldMSAStirFryGradeID)
            m_dcfldMSASlowCookGradeID = Columns(FieldNamefldMSASlowCookGradeID)
            m_dcfldMSAThinSliceGradeID = Columns(FieldNamefldMSAThinSliceGradeID)
            m_dcfldProductActive = Columns(FieldNamefldProductActive)
            m_dcfldProductEnterPieces = Columns(FieldNamefldProductEnterPieces)
            m_dcfldProductPrice = Columns(FieldNamefldProductPrice)
            m_dcfldProductUseExpiry = Columns(FieldNamefldProductUseExpiry)
            m_dcfldProductTareWeight = Columns(FieldNamefldProductTareWeight)
            m_dcfldProductTypeID = Columns(FieldNamefldProductTypeID)
            m_dcfldProductTax = Columns(FieldNamefldProductTax)
            m_dcfldProductWeightBase = Columns(FieldNamefldProductWeightBase)
            m_dcfldSpecieCode = Columns(FieldNamefldSpecieCode)
            m_dcfldProductPackage = Columns(FieldNamefldProductPackage)
            m_dcfldProductGrade = Columns(FieldNamefldProductGrade)
            m_dcfldProductAccountingCode = Columns(FieldNamefldProductAccountingCode)
            m_dcfldProductMinLevel = Columns(FieldNamefldProductMinLevel)
            m_dcfldProductValue = Columns(FieldNamefldProductValue)
            m_dcfldProductLevel = Columns(FieldNamefldProductLevel)
            m_dcfldProductPieces = Columns(FieldNamefldProductPieces)
            m_dcfldProductLevelWeight = Columns(FieldNamefldProductLevelWeight)
            m_dcfldProductMaxLevel2 = Columns(FieldNamefldProductMaxLevel2)
            m_dcfldProductLastWarning = Columns(FieldNamefldProductLastWarning)
            m_dcfldProductTriger = Columns(FieldNamefldProductTriger)
            m_dcfldProductLastPrint = Columns(FieldNamefldProductLastPrint)
            m_dcfldProductLevelDays2 = Columns(FieldNamefldProductLevelDays2)
            m_dcfldProductLevelDays = Columns(FieldNamefldProductLevelDays)
            m_dcfldProductMaxLevel = Columns(FieldNamefldProductMaxLevel)
            m_dcfldProductMinLevel2 = Columns(FieldNamefldProductMinLevel2)
            m_dcfldProductCounter = Columns(FieldNamefldProductCounter)
            m_dcfldProductShelfSize = Columns(FieldNamefldProductShelfSize)
            m_dcfldProductPicked = Columns(FieldNamefldProductPicked)
            m_dcfldProductLocationID = Columns(FieldNamefldProductLocationID)
            m_dcfldProductCustCode = Columns(FieldNamefldProductCustCode)
            m_dcfldProductNonInventory = Columns(FieldNamefldProductNonInventory)
            m_dcfldProductPackets = Columns(FieldNamefldProductPackets)
            m_dcfldProductPacked = Columns(FieldNamefldProductPacked)
            m_dcfldProductNutritionAllergens = Columns(FieldNamefldProductNutritionAllergens)
            m_dcfldProductNutritionIngredients = Columns(FieldNamefldProductNutritionIngredients)
            m_dcfldProductNutritionPotassium = Columns(FieldNamefldProductNutritionPotassium)
            m_dcfldProductNutritionSodium = Columns(FieldNamefldProductNutritionSodium)
            m_dcfldProductNutritionSugars = Columns(FieldNamefldProductNutritionSugars)
            m_dcfldProductNutritionCarbTotal = Columns(FieldNamefldProductNutritionCarbTotal)
            m_dcfldProductNutritionFat = Columns(FieldNamefldProductNutritionFat)
            m_dcfldProductNutritionProtein = Columns(FieldNamefldProductNutritionProtein)
            m_dcfldProductNutritionEnergy = Columns(FieldNamefldProductNutritionEnergy)
            m_dcfldProductNutritionSize = Columns(FieldNamefldProductNutritionSize)
            m_dcfldProductNutritionServes = Columns(FieldNamefldProductNutritionServes)
            m_dcfldProductCategoryID = Columns(FieldNamefldProductCategoryID)
            m_dcfldProductNutritionFatTotal = Columns(FieldNamefldProductNutritionFatTotal)
            m_dcfldProductPackedWeight = Columns(FieldNamefldProductPackedWeight)
            m_dcfldPriceRetailCost = Columns(FieldNamefldPriceRetailCost)
            m_dcfldPriceRetailPrice1 = Columns(FieldNamefldPriceRetailPrice1)
            m_dcfldPriceRetailPrice2 = Columns(FieldNamefldPriceRetailPrice2)
            m_dcfldPriceRetailPrice3 = Columns(FieldNamefldPriceRetailPrice3)
            m_dcfldPriceRetailPrice4 = Columns(FieldNamefldPriceRetailPrice4)
            m_dcfldPriceRetailPrice5 = Columns(FieldNamefldPriceRetailPrice5)
            m_dcfldPriceRetailPrice6 = Columns(FieldNamefldPriceRetailPrice6)
            m_dcfldProductRetailReadyDescription = Columns(FieldNamefldProductRetailReadyDescription)
            m_dcfldProductRetailReadyPackage = Columns(FieldNamefldProductRetailReadyPackage)
            m_dcfldProductPickedTarget = Columns(FieldNamefldProductPickedTarget)
            m_dcfldProductPickedTargetWeight = Columns(FieldNamefldProductPickedTargetWeight)
            m_dcfldProductRetailReadyFixWeight = Columns(FieldNamefldProductRetailReadyFixWeight)
            m_dcfldProductPiecesDependent = Columns(FieldNamefldProductPiecesDependent)
            m_dcfldPriceRetailPrice7 = Columns(FieldNamefldPriceRetailPrice7)
            m_dcfldPriceRetailPrice8 = Columns(FieldNamefldPriceRetailPrice8)
            m_dcfldPriceRetailPrice9 = Columns(FieldNamefldPriceRetailPrice9)
            m_dcfldPriceRetailPrice10 = Columns(FieldNamefldPriceRetailPrice10)
            m_dcfldProductHideReplenishment = Columns(FieldNamefldProductHideReplenishment)
            m_dcfldProductWarningDays = Columns(FieldNamefldProductWarningDays)
            m_dcfldProductFrozen = Columns(FieldNamefldProductFrozen)
            m_dcfldProductExport = Columns(FieldNamefldProductExport)
            m_dcfldMSAYakinikuGradeID = Columns(FieldNamefldMSAYakinikuGradeID)
            m_dcfldMSAShabuShabuGradeID = Columns(FieldNamefldMSAShabuShabuGradeID)

            ' These two are bound by the same name lookup, so they follow the same rule: if the
            ' constant does not match a column name, the field is left as Nothing.
            m_dcProductIsSynch = Columns(FieldNameProductIsSynch)
            m_dcProductLabel = Columns(FieldNameProductLabel)
        End Sub
#End Region
    End Class

End Class
