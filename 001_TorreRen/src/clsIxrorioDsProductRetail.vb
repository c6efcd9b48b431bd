'''<summary>
'''Represents a strongly typed in-memory cache of data: the ProductRetail table, which the
'''GetDataSet methods of clsIxrorioDbProductRetail fill by that table name.
'''</summary>
Friend Class clsIxrorioDsProductRetail
    Inherits Global.System.Data.DataSet
    
    Private dtProductRetail As clsIxrorioDbProductRetail.clsIxrorioDtProductRetail
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "ProductRetail"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ProductRetail.xsd"
        Me.EnforceConstraints = true
        Me.dtProductRetail = New clsIxrorioDbProductRetail.clsIxrorioDtProductRetail()
        MyBase.Tables.Add(Me.dtProductRetail)
    End Sub
    
End Class
