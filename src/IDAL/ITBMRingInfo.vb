Namespace IDAL
    Public Interface ITBMRingInfo
        ''' <summary>
        ''' ringId is a String here, while Itunnel_RingInfo takes an Integer ring id.
        ''' </summary>
        Function GetRingInfo(ByVal ringId As String) As Model.TBMRingInfoInfo
        Function GetAllRings() As List(Of Model.TBMRingInfoInfo)
    End Interface
End Namespace
