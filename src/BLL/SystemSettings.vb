' Reads SystemSettingsInfo records by integer id, string key or Guid, or the whole set, switching
' on SharedBLL.LocalLogin. A value of "1" or "2" sends the call to the remote service through
' SharedBLL.StationWo under the same method name; any other value reads through BLLBase from the
' local data layer.
Imports StationDAL.DAL
Imports StationDAL.Model

Namespace BLL
Public Class SystemSettings
    Inherits BLLBase(Of SystemSettingsInfo, DAL.SystemSettings)

    Public Sub New()
        MyBase.New(New DAL.SystemSettings())
    End Sub
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.SystemSettings(cnnString))
    End Sub

    Public Function GetSystemSettings(ByVal id As Integer) As SystemSettingsInfo
        ' Reading StationWo may itself log in again before the call, when 20 minutes have passed
        ' or SharedBLL.DataBase has changed.
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetSystemSettings", id), SystemSettingsInfo)
        Else
            Return MyBase.GetObjectByID(id)
        End If

    End Function

    Public Function GetSystemSettings(ByVal uniqueId As String) As SystemSettingsInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetSystemSettings", uniqueId), SystemSettingsInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetSystemSettings(ByVal uniqueId As Guid) As SystemSettingsInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetSystemSettings", uniqueId), SystemSettingsInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetAllSystemSettings() As Generic.List(Of SystemSettingsInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' Sends Nothing as the argument and casts the reply to a list, so a reply of any other
            ' type throws InvalidCastException.
            Return CType(SharedBLL.StationWo.callMethod("GetAllSystemSettings", Nothing), Generic.List(Of SystemSettingsInfo))
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function
End Class
End Namespace
