Namespace IDAL
    ''' <summary>
    ''' Both lookups take string keys and return lists of ConferenceInfoInfo, so several matches can
    ''' come back.
    ''' </summary>
    Public Interface IConferenceInfo
        Function GetConference(ByVal conferenceID As String) As List(Of Model.ConferenceInfoInfo)
        Function GetConferenceInfoInfobyNum(ByVal conferenceNum As String) As List(Of Model.ConferenceInfoInfo)
    End Interface
End Namespace
