Option Strict On
Option Explicit On


Namespace Receiver_General

    ''' <summary>
    ''' Client of the general order service. ImportRemote builds one per call from a binding and
    ''' an address, so no endpoint configuration is read. Each call wraps its arguments in the
    ''' message contract the interface declares.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    Friend Class ReceiveSoapClient
        Inherits System.ServiceModel.ClientBase(Of ReceiveSoap)
        Implements ReceiveSoap

        ''' <summary>
        ''' The binding and address are passed straight to the base class, so no endpoint section is
        ''' read from configuration.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' Explicit interface members are hidden from IntelliSense. The public wrappers below reach
        ''' them by casting Me to ReceiveSoap.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Function Receiver_General_ReceiveSoap_GetChallenge(ByVal request As GetChallengeRequest) As GetChallengeResponse Implements ReceiveSoap.GetChallenge
            ' The base class creates Channel and opens it on first use, so the first call on a new
            ' client also opens the channel.
            Return MyBase.Channel.GetChallenge(request)
        End Function

        Public Function GetChallenge() As Challenge
            ' Sends an empty wrapped request and hands back only the single body member of the
            ' response.
            Dim retVal As GetChallengeResponse = CType(Me, ReceiveSoap).GetChallenge(New GetChallengeRequest())
            Return retVal.GetChallengeResult
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Function Receiver_General_ReceiveSoap_Receive(ByVal request As ReceiveRequest) As ReceiveResponse Implements ReceiveSoap.Receive
            Return MyBase.Channel.Receive(request)
        End Function

        ''' <summary>
        ''' The nonce is the one a prior GetChallenge returned. All three arguments travel together
        ''' as one wrapped request message.
        ''' </summary>
        Public Function Receive(ByVal nonce As String, ByVal auth As String, ByVal order As RALBETOOrder) As UploadResult
            Dim retVal As ReceiveResponse = CType(Me, ReceiveSoap).Receive(New ReceiveRequest(nonce, auth, order))
            Return retVal.ReceiveResult
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Function Receiver_General_ReceiveSoap_ReceiveIgnoreMissing(ByVal request As ReceiveIgnoreMissingRequest) As ReceiveIgnoreMissingResponse Implements ReceiveSoap.ReceiveIgnoreMissing
            ' No public wrapper exists for this operation, so callers go through a ReceiveSoap
            ' cast with a request object they build themselves.
            Return MyBase.Channel.ReceiveIgnoreMissing(request)
        End Function

    End Class

End Namespace
