Namespace IDAL
    ''' <summary>
    ''' All four members return a List of Model.TaskPlanInfo, even GetPlanProgress for a single
    ''' missionName, so callers index into the result.
    ''' </summary>
    Public Interface ITaskPlan
        Function GetPlanProgress(ByVal missionName As String) As List(Of Model.TaskPlanInfo)
        Function GetPlanProgressesByType(ByVal type As String) As List(Of Model.TaskPlanInfo)
        Function GetPlanProgressesByCount(ByVal dataCount As Integer) As List(Of Model.TaskPlanInfo)
        Function GetAllPlanProgresses() As List(Of Model.TaskPlanInfo)
    End Interface
End Namespace
