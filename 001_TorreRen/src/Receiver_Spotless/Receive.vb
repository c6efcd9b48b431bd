Option Infer Off

Imports System.Runtime.Serialization

Namespace Receiver_Spotless

    ''' <summary>
    ''' ConfigurationName must match the contract name of the endpoint in the client configuration.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    <ServiceModel.ServiceContract(ConfigurationName:="Receiver_Spotless.SpotlessReceiveSoap")>
    Friend Interface SpotlessReceiveSoap

        ''' <summary>
        ''' The SOAP action sent with each request must match what the service expects, and
        ''' ReplyAction "*" stops the client from checking the action on the reply.
        ''' </summary>
        <ServiceModel.OperationContract(Action:="http://tempuri.org/GetChallenge", ReplyAction:="*")>
        Function GetChallenge(request As GetChallengeRequest) As GetChallengeResponse

        <ServiceModel.OperationContract(Action:="http://tempuri.org/Receive", ReplyAction:="*")>
        Function Receive(request As ReceiveRequest) As ReceiveResponse

    End Interface

    ''' <summary>
    ''' Data contract serialization writes each member by its name, not its number, so renaming a
    ''' member changes what goes over the wire while the integers stay 0 to 4.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>
    <DataContract(Name:="UploadErrorEnum", [Namespace]:="http://tempuri.org/")>
    Friend Enum UploadErrorEnum As Integer
        ''' <summary>
        ''' Every member carries EnumMember, because a value without it cannot be serialized under
        ''' this data contract.
        ''' </summary>
        <EnumMember()>
        GeneralFailure = 0
        <EnumMember()>
        AuthenticationFailure = 1
        <EnumMember()>
        PayloadAlreadyProcessed = 2
        <EnumMember()>
        CustomerNotFound = 3
        <EnumMember()>
        ProductNotFound = 4
    End Enum

End Namespace
