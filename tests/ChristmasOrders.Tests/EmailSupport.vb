Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading

''' <summary>
''' A mail the SMTP stand-in (stubs/Smtp) kept as a .eml file in .state/mail: the
''' stand-in's own header lines (X-Stub-Auth, X-Stub-Rcpt-To), the message headers and the decoded
''' text of every part (base64 and quoted-printable undone).
''' </summary>
Public Class SentMail
    Public ReadOnly Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Text As String

    Public Shared ReadOnly Property Folder As String
        Get
            Return Path.Combine(Site.RepositoryRoot(), ".state", "mail")
        End Get
    End Property

    ''' <summary>"PLAIN user", "LOGIN user" or "XOAUTH2 user": how the shop signed in to send it.</summary>
    Public ReadOnly Property Auth As String
        Get
            Return Header("X-Stub-Auth")
        End Get
    End Property

    ''' <summary>Every envelope recipient (To and Bcc), comma separated.</summary>
    Public ReadOnly Property RcptTo As String
        Get
            Return Header("X-Stub-Rcpt-To")
        End Get
    End Property

    Public ReadOnly Property Subject As String
        Get
            Return DecodeWords(Header("Subject"))
        End Get
    End Property

    Public Function Header(name As String) As String
        Dim value As String = Nothing
        Return If(Headers.TryGetValue(name, value), value, "")
    End Function

    Private Sub New(file As String)
        Dim raw = IO.File.ReadAllText(file, Encoding.UTF8).Replace(vbCrLf, vbLf)
        Dim sb As New StringBuilder
        Dim body = ReadHeaders(raw, Headers)
        ReadPart(Headers, body, sb)
        Text = sb.ToString()
    End Sub

    ''' <summary>All mails sent to the address (as To or Bcc), oldest first.</summary>
    Public Shared Function ForAddress(address As String) As List(Of SentMail)
        If Not Directory.Exists(Folder) Then Return New List(Of SentMail)
        Return Directory.GetFiles(Folder, "*.eml").OrderBy(Function(f) f, StringComparer.Ordinal).
            Select(Function(f) New SentMail(f)).
            Where(Function(m) m.RcptTo.IndexOf(address, StringComparison.OrdinalIgnoreCase) >= 0).ToList()
    End Function

    ''' <summary>The one mail sent to the address; waits a few seconds for it.</summary>
    Public Shared Function WaitFor(address As String) As SentMail
        For i = 1 To 50
            Dim found = ForAddress(address)
            If found.Count = 1 Then Return found(0)
            If found.Count > 1 Then Throw New Xunit.Sdk.XunitException(found.Count & " mails to " & address)
            Thread.Sleep(100)
        Next
        Throw New Xunit.Sdk.XunitException("no mail to " & address & " in " & Folder)
    End Function

    Private Shared Function ReadHeaders(raw As String, into As Dictionary(Of String, String)) As String
        Dim split = raw.IndexOf(vbLf & vbLf)
        Dim head = If(split < 0, raw, raw.Substring(0, split))
        For Each line In Regex.Replace(head, "\n[ \t]+", " ").Split(ChrW(10))
            Dim colon = line.IndexOf(":"c)
            If colon > 0 AndAlso Not into.ContainsKey(line.Substring(0, colon).Trim()) Then
                into(line.Substring(0, colon).Trim()) = line.Substring(colon + 1).Trim()
            End If
        Next
        Return If(split < 0, "", raw.Substring(split + 2))
    End Function

    Private Shared Sub ReadPart(headers As Dictionary(Of String, String), body As String, sb As StringBuilder)
        Dim type As String = Nothing
        headers.TryGetValue("Content-Type", type)
        Dim boundary = Regex.Match(If(type, ""), "boundary=""?([^"";]+)""?", RegexOptions.IgnoreCase)
        If boundary.Success Then
            For Each part In body.Split({"--" & boundary.Groups(1).Value}, StringSplitOptions.None).Skip(1)
                If part.StartsWith("--") Then Exit For
                Dim partHeaders As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                ReadPart(partHeaders, ReadHeaders(part.TrimStart(ChrW(10)), partHeaders), sb)
            Next
            Return
        End If
        Dim transfer As String = Nothing
        headers.TryGetValue("Content-Transfer-Encoding", transfer)
        Select Case If(transfer, "").ToLowerInvariant()
            Case "base64"
                If Not If(type, "text").StartsWith("text", StringComparison.OrdinalIgnoreCase) Then Return
                sb.AppendLine(Encoding.UTF8.GetString(Convert.FromBase64String(Regex.Replace(body, "\s", ""))))
            Case "quoted-printable"
                Dim bytes As New List(Of Byte)
                Dim s = body.Replace("=" & vbLf, "")
                Dim i = 0
                Do While i < s.Length
                    If s(i) = "="c AndAlso i + 2 < s.Length Then
                        bytes.Add(Convert.ToByte(s.Substring(i + 1, 2), 16))
                        i += 3
                    Else
                        bytes.AddRange(Encoding.UTF8.GetBytes(s.Substring(i, 1)))
                        i += 1
                    End If
                Loop
                sb.AppendLine(Encoding.UTF8.GetString(bytes.ToArray()))
            Case Else
                sb.AppendLine(body)
        End Select
    End Sub

    Private Shared Function DecodeWords(value As String) As String
        Return Regex.Replace(value, "=\?([^?]+)\?([BbQq])\?([^?]*)\?=\s*", Function(m)
                                                                            Dim enc = Encoding.GetEncoding(m.Groups(1).Value)
                                                                            If m.Groups(2).Value.ToUpperInvariant() = "B" Then Return enc.GetString(Convert.FromBase64String(m.Groups(3).Value))
                                                                            Return enc.GetString(Regex.Matches(m.Groups(3).Value.Replace("_", " "), "=([0-9A-Fa-f]{2})|.").Cast(Of Match)().
                                                                                Select(Function(c) If(c.Groups(1).Success, Convert.ToByte(c.Groups(1).Value, 16), CByte(AscW(c.Value(0))))).ToArray())
                                                                        End Function)
    End Function
End Class

''' <summary>
''' The shop side of the e-mail tests: queue rows in EmailQueue, run the senders and change settings on
''' admin/Settings.aspx (Config is loaded once at start-up, so the page is the way to change it while the
''' site runs).
''' </summary>
Public Class EmailShop
    ''' <summary>A recipient address no other test uses.</summary>
    Public Shared Function NewAddress(Optional domain As String = "example.com") As String
        Return "mail-" & Guid.NewGuid().ToString("N").Substring(0, 12) & "@" & domain
    End Function

    ''' <summary>Puts a mail in the queue as the shop does and returns its ID.</summary>
    Public Shared Function Queue(emailTo As String, Optional tries As Integer = 0) As Guid
        Dim id = Guid.NewGuid()
        Site.Scalar("INSERT INTO [EmailQueue] ([ID], [EmailFrom], [EmailTo], [Subject], [Body], [SubmitTimestampUTC], [SendTimestampUTC], [SendTryCount], [LastSendError]) " &
                    "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, NULL, @p6, NULL)",
                    id, "orders@example.com", emailTo, "Queued test mail", "<html><body><p>Queued test mail</p></body></html>", Date.UtcNow, tries)
        Return id
    End Function

    ''' <summary>GET /Email.ashx: sends every queued mail.</summary>
    Public Shared Sub RunEmailAshx()
        Dim s As New Site()
        s.Get("/Email.ashx")
        Xunit.Assert.Equal(200, s.Status)
    End Sub

    ''' <summary>
    ''' Saves admin/Settings.aspx with the given controls changed: text boxes and lists by value, check
    ''' boxes with "on" (checked) or Nothing (cleared).
    ''' </summary>
    Public Shared Sub ChangeSettings(admin As Site, changes As Dictionary(Of String, String))
        admin.Get("/admin/Settings.aspx")
        Dim prefix = admin.FieldNames("txtCompanyName")(0)
        prefix = prefix.Substring(0, prefix.Length - "txtCompanyName".Length)
        For Each kv In changes
            If kv.Value Is Nothing Then
                admin.Fields.Remove(prefix & kv.Key)
            Else
                admin.Fields(prefix & kv.Key) = kv.Value
            End If
        Next
        admin.Click("butSave")
        Xunit.Assert.Equal("/admin/Default.aspx", admin.Path)
    End Sub
End Class
