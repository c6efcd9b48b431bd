Option Strict On

Namespace DatabaseUpgrade

    ''' <summary>
    ''' A database schema: its tables, each with its columns. Loaded from the schema XML
    ''' (Schema.LoadSchema) or read from a live database (Schema.GetDatabaseSchema).
    ''' </summary>
    Public Class Database

        Public ReadOnly Property Tables As New List(Of Table)

        ''' <summary>
        ''' Table names compare case-insensitively, as SQL Server's default collation does.
        ''' </summary>
        Friend Function FindTable(strName As String) As Table
            Return Tables.Find(Function(tTable) String.Equals(tTable.Name, strName, StringComparison.OrdinalIgnoreCase))
        End Function

    End Class

    Public Class Table

        Public Property Name As String
        Public ReadOnly Property Columns As New List(Of Column)

        Friend Function FindColumn(strName As String) As Column
            Return Columns.Find(Function(cColumn) String.Equals(cColumn.Name, strName, StringComparison.OrdinalIgnoreCase))
        End Function

    End Class

    Public Class Column

        Public Property Name As String
        ''' <summary>
        ''' The SQL Server type name, lower case: int, nvarchar, decimal, uniqueidentifier, …
        ''' </summary>
        Public Property DataType As String
        ''' <summary>
        ''' Length of char/binary types; -1 means max; Nothing where the type takes none.
        ''' </summary>
        Public Property Length As Integer?
        Public Property Precision As Integer?
        Public Property Scale As Integer?
        Public Property Nullable As Boolean
        Public Property Identity As Boolean
        ''' <summary>
        ''' The default expression without its outer brackets, e.g. newid(); Nothing for none.
        ''' </summary>
        Public Property DefaultValue As String
        Public Property PrimaryKey As Boolean

        ''' <summary>
        ''' The type as T-SQL writes it: nvarchar(200), nvarchar(max), decimal(18, 2), int.
        ''' </summary>
        Friend Function TypeDefinition() As String
            If Length.HasValue Then
                Return DataType & "(" & If(Length.Value = -1, "max", Length.Value.ToString()) & ")"
            ElseIf Precision.HasValue Then
                Return DataType & "(" & Precision.Value.ToString() & ", " & Scale.GetValueOrDefault().ToString() & ")"
            Else
                Return DataType
            End If
        End Function

    End Class

End Namespace
