' Holds one NewInspectSumupReport row as a serializable object, sharing the layout of
' NewInspectAdviceInfo: a Guid key plus nvchrNum, dtTime, nvchrWriter and ntxtContent. The
' properties are bare wrappers over private fields. The attributes on them name the table, the
' columns, their SQL types and their declared lengths.
Namespace Model
#Region "NewInspectSumupReportInfo"
''' <summary>
''' Table:NewInspectSumupReport
''' </summary>
<Serializable(), SoilNET.Framework.ModelBase.Attributes.DatabaseTable("NewInspectSumupReport")> Public Class NewInspectSumupReportInfo
    Implements SoilNET.Framework.IDAL.IModelBase
    ''' <summary>
    ''' InspectSumupReportID is the sole IsPK column. Binary serialization stores private fields by
    ''' name, so renaming m_InspectSumupReportID breaks reading objects serialized earlier.
    ''' </summary>
    Private m_InspectSumupReportID As Guid
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("InspectSumupReportID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> Public Property InspectSumupReportID() As Guid
        Get
            Return Me.m_InspectSumupReportID
        End Get
        Set(ByVal Value As Guid)
            Me.m_InspectSumupReportID = Value
        End Set
    End Property

    Private m_nvchrNum As String
    ''' <summary>
    ''' nvchrNum is a string, not a number, and the setter accepts Nothing or any text without
    ''' parsing it.
    ''' </summary>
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
    ''' The ntext Length of 16 is not a text cap, so report content of any size is held as assigned.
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
