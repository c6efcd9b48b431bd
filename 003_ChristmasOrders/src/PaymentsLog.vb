' Holds one recorded payment attempt for an order and stores it in the [PaymentsLog] table.
' Instances cannot be changed once built, and only two routines create them. CreateLog builds a
' record stamped with a new Guid and the current UTC time and inserts it at once. LoadAll reads
' every stored row through the private reader constructor. Nothing here updates or deletes a
' record.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports ChristmasOrders.Database
Imports System.ComponentModel

Public Class PaymentsLog

    ReadOnly Property ID As Guid
    ReadOnly Property OrderID As Guid
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String
    ReadOnly Property TimestampUTC As Date
    ReadOnly Property Amount As Decimal
    ReadOnly Property PaymentReference As String
    ReadOnly Property Status As String
    ReadOnly Property Success As Boolean
    ReadOnly Property PaymentTypeID As Guid

    ''' <summary>
    ''' Used by CreateLog to assemble a record in memory before it is written. It sets the backing
    ''' fields of the read-only auto-properties directly.
    ''' </summary>
    Private Sub New(gID As Guid, gOrderID As Guid, strFirstName As String, strLastName As String, dTimestampUTC As Date, decAmount As Decimal, strPaymentReference As String, strStatus As String, blnSuccess As Boolean, guidPaymentTypeID As Guid)
        _ID = gID
        _OrderID = gOrderID
        _FirstName = strFirstName
        _LastName = strLastName
        _TimestampUTC = dTimestampUTC
        _Amount = decAmount
        _PaymentReference = strPaymentReference
        _Status = strStatus
        _Success = blnSuccess
        _PaymentTypeID = guidPaymentTypeID
    End Sub

    ''' <summary>
    ''' Used by LoadAll. Every column must be non-NULL, because these conversions throw on DBNull.
    ''' </summary>
    Private Sub New(drReader As SqlDataReader)
        _ID = CType(drReader("ID"), Guid)
        _OrderID = CType(drReader("OrderID"), Guid)
        _FirstName = CStr(drReader("FirstName"))
        _LastName = CStr(drReader("LastName"))
        _TimestampUTC = CDate(drReader("TimestampUTC"))
        _Amount = CDec(drReader("Amount"))
        _PaymentReference = CStr(drReader("PaymentReference"))
        _Status = CStr(drReader("Status"))
        _Success = CBool(drReader("Success"))
        _PaymentTypeID = CType(drReader("PaymentTypeID"), Guid)
    End Sub

    ''' <summary>
    ''' The ID argument is the order's ID and becomes OrderID, while the record's own ID is a fresh
    ''' Guid. The object is returned only after the insert has run, so if ExecuteNonQuery throws, no
    ''' record is returned.
    ''' </summary>
    Public Shared Function CreateLog(ID As Guid, FirstName As String, LastName As String, Amount As Decimal, Reference As String, Status As String, IsSuccess As Boolean, PaymentTypeId As Guid) As PaymentsLog
        Dim pl As New PaymentsLog(Guid.NewGuid, ID, FirstName, LastName, DateTime.UtcNow, Amount, Reference, Status, IsSuccess, PaymentTypeId)

        Dim strSQL As String = "INSERT INTO [PaymentsLog] ([ID], [OrderID], [FirstName], [LastName], [TimestampUTC], [Amount], [PaymentReference], [Status], [Success], [PaymentTypeID]) VALUES (@ID, @OrderID, @FirstName, @LastName, @TimestampUTC, @Amount, @PaymentReference, @Status, @Success, @PaymentTypeID)"
        Using scCommand As New SqlCommand(strSQL, Connection)
            scCommand.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = pl.ID
            scCommand.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = pl.OrderID
            scCommand.Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = pl.FirstName
            scCommand.Parameters.Add("@LastName", SqlDbType.NVarChar).Value = pl.LastName
            ' DateTime2 keeps the full tick precision of DateTime.UtcNow. The value is stored as a
            ' plain UTC time with no offset.
            scCommand.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = pl.TimestampUTC
            scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = pl.Amount
            scCommand.Parameters.Add("@PaymentReference", SqlDbType.VarChar).Value = pl.PaymentReference
            scCommand.Parameters.Add("@Status", SqlDbType.VarChar).Value = pl.Status
            scCommand.Parameters.Add("@Success", SqlDbType.Bit).Value = pl.Success
            scCommand.Parameters.Add("@PaymentTypeID", SqlDbType.UniqueIdentifier).Value = pl.PaymentTypeID
            scCommand.ExecuteNonQuery()
        End Using

        CreateLog = pl
    End Function

    ''' <summary>
    ''' Reads the whole table with no filter and no ORDER BY, so it returns attempts for every order
    ''' in the order the server chooses. An empty table gives an empty list.
    ''' </summary>
    Public Shared Function LoadAll() As List(Of PaymentsLog)
        LoadAll = New List(Of PaymentsLog)
        Dim strSQL As String = "SELECT [ID], [OrderID], [FirstName], [LastName], [TimestampUTC], [Amount], [PaymentReference], [Status], [Success], [PaymentTypeID] FROM [PaymentsLog]"
        Using scCommand As New SqlCommand(strSQL, Connection)
            Using drReader As SqlDataReader = scCommand.ExecuteReader
                Try
                    While drReader.Read
                        LoadAll.Add(New PaymentsLog(drReader))
                    End While
                Finally
                    ' The reader is closed before returning, so the shared connection can run its
                    ' next command.
                    drReader.Close()
                End Try
            End Using
        End Using
    End Function

End Class
