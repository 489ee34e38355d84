' Serves tunnel way records as Tunnel_WayInfo models, with each query forwarded by name to
' SharedBLL.StationWo when SharedBLL.LocalLogin is "1" or "2" and otherwise run on the local DAL.
' The local lookups by ID, by name or for the last way reduce the DAL result with
' GetSingleObjectFromList, then pass it through ExpandProperty. Here ExpandProperty returns its
' argument unchanged, so it adds nothing to those objects. tunnel_RingInfo creates this class with
' its own connection string and calls GetWayInfoByWayID to attach a way to any ring whose WayID is
' not Guid.Empty.
Imports System.Guid
Namespace BLL
Public Class tunnel_WayInfo
    Inherits BLLBase(Of StationDAL.Model.Tunnel_WayInfo, StationDAL.DAL.tunnel_WayInfo)
#Region "Sfp"
    ''' <summary>
    ''' The local path hands the DAL list to the base ExpandListProperty before returning it.
    ''' </summary>
    Public Function GetTunnelWay() As List(Of Model.Tunnel_WayInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetTunnelWay", Nothing), List(Of Model.Tunnel_WayInfo))
        Else
            Return ExpandListProperty(myDal.GetTunnelWay())
        End If
        
    End Function
    ''' <summary>
    ''' GetSingleObjectFromList turns the DAL's last-way result into one object, and ExpandProperty
    ''' passes that object on unchanged, Nothing included.
    ''' </summary>
    Public Function GetLastWayInfo() As Model.Tunnel_WayInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetLastWayInfo", Nothing), Model.Tunnel_WayInfo)
        Else
            Return ExpandProperty(GetSingleObjectFromList(myDal.GetLastWayInfo()))
        End If
    End Function
    ''' <summary>
    ''' Called from tunnel_RingInfo.ExpandProperty, which never passes Guid.Empty because it skips
    ''' that case.
    ''' </summary>
    Public Function GetWayInfoByWayID(ByVal wayID As Guid) As Model.Tunnel_WayInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetWayInfoByWayID", wayID), Model.Tunnel_WayInfo)
        Else
            Return ExpandProperty(GetSingleObjectFromList(myDal.GetWayInfoByWayID(wayID)))
        End If
        
    End Function
    ''' <summary>
    ''' The name lookup still yields a single object, so if names repeat, only the one
    ''' GetSingleObjectFromList produces is returned.
    ''' </summary>
    Public Function GetWayInfoByWayName(ByVal wayName As String) As Model.Tunnel_WayInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetWayInfoByWayName", wayName), Model.Tunnel_WayInfo)
        Else
            Return ExpandProperty(GetSingleObjectFromList(myDal.GetWayInfoByWayName(wayName)))
        End If
        
    End Function
#End Region
    Public Sub New()
        MyBase.New(New StationDAL.DAL.tunnel_WayInfo)
    End Sub
    ''' <summary>
    ''' The connection string given here reaches the DAL; tunnel_RingInfo uses this constructor so
    ''' that it queries ways on the same connection as its rings.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New StationDAL.DAL.tunnel_WayInfo(cnnString))
    End Sub
    ''' <summary>
    ''' Pass-through override: the wrappers above return exactly what GetSingleObjectFromList
    ''' produced.
    ''' </summary>
    Protected Overrides Function ExpandProperty(ByVal obj As Model.Tunnel_WayInfo) As Model.Tunnel_WayInfo
        Return obj
    End Function
    Public Function Gettunnel_WayInfo(ByVal id As Int32) As Model.Tunnel_WayInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("Gettunnel_WayInfo", id), Model.Tunnel_WayInfo)
        Else
            Return GetObjectByID(id)
        End If

    End Function

    Public Function Gettunnel_WayInfo(ByVal uniqueId As String) As Model.Tunnel_WayInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("Gettunnel_WayInfo", uniqueId), Model.Tunnel_WayInfo)
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' All three Gettunnel_WayInfo overloads forward the same name to StationWo and differ only in
    ''' the argument's runtime type; locally each maps to the matching GetObjectByID overload.
    ''' </summary>
    Public Function Gettunnel_WayInfo(ByVal uniqueId As Guid) As Model.Tunnel_WayInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("Gettunnel_WayInfo", uniqueId), Model.Tunnel_WayInfo)
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetAlltunnel_WayInfo() As List(Of Model.Tunnel_WayInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetAlltunnel_WayInfo", Nothing), List(Of Model.Tunnel_WayInfo))
        Else
            Return GetAllObjects()
        End If
    End Function

    
End Class
End Namespace
