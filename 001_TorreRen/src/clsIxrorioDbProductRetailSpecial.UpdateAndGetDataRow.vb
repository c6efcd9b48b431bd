' Writes and reads rows of the ProductRetailSpecial table. Every Update targets the record
' matching both fldProductCode and fldProductRetailSpecialCompanyID, and sets its non-key columns
' from one of three sources: a typed data row, explicit typed values, or caller-supplied
' SqlParameters whose names double as column names. Each source has an overload that takes a
' SqlTransaction. The GetDataRow overloads select all thirteen columns into a
' clsIxrorioDtProductRetailSpecial table and return its first row, or Nothing when nothing
' matches. Every method uses a 15-second command timeout and wraps any failure except
' ThreadAbortException in an ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsIxrorioDbProductRetailSpecial


#Region "Field Name Constants"

#End Region 'Field Name Constants	

#Region "Update"

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Update records in the ProductRetailSpecial table
  ''' </summary>
  ''' <param name="scConnection">Connection object</param>
  ''' <param name="drRow">Data row containing the values to set.</param>
  ''' -----------------------------------------------------------------------------
  Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsIxrorioDrProductRetailSpecial)

    ' Everything, from building the SQL to ExecuteNonQuery, sits inside the Try, so a failure at
    ' any step reaches the single wrapping handler below.
    Try

      Dim strSQL As String
      ' The statement rewrites all eleven non-key columns on every call, so a column the row
      ' leaves unset is still written from whatever the row holds. The two key columns appear only
      ' in the WHERE clause, so this overload can never change a record's key.
      strSQL = "UPDATE [ProductRetailSpecial] SET " & _
                "[fldProductRetailSpecialStartDate] = @fldProductRetailSpecialStartDate" & _
                ", [fldProductRetailSpecialEndDate] = @fldProductRetailSpecialEndDate" & _
                ", [fldProductRetailSpecialPrice] = @fldProductRetailSpecialPrice" & _
                ", [fldProductRetailSpecialDateDependent] = @fldProductRetailSpecialDateDependent" & _
                ", [fldProductRetailSpecialActive] = @fldProductRetailSpecialActive" & _
                ", [fldProductRetailSpecialCost] = @fldProductRetailSpecialCost" & _
                ", [ProductRetailNormalPrice] = @ProductRetailNormalPrice" & _
                ", [ProductRetailNormalCost] = @ProductRetailNormalCost" & _
                ", [ProductRetailSpecialPrice] = @ProductRetailSpecialPrice" & _
                ", [ProductRetailSpecialCost] = @ProductRetailSpecialCost" & _
                ", [ProductRetailSpecialModified] = @ProductRetailSpecialModified" & _
                " WHERE [fldProductCode] = @fldProductCode" & _
     " AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

      ' The command has no transaction. If the connection has a pending local transaction,
      ' SqlClient refuses to execute it, and the stTransaction overloads must be used instead. The
      ' Using block disposes the command even when execution throws.
      Using cmCommand As New SqlCommand(strSQL, scConnection)

        ' The timeout is in seconds. The same value is used by every command in this class.
        cmCommand.CommandTimeout = 15
        ' Values are read from the row by the FieldName constants and passed through unchanged. A
        ' DBNull in the row becomes SQL NULL, and the declared SqlDbType, not the row's column
        ' type, decides how each value is sent.
        cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
        cmCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailSpecialCompanyID)
        cmCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = drRow(FieldNamefldProductRetailSpecialStartDate)
        cmCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = drRow(FieldNamefldProductRetailSpecialEndDate)
        cmCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailSpecialPrice)
        cmCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = drRow(FieldNamefldProductRetailSpecialDateDependent)
        cmCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductRetailSpecialActive)
        cmCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailSpecialCost)
        cmCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailNormalPrice)
        cmCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailNormalCost)
        cmCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailSpecialPrice)
        cmCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailSpecialCost)
        cmCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = drRow(FieldNameProductRetailSpecialModified)

        ' ExecuteNonQuery needs an already open connection. Its affected-row count is discarded,
        ' so a key that matches no record leaves the table unchanged and raises no error.
        cmCommand.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort is rethrown as is, so it is not disguised as a data error by the general
      ' handler below.
      Throw
    Catch ex As Exception
      ' All other failures, including SqlException and exceptions thrown while building
      ' parameters, are rethrown as ApplicationException. The message carries the original text,
      ' and the original is kept as InnerException so callers can still inspect the SQL error.
      Throw New ApplicationException( _
        "clsIxrorioDbProductRetailSpecial.Update: Error updating record in table ""ProductRetailSpecial"": " & ex.Message, ex)
    End Try

  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Update records in the ProductRetailSpecial table
  ''' </summary>
  ''' <param name="scConnection">Connection object</param>
  ''' <param name="strfldProductCode">Value for parameter @fldProductCode. Part of the primary key.</param>
  ''' <param name="lngfldProductRetailSpecialCompanyID">Value for parameter @fldProductRetailSpecialCompanyID. Part of the primary key.</param>
  ''' <param name="aspParams">List of parameters to be updated. Cannot be NULL or empty.
  ''' Parameter names must be identical to column names, with a @ prefix.</param>
  ''' -----------------------------------------------------------------------------
  Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
    ByVal strfldProductCode As String, _
    ByVal lngfldProductRetailSpecialCompanyID As Long, _
    ByVal ParamArray aspParams() As SqlParameter)

    ' sbSet collects one "[column] = @column" fragment per supplied parameter, and these fragments
    ' become the SET list.
    Dim strSQL As String
    Dim sbSet As New List(Of String)

    Try

      ' Each parameter's name is checked before any SQL is built, so one bad name aborts the whole
      ' update and nothing is sent to the server. Because this check throws inside the Try, it
      ' reaches callers wrapped like any other error.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The column name is the parameter name with its leading @ characters stripped. For
        ' example, @fldProductRetailSpecialActive produces "[fldProductRetailSpecialActive] =
        ' @fldProductRetailSpecialActive". Only the names go into the SQL text; values stay bound
        ' as parameters.
        sbSet.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & _
                   spParam.ParameterName)
      Next

      ' With an empty aspParams the statement becomes "SET  WHERE ...", which the server rejects.
      ' That error arrives wrapped in ApplicationException. Several parameters are separated by
      ' commas in the order given.
      strSQL = "UPDATE [ProductRetailSpecial] SET " & String.Join(", ", sbSet.ToArray()) & _
                " WHERE [fldProductCode] = @fldProductCode" & _
     " AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

      Using cmCommand As New SqlCommand(strSQL, scConnection)

        cmCommand.CommandTimeout = 15
        cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
        cmCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailSpecialCompanyID
        ' The caller's SqlParameter objects are attached to this command's collection, so the same
        ' instances cannot be added to another command while they still belong here. A caller
        ' parameter named @fldProductCode or @fldProductRetailSpecialCompanyID would be a second
        ' parameter with a name already added above.
        cmCommand.Parameters.AddRange(aspParams)

        ' The row count is ignored here as well, so a missing key or a no-op update looks the same
        ' as a successful one.
        cmCommand.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsIxrorioDbProductRetailSpecial.Update: Error updating record in table ""ProductRetailSpecial"": " & ex.Message, ex)
    End Try

  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Update records in the ProductRetailSpecial table
  ''' </summary>
  ''' <param name="scConnection">Connection object</param>
  ''' <param name="stTransaction">Transaction object</param>
  ''' <param name="strfldProductCode">Value for parameter @fldProductCode. Part of the primary key.</param>
  ''' <param name="lngfldProductRetailSpecialCompanyID">Value for parameter @fldProductRetailSpecialCompanyID. Part of the primary key.</param>
  ''' <param name="dtfldProductRetailSpecialStartDate">Value for parameter @fldProductRetailSpecialStartDate.</param>
  ''' <param name="dtfldProductRetailSpecialEndDate">Value for parameter @fldProductRetailSpecialEndDate.</param>
  ''' <param name="decfldProductRetailSpecialPrice">Value for parameter @fldProductRetailSpecialPrice.</param>
  ''' <param name="blnfldProductRetailSpecialDateDependent">Value for parameter @fldProductRetailSpecialDateDependent.</param>
  ''' <param name="blnfldProductRetailSpecialActive">Value for parameter @fldProductRetailSpecialActive.</param>
  ''' <param name="decfldProductRetailSpecialCost">Value for parameter @fldProductRetailSpecialCost. Allows nulls.</param>
  ''' -----------------------------------------------------------------------------
  Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal strfldProductCode As String, _
    ByVal lngfldProductRetailSpecialCompanyID As Long, _
    ByVal dtfldProductRetailSpecialStartDate As DateTime, _
    ByVal dtfldProductRetailSpecialEndDate As DateTime, _
    ByVal decfldProductRetailSpecialPrice As Decimal, _
    ByVal blnfldProductRetailSpecialDateDependent As Boolean, _
    ByVal blnfldProductRetailSpecialActive As Boolean, _
    ByVal decfldProductRetailSpecialCost As System.Nullable(Of Decimal), ByVal decProductRetailNormalPrice As System.Nullable(Of Decimal), ByVal decProductRetailNormalCost As System.Nullable(Of Decimal), ByVal decProductRetailSpecialPrice As System.Nullable(Of Decimal), ByVal decProductRetailSpecialCost As System.Nullable(Of Decimal), ByVal dtProductRetailSpecialModified As System.Nullable(Of Date))


    ' This overload takes each column as a typed argument instead of a row. Start and end dates,
    ' price and the two flags are non-nullable and therefore always written as values.
    Try

      Dim strSQL As String
      strSQL = "UPDATE [ProductRetailSpecial] SET " & _
                "[fldProductRetailSpecialStartDate] = @fldProductRetailSpecialStartDate" & _
                ", [fldProductRetailSpecialEndDate] = @fldProductRetailSpecialEndDate" & _
                ", [fldProductRetailSpecialPrice] = @fldProductRetailSpecialPrice" & _
                ", [fldProductRetailSpecialDateDependent] = @fldProductRetailSpecialDateDependent" & _
                ", [fldProductRetailSpecialActive] = @fldProductRetailSpecialActive" & _
                ", [fldProductRetailSpecialCost] = @fldProductRetailSpecialCost" & _
                ", [ProductRetailNormalPrice] = @ProductRetailNormalPrice" & _
                ", [ProductRetailNormalCost] = @ProductRetailNormalCost" & _
                ", [ProductRetailSpecialPrice] = @ProductRetailSpecialPrice" & _
                ", [ProductRetailSpecialCost] = @ProductRetailSpecialCost" & _
                ", [ProductRetailSpecialModified] = @ProductRetailSpecialModified" & _
                " WHERE [fldProductCode] = @fldProductCode" & _
     " AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

      ' Passing stTransaction makes the update part of the caller's transaction. Committing or
      ' rolling back stays with the caller; this method does neither, even when it throws.
      Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        cmCommand.CommandTimeout = 15
        cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
        cmCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailSpecialCompanyID
        cmCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = dtfldProductRetailSpecialStartDate
        cmCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = dtfldProductRetailSpecialEndDate
        cmCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = decfldProductRetailSpecialPrice
        cmCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = blnfldProductRetailSpecialDateDependent
        cmCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = blnfldProductRetailSpecialActive
        ' A nullable argument without a value is sent as DBNull.Value, so the column is set to SQL
        ' NULL. For example, passing Nothing for decfldProductRetailSpecialCost writes NULL to
        ' fldProductRetailSpecialCost, while 12.5 writes 12.5 as Money.
        If decfldProductRetailSpecialCost.HasValue Then
          cmCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = decfldProductRetailSpecialCost
        Else
          cmCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = DBNull.Value
        End If
        ' The four ProductRetail price and cost columns are declared as Decimal rather than Money,
        ' unlike the fld-prefixed price and cost. Each follows the same value-or-NULL rule.
        If decProductRetailNormalPrice.HasValue Then
          cmCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = decProductRetailNormalPrice
        Else
          cmCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = DBNull.Value
        End If
        If decProductRetailNormalCost.HasValue Then
          cmCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = decProductRetailNormalCost
        Else
          cmCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = DBNull.Value
        End If
        If decProductRetailSpecialPrice.HasValue Then
          cmCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = decProductRetailSpecialPrice
        Else
          cmCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = DBNull.Value
        End If
        If decProductRetailSpecialCost.HasValue Then
          cmCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = decProductRetailSpecialCost
        Else
          cmCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = DBNull.Value
        End If
        ' The modified date is not filled in automatically. It is written only as supplied, and
        ' Nothing stores NULL.
        If dtProductRetailSpecialModified.HasValue Then
          cmCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = dtProductRetailSpecialModified
        Else
          cmCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = DBNull.Value
        End If

        ' Because every column is always listed, a caller that wants to change one value must pass
        ' the current values for all the others, or they are overwritten.
        cmCommand.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsIxrorioDbProductRetailSpecial.Update: Error updating record in table ""ProductRetailSpecial"": " & ex.Message, ex)
    End Try

  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Update records in the ProductRetailSpecial table
  ''' </summary>
  ''' <param name="scConnection">Connection object</param>
  ''' <param name="stTransaction">Transaction object</param>
  ''' <param name="drRow">Data row containing the values to set.</param>
  ''' -----------------------------------------------------------------------------
  Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, ByVal drRow As clsIxrorioDrProductRetailSpecial)

    ' This overload is identical to the first row-based Update, except that the command is
    ' enlisted in the caller's transaction.
    Try

      Dim strSQL As String
      strSQL = "UPDATE [ProductRetailSpecial] SET " & _
                "[fldProductRetailSpecialStartDate] = @fldProductRetailSpecialStartDate" & _
                ", [fldProductRetailSpecialEndDate] = @fldProductRetailSpecialEndDate" & _
                ", [fldProductRetailSpecialPrice] = @fldProductRetailSpecialPrice" & _
                ", [fldProductRetailSpecialDateDependent] = @fldProductRetailSpecialDateDependent" & _
                ", [fldProductRetailSpecialActive] = @fldProductRetailSpecialActive" & _
                ", [fldProductRetailSpecialCost] = @fldProductRetailSpecialCost" & _
                ", [ProductRetailNormalPrice] = @ProductRetailNormalPrice" & _
                ", [ProductRetailNormalCost] = @ProductRetailNormalCost" & _
                ", [ProductRetailSpecialPrice] = @ProductRetailSpecialPrice" & _
                ", [ProductRetailSpecialCost] = @ProductRetailSpecialCost" & _
                ", [ProductRetailSpecialModified] = @ProductRetailSpecialModified" & _
                " WHERE [fldProductCode] = @fldProductCode" & _
     " AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

      ' The command joins stTransaction, so the write can be committed or rolled back together
      ' with the caller's other commands on the same connection.
      Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        cmCommand.CommandTimeout = 15
        ' The key values come from the same row as the new values, so the row must still hold the
        ' key of the record being changed.
        cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
        cmCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailSpecialCompanyID)
        cmCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = drRow(FieldNamefldProductRetailSpecialStartDate)
        cmCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = drRow(FieldNamefldProductRetailSpecialEndDate)
        cmCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailSpecialPrice)
        cmCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = drRow(FieldNamefldProductRetailSpecialDateDependent)
        cmCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductRetailSpecialActive)
        cmCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailSpecialCost)
        cmCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailNormalPrice)
        cmCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailNormalCost)
        cmCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailSpecialPrice)
        cmCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailSpecialCost)
        cmCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = drRow(FieldNameProductRetailSpecialModified)

        cmCommand.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsIxrorioDbProductRetailSpecial.Update: Error updating record in table ""ProductRetailSpecial"": " & ex.Message, ex)
    End Try

  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Update records in the ProductRetailSpecial table
  ''' </summary>
  ''' <param name="scConnection">Connection object</param>
  ''' <param name="stTransaction">Transaction object</param>
  ''' <param name="strfldProductCode">Value for parameter @fldProductCode. Part of the primary key.</param>
  ''' <param name="lngfldProductRetailSpecialCompanyID">Value for parameter @fldProductRetailSpecialCompanyID. Part of the primary key.</param>
  ''' <param name="aspParams">List of parameters to be updated. Cannot be NULL or empty.
  ''' Parameter names must be identical to column names, with a @ prefix.</param>
  ''' -----------------------------------------------------------------------------
  Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, _
    ByVal lngfldProductRetailSpecialCompanyID As Long, _
    ByVal ParamArray aspParams() As SqlParameter)

    ' This overload is the transactional form of the parameter-list Update. It builds the same SET
    ' list and follows the same empty-list and duplicate-name rules.
    Dim strSQL As String
    Dim sbSet As New List(Of String)

    Try

      ' Name validation runs before the command is created, so an invalid name leaves the
      ' transaction untouched by this call.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' TrimStart removes only leading @ characters, so a name such as @Col@ keeps its trailing
        ' @ in the column name.
        sbSet.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & _
                   spParam.ParameterName)
      Next

      strSQL = "UPDATE [ProductRetailSpecial] SET " & String.Join(", ", sbSet.ToArray()) & _
                " WHERE [fldProductCode] = @fldProductCode" & _
     " AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

      ' Executing inside stTransaction means that rows changed here stay locked until the caller
      ' commits or rolls back.
      Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        cmCommand.CommandTimeout = 15
        cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
        cmCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailSpecialCompanyID
        ' The caller's SqlParameter objects join this command's collection after the two key
        ' parameters. Their order does not matter, because SQL Server binds parameters by name.
        cmCommand.Parameters.AddRange(aspParams)

        cmCommand.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsIxrorioDbProductRetailSpecial.Update: Error updating record in table ""ProductRetailSpecial"": " & ex.Message, ex)
    End Try

  End Sub

