' Part of a SQL Server stand-in for tests and development, not the real server.
' T-SQL tokens and the rewrite of one T-SQL statement into SQLite SQL.

Friend Class Tok
    Public Kind As Char      ' w word, q [quoted] identifier, s string, v @variable, n number, p punctuation
    Public Text As String
    Public Sub New(kind As Char, text As String)
        Me.Kind = kind : Me.Text = text
    End Sub
    Public ReadOnly Property U As String
        Get
            Return If(Kind = "w"c, Text.ToUpperInvariant(), "")
        End Get
    End Property
    Public Function Is_(word As String) As Boolean
        Return Kind = "w"c AndAlso String.Equals(Text, word, StringComparison.OrdinalIgnoreCase)
    End Function
    ' The bare name of a word or a [quoted] identifier.
    Public ReadOnly Property Name As String
        Get
            If Kind = "q"c Then Return Text.Substring(1, Text.Length - 2)
            Return Text
        End Get
    End Property
End Class

' A parenthesised group of tokens and groups.
Friend Class Grp
    Public Items As New List(Of Object)
End Class

Friend Module SqlText

    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok)
        Dim i = 0, n = sql.Length
        While i < n
            Dim c = sql(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim j = i + 1
                While j < n
                    If sql(j) = "'"c Then
                        If j + 1 < n AndAlso sql(j + 1) = "'"c Then j += 2 Else Exit While
                    Else
                        j += 1
                    End If
                End While
                r.Add(New Tok("s"c, sql.Substring(i, Math.Min(j + 1, n) - i))) : i = j + 1
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c)
                Dim j = sql.IndexOf(close, i + 1)
                If j < 0 Then j = n - 1
                r.Add(New Tok("q"c, "[" & sql.Substring(i + 1, j - i - 1) & "]")) : i = j + 1
            ElseIf c = "@"c Then
                Dim j = i + 1
                While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "@"c OrElse sql(j) = "#"c OrElse sql(j) = "$"c) : j += 1 : End While
                r.Add(New Tok("v"c, sql.Substring(i, j - i))) : i = j
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                Dim j = i
                While j < n AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c) : j += 1 : End While
                If j < n AndAlso (sql(j) = "e"c OrElse sql(j) = "E"c) AndAlso j + 1 < n AndAlso (Char.IsDigit(sql(j + 1)) OrElse ((sql(j + 1) = "-"c OrElse sql(j + 1) = "+"c) AndAlso j + 2 < n AndAlso Char.IsDigit(sql(j + 2)))) Then
                    j += 2
                    While j < n AndAlso Char.IsDigit(sql(j)) : j += 1 : End While
                End If
                r.Add(New Tok("n"c, sql.Substring(i, j - i))) : i = j
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                Dim j = i + 1
                While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "#"c OrElse sql(j) = "$"c) : j += 1 : End While
                r.Add(New Tok("w"c, sql.Substring(i, j - i))) : i = j
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                If two = "<>" OrElse two = "<=" OrElse two = ">=" OrElse two = "!=" OrElse two = "!<" OrElse two = "!>" OrElse two = "||" Then
                    r.Add(New Tok("p"c, two)) : i += 2
                Else
                    r.Add(New Tok("p"c, c.ToString())) : i += 1
                End If
            End If
        End While
        Return r
    End Function

    Public Function Join(t As IEnumerable(Of Tok)) As String
        Return String.Join(" ", t.Select(Function(x) x.Text))
    End Function

    ' Index of the ")" matching the "(" at i.
    Public Function Match(t As List(Of Tok), i As Integer) As Integer
        Dim d = 0
        For j = i To t.Count - 1
            If t(j).Text = "(" AndAlso t(j).Kind = "p"c Then d += 1
            If t(j).Text = ")" AndAlso t(j).Kind = "p"c Then
                d -= 1
                If d = 0 Then Return j
            End If
        Next
        Return t.Count - 1
    End Function

    Private Function P(t As List(Of Tok), i As Integer, s As String) As Boolean
        Return i >= 0 AndAlso i < t.Count AndAlso t(i).Kind = "p"c AndAlso t(i).Text = s
    End Function

    ' A type written as tokens (nvarchar ( 50 ), decimal(10, 2)) as one compact string; j moves past it.
    Public Function TypeText(t As List(Of Tok), ByRef j As Integer) As String
        Dim s = t(j).Name : j += 1
        If P(t, j, "(") Then
            Dim e = Match(t, j)
            Dim args = String.Join("", t.Skip(j + 1).Take(e - j - 1).Select(Function(x) x.Text))
            If Not args.Equals("max", StringComparison.OrdinalIgnoreCase) Then s &= "(" & args & ")"
            j = e + 1
        End If
        Return s
    End Function

    ' Token-level rewrites that do not depend on nesting.
    Public Function Flat(t As List(Of Tok)) As List(Of Tok)
        Dim o As New List(Of Tok)
        Dim i = 0
        While i < t.Count
            Dim k = t(i)
            If (k.Is_("dbo") OrElse (k.Kind = "q"c AndAlso k.Name.Equals("dbo", StringComparison.OrdinalIgnoreCase))) AndAlso P(t, i + 1, ".") AndAlso Not P(t, i - 1, ".") Then
                i += 2 : Continue While
            End If
            Select Case k.Kind
                Case "s"c
                    o.Add(New Tok("s"c, Values.NormLiteral(k.Text)))
                Case "v"c
                    If k.Text.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase) Then
                        o.Add(New Tok("w"c, "last_insert_rowid")) : o.Add(New Tok("p"c, "(")) : o.Add(New Tok("p"c, ")"))
                    Else
                        o.Add(New Tok("v"c, k.Text.ToLowerInvariant()))
                    End If
                Case "p"c
                    If k.Text = "+" AndAlso ((o.Count > 0 AndAlso o(o.Count - 1).Kind = "s"c) OrElse (i + 1 < t.Count AndAlso t(i + 1).Kind = "s"c)) Then
                        o.Add(New Tok("p"c, "||"))
                    Else
                        o.Add(k)
                    End If
                Case Else
                    Dim u = k.U
                    If P(t, i + 1, "(") AndAlso (u = "CONVERT" OrElse u = "DATEADD") Then
                        ' convert(type, x[, style]) -> sql_convert('type', x[, style]); dateadd(part, ...) -> dateadd('part', ...)
                        Dim j = i + 2
                        Dim arg = If(u = "CONVERT", TypeText(t, j), t(j).Text)
                        If u = "DATEADD" Then j += 1
                        o.Add(New Tok("w"c, If(u = "CONVERT", "sql_convert", "dateadd"))) : o.Add(New Tok("p"c, "("))
                        o.Add(New Tok("s"c, "'" & arg & "'"))
                        i = j : Continue While
                    ElseIf P(t, i + 1, "(") AndAlso u = "CAST" Then
                        ' cast(x AS type) -> sql_convert('type', x)
                        Dim e = Match(t, i + 1), a = e - 1, d = 0
                        For a = e - 1 To i + 2 Step -1
                            If P(t, a, ")") Then d += 1
                            If P(t, a, "(") Then d -= 1
                            If d = 0 AndAlso t(a).Is_("AS") Then Exit For
                        Next
                        Dim j = a + 1
                        Dim typ = TypeText(t, j)
                        o.Add(New Tok("w"c, "sql_convert")) : o.Add(New Tok("p"c, "(")) : o.Add(New Tok("s"c, "'" & typ & "'")) : o.Add(New Tok("p"c, ","))
                        o.AddRange(Flat(t.GetRange(i + 2, a - i - 2)))
                        o.Add(New Tok("p"c, ")"))
                        i = e + 1 : Continue While
                    ElseIf u = "SCOPE_IDENTITY" OrElse u = "IDENT_CURRENT" Then
                        o.Add(New Tok("w"c, "last_insert_rowid")) : o.Add(New Tok("p"c, "(")) : o.Add(New Tok("p"c, ")"))
                        i = Match(t, i + 1) + 1 : Continue While
                    ElseIf u = "ISNULL" AndAlso P(t, i + 1, "(") Then
                        o.Add(New Tok("w"c, "ifnull"))
                    ElseIf u = "LEN" AndAlso P(t, i + 1, "(") Then
                        o.Add(New Tok("w"c, "length"))
                    ElseIf u = "CLUSTERED" OrElse u = "NONCLUSTERED" Then
                        ' SQLite has no such words
                    ElseIf u = "DELETE" AndAlso i = 0 AndAlso t.Count > 1 AndAlso Not t(1).Is_("FROM") Then
                        o.Add(k) : o.Add(New Tok("w"c, "FROM"))
                    Else
                        o.Add(k)
                    End If
            End Select
            i += 1
        End While
        Return o
    End Function

    ' Tokens to a tree of parenthesised groups.
    Public Function Tree(t As List(Of Tok)) As Grp
        Dim root As New Grp, stack As New Stack(Of Grp)
        Dim cur = root
        For Each k In t
            If k.Kind = "p"c AndAlso k.Text = "(" Then
                Dim g As New Grp
                cur.Items.Add(g) : stack.Push(cur) : cur = g
            ElseIf k.Kind = "p"c AndAlso k.Text = ")" AndAlso stack.Count > 0 Then
                cur = stack.Pop()
            Else
                cur.Items.Add(k)
            End If
        Next
        Return root
    End Function

    Private Function W(o As Object, word As String) As Boolean
        Dim k = TryCast(o, Tok)
        Return k IsNot Nothing AndAlso k.Is_(word)
    End Function

    Private ReadOnly ListEnd As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"FROM", "WHERE", "GROUP", "ORDER", "HAVING", "UNION", "EXCEPT", "INTERSECT", "INTO", "LIMIT"}

    ' One nesting level to SQLite text: TOP n becomes LIMIT n at the end of the level, alias = expr becomes expr AS alias.
    Public Function Emit(g As Grp) As String
        Dim items = g.Items
        Dim limit As String = Nothing
        Dim idx = 0
        While idx < items.Count
            If W(items(idx), "SELECT") Then
                Dim j = idx + 1
                If j < items.Count AndAlso (W(items(j), "DISTINCT") OrElse W(items(j), "ALL")) Then j += 1
                If j + 1 < items.Count AndAlso W(items(j), "TOP") Then
                    Dim n = items(j + 1)
                    Dim cnt = j + 2
                    Dim percent = cnt < items.Count AndAlso W(items(cnt), "PERCENT")
                    If percent Then cnt += 1
                    If cnt + 1 < items.Count AndAlso W(items(cnt), "WITH") AndAlso W(items(cnt + 1), "TIES") Then cnt += 2
                    If Not percent Then limit = If(TypeOf n Is Grp, "(" & Emit(DirectCast(n, Grp)) & ")", DirectCast(n, Tok).Text)
                    items.RemoveRange(j, cnt - j)
                End If
                ' select list: alias = expr -> expr AS alias
                Dim e = j
                While e < items.Count AndAlso Not (TypeOf items(e) Is Tok AndAlso ListEnd.Contains(DirectCast(items(e), Tok).Text) AndAlso DirectCast(items(e), Tok).Kind = "w"c)
                    e += 1
                End While
                Dim s = j
                While s < e
                    Dim f = s
                    While f < e AndAlso Not (TypeOf items(f) Is Tok AndAlso DirectCast(items(f), Tok).Text = "," AndAlso DirectCast(items(f), Tok).Kind = "p"c) : f += 1 : End While
                    Dim a = TryCast(items(s), Tok), eq = If(s + 1 < f, TryCast(items(s + 1), Tok), Nothing)
                    If f - s >= 3 AndAlso a IsNot Nothing AndAlso (a.Kind = "w"c OrElse a.Kind = "q"c OrElse a.Kind = "s"c) AndAlso eq IsNot Nothing AndAlso eq.Kind = "p"c AndAlso eq.Text = "=" Then
                        Dim expr = items.GetRange(s + 2, f - s - 2)
                        expr.Add(New Tok("w"c, "AS")) : expr.Add(If(a.Kind = "s"c, New Tok("q"c, "[" & a.Text.Trim("'"c) & "]"), a))
                        items.RemoveRange(s, f - s) : items.InsertRange(s, expr)
                        f -= 1 : e -= 1
                    End If
                    s = f + 1
                End While
                idx = e
            Else
                idx += 1
            End If
        End While
        Dim sb As New StringBuilder
        For Each o In items
            If sb.Length > 0 Then sb.Append(" "c)
            If TypeOf o Is Grp Then sb.Append("(").Append(Emit(DirectCast(o, Grp))).Append(")") Else sb.Append(DirectCast(o, Tok).Text)
        Next
        If limit IsNot Nothing Then sb.Append(" LIMIT ").Append(limit)
        Return sb.ToString()
    End Function

    ' A T-SQL statement (SELECT, INSERT, UPDATE, DELETE, CREATE VIEW ...) as SQLite SQL.
    Public Function Rewrite(t As List(Of Tok)) As String
        Return Emit(Tree(Flat(t)))
    End Function

    Private ReadOnly TextTypes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"nvarchar", "varchar", "nchar", "char", "ntext", "text", "uniqueidentifier", "sysname", "xml"}
    Public Const GuidError As String = "从字符串转换为 uniqueidentifier 时失败。"
    Private ReadOnly DateGlob As String = "[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9] [0-9][0-9]:[0-9][0-9]:[0-9][0-9].[0-9][0-9][0-9]"
    Private ReadOnly GuidGlob As String = String.Join("-", {8, 4, 4, 4, 12}.Select(Function(n) String.Concat(Enumerable.Repeat("[0-9a-f]", n))))
    Private ReadOnly DateTypes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"datetime", "datetime2", "smalldatetime", "date"}

    ' CREATE TABLE with SQL Server types: the declared type names stay, text and GUID columns get the SQL Server
    ' comparison (case and trailing spaces ignored), datetime columns compare as dates, IDENTITY keys become
    ' INTEGER PRIMARY KEY AUTOINCREMENT.
    ' Triggers keep stored values in one form: datetimes as 'yyyy-MM-dd HH:mm:ss.fff', GUIDs lower-case (else 8169).
    Public Function CreateTable(t As List(Of Tok)) As List(Of String)
        Dim ft = Flat(t)
        Dim p = ft.FindIndex(Function(x) x.Kind = "p"c AndAlso x.Text = "(")
        Dim q = Match(ft, p)
        Dim parts As New List(Of List(Of Tok)), cur As New List(Of Tok), d = 0
        For i = p + 1 To q - 1
            Dim k = ft(i)
            If k.Kind = "p"c AndAlso k.Text = "(" Then d += 1
            If k.Kind = "p"c AndAlso k.Text = ")" Then d -= 1
            If d = 0 AndAlso k.Kind = "p"c AndAlso k.Text = "," Then
                parts.Add(cur) : cur = New List(Of Tok)
            Else
                cur.Add(k)
            End If
        Next
        If cur.Count > 0 Then parts.Add(cur)
        Dim identity As String = Nothing
        Dim cols As New List(Of String)
        Dim constraints As New List(Of List(Of Tok))
        Dim tbl = Join(ft.Take(p).Skip(2))
        Dim bare = tbl.Replace("[", "").Replace("]", "").Replace(" ", "")
        Dim triggers As New List(Of String)
        For Each it In parts
            If it(0).Is_("CONSTRAINT") Then it = it.Skip(2).ToList()
            Dim u = it(0).U
            If u = "PRIMARY" OrElse u = "UNIQUE" OrElse u = "FOREIGN" OrElse u = "CHECK" Then
                constraints.Add(it) : Continue For
            End If
            Dim j = 1
            Dim typ = TypeText(it, j)
            Dim baseType = Regex.Replace(typ, "\(.*", "")
            Dim rest = it.Skip(j).Where(Function(x) Not x.Is_("ROWGUIDCOL")).ToList()
            If rest.Any(Function(x) x.Is_("IDENTITY")) Then
                identity = it(0).Name
                cols.Add(it(0).Text & " INTEGER PRIMARY KEY AUTOINCREMENT")
            Else
                Dim coll = If(TextTypes.Contains(baseType), " COLLATE SSCI", If(DateTypes.Contains(baseType), " COLLATE SSDT", ""))
                cols.Add(it(0).Text & " " & typ & coll & If(rest.Count > 0, " " & Join(rest), ""))
                Dim col = "NEW.[" & it(0).Name & "]", tn = "[tr_" & bare & "_" & it(0).Name
                If DateTypes.Contains(baseType) Then
                    For Each ev In {"INSERT", "UPDATE OF [" & it(0).Name & "]"}
                        triggers.Add("CREATE TRIGGER " & tn & If(ev = "INSERT", "_i]", "_u]") & " AFTER " & ev & " ON " & tbl & " FOR EACH ROW WHEN typeof(" & col & ") = 'text' AND " & col & " NOT GLOB '" & DateGlob & "' BEGIN UPDATE " & tbl & " SET [" & it(0).Name & "] = sql_convert('datetime', " & col & ") WHERE rowid = NEW.rowid; END")
                    Next
                ElseIf baseType.Equals("uniqueidentifier", StringComparison.OrdinalIgnoreCase) Then
                    For Each ev In {"INSERT", "UPDATE OF [" & it(0).Name & "]"}
                        triggers.Add("CREATE TRIGGER " & tn & If(ev = "INSERT", "_i]", "_u]") & " BEFORE " & ev & " ON " & tbl & " FOR EACH ROW WHEN " & col & " IS NOT NULL AND (typeof(" & col & ") <> 'text' OR " & col & " NOT GLOB '" & GuidGlob & "') BEGIN SELECT RAISE(ABORT, '" & GuidError & "'); END")
                    Next
                End If
            End If
        Next
        For Each c In constraints
            ' drop WITH (...) / ON [PRIMARY] storage options
            Dim k = c.FindIndex(Function(x) x.Is_("WITH"))
            If k >= 0 Then c = c.Take(k).ToList()
            If c.Count > 2 AndAlso c(c.Count - 2).Is_("ON") Then c = c.Take(c.Count - 2).ToList()
            If identity IsNot Nothing AndAlso c(0).Is_("PRIMARY") Then Continue For
            cols.Add(Join(c))
        Next
        triggers.Insert(0, "CREATE TABLE " & tbl & " (" & String.Join(", ", cols) & ")")
        Return triggers
    End Function

End Module
