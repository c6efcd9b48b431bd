Option Strict On
Option Explicit On


Partial Public Class StripePayment
End Class
