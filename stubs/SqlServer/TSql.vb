' Stand-in for Microsoft SQL Server (not SQL Server itself): the T-SQL side. It splits the T-SQL
' the project sends into statements, parses CREATE TABLE into a table model, and rewrites
' expressions into SQLite's dialect. Engine.vb runs the result on SQLite.
Option Strict On
Imports System.Globalization
Imports System.Text

''' <summary>
''' Lexes T-SQL, splits a batch into statements and rewrites CREATE TABLE and expressions into
''' SQLite text, handling only part of what SQL Server accepts: for instance, only SCOPE_IDENTITY,
''' NEWID and OBJECT_ID get their own function translation, and computed columns are refused.
''' </summary>
Public Enum TK
	Word      ' identifier or keyword, also #temp names
	Quoted    ' [name] or "name"
	Str       ' 'text'
	NStr      ' N'text'
	Num
	Var       ' @name or @@name
	Op
	Blob      ' 0x0102
End Enum

Public Class Tok
	Public Kind As TK
	Public Text As String
	Public ReadOnly U As String      ' a word in upper case, "" for other tokens
	Public Sub New(k As TK, t As String)
		Kind = k : Text = t
		U = If(k = TK.Word, t.ToUpperInvariant(), "")
	End Sub
	Public Function Is_(ParamArray words() As String) As Boolean
		If Kind <> TK.Word Then Return False
		For Each w In words
			If U = w Then Return True
		Next
		Return False
	End Function
	Public Function IsOp(s As String) As Boolean
		Return Kind = TK.Op AndAlso Text = s
	End Function
	Public ReadOnly Property IsName As Boolean
		Get
			Return Kind = TK.Word OrElse Kind = TK.Quoted
		End Get
	End Property
	Public Overrides Function ToString() As String
		Select Case Kind
			Case TK.Quoted : Return "[" & Text & "]"
			Case TK.Str : Return "'" & Text.Replace("'", "''") & "'"
			Case TK.NStr : Return "N'" & Text.Replace("'", "''") & "'"
			Case Else : Return Text
		End Select
	End Function
End Class

''' <summary>A SQL Server data type: name (lower case), length (-1 = max), precision, scale, identity.</summary>
Public Class SqlType
	Public Name As String = "int"
	Public Length As Integer
	Public Precision As Integer
	Public Scale As Integer
	Public Identity As Boolean
	Public Seed As Long = 1, Incr As Long = 1

	Public Shared Function Of_(name As String, Optional len As Integer = 0, Optional prec As Integer = 0, Optional scale As Integer = 0) As SqlType
		Dim t As New SqlType With {.Name = name, .Length = len, .Precision = prec, .Scale = scale}
		t.Normalize(len <> 0, prec <> 0)
		Return t
	End Function

	''' <summary>Parses a declared type as SQLite keeps it ("DECIMAL(18,2)", "NVARCHAR(-1)", "INT IDENTITY(1,1)") or T-SQL writes it.</summary>
	Public Shared Function Parse(decl As String) As SqlType
		If String.IsNullOrWhiteSpace(decl) Then Return Nothing
		Dim toks = Lexer.Lex(decl)
		Dim i = 0
		Return ParseToks(toks, i)
	End Function

	Public Shared Function ParseToks(toks As List(Of Tok), ByRef i As Integer) As SqlType
		Dim t As New SqlType
		Dim nm = toks(i).Text.ToLowerInvariant()
		i += 1
		' two-word names
		If (nm = "double" AndAlso i < toks.Count AndAlso toks(i).Is_("PRECISION")) Then nm = "float" : i += 1
		If (nm = "char" OrElse nm = "character" OrElse nm = "nchar" OrElse nm = "national") AndAlso i < toks.Count AndAlso toks(i).Is_("VARYING") Then
			nm = If(nm = "char" OrElse nm = "character", "varchar", "nvarchar") : i += 1
		End If
		If nm = "sys" AndAlso i + 1 < toks.Count AndAlso toks(i).IsOp(".") Then nm = toks(i + 1).Text.ToLowerInvariant() : i += 2
		t.Name = nm
		Dim hasLen = False, hasPrec = False
		If i < toks.Count AndAlso toks(i).IsOp("(") Then
			Dim a = toks(i + 1)
			Dim first As Integer = If(a.Is_("MAX"), -1, If(a.IsOp("-"), -CInt(toks(i + 2).Text), CInt(a.Text)))
			i += If(a.IsOp("-"), 3, 2)
			Dim second As Integer = -999
			If toks(i).IsOp(",") Then second = CInt(toks(i + 1).Text) : i += 2
			i += 1 ' )
			Select Case nm
				Case "decimal", "numeric", "dec"
					t.Precision = first : t.Scale = If(second = -999, 0, second) : hasPrec = True
				Case "float"
					t.Precision = first : hasPrec = True
				Case "datetime2", "time", "datetimeoffset"
					t.Scale = first : hasPrec = True
				Case Else
					t.Length = first : hasLen = True
			End Select
		End If
		If i < toks.Count AndAlso toks(i).Is_("IDENTITY") Then t.ParseIdentity(toks, i)
		t.Normalize(hasLen, hasPrec)
		Return t
	End Function

	''' <summary>Reads IDENTITY [(seed [, increment])], index i at the word IDENTITY.</summary>
	Public Sub ParseIdentity(toks As List(Of Tok), ByRef i As Integer)
		Identity = True
		i += 1
		If i < toks.Count AndAlso toks(i).IsOp("(") Then
			Dim j = i + 1
			Dim sgn = 1L
			If toks(j).IsOp("-") Then sgn = -1 : j += 1
			Seed = sgn * CLng(toks(j).Text) : j += 1
			If toks(j).IsOp(",") Then
				j += 1 : sgn = 1
				If toks(j).IsOp("-") Then sgn = -1 : j += 1
				Incr = sgn * CLng(toks(j).Text) : j += 1
			End If
			i = j + 1
		End If
	End Sub

	Private Sub Normalize(hasLen As Boolean, hasPrec As Boolean)
		Select Case Name
			Case "integer" : Name = "int"
			Case "dec" : Name = "decimal"
			Case "character" : Name = "char"
			Case "rowversion" : Name = "timestamp"
			Case "sysname" : Name = "nvarchar" : Length = 128 : hasLen = True
		End Select
		Select Case Name
			Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary"
				If Not hasLen Then Length = 1
			Case "decimal", "numeric"
				If Not hasPrec Then Precision = 18 : Scale = 0
			Case "float"
				If hasPrec AndAlso Precision <= 24 Then Name = "real"
				Precision = 0
			Case "datetime2", "time", "datetimeoffset"
				If Not hasPrec Then Scale = 7
			Case "text", "ntext", "image", "xml"
				Length = -1
		End Select
	End Sub

	Public ReadOnly Property IsChar As Boolean
		Get
			Return Name = "char" OrElse Name = "varchar" OrElse Name = "nchar" OrElse Name = "nvarchar" OrElse Name = "text" OrElse Name = "ntext" OrElse Name = "xml"
		End Get
	End Property
	Public ReadOnly Property IsBinary As Boolean
		Get
			Return Name = "binary" OrElse Name = "varbinary" OrElse Name = "image" OrElse Name = "timestamp"
		End Get
	End Property
	Public ReadOnly Property IsUnicode As Boolean
		Get
			Return Name = "nchar" OrElse Name = "nvarchar" OrElse Name = "ntext" OrElse Name = "xml"
		End Get
	End Property
	Public ReadOnly Property IsDate As Boolean
		Get
			Return Name = "datetime" OrElse Name = "smalldatetime" OrElse Name = "datetime2" OrElse Name = "date" OrElse Name = "time" OrElse Name = "datetimeoffset"
		End Get
	End Property

	''' <summary>The declared type SQLite keeps; its affinity follows from the name (INT → integer, CHAR → text, FLOAT/REAL → real, others numeric).</summary>
	Public Function ToDecl() As String
		Dim s = ToTSql().ToUpperInvariant().Replace("(MAX)", "(-1)")
		If Identity Then s &= " IDENTITY(" & Seed & "," & Incr & ")"
		Return s
	End Function

	Public Function ToTSql() As String
		Select Case Name
			Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary"
				Return Name & "(" & If(Length = -1, "max", Length.ToString()) & ")"
			Case "decimal", "numeric" : Return Name & "(" & Precision & "," & Scale & ")"
			Case "datetime2", "time", "datetimeoffset" : Return Name & "(" & Scale & ")"
			Case Else : Return Name
		End Select
	End Function
End Class

Public Class ColumnDef
	Public Name As String
	Public Type As SqlType
	Public Nullable As Boolean = True
	Public DefaultSql As String          ' SQLite expression, Nothing for none
	Public DefaultName As String
	Public CaseSensitive As Boolean
End Class

Public Class ConstraintDef
	Public Kind As String                 ' PRIMARY KEY, UNIQUE, FOREIGN KEY, CHECK
	Public Name As String
	Public Columns As New List(Of String)
	Public RefTable As String
	Public RefColumns As New List(Of String)
	Public Tail As String = ""           ' ON DELETE … for foreign keys
	Public CheckSql As String
End Class

''' <summary>A table as CREATE TABLE declares it. Parsed from T-SQL or from the SQLite DDL this stand-in wrote.</summary>
Public Class TableDef
	Public Name As String
	Public Temp As Boolean
	Public Columns As New List(Of ColumnDef)
	Public Constraints As New List(Of ConstraintDef)

	Public Function Col(name As String) As ColumnDef
		Return Columns.Find(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
	End Function

	Public ReadOnly Property IdentityColumn As ColumnDef
		Get
			Return Columns.Find(Function(c) c.Type.Identity)
		End Get
	End Property

	Public Shared Function Q(name As String) As String
		Return """" & name.Replace("""", """""") & """"
	End Function

	Public Function ToSqlite(Optional asName As String = Nothing) As String
		Dim sb As New StringBuilder
		sb.Append("CREATE ").Append(If(Temp, "TEMP ", "")).Append("TABLE ").Append(Q(If(asName, Name))).Append(" (")
		Dim parts As New List(Of String)
		For Each c In Columns
			Dim s = Q(c.Name) & " " & c.Type.ToDecl()
			If c.Type.Identity Then
				s &= " DEFAULT (__ident('" & Name.Replace("'", "''") & "'))"
			ElseIf c.DefaultSql IsNot Nothing Then
				s &= If(c.DefaultName IsNot Nothing, " CONSTRAINT " & Q(c.DefaultName), "") & " DEFAULT (" & c.DefaultSql & ")"
			End If
			If Not c.Nullable Then s &= " NOT NULL"
			' SQLite's NOCASE collation folds only ASCII letters, so non-ASCII text (accented or
			' other alphabets) compares case-sensitively here, while SQL Server's case-insensitive
			' collations fold those letters too.
			If c.Type.IsChar OrElse c.Type.Name = "uniqueidentifier" Then s &= If(c.CaseSensitive, " COLLATE BINARY", " COLLATE NOCASE")
			parts.Add(s)
		Next
		For Each k In Constraints
			Dim s = If(k.Name IsNot Nothing, "CONSTRAINT " & Q(k.Name) & " ", "")
			Select Case k.Kind
				Case "CHECK" : s &= "CHECK (" & k.CheckSql & ")"
				Case "FOREIGN KEY" : s &= "FOREIGN KEY (" & String.Join(", ", k.Columns.Select(AddressOf Q)) & ") REFERENCES " & Q(k.RefTable) &
						If(k.RefColumns.Count > 0, " (" & String.Join(", ", k.RefColumns.Select(AddressOf Q)) & ")", "") & k.Tail
				Case Else : s &= k.Kind & " (" & String.Join(", ", k.Columns.Select(AddressOf Q)) & ")"
			End Select
			parts.Add(s)
		Next
		' SQL Server refuses values longer than the declared length; so does this stand-in.
		For Each c In Columns
			If (c.Type.IsChar OrElse c.Type.IsBinary) AndAlso c.Type.Length > 0 Then
				parts.Add("CONSTRAINT " & Q("__len_" & c.Name) & " CHECK (length(" & Q(c.Name) & ") <= " & c.Type.Length & ")")
			End If
		Next
		sb.Append(String.Join(", ", parts)).Append(")")
		Return sb.ToString()
	End Function
End Class

''' <summary>A statement: a simple one (its tokens), an IF with its branches, or a BEGIN … END block.</summary>
Public Class Stmt
	Public Kind As String
	Public Toks As New List(Of Tok)
	Public Cond As List(Of Tok)
	Public ThenS As Stmt, ElseS As Stmt
	Public Body As List(Of Stmt)
	Public Overrides Function ToString() As String
		Return String.Join(" ", Toks.Select(Function(t) t.ToString()))
	End Function
End Class

Public Class SqlError
	Inherits Exception
	Public Number As Integer
	Public State As Byte = 1
	Public Sub New(num As Integer, msg As String)
		MyBase.New(msg)
		Number = num
	End Sub
End Class

Public Module Lexer
	Public Function Lex(s As String) As List(Of Tok)
		Dim r As New List(Of Tok)
		Dim i = 0, n = s.Length
		While i < n
			Dim c = s(i)
			If Char.IsWhiteSpace(c) Then
				i += 1
			ElseIf c = "-"c AndAlso i + 1 < n AndAlso s(i + 1) = "-"c Then
				While i < n AndAlso s(i) <> vbLf : i += 1 : End While
			ElseIf c = "/"c AndAlso i + 1 < n AndAlso s(i + 1) = "*"c Then
				Dim depth = 0
				Do
					If i + 1 < n AndAlso s(i) = "/"c AndAlso s(i + 1) = "*"c Then
						depth += 1 : i += 2
					ElseIf i + 1 < n AndAlso s(i) = "*"c AndAlso s(i + 1) = "/"c Then
						depth -= 1 : i += 2
					Else
						i += 1
					End If
				Loop While depth > 0 AndAlso i < n
			ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso s(i + 1) = "'"c) Then
				Dim kind = If(c = "'"c, TK.Str, TK.NStr)
				i += If(c = "'"c, 1, 2)
				Dim text = Delimited(s, i, "'"c)
				If i >= n Then Throw New SqlError(105, "Unclosed quotation mark after the character string '" & text & "'.")
				i += 1
				r.Add(New Tok(kind, text))
			ElseIf c = "["c OrElse c = """"c Then
				i += 1
				Dim text = Delimited(s, i, If(c = "["c, "]"c, """"c))
				i += 1
				r.Add(New Tok(TK.Quoted, text))
			ElseIf c = "0"c AndAlso i + 1 < n AndAlso (s(i + 1) = "x"c OrElse s(i + 1) = "X"c) Then
				Dim j = i + 2
				While j < n AndAlso Uri.IsHexDigit(s(j)) : j += 1 : End While
				r.Add(New Tok(TK.Blob, s.Substring(i + 2, j - i - 2)))
				i = j
			ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(s(i + 1))) Then
				Dim j = i
				While j < n AndAlso (Char.IsDigit(s(j)) OrElse s(j) = "."c) : j += 1 : End While
				If j < n AndAlso (s(j) = "e"c OrElse s(j) = "E"c) AndAlso j + 1 < n AndAlso (Char.IsDigit(s(j + 1)) OrElse ((s(j + 1) = "-"c OrElse s(j + 1) = "+"c) AndAlso j + 2 < n AndAlso Char.IsDigit(s(j + 2)))) Then
					j += 2
					While j < n AndAlso Char.IsDigit(s(j)) : j += 1 : End While
				End If
				r.Add(New Tok(TK.Num, s.Substring(i, j - i)))
				i = j
			ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "@"c Then
				Dim j = i + 1
				While j < n AndAlso (Char.IsLetterOrDigit(s(j)) OrElse s(j) = "_"c OrElse s(j) = "#"c OrElse s(j) = "@"c OrElse s(j) = "$"c) : j += 1 : End While
				Dim w = s.Substring(i, j - i)
				r.Add(New Tok(If(c = "@"c, TK.Var, TK.Word), w))
				i = j
			Else
				Dim two = If(i + 1 < n, s.Substring(i, 2), "")
				If two = "<=" OrElse two = ">=" OrElse two = "<>" OrElse two = "!=" OrElse two = "!<" OrElse two = "!>" OrElse two = "||" Then
					r.Add(New Tok(TK.Op, two)) : i += 2
				Else
					r.Add(New Tok(TK.Op, c.ToString())) : i += 1
				End If
			End If
		End While
		Return r
	End Function

	''' <summary>Text from i up to the closing character, a doubled one standing for itself; i ends at the closing character (or at the end).</summary>
	Private Function Delimited(s As String, ByRef i As Integer, close As Char) As String
		Dim sb As New StringBuilder
		While i < s.Length
			If s(i) = close Then
				If i + 1 < s.Length AndAlso s(i + 1) = close Then
					sb.Append(close) : i += 2
				Else
					Exit While
				End If
			Else
				sb.Append(s(i)) : i += 1
			End If
		End While
		Return sb.ToString()
	End Function

	''' <summary>Splits a script on lines that hold only GO.</summary>
	Public Function SplitGo(script As String) As List(Of String)
		Dim res As New List(Of String)
		Dim sb As New StringBuilder
		For Each line In script.Replace(vbCrLf, vbLf).Split(ChrW(10))
			' Only a line holding exactly GO ends a batch; sqlcmd and SSMS also accept GO followed
			' by a repeat count, which here stays inside the batch text as an ordinary line.
			If line.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase) Then
				res.Add(sb.ToString()) : sb.Clear()
			Else
				sb.Append(line).Append(vbLf)
			End If
		Next
		res.Add(sb.ToString())
		Return res.Where(Function(x) x.Trim().Length > 0).ToList()
	End Function
End Module

''' <summary>Splits a token stream into statements; T-SQL needs no semicolons, so a statement also ends where the next one starts.</summary>
Public Class Parser
	Private ReadOnly Ts As List(Of Tok)
	Private Pos As Integer

	Private Shared ReadOnly Starts As New HashSet(Of String)({"SELECT", "INSERT", "UPDATE", "DELETE", "MERGE", "CREATE", "ALTER", "DROP", "IF", "BEGIN", "COMMIT", "ROLLBACK", "SAVE", "SET", "EXEC", "EXECUTE", "PRINT", "RETURN", "WHILE", "GO", "WITH"})

	Public Sub New(toks As List(Of Tok))
		Ts = toks
	End Sub

	Public Shared Function ParseBatch(sql As String) As List(Of Stmt)
		Dim ps As New Parser(Lexer.Lex(sql))
		Return ps.ParseList(False)
	End Function

	Private Function ParseList(inBlock As Boolean) As List(Of Stmt)
		Dim r As New List(Of Stmt)
		While Pos < Ts.Count
			If Ts(Pos).IsOp(";") Then Pos += 1 : Continue While
			If inBlock AndAlso Ts(Pos).Is_("END") Then Pos += 1 : Return r
			r.Add(ParseOne())
		End While
		If inBlock Then Throw New SqlError(102, "Incorrect syntax near the end of the batch: BEGIN without END.")
		Return r
	End Function

	Private Function ParseOne() As Stmt
		Dim t0 = Ts(Pos)
		If t0.Is_("IF") Then
			Dim s As New Stmt With {.Kind = "IF", .Cond = New List(Of Tok)}
			Pos += 1
			Dim depth = 0
			While Pos < Ts.Count
				Dim t = Ts(Pos)
				If t.IsOp("(") Then depth += 1
				If t.IsOp(")") Then depth -= 1
				If depth = 0 AndAlso t.Kind = TK.Word AndAlso Starts.Contains(t.U) AndAlso s.Cond.Count > 0 Then Exit While
				s.Cond.Add(t) : Pos += 1
			End While
			s.ThenS = ParseOne()
			While Pos < Ts.Count AndAlso Ts(Pos).IsOp(";") : Pos += 1 : End While
			If Pos < Ts.Count AndAlso Ts(Pos).Is_("ELSE") Then
				Pos += 1
				s.ElseS = ParseOne()
			End If
			Return s
		End If
		If t0.Is_("BEGIN") AndAlso Not (Pos + 1 < Ts.Count AndAlso Ts(Pos + 1).Is_("TRAN", "TRANSACTION", "DISTRIBUTED", "TRY", "CATCH")) Then
			Pos += 1
			Return New Stmt With {.Kind = "BLOCK", .Body = ParseList(True)}
		End If
		Dim st As New Stmt With {.Kind = If(t0.Kind = TK.Word, t0.U, "?")}
		st.Toks.Add(t0) : Pos += 1
		Dim dep = 0, caseDepth = 0
		Dim sawValues = False
		While Pos < Ts.Count
			Dim t = Ts(Pos)
			If t.IsOp("(") Then dep += 1
			If t.IsOp(")") Then dep -= 1
			If dep = 0 AndAlso t.IsOp(";") Then Pos += 1 : Exit While
			If t.Is_("CASE") Then caseDepth += 1
			If dep = 0 AndAlso t.Kind = TK.Word Then
				Dim u = t.U
				Dim prev = st.Toks(st.Toks.Count - 1)
				If u = "END" Then
					If caseDepth > 0 Then
						caseDepth -= 1
					Else
						Exit While
					End If
				ElseIf u = "ELSE" AndAlso caseDepth = 0 Then
					Exit While
				ElseIf u = "VALUES" Then
					sawValues = True
				ElseIf Starts.Contains(u) AndAlso caseDepth = 0 Then
					Dim cont As Boolean
					Select Case u
						Case "SELECT"
							cont = prev.Is_("UNION", "ALL", "EXCEPT", "INTERSECT") OrElse (st.Kind = "INSERT" AndAlso Not sawValues) OrElse st.Kind = "WITH"
							If st.Kind = "INSERT" Then sawValues = True
						Case "INSERT", "UPDATE", "DELETE"
							cont = prev.Is_("THEN", "ON", "FOR", "INSTEAD", "AFTER") OrElse prev.IsOp(",") OrElse st.Kind = "WITH"
						Case "SET"
							cont = st.Kind = "UPDATE" OrElse st.Kind = "MERGE" OrElse prev.Is_("DELETE", "UPDATE")
						Case "WITH"
							cont = True
						Case Else
							cont = False
					End Select
					If Not cont Then Exit While
				End If
			End If
			st.Toks.Add(t) : Pos += 1
		End While
		Return st
	End Function
End Class

''' <summary>Rewrites T-SQL expression tokens into SQLite text.</summary>
Public Class Translator
	Public Ctx As ISession
	Public UsesCatalog As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

	Public Sub New(ctx As ISession)
		Me.Ctx = ctx
	End Sub

	Public Shared ReadOnly CatalogViews As String() = {"INFORMATION_SCHEMA.TABLES", "INFORMATION_SCHEMA.COLUMNS"}

	Public Shared Function Q(name As String) As String
		Return TableDef.Q(name)
	End Function

	Public Shared Function Lit(s As String) As String
		Return "'" & s.Replace("'", "''") & "'"
	End Function

	''' <summary>True for a case-sensitive collation: …_CS_…, …BIN, …BIN2, or BINARY in this stand-in's SQLite DDL.</summary>
	Public Shared Function CaseSensitive(collation As String) As Boolean
		Return collation.IndexOf("_CS_", StringComparison.OrdinalIgnoreCase) >= 0 OrElse collation.EndsWith("BIN", StringComparison.OrdinalIgnoreCase) OrElse collation.EndsWith("BIN2", StringComparison.OrdinalIgnoreCase) OrElse collation.Equals("BINARY", StringComparison.OrdinalIgnoreCase)
	End Function

	''' <summary>What OBJECT_ID(name) stands for: the table's rowid in SQLite's catalog (temp tables from 1000000000 on).</summary>
	Public Shared Function ObjectIdQuery(nm As String) As String
		' Ids come from SQLite's catalog rowid and only tables and views are found, while SQL
		' Server's OBJECT_ID also returns ids for procedures, functions, constraints and other
		' schema-scoped objects, with numbers of its own.
		Return "SELECT rowid" & If(nm.StartsWith("#"), " + 1000000000 FROM sqlite_temp_master", " FROM sqlite_master") & " WHERE type IN ('table', 'view') AND name = " & Lit(nm) & " COLLATE NOCASE"
	End Function

	''' <summary>Index past the matching close bracket of the open bracket at i.</summary>
	Public Shared Function Match(toks As List(Of Tok), i As Integer) As Integer
		Dim d = 0
		For j = i To toks.Count - 1
			If toks(j).IsOp("(") Then d += 1
			If toks(j).IsOp(")") Then
				d -= 1
				If d = 0 Then Return j
			End If
		Next
		Throw New SqlError(102, "Incorrect syntax: missing ')'.")
	End Function

	''' <summary>Reads a possibly qualified object name at i (db.schema.name, [dbo].[x], tempdb..#x) and returns its last part.</summary>
	Public Shared Function ReadName(toks As List(Of Tok), ByRef i As Integer) As String
		Dim name As String = Nothing
		Do
			If i < toks.Count AndAlso toks(i).IsName Then name = toks(i).Text : i += 1
			If i < toks.Count AndAlso toks(i).IsOp(".") Then
				i += 1
			Else
				Exit Do
			End If
		Loop
		If name Is Nothing Then Throw New SqlError(102, "Incorrect syntax near '" & If(i < toks.Count, toks(i).ToString(), "end") & "'.")
		Return name
	End Function

	''' <summary>Strips brackets and schema from a name given as text, e.g. N'dbo.Config' or '.[#Source]'.</summary>
	Public Shared Function NameFromText(s As String) As String
		Dim toks = Lexer.Lex(s)
		If toks.Count = 0 Then Return s
		Dim i = 0
		While i < toks.Count AndAlso toks(i).IsOp(".") : i += 1 : End While
		Return ReadName(toks, i)
	End Function

	Public Function Tr(toks As List(Of Tok)) As String
		Return Tr(toks, 0, toks.Count)
	End Function

	Public Function Tr(toks As List(Of Tok), a As Integer, b As Integer) As String
		Dim sb As New StringBuilder
		Dim i = a
		While i < b
			Dim t = toks(i)
			Dim nxt = If(i + 1 < b, toks(i + 1), Nothing)
			Select Case t.Kind
				Case TK.Str, TK.NStr
					sb.Append(Lit(t.Text))
				Case TK.Blob
					sb.Append("x'").Append(If(t.Text.Length Mod 2 = 1, "0", "")).Append(t.Text).Append("'")
				Case TK.Num
					sb.Append(t.Text)
				Case TK.Var
					Dim u = t.Text.ToUpperInvariant()
					If u.StartsWith("@@") Then
						sb.Append(Ctx.GlobalVar(u.Substring(2)))
					Else
						sb.Append(t.Text.ToLowerInvariant())
					End If
				Case TK.Quoted, TK.Word
					' schema and database qualifiers: dbo.x, [dbo].[x], db.dbo.x, tempdb..x, alias.*
					If nxt IsNot Nothing AndAlso nxt.IsOp(".") Then
						Dim j = i
						Dim parts As New List(Of Tok) From {t}
						While j + 1 < b AndAlso toks(j + 1).IsOp(".")
							If j + 2 < b AndAlso toks(j + 2).IsOp(".") Then
								parts.Add(New Tok(TK.Word, "")) : j += 1
							ElseIf j + 2 < b AndAlso (toks(j + 2).IsName OrElse toks(j + 2).IsOp("*")) Then
								parts.Add(toks(j + 2)) : j += 2
							Else
								Exit While
							End If
						End While
						Dim full = String.Join(".", parts.Select(Function(p) p.Text))
						' Only INFORMATION_SCHEMA.TABLES and INFORMATION_SCHEMA.COLUMNS are
						' recognised and redirected; any other INFORMATION_SCHEMA or sys view name
						' falls through as an ordinary qualified name, whereas SQL Server provides
						' many more catalog views.
						Dim view = CatalogViews.FirstOrDefault(Function(v) full.EndsWith(v, StringComparison.OrdinalIgnoreCase) AndAlso (full.Length = v.Length OrElse full(full.Length - v.Length - 1) = "."c))
						If view IsNot Nothing Then
							UsesCatalog.Add(view)
							sb.Append(Q(view)).Append(" ")
							i = j + 1 : Continue While
						End If
						' A database part is discarded, so db.dbo.x and otherdb.dbo.x both resolve
						' to x in the current database, whereas SQL Server looks x up in the named
						' database.
						While parts.Count > 2 : parts.RemoveAt(0) : End While
						If parts.Count = 2 AndAlso (parts(0).Text = "" OrElse parts(0).Text.Equals("dbo", StringComparison.OrdinalIgnoreCase)) Then parts.RemoveAt(0)
						sb.Append(String.Join(".", parts.Select(Function(p) If(p.IsOp("*"), "*", NameOut(p))))).Append(" ")
						i = j + 1 : Continue While
					End If
					If t.Kind = TK.Quoted Then
						sb.Append(Q(t.Text))
					Else
						Dim isCall = nxt IsNot Nothing AndAlso nxt.IsOp("(")
						If isCall Then
							Dim handled = TrFunction(toks, i, b, sb)
							If handled >= 0 Then i = handled : Continue While
						End If
						sb.Append(NameOut(t))
					End If
				Case TK.Op
					' Only a + next to a string literal becomes ||; SQL Server also concatenates
					' with + between two string columns or variables, which here stays + and
					' SQLite evaluates as numeric addition.
					If t.Text = "+" AndAlso ((i > a AndAlso (toks(i - 1).Kind = TK.Str OrElse toks(i - 1).Kind = TK.NStr)) OrElse (nxt IsNot Nothing AndAlso (nxt.Kind = TK.Str OrElse nxt.Kind = TK.NStr))) Then
						sb.Append("||") ' string concatenation next to a string literal
					ElseIf t.Text = "!<" Then
						sb.Append(">=")
					ElseIf t.Text = "!>" Then
						sb.Append("<=")
					Else
						sb.Append(t.Text)
					End If
			End Select
			sb.Append(" ")
			i += 1
		End While
		Return sb.ToString().TrimEnd()
	End Function

	Private Function NameOut(p As Tok) As String
		If p.Kind = TK.Quoted OrElse p.Text.StartsWith("#") Then Return Q(p.Text)
		Return p.Text
	End Function

	''' <summary>Function calls that differ in SQLite. Returns the index after the call, or -1 to let the caller copy it.</summary>
	Private Function TrFunction(toks As List(Of Tok), i As Integer, b As Integer, sb As StringBuilder) As Integer
		Dim u = toks(i).U
		Dim e = Match(toks, i + 1)
		Dim args = SplitArgs(toks, i + 2, e)
		Dim A = Function(k As Integer) Tr(toks, args(k).Item1, args(k).Item2)
		Select Case u
			' SCOPE_IDENTITY() reads the same value as @@IDENTITY here, while in SQL Server
			' SCOPE_IDENTITY ignores identity values generated in other scopes such as triggers.
			Case "SCOPE_IDENTITY" : sb.Append(Ctx.GlobalVar("IDENTITY"))
			Case "NEWID" : sb.Append("newid()")
			Case "OBJECT_ID"
				Dim nameTok = toks(args(0).Item1)
				If args(0).Item2 - args(0).Item1 = 1 AndAlso (nameTok.Kind = TK.Str OrElse nameTok.Kind = TK.NStr) Then
					sb.Append("(").Append(ObjectIdQuery(NameFromText(nameTok.Text))).Append(")")
				Else
					sb.Append("__object_id(").Append(A(0)).Append(")")
				End If
			Case Else
				Return -1
		End Select
		sb.Append(" ")
		Return e + 1
	End Function

	''' <summary>Index of the first of the words between a and b outside brackets; b when there is none.</summary>
	Public Shared Function FindTop(toks As List(Of Tok), a As Integer, b As Integer, ParamArray words() As String) As Integer
		Dim d = 0
		For j = a To b - 1
			If toks(j).IsOp("(") Then d += 1
			If toks(j).IsOp(")") Then d -= 1
			If d = 0 AndAlso toks(j).Is_(words) Then Return j
		Next
		Return b
	End Function

	''' <summary>Top-level comma-separated ranges between a and b.</summary>
	Public Shared Function SplitArgs(toks As List(Of Tok), a As Integer, b As Integer) As List(Of Tuple(Of Integer, Integer))
		Dim r As New List(Of Tuple(Of Integer, Integer))
		Dim d = 0, st = a
		For j = a To b - 1
			If toks(j).IsOp("(") Then d += 1
			If toks(j).IsOp(")") Then d -= 1
			If d = 0 AndAlso toks(j).IsOp(",") Then r.Add(Tuple.Create(st, j)) : st = j + 1
		Next
		If b > st Then r.Add(Tuple.Create(st, b))
		Return r
	End Function

	''' <summary>Parses CREATE TABLE from "(" onwards (index i at the name). Works on T-SQL and on this stand-in's SQLite DDL.</summary>
	Public Function ParseCreateTable(toks As List(Of Tok), i As Integer) As TableDef
		Dim td As New TableDef
		td.Name = ReadName(toks, i)
		td.Temp = td.Name.StartsWith("#")
		If Not toks(i).IsOp("(") Then Throw New SqlError(102, "Incorrect syntax near '" & toks(i).ToString() & "'.")
		Dim e = Match(toks, i)
		For Each r In SplitArgs(toks, i + 1, e)
			Dim j = r.Item1, z = r.Item2
			Dim cname As String = Nothing
			If toks(j).Is_("CONSTRAINT") Then cname = toks(j + 1).Text : j += 2
			If toks(j).Is_("PRIMARY", "UNIQUE", "FOREIGN", "CHECK") AndAlso toks(j).Kind = TK.Word Then
				Dim k = ParseConstraint(toks, j, z, cname)
				If k IsNot Nothing Then td.Constraints.Add(k)
				Continue For
			End If
			' column definition
			Dim c As New ColumnDef With {.Name = toks(j).Text}
			j += 1
			If toks(j).Is_("AS") Then Throw New SqlError(40000, "Computed columns are not supported by the SQL Server stand-in.")
			c.Type = SqlType.ParseToks(toks, j)
			While j < z
				Dim t = toks(j)
				If t.Is_("NOT") AndAlso toks(j + 1).Is_("NULL") Then
					c.Nullable = False : j += 2
				ElseIf t.Is_("NULL") Then
					c.Nullable = True : j += 1
				ElseIf t.Is_("IDENTITY") Then
					c.Type.ParseIdentity(toks, j)
				ElseIf t.Is_("CONSTRAINT") Then
					cname = toks(j + 1).Text : j += 2
				ElseIf t.Is_("DEFAULT") Then
					Dim k = j + 1
					Dim st = k
					If toks(k).IsOp("(") Then
						k = Match(toks, k) + 1
					Else
						If toks(k).IsOp("-") OrElse toks(k).IsOp("+") Then k += 1
						k += 1
						If k < z AndAlso toks(k).IsOp("(") Then k = Match(toks, k) + 1
					End If
					Dim dsql = Tr(toks, st, k)
					If dsql.Contains("__ident") Then
						c.Type.Identity = True
					Else
						c.DefaultSql = StripParens(dsql) : c.DefaultName = cname
					End If
					cname = Nothing
					j = k
				ElseIf t.Is_("COLLATE") Then
					c.CaseSensitive = CaseSensitive(toks(j + 1).Text)
					j += 2
				ElseIf t.Is_("PRIMARY", "UNIQUE") Then
					Dim k As New ConstraintDef With {.Kind = If(t.Is_("PRIMARY"), "PRIMARY KEY", "UNIQUE"), .Name = cname}
					k.Columns.Add(c.Name)
					td.Constraints.Add(k)
					cname = Nothing
					j += If(t.Is_("PRIMARY"), 2, 1)
				ElseIf t.Is_("REFERENCES") Then
					Dim k As New ConstraintDef With {.Kind = "FOREIGN KEY", .Name = cname}
					k.Columns.Add(c.Name)
					j = ParseReferences(toks, j, z, k)
					td.Constraints.Add(k)
					cname = Nothing
				ElseIf t.Is_("CHECK") Then
					Dim k2 = Match(toks, j + 1)
					td.Constraints.Add(New ConstraintDef With {.Kind = "CHECK", .Name = cname, .CheckSql = Tr(toks, j + 2, k2)})
					cname = Nothing
					j = k2 + 1
				ElseIf t.IsOp("(") Then
					j = Match(toks, j) + 1
				Else
					j += 1 ' CLUSTERED, NONCLUSTERED, ROWGUIDCOL, ASC, ON [PRIMARY] …
				End If
			End While
			td.Columns.Add(c)
		Next
		Return td
	End Function

	Public Shared Function StripParens(s As String) As String
		s = s.Trim()
		While s.StartsWith("(") AndAlso s.EndsWith(")")
			Dim d = 0, ok = True
			For k = 0 To s.Length - 2
				If s(k) = "("c Then d += 1
				If s(k) = ")"c Then d -= 1
				If d = 0 Then ok = False : Exit For
			Next
			If Not ok Then Exit While
			s = s.Substring(1, s.Length - 2).Trim()
		End While
		Return s
	End Function

	Public Function ParseConstraint(toks As List(Of Tok), j As Integer, z As Integer, cname As String) As ConstraintDef
		If cname IsNot Nothing AndAlso cname.StartsWith("__len_") Then Return Nothing
		Dim t = toks(j)
		Dim k As New ConstraintDef With {.Name = cname}
		If t.Is_("CHECK") Then
			Dim e = Match(toks, j + 1)
			k.Kind = "CHECK" : k.CheckSql = Tr(toks, j + 2, e)
			Return k
		End If
		k.Kind = If(t.Is_("PRIMARY"), "PRIMARY KEY", If(t.Is_("UNIQUE"), "UNIQUE", "FOREIGN KEY"))
		While Not toks(j).IsOp("(") : j += 1 : End While
		Dim e2 = Match(toks, j)
		For Each r In SplitArgs(toks, j + 1, e2)
			k.Columns.Add(toks(r.Item1).Text)
		Next
		j = e2 + 1
		If k.Kind = "FOREIGN KEY" Then
			While j < z AndAlso Not toks(j).Is_("REFERENCES") : j += 1 : End While
			ParseReferences(toks, j, z, k)
		End If
		Return k
	End Function

	Private Function ParseReferences(toks As List(Of Tok), j As Integer, z As Integer, k As ConstraintDef) As Integer
		j += 1
		k.RefTable = ReadName(toks, j)
		If j < z AndAlso toks(j).IsOp("(") Then
			Dim e = Match(toks, j)
			For Each r In SplitArgs(toks, j + 1, e)
				k.RefColumns.Add(toks(r.Item1).Text)
			Next
			j = e + 1
		End If
		Dim sb As New StringBuilder
		While j < z AndAlso toks(j).Is_("ON")
			If toks(j + 2).Is_("NO") Then
				j += 4
			Else
				Dim act = toks(j + 2).U & If(toks(j + 2).Is_("SET"), " " & toks(j + 3).U, "")
				sb.Append(" ON ").Append(toks(j + 1).U).Append(" ").Append(act)
				j += If(toks(j + 2).Is_("SET"), 4, 3)
			End If
		End While
		k.Tail = sb.ToString()
		Return j
	End Function
End Class

Public Interface ISession
	Function GlobalVar(name As String) As String
End Interface
