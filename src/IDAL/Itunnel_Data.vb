Namespace IDAL
    ''' <summary>
    ''' wayID is a String in every member here, whereas Itunnel_RingInfo and Itunnel_WayInfo take it
    ''' as a Guid.
    ''' </summary>
    Public Interface Itunnel_Data
        Function GetDataByRingID(ByVal wayID As String, ByVal ringID As Integer) As List(Of Model.Tunnel_DataInfo)
        Function GetDataListByStartRingID(ByVal wayID As String, ByVal startRingID As Integer, ByVal endRingID As Integer) As List(Of Model.Tunnel_DataInfo)
        ''' <summary>
        ''' This overload adds an itemID String between wayID and the ring range.
        ''' </summary>
        Function GetDataListByStartRingID(ByVal wayID As String, ByVal itemID As String, ByVal startRingID As Integer, ByVal endRingID As Integer) As List(Of Model.Tunnel_DataInfo)
        Function GetOneData(ByVal wayID As String, ByVal ringID As Integer, ByVal itemID As String) As List(Of Model.Tunnel_DataInfo)
        ''' <summary>
        ''' This overload of GetOneData adds a trailing surveryDate String, also passed as text
        ''' rather than a Date.
        ''' </summary>
        Function GetOneData(ByVal wayID As String, ByVal ringID As Integer, ByVal itemID As String, ByVal surveryDate As String) As List(Of Model.Tunnel_DataInfo)
        Function GetDataListByStartTime(ByVal wayID As String, ByVal startTime As String, ByVal endTime As String) As List(Of Model.Tunnel_DataInfo)
        ''' <summary>
        ''' The only Sub here; because it returns nothing, callers get no count of what was removed.
        ''' </summary>
        Sub DeleteRingDataByRingID(ByVal wayID As String, ByVal ringID As Integer)
    End Interface
End Namespace
