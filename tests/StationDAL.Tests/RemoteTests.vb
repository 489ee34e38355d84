''' <summary>
''' Remote mode: with LocalLogin "1" every call goes through SharedBLL.StationWo to the data service
''' stand-in, which runs it in local mode on the fixture's database (site "site1").
''' </summary>
<Collection("Station")>
Public Class RemoteTests
    Implements IDisposable

    ''' <summary>
    ''' Shared fixture of the "Station" collection; it supplies the database connection string, the
    ''' SharedBLL built on it and the address of the data service process.
    ''' </summary>
    Private ReadOnly F As StationFixture

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this constructor resets SharedBLL's Shared
    ''' login settings every time. StationWo is cleared so that the next read of it logs in again
    ''' with these values instead of reusing an earlier session.
    ''' </summary>
    Public Sub New(fixture As StationFixture)
        F = fixture
        ' The service process is started only on the first call; later calls return the same
        ' host:port.
        SharedBLL.IP = F.DataServiceAddress()
        SharedBLL.WapUrl = "WapUrl"
        SharedBLL.UserName = "admin"
        SharedBLL.Pwd = "secret"
        SharedBLL.DataBase = "site1"
        SharedBLL.StationWo = Nothing
        SharedBLL.LocalLogin = "1"
    End Sub

    ''' <summary>
    ''' Clears LocalLogin so that other test classes in the collection, which share SharedBLL's
    ''' Shared state, run in local mode again.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        SharedBLL.LocalLogin = Nothing
    End Sub

    ''' <summary>
    ''' Reads the fixture's database directly rather than through SharedBLL, so the check sees what
    ''' the service actually wrote.
    ''' </summary>
    Private Function SiteRow(sql As String) As DataRow
        Return SqlTool.GetFirstRow(sql, F.ConnectionString)
    End Function

    <Fact>
    Public Sub J1_StationWoLogsInAndAWrongPasswordIsRefused()
        ' Reading StationWo logs in with the constructor's settings, so a non-null value shows the
        ' login succeeded.
        Assert.NotNull(SharedBLL.StationWo)
        ' Cleared so that the next read logs in afresh, this time with the wrong password, which
        ' must throw.
        SharedBLL.StationWo = Nothing
        SharedBLL.Pwd = "wrong"
        Assert.ThrowsAny(Of Exception)(Function() SharedBLL.StationWo)
        ' Cleared again and the password restored, so that later tests log in with the right one.
        SharedBLL.StationWo = Nothing
        SharedBLL.Pwd = "secret"
    End Sub

    <Fact>
    Public Sub J2_J3_RowWrittenAndReadThroughTheService()
        Dim c As New CurveColorInfo With {.CurveColorID = Guid.NewGuid(), .CurveColorName = "Remote colour", .CurveColorValue = "#010101"}
        F.Bll.CurveColor.Add(c)
        c.CurveColorValue = "#020202"
        F.Bll.CurveColor.Update(c)
        Dim ps = {New SqlParameter("@n", "Remote colour")}
        Assert.Equal("#020202", F.Bll.CurveColor.GetObjectByCondition("CurveColorName=@n", ps).Single().CurveColorValue)
        Assert.Single(F.Bll.CurveColor.GetSimpleObjectByCondition("CurveColorName=@n", ps, "CurveColorName"))
        Assert.Equal("Remote colour", F.Bll.CurveColor.GetObjectByID(c.CurveColorID).CurveColorName)
        ' After Add and then Update, the row's FreshType is 1.
        Assert.Equal(1, CInt(SiteRow("SELECT FreshType FROM CurveColor WHERE CurveColorID='" & c.CurveColorID.ToString() & "'")("FreshType")))

        ' Delete keeps the row in the table with FreshType 2; the name query below no longer
        ' returns it.
        F.Bll.CurveColor.Delete(c)
        Assert.Equal(2, CInt(SiteRow("SELECT FreshType FROM CurveColor WHERE CurveColorID='" & c.CurveColorID.ToString() & "'")("FreshType")))
        Assert.Empty(F.Bll.CurveColor.GetObjectByCondition("CurveColorName=@n", ps, "CurveColorName"))
    End Sub

    <Fact>
    Public Sub J4_SavebatchThroughTheService()
        Dim ds As New DataSet()
        Dim t = ds.Tables.Add("CurveColor")
        t.Columns.Add("CurveColorID", GetType(Guid))
        t.Columns.Add("CurveColorName", GetType(String))
        t.Columns.Add("FreshType", GetType(Integer))
        t.Columns.Add("FreshTime", GetType(Long))
        Dim ids = {Guid.NewGuid(), Guid.NewGuid()}
        t.Rows.Add(ids(0), "Batch remote 1", 0, 240101000000001L)
        t.Rows.Add(ids(1), "Batch remote 2", 0, 240101000000002L)
        ' Savebatch returns 2, one for each row of the batch it wrote.
        Assert.Equal(2, F.Bll.CurveColor.Savebatch(ds))
        Assert.Equal("Batch remote 2", CStr(SiteRow("SELECT CurveColorName FROM CurveColor WHERE CurveColorID='" & ids(1).ToString() & "'")(0)))
    End Sub

    <Fact>
    Public Sub J9_SyncStateThroughTheService()
        ' LocalTime is reset to 0 so that a positive value afterwards shows UpdataSyn_Table wrote
        ' a new stamp through the service.
        SqlTool.ExecuteNoQuery("UPDATE Syn_table SET LocalTime = 0 WHERE TableName = 'CurveColor'", F.ConnectionString)
        F.Bll.CurveColor.UpdataSyn_Table()
        Assert.True(CLng(SiteRow("SELECT LocalTime FROM Syn_table WHERE TableName = 'CurveColor'")(0)) > 0)
        Assert.True(SharedBLL.Syn_table.GetLocalSynTable(F.ConnectionString).Tables(0).Rows.Count > 0)
    End Sub

    <Fact>
    Public Sub J16_PointsOfAGroupThroughTheService()
        Dim groupId = Guid.NewGuid()
        ' The points are inserted as RP2 then RP1, so the expected RP1, RP2 shows that
        ' GetPointByGroup orders by name and not by insertion.
        For Each name In {"RP2", "RP1"}
            F.Bll.SurveryPoint.Add(New SurveryPointInfo With {.SurveryPointID = Guid.NewGuid(), .SurveryGroup = groupId, .SurveryPointName = name})
        Next
        Assert.Equal({"RP1", "RP2"}, F.Bll.SurveryPoint.GetPointByGroup(groupId).Select(Function(p) p.SurveryPointName))
        Assert.Equal(2, F.Bll.SurveryPoint.GetPointsCountByGroupID(groupId))
    End Sub

    <Fact>
    Public Sub J17_ServerDateThroughExeSpecialFunc()
        ' getNow must equal Date.Today exactly, so the value it returns has no time-of-day part.
        Assert.Equal(Date.Today, F.Bll.SurveryTime.getNow())
    End Sub

    <Fact>
    Public Sub J23_TunnelDriveThroughTheService()
        Dim way As New StationDAL.Model.Tunnel_WayInfo With {.WayID = Guid.NewGuid(), .WayName = "Remote way"}
        F.Bll.Tunnel_WayInfo.Add(way)
        Assert.Equal(way.WayID, F.Bll.Tunnel_WayInfo.GetWayInfoByWayName("Remote way").WayID)
        ' An unknown way name gives Nothing rather than an exception.
        Assert.Null(F.Bll.Tunnel_WayInfo.GetWayInfoByWayName("No such way"))
    End Sub

    <Fact>
    Public Sub J31_BlocksOfALayerThroughTheService()
        For Each block In {1, 2}
            ' Layer 9301 is used only by this test, so the counts below see only these two blocks.
            F.Bll.AdminBlock.Add(New AdminBlockInfo With {.AdminBlockID = Guid.NewGuid(), .layerID = 9301, .BlockID = block})
        Next
        Assert.Equal(2, F.Bll.AdminBlock.GetLayerIDList(9301).Count)
        Assert.Single(F.Bll.AdminBlock.GetLayerIDAndBlockID(9301, 2))
    End Sub

    <Fact>
    Public Sub J35_InspectionMemoThroughTheService()
        Dim memo As New InspectMemoInfo With {.MemoID = Guid.NewGuid(), .MemoNum = "RM-1", .HostComp = "Remote host"}
        F.Bll.InspectMemo.Add(memo)
        Assert.Equal("Remote host", F.Bll.InspectMemo.GetInspectMemoByNum("RM-1").HostComp)
        Assert.Contains("Remote host", F.Bll.InspectMemo.GetHostComp())
    End Sub

    <Fact>
    Public Sub J39_ExcelSettingsOnANamedStation()
        Dim itemType = Guid.NewGuid()
        F.Bll.LocateSurveryItem.Add(New LocateSurveryItemInfo With {.LocateSurveryItem = itemType, .DetailledName = "Remote item"})
        ' The station key ("site1", SharedBLL.IP, "WapUrl") matches the login settings. The
        ' setting is inserted with id 7, then updated to 8, and the lookup must return the 8.
        Assert.True(F.Bll.exlDataSetting.InsertProjectSetting("site1", SharedBLL.IP, "WapUrl", 7, itemType))
        Assert.True(F.Bll.exlDataSetting.UpdateProjectSetting("site1", SharedBLL.IP, "WapUrl", 8, itemType))
        Assert.Equal(8, F.Bll.exlDataSetting.GetProjectSetting("site1", SharedBLL.IP, "WapUrl", itemType).Single().exlSettingId)
    End Sub

End Class
