' Stands in for Microsoft SQL Server: the databases and the running of statements. Each database is a SQLite file
' <name>.sqlite in the data folder; columns keep their declared T-SQL type as "t_<type>" so that results go back
' with the right TDS types. Carries out USE, CREATE/DROP DATABASE, CREATE TABLE/INDEX/VIEW, ALTER TABLE,
' transactions, sp_columns, sp_executesql and master.dbo.sysdatabases; other statements go through the Rewriter.
Imports Mono.Data.Sqlite

''' <summary>Case-insensitive comparison that ignores trailing spaces, as SQL_Latin1_General_CP1_CI_AS compares.</summary>
<SqliteFunction(Name:="TSQL", FuncType:=FunctionType.Collation)>
Public Class TsqlCollation
    Inherits SqliteFunction
    ''' <summary>
    ''' The comparison is ordinal, so letters outside ASCII order by code point rather than by the
    ''' collation's dictionary order. ORDER BY on accented text can therefore differ from SQL
    ''' Server, while case folding and the ignoring of trailing spaces match.
    ''' </summary>
    Public Overrides Function Compare(ByVal a As String, ByVal b As String) As Integer
        Return String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), StringComparison.OrdinalIgnoreCase)
    End Function
End Class

''' <summary>One connection's state: its current database (a SQLite connection), attached databases, transaction.</summary>
Public Class Engine
    Public Shared Folder As String
    Public Shared Verbose As Boolean
    Private Shared tranIds As Long

    Public Database As String
    Public LoginDatabase As String
    Public TranDepth As Integer
    Public TranId As Long
    Public NoCount As Boolean
    Private conn As SqliteConnection
    Private ReadOnly attached As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly columns As New Dictionary(Of String, Dictionary(Of String, SqlType))(StringComparer.OrdinalIgnoreCase)
    Private sysdb As Boolean

    Public Shared Sub Init(ByVal dataFolder As String)
        Folder = Path.GetFullPath(dataFolder)
        Directory.CreateDirectory(Folder)
        SqliteFunction.RegisterFunction(GetType(TsqlCollation))
        ' Only master is created. Unlike SQL Server, there is no tempdb, model or msdb unless a
        ' file of that name exists, so USE tempdb gives error 911.
        If FindDatabase("master") Is Nothing Then CreateDatabase("master")
    End Sub

    ' ---- databases ----

    Public Shared Function Databases() As List(Of String)
        Return Directory.GetFiles(Folder, "*.sqlite").Select(Function(f) Path.GetFileNameWithoutExtension(f)).OrderBy(Function(n) If(n = "master", "", n)).ToList()
    End Function

    ''' <summary>The database's name as it is kept (names are case-insensitive), or Nothing.</summary>
    Public Shared Function FindDatabase(ByVal name As String) As String
        Return Databases().FirstOrDefault(Function(n) n.Equals(name, StringComparison.OrdinalIgnoreCase))
    End Function

    Private Shared Function FileOf(ByVal name As String) As String
        Return Path.Combine(Folder, name & ".sqlite")
    End Function

    Public Shared Sub CreateDatabase(ByVal name As String)
        If FindDatabase(name) IsNot Nothing Then Throw New SqlError(1801, "Database '" & name & "' already exists. Choose a different database name.")
        If name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse name.Length = 0 Then Throw New SqlError(102, "Incorrect syntax near '" & name & "'.")
        Using c = OpenFile(FileOf(name))
        End Using
    End Sub

    Private Shared Function OpenFile(ByVal file As String) As SqliteConnection
        Dim c As New SqliteConnection("Data Source=" & file & ";Version=3;Journal Mode=WAL;")
        c.Open()
        Using cmd = c.CreateCommand()
            cmd.CommandText = "PRAGMA busy_timeout=20000;"
            cmd.ExecuteNonQuery()
        End Using
        Return c
    End Function

    ''' <summary>Makes a database current (login, USE, connection reset).</summary>
    Public Sub Use(ByVal name As String)
        Dim actual = FindDatabase(name)
        If actual Is Nothing Then Throw New SqlError(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
        If conn IsNot Nothing AndAlso actual = Database Then Return
        If TranDepth > 0 Then Throw New SqlError(3902, "USE of another database inside a transaction is not supported by this stand-in.")
        Close()
        conn = OpenFile(FileOf(actual))
        Database = actual
        attached.Clear() : columns.Clear()
    End Sub

    Public Sub Close()
        If conn IsNot Nothing Then conn.Dispose() : conn = Nothing
    End Sub

    ''' <summary>What a name's database part becomes for SQLite: Nothing for the current database, else the attached name.</summary>
    Public Function DatabaseAlias(ByVal db As String) As String
        Dim actual = FindDatabase(db)
        If actual Is Nothing Then Throw New SqlError(911, "Database '" & db & "' does not exist. Make sure that the name is entered correctly.")
        If actual.Equals(Database, StringComparison.OrdinalIgnoreCase) Then Return Nothing
        If Not attached.Contains(actual) Then
            Exec("ATTACH DATABASE '" & FileOf(actual).Replace("'", "''") & "' AS """ & actual & """")
            attached.Add(actual)
        End If
        Return actual
    End Function

    Public Sub NeedSysDatabases()
        sysdb = True
    End Sub

    ' Fills temp.sysdatabases (the columns of master.dbo.sysdatabases and sys.databases) from the files there are.
    Private Sub FillSysDatabases()
        Exec("CREATE TEMP TABLE IF NOT EXISTS sysdatabases(name t_nvarchar(128) COLLATE TSQL, dbid t_smallint, crdate t_datetime, filename t_nvarchar(260), cmptlevel t_tinyint, database_id t_int, create_date t_datetime, compatibility_level t_tinyint, state t_tinyint, state_desc t_nvarchar(60))")
        Exec("DELETE FROM temp.sysdatabases")
        Dim id = 0
        For Each n In Databases()
            ' Unlike SQL Server, whose ids are fixed when a database is created, dbid is the
            ' position in Databases(): master is 1 and the rest follow alphabetically. Creating a
            ' database named "a" therefore shifts the ids of the others. Compatibility level 110
            ' and the ONLINE state are fixed values.
            id += 1
            Dim created = SqlType.DateText(File.GetCreationTime(FileOf(n)))
            Using cmd As New SqliteCommand("INSERT INTO temp.sysdatabases VALUES(@n,@i,@c,@f,110,@i,@c,110,0,'ONLINE')", conn)
                cmd.Parameters.AddWithValue("@n", n) : cmd.Parameters.AddWithValue("@i", id)
                cmd.Parameters.AddWithValue("@c", created) : cmd.Parameters.AddWithValue("@f", FileOf(n))
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    Private Sub Exec(ByVal sql As String)
        If Verbose Then Console.WriteLine("    sqlite: " & sql)
        Using cmd As New SqliteCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The declared type of a column of a table (in db, or the current database), or Nothing.</summary>
    Public Function ColumnType(ByVal db As String, ByVal table As String, ByVal col As String) As SqlType
        Dim ty As SqlType = Nothing
        Return If(TableColumns(db, table).TryGetValue(col, ty), ty, Nothing)
    End Function

    ''' <summary>The declared types of a table's columns (in db, or the current database) in their order; none for no table.</summary>
    Public Function TableColumns(ByVal db As String, ByVal table As String) As Dictionary(Of String, SqlType)
        Dim key = If(db, "") & "." & table, cols As Dictionary(Of String, SqlType) = Nothing
        If Not columns.TryGetValue(key, cols) Then
            cols = New Dictionary(Of String, SqlType)(StringComparer.OrdinalIgnoreCase)
            Try
                Dim schema = If(db Is Nothing, Nothing, DatabaseAlias(db))
                Using cmd As New SqliteCommand("PRAGMA " & If(schema Is Nothing, "", """" & schema & """.") & "table_info(""" & table.Replace("""", "") & """)", conn)
                    Using r = cmd.ExecuteReader()
                        While r.Read()
                            cols(r.GetString(1)) = Declared(Convert.ToString(r.GetValue(2)))
                        End While
                    End Using
                End Using
            Catch ex As Exception
            End Try
            columns(key) = cols
        End If
        Return cols
    End Function

    ' A SQLite declared type as a T-SQL type: ours are "t_<type>" (or INTEGER for identity); others by SQLite's names.
    Private Shared Function Declared(ByVal decl As String) As SqlType
        If String.IsNullOrEmpty(decl) Then Return Nothing
        Select Case decl.ToUpperInvariant()
            Case "TEXT" : Return New SqlType("nvarchar", -1)
            Case "REAL", "DOUBLE" : Return New SqlType("float")
            Case "BLOB" : Return New SqlType("varbinary", -1)
            Case "NUMERIC" : Return New SqlType("decimal", 0, 38, 10)
        End Select
        Return SqlType.Parse(decl)
    End Function

    ' ---- transactions ----

    Public Sub BeginTran(ByVal w As TdsWriter)
        If TranDepth = 0 Then
            ' Unlike SQL Server's row and page locks, BEGIN IMMEDIATE takes the write lock on the
            ' whole database file at once. Another connection's write then waits up to the
            ' 20-second busy_timeout and then fails.
            Exec("BEGIN IMMEDIATE")
            TranId = Threading.Interlocked.Increment(tranIds)
            w.EnvChangeBin(8, BitConverter.GetBytes(TranId), {})
        End If
        TranDepth += 1
    End Sub

    Public Sub CommitTran(ByVal w As TdsWriter)
        If TranDepth = 0 Then Throw New SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        TranDepth -= 1
        If TranDepth = 0 Then
            Exec("COMMIT")
            w.EnvChangeBin(9, {}, BitConverter.GetBytes(TranId))
        End If
    End Sub

    Public Sub RollbackTran(ByVal w As TdsWriter)
        If TranDepth = 0 Then Throw New SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        TranDepth = 0
        Exec("ROLLBACK")
        If w IsNot Nothing Then w.EnvChangeBin(10, {}, BitConverter.GetBytes(TranId))
    End Sub

    ''' <summary>What sp_reset_connection does for a pooled connection: back to the login's database, no transaction.</summary>
    Public Sub Reset(ByVal keepTransaction As Boolean)
        If TranDepth > 0 AndAlso Not keepTransaction Then RollbackTran(Nothing)
        If TranDepth = 0 Then Use(LoginDatabase)
        NoCount = False
    End Sub

    ' ---- batches and statements ----

    ''' <summary>Runs a batch. Outside a procedure each statement ends with DONE (the last one without "more") and
    ''' an error ends the batch with ERROR and DONE; inside (sp_executesql) statements end with DONEINPROC and errors go up.</summary>
    Public Sub RunBatch(ByVal sql As String, ByVal params As Dictionary(Of String, Object), ByVal w As TdsWriter, ByVal inProc As Boolean)
        If Verbose Then Console.WriteLine("[" & Database & "] " & Left(sql.Trim(), 2000) & If(params Is Nothing OrElse params.Count = 0, "", "  -- " & String.Join(", ", params.Select(Function(p) p.Key & "=" & Left(Convert.ToString(p.Value), 60)))))
        Dim stmts = TSql.Split(Tokenize(sql))
        If stmts.Count = 0 AndAlso Not inProc Then w.Done(&HFD, 0, 0, 0) : Return
        For k = 0 To stmts.Count - 1
            Dim more = inProc OrElse k < stmts.Count - 1
            Try
                Dim r = Execute(stmts(k), params, w)
                w.Done(If(inProc, &HFF, &HFD), If(more, 1, 0) Or If(r(2) <> 0, &H10, 0), CInt(r(0)), r(1))
            Catch ex As Exception When Not inProc
                Dim e = AsSqlError(ex)
                If Verbose Then Console.WriteLine("  error " & e.Number & ": " & e.Message)
                w.Message(True, e.Number, e.Severity, e.Message)
                w.Done(&HFD, 2, 0, 0)
                Return
            End Try
        Next
    End Sub

    ''' <summary>Turns SQLite's and other failures into SQL Server's numbers and wording.</summary>
    Public Shared Function AsSqlError(ByVal ex As Exception) As SqlError
        If TypeOf ex Is SqlError Then Return CType(ex, SqlError)
        Dim msg = ex.Message.Replace("SQLite error" & vbCrLf, "").Replace("SQLite error" & vbLf, "").Trim()
        Dim m = Text.RegularExpressions.Regex.Match(msg, "^(no such table|no such column|table|UNIQUE constraint failed|NOT NULL constraint failed|near)[: ]\s*""?([^"":]+)""?(.*)$")
        If m.Success Then
            Dim what = m.Groups(2).Value.Trim()
            Select Case m.Groups(1).Value
                Case "no such table" : Return New SqlError(208, "Invalid object name '" & what & "'.")
                Case "no such column" : Return New SqlError(207, "Invalid column name '" & what.Substring(what.LastIndexOf("."c) + 1) & "'.")
                Case "table" : If m.Groups(3).Value.Contains("already exists") Then Return New SqlError(2714, "There is already an object named '" & what & "' in the database.")
                ' UNIQUE constraints and unique indexes are also reported this way, whereas SQL
                ' Server says UNIQUE KEY or gives 2601. The message never names the constraint.
                Case "UNIQUE constraint failed" : Return New SqlError(2627, "Violation of PRIMARY KEY constraint. Cannot insert duplicate key in object 'dbo." & what.Split("."c)(0) & "'.", 14)
                Case "NOT NULL constraint failed"
                    Dim p = what.Split("."c)
                    Return New SqlError(515, "Cannot insert the value NULL into column '" & p(p.Length - 1) & "', table '" & p(0) & "'; column does not allow nulls.")
                Case "near" : Return New SqlError(102, "Incorrect syntax near '" & what & "'.", 15)
            End Select
        End If
        Return New SqlError(50000, msg)
    End Function

    ' Runs one statement; returns {curCmd, count, hasCount}.
    Private Function Execute(ByVal t As List(Of Tok), ByVal params As Dictionary(Of String, Object), ByVal w As TdsWriter) As Long()
        Dim rw As New Rewriter(Me), none As Long() = {0, 0, 0}
        Dim second = If(t.Count > 1, t(1), New Tok(TK.Op, ""))
        Select Case t(0).Text.ToUpperInvariant()
            Case "USE"
                Dim old = Database
                Use(t(1).Text)
                w.EnvChange(1, Database, old)
                Return none
            Case "CREATE"
                If second.IsWord("DATABASE") Then CreateDatabase(t(2).Text) : Return none
                If second.IsWord("TABLE") Then Exec(CreateTable(t, rw)) : columns.Clear() : Return none
                If t.Any(Function(x) x.IsWord("INDEX")) Then Exec(CreateIndex(t, rw)) : Return none
                If second.IsWord("VIEW") Then
                    Dim i = 2, nm = rw.Name(rw.ReadName(t, i, t.Count))
                    Exec("CREATE VIEW " & TSql.Join(nm) & " AS " & rw.Rewrite(t.Skip(i + 1).ToList()))
                    Return none
                End If
                Throw New SqlError(156, "CREATE " & second.Text & " is not supported by this stand-in.")
            Case "DROP"
                If second.IsWord("DATABASE") Then DropDatabase(t(2).Text) : Return none
                If second.IsWord("INDEX") Then
                    Dim i = 2, idx = rw.ReadName(t, i, t.Count), tbl = idx(0).Text
                    If i < t.Count AndAlso t(i).IsWord("ON") Then i += 1 : tbl = rw.ReadName(t, i, t.Count).Last().Text Else If idx.Count > 1 Then tbl = idx(idx.Count - 2).Text
                    Exec("DROP INDEX IF EXISTS """ & tbl & "_" & idx.Last().Text & """")
                    Return none
                End If
                RunSql(rw.Rewrite(t), t, params, w) : columns.Clear() : Return none
            Case "ALTER"
                If second.IsWord("TABLE") Then AlterTable(t, rw) : columns.Clear() : Return none
                ' ALTER DATABASE is accepted and has no effect.
                Return none   ' ALTER DATABASE ... SET: nothing to do here
            Case "TRUNCATE"
                Dim i = 2
                ' Because TRUNCATE runs as DELETE, the AUTOINCREMENT counter of an identity column
                ' keeps its highest value. SQL Server's TRUNCATE TABLE restarts identity at its
                ' seed.
                Return {&HC4, RunSql("DELETE FROM " & TSql.Join(rw.Name(rw.ReadName(t, i, t.Count))), t, params, w), 0}
            Case "EXEC", "EXECUTE" : ExecProc(t, params, w) : Return none
            Case "SET"
                ' Every other SET option, such as DATEFORMAT or XACT_ABORT, is accepted and has no
                ' effect.
                If second.IsWord("NOCOUNT") Then NoCount = t(2).IsWord("ON")
                Return none
            Case "BEGIN"
                If second.IsWord("TRAN", "TRANSACTION", "DISTRIBUTED") Then BeginTran(w) : Return none
            Case "COMMIT" : CommitTran(w) : Return none
            Case "ROLLBACK" : RollbackTran(w) : Return none
            ' SAVE TRAN is ignored, and RollbackTran reads no savepoint name. ROLLBACK TRAN to a
            ' savepoint therefore undoes and ends the whole transaction, where SQL Server keeps
            ' the transaction open.
            Case "SAVE" : Return none
            Case "PRINT"
                w.Message(False, 0, 0, If(second.IsString, second.Text, TSql.Join(t.Skip(1))))
                Return none
            ' Unlike T-SQL, there is no ELSE branch or BEGIN...END block. Only the single
            ' statement after the condition runs, and it must start with one of the listed
            ' keywords.
            Case "IF"
                Dim k = 1, d = 0
                While k < t.Count AndAlso Not (d = 0 AndAlso k > 1 AndAlso t(k).Kind = TK.Word AndAlso {"SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "ALTER", "EXEC", "EXECUTE", "PRINT", "SET", "USE", "TRUNCATE"}.Contains(t(k).Text.ToUpperInvariant()) AndAlso Not t(k - 1).IsWord("EXISTS"))
                    If t(k).IsOp("(") Then d += 1
                    If t(k).IsOp(")") Then d -= 1
                    k += 1
                End While
                Dim cond = rw.Rewrite(New List(Of Tok) From {New Tok(TK.Word, "SELECT"), New Tok(TK.Word, "CASE"), New Tok(TK.Word, "WHEN")}.Concat(t.Skip(1).Take(k - 1)).Concat(Tokenize("THEN 1 ELSE 0 END")).ToList())
                Dim r = Query(cond, t, params)
                If k < t.Count AndAlso Convert.ToInt64(r.Item2(0)(0)) = 1 Then Return Execute(t.Skip(k).ToList(), params, w)
                Return none
            Case "SELECT", "WITH"
                Dim r = Query(rw.Rewrite(t), t, params)
                w.ColMetadata(r.Item1)
                For Each row In r.Item2 : w.Row(r.Item1, row) : Next
                Return {&HC1, r.Item2.Count, 1}
            Case "INSERT", "UPDATE", "DELETE"
                Dim cmd = If(t(0).IsWord("INSERT"), &HC3, If(t(0).IsWord("UPDATE"), &HC5, &HC4))
                Return {cmd, RunSql(rw.Rewrite(If(cmd = &HC4, t, DateValues(t, params))), t, params, w), If(NoCount, 0, 1)}
        End Select
        Throw New SqlError(156, "Incorrect syntax near the keyword '" & t(0).Text & "'.", 15)
    End Function

    ' INSERT ... VALUES and UPDATE ... SET: a character literal, or a parameter sent as text, that goes into a date,
    ' datetime or smalldatetime column is converted as SQL Server converts it (SqlType.ReadDate) and kept as our date text.
    Private Function DateValues(ByVal t As List(Of Tok), ByVal params As Dictionary(Of String, Object)) As List(Of Tok)
        Dim r = t.ToList(), i = If(t(1).IsWord("INTO"), 2, 1)
        Dim name = New Rewriter(Me).ReadName(t, i, t.Count)
        Dim cols = TableColumns(If(name.Count >= 3, name(name.Count - 3).Text, Nothing), name.Last().Text)
        Dim put = Sub(k As Integer, col As String)
                      Dim ty As SqlType = Nothing, v As Object = If(t(k).IsString, t(k).Text, Nothing)
                      If Not cols.TryGetValue(col, ty) OrElse Not {"date", "datetime", "smalldatetime"}.Contains(ty.Name) Then Return
                      If t(k).Kind = TK.Var AndAlso params IsNot Nothing Then params.TryGetValue(t(k).Text, v)
                      If TypeOf v Is String Then r(k) = New Tok(TK.Str, SqlType.DateText(SqlType.ReadDate(CStr(v), ty.Name)))
                  End Sub
        If t(0).IsWord("UPDATE") Then
            Dim s = t.FindIndex(Function(x) x.IsWord("SET"))
            For Each p In Parts(t, s + 1, WordAt(t, s + 1, t.Count, "WHERE", "FROM", "OPTION"))
                If p(1) - p(0) >= 3 AndAlso t(p(1) - 2).IsOp("=") Then put(p(1) - 1, t(p(1) - 3).Text)
            Next
            Return r
        End If
        Dim names = cols.Keys.ToList()
        If i < t.Count AndAlso t(i).IsOp("(") Then names = Parts(t, i + 1, Match(t, i)).Select(Function(p) t(p(0)).Text).ToList() : i = Match(t, i) + 1
        If i >= t.Count OrElse Not t(i).IsWord("VALUES") Then Return r
        i += 1
        While i < t.Count AndAlso t(i).IsOp("(")
            Dim m = Match(t, i), ps = Parts(t, i + 1, m)
            For j = 0 To Math.Min(ps.Count, names.Count) - 1
                If ps(j)(1) - ps(j)(0) = 1 Then put(ps(j)(0), names(j))
            Next
            i = m + 1
            If i < t.Count AndAlso t(i).IsOp(",") Then i += 1
        End While
        Return r
    End Function

    Private Function Command(ByVal sql As String, ByVal params As Dictionary(Of String, Object)) As SqliteCommand
        If sysdb Then FillSysDatabases() : sysdb = False
        If Verbose Then Console.WriteLine("  -> " & sql)
        Dim cmd As New SqliteCommand(sql, conn)
        For Each x In Tokenize(sql).Where(Function(y) y.Kind = TK.Var AndAlso Not y.Text.StartsWith("@@")).Select(Function(y) y.Text).Distinct(StringComparer.OrdinalIgnoreCase)
            Dim v As Object = Nothing
            If params IsNot Nothing Then params.TryGetValue(x, v)
            cmd.Parameters.Add(New SqliteParameter(x, ToSqlite(v)))
        Next
        Return cmd
    End Function

    ''' <summary>A parameter's value as SQLite keeps it: dates as text, booleans and integers as integers, decimals as reals.</summary>
    Private Shared Function ToSqlite(ByVal v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        If TypeOf v Is DateTime Then Return SqlType.DateText(CDate(v))
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        ' A decimal with more than about 15 significant digits loses digits here, whereas SQL
        ' Server's decimal keeps up to 38.
        If TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return Convert.ToDouble(v)
        If TypeOf v Is Guid Then Return v.ToString().ToUpperInvariant()
        If TypeOf v Is TimeSpan Then Return CType(v, TimeSpan).ToString("hh\:mm\:ss\.fffffff")
        If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return Convert.ToInt64(v)
        Return v
    End Function

    Private Function RunSql(ByVal sql As String, ByVal t As List(Of Tok), ByVal params As Dictionary(Of String, Object), ByVal w As TdsWriter) As Long
        Using cmd = Command(sql, params)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Runs a query and types its columns: the column's declared type, else what the T-SQL says (CAST,
    ''' COUNT, the column an aggregate is taken from), else what the values are.</summary>
    Private Function Query(ByVal sql As String, ByVal t As List(Of Tok), ByVal params As Dictionary(Of String, Object)) As Tuple(Of List(Of Column), List(Of Object()))
        Dim hints As List(Of Hint) = Nothing
        Try
            If t(0).IsWord("SELECT") Then hints = TSql.Hints(t, 0, t.Count, Me)
        Catch ex As Exception
        End Try
        Dim cols As New List(Of Column), rows As New List(Of Object())
        Using cmd = Command(sql, params)
            Using r = cmd.ExecuteReader()
                Dim n = r.FieldCount
                While r.Read()
                    Dim row(n - 1) As Object
                    For i = 0 To n - 1 : row(i) = r.GetValue(i) : Next
                    rows.Add(row)
                End While
                For i = 0 To n - 1
                    Dim h = If(hints IsNot Nothing AndAlso hints.Count = n, hints(i), Nothing)
                    Dim c As New Column With {.Name = r.GetName(i)}
                    Dim decl = r.GetDataTypeName(i)
                    If decl.StartsWith("t_", StringComparison.OrdinalIgnoreCase) OrElse decl = "INTEGER" Then c.Type = Declared(decl)
                    If c.Type Is Nothing AndAlso h IsNot Nothing Then c.Type = h.Type
                    Dim k = i
                    If c.Type Is Nothing Then c.Type = If(Declared(decl), SqlType.Infer(rows.Select(Function(x) x(k))))
                    For Each row In rows : c.Type = c.Type.Fit(row(i)) : Next
                    If h IsNot Nothing AndAlso h.Name IsNot Nothing Then c.Name = h.Name
                    cols.Add(c)
                Next
            End Using
        End Using
        Return Tuple.Create(cols, rows)
    End Function

    ' ---- DDL ----

    ' A column definition: name, type (kept as t_<type>), NULL/NOT NULL, DEFAULT, IDENTITY, PRIMARY KEY, UNIQUE.
    Private Function ColumnDef(ByVal t As List(Of Tok), ByVal a As Integer, ByVal b As Integer, ByVal rw As Rewriter, ByRef ident As Boolean, ByRef pk As Boolean) As String
        Dim name = t(a).Text, k = a + 1
        If k < b AndAlso t(k).IsWord("AS") Then Return """" & name & """ AS (" & TSql.Join(rw.Rw(t, k + 1, b)) & ")"
        Dim ts = k
        k += 1
        If k < b AndAlso t(k).IsOp("(") Then k = Match(t, k) + 1
        Dim ty = SqlType.Parse(Raw(t, ts, k))
        Dim sb As New StringBuilder(), notNull = False, def As String = Nothing, uniq = False
        While k < b
            Dim x = t(k)
            If x.IsWord("IDENTITY") Then
                ident = True : k += 1
                ' The IDENTITY seed and increment are skipped. SQLite's AUTOINCREMENT numbers from
                ' 1 by 1, and only when the identity column is the sole key or there is no key;
                ' otherwise no values are generated.
                If k < b AndAlso t(k).IsOp("(") Then k = Match(t, k)
            ElseIf x.IsWord("NOT") AndAlso k + 1 < b AndAlso t(k + 1).IsWord("NULL") Then
                notNull = True : k += 1
            ElseIf x.IsWord("CONSTRAINT", "COLLATE") Then
                k += 1
            ElseIf x.IsWord("DEFAULT") Then
                Dim e = k + 1
                If t(e).IsOp("(") Then
                    e = Match(t, e) + 1
                Else
                    While e < b AndAlso (t(e).IsOp("-") OrElse t(e).IsOp("+")) : e += 1 : End While
                    e += 1
                End If
                def = TSql.Join(rw.Rw(t, k + 1, e)) : k = e - 1
            ElseIf x.IsWord("PRIMARY") Then
                pk = True
            ElseIf x.IsWord("UNIQUE") Then
                uniq = True
            ElseIf x.IsWord("CHECK", "REFERENCES") Then
                ' CHECK and REFERENCES on a column are not carried over, nor are FOREIGN KEY,
                ' CHECK and INDEX elements of the table, so SQLite never enforces them.
                Exit While
            End If
            k += 1
        End While
        sb.Append("""" & name & """ " & ty.StoredName())
        If ty.IsText Then sb.Append(" COLLATE TSQL")
        If notNull Then sb.Append(" NOT NULL")
        If def IsNot Nothing Then sb.Append(" DEFAULT (" & def & ")")
        If uniq Then sb.Append(" UNIQUE")
        Return sb.ToString()
    End Function

    ' Names in "( a ASC, b DESC )" at t(i).
    Private Shared Function KeyColumns(ByVal t As List(Of Tok), ByVal i As Integer) As List(Of String)
        Dim m = Match(t, i)
        Return Parts(t, i + 1, m).Select(Function(p) """" & t(p(0)).Text & """" & If(p(1) - p(0) > 1 AndAlso t(p(0) + 1).IsWord("DESC"), " DESC", "")).ToList()
    End Function

    Private Function CreateTable(ByVal t As List(Of Tok), ByVal rw As Rewriter) As String
        Dim i = 2
        Dim name = TSql.Join(rw.Name(rw.ReadName(t, i, t.Count)))
        Dim close = Match(t, i)
        Dim defs As New List(Of String), keys As List(Of String) = Nothing, uniques As New List(Of String), identCol As String = Nothing, colPk As New List(Of String)
        For Each p In Parts(t, i + 1, close)
            Dim a = p(0), b = p(1)
            If t(a).IsWord("CONSTRAINT") Then a += 2
            If t(a).IsWord("PRIMARY", "UNIQUE") Then
                Dim k = a
                While Not t(k).IsOp("(") : k += 1 : End While
                If t(a).IsWord("PRIMARY") Then keys = KeyColumns(t, k) Else uniques.Add("UNIQUE (" & String.Join(",", KeyColumns(t, k)) & ")")
            ElseIf t(a).IsWord("FOREIGN", "CHECK", "INDEX") Then
                Continue For
            Else
                Dim ident = False, pk = False
                Dim d = ColumnDef(t, a, b, rw, ident, pk)
                If ident Then identCol = t(a).Text
                If pk Then colPk.Add("""" & t(a).Text & """")
                defs.Add(d)
            End If
        Next
        If keys Is Nothing AndAlso colPk.Count > 0 Then keys = colPk
        If identCol IsNot Nothing AndAlso (keys Is Nothing OrElse (keys.Count = 1 AndAlso keys(0).Equals("""" & identCol & """", StringComparison.OrdinalIgnoreCase))) Then
            Dim at = defs.FindIndex(Function(d) d.StartsWith("""" & identCol & """ "))
            defs(at) = """" & identCol & """ INTEGER PRIMARY KEY AUTOINCREMENT"
            keys = Nothing
        End If
        For k = 0 To defs.Count - 1 : defs(k) = defs(k).Replace(" UNIQUE", "") & If(defs(k).EndsWith(" UNIQUE"), " UNIQUE", "") : Next
        If keys IsNot Nothing Then defs.Add("PRIMARY KEY (" & String.Join(",", keys) & ")")
        defs.AddRange(uniques)
        Return "CREATE TABLE " & name & " (" & String.Join(", ", defs) & ")"
    End Function

    Private Function CreateIndex(ByVal t As List(Of Tok), ByVal rw As Rewriter) As String
        Dim unique = t.Take(4).Any(Function(x) x.IsWord("UNIQUE"))
        Dim i = t.FindIndex(Function(x) x.IsWord("INDEX")) + 1
        Dim idx = t(i).Text
        i += 2
        Dim tbl = rw.ReadName(t, i, t.Count)
        Dim q = rw.Name(tbl)
        Dim schema = If(q.Count > 1, q(0).Sql() & ".", "")
        ' The name carries the table because SQLite index names are unique per database and SQL
        ' Server's per table. With IF NOT EXISTS, an index name already used on the table is
        ' silently skipped, where SQL Server raises an error. A WHERE filter or INCLUDE list after
        ' the key columns is dropped.
        Return "CREATE " & If(unique, "UNIQUE ", "") & "INDEX IF NOT EXISTS " & schema & """" & tbl.Last().Text & "_" & idx & """ ON """ & tbl.Last().Text & """ (" & String.Join(",", KeyColumns(t, i)) & ")"
    End Function

    Private Sub AlterTable(ByVal t As List(Of Tok), ByVal rw As Rewriter)
        Dim i = 2
        Dim tbl = rw.ReadName(t, i, t.Count)
        Dim name = TSql.Join(rw.Name(tbl))
        If i + 1 < t.Count AndAlso t(i).IsWord("WITH") Then i += 2
        If i >= t.Count Then Return
        If t(i).IsWord("ADD") Then
            For Each p In Parts(t, i + 1, t.Count)
                Dim a = p(0)
                ' SQLite cannot add a constraint to an existing table, so an added PRIMARY KEY or
                ' UNIQUE becomes a unique index, and its columns are not made NOT NULL. Added
                ' FOREIGN KEY, CHECK and DEFAULT constraints are ignored.
                If t(a).IsWord("CONSTRAINT") AndAlso t(a + 2).IsWord("PRIMARY", "UNIQUE") Then
                    Dim k = a + 2
                    While Not t(k).IsOp("(") : k += 1 : End While
                    Exec("CREATE UNIQUE INDEX IF NOT EXISTS """ & tbl.Last().Text & "_" & t(a + 1).Text & """ ON " & name & " (" & String.Join(",", KeyColumns(t, k)) & ")")
                ElseIf Not t(a).IsWord("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "DEFAULT") Then
                    Dim ident = False, pk = False
                    Dim d = ColumnDef(t, a, p(1), rw, ident, pk)
                    ' SQLite refuses ADD COLUMN NOT NULL without a default. The column is
                    ' therefore nullable here, whereas SQL Server keeps it NOT NULL, adding it
                    ' only to an empty table.
                    If d.Contains(" NOT NULL") AndAlso Not d.Contains(" DEFAULT ") Then d = d.Replace(" NOT NULL", "")
                    Exec("ALTER TABLE " & name & " ADD COLUMN " & d)
                End If
            Next
        ElseIf t(i).IsWord("DROP") AndAlso i + 1 < t.Count AndAlso t(i + 1).IsWord("COLUMN") Then
            For Each p In Parts(t, i + 2, t.Count)
                Exec("ALTER TABLE " & name & " DROP COLUMN """ & t(p(0)).Text & """")
            Next
        ElseIf t(i).IsWord("ALTER") Then
            Throw New SqlError(4922, "ALTER TABLE ALTER COLUMN is not supported by this stand-in.")
        End If
    End Sub

    Private Sub DropDatabase(ByVal name As String)
        Dim actual = FindDatabase(name)
        If actual Is Nothing Then Throw New SqlError(3701, "Cannot drop the database '" & name & "', because it does not exist or you do not have permission.")
        If actual.Equals(Database, StringComparison.OrdinalIgnoreCase) OrElse actual = "master" Then Throw New SqlError(3702, "Cannot drop database """ & actual & """ because it is currently in use.")
        For Each suffix In {"", "-wal", "-shm"}
            File.Delete(FileOf(actual) & suffix)
        Next
    End Sub

    ' ---- procedures ----

    ''' <summary>EXEC name args: the arguments as (name or Nothing, value).</summary>
    Private Sub ExecProc(ByVal t As List(Of Tok), ByVal params As Dictionary(Of String, Object), ByVal w As TdsWriter)
        Dim i = 1
        If t.Count > 2 AndAlso t(1).Kind = TK.Var AndAlso t(2).IsOp("=") Then i = 3
        Dim rw As New Rewriter(Me)
        Dim proc = rw.ReadName(t, i, t.Count).Last().Text
        Dim args As New List(Of KeyValuePair(Of String, Object))
        For Each p In Parts(t, i, t.Count)
            Dim a = p(0), nm As String = Nothing
            If p(1) - a >= 3 AndAlso t(a).Kind = TK.Var AndAlso t(a + 1).IsOp("=") Then nm = t(a).Text : a += 2
            Dim x = t(a), v As Object
            Select Case x.Kind
                Case TK.Num : v = If(x.Text.Contains("."), CObj(Decimal.Parse(x.Text, Globalization.CultureInfo.InvariantCulture)), CObj(Long.Parse(x.Text)))
                Case TK.Var : v = Nothing : If params IsNot Nothing Then params.TryGetValue(x.Text, v)
                Case Else : v = If(x.IsWord("NULL"), DBNull.Value, CObj(x.Text))
            End Select
            args.Add(New KeyValuePair(Of String, Object)(nm, v))
        Next
        CallProc(proc, args, w)
    End Sub

    ''' <summary>Runs a procedure called from EXEC or by RPC. Its results end with DONEINPROC.</summary>
    Public Sub CallProc(ByVal proc As String, ByVal args As List(Of KeyValuePair(Of String, Object)), ByVal w As TdsWriter)
        Dim arg = Function(pos As Integer, name As String) As Object
                      Dim named = args.FirstOrDefault(Function(a) a.Key IsNot Nothing AndAlso a.Key.Equals(name, StringComparison.OrdinalIgnoreCase))
                      If named.Key IsNot Nothing Then Return named.Value
                      Return If(pos < args.Count AndAlso args(pos).Key Is Nothing, args(pos).Value, Nothing)
                  End Function
        Select Case proc.ToLowerInvariant()
            Case "sp_executesql"
                Dim ps As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For Each a In args.Skip(2)
                    If a.Key IsNot Nothing Then ps(a.Key) = a.Value
                Next
                RunBatch(Convert.ToString(arg(0, "@stmt")), ps, w, True)
            Case "sp_columns"
                SpColumns(Convert.ToString(arg(0, "@table_name")), w)
            Case Else
                ' Only sp_executesql and sp_columns exist here. Every other system or user
                ' procedure gives 2812.
                Throw New SqlError(2812, "Could not find stored procedure '" & proc & "'.")
        End Select
    End Sub

    ' ODBC data type codes, as sp_columns gives them.
    Private Shared Function OdbcType(ByVal ty As SqlType) As Integer
        Select Case ty.Name
            Case "bit" : Return -7
            Case "tinyint" : Return -6
            Case "smallint" : Return 5
            Case "int" : Return 4
            Case "bigint" : Return -5
            Case "real" : Return 7
            Case "float" : Return 6
            Case "decimal", "money", "smallmoney" : Return 3
            Case "numeric" : Return 2
            Case "char" : Return 1
            Case "varchar" : Return If(ty.Length < 0, -1, 12)
            Case "text" : Return -1
            Case "nchar" : Return -8
            Case "nvarchar" : Return If(ty.Length < 0, -10, -9)
            Case "ntext", "xml" : Return -10
            Case "datetime", "smalldatetime" : Return 11
            Case "binary" : Return -2
            Case "varbinary" : Return If(ty.Length < 0, -4, -3)
            Case "image" : Return -4
            Case "uniqueidentifier" : Return -11
        End Select
        Return -9
    End Function

    ' sp_columns: one row per column of the table, from the table itself; the columns cDBCamposService reads.
    Private Sub SpColumns(ByVal table As String, ByVal w As TdsWriter)
        table = table.Replace("[", "").Replace("]", "")
        table = table.Substring(table.LastIndexOf("."c) + 1)
        ' Only three of the columns SQL Server's sp_columns returns are given. The table is looked
        ' up only in the current database after its owner and database parts are stripped, and the
        ' other arguments are ignored.
        Dim cols As New List(Of Column) From {New Column With {.Name = "COLUMN_NAME", .Type = SqlType.Parse("sysname")},
            New Column With {.Name = "DATA_TYPE", .Type = SqlType.Parse("smallint")}, New Column With {.Name = "TYPE_NAME", .Type = SqlType.Parse("sysname")}}
        Dim rows As New List(Of Object())
        Using cmd As New SqliteCommand("PRAGMA table_info(""" & table.Replace("""", "") & """)", conn)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim decl = Convert.ToString(r.GetValue(2)), ty = If(Declared(decl), New SqlType("nvarchar", -1))
                    Dim ident = decl.Equals("INTEGER", StringComparison.OrdinalIgnoreCase)
                    rows.Add({r.GetString(1), OdbcType(ty), ty.Name & If(ident, " identity", "")})
                End While
            End Using
        End Using
        w.ColMetadata(cols)
        For Each row In rows : w.Row(cols, row) : Next
        w.Done(&HFF, &H11, &HC1, rows.Count)
    End Sub
End Class
