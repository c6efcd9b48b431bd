' Reads rows of the PRODUCT table into a new clsIxrorioDtPRODUCT, using a SqlConnection and an
' optional SqlTransaction supplied by the caller. Each method builds a SELECT over an explicit
' column list and adds an optional WHERE clause. That clause either matches a single product code
' or is built from caller SqlParameters, and an optional ORDER BY can follow it. The method then
' fills the typed table with a SqlDataAdapter under a 15-second command timeout. The ParamArray
' methods turn each parameter name into a column condition and join the conditions with AND; the
' Like variants use LIKE for string values. Any failure other than a thread abort comes back as an
' ApplicationException that wraps the original error.
Imports System.Data.SqlClient

Imports TorreRen.Data

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

#Region "Class Methods"

#Region "Select"

#Region "GetDataTable"

    ''' <summary>
    ''' Returns every PRODUCT row, sorted by strOrderBy when it is neither Nothing nor empty.
    ''' strOrderBy is appended to the SQL text verbatim, so it must be a valid ORDER BY list such as
    ''' "[fldProductDescription], [fldProductCode] DESC"; a bad column name comes back as a wrapped
    ''' SqlException from Fill. A call with only an order, a connection and a transaction binds here
    ''' rather than to the ParamArray overload, because VB prefers a candidate that needs no
    ''' ParamArray expansion. Both build the same SQL for that case.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
        As clsIxrorioDtPRODUCT

        ' All SQL building sits inside the Try as well, so any failure, not only a database error,
        ' reaches the wrapping Catch below.
        Try
            ' Define Select Statement
            ' Use parameters for values
            Dim strSQL As String
            ' With strOrderBy "[fldProductCode]" the text ends in "FROM [PRODUCT] ORDER BY
            ' [fldProductCode]". With Nothing or "" the If operator adds nothing, and the whole
            ' table comes back in whatever order the server chooses.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create Instance of DataAdapter
            Using cmdSELECT As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The value is in seconds and is lower than SqlCommand's default of 30. A
                ' full-table read that runs longer raises a timeout SqlException, which the Catch
                ' below wraps.
                cmdSELECT.CommandTimeout = 15

                ' The adapter runs the command on the given connection, and the transaction must
                ' belong to that connection. If the connection has a pending local transaction,
                ' stTransaction must be that transaction rather than Nothing, or SqlClient throws
                ' before any row is read.
                Using daAdapter As New SqlDataAdapter(cmdSELECT)
                    Dim dtData As New clsIxrorioDtPRODUCT
                    ' Fill adds one row per result row to the freshly created typed table. When
                    ' nothing matches, the caller gets an empty table, not Nothing.
                    daAdapter.Fill(dtData)

                    ' Returning inside the Using blocks disposes the adapter and the command but
                    ' not the table, which now belongs to the caller.
                    Return dtData
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not wrapped. This Catch must stay
            ' ahead of the general one, because the first matching clause wins.
            Throw
        Catch ex As Exception
            ' Every other error is wrapped here with the original kept as InnerException,
            ' including SqlException, timeouts and the parameter-name checks in the methods below.
            ' Every method in this file uses this same GetDataTable prefix, so the InnerException
            ' and stack trace are what tell the methods apart.
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: " & _
                "Error retrieving data from table ""PRODUCT"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Select records from the database.
    ''' </summary>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction. If the command is not within a transaction, pass Nothing.
    ''' </param>
    ''' <param name="aspParams">
    ''' List of parameters for search criteria. 
    ''' If no parameters are given, the result is the entire table.
    ''' If multiple parameters are given, they are combined with AND.
    ''' </param>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
        As clsIxrorioDtPRODUCT

        ' The same Try-and-wrap pattern as above, so a rejected parameter name also comes back
        ' wrapped.
        Try
            ' Define Select Statement
            ' Use parameters for values
            Dim strSQL As String
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

            ' Collects one condition per parameter, in array order. A call with no extra arguments
            ' gives an empty ParamArray, so no WHERE is added and the whole table is returned.
            ' Passing Nothing explicitly for the array makes the For Each throw a
            ' NullReferenceException, which is wrapped like any other error.
            Dim aList As New List(Of String)
            For Each p As SqlParameter In aspParams
                ' The parameter name serves as both the column name and the SQL placeholder, so it
                ' must carry the '@' prefix. A name such as "fldProductCode" throws here, and
                ' because this is inside the Try the caller sees
                ' "clsIxrorioDbPRODUCT.GetDataTable: Error retrieving data from table "PRODUCT":
                ' Parameter name missing leading '@'. Parameter: fldProductCode".
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        p.ParameterName)
                End If
                ' Trim strips '@' from both ends to get the column, so "@fldSpecieCode" becomes
                ' "[fldSpecieCode] = @fldSpecieCode". The stripped name must match a PRODUCT
                ' column exactly, or the server reports an invalid column name. The comparison is
                ' always =, so a parameter whose Value is DBNull matches no rows under the default
                ' ANSI null handling.
                aList.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next
            If aList.Count > 0 Then
                ' Two parameters "@fldSpecieCode" and "@fldProductActive" give " WHERE
                ' [fldSpecieCode] = @fldSpecieCode AND [fldProductActive] = @fldProductActive".
                ' Conditions are only ever combined with AND, never OR.
                strSQL &= " WHERE " + Join(aList.ToArray, " AND ")
            End If

            ' Create Instance of DataAdapter
            Using cmdSELECT As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSELECT.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached and supply the values for the
                ' placeholders built above. Only names go into the SQL text; values never do.
                cmdSELECT.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSELECT)
                    Dim dtData As New clsIxrorioDtPRODUCT
                    ' A new typed table is created on every call, so results from earlier calls
                    ' are never merged into it.
                    daAdapter.Fill(dtData)

                    Return dtData
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: " & _
                "Error retrieving data from table ""PRODUCT"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Select records from the database.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' Fields to sort by. Pass String.Empty for no sorting.
    ''' </param>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction. If the command is not within a transaction, pass Nothing.
    ''' </param>
    ''' <param name="aspParams">
    ''' List of parameters for search criteria. 
    ''' If no parameters are given, the result is the entire table.
    ''' If multiple parameters are given, they are combined with AND.
    ''' </param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
        As clsIxrorioDtPRODUCT

        ' Same structure as the ParamArray GetDataTable above, with a sort step added after the
        ' filter.
        Try
            ' Define Select Statement
            ' Use parameters for values
            Dim strSQL As String
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

            Dim aList As New List(Of String)
            ' Same name check and = conditions as the ParamArray GetDataTable. The WHERE clause is
            ' built first because SQL requires it to come before ORDER BY.
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        p.ParameterName)
                End If
                ' For example, "@fldProductActive" yields "[fldProductActive] =
                ' @fldProductActive".
                aList.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " + Join(aList.ToArray, " AND ")
            End If
            ' When VB compares with = or <>, Nothing counts as an empty string, so this outer test
            ' already excludes both Nothing and "". Either one leaves the result unsorted.
            ' Otherwise strOrderBy is appended verbatim after any WHERE, giving for example "
            ' WHERE [fldProductActive] = @fldProductActive ORDER BY [fldProductDescription]".
            If strOrderBy <> String.Empty Then
                If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            End If

            ' Create Instance of DataAdapter
            Using cmdSELECT As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSELECT.CommandTimeout = 15
                ' The parameters are added once the text is final. The ORDER BY text takes no
                ' parameters, so aspParams feeds only the WHERE placeholders.
                cmdSELECT.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSELECT)
                    Dim dtData As New clsIxrorioDtPRODUCT
                    ' No matching rows leaves the returned table empty.
                    daAdapter.Fill(dtData)

                    Return dtData
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped with the same prefix and inner exception as the other methods.
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: " & _
                "Error retrieving data from table ""PRODUCT"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Select records from the database; compare strings using "LIKE".
    ''' </summary>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction. If the command is not within a transaction, pass Nothing.
    ''' </param>
    ''' <param name="aspParams">
    ''' List of parameters for search criteria. 
    ''' If no parameters are given, the result is the entire table.
    ''' If multiple parameters are given, they are combined with AND.
    ''' String parameters are compared using LIKE; non-string parameters are compared with =.
    ''' </param>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
        As clsIxrorioDtPRODUCT

        ' Same flow as the ParamArray GetDataTable; only the choice of comparison operator
        ' differs.
        Try
            ' Define Select Statement
            ' Use parameters for values
            Dim strSQL As String
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

            Dim aList As New List(Of String)
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        p.ParameterName)
                End If
                ' The operator is chosen from the runtime type of Value, not from the parameter's
                ' SqlDbType. Only a Value that is actually a String gets LIKE; numbers, booleans,
                ' DBNull and Nothing fall through to =. A string-typed parameter whose Value is
                ' Nothing is therefore compared with =.
                If TypeOf p.Value Is String Then
                    ' The Value is used as the pattern exactly as given, with no wildcards added.
                    ' With "@fldProductDescription" and Value "%RUMP%", descriptions containing
                    ' RUMP match, while Value "RUMP" matches only that whole text. The characters
                    ' %, _ and [ inside a value act as LIKE pattern characters.
                    aList.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    ' Non-string values keep exact matching, e.g. "[fldProductTypeID] =
                    ' @fldProductTypeID".
                    aList.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " + Join(aList.ToArray, " AND ")
            End If

            ' Create Instance of DataAdapter
            Using cmdSELECT As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSELECT.CommandTimeout = 15
                ' The same parameter objects supply the values behind both the LIKE and the =
                ' placeholders.
                cmdSELECT.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSELECT)
                    Dim dtData As New clsIxrorioDtPRODUCT
                    daAdapter.Fill(dtData)

                    Return dtData
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped with the shared GetDataTable prefix like every other method here.
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: " & _
                "Error retrieving data from table ""PRODUCT"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Select records from the database; compare strings using "LIKE".
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' Fields to sort by. Pass String.Empty for no sorting.
    ''' </param>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction. If the command is not within a transaction, pass Nothing.
    ''' </param>
    ''' <param name="aspParams">
    ''' List for search criteria. 
    ''' If no parameters are given, the result is the entire table.
    ''' If multiple parameters are given, they are combined with AND.
    ''' String parameters are compared using LIKE; non-string parameters are compared with =.
    ''' </param>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
        As clsIxrorioDtPRODUCT

        ' Combines GetDataTableLike's filter with GetDataTableSort's ordering step.
        Try
            ' Define Select Statement
            ' Use parameters for values
            Dim strSQL As String
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

            Dim aList As New List(Of String)
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        p.ParameterName)
                End If
                ' Same choice as GetDataTableLike: a String Value gets LIKE and anything else gets
                ' =.
                If TypeOf p.Value Is String Then
                    aList.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    aList.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " + Join(aList.ToArray, " AND ")
            End If
            ' The sort is appended after the mixed LIKE and = filter. As in GetDataTableSort,
            ' Nothing or "" leaves the order unspecified.
            If strOrderBy <> String.Empty Then
                If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            End If

            ' Create Instance of DataAdapter
            Using cmdSELECT As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSELECT.CommandTimeout = 15
                ' The parameters fill only the WHERE placeholders; the ORDER BY text is literal.
                cmdSELECT.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSELECT)
                    Dim dtData As New clsIxrorioDtPRODUCT
                    daAdapter.Fill(dtData)

                    Return dtData
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped with the same prefix, keeping the original as InnerException.
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: " & _
                "Error retrieving data from table ""PRODUCT"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the PRODUCT rows whose fldProductCode equals strfldProductCode, under the same
    ''' timeout and error wrapping as the other methods. Because the third argument is a String, a
    ''' call such as GetDataTable(cn, tr, "1001") binds here rather than to the SqlParameter
    ''' ParamArray overload. No match gives an empty table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String) _
        As clsIxrorioDtPRODUCT

        Try
            ' Define Select Statement
            ' Use parameters for values
            Dim strSQL As String
            ' The product code is never concatenated into the text; only the fixed placeholder
            ' @fldProductCode appears, and it is bound below.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]" & _
                " WHERE [fldProductCode] = @fldProductCode"

            ' Create Instance of DataAdapter
            Using cmdSELECT As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 15-second limit as the other methods.
                cmdSELECT.CommandTimeout = 15

                ' AddWithValue infers the SQL type from the .NET String and sends it as NVarChar.
                ' The name must match the placeholder in the WHERE text exactly.
                cmdSELECT.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using daAdapter As New SqlDataAdapter(cmdSELECT)
                    Dim dtData As New clsIxrorioDtPRODUCT
                    daAdapter.Fill(dtData)

                    Return dtData
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: " & _
                "Error retrieving data from table ""PRODUCT"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same product-code lookup as the GetDataTable overload above, with strOrderBy appended
    ''' verbatim after the WHERE when it is neither Nothing nor empty. The ordering only has an
    ''' effect when more than one row shares the code.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String) _
        As clsIxrorioDtPRODUCT

        Try
            ' Define Select Statement
            ' Use parameters for values
            Dim strSQL As String
            ' For strOrderBy "[fldProductDescription]" the text ends in " WHERE [fldProductCode] =
            ' @fldProductCode ORDER BY [fldProductDescription]".
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]" & _
                " WHERE [fldProductCode] = @fldProductCode" & _
                If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create Instance of DataAdapter
            Using cmdSELECT As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSELECT.CommandTimeout = 15

                ' Bound once the text is built; the sort text carries no parameters.
                cmdSELECT.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using daAdapter As New SqlDataAdapter(cmdSELECT)
                    Dim dtData As New clsIxrorioDtPRODUCT
                    daAdapter.Fill(dtData)

                    Return dtData
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped with the same prefix as every other method here.
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: " & _
                "Error retrieving data from table ""PRODUCT"": " & _
                ex.Message, ex)
        End Try
    End Function

#End Region ' GetDataTable

#End Region ' Select

#End Region ' Class Methods

End Class ' clsIxrorioDbPRODUCT
