' Reads Model.TaskSortInfo objects and keeps a lazily built TaskSortCache tied to this instance.
' Lookups follow the same LocalLogin split as the other BLL classes here: forwarded by name
' through StationWo for "1" or "2", otherwise served by DAL.TaskSort or BLLBase.
' TaskPlan.ExpandProperty creates one of these for each plan with a non-empty TaskSortID and calls
' GetTaskSort(Guid).
Imports SoilNET.Framework.BLL
Imports SoilNET.Framework.Helper
Imports StationDAL.BLL

Namespace BLL
Public Class TaskSort
    Inherits BLLBase(Of Model.TaskSortInfo, DAL.TaskSort)

#Region "添加自定义缓存依赖的方法"

    ''' <summary>
    ''' Stays Nothing until the Cache property is read or set.
    ''' </summary>
    Private _Cache As Cache.TaskSortCache
    Public Overrides Sub ClearCache()
        MyBase.ClearCache()
        ' Clears the base cache first, then clears this instance's TaskSortCache only if one
        ' exists. It never creates a cache just to clear it.
        If (_Cache IsNot Nothing) Then _Cache.Clear()
    End Sub

    Public Property Cache() As Cache.TaskSortCache
        Get
            If (Me._Cache Is Nothing) Then
                ' On first read the cache is created and given this instance as MyBLL.
                Me._Cache = New Cache.TaskSortCache()
                Me._Cache.MyBLL = Me
            End If

            Return Me._Cache
        End Get
        Set(value As Cache.TaskSortCache)
            ' The value is stored as is and MyBLL is not assigned here. Setting Nothing makes the
            ' next read build a fresh cache.
            Me._Cache = value
        End Set
    End Property

#End Region

 #Region "自定义"
Public Function GetProgressType(typeName As String) As Model.TaskSortInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetProgressType", typeName)
        Else
        ' The DAL's result is returned directly, with no expansion step.
        Return myDal.GetProgressType(typeName)
        End If
        
    End Function
#End Region

    Public Sub New()
        MyBase.New(New DAL.TaskSort)
    End Sub
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.TaskSort(cnnString))
    End Sub
#Region "添加自定义缓存依赖的方法"

    Public Overloads Function GetTaskSort(ByVal id As Integer) As Model.TaskSortInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetTaskSort", id)
        Else
            Return GetObjectByID(id)
        End If
        
    End Function

    Public Overloads Function GetTaskSort(ByVal uniqueId As String) As Model.TaskSortInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetTaskSort", uniqueId)
        Else
            Return GetObjectByID(uniqueId)
        End If
        
    End Function

    ''' <summary>
    ''' TaskPlan.ExpandProperty calls this overload with the plan's TaskSortID.
    ''' </summary>
    Public Overloads Function GetTaskSort(ByVal uniqueId As Guid) As Model.TaskSortInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetTaskSort", uniqueId)
        Else
            Return GetObjectByID(uniqueId)
        End If
        
    End Function

    Public Function GetAllTaskSort() As List(Of Model.TaskSortInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllTaskSort")
        Else
            Return GetAllObjects()
        End If
        
    End Function

#End Region
End Class
End Namespace
