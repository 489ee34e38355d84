' Holds one row of the Supervising_MonthReport table as a serializable object. Each private field
' backs one public property. The DatabaseField attribute on each property gives the column type,
' length and key flags for the data layer to use. The class has no logic of its own: values pass
' through the setters unchanged, so length limits and required fields are left to whatever code
' saves the object.
Imports System
Imports SoilNET.Framework.ModelBase.Attributes


Namespace Model


	''' <summary>
	''' 月报-表Supervising_MonthReport的实体类
	''' </summary>
	<Serializable()> _
	<DatabaseTable("Supervising_MonthReport") > _
	Public Class Supervising_MonthReportInfo
	    Implements SoilNET.Framework.IDAL.IModelBase


#Region "Model"

    ''' <summary>
    ''' Primary key with IsIdentity set to False. Nothing in this class generates a value, so the
    ''' key is whatever Guid the caller assigns.
    ''' </summary>
    Private m_ReportID As Guid
    ''' <summary>
    ''' 月报编号
    ''' </summary>
    <DatabaseField(Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
    Public Property ReportID() As Guid
        Get
            Return m_ReportID
        End Get
        Set(ByVal Value As Guid)
            m_ReportID = Value
        End Set
    End Property

    ''' <summary>
    ''' The column is declared at 100 characters, but the setter does not trim, so a longer number
    ''' string is kept in full.
    ''' </summary>
    Private m_ReportNum As String
    ''' <summary>
    ''' 编号
    ''' </summary>
    <DatabaseField(Length:=100, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property ReportNum() As String
        Get
            Return m_ReportNum
        End Get
        Set(ByVal Value As String)
            m_ReportNum = Value
        End Set
    End Property

    Private m_ReportWriter As String
    ''' <summary>
    ''' 编写人
    ''' </summary>
    <DatabaseField(Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property ReportWriter() As String
        Get
            Return m_ReportWriter
        End Get
        Set(ByVal Value As String)
            m_ReportWriter = Value
        End Set
    End Property

    ''' <summary>
    ''' A new instance holds DateTime.MinValue here until a date is assigned.
    ''' </summary>
    Private m_Time As DateTime
    ''' <summary>
    ''' 日期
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
    ''' This is the only property in the class flagged IsComplexField. It maps to an ntext column
    ''' rather than a length-limited nvarchar like its neighbours.
    ''' </summary>
    Private m_ReportContent As String
    ''' <summary>
    ''' 月报内容
    ''' </summary>
    <DatabaseField(Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False, IsComplexField:=True)> _
    Public Property ReportContent() As String
        Get
            Return m_ReportContent
        End Get
        Set(ByVal Value As String)
            m_ReportContent = Value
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
    ''' Stored as a plain integer with no range check, and it defaults to 0 on a new instance. The
    ''' class gives its values no meaning of its own.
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
