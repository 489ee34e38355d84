''' <summary>
''' Adds a site, an item, a group, a point, a survey time and a reading through SharedBLL, reads them
''' back and prints them: first straight to the database on the connection string given, then, when a
''' data service is given as well (host:port wapUrl user password site), through it with LocalLogin "1".
''' </summary>
Module Program

    Sub Main(args As String())
        If args.Length < 1 Then
            Console.WriteLine("Example <connection string> [<host:port> <wapUrl> <user> <password> <site>]")
            Return
        End If
        Dim bll As New SharedBLL(args(0))
        Run(bll, "local")
        If args.Length >= 6 Then
            SharedBLL.IP = args(1)
            SharedBLL.WapUrl = args(2)
            SharedBLL.UserName = args(3)
            SharedBLL.Pwd = args(4)
            SharedBLL.DataBase = args(5)
            SharedBLL.LocalLogin = "1"
            Run(bll, "through the data service")
        End If
    End Sub

    ''' <summary>Keys are made here: a remote Add sends back only SurveryTimeID and ID.</summary>
    Private Sub Run(bll As SharedBLL, mode As String)
        Dim site As New SurveryLocateInfo With {.SurveryLocateID = Guid.NewGuid(), .SurveryLocateName = "Example site " & mode}
        bll.SurveryLocate.Add(site)
        Dim item As New LocateSurveryItemInfo With {.LocateSurveryItem = Guid.NewGuid(), .SurveryLocateID = site.SurveryLocateID, .DetailledName = "Settlement " & mode}
        bll.LocateSurveryItem.Add(item)
        Dim group As New SurveryGroupInfo With {.SurveryGroup = Guid.NewGuid(), .LocateSurveryItem = item.LocateSurveryItem, .SurveryGroupName = "G1"}
        bll.SurveryGroup.Add(group)
        Dim point As New SurveryPointInfo With {.SurveryPointID = Guid.NewGuid(), .SurveryGroup = group.SurveryGroup, .SurveryPointName = "P1", .SurveryPointZ = 12.5}
        bll.SurveryPoint.Add(point)
        Dim time As New SurveryTimeInfo With {.SurveryTimeID = Guid.NewGuid(), .SurveryTime = New DateTime(2024, 3, 15, 9, 30, 0)}
        bll.SurveryTime.Add(time)
        Dim reading As New SurveryDataInfo With {.SurveryDataID = Guid.NewGuid(), .SurveryPointID = point.SurveryPointID, .SurveryTimeID = time.SurveryTimeID, .SurveryPointDecimalValue = -3.25}
        bll.SurveryData.Add(reading)

        Console.WriteLine("Read back " & mode & ":")
        Console.WriteLine("  site    " & bll.SurveryLocate.GetSurveryLocate(site.SurveryLocateID).SurveryLocateName)
        Console.WriteLine("  item    " & bll.LocateSurveryItem.GetLocateSurveryItem(item.LocateSurveryItem).DetailledName)
        Console.WriteLine("  group   " & bll.SurveryGroup.GetSurveryGroup(group.SurveryGroup).SurveryGroupName)
        Console.WriteLine("  point   " & bll.SurveryPoint.GetSurveryPoint(point.SurveryPointID).SurveryPointName)
        Console.WriteLine("  time    " & bll.SurveryTime.GetSurveryTime(time.SurveryTimeID).SurveryTime.ToString("yyyy-MM-dd HH:mm:ss"))
        Console.WriteLine("  reading " & bll.SurveryData.GetData(point.SurveryPointID, time.SurveryTimeID).SurveryPointDecimalValue)
    End Sub

End Module
