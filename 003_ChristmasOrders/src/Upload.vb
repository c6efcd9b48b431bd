' Pushes orders from this application into the RALBETO sales order system. ProcessUpload handles
' the batch returned by LoadFiltered, and ProcessSingleUpload handles one order by ID. Both open
' an IXRORIO and a RALBETO SQL connection, load the product table once, and pass each order to
' UploadOrder. UploadOrder maps the order to a RALBETOOrder and hands it to RALBETOImport.Import.
' An order is marked uploaded with the returned ID only after Import succeeds.
Imports Valtatia.Logging
Imports System.Data.SqlClient
Imports TorreRen

''' <summary>
''' Sends orders to the RALBETO sales order system. Only orders returned by LoadFiltered with
''' PaymentStatusEnum.Paid are sent in a batch.
''' </summary>
Public Class Upload
    ''' <summary>
    ''' Both entry points lock this one object, so only one upload run, batch or single, executes at
    ''' a time in this process.
    ''' </summary>
    Private Shared ms_objSyncRoot As New Object

    Public Shared Sub ProcessUpload()
        Dim lstHeaders As New List(Of OrderHeader)

        Try
            SyncLock ms_objSyncRoot
                Using scIxrorioConnection As New SqlConnection(My.Settings.ConnectionStringIXRORIO)
                    scIxrorioConnection.Open()

                    Using scRALBETOConnection As New SqlConnection(My.Settings.ConnectionStringRALBETO)
                        scRALBETOConnection.Open()

                        lstHeaders = OrderHeader.LoadFiltered(True, PaymentStatusEnum.Paid, False)

                        ' Products are read once per run and every order in the run is priced from
                        ' this one snapshot.
                        Dim dicProducts As Dictionary(Of Integer, Product) = Product.Load

                        For Each ohOrder As OrderHeader In lstHeaders
                            ' Each order has its own Try, so one failure is logged and the loop
                            ' carries on with the next order.
                            Try
                                Dim iSMSID As Integer = UploadOrder(scIxrorioConnection, scRALBETOConnection, ohOrder, dicProducts)

                                Log.LogInfo("Synced order to RALBETO. ID=" & ohOrder.ID.ToString & ", OrderID=" & iSMSID)
                                ' This is marked only after Import returns an ID. If marking
                                ' throws, the order is already in RALBETO but is logged as an upload
                                ' error.
                                ohOrder.MarkUploaded(iSMSID)

                            Catch ex As Exception
                                Log.LogError("Error uploading order to RALBETO. ID=" & ohOrder.ID.ToString, ex)
                            End Try
                        Next

                        scRALBETOConnection.Close()
                    End Using

                    scIxrorioConnection.Close()
                End Using
            End SyncLock

        Catch ex As Exception
            ' Reached only for failures outside the per-order handler, such as opening a
            ' connection or loading the orders or products; the error is logged as fatal and
            ' rethrown to the caller.
            Log.LogFatal("Fatal error uploading orders to RALBETO", ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads by ID without the filter the batch applies; unlike the batch, an upload error here is
    ''' logged and then rethrown to the caller.
    ''' </summary>
    Public Shared Sub ProcessSingleUpload(gID As Guid)
        Dim ohOrder As OrderHeader = OrderHeader.LoadByID(gID)

        If ohOrder IsNot Nothing Then
            SyncLock ms_objSyncRoot
                Using scIxrorioConnection As New SqlConnection(My.Settings.ConnectionStringIXRORIO)
                    scIxrorioConnection.Open()

                    Using scRALBETOConnection As New SqlConnection(My.Settings.ConnectionStringRALBETO)
                        scRALBETOConnection.Open()

                        Dim dicProducts As Dictionary(Of Integer, Product) = Product.Load

                        Try
                            Dim iSMSID As Integer = UploadOrder(scIxrorioConnection, scRALBETOConnection, ohOrder, dicProducts)

                            Log.LogInfo("Synced order to RALBETO. ID=" & ohOrder.ID.ToString & ", OrderID=" & iSMSID)
                            ohOrder.MarkUploaded(iSMSID)

                        Catch ex As Exception
                            Log.LogError("Error uploading order to RALBETO. ID=" & ohOrder.ID.ToString, ex)
                            Throw
                        End Try

                        scRALBETOConnection.Close()
                    End Using

                    scIxrorioConnection.Close()
                End Using
            End SyncLock

        Else
            ' A missing order throws before the lock is taken or any connection is opened.
            Throw New ApplicationException("Order ID not found.")
        End If
    End Sub

    ''' <summary>
    ''' Builds the RALBETO order and returns the ID from RALBETOImport.Import. A line whose product is not
    ''' in dicProducts throws before Import is called, so no partial order is sent.
    ''' </summary>
    Private Shared Function UploadOrder(scIxrorioConnection As SqlConnection, scRalbetoConnection As SqlConnection, ohOrder As OrderHeader, dicProducts As Dictionary(Of Integer, Product)) As Integer
        Dim ralbetoOrder As New TorreRen.Data.RALBETOOrder
        ralbetoOrder.Active = True
        ralbetoOrder.OrderCreationSource = "ChristmasOrdersKiosk"
        ralbetoOrder.OrderSource = "ChristmasOrders"
        ralbetoOrder.UseSpecifiedPrice = True
        ralbetoOrder.DeliveryInstructions = String.Empty
        ralbetoOrder.OrderDate = ohOrder.Entered
        ralbetoOrder.SalesRepID = Config.RALBETOSalesRepID
        ralbetoOrder.CustomerID = Config.RALBETOCustomerID
        ralbetoOrder.DespatchDate = ohOrder.DeliveryDate
        ralbetoOrder.OrderNumber = ohOrder.PONumber
        ' Builds one note line, for example "Doe, Jan - 0400000000 - Perth WA 6000"; the trailing
        ' " - " and Notes are added only when Notes is not empty.
        ralbetoOrder.OrderNote = ohOrder.LastName & ", " & ohOrder.FirstName & " - " & ohOrder.Phone & " - " & ohOrder.City & " " & ohOrder.State & " " & ohOrder.Postcode & If(String.IsNullOrEmpty(ohOrder.Notes), String.Empty, " - " & ohOrder.Notes)

        ralbetoOrder.DeliveryDetails = New TorreRen.Data.RALBETOOrderDelivery
        ralbetoOrder.DeliveryDetails.Email = ohOrder.Email
        ralbetoOrder.DeliveryDetails.CompanyName = ohOrder.CompanyName
        ralbetoOrder.DeliveryDetails.FirstName = ohOrder.FirstName
        ralbetoOrder.DeliveryDetails.LastName = ohOrder.LastName
        ralbetoOrder.DeliveryDetails.Address1 = ohOrder.Address1
        ralbetoOrder.DeliveryDetails.Address2 = ohOrder.Address2
        ralbetoOrder.DeliveryDetails.City = ohOrder.City
        ralbetoOrder.DeliveryDetails.State = ohOrder.State
        ' The country is fixed here rather than read from the order.
        ralbetoOrder.DeliveryDetails.Country = "Australia"
        ralbetoOrder.DeliveryDetails.Postcode = ohOrder.Postcode
        ralbetoOrder.DeliveryDetails.Phone = ohOrder.Phone
        ralbetoOrder.DeliveryDetails.AllowMarketing = True

        For Each olLine As OrderLine In ohOrder.Lines
            Dim ralbetoLine As New TorreRen.Data.RALBETOOrderItem
            If dicProducts.ContainsKey(olLine.ProductID) Then
                Dim pProduct As Product = dicProducts(olLine.ProductID)
                ralbetoLine.ProductCode = pProduct.Code
                ralbetoLine.ItemType = olLine.Unit
                ralbetoLine.Qty = olLine.Quantity
                ralbetoLine.ItemNotes = olLine.Notes
                ' The price comes from the loaded product table, not from the order line.
                ralbetoLine.Price = pProduct.Price
            Else
                Throw New Exception("ProductID " & olLine.ProductID & " not found")
            End If
            ralbetoOrder.OrderItems.Add(ralbetoLine)
        Next

        ' A non-zero deposit adds one extra line at quantity -1 and the deposit amount. For
        ' example, a 20.00 deposit gives a line value of -1 × 20.00 = -20.00, and its note marks
        ' it as not to be picked.
        If ohOrder.Deposit <> 0 Then
            Dim ralbetoLine As New TorreRen.Data.RALBETOOrderItem
            ralbetoLine.ProductCode = Config.RALBETODepositProductCode
            ralbetoLine.ItemType = Config.RALBETOItemTypeEach
            ralbetoLine.Qty = -1
            ralbetoLine.ItemNotes = "Deposit, do not pick"
            ralbetoLine.Price = ohOrder.Deposit
            ralbetoOrder.OrderItems.Add(ralbetoLine)
        End If

        ' The connections are passed as RALBETO then IXRORIO, the reverse of this method's
        ' parameter order; the returned integer is the ID that both callers log and pass to
        ' MarkUploaded.
        Return TorreRen.RALBETOImport.Import(scRalbetoConnection, scIxrorioConnection, ralbetoOrder)
    End Function
End Class
