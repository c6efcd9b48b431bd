Option Strict On
Option Explicit On


Namespace Receiver_Spotless

    ''' <summary>
    ''' Body of the GetChallenge call, wrapped in a &lt;GetChallenge&gt; element.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.MessageContractAttribute(WrapperName:="GetChallenge", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)>
    Friend Class GetChallengeRequest

        ''' <summary>
        ''' Has no body members, so the GetChallenge wrapper element is sent empty.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

    End Class

    ''' <summary>
    ''' Body of the GetChallenge answer, wrapped in a &lt;GetChallengeResponse&gt; element.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.MessageContractAttribute(WrapperName:="GetChallengeResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)>
    Friend Class GetChallengeResponse

        ''' <summary>
        ''' The only body member, read from inside the GetChallengeResponse wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>
        Public GetChallengeResult As Challenge

        ''' <summary>
        ''' Leaves GetChallengeResult as Nothing until it is filled when a response is read.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal GetChallengeResult As Challenge)
            MyBase.New()
            Me.GetChallengeResult = GetChallengeResult
        End Sub

    End Class

    ''' <summary>
    ''' Body of the Receive call, wrapped in a &lt;Receive&gt; element.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.MessageContractAttribute(WrapperName:="Receive", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)>
    Friend Class ReceiveRequest

        ''' <summary>
        ''' Order fixes the element sequence inside the Receive wrapper. Numbers 0 to 5 give the
        ''' sequence nonce, auth, order, payloadID, branchID, mincomAxis.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>
        Public nonce As String

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>
        Public auth As String

        ''' <summary>
        ''' The whole order object is serialized by its own data contract within this element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=2)>
        Public order As RALBETOOrder

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=3)>
        Public payloadID As String

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=4)>
        Public branchID As String

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=5)>
        Public mincomAxis As String

        ''' <summary>
        ''' Leaves all six members as Nothing.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Copies each argument into the member of the same name. The parameter list follows the
        ''' same sequence as the wire order.
        ''' </summary>
        Public Sub New(ByVal nonce As String, ByVal auth As String, ByVal order As RALBETOOrder, ByVal payloadID As String, ByVal branchID As String, ByVal mincomAxis As String)
            MyBase.New()
            Me.nonce = nonce
            Me.auth = auth
            Me.order = order
            Me.payloadID = payloadID
            Me.branchID = branchID
            Me.mincomAxis = mincomAxis
        End Sub

    End Class

    ''' <summary>
    ''' Body of the Receive answer, wrapped in a &lt;ReceiveResponse&gt; element.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.MessageContractAttribute(WrapperName:="ReceiveResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)>
    Friend Class ReceiveResponse

        ''' <summary>
        ''' The single body member unwrapped from ReceiveResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>
        Public ReceiveResult As UploadResult

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Used when building a response directly. The member can also be set after construction
        ''' because it is a public field.
        ''' </summary>
        Public Sub New(ByVal ReceiveResult As UploadResult)
            MyBase.New()
            Me.ReceiveResult = ReceiveResult
        End Sub

    End Class

End Namespace
