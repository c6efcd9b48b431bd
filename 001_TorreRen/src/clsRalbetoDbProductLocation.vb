Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' RALBETO product locations. Only the first location is read, as the default import location.
''' </summary>
Friend NotInheritable Class clsRalbetoDbProductLocation

    ' Table: ProductLocation
    Public Const FieldNameProductLocationID As String = "ProductLocationID"

    ' Returns the row with the lowest ProductLocationID, or Nothing when the table is empty.
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection) _
      As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation

        Return GetDataRow(scConnection, Nothing)
    End Function

    ' Returns the row with the lowest ProductLocationID within a transaction, or Nothing when the table
    ' is empty.
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction) _
      As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation

        Dim drProductLocation As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation = Nothing
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = _
              "SELECT [ProductLocationID] " & _
              "FROM [ProductLocation]" & _
              " ORDER BY [ProductLocationID]"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                Using da As New SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            drProductLocation = CType(dt.Rows(0), clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " & exAny.Message, exAny)
        End Try
        Return drProductLocation
    End Function

    ' *** Strongly typed rows and tables ***

    ' *********************************************************************
    '
    '  Strongly typed collection of RalbetoDataRow
    '
    ' *********************************************************************
    Friend Class clsRalbetoDtProductLocation
        Inherits System.Data.TypedTableBase(Of clsRalbetoDrProductLocation)

        ' Fields
        Private m_dcProductLocationID As DataColumn

        Public Sub New()

            MyBase.New()
            Me.TableName = "ProductLocation"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Public ReadOnly Property ProductLocationIDColumn() As DataColumn
            Get
                Return Me.m_dcProductLocationID
            End Get
        End Property

        ''' <summary>
        ''' Creates the columns under the names of the Field constants, which is how Fill maps the
        ''' SELECT results into them.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcProductLocationID = New DataColumn(clsRalbetoDbProductLocation.FieldNameProductLocationID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcProductLocationID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductLocationID)
        End Sub

        ''' <summary>
        ''' Fill creates its rows through this, which is what lets the casts to the typed row
        ''' class succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

            Return New clsRalbetoDrProductLocation(builder)
        End Function

        ''' <summary>
        ''' DataTable.Select builds its result array from this type.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type

            Return GetType(clsRalbetoDrProductLocation)
        End Function

    End Class

    ' *********************************************************************
    '
    ' Strongly typed table row, containing values of a data record
    '
    ' *********************************************************************
    Friend Class clsRalbetoDrProductLocation : Inherits DataRow

        Private m_dtProductLocation As clsRalbetoDtProductLocation

        Friend Sub New(ByVal rb As DataRowBuilder)

            MyBase.New(rb)
            Me.m_dtProductLocation = CType(Me.Table, clsRalbetoDtProductLocation)
        End Sub

        Public ReadOnly Property ProductLocationID() As Integer
            Get
                Return CType(Me(Me.m_dtProductLocation.ProductLocationIDColumn), Integer)
            End Get
        End Property

    End Class

End Class
