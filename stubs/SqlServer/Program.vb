' Stand-in for Microsoft SQL Server (not SQL Server itself): a small TDS 7.4 server on 127.0.0.1
' that Mono's System.Data.SqlClient talks to unchanged (Encrypt=False), keeping each database
' as a SQLite file <data>/<database>.sqlite and translating the T-SQL the project sends.
'   dotnet SqlServer.dll serve --port 14330 --data DIR [--trace]
'   dotnet SqlServer.dll script --data DIR --database NAME --file FILE.sql [--trace]
'     (runs a T-SQL script: batches split on lines that are just GO)
Option Strict On
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module Program
	Function Main(args As String()) As Integer
		Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
		Values.Ansi = Encoding.GetEncoding(1252)
		Dim opt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
		For k = 1 To args.Length - 1
			If args(k).StartsWith("--") Then
				opt(args(k).Substring(2)) = If(k + 1 < args.Length AndAlso Not args(k + 1).StartsWith("--"), args(k + 1), "true")
			End If
		Next
		Dim mode = If(args.Length > 0, args(0), "")
		If Not opt.ContainsKey("data") OrElse (mode <> "serve" AndAlso mode <> "script") Then
			Console.Error.WriteLine("usage: SqlServer serve --port 14330 --data DIR [--trace]" & vbLf &
									"       SqlServer script --data DIR --database NAME --file FILE.sql [--trace]")
			Return 2
		End If
		Session.DataRoot = IO.Path.GetFullPath(opt("data"))
		Session.Trace = opt.ContainsKey("trace") OrElse Environment.GetEnvironmentVariable("SQLSTUB_TRACE") = "1"
		IO.Directory.CreateDirectory(Session.DataRoot)
		If mode = "script" Then Return RunScript(opt("database"), opt("file"))
		Dim port = If(opt.ContainsKey("port"), Integer.Parse(opt("port")), 14330)
		Dim listener As New TcpListener(IPAddress.Loopback, port)
		listener.Start()
		Session.Log("SQL Server stand-in listening on 127.0.0.1:" & port & ", data in " & Session.DataRoot)
		Do
			Dim client = listener.AcceptTcpClient()
			client.NoDelay = True
			Dim th As New Threading.Thread(AddressOf New Tds(client).Serve) With {.IsBackground = True}
			th.Start()
		Loop
	End Function

	Function RunScript(db As String, file As String) As Integer
		Dim s As New Session
		s.LoginDb = db
		s.Open(db)
		Dim n = 0
		Try
			For Each batch In Lexer.SplitGo(IO.File.ReadAllText(file))
				n += 1
				s.Vars.Clear() : s.VarTypes.Clear()
				s.ExecuteBatch(batch)
			Next
		Catch ex As SqlError
			Console.Error.WriteLine(file & ": batch " & n & ": error " & ex.Number & ": " & ex.Message)
			Return 1
		Finally
			s.CloseDb()
		End Try
		Console.WriteLine(file & ": " & n & " batches run on " & db)
		Return 0
	End Function
End Module
