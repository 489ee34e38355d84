' Maps one row of the BuildDig table: a Guid key, an integer BID, a BuildStatus flag, start and
' end dates, an AbidanceTime text and a memo. Every mapped property is a plain field wrapper
' declared through DatabaseField attributes. The read-only StartTime and EndTime strings are not
' columns. They render StartDate and EndDate as yyyy-MM-dd and return an empty string for
' 1900-01-01.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<DatabaseTable("BuildDig")> _
<Serializable()> _
Public Class BuildDigInfo
    Implements SoilNET.Framework.IDAL.IModelBase

    Private m_BuildDigID As Guid
    ''' <summary>
    ''' BuildDigID
    ''' </summary>
    <DatabaseField("BuildDigID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
Public Property BuildDigID() As Guid
        Get
            Return m_BuildDigID
        End Get
        Set(ByVal value As Guid)
            m_BuildDigID = value
        End Set
    End Property

    ''' <summary>
    ''' BID is an ordinary int column, separate from the BuildDigID key and not an identity, so its
    ''' value comes from whoever sets it.
    ''' </summary>
    Private m_BID As Integer
    ''' <summary>
    ''' BID
    ''' </summary>
    <DatabaseField("BID", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
Public Property BID() As Integer
        Get
            Return m_BID
        End Get
        Set(ByVal value As Integer)
            m_BID = value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any Integer without a check, and a new instance starts at 0.
    ''' </summary>
    Private m_BuildStatus As Integer
    ''' <summary>
    ''' BuildStatus  （1：修建或开挖   0：回填或拆除 ）
    ''' </summary>
    <DatabaseField("BuildStatus", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
Public Property BuildStatus() As Integer
        Get
            Return m_BuildStatus
        End Get
        Set(ByVal value As Integer)
            m_BuildStatus = value
        End Set
    End Property

    Private m_StartDate As DateTime
    ''' <summary>
    ''' StartDate
    ''' </summary>
    <DatabaseField("StartDate", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
Public Property StartDate() As DateTime
        Get
            Return m_StartDate
        End Get
        Set(ByVal value As DateTime)
            m_StartDate = value
        End Set
    End Property

    Private m_EndDate As DateTime
    ''' <summary>
    ''' EndDate
    ''' </summary>
    <DatabaseField("EndDate", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
Public Property EndDate() As DateTime
        Get
            Return m_EndDate
        End Get
        Set(ByVal value As DateTime)
            m_EndDate = value
        End Set
    End Property

    ''' <summary>
    ''' AbidanceTime is free text of up to 200 characters and is not computed from StartDate and
    ''' EndDate. Nothing in this class keeps them consistent.
    ''' </summary>
    Private m_AbidanceTime As String
    ''' <summary>
    ''' AbidanceTime
    ''' </summary>
    <DatabaseField("AbidanceTime", Length:=200, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property AbidanceTime() As String
        Get
            Return m_AbidanceTime
        End Get
        Set(ByVal value As String)
            m_AbidanceTime = value
        End Set
    End Property

    Private m_MEMO As String
    ''' <summary>
    ''' MEMO
    ''' </summary>
    <DatabaseField("MEMO", Length:=200, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property MEMO() As String
        Get
            Return m_MEMO
        End Get
        Set(ByVal value As String)
            m_MEMO = value
        End Set
    End Property


    ''' <summary>
    ''' Although named StartTime, this is a string view of StartDate with no DatabaseField
    ''' attribute. Any StartDate on 1900-01-01, whatever its time of day, gives an empty string.
    ''' </summary>
    Public ReadOnly Property StartTime As String
        Get
            If Me.StartDate.ToString("yyyy-MM-dd") = "1900-01-01" Then
                Return String.Empty
            End If
            Return Me.StartDate.ToString("yyyy-MM-dd")
        End Get
    End Property

    ''' <summary>
    ''' Works like StartTime but for EndDate. An unset EndDate of 0001-01-01 is not blanked and
    ''' prints as 0001-01-01.
    ''' </summary>
    Public ReadOnly Property EndTime As String
        Get
            If Me.EndDate.ToString("yyyy-MM-dd") = "1900-01-01" Then
                Return String.Empty
            End If
            Return Me.EndDate.ToString("yyyy-MM-dd")
        End Get
    End Property

End Class
End Namespace
