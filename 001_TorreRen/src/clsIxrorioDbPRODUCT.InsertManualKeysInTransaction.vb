' Inserts one PRODUCT row from a clsIxrorioDrPRODUCT row inside a connection and transaction that
' the caller already owns. The single shared method builds a fixed parameterized INSERT that names
' every column, binds one typed parameter per column from the row through the class's field-name
' constants, and runs it once. The caller must open the connection and begin the transaction
' first, and must commit or roll back afterwards, because this method does neither. Any failure
' other than a thread abort reaches the caller as an ApplicationException that wraps the original
' error.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

#Region "Field Name Constants"

#End Region

#Region "Insert Command"

    ''' <summary>
    ''' This function inserts a record to PRODUCT table.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="stTransaction">A SqlTransaction object</param>
    ''' <param name="drRow">A clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT carrying Data</param>
    ''' <remarks></remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal drRow As clsIxrorioDrPRODUCT)

        ' The Try covers reading values out of drRow, building the command and executing it, so a
        ' failure at any of these steps goes to the same wrapping handler at the end.
        Try
            ' The column list and the VALUES list match by position, and every @name here must
            ' also appear in a Parameters.Add call below. Adding or removing a column therefore
            ' takes three matching edits. The SQL text is constant and row values only travel as
            ' parameters, so the content of drRow never becomes part of the statement text.
            ' fldProductCode is written explicitly, so the key comes from the caller's row.
            Dim strSQL As String = _
               "INSERT INTO [PRODUCT]" & _
               " ([fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
               "[fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], " & _
               "[fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
               "[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], " & _
               "[fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], " & _
               "[fldProductActive], [fldProductEnterPieces], [fldProductPrice], " & _
               "[fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], " & _
               "[fldProductTax], [fldProductWeightBase], [fldSpecieCode], " & _
               "[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], " & _
               "[fldProductMinLevel], [fldProductValue], [fldProductLevel], " & _
               "[fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " & _
               "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
               "[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], " & _
               "[fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], " & _
               "[fldProductPicked], [fldProductLocationID], [fldProductCustCode], " & _
               "[fldProductNonInventory], [fldProductPackets], [fldProductPacked], " & _
               "[fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], " & _
               "[fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], " & _
               "[fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], " & _
               "[fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], " & _
               "[fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], " & _
               "[fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], " & _
               "[fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], " & _
               "[fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], " & _
               "[fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], " & _
               "[fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], " & _
               "[fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel]) " & _
                "VALUES (@fldProductCode, @fldProductEANBarcode, @fldProductGeneralStatement, " & _
                "@fldProductDescription, @fldProductFixWeight, @fldProductMinWeight, @fldProductMaxWeight, " & _
                "@fldProductMSAGrade, @fldProductHungStyle, @fldMSAGrillGradeID, " & _
                "@fldMSACornGradeID, @fldMSARoastGradeID, @fldMSAStirFryGradeID, " & _
                "@fldMSASlowCookGradeID, @fldMSAThinSliceGradeID, @fldProductActive, " & _
                "@fldProductEnterPieces, @fldProductPrice, @fldProductUseExpiry, @fldProductTareWeight, " & _
                "@fldProductTypeID, @fldProductTax, @fldProductWeightBase, @fldSpecieCode, " & _
                "@fldProductPackage, @fldProductGrade, @fldProductAccountingCode, @fldProductMinLevel, " & _
                "@fldProductValue, @fldProductLevel, @fldProductPieces, @fldProductLevelWeight, " & _
                "@fldProductMaxLevel2, @fldProductLastWarning, @fldProductTriger, " & _
                "@fldProductLastPrint, @fldProductLevelDays2, @fldProductLevelDays, " & _
                "@fldProductMaxLevel, @fldProductMinLevel2, @fldProductCounter, @fldProductShelfSize, " & _
                "@fldProductPicked, @fldProductLocationID, @fldProductCustCode, @fldProductNonInventory, " & _
                "@fldProductPackets, @fldProductPacked, @fldProductNutritionAllergens, " & _
                "@fldProductNutritionIngredients, @fldProductNutritionPotassium, @fldProductNutritionSodium, " & _
                "@fldProductNutritionSugars, @fldProductNutritionCarbTotal, @fldProductNutritionFat, " & _
                "@fldProductNutritionProtein, @fldProductNutritionEnergy, @fldProductNutritionSize, " & _
                "@fldProductNutritionServes, @fldProductCategoryID, @fldProductNutritionFatTotal, " & _
                "@fldProductPackedWeight, @fldPriceRetailCost, @fldPriceRetailPrice1, " & _
                "@fldPriceRetailPrice2, @fldPriceRetailPrice3, @fldPriceRetailPrice4, " & _
                "@fldPriceRetailPrice5, @fldPriceRetailPrice6, @fldProductRetailReadyDescription, @fldProductRetailReadyPackage, " & _
                "@fldProductPickedTarget, @fldProductPickedTargetWeight, @fldProductRetailReadyFixWeight, @fldProductPiecesDependent, @fldPriceRetailPrice7, @fldPriceRetailPrice8, " & _
                "@fldPriceRetailPrice9, @fldPriceRetailPrice10, @fldProductHideReplenishment, @fldProductWarningDays, " & _
                "@fldProductFrozen, @fldProductExport, @fldMSAYakinikuGradeID, @fldMSAShabuShabuGradeID, @ProductIsSynch, @ProductLabel)"

            ' The command is bound to the caller's transaction because SqlClient refuses to
            ' execute a command on a connection that has a pending local transaction unless the
            ' command is enlisted in it. Using disposes only the command, even when an exception
            ' is thrown. The connection and transaction stay with the caller.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' The 15-second limit is half the SqlCommand default of 30. A timeout raises a
                ' SqlException that is wrapped below, and the transaction is left open for the
                ' caller to roll back.
                cmdToExecute.CommandTimeout = 15

                ' No Size is set on any parameter, so for the VarChar and NVarChar entries
                ' SqlClient takes the length from each value. A DBNull.Value stored in the row is
                ' sent as SQL NULL. Each SqlDbType must agree with the column's type, or the
                ' server converts the value or rejects it.
                With cmdToExecute.Parameters
                    ' The product code is the manually supplied key. A duplicate code fails at
                    ' ExecuteNonQuery and is reported through the wrapper below.
                    .Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    ' BigInt holds numeric barcodes of up to 18 digits without loss, but leading
                    ' zeros are dropped. For example, 0123456789012 is stored as 123456789012.
                    .Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = drRow(FieldNamefldProductEANBarcode)
                    ' General statement and description are plain VarChar, so characters outside
                    ' the server code page may not survive. Only ProductLabel is sent as Unicode.
                    .Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = drRow(FieldNamefldProductGeneralStatement)
                    .Add("@fldProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductDescription)
                    ' Money keeps four decimal places, so the fixed, minimum and maximum weights
                    ' are stored at that precision.
                    .Add("@fldProductFixWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductFixWeight)
                    .Add("@fldProductMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductMinWeight)
                    .Add("@fldProductMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxWeight)
                    ' MSA grade and species code use SmallInt, so values above 32767 cannot be
                    ' stored.
                    .Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = drRow(FieldNamefldProductMSAGrade)
                    .Add("@fldProductHungStyle", SqlDbType.VarChar).Value = drRow(FieldNamefldProductHungStyle)
                    ' The six grade IDs for the cooking styles use BigInt. The two later ones,
                    ' Yakiniku and ShabuShabu, are bound near the end to keep their order in the
                    ' VALUES list.
                    .Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAGrillGradeID)
                    .Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSACornGradeID)
                    .Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSARoastGradeID)
                    .Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAStirFryGradeID)
                    .Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSASlowCookGradeID)
                    .Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAThinSliceGradeID)
                    ' Bit parameters take Boolean values from the row, where True is stored as 1
                    ' and False as 0.
                    .Add("@fldProductActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductActive)
                    .Add("@fldProductEnterPieces", SqlDbType.Bit).Value = drRow(FieldNamefldProductEnterPieces)
                    ' Price and tare weight are bound as Money, like the other weight and level
                    ' amounts.
                    .Add("@fldProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldProductPrice)
                    .Add("@fldProductUseExpiry", SqlDbType.Bit).Value = drRow(FieldNamefldProductUseExpiry)
                    .Add("@fldProductTareWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductTareWeight)
                    ' The product type ID is an Int, unlike the category and location IDs, which
                    ' are BigInt.
                    .Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)
                    .Add("@fldProductTax", SqlDbType.Bit).Value = drRow(FieldNamefldProductTax)
                    .Add("@fldProductWeightBase", SqlDbType.Bit).Value = drRow(FieldNamefldProductWeightBase)
                    ' The species code is a SmallInt and is bound in the same position as
                    ' fldSpecieCode in both SQL lists.
                    .Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                    .Add("@fldProductPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldProductPackage)
                    .Add("@fldProductGrade", SqlDbType.VarChar).Value = drRow(FieldNamefldProductGrade)
                    .Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductAccountingCode)
                    ' The stock level fields MinLevel, Level, MaxLevel, MinLevel2 and MaxLevel2
                    ' are all Money, so fractional quantities with up to four decimals are kept.
                    .Add("@fldProductMinLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductMinLevel)
                    .Add("@fldProductValue", SqlDbType.Money).Value = drRow(FieldNamefldProductValue)
                    .Add("@fldProductLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductLevel)
                    ' Pieces is an Int count, not a Money amount like the level fields.
                    .Add("@fldProductPieces", SqlDbType.Int).Value = drRow(FieldNamefldProductPieces)
                    .Add("@fldProductLevelWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductLevelWeight)
                    .Add("@fldProductMaxLevel2", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxLevel2)
                    ' SQL datetime starts centuries after DateTime.MinValue, so a row holding
                    ' MinValue here or in LastPrint makes the insert fail rather than store a
                    ' value.
                    .Add("@fldProductLastWarning", SqlDbType.DateTime).Value = drRow(FieldNamefldProductLastWarning)
                    .Add("@fldProductTriger", SqlDbType.Bit).Value = drRow(FieldNamefldProductTriger)
                    .Add("@fldProductLastPrint", SqlDbType.DateTime).Value = drRow(FieldNamefldProductLastPrint)
                    ' Both LevelDays fields are bound as text, so their content passes through
                    ' unchanged without any numeric check.
                    .Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLevelDays2)
                    .Add("@fldProductLevelDays", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLevelDays)
                    .Add("@fldProductMaxLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxLevel)
                    .Add("@fldProductMinLevel2", SqlDbType.Money).Value = drRow(FieldNamefldProductMinLevel2)
                    ' Counter is a Bit flag even though its neighbours are sizes and counts.
                    .Add("@fldProductCounter", SqlDbType.Bit).Value = drRow(FieldNamefldProductCounter)
                    .Add("@fldProductShelfSize", SqlDbType.Int).Value = drRow(FieldNamefldProductShelfSize)
                    .Add("@fldProductPicked", SqlDbType.Int).Value = drRow(FieldNamefldProductPicked)
                    ' LocationID is a BigInt and is taken directly from the row.
                    .Add("@fldProductLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductLocationID)
                    .Add("@fldProductCustCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustCode)
                    .Add("@fldProductNonInventory", SqlDbType.Bit).Value = drRow(FieldNamefldProductNonInventory)
                    ' Packets and Packed are Money rather than integers, so fractional values are
                    ' accepted.
                    .Add("@fldProductPackets", SqlDbType.Money).Value = drRow(FieldNamefldProductPackets)
                    .Add("@fldProductPacked", SqlDbType.Money).Value = drRow(FieldNamefldProductPacked)
                    ' The allergen and ingredient texts are VarChar with an inferred size. A value
                    ' longer than the column fails with a truncation error from the server.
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
                    ' CategoryID sits between the nutrition fields in both SQL lists, so its
                    ' position here must stay matched to those lists.
                    .Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductCategoryID)
                    .Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionFatTotal)
                    .Add("@fldProductPackedWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductPackedWeight)
                    ' Retail cost and price levels 1 to 6 are bound here. Levels 7 to 10 follow
                    ' after the retail-ready fields, which mirrors the column order.
                    .Add("@fldPriceRetailCost", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailCost)
                    .Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice1)
                    .Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice2)
                    .Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice3)
                    .Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice4)
                    .Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice5)
                    .Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice6)
                    ' The retail-ready description and package are VarChar. Their fix weight is
                    ' bound a few lines below as Money.
                    .Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductRetailReadyDescription)
                    .Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldProductRetailReadyPackage)
                    ' PickedTarget is an Int count, while PickedTargetWeight is its Money weight
                    ' counterpart.
                    .Add("@fldProductPickedTarget", SqlDbType.Int).Value = drRow(FieldNamefldProductPickedTarget)
                    .Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductPickedTargetWeight)
                    .Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailReadyFixWeight)
                    .Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = drRow(FieldNamefldProductPiecesDependent)
                    ' These are price levels 7 to 10, which continue the retail price series after
                    ' the fields inserted between them.
                    .Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice7)
                    .Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice8)
                    .Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice9)
                    .Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice10)
                    ' WarningDays is an Int, unlike the text-typed LevelDays fields.
                    .Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = drRow(FieldNamefldProductHideReplenishment)
                    .Add("@fldProductWarningDays", SqlDbType.Int).Value = drRow(FieldNamefldProductWarningDays)
                    .Add("@fldProductFrozen", SqlDbType.Bit).Value = drRow(FieldNamefldProductFrozen)
                    .Add("@fldProductExport", SqlDbType.Bit).Value = drRow(FieldNamefldProductExport)
                    ' These are the last two grade IDs, with the same BigInt type as the other
                    ' grade fields.
                    .Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAYakinikuGradeID)
                    .Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAShabuShabuGradeID)
                    ' The synch flag has no fld prefix in its column, parameter or constant name,
                    ' and all three must be kept exactly as written.
                    .Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow(FieldNameProductIsSynch)
                    ' NVarChar makes this the only parameter sent as Unicode text.
                    .Add("@ProductLabel", SqlDbType.NVarChar).Value = drRow(FieldNameProductLabel)
                End With

                ' A single INSERT is run and the affected-row count is ignored. The row only
                ' becomes permanent when the caller commits the transaction.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException
            ' Rethrowing with a bare Throw keeps a thread abort from being wrapped by the general
            ' handler, so callers still see its own type and stack.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so callers that need the
            ' SqlException number must look there. A timeout, for example, arrives as an
            ' ApplicationException whose message starts with the class prefix and the table name,
            ' followed by the SqlException text.
            Throw New ApplicationException("clsIxrorioDbPRODUCT.Insert: " & _
                "Error inserting record to table ""PRODUCT"": " & _
                ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
