' Gathers one business-logic object per data entity, all built from the same connection string,
' and gives most of them a back-reference to the holder through BLLInstance so they can reach
' their siblings. Shared members hold process-wide web-service settings: IP, WapUrl, UserName, Pwd
' and DataBase must be set before StationWo is first read, because its getter builds the service
' URL and logs in from them. StationWo keeps one cached client that logs in again after 20 minutes
' or when DataBase changes. StationWoForSetting keeps a second client whose target database is
' switched on every read. LocalLogin is the flag entity classes check to choose between that
' client and local data access, and Serializer turns an object graph into bytes.
Imports StationDAL.DAL
Imports StationDAL.Model

Namespace BLL
    ''' <summary>
    ''' Each instance is a registry of entity objects that share one connection string. The Shared
    ''' members hold web-service settings and cached clients that every instance, and every entity
    ''' class reading them, sees alike.
    ''' </summary>
    Public Class SharedBLL
        ''' <summary>
        ''' Every public entity field below is assigned in the constructor, each from the same
        ''' connection string.
        ''' </summary>
        Public AlertSetting As AlertSetting

        Public AnalyseTable As AnalyseTable

        Public BolsterInfo As BolsterInfo

        Public ConferenceInfo As ConferenceInfo

        Public CurveColor As CurveColor

        Public GatherDataTables As GatherDataTables

        Public GatherTable As GatherTable

        Public GatherTableData As GatherTableData

        Public GatherTableField As GatherTableField

        Public LocateSurveryItem As LocateSurveryItem

        Public ProgramInfo As ProgramInfo

        Public ProgramOrgInfo As ProgramOrgInfo

        Public SlantStatus As SlantStatus

        Public Supervising_MonthReport As Supervising_MonthReport

        Public Supervising_Note As Supervising_Note

        Public SupervisingProject_Order As SupervisingProject_Order

        Public SurveryData As SurveryData

        Public SurveryGroup As SurveryGroup

        Public SurveryItemNameDefine As SurveryItemNameDefine

        Public SurveryLocate As SurveryLocate

        Public SurveryPoint As SurveryPoint

        Public SurveryTime As SurveryTime

        Public SurveyItem As SurveyItem

        Public SurveyLog As SurveyLog

        Public SurveyLogForSZ As SurveyLogForSZ

        Public SurveyWorkLog As SurveyWorkLog

        Public SyncFieldsMap As SyncFieldsMap

        Public SyncItem As SyncItem

        Public SyncRows As SyncRows

        Public SystemSettings As SystemSettings

        Public TaskFact As TaskFact

        Public TaskPlan As TaskPlan

        Public TaskSort As TaskSort

        Public TBMRingInfo As TBMRingInfo

        Public TBMSurveryData As TBMSurveryData
        Public TBMSurveryItem As TBMSurveryItem

        Public ConvergenceInfo As ConvergenceInfo

        Public PositionInfo As PositionInfo

        Public TunnelInfo As TunnelInfo

        Public Inspect_MonthReport As Inspect_MonthReport

        Public Inspect_WeekReport As Inspect_WeekReport

        Public InspectConference As InspectConference

        Public InspectMemo As InspectMemo

        Public InspectScheme As InspectScheme

        Public ProgramInfomation As ProgramInfomation

        Public TunnelInfomation As TunnelInfomation

        Public ConstructInfo As ConstructInfo

        Public ConstructMethod As ConstructMethod

        Public ProgramStatus As ProgramStatus

        Public BuildDig As BuildDig

        Public Underprop As Underprop

        Public AdminBlock As AdminBlock

        Public UserBlock As UserBlock

        Public AdminUnderProp As AdminUnderProp

        Public UserUnderProp As UserUnderProp

        Public Tunnel_WayInfo As tunnel_WayInfo
        Public tunnel_Item As tunnel_Item

        Public Tunnel_Data As tunnel_Data

        Public Tunnel_RingInfo As tunnel_RingInfo

        Public SMS_SendSMS As SMS_SendSMS
        Public ExpertAnalyseDoc As ExpertAnalyseDoc

        Public exlDataSetting As exlDataSetting

        'downgrade use old table , and set value for the table
        Public NewInspectAdvice As NewInspectAdvice
        Public NewInspectDiary As NewInspectDiary
        Public NewInspectNotion As NewInspectNotion
        Public NewInspectStaggeredSummary As NewInspectStaggeredSummary
        Public NewInspectSumupReport As NewInspectSumupReport
        ' End of inspect Notion

        Public NewDiggingStatus As NewDiggingStatus
        Public ProjectBasicInfo As ProjectBasicInfo
        Public MineDig As MineDig

        Public DiggingProgressInfo As DiggingProgressInfo
        Public SupportData As SupportData
        ''' <summary>
        ''' The field spelled MineByPeple holds a MineByPeople object. The constructor assigns it
        ''' without the Me. prefix, which still targets this instance.
        ''' </summary>
        Public MineByPeple As MineByPeople

        Public ShieldRing As ShieldRing
        Public RelationOfTopWallPoint As RelationOfTopWallPoint
        Public ConstructSimulation As ConstructSimulation

        ''' <summary>
        ''' Backing field for LocalLogin. Because it is Public Shared it can also be written
        ''' directly, with the same effect as the property, since the setter only stores the value.
        ''' </summary>
        Public Shared _locallogin As String


        ''' <summary>
        ''' Entity classes compare this to "1" or "2". Either value routes their reads through
        ''' StationWo to the remote service; any other value, Nothing included, sends reads to the
        ''' local data layer.
        ''' </summary>
        Public Shared Property LocalLogin As String
            Get
                Return _locallogin
            End Get

            Set(value As String)
                _locallogin = value
            End Set
        End Property
        'monitor conn

        Public Shared Syn_table As Syn_table

        Private Shared _baseobject As WSobject

        ''' <summary>
        ''' Path segment placed between the host and /dataService/DataService.asmx when a client URL
        ''' is built.
        ''' </summary>
        Private Shared _wapurl As String

        Public Shared Property WapUrl As String
            Get
                Return _wapurl
            End Get

            Set(value As String)
                _wapurl = value
            End Set
        End Property

        ''' <summary>
        ''' Backing fields for IP, UserName, Pwd and DataBase. The properties only store and return
        ''' them, with no checks.
        ''' </summary>
        Private Shared _ip As String

        Private Shared _username As String

        Private Shared _pwd As String

        Private Shared _database As String

        ''' <summary>
        ''' Creates each entity object against cnnString and, for nearly all of them, sets
        ''' BLLInstance to this holder so the object can reach sibling entities through it. The
        ''' constructors run one after another, so an exception in any of them aborts construction
        ''' and leaves later fields unset.
        ''' </summary>
        Public Sub New(ByVal cnnString As String)
            Me.Tunnel_WayInfo = New tunnel_WayInfo(cnnString)
            Me.Tunnel_WayInfo.BLLInstance = Me

            Me.tunnel_Item = New tunnel_Item(cnnString)
            Me.tunnel_Item.BLLInstance = Me

            Me.Tunnel_Data = New tunnel_Data(cnnString)
            Me.Tunnel_Data.BLLInstance = Me

            Me.Tunnel_RingInfo = New tunnel_RingInfo(cnnString)
            Me.Tunnel_RingInfo.BLLInstance = Me

            Me.Inspect_MonthReport = New Inspect_MonthReport(cnnString)
            Me.Inspect_MonthReport.BLLInstance = Me

            Me.Inspect_WeekReport = New Inspect_WeekReport(cnnString)
            Me.Inspect_WeekReport.BLLInstance = Me

            Me.InspectConference = New InspectConference(cnnString)
            Me.InspectConference.BLLInstance = Me

            Me.InspectMemo = New InspectMemo(cnnString)
            Me.InspectMemo.BLLInstance = Me

            Me.InspectScheme = New InspectScheme(cnnString)
            Me.InspectScheme.BLLInstance = Me

            Me.AlertSetting = New AlertSetting(cnnString)
            Me.AlertSetting.BLLInstance = Me

            Me.AnalyseTable = New AnalyseTable(cnnString)
            Me.AnalyseTable.BLLInstance = Me

            Me.BolsterInfo = New BolsterInfo(cnnString)
            Me.BolsterInfo.BLLInstance = Me

            Me.ConferenceInfo = New ConferenceInfo(cnnString)
            Me.ConferenceInfo.BLLInstance = Me

            Me.CurveColor = New CurveColor(cnnString)
            Me.CurveColor.BLLInstance = Me

            Me.GatherDataTables = New GatherDataTables(cnnString)
            Me.GatherDataTables.BLLInstance = Me

            Me.GatherTable = New GatherTable(cnnString)
            Me.GatherTable.BLLInstance = Me

            Me.GatherTableData = New GatherTableData(cnnString)
            Me.GatherTableData.BLLInstance = Me

            Me.GatherTableField = New GatherTableField(cnnString)
            Me.GatherTableField.BLLInstance = Me

            Me.LocateSurveryItem = New LocateSurveryItem(cnnString)
            Me.LocateSurveryItem.BLLInstance = Me

            Me.ProgramInfo = New ProgramInfo(cnnString)
            Me.ProgramInfo.BLLInstance = Me

            Me.ProgramOrgInfo = New ProgramOrgInfo(cnnString)
            Me.ProgramOrgInfo.BLLInstance = Me

            Me.SlantStatus = New SlantStatus(cnnString)
            Me.SlantStatus.BLLInstance = Me

            Me.Supervising_MonthReport = New Supervising_MonthReport(cnnString)
            Me.Supervising_MonthReport.BLLInstance = Me

            Me.Supervising_Note = New Supervising_Note(cnnString)
            Me.Supervising_Note.BLLInstance = Me

            Me.SupervisingProject_Order = New SupervisingProject_Order(cnnString)
            Me.SupervisingProject_Order.BLLInstance = Me

            Me.SurveryData = New SurveryData(cnnString)
            Me.SurveryData.BLLInstance = Me

            Me.SurveryGroup = New SurveryGroup(cnnString)
            Me.SurveryGroup.BLLInstance = Me

            Me.SurveryItemNameDefine = New SurveryItemNameDefine(cnnString)
            Me.SurveryItemNameDefine.BLLInstance = Me

            Me.SurveryLocate = New SurveryLocate(cnnString)
            Me.SurveryLocate.BLLInstance = Me

            Me.SurveryPoint = New SurveryPoint(cnnString)
            Me.SurveryPoint.BLLInstance = Me

            Me.SurveryTime = New SurveryTime(cnnString)
            Me.SurveryTime.BLLInstance = Me

            Me.SurveyItem = New SurveyItem(cnnString)
            Me.SurveyItem.BLLInstance = Me

            Me.SurveyLog = New SurveyLog(cnnString)
            Me.SurveyLog.BLLInstance = Me

            Me.SurveyLogForSZ = New SurveyLogForSZ(cnnString)
            Me.SurveyLogForSZ.BLLInstance = Me

            Me.SurveyWorkLog = New SurveyWorkLog(cnnString)
            Me.SurveyWorkLog.BLLInstance = Me

            ' SyncFieldsMap, SyncItem and SyncRows are the only entities whose BLLInstance is not
            ' set here.
            Me.SyncFieldsMap = New SyncFieldsMap(cnnString)

            Me.SyncItem = New SyncItem(cnnString)

            Me.SyncRows = New SyncRows(cnnString)

            Me.SystemSettings = New SystemSettings(cnnString)
            Me.SystemSettings.BLLInstance = Me

            Me.TaskFact = New TaskFact(cnnString)
            Me.TaskFact.BLLInstance = Me

            Me.TaskPlan = New TaskPlan(cnnString)
            Me.TaskPlan.BLLInstance = Me

            Me.TaskSort = New TaskSort(cnnString)
            Me.TaskSort.BLLInstance = Me

            Me.TBMRingInfo = New TBMRingInfo(cnnString)
            Me.TBMRingInfo.BLLInstance = Me

            Me.TBMSurveryData = New TBMSurveryData(cnnString)
            Me.TBMSurveryData.BLLInstance = Me

            Me.TBMSurveryItem = New TBMSurveryItem(cnnString)
            Me.TBMSurveryItem.BLLInstance = Me

            Me.ConvergenceInfo = New ConvergenceInfo(cnnString)
            Me.ConvergenceInfo.BLLInstance = Me

            Me.PositionInfo = New PositionInfo(cnnString)
            Me.PositionInfo.BLLInstance = Me

            Me.TunnelInfo = New TunnelInfo(cnnString)
            Me.TunnelInfo.BLLInstance = Me

            Me.ProgramInfomation = New ProgramInfomation(cnnString)
            Me.ProgramInfomation.BLLInstance = Me

            Me.TunnelInfomation = New TunnelInfomation(cnnString)
            Me.TunnelInfomation.BLLInstance = Me

            Me.ConstructInfo = New ConstructInfo(cnnString)
            Me.ConstructInfo.BLLInstance = Me

            Me.ConstructMethod = New ConstructMethod(cnnString)
            Me.ConstructMethod.BLLInstance = Me

            Me.ProgramStatus = New ProgramStatus(cnnString)
            Me.ProgramStatus.BLLInstance = Me

            Me.BuildDig = New BuildDig(cnnString)
            Me.BuildDig.BLLInstance = Me

            Me.Underprop = New Underprop(cnnString)
            Me.Underprop.BLLInstance = Me

            Me.SMS_SendSMS = New SMS_SendSMS(cnnString)
            Me.SMS_SendSMS.BLLInstance = Me


            'block

            Me.AdminBlock = New AdminBlock(cnnString)
            Me.AdminBlock.BLLInstance = Me

            Me.UserBlock = New UserBlock(cnnString)
            Me.UserBlock.BLLInstance = Me

            'underprop

            Me.AdminUnderProp = New AdminUnderProp(cnnString)
            Me.AdminUnderProp.BLLInstance = Me

            Me.UserUnderProp = New UserUnderProp(cnnString)
            Me.UserUnderProp.BLLInstance = Me

            Me.ExpertAnalyseDoc = New ExpertAnalyseDoc(cnnString)
            Me.ExpertAnalyseDoc.BLLInstance = Me

            Me.exlDataSetting = New exlDataSetting(cnnString)
            Me.exlDataSetting.BLLInstance = Me

            Me.NewInspectAdvice = New NewInspectAdvice(cnnString)
            Me.NewInspectAdvice.BLLInstance = Me

            Me.NewInspectDiary = New NewInspectDiary(cnnString)
            Me.NewInspectDiary.BLLInstance = Me

            Me.NewInspectNotion = New NewInspectNotion(cnnString)
            Me.NewInspectNotion.BLLInstance = Me

            Me.NewInspectStaggeredSummary = New NewInspectStaggeredSummary(cnnString)
            Me.NewInspectStaggeredSummary.BLLInstance = Me

            Me.NewInspectSumupReport = New NewInspectSumupReport(cnnString)
            Me.NewInspectSumupReport.BLLInstance = Me

            Me.NewDiggingStatus = New NewDiggingStatus(cnnString)
            Me.NewDiggingStatus.BLLInstance = Me

            Me.ProjectBasicInfo = New ProjectBasicInfo(cnnString)
            Me.ProjectBasicInfo.BLLInstance = Me

            Me.MineDig = New MineDig(cnnString)
            Me.MineDig.BLLInstance = Me

            Me.DiggingProgressInfo = New DiggingProgressInfo(cnnString)
            Me.DiggingProgressInfo.BLLInstance = Me

            MineByPeple = New MineByPeople(cnnString)
            MineByPeple.BLLInstance = Me

            Me.ShieldRing = New ShieldRing(cnnString)
            Me.ShieldRing.BLLInstance = Me

            Me.RelationOfTopWallPoint = New RelationOfTopWallPoint(cnnString)
            Me.RelationOfTopWallPoint.BLLInstance = Me

            Me.ConstructSimulation = New ConstructSimulation(cnnString)
            Me.ConstructSimulation.BLLInstance = Me

            Me.SupportData = New SupportData(cnnString)
            Me.SupportData.BLLInstance = Me

            ' Syn_table is Shared, so every new SharedBLL replaces the single instance and
            ' repoints its BLLInstance at the newest holder, for all holders in the process.
            Syn_table = New Syn_table(cnnString)
            Syn_table.BLLInstance = Me
        End Sub

        ''' <summary>
        ''' Cached client behind StationWo. Nothing means the next read of StationWo builds and logs
        ''' in a fresh one.
        ''' </summary>
        Private Shared _stationWo As WSobject = Nothing


        ''' <summary>
        ''' Returns the process-wide service client, creating it on first use from IP, WapUrl,
        ''' UserName, Pwd and DataBase, so those must already be set. Later reads may log in again
        ''' before returning.
        ''' </summary>
        Public Shared Property StationWo As WSobject
            Get
                If (_stationWo Is Nothing) Then
                    Dim url = "http://" + IP + "/" + WapUrl + "/dataService/DataService.asmx"
                    _stationWo = New WSobject(url, True)
                    _stationWo.login(UserName, Pwd)
                    _stationWo.siteDatabase = DataBase
                    ' This early return does not set _statime, which is still 0. The next read
                    ' therefore sees curtime minus 0 far above interval and logs in once more, and
                    ' that second login is what starts the 20-minute clock.
                    Return _stationWo
                End If
                ' Compared in ticks, the same unit as interval.
                Dim dt As DateTime = DateTime.Now
                Dim curtime As Long = dt.Ticks
                ' Logs in again when more than interval ticks have passed since the last timed
                ' login, or when DataBase has changed since the client was last pointed at a site.
                ' Both conditions are checked on every access.
                If ((curtime - _statime) > interval Or _stationWo.siteDatabase <> DataBase) Then
                    ' Logs in again on the existing client rather than building a new one, so a
                    ' changed IP or WapUrl is not picked up here. Only clearing _stationWo,
                    ' through Staconnstring or the setter, rebuilds the URL.
                    _stationWo.login(UserName, Pwd)
                    _stationWo.siteDatabase = DataBase
                    ' Restarts the interval; a login caused only by a DataBase change also resets
                    ' it.
                    _statime = curtime
                End If
                Return _stationWo
            End Get
            Set(ByVal value As WSobject)
                ' Assigning Nothing forces a rebuild and fresh login on the next read. Assigning a
                ' client leaves _statime unchanged, so the interval check applies to it from the
                ' last timed login.
                _stationWo = value
            End Set
        End Property

        ''' <summary>
        ''' Second cached client, separate from _stationWo, used only by StationWoForSetting.
        ''' </summary>
        Private Shared _stationWoForSetting As WSobject = Nothing


        ''' <summary>
        ''' Returns a client whose siteDatabase is switched to station on every read. db_ip and
        ''' db_wapurl only shape the URL on the first read; every later read reuses that first
        ''' client whatever address arguments are passed.
        ''' </summary>
        Public Shared Property StationWoForSetting(ByVal station As String, db_ip As String, db_wapurl As String) As WSobject
            Get
                If (_stationWoForSetting Is Nothing) Then
                    Dim url = "http://" + db_ip + "/" + db_wapurl + "/dataService/DataService.asmx"
                    _stationWoForSetting = New WSobject(url, True)
                    ' Logs in with the same shared UserName and Pwd as StationWo. Unlike
                    ' StationWo, this client has no timed re-login.
                    _stationWoForSetting.login(UserName, Pwd)
                    _stationWoForSetting.siteDatabase = station
                Else
                    ' Only the target database changes here, with no new login.
                    _stationWoForSetting.siteDatabase = station
                End If

                Return _stationWoForSetting
            End Get
            Set(ByVal value As WSobject)
                _stationWoForSetting = value
            End Set
        End Property

        Private Shared _svrtime As Long = 0

        ''' <summary>
        ''' Ticks of the last timed login in StationWo. It stays 0 until the second read of
        ''' StationWo.
        ''' </summary>
        Private Shared _statime As Long = 0

        Public Shared Property Staconnstring As String
            Get
                Return _staconnstring
            End Get
            Set(ByVal value As String)
                _staconnstring = value
                ' Dropping the cached client makes the next StationWo read build a new URL and log
                ' in with the current IP, WapUrl, credentials and DataBase.
                _stationWo = Nothing
            End Set
        End Property

        Private Shared _staconnstring As String = Nothing

        ''' <summary>
        ''' At 10,000,000 ticks per second, 12,000,000,000 ticks is 1,200 seconds, that is 20
        ''' minutes. Long holds this value, which is beyond the range of Integer.
        ''' </summary>
        Private Shared interval As Long = 12000000000 'ticks for 20 minites

        ''' <summary>
        ''' Host part of the service URL. Changing it has no effect on an already built StationWo
        ''' client until that client is cleared.
        ''' </summary>
        Public Shared Property IP As String
            Get
                Return _ip
            End Get
            Set(ByVal value As String)
                _ip = value
            End Set
        End Property

        ''' <summary>
        ''' UserName and Pwd are read at every StationWo and StationWoForSetting login, including
        ''' timed re-logins, so changes take effect at the next login.
        ''' </summary>
        Public Shared Property UserName As String
            Get
                Return _username
            End Get
            Set(ByVal value As String)
                _username = value
            End Set
        End Property

        Public Shared Property Pwd As String
            Get
                Return _pwd
            End Get
            Set(ByVal value As String)
                _pwd = value
            End Set
        End Property

        ''' <summary>
        ''' Compared against the client's siteDatabase on every StationWo read. A change triggers a
        ''' login and retargets the client.
        ''' </summary>
        Public Shared Property DataBase As String
            Get
                Return _database
            End Get
            Set(ByVal value As String)
                _database = value
            End Set
        End Property

        ''' <summary>
        ''' Writes obj with BinaryFormatter into an in-memory stream and returns the bytes. obj and
        ''' everything it references must be of serializable types, otherwise Serialize throws.
        ''' </summary>
        Public Shared Function Serializer(ByVal obj As Object) As Byte()
            Dim ms As New IO.MemoryStream()
            Dim mFormatter As System.Runtime.Serialization.IFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            mFormatter.Serialize(ms, obj)
            ' ToArray copies the whole written buffer regardless of the stream position, so the
            ' result holds exactly the serialized bytes.
            Dim re = ms.ToArray()
            ms.Close()
            Return re
        End Function
    End Class

End Namespace
