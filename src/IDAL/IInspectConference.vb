Namespace IDAL
    Public Interface IInspectConference
        ''' <summary>
        ''' The list result allows more than one record per conference number.
        ''' </summary>
        Function GetInspectConferenceInfobyNum(ByVal conferenceNum As String) As System.Collections.Generic.List(Of Model.InspectConferenceInfo)
    End Interface
End Namespace
