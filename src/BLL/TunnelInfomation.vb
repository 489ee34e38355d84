' Business-layer lookup for tunnel information records. When SharedBLL.LocalLogin is "1" or "2",
' each getter hands the call to SharedBLL.StationWo by method name. In every other case it reads
' through the BLLBase methods backed by the DAL TunnelInfomation object. Each forwarded call sets
' StationWo's target type first, so the two StationWo calls must stay in that order.
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports SoilNET.Framework
Namespace BLL
    Public Class TunnelInfomation
        Inherits BLLBase(Of TunnelInfomationInfo, StationDAL.DAL.TunnelInfomation)
        ''' <summary>
        ''' Builds the DAL object with its parameterless constructor, so the connection comes from
        ''' that class's defaults.
        ''' </summary>
        Public Sub New()
            MyBase.New(New StationDAL.DAL.TunnelInfomation())
        End Sub
        Public Sub New(ByVal cnnString As String)
            MyBase.New(New StationDAL.DAL.TunnelInfomation(cnnString))
        End Sub
        ''' <summary>
        ''' Hook for filling related data. It returns the object unchanged, so loaded records carry
        ''' only their own columns.
        ''' </summary>
        Protected Overrides Function ExpandProperty(ByVal obj As TunnelInfomationInfo) As TunnelInfomationInfo
            Return obj
        End Function
        Public Function GetTunnelInfomation(ByVal id As Integer) As TunnelInfomationInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                ' The type name is built from the runtime class name. A subclass would therefore
                ' look up a StationDAL.BLL type with its own name, and Type.GetType gives Nothing
                ' if that name cannot be resolved.
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetTunnelInfomation", id)
            Else
                Return MyBase.GetObjectByID(id)
            End If
        End Function
        Public Function GetTunnelInfomation(ByVal uniqueId As String) As TunnelInfomationInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetTunnelInfomation", uniqueId)
            Else
                ' The string and Guid overloads reach different GetObjectByID overloads in
                ' BLLBase, so the key type chosen by the caller decides which lookup runs.
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function
        Public Function GetTunnelInfomation(ByVal uniqueId As Guid) As TunnelInfomationInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetTunnelInfomation", uniqueId)
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function
        Public Function GetAllTunnelInfomation() As List(Of TunnelInfomationInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType().Name))
                ' Nothing is passed as the argument because GetAllTunnelInfomation takes no
                ' parameters.
                Return SharedBLL.StationWo.callMethod("GetAllTunnelInfomation", Nothing)
            Else
                Return MyBase.GetAllObjects()
            End If
        End Function
    End Class
End Namespace
