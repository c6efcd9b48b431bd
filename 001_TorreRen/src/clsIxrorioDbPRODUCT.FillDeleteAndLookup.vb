' Reads, deletes and looks up rows of the PRODUCT table through ADO.NET, as part of the partial
' class clsIxrorioDbPRODUCT. The Fill variants build a SELECT of every column, add a WHERE clause
' made from the names of the SqlParameter objects passed in, and load the result into the DataSet
' table named PRODUCT. The Delete overloads build the same kind of WHERE clause for a DELETE. The
' Param and LikeParam functions produce parameters whose names, minus the "@", are column names,
' and the clause builders depend on that. The Lookup functions filter an in-memory typed table
' instead of the database, turning the same parameters into a DataTable.Select expression, and
' every method wraps failures other than a thread abort in an ApplicationException that keeps the
' original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

#Region " Selection and Filtering Subs "

    ''' <summary>
    ''' Loads the PRODUCT rows that match every given parameter into dsDataSet, ordered by
    ''' strOrderBy. With no parameters the query has no WHERE clause and returns the whole table.
    ''' Filtering here is always equality, even for string values; FillLikeSort does pattern
    ''' matching.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try     ' Build the query.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"
            Dim nmrParams As New List(Of String) ' Constructs the list of parameters to include in the WHERE clause.
            For Each nmrParam In aspParams
                If Not nmrParam.ParameterName.StartsWith("@") Then  ' Ensure leading "@" in param names.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & nmrParam.ParameterName)
                End If
                ' The column name is the parameter name with its "@" removed, so the name must be
                ' an exact column of PRODUCT. For example, "@fldProductActive" yields
                ' "[fldProductActive] = @fldProductActive". Trim strips any "@" at either end, not
                ' only the first one.
                nmrParams.Add("[" & nmrParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & nmrParam.ParameterName)
            Next nmrParam
            If (nmrParams.Count > 0) Then
                ' Conditions are combined with AND only, so a row must satisfy all of them. Two
                ' parameters give "WHERE [a] = @a AND [b] = @b".
                strSQL &= " WHERE " & Join(nmrParams.ToArray(), " AND ")
            End If

            ' The sort text is appended as given, so it must already be a valid ORDER BY list,
            ' such as "[fldProductDescription] DESC". An empty value leaves the rows unsorted.
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            ' The command joins stTransaction, which must belong to scConnection when it is not
            ' Nothing. Passing the transaction lets the read see changes made earlier in that same
            ' transaction.
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds. A query running longer than 15 seconds raises a
                ' SqlException, which the catch below wraps.
                cmdToExecute.CommandTimeout = 15
                ' The caller's parameter objects themselves are added, so each name must appear
                ' once per call and must match a placeholder written into the WHERE clause above.
                ' A duplicated name fails when the command runs.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adoAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Fill opens a closed connection for the call and closes it again. It creates
                    ' the PRODUCT table in the DataSet if that table is absent and adds the rows
                    ' to it. When that table already has a primary key, rows with matching keys
                    ' are refreshed instead of added twice.
                    adoAdapter.Fill(dsDataSet, "PRODUCT")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not wrapped in an ApplicationException
            ' like other errors.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped once more, including the missing-"@"
            ' ApplicationException thrown inside this Try. Callers find the underlying cause in
            ' InnerException.
            Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Works like FillSort but without ordering and with LIKE for string values, so the caller
    ''' controls matching through the pattern in the value. A LikeParam function gives a contains
    ''' match. A value from a Param function is matched as written, except for any %, _ or [ it
    ''' holds.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try     ' Build the query.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"
            Dim nmrParams As New List(Of String) ' Constructs the list of parameters to include in the WHERE clause.
            For Each nmrParam In aspParams
                If Not nmrParam.ParameterName.StartsWith("@") Then  ' Ensure leading "@" in param names.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & nmrParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. A Nothing or
                ' DBNull value is not a String and falls to the = branch.
                If TypeOf nmrParam.Value Is String Then ' Use LIKE for string fields.
                    nmrParams.Add("[" & nmrParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & nmrParam.ParameterName)
                Else    ' Use = for all other field types.
                    nmrParams.Add("[" & nmrParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & nmrParam.ParameterName)
                End If
            Next nmrParam
            If (nmrParams.Count > 0) Then
                strSQL &= " WHERE " & Join(nmrParams.ToArray(), " AND ")
            End If

            ' Runs on the same path as FillSort. The row order is whatever the server returns,
            ' because no ORDER BY is added.
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adoAdapter As New SqlDataAdapter(cmdToExecute)
                    adoAdapter.Fill(dsDataSet, "PRODUCT")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Combines FillLike's LIKE-for-strings filtering with FillSort's ORDER BY text, so a contains
    ''' search can come back sorted.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try     ' Build the query.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"
            Dim nmrParams As New List(Of String) ' Constructs the list of parameters to include in the WHERE clause.
            For Each nmrParam In aspParams
                If Not nmrParam.ParameterName.StartsWith("@") Then  ' Ensure leading "@" in param names.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & nmrParam.ParameterName)
                End If
                If TypeOf nmrParam.Value Is String Then ' Use LIKE for string fields.
                    nmrParams.Add("[" & nmrParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & nmrParam.ParameterName)
                Else    ' Use = for all other field types.
                    nmrParams.Add("[" & nmrParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & nmrParam.ParameterName)
                End If
            Next nmrParam
            If (nmrParams.Count > 0) Then
                strSQL &= " WHERE " & Join(nmrParams.ToArray(), " AND ")
            End If

            ' The sort text is appended as given, so it must be a valid ORDER BY list. An
            ' empty value leaves the rows unsorted.
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adoAdapter As New SqlDataAdapter(cmdToExecute)
                    adoAdapter.Fill(dsDataSet, "PRODUCT")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " & ex.Message, ex)
        End Try

    End Sub


#End Region

#Region " CRUD Subs "

    ''' <summary>
    ''' Loads the PRODUCT row whose fldProductCode equals strfldProductCode, or adds nothing when no
    ''' row has that code. The code is bound as a parameter rather than placed into the SQL text.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String)

        Try     ' Build the query.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT] WHERE [fldProductCode] = @fldProductCode"
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the .NET String, which gives nvarchar.
                ' ParamfldProductCode below declares VarChar instead.
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using adoAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Repeated calls with different codes accumulate rows in the same PRODUCT
                    ' table of the DataSet, unless that table's key makes a repeated code refresh
                    ' the existing row.
                    adoAdapter.Fill(dsDataSet, "PRODUCT")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the row with the given code outside any transaction. ExecuteNonQuery needs
    ''' scConnection to be open already. If the connection has a pending transaction, this command
    ''' fails because it is not enlisted in it; use the overload that takes stTransaction in that
    ''' case. A code that matches no row deletes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String)

        Try     ' Build the query.
            Dim strSQL As String = "DELETE FROM [PRODUCT] WHERE [fldProductCode] = @fldProductCode"
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.Delete: Error deleting data from table ""PRODUCT"": " & ex.Message, ex)
        End Try

    End Sub

    ' Delete overload to delete set of records based on params and relationship AND.
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try     ' Build the query.
            ' With no parameters, no WHERE clause is added and the statement removes every row of
            ' PRODUCT. A call such as Delete(scConnection) resolves to this overload with an empty
            ' array.
            Dim strSQL As String = "DELETE FROM [PRODUCT]"
            Dim nmrParams As New List(Of String) ' Constructs the list of parameters to include in the WHERE clause.
            For Each nmrParam In aspParams
                If Not nmrParam.ParameterName.StartsWith("@") Then  ' Ensure leading "@" in param names.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & nmrParam.ParameterName)
                End If
                ' This is equality only: string values are compared exactly and never with LIKE. A
                ' value from a LikeParam function is therefore compared as the literal text it
                ' holds, brackets and % signs included.
                nmrParams.Add("[" & nmrParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & nmrParam.ParameterName)
            Next nmrParam
            If (nmrParams.Count > 0) Then
                strSQL &= " WHERE " & Join(nmrParams.ToArray(), " AND ")
            End If

            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)
                ' The count of deleted rows returned by ExecuteNonQuery is not passed back to the
                ' caller.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.Delete: Error deleting data from table ""PRODUCT"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Performs the same single-code delete as above, but inside stTransaction, so the removal is
    ''' undone if the caller rolls that transaction back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String)

        Try     ' Build the query.
            Dim strSQL As String = "DELETE FROM [PRODUCT] WHERE [fldProductCode] = @fldProductCode"
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.Delete: Error deleting data from table ""PRODUCT"": " & ex.Message, ex)
        End Try

    End Sub

    ' Delete overload to delete set of records based on params and relationship AND.
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try     ' Build the query.
            ' As in the overload without a transaction, an empty parameter list leaves this DELETE
            ' without a WHERE clause. Delete(scConnection, stTransaction) with nothing else
            ' resolves here and removes all rows within the transaction.
            Dim strSQL As String = "DELETE FROM [PRODUCT]"
            Dim nmrParams As New List(Of String) ' Constructs the list of parameters to include in the WHERE clause.
            For Each nmrParam In aspParams
                If Not nmrParam.ParameterName.StartsWith("@") Then  ' Ensure leading "@" in param names.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & nmrParam.ParameterName)
                End If
                nmrParams.Add("[" & nmrParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & nmrParam.ParameterName)
            Next nmrParam
            If (nmrParams.Count > 0) Then
                strSQL &= " WHERE " & Join(nmrParams.ToArray(), " AND ")
            End If

            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.Delete: Error deleting data from table ""PRODUCT"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " DataRow and DataTable Lookup Routines "

    ' Returns datarow from passed-in datatable that meets criteria set in params array.
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT, ByVal ParamArray aspParams As SqlParameter()) As clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT
        ' Works on the in-memory rows of dtTable only, never the database. Each parameter becomes
        ' one clause of a DataTable.Select expression, and the clauses are joined with AND. With
        ' no parameters the empty expression selects every row, so the table's first row is
        ' returned.
        Dim drFound() As clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT
        Dim strFilters As New List(Of String)   ' For constructing filters.
        Try
            For Each nmrParam In aspParams
                If Not nmrParam.ParameterName.StartsWith("@") Then  ' Ensure leading "@" in param names.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & nmrParam.ParameterName)
                End If

                ' The branches are tested in order and the first match wins. A String value is
                ' therefore always quoted, even when it looks like a number, such as "42".
                If TypeOf nmrParam.Value Is String Then ' Use single quotes, escape single quotes.
                    ' Substring(1) drops only the first character, which the check above proves is
                    ' "@". Doubling apostrophes keeps the literal intact: the value it's becomes
                    ' fldProductDescription = 'it''s'.
                    strFilters.Add(nmrParam.ParameterName.Substring(1) & " = '" & CStr(nmrParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf nmrParam.Value Is Boolean Then    ' Handle boolean true/false.
                    ' CStr on a Boolean yields "True" or "False", which the expression parser
                    ' reads as boolean constants.
                    strFilters.Add(nmrParam.ParameterName.Substring(1) & " = " & CStr(CBool(nmrParam.Value)))
                ElseIf TypeOf nmrParam.Value Is Date Then
                    ' Dates are written between # signs in the invariant culture's general
                    ' pattern, with the month before the day and the time after. The filter text
                    ' is the same whatever the machine's regional setting.
                    strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, nmrParam.ParameterName.Substring(1) & " = #{0}#", nmrParam.Value))
                ElseIf IsNumeric(nmrParam.Value) Then
                    ' Invariant number formatting keeps a dot as the decimal separator under any
                    ' current culture. For example, 12.5 gives fldProductPrice = 12.5 rather than
                    ' 12,5.
                    strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, nmrParam.ParameterName.Substring(1) & " = {0}", nmrParam.Value))
                Else    ' Condition not handled, throw exception.
                    ' Any other value ends up here, including DBNull. A Nothing value also arrives
                    ' here, and its GetType call raises a NullReferenceException that the catch
                    ' below wraps instead of this message.
                    Throw New ApplicationException("Cannot select by data type '" & nmrParam.Value.GetType.ToString & "' on field [" & nmrParam.ParameterName.Substring(1) & "]")
                End If

            Next nmrParam

            ' Select returns the matching rows as an array, which is cast to the typed row class
            ' so the caller gets strongly typed access.
            drFound = CType(dtTable.Select(String.Join(" AND ", strFilters.ToArray)), clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT())
            ' An empty result yields Nothing, so callers must check the result before using the
            ' row.
            If drFound Is Nothing OrElse drFound.Length = 0 Then Return Nothing
            ' When several rows match, only the first in the order Select returns is used and the
            ' rest are ignored.
            Return drFound(0)

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.LookupDataRowFromTable: Error filtering data in table ""PRODUCT"": " & ex.Message, ex)
        End Try
    End Function

    ' Returns datatable from passed-in datatable that meets criteria set in params array.
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT, ByVal ParamArray aspParams As SqlParameter()) As clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT
        Dim drFound() As clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT
        Dim dr As clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT
        Dim strFilters As New List(Of String)   ' For constructing filters.
        Dim dtReturn As clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT

        Try
            ' The result is a fresh typed table with the PRODUCT schema. It starts empty and is
            ' returned empty when nothing matches.
            dtReturn = New clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT

            For Each nmrParam In aspParams
                If Not nmrParam.ParameterName.StartsWith("@") Then  ' Ensure leading "@" in param names.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & nmrParam.ParameterName)
                End If

                If TypeOf nmrParam.Value Is String Then ' Use single quotes, escape single quotes.
                    strFilters.Add(nmrParam.ParameterName.Substring(1) & " = '" & CStr(nmrParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf nmrParam.Value Is Boolean Then    ' Handle boolean true/false.
                    strFilters.Add(nmrParam.ParameterName.Substring(1) & " = " & CStr(CBool(nmrParam.Value)))
                ElseIf TypeOf nmrParam.Value Is Date Then
                    strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, nmrParam.ParameterName.Substring(1) & " = #{0}#", nmrParam.Value))
                ElseIf IsNumeric(nmrParam.Value) Then
                    strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, nmrParam.ParameterName.Substring(1) & " = {0}", nmrParam.Value))
                Else    ' Condition not handled, throw exception.
                    Throw New ApplicationException("Cannot select by data type '" & nmrParam.Value.GetType.ToString & "' on field [" & nmrParam.ParameterName.Substring(1) & "]")
                End If

            Next nmrParam

            ' The filter is built the same way as in LookupDataRowFromTable, but all matching rows
            ' are kept instead of only the first.
            drFound = CType(dtTable.Select(String.Join(" AND ", strFilters.ToArray)), clsIxrorioDbPRODUCT.clsIxrorioDrPRODUCT())

            If Not drFound Is Nothing Then
                For Each dr In drFound
                    ' ImportRow copies the row's values and RowState into dtReturn, so later edits
                    ' to the returned rows do not change dtTable.
                    dtReturn.ImportRow(dr)
                Next dr
            End If

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsIxrorioDbPRODUCT.LookupDataTableFromTable: Error filtering data in table ""PRODUCT"": " & ex.Message, ex)
        End Try

        ' Placed after the Try, so it is reached only when no exception was raised.
        Return dtReturn
    End Function

