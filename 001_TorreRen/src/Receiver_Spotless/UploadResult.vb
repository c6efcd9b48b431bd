Option Strict On
Option Explicit On


Namespace Receiver_Spotless

    ''' <summary>
    ''' The service's answer to Receive. When Successful is False, ErrorType says why; for
    ''' ProductNotFound, FailedProducts lists each product code that failed, or "ID:" plus
    ''' the ProductID for an item sent without a code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.Runtime.Serialization.DataContractAttribute(Name:="UploadResult", [Namespace]:="http://tempuri.org/")>
    Friend Class UploadResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject,
                   System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds undeclared XML elements from the reply so they survive a data contract round trip.
        ''' It is not part of binary serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Successful has no Order, so it is the first element and is required. A reply without it
        ''' fails to deserialize.
        ''' </summary>
        Private SuccessfulField As Boolean

        ''' <summary>
        ''' An enum field defaults to its zero value until set. Because ErrorType is a required
        ''' member, that value is written even when Successful is True.
        ''' </summary>
        Private ErrorTypeField As UploadErrorEnum

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ErrorMessageField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private FailedProductsField As System.Collections.Generic.List(Of String)

        Private OrderIDField As Integer

        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject _
            Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
                Me.extensionDataField = value
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)>
        Friend Property Successful() As Boolean
            Get
                Return Me.SuccessfulField
            End Get
            Set(ByVal value As Boolean)
                If (Me.SuccessfulField.Equals(value) <> True) Then
                    Me.SuccessfulField = value
                    Me.RaisePropertyChanged("Successful")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Callers should read ErrorType only with Successful False. Nothing here stops a
        ''' successful result from carrying a non-default ErrorType.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=1)>
        Friend Property ErrorType() As UploadErrorEnum
            Get
                Return Me.ErrorTypeField
            End Get
            Set(ByVal value As UploadErrorEnum)
                If (Me.ErrorTypeField.Equals(value) <> True) Then
                    Me.ErrorTypeField = value
                    Me.RaisePropertyChanged("ErrorType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A Nothing ErrorMessage is omitted from the XML, so a reader may get Nothing instead of
        ''' an empty string.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=2)>
        Friend Property ErrorMessage() As String
            Get
                Return Me.ErrorMessageField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.ErrorMessageField, value) <> True) Then
                    Me.ErrorMessageField = value
                    Me.RaisePropertyChanged("ErrorMessage")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Omitted when Nothing, so a reader can get Nothing rather than an empty list and should
        ''' check before iterating.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=3)>
        Friend Property FailedProducts() As System.Collections.Generic.List(Of String)
            Get
                Return Me.FailedProductsField
            End Get
            Set(ByVal value As System.Collections.Generic.List(Of String))
                ' The comparison is by reference. Adding to the existing list in place raises no
                ' event, and only assigning a different list instance does.
                If (Object.ReferenceEquals(Me.FailedProductsField, value) <> True) Then
                    Me.FailedProductsField = value
                    Me.RaisePropertyChanged("FailedProducts")
                End If
            End Set
        End Property

        ''' <summary>
        ''' OrderID is required, so it is written as 0 when never set, including on a failed result.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=4)>
        Friend Property OrderID() As Integer
            Get
                Return Me.OrderIDField
            End Get
            Set(ByVal value As Integer)
                If (Me.OrderIDField.Equals(value) <> True) Then
                    Me.OrderIDField = value
                    Me.RaisePropertyChanged("OrderID")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Called only from the setters after a real change. With no handler attached, RaiseEvent
        ''' does nothing.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

End Namespace
