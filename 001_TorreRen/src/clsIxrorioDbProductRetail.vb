Option Explicit On
Option Infer On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Globalization

''' <summary>
''' Every member is Shared and works on the connection and transaction the caller passes in. Nothing
''' here opens, closes, commits or rolls them back, so the caller owns their whole lifetime.
''' </summary>
Friend NotInheritable Class clsIxrorioDbProductRetail

    ''' <summary>
    ''' Both the column lookups on drRow and the typed table's InitClass and InitVars read these
    ''' name constants. Renaming one changes which column every one of those reads.
    ''' </summary>
    Public Const FieldNamefldProductRetailCompanyID As String = "fldProductRetailCompanyID"
    ''' <summary>
    ''' The SQL parameters in this class use these same types: BigInt for the company ID and Int for
    ''' the level.
    ''' </summary>
    Public Const FieldTypefldProductRetailCompanyID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldProductRetailLevel As String = "fldProductRetailLevel"
    Public Const FieldTypefldProductRetailLevel As SqlDbType = SqlDbType.Int

    ''' <summary>
    ''' Inserts record into the database.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection _
    , ByVal lngfldProductRetailCompanyID As Int64 _
    , ByVal intfldProductRetailLevel As Int32)

        ' Adds one row using typed BigInt and Int parameters. The command has no transaction, and
        ' SqlClient refuses to run it while scConnection has a pending local transaction, so use
        ' the stTransaction overload in that case.
        Try

            ' Create the SQL statement to insert records in this table.
            Dim strSQLInsert As String _
            = "INSERT INTO [ProductRetail] (" _
            & "[fldProductRetailCompanyID], [fldProductRetailLevel]" _
            & ") VALUES (" _
            & "@fldProductRetailCompanyID, @fldProductRetailLevel" _
            & ")"

            ' Create the command object with the insert SQL and connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLInsert, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID

                ' Add the parameter to the SQL statement for fldProductRetailLevel.
                cmdToExecute.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = intfldProductRetailLevel

                ' Execute the insert.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Catching the abort first and rethrowing it unchanged keeps the general handler below
            ' from wrapping it in ApplicationException. This Catch must stay ahead of Catch ex As
            ' Exception.
            Throw

        Catch ex As Exception

            ' An error occured.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Insert: Error inserting record to table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts record into the database.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection _
    , ByVal drRow As clsIxrorioDrProductRetail)

        ' The company ID and level are read from drRow by column name and sent exactly as the row
        ' holds them. The parameter types are still fixed at BigInt and Int.
        Try

            ' Create the SQL statement to insert records in this table.
            Dim strSQLInsert As String _
            = "INSERT INTO [ProductRetail] (" _
            & "[fldProductRetailCompanyID], [fldProductRetailLevel]" _
            & ") VALUES (" _
            & "@fldProductRetailCompanyID, @fldProductRetailLevel" _
            & ")"

            ' Create the command object with the insert SQL and connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLInsert, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailCompanyID)

                ' Add the parameter to the SQL statement for fldProductRetailLevel.
                cmdToExecute.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = drRow(FieldNamefldProductRetailLevel)

                ' Execute the insert.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An error occured.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Insert: Error inserting record to table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts record into the database.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal lngfldProductRetailCompanyID As Int64 _
    , ByVal intfldProductRetailLevel As Int32)

        ' stTransaction must belong to scConnection and must still be active, otherwise SqlClient
        ' refuses the command.
        Try

            ' Create the SQL statement to insert records in this table.
            Dim strSQLInsert As String _
            = "INSERT INTO [ProductRetail] (" _
            & "[fldProductRetailCompanyID], [fldProductRetailLevel]" _
            & ") VALUES (" _
            & "@fldProductRetailCompanyID, @fldProductRetailLevel" _
            & ")"

            ' Create the command object with the insert SQL and connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLInsert, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID

                ' Add the parameter to the SQL statement for fldProductRetailLevel.
                cmdToExecute.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = intfldProductRetailLevel

                ' Execute the insert.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An error occured.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Insert: Error inserting record to table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts record into the database.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal drRow As clsIxrorioDrProductRetail)

        ' Transaction form of InsertManualKeys. The values come from drRow as stored.
        Try

            ' Create the SQL statement to insert records in this table.
            Dim strSQLInsert As String _
            = "INSERT INTO [ProductRetail] (" _
            & "[fldProductRetailCompanyID], [fldProductRetailLevel]" _
            & ") VALUES (" _
            & "@fldProductRetailCompanyID, @fldProductRetailLevel" _
            & ")"

            ' Create the command object with the insert SQL and connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLInsert, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailCompanyID)

                ' Add the parameter to the SQL statement for fldProductRetailLevel.
                cmdToExecute.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = drRow(FieldNamefldProductRetailLevel)

                ' Execute the insert.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An error occured.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Insert: Error inserting record to table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the database.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection _
    , ByVal lngfldProductRetailCompanyID As Int64 _
    , ByVal intfldProductRetailLevel As Int32)

        ' Sets the level on the row or rows whose company ID matches. The affected-row count from
        ' ExecuteNonQuery is discarded, so an ID with no row changes nothing and raises no error.
        Try

            ' Create the SQL statement to update records in this table.
            Dim strSQLUpdate As String _
            = "UPDATE [ProductRetail] SET " _
            & "[fldProductRetailLevel] = @fldProductRetailLevel" _
            & " WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command object with the update SQL and connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLUpdate, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID

                ' Add the parameter to the SQL statement for fldProductRetailLevel.
                cmdToExecute.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = intfldProductRetailLevel

                ' Execute the update.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An error occured.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the database.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsIxrorioDrProductRetail)

        ' Both the key and the new level are taken from drRow's current values. The company ID
        ' appears only in WHERE and is never changed.
        Try

            ' Create the SQL statement to update records in this table.
            Dim strSQLUpdate As String _
            = "UPDATE [ProductRetail] SET " _
            & "[fldProductRetailLevel] = @fldProductRetailLevel" _
            & " WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command object with the update SQL and connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLUpdate, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailCompanyID)

                ' Add the parameter to the SQL statement for fldProductRetailLevel.
                cmdToExecute.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = drRow(FieldNamefldProductRetailLevel)

                ' Execute the update.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An error occured.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the database.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection _
    , ByVal lngfldProductRetailCompanyID As Int64 _
    , ByVal ParamArray aspParams() As SqlParameter)

        ' Sets only the columns named by aspParams on the row whose company ID matches. With an
        ' empty aspParams nothing follows SET, the server rejects the statement, and the caller
        ' gets an ApplicationException.
        Try

            ' Create collection for update parameters.
            Dim lstUpdateParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                ' This check runs before any SQL is built, so a badly named parameter stops the
                ' call before anything reaches the server. The ApplicationException thrown here is
                ' caught by the general handler below and wrapped a second time.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Each parameter name becomes one SET item. For example, "@fldProductRetailLevel"
                ' gives "[fldProductRetailLevel] = @fldProductRetailLevel", so the name after '@'
                ' must be a real column. TrimStart removes every leading '@'.
                lstUpdateParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Create the SQL statement to update records in this table.
            Dim strSQLUpdate As String _
            = "UPDATE [ProductRetail] SET " _
            & String.Join(", ", lstUpdateParams.ToArray()) _
            & " WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command object with the update SQL and connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLUpdate, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID

                ' Add update parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the update.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An error occured.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the database.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal lngfldProductRetailCompanyID As Int64 _
    , ByVal intfldProductRetailLevel As Int32)

        ' Transaction form of the level update. A missing ID still changes nothing without an
        ' error.
        Try

            ' Create the SQL statement to update records in this table.
            Dim strSQLUpdate As String _
            = "UPDATE [ProductRetail] SET " _
            & "[fldProductRetailLevel] = @fldProductRetailLevel" _
            & " WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command object with the update SQL and connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLUpdate, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID

                ' Add the parameter to the SQL statement for fldProductRetailLevel.
                cmdToExecute.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = intfldProductRetailLevel

                ' Execute the update.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An error occured.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the database.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction, ByVal drRow As clsIxrorioDrProductRetail)

        ' Transaction form of the drRow update. The key comes from drRow and is not changed.
        Try

            ' Create the SQL statement to update records in this table.
            Dim strSQLUpdate As String _
            = "UPDATE [ProductRetail] SET " _
            & "[fldProductRetailLevel] = @fldProductRetailLevel" _
            & " WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command object with the update SQL and connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLUpdate, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailCompanyID)

                ' Add the parameter to the SQL statement for fldProductRetailLevel.
                cmdToExecute.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = drRow(FieldNamefldProductRetailLevel)

                ' Execute the update.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An error occured.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the database.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal lngfldProductRetailCompanyID As Int64 _
    , ByVal ParamArray aspParams() As SqlParameter)

        ' Same as the non-transaction overload with a ParamArray, but runs inside stTransaction.
        ' An empty aspParams fails the same way.
        Try

            ' Create collection for update parameters.
            Dim lstUpdateParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstUpdateParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Create the SQL statement to update records in this table.
            Dim strSQLUpdate As String _
            = "UPDATE [ProductRetail] SET " _
            & String.Join(", ", lstUpdateParams.ToArray()) _
            & " WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command object with the update SQL and connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLUpdate, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID

                ' Add update parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the update.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An error occured.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data row with a record from the database.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsIxrorioDrProductRetail

        ' Stays Nothing when the query returns no rows. Every failure throws instead, so a Nothing
        ' result only ever means "no row".
        Dim drDataRow As clsIxrorioDrProductRetail = Nothing

        ' Reads the whole table but returns only its first row, or Nothing when the table is
        ' empty.
        Try

            ' Create SQL statement that will return only the record to fill the data row.
            Dim strSQLGetDataRow As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataRow, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    Using dtDataTable As clsIxrorioDtProductRetail = New clsIxrorioDtProductRetail

                        ' Fill the data table.
                        adapToFill.Fill(dtDataTable)

                        ' If a record was returned, then return it in the data row.
                        If dtDataTable.Rows.Count > 0 Then
                            ' Only the first row of the result is kept and the rest are dropped.
                            ' With no ORDER BY, SQL Server decides which row comes first.
                            drDataRow = dtDataTable.Item(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Every other failure, including a closed connection or a command that exceeds the
            ' 15-second timeout, surfaces as ApplicationException with the original exception as
            ' InnerException. Callers see that type, not SqlException.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Gets a data row with a record from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDrProductRetail

        Dim drDataRow As clsIxrorioDrProductRetail = Nothing

        ' Returns the first row matching all parameters compared with '='. With no parameters this
        ' is simply the first row of the table.
        Try

            ' Create SQL statement that will return only the record to fill the data row.
            Dim strSQLGetDataRow As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name. For example,
                ' "@fldProductRetailLevel" gives "[fldProductRetailLevel] =
                ' @fldProductRetailLevel". Several parameters are ANDed together.
                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' With no parameters no WHERE clause is added and the whole table is read.
            If lstFilterParams.Count > 0 Then
                strSQLGetDataRow += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataRow, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    Using dtDataTable As clsIxrorioDtProductRetail = New clsIxrorioDtProductRetail

                        ' Fill the data table.
                        adapToFill.Fill(dtDataTable)

                        ' If a record was returned, then return it in the data row.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Item(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Gets a data row with a record from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDrProductRetail

        Dim drDataRow As clsIxrorioDrProductRetail = Nothing

        ' Like the filtered GetDataRow, but String values are matched with LIKE.
        Try

            ' Create SQL statement that will return only the record to fill the data row.
            Dim strSQLGetDataRow As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only values of type String are compared with LIKE, and the caller puts any % or
                ' _ wildcards into the value itself, for example "12%". Every other value,
                ' including Nothing and DBNull, is compared with '='.
                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataRow += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataRow, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    Using dtDataTable As clsIxrorioDtProductRetail = New clsIxrorioDtProductRetail

                        ' Fill the data table.
                        adapToFill.Fill(dtDataTable)

                        ' If a record was returned, then return it in the data row.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Item(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Gets a data row with a record from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection _
    , ByVal lngfldProductRetailCompanyID As Int64) As clsIxrorioDrProductRetail

        Dim drDataRow As clsIxrorioDrProductRetail = Nothing

        ' AddWithValue with an Int64 produces a BigInt parameter, matching the type used for this
        ' column elsewhere. The result is Nothing when no row has this ID.
        Try

            ' Create SQL statement that will return only the record to fill the data row.
            Dim strSQLGetDataRow As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataRow, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    Using dtDataTable As clsIxrorioDtProductRetail = New clsIxrorioDtProductRetail

                        ' Fill the data table.
                        adapToFill.Fill(dtDataTable)

                        ' If a record was returned, then return it in the data row.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Item(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsIxrorioDtProductRetail

        ' The result is assigned only after the command is set up, and every failure throws. A
        ' caller therefore never receives Nothing, only a table that may be empty.
        GetDataTable = Nothing

        ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, but leaves
        ' an already open connection open. ExecuteNonQuery in the Insert, Update and Delete
        ' methods instead needs scConnection already open.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTable = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection) As clsIxrorioDtProductRetail

        GetDataTableSort = Nothing

        ' strOrderBy is placed into the SQL text as written and must be a valid ORDER BY list. An
        ' empty string leaves the rows unsorted.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTableSort = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDtProductRetail

        GetDataTable = Nothing

        ' Returns all rows matching every parameter with '='. With no parameters it returns the
        ' whole table.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataTable += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTable = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDtProductRetail

        GetDataTableSort = Nothing

        ' Filter first, then ORDER BY. The filter rules are those of GetDataTable and the ordering
        ' rules those of GetDataTableSort.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataTable += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' strOrderBy goes into the SQL text exactly as given, after the WHERE clause. It must
            ' be a valid ORDER BY list such as "[fldProductRetailLevel] DESC". An empty string
            ' leaves the rows unsorted.
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQLGetDataTable += " ORDER BY " & strOrderBy

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTableSort = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDtProductRetail

        GetDataTableLike = Nothing

        ' String values use LIKE with caller-supplied wildcards, and all other values use '='.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataTable += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTableLike = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTableLike)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDtProductRetail

        GetDataTableLikeSort = Nothing

        ' LIKE filter followed by strOrderBy, which is inserted as written.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataTable += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            If Not String.IsNullOrEmpty(strOrderBy) Then strSQLGetDataTable += " ORDER BY " & strOrderBy

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTableLikeSort = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTableLikeSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
    , ByVal lngfldProductRetailCompanyID As Int64) As clsIxrorioDtProductRetail

        GetDataTable = Nothing

        ' Returns every row with this company ID, in whatever order the server sends them. The
        ' table is empty when there is none.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTable = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal lngfldProductRetailCompanyID As Int64) As clsIxrorioDtProductRetail

        GetDataTableSort = Nothing

        ' The ORDER BY only orders rows that share this one company ID.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTableSort = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsIxrorioDsProductRetail

        GetDataSet = Nothing

        ' Fill with the name "ProductRetail" puts the rows into the data set table of that name,
        ' and Fill creates that table if the data set has none by that name.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSet = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection) As clsIxrorioDsProductRetail

        GetDataSetSort = Nothing

        ' Same as GetDataSet, with strOrderBy appended as written.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSetSort = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSetSort, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsProductRetail

        GetDataSet = Nothing

        ' Data set form of the '=' filter. With no parameters the whole table is loaded.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataSet += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSet = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsProductRetail

        GetDataSetSort = Nothing

        ' Filter joined with AND, then strOrderBy.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataSet += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            If Not String.IsNullOrEmpty(strOrderBy) Then strSQLGetDataSet += " ORDER BY " & strOrderBy

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSetSort = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSetSort, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsProductRetail

        GetDataSetLike = Nothing

        ' Data set form of the LIKE filter for String values.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataSet += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSetLike = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSetLike, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsProductRetail

        GetDataSetLikeSort = Nothing

        ' LIKE filter followed by strOrderBy.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataSet += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            If Not String.IsNullOrEmpty(strOrderBy) Then strSQLGetDataSet += " ORDER BY " & strOrderBy

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSetLikeSort = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSetLikeSort, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
    , ByVal lngfldProductRetailCompanyID As Int64) As clsIxrorioDsProductRetail

        GetDataSet = Nothing

        ' Loads the rows for one company ID into a new data set under the table name
        ' "ProductRetail".
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSet = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal lngfldProductRetailCompanyID As Int64) As clsIxrorioDsProductRetail

        GetDataSetSort = Nothing

        ' One company's rows, ordered by strOrderBy.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSetSort = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSetSort, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data record with a record from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection _
    , ByVal lngfldProductRetailCompanyID As Int64) As clsIxrorioDsProductRetail

        GetRecord = Nothing

        ' Runs the same query as GetDataSet by company ID and also returns a data set.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetRecord = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetRecord, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetRecord: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsProductRetail

        GetRecord = Nothing

        ' Same as the filtered GetDataSet. With no parameters the whole table is loaded.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataSet += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetRecord = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetRecord, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetRecord: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsProductRetail

        GetRecordLike = Nothing

        ' Same as GetDataSetLike.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataSet += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetRecordLike = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetRecordLike, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetRecord: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data row with a record from the database.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction) As clsIxrorioDrProductRetail

        Dim drDataRow As clsIxrorioDrProductRetail = Nothing

        ' Transaction form. Returns only the first row of the whole table, or Nothing when it is
        ' empty.
        Try

            ' Create SQL statement that will return only the record to fill the data row.
            Dim strSQLGetDataRow As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataRow, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    Using dtDataTable As clsIxrorioDtProductRetail = New clsIxrorioDtProductRetail

                        ' Fill the data table.
                        adapToFill.Fill(dtDataTable)

                        ' If a record was returned, then return it in the data row.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Item(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Gets a data row with a record from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDrProductRetail

        Dim drDataRow As clsIxrorioDrProductRetail = Nothing

        ' Transaction form of the '=' filtered row lookup. Only the first match is returned.
        Try

            ' Create SQL statement that will return only the record to fill the data row.
            Dim strSQLGetDataRow As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataRow += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataRow, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    Using dtDataTable As clsIxrorioDtProductRetail = New clsIxrorioDtProductRetail

                        ' Fill the data table.
                        adapToFill.Fill(dtDataTable)

                        ' If a record was returned, then return it in the data row.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Item(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Gets a data row with a record from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDrProductRetail

        Dim drDataRow As clsIxrorioDrProductRetail = Nothing

        ' Transaction form of the LIKE row lookup. Only the first match is returned.
        Try

            ' Create SQL statement that will return only the record to fill the data row.
            Dim strSQLGetDataRow As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataRow += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataRow, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    Using dtDataTable As clsIxrorioDtProductRetail = New clsIxrorioDtProductRetail

                        ' Fill the data table.
                        adapToFill.Fill(dtDataTable)

                        ' If a record was returned, then return it in the data row.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Item(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Gets a data row with a record from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal lngfldProductRetailCompanyID As Int64) As clsIxrorioDrProductRetail

        Dim drDataRow As clsIxrorioDrProductRetail = Nothing

        ' Transaction form of the lookup by company ID. Returns Nothing when the ID has no row.
        Try

            ' Create SQL statement that will return only the record to fill the data row.
            Dim strSQLGetDataRow As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataRow, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    Using dtDataTable As clsIxrorioDtProductRetail = New clsIxrorioDtProductRetail

                        ' Fill the data table.
                        adapToFill.Fill(dtDataTable)

                        ' If a record was returned, then return it in the data row.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Item(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction) As clsIxrorioDtProductRetail

        GetDataTable = Nothing

        ' Transaction form. The returned table holds every row and is never Nothing.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTable = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction) As clsIxrorioDtProductRetail

        GetDataTableSort = Nothing

        ' Transaction form. strOrderBy is inserted into the SQL as written.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTableSort = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDtProductRetail

        GetDataTable = Nothing

        ' Transaction form of the '=' filter. With no parameters every row is returned.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataTable += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTable = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDtProductRetail

        GetDataTableSort = Nothing

        ' Transaction form, with the filter first and then strOrderBy.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataTable += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            If Not String.IsNullOrEmpty(strOrderBy) Then strSQLGetDataTable += " ORDER BY " & strOrderBy

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTableSort = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDtProductRetail

        GetDataTableLike = Nothing

        ' Transaction form of the LIKE filter.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataTable += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTableLike = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTableLike)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDtProductRetail

        GetDataTableLikeSort = Nothing

        ' Transaction form of the LIKE filter followed by strOrderBy.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataTable += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            If Not String.IsNullOrEmpty(strOrderBy) Then strSQLGetDataTable += " ORDER BY " & strOrderBy

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTableLikeSort = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTableLikeSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal lngfldProductRetailCompanyID As Int64) As clsIxrorioDtProductRetail

        GetDataTable = Nothing

        ' Transaction form of the table by company ID.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTable = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data table with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal lngfldProductRetailCompanyID As Int64) As clsIxrorioDtProductRetail

        GetDataTableSort = Nothing

        ' Transaction form. The ordering applies only within the one company's rows.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataTable As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataTable, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data table.
                    GetDataTableSort = New clsIxrorioDtProductRetail

                    ' Fill the data table.
                    adapToFill.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction) As clsIxrorioDsProductRetail

        GetDataSet = Nothing

        ' Transaction form. The rows go into the data set table named "ProductRetail".
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSet = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction) As clsIxrorioDsProductRetail

        GetDataSetSort = Nothing

        ' Transaction form, ordered by strOrderBy as written.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSetSort = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSetSort, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsProductRetail

        GetDataSet = Nothing

        ' Transaction form of the '=' filtered data set.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataSet += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSet = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsProductRetail

        GetDataSetSort = Nothing

        ' Transaction form, with the '=' filter and then strOrderBy.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataSet += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            If Not String.IsNullOrEmpty(strOrderBy) Then strSQLGetDataSet += " ORDER BY " & strOrderBy

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSetSort = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSetSort, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsProductRetail

        GetDataSetLike = Nothing

        ' Transaction form of the LIKE filtered data set.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataSet += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSetLike = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSetLike, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsProductRetail

        GetDataSetLikeSort = Nothing

        ' Transaction form, with the LIKE filter and then strOrderBy.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataSet += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            If Not String.IsNullOrEmpty(strOrderBy) Then strSQLGetDataSet += " ORDER BY " & strOrderBy

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSetLikeSort = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSetLikeSort, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal lngfldProductRetailCompanyID As Int64) As clsIxrorioDsProductRetail

        GetDataSet = Nothing

        ' Transaction form of the data set by company ID.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetDataSet = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data record with a record from the database that meet the filter criteria.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal lngfldProductRetailCompanyID As Int64) As clsIxrorioDsProductRetail

        GetRecord = Nothing

        ' Transaction form. Same query as GetDataSet by company ID.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetRecord = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetRecord, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetRecord: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsProductRetail

        GetRecord = Nothing

        ' Transaction form of the '=' filtered GetRecord.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataSet += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetRecord = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetRecord, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetRecord: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with a records from the database.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDsProductRetail

        GetRecordLike = Nothing

        ' Transaction form of the LIKE filtered GetRecord.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLGetDataSet As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLGetDataSet += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLGetDataSet, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Create the data set.
                    GetRecordLike = New clsIxrorioDsProductRetail

                    ' Fill the data set.
                    adapToFill.Fill(GetRecordLike, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.GetRecord: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet _
    , ByVal scConnection As SqlConnection)

        ' Adds rows to the caller's dsDataSet under the table name "ProductRetail" and does not
        ' clear it first. Unless that table has a primary key, calling this twice loads every row
        ' twice.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet _
    , ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection)

        ' Adds ordered rows to dsDataSet without clearing it. strOrderBy is inserted as written.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet _
    , ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter)

        ' Adds the rows that match every parameter with '='. With no parameters every row is
        ' added.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLFill += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet _
    , ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter)

        ' Adds the filtered rows, with strOrderBy inserted after the WHERE clause.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLFill += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            If Not String.IsNullOrEmpty(strOrderBy) Then strSQLFill += " ORDER BY " & strOrderBy

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet _
    , ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter)

        ' Adds the rows that match with LIKE for String values and '=' for everything else.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLFill += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet _
    , ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter)

        ' Adds the LIKE-filtered rows, ordered by strOrderBy.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLFill += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            If Not String.IsNullOrEmpty(strOrderBy) Then strSQLFill += " ORDER BY " & strOrderBy

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet _
    , ByVal scConnection As SqlConnection _
    , ByVal lngfldProductRetailCompanyID As Int64)

        ' Adds one company's rows to dsDataSet. Rows already there are kept.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet _
    , ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal lngfldProductRetailCompanyID As Int64)

        ' Adds one company's rows, ordered by strOrderBy as written.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet _
    , ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction)

        ' Transaction form. Adds every row without clearing dsDataSet.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet _
    , ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction)

        ' Transaction form. Adds every row, ordered by strOrderBy.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet _
    , ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal ParamArray aspParams() As SqlParameter)

        ' Transaction form of the '=' filtered Fill.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLFill += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet _
    , ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal ParamArray aspParams() As SqlParameter)

        ' Transaction form, with the '=' filter and then strOrderBy.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstFilterParams.Count > 0 Then
                strSQLFill += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            If Not String.IsNullOrEmpty(strOrderBy) Then strSQLFill += " ORDER BY " & strOrderBy

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet _
    , ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal ParamArray aspParams() As SqlParameter)

        ' Transaction form of the LIKE filtered Fill.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLFill += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet _
    , ByVal strOrderBy As String _
    , ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal ParamArray aspParams() As SqlParameter)

        ' Transaction form, with the LIKE filter and then strOrderBy.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail]"

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstFilterParams.Count > 0 Then
                strSQLFill += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            If Not String.IsNullOrEmpty(strOrderBy) Then strSQLFill += " ORDER BY " & strOrderBy

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with records from the database.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet _
    , ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal lngfldProductRetailCompanyID As Int64)

        ' Transaction form. Adds one company's rows to dsDataSet.
        Try

            ' Create SQL statement that will return only the record to fill the data table.
            Dim strSQLFill As String _
            = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command to get the record.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLFill, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Create an adapter to fill the data table.
                Using adapToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set.
                    adapToFill.Fill(dsDataSet, "ProductRetail")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes a record from the database.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldProductRetailCompanyID As Int64)

        ' Deletes every row with this company ID. The affected-row count is discarded, so an
        ' unknown ID deletes nothing and raises no error.
        Try

            ' Create the SQL statement to delete records in this table.
            Dim strSQLDelete As String _
            = "DELETE FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command object with the delete SQL and connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLDelete, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Execute the delete.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An error occured.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Delete: Error deleting data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes a record from the database.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection _
    , ByVal ParamArray aspParams() As SqlParameter)

        ' Deletes every row matching all of the parameters, which are ANDed as column = value.
        Try

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Create the SQL statement to delete records in this table.
            Dim strSQLDelete As String _
            = "DELETE FROM [ProductRetail]"

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Add filter expression to SQL.
            If lstFilterParams.Count > 0 Then
                ' With no parameters no WHERE is added, and the statement deletes every row in
                ' ProductRetail.
                strSQLDelete += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command object with the delete SQL and connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLDelete, scConnection)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the delete.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An error occured.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Delete: Error deleting data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes a record from the database.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal lngfldProductRetailCompanyID As Int64)

        ' Transaction form of the delete by company ID.
        Try

            ' Create the SQL statement to delete records in this table.
            Dim strSQLDelete As String _
            = "DELETE FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the command object with the delete SQL and connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLDelete, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameter to the SQL statement for fldProductRetailCompanyID.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Execute the delete.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An error occured.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Delete: Error deleting data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes a record from the database.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection _
    , ByVal stTransaction As SqlTransaction _
    , ByVal ParamArray aspParams() As SqlParameter)

        ' Transaction form of the filtered delete. Here too, an empty aspParams deletes every row.
        Try

            ' Create collection for filter parameters.
            Dim lstFilterParams As New List(Of String)

            ' Create the SQL statement to delete records in this table.
            Dim strSQLDelete As String _
            = "DELETE FROM [ProductRetail]"

            ' Add each parameter to the SQL statement.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstFilterParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Add filter expression to SQL.
            If lstFilterParams.Count > 0 Then
                strSQLDelete += " WHERE " & Join(lstFilterParams.ToArray, " AND ")
            End If

            ' Create the command object with the delete SQL and connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLDelete, scConnection, stTransaction)

                ' Set the command time out to 15 seconds.
                cmdToExecute.CommandTimeout = 15

                ' Add the parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the delete.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An error occured.
            Throw New System.ApplicationException("clsIxrorioDbProductRetail.Delete: Error deleting data from table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Looks up the first row in a data table that meets the filter criteria.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsIxrorioDtProductRetail, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDrProductRetail

        Dim drFilteredRows() As clsIxrorioDrProductRetail
        Dim lstFilterParams As New List(Of String)

        ' Builds a DataTable.Select expression from the parameters and searches rows already in
        ' dtTable. No database call is made.
        Try

            ' Add each parameter to the filter expression.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    ' A String value becomes a quoted literal in a DataTable expression, with each
                    ' single quote doubled. For example, it's becomes 'it''s', so the value cannot
                    ' close the literal early. The column name is the parameter name minus its
                    ' first character and is not bracketed.
                    lstFilterParams.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr on a Boolean gives True or False, which the DataTable expression syntax
                    ' accepts as literals.
                    lstFilterParams.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' The invariant culture formats the date, so the filter text does not change
                    ' with the current thread's culture.
                    lstFilterParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then 'If the param is of any numeric type just add it as is
                    ' The number is written with the invariant culture so that 2.5 stays "2.5" and
                    ' does not become "2,5" under a comma-decimal culture. String values never
                    ' reach this branch, because the first branch takes them.
                    lstFilterParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                Else
                    ' Any value that is not a String, Boolean, Date or number stops the lookup.
                    ' The message names the .NET type and the field.
                    Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If

            Next

            ' The conditions are joined with AND, for example "fldProductRetailCompanyID = 7 AND
            ' fldProductRetailLevel = 2". With no parameters the expression is empty, and
            ' DataTable.Select then returns every row, so the first row of dtTable comes back.
            drFilteredRows = dtTable.Select(Join(lstFilterParams.ToArray, " AND "))

            ' Returns Nothing when no row matches.
            If drFilteredRows Is Nothing OrElse drFilteredRows.Length = 0 Then
                Return Nothing
            Else
                ' The row returned still belongs to dtTable, so editing it edits that table.
                ' "First" follows the order the rows have in dtTable.
                Return drFilteredRows(0)
            End If

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.LookupDataRowFromTable: Error filtering data in table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Looks up the rows in a data table that meet the filter criteria.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsIxrorioDtProductRetail, ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDtProductRetail

        Dim drFilteredRows() As clsIxrorioDrProductRetail
        Dim drRow As clsIxrorioDrProductRetail

        Dim lstFilterParams As New List(Of String)

        ' A new typed table already has both columns from InitClass, and ImportRow matches columns
        ' by name.
        Dim dtReturn As New clsIxrorioDtProductRetail

        ' Same expression rules as LookupDataRowFromTable, but every match is copied into a new
        ' table.
        Try

            ' Add each parameter to the filter expression.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilterParams.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstFilterParams.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    lstFilterParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then 'If the param is of any numeric type just add it as is
                    lstFilterParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                Else
                    Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If

            Next

            ' As in LookupDataRowFromTable, an empty parameter list gives an empty filter, and
            ' every row of dtTable is copied.
            drFilteredRows = dtTable.Select(Join(lstFilterParams.ToArray, " AND "))

            If drFilteredRows IsNot Nothing Then
                For Each drRow In drFilteredRows
                    ' ImportRow copies each row's values and RowState into dtReturn, so changes
                    ' made to the returned table leave dtTable as it was.
                    dtReturn.ImportRow(drRow)
                Next
            End If

            ' Returns an empty table, never Nothing, when nothing matches.
            Return dtReturn

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsIxrorioDbProductRetail.LookupDataTableFromTable: Error filtering data in table ""ProductRetail"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Creates a parameter for the fldProductRetailCompanyID field.
    ''' </summary>
    Friend Shared Function ParamfldProductRetailCompanyID(lngfldProductRetailCompanyID As Int64) As SqlParameter

        ' Return a parameter based on the field.
        Return New SqlParameter With {.ParameterName = "@fldProductRetailCompanyID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldProductRetailCompanyID}

    End Function

    ''' <summary>
    ''' Creates a parameter for the fldProductRetailLevel field.
    ''' </summary>
    Friend Shared Function ParamfldProductRetailLevel(intfldProductRetailLevel As Int32) As SqlParameter

        ' Return a parameter based on the field.
        Return New SqlParameter With {.ParameterName = "@fldProductRetailLevel", .SqlDbType = SqlDbType.Int, .Value = intfldProductRetailLevel}

    End Function


    ''' <summary>
    ''' Represents the strongly named DataTable class.
    ''' </summary>
    Friend Class clsIxrorioDtProductRetail
        Inherits TypedTableBase(Of clsIxrorioDrProductRetail)

        ''' <summary>
        ''' InitClass or InitVars sets these fields, and the typed row properties read values
        ''' through them, so they must point at this table's own columns.
        ''' </summary>
        Private m_dcfldProductRetailCompanyID As DataColumn
        Private m_dcfldProductRetailLevel As DataColumn

        Public Sub New()

            MyBase.New()

            ' Set the table name.
            Me.TableName = "ProductRetail"

            ' Initialize table.
            Me.BeginInit()
            ' The two columns are created inside BeginInit and EndInit, before any row can be
            ' added.
            Me.InitClass()
            Me.EndInit()

        End Sub

        ''' <summary>
        ''' table.DataSet is read on the next lines, so the table passed in must belong to a
        ''' DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)

            MyBase.New()

            ' Set the table name.
            Me.TableName = table.TableName

            ' A setting is copied only where the source table differs from its DataSet, so a table
            ' that follows its DataSet's settings keeps following them.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If

            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If

            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If

            ' Prefix and MinimumCapacity are copied in every case.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity

        End Sub

        ''' <summary>
        ''' After deserialization the columns exist, but the column fields are not yet set, and
        ''' InitVars binds them by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo _
            , ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)

            ' Refresh column references.
            Me.InitVars()

        End Sub

        ''' <summary>
        ''' Represents the DataColumn object for the fldProductRetailCompanyID field.
        ''' </summary>
        Public ReadOnly Property fldProductRetailCompanyIDColumn() As DataColumn

            Get
                Return (m_dcfldProductRetailCompanyID)
            End Get

        End Property

        ''' <summary>
        ''' Represents the DataColumn object for the fldProductRetailLevel field.
        ''' </summary>
        Public ReadOnly Property fldProductRetailLevelColumn() As DataColumn

            Get
                Return (m_dcfldProductRetailLevel)
            End Get

        End Property

        ''' <summary>
        ''' Represents the number of rows in the DataTable.
        ''' </summary>
        Public ReadOnly Property Count() As Integer

            Get
                ' Rows.Count includes rows marked Deleted that have not yet been accepted.
                Return Me.Rows.Count
            End Get

        End Property


        ''' <summary>
        ''' Represents the row item for the requested row index.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsIxrorioDrProductRetail

            Get
                ' index runs from 0 to Count - 1. Any other value throws from Rows.
                Return CType(Me.Rows(index), clsIxrorioDrProductRetail)
            End Get

        End Property


        ''' <summary>
        ''' Represents the method that handles the row change events.
        ''' </summary>
        Public Delegate Sub ProductRetailRowChangeEventHandler(ByVal sender As Object, ByVal e As clsIxrorioDtProductRetailRowChangeEventArgs)


        ''' <summary>
        ''' Occurs when changing a row.
        ''' </summary>
        Public Event ProductRetailRowChanging As ProductRetailRowChangeEventHandler


        ''' <summary>
        ''' Occurs when a row has been changed.
        ''' </summary>
        Public Event ProductRetailRowChanged As ProductRetailRowChangeEventHandler


        ''' <summary>
        ''' Occurs when deleting a row.
        ''' </summary>
        Public Event ProductRetailRowDeleting As ProductRetailRowChangeEventHandler


        ''' <summary>
        ''' Occurs when a row has been deleted.
        ''' </summary>
        Public Event ProductRetailRowDeleted As ProductRetailRowChangeEventHandler


        ''' <summary>
        ''' Adds a row to the table.
        ''' </summary>
        Public Overloads Sub AddProductRetailRow(ByVal row As clsIxrorioDrProductRetail)

            ' The row must be detached and created by this table's NewRow, otherwise Rows.Add
            ' throws.
            Me.Rows.Add(row)

        End Sub


        ''' <summary>
        ''' Adds a new clsIxrorioDrProductRetail object to the table and returns a reference to the added object.
        ''' </summary>
        Public Overloads Function AddProductRetailRow(fldProductRetailCompanyID As Int64 _
                , fldProductRetailLevel As Int32) As clsIxrorioDrProductRetail

            ' NewRow returns a detached typed row built by NewRowFromBuilder.
            Dim drProductRetail As clsIxrorioDrProductRetail = CType(Me.NewRow(), clsIxrorioDrProductRetail)
            ' The order must match the column order from InitClass: company ID first, then level,
            ' for example {42, 3}.
            Dim arrFieldValues() As Object = {fldProductRetailCompanyID _
                , fldProductRetailLevel}

            drProductRetail.ItemArray = arrFieldValues
            Me.Rows.Add(drProductRetail)

            ' The returned row is already attached to this table.
            Return drProductRetail

        End Function


        ''' <summary>
        ''' Returns a clone of the clsIxrorioDtProductRetail object.
        ''' </summary>
        Public Overrides Function Clone() As DataTable

            Dim dsCopy As clsIxrorioDtProductRetail = CType(MyBase.Clone, clsIxrorioDtProductRetail)
            ' InitVars rebinds the column fields to the clone's own columns by name, so the
            ' clone's typed rows read the clone's columns.
            dsCopy.InitVars()
            Return dsCopy

        End Function


        Protected Overrides Function CreateInstance() As DataTable

            ' The base Clone and Copy build through this, so they yield clsIxrorioDtProductRetail
            ' rather than a plain DataTable.
            Return New clsIxrorioDtProductRetail

        End Function


        Friend Sub InitVars()

            ' Refresh column references.
            m_dcfldProductRetailCompanyID = MyBase.Columns(FieldNamefldProductRetailCompanyID)
            ' Columns are found by the FieldName constants. If no column has that name, the field
            ' ends up Nothing.
            m_dcfldProductRetailLevel = MyBase.Columns(FieldNamefldProductRetailLevel)

        End Sub

        Private Sub InitClass()

            ' Initialize the table classes.
            m_dcfldProductRetailCompanyID = New DataColumn(FieldNamefldProductRetailCompanyID, GetType(Int64), Nothing, MappingType.Element)
            ' Neither column accepts DBNull. A row added with either value left unset fails with
            ' NoNullAllowedException.
            m_dcfldProductRetailCompanyID.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductRetailCompanyID)

            m_dcfldProductRetailLevel = New DataColumn(FieldNamefldProductRetailLevel, GetType(Int32), Nothing, MappingType.Element)
            m_dcfldProductRetailLevel.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductRetailLevel)

        End Sub

        ''' <summary>
        ''' Creates a new clsIxrorioDrProductRetail row instance.
        ''' </summary>
        Public Function NewProductRetailRow() As clsIxrorioDrProductRetail

            Return CType(Me.NewRow, clsIxrorioDrProductRetail)

        End Function

        ''' <summary>
        ''' Creates a new clsIxrorioDrProductRetail row instance.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

            ' NewRow, Fill and ImportRow all create rows through this, which is what lets the
            ' CType casts to clsIxrorioDrProductRetail succeed.
            Return New clsIxrorioDrProductRetail(builder)

        End Function


        ''' <summary>
        ''' Gets the row type for this table.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type

            Return GetType(clsIxrorioDrProductRetail)

        End Function


        ''' <summary>
        ''' Occurs when a row has changed.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)

            ' The base handler runs first. The typed event then carries the same row, cast to the
            ' typed row, and the same action.
            MyBase.OnRowChanged(e)

            RaiseEvent ProductRetailRowChanged(Me, New clsIxrorioDtProductRetailRowChangeEventArgs(CType(e.Row, clsIxrorioDrProductRetail), e.Action))

        End Sub


        ''' <summary>
        ''' Occurs when a row is changing.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)

            RaiseEvent ProductRetailRowChanging(Me, New clsIxrorioDtProductRetailRowChangeEventArgs(CType(e.Row, clsIxrorioDrProductRetail), e.Action))

        End Sub


        ''' <summary>
        ''' Occurs when a row is deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)

            RaiseEvent ProductRetailRowDeleted(Me, New clsIxrorioDtProductRetailRowChangeEventArgs(CType(e.Row, clsIxrorioDrProductRetail), e.Action))

        End Sub


        ''' <summary>
        ''' Occurs when a row is being deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)

            RaiseEvent ProductRetailRowDeleting(Me, New clsIxrorioDtProductRetailRowChangeEventArgs(CType(e.Row, clsIxrorioDrProductRetail), e.Action))

        End Sub


        ''' <summary>
        ''' Removes a clsIxrorioDrProductRetail row object from the table.
        ''' </summary>
        Public Sub RemoveProductRetailRow(ByVal row As clsIxrorioDrProductRetail)

            ' Rows.Remove takes the row out at once instead of marking it Deleted, so a later
            ' adapter update has nothing to delete for it.
            Me.Rows.Remove(row)

        End Sub


    End Class

    ''' <summary>
    ''' Represents strongly named DataRow class.
    ''' </summary>
    Friend Class clsIxrorioDrProductRetail
        Inherits DataRow

        Private m_dtProductRetail As clsIxrorioDtProductRetail

        Friend Sub New(ByVal rb As DataRowBuilder)

            MyBase.New(rb)

            ' The typed table is cached here. The table this row is built for must be a
            ' clsIxrorioDtProductRetail, or the cast throws.
            m_dtProductRetail = CType(Me.Table, clsIxrorioDtProductRetail)

        End Sub

        ''' <summary>
        ''' Represents the fldProductRetailCompanyID column value of this row.
        ''' </summary>
        Public Property fldProductRetailCompanyID() As Int64
            Get
                ' A row whose value was never set holds DBNull, and reading it throws
                ' InvalidCastException.
                Return CLng(Me(m_dtProductRetail.fldProductRetailCompanyIDColumn))
            End Get
            Set(ByVal value As Int64)
                ' Writing through the column raises the table's change events and applies the
                ' no-null rule.
                Me(m_dtProductRetail.fldProductRetailCompanyIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Represents the fldProductRetailLevel column value of this row.
        ''' </summary>
        Public Property fldProductRetailLevel() As Int32
            Get
                Return CInt(Me(m_dtProductRetail.fldProductRetailLevelColumn))
            End Get
            Set(ByVal value As Int32)
                Me(m_dtProductRetail.fldProductRetailLevelColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Provides data for the row change events of the strongly named DataTable.
    ''' </summary>
    Friend Class clsIxrorioDtProductRetailRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' The row and action are captured when the event is raised and cannot be changed
        ''' afterwards.
        ''' </summary>
        Private eventRow As clsIxrorioDrProductRetail
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsIxrorioDrProductRetail, ByVal action As DataRowAction)

            eventRow = row
            eventAction = action

        End Sub

        Public ReadOnly Property Row() As clsIxrorioDrProductRetail

            Get
                Return (eventRow)
            End Get

        End Property

        Public ReadOnly Property Action() As DataRowAction

            Get
                Return (eventAction)
            End Get

        End Property

    End Class


End Class
