Namespace IDAL
    Public Interface ITaskSort
        ''' <summary>
        ''' Returns one Model.TaskSortInfo for a String name, not a list.
        ''' </summary>
        Function GetProgressType(ByVal typeName As String) As Model.TaskSortInfo
    End Interface
End Namespace
