' Declares a SOAP service contract with three operations, GetChallenge, Receive and
' ReceiveIgnoreMissing. Each takes one request message and returns one response message. It also
' declares the error codes the service can report in serialized form.
Option Infer Off

Imports System.Runtime.Serialization

Namespace Receiver_General

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    <ServiceModel.ServiceContract(ConfigurationName:="Receiver_General.ReceiveSoap")>
    Friend Interface ReceiveSoap

        ''' <summary>
        ''' The Action URI is what SOAP dispatch matches a message against, and ReplyAction "*"
        ''' leaves the reply action unfixed.
        ''' </summary>
        <ServiceModel.OperationContract(Action:="http://tempuri.org/GetChallenge", ReplyAction:="*")>
        Function GetChallenge(request As GetChallengeRequest) As GetChallengeResponse

        <ServiceModel.OperationContract(Action:="http://tempuri.org/Receive", ReplyAction:="*")>
        Function Receive(request As ReceiveRequest) As ReceiveResponse

        ''' <summary>
        ''' Has the same shape as Receive but its own action, so the two calls are told apart by
        ''' action alone.
        ''' </summary>
        <ServiceModel.OperationContract(Action:="http://tempuri.org/ReceiveIgnoreMissing", ReplyAction:="*")>
        Function ReceiveIgnoreMissing(request As ReceiveIgnoreMissingRequest) As ReceiveIgnoreMissingResponse
    End Interface

    ''' <summary>
    ''' Data contract enums go on the wire by member name, so renaming a member changes the
    ''' serialized form even if its number stays the same.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>
    <DataContract(Name:="UploadErrorEnum", [Namespace]:="http://tempuri.org/")>
    Friend Enum UploadErrorEnum As Integer
        ''' <summary>
        ''' GeneralFailure is 0, the default value of an unset field of this enum.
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
