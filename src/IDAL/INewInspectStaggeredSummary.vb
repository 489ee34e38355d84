Namespace IDAL
    Public Interface INewInspectStaggeredSummary
        ''' <summary>
        ''' Looks up by a number string, and the result is a list of records.
        ''' </summary>
        Function GetNewInspectStaggeredSummarybyNum(ByVal NewInspectStaggeredSummaryNum As String) As System.Collections.Generic.List(Of Model.NewInspectStaggeredSummaryInfo)
    End Interface
End Namespace
