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
        ConnectionString = "Data Source=127.0.0.1," & _server.Port & ";Initial Catalog=Station;User ID=sa;Password=x;Encrypt=False"
        SharedBLL.LocalLogin = Nothing
        Bll = New SharedBLL(ConnectionString)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _server.Stop()
        SqlClient.SqlConnection.ClearAllPools()
        IO.File.Delete(DatabaseFile)
    End Sub

End Class

<CollectionDefinition("Station")>
Public Class StationCollection
    Implements ICollectionFixture(Of StationFixture)
End Class
