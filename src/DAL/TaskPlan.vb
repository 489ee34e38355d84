' Reads TaskPlan rows by plan name, by task sort name, or newest first by StartTime, optionally
' capped to a count. The inherited ConvertTableToObject turns each result into a TaskPlanInfo
' list.
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports System.Data.SqlClient
Imports SoilNET.Framework.Helper
Imports SoilNET.Framework.SQLServerDAL

Namespace DAL
Public Class TaskPlan
    Inherits SQLBase(Of TaskPlanInfo)
    Implements ITaskPlan

#Region "根据计划名获取进度列表"
    ''' <summary>
    ''' 获取进度列表
    ''' </summary>
    ''' <param name="missionName"></param>
    ''' <returns>计划List</returns>
    ''' <remarks></remarks>
    Public Function GetPlanProgress(ByVal missionName As String) As List(Of TaskPlanInfo) Implements ITaskPlan.GetPlanProgress
        ' Matches TaskPlanName exactly; plans sharing the name all return, and no match gives an
        ' empty list.
        Dim sql As String = "SELECT * FROM [TaskPlan] WHERE [TaskPlanName]=@TaskPlanName"
        Dim params() As SqlParameter = {New SqlParameter("@TaskPlanName", missionName)}
        Dim dataset As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params)
        Return Me.ConvertTableToObject(dataset.Tables(0))
    End Function
#End Region

#Region "根据类型名获取进度列表"
    ''' <summary>
    ''' 获取进度列表
    ''' </summary>
    ''' <param name="type"></param>
    ''' <returns>计划List</returns>
    ''' <remarks></remarks>
    Public Function GetPlanProgressesByType(ByVal type As String) As List(Of TaskPlanInfo) Implements ITaskPlan.GetPlanProgressesByType
        ' The subquery takes one TaskSortID for the name. If no TaskSort row matches, it yields
        ' NULL, the equality never holds, and the list is empty.
        Dim sql As String = "SELECT * FROM [TaskPlan] WHERE [TaskSortID]=(SELECT TOP 1 [TaskSortID] FROM [TaskSort] WHERE [TaskSortName]=@TaskSortName) "
        Dim params() As SqlParameter = {New SqlParameter("@TaskSortName", type)}
        Dim dataset As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params)
        Return Me.ConvertTableToObject(dataset.Tables(0))
    End Function
#End Region


#Region "获取最新的一批数据（指定条数）"
    ''' <summary>
    ''' 获取最新的一批数据（指定条数）
    ''' </summary>
    ''' <param name="dataCount">条数，若小于1则返回全部</param>
    ''' <returns></returns>
    ''' <remarks>数据请假库已按照时间倒序排序</remarks>
    Public Function GetPlanProgressesByCount(ByVal dataCount As Integer) As List(Of TaskPlanInfo) Implements ITaskPlan.GetPlanProgressesByCount
        ' Zero or negative counts fall back to the inherited GetAllObjects with "StartTime", whose
        ' ordering SQLBase decides.
        If dataCount < 1 Then
            Return GetAllObjects("StartTime")
        Else
            ' dataCount is an Integer, so the formatted TOP holds only digits; 5 gives "Select Top
            ' 5 * From [TaskPlan] Order by StartTime Desc".
            Dim sql As String = String.Format("Select Top {0} * From [TaskPlan] Order by StartTime Desc", dataCount)
            Dim dataset As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql)
            Return Me.ConvertTableToObject(dataset.Tables(0))
        End If
    End Function
#End Region

    ''' <summary>
    ''' 返回现有计划进度
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAllPlanProgresses() As List(Of TaskPlanInfo) Implements ITaskPlan.GetAllPlanProgresses
        ' Same newest-first ordering as the capped query, without a limit.
        Dim sql As String = "SELECT  * From [TaskPlan] ORDER BY StartTime DESC"
        Dim dataset As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql)
        Return Me.ConvertTableToObject(dataset.Tables(0))
    End Function

    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub

End Class
End Namespace
