Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' RALBETO companies (the customers of orders). CompanyPricingLevel 0 means list price, n the
''' product's PriceLvl n column; CompanyRebate is a percentage.
''' </summary>
Friend NotInheritable Class clsRalbetoDbCompany

    ' Table: Company
    Public Const FieldNameCompanyID As String = "CompanyID"
    ''' <summary>
    ''' Each Field constant names a column both in the SELECT of GetDataTable and in the DataColumn
    ''' that InitClass creates. The two must stay equal, since Fill matches result columns to table
    ''' columns by name.
    ''' </summary>
    Public Const FieldNameCompanyPricingLevel As String = "CompanyPricingLevel"
    Public Const FieldNameCompanyRebate As String = "CompanyRebate"
    Public Const FieldNameGroupID As String = "GroupID"

    ' Fills a data table with the whole table from the database.
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection) _
      As clsRalbetoDbCompany.clsRalbetoDtCompany

        ' Passing Nothing runs the command outside any transaction. SqlCommand refuses that when
        ' the connection has a pending local transaction, and that error comes back wrapped by the
        ' overload below.
        Return GetDataTable(scConnection, Nothing)
    End Function

    ' Fills a data table with the whole table from the database, within a transaction.
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction) _
      As clsRalbetoDbCompany.clsRalbetoDtCompany

        ' Assigned only inside the Try. Every failure path throws, so the Return below never sees
        ' it unassigned.
        Dim dtCompany As clsRalbetoDbCompany.clsRalbetoDtCompany
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [CompanyID], [CompanyPricingLevel], [CompanyRebate], [GroupID] " & _
              "FROM [Company]"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen seconds for the whole read of the table. A timeout raises a SqlException
                ' that the Catch below wraps.
                cmd.CommandTimeout = 15
                ' SqlDataAdapter.Fill opens a closed connection itself and closes it again
                ' afterwards, so callers may pass either state.
                Using da As New SqlDataAdapter(cmd)
                    dtCompany = New clsRalbetoDbCompany.clsRalbetoDtCompany
                    ' Rows come from NewRowFromBuilder, so each is a clsRalbetoDrCompany. A NULL
                    ' in CompanyPricingLevel or CompanyRebate makes Fill throw, because InitClass
                    ' sets AllowDBNull False on them.
                    da.Fill(dtCompany)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Re-thrown as is, so an abort is not turned into the ApplicationException of the next
            ' Catch.
            Throw
        Catch exAny As Exception
            ' Every other error becomes one ApplicationException naming method and table, with the
            ' original kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & exAny.Message, exAny)
        End Try
        Return dtCompany
    End Function

    ' Returns the first row of a table matching field-comparison parameters,
    ' or Nothing if no row matches. Each parameter name, minus its '@', is the column name.
    Friend Shared Function LookupDataRowFromTable( _
      ByVal dtTable As clsRalbetoDbCompany.clsRalbetoDtCompany, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbCompany.clsRalbetoDrCompany

        Dim drResult As clsRalbetoDbCompany.clsRalbetoDrCompany
        ' One expression clause per parameter, later joined with AND, so all parameters must match
        ' at once.
        Dim alstrFilter As New List(Of String)
        Try
            ' Create filter from parameter values.
            For Each spParam As SqlParameter In aspParams
                ' The leading '@' is required because Substring(1) drops the first character to
                ' get the column name, e.g. @CompanyID becomes CompanyID.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' Strings become quoted literals with each single quote doubled, so a value of
                    ' O'Neil gives the clause Name = 'O''Neil' instead of breaking the expression.
                    alstrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr of a Boolean gives True or False, which the DataColumn expression
                    ' syntax reads as Boolean literals.
                    alstrFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CType(spParam.Value, Boolean)))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Numeric strings were already taken by the String branch, so this one sees
                    ' number types. The invariant culture keeps a '.' decimal separator, e.g. 2.5
                    ' gives CompanyRebate = 2.5 even where the current culture would write 2,5.
                    alstrFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                      spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                Else
                    ' Any other type, such as Date or DBNull, is refused. A Nothing value fails
                    ' already at GetType, and the Catch below wraps either error.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' Apply filter to table.
            Dim adrRows() As clsRalbetoDbCompany.clsRalbetoDrCompany = CType(dtTable.Select(String.Join(" AND ", alstrFilter.ToArray)), clsRalbetoDbCompany.clsRalbetoDrCompany())
            ' With no parameters the joined filter is empty and Select returns every row, so the
            ' first row of the table comes back. The cast above works because GetRowType makes
            ' Select build a typed array.
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                drResult = Nothing
            Else
                ' Only the first match is returned; further matches are ignored.
                drResult = adrRows(0)
            End If

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.LookupDataRowFromTable: Error filtering data in table ""Company"": " & exAny.Message, exAny)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' The Integer Value sends LookupDataRowFromTable down its numeric branch, so
    ''' ParamCompanyID(42) filters on CompanyID = 42.
    ''' </summary>
    Friend Shared Function ParamCompanyID( _
      ByVal intCompanyID As Integer) _
      As SqlParameter

        Return New SqlParameter With _
               {.ParameterName = "@CompanyID", _
                .SqlDbType = SqlDbType.Int, _
                .Value = intCompanyID}
    End Function

    ' *** Strongly typed rows and tables ***

    ' *********************************************************************
    '
    '  Strongly typed collection of RalbetoDataRow
    '
    ' *********************************************************************
    Friend Class clsRalbetoDtCompany
        Inherits System.Data.TypedTableBase(Of clsRalbetoDrCompany)

        ' Fields
        Private m_dcCompanyPricingLevel As DataColumn
        Private m_dcCompanyRebate As DataColumn
        Private m_dcGroupID As DataColumn

        Public Sub New()

            MyBase.New()
            Me.TableName = "Company"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Public ReadOnly Property CompanyPricingLevelColumn() As DataColumn
            Get
                Return Me.m_dcCompanyPricingLevel
            End Get
        End Property

        Public ReadOnly Property CompanyRebateColumn() As DataColumn
            Get
                Return Me.m_dcCompanyRebate
            End Get
        End Property

        Public ReadOnly Property GroupIDColumn() As DataColumn
            Get
                Return Me.m_dcGroupID
            End Get
        End Property

        ''' <summary>
        ''' Creates the columns under the names of the Field constants, which is how Fill maps the
        ''' SELECT results into them.
        ''' </summary>
        Private Sub InitClass()
            ' CompanyID is added without keeping a reference, so it has no Column property and no
            ' typed getter. The lookup filter still finds it by name, and a row can be read by the
            ' FieldNameCompanyID constant.
            MyBase.Columns.Add(New DataColumn(clsRalbetoDbCompany.FieldNameCompanyID, GetType(Integer), Nothing, MappingType.Element))
            Me.m_dcCompanyPricingLevel = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyPricingLevel, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcCompanyPricingLevel.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyPricingLevel)
            Me.m_dcCompanyRebate = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyRebate, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcCompanyRebate.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyRebate)
            Me.m_dcGroupID = New DataColumn(clsRalbetoDbCompany.FieldNameGroupID, GetType(Integer), Nothing, MappingType.Element)
            ' GroupID is the only nullable column here, and Fill stores a database NULL in it as
            ' DBNull.
            Me.m_dcGroupID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcGroupID)
        End Sub

        ''' <summary>
        ''' Fill creates its rows through this, which is what lets the casts to the typed row
        ''' class succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

            Return New clsRalbetoDrCompany(builder)
        End Function

        ''' <summary>
        ''' DataTable.Select builds its result array from this type.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type

            Return GetType(clsRalbetoDrCompany)
        End Function

    End Class

    ' *********************************************************************
    '
    ' Strongly typed table row, containing values of a data record
    '
    ' *********************************************************************
    Friend Class clsRalbetoDrCompany : Inherits DataRow

        Private m_dtCompany As clsRalbetoDtCompany

        Friend Sub New(ByVal rb As DataRowBuilder)

            MyBase.New(rb)
            ' The typed table is cached so each getter reads its column objects without casting
            ' Table again. The cast holds only for rows that a clsRalbetoDtCompany created.
            Me.m_dtCompany = CType(Me.Table, clsRalbetoDtCompany)
        End Sub

        Public ReadOnly Property CompanyPricingLevel() As Integer
            Get
                Return CType(Me(Me.m_dtCompany.CompanyPricingLevelColumn), Integer)
            End Get
        End Property

        Public ReadOnly Property CompanyRebate() As Decimal
            Get
                Return CType(Me(Me.m_dtCompany.CompanyRebateColumn), Decimal)
            End Get
        End Property

        Public ReadOnly Property GroupID() As Integer
            Get
                ' CType of DBNull to Integer throws InvalidCastException, so this getter works
                ' only where IsGroupIDNull returns False.
                Return CType(Me(Me.m_dtCompany.GroupIDColumn), Integer)
            End Get
        End Property

        Public Function IsGroupIDNull() As Boolean
            Return Me.IsNull(Me.m_dtCompany.GroupIDColumn)
        End Function

    End Class

End Class
