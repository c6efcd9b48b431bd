' Stand-in for the remote receiving service that TorreRen's RALBETOImport.ImportRemote and
' ImportSpotlessRemote post to. It speaks SOAP 1.1 over HTTP on 127.0.0.1 (port from App.config):
'   POST /General   GetChallenge, Receive (contract Receiver_General.ReceiveSoap)
'   POST /Spotless  GetChallenge, Receive (contract Receiver_Spotless.SpotlessReceiveSoap)
'   GET  /          a line of text, to see that it is up
' Requests and answers are read and written with TorreRen's own message contract types, so the
' wire format is the one the clients use. Requests are served one at a time.
Option Strict On

Imports System.Configuration
Imports System.Net
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.Text
Imports System.Xml
Imports TorreRen

Module Program

    Private Const SoapNamespace As String = "http://tempuri.org/"

    Sub Main()
        Dim strPrefix As String = "http://127.0.0.1:" & ConfigurationManager.AppSettings("Port") & "/"
        Dim hlListener As New HttpListener()
        hlListener.Prefixes.Add(strPrefix)
        hlListener.Start()
        Console.WriteLine("receiving-service stand-in on " & strPrefix & "General and " & strPrefix & "Spotless")
        Do
            Dim ctx As HttpListenerContext = hlListener.GetContext()
            Try
                Serve(ctx)
            Catch ex As Exception
                Console.WriteLine("error: " & ex.ToString())
                ctx.Response.StatusCode = 500
            Finally
                ctx.Response.Close()
            End Try
        Loop
    End Sub

    Private Sub Serve(ctx As HttpListenerContext)
        If ctx.Request.HttpMethod <> "POST" Then
            Dim bText As Byte() = Encoding.UTF8.GetBytes("receiving-service stand-in: POST SOAP 1.1 to /General or /Spotless" & vbLf)
            ctx.Response.ContentType = "text/plain"
            ctx.Response.OutputStream.Write(bText, 0, bText.Length)
            Return
        End If

        Dim strAction As String = If(ctx.Request.Headers("SOAPAction"), "").Trim(""""c)
        Dim strOperation As String = ctx.Request.Url.AbsolutePath.Trim("/"c) & "/" & strAction.Replace(SoapNamespace, "")
        Dim msgRequest As Message = Message.CreateMessage(XmlReader.Create(ctx.Request.InputStream), Integer.MaxValue, MessageVersion.Soap11)
        Dim oResponse As Object
        Console.WriteLine(DateTime.Now.ToString("s") & " " & strOperation)

        Select Case strOperation.ToLowerInvariant()
            Case "general/getchallenge"
                Dim astrChallenge As String() = Receiving.NewChallenge()
                oResponse = New Receiver_General.GetChallengeResponse(New Receiver_General.Challenge With {.Nonce = astrChallenge(0), .ChallengeMember = astrChallenge(1)})
            Case "general/receive"
                Dim rq As Receiver_General.ReceiveRequest = Read(Of Receiver_General.ReceiveRequest)(msgRequest, strAction)
                oResponse = New Receiver_General.ReceiveResponse(Receiving.ReceiveGeneral(rq.nonce, rq.auth, rq.order))
            Case "spotless/getchallenge"
                Dim astrChallenge As String() = Receiving.NewChallenge()
                oResponse = New Receiver_Spotless.GetChallengeResponse(New Receiver_Spotless.Challenge With {.Nonce = astrChallenge(0), .ChallengeMember = astrChallenge(1)})
            Case "spotless/receive"
                Dim rq As Receiver_Spotless.ReceiveRequest = Read(Of Receiver_Spotless.ReceiveRequest)(msgRequest, strAction)
                oResponse = New Receiver_Spotless.ReceiveResponse(Receiving.ReceiveSpotless(rq.nonce, rq.auth, rq.order, rq.payloadID, rq.branchID, rq.mincomAxis))
            Case Else
                Console.WriteLine("  unknown operation")
                ctx.Response.StatusCode = 404
                Return
        End Select

        Dim msgResponse As Message = TypedMessageConverter.Create(oResponse.GetType(), strAction & "Response", SoapNamespace).ToMessage(oResponse, MessageVersion.Soap11)
        msgResponse.Headers.Action = Nothing
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        Using xwWriter As XmlWriter = XmlWriter.Create(ctx.Response.OutputStream, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
            msgResponse.WriteMessage(xwWriter)
        End Using
    End Sub

    Private Function Read(Of T)(msgRequest As Message, strAction As String) As T
        Return CType(TypedMessageConverter.Create(GetType(T), strAction, SoapNamespace).FromMessage(msgRequest), T)
    End Function

End Module
