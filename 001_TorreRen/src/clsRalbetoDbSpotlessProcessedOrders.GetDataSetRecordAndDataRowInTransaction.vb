Imports Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

#Region " Methods "

    ''' <summary>
    ''' These are the only column names CheckOrderByColumns accepts, and they match the columns every
    ''' SELECT here reads. A column added to the SELECTs cannot be sorted on until it is listed here
    ''' as well.
    ''' </summary>
    Private Shared ReadOnly astrOrderByColumns() As String = {"SpotlessID", "PayloadID", "OrderID", "BuyerOrderID", "SpotlessBranchID", "MincomAxis"}

    ' Accepts only known column names, each optionally followed by ASC or DESC.
    Private Shared Function CheckOrderByColumns(ByVal strOrderBy As String) As String
        ' Rejecting Nothing here gives an ApplicationException instead of the
        ' NullReferenceException that Split would raise on a null string.
        If strOrderBy Is Nothing Then
            Throw New System.ApplicationException("Invalid ORDER BY clause.")
        End If
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splitting only on spaces, with empty entries removed, lets several spaces separate a
            ' column from its direction, so "OrderID    ASC" still yields two words. An empty
            ' term, such as the one after the trailing comma in "OrderID,", yields zero words and
            ' is rejected by the next test.
            Dim astrWords() As String = strTerm.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' One word is a bare column and two words are a column plus a direction; three or
            ' more, as in "OrderID ASC NULLS", fail here.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
                Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' Square brackets are stripped from the ends of the name before the lookup, and the
            ' match ignores case, so "[orderid]" and "OrderID" are both accepted.
            If Not astrOrderByColumns.Contains(astrWords(0).Trim(New Char() {"["c, "]"c}), StringComparer.OrdinalIgnoreCase) Then
                Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' A second word must be ASC or DESC in any letter case; anything else in that
            ' position, such as "OrderID DOWN", is rejected.
            If astrWords.Length = 2 AndAlso _
               Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) AndAlso _
               Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next
        ' The input is returned exactly as given, including its brackets, case and spacing, so the
        ' SQL text carries the caller's spelling; only its shape has been checked.
        Return strOrderBy
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                      ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsRalbetoDsSpotlessProcessedOrders
        ' CheckOrderByColumns runs inside this Try. An invalid ORDER BY therefore reaches the caller as
        ' the inner exception of the wrapping ApplicationException, and no command is built or
        ' sent.
        Try
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]" & _
                " ORDER BY " & CheckOrderByColumns(strOrderBy)

            ' The Using blocks dispose the command and the adapter whether Fill returns or throws;
            ' the connection is not disposed, because it belongs to the caller.
            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' If the server runs the query longer than this, Fill throws a timeout
                ' SqlException, which the Catch below wraps like any other failure.
                commDS.CommandTimeout = 15    ' seconds
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    ' Assigning to the function name sets the return value; because the Catch
                    ' throws instead of returning, a failed Fill never hands a half-filled dataset
                    ' back to the caller.
                    GetDataSetSort = New clsRalbetoDsSpotlessProcessedOrders
                    adptDS.Fill(GetDataSetSort, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, keeping its type and stack trace; the runtime
            ' would re-raise it at the end of the Catch anyway, and wrapping it would hide what it
            ' is.
            Throw
        Catch ex2 As Exception
            ' Every other failure is wrapped once more, with the table name and the inner message
            ' in the text; ex2 is kept as InnerException for callers that need the underlying
            ' SqlException details.
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try
    End Function

    ''' <summary>
    ''' Returns, in a new typed dataset, the rows whose columns equal all the given parameter values
    ''' combined with AND; called with no parameters, it returns the whole table.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]"

            ' Each parameter name doubles as a column name, so "@OrderID" becomes the condition
            ' "[OrderID] = @OrderID". A name that is not a column of the table is not caught here;
            ' it fails at the server and reaches the caller wrapped like any other SqlException.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' A name without the leading @ would produce a condition with no parameter marker,
                ' so it is rejected before any SQL is sent; this throw happens inside the Try and
                ' is wrapped by the Catch below.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes @ from both ends of the name, leaving the bare column name that
                ' goes between the brackets. A parameter whose Value is DBNull.Value produces
                ' "column = NULL", which matches no rows under SQL Server's default ANSI_NULLS
                ' setting.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                commDS.CommandTimeout = 15    ' seconds
                ' The caller's own SqlParameter objects are attached here, so their names match
                ' the markers built above exactly. ADO.NET lets a SqlParameter belong to only one
                ' parameter collection at a time, so callers should create fresh parameters for
                ' each call rather than pass the same objects again.
                commDS.Parameters.AddRange(aspParams)
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    GetDataSet = New clsRalbetoDsSpotlessProcessedOrders
                    adptDS.Fill(GetDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex2 As Exception
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter of the parameter GetDataSet with the checked ORDER BY of the
    ''' parameterless GetDataSetSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                      ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]"

            ' Parameter names are checked before the ORDER BY, so when both are wrong the caller
            ' sees the parameter-name error first.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY must follow WHERE in the SQL text, which is why it is appended only after
            ' the filter has been built.
            strSQL &= " ORDER BY " & CheckOrderByColumns(strOrderBy)

            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                commDS.CommandTimeout = 15    ' seconds
                commDS.Parameters.AddRange(aspParams)
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    GetDataSetSort = New clsRalbetoDsSpotlessProcessedOrders
                    adptDS.Fill(GetDataSetSort, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex2 As Exception
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try
    End Function

    ''' <summary>
    ''' Works like the parameter GetDataSet, except that string-valued parameters are matched with
    ''' LIKE, so the caller puts any % or _ wildcards into the value itself.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]"

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value. A String such as "AB%" gives
                ' "[OrderID] LIKE @OrderID" and matches values starting with AB, and characters
                ' such as %, _ and [ in the value keep their LIKE meaning. An Integer,
                ' DBNull.Value or Nothing fails the TypeOf test and gives an equality condition.
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                commDS.CommandTimeout = 15    ' seconds
                commDS.Parameters.AddRange(aspParams)
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    GetDataSetLike = New clsRalbetoDsSpotlessProcessedOrders
                    adptDS.Fill(GetDataSetLike, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex2 As Exception
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equality filter of GetDataSetLike with a checked ORDER BY appended
    ''' after the WHERE clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                      ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]"

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' This makes the same choice as GetDataSetLike for each parameter: strings get
                ' LIKE and every other value gets =.
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The ORDER BY is appended last, after the filter, and only once every parameter name
            ' has passed the @ check.
            strSQL &= " ORDER BY " & CheckOrderByColumns(strOrderBy)

            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                commDS.CommandTimeout = 15    ' seconds
                commDS.Parameters.AddRange(aspParams)
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    GetDataSetLikeSort = New clsRalbetoDsSpotlessProcessedOrders
                    adptDS.Fill(GetDataSetLikeSort, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex2 As Exception
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try
    End Function

    Friend Overloads Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal intSpotlessID As Integer) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]" & _
                " WHERE [SpotlessID] = @SpotlessID"

            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                commDS.CommandTimeout = 15    ' seconds
                commDS.Parameters.AddWithValue("@SpotlessID", intSpotlessID)
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    GetDataSet = New clsRalbetoDsSpotlessProcessedOrders
                    adptDS.Fill(GetDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex2 As Exception
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                      ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal intSpotlessID As Integer) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]" & _
                " WHERE [SpotlessID] = @SpotlessID" & _
                " ORDER BY " & CheckOrderByColumns(strOrderBy)

            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                commDS.CommandTimeout = 15    ' seconds
                commDS.Parameters.AddWithValue("@SpotlessID", intSpotlessID)
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    GetDataSetSort = New clsRalbetoDsSpotlessProcessedOrders
                    adptDS.Fill(GetDataSetSort, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex2 As Exception
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try
    End Function

    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                     ByVal intSpotlessID As Integer) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]" & _
                " WHERE [SpotlessID] = @SpotlessID"

            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                commDS.CommandTimeout = 15    ' seconds
                commDS.Parameters.AddWithValue("@SpotlessID", intSpotlessID)
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    GetRecord = New clsRalbetoDsSpotlessProcessedOrders
                    adptDS.Fill(GetRecord, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex2 As Exception
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetRecord: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same equality filter as the parameter GetDataSet and differs only in the method
    ''' name its error message reports.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                     ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]"

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                commDS.CommandTimeout = 15    ' seconds
                commDS.Parameters.AddRange(aspParams)
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    GetRecord = New clsRalbetoDsSpotlessProcessedOrders
                    adptDS.Fill(GetRecord, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex2 As Exception
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetRecord: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filter as GetDataSetLike, with strings matched by LIKE and other values by =,
    ''' and returns a typed dataset whose error text names GetRecord.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                     ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]"

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                commDS.CommandTimeout = 15    ' seconds
                commDS.Parameters.AddRange(aspParams)
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    GetRecordLike = New clsRalbetoDsSpotlessProcessedOrders
                    adptDS.Fill(GetRecordLike, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex2 As Exception
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetRecord: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole table inside the caller's transaction and returns only the first row, or
    ''' Nothing when the table is empty.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                       ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsRalbetoDrSpotlessProcessedOrders
        ' Starting as Nothing lets an empty result fall through to the Return without a row, so
        ' callers must test the result for Nothing.
        Dim drResult As clsRalbetoDrSpotlessProcessedOrders = Nothing

        Try
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]"

            ' The transaction is attached because SqlClient refuses to run a command on a
            ' connection with a pending local transaction unless the command carries that
            ' transaction; stTransaction can be Nothing when the connection has none.
            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                commDS.CommandTimeout = 15    ' seconds
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    ' The typed table is filled directly, with no dataset. It is disposed at End
                    ' Using, but the returned row keeps its link to the table, and its values stay
                    ' readable.
                    Using dtResults As New clsRalbetoDtSpotlessProcessedOrders
                        adptDS.Fill(dtResults)
                        ' With no ORDER BY, the server decides which row comes first, so when
                        ' several rows exist the returned one is not chosen by any column value.
                        If dtResults.Rows.Count > 0 Then
                            ' CType casts the untyped Rows(0) to the nested typed row class so the
                            ' caller gets typed column access.
                            drResult = CType(dtResults.Rows(0), clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDrSpotlessProcessedOrders)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex2 As Exception
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Applies the same equality WHERE clause as the parameter GetDataSet inside the caller's
    ''' transaction and returns the first matching row, or Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                       ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                       ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDrSpotlessProcessedOrders
        Dim drResult As clsRalbetoDrSpotlessProcessedOrders = Nothing

        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]"

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The same naming rule as in the dataset methods applies here: "@PayloadID"
                ' becomes "[PayloadID] = @PayloadID".
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                commDS.CommandTimeout = 15    ' seconds
                commDS.Parameters.AddRange(aspParams)
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    Using dtResults As New clsRalbetoDtSpotlessProcessedOrders
                        adptDS.Fill(dtResults)
                        ' Only Rows(0) is returned; any further matches are read from the server
                        ' and then dropped, and the caller is not told whether there were several.
                        If dtResults.Rows.Count > 0 Then
                            drResult = CType(dtResults.Rows(0), clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDrSpotlessProcessedOrders)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex2 As Exception
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Transactional, single-row counterpart of GetDataSetLike: strings match with LIKE and other
    ''' values with =, and the first row or Nothing is returned.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                      ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDrSpotlessProcessedOrders
        Dim drResult As clsRalbetoDrSpotlessProcessedOrders = Nothing

        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]"

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A pattern such as "%123" can match many rows, but only the first row the server
                ' returns is kept below.
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                commDS.CommandTimeout = 15    ' seconds
                commDS.Parameters.AddRange(aspParams)
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    Using dtResults As New clsRalbetoDtSpotlessProcessedOrders
                        adptDS.Fill(dtResults)
                        If dtResults.Rows.Count > 0 Then
                            drResult = CType(dtResults.Rows(0), clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDrSpotlessProcessedOrders)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex2 As Exception
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try

        Return drResult

    End Function

    Friend Overloads Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                       ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                       ByVal intSpotlessID As Integer) As clsRalbetoDrSpotlessProcessedOrders
        Dim drResult As clsRalbetoDrSpotlessProcessedOrders = Nothing

        Try
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]" & _
                " WHERE [SpotlessID] = @SpotlessID"

            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                commDS.CommandTimeout = 15    ' seconds
                commDS.Parameters.AddWithValue("@SpotlessID", intSpotlessID)
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    Using dtResults As New clsRalbetoDtSpotlessProcessedOrders
                        adptDS.Fill(dtResults)
                        If dtResults.Rows.Count > 0 Then
                            drResult = CType(dtResults.Rows(0), clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDrSpotlessProcessedOrders)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex2 As Exception
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Returns the whole table, unfiltered and unsorted, as a typed DataTable filled inside the
    ''' caller's transaction. Unlike in GetDataRow, this table is returned rather than disposed, so
    ''' the caller owns it.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                        ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsRalbetoDtSpotlessProcessedOrders
        Try
            Dim strSQL As String = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessBranchID], " & _
                "[MincomAxis] " & _
                "FROM [SpotlessProcessedOrders]"

            Using commDS As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                commDS.CommandTimeout = 15    ' seconds
                Using adptDS As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(commDS)
                    GetDataTable = New clsRalbetoDtSpotlessProcessedOrders
                    ' Filling a bare DataTable needs no table name; when the table has no rows,
                    ' the returned typed table is empty rather than Nothing.
                    adptDS.Fill(GetDataTable)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex2 As Exception
            Throw New System.ApplicationException _
                ("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table " & _
                """SpotlessProcessedOrders"": " & ex2.Message, ex2)
        End Try
    End Function

#End Region

End Class
