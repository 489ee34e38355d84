' Reads weekly inspection reports in three ways: by week number, as the latest report of a writer,
' and as one report per project leader of a writer. Each method queries on the inherited
' connection string and converts the table with ConvertTableToObject. Only the week-number lookup
' filters on FreshType.
Imports SoilNET.Framework.SQLServerDAL
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports SoilNET.Framework.Helper
Imports System.Data.SqlClient

Namespace DAL
Public Class Inspect_WeekReport
    Inherits SQLBase(Of Inspect_WeekReportInfo)
    Implements IInspect_WeekReport

#Region "Constructor"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub
    Public Sub New()
    End Sub
#End Region

    Public Function GetInspect_WeekReportbynum(ByVal weekNum As String) As System.Collections.Generic.List(Of Model.Inspect_WeekReportInfo) Implements IDAL.IInspect_WeekReport.GetInspect_WeekReportbynum
        Dim ds As DataSet
        Dim strSql As String = "SELECT * FROM [Inspect_WeekReport] WHERE [WeekNum]=@WeekNum AND (FreshType<'2' OR FreshType>'2')"

        Dim para As SqlParameter() = {New SqlParameter("@WeekNum", weekNum)}

        ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, para)

        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function

    Public Function GetLastInspect_WeekReportInfobyReportWrite(ByVal ReportWrite As String) As System.Collections.Generic.List(Of Model.Inspect_WeekReportInfo) Implements IDAL.IInspect_WeekReport.GetLastInspect_WeekReportInfobyReportWrite
        Dim ds As DataSet
        ' Sorting by newest StartTime with TOP 1 means the list holds at most one report; no
        ' FreshType filter applies here.
        Dim strSql As String = "SELECT TOP 1 * FROM [Inspect_WeekReport] WHERE [ReportWrite]=@ReportWrite ORDER BY StartTime DESC"

        Dim para As SqlParameter() = {New SqlParameter("@ReportWrite", ReportWrite)}

        ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, para)

        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function

    Public Function GetProjectLeader(ByVal ReportWrite As String) As System.Collections.Generic.List(Of Model.Inspect_WeekReportInfo) Implements IDAL.IInspect_WeekReport.GetProjectLeader
        Dim ds As DataSet
        Dim strSql As String = "SELECT * FROM [Inspect_WeekReport] WHERE [ReportWrite]=@ReportWrite ORDER BY ProjectLeader"
        Dim para As SqlParameter() = {New SqlParameter("@ReportWrite", ReportWrite)}
        ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, para)

        Dim lst As List(Of Inspect_WeekReportInfo) = Me.ConvertTableToObject(ds.Tables(0))
        Dim Result As New List(Of Inspect_WeekReportInfo)
        Dim PreStrLeader As String = ""
        ' Rows arrive sorted by ProjectLeader, so skipping a leader equal to the previous one
        ' keeps the first report of each leader: leaders A, A, B give two reports. PreStrLeader
        ' starts empty, and VB string comparison treats Nothing as empty, so leading rows with an
        ' empty or null leader are dropped.
        For Each Report As Inspect_WeekReportInfo In lst
            If PreStrLeader = Report.ProjectLeader Then
                Continue For
            Else
                PreStrLeader = Report.ProjectLeader
                Result.Add(Report)
            End If
        Next
        Return Result
    End Function
End Class
End Namespace
