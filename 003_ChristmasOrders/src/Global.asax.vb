''' <summary>
''' Starts the application once per process: it checks the database schema, loads configuration,
''' registers a web log listener and a file log listener when the settings enable them, and sets up
''' MVC areas and Web API attribute routes. The two shared fields keep these listeners for the life
''' of the process, so Application_End can detach the web one. After every request handler,
''' Database.OnEndRequest runs. Unhandled errors are logged, except the thread aborts raised by
''' redirects.
''' </summary>
Public Class Global_asax
    Inherits System.Web.HttpApplication

    Private Shared ms_wlWebLog As Valtatia.Logging.WebListener
    Private Shared ms_fllFileLog As Valtatia.Logging.FileLogListener

    Public Sub Application_Start()
        Database.CheckSchema()

        Config.Load()

        ' initialize logging
        If Config.LogWebEnable Then
            ms_wlWebLog = New Valtatia.Logging.WebListener(Config.LogWebLevel, "http://weblog.example/Log.ashx", Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Valtatia.Logging.Log.AddListener(ms_wlWebLog)
        End If
        If String.IsNullOrEmpty(Config.LogLocalPath) = False Then
            ms_fllFileLog = New Valtatia.Logging.FileLogListener(Config.LogLocalLevel, Config.LogLocalPath, "website")
            Valtatia.Logging.Log.AddListener(ms_fllFileLog)
        End If

        System.Web.Mvc.AreaRegistration.RegisterAllAreas()
        System.Web.Http.GlobalConfiguration.Configuration.MapHttpAttributeRoutes()
        ' With the XML formatter removed, Web API content negotiation picks from the remaining
        ' formatters, so clients asking for XML get JSON instead.
        System.Web.Http.GlobalConfiguration.Configuration.Formatters.Remove(System.Web.Http.GlobalConfiguration.Configuration.Formatters.XmlFormatter)
        System.Web.Http.GlobalConfiguration.Configuration.EnsureInitialized()

        Valtatia.Logging.Log.LogDebug("Server online")
    End Sub

    Sub Session_Start(sender As Object, e As EventArgs)

    End Sub

    Sub Application_BeginRequest(sender As Object, e As EventArgs)

    End Sub

    Sub Application_AuthenticateRequest(sender As Object, e As EventArgs)

    End Sub

    Private Sub Application_PostRequestHandlerExecute(sender As Object, e As EventArgs) Handles Me.PostRequestHandlerExecute
        ' Mono goes on after an async handler (Email.ashx, async API actions) without HttpContext.Current.
        HttpContext.Current = Context
        Database.OnEndRequest()
    End Sub

    Sub Application_Error(sender As Object, e As EventArgs)
        Dim exError As Exception = Server.GetLastError()

        ' log exception unless it is a thread abort error, which occurs when we do a Response.Redirect()
        If TypeOf (exError) IsNot System.Threading.ThreadAbortException Then Valtatia.Logging.Log.LogError("Application error.", exError)
    End Sub

    Sub Session_End(sender As Object, e As EventArgs)

    End Sub

    Sub Application_End(sender As Object, e As EventArgs)
        Valtatia.Logging.Log.LogDebug("Server offline")
        ' Only the web listener is detached here; the file listener added at start stays
        ' registered.
        Valtatia.Logging.Log.RemoveListener(ms_wlWebLog)
    End Sub

End Class
