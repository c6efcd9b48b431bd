' Reads rows of the PRODUCT table into the typed dataset clsIxrorioDsPRODUCT, using a connection
' and transaction that the caller supplies and keeps owning. The seven shared functions share one
' SELECT column list and differ only in how they finish it: no filter, an ORDER BY, an equality
' WHERE built from parameter names, a LIKE-or-equality WHERE, a filter plus a sort, or a fixed
' lookup by product code. Each one builds the SQL text, then creates a command bound to the
' transaction with a 15-second timeout. It fills the "PRODUCT" table through a SqlDataAdapter and
' returns the new dataset. No state is shared between calls. Any failure reaches the caller as an
' ApplicationException wrapping the original error, except a thread abort, which is rethrown
' unchanged.
Imports TorreRen.Data
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

#Region " GetDataSet Functions "

  '********************************************************************
  '
  ' Function Name: GetDataSet
  '
  ' Purpose: This function takes the values passed in an returns a typed 
  '          Dataset containing a set of matching records from tables
  '          PRODUCT
  '
  ' Arguments:  scConnection - a valid open database connection
  '             stTransaction - the transaction to run under
  '
  ' Returns: a strongly-typed Dataset containing a set of matching records from 
  '          tables PRODUCT
  '
  '********************************************************************
  Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsIxrorioDsPRODUCT

    ' The unfiltered read returns every row in PRODUCT, so the size of the result grows with the
    ' table. Use one of the filtered overloads below when only some products are needed.
    Try
      Dim strSQL As String
      ' This column list must match the columns of the typed PRODUCT table in
      ' clsIxrorioDsPRODUCT. The same list appears in every function here, so a column added to
      ' one must be added to all six.
      strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"
      ' Passing stTransaction puts the SELECT inside the caller's transaction, so it sees that
      ' transaction's uncommitted changes. SqlClient rejects a transaction that belongs to a
      ' different connection. A Nothing transaction is accepted only while the connection has no
      ' pending local transaction.
      Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        ' The timeout is in seconds, shorter than the SqlCommand default of 30. A query that runs
        ' longer raises a SqlException, which the Catch block below wraps.
        scCommand.CommandTimeout = 15
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
          Dim dsData As clsIxrorioDsPRODUCT = New clsIxrorioDsPRODUCT()
          ' Fill adds rows to the dataset table named "PRODUCT" and matches result columns to
          ' table columns by name, which is why the SELECT list and the typed table must agree.
          ' Because a transaction requires an open connection, the connection is already open here
          ' and Fill leaves it open.
          sdaAdapter.Fill(dsData, "PRODUCT")
          ' Returning from inside the Using blocks disposes the adapter and command after the
          ' return value is taken. The dataset itself is not disposed and belongs to the caller
          ' from here on.
          Return dsData
        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      ' A ThreadAbortException is rethrown as it is, with its stack intact, so thread aborts are
      ' never turned into the ApplicationException below.
      Throw

    Catch Ex As Exception
      ' Every other error, SqlException included, is replaced by an ApplicationException whose
      ' message ends with the original message. The original error is kept as InnerException, so a
      ' caller that needs SQL error numbers must look there.
      Throw New System.ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & Ex.Message, Ex)

    End Try

  End Function

  '********************************************************************
  '
  ' Function Name: GetDataSetSort
  '
  ' Purpose: This function takes the values passed in an returns a typed 
  '          Dataset containing a set of matching records from tables
  '          PRODUCT
  '
  ' Arguments:  scConnection - a valid open database connection
  '             stTransaction - the transaction to run under
  '
  ' Returns: a strongly-typed Dataset containing a set of matching records from 
  '          tables PRODUCT
  '
  '********************************************************************
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsIxrorioDsPRODUCT

    Try
      ' This variant runs the full-table query of the first GetDataSet and only adds optional
      ' sorting; no rows are filtered out.
      Dim strSQL As String
      ' strOrderBy is inserted as SQL text, not as a parameter, so it must be a valid ORDER BY
      ' list such as "[fldProductDescription] DESC, [fldProductCode]". An empty or Nothing value
      ' leaves the rows unsorted.
      strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
      ' With strOrderBy = "[fldProductCode]" the text ends "FROM [PRODUCT] ORDER BY
      ' [fldProductCode]". With "" or Nothing it ends at "FROM [PRODUCT]" and SQL Server returns
      ' rows in no guaranteed order.
      Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
          Dim dsData As clsIxrorioDsPRODUCT = New clsIxrorioDsPRODUCT()
          ' Fill keeps the server's row order when it appends rows, so the dataset table holds
          ' rows in the order the ORDER BY produced.
          sdaAdapter.Fill(dsData, "PRODUCT")
          Return dsData
        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      ' Thread aborts pass through unwrapped here too, for the same reason as in the first
      ' GetDataSet.
      Throw

    Catch Ex As Exception
      ' Errors from the sorted read are wrapped with the same message prefix as the plain
      ' GetDataSet, so the text alone cannot tell the two calls apart.
      Throw New System.ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & Ex.Message, Ex)

    End Try

  End Function

  '********************************************************************
  '
  ' Function Name: GetDataSet
  '
  ' Purpose: This function takes the values passed in an returns a typed 
  '          Dataset containing a set of matching records from tables
  '          PRODUCT
  '
  ' Arguments:  scConnection - a valid open database connection
  '             stTransaction - the transaction to run under
  '             aspParams() - array of SqlParameter containing the WHERE
  '                           clause arguments.
  '
  ' Returns: a strongly-typed Dataset containing a set of matching records from 
  '          tables PRODUCT
  '
  '********************************************************************
  Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsPRODUCT

    ' Each SqlParameter is both a filter value and a column name: a name like "@fldSpecieCode"
    ' filters on the column [fldSpecieCode]. A name that does not match a PRODUCT column fails on
    ' the server, and the error is wrapped below.
    Try
      ' lstFields collects one "[column] = @name" predicate per parameter, in the order the
      ' parameters were passed.
      Dim lstFields As New List(Of String)
      Dim strSQL As String
      strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"
      ' A call with no extra arguments gives an empty ParamArray, so the loop does nothing and
      ' every row is returned. An explicit Nothing array makes For Each throw a
      ' NullReferenceException, which the Catch below wraps.
      For Each sp As SqlParameter In aspParams
        ' The leading "@" is required because the same name is used both as the SQL placeholder
        ' and, once stripped, as the column name.
        If Not sp.ParameterName.StartsWith("@") Then
          ' This exception is thrown inside the Try, so the caller receives it wrapped in a second
          ' ApplicationException by the Catch at the end of this function.
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' Trim removes every "@" from both ends of the name. For example, "@fldProductActive"
        ' gives "[fldProductActive] = @fldProductActive".
        lstFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next

      ' The guard keeps an empty parameter list from producing a bare " WHERE " clause, which
      ' would be invalid SQL.
      If lstFields.Count > 0 Then
        ' All predicates must hold together. For example, the parameters @fldSpecieCode and
        ' @fldProductActive produce "WHERE [fldSpecieCode] = @fldSpecieCode AND [fldProductActive]
        ' = @fldProductActive". A parameter whose Value is DBNull compares with "=" and, under the
        ' default ANSI_NULLS setting, matches no rows.
        strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
      End If
      Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' Each SqlParameter object becomes part of this command's collection. SqlClient refuses to
        ' add a parameter that already belongs to another command's collection, so callers should
        ' build new parameter objects for each call.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
          Dim dsData As clsIxrorioDsPRODUCT = New clsIxrorioDsPRODUCT()
          sdaAdapter.Fill(dsData, "PRODUCT")
          ' The result holds only the matching rows; when nothing matches, the PRODUCT table in
          ' the dataset is empty rather than Nothing.
          Return dsData
        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      ' A thread abort passes through unwrapped, so the abort is not reported as a data error.
      Throw

    Catch Ex As Exception
      ' Both the leading-"@" check and any server error end up here, so callers see an
      ' ApplicationException in both cases.
      Throw New System.ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & Ex.Message, Ex)

    End Try

  End Function

  '********************************************************************
  '
  ' Function Name: GetDataSetSort
  '
  ' Purpose: This function takes the values passed in an returns a typed 
  '          Dataset containing a set of matching records from tables
  '          PRODUCT
  '
  ' Arguments:  scConnection - a valid open database connection
  '             stTransaction - the transaction to run under
  '             aspParams() - array of SqlParameter containing the WHERE
  '                           clause arguments.
  '
  ' Returns: a strongly-typed Dataset containing a set of matching records from 
  '          tables PRODUCT
  '
  '********************************************************************
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsPRODUCT

    ' This variant combines the equality filter of the ParamArray GetDataSet with the optional
    ' ORDER BY of the first GetDataSetSort.
    Try
      Dim lstFields As New List(Of String)
      Dim strSQL As String
      strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' The predicate text is built exactly as in the ParamArray GetDataSet, so a parameter
        ' named "@fldProductCode" filters [fldProductCode] by equality.
        lstFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next

      If lstFields.Count > 0 Then
        strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
      End If
      ' ORDER BY is appended only after the optional WHERE, because SQL requires that order. For
      ' example, one parameter @fldSpecieCode and strOrderBy "[fldProductDescription]" give "...
      ' WHERE [fldSpecieCode] = @fldSpecieCode ORDER BY [fldProductDescription]".
      If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
      Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' The order-by text is not a parameter. Only the WHERE values travel as SqlParameters.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
          Dim dsData As clsIxrorioDsPRODUCT = New clsIxrorioDsPRODUCT()
          sdaAdapter.Fill(dsData, "PRODUCT")
          Return dsData
        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged here as well.
      Throw

    Catch Ex As Exception
      ' The message prefix names GetDataSet even for this sorted, filtered read, so rely on the
      ' stack trace or the inner exception to locate the failing call.
      Throw New System.ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & Ex.Message, Ex)

    End Try

  End Function

  '********************************************************************
  '
  ' Function Name: GetDataSetLike
  '
  ' Purpose: This function takes the values passed in an returns a typed 
  '          Dataset containing a set of matching records from tables
  '          PRODUCT
  ' NOTES: Usese LIKE keyword on WHERE cluase. Non-string paramters will still
  '        be treated as equality. 
  ' Arguments:  scConnection - a valid open database connection
  '             stTransaction - the transaction to run under
  '             aspParams() - array of SqlParameter containing the WHERE
  '                           clause arguments.
  '
  ' Returns: a strongly-typed Dataset containing a set of matching records from 
  '          tables PRODUCT
  '
  '********************************************************************
  Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsPRODUCT

    ' The choice between LIKE and "=" is made per parameter from the runtime type of its Value,
    ' not from its SqlDbType.
    Try
      Dim lstFields As New List(Of String)
      Dim strSQL As String
      strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' Only a Value that is actually a String gets LIKE. Numbers, booleans, dates, DBNull and
        ' Nothing all fall through to equality.
        If TypeOf sp.Value Is String Then
          ' The value is passed to LIKE as given, so the caller must add the wildcards. For
          ' example, "@fldProductDescription" with value "BEEF%" matches descriptions starting
          ' with BEEF. A value with no % or _ matches much like equality.
          lstFields.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          ' Non-string values give the same "[column] = @name" predicate as the plain filtered
          ' GetDataSet.
          lstFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next

      If lstFields.Count > 0 Then
        strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
      End If
      Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' The LIKE pattern goes to the server as a parameter value, so quote characters in it need
        ' no escaping. The wildcard characters % and _ and brackets keep their LIKE meaning.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
          Dim dsData As clsIxrorioDsPRODUCT = New clsIxrorioDsPRODUCT()
          sdaAdapter.Fill(dsData, "PRODUCT")
          Return dsData
        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      ' A thread abort passes through unwrapped.
      Throw

    Catch Ex As Exception
      ' Failures in the LIKE read carry the same GetDataSet message prefix as the other reads.
      Throw New System.ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & Ex.Message, Ex)

    End Try

  End Function

  '********************************************************************
  '
  ' Function Name: GetDataSetLikeSort
  '
  ' Purpose: This function takes the values passed in an returns a typed 
  '          Dataset containing a set of matching records from tables
  '          PRODUCT
  ' NOTES: Usese LIKE keyword on WHERE cluase. Non-string paramters will still
  '        be treated as equality. 
  ' Arguments:  scConnection - a valid open database connection
  '             stTransaction - the transaction to run under
  '             aspParams() - array of SqlParameter containing the WHERE
  '                           clause arguments.
  '
  ' Returns: a strongly-typed Dataset containing a set of matching records from 
  '          tables PRODUCT
  '
  '********************************************************************
  Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsPRODUCT

    ' This is the LIKE filter of GetDataSetLike followed by the same optional ORDER BY handling as
    ' the other Sort variants.
    Try
      Dim lstFields As New List(Of String)
      Dim strSQL As String
      strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' As in GetDataSetLike, a String value selects LIKE and any other value selects equality,
        ' one decision per parameter.
        If TypeOf sp.Value Is String Then
          lstFields.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          lstFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next

      If lstFields.Count > 0 Then
        strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
      End If
      ' For example, @fldProductDescription = "%MINCE%" with strOrderBy "[fldProductCode]" gives
      ' "WHERE [fldProductDescription] LIKE @fldProductDescription ORDER BY [fldProductCode]".
      If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
      Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
          Dim dsData As clsIxrorioDsPRODUCT = New clsIxrorioDsPRODUCT()
          sdaAdapter.Fill(dsData, "PRODUCT")
          Return dsData
        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged.
      Throw

    Catch Ex As Exception
      ' All other errors are wrapped, keeping the original as InnerException.
      Throw New System.ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & Ex.Message, Ex)

    End Try

  End Function

  '********************************************************************
  '
  ' Function Name: GetDataSet
  '
  ' Purpose: This function takes the values passed in an returns a typed 
  '          Dataset containing a specific record.
  '
  ' Arguments:  scConnection - a valid open database connection
  '             stTransaction - the transaction to run under
  '             strfldProductCode
  '
  ' Returns: a strongly-typed Dataset containing a specific record.
  '
  '********************************************************************
  Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String) As clsIxrorioDsPRODUCT

    ' This overload takes the product code as a plain String and adds the parameter itself, so the
    ' caller neither names nor builds a SqlParameter. VB picks it whenever the third argument is a
    ' String.
    Try
      Dim strSQL As String
      ' The WHERE clause is fixed in the text, so this query filters on [fldProductCode] only and
      ' never sorts.
      strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT] WHERE [fldProductCode] = @fldProductCode"
      Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' AddWithValue infers the parameter type from the .NET String, so the code is sent as
        ' NVarChar. For example, "A100" returns only rows whose fldProductCode equals "A100".
        scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
          Dim dsData As clsIxrorioDsPRODUCT = New clsIxrorioDsPRODUCT()
          ' When no row has that code the dataset's PRODUCT table is left empty, so callers must
          ' check its row count before reading the first row.
          sdaAdapter.Fill(dsData, "PRODUCT")
          Return dsData
        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      ' A thread abort passes through unwrapped.
      Throw

    Catch Ex As Exception
      ' Errors from the code lookup are wrapped like those of the other reads, with the original
      ' kept as InnerException.
      Throw New System.ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & Ex.Message, Ex)

    End Try

  End Function

#End Region


End Class
