Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
''' <summary>
''' UserUnderPropInfo object for database table 'UserUnderProp'.
''' </summary>
<Serializable(), DatabaseTable("UserUnderProp")> _
Public Class UserUnderPropInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Member Variables"

    ''' <summary>
    ''' UserUnderPropID is the key and is not an identity. It is Guid.Empty until assigned.
    ''' </summary>
    Private m_UserUnderPropID As Guid
    ''' <summary>
    ''' LayerID is spelt with a capital L here, but layerID in UserBlockInfo. The column names
    ''' follow the same spelling.
    ''' </summary>
    Private m_LayerID As Integer
    ''' <summary>
    ''' This UnderPropID is an Integer, not the Guid key that UnderpropInfo.UnderpropID holds. The
    ''' two share a name but not a type or a role.
    ''' </summary>
    Private m_UnderPropID As Integer
    ''' <summary>
    ''' UnderPropStatus is a raw integer code with no values defined here. It reads 0 when unset.
    ''' </summary>
    Private m_UnderPropStatus As Integer
    ''' <summary>
    ''' The 1900-01-01 value is the only one that StartTime and EndTime treat as blank. A never-set
    ''' value holds DateTime.MinValue.
    ''' </summary>
    Private m_StartDate As DateTime
    Private m_EndDate As DateTime
    ''' <summary>
    ''' AbidanceTime, ConstructStatus and UnderPropInfo are nvarchar columns, unlike the varchar
    ''' columns of the same names in UserBlockInfo. The setters do not check the 50 and 255
    ''' character limits.
    ''' </summary>
    Private m_AbidanceTime As String
    Private m_ConstructStatus As String
    ''' <summary>
    ''' UnderPropInfo is a string column, not an UnderpropInfo object, despite the matching name.
    ''' </summary>
    Private m_UnderPropInfo As String
    Private m_Remark As String

#End Region

    ''' <summary>
    ''' Default ctor
    ''' </summary>
    Public Sub New()
    End Sub

#Region "Public Properties"

    ''' <summary>
    ''' 开始时间，当数据库的值为1900-01-01时，返回空字符串
    ''' </summary>
    ''' <remarks>StartDate属性的时间字符串</remarks>
    Public ReadOnly Property StartTime() As String
        Get
            ' The comparison is on formatted text, so 1900-01-01 at any time of day counts as
            ' blank. A never-set DateTime formats as 0001-01-01 and is shown.
            If Me.StartDate.ToString("yyyy-MM-dd") = "1900-01-01" Then
                Return String.Empty
            End If

            ' Only the date part is returned, and the time of day is dropped.
            Return Me.StartDate.ToString("yyyy-MM-dd")
        End Get
    End Property

    ''' <summary>
    ''' 结束时间，当数据库的值为1900-01-01时，返回空字符串
    ''' </summary>
    ''' <remarks>EndDate属性的时间字符串</remarks>
    Public ReadOnly Property EndTime() As String
        Get
            ' EndTime is checked independently of StartTime, so one can be blank while the other
            ' shows a date.
            If Me.EndDate.ToString("yyyy-MM-dd") = "1900-01-01" Then
                Return String.Empty
            End If

            Return Me.EndDate.ToString("yyyy-MM-dd")
        End Get
    End Property

    ''' <summary>
    ''' Object property for database table column 'UserUnderPropID'.
    ''' </summary>
    <DatabaseField("UserUnderPropID", Length:=16, Type:="uniqueidentifier", isPK:=True, isIdentity:=False)> _
    Public Property UserUnderPropID() As Guid
        Get
            Return m_UserUnderPropID
        End Get
        Set(ByVal Value As Guid)
            m_UserUnderPropID = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'LayerID'.
    ''' </summary>
    <DatabaseField("LayerID", Length:=4, Type:="int", isPK:=False, isIdentity:=False)> _
    Public Property LayerID() As Integer
        Get
            Return m_LayerID
        End Get
        Set(ByVal Value As Integer)
            m_LayerID = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'UnderPropID'.
    ''' </summary>
    <DatabaseField("UnderPropID", Length:=4, Type:="int", isPK:=False, isIdentity:=False)> _
    Public Property UnderPropID() As Integer
        Get
            Return m_UnderPropID
        End Get
        Set(ByVal Value As Integer)
            m_UnderPropID = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'UnderPropStatus'.
    ''' </summary>
    <DatabaseField("UnderPropStatus", Length:=4, Type:="int", isPK:=False, isIdentity:=False)> _
    Public Property UnderPropStatus() As Integer
        Get
            Return m_UnderPropStatus
        End Get
        Set(ByVal Value As Integer)
            m_UnderPropStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'StartDate'.
    ''' </summary>
    <DatabaseField("StartDate", Length:=16, Type:="datetime", isPK:=False, isIdentity:=False)> _
    Public Property StartDate() As DateTime
        Get
            Return m_StartDate
        End Get
        Set(ByVal Value As DateTime)
            m_StartDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'EndDate'.
    ''' </summary>
    <DatabaseField("EndDate", Length:=16, Type:="datetime", isPK:=False, isIdentity:=False)> _
    Public Property EndDate() As DateTime
        Get
            Return m_EndDate
        End Get
        Set(ByVal Value As DateTime)
            m_EndDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'AbidanceTime'.
    ''' </summary>
    <DatabaseField("AbidanceTime", Length:=50, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property AbidanceTime() As String
        Get
            Return m_AbidanceTime
        End Get
        Set(ByVal Value As String)
            m_AbidanceTime = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'ConstructStatus'.
    ''' </summary>
    <DatabaseField("ConstructStatus", Length:=50, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property ConstructStatus() As String
        Get
            Return m_ConstructStatus
        End Get
        Set(ByVal Value As String)
            m_ConstructStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'UnderPropInfo'.
    ''' </summary>
    <DatabaseField("UnderPropInfo", Length:=255, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property UnderPropInfo() As String
        Get
            Return m_UnderPropInfo
        End Get
        Set(ByVal Value As String)
            m_UnderPropInfo = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'Remark'.
    ''' </summary>
    <DatabaseField("Remark", Length:=255, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property Remark() As String
        Get
            Return m_Remark
        End Get
        Set(ByVal Value As String)
            m_Remark = Value
        End Set
    End Property

#End Region

End Class
End Namespace
