' Loads rows of the PRODUCT table into ADO.NET DataSets, each method issuing one SELECT of the
' same fixed column list through a SqlDataAdapter with a 15-second command timeout. GetRecord and
' GetRecordLike run inside a caller-supplied transaction and return a new clsIxrorioDsPRODUCT,
' while Fill and FillSort add rows to a DataSet the caller passes and run on the connection alone.
' The ParamArray overloads turn each SqlParameter's name into a column filter and join the filters
' with AND, so a parameter named "@fldProductCode" filters column [fldProductCode] and no
' parameters means no filter. FillSort also appends an ORDER BY whose text is first passed to
' CheckOrderBy. Every failure other than a thread abort is rethrown as an ApplicationException
' whose message starts with a class and method label and the table name, with the original
' exception kept as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

  ''' <summary>
  ''' Returns the PRODUCT rows whose fldProductCode equals strfldProductCode, read on the caller's
  ''' connection within stTransaction. The connection must already be open, because the transaction
  ''' belongs to it. A code with no match still returns the DataSet, with zero rows in its PRODUCT
  ''' table.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, stTransaction As SqlTransaction, strfldProductCode As String) As clsIxrorioDsPRODUCT

    Try
      ' Create Select query.
      Dim strSql As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT] WHERE [fldProductCode] = @fldProductCode"

      ' Create command object.
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        ' Set timeout.
        cmdSelect.CommandTimeout = 15

        ' Add parameters.
        cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

        ' Create and fill DataSet.
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          ' A new DataSet is built on each call, so the result never mixes with rows from earlier
          ' calls.
          Dim dsDataSet As New clsIxrorioDsPRODUCT
          ' Fill maps the result set onto the DataSet table named "PRODUCT" and runs the reader
          ' under the command's transaction, so rows written earlier in the same transaction are
          ' visible.
          daAdapter.Fill(dsDataSet, "PRODUCT")
          Return dsDataSet
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged, so it is not disguised as a data error by the
      ' wrapping clause below.
      Throw
    Catch ex As Exception
      ' Any other failure is wrapped here, such as a SqlException from exceeding the 15-second
      ' timeout or from a closed connection. The original message is appended and the exception is
      ' kept as InnerException.
      Throw New ApplicationException("clsIxrorioDbPRODUCT.GetRecord: Error retrieving data from table ""PRODUCT"": " + ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Same query as the overload above, but the WHERE clause comes from the parameters. Each
  ''' parameter's name without its '@' must be an exact column of PRODUCT, and all conditions must
  ''' hold at once. An empty parameter list produces no WHERE and returns every row.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsIxrorioDsPRODUCT

    Try
      ' Holds one condition per parameter, in the order the parameters were passed.
      Dim lstFields As New List(Of String)
      Dim strSql As String

      ' Create Select query.
      strSql = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"
      ' Example: @fldSpecieCode = "B" and @fldProductActive = True build "[fldSpecieCode] =
      ' @fldSpecieCode" and "[fldProductActive] = @fldProductActive".
      For Each prmItem In aspParams
        ' The name serves both as the column reference and as the placeholder, so a name without
        ' '@' is rejected before any SQL runs.
        If Not prmItem.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmItem.ParameterName)
        ' Trim removes '@' from both ends, so "@fldProductCode" yields column fldProductCode. A
        ' Value of Nothing or DBNull still produces "= @name". Under SQL Server's default
        ' ANSI_NULLS setting that comparison is never true, so such a filter returns no rows.
        lstFields.Add("[" & prmItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmItem.ParameterName)
      Next
      ' Join puts " AND " between conditions, giving for example "FROM [PRODUCT] WHERE
      ' [fldSpecieCode] = @fldSpecieCode AND [fldProductActive] = @fldProductActive".
      If lstFields.Count > 0 Then
        strSql += " WHERE " + Join(lstFields.ToArray, " AND ")
      End If

      ' Create command object.
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        ' Set timeout.
        cmdSelect.CommandTimeout = 15

        ' Add parameters.
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create and fill DataSet.
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          ' The caller's SqlParameter objects were attached to this command. SqlClient lets a
          ' parameter belong to only one command's collection, so callers should build new
          ' parameters for each call rather than reuse ones already passed to another command.
          Dim dsDataSet As New clsIxrorioDsPRODUCT
          daAdapter.Fill(dsDataSet, "PRODUCT")
          Return dsDataSet
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsIxrorioDbPRODUCT.GetRecord: Error retrieving data from table ""PRODUCT"": " + ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Works like the ParamArray GetRecord, inside the caller's transaction, but compares
  ''' string-valued parameters with LIKE. Any pattern therefore has to be in the value itself, for
  ''' example "BEEF%".
  ''' </summary>
  Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsIxrorioDsPRODUCT

    Try
      Dim lstFields As New List(Of String)
      Dim strSql As String

      ' Create Select query.
      strSql = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"
      ' Each parameter is checked and turned into one condition. Only the operator differs from
      ' GetRecord.
      For Each prmItem In aspParams
        If Not prmItem.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmItem.ParameterName)
        ' The runtime type of Value picks the operator. "BEEF%" on @fldProductDescription gives
        ' "[fldProductDescription] LIKE @fldProductDescription" and matches descriptions starting
        ' with BEEF. Integer 3 on @fldProductTypeID gives "= @fldProductTypeID". Nothing and
        ' DBNull.Value are not String, so they take "=". Characters such as %, _ and [ inside a
        ' string value act as patterns, not literal text.
        If TypeOf prmItem.Value Is String Then
          ' Use LIKE for string parameters.
          lstFields.Add("[" & prmItem.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmItem.ParameterName)
        Else
          ' Use = for non-string parameters.
          lstFields.Add("[" & prmItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmItem.ParameterName)
        End If
      Next
      ' String and non-string conditions can mix in one clause, for example
      ' "[fldProductDescription] LIKE @fldProductDescription AND [fldProductTypeID] =
      ' @fldProductTypeID".
      If lstFields.Count > 0 Then
        strSql += " WHERE " + Join(lstFields.ToArray, " AND ")
      End If

      ' Create command object.
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        ' Set timeout.
        cmdSelect.CommandTimeout = 15

        ' Add parameters.
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create and fill DataSet.
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          Dim dsDataSet As New clsIxrorioDsPRODUCT
          daAdapter.Fill(dsDataSet, "PRODUCT")
          ' Returned even when nothing matched, with an empty PRODUCT table.
          Return dsDataSet
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsIxrorioDbPRODUCT.GetRecord: Error retrieving data from table ""PRODUCT"": " + ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Loads every PRODUCT row, unfiltered, into the caller's DataSet. The command has no
  ''' transaction, so it cannot run on a connection that has a pending local transaction, because
  ''' SqlClient rejects such commands. For that case, use GetRecord. The adapter opens a closed
  ''' connection for the fill and closes it afterwards, and it leaves an already open connection
  ''' open.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

    Try
      ' Create Select query.
      Dim strSql As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

      ' Create command object.
      Using cmdSelect As New SqlCommand(strSql, scConnection)
        ' Set timeout.
        cmdSelect.CommandTimeout = 15

        ' Create and fill DataSet.
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          ' Rows are added to the existing "PRODUCT" table of dsDataSet. Without a primary key, a
          ' second call duplicates every row. With one, rows with the same key are refreshed in
          ' place.
          daAdapter.Fill(dsDataSet, "PRODUCT")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " + ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' The sort text is concatenated into the SQL rather than passed as a parameter, which is why it
  ''' goes through CheckOrderBy before the statement is built.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

    ' CheckOrderBy allows only a comma-separated list of column names, each optionally followed
    ' by ASC or DESC. "[fldProductDescription] ASC, fldProductCode DESC" passes. Nothing, an empty
    ' string, further words, or any quote, semicolon, hyphen or parenthesis is rejected. The rejection is
    ' thrown inside the Try, so it reaches the caller wrapped as "clsIxrorioDbPRODUCT.Fill: ...".
    Try
      ' Only column names, commas and sort directions are allowed.
      CheckOrderBy(strOrderBy)

      ' Create Select query.
      Dim strSql As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]" + If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " + strOrderBy)

      ' Create command object.
      Using cmdSelect As New SqlCommand(strSql, scConnection)
        ' Set timeout.
        cmdSelect.CommandTimeout = 15

        ' Create and fill DataSet.
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          ' New rows are appended after any rows already in the table, so the ORDER BY governs
          ' only the relative order of the rows added by this call.
          daAdapter.Fill(dsDataSet, "PRODUCT")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " + ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Filtered version of Fill, without a transaction. The parameter rules match the ParamArray
  ''' GetRecord: the name without '@' is the column, conditions are joined with AND, and an empty
  ''' list returns the whole table.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)

    Try
      Dim lstFields As New List(Of String)
      Dim strSql As String

      ' Create Select query.
      strSql = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"
      ' Example: a single @fldProductCategoryID = 5 builds "[fldProductCategoryID] =
      ' @fldProductCategoryID". A missing '@' stops the call before the command is created.
      For Each prmItem In aspParams
        If Not prmItem.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmItem.ParameterName)
        lstFields.Add("[" & prmItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmItem.ParameterName)
      Next
      ' With no parameters the statement stays unfiltered, which gives the same result as
      ' Fill(dsDataSet, scConnection).
      If lstFields.Count > 0 Then
        strSql += " WHERE " + Join(lstFields.ToArray, " AND ")
      End If

      ' Create command object.
      Using cmdSelect As New SqlCommand(strSql, scConnection)
        ' Set timeout.
        cmdSelect.CommandTimeout = 15

        ' Add parameters.
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create and fill DataSet.
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          ' As in the unfiltered Fill, matching rows are appended to or merged into the caller's
          ' existing PRODUCT table.
          daAdapter.Fill(dsDataSet, "PRODUCT")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " + ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Combines the filtered Fill with the sorting of FillSort, on the caller's connection and
  ''' without a transaction.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)

    Try
      Dim lstFields As New List(Of String)
      Dim strSql As String

      ' Create Select query.
      strSql = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2], [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport], [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"
      ' The filter loop runs before CheckOrderBy, so a parameter name missing '@' is reported
      ' ahead of an invalid sort text.
      For Each prmItem In aspParams
        If Not prmItem.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmItem.ParameterName)
        lstFields.Add("[" & prmItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmItem.ParameterName)
      Next
      ' SQL requires WHERE to precede ORDER BY, so the filter is added to the statement first.
      If lstFields.Count > 0 Then
        strSql += " WHERE " + Join(lstFields.ToArray, " AND ")
      End If

      ' Only column names, commas and sort directions are allowed.
      CheckOrderBy(strOrderBy)

      ' Example: one filter on @fldSpecieCode with sort text "fldProductDescription ASC" ends the
      ' statement with "WHERE [fldSpecieCode] = @fldSpecieCode ORDER BY fldProductDescription
      ' ASC".
      If Not String.IsNullOrEmpty(strOrderBy) Then strSql += " ORDER BY " + strOrderBy

      ' Create command object.
      Using cmdSelect As New SqlCommand(strSql, scConnection)
        ' Set timeout.
        cmdSelect.CommandTimeout = 15

        ' Add parameters.
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create and fill DataSet.
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          ' The parameters are bound to this command before the fill, and the rows are appended to
          ' the caller's PRODUCT table in the requested order.
          daAdapter.Fill(dsDataSet, "PRODUCT")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' A rejection from CheckOrderBy is also raised inside this Try, so it reaches the caller
      ' wrapped with the "clsIxrorioDbPRODUCT.Fill" label like any database error.
      Throw New ApplicationException("clsIxrorioDbPRODUCT.Fill: Error retrieving data from table ""PRODUCT"": " + ex.Message, ex)
    End Try
  End Sub

End Class
