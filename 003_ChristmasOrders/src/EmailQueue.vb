' Stores queued outgoing e-mail messages in the EmailQueue table, and hands their inline images to
' EmailQueueImage, which keys them by the message's ID. A message made with the public constructor
' gets a new Guid and submit time and is inserted on its first Save. A message read from the
' database is updated instead. Loading reads the message rows and closes the reader, then fetches
' the images with separate queries. Save writes the message row before its images, and Delete
' removes the images before the row.
Imports TorreRen

Public Class EmailQueue
    ''' <summary>
    ''' Images of this message. The load functions replace this list, and Save passes it to
    ''' SaveInlineImages, which makes the stored image rows match it.
    ''' </summary>
    Private m_lstImages As List(Of EmailQueueImage)

    Public ReadOnly Property ID As Guid
        Get
            Return _ID
        End Get
    End Property
    ''' <summary>
    ''' Set only in the constructors, so a message's ID never changes after it is created or loaded.
    ''' </summary>
    Private _ID As Guid

    Public Property EmailFrom As String
    Public Property EmailTo As String
    Public Property Subject As String
    Public Property Body As String

    Public Property SubmitTimestampUTC As Date
    ''' <summary>
    ''' Stays empty until the message is sent. LoadUnsent picks only rows where this is NULL.
    ''' </summary>
    Public Property SendTimestampUTC As Date?
    Public Property SendTryCount As Integer
    Public Property LastSendError As String

    ''' <summary>
    ''' Decides between INSERT and UPDATE in Save. It is true only for objects built by the public
    ''' constructor.
    ''' </summary>
    Private m_blnIsNew As Boolean

    Public ReadOnly Property Images As List(Of EmailQueueImage)
        Get
            Return m_lstImages
        End Get
    End Property

    Public Sub New()
        _ID = Guid.NewGuid
        ' Taken in UTC; LoadUnsent sorts on it.
        SubmitTimestampUTC = Date.UtcNow

        m_lstImages = New List(Of EmailQueueImage)
        m_blnIsNew = True
    End Sub

    ''' <summary>
    ''' Maps the reader's current row, so the caller must already have called Read. The image list
    ''' is left as Nothing and the new-flag as False; the load functions fill the images afterwards.
    ''' </summary>
    Private Sub New(ByVal drReader As SqlClient.SqlDataReader)
        _ID = drReader("ID")
        EmailFrom = drReader("EmailFrom")
        EmailTo = drReader("EmailTo")
        Subject = drReader("Subject")
        Body = drReader("Body")
        SubmitTimestampUTC = drReader("SubmitTimestampUTC")
        ' New Date? is an empty nullable, so a NULL column becomes "no value" rather than a failed
        ' date conversion.
        SendTimestampUTC = If(drReader.IsDBNull(drReader.GetOrdinal("SendTimestampUTC")), New Date?, CDate(drReader("SendTimestampUTC")))
        SendTryCount = drReader("SendTryCount")
        ' A NULL error column becomes Nothing, which Save turns back into DBNull.
        LastSendError = If(drReader.IsDBNull(drReader.GetOrdinal("LastSendError")), Nothing, drReader("LastSendError"))
    End Sub

    Public Shared Function LoadByID(ByVal gID As Guid) As EmailQueue
        Dim strSQL As String
        Dim objEmailQueue As EmailQueue = Nothing

        strSQL = "SELECT [ID], [EmailFrom], [EmailTo], [Subject], [Body], [SubmitTimestampUTC], [SendTimestampUTC], [SendTryCount], [LastSendError] FROM [EmailQueue] WHERE [ID] = @ID"
        Using Cmd As New SqlClient.SqlCommand(strSQL, Database.Connection)
            Cmd.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = gID
            ' The images are fetched only after this reader is closed, since a connection
            ' generally allows one open reader at a time.
            Using Reader As SqlClient.SqlDataReader = Cmd.ExecuteReader
                Try
                    If Reader.Read Then
                        objEmailQueue = New EmailQueue(Reader)
                    End If
                Finally
                    Reader.Close()
                End Try
            End Using
        End Using

        ' Nothing is returned, and no image query runs, when no row has this ID.
        If objEmailQueue IsNot Nothing Then
            objEmailQueue.m_lstImages = EmailQueueImage.LoadInlineImages(objEmailQueue.ID)
        End If

        Return objEmailQueue
    End Function

    ''' <summary>
    ''' Returns messages not yet sent whose try count is below the limit, each with its images
    ''' loaded; for example, a limit of 3 returns rows with counts 0, 1 and 2.
    ''' </summary>
    Public Shared Function LoadUnsent(ByVal intTryCount As Integer) As List(Of EmailQueue)
        Dim strSQL As String
        Dim lstQueue As New List(Of EmailQueue)

        ' DESC puts the newest submissions first.
        strSQL = "SELECT [ID], [EmailFrom], [EmailTo], [Subject], [Body], [SubmitTimestampUTC], [SendTimestampUTC], [SendTryCount], [LastSendError] FROM [EmailQueue] WHERE [SendTimestampUTC] IS NULL AND [SendTryCount] < @TryCount ORDER BY [SubmitTimestampUTC] DESC"
        Using Cmd As New SqlClient.SqlCommand(strSQL, Database.Connection)
            Cmd.Parameters.Add("@TryCount", SqlDbType.Int).Value = intTryCount
            Using Reader As SqlClient.SqlDataReader = Cmd.ExecuteReader
                Try
                    Do While Reader.Read
                        lstQueue.Add(New EmailQueue(Reader))
                    Loop
                Finally
                    Reader.Close()
                End Try
            End Using
        End Using

        ' One image query per message, run after the message reader is closed; N messages cost N+1
        ' queries.
        For Each objQueue In lstQueue
            objQueue.m_lstImages = EmailQueueImage.LoadInlineImages(objQueue.ID)
        Next

        Return lstQueue
    End Function

    Public Sub Save()
        Dim strSQL As String

        If m_blnIsNew Then
            strSQL = "INSERT INTO [EmailQueue] ([ID], [EmailFrom], [EmailTo], [Subject], [Body], [SubmitTimestampUTC], [SendTimestampUTC], [SendTryCount], [LastSendError]) VALUES (@ID, @EmailFrom, @EmailTo, @Subject, @Body, @SubmitTimestampUTC, @SendTimestampUTC, @SendTryCount, @LastSendError)"
            Using Cmd As New SqlClient.SqlCommand(strSQL, Database.Connection)
                Cmd.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = ID
                Cmd.Parameters.Add("@EmailFrom", SqlDbType.NVarChar).Value = EmailFrom
                Cmd.Parameters.Add("@EmailTo", SqlDbType.NVarChar).Value = EmailTo
                Cmd.Parameters.Add("@Subject", SqlDbType.NVarChar).Value = Subject
                Cmd.Parameters.Add("@Body", SqlDbType.NVarChar).Value = Body
                Cmd.Parameters.Add("@SubmitTimestampUTC", SqlDbType.DateTime2).Value = SubmitTimestampUTC
                ' The nullable is boxed when it has a value; otherwise DBNull is sent so the
                ' column is stored as NULL.
                Cmd.Parameters.Add("@SendTimestampUTC", SqlDbType.DateTime2).Value = If(SendTimestampUTC.HasValue, CObj(SendTimestampUTC.Value), DBNull.Value)
                Cmd.Parameters.Add("@SendTryCount", SqlDbType.Int).Value = SendTryCount
                ' Nothing becomes DBNull, while an empty string is stored as an empty string.
                Cmd.Parameters.Add("@LastSendError", SqlDbType.NVarChar).Value = If(LastSendError, DBNull.Value)
                Cmd.ExecuteNonQuery()
            End Using
            ' Cleared only after the insert succeeds, so if the insert throws, the next Save tries
            ' to insert again rather than update.
            m_blnIsNew = False
        Else
            strSQL = "UPDATE [EmailQueue] SET [EmailFrom] = @EmailFrom, [EmailTo] = @EmailTo, [Subject] = @Subject, [Body] = @Body, [SubmitTimestampUTC] = @SubmitTimestampUTC, [SendTimestampUTC] = @SendTimestampUTC, [SendTryCount] = @SendTryCount, [LastSendError] = @LastSendError WHERE [ID] = @ID"
            Using Cmd As New SqlClient.SqlCommand(strSQL, Database.Connection)
                Cmd.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = ID
                Cmd.Parameters.Add("@EmailFrom", SqlDbType.NVarChar).Value = EmailFrom
                Cmd.Parameters.Add("@EmailTo", SqlDbType.NVarChar).Value = EmailTo
                Cmd.Parameters.Add("@Subject", SqlDbType.NVarChar).Value = Subject
                Cmd.Parameters.Add("@Body", SqlDbType.NVarChar).Value = Body
                Cmd.Parameters.Add("@SubmitTimestampUTC", SqlDbType.DateTime2).Value = SubmitTimestampUTC
                Cmd.Parameters.Add("@SendTimestampUTC", SqlDbType.DateTime2).Value = If(SendTimestampUTC.HasValue, CObj(SendTimestampUTC.Value), DBNull.Value)
                Cmd.Parameters.Add("@SendTryCount", SqlDbType.Int).Value = SendTryCount
                Cmd.Parameters.Add("@LastSendError", SqlDbType.NVarChar).Value = If(LastSendError, DBNull.Value)
                Cmd.ExecuteNonQuery()
            End Using
        End If

        ' Runs on both paths, after the message row has been written.
        EmailQueueImage.SaveInlineImages(ID, m_lstImages)
    End Sub

    Public Sub Delete()
        ' Images go first, so no image rows are left referring to the deleted message ID.
        EmailQueueImage.DeleteByEmailID(ID)

        Dim strSQL As String = "DELETE FROM [EmailQueue] WHERE [ID] = @ID"
        Using Cmd As New SqlClient.SqlCommand(strSQL, Database.Connection)
            Cmd.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = ID
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
