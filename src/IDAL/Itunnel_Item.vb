Namespace IDAL
    Public Interface Itunnel_Item
        ''' <summary>
        ''' Both members take no argument and return a List of Model.Tunnel_ItemInfo.
        ''' </summary>
        Function GetAllItemList() As List(Of Model.Tunnel_ItemInfo)
        Function GetImageItemList() As List(Of Model.Tunnel_ItemInfo)
    End Interface
End Namespace
