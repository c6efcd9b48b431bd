' Represents one line of an order and stores lines in the [OrderLine] table, each keyed by its own
' Guid and grouped under a header Guid. Quantity and the tax-inclusive unit price are the stored
' inputs, and any change to either recomputes the rounded tax-inclusive line total. The ex-tax and
' tax figures are worked out on each read from a fixed 10% rate. LoadLines rebuilds a header's
' lines through the private reader constructor, SaveLines makes the table match a caller's full
' list for a header, and DeleteLines removes all of a header's lines; all SQL runs on the shared
' Connection from the Database import.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Data.SqlClient
Imports ChristmasOrders.Database

Public Class OrderLine
    Private m_decQuantity As Decimal
    Private m_decUnitPriceIncTax As Decimal
    ''' <summary>
    ''' Cached total, kept equal to Math.Round(quantity × inc-tax unit price, 2) by both setters and
    ''' the public constructor. The reader constructor takes it from the stored column instead of
    ''' recomputing it.
    ''' </summary>
    Private m_decLineTotalIncTax As Decimal

    ''' <summary>
    ''' Taxable prices are treated as already including this rate, so the ex-tax price is found by
    ''' dividing by 1.1, not by taking 10% off.
    ''' </summary>
    Private Const TAX_RATE As Decimal = 0.1D

    ''' <summary>
    ''' Assigned once in a constructor: a fresh Guid for a new line, or the stored key for a loaded
    ''' one. SaveLines compares it with the stored keys to choose between insert and update.
    ''' </summary>
    Public ReadOnly Property ID As Guid
    Public Property ProductID As Integer
    Public Property Quantity As Decimal
        Get
            Quantity = m_decQuantity
        End Get
        Set(value As Decimal)
            ' Any real change refreshes the cached total, so LineTotalIncTax always reflects the
            ' current quantity and price.
            If Not Object.Equals(m_decQuantity, value) Then
                m_decQuantity = value
                ' Math.Round uses banker's rounding by default, so 0.5 × 0.25 = 0.125 becomes
                ' 0.12, while 3 × 9.99 = 29.97 is kept as is.
                m_decLineTotalIncTax = Math.Round(m_decQuantity * m_decUnitPriceIncTax, 2)
            End If
        End Set
    End Property
    Public Property Unit As String
    Public Property Notes As String
    ''' <summary>
    ''' Changing Taxable changes the ex-tax and tax figures at once, but leaves the inc-tax price
    ''' and the cached total as they are.
    ''' </summary>
    Public Property Taxable As Boolean
    Public ReadOnly Property UnitPriceExTax As Decimal
        Get
            ' Example: an inc-tax price of 11.00 gives 11.00 / 1.1 = 10.00 when taxable, and stays
            ' 11.00 when not; the result is not rounded.
            UnitPriceExTax = If(Taxable, m_decUnitPriceIncTax / (1 + TAX_RATE), m_decUnitPriceIncTax)
        End Get
    End Property
    Public ReadOnly Property UnitPriceTax As Decimal
        Get
            ' Continuing the taxable example, 10.00 × 0.1 = 1.00, so the ex-tax price plus the tax
            ' gives back the 11.00 inc-tax price. Non-taxable lines carry no tax.
            UnitPriceTax = If(Taxable, UnitPriceExTax * TAX_RATE, 0D)
        End Get
    End Property
    Public Property UnitPriceIncTax As Decimal
        Get
            UnitPriceIncTax = m_decUnitPriceIncTax
        End Get
        Set(value As Decimal)
            If Not Object.Equals(m_decUnitPriceIncTax, value) Then
                m_decUnitPriceIncTax = value
                m_decLineTotalIncTax = Math.Round(m_decQuantity * m_decUnitPriceIncTax, 2)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike LineTotalIncTax, this product is worked out on every read and is not rounded. For
    ''' some prices, LineTotalExTax + LineTotalTax can therefore differ from LineTotalIncTax by a
    ''' fraction of a cent.
    ''' </summary>
    Public ReadOnly Property LineTotalExTax As Decimal
        Get
            LineTotalExTax = m_decQuantity * UnitPriceExTax
        End Get
    End Property
    Public ReadOnly Property LineTotalTax As Decimal
        Get
            ' For quantity 3 at 11.00 taxable, the tax is 3 × 1.00 = 3.00, beside 30.00 ex-tax and
            ' a cached 33.00 inc-tax.
            LineTotalTax = m_decQuantity * UnitPriceTax
        End Get
    End Property
    Public ReadOnly Property LineTotalIncTax As Decimal
        Get
            LineTotalIncTax = m_decLineTotalIncTax
        End Get
    End Property

    ''' <summary>
    ''' Builds a line that is not yet stored; its new Guid is not in the table, so the first
    ''' SaveLines call inserts it. The fields are set directly rather than through the setters, and
    ''' the total is computed once at the end.
    ''' </summary>
    Public Sub New(intProductID As Integer, decQuantity As Decimal, strUnit As String, blnTaxable As Boolean, strNotes As String, decUnitPriceIncTax As Decimal)
        ID = Guid.NewGuid
        ProductID = intProductID
        m_decQuantity = decQuantity
        Unit = strUnit
        Notes = strNotes
        Taxable = blnTaxable
        m_decUnitPriceIncTax = decUnitPriceIncTax
        m_decLineTotalIncTax = Math.Round(decQuantity * decUnitPriceIncTax, 2)
    End Sub

    ''' <summary>
    ''' Used only by LoadLines. Every column must be non-NULL, because CStr, CDec, CBool and the
    ''' Guid cast throw on DBNull.
    ''' </summary>
    Private Sub New(drReader As SqlDataReader)
        ID = CType(drReader("ID"), Guid)
        ProductID = CInt(drReader("ProductID"))
        m_decQuantity = CDec(drReader("Quantity"))
        Unit = CStr(drReader("Unit"))
        Notes = CStr(drReader("Notes"))
        Taxable = CBool(drReader("Taxable"))
        m_decUnitPriceIncTax = CDec(drReader("UnitPriceIncTax"))
        ' Taken from the stored column rather than recomputed, so a loaded line reports the total
        ' that was saved.
        m_decLineTotalIncTax = CDec(drReader("LineTotalIncTax"))
    End Sub

#Region " Shared methods for Order Lines "

    ''' <summary>
    ''' Returns an empty list when the header has no lines. Row order is whatever the server
    ''' returns, since there is no ORDER BY. HeaderID is selected but not kept on the line.
    ''' </summary>
    Public Shared Function LoadLines(gHeaderID As Guid) As List(Of OrderLine)
        LoadLines = New List(Of OrderLine)
        Dim strSQL As String = "SELECT [ID], [HeaderID], [ProductID], [Quantity], [Unit]," &
            " [Notes], [Taxable], [UnitPriceIncTax], [LineTotalIncTax] FROM [OrderLine] WHERE [HeaderID] = @HeaderID"
        Using scCommand As New SqlCommand(strSQL, Connection)
            scCommand.Parameters.Add("@HeaderID", SqlDbType.UniqueIdentifier).Value = gHeaderID
            Using drReader As SqlDataReader = scCommand.ExecuteReader
                Try
                    While drReader.Read
                        LoadLines.Add(New OrderLine(drReader))
                    End While
                Finally
                    drReader.Close()
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Makes the table match lstLines for one header. Stored rows missing from the list are
    ''' deleted, list items with unknown IDs are inserted, and the rest are updated. An empty list
    ''' therefore deletes all of the header's lines.
    ''' </summary>
    Public Shared Sub SaveLines(gHeaderID As Guid, lstLines As List(Of OrderLine))
        ' Get the Primary Keys of all database records with the specified Header ID
        Dim lstExistingOrderLinesPrimaryKeys As New List(Of Guid)
        Dim strSQL As String = "SELECT [ID] FROM [OrderLine] WHERE [HeaderID] = @HeaderID"
        Using scCommand As New SqlCommand(strSQL, Connection)
            scCommand.Parameters.Add("@HeaderID", SqlDbType.UniqueIdentifier).Value = gHeaderID
            Using drReader As SqlDataReader = scCommand.ExecuteReader
                Try
                    While drReader.Read
                        lstExistingOrderLinesPrimaryKeys.Add(CType(drReader(0), Guid))
                    End While
                Finally
                    ' The reader must be closed before the later commands run, because SqlClient
                    ' allows only one open reader per connection unless multiple active result
                    ' sets are enabled.
                    drReader.Close()
                End Try
            End Using
        End Using

        ' Work out how to update data in the database based on the modified list of child objects

        ' Create a list of the new OrderLine objects on the form
        Dim lstOrderLineListItemPrimaryKeys As New List(Of Guid)
        Dim lstNewLines As New List(Of OrderLine)()
        Dim lstOldLines As New List(Of OrderLine)()
        For Each l As OrderLine In lstLines
            lstOrderLineListItemPrimaryKeys.Add(l.ID)

            ' Compare the order lines against those in the database. If they don't exist in the database, then
            ' we need to insert them, otherwise, we can just update them
            If lstExistingOrderLinesPrimaryKeys.Contains(l.ID) Then
                ' If the line exists, then add it to the list of updates to carry out
                lstOldLines.Add(l)
            Else
                ' If the line doesn't, then add it to the list of inserts to carry out
                lstNewLines.Add(l)
            End If
        Next

        ' Get the PK of database records than need deleting
        Dim lstOrderLinesToDelete As New List(Of Guid)
        ' Example: stored IDs {A, B} and a list holding {B, C} update B, insert C and delete A.
        For Each g As Guid In lstExistingOrderLinesPrimaryKeys
            If lstOrderLineListItemPrimaryKeys.Contains(g) = False Then
                lstOrderLinesToDelete.Add(g)
            End If
        Next

        ' Carry out deletes
        If lstOrderLinesToDelete.Count > 0 Then
            ' If any have been found, then Delete them from the database
            strSQL = "DELETE FROM [OrderLine] WHERE [ID] = @ID"
            Using scDelete As New SqlCommand(strSQL, Connection)
                ' One command and one parameter are reused, with only the value changing for each
                ' key, and each row is its own ExecuteNonQuery.
                scDelete.Parameters.Add("@ID", SqlDbType.UniqueIdentifier)
                For Each g As Guid In lstOrderLinesToDelete
                    scDelete.Parameters("@ID").Value = g
                    scDelete.ExecuteNonQuery()
                Next
            End Using
        End If

        If lstNewLines.Count > 0 Then
            ' If we have rows that need inserting, then prep the SQL and create the paramters
            ' outside the loop for performance reasons, and set the values within the loop
            strSQL = "INSERT INTO [OrderLine] ([ID], [HeaderID], [ProductID], [Quantity], [Unit]," &
                " [Notes], [Taxable], [UnitPriceIncTax], [LineTotalIncTax])" &
                    " VALUES (@ID, @HeaderID, @ProductID, @Quantity, @Unit," &
                    " @Notes, @Taxable, @UnitPriceIncTax, @LineTotalIncTax)"
            ' Perform inserts
            Using scInsert As New SqlCommand(strSQL, Connection)
                scInsert.Parameters.Add("@ID", SqlDbType.UniqueIdentifier)
                scInsert.Parameters.Add("@HeaderID", SqlDbType.UniqueIdentifier)
                scInsert.Parameters.Add("@ProductID", SqlDbType.Int)
                scInsert.Parameters.Add("@Quantity", SqlDbType.Decimal)
                scInsert.Parameters.Add("@Unit", SqlDbType.VarChar)
                scInsert.Parameters.Add("@Notes", SqlDbType.NVarChar)
                scInsert.Parameters.Add("@Taxable", SqlDbType.Bit)
                scInsert.Parameters.Add("@UnitPriceIncTax", SqlDbType.Decimal)
                scInsert.Parameters.Add("@LineTotalIncTax", SqlDbType.Decimal)


                For Each c As OrderLine In lstNewLines
                    scInsert.Parameters("@ID").Value = c.ID
                    ' Every inserted line gets the header passed in here, since the line itself
                    ' keeps no header.
                    scInsert.Parameters("@HeaderID").Value = gHeaderID
                    scInsert.Parameters("@ProductID").Value = c.ProductID
                    ' Private fields are read directly; they hold the same values the Quantity,
                    ' UnitPriceIncTax and LineTotalIncTax properties return.
                    scInsert.Parameters("@Quantity").Value = c.m_decQuantity
                    scInsert.Parameters("@Unit").Value = c.Unit
                    scInsert.Parameters("@Notes").Value = c.Notes
                    scInsert.Parameters("@Taxable").Value = c.Taxable
                    scInsert.Parameters("@UnitPriceIncTax").Value = c.m_decUnitPriceIncTax
                    scInsert.Parameters("@LineTotalIncTax").Value = c.m_decLineTotalIncTax

                    scInsert.ExecuteNonQuery()
                Next
            End Using

        End If

        If lstOldLines.Count > 0 Then
            ' If we have rows that need updating, then prep the
            ' SQL and create the paramters outside the loop for
            ' performance reasons, and set the values within the loop
            strSQL = "UPDATE [OrderLine] SET" &
                " [HeaderID] = @HeaderID," &
                " [ProductID] = @ProductID," &
                " [Quantity] = @Quantity," &
                " [Unit] = @Unit," &
                " [Notes] = @Notes," &
                " [Taxable] = @Taxable," &
                " [UnitPriceIncTax] = @UnitPriceIncTax," &
                " [LineTotalIncTax] = @LineTotalIncTax" &
                " WHERE [ID] = @ID"

            Using scUpdate As New SqlCommand(strSQL, Connection)
                scUpdate.Parameters.Add("@ID", SqlDbType.UniqueIdentifier)
                scUpdate.Parameters.Add("@HeaderID", SqlDbType.UniqueIdentifier)
                scUpdate.Parameters.Add("@ProductID", SqlDbType.Int)
                scUpdate.Parameters.Add("@Quantity", SqlDbType.Decimal)
                scUpdate.Parameters.Add("@Unit", SqlDbType.VarChar)
                scUpdate.Parameters.Add("@Notes", SqlDbType.NVarChar)
                scUpdate.Parameters.Add("@Taxable", SqlDbType.Bit)
                scUpdate.Parameters.Add("@UnitPriceIncTax", SqlDbType.Decimal)
                scUpdate.Parameters.Add("@LineTotalIncTax", SqlDbType.Decimal)


                For Each c As OrderLine In lstOldLines
                    scUpdate.Parameters("@ID").Value = c.ID
                    ' Updated rows were found by selecting on gHeaderID, so this writes back the
                    ' same header value.
                    scUpdate.Parameters("@HeaderID").Value = gHeaderID
                    scUpdate.Parameters("@ProductID").Value = c.ProductID
                    scUpdate.Parameters("@Quantity").Value = c.m_decQuantity
                    scUpdate.Parameters("@Unit").Value = c.Unit
                    scUpdate.Parameters("@Notes").Value = c.Notes
                    scUpdate.Parameters("@Taxable").Value = c.Taxable
                    scUpdate.Parameters("@UnitPriceIncTax").Value = c.m_decUnitPriceIncTax
                    scUpdate.Parameters("@LineTotalIncTax").Value = c.m_decLineTotalIncTax

                    scUpdate.ExecuteNonQuery()
                Next
            End Using

        End If
    End Sub

    ''' <summary>
    ''' Removes all of the header's lines in one statement; finding no matching rows is not an
    ''' error.
    ''' </summary>
    Public Shared Sub DeleteLines(gHeaderID As Guid)
        Dim strSQL As String = "DELETE FROM [OrderLine] WHERE [HeaderID] = @HeaderID"
        Using scCommand As New SqlCommand(strSQL, Connection)
            scCommand.Parameters.Add("@HeaderID", SqlDbType.UniqueIdentifier).Value = gHeaderID
            scCommand.ExecuteNonQuery()
        End Using
    End Sub

#End Region

End Class
