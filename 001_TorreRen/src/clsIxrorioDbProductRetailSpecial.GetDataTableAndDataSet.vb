' Reads rows from the ProductRetailSpecial table into a typed DataTable or typed DataSet, with
' several ways to filter and sort. Every method builds the same thirteen-column SELECT and then
' adds one of three kinds of filter. The filter can be built from the caller's SqlParameters,
' using equality or, in the Like variants, LIKE for string values. It can instead be a fixed
' product-code-and-company filter, or there can be none. Sort variants then add an ORDER BY clause
' that must first pass ValidateOrderBy. The command runs through a SqlDataAdapter with a 15-second
' timeout on a connection the caller owns. Any failure except a thread abort comes back as an
' ApplicationException that wraps the original error.
Partial Friend NotInheritable Class clsIxrorioDbProductRetailSpecial
#Region " Typed get "
    ''' <summary>
    ''' Guards the one piece of SQL text that callers supply directly. The Sort variants concatenate
    ''' the ORDER BY text into the statement, unlike filter values, which travel as parameters.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' The pattern accepts one or more comma-separated word-character names, each optionally in
        ' square brackets and optionally followed by ASC or DESC in any case, with surrounding
        ' whitespace allowed. For example, "fldProductCode desc,
        ' [fldProductRetailSpecialStartDate]" passes. "fldProductCode; SELECT 1" fails on the
        ' semicolon, and "" or "   " fails because at least one name character is required.
        ' Nothing is passed through without a match.
        If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' Because every caller invokes this inside its Try block, this ArgumentException never
            ' reaches the caller directly. The generic Catch wraps it in an ApplicationException,
            ' with this exception as the inner one.
            Throw New System.ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The text is returned exactly as given, with no trimming or case changes, so the caller's
        ' spacing ends up in the SQL.
        Return strOrderBy
    End Function 'ValidateOrderBy

    ''' <summary>
    ''' Returns every row of the table, with no filter and no guaranteed order. The row order is
    ''' whatever the server produces.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection _
    ) As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial

        ' Every method shares this same Try shape, with one rethrow branch for thread aborts and
        ' one wrapping branch for everything else.
        Try
            ' The adapter matches result columns to the typed table's columns by name. Renaming or
            ' removing an entry here must be mirrored in the typed table, or the column will not
            ' line up with the typed accessors.
            Dim strSql As String = "SELECT " & _
                    "[fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial]"

            ' Both the command and the adapter are disposed when the block ends, but the
            ' connection is not. The caller keeps ownership of the connection and must close it.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                ' Value in seconds. A query that runs longer raises a SqlException, which the
                ' generic Catch below wraps like any other failure.
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Assigning to the function name sets the return value before Fill runs. If
                    ' Fill then throws, the Catch raises an exception instead, so a half-filled
                    ' table is never returned.
                    GetDataTable = New clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
                    ' Fill opens the connection itself if it is closed and closes it again
                    ' afterwards. If the caller passed it already open, Fill leaves it open.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort keeps its own type. It is not buried
            ' inside the ApplicationException built by the next branch.
            Throw
        Catch exp As Exception
            ' The original message is copied into the new text and the original exception is kept
            ' as InnerException, so SQL error details stay available to callers.
            Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & exp.Message, exp)
        End Try
    End Function 'GetDataTable

    ''' <summary>
    ''' Same query as the unfiltered GetDataTable, followed by a caller-chosen ORDER BY. Sorting is
    ''' done by the server rather than in the DataTable.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection _
    ) As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial

        Try
            ' ValidateOrderBy runs while this string is being built, so an invalid sort clause
            ' fails before any command object is created or the connection is touched.
            Dim strSql As String = "SELECT " & _
                    "[fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial]" & _
                    " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' From here on the method is identical to the unsorted version. Only the SQL text
            ' differs.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & exp.Message, exp)
        End Try
    End Function 'GetDataTableSort

    ''' <summary>
    ''' Filters on caller-supplied parameters. Each parameter's name, minus its "@", must be a
    ''' column of the table, and all conditions must hold together.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
    ) As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial

        Try
            ' Collects one condition per parameter, which are later joined with AND.
            Dim lstrParams As New Generic.List(Of String)
            Dim strSql As String = "SELECT " & _
                    "[fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial]"

            Dim spParam As System.Data.SqlClient.SqlParameter
            ' Passing Nothing as the whole array (rather than no arguments) makes For Each throw a
            ' NullReferenceException, which ends up wrapped by the generic Catch.
            For Each spParam In aspParams
                ' The name is used both as the column name and as the SQL placeholder, so it must
                ' carry the "@" prefix that SQL Server placeholders need.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips "@" from both ends, so "@fldProductCode" becomes "[fldProductCode] =
                ' @fldProductCode". A name that is not a real column fails only when the server
                ' runs the statement.
                lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            ' With two parameters such as @fldProductCode and @fldProductRetailSpecialActive, this
            ' gives " WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialActive]
            ' = @fldProductRetailSpecialActive". With no parameters there is no WHERE clause, and
            ' the whole table is returned.
            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' The caller's own SqlParameter objects are attached, so their values, types and
                ' sizes go to the server as the caller set them.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & exp.Message, exp)
        End Try
    End Function 'GetDataTable

    ''' <summary>
    ''' Combines parameter filtering with sorting. WHERE must come before ORDER BY in SQL, which is
    ''' why the sort clause is appended only after the filter.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
    ) As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial

        Try
            ' Same condition-building as the unsorted parameter overload. Only the trailing ORDER
            ' BY differs.
            Dim lstrParams As New Generic.List(Of String)
            Dim strSql As String = "SELECT " & _
                    "[fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial]"

            Dim spParam As System.Data.SqlClient.SqlParameter
            For Each spParam In aspParams
                ' Same "@" requirement as the other parameter overloads. A bad name aborts the
                ' call before the sort text is even checked.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            ' Both branches are possible. With no parameters the statement is just SELECT ...
            ' ORDER BY, a sorted read of the whole table.
            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")
            ' Validated after the WHERE clause is built. Either check can fail the call, and both
            ' failures are wrapped the same way.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' Parameters are attached only after all the SQL text is complete, because the
                ' text does not depend on their values, only on their names.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & exp.Message, exp)
        End Try
    End Function 'GetDataTableSort

    ''' <summary>
    ''' Like the parameter overload of GetDataTable, except that string-valued parameters match by
    ''' pattern instead of by equality.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLike( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
    ) As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial

        Try
            Dim lstrParams As New Generic.List(Of String)
            Dim strSql As String = "SELECT " & _
                    "[fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial]"

            Dim spParam As System.Data.SqlClient.SqlParameter
            ' The comparison operator is chosen per parameter from the runtime type of its Value,
            ' so one call can mix pattern and exact matches.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value produces "[column] LIKE @name". For example, @fldProductCode set
                ' to "AB%" returns codes that start with "AB". The caller supplies any wildcards,
                ' and without them LIKE compares the whole value.
                If TypeOf spParam.Value Is String Then
                    lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, including numbers, dates, booleans and DBNull, fall back
                    ' to "=". A numeric code stored in a String would still take the LIKE branch.
                    lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are always joined with AND, so every pattern and equality must match for
            ' a row to be returned.
            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' Values are bound unchanged. Wildcard characters inside them act as patterns, and
                ' no escaping is added.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & exp.Message, exp)
        End Try
    End Function 'GetDataTableLike

    ''' <summary>
    ''' Combines the per-parameter LIKE-or-equals filter with a validated ORDER BY appended after
    ''' the WHERE clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
    ) As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial

        Try
            Dim lstrParams As New Generic.List(Of String)
            Dim strSql As String = "SELECT " & _
                    "[fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial]"

            Dim spParam As System.Data.SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same type test as GetDataTableLike. A String value selects LIKE, and anything
                ' else selects "=".
                If TypeOf spParam.Value Is String Then
                    lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")
            ' The sort text goes through ValidateOrderBy like every other Sort variant. An invalid
            ' clause ends in the wrapped exception, never in a partly built query.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
                    ' The table is filled in the server's sort order. Later changes to the
                    ' DataTable do not re-sort it.
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & exp.Message, exp)
        End Try
    End Function 'GetDataTableLikeSort

    ''' <summary>
    ''' Looks rows up by product code and company ID together, with both values bound as parameters
    ''' rather than placed in the SQL text.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal strfldProductCode As String, _
        ByVal lngfldProductRetailSpecialCompanyID As Long _
    ) As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial

        Try
            ' The filter is fixed here, so unlike the ParamArray overloads it needs no name checks
            ' and has no empty-filter case.
            Dim strSql As String = "SELECT " & _
                    "[fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial]" & _
                    " WHERE [fldProductCode] = @fldProductCode" & _
                    " AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' AddWithValue infers the SQL type from the .NET value, so a String binds as
                ' nvarchar sized to the value and a Long binds as bigint. A Nothing string gives a
                ' parameter with no value, and the command then fails on the server.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                ' A Long cannot be Nothing, so this parameter is always sent. A value of 0 is
                ' matched literally and is not treated as a wildcard.
                scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & exp.Message, exp)
        End Try
    End Function 'GetDataTable

    ''' <summary>
    ''' Same code-and-company lookup, with a validated ORDER BY appended after the fixed WHERE
    ''' clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal strfldProductCode As String, _
        ByVal lngfldProductRetailSpecialCompanyID As Long _
    ) As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial

        Try
            Dim strSql As String = "SELECT " & _
                    "[fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial]" & _
                    " WHERE [fldProductCode] = @fldProductCode" & _
                    " AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"
            ' Appended only after the complete WHERE clause, because ORDER BY has to come last in
            ' the statement.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & exp.Message, exp)
        End Try
    End Function 'GetDataTableSort

    ''' <summary>
    ''' DataSet counterpart of the unfiltered GetDataTable. Rows land in the typed DataSet's table
    ''' instead of in a stand-alone DataTable.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection _
    ) As clsIxrorioDsProductRetailSpecial

        Try
            Dim strSql As String = "SELECT " & _
                                    "[fldProductCode], " & _
                                    "[fldProductRetailSpecialCompanyID], " & _
                                    "[fldProductRetailSpecialStartDate], " & _
                                    "[fldProductRetailSpecialEndDate], " & _
                                    "[fldProductRetailSpecialPrice], " & _
                                    "[fldProductRetailSpecialDateDependent], " & _
                                    "[fldProductRetailSpecialActive], " & _
                                    "[fldProductRetailSpecialCost], " & _
                                    "[ProductRetailNormalPrice], " & _
                                    "[ProductRetailNormalCost], " & _
                                    "[ProductRetailSpecialPrice], " & _
                                    "[ProductRetailSpecialCost], " & _
                                    "[ProductRetailSpecialModified] " & _
                                    "FROM [ProductRetailSpecial]"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A new typed DataSet is created on every call, so results from separate calls
                    ' are never merged.
                    GetDataSet = New clsIxrorioDsProductRetailSpecial
                    ' Rows go into the table named "ProductRetailSpecial". If the typed DataSet
                    ' has a table by that name it is filled; otherwise Fill adds a new table with
                    ' that name.
                    sdaAdapter.Fill(GetDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' The message names GetDataSet so that DataSet failures can be told apart from
            ' DataTable failures in logs.
            Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & exp.Message, exp)
        End Try
    End Function 'GetDataSet

    ''' <summary>
    ''' Sorted counterpart of GetDataSet. The ORDER BY text is checked by ValidateOrderBy while the
    ''' SQL string is built.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection _
    ) As clsIxrorioDsProductRetailSpecial

        Try
            Dim strSql As String = "SELECT " & _
                    "[fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial]" & _
                    " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsIxrorioDsProductRetailSpecial
                    ' Same table name as the other DataSet methods, so callers find the rows in
                    ' the same place whichever variant they use.
                    sdaAdapter.Fill(GetDataSetSort, "ProductRetailSpecial")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & exp.Message, exp)
        End Try
    End Function 'GetDataSetSort

    ''' <summary>
    ''' DataSet counterpart of the ParamArray GetDataTable. Every parameter becomes an equality
    ''' condition, joined with AND.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
    ) As clsIxrorioDsProductRetailSpecial

        Try
            Dim lstrParams As New Generic.List(Of String)
            Dim strSql As String = "SELECT " & _
                    "[fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial]"

            Dim spParam As System.Data.SqlClient.SqlParameter
            For Each spParam In aspParams
                ' The same "@" rule applies. The first bad name throws immediately, and parameters
                ' already processed are simply discarded.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            ' An empty parameter list leaves the statement unfiltered, so the DataSet receives
            ' every row.
            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsIxrorioDsProductRetailSpecial
                    sdaAdapter.Fill(GetDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & exp.Message, exp)
        End Try
    End Function 'GetDataSet

    ''' <summary>
    ''' Filters by parameter equality into a DataSet and then sorts by the validated clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
    ) As clsIxrorioDsProductRetailSpecial

        Try
            Dim lstrParams As New Generic.List(Of String)
            Dim strSql As String = "SELECT " & _
                    "[fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial]"

            Dim spParam As System.Data.SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            ' Built in the same order as the DataTable version, with WHERE first and the validated
            ' ORDER BY after it.
            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsIxrorioDsProductRetailSpecial
                    ' The sorted rows are stored under "ProductRetailSpecial", like every other
                    ' DataSet variant here.
                    sdaAdapter.Fill(GetDataSetSort, "ProductRetailSpecial")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & exp.Message, exp)
        End Try
    End Function 'GetDataSetSort

    ''' <summary>
    ''' DataSet counterpart of GetDataTableLike. String-valued parameters match with LIKE, and all
    ''' other values match with "=".
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsIxrorioDsProductRetailSpecial

        Try
            Dim lstrParams As New Generic.List(Of String)
            Dim strSql As String = "SELECT " & _
                    "[fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial]"

            Dim spParam As System.Data.SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The operator is decided by Value's runtime type, exactly as in GetDataTableLike.
                ' "10%" as a String gives a pattern, while the number 10 gives an exact match.
                If TypeOf spParam.Value Is String Then
                    lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' All conditions are joined with AND, and no parameters means no WHERE clause.
            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsIxrorioDsProductRetailSpecial
                    ' Filled into the "ProductRetailSpecial" table of a fresh typed DataSet, so
                    ' the caller reads the rows from that table.
                    sdaAdapter.Fill(GetDataSetLike, "ProductRetailSpecial")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Like every method here, the original error is kept as InnerException, and a thread
            ' abort skips this wrapping.
            Throw New System.ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & exp.Message, exp)
        End Try
    End Function 'GetDataSetLike
#End Region 'Typed get
End Class
