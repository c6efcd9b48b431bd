' Holds one order line (product, quantity, price, notes and line number) as a bindable data
' contract. Each property setter stores its new value and raises PropertyChanged only when that
' value differs from the stored one. Clone writes the fields directly, so it builds a copy without
' raising any events. ToString gives a one-line summary for display or debugging.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<Serializable()>
<DebuggerStepThrough()>
<DataContract([Namespace]:="http://valtatia.com/TorreRen/Data", Name:="RALBETOOrderItem")>
Public Class RALBETOOrderItem
    Implements INotifyPropertyChanged

#Region " Events "
    Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
#End Region

#Region " Private Members "
    Private m_intProductID As Integer = -1
    ''' <summary>
    ''' Unlike ItemType and ItemNotes, this has no initializer and stays Nothing until it is set.
    ''' </summary>
    Private m_strProductCode As String
    Private m_strItemType As String = String.Empty
    Private m_decQty As Decimal
    Private m_strItemNotes As String = String.Empty
    Private m_decPrice As Decimal
    Private m_intSpotlessLineNum As Integer = -1
#End Region

#Region " Public Properties "

    <DataMember()>
    Public Property ProductID As Integer
        Get
            Return m_intProductID
        End Get
        Set(value As Integer)
            ' Integer.Equals compares values, so assigning the current number again raises no
            ' event.
            If Not m_intProductID.Equals(value) Then
                m_intProductID = value
                RaisePropertyChanged("ProductID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ProductCode As String
        Get
            Return m_strProductCode
        End Get
        Set(value As String)
            ' The check compares references, not text. An equal string held in a different
            ' instance still counts as a change and raises the event.
            If Not Object.ReferenceEquals(m_strProductCode, value) Then
                m_strProductCode = value
                RaisePropertyChanged("ProductCode")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ItemType As String
        Get
            Return m_strItemType
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strItemType, value) Then
                m_strItemType = value
                RaisePropertyChanged("ItemType")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Qty As Decimal
        Get
            Return m_decQty
        End Get
        Set(value As Decimal)
            ' Decimal.Equals compares numeric value, so changing 1.0 to 1.00 raises no event.
            If Not m_decQty.Equals(value) Then
                m_decQty = value
                RaisePropertyChanged("Qty")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ItemNotes As String
        Get
            Return m_strItemNotes
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strItemNotes, value) Then
                m_strItemNotes = value
                RaisePropertyChanged("ItemNotes")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Price As Decimal
        Get
            Return m_decPrice
        End Get
        Set(value As Decimal)
            If Not m_decPrice.Equals(value) Then
                m_decPrice = value
                RaisePropertyChanged("Price")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property SpotlessLineNum As Integer
        Get
            Return m_intSpotlessLineNum
        End Get
        Set(value As Integer)
            If Not m_intSpotlessLineNum.Equals(value) Then
                m_intSpotlessLineNum = value
                RaisePropertyChanged("SpotlessLineNum")
            End If
        End Set
    End Property

#End Region

#Region " Public Methods "
    Public Function Clone() As RALBETOOrderItem
        ' The object initializer sets the private fields without going through the setters. The
        ' clone starts with no PropertyChanged subscribers.
        Return New RALBETOOrderItem() With {.m_intProductID = Me.m_intProductID, .m_strProductCode = Me.m_strProductCode, .m_strItemType = Me.m_strItemType,
                                        .m_decQty = Me.m_decQty, .m_strItemNotes = Me.m_strItemNotes, .m_decPrice = Me.m_decPrice,
                                        .m_intSpotlessLineNum = Me.m_intSpotlessLineNum}
    End Function
    Public Overrides Function ToString() As String
        ' With ProductID 5, Qty 2, ProductCode "AB" and Price 3.5 under en-US culture, this gives
        ' "5: 2 x AB @ $3.50". The currency format follows the current culture.
        Return String.Format("{0}: {1} x {2} @ {3:C}", m_intProductID, m_decQty, m_strProductCode, m_decPrice)
    End Function
#End Region

#Region " Protected Methods "
    ''' <summary>
    ''' Callers pass the exact property name so that bindings listening for that name refresh.
    ''' </summary>
    Protected Sub RaisePropertyChanged(strProperty As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(strProperty))
    End Sub
#End Region

End Class
