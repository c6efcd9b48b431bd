Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsIxrorioDbProductRetailSpecial

#Region " Select Methods "
    ''' <summary>
    '''     Select records from the ProductRetailSpecial table.
    ''' </summary>
    ''' <param name="scConnection">Connection to Sql Server</param>
    ''' <param name="stTransaction">Transaction being used when calling the method</param>
    ''' <param name="aspParams">Variable length array of sql params. The name of the param is expected to match 
    ''' the column name and be prefixed with "@"  (Example: new SqlParameter("@ColumnName", objValue))</param>
    ''' <returns>clsIxrorioDtProductRetailSpecial</returns>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                                  ByVal stTransaction As SqlTransaction, _
                                                  ByVal ParamArray aspParams() As SqlParameter) _
                                         As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
        ' Exact-match read into the typed table: one "[column] = @column" condition per parameter,
        ' all joined with AND.
        Try
            Dim strSQLStatement As String
            Dim aspParam As SqlParameter
            Dim arWhereClause As New List(Of String)

            'Build the base SQL statement.
            strSQLStatement = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            'Build the WHERE clause.
            For Each aspParam In aspParams
                ' This exception is caught by the general handler below and wrapped in a second
                ' ApplicationException, so callers find this text after the method's own prefix.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   aspParam.ParameterName)
                End If

                ' The column name is the parameter name with '@' trimmed from both ends, so
                ' "@fldProductCode" gives "[fldProductCode] = @fldProductCode". Apart from the
                ' prefix, the name must equal a column of ProductRetailSpecial, or SQL Server
                ' rejects the statement. Each parameter adds one condition, so a name passed twice
                ' yields the same condition twice.
                arWhereClause.Add("[" & _
                                  aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & _
                                  aspParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause and every row is returned. Calling with
            ' no ParamArray arguments gives an empty array; an explicit Nothing fails in the loop
            ' and surfaces as the wrapped ApplicationException.
            If arWhereClause.Count > 0 Then
                ' Two parameters give " WHERE [fldProductCode] = @fldProductCode AND
                ' [fldProductRetailSpecialActive] = @fldProductRetailSpecialActive"; every
                ' condition must hold for a row to be returned.
                strSQLStatement += " WHERE " & Join(arWhereClause.ToArray, " AND ")
            End If

            'Get the Data.
            Using scCommand As New SqlCommand(strSQLStatement, scConnection, stTransaction)
                ' The limit is in seconds. A query running longer raises a SqlException, which
                ' reaches the caller wrapped in ApplicationException.
                scCommand.CommandTimeout = 15
                ' Once added here, these SqlParameter objects belong to this command's collection,
                ' and adding the same objects to another command raises an ArgumentException. Each
                ' call therefore needs its own parameter objects.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsIxrorioDtProductRetailSpecial
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' and leaves an already open connection open. When the connection has an open
                    ' local transaction, stTransaction must be that transaction, or the command
                    ' throws. Result columns are mapped to table columns by name, so the SELECT
                    ' list and the typed table's column names have to stay in step.
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch oExcept As System.Threading.ThreadAbortException
            Throw
        Catch oExcept As Exception
            ' Every other failure, including connection errors, SQL errors, timeouts and the
            ' validation exceptions above, becomes an ApplicationException with the original as
            ' InnerException.
            Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & _
                                           oExcept.Message, _
                                           oExcept)
        End Try
    End Function

    ''' <summary>
    '''     Select records from the ProductRetailSpecial table.
    ''' </summary>
    ''' <param name="strOrderBy">Coma delimited list of columns to order the data by. Example: "Column1, Column3 DESC, Column2"</param> 
    ''' <param name="scConnection">Connection to Sql Server</param>
    ''' <param name="stTransaction">Transaction being used when calling the method</param>
    ''' <param name="aspParams">Variable length array of sql params. The name of the param is expected to match 
    ''' the column name and be prefixed with "@"  (Example: new SqlParameter("@ColumnName", objValue))</param>
    ''' <returns>clsIxrorioDtProductRetailSpecial</returns>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal scConnection As SqlConnection, _
                                                      ByVal stTransaction As SqlTransaction, _
                                                      ByVal ParamArray aspParams() As SqlParameter) _
                                             As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
        ' Same exact-match filter as GetDataTable with parameters, followed by an ORDER BY list
        ' that must pass CheckProductRetailSpecialOrderBy.
        Try
            Dim strSQLStatement As String
            Dim aspParam As SqlParameter
            Dim arWhereClause As New List(Of String)

            'Build the base SQL statement.
            strSQLStatement = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            'Build the WHERE clause.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   aspParam.ParameterName)
                End If

                arWhereClause.Add("[" & _
                                  aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & _
                                  aspParam.ParameterName)
            Next
            If arWhereClause.Count > 0 Then
                strSQLStatement += " WHERE " & Join(arWhereClause.ToArray, " AND ")
            End If

            ' The sort list is checked only after every parameter name has passed, so a bad name
            ' is reported before a bad list. Nothing or an empty list always throws, so an
            ' unsorted read has to use GetDataTable.
            strSQLStatement += " ORDER BY " & CheckProductRetailSpecialOrderBy(strOrderBy)

            'Get the Data.
            Using scCommand As New SqlCommand(strSQLStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsIxrorioDtProductRetailSpecial
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch oExcept As System.Threading.ThreadAbortException
            Throw
        Catch oExcept As Exception
            Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & _
                                           oExcept.Message, _
                                           oExcept)
        End Try
    End Function

    ''' <summary>
    '''     Select records from the ProductRetailSpecial table using a LIKE in the
    '''     WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">Connection to Sql Server</param>
    ''' <param name="stTransaction">Transaction being used when calling the method</param>
    ''' <param name="aspParams">Variable length array of sql params. The name of the param is expected to match 
    ''' the column name and be prefixed with "@"  (Example: new SqlParameter("@ColumnName", objValue))</param>
    ''' <returns>clsIxrorioDtProductRetailSpecial</returns>
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                                      ByVal stTransaction As SqlTransaction, _
                                                      ByVal ParamArray aspParams() As SqlParameter) _
                                             As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
        ' Pattern read into the typed table: String values are matched with LIKE, all other values
        ' with "=", and the conditions are joined with AND.
        Try
            Dim strSQLStatement As String
            Dim aspParam As SqlParameter
            Dim arWhereClause As New List(Of String)

            'Build the base SQL statement.
            strSQLStatement = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            'Build the WHERE clause.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   aspParam.ParameterName)
                End If
                ' Only values whose runtime type is String use LIKE, so the caller supplies any %
                ' or _ wildcards, and a string holding neither must match the whole value. Dates,
                ' numbers, booleans and DBNull.Value fall to "=", and a DBNull.Value compared with
                ' "=" matches no row under the default ANSI_NULLS setting.
                If TypeOf aspParam.Value Is String Then
                    arWhereClause.Add("[" & _
                                      aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                      "] LIKE " & _
                                      aspParam.ParameterName)
                Else
                    arWhereClause.Add("[" & _
                                      aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                      "] = " & _
                                      aspParam.ParameterName)
                End If
            Next
            If arWhereClause.Count > 0 Then
                strSQLStatement += " WHERE " & Join(arWhereClause.ToArray, " AND ")
            End If

            'Get the Data.
            Using scCommand As New SqlCommand(strSQLStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' Same ownership rule as in GetDataTable: these parameter objects now belong to
                ' this command and cannot be added to another.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsIxrorioDtProductRetailSpecial
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch oExcept As System.Threading.ThreadAbortException
            Throw
        Catch oExcept As Exception
            Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & _
                                           oExcept.Message, _
                                           oExcept)
        End Try
    End Function

    ''' <summary>
    '''     Select records from the ProductRetailSpecial table using a LIKE in the
    '''     WHERE clause.
    ''' </summary>
    ''' <param name="strOrderBy">Coma delimited list of columns to order the data by. Example: "Column1, Column3 DESC, Column2"</param> 
    ''' <param name="scConnection">Connection to Sql Server</param>
    ''' <param name="stTransaction">Transaction being used when calling the method</param>
    ''' <param name="aspParams">Variable length array of sql params. The name of the param is expected to match 
    ''' the column name and be prefixed with "@"  (Example: new SqlParameter("@ColumnName", objValue))</param>
    ''' <returns>clsIxrorioDtProductRetailSpecial</returns>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                          ByVal scConnection As SqlConnection, _
                                                          ByVal stTransaction As SqlTransaction, _
                                                          ByVal ParamArray aspParams() As SqlParameter) _
                                             As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
        ' Same LIKE and "=" rules as GetDataTableLike, followed by the checked ORDER BY list.
        Try
            Dim strSQLStatement As String
            Dim aspParam As SqlParameter
            Dim arWhereClause As New List(Of String)

            'Build the base SQL statement.
            strSQLStatement = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            'Build the WHERE clause.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    arWhereClause.Add("[" & _
                                      aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                      "] LIKE " & _
                                      aspParam.ParameterName)
                Else
                    arWhereClause.Add("[" & _
                                      aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                      "] = " & _
                                      aspParam.ParameterName)
                End If
            Next
            If arWhereClause.Count > 0 Then
                strSQLStatement += " WHERE " & Join(arWhereClause.ToArray, " AND ")
            End If

            strSQLStatement += " ORDER BY " & CheckProductRetailSpecialOrderBy(strOrderBy)

            'Get the Data.
            Using scCommand As New SqlCommand(strSQLStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsIxrorioDtProductRetailSpecial
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch oExcept As System.Threading.ThreadAbortException
            Throw
        Catch oExcept As Exception
            Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & _
                                           oExcept.Message, _
                                           oExcept)
        End Try
    End Function

    ''' <summary>
    '''     Select records from the ProductRetailSpecial table by primary key.
    ''' </summary>
    ''' <param name="scConnection">Connection to Sql Server</param>
    ''' <param name="stTransaction">Transaction being used when calling the method</param>
    ''' <param name="strfldProductCode">Varchar (50)  value</param>
    ''' <param name="lngfldProductRetailSpecialCompanyID">DBNull.Value value</param>
    ''' <returns>clsIxrorioDtProductRetailSpecial</returns>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                                  ByVal stTransaction As SqlTransaction, _
                                                  ByVal strfldProductCode As String, _
                                                  ByVal lngfldProductRetailSpecialCompanyID As Long) _
                                         As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
        ' Fixed statement on both key columns together. Both values are always sent, so neither
        ' column can be left out of the match; a product code alone needs the ParamArray overload.
        Try
            'Build the SQL statement.
            Const strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

            'Get the Data.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'Set the Select Parameters.
                scCommand.CommandTimeout = 15
                ' AddWithValue infers NVarChar from a String and BigInt from a Long. A Nothing
                ' product code leaves the parameter value unset, so SQL Server reports the
                ' parameter as not supplied rather than matching a NULL code.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                ' A company ID of 0 is sent and compared like any other value; there is no special
                ' case for it.
                scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsIxrorioDtProductRetailSpecial
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch oExcept As System.Threading.ThreadAbortException
            Throw
        Catch oExcept As Exception
            Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & _
                                           oExcept.Message, _
                                           oExcept)
        End Try
    End Function

    ''' <summary>
    '''     Select records from the ProductRetailSpecial table by primary key.
    ''' </summary>
    ''' <param name="strOrderBy">Coma delimited list of columns to order the data by. Example: "Column1, Column3 DESC, Column2"</param> 
    ''' <param name="scConnection">Connection to Sql Server</param>
    ''' <param name="stTransaction">Transaction being used when calling the method</param>
    ''' <param name="strfldProductCode">Varchar (50)  value</param>
    ''' <param name="lngfldProductRetailSpecialCompanyID">DBNull.Value value</param>
    ''' <returns>clsIxrorioDtProductRetailSpecial</returns>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal scConnection As SqlConnection, _
                                                      ByVal stTransaction As SqlTransaction, _
                                                      ByVal strfldProductCode As String, _
                                                      ByVal lngfldProductRetailSpecialCompanyID As Long) _
                                             As clsIxrorioDbProductRetailSpecial.clsIxrorioDtProductRetailSpecial
        ' Dim rather than Const because the ORDER BY list is appended at run time. The list is
        ' checked before any command is created, so a rejected list never reaches the server.
        Try
            'Build the SQL statement.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID ORDER BY " & _
                CheckProductRetailSpecialOrderBy(strOrderBy)

            'Get the Data.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'Set the Select Parameters.
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsIxrorioDtProductRetailSpecial
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch oExcept As System.Threading.ThreadAbortException
            Throw
        Catch oExcept As Exception
            Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & _
                                           oExcept.Message, _
                                           oExcept)
        End Try
    End Function

    ''' <summary>
    '''     Select all records from the ProductRetailSpecial table.
    ''' </summary>
    ''' <param name="scConnection">Connection to Sql Server</param>
    ''' <param name="stTransaction">Transaction being used when calling the method</param>
    ''' <returns>clsIxrorioDsProductRetailSpecial</returns>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction) _
                                       As clsIxrorioDsProductRetailSpecial
        ' No filter: every row of the table is read into the typed DataSet.
        Try
            'Build the SQL statement.
            Const strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            'Get the Data.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsIxrorioDsProductRetailSpecial
                    ' Rows are mapped into the table named "ProductRetailSpecial". If that name
                    ' stopped matching the typed DataSet's table, Fill would add a separate table
                    ' and leave the typed one empty.
                    sdaAdapter.Fill(ds, "ProductRetailSpecial")
                    Return ds
                End Using
            End Using
        Catch oExcept As System.Threading.ThreadAbortException
            Throw
        Catch oExcept As Exception
            Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & _
                                           oExcept.Message, _
                                           oExcept)
        End Try
    End Function

    ''' <summary>
    '''     Select all records from the ProductRetailSpecial table.
    ''' </summary>
    ''' <param name="strOrderBy">Coma delimited list of columns to order the data by. Example: "Column1, Column3 DESC, Column2"</param> 
    ''' <param name="scConnection">Connection to Sql Server</param>
    ''' <param name="stTransaction">Transaction being used when calling the method</param>
    ''' <returns>clsIxrorioDsProductRetailSpecial</returns>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlConnection, _
                                                    ByVal stTransaction As SqlTransaction) _
                                           As clsIxrorioDsProductRetailSpecial
        ' Every row, sorted by the checked list; Nothing or an empty list throws before the
        ' command is created.
        Try
            'Build the SQL statement.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] ORDER BY " & _
                CheckProductRetailSpecialOrderBy(strOrderBy)

            'Get the Data.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsIxrorioDsProductRetailSpecial
                    sdaAdapter.Fill(ds, "ProductRetailSpecial")
                    Return ds
                End Using
            End Using
        Catch oExcept As System.Threading.ThreadAbortException
            Throw
        Catch oExcept As Exception
            Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & _
                                           oExcept.Message, _
                                           oExcept)
        End Try
    End Function

    ''' <summary>
    '''     Select records from the ProductRetailSpecial table.
    ''' </summary>
    ''' <param name="scConnection">Connection to Sql Server</param>
    ''' <param name="stTransaction">Transaction being used when calling the method</param>
    ''' <param name="aspParams">Variable length array of sql params. The name of the param is expected to match 
    ''' the column name and be prefixed with "@"  (Example: new SqlParameter("@ColumnName", objValue))</param>
    ''' <returns>clsIxrorioDsProductRetailSpecial</returns>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter) _
                                       As clsIxrorioDsProductRetailSpecial
        ' A call with only a connection and a transaction binds to the overload without
        ' parameters, since Visual Basic prefers a candidate that needs no ParamArray expansion.
        ' Both overloads read every row in that case.
        Try
            Dim strSQLStatement As String
            Dim aspParam As SqlParameter
            Dim arWhereClause As New List(Of String)

            'Build the base SQL statement.
            strSQLStatement = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            'Build the WHERE clause.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   aspParam.ParameterName)
                End If

                arWhereClause.Add("[" & _
                                  aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & _
                                  aspParam.ParameterName)
            Next
            If arWhereClause.Count > 0 Then
                strSQLStatement += " WHERE " & Join(arWhereClause.ToArray, " AND ")
            End If

            'Get the Data.
            Using scCommand As New SqlCommand(strSQLStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsIxrorioDsProductRetailSpecial
                    sdaAdapter.Fill(ds, "ProductRetailSpecial")
                    Return ds
                End Using
            End Using
        Catch oExcept As System.Threading.ThreadAbortException
            Throw
        Catch oExcept As Exception
            Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & _
                                           oExcept.Message, _
                                           oExcept)
        End Try
    End Function

    ''' <summary>
    '''     Select records from the ProductRetailSpecial table.
    ''' </summary>
    ''' <param name="strOrderBy">Coma delimited list of columns to order the data by. Example: "Column1, Column3 DESC, Column2"</param> 
    ''' <param name="scConnection">Connection to Sql Server</param>
    ''' <param name="stTransaction">Transaction being used when calling the method</param>
    ''' <param name="aspParams">Variable length array of sql params. The name of the param is expected to match 
    ''' the column name and be prefixed with "@"  (Example: new SqlParameter("@ColumnName", objValue))</param>
    ''' <returns>clsIxrorioDsProductRetailSpecial</returns>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlConnection, _
                                                    ByVal stTransaction As SqlTransaction, _
                                                    ByVal ParamArray aspParams() As SqlParameter) _
                                           As clsIxrorioDsProductRetailSpecial
        ' Exact-match filter and checked ORDER BY as in GetDataTableSort, with the rows placed in
        ' the typed DataSet instead of a standalone table.
        Try
            Dim strSQLStatement As String
            Dim aspParam As SqlParameter
            Dim arWhereClause As New List(Of String)

            'Build the base SQL statement.
            strSQLStatement = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            'Build the WHERE clause.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   aspParam.ParameterName)
                End If

                arWhereClause.Add("[" & _
                                  aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & _
                                  aspParam.ParameterName)
            Next
            If arWhereClause.Count > 0 Then
                strSQLStatement += " WHERE " & Join(arWhereClause.ToArray, " AND ")
            End If

            strSQLStatement += " ORDER BY " & CheckProductRetailSpecialOrderBy(strOrderBy)

            'Get the Data.
            Using scCommand As New SqlCommand(strSQLStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsIxrorioDsProductRetailSpecial
                    sdaAdapter.Fill(ds, "ProductRetailSpecial")
                    Return ds
                End Using
            End Using
        Catch oExcept As System.Threading.ThreadAbortException
            Throw
        Catch oExcept As Exception
            Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & _
                                           oExcept.Message, _
                                           oExcept)
        End Try
    End Function

    ''' <summary>
    '''     Select records from the ProductRetailSpecial table using a LIKE in the
    '''     WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">Connection to Sql Server</param>
    ''' <param name="stTransaction">Transaction being used when calling the method</param>
    ''' <param name="aspParams">Variable length array of sql params. The name of the param is expected to match 
    ''' the column name and be prefixed with "@"  (Example: new SqlParameter("@ColumnName", objValue))</param>
    ''' <returns>clsIxrorioDsProductRetailSpecial</returns>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                                    ByVal stTransaction As SqlTransaction, _
                                                    ByVal ParamArray aspParams() As SqlParameter) _
                                           As clsIxrorioDsProductRetailSpecial
        ' Same LIKE and "=" rules as GetDataTableLike, with the rows placed in the typed DataSet.
        Try
            Dim strSQLStatement As String
            Dim aspParam As SqlParameter
            Dim arWhereClause As New List(Of String)

            'Build the base SQL statement.
            strSQLStatement = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            'Build the WHERE clause.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    arWhereClause.Add("[" & _
                                      aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                      "] LIKE " & _
                                      aspParam.ParameterName)
                Else
                    arWhereClause.Add("[" & _
                                      aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                      "] = " & _
                                      aspParam.ParameterName)
                End If
            Next
            If arWhereClause.Count > 0 Then
                strSQLStatement += " WHERE " & Join(arWhereClause.ToArray, " AND ")
            End If

            'Get the Data.
            Using scCommand As New SqlCommand(strSQLStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsIxrorioDsProductRetailSpecial
                    sdaAdapter.Fill(ds, "ProductRetailSpecial")
                    Return ds
                End Using
            End Using
        Catch oExcept As System.Threading.ThreadAbortException
            Throw
        Catch oExcept As Exception
            Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & _
                                           oExcept.Message, _
                                           oExcept)
        End Try
    End Function

    ''' <summary>
    '''     Select records from the ProductRetailSpecial table using a LIKE in the
    '''     WHERE clause.
    ''' </summary>
    ''' <param name="strOrderBy">Coma delimited list of columns to order the data by. Example: "Column1, Column3 DESC, Column2"</param> 
    ''' <param name="scConnection">Connection to Sql Server</param>
    ''' <param name="stTransaction">Transaction being used when calling the method</param>
    ''' <param name="aspParams">Variable length array of sql params. The name of the param is expected to match 
    ''' the column name and be prefixed with "@"  (Example: new SqlParameter("@ColumnName", objValue))</param>
    ''' <returns>clsIxrorioDsProductRetailSpecial</returns>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                                        ByVal scConnection As SqlConnection, _
                                                        ByVal stTransaction As SqlTransaction, _
                                                        ByVal ParamArray aspParams() As SqlParameter) _
                                           As clsIxrorioDsProductRetailSpecial
        ' Same LIKE and "=" rules and checked ORDER BY as GetDataTableLikeSort, with the rows
        ' placed in the typed DataSet.
        Try
            Dim strSQLStatement As String
            Dim aspParam As SqlParameter
            Dim arWhereClause As New List(Of String)

            'Build the base SQL statement.
            strSQLStatement = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            'Build the WHERE clause.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    arWhereClause.Add("[" & _
                                      aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                      "] LIKE " & _
                                      aspParam.ParameterName)
                Else
                    arWhereClause.Add("[" & _
                                      aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                      "] = " & _
                                      aspParam.ParameterName)
                End If
            Next
            If arWhereClause.Count > 0 Then
                strSQLStatement += " WHERE " & Join(arWhereClause.ToArray, " AND ")
            End If

            ' Appended last because ORDER BY has to follow the WHERE clause in the statement.
            strSQLStatement += " ORDER BY " & CheckProductRetailSpecialOrderBy(strOrderBy)

            'Get the Data.
            Using scCommand As New SqlCommand(strSQLStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsIxrorioDsProductRetailSpecial
                    sdaAdapter.Fill(ds, "ProductRetailSpecial")
                    Return ds
                End Using
            End Using
        Catch oExcept As System.Threading.ThreadAbortException
            Throw
        Catch oExcept As Exception
            Throw New ApplicationException("clsIxrorioDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & _
                                           oExcept.Message, _
                                           oExcept)
        End Try
    End Function

    ''' <summary>
    '''     Checks that an ORDER BY list holds only column names with an optional ASC or DESC.
    ''' </summary>
    Private Shared Function CheckProductRetailSpecialOrderBy(ByVal strOrderBy As String) As String
        ' Rejects Nothing and any comma-separated item that is not one identifier, optionally in
        ' square brackets, followed by an optional ASC or DESC in any case. "fldProductCode,
        ' [fldProductRetailSpecialPrice] desc" passes. "" and "fldProductCode," fail because Split
        ' yields an empty item, and "1", "a.b" or "a; b" fail too. Names are not checked against
        ' the table's columns, so an unknown name fails only when SQL Server runs the statement.
        If strOrderBy Is Nothing OrElse _
           strOrderBy.Split(","c).Any(Function(s) Not Regex.IsMatch(s, "^\s*\[?[A-Za-z_][A-Za-z0-9_]*\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase)) Then
            ' The rejected list is put in the message, and the calling method wraps this exception
            ' once more.
            Throw New ApplicationException("Invalid ORDER BY list: " & strOrderBy)
        End If
        ' The list comes back unchanged, spacing and case included, and is appended to the
        ' statement text as it stands.
        Return strOrderBy
    End Function
#End Region

End Class
