' Reads rows of the SQL Server table PRODUCT into typed table and dataset objects, through shared
' methods that each build a SELECT over the same fixed column list. Filters come either from
' caller-built SqlParameter objects, whose names become column names in a WHERE clause, or from a
' single product code. The Sort variants append a caller-supplied ORDER BY text only after
' IsSafeOrderByClause accepts it. Every query runs on the caller's connection through a
' SqlDataAdapter with a 15-second timeout. Any failure other than a thread abort is rethrown as an
' ApplicationException that wraps the original error.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsIxrorioDbPRODUCT

    ''' <summary>
    ''' Screens a caller-supplied sort expression before it is appended as raw SQL text after ORDER
    ''' BY. It returns False when the text contains a statement separator, a line-comment marker, a
    ''' single quote, or a block-comment opener or closer. Only a comma-separated list of plain or
    ''' bracketed column names, each optionally followed by ASC or DESC, passes.
    ''' </summary>
    Private Shared Function IsSafeOrderByClause(ByVal strOrderBy As String) As Boolean

        ' Null or empty means "no sort", so the callers skip ORDER BY for it. Text that holds only
        ' spaces is not caught here and fails the pattern below, so callers throw for it.
        If String.IsNullOrEmpty(strOrderBy) Then
            Return True
        End If

        ' Each item is a name, either plain word characters or bracketed, optionally dotted into
        ' parts, and optionally followed by ASC or DESC; items are separated by commas and the \z
        ' anchor forces the match to cover the whole string. For example "fldProductCode DESC,
        ' [fldProductPrice]" matches, while "fldProductCode; DELETE" fails because ';' fits no
        ' part of the pattern.
        If Not Regex.IsMatch(strOrderBy, "^\s*(?:\[[^\[\]]+\]|\w+)(?:\.(?:\[[^\[\]]+\]|\w+))*(?:\s+(?:ASC|DESC))?\s*(?:,\s*(?:\[[^\[\]]+\]|\w+)(?:\.(?:\[[^\[\]]+\]|\w+))*(?:\s+(?:ASC|DESC))?\s*)*\z", RegexOptions.IgnoreCase) Then
            Return False
        End If

        ' A string must pass both this character scan and the pattern above to be accepted; the
        ' scan is applied only after the pattern has matched.
        Return Not (strOrderBy.Contains(";") OrElse strOrderBy.Contains("--") OrElse strOrderBy.Contains("'") _
                    OrElse strOrderBy.Contains("/*") OrElse strOrderBy.Contains("*/"))

    End Function

    ''' <summary>
    ''' Returns PRODUCT rows where each passed parameter's column equals its value, ordered by
    ''' strOrderBy when it is given. With no parameters there is no WHERE and every row is read.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT

        Try

            Dim strSQL As String
            Dim paramValue As SqlParameter
            Dim listParams As New List(Of String)

            ' The same column list is repeated in every query in this file; a column added or
            ' renamed here has to be changed in each copy so all methods return the same shape.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription]" _
                    & ", [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle]" _
                    & ", [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID]" _
                    & ", [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces]" _
                    & ", [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax]" _
                    & ", [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode]" _
                    & ", [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight]" _
                    & ", [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2]" _
                    & ", [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize]" _
                    & ", [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets]" _
                    & ", [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium]" _
                    & ", [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat]" _
                    & ", [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes]" _
                    & ", [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost]" _
                    & ", [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4]" _
                    & ", [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage]" _
                    & ", [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent]" _
                    & ", [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10]" _
                    & ", [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport]" _
                    & ", [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

            ' The parameter name is the only source of the column name, so each name must start
            ' with '@' and, once the '@' is removed, must be an actual PRODUCT column.
            For Each paramValue In aspParams
                If Not paramValue.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramValue.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, so "@fldSpecieCode" yields
                ' "[fldSpecieCode] = @fldSpecieCode". A value of DBNull still produces "=", which
                ' under the default ANSI_NULLS setting matches no rows.
                listParams.Add("[" & paramValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramValue.ParameterName)
            Next
            ' Conditions are joined with AND. For example, two parameters @fldSpecieCode and
            ' @fldProductActive give " WHERE [fldSpecieCode] = @fldSpecieCode AND
            ' [fldProductActive] = @fldProductActive".
            If listParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If

            ' The check runs after the WHERE text is built but before anything executes, and ORDER
            ' BY is appended last because SQL requires it after WHERE. This exception is thrown
            ' inside the Try, so the generic Catch below wraps it again.
            If Not IsSafeOrderByClause(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            'Modify Select base on sort requirement
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            ' The command uses the caller's connection as given. SqlDataAdapter.Fill opens a
            ' closed connection and closes it again afterwards, but leaves a connection that was
            ' already open in the open state.
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Timeout is in seconds; a slower query raises a SqlException, which is wrapped by
                ' the Catch below.
                scCommand.CommandTimeout = 15
                ' AddRange attaches the caller's own SqlParameter objects to this command.
                ' SqlClient refuses to add a parameter that already belongs to another command's
                ' collection, so each call needs fresh instances.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' The function name serves as the result variable; it is only assigned inside
                    ' the Try, and every failure path rethrows, so a caller never receives a
                    ' half-filled table.
                    GetDataTableSort = New clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT
                    sdaAdapter.Fill(GetDataTableSort)

                End Using

            End Using

        Catch exp As Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged so it is not wrapped as a data error by the
            ' handler below.
            Throw

        Catch exp As Exception

            ' The original exception is kept as InnerException, and its message is prefixed. This
            ' covers both database errors and the ApplicationException values thrown above for bad
            ' parameter names or sort text.
            Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: Error retrieving data from table ""PRODUCT"": " & exp.Message, exp)

        End Try

    End Function


	''' <summary>
	''' Like GetDataTableSort with parameters, but string-valued parameters are matched with LIKE,
	''' so the caller puts SQL wildcards into the value itself, for example "BEEF%" to match codes
	''' that begin with BEEF. The rows come back in no set order.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT

		Try

			Dim strSQL As String
			Dim paramValue As SqlParameter
			Dim listParams As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription]" _
				 & ", [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle]" _
				 & ", [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID]" _
				 & ", [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces]" _
				 & ", [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax]" _
				 & ", [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode]" _
				 & ", [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight]" _
				 & ", [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2]" _
				 & ", [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize]" _
				 & ", [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets]" _
				 & ", [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium]" _
				 & ", [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat]" _
				 & ", [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes]" _
				 & ", [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost]" _
				 & ", [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4]" _
				 & ", [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage]" _
				 & ", [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent]" _
				 & ", [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10]" _
				 & ", [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport]" _
				 & ", [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

			' The '@' check has to run before the name is used to form column text.
			For Each paramValue In aspParams
				If Not paramValue.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramValue.ParameterName)
				End If
				' The choice of operator depends on the runtime type of Value only: a String gets
				' LIKE, while numbers, dates, booleans, Nothing and DBNull get "=". A string with
				' no wildcard therefore behaves close to an equality test.
				If TypeOf paramValue.Value Is String Then
					listParams.Add("[" & paramValue.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & paramValue.ParameterName)
				Else
					listParams.Add("[" & paramValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramValue.ParameterName)
				End If
			Next
			' With no parameters there is no WHERE clause, so the whole table is returned.
			If listParams.Count > 0 Then
				strSQL &= " WHERE " & Join(listParams.ToArray, " AND ")
			End If

			' The timeout, parameter attachment and connection handling here work the same way as
			' in GetDataTableSort above.
			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					GetDataTableLike = New clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT
					sdaAdapter.Fill(GetDataTableLike)

				End Using

			End Using

		Catch exp As Threading.ThreadAbortException

			Throw

		Catch exp As Exception

			Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: Error retrieving data from table ""PRODUCT"": " & exp.Message, exp)

		End Try

	End Function

	''' <summary>
	''' Combines the LIKE filtering of GetDataTableLike with the validated ORDER BY of
	''' GetDataTableSort.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT

		Try

			Dim strSQL As String
			Dim paramValue As SqlParameter
			Dim listParams As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription]" _
				 & ", [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle]" _
				 & ", [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID]" _
				 & ", [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces]" _
				 & ", [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax]" _
				 & ", [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode]" _
				 & ", [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight]" _
				 & ", [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2]" _
				 & ", [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize]" _
				 & ", [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets]" _
				 & ", [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium]" _
				 & ", [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat]" _
				 & ", [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes]" _
				 & ", [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost]" _
				 & ", [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4]" _
				 & ", [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage]" _
				 & ", [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent]" _
				 & ", [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10]" _
				 & ", [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport]" _
				 & ", [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

			For Each paramValue In aspParams
				If Not paramValue.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramValue.ParameterName)
				End If
				' Same operator rule as GetDataTableLike: String values use LIKE, and all other
				' values use "=".
				If TypeOf paramValue.Value Is String Then
					listParams.Add("[" & paramValue.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & paramValue.ParameterName)
				Else
					listParams.Add("[" & paramValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramValue.ParameterName)
				End If
			Next
			If listParams.Count > 0 Then
				strSQL &= " WHERE " & Join(listParams.ToArray, " AND ")
			End If

			' As in GetDataTableSort, the sort text is screened only after the WHERE text has been
			' built, and before the command is created.
			If Not IsSafeOrderByClause(strOrderBy) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			'Modify Select base on sort requirement
			If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			' The command is disposed when the block ends, but the caller's parameter objects stay
			' attached to its Parameters collection.
			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					GetDataTableLikeSort = New clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT
					sdaAdapter.Fill(GetDataTableLikeSort)

				End Using

			End Using

		Catch exp As Threading.ThreadAbortException

			Throw

		Catch exp As Exception

			Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: Error retrieving data from table ""PRODUCT"": " & exp.Message, exp)

		End Try

	End Function


	''' <summary>
	''' Returns the PRODUCT rows whose fldProductCode equals strfldProductCode. If no row matches,
	''' the result is an empty table rather than Nothing.
	''' </summary>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String) As clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT

		Try

			Dim strSQL As String

			' The filter is fixed in the text, so this overload builds nothing from parameter
			' names, and its only input reaches the server as the value of @fldProductCode.
			strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription]" _
				  & ", [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle]" _
				  & ", [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID]" _
				  & ", [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces]" _
				  & ", [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax]" _
				  & ", [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode]" _
				  & ", [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight]" _
				  & ", [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2]" _
				  & ", [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize]" _
				  & ", [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets]" _
				  & ", [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium]" _
				  & ", [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat]" _
				  & ", [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes]" _
				  & ", [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost]" _
				  & ", [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4]" _
				  & ", [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage]" _
				  & ", [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent]" _
				  & ", [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10]" _
				  & ", [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport]" _
				  & ", [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT] WHERE [fldProductCode] = @fldProductCode"

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 15
				' AddWithValue infers the SQL type from the .NET value, giving an nvarchar
				' parameter for a String. A Nothing value leaves the parameter without a value,
				' and SqlClient reports it as not supplied; that error arrives wrapped by the
				' Catch below.
				scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					GetDataTable = New clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT
					' Fill adds the result rows to the new table and returns the number of rows it
					' added; that count is not used here.
					sdaAdapter.Fill(GetDataTable)

				End Using

			End Using

		Catch exp As Threading.ThreadAbortException

			Throw

		Catch exp As Exception

			Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: Error retrieving data from table ""PRODUCT"": " & exp.Message, exp)

		End Try

	End Function

	''' <summary>
	''' This overload takes a single product code instead of a parameter array, filters on that
	''' code, and can sort the matching rows by strOrderBy.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldProductCode As String) As clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT

		Try

			Dim strSQL As String

			' Here the sort text is screened before the query text exists, so a rejected sort
			' never builds any SQL.
			If Not IsSafeOrderByClause(strOrderBy) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' The ORDER BY is added to the end of the literal only for non-empty sort text, so an
			' empty strOrderBy leaves the plain code lookup.
			strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription]" _
				  & ", [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle]" _
				  & ", [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID]" _
				  & ", [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces]" _
				  & ", [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax]" _
				  & ", [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode]" _
				  & ", [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight]" _
				  & ", [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2]" _
				  & ", [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize]" _
				  & ", [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets]" _
				  & ", [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium]" _
				  & ", [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat]" _
				  & ", [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes]" _
				  & ", [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost]" _
				  & ", [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4]" _
				  & ", [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage]" _
				  & ", [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent]" _
				  & ", [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10]" _
				  & ", [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport]" _
				  & ", [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT] WHERE [fldProductCode] = @fldProductCode" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 15
				' The code travels as a parameter value, so quotes or wildcards inside it are
				' compared literally by "=".
				scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					GetDataTableSort = New clsIxrorioDbPRODUCT.clsIxrorioDtPRODUCT
					sdaAdapter.Fill(GetDataTableSort)

				End Using

			End Using

		Catch exp As Threading.ThreadAbortException

			Throw

		Catch exp As Exception

			Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataTable: Error retrieving data from table ""PRODUCT"": " & exp.Message, exp)

		End Try

	End Function


	''' <summary>
	''' Loads the entire PRODUCT table, with no filter or sort, into a new typed dataset.
	''' </summary>
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsIxrorioDsPRODUCT

		Try

			Dim strSQL As String

			' There is no WHERE, so the rows returned and the memory used grow with the size of
			' the table.
			strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription]" _
					  & ", [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle]" _
					  & ", [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID]" _
					  & ", [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces]" _
					  & ", [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax]" _
					  & ", [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode]" _
					  & ", [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight]" _
					  & ", [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2]" _
					  & ", [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize]" _
					  & ", [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets]" _
					  & ", [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium]" _
					  & ", [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat]" _
					  & ", [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes]" _
					  & ", [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost]" _
					  & ", [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4]" _
					  & ", [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage]" _
					  & ", [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent]" _
					  & ", [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10]" _
					  & ", [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport]" _
					  & ", [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]"

			' Without Parameters.AddRange the command carries no parameters, and its text has no
			' placeholders to fill.
			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 15

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					GetDataSet = New clsIxrorioDsPRODUCT
					' The table name "PRODUCT" tells Fill which table of the dataset receives the
					' rows. If the name does not match a table in clsIxrorioDsPRODUCT, Fill creates a
					' new untyped table under that name.
					sdaAdapter.Fill(GetDataSet, "PRODUCT")

				End Using

			End Using

		Catch exp As Threading.ThreadAbortException

			' As in the table methods, a thread abort passes through unwrapped.
			Throw

		Catch exp As Exception

			' The wrapped message names GetDataSet, which separates dataset failures from table
			' failures in logs.
			Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & exp.Message, exp)

		End Try

	End Function


	''' <summary>
	''' Same as GetDataSet, but the rows are ordered by strOrderBy once IsSafeOrderByClause accepts
	''' it; null or empty text gives the unsorted query.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsIxrorioDsPRODUCT

		Try

			Dim strSQL As String

			' A rejected sort text is thrown inside the Try, so the caller sees it wrapped under
			' the GetDataSet message prefix.
			If Not IsSafeOrderByClause(strOrderBy) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' With no WHERE clause, the ORDER BY follows FROM [PRODUCT] directly.
			strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription]" _
					  & ", [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle]" _
					  & ", [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID]" _
					  & ", [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces]" _
					  & ", [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax]" _
					  & ", [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode]" _
					  & ", [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductLevelWeight]" _
					  & ", [fldProductMaxLevel2], [fldProductLastWarning], [fldProductTriger], [fldProductLastPrint], [fldProductLevelDays2]" _
					  & ", [fldProductLevelDays], [fldProductMaxLevel], [fldProductMinLevel2], [fldProductCounter], [fldProductShelfSize]" _
					  & ", [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets]" _
					  & ", [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium]" _
					  & ", [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat]" _
					  & ", [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes]" _
					  & ", [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight], [fldPriceRetailCost]" _
					  & ", [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4]" _
					  & ", [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductRetailReadyPackage]" _
					  & ", [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent]" _
					  & ", [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10]" _
					  & ", [fldProductHideReplenishment], [fldProductWarningDays], [fldProductFrozen], [fldProductExport]" _
					  & ", [fldMSAYakinikuGradeID], [fldMSAShabuShabuGradeID], [ProductIsSynch], [ProductLabel] FROM [PRODUCT]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 15

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					GetDataSetSort = New clsIxrorioDsPRODUCT
					' Rows go into the dataset's table named "PRODUCT", following the same
					' name-matching rule as in GetDataSet.
					sdaAdapter.Fill(GetDataSetSort, "PRODUCT")

				End Using

			End Using

		Catch exp As Threading.ThreadAbortException

			Throw

		Catch exp As Exception

			' The original exception is kept as InnerException here as well, so callers can still
			' reach the SqlException or the sort-validation error.
			Throw New ApplicationException("clsIxrorioDbPRODUCT.GetDataSet: Error retrieving data from table ""PRODUCT"": " & exp.Message, exp)

		End Try

	End Function

End Class
