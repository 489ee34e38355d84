Namespace IDAL
    Public Interface INewInspectDiary
        ''' <summary>
        ''' Looks up by a number string, and the result is a list.
        ''' </summary>
        Function GetNewInspectDiarybyNum(ByVal NewInspectDiaryNum As String) As System.Collections.Generic.List(Of Model.NewInspectDiaryInfo)
    End Interface
End Namespace
