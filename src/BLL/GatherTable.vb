' Provides GatherTableInfo lookups by ID, string key or Guid, and the full list, routing each call
' on the value of SharedBLL.LocalLogin. The values "1" and "2" send the call through
' SharedBLL.StationWo: the method first selects this class with setType, then invokes the method
' of the same name through callMethod. Every other value reads through BLLBase, using the
' DAL.GatherTable created in the constructor.
Namespace BLL
Public Class GatherTable
    Inherits BLLBase(Of StationDAL.Model.GatherTableInfo, DAL.GatherTable)

    Sub New()
        MyBase.New(New DAL.GatherTable)
    End Sub
    Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.GatherTable(cnnString))
    End Sub

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="id">ID</param>
    Public Overloads Function GetGatherTable(ByVal id As Integer) As StationDAL.Model.GatherTableInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            ' Me.GetType().Name is the runtime class name, so here the string becomes
            ' "StationDAL.BLL.GatherTable"; a subclass would produce its own name instead.
            ' Type.GetType returns Nothing when it finds no type by that name in the assemblies it
            ' searches.
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetGatherTable = CType(SharedBLL.StationWo.callMethod("GetGatherTable", id), StationDAL.Model.GatherTableInfo)
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="uniqueId">唯一标识</param>
    Public Overloads Function GetGatherTable(ByVal uniqueId As String) As StationDAL.Model.GatherTableInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetGatherTable = CType(SharedBLL.StationWo.callMethod("GetGatherTable", uniqueId), StationDAL.Model.GatherTableInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="uniqueId">唯一标识</param>
    Public Overloads Function GetGatherTable(ByVal uniqueId As Guid) As StationDAL.Model.GatherTableInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetGatherTable = CType(SharedBLL.StationWo.callMethod("GetGatherTable", uniqueId), StationDAL.Model.GatherTableInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' 取得所有模型
    ''' </summary>
    Public Overloads Function GetAllGatherTable() As List(Of StationDAL.Model.GatherTableInfo)
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' Passes Nothing as the argument because this call has no key, and casts the result to
            ' a list of the model type.
            GetAllGatherTable = CType(SharedBLL.StationWo.callMethod("GetAllGatherTable", Nothing), List(Of StationDAL.Model.GatherTableInfo))
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function

End Class
End Namespace
