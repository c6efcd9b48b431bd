Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' RALBETO employees. Only the first employee is read, as the default import employee.
''' </summary>
Friend NotInheritable Class clsRalbetoDbEmployee

    ' Table: Employee
    Public Const FieldNameEmployeeID As String = "EmployeeID"

    ' Returns the row with the lowest EmployeeID, or Nothing when the table is empty.
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection) _
      As clsRalbetoDbEmployee.clsRalbetoDrEmployee

        Return GetDataRow(scConnection, Nothing)
    End Function

    ' Returns the row with the lowest EmployeeID within a transaction, or Nothing when the table
    ' is empty.
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction) _
      As clsRalbetoDbEmployee.clsRalbetoDrEmployee

        Dim drEmployee As clsRalbetoDbEmployee.clsRalbetoDrEmployee = Nothing
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [EmployeeID] " & _
              "FROM [Employee]" & _
              " ORDER BY [EmployeeID]"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDbEmployee.clsRalbetoDtEmployee
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            drEmployee = CType(dt.Rows(0), clsRalbetoDbEmployee.clsRalbetoDrEmployee)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataRow: Error retrieving data from table ""Employee"": " & exAny.Message, exAny)
        End Try
        Return drEmployee
    End Function

    ' *** Strongly typed rows and tables ***

    ' *********************************************************************
    '
    '  Strongly typed collection of RalbetoDataRow
    '
    ' *********************************************************************
    Friend Class clsRalbetoDtEmployee
        Inherits System.Data.TypedTableBase(Of clsRalbetoDrEmployee)

        ' Fields
        Private m_dcEmployeeID As DataColumn

        Public Sub New()

            MyBase.New()
            Me.TableName = "Employee"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Public ReadOnly Property EmployeeIDColumn() As DataColumn
            Get
                Return Me.m_dcEmployeeID
            End Get
        End Property

        ''' <summary>
        ''' Creates the columns under the names of the Field constants, which is how Fill maps the
        ''' SELECT results into them.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcEmployeeID = New DataColumn(clsRalbetoDbEmployee.FieldNameEmployeeID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcEmployeeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcEmployeeID)
        End Sub

        ''' <summary>
        ''' Fill creates its rows through this, which is what lets the casts to the typed row
        ''' class succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

            Return New clsRalbetoDrEmployee(builder)
        End Function

        ''' <summary>
        ''' DataTable.Select builds its result array from this type.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type

            Return GetType(clsRalbetoDrEmployee)
        End Function

    End Class

    ' *********************************************************************
    '
    ' Strongly typed table row, containing values of a data record
    '
    ' *********************************************************************
    Friend Class clsRalbetoDrEmployee : Inherits DataRow

        Private m_dtEmployee As clsRalbetoDtEmployee

        Friend Sub New(ByVal rb As DataRowBuilder)

            MyBase.New(rb)
            Me.m_dtEmployee = CType(Me.Table, clsRalbetoDtEmployee)
        End Sub

        Public ReadOnly Property EmployeeID() As Integer
            Get
                Return CType(Me(Me.m_dtEmployee.EmployeeIDColumn), Integer)
            End Get
        End Property

    End Class

End Class
