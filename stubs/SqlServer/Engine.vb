' Part of a SQL Server stand-in for tests and development, not the real server.
' Engine: runs T-SQL batches on a SQLite file. A small interpreter splits a batch into statements, keeps
' DECLAREd variables as extra parameters, runs IF/ELSE and BEGIN...END, and sends every other statement,
' rewritten (EngineSql.vb), to SQLite; results are typed from the declared SQL Server column types.

Public Class Engine
    Implements IDisposable

    Private Shared ReadOnly InitLock As New Object
    Private ReadOnly conn As SqliteConnection
    Private params As Dictionary(Of String, Object)
    Private vars As Dictionary(Of String, String)          ' declared variable -> type
    Private results As List(Of QueryResult)

    Private Class Stmt
        Public Kind As String          ' sql, declare, set, assign, if, block, tran, skip
        Public Toks As List(Of Tok)
        Public Body As New List(Of Stmt)
    End Class

    Public Sub New(databaseFile As String)
        conn = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = databaseFile, .Pooling = False}.ToString())
        conn.Open()
        conn.CreateCollation("SSCI", AddressOf Values.CompareText)
        conn.CreateCollation("SSDT", AddressOf Values.CompareDates)
        conn.CreateFunction(Of Object)("newid", Function() Guid.NewGuid().ToString("D"), False)
        conn.CreateFunction(Of Object)("getdate", Function() Canon(DateTime.Now), False)
        conn.CreateFunction(Of String, Object, Object)("sql_convert", Function(t, v) Coerce(t, v), True)
        conn.CreateFunction(Of String, Object, Object, Object)("sql_convert", Function(t, v, s) Coerce(t, v, s), True)
        conn.CreateFunction(Of String, Object, Object, Object)("dateadd", Function(p, n, d) Values.DateAdd(p, n, d), True)
        SyncLock InitLock
            If CLng(Scalar("SELECT count(*) FROM sqlite_master")) = 0 Then
                Dim file = Path.Combine(AppContext.BaseDirectory, "Schema.sql")
                If IO.File.Exists(file) Then
                    Scalar("BEGIN IMMEDIATE")
                    Try
                        If CLng(Scalar("SELECT count(*) FROM sqlite_master")) = 0 Then
                            For Each batch In Regex.Split(IO.File.ReadAllText(file), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                                If batch.Trim() <> "" Then Execute(batch, Nothing)
                            Next
                        End If
                        Scalar("COMMIT")
                    Catch
                        Scalar("ROLLBACK")
                        Throw
                    End Try
                End If
            End If
        End SyncLock
    End Sub

    Private Function Scalar(sql As String) As Object
        Using cmd = conn.CreateCommand()
            cmd.CommandText = sql
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private ReadOnly Property InTransaction As Boolean
        Get
            Return SQLitePCL.raw.sqlite3_get_autocommit(conn.Handle) = 0
        End Get
    End Property

    Public Sub BeginTransaction()
        If Not InTransaction Then Scalar("BEGIN")
    End Sub

    ''' <summary>
    ''' Any COMMIT here ends the whole open transaction, and with none open it does nothing. SQL
    ''' Server raises error 3902 for a COMMIT that has no BEGIN TRANSACTION.
    ''' </summary>
    Public Sub Commit()
        If InTransaction Then Scalar("COMMIT")
    End Sub

    ''' <summary>
    ''' With no open transaction this does nothing. SQL Server raises error 3903 for a ROLLBACK that
    ''' has no BEGIN TRANSACTION.
    ''' </summary>
    Public Sub Rollback()
        If InTransaction Then Scalar("ROLLBACK")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        conn.Dispose()
    End Sub

    ''' <summary>
    ''' Every name fails with error 2812, and the parameters are ignored. SQL Server would run a
    ''' stored procedure that exists.
    ''' </summary>
    Public Function ExecuteProcedure(name As String, parameters As Dictionary(Of String, Object)) As List(Of QueryResult)
        Throw New SqlServerError(2812, "Could not find stored procedure '" & name & "'.")
    End Function

    Public Function Execute(sql As String, parameters As Dictionary(Of String, Object)) As List(Of QueryResult)
        params = New Dictionary(Of String, Object)
        If parameters IsNot Nothing Then
            For Each kv In parameters
                params(If(kv.Key.StartsWith("@"), kv.Key, "@" & kv.Key).ToLowerInvariant()) = ToStore(kv.Value)
            Next
        End If
        vars = New Dictionary(Of String, String)
        results = New List(Of QueryResult)
        Try
            Dim t = Tokenize(sql)
            Dim i = 0
            While i < t.Count
                Dim s = Parse(t, i)
                If s IsNot Nothing Then Run(s)
            End While
            Return results
        Catch ex As SqlServerError
            Throw
        Catch ex As SqliteException
            Throw MapError(ex)
        Catch ex As Exception
            Throw New SqlServerError(50000, ex.Message)
        End Try
    End Function

    ' ---- parsing a batch into statements ----

    Private Shared ReadOnly StmtWords As New HashSet(Of String) From {"SELECT", "INSERT", "UPDATE", "DELETE", "DECLARE", "SET", "IF", "ELSE", "BEGIN", "END", "CREATE", "DROP", "ALTER", "WHILE", "PRINT", "EXEC", "EXECUTE", "RETURN", "TRUNCATE", "COMMIT", "ROLLBACK", "USE", "WITH"}

    ' Tokens of one statement, from t(i) to the next statement's first word or ';'.
    Private Shared Function Collect(t As List(Of Tok), ByRef i As Integer) As List(Of Tok)
        Dim first = t(i).U
        Dim r As New List(Of Tok) From {t(i)}
        i += 1
        Dim depth = 0, cases = 0, body = False, seenSet = False
        While i < t.Count
            Dim k = t(i)
            If k.Kind = "p"c AndAlso k.Text = "(" Then
                depth += 1
            ElseIf k.Kind = "p"c AndAlso k.Text = ")" Then
                depth -= 1
            ElseIf k.Is_("CASE") Then
                cases += 1
            ElseIf k.Is_("END") AndAlso cases > 0 Then
                cases -= 1
            ElseIf depth = 0 AndAlso cases = 0 Then
                If k.Kind = "p"c AndAlso k.Text = ";" Then i += 1 : Exit While
                Dim u = k.U
                If u = "VALUES" Then body = True
                If StmtWords.Contains(u) AndAlso Not (u = "WITH" AndAlso first <> "CREATE") Then
                    Dim prev = r(r.Count - 1).U
                    Dim goesOn = False
                    If u = "SELECT" Then
                        goesOn = prev = "UNION" OrElse prev = "ALL" OrElse prev = "EXCEPT" OrElse prev = "INTERSECT" OrElse ((first = "INSERT" OrElse first = "WITH") AndAlso Not body)
                        body = True
                    ElseIf u = "SET" Then
                        goesOn = first = "UPDATE" AndAlso Not seenSet
                        seenSet = True
                    ElseIf u = "WITH" Then
                        goesOn = True
                    End If
                    If Not goesOn Then Exit While
                End If
            End If
            r.Add(k) : i += 1
        End While
        Return r
    End Function

    Private Shared Function Parse(t As List(Of Tok), ByRef i As Integer) As Stmt
        While i < t.Count AndAlso t(i).Kind = "p"c AndAlso t(i).Text = ";"
            i += 1
        End While
        If i >= t.Count Then Return Nothing
        Dim s As New Stmt
        Dim u = t(i).U
        Dim nxt = If(i + 1 < t.Count, t(i + 1).U, "")
        Select Case u
            Case "IF"
                s.Kind = "if"
                s.Toks = Collect(t, i).Skip(1).ToList()
                s.Body.Add(Parse(t, i))
                While i < t.Count AndAlso t(i).Text = ";" : i += 1 : End While
                If i < t.Count AndAlso t(i).Is_("ELSE") Then
                    i += 1
                    s.Body.Add(Parse(t, i))
                End If
            Case "BEGIN"
                If nxt = "TRAN" OrElse nxt = "TRANSACTION" Then
                    s.Kind = "tran" : s.Toks = Collect(t, i)
                Else
                    s.Kind = "block" : i += 1
                    While i < t.Count AndAlso Not t(i).Is_("END")
                        Dim c = Parse(t, i)
                        If c IsNot Nothing Then s.Body.Add(c)
                    End While
                    i += 1
                End If
            Case "END", "ELSE"
                i += 1 : Return Nothing
            Case "COMMIT", "ROLLBACK"
                s.Kind = "tran" : s.Toks = Collect(t, i)
            Case "DECLARE"
                s.Kind = "declare" : s.Toks = Collect(t, i)
            Case "SET"
                ' A SET of an option rather than a variable, such as SET NOCOUNT ON, becomes a
                ' skip statement and has no effect here. SQL Server applies the option to the
                ' session.
                s.Kind = If(i + 1 < t.Count AndAlso t(i + 1).Kind = "v"c, "set", "skip") : s.Toks = Collect(t, i)
            ' PRINT text is dropped here. SQL Server returns it to the client as an informational
            ' message.
            Case "USE", "PRINT", "GO"
                s.Kind = "skip" : s.Toks = Collect(t, i)
            Case "CREATE"
                s.Kind = "sql"
                If nxt = "VIEW" OrElse nxt = "PROCEDURE" OrElse nxt = "PROC" OrElse nxt = "TRIGGER" OrElse nxt = "FUNCTION" Then
                    s.Toks = t.Skip(i).ToList() : i = t.Count
                Else
                    s.Toks = Collect(t, i)
                End If
            Case Else
                s.Kind = "sql" : s.Toks = Collect(t, i)
                If u = "SELECT" Then
                    Dim j = 1
                    If j < s.Toks.Count AndAlso (s.Toks(j).Is_("DISTINCT") OrElse s.Toks(j).Is_("ALL")) Then j += 1
                    If j < s.Toks.Count AndAlso s.Toks(j).Is_("TOP") Then j += If(j + 1 < s.Toks.Count AndAlso s.Toks(j + 1).Text = "(", Match(s.Toks, j + 1) - j + 1, 2)
                    If j + 1 < s.Toks.Count AndAlso s.Toks(j).Kind = "v"c AndAlso s.Toks(j + 1).Text = "=" Then s.Kind = "assign"
                End If
        End Select
        Return s
    End Function

    ' ---- running statements ----

    Private Sub Run(s As Stmt)
        If s Is Nothing Then Return
        Select Case s.Kind
            Case "block"
                For Each c In s.Body : Run(c) : Next
            Case "if"
                Dim r = Query("SELECT CASE WHEN " & Rewrite(s.Toks) & " THEN 1 ELSE 0 END", s.Toks)
                If CLng(r.Rows(0)(0)) = 1 Then
                    Run(s.Body(0))
                ElseIf s.Body.Count > 1 Then
                    Run(s.Body(1))
                End If
            Case "declare"
                Dim t = s.Toks, j = 1
                While j < t.Count
                    Dim name = t(j).Text.ToLowerInvariant() : j += 1
                    If j < t.Count AndAlso t(j).Is_("AS") Then j += 1
                    vars(name) = TypeText(t, j)
                    params(name) = DBNull.Value
                    If j < t.Count AndAlso t(j).Text = "=" Then
                        Dim e = j + 1, d = 0
                        While e < t.Count AndAlso Not (d = 0 AndAlso t(e).Text = ",")
                            If t(e).Text = "(" Then d += 1
                            If t(e).Text = ")" Then d -= 1
                            e += 1
                        End While
                        Assign(name, Eval(t.GetRange(j + 1, e - j - 1)))
                        j = e
                    End If
                    j += 1   ' ","
                End While
            Case "set"
                Assign(s.Toks(1).Text.ToLowerInvariant(), Eval(s.Toks.Skip(3).ToList()))
            Case "assign"
                ' SELECT [TOP n] @a = x, @b = y FROM ...: the last row found sets the variables; none leaves them as they were
                Dim t As New List(Of Tok), names As New List(Of String), d = 0, beforeFrom = True
                For j = 0 To s.Toks.Count - 1
                    Dim k = s.Toks(j)
                    If k.Text = "(" Then d += 1
                    If k.Text = ")" Then d -= 1
                    If d = 0 AndAlso k.Is_("FROM") Then beforeFrom = False
                    If beforeFrom AndAlso d = 0 AndAlso k.Kind = "v"c AndAlso j + 1 < s.Toks.Count AndAlso s.Toks(j + 1).Text = "=" Then
                        names.Add(k.Text.ToLowerInvariant()) : j += 1 : Continue For
                    End If
                    t.Add(k)
                Next
                Dim r = Query(Rewrite(t), t)
                If r.Rows.Count > 0 Then
                    Dim last = r.Rows(r.Rows.Count - 1)
                    For j = 0 To names.Count - 1 : Assign(names(j), last(j)) : Next
                End If
            Case "tran"
                Select Case s.Toks(0).U
                    Case "BEGIN" : BeginTransaction()
                    Case "COMMIT" : Commit()
                    Case "ROLLBACK" : Rollback()
                End Select
            Case "sql"
                Dim u = s.Toks(0).U
                Dim text As String
                If u = "CREATE" AndAlso s.Toks.Count > 1 AndAlso s.Toks(1).Is_("TABLE") Then
                    For Each c In CreateTable(s.Toks) : Query(c, s.Toks) : Next
                    Return
                ElseIf u = "TRUNCATE" Then
                    ' TRUNCATE runs as a plain DELETE and is reported with its row count. Unlike
                    ' SQL Server's TRUNCATE TABLE, nothing here resets an identity column's seed.
                    text = "DELETE FROM " & Join(Flat(s.Toks.Skip(2).ToList()))
                ElseIf u = "EXEC" OrElse u = "EXECUTE" Then
                    ' Because ExecuteProcedure always throws, every EXEC or EXECUTE statement ends
                    ' the batch with error 2812.
                    ExecuteProcedure(s.Toks(1).Name, Nothing) : Return
                Else
                    text = Rewrite(s.Toks)
                End If
                Dim r = Query(text, s.Toks)
                If r.Columns IsNot Nothing Then
                    results.Add(r)
                ElseIf u = "INSERT" OrElse u = "UPDATE" OrElse u = "DELETE" OrElse u = "TRUNCATE" OrElse u = "WITH" Then
                    results.Add(r)
                End If
        End Select
    End Sub

    ' The value of a T-SQL expression.
    Private Function Eval(t As List(Of Tok)) As Object
        Dim sel As New List(Of Tok) From {New Tok("w"c, "SELECT")}
        sel.AddRange(t)
        Dim r = Query(Rewrite(sel), sel)
        Return If(r.Rows.Count > 0, r.Rows(0)(0), DBNull.Value)
    End Function

    Private Sub Assign(name As String, v As Object)
        If Not vars.ContainsKey(name) Then Throw New SqlServerError(137, "必须声明标量变量 """ & name & """。")
        params(name) = Coerce(vars(name), v)
    End Sub

    ' Runs one SQLite statement; parameters are the variables named in its tokens.
    Private Function Query(sql As String, toks As List(Of Tok)) As QueryResult
        Dim res As New QueryResult
        Using cmd = conn.CreateCommand()
            cmd.CommandText = sql
            For Each name In toks.Where(Function(k) k.Kind = "v"c AndAlso Not k.Text.StartsWith("@@")).Select(Function(k) k.Text.ToLowerInvariant()).Distinct()
                Dim v As Object = Nothing
                If Not params.TryGetValue(name, v) Then Throw New SqlServerError(137, "必须声明标量变量 """ & name & """。")
                cmd.Parameters.AddWithValue(name, v)
            Next
            Using r = cmd.ExecuteReader()
                If r.FieldCount = 0 Then
                    res.RowsAffected = r.RecordsAffected
                    Return res
                End If
                While r.Read()
                    Dim row(r.FieldCount - 1) As Object
                    r.GetValues(row)
                    res.Rows.Add(row)
                End While
                res.Columns = New List(Of QueryColumn)
                Dim decl = DeclTypes(sql, r.FieldCount)
                For i = 0 To r.FieldCount - 1
                    Dim c As New QueryColumn With {.Name = r.GetName(i)}
                    If Not FromDecl(decl(i), c) Then
                        Infer(res.Rows, i, c)
                        If Not Regex.IsMatch(c.Name, "^[\p{L}_#$][\p{L}\p{N}_#$@]*$") Then c.Name = ""   ' an expression without alias has no name
                    End If
                    res.Columns.Add(c)
                    For Each row In res.Rows
                        row(i) = ToNet(row(i), c)
                    Next
                Next
                res.RowsAffected = res.Rows.Count
            End Using
        End Using
        Return res
    End Function

    ' Declared types of a statement's result columns, with their (precision, scale).
    Private Function DeclTypes(sql As String, n As Integer) As String()
        Dim d(n - 1) As String
        Dim stmt As SQLitePCL.sqlite3_stmt = Nothing
        If SQLitePCL.raw.sqlite3_prepare_v2(conn.Handle, sql, stmt) = 0 Then
            For i = 0 To Math.Min(n, SQLitePCL.raw.sqlite3_column_count(stmt)) - 1
                d(i) = SQLitePCL.raw.sqlite3_column_decltype(stmt, i).utf8_to_string()
            Next
        End If
        If stmt IsNot Nothing Then stmt.Dispose()
        Return d
    End Function

    ' SQLite's errors as SQL Server's.
    Private Shared Function MapError(ex As SqliteException) As SqlServerError
        Dim m = ex.Message, L = ChrW(&H201C), R = ChrW(&H201D)   ' SQL Server's Chinese quotes
        Dim q = Regex.Match(m, "^SQLite Error \d+: '(.*)'\.?$", RegexOptions.Singleline)
        If q.Success Then m = q.Groups(1).Value
        Dim x As Match = Regex.Match(m, "^UNIQUE constraint failed: ([^.,\s]+)\.([^,\s]+)")
        If x.Success Then
            Dim tbl = x.Groups(1).Value
            If ex.SqliteExtendedErrorCode = 1555 Then
                Return New SqlServerError(2627, "违反了 PRIMARY KEY 约束" & L & "PK_" & tbl & R & "。不能在对象" & L & "dbo." & tbl & R & "中插入重复键。")
            End If
            Return New SqlServerError(2627, "违反了 UNIQUE KEY 约束" & L & "UQ_" & tbl & "_" & x.Groups(2).Value & R & "。不能在对象" & L & "dbo." & tbl & R & "中插入重复键。")
        End If
        x = Regex.Match(m, "^NOT NULL constraint failed: ([^.]+)\.(\S+)")
        If x.Success Then Return New SqlServerError(515, "不能将值 NULL 插入列 '" & x.Groups(2).Value & "'，表 'dbo." & x.Groups(1).Value & "'；列不允许有 Null 值。INSERT 失败。")
        x = Regex.Match(m, "^no such column: (?:.*\.)?(.+)$")
        If x.Success Then Return New SqlServerError(207, "列名 '" & x.Groups(1).Value & "' 无效。")
        x = Regex.Match(m, "^no such table: (?:main\.)?(.+)$")
        If x.Success Then Return New SqlServerError(208, "对象名 '" & x.Groups(1).Value & "' 无效。")
        x = Regex.Match(m, "^ambiguous column name: (?:.*\.)?(.+)$")
        If x.Success Then Return New SqlServerError(209, "列名 '" & x.Groups(1).Value & "' 不明确。")
        x = Regex.Match(m, "^no such function: (.+)$")
        If x.Success Then Return New SqlServerError(195, "'" & x.Groups(1).Value & "' 不是可以识别的 内置函数名称。")
        x = Regex.Match(m, "^near ""(.*)"": syntax error")
        If x.Success Then Return New SqlServerError(102, "'" & x.Groups(1).Value & "' 附近有语法错误。")
        If m = DateError Then Return New SqlServerError(241, m)
        If m = GuidError Then Return New SqlServerError(8169, m)
        If m.Contains("syntax error") OrElse m.Contains("incomplete input") Then Return New SqlServerError(102, "语法错误: " & m)
        Return New SqlServerError(50000, m)
    End Function

End Class
