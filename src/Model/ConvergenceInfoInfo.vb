' Carries one row of the ConvergenceInfo table: an id Guid, a NumberLoop text, an idPoint Guid, an
' integer PointValue, integer X, Y and Z values and an ntext memo. Each property is a plain
' wrapper over its private field, and the DatabaseField attributes declare column names, SQL types
' and lengths for the framework.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<DatabaseTable("ConvergenceInfo")> _
<Serializable()> _
Public Class ConvergenceInfoInfo
    Implements SoilNET.Framework.IDAL.IModelBase
    ''' <summary>
    ''' The lower-case names id and idPoint are used as they stand for both property and column. An
    ''' unset id is Guid.Empty.
    ''' </summary>
    Private m_id As Guid
    ''' <summary>
    ''' id
    ''' </summary>
    <DatabaseField("id", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
Public Property id() As Guid
        Get
            Return m_id
        End Get
        Set(ByVal value As Guid)
            m_id = value
        End Set
    End Property

    ''' <summary>
    ''' NumberLoop is nvarchar(50) text, so it keeps exactly the form it is given.
    ''' </summary>
    Private m_NumberLoop As String
    ''' <summary>
    ''' NumberLoop
    ''' </summary>
    <DatabaseField("NumberLoop", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property NumberLoop() As String
        Get
            Return m_NumberLoop
        End Get
        Set(ByVal value As String)
            m_NumberLoop = value
        End Set
    End Property

    ''' <summary>
    ''' idPoint is a Guid separate from id. This class does not check that it refers to any existing
    ''' record.
    ''' </summary>
    Private m_idPoint As Guid
    ''' <summary>
    ''' idPoint
    ''' </summary>
    <DatabaseField("idPoint", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
Public Property idPoint() As Guid
        Get
            Return m_idPoint
        End Get
        Set(ByVal value As Guid)
            m_idPoint = value
        End Set
    End Property

    ''' <summary>
    ''' PointValue is an Integer. Assigning a Double rounds it with banker's rounding, so 2.5
    ''' becomes 2 and 3.5 becomes 4, unless Option Strict forbids the implicit conversion.
    ''' </summary>
    Private m_PointValue As Integer
    ''' <summary>
    ''' PointValue
    ''' </summary>
    <DatabaseField("PointValue", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
Public Property PointValue() As Integer
        Get
            Return m_PointValue
        End Get
        Set(ByVal value As Integer)
            m_PointValue = value
        End Set
    End Property

    ''' <summary>
    ''' X, Y and Z are int columns here, whereas BolsterInfoInfo keeps its coordinates as float
    ''' doubles. A new instance has all three at 0.
    ''' </summary>
    Private m_X As Integer
    ''' <summary>
    ''' X
    ''' </summary>
    <DatabaseField("X", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
Public Property X() As Integer
        Get
            Return m_X
        End Get
        Set(ByVal value As Integer)
            m_X = value
        End Set
    End Property

    Private m_Y As Integer
    ''' <summary>
    ''' Y
    ''' </summary>
    <DatabaseField("Y", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
    Public Property Y() As Integer
        Get
            Return m_Y
        End Get
        Set(ByVal value As Integer)
            m_Y = value
        End Set
    End Property

    Private m_Z As Integer
    ''' <summary>
    ''' Z
    ''' </summary>
    <DatabaseField("Z", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
Public Property Z() As Integer
        Get
            Return m_Z
        End Get
        Set(ByVal value As Integer)
            m_Z = value
        End Set
    End Property

    Private m_Memo As String
    ''' <summary>
    ''' Memo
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

End Class
End Namespace
