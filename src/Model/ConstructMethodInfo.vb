' Holds one row of the ConstructMethod table: a Guid key, a method name, a method type name and a
' remark. Each is a plain property over its field, with DatabaseField attributes giving the column
' name, nvarchar type and 255-character length.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<DatabaseTable("ConstructMethod")> _
<Serializable()> _
Public Class ConstructMethodInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Model"

    ''' <summary>
    ''' With IsIdentity:=False the Guid key is set on the object rather than generated by the
    ''' database. Until it is set, it reads Guid.Empty.
    ''' </summary>
    Private m_ConstructMethodID As Guid
    ''' <summary>
    ''' ConstructMethodID
    ''' </summary>
    <DatabaseField("ConstructMethodID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
Public Property ConstructMethodID() As Guid
        Get
            Return m_ConstructMethodID
        End Get
        Set(ByVal value As Guid)
            m_ConstructMethodID = value
        End Set
    End Property

    ''' <summary>
    ''' MethodName has the same 255-character width as ConstructInfoInfo.MethodName. This class does
    ''' not enforce uniqueness.
    ''' </summary>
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

    Private m_MethodTypeName As String
    ''' <summary>
    ''' MethodTypeName
    ''' </summary>
    <DatabaseField("MethodTypeName", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property MethodTypeName() As String
        Get
            Return m_MethodTypeName
        End Get
        Set(ByVal value As String)
            m_MethodTypeName = value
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
