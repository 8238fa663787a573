' Stands in for Microsoft SQL Server's query engine: runs T-SQL batches on SQLite, one file per database
' (<name>.db in the data folder). Each statement is rewritten on its way to SQLite; the T-SQL types are kept
' in SQLite's declared column types ("decimal_18_2 real", "datetime text", "bigint int identity") so that
' results are typed as SQL Server types them.
Imports System.Text.RegularExpressions

Public Class SqlError
    Inherits Exception
    Public ReadOnly Number As Integer
    Public Sub New(number As Integer, message As String)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class

Public Class Result
    Public Names(), Types() As String
    Public Rows As New List(Of Object())
End Class

Public Class Tok
    Public Kind As Char          ' w word, q [quoted] name, s 'string', n number, x 0x binary, v @variable, o operator
    Public Text As String
    Public Sub New(kind As Char, text As String)
        Me.Kind = kind : Me.Text = text
    End Sub
    Public Function W(word As String) As Boolean
        Return Kind = "w"c AndAlso Text.Equals(word, StringComparison.OrdinalIgnoreCase)
    End Function
    Public Function O(op As String) As Boolean
        Return Kind = "o"c AndAlso Text = op
    End Function
    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = "w"c OrElse Kind = "q"c
        End Get
    End Property
    Public Function Sql() As String
        Select Case Kind
            Case "q"c : Return Engine.Q(Text)
            Case "s"c : Return "'" & Text.Replace("'", "''") & "'"
            Case "x"c : Return "X'" & Text & "'"
            Case Else : Return Text
        End Select
    End Function
    Public Function TSql() As String
        Select Case Kind
            Case "q"c : Return "[" & Text.Replace("]", "]]") & "]"
            Case "s"c : Return "N'" & Text.Replace("'", "''") & "'"
            Case "x"c : Return "0x" & Text
            Case Else : Return Text
        End Select
    End Function
End Class

