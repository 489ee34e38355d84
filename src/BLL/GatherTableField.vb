' Serves GatherTableFieldInfo records by integer ID, string key or Guid, or as a complete list.
' Each method first tests SharedBLL.LocalLogin. For "1" or "2" it names this class to
' SharedBLL.StationWo and invokes the same-named method there by string. For any other value it
' defers to BLLBase, whose DAL is the DAL.GatherTableField built in the constructors.
Namespace BLL
Public Class GatherTableField
    Inherits BLLBase(Of StationDAL.Model.GatherTableFieldInfo, DAL.GatherTableField)

    Sub New()
        MyBase.New(New DAL.GatherTableField)
    End Sub
    Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.GatherTableField(cnnString))
    End Sub

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="id">ID</param>
    Public Overloads Function GetGatherTableField(ByVal id As Integer) As StationDAL.Model.GatherTableFieldInfo
        ' Or evaluates both comparisons. With LocalLogin "2" the second comparison is True and the
        ' remote branch runs; with "3" both are False and the base lookup runs.
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' Assigning to the function name sets the return value, and control then falls through
            ' to End Function.
            GetGatherTableField = CType(SharedBLL.StationWo.callMethod("GetGatherTableField", id), StationDAL.Model.GatherTableFieldInfo)
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="uniqueId">唯一标识</param>
    Public Overloads Function GetGatherTableField(ByVal uniqueId As String) As StationDAL.Model.GatherTableFieldInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetGatherTableField = CType(SharedBLL.StationWo.callMethod("GetGatherTableField", uniqueId), StationDAL.Model.GatherTableFieldInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="uniqueId">唯一标识</param>
    Public Overloads Function GetGatherTableField(ByVal uniqueId As Guid) As StationDAL.Model.GatherTableFieldInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetGatherTableField = CType(SharedBLL.StationWo.callMethod("GetGatherTableField", uniqueId), StationDAL.Model.GatherTableFieldInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' 取得所有模型
    ''' </summary>
    Public Overloads Function GetAllGatherTableField() As List(Of StationDAL.Model.GatherTableFieldInfo)
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetAllGatherTableField = CType(SharedBLL.StationWo.callMethod("GetAllGatherTableField", Nothing), List(Of StationDAL.Model.GatherTableFieldInfo))
        Else
            ' Returns the list that GetAllObjects produces from the DAL; this class neither
            ' filters nor sorts it.
            Return MyBase.GetAllObjects()
        End If
    End Function

End Class
End Namespace
