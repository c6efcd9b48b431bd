' Maps rows of the Product table to editable objects and writes them back through SqlCommand
' objects on Database.Connection. LoadAll, LoadByID and Load read rows through the private reader
' constructor. Property setters raise PropertyChanged and set a dirty flag. Save, the list Save,
' Delete and Sync use the new and dirty flags to pick one of the INSERT, UPDATE and DELETE
' commands built by the Create functions, and SetParams copies the fields into that command. After
' each successful write the flags are cleared, so a later Save skips objects that have not
' changed.
Imports System.ComponentModel

Public Class Product
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Each public setter raises this only when the value actually changes, while the private ID
    ''' setter raises it on every assignment.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
#Region " Public Properties "
    Private m_intID As Integer
    ''' <summary>
    ''' The setter is private and is called only after an insert, with the identity the database
    ''' returns; it does not set the dirty flag, so a new ID never triggers an update on its own.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return m_intID
        End Get
        Private Set(ByVal value As Integer)
            m_intID = value
            RaisePropertyChanged("ID")
        End Set
    End Property

    Private m_strCategory As String
    Public Property Category() As String
        Get
            Return m_strCategory
        End Get
        Set(ByVal value As String)
            ' Object.Equals compares strings ordinally and case-sensitively, so changing "abc" to
            ' "ABC" marks the object dirty, while assigning the same text, or Nothing over
            ' Nothing, changes nothing and raises no event.
            If Not Object.Equals(m_strCategory, value) Then
                m_strCategory = value
                m_blnIsDirty = True
                RaisePropertyChanged("Category")
            End If
        End Set
    End Property

    Private m_strCode As String
    Public Property Code() As String
        Get
            Return m_strCode
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(m_strCode, value) Then
                m_strCode = value
                m_blnIsDirty = True
                RaisePropertyChanged("Code")
            End If
        End Set
    End Property

    Private m_strName As String
    Public Property Name() As String
        Get
            Return m_strName
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(m_strName, value) Then
                m_strName = value
                m_blnIsDirty = True
                RaisePropertyChanged("Name")
            End If
        End Set
    End Property

    Private m_blnWeightBased As Boolean
    Public Property WeightBased() As Boolean
        Get
            Return m_blnWeightBased
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(m_blnWeightBased, value) Then
                m_blnWeightBased = value
                m_blnIsDirty = True
                RaisePropertyChanged("WeightBased")
            End If
        End Set
    End Property

    Private m_blnTax As Boolean
    Public Property Tax() As Boolean
        Get
            Return m_blnTax
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(m_blnTax, value) Then
                m_blnTax = value
                m_blnIsDirty = True
                RaisePropertyChanged("Tax")
            End If
        End Set
    End Property

    Private m_decPrice As Decimal
    Public Property Price() As Decimal
        Get
            Return m_decPrice
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality ignores trailing zeros, so assigning 2.50 over a stored 2.5 counts
            ' as no change and leaves the dirty flag untouched.
            If Not Object.Equals(m_decPrice, value) Then
                m_decPrice = value
                m_blnIsDirty = True
                RaisePropertyChanged("Price")
            End If
        End Set
    End Property

    Private m_intSortOrder As Integer
    Public Property SortOrder() As Integer
        Get
            Return m_intSortOrder
        End Get
        Set(ByVal value As Integer)
            If Not Object.Equals(m_intSortOrder, value) Then
                m_intSortOrder = value
                m_blnIsDirty = True
                RaisePropertyChanged("SortOrder")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' A fresh object is flagged as new, so its first Save inserts it; until then its fields hold
    ''' Nothing, 0 or False and its ID is 0.
    ''' </summary>
    Public Sub New()
        m_blnIsNew = True
    End Sub

    ''' <summary>
    ''' Fields are assigned directly rather than through the setters, so no events fire and both
    ''' flags stay False, and the object counts as stored and unchanged. Only SortOrder is checked
    ''' for NULL, where it becomes 0. A NULL in any other column makes its conversion throw.
    ''' </summary>
    Private Sub New(ByVal drReader As SqlClient.SqlDataReader)
        m_intID = CInt(drReader("ID"))
        m_strCategory = CStr(drReader("Category"))
        m_strCode = CStr(drReader("Code"))
        m_strName = CStr(drReader("Name"))
        m_blnWeightBased = CBool(drReader("WeightBased"))
        m_blnTax = CBool(drReader("Tax"))
        m_decPrice = CDec(drReader("Price"))
        m_intSortOrder = If(drReader.IsDBNull(drReader.GetOrdinal("SortOrder")), 0, CInt(drReader("SortOrder")))
    End Sub
#End Region

#Region " SetParams "
    Private Sub SetParams(ByVal scCommand As SqlClient.SqlCommand)
        If scCommand.Parameters.Contains("@ID") Then
            scCommand.Parameters("@ID").Value = m_intID
        End If
        scCommand.Parameters("@Category").Value = m_strCategory
        scCommand.Parameters("@Code").Value = m_strCode
        scCommand.Parameters("@Name").Value = m_strName
        scCommand.Parameters("@WeightBased").Value = m_blnWeightBased
        scCommand.Parameters("@Tax").Value = m_blnTax
        scCommand.Parameters("@Price").Value = m_decPrice
        scCommand.Parameters("@SortOrder").Value = m_intSortOrder
    End Sub
#End Region

#Region " RaisePropertyChanged "
    Private Sub RaisePropertyChanged(ByVal strPropertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(strPropertyName))
    End Sub
#End Region

#Region " LoadAll "
    ''' <summary>
    ''' Returns products sorted by Code, or an empty list when the table has no rows.
    ''' </summary>
    Public Shared Function LoadAll() As List(Of Product)
        Dim lstProducts As New List(Of Product)

        Dim strSQL As String = "SELECT [ID], [Category], [Code], [Name], [WeightBased], " & _
            "[Tax], [Price], [SortOrder] FROM [Product] ORDER BY [Code] ASC"
        Using cmdSelect As New SqlClient.SqlCommand(strSQL, Database.Connection)
            Using drReader As SqlClient.SqlDataReader = cmdSelect.ExecuteReader
                Try
                    While drReader.Read
                        lstProducts.Add(New Product(drReader))
                    End While
                Finally
                    drReader.Close()
                End Try
            End Using
        End Using

        Return lstProducts
    End Function
