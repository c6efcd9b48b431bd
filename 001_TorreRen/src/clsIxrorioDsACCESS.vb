'''<summary>
'''Represents a strongly typed in-memory cache of data: the ACCESS table, which the
'''GetDataSet methods of clsIxrorioDbACCESS fill by that table name.
'''</summary>
Friend Class clsIxrorioDsACCESS
    Inherits Global.System.Data.DataSet
    
    Private dtACCESS As clsIxrorioDbACCESS.clsIxrorioDtACCESS
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "ACCESS"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ACCESS.xsd"
        Me.EnforceConstraints = true
        Me.dtACCESS = New clsIxrorioDbACCESS.clsIxrorioDtACCESS()
        MyBase.Tables.Add(Me.dtACCESS)
    End Sub
    
End Class
