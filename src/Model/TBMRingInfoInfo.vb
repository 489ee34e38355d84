' Maps one row of the TBMRingInfo table. It records a ring number, a start and end time, a type
' string and a remark under a Guid key. The setters copy values straight into their backing
' fields. As a result, the class enforces no order between the two times and no uniqueness of ring
' numbers.
Imports System
Imports SoilNET.Framework.ModelBase.Attributes


Namespace Model


	''' <summary>
	''' 表TBMRingInfo的实体类
	''' </summary>
	<Serializable()> _
	<DatabaseTable("TBMRingInfo") > _
	Public Class TBMRingInfoInfo
	    Implements SoilNET.Framework.IDAL.IModelBase


#Region "Model"

    ''' <summary>
    ''' Primary key, separate from RingNumber. The caller assigns it, and the class never derives it
    ''' from the ring number.
    ''' </summary>
    Private m_TBMRingsInfoID As Guid
    ''' <summary>
    ''' 编号
    ''' </summary>
    <DatabaseField(Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
    Public Property TBMRingsInfoID() As Guid
        Get
            Return m_TBMRingsInfoID
        End Get
        Set(ByVal Value As Guid)
            m_TBMRingsInfoID = Value
        End Set
    End Property

    ''' <summary>
    ''' A plain integer that defaults to 0. As far as this class is concerned, two rows can carry
    ''' the same ring number.
    ''' </summary>
    Private m_RingNumber As Integer
    ''' <summary>
    ''' 环编号
    ''' </summary>
    <DatabaseField(Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
    Public Property RingNumber() As Integer
        Get
            Return m_RingNumber
        End Get
        Set(ByVal Value As Integer)
            m_RingNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to DateTime.MinValue on a new instance until a time is assigned.
    ''' </summary>
    Private m_StartTime As DateTime
    ''' <summary>
    ''' 起拼时间
    ''' </summary>
    <DatabaseField(Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
    Public Property StartTime() As DateTime
        Get
            Return m_StartTime
        End Get
        Set(ByVal Value As DateTime)
            m_StartTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing compares this with StartTime, so an EndTime earlier than StartTime is stored as
    ''' given.
    ''' </summary>
    Private m_EndTime As DateTime
    ''' <summary>
    ''' 拼装完成时间
    ''' </summary>
    <DatabaseField(Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
    Public Property EndTime() As DateTime
        Get
            Return m_EndTime
        End Get
        Set(ByVal Value As DateTime)
            m_EndTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Free text declared at 100 characters. The setter does not trim longer values.
    ''' </summary>
    Private m_PatchType As String
    ''' <summary>
    ''' 拼装类型
    ''' </summary>
    <DatabaseField(Length:=100, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property PatchType() As String
        Get
            Return m_PatchType
        End Get
        Set(ByVal Value As String)
            m_PatchType = Value
        End Set
    End Property

    Private m_Memo As String
    ''' <summary>
    ''' 备注
    ''' </summary>
    <DatabaseField(Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property Memo() As String
        Get
            Return m_Memo
        End Get
        Set(ByVal Value As String)
            m_Memo = Value
        End Set
    End Property
#End Region
	End Class
End Namespace
