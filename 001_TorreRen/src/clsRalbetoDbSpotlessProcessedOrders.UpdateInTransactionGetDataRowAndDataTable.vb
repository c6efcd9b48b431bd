Imports System.Data.SqlClient
Imports TorreRen.Data

Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

    ' Field name constants

    Friend Shared Sub Update(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal drRow As clsRalbetoDrSpotlessProcessedOrders
    )
        Dim strSql As String

        Try
            ' The command runs inside stTransaction on scConnection, so the connection must
            ' already be open and the transaction must belong to it; the change commits or rolls
            ' back with that transaction, never here.
            strSql = "UPDATE [SpotlessProcessedOrders] SET [PayloadID] = @PayloadID, [OrderID] = @OrderID, [BuyerOrderID] = @BuyerOrderID, [SpotlessBranchID] = @SpotlessBranchID, [MincomAxis] = @MincomAxis WHERE [SpotlessID] = @SpotlessID"

            Using m_cmdCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' Fifteen seconds, half the SqlCommand default of thirty, applies to every
                ' statement in this class.
                m_cmdCommand.CommandTimeout = 15
                ' Values are read from the row by column name and the parameter types are fixed
                ' here, so a row value that can't convert to Int or VarChar fails when the command
                ' executes, not on assignment.
                m_cmdCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = drRow(FieldNameSpotlessID)
                m_cmdCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = drRow(FieldNamePayloadID)
                m_cmdCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                m_cmdCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow(FieldNameBuyerOrderID)
                m_cmdCommand.Parameters.Add("@SpotlessBranchID", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessBranchID)
                m_cmdCommand.Parameters.Add("@MincomAxis", SqlDbType.VarChar).Value = drRow(FieldNameMincomAxis)
                m_cmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged so the general handler below does not wrap it.
            Throw
        Catch ex As Exception
            ' Every other exception is wrapped with the method and table name in the message;
            ' callers get the real cause from InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Update: Error updating record in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal intSpotlessID As Int32,
        ByVal ParamArray aspParams() As SqlParameter
    )
        Dim strSql As String
        Dim alstFields As New Generic.List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                ' The name check runs before any SQL is sent, so one bad name stops the whole
                ' update with nothing written; the ApplicationException thrown here is then
                ' wrapped again by the handler below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading "@", and the square brackets quote the column
                ' name.
                alstFields.Add("[" & spParam.ParameterName.TrimStart("@") & "] = " & spParam.ParameterName)
            Next
            ' With an empty aspParams the text becomes "SET  WHERE", which the server rejects, so
            ' at least one parameter is needed.
            strSql = "UPDATE [SpotlessProcessedOrders] SET " & String.Join(", ", alstFields.ToArray()) & " WHERE [SpotlessID] = @SpotlessID"
            Using m_cmdCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                m_cmdCommand.CommandTimeout = 15
                m_cmdCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
                ' AddRange attaches the caller's own SqlParameter objects; SqlClient lets a
                ' parameter belong to only one collection, so each call needs fresh parameter
                ' objects.
                m_cmdCommand.Parameters.AddRange(aspParams)
                m_cmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Update: Error updating record in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

    End Sub


    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrSpotlessProcessedOrders
        ' Loads the whole table and keeps only its first row; with no ORDER BY the server decides
        ' which row comes first, and an empty table leaves drRow as Nothing.
        Dim drRow As clsRalbetoDrSpotlessProcessedOrders = Nothing
        Dim strSql As String

        Try
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
            ' Reads take no transaction. SqlDataAdapter.Fill opens scConnection if it is closed
            ' and closes it again afterwards, and it leaves an already open connection open.
            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                Using m_daAdapter As New SqlDataAdapter(cmdCommand)
                    Using dtTable As New clsRalbetoDtSpotlessProcessedOrders
                        m_daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        ' Nothing means the table had no rows; success with data always returns a row.
        Return drRow

    End Function


    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessProcessedOrders
        ' Same as the unfiltered read, but with one equality test per parameter, joined by AND.
        ' For example, @OrderID = 7 and @PayloadID = "A" give "WHERE [OrderID] = @OrderID AND
        ' [PayloadID] = @PayloadID". An empty array adds no WHERE, so the first row of the whole
        ' table comes back.
        Dim drRow As clsRalbetoDrSpotlessProcessedOrders = Nothing
        Dim strSql As String
        Dim alstWhere As New Generic.List(Of String)
        Dim spParam As SqlParameter

        Try
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips "@" from both ends of the name. A parameter whose value is DBNull
                ' produces "= NULL", which matches no row under the default ANSI_NULLS setting.
                alstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
            End If
            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                ' As in the partial Update, the caller's parameter objects join this command's
                ' collection, so they can't be reused in another call.
                cmdCommand.Parameters.AddRange(aspParams)
                Using m_daAdapter As New SqlDataAdapter(cmdCommand)
                    Using dtTable As New clsRalbetoDtSpotlessProcessedOrders
                        m_daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function

    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessProcessedOrders
        ' Works like the filtered GetDataRow, except that parameters holding a String are compared
        ' with LIKE, so their values may carry % and _ wildcards; numbers, DBNull and other values
        ' keep "=". For example, @BuyerOrderID = "PO%" and @OrderID = 3 give "[BuyerOrderID] LIKE
        ' @BuyerOrderID AND [OrderID] = @OrderID".
        Dim drRow As clsRalbetoDrSpotlessProcessedOrders = Nothing
        Dim strSql As String
        Dim alstWhere As New Generic.List(Of String)
        Dim spParam As SqlParameter

        Try
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice follows the runtime type of Value, not the parameter's SqlDbType, so
                ' a number passed as text is matched with LIKE.
                If TypeOf spParam.Value Is String Then
                    alstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    alstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
            End If
            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using m_daAdapter As New SqlDataAdapter(cmdCommand)
                    Using dtTable As New clsRalbetoDtSpotlessProcessedOrders
                        m_daAdapter.Fill(dtTable)
                        ' Only the first of possibly many matches is kept, in whatever order the
                        ' server returns them.
                        If dtTable.Rows.Count > 0 Then
                            drRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function


    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intSpotlessID As Int32) As clsRalbetoDrSpotlessProcessedOrders
        Dim drRow As clsRalbetoDrSpotlessProcessedOrders = Nothing
        Dim strSql As String

        Try
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders] WHERE [SpotlessID] = @SpotlessID"
            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddWithValue("@SpotlessID", intSpotlessID)
                Using m_daAdapter As New SqlDataAdapter(cmdCommand)
                    Using dtTable As New clsRalbetoDtSpotlessProcessedOrders
                        m_daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function


    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtSpotlessProcessedOrders
        ' Returns every record in a new typed table that the caller then owns; an empty table, not
        ' Nothing, means there are no records.
        Dim dtData As clsRalbetoDtSpotlessProcessedOrders
        Dim strSql As String

        Try
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                Using m_daAdapter As New SqlDataAdapter(cmdCommand)
                    ' dtData is created inside the adapter's Using but outlives it, since only the
                    ' command and the adapter are disposed.
                    dtData = New clsRalbetoDtSpotlessProcessedOrders
                    m_daAdapter.Fill(dtData)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        ' dtData is assigned only inside Try, but every failure path rethrows, so this line is
        ' reached only after a successful Fill.
        Return dtData

    End Function


    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtSpotlessProcessedOrders
        ' strOrderBy is spliced into the SQL text as-is, not passed as a parameter, so it must be
        ' a valid ORDER BY list such as "[OrderID] DESC"; Nothing or "" leaves the rows in server
        ' order. In all Sort overloads the sort string comes before the connection.
        Dim dtData As clsRalbetoDtSpotlessProcessedOrders
        Dim strSql As String

        Try
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                Using m_daAdapter As New SqlDataAdapter(cmdCommand)
                    dtData = New clsRalbetoDtSpotlessProcessedOrders
                    m_daAdapter.Fill(dtData)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function


    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrders
        ' Returns every row matching all parameters by equality; the WHERE text is built exactly
        ' as in the filtered GetDataRow, and an empty array returns the whole table.
        Dim dtData As clsRalbetoDtSpotlessProcessedOrders
        Dim strSql As String
        Dim alstWhere As New Generic.List(Of String)
        Dim spParam As SqlParameter

        Try
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
            End If
            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using m_daAdapter As New SqlDataAdapter(cmdCommand)
                    dtData = New clsRalbetoDtSpotlessProcessedOrders
                    m_daAdapter.Fill(dtData)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrders
        Dim dtData As clsRalbetoDtSpotlessProcessedOrders
        Dim strSql As String
        Dim alstWhere As New Generic.List(Of String)
        Dim spParam As SqlParameter

        Try
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
            End If
            If Not String.IsNullOrEmpty(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy
            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using m_daAdapter As New SqlDataAdapter(cmdCommand)
                    dtData = New clsRalbetoDtSpotlessProcessedOrders
                    m_daAdapter.Fill(dtData)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrders
        ' Returns every row meeting all conditions, with String values tested by LIKE and others
        ' by equality, as in GetDataRowLike.
        Dim dtData As clsRalbetoDtSpotlessProcessedOrders
        Dim strSql As String
        Dim alstWhere As New Generic.List(Of String)
        Dim spParam As SqlParameter

        Try
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A string without wildcards still goes through LIKE and matches much like
                ' equality, but any literal % or _ in the value acts as a wildcard.
                If TypeOf spParam.Value Is String Then
                    alstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    alstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
            End If
            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using m_daAdapter As New SqlDataAdapter(cmdCommand)
                    dtData = New clsRalbetoDtSpotlessProcessedOrders
                    m_daAdapter.Fill(dtData)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrders
        ' Combines the LIKE filtering of GetDataTableLike with the sorting of GetDataTableSort.
        Dim dtData As clsRalbetoDtSpotlessProcessedOrders
        Dim strSql As String
        Dim alstWhere As New Generic.List(Of String)
        Dim spParam As SqlParameter

        Try
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    alstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
            End If
            ' The sort text is appended last so it follows any WHERE clause; an empty array gives
            ' a sorted read of the whole table.
            If Not String.IsNullOrEmpty(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy
            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using m_daAdapter As New SqlDataAdapter(cmdCommand)
                    dtData = New clsRalbetoDtSpotlessProcessedOrders
                    m_daAdapter.Fill(dtData)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function


    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intSpotlessID As Int32) As clsRalbetoDtSpotlessProcessedOrders
        Dim dtData As clsRalbetoDtSpotlessProcessedOrders
        Dim strSql As String

        Try
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders] WHERE [SpotlessID] = @SpotlessID"
            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddWithValue("@SpotlessID", intSpotlessID)
                Using m_daAdapter As New SqlDataAdapter(cmdCommand)
                    dtData = New clsRalbetoDtSpotlessProcessedOrders
                    m_daAdapter.Fill(dtData)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function


    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intSpotlessID As Int32) As clsRalbetoDtSpotlessProcessedOrders
        ' The ORDER BY text follows the fixed WHERE clause directly; with Nothing or "" the
        ' statement matches the unsorted key lookup above.
        Dim dtData As clsRalbetoDtSpotlessProcessedOrders
        Dim strSql As String

        Try
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders] WHERE [SpotlessID] = @SpotlessID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddWithValue("@SpotlessID", intSpotlessID)
                Using m_daAdapter As New SqlDataAdapter(cmdCommand)
                    dtData = New clsRalbetoDtSpotlessProcessedOrders
                    m_daAdapter.Fill(dtData)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function


    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsSpotlessProcessedOrders
        ' Fills a new typed dataset with the whole table, unsorted and unfiltered.
        Dim dsData As clsRalbetoDsSpotlessProcessedOrders
        Dim strSql As String

        Try
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders]"
            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                Using m_daAdapter As New SqlDataAdapter(cmdCommand)
                    dsData = New clsRalbetoDsSpotlessProcessedOrders
                    m_daAdapter.Fill(dsData, "SpotlessProcessedOrders")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function

End Class
