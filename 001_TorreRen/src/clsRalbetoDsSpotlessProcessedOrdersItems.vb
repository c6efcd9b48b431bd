'''<summary>
'''Represents a strongly typed in-memory cache of data: the SpotlessProcessedOrdersItems table, which the
'''GetDataSet methods of clsRalbetoDbSpotlessProcessedOrdersItems fill by that table name.
'''</summary>
Friend Class clsRalbetoDsSpotlessProcessedOrdersItems
    Inherits Global.System.Data.DataSet
    
    Private dtSpotlessProcessedOrdersItems As clsRalbetoDbSpotlessProcessedOrdersItems.clsRalbetoDtSpotlessProcessedOrdersItems
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "SpotlessProcessedOrdersItems"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SpotlessProcessedOrdersItems.xsd"
        Me.EnforceConstraints = true
        Me.dtSpotlessProcessedOrdersItems = New clsRalbetoDbSpotlessProcessedOrdersItems.clsRalbetoDtSpotlessProcessedOrdersItems()
        MyBase.Tables.Add(Me.dtSpotlessProcessedOrdersItems)
    End Sub
    
End Class
