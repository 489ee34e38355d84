-- StationDAL database schema (T-SQL)
CREATE TABLE AdminBlock (
    AdminBlockID uniqueidentifier PRIMARY KEY,
    layerID int,
    BlockID int,
    AbidanceTime nvarchar(50),
    Remark nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE AdminUnderProp (
    AdminUnderPropID uniqueidentifier PRIMARY KEY,
    LayerID int,
    UnderPropID int,
    AbidanceTime nvarchar(255),
    Remark nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE AlertSetting (
    AlertSettingID uniqueidentifier PRIMARY KEY,
    AlertSettingName nvarchar(50),
    UpperLimitAlertValue decimal(18,4),
    LowerLimitAlertValue decimal(18,4),
    UpperLimitPreAlertValue decimal(18,4),
    LowerLimitPreAlertValue decimal(18,4),
    AlertSettingRemark nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE AnalyseTable (
    WeekNum nvarchar(50),
    AnalyseTableID uniqueidentifier PRIMARY KEY,
    ProjectLeader nvarchar(20),
    ReportWrite nvarchar(20),
    StartTime datetime,
    EndTime datetime,
    StatusNote ntext,
    BuildingAnalysing ntext,
    PipelineAnalysing ntext,
    OtherAnalysings ntext,
    Exception_Analysings ntext,
    QualityProblem ntext,
    Advices ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE BolsterInfo (
    BolsterID uniqueidentifier PRIMARY KEY,
    BolsterType nvarchar(50),
    BolsterName nvarchar(20),
    BolsterX float,
    BolsterY float,
    BolsterZ float,
    BolsterR float,
    AxesForce nvarchar(50),
    StartTime datetime,
    EndTime datetime,
    BolsterMemo ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE BuildDig (
    BuildDigID uniqueidentifier PRIMARY KEY,
    BID int,
    BuildStatus int,
    StartDate datetime,
    EndDate datetime,
    AbidanceTime nvarchar(200),
    MEMO nvarchar(200),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE ConferenceInfo (
    ConferenceInfoID uniqueidentifier PRIMARY KEY,
    ConferenceNum nvarchar(100),
    ConferenceName nvarchar(255),
    Time datetime,
    ConferenceType nvarchar(100),
    Content ntext,
    Memo nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE ConstructInfo (
    ConstructInfoID uniqueidentifier PRIMARY KEY,
    ProjectName nvarchar(255),
    MethodName nvarchar(255),
    FieldName nvarchar(255),
    FieldValue nvarchar(255),
    FieldValueType nvarchar(255),
    [Index] int,
    Remark nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE ConstructMethod (
    ConstructMethodID uniqueidentifier PRIMARY KEY,
    MethodName nvarchar(255),
    MethodTypeName nvarchar(255),
    Remark nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE ConstructSimulation (
    ID uniqueidentifier PRIMARY KEY,
    Data ntext,
    Time datetime,
    Memo nvarchar(200),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE ConvergenceInfo (
    id uniqueidentifier,
    NumberLoop nvarchar(50),
    idPoint uniqueidentifier,
    PointValue int,
    X int,
    Y int,
    Z int,
    Memo ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE CurveColor (
    CurveColorID uniqueidentifier PRIMARY KEY,
    CurveColorName nvarchar(50),
    CurveColorValue nvarchar(6),
    CurveColorRemark nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE DiggingProgressInfo (
    ID uniqueidentifier PRIMARY KEY,
    FieldName nvarchar(100),
    KeyValue nvarchar(200),
    SecValue nvarchar(200),
    SpecialValue ntext,
    SectionName nvarchar(50),
    RegionName nvarchar(50),
    RepositType nvarchar(50),
    DateAndTime datetime,
    Visible smallint,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE exlDataSetting (
    exlDataId uniqueidentifier PRIMARY KEY,
    SurveyItemNameId uniqueidentifier,
    exlSettingId int,
    FreshTime bigint,
    FreshType int
)
GO
CREATE TABLE ExpertAnalyseDoc (
    ExpertAnalyseDocID uniqueidentifier PRIMARY KEY,
    DocNum nvarchar(50),
    DocKeyWord nvarchar(50),
    DocDateTime datetime,
    DocSummary nvarchar(255),
    DocContent ntext,
    DocWriter nvarchar(50),
    DocType nvarchar(50),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE GatherDataTables (
    GatherDataTablesID uniqueidentifier PRIMARY KEY,
    GatherTableID uniqueidentifier,
    DataBaseName nvarchar(50),
    DatasDateTime datetime,
    CreateTime datetime,
    Comment nvarchar(500),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE GatherTable (
    GatherTableID uniqueidentifier PRIMARY KEY,
    GatherTableName nvarchar(100),
    XSLFileName nvarchar(250),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE GatherTableData (
    GatherTableDataID uniqueidentifier PRIMARY KEY,
    GatherDataTablesID uniqueidentifier,
    FieldDataTypeID int,
    Row int,
    FieldData nvarchar(500),
    CssClassName nvarchar(50),
    FieldDataUrl nvarchar(500),
    OnMouseOverUrl nvarchar(500),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE GatherTableField (
    GatherTableFieldID uniqueidentifier PRIMARY KEY,
    GatherTableID uniqueidentifier,
    GatherFieldName nvarchar(200),
    ColumnNumber int,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE Inspect_MonthReport (
    ReportID uniqueidentifier PRIMARY KEY,
    ReportNum nvarchar(100),
    ReportWirter nvarchar(255),
    Time datetime,
    ReportContent ntext,
    Memo nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE Inspect_WeekReport (
    WeekNum nvarchar(50),
    AnalyseTableID uniqueidentifier PRIMARY KEY,
    ProjectLeader nvarchar(20),
    ReportWrite nvarchar(20),
    StartTime datetime,
    StatusNote ntext,
    BuildingAnalysing ntext,
    PipelineAnalysing ntext,
    OtherAnalysings ntext,
    Exception_Analysings ntext,
    QualityProblem ntext,
    Advices ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE InspectConference (
    ConferenceInfoID uniqueidentifier PRIMARY KEY,
    ConferenceNum nvarchar(100),
    ConferenceName nvarchar(255),
    Time datetime,
    ConferenceType nvarchar(100),
    Content ntext,
    Memo nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE InspectMemo (
    MemoID uniqueidentifier PRIMARY KEY,
    MemoNum nvarchar(50),
    ProjectName nvarchar(250),
    HostComp nvarchar(250),
    RecieveComp nvarchar(250),
    MemoOrigin nvarchar(255),
    MemoContent ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE InspectScheme (
    SchemeID uniqueidentifier PRIMARY KEY,
    SchemeName nvarchar(250),
    SchemeNum nvarchar(50),
    SchemeContent ntext,
    SchemeMemo nvarchar(250),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE LocateSurveryItem (
    LocateSurveryItem uniqueidentifier PRIMARY KEY,
    SurveryLocateID uniqueidentifier,
    SurveryItemID uniqueidentifier,
    AlertSettingID uniqueidentifier,
    SurveryItemNameDefine uniqueidentifier,
    DetailledName nvarchar(250),
    DetailledAtribuites nvarchar(250),
    Dimension nvarchar(50),
    Remark nvarchar(250),
    StanderdPoint nvarchar(50),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE MineByPeople (
    MineDigID uniqueidentifier PRIMARY KEY,
    AreaID int,
    BlockID int,
    BeginDig float,
    FirstUnderProp float,
    SecondLiner float,
    TemporaryUnderProp float,
    UpArch float,
    PreventWater float,
    Time datetime,
    BackUpOne float,
    BackUpTwo float,
    Remark nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE MineDig (
    MineDigID uniqueidentifier PRIMARY KEY,
    AreaID int,
    BlockID int,
    BeginDig int,
    FirstUnderProp int,
    SecondLiner int,
    TemporaryUnderProp int,
    UpArch int,
    PreventWater int,
    Time datetime,
    BackUpOne int,
    BackUpTwo int,
    HandMessage nchar(255),
    Remark nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE NewDiggingStatus (
    DiggingStatusID uniqueidentifier PRIMARY KEY,
    nvchrNum nvarchar(100),
    dtTime datetime,
    nvchrWriter nvarchar(50),
    ntxtContent ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE NewInspectAdvice (
    InspectAdviceID uniqueidentifier PRIMARY KEY,
    nvchrNum nvarchar(100),
    dtTime datetime,
    nvchrWriter nvarchar(50),
    ntxtContent ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE NewInspectDiary (
    InspectDiaryID uniqueidentifier PRIMARY KEY,
    nvchrNum nvarchar(100),
    dtTime datetime,
    nvchrWriter nvarchar(50),
    ntxtContent ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE NewInspectNotion (
    InspectNotionID uniqueidentifier PRIMARY KEY,
    nvchrNum nvarchar(100),
    nvchrTheme nvarchar(255),
    dtTime datetime,
    nvchrWriter nvarchar(50),
    ntxtContent ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE NewInspectStaggeredSummary (
    InspectStaggeredSummaryID uniqueidentifier PRIMARY KEY,
    nvchrNum nvarchar(100),
    dtTime datetime,
    nvchrWriter nvarchar(50),
    ntxtContent ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE NewInspectSumupReport (
    InspectSumupReportID uniqueidentifier PRIMARY KEY,
    nvchrNum nvarchar(100),
    dtTime datetime,
    nvchrWriter nvarchar(50),
    ntxtContent ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE PositionInfo (
    id uniqueidentifier,
    Length nvarchar(50),
    Width nvarchar(50),
    Area nvarchar(50),
    Depth nvarchar(50),
    LevelDistance nvarchar(50),
    BascForm nvarchar(50),
    AroundForm nvarchar(50),
    ShoringForm nvarchar(50),
    BolsterCount nvarchar(50),
    UprightnessDistance nvarchar(50),
    InterDepth nvarchar(50),
    TunnelDia nvarchar(50),
    Memo ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE ProgramInfo (
    ProgramID uniqueidentifier PRIMARY KEY,
    ProgramName nvarchar(255),
    ProgramAddr nvarchar(255),
    LayoutComp nvarchar(255),
    DesignComp nvarchar(255),
    BuildComp nvarchar(255),
    ConstructComp nvarchar(255),
    SupervisingComp nvarchar(255),
    InspectComp nvarchar(255),
    FitmentComp nvarchar(255),
    StartDate datetime,
    EndDate datetime,
    ProgramType nvarchar(255),
    FenceStyle nvarchar(255),
    SustainStyle nvarchar(255),
    SteelSustainModel nvarchar(255),
    ConcreteSustainSize nvarchar(255),
    SustainCount nvarchar(255),
    BaseShape nvarchar(255),
    DugMode nvarchar(255),
    DugDepth nvarchar(255),
    BaseArea nvarchar(255),
    DugBulk nvarchar(255),
    GrubMode nvarchar(255),
    TBM nvarchar(255),
    PipepieceMode nvarchar(255),
    InstallMethod nvarchar(255),
    BuryDepth nvarchar(255),
    TunnelDia nvarchar(255),
    TunnelLength nvarchar(255),
    SectionShape nvarchar(255),
    RingCount nvarchar(255),
    Memo nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE ProgramInfomation (
    ProgramID uniqueidentifier PRIMARY KEY,
    ProgramName nvarchar(255),
    ProgramStatus nvarchar(255),
    ProgramAddr nvarchar(255),
    BuildComp nvarchar(255),
    DesignComp nvarchar(255),
    SupervisingComp nvarchar(255),
    ConstructComp nvarchar(255),
    InspectComp nvarchar(255),
    StartDate datetime,
    EndDate datetime,
    BMainStructureType nvarchar(255),
    DownStructureCount nvarchar(255),
    BaseShape nvarchar(255),
    StationShape nvarchar(255),
    StationLength1 nvarchar(255),
    StationLength2 nvarchar(255),
    StationLength3 nvarchar(255),
    StationLength4 nvarchar(255),
    StationLength5 nvarchar(255),
    StationLength6 nvarchar(255),
    StationLength7 nvarchar(255),
    StationLength8 nvarchar(255),
    StationArea nvarchar(255),
    FenceStyle nvarchar(255),
    FencePly nvarchar(255),
    FenceDepth nvarchar(255),
    SustainStyle nvarchar(255),
    SustainCount nvarchar(255),
    DugWay nvarchar(255),
    DugDepth nvarchar(255),
    DugBulk nvarchar(255),
    MEMO nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE ProgramOrgInfo (
    ProgramOrgInfoID uniqueidentifier PRIMARY KEY,
    CompName nvarchar(255),
    CompType nvarchar(255),
    CompAddr nvarchar(255),
    CompTel nvarchar(255),
    CompLeader nvarchar(255),
    CompLeaderTel nvarchar(255),
    Memo nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE ProgramStatus (
    ProgramStatusID uniqueidentifier PRIMARY KEY,
    ProjectName nvarchar(255),
    ProgramAddr nvarchar(255),
    BuildComp nvarchar(255),
    DesignComp nvarchar(255),
    SupervisingComp nvarchar(255),
    ConstructComp1 nvarchar(255),
    InspectComp nvarchar(255),
    StartDate datetime,
    EndDate datetime,
    ConstructComp nvarchar(255),
    ConstructInfoID uniqueidentifier,
    ConstructMethodID uniqueidentifier,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE ProjectBasicInfo (
    ID uniqueidentifier PRIMARY KEY,
    FieldName nvarchar(100),
    KeyValue nvarchar(200),
    SecValue nvarchar(200),
    GroupName nvarchar(50),
    RepositType nvarchar(50),
    DefaultValueList nvarchar(300),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE RelationOfTopWallPoint (
    relationId uniqueidentifier PRIMARY KEY,
    groupId uniqueidentifier,
    pointId uniqueidentifier,
    freshType smallint,
    freshTime bigint
)
GO
CREATE TABLE ShieldRing (
    ShieldRingId uniqueidentifier PRIMARY KEY,
    ProjectNum nvarchar(50),
    sDate datetime,
    DayCount int,
    LossPercent float,
    FinishRingCount int,
    KerfRingNum int,
    SurveryPointId uniqueidentifier,
    CenterInterDepth float,
    SlitDisgn float,
    SlitFactSurvery float,
    KerfPlaneWarp float,
    KerfHighWarp float,
    FaceDustPressure float,
    AdvanceSpeed float,
    PropRev float,
    ExcavatedQuantity float,
    LocateSurveryItem uniqueidentifier,
    DigLineName nvarchar(255),
    note ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE ShieldSetup (
    ShieldSetupId uniqueidentifier PRIMARY KEY,
    ProjectNum nvarchar(50),
    ProjectName nvarchar(255),
    Type nvarchar(50),
    DigLineName nvarchar(255),
    ShieldMachineNum nvarchar(255),
    WholeRingCount int,
    CenterInterUpLimit float,
    CenterInterDownLimit float,
    WholeChargeCompany nvarchar(255),
    InspectCompany nvarchar(255),
    WardshipCompany nvarchar(255),
    EnterDate datetime,
    EnterReinforceCompany nvarchar(255),
    EnterReinforceWay nvarchar(255),
    OutDate datetime,
    OutReinforceCompany nvarchar(255),
    OutReinforceWay nvarchar(255),
    note ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SlantStatus (
    SlantStatusID uniqueidentifier PRIMARY KEY,
    SlantStatus ntext,
    SlantDepth int,
    BraceLocation int,
    HoleTopDisplacement int,
    SurveryTimeID uniqueidentifier,
    SurveryGroup uniqueidentifier,
    Time datetime,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SMS_SendSMS (
    SMSID uniqueidentifier PRIMARY KEY,
    ReceivedNum nvarchar(50),
    Message nchar(10),
    Status int,
    PoolTime datetime,
    SendTime datetime,
    Received nvarchar(50),
    UID nvarchar(50),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE Supervising_MonthReport (
    ReportID uniqueidentifier PRIMARY KEY,
    ReportNum nvarchar(100),
    ReportWriter nvarchar(255),
    Time datetime,
    ReportContent ntext,
    Memo nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE Supervising_Note (
    Supervising_NoteID uniqueidentifier PRIMARY KEY,
    NoteNum nvarchar(255),
    NoteTitle nvarchar(255),
    Time datetime,
    NoteContent ntext,
    Memo nvarchar(255),
    FreshType int,
    StartTime datetime,
    EndTime datetime,
    FreshTime bigint
)
GO
CREATE TABLE SupervisingProject_Order (
    OrderID uniqueidentifier PRIMARY KEY,
    OrderNum nvarchar(100),
    OrderSubject nvarchar(255),
    Time datetime,
    SendOutComp nvarchar(255),
    ReceiveComp nvarchar(255),
    MakeCopyComp nvarchar(255),
    Content ntext,
    Memo nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SupportData (
    supportId uniqueidentifier PRIMARY KEY,
    supportName nvarchar(50),
    supportType nvarchar(50),
    supportValue decimal(18,4),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SurveryData (
    SurveryDataID uniqueidentifier PRIMARY KEY,
    SurveryPointID uniqueidentifier,
    SurveryTimeID uniqueidentifier,
    SurveryPointIntValue int,
    SurveryPointDecimalValue decimal(18,4),
    SurveryPointStringValue nvarchar(500),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SurveryGroup (
    SurveryGroup uniqueidentifier PRIMARY KEY,
    SurveryGroupName nvarchar(50),
    LocateSurveryItem uniqueidentifier,
    SurveryGroupInitialDepth decimal(18,4),
    SurveryGroupInterval decimal(18,4),
    AlertSettingID uniqueidentifier,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SurveryItemNameDefine (
    SurveryItemNameDefine uniqueidentifier PRIMARY KEY,
    DefinePointName nvarchar(50),
    DefinePointZ nvarchar(50),
    DefineGroupX nvarchar(50),
    DefineGroupY nvarchar(50),
    DefineGroupInitialDepth nvarchar(50),
    DefineCurrentVary nvarchar(50),
    DefineTotalVary nvarchar(50),
    DefineCurrentValue nvarchar(50),
    DefinePrevValue nvarchar(50),
    DefineGroupName nvarchar(50),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SurveryLocate (
    SurveryLocateID uniqueidentifier PRIMARY KEY,
    SurveryLocateName nvarchar(50),
    SurveryLocateRemark nvarchar(255),
    ColumIndex int,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SurveryPoint (
    SurveryPointID uniqueidentifier PRIMARY KEY,
    SurveryPointName nvarchar(50),
    SurveryPointX decimal(18,4),
    SurveryPointY decimal(18,4),
    SurveryGroup uniqueidentifier,
    SurveryPointZ decimal(18,4),
    Eccentricity decimal(18,4),
    AlertSettingID uniqueidentifier,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SurveryTime (
    SurveryTimeID uniqueidentifier PRIMARY KEY,
    SurveryTime datetime,
    RingNumber decimal(18,4),
    SurveryCount int,
    SurveryTimeRemark nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SurveyItem (
    SurveryItemID uniqueidentifier PRIMARY KEY,
    SurveryItemName nvarchar(40),
    CurveColorID uniqueidentifier,
    CurveType int,
    ValueType int,
    SurveryItemRemark nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SurveyLog (
    SurveyLogID uniqueidentifier PRIMARY KEY,
    SurveyDept nvarchar(50),
    SurveyLogWriter nvarchar(10),
    SurveyDeptPrincipal nvarchar(10),
    SurverLogSummary ntext,
    SurverLogProjectStatus ntext,
    SurverLogProjectPic ntext,
    SurverLogSuggest ntext,
    SurverLogMemo char(10),
    SurveryTimeID uniqueidentifier,
    InspectSide nvarchar(10),
    reportNum nvarchar(50),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SurveyLogForSZ (
    SurveyLogForSZID uniqueidentifier PRIMARY KEY,
    SurveyDept nvarchar(50),
    SurveyLogWriter nvarchar(10),
    SurveyDeptPrincipal nvarchar(10),
    SurverLogSummary ntext,
    SurverLogProjectStatus ntext,
    SurverLogProjectPic ntext,
    SurverLogSuggest ntext,
    SurverLogMemo nvarchar(250),
    SurveryTimeID uniqueidentifier,
    LocateSurveryItemID uniqueidentifier,
    AlertFlag smallint,
    LogNum nvarchar(50),
    AlertingPrj nvarchar(20),
    InspectSide nvarchar(10),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SurveyWorkLog (
    SurveyLogID uniqueidentifier PRIMARY KEY,
    SurveyDept nvarchar(50),
    SurveyLogWriter nvarchar(10),
    SurveyDeptPrincipal nvarchar(10),
    SurverLogSummary ntext,
    SurverLogProjectStatus ntext,
    SurverLogProjectPic ntext,
    SurverLogSuggest ntext,
    SurverLogMemo char(10),
    SurveryTimeID uniqueidentifier,
    reportNum nvarchar(50),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE Syn_table (
    TableName varchar(50),
    ServerTime bigint,
    ReceiveServerTime bigint,
    LocalTime bigint,
    SendLocalTime bigint,
    SynType smallint,
    SynOrder smallint,
    KeyFields varchar(200),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SyncFieldsMap (
    SyncFieldsMapID uniqueidentifier PRIMARY KEY,
    SyncItemId uniqueidentifier,
    ServerModelPropertyName nvarchar(255),
    ClientModelPropertyName nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SyncItem (
    SyncItemId uniqueidentifier PRIMARY KEY,
    SyncItemName nvarchar(50),
    ServerClassName nvarchar(255),
    ClientClassName nvarchar(255),
    LastSyncTime datetime,
    SyncOrder int,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SyncRows (
    SyncRows int IDENTITY(1,1) PRIMARY KEY,
    SyncTime datetime,
    OperateType int,
    PKValue uniqueidentifier,
    SyncItemId uniqueidentifier,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE SystemSettings (
    ParamID uniqueidentifier PRIMARY KEY,
    ParamName nvarchar(255),
    ParamValue nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE TaskFact (
    TaskFactID uniqueidentifier PRIMARY KEY,
    TaskDate datetime,
    TaskFactWorkload int,
    TaskFactMemo nvarchar(100),
    TaskPlanID uniqueidentifier,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE TaskPlan (
    TaskPlanID uniqueidentifier PRIMARY KEY,
    TaskPlanName nvarchar(50),
    TaskPlanStartDate datetime,
    TaskPlanFinishDate datetime,
    TaskPlanWorkload int,
    TaskPlanMemo nvarchar(100),
    TaskSortID uniqueidentifier,
    StartTime datetime,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE TaskSort (
    TaskSortID uniqueidentifier PRIMARY KEY,
    TaskSortName nvarchar(10),
    TaskSortMemo nvarchar(10),
    Sequence int,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE TBMRingInfo (
    TBMRingsInfoID uniqueidentifier PRIMARY KEY,
    RingNumber int,
    StartTime datetime,
    EndTime datetime,
    PatchType nvarchar(100),
    Memo nvarchar(255),
    ringId int,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE TBMSurveryData (
    TBMSurveryDataID uniqueidentifier PRIMARY KEY,
    TBMSurveryDataValue float,
    TBMSurveryTime datetime,
    Memo nvarchar(255),
    TBMRingsInfoID uniqueidentifier,
    TBMSurveryItemID uniqueidentifier,
    ringID int,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE TBMSurveryItem (
    TBMSurveryItemID uniqueidentifier PRIMARY KEY,
    TBMSurveryItemName nvarchar(255),
    UpperLimitAlertValue float,
    LowerLimitAlertValue float,
    UpperLimitPreAlertValue float,
    LowerLimitPreAlertValue float,
    MaxValue float,
    Unit nvarchar(100),
    Memo nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE Tunnel_Data (
    RingDataID uniqueidentifier PRIMARY KEY,
    WayID uniqueidentifier,
    SurveryItemID uniqueidentifier,
    RingID int,
    DataValue float,
    SurveryDate nvarchar(250),
    Remark nvarchar(250),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE Tunnel_Item (
    SurveryItemID uniqueidentifier PRIMARY KEY,
    SurveryItemName nvarchar(250),
    Unit char(10),
    UpperLimitAlertValue float,
    UpperLimitPreAlertValue float,
    LowerLimitAlertValue float,
    LowerLimitPreAlertValue float,
    Remark nvarchar(250),
    Image nvarchar(50),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE Tunnel_RingInfo (
    RingInfoID uniqueidentifier PRIMARY KEY,
    WayID uniqueidentifier,
    RingID int,
    StartDate nvarchar(50),
    EndDate nvarchar(50),
    StartTime nvarchar(50),
    EndTime nvarchar(50),
    DateUp nvarchar(50),
    UpUser nvarchar(50),
    Remark nvarchar(250),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE Tunnel_WayInfo (
    WayID uniqueidentifier PRIMARY KEY,
    WayName nvarchar(250),
    SurveryDepartment nvarchar(250),
    Contractor nvarchar(250),
    ProjectManager nvarchar(50),
    WardCompany nvarchar(250),
    WardManager nvarchar(250),
    ProjectName nvarchar(250),
    Remark nvarchar(250),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE TunnelInfo (
    id uniqueidentifier,
    LineName nvarchar(50),
    StartLoopCount int,
    ProcessLoop int,
    LoopCount int,
    Memon ntext,
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE TunnelInfomation (
    TunnelID uniqueidentifier PRIMARY KEY,
    ProgramName nvarchar(255),
    TunnelName nvarchar(255),
    TunnelStatus nvarchar(255),
    TunnelAddr nvarchar(255),
    InspectComp nvarchar(255),
    wardshipComp nvarchar(255),
    TunnelInnerPathway nvarchar(255),
    TunnelOutPathway nvarchar(255),
    DistanceOfTwoTunnel nvarchar(255),
    BuryDepthOfUpTunnel nvarchar(255),
    BuryDepthOfDownTunnel nvarchar(255),
    DisOfStationAndUpTunnel nvarchar(255),
    DisOfStationAndDownTunnel nvarchar(255),
    MEMO nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE Underprop (
    UnderpropID uniqueidentifier PRIMARY KEY,
    UID int,
    UnderpropStatus int,
    StartDate datetime,
    EndDate datetime,
    AbidanceTime nvarchar(200),
    MEMO nvarchar(200),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE UserBlock (
    UserBlockID uniqueidentifier PRIMARY KEY,
    layerID int,
    BlockID int,
    BlockStatus int,
    StartDate datetime,
    EndDate datetime,
    AbidanceTime varchar(50),
    ConstructStatus varchar(50),
    BlockInfo varchar(255),
    Remark nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE UserUnderProp (
    UserUnderPropID uniqueidentifier PRIMARY KEY,
    LayerID int,
    UnderPropID int,
    UnderPropStatus int,
    StartDate datetime,
    EndDate datetime,
    AbidanceTime nvarchar(50),
    ConstructStatus nvarchar(50),
    UnderPropInfo nvarchar(255),
    Remark nvarchar(255),
    FreshType int,
    FreshTime bigint
)
GO
CREATE TABLE cli_groupparams (
    id int
)
GO
CREATE TABLE U_用户组名 (
    用户组名ID int
)
GO
CREATE TABLE 用户类别表 (
    id int
)
GO
CREATE TABLE bll_usertypeandGroup (
    id int
)
GO
CREATE TABLE 用户表 (
    id int,
    uid nvarchar(50)
)
GO
CREATE TABLE U_用户组表 (
    用户ID int,
    用户组名ID int
)
GO
CREATE TABLE cli_grouprole (
    id int
)
GO
CREATE TABLE cli_roleitem (
    id int
)
GO
CREATE TABLE 权限表 (
    权限ID int,
    define int,
    type int,
    leaf nvarchar(10)
)
GO
CREATE TABLE bll_groupPermission (
    groupid int,
    permissionId int
)
GO
CREATE TABLE 工程_工点_分区 (
    所属工点ID int,
    dbname nvarchar(100),
    clientdbname nvarchar(100)
)
GO
CREATE TABLE bll_subcenter (
    id int,
    dynamicDNS nvarchar(100),
    cli_port int
)
GO
CREATE TABLE 工程_项目 (
    项目ID int
)
GO
CREATE TABLE 工程_工点 (
    工点ID int,
    项目ID int,
    subcid int,
    clientdbname nvarchar(100),
    工点数据库 nvarchar(100),
    freshtype int
)
GO
CREATE TABLE bll_userandpermission (
    id int
)
GO
CREATE TABLE syn_deletes (
    id int
)
GO
CREATE VIEW viw_SurveryData AS
SELECT d.SurveryDataID, d.SurveryPointID, d.SurveryTimeID, d.SurveryPointIntValue,
       d.SurveryPointDecimalValue, d.SurveryPointStringValue, d.FreshType, d.FreshTime,
       p.SurveryPointName, p.SurveryGroup, g.SurveryGroupName, g.LocateSurveryItem,
       l.SurveryLocateID, l.DetailledName, t.SurveryTime
FROM SurveryData AS d
INNER JOIN SurveryPoint AS p ON p.SurveryPointID = d.SurveryPointID
INNER JOIN SurveryGroup AS g ON g.SurveryGroup = p.SurveryGroup
INNER JOIN LocateSurveryItem AS l ON l.LocateSurveryItem = g.LocateSurveryItem
INNER JOIN SurveryTime AS t ON t.SurveryTimeID = d.SurveryTimeID
GO
CREATE VIEW View_SurveryDataNew AS
SELECT d.SurveryDataID, d.SurveryPointID, d.SurveryTimeID, d.SurveryPointIntValue,
       d.SurveryPointDecimalValue, d.SurveryPointStringValue, d.FreshType, d.FreshTime,
       p.SurveryPointName, p.SurveryGroup, g.SurveryGroupName, g.LocateSurveryItem,
       l.SurveryLocateID, l.DetailledName, s.SurveryLocateName, t.SurveryTime
FROM SurveryData AS d
INNER JOIN SurveryPoint AS p ON p.SurveryPointID = d.SurveryPointID
INNER JOIN SurveryGroup AS g ON g.SurveryGroup = p.SurveryGroup
INNER JOIN LocateSurveryItem AS l ON l.LocateSurveryItem = g.LocateSurveryItem
INNER JOIN SurveryTime AS t ON t.SurveryTimeID = d.SurveryTimeID
LEFT JOIN SurveryLocate AS s ON s.SurveryLocateID = l.SurveryLocateID
GO
CREATE VIEW viw_DataWithAlarmSetting AS
SELECT d.SurveryDataID, d.SurveryPointID, d.SurveryTimeID, d.SurveryPointDecimalValue,
       d.FreshType, d.FreshTime, p.SurveryPointName, p.SurveryGroup, t.SurveryTime,
       e.AlertSettingID, e.UpperLimitAlertValue, e.LowerLimitAlertValue,
       e.UpperLimitPreAlertValue, e.LowerLimitPreAlertValue
FROM SurveryData AS d
INNER JOIN SurveryPoint AS p ON p.SurveryPointID = d.SurveryPointID
INNER JOIN SurveryTime AS t ON t.SurveryTimeID = d.SurveryTimeID
INNER JOIN AlertSetting AS e ON e.AlertSettingID = p.AlertSettingID
GO
CREATE VIEW viw_测点数据 AS
SELECT g.SurveryGroupName AS 组, p.SurveryPointName AS 测点,
       CAST(d.SurveryPointDecimalValue AS nvarchar(50)) AS 数据,
       d.SurveryPointDecimalValue AS 值, t.SurveryTime AS 时间,
       p.SurveryPointID, g.SurveryGroup
FROM SurveryData AS d
INNER JOIN SurveryPoint AS p ON p.SurveryPointID = d.SurveryPointID
INNER JOIN SurveryGroup AS g ON g.SurveryGroup = p.SurveryGroup
INNER JOIN SurveryTime AS t ON t.SurveryTimeID = d.SurveryTimeID
WHERE (d.FreshType IS NULL OR d.FreshType <> 2)
  AND (p.FreshType IS NULL OR p.FreshType <> 2)
  AND (g.FreshType IS NULL OR g.FreshType <> 2)
  AND t.SurveryTime = (SELECT MAX(t2.SurveryTime)
                       FROM SurveryData AS d2
                       INNER JOIN SurveryTime AS t2 ON t2.SurveryTimeID = d2.SurveryTimeID
                       WHERE d2.SurveryPointID = d.SurveryPointID
                         AND (d2.FreshType IS NULL OR d2.FreshType <> 2))
GO
CREATE VIEW viw_组数据 AS
SELECT 组, CAST(MAX(值) AS nvarchar(50)) AS 组数据
FROM viw_测点数据
GROUP BY 组
GO
CREATE VIEW viw_Data AS
SELECT i.SurveryItemName, l.DetailledName, s.SurveryLocateName, g.SurveryGroupName,
       p.SurveryPointName, t.SurveryTime, d.SurveryPointIntValue, d.SurveryPointDecimalValue,
       d.SurveryPointStringValue, d.SurveryDataID, d.SurveryPointID, d.SurveryTimeID,
       p.SurveryGroup, g.LocateSurveryItem, l.SurveryLocateID, l.SurveryItemID,
       d.FreshType, d.FreshTime
FROM SurveryData AS d
INNER JOIN SurveryPoint AS p ON p.SurveryPointID = d.SurveryPointID
INNER JOIN SurveryGroup AS g ON g.SurveryGroup = p.SurveryGroup
INNER JOIN LocateSurveryItem AS l ON l.LocateSurveryItem = g.LocateSurveryItem
INNER JOIN SurveyItem AS i ON i.SurveryItemID = l.SurveryItemID
INNER JOIN SurveryTime AS t ON t.SurveryTimeID = d.SurveryTimeID
LEFT JOIN SurveryLocate AS s ON s.SurveryLocateID = l.SurveryLocateID
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('AdminBlock', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('AdminUnderProp', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('AlertSetting', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('AnalyseTable', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('BolsterInfo', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('BuildDig', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('ConferenceInfo', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('ConstructInfo', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('ConstructMethod', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('ConstructSimulation', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('ConvergenceInfo', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('CurveColor', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('DiggingProgressInfo', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('exlDataSetting', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('ExpertAnalyseDoc', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('GatherDataTables', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('GatherTable', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('GatherTableData', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('GatherTableField', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('Inspect_MonthReport', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('Inspect_WeekReport', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('InspectConference', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('InspectMemo', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('InspectScheme', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('LocateSurveryItem', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('MineByPeople', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('MineDig', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('NewDiggingStatus', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('NewInspectAdvice', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('NewInspectDiary', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('NewInspectNotion', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('NewInspectStaggeredSummary', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('NewInspectSumupReport', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('PositionInfo', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('ProgramInfo', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('ProgramInfomation', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('ProgramOrgInfo', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('ProgramStatus', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('ProjectBasicInfo', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('RelationOfTopWallPoint', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('ShieldRing', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('ShieldSetup', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SlantStatus', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SMS_SendSMS', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('Supervising_MonthReport', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('Supervising_Note', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SupervisingProject_Order', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SupportData', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SurveryData', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SurveryGroup', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SurveryItemNameDefine', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SurveryLocate', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SurveryPoint', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SurveryTime', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SurveyItem', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SurveyLog', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SurveyLogForSZ', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SurveyWorkLog', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('Syn_table', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SyncFieldsMap', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SyncItem', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SyncRows', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('SystemSettings', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('TaskFact', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('TaskPlan', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('TaskSort', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('TBMRingInfo', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('TBMSurveryData', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('TBMSurveryItem', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('Tunnel_Data', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('Tunnel_Item', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('Tunnel_RingInfo', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('Tunnel_WayInfo', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('TunnelInfo', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('TunnelInfomation', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('Underprop', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('UserBlock', 0, 0, 0, 0, 0, 0)
GO
INSERT INTO Syn_table (TableName, ServerTime, ReceiveServerTime, LocalTime, SendLocalTime, SynType, SynOrder) VALUES ('UserUnderProp', 0, 0, 0, 0, 0, 0)
GO
