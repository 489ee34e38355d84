' Describes one CurveColor row: a Guid key, a color name, a CurveColorValue of up to six
' characters and a remark. Each is a plain property over its field with a DatabaseField column
' declaration.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<DatabaseTable("CurveColor")> _
<Serializable()> _
Public Class CurveColorInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Model"

    Private m_CurveColorID As Guid
    ''' <summary>
    ''' CurveColorID
    ''' </summary>
    <DatabaseField("CurveColorID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
Public Property CurveColorID() As Guid
        Get
            Return m_CurveColorID
        End Get
        Set(ByVal value As Guid)
            m_CurveColorID = value
        End Set
    End Property

    Private m_CurveColorName As String
    ''' <summary>
    ''' CurveColorName
    ''' </summary>
    <DatabaseField("CurveColorName", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property CurveColorName() As String
        Get
            Return m_CurveColorName
        End Get
        Set(ByVal value As String)
            m_CurveColorName = value
        End Set
    End Property

    ''' <summary>
    ''' The setter checks neither length nor characters. Only the declared nvarchar(6) column bounds
    ''' the value.
    ''' </summary>
    Private m_CurveColorValue As String
    ''' <summary>
    ''' CurveColorValue
    ''' </summary>
    <DatabaseField("CurveColorValue", Length:=6, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property CurveColorValue() As String
        Get
            Return m_CurveColorValue
        End Get
        Set(ByVal value As String)
            m_CurveColorValue = value
        End Set
    End Property

    ''' <summary>
    ''' CurveColorRemark allows 255 characters, the same width used for the Remark columns in the
    ''' Construct models.
    ''' </summary>
    Private m_CurveColorRemark As String
    ''' <summary>
    ''' CurveColorRemark
    ''' </summary>
    <DatabaseField("CurveColorRemark", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property CurveColorRemark() As String
        Get
            Return m_CurveColorRemark
        End Get
        Set(ByVal value As String)
            m_CurveColorRemark = value
        End Set
    End Property

#End Region
End Class
End Namespace
