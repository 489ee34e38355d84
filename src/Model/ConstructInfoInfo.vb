' Maps rows of the ConstructInfo table, where every column except the Guid key and the int Index
' is nvarchar(255) text. A value of any kind is therefore kept as a FieldValue string next to a
' FieldValueType string, and grouped by ProjectName and MethodName text. All properties are plain
' get/set wrappers declared to the framework through DatabaseField attributes.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<DatabaseTable("ConstructInfo")> _
<Serializable()> _
Public Class ConstructInfoInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Model"

    Private m_ConstructInfoID As Guid
    ''' <summary>
    ''' ConstructInfoID
    ''' </summary>
    <DatabaseField("ConstructInfoID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
Public Property ConstructInfoID() As Guid
        Get
            Return m_ConstructInfoID
        End Get
        Set(ByVal value As Guid)
            m_ConstructInfoID = value
        End Set
    End Property

    ''' <summary>
    ''' ProjectName and MethodName are plain text, not Guid references. Any link to
    ''' ConstructMethodInfo.MethodName can only be made by matching the strings.
    ''' </summary>
    Private m_ProjectName As String
    ''' <summary>
    ''' ProjectName
    ''' </summary>
    <DatabaseField("ProjectName", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property ProjectName() As String
        Get
            Return m_ProjectName
        End Get
        Set(ByVal value As String)
            m_ProjectName = value
        End Set
    End Property

    Private m_MethodName As String
    ''' <summary>
    ''' MethodName
    ''' </summary>
    <DatabaseField("MethodName", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property MethodName() As String
        Get
            Return m_MethodName
        End Get
        Set(ByVal value As String)
            m_MethodName = value
        End Set
    End Property

    Private m_FieldName As String
    ''' <summary>
    ''' FieldName
    ''' </summary>
    <DatabaseField("FieldName", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property FieldName() As String
        Get
            Return m_FieldName
        End Get
        Set(ByVal value As String)
            m_FieldName = value
        End Set
    End Property

    ''' <summary>
    ''' FieldValue is stored as text whatever FieldValueType says. This class performs no conversion
    ''' between the two.
    ''' </summary>
    Private m_FieldValue As String
    ''' <summary>
    ''' FieldValue
    ''' </summary>
    <DatabaseField("FieldValue", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property FieldValue() As String
        Get
            Return m_FieldValue
        End Get
        Set(ByVal value As String)
            m_FieldValue = value
        End Set
    End Property

    Private m_FieldValueType As String
    ''' <summary>
    ''' FieldValueType
    ''' </summary>
    <DatabaseField("FieldValueType", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property FieldValueType() As String
        Get
            Return m_FieldValueType
        End Get
        Set(ByVal value As String)
            m_FieldValueType = value
        End Set
    End Property

    ''' <summary>
    ''' Index is an int with no uniqueness or range rule in this class. A new instance starts at 0.
    ''' </summary>
    Private m_Index As Integer
    ''' <summary>
    ''' Index
    ''' </summary>
    <DatabaseField("Index", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
Public Property Index() As Integer
        Get
            Return m_Index
        End Get
        Set(ByVal value As Integer)
            m_Index = value
        End Set
    End Property

    Private m_Remark As String
    ''' <summary>
    ''' Remark
    ''' </summary>
    <DatabaseField("Remark", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property Remark() As String
        Get
            Return m_Remark
        End Get
        Set(ByVal value As String)
            m_Remark = value
        End Set
    End Property


#End Region
End Class

End Namespace
