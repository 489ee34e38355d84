Namespace IDAL
    ''' <summary>
    ''' It declares no members to implement.
    ''' </summary>
    Public Interface ITaskFact
    End Interface
End Namespace
