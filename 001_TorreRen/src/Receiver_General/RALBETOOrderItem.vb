Option Strict On
Option Explicit On


Namespace Receiver_General

    ''' <summary>
    ''' One order line. ProductCode is used when set; otherwise the service looks the product up
    ''' by ProductID.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.Runtime.Serialization.DataContractAttribute(Name:="RALBETOOrderItem", [Namespace]:="http://tempuri.org/")>
    Friend Class RALBETOOrderItem
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject,
                   System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds elements the data contract serializer read but this class does not declare, so
        ''' they are written back out when the item is sent again. NonSerialized keeps the field out
        ''' of the [Serializable] binary form only.
        ''' </summary>
        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Backs ProductID, which has no Order and so is written before every ordered member.
        ''' </summary>
        Private ProductIDField As Integer

        ''' <summary>
        ''' OptionalField lets binary deserialization succeed when an older stream lacks this field.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ProductCodeField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ItemTypeField As String

        Private QtyField As Decimal

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ItemNotesField As String

        Private PriceField As Decimal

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
        ''' IsRequired makes deserialization fail when the element is absent. A zero ProductID is
        ''' still written, because required members are always emitted.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)>
        Friend Property ProductID() As Integer
            Get
                Return Me.ProductIDField
            End Get
            Set(ByVal value As Integer)
                ' The setter compares before storing, so PropertyChanged fires only on a real
                ' change. Setting the same value twice raises one event.
                If (Me.ProductIDField.Equals(value) <> True) Then
                    Me.ProductIDField = value
                    Me.RaisePropertyChanged("ProductID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' EmitDefaultValue False drops the element when ProductCode is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=1)>
        Friend Property ProductCode() As String
            Get
                Return Me.ProductCodeField
            End Get
            Set(ByVal value As String)
                ' Strings are compared by reference, not by content. Assigning a new string with
                ' the same text still raises PropertyChanged, while assigning Nothing over Nothing
                ' does not.
                If (Object.ReferenceEquals(Me.ProductCodeField, value) <> True) Then
                    Me.ProductCodeField = value
                    Me.RaisePropertyChanged("ProductCode")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=2)>
        Friend Property ItemType() As String
            Get
                Return Me.ItemTypeField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.ItemTypeField, value) <> True) Then
                    Me.ItemTypeField = value
                    Me.RaisePropertyChanged("ItemType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required, so a Qty of 0 is still sent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=3)>
        Friend Property Qty() As Decimal
            Get
                Return Me.QtyField
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares the numeric value only. Setting 2.50 when 2.5 is stored
                ' raises no event and keeps 2.5 with its original scale.
                If (Me.QtyField.Equals(value) <> True) Then
                    Me.QtyField = value
                    Me.RaisePropertyChanged("Qty")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Dropped from the message when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=4)>
        Friend Property ItemNotes() As String
            Get
                Return Me.ItemNotesField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.ItemNotesField, value) <> True) Then
                    Me.ItemNotesField = value
                    Me.RaisePropertyChanged("ItemNotes")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required like Qty, so an unset Price goes out as 0 rather than being left off.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=5)>
        Friend Property Price() As Decimal
            Get
                Return Me.PriceField
            End Get
            Set(ByVal value As Decimal)
                ' Uses the same value comparison as Qty, so trailing zeros alone never count as a
                ' change.
                If (Me.PriceField.Equals(value) <> True) Then
                    Me.PriceField = value
                    Me.RaisePropertyChanged("Price")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Every setter funnels through here with its own property name. RaiseEvent does nothing
        ''' when no handler is attached.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

End Namespace
