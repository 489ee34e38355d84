Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
''' <summary>
''' Tunnel_WayInfo object for database table 'Tunnel_WayInfo'.
''' </summary>
<Serializable(), DatabaseTable("Tunnel_WayInfo")> _
Public Class Tunnel_WayInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Member Variables"

    ''' <summary>
    ''' WayID is the key and is not an identity. It is Guid.Empty until assigned.
    ''' </summary>
    Private m_WayID As Guid
    ''' <summary>
    ''' WayName is also what ToString returns, so anything that formats this object by ToString
    ''' shows this text.
    ''' </summary>
    Private m_WayName As String
    Private m_SurveryDepartment As String
    Private m_Contractor As String
    ''' <summary>
    ''' ProjectManager is limited to 50 characters while the other text columns here allow 250. None
    ''' of the setters check these limits.
    ''' </summary>
    Private m_ProjectManager As String
    Private m_WardCompany As String
    Private m_WardManager As String
    Private m_ProjectName As String
    ''' <summary>
    ''' Remark, like the other strings, is Nothing rather than empty until set.
    ''' </summary>
    Private m_Remark As String

#End Region

    ''' <summary>
    ''' Default ctor
    ''' </summary>
    Public Sub New()
    End Sub

#Region "Public Properties"

    ''' <summary>
    ''' Object property for database table column 'WayID'.
    ''' </summary>
    <DatabaseField("WayID", Length:=16, Type:="uniqueidentifier", isPK:=True, isIdentity:=False)> _
    Public Property WayID() As Guid
        Get
            Return m_WayID
        End Get
        Set(ByVal Value As Guid)
            m_WayID = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'WayName'.
    ''' </summary>
    <DatabaseField("WayName", Length:=250, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property WayName() As String
        Get
            Return m_WayName
        End Get
        Set(ByVal Value As String)
            m_WayName = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'SurveryDepartment'.
    ''' </summary>
    <DatabaseField("SurveryDepartment", Length:=250, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property SurveryDepartment() As String
        Get
            Return m_SurveryDepartment
        End Get
        Set(ByVal Value As String)
            m_SurveryDepartment = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'Contractor'.
    ''' </summary>
    <DatabaseField("Contractor", Length:=250, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property Contractor() As String
        Get
            Return m_Contractor
        End Get
        Set(ByVal Value As String)
            m_Contractor = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'ProjectManager'.
    ''' </summary>
    <DatabaseField("ProjectManager", Length:=50, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property ProjectManager() As String
        Get
            Return m_ProjectManager
        End Get
        Set(ByVal Value As String)
            m_ProjectManager = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'WardCompany'.
    ''' </summary>
    <DatabaseField("WardCompany", Length:=250, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property WardCompany() As String
        Get
            Return m_WardCompany
        End Get
        Set(ByVal Value As String)
            m_WardCompany = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'WardManager'.
    ''' </summary>
    <DatabaseField("WardManager", Length:=250, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property WardManager() As String
        Get
            Return m_WardManager
        End Get
        Set(ByVal Value As String)
            m_WardManager = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'ProjectName'.
    ''' </summary>
    <DatabaseField("ProjectName", Length:=250, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property ProjectName() As String
        Get
            Return m_ProjectName
        End Get
        Set(ByVal Value As String)
            m_ProjectName = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'Remark'.
    ''' </summary>
    <DatabaseField("Remark", Length:=250, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property Remark() As String
        Get
            Return m_Remark
        End Get
        Set(ByVal Value As String)
            m_Remark = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' 重写ToString方法
    ''' </summary>
    ''' <returns>ToString表示</returns>
    Public Overrides Function ToString() As String
        ' When WayName was never set, this returns Nothing, not the type name that TaskPlanInfo
        ' falls back to. Callers that display or concatenate the result must allow for Nothing.
        Return Me.WayName
    End Function
End Class
End Namespace
