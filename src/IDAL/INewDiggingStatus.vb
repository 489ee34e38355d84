Namespace IDAL
    Public Interface INewDiggingStatus
        ''' <summary>
        ''' Looks up by a number string, and the result is a list.
        ''' </summary>
        Function GetNewDiggingStatusbyNum(ByVal NewDiggingStatusNum As String) As System.Collections.Generic.List(Of Model.NewDiggingStatusInfo)
    End Interface
End Namespace
