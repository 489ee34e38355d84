' Models one survey group row: its key, a name, the key of the owning item, an initial depth and
' spacing in metres, and the key of its alert setting. Besides the mapped Guid columns, it keeps
' LocateSurveryItemInfo and AlertSettingInfo objects. Four read-only properties read the alert and
' pre-alert limits from the attached AlertSetting and fall back to 0 when none is attached.
' ToString returns the group name, so the object shows as that name wherever it is converted to
' text.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<Serializable()> _
<DatabaseTable("SurveryGroup")> _
Public Class SurveryGroupInfo
    Implements SoilNET.Framework.IDAL.IModelBase

    ''' <summary>
    ''' Reference fields for the related item and the alert setting. They are serialized with the
    ''' instance and are not kept in step with LocateSurveryItem or AlertSettingID.
    ''' </summary>
    Private _LocateSurveryItem As LocateSurveryItemInfo

    Private _AlertSettring As AlertSettingInfo
    Private m_SurveryGroup As Guid
    ''' <summary>
    ''' 监测组ＩＤ，主键标识
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SurveryGroup", 16, "uniqueidentifier", True)> _
    Public Property SurveryGroup() As Guid
        Get
            Return m_SurveryGroup
        End Get
        Set(ByVal value As Guid)
            m_SurveryGroup = value
        End Set
    End Property

    ''' <summary>
    ''' The name uniqueness stated in the summary is not checked in this class, so assigning a
    ''' duplicate name succeeds here.
    ''' </summary>
    Private m_SurveryGroupName As String
    ''' <summary>
    ''' 监测组名称，例如（1-3或1-6等）,要求监测组名称不能重复
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SurveryGroupName", 50, "nvarchar")> _
    Public Property SurveryGroupName() As String
        Get
            Return m_SurveryGroupName
        End Get
        Set(ByVal value As String)
            m_SurveryGroupName = value
        End Set
    End Property

    Private m_LocateSurveryItem As Guid
    ''' <summary>
    ''' 隶属项目ID，外键，关联SurveryItem的主键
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
    ''' Depth and interval are Doubles mapped to decimal columns of size 12, and the class stores
    ''' them as given with no rounding.
    ''' </summary>
    Private m_SurveryGroupInitialDepth As Double
    ''' <summary>
    ''' 监测组首控深度，至单位 米
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SurveryGroupInitialDepth", 12, "decimal")> _
    Public Property SurveryGroupInitialDepth() As Double
        Get
            Return m_SurveryGroupInitialDepth
        End Get
        Set(ByVal value As Double)
            m_SurveryGroupInitialDepth = value
        End Set
    End Property

    Private m_SurveryGroupInterval As Double
    ''' <summary>
    ''' 监测组间距，单位米
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SurveryGroupInterval", 12, "decimal")> _
    Public Property SurveryGroupInterval() As Double
        Get
            Return m_SurveryGroupInterval
        End Get
        Set(ByVal value As Double)
            m_SurveryGroupInterval = value
        End Set
    End Property

    Private m_AlertSettingID As Guid
    ''' <summary>
    ''' 预警设置ID，外键，关联AlertSetting的主键
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("AlertSettingID", 16, "uniqueidentifier")> _
    Public Property AlertSettingID() As Guid
        Get
            Return m_AlertSettingID
        End Get
        Set(ByVal value As Guid)
            m_AlertSettingID = value
        End Set
    End Property

    Public Property LocateSurveryItemEntity() As LocateSurveryItemInfo
        Get
            Return _LocateSurveryItem
        End Get
        Set(ByVal value As LocateSurveryItemInfo)
            _LocateSurveryItem = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing if SurveryGroupName was never set.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.SurveryGroupName
    End Function

    Public Property AlertSetting() As AlertSettingInfo
        Get
            Return _AlertSettring
        End Get
        Set(ByVal value As AlertSettingInfo)
            _AlertSettring = value
        End Set
    End Property

    ''' <summary>
    ''' A_Upper and A_Lower read the alert limits, and W_Upper and W_Lower read the pre-alert
    ''' limits. Each returns 0 when AlertSetting is Nothing, which looks the same as a configured
    ''' limit of 0, so test AlertSetting itself when the difference matters.
    ''' </summary>
    Public ReadOnly Property A_Upper() As Double
        Get
            If Not AlertSetting Is Nothing Then
                Return AlertSetting.UpperLimitAlertValue
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property A_Lower() As Double
        Get
            If Not AlertSetting Is Nothing Then
                Return AlertSetting.LowerLimitAlertValue
            End If
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' The W_ properties map to the PreAlert values, not the Alert ones. For example, with
    ''' UpperLimitPreAlertValue 8 and UpperLimitAlertValue 10, W_Upper is 8 and A_Upper is 10.
    ''' </summary>
    Public ReadOnly Property W_Upper() As Double
        Get
            If Not AlertSetting Is Nothing Then
                Return AlertSetting.UpperLimitPreAlertValue
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property W_Lower() As Double
        Get
            If Not AlertSetting Is Nothing Then
                Return AlertSetting.LowerLimitPreAlertValue
            End If
            Return 0
        End Get
    End Property
End Class
End Namespace
