' Runs each public job of TorreRen once on the sample data (001_TorreRen/sql/*-sample.sql) and
' prints what came back, good input first and then an error path.
' Needs the SQL Server stand-in and the receiving-service stand-in running (scripts/start.sh):
'   mono examples/TorreRenExample/bin/TorreRenExample.exe
Imports System.Configuration
Imports System.Data.SqlClient
Imports TorreRen
Imports TorreRen.Data

Module Program

    ' Marks this run's orders so SearchOrders finds just them.
    Private ReadOnly strRun As String = "TorreRenExample " & DateTime.Now.ToString("yyyyMMddHHmmss")

    ''' <summary>
    ''' Jobs run in a fixed order, and later jobs reuse earlier objects: the soOrder given to the
    ''' first Import is edited and passed to Update and UpdateIgnoreMissing. Run catches every
    ''' exception, so a failed job never stops the jobs after it.
    ''' </summary>
    Sub Main()
        Dim strUrl As String = ConfigurationManager.AppSettings("ReceiverUrl")
        Dim strPassword As String = ConfigurationManager.AppSettings("ReceiverPassword")
        ' One connection per database stays open for all local jobs. The remote jobs at the end
        ' run after both are closed, because they go over HTTP.
        Using R As New SqlConnection(ConfigurationManager.ConnectionStrings("RALBETO").ConnectionString),
              X As New SqlConnection(ConfigurationManager.ConnectionStrings("IXRORIO").ConnectionString)
            R.Open()
            X.Open()

            Dim soOrder As RALBETOOrder = NewOrder(1, "HAM1", "PUDDING1")
            Run("Import (own transactions)", Function() RALBETOImport.Import(R, X, soOrder))
            Run("Import (caller's transactions)",
                Function()
                    ' Both transactions are begun before Import. If Import throws, Using disposes
                    ' them uncommitted, which rolls both back.
                    Using Rtx As SqlTransaction = R.BeginTransaction(), Xtx As SqlTransaction = X.BeginTransaction()
                        Dim intOrderID As Integer = RALBETOImport.Import(R, Rtx, X, Xtx, NewOrder(2, "TURKEY1"))
                        ' The two commits are separate, so if the second fails, the first database
                        ' keeps its changes. PopulateProductIDs below commits in the other order.
                        Xtx.Commit()
                        Rtx.Commit()
                        Return intOrderID
                    End Using
                End Function)
            ' Customer 999, code NOSUCH and product PRAWNS1 are the unknown and inactive cases the
            ' labels name. Run prints whatever each job returns or throws.
            Run("Import, unknown customer 999", Function() RALBETOImport.Import(R, X, NewOrder(999, "HAM1")))
            Run("Import, unknown product", Function() RALBETOImport.Import(R, X, NewOrder(1, "HAM1", "NOSUCH")))
            Run("Import, inactive product", Function() RALBETOImport.Import(R, X, NewOrder(1, "PRAWNS1")))
            Run("Import, inactive product, ignoreInactive", Function() RALBETOImport.Import(R, X, NewOrder(1, "PRAWNS1"), True))
            Run("ImportIgnoreMissing", Function() RALBETOImport.ImportIgnoreMissing(R, X, NewOrder(1, "HAM1", "NOSUCH")))

            ' OrderItems(0) is the HAM1 line that NewOrder built for the first import. Update
            ' receives the new quantity and note.
            soOrder.OrderItems(0).Qty = 3
            soOrder.OrderNote = strRun & " (updated)"
            Run("Update",
                Function()
                    RALBETOImport.Update(R, X, soOrder)
                    Return "order " & soOrder.OrderID & " updated"
                End Function)
            ' The unknown code is added only after Update, so only UpdateIgnoreMissing gets
            ' NOSUCH.
            soOrder.OrderItems.Add(New RALBETOOrderItem With {.ProductCode = "NOSUCH", .Qty = 1})
            Run("UpdateIgnoreMissing", Function() RALBETOImport.UpdateIgnoreMissing(R, X, soOrder))

            ' A new ID for each run keeps the first ImportSpotless from meeting an ID from an
            ' earlier run. The second call reuses the ID to show what a repeated payload gives.
            Dim strPayloadID As String = "PAYLOAD-" & Guid.NewGuid().ToString("N")
            Run("ImportSpotless", Function() RALBETOImport.ImportSpotless(R, X, NewOrder(1, "HAM1"), strPayloadID, "BRANCH1", "AXIS1"))
            Run("ImportSpotless, same payload again", Function() RALBETOImport.ImportSpotless(R, X, NewOrder(1, "HAM1"), strPayloadID, "BRANCH1", "AXIS1"))

            Run("SearchOrders", Function() RALBETOImport.SearchOrders(R, Nothing, strOrderNotes:=strRun))
            Run("PopulateProductIDs",
                Function()
                    Dim soCodes As RALBETOOrder = NewOrder(1, "HAM1", "TURKEY1", "NOSUCH")
                    Using Rtx As SqlTransaction = R.BeginTransaction(), Xtx As SqlTransaction = X.BeginTransaction()
                        RALBETOImport.PopulateProductIDs(R, Rtx, X, Xtx, soCodes, True)
                        Rtx.Commit()
                        Xtx.Commit()
                    End Using
                    Return String.Join(", ", soCodes.OrderItems.Select(Function(i) i.ProductCode & "=" & i.ProductID))
                End Function)

            ' The pricing object takes the IXRORIO connection first, the reverse of the Import
            ' calls. It is disposed before the connections close.
            Using spPricing As New RALBETOPricing(X, R)
                Run("RALBETOPricing.TransformRalbetoProductCodeToProductID(TURKEY1)", Function() spPricing.TransformRalbetoProductCodeToProductID("TURKEY1"))
                Run("RALBETOPricing.IxrorioRalbetoProductIDExists(102)", Function() spPricing.IxrorioRalbetoProductIDExists(102))
                Run("RALBETOPricing.RalbetoCompanyExists(2)", Function() spPricing.RalbetoCompanyExists(2))
                Run("RALBETOPricing.PriceItem(company 1, HAM1)", Function() spPricing.PriceItem(1, 101, DateTime.Now))
                Run("RALBETOPricing.PriceItem(company 2, TURKEY1)", Function() spPricing.PriceItem(2, 102, DateTime.Now))
            End Using
        End Using

        Run("ImportRemote", Function() RALBETOImport.ImportRemote(strUrl & "General", strPassword, NewOrder(1, "HAM1")))
        Run("ImportRemote, wrong password", Function() RALBETOImport.ImportRemote(strUrl & "General", "wrong", NewOrder(1, "HAM1")))
        Dim strRemotePayloadID As String = "PAYLOAD-" & Guid.NewGuid().ToString("N")
        Run("ImportSpotlessRemote", Function() RALBETOImport.ImportSpotlessRemote(strUrl & "Spotless", strPassword, NewOrder(1, "PUDDING1"), strRemotePayloadID, "BRANCH1", "AXIS1"))
        Run("ImportSpotlessRemote, same payload again", Function() RALBETOImport.ImportSpotlessRemote(strUrl & "Spotless", strPassword, NewOrder(1, "PUDDING1"), strRemotePayloadID, "BRANCH1", "AXIS1"))
    End Sub

    ''' <summary>An order for a sample company with one line per product code, priced by RALBETO.</summary>
    Private Function NewOrder(intCustomerID As Integer, ParamArray astrCodes As String()) As RALBETOOrder
        ' OrderNumber is the time of day to the millisecond, so two orders built in the same
        ' millisecond, or at that same time on another day, get the same number. DespatchDate is
        ' midnight two days ahead.
        Dim soOrder As New RALBETOOrder With {.CustomerID = intCustomerID, .OrderDate = DateTime.Now, .DespatchDate = DateTime.Today.AddDays(2),
                                              .OrderNumber = "EX-" & DateTime.Now.ToString("HHmmssfff"), .OrderNote = strRun, .OrderSource = "Example",
                                              .OrderCreationSource = "TorreRenExample", .Active = True}
        For i As Integer = 0 To astrCodes.Length - 1
            soOrder.OrderItems.Add(New RALBETOOrderItem With {.ProductCode = astrCodes(i), .ItemType = "EA", .Qty = 1, .SpotlessLineNum = i + 1})
        Next
        Return soOrder
    End Function

    ''' <summary>Prints the job's result, or the exception it threw.</summary>
    Private Sub Run(strJob As String, fnJob As Func(Of Object))
        Dim strResult As String
        Try
            Dim oResult As Object = fnJob()
            ' An ImportResult shows its order ID and failed codes, and an order list shows one
            ' summary per order. Anything else goes through Convert.ToString, which gives an empty
            ' string for Nothing.
            If TypeOf oResult Is RALBETOImport.ImportResult Then
                Dim irResult As RALBETOImport.ImportResult = CType(oResult, RALBETOImport.ImportResult)
                strResult = "OrderID " & irResult.OrderID & ", failed items: " & String.Join(", ", irResult.FailedItems.Select(Function(i) i.ProductCode))
            ElseIf TypeOf oResult Is List(Of RALBETOOrder) Then
                strResult = String.Join("; ", CType(oResult, List(Of RALBETOOrder)).Select(Function(o) "order " & o.OrderID & " for company " & o.CustomerID & ": " &
                                        String.Join(", ", o.OrderItems.Select(Function(i) i.Qty & " x product " & i.ProductID & " at " & i.Price))))
            Else
                strResult = Convert.ToString(oResult)
            End If
        Catch ex As Exception
            strResult = ex.GetType().Name & ": " & ex.Message
            If TypeOf ex Is RALBETOImportProductsNotFoundException Then
                strResult &= " (" & String.Join(", ", CType(ex, RALBETOImportProductsNotFoundException).OrderItems.Select(Function(i) i.ProductCode)) & ")"
            End If
        End Try
        Console.WriteLine(strJob & ": " & strResult)
    End Sub

End Module
