' Stand-in for the remote receiving service (see Program.vb): hands out challenges, checks the
' auth a client computed from one, and hands the order to TorreRen's own local import
' (RALBETOImport.Import / ImportSpotless) on the databases named in
' App.config, answering with the UploadResult the client maps to its exceptions.
Option Strict On

Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Text
Imports TorreRen
Imports TorreRen.Data

Module Receiving

    ''' <summary>Challenge text of every nonce handed out and not used yet.</summary>
    Private ReadOnly dicChallenges As New Dictionary(Of String, String)

    ''' <summary>Returns a new nonce and its challenge text.</summary>
    Function NewChallenge() As String()
        Dim bRandom(23) As Byte
        Using rng As New RNGCryptoServiceProvider()
            rng.GetBytes(bRandom)
        End Using
        Dim astrChallenge As String() = {Guid.NewGuid().ToString("N"), Convert.ToBase64String(bRandom)}
        SyncLock dicChallenges
            dicChallenges(astrChallenge(0)) = astrChallenge(1)
        End SyncLock
        Return astrChallenge
    End Function

    ''' <summary>
    ''' True when auth is the SHA-256 of the UTF-8 challenge text followed by the configured
    ''' password, in upper-case hex, as RALBETOImport.GenerateAuth computes it. A nonce is good
    ''' for one try.
    ''' </summary>
    Private Function Authenticated(strNonce As String, strAuth As String) As Boolean
        Dim strChallenge As String = Nothing
        SyncLock dicChallenges
            If strNonce Is Nothing OrElse Not dicChallenges.TryGetValue(strNonce, strChallenge) Then Return False
            dicChallenges.Remove(strNonce)
        End SyncLock
        Dim sb As New StringBuilder()
        Using objHash As New SHA256Managed()
            For Each b As Byte In objHash.ComputeHash(Encoding.UTF8.GetBytes(strChallenge & ConfigurationManager.AppSettings("Password")))
                sb.AppendFormat("{0:X2}", b)
            Next
        End Using
        Return String.Equals(sb.ToString(), strAuth, StringComparison.Ordinal)
    End Function

    Function ReceiveGeneral(strNonce As String, strAuth As String, soRemote As Receiver_General.RALBETOOrder) As Receiver_General.UploadResult
        Dim soOrder As RALBETOOrder = ToOrder(soRemote, soRemote.DeliveryDetails, soRemote.OrderItems)
        Return Upload(strNonce, strAuth, soOrder,
            Function(R, X) RALBETOImport.Import(R, X, soOrder))
    End Function

    Function ReceiveSpotless(strNonce As String, strAuth As String, soRemote As Receiver_Spotless.RALBETOOrder, strPayloadID As String, strBranchID As String, strMincomAxis As String) As Receiver_Spotless.UploadResult
        Dim soOrder As RALBETOOrder = ToOrder(soRemote, soRemote.DeliveryDetails, soRemote.OrderItems)
        Dim urGeneral As Receiver_General.UploadResult = Upload(strNonce, strAuth, soOrder,
            Function(R, X) RALBETOImport.ImportSpotless(R, X, soOrder, strPayloadID, strBranchID, strMincomAxis))
        Return New Receiver_Spotless.UploadResult With {
            .Successful = urGeneral.Successful, .ErrorType = CType(urGeneral.ErrorType, Receiver_Spotless.UploadErrorEnum),
            .ErrorMessage = urGeneral.ErrorMessage, .FailedProducts = urGeneral.FailedProducts, .OrderID = urGeneral.OrderID}
    End Function

    ''' <summary>
    ''' Checks the auth, then runs the import on fresh connections. Missing products
    ''' are listed by code, or as "ID:" plus the ProductID for an item without a code.
    ''' </summary>
    Private Function Upload(strNonce As String, strAuth As String, soOrder As RALBETOOrder, fnImport As Func(Of SqlConnection, SqlConnection, Integer)) As Receiver_General.UploadResult
        Dim urResult As New Receiver_General.UploadResult With {.FailedProducts = New List(Of String)}
        Try
            If Not Authenticated(strNonce, strAuth) Then
                Failed(urResult, Receiver_General.UploadErrorEnum.AuthenticationFailure, "Authentication failed.")
            Else
                Using scRalbeto As New SqlConnection(ConfigurationManager.ConnectionStrings("RALBETO").ConnectionString),
                      scIxrorio As New SqlConnection(ConfigurationManager.ConnectionStrings("IXRORIO").ConnectionString)
                    scRalbeto.Open()
                    scIxrorio.Open()
                    urResult.OrderID = fnImport(scRalbeto, scIxrorio)
                    urResult.Successful = True
                End Using
            End If
        Catch ex As RALBETOImportPayloadAlreadyProcessedException
            Failed(urResult, Receiver_General.UploadErrorEnum.PayloadAlreadyProcessed, ex.Message)
        Catch ex As RALBETOImportCustomerNotFoundException
            Failed(urResult, Receiver_General.UploadErrorEnum.CustomerNotFound, ex.Message)
        Catch ex As RALBETOImportProductsNotFoundException
            Failed(urResult, Receiver_General.UploadErrorEnum.ProductNotFound, ex.Message)
            urResult.FailedProducts.AddRange(ex.OrderItems.Select(AddressOf ProductKey))
        Catch ex As Exception
            Failed(urResult, Receiver_General.UploadErrorEnum.GeneralFailure, ex.Message)
        End Try
        Console.WriteLine("  -> " & If(urResult.Successful, "OrderID " & urResult.OrderID, urResult.ErrorType.ToString() & ": " & urResult.ErrorMessage))
        Return urResult
    End Function

    Private Sub Failed(urResult As Receiver_General.UploadResult, ueType As Receiver_General.UploadErrorEnum, strMessage As String)
        urResult.Successful = False
        urResult.ErrorType = ueType
        urResult.ErrorMessage = strMessage
    End Sub

    Private Function ProductKey(soItem As RALBETOOrderItem) As String
        Return If(String.IsNullOrEmpty(soItem.ProductCode), "ID:" & soItem.ProductID, soItem.ProductCode)
    End Function

    ''' <summary>Builds TorreRen's order from the received one (order, delivery and items).</summary>
    Private Function ToOrder(oRemote As Object, oDelivery As Object, lstItems As IEnumerable) As RALBETOOrder
        Dim soOrder As New RALBETOOrder()
        CopyMembers(oRemote, soOrder)
        If oDelivery IsNot Nothing Then
            soOrder.DeliveryDetails = New RALBETOOrderDelivery()
            CopyMembers(oDelivery, soOrder.DeliveryDetails)
        End If
        If lstItems IsNot Nothing Then
            For Each oItem As Object In lstItems
                Dim soItem As New RALBETOOrderItem()
                CopyMembers(oItem, soItem)
                soOrder.OrderItems.Add(soItem)
            Next
        End If
        Return soOrder
    End Function

    ''' <summary>Copies each property the two objects have under the same name and type.</summary>
    Private Sub CopyMembers(oFrom As Object, oTo As Object)
        Const bfAny As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
        For Each piFrom As PropertyInfo In oFrom.GetType().GetProperties(bfAny)
            Dim piTo As PropertyInfo = oTo.GetType().GetProperty(piFrom.Name, bfAny)
            If piTo IsNot Nothing AndAlso piTo.CanWrite AndAlso piTo.PropertyType Is piFrom.PropertyType Then
                piTo.SetValue(oTo, piFrom.GetValue(oFrom))
            End If
        Next
    End Sub

End Module
