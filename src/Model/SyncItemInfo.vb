Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
''' <summary>
''' SyncItemInfo object for database table 'SyncItem'.
''' </summary>
<Serializable(), DatabaseTable("SyncItem")> _
Public Class SyncItemInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Member Variables"

    ''' <summary>
    ''' Guid is a value type, so an item whose id was never assigned holds Guid.Empty rather than
    ''' Nothing.
    ''' </summary>
    Private m_SyncItemId As Guid
    Private m_SyncItemName As String
    ''' <summary>
    ''' ServerClassName and ClientClassName map to 255-character columns. The setters do not check
    ''' the length.
    ''' </summary>
    Private m_ServerClassName As String
    Private m_ClientClassName As String
    ''' <summary>
    ''' If this is never set, it holds DateTime.MinValue. That is earlier than the first date an SQL
    ''' datetime column can store, so assign it before the row is written.
    ''' </summary>
    Private m_LastSyncTime As DateTime
    ''' <summary>
    ''' An Integer defaults to 0, so an item whose order was never set sorts as 0.
    ''' </summary>
    Private m_SyncOrder As Integer

#End Region

    ''' <summary>
    ''' Default ctor
    ''' </summary>
    Public Sub New()
    End Sub

#Region "Public Properties"

    ''' <summary>
    ''' Object property for database table column 'SyncItemId'.
    ''' </summary>
    <DatabaseField("SyncItemId", Length:=16, Type:="uniqueidentifier", isPK:=True, isIdentity:=False)> _
    Public Property SyncItemId() As Guid
        Get
            Return m_SyncItemId
        End Get
        Set(ByVal Value As Guid)
            m_SyncItemId = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'SyncItemName'.
    ''' </summary>
    <DatabaseField("SyncItemName", Length:=50, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property SyncItemName() As String
        Get
            Return m_SyncItemName
        End Get
        Set(ByVal Value As String)
            m_SyncItemName = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'ServerClassName'.
    ''' </summary>
    <DatabaseField("ServerClassName", Length:=255, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property ServerClassName() As String
        Get
            Return m_ServerClassName
        End Get
        Set(ByVal Value As String)
            m_ServerClassName = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'ClientClassName'.
    ''' </summary>
    <DatabaseField("ClientClassName", Length:=255, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property ClientClassName() As String
        Get
            Return m_ClientClassName
        End Get
        Set(ByVal Value As String)
            m_ClientClassName = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'LastSyncTime'.
    ''' </summary>
    <DatabaseField("LastSyncTime", Length:=16, Type:="datetime", isPK:=False, isIdentity:=False)> _
    Public Property LastSyncTime() As DateTime
        Get
            Return m_LastSyncTime
        End Get
        Set(ByVal Value As DateTime)
            m_LastSyncTime = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'SyncOrder'.
    ''' </summary>
    <DatabaseField("SyncOrder", Length:=4, Type:="int", isPK:=False, isIdentity:=False)> _
    Public Property SyncOrder() As Integer
        Get
            Return m_SyncOrder
        End Get
        Set(ByVal Value As Integer)
            m_SyncOrder = Value
        End Set
    End Property

#End Region

End Class
End Namespace
