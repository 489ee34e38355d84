' Maps one row of the TaskFact table to an object. Each DatabaseField-tagged property gives its
' column name, SQL type, length and key flags, with TaskFactID as the non-identity
' uniqueidentifier key. A TaskPlanInfo object can be attached alongside the TaskPlanID column
' value, and nothing here keeps the two matching. The two read-only name properties read through
' the attached objects and return an empty string when a link is missing.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
''' <summary>
''' TaskFactInfo object for database table 'TaskFact'.
''' </summary>
<Serializable(), DatabaseTable("TaskFact")> _
Public Class TaskFactInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Member Variables"

    ''' <summary>
    ''' Linked plan object with no DatabaseField tag, so it maps to no column here; it stays Nothing
    ''' until assigned.
    ''' </summary>
    Private _TaskPlan As TaskPlanInfo
    Private m_TaskFactID As Guid
    Private m_TaskDate As DateTime
    Private m_TaskFactWorkload As Integer
    Private m_TaskFactMemo As String
    ''' <summary>
    ''' Foreign-key column value, held apart from _TaskPlan and not updated when TaskPlan is set.
    ''' </summary>
    Private m_TaskPlanID As Guid

#End Region

    ''' <summary>
    ''' Default ctor
    ''' </summary>
    Public Sub New()
    End Sub

#Region "Public Properties"

    ''' <summary>
    ''' Object property for database table 'TaskPlan'.
    ''' </summary>
    Public Property TaskPlan() As TaskPlanInfo
        Get
            Return _TaskPlan
        End Get
        Set(ByVal Value As TaskPlanInfo)
            _TaskPlan = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns String.Empty instead of Nothing when no plan is attached, though a plan whose own
    ''' name is Nothing still yields Nothing.
    ''' </summary>
    Public ReadOnly Property TaskPlanName() As String
        Get
            If Not Me.TaskPlan Is Nothing Then
                Return Me.TaskPlan.TaskPlanName

            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property TaskSortName() As String
        Get
            ' AndAlso short-circuits, so TaskSort is read only once TaskPlan is known to be
            ' non-null; both links must exist, else String.Empty.
            If Not Me.TaskPlan Is Nothing AndAlso Not Me.TaskPlan.TaskSort Is Nothing Then
                Return Me.TaskPlan.TaskSort.TaskSortName
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' Object property for database table column 'TaskFactID'.
    ''' </summary>
    <DatabaseField("TaskFactID", Length:=16, Type:="uniqueidentifier", isPK:=True, isIdentity:=False)> _
    Public Property TaskFactID() As Guid
        Get
            Return m_TaskFactID
        End Get
        Set(ByVal Value As Guid)
            m_TaskFactID = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'TaskDate'.
    ''' </summary>
    <DatabaseField("TaskDate", Length:=16, Type:="datetime", isPK:=False, isIdentity:=False)> _
    Public Property TaskDate() As DateTime
        Get
            Return m_TaskDate
        End Get
        Set(ByVal Value As DateTime)
            m_TaskDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'TaskFactWorkload'.
    ''' </summary>
    <DatabaseField("TaskFactWorkload", Length:=4, Type:="int", isPK:=False, isIdentity:=False)> _
    Public Property TaskFactWorkload() As Integer
        Get
            Return m_TaskFactWorkload
        End Get
        Set(ByVal Value As Integer)
            m_TaskFactWorkload = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'TaskFactMemo'.
    ''' </summary>
    <DatabaseField("TaskFactMemo", Length:=100, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property TaskFactMemo() As String
        Get
            Return m_TaskFactMemo
        End Get
        Set(ByVal Value As String)
            ' The column is declared as nvarchar of length 100, but the value is stored unchecked
            ' and untrimmed.
            m_TaskFactMemo = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'TaskPlanID'.
    ''' </summary>
    <DatabaseField("TaskPlanID", Length:=16, Type:="uniqueidentifier", isPK:=False, isIdentity:=False)> _
    Public Property TaskPlanID() As Guid
        Get
            Return m_TaskPlanID
        End Get
        Set(ByVal Value As Guid)
            m_TaskPlanID = Value
        End Set
    End Property

#End Region

End Class
End Namespace
