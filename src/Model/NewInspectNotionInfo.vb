' Holds one NewInspectNotion row as a serializable object, with one property per column that only
' stores and returns its private field under a DatabaseField attribute. It follows the layout of
' NewInspectAdviceInfo and the other New classes. It also adds nvchrTheme, a 255-length nvarchar
' column, between the number and the timestamp.
Namespace Model
#Region "NewInspectNotionInfo"
''' <summary>
''' Table:NewInspectNotion
''' </summary>
<Serializable(), SoilNET.Framework.ModelBase.Attributes.DatabaseTable("NewInspectNotion")> Public Class NewInspectNotionInfo
    Implements SoilNET.Framework.IDAL.IModelBase
    ''' <summary>
    ''' Only InspectNotionID is flagged IsPK. Its Guid is never created here, so callers supply it
    ''' before the object is written as a row.
    ''' </summary>
    Private m_InspectNotionID As Guid
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("InspectNotionID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> Public Property InspectNotionID() As Guid
        Get
            Return Me.m_InspectNotionID
        End Get
        Set(ByVal Value As Guid)
            Me.m_InspectNotionID = Value
        End Set
    End Property

    Private m_nvchrNum As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("nvchrNum", Length:=100, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property nvchrNum() As String
        Get
            Return Me.m_nvchrNum
        End Get
        Set(ByVal Value As String)
            Me.m_nvchrNum = Value
        End Set
    End Property

    ''' <summary>
    ''' nvchrTheme starts as Nothing, and the setter stores text of any length, so this class does
    ''' not enforce the declared 255.
    ''' </summary>
    Private m_nvchrTheme As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("nvchrTheme", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property nvchrTheme() As String
        Get
            Return Me.m_nvchrTheme
        End Get
        Set(ByVal Value As String)
            Me.m_nvchrTheme = Value
        End Set
    End Property

    Private m_dtTime As Date
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("dtTime", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> Public Property dtTime() As Date
        Get
            Return Me.m_dtTime
        End Get
        Set(ByVal Value As Date)
            Me.m_dtTime = Value
        End Set
    End Property

    Private m_nvchrWriter As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("nvchrWriter", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property nvchrWriter() As String
        Get
            Return Me.m_nvchrWriter
        End Get
        Set(ByVal Value As String)
            Me.m_nvchrWriter = Value
        End Set
    End Property

    Private m_ntxtContent As String
    ''' <summary>
    ''' As in the sibling classes, the ntext Length of 16 does not limit the content; the string is
    ''' kept exactly as given.
    ''' </summary>
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("ntxtContent", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> Public Property ntxtContent() As String
        Get
            Return Me.m_ntxtContent
        End Get
        Set(ByVal Value As String)
            Me.m_ntxtContent = Value
        End Set
    End Property
End Class
#End Region
End Namespace
