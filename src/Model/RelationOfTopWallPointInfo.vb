' Holds one row of the RelationOfTopWallPoint table as a serializable object that links a group
' Guid to a point Guid and adds a refresh type and a refresh time. Each property reads and writes
' its own private field with no checks. Its DatabaseField attribute gives the column name, a size
' and a SQL type for the framework code that maps IModelBase objects.
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model
<Serializable()> _
   <DatabaseTable("RelationOfTopWallPoint")> _
Public Class RelationOfTopWallPointInfo
    Implements SoilNET.Framework.IDAL.IModelBase
    ''' <summary>
    ''' Key column. The extra True argument on its attribute appears only on this property in the
    ''' class, which matches the summary calling it the primary key.
    ''' </summary>
    Private m_relationId As Guid

    ''' <summary>
    ''' 中心关系表主键标识
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("relationId", 16, "uniqueidentifier", True)> _
    Public Property relationId() As Guid
        Get
            Return m_relationId
        End Get
        Set(ByVal value As Guid)
            m_relationId = value
        End Set
    End Property
    Private m_groupId As Guid

    <DatabaseField("groupId", 16, "uniqueidentifier")> _
    Public Property groupId() As Guid
        Get
            Return m_groupId
        End Get
        Set(ByVal value As Guid)
            m_groupId = value
        End Set
    End Property

    ''' <summary>
    ''' The backing field m_pointId is declared below this property, and VB resolves it whatever the
    ''' order.
    ''' </summary>
    <DatabaseField("pointId", 16, "uniqueidentifier")> _
    Public Property pointId() As Guid
        Get
            Return m_pointId
        End Get
        Set(ByVal value As Guid)
            m_pointId = value
        End Set
    End Property
    Private m_pointId As Guid


    Private m_freshType As Int32

    ''' <summary>
    ''' true 为水平 false为垂直
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("freshType", 2, "smallint")> _
    Public Property freshType() As Int32
        Get
            Return m_freshType
        End Get
        Set(ByVal value As Int32)
            m_freshType = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a 64-bit integer in a bigint column, not as a DateTime. Nothing here says what
    ''' unit it counts in.
    ''' </summary>
    Private m_freshTime As Int64

    ''' <summary>
    ''' 刷新时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("freshTime", 8, "bigint")> _
    Public Property freshTime() As Int64
        Get
            Return m_freshTime
        End Get
        Set(ByVal value As Int64)
            m_freshTime = value
        End Set
    End Property


End Class
End Namespace