#End Region 'Update

#Region "GetDataRow"

  ''' -----------------------------------------------------------------------------
  ''' <summary>Return a single row from the ProductRetailSpecial table as a DataRow</summary>
  ''' <param name="scConnection">Connection object</param>
  ''' <returns>clsIxrorioDrProductRetailSpecial</returns>
  ''' -----------------------------------------------------------------------------
  Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection) _
    As clsIxrorioDrProductRetailSpecial

    ' drRow stays Nothing unless the query returns at least one row, which gives callers a null
    ' check for "not found".
    Dim drRow As clsIxrorioDrProductRetailSpecial = Nothing

    Try

      Dim strSQL As String
      ' There is no WHERE clause, so the entire table is read into memory just to return one row.
      strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

      Using cmCommand As New SqlCommand(strSQL, scConnection)

        cmCommand.CommandTimeout = 15
        ' SqlDataAdapter.Fill opens a closed connection itself and closes it again afterwards, so
        ' this overload also works with an unopened connection, unlike the Update methods.
        Using daAdapter As New SqlDataAdapter(cmCommand)
          Using dt As New clsIxrorioDtProductRetailSpecial()

            ' Filling the typed table maps each selected column into the table's matching column
            ' by name.
            daAdapter.Fill(dt)
            ' There is no ORDER BY, so the row taken as "first" is whichever the server returns
            ' first. With several rows it is not guaranteed to be the same row from call to call.
            If dt.Rows.Count > 0 Then
              drRow = dt.Rows(0)
            End If

          End Using
        End Using

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsIxrorioDbProductRetailSpecial.GetDataRow: " & _
        "Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
    End Try

    ' The returned row still belongs to dt. Leaving the Using block does not empty the table, so
    ' the caller can still read the row's columns.
    Return drRow

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>Return a single row from the ProductRetailSpecial table as a DataRow</summary>
  ''' <param name="scConnection">Connection object</param>
  ''' <param name="aspParams">Array of SqlParameters to be used in search criteria. An empty array
  ''' may be used to retrieve all rows. Parameter names must be identical to column names,
  ''' with a @ prefix.</param>
  ''' <returns>clsIxrorioDrProductRetailSpecial</returns>
  ''' -----------------------------------------------------------------------------
  Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDrProductRetailSpecial

    Dim drRow As clsIxrorioDrProductRetailSpecial = Nothing

    Try

      ' sbWhere collects one equality condition per parameter, and the conditions are combined
      ' with AND.
      Dim sbWhere As New List(Of String)
      Dim strSQL As String
      strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim strips @ characters from both ends of the name, unlike Update, which strips leading
        ' ones only. For example, @fldProductRetailSpecialCompanyID produces
        ' "[fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID".
        sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                   spParam.ParameterName)
      Next

      ' The WHERE clause is added only when there are conditions. An empty aspParams therefore
      ' selects the whole table, and the first returned row comes back. With
      ' @fldProductRetailSpecialActive = True and a company ID, both conditions must hold.
      If sbWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(sbWhere.ToArray(), " AND ")
      End If

      Using cmCommand As New SqlCommand(strSQL, scConnection)

        cmCommand.CommandTimeout = 15
        ' A parameter whose value is DBNull produces "column = NULL", which matches no rows under
        ' default ANSI_NULLS settings. Null columns cannot be searched with this overload.
        cmCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(cmCommand)
          Using dt As New clsIxrorioDtProductRetailSpecial()

            ' Every matching row is loaded, but only the first is returned, so a filter that does
            ' not identify a single record yields an arbitrary match.
            daAdapter.Fill(dt)
            If dt.Rows.Count > 0 Then
              drRow = dt.Rows(0)
            End If

          End Using
        End Using

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsIxrorioDbProductRetailSpecial.GetDataRow: " & _
        "Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
    End Try

    ' Nothing means no row matched the supplied conditions, or the table is empty when no
    ' conditions were given.
    Return drRow

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>Return a single row from the ProductRetailSpecial table as a DataRow</summary>
  ''' <param name="scConnection">Connection object</param>
  ''' <param name="aspParams">Array of SqlParameters to be used in search criteria. An empty array
  ''' may be used to retrieve all rows. Parameter names must be identical to column names,
  ''' with a @ prefix. When strings are used in the search criteria, the value comparison will
  ''' use the LIKE operator instead of the equals (=) operator.</param>
  ''' <returns>clsIxrorioDrProductRetailSpecial</returns>
  ''' -----------------------------------------------------------------------------
  Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter) As clsIxrorioDrProductRetailSpecial

    Dim drRow As clsIxrorioDrProductRetailSpecial = Nothing

    Try

      ' This works like the parameter-list GetDataRow, except that how each value is compared
      ' depends on the runtime type of the parameter's Value.
      Dim sbWhere As New List(Of String)
      Dim strSQL As String
      strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The test looks at the parameter's Value, not its SqlDbType. A VarChar parameter whose
        ' value is not a String is still compared with =.
        If TypeOf spParam.Value Is String Then
          ' Wildcards are not added here. The caller must put them in the value, for example "AB%"
          ' to match product codes that start with AB. A value without wildcards matches only
          ' whole values, as with =.
          sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                       spParam.ParameterName)
        Else
          sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                       spParam.ParameterName)
        End If
      Next

      ' With no parameters the whole table is selected and the first returned row comes back,
      ' exactly as in GetDataRow.
      If sbWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(sbWhere.ToArray(), " AND ")
      End If

      Using cmCommand As New SqlCommand(strSQL, scConnection)

        cmCommand.CommandTimeout = 15
        ' The parameter values are bound as given, so LIKE patterns reach the server unchanged,
        ' including any % or _ they contain.
        cmCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(cmCommand)
          Using dt As New clsIxrorioDtProductRetailSpecial()

            daAdapter.Fill(dt)
            If dt.Rows.Count > 0 Then
              drRow = dt.Rows(0)
            End If

          End Using
        End Using

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsIxrorioDbProductRetailSpecial.GetDataRow: " & _
        "Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
    End Try

    ' The error message raised above names GetDataRow, so failures from this method are reported
    ' under that name.
    Return drRow

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>Return a single row from the ProductRetailSpecial table as a DataRow</summary>
  ''' <param name="scConnection">Connection object</param>
  ''' <param name="strfldProductCode">Value for parameter @fldProductCode. Part of the primary key.</param>
  ''' <param name="lngfldProductRetailSpecialCompanyID">Value for parameter @fldProductRetailSpecialCompanyID. Part of the primary key.</param>
  ''' <returns>clsIxrorioDrProductRetailSpecial</returns>
  ''' -----------------------------------------------------------------------------
  Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
    ByVal strfldProductCode As String, _
    ByVal lngfldProductRetailSpecialCompanyID As Long) As clsIxrorioDrProductRetailSpecial

    Dim drRow As clsIxrorioDrProductRetailSpecial = Nothing

    Try

      Dim strSQL As String
      ' Both key columns must match, so at most one record is expected, and the first returned row
      ' is that record.
      strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode" & _
     " AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

      Using cmCommand As New SqlCommand(strSQL, scConnection)

        cmCommand.CommandTimeout = 15
        ' AddWithValue infers the SQL type from the .NET value: NVarChar for the string and BigInt
        ' for the Long. This differs from the VarChar declared for the same key in Update. A
        ' Nothing code leaves the parameter without a value, which the server reports as a missing
        ' parameter.
        cmCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
        cmCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

        Using daAdapter As New SqlDataAdapter(cmCommand)
          Using dt As New clsIxrorioDtProductRetailSpecial()

            daAdapter.Fill(dt)
            ' A key with no record leaves drRow as Nothing, and the table is disposed after its
            ' single row has been taken.
            If dt.Rows.Count > 0 Then
              drRow = dt.Rows(0)
            End If

          End Using
        End Using

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsIxrorioDbProductRetailSpecial.GetDataRow: " & _
        "Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
    End Try

    ' The result is either the record for this code and company, or Nothing. Errors are never
    ' returned as Nothing; they are thrown as ApplicationException.
    Return drRow

  End Function

#End Region 'GetDataRow

End Class
