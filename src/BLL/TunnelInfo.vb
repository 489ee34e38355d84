' Looks up TunnelInfoInfo records by integer id, string key or Guid, or lists them all. Like its
' sibling entity classes, it sends each lookup to the remote service through SharedBLL.StationWo
' when SharedBLL.LocalLogin is "1" or "2", and otherwise to the local data layer through BLLBase.
Imports StationDAL.DAL
Imports StationDAL.Model

Namespace BLL
Public Class TunnelInfo
    Inherits BLLBase(Of TunnelInfoInfo, DAL.TunnelInfo)

    Public Sub New()
        MyBase.New(New DAL.TunnelInfo())
    End Sub
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.TunnelInfo(cnnString))
    End Sub

    ''' <summary>
    ''' Overrides the base hook to return each loaded record unchanged, adding no related data.
    ''' </summary>
    Protected Overrides Function ExpandProperty(ByVal obj As TunnelInfoInfo) As TunnelInfoInfo

        Return obj
    End Function

    Public Function GetTunnelInfo(ByVal id As Integer) As TunnelInfoInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            ' setType names this class by its runtime type name, so a subclass would send its own
            ' name instead.
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetTunnelInfo", id), TunnelInfoInfo)
        Else
            Return MyBase.GetObjectByID(id)
        End If

    End Function

    Public Function GetTunnelInfo(ByVal uniqueId As String) As TunnelInfoInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetTunnelInfo", uniqueId), TunnelInfoInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetTunnelInfo(ByVal uniqueId As Guid) As TunnelInfoInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetTunnelInfo", uniqueId), TunnelInfoInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetAllTunnelInfo() As Generic.List(Of TunnelInfoInfo)
        ' Both branches return the full list. The remote branch passes Nothing as its argument and
        ' casts the reply, which may itself be Nothing.
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetAllTunnelInfo", Nothing), Generic.List(Of TunnelInfoInfo))
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function
End Class
End Namespace
