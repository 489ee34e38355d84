' Holds one ProjectBasicInfo row as a serializable object with a Guid key and six nvarchar columns
' of differing declared lengths: FieldName, KeyValue, SecValue, GroupName, RepositType and
' DefaultValueList. Each property stores and returns its private field without trimming, parsing
' or checking its length against the attribute.
Namespace Model
#Region "ProjectBasicInfoInfo"
''' <summary>
''' Table:ProjectBasicInfo
''' </summary>
<Serializable(), SoilNET.Framework.ModelBase.Attributes.DatabaseTable("ProjectBasicInfo")> Public Class ProjectBasicInfoInfo
    Implements SoilNET.Framework.IDAL.IModelBase
    ''' <summary>
    ''' ID is the only IsPK column and is not an identity, so a new object's ID keeps the Guid
    ''' default until a caller assigns one.
    ''' </summary>
    Private m_ID As Guid
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("ID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> Public Property ID() As Guid
        Get
            Return Me.m_ID
        End Get
        Set(ByVal Value As Guid)
            Me.m_ID = Value
        End Set
    End Property

    Private m_FieldName As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("FieldName", Length:=100, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property FieldName() As String
        Get
            Return Me.m_FieldName
        End Get
        Set(ByVal Value As String)
            Me.m_FieldName = Value
        End Set
    End Property

    Private m_KeyValue As String
    ''' <summary>
    ''' KeyValue and SecValue are both declared with Length 200, twice the 100 of FieldName. The
    ''' setters check neither length.
    ''' </summary>
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("KeyValue", Length:=200, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property KeyValue() As String
        Get
            Return Me.m_KeyValue
        End Get
        Set(ByVal Value As String)
            Me.m_KeyValue = Value
        End Set
    End Property

    Private m_SecValue As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("SecValue", Length:=200, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property SecValue() As String
        Get
            Return Me.m_SecValue
        End Get
        Set(ByVal Value As String)
            Me.m_SecValue = Value
        End Set
    End Property

    Private m_GroupName As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("GroupName", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property GroupName() As String
        Get
            Return Me.m_GroupName
        End Get
        Set(ByVal Value As String)
            Me.m_GroupName = Value
        End Set
    End Property

    Private m_RepositType As String
    ''' <summary>
    ''' GroupName and RepositType share the declared Length 50, and both default to Nothing until
    ''' assigned.
    ''' </summary>
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("RepositType", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property RepositType() As String
        Get
            Return Me.m_RepositType
        End Get
        Set(ByVal Value As String)
            Me.m_RepositType = Value
        End Set
    End Property

    Private m_DefaultValueList As String
    ''' <summary>
    ''' DefaultValueList is a single string with a declared Length of 300, the longest in the class.
    ''' The class does not split or interpret its contents.
    ''' </summary>
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("DefaultValueList", Length:=300, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property DefaultValueList() As String
        Get
            Return Me.m_DefaultValueList
        End Get
        Set(ByVal Value As String)
            Me.m_DefaultValueList = Value
        End Set
    End Property
End Class
#End Region
End Namespace
