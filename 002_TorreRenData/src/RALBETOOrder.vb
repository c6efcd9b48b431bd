Imports System.ComponentModel
Imports System.Runtime.Serialization

''' <summary>
''' Only members marked DataMember belong to the data contract, and the fixed Namespace and Name
''' keep the contract's identity separate from the .NET type name. DebuggerStepThrough makes the
''' debugger step over every property body here.
''' </summary>
<Serializable()>
<DebuggerStepThrough()>
<DataContract([Namespace]:="http://valtatia.com/TorreRen/Data", Name:="RALBETOOrder")>
Public Class RALBETOOrder
    Implements INotifyPropertyChanged

#Region " Events "
    ''' <summary>
    ''' Each setter raises this only when its comparison finds a change, and always after the field
    ''' is updated, so handlers that read the property see the new value.
    ''' </summary>
    Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
#End Region

#Region " Private Members "
    ''' <summary>
    ''' Starts at -1, meaning the order was never stored; the import sets it to the new ID.
    ''' </summary>
    Private m_intOrderID As Integer = -1
    ''' <summary>
    ''' Like the other fields below except the item list, this holds its type's default (0, Nothing,
    ''' False or Date.MinValue) until a setter runs, because no constructor code fills it.
    ''' </summary>
    Private m_intEmployeeID As Integer
    Private m_intCustomerID As Integer
    ''' <summary>
    ''' Nullable, so having no sales rep is Nothing rather than 0. Its Equals treats two Nothing
    ''' values as equal and Nothing as different from 0, so switching between Nothing and 0 raises
    ''' the event.
    ''' </summary>
    Private m_intSalesRepID As Integer?
    Private m_dtOrderDate As Date
    Private m_dtDespatchDate As Date
    Private m_strOrderNumber As String
    Private m_strOrderNote As String
    Private m_strDeliveryInstructions As String
    Private m_strOrderSource As String
    Private m_strOrderCreationSource As String
    Private m_strInvoiceNumber As String
    Private m_blnUseSpecifiedPrice As Boolean
    Private m_blnActive As Boolean
    ''' <summary>
    ''' The constructor does not create this, so DeliveryDetails is Nothing on a new order until a
    ''' caller assigns one.
    ''' </summary>
    Private m_sodDeliveryDetails As RALBETOOrderDelivery
    Private m_lstOrderItems As List(Of RALBETOOrderItem)
#End Region

    ''' <summary>
    ''' Creates the empty item list, so callers can Add lines to a new order straight away.
    ''' </summary>
    Public Sub New()
        ' When a DataContract or binary serializer rebuilds an order, neither this constructor nor
        ' the -1 initializer above runs. OrderItems and OrderID then hold only what the data
        ' supplied, or Nothing and 0 if the data leaves them out.
        m_lstOrderItems = New List(Of RALBETOOrderItem)
    End Sub

