' Data access for analysis report records. It offers an exact start/end lookup through the base
' GetObjectByCondition, plus raw SQL queries via SqlHelper. Those queries cover a week-number
' lookup, the latest report for a writer, and one row per project leader. Each query maps the
' first result table with ConvertTableToObject.
Imports System.Collections.Generic
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports StationDAL.Model
Imports StationDAL.IDAL

Namespace DAL
    ''' <summary>
    ''' 分析报告表
    ''' </summary>
    Partial Public Class AnalyseTable
        Inherits DALBase(Of AnalyseTableInfo)
        Implements IAnalyseTable
        Public Sub New(ByVal cnnString As String)
            MyBase.New(cnnString)
        End Sub
        Public Sub New()
        End Sub
        ''' <summary>
        ''' 获取指定起始时间和结束时间的AnalyseTable信息
        ''' </summary>
        ''' <param name="startTime">起始时间</param>
        ''' <param name="endTime">结束时间</param>
        Public Function GetAnalyseTable(ByVal startTime As String, ByVal endTime As String) As List(Of AnalyseTableInfo) Implements IAnalyseTable.GetAnalyseTable
            Dim parms As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@StartTime", startTime), New SqlClient.SqlParameter("@EndTime", endTime)}
            ' Both times are compared as exact values, not as a range, and matches are sorted by
            ' StartTime.
            Dim list As List(Of AnalyseTableInfo) = MyBase.GetObjectByCondition("[StartTime]=@StartTime AND [EndTime]=@EndTime", parms, "StartTime")
            Return list
        End Function
        '获取本周的分析
        Public Function GetAnalyseTablebyweekNum(ByVal weekNum As String) As List(Of AnalyseTableInfo) Implements IAnalyseTable.GetAnalyseTablebyweekNum
            Dim ds As DataSet
            Dim sql As String
            Dim params() As SqlClient.SqlParameter

            ' The FreshType test drops rows equal to '2' and also rows where FreshType is NULL.
            ' TOP 1 has no ORDER BY, so which row is returned when several match is not fixed.
            sql = "SELECT TOP 1 * FROM AnalyseTable WHERE WeekNum=@WeekNum AND (FreshType<'2' OR FreshType>'2')"

            params = {New SqlClient.SqlParameter("@WeekNum", weekNum)}
            ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
            Return Me.ConvertTableToObject(ds.Tables(0))
        End Function
        ''' <summary>
        ''' 获取上次分析设置
        ''' </summary>
        ''' <returns>返回列表，为了兼容其他解析模块这里用list，其实list只有一项记录</returns>
        Public Function GetLastAnalyseTablebyReportWrite(ByVal ReportWrite As String) As List(Of AnalyseTableInfo) Implements IAnalyseTable.GetLastAnalyseTablebyReportWrite
            Dim ds As DataSet
            Dim sql As String
            Dim params() As SqlClient.SqlParameter

            ' Sorting by StartTime descending makes TOP 1 pick the record with the latest start
            ' for this writer.
            sql = "SELECT TOP 1 * FROM AnalyseTable WHERE ReportWrite=@ReportWrite ORDER BY StartTime DESC"

            params = {New SqlClient.SqlParameter("@ReportWrite", ReportWrite)}
            ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
            Return Me.ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' Returns one record per distinct ProjectLeader among this writer's rows.
        ''' </summary>
        Public Function GetProjectLeader(ByVal ReportWrite As String) As List(Of AnalyseTableInfo) Implements IAnalyseTable.GetProjectLeader
            Dim ds As DataSet
            Dim sql As String
            Dim params() As SqlClient.SqlParameter

            ' Sorting by ProjectLeader groups equal leaders together, which the loop below depends
            ' on to drop repeats.
            sql = "SELECT * FROM AnalyseTable WHERE ReportWrite=@ReportWrite ORDER BY ProjectLeader"

            params = {New SqlClient.SqlParameter("@ReportWrite", ReportWrite)}
            ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
            Dim dbAT As List(Of AnalyseTableInfo) = Me.ConvertTableToObject(ds.Tables(0))
            Dim dbATresult As New List(Of AnalyseTableInfo)()
            ' Starting from an empty string means rows whose leader equals "" are skipped until a
            ' non-empty leader appears. In VB this also covers Nothing.
            Dim templeader As String = "" '初始leader为空

            For Each at As AnalyseTableInfo In dbAT
                ' Keeps only the first row of each run of equal leaders. For example, leaders A,
                ' A, B give the first A row and the B row.
                If templeader = at.ProjectLeader Then
                Else
                    templeader = at.ProjectLeader
                    dbATresult.Add(at)
                End If
            Next
            Return dbATresult
        End Function
    End Class



End Namespace
