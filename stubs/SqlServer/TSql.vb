' Stands in for Microsoft SQL Server: reading T-SQL. Splits a batch into statements and rewrites the T-SQL that
' differs from SQLite (names with database and schema, [brackets], N'' literals, TOP, functions, CAST, table hints),
' and works out the types of computed result columns from CAST, COUNT and the columns they are taken from.
Imports System.Text.RegularExpressions

Public Enum TK
    Word
    QIdent
    Str
    NStr
    Num
    Var
    Op
End Enum

Public Class Tok
    Public Kind As TK
    Public Text As String

    Public Sub New(ByVal k As TK, ByVal t As String)
        Kind = k : Text = t
    End Sub

    Public Function IsWord(ByVal ParamArray w As String()) As Boolean
        Return Kind = TK.Word AndAlso w.Any(Function(x) String.Equals(x, Text, StringComparison.OrdinalIgnoreCase))
    End Function
    Public Function IsOp(ByVal o As String) As Boolean
        Return Kind = TK.Op AndAlso Text = o
    End Function
    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TK.Word OrElse Kind = TK.QIdent
        End Get
    End Property
    Public ReadOnly Property IsString As Boolean
        Get
            Return Kind = TK.Str OrElse Kind = TK.NStr
        End Get
    End Property

    ''' <summary>The token as SQLite reads it.</summary>
    Public Function Sql() As String
        Select Case Kind
            Case TK.QIdent : Return """" & Text.Replace("""", """""") & """"
            Case TK.Str, TK.NStr : Return "'" & Text.Replace("'", "''") & "'"
        End Select
        Return Text
    End Function
End Class

''' <summary>What is known of a result column before it runs: a name ("" for none) and a type.</summary>
Public Class Hint
    Public Name As String
    Public Type As SqlType
End Class