Public Class Engine
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private Const GetDate = "strftime('%Y-%m-%d %H:%M:%f','now','localtime')"
    Private Shared ReadOnly CanonRx As New Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3}$")
    Private Shared ReadOnly Starts As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "DECLARE", "SET", "IF", "ELSE", "BEGIN", "END", "DROP", "TRUNCATE",
        "EXEC", "EXECUTE", "CREATE", "ALTER", "USE"}
    Private ReadOnly folder As String
    Private conn As SqliteConnection
    Private vars As Dictionary(Of String, Object)
    Private ReadOnly used As New HashSet(Of String)
    Private dateCols As HashSet(Of String)
    Private ReadOnly varTypes As New Dictionary(Of String, String)   ' DECLAREd type of a variable, as a declared column type
    Public Database As String
    Public ReadOnly Out As New List(Of Object)           ' per statement: a Result, or the rows a DML statement touched

    Public Sub New(folder As String)
        Me.folder = folder
    End Sub

    ' ---- databases and transactions ----
    Private Function FileOf(name As String) As String
        Return Directory.GetFiles(folder).FirstOrDefault(Function(f) Path.GetExtension(f) = ".db" AndAlso
                                     Path.GetFileNameWithoutExtension(f).Equals(name, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function Open(name As String) As Boolean
        Dim file = FileOf(name)
        If file Is Nothing AndAlso name.Equals("master", StringComparison.OrdinalIgnoreCase) Then file = Path.Combine(folder, "master.db")
        If file Is Nothing Then Return False
        Close()
        conn = New SqliteConnection("Data Source=" & file & ";Pooling=False;Default Timeout=60")
        conn.Open()
        conn.CreateFunction(Of Object, Object)("tsql_date", Function(v) If(TypeOf v Is String, Canon(If(CStr(v).Trim() = "", New DateTime(1900, 1, 1), ToDate(v))), v), True)
        conn.CreateFunction(Of String, Object, Object, Object)("datediff", AddressOf DateDiff, True)
        conn.CreateFunction(Of Object)("tsql_convert", AddressOf ConvertTo, True)
        conn.CreateFunction(Of Object, Object)("len", Function(v) If(v Is Nothing OrElse v Is DBNull.Value, Nothing, CObj(CLng(ToText(v).TrimEnd(" "c).Length))), True)
        conn.CreateFunction(Of Object)("charindex", Function(a) CLng(ToText(a(1)).IndexOf(ToText(a(0)), If(a.Length > 2, CInt(a(2)) - 1, 0), StringComparison.OrdinalIgnoreCase) + 1), True)
        conn.CreateFunction(Of String, Long, String)("tsql_left", Function(s, n) s?.Substring(0, CInt(Math.Min(n, s.Length))), True)
        conn.CreateFunction(Of String, Long, String)("tsql_right", Function(s, n) s?.Substring(s.Length - CInt(Math.Min(n, s.Length))), True)
        For Each sql In {"PRAGMA journal_mode=WAL", "PRAGMA synchronous=NORMAL", "PRAGMA busy_timeout=60000",
                         "CREATE TABLE IF NOT EXISTS tsql_procedure(name TEXT PRIMARY KEY COLLATE NOCASE, body TEXT)",
                         "CREATE TEMP VIEW sysobjects AS SELECT rowid AS id, name, CASE type WHEN 'table' THEN 'U' ELSE 'V' END AS xtype " &
                         "FROM main.sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' AND name NOT LIKE 'tsql%' " &
                         "UNION ALL SELECT -rowid, name, 'P' FROM main.tsql_procedure",
                         "CREATE TEMP TABLE sysdatabases(name TEXT COLLATE NOCASE)"}
            Exe(sql)
        Next
        Database = Path.GetFileNameWithoutExtension(file)
        dateCols = Nothing
        Return True
    End Function

    Public Sub Close()
        conn?.Dispose()
    End Sub

    Public Sub Begin()
        Exe("BEGIN IMMEDIATE")
    End Sub

    Public Sub Commit()
        ' Nothing happens here when no transaction is open, whereas SQL Server answers a COMMIT
        ' that has no BEGIN TRANSACTION with error 3902, and a ROLLBACK with error 3903.
        If SQLitePCL.raw.sqlite3_get_autocommit(conn.Handle) = 0 Then Exe("COMMIT")
    End Sub

    Public Sub Rollback()
        If SQLitePCL.raw.sqlite3_get_autocommit(conn.Handle) = 0 Then Exe("ROLLBACK")
    End Sub

    ' ---- batches ----
    Public Sub Run(sql As String, variables As Dictionary(Of String, Object))
        Out.Clear()
        varTypes.Clear()
        vars = variables
        Dim list = Split(Tokenize(sql)), i = 0
        While i < list.Count
            Block(list, i, False)
        End While
    End Sub

    ' Runs the statement at list(i) (an IF with its branches, a BEGIN ... END) and moves i past it.
    Private Sub Block(list As List(Of List(Of Tok)), ByRef i As Integer, skip As Boolean)
        Dim st = list(i)
        i += 1
        If st(0).W("BEGIN") Then
            While i < list.Count AndAlso Not list(i)(0).W("END")
                Block(list, i, skip)
            End While
            i += 1
        ElseIf st(0).W("IF") Then
            Dim yes = Not skip AndAlso ToLong(One("SELECT CASE WHEN " & Rw(st, 1, st.Count) & " THEN 1 ELSE 0 END")) = 1
            If i < list.Count Then Block(list, i, skip OrElse Not yes)
            If i < list.Count AndAlso list(i)(0).W("ELSE") Then
                i += 1
                Block(list, i, skip OrElse yes)
            End If
        ElseIf Not skip Then
            Statement(st)
        End If
    End Sub

    Private Sub Statement(t As List(Of Tok))
        used.Clear()
        Dim n = t.Count
        Select Case t(0).Text.ToUpperInvariant()
            Case "SELECT", "WITH" : SelectStatement(t)              ' WITH: a common table expression before its SELECT
            Case "INSERT", "UPDATE", "DELETE"
                If t(0).W("INSERT") AndAlso Not t(1).W("INTO") Then t.Insert(1, New Tok("w"c, "INTO"))
                If t(0).W("DELETE") AndAlso Not t(1).W("FROM") Then t.Insert(1, New Tok("w"c, "FROM"))
                Out.Add(CLng(Exe(Rw(t, 0, t.Count))))
            Case "DECLARE"
                For Each r In Commas(t, 1, n)
                    Dim eq = Find(t, "=", r.Item1, r.Item2), type = t(r.Item1 + 1).Text.ToLowerInvariant()
                    If type = "decimal" OrElse type = "numeric" Then type &= If(r.Item1 + 2 < r.Item2 AndAlso t(r.Item1 + 2).O("("), "_" & Txt(t, r.Item1 + 3, r.Item1 + 6).Replace(",", "_"), "_18_0")
                    varTypes(Name(t(r.Item1))) = type & " var"
                    ' Declaring a variable a second time in a batch just overwrites its value in
                    ' this stub, unlike SQL Server, which rejects the batch with error 134.
                    vars(Name(t(r.Item1))) = If(eq < 0, DBNull.Value, Eval(t, eq + 1, r.Item2))
                Next
            Case "SET"                                           ' SET @v = expr; session options are accepted as they are
                ' A SET of a session option, such as NOCOUNT or DATEFORMAT, changes nothing in
                ' this stub, whereas SQL Server applies it to the session.
                If t(1).Kind = "v"c Then vars(Name(t(1))) = Eval(t, 3, n)
            Case "TRUNCATE" : Exe("DELETE FROM " & Rw(t, 2, n))
            Case "USE"
                If Not Open(t(1).Text) Then Throw New SqlError(911, "Database '" & t(1).Text & "' does not exist. Make sure that the name is entered correctly.")
            Case "DROP"
                If t(1).W("PROC") OrElse t(1).W("PROCEDURE") Then
                    ' Dropping a procedure that does not exist deletes no row and passes silently
                    ' here, whereas SQL Server raises error 3701.
                    Exe("DELETE FROM tsql_procedure WHERE name=" & New Tok("s"c, t(2).Text).Sql())
                Else
                    Exe(Rw(t, 0, n))
                End If
                dateCols = Nothing
            Case "CREATE" : Create(t)
            Case "ALTER"
                If t(1).W("TABLE") AndAlso n > 4 AndAlso t(3).W("ADD") AndAlso Not t(4).W("CONSTRAINT") Then
                    For Each r In Commas(t, 4, n)
                        Exe("ALTER TABLE " & Q(t(2).Text) & " ADD COLUMN " & Column(t, r.Item1, r.Item2, True))
                    Next
                    Triggers(t(2).Text)
                Else
                    Exe(Rw(t, 0, n))
                End If
                dateCols = Nothing
            Case "EXEC", "EXECUTE" : Exec(t)
            Case Else : Throw New SqlError(102, "Incorrect syntax near '" & t(0).Text & "'.")
        End Select
    End Sub

    Private Sub SelectStatement(t As List(Of Tok))
        Dim n = t.Count, into = Find(t, "INTO", 1, n), from = Find(t, "FROM", 1, n)
        If into > 0 AndAlso (from < 0 OrElse into < from) Then   ' SELECT ... INTO table FROM ...
            Dim table = t(into + 1).Text
            t.RemoveRange(into, 2)
            Exe("CREATE TABLE " & Q(table) & " AS " & Rw(t, 0, t.Count))
            Out.Add(ToLong(One("SELECT count(*) FROM " & Q(table))))
            dateCols = Nothing
            Return
        End If
        Dim targets As New List(Of String), depth = 0, j = 1   ' SELECT @v = expr, ...: no result set, the last row is kept
        While j < t.Count - 1 AndAlso Not (depth = 0 AndAlso t(j).W("FROM"))
            If t(j).O("(") Then depth += 1
            If t(j).O(")") Then depth -= 1
            If depth = 0 AndAlso t(j).Kind = "v"c AndAlso t(j + 1).O("=") Then
                targets.Add(Name(t(j)))
                t.RemoveRange(j, 2)
            Else
                j += 1
            End If
        End While
        Dim r = Query(Rw(t, 0, t.Count))
        If targets.Count = 0 Then
            For Each row In r.Rows                               ' converted before anything is sent: a value that does not convert is an error
                For i = 0 To row.Length - 1
                    If row(i) IsNot DBNull.Value Then row(i) = Typed(r.Types(i), row(i))
                Next
            Next
            Out.Add(r)
        ElseIf r.Rows.Count > 0 Then
            For k = 0 To targets.Count - 1
                vars(targets(k)) = r.Rows(r.Rows.Count - 1)(k)
            Next
        End If
    End Sub

    Private Sub Create(t As List(Of Tok))
        Dim n = t.Count, what = t(1).Text.ToUpperInvariant()
        If what = "DATABASE" Then
            Dim name = t(2).Text
            If FileOf(name) IsNot Nothing OrElse name.Equals("master", StringComparison.OrdinalIgnoreCase) Then
                Throw New SqlError(1801, "Database '" & name & "' already exists. Choose a different database name.")
            End If
            If name = "" OrElse name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then Throw New SqlError(102, "Incorrect syntax near '" & name & "'.")
            File.WriteAllBytes(Path.Combine(folder, name & ".db"), {})
        ElseIf what = "TABLE" Then
            Dim close = Match(t, 3), defs As New List(Of String)
            For Each r In Commas(t, 4, close)
                If {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK"}.Contains(t(r.Item1).Text.ToUpperInvariant()) Then
                    Dim e = r.Item1                               ' drop SQL Server's storage options: WITH (...) ON [PRIMARY]
                    While e < r.Item2 AndAlso Not t(e).W("WITH") AndAlso Not (t(e).W("ON") AndAlso t(e + 1).Text.Equals("PRIMARY", StringComparison.OrdinalIgnoreCase))
                        e = If(t(e).O("("), Match(t, e), e) + 1
                    End While
                    ' but for IGNORE_DUP_KEY = ON: a duplicate row is left out, as SQLite's ON CONFLICT IGNORE does
                    Dim ignore = Enumerable.Range(e, r.Item2 - e).Any(Function(k) t(k).W("IGNORE_DUP_KEY") AndAlso t(k + 2).W("ON"))
                    defs.Add(Rw(t, r.Item1, e) & If(ignore, " ON CONFLICT IGNORE", ""))
                Else
                    defs.Add(Column(t, r.Item1, r.Item2, False))
                End If
            Next
            Exe("CREATE TABLE " & Q(t(2).Text) & " (" & String.Join(", ", defs) & ")")
            Triggers(t(2).Text)
        ElseIf what = "PROC" OrElse what = "PROCEDURE" Then
            ' INSERT OR REPLACE lets CREATE PROCEDURE overwrite a procedure of the same name,
            ' whereas SQL Server fails with error 2714 and needs an ALTER or a DROP first.
            Using c = Cmd("INSERT OR REPLACE INTO tsql_procedure(name, body) VALUES ($n, $b)")
                c.Parameters.AddWithValue("$n", t(2).Text)
                c.Parameters.AddWithValue("$b", String.Join(" ", t.Select(Function(k) k.TSql())))
                c.ExecuteNonQuery()
            End Using
        Else                                                     ' VIEW, INDEX
            Exe(Rw(t, 0, n))
        End If
        dateCols = Nothing
    End Sub

    ' A column definition of CREATE TABLE / ALTER TABLE ADD, its T-SQL type kept in the declared type.
    Private Function Column(t As List(Of Tok), a As Integer, b As Integer, alter As Boolean) As String
        Dim type = t(a + 1).Text.ToLowerInvariant(), args = "", i = a + 2, identity = False, rest As New List(Of Tok)
        If i < b AndAlso t(i).O("(") Then
            args = Txt(t, i + 1, Match(t, i))
            i = Match(t, i) + 1
        End If
        While i < b
            If t(i).W("IDENTITY") Then
                identity = True
                ' The seed and increment of IDENTITY(seed, increment) are skipped here, because
                ' the column later takes the SQLite rowid and so follows rowid numbering. SQL
                ' Server starts at the seed and steps by the increment.
                If i + 1 < b AndAlso t(i + 1).O("(") Then i = Match(t, i + 1)
            ElseIf identity AndAlso t(i).W("NOT") AndAlso t(i + 1).W("NULL") Then
                i += 1                                           ' the identity is filled in after the row is in
            ElseIf t(i).W("DEFAULT") AndAlso t(i + 1).Kind = "w"c AndAlso t(i + 2).O("(") Then   ' DEFAULT getdate() -> DEFAULT (...)
                rest.Add(t(i)) : rest.Add(New Tok("o"c, "("))
                rest.AddRange(t.GetRange(i + 1, Match(t, i + 2) - i))
                rest.Add(New Tok("o"c, ")"))
                i = Match(t, i + 2)
            Else
                rest.Add(t(i))
            End If
            i += 1
        End While
        ' SQLite adds no column with DEFAULT (getdate()) to a table; the insert trigger fills it in instead
        Dim d = rest.FindIndex(Function(k) k.W("DEFAULT")), now = alter AndAlso d >= 0 AndAlso rest.Skip(d).Any(Function(k) k.W("GETDATE"))
        If now Then
            rest.RemoveRange(d, If(rest(d + 1).O("("), Match(rest, d + 1), d + 1) - d + 1)
            If d >= 2 AndAlso rest(d - 2).W("CONSTRAINT") Then rest.RemoveRange(d - 2, 2)
        End If
        Dim aff = Affinity(type)
        If type = "decimal" OrElse type = "numeric" Then
            Dim ps = (args & ",0").Split(","c)
            type &= "_" & If(ps(0) = "", "18", ps(0)) & "_" & ps(1)
        End If
        Return Q(t(a).Text) & " " & type & " " & If(identity, "int identity", aff) & If(now, " now", "") &
            If(aff = "text" AndAlso Not IsDateType(type), " COLLATE NOCASE ", " ") & Rw(rest, 0, rest.Count)
    End Function

    ' Triggers that give identity columns their value and bring text written into datetime columns to one form.
    Private Sub Triggers(table As String)
        Dim sets As New List(Of String), dates As New List(Of String), nows As New List(Of String)
        Using rd = Cmd("SELECT name, type FROM pragma_table_info(" & New Tok("s"c, table).Sql() & ")").ExecuteReader()
            While rd.Read()
                If rd.GetString(1).EndsWith(" identity") Then sets.Add(Q(rd.GetString(0)) & "=new.rowid")
                If IsDateType(rd.GetString(1).Split(" "c)(0)) Then dates.Add(Q(rd.GetString(0)) & "=tsql_date(" & Q(rd.GetString(0)) & ")")
                If rd.GetString(1).EndsWith(" now") Then nows.Add(Q(rd.GetString(0)) & "=ifnull(tsql_date(" & Q(rd.GetString(0)) & ")," & GetDate & ")")
            End While
        End Using
        For Each kind In {"INSERT", "UPDATE"}
            Dim name = Q("tsql_" & kind & "_" & table)
            Exe("DROP TRIGGER IF EXISTS " & name)
            If kind = "UPDATE" Then sets.Clear()
            sets.AddRange(dates)
            If kind = "INSERT" Then sets.AddRange(nows)          ' the rightmost of two settings of a column wins
            If sets.Count > 0 Then Exe("CREATE TRIGGER " & name & " AFTER " & kind & " ON " & Q(table) & " BEGIN UPDATE " & Q(table) &
                                       " SET " & String.Join(",", sets) & " WHERE rowid=new.rowid; END")
        Next
    End Sub

    Private Sub Exec(t As List(Of Tok))
        Dim body = One("SELECT body FROM tsql_procedure WHERE name=" & New Tok("s"c, t(1).Text).Sql())
        If body Is Nothing Then Throw New SqlError(2812, "Could not find stored procedure '" & t(1).Text & "'.")
        Dim p = Tokenize(CStr(body)), asAt = Find(p, "AS", 3, p.Count), scope As New Dictionary(Of String, Object)
        Dim decls = Commas(p, If(p(3).O("("), 4, 3), If(p(asAt - 1).O(")"), asAt - 1, asAt)).Where(Function(r) r.Item2 > r.Item1).ToList()
        Dim args = Commas(t, 2, t.Count).Where(Function(r) r.Item2 > r.Item1).ToList()
        For k = 0 To decls.Count - 1
            Dim d = decls(k), eq = Find(p, "=", d.Item1, d.Item2)
            ' A parameter with no default and no argument gets NULL here, whereas SQL Server fails
            ' the call with error 201. Positional arguments beyond the declared parameters are
            ' dropped rather than refused with error 8144.
            scope(Name(p(d.Item1))) = If(eq < 0, DBNull.Value, Eval(p, eq + 1, d.Item2))
            If k < args.Count AndAlso Not Named(t, args(k)) Then scope(Name(p(d.Item1))) = Eval(t, args(k).Item1, args(k).Item2)
        Next
        For Each a In args.Where(Function(r) Named(t, r))
            scope(Name(t(a.Item1))) = Eval(t, a.Item1 + 2, a.Item2)
        Next
        Dim caller = vars, list = Split(p.GetRange(asAt + 1, p.Count - asAt - 1)), i = 0
        vars = scope
        Try
            While i < list.Count
                Block(list, i, False)
            End While
        Finally
            vars = caller
        End Try
    End Sub

    Private Shared Function Named(t As List(Of Tok), r As Tuple(Of Integer, Integer)) As Boolean
        Return t(r.Item1).Kind = "v"c AndAlso r.Item1 + 1 < r.Item2 AndAlso t(r.Item1 + 1).O("=")
    End Function

    ' ---- SQLite commands ----
    Private Function Cmd(sql As String) As SqliteCommand
        Dim c = conn.CreateCommand()
        c.CommandText = sql
        For Each v In used
            c.Parameters.AddWithValue(v, If(vars(v), DBNull.Value))
        Next
        used.Clear()
        If sql.Contains("sysdatabases", StringComparison.OrdinalIgnoreCase) AndAlso Not sql.StartsWith("CREATE TEMP") Then
            Dim names = Directory.GetFiles(folder, "*.db").Where(Function(f) Path.GetFileName(f) <> "master.db").Select(Function(f) "('" & Path.GetFileNameWithoutExtension(f).Replace("'", "''") & "')")
            Using r = conn.CreateCommand()
                r.CommandText = "DELETE FROM temp.sysdatabases; INSERT INTO temp.sysdatabases VALUES ('master')" &
                                String.Concat(names.Select(Function(s) "," & s))
                r.ExecuteNonQuery()
            End Using
        End If
        Return c
    End Function

    Private Function Exe(sql As String) As Integer
        Using c = Cmd(sql)
            Return c.ExecuteNonQuery()
        End Using
    End Function

    Private Function One(sql As String) As Object
        Using c = Cmd(sql)
            Return c.ExecuteScalar()
        End Using
    End Function

    Private Function Eval(t As List(Of Tok), a As Integer, b As Integer) As Object
        Return One("SELECT " & Rw(t, a, b))
    End Function

    Private Function Query(sql As String) As Result
        Dim r As New Result
        Using c = Cmd(sql), rd = c.ExecuteReader()
            Dim n = rd.FieldCount, decl(n - 1) As String
            r.Names = New String(n - 1) {} : r.Types = New String(n - 1) {}
            For i = 0 To n - 1
                r.Names(i) = rd.GetName(i)
                decl(i) = If(varTypes.ContainsKey(r.Names(i)), varTypes(r.Names(i)), If(r.Names(i) = "last_insert_rowid()", "numeric_38_0 id", rd.GetDataTypeName(i)))
                If r.Names(i) = "" OrElse r.Names(i).IndexOfAny({"("c, " "c}) >= 0 OrElse "@'-0123456789".Contains(r.Names(i)(0)) Then r.Names(i) = ""
            Next
            While rd.Read()
                Dim row(n - 1) As Object
                rd.GetValues(row)
                r.Rows.Add(row)
            End While
            For i = 0 To n - 1
                r.Types(i) = TypeOf_(decl(i), r.Rows, i)
            Next
        End Using
        Return r
    End Function

    ' The SQL Server type of a result column: the declared T-SQL type, or for an expression the type of its values.
    Private Shared Function TypeOf_(decl As String, rows As List(Of Object()), i As Integer) As String
        If decl IsNot Nothing AndAlso decl.Contains(" "c) Then
            Dim t = decl.Split(" "c)(0)
            Select Case t
                Case "int", "bigint", "smallint", "tinyint", "bit", "float", "real", "money", "datetime" : Return t
                ' SQL Server reports a smallmoney column as smallmoney, but this stub reports it
                ' as money.
                Case "smallmoney" : Return "money"
                Case "binary", "varbinary", "image", "timestamp" : Return "varbinary"
            End Select
            If t.StartsWith("decimal_") OrElse t.StartsWith("numeric_") Then Return t
            ' Every other declared type, such as char, varchar, nchar or text, is reported as
            ' nvarchar here. Every date type (date, smalldatetime, datetime2) is reported as
            ' datetime, whereas SQL Server keeps each column's own type.
            Return If(IsDateType(t), "datetime", "nvarchar")
        End If
        Dim dates = False, dbl = False, lng = False, big = False
        For Each row In rows
            Dim v = row(i)
            If TypeOf v Is Byte() Then Return "varbinary"
            If TypeOf v Is String Then
                If Not CanonRx.IsMatch(CStr(v)) Then Return "nvarchar"
                dates = True
            End If
            dbl = dbl OrElse TypeOf v Is Double
            If TypeOf v Is Long Then lng = True : big = big OrElse CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue
        Next
        If dates Then Return If(dbl OrElse lng, "nvarchar", "datetime")
        Return If(dbl, "float", If(big, "bigint", "int"))
    End Function

    ' A value as the TDS writer sends the column type: Long, Boolean, Double, DateTime, Byte() or String.
    Private Shared Function Typed(type As String, v As Object) As Object
        Select Case type
            Case "tinyint", "smallint", "int", "bigint" : Return ToLong(v)
            Case "bit" : Return If(TypeOf v Is String AndAlso Not IsNumeric(v), Boolean.Parse(CStr(v)), ToDouble(v) <> 0)
            Case "datetime" : Return ToDate(v)
            Case "varbinary" : Return If(TryCast(v, Byte()), Encoding.Unicode.GetBytes(ToText(v)))
            Case "nvarchar" : Return ToText(v)
        End Select
        Return ToDouble(v)
    End Function

    ' ---- T-SQL text: tokens, statements, rewriting ----
    Private Shared Function Tokenize(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0, n = sql.Length
        While i < n
            Dim c = sql(i), s = i
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                i = sql.IndexOf(vbLf, i) : If i < 0 Then i = n
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                i = sql.IndexOf("*/", i + 2) : i = If(i < 0, n, i + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                r.Add(New Tok("s"c, Quoted(sql, i, "'"c)))
            ElseIf c = "["c OrElse c = """"c Then
                r.Add(New Tok("q"c, Quoted(sql, i, If(c = "["c, "]"c, """"c))))
            ElseIf c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c) Then
                i += 2
                While i < n AndAlso Uri.IsHexDigit(sql(i)) : i += 1 : End While
                r.Add(New Tok("x"c, sql.Substring(s + 2, i - s - 2)))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                If i + 1 < n AndAlso "eE".Contains(sql(i)) AndAlso (Char.IsDigit(sql(i + 1)) OrElse (i + 2 < n AndAlso "+-".Contains(sql(i + 1)) AndAlso Char.IsDigit(sql(i + 2)))) Then
                    i += 2
                    While i < n AndAlso Char.IsDigit(sql(i)) : i += 1 : End While
                End If
                r.Add(New Tok("n"c, sql.Substring(s, i - s)))        ' a number stops before letters: TOP 20Fee.ID, =1order by
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "@"c Then
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse "_#$@".Contains(sql(i))) : i += 1 : End While
                r.Add(New Tok(If(c = "@"c, "v"c, "w"c), sql.Substring(s, i - s)))
            Else
                i += If(i + 1 < n AndAlso {"<=", ">=", "<>", "!=", "!<", "!>"}.Contains(sql.Substring(i, 2)), 2, 1)
                r.Add(New Tok("o"c, sql.Substring(s, i - s).Replace("!<", ">=").Replace("!>", "<=")))
            End If
        End While
        ' dbo.name -> name, db..name -> name
        For j = r.Count - 2 To 0 Step -1
            If j + 1 < r.Count AndAlso r(j).IsName AndAlso r(j + 1).O(".") Then
                If r(j).Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) Then
                    r.RemoveRange(j, 2)
                ElseIf j + 2 < r.Count AndAlso r(j + 2).O(".") Then
                    r.RemoveRange(j, 3)
                End If
            End If
        Next
        Return r
    End Function

    Private Shared Function Quoted(sql As String, ByRef i As Integer, close As Char) As String
        Dim sb As New StringBuilder()
        i += 1
        Do
            If i >= sql.Length Then Throw New SqlError(105, "Unclosed quotation mark after the character string '" & sql & "'.")
            If sql(i) = close Then
                If i + 1 < sql.Length AndAlso sql(i + 1) = close Then sb.Append(close) : i += 2 : Continue Do
                i += 1
                Return sb.ToString()
            End If
            sb.Append(sql(i)) : i += 1
        Loop
    End Function

    ' Cuts a batch into statements: SQL Server needs no separator between them.
    Private Shared Function Split(t As List(Of Tok)) As List(Of List(Of Tok))
        Dim r As New List(Of List(Of Tok)), cur As List(Of Tok) = Nothing, depth = 0, cases = 0, body = False, joined = False
        For Each k In t
            If k.O(";") AndAlso depth = 0 AndAlso Not body Then cur = Nothing : Continue For
            Dim start = depth = 0 AndAlso k.Kind = "w"c AndAlso (Starts.Contains(k.Text) OrElse (cur Is Nothing AndAlso k.W("WITH"))) AndAlso Not body
            If start AndAlso cur IsNot Nothing Then
                Dim first = cur(0).Text.ToUpperInvariant(), prev = cur(cur.Count - 1)
                Select Case k.Text.ToUpperInvariant()
                    Case "END", "ELSE" : start = cases = 0
                    Case "SELECT" : start = Not (prev.W("UNION") OrElse prev.W("ALL") OrElse prev.W("EXCEPT") OrElse prev.W("INTERSECT") OrElse
                                                 ((first = "INSERT" OrElse first = "WITH") AndAlso Not joined) OrElse (first = "CREATE" AndAlso prev.W("AS")))
                        If first = "INSERT" OrElse first = "WITH" Then joined = True
                    Case "SET" : start = Not (first = "UPDATE" AndAlso Not joined) : If first = "UPDATE" Then joined = True
                    Case "DROP" : start = first <> "ALTER"
                End Select
            End If
            If k.W("VALUES") Then joined = True
            If start Then
                cur = New List(Of Tok) : r.Add(cur) : joined = False
            ElseIf cur Is Nothing Then
                Throw New SqlError(102, "Incorrect syntax near '" & k.Text & "'.")
            End If
            If k.W("CASE") Then cases += 1
            If k.W("END") AndAlso cases > 0 AndAlso Not start Then cases -= 1
            If k.O("(") Then depth += 1
            If k.O(")") Then depth -= 1
            cur.Add(k)
            If cur.Count = 2 AndAlso cur(0).W("CREATE") AndAlso (k.W("PROC") OrElse k.W("PROCEDURE")) Then body = True
        Next
        Return r
    End Function

    ' Renders tokens a..b-1 as SQLite SQL.
    Private Function Rw(t As List(Of Tok), a As Integer, b As Integer) As String
        Dim sb As New List(Of String), limit As String = Nothing, i = a
        While i < b
            Dim k = t(i)
            If k.Kind = "w"c AndAlso i + 1 < b AndAlso t(i + 1).O("(") Then
                Dim f = Func(k.Text, t, i + 2, Match(t, i + 1))
                If f IsNot Nothing Then sb.Add(f) : i = Match(t, i + 1) + 1 : Continue While
            End If
            If k.O("(") Then
                sb.Add("(" & Rw(t, i + 1, Match(t, i)) & ")")
                i = Match(t, i) + 1
            ElseIf k.W("SELECT") AndAlso i + 1 < b Then               ' SELECT [DISTINCT] TOP n ... -> ... LIMIT n
                sb.Add(k.Text) : i += 1
                If t(i).W("DISTINCT") Then sb.Add(t(i).Text) : i += 1
                If i + 1 < b AndAlso t(i).W("TOP") Then
                    Dim e = If(t(i + 1).O("("), Match(t, i + 1) + 1, i + 2)
                    limit = Rw(t, i + 1, e) : i = e
                    ' With TOP n PERCENT the limit is dropped and every row comes back, unlike SQL
                    ' Server, which returns that percentage of the rows.
                    If i < b AndAlso t(i).W("PERCENT") Then limit = Nothing : i += 1
                End If
            ElseIf k.Kind = "v"c Then
                If k.Text.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase) Then
                    sb.Add("last_insert_rowid()")
                Else
                    If Not vars.ContainsKey(Name(k)) Then Throw New SqlError(137, "Must declare the scalar variable """ & k.Text & """.")
                    used.Add(Name(k)) : sb.Add(Name(k))
                End If
                i += 1
            ElseIf k.O("+") AndAlso i > a AndAlso i + 1 < b AndAlso (IsText(t, i - 1) OrElse IsText(t, i + 1)) AndAlso t(i - 1).Kind <> "n"c AndAlso t(i + 1).Kind <> "n"c Then
                sb.Add("||") : i += 1
            ElseIf k.Kind = "s"c AndAlso DateSide(t, i, a, b) Then
                sb.Add("'" & Canon(ToDate(k.Text)) & "'") : i += 1
            ElseIf k.W("CLUSTERED") OrElse k.W("NONCLUSTERED") Then
                i += 1
            Else
                sb.Add(k.Sql()) : i += 1
            End If
        End While
        If limit IsNot Nothing Then sb.Add("LIMIT " & limit)
        Return String.Join(" ", sb)
    End Function

    ' T-SQL functions SQLite lacks or spells otherwise; Nothing for the rest.
    Private Function Func(name As String, t As List(Of Tok), a As Integer, e As Integer) As String
        Dim c = Find(t, ",", a, e)
        Select Case name.ToUpperInvariant()
            Case "GETDATE" : Return GetDate
            Case "ISNULL" : Return "ifnull(" & Rw(t, a, e) & ")"
            Case "SCOPE_IDENTITY" : Return "last_insert_rowid()"
            Case "LEFT", "RIGHT" : Return "tsql_" & name.ToLowerInvariant() & "(" & Rw(t, a, e) & ")"
            Case "DATEDIFF" : Return "datediff('" & t(a).Text & "', " & Rw(t, c + 1, e) & ")"
            Case "CONVERT" : Return "tsql_convert('" & Txt(t, a, c) & "', " & Rw(t, c + 1, e) & ")"
            Case "OBJECT_ID"
                Dim n = t(a).Text.Replace("[", "").Replace("]", "")
                Return "(SELECT id FROM sysobjects WHERE name=" & New Tok("s"c, n.Substring(n.LastIndexOf("."c) + 1)).Sql() & ")"
            Case "OBJECTPROPERTY"
                ' The third letter of the property name picks the object kind: IsUserTable gives
                ' U, IsView gives V and IsProcedure gives P. Any other property is answered as if
                ' it were IsUserTable, whereas SQL Server evaluates each property it knows.
                Dim kind = Mid(t(c + 1).Text, 3, 1).ToUpperInvariant()   ' IsUserTable, IsView, IsProcedure
                Return "((" & Rw(t, a, c) & ") IN (SELECT id FROM sysobjects WHERE xtype='" & If(kind = "P", "P", If(kind = "V", "V", "U")) & "'))"
        End Select
        Return Nothing
    End Function

    Private Function IsText(t As List(Of Tok), i As Integer) As Boolean
        Return (t(i).Kind = "s"c OrElse (t(i).Kind = "v"c AndAlso vars.ContainsKey(Name(t(i))) AndAlso TypeOf vars(Name(t(i))) Is String))
    End Function

    ' A date written as text and compared with a datetime column: brought to the form the column holds.
    Private Function DateSide(t As List(Of Tok), i As Integer, a As Integer, b As Integer) As Boolean
        If Not ParseDate(t(i).Text, Nothing) Then Return False
        Dim cmp = Function(j As Integer) j >= a AndAlso j < b AndAlso t(j).Kind = "o"c AndAlso {"=", "<", ">", "<=", ">=", "<>", "!="}.Contains(t(j).Text)
        If i - 2 >= a AndAlso (cmp(i - 1) OrElse t(i - 1).W("BETWEEN")) AndAlso IsDateCol(t(i - 2)) Then Return True
        If i - 4 >= a AndAlso t(i - 1).W("AND") AndAlso t(i - 3).W("BETWEEN") AndAlso IsDateCol(t(i - 4)) Then Return True
        Return i + 2 < b AndAlso cmp(i + 1) AndAlso IsDateCol(t(i + 2)) AndAlso Not (i + 3 < b AndAlso t(i + 3).O("."))
    End Function

    Private Function IsDateCol(k As Tok) As Boolean
        If Not k.IsName Then Return False
        If dateCols Is Nothing Then
            dateCols = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Using rd = Cmd("SELECT p.name, p.type FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type='table'").ExecuteReader()
                While rd.Read()
                    If IsDateType(rd.GetString(1).Split(" "c)(0)) Then dateCols.Add(rd.GetString(0))
                End While
            End Using
        End If
        Return dateCols.Contains(k.Text)
    End Function

    ' ---- small helpers ----
    Public Shared Function Q(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    Private Shared Function Name(k As Tok) As String
        Return k.Text.ToLowerInvariant()
    End Function

    Private Shared Function Txt(t As List(Of Tok), a As Integer, b As Integer) As String
        Return String.Concat(t.Skip(a).Take(b - a).Select(Function(k) k.Text))
    End Function

    Private Shared Function Match(t As List(Of Tok), open As Integer) As Integer
        Dim depth = 0
        For i = open To t.Count - 1
            If t(i).O("(") Then depth += 1
            If t(i).O(")") Then depth -= 1
            If depth = 0 Then Return i
        Next
        Throw New SqlError(102, "Incorrect syntax near '('.")
    End Function

    ' The first token a..b-1 outside parentheses that is the word or operator given; -1 if none.
    Private Shared Function Find(t As List(Of Tok), what As String, a As Integer, b As Integer) As Integer
        Dim i = a
        While i < b
            If t(i).Text.Equals(what, StringComparison.OrdinalIgnoreCase) AndAlso (t(i).Kind = "w"c OrElse t(i).Kind = "o"c) Then Return i
            i = If(t(i).O("("), Match(t, i), i) + 1
        End While
        Return -1
    End Function

    Private Shared Function Commas(t As List(Of Tok), a As Integer, b As Integer) As List(Of Tuple(Of Integer, Integer))
        Dim r As New List(Of Tuple(Of Integer, Integer))
        Do
            Dim c = Find(t, ",", a, b)
            r.Add(Tuple.Create(a, If(c < 0, b, c)))
            If c < 0 Then Return r
            a = c + 1
        Loop
    End Function

    Private Shared Function Affinity(type As String) As String
        Select Case type
            Case "int", "bigint", "smallint", "tinyint", "bit" : Return "int"
            Case "decimal", "numeric", "money", "smallmoney", "float", "real" : Return "real"
            Case "binary", "varbinary", "image", "timestamp" : Return "blob"
        End Select
        Return "text"
    End Function

    Private Shared Function IsDateType(type As String) As Boolean
        Return {"datetime", "smalldatetime", "date", "datetime2"}.Contains(type)
    End Function

    ' ---- values ----
    Private Shared ReadOnly Formats As String() = {"yyyy-MM-dd HH:mm:ss.fff", "yyyyMMdd", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss",
        "yyyy-MM-dd HH:mm", "yyyy-MM-ddTHH:mm:ss", "yyyyMMdd HH:mm:ss", "yyyy/M/d", "yyyy/M/d H:mm:ss"}

    Private Shared Function ParseDate(v As Object, ByRef d As DateTime) As Boolean
        Dim s = TryCast(v, String)
        If s Is Nothing Then Return False
        s = s.Trim()
        Return DateTime.TryParseExact(s, Formats, Inv, DateTimeStyles.None, d) OrElse
            (s.Length >= 6 AndAlso Not IsNumeric(s) AndAlso DateTime.TryParse(s, Inv, DateTimeStyles.None, d))
    End Function

    Public Shared Function Canon(d As DateTime) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    Private Shared Function ToDate(v As Object) As DateTime
        Dim d As DateTime
        If ParseDate(v, d) Then Return d
        Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
    End Function

    Private Shared Function ToDouble(v As Object) As Double
        ' An empty text reads as 0, as SQL Server converts it to int and float.
        If TypeOf v Is String AndAlso CStr(v).Trim() = "" Then Return 0
        Return If(TypeOf v Is String, Double.Parse(CStr(v), Inv), Convert.ToDouble(v, Inv))
    End Function

    Private Shared Function ToLong(v As Object) As Long
        Return CLng(Math.Truncate(ToDouble(v)))
    End Function

    Private Shared Function ToText(v As Object) As String
        Return Convert.ToString(v, Inv)
    End Function

    Private Shared Function DateDiff(unit As String, x As Object, y As Object) As Object
        Dim a, b As DateTime
        If Not (ParseDate(x, a) AndAlso ParseDate(y, b)) Then Return Nothing
        Select Case unit.ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return CLng(b.Year - a.Year)
            Case "month", "mm", "m" : Return CLng((b.Year - a.Year) * 12 + b.Month - a.Month)
            Case "day", "dd", "d" : Return CLng((b.Date - a.Date).TotalDays)
            Case "hour", "hh" : Return CLng(Math.Floor(b.Ticks / TimeSpan.TicksPerHour) - Math.Floor(a.Ticks / TimeSpan.TicksPerHour))
            Case "minute", "mi", "n" : Return CLng(Math.Floor(b.Ticks / TimeSpan.TicksPerMinute) - Math.Floor(a.Ticks / TimeSpan.TicksPerMinute))
            ' Units not listed above, such as week, quarter and millisecond, are counted in
            ' seconds here, whereas SQL Server counts the boundaries of the unit named.
            Case Else : Return CLng(Math.Floor(b.Ticks / TimeSpan.TicksPerSecond) - Math.Floor(a.Ticks / TimeSpan.TicksPerSecond))
        End Select
    End Function

    ' CONVERT(type, value[, style]) with the date styles the code uses (112, 120, 121, 23, 111, 108).
    Private Shared Function ConvertTo(a As Object()) As Object
        Dim type = CStr(a(0)).ToLowerInvariant(), v = a(1), d As DateTime
        If v Is Nothing OrElse v Is DBNull.Value Then Return Nothing
        Dim base = type.Split("("c)(0)
        If IsDateType(base) Then Return Canon(ToDate(v))
        Select Case Affinity(base)
            Case "int" : Return ToLong(v)
            Case "real" : Return ToDouble(v)
            Case "blob" : Return v
        End Select
        Dim s = ToText(v)
        If a.Length > 2 AndAlso ParseDate(v, d) Then
            Dim styles As New Dictionary(Of Long, String) From {{112, "yyyyMMdd"}, {120, "yyyy-MM-dd HH:mm:ss"}, {121, "yyyy-MM-dd HH:mm:ss.fff"},
                                                               {23, "yyyy-MM-dd"}, {111, "yyyy/MM/dd"}, {108, "HH:mm:ss"}}
            ' A style that is not in this table, such as 103, leaves the default text of the
            ' value, whereas SQL Server formats the date by that style.
            If styles.ContainsKey(ToLong(a(2))) Then s = d.ToString(styles(ToLong(a(2))), Inv)
        End If
        Dim m = Regex.Match(type, "\((\d+)\)")
        ' When the type has no length, as in CONVERT(varchar, value), the text is returned whole
        ' here, whereas SQL Server cuts it to 30 characters.
        Return If(m.Success AndAlso s.Length > CInt(m.Groups(1).Value), s.Substring(0, CInt(m.Groups(1).Value)), s)
    End Function
End Class
