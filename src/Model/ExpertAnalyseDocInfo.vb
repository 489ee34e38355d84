' Holds one ExpertAnalyseDoc row: a Guid key, a document number, a keyword, a date, a summary,
' ntext content, a writer and a DocType category. Each property only stores and returns its field.
' The DatabaseField attributes give the column name, SQL type and length, and mark
' ExpertAnalyseDocID as a non-identity primary key.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<DatabaseTable("ExpertAnalyseDoc")> _
<Serializable()> _
Public Class ExpertAnalyseDocInfo
    Implements SoilNET.Framework.IDAL.IModelBase


#Region "Model"

    ''' <summary>
    ''' This is not an identity column, so a new instance carries Guid.Empty until a key is
    ''' assigned.
    ''' </summary>
    Private m_ExpertAnalyseDocID As Guid
    ''' <summary>
    ''' ExpertAnalyseDocID
    ''' </summary>
    <DatabaseField("ExpertAnalyseDocID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
Public Property ExpertAnalyseDocID() As Guid
        Get
            Return m_ExpertAnalyseDocID
        End Get
        Set(ByVal value As Guid)
            m_ExpertAnalyseDocID = value
        End Set
    End Property
    ''' <summary>
    ''' 文件编号
    ''' </summary>
    Private m_DocNum As String
    ''' <summary>
    ''' 文件编号
    ''' </summary>
    <DatabaseField("DocNum", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property DocNum() As String
        Get
            Return m_DocNum
        End Get
        Set(ByVal value As String)
            m_DocNum = value
        End Set
    End Property

    ''' <summary>
    ''' DocKeyWord is a single nvarchar(50) string rather than a list.
    ''' </summary>
    Private m_DocKeyWord As String
    ''' <summary>
    ''' DocKeyWord
    ''' </summary>
    <DatabaseField("DocKeyWord", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property DocKeyWord() As String
        Get
            Return m_DocKeyWord
        End Get
        Set(ByVal value As String)
            m_DocKeyWord = value
        End Set
    End Property

    ''' <summary>
    ''' DocDateTime keeps the time of day as well as the date, and it is shown without any
    ''' 1900-01-01 blanking.
    ''' </summary>
    Private m_DocDateTime As DateTime
    ''' <summary>
    ''' DocDateTime
    ''' </summary>
    <DatabaseField("DocDateTime", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
Public Property DocDateTime() As DateTime
        Get
            Return m_DocDateTime
        End Get
        Set(ByVal value As DateTime)
            m_DocDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' DocSummary is limited to 255 characters by its column, while DocContent is ntext and can
    ''' hold longer text.
    ''' </summary>
    Private m_DocSummary As String
    ''' <summary>
    ''' DocSummary
    ''' </summary>
    <DatabaseField("DocSummary", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property DocSummary() As String
        Get
            Return m_DocSummary
        End Get
        Set(ByVal value As String)
            m_DocSummary = value
        End Set
    End Property

    Private m_DocContent As String
    ''' <summary>
    ''' DocContent
    ''' </summary>
    <DatabaseField("DocContent", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
Public Property DocContent() As String
        Get
            Return m_DocContent
        End Get
        Set(ByVal value As String)
            m_DocContent = value
        End Set
    End Property

    ''' <summary>
    ''' DocWriter is free text, not a reference to another record.
    ''' </summary>
    Private m_DocWriter As String
    ''' <summary>
    ''' DocWriter
    ''' </summary>
    <DatabaseField("DocWriter", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property DocWriter() As String
        Get
            Return m_DocWriter
        End Get
        Set(ByVal value As String)
            m_DocWriter = value
        End Set
    End Property

    ''' <summary>
    ''' DocType is unrestricted text, so any category string is accepted. Nothing in this class
    ''' limits it to a fixed set.
    ''' </summary>
    Private m_DocType As String
    ''' <summary>
    ''' 文档类型：可用来区分各类专家，如：安全，设计，施工，监测等专家
    ''' </summary>
    <DatabaseField("DocType", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property DocType() As String
        Get
            Return m_DocType
        End Get
        Set(ByVal value As String)
            m_DocType = value
        End Set
    End Property

#End Region
End Class
End Namespace
