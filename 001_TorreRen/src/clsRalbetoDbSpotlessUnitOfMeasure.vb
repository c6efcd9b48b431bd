Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Holds no instance state: outside the nested classes every member is Shared or a constant, and
''' each call gets its connection, and optional transaction, as arguments, so nothing carries over
''' from one call to the next and the code never calls Open, Commit, Rollback or Close itself.
''' </summary>
Friend NotInheritable Class clsRalbetoDbSpotlessUnitOfMeasure

    ' Table: SpotlessUnitOfMeasure
    Public Const FieldNameSpotlessUnitOfMeasureID As String = "SpotlessUnitOfMeasureID"
    Public Const FieldTypeSpotlessUnitOfMeasureID As SqlDbType = SqlDbType.Int
    ''' <summary>
    ''' The FieldName constants name the typed table's columns in InitClass, bind the column fields
    ''' in InitVars and index rows in the row-based Insert and Update methods; the SQL strings spell
    ''' the same names literally, so renaming a column means changing both the constant and every
    ''' SQL string.
    ''' </summary>
    Public Const FieldNameRalbetoUom As String = "RalbetoUom"
    Public Const FieldTypeRalbetoUom As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameSpotlessUom As String = "SpotlessUom"
    Public Const FieldTypeSpotlessUom As SqlDbType = SqlDbType.VarChar

    ' Function inserts record to table [SpotlessUnitOfMeasure]. Does not insert fields with auto-increment keys.
    ' Return value is the new auto-increment key.
    Friend Shared Function Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal strRalbetoUom As String, _
      ByVal strSpotlessUom As String) _
      As Integer

        ' Assigned only by the identity query below; any earlier failure throws before the Return,
        ' so a value that reaches the caller always comes from the server.
        Dim intNewKey As Integer
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "INSERT INTO [SpotlessUnitOfMeasure] ([RalbetoUom], [SpotlessUom]) " & _
              "VALUES (@RalbetoUom, @SpotlessUom)"
            Using cmdInsert As New SqlCommand(strSQL, scConnection)
                ' CommandTimeout counts seconds: a statement still running after 15 seconds fails
                ' with a timeout SqlException, which the catch below wraps; every command in this
                ' class sets the same limit.
                cmdInsert.CommandTimeout = 15
                ' Size is not set, so SqlClient derives it from the value's length. A Nothing
                ' string leaves the parameter without a value, and SqlClient then fails the
                ' command for a parameter that was not supplied, reported through the catch below.
                cmdInsert.Parameters.Add("@RalbetoUom", SqlDbType.VarChar).Value = strRalbetoUom
                cmdInsert.Parameters.Add("@SpotlessUom", SqlDbType.VarChar).Value = strSpotlessUom
                ' The affected-row count is discarded; a failed insert shows up as an exception
                ' rather than as a count of zero.
                cmdInsert.ExecuteNonQuery()
            End Using
            ' Get new auto-generated key.
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)
                cmdIdentity.CommandTimeout = 15
                ' @@Identity comes back as a decimal, so CInt converts it, 42D becoming the
                ' Integer 42; a DBNull result cannot be converted and ends in the catch below.
                intNewKey = CInt(cmdIdentity.ExecuteScalar)
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged and must stay ahead of the general catch,
            ' because VB takes the first matching Catch; swapped, an aborted thread would be
            ' reported as an insert error.
            Throw
        Catch exAny As Exception
            ' Every other exception, the SqlException included, becomes an ApplicationException
            ' whose message starts with the class and method name and whose InnerException keeps
            ' the original, with its error number and details, for the caller to inspect.
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Insert: Error inserting record to table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return intNewKey
    End Function

    ' Sub inserts record to table [SpotlessUnitOfMeasure], including key fields.
    Friend Shared Sub Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal intSpotlessUnitOfMeasureID As Integer, _
      ByVal strRalbetoUom As String, _
      ByVal strSpotlessUom As String)

        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "INSERT INTO [SpotlessUnitOfMeasure] ([SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom]) " & _
              "VALUES (@SpotlessUnitOfMeasureID, @RalbetoUom, @SpotlessUom)"
            Using cmdInsert As New SqlCommand(strSQL, scConnection)
                cmdInsert.CommandTimeout = 15
                ' Unlike the key-returning overload, the ID goes in as an Int parameter and no
                ' identity value is read back, because the caller already holds the key.
                cmdInsert.Parameters.Add("@SpotlessUnitOfMeasureID", SqlDbType.Int).Value = intSpotlessUnitOfMeasureID
                cmdInsert.Parameters.Add("@RalbetoUom", SqlDbType.VarChar).Value = strRalbetoUom
                cmdInsert.Parameters.Add("@SpotlessUom", SqlDbType.VarChar).Value = strSpotlessUom
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Insert: Error inserting record to table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Sub inserts existing record in table [SpotlessUnitOfMeasure]. Assigns new auto-generated key to row so that row may be used to retrieve the key.
    Friend Shared Sub InsertAutoKeys( _
      ByVal scConnection As SqlConnection, _
      ByVal drRow As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure)

        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "INSERT INTO [SpotlessUnitOfMeasure] ([RalbetoUom], [SpotlessUom]) " & _
              "VALUES (@RalbetoUom, @SpotlessUom)"
            Using cmdInsert As New SqlCommand(strSQL, scConnection)
                cmdInsert.CommandTimeout = 15
                ' The indexer returns DBNull for an empty column, and DBNull is sent as SQL NULL;
                ' the string-taking Insert has no way to send NULL.
                cmdInsert.Parameters.Add("@RalbetoUom", SqlDbType.VarChar).Value = drRow(FieldNameRalbetoUom)
                cmdInsert.Parameters.Add("@SpotlessUom", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessUom)
                cmdInsert.ExecuteNonQuery()
            End Using
            ' Get new auto-generated key.
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)
                cmdIdentity.CommandTimeout = 15
                ' The row's ID column is Integer, so the row converts the decimal from @@Identity
                ' when storing it. If the row belongs to a table this raises its change events,
                ' and an Unchanged row becomes Modified.
                drRow(FieldNameSpotlessUnitOfMeasureID) = cmdIdentity.ExecuteScalar
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.InsertAutoKeys: Error inserting record to table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Sub inserts existing record in table [SpotlessUnitOfMeasure]. Does not assign auto-generated key to row.
    Friend Shared Sub InsertManualKeys( _
      ByVal scConnection As SqlConnection, _
      ByVal drRow As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure)

        ' Sends the key the row already holds, so the row must carry the intended ID before the
        ' call; the identity-column rule noted at the ID-taking Insert applies here too.
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "INSERT INTO [SpotlessUnitOfMeasure] ([SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom]) " & _
              "VALUES (@SpotlessUnitOfMeasureID, @RalbetoUom, @SpotlessUom)"
            Using cmdInsert As New SqlCommand(strSQL, scConnection)
                cmdInsert.CommandTimeout = 15
                ' drRow(name) reads the row's current version, so an ID edited in memory is the
                ' one inserted, not any value loaded earlier.
                cmdInsert.Parameters.Add("@SpotlessUnitOfMeasureID", SqlDbType.Int).Value = drRow(FieldNameSpotlessUnitOfMeasureID)
                cmdInsert.Parameters.Add("@RalbetoUom", SqlDbType.VarChar).Value = drRow(FieldNameRalbetoUom)
                cmdInsert.Parameters.Add("@SpotlessUom", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessUom)
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Insert: Error inserting record to table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Function inserts record to table [SpotlessUnitOfMeasure] within a transaction. Does not insert fields with auto-increment keys.
    ' Return value is the new auto-increment key.
    Friend Shared Function Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal strRalbetoUom As String, _
      ByVal strSpotlessUom As String) _
      As Integer

        ' Transaction form of the key-returning Insert: both commands carry stTransaction. After a
        ' rollback the table has no row with the returned key, though the caller still holds that
        ' number.
        Dim intNewKey As Integer
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "INSERT INTO [SpotlessUnitOfMeasure] ([RalbetoUom], [SpotlessUom]) " & _
              "VALUES (@RalbetoUom, @SpotlessUom)"
            ' stTransaction must belong to scConnection; SqlClient rejects a command whose
            ' transaction is tied to another connection or already committed or rolled back.
            Using cmdInsert As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15
                cmdInsert.Parameters.Add("@RalbetoUom", SqlDbType.VarChar).Value = strRalbetoUom
                cmdInsert.Parameters.Add("@SpotlessUom", SqlDbType.VarChar).Value = strSpotlessUom
                cmdInsert.ExecuteNonQuery()
            End Using
            ' Get new auto-generated key.
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdIdentity.CommandTimeout = 15
                ' The identity query carries the transaction too; while a transaction is pending
                ' on the connection SqlClient refuses any command that does not carry it.
                intNewKey = CInt(cmdIdentity.ExecuteScalar)
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Insert: Error inserting record to table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return intNewKey
    End Function

    ' Sub inserts record to table [SpotlessUnitOfMeasure] within a transaction, including all fields.
    Friend Shared Sub Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal intSpotlessUnitOfMeasureID As Integer, _
      ByVal strRalbetoUom As String, _
      ByVal strSpotlessUom As String)

        ' Inserts the caller's own key inside the transaction; the identity-column rule of the
        ' non-transaction overload holds here as well.
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "INSERT INTO [SpotlessUnitOfMeasure] ([SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom]) " & _
              "VALUES (@SpotlessUnitOfMeasureID, @RalbetoUom, @SpotlessUom)"
            Using cmdInsert As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15
                cmdInsert.Parameters.Add("@SpotlessUnitOfMeasureID", SqlDbType.Int).Value = intSpotlessUnitOfMeasureID
                cmdInsert.Parameters.Add("@RalbetoUom", SqlDbType.VarChar).Value = strRalbetoUom
                cmdInsert.Parameters.Add("@SpotlessUom", SqlDbType.VarChar).Value = strSpotlessUom
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Insert: Error inserting record to table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Sub inserts existing record in table [SpotlessUnitOfMeasure] within a transaction. Assigns new auto-generated key to row so that row may be used to retrieve the key.
    Friend Shared Sub InsertAutoKeys( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal drRow As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure)

        ' Transaction form of InsertAutoKeys. The key is written into the row before the caller
        ' commits, so after a rollback the row still holds a key that no database record has.
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "INSERT INTO [SpotlessUnitOfMeasure] ([RalbetoUom], [SpotlessUom]) " & _
              "VALUES (@RalbetoUom, @SpotlessUom)"
            Using cmdInsert As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15
                cmdInsert.Parameters.Add("@RalbetoUom", SqlDbType.VarChar).Value = drRow(FieldNameRalbetoUom)
                cmdInsert.Parameters.Add("@SpotlessUom", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessUom)
                cmdInsert.ExecuteNonQuery()
            End Using
            ' Get new auto-generated key.
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdIdentity.CommandTimeout = 15
                ' The row is changed even though the transaction may still be rolled back;
                ' resetting that value after a rollback is up to the caller.
                drRow(FieldNameSpotlessUnitOfMeasureID) = cmdIdentity.ExecuteScalar
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.InsertAutoKeys: Error inserting record to table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the row's own ID and both text values inside the caller's transaction and writes
    ''' nothing back to the row; the counterpart of InsertAutoKeys for rows whose key the caller
    ''' chooses.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal drRow As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure)

        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "INSERT INTO [SpotlessUnitOfMeasure] ([SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom]) " & _
              "VALUES (@SpotlessUnitOfMeasureID, @RalbetoUom, @SpotlessUom)"
            Using cmdInsert As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15
                ' The row's current ID value is sent as the key; nothing is read back, so the row
                ' is left unchanged.
                cmdInsert.Parameters.Add("@SpotlessUnitOfMeasureID", SqlDbType.Int).Value = drRow(FieldNameSpotlessUnitOfMeasureID)
                cmdInsert.Parameters.Add("@RalbetoUom", SqlDbType.VarChar).Value = drRow(FieldNameRalbetoUom)
                cmdInsert.Parameters.Add("@SpotlessUom", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessUom)
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Insert: Error inserting record to table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Sub updates a record in table [SpotlessUnitOfMeasure], including all fields.
    Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal intSpotlessUnitOfMeasureID As Integer, _
      ByVal strRalbetoUom As String, _
      ByVal strSpotlessUom As String)

        ' Overwrites both text columns of the record with the given ID. The affected-row count
        ' from ExecuteNonQuery is dropped, so an ID with no record updates nothing and raises no
        ' error.
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "UPDATE [SpotlessUnitOfMeasure] SET " & _
              "[RalbetoUom] = @RalbetoUom, " & _
              "[SpotlessUom] = @SpotlessUom " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmdUpdate As New SqlCommand(strSQL, scConnection)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@SpotlessUnitOfMeasureID", SqlDbType.Int).Value = intSpotlessUnitOfMeasureID
                ' Both text columns are always written, even when only one changed; the ParamArray
                ' overload updates just the columns passed in.
                cmdUpdate.Parameters.Add("@RalbetoUom", SqlDbType.VarChar).Value = strRalbetoUom
                cmdUpdate.Parameters.Add("@SpotlessUom", SqlDbType.VarChar).Value = strSpotlessUom
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Update: Error updating record in table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Sub updates a record in table [SpotlessUnitOfMeasure].
    Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal drRow As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure)

        ' The key is the row's current ID value, so if that value was edited in memory, this
        ' updates the record with the new ID, not the one the row was loaded from.
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "UPDATE [SpotlessUnitOfMeasure] SET " & _
              "[RalbetoUom] = @RalbetoUom, " & _
              "[SpotlessUom] = @SpotlessUom " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmdUpdate As New SqlCommand(strSQL, scConnection)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@SpotlessUnitOfMeasureID", SqlDbType.Int).Value = drRow(FieldNameSpotlessUnitOfMeasureID)
                cmdUpdate.Parameters.Add("@RalbetoUom", SqlDbType.VarChar).Value = drRow(FieldNameRalbetoUom)
                ' Values are read from the row when the command is built; later edits to the row
                ' are not sent until Update is called again.
                cmdUpdate.Parameters.Add("@SpotlessUom", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessUom)
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Update: Error updating record in table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Sub updates a record in the database based on field-comparison parameters.
    ' aspParams must all be fields in the table.
    Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal intSpotlessUnitOfMeasureID As Integer, _
      ByVal ParamArray aspParams() As SqlParameter)

        ' Only the columns passed as parameters are written; the record's other columns keep their
        ' stored values.
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' The throw is inside the Try, so the caller receives it wrapped a second time by
                ' the catch below, with this message in the InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next ' spParam
            ' A call such as Update(conn, 7) lands in this overload with an empty array; the SET
            ' list is then empty, the server rejects the statement, and the error returns as
            ' ApplicationException.
            Dim strSQL As String = _
              "UPDATE [SpotlessUnitOfMeasure] SET " & _
                  String.Join(", ", alstrFields.ToArray) & _
                  " WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.Add("@SpotlessUnitOfMeasureID", SqlDbType.Int).Value = intSpotlessUnitOfMeasureID
                ' A SqlParameter can belong to only one parameter collection. Once added here,
                ' the same objects cannot be passed to another command, so each call needs
                ' fresh parameters, for example from ParamRalbetoUom.
                cmd.Parameters.AddRange(aspParams)
                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Update: Error updating record in table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Sub updates a record in table [SpotlessUnitOfMeasure] within a transaction.
    Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal intSpotlessUnitOfMeasureID As Integer, _
      ByVal strRalbetoUom As String, _
      ByVal strSpotlessUom As String)

        ' Inside a transaction the updated record stays locked against other writers until the
        ' caller commits or rolls back.
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "UPDATE [SpotlessUnitOfMeasure] SET " & _
              "[RalbetoUom] = @RalbetoUom, " & _
              "[SpotlessUom] = @SpotlessUom " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmdUpdate As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 15
                ' The key is an explicit Int parameter, the same type the row-based overloads
                ' send.
                cmdUpdate.Parameters.Add("@SpotlessUnitOfMeasureID", SqlDbType.Int).Value = intSpotlessUnitOfMeasureID
                cmdUpdate.Parameters.Add("@RalbetoUom", SqlDbType.VarChar).Value = strRalbetoUom
                cmdUpdate.Parameters.Add("@SpotlessUom", SqlDbType.VarChar).Value = strSpotlessUom
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Update: Error updating record in table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Sub updates a record in table [SpotlessUnitOfMeasure] from a data row, within a transaction.
    Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal drRow As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure)

        ' Uses the row's current ID and text values inside the transaction; as with the
        ' non-transaction row overload, only values present at the time of the call are sent.
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "UPDATE [SpotlessUnitOfMeasure] SET " & _
              "[RalbetoUom] = @RalbetoUom, " & _
              "[SpotlessUom] = @SpotlessUom " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmdUpdate As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@SpotlessUnitOfMeasureID", SqlDbType.Int).Value = drRow(FieldNameSpotlessUnitOfMeasureID)
                cmdUpdate.Parameters.Add("@RalbetoUom", SqlDbType.VarChar).Value = drRow(FieldNameRalbetoUom)
                cmdUpdate.Parameters.Add("@SpotlessUom", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessUom)
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Update: Error updating record in table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Sub updates a record in the database based on field-comparison parameters.
    ' aspParams must all be fields in the table.
    Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal intSpotlessUnitOfMeasureID As Integer, _
      ByVal ParamArray aspParams() As SqlParameter)

        ' Transaction form of the partial update; the SET list is built the same way, and an empty
        ' parameter list fails the same way.
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next ' spParam
            Dim strSQL As String = _
              "UPDATE [SpotlessUnitOfMeasure] SET " & _
                  String.Join(", ", alstrFields.ToArray) & _
                  " WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.Add("@SpotlessUnitOfMeasureID", SqlDbType.Int).Value = intSpotlessUnitOfMeasureID
                ' These parameter objects now belong to this command's collection, so any further
                ' call needs newly built ones.
                cmd.Parameters.AddRange(aspParams)
                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Update: Error updating record in table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row of an unfiltered SELECT, or Nothing when the table is empty; with no
    ''' ORDER BY, which row comes first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure

        ' Starts as Nothing so an empty result passes straight to the Return.
        Dim drSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure = Nothing
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                ' SqlDataAdapter.Fill opens a closed connection for the read and closes it again,
                ' so the read methods, unlike the write methods, also work on a connection that is
                ' not open.
                Using da As New SqlDataAdapter(cmd)
                    ' A new typed table per call keeps rows from other calls out; Fill matches the
                    ' selected column names to the columns InitClass created.
                    Using dt As New clsRalbetoDtSpotlessUnitOfMeasure
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' The cast succeeds because this typed table creates every row through
                            ' NewRowFromBuilder as clsRalbetoDrSpotlessUnitOfMeasure.
                            drSpotlessUnitOfMeasure = CType(dt.Rows(0), clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataRow: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        ' Nothing means the table had no rows; callers must test for it before reading the row's
        ' properties.
        Return drSpotlessUnitOfMeasure
    End Function

    ' Fills a data row based on field-comparison parameters in the database.
    ' aspParams must all be fields in the table.
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure

        Dim drSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure = Nothing
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name, while Update strips only the front;
                ' for names with a single leading '@' both give the same column.
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE is added, and the result is the first row of the whole
            ' table, as in the overload without parameters.
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                ' AddRange attaches the caller's own objects, so the one-collection rule noted in
                ' Update holds for every ParamArray method here.
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' When several rows match, the first one the server sent is kept;
                            ' there is no ORDER BY to fix which.
                            drSpotlessUnitOfMeasure = CType(dt.Rows(0), clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataRow: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return drSpotlessUnitOfMeasure
    End Function

    ' Fills a data row based on field-comparison parameters in the database.
    ' aspParams must all be fields in the table.
    Friend Shared Function GetDataRowLike( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure

        Dim drSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure = Nothing
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Parameters holding a string compare with LIKE, so '%' and '_' in the value
                ' act as wildcards. A value without wildcards, such as one from
                ' ParamRalbetoUom, matches only the whole column value, under the column's
                ' collation.
                If TypeOf spParam.Value Is String Then
                    ' LikeParamRalbetoUom and LikeParamSpotlessUom wrap the text in '%' so it
                    ' matches anywhere in the column. "kg" becomes "%kg%".
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Any value that is not a String, such as the Integer from
                    ' ParamSpotlessUnitOfMeasureID or a value of Nothing, keeps an exact
                    ' comparison.
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a row must satisfy every LIKE and every equality
            ' to qualify.
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' Only the first match is returned; when a pattern like "%kg%" matches
                            ' several rows, which one comes first is up to the server.
                            drSpotlessUnitOfMeasure = CType(dt.Rows(0), clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataRow: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return drSpotlessUnitOfMeasure
    End Function

    ' Fills a data row from a table based on PK.
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal intSpotlessUnitOfMeasureID As Integer) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure

        Dim drSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure = Nothing
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument, the same type the
                ' write methods set explicitly.
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                Using da As New SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' The table holds every row with this ID; only the first is returned.
                            drSpotlessUnitOfMeasure = CType(dt.Rows(0), clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataRow: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        ' Nothing when no record has this ID.
        Return drSpotlessUnitOfMeasure
    End Function

    ' Fills a data table from the database.
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    ' The table is created here and returned after the Using blocks without being
                    ' disposed, so the caller owns it.
                    dtSpotlessUnitOfMeasure = New clsRalbetoDtSpotlessUnitOfMeasure
                    ' An empty source table yields an empty typed table, not Nothing; the only
                    ' other outcome is an exception.
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Fills a sorted data table from the database.
    Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              If(String.IsNullOrEmpty(strOrderBy), "", "ORDER BY " & strOrderBy)
            ' strOrderBy comes first in the argument list and is pasted after ORDER BY as written,
            ' so it must be valid T-SQL for this table, for example "[RalbetoUom] DESC"; Nothing
            ' or an empty string leaves the rows unsorted.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Fills a data table from the database based on field-comparison parameters.
    ' aspParams must all be fields in the table.
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    ' A filter that matches nothing returns an empty table, not Nothing.
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Fills a sorted data table from the database based on field-comparison parameters.
    ' aspParams must all be fields in the table.
    Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Fills a data table from the database based on field-comparison parameters.
    ' aspParams must all be fields in the table.
    Friend Shared Function GetDataTableLike( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same rule as GetDataRowLike: a String value compares with LIKE, anything else
                ' with '=', but every matching row is kept instead of the first.
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                ' With no parameters, LIKE never appears and the whole table is returned.
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Fills a sorted data table from the database based on field-comparison parameters.
    ' aspParams must all be fields in the table.
    Friend Shared Function GetDataTableLikeSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A LikeParam value such as "%kg%" matches every row whose column contains kg; a
                ' plain Param value matches whole values only.
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Fills a data table from a table based on PK.
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal intSpotlessUnitOfMeasureID As Integer) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                ' The key goes in through AddWithValue as an Int parameter.
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    ' An unknown ID gives an empty table rather than Nothing.
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Fills a data table from a table based on PK.
    Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal intSpotlessUnitOfMeasureID As Integer) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    Friend Shared Function GetDataSet( _
      ByVal scConnection As SqlConnection) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    ' Fill with a table name loads the rows into the data set's table of that
                    ' name, adding one if the data set has none, so readers must look the table up
                    ' by the same name.
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns all records in a sorted data set.
    Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              If(String.IsNullOrEmpty(strOrderBy), "", "ORDER BY " & strOrderBy)
            ' The ORDER BY sets the order in which rows are added to the data set's table, which
            ' is the order its Rows collection lists them in.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns records in a data set based on field-comparison parameters in the database.
    ' aspParams must all be fields in the table.
    Friend Shared Function GetDataSet( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    ' The data set is new on each call, so its table holds only this query's rows.
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns records in a sorted data set based on field-comparison parameters in the database.
    ' aspParams must all be fields in the table.
    Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' The sort text comes after the WHERE clause built from the parameters; Nothing or an
            ' empty string leaves the order to the server.
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns records in a data set based on field-comparison parameters in the database.
    ' aspParams must all be fields in the table.
    Friend Shared Function GetDataSetLike( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String-valued parameters become LIKE, as in GetDataTableLike; the matching rows
                ' go into a new data set rather than a table.
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns records in a sorted data set based on field-comparison parameters in the database.
    ' aspParams must all be fields in the table.
    Friend Shared Function GetDataSetLikeSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' The rows are filtered by LIKE and equality first, then ordered by strOrderBy as
            ' written.
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns a record in a data set from the database based on PK.
    Friend Shared Function GetDataSet( _
      ByVal scConnection As SqlConnection, _
      ByVal intSpotlessUnitOfMeasureID As Integer) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                ' The data set holds the rows with this ID, none when the ID is unknown.
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns a record in a data set from the database based on PK.
    Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal intSpotlessUnitOfMeasureID As Integer) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
            ' A sort on a key lookup only changes the result when more than one row shares the ID;
            ' the text is appended after the WHERE clause.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns a record in a data set from the database based on PK.
    Friend Shared Function GetRecord( _
      ByVal scConnection As SqlConnection, _
      ByVal intSpotlessUnitOfMeasureID As Integer) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        ' Runs the same query and returns the same kind of data set as GetDataSet with an ID; only
        ' the method name in the error message differs.
        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetRecord: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ''' <summary>
    ''' Returns a new data set with the rows whose columns equal the given parameters; the query is
    ''' built as in GetDataSet with parameters, and no parameters return every row.
    ''' </summary>
    Friend Shared Function GetRecord( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetRecord: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ''' <summary>
    ''' Data-set form of the LIKE search: String-valued parameters compare with LIKE, all others
    ''' with '=', and every row meeting all conditions goes into a new data set.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetRecord: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ''' <summary>
    ''' Transaction form of the unfiltered GetDataRow: returns the first row the server sends, or
    ''' Nothing, and sees rows the transaction has inserted or changed but not yet committed.
    ''' </summary>
    Friend Shared Function GetDataRow( _
              ByVal scConnection As SqlConnection, _
              ByVal stTransaction As SqlTransaction) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure

        Dim drSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure = Nothing
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            drSpotlessUnitOfMeasure = CType(dt.Rows(0), clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataRow: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return drSpotlessUnitOfMeasure
    End Function

    ' Fills a data row from the database based on field-comparison parameters, within a transaction.
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure

        ' Filter construction as in the non-transaction overload; inside stTransaction the read
        ' also sees the transaction's uncommitted changes.
        Dim drSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure = Nothing
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            drSpotlessUnitOfMeasure = CType(dt.Rows(0), clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataRow: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return drSpotlessUnitOfMeasure
    End Function

    ' Fills a data row from the database based on field-comparison parameters, within a transaction.
    Friend Shared Function GetDataRowLike( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure

        ' Combines the LIKE search with the transaction; the first matching row is returned, or
        ' Nothing when none matches.
        Dim drSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure = Nothing
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            drSpotlessUnitOfMeasure = CType(dt.Rows(0), clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataRow: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return drSpotlessUnitOfMeasure
    End Function

    ' Fills a data row from the database based on PK, within a transaction.
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal intSpotlessUnitOfMeasureID As Integer) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure

        ' Reading inside the transaction lets a caller fetch a record it has just inserted, for
        ' example by the key the transaction Insert returned, before committing.
        Dim drSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure = Nothing
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                Using da As New SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            drSpotlessUnitOfMeasure = CType(dt.Rows(0), clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataRow: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return drSpotlessUnitOfMeasure
    End Function

    ' Fills a data table from the database, within a transaction.
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        ' Whole-table read inside the transaction; while a transaction is pending on the
        ' connection, the command must carry it or SqlClient rejects it.
        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Fills a sorted data table from the database, within a transaction.
    Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        ' Sorted whole-table read in the transaction; strOrderBy is appended as written, and an
        ' empty value leaves the order to the server.
        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              If(String.IsNullOrEmpty(strOrderBy), "", "ORDER BY " & strOrderBy)
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Fills a data table from the database based on field-comparison parameters, within a transaction.
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        ' Equality filter inside the transaction; with no parameters every row visible to the
        ' transaction is returned.
        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Fills a sorted data table from the database based on field-comparison parameters, within a transaction.
    Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        ' Equality filter, then ORDER BY, inside the transaction; the result is a new typed table
        ' owned by the caller.
        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Fills a data table from the database based on field-comparison parameters, within a transaction.
    Friend Shared Function GetDataTableLike( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        ' LIKE search inside the transaction, returning every matching row instead of only the
        ' first as GetDataRowLike does.
        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Fills a sorted data table from the database based on field-comparison parameters, within a transaction.
    Friend Shared Function GetDataTableLikeSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        ' LIKE search with sorting inside the transaction; the sort text is appended after the
        ' WHERE clause built from the parameters.
        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Fills a data table from a table based on PK, within a transaction.
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal intSpotlessUnitOfMeasureID As Integer) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        ' Key lookup inside the transaction; an unknown ID returns an empty table.
        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Fills a data table from a table based on PK, within a transaction.
    Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal intSpotlessUnitOfMeasureID As Integer) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        ' Key lookup with an ORDER BY inside the transaction; the sort only matters if the ID is
        ' shared by several rows.
        Dim dtSpotlessUnitOfMeasure As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                Using da As New SqlDataAdapter(cmd)
                    dtSpotlessUnitOfMeasure = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
                    da.Fill(dtSpotlessUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtSpotlessUnitOfMeasure
    End Function

    ' Function returns all records in a data set, within a transaction.
    Friend Shared Function GetDataSet( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns all records in a sorted data set, within a transaction.
    Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        ' Sorted data-set read inside the transaction; the rows enter the data set's table in the
        ' server's sorted order.
        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              If(String.IsNullOrEmpty(strOrderBy), "", "ORDER BY " & strOrderBy)
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns records in a data set based on field-comparison parameters in the database, within a transaction.
    Friend Shared Function GetDataSet( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        ' Equality filter inside the transaction, loading the matches into a new data set.
        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns records in a sorted data set based on field-comparison parameters in the database, within a transaction.
    ' aspParams must all be fields in the table.
    Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        ' Equality filter and ORDER BY inside the transaction, loading the matches into a new data
        ' set.
        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns records in a data set based on field-comparison parameters in the database, within a transaction.
    ' aspParams must all be fields in the table.
    Friend Shared Function GetDataSetLike( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            ' The '@' check runs before the type test, so a badly named parameter fails even when
            ' its value would have chosen LIKE.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Wrapping a string in '%' matches it anywhere in the column, as
                ' LikeParamRalbetoUom does.
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns records in a sorted data set based on field-comparison parameters in the database, within a transaction.
    ' aspParams must all be fields in the table.
    Friend Shared Function GetDataSetLikeSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        ' LIKE search with sorting inside the transaction, loading every match into a new data
        ' set.
        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns a record in a data set from the database based on PK, within a transaction.
    Friend Shared Function GetDataSet( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal intSpotlessUnitOfMeasureID As Integer) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        ' Key lookup inside the transaction, loading the rows with this ID into a new data set.
        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetDataSet: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ' Function returns a record in a data set from the database based on PK, within a transaction.
    Friend Shared Function GetRecord( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal intSpotlessUnitOfMeasureID As Integer) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        ' Same query and result as GetDataSet with an ID inside a transaction; only the method
        ' name in the error message differs.
        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetRecord: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ''' <summary>
    ''' Equality-filtered read inside the transaction into a new data set, built as in GetDataSet
    ''' with a transaction and parameters.
    ''' </summary>
    Friend Shared Function GetRecord( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetRecord: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    ''' <summary>
    ''' LIKE-filtered read inside the transaction into a new data set; String values compare with
    ''' LIKE, others with '='.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsSpotlessUnitOfMeasure

        Dim dsSpotlessUnitOfMeasures As clsRalbetoDsSpotlessUnitOfMeasure
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dsSpotlessUnitOfMeasures = New clsRalbetoDsSpotlessUnitOfMeasure
                    da.Fill(dsSpotlessUnitOfMeasures, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.GetRecord: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dsSpotlessUnitOfMeasures
    End Function

    'Fills an existing table from the database.
    Friend Shared Sub Fill( _
      ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection)

        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ''' <summary>
    ''' Sorted form of Fill; the order holds only within this batch, since the rows are added after
    ''' any rows already in the table.
    ''' </summary>
    Friend Shared Sub FillSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection)

        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              If(String.IsNullOrEmpty(strOrderBy), "", "ORDER BY " & strOrderBy)
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Fills a dataset from the database based on field-comparison parameters.
    Friend Shared Sub Fill( _
              ByVal dsDataSet As DataSet, _
              ByVal scConnection As SqlConnection, _
              ByVal ParamArray aspParams() As SqlParameter)

        ' The caller's data set may already hold rows from earlier Fill calls; rows matching these
        ' parameters are added by the same primary-key rule as Fill.
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Fills a dataset from the database based on field-comparison parameters, sorted.
    Friend Shared Sub FillSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter)

        ' Equality filter and ORDER BY, loading into the caller's data set; the sort covers only
        ' the newly added rows.
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Fills a dataset from the database based on field-comparison parameters.
    Friend Shared Sub FillLike( _
      ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE filter loading into the caller's data set; String values compare with LIKE, others
        ' with '='.
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Fills a dataset from the database based on field-comparison parameters, sorted.
    Friend Shared Sub FillLikeSort( _
              ByVal dsDataSet As DataSet, _
              ByVal strOrderBy As String, _
              ByVal scConnection As SqlConnection, _
              ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE filter with sorting, loading into the caller's data set after any rows already
        ' there.
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Fills a dataset from the database based on PK.
    Friend Shared Sub Fill( _
      ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal intSpotlessUnitOfMeasureID As Integer)

        ' Calling this once per ID gathers several records into one table; without a primary key
        ' on that table, repeating an ID repeats the row.
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Fills a dataset from the database based on PK.
    Friend Shared Sub FillSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal intSpotlessUnitOfMeasureID As Integer)

        ' Key lookup with an ORDER BY, loading into the caller's data set.
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID" & If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Fills an existing table from the database, within a transaction.
    Friend Shared Sub Fill( _
      ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction)

        ' Whole-table load into the caller's data set inside the transaction, so uncommitted
        ' changes of that transaction are included.
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ''' <summary>
    ''' Sorted whole-table load into the caller's data set inside the transaction; the rows are
    ''' appended in the server's sorted order.
    ''' </summary>
    Friend Shared Sub FillSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction)

        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              If(String.IsNullOrEmpty(strOrderBy), "", "ORDER BY " & strOrderBy)
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Fills a dataset from the database based on field-comparison parameters, within a transaction.
    Friend Shared Sub Fill( _
              ByVal dsDataSet As DataSet, _
              ByVal scConnection As SqlConnection, _
              ByVal stTransaction As SqlTransaction, _
              ByVal ParamArray aspParams() As SqlParameter)

        ' Equality-filtered load into the caller's data set inside the transaction; no parameters
        ' load every row.
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Fills a dataset from the database based on field-comparison parameters, sorted, within a transaction.
    Friend Shared Sub FillSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)

        ' Equality filter and ORDER BY, loading into the caller's data set inside the transaction.
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Fills a dataset from the database based on field-comparison parameters, within a transaction.
    Friend Shared Sub FillLike( _
      ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE-filtered load into the caller's data set inside the transaction.
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Fills a dataset from the database based on field-comparison parameters, sorted, within a transaction.
    Friend Shared Sub FillLikeSort( _
              ByVal dsDataSet As DataSet, _
              ByVal strOrderBy As String, _
              ByVal scConnection As SqlConnection, _
              ByVal stTransaction As SqlTransaction, _
              ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE filter with sorting, loading into the caller's data set inside the transaction.
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Fills a dataset from the database based on PK, within a transaction.
    Friend Shared Sub Fill( _
      ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal intSpotlessUnitOfMeasureID As Integer)

        ' Key lookup inside the transaction, loading the rows with this ID into the caller's data
        ' set.
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [SpotlessUnitOfMeasureID], [RalbetoUom], [SpotlessUom] " & _
              "FROM [SpotlessUnitOfMeasure] " & _
              "WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "SpotlessUnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Fill: Error retrieving data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Deletes a record from the database by primary key.
    Friend Shared Sub Delete( _
      ByVal scConnection As SqlConnection, _
      ByVal intSpotlessUnitOfMeasureID As Integer)

        ' The affected-row count is discarded, so deleting an unknown ID is not an error; a
        ' database-side refusal, such as a constraint, returns as ApplicationException.
        Try
            ' Create and execute SQL command to delete record.
            Dim strSQL As String = _
              "DELETE FROM [SpotlessUnitOfMeasure] WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Delete: Error deleting data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Deletes records from the database by field-search parameters.
    ' aspParams must all be fields in the table.
    Friend Shared Sub Delete( _
              ByVal scConnection As SqlConnection, _
              ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "DELETE FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE is added, so Delete(conn) removes every row of the
            ' table: it lands in this overload because the ParamArray accepts zero extra
            ' arguments.
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Delete: Error deleting data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Deletes a record from the database by primary key, within a transaction.
    Friend Shared Sub Delete( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal intSpotlessUnitOfMeasureID As Integer)

        ' Deletion inside the transaction; a rollback restores the record.
        Try
            ' Create and execute SQL command to delete record.
            Dim strSQL As String = _
              "DELETE FROM [SpotlessUnitOfMeasure] WHERE [SpotlessUnitOfMeasureID] = @SpotlessUnitOfMeasureID"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@SpotlessUnitOfMeasureID", intSpotlessUnitOfMeasureID)
                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Delete: Error deleting data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Deletes records from the database by field-comparison parameters.
    ' aspParams must all be fields in the table.
    Friend Shared Sub Delete( _
              ByVal scConnection As SqlConnection, _
              ByVal stTransaction As SqlTransaction, _
              ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            Dim strSQL As String = _
              "DELETE FROM [SpotlessUnitOfMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' As in the non-transaction overload, an empty parameter list deletes every row;
            ' Delete(conn, tx) with nothing else resolves to this overload and does exactly that
            ' inside the transaction.
            If alstrFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.Delete: Error deleting data from table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
    End Sub

    ' Returns the first row of a table matching field-comparison parameters,
    ' or Nothing if no row matches.
    Friend Shared Function LookupDataRowFromTable( _
      ByVal dtTable As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure

        Dim drResult As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure
        ' Field names go into the filter without brackets, so they must be plain column names
        ' such as "RalbetoUom".
        Dim alstrFilter As New List(Of String)
        ' Searches an in-memory typed table with DataTable.Select instead of the database. With no
        ' parameters the filter is empty, Select returns every row, and the first row of the table
        ' comes back. The cast to a typed row array works because Select builds its array from
        ' GetRowType.
        Try
            ' Create filter from parameter values.
            For Each spParam As SqlParameter In aspParams
                ' The throw is inside the Try, so the message reaches the caller as the
                ' InnerException of the wrapping ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' Single quotes are doubled so the text stays one literal: the value kg's
                    ' becomes RalbetoUom = 'kg''s'.
                    alstrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr of a Boolean gives True or False, which the DataTable expression syntax
                    ' reads as Boolean literals.
                    alstrFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CType(spParam.Value, Boolean)))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates go between # marks, written with the invariant culture's general
                    ' pattern, month/day/year and a 24-hour time, so the filter parses the same
                    ' whatever the machine's culture.
                    alstrFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                      spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' String values were taken by the first branch, so IsNumeric sees only
                    ' non-string values here; invariant formatting writes 2.5 as 2.5, never 2,5.
                    alstrFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                      spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is compared as its quoted text form.
                    alstrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other type, DBNull included, stops the lookup; a value of Nothing fails
                    ' on GetType instead, and either way the caller receives ApplicationException.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' Apply filter to table.
            Dim adrRows() As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure = CType(dtTable.Select(String.Join(" AND ", alstrFilter.ToArray)), clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure())
            ' Interpret filtered table.
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                drResult = Nothing
            Else
                ' Select returns rows in the table's default order, so this is the first match in
                ' that order.
                drResult = adrRows(0)
            End If

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.LookupDataRowFromTable: Error filtering data in table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return drResult
    End Function


    ' Returns a table with the rows of a table matching field-comparison parameters.
    Friend Shared Function LookupDataTableFromTable( _
      ByVal dtTable As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure

        Dim alstrFilter As New List(Of String)
        Dim spParam As SqlParameter
        Dim adrRows() As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure
        Dim drRow As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure
        Dim dtResult As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
        Try
            ' The result is a new, empty typed table that matching rows are copied into, so
            ' editing a returned row leaves dtTable unchanged.
            dtResult = New clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' Same quoting as LookupDataRowFromTable: embedded single quotes are doubled
                    ' inside the literal.
                    alstrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    alstrFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CType(spParam.Value, Boolean)))
                ElseIf TypeOf spParam.Value Is Date Then
                    alstrFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                      spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    alstrFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                      spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    alstrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Unsupported types stop the whole lookup instead of being skipped, so no
                    ' partly filtered table is returned.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' Conditions are joined with AND; an empty filter selects every row, so no parameters
            ' copy the whole table.
            adrRows = CType(dtTable.Select(String.Join(" AND ", alstrFilter.ToArray)), clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure())
            If Not adrRows Is Nothing Then
                For Each drRow In adrRows
                    ' ImportRow copies each row's values and RowState, so an Added or Modified
                    ' source row stays Added or Modified in the result.
                    dtResult.ImportRow(drRow)
                Next
            End If

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessUnitOfMeasure.LookupDataTableFromTable: Error filtering data in table ""SpotlessUnitOfMeasure"": " & exAny.Message, exAny)
        End Try
        Return dtResult
    End Function


    ''' <summary>
    ''' Builds a new parameter on each call; its name minus '@' is the key column, so passed to a
    ''' search it filters by key.
    ''' </summary>
    Friend Shared Function ParamSpotlessUnitOfMeasureID( _
      ByVal intSpotlessUnitOfMeasureID As Integer) _
      As SqlParameter

        Return New SqlParameter With _
               {.ParameterName = "@SpotlessUnitOfMeasureID", _
                .SqlDbType = SqlDbType.Int, _
                .Value = intSpotlessUnitOfMeasureID}
    End Function

    ''' <summary>
    ''' Builds an exact-match parameter for RalbetoUom. With no Size set, SqlClient sizes the
    ''' VarChar from the value.
    ''' </summary>
    Friend Shared Function ParamRalbetoUom( _
      ByVal strRalbetoUom As String) _
      As SqlParameter

        ' Passed to Update it names the column written; passed to a search it names the column
        ' compared.
        Return New SqlParameter With _
               {.ParameterName = "@RalbetoUom", _
                .SqlDbType = SqlDbType.VarChar, _
                .Value = strRalbetoUom}
    End Function

    ''' <summary>
    ''' Builds a LIKE pattern that finds the text anywhere in RalbetoUom. '[', '%' and '_' are
    ''' bracketed so they match literally, '[' first so the brackets added for the others are not
    ''' escaped again: "5%_a" becomes "%5[%][_]a%". A Nothing argument fails on Replace, outside any
    ''' Try.
    ''' </summary>
    Friend Shared Function LikeParamRalbetoUom( _
      ByVal strRalbetoUom As String) _
      As SqlParameter

        Return New SqlParameter With _
               {.ParameterName = "@RalbetoUom", _
                .SqlDbType = SqlDbType.VarChar, _
                .Value = "%" & strRalbetoUom.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    Friend Shared Function ParamSpotlessUom( _
      ByVal strSpotlessUom As String) _
      As SqlParameter

        Return New SqlParameter With _
               {.ParameterName = "@SpotlessUom", _
                .SqlDbType = SqlDbType.VarChar, _
                .Value = strSpotlessUom}
    End Function

    Friend Shared Function LikeParamSpotlessUom( _
      ByVal strSpotlessUom As String) _
      As SqlParameter

        Return New SqlParameter With _
               {.ParameterName = "@SpotlessUom", _
                .SqlDbType = SqlDbType.VarChar, _
                .Value = "%" & strSpotlessUom.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function


    ' *** Strongly typed rows and tables ***

    ' *********************************************************************
    '
    '  Strongly typed collection of RalbetoDataRow
    '
    ' *********************************************************************
    Friend Class clsRalbetoDtSpotlessUnitOfMeasure
        Inherits System.Data.TypedTableBase(Of clsRalbetoDrSpotlessUnitOfMeasure)

        ' Fields
        Private m_dcSpotlessUnitOfMeasureID As DataColumn
        ''' <summary>
        ''' The column fields are set by InitClass for a new table and by InitVars after Clone or
        ''' deserialization; the typed row properties reach the columns through them.
        ''' </summary>
        Private m_dcRalbetoUom As DataColumn
        Private m_dcSpotlessUom As DataColumn

        ' Constructors
        Public Sub New()

            MyBase.New()
            ' The name matches the source table the data-set Fill calls use.
            Me.TableName = "SpotlessUnitOfMeasure"
            ' InitClass runs between BeginInit and EndInit, the table's ISupportInitialize pair,
            ' so the columns are added as one initialization.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies naming and capacity settings from another table; CaseSensitive, Locale and
        ''' Namespace are copied only where that table differs from its DataSet. table.DataSet is
        ''' read, so the table must belong to a DataSet. No columns are created here.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)

            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their names through ToString.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Rebuilds the table from serialized data; the columns already exist after MyBase.New, so
        ''' InitVars only binds the fields to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)
            Me.InitVars()
        End Sub


        ' Properties
        Public ReadOnly Property SpotlessUnitOfMeasureIDColumn() As DataColumn
            Get
                Return Me.m_dcSpotlessUnitOfMeasureID
            End Get
        End Property

        Public ReadOnly Property RalbetoUomColumn() As DataColumn
            Get
                Return Me.m_dcRalbetoUom
            End Get
        End Property

        Public ReadOnly Property SpotlessUomColumn() As DataColumn
            Get
                Return Me.m_dcSpotlessUom
            End Get
        End Property

        ''' <summary>
        ''' Reports Rows.Count, which still includes rows marked Deleted until AcceptChanges removes
        ''' them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Index runs from 0 to Count - 1; outside that range Rows throws IndexOutOfRangeException.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrSpotlessUnitOfMeasure
            Get
                Return CType(Me.Rows(index), clsRalbetoDrSpotlessUnitOfMeasure)
            End Get
        End Property

        ' Events
        Public Event SpotlessUnitOfMeasureRowChanging As SpotlessUnitOfMeasureRowChangeEventHandler
        ''' <summary>
        ''' Each typed event is raised by the matching On override below, after the standard
        ''' DataTable event, with the typed row and its action.
        ''' </summary>
        Public Event SpotlessUnitOfMeasureRowChanged As SpotlessUnitOfMeasureRowChangeEventHandler
        Public Event SpotlessUnitOfMeasureRowDeleting As SpotlessUnitOfMeasureRowChangeEventHandler
        Public Event SpotlessUnitOfMeasureRowDeleted As SpotlessUnitOfMeasureRowChangeEventHandler

        ' Methods
        Public Overloads Sub AddSpotlessUnitOfMeasureRow(ByVal row As clsRalbetoDrSpotlessUnitOfMeasure)

            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddSpotlessUnitOfMeasureRow( _
            ByVal SpotlessUnitOfMeasureID As Integer, _
            ByVal RalbetoUom As String, _
            ByVal SpotlessUom As String) As clsRalbetoDrSpotlessUnitOfMeasure

            ' NewRow goes through NewRowFromBuilder, so the cast to the typed row succeeds.
            Dim dr As clsRalbetoDrSpotlessUnitOfMeasure = CType(Me.NewRow, clsRalbetoDrSpotlessUnitOfMeasure)
            Dim dataValues() As Object = { _
                SpotlessUnitOfMeasureID, _
                RalbetoUom, _
                SpotlessUom}
            dr.ItemArray = dataValues
            ' Adding runs the AllowDBNull checks, so a Nothing string for either text value makes
            ' the add fail.
            Me.Rows.Add(dr)
            Return dr
        End Function

        Public Overrides Function Clone() As DataTable

            ' MyBase.Clone builds the copy through CreateInstance, so it is this typed class with
            ' the same columns.
            Dim cln As clsRalbetoDtSpotlessUnitOfMeasure = CType(MyBase.Clone, clsRalbetoDtSpotlessUnitOfMeasure)
            ' Without this, the copy's column fields would stay Nothing and every typed row
            ' property on it would fail.
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable

            ' Lets DataTable methods that create a table of the same kind, Clone among them,
            ' produce this typed class.
            Return New clsRalbetoDtSpotlessUnitOfMeasure
        End Function

        Friend Sub InitVars()

            ' Columns are looked up by name; a missing name leaves its field Nothing, and the row
            ' properties for that column then fail.
            Me.m_dcSpotlessUnitOfMeasureID = MyBase.Columns(clsRalbetoDbSpotlessUnitOfMeasure.FieldNameSpotlessUnitOfMeasureID)
            Me.m_dcRalbetoUom = MyBase.Columns(clsRalbetoDbSpotlessUnitOfMeasure.FieldNameRalbetoUom)
            Me.m_dcSpotlessUom = MyBase.Columns(clsRalbetoDbSpotlessUnitOfMeasure.FieldNameSpotlessUom)
        End Sub

        Private Sub InitClass()

            Me.m_dcSpotlessUnitOfMeasureID = New DataColumn( _
              clsRalbetoDbSpotlessUnitOfMeasure.FieldNameSpotlessUnitOfMeasureID, _
              GetType(Integer), _
              Nothing, _
              MappingType.Element)
            ' No default value is given, so a new row's ID is DBNull until assigned, and the row
            ' cannot be added before then.
            Me.m_dcSpotlessUnitOfMeasureID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSpotlessUnitOfMeasureID)

            Me.m_dcRalbetoUom = New DataColumn( _
              clsRalbetoDbSpotlessUnitOfMeasure.FieldNameRalbetoUom, _
              GetType(String), _
              Nothing, _
              MappingType.Element)
            ' RalbetoUom must hold a value before a row can be added or changed. DBNull is
            ' rejected with NoNullAllowedException.
            Me.m_dcRalbetoUom.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcRalbetoUom)

            Me.m_dcSpotlessUom = New DataColumn( _
              clsRalbetoDbSpotlessUnitOfMeasure.FieldNameSpotlessUom, _
              GetType(String), _
              Nothing, _
              MappingType.Element)
            Me.m_dcSpotlessUom.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSpotlessUom)
        End Sub

        Public Function NewSpotlessUnitOfMeasureRow() As clsRalbetoDrSpotlessUnitOfMeasure

            ' The row has this table's schema but stays outside Rows until it is added.
            Return CType(Me.NewRow, clsRalbetoDrSpotlessUnitOfMeasure)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

            ' Makes every row of this table a clsRalbetoDrSpotlessUnitOfMeasure, including rows
            ' loaded by Fill or copied by ImportRow; the row casts throughout the outer class
            ' depend on it.
            Return New clsRalbetoDrSpotlessUnitOfMeasure(builder)
        End Function

        Protected Overrides Function GetRowType() As Type

            ' DataTable.Select builds its result array of this type, which lets the Lookup methods
            ' cast it to a typed row array.
            Return GetType(clsRalbetoDrSpotlessUnitOfMeasure)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)

            ' The base call runs first, so the standard RowChanged event fires before the typed
            ' one.
            MyBase.OnRowChanged(e)
            ' The check reads the event's hidden backing field, which is Nothing while no handler
            ' is attached, so no event arguments are built in that case.
            If (Not (Me.SpotlessUnitOfMeasureRowChangedEvent) Is Nothing) Then
                RaiseEvent SpotlessUnitOfMeasureRowChanged(Me, New clsRalbetoDtSpotlessUnitOfMeasureRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpotlessUnitOfMeasure), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)

            ' Raised before the change is committed to the row; a handler that throws stops the
            ' change.
            MyBase.OnRowChanging(e)
            If (Not (Me.SpotlessUnitOfMeasureRowChangingEvent) Is Nothing) Then
                RaiseEvent SpotlessUnitOfMeasureRowChanging(Me, New clsRalbetoDtSpotlessUnitOfMeasureRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpotlessUnitOfMeasure), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)

            ' Raised after the row is marked Deleted, through the same typed event arguments.
            MyBase.OnRowDeleted(e)
            If (Not (Me.SpotlessUnitOfMeasureRowDeletedEvent) Is Nothing) Then
                RaiseEvent SpotlessUnitOfMeasureRowDeleted(Me, New clsRalbetoDtSpotlessUnitOfMeasureRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpotlessUnitOfMeasure), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)

            ' Raised before the row is marked Deleted; a handler that throws stops the deletion.
            MyBase.OnRowDeleting(e)
            If (Not (Me.SpotlessUnitOfMeasureRowDeletingEvent) Is Nothing) Then
                RaiseEvent SpotlessUnitOfMeasureRowDeleting(Me, New clsRalbetoDtSpotlessUnitOfMeasureRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpotlessUnitOfMeasure), e.Action))
            End If
        End Sub

        Public Sub RemoveSpotlessUnitOfMeasureRow(ByVal row As clsRalbetoDrSpotlessUnitOfMeasure)

            ' Rows.Remove takes the row out at once instead of marking it Deleted, so no later
            ' DataAdapter update can delete the matching database record.
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' The handler receives the table as sender and typed event arguments carrying the row and
        ''' its DataRowAction.
        ''' </summary>
        Public Delegate Sub SpotlessUnitOfMeasureRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtSpotlessUnitOfMeasureRowChangeEventArgs)

    End Class

    ' *********************************************************************
    '
    ' Strongly typed table row, containing values of a data record
    ' Used to store values for inserting and updating records in RALBETO database
    '
    ' *********************************************************************
    Friend Class clsRalbetoDrSpotlessUnitOfMeasure : Inherits DataRow

        ''' <summary>
        ''' Cached typed table, so the properties reach their column objects directly instead of
        ''' looking them up by name.
        ''' </summary>
        Private m_dtSpotlessUnitOfMeasure As clsRalbetoDtSpotlessUnitOfMeasure

        Friend Sub New(ByVal rb As DataRowBuilder)

            MyBase.New(rb)
            ' Me.Table is set by the builder, so the cast succeeds for rows created by this
            ' table's NewRowFromBuilder.
            Me.m_dtSpotlessUnitOfMeasure = CType(Me.Table, clsRalbetoDtSpotlessUnitOfMeasure)
        End Sub

        Public Property SpotlessUnitOfMeasureID() As Integer
            Get
                ' A DBNull ID throws InvalidCastException here; a new row holds DBNull until the
                ' setter runs.
                Return CType(Me(Me.m_dtSpotlessUnitOfMeasure.SpotlessUnitOfMeasureIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                ' Setting through the column raises the table's change events when the row is in a
                ' table, and marks an Unchanged row Modified.
                Me(Me.m_dtSpotlessUnitOfMeasure.SpotlessUnitOfMeasureIDColumn) = Value
            End Set
        End Property

        Public Property RalbetoUom() As String
            Get
                ' A row whose RalbetoUom holds DBNull throws InvalidCastException here.
                Return CType(Me(Me.m_dtSpotlessUnitOfMeasure.RalbetoUomColumn), String)
            End Get
            Set(ByVal Value As String)
                ' Writes the current version; the row's original value is kept until
                ' AcceptChanges.
                Me(Me.m_dtSpotlessUnitOfMeasure.RalbetoUomColumn) = Value
            End Set
        End Property

        Public Property SpotlessUom() As String
            Get
                ' Like RalbetoUom, a DBNull value throws InvalidCastException on read.
                Return CType(Me(Me.m_dtSpotlessUnitOfMeasure.SpotlessUomColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtSpotlessUnitOfMeasure.SpotlessUomColumn) = Value
            End Set
        End Property

    End Class

    ' *********************************************************************
    '
    '  Row event argument class
    '  Used for row changing event of RalbetoDataTable
    '
    ' *********************************************************************
    Friend Class clsRalbetoDtSpotlessUnitOfMeasureRowChangeEventArgs : Inherits EventArgs

        Private eventRow As clsRalbetoDrSpotlessUnitOfMeasure
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Captures the typed row and the action, such as Add, Change or Delete, from the
        ''' DataRowChangeEventArgs the table's On overrides receive.
        ''' </summary>
        Public Sub New(ByVal row As clsRalbetoDrSpotlessUnitOfMeasure, ByVal action As DataRowAction)

            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub


        Public ReadOnly Property Row() As clsRalbetoDrSpotlessUnitOfMeasure
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                ' The action tells handlers of one typed event apart, for example a Change from a
                ' Commit on the RowChanged event.
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class
