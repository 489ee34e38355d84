' Holds one row of the ProgramOrgInfo table as a serializable record: a Guid key plus seven text
' columns, with each property reading and writing one private field. The attribute above each
' property names its column, every text column is nvarchar(255), and no setter checks or formats
' what it is given.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<DatabaseTable("ProgramOrgInfo")> _
<Serializable()> _
Public Class ProgramOrgInfoInfo
    Implements SoilNET.Framework.IDAL.IModelBase

#Region "Model"
    Private m_ProgramOrgInfoID As System.Guid
    Private m_CompName As String
    ''' <summary>
    ''' CompType is free text; no set of allowed types is enforced here.
    ''' </summary>
    Private m_CompType As String
    Private m_CompAddr As String
    Private m_CompTel As String
    Private m_CompLeader As String
    Private m_CompLeaderTel As String
    Private m_Memo As String
    ''' <summary>
    ''' ProgramOrgInfoID is the primary key (IsPK:=True) and is not an identity column. The class
    ''' does not generate it, so the row's key is whatever Guid was assigned.
    ''' </summary>
    <DatabaseField("ProgramOrgInfoID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
    Public Property ProgramOrgInfoID() As System.Guid
        Get
            Return m_ProgramOrgInfoID
        End Get
        Set(ByVal value As System.Guid)
            m_ProgramOrgInfoID = value
        End Set
    End Property
    <DatabaseField("CompName", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property CompName() As String
        Get
            Return m_CompName
        End Get
        Set(ByVal value As String)
            m_CompName = value
        End Set
    End Property
    <DatabaseField("CompType", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property CompType() As String
        Get
            Return m_CompType
        End Get
        Set(ByVal value As String)
            m_CompType = value
        End Set
    End Property
    <DatabaseField("CompAddr", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property CompAddr() As String
        Get
            Return m_CompAddr
        End Get
        Set(ByVal value As String)
            m_CompAddr = value
        End Set
    End Property
    ''' <summary>
    ''' CompTel and CompLeaderTel are text, so digits, spaces and symbols such as "+" are kept
    ''' exactly as entered, with no format check.
    ''' </summary>
    <DatabaseField("CompTel", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property CompTel() As String
        Get
            Return m_CompTel
        End Get
        Set(ByVal value As String)
            m_CompTel = value
        End Set
    End Property
    <DatabaseField("CompLeader", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property CompLeader() As String
        Get
            Return m_CompLeader
        End Get
        Set(ByVal value As String)
            m_CompLeader = value
        End Set
    End Property
    <DatabaseField("CompLeaderTel", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property CompLeaderTel() As String
        Get
            Return m_CompLeaderTel
        End Get
        Set(ByVal value As String)
            m_CompLeaderTel = value
        End Set
    End Property
    ''' <summary>
    ''' Memo is declared as nvarchar(255), so notes longer than 255 characters exceed the declared
    ''' width; the setter itself does not shorten them.
    ''' </summary>
    <DatabaseField("Memo", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property Memo() As String
        Get
            Return m_Memo
        End Get
        Set(ByVal value As String)
            m_Memo = value
        End Set
    End Property
#End Region
End Class
End Namespace
