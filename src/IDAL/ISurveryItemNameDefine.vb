Namespace IDAL
    ''' <summary>
    ''' It declares no members, so implementing it adds no obligation.
    ''' </summary>
    Public Interface ISurveryItemNameDefine
    End Interface
End Namespace
