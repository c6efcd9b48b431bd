Imports System.Data.SqlClient

Partial Friend Class clsIxrorioDbPRODUCT
#Region "SQL Operations (Insert, Update, ...)"


    ''' <summary>
    ''' Inserts one PRODUCT row using the caller's open connection and transaction. This method
    ''' never opens, closes, commits or rolls back. The row becomes permanent only when the caller
    ''' commits stTransaction, and it is discarded if the caller rolls back. stTransaction must
    ''' belong to scConnection, or SqlClient rejects the command before it runs. Non-Nullable
    ''' arguments always write a value: the barcode, the MSA grade IDs, Active, EnterPieces and
    ''' UseExpiry. So 0 or False is stored as given, never as NULL.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection,
                             ByVal stTransaction As SqlTransaction,
                             ByVal strfldProductCode As String,
                             ByVal lngfldProductEANBarcode As Long,
                             ByVal strfldProductGeneralStatement As String,
                             ByVal strfldProductDescription As String,
                             ByVal decfldProductFixWeight As Decimal?,
                             ByVal decfldProductMinWeight As Decimal?,
                             ByVal decfldProductMaxWeight As Decimal?,
                             ByVal shtfldProductMSAGrade As Short?,
                             ByVal strfldProductHungStyle As String,
                             ByVal lngfldMSAGrillGradeID As Long,
                             ByVal lngfldMSACornGradeID As Long,
                             ByVal lngfldMSARoastGradeID As Long,
                             ByVal lngfldMSAStirFryGradeID As Long,
                             ByVal lngfldMSASlowCookGradeID As Long,
                             ByVal lngfldMSAThinSliceGradeID As Long,
                             ByVal blnfldProductActive As Boolean,
                             ByVal blnfldProductEnterPieces As Boolean,
                             ByVal decfldProductPrice As Decimal?,
                             ByVal blnfldProductUseExpiry As Boolean,
                             ByVal decfldProductTareWeight As Decimal?,
                             ByVal intfldProductTypeID As Integer?,
                             ByVal blnfldProductTax As Boolean?,
                             ByVal blnfldProductWeightBase As Boolean?,
                             ByVal shtfldSpecieCode As Short?,
                             ByVal strfldProductPackage As String,
                             ByVal strfldProductGrade As String,
                             ByVal strfldProductAccountingCode As String,
                             ByVal decfldProductMinLevel As Decimal?,
                             ByVal decfldProductValue As Decimal?,
                             ByVal decfldProductLevel As Decimal?,
                             ByVal intfldProductPieces As Integer?,
                             ByVal decfldProductLevelWeight As Decimal?,
                             ByVal decfldProductMaxLevel2 As Decimal?,
                             ByVal dtfldProductLastWarning As Date?,
                             ByVal blnfldProductTriger As Boolean?,
                             ByVal dtfldProductLastPrint As Date?,
                             ByVal strfldProductLevelDays2 As String,
                             ByVal strfldProductLevelDays As String,
                             ByVal decfldProductMaxLevel As Decimal?,
                             ByVal decfldProductMinLevel2 As Decimal?,
                             ByVal blnfldProductCounter As Boolean?,
                             ByVal intfldProductShelfSize As Integer?,
                             ByVal intfldProductPicked As Integer?,
                             ByVal lngfldProductLocationID As Long?,
                             ByVal strfldProductCustCode As String,
                             ByVal blnfldProductNonInventory As Boolean?,
                             ByVal decfldProductPackets As Decimal?,
                             ByVal decfldProductPacked As Decimal?,
                             ByVal strfldProductNutritionAllergens As String,
                             ByVal strfldProductNutritionIngredients As String,
                             ByVal decfldProductNutritionPotassium As Decimal?,
                             ByVal decfldProductNutritionSodium As Decimal?,
                             ByVal decfldProductNutritionSugars As Decimal?,
                             ByVal decfldProductNutritionCarbTotal As Decimal?,
                             ByVal decfldProductNutritionFat As Decimal?,
                             ByVal decfldProductNutritionProtein As Decimal?,
                             ByVal decfldProductNutritionEnergy As Decimal?,
                             ByVal decfldProductNutritionSize As Decimal?,
                             ByVal decfldProductNutritionServes As Decimal?,
                             ByVal lngfldProductCategoryID As Long?,
                             ByVal decfldProductNutritionFatTotal As Decimal?,
                             ByVal decfldProductPackedWeight As Decimal?,
                             ByVal decfldPriceRetailCost As Decimal?,
                             ByVal decfldPriceRetailPrice1 As Decimal?,
                             ByVal decfldPriceRetailPrice2 As Decimal?,
                             ByVal decfldPriceRetailPrice3 As Decimal?,
                             ByVal decfldPriceRetailPrice4 As Decimal?,
                             ByVal decfldPriceRetailPrice5 As Decimal?,
                             ByVal decfldPriceRetailPrice6 As Decimal?,
                             ByVal strfldProductRetailReadyDescription As String,
                             ByVal strfldProductRetailReadyPackage As String,
                             ByVal intfldProductPickedTarget As Integer?,
                             ByVal decfldProductPickedTargetWeight As Decimal?,
                             ByVal decfldProductRetailReadyFixWeight As Decimal?,
                             ByVal blnfldProductPiecesDependent As Boolean?,
                             ByVal decfldPriceRetailPrice7 As Decimal?,
                             ByVal decfldPriceRetailPrice8 As Decimal?,
                             ByVal decfldPriceRetailPrice9 As Decimal?,
                             ByVal decfldPriceRetailPrice10 As Decimal?,
                             ByVal blnfldProductHideReplenishment As Boolean?,
                             ByVal intfldProductWarningDays As Integer?,
                             ByVal blnfldProductFrozen As Boolean?,
                             ByVal blnfldProductExport As Boolean?,
                             ByVal lngfldMSAYakinikuGradeID As Long,
                             ByVal lngfldMSAShabuShabuGradeID As Long,
                             ByVal blnProductIsSynch As Boolean?,
                             ByVal strProductLabel As String)

        ' The column list and the VALUES list are paired by position, so the nth column receives
        ' the nth placeholder. A column added, removed or moved in one list must change the same
        ' way in the other. Every placeholder also needs a parameter of the same name below, or
        ' SQL Server reports an undeclared variable. PRODUCT columns not listed here take their
        ' table default or NULL. If such a column is NOT NULL and has no default, the insert
        ' fails.
        Dim sSQLcmd As String = "INSERT INTO [PRODUCT] ([fldProductCode], " &
                                                      "[fldProductEANBarcode], " &
                                                      "[fldProductGeneralStatement], " &
                                                      "[fldProductDescription], " &
                                                      "[fldProductFixWeight], " &
                                                      "[fldProductMinWeight], " &
                                                      "[fldProductMaxWeight], " &
                                                      "[fldProductMSAGrade], " &
                                                      "[fldProductHungStyle], " &
                                                      "[fldMSAGrillGradeID], " &
                                                      "[fldMSACornGradeID], " &
                                                      "[fldMSARoastGradeID], " &
                                                      "[fldMSAStirFryGradeID], " &
                                                      "[fldMSASlowCookGradeID], " &
                                                      "[fldMSAThinSliceGradeID], " &
                                                      "[fldProductActive], " &
                                                      "[fldProductEnterPieces], " &
                                                      "[fldProductPrice], " &
                                                      "[fldProductUseExpiry], " &
                                                      "[fldProductTareWeight], " &
                                                      "[fldProductTypeID], " &
                                                      "[fldProductTax], " &
                                                      "[fldProductWeightBase], " &
                                                      "[fldSpecieCode], " &
                                                      "[fldProductPackage], " &
                                                      "[fldProductGrade], " &
                                                      "[fldProductAccountingCode], " &
                                                      "[fldProductMinLevel], " &
                                                      "[fldProductValue], " &
                                                      "[fldProductLevel], " &
                                                      "[fldProductPieces], " &
                                                      "[fldProductLevelWeight], " &
                                                      "[fldProductMaxLevel2], " &
                                                      "[fldProductLastWarning], " &
                                                      "[fldProductTriger], " &
                                                      "[fldProductLastPrint], " &
                                                      "[fldProductLevelDays2], " &
                                                      "[fldProductLevelDays], " &
                                                      "[fldProductMaxLevel], " &
                                                      "[fldProductMinLevel2], " &
                                                      "[fldProductCounter], " &
                                                      "[fldProductShelfSize], " &
                                                      "[fldProductPicked], " &
                                                      "[fldProductLocationID], " &
                                                      "[fldProductCustCode], " &
                                                      "[fldProductNonInventory], " &
                                                      "[fldProductPackets], " &
                                                      "[fldProductPacked], " &
                                                      "[fldProductNutritionAllergens], " &
                                                      "[fldProductNutritionIngredients], " &
                                                      "[fldProductNutritionPotassium], " &
                                                      "[fldProductNutritionSodium], " &
                                                      "[fldProductNutritionSugars], " &
                                                      "[fldProductNutritionCarbTotal], " &
                                                      "[fldProductNutritionFat], " &
                                                      "[fldProductNutritionProtein], " &
                                                      "[fldProductNutritionEnergy], " &
                                                      "[fldProductNutritionSize], " &
                                                      "[fldProductNutritionServes], " &
                                                      "[fldProductCategoryID], " &
                                                      "[fldProductNutritionFatTotal], " &
                                                      "[fldProductPackedWeight], " &
                                                      "[fldPriceRetailCost], " &
                                                      "[fldPriceRetailPrice1], " &
                                                      "[fldPriceRetailPrice2], " &
                                                      "[fldPriceRetailPrice3], " &
                                                      "[fldPriceRetailPrice4], " &
                                                      "[fldPriceRetailPrice5], " &
                                                      "[fldPriceRetailPrice6], " &
                                                      "[fldProductRetailReadyDescription], " &
                                                      "[fldProductRetailReadyPackage], " &
                                                      "[fldProductPickedTarget], " &
                                                      "[fldProductPickedTargetWeight], " &
                                                      "[fldProductRetailReadyFixWeight], " &
                                                      "[fldProductPiecesDependent], " &
                                                      "[fldPriceRetailPrice7], " &
                                                      "[fldPriceRetailPrice8], " &
                                                      "[fldPriceRetailPrice9], " &
                                                      "[fldPriceRetailPrice10], " &
                                                      "[fldProductHideReplenishment], " &
                                                      "[fldProductWarningDays], " &
                                                      "[fldProductFrozen], " &
                                                      "[fldProductExport], " &
                                                      "[fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel])" &
                                 " VALUES (@fldProductCode, " &
                                          "@fldProductEANBarcode, " &
                                          "@fldProductGeneralStatement, " &
                                          "@fldProductDescription, " &
                                          "@fldProductFixWeight, " &
                                          "@fldProductMinWeight, " &
                                          "@fldProductMaxWeight, " &
                                          "@fldProductMSAGrade, " &
                                          "@fldProductHungStyle, " &
                                          "@fldMSAGrillGradeID, " &
                                          "@fldMSACornGradeID, " &
                                          "@fldMSARoastGradeID, " &
                                          "@fldMSAStirFryGradeID, " &
                                          "@fldMSASlowCookGradeID, " &
                                          "@fldMSAThinSliceGradeID, " &
                                          "@fldProductActive, " &
                                          "@fldProductEnterPieces, " &
                                          "@fldProductPrice, " &
                                          "@fldProductUseExpiry, " &
                                          "@fldProductTareWeight, " &
                                          "@fldProductTypeID, " &
                                          "@fldProductTax, " &
                                          "@fldProductWeightBase, " &
                                          "@fldSpecieCode, " &
                                          "@fldProductPackage, " &
                                          "@fldProductGrade, " &
                                          "@fldProductAccountingCode, " &
                                          "@fldProductMinLevel, " &
                                          "@fldProductValue, " &
                                          "@fldProductLevel, " &
                                          "@fldProductPieces, " &
                                          "@fldProductLevelWeight, " &
                                          "@fldProductMaxLevel2, " &
                                          "@fldProductLastWarning, " &
                                          "@fldProductTriger, " &
                                          "@fldProductLastPrint, " &
                                          "@fldProductLevelDays2, " &
                                          "@fldProductLevelDays, " &
                                          "@fldProductMaxLevel, " &
                                          "@fldProductMinLevel2, " &
                                          "@fldProductCounter, " &
                                          "@fldProductShelfSize, " &
                                          "@fldProductPicked, " &
                                          "@fldProductLocationID, " &
                                          "@fldProductCustCode, " &
                                          "@fldProductNonInventory, " &
                                          "@fldProductPackets, " &
                                          "@fldProductPacked, " &
                                          "@fldProductNutritionAllergens, " &
                                          "@fldProductNutritionIngredients, " &
                                          "@fldProductNutritionPotassium, " &
                                          "@fldProductNutritionSodium, " &
                                          "@fldProductNutritionSugars, " &
                                          "@fldProductNutritionCarbTotal, " &
                                          "@fldProductNutritionFat, " &
                                          "@fldProductNutritionProtein, " &
                                          "@fldProductNutritionEnergy, " &
                                          "@fldProductNutritionSize, " &
                                          "@fldProductNutritionServes, " &
                                          "@fldProductCategoryID, " &
                                          "@fldProductNutritionFatTotal, " &
                                          "@fldProductPackedWeight, " &
                                          "@fldPriceRetailCost, " &
                                          "@fldPriceRetailPrice1, " &
                                          "@fldPriceRetailPrice2, " &
                                          "@fldPriceRetailPrice3, " &
                                          "@fldPriceRetailPrice4, " &
                                          "@fldPriceRetailPrice5, " &
                                          "@fldPriceRetailPrice6, " &
                                          "@fldProductRetailReadyDescription, " &
                                          "@fldProductRetailReadyPackage, " &
                                          "@fldProductPickedTarget, " &
                                          "@fldProductPickedTargetWeight, " &
                                          "@fldProductRetailReadyFixWeight, " &
                                          "@fldProductPiecesDependent, " &
                                          "@fldPriceRetailPrice7, " &
                                          "@fldPriceRetailPrice8, " &
                                          "@fldPriceRetailPrice9, " &
                                          "@fldPriceRetailPrice10, " &
                                          "@fldProductHideReplenishment, " &
                                          "@fldProductWarningDays, " &
                                          "@fldProductFrozen, " &
                                          "@fldProductExport, " &
                                          "@fldMSAYakinikuGradeID, @fldMSAShabuShabuGradeID, @ProductIsSynch, @ProductLabel)"

        ' Any failure while building or running the command lands in the Catch blocks below, and
        ' nothing is retried.
        Try
            ' Using disposes the command on every exit path, including exceptions. The connection
            ' and the transaction stay with the caller.
            Using cmdToExecute As SqlCommand = New SqlCommand(sSQLcmd, scConnection, stTransaction)
                ' This limit is in seconds and is half of SqlClient's 30-second default. Time
                ' spent waiting for locks on PRODUCT counts toward it. On timeout a SqlException
                ' is raised and wrapped below, and the caller's transaction is left for the caller
                ' to roll back.
                cmdToExecute.CommandTimeout = 15

                ' Parameters are matched to placeholders by name, not by the order they are added,
                ' so this block need not follow the column order. These first string arguments are
                ' assigned without a Nothing check. SqlClient treats a parameter whose Value is
                ' Nothing as not supplied, and the statement then fails, so callers must pass a
                ' string here. No Size is set, so SqlClient sizes each VarChar parameter from the
                ' length of the value.
                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' BigInt has the same range as Long, so every barcode value fits. A barcode of 0
                ' is written as 0, not NULL.
                cmdToExecute.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = lngfldProductEANBarcode
                ' Parameters.Add(name, type) creates the SqlParameter, appends it to the command
                ' and returns it, which is why Value can be set in the same statement. The name
                ' must match the placeholder text exactly, including the @, or the placeholder
                ' stays undeclared and the statement fails when ExecuteNonQuery runs.
                cmdToExecute.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = strfldProductGeneralStatement
                ' A description longer than the PRODUCT column allows is not shortened here. The
                ' server rejects the whole statement with a truncation error, the Catch below
                ' wraps it as ApplicationException, and the open transaction is left for the
                ' caller to roll back.
                cmdToExecute.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = strfldProductDescription
                ' A Nullable with no value would box to Nothing, which SqlClient treats as a
                ' missing parameter. Only DBNull.Value sends SQL NULL. Every HasValue test below
                ' follows this rule.
                If Not decfldProductFixWeight.HasValue Then
                    ' The parameter keeps its declared Money type even when its value is DBNull.
                    ' The server therefore receives a typed NULL, and @fldProductFixWeight still
                    ' counts as declared.
                    cmdToExecute.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    ' Money keeps four decimal places, within a range of about plus or minus 922
                    ' trillion. A Decimal outside that range fails the insert. Weights, stock
                    ' levels, packet counts and nutrition figures use this type too, so a weight
                    ' of 1.23456 cannot keep all five decimals.
                    cmdToExecute.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = decfldProductFixWeight
                End If
                ' MinWeight and MaxWeight are tested separately, and nothing here compares them. A
                ' minimum greater than the maximum is written as given unless a table constraint
                ' refuses it.
                If Not decfldProductMinWeight.HasValue Then
                    ' When MinWeight is Nothing and MaxWeight has a value, the minimum is stored
                    ' as NULL and the maximum is still written. Each NULL decision is made only
                    ' from its own argument.
                    cmdToExecute.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    ' Assigning a Decimal? that has a value boxes the inner Decimal, not the
                    ' Nullable wrapper, so SqlClient sees an ordinary Decimal. For example, 0.75
                    ' passes through unchanged and the money column holds it as 0.7500.
                    cmdToExecute.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = decfldProductMinWeight
                End If
                ' Each If/Else pair declares the same name and type in both branches, and only one
                ' branch runs, so each placeholder gets exactly one parameter. A second Add with
                ' an existing name would make the server report that variable as declared more
                ' than once, and the insert would fail.
                If Not decfldProductMaxWeight.HasValue Then
                    ' When changing a parameter's SqlDbType, change it in both branches. Otherwise
                    ' NULL rows and rows with a value would be sent with different declared types
                    ' for the same column.
                    cmdToExecute.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    ' Trace: MaxWeight = 12.5 gives HasValue True, so this line runs and the
                    ' column holds 12.5000. MaxWeight = Nothing takes the line above and leaves
                    ' the column NULL.
                    cmdToExecute.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = decfldProductMaxWeight
                End If
                ' SmallInt has the same range as Short, -32768 to 32767, so any value passed fits.
                If Not shtfldProductMSAGrade.HasValue Then
                    ' The single MSA grade number is Nullable and can be stored as NULL. The
                    ' BigInt grade ID columns further down have no such path.
                    cmdToExecute.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = System.DBNull.Value
                Else
                    ' A Short? with a value boxes to Short, which matches SmallInt directly, so no
                    ' widening or narrowing takes place. A grade of 3 is stored as 3.
                    cmdToExecute.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = shtfldProductMSAGrade
                End If
                ' Only Nothing becomes NULL. A zero-length string is stored as given, so callers
                ' wanting NULL must pass Nothing.
                If strfldProductHungStyle Is Nothing Then
                    ' HungStyle is the first string argument with a Nothing test. Code,
                    ' GeneralStatement and Description above are assigned directly and have no
                    ' NULL path through this method.
                    cmdToExecute.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    ' Only the reference is tested, so a string of spaces or one with leading
                    ' blanks is stored exactly as passed. Any trimming or normalising has to
                    ' happen before Insert is called.
                    cmdToExecute.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = strfldProductHungStyle
                End If
                ' The MSA grade IDs are plain Long and have no NULL path. Whatever the caller
                ' passes, including 0, is written.
                cmdToExecute.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = lngfldMSAGrillGradeID
                ' Nothing here checks that a grade ID refers to an existing row. If PRODUCT has
                ' foreign keys on these columns, an ID with no matching row makes the statement
                ' fail, and the error reaches the caller wrapped as ApplicationException.
                cmdToExecute.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = lngfldMSACornGradeID
                cmdToExecute.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = lngfldMSARoastGradeID
                cmdToExecute.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = lngfldMSAStirFryGradeID
                cmdToExecute.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = lngfldMSASlowCookGradeID
                ' These six columns take plain Long values, so a caller that has no grade still
                ' has to choose a number. This method cannot request NULL for any of them.
                cmdToExecute.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = lngfldMSAThinSliceGradeID
                ' Bit stores True as 1 and False as 0.
                cmdToExecute.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = blnfldProductActive
                ' Active and EnterPieces, like UseExpiry below, are plain Boolean, so from this
                ' method these columns hold only 0 or 1. Contrast Tax, WeightBase and the other
                ' Boolean? flags, which can also be NULL.
                cmdToExecute.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = blnfldProductEnterPieces
                If Not decfldProductPrice.HasValue Then
                    ' A missing price is stored as NULL, which differs from a price of zero.
                    ' Passing 0 stores 0.0000, while passing Nothing leaves the price unset.
                    cmdToExecute.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    ' A negative Decimal within the Money range is accepted by the parameter.
                    ' Nothing here rejects a negative price, so any such rule has to come from the
                    ' caller or the table.
                    cmdToExecute.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = decfldProductPrice
                End If
                cmdToExecute.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = blnfldProductUseExpiry
                If Not decfldProductTareWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    ' TareWeight is written as given. Nothing here relates it to FixWeight or to
                    ' the minimum and maximum weights, so any relation between these values is up
                    ' to the caller.
                    cmdToExecute.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = decfldProductTareWeight
                End If
                ' Int has the same range as Integer, so type, piece and day counts always fit.
                If Not intfldProductTypeID.HasValue Then
                    ' A type ID of Nothing stores NULL. No lookup confirms that a given ID exists,
                    ' so any check against a type table depends on constraints in the database.
                    cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    ' An Integer? with a value boxes as Integer, which Int takes without
                    ' conversion. A type ID of 0 is therefore stored as 0, which is distinct from
                    ' NULL.
                    cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                End If
                ' Tax and WeightBase are Boolean?, so these columns get three states from here:
                ' True stores 1, False stores 0 and Nothing stores NULL. Code that reads them back
                ' must handle NULL as well as 0 and 1.
                If Not blnfldProductTax.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    ' Tax = False has a value, so it takes this branch and stores 0. Only a
                    ' Boolean? with no value reaches the DBNull line above.
                    cmdToExecute.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = blnfldProductTax
                End If
                If Not blnfldProductWeightBase.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = blnfldProductWeightBase
                End If
                ' SpecieCode is SmallInt, like MSAGrade. A code of Nothing becomes NULL and a code
                ' of 0 is stored as 0, so the two stay distinguishable when read back.
                If Not shtfldSpecieCode.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                End If
                ' Package, Grade and AccountingCode each follow the HungStyle rule separately. One
                ' of them can be NULL while the others hold text.
                If strfldProductPackage Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = strfldProductPackage
                End If
                If strfldProductGrade Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    ' Grade is free text sent as VarChar, separate from the numeric MSAGrade and
                    ' from the grade ID columns. Nothing in this method ties the text to those
                    ' numbers.
                    cmdToExecute.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = strfldProductGrade
                End If
                If strfldProductAccountingCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = strfldProductAccountingCode
                End If
                ' MinLevel, Level, LevelWeight, MaxLevel2, MaxLevel and MinLevel2 are each written
                ' on their own. Nothing here checks that a minimum is below its maximum or that
                ' Level lies between them.
                If Not decfldProductMinLevel.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    ' A minimum level of 7.25 has HasValue True and is stored as 7.2500. A level
                    ' of Nothing is stored as NULL, which is not the same as 0 when read back.
                    cmdToExecute.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = decfldProductMinLevel
                End If
                If Not decfldProductValue.HasValue Then
                    ' Value is a Money column like Price, so the same limits apply: the value must
                    ' be within the Money range, it keeps four decimal places, and it becomes NULL
                    ' only when the caller passes Nothing.
                    cmdToExecute.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = decfldProductValue
                End If
                If Not decfldProductLevel.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = decfldProductLevel
                End If
                ' Pieces is a whole-number Int. Packets and Packed go through Money instead and
                ' can hold fractions.
                If Not intfldProductPieces.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = intfldProductPieces
                End If
                If Not decfldProductLevelWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = decfldProductLevelWeight
                End If
                ' MaxLevel2 comes before MaxLevel in the column list, and the VALUES list keeps
                ' the same positions. Swapping the two column names without swapping the
                ' placeholders would store each value in the other's column, with no error raised.
                If Not decfldProductMaxLevel2.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = decfldProductMaxLevel2
                End If
                ' SQL datetime cannot hold Date.MinValue, so an unset date must arrive as Nothing
                ' rather than a default Date. Stored times are rounded to about a three-hundredth
                ' of a second, so a value read back can differ by a few milliseconds.
                If Not dtfldProductLastWarning.HasValue Then
                    ' A Date? with a value boxes to Date. The datetime type has no offset, so the
                    ' value's Kind is dropped: a local time and a UTC time with the same clock
                    ' reading are stored the same way.
                    cmdToExecute.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    ' No conversion to UTC or local time happens here, so LastWarning holds
                    ' whatever clock the caller used. Code that reads it back must assume the same
                    ' clock.
                    cmdToExecute.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = dtfldProductLastWarning
                End If
                If Not blnfldProductTriger.HasValue Then
                    ' Triger, like Tax and WeightBase, can be True, False or NULL, stored as 1, 0
                    ' or NULL.
                    cmdToExecute.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = blnfldProductTriger
                End If
                ' LastPrint follows the same date rules as LastWarning: NULL for Nothing,
                ' otherwise stored without an offset and with datetime rounding.
                If Not dtfldProductLastPrint.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    ' Neither date is defaulted to the current time here. A caller that wants the
                    ' moment of insertion must pass it explicitly.
                    cmdToExecute.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = dtfldProductLastPrint
                End If
                ' LevelDays2 comes before LevelDays in both SQL lists. They are separate VarChar
                ' columns, and either one can be NULL while the other holds text.
                If strfldProductLevelDays2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = strfldProductLevelDays2
                End If
                If strfldProductLevelDays Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = strfldProductLevelDays
                End If
                If Not decfldProductMaxLevel.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = decfldProductMaxLevel
                End If
                ' MinLevel2 goes with MaxLevel2 above only by name. Neither value is compared with
                ' the other here.
                If Not decfldProductMinLevel2.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = decfldProductMinLevel2
                End If
                If Not blnfldProductCounter.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    ' Counter = False stores 0 and Counter = Nothing stores NULL. A later query
                    ' that filters on Counter = 0 does not match the NULL rows, because
                    ' comparisons with NULL are never true in SQL.
                    cmdToExecute.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = blnfldProductCounter
                End If
                If Not intfldProductShelfSize.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = intfldProductShelfSize
                End If
                ' Picked here and PickedTarget further down are both Int? and are written
                ' independently. Nothing here compares a picked count with its target.
                If Not intfldProductPicked.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = intfldProductPicked
                End If
                ' The location and category IDs are Nullable, unlike the MSA grade IDs, so here a
                ' missing value does become NULL.
                If Not lngfldProductLocationID.HasValue Then
                    ' A location ID of Nothing is stored as NULL. A value such as 42 is sent as
                    ' BigInt 42, and whether it must match an existing location depends on
                    ' constraints in the database.
                    cmdToExecute.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = lngfldProductLocationID
                End If
                If strfldProductCustCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = strfldProductCustCode
                End If
                If Not blnfldProductNonInventory.HasValue Then
                    ' NonInventory NULL is distinct from False, so rows inserted with Nothing need
                    ' a separate IS NULL test to be found.
                    cmdToExecute.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = blnfldProductNonInventory
                End If
                ' Packets and Packed go through Money as well, so fractional counts are kept to
                ' four decimal places.
                If Not decfldProductPackets.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = decfldProductPackets
                End If
                If Not decfldProductPacked.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = decfldProductPacked
                End If
                ' Allergens and Ingredients are sent as VarChar, so the code-page note before
                ' ProductLabel applies to them. Characters outside the server's non-Unicode code
                ' page may not be kept.
                If strfldProductNutritionAllergens Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    ' No Size is set, so long allergen text is sent at its full length, and only
                    ' the column definition limits how much is stored.
                    cmdToExecute.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = strfldProductNutritionAllergens
                End If
                If strfldProductNutritionIngredients Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    ' Ingredients is written independently of Allergens. Ingredients text can be
                    ' stored while Allergens stays NULL, and nothing here keeps the two
                    ' consistent.
                    cmdToExecute.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = strfldProductNutritionIngredients
                End If
                ' Each nutrition figure from Potassium to Serves, plus FatTotal further down, is
                ' handled on its own. One figure can be NULL while the others hold numbers.
                If Not decfldProductNutritionPotassium.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = decfldProductNutritionPotassium
                End If
                If Not decfldProductNutritionSodium.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    ' No unit conversion takes place. Sodium, Potassium and the other figures are
                    ' stored in whatever units the caller uses, rounded to the four decimal places
                    ' of Money.
                    cmdToExecute.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = decfldProductNutritionSodium
                End If
                If Not decfldProductNutritionSugars.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = decfldProductNutritionSugars
                End If
                If Not decfldProductNutritionCarbTotal.HasValue Then
                    ' CarbTotal is not checked against Sugars. Each is written exactly as passed,
                    ' even if the sugars figure exceeds the carbohydrate total.
                    cmdToExecute.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = decfldProductNutritionCarbTotal
                End If
                ' Fat here and FatTotal below are two separate Money columns. Nothing here derives
                ' one from the other or checks that Fat does not exceed FatTotal.
                If Not decfldProductNutritionFat.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = decfldProductNutritionFat
                End If
                If Not decfldProductNutritionProtein.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = decfldProductNutritionProtein
                End If
                If Not decfldProductNutritionEnergy.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = decfldProductNutritionEnergy
                End If
                ' NutritionSize and NutritionServes are also Money, so a serving count such as 2.5
                ' keeps its fraction and is stored as 2.5000.
                If Not decfldProductNutritionSize.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = decfldProductNutritionSize
                End If
                If Not decfldProductNutritionServes.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = decfldProductNutritionServes
                End If
                ' CategoryID sits among the nutrition parameters only by its place in this block.
                ' It is a BigInt that binds to @fldProductCategoryID by name.
                If Not lngfldProductCategoryID.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = System.DBNull.Value
                Else
                    ' With a value, the category ID is sent as BigInt, so IDs beyond the Integer
                    ' range still fit. Nothing becomes NULL.
                    cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
                End If
                If Not decfldProductNutritionFatTotal.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = decfldProductNutritionFatTotal
                End If
                ' PackedWeight is separate from FixWeight and RetailReadyFixWeight. Each is
                ' written exactly as passed, and none is converted or copied into another.
                If Not decfldProductPackedWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = decfldProductPackedWeight
                End If
                ' The retail cost and all ten retail price levels share the same Money range and
                ' scale. Each one that is unset is stored as NULL independently of the others.
                If Not decfldPriceRetailCost.HasValue Then
                    ' RetailCost is not compared with any retail price or with fldProductPrice, so
                    ' a price below cost is written without complaint.
                    cmdToExecute.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    ' A cost of 1.5 is stored as 1.5000, with the same four-decimal scale as each
                    ' price level.
                    cmdToExecute.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = decfldPriceRetailCost
                End If
                If Not decfldPriceRetailPrice1.HasValue Then
                    ' Trace: Price1 = 4.99 with Price2 = Nothing gives 4.9900 in the first level
                    ' and NULL in the second. No level falls back to another level or to
                    ' fldProductPrice.
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = decfldPriceRetailPrice1
                End If
                If Not decfldPriceRetailPrice2.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = decfldPriceRetailPrice2
                End If
                If Not decfldPriceRetailPrice3.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = decfldPriceRetailPrice3
                End If
                If Not decfldPriceRetailPrice4.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = decfldPriceRetailPrice4
                End If
                If Not decfldPriceRetailPrice5.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = decfldPriceRetailPrice5
                End If
                If Not decfldPriceRetailPrice6.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    ' Price6 ends the first block of price levels. Level 7 resumes only after the
                    ' retail-ready, picked-target and PiecesDependent parameters, here and in both
                    ' SQL lists.
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = decfldPriceRetailPrice6
                End If
                ' RetailReadyDescription is a separate column from Description above. It has a
                ' NULL path, while Description always receives the string that was passed.
                If strfldProductRetailReadyDescription Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = strfldProductRetailReadyDescription
                End If
                ' RetailReadyPackage and Package are stored independently, so a NULL in one does
                ' not affect the other.
                If strfldProductRetailReadyPackage Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = strfldProductRetailReadyPackage
                End If
                ' PickedTarget is an Int count, and PickedTargetWeight just below is Money. The
                ' two are written independently, so a target count can be set with no target
                ' weight, or the reverse.
                If Not intfldProductPickedTarget.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = intfldProductPickedTarget
                End If
                If Not decfldProductPickedTargetWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = decfldProductPickedTargetWeight
                End If
                If Not decfldProductRetailReadyFixWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    ' RetailReadyFixWeight is a separate Money column from FixWeight at the top,
                    ' so either can be NULL or set without affecting the other.
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = decfldProductRetailReadyFixWeight
                End If
                ' PiecesDependent is Boolean? and can be NULL. EnterPieces above always stores 0
                ' or 1.
                If Not blnfldProductPiecesDependent.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = blnfldProductPiecesDependent
                End If
                ' Price levels 7 to 10 are added here rather than next to levels 1 to 6, matching
                ' their places in the column and VALUES lists. A new price level needs a column, a
                ' placeholder and an Add here, or the insert fails or misplaces data.
                If Not decfldPriceRetailPrice7.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = decfldPriceRetailPrice7
                End If
                If Not decfldPriceRetailPrice8.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = decfldPriceRetailPrice8
                End If
                If Not decfldPriceRetailPrice9.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = decfldPriceRetailPrice9
                End If
                If Not decfldPriceRetailPrice10.HasValue Then
                    ' Price10 follows the same Money rules as the other levels. A value above the
                    ' Money maximum fails the whole insert, not just this column.
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = decfldPriceRetailPrice10
                End If
                ' HideReplenishment, Frozen and Export are three-state Boolean? flags, so each can
                ' be 1, 0 or NULL in the stored row.
                If Not blnfldProductHideReplenishment.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = blnfldProductHideReplenishment
                End If
                ' WarningDays is a whole number of days. Nothing here checks that it is positive,
                ' so 0 or a negative value is stored as given.
                If Not intfldProductWarningDays.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = intfldProductWarningDays
                End If
                If Not blnfldProductFrozen.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    ' Frozen and Export are independent. Nothing here stops both from being True,
                    ' both False or both NULL.
                    cmdToExecute.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = blnfldProductFrozen
                End If
                If Not blnfldProductExport.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = blnfldProductExport
                End If
                ' Like the other MSA grade IDs, these two are always written and are never NULL.
                cmdToExecute.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = lngfldMSAYakinikuGradeID
                ' Yakiniku and ShabuShabu share the last line of the column list with
                ' ProductIsSynch and ProductLabel, and their placeholders sit in the same order on
                ' the last line of VALUES. Edits to that line must keep the two lists matched.
                cmdToExecute.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = lngfldMSAShabuShabuGradeID
                ' ProductIsSynch and ProductLabel have no fld prefix, and neither do their
                ' placeholders. The parameter names must keep this exact spelling to bind.
                If Not blnProductIsSynch.HasValue Then
                    cmdToExecute.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    ' True stores 1 and False stores 0, while Nothing leaves the column NULL, so
                    ' readers of ProductIsSynch see three possible states.
                    cmdToExecute.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = blnProductIsSynch
                End If

                ' This is the only NVarChar parameter, so ProductLabel keeps Unicode text. The
                ' VarChar parameters above are converted through the server's non-Unicode code
                ' page, and characters that code page lacks may not survive.
                If strProductLabel Is Nothing Then
                    ' A missing label is sent as a typed NVarChar NULL. The Unicode handling
                    ' matters only when text is present.
                    cmdToExecute.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' With no Size set, the NVarChar parameter is sized from the label's length,
                    ' so only the column definition limits the label. Text longer than the column
                    ' fails the insert, and the error is wrapped below.
                    cmdToExecute.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = strProductLabel
                End If

                ' The affected-row count is not checked, so a normal return only means the
                ' statement ran without error. A connection that is not open makes this call
                ' throw, and that error is wrapped below like any other.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' This clause must stay before the general Catch, because Catch clauses are tried in
            ' order. Keeping it first lets a thread abort pass up as itself instead of being
            ' turned into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is rethrown as ApplicationException with the original kept as
            ' InnerException. This includes SqlException from constraint violations, Money or
            ' datetime overflow, and timeouts. A caller's Catch for SqlException will not match
            ' this exception, so error numbers must be read from InnerException. The transaction
            ' is not touched here, so rollback stays with the caller.
            Throw New System.ApplicationException("clsIxrorioDbPRODUCT.Insert: Error inserting record to table ""PRODUCT"": " & ex.Message, ex)
        End Try

    End Sub


#End Region



End Class
