Namespace IDAL
    Public Interface INewInspectAdvice
        ''' <summary>
        ''' Looks up by a number string, and the result is a list.
        ''' </summary>
        Function GetNewInspectAdvicebyNum(ByVal NewInspectAdviceNum As String) As System.Collections.Generic.List(Of Model.NewInspectAdviceInfo)
    End Interface
End Namespace
