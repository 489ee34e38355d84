' Reads Model.TaskFactInfo objects and attaches each one's TaskPlan. Every public method and
' ExpandProperty first check LocalLogin. For "1" or "2", the call is forwarded by name through
' StationWo to the StationDAL.BLL class named like this one; otherwise it runs against the local
' DAL. The custom queries pass their local results through ExpandProperty or ExpandListProperty.
' ExpandProperty builds a TaskPlan on myDal's connection string, so the fact and its plan come
' from the same database. The two raw-SQL methods map the first result table back with
' ConvertTableToObject.
Imports SoilNET.Framework.BLL
Imports SoilNET.Framework.Helper
Imports StationDAL.BLL

Namespace BLL
Public Class TaskFact
    Inherits BLLBase(Of Model.TaskFactInfo, DAL.TaskFact)

#Region "自定义"
    ''' <summary>
    ''' Locally, the facts whose TaskPlanID equals PlanID are narrowed to one object by
    ''' GetSingleObjectFromList before its TaskPlan is attached. ExpandProperty hands a Nothing
    ''' object straight back.
    ''' </summary>
    Public Function GetCurrentProgress(ByVal PlanID As Guid) As Model.TaskFactInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetCurrentProgress", PlanID)
        Else
            '2013.4.23 添加sqlscopeid的重载
            Return ExpandProperty(GetSingleObjectFromList(myDal.GetObjectByFieldName("TaskPlanID", PlanID, 1, String.Empty)))
        End If

    End Function
    Public Function GetCurrentProgressesByType(ByVal gtID As Guid) As List(Of Model.TaskFactInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetCurrentProgressesByType", gtID)
        Else
            ' The subquery picks every plan whose TaskSortID is gtID, and the outer query returns
            ' all facts of those plans. A Guid formats into its canonical hyphenated form, which
            ' SQL Server reads as a uniqueidentifier literal inside the quotes.
            Dim sql = String.Format("Select * From [TaskFact] Where [TaskPlanID] in (Select [TaskPlanID] From [TaskPlan] Where [TaskSortID]='{0}') ", gtID)
            ' The SQL is a single SELECT, so Tables(0) holds its only result set.
            Dim ds = SqlHelper.ExecuteDataset(myDal.connectionString, CommandType.Text, sql)
            Return ExpandListProperty(myDal.ConvertTableToObject(ds.Tables(0)))
        End If
        
    End Function
    Public Function GetProgressByPlan(ByVal PlanID As Guid) As List(Of Model.TaskFactInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetProgressByPlan", PlanID)
        Else
            ' Returns every fact of the plan, whereas GetCurrentProgress keeps just one.
            Return ExpandListProperty(myDal.GetObjectByFieldName("TaskPlanID", PlanID))
        End If
        
    End Function

    Public Function GetProgressByDate(ByVal tDate As DateTime, ByVal PlanID As Guid) As Model.TaskFactInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetProgressByDate", tDate, PlanID)
        Else
            ' tDate includes its time part. Only rows whose TaskDate equals that exact value are matched.
            Dim sql = "Select * From [TaskFact] Where [TaskDate]=@TaskDate and [TaskPlanID]=@TaskPlanID"
            ' Passing tDate and PlanID as SqlParameter values lets ADO.NET infer datetime and
            ' uniqueidentifier types instead of formatting them into the text.
            Dim ds = SqlHelper.ExecuteDataset(myDal.connectionString, CommandType.Text, sql, New SqlClient.SqlParameter("@TaskDate", tDate), New SqlClient.SqlParameter("@TaskPlanID", PlanID))
            ' If several facts share the same plan and exact TaskDate, GetSingleObjectFromList
            ' still reduces them to one object.
            Return ExpandProperty(GetSingleObjectFromList(myDal.ConvertTableToObject(ds.Tables(0))))
        End If
        
    End Function

    ''' <summary>
    ''' Inside this class, ExpandProperty is called only from local branches, so its forwarding
    ''' branch serves other callers.
    ''' </summary>
    Protected Overrides Function ExpandProperty(obj As Model.TaskFactInfo) As Model.TaskFactInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("ExpandProperty", obj)
        Else
            ' Returning Nothing for Nothing lets single lookups that found nothing pass through
            ' without a check at the call site.
            If (obj Is Nothing) Then Return Nothing

            ' A new TaskPlan is built on each call with myDal's connection string. Its
            ' GetTaskPlan(Guid) applies its own LocalLogin check. Expanding a list of n facts
            ' therefore makes n separate plan lookups.
            obj.TaskPlan = (New TaskPlan(myDal.connectionString)).GetTaskPlan(obj.TaskPlanID)

            Return obj
        End If
    End Function
#End Region

    Public Sub New()
        MyBase.New(New DAL.TaskFact)
    End Sub
    ''' <summary>
    ''' Passes cnnString to DAL.TaskFact. The TaskPlan built in ExpandProperty reuses that same
    ''' string.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.TaskFact(cnnString))
    End Sub

    ''' <summary>
    ''' The three GetTaskFact overloads differ only by key type. Each one forwards under the same
    ''' remote name or uses GetObjectByID locally.
    ''' </summary>
    Public Overloads Function GetTaskFact(ByVal id As Integer) As Model.TaskFactInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetTaskFact", id)
        Else
            Return GetObjectByID(id)
        End If
        
    End Function

    Public Overloads Function GetTaskFact(ByVal uniqueId As String) As Model.TaskFactInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetTaskFact", uniqueId)
        Else
            Return GetObjectByID(uniqueId)
        End If
        
    End Function

    Public Overloads Function GetTaskFact(ByVal uniqueId As Guid) As Model.TaskFactInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetTaskFact", uniqueId)
        Else
            Return GetObjectByID(uniqueId)
        End If
        
    End Function

    Public Overloads Function GetAllTaskFact() As List(Of Model.TaskFactInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllTaskFact")
        Else
            Return GetAllObjects()
        End If
        
    End Function

End Class
End Namespace
