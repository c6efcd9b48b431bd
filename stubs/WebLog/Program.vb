' Stand-in for the web-log receiver that Valtatia.Logging.WebListener posts to (Global_asax names
' http://weblog.example/Log.ashx). Not the real log service: it takes every HTTP POST on 127.0.0.1
' (any path, any Host), answers 200 and appends the entry to the log file.
' WebListener posts a form with AppID, Level, Timestamp, Machine, Message and Exception.
'   dotnet stubs/WebLog/bin/WebLog.dll [--port 80] [--file .state/logs/weblog.txt]
' With weblog.example mapped to 127.0.0.1 in /etc/hosts it receives the site's log.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading.Tasks
Imports System.Web

''' <summary>
''' Main reads the optional port and file arguments, creates the log folder, then accepts loopback
''' connections forever and hands each to Serve on its own task. Serve reads the request line and
''' headers byte by byte, reads a POST body up to Content-Length, and passes it with the path to
''' Append, which formats one entry and writes it to the shared file under a lock.
''' </summary>
Module Program
    Private ReadOnly ms_objLock As New Object
    Private m_strFile As String

    Function Main(args As String()) As Integer
        Dim intPort = 80
        m_strFile = Path.Combine(Directory.GetCurrentDirectory(), ".state", "logs", "weblog.txt")
        For i = 0 To args.Length - 2
            If args(i) = "--port" Then intPort = Integer.Parse(args(i + 1))
            If args(i) = "--file" Then m_strFile = Path.GetFullPath(args(i + 1))
        Next
        Directory.CreateDirectory(Path.GetDirectoryName(m_strFile))

        Dim tlListener As New TcpListener(IPAddress.Loopback, intPort)
        tlListener.Start()
        Console.WriteLine("web-log receiver on 127.0.0.1:{0}, entries in {1}", intPort, m_strFile)
        Do
            Dim tcClient = tlListener.AcceptTcpClient()
            Task.Run(Sub() Serve(tcClient))
        Loop
    End Function

    Private Sub Serve(tcClient As TcpClient)
        Try
            Using tcClient
                Dim nsStream = tcClient.GetStream()
                Dim strMethod = "", strPath = ""
                Dim intLength = 0
                Dim blnExpect = False
                Dim strLine = ReadLine(nsStream)
                Dim astrParts = strLine.Split(" "c)
                If astrParts.Length >= 2 Then
                    strMethod = astrParts(0)
                    strPath = astrParts(1)
                End If
                strLine = ReadLine(nsStream)
                Do While strLine.Length > 0
                    Dim intColon = strLine.IndexOf(":"c)
                    If intColon > 0 Then
                        Dim strName = strLine.Substring(0, intColon).Trim().ToLowerInvariant()
                        Dim strValue = strLine.Substring(intColon + 1).Trim()
                        If strName = "content-length" Then intLength = Integer.Parse(strValue)
                        If strName = "expect" Then blnExpect = strValue.ToLowerInvariant() = "100-continue"
                    End If
                    strLine = ReadLine(nsStream)
                Loop

                Dim abytReply = Array.Empty(Of Byte)()
                If strMethod = "POST" Then
                    If blnExpect Then Send(nsStream, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
                    Dim abytBody(intLength - 1) As Byte
                    Dim intRead = 0
                    Do While intRead < intLength
                        Dim n = nsStream.Read(abytBody, intRead, intLength - intRead)
                        If n = 0 Then Exit Do
                        intRead += n
                    Loop
                    Append(strPath, Encoding.UTF8.GetString(abytBody, 0, intRead))
                    abytReply = Encoding.UTF8.GetBytes("OK")
                End If
                Send(nsStream, "HTTP/1.1 200 OK" & vbCrLf & "Content-Type: text/plain; charset=utf-8" & vbCrLf &
                               "Content-Length: " & abytReply.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                nsStream.Write(abytReply, 0, abytReply.Length)
            End Using
        Catch ex As Exception
            Console.WriteLine("request failed: " & ex.Message)
        End Try
    End Sub

    ''' <summary>One line per entry: timestamp [level] machine app=… path: message, then the exception indented.</summary>
    Private Sub Append(strPath As String, strBody As String)
        Dim nvcForm = HttpUtility.ParseQueryString(strBody)
        Dim strEntry = String.Format("{0} [{1}] {2} app={3} {4}: {5}", nvcForm("Timestamp"), nvcForm("Level"), nvcForm("Machine"), nvcForm("AppID"), strPath, nvcForm("Message"))
        If Not String.IsNullOrEmpty(nvcForm("Exception")) Then
            strEntry &= vbLf & "    " & nvcForm("Exception").Replace(vbCr, "").Replace(vbLf, vbLf & "    ")
        End If
        SyncLock ms_objLock
            File.AppendAllText(m_strFile, strEntry.TrimEnd(ChrW(13), ChrW(10)) & vbLf)
        End SyncLock
        Console.WriteLine(strEntry)
    End Sub

    Private Function ReadLine(nsStream As NetworkStream) As String
        Dim sb As New StringBuilder
        Do
            Dim b = nsStream.ReadByte()
            If b < 0 OrElse b = 10 Then Exit Do
            If b <> 13 Then sb.Append(ChrW(b))
        Loop
        Return sb.ToString()
    End Function

    Private Sub Send(nsStream As NetworkStream, strText As String)
        Dim abytText = Encoding.ASCII.GetBytes(strText)
        nsStream.Write(abytText, 0, abytText.Length)
    End Sub
End Module
