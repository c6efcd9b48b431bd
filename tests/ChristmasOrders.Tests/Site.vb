Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

' All web tests drive one running site and share its database and settings, so they run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A browser for the running web shop (http://127.0.0.1:8080, or SITE_URL): keeps cookies, follows
''' redirects and posts WebForms forms back with their hidden fields (__VIEWSTATE, __EVENTVALIDATION, …).
''' Form fields are named by the end of their control name ("txtEmail" finds "ctl00$body$txtEmail").
''' </summary>
Public Class Site
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080").TrimEnd("/"c)
    Public Const ConnectionString As String = "Data Source=tcp:127.0.0.1,14330;Initial Catalog=ChristmasOrders;User ID=sa;Password=sa;Encrypt=False"

    Public ReadOnly Cookies As New CookieContainer()
    ''' <summary>The page last shown, the status it came with and its address after redirects.</summary>
    Public Property Html As String = ""
    Public Property Status As Integer
    Public Property Url As Uri = New Uri(BaseUrl & "/")
    ''' <summary>Every address the last request was redirected through (paths, in order).</summary>
    Public ReadOnly Property Redirects As New List(Of String)
    ''' <summary>The fields the next PostBack sends; filled from each page, change them with SetField.</summary>
    Public ReadOnly Property Fields As New Dictionary(Of String, String)

    ''' <summary>The folder that holds Backend.slnx, above the test's own folder.</summary>
    Public Shared Function RepositoryRoot() As String
        Dim d = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until d Is Nothing OrElse File.Exists(IO.Path.Combine(d.FullName, "Backend.slnx"))
            d = d.Parent
        Loop
        If d Is Nothing Then Throw New Xunit.Sdk.XunitException("repository root not found above " & AppDomain.CurrentDomain.BaseDirectory)
        Return d.FullName
    End Function

    Public Function [Get](path As String) As String
        Return Send("GET", New Uri(Url, path), Nothing)
    End Function

    ''' <summary>Clicks a submit button (by the end of its name) with the current form fields.</summary>
    Public Function Click(button As String) As String
        Dim values As New Dictionary(Of String, String)(Fields)
        Dim found = Buttons()
        Dim name = FieldName(button, found)
        values(name) = found(name)
        Return Post(values)
    End Function

    ''' <summary>What __doPostBack(target, '') does in a browser (AutoPostBack lists, script callbacks).</summary>
    Public Function DoPostBack(target As String) As String
        Dim values As New Dictionary(Of String, String)(Fields)
        values("__EVENTTARGET") = If(Fields.ContainsKey(target), target, FieldName(target, Fields, target))
        values("__EVENTARGUMENT") = ""
        Return Post(values)
    End Function

    Public Sub SetField(nameEnd As String, value As String)
        Fields(FieldName(nameEnd, Fields)) = value
    End Sub

    ''' <summary>Full names of the fields whose name ends with "$" + nameEnd, in page order.</summary>
    Public Function FieldNames(nameEnd As String) As List(Of String)
        Return Fields.Keys.Where(Function(k) k = nameEnd OrElse k.EndsWith("$" & nameEnd)).ToList()
    End Function

    ''' <summary>Texts of the alert banners (BannerAlertRenderer) on the current page.</summary>
    Public Function Alerts() As List(Of String)
        Return Regex.Matches(Html, "<div class=""mt-2 alert [^""]*"" role=""alert"">.*?</button>(.*?)</div>", RegexOptions.Singleline).
            Cast(Of Match)().Select(Function(m) WebUtility.HtmlDecode(m.Groups(1).Value).Trim()).ToList()
    End Function

    ''' <summary>The value attribute of the input whose id ends with idEnd (e.g. "txtDeposit").</summary>
    Public Function InputValue(idEnd As String) As String
        Dim m = Regex.Match(Html, "<input[^>]*\bid=""[^""]*" & Regex.Escape(idEnd) & """[^>]*>")
        If Not m.Success Then Throw New Xunit.Sdk.XunitException("no input " & idEnd & " on " & Url.AbsolutePath)
        Return Attr(m.Value, "value")
    End Function

    ''' <summary>The page path (case kept), e.g. "/Deposit.aspx".</summary>
    Public ReadOnly Property Path As String
        Get
            Return Url.AbsolutePath
        End Get
    End Property

    Private Function Post(values As Dictionary(Of String, String)) As String
        Dim body = String.Join("&", values.Select(Function(kv) Uri.EscapeDataString(kv.Key) & "=" & Uri.EscapeDataString(If(kv.Value, ""))))
        Dim action = Regex.Match(Html, "<form[^>]*\baction=""([^""]*)""")
        Dim target = If(action.Success, New Uri(Url, WebUtility.HtmlDecode(action.Groups(1).Value)), Url)
        Return Send("POST", target, body)
    End Function

    Private Function Send(method As String, target As Uri, body As String) As String
        Redirects.Clear()
        For hop = 0 To 10
            Dim req = CType(WebRequest.Create(target), HttpWebRequest)
            req.Method = method
            req.CookieContainer = Cookies
            req.AllowAutoRedirect = False
            req.Timeout = 180000
            req.ReadWriteTimeout = 180000
            If body IsNot Nothing Then
                Dim bytes = Encoding.UTF8.GetBytes(body)
                req.ContentType = "application/x-www-form-urlencoded"
                req.ContentLength = bytes.Length
                Using s = req.GetRequestStream()
                    s.Write(bytes, 0, bytes.Length)
                End Using
            End If
            Dim resp As HttpWebResponse
            Try
                resp = CType(req.GetResponse(), HttpWebResponse)
            Catch ex As WebException When ex.Response IsNot Nothing
                resp = CType(ex.Response, HttpWebResponse)
            End Try
            Using resp
                Status = CInt(resp.StatusCode)
                Using r As New StreamReader(resp.GetResponseStream())
                    Html = r.ReadToEnd()
                End Using
                Url = target
                If Status >= 300 AndAlso Status < 400 AndAlso resp.Headers("Location") IsNot Nothing Then
                    target = New Uri(target, resp.Headers("Location"))
                    Redirects.Add(target.AbsolutePath)
                    method = "GET"
                    body = Nothing
                    Continue For
                End If
            End Using
            ReadFields()
            Return Html
        Next
        Throw New Xunit.Sdk.XunitException("too many redirects from " & target.ToString())
    End Function

    ' Fills Fields as a browser would submit the form: inputs (checked boxes only), selects, textareas; no buttons.
    Private Sub ReadFields()
        Fields.Clear()
        For Each m As Match In Regex.Matches(Html, "<input\b[^>]*>|<select\b[^>]*>.*?</select>|<textarea\b[^>]*>.*?</textarea>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            Dim tag = Regex.Match(m.Value, "^<[^>]*>").Value
            Dim name = Attr(tag, "name")
            If name Is Nothing Then Continue For
            If m.Value.StartsWith("<select", StringComparison.OrdinalIgnoreCase) Then
                Dim opts = Regex.Matches(m.Value, "<option\b[^>]*>", RegexOptions.IgnoreCase).Cast(Of Match)().ToList()
                Dim sel = opts.FirstOrDefault(Function(o) o.Value.Contains("selected"))
                If sel Is Nothing Then sel = opts.FirstOrDefault()
                Fields(name) = If(sel Is Nothing, "", Attr(sel.Value, "value"))
            ElseIf m.Value.StartsWith("<textarea", StringComparison.OrdinalIgnoreCase) Then
                Fields(name) = WebUtility.HtmlDecode(Regex.Match(m.Value, ">(.*)</textarea>", RegexOptions.Singleline).Groups(1).Value)
            Else
                Dim type = If(Attr(tag, "type"), "text").ToLowerInvariant()
                If type = "submit" OrElse type = "button" OrElse type = "image" OrElse type = "reset" Then Continue For
                If (type = "checkbox" OrElse type = "radio") AndAlso Not tag.Contains("checked") Then Continue For
                Fields(name) = If(Attr(tag, "value"), If(type = "checkbox", "on", ""))
            End If
        Next
        If Not Fields.ContainsKey("__EVENTTARGET") Then Fields("__EVENTTARGET") = ""
        If Not Fields.ContainsKey("__EVENTARGUMENT") Then Fields("__EVENTARGUMENT") = ""
    End Sub

    Private Function Buttons() As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input\b[^>]*\btype=""submit""[^>]*>", RegexOptions.IgnoreCase)
            Dim name = Attr(m.Value, "name")
            If name IsNot Nothing Then d(name) = If(Attr(m.Value, "value"), "")
        Next
        Return d
    End Function

    Private Function FieldName(nameEnd As String, names As IDictionary(Of String, String), Optional fallback As String = Nothing) As String
        Dim found = names.Keys.Where(Function(k) k = nameEnd OrElse k.EndsWith("$" & nameEnd)).ToList()
        If found.Count = 1 Then Return found(0)
        If fallback IsNot Nothing Then Return fallback
        Throw New Xunit.Sdk.XunitException(String.Format("{0} fields named ...{1} on {2} (status {3})", found.Count, nameEnd, Url.AbsolutePath, Status))
    End Function

    Private Shared Function Attr(tag As String, name As String) As String
        Dim m = Regex.Match(tag, "\b" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function

    ''' <summary>Runs one SQL statement against the shop's database; returns the first column of the first row.</summary>
    Public Shared Function Scalar(sql As String, ParamArray params() As Object) As Object
        Using c As New SqlConnection(ConnectionString)
            c.Open()
            Using cmd As New SqlCommand(sql, c)
                For i = 0 To params.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, params(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function
End Class
