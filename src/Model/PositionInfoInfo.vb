' Holds one row of the PositionInfo table as a serializable record. Each private field backs one
' public property, and the attribute on each property gives the column name, SQL type and length
' it maps to. The getters and setters only read and write their field, with no parsing, trimming
' or checks, so the object holds exactly what was last assigned. Every measurement and count is
' kept as text, and no field is derived from another.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
''' <summary>
''' DatabaseTable names the PositionInfo table. Serializable lets .NET runtime serialization copy
''' the private m_ fields, so renaming a field changes the serialized form even when the property
''' name stays the same.
''' </summary>
<DatabaseTable("PositionInfo")> _
<Serializable()> _
Public Class PositionInfoInfo
    Implements SoilNET.Framework.IDAL.IModelBase

#Region "Model"
    ''' <summary>
    ''' Each String field starts as Nothing until a setter or the data layer fills it, so readers
    ''' must handle Nothing as well as empty text.
    ''' </summary>
    Private m_id As System.Guid
    Private m_Length As String
    Private m_Width As String
    Private m_Area As String
    Private m_Depth As String
    Private m_LevelDistance As String
    Private m_BascForm As String
    Private m_AroundForm As String
    Private m_ShoringForm As String
    Private m_BolsterCount As String
    Private m_UprightnessDistance As String
    Private m_InterDepth As String
    Private m_TunnelDia As String
    Private m_Memo As String
    ''' <summary>
    ''' Maps to the id column as a 16-byte uniqueidentifier; the class never creates an ID itself
    ''' and keeps whichever Guid is assigned.
    ''' </summary>
    <DatabaseField("id", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
    Public Property id() As System.Guid
        Get
            Return m_id
        End Get
        Set(ByVal value As System.Guid)
            m_id = value
        End Set
    End Property
    ''' <summary>
    ''' Length, Width, Area and Depth are nvarchar(50) text, so a value such as "12.5" is kept
    ''' exactly as written. The setter does not check the value against the 50-character width.
    ''' </summary>
    <DatabaseField("Length", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property Length() As String
        Get
            Return m_Length
        End Get
        Set(ByVal value As String)
            m_Length = value
        End Set
    End Property
    <DatabaseField("Width", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property Width() As String
        Get
            Return m_Width
        End Get
        Set(ByVal value As String)
            m_Width = value
        End Set
    End Property
    ''' <summary>
    ''' Area is its own column and is not computed here: setting Length to "10" and Width to "5"
    ''' leaves Area unchanged, so a caller that wants it to read "50" must set it too.
    ''' </summary>
    <DatabaseField("Area", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property Area() As String
        Get
            Return m_Area
        End Get
        Set(ByVal value As String)
            m_Area = value
        End Set
    End Property
    <DatabaseField("Depth", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property Depth() As String
        Get
            Return m_Depth
        End Get
        Set(ByVal value As String)
            m_Depth = value
        End Set
    End Property
    <DatabaseField("LevelDistance", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property LevelDistance() As String
        Get
            Return m_LevelDistance
        End Get
        Set(ByVal value As String)
            m_LevelDistance = value
        End Set
    End Property
    <DatabaseField("BascForm", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property BascForm() As String
        Get
            Return m_BascForm
        End Get
        Set(ByVal value As String)
            m_BascForm = value
        End Set
    End Property
    <DatabaseField("AroundForm", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property AroundForm() As String
        Get
            Return m_AroundForm
        End Get
        Set(ByVal value As String)
            m_AroundForm = value
        End Set
    End Property
    <DatabaseField("ShoringForm", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property ShoringForm() As String
        Get
            Return m_ShoringForm
        End Get
        Set(ByVal value As String)
            m_ShoringForm = value
        End Set
    End Property
    <DatabaseField("BolsterCount", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property BolsterCount() As String
        Get
            Return m_BolsterCount
        End Get
        Set(ByVal value As String)
            m_BolsterCount = value
        End Set
    End Property
    <DatabaseField("UprightnessDistance", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property UprightnessDistance() As String
        Get
            Return m_UprightnessDistance
        End Get
        Set(ByVal value As String)
            m_UprightnessDistance = value
        End Set
    End Property
    <DatabaseField("InterDepth", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property InterDepth() As String
        Get
            Return m_InterDepth
        End Get
        Set(ByVal value As String)
            m_InterDepth = value
        End Set
    End Property
    <DatabaseField("TunnelDia", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property TunnelDia() As String
        Get
            Return m_TunnelDia
        End Get
        Set(ByVal value As String)
            m_TunnelDia = value
        End Set
    End Property
    ''' <summary>
    ''' Memo alone maps to ntext, with a declared length of 16, while every other text column here
    ''' is nvarchar(50).
    ''' </summary>
    <DatabaseField("Memo", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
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
