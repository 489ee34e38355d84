Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
''' <summary>
''' TaskPlanInfo object for database table 'TaskPlan'.
''' </summary>
<Serializable(), DatabaseTable("TaskPlan")> _
Public Class TaskPlanInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Member Variables"

    ''' <summary>
    ''' This related object has no DatabaseField attribute. Setting it does not change TaskSortID,
    ''' so the two must be kept in step by whoever fills this object.
    ''' </summary>
    Private _TaskSort As TaskSortInfo
    Private m_TaskPlanID As Guid
    Private m_TaskPlanName As String
    ''' <summary>
    ''' Nothing here requires the finish date to be on or after the start date. Both dates default
    ''' to DateTime.MinValue when unset.
    ''' </summary>
    Private m_TaskPlanStartDate As DateTime
    Private m_TaskPlanFinishDate As DateTime
    ''' <summary>
    ''' An Integer defaults to 0 when unset. This class does not compare it with the TaskFact
    ''' workloads recorded against the plan.
    ''' </summary>
    Private m_TaskPlanWorkload As Integer
    Private m_TaskPlanMemo As String
    Private m_TaskSortID As Guid

#End Region

    ''' <summary>
    ''' Default ctor
    ''' </summary>
    Public Sub New()
    End Sub

#Region "Public Properties"

    ''' <summary>
    ''' Object property for database table 'TaskSort'.
    ''' </summary>
    Public Property TaskSort() As TaskSortInfo
        Get
            Return _TaskSort
        End Get
        Set(ByVal Value As TaskSortInfo)
            _TaskSort = Value
        End Set
    End Property

    ''' <summary>
    ''' This returns an empty string when no TaskSort is loaded. TaskFactInfo.TaskSortName reaches
    ''' the same name through TaskPlan.
    ''' </summary>
    Public ReadOnly Property TaskSortName() As String
        Get
            If Not Me.TaskSort Is Nothing Then
                Return Me.TaskSort.TaskSortName
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' Object property for database table column 'TaskPlanID'.
    ''' </summary>
    <DatabaseField("TaskPlanID", Length:=16, Type:="uniqueidentifier", isPK:=True, isIdentity:=False)> _
    Public Property TaskPlanID() As Guid
        Get
            Return m_TaskPlanID
        End Get
        Set(ByVal Value As Guid)
            m_TaskPlanID = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'TaskPlanName'.
    ''' </summary>
    <DatabaseField("TaskPlanName", Length:=50, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property TaskPlanName() As String
        Get
            Return m_TaskPlanName
        End Get
        Set(ByVal Value As String)
            m_TaskPlanName = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'TaskPlanStartDate'.
    ''' </summary>
    <DatabaseField("TaskPlanStartDate", Length:=16, Type:="datetime", isPK:=False, isIdentity:=False)> _
    Public Property TaskPlanStartDate() As DateTime
        Get
            Return m_TaskPlanStartDate
        End Get
        Set(ByVal Value As DateTime)
            m_TaskPlanStartDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'TaskPlanFinishDate'.
    ''' </summary>
    <DatabaseField("TaskPlanFinishDate", Length:=16, Type:="datetime", isPK:=False, isIdentity:=False)> _
    Public Property TaskPlanFinishDate() As DateTime
        Get
            Return m_TaskPlanFinishDate
        End Get
        Set(ByVal Value As DateTime)
            m_TaskPlanFinishDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'TaskPlanWorkload'.
    ''' </summary>
    <DatabaseField("TaskPlanWorkload", Length:=4, Type:="int", isPK:=False, isIdentity:=False)> _
    Public Property TaskPlanWorkload() As Integer
        Get
            Return m_TaskPlanWorkload
        End Get
        Set(ByVal Value As Integer)
            m_TaskPlanWorkload = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'TaskPlanMemo'.
    ''' </summary>
    <DatabaseField("TaskPlanMemo", Length:=100, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property TaskPlanMemo() As String
        Get
            Return m_TaskPlanMemo
        End Get
        Set(ByVal Value As String)
            m_TaskPlanMemo = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'TaskSortID'.
    ''' </summary>
    <DatabaseField("TaskSortID", Length:=16, Type:="uniqueidentifier", isPK:=False, isIdentity:=False)> _
    Public Property TaskSortID() As Guid
        Get
            Return m_TaskSortID
        End Get
        Set(ByVal Value As Guid)
            m_TaskSortID = Value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' This falls back to the base type's name only when TaskPlanName is Nothing. An empty name
    ''' yields an empty string, not the fallback.
    ''' </summary>
    Overrides Function ToString() As String
        If Me.TaskPlanName IsNot Nothing Then
            Return Me.TaskPlanName
        Else
            Return MyBase.ToString
        End If

    End Function
End Class
End Namespace
