' Exceptions raised while importing an order, each keeping the failing order so a handler can read
' it back through Order. Subclasses fix the message for an already-processed payload and an
' unknown customer. The products case also keeps the items that were not found and builds its
' message from them.
Imports TorreRen.Data

Public Class RALBETOImportException
    Inherits Exception

    Private m_sOrder As Data.RALBETOOrder

    ''' <summary>
    ''' The order is stored as given without any check, so Order returns Nothing if Nothing was
    ''' passed in.
    ''' </summary>
    Public Sub New(strMessage As String, soOrder As Data.RALBETOOrder)
        MyBase.New(strMessage)
        m_sOrder = soOrder
    End Sub

    Public ReadOnly Property Order As Data.RALBETOOrder
        Get
            Return m_sOrder
        End Get
    End Property

End Class

Public Class RALBETOImportPayloadAlreadyProcessedException
    Inherits RALBETOImportException

    Public Sub New(soOrder As Data.RALBETOOrder)
        MyBase.New("Payload already processed.", soOrder)
    End Sub

End Class

Public Class RALBETOImportCustomerNotFoundException
    Inherits RALBETOImportException

    Public Sub New(soOrder As Data.RALBETOOrder)
        ' The message reads soOrder.CustomerID, so this constructor needs a non-Nothing order,
        ' unlike the base class.
        MyBase.New("Customer ID not found: " & soOrder.CustomerID, soOrder)
    End Sub

End Class

Public Class RALBETOImportProductsNotFoundException
    Inherits RALBETOImportException

    Private m_lstItems As List(Of RALBETOOrderItem)

    Public Sub New(soOrder As Data.RALBETOOrder, lstItems As List(Of RALBETOOrderItem))
        MyBase.New(CompileErrorString(lstItems), soOrder)
        m_lstItems = lstItems
    End Sub

    ''' <summary>
    ''' Each item is named by its ProductCode, or by "ID:" plus ProductID when the code is empty.
    ''' For example, codes "A" and "" with ID 7 give "Products not found: A, ID:7". One entry or an
    ''' empty list uses the singular wording, and an empty list ends with nothing after the colon.
    ''' </summary>
    Private Shared Function CompileErrorString(lstItems As List(Of RALBETOOrderItem)) As String
        Dim lstErrors As New List(Of String)
        For Each o As RALBETOOrderItem In lstItems
            If String.IsNullOrEmpty(o.ProductCode) Then
                lstErrors.Add("ID:" & o.ProductID)
            Else
                lstErrors.Add(o.ProductCode)
            End If
        Next o
        If lstErrors.Count > 1 Then
            Return "Products not found: " & String.Join(", ", lstErrors.ToArray)
        Else
            Return "Product not found: " & String.Join(", ", lstErrors.ToArray)
        End If
    End Function

    Public ReadOnly Property OrderItems As List(Of RALBETOOrderItem)
        Get
            Return m_lstItems
        End Get
    End Property

End Class
