Namespace IDAL
    ''' <summary>
    ''' Every member returns a List of Model.Tunnel_WayInfo, including lookups by a single Guid or
    ''' name.
    ''' </summary>
    Public Interface Itunnel_WayInfo
        Function GetTunnelWay() As List(Of Model.Tunnel_WayInfo)
        Function GetLastWayInfo() As List(Of Model.Tunnel_WayInfo)
        Function GetWayInfoByWayID(wayID As Guid) As List(Of Model.Tunnel_WayInfo)
        Function GetWayInfoByWayName(wayName As String) As List(Of Model.Tunnel_WayInfo)
    End Interface
End Namespace
