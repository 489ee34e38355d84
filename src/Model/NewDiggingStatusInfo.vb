' Holds one NewDiggingStatus row as a serializable object with five columns: a Guid key, a
' numbering string, a timestamp, a writer string and an ntext content body. Each column is exposed
' through a property that only stores and returns its private field. The same five-column layout
' appears in NewInspectAdviceInfo, NewInspectStaggeredSummaryInfo and NewInspectSumupReportInfo.
Namespace Model
#Region "NewDiggingStatusInfo"
''' <summary>
''' Table:NewDiggingStatus
''' </summary>
<Serializable(), SoilNET.Framework.ModelBase.Attributes.DatabaseTable("NewDiggingStatus")> Public Class NewDiggingStatusInfo
    Implements SoilNET.Framework.IDAL.IModelBase
    ''' <summary>
    ''' DiggingStatusID is the only IsPK column. No code here assigns it, so a new object keeps the
    ''' Guid default until a caller sets it.
    ''' </summary>
    Private m_DiggingStatusID As Guid
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("DiggingStatusID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> Public Property DiggingStatusID() As Guid
        Get
            Return Me.m_DiggingStatusID
        End Get
        Set(ByVal Value As Guid)
            Me.m_DiggingStatusID = Value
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
    ''' The Length of 16 on this ntext column is not a character cap, since ntext stores long text.
    ''' The setter here accepts a string of any length.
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
