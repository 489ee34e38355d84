' Holds one row of the ProgramInfomation table as a serializable record; each property reads and
' writes one private field and carries an attribute naming its column, SQL type and length. It
' shares with ProgramInfoInfo the ProgramID key column and many identically named columns.
' However, it is a separate class mapped to a separate table and shares no code with it, so
' changing a column in one leaves the other untouched. It adds a status, station dimensions and
' fence measurements, and apart from ProgramID and the two dates, every value is nvarchar(255)
' text with no parsing or checks.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
''' <summary>
''' Serializable copies the private m_ fields by name, so a field rename changes the serialized form
''' even if the matching property keeps its name.
''' </summary>
<DatabaseTable("ProgramInfomation")> _
<Serializable()> _
Public Class ProgramInfomationInfo
    Implements SoilNET.Framework.IDAL.IModelBase

#Region "Model"
    ''' <summary>
    ''' String fields start as Nothing and the Date fields at Date.MinValue. The key Guid stays as
    ''' assigned, since nothing in the class generates one.
    ''' </summary>
    Private m_ProgramID As System.Guid
    Private m_ProgramName As String
    Private m_ProgramStatus As String
    Private m_ProgramAddr As String
    Private m_BuildComp As String
    Private m_DesignComp As String
    Private m_SupervisingComp As String
    Private m_ConstructComp As String
    Private m_InspectComp As String
    Private m_StartDate As Date
    Private m_EndDate As Date
    Private m_BMainStructureType As String
    Private m_DownStructureCount As String
    Private m_BaseShape As String
    Private m_StationShape As String
    Private m_StationLength1 As String
    Private m_StationLength2 As String
    Private m_StationLength3 As String
    Private m_StationLength4 As String
    Private m_StationLength5 As String
    Private m_StationLength6 As String
    Private m_StationLength7 As String
    Private m_StationLength8 As String
    Private m_StationArea As String
    Private m_FenceStyle As String
    Private m_FencePly As String
    Private m_FenceDepth As String
    Private m_SustainStyle As String
    Private m_SustainCount As String
    Private m_DugWay As String
    Private m_DugDepth As String
    Private m_DugBulk As String
    Private m_MEMO As String
    ''' <summary>
    ''' ProgramID is the only property flagged IsPK:=True. IsIdentity:=False declares that the
    ''' database does not number the column, and the class does not create a Guid either.
    ''' </summary>
    <DatabaseField("ProgramID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
    Public Property ProgramID() As System.Guid
        Get
            Return m_ProgramID
        End Get
        Set(ByVal value As System.Guid)
            m_ProgramID = value
        End Set
    End Property
    <DatabaseField("ProgramName", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property ProgramName() As String
        Get
            Return m_ProgramName
        End Get
        Set(ByVal value As String)
            m_ProgramName = value
        End Set
    End Property
    ''' <summary>
    ''' ProgramStatus is free text: the setter accepts any string, so this class defines no fixed
    ''' set of statuses.
    ''' </summary>
    <DatabaseField("ProgramStatus", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property ProgramStatus() As String
        Get
            Return m_ProgramStatus
        End Get
        Set(ByVal value As String)
            m_ProgramStatus = value
        End Set
    End Property
    <DatabaseField("ProgramAddr", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property ProgramAddr() As String
        Get
            Return m_ProgramAddr
        End Get
        Set(ByVal value As String)
            m_ProgramAddr = value
        End Set
    End Property
    <DatabaseField("BuildComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property BuildComp() As String
        Get
            Return m_BuildComp
        End Get
        Set(ByVal value As String)
            m_BuildComp = value
        End Set
    End Property
    <DatabaseField("DesignComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DesignComp() As String
        Get
            Return m_DesignComp
        End Get
        Set(ByVal value As String)
            m_DesignComp = value
        End Set
    End Property
    <DatabaseField("SupervisingComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property SupervisingComp() As String
        Get
            Return m_SupervisingComp
        End Get
        Set(ByVal value As String)
            m_SupervisingComp = value
        End Set
    End Property
    <DatabaseField("ConstructComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property ConstructComp() As String
        Get
            Return m_ConstructComp
        End Get
        Set(ByVal value As String)
            m_ConstructComp = value
        End Set
    End Property
    <DatabaseField("InspectComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property InspectComp() As String
        Get
            Return m_InspectComp
        End Get
        Set(ByVal value As String)
            m_InspectComp = value
        End Set
    End Property
    ''' <summary>
    ''' A Date cannot hold Nothing, so an unset StartDate or EndDate reads Date.MinValue, a value
    ''' outside SQL Server's datetime range. Set both before storing; neither setter compares the
    ''' two dates.
    ''' </summary>
    <DatabaseField("StartDate", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
    Public Property StartDate() As Date
        Get
            Return m_StartDate
        End Get
        Set(ByVal value As Date)
            m_StartDate = value
        End Set
    End Property
    <DatabaseField("EndDate", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
    Public Property EndDate() As Date
        Get
            Return m_EndDate
        End Get
        Set(ByVal value As Date)
            m_EndDate = value
        End Set
    End Property
    ''' <summary>
    ''' BMainStructureType and DownStructureCount have no same-named property in ProgramInfoInfo, so
    ''' values held here have no column in the ProgramInfo table.
    ''' </summary>
    <DatabaseField("BMainStructureType", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property BMainStructureType() As String
        Get
            Return m_BMainStructureType
        End Get
        Set(ByVal value As String)
            m_BMainStructureType = value
        End Set
    End Property
    ''' <summary>
    ''' DownStructureCount is a count stored as text, so code that needs a number must parse it and
    ''' allow for values that are not numeric.
    ''' </summary>
    <DatabaseField("DownStructureCount", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DownStructureCount() As String
        Get
            Return m_DownStructureCount
        End Get
        Set(ByVal value As String)
            m_DownStructureCount = value
        End Set
    End Property
    <DatabaseField("BaseShape", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property BaseShape() As String
        Get
            Return m_BaseShape
        End Get
        Set(ByVal value As String)
            m_BaseShape = value
        End Set
    End Property
    ''' <summary>
    ''' StationShape is free text, and nothing in the code ties it to how many StationLength columns
    ''' are filled.
    ''' </summary>
    <DatabaseField("StationShape", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property StationShape() As String
        Get
            Return m_StationShape
        End Get
        Set(ByVal value As String)
            m_StationShape = value
        End Set
    End Property
    ''' <summary>
    ''' StationLength1 through StationLength8 are eight fixed columns rather than a list. A caller
    ''' with three lengths can fill StationLength1 to StationLength3 and leave the other five as
    ''' Nothing; a ninth length would need a new field, property and table column.
    ''' </summary>
    <DatabaseField("StationLength1", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property StationLength1() As String
        Get
            Return m_StationLength1
        End Get
        Set(ByVal value As String)
            m_StationLength1 = value
        End Set
    End Property
    <DatabaseField("StationLength2", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property StationLength2() As String
        Get
            Return m_StationLength2
        End Get
        Set(ByVal value As String)
            m_StationLength2 = value
        End Set
    End Property
    <DatabaseField("StationLength3", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property StationLength3() As String
        Get
            Return m_StationLength3
        End Get
        Set(ByVal value As String)
            m_StationLength3 = value
        End Set
    End Property
    <DatabaseField("StationLength4", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property StationLength4() As String
        Get
            Return m_StationLength4
        End Get
        Set(ByVal value As String)
            m_StationLength4 = value
        End Set
    End Property
    <DatabaseField("StationLength5", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property StationLength5() As String
        Get
            Return m_StationLength5
        End Get
        Set(ByVal value As String)
            m_StationLength5 = value
        End Set
    End Property
    <DatabaseField("StationLength6", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property StationLength6() As String
        Get
            Return m_StationLength6
        End Get
        Set(ByVal value As String)
            m_StationLength6 = value
        End Set
    End Property
    <DatabaseField("StationLength7", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property StationLength7() As String
        Get
            Return m_StationLength7
        End Get
        Set(ByVal value As String)
            m_StationLength7 = value
        End Set
    End Property
    <DatabaseField("StationLength8", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property StationLength8() As String
        Get
            Return m_StationLength8
        End Get
        Set(ByVal value As String)
            m_StationLength8 = value
        End Set
    End Property
    ''' <summary>
    ''' StationArea is stored, not computed: setting StationLength1 to "20" and StationLength2 to
    ''' "10" leaves StationArea unchanged, so a caller wanting "200" must assign it.
    ''' </summary>
    <DatabaseField("StationArea", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property StationArea() As String
        Get
            Return m_StationArea
        End Get
        Set(ByVal value As String)
            m_StationArea = value
        End Set
    End Property
    ''' <summary>
    ''' FenceStyle, FencePly and FenceDepth are three independent text columns. None is checked
    ''' against the others, so a depth may be set while the style is still Nothing.
    ''' </summary>
    <DatabaseField("FenceStyle", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property FenceStyle() As String
        Get
            Return m_FenceStyle
        End Get
        Set(ByVal value As String)
            m_FenceStyle = value
        End Set
    End Property
    <DatabaseField("FencePly", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property FencePly() As String
        Get
            Return m_FencePly
        End Get
        Set(ByVal value As String)
            m_FencePly = value
        End Set
    End Property
    <DatabaseField("FenceDepth", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property FenceDepth() As String
        Get
            Return m_FenceDepth
        End Get
        Set(ByVal value As String)
            m_FenceDepth = value
        End Set
    End Property
    <DatabaseField("SustainStyle", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property SustainStyle() As String
        Get
            Return m_SustainStyle
        End Get
        Set(ByVal value As String)
            m_SustainStyle = value
        End Set
    End Property
    <DatabaseField("SustainCount", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property SustainCount() As String
        Get
            Return m_SustainCount
        End Get
        Set(ByVal value As String)
            m_SustainCount = value
        End Set
    End Property
    ''' <summary>
    ''' DugWay has no counterpart of the same name in ProgramInfoInfo, which has DugMode instead, so
    ''' code copying between the two classes by property name will not pair them.
    ''' </summary>
    <DatabaseField("DugWay", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DugWay() As String
        Get
            Return m_DugWay
        End Get
        Set(ByVal value As String)
            m_DugWay = value
        End Set
    End Property
    <DatabaseField("DugDepth", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DugDepth() As String
        Get
            Return m_DugDepth
        End Get
        Set(ByVal value As String)
            m_DugDepth = value
        End Set
    End Property
    ''' <summary>
    ''' DugBulk is stored as given and is not derived from DugDepth or StationArea.
    ''' </summary>
    <DatabaseField("DugBulk", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DugBulk() As String
        Get
            Return m_DugBulk
        End Get
        Set(ByVal value As String)
            m_DugBulk = value
        End Set
    End Property
    ''' <summary>
    ''' Both the property and the column are spelled MEMO in upper case, unlike Memo in the other
    ''' classes. A reflection lookup for "Memo" is case-sensitive by default and will not find it.
    ''' </summary>
    <DatabaseField("MEMO", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property MEMO() As String
        Get
            Return m_MEMO
        End Get
        Set(ByVal value As String)
            m_MEMO = value
        End Set
    End Property
#End Region


End Class
End Namespace
