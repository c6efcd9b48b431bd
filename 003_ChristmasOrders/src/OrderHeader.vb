' Maps rows of the OrderHeader table to objects that carry their order lines, and writes them
' back. The three Load functions run a SELECT, build each header through the private reader
' constructor, and only after the reader closes fetch each header's lines through
' OrderLine.LoadLines. Save chooses INSERT or UPDATE from m_blnIsNew and then hands the line list
' to OrderLine.SaveLines. The Uploaded flag is never stored; it is derived from whether
' RALBETOOrderID is set, and MarkUploaded is the only member that sets that column. The order
' totals are summed from the lines each time they are read.
Imports System.Data.SqlClient

Public Class OrderHeader
	Private m_intOrderNo As Integer
	''' <summary>
	''' Replaced as a whole by the Load functions. Lines hands out this same list, so lines a caller
	''' adds or removes there are what Save passes to OrderLine.SaveLines.
	''' </summary>
	Private m_lstLines As List(Of OrderLine)
	Private m_blnUploaded As Boolean

	''' <summary>
	''' Assigned only in the constructors. The public constructor creates a new Guid, so the key
	''' exists before the row is ever inserted.
	''' </summary>
	Public ReadOnly Property ID As Guid
	Public ReadOnly Property OrderNo As Integer
		Get
			Return m_intOrderNo
		End Get
	End Property
	''' <summary>
	''' Pads the order number to five digits and appends the upper-cased first name; for example,
	''' OrderNo 42 and FirstName "Ann" give "00042 ANN". Numbers above 99999 keep all their digits,
	''' so 123456 gives "123456 ANN".
	''' </summary>
	Public ReadOnly Property PONumber As String
		Get
			Return OrderNo.ToString("00000") & " " & FirstName.ToUpper()
		End Get
	End Property
	Public Property FirstName As String
	Public Property LastName As String
	Public Property CompanyName As String
	Public Property Email As String
	Public Property Address1 As String
	Public Property Address2 As String
	Public Property City As String
	Public Property State As String
	Public Property Postcode As String
	Public Property Phone As String
	Public Property Deposit As Decimal
	Public Property Entered As Date
	Public Property DeliveryDate As Date
	Public Property Notes As String = String.Empty
	Public Property Complete As Boolean
	Public Property PaymentStatus As PaymentStatusEnum
	Public Property PaymentReference As String
	Public ReadOnly Property Uploaded As Boolean
		Get
			Return m_blnUploaded
		End Get
	End Property

	Public ReadOnly Property Lines As List(Of OrderLine)
		Get
			Return m_lstLines
		End Get
	End Property
	''' <summary>
	''' Each total adds up the matching per-line figure across Lines, so an order with no lines
	''' gives 0.
	''' </summary>
	Public ReadOnly Property TotalExTax As Decimal
		Get
			Return Lines.Select(Function(olLine) olLine.LineTotalExTax).Sum()
		End Get
	End Property
	Public ReadOnly Property TotalTax As Decimal
		Get
			Return Lines.Select(Function(olLine) olLine.LineTotalTax).Sum()
		End Get
	End Property
	Public ReadOnly Property TotalIncTax As Decimal
		Get
			Return Lines.Select(Function(olLine) olLine.LineTotalIncTax).Sum()
		End Get
	End Property

	''' <summary>
	''' True only for an object built by the public constructor, until its INSERT succeeds. Save
	''' uses it to choose INSERT or UPDATE, and Delete uses it to decide whether there is a row to
	''' remove.
	''' </summary>
	Private m_blnIsNew As Boolean

	Public Sub New()
		ID = Guid.NewGuid()
		m_lstLines = New List(Of OrderLine)
		m_blnIsNew = True
	End Sub
	''' <summary>
	''' Expects every column in the shared SELECT list. Only PaymentReference is checked for DBNull,
	''' so a NULL in any other column fails the conversion to the property's type.
	''' </summary>
	Private Sub New(drReader As SqlDataReader)
		ID = drReader("ID")
		m_intOrderNo = drReader("OrderNo")
		FirstName = drReader("FirstName")
		LastName = drReader("LastName")
		CompanyName = drReader("CompanyName")
		Email = drReader("Email")
		Address1 = drReader("Address1")
		Address2 = drReader("Address2")
		City = drReader("City")
		State = drReader("State")
		Postcode = drReader("Postcode")
		Phone = drReader("Phone")
		Deposit = drReader("Deposit")
		Entered = drReader("Entered")
		DeliveryDate = drReader("DeliveryDate")
		Notes = drReader("Notes")
		Complete = drReader("Complete")
		PaymentStatus = drReader("PaymentStatus")
		' The If maps a NULL reference to Nothing, so PaymentReference Is Nothing means the column
		' is NULL, and Save writes it back as NULL.
		PaymentReference = If(drReader.IsDBNull(drReader.GetOrdinal("PaymentReference")), Nothing, drReader("PaymentReference"))
		' Uploaded is not a stored column. The SELECT derives it as 1 when RALBETOOrderID is set and 0
		' when it is NULL.
		m_blnUploaded = drReader("Uploaded")
	End Sub

	Public Shared Function LoadByID(gID As Guid) As OrderHeader
		Dim ohHeader As OrderHeader = Nothing
		Dim stmExisting As String = "SELECT [ID], [OrderNo], [FirstName], [LastName], [CompanyName], [Email], [Address1], [Address2], [City], [State], [Postcode], [Phone], [Deposit], [Entered], [DeliveryDate], [Notes], [Complete], [PaymentStatus], [PaymentReference], CASE WHEN [RALBETOOrderID] IS NULL THEN 0 ELSE 1 END AS [Uploaded] FROM [OrderHeader] WHERE [ID] = @ID"
		Using cmdExisting As New SqlCommand(stmExisting, Database.Connection)
			cmdExisting.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = gID
			Using srReader As SqlDataReader = cmdExisting.ExecuteReader
				Try
					If srReader.Read Then ohHeader = New OrderHeader(srReader)
				Finally
					srReader.Close()
				End Try
			End Using
		End Using
		' Lines are fetched only after the header reader has closed. A connection without multiple
		' active result sets cannot run another command while a reader is open on it. If no row
		' matches, the function returns Nothing.
		If ohHeader IsNot Nothing Then
			ohHeader.m_lstLines = OrderLine.LoadLines(ohHeader.ID)
		End If
		Return ohHeader
	End Function
	Public Shared Function LoadAll() As List(Of OrderHeader)
		Dim lstHeaders As New List(Of OrderHeader)
		Dim stmExisting As String = "SELECT [ID], [OrderNo], [FirstName], [LastName], [CompanyName], [Email], [Address1], [Address2], [City], [State], [Postcode], [Phone], [Deposit], [Entered], [DeliveryDate], [Notes], [Complete], [PaymentStatus], [PaymentReference], CASE WHEN [RALBETOOrderID] IS NULL THEN 0 ELSE 1 END AS [Uploaded] FROM [OrderHeader] ORDER BY [Entered] ASC"
		Using cmdExisting As New SqlCommand(stmExisting, Database.Connection)
			Using srReader As SqlDataReader = cmdExisting.ExecuteReader
				Try
					While srReader.Read
						lstHeaders.Add(New OrderHeader(srReader))
					End While
				Finally
					srReader.Close()
				End Try
			End Using
		End Using
		' Lines are loaded one query per header, after the header reader is closed, for the same
		' reason as in LoadByID.
		For Each ohHeader In lstHeaders
			ohHeader.m_lstLines = OrderLine.LoadLines(ohHeader.ID)
		Next
		Return lstHeaders
	End Function
	''' <summary>
	''' Each argument left as Nothing is sent as NULL, and a NULL turns off that condition. For
	''' example, LoadFiltered(blnUploaded:=False) returns every order whose RALBETOOrderID is NULL,
	''' of any completion or payment status, oldest Entered first.
	''' </summary>
	Public Shared Function LoadFiltered(Optional blnComplete? As Boolean = Nothing,
	                                    Optional psePaymentStatus? As PaymentStatusEnum = Nothing,
	                                    Optional blnUploaded? As Boolean = Nothing) As List(Of OrderHeader)
		Dim lstHeaders As New List(Of OrderHeader)
		' A NULL parameter turns its filter off. @Uploaded is matched against whether RALBETOOrderID
		' is NULL, not against a stored flag.
		Dim stmExisting As String = "SELECT [ID], [OrderNo], [FirstName], [LastName], [CompanyName], [Email], [Address1], [Address2], [City], [State], [Postcode], [Phone], [Deposit], [Entered], [DeliveryDate], [Notes], [Complete], [PaymentStatus], [PaymentReference], CASE WHEN [RALBETOOrderID] IS NULL THEN 0 ELSE 1 END AS [Uploaded] FROM [OrderHeader] WHERE (@Complete IS NULL OR [Complete] = @Complete) AND (@PaymentStatus IS NULL OR [PaymentStatus] = @PaymentStatus) AND (@Uploaded IS NULL OR ([RALBETOOrderID] IS NULL AND @Uploaded = 0) OR ([RALBETOOrderID] IS NOT NULL AND @Uploaded = 1)) ORDER BY [Entered] ASC"
		Using cmdExisting As New SqlCommand(stmExisting, Database.Connection)
			' The If mixes DBNull and a nullable value, so it yields an Object holding whichever
			' one applies.
			cmdExisting.Parameters.Add("@Complete", SqlDbType.Bit).Value = If(blnComplete Is Nothing, DBNull.Value, blnComplete)
			cmdExisting.Parameters.Add("@PaymentStatus", SqlDbType.Int).Value = If(psePaymentStatus Is Nothing, DBNull.Value, psePaymentStatus)
			cmdExisting.Parameters.Add("@Uploaded", SqlDbType.Bit).Value = If(blnUploaded Is Nothing, DBNull.Value, blnUploaded)
			Using srReader As SqlDataReader = cmdExisting.ExecuteReader
				Try
					While srReader.Read
						lstHeaders.Add(New OrderHeader(srReader))
					End While
				Finally
					srReader.Close()
				End Try
			End Using
		End Using
		For Each ohHeader In lstHeaders
			ohHeader.m_lstLines = OrderLine.LoadLines(ohHeader.ID)
		Next
		Return lstHeaders
	End Function

	Public Sub Save()
		Dim stmExisting As String
		If m_blnIsNew Then
			' OrderNo is left out of the INSERT because the database generates it. SCOPE_IDENTITY
			' returns the identity value produced by this INSERT, and that value is taken as the
			' order number.
			stmExisting = "INSERT INTO [OrderHeader] ([ID], [FirstName], [LastName], [CompanyName], [Email], [Address1], [Address2], [City], [State], [Postcode], [Phone], [Deposit], [Entered], [DeliveryDate], [Notes], [Complete], [PaymentStatus], [PaymentReference]) VALUES (@ID, @FirstName, @LastName, @CompanyName, @Email, @Address1, @Address2, @City, @State, @Postcode, @Phone, @Deposit, @Entered, @DeliveryDate, @Notes, @Complete, @PaymentStatus, @PaymentReference); SELECT SCOPE_IDENTITY();"
			Using cmdExisting As New SqlCommand(stmExisting, Database.Connection)
				cmdExisting.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = ID
				cmdExisting.Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = FirstName
				cmdExisting.Parameters.Add("@LastName", SqlDbType.NVarChar).Value = LastName
				cmdExisting.Parameters.Add("@CompanyName", SqlDbType.NVarChar).Value = CompanyName
				cmdExisting.Parameters.Add("@Email", SqlDbType.NVarChar).Value = Email
				cmdExisting.Parameters.Add("@Address1", SqlDbType.NVarChar).Value = Address1
				cmdExisting.Parameters.Add("@Address2", SqlDbType.NVarChar).Value = Address2
				cmdExisting.Parameters.Add("@City", SqlDbType.NVarChar).Value = City
				cmdExisting.Parameters.Add("@State", SqlDbType.NVarChar).Value = State
				cmdExisting.Parameters.Add("@Postcode", SqlDbType.NVarChar).Value = Postcode
				cmdExisting.Parameters.Add("@Phone", SqlDbType.NVarChar).Value = Phone
				cmdExisting.Parameters.Add("@Deposit", SqlDbType.Decimal).Value = Deposit
				cmdExisting.Parameters.Add("@Entered", SqlDbType.DateTime2).Value = Entered
				cmdExisting.Parameters.Add("@DeliveryDate", SqlDbType.DateTime2).Value = DeliveryDate
				cmdExisting.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = Notes
				cmdExisting.Parameters.Add("@Complete", SqlDbType.Bit).Value = Complete
				cmdExisting.Parameters.Add("@PaymentStatus", SqlDbType.Int).Value = CInt(PaymentStatus)
				cmdExisting.Parameters.Add("@PaymentReference", SqlDbType.VarChar).Value = If(PaymentReference Is Nothing, DBNull.Value, DirectCast(PaymentReference, Object))
				' The scalar comes back as a numeric and is converted to Integer here. If the
				' command throws, m_blnIsNew stays True and a later Save tries the INSERT again.
				m_intOrderNo = cmdExisting.ExecuteScalar
			End Using
			' Cleared only after the insert completes, so any further Save on this object issues
			' an UPDATE.
			m_blnIsNew = False
		Else
			' The UPDATE never writes OrderNo or RALBETOOrderID. Saving an order therefore leaves its
			' number and upload state as they were.
			stmExisting = "UPDATE [OrderHeader] SET [FirstName] = @FirstName, [LastName] = @LastName, [CompanyName] = @CompanyName, [Email] = @Email, [Address1] = @Address1, [Address2] = @Address2, [City] = @City, [State] = @State, [Postcode] = @Postcode, [Phone] = @Phone, [Deposit] = @Deposit, [Entered] = @Entered, [DeliveryDate] = @DeliveryDate, [Notes] = @Notes, [Complete] = @Complete, [PaymentStatus] = @PaymentStatus, [PaymentReference] = @PaymentReference WHERE [ID] = @ID"
			Using cmdExisting As New SqlCommand(stmExisting, Database.Connection)
				cmdExisting.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = ID
				cmdExisting.Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = FirstName
				cmdExisting.Parameters.Add("@LastName", SqlDbType.NVarChar).Value = LastName
				cmdExisting.Parameters.Add("@CompanyName", SqlDbType.NVarChar).Value = CompanyName
				cmdExisting.Parameters.Add("@Email", SqlDbType.NVarChar).Value = Email
				cmdExisting.Parameters.Add("@Address1", SqlDbType.NVarChar).Value = Address1
				cmdExisting.Parameters.Add("@Address2", SqlDbType.NVarChar).Value = Address2
				cmdExisting.Parameters.Add("@City", SqlDbType.NVarChar).Value = City
				cmdExisting.Parameters.Add("@State", SqlDbType.NVarChar).Value = State
				cmdExisting.Parameters.Add("@Postcode", SqlDbType.NVarChar).Value = Postcode
				cmdExisting.Parameters.Add("@Phone", SqlDbType.NVarChar).Value = Phone
				cmdExisting.Parameters.Add("@Deposit", SqlDbType.Decimal).Value = Deposit
				cmdExisting.Parameters.Add("@Entered", SqlDbType.DateTime2).Value = Entered
				cmdExisting.Parameters.Add("@DeliveryDate", SqlDbType.DateTime2).Value = DeliveryDate
				cmdExisting.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = Notes
				cmdExisting.Parameters.Add("@Complete", SqlDbType.Bit).Value = Complete
				cmdExisting.Parameters.Add("@PaymentStatus", SqlDbType.Int).Value = CInt(PaymentStatus)
				cmdExisting.Parameters.Add("@PaymentReference", SqlDbType.VarChar).Value = If(PaymentReference Is Nothing, DBNull.Value, DirectCast(PaymentReference, Object))
				cmdExisting.ExecuteNonQuery()
			End Using
		End If
		' Runs after the header is written in both branches, so a new order's header row exists
		' before its lines are saved under its ID.
		OrderLine.SaveLines(ID, m_lstLines)
	End Sub
	''' <summary>
	''' Records the given order ID in RALBETOOrderID. From then on the Load functions report
	''' Uploaded as True for this order, and LoadFiltered with blnUploaded:=False no longer returns
	''' it.
	''' </summary>
	Public Sub MarkUploaded(intOrderID As Integer)
		Dim stmExisting As String = "UPDATE [OrderHeader] SET [RALBETOOrderID] = @OrderID WHERE [ID] = @ID"
		Using cmdExisting As New SqlCommand(stmExisting, Database.Connection)
			cmdExisting.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = ID
			cmdExisting.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
			cmdExisting.ExecuteNonQuery()
		End Using
		' This keeps the in-memory flag in step with the RALBETOOrderID that was just written, without
		' reloading the order.
		m_blnUploaded = True
	End Sub

	''' <summary>
	''' An order that was never inserted has no rows, so nothing is sent to the database. For a
	''' stored order, its lines are deleted before the header, so no line rows are left under an ID
	''' whose header is gone.
	''' </summary>
	Public Sub Delete()
		If Not m_blnIsNew Then
			OrderLine.DeleteLines(ID)
			Dim stmExisting As String = "DELETE FROM [OrderHeader] WHERE [ID] = @ID"
			Using cmdExisting As New SqlCommand(stmExisting, Database.Connection)
				cmdExisting.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = ID
				cmdExisting.ExecuteNonQuery()
			End Using
		End If
	End Sub
End Class