#Region " Public Properties "

    <DataMember()>
    Public Property OrderID As Integer
        Get
            Return m_intOrderID
        End Get
        Set(value As Integer)
            ' Integer.Equals compares values, so assigning the current ID again, such as -1 to a
            ' new order, raises no PropertyChanged.
            If Not m_intOrderID.Equals(value) Then
                m_intOrderID = value
                RaisePropertyChanged("OrderID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property EmployeeID As Integer
        Get
            Return m_intEmployeeID
        End Get
        Set(value As Integer)
            If Not m_intEmployeeID.Equals(value) Then
                m_intEmployeeID = value
                RaisePropertyChanged("EmployeeID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property CustomerID As Integer
        Get
            Return m_intCustomerID
        End Get
        Set(value As Integer)
            If Not m_intCustomerID.Equals(value) Then
                m_intCustomerID = value
                RaisePropertyChanged("CustomerID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property SalesRepID As Integer?
        Get
            Return m_intSalesRepID
        End Get
        Set(value As Integer?)
            If Not m_intSalesRepID.Equals(value) Then
                m_intSalesRepID = value
                RaisePropertyChanged("SalesRepID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property OrderDate As Date
        Get
            Return m_dtOrderDate
        End Get
        Set(value As Date)
            ' Date.Equals compares ticks only and ignores Kind. Assigning the same moment with a
            ' different Kind therefore keeps the old value, including its Kind, and raises
            ' nothing.
            If Not m_dtOrderDate.Equals(value) Then
                m_dtOrderDate = value
                RaisePropertyChanged("OrderDate")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DespatchDate As Date
        Get
            Return m_dtDespatchDate
        End Get
        Set(value As Date)
            If Not m_dtDespatchDate.Equals(value) Then
                m_dtDespatchDate = value
                RaisePropertyChanged("DespatchDate")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property OrderNumber As String
        Get
            Return m_strOrderNumber
        End Get
        Set(value As String)
            ' Strings are compared by reference, not by content. An equal string held in a
            ' different instance, such as one read again from storage, is still stored and raises
            ' the event; only the same instance, or Nothing over Nothing, is skipped.
            If Not Object.ReferenceEquals(m_strOrderNumber, value) Then
                m_strOrderNumber = value
                RaisePropertyChanged("OrderNumber")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property OrderNote As String
        Get
            Return m_strOrderNote
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strOrderNote, value) Then
                m_strOrderNote = value
                RaisePropertyChanged("OrderNote")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DeliveryInstructions As String
        Get
            Return m_strDeliveryInstructions
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strDeliveryInstructions, value) Then
                m_strDeliveryInstructions = value
                RaisePropertyChanged("DeliveryInstructions")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property OrderSource As String
        Get
            Return m_strOrderSource
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strOrderSource, value) Then
                m_strOrderSource = value
                RaisePropertyChanged("OrderSource")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property OrderCreationSource As String
        Get
            Return m_strOrderCreationSource
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strOrderCreationSource, value) Then
                m_strOrderCreationSource = value
                RaisePropertyChanged("OrderCreationSource")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property InvoiceNumber As String
        Get
            Return m_strInvoiceNumber
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strInvoiceNumber, value) Then
                m_strInvoiceNumber = value
                RaisePropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property UseSpecifiedPrice As Boolean
        Get
            Return m_blnUseSpecifiedPrice
        End Get
        Set(value As Boolean)
            ' Boolean compares by value, so only a real flip from False to True or back raises the
            ' event.
            If Not m_blnUseSpecifiedPrice.Equals(value) Then
                m_blnUseSpecifiedPrice = value
                RaisePropertyChanged("UseSpecifiedPrice")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Active As Boolean
        Get
            Return m_blnActive
        End Get
        Set(value As Boolean)
            If Not m_blnActive.Equals(value) Then
                m_blnActive = value
                RaisePropertyChanged("Active")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DeliveryDetails As RALBETOOrderDelivery
        Get
            Return m_sodDeliveryDetails
        End Get
        Set(value As RALBETOOrderDelivery)
            ' This compares by reference even though RALBETOOrderDelivery overrides Equals with
            ' value equality, so a copy with identical values still replaces the old object and
            ' raises the event. Edits made inside the delivery object raise its own
            ' PropertyChanged, not this order's.
            If Not Object.ReferenceEquals(m_sodDeliveryDetails, value) Then
                m_sodDeliveryDetails = value
                RaisePropertyChanged("DeliveryDetails")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property OrderItems As List(Of RALBETOOrderItem)
        Get
            Return m_lstOrderItems
        End Get
        Set(value As List(Of RALBETOOrderItem))
            ' List(Of T) gives no change notice, so Add, Remove or Clear on the current list raise
            ' nothing here; only assigning another list, including Nothing, does.
            If Not Object.ReferenceEquals(m_lstOrderItems, value) Then
                m_lstOrderItems = value
                RaisePropertyChanged("OrderItems")
            End If
        End Set
    End Property

#End Region

#Region " Public Methods "
#End Region

#Region " Protected Methods "
    ''' <summary>
    ''' The name passed must match the property name exactly, or bound views will not refresh.
    ''' </summary>
    Protected Sub RaisePropertyChanged(strProperty As String)
        ' RaiseEvent does nothing when no handler is attached. The sender is always this order, so
        ' one handler can tell several orders apart.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(strProperty))
    End Sub
#End Region

End Class