#End Region

#Region " LoadByID "
    ''' <summary>
    ''' Returns Nothing when no row has the given ID; otherwise only the first row read is used.
    ''' </summary>
    Public Shared Function LoadByID(ByVal intID As Integer) As Product
        Dim objProduct As Product = Nothing

        Dim strSQL As String = "SELECT [ID], [Category], [Code], [Name], [WeightBased], " & _
            "[Tax], [Price], [SortOrder] FROM [Product] WHERE [ID] = @ID"
        Using cmdSelect As New SqlClient.SqlCommand(strSQL, Database.Connection)
            cmdSelect.Parameters.Add("@ID", SqlDbType.Int).Value = intID
            Using drReader As SqlClient.SqlDataReader = cmdSelect.ExecuteReader
                Try
                    If drReader.Read Then
                        objProduct = New Product(drReader)
                    End If
                Finally
                    drReader.Close()
                End Try
            End Using
        End Using

        Return objProduct
    End Function
#End Region

#Region " Load "
    ''' <summary>
    ''' Builds the same products as LoadAll, keyed by ID. The ID column is read once for the key and
    ''' again inside the constructor. Dictionary.Add throws if the same ID appears twice.
    ''' </summary>
    Public Shared Function Load() As Dictionary(Of Integer, Product)
        Dim dctProducts As New Dictionary(Of Integer, Product)

        Dim strSQL As String = "SELECT [ID], [Category], [Code], [Name], [WeightBased], " & _
            "[Tax], [Price], [SortOrder] FROM [Product] ORDER BY [Code] ASC"
        Using cmdSelect As New SqlClient.SqlCommand(strSQL, Database.Connection)
            Using drReader As SqlClient.SqlDataReader = cmdSelect.ExecuteReader
                Try
                    While drReader.Read
                        dctProducts.Add(CInt(drReader("ID")), New Product(drReader))
                    End While
                Finally
                    drReader.Close()
                End Try
            End Using
        End Using

        Return dctProducts
    End Function
#End Region

#Region " Save "
    ''' <summary>
    ''' True only for objects made with the public constructor and not yet inserted; it is cleared
    ''' after the insert returns an identity.
    ''' </summary>
    Private m_blnIsNew As Boolean
    ''' <summary>
    ''' Set by any setter that changes a value, and cleared after a successful insert or update.
    ''' </summary>
    Private m_blnIsDirty As Boolean
    ''' <summary>
    ''' Inserts new objects, updates dirty ones and does nothing for loaded objects that are
    ''' unchanged.
    ''' </summary>
    Public Sub Save()
        If m_blnIsNew Then
            Using cmdInsert As SqlClient.SqlCommand = CreateInsert()
                SetParams(cmdInsert)
                ' The insert batch ends with SELECT SCOPE_IDENTITY(), which returns a numeric
                ' value that CInt converts to the new row's ID.
                Me.ID = CInt(cmdInsert.ExecuteScalar())
            End Using
            ' The flags are cleared only after the command succeeds, so if it throws, the object
            ' stays new and a retry inserts it again.
            m_blnIsNew = False
            m_blnIsDirty = False
        ElseIf m_blnIsDirty Then
            Using cmdUpdate As SqlClient.SqlCommand = CreateUpdate()
                SetParams(cmdUpdate)
                cmdUpdate.ExecuteNonQuery()
            End Using
            m_blnIsDirty = False
        End If
    End Sub
