' Overwrites one or more existing PRODUCT rows, matched by product code, inside a transaction the
' caller already holds. The single shared Update method builds one parameterized UPDATE statement,
' attaches one typed parameter per column, and runs it on the caller's open connection and
' transaction. Nullable arguments that hold no value, and most string arguments that are Nothing,
' become database NULL. The other arguments are written as given. Any failure other than a thread
' abort comes back as an ApplicationException wrapping the original error, and committing or
' rolling back stays with the caller.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

    ''' <summary>
    ''' Every listed column is rewritten on each call. A caller that changes one field must first
    ''' load the row and pass back all current values, because a Nothing nullable argument clears
    ''' its column to NULL rather than leaving it untouched. Arguments are positional and many
    ''' neighbours share a type: the grade IDs are Long, and the retail prices are Nullable(Of
    ''' Decimal), with prices 7 to 10 placed after other fields rather than after price 6. A swapped
    ''' pair therefore still compiles and writes values into the wrong columns.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                    ByVal strfldProductCode As String, _
                                    ByVal lngfldProductEANBarcode As Long, _
                                    ByVal strfldProductGeneralStatement As String, _
                                    ByVal strfldProductDescription As String, _
                                    ByVal decfldProductFixWeight As Nullable(Of Decimal), _
                                    ByVal decfldProductMinWeight As Nullable(Of Decimal), _
                                    ByVal decfldProductMaxWeight As Nullable(Of Decimal), _
                                    ByVal shtfldProductMSAGrade As Nullable(Of Short), _
                                    ByVal strfldProductHungStyle As String, _
                                    ByVal lngfldMSAGrillGradeID As Long, _
                                    ByVal lngfldMSACornGradeID As Long, _
                                    ByVal lngfldMSARoastGradeID As Long, _
                                    ByVal lngfldMSAStirFryGradeID As Long, _
                                    ByVal lngfldMSASlowCookGradeID As Long, _
                                    ByVal lngfldMSAThinSliceGradeID As Long, _
                                    ByVal blnfldProductActive As Boolean, _
                                    ByVal blnfldProductEnterPieces As Boolean, _
                                    ByVal decfldProductPrice As Nullable(Of Decimal), _
                                    ByVal blnfldProductUseExpiry As Boolean, _
                                    ByVal decfldProductTareWeight As Nullable(Of Decimal), _
                                    ByVal intfldProductTypeID As Nullable(Of Integer), _
                                    ByVal blnfldProductTax As Nullable(Of Boolean), _
                                    ByVal blnfldProductWeightBase As Nullable(Of Boolean), _
                                    ByVal shtfldSpecieCode As Nullable(Of Short), _
                                    ByVal strfldProductPackage As String, _
                                    ByVal strfldProductGrade As String, _
                                    ByVal strfldProductAccountingCode As String, _
                                    ByVal decfldProductMinLevel As Nullable(Of Decimal), _
                                    ByVal decfldProductValue As Nullable(Of Decimal), _
                                    ByVal decfldProductLevel As Nullable(Of Decimal), _
                                    ByVal intfldProductPieces As Nullable(Of Integer), _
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
                                    ByVal intfldProductShelfSize As Nullable(Of Integer), _
                                    ByVal intfldProductPicked As Nullable(Of Integer), _
                                    ByVal lngfldProductLocationID As Nullable(Of Long), _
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
                                    ByVal lngfldProductCategoryID As Nullable(Of Long), _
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
                                    ByVal intfldProductPickedTarget As Nullable(Of Integer), _
                                    ByVal decfldProductPickedTargetWeight As Nullable(Of Decimal), _
                                    ByVal decfldProductRetailReadyFixWeight As Nullable(Of Decimal), _
                                    ByVal blnfldProductPiecesDependent As Nullable(Of Boolean), _
                                    ByVal decfldPriceRetailPrice7 As Nullable(Of Decimal), _
                                    ByVal decfldPriceRetailPrice8 As Nullable(Of Decimal), _
                                    ByVal decfldPriceRetailPrice9 As Nullable(Of Decimal), _
                                    ByVal decfldPriceRetailPrice10 As Nullable(Of Decimal), _
                                    ByVal blnfldProductHideReplenishment As Nullable(Of Boolean), _
                                    ByVal intfldProductWarningDays As Nullable(Of Integer), _
                                    ByVal blnfldProductFrozen As Nullable(Of Boolean), _
                                    ByVal blnfldProductExport As Nullable(Of Boolean), _
                                    ByVal lngfldMSAYakinikuGradeID As Long, _
                                    ByVal lngfldMSAShabuShabuGradeID As Long, _
                                    ByVal blnProductIsSynch As Nullable(Of Boolean), _
                                    ByVal strProductLabel As String)
        ' The Try covers both building the command and executing it. Errors raised by the server,
        ' and errors raised when parameter values are converted at execution, both reach the Catch
        ' clauses at the end.
        Try
            ' The statement sets every column this method handles except fldProductCode, which
            ' appears only in the WHERE clause, so a product's code is never changed here. Column
            ' names are bracketed so that any name clashing with a reserved word still parses. If
            ' several rows share the given code, all of them receive the same values. Each @name
            ' in the text needs a parameter of the same name added below, or the server rejects
            ' the statement as referring to an undeclared variable.
            Dim sbSQL As String = "UPDATE [PRODUCT] SET " & _
                                    "[fldProductEANBarcode] = @fldProductEANBarcode, " & _
                                    "[fldProductGeneralStatement] = @fldProductGeneralStatement, " & _
                                    "[fldProductDescription] = @fldProductDescription, " & _
                                    "[fldProductFixWeight] = @fldProductFixWeight, " & _
                                    "[fldProductMinWeight] = @fldProductMinWeight, " & _
                                    "[fldProductMaxWeight] = @fldProductMaxWeight, " & _
                                    "[fldProductMSAGrade] = @fldProductMSAGrade, " & _
                                    "[fldProductHungStyle] = @fldProductHungStyle, " & _
                                    "[fldMSAGrillGradeID] = @fldMSAGrillGradeID, " & _
                                    "[fldMSACornGradeID] = @fldMSACornGradeID, " & _
                                    "[fldMSARoastGradeID] = @fldMSARoastGradeID, " & _
                                    "[fldMSAStirFryGradeID] = @fldMSAStirFryGradeID, " & _
                                    "[fldMSASlowCookGradeID] = @fldMSASlowCookGradeID, " & _
                                    "[fldMSAThinSliceGradeID] = @fldMSAThinSliceGradeID, " & _
                                    "[fldProductActive] = @fldProductActive, " & _
                                    "[fldProductEnterPieces] = @fldProductEnterPieces, " & _
                                    "[fldProductPrice] = @fldProductPrice, " & _
                                    "[fldProductUseExpiry] = @fldProductUseExpiry, " & _
                                    "[fldProductTareWeight] = @fldProductTareWeight, " & _
                                    "[fldProductTypeID] = @fldProductTypeID, " & _
                                    "[fldProductTax] = @fldProductTax, " & _
                                    "[fldProductWeightBase] = @fldProductWeightBase, " & _
                                    "[fldSpecieCode] = @fldSpecieCode, " & _
                                    "[fldProductPackage] = @fldProductPackage, " & _
                                    "[fldProductGrade] = @fldProductGrade, " & _
                                    "[fldProductAccountingCode] = @fldProductAccountingCode, " & _
                                    "[fldProductMinLevel] = @fldProductMinLevel, " & _
                                    "[fldProductValue] = @fldProductValue, " & _
                                    "[fldProductLevel] = @fldProductLevel, " & _
                                    "[fldProductPieces] = @fldProductPieces, " & _
                                    "[fldProductLevelWeight] = @fldProductLevelWeight, " & _
                                    "[fldProductMaxLevel2] = @fldProductMaxLevel2, " & _
                                    "[fldProductLastWarning] = @fldProductLastWarning, " & _
                                    "[fldProductTriger] = @fldProductTriger, " & _
                                    "[fldProductLastPrint] = @fldProductLastPrint, " & _
                                    "[fldProductLevelDays2] = @fldProductLevelDays2, " & _
                                    "[fldProductLevelDays] = @fldProductLevelDays, " & _
                                    "[fldProductMaxLevel] = @fldProductMaxLevel, " & _
                                    "[fldProductMinLevel2] = @fldProductMinLevel2, " & _
                                    "[fldProductCounter] = @fldProductCounter, " & _
                                    "[fldProductShelfSize] = @fldProductShelfSize, " & _
                                    "[fldProductPicked] = @fldProductPicked, " & _
                                    "[fldProductLocationID] = @fldProductLocationID, " & _
                                    "[fldProductCustCode] = @fldProductCustCode, " & _
                                    "[fldProductNonInventory] = @fldProductNonInventory, " & _
                                    "[fldProductPackets] = @fldProductPackets, " & _
                                    "[fldProductPacked] = @fldProductPacked, " & _
                                    "[fldProductNutritionAllergens] = @fldProductNutritionAllergens, " & _
                                    "[fldProductNutritionIngredients] = @fldProductNutritionIngredients, " & _
                                    "[fldProductNutritionPotassium] = @fldProductNutritionPotassium, " & _
                                    "[fldProductNutritionSodium] = @fldProductNutritionSodium, " & _
                                    "[fldProductNutritionSugars] = @fldProductNutritionSugars, " & _
                                    "[fldProductNutritionCarbTotal] = @fldProductNutritionCarbTotal, " & _
                                    "[fldProductNutritionFat] = @fldProductNutritionFat, " & _
                                    "[fldProductNutritionProtein] = @fldProductNutritionProtein, " & _
                                    "[fldProductNutritionEnergy] = @fldProductNutritionEnergy, " & _
                                    "[fldProductNutritionSize] = @fldProductNutritionSize, " & _
                                    "[fldProductNutritionServes] = @fldProductNutritionServes, " & _
                                    "[fldProductCategoryID] = @fldProductCategoryID, " & _
                                    "[fldProductNutritionFatTotal] = @fldProductNutritionFatTotal, " & _
                                    "[fldProductPackedWeight] = @fldProductPackedWeight, " & _
                                    "[fldPriceRetailCost] = @fldPriceRetailCost, " & _
                                    "[fldPriceRetailPrice1] = @fldPriceRetailPrice1, " & _
                                    "[fldPriceRetailPrice2] = @fldPriceRetailPrice2, " & _
                                    "[fldPriceRetailPrice3] = @fldPriceRetailPrice3, " & _
                                    "[fldPriceRetailPrice4] = @fldPriceRetailPrice4, " & _
                                    "[fldPriceRetailPrice5] = @fldPriceRetailPrice5, " & _
                                    "[fldPriceRetailPrice6] = @fldPriceRetailPrice6, " & _
                                    "[fldProductRetailReadyDescription] = @fldProductRetailReadyDescription, " & _
                                    "[fldProductRetailReadyPackage] = @fldProductRetailReadyPackage, " & _
                                    "[fldProductPickedTarget] = @fldProductPickedTarget, " & _
                                    "[fldProductPickedTargetWeight] = @fldProductPickedTargetWeight, " & _
                                    "[fldProductRetailReadyFixWeight] = @fldProductRetailReadyFixWeight, " & _
                                    "[fldProductPiecesDependent] = @fldProductPiecesDependent, " & _
                                    "[fldPriceRetailPrice7] = @fldPriceRetailPrice7, " & _
                                    "[fldPriceRetailPrice8] = @fldPriceRetailPrice8, " & _
                                    "[fldPriceRetailPrice9] = @fldPriceRetailPrice9, " & _
                                    "[fldPriceRetailPrice10] = @fldPriceRetailPrice10, " & _
                                    "[fldProductHideReplenishment] = @fldProductHideReplenishment, " & _
                                    "[fldProductWarningDays] = @fldProductWarningDays, " & _
                                    "[fldProductFrozen] = @fldProductFrozen, " & _
                                    "[fldProductExport] = @fldProductExport, " & _
                                    "[fldMSAYakinikuGradeID] = @fldMSAYakinikuGradeID, " & _
                                    "[fldMSAShabuShabuGradeID] = @fldMSAShabuShabuGradeID, " & _
                                    "[ProductIsSynch] = @ProductIsSynch, " & _
                                    "[ProductLabel] = @ProductLabel " & _
                                    "WHERE [fldProductCode] = @fldProductCode"

            ' The command runs on the caller's connection, which must already be open, and is
            ' enlisted in the caller's transaction. SqlClient refuses to execute if that
            ' transaction belongs to another connection, or if the connection has a pending
            ' transaction that the command was not given. The Using block disposes only the
            ' command, even when execution throws; the connection and transaction remain the
            ' caller's to commit, roll back and close.
            Using cmdToExecute As SqlCommand = New SqlCommand(sbSQL, scConnection, stTransaction)

                ' The timeout is in seconds, half the SqlClient default of 30. An update blocked
                ' by locks on the row fails after 15 seconds with a timeout error that the Catch
                ' below wraps. Parameters are bound by name, so the order in which they are added
                ' need not follow the SQL text; the product code is added first even though the
                ' WHERE clause is its only use.
                cmdToExecute.CommandTimeout = 15

                'fldProductCode() - varchar
                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode

                'fldProductEANBarcode() - bigint
                cmdToExecute.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = lngfldProductEANBarcode

                'fldProductGeneralStatement() - varchar
                cmdToExecute.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = strfldProductGeneralStatement

                'fldProductDescription() - varchar
                cmdToExecute.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = strfldProductDescription

                'fldProductFixWeight() - money
                If decfldProductFixWeight Is Nothing Then
                    ' Most nullable arguments from here on follow one pattern: a Nullable with no
                    ' value, or a string that is Nothing, is sent as DBNull.Value. Leaving Nothing
                    ' itself in a parameter's Value would make SqlClient treat the parameter as
                    ' not supplied, and the server would reject the statement. The key, general
                    ' statement and description strings above are assigned without this check, so
                    ' passing Nothing for any of them makes the whole update fail.
                    cmdToExecute.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' CType on a Nullable(Of Decimal), once the Is Nothing test has passed,
                    ' unwraps its value. A fixed weight of 2.5 is sent as the money value 2.5000,
                    ' since money keeps four decimal places.
                    cmdToExecute.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = CType(decfldProductFixWeight, Decimal)
                End If

                'fldProductMinWeight() - money
                If decfldProductMinWeight Is Nothing Then
                    ' Minimum and maximum weight are written independently. Nothing here checks
                    ' that the minimum does not exceed the maximum, or that either lies near the
                    ' fixed weight, so any such rule must be enforced by the caller or the
                    ' database.
                    cmdToExecute.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = CType(decfldProductMinWeight, Decimal)
                End If

                'fldProductMaxWeight() - money
                If decfldProductMaxWeight Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Negative weights pass through unchanged, because the money type accepts
                    ' negative values.
                    cmdToExecute.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = CType(decfldProductMaxWeight, Decimal)
                End If

                'fldProductMSAGrade() - smallint
                If shtfldProductMSAGrade Is Nothing Then
                    ' The general MSA grade can be cleared to NULL here. The eight per-method
                    ' grade IDs (the six just below plus Yakiniku and ShabuShabu near the end) are
                    ' non-nullable Long arguments with no null branch, so those columns always
                    ' receive a number; a caller with no grade to record must still pass one, and
                    ' 0 is stored as 0, not NULL.
                    cmdToExecute.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    ' Nullable(Of Short) maps exactly onto smallint. Every value the argument can
                    ' hold, from -32768 to 32767, fits the column type without overflow.
                    cmdToExecute.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = CType(shtfldProductMSAGrade, Short)
                End If

                'fldProductHungStyle() - varchar
                If strfldProductHungStyle Is Nothing Then
                    ' Only Nothing maps to NULL. A zero-length string is not Nothing, so it is
                    ' stored as an empty value, and a later search for NULL will not find it.
                    cmdToExecute.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' No Size is set on the varchar parameters, so SqlClient sizes each one from
                    ' the string it carries. Nothing here checks a string's length against the
                    ' column, so any length limit is enforced only by the server.
                    cmdToExecute.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = strfldProductHungStyle
                End If

                'fldMSAGrillGradeID() - bigint
                cmdToExecute.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = lngfldMSAGrillGradeID

                'fldMSACornGradeID() - bigint
                cmdToExecute.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = lngfldMSACornGradeID

                'fldMSARoastGradeID() - bigint
                cmdToExecute.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = lngfldMSARoastGradeID

                'fldMSAStirFryGradeID() - bigint
                cmdToExecute.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = lngfldMSAStirFryGradeID

                'fldMSASlowCookGradeID() - bigint
                cmdToExecute.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = lngfldMSASlowCookGradeID

                'fldMSAThinSliceGradeID() - bigint
                cmdToExecute.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = lngfldMSAThinSliceGradeID

                'fldProductActive() - bit
                cmdToExecute.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = CType(blnfldProductActive, Boolean)

                'fldProductEnterPieces() - bit
                cmdToExecute.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = CType(blnfldProductEnterPieces, Boolean)

                'fldProductPrice() - money
                If decfldProductPrice Is Nothing Then
                    ' Zero and NULL give different results: passing 0 stores a price of 0.0000,
                    ' while passing Nothing stores NULL. Code that reads the column has to tell
                    ' the two apart.
                    cmdToExecute.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' A price of 12.99 is stored as 12.9900. A value with more than four decimals,
                    ' such as 12.34567, loses the excess digits when converted to money. A value
                    ' beyond money's range of roughly plus or minus 922 trillion fails the update
                    ' with an overflow, which is wrapped below.
                    cmdToExecute.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = CType(decfldProductPrice, Decimal)
                End If

                'fldProductUseExpiry() - bit
                cmdToExecute.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = CType(blnfldProductUseExpiry, Boolean)

                'fldProductTareWeight() - money
                If decfldProductTareWeight Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Tare weight is stored as given. It is not subtracted from, or compared with,
                    ' any other weight in this method.
                    cmdToExecute.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = CType(decfldProductTareWeight, Decimal)
                End If

                'fldProductTypeID() - int
                If intfldProductTypeID Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = DBNull.Value
                Else
                    ' Integer and int share the same 32-bit range, so no value can overflow on the
                    ' way to the column. Whether the number refers to an existing product type is
                    ' not checked in this method.
                    cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = CType(intfldProductTypeID, Integer)
                End If

                'fldProductTax() - bit
                If blnfldProductTax Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = DBNull.Value
                Else
                    ' A Nullable(Of Boolean) gives this bit column three states: True is written
                    ' as 1, False as 0, and Nothing as NULL. Readers must decide for themselves
                    ' whether NULL counts as False.
                    cmdToExecute.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = CType(blnfldProductTax, Boolean)
                End If

                'fldProductWeightBase() - bit
                If blnfldProductWeightBase Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = DBNull.Value
                Else
                    ' The weight-base flag uses the same three-state mapping. It does not change
                    ' how any weight or price argument is written here; all of them are stored
                    ' exactly as passed.
                    cmdToExecute.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = CType(blnfldProductWeightBase, Boolean)
                End If

                'fldSpecieCode() - smallint
                If shtfldSpecieCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    ' The specie code is unwrapped the same way as the MSA grade, so a specie code
                    ' of 5 is sent as smallint 5.
                    cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = CType(shtfldSpecieCode, Short)
                End If

                'fldProductPackage() - varchar
                If strfldProductPackage Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = strfldProductPackage
                End If

                'fldProductGrade() - varchar
                If strfldProductGrade Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' The grade text is independent of the numeric MSA grade and the grade IDs.
                    ' None of these values is derived from, or checked against, another in this
                    ' method.
                    cmdToExecute.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = strfldProductGrade
                End If

                'fldProductAccountingCode() - varchar
                If strfldProductAccountingCode Is Nothing Then
                    ' An accounting code is written exactly as passed, including any surrounding
                    ' spaces. No trimming or case folding happens before it reaches the column.
                    cmdToExecute.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = strfldProductAccountingCode
                End If

                'fldProductMinLevel() - money
                If decfldProductMinLevel Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Stock levels, values and level weights all use the money type even where
                    ' they hold quantities, so each carries four decimal places. A level of 10
                    ' becomes 10.0000, and a fractional level such as 7.25 is kept.
                    cmdToExecute.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = CType(decfldProductMinLevel, Decimal)
                End If

                'fldProductValue() - money
                If decfldProductValue Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = CType(decfldProductValue, Decimal)
                End If

                'fldProductLevel() - money
                If decfldProductLevel Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = CType(decfldProductLevel, Decimal)
                End If

                'fldProductPieces() - int
                If intfldProductPieces Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = DBNull.Value
                Else
                    ' A pieces count of Nothing stores NULL, while 0 stores zero pieces. Negative
                    ' counts are not rejected here.
                    cmdToExecute.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = CType(intfldProductPieces, Integer)
                End If

                'fldProductLevelWeight() - money
                If decfldProductLevelWeight Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = CType(decfldProductLevelWeight, Decimal)
                End If

                'fldProductMaxLevel2() - money
                If decfldProductMaxLevel2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' The second minimum and maximum levels (MinLevel2 comes further down) are
                    ' separate columns. Nothing here relates them to MinLevel and MaxLevel, or
                    ' checks that a minimum stays below its maximum.
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = CType(decfldProductMaxLevel2, Decimal)
                End If

                'fldProductLastWarning() - datetime
                If dtfldProductLastWarning Is Nothing Then
                    ' Passing Nothing for the last-warning time clears it. A caller that only
                    ' edits product details must pass back the stored time to keep it.
                    cmdToExecute.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    ' The datetime type stores times in steps of about 3.33 milliseconds, so a
                    ' value read back can differ slightly from the one passed. The DateTime's Kind
                    ' is ignored and its clock value is stored without time-zone conversion. A
                    ' value earlier than the type's lower bound, such as DateTime.MinValue, fails
                    ' conversion and surfaces as the wrapped ApplicationException.
                    cmdToExecute.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = CType(dtfldProductLastWarning, DateTime)
                End If

                'fldProductTriger() - bit
                If blnfldProductTriger Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = DBNull.Value
                Else
                    ' The trigger flag is written from the caller's value like any other column.
                    ' This method does not set or reset it as a side effect of other changes.
                    cmdToExecute.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = CType(blnfldProductTriger, Boolean)
                End If

                'fldProductLastPrint() - datetime
                If dtfldProductLastPrint Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    ' The last-print time uses the same datetime handling as the last-warning
                    ' time. Nothing checks that it lies in the past or after the last warning.
                    cmdToExecute.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = CType(dtfldProductLastPrint, DateTime)
                End If

                'fldProductLevelDays2() - varchar
                If strfldProductLevelDays2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' Both level-days strings are stored as opaque text. Their contents are not
                    ' parsed or validated in this method, so any format they follow is defined by
                    ' the code that reads them.
                    cmdToExecute.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = strfldProductLevelDays2
                End If

                'fldProductLevelDays() - varchar
                If strfldProductLevelDays Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = strfldProductLevelDays
                End If

                'fldProductMaxLevel() - money
                If decfldProductMaxLevel Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = CType(decfldProductMaxLevel, Decimal)
                End If

                'fldProductMinLevel2() - money
                If decfldProductMinLevel2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = CType(decfldProductMinLevel2, Decimal)
                End If

                'fldProductCounter() - bit
                If blnfldProductCounter Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = DBNull.Value
                Else
                    ' The counter flag maps True to 1, False to 0 and Nothing to NULL, the same as
                    ' the other nullable bits.
                    cmdToExecute.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = CType(blnfldProductCounter, Boolean)
                End If

                'fldProductShelfSize() - int
                If intfldProductShelfSize Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = CType(intfldProductShelfSize, Integer)
                End If

                'fldProductPicked() - int
                If intfldProductPicked Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = DBNull.Value
                Else
                    ' Picked count and shelf size are passed through as given. Zero and negative
                    ' numbers are not rejected here.
                    cmdToExecute.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = CType(intfldProductPicked, Integer)
                End If

                'fldProductLocationID() - bigint
                If lngfldProductLocationID Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    ' Nullable(Of Long) maps exactly onto bigint. Nothing stores NULL, whereas 0
                    ' is stored as the number 0; this method does not treat 0 as a missing
                    ' location.
                    cmdToExecute.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = CType(lngfldProductLocationID, Long)
                End If

                'fldProductCustCode() - varchar
                If strfldProductCustCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = strfldProductCustCode
                End If

                'fldProductNonInventory() - bit
                If blnfldProductNonInventory Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    ' The non-inventory flag is stored with the same three-state mapping. Setting
                    ' it does not clear or alter the level, value or picked arguments, which are
                    ' written exactly as passed.
                    cmdToExecute.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = CType(blnfldProductNonInventory, Boolean)
                End If

                'fldProductPackets() - money
                If decfldProductPackets Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Packet and packed counts use money as well, so a count of 12 is stored as
                    ' 12.0000 and fractional counts are accepted.
                    cmdToExecute.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = CType(decfldProductPackets, Decimal)
                End If

                'fldProductPacked() - money
                If decfldProductPacked Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = CType(decfldProductPacked, Decimal)
                End If

                'fldProductNutritionAllergens() - varchar
                If strfldProductNutritionAllergens Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' Allergen and ingredient text can be long. With no Size set, SqlClient sizes
                    ' each varchar parameter from the value it carries, so no fixed length in this
                    ' method caps these strings.
                    cmdToExecute.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = strfldProductNutritionAllergens
                End If

                'fldProductNutritionIngredients() - varchar
                If strfldProductNutritionIngredients Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = strfldProductNutritionIngredients
                End If

                'fldProductNutritionPotassium() - money
                If decfldProductNutritionPotassium Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Each nutrient amount is stored as money, so it keeps at most four decimals.
                    ' No unit conversion or rounding is applied here before the driver's
                    ' conversion to money.
                    cmdToExecute.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = CType(decfldProductNutritionPotassium, Decimal)
                End If

                'fldProductNutritionSodium() - money
                If decfldProductNutritionSodium Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = CType(decfldProductNutritionSodium, Decimal)
                End If

                'fldProductNutritionSugars() - money
                If decfldProductNutritionSugars Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = CType(decfldProductNutritionSugars, Decimal)
                End If

                'fldProductNutritionCarbTotal() - money
                If decfldProductNutritionCarbTotal Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = CType(decfldProductNutritionCarbTotal, Decimal)
                End If

                'fldProductNutritionFat() - money
                If decfldProductNutritionFat Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = CType(decfldProductNutritionFat, Decimal)
                End If

                'fldProductNutritionProtein() - money
                If decfldProductNutritionProtein Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = CType(decfldProductNutritionProtein, Decimal)
                End If

                'fldProductNutritionEnergy() - money
                If decfldProductNutritionEnergy Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = CType(decfldProductNutritionEnergy, Decimal)
                End If

                'fldProductNutritionSize() - money
                If decfldProductNutritionSize Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = CType(decfldProductNutritionSize, Decimal)
                End If

                'fldProductNutritionServes() - money
                If decfldProductNutritionServes Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Serving size and the number of serves are independent figures, and no
                    ' per-serving value is calculated from them here. For example, 500 and 4 are
                    ' simply stored as 500.0000 and 4.0000.
                    cmdToExecute.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = CType(decfldProductNutritionServes, Decimal)
                End If

                'fldProductCategoryID() - bigint
                If lngfldProductCategoryID Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    ' The category ID is unwrapped to Long and sent as bigint, so any value the
                    ' argument holds fits. Whether the category exists is not checked in this
                    ' method.
                    cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = CType(lngfldProductCategoryID, Long)
                End If

                'fldProductNutritionFatTotal() - money
                If decfldProductNutritionFatTotal Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' The total-fat figure is written apart from the plain fat figure above. No
                    ' relation between the two is enforced here.
                    cmdToExecute.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = CType(decfldProductNutritionFatTotal, Decimal)
                End If

                'fldProductPackedWeight() - money
                If decfldProductPackedWeight Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = CType(decfldProductPackedWeight, Decimal)
                End If

                'fldPriceRetailCost() - money
                If decfldPriceRetailCost Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' The retail cost and the ten retail prices are separate columns, and no
                    ' markup or price relationship is computed here. A cost of 4.00 with a price
                    ' of 3.50 is stored as given.
                    cmdToExecute.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = CType(decfldPriceRetailCost, Decimal)
                End If

                'fldPriceRetailPrice1() - money
                If decfldPriceRetailPrice1 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Each retail price level is cleared on its own: passing Nothing for price 2
                    ' while giving price 1 a value leaves price 2 NULL and price 1 set.
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = CType(decfldPriceRetailPrice1, Decimal)
                End If

                'fldPriceRetailPrice2() - money
                If decfldPriceRetailPrice2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = CType(decfldPriceRetailPrice2, Decimal)
                End If

                'fldPriceRetailPrice3() - money
                If decfldPriceRetailPrice3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = CType(decfldPriceRetailPrice3, Decimal)
                End If

                'fldPriceRetailPrice4() - money
                If decfldPriceRetailPrice4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = CType(decfldPriceRetailPrice4, Decimal)
                End If

                'fldPriceRetailPrice5() - money
                If decfldPriceRetailPrice5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = CType(decfldPriceRetailPrice5, Decimal)
                End If

                'fldPriceRetailPrice6() - money
                If decfldPriceRetailPrice6 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Price 6 ends the first group of prices. Prices 7 to 10 are added after the
                    ' retail-ready and picking fields, matching where they sit in the argument
                    ' list rather than their numbering.
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = CType(decfldPriceRetailPrice6, Decimal)
                End If

                'fldProductRetailReadyDescription() - varchar
                If strfldProductRetailReadyDescription Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' The retail-ready description and package are separate from the general
                    ' description and package. Neither pair is copied to or derived from the other
                    ' here.
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = strfldProductRetailReadyDescription
                End If

                'fldProductRetailReadyPackage() - varchar
                If strfldProductRetailReadyPackage Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = strfldProductRetailReadyPackage
                End If

                'fldProductPickedTarget() - int
                If intfldProductPickedTarget Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = DBNull.Value
                Else
                    ' Picked target count and picked target weight are independent columns. For
                    ' example, 10 pieces and a weight of 25.5 are stored as 10 and 25.5000, with
                    ' no check that they agree.
                    cmdToExecute.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = CType(intfldProductPickedTarget, Integer)
                End If

                ' fldProductPickedTargetWeight() - money
                If decfldProductPickedTargetWeight Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = CType(decfldProductPickedTargetWeight, Decimal)
                End If

                'fldProductRetailReadyFixWeight() - money
                If decfldProductRetailReadyFixWeight Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' The retail-ready fixed weight is stored alongside the general fixed weight,
                    ' with no check linking the two.
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = CType(decfldProductRetailReadyFixWeight, Decimal)
                End If

                'fldProductPiecesDependent() - bit
                If blnfldProductPiecesDependent Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = DBNull.Value
                Else
                    ' The pieces-dependent flag is stored as a three-state bit. This method does
                    ' not adjust the pieces or weight arguments according to it.
                    cmdToExecute.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = CType(blnfldProductPiecesDependent, Boolean)
                End If

                'fldPriceRetailPrice7() - money
                If decfldPriceRetailPrice7 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = CType(decfldPriceRetailPrice7, Decimal)
                End If

                'fldPriceRetailPrice8() - money
                If decfldPriceRetailPrice8 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = CType(decfldPriceRetailPrice8, Decimal)
                End If

                'fldPriceRetailPrice9() - money
                If decfldPriceRetailPrice9 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = CType(decfldPriceRetailPrice9, Decimal)
                End If

                'fldPriceRetailPrice10() - money
                If decfldPriceRetailPrice10 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Price 10 is the last retail price level. There is no loop over the levels,
                    ' so adding another means adding a column to the SQL, an argument and a
                    ' parameter block of the same name.
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = CType(decfldPriceRetailPrice10, Decimal)
                End If

                'fldProductHideReplenishment() - bit
                If blnfldProductHideReplenishment Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = DBNull.Value
                Else
                    ' The hide-replenishment flag is stored as given. It does not affect how the
                    ' level arguments above are written.
                    cmdToExecute.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = CType(blnfldProductHideReplenishment, Boolean)
                End If

                'fldProductWarningDays() - int
                If intfldProductWarningDays Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = DBNull.Value
                Else
                    ' Warning days is a plain int count. Zero and negative numbers pass through
                    ' unchanged.
                    cmdToExecute.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = CType(intfldProductWarningDays, Integer)
                End If

                'fldProductFrozen() - bit
                If blnfldProductFrozen Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = CType(blnfldProductFrozen, Boolean)
                End If

                'fldProductExport() - bit
                If blnfldProductExport Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = DBNull.Value
                Else
                    ' The frozen and export flags are independent three-state bits. Neither is
                    ' derived from the other or from any other argument.
                    cmdToExecute.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = CType(blnfldProductExport, Boolean)
                End If

                'fldMSAYakinikuGradeID() - bigint
                cmdToExecute.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = lngfldMSAYakinikuGradeID

                'fldMSAShabuShabuGradeID() - bigint
                cmdToExecute.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = lngfldMSAShabuShabuGradeID

                'ProductIsSynch() - bit
                If blnProductIsSynch Is Nothing Then
                    ' As with the other per-method grades, the Yakiniku and ShabuShabu grade IDs
                    ' just above have no null branch and always write a number. The sync flag
                    ' here, by contrast, can be cleared to NULL.
                    cmdToExecute.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = DBNull.Value
                Else
                    ' This flag is written from the caller's value like the rest. Nothing here
                    ' sets it automatically when other fields change, so a caller tracking
                    ' synchronisation must pass the value it wants stored.
                    cmdToExecute.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = CType(blnProductIsSynch, Boolean)
                End If
                'ProductLabel
                If strProductLabel Is Nothing Then
                    ' Once this final parameter is set, the command runs once. The affected-row
                    ' count it returns is not read, so a code that matches no row looks to the
                    ' caller the same as a successful update.
                    cmdToExecute.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    ' The label is the only text sent as nvarchar, so it travels as Unicode. The
                    ' varchar fields go through the database code page, where characters it cannot
                    ' represent may be replaced. CType to String changes nothing for a value that
                    ' is already a String.
                    cmdToExecute.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = CType(strProductLabel, String)
                End If

                ' Execute non query
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that a thread abort is not presented
            ' as a data error. This clause must come before the general Exception clause, because
            ' Catch clauses are tried in order and the general one would otherwise wrap it.
            Throw
        Catch ex As Exception
            ' Every other error is rethrown as an ApplicationException: a SqlException from the
            ' server, a timeout, a connection or transaction mismatch, or a failed value
            ' conversion. The message names the method and table, and the original error is kept
            ' as InnerException, so callers needing the SQL error number must read it there. No
            ' rollback happens here; the caller decides what to do with its transaction.
            Throw New ApplicationException("clsIxrorioDbPRODUCT.Update: Error updating record in table ""PRODUCT"": " & ex.Message, ex)
        End Try
    End Sub


End Class
