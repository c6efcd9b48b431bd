' Inserts one product row into the PRODUCT table. It copies every field of a clsIxrorioDrPRODUCT
' row into a parameterized INSERT and runs it on a connection the caller supplies. Each value is
' read through drRow.Item with a field-name constant and bound to a named parameter with an
' explicit SQL type, so the database receives typed values rather than text spliced into the SQL.
' All column values, including fldProductCode, come from the row itself, and nothing is generated
' or read back. Any failure other than a thread abort reaches the caller as one
' ApplicationException.
Partial Friend NotInheritable Class clsIxrorioDbPRODUCT


    ''' <summary>
    ''' The caller keeps ownership of scConnection: it must already be open and is not closed here.
    ''' No transaction is attached to the command, so this can't run while a local transaction is
    ''' pending on that connection, because SqlClient rejects such a command. Nothing is returned,
    ''' and success means ExecuteNonQuery finished without throwing.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsIxrorioDrPRODUCT)
        ' The Try covers both building the command and executing it, so a failure while reading a
        ' field from drRow is wrapped the same way as a database error.
        Try
            ' Columns and VALUES placeholders pair up by position, so adding, removing or
            ' reordering a column means editing both lists at the same spot. The parameters below
            ' are bound by name, so their Add order need not match. Only the placeholders carry
            ' data, which keeps quotes or other SQL characters inside text fields from changing
            ' the statement.
            Dim sCommandSQL As String = _
                "INSERT INTO [PRODUCT] (" & _
                "[fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel]" & _
                ") VALUES (" & _
                "@fldProductCode, @fldProductEANBarcode, @fldProductGeneralStatement, @fldProductDescription, @fldProductFixWeight, @fldProductMinWeight, @fldProductMaxWeight, @fldProductMSAGrade, @fldProductHungStyle, @fldMSAGrillGradeID, @fldMSACornGradeID, @fldMSARoastGradeID, @fldMSAStirFryGradeID, @fldMSASlowCookGradeID, @fldMSAThinSliceGradeID, @fldProductActive, @fldProductEnterPieces, @fldProductPrice, @fldProductUseExpiry, @fldProductTareWeight, @fldProductTypeID, @fldProductTax, @fldProductWeightBase, @fldSpecieCode, @fldProductPackage, @fldProductGrade, @fldProductAccountingCode, @fldProductMinLevel, @fldProductValue, @fldProductLevel, @fldProductPieces, @fldProductLevelWeight, @fldProductMaxLevel2, @fldProductLastWarning, @fldProductTriger, @fldProductLastPrint, @fldProductLevelDays2, @fldProductLevelDays, @fldProductMaxLevel, @fldProductMinLevel2, @fldProductCounter, @fldProductShelfSize, @fldProductPicked, @fldProductLocationID, @fldProductCustCode, @fldProductNonInventory, @fldProductPackets, @fldProductPacked, @fldProductNutritionAllergens, @fldProductNutritionIngredients, @fldProductNutritionPotassium, @fldProductNutritionSodium, @fldProductNutritionSugars, @fldProductNutritionCarbTotal, @fldProductNutritionFat, @fldProductNutritionProtein, @fldProductNutritionEnergy, @fldProductNutritionSize, @fldProductNutritionServes, @fldProductCategoryID, @fldProductNutritionFatTotal, @fldProductPackedWeight, @fldPriceRetailCost, @fldPriceRetailPrice1, @fldPriceRetailPrice2, @fldPriceRetailPrice3, @fldPriceRetailPrice4, @fldPriceRetailPrice5, @fldPriceRetailPrice6, @fldProductRetailReadyDescription, @fldProductRetailReadyPackage, @fldProductPickedTarget, @fldProductPickedTargetWeight, @fldProductRetailReadyFixWeight, @fldProductPiecesDependent, @fldPriceRetailPrice7, @fldPriceRetailPrice8, @fldPriceRetailPrice9, @fldPriceRetailPrice10, @fldProductHideReplenishment, @fldProductWarningDays, @fldProductFrozen, @fldProductExport, @fldMSAYakinikuGradeID, @fldMSAShabuShabuGradeID, @ProductIsSynch, @ProductLabel" & _
                ")"

            ' Using disposes the command even when ExecuteNonQuery throws; the connection is only
            ' borrowed and stays open for the caller.
            Using scCommand As New SqlClient.SqlCommand(sCommandSQL, scConnection)
                ' The timeout is in seconds: an insert that is slow or blocked for longer than 15
                ' seconds raises a SqlException timeout, which the general Catch below wraps.
                scCommand.CommandTimeout = 15
                ' Each value is whatever drRow.Item returns, assigned without conversion.
                ' SqlClient converts it to the declared SqlDbType when the command runs, so a
                ' value that can't convert fails at ExecuteNonQuery, not on this line. No Size is
                ' set on the VarChar parameters, so SqlClient takes the length from the value, and
                ' a text longer than its column makes the insert fail in the database.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                ' Sent as a 64-bit integer, which holds up to 19 digits, so a 13-digit barcode
                ' fits. As a number it keeps no leading zeros: 0123456789012 is stored as
                ' 123456789012.
                scCommand.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductEANBarcode)
                scCommand.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductGeneralStatement)
                scCommand.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductDescription)
                ' Weights and the other Money parameters go as decimals in SQL money, which keeps
                ' four decimal places and a range of about plus or minus 922 trillion; a weight of
                ' 2.5 is stored as 2.5000.
                scCommand.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductFixWeight)
                scCommand.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductMinWeight)
                scCommand.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductMaxWeight)
                ' SmallInt accepts only -32,768 to 32,767, so a larger grade number fails the
                ' conversion when the command executes.
                scCommand.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldProductMSAGrade)
                scCommand.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductHungStyle)
                ' Grade IDs are sent as 64-bit integers, a range wide enough for any Long the row
                ' holds.
                scCommand.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAGrillGradeID)
                scCommand.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSACornGradeID)
                scCommand.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSARoastGradeID)
                scCommand.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAStirFryGradeID)
                scCommand.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSASlowCookGradeID)
                scCommand.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAThinSliceGradeID)
                ' Bit parameters take a Boolean: True is stored as 1 and False as 0.
                scCommand.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductActive)
                scCommand.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductEnterPieces)
                scCommand.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductPrice)
                scCommand.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductUseExpiry)
                scCommand.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductTareWeight)
                ' Int is 32-bit, so a type ID above 2,147,483,647 fails the conversion at
                ' execution.
                scCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductTypeID)
                scCommand.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductTax)
                scCommand.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductWeightBase)
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldSpecieCode)
                scCommand.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductPackage)
                scCommand.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductGrade)
                scCommand.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductAccountingCode)
                scCommand.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductMinLevel)
                scCommand.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductValue)
                scCommand.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductLevel)
                ' Piece counts go as whole numbers; a fractional value in the row would not stay
                ' fractional in an Int column.
                scCommand.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductPieces)
                scCommand.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductLevelWeight)
                scCommand.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductMaxLevel2)
                ' SQL datetime covers only years 1753 to 9999. A DateTime before 1753, such as
                ' DateTime.MinValue, makes the insert fail, while a DBNull value is stored as
                ' NULL.
                scCommand.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductLastWarning)
                scCommand.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductTriger)
                scCommand.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductLastPrint)
                ' These two day values are sent as text, not numbers, so whatever string the row
                ' holds is stored unchanged.
                scCommand.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductLevelDays2)
                scCommand.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductLevelDays)
                scCommand.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductMaxLevel)
                scCommand.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductMinLevel2)
                scCommand.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductCounter)
                ' Shelf size, picked count and the location and category IDs below are integers of
                ' different widths; each must fit the range of its declared type.
                scCommand.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductShelfSize)
                scCommand.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductPicked)
                scCommand.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductLocationID)
                scCommand.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCustCode)
                scCommand.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductNonInventory)
                scCommand.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductPackets)
                scCommand.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductPacked)
                ' Allergen and ingredient text goes as VarChar, which stores only characters the
                ' column's code page can represent, unlike ProductLabel at the end.
                scCommand.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductNutritionAllergens)
                scCommand.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductNutritionIngredients)
                ' Nutrition quantities share the four-decimal Money type used for weights and
                ' prices.
                scCommand.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionPotassium)
                scCommand.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionSodium)
                scCommand.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionSugars)
                scCommand.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionCarbTotal)
                scCommand.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionFat)
                scCommand.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionProtein)
                scCommand.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionEnergy)
                scCommand.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionSize)
                scCommand.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionServes)
                scCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductCategoryID)
                scCommand.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionFatTotal)
                scCommand.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductPackedWeight)
                ' Cost and the ten retail price levels are all Money. Prices 7 to 10 are bound
                ' further down, matching where they appear in the column list.
                scCommand.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailCost)
                scCommand.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice1)
                scCommand.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice2)
                scCommand.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice3)
                scCommand.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice4)
                scCommand.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice5)
                scCommand.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice6)
                scCommand.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductRetailReadyDescription)
                scCommand.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductRetailReadyPackage)
                scCommand.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductPickedTarget)
                scCommand.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductPickedTargetWeight)
                scCommand.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductRetailReadyFixWeight)
                scCommand.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductPiecesDependent)
                scCommand.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice7)
                scCommand.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice8)
                scCommand.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice9)
                scCommand.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice10)
                scCommand.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductHideReplenishment)
                scCommand.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductWarningDays)
                scCommand.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductFrozen)
                scCommand.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductExport)
                ' The Yakiniku and ShabuShabu grade IDs follow the same 64-bit pattern as the
                ' other grade IDs above, just later in the column list.
                scCommand.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAYakinikuGradeID)
                scCommand.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAShabuShabuGradeID)

                ' The last two columns lack the fld prefix the others use; their names here and in
                ' the SQL text must match each other exactly, since binding is by name.
                scCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow.Item(FieldNameProductIsSynch)
                ' Only ProductLabel is NVarChar, so it keeps any Unicode character, whereas the
                ' VarChar fields above store only what the column's code page can represent.
                scCommand.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = drRow.Item(FieldNameProductLabel)

                ' Runs the single INSERT and ignores the affected-row count it returns. A
                ' constraint failure, such as a duplicate value in a unique column, surfaces here
                ' as a SqlException.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' This clause comes before the general Exception clause because the first matching
            ' Catch wins. Rethrowing unchanged keeps a thread abort from being turned into an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, whether from reading drRow, converting a parameter or
            ' executing, becomes one ApplicationException. Its message names the table and repeats
            ' the cause, and the original is kept as InnerException for callers that need the
            ' SqlException details.
            Throw New ApplicationException("clsIxrorioDbPRODUCT.Insert: Error inserting record to table ""PRODUCT"": " & ex.Message, ex)
        End Try
    End Sub

End Class
