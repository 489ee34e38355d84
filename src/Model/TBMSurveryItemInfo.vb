' Maps one row of the TBMSurveryItem table: a named measurement item with its unit, four limit
' values and a maximum. All the numbers are Doubles mapped to float columns. The class only stores
' these limits and leaves any comparison of readings against them to callers. The setters accept
' any Double, including NaN or infinity, without checks.
Imports System
Imports SoilNET.Framework.ModelBase.Attributes


Namespace Model


	''' <summary>
	''' 表TBMSurveryItem的实体类
	''' </summary>
	<Serializable()> _
	<DatabaseTable("TBMSurveryItem") > _
	Public Class TBMSurveryItemInfo
	    Implements SoilNET.Framework.IDAL.IModelBase


#Region "Model"

    ''' <summary>
    ''' Primary key supplied by the caller. IsIdentity is False and no value is generated here.
    ''' </summary>
    Private m_TBMSurveryItemID As Guid
    ''' <summary>
    ''' 编号
    ''' </summary>
    <DatabaseField(Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
    Public Property TBMSurveryItemID() As Guid
        Get
            Return m_TBMSurveryItemID
        End Get
        Set(ByVal Value As Guid)
            m_TBMSurveryItemID = Value
        End Set
    End Property

    Private m_TBMSurveryItemName As String
    ''' <summary>
    ''' 测量项目名称
    ''' </summary>
    <DatabaseField(Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property TBMSurveryItemName() As String
        Get
            Return m_TBMSurveryItemName
        End Get
        Set(ByVal Value As String)
            m_TBMSurveryItemName = Value
        End Set
    End Property

    ''' <summary>
    ''' The upper and lower alert and pre-alert limits are four independent fields. Nothing enforces
    ''' that lower is below upper, or that a pre-alert lies inside its alert limit. Each defaults to
    ''' 0, so an item whose limits were never set has all four equal.
    ''' </summary>
    Private m_UpperLimitAlertValue As Double
    ''' <summary>
    ''' 上限警报值
    ''' </summary>
    <DatabaseField(Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> _
    Public Property UpperLimitAlertValue() As Double
        Get
            Return m_UpperLimitAlertValue
        End Get
        Set(ByVal Value As Double)
            m_UpperLimitAlertValue = Value
        End Set
    End Property

    Private m_LowerLimitAlertValue As Double
    ''' <summary>
    ''' 下限警报值
    ''' </summary>
    <DatabaseField(Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> _
    Public Property LowerLimitAlertValue() As Double
        Get
            Return m_LowerLimitAlertValue
        End Get
        Set(ByVal Value As Double)
            m_LowerLimitAlertValue = Value
        End Set
    End Property

    Private m_UpperLimitPreAlertValue As Double
    ''' <summary>
    ''' 上限预警值
    ''' </summary>
    <DatabaseField(Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> _
    Public Property UpperLimitPreAlertValue() As Double
        Get
            Return m_UpperLimitPreAlertValue
        End Get
        Set(ByVal Value As Double)
            m_UpperLimitPreAlertValue = Value
        End Set
    End Property

    Private m_LowerLimitPreAlertValue As Double
    ''' <summary>
    ''' 下限预警值
    ''' </summary>
    <DatabaseField(Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> _
    Public Property LowerLimitPreAlertValue() As Double
        Get
            Return m_LowerLimitPreAlertValue
        End Get
        Set(ByVal Value As Double)
            m_LowerLimitPreAlertValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored like the limits but with no relation to them enforced. It defaults to 0.
    ''' </summary>
    Private m_MaxValue As Double
    ''' <summary>
    ''' 最大值
    ''' </summary>
    <DatabaseField(Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> _
    Public Property MaxValue() As Double
        Get
            Return m_MaxValue
        End Get
        Set(ByVal Value As Double)
            m_MaxValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept as text beside the numeric fields. Nothing in the class converts the limits between
    ''' units.
    ''' </summary>
    Private m_Unit As String
    ''' <summary>
    ''' 测量单位
    ''' </summary>
    <DatabaseField(Length:=100, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property Unit() As String
        Get
            Return m_Unit
        End Get
        Set(ByVal Value As String)
            m_Unit = Value
        End Set
    End Property

    Private m_Memo As String
    ''' <summary>
    ''' 备注
    ''' </summary>
    <DatabaseField(Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property Memo() As String
        Get
            Return m_Memo
        End Get
        Set(ByVal Value As String)
            m_Memo = Value
        End Set
    End Property
#End Region
	End Class
End Namespace
