' Carries one row of the SMS_SendSMS table: a message key, the receiving number, the message text,
' a send status, two timestamps and two further text columns. Every property is a bare get/set
' over a private field, so this class enforces no length limit and no status value. The sizes in
' each DatabaseField attribute are the only record of the column widths.
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model
<Serializable()> _
   <DatabaseTable("SMS_SendSMS")> _
Public Class SMS_SendSMSInfo
    Implements SoilNET.Framework.IDAL.IModelBase

    ''' <summary>
    ''' SMSID is the only property whose DatabaseField carries the True flag, which marks it as the
    ''' key column.
    ''' </summary>
    Private m_SMSID As Guid

    ''' <summary>
    ''' 短信息ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SMSID", 16, "uniqueidentifier", True)> _
    Public Property SMSID() As Guid
        Get
            Return m_SMSID
        End Get
        Set(ByVal value As Guid)
            m_SMSID = value
        End Set
    End Property
    Private m_ReceivedNum As String

    ''' <summary>
    ''' 短保接收号码
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("ReceivedNum", 50, "nvarchar")> _
    Public Property ReceivedNum() As String
        Get
            Return m_ReceivedNum
        End Get
        Set(ByVal value As String)
            m_ReceivedNum = value
        End Set
    End Property

    Private m_Message As String

    ''' <summary>
    ''' 短保内容
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("Message", 10, "nchar")> _
    Public Property Message() As String
        Get
            Return m_Message
        End Get
        Set(ByVal value As String)
            m_Message = value
        End Set
    End Property

    ''' <summary>
    ''' Status has no initialiser, so a new instance reads 0 until it is set, and 0 is neither of
    ''' the two values listed in its summary.
    ''' </summary>
    Private m_Status As Int32

    ''' <summary>
    ''' 1=成功2=失败
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("Status", 4, "int")> _
    Public Property Status() As Int32
        Get
            Return m_Status
        End Get
        Set(ByVal value As Int32)
            m_Status = value
        End Set
    End Property

    ''' <summary>
    ''' PoolTime has no summary. As a DateTime it reads DateTime.MinValue until assigned, and so
    ''' does SendTime.
    ''' </summary>
    Private m_PoolTime As DateTime

    <DatabaseField("PoolTime", 16, "datetime")> _
    Public Property PoolTime() As DateTime
        Get
            Return m_PoolTime
        End Get
        Set(ByVal value As DateTime)
            m_PoolTime = value
        End Set
    End Property

    Private m_SendTime As DateTime

    ''' <summary>
    ''' 发送时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SendTime", 16, "datetime")> _
    Public Property SendTime() As DateTime
        Get
            Return m_SendTime
        End Get
        Set(ByVal value As DateTime)
            m_SendTime = value
        End Set
    End Property

    ''' <summary>
    ''' Received and UID are free nvarchar(50) text with no summary, and both start as Nothing.
    ''' </summary>
    Private m_Received As String

    <DatabaseField("Received", 50, "nvarchar")> _
    Public Property Received() As String
        Get
            Return m_Received
        End Get
        Set(ByVal value As String)
            m_Received = value
        End Set
    End Property

    Private m_UID As String

    <DatabaseField("UID", 50, "nvarchar")> _
    Public Property UID() As String
        Get
            Return m_UID
        End Get
        Set(ByVal value As String)
            m_UID = value
        End Set
    End Property
End Class
End Namespace
