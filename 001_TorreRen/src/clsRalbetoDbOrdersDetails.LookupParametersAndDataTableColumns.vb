' Finds OrdersDetails rows in an in-memory typed table by turning SqlParameter lists into
' DataTable.Select filter expressions, and builds SqlParameter objects for each column of that
' table. Each Param function names its parameter "@" plus the column name, and the two finders
' strip that first character to get the column name back, so the same parameter objects can drive
' a SQL command or an in-memory lookup. Nullable Param functions send DBNull.Value for Nothing,
' while the LikeParam functions wrap text in '%' for SQL LIKE searches. The nested typed table
' keeps one DataColumn field per column and exposes each through a read-only property, and its
' public constructor runs InitClass between BeginInit and EndInit.
Imports System.Data.SqlClient

''' <summary>
''' Class generated from table: OrdersDetails
''' </summary>
Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

    #Region "Finder functions"

    ''' <summary>
    ''' Returns a clsRalbetoDrOrdersDetails from the clsRalbetoDtOrdersDetails
    ''' </summary>
    ''' <param name="dtTable">The table to search in</param>
    ''' <param name="aspParams">The parameters to search by (May be empty)</param>
    '''<returns>A specified clsRalbetoDrOrdersDetails or NULL if not found</returns>
    ''' <remarks>As a rule of thumb, parameter names should follow the data-type convention of usrInteger, usrDecimal, etc.</remarks>
    Friend Shared Function LookupDataRowFromTable(dtTable As clsRalbetoDtOrdersDetails, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrOrdersDetails
        ' Collects one "Column = literal" clause per parameter; the clauses are later joined with
        ' AND, so a row must match every parameter to be found.
        Dim aFilters As New List(Of String)
        Dim fltParam As SqlParameter
        Try
            For Each fltParam In aspParams
                ' Precondition: every name must start with '@', because Substring(1) below removes
                ' exactly one character to get the column name.
                If fltParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & fltParam.ParameterName)
                ' Strings are tested before the IsNumeric branch because IsNumeric("42") is True;
                ' testing them first keeps text values quoted.
                If TypeOf fltParam.Value Is String Then
                    ' Embedded quotes are doubled for the expression syntax, e.g. OrderItemNote
                    ' "O'Brien" becomes the clause OrderItemNote = 'O''Brien'.
                    aFilters.Add(fltParam.ParameterName.Substring(1) & " = '" & CStr(fltParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf fltParam.Value Is Boolean Then
                    ' Booleans must be handled before IsNumeric, which returns True for Boolean
                    ' values; CStr gives "True" or "False", so ProductPick True becomes
                    ' ProductPick = True.
                    aFilters.Add(fltParam.ParameterName.Substring(1) & " = " & CStr(CBool(fltParam.Value)))
                ElseIf TypeOf fltParam.Value Is DateTime Then
                    ' Dates go between # delimiters and are formatted with the invariant culture,
                    ' so the month/day/year order the expression parser reads does not change with
                    ' the thread culture.
                    aFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, fltParam.ParameterName.Substring(1) & " = #{0}#", fltParam.Value))
                ElseIf IsNumeric(fltParam.Value) Then
                    ' Invariant number formatting keeps '.' as the decimal separator, e.g.
                    ' ItemUnitPrice 12.5 becomes ItemUnitPrice = 12.5 even under a culture that
                    ' writes 12,5.
                    aFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, fltParam.ParameterName.Substring(1) & " = {0}", fltParam.Value))
                ElseIf TypeOf fltParam.Value Is Guid Then
                    ' Guids are written as quoted text, the same way as strings.
                    aFilters.Add(fltParam.ParameterName.Substring(1) & " = '" & fltParam.Value.ToString() & "'")
                Else
                    ' Any other value type ends here, including DBNull.Value from the nullable
                    ' Param functions; a value of Nothing also reaches this line, and its GetType
                    ' call fails, which the outer Catch reports as an ApplicationException.
                    Throw New ApplicationException("Cannot select by data type '" & fltParam.Value.GetType().ToString() & "' on field [" & fltParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the joined expression is empty and Select returns every row, so
            ' this method then returns the table's first row.
            Dim foundRows As clsRalbetoDrOrdersDetails() = CType(dtTable.Select(String.Join(" AND ", aFilters.ToArray())), clsRalbetoDrOrdersDetails())
            ' Returns Nothing when no row matches, so callers must check the result before using
            ' it.
            If foundRows Is Nothing OrElse foundRows.Length = 0 Then
                Return Nothing
            Else
                ' Only the first match is returned; any further rows that satisfy the filter are
                ' ignored.
                Return foundRows(0)
            End If
        Catch ex As Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so the wrapping below does not hide them.
            Throw
        Catch ex As Exception
            ' Other failures, such as a bad parameter or an unknown column name in the expression,
            ' become one ApplicationException naming the method and table, with the original kept
            ' as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.LookupDataRowFromTable: Error filtering data in table ""OrdersDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsRalbetoDtOrdersDetails from the clsRalbetoDtOrdersDetails
    ''' </summary>
    ''' <param name="dtTable">The table to search in</param>
    ''' <param name="aspParams">The parameters to search by (May be empty)</param>
    '''<returns>A specified clsRalbetoDtOrdersDetails or NULL if not found</returns>
    ''' <remarks>As a rule of thumb, parameter names should follow the data-type convention of usrInteger, usrDecimal, etc.</remarks>
    Friend Shared Function LookupDataTableFromTable(dtTable As clsRalbetoDtOrdersDetails, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtOrdersDetails
        ' Builds filters exactly as LookupDataRowFromTable does; the type branches in both methods
        ' must be kept in step or the two finders will match different rows for the same
        ' parameters.
        Dim aFilters As New List(Of String)
        Dim fltParam As SqlParameter
        Dim outputTable As clsRalbetoDtOrdersDetails
        Try
            ' The result table comes from the parameterless constructor, so it has this class's
            ' column layout and the table name "OrdersDetails".
            outputTable = New clsRalbetoDtOrdersDetails
            For Each fltParam In aspParams
                ' Same rule as in the row finder: Substring(1) relies on the leading '@'.
                If fltParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & fltParam.ParameterName)
                ' String is tested before IsNumeric, as in the row finder, so numeric-looking text
                ' stays quoted.
                If TypeOf fltParam.Value Is String Then
                    aFilters.Add(fltParam.ParameterName.Substring(1) & " = '" & CStr(fltParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf fltParam.Value Is Boolean Then
                    ' Boolean is tested before IsNumeric for the same reason as in the row finder.
                    aFilters.Add(fltParam.ParameterName.Substring(1) & " = " & CStr(CBool(fltParam.Value)))
                ElseIf TypeOf fltParam.Value Is DateTime Then
                    ' Invariant culture keeps the # date literal readable by the expression
                    ' parser.
                    aFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, fltParam.ParameterName.Substring(1) & " = #{0}#", fltParam.Value))
                ElseIf IsNumeric(fltParam.Value) Then
                    ' Invariant number format keeps '.' as the decimal separator.
                    aFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, fltParam.ParameterName.Substring(1) & " = {0}", fltParam.Value))
                ElseIf TypeOf fltParam.Value Is Guid Then
                    aFilters.Add(fltParam.ParameterName.Substring(1) & " = '" & fltParam.Value.ToString() & "'")
                Else
                    ' DBNull.Value and other unsupported types stop the lookup here.
                    Throw New ApplicationException("Cannot select by data type '" & fltParam.Value.GetType().ToString() & "' on field [" & fltParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' An empty parameter list yields an empty filter, so every row of dtTable is copied.
            Dim foundRows As clsRalbetoDrOrdersDetails() = CType(dtTable.Select(String.Join(" AND ", aFilters.ToArray())), clsRalbetoDrOrdersDetails())
            If foundRows IsNot Nothing Then
                For Each dr As clsRalbetoDrOrdersDetails In foundRows
                    ' ImportRow copies each matched row, keeping its values and row state, so
                    ' dtTable itself is left unchanged.
                    outputTable.ImportRow(dr)
                Next
            End If
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.LookupDataTableFromTable: Error filtering data in table ""OrdersDetails"": " & ex.Message, ex)
        End Try
        ' Unlike the row finder, a successful call never returns Nothing: no match gives an empty
        ' table.
        Return outputTable
    End Function

    #End Region

    #Region "Param functions"

    ''' <summary>
    ''' Create a parameter for field OrderID
    ''' Returns a System.Int32 value
    ''' </summary>
    Friend Shared Function ParamOrderID(intOrderID As Int32) As SqlParameter
        ' The name is "@" plus the column name, which is what the finders rely on: ParamOrderID(5)
        ' becomes the filter OrderID = 5.
        Return New SqlParameter With {.ParameterName = "@OrderID", .SqlDbType = SqlDbType.Int, .Value = intOrderID}
    End Function

    ''' <summary>
    ''' Create a parameter for field ProductID
    ''' Returns a System.Int32 value
    ''' </summary>
    Friend Shared Function ParamProductID(intProductID As Int32) As SqlParameter
        ' Int32 maps to SqlDbType.Int; in the finders it takes the invariant numeric branch.
        Return New SqlParameter With {.ParameterName = "@ProductID", .SqlDbType = SqlDbType.Int, .Value = intProductID}
    End Function

    ''' <summary>
    ''' Create a parameter for field OrderItemType
    ''' Returns a System.String value
    ''' </summary>
    Friend Shared Function ParamOrderItemType(strOrderItemType As String) As SqlParameter
        ' A Nothing string is stored as-is rather than turned into DBNull.Value, unlike
        ' ParamOrderItemPickInfo.
        Return New SqlParameter With {.ParameterName = "@OrderItemType", .SqlDbType = SqlDbType.VarChar, .Value = strOrderItemType}
    End Function

    ''' <summary>
    ''' The argument must not be Nothing, because Replace is called on it.
    ''' </summary>
    Friend Shared Function LikeParamOrderItemType(strOrderItemType As String) As SqlParameter
        ' '[' is escaped first; doing it later would re-escape the brackets added for '%' and '_'.
        ' Example: "10%_off" becomes "%10[%][_]off%", so LIKE matches that literal text anywhere
        ' in the column.
        Return New SqlParameter With {.ParameterName = "@OrderItemType", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strOrderItemType.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    ''' <summary>
    ''' Create a parameter for field ItemUnitPrice
    ''' Returns a System.Decimal value
    ''' </summary>
    Friend Shared Function ParamItemUnitPrice(decItemUnitPrice As Decimal) As SqlParameter
        ' SqlDbType.Money is a fixed-point type with four decimal places, so finer decimal
        ' fractions are not kept by the server.
        Return New SqlParameter With {.ParameterName = "@ItemUnitPrice", .SqlDbType = SqlDbType.Money, .Value = decItemUnitPrice}
    End Function

    ''' <summary>
    ''' Create a parameter for field ItemQuantity
    ''' Returns a System.Decimal value
    ''' </summary>
    Friend Shared Function ParamItemQuantity(decItemQuantity As Decimal?) As SqlParameter
        ' Nothing maps to DBNull.Value so SQL receives NULL; SqlDbType is set explicitly because
        ' DBNull.Value carries no type to infer from.
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@ItemQuantity"
        prmParam.SqlDbType = SqlDbType.Decimal
        If decItemQuantity Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            ' A value set here is numeric, so the finders can filter on it; the DBNull case above
            ' cannot be used with them.
            prmParam.Value = decItemQuantity
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Create a parameter for field OrderItemWeight
    ''' Returns a System.Decimal value
    ''' </summary>
    Friend Shared Function ParamOrderItemWeight(decOrderItemWeight As Decimal?) As SqlParameter
        ' Same Nothing-to-DBNull mapping as ParamItemQuantity.
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrderItemWeight"
        prmParam.SqlDbType = SqlDbType.Decimal
        If decOrderItemWeight Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = decOrderItemWeight
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Create a parameter for field OrderItemQuantity
    ''' Returns a System.Decimal value
    ''' </summary>
    Friend Shared Function ParamOrderItemQuantity(decOrderItemQuantity As Decimal?) As SqlParameter
        ' Same Nothing-to-DBNull mapping, typed as Decimal.
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrderItemQuantity"
        prmParam.SqlDbType = SqlDbType.Decimal
        If decOrderItemQuantity Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = decOrderItemQuantity
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Create a parameter for field ProductPick
    ''' Returns a System.Boolean value
    ''' </summary>
    Friend Shared Function ParamProductPick(blnProductPick As Boolean) As SqlParameter
        ' Boolean maps to SqlDbType.Bit; in the finders, True becomes the clause ProductPick =
        ' True.
        Return New SqlParameter With {.ParameterName = "@ProductPick", .SqlDbType = SqlDbType.Bit, .Value = blnProductPick}
    End Function

    ''' <summary>
    ''' Create a parameter for field PriceChangeReason
    ''' Returns a System.String value
    ''' </summary>
    Friend Shared Function ParamPriceChangeReason(strPriceChangeReason As String) As SqlParameter
        ' Nothing is passed through unchanged here, as in ParamOrderItemType.
        Return New SqlParameter With {.ParameterName = "@PriceChangeReason", .SqlDbType = SqlDbType.VarChar, .Value = strPriceChangeReason}
    End Function

    ''' <summary>
    ''' The argument must not be Nothing; the same escaping order applies as in
    ''' LikeParamOrderItemType.
    ''' </summary>
    Friend Shared Function LikeParamPriceChangeReason(strPriceChangeReason As String) As SqlParameter
        ' Example: "a_b" becomes "%a[_]b%", so '_' matches only itself rather than any single
        ' character.
        Return New SqlParameter With {.ParameterName = "@PriceChangeReason", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strPriceChangeReason.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    ''' <summary>
    ''' Create a parameter for field OrderItemWeightBased
    ''' Returns a System.Boolean value
    ''' </summary>
    Friend Shared Function ParamOrderItemWeightBased(blnOrderItemWeightBased As Boolean) As SqlParameter
        ' Non-nullable Boolean, so this parameter is never NULL.
        Return New SqlParameter With {.ParameterName = "@OrderItemWeightBased", .SqlDbType = SqlDbType.Bit, .Value = blnOrderItemWeightBased}
    End Function

    ''' <summary>
    ''' Create a parameter for field InPickingList
    ''' Returns a System.Boolean value
    ''' </summary>
    Friend Shared Function ParamInPickingList(blnInPickingList As Boolean) As SqlParameter
        ' Bit typed like the other Boolean parameters.
        Return New SqlParameter With {.ParameterName = "@InPickingList", .SqlDbType = SqlDbType.Bit, .Value = blnInPickingList}
    End Function

    ''' <summary>
    ''' Create a parameter for field OrderItemNote
    ''' Returns a System.String value
    ''' </summary>
    Friend Shared Function ParamOrderItemNote(strOrderItemNote As String) As SqlParameter
        ' A Nothing note stays Nothing rather than becoming DBNull.Value.
        Return New SqlParameter With {.ParameterName = "@OrderItemNote", .SqlDbType = SqlDbType.VarChar, .Value = strOrderItemNote}
    End Function

    ''' <summary>
    ''' The argument must not be Nothing, because Replace is called on it.
    ''' </summary>
    Friend Shared Function LikeParamOrderItemNote(strOrderItemNote As String) As SqlParameter
        ' Escapes '[', '%' and '_' so user text is matched literally inside the surrounding '%'
        ' wildcards.
        Return New SqlParameter With {.ParameterName = "@OrderItemNote", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strOrderItemNote.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    ''' <summary>
    ''' Create a parameter for field OrderDetailsID
    ''' Returns a System.Int32 value
    ''' </summary>
    Friend Shared Function ParamOrderDetailsID(intOrderDetailsID As Int32?) As SqlParameter
        ' The nullable ID lets callers send NULL explicitly by passing Nothing.
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrderDetailsID"
        prmParam.SqlDbType = SqlDbType.Int
        If intOrderDetailsID Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = intOrderDetailsID
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Create a parameter for field OrderItemPickInfo
    ''' Returns a System.String value
    ''' </summary>
    Friend Shared Function ParamOrderItemPickInfo(strOrderItemPickInfo As String) As SqlParameter
        ' Unlike ParamOrderItemNote, this string parameter maps Nothing to DBNull.Value.
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrderItemPickInfo"
        prmParam.SqlDbType = SqlDbType.VarChar
        ' Only Nothing becomes NULL; an empty string is still sent as a value.
        If strOrderItemPickInfo Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = strOrderItemPickInfo
        End If
        Return prmParam
    End Function

    Friend Shared Function LikeParamOrderItemPickInfo(strOrderItemPickInfo As String) As SqlParameter
        ' This LIKE version does not map Nothing to DBNull; a Nothing argument fails at Replace.
        Return New SqlParameter With {.ParameterName = "@OrderItemPickInfo", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strOrderItemPickInfo.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    ''' <summary>
    ''' Create a parameter for field OrderItemCost
    ''' Returns a System.Decimal value
    ''' </summary>
    Friend Shared Function ParamOrderItemCost(decOrderItemCost As Decimal?) As SqlParameter
        ' Same DBNull mapping as the other nullable Decimal parameters.
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrderItemCost"
        prmParam.SqlDbType = SqlDbType.Decimal
        If decOrderItemCost Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = decOrderItemCost
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Create a parameter for field OrderItemStatusCode
    ''' Returns a System.String value
    ''' </summary>
    Friend Shared Function ParamOrderItemStatusCode(strOrderItemStatusCode As String) As SqlParameter
        ' Nothing maps to DBNull.Value; an empty string is sent unchanged.
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrderItemStatusCode"
        prmParam.SqlDbType = SqlDbType.VarChar
        If strOrderItemStatusCode Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = strOrderItemStatusCode
        End If
        Return prmParam
    End Function

    Friend Shared Function LikeParamOrderItemStatusCode(strOrderItemStatusCode As String) As SqlParameter
        ' Wraps and escapes the text for a contains-style LIKE search on the status code.
        Return New SqlParameter With {.ParameterName = "@OrderItemStatusCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strOrderItemStatusCode.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    ''' <summary>
    ''' Create a parameter for field OrderItemReady
    ''' Returns a System.Boolean value
    ''' </summary>
    Friend Shared Function ParamOrderItemReady(blnOrderItemReady As Boolean?) As SqlParameter
        ' A nullable Boolean lets a caller send NULL, which a plain Bit parameter such as
        ' ParamProductPick cannot.
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrderItemReady"
        prmParam.SqlDbType = SqlDbType.Bit
        If blnOrderItemReady Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            ' The boxed Boolean takes the finders' Boolean branch; DBNull.Value from the branch
            ' above does not.
            prmParam.Value = blnOrderItemReady
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Create a parameter for field OrderItemIsProduced
    ''' Returns a System.Boolean value
    ''' </summary>
    Friend Shared Function ParamOrderItemIsProduced(blnOrderItemIsProduced As Boolean?) As SqlParameter
        ' Same three-state mapping as ParamOrderItemReady.
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrderItemIsProduced"
        prmParam.SqlDbType = SqlDbType.Bit
        If blnOrderItemIsProduced Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = blnOrderItemIsProduced
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Create a parameter for field OrdersDetailMinBBD
    ''' Returns a System.DateTime value
    ''' </summary>
    Friend Shared Function ParamOrdersDetailMinBBD(dtOrdersDetailMinBBD As DateTime?) As SqlParameter
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrdersDetailMinBBD"
        ' In the finders a DateTime value becomes an invariant-formatted #date# literal.
        prmParam.SqlDbType = SqlDbType.DateTime
        If dtOrdersDetailMinBBD Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = dtOrdersDetailMinBBD
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Create a parameter for field OrdersDetailMaxBBD
    ''' Returns a System.DateTime value
    ''' </summary>
    Friend Shared Function ParamOrdersDetailMaxBBD(dtOrdersDetailMaxBBD As DateTime?) As SqlParameter
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrdersDetailMaxBBD"
        ' Same nullable DateTime mapping as ParamOrdersDetailMinBBD.
        prmParam.SqlDbType = SqlDbType.DateTime
        If dtOrdersDetailMaxBBD Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = dtOrdersDetailMaxBBD
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Create a parameter for field OrdersDetailBatchNo
    ''' Returns a System.String value
    ''' </summary>
    Friend Shared Function ParamOrdersDetailBatchNo(strOrdersDetailBatchNo As String) As SqlParameter
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrdersDetailBatchNo"
        ' NVarChar sends Unicode text, unlike the VarChar string parameters above.
        prmParam.SqlDbType = SqlDbType.NVarChar
        If strOrdersDetailBatchNo Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = strOrdersDetailBatchNo
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' The argument must not be Nothing, because Replace is called on it.
    ''' </summary>
    Friend Shared Function LikeParamOrdersDetailBatchNo(strOrdersDetailBatchNo As String) As SqlParameter
        ' Keeps the NVarChar type of ParamOrdersDetailBatchNo so the LIKE value is sent as
        ' Unicode.
        Return New SqlParameter With {.ParameterName = "@OrdersDetailBatchNo", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & strOrdersDetailBatchNo.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    ''' <summary>
    ''' Create a parameter for field OrdersDetailLock
    ''' Returns a System.Boolean value
    ''' </summary>
    Friend Shared Function ParamOrdersDetailLock(blnOrdersDetailLock As Boolean?) As SqlParameter
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrdersDetailLock"
        prmParam.SqlDbType = SqlDbType.Bit
        If blnOrdersDetailLock Is Nothing Then
            ' Nothing becomes SQL NULL rather than False.
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = blnOrdersDetailLock
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Create a parameter for field OrdersDetailLockDate
    ''' Returns a System.DateTime value
    ''' </summary>
    Friend Shared Function ParamOrdersDetailLockDate(dtOrdersDetailLockDate As DateTime?) As SqlParameter
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrdersDetailLockDate"
        prmParam.SqlDbType = SqlDbType.DateTime
        If dtOrdersDetailLockDate Is Nothing Then
            ' Nullable DateTime, so NULL can be sent for the lock date.
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = dtOrdersDetailLockDate
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Create a parameter for field OrdersDetailLockMachine
    ''' Returns a System.String value
    ''' </summary>
    Friend Shared Function ParamOrdersDetailLockMachine(strOrdersDetailLockMachine As String) As SqlParameter
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrdersDetailLockMachine"
        ' Unicode string with Nothing mapped to DBNull.Value.
        prmParam.SqlDbType = SqlDbType.NVarChar
        If strOrdersDetailLockMachine Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = strOrdersDetailLockMachine
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' The argument must not be Nothing, because Replace is called on it.
    ''' </summary>
    Friend Shared Function LikeParamOrdersDetailLockMachine(strOrdersDetailLockMachine As String) As SqlParameter
        ' NVarChar, matching ParamOrdersDetailLockMachine.
        Return New SqlParameter With {.ParameterName = "@OrdersDetailLockMachine", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & strOrdersDetailLockMachine.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    ''' <summary>
    ''' Create a parameter for field OrdersDetailLevelUpdated
    ''' Returns a System.Boolean value
    ''' </summary>
    Friend Shared Function ParamOrdersDetailLevelUpdated(blnOrdersDetailLevelUpdated As Boolean?) As SqlParameter
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrdersDetailLevelUpdated"
        prmParam.SqlDbType = SqlDbType.Bit
        If blnOrdersDetailLevelUpdated Is Nothing Then
            ' Same three-state Bit mapping as the other nullable Booleans.
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = blnOrdersDetailLevelUpdated
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Create a parameter for field OrdersDetailCartonCount
    ''' Returns a System.Int32 value
    ''' </summary>
    Friend Shared Function ParamOrdersDetailCartonCount(intOrdersDetailCartonCount As Int32?) As SqlParameter
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrdersDetailCartonCount"
        prmParam.SqlDbType = SqlDbType.Int
        ' Nullable Int32; Nothing becomes SQL NULL rather than 0.
        If intOrdersDetailCartonCount Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = intOrdersDetailCartonCount
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Create a parameter for field OrdersDetailCartonPicked
    ''' Returns a System.Int32 value
    ''' </summary>
    Friend Shared Function ParamOrdersDetailCartonPicked(intOrdersDetailCartonPicked As Int32?) As SqlParameter
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrdersDetailCartonPicked"
        prmParam.SqlDbType = SqlDbType.Int
        ' Same mapping as ParamOrdersDetailCartonCount.
        If intOrdersDetailCartonPicked Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = intOrdersDetailCartonPicked
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Create a parameter for field OrdersDetailOnlineLineID
    ''' Returns a System.Int64 value
    ''' </summary>
    Friend Shared Function ParamOrdersDetailOnlineLineID(lngOrdersDetailOnlineLineID As Int64?) As SqlParameter
        Dim prmParam As New SqlParameter()
        prmParam.ParameterName = "@OrdersDetailOnlineLineID"
        ' Int64 maps to SqlDbType.BigInt; in the finders it takes the invariant numeric branch
        ' like Int32.
        prmParam.SqlDbType = SqlDbType.BigInt
        If lngOrdersDetailOnlineLineID Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = lngOrdersDetailOnlineLineID
        End If
        Return prmParam
    End Function

    #End Region

    Partial Friend Class clsRalbetoDtOrdersDetails
        Inherits TypedTableBase(Of clsRalbetoDrOrdersDetails)

        ''' <summary>
        ''' Each field holds one column object of this table; the read-only properties below return
        ''' these fields, giving typed access without looking columns up by name.
        ''' </summary>
        Private m_dcOrderID As DataColumn
        Private m_dcProductID As DataColumn
        Private m_dcOrderItemType As DataColumn
        Private m_dcItemUnitPrice As DataColumn
        Private m_dcItemQuantity As DataColumn
        Private m_dcOrderItemWeight As DataColumn
        Private m_dcOrderItemQuantity As DataColumn
        Private m_dcProductPick As DataColumn
        Private m_dcPriceChangeReason As DataColumn
        Private m_dcOrderItemWeightBased As DataColumn
        Private m_dcInPickingList As DataColumn
        Private m_dcOrderItemNote As DataColumn
        Private m_dcOrderDetailsID As DataColumn
        Private m_dcOrderItemPickInfo As DataColumn
        Private m_dcOrderItemCost As DataColumn
        Private m_dcOrderItemStatusCode As DataColumn
        Private m_dcOrderItemReady As DataColumn
        Private m_dcOrderItemIsProduced As DataColumn
        Private m_dcOrdersDetailMinBBD As DataColumn
        Private m_dcOrdersDetailMaxBBD As DataColumn
        Private m_dcOrdersDetailBatchNo As DataColumn
        Private m_dcOrdersDetailLock As DataColumn
        Private m_dcOrdersDetailLockDate As DataColumn
        Private m_dcOrdersDetailLockMachine As DataColumn
        Private m_dcOrdersDetailLevelUpdated As DataColumn
        Private m_dcOrdersDetailCartonCount As DataColumn
        Private m_dcOrdersDetailCartonPicked As DataColumn
        Private m_dcOrdersDetailOnlineLineID As DataColumn

        ''' <summary>
        ''' The table name is set before initialisation and matches the name used in the finders'
        ''' error messages.
        ''' </summary>
        Public Sub New()
            Me.TableName = "OrdersDetails"
            ' BeginInit and EndInit bracket InitClass, so column setup is treated as one
            ' initialisation step.
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings only, not columns or rows; table.DataSet must not be
        ''' Nothing, because it is read in every comparison.
        ''' </summary>
        Friend Sub New(table As DataTable)
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only when they differ from the
            ' DataSet's, so a table that follows its DataSet's defaults keeps following them.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied unconditionally.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Used during deserialization: InitVars runs only after MyBase.New has restored the table
        ''' from the serialized data.
        ''' </summary>
        Protected Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Returns the stored column object; the same pattern holds for each column property below.
        ''' </summary>
        Public ReadOnly Property OrderIDColumn As DataColumn
            Get
                Return m_dcOrderID
            End Get
        End Property

        Public ReadOnly Property ProductIDColumn As DataColumn
            Get
                Return m_dcProductID
            End Get
        End Property

        Public ReadOnly Property OrderItemTypeColumn As DataColumn
            Get
                Return m_dcOrderItemType
            End Get
        End Property

        Public ReadOnly Property ItemUnitPriceColumn As DataColumn
            Get
                Return m_dcItemUnitPrice
            End Get
        End Property

        Public ReadOnly Property ItemQuantityColumn As DataColumn
            Get
                Return m_dcItemQuantity
            End Get
        End Property

        Public ReadOnly Property OrderItemWeightColumn As DataColumn
            Get
                Return m_dcOrderItemWeight
            End Get
        End Property

        Public ReadOnly Property OrderItemQuantityColumn As DataColumn
            Get
                Return m_dcOrderItemQuantity
            End Get
        End Property

        Public ReadOnly Property ProductPickColumn As DataColumn
            Get
                Return m_dcProductPick
            End Get
        End Property

        Public ReadOnly Property PriceChangeReasonColumn As DataColumn
            Get
                Return m_dcPriceChangeReason
            End Get
        End Property

        Public ReadOnly Property OrderItemWeightBasedColumn As DataColumn
            Get
                Return m_dcOrderItemWeightBased
            End Get
        End Property

        Public ReadOnly Property InPickingListColumn As DataColumn
            Get
                Return m_dcInPickingList
            End Get
        End Property

        Public ReadOnly Property OrderItemNoteColumn As DataColumn
            Get
                Return m_dcOrderItemNote
            End Get
        End Property

        Public ReadOnly Property OrderDetailsIDColumn As DataColumn
            Get
                Return m_dcOrderDetailsID
            End Get
        End Property

        Public ReadOnly Property OrderItemPickInfoColumn As DataColumn
            Get
                Return m_dcOrderItemPickInfo
            End Get
        End Property

        Public ReadOnly Property OrderItemCostColumn As DataColumn
            Get
                Return m_dcOrderItemCost
            End Get
        End Property

        Public ReadOnly Property OrderItemStatusCodeColumn As DataColumn
            Get
                Return m_dcOrderItemStatusCode
            End Get
        End Property

        Public ReadOnly Property OrderItemReadyColumn As DataColumn
            Get
                Return m_dcOrderItemReady
            End Get
        End Property

        Public ReadOnly Property OrderItemIsProducedColumn As DataColumn
            Get
                Return m_dcOrderItemIsProduced
            End Get
        End Property

        Public ReadOnly Property OrdersDetailMinBBDColumn As DataColumn
            Get
                Return m_dcOrdersDetailMinBBD
            End Get
        End Property

        Public ReadOnly Property OrdersDetailMaxBBDColumn As DataColumn
            Get
                Return m_dcOrdersDetailMaxBBD
            End Get
        End Property

        Public ReadOnly Property OrdersDetailBatchNoColumn As DataColumn
            Get
                Return m_dcOrdersDetailBatchNo
            End Get
        End Property

        Public ReadOnly Property OrdersDetailLockColumn As DataColumn
            Get
                Return m_dcOrdersDetailLock
            End Get
        End Property

        Public ReadOnly Property OrdersDetailLockDateColumn As DataColumn
            Get
                Return m_dcOrdersDetailLockDate
            End Get
        End Property

        Public ReadOnly Property OrdersDetailLockMachineColumn As DataColumn
            Get
                Return m_dcOrdersDetailLockMachine
            End Get
        End Property

        Public ReadOnly Property OrdersDetailLevelUpdatedColumn As DataColumn
            Get
                Return m_dcOrdersDetailLevelUpdated
            End Get
        End Property

        Public ReadOnly Property OrdersDetailCartonCountColumn As DataColumn
            Get
                Return m_dcOrdersDetailCartonCount
            End Get
        End Property

        Public ReadOnly Property OrdersDetailCartonPickedColumn As DataColumn
            Get
                Return m_dcOrdersDetailCartonPicked
            End Get
        End Property

        Public ReadOnly Property OrdersDetailOnlineLineIDColumn As DataColumn
            Get
                Return m_dcOrdersDetailOnlineLineID
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at the given index to the row type; an index outside 0 to Count - 1 fails
        ''' in Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(index As Int32) As clsRalbetoDrOrdersDetails
            Get
                Return CType(Me.Rows(index), clsRalbetoDrOrdersDetails)
            End Get
        End Property

        ''' <summary>
        ''' Count is the number of rows, including rows marked as deleted that are still in Rows.
        ''' </summary>
        Public ReadOnly Property Count As Int32
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Paired row events: the -ing events belong before a change or deletion and the -ed events
        ''' after it, all typed with this table's row-change handler.
        ''' </summary>
        Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler

        Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler

        Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

        Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler

    End Class

End Class
