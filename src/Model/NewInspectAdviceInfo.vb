' Holds one NewInspectAdvice row as a serializable object whose properties each wrap a private
' field. DatabaseField attributes declare each column's name, SQL type, length and key flags. The
' getters and setters do no checking or conversion, so the object carries exactly what was last
' assigned.
Namespace Model
#Region "NewInspectAdviceInfo"
''' <summary>
''' Table:NewInspectAdvice
''' </summary>
<Serializable(), SoilNET.Framework.ModelBase.Attributes.DatabaseTable("NewInspectAdvice")> Public Class NewInspectAdviceInfo
    Implements SoilNET.Framework.IDAL.IModelBase
    ''' <summary>
    ''' InspectAdviceID is flagged as primary key but not as identity, and the class itself never
    ''' produces the Guid.
    ''' </summary>
    Private m_InspectAdviceID As Guid
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("InspectAdviceID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> Public Property InspectAdviceID() As Guid
        Get
            Return Me.m_InspectAdviceID
        End Get
        Set(ByVal Value As Guid)
            Me.m_InspectAdviceID = Value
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
    ''' dtTime is a Date and cannot be null. Left unset, it holds Date.MinValue, which a SQL
    ''' datetime column does not accept.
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
    ''' ntxtContent has the ntext type, whose Length of 16 is not a text limit, so long advice text
    ''' passes through unchanged.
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
