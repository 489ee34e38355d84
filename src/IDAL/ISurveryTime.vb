Namespace IDAL
    ''' <summary>
    ''' Every member except getNow returns a List of Model.SurveryTimeInfo; getNow returns a Date.
    ''' </summary>
    Public Interface ISurveryTime
        Function GetHasDataSurveryTimeList() As System.Collections.Generic.List(Of Model.SurveryTimeInfo)
        ''' <summary>
        ''' Members come in pairs with the same argument and return types, such as this one and
        ''' GetHasDataSurveryTimeListByGroup; the signatures don't say how the two differ, so check
        ''' the implementation before swapping them.
        ''' </summary>
        Function GetGroupHasDataSurveryTimeList(ByVal groupID As Guid) As System.Collections.Generic.List(Of Model.SurveryTimeInfo)
        Function GetHasDataSurveryTimeListByGroup(ByVal groupID As Guid) As System.Collections.Generic.List(Of Model.SurveryTimeInfo)
        Function GetSurveryItemHasDataSurveryTimeList(ByVal itemID As Guid) As System.Collections.Generic.List(Of Model.SurveryTimeInfo)
        Function GetHasDataSurveryTimeListBySurveryItem(ByVal itemID As Guid) As System.Collections.Generic.List(Of Model.SurveryTimeInfo)
        Function GetSurveryLocateHasDataSurveryTimeList(ByVal locateID As Guid) As System.Collections.Generic.List(Of Model.SurveryTimeInfo)
        Function GetHasDataSurveryTimeListBySurveryLocate(ByVal locateID As Guid) As System.Collections.Generic.List(Of Model.SurveryTimeInfo)
        Function GetPointHasDataSurveryTimeList(ByVal pointID As Guid) As System.Collections.Generic.List(Of Model.SurveryTimeInfo)
        Function GetHasDataSurveryTimeListByPoint(ByVal pointID As Guid) As System.Collections.Generic.List(Of Model.SurveryTimeInfo)
        ''' <summary>
        ''' count is Optional with a default of -1, so a call without it passes -1 to the
        ''' implementation.
        ''' </summary>
        Function GetLogTimes(Optional ByVal count As Integer = -1) As List(Of Model.SurveryTimeInfo)
        ''' <summary>
        ''' locateName comes first because Optional parameters must follow required ones; count
        ''' again defaults to -1.
        ''' </summary>
        Function GetBasicLogTimes(ByVal locateName As String, Optional ByVal count As Integer = -1) As List(Of Model.SurveryTimeInfo)
        Function getNow() As Date
    End Interface
End Namespace
