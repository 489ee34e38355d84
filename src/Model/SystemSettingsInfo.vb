' Maps one row of the SystemSettings table: a Guid key plus a name and a value, both stored as
' nvarchar text of up to 255 characters. Typed settings have to be parsed from ParamValue by the
' caller.
Imports System
Imports SoilNET.Framework.ModelBase.Attributes


Namespace Model


	''' <summary>
	''' 表SystemSettings的实体类
	''' </summary>
	<Serializable()> _
	<DatabaseTable("SystemSettings") > _
	Public Class SystemSettingsInfo
	    Implements SoilNET.Framework.IDAL.IModelBase


#Region "Model"

    ''' <summary>
    ''' Primary key assigned by the caller. Nothing here creates it.
    ''' </summary>
    Private m_ParamID As Guid
    ''' <summary>
    ''' 设置编号
    ''' </summary>
    <DatabaseField(Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
    Public Property ParamID() As Guid
        Get
            Return m_ParamID
        End Get
        Set(ByVal Value As Guid)
            m_ParamID = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class keeps names unique, so two instances may carry the same ParamName.
    ''' </summary>
    Private m_ParamName As String
    ''' <summary>
    ''' 设置名称
    ''' </summary>
    <DatabaseField(Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property ParamName() As String
        Get
            Return m_ParamName
        End Get
        Set(ByVal Value As String)
            m_ParamName = Value
        End Set
    End Property

    ''' <summary>
    ''' The property type is String, so numbers or flags are held in text form, and a new instance
    ''' has Nothing here.
    ''' </summary>
    Private m_ParamValue As String
    ''' <summary>
    ''' 设置值
    ''' </summary>
    <DatabaseField(Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property ParamValue() As String
        Get
            Return m_ParamValue
        End Get
        Set(ByVal Value As String)
            m_ParamValue = Value
        End Set
    End Property
#End Region
	End Class
End Namespace
