Option Strict On
Option Explicit On


Namespace Receiver_Spotless

    ''' <summary>
    ''' Client of the Spotless order service. ImportSpotlessRemote builds one per call from a
    ''' binding and an address. Receive also carries the payload ID, branch ID and Mincom axis of
    ''' the Spotless request.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    Friend Class SpotlessReceiveSoapClient
        Inherits System.ServiceModel.ClientBase(Of SpotlessReceiveSoap)
        Implements SpotlessReceiveSoap

        ''' <summary>
        ''' ClientBase keeps the binding and address; the channel is created when first needed. Each
        ''' instance serves one endpoint.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Function Receiver_Spotless_SpotlessReceiveSoap_GetChallenge(ByVal request As GetChallengeRequest) As GetChallengeResponse Implements SpotlessReceiveSoap.GetChallenge
            Return MyBase.Channel.GetChallenge(request)
        End Function

        Public Function GetChallenge() As Challenge
            ' Sends an empty request and returns only the unwrapped result. A fault or transport
            ' error propagates as an exception.
            Dim retVal As GetChallengeResponse = CType(Me, SpotlessReceiveSoap).GetChallenge(New GetChallengeRequest())
            Return retVal.GetChallengeResult
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Function Receiver_Spotless_SpotlessReceiveSoap_Receive(ByVal request As ReceiveRequest) As ReceiveResponse Implements SpotlessReceiveSoap.Receive
            Return MyBase.Channel.Receive(request)
        End Function

        ''' <summary>
        ''' The six values go into the ReceiveRequest constructor by position. Swapping two String
        ''' arguments compiles without complaint.
        ''' </summary>
        Public Function Receive(ByVal nonce As String, ByVal auth As String, ByVal order As RALBETOOrder, ByVal payloadID As String, ByVal branchID As String, ByVal mincomAxis As String) As UploadResult
            Dim retVal As ReceiveResponse = CType(Me, SpotlessReceiveSoap).Receive(New ReceiveRequest(nonce, auth, order, payloadID, branchID, mincomAxis))
            Return retVal.ReceiveResult
        End Function

    End Class

End Namespace
