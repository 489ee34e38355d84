''' <summary>J4-J6, J8-J12, J29 (NewDiggingStatus) and J35-J40, through SharedBLL on the SQL Server stand-in.</summary>
<Collection("Station")>
Public Class SyncAndRecordsTests

    ''' <summary>
    ''' Shared fixture of the "Station" collection; every helper and test here reads and writes its
    ''' one database.
    ''' </summary>
    Private ReadOnly F As StationFixture

    Public Sub New(fixture As StationFixture)
        F = fixture
    End Sub

    ''' <summary>
    ''' Reads the first row of a query straight from the fixture's database, bypassing SharedBLL, to
    ''' check stamps and columns the BLL does not expose.
    ''' </summary>
    Private Function Row(sql As String) As DataRow
        Return SqlTool.GetFirstRow(sql, F.ConnectionString)
    End Function

    ''' <summary>
    ''' Runs SQL directly against the database. No BLL write happens, which is why J6 and J37 use it
    ''' to change rows behind SharedBLL's back.
    ''' </summary>
    Private Sub Exec(sql As String)
        SqlTool.ExecuteNoQuery(sql, F.ConnectionString)
    End Sub

    ''' <summary>
    ''' Add fills in ParamID on the passed object, and callers use that ID afterwards.
    ''' </summary>
    Private Function NewSetting(name As String, Optional value As String = "v") As SystemSettingsInfo
        Dim s As New SystemSettingsInfo With {.ParamName = name, .ParamValue = value}
        F.Bll.SystemSettings.Add(s)
        Return s
    End Function

    ''' <summary>A monitoring item of its own kind, with its alert setting.</summary>
    Private Function NewItem(tag As String) As LocateSurveryItemInfo
        ' Limits of 9 and -9; J39 reads the 9 back through GetALLSettingItemByStation.
        Dim alert As New AlertSettingInfo With {.AlertSettingName = tag, .UpperLimitAlertValue = 9, .LowerLimitAlertValue = -9}
        F.Bll.AlertSetting.Add(alert)
        Dim kind As New SurveyItemInfo With {.SurveryItemName = tag}
        F.Bll.SurveyItem.Add(kind)
        ' Links the item to the kind and the alert setting through the IDs that their Add calls
        ' filled in.
        Dim item As New LocateSurveryItemInfo With {.DetailledName = tag, .SurveryItemID = kind.SurveryItemID, .AlertSettingID = alert.AlertSettingID}
        F.Bll.LocateSurveryItem.Add(item)
        Return item
    End Function

    ''' <summary>A point in a group of a new item.</summary>
    Private Function NewPoint(tag As String) As SurveryPointInfo
        ' Builds item, group and point in that order, because each record refers to the ID that
        ' the previous Add filled in. The tag names all three, so J8 can filter by it as the point
        ' name.
        Dim item = NewItem(tag)
        Dim group As New SurveryGroupInfo With {.SurveryGroupName = tag, .LocateSurveryItem = item.LocateSurveryItem}
        F.Bll.SurveryGroup.Add(group)
        Dim point As New SurveryPointInfo With {.SurveryPointName = tag, .SurveryGroup = group.SurveryGroup}
        F.Bll.SurveryPoint.Add(point)
        Return point
    End Function

    <Fact>
    Public Sub J4_Savebatch_MergesAddedUpdatedAndDeletedRowsKeepingTheSourceStamp()
        ' Three live settings: kept will be updated, gone deleted, and buried deleted beforehand
        ' so that it exists only as a deleted row.
        Dim kept = NewSetting("J4 kept", "old")
        Dim gone = NewSetting("J4 gone")
        Dim buried = NewSetting("J4 buried")
        F.Bll.SystemSettings.Delete(buried)
        Dim newId = Guid.NewGuid()
        Dim dt As New DataTable("SystemSettings")
        dt.Columns.Add("ParamID", GetType(Guid))
        dt.Columns.Add("ParamName", GetType(String))
        dt.Columns.Add("ParamValue", GetType(String))
        dt.Columns.Add("FreshTime", GetType(Long))
        dt.Columns.Add("FreshType", GetType(Integer))
        ' FreshType 1, 2 and 0 mark an update, a delete and an add. Each row has its own
        ' FreshTime, checked below to be stored unchanged.
        dt.Rows.Add(kept.ParamID, "J4 kept", "new", 240101000000001L, 1)
        dt.Rows.Add(gone.ParamID, "J4 gone", "v", 240101000000002L, 2)
        dt.Rows.Add(newId, "J4 added", "a", 240101000000003L, 0)
        ' Not found among the live rows, so added again: the duplicate key is skipped and not counted.
        dt.Rows.Add(buried.ParamID, "J4 buried", "b", 240101000000004L, 1)
        Dim ds As New DataSet()
        ds.Tables.Add(dt)
        ' The table's sync stamp is captured to show below that Savebatch leaves Syn_table
        ' untouched.
        Dim synBefore = Row("SELECT LocalTime FROM Syn_table WHERE TableName='SystemSettings'")("LocalTime")

        ' The call mode is switched only around Savebatch and put back in Finally, so a failing
        ' assertion does not leave the shared SystemSettings BLL in mode 1 for other tests.
        F.Bll.SystemSettings.set_callmode(1)
        Try
            ' 3 counts kept's update, gone's delete and the added row; buried's re-add hits a
            ' duplicate key and is neither written nor counted.
            Assert.Equal(3, F.Bll.SystemSettings.Savebatch(ds))
        Finally
            F.Bll.SystemSettings.set_callmode(0)
        End Try

        Assert.Equal("new", F.Bll.SystemSettings.GetSystemSettings(kept.ParamID).ParamValue)
        ' Both the deleted row and buried, whose re-add was skipped, stay out of the lookups.
        Assert.Null(F.Bll.SystemSettings.GetSystemSettings(gone.ParamID))
        Assert.Equal("J4 added", F.Bll.SystemSettings.GetSystemSettings(newId).ParamName)
        Assert.Null(F.Bll.SystemSettings.GetSystemSettings(buried.ParamID))
        Dim stamp = Function(id As Guid)
                        Dim r = Row("SELECT FreshTime, FreshType FROM SystemSettings WHERE ParamID='" & id.ToString() & "'")
                        Return r("FreshTime").ToString() & "/" & r("FreshType").ToString()
                    End Function
        ' Each row carries the FreshTime/FreshType it had in the batch, not a stamp made at save
        ' time.
        Assert.Equal("240101000000001/1", stamp(kept.ParamID))
        Assert.Equal("240101000000002/2", stamp(gone.ParamID))
        Assert.Equal("240101000000003/0", stamp(newId))
        Assert.Equal(synBefore, Row("SELECT LocalTime FROM Syn_table WHERE TableName='SystemSettings'")("LocalTime"))
        ' A Nothing dataset is accepted and gives 0.
        Assert.Equal(0, F.Bll.SystemSettings.Savebatch(Nothing))
    End Sub

    <Fact>
    Public Sub J5_ServesByteParameterAndPagedQueriesWithTheConditionsTotal()
        ' "J5-other" has a hyphen, not a space, so it does not match "J5 %", and each query below
        ' sees three rows.
        For Each n In {"J5 c", "J5 a", "J5 b", "J5-other"}
            NewSetting(n)
        Next
        Dim cond = "ParamName LIKE @p"
        Dim ps = Function(p As String) New SqlParameter() {New SqlParameter("@p", p)}
        ' Serializes the parameters as key/value pairs into bytes, the form taken by the byte
        ' overloads, so the same condition can be sent both ways.
        Dim bytes = Function(p As String) Utility.WsHelper.SerializeObjectToBytes(Utility.WsHelper.ConvertSqlParameterToWsKeyValue(ps(p)))
        Dim names = Function(list As List(Of SystemSettingsInfo)) list.Select(Function(s) s.ParamName).ToArray()
        ' A WS result carries the condition's total in key(0) and the page, as a list, in the
        ' first element of value.
        Dim page = Function(kv As Utility.WSKeyValue) DirectCast(DirectCast(kv.value, Object())(0), List(Of SystemSettingsInfo))
        Dim bll = F.Bll.SystemSettings

        Assert.Equal(3, bll.GetObjectByCondition(cond, bytes("J5 %")).Count)
        Assert.Equal({"J5 c", "J5 b", "J5 a"}, names(bll.GetObjectByCondition(cond, bytes("J5 %"), "ParamName DESC")))
        ' The last two arguments are a zero-based row offset and a row count. Sorted a, b, c,
        ' offset 1 and count 1 gives only "J5 b".
        Assert.Single(bll.GetObjectByCondition(cond, bytes("J5 %"), 1, 1))
        Assert.Equal({"J5 b"}, names(bll.GetObjectByCondition(cond, bytes("J5 %"), "ParamName", 1, 1)))
        Assert.Equal(3, bll.SelectCount(cond, bytes("J5 %")))
        ' The extra ordering argument does not change the count.
        Assert.Equal(3, bll.SelectCount(cond, bytes("J5 %"), "ParamName"))
        Assert.Equal(0, bll.SelectCount(cond, bytes("J5 none%")))
        Assert.Equal(3, bll.SelectCount(cond, ps("J5 %"), "ParamName"))

        ' Sorted a, b, c, offset 2 and count 2 leaves only "J5 c", while key(0) still reports the
        ' full total of 3.
        Dim ws = bll.GetObjectByConditionWS(cond, bytes("J5 %"), "ParamName", 2, 2)
        Assert.Equal("3", ws.key(0))
        Assert.Equal({"J5 c"}, names(page(ws)))
        ' Without an ordering the total is the same, whether the parameters are sent as bytes or
        ' as SqlParameters.
        Assert.Equal("3", bll.GetObjectByConditionWS(cond, bytes("J5 %"), 0, 2).key(0))
        Assert.Equal("3", bll.GetObjectByConditionWS(cond, ps("J5 %"), 0, 2).key(0))
        Dim simple = bll.GetSimpleObjectByConditionWS(cond, ps("J5 %"), "ParamName", 0, 2)
        Assert.Equal("3", simple.key(0))
        Assert.Equal({"J5 a", "J5 b"}, names(page(simple)))
        ' Without a condition, key(0) is the table's full count, the same as SelectCount(), and
        ' the page holds one row.
        Dim all = bll.GetObjectByConditionWS(0, 1)
        Assert.Equal(bll.SelectCount().ToString(), all.key(0))
        Assert.Single(page(all))

        ' Raw SQL is paged the same way: total 3, offset 2 gives one row. Without an ORDER BY
        ' which row that is isn't fixed, so only its prefix is checked.
        Dim sql = bll.GetDataTableBySql("SELECT ParamName FROM SystemSettings WHERE ParamName LIKE @p", ps("J5 %"), 2, 2)
        Assert.Equal("3", sql.key(0))
        Dim table = DirectCast(DirectCast(sql.value, Object())(0), DataTable)
        Assert.Equal(1, table.Rows.Count)
        Assert.StartsWith("J5 ", CStr(table.Rows(0)("ParamName")))
    End Sub

    <Fact>
    Public Sub J6_LookupCachesAreClearedByTheirOwnersWrites()
        Dim bll = F.Bll.AlertSetting
        Dim a As New AlertSettingInfo With {.AlertSettingName = "J6 a"}
        Dim b As New AlertSettingInfo With {.AlertSettingName = "J6 b"}
        bll.Add(a)
        bll.Add(b)
        ' Cache looks up by ID; an unknown ID gives Nothing.
        Assert.Equal("J6 a", bll.Cache(a.AlertSettingID).AlertSettingName)
        Assert.Null(bll.Cache(Guid.NewGuid()))

        a.AlertSettingName = "J6 a2"
        bll.Update(a)
        ' Update clears the cache, so the next lookup reads the new name; Add and Delete below do
        ' the same.
        Assert.Equal("J6 a2", bll.Cache(a.AlertSettingID).AlertSettingName)
        Dim c As New AlertSettingInfo With {.AlertSettingName = "J6 c"}
        bll.Add(c)
        Assert.Equal("J6 c", bll.Cache(c.AlertSettingID).AlertSettingName)
        bll.Delete(b)
        Assert.Null(bll.Cache(b.AlertSettingID))

        ' Once the items' cache is in use, a write to the items also clears the groups' cache.
        Dim point = NewPoint("J6 item")
        ' These lookups fill both the groups' cache and the items' cache.
        Assert.Equal("J6 item", F.Bll.SurveryGroup.Cache(point.SurveryGroup).SurveryGroupName)
        Assert.Equal("J6 item", F.Bll.LocateSurveryItem.Cache(F.Bll.SurveryGroup.Cache(point.SurveryGroup).LocateSurveryItem).DetailledName)
        ' The group is renamed directly in SQL, so the groups' cache still holds the old name.
        Exec("UPDATE SurveryGroup SET SurveryGroupName='J6 renamed' WHERE SurveryGroup='" & point.SurveryGroup.ToString() & "'")
        F.Bll.LocateSurveryItem.Add(New LocateSurveryItemInfo With {.DetailledName = "J6 other item"})
        ' The renamed value shows that the write to the items cleared the groups' cache as well.
        Assert.Equal("J6 renamed", F.Bll.SurveryGroup.Cache(point.SurveryGroup).SurveryGroupName)
    End Sub

    <Fact>
    Public Sub J8_ReportData_ReadsTheViewForATimeRangeAndItemName()
        ' Each point gets readings on May 1, 2 and 4 at 08:00, each with the day number as its
        ' value.
        Dim at = New DateTime(2024, 5, 1, 8, 0, 0)
        For Each p In {NewPoint("J8 item"), NewPoint("J8 other item")}
            For Each t In {at, at.AddDays(1), at.AddDays(3)}
                Dim time As New SurveryTimeInfo With {.SurveryTime = t}
                F.Bll.SurveryTime.Add(time)
                F.Bll.SurveryData.Add(New SurveryDataInfo With {.SurveryPointID = p.SurveryPointID, .SurveryTimeID = time.SurveryTimeID, .SurveryPointDecimalValue = t.Day})
            Next
        Next
        ' GetReportData reads the Shared Staconnstring, so it is pointed at this database and
        ' restored in Finally for other tests.
        Dim saved = SharedBLL.Staconnstring
        SharedBLL.Staconnstring = F.ConnectionString
        Try
            ' The range May 1 00:00 to May 3 00:00 catches the day 1 and day 2 readings. The name
            ' excludes "J8 other item", leaving two rows with values 1 and 2.
            Dim rows = ReportData.GetReportData("2024-05-01 00:00:00", "2024-05-03 00:00:00", "J8 item").Tables(0).Rows
            Assert.Equal(2, rows.Count)
            Assert.All(rows.Cast(Of DataRow), Sub(r) Assert.Equal("J8 item", CStr(r("SurveryPointName"))))
            Assert.Equal({1D, 2D}, rows.Cast(Of DataRow).Select(Function(r) CDec(r("SurveryPointDecimalValue"))).OrderBy(Function(v) v))
            ' A range with no readings gives an empty table rather than Nothing.
            Assert.Equal(0, ReportData.GetReportData("2024-05-05 00:00:00", "2024-05-06 00:00:00", "J8 item").Tables(0).Rows.Count)
        Finally
            SharedBLL.Staconnstring = saved
        End Try
    End Sub
    ''' <summary>
    ''' Runs body with SharedBLL.StationWo on the fixture's data service, whose site is the fixture's database:
    ''' Syn_table reads the server's side through it whatever LocalLogin is.
    ''' </summary>
    Private Sub WithServer(body As Action)
        ' Same login settings as RemoteTests. StationWo is cleared before and after the body so
        ' that logins happen afresh and no session leaks into later tests.
        SharedBLL.IP = F.DataServiceAddress()
        SharedBLL.WapUrl = "WapUrl"
        SharedBLL.UserName = "admin"
        SharedBLL.Pwd = "secret"
        SharedBLL.DataBase = "site1"
        SharedBLL.StationWo = Nothing
        Try
            body()
        Finally
            SharedBLL.StationWo = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub J9_SyncStatePerTableAndCompletenessChecks()
        ' One database plays both sides: LocalTime is the server's stamp, ReceiveServerTime what the client got.
        Exec("INSERT INTO Syn_table (TableName, LocalTime, ReceiveServerTime) VALUES ('J9 a', 200, 200)")
        ' 'J9 a' is in step (200 vs 200); 'J9 b' has a server stamp of 300 and the client has only
        ' 250.
        Exec("INSERT INTO Syn_table (TableName, LocalTime, ReceiveServerTime) VALUES ('J9 b', 300, 250)")
        Dim syn = SharedBLL.Syn_table
        Dim cs = F.ConnectionString
        Assert.Single(syn.GetLocalSynTable(cs).Tables(0).Select("TableName = 'J9 b'"))
        ' The fixture's database already holds a Syn_table row for SurveryData.
        Assert.Single(syn.GetLocalSynTable(cs).Tables(0).Select("TableName = 'SurveryData'"))
        Assert.Equal(250L, CLng(syn.GetLocalTime(cs).Tables(0).Select("tablename = 'J9 b'")(0)("receiveservertime")))
        Assert.Equal(2, syn.GetLocalTime(cs, New ArrayList From {"J9 a", "J9 b"}).Tables(0).Rows.Count)
        ' An empty table list gives no rows rather than every table.
        Assert.Equal(0, syn.GetLocalTime(cs, New ArrayList()).Tables(0).Rows.Count)
        Assert.Equal(0, syn.ServerLocalTime(New ArrayList()).Tables(0).Rows.Count)

        WithServer(Sub()
                       ' 1 when every listed table is in step, 2 when one is behind ('J9 b', 250 <
                       ' 300), 3 for a listed table that has no row here.
                       Assert.Equal(1, syn.IsComplete(cs, New ArrayList From {"J9 a"}))
                       Assert.Equal(2, syn.IsComplete(cs, New ArrayList From {"J9 a", "J9 b"}))
                       Assert.Equal(3, syn.IsComplete(cs, New ArrayList From {"J9 none"}))
                       ' IsSynComplete holds for the fixture's database even though its 'J9 b' row
                       ' is behind.
                       Assert.True(syn.IsSynComplete(cs))
                   End Sub)
    End Sub

    <Fact>
    Public Sub J9_AClientDatabaseIsComparedWithTheServersByTableName()
        F.WithNewDatabase(
        Sub(clientCs)
            ' Exec writes the fixture's database, which is the server's side here; clientCs is the
            ' separate new database.
            Exec("INSERT INTO Syn_table (TableName, LocalTime, ReceiveServerTime) VALUES ('J9 x', 200, 0)")
            Exec("INSERT INTO Syn_table (TableName, LocalTime, ReceiveServerTime) VALUES ('J9 y', 300, 0)")
            Exec("INSERT INTO syn_deletes (id) VALUES (9)")
            ' The client lists its tables in another order, and has one the server lacks.
            For Each t In {"('J9 y', 300)", "('J9 z', 5)", "('J9 x', 200)"}
                ' The client rows set only ReceiveServerTime: x 200, y 300 and z 5, listed in a
                ' different order from the server's.
                SqlTool.ExecuteNoQuery("INSERT INTO Syn_table (TableName, ReceiveServerTime) VALUES " & t, clientCs)
            Next
            Dim tables As New ArrayList From {"J9 x", "J9 y", "J9 z"}
            Dim syn = SharedBLL.Syn_table
            WithServer(Sub()
                           ' x and y match the server's stamps by name. z, which the server lacks,
                           ' does not prevent the 1.
                           Assert.Equal(1, syn.IsComplete(clientCs, tables))
                           SqlTool.ExecuteNoQuery("UPDATE Syn_table SET ReceiveServerTime = 100 WHERE TableName = 'J9 x'", clientCs)
                           ' x's received time drops to 100, below the server's 200, so the result
                           ' becomes 2.
                           Assert.Equal(2, syn.IsComplete(clientCs, tables))
                           Assert.False(syn.IsSynComplete(clientCs))
                       End Sub)
        End Sub)
    End Sub

    <Fact>
    Public Sub J10_SyncItemRegistry()
        ' The SyncOrder values are the reverse of the insert order, so the ordered listing must
        ' give b before a.
        Dim a As New SyncItemInfo With {.SyncItemName = "J10 a", .ClientClassName = "J10ClientA", .ServerClassName = "J10ServerA", .SyncOrder = 2}
        Dim b As New SyncItemInfo With {.SyncItemName = "J10 b", .ClientClassName = "J10ClientB", .ServerClassName = "J10ServerB", .SyncOrder = 1}
        F.Bll.SyncItem.Add(a)
        F.Bll.SyncItem.Add(b)
        ' GetSyncItemByName matches ClientClassName, not SyncItemName; "J10 none" below finds
        ' nothing.
        Assert.Equal("J10 a", F.Bll.SyncItem.GetSyncItemByName("J10ClientA").SyncItemName)
        Assert.Equal("J10 b", F.Bll.SyncItem.GetSyncItemByServerClassName("J10ServerB").SyncItemName)
        ' The server lookup matches ServerClassName only, so a client class name gives Nothing.
        Assert.Null(F.Bll.SyncItem.GetSyncItemByServerClassName("J10ClientB"))
        Assert.Null(F.Bll.SyncItem.GetSyncItemByName("J10 none"))
        Assert.Equal({"J10 b", "J10 a"}, F.Bll.SyncItem.GetALLSyncItemOrderBySyncOrder().Where(Function(i) i.SyncItemName.StartsWith("J10")).Select(Function(i) i.SyncItemName))
        ' UpdateTime finds the item by its server class name and stores the date string as
        ' LastSyncTime.
        F.Bll.SyncItem.UpdateTime("J10ServerA", "2024-05-06 07:08:09")
        Assert.Equal(New DateTime(2024, 5, 6, 7, 8, 9), F.Bll.SyncItem.GetSyncItem(a.SyncItemId).LastSyncTime)
        Assert.Equal("J10 b", F.Bll.SyncItem.GetAllSyncItem().Single(Function(i) i.SyncItemId = b.SyncItemId).SyncItemName)
    End Sub

    <Fact>
    Public Sub J11_ChangedRowJournal()
        Dim item As New SyncItemInfo With {.SyncItemName = "J11", .ClientClassName = "J11Table", .ServerClassName = "J11Server"}
        F.Bll.SyncItem.Add(item)
        Dim first = Guid.NewGuid(), second = Guid.NewGuid()
        ' Entries are keyed by primary-key value. The client class name "J11Table" resolves to the
        ' item's SyncItemId, as checked below.
        F.Bll.SyncRows.AddSyncRow(first, "J11Table", 0)
        F.Bll.SyncRows.AddSyncRow(second, "J11Table", 0)
        ' Added through BLLBase, the journal row is stamped like any other row: its identity key comes back to it.
        Dim stamped = Row("SELECT FreshType, FreshTime FROM SyncRows WHERE PKValue='" & second.ToString() & "'")
        Assert.Equal(0, CInt(stamped("FreshType")))
        Assert.False(IsDBNull(stamped("FreshTime")))
        ' The same key again with operation 1 updates the existing entry: there are still two rows
        ' and first's OperateType is 1.
        F.Bll.SyncRows.AddSyncRow(first, "J11Table", 1)

        Assert.Equal(1, F.Bll.SyncRows.GetSyncRowByPKValue(first).OperateType)
        Assert.Equal(item.SyncItemId, F.Bll.SyncRows.GetSyncRowByPKValue(second).SyncItemId)
        Assert.Null(F.Bll.SyncRows.GetSyncRowByPKValue(Guid.NewGuid()))
        Assert.Equal(2, F.Bll.SyncRows.GetSyncRowByItem(item.SyncItemId).Count)
        Assert.Equal(2, F.Bll.SyncRows.GetSyncRowsByTime(item.SyncItemId, Now.AddDays(-1), Now.AddDays(1)).Count)
        ' A range from Now to Now still finds both rows added moments earlier, so the bounds do
        ' not act as one exact instant.
        Assert.Equal(2, F.Bll.SyncRows.GetSyncRowsByTime(item.SyncItemId, Now, Now).Count)
        Assert.Empty(F.Bll.SyncRows.GetSyncRowsByTime(item.SyncItemId, Now.AddDays(-3), Now.AddDays(-2)))
        ' ClearData empties the journal, so the item has no rows left.
        F.Bll.SyncRows.ClearData()
        Assert.Empty(F.Bll.SyncRows.GetSyncRowByItem(item.SyncItemId))
    End Sub

    <Fact>
    Public Sub J12_SyncFieldMaps()
        ' A bare Guid is enough as SyncItemId; no SyncItem row is created for it.
        Dim item = Guid.NewGuid()
        Dim a As New SyncFieldsMapInfo With {.SyncItemId = item, .ServerModelPropertyName = "J12ServerA", .ClientModelPropertyName = "J12ClientA"}
        Dim b As New SyncFieldsMapInfo With {.SyncItemId = item, .ServerModelPropertyName = "J12ServerB", .ClientModelPropertyName = "J12ClientB"}
        F.Bll.SyncFieldsMap.Add(a)
        F.Bll.SyncFieldsMap.Add(b)
        Assert.Equal("J12ClientA", F.Bll.SyncFieldsMap.GetSyncFieldsMap(a.SyncFieldsMapID).ClientModelPropertyName)
        ' The string overload of the ID lookup finds the same row as the Guid one.
        Assert.Equal("J12ServerB", F.Bll.SyncFieldsMap.GetSyncFieldsMap(b.SyncFieldsMapID.ToString()).ServerModelPropertyName)
        Assert.Equal(2, F.Bll.SyncFieldsMap.GetAllSyncFieldsMap().Where(Function(m) m.SyncItemId = item).Count())
        Assert.Null(F.Bll.SyncFieldsMap.GetSyncFieldsMap(Guid.NewGuid()))
    End Sub

    <Fact>
    Public Sub J29_DiggingStatusForms()
        Dim a As New NewDiggingStatusInfo With {.nvchrNum = "J29-1", .nvchrWriter = "J29 a"}
        F.Bll.NewDiggingStatus.Add(a)
        F.Bll.NewDiggingStatus.Add(New NewDiggingStatusInfo With {.nvchrNum = "J29-2", .nvchrWriter = "J29 b"})
        Assert.Equal("J29 b", F.Bll.NewDiggingStatus.GetNewDiggingStatusbyNum("J29-2").nvchrWriter)
        ' DiggingStatusID was filled in on a by Add.
        Assert.Equal("J29 a", F.Bll.NewDiggingStatus.GetNewDiggingStatus(a.DiggingStatusID).nvchrWriter)
        Assert.Equal(2, F.Bll.NewDiggingStatus.GetAllNewDiggingStatus().Where(Function(d) d.nvchrNum.StartsWith("J29-")).Count())
        Assert.Null(F.Bll.NewDiggingStatus.GetNewDiggingStatusbyNum("J29-none"))
    End Sub

    <Fact>
    Public Sub J35_InspectionMeetingsMemosSchemesAndReports()
        Dim meeting As New InspectConferenceInfo With {.ConferenceNum = "J35-M1", .ConferenceName = "J35 first"}
        F.Bll.InspectConference.Add(meeting)
        F.Bll.InspectConference.Add(New InspectConferenceInfo With {.ConferenceNum = "J35-M2", .ConferenceName = "J35 second"})
        Assert.Equal("J35 second", F.Bll.InspectConference.GetInspectConferenceInfobyNum("J35-M2").ConferenceName)
        Assert.Equal("J35 first", F.Bll.InspectConference.GetInspectConference(meeting.ConferenceInfoID).ConferenceName)
        Assert.Null(F.Bll.InspectConference.GetInspectConferenceInfobyNum("J35-none"))

        F.Bll.InspectMemo.Add(New InspectMemoInfo With {.MemoNum = "J35-1", .HostComp = "J35 host", .RecieveComp = "J35 to a"})
        F.Bll.InspectMemo.Add(New InspectMemoInfo With {.MemoNum = "J35-2", .HostComp = "J35 host", .RecieveComp = "J35 to b"})
        Assert.Equal("J35 to b", F.Bll.InspectMemo.GetInspectMemoByNum("J35-2").RecieveComp)
        ' Two memos share one host, but GetHostComp lists it once.
        Assert.Equal(1, F.Bll.InspectMemo.GetHostComp().Where(Function(c) c = "J35 host").Count())
        Assert.Equal({"J35 to a", "J35 to b"}, F.Bll.InspectMemo.GetRecieveComp().Where(Function(c) c.StartsWith("J35")).OrderBy(Function(c) c))

        F.Bll.InspectScheme.Add(New InspectSchemeInfo With {.SchemeNum = "J35-S1", .SchemeName = "J35 scheme 1"})
        F.Bll.InspectScheme.Add(New InspectSchemeInfo With {.SchemeNum = "J35-S2", .SchemeName = "J35 scheme 2"})
        Assert.Equal("J35 scheme 2", F.Bll.InspectScheme.GetInspectSchemeByNum("J35-S2").SchemeName)
        F.Bll.Inspect_MonthReport.Add(New Inspect_MonthReportInfo With {.ReportNum = "J35-R1", .ReportWirter = "J35 one"})
        F.Bll.Inspect_MonthReport.Add(New Inspect_MonthReportInfo With {.ReportNum = "J35-R2", .ReportWirter = "J35 two"})
        Assert.Equal("J35 two", F.Bll.Inspect_MonthReport.GetMonthReportByNum("J35-R2").ReportWirter)

        ' Three week reports start on January 1, 8 and 15; two share lead a.
        For Each w In {("J35-W1", "J35 lead a", 1), ("J35-W2", "J35 lead a", 8), ("J35-W3", "J35 lead b", 15)}
            F.Bll.Inspect_WeekReport.Add(New Inspect_WeekReportInfo With {.WeekNum = w.Item1, .ProjectLeader = w.Item2, .ReportWrite = "J35 writer", .StartTime = New DateTime(2024, 1, w.Item3)})
        Next
        Assert.Equal("J35 lead a", F.Bll.Inspect_WeekReport.GetInspect_WeekReportbyweekNum("J35-W2").ProjectLeader)
        ' For the writer's three reports it returns W3, which has both the latest StartTime and
        ' the latest insert.
        Assert.Equal("J35-W3", F.Bll.Inspect_WeekReport.GetInspect_WeekReportbyReportWrite("J35 writer").WeekNum)
        ' Leaders come out once each, a before b, even though lead a wrote two reports.
        Assert.Equal({"J35 lead a", "J35 lead b"}, F.Bll.Inspect_WeekReport.GetProjectLeader("J35 writer").Select(Function(r) r.ProjectLeader))
    End Sub

    <Fact>
    Public Sub J36_AnalysisTablesMeetingsExpertDocumentsAndInspectionForms()
        ' The weeks run Feb 5–11, 12–18 and 19–25.
        For Each w In {("J36-1", "J36 lead a", 5), ("J36-2", "J36 lead a", 12), ("J36-3", "J36 lead b", 19)}
            Dim start = New DateTime(2024, 2, w.Item3)
            F.Bll.AnalyseTable.Add(New AnalyseTableInfo With {.WeekNum = w.Item1, .ProjectLeader = w.Item2, .ReportWrite = "J36 writer", .StartTime = start, .EndTime = start.AddDays(6)})
        Next
        ' The range Feb 12–18 returns only J36-2: J36-1 ends on the 11th and J36-3 starts on the
        ' 19th.
        Assert.Equal("J36-2", F.Bll.AnalyseTable.GetAnalyseTable("2024-02-12 00:00:00", "2024-02-18 00:00:00").Single().WeekNum)
        Assert.Equal("J36 lead b", F.Bll.AnalyseTable.GetAnalyseTablesbyweekNum("J36-3").ProjectLeader)
        Assert.Equal("J36-3", F.Bll.AnalyseTable.GetLastAnalyseTable("J36 writer").WeekNum)
        Assert.Equal({"J36 lead a", "J36 lead b"}, F.Bll.AnalyseTable.GetProjectLeader("J36 writer").Select(Function(r) r.ProjectLeader))

        Dim meeting As New ConferenceInfoInfo With {.ConferenceNum = "J36-C1", .ConferenceName = "J36 first"}
        F.Bll.ConferenceInfo.Add(meeting)
        F.Bll.ConferenceInfo.Add(New ConferenceInfoInfo With {.ConferenceNum = "J36-C2", .ConferenceName = "J36 second"})
        Assert.Equal("J36 first", F.Bll.ConferenceInfo.GetConference(meeting.ConferenceInfoID.ToString()).ConferenceName)
        Assert.Equal("J36 second", F.Bll.ConferenceInfo.GetConferenceInfoInfobyNum("J36-C2").ConferenceName)
        Assert.Equal(2, F.Bll.ConferenceInfo.GetAllConference().Where(Function(c) c.ConferenceNum.StartsWith("J36-")).Count())
        Assert.Null(F.Bll.ConferenceInfo.GetConferenceInfoInfobyNum("J36-none"))

        F.Bll.ExpertAnalyseDoc.Add(New ExpertAnalyseDocInfo With {.DocNum = "J36-D1", .DocWriter = "J36 one"})
        F.Bll.ExpertAnalyseDoc.Add(New ExpertAnalyseDocInfo With {.DocNum = "J36-D2", .DocWriter = "J36 two"})
        Assert.Equal("J36 two", F.Bll.ExpertAnalyseDoc.GetExpertDocbyDocNum("J36-D2").DocWriter)

        F.Bll.NewInspectAdvice.Add(New NewInspectAdviceInfo With {.nvchrNum = "J36-A", .nvchrWriter = "J36 advice"})
        F.Bll.NewInspectDiary.Add(New NewInspectDiaryInfo With {.nvchrNum = "J36-B", .nvchrWriter = "J36 diary"})
        F.Bll.NewInspectNotion.Add(New NewInspectNotionInfo With {.nvchrNum = "J36-C", .nvchrWriter = "J36 notion"})
        F.Bll.NewInspectStaggeredSummary.Add(New NewInspectStaggeredSummaryInfo With {.nvchrNum = "J36-D", .nvchrWriter = "J36 summary"})
        F.Bll.NewInspectSumupReport.Add(New NewInspectSumupReportInfo With {.nvchrNum = "J36-E", .nvchrWriter = "J36 sumup"})
        Assert.Equal("J36 advice", F.Bll.NewInspectAdvice.GetNewInspectAdvicebyNum("J36-A").nvchrWriter)
        Assert.Equal("J36 diary", F.Bll.NewInspectDiary.GetNewInspectDiarybyNum("J36-B").nvchrWriter)
        Assert.Equal("J36 notion", F.Bll.NewInspectNotion.GetNewInspectNotionbyNum("J36-C").nvchrWriter)
        Assert.Equal("J36 summary", F.Bll.NewInspectStaggeredSummary.GetNewInspectStaggeredSummarybyNum("J36-D").nvchrWriter)
        Assert.Equal("J36 sumup", F.Bll.NewInspectSumupReport.GetNewInspectSumupReportbyNum("J36-E").nvchrWriter)
    End Sub

    <Fact>
    Public Sub NumberLookupsLeaveOutSoftDeletedForms()
        Dim doc As New ExpertAnalyseDocInfo With {.DocNum = "Del-doc"}
        Dim meeting As New InspectConferenceInfo With {.ConferenceNum = "Del-meeting"}
        Dim digging As New NewDiggingStatusInfo With {.nvchrNum = "Del-digging"}
        Dim advice As New NewInspectAdviceInfo With {.nvchrNum = "Del-advice"}
        Dim diary As New NewInspectDiaryInfo With {.nvchrNum = "Del-diary"}
        Dim notion As New NewInspectNotionInfo With {.nvchrNum = "Del-notion"}
        Dim summary As New NewInspectStaggeredSummaryInfo With {.nvchrNum = "Del-summary"}
        Dim sumup As New NewInspectSumupReportInfo With {.nvchrNum = "Del-sumup"}
        ' Each form is added and then deleted. Deleting keeps the row as deleted, so each
        ' by-number lookup below must skip it and return Nothing.
        F.Bll.ExpertAnalyseDoc.Add(doc) : F.Bll.ExpertAnalyseDoc.Delete(doc)
        F.Bll.InspectConference.Add(meeting) : F.Bll.InspectConference.Delete(meeting)
        F.Bll.NewDiggingStatus.Add(digging) : F.Bll.NewDiggingStatus.Delete(digging)
        F.Bll.NewInspectAdvice.Add(advice) : F.Bll.NewInspectAdvice.Delete(advice)
        F.Bll.NewInspectDiary.Add(diary) : F.Bll.NewInspectDiary.Delete(diary)
        F.Bll.NewInspectNotion.Add(notion) : F.Bll.NewInspectNotion.Delete(notion)
        F.Bll.NewInspectStaggeredSummary.Add(summary) : F.Bll.NewInspectStaggeredSummary.Delete(summary)
        F.Bll.NewInspectSumupReport.Add(sumup) : F.Bll.NewInspectSumupReport.Delete(sumup)

        Assert.Null(F.Bll.ExpertAnalyseDoc.GetExpertDocbyDocNum("Del-doc"))
        Assert.Null(F.Bll.InspectConference.GetInspectConferenceInfobyNum("Del-meeting"))
        Assert.Null(F.Bll.NewDiggingStatus.GetNewDiggingStatusbyNum("Del-digging"))
        Assert.Null(F.Bll.NewInspectAdvice.GetNewInspectAdvicebyNum("Del-advice"))
        Assert.Null(F.Bll.NewInspectDiary.GetNewInspectDiarybyNum("Del-diary"))
        Assert.Null(F.Bll.NewInspectNotion.GetNewInspectNotionbyNum("Del-notion"))
        Assert.Null(F.Bll.NewInspectStaggeredSummary.GetNewInspectStaggeredSummarybyNum("Del-summary"))
        Assert.Null(F.Bll.NewInspectSumupReport.GetNewInspectSumupReportbyNum("Del-sumup"))
    End Sub

    <Fact>
    Public Sub J37_SupervisionMonthReportsNotesAndOrders()
        ' The report numbers are numeric strings; GetSupervisingMonthReport takes the number as an
        ' integer.
        F.Bll.Supervising_MonthReport.Add(New Supervising_MonthReportInfo With {.ReportNum = "37001", .ReportWriter = "J37 one"})
        F.Bll.Supervising_MonthReport.Add(New Supervising_MonthReportInfo With {.ReportNum = "37002", .ReportWriter = "J37 two"})
        Assert.Equal("J37 two", F.Bll.Supervising_MonthReport.GetSupervisingMonthReport(37002).ReportWriter)
        Assert.Equal("J37 one", F.Bll.Supervising_MonthReport.GetSupervisingMontherReportsByNum("37001").ReportWriter)
        Assert.Null(F.Bll.Supervising_MonthReport.GetSupervisingMontherReportsByNum("37009"))

        ' The notes fall on January 1, 3 and 5 of 2030 at 09:30.
        Dim notes = {1, 3, 5}.Select(Function(d) New Supervising_NoteInfo With {.NoteNum = "J37-N" & d, .NoteTitle = "J37 note " & d, .Time = New DateTime(2030, 1, d, 9, 30, 0)}).ToList()
        For Each n In notes
            F.Bll.Supervising_Note.Add(n)
            ' Each note's StartTime–EndTime span is written directly as its day to the next day:
            ' N1 1–2, N3 3–4, N5 5–6.
            Exec("UPDATE Supervising_Note SET StartTime = '" & n.Time.ToString("yyyy-MM-dd") & "', EndTime = '" & n.Time.AddDays(1).ToString("yyyy-MM-dd") & "' WHERE Supervising_NoteID = '" & n.Supervising_NoteID.ToString() & "'")
        Next
        Assert.Equal("J37 note 3", F.Bll.Supervising_Note.GetSupervisingNote("J37-N3").NoteTitle)
        ' Only N3's span, 3–4, lies within January 3–4.
        Assert.Equal("J37-N3", F.Bll.Supervising_Note.GetSupervisingNotesByTimeRegion(New DateTime(2030, 1, 3), New DateTime(2030, 1, 4)).Single().NoteNum)
        ' January 1–5 takes N1 and N3. N5's span runs to the 6th and falls outside.
        Assert.Equal({"J37-N1", "J37-N3"}, F.Bll.Supervising_Note.GetSupervisingNotesByTimeRegion(New DateTime(2030, 1, 1), New DateTime(2030, 1, 5)).Select(Function(n) n.NoteNum))
        ' The lookup by Time matches the note's exact 09:30 moment.
        Assert.Equal("J37-N5", F.Bll.Supervising_Note.GetSupervisingNotesByTime(New DateTime(2030, 1, 5, 9, 30, 0)).NoteNum)
        ' The two newest notes come first, N5 then N3.
        Assert.Equal({"J37-N5", "J37-N3"}, F.Bll.Supervising_Note.GetSupervisingNotesByCount(2).Select(Function(n) n.NoteNum))

        F.Bll.SupervisingProject_Order.Add(New SupervisingProject_OrderInfo With {.OrderNum = "J37-O1", .OrderSubject = "J37 first"})
        F.Bll.SupervisingProject_Order.Add(New SupervisingProject_OrderInfo With {.OrderNum = "J37-O2", .OrderSubject = "J37 second"})
        Assert.Equal("J37 second", F.Bll.SupervisingProject_Order.GetSupervisingProjectOrder("J37-O2").OrderSubject)
    End Sub

    <Fact>
    Public Sub J38_DataCollectionForms()
        Dim table As New GatherTableInfo With {.GatherTableName = "J38 form"}
        F.Bll.GatherTable.Add(table)
        ' ColumnNumber takes each field's index, so depth gets 0 and value gets 1.
        Dim fields = {"J38 depth", "J38 value"}.Select(Function(n, i) New GatherTableFieldInfo With {.GatherTableID = table.GatherTableID, .GatherFieldName = n, .ColumnNumber = i}).ToList()
        fields.ForEach(Sub(x) F.Bll.GatherTableField.Add(x))
        Dim sheet As New GatherDataTablesInfo With {.GatherTableID = table.GatherTableID, .DataBaseName = "J38 db"}
        F.Bll.GatherDataTables.Add(sheet)
        For Each v In {"1.5", "2.5"}
            F.Bll.GatherTableData.Add(New GatherTableDataInfo With {.GatherDataTablesID = sheet.GatherDataTablesID, .FieldData = v})
        Next

        Assert.Equal("J38 form", F.Bll.GatherTable.GetGatherTable(table.GatherTableID).GatherTableName)
        Assert.Equal("J38 value", F.Bll.GatherTableField.GetGatherTableField(fields(1).GatherTableFieldID.ToString()).GatherFieldName)
        Assert.Equal(2, F.Bll.GatherTableField.GetAllGatherTableField().Where(Function(x) x.GatherTableID = table.GatherTableID).Count())
        Assert.Equal("J38 db", F.Bll.GatherDataTables.GetGatherDataTables(sheet.GatherDataTablesID).DataBaseName)
        Assert.Equal({"1.5", "2.5"}, F.Bll.GatherTableData.GetAllGatherTableData().Where(Function(d) d.GatherDataTablesID = sheet.GatherDataTablesID).Select(Function(d) d.FieldData).OrderBy(Function(d) d))
        Assert.Null(F.Bll.GatherTable.GetGatherTable(Guid.NewGuid()))
    End Sub

    <Fact>
    Public Sub J39_ExcelCalculationSettingsPerItem()
        Dim a = NewItem("J39 a"), b = NewItem("J39 b")
        Dim bll = F.Bll.exlDataSetting
        ' Both items share one station key; a gets setting 3 and b gets 4, then a is updated to 5.
        Assert.True(bll.InsertProjectSetting("J39 station", "127.0.0.1", "x", 3, a.LocateSurveryItem))
        Assert.True(bll.InsertProjectSetting("J39 station", "127.0.0.1", "x", 4, b.LocateSurveryItem))
        Assert.True(bll.UpdateProjectSetting("J39 station", "127.0.0.1", "x", 5, a.LocateSurveryItem))

        Assert.Equal(5, bll.GetProjectSetting("J39 station", "127.0.0.1", "x", a.LocateSurveryItem).Single().exlSettingId)
        Assert.Empty(bll.GetProjectSetting("J39 station", "127.0.0.1", "x", Guid.NewGuid()))
        ' Listing by station yields b's 4 and a's updated 5.
        Assert.Equal({4, 5}, bll.GetALLProjectSettingByStation("J39 station", "127.0.0.1", "x").Where(Function(s) s.SurveyItemNameId = a.LocateSurveryItem OrElse s.SurveyItemNameId = b.LocateSurveryItem).Select(Function(s) s.exlSettingId).OrderBy(Function(i) i))
        ' Each row pairs an item with its Excel setting and alert limits, so a's row shows setting
        ' 5 and the upper limit 9 set by NewItem.
        Dim itemRow = bll.GetALLSettingItemByStation().Select("DetailledName = 'J39 a'").Single()
        Assert.Equal(5, CInt(itemRow("exlSettingId")))
        Assert.Equal(9D, CDec(itemRow("UpperLimitAlertValue")))
        ' Both the inserted row and the table's Syn_table entry carry a 15-digit stamp of the size
        ' used in J4, so the write stamped the row and the sync time.
        Assert.True(CLng(Row("SELECT FreshTime FROM exlDataSetting WHERE SurveyItemNameId = '" & a.LocateSurveryItem.ToString() & "'")("FreshTime")) > 200000000000000L)
        Assert.True(CLng(Row("SELECT LocalTime FROM Syn_table WHERE TableName = 'exlDataSetting'")("LocalTime")) > 200000000000000L)
    End Sub

    <Fact>
    Public Sub J40_SystemSettingsAndSmsLog()
        Dim a = NewSetting("J40 a", "1"), b = NewSetting("J40 b", "2")
        Assert.Equal("1", F.Bll.SystemSettings.GetSystemSettings(a.ParamID).ParamValue)
        ' The string overload of the ID lookup returns the same setting.
        Assert.Equal("J40 b", F.Bll.SystemSettings.GetSystemSettings(b.ParamID.ToString()).ParamName)
        Assert.Equal(2, F.Bll.SystemSettings.GetAllSystemSettings().Where(Function(s) s.ParamName.StartsWith("J40 ")).Count())

        ' Two queued messages with status 1 and a June 1 pool time, told apart from other tests'
        ' messages by UID "J40".
        Dim sms = {"13800000001", "13800000002"}.Select(Function(n) New SMS_SendSMSInfo With {.ReceivedNum = n, .UID = "J40", .Status = 1, .PoolTime = New DateTime(2024, 6, 1)}).ToList()
        sms.ForEach(Sub(m) F.Bll.SMS_SendSMS.Add(m))
        Assert.Equal("13800000002", F.Bll.SMS_SendSMS.GetSMS_SendSMS(sms(1).SMSID).ReceivedNum)
        Assert.Equal(New DateTime(2024, 6, 1), F.Bll.SMS_SendSMS.GetSMS_SendSMS(sms(0).SMSID.ToString()).PoolTime)
        Assert.Equal(2, F.Bll.SMS_SendSMS.GetAllSMS_SendSMS().Where(Function(m) m.UID = "J40").Count())
        Assert.Null(F.Bll.SMS_SendSMS.GetSMS_SendSMS(Guid.NewGuid()))
    End Sub

End Class
