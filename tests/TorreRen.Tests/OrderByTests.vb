Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' The Sort methods paste the caller's ORDER BY text into their SQL after one of the classes'
''' checks. Each call here has no connection: a clause the check lets through gets as far as the
''' query and fails there for want of a connection, while a refused one fails in the check.
''' </summary>
Public Class OrderByTests

    ''' <summary>
    ''' Every Sort call gets this unset connection, so a clause that passes its check can get no
    ''' further than the query.
    ''' </summary>
    Private Shared ReadOnly s_scNone As SqlConnection = Nothing
    ''' <summary>
    ''' The transaction-taking overloads get this unset transaction, so the same rule holds for
    ''' them.
    ''' </summary>
    Private Shared ReadOnly s_stNone As SqlTransaction = Nothing

    ''' <summary>
    ''' Asserts that the action throws at all, so a Sort that returned quietly fails the test. It
    ''' then follows InnerException down to the innermost exception, so a wrapped failure is judged
    ''' by its root. It returns True only when that root is an InvalidOperationException; any other
    ''' type counts as a refusal by the check.
    ''' </summary>
    Private Shared Function ReachesQuery(aSort As Action) As Boolean
        Dim ex As Exception = Record.Exception(aSort)
        Assert.NotNull(ex)
        While ex.InnerException IsNot Nothing
            ex = ex.InnerException
        End While
        Return TypeOf ex Is InvalidOperationException
    End Function

    ''' <summary>
    ''' Maps a check name to a closure over one Sort overload. The closure captures strOrderBy, so
    ''' the theory can build one action with the clean clause and one with the tampered clause. A
    ''' name with no case falls through to the ArgumentException, so a mistyped InlineData key fails
    ''' the test instead of being skipped.
    ''' </summary>
    Private Shared Function Sort(strCheck As String, strOrderBy As String) As Action
        Select Case strCheck
            Case "OrdersDetails.CheckOrderByTerms" : Return Sub() clsRalbetoDbOrdersDetails.GetDataTableSort(strOrderBy, s_scNone)
            ' These cases also pass a parameter, which reaches the overloads that take one.
            Case "OrdersDetails.CheckOrderByClause" : Return Sub() clsRalbetoDbOrdersDetails.GetDataSetSort(strOrderBy, s_scNone, clsRalbetoDbOrdersDetails.ParamOrderID(1))
            Case "OrdersDetails.CheckOrderBy" : Return Sub() clsRalbetoDbOrdersDetails.GetDataTableSort(strOrderBy, s_scNone, s_stNone)
            Case "SpotlessProcessedOrders.CheckOrderByColumns" : Return Sub() clsRalbetoDbSpotlessProcessedOrders.GetDataSetSort(strOrderBy, s_scNone)
            Case "SpotlessProcessedOrders.CheckOrderBy" : Return Sub() clsRalbetoDbSpotlessProcessedOrders.FillSort(New DataSet, strOrderBy, s_scNone)
            Case "PRODUCT.IsSafeOrderByClause" : Return Sub() clsIxrorioDbPRODUCT.GetDataTableSort(strOrderBy, s_scNone, clsIxrorioDbPRODUCT.ParamfldProductCode("HAM1"))
            Case "PRODUCT.CheckOrderBy" : Return Sub() clsIxrorioDbPRODUCT.GetDataSetSort(strOrderBy, s_scNone, clsIxrorioDbPRODUCT.ParamfldProductCode("HAM1"))
            Case "ProductRetailSpecial.ValidateOrderBy" : Return Sub() clsIxrorioDbProductRetailSpecial.GetDataTableSort(strOrderBy, s_scNone)
            Case "ProductRetailSpecial.CheckProductRetailSpecialOrderBy" : Return Sub() clsIxrorioDbProductRetailSpecial.GetDataTableSort(strOrderBy, s_scNone, s_stNone, clsIxrorioDbProductRetailSpecial.ParamfldProductCode("HAM1"))
            Case "ACCESS.ValidateOrderBy" : Return Sub() clsIxrorioDbACCESS.GetDataTableSort(strOrderBy, s_scNone)
        End Select
        Throw New ArgumentException(strCheck)
    End Function

    ''' <summary>
    ''' Each row pairs a check with columns of its own table: a bracketed name with DESC, then a
    ''' comma and a bare name. This covers quoting, direction and the column separator in one
    ''' clause.
    ''' </summary>
    <Theory>
    <InlineData("OrdersDetails.CheckOrderByTerms", "[OrderID] DESC, ProductID")>
    <InlineData("OrdersDetails.CheckOrderByClause", "[OrderID] DESC, ProductID")>
    <InlineData("OrdersDetails.CheckOrderBy", "[OrderID] DESC, ProductID")>
    <InlineData("SpotlessProcessedOrders.CheckOrderByColumns", "[OrderID] DESC, PayloadID")>
    <InlineData("SpotlessProcessedOrders.CheckOrderBy", "[OrderID] DESC, PayloadID")>
    <InlineData("PRODUCT.IsSafeOrderByClause", "[fldProductDescription] DESC, fldProductCode")>
    <InlineData("PRODUCT.CheckOrderBy", "[fldProductDescription] DESC, fldProductCode")>
    <InlineData("ProductRetailSpecial.ValidateOrderBy", "[fldProductCode] DESC, fldProductRetailSpecialPrice")>
    <InlineData("ProductRetailSpecial.CheckProductRetailSpecialOrderBy", "[fldProductCode] DESC, fldProductRetailSpecialPrice")>
    <InlineData("ACCESS.ValidateOrderBy", "[fldAccessID] DESC, fldAccessDescription")>
    Public Sub ColumnListPasses_InjectionIsRefused(strCheck As String, strOrderBy As String)
        Assert.True(ReachesQuery(Sort(strCheck, strOrderBy)))
        ' Adds a statement break, a DROP and a comment marker to the same clean clause. The test
        ' requires that this clause fail before the query.
        Assert.False(ReachesQuery(Sort(strCheck, strOrderBy & "; DROP TABLE [Orders]--")))
    End Sub

End Class
