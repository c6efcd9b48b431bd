Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports TorreRen.Data

''' <summary>
''' Writes RALBETOImport's orders into the RALBETO tables Orders (header), OrdersDelivery (one
''' delivery row per order, keyed by OrderID) and OrdersDetails (one line per product). Every
''' command runs on the caller's connection and transaction.
''' </summary>
Friend NotInheritable Class Database

    ''' <summary>
    ''' Inserts the order header and returns the new OrderID. An order without an InvoiceNumber
    ''' gets the invoice prefix followed by its new OrderID as OrderAccountID.
    ''' </summary>
    Friend Shared Function InsertOrder(scConnection As SqlConnection, stTransaction As SqlTransaction, soOrder As RALBETOOrder, intEmployeeID As Integer, intLocationID As Integer, strInvoicePrefix As String) As Integer
        ' Holds the identity read back after the insert. It is assigned only once the INSERT has
        ' succeeded, so on any failure the method throws instead of returning a value.
        Dim intOrderID As Integer
        Try
            ' OrderAccountID is inserted from InvoiceNumber at once. When that is Nothing it goes
            ' in as NULL, and the UPDATE further down fills it once the new OrderID is known.
            Dim strSQL As String = "INSERT INTO [Orders] ([EmployeeID], [CompanyID], [SalesRepID], [ProductLocationID], [OrderedDate], [OrderCheckoutDate], " &
                "[OrderNo], [OrderNote], [OrderInstructions], [OrderSource], [OrderCreatedSource], [OrderInactive], [OrderAccountID]) VALUES (" &
                "@EmployeeID, @CompanyID, @SalesRepID, @ProductLocationID, @OrderedDate, @OrderCheckoutDate, " &
                "@OrderNo, @OrderNote, @OrderInstructions, @OrderSource, @OrderCreatedSource, @OrderInactive, @OrderAccountID)"
            ' Runs on the caller's connection and transaction, so a rollback by the caller also
            ' removes this header row and the account ID update below.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                ' Here the employee comes from the intEmployeeID argument, not from soOrder.
                ' ProductLocationID is set only on insert, because UpdateOrder's statement never
                ' touches that column.
                AddOrderParameters(cmd, soOrder, intEmployeeID)
                cmd.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = intLocationID
                ' Parameters are matched by name, so adding @ProductLocationID after the shared
                ' ones does not affect the column order in the statement.
                cmd.ExecuteNonQuery()
            End Using

            ' @@IDENTITY is scoped to the session, so it must run on the same connection.
            Using cmd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmd.CommandTimeout = 15
                ' SELECT @@Identity returns a numeric value, which CInt narrows to the Integer
                ' OrderID. The transaction must be passed here too, because SqlClient rejects a
                ' command without it while a transaction is open on the connection.
                intOrderID = CInt(cmd.ExecuteScalar)
            End Using

            ' Both Nothing and an empty InvoiceNumber take this branch. Example: with
            ' strInvoicePrefix "INV" and a new OrderID of 1234, OrderAccountID becomes "INV1234".
            ' A Nothing prefix concatenates as empty, giving "1234".
            If String.IsNullOrEmpty(soOrder.InvoiceNumber) Then
                Using cmd As New SqlCommand("UPDATE [Orders] SET [OrderAccountID] = @OrderAccountID WHERE [OrderID] = @OrderID", scConnection, stTransaction)
                    cmd.CommandTimeout = 15
                    ' The & operator turns the Integer ID into text, so the value sent is a plain
                    ' string of prefix followed by digits.
                    cmd.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = strInvoicePrefix & intOrderID
                    cmd.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    cmd.ExecuteNonQuery()
                End Using
            End If

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not wrapped into the
            ' ApplicationException below.
            Throw
        Catch exAny As Exception
            ' Every other failure, including a failed cast of the identity, is wrapped with the
            ' method and table names and keeps the original exception as InnerException.
            Throw New ApplicationException("Database.InsertOrder: Error inserting record to table ""Orders"": " & exAny.Message, exAny)
        End Try
        Return intOrderID
    End Function

    ''' <summary>
    ''' Rewrites the header of order soOrder.OrderID. A missing InvoiceNumber keeps the stored
    ''' OrderAccountID.
    ''' </summary>
    Friend Shared Sub UpdateOrder(scConnection As SqlConnection, stTransaction As SqlTransaction, soOrder As RALBETOOrder)
        Try
            ' COALESCE keeps the stored OrderAccountID only when InvoiceNumber is Nothing, which
            ' ToDb sends as NULL. An empty string is not NULL and overwrites the column with an
            ' empty value. ProductLocationID is absent from the SET list, so the location chosen
            ' at insert stays.
            Dim strSQL As String = "UPDATE [Orders] SET [EmployeeID] = @EmployeeID, [CompanyID] = @CompanyID, [SalesRepID] = @SalesRepID, " &
                "[OrderedDate] = @OrderedDate, [OrderCheckoutDate] = @OrderCheckoutDate, [OrderNo] = @OrderNo, [OrderNote] = @OrderNote, " &
                "[OrderInstructions] = @OrderInstructions, [OrderSource] = @OrderSource, [OrderCreatedSource] = @OrderCreatedSource, " &
                "[OrderInactive] = @OrderInactive, [OrderAccountID] = COALESCE(@OrderAccountID, [OrderAccountID]) WHERE [OrderID] = @OrderID"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                ' EmployeeID is taken from the order itself here, whereas InsertOrder takes it
                ' from its caller.
                AddOrderParameters(cmd, soOrder, soOrder.EmployeeID)
                cmd.Parameters.Add("@OrderID", SqlDbType.Int).Value = soOrder.OrderID
                ' An OrderID that matches no row changes nothing and raises no error, because the
                ' affected-row count is not checked.
                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("Database.UpdateOrder: Error updating record in table ""Orders"": " & exAny.Message, exAny)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the single OrdersDelivery row for intOrderID. The key comes from the argument rather
    ''' than the delivery object, so the caller supplies it, for example the value InsertOrder
    ''' returned.
    ''' </summary>
    Friend Shared Sub InsertOrderDelivery(scConnection As SqlConnection, stTransaction As SqlTransaction, sodDelivery As RALBETOOrderDelivery, intOrderID As Integer)
        Try
            Dim strSQL As String = "INSERT INTO [OrdersDelivery] ([OrderID], [OnlineOrderID], [Email], [CompanyName], [FirstName], [LastName], " &
                "[Address1], [Address2], [City], [State], [Country], [Postcode], [Phone], [AllowMarketing], [Completed], [Paid], " &
                "[PaymentReference], [PaymentAmount]) VALUES (@OrderID, @OnlineOrderID, @Email, @CompanyName, @FirstName, @LastName, " &
                "@Address1, @Address2, @City, @State, @Country, @Postcode, @Phone, @AllowMarketing, @Completed, @Paid, " &
                "@PaymentReference, @PaymentAmount)"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                ' AddDeliveryParameters supplies @OrderID as the inserted key here and as the
                ' WHERE key in UpdateOrderDelivery.
                AddDeliveryParameters(cmd, sodDelivery, intOrderID)
                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("Database.InsertOrderDelivery: Error inserting record to table ""OrdersDelivery"": " & exAny.Message, exAny)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites every delivery column of the row for intOrderID, and strings that are Nothing
    ''' become NULL. When no row exists nothing is written and no error is raised; LoadOrderDelivery
    ''' returning Nothing shows that case beforehand.
    ''' </summary>
    Friend Shared Sub UpdateOrderDelivery(scConnection As SqlConnection, stTransaction As SqlTransaction, sodDelivery As RALBETOOrderDelivery, intOrderID As Integer)
        Try
            Dim strSQL As String = "UPDATE [OrdersDelivery] SET [OnlineOrderID] = @OnlineOrderID, [Email] = @Email, [CompanyName] = @CompanyName, " &
                "[FirstName] = @FirstName, [LastName] = @LastName, [Address1] = @Address1, [Address2] = @Address2, [City] = @City, " &
                "[State] = @State, [Country] = @Country, [Postcode] = @Postcode, [Phone] = @Phone, [AllowMarketing] = @AllowMarketing, " &
                "[Completed] = @Completed, [Paid] = @Paid, [PaymentReference] = @PaymentReference, [PaymentAmount] = @PaymentAmount " &
                "WHERE [OrderID] = @OrderID"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                AddDeliveryParameters(cmd, sodDelivery, intOrderID)
                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("Database.UpdateOrderDelivery: Error updating record in table ""OrdersDelivery"": " & exAny.Message, exAny)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the delivery details stored for the order, or Nothing when it has none.
    ''' </summary>
    Friend Shared Function LoadOrderDelivery(scConnection As SqlConnection, stTransaction As SqlTransaction, intOrderID As Integer) As RALBETOOrderDelivery
        ' Stays Nothing when the query returns no row, which is what the caller receives for an
        ' order without delivery details.
        Dim sodDelivery As RALBETOOrderDelivery = Nothing
        Try
            Dim strSQL As String = "SELECT [OnlineOrderID], [Email], [CompanyName], [FirstName], [LastName], [Address1], [Address2], [City], " &
                "[State], [Country], [Postcode], [Phone], [AllowMarketing], [Completed], [Paid], [PaymentReference], [PaymentAmount] " &
                "FROM [OrdersDelivery] WHERE [OrderID] = @OrderID"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                Using drdDelivery As SqlDataReader = cmd.ExecuteReader()
                    ' Only the first row is read; any further row with the same OrderID is
                    ' ignored.
                    If drdDelivery.Read() Then
                        ' String columns go through ToStr, so NULL becomes Nothing. The integer,
                        ' bit and money columns are cast directly, so a NULL in any of them fails
                        ' the cast and surfaces as the ApplicationException below.
                        sodDelivery = New RALBETOOrderDelivery With {
                            .OnlineOrderID = CInt(drdDelivery("OnlineOrderID")),
                            .Email = ToStr(drdDelivery("Email")),
                            .CompanyName = ToStr(drdDelivery("CompanyName")),
                            .FirstName = ToStr(drdDelivery("FirstName")),
                            .LastName = ToStr(drdDelivery("LastName")),
                            .Address1 = ToStr(drdDelivery("Address1")),
                            .Address2 = ToStr(drdDelivery("Address2")),
                            .City = ToStr(drdDelivery("City")),
                            .State = ToStr(drdDelivery("State")),
                            .Country = ToStr(drdDelivery("Country")),
                            .Postcode = ToStr(drdDelivery("Postcode")),
                            .Phone = ToStr(drdDelivery("Phone")),
                            .AllowMarketing = CBool(drdDelivery("AllowMarketing")),
                            .Completed = CBool(drdDelivery("Completed")),
                            .Paid = CBool(drdDelivery("Paid")),
                            .PaymentReference = ToStr(drdDelivery("PaymentReference")),
                            .PaymentAmount = CDec(drdDelivery("PaymentAmount"))}
                    End If
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("Database.LoadOrderDelivery: Error retrieving data from table ""OrdersDelivery"": " & exAny.Message, exAny)
        End Try
        Return sodDelivery
    End Function

    ''' <summary>
    ''' Adds one order line. strItemType is the unit as stored (after any unit-of-measure
    ''' mapping); the weight-based flag and the cost come from the RALBETO product.
    ''' </summary>
    Friend Shared Sub InsertOrderItem(scConnection As SqlConnection, stTransaction As SqlTransaction, soItem As RALBETOOrderItem, intOrderID As Integer, strItemType As String, blnWeightBased As Boolean, decCost As Decimal)
        ' A unit or note that is Nothing is stored as an empty string, not NULL. The remaining
        ' arguments are fixed defaults, and the line is written inside the caller's transaction
        ' like the header.
        clsRalbetoDbOrdersDetails.Insert(scConnection, stTransaction, intOrderID, soItem.ProductID, If(strItemType, String.Empty), soItem.Price, soItem.Qty,
                                         Nothing, Nothing, False, String.Empty, blnWeightBased, False, If(soItem.ItemNotes, String.Empty), Nothing,
                                         Nothing, decCost, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing,
                                         Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Rewrites the unit, quantity, price and note of the order's line for soItem.ProductID.
    ''' A price within half a cent of zero is unset, as for Import: the stored unit price stays.
    ''' </summary>
    Friend Shared Sub UpdateOrderItem(scConnection As SqlConnection, stTransaction As SqlTransaction, soItem As RALBETOOrderItem, intOrderID As Integer)
        ' Unit, quantity and note are always sent, so an item with no unit or note clears the
        ' stored value to an empty string.
        Dim lstParams As New List(Of SqlParameter) From {
            clsRalbetoDbOrdersDetails.ParamOrderItemType(If(soItem.ItemType, String.Empty)),
            clsRalbetoDbOrdersDetails.ParamItemQuantity(soItem.Qty),
            clsRalbetoDbOrdersDetails.ParamOrderItemNote(If(soItem.ItemNotes, String.Empty))}
        ' Example: a Price of 0.004 or -0.004 adds no price parameter, so the stored unit price
        ' stays. A Price of 0.005 or -0.01 is written. The test uses the absolute value converted
        ' to Double.
        If Convert.ToDouble(Math.Abs(soItem.Price)) >= 0.005 Then
            lstParams.Add(clsRalbetoDbOrdersDetails.ParamItemUnitPrice(soItem.Price))
        End If
        ' The line is found by OrderID and ProductID, and it receives only the parameters
        ' collected above.
        clsRalbetoDbOrdersDetails.Update(scConnection, stTransaction, intOrderID, soItem.ProductID, lstParams.ToArray())
    End Sub

    Friend Shared Sub DeleteOrderItem(scConnection As SqlConnection, stTransaction As SqlTransaction, soItem As RALBETOOrderItem, intOrderID As Integer)
        ' Deletes by OrderID and ProductID alone; the item's other fields play no part.
        clsRalbetoDbOrdersDetails.Delete(scConnection, stTransaction, intOrderID, soItem.ProductID)
    End Sub

    ' The header values InsertOrder and UpdateOrder share. Active is stored inverted as
    ' OrderInactive; InvoiceNumber is stored as OrderAccountID.
    Private Shared Sub AddOrderParameters(cmd As SqlCommand, soOrder As RALBETOOrder, intEmployeeID As Integer)
        ' Comes from the caller so that InsertOrder and UpdateOrder can each choose where the
        ' employee is taken from.
        cmd.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
        cmd.Parameters.Add("@CompanyID", SqlDbType.Int).Value = soOrder.CustomerID
        ' A SalesRepID without a value is stored as NULL. CObj boxes the Integer so both branches
        ' of If share the Object type.
        cmd.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = If(soOrder.SalesRepID.HasValue, CObj(soOrder.SalesRepID.Value), DBNull.Value)
        ' DateTime2 parameters accept the whole range of Date, including the default 1 January of
        ' year 1 that an unset Date holds.
        cmd.Parameters.Add("@OrderedDate", SqlDbType.DateTime2).Value = soOrder.OrderDate
        cmd.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime2).Value = soOrder.DespatchDate
        cmd.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = ToDb(soOrder.OrderNumber)
        cmd.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = ToDb(soOrder.OrderNote)
        cmd.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = ToDb(soOrder.DeliveryInstructions)
        cmd.Parameters.Add("@OrderSource", SqlDbType.VarChar).Value = ToDb(soOrder.OrderSource)
        cmd.Parameters.Add("@OrderCreatedSource", SqlDbType.VarChar).Value = ToDb(soOrder.OrderCreationSource)
        ' Example: Active = True stores OrderInactive = 0, and Active = False stores 1.
        cmd.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = Not soOrder.Active
        ' Nothing goes in as NULL. That lets UpdateOrder's COALESCE keep the stored value and lets
        ' InsertOrder's follow-up UPDATE fill it.
        cmd.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = ToDb(soOrder.InvoiceNumber)
    End Sub

    Private Shared Sub AddDeliveryParameters(cmd As SqlCommand, sodDelivery As RALBETOOrderDelivery, intOrderID As Integer)
        cmd.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
        ' OnlineOrderID, the three flags and PaymentAmount are value types and are never sent as
        ' NULL; only the strings go through ToDb.
        cmd.Parameters.Add("@OnlineOrderID", SqlDbType.Int).Value = sodDelivery.OnlineOrderID
        cmd.Parameters.Add("@Email", SqlDbType.VarChar).Value = ToDb(sodDelivery.Email)
        cmd.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = ToDb(sodDelivery.CompanyName)
        cmd.Parameters.Add("@FirstName", SqlDbType.VarChar).Value = ToDb(sodDelivery.FirstName)
        cmd.Parameters.Add("@LastName", SqlDbType.VarChar).Value = ToDb(sodDelivery.LastName)
        cmd.Parameters.Add("@Address1", SqlDbType.VarChar).Value = ToDb(sodDelivery.Address1)
        cmd.Parameters.Add("@Address2", SqlDbType.VarChar).Value = ToDb(sodDelivery.Address2)
        cmd.Parameters.Add("@City", SqlDbType.VarChar).Value = ToDb(sodDelivery.City)
        cmd.Parameters.Add("@State", SqlDbType.VarChar).Value = ToDb(sodDelivery.State)
        cmd.Parameters.Add("@Country", SqlDbType.VarChar).Value = ToDb(sodDelivery.Country)
        cmd.Parameters.Add("@Postcode", SqlDbType.VarChar).Value = ToDb(sodDelivery.Postcode)
        cmd.Parameters.Add("@Phone", SqlDbType.VarChar).Value = ToDb(sodDelivery.Phone)
        cmd.Parameters.Add("@AllowMarketing", SqlDbType.Bit).Value = sodDelivery.AllowMarketing
        cmd.Parameters.Add("@Completed", SqlDbType.Bit).Value = sodDelivery.Completed
        cmd.Parameters.Add("@Paid", SqlDbType.Bit).Value = sodDelivery.Paid
        cmd.Parameters.Add("@PaymentReference", SqlDbType.VarChar).Value = ToDb(sodDelivery.PaymentReference)
        ' Sent as Money and read back with CDec in LoadOrderDelivery.
        cmd.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value = sodDelivery.PaymentAmount
    End Sub

    ' Nothing is sent as SQL NULL, since a parameter whose Value is Nothing counts as missing.
    Private Shared Function ToDb(strValue As String) As Object
        ' An empty string passes through unchanged and is stored as empty, not as NULL.
        Return If(strValue Is Nothing, CObj(DBNull.Value), strValue)
    End Function

    ' SQL NULL reads back as Nothing.
    Private Shared Function ToStr(objValue As Object) As String
        ' Any other value is converted with CStr, so a non-text column comes back in its string
        ' form.
        Return If(TypeOf objValue Is DBNull, Nothing, CStr(objValue))
    End Function

End Class
