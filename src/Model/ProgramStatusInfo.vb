' Holds one ProgramStatus row as a serializable object. Its columns are a Guid key, a set of
' 255-length nvarchar descriptive columns, start and end dates, and two further Guid columns. Each
' mapped property only stores and returns a private field, with a DatabaseField attribute giving
' the column name, SQL type, length and key flags. The class does not compare StartDate with
' EndDate or resolve the two extra Guid columns against any other table, so such consistency lies
' with callers or the database.
Namespace Model

''' <summary>
''' Table:ProgramStatus
''' </summary>
<Serializable(), SoilNET.Framework.ModelBase.Attributes.DatabaseTable("ProgramStatus")> Public Class ProgramStatusInfo
    Implements SoilNET.Framework.IDAL.IModelBase
    Private _constructMethod As ConstructMethodInfo

    ''' <summary>
    ''' ProgramStatusID is the only column flagged IsPK. ConstructInfoID and ConstructMethodID below
    ''' are also Guids but carry IsPK False.
    ''' </summary>
    Private m_ProgramStatusID As Guid
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("ProgramStatusID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> Public Property ProgramStatusID() As Guid
        Get
            Return Me.m_ProgramStatusID
        End Get
        Set(ByVal Value As Guid)
            Me.m_ProgramStatusID = Value
        End Set
    End Property

    Private m_ProjectName As String
    ''' <summary>
    ''' ProjectName and the other nvarchar columns start as Nothing, and the setters do not check
    ''' values against the 255 in each attribute.
    ''' </summary>
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("ProjectName", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property ProjectName() As String
        Get
            Return Me.m_ProjectName
        End Get
        Set(ByVal Value As String)
            Me.m_ProjectName = Value
        End Set
    End Property

    Private m_ProgramAddr As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("ProgramAddr", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property ProgramAddr() As String
        Get
            Return Me.m_ProgramAddr
        End Get
        Set(ByVal Value As String)
            Me.m_ProgramAddr = Value
        End Set
    End Property

    Private m_BuildComp As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("BuildComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property BuildComp() As String
        Get
            Return Me.m_BuildComp
        End Get
        Set(ByVal Value As String)
            Me.m_BuildComp = Value
        End Set
    End Property

    Private m_DesignComp As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("DesignComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property DesignComp() As String
        Get
            Return Me.m_DesignComp
        End Get
        Set(ByVal Value As String)
            Me.m_DesignComp = Value
        End Set
    End Property

    Private m_SupervisingComp As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("SupervisingComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property SupervisingComp() As String
        Get
            Return Me.m_SupervisingComp
        End Get
        Set(ByVal Value As String)
            Me.m_SupervisingComp = Value
        End Set
    End Property

    ''' <summary>
    ''' ConstructComp1 and ConstructComp are separate columns backed by separate fields, so setting
    ''' one never changes the other.
    ''' </summary>
    Private m_ConstructComp1 As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("ConstructComp1", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property ConstructComp1() As String
        Get
            Return Me.m_ConstructComp1
        End Get
        Set(ByVal Value As String)
            Me.m_ConstructComp1 = Value
        End Set
    End Property

    Private m_InspectComp As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("InspectComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property InspectComp() As String
        Get
            Return Me.m_InspectComp
        End Get
        Set(ByVal Value As String)
            Me.m_InspectComp = Value
        End Set
    End Property

    ''' <summary>
    ''' StartDate and EndDate are Date values with no ordering check, so an EndDate earlier than
    ''' StartDate is stored as given. Either one left unset holds Date.MinValue, which is below the
    ''' SQL datetime range.
    ''' </summary>
    Private m_StartDate As Date
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("StartDate", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> Public Property StartDate() As Date
        Get
            Return Me.m_StartDate
        End Get
        Set(ByVal Value As Date)
            Me.m_StartDate = Value
        End Set
    End Property

    Private m_EndDate As Date
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("EndDate", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> Public Property EndDate() As Date
        Get
            Return Me.m_EndDate
        End Get
        Set(ByVal Value As Date)
            Me.m_EndDate = Value
        End Set
    End Property

    Private m_ConstructComp As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("ConstructComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property ConstructComp() As String
        Get
            Return Me.m_ConstructComp
        End Get
        Set(ByVal Value As String)
            Me.m_ConstructComp = Value
        End Set
    End Property

    ''' <summary>
    ''' ConstructInfoID is a plain non-key uniqueidentifier column; this class neither generates nor
    ''' validates it.
    ''' </summary>
    Private m_ConstructInfoID As Guid
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("ConstructInfoID", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> Public Property ConstructInfoID() As Guid
        Get
            Return Me.m_ConstructInfoID
        End Get
        Set(ByVal Value As Guid)
            Me.m_ConstructInfoID = Value
        End Set
    End Property

    ''' <summary>
    ''' ConstructMethodID is stored only as a Guid through this mapped property, and the class has
    ''' no code that loads a ConstructMethodInfo from it.
    ''' </summary>
    Private m_ConstructMethodID As Guid
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("ConstructMethodID", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> Public Property ConstructMethodID() As Guid
        Get
            Return Me.m_ConstructMethodID
        End Get
        Set(ByVal Value As Guid)
            Me.m_ConstructMethodID = Value
        End Set
    End Property
End Class
End Namespace
