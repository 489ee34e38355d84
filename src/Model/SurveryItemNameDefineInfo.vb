' Maps one row of the SurveryItemNameDefine table, whose columns are all text except the Guid key.
' Every value-like field is typed String and declared as nvarchar of length 50, including the
' accumulated, current, previous and depth readings. No numeric parsing or checking happens here,
' so a caller reading these as numbers has to convert them itself. The setters also keep strings
' longer than 50 characters in full.
Imports System
Imports SoilNET.Framework.ModelBase.Attributes


Namespace Model


	''' <summary>
	''' 表SurveryItemNameDefine的实体类
	''' </summary>
	<Serializable()> _
	<DatabaseTable("SurveryItemNameDefine") > _
	Public Class SurveryItemNameDefineInfo
	    Implements SoilNET.Framework.IDAL.IModelBase


#Region "Model"

    ''' <summary>
    ''' The primary key property shares the class's base name instead of ending in ID, so code keyed
    ''' on this row uses SurveryItemNameDefine.
    ''' </summary>
    Private m_SurveryItemNameDefine As Guid
    ''' <summary>
    ''' 编号
    ''' </summary>
    <DatabaseField(Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
    Public Property SurveryItemNameDefine() As Guid
        Get
            Return m_SurveryItemNameDefine
        End Get
        Set(ByVal Value As Guid)
            m_SurveryItemNameDefine = Value
        End Set
    End Property

    Private m_DefinePointName As String
    ''' <summary>
    ''' 测单点名称
    ''' </summary>
    <DatabaseField(Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DefinePointName() As String
        Get
            Return m_DefinePointName
        End Get
        Set(ByVal Value As String)
            m_DefinePointName = Value
        End Set
    End Property

    ''' <summary>
    ''' Held as text, not a number. A new instance has Nothing here until it is set, so callers
    ''' converting it to a number must handle that case.
    ''' </summary>
    Private m_DefinePointZ As String
    ''' <summary>
    ''' 单点累计值
    ''' </summary>
    <DatabaseField(Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DefinePointZ() As String
        Get
            Return m_DefinePointZ
        End Get
        Set(ByVal Value As String)
            m_DefinePointZ = Value
        End Set
    End Property

    ''' <summary>
    ''' The X, Y and initial-depth group fields are set independently, and the class does not
    ''' require them to be filled together.
    ''' </summary>
    Private m_DefineGroupX As String
    ''' <summary>
    ''' 分组X累计值
    ''' </summary>
    <DatabaseField(Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DefineGroupX() As String
        Get
            Return m_DefineGroupX
        End Get
        Set(ByVal Value As String)
            m_DefineGroupX = Value
        End Set
    End Property

    Private m_DefineGroupY As String
    ''' <summary>
    ''' 分组Y累计值
    ''' </summary>
    <DatabaseField(Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DefineGroupY() As String
        Get
            Return m_DefineGroupY
        End Get
        Set(ByVal Value As String)
            m_DefineGroupY = Value
        End Set
    End Property

    Private m_DefineGroupInitialDepth As String
    ''' <summary>
    ''' 分组初始深度
    ''' </summary>
    <DatabaseField(Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DefineGroupInitialDepth() As String
        Get
            Return m_DefineGroupInitialDepth
        End Get
        Set(ByVal Value As String)
            m_DefineGroupInitialDepth = Value
        End Set
    End Property

    ''' <summary>
    ''' Like the other Define fields, this is plain text. The class keeps no relation between it,
    ''' DefineTotalVary, DefineCurrentValue and DefinePrevValue, so whatever sets one must set the
    ''' others itself.
    ''' </summary>
    Private m_DefineCurrentVary As String
    ''' <summary>
    ''' 今日渐变值
    ''' </summary>
    <DatabaseField(Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DefineCurrentVary() As String
        Get
            Return m_DefineCurrentVary
        End Get
        Set(ByVal Value As String)
            m_DefineCurrentVary = Value
        End Set
    End Property

    ''' <summary>
    ''' Not derived from DefineCurrentVary. Both are stored exactly as assigned, so any running
    ''' total is computed by the caller before it is set here.
    ''' </summary>
    Private m_DefineTotalVary As String
    ''' <summary>
    ''' 累计渐变值
    ''' </summary>
    <DatabaseField(Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DefineTotalVary() As String
        Get
            Return m_DefineTotalVary
        End Get
        Set(ByVal Value As String)
            m_DefineTotalVary = Value
        End Set
    End Property

    Private m_DefineCurrentValue As String
    ''' <summary>
    ''' 今日变化值
    ''' </summary>
    <DatabaseField(Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DefineCurrentValue() As String
        Get
            Return m_DefineCurrentValue
        End Get
        Set(ByVal Value As String)
            m_DefineCurrentValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored next to DefineCurrentValue with no link between the two. Updating one leaves the
    ''' other unchanged.
    ''' </summary>
    Private m_DefinePrevValue As String
    ''' <summary>
    ''' 上次值
    ''' </summary>
    <DatabaseField(Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DefinePrevValue() As String
        Get
            Return m_DefinePrevValue
        End Get
        Set(ByVal Value As String)
            m_DefinePrevValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Set independently of the other DefineGroup fields. Its only constraint is the 50-character
    ''' nvarchar column declared in the attribute.
    ''' </summary>
    Private m_DefineGroupName As String
    ''' <summary>
    ''' 分组名称
    ''' </summary>
    <DatabaseField(Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DefineGroupName() As String
        Get
            Return m_DefineGroupName
        End Get
        Set(ByVal Value As String)
            m_DefineGroupName = Value
        End Set
    End Property
#End Region
	End Class
End Namespace
