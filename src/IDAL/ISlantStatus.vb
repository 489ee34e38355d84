Namespace IDAL
    Public Interface ISlantStatus
        ''' <summary>
        ''' Two Guid keys give one record, while the time-string lookup below gives a list.
        ''' </summary>
        Function GetInclined(ByVal GroupID As System.Guid, ByVal TimeID As System.Guid) As Model.SlantStatusInfo
        Function GetInclinedByTime(ByVal time As String) As List(Of Model.SlantStatusInfo)
    End Interface
End Namespace
