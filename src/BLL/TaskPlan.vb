' Reads Model.TaskPlanInfo objects and attaches each one's TaskSort. Each public method and
' ExpandProperty forward through StationWo to the StationDAL.BLL class named like this one when
' LocalLogin is "1" or "2". Otherwise they use DAL.TaskPlan or the BLLBase helpers.
' TaskFact.ExpandProperty creates one of these on its own connection string and calls
' GetTaskPlan(Guid), so changes to that overload reach every expanded fact.
Imports SoilNET.Framework.BLL
Imports SoilNET.Framework.Helper
Imports StationDAL.BLL

Namespace BLL
Public Class TaskPlan
    Inherits BLLBase(Of Model.TaskPlanInfo, DAL.TaskPlan)


#Region "自定义"
    Public Function GetPlanProgress(ByVal missionName As String) As Model.TaskPlanInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetPlanProgress", missionName)
        Else
            ' Unlike the list queries here, this result is not passed through ExpandProperty, so
            ' this method does not fill in its TaskSort.
            Return GetSingleObjectFromList(myDal.GetPlanProgress(missionName))
        End If
        
    End Function
    Public Function GetPlanProgressesByType(ByVal typeparm As String) As List(Of Model.TaskPlanInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetPlanProgressesByType", typeparm)
        Else
            ' The DAL's filtered list is expanded item by item through ExpandListProperty.
            ' typeparm reaches the DAL unchanged.
            Return ExpandListProperty(myDal.GetPlanProgressesByType(typeparm))
        End If
        
    End Function
    Public Function GetPlanProgressesByCount(ByVal dataCount As Integer) As List(Of Model.TaskPlanInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetPlanProgressesByCount", dataCount)
        Else
            ' dataCount goes to the DAL as given, and the returned list is expanded the same way
            ' as the by-type query.
            Return ExpandListProperty(myDal.GetPlanProgressesByCount(dataCount))
        End If
        
    End Function
    Public Function GetAllPlanProgresses() As List(Of Model.TaskPlanInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllPlanProgresses")
        Else
            ' Locally this returns the same list as GetAllTaskPlan; only the forwarded method name
            ' differs.
            Return GetAllObjects()
        End If
        
    End Function

    Protected Overrides Function ExpandProperty(obj As Model.TaskPlanInfo) As Model.TaskPlanInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("ExpandProperty", obj)
        Else
            ' Nothing in gives Nothing out, so an empty lookup can be expanded without a prior
            ' check.
            If (obj Is Nothing) Then Return Nothing


            ' An empty TaskSortID skips the lookup and leaves TaskSort as it was. Otherwise a
            ' TaskSort on myDal's connection string resolves it, applying its own LocalLogin
            ' check.
            If (obj.TaskSortID <> Guid.Empty) Then obj.TaskSort = (New TaskSort(myDal.connectionString)).GetTaskSort(obj.TaskSortID)

            Return obj
        End If
    End Function

#End Region


    Public Sub New()
        MyBase.New(New DAL.TaskPlan)
    End Sub
    Public Sub New(ByVal cnnString As String)
        ' The connection string given here also reaches the TaskSort that ExpandProperty creates.
        MyBase.New(New DAL.TaskPlan(cnnString))
    End Sub

#Region "添加自定义缓存依赖的方法"

    Public Overloads Function GetTaskPlan(ByVal id As Integer) As Model.TaskPlanInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetTaskPlan", id)
        Else
            Return GetObjectByID(id)
        End If
        
    End Function

    Public Overloads Function GetTaskPlan(ByVal uniqueId As String) As Model.TaskPlanInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetTaskPlan", uniqueId)
        Else
            Return GetObjectByID(uniqueId)
        End If
        
    End Function

    ''' <summary>
    ''' This is the overload TaskFact.ExpandProperty calls with each fact's TaskPlanID.
    ''' </summary>
    Public Overloads Function GetTaskPlan(ByVal uniqueId As Guid) As Model.TaskPlanInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetTaskPlan", uniqueId)
        Else
            Return GetObjectByID(uniqueId)
        End If
        
    End Function
#End Region

    Public Overloads Function GetAllTaskPlan() As List(Of Model.TaskPlanInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllTaskPlan")
        Else
            Return GetAllObjects()
        End If
        
    End Function

End Class
End Namespace
