' Stand-in for Microsoft SQL Server (not SQL Server itself): the TDS 7.4 side, as published in
' Microsoft's [MS-TDS]. Plain TCP only (PRELOGIN answers "encryption not supported"); it speaks
' what Mono's System.Data.SqlClient sends: LOGIN7, SQL batches, RPC sp_executesql, transaction
' manager requests, attention and bulk loads.
Option Strict On
Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text

''' <summary>
''' Serves one client over TCP by speaking TDS: Tds.Serve reads each message, joins its packets and
''' dispatches on the message type to the login, SQL batch, RPC, transaction manager and bulk load
''' handlers. Each handler works through Run, which collects a List of Result or a SqlError and lets
''' WriteResults turn them into row, ENVCHANGE, ERROR and DONE tokens that Send splits into packets
''' of the negotiated size. TdsWriter and TdsReader are little-endian builders and cursors used in
''' both directions. TypeInfo, ReadTypeInfo and ReadValue map incoming wire types to SqlType and
''' .NET values, and Values.ToClr with WriteValue maps stored values back. Login sets PacketSize
''' only after its own reply has gone out.
''' </summary>
Public Class TdsWriter
	Private ReadOnly Ms As New MemoryStream()
	Public Sub B(v As Integer)
		Ms.WriteByte(CByte(v And &HFF))
	End Sub
	Public Sub U16(v As Integer)
		B(v) : B(v >> 8)
	End Sub
	Public Sub I32(v As Integer)
		Bytes(BitConverter.GetBytes(v))
	End Sub
	Public Sub I64(v As Long)
		Bytes(BitConverter.GetBytes(v))
	End Sub
	Public Sub Bytes(b() As Byte)
		Ms.Write(b, 0, b.Length)
	End Sub
	Public Sub BVarChar(s As String)
		B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
	End Sub
	Public Sub USVarChar(s As String)
		U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
	End Sub
	Public Function ToArray() As Byte()
		Return Ms.ToArray()
	End Function
End Class

Public Class TdsReader
	Public ReadOnly Data As Byte()
	Public Pos As Integer
	Public Sub New(d As Byte(), Optional p As Integer = 0)
		Data = d : Pos = p
	End Sub
	Public ReadOnly Property AtEnd As Boolean
		Get
			Return Pos >= Data.Length
		End Get
	End Property
	Public Function B() As Integer
		Pos += 1 : Return Data(Pos - 1)
	End Function
	Public Function U16() As Integer
		Pos += 2 : Return BitConverter.ToUInt16(Data, Pos - 2)
	End Function
	Public Function I32() As Integer
		Pos += 4 : Return BitConverter.ToInt32(Data, Pos - 4)
	End Function
	Public Function U32() As UInteger
		Pos += 4 : Return BitConverter.ToUInt32(Data, Pos - 4)
	End Function
	Public Function I64() As Long
		Pos += 8 : Return BitConverter.ToInt64(Data, Pos - 8)
	End Function
	Public Function Bytes(n As Integer) As Byte()
		Dim r(n - 1) As Byte
		Array.Copy(Data, Pos, r, 0, n)
		Pos += n
		Return r
	End Function
	Public Function UcsStr(chars As Integer) As String
		Dim s = Encoding.Unicode.GetString(Data, Pos, chars * 2)
		Pos += chars * 2
		Return s
	End Function
	Public Function BVarChar() As String
		Return UcsStr(B())
	End Function
End Class

