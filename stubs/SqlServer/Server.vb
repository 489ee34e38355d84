' SQL Server stand-in for tests and development, not the real server.
' A TDS 7.4 listener on 127.0.0.1 that speaks enough of the protocol for System.Data.SqlClient and hands
' each statement to Engine (SQLite). One Session (and one Engine) per client connection.

Public Class Server
    Private Shared ReadOnly FileLocks As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _listener As TcpListener
    Private ReadOnly _clients As New List(Of TcpClient)
    Private _running As Boolean
    Friend ReadOnly DatabaseFile As String
    Friend FileLock As Object   ' shared by every connection to the same file: SQLite never sees two callers at once

    Public Sub New(port As Integer, databaseFile As String)
        Me.DatabaseFile = Path.GetFullPath(databaseFile)
        ' This stub listens only on the loopback address, while SQL Server can accept TCP
        ' connections from other hosts on the interfaces it is configured for.
        _listener = New TcpListener(IPAddress.Loopback, port)
        SyncLock FileLocks
            If Not FileLocks.TryGetValue(Me.DatabaseFile, FileLock) Then
                FileLock = New Object
                FileLocks(Me.DatabaseFile) = FileLock
            End If
        End SyncLock
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(_listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Start()
        _listener.Start()
        _running = True
        Dim t As New Thread(AddressOf AcceptLoop) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        _running = False
        _listener.Stop()
        SyncLock _clients
            For Each c In _clients
                c.Close()
            Next
            _clients.Clear()
        End SyncLock
    End Sub

    Private Sub AcceptLoop()
        While _running
            Dim client As TcpClient
            Try
                client = _listener.AcceptTcpClient()
            Catch ex As Exception
                Exit While
            End Try
            client.NoDelay = True
            SyncLock _clients
                _clients.Add(client)
            End SyncLock
            Dim s As New Session(Me, client)
            Dim t As New Thread(AddressOf s.Run) With {.IsBackground = True}
            t.Start()
        End While
    End Sub

    Friend Sub Forget(client As TcpClient)
        SyncLock _clients
            _clients.Remove(client)
        End SyncLock
    End Sub
End Class

' Builds the bytes of a TDS reply (all numbers little-endian).
Friend Class TdsWriter
    Public ReadOnly S As New MemoryStream
    Public Sub B(v As Integer)
        S.WriteByte(CByte(v And &HFF))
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
    Public Sub Bytes(data As Byte())
        S.Write(data, 0, data.Length)
    End Sub
    Public Sub BStr(t As String)   ' B_VARCHAR
        B(t.Length) : Bytes(Encoding.Unicode.GetBytes(t))
    End Sub
    Public Sub UStr(t As String)   ' US_VARCHAR
        U16(t.Length) : Bytes(Encoding.Unicode.GetBytes(t))
    End Sub
    Public Sub Token(type As Integer, body As TdsWriter)   ' token with a 2-byte length
        B(type) : U16(CInt(body.S.Length)) : Bytes(body.S.ToArray())
    End Sub
    Public Sub Done(token As Integer, status As Integer, command As Integer, count As Long)
        B(token) : U16(status) : U16(command) : I64(count)
    End Sub
    Public Sub Plp(data As Byte())   ' one chunk, then the terminator
        I64(data.Length)
        If data.Length > 0 Then I32(data.Length) : Bytes(data)
        I32(0)
    End Sub
End Class

Friend Class Session
    Private Const ServerName As String = "SqlServerStandIn"
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private Shared ReadOnly Base1900 As New DateTime(1900, 1, 1)

    Private ReadOnly _server As Server
    Private ReadOnly _client As TcpClient
    Private ReadOnly _stream As NetworkStream
    Private _packetSize As Integer = 4096
    Private _engine As Engine
    Private _txId As Long

    Public Sub New(server As Server, client As TcpClient)
        _server = server : _client = client : _stream = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Integer
                Dim m = ReadMessage(type)
                If m Is Nothing Then Exit Do
                Select Case type
                    Case &H12 : Send(PreloginReply())
                    Case &H10 : Login(m)
                    Case &H1, &H3, &HE : Send(Request(type, m))
                    Case &H6
                        Dim w As New TdsWriter
                        w.Done(&HFD, &H20, 0, 0)
                        Send(w)
                    Case Else : Exit Do
                End Select
            Loop
        Catch ex As Exception   ' a broken request or a failed login ends this connection only
        Finally
            If _engine IsNot Nothing Then
                SyncLock _server.FileLock
                    _engine.Dispose()
                End SyncLock
            End If
            _client.Close()
            _server.Forget(_client)
        End Try
    End Sub

    ' ---- packets ----

    Private Function ReadMessage(ByRef type As Integer) As Byte()
        Dim ms As New MemoryStream, hdr(7) As Byte
        Do
            If Not ReadFull(hdr, 8) Then Return Nothing
            type = hdr(0)
            Dim len = CInt(hdr(2)) * 256 + hdr(3) - 8
            Dim buf(len - 1) As Byte
            If Not ReadFull(buf, len) Then Return Nothing
            ms.Write(buf, 0, len)
            If (hdr(1) And 1) <> 0 Then Return ms.ToArray()
        Loop
    End Function

    Private Function ReadFull(buf As Byte(), count As Integer) As Boolean
        Dim got = 0
        While got < count
            Dim n = _stream.Read(buf, got, count - got)
            If n <= 0 Then Return False
            got += n
        End While
        Return True
    End Function

    Private Sub Send(w As TdsWriter)
        Dim data = w.S.ToArray(), pos = 0, id = 1
        Do
            Dim n = Math.Min(_packetSize - 8, data.Length - pos)
            Dim pkt(n + 7) As Byte
            pkt(0) = 4
            pkt(1) = If(pos + n >= data.Length, CByte(1), CByte(0))
            pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And &HFF)
            pkt(6) = CByte(id And &HFF)
            Buffer.BlockCopy(data, pos, pkt, 8, n)
            _stream.Write(pkt, 0, pkt.Length)
            pos += n : id += 1
        Loop While pos < data.Length
    End Sub

    ' ---- PRELOGIN and LOGIN7 ----

    Private Shared Function PreloginReply() As TdsWriter
        Dim w As New TdsWriter
        ' option table: VERSION(6) ENCRYPTION(1) INSTOPT(1) THREADID(0) MARS(1), terminator; data starts at 26
        Dim opts = {New Integer() {0, 26, 6}, New Integer() {1, 32, 1}, New Integer() {2, 33, 1}, New Integer() {3, 34, 0}, New Integer() {4, 34, 1}}
        For Each o In opts
            w.B(o(0)) : w.B(o(1) >> 8) : w.B(o(1)) : w.B(o(2) >> 8) : w.B(o(2))
        Next
        w.B(&HFF)
        w.Bytes({16, 0, &H7, &HD0, 0, 0})   ' version 16.0.2000
        ' This stub always answers that encryption is not supported, so no TLS is ever negotiated,
        ' whereas SQL Server can negotiate TLS at this step.
        w.B(2)                              ' encryption not supported
        w.B(0)                              ' instopt
        ' MARS is always reported off here, while SQL Server turns on MARS when the client asks
        ' for it.
        w.B(0)                              ' MARS off
        Return w
    End Function

    Private Sub Login(m As Byte())
        Dim size = BitConverter.ToInt32(m, 8)
        If size < 512 OrElse size > 32767 Then size = 4096
        ' The user name and password in the LOGIN7 record are never read, so any credentials log
        ' in unless the engine fails to open. SQL Server authenticates them.
        Dim dbOff = BitConverter.ToUInt16(m, 68), dbLen = BitConverter.ToUInt16(m, 70)
        Dim db = Encoding.Unicode.GetString(m, dbOff, dbLen * 2)
        If db = "" Then db = "master"
        Dim w As New TdsWriter, b As TdsWriter
        Try
            SyncLock _server.FileLock
                ' The requested database name is only echoed back in the ENVCHANGE, and every
                ' connection opens the one file given at startup. SQL Server switches to the
                ' database named in the login.
                _engine = New Engine(_server.DatabaseFile)
            End SyncLock
        Catch ex As Exception
            WriteError(w, ex)
            w.Done(&HFD, 2, 0, 0)
            Send(w)
            Throw
        End Try
        b = New TdsWriter : b.B(1) : b.BStr(db) : b.BStr("master") : w.Token(&HE3, b)
        b = New TdsWriter : b.B(7) : b.B(5) : b.Bytes(Collation) : b.B(0) : w.Token(&HE3, b)
        b = New TdsWriter : b.B(4) : b.BStr(size.ToString(Inv)) : b.BStr(_packetSize.ToString(Inv)) : w.Token(&HE3, b)
        b = New TdsWriter : b.B(1) : b.Bytes({&H74, 0, 0, 4}) : b.BStr(ServerName) : b.Bytes({16, 0, &H7, &HD0}) : w.Token(&HAD, b)
        w.Done(&HFD, 0, 0, 0)
        Send(w)
        _packetSize = size
    End Sub

    ' ---- SQL batch, RPC, transaction manager ----

    Private Function Request(type As Integer, m As Byte()) As TdsWriter
        Dim w As New TdsWriter
        Dim p = BitConverter.ToInt32(m, 0)   ' skip ALL_HEADERS
        Try
            If type = &H1 Then
                Dim sql = Encoding.Unicode.GetString(m, p, m.Length - p)
                WriteResults(w, Exec(Function() _engine.Execute(sql, New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase))), False, False)
            ElseIf type = &H3 Then
                Rpc(w, m, p)
            Else
                Transaction(w, BitConverter.ToUInt16(m, p))
            End If
        Catch ex As Exception
            WriteError(w, ex)
            w.Done(If(type = &H3, &HFE, &HFD), 2, 0, 0)
        End Try
        Return w
    End Function

    Private Function Exec(f As Func(Of List(Of QueryResult))) As List(Of QueryResult)
        SyncLock _server.FileLock
            Return If(f(), New List(Of QueryResult))
        End SyncLock
    End Function

    Private Class RpcCall
        Public ProcName As String
        Public ProcId As Integer
        Public Names As New List(Of String)
        Public Values As New List(Of Object)
    End Class

    Private Sub Rpc(w As TdsWriter, m As Byte(), p As Integer)
        Dim calls As New List(Of RpcCall)
        Do
            Dim c As New RpcCall
            Dim nameLen As Integer = BitConverter.ToUInt16(m, p) : p += 2
            If nameLen = &HFFFF Then
                c.ProcId = BitConverter.ToUInt16(m, p) : p += 2
            Else
                c.ProcName = Encoding.Unicode.GetString(m, p, nameLen * 2) : p += nameLen * 2
            End If
            p += 2   ' option flags
            While p < m.Length AndAlso m(p) <> &HFF AndAlso m(p) <> &H80
                Dim n As Integer = m(p) : p += 1
                c.Names.Add(Encoding.Unicode.GetString(m, p, n * 2)) : p += n * 2
                p += 1   ' status flags
                c.Values.Add(ReadValue(m, p))
            End While
            calls.Add(c)
            If p >= m.Length Then Exit Do
            p += 1   ' batch separator
        Loop
        For i = 0 To calls.Count - 1
            Dim c = calls(i), more = If(i < calls.Count - 1, 1, 0)
            Try
                Dim args As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                ' Only sp_executesql, id 10, is recognised by id. Any other id, such as sp_prepare
                ' or sp_execute, fails with error 2812, while SQL Server runs these system
                ' procedures.
                Dim first = If(c.ProcId = 10, 2, 0)
                For j = first To c.Values.Count - 1
                    args(c.Names(j)) = c.Values(j)
                Next
                Dim res As List(Of QueryResult)
                If c.ProcId = 10 Then
                    Dim sql = CStr(c.Values(0))
                    res = Exec(Function() _engine.Execute(sql, args))
                ElseIf c.ProcName IsNot Nothing Then
                    res = Exec(Function() _engine.ExecuteProcedure(c.ProcName, args))
                Else
                    Throw New SqlServerError(2812, "Could not find stored procedure with id " & c.ProcId & ".")
                End If
                WriteResults(w, res, True, True)
                ' The RETURNSTATUS token is always 0 and no RETURNVALUE tokens follow, so output
                ' parameters never come back. SQL Server sends the procedure's return value and
                ' its output parameters.
                w.B(&H79) : w.I32(0)
                w.Done(&HFE, more, 0, 0)
            Catch ex As Exception
                WriteError(w, ex)
                w.Done(&HFE, 2 Or more, 0, 0)
            End Try
        Next
    End Sub

    Private Sub Transaction(w As TdsWriter, request As Integer)
        Dim b As New TdsWriter
        ' Only begin, commit and rollback act here. Other transaction manager requests, such as
        ' save transaction, get a plain DONE with no effect, whereas SQL Server carries them out.
        Select Case request
            Case 5   ' begin
                SyncLock _server.FileLock
                    _engine.BeginTransaction()
                End SyncLock
                _txId += 1
                b.B(8) : b.B(8) : b.I64(_txId) : b.B(0) : w.Token(&HE3, b)
            Case 7, 8   ' commit, rollback
                SyncLock _server.FileLock
                    If request = 7 Then _engine.Commit() Else _engine.Rollback()
                End SyncLock
                b.B(If(request = 7, 9, 10)) : b.B(0) : b.B(8) : b.I64(_txId) : w.Token(&HE3, b)
        End Select
        w.Done(&HFD, 0, 0, 0)
    End Sub

    Private Shared Sub WriteError(w As TdsWriter, ex As Exception)
        Dim se = TryCast(ex, SqlServerError)
        Dim msg = If(ex.Message, "")
        If msg.Length > 4000 Then msg = msg.Substring(0, 4000)
        Dim b As New TdsWriter
        b.I32(If(se IsNot Nothing, se.Number, 50000)) : b.B(1) : b.B(16)
        b.UStr(msg) : b.BStr(ServerName) : b.BStr("") : b.I32(1)
        w.Token(&HAA, b)
    End Sub

    ' ---- RPC parameter values ----

    Private Shared Function ReadValue(m As Byte(), ByRef p As Integer) As Object
        Dim t As Integer = m(p) : p += 1
        Dim n As Integer
        Select Case t
            Case &H26, &H68, &H6D, &H24, &H6F, &H6E   ' INTN BITN FLTN GUID DATETIMN MONEYN
                p += 1
                n = m(p) : p += 1
            Case &H30, &H32 : n = 1                   ' fixed: tinyint, bit
            Case &H34 : n = 2                         ' smallint
            Case &H38, &H3B, &H3A, &H7A : n = 4       ' int, real, smalldatetime, smallmoney
            Case &H7F, &H3E, &H3D, &H3C : n = 8       ' bigint, float, datetime, money
            Case &H1F : Return DBNull.Value
            Case &H6A, &H6C                           ' DECIMALN NUMERICN
                Dim scale As Integer = m(p + 2) : p += 3
                n = m(p) : p += 1
                If n = 0 Then Return DBNull.Value
                Dim mag(15) As Byte
                Array.Copy(m, p + 1, mag, 0, Math.Min(16, n - 1))
                Dim d As New Decimal(BitConverter.ToInt32(mag, 0), BitConverter.ToInt32(mag, 4), BitConverter.ToInt32(mag, 8), m(p) = 0, CByte(scale))
                p += n
                Return d
            Case &H28, &H2A                           ' DATEN, DATETIME2N
                Dim scale = If(t = &H2A, CInt(m(p)), 0)
                If t = &H2A Then p += 1
                n = m(p) : p += 1
                If n = 0 Then Return DBNull.Value
                Dim units As Long = 0
                For k = n - 4 To 0 Step -1
                    units = units * 256 + m(p + k)
                Next
                Dim days = m(p + n - 3) Or (CInt(m(p + n - 2)) << 8) Or (CInt(m(p + n - 1)) << 16)
                p += n
                Return New DateTime(1, 1, 1).AddDays(days).AddTicks(units * CLng(Math.Pow(10, 7 - scale)))
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD  ' NVARCHAR NCHAR VARCHAR CHAR VARBINARY BINARY
                Dim max As Integer = BitConverter.ToUInt16(m, p) : p += 2
                If t <> &HA5 AndAlso t <> &HAD Then p += 5
                Dim data As Byte()
                If max = &HFFFF Then
                    Dim total = BitConverter.ToInt64(m, p) : p += 8
                    If total = -1 Then Return DBNull.Value
                    Dim ms As New MemoryStream
                    Do
                        Dim len = BitConverter.ToInt32(m, p) : p += 4
                        If len = 0 Then Exit Do
                        ms.Write(m, p, len) : p += len
                    Loop
                    data = ms.ToArray()
                Else
                    Dim len As Integer = BitConverter.ToUInt16(m, p) : p += 2
                    If len = &HFFFF Then Return DBNull.Value
                    data = New Byte(len - 1) {}
                    Array.Copy(m, p, data, 0, len) : p += len
                End If
                Return Decode(t, data)
            Case &H22, &H63, &H23                     ' IMAGE NTEXT TEXT
                p += 4
                If t <> &H22 Then p += 5
                Dim len = BitConverter.ToInt32(m, p) : p += 4
                If len = -1 Then Return DBNull.Value
                Dim data(len - 1) As Byte
                Array.Copy(m, p, data, 0, len) : p += len
                Return Decode(t, data)
            Case Else
                ' Parameters of types such as time, datetimeoffset, xml or table-valued end up
                ' here and fail the call, although SQL Server accepts them.
                Throw New SqlServerError(50000, "Parameter type 0x" & t.ToString("X2") & " is not supported by the SQL Server stand-in.")
        End Select
        If n = 0 Then Return DBNull.Value
        Dim v = FixedValue(t, m, p, n)
        p += n
        Return v
    End Function

    Private Shared Function Decode(t As Integer, data As Byte()) As Object
        Select Case t
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(data)
            ' Single-byte text is always decoded as Latin-1, whatever collation the client sent.
            ' SQL Server uses the code page of the parameter's collation.
            Case &HA7, &HAF, &H23 : Return Encoding.Latin1.GetString(data)
            Case Else : Return data
        End Select
    End Function

    Private Shared Function FixedValue(t As Integer, m As Byte(), p As Integer, n As Integer) As Object
        Select Case t
            Case &H68, &H32 : Return m(p) <> 0
            Case &H6D, &H3B, &H3E : Return If(n = 4, CObj(BitConverter.ToSingle(m, p)), BitConverter.ToDouble(m, p))
            Case &H24 : Return New Guid(m.AsSpan(p, 16))
            Case &H6F, &H3D, &H3A
                If n = 4 Then Return Base1900.AddDays(BitConverter.ToUInt16(m, p)).AddMinutes(BitConverter.ToUInt16(m, p + 2))
                Dim ms = CLng(Math.Floor(BitConverter.ToInt32(m, p + 4) / 0.3 + 0.5))
                Return Base1900.AddDays(BitConverter.ToInt32(m, p)).AddTicks(ms * TimeSpan.TicksPerMillisecond)
            Case &H6E, &H3C, &H7A
                If n = 4 Then Return BitConverter.ToInt32(m, p) / 10000D
                Return ((CLng(BitConverter.ToInt32(m, p)) << 32) Or BitConverter.ToUInt32(m, p + 4)) / 10000D
            Case Else   ' integers
                Select Case n
                    Case 1 : Return m(p)
                    Case 2 : Return BitConverter.ToInt16(m, p)
                    Case 4 : Return BitConverter.ToInt32(m, p)
                    Case Else : Return BitConverter.ToInt64(m, p)
                End Select
        End Select
    End Function

    ' ---- results ----

    ' Tokens for the engine's results; inProc: DONEINPROC (RPC), more: the last one also gets DONE_MORE.
    Private Shared Sub WriteResults(w As TdsWriter, results As List(Of QueryResult), inProc As Boolean, more As Boolean)
        For i = 0 To results.Count - 1
            Dim r = results(i)
            Dim rowSet = r.Columns IsNot Nothing AndAlso r.Columns.Count > 0
            If rowSet Then WriteRowSet(w, r)
            Dim count = If(rowSet, r.Rows.Count, r.RowsAffected)
            Dim status = If(more OrElse i < results.Count - 1, 1, 0) Or If(count >= 0, &H10, 0)
            w.Done(If(inProc, &HFF, &HFD), status, If(rowSet, &HC1, &HC3), Math.Max(count, 0))
        Next
        If results.Count = 0 AndAlso Not inProc Then w.Done(&HFD, If(more, 1, 0), 0, 0)
    End Sub

    Private Shared Function IsNull(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    Private Shared Function ToStr(v As Object) As String
        Return Convert.ToString(v, Inv)
    End Function

    ' Wire type of a column: the contract's type name, varchar/char/text as their n- forms, long values as (max).
    Private Shared Function Kind(c As QueryColumn, rows As List(Of Object()), i As Integer) As String
        ' Declared varchar, char and text columns come back as their Unicode forms, and date,
        ' datetime2 and smalldatetime come back as datetime. Clients therefore see other types
        ' than SQL Server would report for the same columns.
        Dim t = If(c.SqlType, "").Split("("c)(0).Trim().ToLowerInvariant()
        Select Case t
            Case "int", "bigint", "smallint", "tinyint", "bit", "float", "real", "uniqueidentifier", "datetime", "ntext", "image"
                Return t
            Case "decimal", "numeric" : Return "decimal"
            Case "date", "datetime2", "smalldatetime" : Return "datetime"
            Case "text" : Return "ntext"
            Case "varbinary", "binary", "timestamp", "rowversion"
                If rows.Any(Function(r) TypeOf r(i) Is Byte() AndAlso DirectCast(r(i), Byte()).Length > 8000) Then Return "varbinarymax"
                Return "varbinary"
            Case Else
                If rows.Any(Function(r) Not IsNull(r(i)) AndAlso ToStr(r(i)).Length > 4000) Then Return "nvarcharmax"
                Return If(t = "nchar" OrElse t = "char", "nchar", "nvarchar")
        End Select
    End Function

    Private Shared Sub WriteRowSet(w As TdsWriter, r As QueryResult)
        Dim n = r.Columns.Count
        Dim kinds(n - 1) As String
        w.B(&H81) : w.U16(n)
        For i = 0 To n - 1
            Dim c = r.Columns(i)
            kinds(i) = Kind(c, r.Rows, i)
            ' Every column is described as nullable with no other flags, whereas SQL Server
            ' reports each column's real nullability, identity and updatability.
            w.I32(0) : w.U16(1)   ' user type, flags: nullable
            Select Case kinds(i)
                Case "int" : w.B(&H26) : w.B(4)
                Case "bigint" : w.B(&H26) : w.B(8)
                Case "smallint" : w.B(&H26) : w.B(2)
                Case "tinyint" : w.B(&H26) : w.B(1)
                Case "bit" : w.B(&H68) : w.B(1)
                Case "float" : w.B(&H6D) : w.B(8)
                Case "real" : w.B(&H6D) : w.B(4)
                Case "decimal"
                    Dim prec = If(c.Precision < 1 OrElse c.Precision > 38, 18, CInt(c.Precision))
                    w.B(&H6A) : w.B(17) : w.B(prec) : w.B(Math.Min(CInt(c.Scale), prec))
                Case "uniqueidentifier" : w.B(&H24) : w.B(16)
                Case "datetime" : w.B(&H6F) : w.B(8)
                Case "nvarchar" : w.B(&HE7) : w.U16(8000) : w.Bytes(Collation)
                Case "nvarcharmax" : w.B(&HE7) : w.U16(&HFFFF) : w.Bytes(Collation)
                Case "nchar" : w.B(&HEF) : w.U16(8000) : w.Bytes(Collation)
                Case "ntext" : w.B(&H63) : w.I32(&H7FFFFFFE) : w.Bytes(Collation)
                Case "image" : w.B(&H22) : w.I32(&H7FFFFFFF)
                Case "varbinary" : w.B(&HA5) : w.U16(8000)
                Case "varbinarymax" : w.B(&HA5) : w.U16(&HFFFF)
            End Select
            ' Text and image columns always get the fixed one-part table name t, not the name of
            ' the table they come from as in SQL Server.
            If kinds(i) = "ntext" OrElse kinds(i) = "image" Then w.B(1) : w.UStr("t")   ' table name parts
            w.BStr(If(c.Name, ""))
        Next
        For Each row In r.Rows
            w.B(&HD1)
            For i = 0 To n - 1
                WriteValue(w, kinds(i), r.Columns(i), If(i < row.Length, row(i), Nothing))
            Next
        Next
    End Sub

    Private Shared Sub WriteValue(w As TdsWriter, kind As String, c As QueryColumn, v As Object)
        If IsNull(v) Then
            Select Case kind
                Case "nvarchar", "nchar", "varbinary" : w.U16(&HFFFF)
                Case "nvarcharmax", "varbinarymax" : w.I64(-1)
                Case Else : w.B(0)   ' length 0, or no text pointer
            End Select
            Return
        End If
        Select Case kind
            Case "int" : w.B(4) : w.I32(Convert.ToInt32(v, Inv))
            Case "bigint" : w.B(8) : w.I64(Convert.ToInt64(v, Inv))
            Case "smallint" : w.B(2) : w.U16(Convert.ToInt16(v, Inv))
            Case "tinyint" : w.B(1) : w.B(Convert.ToByte(v, Inv))
            Case "bit" : w.B(1) : w.B(If(Convert.ToBoolean(v, Inv), 1, 0))
            Case "float" : w.B(8) : w.Bytes(BitConverter.GetBytes(Convert.ToDouble(v, Inv)))
            Case "real" : w.B(4) : w.Bytes(BitConverter.GetBytes(Convert.ToSingle(v, Inv)))
            Case "decimal"
                Dim prec = If(c.Precision < 1 OrElse c.Precision > 38, 18, CInt(c.Precision))
                w.B(17) : WriteDecimal(w, Convert.ToDecimal(v, Inv), Math.Min(CInt(c.Scale), prec))
            Case "uniqueidentifier"
                Dim g As Guid
                If TypeOf v Is Guid Then
                    g = DirectCast(v, Guid)
                ElseIf TypeOf v Is Byte() Then
                    g = New Guid(DirectCast(v, Byte()))
                Else
                    g = Guid.Parse(ToStr(v))
                End If
                w.B(16) : w.Bytes(g.ToByteArray())
            Case "datetime"
                Dim d = If(TypeOf v Is DateTime, DirectCast(v, DateTime), DateTime.Parse(ToStr(v), Inv))
                Dim days = (d.Date - Base1900).Days
                Dim t300 = (d.TimeOfDay.Ticks * 3 + 50000) \ 100000
                If t300 >= 25920000 Then days += 1 : t300 = 0
                w.B(8) : w.I32(days) : w.I32(CInt(t300))
            Case "nvarchar", "nchar"
                Dim b = Encoding.Unicode.GetBytes(ToStr(v))
                w.U16(b.Length) : w.Bytes(b)
            Case "nvarcharmax" : w.Plp(Encoding.Unicode.GetBytes(ToStr(v)))
            Case "varbinary"
                Dim b = DirectCast(v, Byte())
                w.U16(b.Length) : w.Bytes(b)
            Case "varbinarymax" : w.Plp(DirectCast(v, Byte()))
            Case "ntext", "image"
                Dim b = If(kind = "image", DirectCast(v, Byte()), Encoding.Unicode.GetBytes(ToStr(v)))
                w.B(16) : w.Bytes(New Byte(15) {}) : w.Bytes(New Byte(7) {})   ' text pointer, timestamp
                w.I32(b.Length) : w.Bytes(b)
        End Select
    End Sub

    ' Sign byte (1 = positive) and a 16-byte magnitude, scaled to the column's scale, rounded half away from zero.
    Private Shared Sub WriteDecimal(w As TdsWriter, v As Decimal, scale As Integer)
        Dim bits = Decimal.GetBits(v)
        Dim mag = (New BigInteger(bits(2) And &HFFFFFFFFL) << 64) + (New BigInteger(bits(1) And &HFFFFFFFFL) << 32) + New BigInteger(bits(0) And &HFFFFFFFFL)
        Dim own = (bits(3) >> 16) And &HFF
        If scale >= own Then
            mag *= BigInteger.Pow(10, scale - own)
        Else
            Dim div = BigInteger.Pow(10, own - scale), r As BigInteger
            mag = BigInteger.DivRem(mag, div, r)
            If r * 2 >= div Then mag += 1
        End If
        Dim b = mag.ToByteArray(), out(15) As Byte
        Array.Copy(b, out, Math.Min(16, b.Length))
        w.B(If(bits(3) < 0 AndAlso Not mag.IsZero, 0, 1)) : w.Bytes(out)
    End Sub
End Class
