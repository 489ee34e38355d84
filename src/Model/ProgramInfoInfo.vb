' Holds one row of the ProgramInfo table as a serializable record; each property reads and writes
' a single private field, and the attribute above it declares the column mapping. ProgramID is the
' only property flagged IsPK:=True, so it is the key that identifies the row. The other properties
' carry project details, the companies involved, the start and end dates, and excavation and
' tunnel parameters. Apart from the two Date properties, every value, including depths, areas and
' counts, is stored as nvarchar(255) text, and no setter parses, validates or links one value to
' another.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
''' <summary>
''' DatabaseTable ties the class to ProgramInfo. Serializable copies the private m_ fields by name,
''' so renaming one changes what serialized data contains even if the property keeps its name.
''' </summary>
<DatabaseTable("ProgramInfo")> _
<Serializable()> _
Public Class ProgramInfoInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Model"
    ''' <summary>
    ''' String fields start as Nothing and the two Date fields start at Date.MinValue, so a new
    ''' instance reads those values until the caller or the data layer assigns real ones.
    ''' </summary>
    Private m_ProgramID As System.Guid
    Private m_ProgramName As String
    Private m_ProgramAddr As String
    Private m_LayoutComp As String
    Private m_DesignComp As String
    Private m_BuildComp As String
    Private m_ConstructComp As String
    Private m_SupervisingComp As String
    Private m_InspectComp As String
    Private m_FitmentComp As String
    Private m_StartDate As Date
    Private m_EndDate As Date
    Private m_ProgramType As String
    Private m_FenceStyle As String
    Private m_SustainStyle As String
    Private m_SteelSustainModel As String
    Private m_ConcreteSustainSize As String
    Private m_SustainCount As String
    Private m_BaseShape As String
    Private m_DugMode As String
    Private m_DugDepth As String
    Private m_BaseArea As String
    Private m_DugBulk As String
    Private m_GrubMode As String
    Private m_TBM As String
    Private m_PipepieceMode As String
    Private m_InstallMethod As String
    Private m_BuryDepth As String
    Private m_TunnelDia As String
    Private m_TunnelLength As String
    Private m_SectionShape As String
    Private m_RingCount As String
    Private m_Memo As String
    ''' <summary>
    ''' This is the table's key column: IsPK:=True marks it as the primary key, and
    ''' IsIdentity:=False declares that the database does not generate it. The class never creates a
    ''' Guid either, so the value stays whatever was assigned last.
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
    ''' <summary>
    ''' Name and address columns are declared with a length of 255 characters. The setter does not
    ''' truncate, so a longer string stays in the object in full.
    ''' </summary>
    <DatabaseField("ProgramName", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property ProgramName() As String
        Get
            Return m_ProgramName
        End Get
        Set(ByVal value As String)
            m_ProgramName = value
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
    ''' <summary>
    ''' LayoutComp through FitmentComp are seven separate text columns with no key or link to
    ''' another table declared, so each row carries its own copy of whatever text it was given.
    ''' </summary>
    <DatabaseField("LayoutComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property LayoutComp() As String
        Get
            Return m_LayoutComp
        End Get
        Set(ByVal value As String)
            m_LayoutComp = value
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
    <DatabaseField("BuildComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property BuildComp() As String
        Get
            Return m_BuildComp
        End Get
        Set(ByVal value As String)
            m_BuildComp = value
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
    <DatabaseField("SupervisingComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property SupervisingComp() As String
        Get
            Return m_SupervisingComp
        End Get
        Set(ByVal value As String)
            m_SupervisingComp = value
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
    <DatabaseField("FitmentComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property FitmentComp() As String
        Get
            Return m_FitmentComp
        End Get
        Set(ByVal value As String)
            m_FitmentComp = value
        End Set
    End Property
    ''' <summary>
    ''' StartDate maps to a datetime column. A Date cannot be Nothing: assigning Nothing in Visual
    ''' Basic stores Date.MinValue, which lies outside the range of SQL Server's datetime type, so
    ''' set both dates before the record is stored.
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
    ''' <summary>
    ''' The two date setters are independent and never compare the dates, so an EndDate earlier than
    ''' StartDate is held as given.
    ''' </summary>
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
    ''' ProgramType, like the style and mode columns after it, is free text. No list of allowed
    ''' values is checked here, so comparisons elsewhere depend on the exact spelling stored.
    ''' </summary>
    <DatabaseField("ProgramType", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property ProgramType() As String
        Get
            Return m_ProgramType
        End Get
        Set(ByVal value As String)
            m_ProgramType = value
        End Set
    End Property
    <DatabaseField("FenceStyle", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property FenceStyle() As String
        Get
            Return m_FenceStyle
        End Get
        Set(ByVal value As String)
            m_FenceStyle = value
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
    <DatabaseField("SteelSustainModel", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property SteelSustainModel() As String
        Get
            Return m_SteelSustainModel
        End Get
        Set(ByVal value As String)
            m_SteelSustainModel = value
        End Set
    End Property
    <DatabaseField("ConcreteSustainSize", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property ConcreteSustainSize() As String
        Get
            Return m_ConcreteSustainSize
        End Get
        Set(ByVal value As String)
            m_ConcreteSustainSize = value
        End Set
    End Property
    ''' <summary>
    ''' SustainCount is a count held as text, so "12" and "twelve" are both accepted, and code that
    ''' needs a number has to parse it and handle failure.
    ''' </summary>
    <DatabaseField("SustainCount", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property SustainCount() As String
        Get
            Return m_SustainCount
        End Get
        Set(ByVal value As String)
            m_SustainCount = value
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
    <DatabaseField("DugMode", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DugMode() As String
        Get
            Return m_DugMode
        End Get
        Set(ByVal value As String)
            m_DugMode = value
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
    ''' BaseArea and DugBulk are stored columns, not results computed from DugDepth or any other
    ''' field, so changing DugDepth from "10" to "12" leaves both of them as they were.
    ''' </summary>
    <DatabaseField("BaseArea", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property BaseArea() As String
        Get
            Return m_BaseArea
        End Get
        Set(ByVal value As String)
            m_BaseArea = value
        End Set
    End Property
    <DatabaseField("DugBulk", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DugBulk() As String
        Get
            Return m_DugBulk
        End Get
        Set(ByVal value As String)
            m_DugBulk = value
        End Set
    End Property
    <DatabaseField("GrubMode", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property GrubMode() As String
        Get
            Return m_GrubMode
        End Get
        Set(ByVal value As String)
            m_GrubMode = value
        End Set
    End Property
    ''' <summary>
    ''' Maps to the TBM column as plain nvarchar(255) text, handled exactly like the neighbouring
    ''' mode fields.
    ''' </summary>
    <DatabaseField("TBM", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property TBM() As String
        Get
            Return m_TBM
        End Get
        Set(ByVal value As String)
            m_TBM = value
        End Set
    End Property
    <DatabaseField("PipepieceMode", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property PipepieceMode() As String
        Get
            Return m_PipepieceMode
        End Get
        Set(ByVal value As String)
            m_PipepieceMode = value
        End Set
    End Property
    <DatabaseField("InstallMethod", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property InstallMethod() As String
        Get
            Return m_InstallMethod
        End Get
        Set(ByVal value As String)
            m_InstallMethod = value
        End Set
    End Property
    <DatabaseField("BuryDepth", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property BuryDepth() As String
        Get
            Return m_BuryDepth
        End Get
        Set(ByVal value As String)
            m_BuryDepth = value
        End Set
    End Property
    ''' <summary>
    ''' TunnelDia here is nvarchar(255), while PositionInfoInfo maps its own TunnelDia as
    ''' nvarchar(50). They are separate columns in separate tables, and neither class reads the
    ''' other's value.
    ''' </summary>
    <DatabaseField("TunnelDia", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property TunnelDia() As String
        Get
            Return m_TunnelDia
        End Get
        Set(ByVal value As String)
            m_TunnelDia = value
        End Set
    End Property
    <DatabaseField("TunnelLength", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property TunnelLength() As String
        Get
            Return m_TunnelLength
        End Get
        Set(ByVal value As String)
            m_TunnelLength = value
        End Set
    End Property
    <DatabaseField("SectionShape", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property SectionShape() As String
        Get
            Return m_SectionShape
        End Get
        Set(ByVal value As String)
            m_SectionShape = value
        End Set
    End Property
    ''' <summary>
    ''' RingCount, like SustainCount, is a count kept as text with no parsing.
    ''' </summary>
    <DatabaseField("RingCount", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property RingCount() As String
        Get
            Return m_RingCount
        End Get
        Set(ByVal value As String)
            m_RingCount = value
        End Set
    End Property
    ''' <summary>
    ''' Memo is nvarchar(255) here, whereas PositionInfoInfo maps its Memo as ntext, so notes here
    ''' are declared with the 255-character width.
    ''' </summary>
    <DatabaseField("Memo", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property Memo() As String
        Get
            Return m_Memo
        End Get
        Set(ByVal value As String)
            m_Memo = value
        End Set
    End Property
#End Region
End Class
End Namespace
