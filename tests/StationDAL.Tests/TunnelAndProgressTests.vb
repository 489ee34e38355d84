''' <summary>J23-J34: tunnel, shield and TBM; excavation, mining and construction progress, through SharedBLL.</summary>
<Collection("Station")>
Public Class TunnelAndProgressTests

    ''' <summary>
    ''' Shared collection fixture supplying the business layer, connection string and a
    ''' one-connection pool. Every test in the "Station" collection writes into the same database,
    ''' so each test tags its rows with its own J-number and filters results by that tag.
    ''' </summary>
    Private ReadOnly F As StationFixture

    ''' <summary>
    ''' xUnit injects the single StationFixture instance created for the collection, so all tests
    ''' here share its state.
    ''' </summary>
    Public Sub New(fixture As StationFixture)
        F = fixture
    End Sub

    ''' <summary>
    ''' Runs raw SQL through SqlTool on the fixture's connection and fails the test unless it
    ''' reports success. Tests use it to set columns that the Add calls do not set, before querying
    ''' by those columns.
    ''' </summary>
    Private Sub Exec(sql As String)
        Assert.True(SqlTool.ExecuteNoQuery(sql, F.ConnectionString))
    End Sub

    ''' <summary>
    ''' Covers tunnel ways, rings, survey items and ring data. It checks lookups by name and by ID,
    ''' ordering, navigation properties, range and time filters, and deletion that is scoped to one
    ''' way.
    ''' </summary>
    <Fact>
    Public Sub J23_TunnelWaysRingsItemsAndRingData()
        Dim wayA As New Model.Tunnel_WayInfo With {.WayName = "J23 way A"}
        Dim wayB As New Model.Tunnel_WayInfo With {.WayName = "J23 way B"}
        F.Bll.Tunnel_WayInfo.Add(wayA)
        F.Bll.Tunnel_WayInfo.Add(wayB)
        ' The assertions read WayID back from the objects after Add, so Add is expected to write
        ' the generated key onto the passed model.
        Assert.Equal(wayB.WayID, F.Bll.Tunnel_WayInfo.GetWayInfoByWayName("J23 way B").WayID)
        Assert.Equal("J23 way A", F.Bll.Tunnel_WayInfo.GetWayInfoByWayID(wayA.WayID).WayName)
        Assert.Null(F.Bll.Tunnel_WayInfo.GetWayInfoByWayName("J23 no such way"))
        Assert.Contains(F.Bll.Tunnel_WayInfo.GetTunnelWay(), Function(w) w.WayID = wayA.WayID)
        ' wayB was added after wayA, and GetLastWayInfo is expected to return it.
        Assert.Equal(wayB.WayID, F.Bll.Tunnel_WayInfo.GetLastWayInfo().WayID)

        ' Rings are inserted as 2 then 1. The ascending {1, 2} result on the assertion below
        ' therefore comes from the query's ordering, not from insertion order.
        For Each r In {2, 1}
            F.Bll.Tunnel_RingInfo.Add(New Model.Tunnel_RingInfo With {.WayID = wayA.WayID, .RingID = r})
        Next
        ' Ring number 1 is reused on way B, so the way-A query must filter by WayID, and ring
        ' lookups need both way and ring numbers.
        F.Bll.Tunnel_RingInfo.Add(New Model.Tunnel_RingInfo With {.WayID = wayB.WayID, .RingID = 1})
        Dim rings = F.Bll.Tunnel_RingInfo.GetRingByWayID(wayA.WayID)
        Assert.Equal({1, 2}, rings.Select(Function(r) r.RingID))
        Assert.All(rings, Sub(r) Assert.Equal("J23 way A", r.Tunnel_WayInfo.WayName))
        Assert.Equal("J23 way B", F.Bll.Tunnel_RingInfo.GetRingByRingID(wayB.WayID, 1).Tunnel_WayInfo.WayName)
        Assert.Null(F.Bll.Tunnel_RingInfo.GetRingByRingID(wayB.WayID, 2))

        Dim sink As New Tunnel_ItemInfo With {.SurveryItemName = "J23 sink"}
        Dim gap As New Tunnel_ItemInfo With {.SurveryItemName = "J23 gap"}
        F.Bll.tunnel_Item.Add(sink)
        F.Bll.tunnel_Item.Add(gap)
        Assert.Contains(F.Bll.tunnel_Item.GetAllItemList(), Function(i) i.SurveryItemName = "J23 gap")

        ' The Tunnel_Data query methods take the way ID as a string, unlike Add, which takes the
        ' typed model.
        Dim way = wayA.WayID.ToString()
        ' Rows: A/ring1/sink 1.5, A/ring2/sink 2.5, A/ring2/gap 3.5, and a B/ring2/gap 9 control
        ' row that every way-A query and the way-A delete must leave out.
        F.Bll.Tunnel_Data.Add(New Tunnel_DataInfo With {.WayID = wayA.WayID, .RingID = 1, .SurveryItemID = sink.SurveryItemID, .DataValue = 1.5, .SurveryDate = "2024-01-01"})
        F.Bll.Tunnel_Data.Add(New Tunnel_DataInfo With {.WayID = wayA.WayID, .RingID = 2, .SurveryItemID = sink.SurveryItemID, .DataValue = 2.5, .SurveryDate = "2024-01-02"})
        F.Bll.Tunnel_Data.Add(New Tunnel_DataInfo With {.WayID = wayA.WayID, .RingID = 2, .SurveryItemID = gap.SurveryItemID, .DataValue = 3.5, .SurveryDate = "2024-01-02"})
        F.Bll.Tunnel_Data.Add(New Tunnel_DataInfo With {.WayID = wayB.WayID, .RingID = 2, .SurveryItemID = gap.SurveryItemID, .DataValue = 9, .SurveryDate = "2024-01-02"})

        ' Without a date, the only way-A ring-1 sink row is 1.5. The item name check shows the
        ' row's tunnel_ItemInfo navigation is loaded.
        Dim one = F.Bll.Tunnel_Data.GetOneData(way, 1, sink.SurveryItemID.ToString())
        Assert.Equal(1.5, one.DataValue)
        Assert.Equal("J23 sink", one.tunnel_ItemInfo.SurveryItemName)
        ' With a date, ring 2 gap matches on 2024-01-02 (3.5). On 2024-01-01 there is no such row,
        ' so the result is Nothing rather than an exception.
        Assert.Equal(3.5, F.Bll.Tunnel_Data.GetOneData(way, 2, gap.SurveryItemID.ToString(), "2024-01-02").DataValue)
        Assert.Null(F.Bll.Tunnel_Data.GetOneData(way, 2, gap.SurveryItemID.ToString(), "2024-01-01"))
        ' Way A ring 2 holds two rows (sink 2.5, gap 3.5). The 9 on way B ring 2 is not counted.
        Assert.Equal(2, F.Bll.Tunnel_Data.GetDataByRingID(way, 2).Count)
        ' Range 1..2 includes both ends and returns the three way-A rows in ring order 1, 2, 2.
        ' The ordered comparison makes that order part of the contract.
        Assert.Equal({1, 2, 2}, F.Bll.Tunnel_Data.GetDataListByStartRingID(way, 1, 2).Select(Function(d) d.RingID))
        ' The overload that also takes an item ID narrows the same ring range to the sink rows,
        ' 1.5 and 2.5.
        Assert.Equal({1.5, 2.5}, F.Bll.Tunnel_Data.GetDataListByStartRingID(way, sink.SurveryItemID.ToString(), 1, 2).Select(Function(d) d.DataValue))
        ' From 2024-01-02 the 01-01 row falls out and the two 01-02 way-A rows remain. The test
        ' sorts the values because the method's order is not asserted.
        Assert.Equal({2.5, 3.5}, F.Bll.Tunnel_Data.GetDataListByStartTime(way, "2024-01-02", "2024-01-31").Select(Function(d) d.DataValue).OrderBy(Function(v) v))

        ' Deletes only way A's ring 2. The way-B ring-2 row must survive, as the next two
        ' assertions check.
        F.Bll.Tunnel_Data.DeleteRingDataByRingID(way, 2)
        Assert.Empty(F.Bll.Tunnel_Data.GetDataByRingID(way, 2))
        Assert.Single(F.Bll.Tunnel_Data.GetDataByRingID(wayB.WayID.ToString(), 2))
    End Sub

    ''' <summary>
    ''' Covers shield ring records. Line names come from project settings, a fixed-column display
    ''' table is built per line, and exact-time lookups are made per line.
    ''' </summary>
    <Fact>
    Public Sub J24_ShieldRingLinesDisplayTableAndRingsAtATime()
        ' GetDigLineName is expected to list the KeyValue of ProjectBasicInfo rows with this exact
        ' FieldName, so the field text must match character for character.
        For Each line In {"J24 line A", "J24 line B"}
            F.Bll.ProjectBasicInfo.Add(New ProjectBasicInfoInfo With {.GroupName = "J24 shield", .FieldName = "掘进线路名称", .KeyValue = line})
        Next
        Dim lines = F.Bll.ShieldRing.GetDigLineName()
        Assert.Contains("J24 line A", lines)
        Assert.Contains("J24 line B", lines)

        Dim item As New LocateSurveryItemInfo With {.DetailledName = "J24 kerf"}
        F.Bll.LocateSurveryItem.Add(item)
        Dim p1 As New SurveryPointInfo With {.SurveryPointName = "J24 P1"}
        Dim p2 As New SurveryPointInfo With {.SurveryPointName = "J24 P2"}
        F.Bll.SurveryPoint.Add(p1)
        F.Bll.SurveryPoint.Add(p2)
        ' t2 is also used with 500 ms added, to check that a stored time with milliseconds is
        ' matched exactly.
        Dim t1 As New DateTime(2024, 2, 1, 10, 0, 0), t2 As New DateTime(2024, 2, 2, 9, 30, 0)
        ' Row factory: KerfRingNum is done + 1, so the row with 10 finished rings shows kerf ring
        ' "11" in the table below. The point name comes from the SurveryPoint referenced by ID.
        Dim ring = Function(line As String, t As DateTime, p As SurveryPointInfo, done As Integer) New ShieldRingInfo With {
            .DigLineName = line, .sDate = t, .SurveryPointId = p.SurveryPointID, .LocateSurveryItem = item.LocateSurveryItem,
            .FinishRingCount = done, .KerfRingNum = done + 1, .CenterInterDepth = 12.5, .SlitDisgn = 0.3, .SlitFactSurvery = 0.28}
        ' Line A's later row (t2) is added before its earlier one (t1), so the test sorts the
        ' table rows itself rather than rely on insertion order.
        F.Bll.ShieldRing.Add(ring("J24 line A", t2, p2, 20))
        F.Bll.ShieldRing.Add(ring("J24 line A", t1, p1, 10))
        F.Bll.ShieldRing.Add(ring("J24 line B", t1, p1, 30))
        F.Bll.ShieldRing.Add(ring("J24 line B", t2.AddMilliseconds(500), p2, 31))
        ' This row has the same line and time t1 as the 10-ring row. After Delete, only one t1 row
        ' may remain on line A, which shows Delete removes this record alone.
        Dim gone = ring("J24 line A", t1, p2, 40)
        F.Bll.ShieldRing.Add(gone)
        F.Bll.ShieldRing.Delete(gone)

        Dim table = F.Bll.ShieldRing.GetShieldRingData("J24 line A")
        ' The display table's column names and their order are fixed. The line name is the last
        ' column.
        Assert.Equal({"日期", "完成环数", "切口环号", "切口测点", "中心埋深", "纵坡设计", "纵坡实测", "掘进线路名称"}, table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Dim rows = table.Rows.Cast(Of DataRow).OrderBy(Function(r) r("日期")).ToList()
        Assert.Equal(2, rows.Count)
        ' Expected first row: the date as "2024-02-01 10:00:00", finished 10, kerf 11, point name
        ' "J24 P1" joined from the ID, and the numeric values as their plain text.
        Assert.Equal({"2024-02-01 10:00:00", "10", "11", "J24 P1", "12.5", "0.3", "0.28", "J24 line A"}, rows(0).ItemArray.Select(Function(v) v.ToString()))
        Assert.Equal({"2024-02-02 09:30:00", "J24 P2"}, {rows(1)("日期").ToString(), rows(1)("切口测点").ToString()})
        ' An unknown line yields an empty table with no rows, not Nothing.
        Assert.Equal(0, F.Bll.ShieldRing.GetShieldRingData("J24 no such line").Rows.Count)

        ' At t1, line A gives only 10. The t2 row (20) and the deleted row (40) are absent, so the
        ' query matches on both line and time.
        Assert.Equal({10}, F.Bll.ShieldRing.GetShieldRingDataByLineAndTime("J24 line A", t1).Select(Function(r) r.FinishRingCount))
        Assert.Equal({30}, F.Bll.ShieldRing.GetShieldRingDataByLineAndTime("J24 line B", t1).Select(Function(r) r.FinishRingCount))
        ' The query is passed the same millisecond-bearing value that was stored, and gets back
        ' only the 31-ring row.
        Assert.Equal({31}, F.Bll.ShieldRing.GetShieldRingDataByLineAndTime("J24 line B", t2.AddMilliseconds(500)).Select(Function(r) r.FinishRingCount))
    End Sub

    ''' <summary>
    ''' Covers TBM rings, TBM survey items and their data, and construction simulation records
    ''' ordered by time.
    ''' </summary>
    <Fact>
    Public Sub J25_TbmRingsDataItemsAndConstructionSimulation()
        For Each n In {2501, 2502}
            ' Ring numbers 2501 and 2502 start on 1 and 2 March (n - 2500 gives the day).
            F.Bll.TBMRingInfo.Add(New TBMRingInfoInfo With {.RingNumber = n, .StartTime = New DateTime(2024, 3, n - 2500), .Memo = "J25"})
        Next
        ' Makes ringId equal RingNumber for this test's rows, so the string lookup "2502" finds
        ' the same row whichever of the two columns it compares.
        Exec("UPDATE TBMRingInfo SET ringId = RingNumber WHERE Memo = 'J25'")
        Assert.Equal(2502, F.Bll.TBMRingInfo.GetRingInfo("2502").RingNumber)
        Assert.Null(F.Bll.TBMRingInfo.GetRingInfo("2599"))
        ' Filtered by Memo because GetAllRings also returns rows written by other tests.
        Assert.Equal(2, F.Bll.TBMRingInfo.GetAllRings().Where(Function(r) r.Memo = "J25").Count())

        Dim torque As New TBMSurveryItemInfo With {.TBMSurveryItemName = "J25 torque", .Unit = "kNm"}
        F.Bll.TBMSurveryItem.Add(torque)
        F.Bll.TBMSurveryItem.Add(New TBMSurveryItemInfo With {.TBMSurveryItemName = "J25 thrust", .Unit = "kN"})
        ' GetItem matches by name and returns the row whose ID Add wrote back. An unknown name
        ' gives Nothing.
        Assert.Equal(torque.TBMSurveryItemID, F.Bll.TBMSurveryItem.GetItem("J25 torque").TBMSurveryItemID)
        Assert.Equal("kN", F.Bll.TBMSurveryItem.GetItem("J25 thrust").Unit)
        Assert.Null(F.Bll.TBMSurveryItem.GetItem("J25 no such item"))

        ' Three torque values, 1.0, 2.0 and 2.1, all tagged J25 so the UPDATE below touches only
        ' them.
        For Each v In {1.0, 2.0, 2.1}
            F.Bll.TBMSurveryData.Add(New TBMSurveryDataInfo With {.TBMSurveryDataValue = v, .TBMSurveryItemID = torque.TBMSurveryItemID, .Memo = "J25"})
        Next
        ' Derives each row's ringID from its value cast to int. The test expects 1.0 to go to ring
        ' 1, and both 2.0 and 2.1 to ring 2.
        Exec("UPDATE TBMSurveryData SET ringID = CAST(TBMSurveryDataValue AS int) WHERE Memo = 'J25'")
        ' GetData("2") therefore returns 2.0 and 2.1 and not 1.0. The values are sorted in the
        ' test because the method's order is not asserted.
        Assert.Equal({2.0, 2.1}, F.Bll.TBMSurveryData.GetData("2").Select(Function(d) d.TBMSurveryDataValue).OrderBy(Function(v) v))

        ' Dates follow the index: early on 1 March, late on 2 March, gone on 3 March. "J25 gone"
        ' is deleted next.
        Dim sims = {"J25 early", "J25 late", "J25 gone"}.Select(Function(d, i) New ConstructSimulationInfo With {.Data = d, .Time = New DateTime(2024, 3, 1 + i), .Memo = "J25"}).ToList()
        sims.ForEach(Sub(s) F.Bll.ConstructSimulation.Add(s))
        F.Bll.ConstructSimulation.Delete(sims(2))
        Dim table = F.Bll.ConstructSimulation.GetAllConstructSimulationDataOrderByTime()
        ' The table is ordered by time descending, so late (2 March) comes before early (1 March).
        ' The deleted 3 March row is absent.
        Assert.Equal({"J25 late", "J25 early"}, table.Rows.Cast(Of DataRow).Where(Function(r) r("Memo").ToString() = "J25").Select(Function(r) r("Data").ToString()))
        Assert.Equal("J25 late", F.Bll.ConstructSimulation.GetConstructSimulation(sims(1).ID).Data)
    End Sub

    ''' <summary>
    ''' Covers simple tunnel records. Here the test sets the Guid keys itself before Add instead of
    ''' reading them back.
    ''' </summary>
    <Fact>
    Public Sub J26_PlainTunnelRecords()
        For Each n In {"J26 loop 1", "J26 loop 2"}
            ' Each loop pass adds one row to each of three tables. The "J26*" Like filters below
            ' then count two rows per table.
            F.Bll.ConvergenceInfo.Add(New ConvergenceInfoInfo With {.id = Guid.NewGuid(), .NumberLoop = n, .PointValue = 3})
            F.Bll.PositionInfo.Add(New PositionInfoInfo With {.id = Guid.NewGuid(), .Length = n})
            F.Bll.TunnelInfo.Add(New TunnelInfoInfo With {.id = Guid.NewGuid(), .LineName = n, .LoopCount = 7})
        Next
        Assert.Equal(2, F.Bll.ConvergenceInfo.GetAllConvergenceInfo().Where(Function(c) c.NumberLoop Like "J26*").Count())
        Assert.Equal(2, F.Bll.PositionInfo.GetAllPositionInfo().Where(Function(p) p.Length Like "J26*").Count())
        Assert.Equal({7, 7}, F.Bll.TunnelInfo.GetAllTunnelInfo().Where(Function(t) t.LineName Like "J26*").Select(Function(t) t.LoopCount))

        Dim up As New TunnelInfomationInfo With {.TunnelName = "J26 up"}
        F.Bll.TunnelInfomation.Add(up)
        F.Bll.TunnelInfomation.Add(New TunnelInfomationInfo With {.TunnelName = "J26 down"})
        ' GetTunnelInfomation has a Guid overload and a string overload. Both must find the same
        ' row, and an unknown Guid gives Nothing.
        Assert.Equal("J26 up", F.Bll.TunnelInfomation.GetTunnelInfomation(up.TunnelID).TunnelName)
        Assert.Equal("J26 up", F.Bll.TunnelInfomation.GetTunnelInfomation(up.TunnelID.ToString()).TunnelName)
        Assert.Equal(2, F.Bll.TunnelInfomation.GetAllTunnelInfomation().Where(Function(t) t.TunnelName Like "J26*").Count())
        Assert.Null(F.Bll.TunnelInfomation.GetTunnelInfomation(Guid.NewGuid()))
    End Sub

    ''' <summary>
    ''' Covers ProjectBasicInfo rows grouped by GroupName, read back as per-group field maps,
    ''' distinct group lists and width values.
    ''' </summary>
    <Fact>
    Public Sub J27_ProjectSettingsAsSectionMaps()
        ' Returns the added row so a caller can pass it straight to Delete.
        Dim add = Function(g As String, field As String, v As String)
                      Dim row As New ProjectBasicInfoInfo With {.GroupName = g, .FieldName = field, .KeyValue = v}
                      F.Bll.ProjectBasicInfo.Add(row)
                      Return row
                  End Function
        add("J27 sec A", "基坑宽度", "20")
        add("J27 sec A", "长度", "100")
        ' The extra sec A row is added and immediately deleted, so sec A must end with exactly two
        ' fields.
        F.Bll.ProjectBasicInfo.Delete(add("J27 sec A", "已删", "x"))
        add("J27 sec B", "基坑宽度", "25")
        add("J27 sec C", "长度", "300")

        ' Result maps group name to field name to value. The group passed in is expected to be
        ' left out: sec B is absent while A and C are present.
        Dim map = F.Bll.ProjectBasicInfo.GetSectionListForDiggingProgressInfo("J27 sec B")
        Assert.False(map.ContainsKey("J27 sec B"))
        ' Values come back as objects holding the stored text, "20" and "100".
        Assert.Equal(New Object() {"20", "100"}, {map("J27 sec A")("基坑宽度"), map("J27 sec A")("长度")})
        Assert.Equal(2, map("J27 sec A").Count)
        Assert.Equal({"长度"}, map("J27 sec C").Keys.ToArray())

        ' The distinct group list also holds other tests' groups, so the test only requires it to
        ' contain all three J27 groups.
        Assert.Superset(New HashSet(Of String) From {"J27 sec A", "J27 sec B", "J27 sec C"}, New HashSet(Of String)(F.Bll.ProjectBasicInfo.GetGroupNameList_Distinct()))
        Assert.Equal(2, F.Bll.ProjectBasicInfo.GetGroupItemListByGroupName("J27 sec A").Rows.Count)
        Assert.Equal(0, F.Bll.ProjectBasicInfo.GetGroupItemListByGroupName("J27 no such sec").Rows.Count)
        ' GetHoleWidth is expected to include the values of the width field set on sec A and sec
        ' B.
        Assert.Superset(New HashSet(Of String) From {"20", "25"}, New HashSet(Of String)(F.Bll.ProjectBasicInfo.GetHoleWidth()))
        ' Four J27 rows remain: two in A, one in B and one in C. The deleted row is not counted.
        Assert.Equal(4, F.Bll.ProjectBasicInfo.GetAllData().Where(Function(r) r.GroupName Like "J27*").Count())
        ' Called twice on the one-connection pool. The second call can only succeed if the first
        ' left that pool usable.
        For i = 1 To 2
            Assert.True(F.Bll.ProjectBasicInfo.IsRemoteHasRecord(F.PoolOfOne))
        Next
    End Sub

    ''' <summary>
    ''' Covers excavation progress rows keyed by section, record time, field and region, plus the
    ''' grid query and both delete methods.
    ''' </summary>
    <Fact>
    Public Sub J28_ExcavationProgressGridPerSectionAndTime()
        Dim t1 As New DateTime(2024, 4, 1, 8, 0, 0), t2 As New DateTime(2024, 4, 2, 8, 0, 0)
        ' Tuples are (time, field, region). R1 appears three times, and KeyValue is field@day, for
        ' example "F2@2" for the last tuple.
        For Each p In {(t1, "F1", "R1"), (t1, "F2", "R2"), (t2, "F1", "R1"), (t2, "F2", "R1")}
            F.Bll.DiggingProgressInfo.Add(New Model.DiggingProgressInfoInfo With {.SectionName = "J28 sec", .DateAndTime = p.Item1, .FieldName = p.Item2, .RegionName = p.Item3,
                .KeyValue = p.Item2 & "@" & p.Item1.Day, .SecValue = "s", .SpecialValue = "x", .RepositType = "t", .Visible = 1})
        Next
        ' Distinct region names collapse the three R1 rows, leaving R1 and R2.
        Assert.Equal({"R1", "R2"}, F.Bll.DiggingProgressInfo.GetRegionNameList_Distinct("J28 sec").OrderBy(Function(r) r))
        ' Record times come back in a form CDate can parse. They are sorted here because the
        ' method's order is not asserted.
        Dim times = F.Bll.DiggingProgressInfo.GetRecTimeList_Distinct("J28 sec").OrderBy(Function(t) CDate(t)).ToList()
        Assert.Equal({t1, t2}, times.Select(Function(t) CDate(t)))

        ' The grid for the first time holds that time's two rows, F1@1 and F2@1, and nothing from
        ' t2.
        Dim grid = F.Bll.DiggingProgressInfo.GetDataForGridView_ByRecTimeAndSectionName(times(0), "J28 sec")
        Assert.Equal({"F1@1", "F2@1"}, grid.Select(Function(g) g.KeyValue).OrderBy(Function(k) k))
        Assert.All(grid, Sub(g) Assert.Equal(t1, g.DateAndTime))
        Assert.Empty(F.Bll.DiggingProgressInfo.GetDataForGridView_ByRecTimeAndSectionName(times(0), "J28 no such sec"))

        ' DeleteSingle removes field F1 at every listed time and returns the count: one row at t1
        ' plus one at t2 gives 2.
        Assert.Equal(2, F.Bll.DiggingProgressInfo.DeleteSingle("J28 sec", times, "F1"))
        Assert.Equal({"F2@1"}, F.Bll.DiggingProgressInfo.GetDataForGridView_ByRecTimeAndSectionName(times(0), "J28 sec").Select(Function(g) g.KeyValue))
        ' After that delete only F2@2 remains at t2, so deleting the whole time removes 1 row and
        ' t2 drops out of the time list.
        Assert.Equal(1, F.Bll.DiggingProgressInfo.DeleteEntire("J28 sec", times(1)))
        Assert.Equal({t1}, F.Bll.DiggingProgressInfo.GetRecTimeList_Distinct("J28 sec").Select(Function(t) CDate(t)))

        ' The remote check is per section: true for the populated section, false for an unknown
        ' one.
        Assert.True(F.Bll.DiggingProgressInfo.IsRemoteHasRecord(F.PoolOfOne, "J28 sec"))
        Assert.False(F.Bll.DiggingProgressInfo.IsRemoteHasRecord(F.PoolOfOne, "J28 no such sec"))
    End Sub

    ''' <summary>
    ''' Covers two mining progress tables per block and time, with descending-time queries.
    ''' </summary>
    <Fact>
    Public Sub J29_MiningProgressPerBlockAndTime()
        Dim t1 As New DateTime(2024, 5, 1, 7, 0, 0), t2 As New DateTime(2024, 5, 3, 7, 0, 0)
        ' Tuples are (block, time, value). MineDig stores the value times ten as an integer: 1.5
        ' becomes 15, 3.0 becomes 30 and 0.5 becomes 5.
        For Each p In {(2901, t1, 1.5), (2901, t2, 3.0), (2902, t1, 0.5)}
            F.Bll.MineByPeple.Add(New MineByPeopleInfo With {.BlockID = p.Item1, .Time = p.Item2, .BeginDig = p.Item3})
            F.Bll.MineDig.Add(New MineDigInfo With {.BlockID = p.Item1, .Time = p.Item2, .BeginDig = CInt(p.Item3 * 10)})
        Next
        ' Block 2901 in descending time order: the t2 value 3.0 comes before the t1 value 1.5.
        Assert.Equal({3.0, 1.5}, F.Bll.MineByPeple.GetAllBlockIDlistDESC(2901).Select(Function(m) m.BeginDig))
        ' Integer division BlockID \ 100 = 29 keeps blocks 2901 and 2902 and drops other tests'
        ' rows.
        Assert.Equal({0.5, 1.5}, F.Bll.MineByPeple.GetAllByTimeDESC(t1).Where(Function(m) m.BlockID \ 100 = 29).Select(Function(m) m.BeginDig).OrderBy(Function(v) v))
        Assert.Equal({0.5}, F.Bll.MineByPeple.GetAllByBlockAndTimeDESC(2902, t1).Select(Function(m) m.BeginDig))
        ' Block 2902 has no row at t2, so the result is empty rather than Nothing.
        Assert.Empty(F.Bll.MineByPeple.GetAllByBlockAndTimeDESC(2902, t2))

        Assert.Equal({30, 15}, F.Bll.MineDig.GetBlockIDListDESC(2901).Select(Function(m) m.BeginDig))
        ' The J29 rows in descending time: the single t2 row, then the two t1 rows.
        Assert.Equal({t2, t1, t1}, F.Bll.MineDig.GetAllMineDigDESC().Where(Function(m) m.BlockID \ 100 = 29).Select(Function(m) m.Time))
        Assert.Empty(F.Bll.MineDig.GetBlockIDListDESC(2999))
    End Sub

    ''' <summary>
    ''' Covers excavation and support schedules, both keyed by ID, with status and date-range
    ''' queries.
    ''' </summary>
    <Fact>
    Public Sub J30_ExcavationAndSupportSchedules()
        Dim d = Function(day As Integer) New DateTime(2024, 6, day)
        ' Tuples are (id, status, start day, end day). 3002 is inserted first, so any ordered
        ' result starting with 3001 is sorted by the query.
        For Each p In {(3002, 1, 3, 12), (3001, 1, 1, 5), (3003, 2, 2, 4)}
            F.Bll.BuildDig.Add(New BuildDigInfo With {.BID = p.Item1, .BuildStatus = p.Item2, .StartDate = d(p.Item3), .EndDate = d(p.Item4)})
            F.Bll.Underprop.Add(New UnderpropInfo With {.UID = p.Item1, .UnderpropStatus = p.Item2, .StartDate = d(p.Item3), .EndDate = d(p.Item4)})
        Next
        Assert.Equal(2, F.Bll.BuildDig.GetBID(3003).BuildStatus)
        Assert.Null(F.Bll.BuildDig.GetBID(3099))
        ' Status is passed as text "1" and matches the numeric status 1 of 3001 and 3002.
        Assert.Equal({3001, 3002}, F.Bll.BuildDig.GetStatusIDList("1").Select(Function(b) b.BID).Where(Function(b) b \ 100 = 30))
        ' Only schedules lying wholly between days 1 and 10 match: 3001 (1–5) and 3003 (2–4). 3002
        ' (3–12) ends after day 10.
        Assert.Equal({3001, 3003}, F.Bll.BuildDig.GetDatabetweenTime(d(1), d(10)).Select(Function(b) b.BID).Where(Function(b) b \ 100 = 30))
        ' All three come back as 3001, 3002, 3003. That is ID order: start-date order would put
        ' 3003 (day 2) before 3002 (day 3).
        Assert.Equal({3001, 3002, 3003}, F.Bll.BuildDig.GetAllBuildDigInDatabase().Select(Function(b) b.BID).Where(Function(b) b \ 100 = 30))

        ' The support schedule gets the same checks, with UID in place of BID and the same
        ' expected order and ranges.
        Assert.Equal(2, F.Bll.Underprop.GetUID(3003).UnderpropStatus)
        Assert.Null(F.Bll.Underprop.GetUID(3099))
        Assert.Equal({3001, 3002}, F.Bll.Underprop.GetStatusIDList("1").Select(Function(u) u.UID).Where(Function(u) u \ 100 = 30))
        Assert.Equal({3001, 3003}, F.Bll.Underprop.GetDatabetweenTime(d(1), d(10)).Select(Function(u) u.UID).Where(Function(u) u \ 100 = 30))
        Assert.Equal({3001, 3002, 3003}, F.Bll.Underprop.GetAllUnderpropInDatabase().Select(Function(u) u.UID).Where(Function(u) u \ 100 = 30))
    End Sub

    ''' <summary>
    ''' Covers admin and user assignments of blocks and supports to layers, queried by layer, by ID
    ''' pair, by status and by dates.
    ''' </summary>
    <Fact>
    Public Sub J31_BlockAndSupportAssignmentsPerLayer()
        Dim d = Function(day As Integer) New DateTime(2024, 7, day)
        ' Tuples are (layer, offset, status, construct status, start day, end day). IDs are offset
        ' + 3100, so layer 3101 holds 3101 and 3102, and layer 3102 holds 3103.
        For Each p In {(3101, 1, 1, "done", 1, 5), (3101, 2, 2, "busy", 3, 9), (3102, 3, 1, "done", 2, 20)}
            F.Bll.AdminBlock.Add(New AdminBlockInfo With {.layerID = p.Item1, .BlockID = p.Item2 + 3100})
            F.Bll.AdminUnderProp.Add(New AdminUnderPropInfo With {.LayerID = p.Item1, .UnderPropID = p.Item2 + 3100})
            F.Bll.UserBlock.Add(New UserBlockInfo With {.layerID = p.Item1, .BlockID = p.Item2 + 3100, .BlockStatus = p.Item3, .ConstructStatus = p.Item4, .StartDate = d(p.Item5), .EndDate = d(p.Item6)})
            F.Bll.UserUnderProp.Add(New UserUnderPropInfo With {.LayerID = p.Item1, .UnderPropID = p.Item2 + 3100, .UnderPropStatus = p.Item3, .ConstructStatus = p.Item4, .StartDate = d(p.Item5), .EndDate = d(p.Item6)})
        Next
        Assert.Equal({3101, 3102}, F.Bll.AdminBlock.GetLayerIDList(3101).Select(Function(b) b.BlockID).OrderBy(Function(b) b))
        Assert.Equal(3102, F.Bll.AdminBlock.GetBlockID(3103).layerID)
        ' The pair lookup needs layer and ID together. 3102 exists, but under layer 3101, so
        ' (3102, 3102) is empty.
        Assert.Single(F.Bll.AdminBlock.GetLayerIDAndBlockID(3101, 3102))
        Assert.Empty(F.Bll.AdminBlock.GetLayerIDAndBlockID(3102, 3102))
        Assert.Equal({3101, 3102}, F.Bll.AdminUnderProp.GetLayerIDList(3101).Select(Function(b) b.UnderPropID).OrderBy(Function(b) b))
        Assert.Single(F.Bll.AdminUnderProp.GetLayerIDAndUnderPropID(3102, 3103))

        Assert.Equal(3102, F.Bll.UserBlock.GetBlockID(3103).layerID)
        ' GetLayerID(3102) returns the single block of layer 3102, which is 3103.
        Assert.Equal(3103, F.Bll.UserBlock.GetLayerID(3102).BlockID)
        Assert.Equal("busy", F.Bll.UserBlock.GetLayerIDAndBlockID(3101, 3102).Single().ConstructStatus)
        ' Status text "1" selects 3101 and 3103, whose tuples carry status 1. 3102 has status 2.
        Assert.Equal({3101, 3103}, F.Bll.UserBlock.GetStatusIDList("1").Select(Function(b) b.BlockID).Where(Function(b) b \ 100 = 31))
        Assert.Equal({3101, 3103}, F.Bll.UserBlock.GetConstructStatusList("done").Select(Function(b) b.BlockID).Where(Function(b) b \ 100 = 31))
        ' Days 1 to 10 hold 3101 (1–5) and 3102 (3–9). 3103 (1–20) runs past day 10.
        Assert.Equal({3101, 3102}, F.Bll.UserBlock.GetDatabetweenTime(d(1), d(10)).Select(Function(b) b.BlockID).Where(Function(b) b \ 100 = 31))
        Assert.Null(F.Bll.UserBlock.GetBlockID(3199))

        ' User supports mirror user blocks, so the same IDs and statuses give the same expected
        ' results.
        Assert.Equal("busy", F.Bll.UserUnderProp.GetLayerIDAndUnderPropID(3101, 3102).Single().ConstructStatus)
        Assert.Equal({3101, 3103}, F.Bll.UserUnderProp.GetStatusIDList("1").Select(Function(u) u.UnderPropID).Where(Function(u) u \ 100 = 31))
        Assert.Equal({3101, 3103}, F.Bll.UserUnderProp.GetConstructStatusList("done").Select(Function(u) u.UnderPropID).Where(Function(u) u \ 100 = 31))
        Assert.Equal({3101, 3102}, F.Bll.UserUnderProp.GetDatabetweenTime(d(1), d(10)).Select(Function(u) u.UnderPropID).Where(Function(u) u \ 100 = 31))
    End Sub

    ''' <summary>
    ''' Covers support types, support values, construction info and methods, program information and
    ''' program status.
    ''' </summary>
    <Fact>
    Public Sub J32_SupportTypesConstructionAndProgramInformation()
        Dim ada As New BolsterInfoInfo With {.BolsterName = "J32 ADA", .BolsterType = "anchor"}
        Dim nzt As New BolsterInfoInfo With {.BolsterName = "J32 NZT", .BolsterType = "strut"}
        F.Bll.BolsterInfo.Add(ada)
        F.Bll.BolsterInfo.Add(nzt)
        Assert.Equal("strut", F.Bll.BolsterInfo.GetSustain("J32 NZT").BolsterType)
        ' After ada is deleted, a lookup by its name returns Nothing, and GetAllSustain lists only
        ' NZT among J32 names.
        F.Bll.BolsterInfo.Delete(ada)
        Assert.Null(F.Bll.BolsterInfo.GetSustain("J32 ADA"))
        Assert.Equal({"J32 NZT"}, F.Bll.BolsterInfo.GetAllSustain().Select(Function(b) b.BolsterName).Where(Function(n) n Like "J32*"))

        ' Two "J32 steel" rows share a name, so a lookup by name must return both.
        For Each p In {("J32 steel", 2.5), ("J32 wood", 1.25), ("J32 steel", 0.5)}
            F.Bll.SupportData.Add(New SupportDataInfo With {.supportName = p.Item1, .supportValue = p.Item2})
        Next
        Assert.Equal({0.5, 2.5}, F.Bll.SupportData.GetSupportByName("J32 steel").Select(Function(s) s.supportValue).OrderBy(Function(v) v))
        Assert.Empty(F.Bll.SupportData.GetSupportByName("J32 no such support"))
        ' The ordered comparison expects the table rows in insertion order: steel, wood, steel.
        Assert.Equal({"J32 steel", "J32 wood", "J32 steel"}, F.Bll.SupportData.getAllSupportList().Rows.Cast(Of DataRow).Select(Function(r) r("supportName").ToString()).Where(Function(n) n Like "J32*"))

        Dim info As New ConstructInfoInfo With {.ProjectName = "J32 project", .FieldName = "depth", .FieldValue = "18", .Index = 2}
        F.Bll.ConstructInfo.Add(info)
        ' The second row leaves FieldValue unset. Only the row with "18" is read back by ID.
        F.Bll.ConstructInfo.Add(New ConstructInfoInfo With {.ProjectName = "J32 project", .FieldName = "width", .Index = 1})
        Assert.Equal("18", F.Bll.ConstructInfo.GetConstructInfo(info.ConstructInfoID).FieldValue)
        Assert.Equal(2, F.Bll.ConstructInfo.GetAllConstructInfo().Where(Function(c) c.ProjectName = "J32 project").Count())
        Dim method As New ConstructMethodInfo With {.MethodName = "J32 open cut"}
        F.Bll.ConstructMethod.Add(method)
        ' GetConstructMethod has a string overload and a Guid overload. An unknown Guid gives
        ' Nothing.
        Assert.Equal("J32 open cut", F.Bll.ConstructMethod.GetConstructMethod(method.ConstructMethodID.ToString()).MethodName)
        Assert.Null(F.Bll.ConstructMethod.GetConstructMethod(Guid.NewGuid()))
        Dim program As New ProgramInfomationInfo With {.ProgramName = "J32 station", .StartDate = New DateTime(2024, 1, 1)}
        F.Bll.ProgramInfomation.Add(program)
        Assert.Equal(New DateTime(2024, 1, 1), F.Bll.ProgramInfomation.GetProgramInfomation(program.ProgramID).StartDate)
        ' The status row stores the generated method ID, which must round-trip unchanged.
        Dim status As New ProgramStatusInfo With {.ProjectName = "J32 station", .ConstructMethodID = method.ConstructMethodID}
        F.Bll.ProgramStatus.Add(status)
        Assert.Equal(method.ConstructMethodID, F.Bll.ProgramStatus.GetAllProgramStatus().Single(Function(s) s.ProjectName = "J32 station").ConstructMethodID)
    End Sub

    ''' <summary>
    ''' Covers the program record and the create, update and delete cycle for its organisations.
    ''' </summary>
    <Fact>
    Public Sub J33_ProgramRecordAndItsOrganisations()
        Dim main As New ProgramInfoInfo With {.ProgramName = "J33 station", .TunnelLength = "1200"}
        F.Bll.ProgramInfo.Add(main)
        Assert.Equal("1200", F.Bll.ProgramInfo.GetProgramInfo(main.ProgramID).TunnelLength)
        ' GetProgram must agree with the first element of GetAllProgramInfo. That need not be main
        ' when other rows exist.
        Assert.Equal(F.Bll.ProgramInfo.GetAllProgramInfo()(0).ProgramID, F.Bll.ProgramInfo.GetProgram().ProgramID)
        Assert.Null(F.Bll.ProgramInfo.GetProgramInfo(Guid.NewGuid()))

        Dim builder As New ProgramOrgInfoInfo With {.CompName = "J33 builder", .CompType = "build"}
        Dim designer As New ProgramOrgInfoInfo With {.CompName = "J33 designer", .CompType = "design"}
        F.Bll.ProgramOrgInfo.Add(builder)
        F.Bll.ProgramOrgInfo.Add(designer)
        ' The change is made on the already-added object and saved with Update. The new CompTel
        ' must then come back on reload.
        designer.CompTel = "555"
        F.Bll.ProgramOrgInfo.Update(designer)
        Assert.Equal("555", F.Bll.ProgramOrgInfo.GetProgramOrgInfo(designer.ProgramOrgInfoID).CompTel)
        F.Bll.ProgramOrgInfo.Delete(builder)
        Assert.Null(F.Bll.ProgramOrgInfo.GetProgramOrgInfo(builder.ProgramOrgInfoID))
        Assert.Equal({"J33 designer"}, F.Bll.ProgramOrgInfo.GetAllProgramOrgInfo().Select(Function(o) o.CompName).Where(Function(n) n Like "J33*"))
    End Sub

    ''' <summary>
    ''' Covers task types, planned workloads and actual workloads recorded against a plan, including
    ''' completion ratios.
    ''' </summary>
    <Fact>
    Public Sub J34_TaskPlansAndProgressAgainstAPlan()
        Dim sort As New TaskSortInfo With {.TaskSortName = "J34 dig"}
        Dim other As New TaskSortInfo With {.TaskSortName = "J34 prop"}
        F.Bll.TaskSort.Add(sort)
        F.Bll.TaskSort.Add(other)
        Assert.Equal(sort.TaskSortID, F.Bll.TaskSort.GetProgressType("J34 dig").TaskSortID)
        Assert.Null(F.Bll.TaskSort.GetProgressType("J34 none"))

        ' Adds a plan and returns it so its generated TaskPlanID can be used when recording facts.
        Dim plan = Function(name As String, s As TaskSortInfo, load As Integer)
                       Dim p As New TaskPlanInfo With {.TaskPlanName = name, .TaskSortID = s.TaskSortID, .TaskPlanWorkload = load}
                       F.Bll.TaskPlan.Add(p)
                       Return p
                   End Function
        Dim north = plan("J34 north pit", sort, 100)
        Dim south = plan("J34 south pit", sort, 50)
        plan("J34 props", other, 10)
        Assert.Equal(100, F.Bll.TaskPlan.GetPlanProgress("J34 north pit").TaskPlanWorkload)
        ' Lookup is by type name. Each returned plan carries its TaskSort navigation, and the
        ' props plan of the other type is excluded.
        Dim byType = F.Bll.TaskPlan.GetPlanProgressesByType("J34 dig")
        Assert.Equal({"J34 north pit", "J34 south pit"}, byType.Select(Function(p) p.TaskPlanName).OrderBy(Function(n) n))
        Assert.All(byType, Sub(p) Assert.Equal("J34 dig", p.TaskSort.TaskSortName))
        ' A count of 2 limits the result to two plans. With 0 the test expects at least the three
        ' plans added here, not an empty list.
        Assert.Equal(2, F.Bll.TaskPlan.GetPlanProgressesByCount(2).Count)
        Assert.True(F.Bll.TaskPlan.GetPlanProgressesByCount(0).Count >= 3)

        Dim fact = Sub(p As TaskPlanInfo, day As Integer, load As Integer) F.Bll.TaskFact.Add(New TaskFactInfo With {.TaskPlanID = p.TaskPlanID, .TaskDate = New DateTime(2024, 8, day), .TaskFactWorkload = load})
        fact(north, 1, 30)
        fact(north, 2, 45)
        fact(south, 1, 50)
        ' Ratio is the summed actual workload over the plan workload: north (30 + 45) / 100 = 0.75
        ' and south 50 / 50 = 1.0. VB's / gives a Double even for integers.
        Dim done = F.Bll.TaskFact.GetCurrentProgressesByType(sort.TaskSortID).GroupBy(Function(f) f.TaskPlan.TaskPlanName).ToDictionary(Function(g) g.Key, Function(g) g.Sum(Function(f) f.TaskFactWorkload) / g.First().TaskPlan.TaskPlanWorkload)
        Assert.Equal(0.75, done("J34 north pit"))
        Assert.Equal(1.0, done("J34 south pit"))
        ' Only the two dig plans appear, because the props plan belongs to the other task type.
        Assert.Equal(2, done.Count)
        Assert.Equal(75, F.Bll.TaskFact.GetProgressByPlan(north.TaskPlanID).Sum(Function(f) f.TaskFactWorkload))
        ' The culture is fixed to en-GB for the date lookup and restored in Finally, so later
        ' tests keep their culture even if the assertion fails. 2 August reads differently in
        ' day-first and month-first formats.
        Dim culture = Globalization.CultureInfo.CurrentCulture
        Globalization.CultureInfo.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            Assert.Equal(45, F.Bll.TaskFact.GetProgressByDate(New DateTime(2024, 8, 2), north.TaskPlanID).TaskFactWorkload)
        Finally
            Globalization.CultureInfo.CurrentCulture = culture
        End Try
        ' South has a fact only on 1 August, so a lookup on 2 August returns Nothing.
        Assert.Null(F.Bll.TaskFact.GetProgressByDate(New DateTime(2024, 8, 2), south.TaskPlanID))
        ' GetCurrentProgress returns a fact for the plan with its TaskPlan navigation loaded.
        Assert.Equal("J34 south pit", F.Bll.TaskFact.GetCurrentProgress(south.TaskPlanID).TaskPlan.TaskPlanName)
    End Sub

End Class
