' Serves tunnel ring records as Tunnel_RingInfo models, using the same per-call switch as the
' other BLL classes. With SharedBLL.LocalLogin at "1" or "2", each call is forwarded by name to
' SharedBLL.StationWo; otherwise it runs on the local DAL. Locally, a ring can pull in its parent
' way: ExpandProperty reads the ring's WayID and fills Tunnel_WayInfo through a tunnel_WayInfo BLL
' built on this DAL's connection string. GetRingByRingID applies that expansion to a single
' result, while GetAllRing and GetRingByWayID pass their lists through the base
' ExpandListProperty.
Namespace BLL
Public Class tunnel_RingInfo
    Inherits BLLBase(Of StationDAL.Model.Tunnel_RingInfo, StationDAL.DAL.tunnel_RingInfo)
    Public Function GetAllRing() As List(Of Model.Tunnel_RingInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetAllRing", Nothing), List(Of Model.Tunnel_RingInfo))
        Else
            Return ExpandListProperty(myDal.GetAllRing())
        End If
    End Function

    Public Function GetRingByRingID(ByVal wayID As Guid, ByVal ringID As Integer) As Model.Tunnel_RingInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetRingByRingID", wayID, ringID), Model.Tunnel_RingInfo)
        Else
            ' The local lookup needs both keys; GetSingleObjectFromList reduces the DAL result to
            ' one ring before expansion, and a Nothing result stays Nothing because ExpandProperty
            ' returns early on it.
            Return ExpandProperty(GetSingleObjectFromList(myDal.GetRingByRingID(wayID, ringID)))
        End If
    End Function
    Public Function GetRingByWayID(ByVal wayID As Guid) As List(Of StationDAL.Model.Tunnel_RingInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetRingByWayID", wayID), List(Of Model.Tunnel_RingInfo))
        Else
            Return ExpandListProperty(myDal.GetRingByWayID(wayID))
        End If

    End Function
    Protected Overrides Function ExpandProperty(ByVal obj As Model.Tunnel_RingInfo) As Model.Tunnel_RingInfo
        ' In StationWo mode the value callMethod returns is ignored, and the caller gets back the
        ' very obj reference it passed in.
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            SharedBLL.StationWo.callMethod("ExpandProperty", obj)
            Return obj
        Else
            If obj Is Nothing Then
                Return Nothing
            End If
            ' Guid.Empty marks a ring with no way, so no lookup runs and Tunnel_WayInfo is left as
            ' it was. Otherwise the new tunnel_WayInfo shares this DAL's connection string, and
            ' because LocalLogin was neither "1" nor "2" here, its GetWayInfoByWayID normally
            ' takes the local branch as well.
            If obj.WayID <> Guid.Empty Then
                obj.Tunnel_WayInfo = New tunnel_WayInfo(myDal.connectionString).GetWayInfoByWayID(obj.WayID)
            End If
            Return obj
        End If
        
    End Function
    Public Sub New()
        MyBase.New(New StationDAL.DAL.tunnel_RingInfo)
    End Sub
    ''' <summary>
    ''' Passes the connection string to the DAL; ExpandProperty later reads it back as
    ''' myDal.connectionString to open the way lookup on the same database.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New StationDAL.DAL.tunnel_RingInfo(cnnString))
    End Sub
    ''' <summary>
    ''' Returns GetObjectByID's result with no explicit ExpandProperty call here, unlike
    ''' GetRingByRingID.
    ''' </summary>
    Public Function Gettunnel_RingInfo(ByVal id As Int32) As Model.Tunnel_RingInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("Gettunnel_RingInfo", id), Model.Tunnel_RingInfo)
        Else
            Return GetObjectByID(id)
        End If
    End Function

    Public Function Gettunnel_RingInfo(ByVal uniqueId As String) As Model.Tunnel_RingInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("Gettunnel_RingInfo", uniqueId), Model.Tunnel_RingInfo)
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    Public Function Gettunnel_RingInfo(ByVal uniqueId As Guid) As Model.Tunnel_RingInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("Gettunnel_RingInfo", uniqueId), Model.Tunnel_RingInfo)
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetAlltunnel_RingInfo() As List(Of Model.Tunnel_RingInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetAlltunnel_RingInfo", Nothing), List(Of Model.Tunnel_RingInfo))
        Else
            Return GetAllObjects()
        End If
    End Function


    
End Class
End Namespace
