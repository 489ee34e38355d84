' Fetches GatherDataTablesInfo records by integer ID, string key or Guid, or all at once, choosing
' on each call between a remote path and the inherited BLLBase path. When SharedBLL.LocalLogin is
' "1" or "2", each getter registers this class on the shared SharedBLL.StationWo object with
' setType, then calls callMethod with its own method name and argument. Any other value uses the
' base lookups, which run against the DAL.GatherDataTables instance the constructors hand to the
' base. The class keeps no state of its own.
Namespace BLL
Public Class GatherDataTables
    Inherits BLLBase(Of StationDAL.Model.GatherDataTablesInfo, DAL.GatherDataTables)

    Sub New()
        MyBase.New(New DAL.GatherDataTables)
    End Sub
    Sub New(ByVal cnnString As String)
        ' Works like the parameterless constructor, except that the DAL is built with the given
        ' connection string, so the local branch reads through that connection.
        MyBase.New(New DAL.GatherDataTables(cnnString))
    End Sub

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="id">ID</param>
    Public Overloads Function GetGatherDataTables(ByVal id As Integer) As StationDAL.Model.GatherDataTablesInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The string passed to callMethod must match this method's name, so renaming the
            ' method without changing the string sends the remote call to a different name. The
            ' Object that comes back is cast to the model type with CType.
            GetGatherDataTables = CType(SharedBLL.StationWo.callMethod("GetGatherDataTables", id), StationDAL.Model.GatherDataTablesInfo)
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="uniqueId">唯一标识</param>
    Public Overloads Function GetGatherDataTables(ByVal uniqueId As String) As StationDAL.Model.GatherDataTablesInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetGatherDataTables = CType(SharedBLL.StationWo.callMethod("GetGatherDataTables", uniqueId), StationDAL.Model.GatherDataTablesInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="uniqueId">唯一标识</param>
    Public Overloads Function GetGatherDataTables(ByVal uniqueId As Guid) As StationDAL.Model.GatherDataTablesInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetGatherDataTables = CType(SharedBLL.StationWo.callMethod("GetGatherDataTables", uniqueId), StationDAL.Model.GatherDataTablesInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' 取得所有模型
    ''' </summary>
    Public Overloads Function GetAllGatherDataTables() As List(Of StationDAL.Model.GatherDataTablesInfo)
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetAllGatherDataTables = CType(SharedBLL.StationWo.callMethod("GetAllGatherDataTables", Nothing), List(Of StationDAL.Model.GatherDataTablesInfo))
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function

End Class
End Namespace
