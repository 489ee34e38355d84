' Stand-in for the main station's data service (not to be had), for tests and development.
' Usage: DataService <port> <wapUrl> <user> <password> <site>=<connection string> [...]
' Answers POSTs at http://127.0.0.1:<port>/<wapUrl>/dataService/DataService.asmx in the protocol of
' Utility.WSobject: the body is Object() {action, session, site, typeName, methodName, args}, the answer
' Object() {True, result} or {False, error message}, both as WsHelper.SerializeObjectToBytes writes them.
' Each call runs the named StationDAL.BLL method in local mode on the site's database.

Module Program

    Private ReadOnly Sites As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Sessions As New HashSet(Of String)
    Private ReadOnly Targets As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Blls As New Dictionary(Of String, SharedBLL)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly SynTables As New Dictionary(Of String, Syn_table)(StringComparer.OrdinalIgnoreCase)
    Private _user, _password As String

    ''' <summary>Marks a Byte() argument that does not hold serialised bytes.</summary>
    Private ReadOnly NotDecoded As New Object()

    Sub Main(args As String())
        If args.Length < 5 OrElse args.Skip(4).Any(Function(a) Not a.Contains("=")) Then
            Console.Error.WriteLine("usage: DataService <port> <wapUrl> <user> <password> <site>=<connection string> [...]")
            Environment.Exit(2)
        End If
        Dim port = Integer.Parse(args(0), CultureInfo.InvariantCulture)
        Dim path = "/" & args(1).Trim("/"c) & "/dataService/DataService.asmx"
        _user = args(2)
        _password = args(3)
        For Each a In args.Skip(4)
            Dim i = a.IndexOf("="c)
            Sites(a.Substring(0, i)) = a.Substring(i + 1)
        Next
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("Data service stand-in listening on http://127.0.0.1:" & port & path & " for sites " & String.Join(", ", Sites.Keys))
        Do
            Dim ctx = listener.GetContext()
            Try
                If ctx.Request.HttpMethod <> "POST" OrElse Not String.Equals(Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath), path, StringComparison.OrdinalIgnoreCase) Then
                    ctx.Response.StatusCode = 404
                Else
                    Dim ms As New IO.MemoryStream()
                    ctx.Request.InputStream.CopyTo(ms)
                    Dim answer = WsHelper.SerializeObjectToBytes(Handle(ms.ToArray()))
                    ctx.Response.ContentType = "application/octet-stream"
                    ctx.Response.ContentLength64 = answer.Length
                    ctx.Response.OutputStream.Write(answer, 0, answer.Length)
                End If
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            Finally
                Try : ctx.Response.Close() : Catch : End Try
            End Try
        Loop
    End Sub

    Private Function Handle(body As Byte()) As Object()
        Try
            Dim req = DirectCast(WsHelper.DeserializeObjectOfBytes(body), Object())
            Dim action = CStr(req(0)), session = CStr(req(1)), site = CStr(req(2))
            Dim args = If(TryCast(req(5), Object()), New Object() {})
            If action = "login" Then
                If args.Length < 2 OrElse CStr(args(0)) <> _user OrElse CStr(args(1)) <> _password Then Return {False, "Login refused: wrong user name or password."}
                Dim token = Guid.NewGuid().ToString("N")
                Sessions.Add(token)
                Return {True, token}
            End If
            If session Is Nothing OrElse Not Sessions.Contains(session) Then Return {False, "Not logged in: call login first."}
            If site Is Nothing OrElse Not Sites.ContainsKey(site) Then Return {False, "Unknown site: " & site}
            Select Case action
                Case "call" : Return {True, Bytes([Call](site, CStr(req(3)), CStr(req(4)), args))}
                Case "sql" : Return {True, Bytes(RunSql(Sites(site), DirectCast(args(1), String()), TryCast(args(2), Byte())))}
                Case Else : Return {False, "Unknown action: " & action}
            End Select
        Catch ex As Exception
            While ex.InnerException IsNot Nothing
                ex = ex.InnerException
            End While
            Return {False, ex.Message}
        End Try
    End Function

    Private Function Bytes(result As Object) As Byte()
        Return If(result Is Nothing, Nothing, SharedBLL.Serializer(result))
    End Function

    ''' <summary>The BLL object of the type on the site: SharedBLL's member of that type, or a new one.</summary>
    Private Function Target(site As String, type As Type) As Object
        Dim key = site & "|" & type.FullName
        If Targets.ContainsKey(key) Then Return Targets(key)
        If Not Blls.ContainsKey(site) Then
            Blls(site) = New SharedBLL(Sites(site))
            SynTables(site) = SharedBLL.Syn_table ' Shared, so each new SharedBLL replaces it: keep this site's
        End If
        Dim bll = Blls(site)
        Dim found = GetType(SharedBLL).GetFields(BindingFlags.Public Or BindingFlags.Instance).Select(Function(f) f.GetValue(bll)).
            Concat(GetType(SharedBLL).GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(p) p.GetIndexParameters().Length = 0).Select(Function(p) p.GetValue(bll))).
            FirstOrDefault(Function(v) v IsNot Nothing AndAlso v.GetType() Is type)
        If found Is Nothing AndAlso type Is GetType(Syn_table) Then found = SynTables(site)
        If found Is Nothing Then
            found = If(type.GetConstructor({GetType(String)}) IsNot Nothing, Activator.CreateInstance(type, Sites(site)), Activator.CreateInstance(type))
        End If
        Targets(key) = found
        Return found
    End Function

    Private Function [Call](site As String, typeName As String, methodName As String, args As Object()) As Object
        Dim type = If(typeName Is Nothing, Nothing, GetType(SharedBLL).Assembly.GetType(typeName, False, True))
        If type Is Nothing Then Throw New InvalidOperationException("Unknown type: " & typeName)
        Dim decoded = args.Select(Function(a) If(TypeOf a Is Byte(), Decode(DirectCast(a, Byte())), NotDecoded)).ToArray()
        Dim method As MethodInfo = Nothing
        For Each flags In {BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static, BindingFlags.NonPublic Or BindingFlags.Instance}
            method = type.GetMethods(flags).
                Where(Function(m) String.Equals(m.Name, methodName, StringComparison.OrdinalIgnoreCase) AndAlso Not m.IsGenericMethodDefinition AndAlso m.GetParameters().Length = args.Length).
                Select(Function(m) New With {m, .score = Score(m, args, decoded), .depth = Depth(m.DeclaringType)}).
                Where(Function(c) c.score >= 0).OrderByDescending(Function(c) c.score).ThenByDescending(Function(c) c.depth).
                Select(Function(c) c.m).FirstOrDefault()
            If method IsNot Nothing Then Exit For
        Next
        If method Is Nothing Then Throw New MissingMethodException("No method " & methodName & " with " & args.Length & " argument(s) of these types on " & type.FullName)
        Dim ps = method.GetParameters()
        Dim values(args.Length - 1) As Object
        For i = 0 To args.Length - 1
            Dim p = ParamType(ps(i)), a = args(i)
            If IsDecodable(p, a, decoded(i)) Then
                values(i) = If(p Is GetType(SqlParameter()) AndAlso TypeOf decoded(i) Is WSKeyValue, WsHelper.ConvertWsKeyValueToSqlParameter(decoded(i)), decoded(i))
            ElseIf a Is Nothing OrElse p.IsInstanceOfType(a) Then
                values(i) = a
            Else
                values(i) = Convert.ChangeType(a, p, CultureInfo.InvariantCulture)
            End If
        Next
        Return method.Invoke(If(method.IsStatic, Nothing, Target(site, type)), values)
    End Function

    Private Function Decode(b As Byte()) As Object
        Try
            Return WsHelper.DeserializeObjectOfBytes(b)
        Catch
            Return NotDecoded
        End Try
    End Function

    ''' <summary>A Byte() argument is turned back into an object unless the parameter takes Byte() itself.</summary>
    Private Function IsDecodable(p As Type, a As Object, d As Object) As Boolean
        Return TypeOf a Is Byte() AndAlso p IsNot GetType(Byte()) AndAlso d IsNot NotDecoded
    End Function

    Private Function ParamType(p As ParameterInfo) As Type
        Return If(p.ParameterType.IsByRef, p.ParameterType.GetElementType(), p.ParameterType)
    End Function

    ''' <summary>How well the arguments fit: 2 a direct fit, 1 a decoded Byte() or Nothing, 0 a conversion; -1 no fit.</summary>
    Private Function Score(m As MethodInfo, args As Object(), decoded As Object()) As Integer
        Dim total = 0
        Dim ps = m.GetParameters()
        For i = 0 To args.Length - 1
            Dim p = ParamType(ps(i)), a = args(i), d = decoded(i)
            If a Is Nothing Then
                total += If(p.IsValueType, 0, 1)
            ElseIf IsDecodable(p, a, d) Then
                If Not (d Is Nothing OrElse p.IsInstanceOfType(d) OrElse (p Is GetType(SqlParameter()) AndAlso TypeOf d Is WSKeyValue)) Then Return -1
                total += 1
            ElseIf p.IsInstanceOfType(a) Then
                total += 2
            ElseIf TypeOf a Is IConvertible AndAlso (p.IsPrimitive OrElse p Is GetType(String) OrElse p Is GetType(Decimal) OrElse p Is GetType(Date)) Then
                total += 0
            Else
                Return -1
            End If
        Next
        Return total
    End Function

    Private Function Depth(t As Type) As Integer
        Dim n = 0
        While t IsNot Nothing
            n += 1
            t = t.BaseType
        End While
        Return n
    End Function

    ''' <summary>Runs each statement on the site's database; the answer holds all their tables.</summary>
    Private Function RunSql(cnn As String, statements As String(), parameterBytes As Byte()) As DataSet
        Dim result As New DataSet()
        For Each statement In If(statements, New String() {})
            Dim ps = WsHelper.ConvertWsKeyValueToSqlParameter(WsHelper.DeserializeObjectOfBytes(parameterBytes))
            Dim ds = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(cnn, CommandType.Text, statement, ps)
            For Each table In ds.Tables.Cast(Of DataTable)().ToList()
                ds.Tables.Remove(table)
                table.TableName = "Table" & If(result.Tables.Count = 0, "", CStr(result.Tables.Count))
                result.Tables.Add(table)
            Next
        Next
        Return result
    End Function

End Module
