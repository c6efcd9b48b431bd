Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' RALBETO price exceptions: a fixed price of one product for one company, optionally only
''' between a start date (inclusive) and an end date (exclusive).
''' </summary>
Friend NotInheritable Class clsRalbetoDbProductException

    ' Table: ProductException
    Public Const FieldNameCompanyID As String = "CompanyID"
    ''' <summary>
    ''' The constants name the SELECT columns, the DataColumns in InitClass and, with '@' prefixed,
    ''' the SQL parameters. The WHERE clause derives column names from those parameter names.
    ''' </summary>
    Public Const FieldNameProductID As String = "ProductID"
    Public Const FieldNameExceptionActive As String = "ExceptionActive"
    Public Const FieldNameExceptionDateRequired As String = "ExceptionDateRequired"
    Public Const FieldNameExceptionStartDate As String = "ExceptionStartDate"
    Public Const FieldNameExceptionEndDate As String = "ExceptionEndDate"
    Public Const FieldNameExceptionPrice As String = "ExceptionPrice"

    ' Fills a data table from the database based on field-comparison parameters.
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbProductException.clsRalbetoDtProductException

        ' Nothing runs the query outside a transaction; the parameters pass through unchanged as
        ' the ParamArray.
        Return GetDataTable(scConnection, Nothing, aspParams)
    End Function

    ' Fills a data table from the database based on field-comparison parameters, within a transaction.
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbProductException.clsRalbetoDtProductException

        ' All parameters must match with '=' for a row to be returned. With no parameters, the
        ' whole table is returned.
        Dim dtProductException As clsRalbetoDbProductException.clsRalbetoDtProductException
        Try
            ' Create an SQL command.
            Dim alstrFields As New List(Of String)
            ' Base query over every column. The WHERE clause is appended only when parameters are
            ' given.
            Dim strSQL As String = _
              "SELECT [CompanyID], [ProductID], [ExceptionActive], [ExceptionDateRequired], " & _
              "[ExceptionStartDate], [ExceptionEndDate], [ExceptionPrice] " & _
              "FROM [ProductException]"
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' would give a SQL parameter reference that does not match any
                ' parameter, so it is rejected before any SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends, so ParamExceptionActive(True) adds
                ' "[ExceptionActive] = @ExceptionActive". The value travels as a bound parameter,
                ' not as text in the SQL.
                alstrFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                ' With CompanyID and ProductID parameters the query ends in "WHERE [CompanyID] =
                ' @CompanyID AND [ProductID] = @ProductID".
                strSQL &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Create and execute SQL command.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen seconds. A timeout surfaces as a SqlException and is wrapped by the
                ' general handler below.
                cmd.CommandTimeout = 15
                ' The same SqlParameter objects are attached to this command. A SqlParameter can
                ' belong to only one parameter collection at a time, so build new parameters for
                ' each call.
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    dtProductException = New clsRalbetoDbProductException.clsRalbetoDtProductException
                    ' Rows are built through NewRowFromBuilder, so they are
                    ' clsRalbetoDrProductException instances.
                    da.Fill(dtProductException)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrown unchanged so the general handler below does not wrap a thread abort as a
            ' data error.
            Throw
        Catch exAny As Exception
            ' Prefixes the method and table name and keeps the original exception as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & exAny.Message, exAny)
        End Try
        Return dtProductException
    End Function

    Friend Shared Function ParamExceptionActive( _
      ByVal blnExceptionActive As Boolean) _
      As SqlParameter

        ' The name matches the ExceptionActive column, so the Trim in GetDataTable yields
        ' "[ExceptionActive] = @ExceptionActive".
        Return New SqlParameter With _
               {.ParameterName = "@ExceptionActive", _
                .SqlDbType = SqlDbType.Bit, _
                .Value = blnExceptionActive}
    End Function

    ' *** Strongly typed rows and tables ***

    ' *********************************************************************
    '
    '  Strongly typed collection of RalbetoDataRow
    '
    ' *********************************************************************
    Friend Class clsRalbetoDtProductException
        Inherits System.Data.TypedTableBase(Of clsRalbetoDrProductException)

        ' Fields
        Private m_dcCompanyID As DataColumn
        ''' <summary>
        ''' ExceptionActive has no field or typed property here. It is added in InitClass without
        ''' one.
        ''' </summary>
        Private m_dcProductID As DataColumn
        Private m_dcExceptionDateRequired As DataColumn
        Private m_dcExceptionStartDate As DataColumn
        Private m_dcExceptionEndDate As DataColumn
        Private m_dcExceptionPrice As DataColumn

        Public Sub New()

            MyBase.New()
            Me.TableName = "ProductException"
            ' BeginInit and EndInit bracket the column setup so the table completes its
            ' initialisation once all columns exist.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return Me.m_dcCompanyID
            End Get
        End Property

        Public ReadOnly Property ProductIDColumn() As DataColumn
            Get
                Return Me.m_dcProductID
            End Get
        End Property

        Public ReadOnly Property ExceptionDateRequiredColumn() As DataColumn
            Get
                Return Me.m_dcExceptionDateRequired
            End Get
        End Property

        Public ReadOnly Property ExceptionStartDateColumn() As DataColumn
            Get
                Return Me.m_dcExceptionStartDate
            End Get
        End Property

        Public ReadOnly Property ExceptionEndDateColumn() As DataColumn
            Get
                Return Me.m_dcExceptionEndDate
            End Get
        End Property

        Public ReadOnly Property ExceptionPriceColumn() As DataColumn
            Get
                Return Me.m_dcExceptionPrice
            End Get
        End Property

        ''' <summary>
        ''' Creates the columns under the names of the Field constants, which is how Fill maps the
        ''' SELECT results into them.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcCompanyID = New DataColumn(clsRalbetoDbProductException.FieldNameCompanyID, GetType(Integer), Nothing, MappingType.Element)
            ' Columns with AllowDBNull False make Fill throw on a database NULL, which surfaces as
            ' the wrapped ApplicationException.
            Me.m_dcCompanyID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyID)
            Me.m_dcProductID = New DataColumn(clsRalbetoDbProductException.FieldNameProductID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcProductID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductID)
            ' ExceptionActive keeps the DataColumn default of allowing DBNull and is read only
            ' through the indexer by name.
            MyBase.Columns.Add(New DataColumn(clsRalbetoDbProductException.FieldNameExceptionActive, GetType(Boolean), Nothing, MappingType.Element))
            Me.m_dcExceptionDateRequired = New DataColumn(clsRalbetoDbProductException.FieldNameExceptionDateRequired, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcExceptionDateRequired.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcExceptionDateRequired)
            Me.m_dcExceptionStartDate = New DataColumn(clsRalbetoDbProductException.FieldNameExceptionStartDate, GetType(Date), Nothing, MappingType.Element)
            ' Both date columns allow DBNull. Their typed properties throw on DBNull, so test
            ' IsNull with the column before reading them.
            Me.m_dcExceptionStartDate.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcExceptionStartDate)
            Me.m_dcExceptionEndDate = New DataColumn(clsRalbetoDbProductException.FieldNameExceptionEndDate, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcExceptionEndDate.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcExceptionEndDate)
            Me.m_dcExceptionPrice = New DataColumn(clsRalbetoDbProductException.FieldNameExceptionPrice, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcExceptionPrice.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcExceptionPrice)
        End Sub

        ''' <summary>
        ''' Fill creates its rows through this, which is what lets the casts to the typed row
        ''' class succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

            Return New clsRalbetoDrProductException(builder)
        End Function

        ''' <summary>
        ''' DataTable.Select builds its result array from this type.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type

            Return GetType(clsRalbetoDrProductException)
        End Function

    End Class

    ' *********************************************************************
    '
    ' Strongly typed table row, containing values of a data record
    '
    ' *********************************************************************
    Friend Class clsRalbetoDrProductException : Inherits DataRow

        Private m_dtProductException As clsRalbetoDtProductException

        Friend Sub New(ByVal rb As DataRowBuilder)

            MyBase.New(rb)
            ' Rows come from clsRalbetoDtProductException.NewRowFromBuilder, so Me.Table is
            ' already the typed table when this cast runs.
            Me.m_dtProductException = CType(Me.Table, clsRalbetoDtProductException)
        End Sub

        Public ReadOnly Property CompanyID() As Integer
            Get
                Return CType(Me(Me.m_dtProductException.CompanyIDColumn), Integer)
            End Get
        End Property

        Public ReadOnly Property ProductID() As Integer
            Get
                Return CType(Me(Me.m_dtProductException.ProductIDColumn), Integer)
            End Get
        End Property

        Public ReadOnly Property ExceptionDateRequired() As Boolean
            Get
                ' Non-null by the table schema, so this cast does not meet DBNull for filled rows.
                Return CType(Me(Me.m_dtProductException.ExceptionDateRequiredColumn), Boolean)
            End Get
        End Property

        Public ReadOnly Property ExceptionStartDate() As Date
            Get
                ' A DBNull start date makes CType throw InvalidCastException; check
                ' IsNull(ExceptionStartDateColumn) first.
                Return CType(Me(Me.m_dtProductException.ExceptionStartDateColumn), Date)
            End Get
        End Property

        Public ReadOnly Property ExceptionEndDate() As Date
            Get
                ' A DBNull end date makes CType throw InvalidCastException; check
                ' IsNull(ExceptionEndDateColumn) first.
                Return CType(Me(Me.m_dtProductException.ExceptionEndDateColumn), Date)
            End Get
        End Property

        Public ReadOnly Property ExceptionPrice() As Decimal
            Get
                ' Non-null by the table schema, so this always returns a Decimal for filled rows.
                Return CType(Me(Me.m_dtProductException.ExceptionPriceColumn), Decimal)
            End Get
        End Property

    End Class

End Class
