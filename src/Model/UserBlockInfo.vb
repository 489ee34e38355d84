Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
''' <summary>
''' UserBlockInfo object for database table 'UserBlock'.
''' </summary>
<Serializable(), DatabaseTable("UserBlock")> _
Public Class UserBlockInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Member Variables"

    ''' <summary>
    ''' UserBlockID is the key and is not an identity. It stays Guid.Empty until assigned.
    ''' </summary>
    Private m_UserBlockID As Guid
    ''' <summary>
    ''' layerID and BlockID are plain int columns, not keys. Nothing here stops two rows from
    ''' sharing the same pair.
    ''' </summary>
    Private m_layerID As Integer
    Private m_BlockID As Integer
    ''' <summary>
    ''' BlockStatus is a raw integer code with no values defined here. It reads 0 when unset.
    ''' </summary>
    Private m_BlockStatus As Integer
    ''' <summary>
    ''' The 1900-01-01 value is the only one that StartTime and EndTime treat as blank. A never-set
    ''' value holds DateTime.MinValue instead.
    ''' </summary>
    Private m_StartDate As DateTime
    Private m_EndDate As DateTime
    ''' <summary>
    ''' AbidanceTime, ConstructStatus and BlockInfo map to varchar columns, while Remark and the
    ''' matching fields in UserUnderPropInfo are nvarchar. Changing column types on one side should
    ''' keep that difference in mind.
    ''' </summary>
    Private m_AbidanceTime As String
    Private m_ConstructStatus As String
    ''' <summary>
    ''' BlockInfo is free text of up to 255 characters. It is not derived from layerID or BlockID.
    ''' </summary>
    Private m_BlockInfo As String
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
            ' The comparison is on formatted text, so a value of 1900-01-01 at any time of day
            ' counts as blank. DateTime.MinValue formats as 0001-01-01 and is shown.
            If Me.StartDate.ToString("yyyy-MM-dd") = "1900-01-01" Then
                Return String.Empty
            End If

            ' Only the date part is returned, and any time of day is dropped.
            Return Me.StartDate.ToString("yyyy-MM-dd")
        End Get
    End Property

    ''' <summary>
    ''' 结束时间，当数据库的值为1900-01-01时，返回空字符串
    ''' </summary>
    ''' <remarks>EndDate属性的时间字符串</remarks>
    Public ReadOnly Property EndTime() As String
        Get
            ' EndTime is checked independently of StartTime, so either one can be blank on its
            ' own.
            If Me.EndDate.ToString("yyyy-MM-dd") = "1900-01-01" Then
                Return String.Empty
            End If

            Return Me.EndDate.ToString("yyyy-MM-dd")
        End Get
    End Property

    ''' <summary>
    ''' Object property for database table column 'UserBlockID'.
    ''' </summary>
    <DatabaseField("UserBlockID", Length:=16, Type:="uniqueidentifier", isPK:=True, isIdentity:=False)> _
    Public Property UserBlockID() As Guid
        Get
            Return m_UserBlockID
        End Get
        Set(ByVal Value As Guid)
            m_UserBlockID = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'layerID'.
    ''' </summary>
    <DatabaseField("layerID", Length:=4, Type:="int", isPK:=False, isIdentity:=False)> _
    Public Property layerID() As Integer
        Get
            Return m_layerID
        End Get
        Set(ByVal Value As Integer)
            m_layerID = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'BlockID'.
    ''' </summary>
    <DatabaseField("BlockID", Length:=4, Type:="int", isPK:=False, isIdentity:=False)> _
    Public Property BlockID() As Integer
        Get
            Return m_BlockID
        End Get
        Set(ByVal Value As Integer)
            m_BlockID = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'BlockStatus'.
    ''' </summary>
    <DatabaseField("BlockStatus", Length:=4, Type:="int", isPK:=False, isIdentity:=False)> _
    Public Property BlockStatus() As Integer
        Get
            Return m_BlockStatus
        End Get
        Set(ByVal Value As Integer)
            m_BlockStatus = Value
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
    <DatabaseField("AbidanceTime", Length:=50, Type:="varchar", isPK:=False, isIdentity:=False)> _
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
    <DatabaseField("ConstructStatus", Length:=50, Type:="varchar", isPK:=False, isIdentity:=False)> _
    Public Property ConstructStatus() As String
        Get
            Return m_ConstructStatus
        End Get
        Set(ByVal Value As String)
            m_ConstructStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'BlockInfo'.
    ''' </summary>
    <DatabaseField("BlockInfo", Length:=255, Type:="varchar", isPK:=False, isIdentity:=False)> _
    Public Property BlockInfo() As String
        Get
            Return m_BlockInfo
        End Get
        Set(ByVal Value As String)
            m_BlockInfo = Value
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
