''' <summary>J13-J22, the monitoring core, through SharedBLL in local mode on the SQL Server stand-in.</summary>
<Collection("Station")>
Public Class MonitoringTests

    ''' <summary>
    ''' Fixture shared by the whole "Station" collection. Every test names its rows with its own
    ''' prefix (MT13, MT14, …) and filters on it, because other tests' rows sit in the same tables.
    ''' </summary>
    Private ReadOnly F As StationFixture

    Public Sub New(fixture As StationFixture)
        F = fixture
    End Sub

    ''' <summary>
    ''' Adds a site. Add fills SurveryLocateID on the object, and later calls use it as the link.
    ''' </summary>
    Private Function Locate(name As String) As SurveryLocateInfo
        Dim l As New SurveryLocateInfo With {.SurveryLocateName = name}
        F.Bll.SurveryLocate.Add(l)
        Return l
    End Function

    ''' <summary>
    ''' Adds an alert setting with only the lower and upper alert limits filled in. Its
    ''' AlertSettingID is then linked from items, groups and points.
    ''' </summary>
    Private Function Alert(name As String, low As Double, high As Double) As AlertSettingInfo
        Dim a As New AlertSettingInfo With {.AlertSettingName = name, .LowerLimitAlertValue = low, .UpperLimitAlertValue = high}
        F.Bll.AlertSetting.Add(a)
        Return a
    End Function

    Private Function Kind(name As String) As SurveyItemInfo
        Dim k As New SurveyItemInfo With {.SurveryItemName = name}
        F.Bll.SurveyItem.Add(k)
        Return k
    End Function

    ''' <summary>
    ''' Each optional link defaults to Nothing, which for a Guid is Guid.Empty. An item built
    ''' without a site, alert or kind therefore stores empty IDs.
    ''' </summary>
    Private Function Item(name As String, Optional locateID As Guid = Nothing, Optional alertID As Guid = Nothing, Optional kindID As Guid = Nothing) As LocateSurveryItemInfo
        Dim i As New LocateSurveryItemInfo With {.DetailledName = name, .SurveryLocateID = locateID, .AlertSettingID = alertID, .SurveryItemID = kindID}
        F.Bll.LocateSurveryItem.Add(i)
        Return i
    End Function

    ''' <summary>
    ''' Links the group to its item through the item's ID (owner.LocateSurveryItem), not through the
    ''' item object.
    ''' </summary>
    Private Function Group(owner As LocateSurveryItemInfo, name As String, Optional alertID As Guid = Nothing) As SurveryGroupInfo
        Dim g As New SurveryGroupInfo With {.SurveryGroupName = name, .LocateSurveryItem = owner.LocateSurveryItem, .AlertSettingID = alertID}
        F.Bll.SurveryGroup.Add(g)
        Return g
    End Function

    ''' <summary>
    ''' Links the point to its group through the group's ID (owner.SurveryGroup), not through the
    ''' group object.
    ''' </summary>
    Private Function Point(owner As SurveryGroupInfo, name As String, Optional alertID As Guid = Nothing) As SurveryPointInfo
        Dim p As New SurveryPointInfo With {.SurveryPointName = name, .SurveryGroup = owner.SurveryGroup, .AlertSettingID = alertID}
        F.Bll.SurveryPoint.Add(p)
        Return p
    End Function

    ''' <summary>
    ''' Adds a survey time. Readings, logs and statuses refer to it through its SurveryTimeID.
    ''' </summary>
    Private Function Time(at As DateTime) As SurveryTimeInfo
        Dim t As New SurveryTimeInfo With {.SurveryTime = at}
        F.Bll.SurveryTime.Add(t)
        Return t
    End Function

    ''' <summary>
    ''' Stores one reading for a point at a time, linked only through the two IDs.
    ''' </summary>
    Private Function Reading(p As SurveryPointInfo, t As SurveryTimeInfo, value As Double) As SurveryDataInfo
        Dim d As New SurveryDataInfo With {.SurveryPointID = p.SurveryPointID, .SurveryTimeID = t.SurveryTimeID, .SurveryPointDecimalValue = value}
        F.Bll.SurveryData.Add(d)
        Return d
    End Function

    ''' <summary>
    ''' Adds a log for a time, with an optional InspectSide. J17 filters log times by that side.
    ''' </summary>
    Private Function Log(t As SurveryTimeInfo, Optional side As String = Nothing) As SurveyLogInfo
        Dim l As New SurveyLogInfo With {.SurveryTimeID = t.SurveryTimeID, .InspectSide = side}
        F.Bll.SurveyLog.Add(l)
        Return l
    End Function

    ''' <summary>
    ''' Formats a time to the second. This is the text form the range and time-based lookups take.
    ''' </summary>
    Private Shared Function S(t As SurveryTimeInfo) As String
        Return t.SurveryTime.ToString("yyyy-MM-dd HH:mm:ss")
    End Function

    ''' <summary>
    ''' Reads one column of every row as text. A DBNull cell gives "", since DBNull.ToString returns
    ''' an empty string, and J18b depends on this.
    ''' </summary>
    Private Shared Function Column(table As DataTable, name As String) As String()
        Return table.Rows.Cast(Of DataRow)().Select(Function(r) r(name).ToString()).ToArray()
    End Function

    ''' <summary>
    ''' Runs raw SQL for columns the models do not set, such as FreshType, reportNum and
    ''' SlantStatus.Time, and asserts that the call reported success.
    ''' </summary>
    Private Sub Sql(text As String)
        Assert.True(SqlTool.ExecuteNoQuery(text, F.ConnectionString))
    End Sub

    <Fact>
    Public Sub J13_SitesSplitIntoTunnelAndNonTunnel()
        Dim tunnel = Locate("MT13 一号隧道")
        Dim pit = Locate("MT13 基坑")
        ' The site named 二号隧道 is added and deleted at once. The asserts below show it appears in
        ' none of the lists.
        F.Bll.SurveryLocate.Delete(Locate("MT13 二号隧道"))
        ' Keeps only this test's sites and sorts them, so rows from other tests and list order do
        ' not matter.
        Dim mine = Function(list As List(Of SurveryLocateInfo)) list.Select(Function(l) l.SurveryLocateName).Where(Function(n) n IsNot Nothing AndAlso n.StartsWith("MT13")).OrderBy(Function(n) n).ToArray()

        Assert.Equal({"MT13 一号隧道"}, mine(F.Bll.SurveryLocate.GetTunnelLocate()))
        Assert.Equal({"MT13 基坑"}, mine(F.Bll.SurveryLocate.GetNotTunnelLocate()))
        ' Both full lists hold the two live sites, the tunnel and the non-tunnel one.
        Assert.Equal(2, mine(F.Bll.SurveryLocate.GetAllSurveryLocate()).Length)
        Assert.Equal(2, mine(F.Bll.SurveryLocate.GetBasicAllSurveryLocate()).Length)
        Assert.Equal(tunnel.SurveryLocateID, F.Bll.SurveryLocate.GetLocateByName("MT13 一号隧道").Single().SurveryLocateID)
        Assert.Empty(F.Bll.SurveryLocate.GetLocateByName("MT13 无此位置"))
        Assert.Equal("MT13 基坑", F.Bll.SurveryLocate.GetSurveryLocate(pit.SurveryLocateID).SurveryLocateName)
        Assert.Null(F.Bll.SurveryLocate.GetSurveryLocate(Guid.NewGuid()))
    End Sub

    <Fact>
    Public Sub J14_ItemsWithRelatedDataIdMapAndSiteQueries()
        Dim site = Locate("MT14 site")
        Dim other = Locate("MT14 other")
        Dim limit = Alert("MT14 alert", -5, 5)
        Dim define As New SurveryItemNameDefineInfo With {.DefineGroupName = "MT14 组"}
        F.Bll.SurveryItemNameDefine.Add(define)
        ' Item a links to all four related rows. Item b links only to the site, and item c belongs
        ' to the other site.
        Dim a As New LocateSurveryItemInfo With {.DetailledName = "MT14 a", .SurveryLocateID = site.SurveryLocateID, .AlertSettingID = limit.AlertSettingID,
                                                 .SurveryItemID = Kind("MT14 kind").SurveryItemID, .SurveryItemNameDefine = define.SurveryItemNameDefine}
        F.Bll.LocateSurveryItem.Add(a)
        Dim b = Item("MT14 b", site.SurveryLocateID)
        Item("MT14 c", other.SurveryLocateID)
        Dim bll = F.Bll.LocateSurveryItem
        Dim siteID = site.SurveryLocateID.ToString()
        Dim names = Function(list As List(Of LocateSurveryItemInfo)) list.Select(Function(i) i.DetailledName).OrderBy(Function(n) n).ToArray()

        ' The lookup takes a string ID and fills the alert, site, kind and name-define entities
        ' from their linked IDs.
        Dim full = bll.GetLocateSurveryItem(a.LocateSurveryItem.ToString())
        Assert.Equal("MT14 alert", full.AlertSetting.AlertSettingName)
        Assert.Equal("MT14 site", full.SurveryLocate.SurveryLocateName)
        Assert.Equal("MT14 kind", full.SurveyItem.SurveryItemName)
        Assert.Equal("MT14 组", full.SurveryItemNameDefineEntity.DefineGroupName)
        ' Item b has no alert, so AlertSetting stays Nothing, but its site is still filled.
        Dim plain = bll.GetLocateSurveryItemByDetailledName("MT14 b")
        Assert.Equal("MT14 site", plain.SurveryLocate.SurveryLocateName)
        Assert.Null(plain.AlertSetting)

        ' Each site-based query returns a and b and leaves out c, which sits at the other site.
        Assert.Equal({"MT14 a", "MT14 b"}, names(bll.GetLocateSureryItemListByLocateID(siteID)))
        Assert.All(bll.GetLocateSureryItemListByLocateID_Expanded(siteID), Sub(i) Assert.Equal("MT14 site", i.SurveryLocate.SurveryLocateName))
        Assert.Equal({"MT14 a", "MT14 b"}, names(bll.GetLocateSureryItemByLocateID(siteID)))
        Assert.Equal({"MT14 a", "MT14 b"}, names(bll.GetBasicLocateSureryItemByLocateID(siteID)))
        Assert.Equal(b.LocateSurveryItem, bll.GetBasicLocateSureryItemByDetailledNameAndLocateID("MT14 b", siteID).LocateSurveryItem)
        ' The name exists, but at another site, so the name-and-site lookup returns Nothing.
        Assert.Null(bll.GetBasicLocateSureryItemByDetailledNameAndLocateID("MT14 c", siteID))
        Assert.Equal(limit.AlertSettingID, bll.GetLocateSureryItemByDetailledNameAndLocateID("MT14 a", siteID).AlertSettingID)
        Assert.Equal(a.LocateSurveryItem, bll.GetExistedLocateSureryItemByDetailledName("MT14 a").LocateSurveryItem)
        Assert.Null(bll.GetExistedLocateSureryItemByDetailledName("MT14 none"))
        ' Looking up by the item's own ID gives a list with exactly one entry.
        Assert.Equal(site.SurveryLocateID, bll.GetBasicLocateSureryItemByLocateSurveryItem(a.LocateSurveryItem.ToString()).Single().SurveryLocateID)
        Assert.Single(bll.GetBasicLocateSureryItemByDetailledName("MT14 c"))
        ' The map goes from an item ID, as a string, to its DetailledName.
        Assert.Equal("MT14 b", bll.GetAllLocateSurveyItemID()(b.LocateSurveryItem.ToString()))

        ' Per-station queries run locally on this station: every item, and the items of one site.
        Assert.Contains(bll.GetAllLocateSurveryItemByStation("station", "127.0.0.1", "wap"), Function(i) i.DetailledName = "MT14 c")
        ' Filtered by site, the station form returns the same a and b as the local site query
        ' above.
        Assert.Equal({"MT14 a", "MT14 b"}, names(bll.GetBasicLocateSureryItemByWSLocateID("station", "127.0.0.1", "wap", siteID)))
    End Sub

    <Fact>
    Public Sub J15_GroupsWithAndWithoutPlaceholderAndTheirAlert()
        Dim limit = Alert("MT15 alert", -3, 3)
        Dim owner = Item("MT15 item", alertID:=limit.AlertSettingID, kindID:=Kind("MT15 kind").SurveryItemID)
        Dim g1 = Group(owner, "MT15 g1", limit.AlertSettingID)
        Group(owner, "MT15 g2")
        ' A group named <无组> is added like any other group. The calls below show which lists keep
        ' it and which leave it out.
        Group(owner, "<无组>")
        Dim bll = F.Bll.SurveryGroup
        Dim id = owner.LocateSurveryItem
        Dim names = Function(list As List(Of SurveryGroupInfo)) list.Select(Function(g) g.SurveryGroupName).ToArray()

        ' Returned in name order; "<" sorts before "M", so the <无组> group comes first.
        Assert.Equal({"<无组>", "MT15 g1", "MT15 g2"}, names(bll.GetGroupsByProjectID(id)))
        ' These two queries return the reverse of that order.
        Assert.Equal({"MT15 g2", "MT15 g1", "<无组>"}, names(bll.GetBasicGroupsByProjectID(id)))
        Assert.Equal({"MT15 g2", "MT15 g1", "<无组>"}, names(bll.GetGroupListByLocateSurveyItemID(id)))
        Assert.All(bll.GetGroupListByLocateSurveyItemID_Expanded(id), Sub(g) Assert.Equal("MT15 item", g.LocateSurveryItemEntity.DetailledName))
        Assert.Equal({"<无组>", "MT15 g1", "MT15 g2"}, names(bll.GetGroupsByLocateSurveryItemID_String(id.ToString())))
        ' Looking up by item name counts all three groups, placeholder included.
        Assert.Equal(3, bll.GetGroupsByProjectName("MT15 item").Count)
        ' The NotNull form leaves out <无组>. Its order is not relied on, hence the sort.
        Assert.Equal({"MT15 g1", "MT15 g2"}, names(bll.GetNotNullGroupByProjectName("MT15 item")).OrderBy(Function(n) n))
        ' An unknown item name gives an empty list.
        Assert.Empty(bll.GetNotNullGroupByProjectName("MT15 none"))

        ' Looking up by group name and item ID fills the group's alert, whose upper limit is 3,
        ' and its item.
        Dim found = bll.GetGroup("MT15 g1", id.ToString())
        Assert.Equal(3.0, found.AlertSetting.UpperLimitAlertValue)
        Assert.Equal("MT15 item", found.LocateSurveryItemEntity.DetailledName)
        Assert.Equal(g1.SurveryGroup, bll.GetGroupByGroupName("MT15 item", "MT15 g1").SurveryGroup)
        Assert.Equal("MT15 alert", bll.GetGroupByGroupID(g1.SurveryGroup).AlertSetting.AlertSettingName)
        Assert.Null(bll.GetGroupByGroupID(Guid.NewGuid()))
        ' This lookup uses the group name alone, so it works here only because "MT15 g1" is unique
        ' in the database.
        Assert.Equal(g1.SurveryGroup, bll.GetGroupByName("MT15 g1").SurveryGroup)
        Assert.Equal(g1.SurveryGroup, bll.GetGroupByLocateSurveryItemAndGroupName(id, "MT15 g1").SurveryGroup)
        Assert.Null(bll.GetGroupByLocateSurveryItemAndGroupName(id, "MT15 none"))
        Assert.Equal("MT15 alert", bll.GetSurveryGroup(g1.SurveryGroup).AlertSetting.AlertSettingName)

        ' The DAL batch that adds a group together with a new alert setting of its own.
        Dim dal As New StationDAL.DAL.SurveryGroup(F.ConnectionString)
        ' Returns 2 for the two rows written: the group and its new alert setting. The calls below
        ' show where three of the arguments land: 1.5 in SurveryGroupInitialDepth, "MT15 g3 alert"
        ' as the setting's name, and -6 in LowerLimitPreAlertValue.
        Assert.Equal(2, dal.InsertGroupAndAlert("MT15 g3", id.ToString(), 1.5, 0.5, "MT15 g3 alert", 9, -9, 6, -6))
        Dim added = bll.GetGroup("MT15 g3", id.ToString())
        Assert.Equal(1.5, added.SurveryGroupInitialDepth)
        Assert.Equal("MT15 g3 alert", added.AlertSetting.AlertSettingName)
        Assert.Equal(-6.0, added.AlertSetting.LowerLimitPreAlertValue)
    End Sub

    <Fact>
    Public Sub J16_PointsListsCountsLookupsTopWallAndAlert()
        Dim limit = Alert("MT16 alert", -4, 4)
        Dim owner = Item("MT16 item")
        Dim g = Group(owner, "MT16 g", limit.AlertSettingID)
        Dim p1 = Point(g, "MT16 p1", limit.AlertSettingID)
        Point(g, "MT16 p2")
        Dim bll = F.Bll.SurveryPoint
        ' Given an existing alert ID, InsertPoint writes one row and returns 1.
        Assert.Equal(1, bll.InsertPoint("MT16 p3", g.SurveryGroup.ToString(), 1, 2, 3, 0, limit.AlertSettingID.ToString()))
        Assert.Equal(2, bll.InsertPoint("MT16 p4", g.SurveryGroup.ToString(), 1, 2, 3, 0, 20, -20, 15, -15))

        ' The list holds all four points of the group, p1 to p4.
        Assert.Equal({"MT16 p1", "MT16 p2", "MT16 p3", "MT16 p4"}, bll.GetPointsByGroupID(g.SurveryGroup).Select(Function(p) p.SurveryPointName))
        Assert.Equal(4, bll.GetPointsCountByGroupID(g.SurveryGroup))
        ' An unknown group counts 0 points rather than failing.
        Assert.Equal(0, bll.GetPointsCountByGroupID(Guid.NewGuid()))
        ' The string-ID overload returns a DataTable, and each row carries the group's name.
        Assert.Equal({"MT16 g", "MT16 g", "MT16 g", "MT16 g"}, Column(bll.GetPointsByGroupID(g.SurveryGroup.ToString()), "SurveryGroupName"))
        Dim byProject = bll.GetPointByProjectID(owner.LocateSurveryItem)
        Assert.Equal({"MT16 g", "MT16 g", "MT16 g", "MT16 g"}, byProject.Select(Function(p) p.SurveryGroupName))
        Assert.Equal("MT16 alert", byProject(0).AlertSetting.AlertSettingName)
        Assert.Equal("MT16 alert", byProject(0).SurveryGroupEntity.AlertSetting.AlertSettingName)
        ' The fast form does not fill SurveryGroupEntity.
        Assert.Null(bll.GetPointByProjectIDfast(owner.LocateSurveryItem)(0).SurveryGroupEntity)
        Assert.Equal(4, bll.GetPointByGroup(g.SurveryGroup).Count)
        Assert.Equal("MT16 p1", bll.GetPointById(p1.SurveryPointID).SurveryPointName)
        Assert.Null(bll.GetPointById(Guid.NewGuid()))
        ' Found by item name plus point name.
        Assert.Equal(p1.SurveryPointID, bll.GetPoint("MT16 item", "MT16 p1").SurveryPointID)
        ' The alert ID that was passed in as a string is stored on p3.
        Assert.Equal(limit.AlertSettingID, bll.GetPointsByGroupIDAndPointName(g.SurveryGroup, "MT16 p3").AlertSettingID)
        Assert.Null(bll.GetPointsByGroupIDAndPointName(g.SurveryGroup, "MT16 none"))
        ' Looks up the point by name within one item, given the item ID.
        Dim p4 = bll.GetPointsByPointName("MT16 p4", owner.LocateSurveryItem)
        Assert.Contains(bll.GetAllPoints(), Function(p) p.SurveryPointID = p4.SurveryPointID)
        Assert.Equal("MT16 p4", bll.GetSurveryPoint(p4.SurveryPointID).SurveryPointName)

        ' The point added with four limits gets an alert setting named after it.
        Dim withAlert = bll.GetPointsByPointID(p4.SurveryPointID.ToString()).Rows(0)
        Assert.Equal("MT16 p4", CStr(withAlert("AlertSettingName")))
        Assert.Equal(20.0, CDbl(withAlert("UpperLimitAlertValue")))
        Assert.Equal(-15.0, CDbl(withAlert("LowerLimitPreAlertValue")))

        ' A top-wall relation ties the group to p4, and GetTopWallPointByGroupID follows it to the
        ' point.
        F.Bll.RelationOfTopWallPoint.Add(New RelationOfTopWallPointInfo With {.groupId = g.SurveryGroup, .pointId = p4.SurveryPointID})
        Assert.Equal("MT16 p4", bll.GetTopWallPointByGroupID(g.SurveryGroup).SurveryPointName)
    End Sub

    <Fact>
    Public Sub J17_TimesRangesTimesWithDataLogTimesAndServerDate()
        Dim site = Locate("MT17 site")
        Dim owner = Item("MT17 item", site.SurveryLocateID)
        Dim g = Group(owner, "MT17 g")
        Dim p = Point(g, "MT17 p")
        ' Three times one day apart. Readings exist only at t1 and t2, while logs exist at all
        ' three.
        Dim t1 = Time(#3/1/2036 8:17:00 AM#), t2 = Time(#3/2/2036 8:17:00 AM#), t3 = Time(#3/3/2036 8:17:00 AM#)
        Reading(p, t1, 1)
        Reading(p, t2, 2)
        Log(t1, "MT17 site")
        Log(t2)
        Log(t3, "MT17 other")
        Dim bll = F.Bll.SurveryTime
        Dim all = {t3.SurveryTime, t2.SurveryTime, t1.SurveryTime}
        Dim withData = {t2.SurveryTime, t1.SurveryTime}
        ' Keeps only these three times from each result, since other tests add times as well. The
        ' order is left as returned.
        Dim mine = Function(list As List(Of SurveryTimeInfo)) list.Select(Function(t) t.SurveryTime).Where(Function(d) all.Contains(d)).ToArray()

        ' In the range 3/1-3/4, a limit of 2 returns t3 then t2, newest first.
        Assert.Equal({t3.SurveryTime, t2.SurveryTime}, mine(bll.GetTimeList(2, #3/1/2036#, #3/4/2036#)))
        ' Every time, newest first.
        Assert.Equal(all, mine(bll.GetAllSurveryTime()))
        ' Only times with readings (t2, t1) appear, whatever the scope: all data, group, item,
        ' site or point.
        Assert.Equal(withData, mine(bll.GetHasDataSurveryTimeList()))
        Assert.Equal(withData, mine(bll.GetSurveryTimeByData()))
        Assert.Equal(withData, mine(bll.GetGroupHasDataSurveryTimeList(g.SurveryGroup)))
        Assert.Equal(withData, mine(bll.GetHasDataSurveryTimeListByGroup(g.SurveryGroup)))
        Assert.Equal(withData, mine(bll.GetSurveryItemHasDataSurveryTimeList(owner.LocateSurveryItem)))
        ' The IDs are compared with no filter, because this item's readings are only those at t2
        ' and t1.
        Assert.Equal({t2.SurveryTimeID, t1.SurveryTimeID}, bll.GetHasDataSurveryTimeListBySurveryItem(owner.LocateSurveryItem).Select(Function(t) t.SurveryTimeID))
        Assert.Equal(withData, mine(bll.GetSurveryLocateHasDataSurveryTimeList(site.SurveryLocateID)))
        Assert.Equal(withData, mine(bll.GetHasDataSurveryTimeListBySurveryLocate(site.SurveryLocateID)))
        Assert.Equal(withData, mine(bll.GetPointHasDataSurveryTimeList(p.SurveryPointID)))
        Assert.Equal(withData, mine(bll.GetHasDataSurveryTimeListByPoint(p.SurveryPointID)))
        ' A group that does not exist gives an empty list.
        Assert.Empty(bll.GetGroupHasDataSurveryTimeList(Guid.NewGuid()))

        ' All three times have logs, so all three are log times.
        Assert.Equal(all, mine(bll.GetLogTimes()))
        ' Passing 1 returns a single time.
        Assert.Single(bll.GetLogTimes(1))
        ' With side "MT17 site", t1 (same side) and t2 (no side) come back. t3, logged with
        ' another side, does not.
        Assert.Equal(withData, mine(bll.GetBasicLogTimes("MT17 site")))
        ' An empty side filters nothing.
        Assert.Equal(all, mine(bll.GetBasicLogTimes("")))
        ' getNow is compared to DateTime.Today, so it carries no time-of-day part.
        Assert.Equal(DateTime.Today, bll.getNow())
    End Sub

    <Fact>
    Public Sub J18_ReadingLookupsAndTimesWithData()
        Dim site = Locate("MT18a site")
        Dim owner = Item("MT18a item", site.SurveryLocateID)
        Dim g = Group(owner, "MT18a g")
        Dim p1 = Point(g, "MT18a p1"), p2 = Point(g, "MT18a p2")
        ' Four times a day apart. The last one, named empty, gets no reading.
        Dim t0 = Time(#4/1/2036 9:07:00 AM#), t1 = Time(#4/2/2036 9:07:00 AM#), t2 = Time(#4/3/2036 9:07:00 AM#), empty = Time(#4/4/2036 9:07:00 AM#)
        ' Readings are added out of time order, so the order of the results comes from the
        ' queries.
        Reading(p1, t2, 3.5)
        Reading(p1, t0, 0.5)
        Dim r1 = Reading(p1, t1, 1.5)
        Reading(p2, t1, 2.5)
        Dim bll = F.Bll.SurveryData
        Dim values = Function(list As List(Of SurveryDataInfo)) list.Select(Function(d) d.SurveryPointDecimalValue).ToArray()

        ' Both points have a reading at t1. Their order is not relied on.
        Assert.Equal({1.5, 2.5}, values(bll.GetDataByTimeAndGroup(g.SurveryGroup, t1.SurveryTime)).OrderBy(Function(v) v))
        ' The result is keyed by the time's ToString text, then by point name.
        Dim byTimes = bll.GetDataByTimesAndGroup(g.SurveryGroup, {t1.SurveryTime, t2.SurveryTime})
        Assert.Equal(2.5, CDbl(byTimes(t1.SurveryTime.ToString())("MT18a p2")))
        Assert.Equal(3.5, CDbl(byTimes(t2.SurveryTime.ToString())("MT18a p1")))
        Assert.Equal(1.5, bll.GetDataByTimeAndPoint(p1.SurveryPointID, t1.SurveryTime).SurveryPointDecimalValue)
        ' p2 has no reading at t2, so the lookup gives Nothing.
        Assert.Null(bll.GetDataByTimeAndPoint(p2.SurveryPointID, t2.SurveryTime))
        ' Keyed by the time's ToString text, one value per time for the point.
        Assert.Equal(3.5, CDbl(bll.GetDataByTimesAndPoint(p1.SurveryPointID, {t1.SurveryTime, t2.SurveryTime})(t2.SurveryTime.ToString())))
        Assert.Equal(3.5, bll.GetData(p1.SurveryPointID, t2.SurveryTimeID).SurveryPointDecimalValue)
        Assert.Equal(r1.SurveryDataID, bll.IsPointDataExisted(p1.SurveryPointID, t1.SurveryTimeID).SurveryDataID)
        Assert.Null(bll.IsPointDataExisted(p2.SurveryPointID, t2.SurveryTimeID))
        ' The t1-t2 range returns 3.5 then 1.5: both ends are included, newest first, and t0 is
        ' left out.
        Assert.Equal({3.5, 1.5}, values(bll.GetDataByStartTimeAndEndTime(p1.SurveryPointID, S(t1), S(t2))))
        ' At t1 the item has two readings, 1.5 and 2.5.
        Assert.Equal(2, bll.GetDataByProjectAndTime(owner.LocateSurveryItem, S(t1)).Count)
        Assert.Equal(2, bll.GetALLDataByTime(t1.SurveryTimeID).Count)
        Assert.Equal(1.5, bll.GetSurveryData(r1.SurveryDataID).SurveryPointDecimalValue)
        ' The reading just before a time: joined to its time, latest first.
        Assert.Equal(1.5, bll.GetPreData(p1.SurveryPointID, S(t2)).SurveryPointDecimalValue)
        ' No reading comes before t0, so GetPreData returns Nothing.
        Assert.Null(bll.GetPreData(p1.SurveryPointID, S(t0)))

        ' Time strings newest first. The empty time has no reading, so it is not in the list.
        Dim times = {t2.SurveryTime.ToString(), t1.SurveryTime.ToString(), t0.SurveryTime.ToString()}
        ' Only times with readings, not every time in the range.
        Assert.Equal(times, bll.GetHasDataTimes(S(t0), S(empty), 10).ToArray())
        ' The group form with a limit of 2 keeps the newest two, t2 and t1.
        Assert.Equal(times.Take(2), bll.GetHasDataTimes(g.SurveryGroup, S(t0), S(empty), 2))
        Assert.Equal(times, bll.GetHasDataTimeByProjects(owner.LocateSurveryItem, S(t0), S(empty), 10).ToArray())
        Assert.Equal(times, bll.GetHasDataTimesByLocate(site.SurveryLocateID, S(t0), S(empty), 10).ToArray())
        ' p1 has readings at three times.
        Assert.Equal(3, bll.GetHasDataTimeByPoint(p1.SurveryPointID.ToString()).Rows.Count)
        ' An unknown group has no data times.
        Assert.Empty(bll.GetHasDataTimes(Guid.NewGuid(), S(t0), S(empty), 10))
    End Sub

    <Fact>
    Public Sub J18_MinMaxAndAlarmAggregates()
        ' Narrow allows -10 to 10 and wide allows -100 to 100. Readings: a 4 (inside), b 12
        ' (above), c -15 (below), d 50 (inside wide).
        Dim narrow = Alert("MT18b narrow", -10, 10)
        Dim wide = Alert("MT18b wide", -100, 100)
        Dim owner = Item("MT18b item")
        Dim g1 = Group(owner, "MT18b g1"), g2 = Group(owner, "MT18b g2")
        Group(owner, "MT18b g3")
        Dim t = Time(#4/10/2036 9:07:00 AM#)
        Reading(Point(g1, "MT18b a", narrow.AlertSettingID), t, 4)
        Reading(Point(g1, "MT18b b", narrow.AlertSettingID), t, 12)
        Reading(Point(g2, "MT18b c", narrow.AlertSettingID), t, -15)
        Reading(Point(g2, "MT18b d", wide.AlertSettingID), t, 50)
        Dim bll = F.Bll.SurveryData
        Dim id = owner.LocateSurveryItem
        Dim at = S(t)

        ' The item-wide pair comes back as min then max: -15, 50.
        Assert.Equal({-15.0, 50.0}, bll.GetItem_MaxAndMinValue(id, at))
        ' Only readings outside their own point's limits count: b 12 and c -15. They come back as
        ' -15, 12.
        Assert.Equal({-15.0, 12.0}, bll.GetItem_MaxAndMinAlarmValue(id, at).Select(Function(v) CDbl(v)))
        ' One row per point of the item that has a reading: a, b, c and d.
        Assert.Equal(4, bll.GetItem_AllPointValueWithAlarmSetting(id, at).Tables(0).Rows.Count)
        ' For g1 the pair is 12 then 4, the larger first here.
        Assert.Equal({12.0, 4.0}, bll.GetGroupMaxAndMinValue(g1.SurveryGroup, at))
        ' An unknown group gives Nothing.
        Assert.Null(bll.GetGroupMaxAndMinValue(Guid.NewGuid(), at))

        ' Every group of the item appears, the one without readings with no values.
        Dim groups = bll.GetGroupMaxAndMinValueByProject(id, at)
        ' Groups come back in name order.
        Assert.Equal({"MT18b g1", "MT18b g2", "MT18b g3"}, Column(groups, "SurveryGroupName"))
        ' Max per group: g1 12, g2 50, and g3 DBNull, which Column turns into "". The CDbl round
        ' trip turns the stored number text into plain text such as "12".
        Assert.Equal({"12", "50", ""}, Column(groups, "Max").Select(Function(v) If(v = "", "", CDbl(v).ToString())))
        Dim alarms = bll.GetGroupMaxAndMinAlarmValueByProject(id, at)
        ' Alarm Min per group: g1 has only b at 12, and g2 has only c at -15, since d's 50 is
        ' inside wide. g3 has nothing.
        Assert.Equal({"12", "-15", ""}, Column(alarms, "Min").Select(Function(v) If(v = "", "", CDbl(v).ToString())))

        ' g2's rows are c and d.
        Dim withLimits = bll.GetGroup_AllPointValueWithAlarmSettingByGroupID(g2.SurveryGroup, at)
        Assert.Equal({"MT18b c", "MT18b d"}, Column(withLimits, "SurveryPointName").OrderBy(Function(n) n))
        ' The later date is passed first. The result nests group ID, then the time's ToString
        ' text, then point name, then the values.
        Dim nested = bll.GetAllPointValueWithAlarmSettingByAllGroupIDAndTime(id, "2036-04-11", "2036-04-09")
        Dim b = nested(g1.SurveryGroup.ToString())(t.SurveryTime.ToString())("MT18b b")
        ' For b the first three values are the reading 12, then -10 and 10, the narrow lower and
        ' upper limits.
        Assert.Equal({12.0, -10.0, 10.0}, b.Take(3).Select(Function(v) CDbl(v)))
        ' Only g1 and g2 have readings, so only they appear as keys.
        Assert.Equal(2, nested.Count)
    End Sub

    <Fact>
    Public Sub J18_LatestValueAndAlarmViews()
        ' Limits 0 to 10. The lone point sits in the <无组> group, while a and b sit in the named
        ' group g.
        Dim limit = Alert("MT18c alert", 0, 10)
        Dim owner = Item("MT18c item")
        Dim none = Group(owner, "<无组>")
        Dim g = Group(owner, "MT18c g")
        Dim lone = Point(none, "MT18c lone", limit.AlertSettingID)
        Dim a = Point(g, "MT18c a", limit.AlertSettingID), b = Point(g, "MT18c b", limit.AlertSettingID)
        Dim t1 = Time(#4/20/2036 9:07:00 AM#), t2 = Time(#4/21/2036 9:07:00 AM#)
        Reading(lone, t1, 20)
        Reading(lone, t2, 5)
        Reading(a, t1, 3)
        Reading(a, t2, 12)
        Reading(b, t2, 7)
        Dim bll = F.Bll.SurveryData

        ' The lone point is keyed by its own name, with its latest value 5 rather than the earlier
        ' 20.
        Dim labels = bll.GetALLPointAndValueByNearly()
        Assert.Equal(5.0, CDbl(labels("MT18c lone").Trim()))
        ' Named group g is keyed by the group name with 12, a's latest reading; b's latest is 7.
        Assert.Equal(12.0, CDbl(labels("MT18c g").Trim()))
        ' Points in a named group get no key of their own.
        Assert.False(labels.ContainsKey("MT18c a"))
        Dim alarming = bll.GetAllAlarmPointAndValueByNearly()
        ' a's latest reading, 12, is above 10, and a maps to 2.
        Assert.Equal(2, alarming("MT18c a"))
        ' lone's latest reading, 5, is inside the limits, so its earlier 20 does not make it
        ' alarm.
        Assert.False(alarming.ContainsKey("MT18c lone"))
        ' The Time form gives a's latest value, 12.
        Assert.Equal(12.0, bll.GetAllAlarmPointAndValueByNearlyTime()("MT18c a"))

        ' At t2, group g has readings for a and b.
        Dim atT2 = bll.GetALLPointAndValueByTimeAndGroup(g.SurveryGroup, S(t2))
        Assert.Equal({"MT18c a", "MT18c b"}, atT2.Keys.OrderBy(Function(k) k))
        Assert.Equal(7.0, CDbl(atT2("MT18c b")))
        ' The time goes in by its id; each point read at that time gets its label.
        Dim atT1 = bll.GetALLPointAndValueByTime(t1)
        ' At t1 only lone and a have readings. b was first read at t2.
        Assert.Equal({"MT18c a", "MT18c lone"}, atT1.Keys.OrderBy(Function(k) k))
        ' Each label has two lines split by vbCr: the value, then the time in brackets.
        Dim label = atT1("MT18c a").Split(vbCr)
        Assert.Equal(3.0, CDbl(label(0)))
        Assert.Equal("量测时间：[" & t1.SurveryTime & "]", label(1))
        ' An unknown time ID gives an empty dictionary.
        Assert.Empty(bll.GetALLPointAndValueByTime(New SurveryTimeInfo With {.SurveryTimeID = Guid.NewGuid()}))
    End Sub

    <Fact>
    Public Sub J18_EntryAndDisplayGridsAndExport()
        Dim owner = Item("MT18d item", Locate("MT18d site").SurveryLocateID)
        Dim g = Group(owner, "MT18d g"), g2 = Group(owner, "MT18d g2")
        Dim a = Point(g, "MT18d a")
        Point(g, "MT18d b")
        Dim c = Point(g2, "MT18d c")
        ' A point under another item. Its FreshType is then set to 3 by raw SQL.
        Dim stray = Point(Group(Item("MT18d other"), "MT18d og"), "MT18d stray")
        Dim t = Time(#4/25/2036 9:07:00 AM#)
        Reading(a, t, 1)
        Reading(c, t, 3)
        Reading(stray, t, 9)
        Sql("UPDATE SurveryPoint SET FreshType = 3 WHERE SurveryPointID = '" & stray.SurveryPointID.ToString() & "'")
        Dim bll = F.Bll.SurveryData
        Dim ab = {"MT18d a", "MT18d b"}, abc = {"MT18d a", "MT18d b", "MT18d c"}

        ' The grid lists every point of the group, a and b, each with its reading or DBNull.
        Dim grid = bll.GetPointAndData(g.SurveryGroup, t.SurveryTimeID)
        Assert.Equal(ab, Column(grid, "SurveryPointName"))
        Assert.Equal(1.0, CDbl(grid.Rows(0)("SurveryPointDecimalValue")))
        ' b has no reading at t, so its value cell is DBNull.
        Assert.True(IsDBNull(grid.Rows(1)("SurveryPointDecimalValue")))
        Assert.Equal(ab, Column(bll.GetPointNameAndDataForDataInput(g.SurveryGroup, t.SurveryTimeID), "SurveryPointName"))
        Assert.Equal(ab, Column(bll.GetDataByGroupAndTime(g.SurveryGroup.ToString(), t.SurveryTimeID.ToString()), "SurveryPointName"))
        ' Only this item's points: a point of another item with FreshType 3 stays out.
        Assert.Equal(abc, Column(bll.GetProjectALLPointAndData(owner, t.SurveryTimeID), "SurveryPointName"))
        ' The item-wide grids take points from both groups, g (a, b) and g2 (c).
        Assert.Equal(abc, Column(bll.GetProjectALLPointAndDataForDataInput(owner, t.SurveryTimeID), "SurveryPointName"))
        Assert.Equal(abc, Column(bll.GetSurveryPointAndSurveryDataAndSurveryTime(owner, t.SurveryTimeID), "SurveryPointName"))

        ' A date range around t finds a's single reading.
        Assert.Single(bll.GetPointDataByTime(a.SurveryPointID, "2036-04-24", "2036-04-26").Rows)
        Assert.Single(bll.GetPointDataByTime(a.SurveryPointID, 5).Rows)
        ' The end bound is S(t), down to the second, and the reading at t is still included.
        Assert.Single(bll.GetDataByTime("2036-04-25", S(t), a.SurveryPointID.ToString()).Rows)
        ' The first column of each row is the point ID.
        Assert.Equal(a.SurveryPointID, bll.GetPointIdByPointName("MT18d a").Rows(0)(0))
        ' An unknown name gives an empty table, not Nothing.
        Assert.Empty(bll.GetPointIdByPointName("MT18d none").Rows)

        ' With 1 and a point ID, one row for that point.
        Assert.Single(bll.GetAllDataForExport(1, a.SurveryPointID, "2036-04-24", "2036-04-26").Rows)
        ' With 3 and an item ID, rows come only for points with readings, a and c. b has none at
        ' t.
        Assert.Equal({"MT18d a", "MT18d c"}, Column(bll.GetAllDataForExport(3, owner.LocateSurveryItem, "2036-04-24", "2036-04-26"), "测点"))
    End Sub

    <Fact>
    Public Sub J18_EditImportDeleteAndRawSql()
        Dim limit = Alert("MT18e alert", -1, 1)
        Dim owner = Item("MT18e item", alertID:=limit.AlertSettingID)
        Dim g = Group(owner, "MT18e g")
        Dim p = Point(g, "MT18e p")
        Dim t1 = Time(#5/1/2036 9:07:00 AM#), t2 = Time(#5/2/2036 9:07:00 AM#)
        Dim bll = F.Bll.SurveryData
        Dim pid = p.SurveryPointID

        ' No reading exists yet, so the first call writes one and returns 1. The second call
        ' returns 1 again and replaces the value.
        Assert.Equal(1, bll.UpdataData(pid.ToString(), t1.SurveryTimeID.ToString(), 1.25))
        Assert.Equal(1, bll.UpdataData(pid.ToString(), t1.SurveryTimeID.ToString(), 2.5))
        Assert.Equal(2.5, bll.GetData(pid, t1.SurveryTimeID).SurveryPointDecimalValue)
        ' Still one row at t1, so the second call did not add a duplicate.
        Assert.Single(bll.GetALLDataByTime(t1.SurveryTimeID))

        ' Import: the missing group and point are made with the item's alert setting, then the reading is upserted.
        Assert.True(bll.ExportExcel(t1.SurveryTimeID.ToString(), "MT18e new", "MT18e q", owner.LocateSurveryItem.ToString(), 7.25) > 0)
        ' A second import with the same names reuses the group and point made by the first and
        ' replaces 7.25 with 8.5.
        bll.ExportExcel(t1.SurveryTimeID.ToString(), "MT18e new", "MT18e q", owner.LocateSurveryItem.ToString(), 8.5)
        Dim q = F.Bll.SurveryPoint.GetPointsByPointName("MT18e q", owner.LocateSurveryItem)
        ' The new point and its group both take the item's alert setting.
        Assert.Equal(limit.AlertSettingID, q.AlertSettingID)
        Assert.Equal(limit.AlertSettingID, F.Bll.SurveryGroup.GetGroupByGroupID(q.SurveryGroup).AlertSettingID)
        ' The new group holds one point, so the second import made no second point.
        Assert.Equal(1, F.Bll.SurveryPoint.GetPointsCountByGroupID(q.SurveryGroup))
        Assert.Equal(8.5, bll.GetData(q.SurveryPointID, t1.SurveryTimeID).SurveryPointDecimalValue)

        ' Delete by time soft-deletes that time's readings only; DelectPointData those of one point name.
        Reading(p, t2, 4)
        ' The call reports success, and the readings of both p and q at t1 disappear.
        Assert.True(bll.DeleteDataByTime(t1.SurveryTime))
        Assert.Null(bll.GetData(pid, t1.SurveryTimeID))
        Assert.Null(bll.GetData(q.SurveryPointID, t1.SurveryTimeID))
        ' No point has this name, so nothing is removed and 4.0 remains.
        bll.DelectPointData("MT18e none", t2.SurveryTimeID)
        Assert.Equal(4.0, bll.GetData(pid, t2.SurveryTimeID).SurveryPointDecimalValue)
        bll.DelectPointData("MT18e p", t2.SurveryTimeID)
        Assert.Null(bll.GetData(pid, t2.SurveryTimeID))

        ' Raw SQL: type 0 is text.
        Dim raw = bll.ExecuteDataTable("SELECT SurveryPointName FROM SurveryPoint WHERE SurveryGroup = @g", {New SqlParameter("@g", g.SurveryGroup)}, 0, 30)
        ' The parameterised query finds the one point of the group.
        Assert.Equal({"MT18e p"}, Column(raw, "SurveryPointName"))
        ' The loop runs the same query twice on the fixture's PoolOfOne connection string, and the
        ' second run must succeed too.
        Dim onePool As New SurveryData(F.PoolOfOne)
        For i = 1 To 2
            Assert.Equal(1, onePool.ExecuteDataTable("SELECT 1", {}, 0, 30).Rows.Count)
        Next
    End Sub

    <Fact>
    Public Sub J17_HasDataTimesByGroupLeaveOutDeletedReadings()
        ' Readings and logs exist at both times. Once t1's readings are deleted, t1 must drop out
        ' of the group's list while t2 remains.
        Dim g = Group(Item("MT17b item"), "MT17b g")
        Dim p = Point(g, "MT17b p")
        Dim t1 = Time(#3/10/2036 8:17:00 AM#), t2 = Time(#3/11/2036 8:17:00 AM#)
        Reading(p, t1, 1)
        Reading(p, t2, 2)
        Log(t1)
        Log(t2)
        F.Bll.SurveryData.DeleteDataByTime(t1.SurveryTime)
        ' Only t2 remains, although t1 still has a log.
        Assert.Equal({t2.SurveryTime}, F.Bll.SurveryTime.GetHasDataSurveryTimeListByGroup(g.SurveryGroup).Select(Function(t) t.SurveryTime))
    End Sub

    <Fact>
    Public Sub J19_AlertSettingsAndInUseCheck()
        ' used is linked from an item, byGroup from a group, and spare from nothing.
        Dim used = Alert("MT19 used", -1, 1), byGroup = Alert("MT19 group", -2, 2), spare = Alert("MT19 spare", -3, 3)
        Group(Item("MT19 item", alertID:=used.AlertSettingID), "MT19 g", byGroup.AlertSettingID)
        Dim bll = F.Bll.AlertSetting

        Assert.True(bll.getcountbyAlertId(used.AlertSettingID))
        Assert.True(bll.getcountbyAlertId(byGroup.AlertSettingID))
        ' A setting that no item or group links to is not in use.
        Assert.False(bll.getcountbyAlertId(spare.AlertSettingID))
        ' A group's setting is in use on a station that has no item yet.
        F.WithNewDatabase(
        Sub(cs)
            ' A fresh database with no items, where only a group refers to the setting.
            Dim first As New AlertSettingInfo With {.AlertSettingName = "MT19 first"}
            Dim alerts As New AlertSetting(cs)
            alerts.Add(first)
            Call New SurveryGroup(cs).Add(New SurveryGroupInfo With {.SurveryGroupName = "MT19 g", .AlertSettingID = first.AlertSettingID})
            Assert.True(alerts.getcountbyAlertId(first.AlertSettingID))
        End Sub)
        Assert.Equal(-3.0, bll.GetAlertSetting(spare.AlertSettingID.ToString()).LowerLimitAlertValue)
        Assert.Null(bll.GetAlertSetting(Guid.NewGuid()))
        ' A Nothing name counts as "" for the prefix check.
        Assert.Equal(3, bll.GetAllAlertSetting().Where(Function(a) If(a.AlertSettingName, "").StartsWith("MT19")).Count())

        ' The cache is cleared by the owner's own writes.
        Assert.Equal("MT19 spare", bll.Cache(spare.AlertSettingID).AlertSettingName)
        spare.AlertSettingName = "MT19 renamed"
        bll.Update(spare)
        ' After Update, Cache already returns the new name.
        Assert.Equal("MT19 renamed", bll.Cache(spare.AlertSettingID).AlertSettingName)
    End Sub

    <Fact>
    Public Sub J19_ItemTypeNamesSurveyItemsWithColourAndColours()
        Dim red As New CurveColorInfo With {.CurveColorName = "MT19 red", .CurveColorValue = "FF0000"}
        F.Bll.CurveColor.Add(red)
        F.Bll.CurveColor.Add(New CurveColorInfo With {.CurveColorName = "MT19 blue", .CurveColorValue = "0000FF"})
        Dim coloured As New SurveyItemInfo With {.SurveryItemName = "MT19 沉降", .CurveColorID = red.CurveColorID}
        F.Bll.SurveyItem.Add(coloured)
        Kind("MT19 收敛")
        Dim define As New SurveryItemNameDefineInfo With {.DefinePointName = "MT19 点", .DefineGroupName = "MT19 组"}
        F.Bll.SurveryItemNameDefine.Add(define)

        ' A kind linked to a colour comes back with that colour filled in.
        Assert.Equal("FF0000", F.Bll.SurveyItem.GetProjectByName("MT19 沉降").CurveColor.CurveColorValue)
        ' A kind with no colour link has CurveColor Nothing.
        Assert.Null(F.Bll.SurveyItem.GetProjectByName("MT19 收敛").CurveColor)
        Assert.Null(F.Bll.SurveyItem.GetProjectByName("MT19 none"))
        ' The DAL object, built directly on the connection string, also returns Nothing for an
        ' unknown name.
        Assert.Null(New StationDAL.DAL.SurveyItem(F.ConnectionString).GetProjectByName("MT19 none"))
        Assert.Equal(coloured.SurveryItemID, F.Bll.SurveyItem.GetProject("MT19 沉降").SurveryItemID)
        Assert.Equal("MT19 red", F.Bll.SurveyItem.GetSurveyItem(coloured.SurveryItemID).CurveColor.CurveColorName)
        ' Two MT19 kinds exist, the coloured one and the plain one.
        Assert.Equal(2, F.Bll.SurveyItem.GetAllSurveyItem().Where(Function(i) If(i.SurveryItemName, "").StartsWith("MT19")).Count())

        Assert.Equal("0000FF", F.Bll.CurveColor.GetCurveColorByName("MT19 blue").CurveColorValue)
        Assert.Null(F.Bll.CurveColor.GetCurveColorByName("MT19 none"))
        ' The colour lookup takes a string ID.
        Assert.Equal("MT19 red", F.Bll.CurveColor.GetCurveColor(red.CurveColorID.ToString()).CurveColorName)
        Assert.Contains(F.Bll.CurveColor.GetAllCurveColor(), Function(c) c.CurveColorName = "MT19 blue")

        Assert.Equal("MT19 点", F.Bll.SurveryItemNameDefine.GetSurveryItemNameDefine(define.SurveryItemNameDefine).DefinePointName)
        Assert.Contains(F.Bll.SurveryItemNameDefine.GetAllSurveryItemNameDefine(), Function(d) d.DefineGroupName = "MT19 组")
    End Sub

    <Fact>
    Public Sub J20_GroupToTopWallPointRelations()
        Dim owner = Item("MT20 item")
        Dim g1 = Group(owner, "MT20 g1"), g2 = Group(owner, "MT20 g2")
        Dim r1 As New RelationOfTopWallPointInfo With {.groupId = g1.SurveryGroup, .pointId = Point(g1, "MT20 p1").SurveryPointID}
        Dim r2 As New RelationOfTopWallPointInfo With {.groupId = g2.SurveryGroup, .pointId = Point(g2, "MT20 p2").SurveryPointID}
        Dim bll = F.Bll.RelationOfTopWallPoint
        bll.Add(r1)
        bll.Add(r2)

        Assert.Equal(r1.pointId, bll.GetRelationOfTopWallPoint(r1.relationId).pointId)
        Assert.Equal(g2.SurveryGroup, bll.GetRelationOfTopWallPoint(r2.relationId.ToString()).groupId)
        Assert.Null(bll.GetRelationOfTopWallPoint(Guid.NewGuid()))
        Assert.Equal(2, bll.GetAllRelationOfTopWallPoint().Where(Function(r) r.groupId = g1.SurveryGroup OrElse r.groupId = g2.SurveryGroup).Count())
        ' Through r2, group g2 leads to point p2.
        Assert.Equal("MT20 p2", F.Bll.SurveryPoint.GetTopWallPointByGroupID(g2.SurveryGroup).SurveryPointName)
        ' Deleting r1 leaves only r2 among these two groups.
        bll.Delete(r1)
        Assert.Single(bll.GetAllRelationOfTopWallPoint().Where(Function(r) r.groupId = g1.SurveryGroup OrElse r.groupId = g2.SurveryGroup))
    End Sub

    <Fact>
    Public Sub J21_InclinometerStatusPerGroupAndTime()
        Dim owner = Item("MT21 item")
        Dim g1 = Group(owner, "MT21 g1"), g2 = Group(owner, "MT21 g2")
        Dim t1 = Time(#6/1/2036 9:07:00 AM#), t2 = Time(#6/2/2036 9:07:00 AM#)
        ' Adds a status for one group and time, always with depth 30.
        Dim status = Function(g As SurveryGroupInfo, t As SurveryTimeInfo, text As String)
                         Dim s As New SlantStatusInfo With {.SurveryGroup = g.SurveryGroup, .SurveryTimeID = t.SurveryTimeID, .SlantStatus = text, .SlantDepth = 30}
                         F.Bll.SlantStatus.Add(s)
                         Return s
                     End Function
        Dim s11 = status(g1, t1, "MT21 s11")
        status(g1, t2, "MT21 s12")
        status(g2, t1, "MT21 s21")
        ' Sets the Time column of t1's statuses directly. GetInclinedByTime matches on that text.
        Sql("UPDATE SlantStatus SET Time = '2036-06-01 09:07:00' WHERE SurveryTimeID = '" & t1.SurveryTimeID.ToString() & "'")
        Dim bll = F.Bll.SlantStatus

        Assert.Equal("MT21 s12", bll.GetInclined(g1.SurveryGroup, t2.SurveryTimeID).SlantStatus)
        ' g2 has no status at t2, so the lookup gives Nothing.
        Assert.Null(bll.GetInclined(g2.SurveryGroup, t2.SurveryTimeID))
        ' Both statuses at t1, from g1 and g2, match; their order is not relied on.
        Assert.Equal({"MT21 s11", "MT21 s21"}, bll.GetInclinedByTime("2036-06-01 09:07:00").Select(Function(s) s.SlantStatus).OrderBy(Function(n) n))
        ' The full lookup fills the group entity, the time entity and SlantDepth.
        Dim full = bll.GetSlantStatus(s11.SlantStatusID)
        Assert.Equal("MT21 g1", full.SurveryGroupEntity.SurveryGroupName)
        Assert.Equal(t1.SurveryTime, full.SurveryTime.SurveryTime)
        Assert.Equal(30, full.SlantDepth)
    End Sub

    <Fact>
    Public Sub J22_SurveyLogsByNumberTimeAndWriter()
        Dim t1 = Time(#7/1/2036 9:07:00 AM#), t2 = Time(#7/2/2036 9:07:00 AM#)
        Dim l1 As New SurveyLogInfo With {.SurveryTimeID = t1.SurveryTimeID, .SurveyDept = "MT22 A", .SurveyLogWriter = "MT22w", .SurveyDeptPrincipal = "MT22 李"}
        Dim l2 As New SurveyLogInfo With {.SurveryTimeID = t2.SurveryTimeID, .SurveyDept = "MT22 B", .SurveyLogWriter = "MT22w", .SurveyDeptPrincipal = "MT22 李"}
        Dim bll = F.Bll.SurveyLog
        bll.Add(l1)
        bll.Add(l2)
        ' reportNum is set by raw SQL, and GetInspectLogInfo looks logs up by it.
        Sql("UPDATE SurveyLog SET reportNum = 'MT22-001' WHERE SurveyLogID = '" & l1.SurveyLogID.ToString() & "'")

        Assert.Equal(l1.SurveyLogID, bll.GetInspectLogInfo("MT22-001").SurveyLogID)
        Assert.Null(bll.GetInspectLogInfo("MT22-none"))
        ' Looked up by time text, the log comes back with its SurveryTime entity filled.
        Assert.Equal("MT22 B", bll.GetInspectLogInfoByTime(S(t2)).SurveyDept)
        Assert.Equal(t2.SurveryTime, bll.GetInspectLogInfoByTime(S(t2)).SurveryTime.SurveryTime)
        Dim mine = bll.GetALLInspectLogOrderByTime().Where(Function(l) l.SurveyLogWriter = "MT22w").ToList()
        ' Logs come back newest first: B (t2) then A (t1).
        Assert.Equal({"MT22 B", "MT22 A"}, mine.Select(Function(l) l.SurveyDept))
        Assert.Equal(t1.SurveryTime, mine(1).SurveryTime.SurveryTime)
        Assert.Equal({"MT22 A", "MT22 B"}, bll.GetInspectCompanyByWriterName("MT22w").Select(Function(l) l.SurveyDept).OrderBy(Function(n) n))
        ' Both logs share one principal, and the list holds it once.
        Assert.Equal({"MT22 李"}, bll.GetInspectLeaderByWriterName("MT22w").Select(Function(l) l.SurveyDeptPrincipal))
        Assert.Equal("MT22 A", bll.GetSurveyLog(l1.SurveyLogID).SurveyDept)
        Assert.Equal(2, bll.GetAllSurveyLog().Where(Function(l) l.SurveyLogWriter = "MT22w").Count())
    End Sub

    <Fact>
    Public Sub J22_SzLogsAndWorkLogs()
        Dim t1 = Time(#7/10/2036 9:07:00 AM#), t2 = Time(#7/11/2036 9:07:00 AM#)
        For Each t In {t1, t2}
            ' SurveyDept ends in the day number, 10 or 11, so each log can be told apart below.
            F.Bll.SurveyLogForSZ.Add(New SurveyLogForSZInfo With {.SurveryTimeID = t.SurveryTimeID, .SurveyDept = "MT22sz " & t.SurveryTime.Day, .SurveyLogWriter = "MT22sz", .SurveyDeptPrincipal = "MT22 王"})
            F.Bll.SurveyWorkLog.Add(New SurveyWorkLogInfo With {.SurveryTimeID = t.SurveryTimeID, .SurveyDept = "MT22wl " & t.SurveryTime.Day, .SurveyLogWriter = "MT22wl", .SurveyDeptPrincipal = "MT22 赵"})
        Next
        Dim sz = F.Bll.SurveyLogForSZ
        Dim work = F.Bll.SurveyWorkLog
        ' The work log is found by time first; its ID is then used to set reportNum.
        Dim worked = work.GetInspectLogInfoByTime(S(t1))
        Sql("UPDATE SurveyWorkLog SET reportNum = 'MT22-W1' WHERE SurveyLogID = '" & worked.SurveyLogID.ToString() & "'")

        Assert.Equal("MT22sz 11", sz.GetInspectLogInfoByTime(S(t2)).SurveyDept)
        Assert.Equal(t2.SurveryTime, sz.GetInspectLogInfoByTime(S(t2)).SurveryTime.SurveryTime)
        ' No SZ log exists at that date, so the lookup gives Nothing.
        Assert.Null(sz.GetInspectLogInfoByTime("2036-07-12"))
        ' Newest first: day 11, then day 10.
        Assert.Equal({"MT22sz 11", "MT22sz 10"}, sz.GetALLInspectLogOrderByTime().Where(Function(l) l.SurveyLogWriter = "MT22sz").Select(Function(l) l.SurveyDept))
        Assert.Equal(2, sz.GetInspectCompanyByWriterName("MT22sz").Count)
        ' Both SZ logs share one principal, and it is listed once.
        Assert.Equal({"MT22 王"}, sz.GetInspectLeaderByWriterName("MT22sz").Select(Function(l) l.SurveyDeptPrincipal))
        Assert.Equal(2, sz.GetAllSurveyLogForSZ().Where(Function(l) l.SurveyLogWriter = "MT22sz").Count())

        Assert.Equal("MT22wl 10", worked.SurveyDept)
        Assert.Equal(t1.SurveryTime, worked.SurveryTime.SurveryTime)
        Assert.Equal(worked.SurveyLogID, work.GetInspectLogInfo("MT22-W1").SurveyLogID)
        Assert.Null(work.GetInspectLogInfo("MT22-none"))
        Dim workLogs = work.GetALLInspectLogOrderByTime().Where(Function(l) l.SurveyLogWriter = "MT22wl").ToList()
        ' Work logs also come back newest first.
        Assert.Equal({"MT22wl 11", "MT22wl 10"}, workLogs.Select(Function(l) l.SurveyDept))
        Assert.Equal(t1.SurveryTime, workLogs(1).SurveryTime.SurveryTime)
        Assert.Equal(2, work.GetInspectCompanyByWriterName("MT22wl").Count)
        Assert.Equal({"MT22 赵"}, work.GetInspectLeaderByWriterName("MT22wl").Select(Function(l) l.SurveyDeptPrincipal))
        Assert.Equal("MT22wl 10", work.GetSurveyLog(worked.SurveyLogID).SurveyDept)
    End Sub

End Class
