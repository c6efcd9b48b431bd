Option Strict On
Option Explicit On


Namespace Receiver_Spotless

    ''' <summary>
    ''' The nonce and challenge text handed out by GetChallenge. Auth is the hash of the
    ''' challenge text and the password; the nonce goes back with Receive.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.Runtime.Serialization.DataContractAttribute(Name:="Challenge", [Namespace]:="http://tempuri.org/")>
    Friend Class Challenge
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject,
                   System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds extra elements from the service so they round-trip. It takes no part in binary
        ''' serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Neither member is required, so a response missing this element leaves it Nothing instead
        ''' of failing.
        ''' </summary>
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
        ''' Omitted from output when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False)>
        Friend Property Nonce() As String
            Get
                Return Me.NonceField
            End Get
            Set(ByVal value As String)
                ' Reference comparison means a new string with identical text still raises
                ' PropertyChanged.
                If (Object.ReferenceEquals(Me.NonceField, value) <> True) Then
                    Me.NonceField = value
                    Me.RaisePropertyChanged("Nonce")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Name maps this property to the Challenge element on the wire, so the XML name differs
        ''' from the property name used in code.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Name:="Challenge", EmitDefaultValue:=False, Order:=1)>
        Friend Property ChallengeMember() As String
            Get
                Return Me.ChallengeMemberField
            End Get
            Set(ByVal value As String)
                ' The event reports ChallengeMember, the code name, not the wire name Challenge.
                If (Object.ReferenceEquals(Me.ChallengeMemberField, value) <> True) Then
                    Me.ChallengeMemberField = value
                    Me.RaisePropertyChanged("ChallengeMember")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Every setter passes its own name here. RaiseEvent is a no-op when no handler is
        ''' attached.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

End Namespace
