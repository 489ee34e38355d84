Namespace IDAL
    ''' <summary>
    ''' Lookups by LayerID alone or together with UnderPropID each return a list of
    ''' AdminUnderPropInfo, not one record.
    ''' </summary>
    Public Interface IAdminUnderProp
        Function GetLayerIDList(ByVal LayerID As Integer) As List(Of Model.AdminUnderPropInfo)
        Function GetLayerIDAndUnderPropID(ByVal LayerID As Integer, ByVal UnderPropID As Integer) As List(Of Model.AdminUnderPropInfo)
    End Interface
End Namespace
