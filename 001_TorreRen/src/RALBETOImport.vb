Imports TorreRen.Data
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Shared entry points for moving orders into RALBETO. The Remote methods post to a receiving
''' service over SOAP. The others write directly under an RALBETO and a IXRORIO transaction, either
''' opened here or supplied by the caller.
''' </summary>
Public Class RALBETOImport

    ''' <summary>
    ''' Result of an import or update: the order ID plus the items whose products could not be
    ''' resolved.
    ''' </summary>
    Public Class ImportResult

        Private _OrderID As Integer
        Public ReadOnly Property OrderID() As Integer
            Get
                Return _OrderID
            End Get
        End Property

        Private _FailedItems As List(Of RALBETOOrderItem)
        ''' <summary>
        ''' Every call in this class passes a list, empty when all items resolved. The list
        ''' holds the same item objects as the order.
        ''' </summary>
        Public ReadOnly Property FailedItems() As List(Of RALBETOOrderItem)
            Get
                Return _FailedItems
            End Get
        End Property

        Public Sub New(intOrderID As Integer, lstFailedItems As List(Of RALBETOOrderItem))
            _OrderID = intOrderID
            _FailedItems = lstFailedItems
        End Sub

    End Class

    ''' <summary>
    ''' Sends the order to a remote receiving service and returns the OrderID the service
    ''' assigned. Fields are copied one by one into the service's own contract types, so a new
    ''' field on RALBETOOrder or RALBETOOrderItem is not sent until it is added here. OrderID and
    ''' SalesRepID are not sent.
    ''' </summary>
    Public Shared Function ImportRemote(strUrl As String, strPassword As String, soOrder As RALBETOOrder) As Integer
        Try
            Dim soRemoteOrder As New Receiver_General.RALBETOOrder()
            soRemoteOrder.CustomerID = soOrder.CustomerID
            soRemoteOrder.DeliveryInstructions = soOrder.DeliveryInstructions
            soRemoteOrder.DespatchDate = soOrder.DespatchDate
            soRemoteOrder.EmployeeID = soOrder.EmployeeID
            soRemoteOrder.OrderDate = soOrder.OrderDate
            soRemoteOrder.OrderItems = New List(Of Receiver_General.RALBETOOrderItem)
            soRemoteOrder.OrderNote = soOrder.OrderNote
            soRemoteOrder.OrderNumber = soOrder.OrderNumber
            soRemoteOrder.OrderSource = soOrder.OrderSource
            soRemoteOrder.OrderCreationSource = soOrder.OrderCreationSource
            soRemoteOrder.UseSpecifiedPrice = soOrder.UseSpecifiedPrice
            soRemoteOrder.Active = soOrder.Active
            soRemoteOrder.InvoiceNumber = soOrder.InvoiceNumber

            ' Delivery details are sent only when present; otherwise the remote order has
            ' none.
            If soOrder.DeliveryDetails IsNot Nothing Then
                Dim sodDeliveryDetails As New Receiver_General.RALBETOOrderDelivery
                sodDeliveryDetails.OnlineOrderID = soOrder.DeliveryDetails.OnlineOrderID
                sodDeliveryDetails.Email = soOrder.DeliveryDetails.Email
                sodDeliveryDetails.CompanyName = soOrder.DeliveryDetails.CompanyName
                sodDeliveryDetails.FirstName = soOrder.DeliveryDetails.FirstName
                sodDeliveryDetails.LastName = soOrder.DeliveryDetails.LastName
                sodDeliveryDetails.Address1 = soOrder.DeliveryDetails.Address1
                sodDeliveryDetails.Address2 = soOrder.DeliveryDetails.Address2
                sodDeliveryDetails.City = soOrder.DeliveryDetails.City
                sodDeliveryDetails.State = soOrder.DeliveryDetails.State
                sodDeliveryDetails.Country = soOrder.DeliveryDetails.Country
                sodDeliveryDetails.Postcode = soOrder.DeliveryDetails.Postcode
                sodDeliveryDetails.Phone = soOrder.DeliveryDetails.Phone
                sodDeliveryDetails.AllowMarketing = soOrder.DeliveryDetails.AllowMarketing
                sodDeliveryDetails.Completed = soOrder.DeliveryDetails.Completed
                sodDeliveryDetails.Paid = soOrder.DeliveryDetails.Paid
                sodDeliveryDetails.PaymentReference = soOrder.DeliveryDetails.PaymentReference
                sodDeliveryDetails.PaymentAmount = soOrder.DeliveryDetails.PaymentAmount

                soRemoteOrder.DeliveryDetails = sodDeliveryDetails
            End If

            ' OrderItems must not be Nothing. A NullReferenceException here is caught below
            ' and rethrown as RALBETOImportException.
            For Each soItem As RALBETOOrderItem In soOrder.OrderItems
                Dim soriRemoteItem As New Receiver_General.RALBETOOrderItem()
                soriRemoteItem.ItemNotes = soItem.ItemNotes
                soriRemoteItem.ItemType = soItem.ItemType
                soriRemoteItem.Price = soItem.Price
                soriRemoteItem.ProductCode = soItem.ProductCode
                soriRemoteItem.ProductID = soItem.ProductID
                soriRemoteItem.Qty = soItem.Qty

                soRemoteOrder.OrderItems.Add(soriRemoteItem)
            Next

            ' A new client is built for each call from the given URL with default
            ' BasicHttpBinding settings, so no endpoint configuration is read.
            Dim srImportClient As New Receiver_General.ReceiveSoapClient(New System.ServiceModel.BasicHttpBinding(), New System.ServiceModel.EndpointAddress(strUrl))
            Dim ceChallenge As Receiver_General.Challenge
            Dim strAuth As String
            Dim urResult As Receiver_General.UploadResult

            srImportClient.Open()
            Try
                ceChallenge = srImportClient.GetChallenge()
                ' The nonce sent with Receive must come from the same GetChallenge call as the
                ' challenge text that was hashed.
                strAuth = GenerateAuth(ceChallenge.ChallengeMember, strPassword)
                urResult = srImportClient.Receive(ceChallenge.Nonce, strAuth, soRemoteOrder)
            Finally
                ' Close runs in Finally, so the channel is released when GetChallenge or
                ' Receive throws.
                srImportClient.Close()
            End Try

            If Not urResult.Successful Then
                Select Case urResult.ErrorType
                    Case Receiver_General.UploadErrorEnum.GeneralFailure
                        Throw New RALBETOImportException(urResult.ErrorMessage, soOrder)
                    Case Receiver_General.UploadErrorEnum.AuthenticationFailure
                        Throw New RALBETOImportException("Failed to authenticate client for remote upload.", soOrder)
                    Case Receiver_General.UploadErrorEnum.CustomerNotFound
                        Throw New RALBETOImportCustomerNotFoundException(soOrder)
                    Case Receiver_General.UploadErrorEnum.ProductNotFound
                        ' The service reports failed products either by code or, for items
                        ' sent without a code, as "ID:" plus the ProductID. For example, an
                        ' item with no code and ProductID 42 matches "ID:42". The Contains
                        ' check keeps an item from being listed twice.
                        Dim lstFailedItems As New List(Of RALBETOOrderItem)
                        For Each soItem As RALBETOOrderItem In soOrder.OrderItems
                            If Not String.IsNullOrEmpty(soItem.ProductCode) Then
                                If Not lstFailedItems.Contains(soItem) AndAlso urResult.FailedProducts.Contains(soItem.ProductCode) Then
                                    lstFailedItems.Add(soItem)
                                End If
                            Else
                                If Not lstFailedItems.Contains(soItem) AndAlso urResult.FailedProducts.Contains("ID:" & soItem.ProductID) Then
                                    lstFailedItems.Add(soItem)
                                End If
                            End If
                        Next
                        Throw New RALBETOImportProductsNotFoundException(soOrder, lstFailedItems)
                    Case Receiver_General.UploadErrorEnum.PayloadAlreadyProcessed
                        Throw New RALBETOImportException("Payload has already been processed.", soOrder)
                    Case Else
                        Throw New RALBETOImportException(urResult.ErrorMessage, soOrder)
                End Select
            End If

            Return urResult.OrderID
        Catch ex As RALBETOImportCustomerNotFoundException
            Throw
        Catch ex As RALBETOImportProductsNotFoundException
            Throw
        Catch ex As RALBETOImportException
            Throw
        Catch ex As Exception
            Throw New RALBETOImportException(ex.Message, soOrder)
        End Try
    End Function

    ''' <summary>
    ''' [Recommended] Imports an order with transaction being opened by the caller.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection</param>
    ''' <param name="soOrder">The order to be imported into RALBETO</param>
    ''' <returns>The ID of the imported order.</returns>
    Public Shared Function Import(scRalbetoConnection As SqlClient.SqlConnection, scIxrorioConnection As SqlClient.SqlConnection, soOrder As RALBETOOrder) As Integer
        ' The transactions are begun here on both connections, so both must be open with no
        ' transaction already running. The two commits are independent: IXRORIO is committed
        ' first, then RALBETO. There is no single transaction spanning both databases.
        Using stRALBETO = scRalbetoConnection.BeginTransaction()
            Using stIXRORIO = scIxrorioConnection.BeginTransaction()
                Try
                    Dim irImportResult As ImportResult = ImportInternal(scRALBETOConnection, stRALBETO, scIXRORIOConnection, stIXRORIO, soOrder, False, False)
                    stIXRORIO.Commit()
                    stRALBETO.Commit()
                    Return irImportResult.OrderID
                Catch
                    stIXRORIO.Rollback()
                    stRALBETO.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Imports an order with transaction being opened by the caller
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection</param>
    ''' <param name="soOrder">The order to be imported into RALBETO</param>
    ''' <returns>The result object containing the ID of the imported order and a list of non-existing products, if any.</returns>
    Public Shared Function ImportIgnoreMissing(scRalbetoConnection As SqlClient.SqlConnection, scIxrorioConnection As SqlClient.SqlConnection, soOrder As RALBETOOrder) As ImportResult
        ' Unresolved products do not stop the import. They are skipped and returned in
        ' FailedItems, and the order header is inserted even if no item resolved.
        Using stRALBETO = scRalbetoConnection.BeginTransaction()
            Using stIXRORIO = scIxrorioConnection.BeginTransaction()
                Try
                    Dim irImportResult As ImportResult = ImportInternal(scRALBETOConnection, stRALBETO, scIXRORIOConnection, stIXRORIO, soOrder, False, True)
                    stIXRORIO.Commit()
                    stRALBETO.Commit()
                    Return irImportResult
                Catch
                    stIXRORIO.Rollback()
                    stRALBETO.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Imports an order with transaction being opened by the caller, optionally ignoring non-existing products.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="soOrder">The order to be imported into RALBETO.</param>
    ''' <param name="blnIgnoreInactiveProducts">When True, ignores products that are inactive or were deleted from RALBETO</param>
    ''' <returns>The ID of the imported order.</returns>
    Public Shared Function Import(scRalbetoConnection As SqlClient.SqlConnection, scIxrorioConnection As SqlClient.SqlConnection, soOrder As RALBETOOrder, blnIgnoreInactiveProducts As Boolean) As Integer
        ' The flag is passed to RALBETOPricing.IgnoreInactiveProducts; missing products still
        ' throw.
        Using stRALBETO = scRalbetoConnection.BeginTransaction()
            Using stIXRORIO = scIxrorioConnection.BeginTransaction()
                Try
                    Dim irImportResult As ImportResult = ImportInternal(scRALBETOConnection, stRALBETO, scIXRORIOConnection, stIXRORIO, soOrder, blnIgnoreInactiveProducts, False)
                    stIXRORIO.Commit()
                    stRALBETO.Commit()
                    Return irImportResult.OrderID
                Catch
                    stIXRORIO.Rollback()
                    stRALBETO.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Imports an order with transaction being opened by the caller, optionally ignoring non-existing products.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="soOrder">The order to be imported into RALBETO.</param>
    ''' <param name="blnIgnoreInactiveProducts">When True, ignores products that are inactive or were deleted from RALBETO.</param>
    ''' <returns>The result object containing the ID of the imported order and a list of non-existing products, if any.</returns>
    Public Shared Function ImportIgnoreMissing(scRalbetoConnection As SqlClient.SqlConnection, scIxrorioConnection As SqlClient.SqlConnection, soOrder As RALBETOOrder, blnIgnoreInactiveProducts As Boolean) As ImportResult
        Using stRALBETO = scRalbetoConnection.BeginTransaction()
            Using stIXRORIO = scIxrorioConnection.BeginTransaction()
                Try
                    Dim irImportResult As ImportResult = ImportInternal(scRALBETOConnection, stRALBETO, scIXRORIOConnection, stIXRORIO, soOrder, blnIgnoreInactiveProducts, True)
                    stIXRORIO.Commit()
                    stRALBETO.Commit()
                    Return irImportResult
                Catch
                    stIXRORIO.Rollback()
                    stRALBETO.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Imports an order under the given transaction.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="stRalbetoTransaction">The RALBETO database transaction.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="stIxrorioTransaction">The IXRORIO database transaction.</param>
    ''' <param name="soOrder">The order to be imported into RALBETO.</param>
    ''' <returns>The ID of the imported order.</returns>
    Public Shared Function Import(scRalbetoConnection As SqlClient.SqlConnection, stRalbetoTransaction As SqlClient.SqlTransaction, scIxrorioConnection As SqlClient.SqlConnection, stIxrorioTransaction As SqlClient.SqlTransaction, soOrder As RALBETOOrder) As Integer
        ' Nothing is committed or rolled back here. The caller owns both transactions and must
        ' roll both back if this throws.
        Return ImportInternal(scRALBETOConnection, stRALBETOTransaction, scIXRORIOConnection, stIXRORIOTransaction, soOrder, False, False).OrderID
    End Function

    ''' <summary>
    ''' Imports an order under the given transaction.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="stRalbetoTransaction">The RALBETO database transaction.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="stIxrorioTransaction">The IXRORIO database transaction.</param>
    ''' <param name="soOrder">The order to be imported into RALBETO.</param>
    ''' <returns>The result object containing the ID of the imported order and a list of non-existing products, if any.</returns>
    Public Shared Function ImportIgnoreMissing(scRalbetoConnection As SqlClient.SqlConnection, stRalbetoTransaction As SqlClient.SqlTransaction, scIxrorioConnection As SqlClient.SqlConnection, stIxrorioTransaction As SqlClient.SqlTransaction, soOrder As RALBETOOrder) As ImportResult
        Return ImportInternal(scRALBETOConnection, stRALBETOTransaction, scIXRORIOConnection, stIXRORIOTransaction, soOrder, False, True)
    End Function

    ''' <summary>
    ''' Imports an order under the given transaction, optionally ignoring non-existing products.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="stRalbetoTransaction">The RALBETO database transaction.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="stIxrorioTransaction">The IXRORIO database transaction.</param>
    ''' <param name="soOrder">The order to be imported into RALBETO.</param>
    ''' <param name="blnIgnoreInactiveProducts">When True, ignores products that are inactive or were deleted from RALBETO.</param>
    ''' <returns>The ID of the imported order.</returns>
    Public Shared Function Import(scRalbetoConnection As SqlClient.SqlConnection, stRalbetoTransaction As SqlClient.SqlTransaction, scIxrorioConnection As SqlClient.SqlConnection, stIxrorioTransaction As SqlClient.SqlTransaction, soOrder As RALBETOOrder, blnIgnoreInactiveProducts As Boolean) As Integer
        Return ImportInternal(scRALBETOConnection, stRALBETOTransaction, scIXRORIOConnection, stIXRORIOTransaction, soOrder, blnIgnoreInactiveProducts, False).OrderID
    End Function

    ''' <summary>
    ''' Imports an order under the given transaction, optionally ignoring non-existing products.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="stRalbetoTransaction">The RALBETO database transaction.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="stIxrorioTransaction">The IXRORIO database transaction.</param>
    ''' <param name="soOrder">The order to be imported into RALBETO.</param>
    ''' <param name="blnIgnoreInactiveProducts">When True, ignores products that are inactive or were deleted from RALBETO</param>
    ''' <returns>The result object containing the ID of the imported order and a list of non-existing products, if any.</returns>
    Public Shared Function ImportIgnoreMissing(scRalbetoConnection As SqlClient.SqlConnection, stRalbetoTransaction As SqlClient.SqlTransaction, scIxrorioConnection As SqlClient.SqlConnection, stIxrorioTransaction As SqlClient.SqlTransaction, soOrder As RALBETOOrder, blnIgnoreInactiveProducts As Boolean) As ImportResult
        Return ImportInternal(scRALBETOConnection, stRALBETOTransaction, scIXRORIOConnection, stIXRORIOTransaction, soOrder, blnIgnoreInactiveProducts, True)
    End Function

    ''' <summary>
    ''' Updates an RALBETO order with given values with the transaction being opened by the caller
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection</param>
    ''' <param name="soOrder">The order to update</param>
    Public Shared Sub Update(scRalbetoConnection As SqlClient.SqlConnection, scIxrorioConnection As SqlClient.SqlConnection, soOrder As RALBETOOrder)
        ' Same transaction handling as Import, applied to UpdateInternal. soOrder.OrderID must
        ' already be set.
        Using stRALBETO = scRalbetoConnection.BeginTransaction()
            Using stIXRORIO = scIxrorioConnection.BeginTransaction()
                Try
                    UpdateInternal(scRALBETOConnection, stRALBETO, scIXRORIOConnection, stIXRORIO, soOrder, False, False)
                    stIXRORIO.Commit()
                    stRALBETO.Commit()
                Catch
                    stIXRORIO.Rollback()
                    stRALBETO.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Updates an RALBETO order with given values with the transaction being opened by the caller
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="soOrder">The order to update.</param>
    ''' <returns>The result object containing the ID of the imported order and a list of non-existing products, if any.</returns>
    Public Shared Function UpdateIgnoreMissing(scRalbetoConnection As SqlClient.SqlConnection, scIxrorioConnection As SqlClient.SqlConnection, soOrder As RALBETOOrder) As ImportResult
        ' Unresolved products are left out of the update and returned in FailedItems.
        Using stRALBETO = scRalbetoConnection.BeginTransaction()
            Using stIXRORIO = scIxrorioConnection.BeginTransaction()
                Try
                    Dim irImportResult As ImportResult = UpdateInternal(scRALBETOConnection, stRALBETO, scIXRORIOConnection, stIXRORIO, soOrder, False, True)
                    stIXRORIO.Commit()
                    stRALBETO.Commit()
                    Return irImportResult
                Catch
                    stIXRORIO.Rollback()
                    stRALBETO.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Updates an RALBETO order with given values with the transaction being opened by the caller.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="soOrder">The order to update.</param>
    ''' <param name="blnIgnoreInactiveProducts">When True, ignores products that are inactive or were deleted from RALBETO.</param>
    Public Shared Sub Update(scRalbetoConnection As SqlClient.SqlConnection, scIxrorioConnection As SqlClient.SqlConnection, soOrder As RALBETOOrder, blnIgnoreInactiveProducts As Boolean)
        Using stRALBETO = scRalbetoConnection.BeginTransaction()
            Using stIXRORIO = scIxrorioConnection.BeginTransaction()
                Try
                    UpdateInternal(scRALBETOConnection, stRALBETO, scIXRORIOConnection, stIXRORIO, soOrder, blnIgnoreInactiveProducts, False)
                    stIXRORIO.Commit()
                    stRALBETO.Commit()
                Catch
                    stIXRORIO.Rollback()
                    stRALBETO.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Updates an RALBETO order with given values with the transaction being opened by the caller.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="soOrder">The order to update.</param>
    ''' <param name="blnIgnoreInactiveProducts">When True, ignores products that are inactive or were deleted from RALBETO.</param>
    ''' <returns>The result object containing the ID of the imported order and a list of non-existing products, if any.</returns>
    Public Shared Function UpdateIgnoreMissing(scRalbetoConnection As SqlClient.SqlConnection, scIxrorioConnection As SqlClient.SqlConnection, soOrder As RALBETOOrder, blnIgnoreInactiveProducts As Boolean) As ImportResult
        Using stRALBETO = scRalbetoConnection.BeginTransaction()
            Using stIXRORIO = scIxrorioConnection.BeginTransaction()
                Try
                    Dim irImportResult As ImportResult = UpdateInternal(scRALBETOConnection, stRALBETO, scIXRORIOConnection, stIXRORIO, soOrder, blnIgnoreInactiveProducts, True)
                    stIXRORIO.Commit()
                    stRALBETO.Commit()
                    Return irImportResult
                Catch
                    stIXRORIO.Rollback()
                    stRALBETO.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Updates an RALBETO order with given values. 
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="stRalbetoTransaction">The RALBETO database transaction.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="stIxrorioTransaction">The IXRORIO database transaction.</param>
    ''' <param name="soOrder">The order to update.</param>
    Public Shared Sub Update(scRalbetoConnection As SqlClient.SqlConnection, stRalbetoTransaction As SqlClient.SqlTransaction, scIxrorioConnection As SqlClient.SqlConnection, stIxrorioTransaction As SqlClient.SqlTransaction, soOrder As RALBETOOrder)
        UpdateInternal(scRALBETOConnection, stRALBETOTransaction, scIXRORIOConnection, stIXRORIOTransaction, soOrder, False, False)
    End Sub

    ''' <summary>
    ''' Updates an RALBETO order with given values.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="stRalbetoTransaction">The RALBETO database transaction.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="stIxrorioTransaction">The IXRORIO database transaction.</param>
    ''' <param name="soOrder">The order to update.</param>
    ''' <returns>The result object containing the ID of the imported order and a list of non-existing products, if any.</returns>
    Public Shared Function UpdateIgnoreMissing(scRalbetoConnection As SqlClient.SqlConnection, stRalbetoTransaction As SqlClient.SqlTransaction, scIxrorioConnection As SqlClient.SqlConnection, stIxrorioTransaction As SqlClient.SqlTransaction, soOrder As RALBETOOrder) As ImportResult
        Return UpdateInternal(scRALBETOConnection, stRALBETOTransaction, scIXRORIOConnection, stIXRORIOTransaction, soOrder, False, True)
    End Function

    ''' <summary>
    ''' Updates an RALBETO order with given values.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="stRalbetoTransaction">The RALBETO database transaction.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="stIxrorioTransaction">The IXRORIO database transaction.</param>
    ''' <param name="soOrder">The order to update.</param>
    ''' <param name="blnIgnoreInactiveProducts">When True, ignores products that are inactive or were deleted from RALBETO.</param>
    Public Shared Sub Update(scRalbetoConnection As SqlClient.SqlConnection, stRalbetoTransaction As SqlClient.SqlTransaction, scIxrorioConnection As SqlClient.SqlConnection, stIxrorioTransaction As SqlClient.SqlTransaction, soOrder As RALBETOOrder, blnIgnoreInactiveProducts As Boolean)
        UpdateInternal(scRALBETOConnection, stRALBETOTransaction, scIXRORIOConnection, stIXRORIOTransaction, soOrder, blnIgnoreInactiveProducts, False)
    End Sub

    ''' <summary>
    ''' Updates an RALBETO order with given values.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="stRalbetoTransaction">The RALBETO database transaction.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="stIxrorioTransaction">The IXRORIO database transaction.</param>
    ''' <param name="soOrder">The order to update.</param>
    ''' <param name="blnIgnoreInactiveProducts">When True, ignores products that are inactive or were deleted from RALBETO.</param>
    ''' <returns>The result object containing the ID of the imported order and a list of non-existing products, if any.</returns>
    Public Shared Function UpdateIgnoreMissing(scRalbetoConnection As SqlClient.SqlConnection, stRalbetoTransaction As SqlClient.SqlTransaction, scIxrorioConnection As SqlClient.SqlConnection, stIxrorioTransaction As SqlClient.SqlTransaction, soOrder As RALBETOOrder, blnIgnoreInactiveProducts As Boolean) As ImportResult
        Return UpdateInternal(scRALBETOConnection, stRALBETOTransaction, scIXRORIOConnection, stIXRORIOTransaction, soOrder, blnIgnoreInactiveProducts, True)
    End Function

    ''' <summary>
    ''' Works like ImportRemote, but also sends each item's line number and the three request
    ''' values. A payload the service has already seen comes back as PayloadAlreadyProcessed and
    ''' is thrown as RALBETOImportException.
    ''' </summary>
    Public Shared Function ImportSpotlessRemote(strUrl As String, strPassword As String, soOrder As RALBETOOrder, strRequestPayloadID As String, strSpotlessBranchID As String, strMincomAxis As String) As Integer
        Try
            Dim soRemoteOrder As New Receiver_Spotless.RALBETOOrder()
            soRemoteOrder.CustomerID = soOrder.CustomerID
            soRemoteOrder.DeliveryInstructions = soOrder.DeliveryInstructions
            soRemoteOrder.DespatchDate = soOrder.DespatchDate
            soRemoteOrder.EmployeeID = soOrder.EmployeeID
            soRemoteOrder.OrderDate = soOrder.OrderDate
            soRemoteOrder.OrderItems = New List(Of Receiver_Spotless.RALBETOOrderItem)
            soRemoteOrder.OrderNote = soOrder.OrderNote
            soRemoteOrder.OrderNumber = soOrder.OrderNumber
            soRemoteOrder.OrderSource = soOrder.OrderSource
            soRemoteOrder.OrderCreationSource = soOrder.OrderCreationSource
            soRemoteOrder.UseSpecifiedPrice = soOrder.UseSpecifiedPrice
            soRemoteOrder.Active = soOrder.Active
            soRemoteOrder.InvoiceNumber = soOrder.InvoiceNumber

            If soOrder.DeliveryDetails IsNot Nothing Then
                Dim sodDeliveryDetails As New Receiver_Spotless.RALBETOOrderDelivery
                sodDeliveryDetails.OnlineOrderID = soOrder.DeliveryDetails.OnlineOrderID
                sodDeliveryDetails.Email = soOrder.DeliveryDetails.Email
                sodDeliveryDetails.CompanyName = soOrder.DeliveryDetails.CompanyName
                sodDeliveryDetails.FirstName = soOrder.DeliveryDetails.FirstName
                sodDeliveryDetails.LastName = soOrder.DeliveryDetails.LastName
                sodDeliveryDetails.Address1 = soOrder.DeliveryDetails.Address1
                sodDeliveryDetails.Address2 = soOrder.DeliveryDetails.Address2
                sodDeliveryDetails.City = soOrder.DeliveryDetails.City
                sodDeliveryDetails.State = soOrder.DeliveryDetails.State
                sodDeliveryDetails.Country = soOrder.DeliveryDetails.Country
                sodDeliveryDetails.Postcode = soOrder.DeliveryDetails.Postcode
                sodDeliveryDetails.Phone = soOrder.DeliveryDetails.Phone
                sodDeliveryDetails.AllowMarketing = soOrder.DeliveryDetails.AllowMarketing
                sodDeliveryDetails.Completed = soOrder.DeliveryDetails.Completed
                sodDeliveryDetails.Paid = soOrder.DeliveryDetails.Paid
                sodDeliveryDetails.PaymentReference = soOrder.DeliveryDetails.PaymentReference
                sodDeliveryDetails.PaymentAmount = soOrder.DeliveryDetails.PaymentAmount

                soRemoteOrder.DeliveryDetails = sodDeliveryDetails
            End If

            For Each soItem As RALBETOOrderItem In soOrder.OrderItems
                Dim soriRemoteItem As New Receiver_Spotless.RALBETOOrderItem()
                soriRemoteItem.ItemNotes = soItem.ItemNotes
                soriRemoteItem.ItemType = soItem.ItemType
                soriRemoteItem.Price = soItem.Price
                soriRemoteItem.ProductCode = soItem.ProductCode
                soriRemoteItem.ProductID = soItem.ProductID
                soriRemoteItem.Qty = soItem.Qty
                soriRemoteItem.SpotlessLineNum = soItem.SpotlessLineNum

                soRemoteOrder.OrderItems.Add(soriRemoteItem)
            Next

            Dim srsImportClient As New Receiver_Spotless.SpotlessReceiveSoapClient(New System.ServiceModel.BasicHttpBinding(), New System.ServiceModel.EndpointAddress(strUrl))
            Dim clsChallenge As Receiver_Spotless.Challenge
            Dim strAuth As String
            Dim objResult As Receiver_Spotless.UploadResult

            srsImportClient.Open()
            Try
                clsChallenge = srsImportClient.GetChallenge()
                strAuth = GenerateAuth(clsChallenge.ChallengeMember, strPassword)
                objResult = srsImportClient.Receive(clsChallenge.Nonce, strAuth, soRemoteOrder, strRequestPayloadID, strSpotlessBranchID, strMincomAxis)
            Finally
                srsImportClient.Close()
            End Try

            If Not objResult.Successful Then
                Select Case objResult.ErrorType
                    Case Receiver_Spotless.UploadErrorEnum.GeneralFailure
                        Throw New RALBETOImportException(objResult.ErrorMessage, soOrder)
                    Case Receiver_Spotless.UploadErrorEnum.AuthenticationFailure
                        Throw New RALBETOImportException("Failed to authenticate client for remote upload.", soOrder)
                    Case Receiver_Spotless.UploadErrorEnum.CustomerNotFound
                        Throw New RALBETOImportCustomerNotFoundException(soOrder)
                    Case Receiver_Spotless.UploadErrorEnum.ProductNotFound
                        Dim lstFailedItems As New List(Of RALBETOOrderItem)
                        For Each soItem As RALBETOOrderItem In soOrder.OrderItems
                            If Not String.IsNullOrEmpty(soItem.ProductCode) Then
                                If Not lstFailedItems.Contains(soItem) AndAlso objResult.FailedProducts.Contains(soItem.ProductCode) Then
                                    lstFailedItems.Add(soItem)
                                End If
                            Else
                                If Not lstFailedItems.Contains(soItem) AndAlso objResult.FailedProducts.Contains("ID:" & soItem.ProductID) Then
                                    lstFailedItems.Add(soItem)
                                End If
                            End If
                        Next
                        Throw New RALBETOImportProductsNotFoundException(soOrder, lstFailedItems)
                    Case Receiver_Spotless.UploadErrorEnum.PayloadAlreadyProcessed
                        Throw New RALBETOImportException("Payload has already been processed.", soOrder)
                    Case Else
                        Throw New RALBETOImportException(objResult.ErrorMessage, soOrder)
                End Select
            End If

            Return objResult.OrderID
        Catch ex As RALBETOImportCustomerNotFoundException
            Throw
        Catch ex As RALBETOImportProductsNotFoundException
            Throw
        Catch ex As RALBETOImportException
            Throw
        Catch ex As Exception
            Throw New RALBETOImportException(ex.Message, soOrder)
        End Try
    End Function

    ''' <summary>
    ''' [Recommended] Imports a Spotless order with transaction being opened by the caller.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="soOrder">The order to be imported into RALBETO.</param>
    ''' <param name="strRequestPayloadID">The PayloadID of the Spotless request.</param>
    ''' <param name="strSpotlessBranchID">The SpotlessBranchID of the Spotless request</param>
    ''' <param name="strMincomAxis">The Mincom Axis of the Spotless request.</param>
    Public Shared Function ImportSpotless(scRalbetoConnection As SqlClient.SqlConnection, scIxrorioConnection As SqlClient.SqlConnection, soOrder As RALBETOOrder, strRequestPayloadID As String, strSpotlessBranchID As String, strMincomAxis As String) As Integer
        ' Delegates to the transaction overload, so the duplicate check, the order and the
        ' processed-order records commit or roll back together.
        Using stRALBETO = scRalbetoConnection.BeginTransaction()
            Using stIXRORIO = scIxrorioConnection.BeginTransaction()
                Try
                    Dim intImportedID As Integer = ImportSpotless(scRALBETOConnection, stRALBETO, scIXRORIOConnection, stIXRORIO, soOrder, strRequestPayloadID, strSpotlessBranchID, strMincomAxis)
                    stIXRORIO.Commit()
                    stRALBETO.Commit()
                    Return intImportedID
                Catch
                    stIXRORIO.Rollback()
                    stRALBETO.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Imports a Spotless order with transaction being opened by the caller.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection.</param>
    ''' <param name="soOrder">The order to be imported into RALBETO.</param>
    ''' <param name="strRequestPayloadID">The PayloadID of the Spotless request.</param>
    ''' <param name="strSpotlessBranchID">The SpotlessBranchID of the Spotless request</param>
    ''' <param name="strMincomAxis">The Mincom Axis of the Spotless request.</param>
    ''' <param name="blnIgnoreInactiveProducts">When True, ignores products that are inactive or were deleted from RALBETO.</param>
    Public Shared Function ImportSpotless(scRalbetoConnection As SqlClient.SqlConnection, scIxrorioConnection As SqlClient.SqlConnection, soOrder As RALBETOOrder, strRequestPayloadID As String, strSpotlessBranchID As String, strMincomAxis As String, blnIgnoreInactiveProducts As Boolean) As Integer
        Using stRALBETO = scRalbetoConnection.BeginTransaction()
            Using stIXRORIO = scIxrorioConnection.BeginTransaction()
                Try
                    Dim intImportedID As Integer = ImportSpotless(scRALBETOConnection, stRALBETO, scIXRORIOConnection, stIXRORIO, soOrder, strRequestPayloadID, strSpotlessBranchID, strMincomAxis, blnIgnoreInactiveProducts)
                    stIXRORIO.Commit()
                    stRALBETO.Commit()
                    Return intImportedID
                Catch
                    stIXRORIO.Rollback()
                    stRALBETO.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Imports a Spotless order under a given transaction.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection</param>
    ''' <param name="stRalbetoTransaction">The RALBETO database transaction</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection</param>
    ''' <param name="stIxrorioTransaction">The IXRORIO database transaction</param>
    ''' <param name="soOrder">The order to be imported into RALBETO</param>
    ''' <param name="strRequestPayloadID">The PayloadID of the Spotless request</param>
    ''' <param name="strSpotlessBranchID">The SpotlessBranchID of the Spotless request</param>
    ''' <param name="strMincomAxis">The Mincom Axis of the Spotless request</param>
    ''' <returns>The ID of the imported order</returns>
    Public Shared Function ImportSpotless(scRalbetoConnection As SqlClient.SqlConnection, stRalbetoTransaction As SqlClient.SqlTransaction, scIxrorioConnection As SqlClient.SqlConnection, stIxrorioTransaction As SqlClient.SqlTransaction, soOrder As RALBETOOrder, strRequestPayloadID As String, strSpotlessBranchID As String, strMincomAxis As String) As Integer
        Dim dicSpotlessUOM As New Dictionary(Of String, String)

        ' The duplicate-payload check runs inside the caller's RALBETO transaction, before
        ' anything is written. A payload ID already recorded throws and leaves both databases
        ' untouched by this call.
        Dim drRow As DataRow = clsRalbetoDbSpotlessProcessedOrders.GetDataRow(scRALBETOConnection, stRALBETOTransaction, clsRalbetoDbSpotlessProcessedOrders.ParamPayloadID(strRequestPayloadID))
        If drRow IsNot Nothing Then
            Throw New RALBETOImportPayloadAlreadyProcessedException(soOrder)
        End If

        ' Builds the unit-of-measure map with both keys and values upper-cased. If two rows
        ' differ only in case, the later row overwrites the earlier one. For example,
        ' "ea"->"Each" followed by "EA"->"unit" leaves "EA"->"UNIT".
        Using dtUOM As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure = clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable(scRalbetoConnection, stRalbetoTransaction)
            For Each drUOM As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure In dtUOM.Rows
                If Not dicSpotlessUOM.ContainsKey(drUOM.SpotlessUom.ToUpper) Then
                    dicSpotlessUOM.Add(drUOM.SpotlessUom.ToUpper, drUOM.RalbetoUom.ToUpper)
                Else
                    dicSpotlessUOM.Item(drUOM.SpotlessUom.ToUpper) = drUOM.RalbetoUom.ToUpper
                End If
            Next
        End Using

        ' Missing products are never ignored here. Any unresolved item throws before the
        ' processed-order records below are written.
        Dim intImportedID As Integer = ImportInternal(scRALBETOConnection, stRALBETOTransaction, scIXRORIOConnection, stIXRORIOTransaction, soOrder, False, False, dicSpotlessUOM).OrderID

        ' This must run after ImportInternal, which supplies the new order ID and has written
        ' the resolved RALBETO ProductIDs back into each item. The rows record those resolved IDs,
        ' not the ones the request sent.
        For Each soItem As RALBETOOrderItem In soOrder.OrderItems
            clsRalbetoDbSpotlessProcessedOrdersItems.Insert(scRalbetoConnection, stRalbetoTransaction, intImportedID, soItem.ProductID, soItem.SpotlessLineNum)
        Next

        ' The payload record is written last, in the same transaction. If any earlier step
        ' fails, no record remains, so the same payload ID can be imported again.
        clsRalbetoDbSpotlessProcessedOrders.Insert(scRalbetoConnection, stRalbetoTransaction, strRequestPayloadID, intImportedID, soOrder.OrderNumber, strSpotlessBranchID, strMincomAxis)

        Return intImportedID
    End Function

    ''' <summary>
    ''' Imports a Spotless order under a given transaction.
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection</param>
    ''' <param name="stRalbetoTransaction">The RALBETO database transaction</param>
    ''' <param name="scIxrorioConnection">The IXRORIO database connection</param>
    ''' <param name="stIxrorioTransaction">The IXRORIO database transaction</param>
    ''' <param name="soOrder">The order to be imported into RALBETO</param>
    ''' <param name="strRequestPayloadID">The PayloadID of the Spotless request</param>
    ''' <param name="strSpotlessBranchID">The SpotlessBranchID of the Spotless request</param>
    ''' <param name="strMincomAxis">The Mincom Axis of the Spotless request</param>
    ''' <param name="blnIgnoreInactiveProducts">When True, ignores products that are inactive or were deleted from RALBETO.</param>
    ''' <returns>The ID of the imported order</returns>
    Public Shared Function ImportSpotless(scRalbetoConnection As SqlClient.SqlConnection, stRalbetoTransaction As SqlClient.SqlTransaction, scIxrorioConnection As SqlClient.SqlConnection, stIxrorioTransaction As SqlClient.SqlTransaction, soOrder As RALBETOOrder, strRequestPayloadID As String, strSpotlessBranchID As String, strMincomAxis As String, blnIgnoreInactiveProducts As Boolean) As Integer
        Dim dicSpotlessUOM As New Dictionary(Of String, String)

        Dim drRow As DataRow = clsRalbetoDbSpotlessProcessedOrders.GetDataRow(scRALBETOConnection, stRALBETOTransaction, clsRalbetoDbSpotlessProcessedOrders.ParamPayloadID(strRequestPayloadID))
        If drRow IsNot Nothing Then
            Throw New RALBETOImportPayloadAlreadyProcessedException(soOrder)
        End If

        Using dtUOM As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDtSpotlessUnitOfMeasure = clsRalbetoDbSpotlessUnitOfMeasure.GetDataTable(scRalbetoConnection, stRalbetoTransaction)
            For Each drUOM As clsRalbetoDbSpotlessUnitOfMeasure.clsRalbetoDrSpotlessUnitOfMeasure In dtUOM.Rows
                If Not dicSpotlessUOM.ContainsKey(drUOM.SpotlessUom.ToUpper) Then
                    dicSpotlessUOM.Add(drUOM.SpotlessUom.ToUpper, drUOM.RalbetoUom.ToUpper)
                Else
                    dicSpotlessUOM.Item(drUOM.SpotlessUom.ToUpper) = drUOM.RalbetoUom.ToUpper
                End If
            Next
        End Using

        Dim intImportedID As Integer = ImportInternal(scRALBETOConnection, stRALBETOTransaction, scIXRORIOConnection, stIXRORIOTransaction, soOrder, blnIgnoreInactiveProducts, False, dicSpotlessUOM).OrderID

        For Each soItem As RALBETOOrderItem In soOrder.OrderItems
            clsRalbetoDbSpotlessProcessedOrdersItems.Insert(scRalbetoConnection, stRalbetoTransaction, intImportedID, soItem.ProductID, soItem.SpotlessLineNum)
        Next

        clsRalbetoDbSpotlessProcessedOrders.Insert(scRalbetoConnection, stRalbetoTransaction, strRequestPayloadID, intImportedID, soOrder.OrderNumber, strSpotlessBranchID, strMincomAxis)

        Return intImportedID
    End Function

    ''' <summary>
    ''' Builds the response to a remote challenge. It is the SHA-256 of the UTF-8 bytes of the
    ''' challenge text followed by the password, written as upper-case hex. The receiving
    ''' service must compute the same value, so the concatenation order, the encoding and the
    ''' hex case must not change.
    ''' </summary>
    Private Shared Function GenerateAuth(strChallenge As String, strPassword As String) As String
        Dim sb As New StringBuilder
        Dim bChallengePasswordArray As Byte() = Encoding.UTF8.GetBytes(strChallenge & strPassword)

        Dim bHashArray As Byte()
        Using objHash As New SHA256Managed()
            bHashArray = objHash.ComputeHash(bChallengePasswordArray)
        End Using

        ' "X2" writes two upper-case hex digits per byte and keeps leading zeros, so 0x0A
        ' becomes "0A". The 32-byte SHA-256 hash always gives a 64-character string.
        For i As Integer = 0 To bHashArray.Length - 1
            sb.AppendFormat("{0:X2}", bHashArray(i))
        Next

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Searches for orders based on the given parameters 
    ''' </summary>
    ''' <param name="scRalbetoConnection">The RALBETO database connection.</param>
    ''' <param name="stRalbetoTransaction">The RALBETO database transaction.</param>
    ''' <param name="dtOrderedDate">If set, searches for orders with the given OrderDate.</param>
    ''' <param name="dtCheckoutDate">If set, searches for orders with the given DespatchDate.</param>
    ''' <param name="intCustomerID">If set, searches for orders with the given CustomerID.</param>
    ''' <param name="strOrderNotes">If set, searches for orders with the given OrderNote.</param>
    ''' <param name="strOrderSource">If set, searches for orders with the given OrderSource.</param>
    ''' <param name="strOrderCreationSource">If set, searches for orders with the given OrderCreationSource.</param>
    ''' <returns>A list of orders indicating the results of the search.</returns>
    Public Shared Function SearchOrders(scRalbetoConnection As SqlClient.SqlConnection, stRalbetoTransaction As SqlClient.SqlTransaction, Optional dtOrderedDate As Date? = Nothing, Optional dtCheckoutDate As Date? = Nothing, Optional intCustomerID As Integer? = Nothing, Optional strOrderNotes As String = Nothing, Optional strOrderSource As String = Nothing, Optional strOrderCreationSource As String = Nothing) As List(Of Data.RALBETOOrder)
        ' Each ID found is loaded in full with its own queries, including delivery details and
        ' items.
        Dim lstOrders As New List(Of Data.RALBETOOrder)

        Dim lstOrderIDs As List(Of Integer) = SearchOrdersInternal(scRALBETOConnection, stRALBETOTransaction, dtOrderedDate, dtCheckoutDate, intCustomerID, strOrderNotes, strOrderSource, strOrderCreationSource)
        For Each intOrderID As Integer In lstOrderIDs
            lstOrders.Add(LoadOrderInternal(scRalbetoConnection, stRalbetoTransaction, intOrderID))
        Next

        Return lstOrders
    End Function

    Private Shared Function SearchOrdersInternal(scRalbetoConnection As SqlClient.SqlConnection, stRalbetoTransaction As SqlClient.SqlTransaction, dtOrderedDate As Date?, dtCheckoutDate As Date?, intCustomerID As Integer?, strOrderNotes As String, strOrderSource As String, strOrderCreationSource As String) As List(Of Integer)
        Dim lstOrderIDs As New List(Of Integer)
        Dim lstCriteria As New List(Of String)
        Dim lstParameters As New List(Of SqlClient.SqlParameter)

        ' Matches the whole calendar day of the given value, from midnight up to but not
        ' including the next midnight. The time part of the argument is ignored. Passing the
        ' last day DateTime can hold makes AddDays(1) throw ArgumentOutOfRangeException.
        If dtOrderedDate.HasValue Then
            lstCriteria.Add("[OrderedDate] >= @OrderedDateFrom AND [OrderedDate] < @OrderedDateTo")
            lstParameters.Add(New SqlClient.SqlParameter("@OrderedDateFrom", SqlDbType.DateTime2) With {.Value = dtOrderedDate.Value.Date})
            lstParameters.Add(New SqlClient.SqlParameter("@OrderedDateTo", SqlDbType.DateTime2) With {.Value = dtOrderedDate.Value.Date.AddDays(1)})
        End If

        If dtCheckoutDate.HasValue Then
            lstCriteria.Add("[OrderCheckoutDate] >= @CheckoutDateFrom AND [OrderCheckoutDate] < @CheckoutDateTo")
            lstParameters.Add(New SqlClient.SqlParameter("@CheckoutDateFrom", SqlDbType.DateTime2) With {.Value = dtCheckoutDate.Value.Date})
            lstParameters.Add(New SqlClient.SqlParameter("@CheckoutDateTo", SqlDbType.DateTime2) With {.Value = dtCheckoutDate.Value.Date.AddDays(1)})
        End If

        If intCustomerID.HasValue Then
            ' The CustomerID argument filters the CompanyID column.
            lstCriteria.Add("[CompanyID] = @CompanyID")
            lstParameters.Add(New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int) With {.Value = intCustomerID.Value})
        End If

        ' The text filters are substring matches. A backslash is escaped first, so the escapes
        ' added for %, [, ] and _ are not doubled. For example, "50%" becomes "%50\%%".
        ' An empty string matches every non-NULL value, while Nothing adds no filter.
        If strOrderNotes IsNot Nothing Then
            lstCriteria.Add("[OrderNote] LIKE @OrderNotes ESCAPE '\'")
            lstParameters.Add(New SqlClient.SqlParameter("@OrderNotes", SqlDbType.NVarChar) With {.Value = "%" & strOrderNotes.Replace("\", "\\").Replace("%", "\%").Replace("[", "\[").Replace("]", "\]").Replace("_", "\_") & "%"})
        End If

        If strOrderSource IsNot Nothing Then
            lstCriteria.Add("[OrderSource] LIKE @OrderSource ESCAPE '\'")
            lstParameters.Add(New SqlClient.SqlParameter("@OrderSource", SqlDbType.NVarChar) With {.Value = "%" & strOrderSource.Replace("\", "\\").Replace("%", "\%").Replace("[", "\[").Replace("]", "\]").Replace("_", "\_") & "%"})
        End If

        If strOrderCreationSource IsNot Nothing Then
            lstCriteria.Add("[OrderCreatedSource] LIKE @OrderCreatedSource ESCAPE '\'")
            lstParameters.Add(New SqlClient.SqlParameter("@OrderCreatedSource", SqlDbType.NVarChar) With {.Value = "%" & strOrderCreationSource.Replace("\", "\\").Replace("%", "\%").Replace("[", "\[").Replace("]", "\]").Replace("_", "\_") & "%"})
        End If

        ' Only fixed criteria text is concatenated; every user value goes in as a parameter.
        ' With no criteria, every order is returned. There is no ORDER BY, so the result order
        ' is not defined.
        Dim strQuery As String = "SELECT [OrderID] FROM [Orders]"
        If lstCriteria.Count > 0 Then
            strQuery &= " WHERE (" & String.Join(") AND (", lstCriteria.ToArray) & ")"
        End If

        Using cmdSearchOrders As New SqlClient.SqlCommand(strQuery, scRalbetoConnection, stRalbetoTransaction)
            cmdSearchOrders.Parameters.AddRange(lstParameters.ToArray)
            Using drdOrders As SqlClient.SqlDataReader = cmdSearchOrders.ExecuteReader
                Try
                    While drdOrders.Read
                        lstOrderIDs.Add(CInt(drdOrders(0)))
                    End While
                Finally
                    drdOrders.Close()
                End Try
            End Using
        End Using

        Return lstOrderIDs
    End Function

    ''' <summary>
    ''' intOrderID must refer to an existing order; the row returned by GetDataRow is used
    ''' without a check.
    ''' </summary>
    Private Shared Function LoadOrderInternal(scRALBETOConnection As SqlClient.SqlConnection, stRALBETOTransaction As SqlClient.SqlTransaction, intOrderID As Integer) As Data.RALBETOOrder
        Dim soOrder As New Data.RALBETOOrder()

        Dim drOrder As clsRalbetoDbOrders.clsRalbetoDrOrders = clsRalbetoDbOrders.GetDataRow(scRALBETOConnection, stRALBETOTransaction, intOrderID)
        soOrder.OrderID = drOrder.OrderID
        soOrder.EmployeeID = drOrder.EmployeeID
        soOrder.CustomerID = drOrder.CompanyID
        ' A NULL SalesRepID becomes an empty Integer? rather than zero.
        soOrder.SalesRepID = If(drOrder.IsSalesRepIDNull, New Integer?(), drOrder.SalesRepID)
        soOrder.OrderDate = drOrder.OrderedDate
        soOrder.OrderNumber = drOrder.OrderNo
        soOrder.OrderNote = drOrder.OrderNote
        soOrder.DespatchDate = drOrder.OrderCheckoutDate
        soOrder.DeliveryInstructions = drOrder.OrderInstructions
        soOrder.OrderSource = drOrder.OrderSource
        soOrder.OrderCreationSource = drOrder.OrderCreatedSource
        ' The stored flag is inverted: OrderInactive True means Active False.
        soOrder.Active = Not drOrder.OrderInactive
        soOrder.InvoiceNumber = If(drOrder.IsOrderAccountIDNull, Nothing, drOrder.OrderAccountID)

        soOrder.DeliveryDetails = Database.LoadOrderDelivery(scRALBETOConnection, stRALBETOTransaction, drOrder.OrderID)

        Using dtOrderDetails As clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetails = clsRalbetoDbOrdersDetails.GetDataTable(scRALBETOConnection, stRALBETOTransaction, clsRalbetoDbOrdersDetails.ParamOrderID(intOrderID))
            For Each drOrderDetail As clsRalbetoDbOrdersDetails.clsRalbetoDrOrdersDetails In dtOrderDetails
                Dim soItem As New RALBETOOrderItem
                soItem.ProductID = drOrderDetail.ProductID
                ' Loaded items carry only ProductID. ProductCode is left Nothing, so
                ' ReosolveProducts relies on the ID alone for these items.
                soItem.ProductCode = Nothing
                soItem.ItemType = drOrderDetail.OrderItemType
                soItem.Qty = drOrderDetail.ItemQuantity
                soItem.ItemNotes = drOrderDetail.OrderItemNote
                soItem.Price = drOrderDetail.ItemUnitPrice

                soOrder.OrderItems.Add(soItem)
            Next
        End Using

        Return soOrder
    End Function

    ''' <summary>
    ''' Resolves only items with ProductID below zero and writes no order rows. Inactive
    ''' products are always included here, whatever the callers of the import methods choose.
    ''' The returned OrderID is whatever the order already holds.
    ''' </summary>
    Public Shared Function PopulateProductIDs(scRALBETOConnection As SqlClient.SqlConnection, stRALBETOTransaction As SqlClient.SqlTransaction, scIXRORIOConnection As SqlClient.SqlConnection, stIXRORIOTransaction As SqlClient.SqlTransaction, soOrder As RALBETOOrder, blnIgnoreMissingProducts As Boolean) As ImportResult
        Try
            Dim lstFailedItems As New List(Of RALBETOOrderItem)

            Using spPricing As New RALBETOPricing(scIXRORIOConnection, stIXRORIOTransaction, scRALBETOConnection, stRALBETOTransaction)
                spPricing.IgnoreInactiveProducts = False

                For Each soItem As RALBETOOrderItem In soOrder.OrderItems
                    ' Zero is not treated as unset here, unlike in ReosolveProducts, which
                    ' looks up the code for any ID at or below zero.
                    If soItem.ProductID < 0 Then
                        'Only try to resolve if productID is not set.
                        If soItem.ProductCode Is Nothing Then
                            'Error: Missing product IDs and codes.
                            lstFailedItems.Add(soItem)
                        Else
                            soItem.ProductID = spPricing.TransformRalbetoProductCodeToProductID(soItem.ProductCode)
                        End If
                    End If
                Next

                ' Only items without any ProductCode are collected, so this throws only for
                ' those.
                If lstFailedItems.Count > 0 AndAlso Not blnIgnoreMissingProducts Then
                    Throw New RALBETOImportProductsNotFoundException(soOrder, lstFailedItems)
                End If
            End Using

            Return New ImportResult(soOrder.OrderID, lstFailedItems)
        Catch ex As RALBETOImportCustomerNotFoundException
            Throw
        Catch ex As RALBETOImportProductsNotFoundException
            Throw
        Catch ex As RALBETOImportPayloadAlreadyProcessedException
            Throw
        Catch ex As RALBETOImportException
            Throw
        Catch ex As Exception
            Throw New RALBETOImportException(ex.Message, soOrder)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites an existing order. The header is updated, and delivery details are inserted or
    ''' updated. Stored items whose ProductID no longer appears are deleted, and items whose
    ''' ProductID is new are inserted. Items are matched only by ProductID, so two lines with
    ''' the same ProductID are treated as one.
    ''' </summary>
    Private Shared Function UpdateInternal(scRALBETOConnection As SqlClient.SqlConnection,
                                           stRALBETOTransaction As SqlClient.SqlTransaction,
                                           scIXRORIOConnection As SqlClient.SqlConnection,
                                           stIXRORIOTransaction As SqlClient.SqlTransaction,
                                           soOrder As RALBETOOrder,
                                           blnIgnoreInactiveProducts As Boolean,
                                           blnIgnoreMissingProducts As Boolean,
                                           Optional dicUomTransform As Dictionary(Of String, String) = Nothing) As ImportResult
        Dim lstFailedItems As New List(Of RALBETOOrderItem)
        Dim strImportedItemType As String
        Dim sodDeliveryDetails As RALBETOOrderDelivery
        Dim soExisting As RALBETOOrder
        Dim blnAdded As Boolean

        Dim lstRemoved As New List(Of RALBETOOrderItem)

        ' A negative OrderID means the order was never stored. This is checked before any
        ' database work.
        If soOrder.OrderID < 0 Then
            Throw New RALBETOImportException("Cannot update order: OrderID is not set in order.", soOrder)
        End If

        Try
            Dim spPricing As RALBETOPricing
            Try
                spPricing = New RALBETOPricing(scIXRORIOConnection, stIXRORIOTransaction, scRALBETOConnection, stRALBETOTransaction)
                spPricing.IgnoreInactiveProducts = blnIgnoreInactiveProducts

                ' Unlike ImportInternal, products are resolved before the customer is checked.
                ' When both fail, the update reports the missing products and the import
                ' reports the missing customer.
                lstFailedItems = ReosolveProducts(spPricing, soOrder)

                If lstFailedItems.Count > 0 AndAlso Not blnIgnoreMissingProducts Then
                    Throw New RALBETOImportProductsNotFoundException(soOrder, lstFailedItems)
                End If

                If Not spPricing.RalbetoCompanyExists(soOrder.CustomerID) Then
                    Throw New RALBETOImportCustomerNotFoundException(soOrder)
                End If

                ' The default employee is written into the caller's order object here, whereas
                ' ImportInternal keeps it in a local variable.
                If soOrder.EmployeeID <= 0 Then soOrder.EmployeeID = spPricing.ImportEmployeeID

                'Start with the order and its delivery details
                soExisting = LoadOrderInternal(scRALBETOConnection, stRALBETOTransaction, soOrder.OrderID)
                Database.UpdateOrder(scRALBETOConnection, stRALBETOTransaction, soOrder)

                ' An order without delivery details leaves any stored delivery record
                ' untouched. It is never deleted here.
                If soOrder.DeliveryDetails IsNot Nothing Then
                    sodDeliveryDetails = Database.LoadOrderDelivery(scRALBETOConnection, stRALBETOTransaction, soOrder.OrderID)
                    If sodDeliveryDetails Is Nothing Then
                        Database.InsertOrderDelivery(scRALBETOConnection, stRALBETOTransaction, soOrder.DeliveryDetails, soOrder.OrderID)
                    Else
                        ' The stored delivery row is rewritten only when Equals reports a
                        ' difference. The loaded object is overwritten by CopyFrom and then
                        ' saved.
                        If Not sodDeliveryDetails.Equals(soOrder.DeliveryDetails) Then
                            sodDeliveryDetails.CopyFrom(soOrder.DeliveryDetails)
                            Database.UpdateOrderDelivery(scRALBETOConnection, stRALBETOTransaction, sodDeliveryDetails, soOrder.OrderID)
                        End If
                    End If
                End If

                'Now handle the items. Update existing and delete missing ones.

                'First, find all the existing items that are no longer contained in the order.
                lstRemoved.Clear()
                ' Removals are collected first and deleted in a second loop, because removing
                ' from soExisting.OrderItems while For Each walks it would throw
                ' InvalidOperationException.
                For Each soItem As RALBETOOrderItem In soExisting.OrderItems
                    blnAdded = False
                    For Each soItemNew As RALBETOOrderItem In soOrder.OrderItems
                        If soItemNew.ProductID = soItem.ProductID Then
                            Database.UpdateOrderItem(scRALBETOConnection, stRALBETOTransaction, soItemNew, soOrder.OrderID)
                            blnAdded = True
                            Exit For
                        End If
                    Next
                    If Not blnAdded Then
                        lstRemoved.Add(soItem)
                    End If
                Next

                'Then delete those items from RALBETO, and remove it from the order object.
                For Each soItemDelete As RALBETOOrderItem In lstRemoved
                    Database.DeleteOrderItem(scRALBETOConnection, stRALBETOTransaction, soItemDelete, soOrder.OrderID)
                    ' Keeps soExisting in step with the rows just deleted.
                    soExisting.OrderItems.Remove(soItemDelete)
                Next

                'Iterate the given order's items, and see if there are any items that havent been added yet.
                For Each soItem As RALBETOOrderItem In soOrder.OrderItems
                    blnAdded = False
                    For Each soItemExisting As RALBETOOrderItem In soExisting.OrderItems
                        If soItemExisting.ProductID = soItem.ProductID Then
                            blnAdded = True
                            Exit For
                        End If
                    Next

                    ' Unresolved items are skipped even when ignoring missing products. They
                    ' are returned in the result instead of being inserted.
                    If Not blnAdded AndAlso Not lstFailedItems.Contains(soItem) Then
                        ' The product row supplies the weight-based flag and the cost stored
                        ' with the new line.
                        Dim drProduct As clsRalbetoDbProduct.clsRalbetoDrProduct = spPricing.GetRalbetoProduct(soItem.ProductID)

                        ' A price within half a cent of zero is treated as unset and replaced
                        ' by the customer's price. Both 0.004 and -0.004 are replaced; 0.005
                        ' and -0.005 are kept. Pricing uses the server's current local time,
                        ' not the order's OrderDate.
                        If Convert.ToDouble(Math.Abs(soItem.Price)) < 0.005 Then
                            soItem.Price = spPricing.PriceItem(soOrder.CustomerID, soItem.ProductID, DateTime.Now)
                        End If

                        If dicUomTransform IsNot Nothing AndAlso dicUomTransform.ContainsKey(soItem.ItemType) Then
                            strImportedItemType = dicUomTransform.Item(soItem.ItemType)
                        Else
                            strImportedItemType = soItem.ItemType
                        End If
                        Database.InsertOrderItem(scRALBETOConnection, stRALBETOTransaction, soItem, soOrder.OrderID, strImportedItemType, drProduct.ProductWeightBased, drProduct.ProductCost)
                    End If
                Next
            Finally
                ' If the RALBETOPricing constructor throws, spPricing is still Nothing and the
                ' null-conditional call skips Dispose.
                spPricing?.Dispose()
            End Try

            ' The result carries the existing OrderID; no new ID is assigned on update.
            Return New ImportResult(soOrder.OrderID, lstFailedItems)
        Catch ex As RALBETOImportCustomerNotFoundException
            Throw
        Catch ex As RALBETOImportProductsNotFoundException
            Throw
        Catch ex As RALBETOImportPayloadAlreadyProcessedException
            Throw
        Catch ex As RALBETOImportException
            Throw
        Catch ex As Exception
            Throw New RALBETOImportException(ex.Message, soOrder)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a new order under the given transactions. The steps are, in order: employee,
    ''' customer check, product resolution, header, delivery, items. The customer is checked
    ''' first, so a missing customer is reported before missing products.
    ''' </summary>
    Private Shared Function ImportInternal(scRALBETOConnection As SqlClient.SqlConnection, stRALBETOTransaction As SqlClient.SqlTransaction, scIXRORIOConnection As SqlClient.SqlConnection, stIXRORIOTransaction As SqlClient.SqlTransaction, soOrder As RALBETOOrder, blnIgnoreInactiveProducts As Boolean, blnIgnoreMissingProducts As Boolean, Optional dicUomTransform As Dictionary(Of String, String) = Nothing) As ImportResult
        Try
            Dim intImportEmployeeID As Integer
            Dim drProduct As clsRalbetoDbProduct.clsRalbetoDrProduct
            Dim lstFailedItems As New List(Of RALBETOOrderItem)
            Dim strImportedItemType As String
            Dim irResult As ImportResult

            Using spPricing As New RALBETOPricing(scIXRORIOConnection, stIXRORIOTransaction, scRALBETOConnection, stRALBETOTransaction)
                spPricing.IgnoreInactiveProducts = blnIgnoreInactiveProducts

                ' An EmployeeID of zero or less means the import employee from RALBETOPricing is
                ' used. soOrder.EmployeeID itself is not changed.
                If soOrder.EmployeeID <= 0 Then
                    intImportEmployeeID = spPricing.ImportEmployeeID
                Else
                    intImportEmployeeID = soOrder.EmployeeID
                End If

                If Not spPricing.RalbetoCompanyExists(soOrder.CustomerID) Then
                    Throw New RALBETOImportCustomerNotFoundException(soOrder)
                End If

                lstFailedItems = ReosolveProducts(spPricing, soOrder)

                If lstFailedItems.Count > 0 AndAlso Not blnIgnoreMissingProducts Then
                    Throw New RALBETOImportProductsNotFoundException(soOrder, lstFailedItems)
                End If

                ' The new ID is written back into the caller's order. When missing products
                ' are ignored, the header is inserted even if every item failed, leaving an
                ' order with no lines.
                soOrder.OrderID = Database.InsertOrder(scRALBETOConnection, stRALBETOTransaction, soOrder, intImportEmployeeID, spPricing.ImportLocationID, spPricing.InvoiceNoPrefix)
                irResult = New ImportResult(soOrder.OrderID, lstFailedItems)

                If soOrder.DeliveryDetails IsNot Nothing Then
                    Database.InsertOrderDelivery(scRALBETOConnection, stRALBETOTransaction, soOrder.DeliveryDetails, soOrder.OrderID)
                End If

                For Each soItem As Data.RALBETOOrderItem In soOrder.OrderItems
                    ' Failed items keep their unresolved IDs, so they must be skipped before
                    ' GetRalbetoProduct is called.
                    If Not lstFailedItems.Contains(soItem) Then
                        drProduct = spPricing.GetRalbetoProduct(soItem.ProductID)

                        If Convert.ToDouble(Math.Abs(soItem.Price)) < 0.005 Then
                            soItem.Price = spPricing.PriceItem(soOrder.CustomerID, soItem.ProductID, DateTime.Now)
                        End If

                        ' The lookup uses the item type exactly as given against upper-cased
                        ' keys, with the default case-sensitive comparer. Only upper-case item
                        ' types are mapped. Unmapped types are stored unchanged.
                        If dicUomTransform IsNot Nothing AndAlso dicUomTransform.ContainsKey(soItem.ItemType) Then
                            strImportedItemType = dicUomTransform.Item(soItem.ItemType)
                        Else
                            strImportedItemType = soItem.ItemType
                        End If
                        Database.InsertOrderItem(scRALBETOConnection, stRALBETOTransaction, soItem, soOrder.OrderID, strImportedItemType, drProduct.ProductWeightBased, drProduct.ProductCost)
                    End If
                Next
            End Using

            Return irResult
        Catch ex As RALBETOImportCustomerNotFoundException
            Throw
        Catch ex As RALBETOImportProductsNotFoundException
            Throw
        Catch ex As RALBETOImportPayloadAlreadyProcessedException
            Throw
        Catch ex As RALBETOImportException
            Throw
        Catch ex As Exception
            Throw New RALBETOImportException(ex.Message, soOrder)
        End Try
    End Function

    ''' <summary>
    ''' Resolves every order item to an RALBETO product ID and returns the items that could not be
    ''' resolved. A positive ProductID wins when IxrorioRalbetoProductIDExists accepts it. Otherwise a
    ''' non-empty ProductCode is looked up. A lookup result at or below zero counts as failure.
    ''' </summary>
    Private Shared Function ReosolveProducts(spPricing As RALBETOPricing, soOrder As Data.RALBETOOrder) As List(Of Data.RALBETOOrderItem)
        Dim lstFailedItems As List(Of Data.RALBETOOrderItem)
        Dim intProductID As Integer
        Dim strProductCode As String

        lstFailedItems = New List(Of Data.RALBETOOrderItem)

        'First, resolve all products
        For Each soItem As Data.RALBETOOrderItem In soOrder.OrderItems
            ' Reset for each item so one item's lookup result never carries over to the next.
            intProductID = -1
            strProductCode = Nothing

            If soItem.ProductID > 0 Then 'Productcode is only considered if ProductID is invalid / no product with this ID exists in RALBETO
                ' A positive ID that is not found falls back to ProductCode. If the code is
                ' empty as well, the item fails.
                If Not spPricing.IxrorioRalbetoProductIDExists(soItem.ProductID) Then
                    If Not String.IsNullOrEmpty(soItem.ProductCode) Then
                        intProductID = spPricing.TransformRalbetoProductCodeToProductID(soItem.ProductCode)
                        strProductCode = soItem.ProductCode
                    End If
                Else
                    ' When the ID is accepted, ProductCode is replaced by the product's PLU
                    ' code from RALBETO, even if the caller sent a different code.
                    intProductID = soItem.ProductID
                    strProductCode = spPricing.GetRalbetoProduct(soItem.ProductID).ProductPLUCode
                End If
            Else
                If Not String.IsNullOrEmpty(soItem.ProductCode) Then
                    intProductID = spPricing.TransformRalbetoProductCodeToProductID(soItem.ProductCode)
                    strProductCode = soItem.ProductCode
                End If
            End If

            ' Resolved items are changed in place, so the caller's order objects carry the
            ' resolved ID and code afterwards. For example, ProductID 0 with code "ABC"
            ' resolving to 17 becomes ProductID 17, code "ABC". Failed items keep their
            ' original ProductID and ProductCode unchanged.
            If intProductID > 0 Then
                soItem.ProductID = intProductID
                soItem.ProductCode = strProductCode
            Else
                lstFailedItems.Add(soItem)
            End If
        Next

        Return lstFailedItems
    End Function

End Class
