Namespace IDAL
    ''' <summary>
    ''' It declares no members, so it constrains implementers in no way.
    ''' </summary>
    Public Interface ISurveyItem
    End Interface
End Namespace
