' Maps one GatherDataTables row: its own Guid key, a GatherTableID Guid, a database name, a data
' date-time, a creation time and a comment of up to 500 characters. All properties are plain
' get/set wrappers over private fields, with DatabaseField column declarations read by the SoilNET
' model layer.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<DatabaseTable("GatherDataTables")> _
<Serializable()> _
Public Class GatherDataTablesInfo
    Implements SoilNET.Framework.IDAL.IModelBase

#Region "Model"

    Private m_GatherDataTablesID As Guid
    ''' <summary>
    ''' GatherDataTablesID
    ''' </summary>
    <DatabaseField("GatherDataTablesID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
Public Property GatherDataTablesID() As Guid
        Get
            Return m_GatherDataTablesID
        End Get
        Set(ByVal value As Guid)
            m_GatherDataTablesID = value
        End Set
    End Property

    ''' <summary>
    ''' GatherTableID is an ordinary Guid column, not the key. This class does not check that it
    ''' matches any record.
    ''' </summary>
    Private m_GatherTableID As Guid
    ''' <summary>
    ''' 数据状况对应的TableID
    ''' </summary>
    <DatabaseField("GatherTableID", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
Public Property GatherTableID() As Guid
        Get
            Return m_GatherTableID
        End Get
        Set(ByVal value As Guid)
            m_GatherTableID = value
        End Set
    End Property

    ''' <summary>
    ''' DataBaseName is text of up to 50 characters. Nothing here checks that a database of that
    ''' name exists.
    ''' </summary>
    Private m_DataBaseName As String
    ''' <summary>
    ''' 数据库的名称
    ''' </summary>
    <DatabaseField("DataBaseName", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property DataBaseName() As String
        Get
            Return m_DataBaseName
        End Get
        Set(ByVal value As String)
            m_DataBaseName = value
        End Set
    End Property

    ''' <summary>
    ''' DatasDateTime and CreateTime are independent, and this class fills neither, so CreateTime
    ''' stays DateTime.MinValue until it is assigned.
    ''' </summary>
    Private m_DatasDateTime As DateTime
    ''' <summary>
    ''' DatasDateTime
    ''' </summary>
    <DatabaseField("DatasDateTime", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
Public Property DatasDateTime() As DateTime
        Get
            Return m_DatasDateTime
        End Get
        Set(ByVal value As DateTime)
            m_DatasDateTime = value
        End Set
    End Property

    Private m_CreateTime As DateTime
    ''' <summary>
    ''' CreateTime
    ''' </summary>
    <DatabaseField("CreateTime", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
Public Property CreateTime() As DateTime
        Get
            Return m_CreateTime
        End Get
        Set(ByVal value As DateTime)
            m_CreateTime = value
        End Set
    End Property

    ''' <summary>
    ''' At 500 characters, Comment is the widest nvarchar column among these models.
    ''' </summary>
    Private m_Comment As String
    ''' <summary>
    ''' 数据测试测量状况记录表
    ''' </summary>
    <DatabaseField("Comment", Length:=500, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property Comment() As String
        Get
            Return m_Comment
        End Get
        Set(ByVal value As String)
            m_Comment = value
        End Set
    End Property


#End Region
End Class
End Namespace
