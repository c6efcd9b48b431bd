Imports System.Data.SqlClient
Imports System.Runtime.Serialization
Imports System.Globalization

Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

#Region "Fill Method"

    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, intSpotlessID As Integer)
        Try
            Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders] WHERE [SpotlessID] = @SpotlessID"
            Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                ' A query running longer than this raises a SqlException, which the outer handler
                ' wraps.
                cmdSQL.CommandTimeout = 15 ' seconds
                cmdSQL.Parameters.AddWithValue("@SpotlessID", intSpotlessID)
                Using daAdapter As New SqlDataAdapter(cmdSQL)
                    daAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown on its own so that a thread abort is not wrapped in an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended, so the
            ' cause stays visible to callers.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Delete Methods"

    ''' <summary>
    ''' The command has no transaction, so it must not be used while scConnection has a pending
    ''' local transaction; ADO.NET then throws InvalidOperationException. An ID with no rows deletes
    ''' nothing and is not an error.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlConnection, intSpotlessID As Integer)
        Try
            Dim strSQL As String = "DELETE FROM [SpotlessProcessedOrders] WHERE [SpotlessID] = @SpotlessID"
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 15 ' seconds
                cmdSQL.Parameters.AddWithValue("@SpotlessID", intSpotlessID)
                cmdSQL.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Delete: Error deleting data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub
    Friend Shared Sub Delete(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
        Try
            Dim lstParamStmts As New List(Of String)
            Dim strSQL As String = "DELETE FROM [SpotlessProcessedOrders]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes every leading and trailing '@', so "@OrderID" becomes the bracketed
                ' column [OrderID].
                lstParamStmts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE clause is added, so every row in the table is deleted.
            If lstParamStmts.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstParamStmts.ToArray(), " AND ")
            End If
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 15 ' seconds
                ' The caller's own parameter objects are attached to this command. A SqlParameter
                ' already held by another command's collection raises ArgumentException, so fresh
                ' ones from the factory functions are needed for each call.
                cmdSQL.Parameters.AddRange(aspParams)
                ' A parameter whose value is DBNull.Value, as ParamMincomAxis(Nothing) gives, is
                ' compared with "=" and so matches no rows under default ANSI_NULLS.
                cmdSQL.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Delete: Error deleting data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub
    Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, intSpotlessID As Integer)
        Try
            Dim strSQL As String = "DELETE FROM [SpotlessProcessedOrders] WHERE [SpotlessID] = @SpotlessID"
            Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSQL.CommandTimeout = 15 ' seconds
                cmdSQL.Parameters.AddWithValue("@SpotlessID", intSpotlessID)
                cmdSQL.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Delete: Error deleting data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same WHERE building as the overload without a transaction, but the command is enlisted in
    ''' stTransaction, so the delete commits or rolls back with it.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
        Try
            Dim lstParamStmts As New List(Of String)
            Dim strSQL As String = "DELETE FROM [SpotlessProcessedOrders]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstParamStmts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParamStmts.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstParamStmts.ToArray(), " AND ")
            End If
            Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSQL.CommandTimeout = 15 ' seconds
                cmdSQL.Parameters.AddRange(aspParams)
                cmdSQL.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Delete: Error deleting data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Lookup Methods"

    ''' <summary>
    '''     SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis]
    '''       FROM [SpotlessProcessedOrders] ...
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(dtTable As clsRalbetoDtSpotlessProcessedOrders, ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessProcessedOrders
        ' Filters rows already in dtTable and does not query the database. Each parameter becomes
        ' a literal in a DataTable.Select expression, with the column name taken from the
        ' parameter name without its first character.
        Dim lstParamStmts As New List(Of String)
        Try
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf (spParam.Value) Is String Then
                    ' Quotes are doubled, so the value O'Brien becomes PayloadID = 'O''Brien'.
                    ' Because this branch comes before IsNumeric, the string "42" is still
                    ' compared as text.
                    lstParamStmts.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    ' Concatenating a Boolean gives True or False, which Select accepts as a
                    ' literal.
                    lstParamStmts.Add(spParam.ParameterName.Substring(1) & " = " & CType(spParam.Value, Boolean))
                ElseIf TypeOf (spParam.Value) Is Date Then
                    ' With the invariant format provider the date prints in month/day/year form
                    ' whatever the current culture, wrapped in the #...# that Select expects for
                    ' dates.
                    lstParamStmts.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant provider keeps '.' as the decimal point, so Decimal 12.5 gives
                    ' "OrderID = 12.5" even under a comma-decimal culture.
                    lstParamStmts.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is Guid Then
                    lstParamStmts.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' DBNull values, such as those from ParamSpotlessBranchID(Nothing), land here.
                    ' A value of Nothing fails on GetType with NullReferenceException, which is
                    ' then wrapped as well.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the joined filter is empty, and Select then returns all rows.
            Dim drRows() As clsRalbetoDrSpotlessProcessedOrders = DirectCast(dtTable.Select(String.Join(" AND ", lstParamStmts.ToArray())), clsRalbetoDrSpotlessProcessedOrders())
            If drRows Is Nothing OrElse drRows.Length = 0 Then
                ' No match gives Nothing, not an exception.
                Return Nothing
            Else
                ' Only the first row in Select's order is returned, and it is the live row of
                ' dtTable, so edits to it change the source table.
                Return DirectCast(drRows(0), clsRalbetoDrSpotlessProcessedOrders)
            End If
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.LookupDataRowFromTable: Error filtering data in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    '''     SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis]
    '''       FROM [SpotlessProcessedOrders] ...
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(dtTable As clsRalbetoDtSpotlessProcessedOrders, ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrders
        ' Uses the same filter building as LookupDataRowFromTable, but returns every match rather
        ' than the first.
        Dim lstParamStmts As New List(Of String)
        Try
            Dim dtResult As New clsRalbetoDtSpotlessProcessedOrders()
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf (spParam.Value) Is String Then
                    lstParamStmts.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    lstParamStmts.Add(spParam.ParameterName.Substring(1) & " = " & CType(spParam.Value, Boolean))
                ElseIf TypeOf (spParam.Value) Is Date Then
                    lstParamStmts.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstParamStmts.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is Guid Then
                    lstParamStmts.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            Dim drRows() As clsRalbetoDrSpotlessProcessedOrders = DirectCast(dtTable.Select(String.Join(" AND ", lstParamStmts.ToArray())), clsRalbetoDrSpotlessProcessedOrders())
            If Not drRows Is Nothing Then
                For Each drRow As clsRalbetoDrSpotlessProcessedOrders In drRows
                    ' ImportRow copies each row's values and RowState into dtResult, so edits to
                    ' the returned table leave dtTable unchanged.
                    dtResult.ImportRow(drRow)
                Next
            End If
            ' When nothing matches, the result is an empty table, not Nothing.
            Return dtResult
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.LookupDataTableFromTable: Error filtering data in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Parameters Factory"

    ''' <summary>
    ''' Every factory names its parameter "@" plus the exact column name, which the Delete and
    ''' Lookup methods rely on to build their column references.
    ''' </summary>
    Friend Shared Function ParamSpotlessID(intSpotlessID As Int32) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@SpotlessID", .SqlDbType = SqlDbType.Int, .Value = intSpotlessID}
    End Function
    Friend Shared Function ParamPayloadID(strPayloadID As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@PayloadID", .SqlDbType = SqlDbType.VarChar, .Value = strPayloadID}
    End Function
    Friend Shared Function LikeParamPayloadID(strPayloadID As String) As SqlParameter
        ' Builds a contains-pattern for a LIKE test: "[" is escaped first so the brackets added by
        ' the later replacements are not escaped again. For example, "A_1" becomes "%A[_]1%". A
        ' Nothing argument throws NullReferenceException.
        Return New SqlParameter() With {.ParameterName = "@PayloadID", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strPayloadID.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function
    Friend Shared Function ParamOrderID(intOrderID As Int32) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@OrderID", .SqlDbType = SqlDbType.Int, .Value = intOrderID}
    End Function
    Friend Shared Function ParamBuyerOrderID(strBuyerOrderID As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@BuyerOrderID", .SqlDbType = SqlDbType.VarChar, .Value = strBuyerOrderID}
    End Function
    Friend Shared Function LikeParamBuyerOrderID(strBuyerOrderID As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@BuyerOrderID", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strBuyerOrderID.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function
    Friend Shared Function ParamSpotlessBranchID(strSpotlessBranchID As String) As SqlParameter
        Dim spReturn As New SqlParameter()
        spReturn.ParameterName = "@SpotlessBranchID"
        spReturn.SqlDbType = SqlDbType.VarChar
        ' Nothing is sent as DBNull.Value so the database receives NULL. The Lookup methods reject
        ' such a value.
        If strSpotlessBranchID Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = strSpotlessBranchID
        End If
        Return spReturn
    End Function
    Friend Shared Function LikeParamSpotlessBranchID(strSpotlessBranchID As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@SpotlessBranchID", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strSpotlessBranchID.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function
    Friend Shared Function ParamMincomAxis(strMincomAxis As String) As SqlParameter
        Dim spReturn As New SqlParameter()
        spReturn.ParameterName = "@MincomAxis"
        spReturn.SqlDbType = SqlDbType.VarChar
        If strMincomAxis Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = strMincomAxis
        End If
        Return spReturn
    End Function
    Friend Shared Function LikeParamMincomAxis(strMincomAxis As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@MincomAxis", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strMincomAxis.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

#End Region

#Region "DataTable"

    Partial Friend Class clsRalbetoDtSpotlessProcessedOrders
        Inherits TypedTableBase(Of clsRalbetoDrSpotlessProcessedOrders)

        Private m_dcSpotlessID As DataColumn
        Private m_dcPayloadID As DataColumn
        Private m_dcOrderID As DataColumn
        Private m_dcBuyerOrderID As DataColumn
        Private m_dcSpotlessBranchID As DataColumn
        Private m_dcMincomAxis As DataColumn


        ''' <summary>
        ''' InitClass runs between BeginInit and EndInit, so the table's setup is treated as one
        ''' initialization.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "SpotlessProcessedOrders"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub
        ''' <summary>
        ''' Copies table-level settings from another table. table.DataSet must not be Nothing,
        ''' because each setting is compared with its DataSet's value.
        ''' </summary>
        Friend Sub New(table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' Settings are copied only where they differ from the DataSet, so values equal to the
            ' DataSet's stay unset and keep following the DataSet.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied unconditionally.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        ''' <summary>
        ''' The base constructor restores the serialized table, and InitVars then runs against it.
        ''' </summary>
        Protected Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property SpotlessIDColumn() As DataColumn
            Get
                Return m_dcSpotlessID
            End Get
        End Property
        Public ReadOnly Property PayloadIDColumn() As DataColumn
            Get
                Return m_dcPayloadID
            End Get
        End Property
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return m_dcOrderID
            End Get
        End Property
        Public ReadOnly Property BuyerOrderIDColumn() As DataColumn
            Get
                Return m_dcBuyerOrderID
            End Get
        End Property
        Public ReadOnly Property SpotlessBranchIDColumn() As DataColumn
            Get
                Return m_dcSpotlessBranchID
            End Get
        End Property
        Public ReadOnly Property MincomAxisColumn() As DataColumn
            Get
                Return m_dcMincomAxis
            End Get
        End Property


        Default Public ReadOnly Property Item(index As Integer) As clsRalbetoDrSpotlessProcessedOrders
            Get
                ' An index outside Rows raises IndexOutOfRangeException from the row collection.
                Return DirectCast(Me.Rows(index), clsRalbetoDrSpotlessProcessedOrders)
            End Get
        End Property

        Public Event SpotlessProcessedOrdersRowChanging As SpotlessProcessedOrdersRowChangeEventHandler
        Public Event SpotlessProcessedOrdersRowChanged As SpotlessProcessedOrdersRowChangeEventHandler
        Public Event SpotlessProcessedOrdersRowDeleting As SpotlessProcessedOrdersRowChangeEventHandler


        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows marked Deleted that have not yet been accepted.
                Return Me.Rows.Count
            End Get
        End Property
    End Class


#End Region


End Class