''' <summary>A TYPE_INFO as it arrives (parameters, bulk load metadata).</summary>
Public Class TypeInfo
	Public Code As Integer
	Public MaxLen As Integer
	Public Prec As Integer, Scale As Integer
	Public Plp As Boolean
	Public InRow As Boolean    ' text/ntext/image in a row carry a text pointer; as parameters they do not
	Public Function ToSqlType() As SqlType
		Select Case Code
			Case &H26, &H30, &H34, &H38, &H7F
				Return SqlType.Of_(If(MaxLen = 1, "tinyint", If(MaxLen = 2, "smallint", If(MaxLen = 8, "bigint", "int"))))
			Case &H68, &H32 : Return SqlType.Of_("bit")
			Case &H6A, &H6C, &H37, &H3F : Return SqlType.Of_("decimal", 0, Prec, Scale)
			Case &H6E, &H3C, &H7A : Return SqlType.Of_(If(MaxLen = 4, "smallmoney", "money"))
			Case &H6D, &H3B, &H3E : Return SqlType.Of_(If(MaxLen = 4, "real", "float"))
			Case &H6F, &H3A, &H3D : Return SqlType.Of_(If(MaxLen = 4, "smalldatetime", "datetime"))
			Case &H28 : Return SqlType.Of_("date")
			Case &H29 : Return SqlType.Of_("time", 0, Scale)
			Case &H2A : Return SqlType.Of_("datetime2", 0, Scale)
			Case &H2B : Return SqlType.Of_("datetimeoffset", 0, Scale)
			Case &H24 : Return SqlType.Of_("uniqueidentifier")
			Case &HA7, &H27 : Return SqlType.Of_("varchar", If(Plp, -1, MaxLen))
			Case &HAF, &H2F : Return SqlType.Of_("char", MaxLen)
			Case &HE7 : Return SqlType.Of_("nvarchar", If(Plp, -1, MaxLen \ 2))
			Case &HEF : Return SqlType.Of_("nchar", MaxLen \ 2)
			Case &HA5, &H25 : Return SqlType.Of_("varbinary", If(Plp, -1, MaxLen))
			Case &HAD, &H2D : Return SqlType.Of_("binary", MaxLen)
			Case &H23 : Return SqlType.Of_("varchar", -1)
			Case &H63, &HF1 : Return SqlType.Of_("nvarchar", -1)
			Case &H22 : Return SqlType.Of_("varbinary", -1)
			Case Else : Return SqlType.Of_("nvarchar", -1)
		End Select
	End Function
End Class

Public Module Values
	''' <summary>
	''' Latin1 differs from code page 1252 in the 0x80–0x9F range, which the
	''' SQL_Latin1_General_CP1_CI_AS collation uses on SQL Server, so characters such as the euro
	''' sign encode differently here.
	''' </summary>
	Public Ansi As Encoding = Encoding.Latin1

	Public Function Infer(rows As List(Of Object()), c As Integer) As SqlType
		Dim hasText = False, hasBlob = False, hasReal = False, hasBig = False
		Dim maxLen = 0
		For Each r In rows
			Dim v = r(c)
			If v Is Nothing Then Continue For
			If TypeOf v Is String Then hasText = True : maxLen = Math.Max(maxLen, CStr(v).Length)
			If TypeOf v Is Byte() Then hasBlob = True : maxLen = Math.Max(maxLen, DirectCast(v, Byte()).Length)
			If TypeOf v Is Double Then hasReal = True
			If TypeOf v Is Long AndAlso (CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue) Then hasBig = True
		Next
		If hasText Then Return SqlType.Of_("nvarchar", If(maxLen > 4000, -1, 4000))
		If hasBlob Then Return SqlType.Of_("varbinary", If(maxLen > 8000, -1, 8000))
		If hasReal Then Return SqlType.Of_("float")
		Return SqlType.Of_(If(hasBig, "bigint", "int"))
	End Function

	Public Function ToDate(v As Object) As DateTime
		If TypeOf v Is DateTime Then Return CDate(v)
		If TypeOf v Is Long Then
			Dim s = CLng(v).ToString()
			If s.Length = 8 Then Return DateTime.ParseExact(s, "yyyyMMdd", CultureInfo.InvariantCulture)
		End If
		If TypeOf v Is Double Then Return New DateTime(1900, 1, 1).AddDays(CDbl(v))
		Dim t = Convert.ToString(v, CultureInfo.InvariantCulture).Trim()
		Dim d As DateTime
		If DateTime.TryParse(t, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces Or DateTimeStyles.NoCurrentDateDefault, d) Then Return d
		If DateTime.TryParseExact(t, {"yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyyMMdd HH:mm:ss.fff"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
		Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
	End Function

	Public Function NumPrecision(t As SqlType) As Integer
		Select Case t.Name
			Case "tinyint" : Return 3
			Case "smallint" : Return 5
			Case "int" : Return 10
			Case "bigint", "money" : Return 19
			Case "smallmoney" : Return 10
			Case "float" : Return 53
			Case "real" : Return 24
			Case "decimal", "numeric" : Return t.Precision
			Case Else : Return 0
		End Select
	End Function

	Public Function DecLen(p As Integer) As Integer
		Return If(p <= 9, 5, If(p <= 19, 9, If(p <= 28, 13, 17)))
	End Function

	''' <summary>A stored SQLite value as the .NET value of the column's SQL Server type.</summary>
	Public Function ToClr(v As Object, t As SqlType) As Object
		If v Is Nothing Then Return Nothing
		Select Case t.Name
			Case "int", "bigint", "smallint", "tinyint"
				If TypeOf v Is Long Then Return v
				If TypeOf v Is Double Then Return CLng(Math.Truncate(CDbl(v)))
				If TypeOf v Is Byte() Then Return Nothing
				Return Long.Parse(CStr(v), CultureInfo.InvariantCulture)
			Case "bit"
				If TypeOf v Is String Then
					Dim s = CStr(v).Trim()
					' Any other non-empty string gives True here, while SQL Server raises a
					' conversion error for a string that is neither a number nor true or false.
					Return s.Equals("true", StringComparison.OrdinalIgnoreCase) OrElse (s <> "0" AndAlso Not s.Equals("false", StringComparison.OrdinalIgnoreCase) AndAlso s <> "")
				End If
				Return Convert.ToDouble(v) <> 0
			Case "decimal", "numeric", "money", "smallmoney"
				Dim d As Decimal
				If TypeOf v Is Long Then
					d = CLng(v)
				ElseIf TypeOf v Is Double Then
					Dim x = CDbl(v)
					If Double.IsNaN(x) OrElse Double.IsInfinity(x) Then Return Nothing
					d = Decimal.Parse(x.ToString("R", CultureInfo.InvariantCulture), NumberStyles.Float, CultureInfo.InvariantCulture)
				Else
					d = Decimal.Parse(CStr(v), NumberStyles.Float, CultureInfo.InvariantCulture)
				End If
				Return Math.Round(d, If(t.Name.Contains("money"), 4, Math.Min(t.Scale, 28)), MidpointRounding.AwayFromZero)
			Case "float", "real"
				If TypeOf v Is String Then Return Double.Parse(CStr(v), CultureInfo.InvariantCulture)
				Return Convert.ToDouble(v)
			Case "datetime", "smalldatetime", "datetime2", "date"
				Return ToDate(v)
			Case "time"
				Return ToDate(v).TimeOfDay
			Case "datetimeoffset"
				Return DateTimeOffset.Parse(Convert.ToString(v, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture)
			Case "uniqueidentifier"
				If TypeOf v Is Byte() AndAlso DirectCast(v, Byte()).Length = 16 Then Return New Guid(DirectCast(v, Byte()))
				Return Guid.Parse(CStr(v))
			Case "binary", "varbinary", "image", "timestamp"
				Dim b = If(TypeOf v Is Byte(), DirectCast(v, Byte()), Encoding.UTF8.GetBytes(Convert.ToString(v, CultureInfo.InvariantCulture)))
				If t.Name = "binary" AndAlso t.Length > b.Length Then Array.Resize(b, t.Length)
				Return b
			Case Else
				Dim s = If(TypeOf v Is Byte(), Encoding.UTF8.GetString(DirectCast(v, Byte())), Convert.ToString(v, CultureInfo.InvariantCulture))
				If TypeOf v Is Double Then s = CDbl(v).ToString("R", CultureInfo.InvariantCulture)
				If (t.Name = "char" OrElse t.Name = "nchar") AndAlso s.Length < t.Length Then s = s.PadRight(t.Length)
				Return s
		End Select
	End Function
End Module

''' <summary>One client connection.</summary>
Public Class Tds
	''' <summary>
	''' Every character column and the login ENVCHANGE report this one collation, whereas SQL Server
	''' reports the real collation of each column and database.
	''' </summary>
	Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}    ' SQL_Latin1_General_CP1_CI_AS
	Private ReadOnly Client As TcpClient
	Private ReadOnly Net As NetworkStream
	Private PacketSize As Integer = 4096
	Private PacketId As Integer
	Private ReadOnly S As New Session

	Public Sub New(c As TcpClient)
		Client = c
		Net = c.GetStream()
		S.Cancelled = Function() Client.Available > 0
	End Sub

	Public Sub Serve()
		Try
			Do
				Dim status As Integer
				Dim type As Integer
				Dim msg = ReadMessage(type, status)
				If msg Is Nothing Then Exit Do
				If (status And &H8) <> 0 AndAlso S.Conn IsNot Nothing Then S.Reset()
				Select Case type
					Case &H12 : Prelogin()
					Case &H10 : Login(msg)
					Case &H1 : SqlBatch(msg)
					Case &H3 : Rpc(msg)
					Case &HE : TransactionManager(msg)
					Case &H7 : BulkLoad(msg)
					Case &H6
						If Session.Trace Then Session.Log("[" & S.Id & "] attention")
						Dim w As New TdsWriter
						Done(w, &HFD, &H20, 0, 0)
						Send(w)
					Case Else
						Session.Log("[" & S.Id & "] unknown packet type " & type)
						Dim w As New TdsWriter
						ErrorToken(w, New SqlError(40000, "Unsupported TDS message type " & type & "."))
						Done(w, &HFD, 2, 0, 0)
						Send(w)
				End Select
			Loop
		Catch ex As IOException
		Catch ex As SocketException
		Catch ex As Exception
			Session.Log("[" & S.Id & "] connection failed: " & ex.ToString())
		Finally
			S.CloseDb()
			Client.Close()
		End Try
	End Sub

	' ---------------------------------------------------------------- packets

	Private Sub ReadFull(buf As Byte(), off As Integer, n As Integer)
		While n > 0
			Dim k = Net.Read(buf, off, n)
			If k <= 0 Then Throw New IOException("closed")
			off += k : n -= k
		End While
	End Sub

	Private Function ReadMessage(ByRef type As Integer, ByRef status As Integer) As Byte()
		Dim ms As New MemoryStream
		Dim first = True
		Do
			Dim h(7) As Byte
			Try
				ReadFull(h, 0, 8)
			Catch ex As IOException
				Return Nothing
			End Try
			Dim len = (CInt(h(2)) << 8) Or h(3)
			Dim body(len - 9) As Byte
			ReadFull(body, 0, len - 8)
			If first Then type = h(0) : status = h(1) : first = False
			ms.Write(body, 0, body.Length)
			If (h(1) And 1) <> 0 Then Exit Do
		Loop
		Return ms.ToArray()
	End Function

	Private Sub Send(w As TdsWriter, Optional type As Integer = 4)
		Dim data = w.ToArray()
		Dim max = PacketSize - 8
		Dim off = 0
		Do
			Dim n = Math.Min(max, data.Length - off)
			Dim last = off + n >= data.Length
			Dim p(n + 7) As Byte
			p(0) = CByte(type) : p(1) = CByte(If(last, 1, 0))
			p(2) = CByte((n + 8) >> 8) : p(3) = CByte((n + 8) And &HFF)
			p(4) = 0 : p(5) = CByte(S.Id And &HFF)
			PacketId = (PacketId + 1) And &HFF
			p(6) = CByte(PacketId) : p(7) = 0
			Array.Copy(data, off, p, 8, n)
			Net.Write(p, 0, p.Length)
			off += n
			If last Then Exit Do
		Loop
		Net.Flush()
	End Sub

	' ---------------------------------------------------------------- login

	Private Sub Prelogin()
		Dim opts = {Tuple.Create(0, New Byte() {15, 0, &H7, &HD0, 0, 0}), Tuple.Create(1, New Byte() {2}), Tuple.Create(2, New Byte() {0}), Tuple.Create(3, New Byte() {0, 0, 0, 0}), Tuple.Create(4, New Byte() {0})}
		Dim w As New TdsWriter
		Dim off = 5 * opts.Length + 1
		For Each o In opts
			w.B(o.Item1) : w.B(off >> 8) : w.B(off And &HFF) : w.B(0) : w.B(o.Item2.Length)
			off += o.Item2.Length
		Next
		w.B(&HFF)
		For Each o In opts
			w.Bytes(o.Item2)
		Next
		Send(w)
	End Sub

	Private Sub Login(msg As Byte())
		Dim str = Function(at As Integer)
					  Dim o = BitConverter.ToUInt16(msg, at), n = BitConverter.ToUInt16(msg, at + 2)
					  Return Encoding.Unicode.GetString(msg, o, n * 2)
				  End Function
		Dim pkt = BitConverter.ToInt32(msg, 8)
		' Only the user, application and database are read, and the password is never checked,
		' whereas SQL Server rejects a login it cannot authenticate.
		Dim user = str(40), app = str(48), db = str(68)
		If String.IsNullOrEmpty(db) Then db = "master"
		Dim w As New TdsWriter
		Try
			S.LoginDb = db
			S.Open(db)
		Catch ex As Exception
			ErrorToken(w, New SqlError(4060, "Cannot open database """ & db & """ requested by the login. The login failed. " & ex.Message))
			Done(w, &HFD, 2, 0, 0)
			Send(w)
			Return
		End Try
		Session.Log("[" & S.Id & "] login " & user & " to " & db & " (" & app & ")")
		EnvRaw(w, Env(1, db, "master"))
		Dim cw As New TdsWriter
		cw.B(7) : cw.B(5) : cw.Bytes(Collation) : cw.B(0)
		EnvRaw(w, cw.ToArray())
		' LOGINACK
		Dim la As New TdsWriter
		' The TDS version and product version in this LOGINACK are fixed bytes, whereas SQL Server
		' reports its own build.
		la.B(1) : la.B(&H74) : la.B(0) : la.B(0) : la.B(4)
		la.BVarChar("Microsoft SQL Server") : la.B(15) : la.B(0) : la.B(&H7) : la.B(&HD0)
		Dim lab = la.ToArray()
		w.B(&HAD) : w.U16(lab.Length) : w.Bytes(lab)
		Dim newSize = If(pkt >= 512 AndAlso pkt <= 32767, pkt, 4096)
		EnvRaw(w, Env(4, newSize.ToString(), PacketSize.ToString()))
		Done(w, &HFD, 0, 0, 0)
		Send(w)
		PacketSize = newSize
	End Sub

	''' <summary>An ENVCHANGE body with a new and an old B_VARCHAR value (database, packet size).</summary>
	Public Shared Function Env(type As Integer, nv As String, ov As String) As Byte()
		Dim e As New TdsWriter
		e.B(type) : e.BVarChar(nv) : e.BVarChar(ov)
		Return e.ToArray()
	End Function

	Private Shared Sub EnvRaw(w As TdsWriter, body As Byte())
		w.B(&HE3) : w.U16(body.Length) : w.Bytes(body)
	End Sub

	' ---------------------------------------------------------------- requests

	Private Shared Function SkipHeaders(msg As Byte()) As Integer
		If msg.Length >= 4 Then
			Dim total = BitConverter.ToInt32(msg, 0)
			If total >= 4 AndAlso total <= msg.Length AndAlso total < 1000 Then Return total
		End If
		Return 0
	End Function

	Private Sub SqlBatch(msg As Byte())
		Dim p = SkipHeaders(msg)
		Dim sql = Encoding.Unicode.GetString(msg, p, msg.Length - p)
		Dim m = Text.RegularExpressions.Regex.Match(sql, "^\s*insert\s+bulk\s+(.+?)\s*\(", Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline)
		If m.Success Then
			If Session.Trace Then Session.Log("[" & S.Id & "] " & sql)
			' Only the table name is taken from INSERT BULK, and the column list and any WITH
			' options are ignored, so the columns come from the COLMETADATA of the following bulk
			' load. SQL Server uses the statement's column definitions instead.
			Dim toks = Lexer.Lex(m.Groups(1).Value)
			Dim i = 0
			S.BulkTarget = Translator.ReadName(toks, i)
			Dim w0 As New TdsWriter
			Done(w0, &HFD, 0, 0, 0)
			Send(w0)
			Return
		End If
		S.Vars.Clear() : S.VarTypes.Clear()
		Run(Function() S.ExecuteBatch(sql), False, sql)
	End Sub

	Private Sub Rpc(msg As Byte())
		Dim r As New TdsReader(msg, SkipHeaders(msg))
		Dim nameLen = r.U16()
		Dim proc As String
		If nameLen = &HFFFF Then
			Dim id = r.U16()
			proc = If(id = 10, "sp_executesql", "proc#" & id)
		Else
			proc = r.UcsStr(nameLen)
		End If
		r.U16() ' option flags
		Dim pars As New List(Of Tuple(Of String, Object, SqlType))
		Dim missing As String = Nothing
		While Not r.AtEnd
			Dim b = r.Data(r.Pos)
			' Anything after the separator, including further RPCs, is dropped without an error,
			' whereas SQL Server runs each RPC of the batch in turn.
			If b = &H80 OrElse b = &HFF OrElse b = &HFE Then Exit While ' next RPC in a batch: not used by the project
			Dim pname = r.BVarChar()
			Dim flags = r.B()
			Dim ti = ReadTypeInfo(r, False)
			Dim v = ReadValue(r, ti)
			If (flags And 2) <> 0 AndAlso pars.Count >= 2 AndAlso missing Is Nothing Then missing = pname ' Value = Nothing: SQL Server refuses it
			pars.Add(Tuple.Create(pname, v, ti.ToSqlType()))
		End While
		S.Vars.Clear() : S.VarTypes.Clear()
		' SQL Server executes any named stored procedure or procedure id, but here every name
		' other than sp_executesql gets error 2812.
		If Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) AndAlso Not proc.EndsWith(".sp_executesql", StringComparison.OrdinalIgnoreCase) Then
			Dim w As New TdsWriter
			ErrorToken(w, New SqlError(2812, "Could not find stored procedure '" & proc & "' (the SQL Server stand-in runs only sp_executesql)."))
			Done(w, &HFE, 2, 0, 0)
			Send(w)
			Return
		End If
		Dim sql = CStr(pars(0).Item2)
		If missing IsNot Nothing Then
			Dim e0 As New SqlError(8178, "The parameterized query '(" & CStr(pars(1).Item2) & ")" & sql & "' expects the parameter '" & missing & "', which was not supplied.")
			Run(Function()
					Throw e0
				End Function, True, sql)
			Return
		End If
		For k = 2 To pars.Count - 1
			Dim nm = pars(k).Item1.ToLowerInvariant()
			If Not nm.StartsWith("@") Then nm = "@" & nm
			S.Vars(nm) = pars(k).Item2
			S.VarTypes(nm) = pars(k).Item3
		Next
		If Session.Trace Then Session.Log("[" & S.Id & "] params: " & String.Join(", ", pars.Skip(2).Select(Function(x) x.Item1 & "=" & If(x.Item2 Is Nothing, "NULL", Convert.ToString(x.Item2, CultureInfo.InvariantCulture)))))
		Run(Function() S.ExecuteBatch(sql), True, sql)
	End Sub

	Private Sub TransactionManager(msg As Byte())
		Dim r As New TdsReader(msg, SkipHeaders(msg))
		Dim req = r.U16()
		Run(Function()
				Dim res As New Result
				Dim env As Byte() = Nothing
				Select Case req
					' The isolation level and transaction name that follow a begin request are
					' never read, so they have no effect, whereas SQL Server applies them.
					Case 5 : env = S.BeginTran()
					Case 7 : env = S.CommitTran()
					Case 8 : env = S.RollbackTran()
					' SQL Server records a savepoint that a later rollback to that name returns
					' to, but here the request succeeds with no effect.
					Case 9 ' save point: nothing to do
					Case Else : Throw New SqlError(40000, "Transaction manager request " & req & " is not supported by the SQL Server stand-in.")
				End Select
				If req = 7 OrElse req = 8 Then
					' fBeginXact: a new transaction at once
					r.BVarChar()
					If Not r.AtEnd AndAlso (r.B() And 1) = 1 Then
						If env IsNot Nothing Then res.Env.Add(env)
						env = S.BeginTran()
					End If
				End If
				If env IsNot Nothing Then res.Env.Add(env)
				Return New List(Of Result) From {res}
			End Function, False, "TM request " & req)
	End Sub

	Private Sub BulkLoad(msg As Byte())
		Run(Function()
				Dim r As New TdsReader(msg)
				Dim cols As New List(Of String), infos As New List(Of TypeInfo)
				Dim rows As New List(Of Object())
				While Not r.AtEnd
					Dim tok = r.B()
					Select Case tok
						Case &H81
							Dim n = r.U16()
							If n = &HFFFF Then n = 0
							For k = 0 To n - 1
								r.U32() : r.U16()
								infos.Add(ReadTypeInfo(r, True))
								cols.Add(r.BVarChar())
							Next
						Case &HD1
							Dim row(infos.Count - 1) As Object
							For k = 0 To infos.Count - 1
								row(k) = ReadValue(r, infos(k))
							Next
							rows.Add(row)
						Case &HFD, &HFE, &HFF
							r.Pos = r.Data.Length
						Case Else
							Throw New SqlError(4804, "Unexpected token " & tok & " in the bulk load stream.")
					End Select
				End While
				Dim n2 = S.BulkInsert(cols, rows)
				If Session.Trace Then Session.Log("[" & S.Id & "] bulk load: " & n2 & " rows")
				Return New List(Of Result) From {New Result With {.Count = n2, .CurCmd = &HC3}}
			End Function, False, "bulk load")
	End Sub

	''' <summary>Runs a request and writes its results; an error ends it with an ERROR token, the connection stays usable.</summary>
	Private Sub Run(work As Func(Of List(Of Result)), inProc As Boolean, what As String)
		Dim w As New TdsWriter
		Dim results As List(Of Result) = Nothing
		Dim err As SqlError = Nothing
		S.Results = New List(Of Result)
		Try
			results = work()
		Catch ex As SqlError
			err = ex
			results = S.Results
		Catch ex As Exception
			Session.Log("[" & S.Id & "] internal error in " & what & ": " & ex.ToString())
			err = New SqlError(50000, "SQL Server stand-in: " & ex.Message)
			results = S.Results
		End Try
		If err IsNot Nothing Then Session.Log("[" & S.Id & "] error " & err.Number & ": " & err.Message & " | " & what)
		Try
			WriteResults(w, results, err, inProc)
		Catch ex As Exception
			Session.Log("[" & S.Id & "] could not send the results of " & what & ": " & ex.ToString())
			w = New TdsWriter
			WriteResults(w, Nothing, New SqlError(50000, "SQL Server stand-in could not send a value: " & ex.Message), inProc)
		End Try
		Send(w)
	End Sub

	Private Sub WriteResults(w As TdsWriter, results As List(Of Result), err As SqlError, inProc As Boolean)
		Dim doneTok = If(inProc, &HFF, &HFD)
		If results IsNot Nothing Then
			For k = 0 To results.Count - 1
				Dim res = results(k)
				For Each e In res.Env
					EnvRaw(w, e)
				Next
				If res.Cols IsNot Nothing Then WriteRows(w, res)
				Dim more = k < results.Count - 1 OrElse err IsNot Nothing OrElse inProc
				Dim st = If(more, 1, 0) Or If(res.Count >= 0, &H10, 0) Or If(S.TranCount > 0, 4, 0)
				Done(w, doneTok, st, res.CurCmd, Math.Max(res.Count, 0))
			Next
		End If
		If err IsNot Nothing Then
			ErrorToken(w, err)
			Done(w, doneTok, 2 Or If(inProc, 1, 0), 0, 0)
		ElseIf results Is Nothing OrElse results.Count = 0 Then
			If Not inProc Then Done(w, &HFD, 0, 0, 0)
		End If
		If inProc Then
			w.B(&H79) : w.I32(If(err Is Nothing, 0, 1))
			Done(w, &HFE, If(err Is Nothing, 0, 2), &HE0, 0)
		End If
	End Sub

	' ---------------------------------------------------------------- tokens

	Private Shared Sub Done(w As TdsWriter, tok As Integer, status As Integer, curCmd As Integer, count As Long)
		w.B(tok) : w.U16(status) : w.U16(curCmd) : w.I64(count)
	End Sub

	Private Shared Sub ErrorToken(w As TdsWriter, e As SqlError)
		Dim b As New TdsWriter
		b.I32(e.Number) : b.B(e.State) : b.B(16)
		' The severity is always 16, the server name is fixed and the line number is always 1,
		' whereas SQL Server reports the real severity, server name and line of each error.
		b.USVarChar(e.Message) : b.BVarChar("SQLSTANDIN") : b.BVarChar("") : b.I32(1)
		Dim body = b.ToArray()
		w.B(&HAA) : w.U16(body.Length) : w.Bytes(body)
	End Sub

	Private Shared Sub WriteRows(w As TdsWriter, res As Result)
		w.B(&H81) : w.U16(res.Cols.Count)
		For Each c In res.Cols
			w.I32(0)
			w.U16(If(c.Nullable, 1, 0) Or &H8 Or If(c.Type.Identity, &H10, 0))
			WriteTypeInfo(w, c.Type)
			w.BVarChar(c.Name)
		Next
		For Each row In res.Rows
			w.B(&HD1)
			For k = 0 To res.Cols.Count - 1
				WriteValue(w, res.Cols(k).Type, Values.ToClr(row(k), res.Cols(k).Type))
			Next
		Next
	End Sub

	Private Shared Function TimeLen(scale As Integer) As Integer
		Return If(scale <= 2, 3, If(scale <= 4, 4, 5))
	End Function

	Public Shared Sub WriteTypeInfo(w As TdsWriter, t As SqlType)
		Select Case t.Name
			Case "int" : w.B(&H26) : w.B(4)
			Case "bigint" : w.B(&H26) : w.B(8)
			Case "smallint" : w.B(&H26) : w.B(2)
			Case "tinyint" : w.B(&H26) : w.B(1)
			Case "bit" : w.B(&H68) : w.B(1)
			Case "decimal", "numeric"
				w.B(If(t.Name = "decimal", &H6A, &H6C)) : w.B(Values.DecLen(t.Precision)) : w.B(t.Precision) : w.B(t.Scale)
			Case "money" : w.B(&H6E) : w.B(8)
			Case "smallmoney" : w.B(&H6E) : w.B(4)
			Case "float" : w.B(&H6D) : w.B(8)
			Case "real" : w.B(&H6D) : w.B(4)
			Case "datetime" : w.B(&H6F) : w.B(8)
			Case "smalldatetime" : w.B(&H6F) : w.B(4)
			Case "date" : w.B(&H28)
			Case "time" : w.B(&H29) : w.B(t.Scale)
			Case "datetime2" : w.B(&H2A) : w.B(t.Scale)
			Case "datetimeoffset" : w.B(&H2B) : w.B(t.Scale)
			Case "uniqueidentifier" : w.B(&H24) : w.B(16)
			Case "binary", "varbinary", "image", "timestamp"
				w.B(If(t.Name = "binary", &HAD, &HA5)) : w.U16(If(t.Length = -1 OrElse t.Name = "image", &HFFFF, If(t.Name = "timestamp", 8, t.Length)))
			Case Else
				Dim code = If(t.Name = "char", &HAF, If(t.Name = "nchar", &HEF, If(t.IsUnicode, &HE7, &HA7)))
				w.B(code)
				w.U16(If(t.Length = -1, &HFFFF, t.Length * If(t.IsUnicode, 2, 1)))
				w.Bytes(Collation)
		End Select
	End Sub

	Private Shared Function IsPlp(t As SqlType) As Boolean
		Return t.Length = -1 AndAlso (t.IsChar OrElse t.IsBinary)
	End Function

	Public Shared Sub WriteValue(w As TdsWriter, t As SqlType, v As Object)
		If IsPlp(t) Then
			If v Is Nothing Then w.I64(-1) : Return
			Dim b = If(TypeOf v Is Byte(), DirectCast(v, Byte()), If(t.IsUnicode, Encoding.Unicode, Values.Ansi).GetBytes(CStr(v)))
			w.I64(b.Length)
			If b.Length > 0 Then w.I32(b.Length) : w.Bytes(b)
			w.I32(0)
			Return
		End If
		If t.IsChar OrElse t.IsBinary Then
			If v Is Nothing Then w.U16(&HFFFF) : Return
			Dim b = If(TypeOf v Is Byte(), DirectCast(v, Byte()), If(t.IsUnicode, Encoding.Unicode, Values.Ansi).GetBytes(CStr(v)))
			w.U16(b.Length) : w.Bytes(b)
			Return
		End If
		If v Is Nothing Then w.B(0) : Return
		Select Case t.Name
			' Out-of-range values are clamped to the int limits, and smallint and tinyint keep
			' only their low bytes. SQL Server raises an arithmetic overflow error instead of
			' sending a changed value.
			Case "int" : w.B(4) : w.I32(CInt(Math.Max(Integer.MinValue, Math.Min(Integer.MaxValue, CLng(v)))))
			Case "bigint" : w.B(8) : w.I64(CLng(v))
			Case "smallint" : w.B(2) : w.U16(CInt(CLng(v)) And &HFFFF)
			Case "tinyint" : w.B(1) : w.B(CInt(CLng(v)))
			Case "bit" : w.B(1) : w.B(If(CBool(v), 1, 0))
			Case "decimal", "numeric"
				Dim d = CDec(v)
				Dim len = Values.DecLen(t.Precision)
				Dim scaled = BigInteger.Abs(New BigInteger(Decimal.Truncate(d)) * BigInteger.Pow(10, t.Scale) + New BigInteger(Decimal.Round((d - Decimal.Truncate(d)) * CDec(Math.Pow(10, Math.Min(t.Scale, 28))))) * BigInteger.Pow(10, Math.Max(0, t.Scale - 28)))
				w.B(len) : w.B(If(d < 0, 0, 1))
				Dim mag = scaled.ToByteArray()
				Dim buf(len - 2) As Byte
				Array.Copy(mag, buf, Math.Min(mag.Length, buf.Length))
				w.Bytes(buf)
			Case "money"
				Dim m = CLng(Decimal.Round(CDec(v) * 10000D))
				w.B(8) : w.I32(CInt(m >> 32)) : w.Bytes(BitConverter.GetBytes(CUInt(m And &HFFFFFFFFL)))
			Case "smallmoney" : w.B(4) : w.I32(CInt(Decimal.Round(CDec(v) * 10000D)))
			Case "float" : w.B(8) : w.Bytes(BitConverter.GetBytes(CDbl(v)))
			Case "real" : w.B(4) : w.Bytes(BitConverter.GetBytes(CSng(v)))
			Case "datetime"
				Dim d = CDate(v)
				Dim days = CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays)
				Dim ticks = CLng(Math.Round(d.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond))
				If ticks >= 300L * 86400 Then days += 1 : ticks = 0
				w.B(8) : w.I32(days) : w.I32(CInt(ticks))
			Case "smalldatetime"
				Dim d = CDate(v)
				w.B(4) : w.U16(CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays)) : w.U16(CInt(d.TimeOfDay.TotalMinutes))
			Case "date"
				w.B(3) : WriteDays(w, CDate(v))
			Case "time"
				Dim ts = DirectCast(v, TimeSpan)
				w.B(TimeLen(t.Scale)) : WriteTime(w, ts.Ticks, t.Scale)
			Case "datetime2"
				Dim d = CDate(v)
				w.B(TimeLen(t.Scale) + 3) : WriteTime(w, d.TimeOfDay.Ticks, t.Scale) : WriteDays(w, d)
			Case "datetimeoffset"
				Dim d = DirectCast(v, DateTimeOffset)
				Dim u = d.UtcDateTime
				w.B(TimeLen(t.Scale) + 5) : WriteTime(w, u.TimeOfDay.Ticks, t.Scale) : WriteDays(w, u) : w.U16(CInt(d.Offset.TotalMinutes) And &HFFFF)
			Case "uniqueidentifier"
				w.B(16) : w.Bytes(DirectCast(v, Guid).ToByteArray())
		End Select
	End Sub

	Private Shared Sub WriteDays(w As TdsWriter, d As DateTime)
		Dim days = CInt((d.Date - DateTime.MinValue).TotalDays)
		w.B(days) : w.B(days >> 8) : w.B(days >> 16)
	End Sub

	Private Shared Sub WriteTime(w As TdsWriter, ticks As Long, scale As Integer)
		Dim units = ticks \ CLng(Math.Pow(10, 7 - scale))
		For k = 0 To TimeLen(scale) - 1
			w.B(CInt((units >> (8 * k)) And &HFF))
		Next
	End Sub

	' ---------------------------------------------------------------- reading values

	Public Shared Function ReadTypeInfo(r As TdsReader, withTable As Boolean) As TypeInfo
		Dim ti As New TypeInfo With {.Code = r.B(), .InRow = withTable}
		Select Case ti.Code
			Case &H30, &H32 : ti.MaxLen = 1
			Case &H34 : ti.MaxLen = 2
			Case &H38, &H3A, &H3B, &H7A : ti.MaxLen = 4
			Case &H3C, &H3D, &H3E, &H7F : ti.MaxLen = 8
			Case &H1F : ti.MaxLen = 0
			Case &H24, &H26, &H68, &H6D, &H6E, &H6F : ti.MaxLen = r.B()
			Case &H6A, &H6C, &H37, &H3F : ti.MaxLen = r.B() : ti.Prec = r.B() : ti.Scale = r.B()
			Case &H28
			Case &H29, &H2A, &H2B : ti.Scale = r.B()
			Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF
				ti.MaxLen = r.U16()
				If ti.MaxLen = &HFFFF Then ti.Plp = True
				If ti.Code = &HA7 OrElse ti.Code = &HAF OrElse ti.Code = &HE7 OrElse ti.Code = &HEF Then r.Bytes(5)
			Case &H23, &H63, &H22
				ti.MaxLen = r.I32()
				If ti.Code <> &H22 Then r.Bytes(5)
				If withTable Then
					Dim parts = r.B()
					For k = 1 To parts
						r.UcsStr(r.U16())
					Next
				End If
			Case &HF1
				If r.B() <> 0 Then r.BVarChar() : r.BVarChar() : r.UcsStr(r.U16())
				ti.Plp = True
			Case Else
				' Wire types not listed above, such as sql_variant or CLR UDT parameters, are
				' refused here, though SQL Server accepts them.
				Throw New SqlError(40000, "TDS type 0x" & ti.Code.ToString("X2") & " is not supported by the SQL Server stand-in.")
		End Select
		Return ti
	End Function

	Private Shared Function Str(b As Byte(), unicode As Boolean) As String
		Return If(unicode, Encoding.Unicode, Values.Ansi).GetString(b)
	End Function

	Public Shared Function ReadValue(r As TdsReader, ti As TypeInfo) As Object
		Dim unicode = ti.Code = &HE7 OrElse ti.Code = &HEF OrElse ti.Code = &H63 OrElse ti.Code = &HF1
		Dim isText = unicode OrElse ti.Code = &HA7 OrElse ti.Code = &HAF OrElse ti.Code = &H23
		If ti.Plp Then
			Dim total = r.I64()
			If total = -1 Then Return Nothing
			Dim ms As New MemoryStream
			Do
				Dim n = r.I32()
				If n = 0 Then Exit Do
				ms.Write(r.Data, r.Pos, n) : r.Pos += n
			Loop
			Return If(isText, CType(Str(ms.ToArray(), unicode), Object), ms.ToArray())
		End If
		Select Case ti.Code
			Case &H23, &H63, &H22
				If ti.InRow Then
					Dim ptr = r.B()
					If ptr = 0 Then Return Nothing
					r.Bytes(ptr) : r.Bytes(8)
				End If
				Dim n0 = r.I32()
				If n0 = -1 Then Return Nothing
				Dim b = r.Bytes(n0)
				Return If(isText, CType(Str(b, unicode), Object), b)
			Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF
				Dim n = r.U16()
				If n = &HFFFF Then Return Nothing
				Dim b = r.Bytes(n)
				Return If(isText, CType(Str(b, unicode), Object), b)
		End Select
		Dim len As Integer
		Select Case ti.Code
			Case &H30, &H32, &H34, &H38, &H3A, &H3B, &H3C, &H3D, &H3E, &H7A, &H7F : len = ti.MaxLen
			Case &H1F : Return Nothing
			Case Else : len = r.B()
		End Select
		If len = 0 Then Return Nothing
		Dim st = r.Pos
		r.Pos += len
		Dim d = r.Data
		Select Case ti.Code
			Case &H26, &H30, &H34, &H38, &H7F
				Select Case len
					Case 1 : Return CLng(d(st))
					Case 2 : Return CLng(BitConverter.ToInt16(d, st))
					Case 4 : Return CLng(BitConverter.ToInt32(d, st))
					Case Else : Return BitConverter.ToInt64(d, st)
				End Select
			Case &H68, &H32 : Return d(st) <> 0
			Case &H6D, &H3B, &H3E : Return If(len = 4, CDbl(BitConverter.ToSingle(d, st)), BitConverter.ToDouble(d, st))
			Case &H6E, &H3C, &H7A
				If len = 4 Then Return BitConverter.ToInt32(d, st) / 10000D
				Dim m = (CLng(BitConverter.ToInt32(d, st)) << 32) Or BitConverter.ToUInt32(d, st + 4)
				Return m / 10000D
			Case &H6A, &H6C, &H37, &H3F
				Dim mag(len - 1) As Byte
				Array.Copy(d, st + 1, mag, 0, len - 1)
				Dim bi As New BigInteger(mag)
				Dim v = CDec(bi) / CDec(Math.Pow(10, ti.Scale))
				Return If(d(st) = 0, -v, v)
			Case &H6F, &H3A, &H3D
				If len = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(d, st)).AddMinutes(BitConverter.ToUInt16(d, st + 2))
				Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(d, st)).AddTicks(CLng(Math.Round(BitConverter.ToUInt32(d, st + 4) * (TimeSpan.TicksPerSecond / 300.0))))
			Case &H28 : Return ReadDate(d, st)
			Case &H29 : Return New TimeSpan(ReadTime(d, st, len, ti.Scale))
			Case &H2A
				Dim tl = len - 3
				Return ReadDate(d, st + tl).AddTicks(ReadTime(d, st, tl, ti.Scale))
			Case &H2B
				Dim tl = len - 5
				Dim utc = ReadDate(d, st + tl).AddTicks(ReadTime(d, st, tl, ti.Scale))
				Dim off = BitConverter.ToInt16(d, st + tl + 3)
				Return New DateTimeOffset(utc.AddMinutes(off).Ticks, TimeSpan.FromMinutes(off))
			Case &H24
				Dim g(15) As Byte
				Array.Copy(d, st, g, 0, 16)
				Return New Guid(g)
		End Select
		Throw New SqlError(40000, "TDS type 0x" & ti.Code.ToString("X2") & " is not supported by the SQL Server stand-in.")
	End Function

	Private Shared Function ReadDate(d As Byte(), st As Integer) As DateTime
		Return DateTime.MinValue.AddDays(d(st) Or (CInt(d(st + 1)) << 8) Or (CInt(d(st + 2)) << 16))
	End Function

	Private Shared Function ReadTime(d As Byte(), st As Integer, len As Integer, scale As Integer) As Long
		Dim u As Long = 0
		For k = len - 1 To 0 Step -1
			u = (u << 8) Or d(st + k)
		Next
		Return u * CLng(Math.Pow(10, 7 - scale))
	End Function
End Class
