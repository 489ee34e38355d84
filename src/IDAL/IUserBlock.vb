Namespace IDAL
    Public Interface IUserBlock
        Function GetStatusIDList(StatusID As String) As List(Of Model.UserBlockInfo)
        ''' <summary>
        ''' LayerID and BlockID are Integers, while the status lookups in this interface take String
        ''' ids; each member returns a List.
        ''' </summary>
        Function GetLayerIDAndBlockID(LayerID As Integer, BlockID As Integer) As List(Of Model.UserBlockInfo)
        Function GetConstructStatusList(ConstructStatusID As String) As List(Of Model.UserBlockInfo)
        Function GetDatabetweenTime(StartDate As Date, EndDate As Date) As List(Of Model.UserBlockInfo)
    End Interface
End Namespace
