Namespace IDAL
    ''' <summary>
    ''' Both lookups take Integer keys and return lists of AdminBlockInfo rather than one record.
    ''' </summary>
    Public Interface IAdminBlock
        Function GetLayerIDList(ByVal LayerID As Integer) As List(Of Model.AdminBlockInfo)
        Function GetLayerIDAndBlockID(ByVal LayerID As Integer, ByVal BlockID As Integer) As List(Of Model.AdminBlockInfo)
    End Interface
End Namespace
