' Reads rows of the PRODUCT table over a SqlConnection that the caller has already opened and
' keeps, returning them in the typed table clsIxrorioDtPRODUCT or as one clsIxrorioDrPRODUCT row.
' Each method builds a fixed SELECT over one column list and may append a WHERE clause built from
' the names of the SqlParameter objects passed in, or an ORDER BY list first passed to
' CheckOrderBy. It then runs the query through a SqlDataAdapter with a 15-second timeout. Row
' methods return the first row of a temporary table, and table methods hand the filled table to
' the caller. Calls share no state, and failures other than a thread abort surface as
' ApplicationException.
Option Strict On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

#Region "Select Methods"

    ''' <summary>
    ''' Overload to retrieve the first row of the table.
    ''' </summary>
    ''' <param name="scConnection">Already open connection to database.</param>
    ''' <returns>clsIxrorioDrPRODUCT if success, otherwise nothing.</returns>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsIxrorioDrPRODUCT
        ' Starts as Nothing, so an empty PRODUCT table gives back Nothing rather than an error,
        ' and callers must test the result before using it.
        Dim drTemp As clsIxrorioDrPRODUCT = Nothing

        ' Everything that can fail sits inside this Try, including the command setup, so the
        ' caller only ever sees the wrapped exception type below or a thread abort.
        Try
            ' The same column list is repeated in the other select methods here, so adding or
            ' removing a column means changing each of them. Fill matches result columns to the
            ' typed table's columns by name. A new column therefore needs a matching column in
            ' clsIxrorioDtPRODUCT to arrive typed; otherwise the adapter's default schema handling
            ' adds it as an extra, untyped column.
            Dim strSQL As String = _
               "SELECT " & _
                "[fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
               "[fldProductDescription], [fldProductFixWeight], " & _
               "[fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
               "[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], " & _
               "[fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], " & _
               "[fldProductActive], [fldProductEnterPieces], " & _
               "[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], " & _
               "[fldProductTax], [fldProductWeightBase], " & _
               "[fldSpecieCode], [fldProductPackage], " & _
               "[fldProductGrade], [fldProductAccountingCode], " & _
               "[fldProductMinLevel], [fldProductValue], [fldProductLevel], " & _
               "[fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " & _
               "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
               "[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], " & _
               "[fldProductMinLevel2], [fldProductCounter], " & _
               "[fldProductShelfSize], [fldProductPicked], [fldProductLocationID], " & _
               "[fldProductCustCode], [fldProductNonInventory], " & _
               "[fldProductPackets], [fldProductPacked], " & _
               "[fldProductNutritionAllergens], [fldProductNutritionIngredients], " & _
               "[fldProductNutritionPotassium], [fldProductNutritionSodium], " & _
               "[fldProductNutritionSugars], [fldProductNutritionCarbTotal], " & _
               "[fldProductNutritionFat], [fldProductNutritionProtein], " & _
               "[fldProductNutritionEnergy], [fldProductNutritionSize], " & _
               "[fldProductNutritionServes], [fldProductCategoryID], " & _
               "[fldProductNutritionFatTotal], [fldProductPackedWeight], " & _
               "[fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], " & _
               "[fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], " & _
               "[fldPriceRetailPrice6], [fldProductRetailReadyDescription], " & _
               "[fldProductRetailReadyPackage], [fldProductPickedTarget], " & _
               "[fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], " & _
               "[fldProductPiecesDependent], [fldPriceRetailPrice7], " & _
               "[fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], " & _
               "[fldProductHideReplenishment], [fldProductWarningDays], " & _
               "[fldProductFrozen], [fldProductExport], " & _
               "[fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] " & _
            "FROM [PRODUCT]"

            ' Pass in the paramters
            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                ' Fifteen seconds is half the SqlCommand default of 30. A query that runs longer
                ' raises a SqlException, which reaches the caller wrapped by the Catch below.
                ' Because this overload reads the whole table, a large table is the likeliest way
                ' to reach the limit.
                cmdTemp.CommandTimeout = 15

                ' And fill the table
                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Only one row is kept, so the table lives in a Using and is disposed on the
                    ' way out; the returned row still refers back to it through its Table
                    ' property.
                    Using dtTemp As New clsIxrorioDtPRODUCT
                        ' The connection is expected to be open. If it were closed, Fill would
                        ' open it for this call and close it again afterwards, leaving it as it
                        ' was found.
                        daTemp.Fill(dtTemp)

                        ' There is no ORDER BY, so SQL Server returns rows in no guaranteed order,
                        ' and "first" is whichever row the server sends first. The whole table is
                        ' still read into memory to take that one row. The cast needs
                        ' clsIxrorioDtPRODUCT to create clsIxrorioDrPRODUCT rows; otherwise
                        ' InvalidCastException is raised and wrapped below.
                        If dtTemp.Rows.Count > 0 Then drTemp = CType(dtTemp.Rows(0), clsIxrorioDrPRODUCT)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so code that watches for
            ' it still sees its own exception type.
            Throw
        Catch ex As Exception
            ' Any other failure becomes an ApplicationException, including SQL errors, timeouts
            ' and a failed cast. Its message names the method and the table, and its
            ' InnerException keeps the original exception for diagnosis.
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataRow: Error retrieving data from table ""PRODUCT"": " & _
               ex.Message, ex)
        End Try

        ' Nothing when the table was empty, otherwise the first row that was filled.
        Return drTemp
    End Function  ' GetDataRow()


    ''' <summary>
    ''' Overload to retrieve a row based on the Parameter list passed in.
    ''' </summary>
    ''' <param name="scConnection">Already open connection to database.</param>
    ''' <param name="aspParams">Parameter list for WHERE clause.</param>
    ''' <returns>clsIxrorioDrPRODUCT if success, otherwise nothing.</returns>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDrPRODUCT
        ' Stays Nothing when no row satisfies the WHERE clause, so "not found" is a Nothing result
        ' and not an exception.
        Dim drTemp As clsIxrorioDrPRODUCT = Nothing

        Try
            Dim strSQL As String
            Dim pParam As SqlParameter
            ' Collects one "[column] = @name" condition per parameter; these are joined after the
            ' loop to form the WHERE clause.
            Dim liParams As New List(Of String)

            ' Same fixed column list as the first overload; the WHERE clause is appended to this
            ' string below.
            strSQL = _
               "SELECT " & _
                   "[fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
                  "[fldProductDescription], [fldProductFixWeight], " & _
                  "[fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
                  "[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], " & _
                  "[fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], " & _
                  "[fldProductActive], [fldProductEnterPieces], " & _
                  "[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], " & _
                  "[fldProductTax], [fldProductWeightBase], " & _
                  "[fldSpecieCode], [fldProductPackage], " & _
                  "[fldProductGrade], [fldProductAccountingCode], " & _
                  "[fldProductMinLevel], [fldProductValue], [fldProductLevel], " & _
                  "[fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " & _
                  "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
                  "[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], " & _
                  "[fldProductMinLevel2], [fldProductCounter], " & _
                  "[fldProductShelfSize], [fldProductPicked], [fldProductLocationID], " & _
                  "[fldProductCustCode], [fldProductNonInventory], " & _
                  "[fldProductPackets], [fldProductPacked], " & _
                  "[fldProductNutritionAllergens], [fldProductNutritionIngredients], " & _
                  "[fldProductNutritionPotassium], [fldProductNutritionSodium], " & _
                  "[fldProductNutritionSugars], [fldProductNutritionCarbTotal], " & _
                  "[fldProductNutritionFat], [fldProductNutritionProtein], " & _
                  "[fldProductNutritionEnergy], [fldProductNutritionSize], " & _
                  "[fldProductNutritionServes], [fldProductCategoryID], " & _
                  "[fldProductNutritionFatTotal], [fldProductPackedWeight], " & _
                  "[fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], " & _
                  "[fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], " & _
                  "[fldPriceRetailPrice6], [fldProductRetailReadyDescription], " & _
                  "[fldProductRetailReadyPackage], [fldProductPickedTarget], " & _
                  "[fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], " & _
                  "[fldProductPiecesDependent], [fldPriceRetailPrice7], " & _
                  "[fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], " & _
                  "[fldProductHideReplenishment], [fldProductWarningDays], " & _
                  "[fldProductFrozen], [fldProductExport], " & _
                  "[fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] " & _
               "FROM [PRODUCT]"

            ' Add the WHERE clause.
            For Each pParam In aspParams
                ' Every parameter that is passed in should match a column in the table.
                If Not pParam.ParameterName.StartsWith("@") Then
                    ' Raised inside the Try, so the caller receives it wrapped in the outer
                    ' ApplicationException, and nothing is sent to the server. The '@' is needed
                    ' because the same name serves both as the column name, once stripped, and as
                    ' the placeholder.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                       pParam.ParameterName)
                End If

                ' Derives the column from the parameter's own name: "@fldSpecieCode" trims to
                ' "fldSpecieCode" and becomes "[fldSpecieCode] = @fldSpecieCode". Trim strips '@'
                ' from both ends of the name. A name that is not exactly a PRODUCT column makes
                ' SQL Server report an invalid column name, and that error arrives wrapped.
                liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                   pParam.ParameterName)
            Next

            ' With no parameters the list stays empty and no WHERE is added, so the call returns
            ' the first row of the whole table, like the first overload.
            If liParams.Count > 0 Then
                ' Conditions are only ever combined with AND. For example, @fldProductActive and
                ' @fldSpecieCode give " WHERE [fldProductActive] = @fldProductActive AND
                ' [fldSpecieCode] = @fldSpecieCode". A parameter whose value is DBNull yields a
                ' comparison with NULL, which matches no row under SQL Server's default null
                ' handling.
                strSQL &= " WHERE " & Join(liParams.ToArray, " AND ")
            End If

            ' Pass in the paramters
            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached to this command and supply the
                ' values for the placeholders built above. A SqlParameter can belong to only one
                ' parameter collection at a time, so pass new objects on each call rather than
                ' reusing ones already added to another command.
                cmdTemp.Parameters.AddRange(aspParams)

                ' And fill the table
                Using daTemp As New SqlDataAdapter(cmdTemp)
                    Using dtTemp As New clsIxrorioDtPRODUCT
                        daTemp.Fill(dtTemp)

                        ' Several matches still yield a single row, with the same ordering caveat
                        ' as the first overload.
                        If dtTemp.Rows.Count > 0 Then drTemp = CType(dtTemp.Rows(0), clsIxrorioDrPRODUCT)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, as in the other methods.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataRow: Error retrieving data from table ""PRODUCT"": " & _
               ex.Message, ex)
        End Try

        ' Nothing when no row matched.
        Return drTemp
    End Function  ' GetDataRow()


    ''' <summary>
    ''' Retrieves a row based on the Parameter list passed in, comparing string values with LIKE.
    ''' </summary>
    ''' <param name="scConnection">Already open connection to database.</param>
    ''' <param name="aspParams">Parameter list for WHERE clause.</param>
    ''' <returns>clsIxrorioDrPRODUCT if success, otherwise nothing.</returns>
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDrPRODUCT
        ' Stays Nothing when no row satisfies the conditions.
        Dim drTemp As clsIxrorioDrPRODUCT = Nothing

        Try
            Dim strSQL As String
            Dim pParam As SqlParameter
            ' Holds one condition per parameter, using LIKE or "=" depending on the value's
            ' runtime type.
            Dim liParams As New List(Of String)

            ' Same fixed column list; only the operators in the WHERE clause differ from
            ' GetDataRow.
            strSQL = _
               "SELECT " & _
                   "[fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
                  "[fldProductDescription], [fldProductFixWeight], " & _
                  "[fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
                  "[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], " & _
                  "[fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], " & _
                  "[fldProductActive], [fldProductEnterPieces], " & _
                  "[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], " & _
                  "[fldProductTax], [fldProductWeightBase], " & _
                  "[fldSpecieCode], [fldProductPackage], " & _
                  "[fldProductGrade], [fldProductAccountingCode], " & _
                  "[fldProductMinLevel], [fldProductValue], [fldProductLevel], " & _
                  "[fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " & _
                  "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
                  "[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], " & _
                  "[fldProductMinLevel2], [fldProductCounter], " & _
                  "[fldProductShelfSize], [fldProductPicked], [fldProductLocationID], " & _
                  "[fldProductCustCode], [fldProductNonInventory], " & _
                  "[fldProductPackets], [fldProductPacked], " & _
                  "[fldProductNutritionAllergens], [fldProductNutritionIngredients], " & _
                  "[fldProductNutritionPotassium], [fldProductNutritionSodium], " & _
                  "[fldProductNutritionSugars], [fldProductNutritionCarbTotal], " & _
                  "[fldProductNutritionFat], [fldProductNutritionProtein], " & _
                  "[fldProductNutritionEnergy], [fldProductNutritionSize], " & _
                  "[fldProductNutritionServes], [fldProductCategoryID], " & _
                  "[fldProductNutritionFatTotal], [fldProductPackedWeight], " & _
                  "[fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], " & _
                  "[fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], " & _
                  "[fldPriceRetailPrice6], [fldProductRetailReadyDescription], " & _
                  "[fldProductRetailReadyPackage], [fldProductPickedTarget], " & _
                  "[fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], " & _
                  "[fldProductPiecesDependent], [fldPriceRetailPrice7], " & _
                  "[fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], " & _
                  "[fldProductHideReplenishment], [fldProductWarningDays], " & _
                  "[fldProductFrozen], [fldProductExport], " & _
                  "[fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] " & _
               "FROM [PRODUCT]"

            ' Add the WHERE clause.
            For Each pParam In aspParams
                ' Every parameter that is passed in should match a column in the table.
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                       pParam.ParameterName)
                End If

                ' The operator is chosen from the runtime type of the value, not from the
                ' parameter's SqlDbType. A String value gets LIKE, and anything else gets "=",
                ' including Nothing and DBNull. For example, @fldProductDescription with the value
                ' "Beef%" matches descriptions starting with "Beef", while @fldProductActive with
                ' the value True stays an equality test.
                If TypeOf pParam.Value Is String Then
                    ' Any wildcards must be in the value itself. A string without % or _ acts much
                    ' like equality, and a literal % or _ in the value is treated as a wildcard.
                    liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                       pParam.ParameterName)
                Else
                    liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                       pParam.ParameterName)
                End If
            Next

            If liParams.Count > 0 Then
                ' Mixed conditions are joined with AND, for example "[fldSpecieCode] LIKE
                ' @fldSpecieCode AND [fldProductActive] = @fldProductActive". With no parameters
                ' no WHERE is added, and the first row of the whole table comes back.
                strSQL &= " WHERE " & Join(liParams.ToArray, " AND ")
            End If

            ' Pass in the paramters
            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                ' The pattern text travels as a parameter value and is never placed into the SQL
                ' string; only the names shaped the WHERE clause.
                cmdTemp.Parameters.AddRange(aspParams)

                ' And fill the table
                Using daTemp As New SqlDataAdapter(cmdTemp)
                    Using dtTemp As New clsIxrorioDtPRODUCT
                        daTemp.Fill(dtTemp)

                        ' LIKE conditions often match many rows, but only the first one read is
                        ' returned.
                        If dtTemp.Rows.Count > 0 Then drTemp = CType(dtTemp.Rows(0), clsIxrorioDrPRODUCT)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataRow: Error retrieving data from table ""PRODUCT"": " & _
               ex.Message, ex)
        End Try

        Return drTemp
    End Function  ' GetDataRowLike()


    ''' <summary>
    ''' Overload to retrieve a row based on the Primary Key Value.
    ''' </summary>
    ''' <param name="scConnection">Already open connection to database.</param>
    ''' <param name="strfldProductCode">fldProductCode parameter</param>
    ''' <returns>clsIxrorioDrPRODUCT if success, otherwise nothing.</returns>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
   ByVal strfldProductCode As String) As clsIxrorioDrPRODUCT
        ' A single String argument selects this overload rather than the ParamArray one. The
        ' result stays Nothing when no product has the given code.
        Dim drTemp As clsIxrorioDrPRODUCT = Nothing

        Try
            ' The only condition is on fldProductCode, which the summary above calls the primary
            ' key, so at most one row is expected.
            Dim strSQL As String = _
               "SELECT " & _
                "[fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
               "[fldProductDescription], [fldProductFixWeight], " & _
               "[fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
               "[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], " & _
               "[fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], " & _
               "[fldProductActive], [fldProductEnterPieces], " & _
               "[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], " & _
               "[fldProductTax], [fldProductWeightBase], " & _
               "[fldSpecieCode], [fldProductPackage], " & _
               "[fldProductGrade], [fldProductAccountingCode], " & _
               "[fldProductMinLevel], [fldProductValue], [fldProductLevel], " & _
               "[fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " & _
               "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
               "[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], " & _
               "[fldProductMinLevel2], [fldProductCounter], " & _
               "[fldProductShelfSize], [fldProductPicked], [fldProductLocationID], " & _
               "[fldProductCustCode], [fldProductNonInventory], " & _
               "[fldProductPackets], [fldProductPacked], " & _
               "[fldProductNutritionAllergens], [fldProductNutritionIngredients], " & _
               "[fldProductNutritionPotassium], [fldProductNutritionSodium], " & _
               "[fldProductNutritionSugars], [fldProductNutritionCarbTotal], " & _
               "[fldProductNutritionFat], [fldProductNutritionProtein], " & _
               "[fldProductNutritionEnergy], [fldProductNutritionSize], " & _
               "[fldProductNutritionServes], [fldProductCategoryID], " & _
               "[fldProductNutritionFatTotal], [fldProductPackedWeight], " & _
               "[fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], " & _
               "[fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], " & _
               "[fldPriceRetailPrice6], [fldProductRetailReadyDescription], " & _
               "[fldProductRetailReadyPackage], [fldProductPickedTarget], " & _
               "[fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], " & _
               "[fldProductPiecesDependent], [fldPriceRetailPrice7], " & _
               "[fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], " & _
               "[fldProductHideReplenishment], [fldProductWarningDays], " & _
               "[fldProductFrozen], [fldProductExport], " & _
               "[fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] " & _
            "FROM [PRODUCT] WHERE [fldProductCode] = @fldProductCode"

            ' Pass in the paramters
            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                ' AddWithValue infers the parameter type from the String and sends it as NVarChar.
                ' A Nothing code leaves the parameter without a value. SQL Server then rejects the
                ' query for a missing parameter, and that error arrives wrapped.
                cmdTemp.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                ' And fill the table
                Using daTemp As New SqlDataAdapter(cmdTemp)
                    Using dtTemp As New clsIxrorioDtPRODUCT
                        daTemp.Fill(dtTemp)

                        ' Zero rows leave drTemp as Nothing.
                        If dtTemp.Rows.Count > 0 Then drTemp = CType(dtTemp.Rows(0), clsIxrorioDrPRODUCT)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataRow: Error retrieving data from table ""PRODUCT"": " & _
               ex.Message, ex)
        End Try

        Return drTemp
    End Function  ' GetDataRow()


    ''' <summary>
    ''' Overload to retrieve the whole data table.
    ''' </summary>
    ''' <param name="scConnection">Already open connection to database.</param>
    ''' <returns>clsIxrorioDtPRODUCT if success, otherwise nothing.</returns>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsIxrorioDtPRODUCT
        ' Declared without a value. Every path either assigns it inside the Using blocks or leaves
        ' through a Throw, so the Return never sees it unset.
        Dim dtTemp As clsIxrorioDtPRODUCT

        Try
            Dim strSQL As String = _
               "SELECT " & _
                   "[fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
                  "[fldProductDescription], [fldProductFixWeight], " & _
                  "[fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
                  "[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], " & _
                  "[fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], " & _
                  "[fldProductActive], [fldProductEnterPieces], " & _
                  "[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], " & _
                  "[fldProductTax], [fldProductWeightBase], " & _
                  "[fldSpecieCode], [fldProductPackage], " & _
                  "[fldProductGrade], [fldProductAccountingCode], " & _
                  "[fldProductMinLevel], [fldProductValue], [fldProductLevel], " & _
                  "[fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " & _
                  "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
                  "[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], " & _
                  "[fldProductMinLevel2], [fldProductCounter], " & _
                  "[fldProductShelfSize], [fldProductPicked], [fldProductLocationID], " & _
                  "[fldProductCustCode], [fldProductNonInventory], " & _
                  "[fldProductPackets], [fldProductPacked], " & _
                  "[fldProductNutritionAllergens], [fldProductNutritionIngredients], " & _
                  "[fldProductNutritionPotassium], [fldProductNutritionSodium], " & _
                  "[fldProductNutritionSugars], [fldProductNutritionCarbTotal], " & _
                  "[fldProductNutritionFat], [fldProductNutritionProtein], " & _
                  "[fldProductNutritionEnergy], [fldProductNutritionSize], " & _
                  "[fldProductNutritionServes], [fldProductCategoryID], " & _
                  "[fldProductNutritionFatTotal], [fldProductPackedWeight], " & _
                  "[fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], " & _
                  "[fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], " & _
                  "[fldPriceRetailPrice6], [fldProductRetailReadyDescription], " & _
                  "[fldProductRetailReadyPackage], [fldProductPickedTarget], " & _
                  "[fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], " & _
                  "[fldProductPiecesDependent], [fldPriceRetailPrice7], " & _
                  "[fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], " & _
                  "[fldProductHideReplenishment], [fldProductWarningDays], " & _
                  "[fldProductFrozen], [fldProductExport], " & _
                  "[fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] " & _
               "FROM [PRODUCT]"

            ' Pass in the paramters
            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                ' Same 15-second limit; this query reads every row, so its run time grows with the
                ' table.
                cmdTemp.CommandTimeout = 15

                ' And fill the table
                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Not placed in a Using, because the filled table is handed back and the
                    ' caller then owns it and disposes of it.
                    dtTemp = New clsIxrorioDtPRODUCT
                    ' The whole PRODUCT table is read. An empty table is returned as an empty
                    ' clsIxrorioDtPRODUCT, not as Nothing, so callers check Rows.Count.
                    daTemp.Fill(dtTemp)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Same wrapping as the row methods; the original exception stays available as
            ' InnerException.
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: Error retrieving data from table ""PRODUCT"": " & _
               ex.Message, ex)
        End Try

        ' A filled table, possibly with zero rows; failures have already left through the Throw
        ' above.
        Return dtTemp
    End Function  ' GetDataTable()


    ''' <summary>
    ''' Retrieves the whole data table sorted by the ORDER BY list passed in.
    ''' </summary>
    ''' <param name="strOrderBy">Column list for the ORDER BY clause.</param>
    ''' <param name="scConnection">Already open connection to database.</param>
    ''' <returns>clsIxrorioDtPRODUCT if success, otherwise nothing.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
       ByVal scConnection As SqlConnection) As clsIxrorioDtPRODUCT
        ' Assigned only after the check and inside the Using blocks; every failure leaves through
        ' a Throw before the Return.
        Dim dtTemp As clsIxrorioDtPRODUCT

        ' An ORDER BY list cannot be passed as a SqlParameter, so it is inserted as text.
        ' CheckOrderBy runs on it first, inside this Try, so anything it raises is wrapped like a
        ' query error and no query is sent. Blank or Nothing input skips the check, because then
        ' no ORDER BY is added.
        Try
            ' Only column names, brackets, commas and sort keywords are allowed.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then CheckOrderBy(strOrderBy)

            ' A blank strOrderBy leaves the query identical to GetDataTable(scConnection).
            ' Otherwise the text follows ORDER BY verbatim: "[fldProductDescription] DESC,
            ' [fldProductCode]" sorts by description descending, then by code. Unlike the other
            ' methods, this one takes the connection as its second argument.
            Dim strSQL As String = _
               "SELECT " & _
                   "[fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
                  "[fldProductDescription], [fldProductFixWeight], " & _
                  "[fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
                  "[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], " & _
                  "[fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], " & _
                  "[fldProductActive], [fldProductEnterPieces], " & _
                  "[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], " & _
                  "[fldProductTax], [fldProductWeightBase], " & _
                  "[fldSpecieCode], [fldProductPackage], " & _
                  "[fldProductGrade], [fldProductAccountingCode], " & _
                  "[fldProductMinLevel], [fldProductValue], [fldProductLevel], " & _
                  "[fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " & _
                  "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
                  "[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], " & _
                  "[fldProductMinLevel2], [fldProductCounter], " & _
                  "[fldProductShelfSize], [fldProductPicked], [fldProductLocationID], " & _
                  "[fldProductCustCode], [fldProductNonInventory], " & _
                  "[fldProductPackets], [fldProductPacked], " & _
                  "[fldProductNutritionAllergens], [fldProductNutritionIngredients], " & _
                  "[fldProductNutritionPotassium], [fldProductNutritionSodium], " & _
                  "[fldProductNutritionSugars], [fldProductNutritionCarbTotal], " & _
                  "[fldProductNutritionFat], [fldProductNutritionProtein], " & _
                  "[fldProductNutritionEnergy], [fldProductNutritionSize], " & _
                  "[fldProductNutritionServes], [fldProductCategoryID], " & _
                  "[fldProductNutritionFatTotal], [fldProductPackedWeight], " & _
                  "[fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], " & _
                  "[fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], " & _
                  "[fldPriceRetailPrice6], [fldProductRetailReadyDescription], " & _
                  "[fldProductRetailReadyPackage], [fldProductPickedTarget], " & _
                  "[fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], " & _
                  "[fldProductPiecesDependent], [fldPriceRetailPrice7], " & _
                  "[fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], " & _
                  "[fldProductHideReplenishment], [fldProductWarningDays], " & _
                  "[fldProductFrozen], [fldProductExport], " & _
                  "[fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] " & _
               "FROM [PRODUCT]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Pass in the paramters
            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                ' Same 15-second limit; sorting the whole table on the server counts toward it.
                cmdTemp.CommandTimeout = 15

                ' And fill the table
                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Owned by the caller once returned. Rows keep the server's sort order because
                    ' Fill appends them in the order they are read.
                    dtTemp = New clsIxrorioDtPRODUCT
                    daTemp.Fill(dtTemp)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: Error retrieving data from table ""PRODUCT"": " & _
               ex.Message, ex)
        End Try

        ' Only reached after a successful Fill.
        Return dtTemp
    End Function  ' GetDataTableSort()


    ''' <summary>
    ''' Overload to retrieve a data table based on the the Parameter list passed in.
    ''' </summary>
    ''' <param name="scConnection">Already open connection to database.</param>
    ''' <param name="aspParams">Parameter list for WHERE clause.</param>
    ''' <returns>clsIxrorioDtPRODUCT if success, otherwise nothing.</returns>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDtPRODUCT
        ' Set inside the Using blocks; failures leave through the Throw, so it has a value
        ' whenever the Return runs.
        Dim dtTemp As clsIxrorioDtPRODUCT

        Try
            Dim strSQL As String
            Dim pParam As SqlParameter
            Dim liParams As New List(Of String)

            ' Same column list as the other methods; a WHERE clause may be appended below.
            strSQL = _
               "SELECT " & _
                   "[fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], " & _
                  "[fldProductDescription], [fldProductFixWeight], " & _
                  "[fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], " & _
                  "[fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], " & _
                  "[fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], " & _
                  "[fldProductActive], [fldProductEnterPieces], " & _
                  "[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], " & _
                  "[fldProductTax], [fldProductWeightBase], " & _
                  "[fldSpecieCode], [fldProductPackage], " & _
                  "[fldProductGrade], [fldProductAccountingCode], " & _
                  "[fldProductMinLevel], [fldProductValue], [fldProductLevel], " & _
                  "[fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], " & _
                  "[fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], " & _
                  "[fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], " & _
                  "[fldProductMinLevel2], [fldProductCounter], " & _
                  "[fldProductShelfSize], [fldProductPicked], [fldProductLocationID], " & _
                  "[fldProductCustCode], [fldProductNonInventory], " & _
                  "[fldProductPackets], [fldProductPacked], " & _
                  "[fldProductNutritionAllergens], [fldProductNutritionIngredients], " & _
                  "[fldProductNutritionPotassium], [fldProductNutritionSodium], " & _
                  "[fldProductNutritionSugars], [fldProductNutritionCarbTotal], " & _
                  "[fldProductNutritionFat], [fldProductNutritionProtein], " & _
                  "[fldProductNutritionEnergy], [fldProductNutritionSize], " & _
                  "[fldProductNutritionServes], [fldProductCategoryID], " & _
                  "[fldProductNutritionFatTotal], [fldProductPackedWeight], " & _
                  "[fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], " & _
                  "[fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], " & _
                  "[fldPriceRetailPrice6], [fldProductRetailReadyDescription], " & _
                  "[fldProductRetailReadyPackage], [fldProductPickedTarget], " & _
                  "[fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], " & _
                  "[fldProductPiecesDependent], [fldPriceRetailPrice7], " & _
                  "[fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], " & _
                  "[fldProductHideReplenishment], [fldProductWarningDays], " & _
                  "[fldProductFrozen], [fldProductExport], " & _
                  "[fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] " & _
               "FROM [PRODUCT]"

            ' Add the WHERE clause.
            For Each pParam In aspParams
                ' Every parameter that is passed in should match a column in the table.
                If Not pParam.ParameterName.StartsWith("@") Then
                    ' Checked before any SQL runs; the outer Catch wraps this exception like any
                    ' other failure.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                       pParam.ParameterName)
                End If

                ' Same derivation as in GetDataRow: "@fldProductCategoryID" produces
                ' "[fldProductCategoryID] = @fldProductCategoryID". Only exact equality is built
                ' here; pattern matching exists only in GetDataRowLike, which returns a single
                ' row.
                liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                   pParam.ParameterName)
            Next

            If liParams.Count > 0 Then
                ' No parameters means no WHERE and the whole table, the same result as
                ' GetDataTable(scConnection). Each further parameter narrows the result through
                ' AND.
                strSQL &= " WHERE " & Join(liParams.ToArray, " AND ")
            End If

            ' Pass in the paramters
            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                ' Values reach the server only through these parameters. Their names have already
                ' shaped the WHERE clause, so each name must both start with '@' and, once
                ' stripped, equal a PRODUCT column.
                cmdTemp.Parameters.AddRange(aspParams)

                ' And fill the table
                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Returned to the caller, so it is not disposed here. When nothing matches,
                    ' the result is an empty table rather than Nothing.
                    dtTemp = New clsIxrorioDtPRODUCT
                    daTemp.Fill(dtTemp)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: Error retrieving data from table ""PRODUCT"": " & _
               ex.Message, ex)
        End Try

        ' The filled table, holding every matching row in the order the server sent them.
        Return dtTemp
    End Function  ' GetDataTable()

#End Region
End Class  ' clsIxrorioDbPRODUCT
