Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' RALBETO order headers. Database writes them; this class reads one back by OrderID.
''' </summary>
Friend NotInheritable Class clsRalbetoDbOrders

    ' Table: Orders
    Public Const FieldNameOrderID As String = "OrderID"
    ''' <summary>
    ''' Each constant names the DataColumn that InitClass creates and must equal the name spelled
    ''' out in the SELECT of GetDataRow, since Fill matches result columns to table columns by name.
    ''' </summary>
    Public Const FieldNameEmployeeID As String = "EmployeeID"
    Public Const FieldNameCompanyID As String = "CompanyID"
    Public Const FieldNameSalesRepID As String = "SalesRepID"
    Public Const FieldNameOrderedDate As String = "OrderedDate"
    Public Const FieldNameOrderCheckoutDate As String = "OrderCheckoutDate"
    Public Const FieldNameOrderNo As String = "OrderNo"
    Public Const FieldNameOrderNote As String = "OrderNote"
    Public Const FieldNameOrderInstructions As String = "OrderInstructions"
    Public Const FieldNameOrderSource As String = "OrderSource"
    Public Const FieldNameOrderCreatedSource As String = "OrderCreatedSource"
    Public Const FieldNameOrderInactive As String = "OrderInactive"
    Public Const FieldNameOrderAccountID As String = "OrderAccountID"

    ' Returns the row with the given OrderID within a transaction, or Nothing when there is none.
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal intOrderID As Integer) _
      As clsRalbetoDbOrders.clsRalbetoDrOrders

        ' Starts as Nothing so that an OrderID with no row returns Nothing instead of an error.
        Dim drOrders As clsRalbetoDbOrders.clsRalbetoDrOrders = Nothing
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [OrderID], [EmployeeID], [CompanyID], [SalesRepID], [OrderedDate], " & _
              "[OrderCheckoutDate], [OrderNo], [OrderNote], [OrderInstructions], [OrderSource], " & _
              "[OrderCreatedSource], [OrderInactive], [OrderAccountID] " & _
              "FROM [Orders]" & _
              " WHERE [OrderID] = @OrderID"
            ' GetDataRow has this one overload; a caller without a transaction passes Nothing for
            ' stTransaction.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen-second timeout; a timeout surfaces as a SqlException that the Catch
                ' below wraps.
                cmd.CommandTimeout = 15
                ' The OrderID travels as a typed Int parameter, not as text in the SQL string.
                cmd.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                ' Fill opens a closed connection and closes it afterwards, leaving an already open
                ' one open.
                Using da As New SqlDataAdapter(cmd)
                    ' The table is disposed at End Using, while a returned row keeps referring to
                    ' it through its Table and m_dtOrders.
                    Using dt As New clsRalbetoDbOrders.clsRalbetoDtOrders
                        ' A NULL in any column with AllowDBNull False, such as OrderedDate, makes
                        ' Fill throw, and the Catch below wraps that error.
                        da.Fill(dt)
                        ' The WHERE compares the single OrderID, and only row 0 is kept; further
                        ' rows, if any, are ignored.
                        If dt.Rows.Count > 0 Then
                            ' The cast works because NewRowFromBuilder made every filled row a
                            ' clsRalbetoDrOrders.
                            drOrders = CType(dt.Rows(0), clsRalbetoDbOrders.clsRalbetoDrOrders)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Re-thrown as is, so an abort does not turn into the ApplicationException below.
            Throw
        Catch exAny As Exception
            ' Wraps any other error, naming method and table and keeping the original as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataRow: Error retrieving data from table ""Orders"": " & exAny.Message, exAny)
        End Try
        Return drOrders
    End Function

    ' *** Strongly typed rows and tables ***

    ' *********************************************************************
    '
    '  Strongly typed collection of RalbetoDataRow
    '
    ' *********************************************************************
    Friend Class clsRalbetoDtOrders
        Inherits System.Data.TypedTableBase(Of clsRalbetoDrOrders)

        ' Fields
        Private m_dcOrderID As DataColumn
        ''' <summary>
        ''' One DataColumn per selected column, assigned in InitClass and handed out by the Column
        ''' properties that the row getters index with.
        ''' </summary>
        Private m_dcEmployeeID As DataColumn
        Private m_dcCompanyID As DataColumn
        Private m_dcSalesRepID As DataColumn
        Private m_dcOrderedDate As DataColumn
        Private m_dcOrderCheckoutDate As DataColumn
        Private m_dcOrderNo As DataColumn
        Private m_dcOrderNote As DataColumn
        Private m_dcOrderInstructions As DataColumn
        Private m_dcOrderSource As DataColumn
        Private m_dcOrderCreatedSource As DataColumn
        Private m_dcOrderInactive As DataColumn
        Private m_dcOrderAccountID As DataColumn

        ''' <summary>
        ''' TableName Orders is set before InitClass adds the columns, and BeginInit and EndInit
        ''' bracket that setup.
        ''' </summary>
        Public Sub New()

            MyBase.New()
            Me.TableName = "Orders"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return Me.m_dcOrderID
            End Get
        End Property

        Public ReadOnly Property EmployeeIDColumn() As DataColumn
            Get
                Return Me.m_dcEmployeeID
            End Get
        End Property

        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return Me.m_dcCompanyID
            End Get
        End Property

        Public ReadOnly Property SalesRepIDColumn() As DataColumn
            Get
                Return Me.m_dcSalesRepID
            End Get
        End Property

        Public ReadOnly Property OrderedDateColumn() As DataColumn
            Get
                Return Me.m_dcOrderedDate
            End Get
        End Property

        Public ReadOnly Property OrderCheckoutDateColumn() As DataColumn
            Get
                Return Me.m_dcOrderCheckoutDate
            End Get
        End Property

        Public ReadOnly Property OrderNoColumn() As DataColumn
            Get
                Return Me.m_dcOrderNo
            End Get
        End Property

        Public ReadOnly Property OrderNoteColumn() As DataColumn
            Get
                Return Me.m_dcOrderNote
            End Get
        End Property

        Public ReadOnly Property OrderInstructionsColumn() As DataColumn
            Get
                Return Me.m_dcOrderInstructions
            End Get
        End Property

        Public ReadOnly Property OrderSourceColumn() As DataColumn
            Get
                Return Me.m_dcOrderSource
            End Get
        End Property

        Public ReadOnly Property OrderCreatedSourceColumn() As DataColumn
            Get
                Return Me.m_dcOrderCreatedSource
            End Get
        End Property

        Public ReadOnly Property OrderInactiveColumn() As DataColumn
            Get
                Return Me.m_dcOrderInactive
            End Get
        End Property

        Public ReadOnly Property OrderAccountIDColumn() As DataColumn
            Get
                Return Me.m_dcOrderAccountID
            End Get
        End Property

        ''' <summary>
        ''' Creates the columns under the names of the Field constants, which is how Fill maps the
        ''' SELECT results into them.
        ''' </summary>
        Private Sub InitClass()
            ' Columns are added in the order of the SELECT list. OrderID, EmployeeID, CompanyID,
            ' OrderedDate, OrderCheckoutDate and OrderInactive forbid NULL, so their getters never
            ' meet DBNull on a row that Fill has loaded.
            Me.m_dcOrderID = New DataColumn(clsRalbetoDbOrders.FieldNameOrderID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcOrderID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcOrderID)
            Me.m_dcEmployeeID = New DataColumn(clsRalbetoDbOrders.FieldNameEmployeeID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcEmployeeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcEmployeeID)
            Me.m_dcCompanyID = New DataColumn(clsRalbetoDbOrders.FieldNameCompanyID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcCompanyID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyID)
            Me.m_dcSalesRepID = New DataColumn(clsRalbetoDbOrders.FieldNameSalesRepID, GetType(Integer), Nothing, MappingType.Element)
            ' SalesRepID may be NULL, and its getter casts without checking, so IsSalesRepIDNull
            ' comes first.
            Me.m_dcSalesRepID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcSalesRepID)
            Me.m_dcOrderedDate = New DataColumn(clsRalbetoDbOrders.FieldNameOrderedDate, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcOrderedDate.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcOrderedDate)
            Me.m_dcOrderCheckoutDate = New DataColumn(clsRalbetoDbOrders.FieldNameOrderCheckoutDate, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcOrderCheckoutDate.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcOrderCheckoutDate)
            ' The five string columns from OrderNo to OrderCreatedSource allow NULL, and their
            ' getters turn NULL into Nothing.
            Me.m_dcOrderNo = New DataColumn(clsRalbetoDbOrders.FieldNameOrderNo, GetType(String), Nothing, MappingType.Element)
            Me.m_dcOrderNo.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcOrderNo)
            Me.m_dcOrderNote = New DataColumn(clsRalbetoDbOrders.FieldNameOrderNote, GetType(String), Nothing, MappingType.Element)
            Me.m_dcOrderNote.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcOrderNote)
            Me.m_dcOrderInstructions = New DataColumn(clsRalbetoDbOrders.FieldNameOrderInstructions, GetType(String), Nothing, MappingType.Element)
            Me.m_dcOrderInstructions.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcOrderInstructions)
            Me.m_dcOrderSource = New DataColumn(clsRalbetoDbOrders.FieldNameOrderSource, GetType(String), Nothing, MappingType.Element)
            Me.m_dcOrderSource.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcOrderSource)
            Me.m_dcOrderCreatedSource = New DataColumn(clsRalbetoDbOrders.FieldNameOrderCreatedSource, GetType(String), Nothing, MappingType.Element)
            Me.m_dcOrderCreatedSource.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcOrderCreatedSource)
            Me.m_dcOrderInactive = New DataColumn(clsRalbetoDbOrders.FieldNameOrderInactive, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcOrderInactive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcOrderInactive)
            ' OrderAccountID also allows NULL. It is the one string column whose getter does not
            ' map NULL to Nothing.
            Me.m_dcOrderAccountID = New DataColumn(clsRalbetoDbOrders.FieldNameOrderAccountID, GetType(String), Nothing, MappingType.Element)
            Me.m_dcOrderAccountID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcOrderAccountID)
        End Sub

        ''' <summary>
        ''' Fill creates its rows through this, which is what lets the casts to the typed row
        ''' class succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

            Return New clsRalbetoDrOrders(builder)
        End Function

        ''' <summary>
        ''' DataTable.Select builds its result array from this type.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type

            Return GetType(clsRalbetoDrOrders)
        End Function

    End Class

    ' *********************************************************************
    '
    ' Strongly typed table row, containing values of a data record
    '
    ' *********************************************************************
    Friend Class clsRalbetoDrOrders : Inherits DataRow

        ''' <summary>
        ''' Set once in the constructor; every getter reads its column object from this table.
        ''' </summary>
        Private m_dtOrders As clsRalbetoDtOrders

        Friend Sub New(ByVal rb As DataRowBuilder)

            MyBase.New(rb)
            ' The cast holds for rows built by clsRalbetoDtOrders through NewRowFromBuilder; a row
            ' from any other table would throw InvalidCastException here.
            Me.m_dtOrders = CType(Me.Table, clsRalbetoDtOrders)
        End Sub

        Public ReadOnly Property OrderID() As Integer
            Get
                ' OrderID is required, so after Fill this cast always sees an Integer.
                Return CType(Me(Me.m_dtOrders.OrderIDColumn), Integer)
            End Get
        End Property

        Public ReadOnly Property EmployeeID() As Integer
            Get
                Return CType(Me(Me.m_dtOrders.EmployeeIDColumn), Integer)
            End Get
        End Property

        Public ReadOnly Property CompanyID() As Integer
            Get
                Return CType(Me(Me.m_dtOrders.CompanyIDColumn), Integer)
            End Get
        End Property

        Public ReadOnly Property SalesRepID() As Integer
            Get
                ' On a NULL SalesRepID, CType of DBNull to Integer throws InvalidCastException, so
                ' check IsSalesRepIDNull first.
                Return CType(Me(Me.m_dtOrders.SalesRepIDColumn), Integer)
            End Get
        End Property

        Public Function IsSalesRepIDNull() As Boolean
            ' True when the SalesRepID column holds DBNull, which Fill stores for a database NULL.
            Return Me.IsNull(Me.m_dtOrders.SalesRepIDColumn)
        End Function

        Public ReadOnly Property OrderedDate() As Date
            Get
                ' Both dates are required columns, so these casts need no NULL check.
                Return CType(Me(Me.m_dtOrders.OrderedDateColumn), Date)
            End Get
        End Property

        Public ReadOnly Property OrderCheckoutDate() As Date
            Get
                Return CType(Me(Me.m_dtOrders.OrderCheckoutDateColumn), Date)
            End Get
        End Property

        ''' <summary>
        ''' A NULL column reads as Nothing.
        ''' </summary>
        Public ReadOnly Property OrderNo() As String
            Get
                ' Without this check CType would meet DBNull and throw; the same pattern guards
                ' the other nullable string getters.
                If Me.IsNull(Me.m_dtOrders.OrderNoColumn) Then Return Nothing
                Return CType(Me(Me.m_dtOrders.OrderNoColumn), String)
            End Get
        End Property

        ''' <summary>
        ''' A NULL column reads as Nothing.
        ''' </summary>
        Public ReadOnly Property OrderNote() As String
            Get
                If Me.IsNull(Me.m_dtOrders.OrderNoteColumn) Then Return Nothing
                Return CType(Me(Me.m_dtOrders.OrderNoteColumn), String)
            End Get
        End Property

        ''' <summary>
        ''' A NULL column reads as Nothing.
        ''' </summary>
        Public ReadOnly Property OrderInstructions() As String
            Get
                If Me.IsNull(Me.m_dtOrders.OrderInstructionsColumn) Then Return Nothing
                Return CType(Me(Me.m_dtOrders.OrderInstructionsColumn), String)
            End Get
        End Property

        ''' <summary>
        ''' A NULL column reads as Nothing.
        ''' </summary>
        Public ReadOnly Property OrderSource() As String
            Get
                If Me.IsNull(Me.m_dtOrders.OrderSourceColumn) Then Return Nothing
                Return CType(Me(Me.m_dtOrders.OrderSourceColumn), String)
            End Get
        End Property

        ''' <summary>
        ''' A NULL column reads as Nothing.
        ''' </summary>
        Public ReadOnly Property OrderCreatedSource() As String
            Get
                If Me.IsNull(Me.m_dtOrders.OrderCreatedSourceColumn) Then Return Nothing
                Return CType(Me(Me.m_dtOrders.OrderCreatedSourceColumn), String)
            End Get
        End Property

        Public ReadOnly Property OrderInactive() As Boolean
            Get
                ' OrderInactive is a required Boolean column, so the cast always succeeds on a
                ' filled row.
                Return CType(Me(Me.m_dtOrders.OrderInactiveColumn), Boolean)
            End Get
        End Property

        Public ReadOnly Property OrderAccountID() As String
            Get
                ' In Visual Basic, CType of DBNull to String throws InvalidCastException, so a
                ' NULL OrderAccountID must be detected with IsOrderAccountIDNull before reading.
                Return CType(Me(Me.m_dtOrders.OrderAccountIDColumn), String)
            End Get
        End Property

        Public Function IsOrderAccountIDNull() As Boolean
            Return Me.IsNull(Me.m_dtOrders.OrderAccountIDColumn)
        End Function

    End Class

End Class
