' Carries one row of the ConferenceInfo table: a Guid key, a number, a name, a type, a date-time,
' long Content text, a memo and an integer FreshType. Every property simply stores and returns its
' backing field. The DatabaseField attributes declare each column's name, SQL type and length, and
' mark ConferenceInfoID as the non-identity primary key.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<DatabaseTable("ConferenceInfo")> _
<Serializable()> _
Public Class ConferenceInfoInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Model"

    ''' <summary>
    ''' The key is not generated by the database, so it has to be assigned on the object. A new
    ''' instance holds Guid.Empty.
    ''' </summary>
    Private m_ConferenceInfoID As Guid
    ''' <summary>
    ''' ConferenceInfoID
    ''' </summary>
    <DatabaseField("ConferenceInfoID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
Public Property ConferenceInfoID() As Guid
        Get
            Return m_ConferenceInfoID
        End Get
        Set(ByVal value As Guid)
            m_ConferenceInfoID = value
        End Set
    End Property

    ''' <summary>
    ''' ConferenceNum is stored as nvarchar text, so a number such as 007 keeps its leading zeros
    ''' and is compared as a string.
    ''' </summary>
    Private m_ConferenceNum As String
    ''' <summary>
    ''' ConferenceNum
    ''' </summary>
    <DatabaseField("ConferenceNum", Length:=100, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property ConferenceNum() As String
        Get
            Return m_ConferenceNum
        End Get
        Set(ByVal value As String)
            m_ConferenceNum = value
        End Set
    End Property

    Private m_ConferenceName As String
    ''' <summary>
    ''' ConferenceName
    ''' </summary>
    <DatabaseField("ConferenceName", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property ConferenceName() As String
        Get
            Return m_ConferenceName
        End Get
        Set(ByVal value As String)
            m_ConferenceName = value
        End Set
    End Property

    ''' <summary>
    ''' Time holds both date and time. Unlike BolsterInfoInfo and BuildDigInfo, this class has no
    ''' display helper that blanks a 1900-01-01 value.
    ''' </summary>
    Private m_Time As DateTime
    ''' <summary>
    ''' Time
    ''' </summary>
    <DatabaseField("Time", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
Public Property Time() As DateTime
        Get
            Return m_Time
        End Get
        Set(ByVal value As DateTime)
            m_Time = value
        End Set
    End Property

    Private m_ConferenceType As String
    ''' <summary>
    ''' ConferenceType
    ''' </summary>
    <DatabaseField("ConferenceType", Length:=100, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property ConferenceType() As String
        Get
            Return m_ConferenceType
        End Get
        Set(ByVal value As String)
            m_ConferenceType = value
        End Set
    End Property

    ''' <summary>
    ''' Content is the only field in these models flagged IsComplexField:=True. It is also ntext, so
    ''' it is not capped like the 255-character nvarchar columns.
    ''' </summary>
    Private m_Content As String
    ''' <summary>
    ''' Content
    ''' </summary>
    <DatabaseField("Content", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False, IsComplexField:=True)> _
Public Property Content() As String
        Get
            Return m_Content
        End Get
        Set(ByVal value As String)
            m_Content = value
        End Set
    End Property

    Private m_Memo As String
    ''' <summary>
    ''' Memo
    ''' </summary>
    <DatabaseField("Memo", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property Memo() As String
        Get
            Return m_Memo
        End Get
        Set(ByVal value As String)
            m_Memo = value
        End Set
    End Property

    ''' <summary>
    ''' FreshType is a plain int with no range check. A new instance starts at 0.
    ''' </summary>
    Private m_FreshType As Integer
    ''' <summary>
    ''' FreshType
    ''' </summary>
    <DatabaseField("FreshType", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
Public Property FreshType() As Integer
        Get
            Return m_FreshType
        End Get
        Set(ByVal value As Integer)
            m_FreshType = value
        End Set
    End Property

#End Region

End Class
End Namespace
