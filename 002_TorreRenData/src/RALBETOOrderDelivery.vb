Imports System.ComponentModel
Imports System.Runtime.Serialization

''' <summary>
''' Same contract setup as RALBETOOrder: only DataMember properties are serialized, under the fixed
''' Namespace and Name, and the debugger steps over the members.
''' </summary>
<Serializable()>
<DebuggerStepThrough()>
<DataContract([Namespace]:="http://valtatia.com/TorreRen/Data", Name:="RALBETOOrderDelivery")>
Public Class RALBETOOrderDelivery
    Implements INotifyPropertyChanged

#Region " Events "
    ''' <summary>
    ''' Raised after the field is updated and only when the setter's comparison finds a change.
    ''' CopyFrom raises it once for each member that differs, in its assignment order.
    ''' </summary>
    Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
#End Region

#Region " Private Members "
    ''' <summary>
    ''' No constructor is declared, so every field starts at its type's default (0, Nothing or
    ''' False) until it is set.
    ''' </summary>
    Private m_intOnlineOrderID As Integer
    Private m_strEmail As String
    Private m_strCompanyName As String
    Private m_strFirstName As String
    Private m_strLastName As String
    Private m_strAddress1 As String
    Private m_strAddress2 As String
    Private m_strCity As String
    Private m_strState As String
    Private m_strCountry As String
    Private m_strPostcode As String
    Private m_strPhone As String
    Private m_blnAllowMarketing As Boolean
    Private m_blnCompleted As Boolean
    Private m_blnPaid As Boolean
    Private m_strPaymentReference As String
    ''' <summary>
    ''' Decimal equality compares numeric value, not scale. With 10.5 stored, assigning 10.50 raises
    ''' nothing and the stored value keeps its single decimal, which shows if it is later formatted
    ''' as it stands.
    ''' </summary>
    Private m_decPaymentAmount As Decimal
#End Region

#Region " Public Properties "

    <DataMember()>
    Public Property OnlineOrderID As Integer
        Get
            Return m_intOnlineOrderID
        End Get
        Set(value As Integer)
            ' OnlineOrderID starts at 0, so assigning 0 to a new instance raises nothing; unlike
            ' RALBETOOrder.OrderID there is no -1 start value.
            If Not m_intOnlineOrderID.Equals(value) Then
                m_intOnlineOrderID = value
                RaisePropertyChanged("OnlineOrderID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Email As String
        Get
            Return m_strEmail
        End Get
        Set(value As String)
            ' Strings compare by reference here, while Equals below compares them by content.
            ' Assigning an equal string from another instance therefore raises PropertyChanged,
            ' although Equals on the whole object would give the same answer as before.
            If Not Object.ReferenceEquals(m_strEmail, value) Then
                m_strEmail = value
                RaisePropertyChanged("Email")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property CompanyName As String
        Get
            Return m_strCompanyName
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strCompanyName, value) Then
                m_strCompanyName = value
                RaisePropertyChanged("CompanyName")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property FirstName As String
        Get
            Return m_strFirstName
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strFirstName, value) Then
                m_strFirstName = value
                RaisePropertyChanged("FirstName")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property LastName As String
        Get
            Return m_strLastName
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strLastName, value) Then
                m_strLastName = value
                RaisePropertyChanged("LastName")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Address1 As String
        Get
            Return m_strAddress1
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strAddress1, value) Then
                m_strAddress1 = value
                RaisePropertyChanged("Address1")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Address2 As String
        Get
            Return m_strAddress2
        End Get
        Set(value As String)
            ' Nothing and String.Empty are different references, so the setter stores and
            ' announces a switch from one to the other.
            If Not Object.ReferenceEquals(m_strAddress2, value) Then
                m_strAddress2 = value
                RaisePropertyChanged("Address2")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property City As String
        Get
            Return m_strCity
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strCity, value) Then
                m_strCity = value
                RaisePropertyChanged("City")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property State As String
        Get
            Return m_strState
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strState, value) Then
                m_strState = value
                RaisePropertyChanged("State")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Country As String
        Get
            Return m_strCountry
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strCountry, value) Then
                m_strCountry = value
                RaisePropertyChanged("Country")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Postcode As String
        Get
            Return m_strPostcode
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strPostcode, value) Then
                m_strPostcode = value
                RaisePropertyChanged("Postcode")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Phone As String
        Get
            Return m_strPhone
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strPhone, value) Then
                m_strPhone = value
                RaisePropertyChanged("Phone")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property AllowMarketing As Boolean
        Get
            Return m_blnAllowMarketing
        End Get
        Set(value As Boolean)
            ' Boolean setters raise the event only on a real flip between False and True.
            If Not m_blnAllowMarketing.Equals(value) Then
                m_blnAllowMarketing = value
                RaisePropertyChanged("AllowMarketing")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Completed As Boolean
        Get
            Return m_blnCompleted
        End Get
        Set(value As Boolean)
            If Not m_blnCompleted.Equals(value) Then
                m_blnCompleted = value
                RaisePropertyChanged("Completed")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Paid As Boolean
        Get
            Return m_blnPaid
        End Get
        Set(value As Boolean)
            If Not m_blnPaid.Equals(value) Then
                m_blnPaid = value
                RaisePropertyChanged("Paid")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property PaymentReference As String
        Get
            Return m_strPaymentReference
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(m_strPaymentReference, value) Then
                m_strPaymentReference = value
                RaisePropertyChanged("PaymentReference")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property PaymentAmount As Decimal
        Get
            Return m_decPaymentAmount
        End Get
        Set(value As Decimal)
            ' The field starts at 0, so a first assignment of 0 raises nothing; as noted on the
            ' field, a change of scale alone is not a change.
            If Not m_decPaymentAmount.Equals(value) Then
                m_decPaymentAmount = value
                RaisePropertyChanged("PaymentAmount")
            End If
        End Set
    End Property

#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Copies every value of soDelivery into this instance through the properties, so
    ''' PropertyChanged is raised for each value that differs.
    ''' </summary>
    Public Sub CopyFrom(soDelivery As RALBETOOrderDelivery)
        ' soDelivery must not be Nothing: the first read throws NullReferenceException before any
        ' member changes. Strings are taken by reference, so both objects share the same immutable
        ' string instances. Afterwards Equals(soDelivery) is True, because every member that
        ' Equals compares is assigned here. Passing this instance itself changes nothing and
        ' raises no event.
        OnlineOrderID = soDelivery.OnlineOrderID
        Email = soDelivery.Email
        CompanyName = soDelivery.CompanyName
        FirstName = soDelivery.FirstName
        LastName = soDelivery.LastName
        Address1 = soDelivery.Address1
        Address2 = soDelivery.Address2
        City = soDelivery.City
        State = soDelivery.State
        Country = soDelivery.Country
        Postcode = soDelivery.Postcode
        Phone = soDelivery.Phone
        AllowMarketing = soDelivery.AllowMarketing
        Completed = soDelivery.Completed
        Paid = soDelivery.Paid
        PaymentReference = soDelivery.PaymentReference
        PaymentAmount = soDelivery.PaymentAmount
    End Sub
    ''' <summary>
    ''' Value equality over every member; strings compare ordinally and Nothing differs from an
    ''' empty string.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        ' TryCast accepts RALBETOOrderDelivery and any class derived from it; Nothing or any other
        ' type gives False without comparing members.
        Dim sodOther As RALBETOOrderDelivery = TryCast(obj, RALBETOOrderDelivery)
        If sodOther Is Nothing Then Return False
        ' AndAlso stops at the first member that differs. Shared String.Equals accepts Nothing on
        ' either side and is case-sensitive, so a City of 'north' differs from 'North'. Decimal =
        ' compares value, so a PaymentAmount of 12.5 equals 12.50.
        Return m_intOnlineOrderID = sodOther.m_intOnlineOrderID AndAlso
               String.Equals(m_strEmail, sodOther.m_strEmail) AndAlso
               String.Equals(m_strCompanyName, sodOther.m_strCompanyName) AndAlso
               String.Equals(m_strFirstName, sodOther.m_strFirstName) AndAlso
               String.Equals(m_strLastName, sodOther.m_strLastName) AndAlso
               String.Equals(m_strAddress1, sodOther.m_strAddress1) AndAlso
               String.Equals(m_strAddress2, sodOther.m_strAddress2) AndAlso
               String.Equals(m_strCity, sodOther.m_strCity) AndAlso
               String.Equals(m_strState, sodOther.m_strState) AndAlso
               String.Equals(m_strCountry, sodOther.m_strCountry) AndAlso
               String.Equals(m_strPostcode, sodOther.m_strPostcode) AndAlso
               String.Equals(m_strPhone, sodOther.m_strPhone) AndAlso
               m_blnAllowMarketing = sodOther.m_blnAllowMarketing AndAlso
               m_blnCompleted = sodOther.m_blnCompleted AndAlso
               m_blnPaid = sodOther.m_blnPaid AndAlso
               String.Equals(m_strPaymentReference, sodOther.m_strPaymentReference) AndAlso
               m_decPaymentAmount = sodOther.m_decPaymentAmount
    End Function
    ''' <summary>
    ''' Uses only OnlineOrderID and Email, both of which Equals also compares, so equal objects
    ''' always hash alike. A Nothing Email hashes like String.Empty, giving the same hash to objects
    ''' that Equals still tells apart, which is allowed. Both members have public setters, so
    ''' changing either while the instance is a Dictionary key or a HashSet member leaves it under
    ''' its old hash, and lookups then miss it.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        ' Xor of the ID with the string hash. For an OnlineOrderID of 0 the result is just the
        ' Email hash, since 0 Xor h = h.
        Return m_intOnlineOrderID Xor If(m_strEmail, String.Empty).GetHashCode()
    End Function
#End Region

#Region " Protected Methods "
    ''' <summary>
    ''' The name passed must match the property name exactly, or bound views will not refresh.
    ''' </summary>
    Protected Sub RaisePropertyChanged(strProperty As String)
        ' With no handler attached, RaiseEvent does nothing. The sender is always this delivery
        ' object, not the order that holds it.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(strProperty))
    End Sub
#End Region

End Class
