' Business-layer access to Tunnel_ItemInfo records, the items that tunnel_Data looks up by
' SurveryItemID. Each public query checks SharedBLL.LocalLogin. For "1" or "2" it sets
' SharedBLL.StationWo to the StationDAL.BLL type named after this class and calls the same-named
' method there; for any other value it reads through DAL.tunnel_Item. ExpandProperty is overridden
' as a pass-through, so items gain no extra related data.
Imports SoilNET.Framework.Core
Imports StationDAL.Model
Imports StationDAL.DAL


Namespace BLL
    Public Class tunnel_Item
        Inherits BLLBase(Of Tunnel_ItemInfo, DAL.tunnel_Item)
#Region " 常用查询 "
        ''' <summary>
        ''' Local lists go through ExpandListProperty. Because ExpandProperty returns its argument
        ''' unchanged, any expansion routed through it leaves items as the DAL built them.
        ''' </summary>
        Public Function GetAllItemList() As List(Of Tunnel_ItemInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("GetAllItemList", Nothing)
            Else
                Return ExpandListProperty(myDal.GetAllItemList())
            End If
        End Function
        ''' <summary>
        ''' Follows the same path as GetAllItemList, but the DAL's GetImageItemList decides which
        ''' items are returned.
        ''' </summary>
        Public Function GetImageItemList() As List(Of Tunnel_ItemInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("GetImageItemList", Nothing)
            Else
                Return ExpandListProperty(myDal.GetImageItemList())
            End If
        End Function
#End Region

        '基本操作
        Public Sub New()
            MyBase.New(New DAL.tunnel_Item)

        End Sub
        Public Sub New(ByVal cnnString As String)
            MyBase.New(New DAL.tunnel_Item(cnnString))
        End Sub

        ''' <summary>
        ''' No LocalLogin check is needed because nothing is fetched. Returning obj unchanged, even
        ''' when it is Nothing, ends the lookup chain that tunnel_Data.ExpandProperty starts when it
        ''' loads an item.
        ''' </summary>
        Protected Overrides Function ExpandProperty(obj As Tunnel_ItemInfo) As Tunnel_ItemInfo
            Return obj
        End Function

#Region "tunnel_Item"

        ''' <summary>
        ''' Locally each overload defers to the base GetObjectByID for its key type.
        ''' </summary>
        Public Function Gettunnel_Item(ByVal id As Integer) As Tunnel_ItemInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("Gettunnel_Item", id)
            Else
                Return GetObjectByID(id)
            End If
        End Function

        Public Function Gettunnel_Item(ByVal uniqueId As String) As Tunnel_ItemInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("Gettunnel_Item", uniqueId)
            Else
                Return GetObjectByID(uniqueId)
            End If
        End Function

        Public Function Gettunnel_Item(ByVal uniqueId As Guid) As Tunnel_ItemInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("Gettunnel_Item", uniqueId)
            Else
                Return GetObjectByID(uniqueId)
            End If
        End Function

        ''' <summary>
        ''' Forwards with Nothing as the argument list, because this method takes no parameters.
        ''' </summary>
        Public Function GetAlltunnel_Item() As List(Of Tunnel_ItemInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("GetAlltunnel_Item", Nothing)
            Else
                Return GetAllObjects()
            End If

        End Function

#End Region

    End Class
End Namespace
