Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' RALBETO products. RALBETOPricing caches the whole table and looks rows up by ID or PLU code.
''' PriceLvl1 to PriceLvl10 hold the price of each company pricing level; the row's default
''' indexer reads them by name.
''' </summary>
Friend NotInheritable Class clsRalbetoDbProduct

    ' Table: Product
    Public Const FieldNameProductID As String = "ProductID"
    ''' <summary>
    ''' Each constant names both a column in the SELECT below and the matching DataColumn made in
    ''' InitClass. Fill pairs them by name, so renaming only one side leaves the typed column
    ''' without data.
    ''' </summary>
    Public Const FieldNameProductPLUCode As String = "ProductPLUCode"
    Public Const FieldNameProductInactive As String = "ProductInactive"
    Public Const FieldNameProductPrice As String = "ProductPrice"
    Public Const FieldNameProductCost As String = "ProductCost"
    Public Const FieldNameProductWeightBased As String = "ProductWeightBased"
    Public Const FieldNameProductCustomText5 As String = "ProductCustomText5"
    Public Const FieldNamePriceLvl1 As String = "PriceLvl1"
    Public Const FieldNamePriceLvl2 As String = "PriceLvl2"
    Public Const FieldNamePriceLvl3 As String = "PriceLvl3"
    Public Const FieldNamePriceLvl4 As String = "PriceLvl4"
    Public Const FieldNamePriceLvl5 As String = "PriceLvl5"
    Public Const FieldNamePriceLvl6 As String = "PriceLvl6"
    Public Const FieldNamePriceLvl7 As String = "PriceLvl7"
    Public Const FieldNamePriceLvl8 As String = "PriceLvl8"
    Public Const FieldNamePriceLvl9 As String = "PriceLvl9"
    Public Const FieldNamePriceLvl10 As String = "PriceLvl10"

    ' Fills a data table with the whole table from the database.
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection) _
      As clsRalbetoDbProduct.clsRalbetoDtProduct

        ' Passing Nothing runs the query outside any transaction. SqlClient only accepts this when
        ' the connection has no open local transaction.
        Return GetDataTable(scConnection, Nothing)
    End Function

    ' Fills a data table with the whole table from the database, within a transaction.
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction) _
      As clsRalbetoDbProduct.clsRalbetoDtProduct

        ' Assigned only inside the Try. Every failure path leaves by throwing, so the Return at
        ' the end always sees a filled table.
        Dim dtProduct As clsRalbetoDbProduct.clsRalbetoDtProduct
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [ProductID], [ProductPLUCode], [ProductInactive], [ProductPrice], [ProductCost], " & _
              "[ProductWeightBased], [ProductCustomText5], [PriceLvl1], [PriceLvl2], " & _
              "[PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], " & _
              "[PriceLvl9], [PriceLvl10] " & _
              "FROM [Product]"
            ' SqlDataAdapter.Fill opens the connection itself if it is closed and restores its
            ' previous state afterwards, so callers may pass an open or a closed connection.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen seconds. A timeout surfaces as a SqlException and is wrapped by the
                ' general handler below.
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    ' The typed table already holds its columns when Fill runs, so result columns
                    ' land in them by name and each new row is built through NewRowFromBuilder.
                    dtProduct = New clsRalbetoDbProduct.clsRalbetoDtProduct
                    da.Fill(dtProduct)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrown unchanged so the general handler below does not wrap a thread abort as a
            ' data error.
            Throw
        Catch exAny As Exception
            ' Prefixes the method and table name and keeps the original exception as
            ' InnerException for diagnosis.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & exAny.Message, exAny)
        End Try
        Return dtProduct
    End Function

    ' Returns the first row of a table matching field-comparison parameters,
    ' or Nothing if no row matches. Each parameter name, minus its '@', is the column name.
    Friend Shared Function LookupDataRowFromTable( _
      ByVal dtTable As clsRalbetoDbProduct.clsRalbetoDtProduct, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbProduct.clsRalbetoDrProduct

        Dim drResult As clsRalbetoDbProduct.clsRalbetoDrProduct
        Dim alstrFilter As New List(Of String)
        Try
            ' Create filter from parameter values.
            For Each spParam As SqlParameter In aspParams
                ' The column name is the parameter name minus its first character, so "@ProductID"
                ' filters on ProductID. A name without '@' would lose a real letter instead.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' String values become quoted literals with embedded quotes doubled, e.g. a
                    ' PLU code O'Hara gives ProductPLUCode = 'O''Hara'.
                    alstrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr yields True or False, which DataTable expressions read as Boolean
                    ' literals, e.g. ProductInactive = False.
                    alstrFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CType(spParam.Value, Boolean)))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant number format keeps a dot as decimal separator whatever the
                    ' thread culture, so 12.5 becomes "ProductPrice = 12.5" rather than "12,5".
                    alstrFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                      spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                Else
                    ' Any value that is not a string, Boolean or numeric, such as a Date, is
                    ' rejected here and rewrapped by the handler below.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' Apply filter to table.
            Dim adrRows() As clsRalbetoDbProduct.clsRalbetoDrProduct = CType(dtTable.Select(String.Join(" AND ", alstrFilter.ToArray)), clsRalbetoDbProduct.clsRalbetoDrProduct())
            ' Conditions are joined with AND. With no parameters the filter is empty and Select
            ' returns every row, so the first row of the table comes back, or Nothing when the
            ' table is empty. The array cast above works because GetRowType names the typed row
            ' class.
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                drResult = Nothing
            Else
                ' Only the first match is returned. Further matches, such as two rows sharing a
                ' PLU code, are ignored.
                drResult = adrRows(0)
            End If

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.LookupDataRowFromTable: Error filtering data in table ""Product"": " & exAny.Message, exAny)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' The parameter name is '@' plus a FieldName constant, which is exactly what
    ''' LookupDataRowFromTable strips to find the column.
    ''' </summary>
    Friend Shared Function ParamProductID( _
      ByVal intProductID As Integer) _
      As SqlParameter

        ' The filter in LookupDataRowFromTable goes by the runtime type of Value only. Here an
        ' Integer takes the numeric branch and SqlDbType plays no part there.
        Return New SqlParameter With _
               {.ParameterName = "@ProductID", _
                .SqlDbType = SqlDbType.Int, _
                .Value = intProductID}
    End Function

    Friend Shared Function ParamProductPLUCode( _
      ByVal strProductPLUCode As String) _
      As SqlParameter

        ' A String value takes the quoted-literal branch of the filter.
        Return New SqlParameter With _
               {.ParameterName = "@ProductPLUCode", _
                .SqlDbType = SqlDbType.VarChar, _
                .Value = strProductPLUCode}
    End Function

    Friend Shared Function ParamProductInactive( _
      ByVal blnProductInactive As Boolean) _
      As SqlParameter

        ' A Boolean value takes the Boolean-literal branch of the filter.
        Return New SqlParameter With _
               {.ParameterName = "@ProductInactive", _
                .SqlDbType = SqlDbType.Bit, _
                .Value = blnProductInactive}
    End Function

    ' *** Strongly typed rows and tables ***

    ' *********************************************************************
    '
    '  Strongly typed collection of RalbetoDataRow
    '
    ' *********************************************************************
    Friend Class clsRalbetoDtProduct
        Inherits System.Data.TypedTableBase(Of clsRalbetoDrProduct)

        ' Fields
        Private m_dcProductID As DataColumn
        ''' <summary>
        ''' Only columns with a typed accessor keep a field. ProductInactive and PriceLvl1 to
        ''' PriceLvl10 are added in InitClass without one.
        ''' </summary>
        Private m_dcProductPLUCode As DataColumn
        Private m_dcProductPrice As DataColumn
        Private m_dcProductCost As DataColumn
        Private m_dcProductWeightBased As DataColumn
        Private m_dcProductCustomText5 As DataColumn

        Public Sub New()

            MyBase.New()
            Me.TableName = "Product"
            ' BeginInit and EndInit bracket the column setup so the table completes its
            ' initialisation once all columns exist.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Public ReadOnly Property ProductIDColumn() As DataColumn
            Get
                Return Me.m_dcProductID
            End Get
        End Property

        Public ReadOnly Property ProductPLUCodeColumn() As DataColumn
            Get
                Return Me.m_dcProductPLUCode
            End Get
        End Property

        Public ReadOnly Property ProductPriceColumn() As DataColumn
            Get
                Return Me.m_dcProductPrice
            End Get
        End Property

        Public ReadOnly Property ProductCostColumn() As DataColumn
            Get
                Return Me.m_dcProductCost
            End Get
        End Property

        Public ReadOnly Property ProductWeightBasedColumn() As DataColumn
            Get
                Return Me.m_dcProductWeightBased
            End Get
        End Property

        Public ReadOnly Property ProductCustomText5Column() As DataColumn
            Get
                Return Me.m_dcProductCustomText5
            End Get
        End Property

        ''' <summary>
        ''' Creates the columns under the names of the Field constants, which is how Fill maps the
        ''' SELECT results into them.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcProductID = New DataColumn(clsRalbetoDbProduct.FieldNameProductID, GetType(Integer), Nothing, MappingType.Element)
            ' Columns with AllowDBNull False make Fill throw if the database returns NULL for
            ' them, which surfaces as the wrapped ApplicationException.
            Me.m_dcProductID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductID)
            Me.m_dcProductPLUCode = New DataColumn(clsRalbetoDbProduct.FieldNameProductPLUCode, GetType(String), Nothing, MappingType.Element)
            Me.m_dcProductPLUCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductPLUCode)
            ' ProductInactive keeps the DataColumn default of allowing DBNull and has no typed
            ' property.
            MyBase.Columns.Add(New DataColumn(clsRalbetoDbProduct.FieldNameProductInactive, GetType(Boolean), Nothing, MappingType.Element))
            Me.m_dcProductPrice = New DataColumn(clsRalbetoDbProduct.FieldNameProductPrice, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcProductPrice.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductPrice)
            Me.m_dcProductCost = New DataColumn(clsRalbetoDbProduct.FieldNameProductCost, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcProductCost.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductCost)
            Me.m_dcProductWeightBased = New DataColumn(clsRalbetoDbProduct.FieldNameProductWeightBased, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcProductWeightBased.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductWeightBased)
            Me.m_dcProductCustomText5 = New DataColumn(clsRalbetoDbProduct.FieldNameProductCustomText5, GetType(String), Nothing, MappingType.Element)
            ' CustomText5 is the one typed column here that allows DBNull, hence the
            ' IsProductCustomText5Null helper on the row.
            Me.m_dcProductCustomText5.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductCustomText5)
            ' Price level columns allow DBNull, so reading a level without a stored price through
            ' the indexer yields DBNull.Value rather than a Decimal.
            MyBase.Columns.Add(New DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl1, GetType(Decimal), Nothing, MappingType.Element))
            MyBase.Columns.Add(New DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl2, GetType(Decimal), Nothing, MappingType.Element))
            MyBase.Columns.Add(New DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl3, GetType(Decimal), Nothing, MappingType.Element))
            MyBase.Columns.Add(New DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl4, GetType(Decimal), Nothing, MappingType.Element))
            MyBase.Columns.Add(New DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl5, GetType(Decimal), Nothing, MappingType.Element))
            MyBase.Columns.Add(New DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl6, GetType(Decimal), Nothing, MappingType.Element))
            MyBase.Columns.Add(New DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl7, GetType(Decimal), Nothing, MappingType.Element))
            MyBase.Columns.Add(New DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl8, GetType(Decimal), Nothing, MappingType.Element))
            MyBase.Columns.Add(New DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl9, GetType(Decimal), Nothing, MappingType.Element))
            MyBase.Columns.Add(New DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl10, GetType(Decimal), Nothing, MappingType.Element))
        End Sub

        ''' <summary>
        ''' Fill creates its rows through this, which is what lets the casts to the typed row
        ''' class succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

            Return New clsRalbetoDrProduct(builder)
        End Function

        ''' <summary>
        ''' DataTable.Select builds its result array from this type.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type

            Return GetType(clsRalbetoDrProduct)
        End Function

    End Class

    ' *********************************************************************
    '
    ' Strongly typed table row, containing values of a data record
    '
    ' *********************************************************************
    Friend Class clsRalbetoDrProduct : Inherits DataRow

        ''' <summary>
        ''' Caches the typed table so each accessor reaches its DataColumn without casting Me.Table
        ''' every time.
        ''' </summary>
        Private m_dtProduct As clsRalbetoDtProduct

        Friend Sub New(ByVal rb As DataRowBuilder)

            MyBase.New(rb)
            ' Rows come from clsRalbetoDtProduct.NewRowFromBuilder, so Me.Table is already the
            ' typed table when this cast runs.
            Me.m_dtProduct = CType(Me.Table, clsRalbetoDtProduct)
        End Sub

        Public ReadOnly Property ProductID() As Integer
            Get
                ' Indexing by the DataColumn object skips a name lookup. A DBNull value would make
                ' the cast throw, but Fill already rejects NULL for this column.
                Return CType(Me(Me.m_dtProduct.ProductIDColumn), Integer)
            End Get
        End Property

        Public ReadOnly Property ProductPLUCode() As String
            Get
                Return CType(Me(Me.m_dtProduct.ProductPLUCodeColumn), String)
            End Get
        End Property

        Public ReadOnly Property ProductPrice() As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.ProductPriceColumn), Decimal)
            End Get
        End Property

        Public ReadOnly Property ProductCost() As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.ProductCostColumn), Decimal)
            End Get
        End Property

        Public ReadOnly Property ProductWeightBased() As Boolean
            Get
                Return CType(Me(Me.m_dtProduct.ProductWeightBasedColumn), Boolean)
            End Get
        End Property

        Public ReadOnly Property ProductCustomText5() As String
            Get
                ' A DBNull value makes CType throw InvalidCastException, so test
                ' IsProductCustomText5Null before reading.
                Return CType(Me(Me.m_dtProduct.ProductCustomText5Column), String)
            End Get
        End Property

        Public Function IsProductCustomText5Null() As Boolean
            ' Tests the stored value for DBNull without converting it, so it cannot throw the way
            ' the property above can.
            Return Me.IsNull(Me.m_dtProduct.ProductCustomText5Column)
        End Function

    End Class

End Class
