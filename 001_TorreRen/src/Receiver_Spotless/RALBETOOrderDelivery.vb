Option Strict On
Option Explicit On


Namespace Receiver_Spotless

    ''' <summary>
    ''' Delivery and payment details of an online order; the same fields as
    ''' TorreRen.Data.RALBETOOrderDelivery.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.Runtime.Serialization.DataContractAttribute(Name:="RALBETOOrderDelivery", [Namespace]:="http://tempuri.org/")>
    Friend Class RALBETOOrderDelivery
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject,
                   System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds any XML elements the data contract does not declare, so a round trip through the
        ''' data contract serializer keeps them. NonSerialized leaves it out of the binary path that
        ''' the Serializable attribute enables.
        ''' </summary>
        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Unlike the String fields, this value-type field has no OptionalField mark. That matches
        ''' its IsRequired contract member.
        ''' </summary>
        Private OnlineOrderIDField As Integer

        ''' <summary>
        ''' OptionalField lets binary deserialization accept a stream that lacks this field and
        ''' leave it Nothing. Every String field here carries the same mark.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private EmailField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private CompanyNameField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private FirstNameField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private LastNameField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private Address1Field As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private Address2Field As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private CityField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private StateField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private CountryField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private PostcodeField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private PhoneField As String

        ''' <summary>
        ''' AllowMarketing, Completed, Paid and PaymentAmount have no OptionalField mark and are
        ''' required contract members. Their values, False and 0 included, are therefore always
        ''' written.
        ''' </summary>
        Private AllowMarketingField As Boolean

        Private CompletedField As Boolean

        Private PaidField As Boolean

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private PaymentReferenceField As String

        Private PaymentAmountField As Decimal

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
        ''' IsRequired with no Order: members without an Order come before ordered ones, so this is
        ''' the first element written. Reading data that lacks it throws instead of leaving 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)>
        Friend Property OnlineOrderID() As Integer
            Get
                Return Me.OnlineOrderIDField
            End Get
            Set(ByVal value As Integer)
                ' Integer.Equals compares values, so assigning the ID already held stores nothing
                ' and raises no event.
                If (Me.OnlineOrderIDField.Equals(value) <> True) Then
                    Me.OnlineOrderIDField = value
                    Me.RaisePropertyChanged("OnlineOrderID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' With EmitDefaultValue False, a Nothing Email writes no element, and data without the
        ''' element leaves it Nothing. An empty string is not Nothing and is still written. Order 1
        ''' places it right after OnlineOrderID.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=1)>
        Friend Property Email() As String
            Get
                Return Me.EmailField
            End Get
            Set(ByVal value As String)
                ' ReferenceEquals compares instances, not text. A distinct String with the same
                ' characters is still stored and raises PropertyChanged, while Nothing over
                ' Nothing raises nothing. Every String setter below behaves the same way.
                If (Object.ReferenceEquals(Me.EmailField, value) <> True) Then
                    Me.EmailField = value
                    ' The event fires after the field is assigned, so a handler that reads Email
                    ' already sees the new value.
                    Me.RaisePropertyChanged("Email")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=2)>
        Friend Property CompanyName() As String
            Get
                Return Me.CompanyNameField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.CompanyNameField, value) <> True) Then
                    Me.CompanyNameField = value
                    Me.RaisePropertyChanged("CompanyName")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=3)>
        Friend Property FirstName() As String
            Get
                Return Me.FirstNameField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.FirstNameField, value) <> True) Then
                    Me.FirstNameField = value
                    Me.RaisePropertyChanged("FirstName")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=4)>
        Friend Property LastName() As String
            Get
                Return Me.LastNameField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.LastNameField, value) <> True) Then
                    Me.LastNameField = value
                    Me.RaisePropertyChanged("LastName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Address1 and Address2 are separate optional members. Nothing here joins them or requires
        ''' Address1 before Address2.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=5)>
        Friend Property Address1() As String
            Get
                Return Me.Address1Field
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.Address1Field, value) <> True) Then
                    Me.Address1Field = value
                    Me.RaisePropertyChanged("Address1")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=6)>
        Friend Property Address2() As String
            Get
                Return Me.Address2Field
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.Address2Field, value) <> True) Then
                    Me.Address2Field = value
                    Me.RaisePropertyChanged("Address2")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=7)>
        Friend Property City() As String
            Get
                Return Me.CityField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.CityField, value) <> True) Then
                    Me.CityField = value
                    Me.RaisePropertyChanged("City")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The Order values run 1 to 16 without gaps. Element position in the XML follows them, so
        ''' a reorder changes the wire layout both sides must agree on.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=8)>
        Friend Property State() As String
            Get
                Return Me.StateField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.StateField, value) <> True) Then
                    Me.StateField = value
                    Me.RaisePropertyChanged("State")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=9)>
        Friend Property Country() As String
            Get
                Return Me.CountryField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.CountryField, value) <> True) Then
                    Me.CountryField = value
                    Me.RaisePropertyChanged("Country")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=10)>
        Friend Property Postcode() As String
            Get
                Return Me.PostcodeField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.PostcodeField, value) <> True) Then
                    Me.PostcodeField = value
                    Me.RaisePropertyChanged("Postcode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Phone is optional like the other contact strings. No format is checked on assignment.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=11)>
        Friend Property Phone() As String
            Get
                Return Me.PhoneField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.PhoneField, value) <> True) Then
                    Me.PhoneField = value
                    Me.RaisePropertyChanged("Phone")
                End If
            End Set
        End Property

        ''' <summary>
        ''' As a required Boolean, False is written as an element rather than omitted, and data
        ''' missing the element fails to deserialize.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=12)>
        Friend Property AllowMarketing() As Boolean
            Get
                Return Me.AllowMarketingField
            End Get
            Set(ByVal value As Boolean)
                If (Me.AllowMarketingField.Equals(value) <> True) Then
                    Me.AllowMarketingField = value
                    Me.RaisePropertyChanged("AllowMarketing")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Completed and Paid are independent flags. No code here ties either one to the other or
        ''' to PaymentAmount.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=13)>
        Friend Property Completed() As Boolean
            Get
                Return Me.CompletedField
            End Get
            Set(ByVal value As Boolean)
                If (Me.CompletedField.Equals(value) <> True) Then
                    Me.CompletedField = value
                    Me.RaisePropertyChanged("Completed")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=14)>
        Friend Property Paid() As Boolean
            Get
                Return Me.PaidField
            End Get
            Set(ByVal value As Boolean)
                If (Me.PaidField.Equals(value) <> True) Then
                    Me.PaidField = value
                    Me.RaisePropertyChanged("Paid")
                End If
            End Set
        End Property

        ''' <summary>
        ''' PaymentReference is optional and omitted when Nothing, even when Paid is True. No check
        ''' here links the two.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=15)>
        Friend Property PaymentReference() As String
            Get
                Return Me.PaymentReferenceField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.PaymentReferenceField, value) <> True) Then
                    Me.PaymentReferenceField = value
                    Me.RaisePropertyChanged("PaymentReference")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Order 16 is the last position. A new member needs a higher Order to keep the existing
        ''' element positions.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=16)>
        Friend Property PaymentAmount() As Decimal
            Get
                Return Me.PaymentAmountField
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value and ignores scale. With 10.5 stored,
                ' assigning 10.50 makes Equals return True, so the field keeps 10.5 and no event
                ' fires.
                If (Me.PaymentAmountField.Equals(value) <> True) Then
                    Me.PaymentAmountField = value
                    Me.RaisePropertyChanged("PaymentAmount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The event is Public while the properties are Friend. Handlers receive the literal name
        ''' passed by each setter.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Only the setters call this, and only after a real change. RaiseEvent does nothing when
        ''' no handler is attached, so no null check is needed. The names are string literals and
        ''' must match the property names by hand.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

End Namespace
