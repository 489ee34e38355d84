' Models one row of the ShieldRing table, which records figures for a project on a given date.
' These are a day count, a loss percentage, finished and opening ring counts, gap and warp
' readings, face pressure, advance speed, revolutions and excavated volume. Each property wraps
' one private field with no validation or derived value, so whatever a caller assigns is what gets
' mapped to the column named in its DatabaseField attribute. Two Guid columns, SurveryPointId and
' LocateSurveryItem, hold keys of other records, but the class holds no object references for
' them, so the caller must resolve them.
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model
<Serializable()> _
   <DatabaseTable("ShieldRing")> _
Public Class ShieldRingInfo
    Implements SoilNET.Framework.IDAL.IModelBase

    ''' <summary>
    ''' Key column. Its attribute is the only one in this class that passes True as the fourth
    ''' argument.
    ''' </summary>
    Private m_ShieldRingId As Guid

    <DatabaseField("ShieldRingId", 16, "uniqueidentifier", True)> _
    Public Property ShieldRingId() As Guid
        Get
            Return m_ShieldRingId
        End Get
        Set(ByVal value As Guid)
            m_ShieldRingId = value
        End Set
    End Property

    Private m_ProjectNum As String

    ''' <summary>
    ''' 项目编号
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("ProjectNum", 50, "nvarchar")> _
    Public Property ProjectNum() As String
        Get
            Return m_ProjectNum
        End Get
        Set(ByVal value As String)
            m_ProjectNum = value
        End Set
    End Property

    ''' <summary>
    ''' Maps to a datetime column. Until set it reads DateTime.MinValue, which a caller filtering by
    ''' date may need to exclude.
    ''' </summary>
    Private m_sDate As DateTime

    ''' <summary>
    ''' 日期
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("sDate", 16, "datetime")> _
    Public Property sDate() As DateTime
        Get
            Return m_sDate
        End Get
        Set(ByVal value As DateTime)
            m_sDate = value
        End Set
    End Property

    ''' <summary>
    ''' DayCount and FinishRingCount are plain Int32 values. Nothing here ties DayCount to sDate or
    ''' derives one count from another.
    ''' </summary>
    Private m_DayCount As Int32

    ''' <summary>
    ''' 天数
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("DayCount", 4, "int")> _
    Public Property DayCount() As Int32
        Get
            Return m_DayCount
        End Get
        Set(ByVal value As Int32)
            m_DayCount = value
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as assigned, with no scaling or range check, so a value of 5 stays 5.
    ''' </summary>
    Private m_LossPercent As Double

    ''' <summary>
    ''' 损失量百分比
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("LossPercent", 8, "float")> _
    Public Property LossPercent() As Double
        Get
            Return m_LossPercent
        End Get
        Set(ByVal value As Double)
            m_LossPercent = value
        End Set
    End Property

    Private m_FinishRingCount As Int32

    ''' <summary>
    ''' 完成环数
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("FinishRingCount", 4, "int")> _
    Public Property FinishRingCount() As Int32
        Get
            Return m_FinishRingCount
        End Get
        Set(ByVal value As Int32)
            m_FinishRingCount = value
        End Set
    End Property

    ''' <summary>
    ''' KerfRingNum is a separate Int32 column from FinishRingCount, and the two are neither
    ''' compared nor checked against each other here.
    ''' </summary>
    Private m_KerfRingNum As Int32

    ''' <summary>
    ''' 开口环
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("KerfRingNum", 4, "int")> _
    Public Property KerfRingNum() As Int32
        Get
            Return m_KerfRingNum
        End Get
        Set(ByVal value As Int32)
            m_KerfRingNum = value
        End Set
    End Property

    ''' <summary>
    ''' Holds another record's key as a bare Guid. There is no matching object property, so this
    ''' class does not catch a mismatched ID.
    ''' </summary>
    Private m_SurveryPointId As Guid

    ''' <summary>
    ''' 测点编号
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SurveryPointId", 16, "uniqueidentifier")> _
    Public Property SurveryPointId() As Guid
        Get
            Return m_SurveryPointId
        End Get
        Set(ByVal value As Guid)
            m_SurveryPointId = value
        End Set
    End Property

    ''' <summary>
    ''' The float columns from here down map to Double. Every Double property in this class uses
    ''' size 8 with type float.
    ''' </summary>
    Private m_CenterInterDepth As Double

    ''' <summary>
    ''' 中间针深度
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("CenterInterDepth", 8, "float")> _
    Public Property CenterInterDepth() As Double
        Get
            Return m_CenterInterDepth
        End Get
        Set(ByVal value As Double)
            m_CenterInterDepth = value
        End Set
    End Property

    ''' <summary>
    ''' SlitDisgn and SlitFactSurvery are stored side by side, but no difference between them is
    ''' computed here. A caller that needs the difference subtracts the two values: for example,
    ''' measured 12.5 minus design 10.0 gives 2.5.
    ''' </summary>
    Private m_SlitDisgn As Double

    ''' <summary>
    ''' 缝设计
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SlitDisgn", 8, "float")> _
    Public Property SlitDisgn() As Double
        Get
            Return m_SlitDisgn
        End Get
        Set(ByVal value As Double)
            m_SlitDisgn = value
        End Set
    End Property

    Private m_SlitFactSurvery As Double

    ''' <summary>
    ''' 缝实际测
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SlitFactSurvery", 8, "float")> _
    Public Property SlitFactSurvery() As Double
        Get
            Return m_SlitFactSurvery
        End Get
        Set(ByVal value As Double)
            m_SlitFactSurvery = value
        End Set
    End Property

    ''' <summary>
    ''' KerfPlaneWarp and KerfHighWarp are two independent readings, and neither is derived from the
    ''' other.
    ''' </summary>
    Private m_KerfPlaneWarp As Double

    ''' <summary>
    ''' 开口平面翘
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("KerfPlaneWarp", 8, "float")> _
    Public Property KerfPlaneWarp() As Double
        Get
            Return m_KerfPlaneWarp
        End Get
        Set(ByVal value As Double)
            m_KerfPlaneWarp = value
        End Set
    End Property

    Private m_KerfHighWarp As Double

    ''' <summary>
    ''' 开口高翘
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("KerfHighWarp", 8, "float")> _
    Public Property KerfHighWarp() As Double
        Get
            Return m_KerfHighWarp
        End Get
        Set(ByVal value As Double)
            m_KerfHighWarp = value
        End Set
    End Property

    ''' <summary>
    ''' FaceDustPressure, AdvanceSpeed and PropRev each hold one reading per row, with no unit
    ''' conversion in the class.
    ''' </summary>
    Private m_FaceDustPressure As Double

    ''' <summary>
    ''' 面板压力
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("FaceDustPressure", 8, "float")> _
    Public Property FaceDustPressure() As Double
        Get
            Return m_FaceDustPressure
        End Get
        Set(ByVal value As Double)
            m_FaceDustPressure = value
        End Set
    End Property

    Private m_AdvanceSpeed As Double

    ''' <summary>
    ''' 推进速度
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("AdvanceSpeed", 8, "float")> _
    Public Property AdvanceSpeed() As Double
        Get
            Return m_AdvanceSpeed
        End Get
        Set(ByVal value As Double)
            m_AdvanceSpeed = value
        End Set
    End Property

    Private m_PropRev As Double

    ''' <summary>
    ''' 推进转數
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("PropRev", 8, "float")> _
    Public Property PropRev() As Double
        Get
            Return m_PropRev
        End Get
        Set(ByVal value As Double)
            m_PropRev = value
        End Set
    End Property

    ''' <summary>
    ''' Stored, not computed from AdvanceSpeed or from the ring counts.
    ''' </summary>
    Private m_ExcavatedQuantity As Double

    ''' <summary>
    ''' 掘进量
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("ExcavatedQuantity", 8, "float")> _
    Public Property ExcavatedQuantity() As Double
        Get
            Return m_ExcavatedQuantity
        End Get
        Set(ByVal value As Double)
            m_ExcavatedQuantity = value
        End Set
    End Property

    ''' <summary>
    ''' Shares its column name and Guid type with SurveryGroupInfo.LocateSurveryItem, whose summary
    ''' calls it the key of the owning item.
    ''' </summary>
    Private m_LocateSurveryItem As Guid

    ''' <summary>
    ''' 隶属项目
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("LocateSurveryItem", 16, "uniqueidentifier")> _
    Public Property LocateSurveryItem() As Guid
        Get
            Return m_LocateSurveryItem
        End Get
        Set(ByVal value As Guid)
            m_LocateSurveryItem = value
        End Set
    End Property

    ''' <summary>
    ''' Allows up to 255 characters per its attribute, the same width as the DigLineName column in
    ''' ShieldSetupInfo.
    ''' </summary>
    Private m_DigLineName As String

    ''' <summary>
    ''' 掘进线路
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("DigLineName", 255, "nvarchar")> _
    Public Property DigLineName() As String
        Get
            Return m_DigLineName
        End Get
        Set(ByVal value As String)
            m_DigLineName = value
        End Set
    End Property

    ''' <summary>
    ''' Maps to ntext with size 16. Like the other String properties here, it starts as Nothing
    ''' until assigned.
    ''' </summary>
    Private m_note As String

    ''' <summary>
    ''' 备注
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("note", 16, "ntext")> _
    Public Property note() As String
        Get
            Return m_note
        End Get
        Set(ByVal value As String)
            m_note = value
        End Set
    End Property
End Class
End Namespace
