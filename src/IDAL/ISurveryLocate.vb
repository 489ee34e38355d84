Namespace IDAL
    ''' <summary>
    ''' Every lookup returns a List, even the single Guid lookup, so callers must handle however
    ''' many elements come back.
    ''' </summary>
    Public Interface ISurveryLocate
        ''' <summary>
        ''' This signature spells List with its full namespace while others don't; both name the
        ''' same List(Of T).
        ''' </summary>
        Function GetSomeLocate(Remark As String) As System.Collections.Generic.List(Of Model.SurveryLocateInfo)
        Function GetBasicAllSurveryLocate() As List(Of Model.SurveryLocateInfo)
        Function GetAllSurveryLocate() As List(Of Model.SurveryLocateInfo)
        Function GetSurveryLocateByID(Id As Guid) As List(Of Model.SurveryLocateInfo)
        Function GetLocateByName(Name As String) As List(Of Model.SurveryLocateInfo)
        Function GetTunnelLocate() As System.Collections.Generic.List(Of Model.SurveryLocateInfo)
        Function GetNotTunnelLocate() As System.Collections.Generic.List(Of Model.SurveryLocateInfo)
    End Interface
End Namespace
