' Maps one row of the SupportData table: a Guid key, two short text fields and one numeric value.
' It is a plain data holder whose setters store values without validation, and its DatabaseField
' attributes describe the columns for the data layer.
Imports System
Imports SoilNET.Framework.ModelBase.Attributes


Namespace Model


	''' <summary>
	''' 表SupportData的实体类
	''' </summary>
	<Serializable()> _
	<DatabaseTable("SupportData") > _
	Public Class SupportDataInfo
	    Implements SoilNET.Framework.IDAL.IModelBase


#Region "Model"

    ''' <summary>
    ''' Primary key assigned by the caller. IsIdentity is False and the class generates nothing.
    ''' </summary>
    Private m_supportId As Guid
    ''' <summary>
    ''' 支护编号
    ''' </summary>
    <DatabaseField(Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
    Public Property supportId() As Guid
        Get
            Return m_supportId
        End Get
        Set(ByVal Value As Guid)
            m_supportId = Value
        End Set
    End Property

    ''' <summary>
    ''' The name and type columns are both declared at 50 characters, and neither setter trims
    ''' longer input.
    ''' </summary>
    Private m_supportName As String
    ''' <summary>
    ''' 支护名称
    ''' </summary>
    <DatabaseField(Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property supportName() As String
        Get
            Return m_supportName
        End Get
        Set(ByVal Value As String)
            m_supportName = Value
        End Set
    End Property

    Private m_supportType As String
    ''' <summary>
    ''' 支护类型
    ''' </summary>
    <DatabaseField(Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property supportType() As String
        Get
            Return m_supportType
        End Get
        Set(ByVal Value As String)
            m_supportType = Value
        End Set
    End Property

    ''' <summary>
    ''' The property is a Double while the attribute declares a decimal column, so any conversion
    ''' between the two happens outside this class. A new instance starts at 0.
    ''' </summary>
    Private m_supportValue As Double
    ''' <summary>
    ''' 强度
    ''' </summary>
    <DatabaseField(Length:=20, Type:="decimal", IsPK:=False, IsIdentity:=False)> _
    Public Property supportValue() As Double
        Get
            Return m_supportValue
        End Get
        Set(ByVal Value As Double)
            m_supportValue = Value
        End Set
    End Property
#End Region
	End Class
End Namespace
