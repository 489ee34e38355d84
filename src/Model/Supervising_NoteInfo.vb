' Holds one row of the Supervising_Note table as a serializable object, with a Guid key, number,
' title, time, long content, remark and an integer flag. Each property's DatabaseField attribute
' describes its column for the data layer. The setters store values exactly as given, so nothing
' here checks required fields, length or range before a save.
Imports System
Imports SoilNET.Framework.ModelBase.Attributes


Namespace Model


	''' <summary>
	''' 表Supervising_Note的实体类
	''' </summary>
	<Serializable()> _
	<DatabaseTable("Supervising_Note") > _
	Public Class Supervising_NoteInfo
	    Implements SoilNET.Framework.IDAL.IModelBase


#Region "Model"

    ''' <summary>
    ''' Primary key, not marked as identity. The class never creates a Guid itself, so the caller
    ''' supplies it.
    ''' </summary>
    Private m_Supervising_NoteID As Guid
    ''' <summary>
    ''' 监理备忘录编号
    ''' </summary>
    <DatabaseField(Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
    Public Property Supervising_NoteID() As Guid
        Get
            Return m_Supervising_NoteID
        End Get
        Set(ByVal Value As Guid)
            m_Supervising_NoteID = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared as nvarchar 255, wider than the 100 used for ReportNum in the monthly report class.
    ''' Nothing here enforces uniqueness of the number.
    ''' </summary>
    Private m_NoteNum As String
    ''' <summary>
    ''' 编号
    ''' </summary>
    <DatabaseField(Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property NoteNum() As String
        Get
            Return m_NoteNum
        End Get
        Set(ByVal Value As String)
            m_NoteNum = Value
        End Set
    End Property

    Private m_NoteTitle As String
    ''' <summary>
    ''' 备忘录标题
    ''' </summary>
    <DatabaseField(Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property NoteTitle() As String
        Get
            Return m_NoteTitle
        End Get
        Set(ByVal Value As String)
            m_NoteTitle = Value
        End Set
    End Property

    ''' <summary>
    ''' A value type, so a note whose time was never set carries DateTime.MinValue rather than
    ''' Nothing.
    ''' </summary>
    Private m_Time As DateTime
    ''' <summary>
    ''' 时间
    ''' </summary>
    <DatabaseField(Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
    Public Property Time() As DateTime
        Get
            Return m_Time
        End Get
        Set(ByVal Value As DateTime)
            m_Time = Value
        End Set
    End Property

    ''' <summary>
    ''' The only IsComplexField property in this class, mapped to ntext so the body is not bound by
    ''' the 255-character limit of the other text fields.
    ''' </summary>
    Private m_NoteContent As String
    ''' <summary>
    ''' 备忘录内容
    ''' </summary>
    <DatabaseField(Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False, IsComplexField:=True)> _
    Public Property NoteContent() As String
        Get
            Return m_NoteContent
        End Get
        Set(ByVal Value As String)
            m_NoteContent = Value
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

    ''' <summary>
    ''' An integer with default 0, and the setter accepts any value. The class attaches no meaning
    ''' to particular numbers.
    ''' </summary>
    Private m_FreshType As Integer
    ''' <summary>
    ''' FreshType
    ''' </summary>
    <DatabaseField(Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
    Public Property FreshType() As Integer
        Get
            Return m_FreshType
        End Get
        Set(ByVal Value As Integer)
            m_FreshType = Value
        End Set
    End Property
#End Region
	End Class
End Namespace