Public Module TSql
    Private ReadOnly StatementWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "ALTER", "USE", "EXEC", "EXECUTE", "DECLARE",
        "SET", "BEGIN", "COMMIT", "ROLLBACK", "SAVE", "PRINT", "IF", "TRUNCATE", "GO"}
    Private ReadOnly ClauseEnd As String() = {"WHERE", "GROUP", "ORDER", "HAVING", "UNION", "EXCEPT", "INTERSECT", "OPTION", "FOR"}

    Public Function Tokenize(ByVal sql As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0, n = sql.Length
        Dim at = Function(k As Integer) As Char
                     Return If(k < n, sql(k), ChrW(0))
                 End Function
        While i < n
            Dim c = sql(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso at(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso at(i + 1) = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2)
                i = If(e < 0, n, e + 2)
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c), sb As New StringBuilder()
                i += 1
                While i < n
                    If sql(i) = close Then
                        If at(i + 1) = close Then sb.Append(close) : i += 2 : Continue While
                        Exit While
                    End If
                    sb.Append(sql(i)) : i += 1
                End While
                i += 1
                r.Add(New Tok(TK.QIdent, sb.ToString()))
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso at(i + 1) = "'"c) Then
                Dim kind = If(c = "'"c, TK.Str, TK.NStr), sb As New StringBuilder()
                i += If(c = "'"c, 1, 2)
                While i < n
                    If sql(i) = "'"c Then
                        If at(i + 1) = "'"c Then sb.Append("'"c) : i += 2 : Continue While
                        Exit While
                    End If
                    sb.Append(sql(i)) : i += 1
                End While
                i += 1
                r.Add(New Tok(kind, sb.ToString()))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(at(i + 1))) Then
                Dim s = i
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "."c OrElse ((sql(i) = "+"c OrElse sql(i) = "-"c) AndAlso (sql(i - 1) = "e"c OrElse sql(i - 1) = "E"c)))
                    i += 1
                End While
                r.Add(New Tok(TK.Num, sql.Substring(s, i - s)))
            ElseIf c = "@"c OrElse Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                Dim s = i
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse "_@#$".IndexOf(sql(i)) >= 0) : i += 1 : End While
                r.Add(New Tok(If(c = "@"c, TK.Var, TK.Word), sql.Substring(s, i - s)))
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                If {"<>", "!=", "<=", ">=", "!<", "!>", "||"}.Contains(two) Then
                    r.Add(New Tok(TK.Op, two)) : i += 2
                Else
                    r.Add(New Tok(TK.Op, c.ToString())) : i += 1
                End If
            End If
        End While
        Return r
    End Function

    ''' <summary>Splits a batch into statements: at ";" and where a statement keyword starts a new one (T-SQL needs no ";").</summary>
    Public Function Split(ByVal toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim all As New List(Of List(Of Tok)), cur As New List(Of Tok), depth = 0, ifBody = 0
        Dim flush = Sub()
                        If cur.Count > 0 Then all.Add(cur)
                        cur = New List(Of Tok)() : ifBody = 0
                    End Sub
        For Each t In toks
            If depth = 0 AndAlso t.IsOp(";") Then flush() : Continue For
            ' GO is taken as a separator wherever it stands at depth 0. SQL Server itself does not
            ' know GO: client tools split batches at it when it stands on a line of its own, and a
            ' batch that still contains it is rejected.
            If depth = 0 AndAlso t.IsWord("GO") Then flush() : Continue For
            If t.IsOp("(") Then depth += 1
            If t.IsOp(")") Then depth -= 1
            If depth = 0 AndAlso t.Kind = TK.Word AndAlso StatementWords.Contains(t.Text) AndAlso cur.Count > 0 AndAlso Not Continues(cur, t) Then
                If cur(0).IsWord("IF") AndAlso ifBody = 0 Then
                    ifBody = 1
                Else
                    flush()
                End If
            End If
            cur.Add(t)
        Next
        flush()
        Return all
    End Function

    Private Function Continues(ByVal cur As List(Of Tok), ByVal t As Tok) As Boolean
        Dim first = cur(0), prev = cur(cur.Count - 1)
        If prev.IsWord("ON", "FOR", "AFTER", "INSTEAD", "OF") Then Return True
        If t.IsWord("SELECT") Then
            If prev.IsWord("UNION", "ALL", "EXCEPT", "INTERSECT", "AS") Then Return True
            If first.IsWord("INSERT") AndAlso Not cur.Any(Function(x) x.IsWord("VALUES")) Then Return True
        End If
        If t.IsWord("SET") AndAlso (first.IsWord("ALTER") OrElse (first.IsWord("UPDATE") AndAlso Not cur.Skip(1).Any(Function(x) x.IsWord("SET")))) Then Return True
        If t.IsWord("EXEC", "EXECUTE") AndAlso first.IsWord("INSERT") Then Return True
        Return False
    End Function

    ''' <summary>Index of the ")" matching the "(" at i.</summary>
    Public Function Match(ByVal t As List(Of Tok), ByVal i As Integer) As Integer
        Dim d = 0
        For k = i To t.Count - 1
            If t(k).IsOp("(") Then d += 1
            If t(k).IsOp(")") Then
                d -= 1
                If d = 0 Then Return k
            End If
        Next
        Throw New SqlError(102, "Incorrect syntax near '('.")
    End Function

    ''' <summary>Ranges of the comma-separated parts of t(s) .. t(e-1) at depth 0.</summary>
    Public Function Parts(ByVal t As List(Of Tok), ByVal s As Integer, ByVal e As Integer) As List(Of Integer())
        Dim r As New List(Of Integer()), d = 0, st = s
        For k = s To e - 1
            If t(k).IsOp("(") Then d += 1
            If t(k).IsOp(")") Then d -= 1
            If d = 0 AndAlso t(k).IsOp(",") Then r.Add({st, k}) : st = k + 1
        Next
        If e > st Then r.Add({st, e})
        Return r
    End Function

    ''' <summary>Index of the first of t(s) .. t(e-1) at depth 0 that is one of the words; e if none.</summary>
    Public Function WordAt(ByVal t As List(Of Tok), ByVal s As Integer, ByVal e As Integer, ByVal ParamArray words As String()) As Integer
        Dim d = 0
        For k = s To e - 1
            If t(k).IsOp("(") Then d += 1
            If t(k).IsOp(")") Then d -= 1
            If d = 0 AndAlso t(k).IsWord(words) Then Return k
        Next
        Return e
    End Function

    ''' <summary>The tokens joined as written (for type names): "decimal(18,2)".</summary>
    Public Function Raw(ByVal t As List(Of Tok), ByVal s As Integer, ByVal e As Integer) As String
        Return String.Concat(t.Skip(s).Take(e - s).Select(Function(x) x.Text))
    End Function

    Public Function Join(ByVal t As IEnumerable(Of Tok)) As String
        Dim sb As New StringBuilder(), prev As Tok = Nothing
        For Each x In t
            If prev IsNot Nothing AndAlso Not (x.IsOp(".") OrElse x.IsOp(",") OrElse x.IsOp(")") OrElse prev.IsOp(".") OrElse prev.IsOp("(") OrElse (x.IsOp("(") AndAlso prev.Kind = TK.Word)) Then sb.Append(" "c)
            sb.Append(x.Sql())
            prev = x
        Next
        Return sb.ToString()
    End Function

    ' ---- types of result columns ----

    ''' <summary>Names and types of the columns of the SELECT starting at t(s), or Nothing when it has a *.</summary>
    Public Function Hints(ByVal t As List(Of Tok), ByVal s As Integer, ByVal e As Integer, ByVal eng As Engine) As List(Of Hint)
        Dim i = s + 1
        If i < e AndAlso t(i).IsWord("DISTINCT", "ALL") Then i += 1
        If i < e AndAlso t(i).IsWord("TOP") Then
            i = If(t(i + 1).IsOp("("), Match(t, i + 1) + 1, i + 2)
            If i < e AndAlso t(i).IsWord("PERCENT") Then i += 1
            If i + 1 < e AndAlso t(i).IsWord("WITH") AndAlso t(i + 1).IsWord("TIES") Then i += 2
        End If
        Dim fromAt = WordAt(t, i, e, {"FROM", "INTO"}.Concat(ClauseEnd).ToArray())
        Dim scope = Sources(t, fromAt, e, eng)
        Dim r As New List(Of Hint)
        For Each p In Parts(t, i, fromAt)
            Dim a = p(0), b = p(1), h As New Hint()
            If t(b - 1).IsOp("*") Then Return Nothing
            If b - a >= 3 AndAlso t(b - 2).IsWord("AS") AndAlso t(b - 1).IsName Then
                h.Name = t(b - 1).Text : b -= 2
            ElseIf b - a >= 3 AndAlso t(a + 1).IsOp("=") AndAlso t(a).IsName Then
                h.Name = t(a).Text : a += 2                       ' alias = expression
            ElseIf b - a >= 2 AndAlso t(b - 1).IsName AndAlso (t(b - 2).IsOp(")") OrElse t(b - 2).IsString OrElse t(b - 2).Kind = TK.Num) Then
                h.Name = t(b - 1).Text : b -= 1
            ElseIf Not (t(b - 1).IsName AndAlso (b - a = 1 OrElse t(b - 2).IsOp("."))) Then
                h.Name = ""                                       ' an expression without a name
            End If
            h.Type = TypeOf_(t, a, b, scope, eng)
            r.Add(h)
        Next
        Return r
    End Function

    ' The tables and derived tables of a FROM clause: alias -> {database, table} or alias -> hints.
    Private Class Scope
        Public Tables As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)
        Public Derived As New Dictionary(Of String, List(Of Hint))(StringComparer.OrdinalIgnoreCase)
    End Class

    Private Function Sources(ByVal t As List(Of Tok), ByVal s As Integer, ByVal e As Integer, ByVal eng As Engine) As Scope
        Dim sc As New Scope(), k = s + 1
        If s >= e OrElse Not t(s).IsWord("FROM") Then Return sc
        While k < e
            Dim x = t(k)
            If x.IsWord(ClauseEnd) Then Exit While
            Dim startsSource = t(k - 1).IsWord("FROM", "JOIN", "APPLY") OrElse t(k - 1).IsOp(",")
            If startsSource AndAlso x.IsOp("(") AndAlso k + 1 < e AndAlso t(k + 1).IsWord("SELECT") Then
                Dim m = Match(t, k)
                Dim sub_ = Hints(t, k + 1, m, eng)
                k = m + 1
                If k < e AndAlso t(k).IsWord("AS") Then k += 1
                If k < e AndAlso t(k).IsName AndAlso sub_ IsNot Nothing Then sc.Derived(t(k).Text) = sub_
                k += 1
            ElseIf startsSource AndAlso x.IsName Then
                Dim names As New List(Of String) From {x.Text}
                k += 1
                While k + 1 < e AndAlso t(k).IsOp(".")
                    If t(k + 1).IsOp(".") Then names.Add("") : k += 1 Else names.Add(t(k + 1).Text) : k += 2
                End While
                Dim db = If(names.Count >= 3, names(names.Count - 3), Nothing)
                Dim table = names(names.Count - 1), [alias] = table
                If k < e AndAlso t(k).IsWord("AS") Then k += 1
                If k < e AndAlso t(k).IsName AndAlso Not t(k).IsWord("WHERE", "LEFT", "RIGHT", "INNER", "OUTER", "FULL", "CROSS", "JOIN", "ON", "WITH", "GROUP", "ORDER", "HAVING", "UNION") Then [alias] = t(k).Text : k += 1
                sc.Tables([alias]) = {db, table}
            Else
                k += 1
            End If
        End While
        Return sc
    End Function

    Private Function TypeOf_(ByVal t As List(Of Tok), ByVal a As Integer, ByVal b As Integer, ByVal sc As Scope, ByVal eng As Engine) As SqlType
        If b <= a Then Return Nothing
        Dim x = t(a)
        If b - a = 1 Then
            Select Case x.Kind
                Case TK.Str : Return New SqlType("varchar", Math.Max(1, x.Text.Length))
                Case TK.NStr : Return New SqlType("nvarchar", Math.Max(1, x.Text.Length))
                Case TK.Num
                    If x.Text.Contains(".") Then
                        Dim digits = x.Text.Replace(".", "").TrimStart("0"c).Length
                        Dim scale = x.Text.Length - x.Text.IndexOf("."c) - 1
                        Return New SqlType("numeric", 0, Math.Max(digits, scale), scale)
                    End If
                    ' A whole-number literal of ten or more characters gets bigint here, so
                    ' 1000000000 is bigint even though it fits int. SQL Server types such a
                    ' literal by its value: int while it fits, and decimal beyond the int range,
                    ' never bigint.
                    Return New SqlType(If(x.Text.Length > 9, "bigint", "int"))
                Case TK.Word, TK.QIdent : Return ColumnType(Nothing, x.Text, sc, eng)
            End Select
            Return Nothing
        End If
        If b - a = 3 AndAlso x.IsName AndAlso t(a + 1).IsOp(".") AndAlso t(a + 2).IsName Then Return ColumnType(x.Text, t(a + 2).Text, sc, eng)
        If x.IsOp("(") AndAlso Match(t, a) = b - 1 Then Return TypeOf_(t, a + 1, b - 1, sc, eng)
        If x.IsWord("CASE") Then
            Dim k = a + 1, d = 0
            While k < b AndAlso Not (d = 0 AndAlso t(k).IsWord("THEN"))
                If t(k).IsOp("(") Then d += 1
                If t(k).IsOp(")") Then d -= 1
                k += 1
            End While
            Dim e = k + 1
            While e < b AndAlso Not (d = 0 AndAlso t(e).IsWord("WHEN", "ELSE", "END"))
                If t(e).IsOp("(") Then d += 1
                If t(e).IsOp(")") Then d -= 1
                e += 1
            End While
            Return TypeOf_(t, k + 1, e, sc, eng)
        End If
        If x.Kind = TK.Word AndAlso a + 1 < b AndAlso t(a + 1).IsOp("(") AndAlso Match(t, a + 1) = b - 1 Then
            Dim args = Parts(t, a + 2, b - 1)
            Select Case x.Text.ToUpperInvariant()
                Case "CAST"
                    For k = a + 2 To b - 2
                        If t(k).IsWord("AS") AndAlso Parts(t, a + 2, k).Count = 1 Then Return SqlType.Parse(Raw(t, k + 1, b - 1))
                    Next
                Case "COUNT", "LEN", "DATEDIFF" : Return New SqlType("int")
                Case "GETDATE" : Return New SqlType("datetime")
                Case "MAX", "MIN", "LTRIM", "RTRIM"
                    If args.Count > 0 Then
                        Dim arg = args(0)
                        If t(arg(0)).IsWord("DISTINCT", "ALL") Then arg(0) += 1
                        Return TypeOf_(t, arg(0), arg(1), sc, eng)
                    End If
            End Select
        End If
        Return Nothing
    End Function

    Private Function ColumnType(ByVal [alias] As String, ByVal col As String, ByVal sc As Scope, ByVal eng As Engine) As SqlType
        For Each kv In sc.Derived
            If [alias] IsNot Nothing AndAlso Not kv.Key.Equals([alias], StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim h = kv.Value.FirstOrDefault(Function(y) y.Name IsNot Nothing AndAlso y.Name.Equals(col, StringComparison.OrdinalIgnoreCase))
            If h IsNot Nothing Then Return h.Type
        Next
        For Each kv In sc.Tables
            If [alias] IsNot Nothing AndAlso Not kv.Key.Equals([alias], StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim ty = eng.ColumnType(kv.Value(0), kv.Value(1), col)
            If ty IsNot Nothing Then Return ty
        Next
        Return Nothing
    End Function
End Module

''' <summary>Rewrites one statement's T-SQL for SQLite, through the engine for database names.</summary>
Public Class Rewriter
    Private ReadOnly eng As Engine

    Public Sub New(ByVal e As Engine)
        eng = e
    End Sub

    Public Function Rewrite(ByVal t As List(Of Tok)) As String
        Dim toks = New List(Of Tok)(t)
        If toks.Count > 1 AndAlso toks(0).IsWord("INSERT") AndAlso Not toks(1).IsWord("INTO") Then toks.Insert(1, New Tok(TK.Word, "INTO"))
        If toks.Count > 1 AndAlso toks(0).IsWord("DELETE") AndAlso Not toks(1).IsWord("FROM") Then toks.Insert(1, New Tok(TK.Word, "FROM"))
        Return TSql.Join(Rw(toks, 0, toks.Count))
    End Function

    Private Function Tpl(ByVal fmt As String, ByVal ParamArray a As List(Of Tok)()) As List(Of Tok)
        Dim r As New List(Of Tok)
        For Each p In Regex.Split(fmt, "(\{\d\})")
            If p.Length = 3 AndAlso p(0) = "{"c Then r.AddRange(a(AscW(p(1)) - 48)) Else r.AddRange(Tokenize(p))
        Next
        Return r
    End Function

    Private Shared Function Q(ByVal s As String) As Tok
        Return New Tok(TK.QIdent, s)
    End Function

    ' Rewrites a database.schema.object name (or schema.object) to what SQLite knows: object, or attached.object.
    Public Function Name(ByVal parts As List(Of Tok)) As List(Of Tok)
        Dim p = parts.ToList()
        If p.Count >= 4 Then p.RemoveAt(0)
        If p.Count = 3 AndAlso p(0) IsNot Nothing AndAlso p(0).IsName AndAlso p(0).Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) Then p.RemoveAt(0)
        Dim last = p(p.Count - 1)
        Dim isSysDb = last IsNot Nothing AndAlso last.IsName AndAlso (last.Text.Equals("sysdatabases", StringComparison.OrdinalIgnoreCase) OrElse
            (p.Count >= 2 AndAlso last.Text.Equals("databases", StringComparison.OrdinalIgnoreCase) AndAlso p(p.Count - 2) IsNot Nothing AndAlso p(p.Count - 2).Text.Equals("sys", StringComparison.OrdinalIgnoreCase)))
        If isSysDb Then eng.NeedSysDatabases() : Return New List(Of Tok) From {New Tok(TK.Word, "temp"), New Tok(TK.Op, "."), Q("sysdatabases")}
        Dim r As New List(Of Tok)
        If p.Count = 3 Then
            Dim db = eng.DatabaseAlias(p(0).Text)
            If db IsNot Nothing Then r.Add(Q(db)) : r.Add(New Tok(TK.Op, "."))
            r.Add(ToName(last))
            Return r
        End If
        If p.Count = 2 AndAlso p(0) IsNot Nothing AndAlso p(0).Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) Then Return New List(Of Tok) From {ToName(last)}
        For k = 0 To p.Count - 1
            If k > 0 Then r.Add(New Tok(TK.Op, "."))
            r.Add(ToName(p(k)))
        Next
        Return r
    End Function

    Private Shared Function ToName(ByVal x As Tok) As Tok
        Return If(x.Kind = TK.Word, x, Q(x.Text))
    End Function

    ''' <summary>Reads a possibly qualified name at t(i), moving i past it.</summary>
    Public Function ReadName(ByVal t As List(Of Tok), ByRef i As Integer, ByVal e As Integer) As List(Of Tok)
        Dim p As New List(Of Tok) From {t(i)}
        i += 1
        While i + 1 < e AndAlso t(i).IsOp(".")
            If t(i + 1).IsOp(".") Then
                p.Add(Nothing) : i += 1
            ElseIf t(i + 1).IsName OrElse t(i + 1).IsOp("*") Then
                p.Add(t(i + 1)) : i += 2
            Else
                Exit While
            End If
        End While
        Return p
    End Function

    ' Rewrites t(s) .. t(e-1), one parenthesised scope: TOP becomes LIMIT at the end of the scope.
    Public Function Rw(ByVal t As List(Of Tok), ByVal s As Integer, ByVal e As Integer) As List(Of Tok)
        Dim o As New List(Of Tok), limit As List(Of Tok) = Nothing, i = s
        While i < e
            Dim x = t(i)
            Dim nxt = If(i + 1 < e, t(i + 1), Nothing)
            Dim isCall = x.Kind = TK.Word AndAlso nxt IsNot Nothing AndAlso nxt.IsOp("(")
            If x.Kind = TK.Var AndAlso x.Text.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase) Then
                ' An identity column is the rowid here: the last one this connection inserted, NULL before any.
                o.AddRange(Tpl("nullif(last_insert_rowid(),0)")) : i += 1 : Continue While
            End If
            If x.IsWord("SELECT") Then
                o.Add(x) : i += 1
                If i < e AndAlso t(i).IsWord("DISTINCT", "ALL") Then o.Add(t(i)) : i += 1
                If i < e AndAlso t(i).IsWord("TOP") Then
                    If t(i + 1).IsOp("(") Then
                        Dim m = Match(t, i + 1)
                        limit = Rw(t, i + 2, m) : i = m + 1
                    Else
                        limit = New List(Of Tok) From {t(i + 1)} : i += 2
                    End If
                    ' TOP ... PERCENT drops the limit entirely, so every row comes back. SQL
                    ' Server returns only that percentage of the rows.
                    If i < e AndAlso t(i).IsWord("PERCENT") Then limit = Nothing : i += 1
                    ' WITH TIES is skipped but the LIMIT stays, so rows tied with the last one on
                    ' the ORDER BY are cut. SQL Server returns those tied rows as well.
                    If i + 1 < e AndAlso t(i).IsWord("WITH") AndAlso t(i + 1).IsWord("TIES") Then i += 2
                End If
                Continue While
            End If
            If x.IsName AndAlso nxt IsNot Nothing AndAlso nxt.IsOp(".") Then
                o.AddRange(Name(ReadName(t, i, e)))
                Continue While
            End If
            If x.IsName AndAlso Not isCall AndAlso x.Text.Equals("sysdatabases", StringComparison.OrdinalIgnoreCase) Then
                o.AddRange(Name(New List(Of Tok) From {x})) : i += 1 : Continue While
            End If
            ' Table hints are simply removed, here and for OPTION (...) just below. They change
            ' neither locking nor index choice, while SQL Server acts on them.
            If x.IsWord("WITH") AndAlso nxt IsNot Nothing AndAlso nxt.IsOp("(") AndAlso i + 2 < e AndAlso t(i + 2).IsWord("NOLOCK", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "READPAST", "NOWAIT", "TABLOCK", "TABLOCKX", "PAGLOCK", "XLOCK", "READUNCOMMITTED", "READCOMMITTED", "SERIALIZABLE", "INDEX", "FORCESEEK") Then
                i = Match(t, i + 1) + 1 : Continue While
            End If
            If x.IsWord("OPTION") AndAlso nxt IsNot Nothing AndAlso nxt.IsOp("(") Then i = Match(t, i + 1) + 1 : Continue While
            If x.IsWord("OFFSET") Then
                Dim k = i + 1
                While k < e AndAlso Not t(k).IsWord("ROWS", "ROW") : k += 1 : End While
                Dim off = Rw(t, i + 1, k), cnt = New List(Of Tok) From {New Tok(TK.Num, "-1")}
                i = k + 1
                If i < e AndAlso t(i).IsWord("FETCH") Then
                    k = i + 2
                    While k < e AndAlso Not t(k).IsWord("ROWS", "ROW") : k += 1 : End While
                    cnt = Rw(t, i + 2, k) : i = k + 2
                End If
                o.AddRange(Tpl("LIMIT {0} OFFSET {1}", cnt, off))
                Continue While
            End If
            If isCall Then
                Dim m = Match(t, i + 1)
                Dim f = [Call](x.Text.ToUpperInvariant(), t, i + 2, m)
                If f IsNot Nothing Then
                    o.AddRange(f)
                Else
                    o.Add(x) : o.Add(nxt) : o.AddRange(Rw(t, i + 2, m)) : o.Add(t(m))
                End If
                i = m + 1
                Continue While
            End If
            If x.IsOp("(") Then
                Dim m = Match(t, i)
                o.Add(x) : o.AddRange(Rw(t, i + 1, m)) : o.Add(t(m))
                i = m + 1
                Continue While
            End If
            ' "+" becomes "||" only when a string literal stands beside it. Between two character
            ' columns it stays "+", which SQLite evaluates as numeric addition, whereas SQL Server
            ' concatenates the strings.
            If x.IsOp("+") AndAlso ((o.Count > 0 AndAlso o(o.Count - 1).IsString) OrElse (nxt IsNot Nothing AndAlso nxt.IsString)) Then
                o.Add(New Tok(TK.Op, "||")) : i += 1 : Continue While
            End If
            If x.Kind = TK.NStr Then x = New Tok(TK.Str, x.Text)
            o.Add(x) : i += 1
        End While
        If limit IsNot Nothing Then o.AddRange(Tpl("LIMIT {0}", limit))
        Return o
    End Function

    Private Shared Function Affinity(ByVal ty As SqlType) As String
        Select Case ty.TdsType
            Case &H26, &H68 : Return "INTEGER"
            Case &H6D : Return "REAL"
            Case &H6A, &H6C, &H6E : Return "NUMERIC"
            Case &HA5, &HAD : Return "BLOB"
        End Select
        Return "TEXT"
    End Function

    ' T-SQL functions that SQLite lacks or names otherwise; Nothing for the ones kept as they are.
    Private Function [Call](ByVal fn As String, ByVal t As List(Of Tok), ByVal s As Integer, ByVal e As Integer) As List(Of Tok)
        Dim ranges = Parts(t, s, e)
        Dim a = ranges.Select(Function(r) Rw(t, r(0), r(1))).ToList()
        Dim arg = Function(k As Integer) As List(Of Tok)
                      Return If(k < a.Count, a(k), New List(Of Tok))
                  End Function
        Select Case fn
            Case "GETDATE" : Return Tpl("strftime('%Y-%m-%d %H:%M:%f','now','localtime')")
            Case "LEN" : Return Tpl("length(rtrim({0}))", arg(0))
            Case "IDENT_CURRENT" : Return Tpl("(SELECT seq FROM sqlite_sequence WHERE name={0} COLLATE NOCASE)", Tpl("'" & ObjectName(t, s, e) & "'"))
            Case "CAST"
                Dim k = s
                While k < e AndAlso Not (t(k).IsWord("AS") AndAlso Parts(t, s, k).Count = 1) : k += 1 : End While
                Dim expr = Rw(t, s, k), ty = SqlType.Parse(Raw(t, k + 1, e))
                If ty.Name = "date" Then Return Tpl("date({0})", expr)
                ' The cast keeps only an affinity, so a declared length is never applied.
                ' CAST('abcdef' AS varchar(3)) gives 'abcdef' here but 'abc' in SQL Server.
                Return Tpl("CAST({0} AS " & Affinity(ty) & ")", expr)
            Case "DATEDIFF" ' in days, the one unit the code sends
                ' The datepart argument is never read, so DATEDIFF(month, x, y) still counts days
                ' here. SQL Server counts boundaries of the datepart it is given.
                Return Tpl("CAST(julianday(date({1}))-julianday(date({0})) AS INTEGER)", arg(1), arg(2))
        End Select
        Return Nothing
    End Function

    Private Shared Function ObjectName(ByVal t As List(Of Tok), ByVal s As Integer, ByVal e As Integer) As String
        Dim txt = Raw(t, s, e).Replace("[", "").Replace("]", "")
        Return txt.Substring(txt.LastIndexOf("."c) + 1).Replace("'", "")
    End Function
End Class