#End Region

#Region " Save (List) "
    ''' <summary>
    ''' Uses one insert command and one update command for the whole list instead of building a pair
    ''' per product. A failure partway leaves earlier products saved with their flags cleared and
    ''' later ones untouched.
    ''' </summary>
    Public Shared Sub Save(ByVal lstProducts As List(Of Product))
        Using cmdInsert As SqlClient.SqlCommand = CreateInsert()
            Using cmdUpdate As SqlClient.SqlCommand = CreateUpdate()
                For Each objProduct As Product In lstProducts
                    If objProduct.m_blnIsNew Then
                        objProduct.SetParams(cmdInsert)
                        objProduct.ID = CInt(cmdInsert.ExecuteScalar())
                        objProduct.m_blnIsNew = False
                        objProduct.m_blnIsDirty = False
                    ElseIf objProduct.m_blnIsDirty Then
                        objProduct.SetParams(cmdUpdate)
                        cmdUpdate.ExecuteNonQuery()
                        objProduct.m_blnIsDirty = False
                    End If
                Next
            End Using
        End Using
    End Sub
#End Region

#Region " Delete "
    ''' <summary>
    ''' Objects never inserted have no row, so nothing is sent for them. The flags are not changed
    ''' after a delete.
    ''' </summary>
    Public Sub Delete()
        If Not m_blnIsNew Then
            Using cmdDelete As SqlClient.SqlCommand = CreateDelete()
                cmdDelete.Parameters("@ID").Value = m_intID
                cmdDelete.ExecuteNonQuery()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Filters first, so no delete command is created when the list holds only new products.
    ''' </summary>
    Public Shared Sub Delete(ByVal lstProducts As List(Of Product))
        Dim lstDeletes As New List(Of Product)
        For Each l_objProduct As Product In lstProducts
            If Not l_objProduct.m_blnIsNew Then
                lstDeletes.Add(l_objProduct)
            End If
        Next

        If lstDeletes.Count > 0 Then
            Using cmdDelete As SqlClient.SqlCommand = CreateDelete()
                For Each objProduct As Product In lstDeletes
                    cmdDelete.Parameters("@ID").Value = objProduct.m_intID
                    cmdDelete.ExecuteNonQuery()
                Next
            End Using
        End If
    End Sub
#End Region

#Region " Sync "
    ''' <summary>
    ''' Makes the Product table match the list by ID. For example, with database IDs {1, 2, 3} and a
    ''' list holding IDs 2, 3 and an unsaved 0, row 1 is deleted, the 0 product is inserted and
    ''' given a new ID, and 2 and 3 are updated. Membership is decided only by ID, not by the new or
    ''' dirty flags.
    ''' </summary>
    Public Shared Sub Sync(ByVal lstProducts As List(Of Product))
        'Load the list of IDs of all records in the DB
        Dim lstExistingIDs As New List(Of Integer)
        Dim lstSavedIDs As New List(Of Integer)
        Dim lstInserts As New List(Of Product)
        Dim lstUpdates As New List(Of Product)
        Dim lstDeletes As New List(Of Integer)

        Dim strSQL As String = "SELECT [ID] FROM [Product]"
        Using cmdSelect As New SqlClient.SqlCommand(strSQL, Database.Connection)
            Using drReader As SqlClient.SqlDataReader = cmdSelect.ExecuteReader()
                Try
                    While drReader.Read()
                        lstExistingIDs.Add(CInt(drReader(0)))
                    End While
                Finally
                    drReader.Close()
                End Try
            End Using
        End Using

        ' List.Contains scans linearly, so this step grows with the list size times the number of
        ' stored rows.
        For Each l_objProduct As Product In lstProducts
            lstSavedIDs.Add(l_objProduct.ID)
            If lstExistingIDs.Contains(l_objProduct.ID) Then
                lstUpdates.Add(l_objProduct)
            Else
                lstInserts.Add(l_objProduct)
            End If
        Next

        ' Any stored ID that no product in the list carries is marked for deletion.
        For Each l_intID As Integer In lstExistingIDs
            If Not lstSavedIDs.Contains(l_intID) Then
                lstDeletes.Add(l_intID)
            End If
        Next

        ' Deletes run first, then inserts, then updates; each group creates its command only when
        ' it has work.
        If lstDeletes.Count > 0 Then
            Using cmdDelete As SqlClient.SqlCommand = CreateDelete()
                For Each l_intID As Integer In lstDeletes
                    cmdDelete.Parameters("@ID").Value = l_intID
                    cmdDelete.ExecuteNonQuery()
                Next
            End Using
        End If

        If lstInserts.Count > 0 Then
            Using cmdInsert As SqlClient.SqlCommand = CreateInsert()
                For Each objProduct As Product In lstInserts
                    objProduct.SetParams(cmdInsert)
                    ' The lists of saved IDs were built before this loop, so the newly assigned
                    ' IDs play no part in choosing deletes or updates.
                    objProduct.ID = CInt(cmdInsert.ExecuteScalar())
                    objProduct.m_blnIsNew = False
                    objProduct.m_blnIsDirty = False
                Next
            End Using
        End If

        If lstUpdates.Count > 0 Then
            Using cmdUpdate As SqlClient.SqlCommand = CreateUpdate()
                ' Every product whose ID already exists is written, even when its dirty flag is
                ' False.
                For Each objProduct As Product In lstUpdates
                    objProduct.SetParams(cmdUpdate)
                    cmdUpdate.ExecuteNonQuery()
                    objProduct.m_blnIsDirty = False
                Next
            End Using
        End If
    End Sub
