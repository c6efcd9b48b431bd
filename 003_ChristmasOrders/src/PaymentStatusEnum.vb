''' <summary>
''' Order payment states; Unpaid is zero, the default for a new value.
''' </summary>
Public Enum PaymentStatusEnum
    Unpaid = 0
    Processing = 1
    Paid = 2
End Enum
