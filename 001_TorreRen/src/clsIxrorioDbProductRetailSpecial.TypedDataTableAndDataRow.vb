' A typed ADO.NET table and row for retail special-price records, plus a helper that builds a
' nullable DateTime SQL parameter. A new table creates its thirteen columns in InitClass and
' caches each DataColumn in a field. After deserialization or cloning, InitVars looks the same
' columns up again by name. Each row keeps a reference to its owning table and reads and writes
' its values through those cached columns. Row changes and deletions are passed on as typed
' events. The first seven columns reject DBNull and the last six accept it.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Text

Imports TorreRen.clsPubCS
Imports TorreRen.Data

Partial Friend NotInheritable Class clsIxrorioDbProductRetailSpecial

#Region "Table Level"

    Friend Shared Function ParamProductRetailSpecialModified(ByVal dtProductRetailSpecialModified As DateTime?) As SqlParameter
        Dim prm As New SqlParameter

        prm.ParameterName = "@ProductRetailSpecialModified"
        prm.SqlDbType = SqlDbType.DateTime

        ' A nullable value with no value is sent as DBNull.Value, because ADO.NET does not turn
        ' Nothing into SQL NULL.
        If Not dtProductRetailSpecialModified.HasValue Then
            prm.Value = DBNull.Value
        Else
            prm.Value = dtProductRetailSpecialModified
        End If

        Return prm
    End Function

    ''' <summary>
    ''' Strongly typed DataTable whose rows are always clsIxrorioDrProductRetailSpecial, because
    ''' NewRowFromBuilder creates that row type.
    ''' </summary>
    Friend Class clsIxrorioDtProductRetailSpecial
        Inherits TypedTableBase(Of clsIxrorioDrProductRetailSpecial)

        ''' <summary>
        ''' Cached column references. InitClass sets them when it builds a new table, and InitVars
        ''' sets them when the columns already exist. The column properties return them, and every
        ''' row accessor reads through them, so they must not be Nothing once rows are used.
        ''' </summary>
        Private m_dcfldProductCode As DataColumn
        Private m_dcfldProductRetailSpecialCompanyID As DataColumn
        Private m_dcfldProductRetailSpecialStartDate As DataColumn
        Private m_dcfldProductRetailSpecialEndDate As DataColumn
        Private m_dcfldProductRetailSpecialPrice As DataColumn
        Private m_dcfldProductRetailSpecialDateDependent As DataColumn
        Private m_dcfldProductRetailSpecialActive As DataColumn
        Private m_dcfldProductRetailSpecialCost As DataColumn
        Private m_dcProductRetailNormalPrice As DataColumn
        Private m_dcProductRetailNormalCost As DataColumn
        Private m_dcProductRetailSpecialPrice As DataColumn
        Private m_dcProductRetailSpecialCost As DataColumn
        Private m_dcProductRetailSpecialModified As DataColumn


        ''' <summary>
        ''' Builds the full schema. InitClass runs between BeginInit and EndInit so that the column
        ''' additions form one initialization of the table.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "ProductRetailSpecial"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies naming and settings from another table but adds no columns, so the cached column
        ''' fields stay unset until columns exist and InitVars runs. The source table must belong to
        ''' a DataSet, because its DataSet's settings are read for comparison.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' A setting is copied only when it differs from the source DataSet's setting;
            ' otherwise this table keeps its own default.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string names, so two different culture names count as
            ' a difference and the source locale is copied.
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
        ''' The base constructor restores columns and rows from the serialized data. InitVars then
        ''' binds the cached fields to those restored columns, because InitClass is not run on this
        ''' path.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldProductCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductCode
            End Get
        End Property

        Public ReadOnly Property fldProductRetailSpecialCompanyIDColumn() As DataColumn
            Get
                Return Me.m_dcfldProductRetailSpecialCompanyID
            End Get
        End Property

        Public ReadOnly Property fldProductRetailSpecialStartDateColumn() As DataColumn
            Get
                Return Me.m_dcfldProductRetailSpecialStartDate
            End Get
        End Property

        Public ReadOnly Property fldProductRetailSpecialEndDateColumn() As DataColumn
            Get
                Return Me.m_dcfldProductRetailSpecialEndDate
            End Get
        End Property

        Public ReadOnly Property fldProductRetailSpecialPriceColumn() As DataColumn
            Get
                Return Me.m_dcfldProductRetailSpecialPrice
            End Get
        End Property

        Public ReadOnly Property fldProductRetailSpecialDateDependentColumn() As DataColumn
            Get
                Return Me.m_dcfldProductRetailSpecialDateDependent
            End Get
        End Property

        Public ReadOnly Property fldProductRetailSpecialActiveColumn() As DataColumn
            Get
                Return Me.m_dcfldProductRetailSpecialActive
            End Get
        End Property

        Public ReadOnly Property fldProductRetailSpecialCostColumn() As DataColumn
            Get
                Return Me.m_dcfldProductRetailSpecialCost
            End Get
        End Property

        Public ReadOnly Property ProductRetailNormalPriceColumn() As DataColumn
            Get
                Return Me.m_dcProductRetailNormalPrice
            End Get
        End Property

        Public ReadOnly Property ProductRetailNormalCostColumn() As DataColumn
            Get
                Return Me.m_dcProductRetailNormalCost
            End Get
        End Property

        Public ReadOnly Property ProductRetailSpecialPriceColumn() As DataColumn
            Get
                Return Me.m_dcProductRetailSpecialPrice
            End Get
        End Property

        Public ReadOnly Property ProductRetailSpecialCostColumn() As DataColumn
            Get
                Return Me.m_dcProductRetailSpecialCost
            End Get
        End Property

        Public ReadOnly Property ProductRetailSpecialModifiedColumn() As DataColumn
            Get
                Return Me.m_dcProductRetailSpecialModified
            End Get
        End Property

        ''' <summary>
        ''' Number of rows in Rows, including rows that are marked deleted but not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at index to the typed row. The cast works because every row is created by
        ''' NewRowFromBuilder. An index outside 0 to Count - 1 throws from the Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsIxrorioDrProductRetailSpecial
            Get
                Return CType(Me.Rows(index), clsIxrorioDrProductRetailSpecial)
            End Get
        End Property

        Public Event ProductRetailSpecialRowChanging As ProductRetailSpecialRowChangeEventHandler

        Public Event ProductRetailSpecialRowChanged As ProductRetailSpecialRowChangeEventHandler

        Public Event ProductRetailSpecialRowDeleting As ProductRetailSpecialRowChangeEventHandler

        Public Event ProductRetailSpecialRowDeleted As ProductRetailSpecialRowChangeEventHandler

        ''' <summary>
        ''' Adds a row that must already come from this table's NewRow or
        ''' NewProductRetailSpecialRow. Column constraints such as the non-null columns are checked
        ''' when the row is added.
        ''' </summary>
        Public Overloads Sub AddProductRetailSpecialRow(ByVal row As clsIxrorioDrProductRetailSpecial)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates a row, fills every column in one step and adds it to the table. All parameters
        ''' are value types except the product code, so the six nullable columns are always given a
        ''' value on this path, never DBNull.
        ''' </summary>
        Public Overloads Function AddProductRetailSpecialRow(ByVal fldProductCode As String, ByVal fldProductRetailSpecialCompanyID As Long, ByVal fldProductRetailSpecialStartDate As Date, ByVal fldProductRetailSpecialEndDate As Date, ByVal fldProductRetailSpecialPrice As Decimal, ByVal fldProductRetailSpecialDateDependent As Boolean, ByVal fldProductRetailSpecialActive As Boolean, ByVal fldProductRetailSpecialCost As Decimal, ByVal ProductRetailNormalPrice As Decimal, ByVal ProductRetailNormalCost As Decimal, ByVal ProductRetailSpecialPrice As Decimal, ByVal ProductRetailSpecialCost As Decimal, ByVal ProductRetailSpecialModified As Date) As clsIxrorioDrProductRetailSpecial
            Dim rowclsIxrorioDrProductRetailSpecial As clsIxrorioDrProductRetailSpecial = CType(Me.NewRow, clsIxrorioDrProductRetailSpecial)
            ' The order of the array must match the order in which InitClass adds the columns,
            ' because ItemArray assigns values by position. For example, the ninth value,
            ' ProductRetailNormalPrice, lands in the ninth column, m_dcProductRetailNormalPrice.
            Dim columnValuesArray() As Object = New Object() {fldProductCode, fldProductRetailSpecialCompanyID, fldProductRetailSpecialStartDate, fldProductRetailSpecialEndDate, fldProductRetailSpecialPrice, fldProductRetailSpecialDateDependent, fldProductRetailSpecialActive, fldProductRetailSpecialCost, ProductRetailNormalPrice, ProductRetailNormalCost, ProductRetailSpecialPrice, ProductRetailSpecialCost, ProductRetailSpecialModified}
            rowclsIxrorioDrProductRetailSpecial.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsIxrorioDrProductRetailSpecial)
            Return rowclsIxrorioDrProductRetailSpecial
        End Function

        ''' <summary>
        ''' The base Clone gets a new instance from CreateInstance and copies the schema into it.
        ''' InitVars then binds the clone's cached fields to the columns the clone actually holds.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsIxrorioDtProductRetailSpecial = CType(MyBase.Clone, clsIxrorioDtProductRetailSpecial)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Used by the base class when it needs a fresh table of this type, for example in Clone
        ''' and Copy. The new instance comes with the full schema from the parameterless
        ''' constructor.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsIxrorioDtProductRetailSpecial()
        End Function

        ''' <summary>
        ''' Looks up each column by the same name constant InitClass uses. A name with no matching
        ''' column leaves that field Nothing, and row accessors using it then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldProductCode = MyBase.Columns(clsIxrorioDbProductRetailSpecial.FieldNamefldProductCode)
            Me.m_dcfldProductRetailSpecialCompanyID = MyBase.Columns(clsIxrorioDbProductRetailSpecial.FieldNamefldProductRetailSpecialCompanyID)
            Me.m_dcfldProductRetailSpecialStartDate = MyBase.Columns(clsIxrorioDbProductRetailSpecial.FieldNamefldProductRetailSpecialStartDate)
            Me.m_dcfldProductRetailSpecialEndDate = MyBase.Columns(clsIxrorioDbProductRetailSpecial.FieldNamefldProductRetailSpecialEndDate)
            Me.m_dcfldProductRetailSpecialPrice = MyBase.Columns(clsIxrorioDbProductRetailSpecial.FieldNamefldProductRetailSpecialPrice)
            Me.m_dcfldProductRetailSpecialDateDependent = MyBase.Columns(clsIxrorioDbProductRetailSpecial.FieldNamefldProductRetailSpecialDateDependent)
            Me.m_dcfldProductRetailSpecialActive = MyBase.Columns(clsIxrorioDbProductRetailSpecial.FieldNamefldProductRetailSpecialActive)
            Me.m_dcfldProductRetailSpecialCost = MyBase.Columns(clsIxrorioDbProductRetailSpecial.FieldNamefldProductRetailSpecialCost)
            Me.m_dcProductRetailNormalPrice = MyBase.Columns(clsIxrorioDbProductRetailSpecial.FieldNameProductRetailNormalPrice)
            Me.m_dcProductRetailNormalCost = MyBase.Columns(clsIxrorioDbProductRetailSpecial.FieldNameProductRetailNormalCost)
            Me.m_dcProductRetailSpecialPrice = MyBase.Columns(clsIxrorioDbProductRetailSpecial.FieldNameProductRetailSpecialPrice)
            Me.m_dcProductRetailSpecialCost = MyBase.Columns(clsIxrorioDbProductRetailSpecial.FieldNameProductRetailSpecialCost)
            Me.m_dcProductRetailSpecialModified = MyBase.Columns(clsIxrorioDbProductRetailSpecial.FieldNameProductRetailSpecialModified)
        End Sub

        ''' <summary>
        ''' Defines the column schema. The order of the Columns.Add calls sets the column positions
        ''' that the ItemArray overload of AddProductRetailSpecialRow depends on.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldProductCode = New DataColumn(clsIxrorioDbProductRetailSpecial.FieldNamefldProductCode, GetType(String), Nothing, MappingType.Element)
            ' Code, company, start and end dates, price, and the two flag columns reject DBNull.
            ' Adding a row with no value in them raises a constraint error.
            Me.m_dcfldProductCode.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductCode)

            Me.m_dcfldProductRetailSpecialCompanyID = New DataColumn(clsIxrorioDbProductRetailSpecial.FieldNamefldProductRetailSpecialCompanyID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcfldProductRetailSpecialCompanyID.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductRetailSpecialCompanyID)

            Me.m_dcfldProductRetailSpecialStartDate = New DataColumn(clsIxrorioDbProductRetailSpecial.FieldNamefldProductRetailSpecialStartDate, GetType(DateTime), Nothing, MappingType.Element)
            Me.m_dcfldProductRetailSpecialStartDate.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductRetailSpecialStartDate)

            Me.m_dcfldProductRetailSpecialEndDate = New DataColumn(clsIxrorioDbProductRetailSpecial.FieldNamefldProductRetailSpecialEndDate, GetType(DateTime), Nothing, MappingType.Element)
            Me.m_dcfldProductRetailSpecialEndDate.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductRetailSpecialEndDate)

            Me.m_dcfldProductRetailSpecialPrice = New DataColumn(clsIxrorioDbProductRetailSpecial.FieldNamefldProductRetailSpecialPrice, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcfldProductRetailSpecialPrice.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductRetailSpecialPrice)

            Me.m_dcfldProductRetailSpecialDateDependent = New DataColumn(clsIxrorioDbProductRetailSpecial.FieldNamefldProductRetailSpecialDateDependent, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcfldProductRetailSpecialDateDependent.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductRetailSpecialDateDependent)

            Me.m_dcfldProductRetailSpecialActive = New DataColumn(clsIxrorioDbProductRetailSpecial.FieldNamefldProductRetailSpecialActive, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcfldProductRetailSpecialActive.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductRetailSpecialActive)

            Me.m_dcfldProductRetailSpecialCost = New DataColumn(clsIxrorioDbProductRetailSpecial.FieldNamefldProductRetailSpecialCost, GetType(Decimal), Nothing, MappingType.Element)
            ' From this column on, every column accepts DBNull. Typed getters for such columns
            ' need a null check first; the shown ones throw StrongTypingException when the value
            ' is DBNull.
            Me.m_dcfldProductRetailSpecialCost.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldProductRetailSpecialCost)

            Me.m_dcProductRetailNormalPrice = New DataColumn(clsIxrorioDbProductRetailSpecial.FieldNameProductRetailNormalPrice, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcProductRetailNormalPrice.AllowDBNull = True
            MyBase.Columns.Add(m_dcProductRetailNormalPrice)

            Me.m_dcProductRetailNormalCost = New DataColumn(clsIxrorioDbProductRetailSpecial.FieldNameProductRetailNormalCost, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcProductRetailNormalCost.AllowDBNull = True
            MyBase.Columns.Add(m_dcProductRetailNormalCost)

            Me.m_dcProductRetailSpecialPrice = New DataColumn(clsIxrorioDbProductRetailSpecial.FieldNameProductRetailSpecialPrice, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcProductRetailSpecialPrice.AllowDBNull = True
            MyBase.Columns.Add(m_dcProductRetailSpecialPrice)

            Me.m_dcProductRetailSpecialCost = New DataColumn(clsIxrorioDbProductRetailSpecial.FieldNameProductRetailSpecialCost, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcProductRetailSpecialCost.AllowDBNull = True
            MyBase.Columns.Add(m_dcProductRetailSpecialCost)

            ' GetType(Date) in Visual Basic is the same type as GetType(DateTime) used for the
            ' start and end date columns.
            Me.m_dcProductRetailSpecialModified = New DataColumn(clsIxrorioDbProductRetailSpecial.FieldNameProductRetailSpecialModified, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcProductRetailSpecialModified.AllowDBNull = True
            MyBase.Columns.Add(m_dcProductRetailSpecialModified)
        End Sub

        ''' <summary>
        ''' NewRow returns a detached row built by NewRowFromBuilder, so the cast always succeeds.
        ''' The row belongs to no table until it is passed to AddProductRetailSpecialRow.
        ''' </summary>
        Public Function NewProductRetailSpecialRow() As clsIxrorioDrProductRetailSpecial
            Return CType(Me.NewRow, clsIxrorioDrProductRetailSpecial)
        End Function

        ''' <summary>
        ''' Called by DataTable.NewRow and by deserialization to create each row. This is what makes
        ''' every row in this table the typed row class.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsIxrorioDrProductRetailSpecial(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which row type to use when it creates typed row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsIxrorioDrProductRetailSpecial)
        End Function

        ''' <summary>
        ''' The base handler runs first, so handlers of the plain RowChanged event see the change
        ''' before the typed event fires. The typed event fires only if a handler is attached, and
        ''' gets the row already cast.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ProductRetailSpecialRowChangedEvent) Is Nothing) Then
                RaiseEvent ProductRetailSpecialRowChanged(Me, New clsIxrorioDtProductRetailSpecialRowChangeEventArgs(CType(e.Row, clsIxrorioDrProductRetailSpecial), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same order as in OnRowChanged: the base RowChanging event fires before the typed one, so
        ''' an exception thrown by either handler cancels the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ProductRetailSpecialRowChangingEvent) Is Nothing) Then
                RaiseEvent ProductRetailSpecialRowChanging(Me, New clsIxrorioDtProductRetailSpecialRowChangeEventArgs(CType(e.Row, clsIxrorioDrProductRetailSpecial), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The row passed here is already marked deleted, so handlers can read its values only
        ''' through the Original row version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ProductRetailSpecialRowDeletedEvent) Is Nothing) Then
                RaiseEvent ProductRetailSpecialRowDeleted(Me, New clsIxrorioDtProductRetailSpecialRowChangeEventArgs(CType(e.Row, clsIxrorioDrProductRetailSpecial), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before the deletion is applied, so handlers still see the row's current values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ProductRetailSpecialRowDeletingEvent) Is Nothing) Then
                RaiseEvent ProductRetailSpecialRowDeleting(Me, New clsIxrorioDtProductRetailSpecialRowChangeEventArgs(CType(e.Row, clsIxrorioDrProductRetailSpecial), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table at once instead of marking it deleted. A
        ''' later data adapter update will not see it as a deletion to send to the database.
        ''' </summary>
        Public Sub RemoveProductRetailSpecialRow(ByVal row As clsIxrorioDrProductRetailSpecial)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Signature shared by all four typed row events. The event argument pairs the typed row
        ''' with the DataRowAction from the base event.
        ''' </summary>
        Public Delegate Sub ProductRetailSpecialRowChangeEventHandler(ByVal sender As Object, ByVal e As clsIxrorioDtProductRetailSpecialRowChangeEventArgs)

    End Class

    Partial Friend Class clsIxrorioDrProductRetailSpecial
        Inherits DataRow

        ''' <summary>
        ''' Keeps the owning table as its typed class so each property can reach that table's cached
        ''' columns. This only works for rows created through NewRowFromBuilder of
        ''' clsIxrorioDtProductRetailSpecial.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtProductRetailSpecial = CType(Me.Table, clsIxrorioDtProductRetailSpecial)
        End Sub

        ''' <summary>
        ''' Reads and writes through the column object rather than by name or position. A renamed or
        ''' reordered column therefore still maps correctly as long as InitVars has bound it.
        ''' </summary>
        Public Property fldProductCode() As String
            Get
                Return CType(Me(Me.m_dtProductRetailSpecial.fldProductCodeColumn), String)
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtProductRetailSpecial.fldProductCodeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Non-null column: the getter casts directly, and assigning the value writes it
        ''' immediately, subject to edit-mode and constraint rules.
        ''' </summary>
        Public Property fldProductRetailSpecialCompanyID() As Long
            Get
                Return CType(Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialCompanyIDColumn), Long)
            End Get

            Set(ByVal Value As Long)
                Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialCompanyIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Start and end dates are stored separately. The row does nothing to ensure that the end
        ''' date is on or after the start date.
        ''' </summary>
        Public Property fldProductRetailSpecialStartDate() As DateTime
            Get
                Return CType(Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialStartDateColumn), DateTime)
            End Get

            Set(ByVal Value As DateTime)
                Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialStartDateColumn) = Value
            End Set
        End Property

        Public Property fldProductRetailSpecialEndDate() As DateTime
            Get
                Return CType(Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialEndDateColumn), DateTime)
            End Get

            Set(ByVal Value As DateTime)
                Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialEndDateColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' This price column rejects DBNull, unlike the nullable ProductRetailSpecialPrice column
        ''' further down the schema.
        ''' </summary>
        Public Property fldProductRetailSpecialPrice() As Decimal
            Get
                Return CType(Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialPriceColumn), Decimal)
            End Get

            Set(ByVal Value As Decimal)
                Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialPriceColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Both Boolean columns reject DBNull, so every row that is added has a definite True or
        ''' False in each.
        ''' </summary>
        Public Property fldProductRetailSpecialDateDependent() As Boolean
            Get
                Return CType(Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialDateDependentColumn), Boolean)
            End Get

            Set(ByVal Value As Boolean)
                Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialDateDependentColumn) = Value
            End Set
        End Property

        Public Property fldProductRetailSpecialActive() As Boolean
            Get
                Return CType(Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialActiveColumn), Boolean)
            End Get

            Set(ByVal Value As Boolean)
                Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialActiveColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Nullable column: the getter turns the InvalidCastException raised by casting DBNull into
        ''' a StrongTypingException that names the column. Callers should check
        ''' IsfldProductRetailSpecialCostNull before reading.
        ''' </summary>
        Public Property fldProductRetailSpecialCost() As Decimal
            Get
                Try 
                    Return CType(Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialCostColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductRetailSpecialCost' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get

            Set(ByVal Value As Decimal)
                Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialCostColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns True when the column holds DBNull, that is, when no value was given or
        ''' SetfldProductRetailSpecialCostNull was called.
        ''' </summary>
        Public Function IsfldProductRetailSpecialCostNull() As Boolean
            Return Me.IsNull(Me.m_dtProductRetailSpecial.fldProductRetailSpecialCostColumn)
        End Function

        ''' <summary>
        ''' Convert.DBNull is the same value as DBNull.Value. This is the only way to clear the
        ''' value, because the Decimal setter cannot take Nothing as SQL NULL.
        ''' </summary>
        Public Sub SetfldProductRetailSpecialCostNull()
            Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialCostColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Nullable column handled like fldProductRetailSpecialCost: DBNull makes the getter throw
        ''' StrongTypingException, so check IsProductRetailNormalPriceNull before reading.
        ''' </summary>
        Public Property ProductRetailNormalPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.m_dtProductRetailSpecial.ProductRetailNormalPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductRetailNormalPrice' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get

            Set(ByVal Value As Decimal)
                Me(Me.m_dtProductRetailSpecial.ProductRetailNormalPriceColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Null check for ProductRetailNormalPrice. It uses the row's current version, so on a
        ''' deleted row it throws rather than returning False.
        ''' </summary>
        Public Function IsProductRetailNormalPriceNull() As Boolean
            Return Me.IsNull(Me.m_dtProductRetailSpecial.ProductRetailNormalPriceColumn)
        End Function

    End Class

#End Region

End Class
