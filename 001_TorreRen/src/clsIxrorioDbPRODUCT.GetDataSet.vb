' Reads rows of the PRODUCT table into a new clsIxrorioDsPRODUCT data set through a set of shared
' query functions that all select the same fixed column list. The parameter-array functions turn
' each SqlParameter name into a condition on the column of the same name, using equality or LIKE,
' and join the conditions with AND. The single-code overloads and GetRecord filter on
' fldProductCode alone. The sort variants append an ORDER BY clause only after CheckOrderBy has
' checked it term by term. Every query function runs its command with a 15-second timeout, fills a
' table named PRODUCT, and rethrows failures wrapped in an ApplicationException, while letting a
' thread abort pass through unwrapped.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports TorreRen.Data

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

    ''' <summary>
    ''' Returns the rows whose columns equal every supplied parameter, so each parameter name,
    ''' without its '@', must be a PRODUCT column. With no parameters the WHERE clause is left off
    ''' and the whole table is returned. A lone String argument binds to the String overload further
    ''' down, so a call such as GetDataSet(cn, "A1") filters on fldProductCode and does not reach
    ''' this function.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsPRODUCT
        Try
            Dim lstrSQL As String
            ' Collects one condition per parameter, in the order the parameters were passed.
            Dim lasWhere As New List(Of String)
            Dim lspParam As SqlParameter

            'Prepare the query
            lstrSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], " &
                    "[fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], " &
                    "[fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], " &
                    "[fldMSAThinSliceGradeID], " &
                    "[fldProductActive], " &
                    "[fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], " &
                    "[fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " &
                    "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], " &
                    "[fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked]" &
                    ", [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars]" &
                    ", [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal]" &
                    ", [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent]" &
                    ", [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

            ' For example, @fldSpecieCode and @fldProductActive produce WHERE [fldSpecieCode] =
            ' @fldSpecieCode AND [fldProductActive] = @fldProductActive. The column name comes
            ' from the parameter name and is bracketed, while the value stays in the parameter, so
            ' values never enter the SQL text.
            For Each lspParam In aspParams
                ' Without the prefix, the right-hand side of the condition would not be a
                ' parameter reference, so such a name is rejected. The exception is raised inside
                ' the Try and reaches the caller wrapped by the general handler below.
                If Not lspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                ' Trim strips '@' from both ends of the name, so '@fldProductCode' gives the
                ' column [fldProductCode].
                lasWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
            Next
            ' Join puts AND only between conditions, so a single parameter yields a plain WHERE
            ' with no AND.
            If lasWhere.Count > 0 Then lstrSQL &= " WHERE " & Join(lasWhere.ToArray, " AND ")

            'Retrieve data and fill a data set instance
            Using lscmdCommand As New SqlCommand(lstrSQL, scConnection)
                ' The timeout is in seconds. A query that runs longer fails with a SqlException,
                ' which the handler below wraps.
                lscmdCommand.CommandTimeout = 15
                ' The caller's own parameter objects are attached to this command and supply the
                ' values for the names written into the WHERE text.
                lscmdCommand.Parameters.AddRange(aspParams)

                ' Fill opens the connection if it is closed and closes it again afterwards, but
                ' leaves an already open connection open, so the caller keeps control of the
                ' connection's lifetime.
                Using lsdaAdapter As New SqlDataAdapter(lscmdCommand)
                    ' A fresh data set is created on each call. Assigning it to the function name
                    ' makes it the return value once Fill completes.
                    GetDataSet = New clsIxrorioDsPRODUCT
                    ' Rows land in the table named PRODUCT, and the selected columns are matched
                    ' to that table by name.
                    lsdaAdapter.Fill(GetDataSet, "PRODUCT")
                End Using
            End Using
        Catch exc As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so code further up sees the abort itself
            ' rather than a wrapped ApplicationException.
            Throw
        Catch exc As Exception
            ' Every other failure is wrapped, with the table named in the message and the original
            ' exception kept as InnerException. This covers the prefix check, the timeout and
            ' database errors.
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Filters the same way as the parameter-array GetDataSet and adds an ORDER BY built from
    ''' strOrderBy. The sort expression comes first so the ParamArray can stay last. A Nothing or
    ''' malformed sort expression makes the call fail before any command is created.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsPRODUCT
        Try
            Dim lstrSQL As String
            Dim lasWhere As New List(Of String)
            Dim lspParam As SqlParameter

            'Prepare the query
            lstrSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], " &
                    "[fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], " &
                    "[fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], " &
                    "[fldMSAThinSliceGradeID], " &
                    "[fldProductActive], " &
                    "[fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], " &
                    "[fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " &
                    "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], " &
                    "[fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked]" &
                    ", [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars]" &
                    ", [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal]" &
                    ", [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent]" &
                    ", [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                lasWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
            Next
            If lasWhere.Count > 0 Then lstrSQL &= " WHERE " & Join(lasWhere.ToArray, " AND ")

            ' ORDER BY must follow the WHERE clause, so it is appended last. CheckOrderBy returns
            ' the expression unchanged when every term passes. For example, 'fldProductDescription
            ' DESC, 2' sorts by description descending, then by the second selected column,
            ' fldProductEANBarcode.
            lstrSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            'Retrieve data and fill a data set instance
            Using lscmdCommand As New SqlCommand(lstrSQL, scConnection)
                lscmdCommand.CommandTimeout = 15
                ' Only the WHERE conditions refer to parameters; the ORDER BY text carries none of
                ' its own.
                lscmdCommand.Parameters.AddRange(aspParams)

                Using lsdaAdapter As New SqlDataAdapter(lscmdCommand)
                    GetDataSetSort = New clsIxrorioDsPRODUCT
                    lsdaAdapter.Fill(GetDataSetSort, "PRODUCT")
                End Using
            End Using
        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & exc.Message, exc)
        End Try
    End Function

    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsPRODUCT
        Try
            Dim lstrSQL As String
            Dim lasWhere As New List(Of String)
            Dim lspParam As SqlParameter

            'Prepare the query
            lstrSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], " &
                    "[fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], " &
                    "[fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], " &
                    "[fldMSAThinSliceGradeID], " &
                    "[fldProductActive], " &
                    "[fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], " &
                    "[fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " &
                    "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], " &
                    "[fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked]" &
                    ", [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars]" &
                    ", [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal]" &
                    ", [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent]" &
                    ", [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                ' The choice depends on the runtime type of Value. Numbers, dates, booleans,
                ' DBNull and an unset Value all take the '=' branch.
                If TypeOf lspParam.Value Is String Then
                    ' Only the operator changes. The value still travels in the parameter, so
                    ' wildcard characters in it act as patterns and not as SQL text.
                    lasWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParam.ParameterName)
                Else
                    lasWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
                End If
            Next
            If lasWhere.Count > 0 Then lstrSQL &= " WHERE " & Join(lasWhere.ToArray, " AND ")

            'Retrieve data and fill a data set instance
            Using lscmdCommand As New SqlCommand(lstrSQL, scConnection)
                lscmdCommand.CommandTimeout = 15
                lscmdCommand.Parameters.AddRange(aspParams)

                Using lsdaAdapter As New SqlDataAdapter(lscmdCommand)
                    GetDataSetLike = New clsIxrorioDsPRODUCT
                    lsdaAdapter.Fill(GetDataSetLike, "PRODUCT")
                End Using
            End Using
        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE matching of GetDataSetLike with the checked ORDER BY of GetDataSetSort.
    ''' The WHERE clause is built first and the sort is appended after it.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsPRODUCT
        Try
            Dim lstrSQL As String
            Dim lasWhere As New List(Of String)
            Dim lspParam As SqlParameter

            'Prepare the query
            lstrSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], " &
                    "[fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], " &
                    "[fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], " &
                    "[fldMSAThinSliceGradeID], " &
                    "[fldProductActive], " &
                    "[fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], " &
                    "[fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " &
                    "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], " &
                    "[fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked]" &
                    ", [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars]" &
                    ", [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal]" &
                    ", [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent]" &
                    ", [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                If TypeOf lspParam.Value Is String Then
                    lasWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParam.ParameterName)
                Else
                    lasWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
                End If
            Next
            ' The conditions are ANDed, so a row must satisfy every LIKE and every equality at
            ' once.
            If lasWhere.Count > 0 Then lstrSQL &= " WHERE " & Join(lasWhere.ToArray, " AND ")


            ' CheckOrderBy rejects an empty strOrderBy, so a sort expression is required here; the
            ' unsorted form of this query is GetDataSetLike.
            lstrSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            'Retrieve data and fill a data set instance
            Using lscmdCommand As New SqlCommand(lstrSQL, scConnection)
                lscmdCommand.CommandTimeout = 15
                lscmdCommand.Parameters.AddRange(aspParams)

                Using lsdaAdapter As New SqlDataAdapter(lscmdCommand)
                    GetDataSetLikeSort = New clsIxrorioDsPRODUCT
                    lsdaAdapter.Fill(GetDataSetLikeSort, "PRODUCT")
                End Using
            End Using
        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Fetches the rows whose fldProductCode equals the given code, using a fixed WHERE clause
    ''' instead of built conditions. Its SQL text is identical to GetRecord's; only the error
    ''' message differs.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String) As clsIxrorioDsPRODUCT
        Try
            Dim lstrSQL As String

            'Prepare the query
            lstrSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], " &
                    "[fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], " &
                    "[fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], " &
                    "[fldMSAThinSliceGradeID], " &
                    "[fldProductActive], " &
                    "[fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], " &
                    "[fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " &
                    "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], " &
                    "[fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked]" &
                    ", [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars]" &
                    ", [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal]" &
                    ", [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent]" &
                    ", [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT] WHERE [fldProductCode] = @fldProductCode"

            'Retrieve data and fill a data set instance
            Using lscmdCommand As New SqlCommand(lstrSQL, scConnection)
                lscmdCommand.CommandTimeout = 15
                ' AddWithValue infers the parameter type from the String argument. If
                ' strfldProductCode is Nothing, the parameter has no value and SQL Server reports
                ' it as not supplied, and that error reaches the caller wrapped.
                lscmdCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using lsdaAdapter As New SqlDataAdapter(lscmdCommand)
                    GetDataSet = New clsIxrorioDsPRODUCT
                    lsdaAdapter.Fill(GetDataSet, "PRODUCT")
                End Using
            End Using
        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Runs the single-code lookup with an ORDER BY appended directly to the query string.
    ''' CheckOrderBy runs while that string is built, inside the Try, so a bad expression is wrapped
    ''' in the same way as a database error.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldProductCode As String) As clsIxrorioDsPRODUCT
        Try
            Dim lstrSQL As String

            'Prepare the query
            lstrSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], " &
                    "[fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], " &
                    "[fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], " &
                    "[fldMSAThinSliceGradeID], " &
                    "[fldProductActive], " &
                    "[fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], " &
                    "[fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " &
                    "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], " &
                    "[fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked]" &
                    ", [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars]" &
                    ", [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal]" &
                    ", [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent]" &
                    ", [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT] WHERE [fldProductCode] = @fldProductCode ORDER BY " & CheckOrderBy(strOrderBy)
            'Retrieve data and fill a data set instance
            Using lscmdCommand As New SqlCommand(lstrSQL, scConnection)
                lscmdCommand.CommandTimeout = 15
                lscmdCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using lsdaAdapter As New SqlDataAdapter(lscmdCommand)
                    GetDataSetSort = New clsIxrorioDsPRODUCT
                    lsdaAdapter.Fill(GetDataSetSort, "PRODUCT")
                End Using
            End Using
        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & exc.Message, exc)
        End Try
    End Function
    ''' <summary>
    ''' Returns the same query and result as GetDataSet(scConnection, strfldProductCode). When no
    ''' product has the code, the new data set's PRODUCT table is simply empty and no error is
    ''' raised.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String) As clsIxrorioDsPRODUCT
        Try
            Dim lstrSQL As String

            'Prepare the query
            lstrSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], " &
                    "[fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], " &
                    "[fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], " &
                    "[fldMSAThinSliceGradeID], " &
                    "[fldProductActive], " &
                    "[fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], " &
                    "[fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " &
                    "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], " &
                    "[fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked]" &
                    ", [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars]" &
                    ", [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal]" &
                    ", [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent]" &
                    ", [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT] WHERE [fldProductCode] = @fldProductCode"

            'Retrieve data and fill a data set instance
            Using lscmdCommand As New SqlCommand(lstrSQL, scConnection)
                lscmdCommand.CommandTimeout = 15
                lscmdCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using lsdaAdapter As New SqlDataAdapter(lscmdCommand)
                    GetRecord = New clsIxrorioDsPRODUCT
                    lsdaAdapter.Fill(GetRecord, "PRODUCT")
                End Using
            End Using
        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            ' The message names GetRecord, so failures here can be told apart from the other query
            ' functions.
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetRecord: Error retrieving data from table ""PRODUCT"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Checks a caller-supplied ORDER BY expression, which is the only part of these queries
    ''' concatenated into SQL text rather than passed as a parameter. It throws an
    ''' ApplicationException on the first failing term and otherwise returns the input unchanged.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Each comma-separated term must be a column ordinal made of digits, or one or more
        ' dot-joined names. Each name is either bracketed with no nested brackets, or a letter or
        ' underscore followed by letters, digits or underscores. ASC or DESC may follow, and
        ' surrounding spaces are allowed. IgnoreCase lets 'desc' pass. '[fldProductCode] asc'
        ' passes; 'fldProductCode; DELETE' fails on the semicolon, and function calls such as
        ' LEN(x) are refused.
        Dim lrxTerm As New Regex("^\s*(?:\d+|(?:\[[^\[\]]+\]|[A-Za-z_][A-Za-z0-9_]*)(?:\.(?:\[[^\[\]]+\]|[A-Za-z_][A-Za-z0-9_]*))*)(?:\s+(?:ASC|DESC))?\s*$", RegexOptions.IgnoreCase)
        ' Nothing has no Split to call, so it is refused explicitly with its own message.
        If strOrderBy Is Nothing Then Throw New ApplicationException("Sort expression missing.")
        ' Splitting on commas means an empty string or a trailing comma yields an empty term,
        ' which the pattern rejects because it needs at least a digit or a name. A bracketed name
        ' containing a comma is split apart, and its pieces then fail too.
        For Each lstrTerm As String In strOrderBy.Split(","c)
            ' The message quotes the whole expression, not just the failing term.
            If Not lrxTerm.IsMatch(lstrTerm) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        Next
        ' The original string, spacing included, is what gets appended to the SQL.
        Return strOrderBy
    End Function

End Class
