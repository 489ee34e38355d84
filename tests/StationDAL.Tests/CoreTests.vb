''' <summary>J2, J3, J7 and typed values, through SharedBLL on the SQL Server stand-in.</summary>
<Collection("Station")>
Public Class CoreTests

    ''' <summary>
    ''' Fixture shared by every class in the "Station" collection. All tests write into one
    ''' database, so checks filter on their own name prefixes or use "&gt;=" counts.
    ''' </summary>
    Private ReadOnly F As StationFixture

    Public Sub New(fixture As StationFixture)
        F = fixture
    End Sub

    ''' <summary>
    ''' Returns the first row of an ad-hoc query on the fixture's database. J7 shows that it returns
    ''' Nothing when no row matches.
    ''' </summary>
    Private Function Row(sql As String) As DataRow
        Return SqlTool.GetFirstRow(sql, F.ConnectionString)
    End Function

    ''' <summary>
    ''' Adds a colour through the BLL. Add fills CurveColorID on the object passed in, and callers
    ''' then rely on that ID.
    ''' </summary>
    Private Function NewColor(name As String) As CurveColorInfo
        Dim c As New CurveColorInfo With {.CurveColorName = name, .CurveColorValue = "#FF0000"}
        F.Bll.CurveColor.Add(c)
        Return c
    End Function

    <Fact>
    Public Sub J2_AddUpdateDelete_StampFreshInfoAndSynTable()
        Dim c = NewColor("J2 colour")
        Assert.NotEqual(Guid.Empty, c.CurveColorID)
        ' After Add, the row carries FreshType 0 and a FreshTime above 200000000000000. The
        ' CurveColor entry of Syn_table also gets a positive LocalTime.
        Dim stamped = Row("SELECT FreshType, FreshTime FROM CurveColor WHERE CurveColorID='" & c.CurveColorID.ToString() & "'")
        Assert.Equal(0, CInt(stamped("FreshType")))
        Assert.True(CLng(stamped("FreshTime")) > 200000000000000L)
        Assert.True(CLng(Row("SELECT LocalTime FROM Syn_table WHERE TableName='CurveColor'")("LocalTime")) > 0)

        c.CurveColorValue = "#00FF00"
        F.Bll.CurveColor.Update(c)
        Assert.Equal("#00FF00", F.Bll.CurveColor.GetObjectByID(c.CurveColorID).CurveColorValue)
        ' An update moves FreshType from 0 to 1.
        Assert.Equal(1, CInt(Row("SELECT FreshType FROM CurveColor WHERE CurveColorID='" & c.CurveColorID.ToString() & "'")("FreshType")))

        F.Bll.CurveColor.Delete(c)
        ' Delete keeps the row and sets FreshType to 2. GetObjectByID still stops returning it.
        Assert.Equal(2, CInt(Row("SELECT FreshType FROM CurveColor WHERE CurveColorID='" & c.CurveColorID.ToString() & "'")("FreshType")))
        Assert.Null(F.Bll.CurveColor.GetObjectByID(c.CurveColorID))
    End Sub

    <Fact>
    Public Sub J2_GetTicks_IncreasesWithinOneMillisecond()
        ' Two calls made back to back must still give a strictly larger second value.
        Dim a = F.Bll.CurveColor.GetTicks()
        Dim b = F.Bll.CurveColor.GetTicks()
        Assert.True(b > a)
    End Sub

    <Fact>
    Public Sub J3_QueriesByIdConditionOrderPageAndCount()
        Dim names = {"J3 c", "J3 a", "J3 b"}
        Dim added = names.Select(Function(n) NewColor(n)).ToList()
        Dim cond = "CurveColorName LIKE @p"
        ' Built as a lambda so that each query gets its own SqlParameter objects. ADO.NET refuses
        ' to add a parameter that another command's collection still holds.
        Dim ps = Function() New SqlParameter() {New SqlParameter("@p", "J3 %")}

        ' The ID is passed in as a string here. added(1) is "J3 a".
        Assert.Equal("J3 a", F.Bll.CurveColor.GetObjectByID(added(1).CurveColorID.ToString()).CurveColorName)
        Assert.True(F.Bll.CurveColor.GetAllObjects().Count >= 3)
        ' Sorted by name in ascending order, giving a, b, c.
        Assert.Equal({"J3 a", "J3 b", "J3 c"}, F.Bll.CurveColor.GetObjectByCondition(cond, ps(), "CurveColorName").Select(Function(c) c.CurveColorName))
        ' Descending order gives c, b, a, and only the first two are checked.
        Assert.Equal({"J3 c", "J3 b"}, F.Bll.CurveColor.GetSimpleObjectByCondition(cond, ps(), "CurveColorName DESC").Take(2).Select(Function(c) c.CurveColorName))
        ' The rows sort as a, b, c. With both paging arguments set to 1, the single row returned
        ' is b, so page numbers start at zero.
        Assert.Equal({"J3 b"}, F.Bll.CurveColor.GetObjectByCondition(cond, ps(), "CurveColorName", 1, 1).Select(Function(c) c.CurveColorName))
        Assert.Equal(3, F.Bll.CurveColor.SelectCount(cond, ps()))
        Assert.True(F.Bll.CurveColor.SelectCount() >= 3)
        Assert.True(F.Bll.CurveColor.GeSimpletALlObjects("CurveColorName").Count >= 3)
        ' This call takes a bare condition text rather than a parameterised one.
        Assert.Equal("J3 c", F.Bll.CurveColor.GetObjectBySql("CurveColorName = 'J3 c'").CurveColorName)
        ' The WS form packs the paged result into a WSKeyValue. key(0) holds the total match count
        ' as text ("3"), and value(0) holds the page itself, here the first two of the three rows.
        Dim ws = F.Bll.CurveColor.GetObjectByConditionWS(cond, ps(), "CurveColorName", 0, 2)
        Assert.Equal("3", ws.key(0))
        Assert.Equal(2, DirectCast(DirectCast(ws.value, Object())(0), List(Of CurveColorInfo)).Count)
    End Sub

    <Fact>
    Public Sub J7_SqlToolRunsAdHocSql()
        ' Raw SQL skips the BLL, so nothing stamps the row and FreshType has to be supplied by
        ' hand.
        Assert.True(SqlTool.ExecuteNoQuery("INSERT INTO CurveColor (CurveColorID, CurveColorName, FreshType) VALUES ('" & Guid.NewGuid().ToString() & "', 'J7 colour', 0)", F.ConnectionString))
        Assert.Equal("J7 colour", SqlTool.getSingleField("SELECT CurveColorName FROM CurveColor WHERE CurveColorName = 'J7 colour'", F.ConnectionString))
        Assert.Equal(1, SqlTool.ExecQuery("SELECT * FROM CurveColor WHERE CurveColorName = 'J7 colour'", F.ConnectionString).Rows.Count)
        ' A query with no rows gives Nothing from GetFirstRow and "" from getSingleField, not
        ' Nothing.
        Assert.Null(SqlTool.GetFirstRow("SELECT * FROM CurveColor WHERE CurveColorName = 'no such colour'", F.ConnectionString))
        Assert.Equal("", SqlTool.getSingleField("SELECT CurveColorName FROM CurveColor WHERE 1 = 0", F.ConnectionString))
    End Sub

    <Fact>
    Public Sub TypedValuesComeBackAsTheyWentIn()
        ' The 120 ms part of the time and the non-ASCII remark must both come back unchanged.
        Dim time As New SurveryTimeInfo With {.SurveryTime = New DateTime(2024, 3, 15, 14, 30, 5, 120), .RingNumber = 12.3456, .SurveryCount = 7, .SurveryTimeRemark = "类型"}
        F.Bll.SurveryTime.Add(time)
        Dim back = F.Bll.SurveryTime.GetObjectByID(time.SurveryTimeID)
        Assert.Equal(time.SurveryTime, back.SurveryTime)
        Assert.Equal(12.3456, back.RingNumber)
        Assert.Equal(7, back.SurveryCount)
        Assert.Equal("类型", back.SurveryTimeRemark)

        ' The 5000-character summary must come back at full length, so the column is not cut
        ' short.
        Dim log As New SurveyLogForSZInfo With {.SurverLogSummary = New String("x"c, 5000), .AlertFlag = 3, .SurveryTimeID = time.SurveryTimeID}
        F.Bll.SurveyLogForSZ.Add(log)
        Dim logBack = F.Bll.SurveyLogForSZ.GetObjectByID(log.SurveyLogForSZID)
        Assert.Equal(5000, logBack.SurverLogSummary.Length)
        Assert.Equal(3, logBack.AlertFlag)
        Assert.Equal(time.SurveryTimeID, logBack.SurveryTimeID)

        ' The ID text is upper-cased here. The query must still find the row, or the indexing
        ' below fails on Nothing.
        Dim typed = Row("SELECT RingNumber, SurveryTime, SurveryTimeID, SurveryCount FROM SurveryTime WHERE SurveryTimeID='" & time.SurveryTimeID.ToString().ToUpper() & "'")
        ' These check the raw column types. RingNumber reads back as Decimal, even though the
        ' model value compared equal to 12.3456 above.
        Assert.IsType(Of Decimal)(typed("RingNumber"))
        Assert.IsType(Of DateTime)(typed("SurveryTime"))
        Assert.IsType(Of Guid)(typed("SurveryTimeID"))
        Assert.IsType(Of Integer)(typed("SurveryCount"))

        Dim item As New Tunnel_ItemInfo With {.SurveryItemName = "typed item", .Unit = "mm", .UpperLimitAlertValue = 0.1 + 0.2}
        F.Bll.tunnel_Item.Add(item)
        Dim itemBack = F.Bll.tunnel_Item.GetObjectByID(item.SurveryItemID)
        ' In Double arithmetic, 0.1 + 0.2 is 0.30000000000000004. This passes only if that exact
        ' value is stored and read back.
        Assert.Equal(0.1 + 0.2, itemBack.UpperLimitAlertValue)
        ' TrimEnd allows for the value coming back padded with trailing spaces.
        Assert.Equal("mm", itemBack.Unit.TrimEnd())

        Dim dig As New MineDigInfo With {.HandMessage = "手工", .BlockID = 3}
        F.Bll.MineDig.Add(dig)
        Assert.Equal("手工", F.Bll.MineDig.GetObjectByID(dig.MineDigID).HandMessage.TrimEnd())

        F.Bll.CurveColor.Add(New CurveColorInfo With {.CurveColorName = "typed sync"})
        Dim sync = SharedBLL.Syn_table.GetObjectByCondition("TableName=@t", {New SqlParameter("@t", "CurveColor")}).Single()
        ' LocalTime must exceed Integer.MaxValue, so both the field and the column must hold
        ' values wider than 32 bits. An add leaves SynType at 0.
        Assert.True(sync.LocalTime > Integer.MaxValue)
        Assert.Equal(0, sync.SynType)
    End Sub

    <Fact>
    Public Sub J2_J3_EveryTableTakesARowAndGivesItBack()
        ' Every instance field of SharedBLL is treated as a table object, and the Shared Syn_table
        ' is added to them.
        Dim tables = GetType(SharedBLL).GetFields().Where(Function(fld) Not fld.IsStatic).Select(Function(fld) fld.GetValue(F.Bll)).Concat({SharedBLL.Syn_table})
        For Each table In tables
            Dim bllType = table.GetType()
            ' Walks up to the first generic base type. Its first type argument is the model class
            ' that the table stores.
            While Not bllType.IsGenericType
                bllType = bllType.BaseType
            End While
            Dim model = bllType.GetGenericArguments()(0)
            Dim row = Activator.CreateInstance(model)
            ' Only String, Guid and DateTime properties get values. Every other writable property
            ' keeps its default.
            For Each p In model.GetProperties().Where(Function(x) x.CanWrite)
                If p.PropertyType Is GetType(String) Then p.SetValue(row, "every table")
                If p.PropertyType Is GetType(Guid) Then p.SetValue(row, Guid.NewGuid())
                If p.PropertyType Is GetType(DateTime) Then p.SetValue(row, New DateTime(2024, 1, 2))
            Next
            ' Add and GetAllObjects are called by name, so one loop serves every model type
            ' without naming any of them.
            CallByName(table, "Add", CallType.Method, row)
            Dim back As IList = CallByName(table, "GetAllObjects", CallType.Method)
            ' The failure message carries the model name, so it points to the table that returned
            ' no rows.
            Assert.True(back.Count > 0, model.Name & " gives no row back")
        Next
    End Sub

End Class
