Namespace IDAL
    ''' <summary>
    ''' It has no members, so implementing it requires nothing.
    ''' </summary>
    Public Interface ITBMSurveryItem
    End Interface
End Namespace
