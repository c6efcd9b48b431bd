Option Strict On
Option Explicit On


Namespace Receiver_Spotless

    ''' <summary>
    ''' The order as the service receives it. OrderID and SalesRepID are not part of it: the
    ''' service assigns the OrderID.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.Runtime.Serialization.DataContractAttribute(Name:="RALBETOOrder", [Namespace]:="http://tempuri.org/")>
    Friend Class RALBETOOrder
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject,
                   System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Keeps elements the serializer did not map, so an order read and sent again keeps them.
        ''' Binary serialization skips this field.
        ''' </summary>
        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Backs CustomerID, which has no Order and so is written first, ahead of every ordered
        ''' member.
        ''' </summary>
        Private CustomerIDField As Integer

        Private EmployeeIDField As Integer

        ''' <summary>
        ''' Date fields are value types, so an unset one holds Date.MinValue rather than Nothing.
        ''' </summary>
        Private OrderDateField As Date

        Private DespatchDateField As Date

        ''' <summary>
        ''' OptionalField applies to binary deserialization only: older streams without this field
        ''' still load.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private OrderNumberField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private OrderNoteField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private DeliveryInstructionsField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private OrderSourceField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private OrderCreationSourceField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private InvoiceNumberField As String

        ''' <summary>
        ''' Both Boolean fields default to False and, being required, are always written.
        ''' </summary>
        Private UseSpecifiedPriceField As Boolean

        Private ActiveField As Boolean

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private DeliveryDetailsField As RALBETOOrderDelivery

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private OrderItemsField As System.Collections.Generic.List(Of RALBETOOrderItem)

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
        ''' Required, so deserialization fails if the element is absent, and 0 is written when
        ''' unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)>
        Friend Property CustomerID() As Integer
            Get
                Return Me.CustomerIDField
            End Get
            Set(ByVal value As Integer)
                ' Integer Equals compares values, so the event fires once per actual change.
                If (Me.CustomerIDField.Equals(value) <> True) Then
                    Me.CustomerIDField = value
                    Me.RaisePropertyChanged("CustomerID")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=1)>
        Friend Property EmployeeID() As Integer
            Get
                Return Me.EmployeeIDField
            End Get
            Set(ByVal value As Integer)
                If (Me.EmployeeIDField.Equals(value) <> True) Then
                    Me.EmployeeIDField = value
                    Me.RaisePropertyChanged("EmployeeID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required, so an order built without a date sends Date.MinValue instead of leaving the
        ''' element out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=2)>
        Friend Property OrderDate() As Date
            Get
                Return Me.OrderDateField
            End Get
            Set(ByVal value As Date)
                ' DateTime.Equals compares ticks only. Assigning the same instant with a different
                ' Kind neither stores the new Kind nor raises PropertyChanged.
                If (Me.OrderDateField.Equals(value) <> True) Then
                    Me.OrderDateField = value
                    Me.RaisePropertyChanged("OrderDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required like OrderDate, so an unset despatch date also goes out as Date.MinValue.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=3)>
        Friend Property DespatchDate() As Date
            Get
                Return Me.DespatchDateField
            End Get
            Set(ByVal value As Date)
                ' Uses the same tick comparison as OrderDate.
                If (Me.DespatchDateField.Equals(value) <> True) Then
                    Me.DespatchDateField = value
                    Me.RaisePropertyChanged("DespatchDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' EmitDefaultValue False drops the element when the string is Nothing. The optional
        ''' strings through Order 9 behave the same way.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=4)>
        Friend Property OrderNumber() As String
            Get
                Return Me.OrderNumberField
            End Get
            Set(ByVal value As String)
                ' Reference comparison: a new string with identical text still counts as a change
                ' and raises the event.
                If (Object.ReferenceEquals(Me.OrderNumberField, value) <> True) Then
                    Me.OrderNumberField = value
                    Me.RaisePropertyChanged("OrderNumber")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=5)>
        Friend Property OrderNote() As String
            Get
                Return Me.OrderNoteField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.OrderNoteField, value) <> True) Then
                    Me.OrderNoteField = value
                    Me.RaisePropertyChanged("OrderNote")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=6)>
        Friend Property DeliveryInstructions() As String
            Get
                Return Me.DeliveryInstructionsField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.DeliveryInstructionsField, value) <> True) Then
                    Me.DeliveryInstructionsField = value
                    Me.RaisePropertyChanged("DeliveryInstructions")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=7)>
        Friend Property OrderSource() As String
            Get
                Return Me.OrderSourceField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.OrderSourceField, value) <> True) Then
                    Me.OrderSourceField = value
                    Me.RaisePropertyChanged("OrderSource")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=8)>
        Friend Property OrderCreationSource() As String
            Get
                Return Me.OrderCreationSourceField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.OrderCreationSourceField, value) <> True) Then
                    Me.OrderCreationSourceField = value
                    Me.RaisePropertyChanged("OrderCreationSource")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=9)>
        Friend Property InvoiceNumber() As String
            Get
                Return Me.InvoiceNumberField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.InvoiceNumberField, value) <> True) Then
                    Me.InvoiceNumberField = value
                    Me.RaisePropertyChanged("InvoiceNumber")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A required Boolean, so the element is never omitted and False is sent explicitly when
        ''' left unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=10)>
        Friend Property UseSpecifiedPrice() As Boolean
            Get
                Return Me.UseSpecifiedPriceField
            End Get
            Set(ByVal value As Boolean)
                If (Me.UseSpecifiedPriceField.Equals(value) <> True) Then
                    Me.UseSpecifiedPriceField = value
                    Me.RaisePropertyChanged("UseSpecifiedPrice")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Like UseSpecifiedPrice, always written and defaulting to False.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=11)>
        Friend Property Active() As Boolean
            Get
                Return Me.ActiveField
            End Get
            Set(ByVal value As Boolean)
                If (Me.ActiveField.Equals(value) <> True) Then
                    Me.ActiveField = value
                    Me.RaisePropertyChanged("Active")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Omitted when Nothing. Otherwise the object is written through its own data contract.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=12)>
        Friend Property DeliveryDetails() As RALBETOOrderDelivery
            Get
                Return Me.DeliveryDetailsField
            End Get
            Set(ByVal value As RALBETOOrderDelivery)
                ' Replacing the delivery object raises the event. Editing fields of the current
                ' object raises nothing here.
                If (Object.ReferenceEquals(Me.DeliveryDetailsField, value) <> True) Then
                    Me.DeliveryDetailsField = value
                    Me.RaisePropertyChanged("DeliveryDetails")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Last in order. When the list is Nothing no items element is written at all.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=13)>
        Friend Property OrderItems() As System.Collections.Generic.List(Of RALBETOOrderItem)
            Get
                Return Me.OrderItemsField
            End Get
            Set(ByVal value As System.Collections.Generic.List(Of RALBETOOrderItem))
                ' Adding or removing entries in the held list raises nothing here; only assigning
                ' a different list instance does.
                If (Object.ReferenceEquals(Me.OrderItemsField, value) <> True) Then
                    Me.OrderItemsField = value
                    Me.RaisePropertyChanged("OrderItems")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Each setter passes its own property name. With no handlers attached, RaiseEvent does
        ''' nothing.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

End Namespace
