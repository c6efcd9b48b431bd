' Carries a nonce and a challenge string as a data contract named Challenge, so the data contract
' serializer can read and write it. Elements the contract does not know are kept in ExtensionData
' and written back out. Each setter raises PropertyChanged only when it receives a different
' string reference.
Option Strict On
Option Explicit On


Namespace Receiver_General

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.Runtime.Serialization.DataContractAttribute(Name:="Challenge", [Namespace]:="http://tempuri.org/")>
    Friend Class Challenge
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject,
                   System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' NonSerialized keeps this field out of serialization through the Serializable attribute,
        ''' while the data contract path reaches it through the IExtensibleDataObject interface.
        ''' </summary>
        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private NonceField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ChallengeMemberField As String

        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject _
            Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' EmitDefaultValue False omits the element when the value is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False)>
        Friend Property Nonce() As String
            Get
                Return Me.NonceField
            End Get
            Set(ByVal value As String)
                ' The comparison is by reference, so assigning an equal string held in another
                ' instance still counts as a change and raises the event.
                If (Object.ReferenceEquals(Me.NonceField, value) <> True) Then
                    Me.NonceField = value
                    Me.RaisePropertyChanged("Nonce")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The wire element is named Challenge rather than ChallengeMember. Order 1 writes it after
        ''' Nonce, which keeps the default order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Name:="Challenge", EmitDefaultValue:=False, Order:=1)>
        Friend Property ChallengeMember() As String
            Get
                Return Me.ChallengeMemberField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.ChallengeMemberField, value) <> True) Then
                    Me.ChallengeMemberField = value
                    Me.RaisePropertyChanged("ChallengeMember")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' With no handlers attached RaiseEvent does nothing, so setters work before anyone
            ' subscribes.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub


    End Class

End Namespace
