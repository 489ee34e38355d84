Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
''' <summary>
''' SyncRowsInfo object for database table 'SyncRows'.
''' </summary>
<Serializable(), DatabaseTable("SyncRows")> _
Public Class SyncRowsInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Member Variables"

    ''' <summary>
    ''' This related object carries no DatabaseField attribute. Its setter does not update
    ''' SyncItemId, so the object and the stored id can disagree if only one of them is set.
    ''' </summary>
    Private _SyncItem As SyncItemInfo
    ''' <summary>
    ''' SyncRows is the key and is marked isIdentity. Until a value is assigned it reads 0.
    ''' </summary>
    Private m_SyncRows As Integer
    Private m_SyncTime As DateTime
    ''' <summary>
    ''' OperateType is a raw integer code. Its values are not defined in this class.
    ''' </summary>
    Private m_OperateType As Integer
    ''' <summary>
    ''' PKValue is Guid.Empty when unset, and it is not tied to SyncItemId.
    ''' </summary>
    Private m_PKValue As Guid
    Private m_SyncItemId As Guid

#End Region

    ''' <summary>
    ''' Default ctor
    ''' </summary>
    Public Sub New()
    End Sub

#Region "Public Properties"

    ''' <summary>
    ''' Object property for database table 'SyncItem'.
    ''' </summary>
    Public Property SyncItem() As SyncItemInfo
        Get
            Return _SyncItem
        End Get
        Set(ByVal Value As SyncItemInfo)
            _SyncItem = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'SyncRows'.
    ''' </summary>
    <DatabaseField("SyncRows", Length:=4, Type:="int", isPK:=True, isIdentity:=True)> _
    Public Property SyncRows() As Integer
        Get
            Return m_SyncRows
        End Get
        Set(ByVal Value As Integer)
            m_SyncRows = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'SyncTime'.
    ''' </summary>
    <DatabaseField("SyncTime", Length:=16, Type:="datetime", isPK:=False, isIdentity:=False)> _
    Public Property SyncTime() As DateTime
        Get
            Return m_SyncTime
        End Get
        Set(ByVal Value As DateTime)
            m_SyncTime = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'OperateType'.
    ''' </summary>
    <DatabaseField("OperateType", Length:=4, Type:="int", isPK:=False, isIdentity:=False)> _
    Public Property OperateType() As Integer
        Get
            Return m_OperateType
        End Get
        Set(ByVal Value As Integer)
            m_OperateType = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'PKValue'.
    ''' </summary>
    <DatabaseField("PKValue", Length:=16, Type:="uniqueidentifier", isPK:=False, isIdentity:=False)> _
    Public Property PKValue() As Guid
        Get
            Return m_PKValue
        End Get
        Set(ByVal Value As Guid)
            m_PKValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'SyncItemId'.
    ''' </summary>
    <DatabaseField("SyncItemId", Length:=16, Type:="uniqueidentifier", isPK:=False, isIdentity:=False)> _
    Public Property SyncItemId() As Guid
        Get
            Return m_SyncItemId
        End Get
        Set(ByVal Value As Guid)
            m_SyncItemId = Value
        End Set
    End Property

#End Region

End Class
End Namespace
