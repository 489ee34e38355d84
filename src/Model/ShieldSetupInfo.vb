' Models one row of the ShieldSetup table, the setup record for a shield machine on a project. It
' holds the project number and name, machine type and number, dig line, whole ring count, and
' upper and lower limits for the centre reading. It also holds the companies involved, and entry
' and exit dates with their reinforcement company and method. All properties are plain get/set
' pairs over private fields, so no limit is checked and no date order is enforced. ProjectNum,
' DigLineName and note use the same column names and attribute sizes as in ShieldRingInfo.
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model
<Serializable()> _
   <DatabaseTable("ShieldSetup")> _
Public Class ShieldSetupInfo
    Implements SoilNET.Framework.IDAL.IModelBase

    ''' <summary>
    ''' Key column, and the only one in this class flagged True in its DatabaseField attribute.
    ''' </summary>
    Private m_ShieldSetupId As Guid

    <DatabaseField("ShieldSetupId", 16, "uniqueidentifier", True)> _
    Public Property ShieldSetupId() As Guid
        Get
            Return m_ShieldSetupId
        End Get
        Set(ByVal value As Guid)
            m_ShieldSetupId = value
        End Set
    End Property

    ''' <summary>
    ''' ProjectNum is nvarchar(50) while ProjectName allows 255, but this class enforces neither
    ''' length.
    ''' </summary>
    Private m_ProjectNum As String

    ''' <summary>
    ''' 项目编号
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("ProjectNum", 50, "nvarchar")> _
    Public Property ProjectNum() As String
        Get
            Return m_ProjectNum
        End Get
        Set(ByVal value As String)
            m_ProjectNum = value
        End Set
    End Property

    Private m_ProjectName As String

    ''' <summary>
    ''' 工程名称
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("ProjectName", 255, "nvarchar")> _
    Public Property ProjectName() As String
        Get
            Return m_ProjectName
        End Get
        Set(ByVal value As String)
            m_ProjectName = value
        End Set
    End Property

    ''' <summary>
    ''' The name is bracketed because Type is a reserved word in VB. Callers still write obj.Type,
    ''' and the column name stays Type.
    ''' </summary>
    Private m_Type As String

    ''' <summary>
    ''' 盾构类型
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("Type", 50, "nvarchar")> _
    Public Property [Type]() As String
        Get
            Return m_Type
        End Get
        Set(ByVal value As String)
            m_Type = value
        End Set
    End Property

    Private m_DigLineName As String

    ''' <summary>
    ''' 掘进线路
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("DigLineName", 255, "nvarchar")> _
    Public Property DigLineName() As String
        Get
            Return m_DigLineName
        End Get
        Set(ByVal value As String)
            m_DigLineName = value
        End Set
    End Property

    ''' <summary>
    ''' Held as text, not as a number, so leading zeros or letters are kept exactly as assigned.
    ''' </summary>
    Private m_ShieldMachineNum As String

    ''' <summary>
    ''' 盾构机编号
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("ShieldMachineNum", 255, "nvarchar")> _
    Public Property ShieldMachineNum() As String
        Get
            Return m_ShieldMachineNum
        End Get
        Set(ByVal value As String)
            m_ShieldMachineNum = value
        End Set
    End Property

    ''' <summary>
    ''' An independent Int32. Nothing here compares it with the ring counts in ShieldRingInfo.
    ''' </summary>
    Private m_WholeRingCount As Int32

    ''' <summary>
    ''' 整环数
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("WholeRingCount", 4, "int")> _
    Public Property WholeRingCount() As Int32
        Get
            Return m_WholeRingCount
        End Get
        Set(ByVal value As Int32)
            m_WholeRingCount = value
        End Set
    End Property

    ''' <summary>
    ''' CenterInterUpLimit and CenterInterDownLimit are not checked against each other, so an upper
    ''' limit below the lower one is accepted. Any range test on a reading is left to the caller:
    ''' for example, 12.0 lies inside limits of 10.0 to 15.0.
    ''' </summary>
    Private m_CenterInterUpLimit As Double

    ''' <summary>
    ''' 中间针上限
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("CenterInterUpLimit", 8, "float")> _
    Public Property CenterInterUpLimit() As Double
        Get
            Return m_CenterInterUpLimit
        End Get
        Set(ByVal value As Double)
            m_CenterInterUpLimit = value
        End Set
    End Property

    Private m_CenterInterDownLimit As Double

    ''' <summary>
    ''' 中间针下限
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("CenterInterDownLimit", 8, "float")> _
    Public Property CenterInterDownLimit() As Double
        Get
            Return m_CenterInterDownLimit
        End Get
        Set(ByVal value As Double)
            m_CenterInterDownLimit = value
        End Set
    End Property
    ''' <summary>
    ''' The three company columns and the two reinforcement company columns are free text up to 255
    ''' characters, and each starts as Nothing.
    ''' </summary>
    Private m_WholeChargeCompany As String

    <DatabaseField("WholeChargeCompany", 255, "nvarchar")> _
    Public Property WholeChargeCompany() As String
        Get
            Return m_WholeChargeCompany
        End Get
        Set(ByVal value As String)
            m_WholeChargeCompany = value
        End Set
    End Property

    Private m_InspectCompany As String

    <DatabaseField("InspectCompany", 255, "nvarchar")> _
    Public Property InspectCompany() As String
        Get
            Return m_InspectCompany
        End Get
        Set(ByVal value As String)
            m_InspectCompany = value
        End Set
    End Property

    Private m_WardshipCompany As String

    <DatabaseField("WardshipCompany", 255, "nvarchar")> _
    Public Property WardshipCompany() As String
        Get
            Return m_WardshipCompany
        End Get
        Set(ByVal value As String)
            m_WardshipCompany = value
        End Set
    End Property

    ''' <summary>
    ''' EnterDate and OutDate are not ordered against each other. An unset date reads
    ''' DateTime.MinValue, so an OutDate still at that value sorts before any real EnterDate.
    ''' </summary>
    Private m_EnterDate As DateTime

    ''' <summary>
    ''' 进场时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("EnterDate", 8, "DateTime")> _
    Public Property EnterDate() As DateTime
        Get
            Return m_EnterDate
        End Get
        Set(ByVal value As DateTime)
            m_EnterDate = value
        End Set
    End Property

    ''' <summary>
    ''' This pair describes the reinforcement at entry and mirrors the OutReinforceCompany and
    ''' OutReinforceWay pair below.
    ''' </summary>
    Private m_EnterReinforceCompany As String

    <DatabaseField("EnterReinforceCompany", 255, "nvarchar")> _
    Public Property EnterReinforceCompany() As String
        Get
            Return m_EnterReinforceCompany
        End Get
        Set(ByVal value As String)
            m_EnterReinforceCompany = value
        End Set
    End Property

    Private m_EnterReinforceWay As String

    <DatabaseField("EnterReinforceWay", 255, "nvarchar")> _
    Public Property EnterReinforceWay() As String
        Get
            Return m_EnterReinforceWay
        End Get
        Set(ByVal value As String)
            m_EnterReinforceWay = value
        End Set
    End Property

    Private m_OutDate As DateTime

    ''' <summary>
    ''' 出场时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("OutDate", 8, "DateTime")> _
    Public Property OutDate() As DateTime
        Get
            Return m_OutDate
        End Get
        Set(ByVal value As DateTime)
            m_OutDate = value
        End Set
    End Property

    Private m_OutReinforceCompany As String

    <DatabaseField("OutReinforceCompany", 255, "nvarchar")> _
    Public Property OutReinforceCompany() As String
        Get
            Return m_OutReinforceCompany
        End Get
        Set(ByVal value As String)
            m_OutReinforceCompany = value
        End Set
    End Property

    Private m_OutReinforceWay As String

    <DatabaseField("OutReinforceWay", 255, "nvarchar")> _
    Public Property OutReinforceWay() As String
        Get
            Return m_OutReinforceWay
        End Get
        Set(ByVal value As String)
            m_OutReinforceWay = value
        End Set
    End Property

    ''' <summary>
    ''' No summary here. It uses the same ntext, size 16 mapping as ShieldRingInfo.note.
    ''' </summary>
    Private m_note As String

    <DatabaseField("note", 16, "ntext")> _
    Public Property note() As String
        Get
            Return m_note
        End Get
        Set(ByVal value As String)
            m_note = value
        End Set
    End Property
End Class
End Namespace
