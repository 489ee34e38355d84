Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
''' <summary>
''' UnderpropInfo object for database table 'Underprop'.
''' </summary>
<Serializable(), DatabaseTable("Underprop")> _
Public Class UnderpropInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Member Variables"

    Private m_UnderpropID As Guid
    ''' <summary>
    ''' UID is a plain int column, not the key, which is UnderpropID. Nothing in this class keeps
    ''' UID unique.
    ''' </summary>
    Private m_UID As Integer
    ''' <summary>
    ''' UnderpropStatus is a raw integer code with no values defined here. It reads 0 when unset.
    ''' </summary>
    Private m_UnderpropStatus As Integer
    ''' <summary>
    ''' The 1900-01-01 value is the only one that StartTime and EndTime treat as blank.
    ''' </summary>
    Private m_StartDate As DateTime
    Private m_EndDate As DateTime
    ''' <summary>
    ''' AbidanceTime is stored as text of up to 200 characters. It is not computed from StartDate
    ''' and EndDate in this class.
    ''' </summary>
    Private m_AbidanceTime As String
    Private m_MEMO As String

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
            ' The date is compared as formatted text, so any time of day on 1900-01-01 also counts
            ' as blank. A DateTime that was never set formats as 0001-01-01 and is shown rather
            ' than blanked.
            If Me.StartDate.ToString("yyyy-MM-dd") = "1900-01-01" Then
                Return String.Empty
            End If

            ' The time of day is dropped, so only the calendar date reaches the display.
            Return Me.StartDate.ToString("yyyy-MM-dd")
        End Get
    End Property

    ''' <summary>
    ''' 结束时间，当数据库的值为1900-01-01时，返回空字符串
    ''' </summary>
    ''' <remarks>EndDate属性的时间字符串</remarks>
    Public ReadOnly Property EndTime() As String
        Get
            ' Each date is checked on its own, so EndTime can be blank while StartTime shows a
            ' date, or the other way round.
            If Me.EndDate.ToString("yyyy-MM-dd") = "1900-01-01" Then
                Return String.Empty
            End If

            Return Me.EndDate.ToString("yyyy-MM-dd")
        End Get
    End Property

    ''' <summary>
    ''' Object property for database table column 'UnderpropID'.
    ''' </summary>
    <DatabaseField("UnderpropID", Length:=16, Type:="uniqueidentifier", isPK:=True, isIdentity:=False)> _
    Public Property UnderpropID() As Guid
        Get
            Return m_UnderpropID
        End Get
        Set(ByVal Value As Guid)
            m_UnderpropID = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'UID'.
    ''' </summary>
    <DatabaseField("UID", Length:=4, Type:="int", isPK:=False, isIdentity:=False)> _
    Public Property UID() As Integer
        Get
            Return m_UID
        End Get
        Set(ByVal Value As Integer)
            m_UID = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'UnderpropStatus'.
    ''' </summary>
    <DatabaseField("UnderpropStatus", Length:=4, Type:="int", isPK:=False, isIdentity:=False)> _
    Public Property UnderpropStatus() As Integer
        Get
            Return m_UnderpropStatus
        End Get
        Set(ByVal Value As Integer)
            m_UnderpropStatus = Value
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
    <DatabaseField("AbidanceTime", Length:=200, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property AbidanceTime() As String
        Get
            Return m_AbidanceTime
        End Get
        Set(ByVal Value As String)
            m_AbidanceTime = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'MEMO'.
    ''' </summary>
    <DatabaseField("MEMO", Length:=200, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property MEMO() As String
        Get
            Return m_MEMO
        End Get
        Set(ByVal Value As String)
            m_MEMO = Value
        End Set
    End Property

#End Region

End Class
End Namespace
