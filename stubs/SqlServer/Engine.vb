' Stand-in for Microsoft SQL Server (not SQL Server itself): one session per TDS connection,
' running the translated T-SQL on a SQLite file per database (<data>/<database>.sqlite).
' Storage: int/bigint/smallint/tinyint/bit as INTEGER; decimal/numeric/money/float as REAL;
' datetime/datetime2/date as text 'yyyy-MM-dd HH:mm:ss.fffffff'; uniqueidentifier as upper-case
' text; char types as text (COLLATE NOCASE, like SQL Server's default CI collation); binary as
' BLOB. Each column keeps its SQL Server type as its SQLite declared type, e.g. DECIMAL(18,2),
' NVARCHAR(-1) for nvarchar(max), INT IDENTITY(1,1).
Option Strict On
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports SQLitePCL

Public Class ColInfo
	Public Name As String
	Public Type As SqlType
	Public Nullable As Boolean = True
End Class

Public Class Result
	Public Cols As List(Of ColInfo)          ' Nothing: no row set
	Public Rows As New List(Of Object())
	Public Count As Long = -1                ' -1: no row count
	Public CurCmd As Integer
	Public Env As New List(Of Byte())        ' ENVCHANGE tokens to send first
End Class

Public Class Session
	Implements ISession

	Public Shared DataRoot As String
	Public Shared Trace As Boolean
	Private Shared ReadOnly IdentLock As New Object
	Private Shared ReadOnly Idents As New Dictionary(Of String, Long)
	Private Shared ReadOnly DefCache As New Dictionary(Of String, TableDef)
	Private Shared NextTranId As Long = 0
	Private Shared NextSession As Integer = 50

	Public ReadOnly Id As Integer
	Public DbName As String, LoginDb As String
	Public Conn As SqliteConnection
	Public Db As sqlite3
	Private FileKey As String
	Public TranCount As Integer
	Private PendingBegin As Boolean              ' BEGIN TRAN seen; SQLite's BEGIN waits for the first statement, as SQL Server takes locks only then
	Public Cancelled As Func(Of Boolean)         ' True when the client sent something (an attention) while a statement waits for a lock
	Public TranId As Long
	Public LastIdentity As Object
	Public LastRowCount As Long
	Public FmtOnly As Boolean
	Public NoCount As Boolean
	Public IdentityInsert As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
	Public Vars As New Dictionary(Of String, Object)
	Public VarTypes As New Dictionary(Of String, SqlType)
	Public BulkTarget As String
	Public Results As New List(Of Result)

	Public Sub New()
		Id = Threading.Interlocked.Increment(NextSession)
	End Sub

	' ---------------------------------------------------------------- connection

	Public Shared Function FileFor(name As String) As String
		Directory.CreateDirectory(DataRoot)
		For Each f In Directory.GetFiles(DataRoot, "*.sqlite")
			If String.Equals(Path.GetFileNameWithoutExtension(f), name, StringComparison.OrdinalIgnoreCase) Then Return f
		Next
		For Each ch In Path.GetInvalidFileNameChars()
			name = name.Replace(ch, "_"c)
		Next
		Return Path.Combine(DataRoot, name & ".sqlite")
	End Function

	Public Sub Open(name As String)
		If String.IsNullOrEmpty(name) Then name = "master"
		CloseDb()
		Dim file = FileFor(name)
		' Opening creates the file when no database of that name exists, so any name opens an
		' empty database. SQL Server refuses to open a database that does not exist.
		Conn = New SqliteConnection("Data Source=" & file & ";Pooling=False")
		Conn.Open()
		Db = Conn.Handle
		DbName = name
		FileKey = file.ToLowerInvariant()
		' Short waits here; Run retries for up to 10 s (under the 15 s and 30 s command timeouts the project uses: Mono's SqlClient drops a connection that times out), and stops at once when the client cancels.
		Exec1("PRAGMA busy_timeout = 200")
		Try
			Exec1("PRAGMA journal_mode = WAL")
		Catch ex As SqlError
		End Try
		Exec1("PRAGMA synchronous = NORMAL")
		Exec1("PRAGMA legacy_alter_table = ON")
		Conn.CreateFunction("newid", Function() Guid.NewGuid().ToString("D").ToUpperInvariant(), False)
		Conn.CreateFunction("__ident", Function(t As String) NextIdentity(t), False)
		Conn.CreateFunction("__object_id", Function(n As String) ObjectId(n), False)
	End Sub

	Public Sub CloseDb()
		If Conn IsNot Nothing Then
			Try
				If TranCount > 0 Then Exec1("ROLLBACK")
			Catch
			End Try
			Conn.Dispose()
			Conn = Nothing
		End If
		TranCount = 0
		PendingBegin = False
	End Sub

	''' <summary>A pooled connection is handed out again: roll back, drop #temp tables, back to the login database.</summary>
	Public Sub Reset()
		CloseDb()
		Open(LoginDb)
		LastIdentity = Nothing
		IdentityInsert.Clear()
		FmtOnly = False : NoCount = False
	End Sub

	Public Shared Function Fmt(d As DateTime) As String
		Return d.ToString("yyyy-MM-dd HH:mm:ss.fffffff", CultureInfo.InvariantCulture)
	End Function

	Public Function GlobalVar(name As String) As String Implements ISession.GlobalVar
		Select Case name
			Case "IDENTITY" : Return If(LastIdentity Is Nothing, "NULL", CStr(LastIdentity))
			Case "TRANCOUNT" : Return TranCount.ToString()
			Case "ROWCOUNT" : Return LastRowCount.ToString()
			Case "SPID" : Return Id.ToString()
			' @@ERROR is always 0 here. SQL Server returns the error number of the last statement,
			' or 0 when that statement succeeded.
			Case "ERROR" : Return "0"
			Case "VERSION" : Return Translator.Lit("Microsoft SQL Server stand-in on SQLite " & raw.sqlite3_libversion().utf8_to_string())
			Case "SERVERNAME" : Return "'SQLSTANDIN'"
			Case "LANGUAGE" : Return "'us_english'"
			Case Else : Return "NULL"
		End Select
	End Function

	' ---------------------------------------------------------------- low-level SQLite

	Public Sub Exec1(sql As String)
		Run(sql, False)
	End Sub

	Public Function Scalar(sql As String) As Object
		Dim r = Run(sql, True)
		If r.Rows.Count = 0 Then Return Nothing
		Return r.Rows(0)(0)
	End Function

	''' <summary>Prepares, binds the batch's variables, steps; rows with their columns' declared types.</summary>
	Public Function Run(sql As String, wantRows As Boolean, Optional hints As SqlType() = Nothing, Optional names As String() = Nothing, Optional args As Object() = Nothing) As Result
		If PendingBegin Then
			PendingBegin = False
			Try
				' BEGIN IMMEDIATE takes SQLite's write lock on the whole database file.
				' Transactions of two sessions on one database therefore run one after the other,
				' even when they touch different tables, unlike SQL Server's row and page locks.
				Exec1("BEGIN IMMEDIATE")
			Catch
				PendingBegin = True
				Throw
			End Try
		End If
		If Trace Then Log("  sqlite: " & sql)
		Dim stmt As sqlite3_stmt = Nothing
		Dim rc = raw.sqlite3_prepare_v2(Db, sql, stmt)
		If rc <> raw.SQLITE_OK Then Throw MapError(rc, sql)
		Try
			Dim np = raw.sqlite3_bind_parameter_count(stmt)
			For k = 1 To np
				Dim pn = raw.sqlite3_bind_parameter_name(stmt, k).utf8_to_string()
				Dim v As Object = Nothing
				If pn Is Nothing OrElse pn.StartsWith("?") Then
					v = args(k - 1)
				ElseIf Not Vars.TryGetValue(pn.ToLowerInvariant(), v) Then
					Throw New SqlError(137, "Must declare the scalar variable """ & pn & """.")
				End If
				Bind(stmt, k, v)
			Next
			Dim r As New Result
			Dim nc = raw.sqlite3_column_count(stmt)
			If nc > 0 AndAlso wantRows Then
				r.Cols = New List(Of ColInfo)
				For c = 0 To nc - 1
					Dim ci As New ColInfo With {.Name = raw.sqlite3_column_name(stmt, c).utf8_to_string()}
					If names IsNot Nothing AndAlso c < names.Length AndAlso names(c) IsNot Nothing Then ci.Name = names(c)
					If hints IsNot Nothing AndAlso c < hints.Length AndAlso hints(c) IsNot Nothing Then
						ci.Type = hints(c)
					Else
						Dim decl = raw.sqlite3_column_decltype(stmt, c).utf8_to_string()
						If decl IsNot Nothing Then
							Try
								ci.Type = SqlType.Parse(decl)
							Catch
							End Try
						End If
					End If
					r.Cols.Add(ci)
				Next
				' Under FMTONLY, only statements with a row set stop here. A statement without
				' columns, such as a plain INSERT or UPDATE, still runs below, whereas SQL Server
				' with FMTONLY ON changes no rows.
				If FmtOnly Then
					For Each ci In r.Cols
						If ci.Type Is Nothing Then ci.Type = SqlType.Of_("int")
					Next
					Return r
				End If
			End If
			Dim started = DateTime.UtcNow
			Do
				rc = raw.sqlite3_step(stmt)
				' A lock wait ends after about 10 s with error 1222, as MapError maps it. SQL
				' Server by default waits without limit unless SET LOCK_TIMEOUT is used.
				If rc = raw.SQLITE_BUSY AndAlso r.Rows.Count = 0 AndAlso (DateTime.UtcNow - started).TotalSeconds < 10 AndAlso Not (Cancelled IsNot Nothing AndAlso Cancelled()) Then
					raw.sqlite3_reset(stmt)
					Continue Do
				End If
				If rc = raw.SQLITE_DONE Then Exit Do
				If rc <> raw.SQLITE_ROW Then Throw MapError(rc, sql)
				If r.Cols Is Nothing Then Continue Do
				Dim row(nc - 1) As Object
				For c = 0 To nc - 1
					Select Case raw.sqlite3_column_type(stmt, c)
						Case raw.SQLITE_INTEGER : row(c) = raw.sqlite3_column_int64(stmt, c)
						Case raw.SQLITE_FLOAT : row(c) = raw.sqlite3_column_double(stmt, c)
						Case raw.SQLITE_TEXT : row(c) = raw.sqlite3_column_text(stmt, c).utf8_to_string()
						Case raw.SQLITE_BLOB : row(c) = raw.sqlite3_column_blob(stmt, c).ToArray()
						Case Else : row(c) = Nothing
					End Select
				Next
				r.Rows.Add(row)
			Loop
			If r.Cols IsNot Nothing Then
				For c = 0 To nc - 1
					If r.Cols(c).Type Is Nothing Then r.Cols(c).Type = Values.Infer(r.Rows, c)
				Next
				r.Count = r.Rows.Count
				r.CurCmd = &HC1
			Else
				r.Count = raw.sqlite3_changes(Db)
			End If
			Return r
		Finally
			raw.sqlite3_finalize(stmt)
		End Try
	End Function

	Private Shared Sub Bind(stmt As sqlite3_stmt, k As Integer, v As Object)
		If v Is Nothing OrElse v Is DBNull.Value Then
			raw.sqlite3_bind_null(stmt, k)
			Return
		End If
		Select Case True
			Case TypeOf v Is Boolean : raw.sqlite3_bind_int64(stmt, k, If(CBool(v), 1, 0))
			Case TypeOf v Is Long, TypeOf v Is Integer, TypeOf v Is Short, TypeOf v Is Byte : raw.sqlite3_bind_int64(stmt, k, Convert.ToInt64(v))
			' Decimals are bound as doubles, so values with more than about 15 significant digits
			' come back rounded, where SQL Server's decimal keeps every digit.
			Case TypeOf v Is Decimal, TypeOf v Is Double, TypeOf v Is Single : raw.sqlite3_bind_double(stmt, k, Convert.ToDouble(v))
			Case TypeOf v Is DateTime : raw.sqlite3_bind_text(stmt, k, Fmt(CDate(v)))
			Case TypeOf v Is DateTimeOffset : raw.sqlite3_bind_text(stmt, k, DirectCast(v, DateTimeOffset).ToString("yyyy-MM-dd HH:mm:ss.fffffff zzz", CultureInfo.InvariantCulture))
			Case TypeOf v Is TimeSpan : raw.sqlite3_bind_text(stmt, k, DirectCast(v, TimeSpan).ToString("hh\:mm\:ss\.fffffff", CultureInfo.InvariantCulture))
			Case TypeOf v Is Guid : raw.sqlite3_bind_text(stmt, k, DirectCast(v, Guid).ToString("D").ToUpperInvariant())
			Case TypeOf v Is Byte()
				Dim b = DirectCast(v, Byte())
				If b.Length = 0 Then raw.sqlite3_bind_zeroblob(stmt, k, 0) Else raw.sqlite3_bind_blob(stmt, k, b)
			Case Else : raw.sqlite3_bind_text(stmt, k, Convert.ToString(v, CultureInfo.InvariantCulture))
		End Select
	End Sub

	Private Function MapError(rc As Integer, sql As String) As SqlError
		Dim msg = raw.sqlite3_errmsg(Db).utf8_to_string()
		Dim ext = raw.sqlite3_extended_errcode(Db)
		Log("  sqlite error " & ext & ": " & msg & " in: " & sql)
		Dim after = Function(p As String) If(msg.Contains(p), msg.Substring(msg.IndexOf(p) + p.Length).Trim(), "")
		Dim parts = after("failed:").Split("."c)
		Select Case ext
			Case 1555, 2067
				Return New SqlError(2627, "Violation of " & If(ext = 1555, "PRIMARY KEY", "UNIQUE KEY") & " constraint. Cannot insert duplicate key in object 'dbo." & parts(0).Trim() & "'. (" & msg & ")")
			Case 1299
				Return New SqlError(515, "Cannot insert the value NULL into column '" & parts(parts.Length - 1) & "', table '" & DbName & ".dbo." & parts(0) & "'; column does not allow nulls. INSERT fails.")
			Case 275
				If msg.Contains("__len_") Then Return New SqlError(8152, "String or binary data would be truncated. (column " & after("__len_") & ")")
				Return New SqlError(547, "The statement conflicted with the CHECK constraint. (" & msg & ")")
			Case 787
				Return New SqlError(547, "The statement conflicted with the FOREIGN KEY constraint. (" & msg & ")")
		End Select
		If rc = raw.SQLITE_BUSY OrElse rc = raw.SQLITE_LOCKED Then Return New SqlError(1222, "Lock request time out period exceeded. (" & msg & ")")
		If msg.StartsWith("no such table:") Then Return New SqlError(208, "Invalid object name '" & after("no such table:").Replace("main.", "") & "'.")
		If msg.StartsWith("no such column:") Then Return New SqlError(207, "Invalid column name '" & after("no such column:") & "'.")
		If msg.Contains("already exists") Then Return New SqlError(2714, "There is already an object named '" & msg.Split(" "c)(1) & "' in the database.")
		If msg.Contains("syntax error") Then Return New SqlError(102, "Incorrect syntax (" & msg & ").")
		Return New SqlError(50000, msg)
	End Function

	Public Shared Sub Log(s As String)
		SyncLock DefCache
			Console.WriteLine(DateTime.Now.ToString("HH:mm:ss.fff") & " " & s)
		End SyncLock
	End Sub

	' ---------------------------------------------------------------- catalog

	''' <summary>The table as declared, parsed from the DDL this stand-in wrote; Nothing when there is none.</summary>
	Public Function GetTable(name As String, Optional fresh As Boolean = False) As TableDef
		Dim master = If(name.StartsWith("#"), "sqlite_temp_master", "sqlite_master")
		' Names match with NOCASE, which folds only ASCII letters. SQL Server's default collation
		' also treats accented capitals and small letters alike.
		Dim sql = TryCast(Scalar("SELECT sql FROM " & master & " WHERE type = 'table' AND name = " & Translator.Lit(name) & " COLLATE NOCASE"), String)
		If sql Is Nothing Then Return Nothing
		If Not fresh Then
			SyncLock DefCache
				Dim td As TableDef = Nothing
				If DefCache.TryGetValue(sql, td) Then Return td
			End SyncLock
		End If
		Dim toks = Lexer.Lex(sql)
		Dim i = 0
		While Not toks(i).Is_("TABLE") : i += 1 : End While
		Dim def = New Translator(Me).ParseCreateTable(toks, i + 1)
		If Not fresh Then
			SyncLock DefCache
				DefCache(sql) = def
			End SyncLock
		End If
		Return def
	End Function

	Public Function TableNames() As List(Of String)
		Dim r = Run("SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite\_%' ESCAPE '\' AND name NOT LIKE '\_\_%' ESCAPE '\' ORDER BY name", True)
		Return r.Rows.Select(Function(x) CStr(x(0))).ToList()
	End Function

	Private Function ObjectId(n As String) As Object
		If n Is Nothing Then Return DBNull.Value
		Dim v = Scalar(Translator.ObjectIdQuery(Translator.NameFromText(n)))
		Return If(v, DBNull.Value)
	End Function

	Private Function IdentKey(table As String) As String
		Return If(table.StartsWith("#"), "session" & Id, FileKey) & "|" & table.ToLowerInvariant()
	End Function

	''' <summary>Next identity value of a table: past the largest stored value and past every value handed out before (like SQL Server, values are not reused).</summary>
	Private Function NextIdentity(table As String) As Long
		Dim td = GetTable(table)
		Dim ic = td.IdentityColumn
		Dim mx = Scalar("SELECT MAX(" & TableDef.Q(ic.Name) & ") FROM " & TableDef.Q(td.Name))
		Dim key = IdentKey(table)
		Dim v As Long
		SyncLock IdentLock
			Dim cur As Long
			' Values handed out are kept only in memory. After the process restarts, values given
			' to rolled-back inserts above the stored maximum can be handed out again, whereas SQL
			' Server persists the current identity value.
			If Not Idents.TryGetValue(key, cur) Then cur = ic.Type.Seed - ic.Type.Incr
			If mx IsNot Nothing Then cur = If(ic.Type.Incr > 0, Math.Max(cur, Convert.ToInt64(mx)), Math.Min(cur, Convert.ToInt64(mx)))
			v = cur + ic.Type.Incr
			Idents(key) = v
		End SyncLock
		LastIdentity = v
		Return v
	End Function

	Private Sub ForgetIdentity(table As String)
		SyncLock IdentLock
			Idents.Remove(IdentKey(table))
		End SyncLock
	End Sub

	' ---------------------------------------------------------------- transactions

	Private Function EnvTran(type As Byte, newId As Long, oldId As Long) As Byte()
		Dim w As New TdsWriter
		w.B(type)
		If newId <> 0 Then w.B(8) : w.I64(newId) Else w.B(0)
		If oldId <> 0 Then w.B(8) : w.I64(oldId) Else w.B(0)
		Return w.ToArray()
	End Function

	Public Function BeginTran() As Byte()
		TranCount += 1
		If TranCount > 1 Then Return Nothing
		PendingBegin = True
		TranId = Threading.Interlocked.Increment(NextTranId)
		Return EnvTran(8, TranId, 0)
	End Function

	Public Function CommitTran() As Byte()
		If TranCount = 0 Then Throw New SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
		TranCount -= 1
		If TranCount > 0 Then Return Nothing
		Try
			If Not PendingBegin AndAlso Not AutoCommit() Then Exec1("COMMIT")
		Finally
			TranCount = 0
			PendingBegin = False
		End Try
		Return EnvTran(9, 0, TranId)
	End Function

	Public Function RollbackTran() As Byte()
		If TranCount = 0 Then Throw New SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
		TranCount = 0
		If Not PendingBegin AndAlso Not AutoCommit() Then Exec1("ROLLBACK")
		PendingBegin = False
		Return EnvTran(10, 0, TranId)
	End Function

	Private Function AutoCommit() As Boolean
		Return raw.sqlite3_get_autocommit(Db) <> 0
	End Function

	' ---------------------------------------------------------------- batches

	Public Function ExecuteBatch(sql As String) As List(Of Result)
		Results = New List(Of Result)
		' FMTONLY is switched off at the start of each batch. In SQL Server, SET FMTONLY ON stays
		' in force on the connection until it is turned off.
		FmtOnly = False
		If Trace Then Log("[" & Id & "] batch: " & sql)
		For Each s In Parser.ParseBatch(sql)
			Exec(s)
		Next
		Return Results
	End Function

	Private Sub Add(r As Result)
		' Under NOCOUNT the count is dropped before @@ROWCOUNT is taken from it, so @@ROWCOUNT
		' keeps its old value. SQL Server updates @@ROWCOUNT whatever NOCOUNT says.
		If r.Cols Is Nothing AndAlso NoCount Then r.Count = -1
		If r.Count >= 0 Then LastRowCount = r.Count
		Results.Add(r)
	End Sub

	Private Sub AddEnv(env As Byte())
		Dim r As New Result
		If env IsNot Nothing Then r.Env.Add(env)
		Results.Add(r)
	End Sub

	Public Sub Exec(s As Stmt)
		Select Case s.Kind
			Case "BLOCK"
				For Each c In s.Body
					Exec(c)
				Next
			Case "IF"
				If EvalCond(s.Cond) Then
					Exec(s.ThenS)
				ElseIf s.ElseS IsNot Nothing Then
					Exec(s.ElseS)
				End If
			Case "SELECT", "WITH" : RunSelect(s.Toks)
			Case "INSERT" : RunInsert(s.Toks)
			Case "UPDATE", "DELETE" : RunUpdateDelete(s.Toks)
			Case "MERGE" : RunMerge(s.Toks)
			Case "CREATE" : RunCreate(s.Toks)
			Case "ALTER" : RunAlter(s.Toks)
			Case "DROP" : RunDrop(s.Toks)
			Case "BEGIN"
				If s.Toks.Count > 1 AndAlso s.Toks(1).Is_("TRY", "CATCH") Then Throw New SqlError(40000, "BEGIN TRY/CATCH is not supported by the SQL Server stand-in.")
				AddEnv(BeginTran())
			Case "COMMIT" : AddEnv(CommitTran())
			Case "ROLLBACK" : AddEnv(RollbackTran())
			' SAVE TRAN, PRINT and RETURN do nothing here: no savepoint is made, no message is
			' sent, and statements after RETURN still run, all unlike SQL Server. A later ROLLBACK
			' to a savepoint name then undoes the whole transaction.
			Case "SAVE", "PRINT", "GO", "RETURN" : AddEnv(Nothing)
			Case "SET" : RunSet(s.Toks)
			Case "EXEC", "EXECUTE" : RunExec(s.Toks)
			Case Else
				Throw New SqlError(102, "Incorrect syntax near '" & If(s.Toks.Count > 0, s.Toks(0).ToString(), "") & "' (not supported by the SQL Server stand-in).")
		End Select
	End Sub

	Private Function NewTr() As Translator
		Return New Translator(Me)
	End Function

	Private Function RunTr(tr As Translator, sql As String, wantRows As Boolean, Optional hints As SqlType() = Nothing, Optional names As String() = Nothing) As Result
		If tr.UsesCatalog.Count > 0 Then RefreshCatalog(tr.UsesCatalog)
		Return Run(sql, wantRows, hints, names)
	End Function

	Private Function EvalCond(cond As List(Of Tok)) As Boolean
		Dim tr = NewTr()
		Dim sql = "SELECT CASE WHEN " & tr.Tr(cond) & " THEN 1 ELSE 0 END"
		Dim r = RunTr(tr, sql, True)
		Return Convert.ToInt64(r.Rows(0)(0)) = 1
	End Function

	' SELECT ------------------------------------------------------------------

	Private Sub RunSelect(toks As List(Of Tok))
		' SELECT @v = expr assigns variables
		If toks.Count > 2 AndAlso toks(1).Kind = TK.Var AndAlso toks(2).IsOp("=") AndAlso Not toks(1).Text.StartsWith("@@") Then
			Dim f = FindFrom(toks)
			Dim items = Translator.SplitArgs(toks, 1, f)
			Dim tr0 = NewTr()
			Dim sel = String.Join(", ", items.Select(Function(x) tr0.Tr(toks, x.Item1 + 2, x.Item2)))
			Dim r0 = RunTr(tr0, "SELECT " & sel & " " & tr0.Tr(toks, f, toks.Count), True)
			If r0.Rows.Count > 0 Then
				Dim last = r0.Rows(r0.Rows.Count - 1)
				For k = 0 To items.Count - 1
					Vars(toks(items(k).Item1).Text.ToLowerInvariant()) = last(k)
				Next
			End If
			AddEnv(Nothing)
			Return
		End If
		Dim tr = NewTr()
		Dim sql = tr.Tr(toks)
		Dim hints As SqlType() = Nothing, names As String() = Nothing
		If toks(0).Is_("SELECT") Then AnalyzeSelectList(toks, tr, hints, names)
		Dim r = RunTr(tr, sql, True, hints, names)
		Add(r)
	End Sub

	Private Shared Function FindFrom(toks As List(Of Tok)) As Integer
		Return Translator.FindTop(toks, 1, toks.Count, "FROM", "WHERE", "GROUP", "ORDER", "UNION", "HAVING", "INTO", "EXCEPT", "INTERSECT", "OPTION")
	End Function

	''' <summary>Types SQLite cannot tell (SCOPE_IDENTITY, aggregates of a column) and the empty names SQL Server gives unnamed expressions.</summary>
	Private Sub AnalyzeSelectList(toks As List(Of Tok), tr As Translator, ByRef hints As SqlType(), ByRef names As String())
		Dim a = 1
		If a < toks.Count AndAlso toks(a).Is_("DISTINCT", "ALL") Then a += 1
		Dim f = FindFrom(toks)
		If f <= a Then Return
		Dim items = Translator.SplitArgs(toks, a, f)
		hints = New SqlType(items.Count - 1) {}
		names = New String(items.Count - 1) {}
		For k = 0 To items.Count - 1
			Dim s = items(k).Item1, e = items(k).Item2
			If toks.Skip(s).Take(e - s).Any(Function(t) t.IsOp("*")) AndAlso e - s <= 3 Then Exit For
			Dim hasAlias = False
			If e - s >= 2 AndAlso toks(e - 1).IsName AndAlso Not toks(e - 1).Is_("END", "NULL") AndAlso (toks(e - 2).Is_("AS") OrElse toks(e - 2).IsOp(")") OrElse toks(e - 2).Is_("END") OrElse toks(e - 2).Kind = TK.Num OrElse toks(e - 2).Kind = TK.Str OrElse toks(e - 2).Kind = TK.Var OrElse (toks(e - 2).IsName AndAlso Not toks(e - 2).IsOp("."))) Then
				hasAlias = True
				e -= If(toks(e - 2).Is_("AS"), 2, 1)
			End If
			If e - s >= 3 AndAlso toks(s).IsName AndAlso toks(s + 1).IsOp("=") AndAlso Not hasAlias Then
				' [alias] = expr
				names(k) = toks(s).Text : s += 2 : hasAlias = True
			End If
			Dim isColumn = (e - s = 1 AndAlso toks(s).IsName) OrElse (e - s = 3 AndAlso toks(s).IsName AndAlso toks(s + 1).IsOp(".") AndAlso toks(s + 2).IsName)
			If Not hasAlias AndAlso Not isColumn Then names(k) = ""
			Dim t0 = toks(s)
			If e - s = 1 AndAlso t0.Kind = TK.Var Then
				Dim u = t0.Text.ToUpperInvariant()
				If u = "@@IDENTITY" Then
					hints(k) = SqlType.Of_("numeric", 0, 38, 0)
				ElseIf Not u.StartsWith("@@") AndAlso VarTypes.ContainsKey(t0.Text.ToLowerInvariant()) Then
					hints(k) = VarTypes(t0.Text.ToLowerInvariant())
				End If
			ElseIf e - s >= 3 AndAlso toks(s + 1).IsOp("(") AndAlso Translator.Match(toks, s + 1) = e - 1 Then
				Select Case t0.U
					Case "SCOPE_IDENTITY" : hints(k) = SqlType.Of_("numeric", 0, 38, 0)
					Case "COUNT" : hints(k) = SqlType.Of_("int")
					Case "COUNT_BIG" : hints(k) = SqlType.Of_("bigint")
					Case "MIN", "MAX", "SUM", "AVG"
						Try
							Dim probe = "SELECT " & tr.Tr(toks, s + 2, e - 1) & " " & New Translator(Me).Tr(toks, f, toks.Count)
							Dim st As sqlite3_stmt = Nothing
							If raw.sqlite3_prepare_v2(Db, probe, st) = raw.SQLITE_OK Then
								Dim decl = raw.sqlite3_column_decltype(st, 0).utf8_to_string()
								raw.sqlite3_finalize(st)
								If decl IsNot Nothing Then
									Dim ty = SqlType.Parse(decl)
									ty.Identity = False
									If t0.U = "SUM" OrElse t0.U = "AVG" Then
										Select Case ty.Name
											Case "decimal", "numeric" : ty = SqlType.Of_("decimal", 0, 38, If(t0.U = "AVG", Math.Max(ty.Scale, 6), ty.Scale))
											Case "tinyint", "smallint", "bit" : ty = SqlType.Of_("int")
											Case "real" : ty = SqlType.Of_("float")
											Case "smallmoney" : ty = SqlType.Of_("money")
										End Select
									End If
									hints(k) = ty
								End If
							End If
						Catch ex As Exception
						End Try
				End Select
			End If
		Next
	End Sub

	' INSERT ------------------------------------------------------------------

	Private Sub RunInsert(toks As List(Of Tok))
		Dim i = 1
		If toks(i).Is_("INTO") Then i += 1
		Dim name = Translator.ReadName(toks, i)
		Dim td = GetTable(name)
		If td Is Nothing Then Throw New SqlError(208, "Invalid object name '" & name & "'.")
		Dim cols As New List(Of String)
		If i < toks.Count AndAlso toks(i).IsOp("(") Then
			Dim e = Translator.Match(toks, i)
			For Each r In Translator.SplitArgs(toks, i + 1, e)
				cols.Add(toks(r.Item2 - 1).Text)
			Next
			i = e + 1
		End If
		Dim ic = td.IdentityColumn
		If ic IsNot Nothing AndAlso cols.Any(Function(c) c.Equals(ic.Name, StringComparison.OrdinalIgnoreCase)) AndAlso Not IdentityInsert.Contains(td.Name) Then
			Throw New SqlError(544, "Cannot insert explicit value for identity column in table '" & td.Name & "' when IDENTITY_INSERT is set to OFF.")
		End If
		If cols.Count = 0 AndAlso Not toks(i).Is_("DEFAULT") Then
			cols = td.Columns.Where(Function(c) Not c.Type.Identity).Select(Function(c) c.Name).ToList()
		End If
		' OUTPUT INSERTED.x, … → RETURNING x, …
		Dim ret As New List(Of String), hints As New List(Of SqlType), names As New List(Of String)
		If i < toks.Count AndAlso toks(i).Is_("OUTPUT") Then
			Dim st = i + 1
			i = Translator.FindTop(toks, st, toks.Count, "VALUES", "SELECT", "DEFAULT")
			For Each r In Translator.SplitArgs(toks, st, i)
				Dim e = r.Item2
				Dim alias_ As String = Nothing
				If e - r.Item1 >= 2 AndAlso toks(e - 2).Is_("AS") Then alias_ = toks(e - 1).Text : e -= 2
				Dim cn = toks(e - 1).Text
				If toks(e - 1).IsOp("*") Then
					For Each c In td.Columns
						ret.Add(TableDef.Q(c.Name)) : hints.Add(NoIdent(c.Type)) : names.Add(c.Name)
					Next
				Else
					Dim cd = td.Col(cn)
					ret.Add(TableDef.Q(cn)) : hints.Add(If(cd Is Nothing, Nothing, NoIdent(cd.Type))) : names.Add(If(alias_, cn))
				End If
			Next
		End If
		Dim tr = NewTr()
		Dim sql = "INSERT INTO " & TableDef.Q(td.Name) & If(cols.Count > 0, " (" & String.Join(", ", cols.Select(AddressOf TableDef.Q)) & ") ", " ") & tr.Tr(toks, i, toks.Count)
		If ret.Count > 0 Then sql &= " RETURNING " & String.Join(", ", ret)
		Dim res = RunTr(tr, sql, ret.Count > 0, hints.ToArray(), names.ToArray())
		res.CurCmd = &HC3
		Add(res)
	End Sub

	Private Shared Function NoIdent(t As SqlType) As SqlType
		If Not t.Identity Then Return t
		Return SqlType.Parse(t.ToTSql())
	End Function

	' UPDATE / DELETE ------------------------------------------------------------

	Private Sub RunUpdateDelete(toks As List(Of Tok))
		Dim tr = NewTr()
		Dim sql As String
		If toks(0).Is_("DELETE") Then
			Dim i = 1
			If toks(i).Is_("FROM") Then i += 1
			Dim nm = Translator.ReadName(toks, i)
			If i < toks.Count AndAlso toks(i).Is_("FROM") Then Throw New SqlError(40000, "DELETE … FROM … JOIN is not supported by the SQL Server stand-in.")
			sql = "DELETE FROM " & TableDef.Q(nm) & " " & tr.Tr(toks, i, toks.Count)
		Else
			' UPDATE t SET a.x = …: SQLite wants the columns unqualified
			Dim cleaned As New List(Of Tok)(toks)
			Dim inSet = False, d = 0
			Dim k = 0
			While k < cleaned.Count
				Dim t = cleaned(k)
				If t.IsOp("(") Then d += 1
				If t.IsOp(")") Then d -= 1
				If d = 0 AndAlso t.Is_("SET") Then inSet = True
				If d = 0 AndAlso t.Is_("FROM", "WHERE", "OUTPUT") Then inSet = False
				If inSet AndAlso d = 0 AndAlso (cleaned(k - 1).Is_("SET") OrElse cleaned(k - 1).IsOp(",")) AndAlso k + 3 < cleaned.Count AndAlso t.IsName AndAlso cleaned(k + 1).IsOp(".") AndAlso cleaned(k + 3).IsOp("=") Then
					cleaned.RemoveRange(k, 2)
				End If
				k += 1
			End While
			sql = tr.Tr(cleaned)
		End If
		Dim r = RunTr(tr, sql, False)
		r.CurCmd = If(toks(0).Is_("DELETE"), &HC4, &HC5)
		Add(r)
	End Sub

	' MERGE (as an upsert) ---------------------------------------------------------

	Private Sub RunMerge(toks As List(Of Tok))
		Dim i = 1
		If toks(i).Is_("INTO") Then i += 1
		Dim target = Translator.ReadName(toks, i)
		Dim ta = ReadAlias(toks, i, target)
		If Not toks(i).Is_("USING") Then Throw New SqlError(102, "Incorrect syntax near MERGE.")
		i += 1
		Dim tr = NewTr()
		Dim src As String
		If toks(i).IsOp("(") Then
			Dim e = Translator.Match(toks, i)
			src = "(" & tr.Tr(toks, i + 1, e) & ")"
			i = e + 1
		Else
			src = TableDef.Q(Translator.ReadName(toks, i))
		End If
		Dim sa = ReadAlias(toks, i, src.Trim(""""c))
		If Not toks(i).Is_("ON") Then Throw New SqlError(102, "Incorrect syntax near USING.")
		i += 1
		Dim cs = i
		While i < toks.Count AndAlso Not toks(i).Is_("WHEN") : i += 1 : End While
		Dim cond = tr.Tr(toks, cs, i)
		Dim srcFrom = src & " AS " & TableDef.Q(sa)
		Dim tgt = TableDef.Q(target) & " AS " & TableDef.Q(ta)
		Dim total As Long = 0
		Dim td = GetTable(target)
		If td Is Nothing Then Throw New SqlError(208, "Invalid object name '" & target & "'.")
		While i < toks.Count AndAlso toks(i).Is_("WHEN")
			Dim ws = i + 1
			Dim we = ws
			While we < toks.Count AndAlso Not toks(we).Is_("WHEN") : we += 1 : End While
			Dim matched = Not toks(ws).Is_("NOT")
			Dim bySource = toks.Skip(ws).Take(4).Any(Function(t) t.Is_("SOURCE"))
			Dim thenAt = ws
			While Not toks(thenAt).Is_("THEN") : thenAt += 1 : End While
			Dim extra = ""
			Dim andAt = ws
			While andAt < thenAt AndAlso Not toks(andAt).Is_("AND") : andAt += 1 : End While
			If andAt < thenAt Then extra = " AND (" & tr.Tr(toks, andAt + 1, thenAt) & ")"
			Dim act = toks(thenAt + 1)
			Dim sql As String
			If matched AndAlso act.Is_("UPDATE") Then
				Dim sets As New List(Of String)
				For Each r In Translator.SplitArgs(toks, thenAt + 3, we)
					Dim eq = r.Item1
					While Not toks(eq).IsOp("=") : eq += 1 : End While
					sets.Add(TableDef.Q(toks(eq - 1).Text) & " = " & tr.Tr(toks, eq + 1, r.Item2))
				Next
				sql = "UPDATE " & tgt & " SET " & String.Join(", ", sets) & " FROM " & srcFrom & " WHERE " & cond & extra
			ElseIf matched AndAlso act.Is_("DELETE") Then
				sql = "DELETE FROM " & tgt & " WHERE EXISTS (SELECT 1 FROM " & srcFrom & " WHERE " & cond & extra & ")"
			ElseIf Not matched AndAlso Not bySource AndAlso act.Is_("INSERT") Then
				Dim j = thenAt + 2
				Dim cols = ""
				If toks(j).IsOp("(") Then
					Dim e = Translator.Match(toks, j)
					cols = "(" & String.Join(", ", Translator.SplitArgs(toks, j + 1, e).Select(Function(r) TableDef.Q(toks(r.Item2 - 1).Text))) & ")"
					j = e + 1
				End If
				j += 1 ' VALUES
				Dim ve = Translator.Match(toks, j)
				sql = "INSERT INTO " & TableDef.Q(target) & " " & cols & " SELECT " & tr.Tr(toks, j + 1, ve) & " FROM " & srcFrom &
					  " WHERE NOT EXISTS (SELECT 1 FROM " & tgt & " WHERE " & cond & ")" & extra
			ElseIf bySource AndAlso act.Is_("DELETE") Then
				sql = "DELETE FROM " & tgt & " WHERE NOT EXISTS (SELECT 1 FROM " & srcFrom & " WHERE " & cond & ")" & extra
			Else
				Throw New SqlError(40000, "This MERGE clause is not supported by the SQL Server stand-in.")
			End If
			' Each WHEN clause runs as its own statement, in order, on the rows the earlier
			' clauses left, so a row updated by one clause can still be deleted by a later one.
			' SQL Server applies at most one clause to each target row and raises an error when a
			' target row matches more than one source row.
			total += RunTr(tr, sql, False).Count
			i = we
		End While
		Add(New Result With {.Count = total, .CurCmd = &HC3})
	End Sub

	Private Shared Function ReadAlias(toks As List(Of Tok), ByRef i As Integer, dflt As String) As String
		If i < toks.Count AndAlso toks(i).Is_("AS") Then i += 1
		If i < toks.Count AndAlso toks(i).IsName AndAlso Not toks(i).Is_("USING", "ON", "WITH") Then
			Dim a = toks(i).Text
			i += 1
			Return a
		End If
		Return dflt
	End Function

	' DDL ------------------------------------------------------------------------

	Private Sub RunCreate(toks As List(Of Tok))
		Dim i = 1
		Dim what = toks(i).U
		i += 1
		Select Case what
			Case "TABLE"
				Dim td = NewTr().ParseCreateTable(toks, i)
				If GetTable(td.Name) IsNot Nothing Then Throw New SqlError(2714, "There is already an object named '" & td.Name & "' in the database.")
				ForgetIdentity(td.Name)
				Exec1(td.ToSqlite())
			Case Else
				Throw New SqlError(40000, "CREATE " & what & " is not supported by the SQL Server stand-in.")
		End Select
		AddEnv(Nothing)
	End Sub

	Private Sub RunAlter(toks As List(Of Tok))
		If Not toks(1).Is_("TABLE") Then Throw New SqlError(40000, "ALTER " & toks(1).Text & " is not supported by the SQL Server stand-in.")
		Dim i = 2
		Dim nm = Translator.ReadName(toks, i)
		Dim td = GetTable(nm, True)
		If td Is Nothing Then Throw New SqlError(4902, "Cannot find the object """ & nm & """ because it does not exist or you do not have permissions.")
		Dim old = GetTable(nm, True)
		' WITH NOCHECK is skipped, yet Rebuild copies the existing rows into a table that carries
		' the new constraints, so a new CHECK or UNIQUE constraint is still tested against them.
		' SQL Server leaves the existing rows unchecked.
		While i < toks.Count AndAlso toks(i).Is_("WITH") : i += 2 : End While ' WITH CHECK / NOCHECK
		Dim verb = toks(i).U
		i += 1
		Select Case verb
			Case "ADD"
				For Each r In Translator.SplitArgs(toks, i, toks.Count)
					Dim s = r.Item1
					Dim cname As String = Nothing
					If toks(s).Is_("CONSTRAINT") Then cname = toks(s + 1).Text : s += 2
					If toks(s).Is_("DEFAULT") Then
						' ADD [CONSTRAINT n] DEFAULT (x) FOR col
						Dim f = s
						While Not toks(f).Is_("FOR") : f += 1 : End While
						Dim c = td.Col(toks(f + 1).Text)
						c.DefaultSql = Translator.StripParens(NewTr().Tr(toks, s + 1, f)) : c.DefaultName = cname
					ElseIf toks(s).Is_("PRIMARY", "UNIQUE", "FOREIGN", "CHECK") AndAlso toks(s).Kind = TK.Word Then
						Dim k = NewTr().ParseConstraint(toks, s, r.Item2, cname)
						If k.Kind = "PRIMARY KEY" AndAlso td.Constraints.Any(Function(x) x.Kind = "PRIMARY KEY") Then Throw New SqlError(1779, "Table '" & nm & "' already has a primary key defined on it.")
						td.Constraints.Add(k)
					Else
						If toks(s).Is_("COLUMN") Then s += 1
						Dim fake As New List(Of Tok) From {New Tok(TK.Quoted, nm), New Tok(TK.Op, "(")}
						fake.AddRange(toks.Skip(r.Item1).Take(r.Item2 - r.Item1))
						fake.Add(New Tok(TK.Op, ")"))
						Dim part = NewTr().ParseCreateTable(fake, 0)
						For Each c In part.Columns
							If td.Col(c.Name) IsNot Nothing Then Throw New SqlError(2705, "Column names in each table must be unique. Column name '" & c.Name & "' in table '" & nm & "' is specified more than once.")
							td.Columns.Add(c)
						Next
						td.Constraints.AddRange(part.Constraints)
					End If
				Next
			' Enabling or disabling constraints has no effect here, so constraints stay enforced.
			' SQL Server's NOCHECK CONSTRAINT stops checking them.
			Case "CHECK", "NOCHECK", "ENABLE", "DISABLE", "SET"
				AddEnv(Nothing)
				Return
			Case Else
				Throw New SqlError(40000, "ALTER TABLE … " & verb & " is not supported by the SQL Server stand-in.")
		End Select
		Rebuild(old, td)
		AddEnv(Nothing)
	End Sub

	''' <summary>SQLite cannot alter most of a table, so the table is made anew and its rows copied (SQLite's documented way).</summary>
	Private Sub Rebuild(old As TableDef, td As TableDef)
		Dim tmp = "__new_" & td.Name
		Exec1("SAVEPOINT rebuild")
		Try
			Exec1(td.ToSqlite(tmp))
			Dim common = td.Columns.Where(Function(c) old.Col(c.Name) IsNot Nothing).Select(Function(c) TableDef.Q(c.Name)).ToList()
			Dim colList = String.Join(", ", common)
			Exec1("INSERT INTO " & TableDef.Q(tmp) & " (" & colList & ") SELECT " & colList & " FROM " & TableDef.Q(old.Name))
			Exec1("DROP TABLE " & TableDef.Q(old.Name))
			Exec1("ALTER TABLE " & TableDef.Q(tmp) & " RENAME TO " & TableDef.Q(td.Name))
			Exec1("RELEASE rebuild")
		Catch
			Exec1("ROLLBACK TO rebuild")
			Exec1("RELEASE rebuild")
			Throw
		End Try
	End Sub

	Private Sub RunDrop(toks As List(Of Tok))
		Dim what = toks(1).U
		Dim i = 2
		Dim ifExists = False
		If i < toks.Count AndAlso toks(i).Is_("IF") Then ifExists = True : i += 2
		For Each r In Translator.SplitArgs(toks, i, toks.Count)
			Dim j = r.Item1
			Select Case what
				Case "TABLE"
					Dim nm = Translator.ReadName(toks, j)
					Dim master = If(nm.StartsWith("#"), "sqlite_temp_master", "sqlite_master")
					Dim real = Scalar("SELECT name FROM " & master & " WHERE type = 'table' AND name = " & Translator.Lit(nm) & " COLLATE NOCASE")
					If real Is Nothing Then
						If ifExists Then Continue For
						Throw New SqlError(3701, "Cannot drop the table '" & nm & "', because it does not exist or you do not have permission.")
					End If
					Exec1("DROP TABLE " & TableDef.Q(CStr(real)))
					ForgetIdentity(nm)
				Case Else
					Throw New SqlError(40000, "DROP " & what & " is not supported by the SQL Server stand-in.")
			End Select
		Next
		AddEnv(Nothing)
	End Sub

	' SET / EXEC -----------------------------------------------------------

	Private Sub RunSet(toks As List(Of Tok))
		Dim opt = toks(1).U
		Dim onOff = toks(toks.Count - 1).U
		' Other options, such as XACT_ABORT or LOCK_TIMEOUT, are accepted and have no effect.
		Select Case opt
			Case "FMTONLY" : FmtOnly = onOff = "ON"
			Case "NOCOUNT" : NoCount = onOff = "ON"
			Case "IDENTITY_INSERT"
				Dim j = 2
				Dim nm = Translator.ReadName(toks, j)
				' Any number of tables may have IDENTITY_INSERT ON at once here. SQL Server allows
				' one table per session and raises an error for a second.
				If onOff = "ON" Then IdentityInsert.Add(nm) Else IdentityInsert.Remove(nm)
		End Select
		AddEnv(Nothing)
	End Sub

	Private Sub RunExec(toks As List(Of Tok))
		Dim i = 1
		If toks(i).Kind = TK.Var AndAlso toks(i + 1).IsOp("=") Then i += 2 ' EXEC @rc = proc
		While i < toks.Count AndAlso toks(i).IsOp(".") : i += 1 : End While
		Dim proc = Translator.ReadName(toks, i).ToLowerInvariant()
		Select Case proc
			Case "sp_tablecollations_100", "sp_tablecollations_90", "sp_tablecollations"
				Dim nm = Translator.NameFromText(toks(i).Text)
				Dim td = GetTable(nm)
				If td Is Nothing Then Throw New SqlError(208, "Invalid object name '" & nm & "'.")
				Dim r As New Result With {.CurCmd = &HC1}
				r.Cols = New List(Of ColInfo) From {
					New ColInfo With {.Name = "colid", .Type = SqlType.Of_("int")},
					New ColInfo With {.Name = "name", .Type = SqlType.Of_("nvarchar", 128)},
					New ColInfo With {.Name = "tds_collation", .Type = SqlType.Of_("binary", 5)},
					New ColInfo With {.Name = "collation", .Type = SqlType.Of_("nvarchar", 128)}}
				For k = 0 To td.Columns.Count - 1
					Dim c = td.Columns(k)
					Dim ch = c.Type.IsChar
					' Every character column reports SQL_Latin1_General_CP1_CI_AS, even one
					' declared case sensitive. SQL Server reports each column's own collation.
					r.Rows.Add(New Object() {CLng(k + 1), c.Name, If(ch, CType(Tds.Collation.Clone(), Object), Nothing), If(ch, "SQL_Latin1_General_CP1_CI_AS", Nothing)})
				Next
				r.Count = r.Rows.Count
				Add(r)
			' Any other procedure fails with 2812, including system procedures that SQL Server
			' always has, such as sp_executesql.
			Case Else
				Throw New SqlError(2812, "Could not find stored procedure '" & proc & "'.")
		End Select
	End Sub

	' Bulk load ------------------------------------------------------------------------

	''' <summary>Rows of a bulk load (SqlBulkCopy) into the table named by the preceding INSERT BULK.</summary>
	Public Function BulkInsert(cols As List(Of String), rows As List(Of Object())) As Long
		If BulkTarget Is Nothing Then Throw New SqlError(4818, "Bulk load data was not expected (no INSERT BULK before it).")
		Dim td = GetTable(BulkTarget)
		BulkTarget = Nothing
		If td Is Nothing Then Throw New SqlError(208, "Invalid object name.")
		Dim sql = "INSERT INTO " & TableDef.Q(td.Name) & " (" & String.Join(", ", cols.Select(AddressOf TableDef.Q)) & ") VALUES (" & String.Join(", ", cols.Select(Function(c) "?")) & ")"
		Exec1("SAVEPOINT bulk")
		Try
			For Each row In rows
				Run(sql, False, Nothing, Nothing, row)
			Next
			Exec1("RELEASE bulk")
		Catch
			Exec1("ROLLBACK TO bulk")
			Exec1("RELEASE bulk")
			Throw
		End Try
		Return rows.Count
	End Function

	' Catalog views ----------------------------------------------------------------------

	Private Shared ReadOnly ViewDdl As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
		{"INFORMATION_SCHEMA.TABLES", "TABLE_CATALOG NVARCHAR(128) COLLATE NOCASE, TABLE_SCHEMA NVARCHAR(128) COLLATE NOCASE, TABLE_NAME NVARCHAR(128) COLLATE NOCASE, TABLE_TYPE VARCHAR(10) COLLATE NOCASE"},
		{"INFORMATION_SCHEMA.COLUMNS", "TABLE_CATALOG NVARCHAR(128) COLLATE NOCASE, TABLE_SCHEMA NVARCHAR(128) COLLATE NOCASE, TABLE_NAME NVARCHAR(128) COLLATE NOCASE, COLUMN_NAME NVARCHAR(128) COLLATE NOCASE, ORDINAL_POSITION INT, COLUMN_DEFAULT NVARCHAR(4000), IS_NULLABLE VARCHAR(3), DATA_TYPE NVARCHAR(128) COLLATE NOCASE, CHARACTER_MAXIMUM_LENGTH INT, CHARACTER_OCTET_LENGTH INT, NUMERIC_PRECISION TINYINT, NUMERIC_PRECISION_RADIX SMALLINT, NUMERIC_SCALE INT, DATETIME_PRECISION SMALLINT, CHARACTER_SET_NAME NVARCHAR(128), COLLATION_NAME NVARCHAR(128)"}}

	''' <summary>Fills the temp tables that stand in for the INFORMATION_SCHEMA views, from the declared tables.</summary>
	Private Sub RefreshCatalog(views As IEnumerable(Of String))
		Dim tables = TableNames()
		For Each v In views
			Dim q = TableDef.Q(v)
			Exec1("CREATE TEMP TABLE IF NOT EXISTS " & q & " (" & ViewDdl(v) & ")")
			Exec1("DELETE FROM " & q)
			Dim rows As New List(Of Object())
			For Each name In tables
				If v.ToUpperInvariant() = "INFORMATION_SCHEMA.TABLES" Then rows.Add({DbName, "dbo", name, "BASE TABLE"}) : Continue For
				Dim td = GetTable(name)
				If td Is Nothing Then Continue For
				Dim pos = 0
				For Each c In td.Columns
					pos += 1
					Dim ty = c.Type
					Dim prec = Values.NumPrecision(ty)
					rows.Add({DbName, "dbo", name, c.Name, CLng(pos), If(c.DefaultSql Is Nothing, Nothing, "(" & If(IsNumeric(c.DefaultSql), "(" & c.DefaultSql & ")", c.DefaultSql) & ")"),
							  If(c.Nullable, "YES", "NO"), ty.Name, If(ty.IsChar OrElse ty.IsBinary, CType(CLng(ty.Length), Object), Nothing),
							  If(ty.IsChar OrElse ty.IsBinary, CType(If(ty.Length = -1, -1L, CLng(ty.Length) * If(ty.IsUnicode, 2, 1)), Object), Nothing),
							  If(prec > 0, CType(CLng(prec), Object), Nothing), If(prec > 0, CType(If(ty.Name = "float" OrElse ty.Name = "real", 2L, 10L), Object), Nothing),
							  If(prec > 0 AndAlso ty.Name <> "float" AndAlso ty.Name <> "real", CType(CLng(If(ty.Name.Contains("money"), 4, ty.Scale)), Object), Nothing),
							  If(ty.IsDate, CType(CLng(If(ty.Name = "datetime", 3, If(ty.Name = "date" OrElse ty.Name = "smalldatetime", 0, ty.Scale))), Object), Nothing),
							  If(ty.IsChar, If(ty.IsUnicode, "UNICODE", "iso_1"), Nothing), If(ty.IsChar, If(c.CaseSensitive, "Latin1_General_CS_AS", "SQL_Latin1_General_CP1_CI_AS"), Nothing)})
				Next
			Next
			If rows.Count > 0 Then
				Dim ins = "INSERT INTO " & q & " VALUES (" & String.Join(", ", rows(0).Select(Function(x) "?")) & ")"
				For Each row In rows
					Run(ins, False, Nothing, Nothing, row)
				Next
			End If
		Next
	End Sub
End Class
