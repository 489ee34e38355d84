''' <summary>
''' Starts the SQL Server stand-in in-process on a free port with a new temporary database file, and
''' builds a SharedBLL on it. Every test class that needs the database joins the "Station" collection,
''' so they run one at a time (SharedBLL's login settings are Shared).
''' </summary>
Public Class StationFixture
    Implements IDisposable

    Private ReadOnly _server As SqlServerStandIn.Server
    Public ReadOnly DatabaseFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "stationdal-" & Guid.NewGuid().ToString("N") & ".db")
    Public ReadOnly ConnectionString As String
    Public ReadOnly Bll As SharedBLL

    Public Sub New()
        _server = New SqlServerStandIn.Server(0, DatabaseFile)
        _server.Start()
        ConnectionString = ConnectionStringOf(_server)
        SharedBLL.LocalLogin = Nothing
        Bll = New SharedBLL(ConnectionString)
    End Sub

    Private Shared Function ConnectionStringOf(server As SqlServerStandIn.Server) As String
        Return "Data Source=127.0.0.1," & server.Port & ";Initial Catalog=Station;User ID=sa;Password=x;Encrypt=False"
    End Function

    ''' <summary>This database with a pool of one connection: calls that give theirs back all get it.</summary>
    Public ReadOnly Property PoolOfOne As String
        Get
            Return ConnectionString & ";Max Pool Size=1"
        End Get
    End Property

    Private _service As Process
    Private _servicePort As Integer

    ''' <summary>
    ''' Starts the data service stand-in on first use, as its own process (SharedBLL's login settings are
    ''' Shared, so the client and the service cannot share one): user admin, password secret, WapUrl
    ''' "WapUrl", site "site1" on this database. Returns its host:port for SharedBLL.IP.
    ''' </summary>
    Public Function DataServiceAddress() As String
        If _service Is Nothing Then
            Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            probe.Start()
            _servicePort = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
            probe.Stop()
            Dim start As New ProcessStartInfo("dotnet") With {.RedirectStandardOutput = True, .UseShellExecute = False}
            For Each arg In {IO.Path.Combine(AppContext.BaseDirectory, "DataService.dll"), _servicePort.ToString(), "WapUrl", "admin", "secret", "site1=" & ConnectionString}
                start.ArgumentList.Add(arg)
            Next
            _service = Process.Start(start)
            _service.StandardOutput.ReadLine()
        End If
        Return "127.0.0.1:" & _servicePort
    End Function

    ''' <summary>Runs body on the connection string of a new database, on a stand-in of its own.</summary>
    Public Sub WithNewDatabase(body As Action(Of String))
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "stationdal-other-" & Guid.NewGuid().ToString("N") & ".db")
        Dim other As New SqlServerStandIn.Server(0, file)
        other.Start()
        Try
            body(ConnectionStringOf(other))
        Finally
            other.Stop()
            SqlClient.SqlConnection.ClearAllPools()
            IO.File.Delete(file)
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _service IsNot Nothing Then _service.Kill()
        _server.Stop()
        SqlClient.SqlConnection.ClearAllPools()
        IO.File.Delete(DatabaseFile)
    End Sub

End Class

<CollectionDefinition("Station")>
Public Class StationCollection
    Implements ICollectionFixture(Of StationFixture)
End Class
