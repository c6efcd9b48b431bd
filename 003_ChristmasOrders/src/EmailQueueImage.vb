' Stores the inline images of a queued e-mail in the EmailQueueImage table, with each row tied to
' its message through EmailQueueID. EmailQueue calls LoadInlineImages when it loads,
' SaveInlineImages after writing its own row, and DeleteByEmailID before deleting it.
' SaveInlineImages makes the stored rows match the list in memory. It reads the stored IDs, sorts
' the list's images into updates and inserts, marks stored IDs missing from the list for deletion,
' then runs deletes, inserts and updates in that order.
Imports TorreRen

Public Class EmailQueueImage

    Public ReadOnly Property ID As Guid
        Get
            Return _ID
        End Get
    End Property
    ''' <summary>
    ''' Set only by the constructors. A newly constructed image has a Guid not yet stored, so
    ''' SaveInlineImages inserts it the first time it is saved.
    ''' </summary>
    Private _ID As Guid

    ''' <summary>
    ''' Written as VarChar, unlike the NVarChar fields of EmailQueue.
    ''' </summary>
    Public Property ContentID As String
    Public Property MimeType As String
    Public Property Contents As Byte()

    Public Sub New()
        _ID = Guid.NewGuid
    End Sub

    ''' <summary>
    ''' Maps the reader's current row with no IsDBNull checks, so these columns are expected to hold
    ''' values.
    ''' </summary>
    Private Sub New(ByVal drReader As SqlClient.SqlDataReader)
        _ID = drReader("ID")
        ContentID = drReader("ContentID")
        MimeType = drReader("MimeType")
        Contents = drReader("Contents")
    End Sub

    ''' <summary>
    ''' Returns an empty list, never Nothing, when the message has no images.
    ''' </summary>
    Public Shared Function LoadInlineImages(ByVal gEmailQueueID As Guid) As List(Of EmailQueueImage)
        Dim strSQL As String
        Dim lstImages As New List(Of EmailQueueImage)

        strSQL = "SELECT [ID], [ContentID], [MimeType], [Contents] FROM [EmailQueueImage] WHERE [EmailQueueID] = @EmailQueueID"
        Using Cmd As New SqlClient.SqlCommand(strSQL, Database.Connection)
            Cmd.Parameters.Add("@EmailQueueID", SqlDbType.UniqueIdentifier).Value = gEmailQueueID
            Using Reader As SqlClient.SqlDataReader = Cmd.ExecuteReader
                Try
                    Do While Reader.Read
                        lstImages.Add(New EmailQueueImage(Reader))
                    Loop
                Finally
                    Reader.Close()
                End Try
            End Using
        End Using

        Return lstImages
    End Function

    ''' <summary>
    ''' Syncs by ID. For example, with stored IDs {A, B} and a list {B, C}, A is deleted, B is
    ''' updated and C is inserted. An empty list deletes every stored image of the message.
    ''' </summary>
    Public Shared Sub SaveInlineImages(ByVal gEmailQueueID As Guid, ByVal lstImages As List(Of EmailQueueImage))
        Dim lstExistingIDs As New List(Of Guid)
        Dim lstIDs As New List(Of Guid)
        Dim lstInserts As New List(Of EmailQueueImage)
        Dim lstUpdates As New List(Of EmailQueueImage)
        Dim lstDeletes As New List(Of Guid)
        Dim strSQL As String

        strSQL = "SELECT [ID] FROM [EmailQueueImage] WHERE [EmailQueueID] = @EmailQueueID"
        Using Cmd As New SqlClient.SqlCommand(strSQL, Database.Connection)
            Cmd.Parameters.Add("@EmailQueueID", SqlDbType.UniqueIdentifier).Value = gEmailQueueID
            Using Reader As SqlClient.SqlDataReader = Cmd.ExecuteReader
                Try
                    Do While Reader.Read
                        ' Column 0 is the ID selected above.
                        lstExistingIDs.Add(Reader(0))
                    Loop
                Finally
                    Reader.Close()
                End Try
            End Using
        End Using

        For Each objImage In lstImages
            lstIDs.Add(objImage.ID)

            If lstExistingIDs.Contains(objImage.ID) Then
                lstUpdates.Add(objImage)
            Else
                lstInserts.Add(objImage)
            End If
        Next

        ' Stored IDs missing from the list are the images removed in memory since the last save.
        For Each gID In lstExistingIDs
            If Not lstIDs.Contains(gID) Then
                lstDeletes.Add(gID)
            End If
        Next

        ' Each block runs only when it has work. It builds one command and reuses it, changing
        ' only the parameter values for each row.
        If lstDeletes.Count > 0 Then
            strSQL = "DELETE FROM [EmailQueueImage] WHERE [ID] = @ID"
            Using Cmd As New SqlClient.SqlCommand(strSQL, Database.Connection)
                Cmd.Parameters.Add("@ID", SqlDbType.UniqueIdentifier)
                For Each gID In lstDeletes
                    Cmd.Parameters("@ID").Value = gID
                    Cmd.ExecuteNonQuery()
                Next
            End Using
        End If

        If lstInserts.Count > 0 Then
            ' Every insert is tied to the given message ID.
            strSQL = "INSERT INTO [EmailQueueImage] ([ID], [EmailQueueID], [ContentID], [MimeType], [Contents]) VALUES (@ID, @EmailQueueID, @ContentID, @MimeType, @Contents)"
            Using Cmd As New SqlClient.SqlCommand(strSQL, Database.Connection)
                Cmd.Parameters.Add("@ID", SqlDbType.UniqueIdentifier)
                Cmd.Parameters.Add("@EmailQueueID", SqlDbType.UniqueIdentifier)
                Cmd.Parameters.Add("@ContentID", SqlDbType.VarChar)
                Cmd.Parameters.Add("@MimeType", SqlDbType.VarChar)
                Cmd.Parameters.Add("@Contents", SqlDbType.VarBinary)
                For Each objImage In lstInserts
                    Cmd.Parameters("@ID").Value = objImage.ID
                    Cmd.Parameters("@EmailQueueID").Value = gEmailQueueID
                    Cmd.Parameters("@ContentID").Value = objImage.ContentID
                    Cmd.Parameters("@MimeType").Value = objImage.MimeType
                    Cmd.Parameters("@Contents").Value = objImage.Contents
                    Cmd.ExecuteNonQuery()
                Next
            End Using
        End If

        If lstUpdates.Count > 0 Then
            ' Every column is rewritten, Contents bytes included, even when nothing changed.
            ' EmailQueueID is set again so the row belongs to the given message.
            strSQL = "UPDATE [EmailQueueImage] SET [EmailQueueID] = @EmailQueueID, [ContentID] = @ContentID, [MimeType] = @MimeType, [Contents] = @Contents WHERE [ID] = @ID"
            Using Cmd As New SqlClient.SqlCommand(strSQL, Database.Connection)
                Cmd.Parameters.Add("@ID", SqlDbType.UniqueIdentifier)
                Cmd.Parameters.Add("@EmailQueueID", SqlDbType.UniqueIdentifier)
                Cmd.Parameters.Add("@ContentID", SqlDbType.VarChar)
                Cmd.Parameters.Add("@MimeType", SqlDbType.VarChar)
                Cmd.Parameters.Add("@Contents", SqlDbType.VarBinary)
                For Each objImage In lstUpdates
                    Cmd.Parameters("@ID").Value = objImage.ID
                    Cmd.Parameters("@EmailQueueID").Value = gEmailQueueID
                    Cmd.Parameters("@ContentID").Value = objImage.ContentID
                    Cmd.Parameters("@MimeType").Value = objImage.MimeType
                    Cmd.Parameters("@Contents").Value = objImage.Contents
                    Cmd.ExecuteNonQuery()
                Next
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Removes all stored images of the message, whatever any list in memory holds. Matching no
    ''' rows is not an error.
    ''' </summary>
    Public Shared Sub DeleteByEmailID(ByVal gEmailQueueID As Guid)
        Dim strSQL As String = "DELETE FROM [EmailQueueImage] WHERE [EmailQueueID] = @EmailQueueID"
        Using Cmd As New SqlClient.SqlCommand(strSQL, Database.Connection)
            Cmd.Parameters.Add("@EmailQueueID", SqlDbType.UniqueIdentifier).Value = gEmailQueueID
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
