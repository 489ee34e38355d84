Namespace IDAL
    Public Interface Itunnel_RingInfo
        Function GetAllRing() As List(Of Model.Tunnel_RingInfo)
        Function GetRingByWayID(ByVal wayID As Guid) As List(Of Model.Tunnel_RingInfo)
        ''' <summary>
        ''' Takes wayID as a Guid and ringID as an Integer, and returns a List even for one ring.
        ''' </summary>
        Function GetRingByRingID(ByVal wayID As Guid, ByVal ringID As Integer) As List(Of Model.Tunnel_RingInfo)
    End Interface
End Namespace
