' Holds one NewInspectStaggeredSummary row as a serializable object with the same five columns as
' NewInspectAdviceInfo: a Guid key, nvchrNum, dtTime, nvchrWriter and ntxtContent. Each property
' wraps its private field with no checks. DatabaseField attributes supply each column's name, SQL
' type, length and key flags.
Namespace Model
#Region "NewInspectStaggeredSummaryInfo"
''' <summary>
''' Table:NewInspectStaggeredSummary
''' </summary>
<Serializable(), SoilNET.Framework.ModelBase.Attributes.DatabaseTable("NewInspectStaggeredSummary")> Public Class NewInspectStaggeredSummaryInfo
    Implements SoilNET.Framework.IDAL.IModelBase
    ''' <summary>
    ''' The key property is the only IsPK column and is not an identity; this class never fills it.
    ''' </summary>
    Private m_InspectStaggeredSummaryID As Guid
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("InspectStaggeredSummaryID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> Public Property InspectStaggeredSummaryID() As Guid
        Get
            Return Me.m_InspectStaggeredSummaryID
        End Get
        Set(ByVal Value As Guid)
            Me.m_InspectStaggeredSummaryID = Value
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
    ''' An unassigned dtTime holds Date.MinValue, which is outside the SQL datetime range, so
    ''' callers set it before the row is written.
    ''' </summary>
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
    ''' <summary>
    ''' nvchrWriter is declared with Length 50, half the 100 of nvchrNum. The setter enforces
    ''' neither length.
    ''' </summary>
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("nvchrWriter", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property nvchrWriter() As String
        Get
            Return Me.m_nvchrWriter
        End Get
        Set(ByVal Value As String)
            Me.m_nvchrWriter = Value
        End Set
    End Property

    Private m_ntxtContent As String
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