#End Region

#Region " Parameter Functions "

    ''' <summary>
    ''' Builds an equality parameter whose name matches the column, ready for the Fill, Delete and
    ''' Lookup builders. The type is declared as VarChar rather than inferred from the .NET string.
    ''' </summary>
    Friend Shared Function ParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldProductCode}
    End Function

    ''' <summary>
    ''' The Replace order matters: "[" is escaped first so that the brackets added for % and _ are
    ''' not escaped again. If "[" were escaped last, "_" would become "[_]" and then "[[]_]".
    ''' </summary>
    Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
        ' A literal [, % or _ is bracketed so it is not a wildcard, then the value is wrapped for a
        ' contains match. For example, "10%" becomes "%10[%]%". A Nothing argument throws at
        ' Replace, so callers must pass a string.
        Return New SqlParameter With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strfldProductCode.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    ''' <summary>
    ''' The barcode is held as a 64-bit Long and sent as BigInt. In FillLike it always compares with
    ''' =, because the value is not a String.
    ''' </summary>
    Friend Shared Function ParamfldProductEANBarcode(ByVal lngfldProductEANBarcode As Long) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProductEANBarcode", .SqlDbType = SqlDbType.BigInt, .Value = lngfldProductEANBarcode}
    End Function

    ''' <summary>
    ''' Builds an exact-match parameter for the statement column. Passing it to FillLike turns it
    ''' into a LIKE comparison with no added wildcards.
    ''' </summary>
    Friend Shared Function ParamfldProductGeneralStatement(ByVal strfldProductGeneralStatement As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProductGeneralStatement", .SqlDbType = SqlDbType.VarChar, .Value = strfldProductGeneralStatement}
    End Function

    Friend Shared Function LikeParamfldProductGeneralStatement(ByVal strfldProductGeneralStatement As String) As SqlParameter
        ' Uses the same escaping and contains wrapping as LikeParamfldProductCode. For example,
        ' "a_b" becomes "%a[_]b%", so the underscore matches only itself. A Nothing argument
        ' throws at the first Replace.
        Return New SqlParameter With {.ParameterName = "@fldProductGeneralStatement", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strfldProductGeneralStatement.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

#End Region

End Class
