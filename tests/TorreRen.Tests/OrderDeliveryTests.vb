Imports System.Reflection
Imports TorreRen.Data
Imports Xunit

''' <summary>
''' UpdateInternal rewrites a stored delivery only when Equals reports a difference, and then
''' copies the new values in with CopyFrom.
''' </summary>
Public Class OrderDeliveryTests

    Private Shared ReadOnly s_aProperties As PropertyInfo() = GetType(RALBETOOrderDelivery).GetProperties()

    Private Shared Function Filled() As RALBETOOrderDelivery
        Dim sodDelivery As New RALBETOOrderDelivery
        For Each piProperty As PropertyInfo In s_aProperties
            piProperty.SetValue(sodDelivery, Value(piProperty, 1))
        Next
        Return sodDelivery
    End Function

    ' A value of the property's type that differs for each n.
    Private Shared Function Value(piProperty As PropertyInfo, n As Integer) As Object
        Select Case piProperty.PropertyType
            Case GetType(String) : Return piProperty.Name & n
            Case GetType(Integer) : Return 10 + n
            Case GetType(Decimal) : Return 2.5D + n
            Case GetType(Boolean) : Return n = 1
        End Select
        Throw New NotSupportedException(piProperty.Name)
    End Function

    <Fact>
    Public Sub CopyFrom_TakesEveryValue()
        Dim sodSource As RALBETOOrderDelivery = Filled()
        Dim sodTarget As New RALBETOOrderDelivery

        sodTarget.CopyFrom(sodSource)

        For Each piProperty As PropertyInfo In s_aProperties
            Assert.Equal(piProperty.GetValue(sodSource), piProperty.GetValue(sodTarget))
        Next
    End Sub

    <Fact>
    Public Sub Equals_ComparesEveryValue()
        Dim sodStored As RALBETOOrderDelivery = Filled()
        Assert.True(sodStored.Equals(Filled()))
        Assert.Equal(sodStored.GetHashCode(), Filled().GetHashCode())

        For Each piProperty As PropertyInfo In s_aProperties
            Dim sodChanged As RALBETOOrderDelivery = Filled()
            piProperty.SetValue(sodChanged, Value(piProperty, 2))
            Assert.False(sodStored.Equals(sodChanged), piProperty.Name & " is not compared")
        Next
    End Sub

End Class
