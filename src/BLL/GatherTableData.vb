' Reads GatherTableDataInfo records by integer ID, string key or Guid, or as a full list. Every
' getter has the same two branches. When SharedBLL.LocalLogin is "1" or "2", the request goes
' through the shared SharedBLL.StationWo object, with setType called before callMethod. Otherwise
' the inherited BLLBase methods read through the DAL.GatherTableData passed to the base
' constructor.
Namespace BLL
Public Class GatherTableData
    Inherits BLLBase(Of StationDAL.Model.GatherTableDataInfo, DAL.GatherTableData)

    Sub New()
        MyBase.New(New DAL.GatherTableData)
    End Sub
    Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.GatherTableData(cnnString))
    End Sub

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="id">ID</param>
    Public Overloads Function GetGatherTableData(ByVal id As Integer) As StationDAL.Model.GatherTableDataInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            ' StationWo is shared by every class that takes this path, so each call sets the type
            ' again right before callMethod rather than relying on what an earlier call left
            ' there.
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' CType throws InvalidCastException if the remote result is an object of another type;
            ' a Nothing result is returned as Nothing.
            GetGatherTableData = CType(SharedBLL.StationWo.callMethod("GetGatherTableData", id), StationDAL.Model.GatherTableDataInfo)
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="uniqueId">唯一标识</param>
    Public Overloads Function GetGatherTableData(ByVal uniqueId As String) As StationDAL.Model.GatherTableDataInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetGatherTableData = CType(SharedBLL.StationWo.callMethod("GetGatherTableData", uniqueId), StationDAL.Model.GatherTableDataInfo)
        Else
            ' In the local branch the string key goes unchanged to the base GetObjectByID overload
            ' for strings.
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="uniqueId">唯一标识</param>
    Public Overloads Function GetGatherTableData(ByVal uniqueId As Guid) As StationDAL.Model.GatherTableDataInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetGatherTableData = CType(SharedBLL.StationWo.callMethod("GetGatherTableData", uniqueId), StationDAL.Model.GatherTableDataInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' 取得所有模型
    ''' </summary>
    Public Overloads Function GetAllGatherTableData() As List(Of StationDAL.Model.GatherTableDataInfo)
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetAllGatherTableData = CType(SharedBLL.StationWo.callMethod("GetAllGatherTableData", Nothing), List(Of StationDAL.Model.GatherTableDataInfo))
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function

End Class
End Namespace
