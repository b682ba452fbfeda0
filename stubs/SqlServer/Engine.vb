' A stand-in for Microsoft SQL Server: T-SQL to SQLite translation, execution, result encoding and the security catalogue.
Imports System.Collections.Concurrent
Imports System.Globalization
Imports System.Text.RegularExpressions

Class SqlErr
    Inherits Exception
    Public Num As Integer
    Sub New(num As Integer, msg As String)
        MyBase.New(msg) : Me.Num = num
    End Sub
End Class

''' <summary>A T-SQL token. Kind: w word, i quoted identifier, s string, n number, p @parameter, o operator.</summary>
Class Tok
    Public Kind As Char, Text As String
    Sub New(k As Char, t As String)
        Me.Kind = k : Me.Text = t
    End Sub
    ''' <summary>The text of a word or @parameter in upper case, "" for other tokens.</summary>
    Function Upper() As String
        Return If(Kind = "w"c OrElse Kind = "p"c, Text.ToUpperInvariant(), "")
    End Function
    Function IsName() As Boolean
        Return Kind = "w"c OrElse Kind = "i"c
    End Function
    Function Sqlite() As String
        Select Case Kind
            Case "s"c : Return "'" & Text.Replace("'", "''") & "'"
            Case "i"c : Return """" & Text.Replace("""", """""") & """"
            Case "p"c : Return Text.ToLowerInvariant()
            Case Else : Return Text
        End Select
    End Function
End Class

