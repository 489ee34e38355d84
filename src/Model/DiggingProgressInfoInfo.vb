' Maps one DiggingProgressInfo row. The row stores a FieldName with a KeyValue, a SecValue and an
' ntext SpecialValue, tagged with SectionName, RegionName and RepositType text, a DateAndTime and
' a smallint Visible value. Each property is a plain get/set over its field. DatabaseField
' attributes declare column names, SQL types and lengths, with ID as the non-identity primary key.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<DatabaseTable("DiggingProgressInfo")> _
<Serializable()> _
Public Class DiggingProgressInfoInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Model"

    Private m_ID As Guid
    ''' <summary>
    ''' ID
    ''' </summary>
    <DatabaseField("ID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
Public Property ID() As Guid
        Get
            Return m_ID
        End Get
        Set(ByVal value As Guid)
            m_ID = value
        End Set
    End Property

    ''' <summary>
    ''' FieldName is stored as plain text, not as a reference. The name is resolved only wherever
    ''' the string is used.
    ''' </summary>
    Private m_FieldName As String
    ''' <summary>
    ''' 需要读取的字段名称
    ''' </summary>
    <DatabaseField("FieldName", Length:=100, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property FieldName() As String
        Get
            Return m_FieldName
        End Get
        Set(ByVal value As String)
            m_FieldName = value
        End Set
    End Property

    ''' <summary>
    ''' KeyValue and SecValue are both 200-character text columns. No numeric type is enforced, and
    ''' no conversion happens in this class.
    ''' </summary>
    Private m_KeyValue As String
    ''' <summary>
    ''' 值
    ''' </summary>
    <DatabaseField("KeyValue", Length:=200, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property KeyValue() As String
        Get
            Return m_KeyValue
        End Get
        Set(ByVal value As String)
            m_KeyValue = value
        End Set
    End Property

    Private m_SecValue As String
    ''' <summary>
    ''' 第二个值
    ''' </summary>
    <DatabaseField("SecValue", Length:=200, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property SecValue() As String
        Get
            Return m_SecValue
        End Get
        Set(ByVal value As String)
            m_SecValue = value
        End Set
    End Property

    ''' <summary>
    ''' SpecialValue is ntext, so it is not held to the 200-character cap of KeyValue and SecValue.
    ''' </summary>
    Private m_SpecialValue As String
    ''' <summary>
    ''' 特殊的值，用于一些特殊的定制化，比如T3
    ''' </summary>
    <DatabaseField("SpecialValue", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
Public Property SpecialValue() As String
        Get
            Return m_SpecialValue
        End Get
        Set(ByVal value As String)
            m_SpecialValue = value
        End Set
    End Property

    Private m_SectionName As String
    ''' <summary>
    ''' 标段名称
    ''' </summary>
    <DatabaseField("SectionName", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property SectionName() As String
        Get
            Return m_SectionName
        End Get
        Set(ByVal value As String)
            m_SectionName = value
        End Set
    End Property

    Private m_RegionName As String
    ''' <summary>
    ''' 区间名称
    ''' </summary>
    <DatabaseField("RegionName", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property RegionName() As String
        Get
            Return m_RegionName
        End Get
        Set(ByVal value As String)
            m_RegionName = value
        End Set
    End Property

    Private m_RepositType As String
    ''' <summary>
    ''' 责任主体如：业主，监理，施工
    ''' </summary>
    <DatabaseField("RepositType", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property RepositType() As String
        Get
            Return m_RepositType
        End Get
        Set(ByVal value As String)
            m_RepositType = value
        End Set
    End Property

    ''' <summary>
    ''' An unset DateAndTime is DateTime.MinValue. This class has no helper that blanks sentinel
    ''' dates.
    ''' </summary>
    Private m_DateAndTime As DateTime
    ''' <summary>
    ''' 数据日期
    ''' </summary>
    <DatabaseField("DateAndTime", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
Public Property DateAndTime() As DateTime
        Get
            Return m_DateAndTime
        End Get
        Set(ByVal value As DateTime)
            m_DateAndTime = value
        End Set
    End Property

    ''' <summary>
    ''' The column is declared smallint but the property is Integer. Values outside -32768 to 32767
    ''' can therefore be set here yet do not fit the declared column type.
    ''' </summary>
    Private m_Visible As Integer
    ''' <summary>
    ''' 数据类型，用于选择不同的数据（是否可见，可用于前台界面的其它需要选择的时候使用
    ''' </summary>
    <DatabaseField("Visible", Length:=2, Type:="smallint", IsPK:=False, IsIdentity:=False)> _
Public Property Visible() As Integer
        Get
            Return m_Visible
        End Get
        Set(ByVal value As Integer)
            m_Visible = value
        End Set
    End Property

#End Region
End Class
End Namespace