#End Region

#Region " Create Commands "
    ''' <summary>
    ''' Omits the ID column, so the database assigns it, and returns that identity as the batch's
    ''' scalar result.
    ''' </summary>
    Private Shared Function CreateInsert() As SqlClient.SqlCommand
        Dim strSQL As String = "INSERT INTO [Product] ([Category], [Code], [Name], [WeightBased], " & _
            "[Tax], [Price], [SortOrder]) VALUES (@Category, @Code, @Name, @WeightBased, @Tax, " & _
            "@Price, @SortOrder); SELECT SCOPE_IDENTITY();"
        Dim cmdInsert As New SqlClient.SqlCommand(strSQL, Database.Connection)

        cmdInsert.Parameters.Add("@Category", SqlDbType.NVarChar)
        cmdInsert.Parameters.Add("@Code", SqlDbType.NVarChar)
        cmdInsert.Parameters.Add("@Name", SqlDbType.NVarChar)
        cmdInsert.Parameters.Add("@WeightBased", SqlDbType.Bit)
        cmdInsert.Parameters.Add("@Tax", SqlDbType.Bit)
        cmdInsert.Parameters.Add("@Price", SqlDbType.Decimal)
        cmdInsert.Parameters.Add("@SortOrder", SqlDbType.Int)

        Return cmdInsert
    End Function

    Private Shared Function CreateUpdate() As SqlClient.SqlCommand
        Dim strSQL As String = "UPDATE [Product] SET [Category] = @Category, [Code] = @Code, " & _
            "[Name] = @Name, [WeightBased] = @WeightBased, [Tax] = @Tax, [Price] = @Price, " & _
            "[SortOrder] = @SortOrder WHERE [ID] = @ID"
        Dim cmdUpdate As New SqlClient.SqlCommand(strSQL, Database.Connection)

        cmdUpdate.Parameters.Add("@ID", SqlDbType.Int)
        cmdUpdate.Parameters.Add("@Category", SqlDbType.NVarChar)
        cmdUpdate.Parameters.Add("@Code", SqlDbType.NVarChar)
        cmdUpdate.Parameters.Add("@Name", SqlDbType.NVarChar)
        cmdUpdate.Parameters.Add("@WeightBased", SqlDbType.Bit)
        cmdUpdate.Parameters.Add("@Tax", SqlDbType.Bit)
        cmdUpdate.Parameters.Add("@Price", SqlDbType.Decimal)
        cmdUpdate.Parameters.Add("@SortOrder", SqlDbType.Int)

        Return cmdUpdate
    End Function

    Private Shared Function CreateDelete() As SqlClient.SqlCommand
        Dim strSQL As String = "DELETE FROM [Product] WHERE [ID] = @ID"
        Dim cmdDelete As New SqlClient.SqlCommand(strSQL, Database.Connection)

        cmdDelete.Parameters.Add("@ID", SqlDbType.Int)

        Return cmdDelete
    End Function
#End Region
End Class