Module Sql
    Public ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}
    Public ReadOnly Gate As New Object
    Private ReadOnly LikeCache As New ConcurrentDictionary(Of String, Regex)
    Public ReadOnly DateRx As New Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d(\.\d{1,7})?$")
    Private ReadOnly Starters As New HashSet(Of String) From {"SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "ALTER", "GRANT", "REVOKE", "DENY", "EXEC", "EXECUTE", "SET", "USE", "PRINT", "BEGIN", "COMMIT", "ROLLBACK"}

    Function DbFmt(d As DateTime) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
    End Function

    Function ToStr(v As Object) As String
        If TypeOf v Is Double Then Return CDbl(v).ToString("R", CultureInfo.InvariantCulture)
        If TypeOf v Is Byte() Then Return Convert.ToHexString(CType(v, Byte()))
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Collation CI_AS: case-insensitive, trailing spaces ignored.</summary>
    Function CiCompare(a As String, b As String) As Integer
        Return String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), CultureInfo.InvariantCulture, CompareOptions.IgnoreCase)
    End Function

    ''' <summary>T-SQL LIKE: % _ [set] [^set], no default escape, case-insensitive.</summary>
    Function TLike(pattern As Object, value As Object, esc As String) As Object
        If pattern Is Nothing OrElse value Is Nothing OrElse TypeOf pattern Is DBNull OrElse TypeOf value Is DBNull Then Return Nothing
        Dim p = ToStr(pattern)
        Dim re = LikeCache.GetOrAdd(esc & ChrW(0) & p, Function(k) New Regex(LikeRegex(p, esc), RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant Or RegexOptions.Singleline))
        Return If(re.IsMatch(ToStr(value)), 1L, 0L)
    End Function

    Private Function LikeRegex(p As String, esc As String) As String
        Dim sb As New StringBuilder("^"), i = 0
        While i < p.Length
            Dim c = p(i)
            If esc <> "" AndAlso c = esc(0) AndAlso i + 1 < p.Length Then
                sb.Append(Regex.Escape(p(i + 1))) : i += 2 : Continue While
            End If
            Dim e = If(c = "["c, p.IndexOf("]"c, i + 1), -1)
            If c = "%"c Then
                sb.Append(".*")
            ElseIf c = "_"c Then
                sb.Append(".")
            ElseIf e > i + 1 Then
                Dim body = p.Substring(i + 1, e - i - 1)
                sb.Append("[")
                If body.StartsWith("^") AndAlso body.Length > 1 Then sb.Append("^") : body = body.Substring(1)
                For j = 0 To body.Length - 1
                    Dim ch = body(j)
                    sb.Append(If(ch = "-"c AndAlso j > 0 AndAlso j < body.Length - 1, "-", If("\[]^-".Contains(ch), "\" & ch, ch.ToString())))
                Next
                sb.Append("]") : i = e
            ElseIf e = i + 1 Then
                sb.Append("(?!)") : i = e
            Else
                sb.Append(Regex.Escape(c.ToString()))
            End If
            i += 1
        End While
        Return sb.Append("$").ToString()
    End Function

    Function Lex(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0, n = sql.Length
        While i < n
            Dim c = sql(i), nx = If(i + 1 < n, sql(i + 1), ChrW(0))
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso nx = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso nx = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse c = "["c OrElse c = """"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                If c = "N"c OrElse c = "n"c Then i += 1 : c = "'"c
                Dim close = If(c = "["c, "]"c, c), sb As New StringBuilder
                i += 1
                While i < n
                    If sql(i) = close Then
                        If i + 1 < n AndAlso sql(i + 1) = close Then sb.Append(close) : i += 2 : Continue While
                        i += 1 : Exit While
                    End If
                    sb.Append(sql(i)) : i += 1
                End While
                r.Add(New Tok(If(c = "'"c, "s"c, "i"c), sb.ToString()))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "@"c Then
                Dim s = i
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse "_@#$".Contains(sql(i))) : i += 1 : End While
                Dim word = sql.Substring(s, i - s)
                r.Add(New Tok(If(c = "@"c AndAlso Not word.StartsWith("@@"), "p"c, "w"c), word))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                Dim s = i
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "."c OrElse ((sql(i) = "-"c OrElse sql(i) = "+"c) AndAlso (sql(i - 1) = "e"c OrElse sql(i - 1) = "E"c))) : i += 1 : End While
                r.Add(New Tok("n"c, sql.Substring(s, i - s)))
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                If {"<=", ">=", "<>", "!=", "||", "!<", "!>"}.Contains(two) Then
                    r.Add(New Tok("o"c, two)) : i += 2
                Else
                    r.Add(New Tok("o"c, c.ToString())) : i += 1
                End If
            End If
        End While
        Return r
    End Function

    ''' <summary>The index of the ")" that closes the "(" at open (the last token when none does).</summary>
    Function ClosingParen(t As List(Of Tok), open As Integer) As Integer
        Dim d = 0
        For i = open To t.Count - 1
            If t(i).Kind = "o"c AndAlso t(i).Text = "(" Then d += 1
            If t(i).Kind = "o"c AndAlso t(i).Text = ")" Then d -= 1 : If d = 0 Then Return i
        Next
        Return t.Count - 1
    End Function

    ''' <summary>Splits at top-level commas between from and before to (exclusive).</summary>
    Function SplitComma(t As List(Of Tok), from As Integer, [to] As Integer) As List(Of List(Of Tok))
        Dim r As New List(Of List(Of Tok)) From {New List(Of Tok)}, d = 0
        For i = from To [to] - 1
            If t(i).Kind = "o"c Then
                If t(i).Text = "(" Then d += 1
                If t(i).Text = ")" Then d -= 1
                If t(i).Text = "," AndAlso d = 0 Then r.Add(New List(Of Tok)) : Continue For
            End If
            r(r.Count - 1).Add(t(i))
        Next
        Return r
    End Function

    ''' <summary>Splits a batch into statements (at ';' or at a statement key word on top level).</summary>
    Function SplitStatements(t As List(Of Tok)) As List(Of List(Of Tok))
        Dim r As New List(Of List(Of Tok)), cur As New List(Of Tok), d = 0
        For Each k In t
            If k.Kind = "o"c AndAlso k.Text = ";" AndAlso d = 0 Then
                If cur.Count > 0 Then r.Add(cur) : cur = New List(Of Tok)
                Continue For
            End If
            If k.Kind = "o"c AndAlso k.Text = "(" Then d += 1
            If k.Kind = "o"c AndAlso k.Text = ")" Then d -= 1
            Dim u = k.Upper
            If d = 0 AndAlso cur.Count > 0 AndAlso k.Kind = "w"c AndAlso Starters.Contains(u) Then
                Dim first = cur(0).Upper, prev = cur(cur.Count - 1).Upper, has = Function(w As String) cur.Any(Function(x) x.Upper = w)
                Dim split = Not {"ON", "UNION", "ALL", "EXCEPT", "INTERSECT", "INSERT"}.Contains(prev)
                If {"GRANT", "REVOKE", "DENY"}.Contains(first) AndAlso Not (has("TO") OrElse has("FROM")) Then split = False
                If first = "INSERT" AndAlso u = "SELECT" AndAlso Not has("VALUES") Then split = False
                If u = "SET" AndAlso (first = "UPDATE" OrElse first = "ALTER") Then split = False
                If first = "ALTER" AndAlso (u = "DROP" OrElse u = "ALTER") Then split = False
                If first = "CREATE" AndAlso u = "SELECT" AndAlso has("VIEW") Then split = False
                If first = "WITH" Then split = False
                If split Then r.Add(cur) : cur = New List(Of Tok)
            End If
            cur.Add(k)
        Next
        If cur.Count > 0 Then r.Add(cur)
        Return r
    End Function

    ''' <summary>Renders tokens as SQLite text: [x] to "x", dbo. dropped, TOP to LIMIT, ISNULL, identity, string +.</summary>
    Function ToSqlite(t As List(Of Tok)) As String
        Dim sb As New StringBuilder, d = 0, lim As New Dictionary(Of Integer, String), i = 0
        While i < t.Count
            Dim k = t(i), u = k.Upper
            Dim nextIs = Function(j As Integer, s As String) j < t.Count AndAlso (t(j).Text = s OrElse t(j).Upper = s)
            If k.IsName() AndAlso nextIs(i + 1, ".") AndAlso (k.Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) OrElse (i + 2 < t.Count AndAlso t(i + 2).IsName() AndAlso t(i + 2).Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso nextIs(i + 3, "."))) Then
                i += If(k.Text.Equals("dbo", StringComparison.OrdinalIgnoreCase), 2, 4) : Continue While
            End If
            If k.Kind = "o"c AndAlso k.Text = "(" Then
                d += 1 : sb.Append("(")
            ElseIf k.Kind = "o"c AndAlso k.Text = ")" Then
                If lim.ContainsKey(d) Then sb.Append(" LIMIT " & lim(d)) : lim.Remove(d)
                d -= 1 : sb.Append(")")
            ElseIf u = "TOP" AndAlso i > 0 AndAlso {"SELECT", "DISTINCT", "ALL"}.Contains(t(i - 1).Upper) Then
                If nextIs(i + 1, "(") Then lim(d) = t(i + 2).Sqlite() : i += 3 Else lim(d) = t(i + 1).Sqlite() : i += 1
                ' TOP n PERCENT is read as LIMIT n here, so TOP 10 PERCENT returns at most 10
                ' rows. SQL Server returns ten percent of the result rows instead.
                If nextIs(i + 1, "PERCENT") Then i += 1
            ElseIf u = "ISNULL" AndAlso nextIs(i + 1, "(") Then
                sb.Append("ifnull")
            ElseIf u = "@@IDENTITY" Then
                sb.Append("last_insert_rowid()")
            ElseIf u = "SCOPE_IDENTITY" Then
                ' SCOPE_IDENTITY() and @@IDENTITY both become last_insert_rowid() here, so they
                ' always give the same value. In SQL Server, SCOPE_IDENTITY leaves out identity
                ' values made by triggers in other scopes.
                sb.Append("last_insert_rowid")
            ElseIf u = "CLUSTERED" OrElse u = "NONCLUSTERED" Then
            ElseIf u = "WITH" AndAlso nextIs(i + 1, "(") AndAlso nextIs(i + 2, "NOLOCK") Then
                i = ClosingParen(t, i + 1)
            ElseIf k.Kind = "o"c AndAlso k.Text = "+" AndAlso ((i > 0 AndAlso t(i - 1).Kind = "s"c) OrElse (i + 1 < t.Count AndAlso t(i + 1).Kind = "s"c)) Then
                sb.Append("||")
            Else
                sb.Append(k.Sqlite())
            End If
            sb.Append(" "c)
            i += 1
        End While
        If lim.ContainsKey(0) Then sb.Append(" LIMIT " & lim(0))
        Return sb.ToString()
    End Function

    Function WordToken(s As String) As Tok
        Return New Tok("w"c, s)
    End Function
End Module

''' <summary>One session's database: a SQLite file in the data folder, created (and initialised) on first use.</summary>
Class Db
    Implements IDisposable
    Public NoCount As Boolean
    Private ReadOnly Connection As SqliteConnection

    Sub New(name As String, login As String)
        SyncLock Gate
            Dim file = Path.Combine(DataDir, name & ".sqlite"), isNew = Not IO.File.Exists(file)
            Connection = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = file, .Pooling = False}.ToString())
            Connection.Open()
            Connection.CreateCollation("CI_AS", AddressOf CiCompare)
            ' LIKE here is always case-insensitive and ignores column collations, so a column
            ' declared with a _CS collation still matches LIKE regardless of case. SQL Server
            ' follows the column's case-sensitive collation.
            Connection.CreateFunction(Of Object, Object, Object)("like", Function(p, v) TLike(p, v, ""))
            Connection.CreateFunction(Of Object, Object, Object, Object)("like", Function(p, v, e) TLike(p, v, ToStr(e)))
            Connection.CreateFunction(Of Object, Object)("lower", Function(x) If(TypeOf x Is String, CStr(x).ToLowerInvariant(), x))
            Connection.CreateFunction(Of Object, Object)("upper", Function(x) If(TypeOf x Is String, CStr(x).ToUpperInvariant(), x))
            Connection.CreateFunction(Of Object, Object)("len", Function(x) If(TypeOf x Is DBNull OrElse x Is Nothing, Nothing, CObj(CLng(ToStr(x).TrimEnd(" "c).Length))))
            ' Only the two-argument form is registered, so a third start-position argument is not
            ' accepted. A NULL argument reads as empty text and gives 0 or 1, where SQL Server
            ' returns NULL.
            Connection.CreateFunction(Of Object, Object, Object)("charindex", Function(a, b) CLng(ToStr(b).IndexOf(ToStr(a), StringComparison.OrdinalIgnoreCase) + 1))
            For Each f In {"getdate", "sysdatetime", "current_timestamp"}
                Connection.CreateFunction(f, Function() DbFmt(DateTime.Now))
            Next
            Connection.CreateFunction("getutcdate", Function() DbFmt(DateTime.UtcNow))
            Connection.CreateFunction("newid", Function() Guid.NewGuid().ToString())
            Scalar("PRAGMA journal_mode=WAL; PRAGMA foreign_keys=ON; ATTACH DATABASE @p0 AS srv;" &
              "CREATE TABLE IF NOT EXISTS srv.logins(name TEXT PRIMARY KEY COLLATE CI_AS, sysadmin INTEGER NOT NULL DEFAULT 0);" &
              "CREATE TABLE IF NOT EXISTS main._principals(name TEXT PRIMARY KEY COLLATE CI_AS, type TEXT, login TEXT COLLATE CI_AS);" &
              "CREATE TABLE IF NOT EXISTS main._members(role TEXT COLLATE CI_AS, member TEXT COLLATE CI_AS, PRIMARY KEY(role, member));" &
              "CREATE TABLE IF NOT EXISTS main._grants(principal TEXT COLLATE CI_AS, obj TEXT COLLATE CI_AS, priv TEXT, PRIMARY KEY(principal, obj, priv));" &
              "INSERT OR IGNORE INTO srv.logins(name) VALUES(@p1);", Path.Combine(DataDir, "_server.sqlite"), login)
            If isNew Then
                Scalar("INSERT INTO _principals VALUES('dbo','U',@p0),('public','R',NULL),('db_owner','R',NULL),('db_datareader','R',NULL),('db_datawriter','R',NULL)", login)
                If InitScript IsNot Nothing Then
                    For Each batch In Regex.Split(IO.File.ReadAllText(InitScript), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                        Dim e = Run(batch, Nothing, New TdsWriter, False)
                        If e IsNot Nothing Then Console.WriteLine($"init {name}: {e}")
                    Next
                End If
            End If
        End SyncLock
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Connection.Dispose()
    End Sub

    ''' <summary>Runs SQL with positional parameters @p0, @p1 ... and returns the first value.</summary>
    Private Function Scalar(sql As String, ParamArray a() As Object) As Object
        Using cmd = Connection.CreateCommand()
            cmd.CommandText = sql
            For i = 0 To a.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, If(a(i), DBNull.Value))
            Next
            Using rd = cmd.ExecuteReader()
                Dim r = If(rd.Read(), rd.GetValue(0), Nothing)
                While rd.NextResult() : End While
                Return r
            End Using
        End Using
    End Function

    ''' <summary>Runs a batch (SQL_BATCH, or the statement of sp_executesql when rpc) and writes its tokens; returns the error text.</summary>
    Function Run(sql As String, prms As List(Of KeyValuePair(Of String, Object)), w As TdsWriter, rpc As Boolean) As String
        SyncLock Gate
            Dim stmts = SplitStatements(Lex(sql))
            If stmts.Count = 0 Then stmts.Add(New List(Of Tok))
            For i = 0 To stmts.Count - 1
                Try
                    Dim cmdType = 0, count = -1L
                    Exec(stmts(i), prms, w, cmdType, count)
                    w.Done(If(rpc, &HFF, &HFD), If(rpc OrElse i < stmts.Count - 1, 1, 0) Or If(count >= 0 AndAlso Not NoCount, &H10, 0), cmdType, Math.Max(count, 0))
                Catch ex As Exception
                    Dim e = ToSqlErr(ex)
                    w.Err(e.Num, 16, e.Message)
                    w.Done(If(rpc, &HFE, &HFD), 2, 0, 0)
                    ' The first failing statement ends the whole batch here. SQL Server, with
                    ' XACT_ABORT off, goes on after statement-level errors such as a duplicate
                    ' key, so the later statements of the batch would still run there.
                    Return e.Message
                End Try
            Next
            If rpc Then w.U8(&H79) : w.I32(0) : w.Done(&HFE, 0, 0, 0)
        End SyncLock
        Return Nothing
    End Function

    ''' <summary>An RPC call of a procedure other than sp_executesql.</summary>
    Sub RunProc(name As String, prms As List(Of KeyValuePair(Of String, Object)), w As TdsWriter)
        SyncLock Gate
            Try
                Proc(name, prms)
                w.U8(&H79) : w.I32(0) : w.Done(&HFE, 0, 0, 0)
            Catch ex As Exception
                Dim e = ToSqlErr(ex)
                w.Err(e.Num, 16, e.Message) : w.Done(&HFE, 2, 0, 0)
            End Try
        End SyncLock
    End Sub

    Private Shared Function ToSqlErr(ex As Exception) As SqlErr
        If TypeOf ex Is SqlErr Then Return CType(ex, SqlErr)
        Dim m = ex.Message, g = Function(rx As String) Regex.Match(m, rx).Groups(1).Value
        Dim se = TryCast(ex, SqliteException)
        If se Is Nothing Then Return New SqlErr(If(m.StartsWith("Must add values"), 8178, 50000), m)
        m = Regex.Replace(m, "^SQLite Error \d+: '(.*)'\.?$", "$1", RegexOptions.Singleline)
        Select Case se.SqliteExtendedErrorCode
            Case 1555, 2067 : Return New SqlErr(2627, $"Violation of {If(se.SqliteExtendedErrorCode = 1555, "PRIMARY KEY", "UNIQUE KEY")} constraint. Cannot insert duplicate key in object 'dbo.{g(": ([^.,]+)")}'. ({m})")
            Case 787, 275 : Return New SqlErr(547, $"The statement conflicted with a {If(se.SqliteExtendedErrorCode = 787, "FOREIGN KEY", "CHECK")} constraint. ({m})")
            Case 1299 : Return New SqlErr(515, $"Cannot insert the value NULL into column '{g("\.(\S+)$")}', table '{g(": ([^.]+)")}'; column does not allow nulls. INSERT fails.")
        End Select
        If m.Contains("no such table") Then Return New SqlErr(208, $"Invalid object name '{g("no such table: (\S+)")}'.")
        If m.Contains("no such column") Then Return New SqlErr(207, $"Invalid column name '{g("no such column: (\S+)")}'.")
        If m.Contains("syntax error") Then Return New SqlErr(102, $"Incorrect syntax near '{g("near ""(.*)""")}'.")
        If m.Contains("already exists") Then Return New SqlErr(2714, $"There is already an object named '{g(" (\S+) already exists")}' in the database.")
        Return New SqlErr(50000, m)
    End Function

    ''' <summary>Executes one statement; count stays -1 when it has no row count.</summary>
    Private Sub Exec(t As List(Of Tok), prms As List(Of KeyValuePair(Of String, Object)), w As TdsWriter, ByRef cmdType As Integer, ByRef count As Long)
        If t.Count = 0 Then Return
        Dim u0 = t(0).Upper, u1 = If(t.Count > 1, t(1).Upper, "")
        Select Case True
            Case u0 = "SET"
                ' Any SET option other than NOCOUNT is accepted and ignored here.
                If u1 = "NOCOUNT" Then NoCount = t(2).Upper = "ON"
            ' Here USE does not change the database, PRINT sends no message and CREATE DATABASE
            ' creates nothing. SQL Server switches the database context, returns an informational
            ' message and creates the database.
            Case u0 = "USE", u0 = "PRINT", u0 = "CREATE" AndAlso u1 = "DATABASE"
            Case u0 = "BEGIN", u0 = "COMMIT", u0 = "ROLLBACK"
                ' Only the bare first word is run, so TRAN or a transaction name is dropped. A
                ' BEGIN inside an open transaction fails in SQLite, whereas SQL Server nests it
                ' and raises @@TRANCOUNT.
                Scalar(u0)
            Case u0 = "EXEC", u0 = "EXECUTE", u0.StartsWith("SP_")
                Dim p = If(u0.StartsWith("SP_"), 0, 1), args As New List(Of KeyValuePair(Of String, Object))
                For Each a In SplitComma(t, p + 1, t.Count)
                    If a.Count = 0 Then Continue For
                    Dim v = a(a.Count - 1)
                    args.Add(New KeyValuePair(Of String, Object)(If(a.Count > 2 AndAlso a(0).Kind = "p"c, a(0).Text, ""), If(v.Upper = "NULL", Nothing, v.Text)))
                Next
                Proc(t(p).Text, args)
            Case u0 = "GRANT", u0 = "REVOKE", u0 = "DENY"
                Grant(t)
            Case (u0 = "CREATE" OrElse u0 = "DROP") AndAlso (u1 = "LOGIN" OrElse u1 = "USER" OrElse u1 = "ROLE")
                Principal(u0, u1, t(2).Text, t)
            Case u0 = "ALTER" AndAlso u1 = "ROLE"
                RoleMember(t(2).Text, t(5).Text, t(3).Upper = "ADD")
            Case u0 = "ALTER" AndAlso u1 = "SERVER"
                SrvRole(t(6).Text, t(3).Text, t(4).Upper = "ADD")
            Case u0 = "CREATE" AndAlso u1 = "TABLE"
                CreateTable(t)
            Case u0 = "ALTER" AndAlso u1 = "TABLE" AndAlso t.Count > 3 AndAlso t.FindIndex(Function(x) x.Upper = "ADD") > 0
                Dim a = t.FindIndex(Function(x) x.Upper = "ADD"), ids As New List(Of String)
                For Each item In SplitComma(t, a + 1, t.Count)
                    If item.Count > 0 AndAlso {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK"}.Contains(item(0).Upper) Then Throw New SqlErr(50000, "ALTER TABLE ADD CONSTRAINT is not supported by the SQL Server stand-in.")
                    Dim def = t.Take(a).Concat({WordToken("ADD"), WordToken("COLUMN")}).Concat(ColDef(item, t(a - 1).Text, ids)).ToList()
                    Scalar(ToSqlite(def))
                Next
            Case Else
                If (u0 = "DELETE" AndAlso u1 <> "FROM") OrElse (u0 = "INSERT" AndAlso u1 <> "INTO") Then t.Insert(1, WordToken(If(u0 = "DELETE", "FROM", "INTO")))
                ' Everything after the closing parenthesis of the key list is dropped. INCLUDE
                ' columns, a filtering WHERE and WITH options of CREATE INDEX therefore have no
                ' effect here, unlike in SQL Server.
                If u0 = "CREATE" AndAlso t.Any(Function(x) x.Upper = "INDEX") Then t = t.Take(ClosingParen(t, t.FindIndex(Function(x) x.Text = "(")) + 1).ToList()
                Query(ToSqlite(t), prms, w, cmdType, count)
                If cmdType = &HC1 Then Return
                cmdType = If(u0 = "INSERT", &HC3, If(u0 = "DELETE", &HC4, If(u0 = "UPDATE", &HC5, 0)))
                If cmdType = 0 Then count = -1
        End Select
    End Sub

    Private Sub Query(sql As String, prms As List(Of KeyValuePair(Of String, Object)), w As TdsWriter, ByRef cmdType As Integer, ByRef count As Long)
        Using cmd = Connection.CreateCommand()
            cmd.CommandText = sql
            If prms IsNot Nothing Then
                For Each p In prms
                    Dim n = p.Key.ToLowerInvariant()
                    If n <> "" AndAlso Not cmd.Parameters.Contains(n) Then cmd.Parameters.AddWithValue(n, If(p.Value, DBNull.Value))
                Next
            End If
            Using rd = cmd.ExecuteReader()
                If rd.FieldCount > 0 Then
                    count = WriteResult(rd, w) : cmdType = &HC1
                Else
                    While rd.NextResult() : End While
                    count = rd.RecordsAffected
                End If
            End Using
        End Using
    End Sub

    ''' <summary>Writes COLMETADATA and ROW tokens; column types from the declared types, else from the values.</summary>
    Private Function WriteResult(rd As SqliteDataReader, w As TdsWriter) As Long
        Dim n = rd.FieldCount, rows As New List(Of Object()), decl(n - 1) As String
        Dim getDecl = Sub()
                          For i = 0 To n - 1
                              Try
                                  decl(i) = rd.GetDataTypeName(i).Split("("c)(0).Trim()
                              Catch
                                  decl(i) = ""
                              End Try
                              If {"INTEGER", "REAL", "TEXT", "BLOB"}.Contains(decl(i)) Then decl(i) = ""
                          Next
                      End Sub
        While rd.Read()
            If rows.Count = 0 Then getDecl()
            Dim v(n - 1) As Object
            rd.GetValues(v) : rows.Add(v)
        End While
        If rows.Count = 0 Then getDecl()
        Dim kinds(n - 1) As String, plp(n - 1) As Boolean
        w.U8(&H81) : w.U16(n)
        For i = 0 To n - 1
            Dim k = Kind(decl(i).ToLowerInvariant())
            If k = "" Then
                For Each r In rows
                    Dim v = r(i), kk = ""
                    If TypeOf v Is Long Then kk = If(CLng(v) = CInt(Math.Max(Math.Min(CLng(v), Integer.MaxValue), Integer.MinValue)), "i4", "i8")
                    If TypeOf v Is Double Then kk = "flt"
                    If TypeOf v Is String Then kk = If(DateRx.IsMatch(CStr(v)), "dt", "str")
                    If TypeOf v Is Byte() Then kk = "bin"
                    If kk = "" OrElse kk = k Then Continue For
                    If k = "" Then
                        k = kk
                    ElseIf {"i4", "i8"}.Contains(k) AndAlso {"i4", "i8"}.Contains(kk) Then
                        k = "i8"
                    ElseIf {"i4", "i8", "flt"}.Contains(k) AndAlso {"i4", "i8", "flt"}.Contains(kk) Then
                        k = "flt"
                    Else
                        k = "str"
                    End If
                Next
                If k = "" Then k = "i4"
            End If
            kinds(i) = k
            Dim ci = i
            plp(i) = rows.Any(Function(r) (TypeOf r(ci) Is String AndAlso CStr(r(ci)).Length > 4000) OrElse (TypeOf r(ci) Is Byte() AndAlso CType(r(ci), Byte()).Length > 8000))
            w.I32(0) : w.U16(1)
            Select Case k
                Case "i1", "i2", "i4", "i8" : w.U8(&H26) : w.U8(Size(k))
                Case "bit" : w.U8(&H68) : w.U8(1)
                Case "flt" : w.U8(&H6D) : w.U8(8)
                Case "dt" : w.U8(&H6F) : w.U8(8)
                Case "guid" : w.U8(&H24) : w.U8(16)
                Case "bin" : w.U8(&HA5) : w.U16(If(plp(i), &HFFFF, 8000))
                Case Else : w.U8(&HE7) : w.U16(If(plp(i), &HFFFF, 8000)) : w.Raw(Collation)
            End Select
            w.BStr(rd.GetName(i))
        Next
        For Each r In rows
            w.U8(&HD1)
            For i = 0 To n - 1
                Dim b = Encode(kinds(i), r(i))
                If kinds(i) = "str" OrElse kinds(i) = "bin" Then
                    If b Is Nothing Then
                        If plp(i) Then w.I64(-1) Else w.U16(&HFFFF)
                    ElseIf plp(i) Then
                        w.I64(b.Length)
                        If b.Length > 0 Then w.I32(b.Length) : w.Raw(b)
                        w.I32(0)
                    Else
                        w.U16(b.Length) : w.Raw(b)
                    End If
                Else
                    w.U8(If(b Is Nothing, 0, b.Length))
                    If b IsNot Nothing Then w.Raw(b)
                End If
            Next
        Next
        Return rows.Count
    End Function

    Private Shared Function Kind(d As String) As String
        Select Case d
            Case "tinyint" : Return "i1"
            Case "smallint" : Return "i2"
            Case "int", "integer" : Return "i4"
            Case "bigint" : Return "i8"
            Case "bit" : Return "bit"
            ' Decimal, numeric, money and smallmoney columns are sent as 8-byte float. Clients get
            ' a double where SQL Server sends an exact decimal or money value.
            Case "float", "real", "double", "double precision", "decimal", "numeric", "money", "smallmoney" : Return "flt"
            ' Date and datetime2 columns are sent as the older datetime type, whose time Encode
            ' rounds to 1/300 second. SQL Server sends each of them as its own type.
            Case "datetime", "datetime2", "smalldatetime", "date" : Return "dt"
            Case "uniqueidentifier" : Return "guid"
            Case "binary", "varbinary", "image", "timestamp", "rowversion" : Return "bin"
            Case "" : Return ""
            Case Else : Return "str"
        End Select
    End Function

    Private Shared Function Size(k As String) As Integer
        Return If(k = "i1", 1, If(k = "i2", 2, If(k = "i4", 4, 8)))
    End Function

    ''' <summary>The value bytes of one column value (Nothing for NULL or an unconvertible value).</summary>
    Private Shared Function Encode(k As String, v As Object) As Byte()
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        Try
            Select Case k
                Case "i1", "i2", "i4", "i8"
                    Dim l = Convert.ToInt64(If(TypeOf v Is String, Double.Parse(CStr(v), CultureInfo.InvariantCulture), v))
                    Return BitConverter.GetBytes(l).Take(Size(k)).ToArray()
                Case "bit" : Return {CByte(If(Convert.ToDouble(v, CultureInfo.InvariantCulture) <> 0, 1, 0))}
                Case "flt" : Return BitConverter.GetBytes(Convert.ToDouble(v, CultureInfo.InvariantCulture))
                Case "dt"
                    Dim d = DateTime.Parse(CStr(v), CultureInfo.InvariantCulture)
                    Dim days = (d.Date - New DateTime(1900, 1, 1)).Days, t = CLng(Math.Round(d.TimeOfDay.Ticks * 3 / 100000.0))
                    If t >= 25920000 Then days += 1 : t = 0
                    Return BitConverter.GetBytes(days).Concat(BitConverter.GetBytes(CUInt(t))).ToArray()
                Case "guid" : Return If(TypeOf v Is Byte(), New Guid(CType(v, Byte())), Guid.Parse(CStr(v))).ToByteArray()
                Case "bin" : Return If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.Unicode.GetBytes(ToStr(v)))
                Case Else : Return Encoding.Unicode.GetBytes(ToStr(v))
            End Select
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is ArgumentException
            Return Nothing
        End Try
    End Function

    ''' <summary>CREATE TABLE with SQL Server types: kept as declared types, text columns get COLLATE CI_AS, IDENTITY by trigger.</summary>
    Private Sub CreateTable(t As List(Of Tok))
        Dim p = t.FindIndex(Function(x) x.Text = "("), e = ClosingParen(t, p), name = t(p - 1).Text, ids As New List(Of String)
        Dim out = t.Take(p + 1).ToList()
        For Each item In SplitComma(t, p + 1, e)
            ' Inline INDEX definitions inside CREATE TABLE are skipped, so no index is made,
            ' whereas SQL Server creates them.
            If item.Count = 0 OrElse item(0).Upper = "INDEX" Then Continue For
            If out.Count > p + 1 Then out.Add(New Tok("o"c, ","))
            If {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK"}.Contains(item(0).Upper) Then out.AddRange(Clean(item)) Else out.AddRange(ColDef(item, name, ids))
        Next
        out.Add(New Tok("o"c, ")"))
        Scalar(ToSqlite(out))
        For Each col In ids
            Dim q = """" & name.Replace("""", """""") & """", qc = """" & col.Replace("""", """""") & """"
            Scalar($"CREATE TRIGGER ""{name.Replace("""", "")}__identity"" AFTER INSERT ON {q} FOR EACH ROW WHEN NEW.{qc} IS NULL BEGIN UPDATE {q} SET {qc} = NEW.rowid WHERE rowid = NEW.rowid; END")
        Next
    End Sub

    ''' <summary>Drops WITH (...), ON [filegroup] and SQL Server-only key words.</summary>
    Private Shared Function Clean(it As List(Of Tok)) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0
        While i < it.Count
            Dim u = it(i).Upper, nu = If(i + 1 < it.Count, it(i + 1).Upper, "")
            If u = "WITH" AndAlso i + 1 < it.Count AndAlso it(i + 1).Text = "(" Then
                i = ClosingParen(it, i + 1)
            ElseIf u = "ON" AndAlso nu <> "DELETE" AndAlso nu <> "UPDATE" Then
                i += 1
            ElseIf Not {"CLUSTERED", "NONCLUSTERED", "ROWGUIDCOL", "SPARSE"}.Contains(u) Then
                r.Add(it(i))
            End If
            i += 1
        End While
        Return r
    End Function

    Private Shared Function ColDef(item As List(Of Tok), table As String, ids As List(Of String)) As List(Of Tok)
        Dim it = Clean(item), r As New List(Of Tok) From {it(0)}, i = 1, typ = ""
        Dim ident = it.Any(Function(x) x.Upper = "IDENTITY")
        If it.Count > 1 AndAlso it(1).IsName() Then
            typ = it(1).Text.ToLowerInvariant() : r.Add(WordToken(it(1).Text)) : i = 2
            If i < it.Count AndAlso it(i).Text = "(" Then
                Dim e = ClosingParen(it, i)
                If Not it.Skip(i).Take(e - i).Any(Function(x) x.Upper = "MAX") Then r.AddRange(it.GetRange(i, e - i + 1))
                i = e + 1
            End If
        End If
        If ident Then ids.Add(it(0).Text)
        If {"char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname", "uniqueidentifier", "xml"}.Contains(typ) AndAlso Not it.Any(Function(x) x.Upper = "COLLATE") Then r.Add(WordToken("COLLATE")) : r.Add(WordToken("CI_AS"))
        While i < it.Count
            Dim u = it(i).Upper
            If u = "IDENTITY" Then
                ' The IDENTITY(seed, increment) arguments are skipped. Values come from the rowid
                ' through the trigger, and only when the insert leaves the column NULL. An
                ' explicit value is therefore taken without SET IDENTITY_INSERT, which SQL Server
                ' would reject.
                If i + 1 < it.Count AndAlso it(i + 1).Text = "(" Then i = ClosingParen(it, i + 1)
            ElseIf u = "NOT" AndAlso ident AndAlso i + 1 < it.Count AndAlso it(i + 1).Upper = "NULL" Then
                i += 1
            ElseIf u = "COLLATE" AndAlso i + 1 < it.Count Then
                ' A collation name containing _CS becomes BINARY and every other one becomes
                ' CI_AS. An accent-insensitive collation ending in _CI_AI therefore still compares
                ' accents here, unlike in SQL Server.
                r.Add(it(i)) : r.Add(WordToken(If(it(i + 1).Text.ToUpperInvariant().Contains("_CS"), "BINARY", "CI_AS"))) : i += 1
            ElseIf u = "DEFAULT" AndAlso i + 2 < it.Count AndAlso it(i + 1).Kind = "w"c AndAlso it(i + 2).Text = "(" Then
                Dim e = ClosingParen(it, i + 2)
                r.Add(it(i)) : r.Add(New Tok("o"c, "(")) : r.AddRange(it.GetRange(i + 1, e - i)) : r.Add(New Tok("o"c, ")")) : i = e
            Else
                r.Add(it(i))
            End If
            i += 1
        End While
        Return r
    End Function

    ' ---- security catalogue ----

    Private Function Exists(sql As String, name As String) As Boolean
        Return Scalar(sql, name) IsNot Nothing
    End Function

    Private Sub Principal(op As String, kind As String, name As String, t As List(Of Tok))
        Select Case op & " " & kind
            Case "CREATE LOGIN"
                If Exists("SELECT 1 FROM srv.logins WHERE name=@p0", name) Then Throw New SqlErr(15025, $"The server principal '{name}' already exists.")
                Scalar("INSERT INTO srv.logins(name) VALUES(@p0)", name)
            Case "DROP LOGIN"
                If Not Exists("DELETE FROM srv.logins WHERE name=@p0 RETURNING 1", name) Then Throw New SqlErr(15151, $"Cannot drop the login '{name}', because it does not exist or you do not have permission.")
            Case "CREATE USER"
                If Exists("SELECT 1 FROM _principals WHERE name=@p0", name) Then Throw New SqlErr(15023, $"User, group, or role '{name}' already exists in the current database.")
                Dim l = t.FindIndex(Function(x) x.Upper = "LOGIN"), login = If(l > 0, If(t(l - 1).Upper = "WITHOUT", Nothing, t(l + 1).Text), name)
                If login IsNot Nothing Then
                    If Not Exists("SELECT 1 FROM srv.logins WHERE name=@p0", login) Then
                        If Not login.Contains("\") Then Throw New SqlErr(15007, $"'{login}' is not a valid login or you do not have permission.")
                        Scalar("INSERT INTO srv.logins(name) VALUES(@p0)", login) ' a Windows principal: known to the domain
                    End If
                    If Exists("SELECT 1 FROM _principals WHERE login=@p0", login) Then Throw New SqlErr(15063, "The login already has an account under a different user name.")
                End If
                Scalar("INSERT INTO _principals VALUES(@p0,'U',@p1)", name, login)
            Case "DROP USER", "DROP ROLE"
                If Not Exists($"DELETE FROM _principals WHERE name=@p0 AND type='{kind(0)}' RETURNING 1", name) Then Throw New SqlErr(15151, $"Cannot drop the {kind.ToLowerInvariant()} '{name}', because it does not exist or you do not have permission.")
                Scalar("DELETE FROM _members WHERE member=@p0 OR role=@p0", name)
            Case "CREATE ROLE"
                If Exists("SELECT 1 FROM _principals WHERE name=@p0", name) Then Throw New SqlErr(15023, $"User, group, or role '{name}' already exists in the current database.")
                Scalar("INSERT INTO _principals VALUES(@p0,'R',NULL)", name)
        End Select
    End Sub

    Private Sub Grant(t As List(Of Tok))
        Dim onI = t.FindIndex(Function(x) x.Upper = "ON"), toI = t.FindIndex(Function(x) x.Upper = "TO" OrElse x.Upper = "FROM")
        ' DENY statements, and GRANT or REVOKE without ON (database-level permissions), record
        ' nothing here. SQL Server stores a DENY, which overrides grants.
        If onI < 0 OrElse toI < onI OrElse t(0).Upper = "DENY" Then Return
        Dim obj = t.Take(toI).Last(Function(x) x.IsName()).Text
        Dim privs = t.Skip(1).Take(onI - 1).Where(Function(x) x.Kind = "w"c AndAlso x.Upper <> "PRIVILEGES").Select(Function(x) x.Upper)
        For Each pr In t.Skip(toI + 1).TakeWhile(Function(x) x.Upper <> "WITH" AndAlso x.Upper <> "CASCADE" AndAlso x.Upper <> "AS").Where(Function(x) x.IsName())
            For Each priv In privs
                Scalar(If(t(0).Upper = "GRANT", "INSERT OR IGNORE INTO _grants VALUES(@p0,@p1,@p2)", "DELETE FROM _grants WHERE principal=@p0 AND obj=@p1 AND priv=@p2"), pr.Text, obj, priv)
            Next
        Next
    End Sub

    Private Sub RoleMember(role As String, member As String, add As Boolean)
        If Not Exists("SELECT 1 FROM _principals WHERE name=@p0 AND type='R'", role) Then Throw New SqlErr(15151, $"Cannot alter the role '{role}', because it does not exist or you do not have permission.")
        If Not Exists("SELECT 1 FROM _principals WHERE name=@p0", member) Then Throw New SqlErr(15151, $"Cannot {If(add, "add", "drop")} the principal '{member}', because it does not exist or you do not have permission.")
        Scalar(If(add, "INSERT OR IGNORE INTO _members VALUES(@p0,@p1)", "DELETE FROM _members WHERE role=@p0 AND member=@p1"), role, member)
    End Sub

    Private Sub SrvRole(login As String, role As String, add As Boolean)
        If Not Exists("SELECT 1 FROM srv.logins WHERE name=@p0", login) Then Throw New SqlErr(15007, $"'{login}' is not a valid login or you do not have permission.")
        ' Only sysadmin membership is stored; adding a login to or dropping it from any other
        ' server role succeeds with no effect. SQL Server records membership in every fixed server
        ' role.
        If role.Equals("sysadmin", StringComparison.OrdinalIgnoreCase) Then Scalar("UPDATE srv.logins SET sysadmin=@p1 WHERE name=@p0", login, If(add, 1, 0))
    End Sub

    Private Sub Proc(name As String, args As List(Of KeyValuePair(Of String, Object)))
        Dim arg = Function(pos As Integer, key As String) As String
                      Dim named = args.Where(Function(a) a.Key.TrimStart("@"c).Equals(key, StringComparison.OrdinalIgnoreCase)).ToList()
                      If named.Count > 0 Then Return Convert.ToString(named(0).Value)
                      Dim plain = args.Where(Function(a) a.Key = "").ToList()
                      Return If(pos < plain.Count, Convert.ToString(plain(pos).Value), Nothing)
                  End Function
        Select Case name.Substring(name.LastIndexOf("."c) + 1).ToLowerInvariant()
            Case "sp_addrolemember", "sp_droprolemember"
                RoleMember(arg(0, "rolename"), arg(1, "membername"), name.ToLowerInvariant().EndsWith("sp_addrolemember"))
            Case "sp_addsrvrolemember", "sp_dropsrvrolemember"
                SrvRole(arg(0, "loginame"), arg(1, "rolename"), name.ToLowerInvariant().EndsWith("sp_addsrvrolemember"))
            Case Else
                Throw New SqlErr(2812, $"Could not find stored procedure '{name}'.")
        End Select
    End Sub
End Class
